<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddClass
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddClass))
        Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.CheckButtonSearch = New DevExpress.XtraEditors.CheckButton()
        Me.TextBoxName = New DevExpress.XtraEditors.TextEdit()
        Me.TextBoxTeacher = New System.Windows.Forms.TextBox()
        Me.LabelTeacher = New System.Windows.Forms.Label()
        Me.LabelTypeStudy = New System.Windows.Forms.Label()
        Me.TextEditRoom = New DevExpress.XtraEditors.TextEdit()
        Me.LabelRoom = New System.Windows.Forms.Label()
        Me.TextEditFloor = New DevExpress.XtraEditors.TextEdit()
        Me.LabelFloor = New System.Windows.Forms.Label()
        Me.SimpleButtonAddBuilding = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRemoveBuilding = New DevExpress.XtraEditors.SimpleButton()
        Me.DateEditFinal = New DevExpress.XtraEditors.DateEdit()
        Me.DateEditMid = New DevExpress.XtraEditors.DateEdit()
        Me.LabelTimeFinal = New System.Windows.Forms.Label()
        Me.LabelTimeMid = New System.Windows.Forms.Label()
        Me.TextEditBuildingFullName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelBuilding = New System.Windows.Forms.Label()
        Me.TimeEditFinalTo = New DevExpress.XtraEditors.TimeEdit()
        Me.ComboBoxEditBuildingShortName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TimeEditFinalFrom = New DevExpress.XtraEditors.TimeEdit()
        Me.LabelFinalTo = New System.Windows.Forms.Label()
        Me.TimeEditMidTo = New DevExpress.XtraEditors.TimeEdit()
        Me.TimeEditMidFrom = New DevExpress.XtraEditors.TimeEdit()
        Me.LabelMidTo = New System.Windows.Forms.Label()
        Me.LabelDayFinal = New System.Windows.Forms.Label()
        Me.LabelDayMid = New System.Windows.Forms.Label()
        Me.SpinEditSection = New DevExpress.XtraEditors.SpinEdit()
        Me.TimeEditTo2 = New DevExpress.XtraEditors.TimeEdit()
        Me.SpinEditCredit = New DevExpress.XtraEditors.SpinEdit()
        Me.TimeEditTo = New DevExpress.XtraEditors.TimeEdit()
        Me.TimeEditFrom2 = New DevExpress.XtraEditors.TimeEdit()
        Me.TimeEditFrom = New DevExpress.XtraEditors.TimeEdit()
        Me.LabelSection = New System.Windows.Forms.Label()
        Me.LabelTo2 = New System.Windows.Forms.Label()
        Me.LabelTime2 = New System.Windows.Forms.Label()
        Me.LabelDay2 = New System.Windows.Forms.Label()
        Me.CheckedListBoxDay2 = New System.Windows.Forms.CheckedListBox()
        Me.LabelTo = New System.Windows.Forms.Label()
        Me.LabelTime = New System.Windows.Forms.Label()
        Me.RadioButtonChoose = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRequire = New System.Windows.Forms.RadioButton()
        Me.LabelDay = New System.Windows.Forms.Label()
        Me.CheckedListBoxDay = New System.Windows.Forms.CheckedListBox()
        Me.LabelCredit = New System.Windows.Forms.Label()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.LabelCode = New System.Windows.Forms.Label()
        Me.MaskedTextBoxCode = New System.Windows.Forms.MaskedTextBox()
        Me.BuildingDataSet = New ClassSchedule.BuildingDataSet()
        Me.BuildingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BuildingTableAdapter = New ClassSchedule.BuildingDataSetTableAdapters.BuildingTableAdapter()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorkerCheckInternet = New System.ComponentModel.BackgroundWorker()
        CType(Me.TextBoxName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRoom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFloor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFinal.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditFinal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditMid.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditMid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditBuildingFullName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditFinalTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditBuildingShortName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditFinalFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditMidTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditMidFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinEditSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditTo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinEditCredit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditFrom2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuildingDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuildingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckButtonSearch
        '
        Me.CheckButtonSearch.Enabled = False
        Me.CheckButtonSearch.Image = My.Resources.Resources.SearchB
        Me.CheckButtonSearch.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.CheckButtonSearch.Location = New System.Drawing.Point(364, 171)
        Me.CheckButtonSearch.Name = "CheckButtonSearch"
        Me.CheckButtonSearch.Size = New System.Drawing.Size(20, 20)
        Me.CheckButtonSearch.TabIndex = 100
        '
        'TextBoxName
        '
        Me.TextBoxName.Location = New System.Drawing.Point(216, 16)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Properties.Mask.EditMask = "[^\\]+"
        Me.TextBoxName.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextBoxName.Properties.Mask.ShowPlaceHolders = False
        Me.TextBoxName.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxName.TabIndex = 53
        '
        'TextBoxTeacher
        '
        Me.TextBoxTeacher.Location = New System.Drawing.Point(184, 119)
        Me.TextBoxTeacher.Name = "TextBoxTeacher"
        Me.TextBoxTeacher.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxTeacher.TabIndex = 68
        '
        'LabelTeacher
        '
        Me.LabelTeacher.AutoSize = True
        Me.LabelTeacher.Location = New System.Drawing.Point(130, 122)
        Me.LabelTeacher.Name = "LabelTeacher"
        Me.LabelTeacher.Size = New System.Drawing.Size(48, 13)
        Me.LabelTeacher.TabIndex = 99
        Me.LabelTeacher.Text = "อาจารย์ :"
        '
        'LabelTypeStudy
        '
        Me.LabelTypeStudy.AutoSize = True
        Me.LabelTypeStudy.Location = New System.Drawing.Point(130, 44)
        Me.LabelTypeStudy.Name = "LabelTypeStudy"
        Me.LabelTypeStudy.Size = New System.Drawing.Size(80, 13)
        Me.LabelTypeStudy.TabIndex = 98
        Me.LabelTypeStudy.Text = "แผนการเรียน :"
        '
        'TextEditRoom
        '
        Me.TextEditRoom.Location = New System.Drawing.Point(184, 171)
        Me.TextEditRoom.Name = "TextEditRoom"
        Me.TextEditRoom.Size = New System.Drawing.Size(174, 20)
        Me.TextEditRoom.TabIndex = 74
        '
        'LabelRoom
        '
        Me.LabelRoom.AutoSize = True
        Me.LabelRoom.Location = New System.Drawing.Point(147, 174)
        Me.LabelRoom.Name = "LabelRoom"
        Me.LabelRoom.Size = New System.Drawing.Size(31, 13)
        Me.LabelRoom.TabIndex = 97
        Me.LabelRoom.Text = "ห้อง :"
        '
        'TextEditFloor
        '
        Me.TextEditFloor.Location = New System.Drawing.Point(73, 171)
        Me.TextEditFloor.Name = "TextEditFloor"
        Me.TextEditFloor.Properties.Mask.EditMask = "([GM])|((-)?\d+(\.5)?)|[B]\d+"
        Me.TextEditFloor.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.TextEditFloor.Properties.Mask.ShowPlaceHolders = False
        Me.TextEditFloor.Size = New System.Drawing.Size(63, 20)
        Me.TextEditFloor.TabIndex = 72
        '
        'LabelFloor
        '
        Me.LabelFloor.AutoSize = True
        Me.LabelFloor.Location = New System.Drawing.Point(12, 174)
        Me.LabelFloor.Name = "LabelFloor"
        Me.LabelFloor.Size = New System.Drawing.Size(54, 13)
        Me.LabelFloor.TabIndex = 96
        Me.LabelFloor.Text = "ชั้นเรียน :"
        '
        'SimpleButtonAddBuilding
        '
        Me.SimpleButtonAddBuilding.Image = My.Resources.Resources.Edit_Add
        Me.SimpleButtonAddBuilding.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButtonAddBuilding.Location = New System.Drawing.Point(364, 145)
        Me.SimpleButtonAddBuilding.Name = "SimpleButtonAddBuilding"
        Me.SimpleButtonAddBuilding.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButtonAddBuilding.TabIndex = 89
        Me.SimpleButtonAddBuilding.Text = "+"
        '
        'SimpleButtonRemoveBuilding
        '
        Me.SimpleButtonRemoveBuilding.Enabled = False
        Me.SimpleButtonRemoveBuilding.Image = My.Resources.Resources.Edit_Remove
        Me.SimpleButtonRemoveBuilding.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButtonRemoveBuilding.Location = New System.Drawing.Point(338, 145)
        Me.SimpleButtonRemoveBuilding.Name = "SimpleButtonRemoveBuilding"
        Me.SimpleButtonRemoveBuilding.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButtonRemoveBuilding.TabIndex = 91
        Me.SimpleButtonRemoveBuilding.Text = "-"
        '
        'DateEditFinal
        '
        Me.DateEditFinal.EditValue = Nothing
        Me.DateEditFinal.Location = New System.Drawing.Point(102, 93)
        Me.DateEditFinal.Name = "DateEditFinal"
        Me.DateEditFinal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject10, "", Nothing, Nothing, True)})
        Me.DateEditFinal.Properties.Mask.EditMask = "D"
        Me.DateEditFinal.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateEditFinal.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditFinal.Size = New System.Drawing.Size(100, 20)
        Me.DateEditFinal.TabIndex = 62
        '
        'DateEditMid
        '
        Me.DateEditMid.EditValue = Nothing
        Me.DateEditMid.Location = New System.Drawing.Point(102, 67)
        Me.DateEditMid.Name = "DateEditMid"
        Me.DateEditMid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, "", Nothing, Nothing, True)})
        Me.DateEditMid.Properties.Mask.EditMask = "D"
        Me.DateEditMid.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateEditMid.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditMid.Size = New System.Drawing.Size(100, 20)
        Me.DateEditMid.TabIndex = 58
        '
        'LabelTimeFinal
        '
        Me.LabelTimeFinal.AutoSize = True
        Me.LabelTimeFinal.Location = New System.Drawing.Point(208, 96)
        Me.LabelTimeFinal.Name = "LabelTimeFinal"
        Me.LabelTimeFinal.Size = New System.Drawing.Size(35, 13)
        Me.LabelTimeFinal.TabIndex = 95
        Me.LabelTimeFinal.Text = "เวลา :"
        '
        'LabelTimeMid
        '
        Me.LabelTimeMid.AutoSize = True
        Me.LabelTimeMid.Location = New System.Drawing.Point(208, 70)
        Me.LabelTimeMid.Name = "LabelTimeMid"
        Me.LabelTimeMid.Size = New System.Drawing.Size(35, 13)
        Me.LabelTimeMid.TabIndex = 94
        Me.LabelTimeMid.Text = "เวลา :"
        '
        'TextEditBuildingFullName
        '
        Me.TextEditBuildingFullName.Location = New System.Drawing.Point(153, 145)
        Me.TextEditBuildingFullName.Name = "TextEditBuildingFullName"
        Me.TextEditBuildingFullName.Size = New System.Drawing.Size(179, 20)
        Me.TextEditBuildingFullName.TabIndex = 71
        '
        'LabelBuilding
        '
        Me.LabelBuilding.AutoSize = True
        Me.LabelBuilding.Location = New System.Drawing.Point(12, 148)
        Me.LabelBuilding.Name = "LabelBuilding"
        Me.LabelBuilding.Size = New System.Drawing.Size(53, 13)
        Me.LabelBuilding.TabIndex = 85
        Me.LabelBuilding.Text = "ตึกเรียน :"
        '
        'TimeEditFinalTo
        '
        Me.TimeEditFinalTo.EditValue = "00:00"
        Me.TimeEditFinalTo.Location = New System.Drawing.Point(329, 93)
        Me.TimeEditFinalTo.Name = "TimeEditFinalTo"
        Me.TimeEditFinalTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditFinalTo.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditFinalTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditFinalTo.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditFinalTo.TabIndex = 65
        '
        'ComboBoxEditBuildingShortName
        '
        Me.ComboBoxEditBuildingShortName.EditValue = ""
        Me.ComboBoxEditBuildingShortName.Location = New System.Drawing.Point(73, 145)
        Me.ComboBoxEditBuildingShortName.Name = "ComboBoxEditBuildingShortName"
        Me.ComboBoxEditBuildingShortName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject3, "", Nothing, Nothing, True)})
        Me.ComboBoxEditBuildingShortName.Size = New System.Drawing.Size(72, 20)
        Me.ComboBoxEditBuildingShortName.TabIndex = 70
        '
        'TimeEditFinalFrom
        '
        Me.TimeEditFinalFrom.EditValue = "00:00"
        Me.TimeEditFinalFrom.Location = New System.Drawing.Point(244, 93)
        Me.TimeEditFinalFrom.Name = "TimeEditFinalFrom"
        Me.TimeEditFinalFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditFinalFrom.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditFinalFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditFinalFrom.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditFinalFrom.TabIndex = 64
        '
        'LabelFinalTo
        '
        Me.LabelFinalTo.AutoSize = True
        Me.LabelFinalTo.Location = New System.Drawing.Point(305, 95)
        Me.LabelFinalTo.Name = "LabelFinalTo"
        Me.LabelFinalTo.Size = New System.Drawing.Size(19, 13)
        Me.LabelFinalTo.TabIndex = 93
        Me.LabelFinalTo.Text = "ถึง"
        '
        'TimeEditMidTo
        '
        Me.TimeEditMidTo.EditValue = "00:00"
        Me.TimeEditMidTo.Location = New System.Drawing.Point(329, 67)
        Me.TimeEditMidTo.Name = "TimeEditMidTo"
        Me.TimeEditMidTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditMidTo.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditMidTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditMidTo.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditMidTo.TabIndex = 61
        '
        'TimeEditMidFrom
        '
        Me.TimeEditMidFrom.EditValue = "00:00"
        Me.TimeEditMidFrom.Location = New System.Drawing.Point(244, 67)
        Me.TimeEditMidFrom.Name = "TimeEditMidFrom"
        Me.TimeEditMidFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditMidFrom.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditMidFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditMidFrom.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditMidFrom.TabIndex = 60
        '
        'LabelMidTo
        '
        Me.LabelMidTo.AutoSize = True
        Me.LabelMidTo.Location = New System.Drawing.Point(305, 69)
        Me.LabelMidTo.Name = "LabelMidTo"
        Me.LabelMidTo.Size = New System.Drawing.Size(19, 13)
        Me.LabelMidTo.TabIndex = 92
        Me.LabelMidTo.Text = "ถึง"
        '
        'LabelDayFinal
        '
        Me.LabelDayFinal.AutoSize = True
        Me.LabelDayFinal.Location = New System.Drawing.Point(12, 96)
        Me.LabelDayFinal.Name = "LabelDayFinal"
        Me.LabelDayFinal.Size = New System.Drawing.Size(90, 13)
        Me.LabelDayFinal.TabIndex = 90
        Me.LabelDayFinal.Text = "วันสอบปลายภาค :"
        '
        'LabelDayMid
        '
        Me.LabelDayMid.AutoSize = True
        Me.LabelDayMid.Location = New System.Drawing.Point(12, 70)
        Me.LabelDayMid.Name = "LabelDayMid"
        Me.LabelDayMid.Size = New System.Drawing.Size(88, 13)
        Me.LabelDayMid.TabIndex = 88
        Me.LabelDayMid.Text = "วันสอบกลางภาค :"
        '
        'SpinEditSection
        '
        Me.SpinEditSection.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditSection.Location = New System.Drawing.Point(73, 119)
        Me.SpinEditSection.Name = "SpinEditSection"
        Me.SpinEditSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SpinEditSection.Properties.Mask.EditMask = "n0"
        Me.SpinEditSection.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SpinEditSection.Properties.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpinEditSection.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditSection.Size = New System.Drawing.Size(36, 20)
        Me.SpinEditSection.TabIndex = 67
        '
        'TimeEditTo2
        '
        Me.TimeEditTo2.EditValue = "00:00"
        Me.TimeEditTo2.Location = New System.Drawing.Point(165, 270)
        Me.TimeEditTo2.Name = "TimeEditTo2"
        Me.TimeEditTo2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditTo2.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditTo2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditTo2.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditTo2.TabIndex = 83
        Me.TimeEditTo2.Visible = False
        '
        'SpinEditCredit
        '
        Me.SpinEditCredit.EditValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.SpinEditCredit.Location = New System.Drawing.Point(73, 42)
        Me.SpinEditCredit.Name = "SpinEditCredit"
        Me.SpinEditCredit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SpinEditCredit.Properties.Mask.EditMask = "n0"
        Me.SpinEditCredit.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SpinEditCredit.Properties.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SpinEditCredit.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEditCredit.Size = New System.Drawing.Size(36, 20)
        Me.SpinEditCredit.TabIndex = 54
        '
        'TimeEditTo
        '
        Me.TimeEditTo.EditValue = "00:00"
        Me.TimeEditTo.Location = New System.Drawing.Point(165, 221)
        Me.TimeEditTo.Name = "TimeEditTo"
        Me.TimeEditTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditTo.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditTo.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditTo.TabIndex = 78
        '
        'TimeEditFrom2
        '
        Me.TimeEditFrom2.EditValue = "00:00"
        Me.TimeEditFrom2.Location = New System.Drawing.Point(79, 270)
        Me.TimeEditFrom2.Name = "TimeEditFrom2"
        Me.TimeEditFrom2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditFrom2.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditFrom2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditFrom2.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditFrom2.TabIndex = 81
        Me.TimeEditFrom2.Visible = False
        '
        'TimeEditFrom
        '
        Me.TimeEditFrom.EditValue = "00:00"
        Me.TimeEditFrom.Location = New System.Drawing.Point(79, 221)
        Me.TimeEditFrom.Name = "TimeEditFrom"
        Me.TimeEditFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditFrom.Properties.Mask.EditMask = "HH:mm"
        Me.TimeEditFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TimeEditFrom.Size = New System.Drawing.Size(55, 20)
        Me.TimeEditFrom.TabIndex = 77
        '
        'LabelSection
        '
        Me.LabelSection.AutoSize = True
        Me.LabelSection.Location = New System.Drawing.Point(12, 122)
        Me.LabelSection.Name = "LabelSection"
        Me.LabelSection.Size = New System.Drawing.Size(60, 13)
        Me.LabelSection.TabIndex = 82
        Me.LabelSection.Text = "ตอนเรียน :"
        '
        'LabelTo2
        '
        Me.LabelTo2.AutoSize = True
        Me.LabelTo2.Location = New System.Drawing.Point(140, 273)
        Me.LabelTo2.Name = "LabelTo2"
        Me.LabelTo2.Size = New System.Drawing.Size(19, 13)
        Me.LabelTo2.TabIndex = 79
        Me.LabelTo2.Text = "ถึง"
        Me.LabelTo2.Visible = False
        '
        'LabelTime2
        '
        Me.LabelTime2.AutoSize = True
        Me.LabelTime2.Location = New System.Drawing.Point(12, 273)
        Me.LabelTime2.Name = "LabelTime2"
        Me.LabelTime2.Size = New System.Drawing.Size(61, 13)
        Me.LabelTime2.TabIndex = 76
        Me.LabelTime2.Text = "เวลาเรียน :"
        Me.LabelTime2.Visible = False
        '
        'LabelDay2
        '
        Me.LabelDay2.AutoSize = True
        Me.LabelDay2.Location = New System.Drawing.Point(12, 248)
        Me.LabelDay2.Name = "LabelDay2"
        Me.LabelDay2.Size = New System.Drawing.Size(53, 13)
        Me.LabelDay2.TabIndex = 73
        Me.LabelDay2.Text = "วันเรียน :"
        Me.LabelDay2.Visible = False
        '
        'CheckedListBoxDay2
        '
        Me.CheckedListBoxDay2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CheckedListBoxDay2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListBoxDay2.CheckOnClick = True
        Me.CheckedListBoxDay2.ColumnWidth = 44
        Me.CheckedListBoxDay2.FormattingEnabled = True
        Me.CheckedListBoxDay2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckedListBoxDay2.Items.AddRange(New Object() {"จ.", "อ.", "พ.", "พฤ.", "ศ.", "ส.", "อา."})
        Me.CheckedListBoxDay2.Location = New System.Drawing.Point(71, 247)
        Me.CheckedListBoxDay2.MultiColumn = True
        Me.CheckedListBoxDay2.Name = "CheckedListBoxDay2"
        Me.CheckedListBoxDay2.Size = New System.Drawing.Size(313, 15)
        Me.CheckedListBoxDay2.TabIndex = 80
        Me.CheckedListBoxDay2.Visible = False
        '
        'LabelTo
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Location = New System.Drawing.Point(140, 223)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(19, 13)
        Me.LabelTo.TabIndex = 69
        Me.LabelTo.Text = "ถึง"
        '
        'LabelTime
        '
        Me.LabelTime.AutoSize = True
        Me.LabelTime.Location = New System.Drawing.Point(12, 223)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(61, 13)
        Me.LabelTime.TabIndex = 66
        Me.LabelTime.Text = "เวลาเรียน :"
        '
        'RadioButtonChoose
        '
        Me.RadioButtonChoose.AutoSize = True
        Me.RadioButtonChoose.Location = New System.Drawing.Point(305, 42)
        Me.RadioButtonChoose.Name = "RadioButtonChoose"
        Me.RadioButtonChoose.Size = New System.Drawing.Size(67, 17)
        Me.RadioButtonChoose.TabIndex = 57
        Me.RadioButtonChoose.TabStop = True
        Me.RadioButtonChoose.Text = "วิชาเลือก"
        Me.RadioButtonChoose.UseVisualStyleBackColor = True
        '
        'RadioButtonRequire
        '
        Me.RadioButtonRequire.AutoSize = True
        Me.RadioButtonRequire.Location = New System.Drawing.Point(230, 42)
        Me.RadioButtonRequire.Name = "RadioButtonRequire"
        Me.RadioButtonRequire.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonRequire.TabIndex = 55
        Me.RadioButtonRequire.TabStop = True
        Me.RadioButtonRequire.Text = "วิชาบังคับ"
        Me.RadioButtonRequire.UseVisualStyleBackColor = True
        '
        'LabelDay
        '
        Me.LabelDay.AutoSize = True
        Me.LabelDay.Location = New System.Drawing.Point(12, 198)
        Me.LabelDay.Name = "LabelDay"
        Me.LabelDay.Size = New System.Drawing.Size(53, 13)
        Me.LabelDay.TabIndex = 63
        Me.LabelDay.Text = "วันเรียน :"
        '
        'CheckedListBoxDay
        '
        Me.CheckedListBoxDay.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CheckedListBoxDay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListBoxDay.CheckOnClick = True
        Me.CheckedListBoxDay.ColumnWidth = 44
        Me.CheckedListBoxDay.FormattingEnabled = True
        Me.CheckedListBoxDay.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckedListBoxDay.Items.AddRange(New Object() {"จ.", "อ.", "พ.", "พฤ.", "ศ.", "ส.", "อา."})
        Me.CheckedListBoxDay.Location = New System.Drawing.Point(71, 197)
        Me.CheckedListBoxDay.MultiColumn = True
        Me.CheckedListBoxDay.Name = "CheckedListBoxDay"
        Me.CheckedListBoxDay.Size = New System.Drawing.Size(313, 15)
        Me.CheckedListBoxDay.TabIndex = 75
        '
        'LabelCredit
        '
        Me.LabelCredit.AutoSize = True
        Me.LabelCredit.Location = New System.Drawing.Point(12, 44)
        Me.LabelCredit.Name = "LabelCredit"
        Me.LabelCredit.Size = New System.Drawing.Size(55, 13)
        Me.LabelCredit.TabIndex = 59
        Me.LabelCredit.Text = "หน่วยกิต :"
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(166, 19)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(44, 13)
        Me.LabelName.TabIndex = 56
        Me.LabelName.Text = "ชื่อวิชา :"
        '
        'LabelCode
        '
        Me.LabelCode.AutoSize = True
        Me.LabelCode.Location = New System.Drawing.Point(12, 19)
        Me.LabelCode.Name = "LabelCode"
        Me.LabelCode.Size = New System.Drawing.Size(50, 13)
        Me.LabelCode.TabIndex = 52
        Me.LabelCode.Text = "รหัสวิชา :"
        '
        'MaskedTextBoxCode
        '
        Me.MaskedTextBoxCode.Location = New System.Drawing.Point(73, 16)
        Me.MaskedTextBoxCode.Mask = "0000000"
        Me.MaskedTextBoxCode.Name = "MaskedTextBoxCode"
        Me.MaskedTextBoxCode.Size = New System.Drawing.Size(72, 20)
        Me.MaskedTextBoxCode.TabIndex = 51
        Me.MaskedTextBoxCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'LabelStatus
        '
        Me.LabelStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(7, 327)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(0, 13)
        Me.LabelStatus.TabIndex = 101
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(211, 303)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(179, 29)
        Me.TableLayoutPanel1.TabIndex = 102
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(83, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "เพิ่ม"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(92, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(84, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "ยกเลิก"
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 8000
        '
        'BackgroundWorkerCheckInternet
        '
        Me.BackgroundWorkerCheckInternet.WorkerReportsProgress = True
        Me.BackgroundWorkerCheckInternet.WorkerSupportsCancellation = True
        '
        'AddClass
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(399, 344)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.CheckButtonSearch)
        Me.Controls.Add(Me.TextBoxName)
        Me.Controls.Add(Me.TextBoxTeacher)
        Me.Controls.Add(Me.LabelTeacher)
        Me.Controls.Add(Me.LabelTypeStudy)
        Me.Controls.Add(Me.TextEditRoom)
        Me.Controls.Add(Me.LabelRoom)
        Me.Controls.Add(Me.TextEditFloor)
        Me.Controls.Add(Me.LabelFloor)
        Me.Controls.Add(Me.SimpleButtonAddBuilding)
        Me.Controls.Add(Me.SimpleButtonRemoveBuilding)
        Me.Controls.Add(Me.DateEditFinal)
        Me.Controls.Add(Me.DateEditMid)
        Me.Controls.Add(Me.LabelTimeFinal)
        Me.Controls.Add(Me.LabelTimeMid)
        Me.Controls.Add(Me.TextEditBuildingFullName)
        Me.Controls.Add(Me.LabelBuilding)
        Me.Controls.Add(Me.TimeEditFinalTo)
        Me.Controls.Add(Me.ComboBoxEditBuildingShortName)
        Me.Controls.Add(Me.TimeEditFinalFrom)
        Me.Controls.Add(Me.LabelFinalTo)
        Me.Controls.Add(Me.TimeEditMidTo)
        Me.Controls.Add(Me.TimeEditMidFrom)
        Me.Controls.Add(Me.LabelMidTo)
        Me.Controls.Add(Me.LabelDayFinal)
        Me.Controls.Add(Me.LabelDayMid)
        Me.Controls.Add(Me.SpinEditSection)
        Me.Controls.Add(Me.TimeEditTo2)
        Me.Controls.Add(Me.SpinEditCredit)
        Me.Controls.Add(Me.TimeEditTo)
        Me.Controls.Add(Me.TimeEditFrom2)
        Me.Controls.Add(Me.TimeEditFrom)
        Me.Controls.Add(Me.LabelSection)
        Me.Controls.Add(Me.LabelTo2)
        Me.Controls.Add(Me.LabelTime2)
        Me.Controls.Add(Me.LabelDay2)
        Me.Controls.Add(Me.CheckedListBoxDay2)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelTime)
        Me.Controls.Add(Me.RadioButtonChoose)
        Me.Controls.Add(Me.RadioButtonRequire)
        Me.Controls.Add(Me.LabelDay)
        Me.Controls.Add(Me.CheckedListBoxDay)
        Me.Controls.Add(Me.LabelCredit)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.LabelCode)
        Me.Controls.Add(Me.MaskedTextBoxCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(405, 372)
        Me.Name = "AddClass"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "เพิ่มรายวิชา"
        CType(Me.TextBoxName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRoom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFloor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFinal.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditFinal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditMid.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditMid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditBuildingFullName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditFinalTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditBuildingShortName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditFinalFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditMidTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditMidFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinEditSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditTo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinEditCredit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditFrom2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuildingDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuildingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckButtonSearch As DevExpress.XtraEditors.CheckButton
    Friend WithEvents TextBoxName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBoxTeacher As System.Windows.Forms.TextBox
    Friend WithEvents LabelTeacher As System.Windows.Forms.Label
    Friend WithEvents LabelTypeStudy As System.Windows.Forms.Label
    Friend WithEvents TextEditRoom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelRoom As System.Windows.Forms.Label
    Friend WithEvents TextEditFloor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelFloor As System.Windows.Forms.Label
    Friend WithEvents SimpleButtonAddBuilding As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonRemoveBuilding As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DateEditFinal As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditMid As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelTimeFinal As System.Windows.Forms.Label
    Friend WithEvents LabelTimeMid As System.Windows.Forms.Label
    Friend WithEvents TextEditBuildingFullName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelBuilding As System.Windows.Forms.Label
    Friend WithEvents TimeEditFinalTo As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ComboBoxEditBuildingShortName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TimeEditFinalFrom As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelFinalTo As System.Windows.Forms.Label
    Friend WithEvents TimeEditMidTo As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents TimeEditMidFrom As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelMidTo As System.Windows.Forms.Label
    Friend WithEvents LabelDayFinal As System.Windows.Forms.Label
    Friend WithEvents LabelDayMid As System.Windows.Forms.Label
    Friend WithEvents SpinEditSection As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TimeEditTo2 As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents SpinEditCredit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TimeEditTo As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents TimeEditFrom2 As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents TimeEditFrom As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelSection As System.Windows.Forms.Label
    Friend WithEvents LabelTo2 As System.Windows.Forms.Label
    Friend WithEvents LabelTime2 As System.Windows.Forms.Label
    Friend WithEvents LabelDay2 As System.Windows.Forms.Label
    Friend WithEvents CheckedListBoxDay2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Friend WithEvents LabelTime As System.Windows.Forms.Label
    Friend WithEvents RadioButtonChoose As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRequire As System.Windows.Forms.RadioButton
    Friend WithEvents LabelDay As System.Windows.Forms.Label
    Friend WithEvents CheckedListBoxDay As System.Windows.Forms.CheckedListBox
    Friend WithEvents LabelCredit As System.Windows.Forms.Label
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelCode As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBoxCode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents BuildingDataSet As BuildingDataSet
    Friend WithEvents BuildingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BuildingTableAdapter As BuildingDataSetTableAdapters.BuildingTableAdapter
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TimerStatus As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorkerCheckInternet As System.ComponentModel.BackgroundWorker
End Class
