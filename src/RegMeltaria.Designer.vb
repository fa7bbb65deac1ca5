<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegMeltaria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegMeltaria))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.SimpleButtonForward = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonBack = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SimpleButtonInsert = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonInsert2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(984, 612)
        Me.WebBrowser1.TabIndex = 3
        Me.WebBrowser1.TabStop = False
        '
        'SimpleButtonForward
        '
        Me.SimpleButtonForward.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonForward.Image = My.Resources.Resources._Next
        Me.SimpleButtonForward.Location = New System.Drawing.Point(872, 12)
        Me.SimpleButtonForward.Name = "SimpleButtonForward"
        Me.SimpleButtonForward.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonForward.TabIndex = 5
        '
        'SimpleButtonBack
        '
        Me.SimpleButtonBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonBack.Image = My.Resources.Resources.Previous
        Me.SimpleButtonBack.Location = New System.Drawing.Point(826, 12)
        Me.SimpleButtonBack.Name = "SimpleButtonBack"
        Me.SimpleButtonBack.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonBack.TabIndex = 6
        '
        'SimpleButtonRefresh
        '
        Me.SimpleButtonRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonRefresh.Image = My.Resources.Resources.Refresh
        Me.SimpleButtonRefresh.ImageIndex = 0
        Me.SimpleButtonRefresh.ImageList = Me.ImageList1
        Me.SimpleButtonRefresh.Location = New System.Drawing.Point(918, 12)
        Me.SimpleButtonRefresh.Name = "SimpleButtonRefresh"
        Me.SimpleButtonRefresh.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonRefresh.TabIndex = 7
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Refresh.png")
        Me.ImageList1.Images.SetKeyName(1, "Button Cancel.png")
        '
        'SimpleButtonInsert
        '
        Me.SimpleButtonInsert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonInsert.Image = My.Resources.Resources.Insert32
        Me.SimpleButtonInsert.Location = New System.Drawing.Point(918, 560)
        Me.SimpleButtonInsert.Name = "SimpleButtonInsert"
        Me.SimpleButtonInsert.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonInsert.TabIndex = 8
        Me.SimpleButtonInsert.ToolTip = "Insert"
        Me.SimpleButtonInsert.Visible = False
        '
        'SimpleButtonInsert2
        '
        Me.SimpleButtonInsert2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonInsert2.Image = My.Resources.Resources.Insert32
        Me.SimpleButtonInsert2.Location = New System.Drawing.Point(918, 560)
        Me.SimpleButtonInsert2.Name = "SimpleButtonInsert2"
        Me.SimpleButtonInsert2.Size = New System.Drawing.Size(40, 40)
        Me.SimpleButtonInsert2.TabIndex = 9
        Me.SimpleButtonInsert2.ToolTip = "Insert"
        Me.SimpleButtonInsert2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 360000
        '
        'RegMeltaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 612)
        Me.Controls.Add(Me.SimpleButtonInsert2)
        Me.Controls.Add(Me.SimpleButtonInsert)
        Me.Controls.Add(Me.SimpleButtonRefresh)
        Me.Controls.Add(Me.SimpleButtonBack)
        Me.Controls.Add(Me.SimpleButtonForward)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RegMeltaria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reg Meltaria"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents SimpleButtonForward As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonRefresh As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SimpleButtonInsert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonInsert2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
