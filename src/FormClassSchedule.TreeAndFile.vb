' Keeps the semester plan in a tree view and a weekly scheduler, and writes it to and reads it
' from an encrypted text file. refreshTreeView rebuilds both views from Semester and records every
' Subject and Section with its new TreeNode in nodeTreeView. getNode, colorOverlap and the
' reselection after a delete find nodes in that list by reference, so they only see nodes from the
' latest rebuild. Nodes are mapped back to data through their FullPath text: removeAt,
' sectionAtTreeNode and subjectAtTreeNode take the first word of the subject part as the code and
' the second word of the section part as the section number. askToSave is set by every rebuild and
' cleared only after a successful save, an open or a new plan, and the open and new handlers check
' it before discarding the plan.
Imports System.IO
Imports System.Text
Imports System.Globalization

Partial Public Class FormClassSchedule
    Inherits System.Windows.Forms.Form

#Region "overlap"
    ''' <summary>
    ''' Two subjects clash only when their midterms share a calendar date and overlapping times, or
    ''' their finals do; one subject's midterm is never compared with another's final.
    ''' </summary>
    Private Shared Function isOverlapExam(ByVal subA As Object, ByVal subB As Object) As Boolean
        If subA.dayMidterm.Date = subB.dayMidterm.Date AndAlso
           subA.timeMidterm.isOverlap(subB.timeMidterm) Then
            Return True
        End If
        If subA.dayFinal.Date = subB.dayFinal.Date AndAlso
           subA.timeFinal.isOverlap(subB.timeFinal) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Each unordered pair is tested once because the inner index starts past the outer one, so
    ''' three subjects give the pairs (0,1), (0,2) and (1,2); each clash comes back as a two-element
    ''' Subject array.
    ''' </summary>
    Private Function subjectOverlap() As Object()
        Dim allSubject As New ArrayList
        Dim subjectOverlapLst As New ArrayList
        allSubject.AddRange(Semester.ToArray)

        For indexMain As Int32 = 0 To allSubject.Count - 1 Step 1
            For indexSub As Int32 = indexMain + 1 To allSubject.Count - 1 Step 1
                If isOverlapExam(allSubject(indexMain), allSubject(indexSub)) Then
                    Dim pair() As Subject = {CType(allSubject(indexMain), Subject), CType(allSubject(indexSub), Subject)}
                    subjectOverlapLst.Add(pair)
                End If
            Next indexSub
        Next indexMain

        Return subjectOverlapLst.ToArray
    End Function

    ''' <summary>
    ''' Colours are only set here, never reset, so callers run this right after refreshTreeView,
    ''' whose freshly built nodes start uncoloured. A node in both a subject pair and a section pair
    ''' ends up Violet because sections are painted second.
    ''' </summary>
    Public Sub colorOverlap()
        'subject
        For Each pair() As Subject In subjectOverlap()
            For Each node In getNode(pair)
                node.BackColor = Color.PaleTurquoise
            Next node
        Next pair

        'Section
        For Each pair() As Section In sectionOverlap()
            For Each node In getNode(pair)
                node.BackColor = Color.Violet
                node.EnsureVisible()
            Next node
        Next pair
    End Sub
#End Region

    Public Function hasSubject(ByVal code As String) As Boolean
        Return (indexOf(code) >= 0)
    End Function

    ''' <summary>
    ''' Linear search returning the first subject whose code compares equal under String.Compare's
    ''' default, case-sensitive rules, or -1 when none does.
    ''' </summary>
    Public Function indexOf(ByVal code As String) As Int32
        For index = 0 To Semester.Count - 1
            If String.Compare(CStr(Semester(index).code), code) = 0 Then
                Return index
            End If
        Next index
        Return -1
    End Function
    ''' <summary>
    ''' The code must be present in Semester, since a missing code gives an index of -1.
    ''' </summary>
    Public Sub removeSubject(ByVal code As String)
        Semester.RemoveAt(indexOf(code))
    End Sub

    ''' <summary>
    ''' Needs a selected node. A top-level node's text is the subject name; a section's name is its
    ''' subject's text followed by its own.
    ''' </summary>
    Private Sub removeSelectedNode()
        Dim name As String
        If TreeViewSubject.SelectedNode.Parent Is Nothing Then
            name = TreeViewSubject.SelectedNode.Text
        Else : name = String.Format("{0} {1}",
                                    TreeViewSubject.SelectedNode.Parent.Text,
                                    TreeViewSubject.SelectedNode.Text)
        End If
        Dim result = MessageBox.Show(Me,
                                     String.Format("ต้องการลบ {0} หรือไม่",
                                                   name), "ยืนยัน",
                                     MessageBoxButtons.OKCancel,
                                     MessageBoxIcon.Warning,
                                     MessageBoxDefaultButton.Button1)
        If result = DialogResult.OK Then
            ' The undo snapshot is pushed before anything changes, so undo restores the plan as it
            ' was before this delete.
            pushStackUndo()

            ' The next selection is chosen in order: next sibling, previous sibling, then the
            ' parent's next or previous subject. A section with no siblings falls back to a
            ' neighbouring subject because removing a subject's last section removes the subject
            ' too.
            Dim current = TreeViewSubject.SelectedNode
            Dim nodeSelect = current.NextNode
            If nodeSelect Is Nothing Then
                nodeSelect = current.PrevNode
            End If
            If nodeSelect Is Nothing AndAlso current.Parent IsNot Nothing Then
                nodeSelect = current.Parent.NextNode
            End If
            If nodeSelect Is Nothing AndAlso current.Parent IsNot Nothing Then
                nodeSelect = current.Parent.PrevNode
            End If
            ' The data object is kept instead of the node because refreshTreeView replaces every
            ' TreeNode, leaving the old reference detached from the tree.
            Dim secOrSubOfnodeSelect As Object = Nothing

            ' The section or subject of that node is found again after the tree is rebuilt.
            If nodeSelect IsNot Nothing Then
                If nodeSelect.Parent IsNot Nothing Then
                    secOrSubOfnodeSelect = sectionAtTreeNode(nodeSelect.FullPath)
                Else
                    secOrSubOfnodeSelect = subjectAtTreeNode(nodeSelect.FullPath)
                End If
            End If

            removeAt(current.FullPath)
            refreshTreeView()
            colorOverlap()

            If (nodeSelect IsNot Nothing) AndAlso
               (secOrSubOfnodeSelect IsNot Nothing) Then

                ' If the kept object was itself removed, getNode finds no entry and nothing is
                ' selected.
                Dim nodes = getNode({secOrSubOfnodeSelect})
                If nodes.Length > 0 Then
                    TreeViewSubject.SelectedNode = nodes(0)
                    TreeViewSubject.SelectedNode.EnsureVisible()
                    TreeViewSubject.Focus()
                End If
            End If

            setStatus(String.Format("ลบ {0} เรียบร้อย", name))
        End If
    End Sub

    ''' <summary>
    ''' For each wanted object, the first nodeTreeView entry holding that same reference supplies
    ''' its node, and the GoTo leaves the inner scan at once. Objects with no entry are skipped, so
    ''' the result keeps input order but may be shorter than the input.
    ''' </summary>
    Public Function getNode(ByVal secOrSub() As Object) As Object()
        Dim nodes As New ArrayList
        For Each wanted As Object In secOrSub
            For Each entry As Object In nodeTreeView
                If entry(0) Is wanted Then
                    nodes.Add(entry(1))
                    GoTo nextloop
                End If
            Next
nextloop:
        Next

        Return nodes.ToArray
    End Function

    Public Sub refreshTreeView()
        ' Sorting first makes the tree, the overlap pairs and the saved file all follow Semester's
        ' sort order.
        Semester.Sort()
        nodeTreeView.Clear()
        ' Mono keeps a removed node as SelectedNode after Clear; Windows reports Nothing.
        TreeViewSubject.SelectedNode = Nothing
        TreeViewSubject.Nodes.Clear()
        SchedulerStorageSubject.Appointments.Clear()

        With SchedulerStorageSubject.Appointments
            .BeginUpdate()
        End With


        ' Each subject gets one label and status pair: labels run 1 to 11 with status 0, then the
        ' twelfth subject gets label 1 with status 1, and so on.
        Dim labelId As Int32 = 1
        Dim statusId As Int32 = 0
        For Each sub_item As Subject In Semester

            ' A subject with no sections gets an empty child array and a node with no children.
            Dim sectionNodes(sub_item.section.Count - 1) As TreeNode
            Dim indexSection As Int32 = 0
            For Each sec As Section In sub_item.section
                sectionNodes(indexSection) = New TreeNode(sec.toString)
                sectionNodes(indexSection).ToolTipText = sec.getToolTip()

                ' Every nodeTreeView entry is a two-element array of the data object and its node;
                ' getNode relies on that shape.
                nodeTreeView.Add({sec, sectionNodes(indexSection)})
                indexSection += 1

                ' Index 0 to 6 picks a weekday in day and timePeriod. An appointment is made only
                ' when the day is flagged and its period differs from a default RangeTime.
                For index As Integer = 0 To 6 Step 1
                    If sec.day(index) AndAlso sec.timePeriod(index).CompareTo(New RangeTime) <> 0 Then
                        Dim appointment = New DevExpress.XtraScheduler.Appointment(DevExpress.XtraScheduler.AppointmentType.Pattern)
                        appointment.Subject = String.Format("{0} {1} ตอนเรียนที่ {2}", sec.code, sec.name, sec.section)
                        appointment.Location = sec.Location()
                        appointment.Description = sec.Description()
                        appointment.LabelId = labelId
                        appointment.StatusId = statusId
                        With appointment
                            .RecurrenceInfo.Type = DevExpress.XtraScheduler.RecurrenceType.Weekly
                            .RecurrenceInfo.Periodicity = 1
                            'Change number to date on the week by pow because monday with number 1  but day of week is 2
                            .RecurrenceInfo.WeekDays = CInt(Math.Pow(2, (index + 1) Mod 7))
                            ' The class recurs every week with no end, and both the appointment
                            ' and its recurrence start at the period's start time.
                            .RecurrenceInfo.Range = DevExpress.XtraScheduler.RecurrenceRange.NoEndDate
                            .Start = sec.timePeriod(index).timeFrom
                            .RecurrenceInfo.Start = sec.timePeriod(index).timeFrom
                            .End = sec.timePeriod(index).timeTo
                        End With
                        SchedulerStorageSubject.Appointments.Add(appointment)

                        ' A second period on the same day is a copy of the first, with only its
                        ' times changed, so its text, label and weekly rule stay the same.
                        If sec.timePeriod2(index).CompareTo(New RangeTime) <> 0 Then
                            Dim appointment2 As DevExpress.XtraScheduler.Appointment = appointment.Copy()
                            appointment2.Start = sec.timePeriod2(index).timeFrom
                            appointment2.RecurrenceInfo.Start = appointment2.Start
                            appointment2.End = sec.timePeriod2(index).timeTo
                            SchedulerStorageSubject.Appointments.Add(appointment2)
                        End If
                    End If
                Next index
            Next sec

            ' The subject node is created with its section nodes as children, and its map entry
            ' follows those of its sections.
            Dim topNode As New TreeNode(sub_item.ToString, sectionNodes)
            topNode.ToolTipText = sub_item.GetToolTip()
            TreeViewSubject.Nodes.Add(topNode)
            nodeTreeView.Add({sub_item, topNode})

            If labelId >= 11 Then
                labelId = 1
                statusId += 1
            Else : labelId += 1
            End If

        Next sub_item

        With SchedulerStorageSubject.Appointments
            .EndUpdate()
        End With

        MemoEditSubject.Text = toStringPrintText()

        ' Only top-level subject nodes are walked. Each one's stored collapsed state is looked up
        ' by the first word of its text, which is also what removeAt treats as the code.
        Dim node As TreeNode = TreeViewSubject.TopNode
        While (node IsNot Nothing)
            If getCollapsedNode(node.Text.Split(" "c)(0)).collapsed Then
                node.Collapse()
            Else : node.Expand()
            End If
            node = node.NextNode()
        End While
        ' Any rebuild marks the plan unsaved; open and new clear the flag again after they
        ' rebuild.
        askToSave = True
    End Sub

    ''' <summary>
    ''' All of subjectTo's sections go in first, and then subjectFrom's. A section number that
    ''' already exists raises SectionAddException, and the user decides whether the incoming section
    ''' replaces it. For example, with subjectTo holding sections 1 and 2 and subjectFrom holding 2
    ''' and 3, the result is {3} if replacing is declined and {2, 3} if accepted. Exceptions raised
    ''' while adding subjectTo's sections are not caught here.
    ''' </summary>
    Public Function mergeSubject(ByRef newSubject As Subject,
                                 ByVal subjectFrom As Subject,
                                 ByVal subjectTo As Subject) As Object()

        For Each sec In subjectTo.section
            newSubject.addChangeCode(CType(sec, Section))
        Next

        Dim arrayAddedToNewSubject As New ArrayList
        For Each sec In subjectFrom.section
            Try
                newSubject.addChangeCode(CType(sec, Section))
                arrayAddedToNewSubject.Add(sec.section)
            Catch ex As SectionAddException
                Dim replace = MessageBox.Show(Me, String.Format("วิชา {0} มีตอนเรียนที่ {1} อยู่แล้ว{2}ต้องการแทนที่หรือไม่",
                                                                 subjectTo.ToString,
                                                                 sec.section,
                                                                 ControlChars.NewLine),
                                              "ผิดพลาด",
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question)
                If replace = Windows.Forms.DialogResult.Yes Then
                    newSubject.removeSection(CInt(sec.section))
                    newSubject.addChangeCode(CType(sec, Section))
                    arrayAddedToNewSubject.Add(sec.section)
                End If
            End Try
        Next

        Return arrayAddedToNewSubject.ToArray
    End Function

    Private Sub ToolStripMenuItemClose_Click(ByVal sender As System.Object,
                                             ByVal e As System.EventArgs) Handles ToolStripMenuItemClose.Click
        Close()
    End Sub

    Private Sub ToolStripMenuItemSave_Click(ByVal sender As System.Object,
                                            ByVal e As System.EventArgs) Handles ToolStripMenuItemSave.Click

        ' Without a path from an earlier open or save, this falls through to Save As. A failed
        ' write is shown and leaves the plan marked unsaved.
        Dim errInfo As String = ""
        If Not String.IsNullOrEmpty(savePath) Then
            ' The file holds toStringSave's text after encryption by cryp.
            If Not SaveTextToFile(cryp.EncryptData(toStringSave), savePath, errInfo) Then
                MessageBox.Show(Me, errInfo, "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                setStatus(errInfo)
                Return
            End If
            setStatus("บันทึกเรียบร้อย")
            askToSave = False
        Else
            ToolStripMenuItemSaveAs_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the dialog changes nothing, and the title shows the new path only after the write
    ''' succeeds.
    ''' </summary>
    Private Sub ToolStripMenuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSaveAs.Click
        If SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then Return

        savePath = SaveFileDialog.FileName
        Dim errInfo As String = ""
        If Not SaveTextToFile(cryp.EncryptData(toStringSave), savePath, errInfo) Then
            MessageBox.Show(Me, errInfo, "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
            setStatus(errInfo)
            Return
        End If
        Me.Text = String.Format("Class Schedule ({0})", savePath)
        setStatus("บันทึกเรียบร้อย")
        askToSave = False
    End Sub

    ''' <summary>
    ''' Returns True on success. Any exception gives False and puts its message in ErrInfo, and
    ''' StreamWriter replaces an existing file's contents.
    ''' </summary>
    Private Shared Function SaveTextToFile(ByVal text As String,
                                           ByVal path As String,
                                           Optional ByRef ErrInfo As String = "") As Boolean
        Try
            ' Using closes the file on a failed write too.
            Using writer As New System.IO.StreamWriter(path)
                writer.Write(text)
            End Using
            Return True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The layout is edu, sem and year on one line each, then one line per section in Semester
    ''' order. The open handler reads back this same layout.
    ''' </summary>
    Private Function toStringSave() As String
        With New StringBuilder
            .AppendLine(edu)
            .AppendLine(sem)
            .AppendLine(year)

            For Each sub_item In Semester
                For Each sec As Section In sub_item.section
                    .AppendLine(sec.toStringSave())
                Next
            Next
            Return .ToString
        End With
    End Function

    ''' <summary>
    ''' Choosing Yes runs Save. If askToSave is still set afterwards, because the write failed or
    ''' Save As was cancelled, the open is abandoned.
    ''' </summary>
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        If (askToSave) Then
            Dim result = MessageBox.Show(Me, "คุณต้องการบันทึกหรือไม่", "ยืนยัน",
                                         MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = MsgBoxResult.Yes Then
                ToolStripMenuItemSave_Click(sender, e)
                If askToSave Then Return
            ElseIf result = MsgBoxResult.Cancel Then
                setStatus("")
                Return
            Else : setStatus("")
            End If
        End If

        If OpenFileDialog.ShowDialog(Me) <> DialogResult.OK Then Return

        ' The reader is opened before the file is checked, so the rejection path must close it as
        ' well.
        Dim reader As New IO.StreamReader(OpenFileDialog.FileName)
        If Not isCorrectFile(OpenFileDialog.FileName) Then
            MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            reader.Close()
            setStatus("ไฟล์ไม่ถูกต้อง")
            Return
        End If
        Dim allText = cryp.DecryptData(reader.ReadToEnd)
        reader.Close()

        ' The current plan and selection are discarded before parsing begins.
        Semester.Clear()
        sectionSelected = Nothing
        subjectSelected = Nothing

        Using reader2 As New IO.StringReader(allText)
            Dim line = reader2.ReadLine

            ' The first three lines are integers, and Trim lets them carry surrounding spaces.
            edu = CInt(line.Trim)
            line = reader2.ReadLine

            sem = CInt(line.Trim)
            line = reader2.ReadLine

            year = CInt(line.Trim)
            line = reader2.ReadLine

            ' Reading stops at the end of the text, where ReadLine returns Nothing, or at the
            ' first blank line. Each line is parsed into a Section and handed to addSection.
            While Not (String.IsNullOrWhiteSpace(line))
                Dim sec As New Section
                sec.load(line)

                addSection(sec, Me)
                line = reader2.ReadLine
            End While
            reader2.Close()
        End Using

        ' From here on, Save overwrites the opened file without asking.
        savePath = OpenFileDialog.FileName
        Me.Text = String.Format("Class Schedule ({0})", savePath)

        refreshTreeView()
        colorOverlap()
        TableWeb.Close()
        MeltariaClass.Close()

        clearInput()

        ' Undo and redo history is emptied because it describes the plan that was just replaced.
        stackRedo.Clear()
        ToolStripMenuItemRedo.Enabled = False
        listUndo.Clear()
        ToolStripMenuItemUndo.Enabled = False

        setStatus("เปิดเรียบร้อย")
        askToSave = False
    End Sub

    Private Sub clearInput()
        ' edu and sem are used as list positions, so 0 selects the first entry.
        ComboBoxEdu.SelectedIndex = edu
        ComboBoxSem.SelectedIndex = sem
        SpinEditYear.Value = year
    End Sub

    Private Sub ToolStripMenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNew.Click
        If (askToSave) Then
            Dim result = MessageBox.Show(Me, "คุณต้องการบันทึกหรือไม่", "ยืนยัน",
                                         MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = MsgBoxResult.Yes Then
                ToolStripMenuItemSave_Click(sender, e)
                If askToSave Then Return
            ElseIf result = MsgBoxResult.Cancel Then
                setStatus("")
                Return
            End If
        End If

        setStatus("")

        edu = 0
        sem = 0
        ' The th-TH culture uses the Thai Buddhist calendar, so the year is 543 more than the
        ' Gregorian one, for example 2024 becomes 2567.
        year = CInt(Date.Now.ToString("yyyy",
                                      New CultureInfo("th-TH").DateTimeFormat))
        clearInput()

        stackRedo.Clear()
        ToolStripMenuItemRedo.Enabled = False
        listUndo.Clear()
        ToolStripMenuItemUndo.Enabled = False

        Semester.Clear()
        sectionSelected = Nothing
        subjectSelected = Nothing

        collapse.Clear()

        refreshTreeView()
        colorOverlap()

        ' With no path, the next Save falls through to Save As.
        savePath = ""
        Me.Text = "Class Schedule"
        TableWeb.Close()
        askToSave = False
    End Sub

    ''' <summary>
    ''' Path parts are split on "\", TreeNode's default separator. A one-part path removes a
    ''' subject, using the text before its first space as the code, which needs that text to contain
    ''' a space. A two-part path such as "X Y\Z 3" finds subject X and removes section "3". If that
    ''' leaves the subject empty, the recursive call removes the subject itself.
    ''' </summary>
    Public Sub removeAt(ByVal path As String)
        Dim pathParts() As String = path.Split("\"c)
        If pathParts.Length = 1 Then
            Semester.RemoveAt(indexOf(pathParts(0).Trim.Substring(0, pathParts(0).IndexOf(" "))))
        Else
            Dim sub_item = Semester(indexOf(pathParts(0).Trim.Split(" "c)(0)))
            sub_item.section.RemoveAt(sub_item.indexOf(pathParts(1).Trim.Split(" "c)(1)))
            If sub_item.section.Count = 0 Then
                removeAt(pathParts(0))
            End If
        End If
    End Sub


    Public Function sectionAtTreeNode(ByVal path As String) As Section
        ' Needs a section path. The second word of the section part is converted to an integer and
        ' looked up in the subject.
        Return subjectAtTreeNode(path).getSection(CInt(path.Split("\")(1).Trim.Split(" ")(1)))
    End Function

    Public Function subjectAtTreeNode(ByVal path As String) As Subject
        ' Only the part before the first "\" is read, so a subject path and a section path both
        ' yield the subject.
        Return CType(Semester(indexOf(path.Split("\"c)(0).Trim.Split(" "c)(0))), Subject)
    End Function

End Class
