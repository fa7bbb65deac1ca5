Imports ClassSchedule

''' <summary>The building list, the student ID window and the about box.</summary>
<Collection("UI")>
Public Class WindowTests

    ''' <summary>
    ''' Reads the stored building list from Building.txt next to the program's assembly, so the test
    ''' can check what the window wrote to disk after each button click.
    ''' </summary>
    Private Shared Function BuildingFile() As String
        Return IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(FormClassSchedule).Assembly.Location), "Building.txt"))
    End Function

    ''' <summary>
    ''' Drives the add-class dialog: search must be enabled only for a building that has a code,
    ''' then a building is added, removed, and refused, with the file read after each step.
    ''' </summary>
    <Fact>
    Public Sub BuildingsAreAddedAndRemovedInTheStoredList()
        OnUI(Sub()
                 Dim f = MainWindow()
                 Dim searchWithCode, searchWithoutCode As Boolean
                 Dim added, removed, refused As String
                 ' The click handler is called directly by name; the remaining lambdas take the
                 ' add-class dialog, a confirmation accepted through its OK button, and a warning
                 ' that is just closed.
                 WithDialogs(Sub() Call_(f, "SimpleButtonAddClass_Click", Nothing, EventArgs.Empty),
                             Sub(d)
                                 Dim buildings = CType(Get_(d, "ComboBoxEditBuildingShortName"), ComboBox)
                                 ' List.FindIndex returns -1 when no building matches, and an
                                 ' index of -1 leaves the combo box with no selection.
                                 buildings.SelectedIndex = buildings.Items.Cast(Of Building)().ToList().FindIndex(Function(b) b.Code <> "")
                                 searchWithCode = Get_(d, "CheckButtonSearch").Enabled
                                 buildings.SelectedIndex = buildings.Items.Cast(Of Building)().ToList().FindIndex(Function(b) b.Code = "")
                                 searchWithoutCode = Get_(d, "CheckButtonSearch").Enabled
                                 ' A new short name typed (WM_CHAR) over the chosen building makes a new one.
                                 buildings.SelectAll()
                                 ' SelectAll first makes the typed characters replace the chosen
                                 ' name rather than append to it; sending them as messages makes
                                 ' the combo box treat them as real typing.
                                 For Each c In "NEWB" : Send(buildings, &H102, AscW(c), 0) : Next
                                 Get_(d, "TextEditBuildingFullName").Text = "อาคารใหม่"
                                 CType(Get_(d, "SimpleButtonAddBuilding"), Button).PerformClick()
                                 added = BuildingFile()
                                 ' Remove acts on the building that is still shown, so the stored
                                 ' list should lose NEWB again.
                                 CType(Get_(d, "SimpleButtonRemoveBuilding"), Button).PerformClick()
                                 removed = BuildingFile()
                                 ' Clearing both the index and the text leaves no short name, so
                                 ' Add is refused and LabelStatus shows the message checked below
                                 ' instead of the file changing.
                                 buildings.SelectedIndex = -1
                                 buildings.Text = ""
                                 CType(Get_(d, "SimpleButtonAddBuilding"), Button).PerformClick()
                                 refused = Get_(d, "LabelStatus").Text
                                 d.Close()
                             End Sub,
                             Sub(confirm) PlanTests.OkButton(confirm).PerformClick(),
                             Sub(warning) warning.Close())
                 Assert.True(searchWithCode)
                 Assert.False(searchWithoutCode)
                 ' A stored line holds the short name and the full name separated by a tab.
                 Assert.Contains("NEWB" & vbTab & "อาคารใหม่", added)
                 Assert.DoesNotContain("NEWB", removed)
                 Assert.Equal("กรุณาใส่ชื่อย่อตึกเรียน", refused)
             End Sub)
    End Sub

    <Fact>
    Public Sub StudentIdWindowOpensAndClosesFromTheHelpMenu()
        OnUI(Sub()
                 Dim f = MainWindow()
                 ' The same menu item toggles the window: the first click shows it and the second
                 ' hides it.
                 f.ToolStripMenuItemIDMeltaria.PerformClick()
                 Dim window = MyForm("CheckID")
                 Assert.True(window.Visible)
                 Assert.Equal("รหัสนิสิต", window.Text)
                 f.ToolStripMenuItemIDMeltaria.PerformClick()
                 Assert.False(window.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTheVersion()
        OnUI(Sub()
                 Dim f = MainWindow()
                 Dim version As String = Nothing
                 ' The version label is read before the about box is closed.
                 WithDialogs(Sub() Call_(f, "ToolStripMenuItemAbout_Click", Nothing, EventArgs.Empty),
                             Sub(about)
                                 version = Get_(about, "LabelVersion").Text
                                 about.Close()
                             End Sub)
                 ' My.Application.Info describes the started program, here the test runner.
                 Dim app = GetType(FormClassSchedule).Assembly.GetType("ClassSchedule.My.MyProject").GetProperty("Application", Flags).GetValue(Nothing)
                 ' Contains rather than Equal lets the label carry other text around the version
                 ' number.
                 Assert.Contains(app.Info.Version.ToString(), version)
             End Sub)
    End Sub
End Class
