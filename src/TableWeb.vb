''' <summary>
''' Drives two embedded browsers against a registration web site to look up one course and import
''' its sections into FormClassSchedule. WebBrowser1 loads the search page, fills its cs_search
''' frame from edu, sem, year and code and clicks submit; toSubject then loads the course detail
''' page into WebBrowser2, and web1Finished is set only after both steps. Each WebBrowser2 load
''' enables Timer2, whose ticks re-click the stored submit button, and the form stays visible only
''' while the detail page matches the requested year. The Import button parses Table2, Table3 and
''' Table4 of that page into Section objects and passes them through importSection. Closing clears
''' loaded and web1Finished and stops the timer.
''' </summary>
Public Class TableWeb
    'ตารางสอนจากเว็บ

    Private ReadOnly eduArray() As String = {"S", "T", "I"}
    ''' <summary>
    ''' edu is used twice: as an index into eduArray for the detail URL, and plus one as the
    ''' selectedIndex of the studyProgram list, so it must stay within 0 to 2.
    ''' </summary>
    Public edu, sem As Integer
    ''' <summary>
    ''' Defaults to the current year formatted with the th-TH culture, whose default calendar is the
    ''' Thai Buddhist one; WebBrowser2_DocumentCompleted compares this string with the year on the
    ''' detail page.
    ''' </summary>
    Public year As String = Date.Now.ToString("yyyy", New System.Globalization.CultureInfo("th-TH").DateTimeFormat)
    Public code As String = "21"
    ''' <summary>
    ''' Kept after the first click so Timer2_Tick and SimpleButtonRefresh_Click can resubmit the
    ''' search without searching the frame again.
    ''' </summary>
    Dim submitButton As HtmlElement
    ''' <summary>
    ''' Gates the timer, the year check and the refresh resubmission; it becomes True only after
    ''' submitButton has been assigned and toSubject has been called.
    ''' </summary>
    Dim web1Finished As Boolean
    Public loaded As Boolean
    Dim codeSubject, nameSubject As String
    ''' <summary>
    ''' Reset at the start of each import so that, with all sections selected, the course is removed
    ''' from the schedule just once before its first section is added.
    ''' </summary>
    Dim firstRemoved As Boolean
    Private ReadOnly NumRegCheck As New Dictionary(Of Integer, Integer())


    ''' <summary>
    ''' Stops Timer2 and clears the flags so no further ticks click the search page's button after
    ''' the form goes away.
    ''' </summary>
    Private Sub TableWeb_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormClassSchedule.setButtonTable(False)
        web1Finished = False
        Timer2.Enabled = False
        loaded = False
    End Sub

    ''' <summary>
    ''' Load runs when the form's handle is first created, so the fields set by Show are already in
    ''' place when the search page finishes loading.
    ''' </summary>
    Private Sub TableWeb_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        FormClassSchedule.setButtonTable(True)
        MeltariaClass.Close()
        loaded = True
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            ' DocumentCompleted can fire for each frame as well as the page; only completion of
            ' the search page itself runs the form filling, and the path comparison is
            ' case-sensitive.
            If String.Compare(e.Url.AbsolutePath, "/cu/cs/QueryCourseScheduleNew/index.html", False) = 0 Then
                Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_search").Document
                'Hide Windows Alert
                Dim script As HtmlElement = WebBrowser1.Document.CreateElement("script")
                ' Replaces window.alert with an empty function so alerts from the page's scripts
                ' do not block the automated steps that follow.
                script.InnerText = "window.alert = function () { }"
                doc.GetElementsByTagName("head")(0).AppendChild(script)

                ' Each value is set and then its onChange handler is invoked so the page's scripts
                ' react as if a user had changed it; courseno is only set, with no handler call.
                doc.GetElementById("studyProgram").SetAttribute("selectedIndex", edu + 1)
                doc.GetElementById("studyProgram").InvokeMember("onChange")
                doc.GetElementById("semester").SetAttribute("selectedIndex", sem)
                doc.GetElementById("semester").InvokeMember("onChange")
                doc.GetElementById("acadyearEfd").SetAttribute("value", year)
                doc.GetElementById("acadyearEfd").InvokeMember("onChange")
                doc.GetElementById("courseno").SetAttribute("value", code)

                Dim inputName As String
                For Each item As Object In doc.GetElementsByTagName("Input")
                    inputName = item.GetAttribute("name").ToString
                    ' The first input whose name is exactly "submit" is stored and clicked; the
                    ' loop stops there.
                    If String.Compare(inputName, "submit", False) = 0 Then
                        submitButton = CType(item, HtmlElement)
                        item.InvokeMember("click")
                        Exit For
                    End If
                Next

                toSubject(code)
                web1Finished = True
            End If
        Catch ex As Exception
            ' Any failure while filling the form reloads the page, which raises DocumentCompleted
            ' again and repeats the whole sequence.
            WebBrowser1.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Only navigates once the form has loaded. The URL uses the trimmed code and the program
    ''' letter for edu, e.g. edu 1 and code " 2110101 " give courseNo=2110101&amp;studyProgram=T; an
    ''' edu outside 0 to 2 throws here.
    ''' </summary>
    Public Sub toSubject(code As String)
        If loaded Then
            Me.code = code
            WebBrowser2.Navigate(String.Format("http://www.reg.meltaria.ac.th/servlet/com.dtm.meltaria.cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet?courseNo={0}&studyProgram={1}", code.Trim, eduArray(edu)))
        End If
    End Sub
    ''' <summary>
    ''' Hides Form.Show so the query fields are stored, with year and code trimmed, before the base
    ''' Show triggers Load; the year must be trimmed to match the page text exactly.
    ''' </summary>
    Public Shadows Sub Show(ByVal edu As Integer, ByVal sem As Integer, ByVal year As String, Optional ByVal code As String = "21")
        Me.edu = edu
        Me.sem = sem
        Me.year = year.Trim
        Me.code = code.Trim
        MyBase.Show()
    End Sub

    Private Sub WebBrowser2_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        Try
            ' The timer is enabled on every detail-page load, before the checks below and even
            ' when they fail.
            Timer2.Enabled = True
            If web1Finished Then
                Dim Table2Element As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
                If Table2Element IsNot Nothing Then
                    Dim rowText As String = Table2Element.GetElementsByTagName("tr")(1).InnerText
                    ' The 4 characters before the first '/' in Table2's second row give the year,
                    ' e.g. "2567/1" gives "2567". The page is shown only when this matches the
                    ' requested year; a row with no year before a '/' does not match. Non-numeric
                    ' text throws and triggers a refresh.
                    If rowText.IndexOf("/"c) >= 4 AndAlso String.Equals((CDec(rowText.Substring(rowText.IndexOf("/"c) - 4, 4))).ToString, year) Then
                        Visible = True
                    Else
                        Visible = False
                    End If
                Else
                    ' A page without Table2 hides the form, just like a year mismatch; nothing
                    ' changes before web1Finished is True.
                    Visible = False
                End If
            End If
        Catch ex As Exception
            WebBrowser2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Resubmits the search on each tick; submitButton has been assigned before web1Finished became
    ''' True.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        If web1Finished Then
            submitButton.InvokeMember("click")
        End If
    End Sub

    Private Sub WebBrowser2_Navigated(sender As System.Object, e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser2.Navigated
        SimpleButtonRefresh.ImageIndex = 0
    End Sub

    Private Sub WebBrowser2_Navigating(sender As System.Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser2.Navigating
        ' ImageIndex doubles as the loading state: 1 while WebBrowser2 navigates and 0 once it has
        ' navigated, which SimpleButtonRefresh_Click reads.
        SimpleButtonRefresh.ImageIndex = 1
    End Sub


    Private Sub SimpleButtonRefresh_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonRefresh.Click
        ' When idle, resubmits the search and reloads the detail page; while loading, the same
        ' button stops the load and resets the icon to idle.
        If SimpleButtonRefresh.ImageIndex = 0 Then
            If web1Finished Then
                submitButton.InvokeMember("click")
            End If
            WebBrowser2.Refresh()
        Else
            WebBrowser2.Stop()
            SimpleButtonRefresh.ImageIndex = 0
        End If
    End Sub

#Region "Import"
    ''' <summary>
    ''' Adds a section only when all sections are chosen or its number is in the chosen list, e.g.
    ''' with the list {1, 3} sections 1 and 3 are added and 2 is skipped. Only the all-sections mode
    ''' removes the course's earlier entries first.
    ''' </summary>
    Private Sub importSection(newSection As Section)
        If ImportSetting.allSection OrElse ImportSetting.section.Contains(newSection.section) Then
            If ImportSetting.allSection AndAlso Not firstRemoved Then
                FormClassSchedule.removeSubject(newSection.code)
                firstRemoved = True
            End If
            FormClassSchedule.importSection(newSection)
        End If
    End Sub
    Private Sub SimpleButtonImport_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonImport.Click
        Try
            ' A cancelled settings dialog leaves the schedule untouched; otherwise the undo
            ' snapshot is pushed before any change so the whole import can be undone together.
            If CInt(ImportSetting.ShowDialog(Me)) = DialogResult.Cancel Then Return
            FormClassSchedule.pushStackUndo()
            firstRemoved = False
            Dim newSection As New Section
            Dim Table2Element As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
            ' The course code and name come from the fourth and fifth font elements of Table2,
            ' with backslashes in the name turned into slashes; the credit is the first font of
            ' the element after Table2.
            newSection.code = Table2Element.GetElementsByTagName("font")(3).InnerText.Trim
            newSection.name = Table2Element.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
            newSection.credit = CInt(Table2Element.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim)
            newSection.require = ImportSetting.require
            Dim Table4Element As HtmlElement = WebBrowser2.Document.GetElementById("Table4")
            Dim examFonts As HtmlElementCollection = Table4Element.GetElementsByTagName("font")
            Dim textMid As String = examFonts(1).InnerText.Trim
            Dim textEnd As String
            ' Table4's second font holds the midterm text and its fourth the final text; when
            ' there are five fonts, the fifth is appended to the final text with no separator.
            If examFonts.Count = 5 Then
                textEnd = examFonts(3).InnerText.Trim + examFonts(4).InnerText.Trim
            Else
                textEnd = examFonts(3).InnerText.Trim
            End If
            newSection.dayMidterm = dayIn(textMid)
            newSection.timeMidterm = timeIn(textMid)
            newSection.dayFinal = dayIn(textEnd)
            newSection.timeFinal = timeIn(textEnd)

            Dim Table3Element As HtmlElement = WebBrowser2.Document.GetElementById("Table3")
            ' Section rows are read from the third row of Table3 on; NextRow moves through them
            ' and yields Nothing after the last one.
            Dim tr As HtmlElement = Table3Element.GetElementsByTagName("tr")(2)
            Dim tdCollection As HtmlElementCollection
            Dim daysArray() As String = {"MO", "TU", "WE", "TH", "FR", "SA", "SU"}
            While tr IsNot Nothing
                tdCollection = tr.GetElementsByTagName("td")
                ' A 10-cell row starts a section (section number in cell 1, days in 3, time in 4,
                ' building 5, room 6, instructor 7); a 9-cell row adds a second meeting with the
                ' same columns; any other row has the same fields shifted one cell left.
                If tdCollection.Count = 10 Then
                    ' แถวแรกของ section ใหม่
                    newSection.section = CInt(tdCollection(1).InnerText.Trim) 'Section
                    Dim dayAndTimeClass As String = tdCollection(3).InnerText
                    ' Text containing "AR" skips the days and time, and the building and room are
                    ' skipped the same way. Days are found by two-letter codes with index 0 for
                    ' MO, and a time is applied to each day marked in that row.
                    If Not dayAndTimeClass.Contains("AR") Then
                        For day = 0 To 6
                            If dayAndTimeClass.Contains(daysArray(day)) Then
                                newSection.day(day) = True
                                newSection.dayInput(day) = True
                            End If
                        Next
                        Dim Time As String = tdCollection(4).InnerText.Trim
                        If Not Time.Contains("AR") Then
                            newSection.timeInput.loadSetTime(Time)
                            For day = 0 To 6
                                If newSection.dayInput(day) Then
                                    newSection.timePeriod(day).loadSetTime(Time)
                                End If
                            Next
                        End If
                    End If
                    Dim building As String = tdCollection(5).InnerText.Trim
                    If Not building.Contains("AR") Then
                        newSection.building = building 'Building
                    End If
                    Dim room As String = tdCollection(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        newSection.room = room 'Room
                    End If
                    newSection.teacher = tdCollection(7).InnerText.Trim 'Instructor

                ElseIf tdCollection.Count = 9 Then
                    Dim dayAndTimeClass As String = tdCollection(3).InnerText
                    If Not dayAndTimeClass.Contains("AR") Then
                        For day = 0 To 6
                            If dayAndTimeClass.Contains(daysArray(day)) Then
                                newSection.day(day) = True
                                newSection.dayInput2(day) = True
                            End If
                        Next
                        Dim Time As String = tdCollection(4).InnerText.Trim
                        If Not Time.Contains("AR") Then
                            newSection.timeInput2.loadSetTime(Time)
                            For day = 0 To 6
                                If newSection.dayInput2(day) Then
                                    ' A second meeting fills the dayInput2 set, and each of its
                                    ' days gets the time from loadAddTime on that day's first
                                    ' period.
                                    newSection.timePeriod2(day) = newSection.timePeriod(day).loadAddTime(Time)
                                End If
                            Next
                        End If
                    End If

                    Dim building As String = tdCollection(5).InnerText.Trim
                    If Not building.Contains("AR") Then
                        newSection.building = building 'Building
                    End If
                    Dim room As String = tdCollection(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        newSection.room = room 'Room
                    End If
                    newSection.teacher = tdCollection(7).InnerText.Trim 'Instructor

                Else
                    ' เวลาคาบ 2
                    Dim dayAndTimeClass As String = tdCollection(2).InnerText
                    If Not dayAndTimeClass.Contains("AR") Then
                        For day = 0 To 6
                            If dayAndTimeClass.Contains(daysArray(day)) Then
                                newSection.day(day) = True
                                newSection.dayInput2(day) = True
                            End If
                        Next
                        Dim Time As String = tdCollection(3).InnerText.Trim
                        If Not Time.Contains("AR") Then
                            newSection.timeInput2.loadSetTime(Time)
                            For day = 0 To 6
                                If newSection.dayInput2(day) Then
                                    newSection.timePeriod2(day) = newSection.timePeriod(day).loadAddTime(Time)
                                End If
                            Next
                        End If
                    End If

                    Dim building As String = tdCollection(4).InnerText.Trim
                    If Not building.Contains("AR") Then
                        newSection.building = building 'Building
                    End If
                    Dim room As String = tdCollection(5).InnerText.Trim
                    If Not room.Contains("AR") Then
                        newSection.room = room 'Room
                    End If
                    newSection.teacher = tdCollection(6).InnerText.Trim 'Instructor
                End If
                ' The section is finished when the next row starts a new one: it is imported and
                ' replaced by a fresh Section that carries the course and exam fields. E.g. rows
                ' [10 cells, 8 cells, 10 cells] give section A from the first two rows, imported
                ' before the third row is read.
                If NextRow(tr) IsNot Nothing AndAlso NextRow(tr).GetElementsByTagName("td").Count = 10 Then
                    importSection(newSection)
                    newSection = New Section
                    newSection.code = Table2Element.GetElementsByTagName("font")(3).InnerText.Trim
                    newSection.name = Table2Element.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                    newSection.credit = CInt(Table2Element.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim)
                    newSection.require = ImportSetting.require
                    newSection.dayMidterm = dayIn(textMid)
                    newSection.timeMidterm = timeIn(textMid)
                    newSection.dayFinal = dayIn(textEnd)
                    newSection.timeFinal = timeIn(textEnd)
                End If

                tr = NextRow(tr)
                ' After the last row the open section is imported; the fresh copy made here still
                ' holds the course code and name that the message box shows.
                If tr Is Nothing Then
                    importSection(newSection)
                    newSection = New Section
                    newSection.code = Table2Element.GetElementsByTagName("font")(3).InnerText.Trim
                    newSection.name = Table2Element.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                    newSection.credit = CInt(Table2Element.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim)
                    newSection.require = ImportSetting.require
                    newSection.dayMidterm = dayIn(textMid)
                    newSection.timeMidterm = timeIn(textMid)
                    newSection.dayFinal = dayIn(textEnd)
                    newSection.timeFinal = timeIn(textEnd)
                End If
            End While


            MessageBox.Show(String.Format("นำเข้าวิชา {0} {1} เรียบร้อย", newSection.code, newSection.name))
        Catch ex As Exception
            ' A parse failure reloads the detail page; sections imported before the failure stay
            ' in the schedule, and the undo snapshot pushed earlier can restore it.
            WebBrowser2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Expects "day month year ..." with a Thai month abbreviation, e.g. "15 มี.ค. 2567" becomes
    ''' "15/3/2567" and is converted to a Date using the current culture. Text containing "TDF", or
    ''' any failure, yields the same value as CDate("00:00").
    ''' </summary>
    Private Shared Function dayIn(dayAndTime As String) As Date
        Dim dayAns As Date = "00:00"
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim tokens As String() = dayAndTime.Split(New Char() {" "c})
                ' The placeholder at index 0 makes IndexOf return 1 to 12 for the months; an
                ' unknown month gives -1.
                Dim months As String() = {"", "ม.ค.", "ก.พ.", "มี.ค.", "เม.ย.", "พ.ค.",
                                           "มิ.ย.", "ก.ค.", "ส.ค.", "ก.ย.", "ต.ค.",
                                           "พ.ย.", "ธ.ค."}
                dayAns = String.Format("{0}/{1}/{2}", tokens(0).Trim, Array.IndexOf(months, tokens(1).Trim), tokens(2).Trim)
            End If
        Catch ex As Exception
            Return CDate("00:00")
        End Try
        Return dayAns
    End Function
    ''' <summary>
    ''' The fifth space-separated token is read as "start-end", e.g. "9:00-12:00" gives
    ''' setTime("9:00", "12:00"); text containing "TDF", or any failure, gives a default RangeTime.
    ''' </summary>
    Private Shared Function timeIn(dayAndTime As String) As RangeTime
        Dim rangeAns As New RangeTime()
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim times As String() = dayAndTime.Split(New Char() {" "c})(4).Split("-"c)
                rangeAns.setTime(times(0).Trim, times(1).Trim)
            End If
        Catch ex As Exception
            Return New RangeTime()
        End Try
        Return rangeAns
    End Function
#End Region

End Class
Public Class TopMostMessageBox
    Public Shared Function Show(message As String, Optional title As String = "", Optional buttons As System.Windows.Forms.MessageBoxButtons = System.Windows.Forms.MessageBoxButtons.OK, Optional icons As System.Windows.Forms.MessageBoxIcon = System.Windows.Forms.MessageBoxIcon.Information) As System.Windows.Forms.DialogResult
        ' Create a host form that is a TopMost window which will be the
        ' parent of the MessageBox.
        Dim topmostForm As Form = New Form()
        ' Make this form 1 x 1 pixels in size.
        topmostForm.Size = New System.Drawing.Size(1, 1)
        ' Manual start position makes the form use the Location set next, which is derived from
        ' the virtual screen's bottom and right edges plus 10 pixels.
        topmostForm.StartPosition = FormStartPosition.Manual
        Dim rect As System.Drawing.Rectangle = SystemInformation.VirtualScreen
        topmostForm.Location = New System.Drawing.Point(rect.Bottom + 10, rect.Right + 10)
        topmostForm.ShowInTaskbar = False
        ' Show the form. This is required to cause the Load event to 
        ' be processed for the form.
        topmostForm.Show()
        ' Activate the form.
        topmostForm.Focus()
        ' Bring the form to the front of the Z-Order.
        topmostForm.BringToFront()
        ' Set this form to the topmost window.
        topmostForm.TopMost = True
        ' Now show the MessageBox with the topmost form as the owner.
        Dim result As DialogResult = MessageBox.Show(topmostForm, message, title, buttons, icons)
        ' The MessageBox has closed so you can dispose of the form.
        topmostForm.Dispose()
        ' Return the result of the MessageBox.
        Return result
    End Function
End Class
''' <summary>
''' The row after tr in its table, or Nothing after the last one: the import and seat loops walk
''' Table3 with this, as Mono's HtmlElement.NextSibling never gives Nothing.
''' </summary>
Public Module HtmlRows
    Public Function NextRow(tr As HtmlElement) As HtmlElement
        Dim rows As HtmlElementCollection = tr.Parent.Children
        ' Rows are compared with HtmlElement equality; the loop stops one short of the end, so
        ' both the last row and a row not found in the parent give Nothing. Each call rescans the
        ' parent's children from the start.
        For i As Integer = 0 To rows.Count - 2
            If rows(i) = tr Then Return rows(i + 1)
        Next
        Return Nothing
    End Function
End Module
