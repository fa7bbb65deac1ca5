<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormClassSchedule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TreeViewSubject As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripMenuItemImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolStripMenuItemPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BuildingDataSet As ClassSchedule.BuildingDataSet
    Friend WithEvents BuildingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BuildingTableAdapter As ClassSchedule.BuildingDataSetTableAdapters.BuildingTableAdapter
    Friend WithEvents ToolStripMenuItemRegMeltaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExportText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileDialogExportText As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialogExportPDF As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItemImportCSD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemImportRegMeltaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents ToolStripMenuItemFontSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemIDMeltaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelEdu As System.Windows.Forms.Label
    Friend WithEvents SimpleButtonAddClass As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorkerCheckInternetReg As System.ComponentModel.BackgroundWorker
    Friend WithEvents CheckButtonTable As DevExpress.XtraEditors.CheckButton
    Friend WithEvents LabelSem As System.Windows.Forms.Label
    Friend WithEvents LabelYear As System.Windows.Forms.Label
    Friend WithEvents SpinEditYear As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ComboBoxEdu As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSem As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents LabelStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SchedulerControl As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents SchedulerStorageSubject As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents XtraTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageTree As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageCal As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPageText As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents MemoEditSubject As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents BackgroundWorkerCheckInternetMap As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorkerCheckInternetBit As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStripTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStripCal As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuCalAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTreeAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTreeRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTreeEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SimpleButtonRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuTreeRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuCalRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalViewDay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalViewWeekOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalViewWeekTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExportICalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialogExportiCalendar As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStripText As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuTextAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuTextRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuTextSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTextCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExportPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialogExportImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItemExportImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckButtonLookAt As DevExpress.XtraEditors.CheckButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuTreeCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTreePaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuCalCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuCalPaste As System.Windows.Forms.ToolStripMenuItem

    Private edu As Integer
    Private sem As Integer
    Public askToSave As Boolean
    Public toClose As Boolean
    Private sectionSelected As Section
    Private subjectSelected As Subject
    Public ReadOnly TreeViewDblClickHack As TreeViewDoubleClickHack
    Private canConnectReg As Boolean
    Private canConnectBit As Boolean
    Private canConnectMap As Boolean
    Private prevHeaderCaptionService As DevExpress.XtraScheduler.Services.IHeaderCaptionService
    Private customHeaderCaptionService As CustomHeaderCaptionService
    Private printStyleWeekly As DevExpress.XtraScheduler.Printing.WeeklyPrintStyle
    Private printStyleDaily As DevExpress.XtraScheduler.Printing.DailyPrintStyle

End Class
