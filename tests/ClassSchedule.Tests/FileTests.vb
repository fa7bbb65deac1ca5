Imports ClassSchedule

''' <summary>Plan files, import, exports and print preview.</summary>
<Collection("UI")>
Public Class FileTests

    ''' <summary>Answers a Windows Forms file dialog as a user typing the path and pressing its button.</summary>
    Private Shared Function Choose(ByVal dialog As FileDialog, ByVal path As String) As Action(Of Form)
        ' The returned handler fills the dialog's private file-name box and clicks its private
        ' open/save button, both reached through Get_ by field name, so the dialog ends as if a
        ' user had typed the path and confirmed it.
        Return Sub(form)
                   CType(Get_(dialog, "fileNameComboBox"), ComboBox).Text = path
                   CType(Get_(dialog, "openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    Private Shared Function NewPath(ByVal extension As String) As String
        ' A GUID in "N" form is 32 hex digits with no dashes, so each call yields a new file name
        ' in the temp folder and no test reuses another's file.
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    Private Shared Function TwoSubjects() As FormClassSchedule
        ' Two sections with different weekdays and times give the save, export and calendar tests
        ' two distinct meetings to find in their output.
        Dim f = MainWindow()
        f.addClassSection(NewSection("2110101", "แคลคูลัส", 1, 0, "09:00", "10:30"), f)
        f.addClassSection(NewSection("2110102", "ฟิสิกส์", 2, 2, "13:00", "14:00"), f)
        Return f
    End Function

    <Fact>
    Public Sub SaveAsNewAndOpenBringTheSamePlanBack()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 Dim path = NewPath(".csd")
                 ' The plan's save text before the round trip is kept, so after New and Open the
                 ' whole plan can be compared rather than counted.
                 Dim before As String = Call_(f, "toStringSave")
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemSaveAs_Click", Nothing, EventArgs.Empty), Choose(f.SaveFileDialog, path))
                 ' The saved file must not hold the first subject's name as plain text, which
                 ' shows that the plan is not written as readable text.
                 Assert.DoesNotContain("แคลคูลัส", IO.File.ReadAllText(path))
                 Call_(f, "ToolStripMenuItemNew_Click", Nothing, EventArgs.Empty)
                 Assert.Equal(0, f.Semester.Count)
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemOpen_Click", Nothing, EventArgs.Empty), Choose(f.OpenFileDialog, path))
                 Assert.Equal(before, Call_(f, "toStringSave"))
                 ' Saving over a file another program holds fails, and the plan stays unsaved.
                 f.SpinEditYear.Value = 2570
                 ' The year changed just above makes the plan unsaved, so Save has something to
                 ' write. The exclusive lock makes that write fail, and the one message box it
                 ' raises is closed.
                 Dim failed As List(Of Form)
                 Using locked As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                     failed = WithDialogs(Sub() Call_(f, "ToolStripMenuItemSave_Click", Nothing, EventArgs.Empty), Sub(box) box.Close())
                 End Using
                 ' Exactly one dialog is expected, and the plan must still ask to be saved with no
                 ' success status, so a failed write leaves the plan marked as changed.
                 Assert.Single(failed)
                 Assert.True(f.askToSave)
                 Assert.NotEqual("บันทึกเรียบร้อย", f.LabelStatus.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ADamagedPlanDroppedOnTheWindowIsRefused()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 f.askToSave = False
                 Dim path = NewPath(".csd")
                 IO.File.WriteAllText(path, "not a plan")
                 ' The drag data carries only the dropped path, with zero key state and position,
                 ' which is what the form's drop handler receives from a real drop.
                 Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Link)
                 WithDialogs(Sub() Call_(f, "FormClassSchedule_DragDrop", f, drop), Sub(box) box.Close())
                 Assert.Equal("ไฟล์ไม่ถูกต้อง", f.LabelStatus.Text)
                 ' A refused file leaves both sections in place, so nothing of the open plan is
                 ' lost.
                 Assert.Equal(2, f.Semester.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportAddsTheSectionsOfAnotherPlan()
        OnUI(Sub()
                 Dim f = MainWindow()
                 f.addClassSection(NewSection("2110300", "เคมี", 1, 4, "08:00", "09:00"), f)
                 ' The other plan holds one section, so importing it into the two-section plan
                 ' should give three.
                 Dim other = PlanTests.SavePlan(f)
                 Dim f2 = TwoSubjects()
                 WithDialogs(Sub() Call_(f2, "ToolStripMenuItemImportCSD_Click", Nothing, EventArgs.Empty), Choose(f2.OpenFileDialog, other))
                 Assert.Equal(3, f2.Semester.Count)
                 ' A count of three after the later drop on the tab control holds only if Undo
                 ' first took the import back to two, so the test checks both steps.
                 Call_(f2, "ToolStripMenuItemUndo_Click", Nothing, EventArgs.Empty)
                 Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {other}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Link)
                 Call_(f2, "XtraTabControl_DragDrop", f2.XtraTabControl, drop)
                 Assert.Equal(3, f2.Semester.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExportTextWritesTheTree()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 Dim path = NewPath(".txt")
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemExportText_Click", Nothing, EventArgs.Empty), Choose(f.SaveFileDialogExportText, path))
                 Dim text = IO.File.ReadAllText(path)
                 Assert.Contains("2110101 แคลคูลัส", text)
                 Assert.Contains("ตอนเรียนที่ 2", text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExportPdfAndImageWriteTheViewShown()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 Dim pdf = NewPath(".pdf")
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemExportPDF_Click", Nothing, EventArgs.Empty), Choose(f.SaveFileDialogExportPDF, pdf))
                 Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf))
                 ' The image is exported with the second tab selected, and the first tab is
                 ' selected again afterwards so that later work starts from the usual view.
                 f.XtraTabControl.SelectedTabPageIndex = 1
                 Dim png = NewPath(".png")
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemExportImage_Click", Nothing, EventArgs.Empty), Choose(f.SaveFileDialogExportImage, png))
                 f.XtraTabControl.SelectedTabPageIndex = 0
                 Using image = Drawing.Image.FromFile(png)
                     Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, image.RawFormat.Guid)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub ExportICalendarWritesOneWeeklyEventAMeeting()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 Dim path = NewPath(".ics")
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemExportICalendar_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 ' The range starts on the second meeting's weekday, so that
                                 ' meeting begins on the start date itself. The first meeting's
                                 ' weekday has already passed, so it begins the following week.
                                 Get_(d, "DateEditStart").DateTime = New Date(2024, 1, 10)
                                 Get_(d, "DateEditEnd").DateTime = New Date(2024, 4, 26)
                                 PlanTests.OkButton(d).PerformClick()
                             End Sub,
                             Choose(f.SaveFileDialogExportiCalendar, path))
                 Dim ics = IO.File.ReadAllText(path)
                 ' Splitting on the marker yields one more piece than there are events, so
                 ' subtracting one counts the events.
                 Assert.Equal(2, ics.Split({"BEGIN:VEVENT"}, StringSplitOptions.None).Length - 1)
                 Assert.Contains("DTSTART:20240115T090000", ics)
                 Assert.Contains("DTSTART:20240110T130000", ics)
                 Assert.Contains("RRULE:FREQ=WEEKLY;UNTIL=20240426T235959", ics)
                 Assert.Equal("ส่งออกเรียบร้อย", f.LabelStatus.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsThePlan()
        OnUI(Sub()
                 Dim f = TwoSubjects()
                 ' The preview is closed as soon as it appears, and it must be the only form
                 ' shown, and a PrintPreviewDialog.
                 Dim shown = WithDialogs(Sub() Call_(f, "ToolStripMenuItemPreview_Click", Nothing, EventArgs.Empty), Sub(preview) preview.Close())
                 Assert.IsType(Of PrintPreviewDialog)(shown.Single())
             End Sub)
    End Sub
End Class
