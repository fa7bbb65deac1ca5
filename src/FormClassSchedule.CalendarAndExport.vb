' Imports the sections in a dropped .csd file, links selected calendar appointments to their
' Section and tree node, and exports the active tab to PDF or an image. It also checks
' connectivity on background workers and copies or pastes a Section or Subject through the
' clipboard. Handlers that change the schedule, namely drop import and paste, call pushStackUndo
' before adding sections and then refreshTreeView and colorOverlap once at the end. The selected
' tab decides the export source: index 0 is the tree text, index 1 the scheduler, and any other
' index the text view. Context-menu items mostly forward to the shared button handlers or to
' copyObject and pasteObject.
Imports System.IO
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Net
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Printing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu

Partial Public Class FormClassSchedule
    Inherits System.Windows.Forms.Form

#Region "Calendar"

    ''' <summary>
    ''' Only the first dropped path is used and any further files are ignored. The extension is
    ''' lower-cased before comparing, so ".CSD" is accepted as well.
    ''' </summary>
    Private Sub SchedulerControl_DragDrop(sender As Object, e As DragEventArgs) Handles SchedulerControl.DragDrop
        Dim myFiles As Object
        myFiles = e.Data.GetData(DataFormats.FileDrop)
        Dim fileSource As String = myFiles(0).ToString()
        If String.Equals(Path.GetExtension(fileSource).ToLower(), ".csd") Then
            Using myStreamReader As New StreamReader(fileSource)
                ' The file is validated before pushStackUndo and before any addSection call, so a
                ' rejected file leaves both the undo stack and the schedule untouched.
                If Not isCorrectFile(fileSource) Then
                    MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    myStreamReader.Close()
                    setStatus("ไฟล์ไม่ถูกต้อง")
                    Return
                End If
                ' One undo snapshot is taken before the loop, so undo reverts the whole import in
                ' one step rather than one section at a time.
                pushStackUndo()
                'Decrypted the file
                Dim myString As String = cryp.DecryptData(myStreamReader.ReadToEnd())
                myStreamReader.Close()
                Using myStringReader As New StringReader(myString)
                    ' The first three lines of the decrypted text are read and discarded. The
                    ' fourth line is the first section record.
                    Dim line As String = myStringReader.ReadLine()
                    line = myStringReader.ReadLine()
                    line = myStringReader.ReadLine()
                    line = myStringReader.ReadLine()
                    ' Reading stops at the first blank or whitespace-only line, or at the end of
                    ' the text, where ReadLine returns Nothing. Any records after a blank line are
                    ' not imported.
                    While Not String.IsNullOrWhiteSpace(line)
                        Dim sec As Section = New Section()
                        ' Each record line is parsed by Section.load and added through addSection
                        ' with this form as owner.
                        sec.load(line)
                        addSection(sec, Me)
                        line = myStringReader.ReadLine()
                    End While
                    myStringReader.Close()
                End Using
            End Using
            ' The tree and the overlap colouring are rebuilt once, after all sections are added,
            ' and only on the .csd path.
            refreshTreeView()
            colorOverlap()
            setStatus("นำเข้าเรียบร้อย")
        End If
    End Sub

    ''' <summary>
    ''' Applies the same first-file and .csd test as DragDrop, so the drag cursor only promises a
    ''' drop that DragDrop will actually import. Link is the effect that marks acceptance.
    ''' </summary>
    Private Sub SchedulerControl_DragEnter(sender As Object, e As DragEventArgs) Handles SchedulerControl.DragEnter
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.None
            setStatus("")
            Return
        End If
        Dim myFiles As Object
        myFiles = e.Data.GetData(DataFormats.FileDrop)
        Dim fileSource As String = CType(myFiles(0), String)
        If String.Equals(IO.Path.GetExtension(fileSource).ToLower(), ".csd") Then
            e.Effect = DragDropEffects.Link
            ' The label is set directly here, while the other branches go through setStatus.
            LabelStatus.Text = "นำเข้า " & e.Data.GetData(DataFormats.FileDrop)(0)
        Else
            e.Effect = DragDropEffects.None
            setStatus("")
        End If
    End Sub


    ''' <summary>
    ''' Searches Semester linearly. String.Compare with False is case-sensitive, so "ab1" does not
    ''' match "AB1". If a subject with a matching code lacks the number, the loop goes on to any
    ''' later subject with the same code. Throws when no subject yields the section, so callers must
    ''' catch rather than test for Nothing.
    ''' </summary>
    Public Function getSection(ByVal code As String, ByVal number As Integer) As Section
        For Each subj As Subject In Semester
            If String.Compare(subj.code, code, False) = 0 Then
                For Each sec As Section In subj.section
                    If sec.section = number Then
                        Return sec
                    End If
                Next
            End If
        Next
        Throw New Exception("ไม่พบตอนเรียน")
    End Function

    ''' <summary>
    ''' Returns the first subject whose code matches case-sensitively and throws when none does,
    ''' never returning Nothing.
    ''' </summary>
    Public Function getSubject(ByVal code As String) As Subject
        For Each subj As Subject In Semester
            If String.Compare(subj.code, code, False) = 0 Then
                Return subj
            End If
        Next
        Throw New Exception("ไม่พบวิชา")
    End Function

    ''' <summary>
    ''' The appointment text is split on single spaces. The first word is taken as the code and the
    ''' last word as the section number. For example, "XY101 Some Title 3" gives code "XY101" and
    ''' number 3. CInt throws when the last word is not numeric, and getSection throws when nothing
    ''' matches.
    ''' </summary>
    Public Function sectionAtAppointment(ByRef app As Appointment) As Section

        Dim words() As String = app.Subject.Split(" "c)
        Dim code As String = words(0).Trim
        Dim number As Integer = CInt(words(words.Length - 1).Trim)
        Return getSection(code, number)
    End Function

    ''' <summary>
    ''' The editor opens for sectionSelected rather than for the clicked appointment. The wait
    ''' cursor is restored only after the modal dialog closes.
    ''' </summary>
    Private Sub SchedulerControl_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SchedulerControl.MouseDoubleClick
        If SchedulerControl.SelectedAppointments.Count > 0 Then
            Cursor = Cursors.WaitCursor
            EditClass.ShowDialog(Me, sectionSelected)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub SchedulerControl_PopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PopupMenuShowingEventArgs) Handles SchedulerControl.PopupMenuShowing
        ' Clearing every item removes all of the scheduler's built-in right-click entries. The
        ' cast assumes the menu is a DXSubMenuItem.
        CType(e.Menu, DXSubMenuItem).Items.Clear()
    End Sub

    ''' <summary>
    ''' Mirrors the calendar selection into the tree. Only the first selected appointment is used,
    ''' wrapped in a one-element array for getNode, and the first node returned is selected.
    ''' </summary>
    Private Sub SchedulerControl_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchedulerControl.SelectionChanged
        Try
            If SchedulerControl.SelectedAppointments.Count > 0 Then
                TreeViewSubject.SelectedNode = getNode({sectionAtAppointment(SchedulerControl.SelectedAppointments(0))})(0)
            End If
        Catch ex As Exception
            ' A parse failure or an unknown section appears as a message box instead of
            ' propagating out of the event.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "Internet"

    ''' <summary>
    ''' Runs on a worker thread, so the status text goes through ReportProgress and the label is
    ''' updated on the UI thread in ProgressChanged. ReportProgress needs WorkerReportsProgress
    ''' enabled on the worker.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetBit_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCheckInternetBit.DoWork
        BackgroundWorkerCheckInternetBit.ReportProgress(0, "กำลังตรวจสอบการเชื่อมต่อ...")
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(New Uri("http://bit.ly/"))
        Try
            ' Only a completed response counts as connected. GetResponse throws on DNS failure,
            ' timeout or an HTTP error status, and every exception maps to False.
            Dim response As System.Net.WebResponse = request.GetResponse()
            response.Close()
            request = Nothing
            e.Result = True
        Catch ex As Exception
            request = Nothing
            e.Result = False
        End Try
    End Sub

    Private Sub BackgroundWorkerCheckInternetBit_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerCheckInternetBit.ProgressChanged
        LabelStatus.Text = CType(e.UserState, String)
    End Sub

    ''' <summary>
    ''' A cancelled or faulted run returns early, leaving canConnectBit unchanged and showing
    ''' nothing. A True result clears the status, and False shows an error box and sets the status.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetBit_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCheckInternetBit.RunWorkerCompleted
        If e.Cancelled Then
            Exit Sub
        End If
        If Not e.Error Is Nothing Then
            Exit Sub
        End If
        If CType(e.Result, Boolean) = True Then
            canConnectBit = True
            setStatus("")
        Else
            canConnectBit = False
            MessageBox.Show(Me, "ไม่สามารถเชื่อมต่อระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
            setStatus("ไม่สามารถเชื่อมต่อระบบได้")
        End If
    End Sub

    ''' <summary>
    ''' Same probe as the Bit worker against a different host. Its result feeds canConnectMap
    ''' through the completion handler below.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetMap_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorkerCheckInternetMap.DoWork
        BackgroundWorkerCheckInternetMap.ReportProgress(0, "กำลังตรวจสอบการเชื่อมต่อ...")
        Dim request As WebRequest = WebRequest.Create(New Uri("http://wikimapia.org/"))
        Try
            Dim response As WebResponse = request.GetResponse()
            response.Close()
            request = Nothing
            e.Result = True
        Catch ex As Exception
            request = Nothing
            e.Result = False
        End Try
    End Sub

    Private Sub BackgroundWorkerCheckInternetMap_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerCheckInternetMap.ProgressChanged
        LabelStatus.Text = CType(e.UserState, String)
    End Sub

    ''' <summary>
    ''' Same outcome rules as the Bit completion handler, applied to canConnectMap.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetMap_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCheckInternetMap.RunWorkerCompleted
        If e.Cancelled Then
            Exit Sub
        End If
        If Not e.Error Is Nothing Then
            Exit Sub
        End If
        If CType(e.Result, Boolean) = True Then
            canConnectMap = True
            setStatus("")
        Else
            canConnectMap = False
            MessageBox.Show(Me, "ไม่สามารถเชื่อมต่อระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
            setStatus("ไม่สามารถเชื่อมต่อระบบได้")
        End If
    End Sub

#End Region

#Region "Button"

    ''' <summary>
    ''' Removal is allowed when tab 0 has a tree node selected or tab 1 has an appointment selected.
    ''' On any other tab the warning is always shown. The non-short-circuit And and Or evaluate
    ''' every operand, and each operand here is side-effect free.
    ''' </summary>
    Private Sub SimpleButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRemove.Click
        If ((Not (TreeViewSubject.SelectedNode Is Nothing)) And (XtraTabControl.SelectedTabPageIndex = 0)) Or _
            ((SchedulerControl.SelectedAppointments.Count > 0) And (XtraTabControl.SelectedTabPageIndex = 1)) Then
            removeSelectedNode()
        Else
            MessageBox.Show(Me, "กรุณาเลือกวิชาหรือตอนเรียนที่จะลบ", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            setStatus("กรุณาเลือกวิชาหรือตอนเรียนที่จะลบ")
        End If
    End Sub

#End Region

#Region "ContextMenuTree"

    ''' <summary>
    ''' The tree context menu reuses the button handler and passes sender and e through unchanged.
    ''' </summary>
    Private Sub ContextMenuTreeAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTreeAdd.Click
        SimpleButtonAddClass_Click(sender, e)
    End Sub

    Private Sub ContextMenuTreeRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTreeRemove.Click
        SimpleButtonRemove_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The editor opens only when exactly one of sectionSelected and subjectSelected is set. If
    ''' both or neither are set, nothing opens and the cursor simply flips back.
    ''' </summary>
    Private Sub ContextMenuTreeEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuTreeEdit.Click
        Cursor = Cursors.WaitCursor
        If (Not (sectionSelected Is Nothing) AndAlso (subjectSelected Is Nothing)) Then
            EditClass.ShowDialog(Me, sectionSelected)
        ElseIf (sectionSelected Is Nothing) AndAlso (Not (subjectSelected Is Nothing)) Then
            EditClass.ShowDialog(Me, subjectSelected)
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Edit and remove are enabled only when a tree node is selected. Copy and paste are not
    ''' toggled here.
    ''' </summary>
    Private Sub ContextMenuStripTree_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripTree.Opening
        ContextMenuTreeEdit.Enabled = Not TreeViewSubject.SelectedNode Is Nothing
        ContextMenuTreeRemove.Enabled = Not TreeViewSubject.SelectedNode Is Nothing
    End Sub

    Private Sub ContextMenuTreeRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTreeRefresh.Click
        refreshTreeView()
        colorOverlap()
    End Sub

#End Region

#Region "ContextMenuCal"

    Private Sub ContextMenuCalAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalAdd.Click
        SimpleButtonAddClass_Click(sender, e)
    End Sub

    Private Sub ContextMenuCalRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalRemove.Click
        SimpleButtonRemove_Click(sender, e)
    End Sub

    Private Sub ContextMenuCalRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalRefresh.Click
        refreshTreeView()
        colorOverlap()
    End Sub

    ''' <summary>
    ''' Edit and remove are enabled only when at least one appointment is selected.
    ''' </summary>
    Private Sub ContextMenuStripCal_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripCal.Opening
        ContextMenuCalEdit.Enabled = (SchedulerControl.SelectedAppointments.Count > 0)
        ContextMenuCalRemove.Enabled = (SchedulerControl.SelectedAppointments.Count > 0)
    End Sub

    ''' <summary>
    ''' Same exactly-one-of rule as the tree Edit item.
    ''' </summary>
    Private Sub ContextMenuCalEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuCalEdit.Click
        Cursor = Cursors.WaitCursor
        If (Not (sectionSelected Is Nothing) AndAlso (subjectSelected Is Nothing)) Then
            EditClass.ShowDialog(Me, sectionSelected)
        ElseIf (sectionSelected Is Nothing) AndAlso (Not (subjectSelected Is Nothing)) Then
            EditClass.ShowDialog(Me, subjectSelected)
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The three view items act as a radio group. Day maps to the Day view, WeekOne to WorkWeek and
    ''' WeekTwo to Week, and each handler sets all three check marks.
    ''' </summary>
    Private Sub ContextMenuCalViewDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalViewDay.Click
        ContextMenuCalViewDay.Checked = True
        ContextMenuCalViewWeekOne.Checked = False
        ContextMenuCalViewWeekTwo.Checked = False
        SchedulerControl.ActiveViewType = SchedulerViewType.Day
    End Sub

    Private Sub ContextMenuCalViewWeekOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalViewWeekOne.Click
        ContextMenuCalViewDay.Checked = False
        ContextMenuCalViewWeekOne.Checked = True
        ContextMenuCalViewWeekTwo.Checked = False
        SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek
    End Sub

    Private Sub ContextMenuCalViewWeekTwo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuCalViewWeekTwo.Click
        ContextMenuCalViewDay.Checked = False
        ContextMenuCalViewWeekOne.Checked = False
        ContextMenuCalViewWeekTwo.Checked = True
        SchedulerControl.ActiveViewType = SchedulerViewType.Week
    End Sub

#End Region

#Region "ContextMenuText"

    Private Sub ContextMenuTextAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTextAdd.Click
        SimpleButtonAddClass_Click(sender, e)
    End Sub

    Private Sub ContextMenuTextRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTextRefresh.Click
        refreshTreeView()
        colorOverlap()
    End Sub

    Private Sub ContextMenuTextSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTextSelectAll.Click
        MemoEditSubject.SelectAll()
    End Sub

    ''' <summary>
    ''' Copies only the currently selected part of the memo text, not the whole memo.
    ''' </summary>
    Private Sub ContextMenuTextCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuTextCopy.Click
        My.Computer.Clipboard.SetText(MemoEditSubject.SelectedText)
        setStatus("คัดลอกไปยังคลิปบอร์ดแล้ว")
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' IComparer that orders Sections by their timePeriod on one day, breaking ties by section
    ''' number. For example, two sections with equal timePeriod(2) and numbers 3 and 1 give 3 - 1 =
    ''' 2, so section 1 sorts first.
    ''' </summary>
    Private Class sortSec
        Implements IComparer

        ''' <summary>
        ''' Fixed at construction, so each comparer instance sorts by a single day's period.
        ''' </summary>
        Private ReadOnly dayIndex As Integer


        Sub New(i As Integer)
            dayIndex = i
        End Sub

        Public Function Compare(x As [Object], y As [Object]) As Integer Implements IComparer.Compare
            Dim result As Integer
            Dim secX As Section = CType(x, Section)
            Dim secY As Section = CType(y, Section)
            ' Relies on the CompareTo of whatever timePeriod returns for that day index.
            result = secX.timePeriod(dayIndex).CompareTo(secY.timePeriod(dayIndex))
            If result = 0 Then
                result = secX.section - secY.section
            End If
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Cancelling the save dialog exits before anything is written or opened.
    ''' </summary>
    Private Sub ToolStripMenuItemExportPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExportPDF.Click
        If Not SaveFileDialogExportPDF.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        If XtraTabControl.SelectedTabPageIndex = 0 Then
            Using report As New XtraReportExportPDF(toStringPrintTree(), printFont)
                report.ExportToPdf(SaveFileDialogExportPDF.FileName)
            End Using
        ElseIf XtraTabControl.SelectedTabPageIndex = 1 Then
            ' The weekly print style is arranged from the active view: WorkWeek lays days left to
            ' right and Week lays them top to bottom. In Day view the arrangement left by an
            ' earlier export stays as it was.
            If SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.LeftToRight
            ElseIf SchedulerControl.ActiveViewType = SchedulerViewType.Week Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.TopToBottom
            End If
            PrintHelper.ExportToPdf(SchedulerControl, SaveFileDialogExportPDF.FileName)
        Else
            Using report As New XtraReportExportPDF(toStringPrintText(), printFont)
                report.ExportToPdf(SaveFileDialogExportPDF.FileName)
            End Using
        End If
        setStatus("กำลังเปิดไฟล์...")
        ' After writing the file, it is opened with the system's handler. Disposing the Process
        ' object releases its handle and does not close the program it started.
        Using process As System.Diagnostics.Process = New System.Diagnostics.Process()
            process.StartInfo.FileName = SaveFileDialogExportPDF.FileName
            ' Mono 6.8 never reaches its xdg-open fallback when it shell-executes a document, so
            ' there the opener is started by name.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                ' The path is wrapped in quotes so a name containing spaces reaches xdg-open as a
                ' single argument.
                process.StartInfo.Arguments = """" & process.StartInfo.FileName & """"
                process.StartInfo.FileName = "xdg-open"
                process.StartInfo.UseShellExecute = False
            End If
            process.Start()
        End Using
        setStatus("ส่งออกเรียบร้อย")
    End Sub

    Private Sub ToolStripMenuItemExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExportImage.Click
        If Not SaveFileDialogExportImage.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The format comes from the lower-cased extension of the chosen name. Anything
        ' unrecognised falls back to PNG while the name is kept. For example, "plan.jpeg" is not
        ' ".jpg", so PNG data is written to plan.jpeg.
        Dim extension As String = IO.Path.GetExtension(SaveFileDialogExportImage.FileName).ToLower()
        Dim format As Drawing.Imaging.ImageFormat = Nothing
        If extension = ".png" Then
            format = Drawing.Imaging.ImageFormat.Png
        ElseIf extension = ".jpg" Then
            format = Drawing.Imaging.ImageFormat.Jpeg
        ElseIf extension = ".gif" Then
            format = Drawing.Imaging.ImageFormat.Gif
        ElseIf extension = ".tiff" Then
            format = Drawing.Imaging.ImageFormat.Tiff
        ElseIf extension = ".bmp" Then
            format = Drawing.Imaging.ImageFormat.Bmp
        ElseIf extension = ".wmf" Then
            format = Drawing.Imaging.ImageFormat.Wmf
        ElseIf extension = ".emf" Then
            format = Drawing.Imaging.ImageFormat.Emf
        Else
            format = Drawing.Imaging.ImageFormat.Png
        End If
        ' The same options object serves all three export sources below.
        Dim options As New ImageExportOptions(format)
        If XtraTabControl.SelectedTabPageIndex = 0 Then
            Using report As New XtraReportExportPDF(toStringPrintTree(), printFont)
                report.ExportToImage(SaveFileDialogExportImage.FileName, options)
            End Using
        ElseIf XtraTabControl.SelectedTabPageIndex = 1 Then
            ' Same view-to-arrangement rule as the PDF export.
            If SchedulerControl.ActiveViewType = SchedulerViewType.WorkWeek Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.LeftToRight
            ElseIf SchedulerControl.ActiveViewType = SchedulerViewType.Week Then
                printStyleWeekly.ArrangeDays = ArrangeDaysKind.TopToBottom
            End If
            PrintHelper.ExportToImage(SchedulerControl, SaveFileDialogExportImage.FileName, options)
        Else
            Using report As New XtraReportExportPDF(toStringPrintText(), printFont)
                report.ExportToImage(SaveFileDialogExportImage.FileName, options)
            End Using
        End If
        setStatus("ส่งออกเรียบร้อย")
    End Sub

#End Region

#Region "LookAt"

    ''' <summary>
    ''' Codes are returned in Semester order with duplicates kept. An empty Semester gives an empty
    ''' array.
    ''' </summary>
    Public Function GetArrayCode() As String()
        Dim codes As New List(Of String)
        For Each subj As Subject In Semester
            codes.Add(subj.code)
        Next
        Return codes.ToArray
    End Function

    ''' <summary>
    ''' While the connectivity check runs, the related menu items and the button itself are disabled
    ''' to limit re-entry, because DoEvents lets other UI events run during the wait.
    ''' </summary>
    Private Sub CheckButtonLookAt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonLookAt.CheckedChanged
        If CheckButtonLookAt.Checked Then
            ToolStripMenuItemRegMeltaria.Enabled = False
            ToolStripMenuItemTable.Enabled = False
            CheckButtonTable.Enabled = False
            ToolStripMenuItemImportRegMeltaria.Enabled = False
            CheckButtonLookAt.Enabled = False
            ' If a check is already running, no new run is started and the loop just waits for the
            ' existing one.
            If Not BackgroundWorkerCheckInternetReg.IsBusy Then
                BackgroundWorkerCheckInternetReg.RunWorkerAsync()
            End If
            ' The loop blocks this handler while pumping messages, so the worker's progress and
            ' completion events are still delivered on the UI thread.
            While BackgroundWorkerCheckInternetReg.IsBusy
                Application.DoEvents()
            End While
            ToolStripMenuItemRegMeltaria.Enabled = True
            ToolStripMenuItemTable.Enabled = True
            CheckButtonTable.Enabled = True
            ToolStripMenuItemImportRegMeltaria.Enabled = True
            CheckButtonLookAt.Enabled = True
            ' canConnectReg decides the outcome. On failure the button is unchecked, which raises
            ' CheckedChanged again and runs the Close branch below.
            If canConnectReg Then
                DialogLookAt.Show(edu, sem, year)
            Else
                CheckButtonLookAt.Checked = False
            End If
        Else
            DialogLookAt.Close()
        End If
    End Sub

#End Region

#Region "Copy"

    ''' <summary>
    ''' Copies whichever one of sectionSelected and subjectSelected is set. If both or neither are
    ''' set, the clipboard is untouched and no status is shown.
    ''' </summary>
    Private Sub copyObject()
        Cursor = Cursors.WaitCursor
        If (Not (sectionSelected Is Nothing) AndAlso (subjectSelected Is Nothing)) Then
            ' Passing True asks the clipboard to keep the data after this application exits. The
            ' DataObject wrapper names the type as the format, which Mono's clipboard needs.
            Clipboard.SetDataObject(New DataObject(sectionSelected), True)
            setStatus(String.Format("คัดลอกวิชา {0} {1} ตอนเรียนที่ {2} ไปยังคลิปบอร์ดแล้ว", sectionSelected.code, sectionSelected.name, sectionSelected.section))
        ElseIf (sectionSelected Is Nothing) AndAlso (Not (subjectSelected Is Nothing)) Then
            Clipboard.SetDataObject(New DataObject(subjectSelected), True)
            setStatus(String.Format("คัดลอกวิชา {0} {1} ไปยังคลิปบอร์ดแล้ว", subjectSelected.code, subjectSelected.name))
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub ContextMenuTreeCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuTreeCopy.Click
        copyObject()
    End Sub

    Private Sub ContextMenuCalCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuCalCopy.Click
        copyObject()
    End Sub

#End Region

#Region "Paste"

    ''' <summary>
    ''' A Section format is checked before a Subject format. If the clipboard holds neither, nothing
    ''' changes and no undo snapshot is pushed.
    ''' </summary>
    Private Sub pasteObject()
        Cursor = Cursors.WaitCursor
        Dim dataObject As IDataObject = Clipboard.GetDataObject()
        If dataObject.GetDataPresent(GetType(Section)) Then
            Dim sec As Section = CType(dataObject.GetData(GetType(Section)), Section)
            ' The undo snapshot is taken before any addSection call, so one undo reverts the whole
            ' paste.
            pushStackUndo()
            addSection(sec, Me)
            refreshTreeView()
            colorOverlap()
            setStatus(String.Format("วางวิชา {0} {1} ตอนเรียนที่ {2} จากคลิปบอร์ดแล้ว", sec.code, sec.name, sec.section))
        ElseIf (dataObject.GetDataPresent(GetType(Subject))) Then
            Dim subj As Subject = CType(dataObject.GetData(GetType(Subject)), Subject)
            pushStackUndo()
            ' A pasted Subject is added section by section through addSection, and the tree and
            ' the colouring are then rebuilt once after the loop.
            For Each sec As Section In subj.section
                addSection(sec, Me)
            Next
            refreshTreeView()
            colorOverlap()
            setStatus(String.Format("วางวิชา {0} {1} จากคลิปบอร์ดแล้ว", subj.code, subj.name))
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub ContextMenuTreePaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuTreePaste.Click
        pasteObject()
    End Sub

    Private Sub ContextMenuCalPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuCalPaste.Click
        pasteObject()
    End Sub

#End Region

End Class
