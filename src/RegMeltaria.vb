' Hosts an embedded browser that logs into a registration site with credentials passed to Show,
' keeps reloading its right-hand frame on a timer, and fills the site's course add and change
' forms from the schedule held by FormClassSchedule. DocumentCompleted drives the flow: it checks
' the finished URL path and then fills in the login, handles a failed login or a logout, or shows
' an insert button when that button's target form is on the page. The insert buttons read course
' codes and section lists from FormClassSchedule.getCodeAndSection and write them into named
' fields, firing onblur after each one so the page's own scripts see the value. Closing goes
' through the logout page first, and the isClose and logInFail flags tell FormClosing which pass
' it is in.
Imports DevExpress.XtraEditors

Public Class RegMeltaria
    ''' <summary>
    ''' isClose is set once the logout page has been requested, and logInFail marks the failed-login
    ''' path so closing skips logout. username and password hold the values typed into the login
    ''' page when it finishes loading.
    ''' </summary>
    Dim isClose As Boolean, logInFail As Boolean, username As String, password As String

    ''' <summary>
    ''' Closing runs twice. The first close, after a successful login, is cancelled and the browser
    ''' goes to the logout page. That page's DocumentCompleted closes again, or the user does when
    ''' the page cannot load, and only this second pass takes the Else branch.
    ''' </summary>
    Private Sub RegMeltaria_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not isClose AndAlso Not logInFail Then
            WebBrowser1.Navigate("https://www.reg.meltaria.ac.th/cu/reg/welcome/logout/LogOutFrame.jsp")
            e.Cancel = True
            isClose = True
        Else
            If Not logInFail Then
                RegMeltariaLogin.Close()
            End If
            ' When FormClassSchedule has asked to close with this form, its save prompt is turned
            ' off before it is closed, so it shuts without asking the user again.
            If FormClassSchedule.toClose Then
                FormClassSchedule.askToSave = False
                FormClassSchedule.Close()
            End If
        End If
    End Sub

    Private Sub RegMeltaria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("https://www.reg.meltaria.ac.th/cu/reg/logon/logonPage.html")
        Timer1.Enabled = True
        ' Reset on each load, so a form reopened after a failed login takes the logout path again
        ' when it closes.
        logInFail = False
    End Sub

    ''' <summary>
    ''' The credentials must be stored before Me.Show, because Show raises Load, and Load starts the
    ''' navigation whose DocumentCompleted reads them.
    ''' </summary>
    Public Overloads Sub Show(ByVal un As String, ByVal pw As String)
        username = un
        password = pw
        Me.Show()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If String.Compare(e.Url.AbsolutePath, "/servlet/com.dtm.meltaria.reg.servlet.LogonFailServlet", False) = 0 Then
            MessageBox.Show(Me, "ไม่สามารถเข้าสู่ระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
            logInFail = True
            ' logInFail is set before Close, so FormClosing goes straight to its Else branch. It
            ' skips the logout page and leaves RegMeltariaLogin open, and the next line shows that
            ' form again.
            Me.Close()
            RegMeltariaLogin.Show()
        ElseIf String.Compare(e.Url.AbsolutePath, "/cu/reg/logon/logonPage.html", False) = 0 Then
            Try
                Dim elementName As String
                Dim cur As Object

                ' The first pass writes both fields and the second pass clicks submit, so the form
                ' is never submitted before both values are in place.
                For Each cur In WebBrowser1.Document.GetElementsByTagName("Input")

                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "userid", False) = 0) Then
                        cur.SetAttribute("Value", username)
                    End If
                    If (String.Compare(elementName, "password", False) = 0) Then
                        cur.SetAttribute("Value", password)
                    End If
                Next

                For Each cur In WebBrowser1.Document.GetElementsByTagName("Input")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "submitLogon", False) = 0) Then
                        ' Exit Sub returns at once after the click, so the reset below runs only
                        ' when the page has no submitLogon input.
                        cur.InvokeMember("click")
                        Exit Sub
                    End If
                Next
                logInFail = False
            Catch ex As Exception
                ' Any error while filling the login closes the form with both flags still False,
                ' so closing still goes through the logout navigation first.
                Me.Close()
            End Try
        ElseIf String.Compare(e.Url.AbsolutePath, "/cu/reg/welcome/logout/LogOutFrame.jsp", False) = 0 Then
            ' The timer is stopped so its reload of the right frame cannot replace the logout
            ' page. Then the second Close takes FormClosing's final branch.
            Timer1.Enabled = False
            isClose = True
            Me.Close()
        ElseIf String.Compare(e.Url.AbsolutePath, "/servlet/com.dtm.meltaria.reg.servlet.RegisterPaymentInfoServlet", False) = 0 Then
            Try
                ' Any missing frame along this nested path throws, and the catch hides the button.
                ' If the frames exist but the element does not, the button keeps whatever
                ' visibility it had.
                Dim cancelAdd As Object = WebBrowser1.Document.Window.Frames("right").Frames("courseinfo").Frames("course").Frames("course").Frames("courseinfo").Document.GetElementById("canceladd")
                If Not cancelAdd Is Nothing Then
                    SimpleButtonInsert.Visible = True
                End If
            Catch ex As Exception
                SimpleButtonInsert.Visible = False
            End Try
        ElseIf String.Compare(e.Url.AbsolutePath, "/cu/reg/register/maintaincourse/RegisterAdviserStudent.html", False) = 0 Then
            Try
                ' This path is one frame shallower than the payment page's path, and it must match
                ' the document that SimpleButtonInsert2_Click fills.
                Dim clearPlan As Object = WebBrowser1.Document.Window.Frames("right").Frames("courseinfo").Frames("courseinfo").Document.GetElementById("clearplan")
                If Not clearPlan Is Nothing Then
                    SimpleButtonInsert2.Visible = True
                End If
            Catch ex As Exception
                SimpleButtonInsert2.Visible = False
            End Try
        Else
            ' On any other page both insert buttons are hidden, so they only appear on the two
            ' pages whose forms they fill.
            SimpleButtonInsert.Visible = False
            SimpleButtonInsert2.Visible = False
        End If
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        If WebBrowser1.CanGoBack Then
            SimpleButtonBack.Enabled = True
        Else
            SimpleButtonBack.Enabled = False
        End If
        If WebBrowser1.CanGoForward Then
            SimpleButtonForward.Enabled = True
        Else
            SimpleButtonForward.Enabled = False
        End If
        ' ImageIndex doubles as state: 0 means idle, set here when navigation ends, and 1 means
        ' loading, set in Navigating. The refresh button reads it to decide what a click does.
        SimpleButtonRefresh.ImageIndex = 0
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        SimpleButtonRefresh.ImageIndex = 1
    End Sub

    Private Sub SimpleButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonBack.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub SimpleButtonForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonForward.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub SimpleButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRefresh.Click
        ' When idle, only the right frame is reloaded, through its frame element. If that frame is
        ' missing, the whole page reloads instead. While loading, a click stops the load and puts
        ' the icon back to idle.
        If SimpleButtonRefresh.ImageIndex = 0 Then
            Try
                WebBrowser1.Document.Window.Frames("right").WindowFrameElement.InvokeMember("refresh")
            Catch ex As Exception
                WebBrowser1.Refresh()
            End Try

        Else
            WebBrowser1.Stop()
            SimpleButtonRefresh.ImageIndex = 0
        End If
    End Sub

    Private Sub SimpleButtonInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonInsert.Click
        Dim listCourse As ArrayList = FormClassSchedule.getCodeAndSection()
        Try
            Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("right").Frames("courseinfo").Frames("course").Frames("course").Frames("courseinfo").Document
            Dim i As Integer = 0
            ' Rows 0 through 12 are always written, 13 in all. Rows past the end of the course
            ' list keep code "", separator "." and no from or to, so they are cleared. With 3
            ' courses, rows 0 to 2 are filled and rows 3 to 12 are emptied.
            Do
                Dim fromInt As Integer = -1
                Dim toInt As Integer = -1
                Dim separator As String = "."
                Dim code As String = ""
                If i < listCourse.Count Then
                    Dim thisCourse As Object = listCourse.Item(i)
                    code = thisCourse(0)
                    ' Sections become a separator plus a from and to value. For {3}, the result is
                    ' "." with from 3 only. For {3,5}, it is "," with from 3 and to 5. For
                    ' {1,2,3,4}, it is "-" with the first item 1 and the last item 4, and the
                    ' middle items are dropped. An empty section list makes Item(0) throw, and the
                    ' catch reloads the page.
                    If thisCourse(1).Count = 1 Then
                        fromInt = thisCourse(1).item(0)
                    ElseIf thisCourse(1).Count = 2 Then
                        fromInt = thisCourse(1).Item(0)
                        toInt = thisCourse(1).Item(1)
                        separator = ","
                    Else
                        fromInt = thisCourse(1).Item(0)
                        toInt = thisCourse(1).Item(thisCourse(1).Count - 1)
                        separator = "-"
                    End If
                End If

                Dim elementName As String
                Dim cur As Object
                For Each cur In doc.GetElementsByTagName("select")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "change" & i, False) = 0) Then
                        ' onblur is invoked after each write so the page's own handlers run, since
                        ' setting the attribute alone does not trigger them.
                        cur.SetAttribute("value", separator)
                        cur.InvokeMember("onblur")
                    End If
                Next

                For Each cur In doc.GetElementsByTagName("input")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "code" & i, False) = 0) Then
                        cur.SetAttribute("value", code)
                        cur.InvokeMember("onblur")
                    ElseIf (String.Compare(elementName, "from" & i, False) = 0) Then
                        ' -1 means no value for this row, so the field is set to an empty string
                        ' rather than left with an old entry.
                        If fromInt <> -1 Then
                            cur.SetAttribute("value", fromInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    ElseIf (String.Compare(elementName, "to" & i, False) = 0) Then
                        If toInt <> -1 Then
                            cur.SetAttribute("value", toInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    End If
                Next
                i = i + 1
            Loop While i <= 12
        Catch ex As Exception
            ' Any failure, such as a missing frame or a malformed course entry, abandons the fill
            ' and reloads the page. Fields already written before the error are lost.
            WebBrowser1.Refresh()
        End Try
    End Sub

    Private Sub SimpleButtonInsert2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonInsert2.Click
        Dim listCourse As ArrayList = FormClassSchedule.getCodeAndSection()
        Try
            ' The form here sits in a different nested frame from SimpleButtonInsert's form, and
            ' its field names differ as well.
            Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("right").Frames("courseinfo").Frames("courseinfo").Document
            Dim oldCourse As ArrayList = New ArrayList()
            Dim newCourse As ArrayList = New ArrayList()
            Dim editCourse As ArrayList = New ArrayList()

            Dim elementName As String
            Dim cur As Object
            Dim thisRow As Object
            Dim allTD As Object
            Dim inputName As String

            For Each cur In doc.GetElementsByTagName("form")
                elementName = cur.GetAttribute("name").ToString()
                If (String.Compare(elementName, "maintainCourseForm", False) = 0) Then
                    ' Only the fourth table inside maintainCourseForm is read. Rows with no td
                    ' cells, such as header rows, are skipped.
                    For Each thisRow In cur.GetElementsByTagName("table")(3).GetElementsByTagName("tr")
                        allTD = thisRow.GetElementsByTagName("td")
                        If allTD.Count > 0 Then
                            ' Cells 1, 3 and 4 hold the course code, the current section and an
                            ' input whose name carries the row suffix. For example, the name "x12"
                            ' trims to "x", which has length 1, so Substring(1) gives "12".
                            inputName = allTD(4).GetElementsByTagName("input")(0).name.trim()
                            ' The digits that end the input name are kept as the row suffix.
                            ' A non-numeric section makes Integer.Parse throw, and the whole
                            ' action falls to the catch.
                            oldCourse.Add(New Object() {allTD(1).InnerText.Trim(), Integer.Parse(allTD(3).InnerText.Trim()), inputName.Substring(inputName.TrimEnd("0123456789".ToCharArray).Length)})
                        End If
                    Next
                End If
            Next

            'เช็คว่าอันไหนมีใน list bypass/new 
            Dim exist As Boolean
            Dim oldIndex As Integer
            ' Each wanted course matches by code against the enrolled rows. An unmatched course
            ' goes to newCourse. A matched course becomes an edit only if sections remain after
            ' its current section is removed.
            For Each resultCourse As Object In listCourse
                exist = False
                oldIndex = -1
                For Each oldEntry As Object In oldCourse
                    If Object.Equals(oldEntry(0), resultCourse(0)) Then
                        exist = True
                        oldIndex = oldCourse.IndexOf(oldEntry)
                        Exit For
                    End If
                Next
                'ถ้าไม่มีอยู่เลย ใส่ new
                If Not exist Then
                    newCourse.Add(resultCourse)
                Else
                    'edit ก็คือใส่ bypass
                    If resultCourse(1).Contains(oldCourse(oldIndex)(1)) Then
                        ' This removes the enrolled section from the list returned by
                        ' getCodeAndSection, so that list is changed in place. If the course is
                        ' enrolled in section 2 and sections {2} are wanted, nothing is left and
                        ' no edit is made.
                        resultCourse(1).Remove(oldCourse(oldIndex)(1))
                    End If
                    'ถ้า resultCourse(1) Count > 0 ใส่ bypass
                    If resultCourse(1).Count > 0 Then
                        ' Each edit keeps the wanted course together with the row suffix of the
                        ' matching enrolled row, so the edit writes into that row's changeSection
                        ' fields.
                        editCourse.Add(New Object() {resultCourse, oldCourse(oldIndex)(2)})
                    End If
                End If
            Next

            'New for loop สำหรับจัด bypass(editCourse)/new ลง browser
            For Each editEntry As Object In editCourse
                ' This uses the same encoding as the insert loop. The list here has already had
                ' the enrolled section taken out, so for {2,5} with section 2 enrolled, only 5 is
                ' written with ".".
                Dim fromInt As Integer = -1
                Dim toInt As Integer = -1
                Dim separator As String = "."
                Dim code As String = ""
                Dim thisCourse As Object = editEntry(0)
                code = thisCourse(0)
                If thisCourse(1).Count = 1 Then
                    fromInt = thisCourse(1).item(0)
                ElseIf thisCourse(1).Count = 2 Then
                    fromInt = thisCourse(1).Item(0)
                    toInt = thisCourse(1).Item(1)
                    separator = ","
                Else
                    fromInt = thisCourse(1).Item(0)
                    toInt = thisCourse(1).Item(thisCourse(1).Count - 1)
                    separator = "-"
                End If

                For Each cur In doc.GetElementsByTagName("select")
                    elementName = cur.GetAttribute("name").ToString()
                    ' The suffix is concatenated after the field-name prefix, so suffix "12"
                    ' targets changeSection12, changeSectionFrom12 and changeSectionTo12.
                    If (String.Compare(elementName, "changeSection" & editEntry(1), False) = 0) Then
                        cur.SetAttribute("value", separator)
                        cur.InvokeMember("onblur")
                    End If
                Next

                For Each cur In doc.GetElementsByTagName("input")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "changeSectionFrom" & editEntry(1), False) = 0) Then
                        If fromInt <> -1 Then
                            cur.SetAttribute("value", fromInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    ElseIf (String.Compare(elementName, "changeSectionTo" & editEntry(1), False) = 0) Then
                        If toInt <> -1 Then
                            cur.SetAttribute("value", toInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    End If
                Next
            Next

            Dim i As Integer = 0
            ' New courses fill rows 0 through 4, five in all, and unused rows are cleared. With 2
            ' new courses, rows 0 and 1 are written and rows 2 to 4 are emptied. Courses past the
            ' fifth are never written.
            Do
                Dim fromInt As Integer = -1
                Dim toInt As Integer = -1
                Dim separator As String = "."
                Dim code As String = ""
                If i < newCourse.Count Then
                    Dim thisCourse As Object = newCourse.Item(i)
                    code = thisCourse(0)
                    If thisCourse(1).Count = 1 Then
                        fromInt = thisCourse(1).item(0)
                    ElseIf thisCourse(1).Count = 2 Then
                        fromInt = thisCourse(1).Item(0)
                        toInt = thisCourse(1).Item(1)
                        separator = ","
                    Else
                        fromInt = thisCourse(1).Item(0)
                        toInt = thisCourse(1).Item(thisCourse(1).Count - 1)
                        separator = "-"
                    End If
                End If

                For Each cur In doc.GetElementsByTagName("select")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "nchangeSection" & i, False) = 0) Then
                        cur.SetAttribute("value", separator)
                        cur.InvokeMember("onblur")
                    End If
                Next

                For Each cur In doc.GetElementsByTagName("input")
                    elementName = cur.GetAttribute("name").ToString()
                    If (String.Compare(elementName, "new" & i, False) = 0) Then
                        cur.SetAttribute("value", code)
                        cur.InvokeMember("onblur")
                    ElseIf (String.Compare(elementName, "nchangeSectionFrom" & i, False) = 0) Then
                        If fromInt <> -1 Then
                            cur.SetAttribute("value", fromInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    ElseIf (String.Compare(elementName, "nchangeSectionTo" & i, False) = 0) Then
                        If toInt <> -1 Then
                            cur.SetAttribute("value", toInt)
                            cur.InvokeMember("onblur")
                        Else
                            cur.SetAttribute("value", "")
                            cur.InvokeMember("onblur")
                        End If
                    End If
                Next
                i = i + 1
            Loop While i <= 4
        Catch ex As Exception
            ' If anything fails, the page reloads, and edits already written are lost. Sections
            ' removed from the schedule's lists stay removed.
            WebBrowser1.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Each tick reloads the right frame at its own current URL. If that frame is missing, the
    ''' whole page reloads. The timer starts on Load and stops when the logout page completes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            WebBrowser1.Document.Window.Frames("right").Navigate(WebBrowser1.Document.Window.Frames("right").Url)
        Catch ex As Exception
            WebBrowser1.Refresh()
        End Try
    End Sub
End Class
