' Holds the menu, toolbar and tree handlers of the class-schedule form, with the undo/redo history
' and the status-bar logic. Every edit path (file import, drag-and-drop, imported sections, added
' classes) takes an undo snapshot of Semester, calls addSection, then refreshTreeView and
' colorOverlap, and ends with setStatus. Each online feature first runs a BackgroundWorker
' connection check while the UI thread pumps messages. It then reads the canConnect flag that the
' worker's completion handler sets, and opens the related window only on success. Checked menu
' items and check buttons open their windows when checked and close them when unchecked.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Native


Partial Public Class FormClassSchedule
    Inherits System.Windows.Forms.Form

    'Font ที่เลือก
    Private printFont As Font = New Font("Microsoft Sans Serif", 10)
    '=========================================================================
    'ภาคเรียน
    Public Semester As ArrayList = New ArrayList
    'แสดงพับไว้
    Public collapse As New ArrayList
    'ตัวเข้ารหัส
    Private cryp As Crypto = New Crypto("CRYPTO_KEY_PLACEHOLDER")
    'ที่อยู่ไฟล์
    Private savePath As String = String.Empty
    ''' <summary>
    ''' Undo snapshots are held in a List rather than a Stack so that the oldest entry can be
    ''' dropped from index 0 when the history reaches its cap. Redo snapshots use a plain stack that
    ''' any new edit clears.
    ''' </summary>
    Private nodeTreeView As ArrayList = New ArrayList
    'ปีที่เลือก
    Private year As Integer = Convert.ToInt32(DateTime.Now.ToString("yyyy", New CultureInfo("th-TH").DateTimeFormat))
    'Undo & Redo
    Private listUndo As New List(Of ArrayList)
    ''' <summary>
    ''' Every time one of these holds snapshots, Semester is replaced by the snapshot itself rather
    ''' than by a copy.
    ''' </summary>
    Private stackRedo As New Stack(Of ArrayList)
    '=========================================================================

    Private Sub ToolStripMenuItemRegMeltaria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRegMeltaria.Click
        ' Checking the item opens the login window only after a successful connection check.
        ' Unchecking it closes both the registration window and its login window.
        If ToolStripMenuItemRegMeltaria.Checked Then
            ' These five controls can all start the same connection check. They are disabled first
            ' because DoEvents below still processes user clicks, and a second click would
            ' otherwise start a nested wait loop.
            ToolStripMenuItemRegMeltaria.Enabled = False
            ToolStripMenuItemTable.Enabled = False
            CheckButtonTable.Enabled = False
            ToolStripMenuItemImportRegMeltaria.Enabled = False
            CheckButtonLookAt.Enabled = False
            If Not BackgroundWorkerCheckInternetReg.IsBusy Then
                BackgroundWorkerCheckInternetReg.RunWorkerAsync()
            End If
            ' The loop pumps messages so that the worker's progress and completion handlers run on
            ' the UI thread. As a result, canConnectReg has been set by the time the loop ends.
            While BackgroundWorkerCheckInternetReg.IsBusy
                Application.DoEvents()
            End While
            ToolStripMenuItemRegMeltaria.Enabled = True
            ToolStripMenuItemTable.Enabled = True
            CheckButtonTable.Enabled = True
            ToolStripMenuItemImportRegMeltaria.Enabled = True
            CheckButtonLookAt.Enabled = True
            If canConnectReg Then
                My.Forms.RegMeltariaLogin.Show()
            Else
                ' On failure the check mark is undone, so the menu does not show a window as open
                ' when none is.
                ToolStripMenuItemRegMeltaria.Checked = False
            End If
        Else
            My.Forms.RegMeltaria.Close()
            My.Forms.RegMeltariaLogin.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text exported depends on the active tab: page 0 writes the tree text and any other page
    ''' writes the text view. SaveTextToFile reports a failure through errInfo, and an empty string
    ''' after the call counts as success.
    ''' </summary>
    Private Sub ToolStripMenuItemExportText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExportText.Click
        If SaveFileDialogExportText.ShowDialog(Me) = DialogResult.OK Then
            Dim errInfo As String = ""
            If XtraTabControl.SelectedTabPageIndex = 0 Then
                SaveTextToFile(toStringPrintTree(), SaveFileDialogExportText.FileName, errInfo)
            Else
                SaveTextToFile(toStringPrintText(), SaveFileDialogExportText.FileName, errInfo)
            End If
            If errInfo <> "" Then
                MessageBox.Show(Me, errInfo, "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                setStatus(errInfo)
                Return
            End If
            setStatus("ส่งออกเรียบร้อย")
        End If
    End Sub

    Private Sub ToolStripMenuItemTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTable.Click
        If ToolStripMenuItemTable.Checked Then
            ToolStripMenuItemRegMeltaria.Enabled = False
            ToolStripMenuItemTable.Enabled = False
            CheckButtonTable.Enabled = False
            ToolStripMenuItemImportRegMeltaria.Enabled = False
            CheckButtonLookAt.Enabled = False
            If Not BackgroundWorkerCheckInternetReg.IsBusy Then
                BackgroundWorkerCheckInternetReg.RunWorkerAsync()
            End If
            While BackgroundWorkerCheckInternetReg.IsBusy
                Application.DoEvents()
            End While
            ToolStripMenuItemRegMeltaria.Enabled = True
            ToolStripMenuItemTable.Enabled = True
            CheckButtonTable.Enabled = True
            ToolStripMenuItemImportRegMeltaria.Enabled = True
            CheckButtonLookAt.Enabled = True
            If canConnectReg Then
                ' Passes the education level, semester index and selected year, which the class
                ' window uses for its query.
                My.Forms.MeltariaClass.Show(edu, sem, CStr(year))
            Else
                ToolStripMenuItemTable.Checked = False
            End If
        Else
            My.Forms.MeltariaClass.Close()
        End If
    End Sub

    ''' <summary>
    ''' Setting Checked from code does not raise Click, so this only syncs the check mark and
    ''' neither opens nor closes the class window.
    ''' </summary>
    Public Sub setMeltariaClassChecked(ByVal check As Boolean)
        ToolStripMenuItemTable.Checked = check
    End Sub

    ''' <summary>
    ''' The file is validated with isCorrectFile before anything is read. An invalid file leaves
    ''' Semester and the undo history untouched.
    ''' </summary>
    Private Sub ToolStripMenuItemImportCSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemImportCSD.Click
        If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Using sr As New IO.StreamReader(OpenFileDialog.FileName)
                If Not isCorrectFile(OpenFileDialog.FileName) Then
                    MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    sr.Close()
                    setStatus("ไฟล์ไม่ถูกต้อง")
                    Exit Sub
                End If

                ' The snapshot is taken after validation and before the sections are added, so a
                ' single undo removes the whole import.
                pushStackUndo()

                Dim text As String = cryp.DecryptData(sr.ReadToEnd())
                sr.Close()

                Using reader As New IO.StringReader(text)
                    ' The first three decrypted lines are skipped, and the fourth line is the
                    ' first section record. For example, three header lines followed by three
                    ' section lines and then a blank line or the end of the text adds three
                    ' sections. ReadLine returns Nothing at the end, and IsNullOrWhiteSpace treats
                    ' that the same as a blank line.
                    Dim line As String = reader.ReadLine()
                    line = reader.ReadLine()
                    line = reader.ReadLine()
                    line = reader.ReadLine()

                    Do Until (String.IsNullOrWhiteSpace(line))
                        Dim newSection As Section = New Section()
                        newSection.load(line)
                        addSection(newSection, Me)
                        line = reader.ReadLine()
                    Loop
                    reader.Close()
                End Using
            End Using
            refreshTreeView()
            colorOverlap()
            setStatus("นำเข้าเรียบร้อย")
        End If
    End Sub

    ''' <summary>
    ''' Adds one section that was built elsewhere through the same snapshot, add, refresh and
    ''' recolor steps as a file import.
    ''' </summary>
    Public Sub importSection(ByVal sec As Section)
        pushStackUndo()
        addSection(sec, Me)
        refreshTreeView()
        colorOverlap()
        setStatus("นำเข้าเรียบร้อย")
    End Sub

    ''' <summary>
    ''' Unlike the other online items, this one is not a toggle: every click runs the check and, on
    ''' success, opens the import dialog modally with the current level, semester, year and a fixed
    ''' "21" argument.
    ''' </summary>
    Private Sub ToolStripMenuItemImportRegMeltaria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemImportRegMeltaria.Click
        ToolStripMenuItemRegMeltaria.Enabled = False
        ToolStripMenuItemTable.Enabled = False
        CheckButtonTable.Enabled = False
        ToolStripMenuItemImportRegMeltaria.Enabled = False
        CheckButtonLookAt.Enabled = False
        If Not BackgroundWorkerCheckInternetReg.IsBusy Then
            BackgroundWorkerCheckInternetReg.RunWorkerAsync()
        End If
        While BackgroundWorkerCheckInternetReg.IsBusy
            Application.DoEvents()
        End While
        ToolStripMenuItemRegMeltaria.Enabled = True
        ToolStripMenuItemTable.Enabled = True
        CheckButtonTable.Enabled = True
        ToolStripMenuItemImportRegMeltaria.Enabled = True
        CheckButtonLookAt.Enabled = True
        If canConnectReg Then
            My.Forms.DialogImportFromCode.ShowDialog(Me, edu, sem, CStr(year), "21")
        Else
            ToolStripMenuItemImportRegMeltaria.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' This handler listens to CheckedChanged, so setting CheckButtonTable.Checked = False inside
    ''' it runs the handler again. That second run takes the Else branch and closes TableWeb.
    ''' </summary>
    Private Sub CheckButtonTable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButtonTable.CheckedChanged
        If CheckButtonTable.Checked Then
            ' And and Or do not short-circuit, so both tab tests are always evaluated. The button
            ' needs either a tree node selected on page 0 or at least one appointment selected on
            ' page 1.
            If (Not TreeViewSubject.SelectedNode Is Nothing And XtraTabControl.SelectedTabPageIndex = 0) Or (SchedulerControl.SelectedAppointments.Count > 0 And XtraTabControl.SelectedTabPageIndex = 1) Then
                ToolStripMenuItemRegMeltaria.Enabled = False
                ToolStripMenuItemTable.Enabled = False
                CheckButtonTable.Enabled = False
                ToolStripMenuItemImportRegMeltaria.Enabled = False
                CheckButtonLookAt.Enabled = False
                If Not BackgroundWorkerCheckInternetReg.IsBusy Then
                    BackgroundWorkerCheckInternetReg.RunWorkerAsync()
                End If
                While BackgroundWorkerCheckInternetReg.IsBusy
                    Application.DoEvents()
                End While
                ToolStripMenuItemRegMeltaria.Enabled = True
                ToolStripMenuItemTable.Enabled = True
                CheckButtonTable.Enabled = True
                ToolStripMenuItemImportRegMeltaria.Enabled = True
                CheckButtonLookAt.Enabled = True
                If canConnectReg Then
                    ' The subject code is read from the node currently selected in the tree.
                    My.Forms.TableWeb.Show(edu, sem, CStr(year), subjectAtTreeNode(TreeViewSubject.SelectedNode.FullPath).code)
                Else
                    CheckButtonTable.Checked = False
                End If
            Else
                MessageBox.Show(Me, "กรุณาเลือกวิชาหรือตอนเรียนที่จะแสดง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                setStatus("กรุณาเลือกวิชาหรือตอนเรียนที่จะแสดง")
                CheckButtonTable.Checked = False
            End If
        Else
            My.Forms.TableWeb.Close()
        End If
    End Sub

    ''' <summary>
    ''' Because the button reacts to CheckedChanged, a changed value here re-runs that handler.
    ''' False closes TableWeb, and True starts the selection and connection check.
    ''' </summary>
    Public Sub setButtonTable(ByVal check As Boolean)
        CheckButtonTable.Checked = check
    End Sub

    ''' <summary>
    ''' Same check-then-open pattern as the registration items, but it uses the map worker and its
    ''' canConnectMap flag. Only the map item is disabled during the wait.
    ''' </summary>
    Private Sub ToolStripMenuItemMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemMap.Click
        If ToolStripMenuItemMap.Checked Then
            ToolStripMenuItemMap.Enabled = False
            If Not BackgroundWorkerCheckInternetMap.IsBusy Then
                BackgroundWorkerCheckInternetMap.RunWorkerAsync()
            End If
            While BackgroundWorkerCheckInternetMap.IsBusy
                Application.DoEvents()
            End While
            ToolStripMenuItemMap.Enabled = True
            If canConnectMap Then
                My.Forms.MapMeltaria.Show()
            Else
                ToolStripMenuItemMap.Checked = False
            End If
        Else
            My.Forms.MapMeltaria.Close()
        End If
    End Sub

    Public Sub setMapChecked(ByVal check As Boolean)
        ToolStripMenuItemMap.Checked = check
    End Sub

    ''' <summary>
    ''' Must be called before Semester is changed. The snapshot holds the clone of each subject, so
    ''' later edits to the live list do not alter it. Once 32 snapshots are stored, the oldest is
    ''' removed before adding, which keeps the history at 32. Clearing the redo stack is needed
    ''' because redo snapshots stop applying once a new edit has been made.
    ''' </summary>
    Public Sub pushStackUndo()
        Dim copy As New ArrayList
        Dim subject As Object
        For Each subject In Semester
            copy.Add(subject.clone())
        Next
        If listUndo.Count >= 32 Then
            listUndo.RemoveAt(0)
        End If
        listUndo.Add(copy)
        ToolStripMenuItemUndo.Enabled = True
        stackRedo.Clear()
        ToolStripMenuItemRedo.Enabled = False
    End Sub

    ''' <summary>
    ''' The selected node's path, and whether it is a section, are recorded before Semester is
    ''' swapped, because refreshTreeView rebuilds the nodes. After the swap the same path is looked
    ''' up in the restored data so that the selection can be put back.
    ''' </summary>
    Private Sub ToolStripMenuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemUndo.Click
        Dim isSection As Boolean
        Dim path As String = String.Empty
        Dim selected As Object = Nothing
        If TreeViewSubject.SelectedNode IsNot Nothing Then
            path = TreeViewSubject.SelectedNode.FullPath
        End If
        isSection = False
        ' A node with a parent is a section under its subject, and a root node is a subject. This
        ' decides whether the path is resolved with sectionAtTreeNode or subjectAtTreeNode.
        If TreeViewSubject.SelectedNode IsNot Nothing AndAlso TreeViewSubject.SelectedNode.Parent IsNot Nothing Then
            isSection = True
        End If
        ' The current list itself goes onto the redo stack, and the newest snapshot becomes the
        ' live Semester and leaves the undo list.
        stackRedo.Push(Semester)
        Semester = listUndo(listUndo.Count - 1)
        listUndo.RemoveAt(listUndo.Count - 1)
        refreshTreeView()
        colorOverlap()
        setStatus("ยกเลิกเรียบร้อย")
        ToolStripMenuItemRedo.Enabled = True
        If listUndo.Count = 0 Then
            ToolStripMenuItemUndo.Enabled = False
        End If
        Dim nodes() As Object
        Try
            If isSection Then
                selected = sectionAtTreeNode(path)
            Else
                selected = subjectAtTreeNode(path)
            End If
            If selected IsNot Nothing Then
                nodes = getNode(New Object() {selected})
                If nodes.Length > 0 Then
                    TreeViewSubject.SelectedNode = CType(nodes(0), TreeNode)
                    TreeViewSubject.SelectedNode.EnsureVisible()
                    TreeViewSubject.Focus()
                End If
            End If
        Catch ex As Exception
            TreeViewSubject.SelectedNode = TreeViewSubject.TopNode
            TreeViewSubject.SelectedNode.EnsureVisible()
            TreeViewSubject.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of undo: the current list is appended to the undo history and the most recent redo
    ''' snapshot becomes Semester. The selection is then restored by path in the same way.
    ''' </summary>
    Private Sub ToolStripMenuItemRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRedo.Click
        Dim isSection As Boolean
        Dim path As String = String.Empty
        Dim selected As Object = Nothing
        If TreeViewSubject.SelectedNode IsNot Nothing Then
            path = TreeViewSubject.SelectedNode.FullPath
        End If
        isSection = False
        If TreeViewSubject.SelectedNode IsNot Nothing AndAlso TreeViewSubject.SelectedNode.Parent IsNot Nothing Then
            isSection = True
        End If
        listUndo.Add(Semester)
        Semester = stackRedo.Pop()
        refreshTreeView()
        colorOverlap()
        setStatus("ทำซ้ำเรียบร้อย")
        ToolStripMenuItemUndo.Enabled = True
        If stackRedo.Count = 0 Then
            ToolStripMenuItemRedo.Enabled = False
        End If
        Dim nodes() As Object
        Try
            If isSection Then
                selected = sectionAtTreeNode(path)
            Else
                selected = subjectAtTreeNode(path)
            End If
            If selected IsNot Nothing Then
                nodes = getNode(New Object() {selected})
                If nodes.Length > 0 Then
                    TreeViewSubject.SelectedNode = CType(nodes(0), TreeNode)
                    TreeViewSubject.SelectedNode.EnsureVisible()
                    TreeViewSubject.Focus()
                End If
            End If
        Catch ex As Exception
            TreeViewSubject.SelectedNode = TreeViewSubject.TopNode
            TreeViewSubject.SelectedNode.EnsureVisible()
            TreeViewSubject.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog result is not checked. On Cancel, FontDialog.Font still holds printFont as
    ''' assigned before the dialog was shown, so printFont and the scheduler keep their font.
    ''' </summary>
    Private Sub ToolStripMenuItemFontSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemFontSetup.Click
        FontDialog.Font = printFont
        FontDialog.ShowDialog(Me)
        printFont = FontDialog.Font
        SchedulerControl.Font = FontDialog.Font
    End Sub

    Private Sub ToolStripMenuItemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAbout.Click
        My.Forms.AboutBox.ShowDialog(Me)
    End Sub

    Private Sub ToolStripMenuItemIDMeltaria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemIDMeltaria.Click
        If ToolStripMenuItemIDMeltaria.Checked Then
            ' Show(Me) makes the ID window owned by this form.
            My.Forms.CheckID.Show(Me)
        Else
            My.Forms.CheckID.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds one pair per subject: its code and the sorted section values taken from its section
    ''' collection. For example, a subject with sections 3, 1 and 2 yields {code, [1, 2, 3]}. The
    ''' result is built from Semester at call time and does not stay linked to later edits.
    ''' </summary>
    Public Function getCodeAndSection() As ArrayList
        Dim result As New ArrayList
        Dim sections As ArrayList
        Dim subject, sec As Object
        For Each subject In Semester
            sections = New ArrayList
            For Each sec In subject.section
                sections.Add(sec.section)
            Next
            sections.Sort()
            result.Add(New Object() {subject.code, sections})
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same connection-check pattern for the update window, using the worker that sets
    ''' canConnectBit.
    ''' </summary>
    Private Sub ToolStripMenuItemUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemUpdate.Click
        ToolStripMenuItemUpdate.Enabled = False
        If Not BackgroundWorkerCheckInternetBit.IsBusy Then
            BackgroundWorkerCheckInternetBit.RunWorkerAsync()
        End If
        While BackgroundWorkerCheckInternetBit.IsBusy
            Application.DoEvents()
        End While
        ToolStripMenuItemUpdate.Enabled = True
        If canConnectBit Then
            My.Forms.UpdateForm.ShowDialog(Me)
        Else
            ToolStripMenuItemUpdate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The new year is applied to the tree through the tree-refresh handler. If TableWeb has been
    ''' loaded, it is given the year and sent back to its query page. askToSave marks the schedule
    ''' as changed.
    ''' </summary>
    Private Sub SpinEditYear_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinEditYear.EditValueChanged
        year = Convert.ToInt32(SpinEditYear.Value)
        ContextMenuTreeRefresh_Click(sender, e)
        If My.Forms.TableWeb.loaded Then
            My.Forms.TableWeb.year = CStr(year)
            My.Forms.TableWeb.WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        End If
        askToSave = True
    End Sub

    Private Sub ComboBoxEdu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEdu.SelectedIndexChanged
        edu = ComboBoxEdu.SelectedIndex
        askToSave = True
        ' The semester index is saved first and restored afterwards, so the user's choice survives
        ' relabeling the three entries. Level index 1 uses numbered terms, and every other level
        ' uses named terms.
        Dim semIndex As Integer = ComboBoxSem.SelectedIndex
        If ComboBoxEdu.SelectedIndex = 1 Then
            ComboBoxSem.Items(0) = "1"
            ComboBoxSem.Items(1) = "2"
            ComboBoxSem.Items(2) = "3"
        Else
            ComboBoxSem.Items(0) = "ต้น"
            ComboBoxSem.Items(1) = "ปลาย"
            ComboBoxSem.Items(2) = "ฤดูร้อน"
        End If
        ComboBoxSem.SelectedIndex = semIndex
        ContextMenuTreeRefresh_Click(sender, e)
        If My.Forms.TableWeb.Visible Then
            My.Forms.TableWeb.edu = edu
            My.Forms.TableWeb.WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        End If
    End Sub

    ''' <summary>
    ''' Stores the semester index, refreshes the tree, and reloads TableWeb's query page only while
    ''' that window is visible.
    ''' </summary>
    Private Sub ComboBoxSem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSem.SelectedIndexChanged
        sem = ComboBoxSem.SelectedIndex
        ContextMenuTreeRefresh_Click(sender, e)
        If My.Forms.TableWeb.Visible Then
            My.Forms.TableWeb.sem = sem
            My.Forms.TableWeb.WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        End If
        askToSave = True
    End Sub

    Private Sub TreeViewSubject_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewSubject.NodeMouseClick
        ' WinForms does not select a node on right-click by default. Selecting it here makes the
        ' context menu act on the node that was clicked.
        If e.Button = MouseButtons.Right Or e.Button = MouseButtons.Left Then
            TreeViewSubject.SelectedNode = e.Node
        End If
    End Sub

    Private Sub TreeViewSubject_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewSubject.NodeMouseDoubleClick
        ' The editor opens only when the double-click's X lies within the node's label bounds, so
        ' double-clicks on the indent or the expand glyph do not open it. Exactly one of
        ' sectionSelected and subjectSelected must be set.
        If e.X >= e.Node.Bounds.Left AndAlso e.X <= e.Node.Bounds.Right Then
            Me.Cursor = Cursors.WaitCursor
            If sectionSelected IsNot Nothing AndAlso subjectSelected Is Nothing Then
                My.Forms.EditClass.ShowDialog(Me, sectionSelected)
            ElseIf sectionSelected Is Nothing AndAlso subjectSelected IsNot Nothing Then
                My.Forms.EditClass.ShowDialog(Me, subjectSelected)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Opens the add dialog seeded with the selected section or subject, or empty when neither is
    ''' selected or both are.
    ''' </summary>
    Private Sub SimpleButtonAddClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonAddClass.Click
        Me.Cursor = Cursors.WaitCursor
        If sectionSelected IsNot Nothing AndAlso subjectSelected Is Nothing Then
            My.Forms.AddClass.ShowDialog(Me, sectionSelected)
        ElseIf sectionSelected Is Nothing AndAlso subjectSelected IsNot Nothing Then
            My.Forms.AddClass.ShowDialog(Me, subjectSelected)
        Else
            My.Forms.AddClass.ShowDialog(Me)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns False when addSection gives back an empty status, which means the section was not
    ''' added; the tree is then not refreshed. On success, the new section's node is selected and
    ''' scrolled into view, and the returned status is shown.
    ''' </summary>
    Public Function addClassSection(ByVal sec As Section, ByRef owner As IWin32Window) As Boolean
        pushStackUndo()
        Dim status As String = addSection(sec, owner)
        If String.Equals(status, "") Then
            Return False
        End If
        refreshTreeView()
        colorOverlap()
        Dim nodes() As Object
        nodes = getNode(New Object() {sec})
        If nodes.Length > 0 Then
            TreeViewSubject.SelectedNode = CType(nodes(0), TreeNode)
            TreeViewSubject.SelectedNode.EnsureVisible()
            TreeViewSubject.Focus()
        End If
        setStatus(status)
        Return True
    End Function

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TreeViewDblClickHack = New TreeViewDoubleClickHack(TreeViewSubject)
    End Sub

    ''' <summary>
    ''' The timer is stopped first so that an earlier message's countdown cannot clear this one
    ''' early. Only a non-empty message starts the timer, so an empty string clears the label at
    ''' once with nothing pending.
    ''' </summary>
    Public Sub setStatus(ByVal status As String)
        TimerStatus.Stop()
        LabelStatus.Text = status
        If Not String.Equals(status, "") Then
            TimerStatus.Start()
        End If
    End Sub

    ''' <summary>
    ''' Stopping the timer on its first tick makes each message clear once.
    ''' </summary>
    Private Sub TimerStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        LabelStatus.Text = ""
        TimerStatus.Stop()
    End Sub

    ''' <summary>
    ''' Any response from the site counts as connected. Any exception, whether from the network, DNS
    ''' or an HTTP error status, gives False.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetReg_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCheckInternetReg.DoWork
        BackgroundWorkerCheckInternetReg.ReportProgress(0, "กำลังตรวจสอบการเชื่อมต่อ...")
        Dim req As System.Net.WebRequest = Net.WebRequest.Create(New Uri("https://www.reg.meltaria.ac.th/"))
        Try
            Dim r As System.Net.WebResponse = req.GetResponse()
            r.Close()
            req = Nothing
            e.Result = True
        Catch ex As Exception
            req = Nothing
            e.Result = False
        End Try
    End Sub

    Private Sub BackgroundWorkerCheckInternetReg_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerCheckInternetReg.ProgressChanged
        ' This is written directly rather than through setStatus, so it has no timeout and stays
        ' until the completion handler replaces it.
        LabelStatus.Text = e.UserState
    End Sub

    ''' <summary>
    ''' When the work is cancelled or fails, nothing happens, and the flag keeps its previous value.
    ''' </summary>
    Private Sub BackgroundWorkerCheckInternetReg_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCheckInternetReg.RunWorkerCompleted
        If e.Cancelled = True Then

        ElseIf e.Error IsNot Nothing Then

        Else
            If e.Result Then
                canConnectReg = True
                ' Clears the "checking" text that the progress handler wrote without a timeout.
                setStatus("")
            Else
                canConnectReg = False
                MessageBox.Show(Me, "ไม่สามารถเชื่อมต่อระบบได้", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                setStatus("ไม่สามารถเชื่อมต่อระบบได้")
            End If
        End If
    End Sub

#Region "Drag n' Drop"
    ''' <summary>
    ''' Only the first dropped file is used, and only when its extension is .csd in any letter case.
    ''' It then goes through the same validate, snapshot, decrypt and line-by-line import as the
    ''' menu's file import.
    ''' </summary>
    Private Sub XtraTabControl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles XtraTabControl.DragDrop
        Dim info As Object = (e.Data.GetData(DataFormats.FileDrop))
        Dim FileName As String = info(0).ToString()

        If String.Equals(IO.Path.GetExtension(FileName).ToLower(), ".csd") Then
            Using sr As New IO.StreamReader(FileName)
                If Not isCorrectFile(FileName) Then
                    MessageBox.Show(Me, "ไฟล์ไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    sr.Close()
                    setStatus("ไฟล์ไม่ถูกต้อง")
                    Exit Sub
                End If

                pushStackUndo()

                Dim text As String = cryp.DecryptData(sr.ReadToEnd())
                sr.Close()

                Using reader As New IO.StringReader(text)
                    Dim line As String = reader.ReadLine()
                    line = reader.ReadLine()
                    line = reader.ReadLine()
                    line = reader.ReadLine()

                    Do Until (String.IsNullOrWhiteSpace(line))
                        Dim newSection As Section = New Section()
                        newSection.load(line)
                        addSection(newSection, Me)
                        line = reader.ReadLine()
                    Loop
                    reader.Close()
                End Using
            End Using
            refreshTreeView()
            colorOverlap()
            setStatus("นำเข้าเรียบร้อย")
        End If
    End Sub

    ''' <summary>
    ''' A drop is accepted as a link only when the first file is a .csd. Its name is written
    ''' straight to the label, with no clearing timer, while the drag is over the control. Any other
    ''' data gets no drop effect and clears the label.
    ''' </summary>
    Private Sub XtraTabControl_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles XtraTabControl.DragEnter
        Dim info As Object = e.Data.GetData(DataFormats.FileDrop)
        If info IsNot Nothing AndAlso String.Equals(IO.Path.GetExtension(info(0)).ToLower(), ".csd") Then
            e.Effect = DragDropEffects.Link
            LabelStatus.Text = "นำเข้า " & e.Data.GetData(DataFormats.FileDrop)(0)
        Else
            e.Effect = DragDropEffects.None
            setStatus("")
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Keeps the three view items of the context menu in step with the scheduler view that is about
    ''' to become active. A view other than Day, WorkWeek or Week leaves all three unchecked.
    ''' </summary>
    Private Sub SchedulerControl_ActiveViewChanging(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.ActiveViewChangingEventArgs) Handles SchedulerControl.ActiveViewChanging
        ContextMenuCalViewDay.Checked = e.NewView.Type = SchedulerViewType.Day
        ContextMenuCalViewWeekOne.Checked = e.NewView.Type = SchedulerViewType.WorkWeek
        ContextMenuCalViewWeekTwo.Checked = e.NewView.Type = SchedulerViewType.Week
    End Sub
End Class
