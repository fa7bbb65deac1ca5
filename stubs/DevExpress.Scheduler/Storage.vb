' Stand-in for DevExpress XtraScheduler's storage and appointments: SchedulerStorage holding
' weekly recurring appointments, with their recurrence info and the time interval type.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    ''' <summary>
    ''' Only Pattern is declared in this stub, while the library's AppointmentType also has Normal,
    ''' Occurrence, ChangedOccurrence and DeletedOccurrence.
    ''' </summary>
    Public Enum AppointmentType
        Pattern
    End Enum

    ''' <summary>
    ''' Only Weekly is declared in this stub, while the library also offers daily, monthly, yearly,
    ''' hourly and minutely recurrence.
    ''' </summary>
    Public Enum RecurrenceType
        Weekly
    End Enum

    ''' <summary>
    ''' Only NoEndDate is declared in this stub, while the library's range can also end after an
    ''' occurrence count or by a date.
    ''' </summary>
    Public Enum RecurrenceRange
        NoEndDate
    End Enum

    <Flags()> Public Enum WeekDays
        Sunday = 1
        Monday = 2
        Tuesday = 4
        Wednesday = 8
        Thursday = 16
        Friday = 32
        Saturday = 64
        WholeWeek = 127
    End Enum

    Public Class TimeInterval
        Public Sub New(ByVal start As DateTime, ByVal [end] As DateTime)
            Me.Start = start
            Me.End = [end]
        End Sub
        Public Property Start As DateTime
        Public Property [End] As DateTime
    End Class

    Public Class RecurrenceInfo
        Public Property Type As RecurrenceType
        Public Property Periodicity As Integer = 1
        Public Property WeekDays As WeekDays
        Public Property Range As RecurrenceRange
        Public Property Start As DateTime

        ''' <summary>True when the series has an occurrence on the given date.</summary>
        Friend Function OccursOn(ByVal day As Date) As Boolean
            If day < Start.Date OrElse (WeekDays And CType(1 << CInt(day.DayOfWeek), WeekDays)) = 0 Then Return False
            Return ((day - Start.Date).Days \ 7) Mod Math.Max(Periodicity, 1) = 0
        End Function

        Friend Function Clone() As RecurrenceInfo
            Return DirectCast(MemberwiseClone(), RecurrenceInfo)
        End Function
    End Class

    Public Class Appointment
        Public Sub New(ByVal type As AppointmentType)
            Me.Type = type
        End Sub
        Public ReadOnly Property Type As AppointmentType
        Public Property Subject As String
        Public Property Location As String
        Public Property Description As String
        Public Property LabelId As Integer
        Public Property StatusId As Integer
        Public Property Start As DateTime
        Public Property [End] As DateTime
        Public Property RecurrenceInfo As New RecurrenceInfo

        Public Function Copy() As Appointment
            Dim a As Appointment = DirectCast(MemberwiseClone(), Appointment)
            a.RecurrenceInfo = RecurrenceInfo.Clone()
            Return a
        End Function
    End Class

    Public Class AppointmentCollection
        Inherits Collection(Of Appointment)
        Private updating As Integer
        Friend Event Changed As EventHandler

        Public Sub BeginUpdate()
            updating += 1
        End Sub
        Public Sub EndUpdate()
            updating -= 1
            OnChanged()
        End Sub
        Private Sub OnChanged()
            If updating <= 0 Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Appointment)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub
    End Class

    Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
        Public ReadOnly Property Appointments As New AppointmentCollection
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
