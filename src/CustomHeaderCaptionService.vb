' Replaces the scheduler's day-column and vertical-week cell header captions with a fixed string
' chosen by the weekday of each header's interval start. It wraps an existing caption service
' given to the constructor and falls back to that service through MyBase.
Imports System
Imports DevExpress.XtraScheduler.Services
Imports DevExpress.XtraScheduler.Drawing
Public Class CustomHeaderCaptionService
	Inherits HeaderCaptionServiceWrapper

	Public Sub New(ByVal service As IHeaderCaptionService)
		MyBase.New(service)
	End Sub

	Public Overrides Function GetDayColumnHeaderCaption(ByVal header As DayHeader) As String
		' Only the weekday of the interval's start matters, so a header whose interval starts
		' Monday at 23:00 still gets the Monday caption.
		Dim dt As DateTime = header.Interval.Start.Date
		If dt.DayOfWeek = DayOfWeek.Monday Then Return "จันทร์"
		If dt.DayOfWeek = DayOfWeek.Tuesday Then Return "อังคาร"
		If dt.DayOfWeek = DayOfWeek.Wednesday Then Return "พุธ"
		If dt.DayOfWeek = DayOfWeek.Thursday Then Return "พฤหัสบดี"
		If dt.DayOfWeek = DayOfWeek.Friday Then Return "ศุกร์"
		If dt.DayOfWeek = DayOfWeek.Saturday Then Return "เสาร์"
		If dt.DayOfWeek = DayOfWeek.Sunday Then Return "อาทิตย์"
		Return MyBase.GetDayColumnHeaderCaption(header)
	End Function

	Public Overrides Function GetVerticalWeekCellHeaderCaption(ByVal header As SchedulerHeader) As String
		' This uses the same weekday lookup as the day-column header, applied to vertical week
		' cells.
		Dim dt As DateTime = header.Interval.Start.Date
		If dt.DayOfWeek = DayOfWeek.Monday Then Return "จันทร์"
		If dt.DayOfWeek = DayOfWeek.Tuesday Then Return "อังคาร"
		If dt.DayOfWeek = DayOfWeek.Wednesday Then Return "พุธ"
		If dt.DayOfWeek = DayOfWeek.Thursday Then Return "พฤหัสบดี"
		If dt.DayOfWeek = DayOfWeek.Friday Then Return "ศุกร์"
		If dt.DayOfWeek = DayOfWeek.Saturday Then Return "เสาร์"
		If dt.DayOfWeek = DayOfWeek.Sunday Then Return "อาทิตย์"
		Return MyBase.GetVerticalWeekCellHeaderCaption(header)
	End Function
End Class
