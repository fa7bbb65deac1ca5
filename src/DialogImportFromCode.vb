' Lets the user enter course codes in a set of text boxes, checks each code against a
' course-schedule web site for the chosen study program, semester and academic year, and imports
' the sections of checked courses into FormClassSchedule. WebBrowser1 loads the search page and
' fills and submits its form; toSubject then points WebBrowser2 at one course's detail page.
' WebBrowser2's DocumentCompleted handler decides whether that page matches the selected year,
' colors the current box and shows or hides the detail panel. The flags isChecking, isImporting
' and isSettingChanging tell that handler who is waiting, and each caller spins on
' Application.DoEvents until the handler sets checkFinished or webFinished. OK_Button_Click
' imports only boxes a check has left yellow.
Imports System.Globalization
Public Class DialogImportFromCode
    ''' <summary>
    ''' Indexed by edu, the study-program combo index, to give the studyProgram value in the
    ''' detail-page query, so only indices 0 to 2 are valid.
    ''' </summary>
    Private ReadOnly eduArray As String() = {"S", "T", "I"}
    Private edu As Integer
    Private sem As Integer
    ''' <summary>
    ''' Current year in the th-TH culture's calendar (for example 2567). It is kept as a string
    ''' because it is written straight into the search form, and it is converted to Decimal when
    ''' copied into spin edits.
    ''' </summary>
    Private year As String = DateTime.Now.ToString("yyyy", New CultureInfo("th-TH").DateTimeFormat)
    ''' <summary>
    ''' Course number typed into the search form; ShowDialog and toSubject overwrite it.
    ''' </summary>
    Public code As String = "21"
    ''' <summary>
    ''' The search form's submit input, kept so Timer2 can click it again.
    ''' </summary>
    Private submitButton As HtmlElement
    ''' <summary>
    ''' Set once the search form has been filled and submitted. WebBrowser2 pages are ignored until
    ''' then, and Timer2 re-clicks submit only while it is set.
    ''' </summary>
    Private web1Finished As Boolean
    ''' <summary>
    ''' toSubject does nothing until Load has started; FormClosing clears it again.
    ''' </summary>
    Private loaded As Boolean
    ''' <summary>
    ''' Code boxes in the reverse of their Me.Controls order; recheck and OK_Button_Click visit them
    ''' in this order.
    ''' </summary>
    Private ReadOnly allTextEditCode As New ArrayList(12)
    ''' <summary>
    ''' Form width used while the detail panel is shown; it starts at 750 and follows the user's
    ''' resizing while the panel is visible.
    ''' </summary>
    Private widthPrev As Integer = 750
    ''' <summary>
    ''' True while the detail panel is shown, so SizeChanged records the width in widthPrev only
    ''' then.
    ''' </summary>
    Private isMaxed As Boolean

    ''' <summary>
    ''' Imports each yellow box in turn. It first copies edu, sem and year to FormClassSchedule so
    ''' the schedule matches what was checked. For each course it loads the detail page, waits for
    ''' webFinished, then runs importThisWeb and waits for importFinished. Timer2 is stopped during
    ''' each course so its refresh does not reload the page being read.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        OK_Button.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        FormClassSchedule.ComboBoxEdu.SelectedIndex = edu
        FormClassSchedule.ComboBoxSem.SelectedIndex = sem
        FormClassSchedule.SpinEditYear.Value = CType(year, Decimal)
        ComboBoxEdu.Enabled = False
        ComboBoxSem.Enabled = False
        SpinEditYear.Enabled = False
        ' While set, textEditCodeEnter returns at once and the WebBrowser2 handler signals
        ' webFinished instead of waiting for a check.
        isImporting = True
        For Each textEdit As DevExpress.XtraEditors.TextEdit In allTextEditCode
            If textEdit.BackColor = Color.FromArgb(255, 255, 153) Then
                Timer2.Enabled = False
                webFinished = False
                currImport = textEdit
                toSubject(textEdit.Text.Trim)
                ' Ends only when WebBrowser2_DocumentCompleted runs with web1Finished set and sets
                ' webFinished.
                Do While Not webFinished
                    Application.DoEvents()
                Loop
                importFinished = False
                importThisWeb()
                Do While Not importFinished
                    Application.DoEvents()
                Loop
                Timer2.Enabled = True
            End If
        Next
        isImporting = False
        ComboBoxEdu.Enabled = True
        ComboBoxSem.Enabled = True
        SpinEditYear.Enabled = True
        Me.Cursor = Cursors.Default
        OK_Button.Enabled = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Presets the combos and year before showing. Their change handlers store edu, sem and year
    ''' but do not navigate, because loadfinished is still false until Load. year must parse as a
    ''' Decimal.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal edu As Integer, ByVal sem As Integer, _
                          ByVal year As String, Optional ByVal code As String = "21")
        ComboBoxEdu.SelectedIndex = edu
        ComboBoxSem.SelectedIndex = sem
        SpinEditYear.Value = CType(year, Decimal)
        Me.code = code.Trim
        MyBase.ShowDialog(owner)
    End Sub

    Private Sub DialogImportFromCode_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Shrinks the form and hides the detail panel so the next showing starts at the minimum
        ' size. isMaxed is cleared first, so SizeChanged keeps the width the panel had.
        isMaxed = False
        Me.Size = Me.MinimumSize
        WebBrowser2.Visible = False
    End Sub

    ''' <summary>
    ''' Clearing loadfinished here keeps the next ShowDialog's presetting from starting navigations
    ''' before Load runs again.
    ''' </summary>
    Private Sub DialogImportFromCode_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        web1Finished = False
        loaded = False
        loadfinished = False
    End Sub

    ''' <summary>
    ''' Starts loading the search page, then blanks every control whose Name contains "TextEditCode"
    ''' and collects it. Blanking raises EditValueChanged, and because the text is empty the box is
    ''' only set white. loadfinished is set last so the settings handlers act only on later changes.
    ''' </summary>
    Private Sub DialogImportFromCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        loaded = True
        For Each ctrl As Control In Me.Controls
            If ctrl.Name.Contains("TextEditCode") Then
                ctrl.BackColor = Color.White
                ctrl.Text = String.Empty
                allTextEditCode.Add(ctrl)
            End If
        Next
        allTextEditCode.Reverse()
        loadfinished = True
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            ' Reacts only to the search page; frame loads and other pages that complete in
            ' WebBrowser1 are skipped.
            If String.Compare(e.Url.AbsolutePath, "/cu/cs/QueryCourseScheduleNew/index.html", False) = 0 Then
                Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_search").Document
                ' The script is created from the outer document but appended to the frame's head.
                ' It replaces window.alert with an empty function so page alerts cannot block the
                ' automated filling.
                Dim script As HtmlElement = WebBrowser1.Document.CreateElement("script")
                script.InnerText = "window.alert = function () { }"
                doc.GetElementsByTagName("head")(0).AppendChild(script)
                ' The page's program list is offset by one from ComboBoxEdu, while the semester
                ' list below uses sem unchanged. Each onChange call runs the page's own handlers
                ' as if a user had picked the value.
                doc.GetElementById("studyProgram").SetAttribute("selectedIndex", CType(edu + 1, String))
                doc.GetElementById("studyProgram").InvokeMember("onChange")
                doc.GetElementById("semester").SetAttribute("selectedIndex", CType(sem, String))
                doc.GetElementById("semester").InvokeMember("onChange")
                doc.GetElementById("acadyearEfd").SetAttribute("value", year)
                doc.GetElementById("acadyearEfd").InvokeMember("onChange")
                doc.GetElementById("courseno").SetAttribute("value", code)
                ' Clicks the first input named "submit" and remembers it for Timer2.
                For Each element As Object In doc.GetElementsByTagName("Input")
                    Dim inputName As String = element.GetAttribute("name").ToString
                    If String.Compare(inputName, "submit", False) = 0 Then
                        submitButton = CType(element, HtmlElement)
                        element.InvokeMember("click")
                        Exit For
                    End If
                Next
                ' After submitting, it loads the detail page for the current code. That completion
                ' is what the settings handlers wait on through webFinished.
                toSubject(code)
                web1Finished = True
                Timer2.Enabled = True
            End If
        Catch ex As Exception
            ' Any failure while filling the form reloads the search page.
            WebBrowser1.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Navigates WebBrowser2 to the detail page for the given code and the current program. The
    ''' result is handled in WebBrowser2_DocumentCompleted, which needs web1Finished to be set.
    ''' </summary>
    Public Sub toSubject(ByVal code As String)
        If loaded Then
            Me.code = code
            WebBrowser2.Navigate(String.Format("http://www.reg.meltaria.ac.th/servlet/com.dtm.meltaria.cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet?courseNo={0}&studyProgram={1}", code.Trim, eduArray(edu)))
        End If

    End Sub

    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        Try
            ' Pages that load before the search form has been submitted are ignored and signal no
            ' one.
            If web1Finished Then
                ' The presence of Table2 is taken as "course found". Its second row holds the year
                ' checked below.
                Dim ele As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
                If ele IsNot Nothing Then
                    Dim rowText As String = ele.GetElementsByTagName("tr")(1).InnerText
                    ' Reads the four characters just before the first "/" of the second row (for
                    ' example, "2567/1" gives 2567) and compares them with the selected year. A
                    ' course listed for another year, or with no year before a "/", is marked red.
                    Dim pageYear As Decimal = If(rowText.IndexOf("/"c) >= 4, CType(rowText.Substring(rowText.IndexOf("/"c) - 4, 4), Decimal), 0)
                    ' On a match the panel is shown at widthPrev, and the box being checked turns
                    ' yellow, which marks it for import. A mismatch, or a page without Table2,
                    ' hides the panel, saves the width if the panel was shown, shrinks the form
                    ' and turns the box red.
                    If pageYear = SpinEditYear.Value Then
                        WebBrowser2.Visible = True
                        isMaxed = True
                        Me.Width = widthPrev
                        ' The panel takes all width beyond the form's minimum width.
                        WebBrowser2.Width = Me.Width - Me.MinimumSize.Width
                        If isChecking Then
                            currSelect.BackColor = Color.FromArgb(255, 255, 153)
                            checkFinished = True
                        End If
                    Else
                        WebBrowser2.Visible = False
                        If isMaxed Then widthPrev = Me.Width
                        isMaxed = False
                        Me.Width = Me.MinimumSize.Width
                        If isChecking Then
                            currSelect.BackColor = Color.FromArgb(255, 92, 92)
                            checkFinished = True
                        End If
                    End If
                    ' Only imports and settings changes wait on webFinished; checks wait on
                    ' checkFinished above.
                    If isImporting OrElse isSettingChanging Then webFinished = True
                Else
                    WebBrowser2.Visible = False
                    If isMaxed Then widthPrev = Me.Width
                    isMaxed = False
                    Me.Width = Me.MinimumSize.Width
                    If isImporting OrElse isSettingChanging Then webFinished = True
                    If isChecking Then
                        currSelect.BackColor = Color.FromArgb(255, 92, 92)
                        checkFinished = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' On any error the detail page is reloaded and no waiter is signalled, so the waiter
            ' keeps spinning until a later load succeeds.
            WebBrowser2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Asks ImportSetting for options, then reads the course code, name and credit from Table2,
    ''' exam text from Table4 and sections from Table3. It passes each chosen section to
    ''' FormClassSchedule.importSection. Cancel ends the import with the box still yellow. Undo
    ''' state is pushed before any section is added.
    ''' </summary>
    Private Sub importThisWeb()
        Try
            Dim result As Integer = ImportSetting.ShowDialog(Me, "ตั้งค่าการนำเข้าวิชา " & currImport.Text.Trim)
            If result = Windows.Forms.DialogResult.Cancel Then
                importFinished = True
                Return
            End If
            FormClassSchedule.pushStackUndo()
            Dim s As New Section
            Dim table2 As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
            ' Code and name are the fourth and fifth font elements of Table2, and the credit is
            ' the first font of the element after it. Backslashes in the name become slashes.
            s.code = table2.GetElementsByTagName("font")(3).InnerText.Trim
            s.name = table2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
            s.credit = CType(table2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim, Integer)
            s.require = ImportSetting.require
            Dim table4 As HtmlElement = WebBrowser2.Document.GetElementById("Table4")
            Dim examFonts As HtmlElementCollection = table4.GetElementsByTagName("font")
            Dim textMid As String = examFonts(1).InnerText.Trim
            Dim textEnd As String
            ' With five font elements the final-exam text is split over the fourth and fifth, so
            ' they are joined; otherwise the fourth alone is used. The midterm text is always the
            ' second.
            If examFonts.Count = 5 Then
                textEnd = examFonts(3).InnerText.Trim + examFonts(4).InnerText.Trim
            Else
                textEnd = examFonts(3).InnerText.Trim
            End If
            s.dayMidterm = dayIn(textMid)
            s.timeMidterm = timeIn(textMid)
            s.dayFinal = dayIn(textEnd)
            s.timeFinal = timeIn(textEnd)

            Dim table As HtmlElement = WebBrowser2.Document.GetElementById("Table3")
            ' Section rows start at the third row of Table3.
            Dim row As HtmlElement = table.GetElementsByTagName("tr")(2)
            Do Until row Is Nothing
                Dim cells As HtmlElementCollection = row.GetElementsByTagName("td")
                Dim dayCodes As String() = {"MO", "TU", "WE", "TH", "FR", "SA", "SU"}
                ' A 10-cell row starts a section, with the section number in cells(1), and fills
                ' the first time slot. A 9-cell row adds a second slot with the same cell
                ' positions. Any other count adds a second slot with every cell shifted left by
                ' one. Cells containing "AR" leave the matching field unchanged.
                If cells.Count = 10 Then
                    s.section = CType(cells(1).InnerText.Trim, Integer)

                    Dim day As String = cells(3).InnerText
                    If Not day.Contains("AR") Then

                        ' dayCodes index i matches day index i, starting with Monday. A cell listing
                        ' several days sets a flag for each one.
                        For i As Integer = 0 To 6
                            If day.Contains(dayCodes(i)) Then
                                s.day(i) = True
                                s.dayInput(i) = True
                            End If
                        Next
                        Dim time As String = cells(4).InnerText.Trim
                        If Not time.Contains("AR") Then
                            ' Applies the time to the section's input and to every day flagged in
                            ' this row.
                            s.timeInput.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If s.dayInput(i) Then
                                    s.timePeriod(i).loadSetTime(time)
                                End If
                            Next
                        End If
                    End If
                    Dim building As String = cells(5).InnerText.Trim
                    If Not building.Contains("AR") Then
                        s.building = building
                    End If
                    Dim room As String = cells(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        s.room = room
                    End If
                    s.teacher = cells(7).InnerText.Trim
                ElseIf cells.Count = 9 Then
                    Dim day As String = cells(3).InnerText
                    If Not day.Contains("AR") Then
                        For i As Integer = 0 To 6
                            If day.Contains(dayCodes(i)) Then
                                s.day(i) = True
                                s.dayInput2(i) = True
                            End If
                        Next
                        Dim time As String = cells(4).InnerText.Trim
                        If Not time.Contains("AR") Then
                            s.timeInput2.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If s.dayInput2(i) Then
                                    ' The second slot for a day is built from that day's
                                    ' first-slot period through loadAddTime.
                                    s.timePeriod2(i) = s.timePeriod(i).loadAddTime(time)
                                End If
                            Next
                        End If
                    End If
                    Dim building As String = cells(5).InnerText.Trim
                    If Not building.Contains("AR") Then
                        s.building = building
                    End If
                    Dim room As String = cells(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        s.room = room
                    End If
                    s.teacher = cells(7).InnerText.Trim
                Else
                    Dim day As String = cells(2).InnerText
                    If Not day.Contains("AR") Then
                        For i As Integer = 0 To 6
                            If day.Contains(dayCodes(i)) Then
                                s.day(i) = True
                                s.dayInput2(i) = True
                            End If
                        Next
                        Dim time As String = cells(3).InnerText.Trim
                        If Not time.Contains("AR") Then
                            s.timeInput2.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If s.dayInput2(i) Then
                                    s.timePeriod2(i) = s.timePeriod(i).loadAddTime(time)
                                End If
                            Next
                        End If
                    End If

                    Dim building As String = cells(4).InnerText.Trim
                    If Not building.Contains("AR") Then
                        s.building = building
                    End If
                    Dim room As String = cells(5).InnerText.Trim
                    If Not room.Contains("AR") Then
                        s.room = room
                    End If
                    s.teacher = cells(6).InnerText.Trim
                End If
                ' A section is finished when the next row starts a new section (10 cells) or there
                ' is no next row. It is then imported if ImportSetting selects all sections or
                ' lists its number. A fresh Section is started with the shared course and exam
                ' fields copied again, while continuation rows keep adding to the current one.
                If NextRow(row) IsNot Nothing Then
                    If NextRow(row).GetElementsByTagName("td").Count = 10 Then
                        If ImportSetting.allSection Or ImportSetting.section.Contains(s.section) Then
                            FormClassSchedule.importSection(s)
                        End If
                        s = New Section
                        s.code = table2.GetElementsByTagName("font")(3).InnerText.Trim
                        s.name = table2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                        s.credit = CType(table2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim, Integer)
                        s.require = ImportSetting.require
                        s.dayMidterm = dayIn(textMid)
                        s.timeMidterm = timeIn(textMid)
                        s.dayFinal = dayIn(textEnd)
                        s.timeFinal = timeIn(textEnd)
                    End If
                Else
                    If ImportSetting.allSection Or ImportSetting.section.Contains(s.section) Then
                        FormClassSchedule.importSection(s)
                    End If
                    s = New Section
                    s.code = table2.GetElementsByTagName("font")(3).InnerText.Trim
                    s.name = table2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                    s.credit = CType(table2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim, Integer)
                    s.require = ImportSetting.require
                    s.dayMidterm = dayIn(textMid)
                    s.timeMidterm = timeIn(textMid)
                    s.dayFinal = dayIn(textEnd)
                    s.timeFinal = timeIn(textEnd)
                End If
                row = NextRow(row)
            Loop

            ' Green marks a course whose rows were all processed.
            currImport.BackColor = Color.FromArgb(153, 255, 153)
            importFinished = True
        Catch ex As Exception
            ' A page that cannot be read ends this course's import with its box left yellow, so
            ' the loop in OK_Button_Click moves on to the next box.
            importFinished = True
            WebBrowser2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Splits the text on spaces. The first three tokens become "token0/month/token2", where the
    ''' month is the position of the second token in monthName; for example "15", the second
    ''' abbreviation and "2568" give "15/2/2568". Text containing "TDF", an unknown month (position
    ''' -1) or too few tokens gives the CDate("00:00") value.
    ''' </summary>
    Private Shared Function dayIn(ByVal dayAndTime As String) As Date
        dayIn = CDate("00:00")
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim tokens As String() = dayAndTime.Split(New Char() {" "c})
                Dim monthName As String() = {"", "ม.ค.", "ก.พ.", "มี.ค.", "เม.ย.", "พ.ค.", "มิ.ย.", "ก.ค.", "ส.ค.", "ก.ย.", "ต.ค.", "พ.ย.", "ธ.ค."}
                dayIn = CDate(String.Format("{0}/{1}/{2}", tokens(0).Trim, Array.IndexOf(monthName, tokens(1).Trim), tokens(2).Trim))
            End If
        Catch ex As Exception
            dayIn = CDate("00:00")
        End Try
    End Function

    ''' <summary>
    ''' Takes the fifth space-separated token and splits it on "-" into start and end; for example
    ''' "9:30-12:30" calls setTime("9:30", "12:30"). Text containing "TDF" or a missing token gives
    ''' an empty RangeTime.
    ''' </summary>
    Private Shared Function timeIn(ByVal dayAndTime As String) As RangeTime
        timeIn = New RangeTime
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim timeRange As String = dayAndTime.Split(New Char() {" "c})(4)
                Dim times As String() = timeRange.Split(New Char() {"-"c})
                timeIn.setTime(times(0).Trim, times(1).Trim)
            End If
        Catch ex As Exception
            timeIn = New RangeTime
        End Try
    End Function

    ''' <summary>
    ''' Periodically resubmits the search form once it has been filled, and reloads the detail page,
    ''' which reruns WebBrowser2_DocumentCompleted for the current code. Callers disable the timer
    ''' while they wait on a result.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If web1Finished Then
            submitButton.InvokeMember("click")
        End If
        WebBrowser2.Refresh()
    End Sub

    ''' <summary>
    ''' Shared by every code box's Enter and EditValueChanged handlers. A 7-character code is
    ''' checked at once and the method waits for checkFinished; any other length only resets the box
    ''' to white. Nothing happens during an import.
    ''' </summary>
    Private Sub textEditCodeEnter(ByRef ctrl As DevExpress.XtraEditors.TextEdit)
        If isImporting Then Return
        If ctrl.Text.Trim.Length = 7 Then
            Timer2.Enabled = False
            isChecking = True
            currSelect = ctrl
            checkFinished = False
            toSubject(ctrl.Text.Trim)
            Do Until checkFinished
                Application.DoEvents()
            Loop
            isChecking = False
            Timer2.Enabled = True
        Else
            ctrl.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Set by WebBrowser2_DocumentCompleted after it colors currSelect; it starts True so nothing
    ''' waits before the first check.
    ''' </summary>
    Private checkFinished As Boolean = True
    ''' <summary>
    ''' The box whose color the next checked page decides.
    ''' </summary>
    Private currSelect As DevExpress.XtraEditors.TextEdit
    Private isChecking As Boolean
    Private Sub TextEditCode1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode1.Enter
        textEditCodeEnter(TextEditCode1)
    End Sub

    Private Sub TextEditCode1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEditCode1.EditValueChanged
        textEditCodeEnter(TextEditCode1)
    End Sub

    Private Sub TextEditCode2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode2.Enter
        textEditCodeEnter(TextEditCode2)
    End Sub

    Private Sub TextEditCode2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode2.EditValueChanged
        textEditCodeEnter(TextEditCode2)
    End Sub

    Private Sub TextEditCode3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode3.Enter
        textEditCodeEnter(TextEditCode3)
    End Sub

    Private Sub TextEditCode3_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode3.EditValueChanged
        textEditCodeEnter(TextEditCode3)
    End Sub

    Private Sub TextEditCode4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode4.Enter
        textEditCodeEnter(TextEditCode4)
    End Sub

    Private Sub TextEditCode4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode4.EditValueChanged
        textEditCodeEnter(TextEditCode4)
    End Sub

    Private Sub TextEditCode5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode5.Enter
        textEditCodeEnter(TextEditCode5)
    End Sub

    Private Sub TextEditCode5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode5.EditValueChanged
        textEditCodeEnter(TextEditCode5)
    End Sub

    Private Sub TextEditCode6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode6.Enter
        textEditCodeEnter(TextEditCode6)
    End Sub

    Private Sub TextEditCode6_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode6.EditValueChanged
        textEditCodeEnter(TextEditCode6)
    End Sub

    Private Sub TextEditCode7_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode7.Enter
        textEditCodeEnter(TextEditCode7)
    End Sub

    Private Sub TextEditCode7_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode7.EditValueChanged
        textEditCodeEnter(TextEditCode7)
    End Sub

    Private Sub TextEditCode8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode8.Enter
        textEditCodeEnter(TextEditCode8)
    End Sub

    Private Sub TextEditCode8_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode8.EditValueChanged
        textEditCodeEnter(TextEditCode8)
    End Sub

    Private Sub TextEditCode9_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode9.Enter
        textEditCodeEnter(TextEditCode9)
    End Sub

    Private Sub TextEditCode9_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode9.EditValueChanged
        textEditCodeEnter(TextEditCode9)
    End Sub

    Private Sub TextEditCode10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode10.Enter
        textEditCodeEnter(TextEditCode10)
    End Sub

    Private Sub TextEditCode10_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode10.EditValueChanged
        textEditCodeEnter(TextEditCode10)
    End Sub

    Private Sub TextEditCode11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode11.Enter
        textEditCodeEnter(TextEditCode11)
    End Sub

    Private Sub TextEditCode11_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode11.EditValueChanged
        textEditCodeEnter(TextEditCode11)
    End Sub

    Private Sub TextEditCode12_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode12.Enter
        textEditCodeEnter(TextEditCode12)
    End Sub

    Private Sub TextEditCode12_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditCode12.EditValueChanged
        textEditCodeEnter(TextEditCode12)
    End Sub

    ''' <summary>
    ''' Re-checks every box after the program, semester or year changes, using the same steps as
    ''' textEditCodeEnter. Settings controls and OK are disabled so no nested change or import can
    ''' start meanwhile.
    ''' </summary>
    Private Sub recheck()
        OK_Button.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ComboBoxEdu.Enabled = False
        ComboBoxSem.Enabled = False
        SpinEditYear.Enabled = False
        For Each textEdit As DevExpress.XtraEditors.TextEdit In allTextEditCode
            If textEdit.Text.Trim.Length = 7 Then
                Timer2.Enabled = False
                isChecking = True
                currSelect = textEdit
                checkFinished = False
                toSubject(textEdit.Text.Trim)
                Do While Not checkFinished
                    Application.DoEvents()
                Loop
                isChecking = False
                Timer2.Enabled = True
            Else
                textEdit.BackColor = Color.White
            End If
        Next
        ComboBoxEdu.Enabled = True
        ComboBoxSem.Enabled = True
        SpinEditYear.Enabled = True
        Me.Cursor = Cursors.Default
        OK_Button.Enabled = True
    End Sub
    ''' <summary>
    ''' Keeps the settings handlers from navigating until Load has run, for example while ShowDialog
    ''' presets them.
    ''' </summary>
    Private loadfinished As Boolean
    Private Sub SpinEditYear_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpinEditYear.EditValueChanged
        ' Values at or below 2550 leave year unchanged and start nothing.
        If SpinEditYear.Value > 2550 Then
            year = SpinEditYear.Value
            If loadfinished Then
                isSettingChanging = True
                webFinished = False
                ' Reloading the search page refills the form with the new year. Its completion
                ' calls toSubject, whose page sets webFinished because isSettingChanging is true.
                ' The boxes are then rechecked against the new year.
                WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
                Do While Not webFinished
                    Application.DoEvents()
                Loop
                recheck()
                isSettingChanging = False
            End If
        End If
    End Sub

    Private Sub ComboBoxEdu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEdu.SelectedIndexChanged
        edu = ComboBoxEdu.SelectedIndex
        ' The semester index is saved and restored because replacing the items can change the
        ' selection. Program index 1 uses numbered semester labels; the others use named ones.
        Dim selectedSem As Integer = ComboBoxSem.SelectedIndex
        If ComboBoxEdu.SelectedIndex = 1 Then
            ComboBoxSem.Items(0) = "1"
            ComboBoxSem.Items(1) = "2"
            ComboBoxSem.Items(2) = "3"
        Else
            ComboBoxSem.Items(0) = "ต้น"
            ComboBoxSem.Items(1) = "ปลาย"
            ComboBoxSem.Items(2) = "ฤดูร้อน"
        End If
        ComboBoxSem.SelectedIndex = selectedSem
        ' Same reload-then-recheck sequence as SpinEditYear_EditValueChanged, with the new program
        ' in edu.
        If loadfinished Then
            isSettingChanging = True
            webFinished = False
            WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
            Do While Not webFinished
                Application.DoEvents()
            Loop
            recheck()
            isSettingChanging = False
        End If
    End Sub

    Private Sub ComboBoxSem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSem.SelectedIndexChanged
        sem = ComboBoxSem.SelectedIndex
        If loadfinished Then
            isSettingChanging = True
            webFinished = False
            WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
            Do While Not webFinished
                Application.DoEvents()
            Loop
            recheck()
            isSettingChanging = False
        End If
    End Sub
    ''' <summary>
    ''' Set by WebBrowser2_DocumentCompleted while an import or settings change waits on a detail
    ''' page.
    ''' </summary>
    Private webFinished As Boolean = True
    ''' <summary>
    ''' The box being imported; importThisWeb names it in the settings dialog and turns it green.
    ''' </summary>
    Private currImport As DevExpress.XtraEditors.TextEdit
    Private isImporting As Boolean
    ''' <summary>
    ''' Set by importThisWeb on completion, cancel or error, so OK_Button_Click can move to the next
    ''' box.
    ''' </summary>
    Private importFinished As Boolean = True
    ''' <summary>
    ''' While set, WebBrowser2_DocumentCompleted signals webFinished for the settings handlers.
    ''' </summary>
    Private isSettingChanging As Boolean

    ''' <summary>
    ''' Keeps the detail panel filling the width beyond the minimum, and records the width only
    ''' while the panel is shown.
    ''' </summary>
    Private Sub DialogImportFromCode_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        WebBrowser2.Width = Me.Width - Me.MinimumSize.Width
        If isMaxed Then widthPrev = Me.Width
    End Sub

End Class
