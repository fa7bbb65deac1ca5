''' <summary>
''' Dialog that edits either a whole subject or one of its sections, and writes the result back into
''' FormClassSchedule's semester list and tree view. One of the ShowDialog overloads is the entry
''' point: each one reloads the building list from the database, resets every input, then fills the
''' controls from the object passed in; the section and subject overloads also set isSection, which
''' decides which branch OK_Button_Click takes. The building combo box selects existing Building
''' rows and also adds or deletes them through BuildingTableAdapter. A toggle button checks the
''' connection on a background worker before it opens SearchRoom for the chosen building's code, and
''' status messages go to LabelStatus until a timer clears them.
''' </summary>
Public Class EditClass
    ''' <summary>
    ''' Set by the section and subject ShowDialog overloads; OK_Button_Click reads it to decide
    ''' whether to build a new Section or to edit the selected Subject in place.
    ''' </summary>
    Dim isSection As Boolean
    ''' <summary>
    ''' Written only by BackgroundWorkerCheckInternet_RunWorkerCompleted and read by
    ''' CheckButtonSearch_CheckedChanged after it waits for the worker. On a cancelled or failed run
    ''' it keeps its previous value.
    ''' </summary>
    Dim canConnected As Boolean

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckedListBoxDay_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBoxDay.MouseDoubleClick
        ' A double-click re-runs the visibility check, so the second time slot follows the current
        ' check state even when no selection change was raised.
        CheckedListBoxDay_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub CheckedListBoxDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBoxDay.SelectedIndexChanged
        ' The second day list and its time range only appear once at least one day is checked in
        ' the first list. Clearing every first-list day hides them again, but their values stay as
        ' they are.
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
    Public Sub setButtonRoom(ByVal check As Boolean)
        ' Setting Checked raises CheckButtonSearch_CheckedChanged when the state changes, so this
        ' either starts the connection check and opens SearchRoom, or closes it.
        CheckButtonSearch.Checked = check
    End Sub
    Private Sub ComboBoxEditBuildingShortName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEditBuildingShortName.SelectedIndexChanged
        Try
            ' SelectedItem is late-bound, so when the typed text matches no list item SelectedItem
            ' is Nothing and reading FullName throws. Control then moves to the Catch branch,
            ' which turns the form into "add new building" mode.
            TextEditBuildingFullName.Properties.ReadOnly() = True
            TextEditBuildingFullName.Text = ComboBoxEditBuildingShortName.SelectedItem.FullName


            ' Buildings added from this form get an empty code (see
            ' SimpleButtonAddBuilding_Click), so their room search stays disabled. Only buildings
            ' loaded with a code can be searched.
            If String.IsNullOrWhiteSpace(ComboBoxEditBuildingShortName.SelectedItem.code) Then
                CheckButtonSearch.Enabled = False
            Else
                CheckButtonSearch.Enabled = True
                SearchRoom.toBuilding(ComboBoxEditBuildingShortName.SelectedItem.code)
            End If

            ' A matched building can only be removed, not added again. The Catch branch sets the
            ' opposite state.
            SimpleButtonAddBuilding.Enabled = False
            SimpleButtonRemoveBuilding.Enabled = True
        Catch ex As Exception
            TextEditBuildingFullName.Properties.ReadOnly() = False
            TextEditBuildingFullName.Text = ""

            SimpleButtonAddBuilding.Enabled = True
            SimpleButtonRemoveBuilding.Enabled = False
            CheckButtonSearch.Enabled = False
        End Try
    End Sub

    Private Sub SimpleButtonAddBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonAddBuilding.Click
        ' Only a completely empty combo text is rejected. The new Building takes the trimmed text.
        If String.Compare(ComboBoxEditBuildingShortName.Text, String.Empty, False) = 0 Then
            MessageBox.Show(Me, "กรุณาใส่ชื่อย่อตึกเรียน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            setStatus("กรุณาใส่ชื่อย่อตึกเรียน")
            Exit Sub
        End If
        With ComboBoxEditBuildingShortName.Properties.Items
            .BeginUpdate()
            Dim building As Building = New Building(ComboBoxEditBuildingShortName.Text.Trim, TextEditBuildingFullName.Text.Trim, "")
            Try
                ' The item is added to the list before the database insert. If Insert throws,
                ' EndUpdate still runs, but the item stays in the list.
                .Add(building)
                BuildingTableAdapter.Insert(building.ShortName, building.FullName, building.Code)
            Finally
                .EndUpdate()
            End Try
            ' Selecting the new item raises SelectedIndexChanged, which makes the full name
            ' read-only and switches the buttons to remove mode.
            ComboBoxEditBuildingShortName.SelectedItem = building
            setStatus(String.Format("เพิ่มตึก {0} {1} เรียบร้อยแล้ว", building.ShortName, building.FullName))
        End With
    End Sub

    Private Sub SimpleButtonRemoveBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRemoveBuilding.Click
        Dim building As Building = ComboBoxEditBuildingShortName.SelectedItem
        If MessageBox.Show(Me, String.Format("ยืนยันการลบตึก {0} {1} หรือไม่", building.ShortName, building.FullName), "ยืนยัน", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
            ' Short and full names are kept before the delete because the selection changes before
            ' the status message is built.
            Dim ShortName As String = building.ShortName
            Dim FullName As String = TextEditBuildingFullName.Text

            With ComboBoxEditBuildingShortName.Properties.Items
                .BeginUpdate()
                Try
                    ' The database key passed here is the combo position plus one, together with
                    ' the building's current values.
                    BuildingTableAdapter.Delete(ComboBoxEditBuildingShortName.SelectedIndex + 1, building.ShortName, building.FullName, building.Code)
                    .Remove(ComboBoxEditBuildingShortName.SelectedItem)
                Finally
                    .EndUpdate()
                End Try
                ' Moving back to the first item raises SelectedIndexChanged, which refreshes the
                ' full name and the button states.
                ComboBoxEditBuildingShortName.SelectedIndex = 0
            End With

            setStatus(String.Format("ลบตึก {0} {1} เรียบร้อยแล้ว", ShortName, FullName))
        End If
    End Sub

    Private Sub CheckButtonSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonSearch.CheckedChanged
        If CheckButtonSearch.Checked Then
            ' The button is disabled while the check runs so that it cannot be toggled a second
            ' time.
            CheckButtonSearch.Enabled = False
            BackgroundWorkerCheckInternet.RunWorkerAsync("https://www.reg.meltaria.ac.th/")

            ' Busy-wait that keeps pumping messages. The worker's ProgressChanged and
            ' RunWorkerCompleted handlers run on this UI thread, so DoEvents lets them execute,
            ' and canConnected is already updated when IsBusy turns false.
            While BackgroundWorkerCheckInternet.IsBusy
                Application.DoEvents()
            End While
            CheckButtonSearch.Enabled = True
            If canConnected Then
                SearchRoom.Show(Me, ComboBoxEditBuildingShortName.SelectedItem.code)
            End If
        Else
            ' Unchecking the button closes the search window without any connection check.
            SearchRoom.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when no item is checked. An empty list also counts as not checked.
    ''' </summary>
    Private Shared Function isNotChecked(ByVal checkedListBox As CheckedListBox) As Boolean
        For i As Integer = 0 To checkedListBox.Items.Count - 1
            If checkedListBox.GetItemChecked(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub AddBuilding()
        ' Refreshes the data set from the database before the combo box is rebuilt, so buildings
        ' added or deleted since the last open appear.
        Me.BuildingTableAdapter.Fill(Me.BuildingDataSet.Building)
        With ComboBoxEditBuildingShortName.Properties.Items
            ' Clear runs before BeginUpdate, so the list is empty before any rows are added back.
            .Clear()
            .BeginUpdate()
            Try
                For Each row As Object In Me.BuildingDataSet.Tables("Building").Rows
                    ' Each row becomes a Building with trimmed short name, full name and code. A
                    ' row whose Code is DBNull would fail on the late-bound Trim.
                    .Add(New Building(row.Item("Short Name").ToString.Trim, row.Item("Full Name").ToString.Trim, row.Item("Code").trim))
                Next
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    Private Sub EditClass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the second-slot visibility rule once the controls are filled, since the
        ' ShowDialog overloads set the day checks before the form loads.
        CheckedListBoxDay_SelectedIndexChanged(sender, e)
    End Sub

    Public Overloads Function ShowDialog(ByRef owner As IWin32Window) As System.Windows.Forms.DialogResult
        ' Reloads buildings and clears every input without filling any values. This overload does
        ' not set isSection.
        AddBuilding()
        clearInput()
        Return MyBase.ShowDialog(owner)
    End Function

    'Edit section
    Public Overloads Function ShowDialog(ByRef owner As IWin32Window, ByRef sectionA As Section) As System.Windows.Forms.DialogResult
        ' Reloading and clearing first ensures that values left over from an earlier edit never
        ' leak into this one.
        AddBuilding()
        clearInput()

        MaskedTextBoxCode.Text = sectionA.code
        TextBoxName.Text = sectionA.name
        SpinEditCredit.Value = sectionA.credit
        SpinEditSection.Value = sectionA.section
        RadioButtonRequire.Checked = sectionA.require
        RadioButtonChoose.Checked = Not sectionA.require

        ' "00:00" is the stored value for "no exam date"; it is shown as an empty date box, and
        ' OK_Button_Click treats an empty box as no exam.
        If sectionA.dayMidterm = "00:00" Then
            DateEditMid.Text = String.Empty
        Else
            DateEditMid.DateTime = sectionA.dayMidterm
        End If

        If sectionA.dayFinal = "00:00" Then
            DateEditFinal.Text = String.Empty
        Else
            DateEditFinal.DateTime = sectionA.dayFinal
        End If
        TimeEditMidFrom.Time = sectionA.timeMidterm.getTimeFrom
        TimeEditMidTo.Time = sectionA.timeMidterm.getTimeTo
        TimeEditFinalFrom.Time = sectionA.timeFinal.getTimeFrom
        TimeEditFinalTo.Time = sectionA.timeFinal.getTimeTo

        ' Matches the section's building by short name. If no building matches, the selection is
        ' cleared.
        selectBuilding(sectionA.building)
        TextEditFloor.Text = sectionA.floor
        TextEditRoom.Text = sectionA.room
        TextBoxTeacher.Text = sectionA.teacher

        TimeEditFrom.Time = sectionA.timeInput.getTimeFrom
        TimeEditTo.Time = sectionA.timeInput.getTimeTo

        ' Indexes 0 to 6 of dayInput line up with the seven items of CheckedListBoxDay. The same
        ' holds for dayInput2 and CheckedListBoxDay2.
        For day As Integer = 0 To 6
            CheckedListBoxDay.SetItemChecked(day, sectionA.dayInput(day))
        Next

        TimeEditFrom2.Time = sectionA.timeInput2.getTimeFrom
        TimeEditTo2.Time = sectionA.timeInput2.getTimeTo

        For day As Integer = 0 To 6
            CheckedListBoxDay2.SetItemChecked(day, sectionA.dayInput2(day))
        Next
        ' Makes OK_Button_Click build a replacement Section instead of editing the subject.
        isSection = True
        Return MyBase.ShowDialog(owner)
    End Function

    'Edit subject
    Public Overloads Function ShowDialog(ByRef owner As IWin32Window, ByRef subjectA As Subject) As DialogResult
        ' Subject editing fills only the shared fields. Building, room, teacher and day inputs
        ' stay cleared.
        AddBuilding()
        clearInput()

        MaskedTextBoxCode.Text = subjectA.code
        TextBoxName.Text = subjectA.name
        SpinEditCredit.Value = subjectA.credit
        RadioButtonRequire.Checked = subjectA.require
        RadioButtonChoose.Checked = Not subjectA.require

        If subjectA.dayMidterm = "00:00" Then
            DateEditMid.Text = String.Empty
        Else
            DateEditMid.DateTime = subjectA.dayMidterm
        End If

        If subjectA.dayFinal = "00:00" Then
            DateEditFinal.Text = String.Empty
        Else
            DateEditFinal.DateTime = subjectA.dayFinal
        End If
        TimeEditMidFrom.Time = subjectA.timeMidterm.getTimeFrom
        TimeEditMidTo.Time = subjectA.timeMidterm.getTimeTo
        TimeEditFinalFrom.Time = subjectA.timeFinal.getTimeFrom
        TimeEditFinalTo.Time = subjectA.timeFinal.getTimeTo
        isSection = False
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub clearInput()
        'input
        MaskedTextBoxCode.Clear()
        TextBoxName.Text = String.Empty
        ' A cleared form starts with 3 credits.
        SpinEditCredit.Value = 3
        SpinEditSection.Text = String.Empty
        RadioButtonRequire.Checked = False
        RadioButtonChoose.Checked = False

        'midterm
        DateEditMid.Text = String.Empty
        DateEditFinal.Text = String.Empty
        TimeEditMidFrom.Time = "00:00"
        TimeEditMidTo.Time = "00:00"
        TimeEditFinalFrom.Time = "00:00"
        TimeEditFinalTo.Time = "00:00"

        ' Index -1 raises SelectedIndexChanged with no selected item, which takes that handler's
        ' Catch path: the full name becomes editable and Add is enabled.
        ComboBoxEditBuildingShortName.SelectedIndex = -1
        TextEditBuildingFullName.Text = ""
        TextEditFloor.Text = String.Empty
        TextEditRoom.Text = String.Empty
        TextBoxTeacher.Text = String.Empty

        ' Unchecks all seven days in both lists. ClearSelected below also removes the highlighted
        ' item.
        For day As Integer = 0 To 6
            CheckedListBoxDay.SetItemChecked(day, False)
            CheckedListBoxDay2.SetItemChecked(day, False)
        Next
        CheckedListBoxDay.ClearSelected()
        CheckedListBoxDay2.ClearSelected()
        TimeEditFrom.Time = "00:00"
        TimeEditTo.Time = "00:00"
        TimeEditFrom2.Time = "00:00"
        TimeEditTo2.Time = "00:00"
        LabelStatus.Text = ""
    End Sub

    Private Sub selectBuilding(ByVal shortName As String)
        Dim building As Object
        For Each building In ComboBoxEditBuildingShortName.Properties.Items
            ' Case-sensitive match against each item's string form. The first match wins and ends
            ' the search.
            If String.Compare(building.ToString, shortName, False) = 0 Then
                ComboBoxEditBuildingShortName.SelectedItem = building
                Exit Sub
            End If
        Next
        ' No building matched, so the selection is cleared. The combo text then stays empty for
        ' OK_Button_Click to read.
        ComboBoxEditBuildingShortName.SelectedIndex = -1
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Set before any validation, so it stays True even when the click exits early on a
        ' validation error.
        FormClassSchedule.TreeViewDblClickHack.isEdit = True
        If isSection Then
            ' A section number of 0 is rejected; SpinEditSection is cleared to empty by
            ' clearInput, so it must be filled in before saving.
            If SpinEditSection.Value = 0 Then
                MessageBox.Show(Me, "กรุณาใส่ตอนเรียนให้ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("กรุณาใส่ตอนเรียนให้ถูกต้อง")
                Exit Sub
            End If
            ' A fresh Section is built from the inputs instead of changing the one in the tree.
            ' The old node is removed and this one is added in its place further down.
            Dim sectionA As Section = New Section
            Try
                With sectionA
                    .building = ComboBoxEditBuildingShortName.Text.Trim
                    .floor = TextEditFloor.Text
                    .room = TextEditRoom.Text.Trim
                    .teacher = TextBoxTeacher.Text.Trim

                    .section = SpinEditSection.Value
                    .code = MaskedTextBoxCode.Text.Trim
                    .name = TextBoxName.Text.Trim
                    .credit = SpinEditCredit.Value
                    .require = RadioButtonRequire.Checked

                    ' With an empty exam date box, the new Section keeps its default exam date and
                    ' time.
                    If Not String.IsNullOrEmpty(DateEditMid.Text) Then
                        .dayMidterm = DateEditMid.DateTime.Date
                        .timeMidterm.setTime(Format(TimeEditMidFrom.Time, "HH:mm"), Format(TimeEditMidTo.Time, "HH:mm"))
                    End If

                    If Not String.IsNullOrEmpty(DateEditFinal.Text) Then
                        .dayFinal = DateEditFinal.DateTime.Date
                        .timeFinal.setTime(Format(TimeEditFinalFrom.Time, "HH:mm"), Format(TimeEditFinalTo.Time, "HH:mm"))
                    End If

                    ' For each day, a check in the first list takes the first time range into
                    ' timePeriod, and a check only in the second list takes the second range. A
                    ' day checked in both keeps the first range in timePeriod and stores the
                    ' result of addTime with the second range in timePeriod2. Example: Monday
                    ' checked in both, with 09:00-10:30 first and 13:00-14:30 second, leaves
                    ' timePeriod(0) at 09:00-10:30.
                    For DayIndex As Integer = 0 To 6
                        If CheckedListBoxDay.GetItemChecked(DayIndex) Then
                            .day(DayIndex) = True
                            .dayInput(DayIndex) = True
                            .timePeriod(DayIndex).setTime(Format(TimeEditFrom.Time, "HH:mm"), Format(TimeEditTo.Time, "HH:mm"))
                        ElseIf CheckedListBoxDay2.GetItemChecked(DayIndex) Then
                            .day(DayIndex) = True
                            .dayInput2(DayIndex) = True
                            .timePeriod(DayIndex).setTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
                        End If

                        If CheckedListBoxDay2.GetItemChecked(DayIndex) Then
                            .day(DayIndex) = True
                            .dayInput2(DayIndex) = True
                            .timePeriod2(DayIndex) = sectionA.timePeriod(DayIndex).addTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
                        End If
                    Next

                    ' timeInput and timeInput2 store the range as typed, so the section ShowDialog
                    ' overload can refill the time boxes. An unused slot gets an empty RangeTime.
                    If Not isNotChecked(CheckedListBoxDay) Then
                        .timeInput.setTime(Format(TimeEditFrom.Time, "HH:mm"), Format(TimeEditTo.Time, "HH:mm"))
                    Else
                        .timeInput = New RangeTime
                    End If

                    If Not isNotChecked(CheckedListBoxDay2) Then
                        .timeInput2.setTime(Format(TimeEditFrom2.Time, "HH:mm"), Format(TimeEditTo2.Time, "HH:mm"))
                    Else
                        .timeInput2 = New RangeTime
                    End If
                End With

            Catch ex As RangeTimeException
                MessageBox.Show(Me, "ใส่เวลาไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("ใส่เวลาไม่ถูกต้อง")
                Exit Sub
            End Try

            If FormClassSchedule.hasSubject(sectionA.code) Then
                ' A conflict exists only when the subject already has a section with this number
                ' and that section is not the one being edited. Keeping the same number for the
                ' edited section goes straight to replacement.
                If FormClassSchedule.Semester(FormClassSchedule.indexOf(sectionA.code)).hasSection(sectionA.section) AndAlso FormClassSchedule.Semester(FormClassSchedule.indexOf(sectionA.code)).getSection(sectionA.section) IsNot FormClassSchedule.sectionAtTreeNode(FormClassSchedule.TreeViewSubject.SelectedNode.FullPath) Then
                    If MessageBox.Show(Me, String.Format("วิชา {0} มีตอนเรียนที่ {1} อยู่แล้ว{2}ต้องการแทนที่หรือไม่", FormClassSchedule.Semester(FormClassSchedule.indexOf(sectionA.code)), sectionA.section, vbNewLine), "ผิดพลาด", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' The undo snapshot is pushed before any removal, so one undo restores
                        ' both the edited and the overwritten section.
                        FormClassSchedule.pushStackUndo()
                        FormClassSchedule.removeAt(FormClassSchedule.TreeViewSubject.SelectedNode.FullPath)
                        ' The conflicting section is found through its tree node and removed by
                        ' path. It must go before addSection, so that the subject does not hold
                        ' two sections with the same number.
                        FormClassSchedule.removeAt(FormClassSchedule.getNode({FormClassSchedule.Semester(FormClassSchedule.indexOf(sectionA.code)).getSection(sectionA.section)})(0).FullPath)
                        FormClassSchedule.addSection(sectionA, Me)
                        FormClassSchedule.setStatus(String.Format("แทนที่วิชา {0} ตอนเรียนที่ {1} เรียบร้อย", FormClassSchedule.Semester(FormClassSchedule.indexOf(sectionA.code)), sectionA.section))
                    Else
                        ' Declining the replacement leaves the dialog open and changes nothing in
                        ' the schedule.
                        FormClassSchedule.LabelStatus.Text = ""
                        Exit Sub
                    End If
                Else
                    FormClassSchedule.pushStackUndo()
                    FormClassSchedule.removeAt(FormClassSchedule.TreeViewSubject.SelectedNode.FullPath)
                    FormClassSchedule.addSection(sectionA, Me)
                End If
            Else
                FormClassSchedule.pushStackUndo()
                FormClassSchedule.removeAt(FormClassSchedule.TreeViewSubject.SelectedNode.FullPath)
                FormClassSchedule.addSection(sectionA, Me)
            End If

            ' The tree is rebuilt and overlaps recoloured after every change, then the node of the
            ' new Section is selected so the user sees what was saved.
            FormClassSchedule.refreshTreeView()
            FormClassSchedule.colorOverlap()
            FormClassSchedule.setStatus("แก้ไขเรียบร้อย")

            Dim nodeS() As Object = FormClassSchedule.getNode({sectionA})
            If nodeS.Length > 0 Then
                FormClassSchedule.TreeViewSubject.SelectedNode = nodeS(0)
                FormClassSchedule.TreeViewSubject.SelectedNode.EnsureVisible()
                FormClassSchedule.TreeViewSubject.Focus()
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub
        Else
            ' Subjects need a code and a study plan choice. clearInput unchecks both radio
            ' buttons, so one must be picked explicitly.
            If String.IsNullOrEmpty(MaskedTextBoxCode.Text) Then
                MessageBox.Show(Me, "กรุณาใส่รหัสวิชา", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("กรุณาใส่รหัสวิชา")
                Exit Sub
            ElseIf (Not RadioButtonChoose.Checked) AndAlso (Not RadioButtonRequire.Checked) Then
                MessageBox.Show(Me, "กรุณาเลือกแผนการเรียน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("กรุณาเลือกแผนการเรียน")
                Exit Sub
            End If
            ' The subject behind the selected tree node is changed in place, so the tree's
            ' reference stays valid in the no-conflict path.
            Dim subjectA As Subject = FormClassSchedule.subjectAtTreeNode(FormClassSchedule.TreeViewSubject.SelectedNode.FullPath)

            Try
                ' Editing in place is allowed when the new code belongs to no subject, or equals
                ' this subject's own code. Otherwise another subject already uses the code, and
                ' the user chooses to merge, replace or cancel.
                If (Not FormClassSchedule.hasSubject(MaskedTextBoxCode.Text.Trim)) OrElse (String.Compare(subjectA.code, MaskedTextBoxCode.Text.Trim, False) = 0) Then
                    FormClassSchedule.pushStackUndo()
                    With subjectA
                        .code = MaskedTextBoxCode.Text.Trim
                        .name = TextBoxName.Text.Trim
                        .credit = SpinEditCredit.Value
                        .require = RadioButtonRequire.Checked

                        If Not String.IsNullOrEmpty(DateEditMid.Text) Then
                            .dayMidterm = DateEditMid.DateTime.Date
                            .timeMidterm.setTime(Format(TimeEditMidFrom.Time, "HH:mm"), Format(TimeEditMidTo.Time, "HH:mm"))
                        Else
                            ' Here the existing subject is changed, so empty date boxes must reset
                            ' the exam fields to the "00:00" marker and an empty RangeTime.
                            ' Otherwise the old exam would remain.
                            .dayMidterm = "00:00"
                            .timeMidterm = New RangeTime
                        End If

                        If Not String.IsNullOrEmpty(DateEditFinal.Text) Then
                            .dayFinal = DateEditFinal.DateTime.Date
                            .timeFinal.setTime(Format(TimeEditFinalFrom.Time, "HH:mm"), Format(TimeEditFinalTo.Time, "HH:mm"))
                        Else
                            .dayFinal = "00:00"
                            .timeFinal = New RangeTime
                        End If

                        ' Each section carries its own copy of the subject-level fields, so code,
                        ' name, credit, plan and exam data are pushed down to every section to
                        ' keep them matching.
                        For Each sectionB As Object In .section
                            With sectionB
                                .code = subjectA.code
                                .name = subjectA.name
                                .credit = subjectA.credit
                                .require = subjectA.require

                                .dayMidterm = subjectA.dayMidterm
                                .timeMidterm = subjectA.timeMidterm
                                .dayFinal = subjectA.dayFinal
                                .timefinal = subjectA.timeFinal
                            End With
                        Next
                    End With
                    FormClassSchedule.setStatus("แก้ไขเรียบร้อย")
                Else
                    Dim dlg As DialogResult
                    dlg = MessageBox.Show(Me, String.Format("รหัสวิชา {0} มีอยู่แล้ว{1}ต้องการผสานหรือไม่{2}{3}กด Yes เพื่อผสาน{4}กด No เพื่อแทนที่{5}กด Cancle เพื่อยกเลิก", MaskedTextBoxCode.Text.Trim, vbNewLine, vbNewLine, vbNewLine, vbNewLine, vbNewLine), "ผิดพลาด", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If dlg = DialogResult.Yes Then
                        ' The merged subject is built from the form values.
                        ' FormClassSchedule.mergeSubject then receives it together with both
                        ' subjects, and returns the section numbers that this loop removes from
                        ' the edited subject.
                        Dim mergedSubject As Subject = New Subject
                        With mergedSubject
                            .code = MaskedTextBoxCode.Text.Trim
                            .name = TextBoxName.Text.Trim
                            .credit = SpinEditCredit.Value
                            .require = RadioButtonRequire.Checked

                            If Not String.IsNullOrEmpty(DateEditMid.Text) Then
                                .dayMidterm = DateEditMid.DateTime.Date
                                .timeMidterm.setTime(Format(TimeEditMidFrom.Time, "HH:mm"), Format(TimeEditMidTo.Time, "HH:mm"))
                            Else
                                .dayMidterm = "00:00"
                                .timeMidterm = New RangeTime
                            End If

                            If Not String.IsNullOrEmpty(DateEditFinal.Text) Then
                                .dayFinal = DateEditFinal.DateTime.Date
                                .timeFinal.setTime(Format(TimeEditFinalFrom.Time, "HH:mm"), Format(TimeEditFinalTo.Time, "HH:mm"))
                            Else
                                .dayFinal = "00:00"
                                .timeFinal = New RangeTime
                            End If
                        End With

                        FormClassSchedule.pushStackUndo()
                        For Each sectionNumber As Object In FormClassSchedule.mergeSubject(mergedSubject, subjectA, FormClassSchedule.Semester(FormClassSchedule.indexOf(MaskedTextBoxCode.Text.Trim)))
                            subjectA.removeSection(sectionNumber)
                        Next

                        ' The edited subject is dropped from the semester only when none of its
                        ' sections remain. indexOf is called again for each RemoveAt, so the
                        ' earlier removal does not shift the second lookup.
                        If subjectA.section.Count = 0 Then
                            FormClassSchedule.Semester.RemoveAt(FormClassSchedule.indexOf(subjectA.code))
                        End If
                        ' The subject that held the target code is replaced by the merged subject.
                        ' subjectA is pointed at it, so the tree selection below finds the merged
                        ' subject.
                        FormClassSchedule.Semester.RemoveAt(FormClassSchedule.indexOf(MaskedTextBoxCode.Text.Trim))
                        subjectA = mergedSubject
                        FormClassSchedule.Semester.Add(subjectA)

                        FormClassSchedule.setStatus("ผสานเรียบร้อย")
                    ElseIf dlg = DialogResult.No Then
                        FormClassSchedule.pushStackUndo()
                        ' Replacing removes the other subject that has this code first. The edited
                        ' subject then takes over the code and shared fields, and is updated in
                        ' place like the no-conflict path.
                        FormClassSchedule.Semester.RemoveAt(FormClassSchedule.indexOf(MaskedTextBoxCode.Text.Trim))
                        With subjectA
                            .code = MaskedTextBoxCode.Text.Trim
                            .name = TextBoxName.Text.Trim
                            .credit = SpinEditCredit.Value
                            .require = RadioButtonRequire.Checked

                            If Not String.IsNullOrEmpty(DateEditMid.Text) Then
                                .dayMidterm = DateEditMid.DateTime.Date
                                .timeMidterm.setTime(Format(TimeEditMidFrom.Time, "HH:mm"), Format(TimeEditMidTo.Time, "HH:mm"))
                            Else
                                .dayMidterm = "00:00"
                                .timeMidterm = New RangeTime
                            End If

                            If Not String.IsNullOrEmpty(DateEditFinal.Text) Then
                                .dayFinal = DateEditFinal.DateTime.Date
                                .timeFinal.setTime(Format(TimeEditFinalFrom.Time, "HH:mm"), Format(TimeEditFinalTo.Time, "HH:mm"))
                            Else
                                .dayFinal = "00:00"
                                .timeFinal = New RangeTime
                            End If

                            For Each sectionB As Object In .section
                                With sectionB
                                    .code = subjectA.code
                                    .name = subjectA.name
                                    .credit = subjectA.credit
                                    .require = subjectA.require

                                    .dayMidterm = subjectA.dayMidterm
                                    .timeMidterm = subjectA.timeMidterm
                                    .dayFinal = subjectA.dayFinal
                                    .timefinal = subjectA.timeFinal
                                End With
                            Next
                        End With

                        FormClassSchedule.setStatus(String.Format("แทนที่วิชา {0} เรียบร้อย", MaskedTextBoxCode.Text.Trim))
                    Else
                        ' Cancel leaves the schedule and the dialog as they were.
                        FormClassSchedule.LabelStatus.Text = ""
                        Exit Sub
                    End If
                End If

            Catch ex As RangeTimeException
                MessageBox.Show(Me, "ใส่เวลาไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("ใส่เวลาไม่ถูกต้อง")
                Exit Sub
            End Try

            FormClassSchedule.refreshTreeView()
            FormClassSchedule.colorOverlap()
            Dim nodeS() As Object = FormClassSchedule.getNode({subjectA})
            If nodeS.Length > 0 Then
                FormClassSchedule.TreeViewSubject.SelectedNode = nodeS(0)
                FormClassSchedule.TreeViewSubject.SelectedNode.EnsureVisible()
                FormClassSchedule.TreeViewSubject.Focus()
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub
        End If
    End Sub

    Public Sub setStatus(ByVal status As String)
        ' Restarting the timer gives each message a full interval before TimerStatus_Tick clears
        ' it, even if an earlier message was still showing.
        TimerStatus.Stop()
        LabelStatus.Text = status
        TimerStatus.Start()
    End Sub

    ''' <summary>
    ''' The timer is one-shot: it clears the status and stops until setStatus starts it again.
    ''' </summary>
    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        LabelStatus.Text = ""
        TimerStatus.Stop()
    End Sub

    Private Sub BackgroundWorkerCheckInternet_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCheckInternet.DoWork
        ' This status text reaches LabelStatus through
        ' BackgroundWorkerCheckInternet_ProgressChanged, on the UI thread.
        BackgroundWorkerCheckInternet.ReportProgress(0, "กำลังตรวจสอบการเชื่อมต่อ...")

        Dim webRequest
        Try
            ' The address comes from RunWorkerAsync's argument. If it cannot be parsed as a Uri,
            ' the fixed address in the Catch is used instead.
            webRequest = System.Net.WebRequest.Create(New Uri(e.Argument.ToString))
        Catch ex As Exception
            webRequest = System.Net.WebRequest.Create(New Uri("https://www.reg.meltaria.ac.th/"))
        End Try
        Try
            ' Any response counts as connected and is closed at once. Any exception, whether from
            ' the network, a timeout or an HTTP error, sets the result to False.
            Dim webResponse As System.Net.WebResponse = webRequest.GetResponse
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

    Private Sub BackgroundWorkerCheckInternet_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCheckInternet.RunWorkerCompleted
        ' A cancelled run, or one that threw outside DoWork's own handlers, leaves canConnected
        ' unchanged.
        If e.Cancelled Then
            Exit Sub
        Else
            If e.Error Is Nothing Then
                If CBool(e.Result) Then
                    canConnected = True
                    ' An empty status on success clears the progress text that DoWork reported.
                    setStatus("")
                Else
                    canConnected = False
                    MessageBox.Show(Me, "ไม่สามารถเชื่อมต่อระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    setStatus("ไม่สามารถเชื่อมต่อระบบได้")
                End If
            End If
        End If
    End Sub
End Class
