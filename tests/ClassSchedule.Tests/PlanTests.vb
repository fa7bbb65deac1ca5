Imports ClassSchedule
Imports DevExpress.XtraScheduler.Services

''' <summary>One plan, its editing and its three views.</summary>
<Collection("UI")>
Public Class PlanTests

    ''' <summary>Saves the main window's plan to a new .csd file and returns its path.</summary>
    Friend Shared Function SavePlan(ByVal f As FormClassSchedule) As String
        ' A fresh GUID name in the temp folder gives each call its own file. The path is written
        ' into the form's savePath field before the Save handler is invoked by reflection with no
        ' sender, so the handler already has its target, and the same path is returned for the
        ' caller to reopen.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csd")
        Set_(f, "savePath", path)
        Call_(f, "ToolStripMenuItemSave_Click", Nothing, EventArgs.Empty)
        Return path
    End Function

    ''' <summary>
    ''' Walks every nested control depth first and returns the first Button that has
    ''' DialogResult.OK, is named OK_Button or has the text OK. That covers both the program's
    ''' dialogs and the removal prompt the tests click through. First throws if the window has no
    ''' such button.
    ''' </summary>
    Friend Shared Function OkButton(ByVal dialog As Form) As Button
        Return AllControls(dialog).OfType(Of Button)().First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Name = "OK_Button" OrElse b.Text = "OK")
    End Function

    <Fact>
    Public Sub StartOpensThePlanGivenOnTheCommandLine()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 Dim path = SavePlan(f)
                 ' My.Application is reached through the generated MyProject type. Its
                 ' InternalCommandLine is set to a one-item collection holding the saved path, so
                 ' a window created after this sees that file as its command-line argument.
                 Dim app = GetType(FormClassSchedule).Assembly.GetType("ClassSchedule.My.MyProject").GetProperty("Application", Flags).GetValue(Nothing)
                 Set_(app, "InternalCommandLine", New ObjectModel.ReadOnlyCollection(Of String)({path}))
                 ' A second, non-default FormClassSchedule is created here so that its load runs
                 ' with the command line set above. The Using block disposes it once the check is
                 ' done.
                 Using started As New FormClassSchedule
                     started.Show()
                     ' A subject node's text is its code, a space and its name, so this shows that
                     ' the saved subject came back from the file.
                     Assert.Equal("2110101 แคลคูลัส", started.TreeViewSubject.Nodes(0).Text)
                     ' Cleared before End Using disposes the window, in the same way MainWindow
                     ' clears it on the default instance.
                     started.askToSave = False
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub AddClassBuildsTheSectionFromWhatIsTyped()
        OnUI(Sub()
                 Dim f = MainWindow()
                 Dim refused As String = Nothing
                 ' Fills every field of the AddClass dialog and presses OK. A section of Nothing
                 ' clears the spin edit's text instead of setting a value. Checking item 1 of the
                 ' day list is what later shows up as day(1) and timePeriod(1) on the section.
                 Dim fill = Sub(d As Form, section As Decimal?)
                                Get_(d, "MaskedTextBoxCode").Text = "2110101"
                                Get_(d, "TextBoxName").Text = "แคลคูลัส"
                                If section.HasValue Then Get_(d, "SpinEditSection").Value = section.Value Else Get_(d, "SpinEditSection").Text = ""
                                Get_(d, "RadioButtonRequire").Checked = True
                                CType(Get_(d, "CheckedListBoxDay"), CheckedListBox).SetItemChecked(1, True)
                                Get_(d, "TimeEditFrom").Time = CDate("08:00")
                                Get_(d, "TimeEditTo").Time = CDate("09:30")
                                Get_(d, "DateEditMid").DateTime = New Date(2024, 1, 15)
                                Get_(d, "TimeEditMidFrom").Time = CDate("09:00")
                                Get_(d, "TimeEditMidTo").Time = CDate("12:00")
                                OkButton(d).PerformClick()
                            End Sub
                 ' Two answers are given: the first takes the AddClass dialog, and the second
                 ' takes the next modal window, which is closed.
                 WithDialogs(Sub() Call_(f, "SimpleButtonAddClass_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 ' With an empty section the dialog is expected to stay open and
                                 ' show its refusal in LabelStatus. The label is read before the
                                 ' second fill, which types section 3 and is accepted.
                                 fill(d, Nothing)
                                 refused = Get_(d, "LabelStatus").Text
                                 fill(d, 3)
                             End Sub,
                             Sub(box) box.Close())
                 Assert.Equal("กรุณาใส่ตอนเรียนให้ถูกต้อง", refused)
                 ' The section is looked up by the code typed in and by section 3 from the
                 ' accepted fill. Day item 1 with 08:00 and 09:30 should land in slot 1.
                 Dim added = f.getSection("2110101", 3)
                 Assert.True(added.day(1))
                 Assert.Equal("08:00", added.timePeriod(1).getTimeFrom)
                 Assert.Equal("09:30", added.timePeriod(1).getTimeTo)
                 Assert.Equal(New Date(2024, 1, 15), added.dayMidterm)
                 ' After a section's building was shown, AddClass opened for a subject has none.
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 1, 2, "13:00", "14:00"), f)
                 Dim shown As String = Nothing
                 ' addClassSection leaves the new section's node selected, which the step below
                 ' relies on when it takes its Parent. The dialog opened from that section shows
                 ' that section's building, ENG3 as set by NewSection, and is closed without OK.
                 WithDialogs(Sub() Call_(f, "SimpleButtonAddClass_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 shown = Get_(d, "ComboBoxEditBuildingShortName").Text
                                 d.Close()
                             End Sub)
                 ' Selecting the subject node instead of a section. The dialog opened from here
                 ' should start with no building, and fill never sets one, so section 4 is saved
                 ' with an empty building.
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.SelectedNode.Parent
                 WithDialogs(Sub() Call_(f, "SimpleButtonAddClass_Click", Nothing, EventArgs.Empty), Sub(d) fill(d, 4))
                 Assert.Equal("ENG3", shown)
                 Assert.Equal("", f.getSection("2110101", 4).building)
             End Sub)
    End Sub

    <Fact>
    Public Sub EditClassChangesTheSelectedSection()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 ' Selects section 1, the first child of the only subject, so that Edit works on a
                 ' section and not on the subject.
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(0).Nodes(0)
                 WithDialogs(Sub() Call_(f, "ContextMenuTreeEdit_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 Get_(d, "SpinEditSection").Value = 5
                                 OkButton(d).PerformClick()
                             End Sub)
                 ' The section number is changed in place: afterwards 1 is gone and 5 exists,
                 ' instead of the subject holding both.
                 Dim edited = f.getSubject("2110101")
                 Assert.False(edited.hasSection(1))
                 Assert.True(edited.hasSection(5))
                 ' Moved to a subject that has a section 5 too, it asks first; No changes nothing.
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 5, 2, "13:00", "14:00"), f)
                 ' Section 5 of 2110101 is still the first child of the first node.
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(0).Nodes(0)
                 ' Typing 2110102 moves the section to a subject that already has section 5. The
                 ' OK press raises a question box, which the second answer closes while
                 ' PerformClick is still waiting. The edit dialog is then closed by hand, and both
                 ' sections must be unchanged.
                 WithDialogs(Sub() Call_(f, "ContextMenuTreeEdit_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 Get_(d, "MaskedTextBoxCode").Text = "2110102"
                                 OkButton(d).PerformClick()
                                 d.Close()
                             End Sub,
                             Sub(box) box.Close())
                 Assert.True(f.getSubject("2110101").hasSection(5))
                 Assert.Equal("ฟิสิกส์", f.getSection("2110102", 5).name)
             End Sub)
    End Sub

    <Fact>
    Public Sub RemovingTheLastSectionRemovesItsSubject()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 2, 2, "13:00", "14:00"), f)
                 ' Selects the only section of the second subject. The removal prompt is answered
                 ' through its OK button, and removing this last section must also remove 2110102,
                 ' which leaves one subject.
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(1).Nodes(0)
                 WithDialogs(Sub() Call_(f, "SimpleButtonRemove_Click", Nothing, EventArgs.Empty),
                             Sub(box) OkButton(box).PerformClick())
                 Assert.Equal(1, f.Semester.Count)
                 Assert.Equal("2110101", CType(f.Semester(0), Subject).code)
             End Sub)
    End Sub

    <Fact>
    Public Sub ClashesAreColoured()
        OnUI(Sub()
                 Dim f = MainWindow()
                 ' The first two sections overlap on Monday from 10:00 to 10:30 and share a
                 ' midterm date. The third starts at 11:00, exactly when the second ends, and has
                 ' no midterm.
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30", "15/1/2567"), f)
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 2, 0, "10:00", "11:00", "15/1/2567"), f)
                 f.addClassSection(NewSection("2110103", "เคมี", 1, 0, "11:00", "12:00"), f)
                 Dim tree = TreeText(f)
                 ' Both clashing subjects must show PaleTurquoise, and the third, which only
                 ' touches the second at 11:00, must not.
                 Assert.Contains("2110101 แคลคูลัส [PaleTurquoise]", tree)
                 Assert.Contains("2110102 ฟิสิกส์ [PaleTurquoise]", tree)
                 ' The tree text is split on CRLF and LF so that AppendLine's newline matches on
                 ' either platform. Exactly two section lines, those containing the section label,
                 ' must end in Violet.
                 Assert.Equal(2, tree.Split({vbCrLf, vbLf}, StringSplitOptions.None).Count(Function(l) l.Contains("ตอนเรียนที่") AndAlso l.EndsWith("[Violet]")))
                 Assert.DoesNotContain("2110103 เคมี [PaleTurquoise]", tree)
             End Sub)
    End Sub

    <Fact>
    Public Sub ThePlanShowsInTreeCalendarAndText()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 2, 2, "13:00", "14:00"), f)
                 Assert.Equal(2, f.TreeViewSubject.Nodes.Count)
                 ' Each section here meets on one day, so two sections give two appointments. The
                 ' memo view must name both subjects.
                 Dim appointments = f.SchedulerStorageSubject.Appointments
                 Assert.Equal(2, appointments.Count)
                 Assert.Contains("ฟิสิกส์", f.MemoEditSubject.Text)
                 Assert.Contains("แคลคูลัส", f.MemoEditSubject.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ARightClickInTheTextViewOpensTheFormsMenu()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.XtraTabControl.SelectedTabPage = f.XtraTabPageText
                 ' &H204 and &H205 are WM_RBUTTONDOWN and WM_RBUTTONUP, and wParam 2 is
                 ' MK_RBUTTON. lParam packs x into its low word and y into its high word: 10 + (10
                 ' << 16) = 655370, which is the point (10, 10).
                 Send(f.MemoEditSubject, &H204, 2, 10 + (10 << 16))
                 Send(f.MemoEditSubject, &H205, 0, 10 + (10 << 16))
                 Assert.True(f.ContextMenuStripText.Visible)
                 ' Clicking the menu's Add item must open exactly one modal window, which is
                 ' closed at once. Single fails on zero or more, and IsType checks that the window
                 ' is AddClass.
                 Dim shown = WithDialogs(Sub() f.ContextMenuTextAdd.PerformClick(), Sub(d) d.Close())
                 Assert.IsType(Of AddClass)(shown.Single())
             End Sub)
    End Sub

    <Fact>
    Public Sub UndoAndRedoRestoreThePlan()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 f.addClassSection(NewSection("2110102", "ฟิสิกส์", 2, 2, "13:00", "14:00"), f)
                 ' Two additions then one undo: the count goes from 2 to 1, and a redo takes it
                 ' back to 2.
                 Call_(f, "ToolStripMenuItemUndo_Click", Nothing, EventArgs.Empty)
                 Assert.Equal(1, f.Semester.Count)
                 Call_(f, "ToolStripMenuItemRedo_Click", Nothing, EventArgs.Empty)
                 Assert.Equal(2, f.Semester.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub UndoBringsBackASubjectRenamedInEditClass()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 ' The subject node is selected, not a section, so the code typed into Edit
                 ' renames the whole subject.
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(0)
                 WithDialogs(Sub() Call_(f, "ContextMenuTreeEdit_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 Get_(d, "MaskedTextBoxCode").Text = "2110199"
                                 OkButton(d).PerformClick()
                             End Sub)
                 Assert.StartsWith("2110199", f.TreeViewSubject.Nodes(0).Text)
                 ' The undo must bring back the old code on the same first node.
                 Call_(f, "ToolStripMenuItemUndo_Click", Nothing, EventArgs.Empty)
                 Assert.StartsWith("2110101", f.TreeViewSubject.Nodes(0).Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndPasteASubjectThroughTheClipboard()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 f.TreeViewSubject.SelectedNode = f.TreeViewSubject.Nodes(0)
                 ' Copying goes through the system clipboard, which needs the STA thread that OnUI
                 ' runs on. The plan now has changes, so askToSave is cleared again before New
                 ' empties it. Pasting into the empty plan must bring back section 1 of 2110101.
                 Call_(f, "ContextMenuTreeCopy_Click", Nothing, EventArgs.Empty)
                 f.askToSave = False
                 Call_(f, "ToolStripMenuItemNew_Click", Nothing, EventArgs.Empty)
                 Call_(f, "ContextMenuTreePaste_Click", Nothing, EventArgs.Empty)
                 Assert.NotNull(f.getSection("2110101", 1))
             End Sub)
    End Sub

    <Fact>
    Public Sub EducationTermAndYearAreSavedWithThePlan()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.ComboBoxEdu.SelectedIndex = 2
                 f.ComboBoxSem.SelectedIndex = 1
                 f.SpinEditYear.Value = 2570
                 ' Call_ matches the method by name and by zero arguments. The first three lines
                 ' of the saved text are the education index, the term index and the year, joined
                 ' with Environment.NewLine, for example 2, 1 and 2570.
                 Dim saved As String = Call_(f, "toStringSave")
                 Assert.StartsWith(String.Join(Environment.NewLine, "2", "1", "2570"), saved)
             End Sub)
    End Sub

    <Fact>
    Public Sub CalendarShowsThaiDaysAndSelectsTheTreeNode()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
                 ' The one-week calendar view is expected to switch the scheduler to the WorkWeek
                 ' view.
                 Call_(f, "ContextMenuCalViewWeekOne_Click", Nothing, EventArgs.Empty)
                 Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.WorkWeek, f.SchedulerControl.ActiveViewType)
                 Dim captions = CType(f.SchedulerControl.GetService(GetType(IHeaderCaptionService)), IHeaderCaptionService)
                 ' 15 January 2024 was a Monday, so a one-day interval starting then is a Monday
                 ' column. Its header caption must be Monday's Thai name.
                 Dim monday = New DevExpress.XtraScheduler.TimeInterval(New Date(2024, 1, 15), New Date(2024, 1, 16))
                 Assert.Equal("จันทร์", captions.GetDayColumnHeaderCaption(New DayHeader(monday)))
                 ' After switching to the calendar page, Refresh and DoEvents let the control
                 ' paint, which fills its private hits list of rectangles paired with
                 ' appointments.
                 f.XtraTabControl.SelectedTabPageIndex = 1
                 f.SchedulerControl.Refresh()
                 Application.DoEvents()
                 Dim hits = CType(Get_(f.SchedulerControl, "hits"), IEnumerable(Of KeyValuePair(Of Drawing.RectangleF, DevExpress.XtraScheduler.Appointment)))
                 Dim where = hits.First().Key
                 ' Presses the left button 2 pixels inside the top-left corner of the first
                 ' painted appointment. Clicking an appointment must select its section in the
                 ' tree, and the first two words of the selected node's text are the section label
                 ' and its number.
                 Call_(f.SchedulerControl, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(where.X + 2), CInt(where.Y + 2), 0))
                 Assert.Equal("ตอนเรียนที่ 1", String.Join(" ", f.TreeViewSubject.SelectedNode.Text.Split(" "c).Take(2)))
                 ' The tree page is selected again, matching the state MainWindow sets up.
                 f.XtraTabControl.SelectedTabPageIndex = 0
             End Sub)
    End Sub
End Class
