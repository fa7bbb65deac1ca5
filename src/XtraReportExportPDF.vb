Imports DevExpress.XtraReports.UI

''' <summary>
''' Builds an A4 report that prints caller-supplied text in one rich-text box, with a page-number
''' label in the top margin. The constructor runs the designer setup first, then replaces the box's
''' stored text and font with the caller's. During printing, the label's PrintOnPage handler
''' suppresses the label on single-page output. Export defaults set PNG images at 300 dpi and the
''' PDF title and author.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class XtraReportExportPDF
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit dispose, when disposing is True;
        ' the base call runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraReport designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the XtraReport designer
    'It can be modified using the XtraReport designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraReportExportPDF))
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrRichTextPrint = New DevExpress.XtraReports.UI.XRRichText()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.XrPageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        CType(Me.XrRichTextPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrRichTextPrint})
        Me.Detail.Dpi = 254.0!
        Me.Detail.HeightF = 254.0!
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 254.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrRichTextPrint
        '
        Me.XrRichTextPrint.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Top
        Me.XrRichTextPrint.Dpi = 254.0!
        Me.XrRichTextPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.XrRichTextPrint.LocationFloat = New DevExpress.Utils.PointFloat(25.40002!, 25.40002!)
        Me.XrRichTextPrint.Name = "XrRichTextPrint"
        Me.XrRichTextPrint.SerializableRtfString = resources.GetString("XrRichTextPrint.SerializableRtfString")
        Me.XrRichTextPrint.SizeF = New System.Drawing.SizeF(1541.78!, 156.3158!)
        Me.XrRichTextPrint.StylePriority.UseFont = False
        '
        'TopMargin
        '
        Me.TopMargin.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPageInfo1})
        Me.TopMargin.Dpi = 254.0!
        Me.TopMargin.HeightF = 254.0!
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 254.0!)
        Me.TopMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrPageInfo1
        '
        Me.XrPageInfo1.AnchorVertical = DevExpress.XtraReports.UI.VerticalAnchorStyles.Bottom
        Me.XrPageInfo1.Dpi = 254.0!
        Me.XrPageInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.XrPageInfo1.Format = "หน้าที่ {0} จาก {1}"
        Me.XrPageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(25.40002!, 170.18!)
        Me.XrPageInfo1.Name = "XrPageInfo1"
        Me.XrPageInfo1.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 5, 0, 0, 254.0!)
        Me.XrPageInfo1.SizeF = New System.Drawing.SizeF(254.0!, 58.42!)
        Me.XrPageInfo1.StylePriority.UseFont = False
        Me.XrPageInfo1.StylePriority.UseTextAlignment = False
        Me.XrPageInfo1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'BottomMargin
        '
        Me.BottomMargin.Dpi = 254.0!
        Me.BottomMargin.HeightF = 254.0!
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 254.0!)
        Me.BottomMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'FormattingRule1
        '
        Me.FormattingRule1.Name = "FormattingRule1"
        '
        'XtraReportExportPDF
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin})
        Me.Bookmark = "Class Schedule"
        Me.DisplayName = "Class Schedule"
        Me.Dpi = 254.0!
        Me.ExportOptions.Email.Subject = "ส่งจาก Class Schedule"
        Me.ExportOptions.Image.ExportMode = DevExpress.XtraPrinting.ImageExportMode.SingleFilePageByPage
        Me.ExportOptions.Image.Format = System.Drawing.Imaging.ImageFormat.Png
        Me.ExportOptions.Image.Resolution = 300
        Me.ExportOptions.Pdf.DocumentOptions.Author = "Class Schedule"
        Me.ExportOptions.Pdf.DocumentOptions.Title = "Class Schedule"
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        Me.Margins = New System.Drawing.Printing.Margins(254, 254, 254, 254)
        Me.PageHeight = 2969
        Me.PageWidth = 2101
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.ReportUnit = DevExpress.XtraReports.UI.ReportUnit.TenthsOfAMillimeter
        Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
        Me.SnapGridSize = 31.75!
        Me.Version = "10.2"
        Me.Watermark.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        CType(Me.XrRichTextPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' These fields stay Nothing until InitializeComponent assigns them, so any code that touches
    ''' them must run after that call.
    ''' </summary>
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents XrRichTextPrint As DevExpress.XtraReports.UI.XRRichText
    Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule

    ''' <summary>
    ''' Sizes are in tenths of a millimetre: A4 width 2101 minus two 254 margins leaves 1593, and
    ''' the text box spans 25.4 to 1567.18, so it stays inside.
    ''' </summary>
    Sub New(ByVal printText As String, ByVal printFont As System.Drawing.Font)
        ' Needed for Designer
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.XrRichTextPrint.Text = printText
        ' Replaces the designer's font so the caller's choice is used.
        Me.XrRichTextPrint.Font = printFont
    End Sub

    Private Sub XrPageInfo1_PrintOnPage(ByVal sender As Object, ByVal e As PrintOnPageEventArgs) Handles XrPageInfo1.PrintOnPage
        ' With only one page the label would read page 1 of 1, so printing it is cancelled on that
        ' page.
        If e.PageCount = 1 Then e.Cancel = True
    End Sub
End Class
