Partial Class FormClassSchedule
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormClassSchedule))
        Dim DailyPrintStyle2 As DevExpress.XtraScheduler.Printing.DailyPrintStyle = New DevExpress.XtraScheduler.Printing.DailyPrintStyle
        Dim WeeklyPrintStyle2 As DevExpress.XtraScheduler.Printing.WeeklyPrintStyle = New DevExpress.XtraScheduler.Printing.WeeklyPrintStyle
        Dim MonthlyPrintStyle2 As DevExpress.XtraScheduler.Printing.MonthlyPrintStyle = New DevExpress.XtraScheduler.Printing.MonthlyPrintStyle
        Dim TriFoldPrintStyle2 As DevExpress.XtraScheduler.Printing.TriFoldPrintStyle = New DevExpress.XtraScheduler.Printing.TriFoldPrintStyle
        Dim CalendarDetailsPrintStyle2 As DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle = New DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle
        Dim MemoPrintStyle2 As DevExpress.XtraScheduler.Printing.MemoPrintStyle = New DevExpress.XtraScheduler.Printing.MemoPrintStyle
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeRuler3 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItemFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemImport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemImportCSD = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemImportRegMeltaria = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemExport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemExportText = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemExportICalendar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemExportPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemExportImage = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemFontSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemManual = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemRegMeltaria = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTable = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemMap = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemIDMeltaria = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.TreeViewSubject = New System.Windows.Forms.TreeView
        Me.ContextMenuStripTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuTreeAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuTreeEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuTreeRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuTreeRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuTreeCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuTreePaste = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.SaveFileDialogExportText = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialogExportPDF = New System.Windows.Forms.SaveFileDialog
        Me.FontDialog = New System.Windows.Forms.FontDialog
        Me.BuildingDataSet = New ClassSchedule.BuildingDataSet
        Me.BuildingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BuildingTableAdapter = New ClassSchedule.BuildingDataSetTableAdapters.BuildingTableAdapter
        Me.LabelEdu = New System.Windows.Forms.Label
        Me.SimpleButtonAddClass = New DevExpress.XtraEditors.SimpleButton
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorkerCheckInternetReg = New System.ComponentModel.BackgroundWorker
        Me.CheckButtonTable = New DevExpress.XtraEditors.CheckButton
        Me.LabelSem = New System.Windows.Forms.Label
        Me.LabelYear = New System.Windows.Forms.Label
        Me.SpinEditYear = New DevExpress.XtraEditors.SpinEdit
        Me.ComboBoxEdu = New System.Windows.Forms.ComboBox
        Me.ComboBoxSem = New System.Windows.Forms.ComboBox
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.LabelStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.SchedulerControl = New DevExpress.XtraScheduler.SchedulerControl
        Me.ContextMenuStripCal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuCalAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuCalRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalView = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalViewDay = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalViewWeekOne = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalViewWeekTwo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuCalCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuCalPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.SchedulerStorageSubject = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.XtraTabControl = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPageTree = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPageCal = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPageText = New DevExpress.XtraTab.XtraTabPage
        Me.MemoEditSubject = New DevExpress.XtraEditors.MemoEdit
        Me.ContextMenuStripText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuTextAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuTextRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuTextSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuTextCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorkerCheckInternetMap = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorkerCheckInternetBit = New System.ComponentModel.BackgroundWorker
        Me.SimpleButtonRemove = New DevExpress.XtraEditors.SimpleButton
        Me.SaveFileDialogExportiCalendar = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialogExportImage = New System.Windows.Forms.SaveFileDialog
        Me.CheckButtonLookAt = New DevExpress.XtraEditors.CheckButton
        Me.MenuStrip.SuspendLayout()
        Me.ContextMenuStripTree.SuspendLayout()
        CType(Me.BuildingDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuildingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinEditYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        CType(Me.SchedulerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripCal.SuspendLayout()
        CType(Me.SchedulerStorageSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl.SuspendLayout()
        Me.XtraTabPageTree.SuspendLayout()
        Me.XtraTabPageCal.SuspendLayout()
        Me.XtraTabPageText.SuspendLayout()
        CType(Me.MemoEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripText.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemFile, Me.ToolStripMenuItemEdit, Me.ToolStripMenuItemHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(509, 24)
        Me.MenuStrip.TabIndex = 4
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ToolStripMenuItemFile
        '
        Me.ToolStripMenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNew, Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemSave, Me.ToolStripMenuItemSaveAs, Me.ToolStripSeparator3, Me.ToolStripMenuItemImport, Me.ToolStripMenuItemExport, Me.ToolStripSeparator2, Me.ToolStripMenuItemFontSetup, Me.ToolStripMenuItemPreview, Me.ToolStripMenuItemPrint, Me.ToolStripSeparator1, Me.ToolStripMenuItemClose})
        Me.ToolStripMenuItemFile.Name = "ToolStripMenuItemFile"
        Me.ToolStripMenuItemFile.Size = New System.Drawing.Size(59, 20)
        Me.ToolStripMenuItemFile.Text = "แฟ้ม (&F)"
        '
        'ToolStripMenuItemNew
        '
        Me.ToolStripMenuItemNew.Image = CType(resources.GetObject("ToolStripMenuItemNew.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew"
        Me.ToolStripMenuItemNew.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItemNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemNew.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemNew.Text = "สร้างใหม่ (&N)"
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Image = CType(resources.GetObject("ToolStripMenuItemOpen.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemOpen.Text = "เปิด... (&O)"
        '
        'ToolStripMenuItemSave
        '
        Me.ToolStripMenuItemSave.Image = CType(resources.GetObject("ToolStripMenuItemSave.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemSave.Name = "ToolStripMenuItemSave"
        Me.ToolStripMenuItemSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemSave.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemSave.Text = "บันทึก (&S)"
        '
        'ToolStripMenuItemSaveAs
        '
        Me.ToolStripMenuItemSaveAs.Image = CType(resources.GetObject("ToolStripMenuItemSaveAs.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemSaveAs.Name = "ToolStripMenuItemSaveAs"
        Me.ToolStripMenuItemSaveAs.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemSaveAs.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemSaveAs.Text = "บันทึกเป็น... (&A)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(211, 6)
        '
        'ToolStripMenuItemImport
        '
        Me.ToolStripMenuItemImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemImportCSD, Me.ToolStripMenuItemImportRegMeltaria})
        Me.ToolStripMenuItemImport.Image = CType(resources.GetObject("ToolStripMenuItemImport.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemImport.Name = "ToolStripMenuItemImport"
        Me.ToolStripMenuItemImport.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemImport.Text = "นำเข้า"
        '
        'ToolStripMenuItemImportCSD
        '
        Me.ToolStripMenuItemImportCSD.Image = My.Resources.Resources.iconFileSave
        Me.ToolStripMenuItemImportCSD.Name = "ToolStripMenuItemImportCSD"
        Me.ToolStripMenuItemImportCSD.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItemImportCSD.Text = "CSD"
        '
        'ToolStripMenuItemImportRegMeltaria
        '
        Me.ToolStripMenuItemImportRegMeltaria.Image = My.Resources.Resources.cuid
        Me.ToolStripMenuItemImportRegMeltaria.Name = "ToolStripMenuItemImportRegMeltaria"
        Me.ToolStripMenuItemImportRegMeltaria.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripMenuItemImportRegMeltaria.Text = "Reg Meltaria"
        '
        'ToolStripMenuItemExport
        '
        Me.ToolStripMenuItemExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemExportText, Me.ToolStripMenuItemExportICalendar, Me.ToolStripMenuItemExportPDF, Me.ToolStripMenuItemExportImage})
        Me.ToolStripMenuItemExport.Image = CType(resources.GetObject("ToolStripMenuItemExport.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemExport.Name = "ToolStripMenuItemExport"
        Me.ToolStripMenuItemExport.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemExport.Text = "ส่งออก"
        '
        'ToolStripMenuItemExportText
        '
        Me.ToolStripMenuItemExportText.Image = CType(resources.GetObject("ToolStripMenuItemExportText.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemExportText.Name = "ToolStripMenuItemExportText"
        Me.ToolStripMenuItemExportText.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItemExportText.Text = "Text"
        '
        'ToolStripMenuItemExportICalendar
        '
        Me.ToolStripMenuItemExportICalendar.Image = My.Resources.Resources.icalendar
        Me.ToolStripMenuItemExportICalendar.Name = "ToolStripMenuItemExportICalendar"
        Me.ToolStripMenuItemExportICalendar.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItemExportICalendar.Text = "iCalendar"
        '
        'ToolStripMenuItemExportPDF
        '
        Me.ToolStripMenuItemExportPDF.Image = My.Resources.Resources.pdfFile
        Me.ToolStripMenuItemExportPDF.Name = "ToolStripMenuItemExportPDF"
        Me.ToolStripMenuItemExportPDF.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItemExportPDF.Text = "PDF"
        '
        'ToolStripMenuItemExportImage
        '
        Me.ToolStripMenuItemExportImage.Image = My.Resources.Resources.ImageFileIcon
        Me.ToolStripMenuItemExportImage.Name = "ToolStripMenuItemExportImage"
        Me.ToolStripMenuItemExportImage.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItemExportImage.Text = "Image"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(211, 6)
        '
        'ToolStripMenuItemFontSetup
        '
        Me.ToolStripMenuItemFontSetup.Image = My.Resources.Resources.Fonts
        Me.ToolStripMenuItemFontSetup.Name = "ToolStripMenuItemFontSetup"
        Me.ToolStripMenuItemFontSetup.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemFontSetup.Text = "ตั้งค่าฟอนต์สำหรับพิมพ์..."
        '
        'ToolStripMenuItemPreview
        '
        Me.ToolStripMenuItemPreview.Image = CType(resources.GetObject("ToolStripMenuItemPreview.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemPreview.Name = "ToolStripMenuItemPreview"
        Me.ToolStripMenuItemPreview.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemPreview.Text = "ตัวอย่างก่อนพิมพ์..."
        '
        'ToolStripMenuItemPrint
        '
        Me.ToolStripMenuItemPrint.Image = CType(resources.GetObject("ToolStripMenuItemPrint.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemPrint.Name = "ToolStripMenuItemPrint"
        Me.ToolStripMenuItemPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemPrint.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemPrint.Text = "พิมพ์... (&P)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(211, 6)
        '
        'ToolStripMenuItemClose
        '
        Me.ToolStripMenuItemClose.Image = CType(resources.GetObject("ToolStripMenuItemClose.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemClose.Name = "ToolStripMenuItemClose"
        Me.ToolStripMenuItemClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemClose.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItemClose.Text = "ออก (&X)"
        '
        'ToolStripMenuItemEdit
        '
        Me.ToolStripMenuItemEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemUndo, Me.ToolStripMenuItemRedo})
        Me.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit"
        Me.ToolStripMenuItemEdit.Size = New System.Drawing.Size(64, 20)
        Me.ToolStripMenuItemEdit.Text = "แก้ไข (&E)"
        '
        'ToolStripMenuItemUndo
        '
        Me.ToolStripMenuItemUndo.Enabled = False
        Me.ToolStripMenuItemUndo.Image = My.Resources.Resources.Undo
        Me.ToolStripMenuItemUndo.Name = "ToolStripMenuItemUndo"
        Me.ToolStripMenuItemUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemUndo.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemUndo.Text = "ยกเลิก (&U)"
        '
        'ToolStripMenuItemRedo
        '
        Me.ToolStripMenuItemRedo.Enabled = False
        Me.ToolStripMenuItemRedo.Image = My.Resources.Resources.Redo
        Me.ToolStripMenuItemRedo.Name = "ToolStripMenuItemRedo"
        Me.ToolStripMenuItemRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemRedo.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemRedo.Text = "ทำซ้ำ (&R)"
        '
        'ToolStripMenuItemHelp
        '
        Me.ToolStripMenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemManual, Me.ToolStripMenuItemRegMeltaria, Me.ToolStripMenuItemTable, Me.ToolStripMenuItemMap, Me.ToolStripMenuItemIDMeltaria, Me.ToolStripSeparator4, Me.ToolStripMenuItemUpdate, Me.ToolStripMenuItemAbout})
        Me.ToolStripMenuItemHelp.Name = "ToolStripMenuItemHelp"
        Me.ToolStripMenuItemHelp.Size = New System.Drawing.Size(83, 20)
        Me.ToolStripMenuItemHelp.Text = "ช่วยเหลือ (&H)"
        '
        'ToolStripMenuItemManual
        '
        Me.ToolStripMenuItemManual.Image = My.Resources.Resources._1302349968_Symbol_Help
        Me.ToolStripMenuItemManual.Name = "ToolStripMenuItemManual"
        Me.ToolStripMenuItemManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ToolStripMenuItemManual.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemManual.Text = "วิธีใช้"
        Me.ToolStripMenuItemManual.Visible = False
        '
        'ToolStripMenuItemRegMeltaria
        '
        Me.ToolStripMenuItemRegMeltaria.CheckOnClick = True
        Me.ToolStripMenuItemRegMeltaria.Name = "ToolStripMenuItemRegMeltaria"
        Me.ToolStripMenuItemRegMeltaria.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItemRegMeltaria.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemRegMeltaria.Text = "Reg Meltaria"
        '
        'ToolStripMenuItemTable
        '
        Me.ToolStripMenuItemTable.CheckOnClick = True
        Me.ToolStripMenuItemTable.Name = "ToolStripMenuItemTable"
        Me.ToolStripMenuItemTable.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItemTable.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemTable.Text = "ตารางสอน"
        '
        'ToolStripMenuItemMap
        '
        Me.ToolStripMenuItemMap.CheckOnClick = True
        Me.ToolStripMenuItemMap.Name = "ToolStripMenuItemMap"
        Me.ToolStripMenuItemMap.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.ToolStripMenuItemMap.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemMap.Text = "แผนที่"
        '
        'ToolStripMenuItemIDMeltaria
        '
        Me.ToolStripMenuItemIDMeltaria.CheckOnClick = True
        Me.ToolStripMenuItemIDMeltaria.Name = "ToolStripMenuItemIDMeltaria"
        Me.ToolStripMenuItemIDMeltaria.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemIDMeltaria.Text = "รหัสนิสิต"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(165, 6)
        '
        'ToolStripMenuItemUpdate
        '
        Me.ToolStripMenuItemUpdate.Name = "ToolStripMenuItemUpdate"
        Me.ToolStripMenuItemUpdate.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemUpdate.Text = "ตรวจสอบการอัปเดต"
        '
        'ToolStripMenuItemAbout
        '
        Me.ToolStripMenuItemAbout.Image = CType(resources.GetObject("ToolStripMenuItemAbout.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemAbout.Name = "ToolStripMenuItemAbout"
        Me.ToolStripMenuItemAbout.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItemAbout.Text = "เกี่ยวกับ..."
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        Me.OpenFileDialog.Filter = "Class Schedule files|*.csd"
        Me.OpenFileDialog.SupportMultiDottedExtensions = True
        Me.OpenFileDialog.Title = "เปิดแฟ้ม"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "ตารางสอน"
        Me.SaveFileDialog.Filter = "Class Schedule files (*.csd)|*.csd"
        Me.SaveFileDialog.RestoreDirectory = True
        Me.SaveFileDialog.SupportMultiDottedExtensions = True
        Me.SaveFileDialog.Title = "บันทึกแฟ้ม"
        '
        'TreeViewSubject
        '
        Me.TreeViewSubject.ContextMenuStrip = Me.ContextMenuStripTree
        Me.TreeViewSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewSubject.FullRowSelect = True
        Me.TreeViewSubject.LineColor = System.Drawing.Color.DarkGreen
        Me.TreeViewSubject.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewSubject.Name = "TreeViewSubject"
        Me.TreeViewSubject.ShowNodeToolTips = True
        Me.TreeViewSubject.Size = New System.Drawing.Size(458, 320)
        Me.TreeViewSubject.TabIndex = 30
        '
        'ContextMenuStripTree
        '
        Me.ContextMenuStripTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuTreeAdd, Me.ContextMenuTreeEdit, Me.ContextMenuTreeRemove, Me.ToolStripSeparator5, Me.ContextMenuTreeRefresh, Me.ToolStripSeparator10, Me.ContextMenuTreeCopy, Me.ContextMenuTreePaste})
        Me.ContextMenuStripTree.Name = "ContextMenuStripTree"
        Me.ContextMenuStripTree.ShowImageMargin = False
        Me.ContextMenuStripTree.Size = New System.Drawing.Size(153, 148)
        '
        'ContextMenuTreeAdd
        '
        Me.ContextMenuTreeAdd.Name = "ContextMenuTreeAdd"
        Me.ContextMenuTreeAdd.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ContextMenuTreeAdd.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreeAdd.Text = "เพิ่ม..."
        '
        'ContextMenuTreeEdit
        '
        Me.ContextMenuTreeEdit.Name = "ContextMenuTreeEdit"
        Me.ContextMenuTreeEdit.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreeEdit.Text = "แก้ไข..."
        '
        'ContextMenuTreeRemove
        '
        Me.ContextMenuTreeRemove.Name = "ContextMenuTreeRemove"
        Me.ContextMenuTreeRemove.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ContextMenuTreeRemove.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreeRemove.Text = "ลบ"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuTreeRefresh
        '
        Me.ContextMenuTreeRefresh.Name = "ContextMenuTreeRefresh"
        Me.ContextMenuTreeRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ContextMenuTreeRefresh.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreeRefresh.Text = "รีเฟรช"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuTreeCopy
        '
        Me.ContextMenuTreeCopy.Name = "ContextMenuTreeCopy"
        Me.ContextMenuTreeCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ContextMenuTreeCopy.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreeCopy.Text = "คัดลอก"
        '
        'ContextMenuTreePaste
        '
        Me.ContextMenuTreePaste.Name = "ContextMenuTreePaste"
        Me.ContextMenuTreePaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ContextMenuTreePaste.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTreePaste.Text = "วาง"
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'SaveFileDialogExportText
        '
        Me.SaveFileDialogExportText.Filter = "Text files (*.txt)|*.txt"
        '
        'SaveFileDialogExportPDF
        '
        Me.SaveFileDialogExportPDF.Filter = "Portable Document Format files (*.pdf)|*.pdf"
        '
        'FontDialog
        '
        Me.FontDialog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FontDialog.FontMustExist = True
        '
        'BuildingDataSet
        '
        Me.BuildingDataSet.DataSetName = "BuildingDataSet"
        Me.BuildingDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BuildingBindingSource
        '
        Me.BuildingBindingSource.DataMember = "Building"
        Me.BuildingBindingSource.DataSource = Me.BuildingDataSet
        '
        'BuildingTableAdapter
        '
        Me.BuildingTableAdapter.ClearBeforeFill = True
        '
        'LabelEdu
        '
        Me.LabelEdu.AutoSize = True
        Me.LabelEdu.Location = New System.Drawing.Point(11, 34)
        Me.LabelEdu.Name = "LabelEdu"
        Me.LabelEdu.Size = New System.Drawing.Size(84, 13)
        Me.LabelEdu.TabIndex = 31
        Me.LabelEdu.Text = "ระบบการศึกษา :"
        '
        'SimpleButtonAddClass
        '
        Me.SimpleButtonAddClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonAddClass.Location = New System.Drawing.Point(12, 389)
        Me.SimpleButtonAddClass.Name = "SimpleButtonAddClass"
        Me.SimpleButtonAddClass.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonAddClass.TabIndex = 40
        Me.SimpleButtonAddClass.Text = "เพิ่ม..."
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 8000
        '
        'BackgroundWorkerCheckInternetReg
        '
        Me.BackgroundWorkerCheckInternetReg.WorkerReportsProgress = True
        Me.BackgroundWorkerCheckInternetReg.WorkerSupportsCancellation = True
        '
        'CheckButtonTable
        '
        Me.CheckButtonTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckButtonTable.Location = New System.Drawing.Point(390, 389)
        Me.CheckButtonTable.Name = "CheckButtonTable"
        Me.CheckButtonTable.Size = New System.Drawing.Size(103, 23)
        Me.CheckButtonTable.TabIndex = 31
        Me.CheckButtonTable.Text = "ตารางสอนจากเว็บ"
        '
        'LabelSem
        '
        Me.LabelSem.AutoSize = True
        Me.LabelSem.Location = New System.Drawing.Point(218, 34)
        Me.LabelSem.Name = "LabelSem"
        Me.LabelSem.Size = New System.Drawing.Size(78, 13)
        Me.LabelSem.TabIndex = 33
        Me.LabelSem.Text = "ภาคการศึกษา :"
        '
        'LabelYear
        '
        Me.LabelYear.AutoSize = True
        Me.LabelYear.Location = New System.Drawing.Point(366, 34)
        Me.LabelYear.Name = "LabelYear"
        Me.LabelYear.Size = New System.Drawing.Size(66, 13)
        Me.LabelYear.TabIndex = 36
        Me.LabelYear.Text = "ปีการศึกษา :"
        '
        'SpinEditYear
        '
        Me.SpinEditYear.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditYear.Location = New System.Drawing.Point(438, 31)
        Me.SpinEditYear.Name = "SpinEditYear"
        Me.SpinEditYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.SpinEditYear.Properties.Mask.EditMask = "d"
        Me.SpinEditYear.Properties.MaxLength = 4
        Me.SpinEditYear.Properties.MaxValue = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.SpinEditYear.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditYear.Size = New System.Drawing.Size(55, 20)
        Me.SpinEditYear.TabIndex = 37
        '
        'ComboBoxEdu
        '
        Me.ComboBoxEdu.FormattingEnabled = True
        Me.ComboBoxEdu.Items.AddRange(New Object() {"ทวิภาค", "ตรีภาค", "ทวิภาค-นานาชาติ"})
        Me.ComboBoxEdu.Location = New System.Drawing.Point(101, 30)
        Me.ComboBoxEdu.Name = "ComboBoxEdu"
        Me.ComboBoxEdu.Size = New System.Drawing.Size(111, 21)
        Me.ComboBoxEdu.TabIndex = 38
        '
        'ComboBoxSem
        '
        Me.ComboBoxSem.FormattingEnabled = True
        Me.ComboBoxSem.Items.AddRange(New Object() {"ต้น", "ปลาย", "ฤดูร้อน"})
        Me.ComboBoxSem.Location = New System.Drawing.Point(302, 30)
        Me.ComboBoxSem.Name = "ComboBoxSem"
        Me.ComboBoxSem.Size = New System.Drawing.Size(58, 21)
        Me.ComboBoxSem.TabIndex = 39
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 415)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip.Size = New System.Drawing.Size(509, 22)
        Me.StatusStrip.TabIndex = 42
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'LabelStatus
        '
        Me.LabelStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(0, 17)
        '
        'SchedulerControl
        '
        Me.SchedulerControl.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
        Me.SchedulerControl.CausesValidation = False
        Me.SchedulerControl.ContextMenuStrip = Me.ContextMenuStripCal
        Me.SchedulerControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SchedulerControl.Location = New System.Drawing.Point(0, 0)
        Me.SchedulerControl.Name = "SchedulerControl"
        Me.SchedulerControl.OptionsBehavior.RecurrentAppointmentDeleteAction = DevExpress.XtraScheduler.RecurrentAppointmentAction.Occurrence
        Me.SchedulerControl.OptionsBehavior.RecurrentAppointmentEditAction = DevExpress.XtraScheduler.RecurrentAppointmentAction.Series
        Me.SchedulerControl.OptionsBehavior.SelectOnRightClick = True
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentConflicts = DevExpress.XtraScheduler.AppointmentConflictsMode.Forbidden
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentCopy = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentCreate = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDelete = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDrag = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentDragBetweenResources = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentEdit = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentMultiSelect = False
        Me.SchedulerControl.OptionsCustomization.AllowAppointmentResize = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsCustomization.AllowDisplayAppointmentForm = DevExpress.XtraScheduler.AllowDisplayAppointmentForm.Always
        Me.SchedulerControl.OptionsCustomization.AllowInplaceEditor = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl.OptionsView.FirstDayOfWeek = DevExpress.XtraScheduler.FirstDayOfWeek.Monday
        Me.SchedulerControl.OptionsView.NavigationButtons.Visibility = DevExpress.XtraScheduler.NavigationButtonVisibility.Never
        '
        '
        '
        DailyPrintStyle2.AppointmentFont = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        DailyPrintStyle2.CalendarHeaderVisible = False
        DailyPrintStyle2.HeadingsFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        DailyPrintStyle2.UseActiveViewTimeScale = True
        WeeklyPrintStyle2.AppointmentFont = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        WeeklyPrintStyle2.CalendarHeaderVisible = False
        WeeklyPrintStyle2.HeadingsFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        WeeklyPrintStyle2.UseActiveViewTimeScale = True
        Me.SchedulerControl.PrintStyles.Add(DailyPrintStyle2)
        Me.SchedulerControl.PrintStyles.Add(WeeklyPrintStyle2)
        Me.SchedulerControl.PrintStyles.Add(MonthlyPrintStyle2)
        Me.SchedulerControl.PrintStyles.Add(TriFoldPrintStyle2)
        Me.SchedulerControl.PrintStyles.Add(CalendarDetailsPrintStyle2)
        Me.SchedulerControl.PrintStyles.Add(MemoPrintStyle2)
        Me.SchedulerControl.Size = New System.Drawing.Size(458, 320)
        Me.SchedulerControl.Start = New Date(2011, 11, 28, 0, 0, 0, 0)
        Me.SchedulerControl.Storage = Me.SchedulerStorageSubject
        Me.SchedulerControl.TabIndex = 43
        Me.SchedulerControl.Text = "SchedulerControl"
        Me.SchedulerControl.Views.DayView.TimeRulers.Add(TimeRuler2)
        Me.SchedulerControl.Views.MonthView.Enabled = False
        Me.SchedulerControl.Views.TimelineView.Enabled = False
        Me.SchedulerControl.Views.WeekView.DateTimeScrollbarVisible = False
        Me.SchedulerControl.Views.WorkWeekView.ShowFullWeek = True
        Me.SchedulerControl.Views.WorkWeekView.TimeRulers.Add(TimeRuler3)
        Me.SchedulerControl.Views.WorkWeekView.WorkTime.Start = System.TimeSpan.Parse("08:00:00")
        '
        'ContextMenuStripCal
        '
        Me.ContextMenuStripCal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuCalAdd, Me.ContextMenuCalEdit, Me.ContextMenuCalRemove, Me.ToolStripSeparator6, Me.ContextMenuCalRefresh, Me.ContextMenuCalView, Me.ToolStripSeparator9, Me.ContextMenuCalCopy, Me.ContextMenuCalPaste})
        Me.ContextMenuStripCal.Name = "ContextMenuStripCal"
        Me.ContextMenuStripCal.ShowImageMargin = False
        Me.ContextMenuStripCal.Size = New System.Drawing.Size(153, 192)
        '
        'ContextMenuCalAdd
        '
        Me.ContextMenuCalAdd.Name = "ContextMenuCalAdd"
        Me.ContextMenuCalAdd.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ContextMenuCalAdd.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalAdd.Text = "เพิ่ม..."
        '
        'ContextMenuCalEdit
        '
        Me.ContextMenuCalEdit.Name = "ContextMenuCalEdit"
        Me.ContextMenuCalEdit.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalEdit.Text = "แก้ไข..."
        '
        'ContextMenuCalRemove
        '
        Me.ContextMenuCalRemove.Name = "ContextMenuCalRemove"
        Me.ContextMenuCalRemove.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ContextMenuCalRemove.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalRemove.Text = "ลบ"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuCalRefresh
        '
        Me.ContextMenuCalRefresh.Name = "ContextMenuCalRefresh"
        Me.ContextMenuCalRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ContextMenuCalRefresh.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalRefresh.Text = "รีเฟรช"
        '
        'ContextMenuCalView
        '
        Me.ContextMenuCalView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuCalViewDay, Me.ContextMenuCalViewWeekOne, Me.ContextMenuCalViewWeekTwo})
        Me.ContextMenuCalView.Name = "ContextMenuCalView"
        Me.ContextMenuCalView.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalView.Text = "รูปแบบ"
        '
        'ContextMenuCalViewDay
        '
        Me.ContextMenuCalViewDay.Name = "ContextMenuCalViewDay"
        Me.ContextMenuCalViewDay.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.ContextMenuCalViewDay.Size = New System.Drawing.Size(200, 22)
        Me.ContextMenuCalViewDay.Text = "วัน"
        '
        'ContextMenuCalViewWeekOne
        '
        Me.ContextMenuCalViewWeekOne.Name = "ContextMenuCalViewWeekOne"
        Me.ContextMenuCalViewWeekOne.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.ContextMenuCalViewWeekOne.Size = New System.Drawing.Size(200, 22)
        Me.ContextMenuCalViewWeekOne.Text = "สัปดาห์ (แบบแรก)"
        '
        'ContextMenuCalViewWeekTwo
        '
        Me.ContextMenuCalViewWeekTwo.Checked = True
        Me.ContextMenuCalViewWeekTwo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuCalViewWeekTwo.Name = "ContextMenuCalViewWeekTwo"
        Me.ContextMenuCalViewWeekTwo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.ContextMenuCalViewWeekTwo.Size = New System.Drawing.Size(200, 22)
        Me.ContextMenuCalViewWeekTwo.Text = "สัปดาห์ (แบบสอง)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuCalCopy
        '
        Me.ContextMenuCalCopy.Name = "ContextMenuCalCopy"
        Me.ContextMenuCalCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ContextMenuCalCopy.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalCopy.Text = "คัดลอก"
        '
        'ContextMenuCalPaste
        '
        Me.ContextMenuCalPaste.Name = "ContextMenuCalPaste"
        Me.ContextMenuCalPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ContextMenuCalPaste.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuCalPaste.Text = "วาง"
        '
        'XtraTabControl
        '
        Me.XtraTabControl.AllowDrop = True
        Me.XtraTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.XtraTabControl.Location = New System.Drawing.Point(12, 57)
        Me.XtraTabControl.Name = "XtraTabControl"
        Me.XtraTabControl.SelectedTabPage = Me.XtraTabPageTree
        Me.XtraTabControl.Size = New System.Drawing.Size(485, 326)
        Me.XtraTabControl.TabIndex = 45
        Me.XtraTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageTree, Me.XtraTabPageCal, Me.XtraTabPageText})
        '
        'XtraTabPageTree
        '
        Me.XtraTabPageTree.Controls.Add(Me.TreeViewSubject)
        Me.XtraTabPageTree.Name = "XtraTabPageTree"
        Me.XtraTabPageTree.Size = New System.Drawing.Size(458, 320)
        Me.XtraTabPageTree.Text = "แบบต้นไม้"
        '
        'XtraTabPageCal
        '
        Me.XtraTabPageCal.Controls.Add(Me.SchedulerControl)
        Me.XtraTabPageCal.Name = "XtraTabPageCal"
        Me.XtraTabPageCal.Size = New System.Drawing.Size(458, 320)
        Me.XtraTabPageCal.Text = "แบบปฏิทิน"
        '
        'XtraTabPageText
        '
        Me.XtraTabPageText.Controls.Add(Me.MemoEditSubject)
        Me.XtraTabPageText.Name = "XtraTabPageText"
        Me.XtraTabPageText.Size = New System.Drawing.Size(458, 320)
        Me.XtraTabPageText.Text = "แบบตัวอักษร"
        '
        'MemoEditSubject
        '
        Me.MemoEditSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MemoEditSubject.Location = New System.Drawing.Point(0, 0)
        Me.MemoEditSubject.Name = "MemoEditSubject"
        Me.MemoEditSubject.Properties.ContextMenuStrip = Me.ContextMenuStripText
        Me.MemoEditSubject.Properties.ReadOnly = True
        Me.MemoEditSubject.Size = New System.Drawing.Size(458, 320)
        Me.MemoEditSubject.TabIndex = 0
        '
        'ContextMenuStripText
        '
        Me.ContextMenuStripText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuTextAdd, Me.ToolStripSeparator7, Me.ContextMenuTextRefresh, Me.ToolStripSeparator8, Me.ContextMenuTextSelectAll, Me.ContextMenuTextCopy})
        Me.ContextMenuStripText.Name = "ContextMenuStripTree"
        Me.ContextMenuStripText.ShowImageMargin = False
        Me.ContextMenuStripText.Size = New System.Drawing.Size(153, 104)
        '
        'ContextMenuTextAdd
        '
        Me.ContextMenuTextAdd.Name = "ContextMenuTextAdd"
        Me.ContextMenuTextAdd.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ContextMenuTextAdd.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTextAdd.Text = "เพิ่ม..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuTextRefresh
        '
        Me.ContextMenuTextRefresh.Name = "ContextMenuTextRefresh"
        Me.ContextMenuTextRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ContextMenuTextRefresh.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTextRefresh.Text = "รีเฟรช"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(149, 6)
        '
        'ContextMenuTextSelectAll
        '
        Me.ContextMenuTextSelectAll.Name = "ContextMenuTextSelectAll"
        Me.ContextMenuTextSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ContextMenuTextSelectAll.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTextSelectAll.Text = "เลือกทั้งหมด"
        '
        'ContextMenuTextCopy
        '
        Me.ContextMenuTextCopy.Name = "ContextMenuTextCopy"
        Me.ContextMenuTextCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ContextMenuTextCopy.Size = New System.Drawing.Size(152, 22)
        Me.ContextMenuTextCopy.Text = "คัดลอก"
        '
        'BackgroundWorkerCheckInternetMap
        '
        Me.BackgroundWorkerCheckInternetMap.WorkerReportsProgress = True
        Me.BackgroundWorkerCheckInternetMap.WorkerSupportsCancellation = True
        '
        'BackgroundWorkerCheckInternetBit
        '
        Me.BackgroundWorkerCheckInternetBit.WorkerReportsProgress = True
        Me.BackgroundWorkerCheckInternetBit.WorkerSupportsCancellation = True
        '
        'SimpleButtonRemove
        '
        Me.SimpleButtonRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SimpleButtonRemove.Location = New System.Drawing.Point(93, 389)
        Me.SimpleButtonRemove.Name = "SimpleButtonRemove"
        Me.SimpleButtonRemove.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButtonRemove.TabIndex = 46
        Me.SimpleButtonRemove.Text = "ลบ"
        '
        'SaveFileDialogExportiCalendar
        '
        Me.SaveFileDialogExportiCalendar.Filter = "iCalendar files (*.ics)|*.ics"
        '
        'SaveFileDialogExportImage
        '
        Me.SaveFileDialogExportImage.Filter = resources.GetString("SaveFileDialogExportImage.Filter")
        '
        'CheckButtonLookAt
        '
        Me.CheckButtonLookAt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckButtonLookAt.Location = New System.Drawing.Point(302, 389)
        Me.CheckButtonLookAt.Name = "CheckButtonLookAt"
        Me.CheckButtonLookAt.Size = New System.Drawing.Size(82, 23)
        Me.CheckButtonLookAt.TabIndex = 47
        Me.CheckButtonLookAt.Text = "ติดตาม"
        '
        'FormClassSchedule
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 437)
        Me.Controls.Add(Me.CheckButtonLookAt)
        Me.Controls.Add(Me.SimpleButtonRemove)
        Me.Controls.Add(Me.XtraTabControl)
        Me.Controls.Add(Me.SimpleButtonAddClass)
        Me.Controls.Add(Me.CheckButtonTable)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ComboBoxSem)
        Me.Controls.Add(Me.ComboBoxEdu)
        Me.Controls.Add(Me.SpinEditYear)
        Me.Controls.Add(Me.LabelYear)
        Me.Controls.Add(Me.LabelSem)
        Me.Controls.Add(Me.LabelEdu)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.MinimumSize = New System.Drawing.Size(525, 475)
        Me.Name = "FormClassSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Class Schedule"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ContextMenuStripTree.ResumeLayout(False)
        CType(Me.BuildingDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuildingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinEditYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.SchedulerControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripCal.ResumeLayout(False)
        CType(Me.SchedulerStorageSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl.ResumeLayout(False)
        Me.XtraTabPageTree.ResumeLayout(False)
        Me.XtraTabPageCal.ResumeLayout(False)
        Me.XtraTabPageText.ResumeLayout(False)
        CType(Me.MemoEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripText.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
