' Stand-in for DevExpress XtraReports: an XtraReport whose detail text (XRRichText) flows over
' pages inside the margins, with an XRPageInfo page-number line; printed, previewed and exported.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraPrinting

    Public Class EmailOptions
        Public Property Subject As String
    End Class

    Public Class PdfDocumentOptions
        Public Property Author As String
        Public Property Title As String
    End Class

    Public Class PdfExportOptions
        Public ReadOnly Property DocumentOptions As New PdfDocumentOptions
    End Class

    Public Class ExportOptions
        Public ReadOnly Property Email As New EmailOptions
        Public ReadOnly Property Image As New ImageExportOptions
        Public ReadOnly Property Pdf As New PdfExportOptions
    End Class

End Namespace

Namespace DevExpress.XtraReports

    Public Enum ScriptLanguage
        VisualBasic
    End Enum

End Namespace

Namespace DevExpress.XtraReports.UI

    Public Enum ReportUnit
        TenthsOfAMillimeter
    End Enum

    Public Enum VerticalAnchorStyles
        Top
        Bottom
    End Enum

    Public Class StylePriority
        Public Property UseFont As Boolean = True
        Public Property UseTextAlignment As Boolean = True
    End Class

    ''' <summary>A report control; positions and sizes are in report units.</summary>
    Public Class XRControl
        Public Property Name As String
        Public Property Dpi As Single
        Public Property Font As Font
        Public Property Text As String
        Public Property LocationFloat As PointFloat
        Public Property SizeF As SizeF
        Public Property AnchorVertical As VerticalAnchorStyles
        Public Property Padding As PaddingInfo
        Public Property TextAlignment As TextAlignment
        Public ReadOnly Property StylePriority As New StylePriority
    End Class

    Public Class XRRichText
        Inherits XRControl
        Implements ISupportInitialize
        Public Property SerializableRtfString As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PrintOnPageEventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal pageCount As Integer)
            Me.PageCount = pageCount
        End Sub
        Public ReadOnly Property PageCount As Integer
    End Class

    Public Class XRPageInfo
        Inherits XRControl
        Public Property Format As String = "{0}"
        Public Event PrintOnPage As EventHandler(Of PrintOnPageEventArgs)

        ''' <summary>The page-number text, or Nothing when a PrintOnPage handler cancels it.</summary>
        Friend Function PageText(ByVal index As Integer, ByVal count As Integer) As String
            Dim e As New PrintOnPageEventArgs(count)
            RaiseEvent PrintOnPage(Me, e)
            Return If(e.Cancel, Nothing, String.Format(Format, index + 1, count))
        End Function
    End Class

    Public MustInherit Class Band
        Public Property Name As String
        Public Property Dpi As Single
        Public Property HeightF As Single
        Public Property Padding As PaddingInfo
        Public Property TextAlignment As TextAlignment
        Public ReadOnly Property Controls As New List(Of XRControl)
    End Class

    Public Class DetailBand
        Inherits Band
    End Class

    Public Class TopMarginBand
        Inherits Band
    End Class

    Public Class BottomMarginBand
        Inherits Band
    End Class

    Public Class FormattingRule
        Public Property Name As String
    End Class

    Public Class Watermark
        Public Property ImageAlign As ContentAlignment
    End Class

    Public Class XtraReport
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property Bands As New List(Of Band)
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public ReadOnly Property FormattingRuleSheet As New List(Of FormattingRule)
        Public ReadOnly Property Watermark As New Watermark
        Public Property Bookmark As String
        Public Property DisplayName As String
        ''' <summary>Report units per inch (254 for tenths of a millimetre).</summary>
        Public Property Dpi As Single = 254
        Public Property Font As Font
        Public Property Margins As New Margins(254, 254, 254, 254)
        Public Property PageWidth As Integer = 2101
        Public Property PageHeight As Integer = 2969
        Public Property PaperKind As PaperKind
        Public Property ReportUnit As ReportUnit
        Public Property ScriptLanguage As ScriptLanguage
        Public Property SnapGridSize As Single
        Public Property Version As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "Layout"

        Private Shared ReadOnly Typographic As StringFormat = StringFormat.GenericTypographic

        ''' <summary>Each page as a bitmap at dpi: the detail text wrapped to its box and flowed over pages
        ''' within the margins, and the page-info line on every page whose PrintOnPage is not cancelled.</summary>
        Private Function RenderPages(ByVal dpi As Integer) As List(Of Bitmap)
            Dim k As Single = dpi / Me.Dpi
            ' Only the first XRRichText found in the detail bands is laid out and flowed across
            ' pages. Its plain Text property is split at line feeds, so the formatting in
            ' SerializableRtfString is never used. In DevExpress, XRRichText renders that rich
            ' content.
            Dim rt As XRRichText = Bands.OfType(Of DetailBand).SelectMany(Function(b) b.Controls).OfType(Of XRRichText).First()
            Dim pages As New List(Of List(Of String)) From {New List(Of String)}
            Using f As Font = PageExport.PixelFont(rt.Font, dpi), bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Dim lineH As Single = f.GetHeight(dpi)
                Dim y As Single = (Margins.Top + rt.LocationFloat.Y) * k
                Dim fits = Function(s As String) g.MeasureString(s, f, PointF.Empty, Typographic).Width <= rt.SizeF.Width * k
                For Each para As String In (rt.Text & "").Replace(vbCr, "").Split(vbLf(0))
                    Do
                        Dim n As Integer = para.Length
                        If Not fits(para) Then
                            ' The longest prefix that fits, cut after its last space if it has one.
                            Dim lo As Integer = 1, hi As Integer = para.Length - 1
                            While lo < hi
                                Dim m As Integer = (lo + hi + 1) \ 2
                                If fits(para.Substring(0, m)) Then lo = m Else hi = m - 1
                            End While
                            n = lo
                            Dim sp As Integer = para.LastIndexOf(" "c, n - 1)
                            If sp > 0 Then n = sp + 1
                        End If
                        If y + lineH > (PageHeight - Margins.Bottom) * k AndAlso pages.Last().Count > 0 Then
                            pages.Add(New List(Of String))
                            y = Margins.Top * k
                        End If
                        pages.Last().Add(para.Substring(0, n).TrimEnd())
                        y += lineH
                        para = para.Substring(n)
                    Loop While para.Length > 0
                Next
            End Using
            Dim result As New List(Of Bitmap)
            For index As Integer = 0 To pages.Count - 1
                Dim bmp As New Bitmap(CInt(PageWidth * k), CInt(PageHeight * k))
                bmp.SetResolution(dpi, dpi)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    For Each band As Band In Bands
                        Dim top As Single = If(TypeOf band Is TopMarginBand, 0, If(TypeOf band Is BottomMarginBand, PageHeight - Margins.Bottom, Margins.Top))
                        For Each c As XRControl In band.Controls
                            Dim x As Single = (Margins.Left + c.LocationFloat.X) * k, y As Single = (top + c.LocationFloat.Y) * k
                            Using f As Font = PageExport.PixelFont(c.Font, dpi)
                                If TypeOf c Is XRRichText Then
                                    If index > 0 Then y = Margins.Top * k
                                    For Each line As String In pages(index)
                                        g.DrawString(line, f, Brushes.Black, x, y, Typographic)
                                        y += f.GetHeight(dpi)
                                    Next
                                ElseIf TypeOf c Is XRPageInfo Then
                                    Dim text As String = DirectCast(c, XRPageInfo).PageText(index, pages.Count)
                                    Using fmt As New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center}
                                        If text IsNot Nothing Then g.DrawString(text, f, Brushes.Black, New RectangleF(x, y, c.SizeF.Width * k, c.SizeF.Height * k), fmt)
                                    End Using
                                End If
                            End Using
                        Next
                    Next
                End Using
                result.Add(bmp)
            Next
            Return result
        End Function

        ''' <summary>Prints or previews the rendered pages, each filling a printer page.</summary>
        Private Function CreateDocument() As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = DisplayName}
            Dim pages As List(Of Bitmap) = Nothing, index As Integer
            AddHandler doc.BeginPrint, Sub(s, e)
                                           pages = RenderPages(200)
                                           index = 0
                                       End Sub
            AddHandler doc.PrintPage, Sub(s, e)
                                          e.Graphics.DrawImage(pages(index), e.PageBounds)
                                          index += 1
                                          e.HasMorePages = index < pages.Count
                                      End Sub
            AddHandler doc.EndPrint, Sub(s, e) pages.ForEach(Sub(b) b.Dispose())
            Return doc
        End Function

#End Region

        Public Sub ExportToPdf(ByVal path As String)
            Dim pages As List(Of Bitmap) = RenderPages(200)
            Try
                ' Each page goes into the PDF as a 200-dpi bitmap. The text in the file is
                ' therefore neither selectable nor searchable, unlike a DevExpress PDF export,
                ' which writes real text and vector content.
                PageExport.WritePdf(path, pages, New SizeF(PageWidth * 25.4F / Dpi, PageHeight * 25.4F / Dpi),
                                    ExportOptions.Pdf.DocumentOptions.Title, ExportOptions.Pdf.DocumentOptions.Author)
            Finally
                pages.ForEach(Sub(b) b.Dispose())
            End Try
        End Sub

        Public Sub ExportToImage(ByVal path As String, ByVal options As ImageExportOptions)
            Dim pages As List(Of Bitmap) = RenderPages(options.Resolution)
            Try
                PageExport.WriteImage(path, pages, options.Format)
            Finally
                pages.ForEach(Sub(b) b.Dispose())
            End Try
        End Sub

        Public Sub PrintDialog()
            Using doc As PrintDocument = CreateDocument(), dlg As New System.Windows.Forms.PrintDialog With {.Document = doc, .UseEXDialog = True}
                If dlg.ShowDialog() = DialogResult.OK Then doc.Print()
            End Using
        End Sub

        Public Sub ShowPreviewDialog()
            ' The preview appears in the standard Windows Forms PrintPreviewDialog, showing the
            ' same bitmaps that printing uses. DevExpress instead opens its own report preview
            ' window with a toolbar.
            Using doc As PrintDocument = CreateDocument(), dlg As New PrintPreviewDialog With {.Document = doc, .Width = 800, .Height = 900}
                dlg.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
