' Stand-in for DevExpress XtraScheduler's header caption service (.Services), the header objects
' it is given (kept in .Services: a .Drawing namespace would hide System.Drawing from the project's
' files that import DevExpress.XtraScheduler) and the control's built-in service (.Native).
Namespace DevExpress.XtraScheduler.Services

    Public Class SchedulerHeader
        Public Sub New(ByVal interval As TimeInterval)
            Me.Interval = interval
        End Sub
        Public ReadOnly Property Interval As TimeInterval
    End Class

    Public Class DayHeader
        Inherits SchedulerHeader
        Public Sub New(ByVal interval As TimeInterval)
            MyBase.New(interval)
        End Sub
    End Class


    Public Interface IHeaderCaptionService
        Function GetDayColumnHeaderCaption(ByVal header As DayHeader) As String
        Function GetVerticalWeekCellHeaderCaption(ByVal header As SchedulerHeader) As String
    End Interface

    ''' <summary>Passes every caption on to the wrapped service; subclasses override some.</summary>
    Public Class HeaderCaptionServiceWrapper
        Implements IHeaderCaptionService
        Private ReadOnly service As IHeaderCaptionService

        Public Sub New(ByVal service As IHeaderCaptionService)
            Me.service = service
        End Sub
        Public Overridable Function GetDayColumnHeaderCaption(ByVal header As DayHeader) As String Implements IHeaderCaptionService.GetDayColumnHeaderCaption
            Return service.GetDayColumnHeaderCaption(header)
        End Function
        Public Overridable Function GetVerticalWeekCellHeaderCaption(ByVal header As SchedulerHeader) As String Implements IHeaderCaptionService.GetVerticalWeekCellHeaderCaption
            Return service.GetVerticalWeekCellHeaderCaption(header)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraScheduler.Native

    ''' <summary>The captions a SchedulerControl shows until another service is registered.</summary>
    Public Class HeaderCaptionService
        Implements Services.IHeaderCaptionService
        Public Function GetDayColumnHeaderCaption(ByVal header As Services.DayHeader) As String Implements Services.IHeaderCaptionService.GetDayColumnHeaderCaption
            Return header.Interval.Start.ToString("ddd d MMM")
        End Function
        Public Function GetVerticalWeekCellHeaderCaption(ByVal header As Services.SchedulerHeader) As String Implements Services.IHeaderCaptionService.GetVerticalWeekCellHeaderCaption
            Return header.Interval.Start.ToString("dddd d MMMM")
        End Function
    End Class

End Namespace
