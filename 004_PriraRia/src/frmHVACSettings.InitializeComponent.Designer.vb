Partial Class frmHVACSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblHVACType = New System.Windows.Forms.Label
        Me.cboHVACType = New System.Windows.Forms.ComboBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.lblInOrder = New System.Windows.Forms.Label
        Me.tabctrlHVAC = New System.Windows.Forms.TabControl
        Me.tabHeating = New System.Windows.Forms.TabPage
        Me.grpSystemHeating = New System.Windows.Forms.GroupBox
        Me.lblHeatSource = New System.Windows.Forms.Label
        Me.cboHeatSource = New System.Windows.Forms.ComboBox
        Me.lblFuelType = New System.Windows.Forms.Label
        Me.cboFuelType = New System.Windows.Forms.ComboBox
        Me.lblHeatingECAs = New System.Windows.Forms.Label
        Me.cboHeatingECAs = New System.Windows.Forms.ComboBox
        Me.chk1998 = New System.Windows.Forms.CheckBox
        Me.chkUsesCHP = New System.Windows.Forms.CheckBox
        Me.grpSeasonalEfficiencyHeating = New System.Windows.Forms.GroupBox
        Me.optUseDefaultHeating = New System.Windows.Forms.RadioButton
        Me.lblHeatingSEDefault = New System.Windows.Forms.Label
        Me.btnGetHeatingDefault = New System.Windows.Forms.Button
        Me.optEnterManuallyHeating = New System.Windows.Forms.RadioButton
        Me.nudHeatSSEFF = New PriraRia.ctlNumericUpDown
        Me.lblDH = New System.Windows.Forms.Label
        Me.grpRadiantEfficiencyHeating = New System.Windows.Forms.GroupBox
        Me.optUseDefaultRadiant = New System.Windows.Forms.RadioButton
        Me.lblRadiantEfficiencyDefault = New System.Windows.Forms.Label
        Me.btnGetRadiantEfficiencyDefault = New System.Windows.Forms.Button
        Me.optEnterManuallyRadiant = New System.Windows.Forms.RadioButton
        Me.nudRadiantEfficiency = New PriraRia.ctlNumericUpDown
        Me.grpVariableSpeedPump = New System.Windows.Forms.GroupBox
        Me.optVariableSpeedPumpNo = New System.Windows.Forms.RadioButton
        Me.optVariableSpeedPumpLTHW = New System.Windows.Forms.RadioButton
        Me.optVariableSpeedPumpBoth = New System.Windows.Forms.RadioButton
        Me.lblVariableSpeedPumpType = New System.Windows.Forms.Label
        Me.cmbVariableSpeedPumpType = New System.Windows.Forms.ComboBox
        Me.lblHeatingNote = New System.Windows.Forms.Label
        Me.tabCooling = New System.Windows.Forms.TabPage
        Me.grpSystemCooling = New System.Windows.Forms.GroupBox
        Me.lblPackChillerType = New System.Windows.Forms.Label
        Me.cboPackChillerType = New System.Windows.Forms.ComboBox
        Me.lblPackChillerkW = New System.Windows.Forms.Label
        Me.cboPackChillerkW = New System.Windows.Forms.ComboBox
        Me.lblCoolingFuelType = New System.Windows.Forms.Label
        Me.cboCoolingFuelType = New System.Windows.Forms.ComboBox
        Me.lblCoolingECAs = New System.Windows.Forms.Label
        Me.cboCoolingECAs = New System.Windows.Forms.ComboBox
        Me.grpCOOL_GEN_SEER = New System.Windows.Forms.GroupBox
        Me.opt_COOL_GEN_SEER_Default = New System.Windows.Forms.RadioButton
        Me.lblCOOL_GEN_SEER_Default = New System.Windows.Forms.Label
        Me.btnCOOL_GEN_SEER_Get_Default = New System.Windows.Forms.Button
        Me.opt_COOL_GEN_SEER_Manually = New System.Windows.Forms.RadioButton
        Me.nudCOOL_GEN_SEER = New PriraRia.ctlNumericUpDown
        Me.grpCOOL_GEN_EER = New System.Windows.Forms.GroupBox
        Me.opt_COOL_GEN_EER_Default = New System.Windows.Forms.RadioButton
        Me.lblCOOL_GEN_EER_Default = New System.Windows.Forms.Label
        Me.btnCOOL_GEN_EER_Get_Default = New System.Windows.Forms.Button
        Me.opt_COOL_GEN_EER_Manually = New System.Windows.Forms.RadioButton
        Me.nudCOOL_GEN_EER = New PriraRia.ctlNumericUpDown
        Me.lblCoolingNote = New System.Windows.Forms.Label
        Me.tabVentilation = New System.Windows.Forms.TabPage
        Me.lblHeatRecovery = New System.Windows.Forms.Label
        Me.cboHeatRecovery = New System.Windows.Forms.ComboBox
        Me.chkHeatrecoveryVariableEfficiency = New System.Windows.Forms.CheckBox
        Me.grpHeatRecoverySEFF = New System.Windows.Forms.GroupBox
        Me.optUseDefaultHeatRecSEFF = New System.Windows.Forms.RadioButton
        Me.lblHeatRecoverySEFFDefault = New System.Windows.Forms.Label
        Me.btnHeatRecoverySEFFDefault = New System.Windows.Forms.Button
        Me.optEnterManuallyHeatRecSEFF = New System.Windows.Forms.RadioButton
        Me.nudHeatRecSEFF = New PriraRia.ctlNumericUpDown
        Me.grpAuxEnergy = New System.Windows.Forms.GroupBox
        Me.optUseDefaultAuxEnergy = New System.Windows.Forms.RadioButton
        Me.lblAuxEnergyDefault = New System.Windows.Forms.Label
        Me.btnAuxEnergyDefault = New System.Windows.Forms.Button
        Me.optEnterManuallyAuxEnergy = New System.Windows.Forms.RadioButton
        Me.nudAuxEnergy = New PriraRia.ctlNumericUpDown
        Me.lblVentilationNote = New System.Windows.Forms.Label
        Me.tabSystemAdjustment = New System.Windows.Forms.TabPage
        Me.grpDuctwork = New System.Windows.Forms.GroupBox
        Me.optDuctworkUseDefaultLeakage = New System.Windows.Forms.RadioButton
        Me.optDuctworkYesMeetsNextCEN = New System.Windows.Forms.RadioButton
        Me.cboDuctwork = New System.Windows.Forms.ComboBox
        Me.grpAHULeakage = New System.Windows.Forms.GroupBox
        Me.optAHUUseDefaultLeakage = New System.Windows.Forms.RadioButton
        Me.optAHUYesMeetsNextCEN = New System.Windows.Forms.RadioButton
        Me.cboAHU = New System.Windows.Forms.ComboBox
        Me.grpSFP = New System.Windows.Forms.GroupBox
        Me.optSFPUseDefault = New System.Windows.Forms.RadioButton
        Me.lblSFPDefault = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.optSFPEnterManually = New System.Windows.Forms.RadioButton
        Me.nudSFPEnterManually = New PriraRia.ctlNumericUpDown
        Me.lblLabel8 = New System.Windows.Forms.Label
        Me.grpAirLeakageSFP = New System.Windows.Forms.GroupBox
        Me.lblAirLeakage = New System.Windows.Forms.Label
        Me.lblSpecificFanPower = New System.Windows.Forms.Label
        Me.lblHeating = New System.Windows.Forms.Label
        Me.lblHeatingAirLeakage = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblHeatingSFP = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCooling = New System.Windows.Forms.Label
        Me.lblCoolingAirLeakage = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCoolingSFP = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblAuxEnergy = New System.Windows.Forms.Label
        Me.lblAuxEnergyAirLeakage = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblAuxEnergySFP = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblSystemAdjustmentsNote = New System.Windows.Forms.Label
        Me.tabControlCorrection = New System.Windows.Forms.TabPage
        Me.chkMetering = New System.Windows.Forms.CheckBox
        Me.chkMandT = New System.Windows.Forms.CheckBox
        Me.TabPageSystemControls = New System.Windows.Forms.TabPage
        Me.chkCentralTimeControl = New System.Windows.Forms.CheckBox
        Me.chkOptimumStart = New System.Windows.Forms.CheckBox
        Me.chkRoomTimeControl = New System.Windows.Forms.CheckBox
        Me.chkRoomTempControl = New System.Windows.Forms.CheckBox
        Me.chkWeatherCompensationControl = New System.Windows.Forms.CheckBox
        Me.chkMixedMode = New System.Windows.Forms.CheckBox
        Me.tabHVACBivalentData = New System.Windows.Forms.TabPage
        Me.ctlHVACBivalentData = New PriraRia.ctlHVACBivalentData
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tabctrlHVAC.SuspendLayout()
        Me.tabHeating.SuspendLayout()
        Me.grpSystemHeating.SuspendLayout()
        Me.grpSeasonalEfficiencyHeating.SuspendLayout()
        CType(Me.nudHeatSSEFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRadiantEfficiencyHeating.SuspendLayout()
        CType(Me.nudRadiantEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVariableSpeedPump.SuspendLayout()
        Me.tabCooling.SuspendLayout()
        Me.grpSystemCooling.SuspendLayout()
        Me.grpCOOL_GEN_SEER.SuspendLayout()
        CType(Me.nudCOOL_GEN_SEER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCOOL_GEN_EER.SuspendLayout()
        CType(Me.nudCOOL_GEN_EER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVentilation.SuspendLayout()
        Me.grpHeatRecoverySEFF.SuspendLayout()
        CType(Me.nudHeatRecSEFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuxEnergy.SuspendLayout()
        CType(Me.nudAuxEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSystemAdjustment.SuspendLayout()
        Me.grpDuctwork.SuspendLayout()
        Me.grpAHULeakage.SuspendLayout()
        Me.grpSFP.SuspendLayout()
        CType(Me.nudSFPEnterManually, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAirLeakageSFP.SuspendLayout()
        Me.tabControlCorrection.SuspendLayout()
        Me.TabPageSystemControls.SuspendLayout()
        Me.tabHVACBivalentData.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(16, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(136, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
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
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Location = New System.Drawing.Point(160, 10)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(744, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'lblHVACType
        '
        Me.lblHVACType.Location = New System.Drawing.Point(16, 38)
        Me.lblHVACType.Name = "lblHVACType"
        Me.lblHVACType.Size = New System.Drawing.Size(136, 16)
        Me.lblHVACType.TabIndex = 2
        Me.lblHVACType.Text = "HVAC System Type"
        '
        'cboHVACType
        '
        Me.cboHVACType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHVACType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHVACType.Location = New System.Drawing.Point(160, 36)
        Me.cboHVACType.MaxDropDownItems = 25
        Me.cboHVACType.Name = "cboHVACType"
        Me.cboHVACType.Size = New System.Drawing.Size(744, 21)
        Me.cboHVACType.TabIndex = 3
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(16, 64)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(136, 16)
        Me.lblNote.TabIndex = 4
        Me.lblNote.Text = "Note:"
        '
        'lblInOrder
        '
        Me.lblInOrder.Location = New System.Drawing.Point(160, 64)
        Me.lblInOrder.Name = "lblInOrder"
        Me.lblInOrder.Size = New System.Drawing.Size(744, 16)
        Me.lblInOrder.TabIndex = 5
        Me.lblInOrder.Text = "Fill in the fields in order, from the top: each list depends on the choices made above it."
        '
        'tabctrlHVAC
        '
        Me.tabctrlHVAC.Controls.Add(Me.tabHeating)
        Me.tabctrlHVAC.Controls.Add(Me.tabCooling)
        Me.tabctrlHVAC.Controls.Add(Me.tabVentilation)
        Me.tabctrlHVAC.Controls.Add(Me.tabSystemAdjustment)
        Me.tabctrlHVAC.Controls.Add(Me.tabControlCorrection)
        Me.tabctrlHVAC.Controls.Add(Me.TabPageSystemControls)
        Me.tabctrlHVAC.Controls.Add(Me.tabHVACBivalentData)
        Me.tabctrlHVAC.Location = New System.Drawing.Point(8, 88)
        Me.tabctrlHVAC.Name = "tabctrlHVAC"
        Me.tabctrlHVAC.SelectedIndex = 0
        Me.tabctrlHVAC.Size = New System.Drawing.Size(906, 424)
        Me.tabctrlHVAC.TabIndex = 6
        '
        'tabHeating
        '
        Me.tabHeating.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabHeating.Controls.Add(Me.grpSystemHeating)
        Me.tabHeating.Controls.Add(Me.grpSeasonalEfficiencyHeating)
        Me.tabHeating.Controls.Add(Me.grpRadiantEfficiencyHeating)
        Me.tabHeating.Controls.Add(Me.grpVariableSpeedPump)
        Me.tabHeating.Controls.Add(Me.lblHeatingNote)
        Me.tabHeating.Location = New System.Drawing.Point(4, 22)
        Me.tabHeating.Name = "tabHeating"
        Me.tabHeating.Size = New System.Drawing.Size(898, 398)
        Me.tabHeating.TabIndex = 0
        Me.tabHeating.Text = "Heating"
        '
        'grpSystemHeating
        '
        Me.grpSystemHeating.Controls.Add(Me.lblHeatSource)
        Me.grpSystemHeating.Controls.Add(Me.cboHeatSource)
        Me.grpSystemHeating.Controls.Add(Me.lblFuelType)
        Me.grpSystemHeating.Controls.Add(Me.cboFuelType)
        Me.grpSystemHeating.Controls.Add(Me.lblHeatingECAs)
        Me.grpSystemHeating.Controls.Add(Me.cboHeatingECAs)
        Me.grpSystemHeating.Controls.Add(Me.chk1998)
        Me.grpSystemHeating.Controls.Add(Me.chkUsesCHP)
        Me.grpSystemHeating.Location = New System.Drawing.Point(8, 8)
        Me.grpSystemHeating.Name = "grpSystemHeating"
        Me.grpSystemHeating.Size = New System.Drawing.Size(880, 132)
        Me.grpSystemHeating.TabIndex = 0
        Me.grpSystemHeating.TabStop = False
        Me.grpSystemHeating.Text = "Heat Generator"
        '
        'lblHeatSource
        '
        Me.lblHeatSource.Location = New System.Drawing.Point(16, 24)
        Me.lblHeatSource.Name = "lblHeatSource"
        Me.lblHeatSource.Size = New System.Drawing.Size(136, 16)
        Me.lblHeatSource.TabIndex = 0
        Me.lblHeatSource.Text = "Heat Source"
        '
        'cboHeatSource
        '
        Me.cboHeatSource.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeatSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatSource.Location = New System.Drawing.Point(160, 22)
        Me.cboHeatSource.MaxDropDownItems = 25
        Me.cboHeatSource.Name = "cboHeatSource"
        Me.cboHeatSource.Size = New System.Drawing.Size(704, 21)
        Me.cboHeatSource.TabIndex = 1
        '
        'lblFuelType
        '
        Me.lblFuelType.Location = New System.Drawing.Point(16, 50)
        Me.lblFuelType.Name = "lblFuelType"
        Me.lblFuelType.Size = New System.Drawing.Size(136, 16)
        Me.lblFuelType.TabIndex = 2
        Me.lblFuelType.Text = "Fuel Type"
        '
        'cboFuelType
        '
        Me.cboFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuelType.Location = New System.Drawing.Point(160, 48)
        Me.cboFuelType.MaxDropDownItems = 25
        Me.cboFuelType.Name = "cboFuelType"
        Me.cboFuelType.Size = New System.Drawing.Size(704, 21)
        Me.cboFuelType.TabIndex = 3
        '
        'lblHeatingECAs
        '
        Me.lblHeatingECAs.Location = New System.Drawing.Point(16, 76)
        Me.lblHeatingECAs.Name = "lblHeatingECAs"
        Me.lblHeatingECAs.Size = New System.Drawing.Size(136, 16)
        Me.lblHeatingECAs.TabIndex = 4
        Me.lblHeatingECAs.Text = "ECAs"
        '
        'cboHeatingECAs
        '
        Me.cboHeatingECAs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeatingECAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatingECAs.Location = New System.Drawing.Point(160, 74)
        Me.cboHeatingECAs.MaxDropDownItems = 25
        Me.cboHeatingECAs.Name = "cboHeatingECAs"
        Me.cboHeatingECAs.Size = New System.Drawing.Size(704, 21)
        Me.cboHeatingECAs.TabIndex = 5
        '
        'chk1998
        '
        Me.chk1998.Location = New System.Drawing.Point(160, 102)
        Me.chk1998.Name = "chk1998"
        Me.chk1998.Size = New System.Drawing.Size(336, 20)
        Me.chk1998.TabIndex = 6
        Me.chk1998.Text = "The boiler was installed in 1998 or later"
        '
        'chkUsesCHP
        '
        Me.chkUsesCHP.Location = New System.Drawing.Point(512, 102)
        Me.chkUsesCHP.Name = "chkUsesCHP"
        Me.chkUsesCHP.Size = New System.Drawing.Size(352, 20)
        Me.chkUsesCHP.TabIndex = 7
        Me.chkUsesCHP.Text = "The system uses CHP (Combined Heat and Power)"
        '
        'grpSeasonalEfficiencyHeating
        '
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.optUseDefaultHeating)
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.lblHeatingSEDefault)
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.btnGetHeatingDefault)
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.optEnterManuallyHeating)
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.nudHeatSSEFF)
        Me.grpSeasonalEfficiencyHeating.Controls.Add(Me.lblDH)
        Me.grpSeasonalEfficiencyHeating.Location = New System.Drawing.Point(8, 148)
        Me.grpSeasonalEfficiencyHeating.Name = "grpSeasonalEfficiencyHeating"
        Me.grpSeasonalEfficiencyHeating.Size = New System.Drawing.Size(432, 96)
        Me.grpSeasonalEfficiencyHeating.TabIndex = 1
        Me.grpSeasonalEfficiencyHeating.TabStop = False
        Me.grpSeasonalEfficiencyHeating.Text = "Heat Generator Seasonal Efficiency"
        '
        'optUseDefaultHeating
        '
        Me.optUseDefaultHeating.Location = New System.Drawing.Point(16, 24)
        Me.optUseDefaultHeating.Name = "optUseDefaultHeating"
        Me.optUseDefaultHeating.Size = New System.Drawing.Size(112, 16)
        Me.optUseDefaultHeating.TabIndex = 0
        Me.optUseDefaultHeating.Text = "Use Default"
        '
        'lblHeatingSEDefault
        '
        Me.lblHeatingSEDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblHeatingSEDefault.Name = "lblHeatingSEDefault"
        Me.lblHeatingSEDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblHeatingSEDefault.TabIndex = 1
        '
        'btnGetHeatingDefault
        '
        Me.btnGetHeatingDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGetHeatingDefault.Location = New System.Drawing.Point(216, 20)
        Me.btnGetHeatingDefault.Name = "btnGetHeatingDefault"
        Me.btnGetHeatingDefault.Size = New System.Drawing.Size(40, 23)
        Me.btnGetHeatingDefault.TabIndex = 2
        Me.btnGetHeatingDefault.Text = "Get"
        Me.btnGetHeatingDefault.UseVisualStyleBackColor = False
        '
        'optEnterManuallyHeating
        '
        Me.optEnterManuallyHeating.Location = New System.Drawing.Point(16, 56)
        Me.optEnterManuallyHeating.Name = "optEnterManuallyHeating"
        Me.optEnterManuallyHeating.Size = New System.Drawing.Size(112, 16)
        Me.optEnterManuallyHeating.TabIndex = 3
        Me.optEnterManuallyHeating.Text = "Enter Manually"
        '
        'nudHeatSSEFF
        '
        Me.nudHeatSSEFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatSSEFF.DecimalPlaces = 3
        Me.nudHeatSSEFF.IncludeValueName = True
        Me.nudHeatSSEFF.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudHeatSSEFF.Location = New System.Drawing.Point(136, 54)
        Me.nudHeatSSEFF.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHeatSSEFF.Name = "nudHeatSSEFF"
        Me.nudHeatSSEFF.Size = New System.Drawing.Size(72, 20)
        Me.nudHeatSSEFF.TabIndex = 4
        Me.nudHeatSSEFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatSSEFF.UseBlankForOptional = False
        Me.nudHeatSSEFF.ValidationIconPadding = 6
        Me.nudHeatSSEFF.ValidationIcons = True
        Me.nudHeatSSEFF.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeatSSEFF.ValueNameLabel = Nothing
        Me.nudHeatSSEFF.ValueNameRadioButton = Nothing
        Me.nudHeatSSEFF.ValueNameString = "Heat Generator Seasonal Efficiency"
        '
        'lblDH
        '
        Me.lblDH.Location = New System.Drawing.Point(16, 24)
        Me.lblDH.Name = "lblDH"
        Me.lblDH.Size = New System.Drawing.Size(400, 56)
        Me.lblDH.TabIndex = 5
        Me.lblDH.Text = "District heating: the default seasonal efficiency is used. It is looked up when you press OK."
        Me.lblDH.Visible = False
        '
        'grpRadiantEfficiencyHeating
        '
        Me.grpRadiantEfficiencyHeating.Controls.Add(Me.optUseDefaultRadiant)
        Me.grpRadiantEfficiencyHeating.Controls.Add(Me.lblRadiantEfficiencyDefault)
        Me.grpRadiantEfficiencyHeating.Controls.Add(Me.btnGetRadiantEfficiencyDefault)
        Me.grpRadiantEfficiencyHeating.Controls.Add(Me.optEnterManuallyRadiant)
        Me.grpRadiantEfficiencyHeating.Controls.Add(Me.nudRadiantEfficiency)
        Me.grpRadiantEfficiencyHeating.Location = New System.Drawing.Point(448, 148)
        Me.grpRadiantEfficiencyHeating.Name = "grpRadiantEfficiencyHeating"
        Me.grpRadiantEfficiencyHeating.Size = New System.Drawing.Size(440, 96)
        Me.grpRadiantEfficiencyHeating.TabIndex = 2
        Me.grpRadiantEfficiencyHeating.TabStop = False
        Me.grpRadiantEfficiencyHeating.Text = "Radiant Efficiency"
        '
        'optUseDefaultRadiant
        '
        Me.optUseDefaultRadiant.Location = New System.Drawing.Point(16, 24)
        Me.optUseDefaultRadiant.Name = "optUseDefaultRadiant"
        Me.optUseDefaultRadiant.Size = New System.Drawing.Size(112, 16)
        Me.optUseDefaultRadiant.TabIndex = 0
        Me.optUseDefaultRadiant.Text = "Use Default"
        '
        'lblRadiantEfficiencyDefault
        '
        Me.lblRadiantEfficiencyDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblRadiantEfficiencyDefault.Name = "lblRadiantEfficiencyDefault"
        Me.lblRadiantEfficiencyDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblRadiantEfficiencyDefault.TabIndex = 1
        '
        'btnGetRadiantEfficiencyDefault
        '
        Me.btnGetRadiantEfficiencyDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnGetRadiantEfficiencyDefault.Location = New System.Drawing.Point(216, 20)
        Me.btnGetRadiantEfficiencyDefault.Name = "btnGetRadiantEfficiencyDefault"
        Me.btnGetRadiantEfficiencyDefault.Size = New System.Drawing.Size(40, 23)
        Me.btnGetRadiantEfficiencyDefault.TabIndex = 2
        Me.btnGetRadiantEfficiencyDefault.Text = "Get"
        Me.btnGetRadiantEfficiencyDefault.UseVisualStyleBackColor = False
        '
        'optEnterManuallyRadiant
        '
        Me.optEnterManuallyRadiant.Location = New System.Drawing.Point(16, 56)
        Me.optEnterManuallyRadiant.Name = "optEnterManuallyRadiant"
        Me.optEnterManuallyRadiant.Size = New System.Drawing.Size(112, 16)
        Me.optEnterManuallyRadiant.TabIndex = 3
        Me.optEnterManuallyRadiant.Text = "Enter Manually"
        '
        'nudRadiantEfficiency
        '
        Me.nudRadiantEfficiency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudRadiantEfficiency.DecimalPlaces = 3
        Me.nudRadiantEfficiency.IncludeValueName = True
        Me.nudRadiantEfficiency.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudRadiantEfficiency.Location = New System.Drawing.Point(136, 54)
        Me.nudRadiantEfficiency.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudRadiantEfficiency.Name = "nudRadiantEfficiency"
        Me.nudRadiantEfficiency.Size = New System.Drawing.Size(72, 20)
        Me.nudRadiantEfficiency.TabIndex = 4
        Me.nudRadiantEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRadiantEfficiency.UseBlankForOptional = False
        Me.nudRadiantEfficiency.ValidationIconPadding = 6
        Me.nudRadiantEfficiency.ValidationIcons = True
        Me.nudRadiantEfficiency.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudRadiantEfficiency.ValueNameLabel = Nothing
        Me.nudRadiantEfficiency.ValueNameRadioButton = Nothing
        Me.nudRadiantEfficiency.ValueNameString = "Radiant Efficiency"
        '
        'grpVariableSpeedPump
        '
        Me.grpVariableSpeedPump.Controls.Add(Me.optVariableSpeedPumpNo)
        Me.grpVariableSpeedPump.Controls.Add(Me.optVariableSpeedPumpLTHW)
        Me.grpVariableSpeedPump.Controls.Add(Me.optVariableSpeedPumpBoth)
        Me.grpVariableSpeedPump.Controls.Add(Me.lblVariableSpeedPumpType)
        Me.grpVariableSpeedPump.Controls.Add(Me.cmbVariableSpeedPumpType)
        Me.grpVariableSpeedPump.Location = New System.Drawing.Point(8, 252)
        Me.grpVariableSpeedPump.Name = "grpVariableSpeedPump"
        Me.grpVariableSpeedPump.Size = New System.Drawing.Size(880, 96)
        Me.grpVariableSpeedPump.TabIndex = 3
        Me.grpVariableSpeedPump.TabStop = False
        Me.grpVariableSpeedPump.Text = "Variable Speed Pumping"
        '
        'optVariableSpeedPumpNo
        '
        Me.optVariableSpeedPumpNo.Location = New System.Drawing.Point(16, 24)
        Me.optVariableSpeedPumpNo.Name = "optVariableSpeedPumpNo"
        Me.optVariableSpeedPumpNo.Size = New System.Drawing.Size(240, 16)
        Me.optVariableSpeedPumpNo.TabIndex = 0
        Me.optVariableSpeedPumpNo.Text = "Not present"
        '
        'optVariableSpeedPumpLTHW
        '
        Me.optVariableSpeedPumpLTHW.Location = New System.Drawing.Point(16, 46)
        Me.optVariableSpeedPumpLTHW.Name = "optVariableSpeedPumpLTHW"
        Me.optVariableSpeedPumpLTHW.Size = New System.Drawing.Size(240, 16)
        Me.optVariableSpeedPumpLTHW.TabIndex = 1
        Me.optVariableSpeedPumpLTHW.Text = "LTHW pumps only"
        '
        'optVariableSpeedPumpBoth
        '
        Me.optVariableSpeedPumpBoth.Location = New System.Drawing.Point(16, 68)
        Me.optVariableSpeedPumpBoth.Name = "optVariableSpeedPumpBoth"
        Me.optVariableSpeedPumpBoth.Size = New System.Drawing.Size(240, 16)
        Me.optVariableSpeedPumpBoth.TabIndex = 2
        Me.optVariableSpeedPumpBoth.Text = "Both LTHW and chilled water pumps"
        '
        'lblVariableSpeedPumpType
        '
        Me.lblVariableSpeedPumpType.Location = New System.Drawing.Point(280, 24)
        Me.lblVariableSpeedPumpType.Name = "lblVariableSpeedPumpType"
        Me.lblVariableSpeedPumpType.Size = New System.Drawing.Size(112, 16)
        Me.lblVariableSpeedPumpType.TabIndex = 3
        Me.lblVariableSpeedPumpType.Text = "Pump Type"
        '
        'cmbVariableSpeedPumpType
        '
        Me.cmbVariableSpeedPumpType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbVariableSpeedPumpType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVariableSpeedPumpType.Location = New System.Drawing.Point(400, 22)
        Me.cmbVariableSpeedPumpType.MaxDropDownItems = 25
        Me.cmbVariableSpeedPumpType.Name = "cmbVariableSpeedPumpType"
        Me.cmbVariableSpeedPumpType.Size = New System.Drawing.Size(464, 21)
        Me.cmbVariableSpeedPumpType.TabIndex = 4
        '
        'lblHeatingNote
        '
        Me.lblHeatingNote.Location = New System.Drawing.Point(8, 356)
        Me.lblHeatingNote.Name = "lblHeatingNote"
        Me.lblHeatingNote.Size = New System.Drawing.Size(880, 32)
        Me.lblHeatingNote.TabIndex = 4
        Me.lblHeatingNote.Text = "Note: for some systems the default heating seasonal efficiency also depends on the cooling fields (chiller type and size)."
        '
        'tabCooling
        '
        Me.tabCooling.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabCooling.Controls.Add(Me.grpSystemCooling)
        Me.tabCooling.Controls.Add(Me.grpCOOL_GEN_SEER)
        Me.tabCooling.Controls.Add(Me.grpCOOL_GEN_EER)
        Me.tabCooling.Controls.Add(Me.lblCoolingNote)
        Me.tabCooling.Location = New System.Drawing.Point(4, 22)
        Me.tabCooling.Name = "tabCooling"
        Me.tabCooling.Size = New System.Drawing.Size(898, 398)
        Me.tabCooling.TabIndex = 1
        Me.tabCooling.Text = "Cooling"
        '
        'grpSystemCooling
        '
        Me.grpSystemCooling.Controls.Add(Me.lblPackChillerType)
        Me.grpSystemCooling.Controls.Add(Me.cboPackChillerType)
        Me.grpSystemCooling.Controls.Add(Me.lblPackChillerkW)
        Me.grpSystemCooling.Controls.Add(Me.cboPackChillerkW)
        Me.grpSystemCooling.Controls.Add(Me.lblCoolingFuelType)
        Me.grpSystemCooling.Controls.Add(Me.cboCoolingFuelType)
        Me.grpSystemCooling.Controls.Add(Me.lblCoolingECAs)
        Me.grpSystemCooling.Controls.Add(Me.cboCoolingECAs)
        Me.grpSystemCooling.Location = New System.Drawing.Point(8, 8)
        Me.grpSystemCooling.Name = "grpSystemCooling"
        Me.grpSystemCooling.Size = New System.Drawing.Size(880, 132)
        Me.grpSystemCooling.TabIndex = 0
        Me.grpSystemCooling.TabStop = False
        Me.grpSystemCooling.Text = "Cooling Generator"
        '
        'lblPackChillerType
        '
        Me.lblPackChillerType.Location = New System.Drawing.Point(16, 24)
        Me.lblPackChillerType.Name = "lblPackChillerType"
        Me.lblPackChillerType.Size = New System.Drawing.Size(136, 16)
        Me.lblPackChillerType.TabIndex = 0
        Me.lblPackChillerType.Text = "Chiller Type"
        '
        'cboPackChillerType
        '
        Me.cboPackChillerType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPackChillerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPackChillerType.Location = New System.Drawing.Point(160, 22)
        Me.cboPackChillerType.MaxDropDownItems = 25
        Me.cboPackChillerType.Name = "cboPackChillerType"
        Me.cboPackChillerType.Size = New System.Drawing.Size(704, 21)
        Me.cboPackChillerType.TabIndex = 1
        '
        'lblPackChillerkW
        '
        Me.lblPackChillerkW.Location = New System.Drawing.Point(16, 50)
        Me.lblPackChillerkW.Name = "lblPackChillerkW"
        Me.lblPackChillerkW.Size = New System.Drawing.Size(136, 16)
        Me.lblPackChillerkW.TabIndex = 2
        Me.lblPackChillerkW.Text = "Chiller Size (kW)"
        '
        'cboPackChillerkW
        '
        Me.cboPackChillerkW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPackChillerkW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPackChillerkW.Location = New System.Drawing.Point(160, 48)
        Me.cboPackChillerkW.MaxDropDownItems = 25
        Me.cboPackChillerkW.Name = "cboPackChillerkW"
        Me.cboPackChillerkW.Size = New System.Drawing.Size(704, 21)
        Me.cboPackChillerkW.TabIndex = 3
        '
        'lblCoolingFuelType
        '
        Me.lblCoolingFuelType.Location = New System.Drawing.Point(16, 76)
        Me.lblCoolingFuelType.Name = "lblCoolingFuelType"
        Me.lblCoolingFuelType.Size = New System.Drawing.Size(136, 16)
        Me.lblCoolingFuelType.TabIndex = 4
        Me.lblCoolingFuelType.Text = "Fuel Type"
        '
        'cboCoolingFuelType
        '
        Me.cboCoolingFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboCoolingFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoolingFuelType.Location = New System.Drawing.Point(160, 74)
        Me.cboCoolingFuelType.MaxDropDownItems = 25
        Me.cboCoolingFuelType.Name = "cboCoolingFuelType"
        Me.cboCoolingFuelType.Size = New System.Drawing.Size(704, 21)
        Me.cboCoolingFuelType.TabIndex = 5
        '
        'lblCoolingECAs
        '
        Me.lblCoolingECAs.Location = New System.Drawing.Point(16, 102)
        Me.lblCoolingECAs.Name = "lblCoolingECAs"
        Me.lblCoolingECAs.Size = New System.Drawing.Size(136, 16)
        Me.lblCoolingECAs.TabIndex = 6
        Me.lblCoolingECAs.Text = "ECAs"
        '
        'cboCoolingECAs
        '
        Me.cboCoolingECAs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboCoolingECAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoolingECAs.Location = New System.Drawing.Point(160, 100)
        Me.cboCoolingECAs.MaxDropDownItems = 25
        Me.cboCoolingECAs.Name = "cboCoolingECAs"
        Me.cboCoolingECAs.Size = New System.Drawing.Size(704, 21)
        Me.cboCoolingECAs.TabIndex = 7
        '
        'grpCOOL_GEN_SEER
        '
        Me.grpCOOL_GEN_SEER.Controls.Add(Me.opt_COOL_GEN_SEER_Default)
        Me.grpCOOL_GEN_SEER.Controls.Add(Me.lblCOOL_GEN_SEER_Default)
        Me.grpCOOL_GEN_SEER.Controls.Add(Me.btnCOOL_GEN_SEER_Get_Default)
        Me.grpCOOL_GEN_SEER.Controls.Add(Me.opt_COOL_GEN_SEER_Manually)
        Me.grpCOOL_GEN_SEER.Controls.Add(Me.nudCOOL_GEN_SEER)
        Me.grpCOOL_GEN_SEER.Location = New System.Drawing.Point(8, 148)
        Me.grpCOOL_GEN_SEER.Name = "grpCOOL_GEN_SEER"
        Me.grpCOOL_GEN_SEER.Size = New System.Drawing.Size(432, 96)
        Me.grpCOOL_GEN_SEER.TabIndex = 1
        Me.grpCOOL_GEN_SEER.TabStop = False
        Me.grpCOOL_GEN_SEER.Text = "Cooling Seasonal Energy Efficiency Ratio (SEER)"
        '
        'opt_COOL_GEN_SEER_Default
        '
        Me.opt_COOL_GEN_SEER_Default.Location = New System.Drawing.Point(16, 24)
        Me.opt_COOL_GEN_SEER_Default.Name = "opt_COOL_GEN_SEER_Default"
        Me.opt_COOL_GEN_SEER_Default.Size = New System.Drawing.Size(112, 16)
        Me.opt_COOL_GEN_SEER_Default.TabIndex = 0
        Me.opt_COOL_GEN_SEER_Default.Text = "Use Default"
        '
        'lblCOOL_GEN_SEER_Default
        '
        Me.lblCOOL_GEN_SEER_Default.Location = New System.Drawing.Point(136, 24)
        Me.lblCOOL_GEN_SEER_Default.Name = "lblCOOL_GEN_SEER_Default"
        Me.lblCOOL_GEN_SEER_Default.Size = New System.Drawing.Size(64, 16)
        Me.lblCOOL_GEN_SEER_Default.TabIndex = 1
        '
        'btnCOOL_GEN_SEER_Get_Default
        '
        Me.btnCOOL_GEN_SEER_Get_Default.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCOOL_GEN_SEER_Get_Default.Location = New System.Drawing.Point(216, 20)
        Me.btnCOOL_GEN_SEER_Get_Default.Name = "btnCOOL_GEN_SEER_Get_Default"
        Me.btnCOOL_GEN_SEER_Get_Default.Size = New System.Drawing.Size(40, 23)
        Me.btnCOOL_GEN_SEER_Get_Default.TabIndex = 2
        Me.btnCOOL_GEN_SEER_Get_Default.Text = "Get"
        Me.btnCOOL_GEN_SEER_Get_Default.UseVisualStyleBackColor = False
        '
        'opt_COOL_GEN_SEER_Manually
        '
        Me.opt_COOL_GEN_SEER_Manually.Location = New System.Drawing.Point(16, 56)
        Me.opt_COOL_GEN_SEER_Manually.Name = "opt_COOL_GEN_SEER_Manually"
        Me.opt_COOL_GEN_SEER_Manually.Size = New System.Drawing.Size(112, 16)
        Me.opt_COOL_GEN_SEER_Manually.TabIndex = 3
        Me.opt_COOL_GEN_SEER_Manually.Text = "Enter Manually"
        '
        'nudCOOL_GEN_SEER
        '
        Me.nudCOOL_GEN_SEER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCOOL_GEN_SEER.DecimalPlaces = 3
        Me.nudCOOL_GEN_SEER.IncludeValueName = True
        Me.nudCOOL_GEN_SEER.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudCOOL_GEN_SEER.Location = New System.Drawing.Point(136, 54)
        Me.nudCOOL_GEN_SEER.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudCOOL_GEN_SEER.Name = "nudCOOL_GEN_SEER"
        Me.nudCOOL_GEN_SEER.Size = New System.Drawing.Size(72, 20)
        Me.nudCOOL_GEN_SEER.TabIndex = 4
        Me.nudCOOL_GEN_SEER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCOOL_GEN_SEER.UseBlankForOptional = False
        Me.nudCOOL_GEN_SEER.ValidationIconPadding = 6
        Me.nudCOOL_GEN_SEER.ValidationIcons = True
        Me.nudCOOL_GEN_SEER.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudCOOL_GEN_SEER.ValueNameLabel = Nothing
        Me.nudCOOL_GEN_SEER.ValueNameRadioButton = Nothing
        Me.nudCOOL_GEN_SEER.ValueNameString = "Cooling Seasonal Energy Efficiency Ratio"
        '
        'grpCOOL_GEN_EER
        '
        Me.grpCOOL_GEN_EER.Controls.Add(Me.opt_COOL_GEN_EER_Default)
        Me.grpCOOL_GEN_EER.Controls.Add(Me.lblCOOL_GEN_EER_Default)
        Me.grpCOOL_GEN_EER.Controls.Add(Me.btnCOOL_GEN_EER_Get_Default)
        Me.grpCOOL_GEN_EER.Controls.Add(Me.opt_COOL_GEN_EER_Manually)
        Me.grpCOOL_GEN_EER.Controls.Add(Me.nudCOOL_GEN_EER)
        Me.grpCOOL_GEN_EER.Location = New System.Drawing.Point(448, 148)
        Me.grpCOOL_GEN_EER.Name = "grpCOOL_GEN_EER"
        Me.grpCOOL_GEN_EER.Size = New System.Drawing.Size(440, 96)
        Me.grpCOOL_GEN_EER.TabIndex = 2
        Me.grpCOOL_GEN_EER.TabStop = False
        Me.grpCOOL_GEN_EER.Text = "Cooling Nominal Energy Efficiency Ratio (EER)"
        '
        'opt_COOL_GEN_EER_Default
        '
        Me.opt_COOL_GEN_EER_Default.Location = New System.Drawing.Point(16, 24)
        Me.opt_COOL_GEN_EER_Default.Name = "opt_COOL_GEN_EER_Default"
        Me.opt_COOL_GEN_EER_Default.Size = New System.Drawing.Size(112, 16)
        Me.opt_COOL_GEN_EER_Default.TabIndex = 0
        Me.opt_COOL_GEN_EER_Default.Text = "Use Default"
        '
        'lblCOOL_GEN_EER_Default
        '
        Me.lblCOOL_GEN_EER_Default.Location = New System.Drawing.Point(136, 24)
        Me.lblCOOL_GEN_EER_Default.Name = "lblCOOL_GEN_EER_Default"
        Me.lblCOOL_GEN_EER_Default.Size = New System.Drawing.Size(64, 16)
        Me.lblCOOL_GEN_EER_Default.TabIndex = 1
        '
        'btnCOOL_GEN_EER_Get_Default
        '
        Me.btnCOOL_GEN_EER_Get_Default.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCOOL_GEN_EER_Get_Default.Location = New System.Drawing.Point(216, 20)
        Me.btnCOOL_GEN_EER_Get_Default.Name = "btnCOOL_GEN_EER_Get_Default"
        Me.btnCOOL_GEN_EER_Get_Default.Size = New System.Drawing.Size(40, 23)
        Me.btnCOOL_GEN_EER_Get_Default.TabIndex = 2
        Me.btnCOOL_GEN_EER_Get_Default.Text = "Get"
        Me.btnCOOL_GEN_EER_Get_Default.UseVisualStyleBackColor = False
        '
        'opt_COOL_GEN_EER_Manually
        '
        Me.opt_COOL_GEN_EER_Manually.Location = New System.Drawing.Point(16, 56)
        Me.opt_COOL_GEN_EER_Manually.Name = "opt_COOL_GEN_EER_Manually"
        Me.opt_COOL_GEN_EER_Manually.Size = New System.Drawing.Size(112, 16)
        Me.opt_COOL_GEN_EER_Manually.TabIndex = 3
        Me.opt_COOL_GEN_EER_Manually.Text = "Enter Manually"
        '
        'nudCOOL_GEN_EER
        '
        Me.nudCOOL_GEN_EER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCOOL_GEN_EER.DecimalPlaces = 3
        Me.nudCOOL_GEN_EER.IncludeValueName = True
        Me.nudCOOL_GEN_EER.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudCOOL_GEN_EER.Location = New System.Drawing.Point(136, 54)
        Me.nudCOOL_GEN_EER.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudCOOL_GEN_EER.Name = "nudCOOL_GEN_EER"
        Me.nudCOOL_GEN_EER.Size = New System.Drawing.Size(72, 20)
        Me.nudCOOL_GEN_EER.TabIndex = 4
        Me.nudCOOL_GEN_EER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCOOL_GEN_EER.UseBlankForOptional = False
        Me.nudCOOL_GEN_EER.ValidationIconPadding = 6
        Me.nudCOOL_GEN_EER.ValidationIcons = True
        Me.nudCOOL_GEN_EER.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudCOOL_GEN_EER.ValueNameLabel = Nothing
        Me.nudCOOL_GEN_EER.ValueNameRadioButton = Nothing
        Me.nudCOOL_GEN_EER.ValueNameString = "Cooling Nominal Energy Efficiency Ratio"
        '
        'lblCoolingNote
        '
        Me.lblCoolingNote.Location = New System.Drawing.Point(8, 252)
        Me.lblCoolingNote.Name = "lblCoolingNote"
        Me.lblCoolingNote.Size = New System.Drawing.Size(880, 48)
        Me.lblCoolingNote.TabIndex = 3
        '
        'tabVentilation
        '
        Me.tabVentilation.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabVentilation.Controls.Add(Me.lblHeatRecovery)
        Me.tabVentilation.Controls.Add(Me.cboHeatRecovery)
        Me.tabVentilation.Controls.Add(Me.chkHeatrecoveryVariableEfficiency)
        Me.tabVentilation.Controls.Add(Me.grpHeatRecoverySEFF)
        Me.tabVentilation.Controls.Add(Me.grpAuxEnergy)
        Me.tabVentilation.Controls.Add(Me.lblVentilationNote)
        Me.tabVentilation.Location = New System.Drawing.Point(4, 22)
        Me.tabVentilation.Name = "tabVentilation"
        Me.tabVentilation.Size = New System.Drawing.Size(898, 398)
        Me.tabVentilation.TabIndex = 2
        Me.tabVentilation.Text = "Ventilation"
        '
        'lblHeatRecovery
        '
        Me.lblHeatRecovery.Location = New System.Drawing.Point(24, 16)
        Me.lblHeatRecovery.Name = "lblHeatRecovery"
        Me.lblHeatRecovery.Size = New System.Drawing.Size(136, 16)
        Me.lblHeatRecovery.TabIndex = 0
        Me.lblHeatRecovery.Text = "Heat Recovery"
        '
        'cboHeatRecovery
        '
        Me.cboHeatRecovery.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeatRecovery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatRecovery.Location = New System.Drawing.Point(168, 14)
        Me.cboHeatRecovery.MaxDropDownItems = 25
        Me.cboHeatRecovery.Name = "cboHeatRecovery"
        Me.cboHeatRecovery.Size = New System.Drawing.Size(704, 21)
        Me.cboHeatRecovery.TabIndex = 1
        '
        'chkHeatrecoveryVariableEfficiency
        '
        Me.chkHeatrecoveryVariableEfficiency.Location = New System.Drawing.Point(168, 42)
        Me.chkHeatrecoveryVariableEfficiency.Name = "chkHeatrecoveryVariableEfficiency"
        Me.chkHeatrecoveryVariableEfficiency.Size = New System.Drawing.Size(400, 20)
        Me.chkHeatrecoveryVariableEfficiency.TabIndex = 2
        Me.chkHeatrecoveryVariableEfficiency.Text = "The heat recovery has variable efficiency"
        '
        'grpHeatRecoverySEFF
        '
        Me.grpHeatRecoverySEFF.Controls.Add(Me.optUseDefaultHeatRecSEFF)
        Me.grpHeatRecoverySEFF.Controls.Add(Me.lblHeatRecoverySEFFDefault)
        Me.grpHeatRecoverySEFF.Controls.Add(Me.btnHeatRecoverySEFFDefault)
        Me.grpHeatRecoverySEFF.Controls.Add(Me.optEnterManuallyHeatRecSEFF)
        Me.grpHeatRecoverySEFF.Controls.Add(Me.nudHeatRecSEFF)
        Me.grpHeatRecoverySEFF.Location = New System.Drawing.Point(8, 72)
        Me.grpHeatRecoverySEFF.Name = "grpHeatRecoverySEFF"
        Me.grpHeatRecoverySEFF.Size = New System.Drawing.Size(432, 96)
        Me.grpHeatRecoverySEFF.TabIndex = 3
        Me.grpHeatRecoverySEFF.TabStop = False
        Me.grpHeatRecoverySEFF.Text = "Heat Recovery Seasonal Efficiency"
        '
        'optUseDefaultHeatRecSEFF
        '
        Me.optUseDefaultHeatRecSEFF.Location = New System.Drawing.Point(16, 24)
        Me.optUseDefaultHeatRecSEFF.Name = "optUseDefaultHeatRecSEFF"
        Me.optUseDefaultHeatRecSEFF.Size = New System.Drawing.Size(112, 16)
        Me.optUseDefaultHeatRecSEFF.TabIndex = 0
        Me.optUseDefaultHeatRecSEFF.Text = "Use Default"
        '
        'lblHeatRecoverySEFFDefault
        '
        Me.lblHeatRecoverySEFFDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblHeatRecoverySEFFDefault.Name = "lblHeatRecoverySEFFDefault"
        Me.lblHeatRecoverySEFFDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblHeatRecoverySEFFDefault.TabIndex = 1
        '
        'btnHeatRecoverySEFFDefault
        '
        Me.btnHeatRecoverySEFFDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnHeatRecoverySEFFDefault.Location = New System.Drawing.Point(216, 20)
        Me.btnHeatRecoverySEFFDefault.Name = "btnHeatRecoverySEFFDefault"
        Me.btnHeatRecoverySEFFDefault.Size = New System.Drawing.Size(40, 23)
        Me.btnHeatRecoverySEFFDefault.TabIndex = 2
        Me.btnHeatRecoverySEFFDefault.Text = "Get"
        Me.btnHeatRecoverySEFFDefault.UseVisualStyleBackColor = False
        '
        'optEnterManuallyHeatRecSEFF
        '
        Me.optEnterManuallyHeatRecSEFF.Location = New System.Drawing.Point(16, 56)
        Me.optEnterManuallyHeatRecSEFF.Name = "optEnterManuallyHeatRecSEFF"
        Me.optEnterManuallyHeatRecSEFF.Size = New System.Drawing.Size(112, 16)
        Me.optEnterManuallyHeatRecSEFF.TabIndex = 3
        Me.optEnterManuallyHeatRecSEFF.Text = "Enter Manually"
        '
        'nudHeatRecSEFF
        '
        Me.nudHeatRecSEFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatRecSEFF.DecimalPlaces = 2
        Me.nudHeatRecSEFF.IncludeValueName = True
        Me.nudHeatRecSEFF.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeatRecSEFF.Location = New System.Drawing.Point(136, 54)
        Me.nudHeatRecSEFF.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHeatRecSEFF.Name = "nudHeatRecSEFF"
        Me.nudHeatRecSEFF.Size = New System.Drawing.Size(72, 20)
        Me.nudHeatRecSEFF.TabIndex = 4
        Me.nudHeatRecSEFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatRecSEFF.UseBlankForOptional = False
        Me.nudHeatRecSEFF.ValidationIconPadding = 6
        Me.nudHeatRecSEFF.ValidationIcons = True
        Me.nudHeatRecSEFF.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeatRecSEFF.ValueNameLabel = Nothing
        Me.nudHeatRecSEFF.ValueNameRadioButton = Nothing
        Me.nudHeatRecSEFF.ValueNameString = "Heat Recovery Seasonal Efficiency"
        '
        'grpAuxEnergy
        '
        Me.grpAuxEnergy.Controls.Add(Me.optUseDefaultAuxEnergy)
        Me.grpAuxEnergy.Controls.Add(Me.lblAuxEnergyDefault)
        Me.grpAuxEnergy.Controls.Add(Me.btnAuxEnergyDefault)
        Me.grpAuxEnergy.Controls.Add(Me.optEnterManuallyAuxEnergy)
        Me.grpAuxEnergy.Controls.Add(Me.nudAuxEnergy)
        Me.grpAuxEnergy.Location = New System.Drawing.Point(448, 72)
        Me.grpAuxEnergy.Name = "grpAuxEnergy"
        Me.grpAuxEnergy.Size = New System.Drawing.Size(440, 96)
        Me.grpAuxEnergy.TabIndex = 4
        Me.grpAuxEnergy.TabStop = False
        Me.grpAuxEnergy.Text = "Auxiliary Energy of Fanned Warm Air Heaters"
        '
        'optUseDefaultAuxEnergy
        '
        Me.optUseDefaultAuxEnergy.Location = New System.Drawing.Point(16, 24)
        Me.optUseDefaultAuxEnergy.Name = "optUseDefaultAuxEnergy"
        Me.optUseDefaultAuxEnergy.Size = New System.Drawing.Size(112, 16)
        Me.optUseDefaultAuxEnergy.TabIndex = 0
        Me.optUseDefaultAuxEnergy.Text = "Use Default"
        '
        'lblAuxEnergyDefault
        '
        Me.lblAuxEnergyDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblAuxEnergyDefault.Name = "lblAuxEnergyDefault"
        Me.lblAuxEnergyDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblAuxEnergyDefault.TabIndex = 1
        '
        'btnAuxEnergyDefault
        '
        Me.btnAuxEnergyDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnAuxEnergyDefault.Location = New System.Drawing.Point(216, 20)
        Me.btnAuxEnergyDefault.Name = "btnAuxEnergyDefault"
        Me.btnAuxEnergyDefault.Size = New System.Drawing.Size(40, 23)
        Me.btnAuxEnergyDefault.TabIndex = 2
        Me.btnAuxEnergyDefault.Text = "Get"
        Me.btnAuxEnergyDefault.UseVisualStyleBackColor = False
        '
        'optEnterManuallyAuxEnergy
        '
        Me.optEnterManuallyAuxEnergy.Location = New System.Drawing.Point(16, 56)
        Me.optEnterManuallyAuxEnergy.Name = "optEnterManuallyAuxEnergy"
        Me.optEnterManuallyAuxEnergy.Size = New System.Drawing.Size(112, 16)
        Me.optEnterManuallyAuxEnergy.TabIndex = 3
        Me.optEnterManuallyAuxEnergy.Text = "Enter Manually"
        '
        'nudAuxEnergy
        '
        Me.nudAuxEnergy.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAuxEnergy.DecimalPlaces = 3
        Me.nudAuxEnergy.IncludeValueName = True
        Me.nudAuxEnergy.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAuxEnergy.Location = New System.Drawing.Point(136, 54)
        Me.nudAuxEnergy.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAuxEnergy.Name = "nudAuxEnergy"
        Me.nudAuxEnergy.Size = New System.Drawing.Size(72, 20)
        Me.nudAuxEnergy.TabIndex = 4
        Me.nudAuxEnergy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAuxEnergy.UseBlankForOptional = False
        Me.nudAuxEnergy.ValidationIconPadding = 6
        Me.nudAuxEnergy.ValidationIcons = True
        Me.nudAuxEnergy.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudAuxEnergy.ValueNameLabel = Nothing
        Me.nudAuxEnergy.ValueNameRadioButton = Nothing
        Me.nudAuxEnergy.ValueNameString = "Auxiliary Energy of Fanned Warm Air Heaters"
        '
        'lblVentilationNote
        '
        Me.lblVentilationNote.Location = New System.Drawing.Point(8, 176)
        Me.lblVentilationNote.Name = "lblVentilationNote"
        Me.lblVentilationNote.Size = New System.Drawing.Size(880, 48)
        Me.lblVentilationNote.TabIndex = 5
        '
        'tabSystemAdjustment
        '
        Me.tabSystemAdjustment.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabSystemAdjustment.Controls.Add(Me.grpDuctwork)
        Me.tabSystemAdjustment.Controls.Add(Me.grpAHULeakage)
        Me.tabSystemAdjustment.Controls.Add(Me.grpSFP)
        Me.tabSystemAdjustment.Controls.Add(Me.grpAirLeakageSFP)
        Me.tabSystemAdjustment.Controls.Add(Me.lblSystemAdjustmentsNote)
        Me.tabSystemAdjustment.Location = New System.Drawing.Point(4, 22)
        Me.tabSystemAdjustment.Name = "tabSystemAdjustment"
        Me.tabSystemAdjustment.Size = New System.Drawing.Size(898, 398)
        Me.tabSystemAdjustment.TabIndex = 3
        Me.tabSystemAdjustment.Text = "System Adjustment"
        '
        'grpDuctwork
        '
        Me.grpDuctwork.Controls.Add(Me.optDuctworkUseDefaultLeakage)
        Me.grpDuctwork.Controls.Add(Me.optDuctworkYesMeetsNextCEN)
        Me.grpDuctwork.Controls.Add(Me.cboDuctwork)
        Me.grpDuctwork.Location = New System.Drawing.Point(8, 8)
        Me.grpDuctwork.Name = "grpDuctwork"
        Me.grpDuctwork.Size = New System.Drawing.Size(432, 104)
        Me.grpDuctwork.TabIndex = 0
        Me.grpDuctwork.TabStop = False
        Me.grpDuctwork.Text = "Does the ductwork meet the CEN leakage standards?"
        '
        'optDuctworkUseDefaultLeakage
        '
        Me.optDuctworkUseDefaultLeakage.Location = New System.Drawing.Point(16, 32)
        Me.optDuctworkUseDefaultLeakage.Name = "optDuctworkUseDefaultLeakage"
        Me.optDuctworkUseDefaultLeakage.Size = New System.Drawing.Size(168, 16)
        Me.optDuctworkUseDefaultLeakage.TabIndex = 0
        Me.optDuctworkUseDefaultLeakage.Text = "No, use the default"
        '
        'optDuctworkYesMeetsNextCEN
        '
        Me.optDuctworkYesMeetsNextCEN.Location = New System.Drawing.Point(16, 64)
        Me.optDuctworkYesMeetsNextCEN.Name = "optDuctworkYesMeetsNextCEN"
        Me.optDuctworkYesMeetsNextCEN.Size = New System.Drawing.Size(168, 16)
        Me.optDuctworkYesMeetsNextCEN.TabIndex = 1
        Me.optDuctworkYesMeetsNextCEN.Text = "Yes, it meets:"
        '
        'cboDuctwork
        '
        Me.cboDuctwork.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDuctwork.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDuctwork.Location = New System.Drawing.Point(184, 62)
        Me.cboDuctwork.MaxDropDownItems = 25
        Me.cboDuctwork.Name = "cboDuctwork"
        Me.cboDuctwork.Size = New System.Drawing.Size(232, 21)
        Me.cboDuctwork.TabIndex = 2
        '
        'grpAHULeakage
        '
        Me.grpAHULeakage.Controls.Add(Me.optAHUUseDefaultLeakage)
        Me.grpAHULeakage.Controls.Add(Me.optAHUYesMeetsNextCEN)
        Me.grpAHULeakage.Controls.Add(Me.cboAHU)
        Me.grpAHULeakage.Location = New System.Drawing.Point(448, 8)
        Me.grpAHULeakage.Name = "grpAHULeakage"
        Me.grpAHULeakage.Size = New System.Drawing.Size(440, 104)
        Me.grpAHULeakage.TabIndex = 1
        Me.grpAHULeakage.TabStop = False
        Me.grpAHULeakage.Text = "Does the AHU meet the CEN leakage standards?"
        '
        'optAHUUseDefaultLeakage
        '
        Me.optAHUUseDefaultLeakage.Location = New System.Drawing.Point(16, 32)
        Me.optAHUUseDefaultLeakage.Name = "optAHUUseDefaultLeakage"
        Me.optAHUUseDefaultLeakage.Size = New System.Drawing.Size(168, 16)
        Me.optAHUUseDefaultLeakage.TabIndex = 0
        Me.optAHUUseDefaultLeakage.Text = "No, use the default"
        '
        'optAHUYesMeetsNextCEN
        '
        Me.optAHUYesMeetsNextCEN.Location = New System.Drawing.Point(16, 64)
        Me.optAHUYesMeetsNextCEN.Name = "optAHUYesMeetsNextCEN"
        Me.optAHUYesMeetsNextCEN.Size = New System.Drawing.Size(168, 16)
        Me.optAHUYesMeetsNextCEN.TabIndex = 1
        Me.optAHUYesMeetsNextCEN.Text = "Yes, it meets:"
        '
        'cboAHU
        '
        Me.cboAHU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAHU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAHU.Location = New System.Drawing.Point(184, 62)
        Me.cboAHU.MaxDropDownItems = 25
        Me.cboAHU.Name = "cboAHU"
        Me.cboAHU.Size = New System.Drawing.Size(232, 21)
        Me.cboAHU.TabIndex = 2
        '
        'grpSFP
        '
        Me.grpSFP.Controls.Add(Me.optSFPUseDefault)
        Me.grpSFP.Controls.Add(Me.lblSFPDefault)
        Me.grpSFP.Controls.Add(Me.Label7)
        Me.grpSFP.Controls.Add(Me.optSFPEnterManually)
        Me.grpSFP.Controls.Add(Me.nudSFPEnterManually)
        Me.grpSFP.Controls.Add(Me.lblLabel8)
        Me.grpSFP.Location = New System.Drawing.Point(8, 120)
        Me.grpSFP.Name = "grpSFP"
        Me.grpSFP.Size = New System.Drawing.Size(432, 120)
        Me.grpSFP.TabIndex = 2
        Me.grpSFP.TabStop = False
        Me.grpSFP.Text = "Do you know the system Specific Fan Power?"
        '
        'optSFPUseDefault
        '
        Me.optSFPUseDefault.Location = New System.Drawing.Point(16, 40)
        Me.optSFPUseDefault.Name = "optSFPUseDefault"
        Me.optSFPUseDefault.Size = New System.Drawing.Size(168, 16)
        Me.optSFPUseDefault.TabIndex = 0
        Me.optSFPUseDefault.Text = "No, use the default"
        '
        'lblSFPDefault
        '
        Me.lblSFPDefault.Location = New System.Drawing.Point(200, 40)
        Me.lblSFPDefault.Name = "lblSFPDefault"
        Me.lblSFPDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblSFPDefault.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "W/l/s"
        '
        'optSFPEnterManually
        '
        Me.optSFPEnterManually.Location = New System.Drawing.Point(16, 72)
        Me.optSFPEnterManually.Name = "optSFPEnterManually"
        Me.optSFPEnterManually.Size = New System.Drawing.Size(176, 16)
        Me.optSFPEnterManually.TabIndex = 3
        Me.optSFPEnterManually.Text = "Yes, SFP for the system is:"
        '
        'nudSFPEnterManually
        '
        Me.nudSFPEnterManually.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSFPEnterManually.DecimalPlaces = 2
        Me.nudSFPEnterManually.IncludeValueName = True
        Me.nudSFPEnterManually.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSFPEnterManually.Location = New System.Drawing.Point(200, 70)
        Me.nudSFPEnterManually.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSFPEnterManually.Name = "nudSFPEnterManually"
        Me.nudSFPEnterManually.Size = New System.Drawing.Size(64, 20)
        Me.nudSFPEnterManually.TabIndex = 4
        Me.nudSFPEnterManually.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSFPEnterManually.UseBlankForOptional = False
        Me.nudSFPEnterManually.ValidationIconPadding = 6
        Me.nudSFPEnterManually.ValidationIcons = True
        Me.nudSFPEnterManually.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudSFPEnterManually.ValueNameLabel = Nothing
        Me.nudSFPEnterManually.ValueNameRadioButton = Nothing
        Me.nudSFPEnterManually.ValueNameString = "Specific Fan Power"
        '
        'lblLabel8
        '
        Me.lblLabel8.Location = New System.Drawing.Point(272, 72)
        Me.lblLabel8.Name = "lblLabel8"
        Me.lblLabel8.Size = New System.Drawing.Size(56, 16)
        Me.lblLabel8.TabIndex = 5
        Me.lblLabel8.Text = "W/l/s"
        '
        'grpAirLeakageSFP
        '
        Me.grpAirLeakageSFP.Controls.Add(Me.lblAirLeakage)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblSpecificFanPower)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblHeating)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblHeatingAirLeakage)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label1)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblHeatingSFP)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label4)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblCooling)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblCoolingAirLeakage)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label2)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblCoolingSFP)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label5)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblAuxEnergy)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblAuxEnergyAirLeakage)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label3)
        Me.grpAirLeakageSFP.Controls.Add(Me.lblAuxEnergySFP)
        Me.grpAirLeakageSFP.Controls.Add(Me.Label6)
        Me.grpAirLeakageSFP.Location = New System.Drawing.Point(448, 120)
        Me.grpAirLeakageSFP.Name = "grpAirLeakageSFP"
        Me.grpAirLeakageSFP.Size = New System.Drawing.Size(440, 120)
        Me.grpAirLeakageSFP.TabIndex = 3
        Me.grpAirLeakageSFP.TabStop = False
        Me.grpAirLeakageSFP.Text = "Values used in the calculation"
        '
        'lblAirLeakage
        '
        Me.lblAirLeakage.Location = New System.Drawing.Point(152, 20)
        Me.lblAirLeakage.Name = "lblAirLeakage"
        Me.lblAirLeakage.Size = New System.Drawing.Size(112, 16)
        Me.lblAirLeakage.TabIndex = 0
        Me.lblAirLeakage.Text = "Air Leakage"
        '
        'lblSpecificFanPower
        '
        Me.lblSpecificFanPower.Location = New System.Drawing.Point(296, 20)
        Me.lblSpecificFanPower.Name = "lblSpecificFanPower"
        Me.lblSpecificFanPower.Size = New System.Drawing.Size(128, 16)
        Me.lblSpecificFanPower.TabIndex = 1
        Me.lblSpecificFanPower.Text = "Specific Fan Power"
        '
        'lblHeating
        '
        Me.lblHeating.Location = New System.Drawing.Point(16, 44)
        Me.lblHeating.Name = "lblHeating"
        Me.lblHeating.Size = New System.Drawing.Size(128, 16)
        Me.lblHeating.TabIndex = 2
        Me.lblHeating.Text = "Heating"
        '
        'lblHeatingAirLeakage
        '
        Me.lblHeatingAirLeakage.Location = New System.Drawing.Point(152, 44)
        Me.lblHeatingAirLeakage.Name = "lblHeatingAirLeakage"
        Me.lblHeatingAirLeakage.Size = New System.Drawing.Size(56, 16)
        Me.lblHeatingAirLeakage.TabIndex = 3
        Me.lblHeatingAirLeakage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(216, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "%"
        '
        'lblHeatingSFP
        '
        Me.lblHeatingSFP.Location = New System.Drawing.Point(296, 44)
        Me.lblHeatingSFP.Name = "lblHeatingSFP"
        Me.lblHeatingSFP.Size = New System.Drawing.Size(56, 16)
        Me.lblHeatingSFP.TabIndex = 5
        Me.lblHeatingSFP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(360, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "W/l/s"
        '
        'lblCooling
        '
        Me.lblCooling.Location = New System.Drawing.Point(16, 68)
        Me.lblCooling.Name = "lblCooling"
        Me.lblCooling.Size = New System.Drawing.Size(128, 16)
        Me.lblCooling.TabIndex = 7
        Me.lblCooling.Text = "Cooling"
        '
        'lblCoolingAirLeakage
        '
        Me.lblCoolingAirLeakage.Location = New System.Drawing.Point(152, 68)
        Me.lblCoolingAirLeakage.Name = "lblCoolingAirLeakage"
        Me.lblCoolingAirLeakage.Size = New System.Drawing.Size(56, 16)
        Me.lblCoolingAirLeakage.TabIndex = 8
        Me.lblCoolingAirLeakage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(216, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "%"
        '
        'lblCoolingSFP
        '
        Me.lblCoolingSFP.Location = New System.Drawing.Point(296, 68)
        Me.lblCoolingSFP.Name = "lblCoolingSFP"
        Me.lblCoolingSFP.Size = New System.Drawing.Size(56, 16)
        Me.lblCoolingSFP.TabIndex = 10
        Me.lblCoolingSFP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(360, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "W/l/s"
        '
        'lblAuxEnergy
        '
        Me.lblAuxEnergy.Location = New System.Drawing.Point(16, 92)
        Me.lblAuxEnergy.Name = "lblAuxEnergy"
        Me.lblAuxEnergy.Size = New System.Drawing.Size(128, 16)
        Me.lblAuxEnergy.TabIndex = 12
        Me.lblAuxEnergy.Text = "Auxiliary Energy"
        '
        'lblAuxEnergyAirLeakage
        '
        Me.lblAuxEnergyAirLeakage.Location = New System.Drawing.Point(152, 92)
        Me.lblAuxEnergyAirLeakage.Name = "lblAuxEnergyAirLeakage"
        Me.lblAuxEnergyAirLeakage.Size = New System.Drawing.Size(56, 16)
        Me.lblAuxEnergyAirLeakage.TabIndex = 13
        Me.lblAuxEnergyAirLeakage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(216, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "%"
        '
        'lblAuxEnergySFP
        '
        Me.lblAuxEnergySFP.Location = New System.Drawing.Point(296, 92)
        Me.lblAuxEnergySFP.Name = "lblAuxEnergySFP"
        Me.lblAuxEnergySFP.Size = New System.Drawing.Size(56, 16)
        Me.lblAuxEnergySFP.TabIndex = 15
        Me.lblAuxEnergySFP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(360, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "W/l/s"
        '
        'lblSystemAdjustmentsNote
        '
        Me.lblSystemAdjustmentsNote.Location = New System.Drawing.Point(8, 248)
        Me.lblSystemAdjustmentsNote.Name = "lblSystemAdjustmentsNote"
        Me.lblSystemAdjustmentsNote.Size = New System.Drawing.Size(880, 48)
        Me.lblSystemAdjustmentsNote.TabIndex = 4
        '
        'tabControlCorrection
        '
        Me.tabControlCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabControlCorrection.Controls.Add(Me.chkMetering)
        Me.tabControlCorrection.Controls.Add(Me.chkMandT)
        Me.tabControlCorrection.Location = New System.Drawing.Point(4, 22)
        Me.tabControlCorrection.Name = "tabControlCorrection"
        Me.tabControlCorrection.Size = New System.Drawing.Size(898, 398)
        Me.tabControlCorrection.TabIndex = 4
        Me.tabControlCorrection.Text = "Metering"
        '
        'chkMetering
        '
        Me.chkMetering.Location = New System.Drawing.Point(16, 16)
        Me.chkMetering.Name = "chkMetering"
        Me.chkMetering.Size = New System.Drawing.Size(400, 20)
        Me.chkMetering.TabIndex = 0
        Me.chkMetering.Text = "System Uses Metering"
        '
        'chkMandT
        '
        Me.chkMandT.Location = New System.Drawing.Point(16, 40)
        Me.chkMandT.Name = "chkMandT"
        Me.chkMandT.Size = New System.Drawing.Size(400, 20)
        Me.chkMandT.TabIndex = 1
        Me.chkMandT.Text = "System warns for out-of-range values"
        '
        'TabPageSystemControls
        '
        Me.TabPageSystemControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageSystemControls.Controls.Add(Me.chkCentralTimeControl)
        Me.TabPageSystemControls.Controls.Add(Me.chkOptimumStart)
        Me.TabPageSystemControls.Controls.Add(Me.chkRoomTimeControl)
        Me.TabPageSystemControls.Controls.Add(Me.chkRoomTempControl)
        Me.TabPageSystemControls.Controls.Add(Me.chkWeatherCompensationControl)
        Me.TabPageSystemControls.Controls.Add(Me.chkMixedMode)
        Me.TabPageSystemControls.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSystemControls.Name = "TabPageSystemControls"
        Me.TabPageSystemControls.Size = New System.Drawing.Size(898, 398)
        Me.TabPageSystemControls.TabIndex = 5
        Me.TabPageSystemControls.Text = "System Controls"
        '
        'chkCentralTimeControl
        '
        Me.chkCentralTimeControl.Location = New System.Drawing.Point(16, 16)
        Me.chkCentralTimeControl.Name = "chkCentralTimeControl"
        Me.chkCentralTimeControl.Size = New System.Drawing.Size(400, 20)
        Me.chkCentralTimeControl.TabIndex = 0
        Me.chkCentralTimeControl.Text = "Central Time Control"
        '
        'chkOptimumStart
        '
        Me.chkOptimumStart.Location = New System.Drawing.Point(16, 40)
        Me.chkOptimumStart.Name = "chkOptimumStart"
        Me.chkOptimumStart.Size = New System.Drawing.Size(400, 20)
        Me.chkOptimumStart.TabIndex = 1
        Me.chkOptimumStart.Text = "Optimum Start/Stop Control"
        '
        'chkRoomTimeControl
        '
        Me.chkRoomTimeControl.Location = New System.Drawing.Point(16, 64)
        Me.chkRoomTimeControl.Name = "chkRoomTimeControl"
        Me.chkRoomTimeControl.Size = New System.Drawing.Size(400, 20)
        Me.chkRoomTimeControl.TabIndex = 2
        Me.chkRoomTimeControl.Text = "Room by Room Time Control"
        '
        'chkRoomTempControl
        '
        Me.chkRoomTempControl.Location = New System.Drawing.Point(16, 88)
        Me.chkRoomTempControl.Name = "chkRoomTempControl"
        Me.chkRoomTempControl.Size = New System.Drawing.Size(400, 20)
        Me.chkRoomTempControl.TabIndex = 3
        Me.chkRoomTempControl.Text = "Room by Room Temperature Control"
        '
        'chkWeatherCompensationControl
        '
        Me.chkWeatherCompensationControl.Location = New System.Drawing.Point(16, 112)
        Me.chkWeatherCompensationControl.Name = "chkWeatherCompensationControl"
        Me.chkWeatherCompensationControl.Size = New System.Drawing.Size(400, 20)
        Me.chkWeatherCompensationControl.TabIndex = 4
        Me.chkWeatherCompensationControl.Text = "Weather Compensation Control"
        '
        'chkMixedMode
        '
        Me.chkMixedMode.Location = New System.Drawing.Point(16, 136)
        Me.chkMixedMode.Name = "chkMixedMode"
        Me.chkMixedMode.Size = New System.Drawing.Size(400, 20)
        Me.chkMixedMode.TabIndex = 5
        Me.chkMixedMode.Text = "Mixed Mode Operation"
        '
        'tabHVACBivalentData
        '
        Me.tabHVACBivalentData.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabHVACBivalentData.Controls.Add(Me.ctlHVACBivalentData)
        Me.tabHVACBivalentData.Location = New System.Drawing.Point(4, 22)
        Me.tabHVACBivalentData.Name = "tabHVACBivalentData"
        Me.tabHVACBivalentData.Size = New System.Drawing.Size(898, 398)
        Me.tabHVACBivalentData.TabIndex = 6
        Me.tabHVACBivalentData.Text = "Bi-valent Systems"
        '
        'ctlHVACBivalentData
        '
        Me.ctlHVACBivalentData.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlHVACBivalentData.Location = New System.Drawing.Point(8, 8)
        Me.ctlHVACBivalentData.Name = "ctlHVACBivalentData"
        Me.ctlHVACBivalentData.Size = New System.Drawing.Size(872, 328)
        Me.ctlHVACBivalentData.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(296, 520)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(512, 520)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmHVACSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(922, 576)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblHVACType)
        Me.Controls.Add(Me.cboHVACType)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblInOrder)
        Me.Controls.Add(Me.tabctrlHVAC)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "HVAC_types.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHVACSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HVAC Settings"
        Me.tabctrlHVAC.ResumeLayout(False)
        Me.tabHeating.ResumeLayout(False)
        Me.grpSystemHeating.ResumeLayout(False)
        Me.grpSeasonalEfficiencyHeating.ResumeLayout(False)
        CType(Me.nudHeatSSEFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRadiantEfficiencyHeating.ResumeLayout(False)
        CType(Me.nudRadiantEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVariableSpeedPump.ResumeLayout(False)
        Me.tabCooling.ResumeLayout(False)
        Me.grpSystemCooling.ResumeLayout(False)
        Me.grpCOOL_GEN_SEER.ResumeLayout(False)
        CType(Me.nudCOOL_GEN_SEER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCOOL_GEN_EER.ResumeLayout(False)
        CType(Me.nudCOOL_GEN_EER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVentilation.ResumeLayout(False)
        Me.grpHeatRecoverySEFF.ResumeLayout(False)
        CType(Me.nudHeatRecSEFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuxEnergy.ResumeLayout(False)
        CType(Me.nudAuxEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSystemAdjustment.ResumeLayout(False)
        Me.grpDuctwork.ResumeLayout(False)
        Me.grpAHULeakage.ResumeLayout(False)
        Me.grpSFP.ResumeLayout(False)
        CType(Me.nudSFPEnterManually, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAirLeakageSFP.ResumeLayout(False)
        Me.tabControlCorrection.ResumeLayout(False)
        Me.TabPageSystemControls.ResumeLayout(False)
        Me.tabHVACBivalentData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
