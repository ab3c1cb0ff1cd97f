Partial Class frmZone
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZone))
        Me.lblZoneName = New System.Windows.Forms.Label
        Me.lblArea = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboZoneActivity = New System.Windows.Forms.ComboBox
        Me.lblZoneActivity = New System.Windows.Forms.Label
        Me.lblBuildingType = New System.Windows.Forms.Label
        Me.cboBuildingType = New System.Windows.Forms.ComboBox
        Me.tabctrlZone = New System.Windows.Forms.TabControl
        Me.tab1FabricPerformance = New System.Windows.Forms.TabPage
        Me.GrpAirPermeability = New System.Windows.Forms.GroupBox
        Me.chkUseGlobalAirPerm = New System.Windows.Forms.CheckBox
        Me.lblUnit = New System.Windows.Forms.Label
        Me.nudAirPermeability = New PriraRia.ctlNumericUpDown
        Me.GroupBoxThermalBridgeSettings = New System.Windows.Forms.GroupBox
        Me.chkUseThermDefault = New System.Windows.Forms.CheckBox
        Me.tab6LightingInformation = New System.Windows.Forms.TabPage
        Me.grpLighting2 = New System.Windows.Forms.GroupBox
        Me.nudEfficientLamps = New PriraRia.ctlNumericUpDown
        Me.chkAirExtractingLuminaires = New System.Windows.Forms.CheckBox
        Me.lblEfficientLampsUnit = New System.Windows.Forms.Label
        Me.chkEfficientLamps = New System.Windows.Forms.CheckBox
        Me.grpLighting1 = New System.Windows.Forms.GroupBox
        Me.grpDesignIlluminance = New System.Windows.Forms.GroupBox
        Me.optDesignIlluminanceUseDefault = New System.Windows.Forms.RadioButton
        Me.optDesignIlluminanceEnterManually = New System.Windows.Forms.RadioButton
        Me.lblDesignIlluminanceEnterManually = New System.Windows.Forms.Label
        Me.lblDesignIlluminanceDefault = New System.Windows.Forms.Label
        Me.lblDesignIlluminanceUseDefault = New System.Windows.Forms.Label
        Me.nudDesignIlluminance = New PriraRia.ctlNumericUpDown
        Me.nudLightOutputRatio = New PriraRia.ctlNumericUpDown
        Me.lblLightOutputRatio = New System.Windows.Forms.Label
        Me.lblLumensWattUnit = New System.Windows.Forms.Label
        Me.lblLightingFullDesignTotalWattageUnit = New System.Windows.Forms.Label
        Me.lblLightingFullDesignTotalWattage = New System.Windows.Forms.Label
        Me.lblLightType = New System.Windows.Forms.Label
        Me.optFullLightingDesign = New System.Windows.Forms.RadioButton
        Me.cboLightType = New System.Windows.Forms.ComboBox
        Me.optLightingUnknown = New System.Windows.Forms.RadioButton
        Me.nudActualWattage = New PriraRia.ctlNumericUpDown
        Me.nudBallastEff = New PriraRia.ctlNumericUpDown
        Me.lblLumensWatt = New System.Windows.Forms.Label
        Me.optLightingChosen = New System.Windows.Forms.RadioButton
        Me.tab7LightingControls = New System.Windows.Forms.TabPage
        Me.grpParasiticPowerOccupancySensing = New System.Windows.Forms.GroupBox
        Me.optUseParasiticOccupancySensingDefault = New System.Windows.Forms.RadioButton
        Me.optUseParasiticOccupancySensingManual = New System.Windows.Forms.RadioButton
        Me.nudParasiticPowerOccupancySensing = New PriraRia.ctlNumericUpDown
        Me.lblParasiticPowerOccupancySensingUnit = New System.Windows.Forms.Label
        Me.lblParasiticPowerOccupancySensingDefault = New System.Windows.Forms.Label
        Me.lblParasiticPowerOccupancySensingDefaultUnit = New System.Windows.Forms.Label
        Me.grpParasiticPower = New System.Windows.Forms.GroupBox
        Me.optUseParasiticDefault = New System.Windows.Forms.RadioButton
        Me.optUseParasiticManual = New System.Windows.Forms.RadioButton
        Me.nudParasiticPower = New PriraRia.ctlNumericUpDown
        Me.lblParasiticPowerUnit = New System.Windows.Forms.Label
        Me.lblParasiticPowerDefault = New System.Windows.Forms.Label
        Me.lblParasiticPowerDefaultUnit = New System.Windows.Forms.Label
        Me.grpTimeSwitching = New System.Windows.Forms.GroupBox
        Me.optTimeSwitchingNo = New System.Windows.Forms.RadioButton
        Me.optTimeSwitchingYes = New System.Windows.Forms.RadioButton
        Me.grpOccupancy = New System.Windows.Forms.GroupBox
        Me.cboOccupancySensingType = New System.Windows.Forms.ComboBox
        Me.lblOccupancySensingType = New System.Windows.Forms.Label
        Me.grpPhotoelectric = New System.Windows.Forms.GroupBox
        Me.optDimming = New System.Windows.Forms.RadioButton
        Me.optSwitching = New System.Windows.Forms.RadioButton
        Me.chkDifferentSensor = New System.Windows.Forms.CheckBox
        Me.cboPhotoelectricType = New System.Windows.Forms.ComboBox
        Me.lblPhotoelectricType = New System.Windows.Forms.Label
        Me.grpControls = New System.Windows.Forms.GroupBox
        Me.chkConstantIlluminanceControl = New System.Windows.Forms.CheckBox
        Me.grpAutomaticDaylightZoning = New System.Windows.Forms.GroupBox
        Me.optAutomaticDaylightZoningNO = New System.Windows.Forms.RadioButton
        Me.optAutomaticDaylightZoningYES = New System.Windows.Forms.RadioButton
        Me.nudAutomaticDaylightZoningNoPercentage = New PriraRia.ctlNumericUpDown
        Me.chkLocalManualSwitching = New System.Windows.Forms.CheckBox
        Me.chkPhotoelectric = New System.Windows.Forms.CheckBox
        Me.tabPageTSC = New System.Windows.Forms.TabPage
        Me.ctlZoneTSCData = New PriraRia.ctlZoneTSCData
        Me.tab0SurfacesSameSpace = New System.Windows.Forms.TabPage
        Me.ctlZoneSurfacesSameSpace = New PriraRia.ctlZoneSurfacesSameSpace
        Me.tabPageTUHeatRecovery = New System.Windows.Forms.TabPage
        Me.grpNightCoolingSFP = New System.Windows.Forms.GroupBox
        Me.lblNightCoolingSFPDefault = New System.Windows.Forms.Label
        Me.lblNightCoolingSFPDefaultUnit = New System.Windows.Forms.Label
        Me.lblNightCoolingSFPEnterManuallyUnit = New System.Windows.Forms.Label
        Me.nudNightCoolingSFP = New PriraRia.ctlNumericUpDown
        Me.optNightCoolingSFPEnterManually = New System.Windows.Forms.RadioButton
        Me.optNightCoolingSFPUseDefault = New System.Windows.Forms.RadioButton
        Me.grpNightCooling = New System.Windows.Forms.GroupBox
        Me.lblNightCoolingMaxFlowRateUnit = New System.Windows.Forms.Label
        Me.nudNightCoolingMaxFlowRate = New PriraRia.ctlNumericUpDown
        Me.lblNightCoolingMaxFlowRate = New System.Windows.Forms.Label
        Me.lblNightCoolingMaxHoursUnit = New System.Windows.Forms.Label
        Me.nudNightCoolingMaxHours = New PriraRia.ctlNumericUpDown
        Me.lblNightCoolingMaxHours = New System.Windows.Forms.Label
        Me.chkNightCooling = New System.Windows.Forms.CheckBox
        Me.grpVentilation = New System.Windows.Forms.GroupBox
        Me.chkHeatrecoveryVariableEfficiency = New System.Windows.Forms.CheckBox
        Me.cboHeatRecovery = New System.Windows.Forms.ComboBox
        Me.lblHeatRecovery = New System.Windows.Forms.Label
        Me.lblHeatRecoverySEFF_Default = New System.Windows.Forms.Label
        Me.optHeatRecoverySEFF_EnterManually = New System.Windows.Forms.RadioButton
        Me.optHeatRecoverySEFF_UseDefault = New System.Windows.Forms.RadioButton
        Me.nudHeatRecoverySEFF_UserInput = New PriraRia.ctlNumericUpDown
        Me.grpSFP_TU = New System.Windows.Forms.GroupBox
        Me.lblSFP_TU_Default = New System.Windows.Forms.Label
        Me.lblSFP_TU_Default_Unit = New System.Windows.Forms.Label
        Me.lblSFP_TU_Unit = New System.Windows.Forms.Label
        Me.nudSFP_TU = New PriraRia.ctlNumericUpDown
        Me.optSFP_TU_EnterManually = New System.Windows.Forms.RadioButton
        Me.optSFP_TU_UseDefault = New System.Windows.Forms.RadioButton
        Me.tab9NonMCCladdingThermalBridges = New System.Windows.Forms.TabPage
        Me.GridNonMCThermalBridges = New FlexCell.Grid
        Me.tab8MCCladdingThermalBridges = New System.Windows.Forms.TabPage
        Me.GridMCThermalBridges = New FlexCell.Grid
        Me.tab2HVACSettings = New System.Windows.Forms.TabPage
        Me.chkHVACUseHVACForThisZone = New System.Windows.Forms.CheckBox
        Me.chkHVACUseDefault = New System.Windows.Forms.CheckBox
        Me.lblHVACType = New System.Windows.Forms.Label
        Me.cboHVACType = New System.Windows.Forms.ComboBox
        Me.tab3DHWSettings = New System.Windows.Forms.TabPage
        Me.lblType = New System.Windows.Forms.Label
        Me.cboDHWType = New System.Windows.Forms.ComboBox
        Me.lblDHWPipeLength = New System.Windows.Forms.Label
        Me.nudDHWPipeLength = New PriraRia.ctlNumericUpDown
        Me.tab5ExhaustSettings = New System.Windows.Forms.TabPage
        Me.grpExhaustScopeOfExtractSystem = New System.Windows.Forms.GroupBox
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter = New System.Windows.Forms.RadioButton
        Me.optMechanicalExhaustExtractFanWithinTheZone = New System.Windows.Forms.RadioButton
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone = New System.Windows.Forms.RadioButton
        Me.chkMechnicalExhaust = New System.Windows.Forms.CheckBox
        Me.lblMechExhaust = New System.Windows.Forms.Label
        Me.lblMechExhaustUnit = New System.Windows.Forms.Label
        Me.grpExhaustSpecificFanPower = New System.Windows.Forms.GroupBox
        Me.optESFPUseDefault = New System.Windows.Forms.RadioButton
        Me.lblDefaultESFP = New System.Windows.Forms.Label
        Me.lblDefaultESFPUnit = New System.Windows.Forms.Label
        Me.optESFPEnterManually = New System.Windows.Forms.RadioButton
        Me.lblManuallyESFPUnit = New System.Windows.Forms.Label
        Me.nudESFP = New PriraRia.ctlNumericUpDown
        Me.nudMechExhaust = New PriraRia.ctlNumericUpDown
        Me.tab4VentilationSettings = New System.Windows.Forms.TabPage
        Me.grpDemandControlledVentilation = New System.Windows.Forms.GroupBox
        Me.cmbDemandControlledVentilationFlowRegulationType = New System.Windows.Forms.ComboBox
        Me.cmbDemandControlledVentilationType = New System.Windows.Forms.ComboBox
        Me.lblDemandControlledVentilationFlowRegulationType = New System.Windows.Forms.Label
        Me.lblDemandControlledVentilationType = New System.Windows.Forms.Label
        Me.grpVentilationHighPressure = New System.Windows.Forms.GroupBox
        Me.optVentilationHEPAFiltersUseDefault = New System.Windows.Forms.RadioButton
        Me.optVentilationHepaFiltersUseUserValue = New System.Windows.Forms.RadioButton
        Me.chkHepaFilters = New System.Windows.Forms.CheckBox
        Me.grpZoneVentilationType = New System.Windows.Forms.GroupBox
        Me.optNatural = New System.Windows.Forms.RadioButton
        Me.optMechanicalSupply = New System.Windows.Forms.RadioButton
        Me.lblZoneVentNote = New System.Windows.Forms.Label
        Me.grpSupplySpecificFanPower = New System.Windows.Forms.GroupBox
        Me.optSSFPUseDefault = New System.Windows.Forms.RadioButton
        Me.lblDefaultSSFP = New System.Windows.Forms.Label
        Me.lblDefaultSSFPUnit = New System.Windows.Forms.Label
        Me.optSSFPEnterManually = New System.Windows.Forms.RadioButton
        Me.lblSSFPUnit = New System.Windows.Forms.Label
        Me.nudSSFP = New PriraRia.ctlNumericUpDown
        Me.chkDestratificationFansInZone = New System.Windows.Forms.CheckBox
        Me.lblZoneVolume = New System.Windows.Forms.Label
        Me.cboSpaceType = New System.Windows.Forms.ComboBox
        Me.lblSpaceType = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.chkIsZonePlaceholder = New System.Windows.Forms.CheckBox
        Me.chkOverrideZoneVolume = New System.Windows.Forms.CheckBox
        Me.lblZoneVolumeExplanation = New System.Windows.Forms.Label
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.chkZoneShellAndCoreIsFitoutArea = New System.Windows.Forms.CheckBox
        Me.pnlZoneVolume = New System.Windows.Forms.Panel
        Me.nudZoneVolume = New PriraRia.ctlNumericUpDown
        Me.vwuHeight = New PriraRia.ctlValueWithUserInput
        Me.txtZoneName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.nudFloorArea = New PriraRia.ctlNumericUpDown
        Me.tabctrlZone.SuspendLayout()
        Me.tab1FabricPerformance.SuspendLayout()
        Me.GrpAirPermeability.SuspendLayout()
        CType(Me.nudAirPermeability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxThermalBridgeSettings.SuspendLayout()
        Me.tab6LightingInformation.SuspendLayout()
        Me.grpLighting2.SuspendLayout()
        CType(Me.nudEfficientLamps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLighting1.SuspendLayout()
        Me.grpDesignIlluminance.SuspendLayout()
        CType(Me.nudDesignIlluminance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLightOutputRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudActualWattage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBallastEff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab7LightingControls.SuspendLayout()
        Me.grpParasiticPowerOccupancySensing.SuspendLayout()
        CType(Me.nudParasiticPowerOccupancySensing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParasiticPower.SuspendLayout()
        CType(Me.nudParasiticPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTimeSwitching.SuspendLayout()
        Me.grpOccupancy.SuspendLayout()
        Me.grpPhotoelectric.SuspendLayout()
        Me.grpControls.SuspendLayout()
        Me.grpAutomaticDaylightZoning.SuspendLayout()
        CType(Me.nudAutomaticDaylightZoningNoPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageTSC.SuspendLayout()
        Me.tab0SurfacesSameSpace.SuspendLayout()
        Me.tabPageTUHeatRecovery.SuspendLayout()
        Me.grpNightCoolingSFP.SuspendLayout()
        CType(Me.nudNightCoolingSFP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNightCooling.SuspendLayout()
        CType(Me.nudNightCoolingMaxFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNightCoolingMaxHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVentilation.SuspendLayout()
        CType(Me.nudHeatRecoverySEFF_UserInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSFP_TU.SuspendLayout()
        CType(Me.nudSFP_TU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab9NonMCCladdingThermalBridges.SuspendLayout()
        Me.tab8MCCladdingThermalBridges.SuspendLayout()
        Me.tab2HVACSettings.SuspendLayout()
        Me.tab3DHWSettings.SuspendLayout()
        CType(Me.nudDHWPipeLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab5ExhaustSettings.SuspendLayout()
        Me.grpExhaustScopeOfExtractSystem.SuspendLayout()
        Me.grpExhaustSpecificFanPower.SuspendLayout()
        CType(Me.nudESFP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMechExhaust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab4VentilationSettings.SuspendLayout()
        Me.grpDemandControlledVentilation.SuspendLayout()
        Me.grpVentilationHighPressure.SuspendLayout()
        Me.grpZoneVentilationType.SuspendLayout()
        Me.grpSupplySpecificFanPower.SuspendLayout()
        CType(Me.nudSSFP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlZoneVolume.SuspendLayout()
        CType(Me.nudZoneVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFloorArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblZoneName
        '
        Me.lblZoneName.AutoSize = True
        Me.lblZoneName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblZoneName.Location = New System.Drawing.Point(16, 12)
        Me.lblZoneName.Name = "lblZoneName"
        Me.lblZoneName.Size = New System.Drawing.Size(66, 13)
        Me.lblZoneName.TabIndex = 0
        Me.lblZoneName.Text = "Zone Name:"
        '
        'lblArea
        '
        Me.lblArea.AutoSize = True
        Me.lblArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblArea.Location = New System.Drawing.Point(544, 44)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(75, 13)
        Me.lblArea.TabIndex = 10
        Me.lblArea.Text = "Floor Area (m" & Global.Microsoft.VisualBasic.ChrW(178) & ")"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(344, 560)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(536, 560)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboZoneActivity
        '
        Me.cboZoneActivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoneActivity.Location = New System.Drawing.Point(88, 104)
        Me.cboZoneActivity.MaxDropDownItems = 25
        Me.cboZoneActivity.Name = "cboZoneActivity"
        Me.cboZoneActivity.Size = New System.Drawing.Size(440, 21)
        Me.cboZoneActivity.TabIndex = 7
        '
        'lblZoneActivity
        '
        Me.lblZoneActivity.AutoSize = True
        Me.lblZoneActivity.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblZoneActivity.Location = New System.Drawing.Point(16, 108)
        Me.lblZoneActivity.Name = "lblZoneActivity"
        Me.lblZoneActivity.Size = New System.Drawing.Size(69, 13)
        Me.lblZoneActivity.TabIndex = 6
        Me.lblZoneActivity.Text = "Zone Activity"
        '
        'lblBuildingType
        '
        Me.lblBuildingType.AutoSize = True
        Me.lblBuildingType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBuildingType.Location = New System.Drawing.Point(16, 76)
        Me.lblBuildingType.Name = "lblBuildingType"
        Me.lblBuildingType.Size = New System.Drawing.Size(71, 13)
        Me.lblBuildingType.TabIndex = 4
        Me.lblBuildingType.Text = "Building Type"
        '
        'cboBuildingType
        '
        Me.cboBuildingType.BackColor = System.Drawing.SystemColors.Window
        Me.cboBuildingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuildingType.Location = New System.Drawing.Point(88, 72)
        Me.cboBuildingType.MaxDropDownItems = 25
        Me.cboBuildingType.Name = "cboBuildingType"
        Me.cboBuildingType.Size = New System.Drawing.Size(440, 21)
        Me.cboBuildingType.TabIndex = 5
        '
        'tabctrlZone
        '
        Me.tabctrlZone.Controls.Add(Me.tab1FabricPerformance)
        Me.tabctrlZone.Controls.Add(Me.tab6LightingInformation)
        Me.tabctrlZone.Controls.Add(Me.tab7LightingControls)
        Me.tabctrlZone.Controls.Add(Me.tabPageTSC)
        Me.tabctrlZone.Controls.Add(Me.tab0SurfacesSameSpace)
        Me.tabctrlZone.Controls.Add(Me.tabPageTUHeatRecovery)
        Me.tabctrlZone.Controls.Add(Me.tab9NonMCCladdingThermalBridges)
        Me.tabctrlZone.Controls.Add(Me.tab8MCCladdingThermalBridges)
        Me.tabctrlZone.Controls.Add(Me.tab2HVACSettings)
        Me.tabctrlZone.Controls.Add(Me.tab3DHWSettings)
        Me.tabctrlZone.Controls.Add(Me.tab5ExhaustSettings)
        Me.tabctrlZone.Controls.Add(Me.tab4VentilationSettings)
        Me.tabctrlZone.Location = New System.Drawing.Point(12, 158)
        Me.tabctrlZone.Name = "tabctrlZone"
        Me.tabctrlZone.SelectedIndex = 0
        Me.tabctrlZone.Size = New System.Drawing.Size(916, 397)
        Me.tabctrlZone.TabIndex = 14
        '
        'tab1FabricPerformance
        '
        Me.tab1FabricPerformance.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab1FabricPerformance.Controls.Add(Me.GrpAirPermeability)
        Me.tab1FabricPerformance.Controls.Add(Me.GroupBoxThermalBridgeSettings)
        Me.HelpProvider1.SetHelpKeyword(Me.tab1FabricPerformance, "zones_edit_settings_fab_perf.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab1FabricPerformance, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab1FabricPerformance.Location = New System.Drawing.Point(4, 22)
        Me.tab1FabricPerformance.Name = "tab1FabricPerformance"
        Me.HelpProvider1.SetShowHelp(Me.tab1FabricPerformance, True)
        Me.tab1FabricPerformance.Size = New System.Drawing.Size(908, 371)
        Me.tab1FabricPerformance.TabIndex = 4
        Me.tab1FabricPerformance.Text = "Fabric Performance"
        '
        'GrpAirPermeability
        '
        Me.GrpAirPermeability.Controls.Add(Me.chkUseGlobalAirPerm)
        Me.GrpAirPermeability.Controls.Add(Me.lblUnit)
        Me.GrpAirPermeability.Controls.Add(Me.nudAirPermeability)
        Me.GrpAirPermeability.Location = New System.Drawing.Point(160, 128)
        Me.GrpAirPermeability.Name = "GrpAirPermeability"
        Me.GrpAirPermeability.Size = New System.Drawing.Size(392, 88)
        Me.GrpAirPermeability.TabIndex = 1
        Me.GrpAirPermeability.TabStop = False
        Me.GrpAirPermeability.Text = "Air Permeability at 50pa"
        '
        'chkUseGlobalAirPerm
        '
        Me.chkUseGlobalAirPerm.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkUseGlobalAirPerm.Location = New System.Drawing.Point(16, 24)
        Me.chkUseGlobalAirPerm.Name = "chkUseGlobalAirPerm"
        Me.chkUseGlobalAirPerm.Size = New System.Drawing.Size(224, 16)
        Me.chkUseGlobalAirPerm.TabIndex = 0
        Me.chkUseGlobalAirPerm.Text = "Use building global air permeability"
        Me.chkUseGlobalAirPerm.UseVisualStyleBackColor = False
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblUnit.Location = New System.Drawing.Point(232, 58)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(45, 13)
        Me.lblUnit.TabIndex = 2
        Me.lblUnit.Text = "m³/h/m²"
        '
        'nudAirPermeability
        '
        Me.nudAirPermeability.DecimalPlaces = 2
        Me.nudAirPermeability.IncludeValueName = True
        Me.nudAirPermeability.Location = New System.Drawing.Point(112, 56)
        Me.nudAirPermeability.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAirPermeability.Name = "nudAirPermeability"
        Me.nudAirPermeability.Size = New System.Drawing.Size(120, 20)
        Me.nudAirPermeability.TabIndex = 1
        Me.nudAirPermeability.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAirPermeability.UseBlankForOptional = False
        Me.nudAirPermeability.ValidationIconPadding = 45
        Me.nudAirPermeability.ValidationIcons = True
        Me.nudAirPermeability.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAirPermeability.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudAirPermeability.ValueNameLabel = Nothing
        Me.nudAirPermeability.ValueNameRadioButton = Nothing
        Me.nudAirPermeability.ValueNameString = ""
        '
        'GroupBoxThermalBridgeSettings
        '
        Me.GroupBoxThermalBridgeSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBoxThermalBridgeSettings.Controls.Add(Me.chkUseThermDefault)
        Me.GroupBoxThermalBridgeSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxThermalBridgeSettings.Location = New System.Drawing.Point(24, 24)
        Me.GroupBoxThermalBridgeSettings.Name = "GroupBoxThermalBridgeSettings"
        Me.GroupBoxThermalBridgeSettings.Size = New System.Drawing.Size(672, 64)
        Me.GroupBoxThermalBridgeSettings.TabIndex = 0
        Me.GroupBoxThermalBridgeSettings.TabStop = False
        Me.GroupBoxThermalBridgeSettings.Text = "Thermal Bridges"
        '
        'chkUseThermDefault
        '
        Me.chkUseThermDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkUseThermDefault.Location = New System.Drawing.Point(24, 24)
        Me.chkUseThermDefault.Name = "chkUseThermDefault"
        Me.chkUseThermDefault.Size = New System.Drawing.Size(192, 24)
        Me.chkUseThermDefault.TabIndex = 0
        Me.chkUseThermDefault.Text = "Tick here to use global Psi values"
        Me.chkUseThermDefault.UseVisualStyleBackColor = False
        '
        'tab6LightingInformation
        '
        Me.tab6LightingInformation.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab6LightingInformation.Controls.Add(Me.grpLighting2)
        Me.tab6LightingInformation.Controls.Add(Me.grpLighting1)
        Me.HelpProvider1.SetHelpKeyword(Me.tab6LightingInformation, "zones_edit_settings_lighting.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab6LightingInformation, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab6LightingInformation.Location = New System.Drawing.Point(4, 22)
        Me.tab6LightingInformation.Name = "tab6LightingInformation"
        Me.HelpProvider1.SetShowHelp(Me.tab6LightingInformation, True)
        Me.tab6LightingInformation.Size = New System.Drawing.Size(908, 371)
        Me.tab6LightingInformation.TabIndex = 0
        Me.tab6LightingInformation.Text = "Lighting Information"
        '
        'grpLighting2
        '
        Me.grpLighting2.Controls.Add(Me.nudEfficientLamps)
        Me.grpLighting2.Controls.Add(Me.chkAirExtractingLuminaires)
        Me.grpLighting2.Controls.Add(Me.lblEfficientLampsUnit)
        Me.grpLighting2.Controls.Add(Me.chkEfficientLamps)
        Me.grpLighting2.Location = New System.Drawing.Point(16, 298)
        Me.grpLighting2.Name = "grpLighting2"
        Me.grpLighting2.Size = New System.Drawing.Size(826, 64)
        Me.grpLighting2.TabIndex = 1
        Me.grpLighting2.TabStop = False
        '
        'nudEfficientLamps
        '
        Me.nudEfficientLamps.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudEfficientLamps.DecimalPlaces = 2
        Me.nudEfficientLamps.IncludeValueName = True
        Me.nudEfficientLamps.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudEfficientLamps.Location = New System.Drawing.Point(198, 12)
        Me.nudEfficientLamps.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudEfficientLamps.Name = "nudEfficientLamps"
        Me.nudEfficientLamps.Size = New System.Drawing.Size(80, 20)
        Me.nudEfficientLamps.TabIndex = 1
        Me.nudEfficientLamps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudEfficientLamps.UseBlankForOptional = False
        Me.nudEfficientLamps.ValidationIconPadding = 90
        Me.nudEfficientLamps.ValidationIcons = True
        Me.nudEfficientLamps.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEfficientLamps.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudEfficientLamps.ValueNameLabel = Nothing
        Me.nudEfficientLamps.ValueNameRadioButton = Nothing
        Me.nudEfficientLamps.ValueNameString = "Display Uses Efficient Lamps"
        '
        'chkAirExtractingLuminaires
        '
        Me.chkAirExtractingLuminaires.Location = New System.Drawing.Point(28, 38)
        Me.chkAirExtractingLuminaires.Name = "chkAirExtractingLuminaires"
        Me.chkAirExtractingLuminaires.Size = New System.Drawing.Size(216, 18)
        Me.chkAirExtractingLuminaires.TabIndex = 3
        Me.chkAirExtractingLuminaires.Text = "Air Extracting Luminaires are fitted"
        '
        'lblEfficientLampsUnit
        '
        Me.lblEfficientLampsUnit.AutoSize = True
        Me.lblEfficientLampsUnit.Location = New System.Drawing.Point(296, 15)
        Me.lblEfficientLampsUnit.Name = "lblEfficientLampsUnit"
        Me.lblEfficientLampsUnit.Size = New System.Drawing.Size(72, 13)
        Me.lblEfficientLampsUnit.TabIndex = 2
        Me.lblEfficientLampsUnit.Text = "Lumens/Watt"
        '
        'chkEfficientLamps
        '
        Me.chkEfficientLamps.Location = New System.Drawing.Point(28, 13)
        Me.chkEfficientLamps.Name = "chkEfficientLamps"
        Me.chkEfficientLamps.Size = New System.Drawing.Size(163, 16)
        Me.chkEfficientLamps.TabIndex = 0
        Me.chkEfficientLamps.Text = "Display Uses Efficient Lamps"
        '
        'grpLighting1
        '
        Me.grpLighting1.Controls.Add(Me.grpDesignIlluminance)
        Me.grpLighting1.Controls.Add(Me.nudLightOutputRatio)
        Me.grpLighting1.Controls.Add(Me.lblLightOutputRatio)
        Me.grpLighting1.Controls.Add(Me.lblLumensWattUnit)
        Me.grpLighting1.Controls.Add(Me.lblLightingFullDesignTotalWattageUnit)
        Me.grpLighting1.Controls.Add(Me.lblLightingFullDesignTotalWattage)
        Me.grpLighting1.Controls.Add(Me.lblLightType)
        Me.grpLighting1.Controls.Add(Me.optFullLightingDesign)
        Me.grpLighting1.Controls.Add(Me.cboLightType)
        Me.grpLighting1.Controls.Add(Me.optLightingUnknown)
        Me.grpLighting1.Controls.Add(Me.nudActualWattage)
        Me.grpLighting1.Controls.Add(Me.nudBallastEff)
        Me.grpLighting1.Controls.Add(Me.lblLumensWatt)
        Me.grpLighting1.Controls.Add(Me.optLightingChosen)
        Me.grpLighting1.Location = New System.Drawing.Point(16, 13)
        Me.grpLighting1.Name = "grpLighting1"
        Me.grpLighting1.Size = New System.Drawing.Size(826, 285)
        Me.grpLighting1.TabIndex = 0
        Me.grpLighting1.TabStop = False
        '
        'grpDesignIlluminance
        '
        Me.grpDesignIlluminance.Controls.Add(Me.optDesignIlluminanceUseDefault)
        Me.grpDesignIlluminance.Controls.Add(Me.optDesignIlluminanceEnterManually)
        Me.grpDesignIlluminance.Controls.Add(Me.lblDesignIlluminanceEnterManually)
        Me.grpDesignIlluminance.Controls.Add(Me.lblDesignIlluminanceDefault)
        Me.grpDesignIlluminance.Controls.Add(Me.lblDesignIlluminanceUseDefault)
        Me.grpDesignIlluminance.Controls.Add(Me.nudDesignIlluminance)
        Me.grpDesignIlluminance.Location = New System.Drawing.Point(12, 16)
        Me.grpDesignIlluminance.Name = "grpDesignIlluminance"
        Me.grpDesignIlluminance.Size = New System.Drawing.Size(344, 76)
        Me.grpDesignIlluminance.TabIndex = 0
        Me.grpDesignIlluminance.TabStop = False
        Me.grpDesignIlluminance.Text = "Design Illuminance"
        '
        'optDesignIlluminanceUseDefault
        '
        Me.optDesignIlluminanceUseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optDesignIlluminanceUseDefault.Name = "optDesignIlluminanceUseDefault"
        Me.optDesignIlluminanceUseDefault.Size = New System.Drawing.Size(119, 18)
        Me.optDesignIlluminanceUseDefault.TabIndex = 0
        Me.optDesignIlluminanceUseDefault.TabStop = True
        Me.optDesignIlluminanceUseDefault.Text = "Use Default"
        '
        'optDesignIlluminanceEnterManually
        '
        Me.optDesignIlluminanceEnterManually.Location = New System.Drawing.Point(16, 48)
        Me.optDesignIlluminanceEnterManually.Name = "optDesignIlluminanceEnterManually"
        Me.optDesignIlluminanceEnterManually.Size = New System.Drawing.Size(111, 18)
        Me.optDesignIlluminanceEnterManually.TabIndex = 3
        Me.optDesignIlluminanceEnterManually.TabStop = True
        Me.optDesignIlluminanceEnterManually.Text = "Enter Manually"
        '
        'lblDesignIlluminanceEnterManually
        '
        Me.lblDesignIlluminanceEnterManually.AutoSize = True
        Me.lblDesignIlluminanceEnterManually.Location = New System.Drawing.Point(278, 52)
        Me.lblDesignIlluminanceEnterManually.Name = "lblDesignIlluminanceEnterManually"
        Me.lblDesignIlluminanceEnterManually.Size = New System.Drawing.Size(24, 13)
        Me.lblDesignIlluminanceEnterManually.TabIndex = 5
        Me.lblDesignIlluminanceEnterManually.Text = "Lux"
        '
        'lblDesignIlluminanceDefault
        '
        Me.lblDesignIlluminanceDefault.Location = New System.Drawing.Point(198, 25)
        Me.lblDesignIlluminanceDefault.Name = "lblDesignIlluminanceDefault"
        ' 17 pixels high, as the labels beside it: Mono draws no text in a label lower than a line.
        Me.lblDesignIlluminanceDefault.Size = New System.Drawing.Size(57, 17)
        Me.lblDesignIlluminanceDefault.TabIndex = 1
        Me.lblDesignIlluminanceDefault.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDesignIlluminanceUseDefault
        '
        Me.lblDesignIlluminanceUseDefault.AutoSize = True
        Me.lblDesignIlluminanceUseDefault.Location = New System.Drawing.Point(278, 25)
        Me.lblDesignIlluminanceUseDefault.Name = "lblDesignIlluminanceUseDefault"
        Me.lblDesignIlluminanceUseDefault.Size = New System.Drawing.Size(24, 13)
        Me.lblDesignIlluminanceUseDefault.TabIndex = 2
        Me.lblDesignIlluminanceUseDefault.Text = "Lux"
        '
        'nudDesignIlluminance
        '
        Me.nudDesignIlluminance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudDesignIlluminance.DecimalPlaces = 2
        Me.nudDesignIlluminance.IncludeValueName = True
        Me.nudDesignIlluminance.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDesignIlluminance.Location = New System.Drawing.Point(192, 48)
        Me.nudDesignIlluminance.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudDesignIlluminance.Name = "nudDesignIlluminance"
        Me.nudDesignIlluminance.Size = New System.Drawing.Size(80, 20)
        Me.nudDesignIlluminance.TabIndex = 4
        Me.nudDesignIlluminance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDesignIlluminance.UseBlankForOptional = False
        Me.nudDesignIlluminance.ValidationIconPadding = 35
        Me.nudDesignIlluminance.ValidationIcons = True
        Me.nudDesignIlluminance.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDesignIlluminance.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudDesignIlluminance.ValueNameLabel = Nothing
        Me.nudDesignIlluminance.ValueNameRadioButton = Nothing
        Me.nudDesignIlluminance.ValueNameString = ""
        '
        'nudLightOutputRatio
        '
        Me.nudLightOutputRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudLightOutputRatio.DecimalPlaces = 2
        Me.nudLightOutputRatio.IncludeValueName = True
        Me.nudLightOutputRatio.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudLightOutputRatio.Location = New System.Drawing.Point(204, 199)
        Me.nudLightOutputRatio.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudLightOutputRatio.Name = "nudLightOutputRatio"
        Me.nudLightOutputRatio.Size = New System.Drawing.Size(80, 20)
        Me.nudLightOutputRatio.TabIndex = 10
        Me.nudLightOutputRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudLightOutputRatio.UseBlankForOptional = False
        Me.nudLightOutputRatio.ValidationIconPadding = 10
        Me.nudLightOutputRatio.ValidationIcons = True
        Me.nudLightOutputRatio.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLightOutputRatio.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudLightOutputRatio.ValueNameLabel = Nothing
        Me.nudLightOutputRatio.ValueNameRadioButton = Nothing
        Me.nudLightOutputRatio.ValueNameString = "Lighting Chosen but Full Illuminance  Calculation not yet Performed"
        '
        'lblLightOutputRatio
        '
        Me.lblLightOutputRatio.AutoSize = True
        Me.lblLightOutputRatio.Location = New System.Drawing.Point(44, 205)
        Me.lblLightOutputRatio.Name = "lblLightOutputRatio"
        Me.lblLightOutputRatio.Size = New System.Drawing.Size(86, 13)
        Me.lblLightOutputRatio.TabIndex = 9
        Me.lblLightOutputRatio.Text = "Light output ratio"
        '
        'lblLumensWattUnit
        '
        Me.lblLumensWattUnit.AutoSize = True
        Me.lblLumensWattUnit.Location = New System.Drawing.Point(292, 177)
        Me.lblLumensWattUnit.Name = "lblLumensWattUnit"
        Me.lblLumensWattUnit.Size = New System.Drawing.Size(60, 13)
        Me.lblLumensWattUnit.TabIndex = 8
        Me.lblLumensWattUnit.Text = "Lumens/W"
        '
        'lblLightingFullDesignTotalWattageUnit
        '
        Me.lblLightingFullDesignTotalWattageUnit.AutoSize = True
        Me.lblLightingFullDesignTotalWattageUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblLightingFullDesignTotalWattageUnit.Location = New System.Drawing.Point(290, 126)
        Me.lblLightingFullDesignTotalWattageUnit.Name = "lblLightingFullDesignTotalWattageUnit"
        Me.lblLightingFullDesignTotalWattageUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblLightingFullDesignTotalWattageUnit.TabIndex = 4
        Me.lblLightingFullDesignTotalWattageUnit.Text = "W"
        '
        'lblLightingFullDesignTotalWattage
        '
        Me.lblLightingFullDesignTotalWattage.AutoSize = True
        Me.lblLightingFullDesignTotalWattage.Location = New System.Drawing.Point(44, 126)
        Me.lblLightingFullDesignTotalWattage.Name = "lblLightingFullDesignTotalWattage"
        Me.lblLightingFullDesignTotalWattage.Size = New System.Drawing.Size(72, 13)
        Me.lblLightingFullDesignTotalWattage.TabIndex = 2
        Me.lblLightingFullDesignTotalWattage.Text = "Total wattage"
        '
        'lblLightType
        '
        Me.lblLightType.AutoSize = True
        Me.lblLightType.Location = New System.Drawing.Point(44, 256)
        Me.lblLightType.Name = "lblLightType"
        Me.lblLightType.Size = New System.Drawing.Size(153, 13)
        Me.lblLightType.TabIndex = 12
        Me.lblLightType.Text = "Lamp type (Define in any case)"
        '
        'optFullLightingDesign
        '
        Me.optFullLightingDesign.Location = New System.Drawing.Point(28, 98)
        Me.optFullLightingDesign.Name = "optFullLightingDesign"
        Me.optFullLightingDesign.Size = New System.Drawing.Size(176, 18)
        Me.optFullLightingDesign.TabIndex = 1
        Me.optFullLightingDesign.Text = "Full lighting design carried out"
        '
        'cboLightType
        '
        Me.cboLightType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboLightType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLightType.Location = New System.Drawing.Point(204, 252)
        Me.cboLightType.MaxDropDownItems = 25
        Me.cboLightType.Name = "cboLightType"
        Me.cboLightType.Size = New System.Drawing.Size(616, 21)
        Me.cboLightType.TabIndex = 13
        '
        'optLightingUnknown
        '
        Me.optLightingUnknown.Location = New System.Drawing.Point(28, 230)
        Me.optLightingUnknown.Name = "optLightingUnknown"
        Me.optLightingUnknown.Size = New System.Drawing.Size(296, 18)
        Me.optLightingUnknown.TabIndex = 11
        Me.optLightingUnknown.Text = "Lighting Parameters not Available or Unknown"
        '
        'nudActualWattage
        '
        Me.nudActualWattage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudActualWattage.DecimalPlaces = 5
        Me.nudActualWattage.IncludeValueName = True
        Me.nudActualWattage.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudActualWattage.Location = New System.Drawing.Point(204, 122)
        Me.nudActualWattage.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudActualWattage.Name = "nudActualWattage"
        Me.nudActualWattage.Size = New System.Drawing.Size(80, 20)
        Me.nudActualWattage.TabIndex = 3
        Me.nudActualWattage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudActualWattage.UseBlankForOptional = False
        Me.nudActualWattage.ValidationIconPadding = 35
        Me.nudActualWattage.ValidationIcons = True
        Me.nudActualWattage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudActualWattage.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudActualWattage.ValueNameLabel = Me.lblLightingFullDesignTotalWattage
        Me.nudActualWattage.ValueNameRadioButton = Nothing
        Me.nudActualWattage.ValueNameString = "Total wattage (W)"
        '
        'nudBallastEff
        '
        Me.nudBallastEff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBallastEff.DecimalPlaces = 2
        Me.nudBallastEff.IncludeValueName = True
        Me.nudBallastEff.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudBallastEff.Location = New System.Drawing.Point(204, 173)
        Me.nudBallastEff.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudBallastEff.Name = "nudBallastEff"
        Me.nudBallastEff.Size = New System.Drawing.Size(80, 20)
        Me.nudBallastEff.TabIndex = 7
        Me.nudBallastEff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBallastEff.UseBlankForOptional = False
        Me.nudBallastEff.ValidationIconPadding = 70
        Me.nudBallastEff.ValidationIcons = True
        Me.nudBallastEff.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBallastEff.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudBallastEff.ValueNameLabel = Nothing
        Me.nudBallastEff.ValueNameRadioButton = Nothing
        Me.nudBallastEff.ValueNameString = "Lighting Chosen but Full Illuminance  Calculation not yet Performed"
        '
        'lblLumensWatt
        '
        Me.lblLumensWatt.AutoSize = True
        Me.lblLumensWatt.Location = New System.Drawing.Point(44, 177)
        Me.lblLumensWatt.Name = "lblLumensWatt"
        Me.lblLumensWatt.Size = New System.Drawing.Size(134, 13)
        Me.lblLumensWatt.TabIndex = 6
        Me.lblLumensWatt.Text = "Lumens per circuit wattage"
        '
        'optLightingChosen
        '
        Me.optLightingChosen.Location = New System.Drawing.Point(28, 153)
        Me.optLightingChosen.Name = "optLightingChosen"
        Me.optLightingChosen.Size = New System.Drawing.Size(351, 18)
        Me.optLightingChosen.TabIndex = 5
        Me.optLightingChosen.Text = "Lighting chosen but calculation not carried out"
        '
        'tab7LightingControls
        '
        Me.tab7LightingControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab7LightingControls.Controls.Add(Me.grpParasiticPowerOccupancySensing)
        Me.tab7LightingControls.Controls.Add(Me.grpParasiticPower)
        Me.tab7LightingControls.Controls.Add(Me.grpTimeSwitching)
        Me.tab7LightingControls.Controls.Add(Me.grpOccupancy)
        Me.tab7LightingControls.Controls.Add(Me.grpPhotoelectric)
        Me.tab7LightingControls.Controls.Add(Me.grpControls)
        Me.HelpProvider1.SetHelpKeyword(Me.tab7LightingControls, "zones_edit_settings_lighting_cont.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab7LightingControls, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab7LightingControls.Location = New System.Drawing.Point(4, 22)
        Me.tab7LightingControls.Name = "tab7LightingControls"
        Me.HelpProvider1.SetShowHelp(Me.tab7LightingControls, True)
        Me.tab7LightingControls.Size = New System.Drawing.Size(908, 371)
        Me.tab7LightingControls.TabIndex = 1
        Me.tab7LightingControls.Text = "Lighting Controls"
        '
        'grpParasiticPowerOccupancySensing
        '
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.optUseParasiticOccupancySensingDefault)
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.optUseParasiticOccupancySensingManual)
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.nudParasiticPowerOccupancySensing)
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.lblParasiticPowerOccupancySensingUnit)
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.lblParasiticPowerOccupancySensingDefault)
        Me.grpParasiticPowerOccupancySensing.Controls.Add(Me.lblParasiticPowerOccupancySensingDefaultUnit)
        Me.grpParasiticPowerOccupancySensing.Location = New System.Drawing.Point(376, 248)
        Me.grpParasiticPowerOccupancySensing.Name = "grpParasiticPowerOccupancySensing"
        Me.grpParasiticPowerOccupancySensing.Size = New System.Drawing.Size(344, 80)
        Me.grpParasiticPowerOccupancySensing.TabIndex = 5
        Me.grpParasiticPowerOccupancySensing.TabStop = False
        Me.grpParasiticPowerOccupancySensing.Text = "Parasitic Power Settings of the Occupancy Sensing Device"
        '
        'optUseParasiticOccupancySensingDefault
        '
        Me.optUseParasiticOccupancySensingDefault.Location = New System.Drawing.Point(16, 24)
        Me.optUseParasiticOccupancySensingDefault.Name = "optUseParasiticOccupancySensingDefault"
        Me.optUseParasiticOccupancySensingDefault.Size = New System.Drawing.Size(96, 16)
        Me.optUseParasiticOccupancySensingDefault.TabIndex = 0
        Me.optUseParasiticOccupancySensingDefault.TabStop = True
        Me.optUseParasiticOccupancySensingDefault.Text = "Use Default"
        '
        'optUseParasiticOccupancySensingManual
        '
        Me.optUseParasiticOccupancySensingManual.Location = New System.Drawing.Point(16, 48)
        Me.optUseParasiticOccupancySensingManual.Name = "optUseParasiticOccupancySensingManual"
        Me.optUseParasiticOccupancySensingManual.Size = New System.Drawing.Size(112, 16)
        Me.optUseParasiticOccupancySensingManual.TabIndex = 3
        Me.optUseParasiticOccupancySensingManual.TabStop = True
        Me.optUseParasiticOccupancySensingManual.Text = "Enter Manually"
        '
        'nudParasiticPowerOccupancySensing
        '
        Me.nudParasiticPowerOccupancySensing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudParasiticPowerOccupancySensing.DecimalPlaces = 4
        Me.nudParasiticPowerOccupancySensing.IncludeValueName = True
        Me.nudParasiticPowerOccupancySensing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudParasiticPowerOccupancySensing.Location = New System.Drawing.Point(128, 46)
        Me.nudParasiticPowerOccupancySensing.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudParasiticPowerOccupancySensing.Name = "nudParasiticPowerOccupancySensing"
        Me.nudParasiticPowerOccupancySensing.Size = New System.Drawing.Size(80, 20)
        Me.nudParasiticPowerOccupancySensing.TabIndex = 4
        Me.nudParasiticPowerOccupancySensing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudParasiticPowerOccupancySensing.UseBlankForOptional = False
        Me.nudParasiticPowerOccupancySensing.ValidationIconPadding = 45
        Me.nudParasiticPowerOccupancySensing.ValidationIcons = True
        Me.nudParasiticPowerOccupancySensing.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudParasiticPowerOccupancySensing.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudParasiticPowerOccupancySensing.ValueNameLabel = Nothing
        Me.nudParasiticPowerOccupancySensing.ValueNameRadioButton = Nothing
        Me.nudParasiticPowerOccupancySensing.ValueNameString = "Parasitic Power Settings of the Occupancy Sensing Device"
        '
        'lblParasiticPowerOccupancySensingUnit
        '
        Me.lblParasiticPowerOccupancySensingUnit.AutoSize = True
        Me.lblParasiticPowerOccupancySensingUnit.Location = New System.Drawing.Point(216, 48)
        Me.lblParasiticPowerOccupancySensingUnit.Name = "lblParasiticPowerOccupancySensingUnit"
        Me.lblParasiticPowerOccupancySensingUnit.Size = New System.Drawing.Size(34, 13)
        Me.lblParasiticPowerOccupancySensingUnit.TabIndex = 5
        Me.lblParasiticPowerOccupancySensingUnit.Text = "W/m²"
        '
        'lblParasiticPowerOccupancySensingDefault
        '
        Me.lblParasiticPowerOccupancySensingDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblParasiticPowerOccupancySensingDefault.Name = "lblParasiticPowerOccupancySensingDefault"
        Me.lblParasiticPowerOccupancySensingDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblParasiticPowerOccupancySensingDefault.TabIndex = 1
        '
        'lblParasiticPowerOccupancySensingDefaultUnit
        '
        Me.lblParasiticPowerOccupancySensingDefaultUnit.Location = New System.Drawing.Point(216, 24)
        Me.lblParasiticPowerOccupancySensingDefaultUnit.Name = "lblParasiticPowerOccupancySensingDefaultUnit"
        Me.lblParasiticPowerOccupancySensingDefaultUnit.Size = New System.Drawing.Size(32, 16)
        Me.lblParasiticPowerOccupancySensingDefaultUnit.TabIndex = 2
        Me.lblParasiticPowerOccupancySensingDefaultUnit.Text = "W/m²"
        '
        'grpParasiticPower
        '
        Me.grpParasiticPower.Controls.Add(Me.optUseParasiticDefault)
        Me.grpParasiticPower.Controls.Add(Me.optUseParasiticManual)
        Me.grpParasiticPower.Controls.Add(Me.nudParasiticPower)
        Me.grpParasiticPower.Controls.Add(Me.lblParasiticPowerUnit)
        Me.grpParasiticPower.Controls.Add(Me.lblParasiticPowerDefault)
        Me.grpParasiticPower.Controls.Add(Me.lblParasiticPowerDefaultUnit)
        Me.grpParasiticPower.Location = New System.Drawing.Point(16, 248)
        Me.grpParasiticPower.Name = "grpParasiticPower"
        Me.grpParasiticPower.Size = New System.Drawing.Size(344, 80)
        Me.grpParasiticPower.TabIndex = 2
        Me.grpParasiticPower.TabStop = False
        Me.grpParasiticPower.Text = "Parasitic Power Settings of the Photoelectric Device"
        '
        'optUseParasiticDefault
        '
        Me.optUseParasiticDefault.Location = New System.Drawing.Point(16, 24)
        Me.optUseParasiticDefault.Name = "optUseParasiticDefault"
        Me.optUseParasiticDefault.Size = New System.Drawing.Size(96, 16)
        Me.optUseParasiticDefault.TabIndex = 0
        Me.optUseParasiticDefault.TabStop = True
        Me.optUseParasiticDefault.Text = "Use Default"
        '
        'optUseParasiticManual
        '
        Me.optUseParasiticManual.Location = New System.Drawing.Point(16, 48)
        Me.optUseParasiticManual.Name = "optUseParasiticManual"
        Me.optUseParasiticManual.Size = New System.Drawing.Size(112, 16)
        Me.optUseParasiticManual.TabIndex = 3
        Me.optUseParasiticManual.TabStop = True
        Me.optUseParasiticManual.Text = "Enter Manually"
        '
        'nudParasiticPower
        '
        Me.nudParasiticPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudParasiticPower.DecimalPlaces = 4
        Me.nudParasiticPower.IncludeValueName = True
        Me.nudParasiticPower.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudParasiticPower.Location = New System.Drawing.Point(128, 46)
        Me.nudParasiticPower.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudParasiticPower.Name = "nudParasiticPower"
        Me.nudParasiticPower.Size = New System.Drawing.Size(80, 20)
        Me.nudParasiticPower.TabIndex = 4
        Me.nudParasiticPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudParasiticPower.UseBlankForOptional = False
        Me.nudParasiticPower.ValidationIconPadding = 45
        Me.nudParasiticPower.ValidationIcons = True
        Me.nudParasiticPower.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudParasiticPower.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudParasiticPower.ValueNameLabel = Nothing
        Me.nudParasiticPower.ValueNameRadioButton = Nothing
        Me.nudParasiticPower.ValueNameString = "Parasitic Power Settings of the PhotoelectricDevice"
        '
        'lblParasiticPowerUnit
        '
        Me.lblParasiticPowerUnit.AutoSize = True
        Me.lblParasiticPowerUnit.Location = New System.Drawing.Point(216, 48)
        Me.lblParasiticPowerUnit.Name = "lblParasiticPowerUnit"
        Me.lblParasiticPowerUnit.Size = New System.Drawing.Size(34, 13)
        Me.lblParasiticPowerUnit.TabIndex = 5
        Me.lblParasiticPowerUnit.Text = "W/m²"
        '
        'lblParasiticPowerDefault
        '
        Me.lblParasiticPowerDefault.Location = New System.Drawing.Point(136, 24)
        Me.lblParasiticPowerDefault.Name = "lblParasiticPowerDefault"
        Me.lblParasiticPowerDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblParasiticPowerDefault.TabIndex = 1
        '
        'lblParasiticPowerDefaultUnit
        '
        Me.lblParasiticPowerDefaultUnit.Location = New System.Drawing.Point(216, 24)
        Me.lblParasiticPowerDefaultUnit.Name = "lblParasiticPowerDefaultUnit"
        Me.lblParasiticPowerDefaultUnit.Size = New System.Drawing.Size(32, 16)
        Me.lblParasiticPowerDefaultUnit.TabIndex = 2
        Me.lblParasiticPowerDefaultUnit.Text = "W/m²"
        '
        'grpTimeSwitching
        '
        Me.grpTimeSwitching.Controls.Add(Me.optTimeSwitchingNo)
        Me.grpTimeSwitching.Controls.Add(Me.optTimeSwitchingYes)
        Me.grpTimeSwitching.Location = New System.Drawing.Point(16, 171)
        Me.grpTimeSwitching.Name = "grpTimeSwitching"
        Me.grpTimeSwitching.Size = New System.Drawing.Size(344, 71)
        Me.grpTimeSwitching.TabIndex = 1
        Me.grpTimeSwitching.TabStop = False
        Me.grpTimeSwitching.Text = "Time Switching for Display Lighting"
        '
        'optTimeSwitchingNo
        '
        Me.optTimeSwitchingNo.Location = New System.Drawing.Point(92, 29)
        Me.optTimeSwitchingNo.Name = "optTimeSwitchingNo"
        Me.optTimeSwitchingNo.Size = New System.Drawing.Size(108, 16)
        Me.optTimeSwitchingNo.TabIndex = 1
        Me.optTimeSwitchingNo.Text = "No or don't know"
        '
        'optTimeSwitchingYes
        '
        Me.optTimeSwitchingYes.Location = New System.Drawing.Point(16, 29)
        Me.optTimeSwitchingYes.Name = "optTimeSwitchingYes"
        Me.optTimeSwitchingYes.Size = New System.Drawing.Size(64, 16)
        Me.optTimeSwitchingYes.TabIndex = 0
        Me.optTimeSwitchingYes.Text = "Yes"
        '
        'grpOccupancy
        '
        Me.grpOccupancy.Controls.Add(Me.cboOccupancySensingType)
        Me.grpOccupancy.Controls.Add(Me.lblOccupancySensingType)
        Me.grpOccupancy.Location = New System.Drawing.Point(376, 171)
        Me.grpOccupancy.Name = "grpOccupancy"
        Me.grpOccupancy.Size = New System.Drawing.Size(344, 71)
        Me.grpOccupancy.TabIndex = 4
        Me.grpOccupancy.TabStop = False
        Me.grpOccupancy.Text = "Occupancy Sensing"
        '
        'cboOccupancySensingType
        '
        Me.cboOccupancySensingType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboOccupancySensingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOccupancySensingType.Location = New System.Drawing.Point(72, 24)
        Me.cboOccupancySensingType.Name = "cboOccupancySensingType"
        Me.cboOccupancySensingType.Size = New System.Drawing.Size(256, 21)
        Me.cboOccupancySensingType.TabIndex = 1
        '
        'lblOccupancySensingType
        '
        Me.lblOccupancySensingType.AutoSize = True
        Me.lblOccupancySensingType.Location = New System.Drawing.Point(13, 27)
        Me.lblOccupancySensingType.Name = "lblOccupancySensingType"
        Me.lblOccupancySensingType.Size = New System.Drawing.Size(31, 13)
        Me.lblOccupancySensingType.TabIndex = 0
        Me.lblOccupancySensingType.Text = "Type"
        '
        'grpPhotoelectric
        '
        Me.grpPhotoelectric.Controls.Add(Me.optDimming)
        Me.grpPhotoelectric.Controls.Add(Me.optSwitching)
        Me.grpPhotoelectric.Controls.Add(Me.chkDifferentSensor)
        Me.grpPhotoelectric.Controls.Add(Me.cboPhotoelectricType)
        Me.grpPhotoelectric.Controls.Add(Me.lblPhotoelectricType)
        Me.grpPhotoelectric.Location = New System.Drawing.Point(376, 8)
        Me.grpPhotoelectric.Name = "grpPhotoelectric"
        Me.grpPhotoelectric.Size = New System.Drawing.Size(344, 157)
        Me.grpPhotoelectric.TabIndex = 3
        Me.grpPhotoelectric.TabStop = False
        Me.grpPhotoelectric.Text = "Photoelectric Settings"
        '
        'optDimming
        '
        Me.optDimming.Location = New System.Drawing.Point(24, 78)
        Me.optDimming.Name = "optDimming"
        Me.optDimming.Size = New System.Drawing.Size(72, 24)
        Me.optDimming.TabIndex = 1
        Me.optDimming.TabStop = True
        Me.optDimming.Text = "Dimming"
        '
        'optSwitching
        '
        Me.optSwitching.Location = New System.Drawing.Point(24, 39)
        Me.optSwitching.Name = "optSwitching"
        Me.optSwitching.Size = New System.Drawing.Size(80, 24)
        Me.optSwitching.TabIndex = 0
        Me.optSwitching.TabStop = True
        Me.optSwitching.Text = "Switching"
        '
        'chkDifferentSensor
        '
        Me.chkDifferentSensor.Location = New System.Drawing.Point(128, 24)
        Me.chkDifferentSensor.Name = "chkDifferentSensor"
        Me.chkDifferentSensor.Size = New System.Drawing.Size(196, 78)
        Me.chkDifferentSensor.TabIndex = 2
        Me.chkDifferentSensor.Text = "Check this to indicate that there is a different sensor to control the back half " & _
            "of the zone"
        '
        'cboPhotoelectricType
        '
        Me.cboPhotoelectricType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPhotoelectricType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPhotoelectricType.Items.AddRange(New Object() {"Stand alone sensors", "Addressable systems"})
        Me.cboPhotoelectricType.Location = New System.Drawing.Point(72, 121)
        Me.cboPhotoelectricType.Name = "cboPhotoelectricType"
        Me.cboPhotoelectricType.Size = New System.Drawing.Size(256, 21)
        Me.cboPhotoelectricType.TabIndex = 4
        '
        'lblPhotoelectricType
        '
        Me.lblPhotoelectricType.AutoSize = True
        Me.lblPhotoelectricType.Location = New System.Drawing.Point(24, 123)
        Me.lblPhotoelectricType.Name = "lblPhotoelectricType"
        Me.lblPhotoelectricType.Size = New System.Drawing.Size(31, 13)
        Me.lblPhotoelectricType.TabIndex = 3
        Me.lblPhotoelectricType.Text = "Type"
        '
        'grpControls
        '
        Me.grpControls.Controls.Add(Me.chkConstantIlluminanceControl)
        Me.grpControls.Controls.Add(Me.grpAutomaticDaylightZoning)
        Me.grpControls.Controls.Add(Me.chkLocalManualSwitching)
        Me.grpControls.Controls.Add(Me.chkPhotoelectric)
        Me.grpControls.Location = New System.Drawing.Point(16, 8)
        Me.grpControls.Name = "grpControls"
        Me.grpControls.Size = New System.Drawing.Size(344, 157)
        Me.grpControls.TabIndex = 0
        Me.grpControls.TabStop = False
        Me.grpControls.Text = "Controls"
        '
        'chkConstantIlluminanceControl
        '
        Me.chkConstantIlluminanceControl.AutoSize = True
        Me.chkConstantIlluminanceControl.Location = New System.Drawing.Point(16, 69)
        Me.chkConstantIlluminanceControl.Name = "chkConstantIlluminanceControl"
        Me.chkConstantIlluminanceControl.Size = New System.Drawing.Size(158, 17)
        Me.chkConstantIlluminanceControl.TabIndex = 2
        Me.chkConstantIlluminanceControl.Text = "Constant illuminance control"
        Me.chkConstantIlluminanceControl.UseVisualStyleBackColor = True
        '
        'grpAutomaticDaylightZoning
        '
        Me.grpAutomaticDaylightZoning.Controls.Add(Me.optAutomaticDaylightZoningNO)
        Me.grpAutomaticDaylightZoning.Controls.Add(Me.optAutomaticDaylightZoningYES)
        Me.grpAutomaticDaylightZoning.Controls.Add(Me.nudAutomaticDaylightZoningNoPercentage)
        Me.grpAutomaticDaylightZoning.Location = New System.Drawing.Point(16, 88)
        Me.grpAutomaticDaylightZoning.Name = "grpAutomaticDaylightZoning"
        Me.grpAutomaticDaylightZoning.Size = New System.Drawing.Size(304, 63)
        Me.grpAutomaticDaylightZoning.TabIndex = 3
        Me.grpAutomaticDaylightZoning.TabStop = False
        Me.grpAutomaticDaylightZoning.Text = "Automatic daylight zoning for light controls?"
        '
        'optAutomaticDaylightZoningNO
        '
        Me.optAutomaticDaylightZoningNO.Location = New System.Drawing.Point(6, 38)
        Me.optAutomaticDaylightZoningNO.Name = "optAutomaticDaylightZoningNO"
        Me.optAutomaticDaylightZoningNO.Size = New System.Drawing.Size(192, 16)
        Me.optAutomaticDaylightZoningNO.TabIndex = 1
        Me.optAutomaticDaylightZoningNO.TabStop = True
        Me.optAutomaticDaylightZoningNO.Text = "No, percentage area controlled is:"
        '
        'optAutomaticDaylightZoningYES
        '
        Me.optAutomaticDaylightZoningYES.Location = New System.Drawing.Point(8, 16)
        Me.optAutomaticDaylightZoningYES.Name = "optAutomaticDaylightZoningYES"
        Me.optAutomaticDaylightZoningYES.Size = New System.Drawing.Size(208, 16)
        Me.optAutomaticDaylightZoningYES.TabIndex = 0
        Me.optAutomaticDaylightZoningYES.TabStop = True
        Me.optAutomaticDaylightZoningYES.Text = "Yes, zones are subdivided if needed."
        '
        'nudAutomaticDaylightZoningNoPercentage
        '
        Me.nudAutomaticDaylightZoningNoPercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAutomaticDaylightZoningNoPercentage.IncludeValueName = True
        Me.nudAutomaticDaylightZoningNoPercentage.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAutomaticDaylightZoningNoPercentage.Location = New System.Drawing.Point(206, 36)
        Me.nudAutomaticDaylightZoningNoPercentage.Name = "nudAutomaticDaylightZoningNoPercentage"
        Me.nudAutomaticDaylightZoningNoPercentage.Size = New System.Drawing.Size(64, 20)
        Me.nudAutomaticDaylightZoningNoPercentage.TabIndex = 2
        Me.nudAutomaticDaylightZoningNoPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAutomaticDaylightZoningNoPercentage.UseBlankForOptional = False
        Me.nudAutomaticDaylightZoningNoPercentage.ValidationIconPadding = 6
        Me.nudAutomaticDaylightZoningNoPercentage.ValidationIcons = True
        Me.nudAutomaticDaylightZoningNoPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAutomaticDaylightZoningNoPercentage.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudAutomaticDaylightZoningNoPercentage.ValueNameLabel = Nothing
        Me.nudAutomaticDaylightZoningNoPercentage.ValueNameRadioButton = Nothing
        Me.nudAutomaticDaylightZoningNoPercentage.ValueNameString = "Percentage of controlled area"
        '
        'chkLocalManualSwitching
        '
        Me.chkLocalManualSwitching.Location = New System.Drawing.Point(16, 16)
        Me.chkLocalManualSwitching.Name = "chkLocalManualSwitching"
        Me.chkLocalManualSwitching.Size = New System.Drawing.Size(144, 24)
        Me.chkLocalManualSwitching.TabIndex = 0
        Me.chkLocalManualSwitching.Text = "Local Manual Switching"
        '
        'chkPhotoelectric
        '
        Me.chkPhotoelectric.Location = New System.Drawing.Point(16, 41)
        Me.chkPhotoelectric.Name = "chkPhotoelectric"
        Me.chkPhotoelectric.Size = New System.Drawing.Size(96, 22)
        Me.chkPhotoelectric.TabIndex = 1
        Me.chkPhotoelectric.Text = "Photoelectric"
        '
        'tabPageTSC
        '
        Me.tabPageTSC.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageTSC.Controls.Add(Me.ctlZoneTSCData)
        Me.tabPageTSC.Location = New System.Drawing.Point(4, 22)
        Me.tabPageTSC.Name = "tabPageTSC"
        Me.tabPageTSC.Size = New System.Drawing.Size(908, 371)
        Me.tabPageTSC.TabIndex = 9
        Me.tabPageTSC.Text = "Solar Collectors"
        '
        'ctlZoneTSCData
        '
        Me.ctlZoneTSCData.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlZoneTSCData.Location = New System.Drawing.Point(8, 8)
        Me.ctlZoneTSCData.Name = "ctlZoneTSCData"
        Me.ctlZoneTSCData.Size = New System.Drawing.Size(888, 336)
        Me.ctlZoneTSCData.TabIndex = 0
        '
        'tab0SurfacesSameSpace
        '
        Me.tab0SurfacesSameSpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab0SurfacesSameSpace.Controls.Add(Me.ctlZoneSurfacesSameSpace)
        Me.tab0SurfacesSameSpace.Location = New System.Drawing.Point(4, 22)
        Me.tab0SurfacesSameSpace.Name = "tab0SurfacesSameSpace"
        Me.tab0SurfacesSameSpace.Size = New System.Drawing.Size(908, 371)
        Me.tab0SurfacesSameSpace.TabIndex = 8
        Me.tab0SurfacesSameSpace.Text = "Surfaces inside this zone"
        '
        'ctlZoneSurfacesSameSpace
        '
        Me.ctlZoneSurfacesSameSpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlZoneSurfacesSameSpace.Location = New System.Drawing.Point(8, 8)
        Me.ctlZoneSurfacesSameSpace.Name = "ctlZoneSurfacesSameSpace"
        Me.ctlZoneSurfacesSameSpace.Size = New System.Drawing.Size(888, 336)
        Me.ctlZoneSurfacesSameSpace.TabIndex = 0
        '
        'tabPageTUHeatRecovery
        '
        Me.tabPageTUHeatRecovery.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageTUHeatRecovery.Controls.Add(Me.grpNightCoolingSFP)
        Me.tabPageTUHeatRecovery.Controls.Add(Me.grpNightCooling)
        Me.tabPageTUHeatRecovery.Controls.Add(Me.grpVentilation)
        Me.tabPageTUHeatRecovery.Controls.Add(Me.grpSFP_TU)
        Me.tabPageTUHeatRecovery.Location = New System.Drawing.Point(4, 22)
        Me.tabPageTUHeatRecovery.Name = "tabPageTUHeatRecovery"
        Me.tabPageTUHeatRecovery.Size = New System.Drawing.Size(908, 371)
        Me.tabPageTUHeatRecovery.TabIndex = 10
        Me.tabPageTUHeatRecovery.Text = "TU & Heat Recovery"
        '
        'grpNightCoolingSFP
        '
        Me.grpNightCoolingSFP.Controls.Add(Me.lblNightCoolingSFPDefault)
        Me.grpNightCoolingSFP.Controls.Add(Me.lblNightCoolingSFPDefaultUnit)
        Me.grpNightCoolingSFP.Controls.Add(Me.lblNightCoolingSFPEnterManuallyUnit)
        Me.grpNightCoolingSFP.Controls.Add(Me.nudNightCoolingSFP)
        Me.grpNightCoolingSFP.Controls.Add(Me.optNightCoolingSFPEnterManually)
        Me.grpNightCoolingSFP.Controls.Add(Me.optNightCoolingSFPUseDefault)
        Me.grpNightCoolingSFP.Location = New System.Drawing.Point(424, 128)
        Me.grpNightCoolingSFP.Name = "grpNightCoolingSFP"
        Me.grpNightCoolingSFP.Size = New System.Drawing.Size(416, 112)
        Me.grpNightCoolingSFP.TabIndex = 3
        Me.grpNightCoolingSFP.TabStop = False
        Me.grpNightCoolingSFP.Text = "Do you know the Night Cooling (NC) unit Specific Fan Power?"
        '
        'lblNightCoolingSFPDefault
        '
        Me.lblNightCoolingSFPDefault.Location = New System.Drawing.Point(200, 40)
        Me.lblNightCoolingSFPDefault.Name = "lblNightCoolingSFPDefault"
        Me.lblNightCoolingSFPDefault.Size = New System.Drawing.Size(64, 16)
        Me.lblNightCoolingSFPDefault.TabIndex = 1
        Me.lblNightCoolingSFPDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNightCoolingSFPDefaultUnit
        '
        Me.lblNightCoolingSFPDefaultUnit.Location = New System.Drawing.Point(272, 40)
        Me.lblNightCoolingSFPDefaultUnit.Name = "lblNightCoolingSFPDefaultUnit"
        Me.lblNightCoolingSFPDefaultUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblNightCoolingSFPDefaultUnit.TabIndex = 2
        Me.lblNightCoolingSFPDefaultUnit.Text = "W/l/s"
        Me.lblNightCoolingSFPDefaultUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNightCoolingSFPEnterManuallyUnit
        '
        Me.lblNightCoolingSFPEnterManuallyUnit.AutoSize = True
        Me.lblNightCoolingSFPEnterManuallyUnit.Location = New System.Drawing.Point(272, 72)
        Me.lblNightCoolingSFPEnterManuallyUnit.Name = "lblNightCoolingSFPEnterManuallyUnit"
        Me.lblNightCoolingSFPEnterManuallyUnit.Size = New System.Drawing.Size(35, 13)
        Me.lblNightCoolingSFPEnterManuallyUnit.TabIndex = 5
        Me.lblNightCoolingSFPEnterManuallyUnit.Text = "W/l/s"
        Me.lblNightCoolingSFPEnterManuallyUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudNightCoolingSFP
        '
        Me.nudNightCoolingSFP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudNightCoolingSFP.DecimalPlaces = 2
        Me.nudNightCoolingSFP.IncludeValueName = True
        Me.nudNightCoolingSFP.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudNightCoolingSFP.Location = New System.Drawing.Point(200, 70)
        Me.nudNightCoolingSFP.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudNightCoolingSFP.Name = "nudNightCoolingSFP"
        Me.nudNightCoolingSFP.Size = New System.Drawing.Size(64, 20)
        Me.nudNightCoolingSFP.TabIndex = 4
        Me.nudNightCoolingSFP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNightCoolingSFP.UseBlankForOptional = False
        Me.nudNightCoolingSFP.ValidationIconPadding = 40
        Me.nudNightCoolingSFP.ValidationIcons = True
        Me.nudNightCoolingSFP.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudNightCoolingSFP.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudNightCoolingSFP.ValueNameLabel = Nothing
        Me.nudNightCoolingSFP.ValueNameRadioButton = Nothing
        Me.nudNightCoolingSFP.ValueNameString = "Supply Specific Fan Power manually"
        '
        'optNightCoolingSFPEnterManually
        '
        Me.optNightCoolingSFPEnterManually.Location = New System.Drawing.Point(16, 72)
        Me.optNightCoolingSFPEnterManually.Name = "optNightCoolingSFPEnterManually"
        Me.optNightCoolingSFPEnterManually.Size = New System.Drawing.Size(160, 16)
        Me.optNightCoolingSFPEnterManually.TabIndex = 3
        Me.optNightCoolingSFPEnterManually.Text = "Yes, SFP for the system is:"
        '
        'optNightCoolingSFPUseDefault
        '
        Me.optNightCoolingSFPUseDefault.Location = New System.Drawing.Point(16, 40)
        Me.optNightCoolingSFPUseDefault.Name = "optNightCoolingSFPUseDefault"
        Me.optNightCoolingSFPUseDefault.Size = New System.Drawing.Size(168, 16)
        Me.optNightCoolingSFPUseDefault.TabIndex = 0
        Me.optNightCoolingSFPUseDefault.Text = "No, use the default"
        '
        'grpNightCooling
        '
        Me.grpNightCooling.Controls.Add(Me.lblNightCoolingMaxFlowRateUnit)
        Me.grpNightCooling.Controls.Add(Me.nudNightCoolingMaxFlowRate)
        Me.grpNightCooling.Controls.Add(Me.lblNightCoolingMaxFlowRate)
        Me.grpNightCooling.Controls.Add(Me.lblNightCoolingMaxHoursUnit)
        Me.grpNightCooling.Controls.Add(Me.nudNightCoolingMaxHours)
        Me.grpNightCooling.Controls.Add(Me.lblNightCoolingMaxHours)
        Me.grpNightCooling.Controls.Add(Me.chkNightCooling)
        Me.grpNightCooling.Location = New System.Drawing.Point(8, 128)
        Me.grpNightCooling.Name = "grpNightCooling"
        Me.grpNightCooling.Size = New System.Drawing.Size(408, 112)
        Me.grpNightCooling.TabIndex = 1
        Me.grpNightCooling.TabStop = False
        Me.grpNightCooling.Text = "Night cooling (NC)"
        '
        'lblNightCoolingMaxFlowRateUnit
        '
        Me.lblNightCoolingMaxFlowRateUnit.AutoSize = True
        Me.lblNightCoolingMaxFlowRateUnit.Location = New System.Drawing.Point(240, 74)
        Me.lblNightCoolingMaxFlowRateUnit.Name = "lblNightCoolingMaxFlowRateUnit"
        Me.lblNightCoolingMaxFlowRateUnit.Size = New System.Drawing.Size(38, 13)
        Me.lblNightCoolingMaxFlowRateUnit.TabIndex = 6
        Me.lblNightCoolingMaxFlowRateUnit.Text = "l/s/m2"
        '
        'nudNightCoolingMaxFlowRate
        '
        Me.nudNightCoolingMaxFlowRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudNightCoolingMaxFlowRate.DecimalPlaces = 2
        Me.nudNightCoolingMaxFlowRate.IncludeValueName = True
        Me.nudNightCoolingMaxFlowRate.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudNightCoolingMaxFlowRate.Location = New System.Drawing.Point(172, 72)
        Me.nudNightCoolingMaxFlowRate.Maximum = New Decimal(New Integer() {774, 0, 0, 0})
        Me.nudNightCoolingMaxFlowRate.Name = "nudNightCoolingMaxFlowRate"
        Me.nudNightCoolingMaxFlowRate.Size = New System.Drawing.Size(64, 20)
        Me.nudNightCoolingMaxFlowRate.TabIndex = 5
        Me.nudNightCoolingMaxFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNightCoolingMaxFlowRate.UseBlankForOptional = False
        Me.nudNightCoolingMaxFlowRate.ValidationIconPadding = 70
        Me.nudNightCoolingMaxFlowRate.ValidationIcons = True
        Me.nudNightCoolingMaxFlowRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudNightCoolingMaxFlowRate.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudNightCoolingMaxFlowRate.ValueNameLabel = Me.lblNightCoolingMaxFlowRate
        Me.nudNightCoolingMaxFlowRate.ValueNameRadioButton = Nothing
        Me.nudNightCoolingMaxFlowRate.ValueNameString = ""
        '
        'lblNightCoolingMaxFlowRate
        '
        Me.lblNightCoolingMaxFlowRate.AutoSize = True
        Me.lblNightCoolingMaxFlowRate.Location = New System.Drawing.Point(16, 74)
        Me.lblNightCoolingMaxFlowRate.Name = "lblNightCoolingMaxFlowRate"
        Me.lblNightCoolingMaxFlowRate.Size = New System.Drawing.Size(152, 13)
        Me.lblNightCoolingMaxFlowRate.TabIndex = 4
        Me.lblNightCoolingMaxFlowRate.Text = "Max flow rate during NC hours "
        '
        'lblNightCoolingMaxHoursUnit
        '
        Me.lblNightCoolingMaxHoursUnit.AutoSize = True
        Me.lblNightCoolingMaxHoursUnit.Location = New System.Drawing.Point(240, 48)
        Me.lblNightCoolingMaxHoursUnit.Name = "lblNightCoolingMaxHoursUnit"
        Me.lblNightCoolingMaxHoursUnit.Size = New System.Drawing.Size(67, 13)
        Me.lblNightCoolingMaxHoursUnit.TabIndex = 3
        Me.lblNightCoolingMaxHoursUnit.Text = "hours/month"
        '
        'nudNightCoolingMaxHours
        '
        Me.nudNightCoolingMaxHours.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudNightCoolingMaxHours.DecimalPlaces = 2
        Me.nudNightCoolingMaxHours.IncludeValueName = True
        Me.nudNightCoolingMaxHours.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudNightCoolingMaxHours.Location = New System.Drawing.Point(172, 46)
        Me.nudNightCoolingMaxHours.Maximum = New Decimal(New Integer() {774, 0, 0, 0})
        Me.nudNightCoolingMaxHours.Name = "nudNightCoolingMaxHours"
        Me.nudNightCoolingMaxHours.Size = New System.Drawing.Size(64, 20)
        Me.nudNightCoolingMaxHours.TabIndex = 2
        Me.nudNightCoolingMaxHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNightCoolingMaxHours.UseBlankForOptional = False
        Me.nudNightCoolingMaxHours.ValidationIconPadding = 70
        Me.nudNightCoolingMaxHours.ValidationIcons = True
        Me.nudNightCoolingMaxHours.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudNightCoolingMaxHours.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudNightCoolingMaxHours.ValueNameLabel = Me.lblNightCoolingMaxHours
        Me.nudNightCoolingMaxHours.ValueNameRadioButton = Nothing
        Me.nudNightCoolingMaxHours.ValueNameString = ""
        '
        'lblNightCoolingMaxHours
        '
        Me.lblNightCoolingMaxHours.AutoSize = True
        Me.lblNightCoolingMaxHours.Location = New System.Drawing.Point(16, 48)
        Me.lblNightCoolingMaxHours.Name = "lblNightCoolingMaxHours"
        Me.lblNightCoolingMaxHours.Size = New System.Drawing.Size(139, 13)
        Me.lblNightCoolingMaxHours.TabIndex = 1
        Me.lblNightCoolingMaxHours.Text = "Max. hours of NC per month"
        '
        'chkNightCooling
        '
        Me.chkNightCooling.Location = New System.Drawing.Point(16, 24)
        Me.chkNightCooling.Name = "chkNightCooling"
        Me.chkNightCooling.Size = New System.Drawing.Size(376, 16)
        Me.chkNightCooling.TabIndex = 0
        Me.chkNightCooling.Text = "Tick if the zone is provided with Night Cooling (NC)"
        '
        'grpVentilation
        '
        Me.grpVentilation.Controls.Add(Me.chkHeatrecoveryVariableEfficiency)
        Me.grpVentilation.Controls.Add(Me.cboHeatRecovery)
        Me.grpVentilation.Controls.Add(Me.lblHeatRecovery)
        Me.grpVentilation.Controls.Add(Me.lblHeatRecoverySEFF_Default)
        Me.grpVentilation.Controls.Add(Me.optHeatRecoverySEFF_EnterManually)
        Me.grpVentilation.Controls.Add(Me.optHeatRecoverySEFF_UseDefault)
        Me.grpVentilation.Controls.Add(Me.nudHeatRecoverySEFF_UserInput)
        Me.grpVentilation.Location = New System.Drawing.Point(8, 8)
        Me.grpVentilation.Name = "grpVentilation"
        Me.grpVentilation.Size = New System.Drawing.Size(408, 112)
        Me.grpVentilation.TabIndex = 0
        Me.grpVentilation.TabStop = False
        Me.grpVentilation.Text = "Ventilation - Heat Recovery"
        '
        'chkHeatrecoveryVariableEfficiency
        '
        Me.chkHeatrecoveryVariableEfficiency.Location = New System.Drawing.Point(16, 40)
        Me.chkHeatrecoveryVariableEfficiency.Name = "chkHeatrecoveryVariableEfficiency"
        Me.chkHeatrecoveryVariableEfficiency.Size = New System.Drawing.Size(224, 16)
        Me.chkHeatrecoveryVariableEfficiency.TabIndex = 2
        Me.chkHeatrecoveryVariableEfficiency.Text = "Tick if variable heat recovery efficiency"
        '
        'cboHeatRecovery
        '
        Me.cboHeatRecovery.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHeatRecovery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatRecovery.Enabled = False
        Me.cboHeatRecovery.Location = New System.Drawing.Point(128, 16)
        Me.cboHeatRecovery.Name = "cboHeatRecovery"
        Me.cboHeatRecovery.Size = New System.Drawing.Size(248, 21)
        Me.cboHeatRecovery.TabIndex = 1
        '
        'lblHeatRecovery
        '
        Me.lblHeatRecovery.AutoSize = True
        Me.lblHeatRecovery.Location = New System.Drawing.Point(16, 18)
        Me.lblHeatRecovery.Name = "lblHeatRecovery"
        Me.lblHeatRecovery.Size = New System.Drawing.Size(79, 13)
        Me.lblHeatRecovery.TabIndex = 0
        Me.lblHeatRecovery.Text = "Heat Recovery"
        Me.lblHeatRecovery.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeatRecoverySEFF_Default
        '
        Me.lblHeatRecoverySEFF_Default.Location = New System.Drawing.Point(232, 64)
        Me.lblHeatRecoverySEFF_Default.Name = "lblHeatRecoverySEFF_Default"
        Me.lblHeatRecoverySEFF_Default.Size = New System.Drawing.Size(56, 16)
        Me.lblHeatRecoverySEFF_Default.TabIndex = 4
        '
        'optHeatRecoverySEFF_EnterManually
        '
        Me.optHeatRecoverySEFF_EnterManually.Location = New System.Drawing.Point(16, 88)
        Me.optHeatRecoverySEFF_EnterManually.Name = "optHeatRecoverySEFF_EnterManually"
        Me.optHeatRecoverySEFF_EnterManually.Size = New System.Drawing.Size(200, 16)
        Me.optHeatRecoverySEFF_EnterManually.TabIndex = 5
        Me.optHeatRecoverySEFF_EnterManually.TabStop = True
        Me.optHeatRecoverySEFF_EnterManually.Text = "Enter Seasonal Efficiency Manually"
        '
        'optHeatRecoverySEFF_UseDefault
        '
        Me.optHeatRecoverySEFF_UseDefault.Location = New System.Drawing.Point(16, 64)
        Me.optHeatRecoverySEFF_UseDefault.Name = "optHeatRecoverySEFF_UseDefault"
        Me.optHeatRecoverySEFF_UseDefault.Size = New System.Drawing.Size(184, 16)
        Me.optHeatRecoverySEFF_UseDefault.TabIndex = 3
        Me.optHeatRecoverySEFF_UseDefault.TabStop = True
        Me.optHeatRecoverySEFF_UseDefault.Text = "Use Default Seasonal Efficiency"
        '
        'nudHeatRecoverySEFF_UserInput
        '
        Me.nudHeatRecoverySEFF_UserInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatRecoverySEFF_UserInput.DecimalPlaces = 2
        Me.nudHeatRecoverySEFF_UserInput.IncludeValueName = True
        Me.nudHeatRecoverySEFF_UserInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeatRecoverySEFF_UserInput.Location = New System.Drawing.Point(224, 80)
        Me.nudHeatRecoverySEFF_UserInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHeatRecoverySEFF_UserInput.Name = "nudHeatRecoverySEFF_UserInput"
        Me.nudHeatRecoverySEFF_UserInput.Size = New System.Drawing.Size(64, 20)
        Me.nudHeatRecoverySEFF_UserInput.TabIndex = 6
        Me.nudHeatRecoverySEFF_UserInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatRecoverySEFF_UserInput.UseBlankForOptional = False
        Me.nudHeatRecoverySEFF_UserInput.ValidationIconPadding = 6
        Me.nudHeatRecoverySEFF_UserInput.ValidationIcons = True
        Me.nudHeatRecoverySEFF_UserInput.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeatRecoverySEFF_UserInput.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeatRecoverySEFF_UserInput.ValueNameLabel = Nothing
        Me.nudHeatRecoverySEFF_UserInput.ValueNameRadioButton = Nothing
        Me.nudHeatRecoverySEFF_UserInput.ValueNameString = "Seasonal Efficiency"
        '
        'grpSFP_TU
        '
        Me.grpSFP_TU.Controls.Add(Me.lblSFP_TU_Default)
        Me.grpSFP_TU.Controls.Add(Me.lblSFP_TU_Default_Unit)
        Me.grpSFP_TU.Controls.Add(Me.lblSFP_TU_Unit)
        Me.grpSFP_TU.Controls.Add(Me.nudSFP_TU)
        Me.grpSFP_TU.Controls.Add(Me.optSFP_TU_EnterManually)
        Me.grpSFP_TU.Controls.Add(Me.optSFP_TU_UseDefault)
        Me.grpSFP_TU.Location = New System.Drawing.Point(424, 8)
        Me.grpSFP_TU.Name = "grpSFP_TU"
        Me.grpSFP_TU.Size = New System.Drawing.Size(416, 112)
        Me.grpSFP_TU.TabIndex = 2
        Me.grpSFP_TU.TabStop = False
        Me.grpSFP_TU.Text = "Do you know the terminal unit Specific Fan Power?"
        '
        'lblSFP_TU_Default
        '
        Me.lblSFP_TU_Default.Location = New System.Drawing.Point(200, 40)
        Me.lblSFP_TU_Default.Name = "lblSFP_TU_Default"
        Me.lblSFP_TU_Default.Size = New System.Drawing.Size(64, 16)
        Me.lblSFP_TU_Default.TabIndex = 1
        Me.lblSFP_TU_Default.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSFP_TU_Default_Unit
        '
        Me.lblSFP_TU_Default_Unit.Location = New System.Drawing.Point(272, 40)
        Me.lblSFP_TU_Default_Unit.Name = "lblSFP_TU_Default_Unit"
        Me.lblSFP_TU_Default_Unit.Size = New System.Drawing.Size(56, 16)
        Me.lblSFP_TU_Default_Unit.TabIndex = 2
        Me.lblSFP_TU_Default_Unit.Text = "W/l/s"
        Me.lblSFP_TU_Default_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSFP_TU_Unit
        '
        Me.lblSFP_TU_Unit.AutoSize = True
        Me.lblSFP_TU_Unit.Location = New System.Drawing.Point(272, 72)
        Me.lblSFP_TU_Unit.Name = "lblSFP_TU_Unit"
        Me.lblSFP_TU_Unit.Size = New System.Drawing.Size(35, 13)
        Me.lblSFP_TU_Unit.TabIndex = 5
        Me.lblSFP_TU_Unit.Text = "W/l/s"
        Me.lblSFP_TU_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudSFP_TU
        '
        Me.nudSFP_TU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSFP_TU.DecimalPlaces = 2
        Me.nudSFP_TU.IncludeValueName = True
        Me.nudSFP_TU.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSFP_TU.Location = New System.Drawing.Point(200, 70)
        Me.nudSFP_TU.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSFP_TU.Name = "nudSFP_TU"
        Me.nudSFP_TU.Size = New System.Drawing.Size(64, 20)
        Me.nudSFP_TU.TabIndex = 4
        Me.nudSFP_TU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSFP_TU.UseBlankForOptional = False
        Me.nudSFP_TU.ValidationIconPadding = 40
        Me.nudSFP_TU.ValidationIcons = True
        Me.nudSFP_TU.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSFP_TU.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudSFP_TU.ValueNameLabel = Nothing
        Me.nudSFP_TU.ValueNameRadioButton = Nothing
        Me.nudSFP_TU.ValueNameString = "Supply Specific Fan Power manually"
        '
        'optSFP_TU_EnterManually
        '
        Me.optSFP_TU_EnterManually.Location = New System.Drawing.Point(16, 72)
        Me.optSFP_TU_EnterManually.Name = "optSFP_TU_EnterManually"
        Me.optSFP_TU_EnterManually.Size = New System.Drawing.Size(160, 16)
        Me.optSFP_TU_EnterManually.TabIndex = 3
        Me.optSFP_TU_EnterManually.Text = "Yes, SFP for the system is:"
        '
        'optSFP_TU_UseDefault
        '
        Me.optSFP_TU_UseDefault.Location = New System.Drawing.Point(16, 40)
        Me.optSFP_TU_UseDefault.Name = "optSFP_TU_UseDefault"
        Me.optSFP_TU_UseDefault.Size = New System.Drawing.Size(168, 16)
        Me.optSFP_TU_UseDefault.TabIndex = 0
        Me.optSFP_TU_UseDefault.Text = "No, use the default"
        '
        'tab9NonMCCladdingThermalBridges
        '
        Me.tab9NonMCCladdingThermalBridges.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab9NonMCCladdingThermalBridges.Controls.Add(Me.GridNonMCThermalBridges)
        Me.HelpProvider1.SetHelpKeyword(Me.tab9NonMCCladdingThermalBridges, "zones_edit_settings_thermal_non.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab9NonMCCladdingThermalBridges, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab9NonMCCladdingThermalBridges.Location = New System.Drawing.Point(4, 22)
        Me.tab9NonMCCladdingThermalBridges.Name = "tab9NonMCCladdingThermalBridges"
        Me.HelpProvider1.SetShowHelp(Me.tab9NonMCCladdingThermalBridges, True)
        Me.tab9NonMCCladdingThermalBridges.Size = New System.Drawing.Size(908, 371)
        Me.tab9NonMCCladdingThermalBridges.TabIndex = 1
        Me.tab9NonMCCladdingThermalBridges.Text = "Thermal Bridges - Non Metal Cladding"
        '
        'GridNonMCThermalBridges
        '
        Me.GridNonMCThermalBridges.CheckedImage = CType(resources.GetObject("GridNonMCThermalBridges.CheckedImage"), System.Drawing.Bitmap)
        Me.GridNonMCThermalBridges.Location = New System.Drawing.Point(16, 16)
        Me.GridNonMCThermalBridges.Name = "GridNonMCThermalBridges"
        Me.GridNonMCThermalBridges.Size = New System.Drawing.Size(512, 216)
        Me.GridNonMCThermalBridges.TabIndex = 86
        Me.GridNonMCThermalBridges.UncheckedImage = CType(resources.GetObject("GridNonMCThermalBridges.UncheckedImage"), System.Drawing.Bitmap)
        '
        'tab8MCCladdingThermalBridges
        '
        Me.tab8MCCladdingThermalBridges.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab8MCCladdingThermalBridges.Controls.Add(Me.GridMCThermalBridges)
        Me.HelpProvider1.SetHelpKeyword(Me.tab8MCCladdingThermalBridges, "zones_edit_settings_thermal_metal.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab8MCCladdingThermalBridges, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab8MCCladdingThermalBridges.Location = New System.Drawing.Point(4, 22)
        Me.tab8MCCladdingThermalBridges.Name = "tab8MCCladdingThermalBridges"
        Me.HelpProvider1.SetShowHelp(Me.tab8MCCladdingThermalBridges, True)
        Me.tab8MCCladdingThermalBridges.Size = New System.Drawing.Size(908, 371)
        Me.tab8MCCladdingThermalBridges.TabIndex = 2
        Me.tab8MCCladdingThermalBridges.Text = "Thermal Bridges - Metal Cladding "
        '
        'GridMCThermalBridges
        '
        Me.GridMCThermalBridges.CheckedImage = CType(resources.GetObject("GridMCThermalBridges.CheckedImage"), System.Drawing.Bitmap)
        Me.GridMCThermalBridges.Location = New System.Drawing.Point(16, 16)
        Me.GridMCThermalBridges.Name = "GridMCThermalBridges"
        Me.GridMCThermalBridges.Size = New System.Drawing.Size(512, 216)
        Me.GridMCThermalBridges.TabIndex = 85
        Me.GridMCThermalBridges.UncheckedImage = CType(resources.GetObject("GridMCThermalBridges.UncheckedImage"), System.Drawing.Bitmap)
        '
        'tab2HVACSettings
        '
        Me.tab2HVACSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab2HVACSettings.Controls.Add(Me.chkHVACUseHVACForThisZone)
        Me.tab2HVACSettings.Controls.Add(Me.chkHVACUseDefault)
        Me.tab2HVACSettings.Controls.Add(Me.lblHVACType)
        Me.tab2HVACSettings.Controls.Add(Me.cboHVACType)
        Me.HelpProvider1.SetHelpKeyword(Me.tab2HVACSettings, "zones_edit_settings_Amend_HVAC.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab2HVACSettings, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab2HVACSettings.Location = New System.Drawing.Point(4, 22)
        Me.tab2HVACSettings.Name = "tab2HVACSettings"
        Me.HelpProvider1.SetShowHelp(Me.tab2HVACSettings, True)
        Me.tab2HVACSettings.Size = New System.Drawing.Size(908, 371)
        Me.tab2HVACSettings.TabIndex = 5
        Me.tab2HVACSettings.Text = "HVAC Settings"
        '
        'chkHVACUseHVACForThisZone
        '
        Me.chkHVACUseHVACForThisZone.Location = New System.Drawing.Point(272, 80)
        Me.chkHVACUseHVACForThisZone.Name = "chkHVACUseHVACForThisZone"
        Me.chkHVACUseHVACForThisZone.Size = New System.Drawing.Size(192, 24)
        Me.chkHVACUseHVACForThisZone.TabIndex = 0
        Me.chkHVACUseHVACForThisZone.Text = "Use HVAC for this Zone"
        '
        'chkHVACUseDefault
        '
        Me.chkHVACUseDefault.Location = New System.Drawing.Point(488, 136)
        Me.chkHVACUseDefault.Name = "chkHVACUseDefault"
        Me.chkHVACUseDefault.Size = New System.Drawing.Size(88, 24)
        Me.chkHVACUseDefault.TabIndex = 3
        Me.chkHVACUseDefault.Text = "Use Default"
        '
        'lblHVACType
        '
        Me.lblHVACType.AutoSize = True
        Me.lblHVACType.Location = New System.Drawing.Point(112, 112)
        Me.lblHVACType.Name = "lblHVACType"
        Me.lblHVACType.Size = New System.Drawing.Size(63, 13)
        Me.lblHVACType.TabIndex = 1
        Me.lblHVACType.Text = "HVAC Type"
        '
        'cboHVACType
        '
        Me.cboHVACType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboHVACType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHVACType.Enabled = False
        Me.cboHVACType.Location = New System.Drawing.Point(272, 112)
        Me.cboHVACType.MaxDropDownItems = 25
        Me.cboHVACType.Name = "cboHVACType"
        Me.cboHVACType.Size = New System.Drawing.Size(296, 21)
        Me.cboHVACType.TabIndex = 2
        '
        'tab3DHWSettings
        '
        Me.tab3DHWSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab3DHWSettings.Controls.Add(Me.lblType)
        Me.tab3DHWSettings.Controls.Add(Me.cboDHWType)
        Me.tab3DHWSettings.Controls.Add(Me.lblDHWPipeLength)
        Me.tab3DHWSettings.Controls.Add(Me.nudDHWPipeLength)
        Me.HelpProvider1.SetHelpKeyword(Me.tab3DHWSettings, "zones_edit_settings_Amend_DHW.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab3DHWSettings, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab3DHWSettings.Location = New System.Drawing.Point(4, 22)
        Me.tab3DHWSettings.Name = "tab3DHWSettings"
        Me.HelpProvider1.SetShowHelp(Me.tab3DHWSettings, True)
        Me.tab3DHWSettings.Size = New System.Drawing.Size(908, 371)
        Me.tab3DHWSettings.TabIndex = 6
        Me.tab3DHWSettings.Text = "DHW Settings"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(136, 96)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(61, 13)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "DHW Type"
        '
        'cboDHWType
        '
        Me.cboDHWType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDHWType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDHWType.Location = New System.Drawing.Point(296, 96)
        Me.cboDHWType.MaxDropDownItems = 25
        Me.cboDHWType.Name = "cboDHWType"
        Me.cboDHWType.Size = New System.Drawing.Size(296, 21)
        Me.cboDHWType.TabIndex = 1
        '
        'lblDHWPipeLength
        '
        Me.lblDHWPipeLength.AutoSize = True
        Me.lblDHWPipeLength.Location = New System.Drawing.Point(136, 128)
        Me.lblDHWPipeLength.Name = "lblDHWPipeLength"
        Me.lblDHWPipeLength.Size = New System.Drawing.Size(134, 13)
        Me.lblDHWPipeLength.TabIndex = 2
        Me.lblDHWPipeLength.Text = "DHW Pipe Length (metres)"
        '
        'nudDHWPipeLength
        '
        Me.nudDHWPipeLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudDHWPipeLength.DecimalPlaces = 2
        Me.nudDHWPipeLength.IncludeValueName = True
        Me.nudDHWPipeLength.Location = New System.Drawing.Point(296, 128)
        Me.nudDHWPipeLength.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudDHWPipeLength.Name = "nudDHWPipeLength"
        Me.nudDHWPipeLength.Size = New System.Drawing.Size(120, 20)
        Me.nudDHWPipeLength.TabIndex = 3
        Me.nudDHWPipeLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDHWPipeLength.UseBlankForOptional = False
        Me.nudDHWPipeLength.ValidationIconPadding = 6
        Me.nudDHWPipeLength.ValidationIcons = True
        Me.nudDHWPipeLength.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDHWPipeLength.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudDHWPipeLength.ValueNameLabel = Me.lblDHWPipeLength
        Me.nudDHWPipeLength.ValueNameRadioButton = Nothing
        Me.nudDHWPipeLength.ValueNameString = ""
        '
        'tab5ExhaustSettings
        '
        Me.tab5ExhaustSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab5ExhaustSettings.Controls.Add(Me.grpExhaustScopeOfExtractSystem)
        Me.tab5ExhaustSettings.Controls.Add(Me.chkMechnicalExhaust)
        Me.tab5ExhaustSettings.Controls.Add(Me.lblMechExhaust)
        Me.tab5ExhaustSettings.Controls.Add(Me.lblMechExhaustUnit)
        Me.tab5ExhaustSettings.Controls.Add(Me.grpExhaustSpecificFanPower)
        Me.tab5ExhaustSettings.Controls.Add(Me.nudMechExhaust)
        Me.tab5ExhaustSettings.Location = New System.Drawing.Point(4, 22)
        Me.tab5ExhaustSettings.Name = "tab5ExhaustSettings"
        Me.tab5ExhaustSettings.Size = New System.Drawing.Size(908, 371)
        Me.tab5ExhaustSettings.TabIndex = 7
        Me.tab5ExhaustSettings.Text = "Exhaust Settings"
        '
        'grpExhaustScopeOfExtractSystem
        '
        Me.grpExhaustScopeOfExtractSystem.Controls.Add(Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter)
        Me.grpExhaustScopeOfExtractSystem.Controls.Add(Me.optMechanicalExhaustExtractFanWithinTheZone)
        Me.grpExhaustScopeOfExtractSystem.Controls.Add(Me.optMechanicalExhaustExtractFanRemoteFromTheZone)
        Me.grpExhaustScopeOfExtractSystem.Location = New System.Drawing.Point(24, 104)
        Me.grpExhaustScopeOfExtractSystem.Name = "grpExhaustScopeOfExtractSystem"
        Me.grpExhaustScopeOfExtractSystem.Size = New System.Drawing.Size(312, 197)
        Me.grpExhaustScopeOfExtractSystem.TabIndex = 4
        Me.grpExhaustScopeOfExtractSystem.TabStop = False
        Me.grpExhaustScopeOfExtractSystem.Text = "Scope of extract system (Former Mechanical Exhaust Type)"
        '
        'optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter
        '
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Location = New System.Drawing.Point(16, 143)
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Name = "optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter"
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Size = New System.Drawing.Size(280, 48)
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.TabIndex = 2
        Me.optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Text = "Fan remote from zone with grease filter"
        '
        'optMechanicalExhaustExtractFanWithinTheZone
        '
        Me.optMechanicalExhaustExtractFanWithinTheZone.Location = New System.Drawing.Point(16, 89)
        Me.optMechanicalExhaustExtractFanWithinTheZone.Name = "optMechanicalExhaustExtractFanWithinTheZone"
        Me.optMechanicalExhaustExtractFanWithinTheZone.Size = New System.Drawing.Size(280, 48)
        Me.optMechanicalExhaustExtractFanWithinTheZone.TabIndex = 1
        Me.optMechanicalExhaustExtractFanWithinTheZone.Text = "Fan within zone"
        '
        'optMechanicalExhaustExtractFanRemoteFromTheZone
        '
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone.Location = New System.Drawing.Point(16, 32)
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone.Name = "optMechanicalExhaustExtractFanRemoteFromTheZone"
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone.Size = New System.Drawing.Size(280, 48)
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone.TabIndex = 0
        Me.optMechanicalExhaustExtractFanRemoteFromTheZone.Text = "Fan remote from zone"
        '
        'chkMechnicalExhaust
        '
        Me.chkMechnicalExhaust.Location = New System.Drawing.Point(32, 40)
        Me.chkMechnicalExhaust.Name = "chkMechnicalExhaust"
        Me.chkMechnicalExhaust.Size = New System.Drawing.Size(168, 16)
        Me.chkMechnicalExhaust.TabIndex = 0
        Me.chkMechnicalExhaust.Text = "Mechanical Exhaust in Zone"
        '
        'lblMechExhaust
        '
        Me.lblMechExhaust.AutoSize = True
        Me.lblMechExhaust.Location = New System.Drawing.Point(32, 72)
        Me.lblMechExhaust.Name = "lblMechExhaust"
        Me.lblMechExhaust.Size = New System.Drawing.Size(154, 13)
        Me.lblMechExhaust.TabIndex = 1
        Me.lblMechExhaust.Text = "Mechanical Exhaust Flow Rate"
        Me.lblMechExhaust.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMechExhaustUnit
        '
        Me.lblMechExhaustUnit.AutoSize = True
        Me.lblMechExhaustUnit.Location = New System.Drawing.Point(248, 72)
        Me.lblMechExhaustUnit.Name = "lblMechExhaustUnit"
        Me.lblMechExhaustUnit.Size = New System.Drawing.Size(35, 13)
        Me.lblMechExhaustUnit.TabIndex = 3
        Me.lblMechExhaustUnit.Text = "l/s/m²"
        Me.lblMechExhaustUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpExhaustSpecificFanPower
        '
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.optESFPUseDefault)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblDefaultESFP)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblDefaultESFPUnit)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.optESFPEnterManually)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblManuallyESFPUnit)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.nudESFP)
        Me.grpExhaustSpecificFanPower.Location = New System.Drawing.Point(344, 104)
        Me.grpExhaustSpecificFanPower.Name = "grpExhaustSpecificFanPower"
        Me.grpExhaustSpecificFanPower.Size = New System.Drawing.Size(360, 197)
        Me.grpExhaustSpecificFanPower.TabIndex = 5
        Me.grpExhaustSpecificFanPower.TabStop = False
        Me.grpExhaustSpecificFanPower.Text = "Exhaust Specific Fan Power"
        '
        'optESFPUseDefault
        '
        Me.optESFPUseDefault.Location = New System.Drawing.Point(16, 32)
        Me.optESFPUseDefault.Name = "optESFPUseDefault"
        Me.optESFPUseDefault.Size = New System.Drawing.Size(96, 21)
        Me.optESFPUseDefault.TabIndex = 0
        Me.optESFPUseDefault.Text = "Use Default"
        '
        'lblDefaultESFP
        '
        Me.lblDefaultESFP.Location = New System.Drawing.Point(224, 32)
        Me.lblDefaultESFP.Name = "lblDefaultESFP"
        Me.lblDefaultESFP.Size = New System.Drawing.Size(56, 24)
        Me.lblDefaultESFP.TabIndex = 1
        Me.lblDefaultESFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDefaultESFPUnit
        '
        Me.lblDefaultESFPUnit.Location = New System.Drawing.Point(288, 32)
        Me.lblDefaultESFPUnit.Name = "lblDefaultESFPUnit"
        Me.lblDefaultESFPUnit.Size = New System.Drawing.Size(56, 24)
        Me.lblDefaultESFPUnit.TabIndex = 2
        Me.lblDefaultESFPUnit.Text = "W/l/s"
        Me.lblDefaultESFPUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optESFPEnterManually
        '
        Me.optESFPEnterManually.Location = New System.Drawing.Point(16, 64)
        Me.optESFPEnterManually.Name = "optESFPEnterManually"
        Me.optESFPEnterManually.Size = New System.Drawing.Size(112, 21)
        Me.optESFPEnterManually.TabIndex = 3
        Me.optESFPEnterManually.Text = "Enter Manually"
        '
        'lblManuallyESFPUnit
        '
        Me.lblManuallyESFPUnit.Location = New System.Drawing.Point(288, 64)
        Me.lblManuallyESFPUnit.Name = "lblManuallyESFPUnit"
        Me.lblManuallyESFPUnit.Size = New System.Drawing.Size(56, 24)
        Me.lblManuallyESFPUnit.TabIndex = 5
        Me.lblManuallyESFPUnit.Text = "W/l/s"
        Me.lblManuallyESFPUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudESFP
        '
        Me.nudESFP.DecimalPlaces = 2
        Me.nudESFP.IncludeValueName = True
        Me.nudESFP.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudESFP.Location = New System.Drawing.Point(224, 64)
        Me.nudESFP.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudESFP.Name = "nudESFP"
        Me.nudESFP.Size = New System.Drawing.Size(64, 20)
        Me.nudESFP.TabIndex = 4
        Me.nudESFP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudESFP.UseBlankForOptional = False
        Me.nudESFP.ValidationIconPadding = 40
        Me.nudESFP.ValidationIcons = True
        Me.nudESFP.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudESFP.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudESFP.ValueNameLabel = Nothing
        Me.nudESFP.ValueNameRadioButton = Nothing
        Me.nudESFP.ValueNameString = "Exhaust Specific Fan Power manually"
        '
        'nudMechExhaust
        '
        Me.nudMechExhaust.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMechExhaust.DecimalPlaces = 2
        Me.nudMechExhaust.IncludeValueName = True
        Me.nudMechExhaust.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMechExhaust.Location = New System.Drawing.Point(192, 72)
        Me.nudMechExhaust.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudMechExhaust.Name = "nudMechExhaust"
        Me.nudMechExhaust.Size = New System.Drawing.Size(56, 20)
        Me.nudMechExhaust.TabIndex = 2
        Me.nudMechExhaust.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMechExhaust.UseBlankForOptional = False
        Me.nudMechExhaust.ValidationIconPadding = 40
        Me.nudMechExhaust.ValidationIcons = True
        Me.nudMechExhaust.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudMechExhaust.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudMechExhaust.ValueNameLabel = Nothing
        Me.nudMechExhaust.ValueNameRadioButton = Nothing
        Me.nudMechExhaust.ValueNameString = ""
        '
        'tab4VentilationSettings
        '
        Me.tab4VentilationSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tab4VentilationSettings.Controls.Add(Me.grpDemandControlledVentilation)
        Me.tab4VentilationSettings.Controls.Add(Me.grpVentilationHighPressure)
        Me.tab4VentilationSettings.Controls.Add(Me.grpZoneVentilationType)
        Me.tab4VentilationSettings.Controls.Add(Me.grpSupplySpecificFanPower)
        Me.tab4VentilationSettings.Controls.Add(Me.chkDestratificationFansInZone)
        Me.HelpProvider1.SetHelpKeyword(Me.tab4VentilationSettings, "zones_edit_settings_HVAC_DHW.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tab4VentilationSettings, System.Windows.Forms.HelpNavigator.Topic)
        Me.tab4VentilationSettings.Location = New System.Drawing.Point(4, 22)
        Me.tab4VentilationSettings.Name = "tab4VentilationSettings"
        Me.HelpProvider1.SetShowHelp(Me.tab4VentilationSettings, True)
        Me.tab4VentilationSettings.Size = New System.Drawing.Size(908, 371)
        Me.tab4VentilationSettings.TabIndex = 3
        Me.tab4VentilationSettings.Text = "Ventilation Settings"
        '
        'grpDemandControlledVentilation
        '
        Me.grpDemandControlledVentilation.Controls.Add(Me.cmbDemandControlledVentilationFlowRegulationType)
        Me.grpDemandControlledVentilation.Controls.Add(Me.cmbDemandControlledVentilationType)
        Me.grpDemandControlledVentilation.Controls.Add(Me.lblDemandControlledVentilationFlowRegulationType)
        Me.grpDemandControlledVentilation.Controls.Add(Me.lblDemandControlledVentilationType)
        Me.grpDemandControlledVentilation.Location = New System.Drawing.Point(416, 96)
        Me.grpDemandControlledVentilation.Name = "grpDemandControlledVentilation"
        Me.grpDemandControlledVentilation.Size = New System.Drawing.Size(424, 112)
        Me.grpDemandControlledVentilation.TabIndex = 4
        Me.grpDemandControlledVentilation.TabStop = False
        Me.grpDemandControlledVentilation.Text = "Demand Controlled Ventilation"
        '
        'cmbDemandControlledVentilationFlowRegulationType
        '
        Me.cmbDemandControlledVentilationFlowRegulationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDemandControlledVentilationFlowRegulationType.Location = New System.Drawing.Point(128, 72)
        Me.cmbDemandControlledVentilationFlowRegulationType.Name = "cmbDemandControlledVentilationFlowRegulationType"
        Me.cmbDemandControlledVentilationFlowRegulationType.Size = New System.Drawing.Size(264, 21)
        Me.cmbDemandControlledVentilationFlowRegulationType.TabIndex = 3
        '
        'cmbDemandControlledVentilationType
        '
        Me.cmbDemandControlledVentilationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDemandControlledVentilationType.Location = New System.Drawing.Point(128, 40)
        Me.cmbDemandControlledVentilationType.Name = "cmbDemandControlledVentilationType"
        Me.cmbDemandControlledVentilationType.Size = New System.Drawing.Size(264, 21)
        Me.cmbDemandControlledVentilationType.TabIndex = 1
        '
        'lblDemandControlledVentilationFlowRegulationType
        '
        Me.lblDemandControlledVentilationFlowRegulationType.AutoSize = True
        Me.lblDemandControlledVentilationFlowRegulationType.Location = New System.Drawing.Point(16, 72)
        Me.lblDemandControlledVentilationFlowRegulationType.Name = "lblDemandControlledVentilationFlowRegulationType"
        Me.lblDemandControlledVentilationFlowRegulationType.Size = New System.Drawing.Size(101, 13)
        Me.lblDemandControlledVentilationFlowRegulationType.TabIndex = 2
        Me.lblDemandControlledVentilationFlowRegulationType.Text = "Flow regulation type"
        '
        'lblDemandControlledVentilationType
        '
        Me.lblDemandControlledVentilationType.AutoSize = True
        Me.lblDemandControlledVentilationType.Location = New System.Drawing.Point(16, 40)
        Me.lblDemandControlledVentilationType.Name = "lblDemandControlledVentilationType"
        Me.lblDemandControlledVentilationType.Size = New System.Drawing.Size(31, 13)
        Me.lblDemandControlledVentilationType.TabIndex = 0
        Me.lblDemandControlledVentilationType.Text = "Type"
        '
        'grpVentilationHighPressure
        '
        Me.grpVentilationHighPressure.Controls.Add(Me.optVentilationHEPAFiltersUseDefault)
        Me.grpVentilationHighPressure.Controls.Add(Me.optVentilationHepaFiltersUseUserValue)
        Me.grpVentilationHighPressure.Controls.Add(Me.chkHepaFilters)
        Me.grpVentilationHighPressure.Location = New System.Drawing.Point(416, 8)
        Me.grpVentilationHighPressure.Name = "grpVentilationHighPressure"
        Me.grpVentilationHighPressure.Size = New System.Drawing.Size(424, 80)
        Me.grpVentilationHighPressure.TabIndex = 3
        Me.grpVentilationHighPressure.TabStop = False
        Me.grpVentilationHighPressure.Text = "Activity requires high pressure drop air treatment? (former HEPA Filters in Zone)"
        '
        'optVentilationHEPAFiltersUseDefault
        '
        Me.optVentilationHEPAFiltersUseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optVentilationHEPAFiltersUseDefault.Name = "optVentilationHEPAFiltersUseDefault"
        Me.optVentilationHEPAFiltersUseDefault.Size = New System.Drawing.Size(232, 18)
        Me.optVentilationHEPAFiltersUseDefault.TabIndex = 0
        Me.optVentilationHEPAFiltersUseDefault.Text = "Use default from Activity database setting"
        '
        'optVentilationHepaFiltersUseUserValue
        '
        Me.optVentilationHepaFiltersUseUserValue.Location = New System.Drawing.Point(16, 48)
        Me.optVentilationHepaFiltersUseUserValue.Name = "optVentilationHepaFiltersUseUserValue"
        Me.optVentilationHepaFiltersUseUserValue.Size = New System.Drawing.Size(104, 16)
        Me.optVentilationHepaFiltersUseUserValue.TabIndex = 1
        Me.optVentilationHepaFiltersUseUserValue.Text = "Use user value"
        '
        'chkHepaFilters
        '
        Me.chkHepaFilters.Location = New System.Drawing.Point(136, 48)
        Me.chkHepaFilters.Name = "chkHepaFilters"
        Me.chkHepaFilters.Size = New System.Drawing.Size(104, 16)
        Me.chkHepaFilters.TabIndex = 2
        Me.chkHepaFilters.Text = "Tick if yes"
        '
        'grpZoneVentilationType
        '
        Me.grpZoneVentilationType.Controls.Add(Me.optNatural)
        Me.grpZoneVentilationType.Controls.Add(Me.optMechanicalSupply)
        Me.grpZoneVentilationType.Controls.Add(Me.lblZoneVentNote)
        Me.grpZoneVentilationType.Location = New System.Drawing.Point(8, 8)
        Me.grpZoneVentilationType.Name = "grpZoneVentilationType"
        Me.grpZoneVentilationType.Size = New System.Drawing.Size(400, 112)
        Me.grpZoneVentilationType.TabIndex = 0
        Me.grpZoneVentilationType.TabStop = False
        Me.grpZoneVentilationType.Text = "Zone Ventilation Type"
        '
        'optNatural
        '
        Me.optNatural.Location = New System.Drawing.Point(16, 24)
        Me.optNatural.Name = "optNatural"
        Me.optNatural.Size = New System.Drawing.Size(104, 24)
        Me.optNatural.TabIndex = 0
        Me.optNatural.TabStop = True
        Me.optNatural.Text = "Natural"
        '
        'optMechanicalSupply
        '
        Me.optMechanicalSupply.Location = New System.Drawing.Point(136, 24)
        Me.optMechanicalSupply.Name = "optMechanicalSupply"
        Me.optMechanicalSupply.Size = New System.Drawing.Size(128, 24)
        Me.optMechanicalSupply.TabIndex = 1
        Me.optMechanicalSupply.TabStop = True
        Me.optMechanicalSupply.Text = "Mechanical Supply"
        '
        'lblZoneVentNote
        '
        Me.lblZoneVentNote.Location = New System.Drawing.Point(16, 56)
        Me.lblZoneVentNote.Name = "lblZoneVentNote"
        Me.lblZoneVentNote.Size = New System.Drawing.Size(368, 48)
        Me.lblZoneVentNote.TabIndex = 2
        Me.lblZoneVentNote.Text = "<ZoneVentNote>"
        '
        'grpSupplySpecificFanPower
        '
        Me.grpSupplySpecificFanPower.Controls.Add(Me.optSSFPUseDefault)
        Me.grpSupplySpecificFanPower.Controls.Add(Me.lblDefaultSSFP)
        Me.grpSupplySpecificFanPower.Controls.Add(Me.lblDefaultSSFPUnit)
        Me.grpSupplySpecificFanPower.Controls.Add(Me.optSSFPEnterManually)
        Me.grpSupplySpecificFanPower.Controls.Add(Me.lblSSFPUnit)
        Me.grpSupplySpecificFanPower.Controls.Add(Me.nudSSFP)
        Me.grpSupplySpecificFanPower.Location = New System.Drawing.Point(8, 128)
        Me.grpSupplySpecificFanPower.Name = "grpSupplySpecificFanPower"
        Me.grpSupplySpecificFanPower.Size = New System.Drawing.Size(400, 80)
        Me.grpSupplySpecificFanPower.TabIndex = 1
        Me.grpSupplySpecificFanPower.TabStop = False
        Me.grpSupplySpecificFanPower.Text = "Supply Specific Fan Power"
        '
        'optSSFPUseDefault
        '
        Me.optSSFPUseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optSSFPUseDefault.Name = "optSSFPUseDefault"
        Me.optSSFPUseDefault.Size = New System.Drawing.Size(96, 16)
        Me.optSSFPUseDefault.TabIndex = 0
        Me.optSSFPUseDefault.TabStop = True
        Me.optSSFPUseDefault.Text = "Use Default"
        '
        'lblDefaultSSFP
        '
        Me.lblDefaultSSFP.Location = New System.Drawing.Point(144, 24)
        Me.lblDefaultSSFP.Name = "lblDefaultSSFP"
        Me.lblDefaultSSFP.Size = New System.Drawing.Size(56, 16)
        Me.lblDefaultSSFP.TabIndex = 1
        Me.lblDefaultSSFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDefaultSSFPUnit
        '
        Me.lblDefaultSSFPUnit.Location = New System.Drawing.Point(208, 24)
        Me.lblDefaultSSFPUnit.Name = "lblDefaultSSFPUnit"
        Me.lblDefaultSSFPUnit.Size = New System.Drawing.Size(56, 16)
        Me.lblDefaultSSFPUnit.TabIndex = 2
        Me.lblDefaultSSFPUnit.Text = "W/l/s"
        Me.lblDefaultSSFPUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optSSFPEnterManually
        '
        Me.optSSFPEnterManually.Location = New System.Drawing.Point(16, 48)
        Me.optSSFPEnterManually.Name = "optSSFPEnterManually"
        Me.optSSFPEnterManually.Size = New System.Drawing.Size(112, 24)
        Me.optSSFPEnterManually.TabIndex = 3
        Me.optSSFPEnterManually.TabStop = True
        Me.optSSFPEnterManually.Text = "Enter Manually"
        '
        'lblSSFPUnit
        '
        Me.lblSSFPUnit.AutoSize = True
        Me.lblSSFPUnit.Location = New System.Drawing.Point(208, 50)
        Me.lblSSFPUnit.Name = "lblSSFPUnit"
        Me.lblSSFPUnit.Size = New System.Drawing.Size(35, 13)
        Me.lblSSFPUnit.TabIndex = 5
        Me.lblSSFPUnit.Text = "W/l/s"
        Me.lblSSFPUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudSSFP
        '
        Me.nudSSFP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSSFP.DecimalPlaces = 2
        Me.nudSSFP.IncludeValueName = True
        Me.nudSSFP.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSSFP.Location = New System.Drawing.Point(136, 48)
        Me.nudSSFP.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSSFP.Name = "nudSSFP"
        Me.nudSSFP.Size = New System.Drawing.Size(64, 20)
        Me.nudSSFP.TabIndex = 4
        Me.nudSSFP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSSFP.UseBlankForOptional = False
        Me.nudSSFP.ValidationIconPadding = 40
        Me.nudSSFP.ValidationIcons = True
        Me.nudSSFP.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSSFP.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudSSFP.ValueNameLabel = Nothing
        Me.nudSSFP.ValueNameRadioButton = Nothing
        Me.nudSSFP.ValueNameString = "Supply Specific Fan Power manually"
        '
        'chkDestratificationFansInZone
        '
        Me.chkDestratificationFansInZone.Location = New System.Drawing.Point(8, 224)
        Me.chkDestratificationFansInZone.Name = "chkDestratificationFansInZone"
        Me.chkDestratificationFansInZone.Size = New System.Drawing.Size(168, 16)
        Me.chkDestratificationFansInZone.TabIndex = 2
        Me.chkDestratificationFansInZone.Text = "Destratification Fans in Zone"
        '
        'lblZoneVolume
        '
        Me.lblZoneVolume.AutoSize = True
        Me.lblZoneVolume.Location = New System.Drawing.Point(0, 4)
        Me.lblZoneVolume.Name = "lblZoneVolume"
        Me.lblZoneVolume.Size = New System.Drawing.Size(90, 13)
        Me.lblZoneVolume.TabIndex = 0
        Me.lblZoneVolume.Text = "Zone Volume (m³)"
        Me.lblZoneVolume.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSpaceType
        '
        Me.cboSpaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpaceType.Location = New System.Drawing.Point(88, 40)
        Me.cboSpaceType.Name = "cboSpaceType"
        Me.cboSpaceType.Size = New System.Drawing.Size(440, 21)
        Me.cboSpaceType.TabIndex = 3
        '
        'lblSpaceType
        '
        Me.lblSpaceType.AutoSize = True
        Me.lblSpaceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSpaceType.Location = New System.Drawing.Point(16, 44)
        Me.lblSpaceType.Name = "lblSpaceType"
        Me.lblSpaceType.Size = New System.Drawing.Size(65, 13)
        Me.lblSpaceType.TabIndex = 2
        Me.lblSpaceType.Text = "Space Type"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'chkIsZonePlaceholder
        '
        Me.chkIsZonePlaceholder.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIsZonePlaceholder.Location = New System.Drawing.Point(544, 8)
        Me.chkIsZonePlaceholder.Name = "chkIsZonePlaceholder"
        Me.chkIsZonePlaceholder.Size = New System.Drawing.Size(152, 20)
        Me.chkIsZonePlaceholder.TabIndex = 9
        Me.chkIsZonePlaceholder.Text = "Zone is Placeholder only"
        Me.chkIsZonePlaceholder.UseVisualStyleBackColor = False
        '
        'chkOverrideZoneVolume
        '
        Me.chkOverrideZoneVolume.Location = New System.Drawing.Point(216, 2)
        Me.chkOverrideZoneVolume.Name = "chkOverrideZoneVolume"
        Me.chkOverrideZoneVolume.Size = New System.Drawing.Size(68, 16)
        Me.chkOverrideZoneVolume.TabIndex = 2
        Me.chkOverrideZoneVolume.Text = "Override"
        '
        'lblZoneVolumeExplanation
        '
        Me.lblZoneVolumeExplanation.Location = New System.Drawing.Point(0, 25)
        Me.lblZoneVolumeExplanation.Name = "lblZoneVolumeExplanation"
        Me.lblZoneVolumeExplanation.Size = New System.Drawing.Size(380, 29)
        Me.lblZoneVolumeExplanation.TabIndex = 3
        Me.lblZoneVolumeExplanation.Text = "The zone volume is calculated as [Floor Area] * [Height]. For special cases like s" & _
            "loping roofs please override the zone volume and enter the exact value."
        '
        'txtArea
        '
        Me.txtArea.BackColor = System.Drawing.SystemColors.Control
        Me.txtArea.Enabled = False
        Me.txtArea.Location = New System.Drawing.Point(648, 40)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(80, 20)
        Me.txtArea.TabIndex = 11
        Me.txtArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkZoneShellAndCoreIsFitoutArea
        '
        Me.chkZoneShellAndCoreIsFitoutArea.Location = New System.Drawing.Point(16, 136)
        Me.chkZoneShellAndCoreIsFitoutArea.Name = "chkZoneShellAndCoreIsFitoutArea"
        Me.chkZoneShellAndCoreIsFitoutArea.Size = New System.Drawing.Size(312, 18)
        Me.chkZoneShellAndCoreIsFitoutArea.TabIndex = 8
        Me.chkZoneShellAndCoreIsFitoutArea.Text = "For Shell and Core building, tick if fit out area"
        '
        'pnlZoneVolume
        '
        Me.pnlZoneVolume.Controls.Add(Me.lblZoneVolume)
        Me.pnlZoneVolume.Controls.Add(Me.chkOverrideZoneVolume)
        Me.pnlZoneVolume.Controls.Add(Me.nudZoneVolume)
        Me.pnlZoneVolume.Controls.Add(Me.lblZoneVolumeExplanation)
        Me.pnlZoneVolume.Location = New System.Drawing.Point(544, 98)
        Me.pnlZoneVolume.Name = "pnlZoneVolume"
        Me.pnlZoneVolume.Size = New System.Drawing.Size(384, 54)
        Me.pnlZoneVolume.TabIndex = 13
        '
        'nudZoneVolume
        '
        Me.nudZoneVolume.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudZoneVolume.DecimalPlaces = 3
        Me.nudZoneVolume.Enabled = False
        Me.nudZoneVolume.IncludeValueName = True
        Me.nudZoneVolume.Location = New System.Drawing.Point(104, 0)
        Me.nudZoneVolume.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudZoneVolume.Name = "nudZoneVolume"
        Me.nudZoneVolume.Size = New System.Drawing.Size(80, 20)
        Me.nudZoneVolume.TabIndex = 1
        Me.nudZoneVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudZoneVolume.UseBlankForOptional = False
        Me.nudZoneVolume.ValidationIconPadding = 6
        Me.nudZoneVolume.ValidationIcons = True
        Me.nudZoneVolume.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudZoneVolume.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudZoneVolume.ValueNameLabel = Me.lblZoneVolume
        Me.nudZoneVolume.ValueNameRadioButton = Nothing
        Me.nudZoneVolume.ValueNameString = ""
        '
        'vwuHeight
        '
        Me.vwuHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuHeight.BtnUseDefaultLeft = 408
        Me.vwuHeight.ChkOverrideLeft = 215
        Me.vwuHeight.DecimalPlacesDesignMode = 3
        Me.vwuHeight.LblDefaultLeft = 320
        Me.vwuHeight.LblDefaultWidth = 68
        Me.vwuHeight.Location = New System.Drawing.Point(544, 72)
        Me.vwuHeight.Name = "vwuHeight"
        Me.vwuHeight.NameWithUnitDesignMode = "Height (m)"
        Me.vwuHeight.NumericUpDownLeft = 104
        Me.vwuHeight.NumericUpDownWidth = 80
        Me.vwuHeight.ShowBtnCopyDefaultOnOverride = False
        Me.vwuHeight.ShowValueDefaultOnOverride = False
        Me.vwuHeight.Size = New System.Drawing.Size(384, 20)
        Me.vwuHeight.TabIndex = 12
        '
        'txtZoneName
        '
        Me.txtZoneName.AllowCharAt = False
        Me.txtZoneName.AutoCorrectEnabled = False
        Me.txtZoneName.CheckMinMax = False
        Me.txtZoneName.ConvertLettersToUpperCase = False
        Me.txtZoneName.DecimalPlaces = 0
        Me.txtZoneName.IncludeValueName = True
        Me.txtZoneName.InputCharSet = ""
        Me.txtZoneName.InputCharSetExclude = """@"
        Me.txtZoneName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtZoneName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtZoneName.Location = New System.Drawing.Point(88, 8)
        Me.txtZoneName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Name = "txtZoneName"
        Me.txtZoneName.Size = New System.Drawing.Size(440, 20)
        Me.txtZoneName.TabIndex = 1
        Me.txtZoneName.UseBlankForOptional = False
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtZoneName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtZoneName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtZoneName.ValidationIconPadding = 6
        Me.txtZoneName.ValidationIcons = True
        Me.txtZoneName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtZoneName.ValueNameLabel = Me.lblZoneName
        Me.txtZoneName.ValueNameRadioButton = Nothing
        Me.txtZoneName.ValueNameString = ""
        '
        'nudFloorArea
        '
        Me.nudFloorArea.BackColor = System.Drawing.SystemColors.Control
        Me.nudFloorArea.DecimalPlaces = 3
        Me.nudFloorArea.Enabled = False
        Me.nudFloorArea.IncludeValueName = True
        Me.nudFloorArea.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudFloorArea.Location = New System.Drawing.Point(568, 56)
        Me.nudFloorArea.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudFloorArea.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudFloorArea.Name = "nudFloorArea"
        Me.nudFloorArea.Size = New System.Drawing.Size(80, 20)
        Me.nudFloorArea.TabIndex = 90
        Me.nudFloorArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudFloorArea.UseBlankForOptional = False
        Me.nudFloorArea.ValidationIconPadding = 6
        Me.nudFloorArea.ValidationIcons = True
        Me.nudFloorArea.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudFloorArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudFloorArea.ValueNameLabel = Nothing
        Me.nudFloorArea.ValueNameRadioButton = Nothing
        Me.nudFloorArea.ValueNameString = ""
        '
        'frmZone
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(938, 592)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlZoneVolume)
        Me.Controls.Add(Me.vwuHeight)
        Me.Controls.Add(Me.chkZoneShellAndCoreIsFitoutArea)
        Me.Controls.Add(Me.cboBuildingType)
        Me.Controls.Add(Me.cboSpaceType)
        Me.Controls.Add(Me.lblSpaceType)
        Me.Controls.Add(Me.lblZoneActivity)
        Me.Controls.Add(Me.lblBuildingType)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.txtZoneName)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblZoneName)
        Me.Controls.Add(Me.tabctrlZone)
        Me.Controls.Add(Me.cboZoneActivity)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkIsZonePlaceholder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "zones_edit_settings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZone"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zone"
        Me.tabctrlZone.ResumeLayout(False)
        Me.tab1FabricPerformance.ResumeLayout(False)
        Me.GrpAirPermeability.ResumeLayout(False)
        Me.GrpAirPermeability.PerformLayout()
        CType(Me.nudAirPermeability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxThermalBridgeSettings.ResumeLayout(False)
        Me.tab6LightingInformation.ResumeLayout(False)
        Me.grpLighting2.ResumeLayout(False)
        Me.grpLighting2.PerformLayout()
        CType(Me.nudEfficientLamps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLighting1.ResumeLayout(False)
        Me.grpLighting1.PerformLayout()
        Me.grpDesignIlluminance.ResumeLayout(False)
        Me.grpDesignIlluminance.PerformLayout()
        CType(Me.nudDesignIlluminance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLightOutputRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudActualWattage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBallastEff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab7LightingControls.ResumeLayout(False)
        Me.grpParasiticPowerOccupancySensing.ResumeLayout(False)
        Me.grpParasiticPowerOccupancySensing.PerformLayout()
        CType(Me.nudParasiticPowerOccupancySensing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParasiticPower.ResumeLayout(False)
        Me.grpParasiticPower.PerformLayout()
        CType(Me.nudParasiticPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTimeSwitching.ResumeLayout(False)
        Me.grpOccupancy.ResumeLayout(False)
        Me.grpOccupancy.PerformLayout()
        Me.grpPhotoelectric.ResumeLayout(False)
        Me.grpPhotoelectric.PerformLayout()
        Me.grpControls.ResumeLayout(False)
        Me.grpControls.PerformLayout()
        Me.grpAutomaticDaylightZoning.ResumeLayout(False)
        CType(Me.nudAutomaticDaylightZoningNoPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageTSC.ResumeLayout(False)
        Me.tab0SurfacesSameSpace.ResumeLayout(False)
        Me.tabPageTUHeatRecovery.ResumeLayout(False)
        Me.grpNightCoolingSFP.ResumeLayout(False)
        Me.grpNightCoolingSFP.PerformLayout()
        CType(Me.nudNightCoolingSFP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNightCooling.ResumeLayout(False)
        Me.grpNightCooling.PerformLayout()
        CType(Me.nudNightCoolingMaxFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNightCoolingMaxHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVentilation.ResumeLayout(False)
        Me.grpVentilation.PerformLayout()
        CType(Me.nudHeatRecoverySEFF_UserInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSFP_TU.ResumeLayout(False)
        Me.grpSFP_TU.PerformLayout()
        CType(Me.nudSFP_TU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab9NonMCCladdingThermalBridges.ResumeLayout(False)
        Me.tab8MCCladdingThermalBridges.ResumeLayout(False)
        Me.tab2HVACSettings.ResumeLayout(False)
        Me.tab2HVACSettings.PerformLayout()
        Me.tab3DHWSettings.ResumeLayout(False)
        Me.tab3DHWSettings.PerformLayout()
        CType(Me.nudDHWPipeLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab5ExhaustSettings.ResumeLayout(False)
        Me.tab5ExhaustSettings.PerformLayout()
        Me.grpExhaustScopeOfExtractSystem.ResumeLayout(False)
        Me.grpExhaustSpecificFanPower.ResumeLayout(False)
        CType(Me.nudESFP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMechExhaust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab4VentilationSettings.ResumeLayout(False)
        Me.grpDemandControlledVentilation.ResumeLayout(False)
        Me.grpDemandControlledVentilation.PerformLayout()
        Me.grpVentilationHighPressure.ResumeLayout(False)
        Me.grpZoneVentilationType.ResumeLayout(False)
        Me.grpSupplySpecificFanPower.ResumeLayout(False)
        Me.grpSupplySpecificFanPower.PerformLayout()
        CType(Me.nudSSFP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlZoneVolume.ResumeLayout(False)
        Me.pnlZoneVolume.PerformLayout()
        CType(Me.nudZoneVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFloorArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
