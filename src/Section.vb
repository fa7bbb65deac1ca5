Imports System.Globalization

''' <summary>
''' One section of a subject. Every section carries its subject's code, name, credit, plan and
''' exam dates. Day indexes run from 0 (Monday) to 6 (Sunday). Serializable for the clipboard.
''' </summary>
<Serializable()> Public Class Section
    Public code As String = ""
    Public name As String = ""
    Public credit As Integer
    Public require As Boolean
    Public section As Integer
    ' The unset Date (1/1/0001, the same as CDate("00:00")) means no exam.
    Public dayMidterm As Date
    Public timeMidterm As New RangeTime
    Public dayFinal As Date
    Public timeFinal As New RangeTime
    ' The times typed in the first and second row of the dialog.
    Public timeInput As New RangeTime
    Public timeInput2 As New RangeTime
    ' day: the section meets that day; dayInput/dayInput2: the day was checked in row 1/row 2.
    Public day(6) As Boolean
    Public dayInput(6) As Boolean
    Public dayInput2(6) As Boolean
    ' The first and second meeting of each day; 00:00-00:00 means none.
    Public timePeriod(6) As RangeTime
    Public timePeriod2(6) As RangeTime
    Public building As String = ""
    Public floor As String = ""
    Public room As String = ""
    Public teacher As String = ""

    Private Shared ReadOnly dayName() As String = {"จ.", "อ.", "พ.", "พฤ.", "ศ.", "ส.", "อา."}

    Public Sub New()
        For i As Integer = 0 To 6
            timePeriod(i) = New RangeTime
            timePeriod2(i) = New RangeTime
        Next
    End Sub

    ''' <summary>
    ''' Tree text, e.g. "ตอนเรียนที่ 2 จ. 9:00-12:00". The second word is the section number, which
    ''' the form reads back from the node text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("ตอนเรียนที่ {0} {1}", section, dayTimeText()).Trim
    End Function

    Public Function getToolTip() As String
        Return joinParts({code & " " & name, "ตอนเรียนที่ " & section, dayTimeText(), Location(), Description()}, vbNewLine)
    End Function

    ''' <summary>
    ''' Building, floor and room, leaving out the empty ones.
    ''' </summary>
    Public Function Location() As String
        Return joinParts({If(String.IsNullOrEmpty(building), "", "ตึก " & building),
                          If(String.IsNullOrEmpty(floor), "", "ชั้น " & floor),
                          If(String.IsNullOrEmpty(room), "", "ห้อง " & room)}, " ")
    End Function

    Public Function Description() As String
        Return If(String.IsNullOrEmpty(teacher), "", "อาจารย์ " & teacher)
    End Function

    ''' <summary>
    ''' One line of the text view, after the meeting time; it ends with a line break.
    ''' </summary>
    Public Function toStringPrint() As String
        Return joinParts({code & " " & name, "ตอนเรียนที่ " & section, Location(), Description()}, "  ") & vbNewLine
    End Function

    ''' <summary>
    ''' One line under its subject in the printed tree, without a line break.
    ''' </summary>
    Public Function toStringPrintTree() As String
        Return "     " & joinParts({ToString(), Location(), Description()}, "  ")
    End Function

    ''' <summary>
    ''' One line of a .csd file: 20 tab-separated fields in the order code, name, credit, require,
    ''' section, dayMidterm, timeMidterm, dayFinal, timeFinal, timeInput, timeInput2, day, dayInput,
    ''' dayInput2, timePeriod, timePeriod2, building, floor, room, teacher. Text is percent-encoded
    ''' (UTF-8), so Thai letters, tabs and line breaks survive; dates are written in the invariant
    ''' round-trip format, ranges as "HH:mm-HH:mm" and the seven-day arrays as comma lists.
    ''' </summary>
    Public Function toStringSave() As String
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Return String.Join(vbTab, {Uri.EscapeDataString(code & ""), Uri.EscapeDataString(name & ""),
                                   credit.ToString(inv), require.ToString, section.ToString(inv),
                                   dayMidterm.ToString("o", inv), saveTime(timeMidterm),
                                   dayFinal.ToString("o", inv), saveTime(timeFinal),
                                   saveTime(timeInput), saveTime(timeInput2),
                                   String.Join(",", Array.ConvertAll(day, Function(b) b.ToString)),
                                   String.Join(",", Array.ConvertAll(dayInput, Function(b) b.ToString)),
                                   String.Join(",", Array.ConvertAll(dayInput2, Function(b) b.ToString)),
                                   String.Join(",", Array.ConvertAll(timePeriod, AddressOf saveTime)),
                                   String.Join(",", Array.ConvertAll(timePeriod2, AddressOf saveTime)),
                                   Uri.EscapeDataString(building & ""), Uri.EscapeDataString(floor & ""),
                                   Uri.EscapeDataString(room & ""), Uri.EscapeDataString(teacher & "")})
    End Function

    ''' <summary>
    ''' Reads a line written by toStringSave. Any damaged line throws, which is how a damaged file
    ''' is refused.
    ''' </summary>
    Public Sub load(ByVal line As String)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim f() As String = line.Split(ControlChars.Tab)
        If f.Length <> 20 Then Throw New FormatException("Section line")
        code = Uri.UnescapeDataString(f(0))
        name = Uri.UnescapeDataString(f(1))
        credit = Integer.Parse(f(2), inv)
        require = Boolean.Parse(f(3))
        section = Integer.Parse(f(4), inv)
        dayMidterm = Date.ParseExact(f(5), "o", inv, DateTimeStyles.RoundtripKind)
        timeMidterm = loadTime(f(6))
        dayFinal = Date.ParseExact(f(7), "o", inv, DateTimeStyles.RoundtripKind)
        timeFinal = loadTime(f(8))
        timeInput = loadTime(f(9))
        timeInput2 = loadTime(f(10))
        day = loadSeven(Of Boolean)(f(11), AddressOf Boolean.Parse)
        dayInput = loadSeven(Of Boolean)(f(12), AddressOf Boolean.Parse)
        dayInput2 = loadSeven(Of Boolean)(f(13), AddressOf Boolean.Parse)
        timePeriod = loadSeven(Of RangeTime)(f(14), AddressOf loadTime)
        timePeriod2 = loadSeven(Of RangeTime)(f(15), AddressOf loadTime)
        building = Uri.UnescapeDataString(f(16))
        floor = Uri.UnescapeDataString(f(17))
        room = Uri.UnescapeDataString(f(18))
        teacher = Uri.UnescapeDataString(f(19))
    End Sub

    Private Shared Function saveTime(ByVal range As RangeTime) As String
        Return range.getTimeFrom & "-" & range.getTimeTo
    End Function

    Private Shared Function loadTime(ByVal text As String) As RangeTime
        Dim range As New RangeTime
        range.loadSetTime(text)
        Return range
    End Function

    Private Shared Function loadSeven(Of T)(ByVal text As String, ByVal parse As Converter(Of String, T)) As T()
        Dim values() As T = Array.ConvertAll(text.Split(","c), parse)
        If values.Length <> 7 Then Throw New FormatException("Section day list")
        Return values
    End Function

    ''' <summary>
    ''' Meeting days with their times, e.g. "จ. 9:00-12:00, พ. 9:00-10:30 และ 13:00-14:30".
    ''' </summary>
    Private Function dayTimeText() As String
        Dim parts As New List(Of String)
        For i As Integer = 0 To 6
            If day(i) Then
                parts.Add(joinParts({dayName(i), If(timePeriod(i).isValid(), timePeriod(i).ToString, ""),
                                     If(timePeriod2(i).isValid(), "และ " & timePeriod2(i).ToString, "")}, " "))
            End If
        Next
        Return String.Join(", ", parts)
    End Function

    ''' <summary>
    ''' Joins the non-empty parts with the separator.
    ''' </summary>
    Private Shared Function joinParts(ByVal parts() As String, ByVal separator As String) As String
        Return String.Join(separator, Array.FindAll(parts, Function(s) Not String.IsNullOrEmpty(s)))
    End Function
End Class
