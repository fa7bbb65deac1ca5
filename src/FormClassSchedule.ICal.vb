Partial Public Class FormClassSchedule

    ''' <summary>
    ''' Export > iCalendar: every meeting of every section becomes one weekly event from the first
    ''' such weekday on or after the chosen start date until the end date, with the text the
    ''' calendar shows. Dates are written in the Gregorian calendar whatever the current culture.
    ''' </summary>
    Private Sub ToolStripMenuItemExportICalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExportICalendar.Click
        If ExportICalDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If SaveFileDialogExportiCalendar.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim dateStart As Date = ExportICalDialog.dateStart.Date
        Dim dateEnd As Date = ExportICalDialog.dateEnd.Date
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim ics As New Text.StringBuilder("BEGIN:VCALENDAR" & vbCrLf & "VERSION:2.0" & vbCrLf & "PRODID:-//Class Schedule//TH" & vbCrLf)
        For Each sub_item As Subject In Semester
            For Each sec As Section In sub_item.section
                For index As Integer = 0 To 6
                    If Not sec.day(index) OrElse sec.timePeriod(index).CompareTo(New RangeTime) = 0 Then Continue For
                    ' Index 0 is Monday, so the weekday is (index + 1) Mod 7 as in DayOfWeek.
                    Dim first As Date = dateStart.AddDays(((index + 1) Mod 7 - dateStart.DayOfWeek + 7) Mod 7)
                    If first > dateEnd Then Continue For
                    For Each period As RangeTime In {sec.timePeriod(index), sec.timePeriod2(index)}
                        If period.CompareTo(New RangeTime) = 0 Then Continue For
                        ics.Append("BEGIN:VEVENT" & vbCrLf)
                        ics.Append("UID:" & Guid.NewGuid.ToString & "@classschedule" & vbCrLf)
                        ics.Append("DTSTAMP:" & Date.UtcNow.ToString("yyyyMMdd\THHmmss\Z", inv) & vbCrLf)
                        ics.Append("DTSTART:" & (first + period.timeFrom.TimeOfDay).ToString("yyyyMMdd\THHmmss", inv) & vbCrLf)
                        ics.Append("DTEND:" & (first + period.timeTo.TimeOfDay).ToString("yyyyMMdd\THHmmss", inv) & vbCrLf)
                        ics.Append("RRULE:FREQ=WEEKLY;UNTIL=" & dateEnd.ToString("yyyyMMdd", inv) & "T235959" & vbCrLf)
                        ics.Append("SUMMARY:" & icsText(String.Format("{0} {1} ตอนเรียนที่ {2}", sec.code, sec.name, sec.section)) & vbCrLf)
                        ics.Append("LOCATION:" & icsText(sec.Location()) & vbCrLf)
                        ics.Append("DESCRIPTION:" & icsText(sec.Description()) & vbCrLf)
                        ics.Append("END:VEVENT" & vbCrLf)
                    Next
                Next index
            Next sec
        Next sub_item
        ics.Append("END:VCALENDAR" & vbCrLf)
        IO.File.WriteAllText(SaveFileDialogExportiCalendar.FileName, ics.ToString)
        setStatus("ส่งออกเรียบร้อย")
    End Sub

    ''' <summary>
    ''' Escapes an iCalendar TEXT value: backslash, semicolon, comma and line breaks.
    ''' </summary>
    Private Shared Function icsText(ByVal text As String) As String
        Return text.Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
    End Function
End Class
