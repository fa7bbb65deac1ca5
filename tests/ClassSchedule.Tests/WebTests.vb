Imports System.Drawing
Imports ClassSchedule

''' <summary>The windows that work through the registration site and the other
''' sites, reached through the stand-in server and browser engine as the program reaches them.</summary>
<Collection("UI")>
Public Class WebTests

    ''' <summary>Pumps the UI thread until the condition holds, for at most 20 seconds.</summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        ' Messages are pumped with DoEvents so that browser loads and form timers keep running on
        ' this same UI thread. The 10 ms sleep stops the loop from spinning. The condition is
        ' checked once more at the end, so a false result means 20 seconds passed without it
        ' holding; some callers ignore the result and let later asserts fail instead.
        Dim watch = Diagnostics.Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>The stand-in server's data file, which it reads again on every request.</summary>
    Private Shared ReadOnly DataFile As String = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(WebTests).Assembly.Location), "../../../../../stubs/StandInServer/data.xml"))

    ''' <summary>
    ''' Document or Body can be missing before a page has loaded. Any exception gives an empty
    ''' string, so WaitFor conditions can poll this freely.
    ''' </summary>
    Private Shared Function PageText(ByVal browser As WebBrowser) As String
        Try
            Return browser.Document.Body.InnerText
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>The text of a message box (Mono's message box paints it, so no control holds it).</summary>
    Private Shared Function MessageText(ByVal box As Form) As String
        ' Get_ walks up the base types, so it finds the private msgbox_text field wherever it is
        ' declared on the message box form.
        Return CStr(Get_(box, "msgbox_text"))
    End Function

    ''' <summary>The main window with one section of 2110101 selected, at 2569 term 1 of the first system.</summary>
    Private Shared Function PlanWithComputerProgramming() As FormClassSchedule
        ' Year 2569, the first education system and the first term are set before the section is
        ' added. The subject node, not its section, is left selected for the windows that work on
        ' the selected subject.
        Dim f = MainWindow()
        f.SpinEditYear.Value = 2569
        f.ComboBoxEdu.SelectedIndex = 0
        f.ComboBoxSem.SelectedIndex = 0
        f.addClassSection(NewSection("2110101", "COMPUTER PROGRAMMING", 1, 0, "09:30", "11:00"), f)
        f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(0)
        Return f
    End Function

    <Fact>
    Public Sub SearchRoomListsTheRoomsOfTheBuilding()
        OnUI(Sub()
                 Dim f = MainWindow()
                 Dim text As String = ""
                 WithDialogs(Sub() Call_(f, "SimpleButtonAddClass_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 ' With the first building chosen, checking the Search button
                                 ' opens the SearchRoom default instance. MyForm returns that same
                                 ' instance, so its browser can be read from here.
                                 Get_(d, "ComboBoxEditBuildingShortName").SelectedIndex = 0
                                 Get_(d, "CheckButtonSearch").Checked = True
                                 Dim browser As WebBrowser = Get_(MyForm("SearchRoom"), "WebBrowser1")
                                 ' Waits until the room list has loaded and the form's first flag
                                 ' is cleared. The text is copied before the AddClass dialog is
                                 ' closed without OK, and the asserts run after WithDialogs
                                 ' returns.
                                 WaitFor(Function() PageText(browser).Contains("305") AndAlso Not Get_(MyForm("SearchRoom"), "first"))
                                 text = PageText(browser)
                                 d.Close()
                             End Sub)
                 Assert.Contains("อาคารวิศวกรรม 1", text)
                 Assert.Contains("101", text)
                 Assert.Contains("ปฏิบัติการ", text)
             End Sub)
    End Sub

    <Fact>
    Public Sub TableWebImportsTheSectionsOfTheSelectedSubject()
        OnUI(Sub()
                 Dim f = PlanWithComputerProgramming()
                 ' Checking the button opens TableWeb. Loading is done only when web1Finished is
                 ' set, the window is visible and the expected teacher text appears in the page.
                 f.CheckButtonTable.Checked = True
                 Dim table = MyForm("TableWeb")
                 Dim browser As WebBrowser = Get_(table, "WebBrowser2")
                 Assert.True(WaitFor(Function() Get_(table, "web1Finished") AndAlso table.Visible AndAlso PageText(browser).Contains("SOMSRI K")))
                 ' Import first opens a dialog, which is confirmed with OK, and then a message
                 ' box, which is closed. shown(1) is that box, and its text must report the import
                 ' of 2110101.
                 Dim shown = WithDialogs(Sub() Call_(table, "SimpleButtonImport_Click", Nothing, EventArgs.Empty),
                                         Sub(d) PlanTests.OkButton(d).PerformClick(),
                                         Sub(box) box.Close())
                 Assert.Contains("นำเข้าวิชา 2110101 COMPUTER PROGRAMMING เรียบร้อย", MessageText(shown(1)))
                 f.CheckButtonTable.Checked = False
                 Dim lecture = f.getSection("2110101", 1)
                 ' Days count from 0 = Monday, so section 1 meets on Monday and Wednesday, and it
                 ' takes ENG3 as its building.
                 Assert.True(lecture.day(0) AndAlso lecture.day(2))
                 Assert.Equal("ENG3", lecture.building)
                 ' Section 2 meets Tuesday 13:00-14:30 and, on its second row, Thursday 13:00-16:00.
                 Dim withLab = f.getSection("2110101", 2)
                 ' Slot 1 is Tuesday and slot 3 is Thursday, so one imported section keeps a
                 ' different time on each row.
                 Assert.Equal("14:30", withLab.timePeriod(1).getTimeTo)
                 Assert.Equal("13:00-16:00", withLab.timePeriod(3).getTimeFrom & "-" & withLab.timePeriod(3).getTimeTo)
                 ' The Thursday row must also appear in the calendar as its own appointment for
                 ' section 2, recurring on Thursday.
                 Assert.Contains(f.SchedulerStorageSubject.Appointments, Function(a) a.Subject.EndsWith("ตอนเรียนที่ 2") AndAlso a.RecurrenceInfo.WeekDays = DevExpress.XtraScheduler.WeekDays.Thursday)
                 Assert.NotNull(f.getSection("2110101", 3))
             End Sub)
    End Sub

    <Fact>
    Public Sub MeltariaClassImportsTheCourseBrowsedTo()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.SpinEditYear.Value = 2569
                 ' Checked is set on the menu item before its Click handler is called directly,
                 ' which shows the MeltariaClass default instance.
                 f.ToolStripMenuItemTable.Checked = True
                 Call_(f, "ToolStripMenuItemTable_Click", Nothing, EventArgs.Empty)
                 Dim browse = MyForm("MeltariaClass")
                 Dim browser As WebBrowser = Get_(browse, "WebBrowser1")
                 ' The form stores the search frame's submit button once the page is ready, so a
                 ' non-null field means the search can be filled in.
                 Assert.True(WaitFor(Function() Get_(browse, "submitButton") IsNot Nothing))
                 Dim search = browser.Document.Window.Frames("cs_search").Document
                 search.GetElementById("courseno").SetAttribute("value", "2103")
                 CType(Get_(browse, "submitButton"), HtmlElement).InvokeMember("click")
                 Dim link As HtmlElement = Nothing
                 ' The result frame may not exist yet while it loads. Exceptions are swallowed so
                 ' that polling continues until the course link appears or 20 seconds pass.
                 Assert.True(WaitFor(Function()
                                         Try
                                             link = browser.Document.Window.Frames("cs_right").Document.GetElementsByTagName("a").Cast(Of HtmlElement)().FirstOrDefault(Function(a) a.InnerText = "2103106")
                                         Catch ex As Exception
                                         End Try
                                         Return link IsNot Nothing
                                     End Function))
                 link.InvokeMember("click")
                 ' The Import button becomes visible once the course page has loaded. Import is
                 ' then confirmed with OK, and its message box is closed.
                 Assert.True(WaitFor(Function() Get_(browse, "SimpleButtonImport").Visible))
                 WithDialogs(Sub() Call_(browse, "SimpleButtonImport_Click", Nothing, EventArgs.Empty),
                             Sub(d) PlanTests.OkButton(d).PerformClick(),
                             Sub(box) box.Close())
                 browse.Close()
                 ' Section 1 meets on Friday (4) and section 33 on Saturday (5). Section 33's
                 ' second row puts Sunday, slot 6, at 13:00.
                 Assert.True(f.getSection("2103106", 1).day(4))
                 Assert.True(f.getSection("2103106", 33).day(5))
                 ' Its second row meets on Sunday only.
                 Assert.Equal("13:00", f.getSection("2103106", 33).timePeriod(6).getTimeFrom)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportFromCodeMarksKnownAndUnknownCodesAndImportsTheKnown()
        ' The data file is read before it is changed, and the Finally block writes it back even
        ' when OnUI throws.
        Dim original = IO.File.ReadAllText(DataFile)
        Try
            ' A credit that the import cannot read as a number.
            IO.File.WriteAllText(DataFile, original.Replace("""ENGINEERING DRAWING"" credit=""3""", """ENGINEERING DRAWING"" credit=""3(3-0-6)"""))
            OnUI(Sub()
                     Dim f = MainWindow()
                     f.SpinEditYear.Value = 2569
                     Dim known, unknown, unread As Color, stuck As Boolean
                     ' The outer answers take the import dialog and then the settings dialog that
                     ' the first OK press opens. After that, seen.Count is 2, equal to the number
                     ' of answers, so the outer timer leaves later windows alone and the inner
                     ' WithDialogs answers the second settings dialog.
                     WithDialogs(Sub() Call_(f, "ToolStripMenuItemImportRegMeltaria_Click", Nothing, EventArgs.Empty),
                                 Sub(d)
                                     WaitFor(Function() Get_(d, "web1Finished"))
                                     Get_(d, "TextEditCode1").Text = "2301107"
                                     Get_(d, "TextEditCode2").Text = "9999999"
                                     ' The colours are read right after the codes are typed, so
                                     ' the check must colour each box as its text changes.
                                     known = Get_(d, "TextEditCode1").BackColor
                                     unknown = Get_(d, "TextEditCode2").BackColor
                                     Get_(d, "OK_Button").PerformClick()
                                     Get_(d, "TextEditCode3").Text = "2103106"
                                     ' If the second import still runs after 20 seconds, the
                                     ' rescue sets importFinished to end its wait and stuck
                                     ' becomes True. The test asserts that this never happens,
                                     ' even though the course's credit cannot be read.
                                     stuck = Rescued(20, Sub() WithDialogs(Sub() Get_(d, "OK_Button").PerformClick(), Sub(settings) PlanTests.OkButton(settings).PerformClick()),
                                                     Sub() Set_(d, "importFinished", True))
                                     unread = Get_(d, "TextEditCode3").BackColor
                                     Get_(d, "Cancel_Button").PerformClick()
                                 End Sub,
                                 Sub(settings) PlanTests.OkButton(settings).PerformClick())
                     ' The expected colours are pale yellow (255, 255, 153) for a known code and
                     ' red (255, 92, 92) for an unknown one. The unread course keeps the yellow.
                     Assert.Equal(Color.FromArgb(255, 255, 153), known)
                     Assert.Equal(Color.FromArgb(255, 92, 92), unknown)
                     ' The known course is imported as section 1 on Tuesday and section 2 on
                     ' Wednesday. Section 2's Friday row is slot 4.
                     Assert.True(f.getSection("2301107", 1).day(1))
                     Assert.True(f.getSection("2301107", 2).day(2))
                     ' Section 2's second row meets on Friday only.
                     Dim friday = f.getSection("2301107", 2).timePeriod(4)
                     Assert.Equal("13:00-15:00", friday.getTimeFrom & "-" & friday.getTimeTo)
                     ' The course whose page could not be read stays yellow, and the import ends.
                     Assert.False(stuck)
                     Assert.Equal(Color.FromArgb(255, 255, 153), unread)
                 End Sub)
        Finally
            IO.File.WriteAllText(DataFile, original)
        End Try
    End Sub

    <Fact>
    Public Sub LookAtReportsAChangeOfSeats()
        Dim data = DataFile
        Dim original = IO.File.ReadAllText(data)
        Try
            OnUI(Sub()
                     Dim f = PlanWithComputerProgramming()
                     ' A second subject is added so that the seat report has a section that must
                     ' not be mentioned.
                     f.addClassSection(NewSection("2301107", "CALCULUS I", 2, 0, "13:00", "14:30"), f)
                     f.CheckButtonLookAt.Checked = True
                     Dim look = MyForm("DialogLookAt")
                     Dim watch As Button = Get_(look, "OK_Button")
                     ' Opening DialogLookAt fills the first code yellow. Pressing the watch button
                     ' starts monitoring and turns it green (153, 255, 153).
                     Assert.Equal(Color.FromArgb(255, 255, 153), Get_(look, "TextEditCode1").BackColor)
                     watch.PerformClick()
                     Assert.Equal(Color.FromArgb(153, 255, 153), Get_(look, "TextEditCode1").BackColor)
                     ' Enrolment drops from 35 to 30 of 40 seats, so free seats go from 5 to 10:
                     ' an increase of 5, which is the number the report must state.
                     IO.File.WriteAllText(data, original.Replace("enrolled=""35"" seats=""40""", "enrolled=""30"" seats=""40"""))
                     ' Timer2 is due while the pass waits for the first course's page.
                     look.BeginInvoke(Sub() If CType(Get_(look, "Timer2"), Timer).Enabled Then Call_(look, "Timer2_Tick", Nothing, EventArgs.Empty))
                     ' One monitoring pass must show exactly one message box, which is closed.
                     Dim report = WithDialogs(Sub() Call_(look, "Timer1_Tick", Nothing, EventArgs.Empty), Sub(box) box.Close())
                     ' A course page without its table ends that course's wait.
                     IO.File.WriteAllText(data, original.Replace("<course code=""2110101""", "<course code=""2110109"""))
                     ' With 2110101 renamed in the data file, its page has no course table. The
                     ' pass must still finish within 20 seconds; otherwise pressing the button
                     ' stops monitoring and stuck turns True.
                     Dim stuck = Rescued(20, Sub() Call_(look, "Timer1_Tick", Nothing, EventArgs.Empty), Sub() watch.PerformClick())
                     ' Stop pressed during a pass ends the monitoring.
                     IO.File.WriteAllText(data, original)
                     ' The stop press is queued so that it runs while the pass is waiting. Timer1
                     ' must be disabled afterwards.
                     look.BeginInvoke(Sub() watch.PerformClick())
                     Call_(look, "Timer1_Tick", Nothing, EventArgs.Empty)
                     Dim monitoring = CType(Get_(look, "Timer1"), Timer).Enabled
                     ' If the button still shows its stop caption, monitoring is stopped before
                     ' the window closes.
                     If watch.Text = "หยุด" Then watch.PerformClick()
                     look.Close()
                     Assert.Contains("ตอนเรียนที่ 1 มีที่ว่างเพิ่มขึ้น 5 ที่", MessageText(report.Single()))
                     Assert.DoesNotContain("ตอนเรียนที่ 2", MessageText(report.Single()))
                     Assert.False(stuck)
                     Assert.False(monitoring)
                 End Sub)
        Finally
            IO.File.WriteAllText(data, original)
        End Try
    End Sub

    ''' <summary>Waits for the logged-in site's menu, follows its link with that text and returns the browser.</summary>
    Private Shared Function OpenRegMenu(ByVal reg As Form, ByVal linkText As String) As WebBrowser
        ' Polls the left menu frame for a link with exactly this text, swallowing errors while the
        ' frame loads. It then clicks the link and returns the browser for the caller to read the
        ' right frame.
        Dim browser As WebBrowser = Get_(reg, "WebBrowser1")
        Dim menu As HtmlElement = Nothing
        Assert.True(WaitFor(Function()
                                Try
                                    menu = browser.Document.Window.Frames("left").Document.GetElementsByTagName("a").Cast(Of HtmlElement)().FirstOrDefault(Function(a) a.InnerText = linkText)
                                Catch ex As Exception
                                End Try
                                Return menu IsNot Nothing
                            End Function))
        menu.InvokeMember("click")
        Return browser
    End Function

    <Fact>
    Public Sub RegMeltariaRefusesAWrongPasswordAndFillsTheAddCourseForm()
        OnUI(Sub()
                 Dim f = PlanWithComputerProgramming()
                 ' Checking the menu item and calling its handler opens RegMeltariaLogin.
                 f.ToolStripMenuItemRegMeltaria.Checked = True
                 Call_(f, "ToolStripMenuItemRegMeltaria_Click", Nothing, EventArgs.Empty)
                 Dim login = MyForm("RegMeltariaLogin")
                 Get_(login, "TextEditUsername").Text = "6530000021"
                 Get_(login, "TextEditPassword").Text = "wrong"
                 ' After the wrong password, the login window must become visible again. The
                 ' refusal box is closed, and Single requires exactly one.
                 Dim refused = WithDialogs(Sub()
                                               Call_(login, "OK_Click", Nothing, EventArgs.Empty)
                                               WaitFor(Function() login.Visible)
                                           End Sub, Sub(box) box.Close())
                 Assert.Contains("ไม่สามารถเข้าสู่ระบบได้", MessageText(refused.Single()))
                 ' No modal window is expected after the right password. Login opens RegMeltaria,
                 ' and the registration menu link loads the page where the Insert button appears.
                 Get_(login, "TextEditPassword").Text = "meltaria2569"
                 Call_(login, "OK_Click", Nothing, EventArgs.Empty)
                 Dim reg = MyForm("RegMeltaria")
                 Dim browser As WebBrowser = OpenRegMenu(reg, "ลงทะเบียนเรียน")
                 Assert.True(WaitFor(Function() Get_(reg, "SimpleButtonInsert").Visible))
                 Call_(reg, "SimpleButtonInsert_Click", Nothing, EventArgs.Empty)
                 ' The add-course form sits five frames deep. field reads an input's value
                 ' attribute by its name and throws if no such input exists.
                 Dim form = browser.Document.Window.Frames("right").Frames("courseinfo").Frames("course").Frames("course").Frames("courseinfo").Document
                 Dim field = Function(name As String) form.GetElementsByTagName("input").Cast(Of HtmlElement)().First(Function(x) x.Name = name).GetAttribute("value")
                 ' The plan's only subject goes into row 0 with its section 1, so row 1 stays
                 ' empty.
                 Assert.Equal("2110101", field("code0"))
                 Assert.Equal("1", field("from0"))
                 Assert.Equal("", field("code1"))
                 reg.Close()
                 Assert.True(WaitFor(Function() Not reg.Visible))
             End Sub)
    End Sub

    <Fact>
    Public Sub RegMeltariaFillsTheChangeSectionForm()
        Dim original = IO.File.ReadAllText(DataFile)
        ' The student is enrolled in 2110101 section 1, nine other courses and, in row 10, 2301107 section 2.
        Dim others = String.Concat(Enumerable.Range(1, 9).Select(Function(i) "<enrolled code=""299000" & i & """ section=""1"" />"))
        ' Nine rows with codes 2990001 to 2990009 are put before 2301107, so the student's
        ' enrolled rows run 0 to 10 with 2301107 last. The file is written before Try, so its
        ' restore only runs once OnUI has started.
        IO.File.WriteAllText(DataFile, original.Replace("<enrolled code=""2301107""", others & "<enrolled code=""2301107"""))
        Try
            OnUI(Sub()
                     Dim f = MainWindow()
                     f.SpinEditYear.Value = 2569
                     f.ComboBoxEdu.SelectedIndex = 0
                     f.ComboBoxSem.SelectedIndex = 0
                     ' 2110101 and 2301107 are planned in sections other than the enrolled ones,
                     ' and 2103106 is not enrolled at all.
                     f.addClassSection(NewSection("2110101", "COMPUTER PROGRAMMING", 2, 1, "13:00", "14:30"), f)
                     f.addClassSection(NewSection("2103106", "ENGINEERING DRAWING", 1, 4, "08:00", "11:00"), f)
                     f.addClassSection(NewSection("2301107", "CALCULUS I", 1, 1, "08:00", "09:30"), f)
                     f.ToolStripMenuItemRegMeltaria.Checked = True
                     Call_(f, "ToolStripMenuItemRegMeltaria_Click", Nothing, EventArgs.Empty)
                     Dim login = MyForm("RegMeltariaLogin")
                     Get_(login, "TextEditUsername").Text = "6530000021"
                     Get_(login, "TextEditPassword").Text = "meltaria2569"
                     Call_(login, "OK_Click", Nothing, EventArgs.Empty)
                     Dim reg = MyForm("RegMeltaria")
                     Dim browser As WebBrowser = OpenRegMenu(reg, "เพิ่ม/ลด/เปลี่ยนตอนเรียน")
                     Assert.True(WaitFor(Function() Get_(reg, "SimpleButtonInsert2").Visible))
                     Call_(reg, "SimpleButtonInsert2_Click", Nothing, EventArgs.Empty)
                     Dim form = browser.Document.Window.Frames("right").Frames("courseinfo").Frames("courseinfo").Document
                     ' form.All searches every element, not only input tags. Rows follow the
                     ' enrolment order: row 0 gets 2110101's planned section 2, a row of the nine
                     ' other courses stays empty, and row 10 gets 2301107's section 1.
                     Dim field = Function(name As String) form.All.Cast(Of HtmlElement)().First(Function(x) x.Name = name).GetAttribute("value")
                     Assert.Equal("2", field("changeSectionFrom0"))
                     Assert.Equal("", field("changeSectionFrom1"))
                     Assert.Equal("1", field("changeSectionFrom10"))
                     ' The course that is not enrolled goes into the first new-course row with its
                     ' section 1, and the next row stays empty.
                     Assert.Equal("2103106", field("new0"))
                     Assert.Equal("1", field("nchangeSectionFrom0"))
                     Assert.Equal("", field("new1"))
                     reg.Close()
                     Assert.True(WaitFor(Function() Not reg.Visible))
                 End Sub)
        Finally
            IO.File.WriteAllText(DataFile, original)
        End Try
    End Sub

    <Fact>
    Public Sub MapMeltariaShowsItsPage()
        OnUI(Sub()
                 Dim f = MainWindow()
                 ' The map window opens through its checked menu item, and the test waits until
                 ' its page shows the expected building name.
                 f.ToolStripMenuItemMap.Checked = True
                 Call_(f, "ToolStripMenuItemMap_Click", Nothing, EventArgs.Empty)
                 Dim map = MyForm("MapMeltaria")
                 Dim browser As WebBrowser = Get_(map, "WebBrowser1")
                 Assert.True(WaitFor(Function() PageText(browser).Contains("อาคารวิศวกรรม 3")))
                 map.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub UpdateFormOffersTheNewerVersion()
        ' The program compares with its own entry assembly's version, which is the test runner's here.
        Dim newer = New Version(Reflection.Assembly.GetEntryAssembly().GetName().Version.Major + 1, 0, 0).ToString()
        ' The data file is read first and written back in Finally. Its version is then made
        ' unreadable, which should end the check early.
        Dim original = IO.File.ReadAllText(DataFile)
        Try
            ' A version that cannot be read ends the check.
            IO.File.WriteAllText(DataFile, original.Replace("number=""3.0.0""", "number=""3.1 beta"""))
            Dim unread As String = ""
            ' The answer waits until the cancel button shows its close caption, then reads the
            ' download button's text, which must report that the check could not be done.
            OnUI(Sub() WithDialogs(Sub() Call_(MainWindow(), "ToolStripMenuItemUpdate_Click", Nothing, EventArgs.Empty),
                                   Sub(d)
                                       WaitFor(Function() Get_(d, "ButtonCancle").Text = "ปิด")
                                       unread = Get_(d, "ButtonDownload").Text
                                       d.Close()
                                   End Sub))
            Assert.Equal("ตรวจสอบไม่ได้", unread)
            ' The replacement version is one major above the entry assembly's. For example, an
            ' entry version 2.5 gives new Version(3, 0, 0), whose text is 3.0.0.
            IO.File.WriteAllText(DataFile, original.Replace("number=""1.1.0""", "number=""" & newer & """"))
            OnUI(Sub()
                     Dim f = MainWindow()
                     Dim offered As String = "", shown As Boolean
                     WithDialogs(Sub() Call_(f, "ToolStripMenuItemUpdate_Click", Nothing, EventArgs.Empty),
                                 Sub(d)
                                     ' Download is enabled once the newer version has been found.
                                     ' The label must show that version.
                                     WaitFor(Function() Get_(d, "ButtonDownload").Enabled)
                                     offered = Get_(d, "LabelNewVersion").Text
                                     Get_(d, "ButtonDownload").PerformClick()
                                     ' The download page shows in WebBrowser2, hidden when it was asked for: on the screen, inside the window.
                                     shown = WaitFor(Function() AllControls(Get_(d, "WebBrowser2")).Any(Function(c) c.Visible AndAlso c.Text.Contains("Class Schedule v" & newer) AndAlso
                                                         d.RectangleToScreen(d.ClientRectangle).Contains(c.PointToScreen(Point.Empty))))
                                     ' The download page must be shown inside the window on
                                     ' screen, and the dialog is closed whether or not it
                                     ' appeared.
                                     d.Close()
                                 End Sub)
                     Assert.Contains(newer, offered)
                     Assert.True(shown)
                 End Sub)
        Finally
            IO.File.WriteAllText(DataFile, original)
        End Try
    End Sub
End Class
