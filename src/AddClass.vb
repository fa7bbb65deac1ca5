' Runs a dialog for entering or editing a class section (course code, name, credit, section, exam
' dates and times, building, room, teacher and two weekly day/time sets) and passes the result to
' FormClassSchedule.addClassSection. Each ShowDialog overload reloads the building list from the
' database, resets every control with clearInput, and may pre-fill the form from a Section or
' Subject. Buildings can be added or removed here; those changes go to both the combo box and the
' BuildingTableAdapter. Opening the room search first runs a BackgroundWorker web check, whose
' completion handler sets canConnected before the search window is shown. Status messages go
' through setStatus and are cleared by TimerStatus.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Net

Public Class AddClass

#Region "Event Handler"
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' A double-click runs the same visibility refresh as a selection change, so the second
    ''' day/time row follows the first list's checks.
    ''' </summary>
    Private Sub CheckedListBoxDay_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBoxDay.MouseDoubleClick
        CheckedListBoxDay_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the second day list and its time pickers only when at least one day is checked in the
    ''' first list. With nothing checked, the whole second row stays hidden.
    ''' </summary>
    Private Sub CheckedListBoxDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBoxDay.SelectedIndexChanged
        If isNotChecked(CheckedListBoxDay) Then
            LabelDay2.Visible = False
            LabelTime2.Visible = False
            CheckedListBoxDay2.Visible = False
            LabelTo2.Visible = False
            TimeEditFrom2.Visible = False
            TimeEditTo2.Visible = False
        Else
            LabelDay2.Visible = True
            LabelTime2.Visible = True
            CheckedListBoxDay2.Visible = True
            LabelTo2.Visible = True
            TimeEditFrom2.Visible = True
            TimeEditTo2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Changing the check state here runs CheckButtonSearch_CheckedChanged, which opens or closes
    ''' the room search.
    ''' </summary>
    Public Sub setButtonRoom(ByVal check As Boolean)
        CheckButtonSearch.Checked = check
    End Sub


    ''' <summary>
    ''' When the selection is Nothing or not a Building, the late-bound FullName access throws. The
    ''' catch then puts the form in "new building" mode: the full name becomes editable, Add is
    ''' enabled, and Remove and search are disabled. The search button is enabled only for buildings
    ''' whose code is not blank.
    ''' </summary>
    Private Sub ComboBoxEditBuildingShortName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEditBuildingShortName.SelectedIndexChanged
        Try
            TextEditBuildingFullName.Properties.ReadOnly = True
            TextEditBuildingFullName.Text = ComboBoxEditBuildingShortName.SelectedItem.FullName
            If String.IsNullOrWhiteSpace(ComboBoxEditBuildingShortName.SelectedItem.code) Then
                CheckButtonSearch.Enabled = False
            Else
                CheckButtonSearch.Enabled = True
                SearchRoom.toBuilding(ComboBoxEditBuildingShortName.SelectedItem.code)
            End If
            SimpleButtonAddBuilding.Enabled = False
            SimpleButtonRemoveBuilding.Enabled = True
        Catch ex As Exception
            TextEditBuildingFullName.Properties.ReadOnly = False
            TextEditBuildingFullName.Text = ""
            SimpleButtonAddBuilding.Enabled = True
            SimpleButtonRemoveBuilding.Enabled = False
            CheckButtonSearch.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' A new building gets an empty code. When it is selected at the end, the SelectedIndexChanged
    ''' handler therefore leaves the search button disabled.
    ''' </summary>
    Private Sub SimpleButtonAddBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonAddBuilding.Click
        Dim newBuilding As Building
        ' Rejects an empty short name with a warning and a status message, and adds nothing.
        If String.Compare(ComboBoxEditBuildingShortName.Text, String.Empty) = 0 Then
            MessageBox.Show(Me, "กรุณาใส่ชื่อย่อตึกเรียน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("กรุณาใส่ชื่อย่อตึกเรียน")
            Exit Sub
        End If
        ' The item is added to the combo box before the database insert. If Insert throws, Finally
        ' still calls EndUpdate, but the item stays in the list.
        With ComboBoxEditBuildingShortName.Properties.Items
            .BeginUpdate()
            newBuilding = New Building(ComboBoxEditBuildingShortName.Text.Trim, TextEditBuildingFullName.Text.Trim, "")
            Try
                .Add(newBuilding)
                Me.BuildingTableAdapter.Insert(newBuilding.ShortName, newBuilding.FullName, newBuilding.Code)
            Finally
                .EndUpdate()
            End Try
            ComboBoxEditBuildingShortName.SelectedItem = newBuilding
        End With
        setStatus(String.Format("เพิ่มตึก {0} {1} เรียบร้อยแล้ว", newBuilding.ShortName, newBuilding.FullName))
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. The names are copied before removal because the selection moves
    ''' to index 0 afterwards, and the status text needs the removed building's names.
    ''' </summary>
    Private Sub SimpleButtonRemoveBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRemoveBuilding.Click
        Dim selectedBuilding As Building = ComboBoxEditBuildingShortName.SelectedItem
        If MessageBox.Show(Me, String.Format("ยืนยันการลบตึก {0} {1} หรือไม่", selectedBuilding.ShortName, selectedBuilding.FullName), "ยืนยัน", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
            Dim shortName As String = selectedBuilding.ShortName
            Dim fullName As String = TextEditBuildingFullName.Text
            With ComboBoxEditBuildingShortName.Properties.Items
                .BeginUpdate()
                Try
                    ' The first Delete argument is the combo position plus one. The remaining
                    ' arguments are the building's stored values.
                    Me.BuildingTableAdapter.Delete(ComboBoxEditBuildingShortName.SelectedIndex + 1, selectedBuilding.ShortName, selectedBuilding.FullName, selectedBuilding.Code)
                    .Remove(ComboBoxEditBuildingShortName.SelectedItem)
                Finally
                    .EndUpdate()
                End Try
                ComboBoxEditBuildingShortName.SelectedIndex = 0
            End With
            setStatus(String.Format("ลบตึก {0} {1} เรียบร้อยแล้ว", shortName, fullName))
        End If
    End Sub

    ''' <summary>
    ''' While the background check runs, the button is disabled. The loop pumps messages so the
    ''' worker's completion handler can run on the UI thread and set canConnected before it is read
    ''' below. Unchecking closes the search window.
    ''' </summary>
    Private Sub CheckButtonSearch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckButtonSearch.CheckedChanged
        If CheckButtonSearch.Checked Then
            CheckButtonSearch.Enabled = False
            Me.BackgroundWorkerCheckInternet.RunWorkerAsync("https://www.reg.meltaria.ac.th/")
            While Me.BackgroundWorkerCheckInternet.IsBusy = True
                Application.DoEvents()
            End While
            CheckButtonSearch.Enabled = True
            ' canConnected keeps its earlier value if the worker was cancelled or failed, since
            ' the completion handler exits without touching it.
            If canConnected Then
                SearchRoom.Show(Me, ComboBoxEditBuildingShortName.SelectedItem.code)
            End If
        Else
            SearchRoom.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when no item is checked, including when the list is empty. Returns False at the
    ''' first checked item.
    ''' </summary>
    Private Shared Function isNotChecked(ByVal checkedListBox As System.Windows.Forms.CheckedListBox) As Boolean
        Dim i As Integer
        For i = 0 To checkedListBox.Items.Count - 1
            If checkedListBox.GetItemChecked(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the building combo from the Building table. Each row's "Short Name", "Full Name"
    ''' and "Code" values are trimmed. Clear runs before BeginUpdate, so any selection is lost.
    ''' </summary>
    Private Sub AddBuilding()
        BuildingTableAdapter.Fill(BuildingDataSet.Building)
        Dim row As Object
        With ComboBoxEditBuildingShortName.Properties.Items
            .Clear()
            .BeginUpdate()
            Try
                For Each row In BuildingDataSet.Tables("Building").Rows
                    .Add(New Building(row.Item("Short Name").ToString.Trim, row.Item("Full Name").ToString.Trim, row.Item("Code").trim))
                Next
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Runs the visibility refresh at load, so the second day/time row starts hidden when nothing
    ''' is checked.
    ''' </summary>
    Private Sub AddClass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckedListBoxDay_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Validates in order: course code, then study plan (one of the two radio buttons), then a
    ''' non-zero section. The first failure shows a warning, sets the status and returns, leaving
    ''' the dialog open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If String.IsNullOrEmpty(MaskedTextBoxCode.Text) Then
            MessageBox.Show(Me, "กรุณาใส่รหัสวิชา", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("กรุณาใส่รหัสวิชา")
            Exit Sub
        End If
        If Not RadioButtonChoose.Checked AndAlso Not RadioButtonRequire.Checked Then
            MessageBox.Show(Me, "กรุณาเลือกแผนการเรียน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("กรุณาเลือกแผนการเรียน")
            Exit Sub
        End If
        If SpinEditSection.Value = 0 Then
            MessageBox.Show(Me, "กรุณาใส่ตอนเรียนให้ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("กรุณาใส่ตอนเรียนให้ถูกต้อง")
            Exit Sub
        End If
        Dim newSection As New Section
        With newSection
            .building = ComboBoxEditBuildingShortName.Text.Trim
            .floor = TextEditFloor.Text.Trim
            .room = TextEditRoom.Text.Trim
            .teacher = TextBoxTeacher.Text.Trim
            .code = MaskedTextBoxCode.Text.Trim
            .name = TextBoxName.Text.Trim
            .credit = Convert.ToInt32(SpinEditCredit.Value)
            .section = Convert.ToInt32(SpinEditSection.Value)
            .require = RadioButtonRequire.Checked
        End With
        Try
            ' Exam date and time are stored only when the date box has text. Otherwise the Section
            ' keeps its default values.
            If Not String.IsNullOrEmpty(DateEditMid.Text) Then
                newSection.dayMidterm = DateEditMid.DateTime.Date
                newSection.timeMidterm.setTime(Format(TimeEditMidFrom.Time, "HH:mm"), Format(TimeEditMidTo.Time, "HH:mm"))
            End If
            If Not String.IsNullOrEmpty(DateEditFinal.Text) Then
                newSection.dayFinal = DateEditFinal.DateTime.Date
                newSection.timeFinal.setTime(Format(TimeEditFinalFrom.Time, "HH:mm"), Format(TimeEditFinalTo.Time, "HH:mm"))
            End If
            ' Walks the seven day slots. A day checked in the first list takes the first time
            ' range for timePeriod. A day checked only in the second list takes the second range
            ' instead. Example: a day checked only in list 2 gets timePeriod from
            ' TimeEditFrom2/To2, and the following If then also sets timePeriod2 through addTime
            ' with the same range.
            For i As Integer = 0 To 6
                If CheckedListBoxDay.GetItemChecked(i) Then
                    newSection.day(i) = True
                    newSection.dayInput(i) = True
                    'เพิ่มและกำหนดเวลา
                    newSection.timePeriod(i).setTime(Format(TimeEditFrom.Time, "HH:mm"), Format(TimeEditTo.Time, "HH:mm"))
                ElseIf CheckedListBoxDay2.GetItemChecked(i) Then
                    newSection.day(i) = True
                    newSection.dayInput2(i) = True
                    'เพิ่มและกำหนดเวลา
                    newSection.timePeriod(i).setTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
                End If

                ' A day checked in both lists keeps its first range in timePeriod and gets the
                ' second range through addTime into timePeriod2.
                If CheckedListBoxDay2.GetItemChecked(i) Then
                    newSection.day(i) = True
                    newSection.dayInput2(i) = True
                    newSection.timePeriod2(i) = newSection.timePeriod(i).addTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
                End If
            Next
            ' timeInput and timeInput2 record the raw ranges entered for each list. An unused list
            ' gets a fresh RangeTime, so ShowDialog(owner, Section) can later restore the pickers
            ' from it.
            If Not isNotChecked(CheckedListBoxDay) Then
                newSection.timeInput.setTime(Format(TimeEditFrom.Time, "HH:mm"), Format(TimeEditTo.Time, "HH:mm"))
            Else
                newSection.timeInput = New RangeTime
            End If
            If Not isNotChecked(CheckedListBoxDay2) Then
                newSection.timeInput2.setTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
            Else
                newSection.timeInput2 = New RangeTime
            End If
        Catch ex As RangeTimeException
            MessageBox.Show(Me, "ใส่เวลาไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("ใส่เวลาไม่ถูกต้อง")
            Exit Sub
        End Try
        ' The dialog closes with OK only when the schedule form accepts the section. On rejection
        ' it stays open for correction.
        If FormClassSchedule.addClassSection(newSection, Me) Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reloading the buildings must come before clearInput, because clearInput clears the selection
    ''' that the reload would otherwise leave.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef owner As Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        AddBuilding()
        clearInput()
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Pre-fills the form from an existing Section. Exam dates equal to the default Date (the value
    ''' of CDate("00:00")) are treated as unset and shown as empty.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef owner As Windows.Forms.IWin32Window, ByRef sectionA As Section) As System.Windows.Forms.DialogResult
        AddBuilding()
        clearInput()

        MaskedTextBoxCode.Text = sectionA.code
        TextBoxName.Text = sectionA.name
        SpinEditCredit.Value = sectionA.credit
        SpinEditSection.Value = sectionA.section
        RadioButtonRequire.Checked = sectionA.require
        RadioButtonChoose.Checked = Not sectionA.require
        If sectionA.dayMidterm = CDate("00:00") Then
            DateEditMid.Text = String.Empty
        Else
            DateEditMid.DateTime = sectionA.dayMidterm
        End If
        If sectionA.dayFinal = CDate("00:00") Then
            DateEditFinal.Text = String.Empty
        Else
            DateEditFinal.DateTime = sectionA.dayFinal
        End If
        TimeEditMidFrom.Time = CDate(sectionA.timeMidterm.getTimeFrom)
        TimeEditMidTo.Time = CDate(sectionA.timeMidterm.getTimeTo)
        TimeEditFinalFrom.Time = CDate(sectionA.timeFinal.getTimeFrom)
        TimeEditFinalTo.Time = CDate(sectionA.timeFinal.getTimeTo)
        ' Building selection goes through selectBuilding. An unknown short name leaves nothing
        ' selected.
        selectBuilding(sectionA.building)
        TextEditFloor.Text = sectionA.floor
        TextEditRoom.Text = sectionA.room
        TextBoxTeacher.Text = sectionA.teacher
        TimeEditFrom.Time = CDate(sectionA.timeInput.getTimeFrom)
        TimeEditTo.Time = CDate(sectionA.timeInput.getTimeTo)
        TimeEditFrom2.Time = CDate(sectionA.timeInput2.getTimeFrom)
        TimeEditTo2.Time = CDate(sectionA.timeInput2.getTimeTo)
        ' Restores the checks from dayInput/dayInput2. These are the per-list flags
        ' OK_Button_Click writes, not the merged day flags.
        For i As Integer = 0 To 6
            CheckedListBoxDay.SetItemChecked(i, sectionA.dayInput(i))
            CheckedListBoxDay2.SetItemChecked(i, sectionA.dayInput2(i))
        Next
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Pre-fills only the subject-level fields. Section number, building, room, teacher and weekly
    ''' times keep the values set by clearInput.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef owner As Windows.Forms.IWin32Window, ByRef subjectA As Subject) As System.Windows.Forms.DialogResult
        AddBuilding()
        clearInput()

        MaskedTextBoxCode.Text = subjectA.code
        TextBoxName.Text = subjectA.name
        SpinEditCredit.Value = subjectA.credit
        RadioButtonRequire.Checked = subjectA.require
        RadioButtonChoose.Checked = Not subjectA.require
        If subjectA.dayMidterm = CDate("00:00") Then
            DateEditMid.Text = String.Empty
        Else
            DateEditMid.DateTime = subjectA.dayMidterm
        End If
        If subjectA.dayFinal = CDate("00:00") Then
            DateEditFinal.Text = String.Empty
        Else
            DateEditFinal.DateTime = subjectA.dayFinal
        End If
        TimeEditMidFrom.Time = CDate(subjectA.timeMidterm.getTimeFrom)
        TimeEditMidTo.Time = CDate(subjectA.timeMidterm.getTimeTo)
        TimeEditFinalFrom.Time = CDate(subjectA.timeFinal.getTimeFrom)
        TimeEditFinalTo.Time = CDate(subjectA.timeFinal.getTimeTo)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Resets every input to its blank state: credit 3, no plan chosen, empty dates, all times
    ''' 00:00, no building, no days checked, and an empty status.
    ''' </summary>
    Private Sub clearInput()
        MaskedTextBoxCode.Clear()
        TextBoxName.Text = String.Empty
        SpinEditCredit.Value = 3
        SpinEditSection.Text = String.Empty
        RadioButtonRequire.Checked = False
        RadioButtonChoose.Checked = False
        DateEditMid.Text = String.Empty
        DateEditFinal.Text = String.Empty
        TimeEditMidFrom.Time = CDate("00:00")
        TimeEditMidTo.Time = CDate("00:00")
        TimeEditFinalFrom.Time = CDate("00:00")
        TimeEditFinalTo.Time = CDate("00:00")
        ComboBoxEditBuildingShortName.SelectedIndex = -1
        TextEditBuildingFullName.Text = ""
        TextEditFloor.Text = String.Empty
        TextEditRoom.Text = String.Empty
        TextBoxTeacher.Text = String.Empty
        For i As Integer = 0 To 6
            CheckedListBoxDay.SetItemChecked(i, False)
            CheckedListBoxDay2.SetItemChecked(i, False)
        Next
        CheckedListBoxDay.ClearSelected()
        CheckedListBoxDay2.ClearSelected()
        TimeEditFrom.Time = CDate("00:00")
        TimeEditTo.Time = CDate("00:00")
        TimeEditFrom2.Time = CDate("00:00")
        TimeEditTo2.Time = CDate("00:00")
        LabelStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Compares each item's ToString text to the short name with String.Compare (case-sensitive).
    ''' Selects the first match, or sets SelectedIndex to -1 when nothing matches.
    ''' </summary>
    Private Sub selectBuilding(ByVal shortName As String)
        Dim building As Object
        For Each building In ComboBoxEditBuildingShortName.Properties.Items
            If String.Compare(building.ToString, shortName) = 0 Then
                ComboBoxEditBuildingShortName.SelectedItem = building
                Exit Sub
            End If
        Next
        ComboBoxEditBuildingShortName.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Restarting the timer gives each new message a full interval before TimerStatus_Tick clears
    ''' it.
    ''' </summary>
    Public Sub setStatus(ByVal status As String)
        TimerStatus.Stop()
        LabelStatus.Text = status
        TimerStatus.Start()
    End Sub

    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        LabelStatus.Text = ""
        TimerStatus.Stop()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and touches the UI only through ReportProgress. If the argument is
    ''' not a valid URI, a fixed address is used instead. Any exception from GetResponse, such as a
    ''' network error or an HTTP error status, yields False rather than an error result.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternet_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCheckInternet.DoWork
        BackgroundWorkerCheckInternet.ReportProgress(0, "กำลังตรวจสอบการเชื่อมต่อ...")

        'Determine whether there is a connection.
        Dim webRequest As Object
        Try
            webRequest = System.Net.WebRequest.Create(New Uri(e.Argument.ToString))
        Catch ex As Exception
            webRequest = System.Net.WebRequest.Create(New Uri("https://www.reg.meltaria.ac.th/"))
        End Try
        Try
            Dim webResponse As System.Net.WebResponse = webRequest.GetResponse()
            webResponse.Close()
            webRequest = Nothing
            e.Result = True
        Catch ex As Exception
            webRequest = Nothing
            e.Result = False
        End Try
    End Sub

    Private Sub BackgroundWorkerCheckInternet_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerCheckInternet.ProgressChanged
        LabelStatus.Text = e.UserState
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. On cancellation or error it returns without changing canConnected. A
    ''' False result shows an error dialog and a status message. A True result only clears the
    ''' status.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternet_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCheckInternet.RunWorkerCompleted
        If e.Cancelled Then
            Exit Sub
        End If
        If e.Error IsNot Nothing Then
            Exit Sub
        End If
        'Display whether a connection is present.
        If CBool(e.Result) Then
            canConnected = True
            setStatus("")
        Else
            canConnected = False
            MessageBox.Show(Me, "ไม่สามารถเชื่อมต่อระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
            setStatus("ไม่สามารถเชื่อมต่อระบบได้")
        End If
    End Sub

    ''' <summary>
    ''' Written only by the worker's completion handler and read by
    ''' CheckButtonSearch_CheckedChanged. Starts as False.
    ''' </summary>
    Private canConnected As Boolean
    
End Class
