' Stand-in for DevExpress XtraScheduler's SchedulerControl: paints one week of appointments as
' day columns with hour rows (Day and WorkWeek views) or as the two-column week cells (Week view),
' selects an appointment on click, takes services such as IHeaderCaptionService, and prints.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Printing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraScheduler.Printing
Imports DevExpress.XtraScheduler.Services

Namespace DevExpress.XtraScheduler

    Public Enum SchedulerViewType
        Day
        Week
        Month
        WorkWeek
        Timeline
    End Enum

    Public Enum RecurrentAppointmentAction
        Occurrence
        Series
    End Enum

    Public Enum AppointmentConflictsMode
        Forbidden
    End Enum

    Public Enum UsedAppointmentType
        None
    End Enum

    Public Enum AllowDisplayAppointmentForm
        Always
    End Enum

    Public Enum FirstDayOfWeek
        Monday = 1
    End Enum

    Public Enum NavigationButtonVisibility
        Never
    End Enum

    Public Enum SchedulerPrintStyleKind
        Daily
        Weekly
        Monthly
        TriFold
        CalendarDetails
        Memo
    End Enum

    Public Class TimeRuler
    End Class

    Public Class TimeOfDayInterval
        Public Property Start As TimeSpan = TimeSpan.FromHours(8)
        Public Property [End] As TimeSpan = TimeSpan.FromHours(17)
    End Class

    Public Class SchedulerViewBase
        Protected ReadOnly Owner As SchedulerControl
        Friend Sub New(ByVal owner As SchedulerControl, ByVal type As SchedulerViewType)
            Me.Owner = owner
            Me.Type = type
        End Sub
        Public ReadOnly Property Type As SchedulerViewType
        Public Property Enabled As Boolean = True
        Public Sub LayoutChanged()
            Owner.Invalidate()
        End Sub
    End Class

    Public Class DayView
        Inherits SchedulerViewBase
        Private _top As TimeSpan = TimeSpan.FromHours(8)
        Friend Sub New(ByVal owner As SchedulerControl, ByVal type As SchedulerViewType)
            MyBase.New(owner, type)
        End Sub
        Public ReadOnly Property TimeRulers As New List(Of TimeRuler)
        Public ReadOnly Property WorkTime As New TimeOfDayInterval
        Public Property TopRowTime As TimeSpan
            Get
                Return _top
            End Get
            Set(ByVal value As TimeSpan)
                _top = TimeSpan.FromHours(Math.Max(0, Math.Min(23, Math.Floor(value.TotalHours))))
                Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class WorkWeekView
        Inherits DayView
        Friend Sub New(ByVal owner As SchedulerControl)
            MyBase.New(owner, SchedulerViewType.WorkWeek)
        End Sub
        Public Property ShowFullWeek As Boolean
    End Class

    Public Class WeekView
        Inherits SchedulerViewBase
        Friend Sub New(ByVal owner As SchedulerControl)
            MyBase.New(owner, SchedulerViewType.Week)
        End Sub
        Public Property DateTimeScrollbarVisible As Boolean = True
    End Class

    Public Class SchedulerViewRepository
        Friend Sub New(ByVal owner As SchedulerControl)
            DayView = New DayView(owner, SchedulerViewType.Day)
            WorkWeekView = New WorkWeekView(owner)
            WeekView = New WeekView(owner)
            MonthView = New SchedulerViewBase(owner, SchedulerViewType.Month)
            TimelineView = New SchedulerViewBase(owner, SchedulerViewType.Timeline)
        End Sub
        Public ReadOnly Property DayView As DayView
        Public ReadOnly Property WorkWeekView As WorkWeekView
        Public ReadOnly Property WeekView As WeekView
        Public ReadOnly Property MonthView As SchedulerViewBase
        Public ReadOnly Property TimelineView As SchedulerViewBase
    End Class

    Public Class WorkDaysCollection
        Private ReadOnly owner As Control
        Friend Days As WeekDays = WeekDays.Monday Or WeekDays.Tuesday Or WeekDays.Wednesday Or WeekDays.Thursday Or WeekDays.Friday
        Friend Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub
        Public Sub BeginUpdate()
        End Sub
        Public Sub Clear()
            Days = 0
        End Sub
        Public Sub Add(ByVal days As WeekDays)
            Me.Days = Me.Days Or days
        End Sub
        Public Sub EndUpdate()
            owner.Invalidate()
        End Sub
    End Class

    Public Class SchedulerOptionsBehavior
        Public Property RecurrentAppointmentDeleteAction As RecurrentAppointmentAction
        Public Property RecurrentAppointmentEditAction As RecurrentAppointmentAction
        Public Property SelectOnRightClick As Boolean
    End Class

    ''' <summary>
    ''' The stub reads none of these settings. It has no creating, dragging, resizing, copying,
    ''' deleting or in-place editing of appointments, all of which the DevExpress scheduler provides
    ''' and governs through these options.
    ''' </summary>
    Public Class SchedulerOptionsCustomization
        Public Property AllowAppointmentConflicts As AppointmentConflictsMode
        Public Property AllowAppointmentCopy As UsedAppointmentType
        Public Property AllowAppointmentCreate As UsedAppointmentType
        Public Property AllowAppointmentDelete As UsedAppointmentType
        Public Property AllowAppointmentDrag As UsedAppointmentType
        Public Property AllowAppointmentDragBetweenResources As UsedAppointmentType
        Public Property AllowAppointmentEdit As UsedAppointmentType
        Public Property AllowAppointmentMultiSelect As Boolean
        Public Property AllowAppointmentResize As UsedAppointmentType
        Public Property AllowDisplayAppointmentForm As AllowDisplayAppointmentForm
        Public Property AllowInplaceEditor As UsedAppointmentType
    End Class

    Public Class NavigationButtonOptions
        Public Property Visibility As NavigationButtonVisibility
    End Class

    Public Class SchedulerOptionsView
        Public Property FirstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Monday
        Public ReadOnly Property NavigationButtons As New NavigationButtonOptions
    End Class

    Public Class ActiveViewChangingEventArgs
        Inherits EventArgs
        Public Sub New(ByVal newView As SchedulerViewBase)
            Me.NewView = newView
        End Sub
        Public ReadOnly Property NewView As SchedulerViewBase
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(ByVal menu As DXSubMenuItem)
            Me.Menu = menu
        End Sub
        Public ReadOnly Property Menu As DXSubMenuItem
    End Class

    Public Class SchedulerControl
        Inherits Control
        Implements ISupportInitialize

        ' Label colours by LabelId and status strip colours by StatusId.
        Private Shared ReadOnly LabelColors As Color() = {Color.White, Color.FromArgb(255, 194, 190), Color.FromArgb(168, 213, 255),
            Color.FromArgb(193, 244, 156), Color.FromArgb(243, 228, 199), Color.FromArgb(244, 206, 147), Color.FromArgb(199, 244, 255),
            Color.FromArgb(207, 219, 152), Color.FromArgb(224, 207, 233), Color.FromArgb(141, 233, 223), Color.FromArgb(255, 247, 165),
            Color.FromArgb(230, 230, 230)}
        Private Shared ReadOnly StatusColors As Color() = {Color.White, Color.LightSkyBlue, Color.RoyalBlue, Color.MediumOrchid}

        Private ReadOnly services As New ServiceContainer
        Private ReadOnly hits As New List(Of KeyValuePair(Of RectangleF, Appointment))
        Private _storage As SchedulerStorage
        Private _viewType As SchedulerViewType = SchedulerViewType.Day
        Private _start As DateTime = Date.Today
        Private _limit As TimeInterval

        Public Event SelectionChanged As EventHandler
        Public Event ActiveViewChanging As EventHandler(Of ActiveViewChangingEventArgs)
        Public Event PopupMenuShowing As EventHandler(Of PopupMenuShowingEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            AllowDrop = True
            BackColor = Color.White
            Views = New SchedulerViewRepository(Me)
            WorkDays = New WorkDaysCollection(Me)
            services.AddService(GetType(IHeaderCaptionService), New Native.HeaderCaptionService)
        End Sub

        Public ReadOnly Property OptionsBehavior As New SchedulerOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New SchedulerOptionsCustomization
        Public ReadOnly Property OptionsView As New SchedulerOptionsView
        Public ReadOnly Property PrintStyles As New SchedulerPrintStyleCollection
        Public ReadOnly Property SelectedAppointments As New List(Of Appointment)
        Public ReadOnly Property Views As SchedulerViewRepository
        Public ReadOnly Property WorkDays As WorkDaysCollection

        Public ReadOnly Property DayView As DayView
            Get
                Return Views.DayView
            End Get
        End Property

        Public ReadOnly Property WorkWeekView As WorkWeekView
            Get
                Return Views.WorkWeekView
            End Get
        End Property

        Public ReadOnly Property ActiveView As SchedulerViewBase
            Get
                Return ViewOf(_viewType)
            End Get
        End Property

        Private Function ViewOf(ByVal type As SchedulerViewType) As SchedulerViewBase
            If type = SchedulerViewType.Day Then Return Views.DayView
            If type = SchedulerViewType.WorkWeek Then Return Views.WorkWeekView
            ' The Month and Timeline types fall back to the Week view here. Their views are plain
            ' SchedulerViewBase objects with no layout of their own, whereas DevExpress draws a
            ' month grid and a timeline for them.
            Return Views.WeekView
        End Function

        Public Property ActiveViewType As SchedulerViewType
            Get
                Return _viewType
            End Get
            Set(ByVal value As SchedulerViewType)
                If value = _viewType Then Return
                ' The handler only sees the new view and cannot stop the switch. The stub's event
                ' args lack the Cancel and OldView members that DevExpress's
                ' ActiveViewChangingEventArgs offers.
                RaiseEvent ActiveViewChanging(Me, New ActiveViewChangingEventArgs(ViewOf(value)))
                _viewType = value
                Invalidate()
            End Set
        End Property

        Public Property Storage As SchedulerStorage
            Get
                Return _storage
            End Get
            Set(ByVal value As SchedulerStorage)
                If _storage IsNot Nothing Then RemoveHandler _storage.Appointments.Changed, AddressOf StorageChanged
                _storage = value
                If _storage IsNot Nothing Then AddHandler _storage.Appointments.Changed, AddressOf StorageChanged
                StorageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub StorageChanged(ByVal sender As Object, ByVal e As EventArgs)
            SelectedAppointments.RemoveAll(Function(a) _storage Is Nothing OrElse Not _storage.Appointments.Contains(a))
            Invalidate()
        End Sub

        ''' <summary>The shown day (Day view) and week; kept inside LimitInterval.</summary>
        Public Property Start As DateTime
            Get
                Return _start
            End Get
            Set(ByVal value As DateTime)
                _start = value
                If _limit IsNot Nothing AndAlso value.Date < _limit.Start.Date Then _start = _limit.Start.Date
                If _limit IsNot Nothing AndAlso value.Date > _limit.End.Date Then _start = _limit.End.Date
                Invalidate()
            End Set
        End Property

        Public Property LimitInterval As TimeInterval
            Get
                Return _limit
            End Get
            Set(ByVal value As TimeInterval)
                _limit = value
                Start = _start
            End Set
        End Property

        Public Shadows Function GetService(ByVal serviceType As Type) As Object
            Return services.GetService(serviceType)
        End Function

        Public Sub AddService(ByVal serviceType As Type, ByVal serviceInstance As Object)
            services.AddService(serviceType, serviceInstance)
            Invalidate()
        End Sub

        Public Sub RemoveService(ByVal serviceType As Type)
            services.RemoveService(serviceType)
        End Sub

        Private ReadOnly Property Captions As IHeaderCaptionService
            Get
                Return If(DirectCast(services.GetService(GetType(IHeaderCaptionService)), IHeaderCaptionService), New Native.HeaderCaptionService)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "Layout and painting"

        Private Function WeekDates() As List(Of Date)
            Dim first As Date = _start.Date.AddDays(-((CInt(_start.DayOfWeek) - CInt(OptionsView.FirstDayOfWeek) + 7) Mod 7))
            Return Enumerable.Range(0, 7).Select(Function(i) first.AddDays(i)).ToList()
        End Function

        Private Function ColumnDays(ByVal type As SchedulerViewType) As List(Of Date)
            If type = SchedulerViewType.Day Then Return New List(Of Date) From {_start.Date}
            Return WeekDates().Where(Function(d) Views.WorkWeekView.ShowFullWeek OrElse
                                         (WorkDays.Days And CType(1 << CInt(d.DayOfWeek), WeekDays)) <> 0).ToList()
        End Function

        Private Function Occurrences(ByVal day As Date) As List(Of Appointment)
            If _storage Is Nothing Then Return New List(Of Appointment)
            Return _storage.Appointments.Where(Function(a) a.RecurrenceInfo.OccursOn(day)).OrderBy(Function(a) a.Start.TimeOfDay).ToList()
        End Function

        Private Shared Function EndOf(ByVal a As Appointment) As TimeSpan
            Return a.Start.TimeOfDay + (a.End - a.Start)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            hits.Clear()
            Dim v As DayView = TryCast(ActiveView, DayView)
            If v Is Nothing Then
                DrawWeekCells(e.Graphics, ClientRectangle, Font, Font, False, hits)
            Else
                DrawColumns(e.Graphics, ClientRectangle, ColumnDays(_viewType), v, v.TopRowTime.TotalHours, 24,
                            2 * Font.GetHeight(e.Graphics) + 4, Font, Font, False, hits)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCaption(ByVal g As Graphics, ByVal text As String, ByVal f As Font, ByVal r As RectangleF, ByVal align As StringAlignment, ByVal autoScale As Boolean)
            Using fmt As New StringFormat(StringFormatFlags.NoWrap) With {.Alignment = align, .LineAlignment = StringAlignment.Center}
                Dim w As Single = g.MeasureString(text, f).Width
                If autoScale AndAlso w > r.Width Then
                    Using small As New Font(f.FontFamily, f.Size * r.Width / w, f.Style, f.Unit)
                        g.DrawString(text, small, Brushes.Black, r, fmt)
                    End Using
                Else
                    g.DrawString(text, f, Brushes.Black, r, fmt)
                End If
            End Using
        End Sub

        Private Sub DrawAppointment(ByVal g As Graphics, ByVal rc As RectangleF, ByVal a As Appointment, ByVal text As String, ByVal f As Font, ByVal hitList As List(Of KeyValuePair(Of RectangleF, Appointment)))
            Dim strip As Single = f.GetHeight(g) / 3
            Using b As New SolidBrush(LabelColors(a.LabelId Mod LabelColors.Length)), s As New SolidBrush(StatusColors(a.StatusId Mod StatusColors.Length))
                g.FillRectangle(b, rc)
                g.FillRectangle(s, rc.X, rc.Y, strip, rc.Height)
            End Using
            Dim selected As Boolean = SelectedAppointments.Contains(a)
            Using p As New Pen(If(selected, Color.Black, Color.Gray), If(selected, 2, 1))
                g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
            End Using
            Using fmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter}
                g.DrawString(text, f, Brushes.Black, New RectangleF(rc.X + strip + 1, rc.Y + 1, rc.Width - strip - 2, rc.Height - 2), fmt)
            End Using
            If hitList IsNot Nothing Then hitList.Add(New KeyValuePair(Of RectangleF, Appointment)(rc, a))
        End Sub

        ''' <summary>Day columns with hour rows from hour top to hour bottom; an hour is at least minHour high.</summary>
        Private Sub DrawColumns(ByVal g As Graphics, ByVal r As RectangleF, ByVal days As List(Of Date), ByVal v As DayView, ByVal top As Double,
                                ByVal bottom As Double, ByVal minHour As Single, ByVal headFont As Font, ByVal appFont As Font,
                                ByVal autoScale As Boolean, ByVal hitList As List(Of KeyValuePair(Of RectangleF, Appointment)))
            Dim head As Single = headFont.GetHeight(g) * 1.6F
            Dim ruler As Single = If(v.TimeRulers.Count > 0, g.MeasureString("00:00", appFont).Width + 4, 0)
            Dim body As New RectangleF(r.X + ruler, r.Y + head, r.Width - ruler, r.Height - head)
            Dim hourH As Single = Math.Max(minHour, CSng(body.Height / (bottom - top)))
            Dim yOf = Function(t As TimeSpan) CSng(body.Y + (t.TotalHours - top) * hourH)
            Dim colW As Single = body.Width / days.Count
            g.SetClip(r)
            g.FillRectangle(Brushes.Gainsboro, r)
            g.SetClip(body)
            g.FillRectangle(Brushes.WhiteSmoke, body)
            g.FillRectangle(Brushes.White, body.X, yOf(v.WorkTime.Start), body.Width, yOf(v.WorkTime.End) - yOf(v.WorkTime.Start))
            g.SetClip(r)
            For h As Integer = CInt(top) To CInt(Math.Ceiling(bottom))
                Dim y As Single = yOf(TimeSpan.FromHours(h))
                g.DrawLine(Pens.Silver, r.X, y, r.Right, y)
                If ruler > 0 AndAlso h < 24 Then g.DrawString(h.ToString("00") & ":00", appFont, Brushes.DimGray, r.X + 2, y + 1)
            Next
            For i As Integer = 0 To days.Count - 1
                Dim x As Single = body.X + i * colW
                Dim day As Date = days(i)
                g.DrawLine(Pens.Gray, x, r.Y, x, r.Bottom)
                DrawCaption(g, Captions.GetDayColumnHeaderCaption(New DayHeader(New TimeInterval(day, day.AddDays(1)))), headFont,
                            New RectangleF(x, r.Y, colW, head), StringAlignment.Center, autoScale)
                ' Overlapping appointments share the column side by side: lane(k) of lanes(k).
                Dim apps As List(Of Appointment) = Occurrences(day)
                Dim lane(apps.Count - 1), lanes(apps.Count - 1) As Integer
                Dim ends As New List(Of TimeSpan), first As Integer = 0, clusterEnd As TimeSpan = TimeSpan.MinValue
                For k As Integer = 0 To apps.Count
                    If k = apps.Count OrElse apps(k).Start.TimeOfDay >= clusterEnd Then
                        For j As Integer = first To k - 1
                            lanes(j) = ends.Count
                        Next
                        ends.Clear()
                        first = k
                    End If
                    If k = apps.Count Then Exit For
                    Dim s As TimeSpan = apps(k).Start.TimeOfDay
                    lane(k) = ends.FindIndex(Function(t) t <= s)
                    If lane(k) < 0 Then ends.Add(TimeSpan.Zero) : lane(k) = ends.Count - 1
                    ends(lane(k)) = EndOf(apps(k))
                    If EndOf(apps(k)) > clusterEnd Then clusterEnd = EndOf(apps(k))
                Next
                g.SetClip(New RectangleF(x, body.Y, colW, body.Height))
                For k As Integer = 0 To apps.Count - 1
                    Dim w As Single = (colW - 4) / lanes(k)
                    Dim y As Single = yOf(apps(k).Start.TimeOfDay)
                    DrawAppointment(g, New RectangleF(x + 2 + lane(k) * w, y, w, yOf(EndOf(apps(k))) - y),
                                    apps(k), apps(k).Subject & vbLf & apps(k).Location, appFont, hitList)
                Next
                g.SetClip(r)
            Next
            g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width - 1, r.Height - 1)
            g.ResetClip()
        End Sub

        ''' <summary>The week as cells: Monday to Wednesday on the left; Thursday, Friday and the weekend on the right.</summary>
        Private Sub DrawWeekCells(ByVal g As Graphics, ByVal r As RectangleF, ByVal headFont As Font, ByVal appFont As Font,
                                  ByVal autoScale As Boolean, ByVal hitList As List(Of KeyValuePair(Of RectangleF, Appointment)))
            Dim days As List(Of Date) = WeekDates()
            Dim w As Single = r.Width / 2, h3 As Single = r.Height / 3
            Dim cells As RectangleF() = {New RectangleF(r.X, r.Y, w, h3), New RectangleF(r.X, r.Y + h3, w, h3),
                New RectangleF(r.X, r.Y + 2 * h3, w, h3), New RectangleF(r.X + w, r.Y, w, h3), New RectangleF(r.X + w, r.Y + h3, w, h3),
                New RectangleF(r.X + w, r.Y + 2 * h3, w, h3 / 2), New RectangleF(r.X + w, r.Y + 2.5F * h3, w, h3 / 2)}
            Dim lineH As Single = appFont.GetHeight(g) + 2, headH As Single = headFont.GetHeight(g) * 1.4F
            For i As Integer = 0 To 6
                Dim c As RectangleF = cells(i)
                g.SetClip(c)
                g.FillRectangle(Brushes.White, c)
                g.FillRectangle(Brushes.Gainsboro, c.X, c.Y, c.Width, headH)
                DrawCaption(g, Captions.GetVerticalWeekCellHeaderCaption(New SchedulerHeader(New TimeInterval(days(i), days(i).AddDays(1)))),
                            headFont, New RectangleF(c.X, c.Y, c.Width - 4, headH), StringAlignment.Far, autoScale)
                Dim y As Single = c.Y + headH + 2
                For Each a As Appointment In Occurrences(days(i))
                    DrawAppointment(g, New RectangleF(c.X + 3, y, c.Width - 6, lineH), a, a.Start.TimeOfDay.ToString("hh\:mm") & "-" &
                                    EndOf(a).ToString("hh\:mm") & " " & a.Subject & " " & a.Location, appFont, hitList)
                    y += lineH + 2
                Next
                g.ResetClip()
                g.DrawRectangle(Pens.Gray, c.X, c.Y, c.Width - 1, c.Height - 1)
            Next
        End Sub

#End Region

#Region "Mouse and keys"

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            If e.Button = MouseButtons.Left OrElse (e.Button = MouseButtons.Right AndAlso OptionsBehavior.SelectOnRightClick) Then
                Dim hit As Appointment = hits.LastOrDefault(Function(h) h.Key.Contains(e.Location)).Value
                ' A click always leaves at most one appointment selected.
                ' AllowAppointmentMultiSelect and modifier keys are ignored, unlike DevExpress,
                ' which extends the selection with Ctrl when multi-select is allowed.
                Dim now As Appointment() = If(hit Is Nothing, New Appointment() {}, {hit})
                If Not SelectedAppointments.SequenceEqual(now) Then
                    SelectedAppointments.Clear()
                    SelectedAppointments.AddRange(now)
                    Invalidate()
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                End If
            End If
            If e.Button = MouseButtons.Right Then
                ' The built-in menu switches views; handlers may change or empty it.
                Dim menu As New DXSubMenuItem
                ' The stub's default menu holds only these three view switches. The DevExpress
                ' default menu also carries appointment and navigation commands, such as creating
                ' an appointment or going to today.
                For Each t As SchedulerViewType In {SchedulerViewType.Day, SchedulerViewType.WorkWeek, SchedulerViewType.Week}
                    Dim vt As SchedulerViewType = t
                    menu.Items.Add(New DXMenuItem(vt.ToString(), Sub(s, a) ActiveViewType = vt))
                Next
                RaiseEvent PopupMenuShowing(Me, New PopupMenuShowingEventArgs(menu))
                If menu.Items.Count > 0 AndAlso ContextMenuStrip Is Nothing Then
                    Dim strip As New ContextMenuStrip
                    For Each item As DXMenuItem In menu.Items
                        strip.Items.Add(item.Caption, Nothing, item.Click)
                    Next
                    strip.Show(Me, e.Location)
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            Dim v As DayView = TryCast(ActiveView, DayView)
            If v IsNot Nothing Then v.TopRowTime = v.TopRowTime - TimeSpan.FromHours(Math.Sign(e.Delta))
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return keyData = Keys.Left OrElse keyData = Keys.Right OrElse MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Left and right step the Day view through the week.</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If _viewType = SchedulerViewType.Day AndAlso (e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right) Then
                Start = _start.AddDays(If(e.KeyCode = Keys.Left, -1, 1))
            End If
            MyBase.OnKeyDown(e)
        End Sub

#End Region

#Region "Printing"

        ''' <summary>
        ''' The style is chosen only by view type: Daily for the Day view and Weekly for every other
        ''' view. The Monthly, TriFold, CalendarDetails and Memo styles are never printed.
        ''' DevExpress instead prints whatever style is set as its ActivePrintStyle.
        ''' </summary>
        Private Function ActivePrintStyle() As SchedulerPrintStyle
            If _viewType = SchedulerViewType.Day Then Return If(PrintStyles(SchedulerPrintStyleKind.Daily), New DailyPrintStyle)
            Return If(PrintStyles(SchedulerPrintStyleKind.Weekly), New WeeklyPrintStyle)
        End Function

        ''' <summary>Draws the active print style's page into r at dpi: every hour from the top row or the first class to the last class.</summary>
        Private Sub RenderPage(ByVal g As Graphics, ByVal r As RectangleF, ByVal dpi As Integer)
            Dim style As SchedulerPrintStyle = ActivePrintStyle()
            Dim weekly As WeeklyPrintStyle = TryCast(style, WeeklyPrintStyle)
            Using hf As Font = PageExport.PixelFont(style.HeadingsFont, dpi), af As Font = PageExport.PixelFont(style.AppointmentFont, dpi)
                If weekly IsNot Nothing AndAlso weekly.ArrangeDays = ArrangeDaysKind.TopToBottom Then
                    DrawWeekCells(g, r, hf, af, style.AutoScaleHeadingsFont, Nothing)
                    Return
                End If
                Dim days As List(Of Date) = ColumnDays(If(weekly Is Nothing, SchedulerViewType.Day, SchedulerViewType.WorkWeek))
                Dim v As DayView = If(weekly Is Nothing, Views.DayView, Views.WorkWeekView)
                Dim apps As List(Of Appointment) = days.SelectMany(AddressOf Occurrences).ToList()
                Dim top As Double = Math.Floor(Math.Min(v.TopRowTime.TotalHours, If(apps.Count > 0, apps.Min(Function(a) a.Start.TimeOfDay.TotalHours), 24)))
                Dim bottom As Double = Math.Min(24, Math.Max(top + 8, Math.Ceiling(If(apps.Count > 0, apps.Max(Function(a) EndOf(a).TotalHours), 0))))
                DrawColumns(g, r, days, v, top, bottom, 0, hf, af, style.AutoScaleHeadingsFont, Nothing)
            End Using
        End Sub

        ''' <summary>One page of the active print style at dpi, sized in inches, with a margin in inches.</summary>
        Friend Function RenderBitmap(ByVal dpi As Integer, ByVal size As SizeF, ByVal margin As Single) As Bitmap
            Dim bmp As New Bitmap(CInt(size.Width * dpi), CInt(size.Height * dpi))
            bmp.SetResolution(dpi, dpi)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Dim m As Single = margin * dpi
                RenderPage(g, New RectangleF(m, m, bmp.Width - 2 * m, bmp.Height - 2 * m), dpi)
            End Using
            Return bmp
        End Function

        Private Function CreateDocument() As PrintDocument
            Dim style As SchedulerPrintStyle = ActivePrintStyle()
            Dim doc As New PrintDocument With {.PrinterSettings = style.PageSettings.PrinterSettings}
            doc.DefaultPageSettings = style.PageSettings
            AddHandler doc.PrintPage, Sub(s, e)
                                          ' Every printed page is one bitmap of the current day or
                                          ' week, redrawn at 200 dpi for the margin bounds. There
                                          ' is never more than one page, whereas DevExpress print
                                          ' styles can span a date range over several vector-drawn
                                          ' pages.
                                          Using bmp As Bitmap = RenderBitmap(200, New SizeF(e.MarginBounds.Width / 100.0F, e.MarginBounds.Height / 100.0F), 0)
                                              e.Graphics.DrawImage(bmp, e.MarginBounds)
                                          End Using
                                      End Sub
            Return doc
        End Function

        Public Sub Print()
            Using doc As PrintDocument = CreateDocument()
                doc.Print()
            End Using
        End Sub

        Public Sub ShowPrintPreview()
            ' The preview uses the standard Windows Forms PrintPreviewDialog, not the DevExpress
            ' print preview form.
            Using doc As PrintDocument = CreateDocument(), dlg As New PrintPreviewDialog With {.Document = doc, .Width = 900, .Height = 700}
                dlg.ShowDialog(FindForm())
            End Using
        End Sub

#End Region

    End Class

End Namespace
