<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogImportFromCode
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogImportFromCode))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ComboBoxSem = New System.Windows.Forms.ComboBox()
        Me.ComboBoxEdu = New System.Windows.Forms.ComboBox()
        Me.SpinEditYear = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelYear = New System.Windows.Forms.Label()
        Me.LabelSem = New System.Windows.Forms.Label()
        Me.LabelEdu = New System.Windows.Forms.Label()
        Me.TextEditCode1 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode2 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode4 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode3 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode6 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode5 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode12 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode11 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode10 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode9 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode8 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditCode7 = New DevExpress.XtraEditors.TextEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SpinEditYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCode7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(18, 281)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(167, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(77, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "นำเข้า"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(86, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "ปิด"
        '
        'ComboBoxSem
        '
        Me.ComboBoxSem.FormattingEnabled = True
        Me.ComboBoxSem.Items.AddRange(New Object() {"ต้น", "ปลาย", "ฤดูร้อน"})
        Me.ComboBoxSem.Location = New System.Drawing.Point(102, 39)
        Me.ComboBoxSem.Name = "ComboBoxSem"
        Me.ComboBoxSem.Size = New System.Drawing.Size(83, 21)
        Me.ComboBoxSem.TabIndex = 45
        '
        'ComboBoxEdu
        '
        Me.ComboBoxEdu.FormattingEnabled = True
        Me.ComboBoxEdu.Items.AddRange(New Object() {"ทวิภาค", "ตรีภาค", "ทวิภาค-นานาชาติ"})
        Me.ComboBoxEdu.Location = New System.Drawing.Point(102, 12)
        Me.ComboBoxEdu.Name = "ComboBoxEdu"
        Me.ComboBoxEdu.Size = New System.Drawing.Size(83, 21)
        Me.ComboBoxEdu.TabIndex = 44
        '
        'SpinEditYear
        '
        Me.SpinEditYear.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditYear.Location = New System.Drawing.Point(102, 66)
        Me.SpinEditYear.Name = "SpinEditYear"
        Me.SpinEditYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SpinEditYear.Properties.Mask.EditMask = "d"
        Me.SpinEditYear.Properties.MaxLength = 4
        Me.SpinEditYear.Properties.MaxValue = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.SpinEditYear.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditYear.Size = New System.Drawing.Size(83, 20)
        Me.SpinEditYear.TabIndex = 46
        '
        'LabelYear
        '
        Me.LabelYear.AutoSize = True
        Me.LabelYear.Location = New System.Drawing.Point(12, 69)
        Me.LabelYear.Name = "LabelYear"
        Me.LabelYear.Size = New System.Drawing.Size(66, 13)
        Me.LabelYear.TabIndex = 42
        Me.LabelYear.Text = "ปีการศึกษา :"
        '
        'LabelSem
        '
        Me.LabelSem.AutoSize = True
        Me.LabelSem.Location = New System.Drawing.Point(12, 42)
        Me.LabelSem.Name = "LabelSem"
        Me.LabelSem.Size = New System.Drawing.Size(78, 13)
        Me.LabelSem.TabIndex = 41
        Me.LabelSem.Text = "ภาคการศึกษา :"
        '
        'LabelEdu
        '
        Me.LabelEdu.AutoSize = True
        Me.LabelEdu.Location = New System.Drawing.Point(12, 16)
        Me.LabelEdu.Name = "LabelEdu"
        Me.LabelEdu.Size = New System.Drawing.Size(84, 13)
        Me.LabelEdu.TabIndex = 40
        Me.LabelEdu.Text = "ระบบการศึกษา :"
        '
        'TextEditCode1
        '
        Me.TextEditCode1.Location = New System.Drawing.Point(12, 114)
        Me.TextEditCode1.Name = "TextEditCode1"
        Me.TextEditCode1.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode1.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode1.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode1.TabIndex = 47
        '
        'TextEditCode2
        '
        Me.TextEditCode2.Location = New System.Drawing.Point(102, 114)
        Me.TextEditCode2.Name = "TextEditCode2"
        Me.TextEditCode2.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode2.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode2.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode2.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode2.TabIndex = 48
        '
        'TextEditCode4
        '
        Me.TextEditCode4.Location = New System.Drawing.Point(102, 140)
        Me.TextEditCode4.Name = "TextEditCode4"
        Me.TextEditCode4.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode4.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode4.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode4.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode4.TabIndex = 50
        '
        'TextEditCode3
        '
        Me.TextEditCode3.Location = New System.Drawing.Point(12, 140)
        Me.TextEditCode3.Name = "TextEditCode3"
        Me.TextEditCode3.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode3.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode3.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode3.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode3.TabIndex = 49
        '
        'TextEditCode6
        '
        Me.TextEditCode6.Location = New System.Drawing.Point(102, 166)
        Me.TextEditCode6.Name = "TextEditCode6"
        Me.TextEditCode6.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode6.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode6.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode6.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode6.TabIndex = 52
        '
        'TextEditCode5
        '
        Me.TextEditCode5.Location = New System.Drawing.Point(12, 166)
        Me.TextEditCode5.Name = "TextEditCode5"
        Me.TextEditCode5.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode5.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode5.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode5.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode5.TabIndex = 51
        '
        'TextEditCode12
        '
        Me.TextEditCode12.Location = New System.Drawing.Point(102, 244)
        Me.TextEditCode12.Name = "TextEditCode12"
        Me.TextEditCode12.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode12.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode12.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode12.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode12.TabIndex = 58
        '
        'TextEditCode11
        '
        Me.TextEditCode11.Location = New System.Drawing.Point(12, 244)
        Me.TextEditCode11.Name = "TextEditCode11"
        Me.TextEditCode11.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode11.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode11.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode11.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode11.TabIndex = 57
        '
        'TextEditCode10
        '
        Me.TextEditCode10.Location = New System.Drawing.Point(102, 218)
        Me.TextEditCode10.Name = "TextEditCode10"
        Me.TextEditCode10.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode10.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode10.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode10.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode10.TabIndex = 56
        '
        'TextEditCode9
        '
        Me.TextEditCode9.Location = New System.Drawing.Point(12, 218)
        Me.TextEditCode9.Name = "TextEditCode9"
        Me.TextEditCode9.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode9.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode9.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode9.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode9.TabIndex = 55
        '
        'TextEditCode8
        '
        Me.TextEditCode8.Location = New System.Drawing.Point(102, 192)
        Me.TextEditCode8.Name = "TextEditCode8"
        Me.TextEditCode8.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode8.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode8.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode8.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode8.TabIndex = 54
        '
        'TextEditCode7
        '
        Me.TextEditCode7.Location = New System.Drawing.Point(12, 192)
        Me.TextEditCode7.Name = "TextEditCode7"
        Me.TextEditCode7.Properties.Mask.EditMask = "\d{7}"
        Me.TextEditCode7.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditCode7.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditCode7.Size = New System.Drawing.Size(83, 20)
        Me.TextEditCode7.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "รหัสวิชา :"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(120, 95)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(20, 119)
        Me.WebBrowser1.TabIndex = 60
        Me.WebBrowser1.Visible = False
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Right
        Me.WebBrowser2.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser2.Location = New System.Drawing.Point(-388, 0)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScriptErrorsSuppressed = True
        Me.WebBrowser2.Size = New System.Drawing.Size(585, 322)
        Me.WebBrowser2.TabIndex = 61
        Me.WebBrowser2.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 13000
        '
        'DialogImportFromCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(197, 322)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextEditCode12)
        Me.Controls.Add(Me.TextEditCode11)
        Me.Controls.Add(Me.TextEditCode10)
        Me.Controls.Add(Me.TextEditCode9)
        Me.Controls.Add(Me.TextEditCode8)
        Me.Controls.Add(Me.TextEditCode7)
        Me.Controls.Add(Me.TextEditCode6)
        Me.Controls.Add(Me.TextEditCode5)
        Me.Controls.Add(Me.TextEditCode4)
        Me.Controls.Add(Me.TextEditCode3)
        Me.Controls.Add(Me.TextEditCode2)
        Me.Controls.Add(Me.TextEditCode1)
        Me.Controls.Add(Me.ComboBoxSem)
        Me.Controls.Add(Me.ComboBoxEdu)
        Me.Controls.Add(Me.SpinEditYear)
        Me.Controls.Add(Me.LabelYear)
        Me.Controls.Add(Me.LabelSem)
        Me.Controls.Add(Me.LabelEdu)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.WebBrowser2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(213, 360)
        Me.Name = "DialogImportFromCode"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "นำเข้าจาก Reg Meltaria"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.SpinEditYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCode7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ComboBoxSem As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxEdu As System.Windows.Forms.ComboBox
    Friend WithEvents SpinEditYear As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelYear As System.Windows.Forms.Label
    Friend WithEvents LabelSem As System.Windows.Forms.Label
    Friend WithEvents LabelEdu As System.Windows.Forms.Label
    Friend WithEvents TextEditCode1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode12 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode11 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode10 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode9 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode8 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCode7 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
