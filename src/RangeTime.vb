''' <summary>
''' courseTime = RangeTime
''' </summary>

<Serializable()> Public Class RangeTime 'Save to file 
    Implements IComparable
    Implements System.ICloneable
    Public timeFrom As Date
    Public timeTo As Date
    Public Sub New(ByVal TimeStart As String, ByVal TimeEnd As String)
        Try
            timeFrom = CDate(TimeStart)
            timeTo = CDate(TimeEnd)
        Catch ex As Exception
            Throw New RangeTimeException
        End Try
    End Sub

    Public Sub New()
        ' The zero-length default also serves as the "nothing left over" result.
        Me.New("00:00", "00:00")
    End Sub

    Public Sub setTime(ByVal TimeStart As String, ByVal TimeEnd As String)
        Try
            ' The end must be at least one minute after the start. Equal or reversed times, and
            ' any text CDate cannot parse, all surface as RangeTimeException.
            If DateDiff(DateInterval.Minute, CDate(TimeStart), CDate(TimeEnd)) <= 0 Then
                Throw New RangeTimeException
            End If

            timeFrom = CDate(TimeStart)
            timeTo = CDate(TimeEnd)
        Catch ex As Exception
            Throw New RangeTimeException
        End Try
    End Sub

    Public Function addTime(ByVal TimeStart As String, ByVal TimeEnd As String) As RangeTime
        Try
            If DateDiff(DateInterval.Minute, CDate(TimeStart), CDate(TimeEnd)) <= 0 Then
                Throw New RangeTimeException
            End If


            't1...
            If CDate(TimeStart) < timeFrom Then
                If CDate(TimeEnd) > timeTo Then
                    timeFrom = CDate(TimeStart)
                    Me.timeTo = CDate(TimeEnd)
                    ' The new range covers this one entirely, so it is widened to the new range
                    ' and an empty 00:00-00:00 range is returned to mean nothing is left over.
                    Return New RangeTime

                ElseIf timeFrom <= CDate(TimeEnd) And CDate(TimeEnd) <= timeTo Then
                    timeFrom = CDate(TimeStart)
                    Return New RangeTime

                    'Return this range time
                ElseIf CDate(TimeEnd) < timeFrom Then
                    ' The new range ends before this one starts, so this object takes the new
                    ' times and returns its old range to the caller as the remainder.
                    Dim oldFrom As Date = Me.timeFrom
                    timeFrom = CDate(TimeStart)

                    Dim oldTo As Date = Me.timeTo
                    timeTo = CDate(TimeEnd)

                    ' The Date values are turned into text here, because the only constructor
                    ' taking two values expects strings, and then parsed back with CDate.
                    Return New RangeTime(oldFrom, oldTo)
                End If


            ElseIf timeFrom <= CDate(TimeStart) And CDate(TimeStart) <= timeTo Then
                'If i dont want setTime can changed this range
                If timeFrom <= CDate(TimeEnd) And CDate(TimeEnd) <= timeTo Then
                    Return New RangeTime
                End If

                'if t2 < tables t1....

                If CDate(TimeEnd) <= Me.timeTo Then

                ElseIf CDate(TimeEnd) > Me.timeTo Then
                    Me.timeTo = CDate(TimeEnd)
                    Return New RangeTime
                End If

            ElseIf CDate(TimeStart) > Me.timeTo Then
                ' The new range starts after this one ends, so this object is unchanged and the
                ' new range comes back as the remainder.
                Return New RangeTime(TimeStart, TimeEnd)
            End If

        Catch ex As Exception
            Throw New RangeTimeException
        End Try
        Return New RangeTime
    End Function

    ''' <summary>
    ''' For example, 08:00-09:30 gives 90.
    ''' </summary>
    Public Function howLongMin() As Long
        Return DateDiff(DateInterval.Minute, timeFrom, timeTo)
    End Function

    ''' <summary>
    ''' A range is valid when it lasts at least one minute, so the default 00:00-00:00 is not.
    ''' </summary>
    Public Function isValid() As Boolean
        Return howLongMin() > 0
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("{0:t}-{1:t}", timeFrom, timeTo)
    End Function

    Public Function getTimeFrom() As String
        ' This always uses 24-hour time, unlike ToString, which uses the culture's short time.
        Return timeFrom.ToString("HH:mm")
    End Function

    Public Function getTimeTo() As String
        Return timeTo.ToString("HH:mm")
    End Function

    Public Function isOverlap(ByVal range As RangeTime) As Boolean
        ' Zero-length ranges, such as the default 00:00-00:00, never overlap anything.
        If Me.howLongMin = 0 Or range.howLongMin = 0 Then
            Return False
        End If
        ' Ranges that only touch do not overlap, for example 10:00-11:00 and 11:00-12:00.
        Return ((Me.timeFrom <= range.timeFrom) And (range.timeFrom < Me.timeTo)) Or ((Me.timeFrom < range.timeTo) And (range.timeTo <= Me.timeTo)) Or ((range.timeFrom < Me.timeFrom) And (range.timeTo > Me.timeTo))
    End Function

    Public Sub loadSetTime(ByVal loadValue As String)
        ' This expects "from-to" text. With no "-" in the input, r(1) throws.
        Dim r() As String = loadValue.Split(New Char() {"-"c})

        timeFrom = CDate(r(0).Trim)
        timeTo = CDate(r(1).Trim)
    End Sub

    ''' <summary>
    ''' This applies the same merge as addTime to "from-to" text. It checks no length, and parse or
    ''' split errors are not wrapped in RangeTimeException.
    ''' </summary>
    Public Function loadAddTime(ByVal timeWithS As String) As RangeTime
        Dim r() As String = timeWithS.Split(New Char() {"-"c})
        ' A day with no time yet takes this one as its first period, as AddClass does.
        If Not isValid() Then
            loadSetTime(timeWithS)
            Return New RangeTime
        End If


        If CDate(r(0).Trim) < Me.timeFrom Then
            If CDate(r(1).Trim) > Me.timeTo Then
                Me.timeFrom = CDate(r(0).Trim)
                Me.timeTo = CDate(r(1).Trim)
                Return New RangeTime

            ElseIf Me.timeFrom <= CDate(r(1).Trim) And CDate(r(1).Trim) <= Me.timeTo Then
                Me.timeFrom = CDate(r(0).Trim)
                Return New RangeTime

                'Return this range time
            ElseIf CDate(r(1).Trim) < Me.timeFrom Then
                Dim oldFrom As Date = Me.timeFrom
                Me.timeFrom = CDate(r(0).Trim)

                Dim oldTo As Date = Me.timeTo
                Me.timeTo = CDate(r(1).Trim)

                Return New RangeTime(oldFrom, oldTo)

            End If

            'This range time is in overlap time of up
            '------------------------------------------------------------------------------
        ElseIf Me.timeFrom <= CDate(r(0).Trim) And CDate(r(0).Trim) <= Me.timeTo Then
            'If i dont want setTime can changed this range
            If Me.timeFrom <= CDate(r(1).Trim) And CDate(r(1).Trim) <= Me.timeTo Then
                Return New RangeTime

            ElseIf CDate(r(1).Trim) > Me.timeTo Then
                Me.timeTo = CDate(r(1).Trim)
                Return New RangeTime
            End If
            'If my time To is moved default move timeTo the biggest date. For example Thuersday , Saturday , my time to is moved to Saturday

            'Cannot changed noOveral, time can changed because must is analysed change other

            'newRange is bigger as the old range 
        ElseIf CDate(r(0).Trim) > Me.timeTo Then
            Return New RangeTime(r(0).Trim, r(1).Trim)
        End If

        Return New RangeTime
    End Function

    ' Implement the CompareTo method
    ' which is defined by the IComparable interface.
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' Ranges are ordered by start, then by end. Nothing or a non-RangeTime throws.
        Dim other As RangeTime = TryCast(obj, RangeTime)

        If other IsNot Nothing Then
            If timeFrom < other.timeFrom Then Return -1
            If timeFrom > other.timeFrom Then Return 1
            If timeTo < other.timeTo Then Return -1
            If timeTo > other.timeTo Then Return 1
            Return 0
        Else
            Throw New Exception("Object is not a RangeTime")
        End If
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cloneRangeTime As New RangeTime
        cloneRangeTime.timeFrom = Me.timeFrom
        cloneRangeTime.timeTo = Me.timeTo
        Return cloneRangeTime
    End Function
End Class

Friend Class RangeTimeException
    Inherits Exception

End Class
