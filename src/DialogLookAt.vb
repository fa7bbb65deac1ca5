' Lets the user watch seat counts for up to sixteen course codes on a university registration site
' through two embedded browsers. WebBrowser1 fills and submits the search page once, using the
' program, semester and year passed to Show, and sets web1Finished. After that, WebBrowser2 loads
' one course page per code, and its DocumentCompleted handler ends the busy-wait loops by setting
' checkFinished or webFinished. The isChecking and isLooking flags tell it which wait to end. Box
' colours carry state: a box is marked found or not found when its code is checked, and the start
' button snapshots the found ones and marks them. Timer1 then compares fresh counts with that
' snapshot and pops up the changes.
Imports System.Text
Imports DevExpress.XtraEditors

Public Class DialogLookAt
    ''' <summary>
    ''' Indexed by edu in toSubject, so edu 0 sends studyProgram=S in the course URL.
    ''' </summary>
    Private ReadOnly eduArray As String() = {"S", "T", "I"}
    Private edu, sem As Int32
    ''' <summary>
    ''' The th-TH culture formats with its default Buddhist calendar, so this is the Buddhist-era
    ''' year, 543 above the Gregorian one; Show overwrites it.
    ''' </summary>
    Private year As String = DateTime.Now.ToString("yyyy", New Globalization.CultureInfo("th-TH").DateTimeFormat)
    ''' <summary>
    ''' Written into the search page's courseno field; toSubject replaces it with each code it
    ''' loads.
    ''' </summary>
    Public code As String = "21"
    ''' <summary>
    ''' Kept from the first submit so Timer2_Tick can click it again later.
    ''' </summary>
    Private submitButton As HtmlElement
    ''' <summary>
    ''' Set once the search page has been filled and submitted. Until then, WebBrowser2's handler
    ''' ignores every page, so no wait on it can end.
    ''' </summary>
    Private web1Finished As Boolean
    Private loaded As Boolean
    ''' <summary>
    ''' Filled in Load with every top-level control whose name contains TextEditCode, in reversed
    ''' Controls order; all filling and scanning follow that order.
    ''' </summary>
    Private ReadOnly allTextEditCode As New ArrayList(16)

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The caption doubles as the mode, so the start branch runs only while it shows the start
        ' text.
        If String.Equals(OK_Button.Text, "ติดตาม") Then
            OK_Button.Enabled = False
            SimpleButtonInsert.Enabled = False
            Cancel_Button.Enabled = False
            Cursor = Cursors.WaitCursor
            ' Set before the loads so that WebBrowser2's handler ends the webFinished wait instead
            ' of the check wait, and so textEditCodeEnter does nothing meanwhile.
            isLooking = True
            For Each textEditCode As TextEdit In allTextEditCode
                textEditCode.Enabled = False
            Next
            ' Only boxes marked found by a check are snapshotted; boxes left white or marked not
            ' found are skipped. Timer2 is paused around each load so no timed reload replaces the
            ' page being read.
            For Each textEditCode As TextEdit In allTextEditCode
                If textEditCode.BackColor = Color.FromArgb(255, 255, 153) Then
                    Timer2.Enabled = False
                    webFinished = False
                    currImport = textEditCode
                    toSubject(textEditCode.Text.Trim)
                    Do Until webFinished
                        Application.DoEvents()
                    Loop
                    lookFinished = False
                    ' lookThisWeb sets lookFinished itself before returning, so the following wait
                    ' ends at once.
                    lookThisWeb()
                    Do Until lookFinished
                        Application.DoEvents()
                    Loop
                    Timer2.Enabled = True
                End If
            Next
            Cursor = Cursors.Default
            ' Monitoring starts only after every snapshot is taken, and Timer1_Tick compares
            ' against them.
            Timer1.Enabled = True
            OK_Button.Text = "หยุด"
            OK_Button.Enabled = True
        Else
            ' Stopping turns Timer1 off and sets isLooking False, which also ends any wait in a
            ' Timer1 pass that is still running.
            Timer1.Enabled = False
            isLooking = False
            SimpleButtonInsert.Enabled = True
            Cancel_Button.Enabled = True
            For Each textEditCode As TextEdit In allTextEditCode
                textEditCode.Enabled = True
            Next
            OK_Button.Text = "ติดตาม"
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Close()
    End Sub

    ''' <summary>
    ''' Stores the search settings before MyBase.Show raises Load, where WebBrowser1's page is
    ''' requested and later filled with them.
    ''' </summary>
    Public Shadows Sub Show(edu As Int32, sem As Int32, year As String)
        Me.edu = edu
        Me.sem = sem
        Me.year = year
        MyBase.Show()
    End Sub

    Private Sub DialogLookAt_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing while monitoring is refused, since the wait loops would keep pumping messages
        ' for a closed form.
        If isLooking Then
            MessageBox.Show(Me, "กรุณากดปุ่มหยุดก่อน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        Else
            ' Resetting the flags makes a reopened form wait for the search page again and stops
            ' both timers.
            web1Finished = False
            loaded = False
            Timer2.Enabled = False
            Timer1.Enabled = False
            isLooking = False
            FormClassSchedule.CheckButtonLookAt.Checked = False
        End If
    End Sub

    Private Sub DialogLookAt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormClassSchedule.CheckButtonLookAt.Checked = True
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        ' toSubject navigates only once this is set, so codes filled below can already be checked.
        loaded = True
        For Each ctrl As Control In Controls
            If ctrl.Name.Contains("TextEditCode") Then
                ctrl.BackColor = Color.White
                ctrl.Text = String.Empty
                allTextEditCode.Add(ctrl)
            End If
        Next
        ' Reverses the collected boxes, which sets the order codes are filled in.
        allTextEditCode.Reverse()
        ' Waits for the search page first because filling a box raises EditValueChanged, and a
        ' seven-character code then waits on checkFinished. That flag is set only after
        ' web1Finished is True.
        Do Until web1Finished
            Application.DoEvents()
        Loop
        For Each textEditCode As TextEdit In allTextEditCode
            textEditCode.Enabled = False
        Next
        OK_Button.Enabled = False
        SimpleButtonInsert.Enabled = False
        Dim i As Int32 = 0
        ' Codes beyond the number of boxes are dropped; with fewer codes the remaining boxes stay
        ' empty.
        Dim arrCodes As String() = FormClassSchedule.GetArrayCode
        For Each textEditCode As TextEdit In allTextEditCode
            If i >= arrCodes.Length Then Exit For
            textEditCode.Text = arrCodes(i)
            i += 1
        Next
        For Each textEditCode As TextEdit In allTextEditCode
            textEditCode.Enabled = True
        Next
        OK_Button.Enabled = True
        SimpleButtonInsert.Enabled = True
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            ' Reacts only to the top search page; other completions, such as inner frames or the
            ' results after the submit click, fall through.
            If String.Compare(e.Url.AbsolutePath, "/cu/cs/QueryCourseScheduleNew/index.html", False) = 0 Then
                Dim myDoc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_search").Document
                ' The program list is offset by one, so edu 0 selects option 1; each onChange is
                ' invoked so the page reacts as if the user had chosen.
                myDoc.GetElementById("studyProgram").SetAttribute("selectedIndex", edu + 1)
                myDoc.GetElementById("studyProgram").InvokeMember("onChange")
                myDoc.GetElementById("semester").SetAttribute("selectedIndex", sem)
                myDoc.GetElementById("semester").InvokeMember("onChange")
                myDoc.GetElementById("acadyearEfd").SetAttribute("value", year)
                myDoc.GetElementById("acadyearEfd").InvokeMember("onChange")
                myDoc.GetElementById("courseno").SetAttribute("value", code)
                Dim name As String
                ' Finds the input named submit, keeps it for Timer2, and clicks it once.
                For Each element As Object In myDoc.GetElementsByTagName("Input")
                    name = element.GetAttribute("name").ToString
                    If String.Compare(name, "submit", False) = 0 Then
                        submitButton = CType(element, HtmlElement)
                        element.InvokeMember("click")
                        Exit For
                    End If
                Next
                ' Marks the form ready, starts the periodic reloads and makes the form visible.
                web1Finished = True
                Timer2.Enabled = True
                Visible = True
            End If
        Catch ex As Exception
            ' Any failure while filling the page retries by reloading it, which raises this
            ' handler again.
            WebBrowser1.Refresh()
        End Try
    End Sub

    Public Sub toSubject(code As String)
        ' Calls before Load are ignored, so no page is requested and nothing sets a waiting flag.
        If loaded Then
            Me.code = code
            ' The course page is loaded by URL with the trimmed code and the letter for the
            ' current program.
            WebBrowser2.Navigate(String.Format("http://www.reg.meltaria.ac.th/servlet/com.dtm.meltaria.cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet?courseNo={0}&studyProgram={1}", code.Trim, eduArray(edu)))
        End If
    End Sub

    ''' <summary>
    ''' True while the course details are shown. It makes SizeChanged store the width, so the last
    ''' expanded width is restored next time.
    ''' </summary>
    Private isMaxed As Boolean
    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        Try
            ' Pages completing before the search page is done are ignored entirely.
            If web1Finished Then
                If WebBrowser2.Document.GetElementById("Table2") IsNot Nothing Then
                    WebBrowser2.Visible = True
                    ' Set before the resize so SizeChanged records the expanded width.
                    isMaxed = True
                    Width = widthPrev
                    WebBrowser2.Width = Width - MinimumSize.Width
                    If isLooking Then webFinished = True
                    If isChecking Then
                        currSelect.BackColor = Color.FromArgb(255, 255, 153)
                        checkFinished = True
                    End If
                Else
                    WebBrowser2.Visible = False
                    ' The width is saved only if the details were showing, and isMaxed is cleared
                    ' before shrinking so the narrow width never overwrites widthPrev.
                    If isMaxed Then
                        widthPrev = Width
                    End If
                    isMaxed = False
                    Width = MinimumSize.Width
                    ' A missing Table2 still ends the waits; the check marks the box not found,
                    ' and the monitoring callers read Table2 themselves.
                    If isLooking Then webFinished = True
                    If isChecking Then
                        currSelect.BackColor = Color.FromArgb(255, 92, 92)
                        checkFinished = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' On an error the course page is reloaded, so the handler runs again for the retry.
            WebBrowser2.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Resubmits the search and reloads the current course page on each tick; every reload raises
    ''' WebBrowser2's handler again.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If web1Finished Then
            submitButton.InvokeMember("click")
        End If
        WebBrowser2.Refresh()
    End Sub

    Private isChecking As Boolean
    Private currSelect As TextEdit
    Private checkFinished As Boolean = True
    ''' <summary>
    ''' Checks a code whenever a box is entered or changed, marking it found or not found through
    ''' WebBrowser2's handler.
    ''' </summary>
    Private Sub textEditCodeEnter(ByRef ctrl As TextEdit)
        If isLooking Then Exit Sub
        ' Only seven-character codes are looked up; any other length just resets the box to white.
        If ctrl.Text.Trim.Length = 7 Then
            ' Timer2 is paused and isChecking set, so the next completed page ends this wait
            ' rather than a monitoring one.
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

    Private Sub TextEditCode1_Enter(sender As Object, e As EventArgs) Handles TextEditCode1.Enter, TextEditCode1.EditValueChanged
        textEditCodeEnter(TextEditCode1)
    End Sub

    Private Sub TextEditCode2_Enter(sender As Object, e As EventArgs) Handles TextEditCode2.Enter, TextEditCode2.EditValueChanged
        textEditCodeEnter(TextEditCode2)
    End Sub

    Private Sub TextEditCode3_Enter(sender As Object, e As EventArgs) Handles TextEditCode3.Enter, TextEditCode3.EditValueChanged
        textEditCodeEnter(TextEditCode3)
    End Sub

    Private Sub TextEditCode4_Enter(sender As Object, e As EventArgs) Handles TextEditCode4.Enter, TextEditCode4.EditValueChanged
        textEditCodeEnter(TextEditCode4)
    End Sub

    Private Sub TextEditCode5_Enter(sender As Object, e As EventArgs) Handles TextEditCode5.Enter, TextEditCode5.EditValueChanged
        textEditCodeEnter(TextEditCode5)
    End Sub

    Private Sub TextEditCode6_Enter(sender As Object, e As EventArgs) Handles TextEditCode6.Enter, TextEditCode6.EditValueChanged
        textEditCodeEnter(TextEditCode6)
    End Sub

    Private Sub TextEditCode7_Enter(sender As Object, e As EventArgs) Handles TextEditCode7.Enter, TextEditCode7.EditValueChanged
        textEditCodeEnter(TextEditCode7)
    End Sub

    Private Sub TextEditCode8_Enter(sender As Object, e As EventArgs) Handles TextEditCode8.Enter, TextEditCode8.EditValueChanged
        textEditCodeEnter(TextEditCode8)
    End Sub

    Private Sub TextEditCode9_Enter(sender As Object, e As EventArgs) Handles TextEditCode9.Enter, TextEditCode9.EditValueChanged
        textEditCodeEnter(TextEditCode9)
    End Sub

    Private Sub TextEditCode10_Enter(sender As Object, e As EventArgs) Handles TextEditCode10.Enter, TextEditCode10.EditValueChanged
        textEditCodeEnter(TextEditCode10)
    End Sub

    Private Sub TextEditCode11_Enter(sender As Object, e As EventArgs) Handles TextEditCode11.Enter, TextEditCode11.EditValueChanged
        textEditCodeEnter(TextEditCode11)
    End Sub

    Private Sub TextEditCode12_Enter(sender As Object, e As EventArgs) Handles TextEditCode12.Enter, TextEditCode12.EditValueChanged
        textEditCodeEnter(TextEditCode12)
    End Sub

    Private Sub TextEditCode13_Enter(sender As Object, e As EventArgs) Handles TextEditCode13.Enter, TextEditCode13.EditValueChanged
        textEditCodeEnter(TextEditCode13)
    End Sub

    Private Sub TextEditCode14_Enter(sender As Object, e As EventArgs) Handles TextEditCode14.Enter, TextEditCode14.EditValueChanged
        textEditCodeEnter(TextEditCode14)
    End Sub

    Private Sub TextEditCode15_Enter(sender As Object, e As EventArgs) Handles TextEditCode15.Enter, TextEditCode15.EditValueChanged
        textEditCodeEnter(TextEditCode15)
    End Sub

    Private Sub TextEditCode16_Enter(sender As Object, e As EventArgs) Handles TextEditCode16.Enter, TextEditCode16.EditValueChanged
        textEditCodeEnter(TextEditCode16)
    End Sub

    ''' <summary>
    ''' The details width used when a course page is shown, updated by SizeChanged while expanded.
    ''' </summary>
    Private widthPrev As Int32 = 750
    Private Sub DialogLookAt_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' The browser takes whatever width the form has beyond its minimum; at the minimum it is
        ' zero wide.
        WebBrowser2.Width = Width - MinimumSize.Width
        If isMaxed Then
            widthPrev = Width
        End If
    End Sub

    Private isLooking As Boolean, webFinished As Boolean = True, lookFinished As Boolean = True
    Private currImport As TextEdit
    ''' <summary>
    ''' Per course code, maps each section number to its last seen {current, total} seat counts.
    ''' </summary>
    Private ReadOnly subjectCheck As New Dictionary(Of String, Dictionary(Of Int32, Int32()))
    Private ReadOnly subjectName As New Dictionary(Of String, String)
    ''' <summary>
    ''' Takes the baseline snapshot for currImport from the loaded course page, then marks the box
    ''' as monitored, which Timer1_Tick looks for.
    ''' </summary>
    Private Sub lookThisWeb()
        Dim tb2 As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
        ' The code is the fourth font element of Table2 and the name the fifth; this code is the
        ' key lookAtThis later looks up by the box text, so the two must match.
        Dim subjectCode As String = tb2.GetElementsByTagName("font")(3).InnerText.Trim
        Dim subjectNameText As String = tb2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
        Dim tb3 As HtmlElement = WebBrowser2.Document.GetElementById("Table3")
        ' Rows are read from the third row of Table3 until NextRow returns Nothing.
        Dim tb3Tr As HtmlElement = tb3.GetElementsByTagName("tr")(2)
        Do Until tb3Tr Is Nothing
            Dim tb3td As HtmlElementCollection = tb3Tr.GetElementsByTagName("td")
            ' Only rows with exactly ten cells count as sections: cell 1 holds the section number
            ' and cell 9 the seats.
            If tb3td.Count = 10 Then
                Dim section As Int32 = tb3td(1).InnerText.Trim
                Dim seatsText As String = tb3td(9).InnerText.Trim
                ' Seats read as current/total, so 12/40 gives currStud 12 and totalStud 40, which
                ' is 28 free.
                Dim currStud As Int32 = seatsText.Split("/"c)(0)
                Dim totalStud As Int32 = seatsText.Split("/"c)(1)
                ' A repeated snapshot overwrites counts for known sections and adds new ones.
                If subjectCheck.ContainsKey(subjectCode) Then
                    Dim sectionData As Dictionary(Of Int32, Int32()) = subjectCheck(subjectCode)
                    If sectionData.ContainsKey(section) Then
                        sectionData(section) = {currStud, totalStud}
                    Else
                        sectionData.Add(section, {currStud, totalStud})
                    End If
                Else
                    Dim sectionData As New Dictionary(Of Int32, Int32())
                    sectionData.Add(section, {currStud, totalStud})
                    subjectCheck.Add(subjectCode, sectionData)
                End If
                ' The name from the first snapshot is kept.
                If Not subjectName.ContainsKey(subjectCode) Then subjectName.Add(subjectCode, subjectNameText)
            End If
            tb3Tr = NextRow(tb3Tr)
        Loop
        ' The monitored colour is what Timer1_Tick selects on.
        currImport.BackColor = Color.FromArgb(153, 255, 153)
        lookFinished = True
    End Sub

    Private lookAtFinished As Boolean = True
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled for the whole pass, so the message pumping below cannot start a second tick on
        ' top of this one. Timer2 is paused too, as in OK_Button_Click, so no reload replaces the
        ' course page being waited for.
        Timer1.Enabled = False
        Timer2.Enabled = False
        Dim sb As New StringBuilder
        For Each textEditCode As TextEdit In allTextEditCode
            If textEditCode.BackColor = Color.FromArgb(153, 255, 153) Then
                webFinished = False
                currImport = textEditCode
                toSubject(textEditCode.Text.Trim)
                Do Until webFinished OrElse Not isLooking
                    Application.DoEvents()
                Loop
                ' Stopped while the page loads, the pass ends without reading it.
                If Not isLooking Then Exit For
                lookAtFinished = False
                ' lookAtThis sets lookAtFinished before returning, so the wait below normally ends
                ' at once.
                Dim report As String = lookAtThis(textEditCode.Text)
                Do Until lookAtFinished OrElse Not isLooking
                    Application.DoEvents()
                Loop
                sb.AppendLine(report)
            End If
            If Not isLooking Then Exit For
        Next
        If Not String.IsNullOrWhiteSpace(sb.ToString) AndAlso isLooking Then
            TopMostMessageBox.Show(sb.ToString, "แจ้งผลการติดตาม", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' A stop pressed during the pass leaves monitoring off, and a close after it leaves Timer2
        ' off as FormClosing set it.
        Timer1.Enabled = isLooking
        Timer2.Enabled = web1Finished
    End Sub

    ''' <summary>
    ''' Compares the loaded page with the stored counts for codeNo and returns a report of changed
    ''' free seats. It returns an empty string when nothing changed and Nothing when the page has no
    ''' course table.
    ''' </summary>
    Private Function lookAtThis(codeNo As String) As String
        ' The lookup is by box text, so a code never snapshotted by lookThisWeb has no entry here.
        Dim sectionData As Dictionary(Of Int32, Int32()) = subjectCheck(codeNo)
        Dim tb2 As HtmlElement = WebBrowser2.Document.GetElementById("Table2")
        If tb2 IsNot Nothing Then
            Dim sb As StringBuilder = New StringBuilder
            Dim tb3 As HtmlElement = WebBrowser2.Document.GetElementById("Table3")
            Dim tb3Tr As HtmlElement = tb3.GetElementsByTagName("tr")(2)
            Do Until tb3Tr Is Nothing
                Dim tb3td As HtmlElementCollection = tb3Tr.GetElementsByTagName("td")
                If tb3td.Count = 10 Then
                    Dim section As Int32 = tb3td(1).InnerText.Trim
                    ' Sections absent from the snapshot are skipped and not added.
                    If sectionData.ContainsKey(section) Then
                        Dim data As Int32() = sectionData(section)
                        Dim oldCurr, oldTotal As Int32
                        oldCurr = data(0)
                        oldTotal = data(1)
                        Dim seatsText As String = tb3td(9).InnerText.Trim
                        Dim currStud As Int32 = seatsText.Split("/"c)(0).Trim
                        Dim totalStud As Int32 = seatsText.Split("/"c)(1).Trim
                        ' Compares free seats: old 30/40 leaves 10 free and new 25/40 leaves 15,
                        ' so the report says 5 more.
                        If totalStud - currStud > oldTotal - oldCurr Then
                            sb.Append("  ตอนเรียนที่ ")
                            sb.Append(section)
                            sb.Append(" มีที่ว่างเพิ่มขึ้น ")
                            sb.Append(totalStud - currStud - (oldTotal - oldCurr))
                            sb.AppendLine(" ที่")
                        ElseIf totalStud - currStud < oldTotal - oldCurr Then
                            sb.Append("  ตอนเรียนที่ ")
                            sb.Append(section)
                            sb.Append(" มีที่ว่างลดลง ")
                            sb.Append(oldTotal - oldCurr - (totalStud - currStud))
                            sb.AppendLine(" ที่")
                        End If
                        ' Each pass stores the new counts, so the next report counts from this
                        ' pass rather than from the first snapshot.
                        sectionData(section) = {currStud, totalStud}
                    End If
                End If
                tb3Tr = NextRow(tb3Tr)
            Loop
            If Not String.IsNullOrWhiteSpace(sb.ToString) Then
                ' The header is added only when some section changed, using the name saved by
                ' lookThisWeb.
                Dim head As String = String.Format("วิชา {0} {1}{2}", codeNo, subjectName(codeNo), ControlChars.NewLine)
                sb.Insert(0, head)
                lookAtFinished = True
                Return sb.ToString
            End If
            lookAtFinished = True
            Return String.Empty
        End If
        ' A page without the course table ends the wait in Timer1_Tick too.
        lookAtFinished = True
        Return Nothing
    End Function

    Private Sub SimpleButtonInsert_Click(sender As Object, e As EventArgs) Handles SimpleButtonInsert.Click
        ' Does nothing until the search page is done. Clearing first raises EditValueChanged on
        ' each box, resetting it to white before the new codes are checked.
        If web1Finished Then
            For Each textEditCode As TextEdit In allTextEditCode
                textEditCode.Text = String.Empty
            Next
            Dim i As Int32 = 0
            Dim arrCodes As String() = FormClassSchedule.GetArrayCode
            For Each textEditCode As TextEdit In allTextEditCode
                If i >= arrCodes.Length Then Exit For
                textEditCode.Text = arrCodes(i)
                i += 1
            Next
        End If
    End Sub
End Class
