' Stand-in for DevExpress XtraScheduler.Printing's print styles and DevExpress XtraPrinting's
' export helpers: pages rendered as bitmaps are written as PDF (through PDFsharp) or as images.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace DevExpress.XtraScheduler.Printing

    Public Enum ArrangeDaysKind
        LeftToRight
        TopToBottom
    End Enum

    Public MustInherit Class SchedulerPrintStyle
        Private _page As PageSettings
        Protected Sub New(ByVal kind As SchedulerPrintStyleKind)
            Me.Kind = kind
        End Sub
        Public ReadOnly Property Kind As SchedulerPrintStyleKind
        Public Property AppointmentFont As Font = New Font("Microsoft Sans Serif", 7)
        Public Property HeadingsFont As Font = New Font("Microsoft Sans Serif", 10)
        Public Property CalendarHeaderVisible As Boolean = True
        Public Property UseActiveViewTimeScale As Boolean
        Public Property AutoScaleHeadingsFont As Boolean

        ''' <summary>The default printer's pages until a caller sets another printer.</summary>
        Public ReadOnly Property PageSettings As PageSettings
            Get
                If _page Is Nothing Then _page = New PageSettings
                Return _page
            End Get
        End Property
    End Class

    Public Class DailyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.Daily)
        End Sub
    End Class

    Public Class WeeklyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.Weekly)
        End Sub
        Public Property ArrangeDays As ArrangeDaysKind = ArrangeDaysKind.TopToBottom
    End Class

    Public Class MonthlyPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.Monthly)
        End Sub
    End Class

    Public Class TriFoldPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.TriFold)
        End Sub
    End Class

    Public Class CalendarDetailsPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.CalendarDetails)
        End Sub
    End Class

    Public Class MemoPrintStyle
        Inherits SchedulerPrintStyle
        Public Sub New()
            MyBase.New(SchedulerPrintStyleKind.Memo)
        End Sub
    End Class

    Public Class SchedulerPrintStyleCollection
        Inherits List(Of SchedulerPrintStyle)
        Default Public Overloads ReadOnly Property Item(ByVal kind As SchedulerPrintStyleKind) As SchedulerPrintStyle
            Get
                Return Me.FirstOrDefault(Function(s) s.Kind = kind)
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraPrinting

    ''' <summary>
    ''' Only two of the library's text alignments are present in this stub.
    ''' </summary>
    Public Enum TextAlignment
        TopLeft
        MiddleLeft
    End Enum

    Public Enum ImageExportMode
        SingleFilePageByPage
    End Enum

    Public Structure PaddingInfo
        ''' <summary>
        ''' Every value is discarded in this stub, whereas the library's PaddingInfo keeps Left,
        ''' Right, Top, Bottom and Dpi.
        ''' </summary>
        Public Sub New(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByVal dpi As Single)
        End Sub
    End Structure

    ''' <summary>Image format and resolution (dots per inch) of an image export; pages go one below another.</summary>
    Public Class ImageExportOptions
        Public Sub New()
            Me.New(ImageFormat.Png)
        End Sub
        Public Sub New(ByVal format As ImageFormat)
            Me.Format = format
        End Sub
        Public Property Format As ImageFormat
        ''' <summary>
        ''' The exports here never read ExportMode and always stack the pages in one file; the
        ''' library's ImageExportMode also offers SingleFile and DifferentFiles.
        ''' </summary>
        Public Property ExportMode As ImageExportMode
        Public Property Resolution As Integer = 150
    End Class

    Public NotInheritable Class PrintHelper
        Private Shared ReadOnly A4Landscape As New SizeF(297 / 25.4F, 210 / 25.4F)

        Private Sub New()
        End Sub

        Public Shared Sub ExportToPdf(ByVal control As XtraScheduler.SchedulerControl, ByVal path As String)
            Using page As Bitmap = control.RenderBitmap(200, A4Landscape, 0.4F)
                PageExport.WritePdf(path, {page}, New SizeF(297, 210), Nothing, Nothing)
            End Using
        End Sub

        Public Shared Sub ExportToImage(ByVal control As XtraScheduler.SchedulerControl, ByVal path As String, ByVal options As ImageExportOptions)
            Using page As Bitmap = control.RenderBitmap(options.Resolution, A4Landscape, 0.4F)
                PageExport.WriteImage(path, {page}, options.Format)
            End Using
        End Sub
    End Class

    Friend Module PageExport

        ''' <summary>The font sized in pixels for drawing on a bitmap of the given resolution.</summary>
        Function PixelFont(ByVal f As Font, ByVal dpi As Single) As Font
            Return New Font(f.FontFamily, f.SizeInPoints * dpi / 72, f.Style, GraphicsUnit.Pixel)
        End Function

        ''' <summary>Writes each bitmap as one PDF page of sizeMm millimetres.</summary>
        Sub WritePdf(ByVal path As String, ByVal pages As IList(Of Bitmap), ByVal sizeMm As SizeF, ByVal title As String, ByVal author As String)
            Using doc As New PdfDocument()
                If title IsNot Nothing Then doc.Info.Title = title
                If author IsNot Nothing Then doc.Info.Author = author
                For Each bmp As Bitmap In pages
                    Dim page As PdfPage = doc.AddPage()
                    page.Width = XUnit.FromMillimeter(sizeMm.Width)
                    page.Height = XUnit.FromMillimeter(sizeMm.Height)
                    Using ms As New MemoryStream()
                        bmp.Save(ms, ImageFormat.Png)
                        ms.Position = 0
                        Using img As XImage = XImage.FromStream(ms), xg As XGraphics = XGraphics.FromPdfPage(page)
                            xg.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point)
                        End Using
                    End Using
                Next
                doc.Save(path)
            End Using
        End Sub

        ''' <summary>Writes the pages one below another in one image; a format without an encoder is written as PNG.</summary>
        Sub WriteImage(ByVal path As String, ByVal pages As IList(Of Bitmap), ByVal format As ImageFormat)
            Using all As New Bitmap(pages.Max(Function(p) p.Width), pages.Sum(Function(p) p.Height))
                all.SetResolution(pages(0).HorizontalResolution, pages(0).VerticalResolution)
                Using g As Graphics = Graphics.FromImage(all)
                    g.Clear(Color.White)
                    Dim y As Integer = 0
                    For Each p As Bitmap In pages
                        g.DrawImageUnscaled(p, 0, y)
                        y += p.Height
                    Next
                End Using
                Dim known As Boolean = ImageCodecInfo.GetImageEncoders().Any(Function(c) c.FormatID = format.Guid)
                Using fs As FileStream = File.Create(path)
                    all.Save(fs, If(known, format, ImageFormat.Png))
                End Using
            End Using
        End Sub

    End Module

End Namespace
