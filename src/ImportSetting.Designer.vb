<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportSetting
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
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LabelTypeStudy As System.Windows.Forms.Label
    Friend WithEvents RadioButtonChoose As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRequire As System.Windows.Forms.RadioButton
    Friend WithEvents LabelSection As System.Windows.Forms.Label
    Friend WithEvents TextEditSection As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RadioButtonAllSection As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCustomSection As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelTypeStudy = New System.Windows.Forms.Label()
        Me.RadioButtonChoose = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRequire = New System.Windows.Forms.RadioButton()
        Me.LabelSection = New System.Windows.Forms.Label()
        Me.TextEditSection = New DevExpress.XtraEditors.TextEdit()
        Me.RadioButtonAllSection = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCustomSection = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.TextEditSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(96, 117)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'LabelTypeStudy
        '
        Me.LabelTypeStudy.AutoSize = True
        Me.LabelTypeStudy.Location = New System.Drawing.Point(10, 14)
        Me.LabelTypeStudy.Name = "LabelTypeStudy"
        Me.LabelTypeStudy.Size = New System.Drawing.Size(80, 13)
        Me.LabelTypeStudy.TabIndex = 51
        Me.LabelTypeStudy.Text = "แผนการเรียน :"
        '
        'RadioButtonChoose
        '
        Me.RadioButtonChoose.AutoSize = True
        Me.RadioButtonChoose.Location = New System.Drawing.Point(81, 3)
        Me.RadioButtonChoose.Name = "RadioButtonChoose"
        Me.RadioButtonChoose.Size = New System.Drawing.Size(67, 17)
        Me.RadioButtonChoose.TabIndex = 50
        Me.RadioButtonChoose.Text = "วิชาเลือก"
        Me.RadioButtonChoose.UseVisualStyleBackColor = True
        '
        'RadioButtonRequire
        '
        Me.RadioButtonRequire.AutoSize = True
        Me.RadioButtonRequire.Checked = True
        Me.RadioButtonRequire.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonRequire.Name = "RadioButtonRequire"
        Me.RadioButtonRequire.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonRequire.TabIndex = 49
        Me.RadioButtonRequire.TabStop = True
        Me.RadioButtonRequire.Text = "วิชาบังคับ"
        Me.RadioButtonRequire.UseVisualStyleBackColor = True
        '
        'LabelSection
        '
        Me.LabelSection.AutoSize = True
        Me.LabelSection.Location = New System.Drawing.Point(10, 38)
        Me.LabelSection.Name = "LabelSection"
        Me.LabelSection.Size = New System.Drawing.Size(96, 13)
        Me.LabelSection.TabIndex = 52
        Me.LabelSection.Text = "ตอนเรียนที่นำเข้า :"
        '
        'TextEditSection
        '
        Me.TextEditSection.Enabled = False
        Me.TextEditSection.Location = New System.Drawing.Point(103, 81)
        Me.TextEditSection.Name = "TextEditSection"
        Me.TextEditSection.Properties.Mask.EditMask = "((\d+)|(\d+(-)\d+))(((((, )\d+)|((, )\d+(-)\d+)))?)+"
        Me.TextEditSection.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditSection.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditSection.Size = New System.Drawing.Size(136, 20)
        Me.TextEditSection.TabIndex = 53
        Me.TextEditSection.ToolTip = "ตัวอย่าง : 1, 3-5, 7"
        '
        'RadioButtonAllSection
        '
        Me.RadioButtonAllSection.AutoSize = True
        Me.RadioButtonAllSection.Checked = True
        Me.RadioButtonAllSection.Location = New System.Drawing.Point(22, 59)
        Me.RadioButtonAllSection.Name = "RadioButtonAllSection"
        Me.RadioButtonAllSection.Size = New System.Drawing.Size(58, 17)
        Me.RadioButtonAllSection.TabIndex = 54
        Me.RadioButtonAllSection.TabStop = True
        Me.RadioButtonAllSection.Text = "ทั้งหมด"
        Me.RadioButtonAllSection.UseVisualStyleBackColor = True
        '
        'RadioButtonCustomSection
        '
        Me.RadioButtonCustomSection.AutoSize = True
        Me.RadioButtonCustomSection.Location = New System.Drawing.Point(22, 82)
        Me.RadioButtonCustomSection.Name = "RadioButtonCustomSection"
        Me.RadioButtonCustomSection.Size = New System.Drawing.Size(75, 17)
        Me.RadioButtonCustomSection.TabIndex = 55
        Me.RadioButtonCustomSection.Text = "กำหนดเอง"
        Me.RadioButtonCustomSection.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.RadioButtonChoose, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RadioButtonRequire, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(96, 9)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(156, 23)
        Me.TableLayoutPanel2.TabIndex = 56
        '
        'ImportSetting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(254, 158)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.RadioButtonCustomSection)
        Me.Controls.Add(Me.RadioButtonAllSection)
        Me.Controls.Add(Me.TextEditSection)
        Me.Controls.Add(Me.LabelSection)
        Me.Controls.Add(Me.LabelTypeStudy)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ตั้งค่าการนำเข้า"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.TextEditSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
