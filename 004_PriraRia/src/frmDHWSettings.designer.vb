<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDHWSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDHWSettings))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkStorageSystem = New System.Windows.Forms.CheckBox
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.cboFuelType = New System.Windows.Forms.ComboBox
        Me.lblFuelType = New System.Windows.Forms.Label
        Me.chkPost1998 = New System.Windows.Forms.CheckBox
        Me.cboHeatGenType = New System.Windows.Forms.ComboBox
        Me.lblHeatGenType = New System.Windows.Forms.Label
        Me.txtName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblName = New System.Windows.Forms.Label
        Me.grpStorageSystem = New System.Windows.Forms.GroupBox
        Me.cboStoreInsulatType = New System.Windows.Forms.ComboBox
        Me.nudStoreInsulatThick = New PriraRia.ctlNumericUpDown
        Me.lblCirculationLosses = New System.Windows.Forms.Label
        Me.lblStoreInsulatType = New System.Windows.Forms.Label
        Me.lblStoreInsulatThick = New System.Windows.Forms.Label
        Me.txtStorageLossesSBEMCalc = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.txtStorageVolumeSBEMCalc = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblStoreLossSBEMCalc = New System.Windows.Forms.Label
        Me.lblStoreVolumeSBEMCalc = New System.Windows.Forms.Label
        Me.optStoreLoss = New System.Windows.Forms.RadioButton
        Me.optStoreVolume = New System.Windows.Forms.RadioButton
        Me.ctlnudStorageLosses = New PriraRia.ctlNumericUpDown
        Me.ctlnudStorageVolume = New PriraRia.ctlNumericUpDown
        Me.grpSecondary = New System.Windows.Forms.GroupBox
        Me.pnlPanel3 = New System.Windows.Forms.Panel
        Me.txtLoopLengthSBEMCalc = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblLoopLengthSBEMCalc = New System.Windows.Forms.Label
        Me.ctlnudLoopLength = New PriraRia.ctlNumericUpDown
        Me.lblLoopLength = New System.Windows.Forms.Label
        Me.pnlPanel2 = New System.Windows.Forms.Panel
        Me.txtPumpPowerSBEMCalc = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.ctlnudPumpPower = New PriraRia.ctlNumericUpDown
        Me.lblPumpPower = New System.Windows.Forms.Label
        Me.lblPumpPowerSBEMCalc = New System.Windows.Forms.Label
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.txtCirculationLossesSBEMCalc = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.ctlnudCirculationLosses = New PriraRia.ctlNumericUpDown
        Me.lblCirculationLossesSBEMCalc = New System.Windows.Forms.Label
        Me.chkSecondaryTimeSwitch = New System.Windows.Forms.CheckBox
        Me.chkSecondaryCirculation = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.grpGeneratorSeasonalEfficiency = New System.Windows.Forms.GroupBox
        Me.btnGetEfficiencyDefault = New System.Windows.Forms.Button
        Me.lblEfficiencyDefault = New System.Windows.Forms.Label
        Me.optUseDefault = New System.Windows.Forms.RadioButton
        Me.optEnterManually = New System.Windows.Forms.RadioButton
        Me.nudEfficiency = New PriraRia.ctlNumericUpDown
        Me.lblDefaultDHWNoRenaming = New System.Windows.Forms.Label
        Me.tabControl1 = New System.Windows.Forms.TabControl
        Me.tabPageGeneral = New System.Windows.Forms.TabPage
        Me.tabPageBivalent = New System.Windows.Forms.TabPage
        Me.ctlDHWBivalentData = New PriraRia.ctlDHWBivalentData
        Me.grpMain.SuspendLayout()
        Me.grpStorageSystem.SuspendLayout()
        CType(Me.nudStoreInsulatThick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlnudStorageLosses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlnudStorageVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecondary.SuspendLayout()
        Me.pnlPanel3.SuspendLayout()
        CType(Me.ctlnudLoopLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel2.SuspendLayout()
        CType(Me.ctlnudPumpPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        CType(Me.ctlnudCirculationLosses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneratorSeasonalEfficiency.SuspendLayout()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl1.SuspendLayout()
        Me.tabPageGeneral.SuspendLayout()
        Me.tabPageBivalent.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(296, 600)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(512, 600)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkStorageSystem
        '
        Me.chkStorageSystem.Location = New System.Drawing.Point(16, 16)
        Me.chkStorageSystem.Name = "chkStorageSystem"
        Me.chkStorageSystem.Size = New System.Drawing.Size(160, 16)
        Me.chkStorageSystem.TabIndex = 0
        Me.chkStorageSystem.Text = "This is a Storage System"
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.cboFuelType)
        Me.grpMain.Controls.Add(Me.lblFuelType)
        Me.grpMain.Controls.Add(Me.chkPost1998)
        Me.grpMain.Controls.Add(Me.cboHeatGenType)
        Me.grpMain.Controls.Add(Me.lblHeatGenType)
        Me.grpMain.Location = New System.Drawing.Point(8, 48)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(896, 96)
        Me.grpMain.TabIndex = 3
        Me.grpMain.TabStop = False
        '
        'cboFuelType
        '
        Me.cboFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuelType.Location = New System.Drawing.Point(168, 64)
        Me.cboFuelType.MaxDropDownItems = 25
        Me.cboFuelType.Name = "cboFuelType"
        Me.cboFuelType.Size = New System.Drawing.Size(712, 21)
        Me.cboFuelType.TabIndex = 4
        '
        'lblFuelType
        '
        Me.lblFuelType.AutoSize = True
        Me.lblFuelType.Location = New System.Drawing.Point(16, 66)
        Me.lblFuelType.Name = "lblFuelType"
        Me.lblFuelType.Size = New System.Drawing.Size(54, 13)
        Me.lblFuelType.TabIndex = 3
        Me.lblFuelType.Text = "Fuel Type"
        '
        'chkPost1998
        '
        Me.chkPost1998.Location = New System.Drawing.Point(728, 8)
        Me.chkPost1998.Name = "chkPost1998"
        Me.chkPost1998.Size = New System.Drawing.Size(152, 24)
        Me.chkPost1998.TabIndex = 0
        Me.chkPost1998.Text = "This DHW is Post 1998"
        '
        'cboHeatGenType
        '
        Me.cboHeatGenType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeatGenType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatGenType.Location = New System.Drawing.Point(168, 40)
        Me.cboHeatGenType.MaxDropDownItems = 25
        Me.cboHeatGenType.Name = "cboHeatGenType"
        Me.cboHeatGenType.Size = New System.Drawing.Size(712, 21)
        Me.cboHeatGenType.TabIndex = 2
        '
        'lblHeatGenType
        '
        Me.lblHeatGenType.AutoSize = True
        Me.lblHeatGenType.Location = New System.Drawing.Point(16, 42)
        Me.lblHeatGenType.Name = "lblHeatGenType"
        Me.lblHeatGenType.Size = New System.Drawing.Size(107, 13)
        Me.lblHeatGenType.TabIndex = 1
        Me.lblHeatGenType.Text = "Heat Generator Type"
        '
        'txtName
        '
        Me.txtName.AllowCharAt = False
        Me.txtName.AutoCorrectEnabled = False
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.CheckMinMax = False
        Me.txtName.ConvertLettersToUpperCase = False
        Me.txtName.DecimalPlaces = 0
        Me.txtName.IncludeValueName = True
        Me.txtName.InputCharSet = ""
        Me.txtName.InputCharSetExclude = Global.Microsoft.VisualBasic.ChrW(34) & Global.Microsoft.VisualBasic.ChrW(64)
        Me.txtName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(184, 8)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(664, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(32, 10)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'grpStorageSystem
        '
        Me.grpStorageSystem.Controls.Add(Me.cboStoreInsulatType)
        Me.grpStorageSystem.Controls.Add(Me.nudStoreInsulatThick)
        Me.grpStorageSystem.Controls.Add(Me.lblStoreInsulatType)
        Me.grpStorageSystem.Controls.Add(Me.lblStoreInsulatThick)
        Me.grpStorageSystem.Controls.Add(Me.txtStorageLossesSBEMCalc)
        Me.grpStorageSystem.Controls.Add(Me.txtStorageVolumeSBEMCalc)
        Me.grpStorageSystem.Controls.Add(Me.lblStoreLossSBEMCalc)
        Me.grpStorageSystem.Controls.Add(Me.lblStoreVolumeSBEMCalc)
        Me.grpStorageSystem.Controls.Add(Me.optStoreLoss)
        Me.grpStorageSystem.Controls.Add(Me.optStoreVolume)
        Me.grpStorageSystem.Controls.Add(Me.ctlnudStorageLosses)
        Me.grpStorageSystem.Controls.Add(Me.ctlnudStorageVolume)
        Me.grpStorageSystem.Controls.Add(Me.chkStorageSystem)
        Me.grpStorageSystem.Location = New System.Drawing.Point(16, 16)
        Me.grpStorageSystem.Name = "grpStorageSystem"
        Me.grpStorageSystem.Size = New System.Drawing.Size(392, 192)
        Me.grpStorageSystem.TabIndex = 4
        Me.grpStorageSystem.TabStop = False
        '
        'cboStoreInsulatType
        '
        Me.cboStoreInsulatType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStoreInsulatType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStoreInsulatType.Location = New System.Drawing.Point(200, 88)
        Me.cboStoreInsulatType.Name = "cboStoreInsulatType"
        Me.cboStoreInsulatType.Size = New System.Drawing.Size(120, 21)
        Me.cboStoreInsulatType.TabIndex = 4
        '
        'nudStoreInsulatThick
        '
        Me.nudStoreInsulatThick.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudStoreInsulatThick.DecimalPlaces = 3
        Me.nudStoreInsulatThick.IncludeValueName = True
        Me.nudStoreInsulatThick.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudStoreInsulatThick.Location = New System.Drawing.Point(200, 112)
        Me.nudStoreInsulatThick.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudStoreInsulatThick.Name = "nudStoreInsulatThick"
        Me.nudStoreInsulatThick.Size = New System.Drawing.Size(96, 20)
        Me.nudStoreInsulatThick.TabIndex = 6
        Me.nudStoreInsulatThick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStoreInsulatThick.UseBlankForOptional = True
        Me.nudStoreInsulatThick.ValidationIconPadding = 6
        Me.nudStoreInsulatThick.ValidationIcons = True
        Me.nudStoreInsulatThick.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudStoreInsulatThick.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudStoreInsulatThick.ValueNameLabel = Me.lblStoreInsulatThick
        Me.nudStoreInsulatThick.ValueNameRadioButton = Nothing
        Me.nudStoreInsulatThick.ValueNameString = "Seasonal Efficiency manually"
        '
        'lblCirculationLosses
        '
        Me.lblCirculationLosses.AutoSize = True
        Me.lblCirculationLosses.Location = New System.Drawing.Point(0, 2)
        Me.lblCirculationLosses.Name = "lblCirculationLosses"
        Me.lblCirculationLosses.Size = New System.Drawing.Size(125, 13)
        Me.lblCirculationLosses.TabIndex = 0
        Me.lblCirculationLosses.Text = "Circulation Losses (W/m)"
        '
        'lblStoreInsulatType
        '
        Me.lblStoreInsulatType.AutoSize = True
        Me.lblStoreInsulatType.Location = New System.Drawing.Point(32, 88)
        Me.lblStoreInsulatType.Name = "lblStoreInsulatType"
        Me.lblStoreInsulatType.Size = New System.Drawing.Size(75, 13)
        Me.lblStoreInsulatType.TabIndex = 3
        Me.lblStoreInsulatType.Text = "Insulation type"
        '
        'lblStoreInsulatThick
        '
        Me.lblStoreInsulatThick.AutoSize = True
        Me.lblStoreInsulatThick.Location = New System.Drawing.Point(32, 112)
        Me.lblStoreInsulatThick.Name = "lblStoreInsulatThick"
        Me.lblStoreInsulatThick.Size = New System.Drawing.Size(81, 13)
        Me.lblStoreInsulatThick.TabIndex = 5
        Me.lblStoreInsulatThick.Text = "Thickness (mm)"
        '
        'txtStorageLossesSBEMCalc
        '
        Me.txtStorageLossesSBEMCalc.AllowCharAt = False
        Me.txtStorageLossesSBEMCalc.AutoCorrectEnabled = False
        Me.txtStorageLossesSBEMCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStorageLossesSBEMCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStorageLossesSBEMCalc.CheckMinMax = False
        Me.txtStorageLossesSBEMCalc.ConvertLettersToUpperCase = False
        Me.txtStorageLossesSBEMCalc.DecimalPlaces = 3
        Me.txtStorageLossesSBEMCalc.IncludeValueName = True
        Me.txtStorageLossesSBEMCalc.InputCharSet = "0123456789.,"
        Me.txtStorageLossesSBEMCalc.InputCharSetExclude = ""
        Me.txtStorageLossesSBEMCalc.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        Me.txtStorageLossesSBEMCalc.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtStorageLossesSBEMCalc.Location = New System.Drawing.Point(200, 168)
        Me.txtStorageLossesSBEMCalc.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageLossesSBEMCalc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageLossesSBEMCalc.Name = "txtStorageLossesSBEMCalc"
        Me.txtStorageLossesSBEMCalc.ReadOnly = True
        Me.txtStorageLossesSBEMCalc.Size = New System.Drawing.Size(80, 20)
        Me.txtStorageLossesSBEMCalc.TabIndex = 12
        Me.txtStorageLossesSBEMCalc.TabStop = False
        Me.txtStorageLossesSBEMCalc.Text = "0.000"
        Me.txtStorageLossesSBEMCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStorageLossesSBEMCalc.UseBlankForOptional = True
        Me.txtStorageLossesSBEMCalc.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtStorageLossesSBEMCalc.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtStorageLossesSBEMCalc.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtStorageLossesSBEMCalc.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtStorageLossesSBEMCalc.ValidationIconPadding = 6
        Me.txtStorageLossesSBEMCalc.ValidationIcons = False
        Me.txtStorageLossesSBEMCalc.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageLossesSBEMCalc.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtStorageLossesSBEMCalc.ValueNameLabel = Nothing
        Me.txtStorageLossesSBEMCalc.ValueNameRadioButton = Nothing
        Me.txtStorageLossesSBEMCalc.ValueNameString = ""
        '
        'txtStorageVolumeSBEMCalc
        '
        Me.txtStorageVolumeSBEMCalc.AllowCharAt = False
        Me.txtStorageVolumeSBEMCalc.AutoCorrectEnabled = False
        Me.txtStorageVolumeSBEMCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStorageVolumeSBEMCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStorageVolumeSBEMCalc.CheckMinMax = False
        Me.txtStorageVolumeSBEMCalc.ConvertLettersToUpperCase = False
        Me.txtStorageVolumeSBEMCalc.DecimalPlaces = 3
        Me.txtStorageVolumeSBEMCalc.IncludeValueName = True
        Me.txtStorageVolumeSBEMCalc.InputCharSet = "0123456789.,"
        Me.txtStorageVolumeSBEMCalc.InputCharSetExclude = ""
        Me.txtStorageVolumeSBEMCalc.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        Me.txtStorageVolumeSBEMCalc.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtStorageVolumeSBEMCalc.Location = New System.Drawing.Point(200, 64)
        Me.txtStorageVolumeSBEMCalc.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageVolumeSBEMCalc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageVolumeSBEMCalc.Name = "txtStorageVolumeSBEMCalc"
        Me.txtStorageVolumeSBEMCalc.ReadOnly = True
        Me.txtStorageVolumeSBEMCalc.Size = New System.Drawing.Size(80, 20)
        Me.txtStorageVolumeSBEMCalc.TabIndex = 8
        Me.txtStorageVolumeSBEMCalc.TabStop = False
        Me.txtStorageVolumeSBEMCalc.Text = "0.000"
        Me.txtStorageVolumeSBEMCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStorageVolumeSBEMCalc.UseBlankForOptional = True
        Me.txtStorageVolumeSBEMCalc.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtStorageVolumeSBEMCalc.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtStorageVolumeSBEMCalc.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtStorageVolumeSBEMCalc.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtStorageVolumeSBEMCalc.ValidationIconPadding = 6
        Me.txtStorageVolumeSBEMCalc.ValidationIcons = False
        Me.txtStorageVolumeSBEMCalc.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStorageVolumeSBEMCalc.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtStorageVolumeSBEMCalc.ValueNameLabel = Nothing
        Me.txtStorageVolumeSBEMCalc.ValueNameRadioButton = Nothing
        Me.txtStorageVolumeSBEMCalc.ValueNameString = ""
        '
        'lblStoreLossSBEMCalc
        '
        Me.lblStoreLossSBEMCalc.AutoSize = True
        Me.lblStoreLossSBEMCalc.Location = New System.Drawing.Point(32, 168)
        Me.lblStoreLossSBEMCalc.Name = "lblStoreLossSBEMCalc"
        Me.lblStoreLossSBEMCalc.Size = New System.Drawing.Size(119, 13)
        Me.lblStoreLossSBEMCalc.TabIndex = 11
        Me.lblStoreLossSBEMCalc.Text = "Calculated SBEM value"
        '
        'lblStoreVolumeSBEMCalc
        '
        Me.lblStoreVolumeSBEMCalc.AutoSize = True
        Me.lblStoreVolumeSBEMCalc.Location = New System.Drawing.Point(32, 64)
        Me.lblStoreVolumeSBEMCalc.Name = "lblStoreVolumeSBEMCalc"
        Me.lblStoreVolumeSBEMCalc.Size = New System.Drawing.Size(119, 13)
        Me.lblStoreVolumeSBEMCalc.TabIndex = 7
        Me.lblStoreVolumeSBEMCalc.Text = "Calculated SBEM value"
        '
        'optStoreLoss
        '
        Me.optStoreLoss.Location = New System.Drawing.Point(16, 144)
        Me.optStoreLoss.Name = "optStoreLoss"
        Me.optStoreLoss.Size = New System.Drawing.Size(168, 16)
        Me.optStoreLoss.TabIndex = 9
        Me.optStoreLoss.Text = "Storage Losses (MJ/month)"
        '
        'optStoreVolume
        '
        Me.optStoreVolume.Location = New System.Drawing.Point(16, 42)
        Me.optStoreVolume.Name = "optStoreVolume"
        Me.optStoreVolume.Size = New System.Drawing.Size(176, 16)
        Me.optStoreVolume.TabIndex = 1
        Me.optStoreVolume.Text = "Storage Volume (litres)"
        '
        'ctlnudStorageLosses
        '
        Me.ctlnudStorageLosses.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudStorageLosses.DecimalPlaces = 3
        Me.ctlnudStorageLosses.IncludeValueName = True
        Me.ctlnudStorageLosses.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlnudStorageLosses.Location = New System.Drawing.Point(200, 144)
        Me.ctlnudStorageLosses.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlnudStorageLosses.Name = "ctlnudStorageLosses"
        Me.ctlnudStorageLosses.Size = New System.Drawing.Size(96, 20)
        Me.ctlnudStorageLosses.TabIndex = 10
        Me.ctlnudStorageLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudStorageLosses.UseBlankForOptional = True
        Me.ctlnudStorageLosses.ValidationIconPadding = 6
        Me.ctlnudStorageLosses.ValidationIcons = True
        Me.ctlnudStorageLosses.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlnudStorageLosses.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.ctlnudStorageLosses.ValueNameLabel = Nothing
        Me.ctlnudStorageLosses.ValueNameRadioButton = Me.optStoreLoss
        Me.ctlnudStorageLosses.ValueNameString = "Seasonal Efficiency manually"
        '
        'ctlnudStorageVolume
        '
        Me.ctlnudStorageVolume.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudStorageVolume.DecimalPlaces = 3
        Me.ctlnudStorageVolume.IncludeValueName = True
        Me.ctlnudStorageVolume.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlnudStorageVolume.Location = New System.Drawing.Point(200, 40)
        Me.ctlnudStorageVolume.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlnudStorageVolume.Name = "ctlnudStorageVolume"
        Me.ctlnudStorageVolume.Size = New System.Drawing.Size(96, 20)
        Me.ctlnudStorageVolume.TabIndex = 2
        Me.ctlnudStorageVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudStorageVolume.UseBlankForOptional = True
        Me.ctlnudStorageVolume.ValidationIconPadding = 6
        Me.ctlnudStorageVolume.ValidationIcons = True
        Me.ctlnudStorageVolume.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlnudStorageVolume.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.ctlnudStorageVolume.ValueNameLabel = Nothing
        Me.ctlnudStorageVolume.ValueNameRadioButton = Me.optStoreVolume
        Me.ctlnudStorageVolume.ValueNameString = "Seasonal Efficiency manually"
        '
        'grpSecondary
        '
        Me.grpSecondary.Controls.Add(Me.pnlPanel3)
        Me.grpSecondary.Controls.Add(Me.pnlPanel2)
        Me.grpSecondary.Controls.Add(Me.pnlPanel1)
        Me.grpSecondary.Controls.Add(Me.chkSecondaryTimeSwitch)
        Me.grpSecondary.Controls.Add(Me.chkSecondaryCirculation)
        Me.grpSecondary.Location = New System.Drawing.Point(440, 16)
        Me.grpSecondary.Name = "grpSecondary"
        Me.grpSecondary.Size = New System.Drawing.Size(432, 288)
        Me.grpSecondary.TabIndex = 6
        Me.grpSecondary.TabStop = False
        '
        'pnlPanel3
        '
        Me.pnlPanel3.Controls.Add(Me.txtLoopLengthSBEMCalc)
        Me.pnlPanel3.Controls.Add(Me.lblLoopLengthSBEMCalc)
        Me.pnlPanel3.Controls.Add(Me.ctlnudLoopLength)
        Me.pnlPanel3.Controls.Add(Me.lblLoopLength)
        Me.pnlPanel3.Location = New System.Drawing.Point(16, 160)
        Me.pnlPanel3.Name = "pnlPanel3"
        Me.pnlPanel3.Size = New System.Drawing.Size(288, 45)
        Me.pnlPanel3.TabIndex = 3
        '
        'txtLoopLengthSBEMCalc
        '
        Me.txtLoopLengthSBEMCalc.AllowCharAt = False
        Me.txtLoopLengthSBEMCalc.AutoCorrectEnabled = False
        Me.txtLoopLengthSBEMCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtLoopLengthSBEMCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLoopLengthSBEMCalc.CheckMinMax = False
        Me.txtLoopLengthSBEMCalc.ConvertLettersToUpperCase = False
        Me.txtLoopLengthSBEMCalc.DecimalPlaces = 3
        Me.txtLoopLengthSBEMCalc.IncludeValueName = True
        Me.txtLoopLengthSBEMCalc.InputCharSet = "0123456789.,"
        Me.txtLoopLengthSBEMCalc.InputCharSetExclude = ""
        Me.txtLoopLengthSBEMCalc.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        Me.txtLoopLengthSBEMCalc.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtLoopLengthSBEMCalc.Location = New System.Drawing.Point(152, 24)
        Me.txtLoopLengthSBEMCalc.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLoopLengthSBEMCalc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLoopLengthSBEMCalc.Name = "txtLoopLengthSBEMCalc"
        Me.txtLoopLengthSBEMCalc.ReadOnly = True
        Me.txtLoopLengthSBEMCalc.Size = New System.Drawing.Size(80, 20)
        Me.txtLoopLengthSBEMCalc.TabIndex = 3
        Me.txtLoopLengthSBEMCalc.TabStop = False
        Me.txtLoopLengthSBEMCalc.Text = "0.000"
        Me.txtLoopLengthSBEMCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtLoopLengthSBEMCalc.UseBlankForOptional = True
        Me.txtLoopLengthSBEMCalc.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtLoopLengthSBEMCalc.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtLoopLengthSBEMCalc.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtLoopLengthSBEMCalc.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtLoopLengthSBEMCalc.ValidationIconPadding = 6
        Me.txtLoopLengthSBEMCalc.ValidationIcons = False
        Me.txtLoopLengthSBEMCalc.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLoopLengthSBEMCalc.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtLoopLengthSBEMCalc.ValueNameLabel = Nothing
        Me.txtLoopLengthSBEMCalc.ValueNameRadioButton = Nothing
        Me.txtLoopLengthSBEMCalc.ValueNameString = ""
        '
        'lblLoopLengthSBEMCalc
        '
        Me.lblLoopLengthSBEMCalc.AutoSize = True
        Me.lblLoopLengthSBEMCalc.Location = New System.Drawing.Point(0, 24)
        Me.lblLoopLengthSBEMCalc.Name = "lblLoopLengthSBEMCalc"
        Me.lblLoopLengthSBEMCalc.Size = New System.Drawing.Size(119, 13)
        Me.lblLoopLengthSBEMCalc.TabIndex = 2
        Me.lblLoopLengthSBEMCalc.Text = "Calculated SBEM value"
        '
        'ctlnudLoopLength
        '
        Me.ctlnudLoopLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudLoopLength.DecimalPlaces = 3
        Me.ctlnudLoopLength.IncludeValueName = True
        Me.ctlnudLoopLength.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlnudLoopLength.Location = New System.Drawing.Point(152, 0)
        Me.ctlnudLoopLength.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlnudLoopLength.Name = "ctlnudLoopLength"
        Me.ctlnudLoopLength.Size = New System.Drawing.Size(96, 20)
        Me.ctlnudLoopLength.TabIndex = 1
        Me.ctlnudLoopLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudLoopLength.UseBlankForOptional = True
        Me.ctlnudLoopLength.ValidationIconPadding = 6
        Me.ctlnudLoopLength.ValidationIcons = True
        Me.ctlnudLoopLength.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlnudLoopLength.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.ctlnudLoopLength.ValueNameLabel = Me.lblLoopLength
        Me.ctlnudLoopLength.ValueNameRadioButton = Nothing
        Me.ctlnudLoopLength.ValueNameString = "Seasonal Efficiency manually"
        '
        'lblLoopLength
        '
        Me.lblLoopLength.AutoSize = True
        Me.lblLoopLength.Location = New System.Drawing.Point(0, 2)
        Me.lblLoopLength.Name = "lblLoopLength"
        Me.lblLoopLength.Size = New System.Drawing.Size(84, 13)
        Me.lblLoopLength.TabIndex = 0
        Me.lblLoopLength.Text = "Loop Length (m)"
        '
        'pnlPanel2
        '
        Me.pnlPanel2.Controls.Add(Me.txtPumpPowerSBEMCalc)
        Me.pnlPanel2.Controls.Add(Me.ctlnudPumpPower)
        Me.pnlPanel2.Controls.Add(Me.lblPumpPower)
        Me.pnlPanel2.Controls.Add(Me.lblPumpPowerSBEMCalc)
        Me.pnlPanel2.Location = New System.Drawing.Point(16, 104)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(288, 45)
        Me.pnlPanel2.TabIndex = 2
        '
        'txtPumpPowerSBEMCalc
        '
        Me.txtPumpPowerSBEMCalc.AllowCharAt = False
        Me.txtPumpPowerSBEMCalc.AutoCorrectEnabled = False
        Me.txtPumpPowerSBEMCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtPumpPowerSBEMCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPumpPowerSBEMCalc.CheckMinMax = False
        Me.txtPumpPowerSBEMCalc.ConvertLettersToUpperCase = False
        Me.txtPumpPowerSBEMCalc.DecimalPlaces = 3
        Me.txtPumpPowerSBEMCalc.IncludeValueName = True
        Me.txtPumpPowerSBEMCalc.InputCharSet = "0123456789.,"
        Me.txtPumpPowerSBEMCalc.InputCharSetExclude = ""
        Me.txtPumpPowerSBEMCalc.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        Me.txtPumpPowerSBEMCalc.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtPumpPowerSBEMCalc.Location = New System.Drawing.Point(152, 24)
        Me.txtPumpPowerSBEMCalc.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPumpPowerSBEMCalc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPumpPowerSBEMCalc.Name = "txtPumpPowerSBEMCalc"
        Me.txtPumpPowerSBEMCalc.ReadOnly = True
        Me.txtPumpPowerSBEMCalc.Size = New System.Drawing.Size(80, 20)
        Me.txtPumpPowerSBEMCalc.TabIndex = 3
        Me.txtPumpPowerSBEMCalc.TabStop = False
        Me.txtPumpPowerSBEMCalc.Text = "0.000"
        Me.txtPumpPowerSBEMCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPumpPowerSBEMCalc.UseBlankForOptional = True
        Me.txtPumpPowerSBEMCalc.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtPumpPowerSBEMCalc.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtPumpPowerSBEMCalc.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtPumpPowerSBEMCalc.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtPumpPowerSBEMCalc.ValidationIconPadding = 6
        Me.txtPumpPowerSBEMCalc.ValidationIcons = False
        Me.txtPumpPowerSBEMCalc.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPumpPowerSBEMCalc.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtPumpPowerSBEMCalc.ValueNameLabel = Nothing
        Me.txtPumpPowerSBEMCalc.ValueNameRadioButton = Nothing
        Me.txtPumpPowerSBEMCalc.ValueNameString = ""
        '
        'ctlnudPumpPower
        '
        Me.ctlnudPumpPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudPumpPower.DecimalPlaces = 3
        Me.ctlnudPumpPower.IncludeValueName = True
        Me.ctlnudPumpPower.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlnudPumpPower.Location = New System.Drawing.Point(152, 0)
        Me.ctlnudPumpPower.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlnudPumpPower.Name = "ctlnudPumpPower"
        Me.ctlnudPumpPower.Size = New System.Drawing.Size(96, 20)
        Me.ctlnudPumpPower.TabIndex = 1
        Me.ctlnudPumpPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudPumpPower.UseBlankForOptional = True
        Me.ctlnudPumpPower.ValidationIconPadding = 6
        Me.ctlnudPumpPower.ValidationIcons = True
        Me.ctlnudPumpPower.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlnudPumpPower.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.ctlnudPumpPower.ValueNameLabel = Me.lblPumpPower
        Me.ctlnudPumpPower.ValueNameRadioButton = Nothing
        Me.ctlnudPumpPower.ValueNameString = "Seasonal Efficiency manually"
        '
        'lblPumpPower
        '
        Me.lblPumpPower.AutoSize = True
        Me.lblPumpPower.Location = New System.Drawing.Point(0, 0)
        Me.lblPumpPower.Name = "lblPumpPower"
        Me.lblPumpPower.Size = New System.Drawing.Size(93, 13)
        Me.lblPumpPower.TabIndex = 0
        Me.lblPumpPower.Text = "Pump Power (kW)"
        '
        'lblPumpPowerSBEMCalc
        '
        Me.lblPumpPowerSBEMCalc.AutoSize = True
        Me.lblPumpPowerSBEMCalc.Location = New System.Drawing.Point(0, 24)
        Me.lblPumpPowerSBEMCalc.Name = "lblPumpPowerSBEMCalc"
        Me.lblPumpPowerSBEMCalc.Size = New System.Drawing.Size(119, 13)
        Me.lblPumpPowerSBEMCalc.TabIndex = 2
        Me.lblPumpPowerSBEMCalc.Text = "Calculated SBEM value"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.txtCirculationLossesSBEMCalc)
        Me.pnlPanel1.Controls.Add(Me.ctlnudCirculationLosses)
        Me.pnlPanel1.Controls.Add(Me.lblCirculationLosses)
        Me.pnlPanel1.Controls.Add(Me.lblCirculationLossesSBEMCalc)
        Me.pnlPanel1.Location = New System.Drawing.Point(16, 48)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(288, 45)
        Me.pnlPanel1.TabIndex = 1
        '
        'txtCirculationLossesSBEMCalc
        '
        Me.txtCirculationLossesSBEMCalc.AllowCharAt = False
        Me.txtCirculationLossesSBEMCalc.AutoCorrectEnabled = False
        Me.txtCirculationLossesSBEMCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCirculationLossesSBEMCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCirculationLossesSBEMCalc.CheckMinMax = False
        Me.txtCirculationLossesSBEMCalc.ConvertLettersToUpperCase = False
        Me.txtCirculationLossesSBEMCalc.DecimalPlaces = 3
        Me.txtCirculationLossesSBEMCalc.IncludeValueName = True
        Me.txtCirculationLossesSBEMCalc.InputCharSet = "0123456789.,"
        Me.txtCirculationLossesSBEMCalc.InputCharSetExclude = ""
        Me.txtCirculationLossesSBEMCalc.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        Me.txtCirculationLossesSBEMCalc.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCirculationLossesSBEMCalc.Location = New System.Drawing.Point(152, 24)
        Me.txtCirculationLossesSBEMCalc.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCirculationLossesSBEMCalc.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCirculationLossesSBEMCalc.Name = "txtCirculationLossesSBEMCalc"
        Me.txtCirculationLossesSBEMCalc.ReadOnly = True
        Me.txtCirculationLossesSBEMCalc.Size = New System.Drawing.Size(80, 20)
        Me.txtCirculationLossesSBEMCalc.TabIndex = 3
        Me.txtCirculationLossesSBEMCalc.TabStop = False
        Me.txtCirculationLossesSBEMCalc.Text = "0.000"
        Me.txtCirculationLossesSBEMCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCirculationLossesSBEMCalc.UseBlankForOptional = True
        Me.txtCirculationLossesSBEMCalc.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCirculationLossesSBEMCalc.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCirculationLossesSBEMCalc.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtCirculationLossesSBEMCalc.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCirculationLossesSBEMCalc.ValidationIconPadding = 6
        Me.txtCirculationLossesSBEMCalc.ValidationIcons = False
        Me.txtCirculationLossesSBEMCalc.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCirculationLossesSBEMCalc.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtCirculationLossesSBEMCalc.ValueNameLabel = Nothing
        Me.txtCirculationLossesSBEMCalc.ValueNameRadioButton = Nothing
        Me.txtCirculationLossesSBEMCalc.ValueNameString = ""
        '
        'ctlnudCirculationLosses
        '
        Me.ctlnudCirculationLosses.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudCirculationLosses.DecimalPlaces = 3
        Me.ctlnudCirculationLosses.IncludeValueName = True
        Me.ctlnudCirculationLosses.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlnudCirculationLosses.Location = New System.Drawing.Point(152, 0)
        Me.ctlnudCirculationLosses.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlnudCirculationLosses.Name = "ctlnudCirculationLosses"
        Me.ctlnudCirculationLosses.Size = New System.Drawing.Size(96, 20)
        Me.ctlnudCirculationLosses.TabIndex = 1
        Me.ctlnudCirculationLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudCirculationLosses.UseBlankForOptional = True
        Me.ctlnudCirculationLosses.ValidationIconPadding = 6
        Me.ctlnudCirculationLosses.ValidationIcons = True
        Me.ctlnudCirculationLosses.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.ctlnudCirculationLosses.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.ctlnudCirculationLosses.ValueNameLabel = Me.lblCirculationLosses
        Me.ctlnudCirculationLosses.ValueNameRadioButton = Nothing
        Me.ctlnudCirculationLosses.ValueNameString = "Seasonal Efficiency manually"
        '
        'lblCirculationLossesSBEMCalc
        '
        Me.lblCirculationLossesSBEMCalc.AutoSize = True
        Me.lblCirculationLossesSBEMCalc.Location = New System.Drawing.Point(0, 24)
        Me.lblCirculationLossesSBEMCalc.Name = "lblCirculationLossesSBEMCalc"
        Me.lblCirculationLossesSBEMCalc.Size = New System.Drawing.Size(119, 13)
        Me.lblCirculationLossesSBEMCalc.TabIndex = 2
        Me.lblCirculationLossesSBEMCalc.Text = "Calculated SBEM value"
        '
        'chkSecondaryTimeSwitch
        '
        Me.chkSecondaryTimeSwitch.Location = New System.Drawing.Point(16, 216)
        Me.chkSecondaryTimeSwitch.Name = "chkSecondaryTimeSwitch"
        Me.chkSecondaryTimeSwitch.Size = New System.Drawing.Size(272, 16)
        Me.chkSecondaryTimeSwitch.TabIndex = 4
        Me.chkSecondaryTimeSwitch.Text = "There is time control on secondary circulation"
        '
        'chkSecondaryCirculation
        '
        Me.chkSecondaryCirculation.Location = New System.Drawing.Point(16, 16)
        Me.chkSecondaryCirculation.Name = "chkSecondaryCirculation"
        Me.chkSecondaryCirculation.Size = New System.Drawing.Size(224, 24)
        Me.chkSecondaryCirculation.TabIndex = 0
        Me.chkSecondaryCirculation.Text = "This System has Secondary Circulation"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'grpGeneratorSeasonalEfficiency
        '
        Me.grpGeneratorSeasonalEfficiency.Controls.Add(Me.btnGetEfficiencyDefault)
        Me.grpGeneratorSeasonalEfficiency.Controls.Add(Me.lblEfficiencyDefault)
        Me.grpGeneratorSeasonalEfficiency.Controls.Add(Me.optUseDefault)
        Me.grpGeneratorSeasonalEfficiency.Controls.Add(Me.optEnterManually)
        Me.grpGeneratorSeasonalEfficiency.Controls.Add(Me.nudEfficiency)
        Me.grpGeneratorSeasonalEfficiency.Location = New System.Drawing.Point(16, 216)
        Me.grpGeneratorSeasonalEfficiency.Name = "grpGeneratorSeasonalEfficiency"
        Me.grpGeneratorSeasonalEfficiency.Size = New System.Drawing.Size(392, 88)
        Me.grpGeneratorSeasonalEfficiency.TabIndex = 5
        Me.grpGeneratorSeasonalEfficiency.TabStop = False
        Me.grpGeneratorSeasonalEfficiency.Text = "Generator Seasonal Efficiency"
        '
        'btnGetEfficiencyDefault
        '
        Me.btnGetEfficiencyDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGetEfficiencyDefault.Location = New System.Drawing.Point(256, 21)
        Me.btnGetEfficiencyDefault.Name = "btnGetEfficiencyDefault"
        Me.btnGetEfficiencyDefault.Size = New System.Drawing.Size(40, 23)
        Me.btnGetEfficiencyDefault.TabIndex = 2
        Me.btnGetEfficiencyDefault.Text = "Get"
        Me.btnGetEfficiencyDefault.UseVisualStyleBackColor = False
        '
        'lblEfficiencyDefault
        '
        Me.lblEfficiencyDefault.Location = New System.Drawing.Point(152, 24)
        Me.lblEfficiencyDefault.Name = "lblEfficiencyDefault"
        Me.lblEfficiencyDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblEfficiencyDefault.TabIndex = 1
        '
        'optUseDefault
        '
        Me.optUseDefault.Location = New System.Drawing.Point(32, 24)
        Me.optUseDefault.Name = "optUseDefault"
        Me.optUseDefault.Size = New System.Drawing.Size(104, 16)
        Me.optUseDefault.TabIndex = 0
        Me.optUseDefault.Text = "Use Default"
        '
        'optEnterManually
        '
        Me.optEnterManually.Checked = True
        Me.optEnterManually.Location = New System.Drawing.Point(32, 56)
        Me.optEnterManually.Name = "optEnterManually"
        Me.optEnterManually.Size = New System.Drawing.Size(104, 16)
        Me.optEnterManually.TabIndex = 3
        Me.optEnterManually.TabStop = True
        Me.optEnterManually.Text = "Enter Manually:"
        '
        'nudEfficiency
        '
        Me.nudEfficiency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudEfficiency.DecimalPlaces = 3
        Me.nudEfficiency.IncludeValueName = True
        Me.nudEfficiency.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudEfficiency.Location = New System.Drawing.Point(152, 54)
        Me.nudEfficiency.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudEfficiency.Name = "nudEfficiency"
        Me.nudEfficiency.Size = New System.Drawing.Size(72, 20)
        Me.nudEfficiency.TabIndex = 4
        Me.nudEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudEfficiency.UseBlankForOptional = False
        Me.nudEfficiency.ValidationIconPadding = 6
        Me.nudEfficiency.ValidationIcons = True
        Me.nudEfficiency.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEfficiency.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudEfficiency.ValueNameLabel = Nothing
        Me.nudEfficiency.ValueNameRadioButton = Nothing
        Me.nudEfficiency.ValueNameString = "Generator Seasonal Efficiency manually"
        '
        'lblDefaultDHWNoRenaming
        '
        Me.lblDefaultDHWNoRenaming.Location = New System.Drawing.Point(184, 32)
        Me.lblDefaultDHWNoRenaming.Name = "lblDefaultDHWNoRenaming"
        Me.lblDefaultDHWNoRenaming.Size = New System.Drawing.Size(485, 16)
        Me.lblDefaultDHWNoRenaming.TabIndex = 2
        Me.lblDefaultDHWNoRenaming.Text = "The Default DHW Generator can't be renamed"
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabPageGeneral)
        Me.tabControl1.Controls.Add(Me.tabPageBivalent)
        Me.tabControl1.Location = New System.Drawing.Point(8, 152)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(896, 440)
        Me.tabControl1.TabIndex = 9
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageGeneral.Controls.Add(Me.grpStorageSystem)
        Me.tabPageGeneral.Controls.Add(Me.grpGeneratorSeasonalEfficiency)
        Me.tabPageGeneral.Controls.Add(Me.grpSecondary)
        Me.tabPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(888, 414)
        Me.tabPageGeneral.TabIndex = 0
        Me.tabPageGeneral.Text = "General"
        '
        'tabPageBivalent
        '
        Me.tabPageBivalent.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageBivalent.Controls.Add(Me.ctlDHWBivalentData)
        Me.tabPageBivalent.Location = New System.Drawing.Point(4, 22)
        Me.tabPageBivalent.Name = "tabPageBivalent"
        Me.tabPageBivalent.Size = New System.Drawing.Size(888, 414)
        Me.tabPageBivalent.TabIndex = 1
        Me.tabPageBivalent.Text = "Bi-valent Systems"
        '
        'ctlDHWBivalentData
        '
        Me.ctlDHWBivalentData.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlDHWBivalentData.Location = New System.Drawing.Point(8, 8)
        Me.ctlDHWBivalentData.Name = "ctlDHWBivalentData"
        Me.ctlDHWBivalentData.Size = New System.Drawing.Size(872, 400)
        Me.ctlDHWBivalentData.TabIndex = 0
        '
        'frmDHWSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(922, 632)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabControl1)
        Me.Controls.Add(Me.lblDefaultDHWNoRenaming)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "DHW_types.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDHWSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DHW Settings"
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.grpStorageSystem.ResumeLayout(False)
        Me.grpStorageSystem.PerformLayout()
        CType(Me.nudStoreInsulatThick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlnudStorageLosses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlnudStorageVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecondary.ResumeLayout(False)
        Me.pnlPanel3.ResumeLayout(False)
        Me.pnlPanel3.PerformLayout()
        CType(Me.ctlnudLoopLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel2.ResumeLayout(False)
        Me.pnlPanel2.PerformLayout()
        CType(Me.ctlnudPumpPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.pnlPanel1.PerformLayout()
        CType(Me.ctlnudCirculationLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneratorSeasonalEfficiency.ResumeLayout(False)
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl1.ResumeLayout(False)
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageBivalent.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents lblHeatGenType As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents grpStorageSystem As System.Windows.Forms.GroupBox
    Friend WithEvents grpSecondary As System.Windows.Forms.GroupBox
    Friend WithEvents lblPumpPower As System.Windows.Forms.Label
    Friend WithEvents chkSecondaryCirculation As System.Windows.Forms.CheckBox
    Friend WithEvents lblCirculationLosses As System.Windows.Forms.Label
    Friend WithEvents lblLoopLength As System.Windows.Forms.Label
    Friend WithEvents cboHeatGenType As System.Windows.Forms.ComboBox
    Friend WithEvents chkStorageSystem As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grpGeneratorSeasonalEfficiency As System.Windows.Forms.GroupBox
    Friend WithEvents lblEfficiencyDefault As System.Windows.Forms.Label
    Friend WithEvents optUseDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optEnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents nudEfficiency As ctlNumericUpDown
    Friend WithEvents btnGetEfficiencyDefault As System.Windows.Forms.Button
    Friend WithEvents ctlnudStorageVolume As ctlNumericUpDown
    Friend WithEvents ctlnudStorageLosses As ctlNumericUpDown
    Friend WithEvents ctlnudCirculationLosses As ctlNumericUpDown
    Friend WithEvents ctlnudPumpPower As ctlNumericUpDown
    Friend WithEvents ctlnudLoopLength As ctlNumericUpDown
    Friend WithEvents chkSecondaryTimeSwitch As System.Windows.Forms.CheckBox
    Friend WithEvents optStoreVolume As System.Windows.Forms.RadioButton
    Friend WithEvents optStoreLoss As System.Windows.Forms.RadioButton
    Friend WithEvents lblDefaultDHWNoRenaming As System.Windows.Forms.Label
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel3 As System.Windows.Forms.Panel
    Friend WithEvents txtStorageVolumeSBEMCalc As gGlobalValidatedTextBoxCntrl
    Friend WithEvents txtStorageLossesSBEMCalc As gGlobalValidatedTextBoxCntrl
    Friend WithEvents txtCirculationLossesSBEMCalc As gGlobalValidatedTextBoxCntrl
    Friend WithEvents txtPumpPowerSBEMCalc As gGlobalValidatedTextBoxCntrl
    Friend WithEvents txtLoopLengthSBEMCalc As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblStoreVolumeSBEMCalc As System.Windows.Forms.Label
    Friend WithEvents lblStoreLossSBEMCalc As System.Windows.Forms.Label
    Friend WithEvents lblCirculationLossesSBEMCalc As System.Windows.Forms.Label
    Friend WithEvents lblPumpPowerSBEMCalc As System.Windows.Forms.Label
    Friend WithEvents lblLoopLengthSBEMCalc As System.Windows.Forms.Label
    Friend WithEvents chkPost1998 As System.Windows.Forms.CheckBox
    Friend WithEvents lblStoreInsulatType As System.Windows.Forms.Label
    Friend WithEvents lblStoreInsulatThick As System.Windows.Forms.Label
    Friend WithEvents cboStoreInsulatType As System.Windows.Forms.ComboBox
    Friend WithEvents nudStoreInsulatThick As ctlNumericUpDown
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabPageBivalent As System.Windows.Forms.TabPage
    Friend WithEvents ctlDHWBivalentData As PriraRia.ctlDHWBivalentData
End Class
