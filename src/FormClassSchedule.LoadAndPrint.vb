' Loads, prints and closes the class-schedule form. A .csd file is decrypted with cryp and read as
' three header lines (edu, sem, year), then one section per line up to the first blank line. The
' file can be dropped on the form or passed on the command line. Each section goes through
' addSection, which groups sections by code into Subject entries in Semester and keeps one
' CollapsedNode per subject in collapse. Tree events find subjects and collapse entries by the
' node text before its first space. askToSave decides whether a save prompt comes before a new
' file replaces the plan or the form closes.
Imports System.IO
Imports System.Text
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Printing
Imports System.Globalization
Imports DevExpress.XtraScheduler.Services

Partial Public Class FormClassSchedule
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The subject code is the node text up to its first space; getCollapsedNode finds or creates
    ''' that subject's entry, which then records the collapsed state.
    ''' </summary>
    Private Sub TreeViewSubject_AfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewSubject.AfterCollapse
        getCollapsedNode(e.Node.Text.Split(" "c)(0)).setCollapse()
    End Sub

    ''' <summary>
    ''' Same lookup as AfterCollapse; the entry records the expanded state.
    ''' </summary>
    Private Sub TreeViewSubject_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewSubject.AfterExpand
        getCollapsedNode(e.Node.Text.Split(" "c)(0)).setExpand()
    End Sub

    ''' <summary>
    ''' Every tree node is reset to black first, so highlights from the previous selection never
    ''' linger; element 1 of each nodeTreeView entry is the node being coloured.
    ''' </summary>
    Private Sub TreeViewSubject_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewSubject.AfterSelect
        For Each node In nodeTreeView
            node(1).ForeColor = Color.Black
        Next
        Dim path As String = TreeViewSubject.SelectedNode.FullPath
        ' A node with a parent is a section and a root node is a subject; choosing one clears the
        ' other selection field, so at most one of sectionSelected and subjectSelected is set.
        If TreeViewSubject.SelectedNode.Parent IsNot Nothing Then
            Dim sec As Section = sectionAtTreeNode(path)
            sectionSelected = sec
            subjectSelected = Nothing
            ' Every node in each sectionOverlap group that contains the selected section is
            ' coloured DeepPink, so a section found in several groups lights up the members of all
            ' of them.
            For Each arr As Section() In Me.sectionOverlap()
                If Array.IndexOf(arr, sec) >= 0 Then
                    For Each node In getNode(arr)
                        node.ForeColor = Color.DeepPink
                    Next
                End If
            Next
            ' When TableWeb already shows this code it is left alone and not brought to the front
            ' again.
            If TableWeb.code.CompareTo(sec.code) = 0 Then Return
            TableWeb.toSubject(sec.code)
            TableWeb.BringToFront()
        Else
            Dim sub1 As Subject = subjectAtTreeNode(path)
            sectionSelected = Nothing
            subjectSelected = sub1
            ' Input fields are cleared only when a subject is selected, not when a section is.
            clearInput()
            For Each arr As Subject() In Me.subjectOverlap()
                If Array.IndexOf(arr, sub1) >= 0 Then
                    For Each node In getNode(arr)
                        node.ForeColor = Color.MediumBlue
                    Next
                End If
            Next
            If TableWeb.code.CompareTo(sub1.code) = 0 Then Return
            TableWeb.toSubject(sub1.code)
            TableWeb.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Yes runs the save handler; if askToSave is still set afterwards the save did not finish and
    ''' the drop is dropped. No falls through and loads, discarding unsaved changes.
    ''' </summary>
    Private Sub FormClassSchedule_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If askToSave Then
            Select Case MessageBox.Show(Me, "คุณต้องการบันทึกหรือไม่", "ยืนยัน", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    ToolStripMenuItemSave_Click(sender, e)
                    If askToSave Then Return
                Case Windows.Forms.DialogResult.Cancel
                    setStatus("")
                    Return
                Case Else
                    setStatus("")
            End Select
        End If

        ' Only the first dropped path is used; DragEnter already accepted the drop on that path's
        ' extension alone.
        Dim path As String = e.Data.GetData(DataFormats.FileDrop)(0).ToString()
        Using fileReader As New StreamReader(path)
            ' isCorrectFile decrypts and parses the whole file on its own before anything is
            ' cleared, so a rejected file leaves the current plan untouched.
            If isCorrectFile(path) = False Then
                MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                fileReader.Close()
                setStatus("ไฟล์ไม่ถูกต้อง")
                Return
            End If
            Dim text As String = cryp.DecryptData(fileReader.ReadToEnd)
            fileReader.Close()
            Semester.Clear()
            Using stream As New StringReader(text)
                ' Header order is edu, sem, then year, each trimmed; edu and sem are later used
                ' directly as array indexes when printing.
                Dim line As String = stream.ReadLine
                edu = line.Trim
                line = stream.ReadLine
                sem = line.Trim
                line = stream.ReadLine
                year = line.Trim
                line = stream.ReadLine
                ' ReadLine gives Nothing at end of text, so the loop stops at the end or at the
                ' first blank line; any lines after a blank line are ignored.
                While Not String.IsNullOrWhiteSpace(line)
                    Dim sec As New Section()
                    sec.load(line)
                    ' A duplicate section number makes addSection ask, with this form as owner,
                    ' whether to replace the existing section.
                    addSection(sec, Me)
                    line = stream.ReadLine
                End While
                stream.Close()
            End Using
        End Using
        ' After loading, the tree and overlap colours are rebuilt, the extra windows are closed
        ' and undo and redo are emptied so no step can reach back into the previous plan.
        ' askToSave is cleared because the plan now matches the file.
        savePath = path
        Me.Text = String.Format("Class Schedule ({0})", savePath)
        refreshTreeView()
        colorOverlap()
        TableWeb.Close()
        MeltariaClass.Close()
        clearInput()
        stackRedo.Clear()
        ToolStripMenuItemRedo.Enabled = False
        listUndo.Clear()
        ToolStripMenuItemUndo.Enabled = False
        setStatus("เปิดเรียบร้อย")
        askToSave = False
    End Sub

    Private Sub FormClassSchedule_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' The extension check ignores case through ToLower; only the first dragged path is
        ' checked, and None rejects the drop so DragDrop is not raised.
        If e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso String.Equals(Path.GetExtension(e.Data.GetData(DataFormats.FileDrop)(0)).ToLower(), ".csd") Then
            e.Effect = DragDropEffects.Link
            LabelStatus.Text = "เปิด " & e.Data.GetData(DataFormats.FileDrop)(0)
        Else
            e.Effect = DragDropEffects.None
            setStatus("")
        End If
    End Sub

    Private Sub FormClassSchedule_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        setStatus("")
    End Sub

    ''' <summary>
    ''' End then stops the whole program at once after this form has closed.
    ''' </summary>
    Private Sub FormClassSchedule_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Mono finalizes every object at exit: a message box, still owned by the window it was shown
        ' over, then lays that window out again, which needs the font all the windows share.
        GC.SuppressFinalize(Font)
        End
    End Sub

    ''' <summary>
    ''' Yes saves first, No closes without saving, Cancel or a failed save keeps the form open.
    ''' </summary>
    Private Sub FormClassSchedule_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If askToSave Then
            Select Case MessageBox.Show(Me, "คุณต้องการบันทึกหรือไม่", "ยืนยัน", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    ToolStripMenuItemSave_Click(sender, e)
                    ' A plan that was not saved keeps the form open.
                    If askToSave Then
                        e.Cancel = True
                        Return
                    End If
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    Return
            End Select
        End If
        ' toClose is set on an earlier pass, below, that already closed the child windows, so this
        ' pass only lets the close go ahead.
        If toClose Then
            Return
        End If
        CheckID.Close()
        If MapMeltaria.Visible Then MapMeltaria.Close()
        SearchRoom.Close()
        TableWeb.Close()
        MeltariaClass.Close()
        DialogLookAt.Close()
        ' The close is cancelled while RegMeltaria is still visible, and toClose is set before
        ' RegMeltaria is closed.
        If RegMeltaria.Visible Then
            e.Cancel = True
            toClose = True
            RegMeltaria.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same decrypt and parse as a real load without touching form state. The first two
    ''' lines must parse as integers and the third, the year, is read but not checked. Every section
    ''' line up to the first blank line must load. Any exception gives False, including an
    ''' unreadable file, a decryption failure, or Trim on Nothing when the file has fewer than two
    ''' lines.
    ''' </summary>
    Private Function isCorrectFile(ByVal path As String) As Boolean
        Try
            Dim text As String
            Using fileReader As New StreamReader(path)
                text = cryp.DecryptData(fileReader.ReadToEnd)
                fileReader.Close()
            End Using
            Using stream As New StringReader(text)
                Dim line As String = stream.ReadLine
                ' The parsed value is discarded; only whether Parse throws matters.
                Integer.Parse(line.Trim)
                line = stream.ReadLine
                Integer.Parse(line.Trim)
                line = stream.ReadLine
                line = stream.ReadLine
                While Not String.IsNullOrWhiteSpace(line)
                    Dim sec As New Section()
                    sec.load(line)
                    line = stream.ReadLine
                End While
                stream.Close()
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Files a section under the subject with the same code and returns a status message, or an
    ''' empty string when the user declines a replacement. For an existing subject, the section
    ''' takes the subject-level fields from the subject, so all of a subject's sections share them.
    ''' For a new subject, the subject copies them from the section and gets a collapsed-state
    ''' entry. sectionToAdd is ByRef: after a replacement it points at the section object that stays
    ''' in the plan.
    ''' </summary>
    Public Function addSection(ByRef sectionToAdd As Section, ByRef owner As IWin32Window) As String
        Dim sub1 As New Subject()
        Try
            If hasSubject(sectionToAdd.code) Then
                sub1 = Me.Semester.Item(indexOf(sectionToAdd.code))
                ' When this add raises SectionAddException, the field copies below are skipped and
                ' the replace prompt in the Catch runs instead.
                sub1.add(sectionToAdd)
                sectionToAdd.code = sub1.code
                sectionToAdd.name = sub1.name
                sectionToAdd.credit = sub1.credit
                sectionToAdd.require = sub1.require
                sectionToAdd.dayMidterm = sub1.dayMidterm
                sectionToAdd.timeMidterm = sub1.timeMidterm
                sectionToAdd.dayFinal = sub1.dayFinal
                sectionToAdd.timeFinal = sub1.timeFinal
            Else
                ' The subject's code, name, credit, requirement and exam days and times all come
                ' from its first section.
                sub1 = New Subject(sectionToAdd.code, sectionToAdd.name, sectionToAdd.credit, sectionToAdd.require)
                sub1.dayMidterm = sectionToAdd.dayMidterm
                sub1.timeMidterm = sectionToAdd.timeMidterm
                sub1.dayFinal = sectionToAdd.dayFinal
                sub1.timeFinal = sectionToAdd.timeFinal
                sub1.add(sectionToAdd)
                Me.Semester.Add(sub1)
                collapse.Add(New CollapsedNode(sub1, False))
            End If
        Catch ex As SectionAddException
            Select Case MessageBox.Show(owner, String.Format("วิชา {0} มีตอนเรียนที่ {1} อยู่แล้ว{2}ต้องการแทนที่หรือไม่", sectionToAdd.code, sectionToAdd.section, vbCrLf), "ผิดพลาด", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Dim sec1 As Section = sub1.getSection(sectionToAdd.section)
                    ' Subject-level data is replaced only when the duplicated section is the
                    ' subject's only one. For example, a subject with sections 1 and 2 keeps its
                    ' old credit when section 1 is re-added with a new credit. Only day, time,
                    ' room and teacher fields change.
                    If sub1.section.Count = 1 Then
                        sub1.code = sectionToAdd.code
                        sub1.name = sectionToAdd.name
                        sub1.credit = sectionToAdd.credit
                        sub1.require = sectionToAdd.require
                        sub1.dayMidterm = sectionToAdd.dayMidterm
                        sub1.timeMidterm = sectionToAdd.timeMidterm
                        sub1.dayFinal = sectionToAdd.dayFinal
                        sub1.timeFinal = sectionToAdd.timeFinal
                        sec1.code = sectionToAdd.code
                        sec1.name = sectionToAdd.name
                        sec1.credit = sectionToAdd.credit
                        sec1.require = sectionToAdd.require
                        sec1.dayMidterm = sectionToAdd.dayMidterm
                        sec1.timeMidterm = sectionToAdd.timeMidterm
                        sec1.dayFinal = sectionToAdd.dayFinal
                        sec1.timeFinal = sectionToAdd.timeFinal
                    End If
                    sec1.day = sectionToAdd.day
                    sec1.dayInput = sectionToAdd.dayInput
                    sec1.dayInput2 = sectionToAdd.dayInput2
                    sec1.timeInput = sectionToAdd.timeInput
                    sec1.timeInput2 = sectionToAdd.timeInput2
                    sec1.timePeriod = sectionToAdd.timePeriod
                    sec1.timePeriod2 = sectionToAdd.timePeriod2
                    sec1.building = sectionToAdd.building
                    sec1.floor = sectionToAdd.floor
                    sec1.room = sectionToAdd.room
                    sec1.teacher = sectionToAdd.teacher
                    ' The existing section is edited in place rather than swapped out, and the
                    ' caller's variable is pointed at it, so the returned message names the
                    ' section now in the plan.
                    sectionToAdd = sec1
                    Return String.Format("แทนที่วิชา {0} ตอนเรียนที่ {1} เรียบร้อย", sectionToAdd.code, sectionToAdd.section)
                Case Else
                    Return ""
            End Select
        End Try
        Return String.Format("เพิ่มวิชา {0} {1} ตอนเรียนที่ {2} เรียบร้อย", sectionToAdd.code, sectionToAdd.name, sectionToAdd.section)
    End Function

    ''' <summary>
    ''' Scans collapse in order, so the first entry whose subject code matches the trimmed code
    ''' wins.
    ''' </summary>
    Private Function getCollapsedNode(ByVal code As String) As CollapsedNode
        For Each node In collapse
            ' Matching is case-sensitive.
            If String.Compare(node.subjectA.code, code.Trim, False) = 0 Then
                Return node
            End If
        Next
        ' A subject that undo or redo brings back under a code no entry holds (its entry follows
        ' the renamed subject) gets a new, expanded entry instead of Nothing.
        collapse.Add(New CollapsedNode(Semester(indexOf(code.Trim))))
        ' The entry just appended is last in collapse, so it is returned by index.
        Return collapse(collapse.Count - 1)
    End Function

    Private Sub ToolStripMenuItemPrint_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemPrint.Click
        ' Tab 0 prints the subject and section text report, tab 1 prints the scheduler itself, and
        ' any other tab prints the day-by-day text report.
        If XtraTabControl.SelectedTabPageIndex = 0 Then

            ' The report is disposed when the print dialog closes.
            Using report As New XtraReportExportPDF(toStringPrintTree(), printFont)
                report.PrintDialog()
            End Using

        ElseIf XtraTabControl.SelectedTabPageIndex = 1 Then

            ' Cancelling the printer dialog prints nothing; otherwise both print styles get the
            ' chosen printer so daily and weekly output go to the same device.
            If PrintDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return

            printStyleDaily.PageSettings.PrinterSettings = PrintDialog.PrinterSettings
            printStyleWeekly.PageSettings.PrinterSettings = PrintDialog.PrinterSettings
            ' WorkWeek lays days out left to right and Week lays them top to bottom; any other
            ' view keeps the last arrangement set.
            If SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.LeftToRight
            ElseIf SchedulerControl.ActiveViewType = SchedulerViewType.Week Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.TopToBottom
            End If
            SchedulerControl.Print()

        Else

            Using report As New XtraReportExportPDF(toStringPrintText(), printFont)
                report.PrintDialog()
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Same tab choice as printing, but no printer is chosen, so the scheduler preview uses
    ''' whatever printer settings the last print left on the styles.
    ''' </summary>
    Private Sub ToolStripMenuItemPreview_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemPreview.Click
        If XtraTabControl.SelectedTabPageIndex = 0 Then

            Using report As New XtraReportExportPDF(toStringPrintTree(), printFont)
                report.ShowPreviewDialog()
            End Using

        ElseIf XtraTabControl.SelectedTabPageIndex = 1 Then

            If SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.LeftToRight
            ElseIf SchedulerControl.ActiveViewType = SchedulerViewType.Week Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.TopToBottom
            End If
            SchedulerControl.ShowPrintPreview()

        Else

            Using report As New XtraReportExportPDF(toStringPrintText(), printFont)
                report.ShowPreviewDialog()
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Counts valid time ranges on day i across all sections, both first and second periods. For
    ''' example, two sections meeting once on that day plus one meeting twice give 4.
    ''' </summary>
    Private Function maxSec(ByVal i As Integer) As Integer
        Dim count As Integer = 0
        For Each sub1 In Me.Semester
            For Each sec1 In sub1.section
                If sec1.timePeriod(i).isValid() Then count = count + 1
                If sec1.timePeriod2(i).isValid() Then count = count + 1
            Next
        Next
        Return count
    End Function

    ''' <summary>
    ''' Collects the sections whose day flag i is set and orders them with sortSec(i). The Object
    ''' array is read back as Section by the text report.
    ''' </summary>
    Private Function secInDay(ByVal i As Integer) As Object()
        Dim list As New ArrayList
        For Each sub1 In Semester
            For Each sec1 In sub1.section
                If sec1.day(i) Then list.Add(sec1)
            Next
        Next
        list.Sort(New sortSec(i))
        Return list.ToArray
    End Function

    ''' <summary>
    ''' Builds a header line, then one line per subject, then a block for each day index 0 to 6 in
    ''' dayNames order. Days without sections are left out entirely.
    ''' </summary>
    Private Function toStringPrintText() As String
        Dim builder As New StringBuilder
        Dim eduNames() As String = {"ทวิภาค", "ตรีภาค", "ทวิภาค-นานาชาติ"}
        Dim semNames() As String = {"ต้น", "ปลาย", "ฤดูร้อน"}
        Dim semNumbers() As String = {"1", "2", "3"}
        ' edu and sem must be 0 to 2 or the array lookups throw.
        builder.Append("ระบบการศึกษา " & eduNames(edu))
        builder.Append("  ภาคการศึกษา ")
        ' Only edu 1 shows the term as a number, so edu 1 with sem 2 prints "3"; the other systems
        ' print the name from semNames.
        If edu = 1 Then builder.Append(semNumbers(sem)) Else builder.Append(semNames(sem))
        builder.Append("  ปีการศึกษา ")
        builder.AppendLine(year)
        builder.AppendLine()
        For Each sub1 As Subject In Me.Semester
            builder.AppendLine(sub1.toStringPrint)
        Next
        builder.AppendLine()
        Dim dayNames() As String = {"จันทร์", "อังคาร", "พุธ", "พฤหัสบดี", "ศุกร์", "เสาร์", "อาทิตย์"}
        For i As Integer = 0 To 6
            Dim sections() As Object = secInDay(i)
            If sections.Length > 0 Then
                builder.Append("วัน")
                builder.AppendLine(dayNames(i))
                For Each sec As Section In sections
                    builder.Append("     ")
                    builder.Append(sec.timePeriod(i))
                    ' The second period is printed only when it differs from a default RangeTime,
                    ' which stands for no second meeting that day.
                    If sec.timePeriod2(i).CompareTo(New RangeTime()) <> 0 Then
                        builder.Append(" และ ")
                        builder.Append(sec.timePeriod2(i))
                    End If
                    builder.Append("   ")
                    builder.Append(sec.toStringPrint)
                Next
                builder.AppendLine()
            End If
        Next
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Same header as the text report, then each subject followed by its sections, with a blank
    ''' line after each subject.
    ''' </summary>
    Private Function toStringPrintTree() As String
        Dim build As New StringBuilder
        Dim eduNames() As String = {"ทวิภาค", "ตรีภาค", "ทวิภาค-นานาชาติ"}
        Dim semNames() As String = {"ต้น", "ปลาย", "ฤดูร้อน"}
        Dim semNumbers() As String = {"1", "2", "3"}
        build.Append("ระบบการศึกษา " & eduNames(edu))
        build.Append("  ภาคการศึกษา ")
        If edu = 1 Then build.Append(semNumbers(sem)) Else build.Append(semNames(sem))
        build.Append("  ปีการศึกษา ")
        build.AppendLine(year)
        build.AppendLine()
        For Each sub1 As Subject In Me.Semester
            ' The subject line ends with its own line break; sections follow each on its own line.
            build.Append(sub1.toStringPrint)
            For Each sec1 As Section In sub1.section
                build.AppendLine(sec1.toStringPrintTree)
            Next
            build.AppendLine()
        Next
        Return build.ToString
    End Function

    ''' <summary>
    ''' Defaults to edu 0, sem 0 and the current year formatted under th-TH, whose default calendar
    ''' is the Thai Buddhist one, 543 years above the Gregorian year.
    ''' </summary>
    Private Sub FormClassSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        edu = 0
        Me.sem = 0
        year = Date.Now.ToString("yyyy", New CultureInfo("th-TH").DateTimeFormat)
        ' Only the first .csd argument is tried: a valid one is loaded and an invalid one shows an
        ' error, and either way the search stops. Arguments with other extensions are skipped.
        For Each path As String In My.Application.CommandLineArgs
            If String.Equals(System.IO.Path.GetExtension(path).ToLower(), ".csd") Then
                If isCorrectFile(path) Then
                    Using fileReader As New StreamReader(path)
                        Dim text As String = cryp.DecryptData(fileReader.ReadToEnd)
                        fileReader.Close()
                        Semester.Clear()
                        Using stream As New StringReader(text)
                            Dim line As String = stream.ReadLine
                            edu = line.Trim
                            line = stream.ReadLine
                            sem = line.Trim
                            line = stream.ReadLine
                            year = line.Trim
                            line = stream.ReadLine
                            While Not String.IsNullOrWhiteSpace(line)
                                Dim sec As New Section()
                                sec.load(line)
                                addSection(sec, Me)
                                line = stream.ReadLine
                            End While
                            stream.Close()
                        End Using
                    End Using
                    savePath = path
                    Me.Text = String.Format("Class Schedule ({0})", savePath)
                    refreshTreeView()
                    colorOverlap()
                    Exit For
                Else
                    MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If
            End If
        Next
        clearInput()


        ' The scheduler's own header caption service is kept and handed to
        ' CustomHeaderCaptionService. The old registration is then removed so the custom one can
        ' be added under the same service type.
        prevHeaderCaptionService = DirectCast(SchedulerControl.GetService(GetType(IHeaderCaptionService)), IHeaderCaptionService)
        customHeaderCaptionService = New CustomHeaderCaptionService(prevHeaderCaptionService)
        SchedulerControl.RemoveService(GetType(IHeaderCaptionService))
        SchedulerControl.AddService(GetType(IHeaderCaptionService), customHeaderCaptionService)

        ' Lays the active view out again so headers pick up the new caption service.
        SchedulerControl.ActiveView.LayoutChanged()

        ' Both views open scrolled to 07:00. All seven days become work days, so the work-week
        ' view shows the whole week; BeginUpdate and EndUpdate apply the change as one update.
        SchedulerControl.DayView.TopRowTime = New TimeSpan(7, 0, 0)
        SchedulerControl.WorkWeekView.TopRowTime = New TimeSpan(7, 0, 0)
        SchedulerControl.WorkDays.BeginUpdate()
        SchedulerControl.WorkDays.Clear()
        SchedulerControl.WorkDays.Add(WeekDays.WholeWeek)
        SchedulerControl.WorkDays.EndUpdate()


        SchedulerControl.Start = Date.Now
        Dim weekStart, weekEnd As Date
        ' weekStart becomes this week's Monday, with Sunday as DayOfWeek 0. Wednesday (3) moves
        ' back 2 days, and Sunday moves back 1 - 0 - 7 = 6 days.
        weekStart = Date.Now
        If weekStart.DayOfWeek >= 1 Then
            weekStart = weekStart.AddDays(1 - weekStart.DayOfWeek)
        Else
            weekStart = weekStart.AddDays(1 - weekStart.DayOfWeek - 7)
        End If
        ' (7 - DayOfWeek) Mod 7 reaches the coming Sunday: Wednesday adds 4 days and Sunday adds
        ' 0. The scheduler is then limited to that Monday-to-Sunday week.
        weekEnd = Date.Now.AddDays((7 - Date.Now.DayOfWeek) Mod 7)
        SchedulerControl.LimitInterval = New TimeInterval(weekStart, weekEnd)
        ' Both print styles are kept in fields for the print and preview handlers, with heading
        ' fonts scaled to fit.
        printStyleWeekly = DirectCast(SchedulerControl.PrintStyles(SchedulerPrintStyleKind.Weekly), WeeklyPrintStyle)
        printStyleWeekly.AutoScaleHeadingsFont = True
        printStyleDaily = DirectCast(SchedulerControl.PrintStyles(SchedulerPrintStyleKind.Daily), DailyPrintStyle)
        printStyleDaily.AutoScaleHeadingsFont = True

        ' Loading through addSection during startup must not count as an unsaved change, so the
        ' flag is reset last.
        askToSave = False
    End Sub

    ''' <summary>
    ''' Public so code outside this form can set the menu item's check mark.
    ''' </summary>
    Public Sub setRegMeltariaChecked(ByVal check As Boolean)
        ToolStripMenuItemRegMeltaria.Checked = check
    End Sub

End Class
