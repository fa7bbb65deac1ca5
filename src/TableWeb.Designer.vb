<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableWeb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableWeb))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SimpleButtonRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SimpleButtonImport = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(39, 47)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(533, 138)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.Visible = False
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser2.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser2.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScriptErrorsSuppressed = True
        Me.WebBrowser2.Size = New System.Drawing.Size(734, 512)
        Me.WebBrowser2.TabIndex = 1
        '
        'Timer2
        '
        Me.Timer2.Interval = 13000
        '
        'SimpleButtonRefresh
        '
        Me.SimpleButtonRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonRefresh.Image = My.Resources.Resources.Refresh
        Me.SimpleButtonRefresh.ImageIndex = 0
        Me.SimpleButtonRefresh.ImageList = Me.ImageList1
        Me.SimpleButtonRefresh.Location = New System.Drawing.Point(667, 12)
        Me.SimpleButtonRefresh.Name = "SimpleButtonRefresh"
        Me.SimpleButtonRefresh.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonRefresh.TabIndex = 8
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Refresh.png")
        Me.ImageList1.Images.SetKeyName(1, "Button Cancel.png")
        '
        'SimpleButtonImport
        '
        Me.SimpleButtonImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonImport.Image = My.Resources.Resources.Import_File
        Me.SimpleButtonImport.ImageIndex = 0
        Me.SimpleButtonImport.Location = New System.Drawing.Point(667, 460)
        Me.SimpleButtonImport.Name = "SimpleButtonImport"
        Me.SimpleButtonImport.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonImport.TabIndex = 12
        Me.SimpleButtonImport.ToolTip = "นำเข้า"
        '
        'TableWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 512)
        Me.Controls.Add(Me.SimpleButtonImport)
        Me.Controls.Add(Me.SimpleButtonRefresh)
        Me.Controls.Add(Me.WebBrowser2)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TableWeb"
        Me.Text = "ตารางสอนจากเว็บ"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents SimpleButtonRefresh As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SimpleButtonImport As DevExpress.XtraEditors.SimpleButton
End Class
