Partial Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cboWeatherZone = New System.Windows.Forms.ComboBox
        Me.lblWeatherZone = New System.Windows.Forms.Label
        Me.cboBuildingType = New System.Windows.Forms.ComboBox
        Me.lblBuildingType = New System.Windows.Forms.Label
        Me.lblProjectDetails = New System.Windows.Forms.Label
        Me.lblProjectName = New System.Windows.Forms.Label
        Me.tabctrlProjectDetails = New System.Windows.Forms.TabControl
        Me.tabBuildingDetails = New System.Windows.Forms.TabPage
        Me.pnlRestrictedAccessXMLCombo = New System.Windows.Forms.Panel
        Me.cboRestrictedAccessXMLCombo = New System.Windows.Forms.ComboBox
        Me.lblRestrictedAccessXMLCombo = New System.Windows.Forms.Label
        Me.pnlGeneralUPRNScotland = New System.Windows.Forms.Panel
        Me.txtGeneralUPRNScotland = New C1.Win.C1Input.C1TextBox
        Me.lblGeneralUPRNScotland = New System.Windows.Forms.Label
        Me.PnlBConsDate = New System.Windows.Forms.Panel
        Me.dtpBConsDate = New System.Windows.Forms.DateTimePicker
        Me.lblBConsDate = New System.Windows.Forms.Label
        Me.pnlBInspDate = New System.Windows.Forms.Panel
        Me.dtpBInspDate = New System.Windows.Forms.DateTimePicker
        Me.lblBInspDate = New System.Windows.Forms.Label
        Me.pnlGeneralMPRN = New System.Windows.Forms.Panel
        Me.TxtGeneralMPRN = New C1.Win.C1Input.C1TextBox
        Me.lblGeneralMPRN = New System.Windows.Forms.Label
        Me.pnlGeneralUPRN = New System.Windows.Forms.Panel
        Me.txtGeneralUPRN = New C1.Win.C1Input.C1TextBox
        Me.lblGeneralUPRN = New System.Windows.Forms.Label
        Me.txtBuildingLocationDescription = New gGlobalValidatedTextBoxCntrl
        Me.lblLocationDescription = New System.Windows.Forms.Label
        Me.pnlJobReference = New System.Windows.Forms.Panel
        Me.txtJobReference = New gGlobalValidatedTextBoxCntrl
        Me.lblJobReference = New System.Windows.Forms.Label
        Me.pnlBuildingCity = New System.Windows.Forms.Panel
        Me.txtBuildingCity = New gGlobalValidatedTextBoxCntrl
        Me.lblBuildingCity = New System.Windows.Forms.Label
        Me.pnlBuildingPostCode = New System.Windows.Forms.Panel
        Me.txtBuildingPostcode = New gGlobalValidatedTextBoxCntrl
        Me.lblBuildingPostcode = New System.Windows.Forms.Label
        Me.txtBuildingAddressCont3 = New gGlobalValidatedTextBoxCntrl
        Me.lblBuildingAddress = New System.Windows.Forms.Label
        Me.txtBuildingAddressCont2 = New gGlobalValidatedTextBoxCntrl
        Me.txtBuildingAddressCont1 = New gGlobalValidatedTextBoxCntrl
        Me.txtBuildingAddress = New gGlobalValidatedTextBoxCntrl
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBuildingCounty = New System.Windows.Forms.Panel
        Me.ctlCboBuildingCounty = New ctlCombo
        Me.lblBuildingCounty = New System.Windows.Forms.Label
        Me.tabSpecialConsiderations = New System.Windows.Forms.TabPage
        Me.grpSpecConsModPort = New System.Windows.Forms.GroupBox
        Me.chkSpecConsModPortDistressPurchase = New System.Windows.Forms.CheckBox
        Me.cboSpecConsModPortDateOfManufacture = New System.Windows.Forms.ComboBox
        Me.lblSpecConsModPortDateOfManufacture = New System.Windows.Forms.Label
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010 = New System.Windows.Forms.CheckBox
        Me.chkSpecConsModPortMoreThan70Percent = New System.Windows.Forms.CheckBox
        Me.optSpecConsModPortMoreThan2Years = New System.Windows.Forms.RadioButton
        Me.optSpecConsModPortLessThan2years = New System.Windows.Forms.RadioButton
        Me.lblSpecConsModPortPlannedTime = New System.Windows.Forms.Label
        Me.chkSpecConsModPortBuildingModularPortable = New System.Windows.Forms.CheckBox
        Me.tabCertifierDetails = New System.Windows.Forms.TabPage
        Me.cmdCertifierDataSaveToXML = New System.Windows.Forms.Button
        Me.cmdCertifierLoadFromXML = New System.Windows.Forms.Button
        Me.tabctrlProjectDetailsCertifier = New System.Windows.Forms.TabControl
        Me.tabPageCertifierDetails = New System.Windows.Forms.TabPage
        Me.txtCertifierEmailAddress = New gGlobalValidatedTextBoxCntrl
        Me.txtCertifierAccredSchemeWebSite = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierAccredSchemeWebSite = New System.Windows.Forms.Label
        Me.lblCertifierEmailAddress = New System.Windows.Forms.Label
        Me.lblCertifierKeyLicenceTypeInformation = New System.Windows.Forms.Label
        Me.ctlCboCertifierAccreditationScheme = New ctlCombo
        Me.pnlCertifierPostCode = New System.Windows.Forms.Panel
        Me.lblCertifierPostcode = New System.Windows.Forms.Label
        Me.txtCertifierPostcode = New gGlobalValidatedTextBoxCntrl
        Me.pnlCertifierCity = New System.Windows.Forms.Panel
        Me.txtCertifierCity = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierCity = New System.Windows.Forms.Label
        Me.lblCertifierTradingNumber = New System.Windows.Forms.Label
        Me.txtCertifierTradingNumber = New gGlobalValidatedTextBoxCntrl
        Me.cboCertifierStatus = New System.Windows.Forms.ComboBox
        Me.lblCertifierStatus = New System.Windows.Forms.Label
        Me.lblCertifierTradingAddress = New System.Windows.Forms.Label
        Me.txtCertifierTradingAddress = New gGlobalValidatedTextBoxCntrl
        Me.txtCertifierTradingName = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierAccreditationScheme = New System.Windows.Forms.Label
        Me.lblCertifierTradingName = New System.Windows.Forms.Label
        Me.cboCertifierQualifications = New System.Windows.Forms.ComboBox
        Me.lblCertifierQualifications = New System.Windows.Forms.Label
        Me.txtCertifierRegistrationNumber = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierRegistrationNumber = New System.Windows.Forms.Label
        Me.txtCertifierName = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierName = New System.Windows.Forms.Label
        Me.lblCertifierPhoneNo = New System.Windows.Forms.Label
        Me.txtCertifierPhoneNo = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierAddress = New System.Windows.Forms.Label
        Me.txtCertifierAddress = New gGlobalValidatedTextBoxCntrl
        Me.pnlCertifierCounty = New System.Windows.Forms.Panel
        Me.txtCertifierCounty = New gGlobalValidatedTextBoxCntrl
        Me.lblCertifierCounty = New System.Windows.Forms.Label
        Me.tabPageCertifierInsurance = New System.Windows.Forms.TabPage
        Me.dtpCertifierInsuranceExpiryDate = New System.Windows.Forms.DateTimePicker
        Me.dtpCertifierInsuranceEffectiveStartDate = New System.Windows.Forms.DateTimePicker
        Me.lblCertifierInsurancePiLimit = New System.Windows.Forms.Label
        Me.lblCertifierInsuranceExpiryDate = New System.Windows.Forms.Label
        Me.lblCertifierInsuranceEffectiveStartDate = New System.Windows.Forms.Label
        Me.lblCertifierInsurancePolicyNumber = New System.Windows.Forms.Label
        Me.lblCertifierInsuranceCompany = New System.Windows.Forms.Label
        Me.txtCertifierInsurancePolicyNumber = New gGlobalValidatedTextBoxCntrl
        Me.txtCertifierInsuranceCompany = New gGlobalValidatedTextBoxCntrl
        Me.nudCertifierInsurancePiLimit = New ctlNumericUpDown
        Me.TabPageRelatedTabPageDisclosure = New System.Windows.Forms.TabPage
        Me.pnlCertifierRelatedPartyDisclosure = New System.Windows.Forms.Panel
        Me.cboCRelPartDisc = New System.Windows.Forms.ComboBox
        Me.lblCRelPartDisc = New System.Windows.Forms.Label
        Me.pnlCertifierTransactionType = New System.Windows.Forms.Panel
        Me.cboTransactionType = New System.Windows.Forms.ComboBox
        Me.lblTransactionType = New System.Windows.Forms.Label
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD = New System.Windows.Forms.Panel
        Me.txtRelatedPartyDisclosure = New gGlobalValidatedTextBoxCntrl
        Me.lblRelatedPartyDisclosure = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabThermalBridgesNonMC = New System.Windows.Forms.TabPage
        Me.gridThermalBridgesNonMC = New FlexCell.Grid
        Me.TabPageBuildingSettings = New System.Windows.Forms.TabPage
        Me.chkLeniCalc = New System.Windows.Forms.CheckBox
        Me.pnlMaxNumberStoreys = New System.Windows.Forms.Panel
        Me.nudMaxNumberStoreys = New ctlNumericUpDown
        Me.lblMaxNumberStoreys = New System.Windows.Forms.Label
        Me.chkBuildingShellAndCore = New System.Windows.Forms.CheckBox
        Me.pnlElectricPowerFactor = New System.Windows.Forms.Panel
        Me.cboElectricPowerFactor = New System.Windows.Forms.ComboBox
        Me.lblElectricPowerFactor = New System.Windows.Forms.Label
        Me.chkOutOfRangeWarning = New System.Windows.Forms.CheckBox
        Me.chkLightMetering = New System.Windows.Forms.CheckBox
        Me.pnlBuildingVolume = New System.Windows.Forms.Panel
        Me.nudBuildingVolume = New ctlNumericUpDown
        Me.lblBuildingVolume = New System.Windows.Forms.Label
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.nudBuildingFloorArea = New ctlNumericUpDown
        Me.lblBuildingArea = New System.Windows.Forms.Label
        Me.chkOverrideBuildingFloorArea = New System.Windows.Forms.CheckBox
        Me.lblBuildingHeight = New System.Windows.Forms.Label
        Me.GrpAirPermeabilityDefault = New System.Windows.Forms.GroupBox
        Me.lblAirPermeabilityGlobalDefaultUnit = New System.Windows.Forms.Label
        Me.lblAirPermeabilityGlobalDefault = New System.Windows.Forms.Label
        Me.optAirPermeabilityGlobalUseManual = New System.Windows.Forms.RadioButton
        Me.optAirPermeabilityGlobalUseDefault = New System.Windows.Forms.RadioButton
        Me.nudAirPermeabilityGlobalManual = New ctlNumericUpDown
        Me.lblAirPermeabilityGlobalManualUnit = New System.Windows.Forms.Label
        Me.chkSpecialConservationStatus = New System.Windows.Forms.CheckBox
        Me.TabPageAirConditioningInspection = New System.Windows.Forms.TabPage
        Me.pnlAirConditionEstimated = New System.Windows.Forms.Panel
        Me.lblAirConditionEstimated = New System.Windows.Forms.Label
        Me.ctlcboAirConditionEstimated = New ctlCombo
        Me.lblAirConditionEstimatedNote = New System.Windows.Forms.Label
        Me.pnlAirConditionTotalEffective = New System.Windows.Forms.Panel
        Me.lblAirConditionTotalEffectiveRatedOutput = New System.Windows.Forms.Label
        Me.nudAirConditionTotalEffectiveRatedOutput = New ctlNumericUpDown
        Me.lblAirConditionTotalEffectiveRatedOutputUnit = New System.Windows.Forms.Label
        Me.lblAirConditionTotalEffectiveNote = New System.Windows.Forms.Label
        Me.lblAirConditionRegularyInspection = New System.Windows.Forms.Label
        Me.pnlAirConditionInspection = New System.Windows.Forms.Panel
        Me.ctlcboAirConditionInspection = New ctlCombo
        Me.lblAirConditionInspection = New System.Windows.Forms.Label
        Me.lblAirConditionWhatIsTotal = New System.Windows.Forms.Label
        Me.chkAirConditionActualOutputUnknown = New System.Windows.Forms.CheckBox
        Me.chkAirConditionInstalled = New System.Windows.Forms.CheckBox
        Me.lblAirConditionDoesTheBuildingHave = New System.Windows.Forms.Label
        Me.tabThermalBridgesMC = New System.Windows.Forms.TabPage
        Me.gridThermalBridgesMC = New FlexCell.Grid
        Me.tabOwnerDetails = New System.Windows.Forms.TabPage
        Me.pnlOwnerPostCode = New System.Windows.Forms.Panel
        Me.lblOwnerPostcode = New System.Windows.Forms.Label
        Me.txtOwnerPostcode = New gGlobalValidatedTextBoxCntrl
        Me.pnlOwnerCity = New System.Windows.Forms.Panel
        Me.lblOwnerCity = New System.Windows.Forms.Label
        Me.txtOwnerCity = New gGlobalValidatedTextBoxCntrl
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblOwnerAddress = New System.Windows.Forms.Label
        Me.lblOwnerName = New System.Windows.Forms.Label
        Me.lblOwnerPhoneNo = New System.Windows.Forms.Label
        Me.pnlOwnerCounty = New System.Windows.Forms.Panel
        Me.lblOwnerCounty = New System.Windows.Forms.Label
        Me.txtOwnerCounty = New gGlobalValidatedTextBoxCntrl
        Me.txtOwnerAddress = New gGlobalValidatedTextBoxCntrl
        Me.txtOwnerName = New gGlobalValidatedTextBoxCntrl
        Me.txtOwnerPhoneNo = New gGlobalValidatedTextBoxCntrl
        Me.TabPageDistrictHeatingParams = New System.Windows.Forms.TabPage
        Me.grpDHConversionPrim = New System.Windows.Forms.GroupBox
        Me.optDHConversionPrimDefault = New System.Windows.Forms.RadioButton
        Me.lblDHConversionPrimDefault = New System.Windows.Forms.Label
        Me.lblDHConversionPrimDefaultUnit = New System.Windows.Forms.Label
        Me.optDHConversionPrimManual = New System.Windows.Forms.RadioButton
        Me.lblDHConversionPrimManualUnit = New System.Windows.Forms.Label
        Me.nudDHConversionPrimManual = New ctlNumericUpDown
        Me.grpExhaustSpecificFanPower = New System.Windows.Forms.GroupBox
        Me.optDHCO2FUseDefault = New System.Windows.Forms.RadioButton
        Me.lblDefaultDHCO2F = New System.Windows.Forms.Label
        Me.lblDefaultDHCO2FUnit = New System.Windows.Forms.Label
        Me.optDHCO2FEnterManually = New System.Windows.Forms.RadioButton
        Me.lblDHCO2FUnit = New System.Windows.Forms.Label
        Me.nudDHCO2F = New ctlNumericUpDown
        Me.TabPageEPBDRecast = New System.Windows.Forms.TabPage
        Me.lblEPCRecastNote = New System.Windows.Forms.Label
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5 = New System.Windows.Forms.CheckBox
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4 = New System.Windows.Forms.CheckBox
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3 = New System.Windows.Forms.CheckBox
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2 = New System.Windows.Forms.CheckBox
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1 = New System.Windows.Forms.CheckBox
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0 = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.lblTypeOfAnalysis = New System.Windows.Forms.Label
        Me.cboTypeOfAnalysis = New System.Windows.Forms.ComboBox
        Me.lblStageOfAnalysis = New System.Windows.Forms.Label
        Me.cboStageOfAnalysis = New System.Windows.Forms.ComboBox
        Me.grpS6Parameters = New System.Windows.Forms.GroupBox
        Me.lblS_EPC_Type = New System.Windows.Forms.Label
        Me.cboS_EPC_Type = New System.Windows.Forms.ComboBox
        Me.cboS6RenewableMain = New System.Windows.Forms.ComboBox
        Me.lblMainRenewable = New System.Windows.Forms.Label
        Me.chkLightingVoltageReductionSchemeScotland = New System.Windows.Forms.CheckBox
        Me.chkS6NVCredit = New System.Windows.Forms.CheckBox
        Me.cboS6Type = New System.Windows.Forms.ComboBox
        Me.lblS6Type = New System.Windows.Forms.Label
        Me.chkGasAvailability = New System.Windows.Forms.CheckBox
        Me.lblNOSLevel = New System.Windows.Forms.Label
        Me.cboNOSLevel = New System.Windows.Forms.ComboBox
        Me.chkEPCAdditionalBuildingRegulationCheck = New System.Windows.Forms.CheckBox
        Me.chkEPCinWelshLanguage = New System.Windows.Forms.CheckBox
        Me.errorProviderCertifierRegistrationNumber = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnXmlImport = New System.Windows.Forms.Button
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.dlgCertifierLoad = New System.Windows.Forms.OpenFileDialog
        Me.dlgCertifierSave = New System.Windows.Forms.SaveFileDialog
        Me.errorProviderCertifierAccreditationScheme = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chkCreateHTMLDataReflectionReports = New System.Windows.Forms.CheckBox
        Me.txtProjectName = New gGlobalValidatedTextBoxCntrl
        Me.tabctrlProjectDetails.SuspendLayout()
        Me.tabBuildingDetails.SuspendLayout()
        Me.pnlRestrictedAccessXMLCombo.SuspendLayout()
        Me.pnlGeneralUPRNScotland.SuspendLayout()
        CType(Me.txtGeneralUPRNScotland, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBConsDate.SuspendLayout()
        Me.pnlBInspDate.SuspendLayout()
        Me.pnlGeneralMPRN.SuspendLayout()
        CType(Me.TxtGeneralMPRN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralUPRN.SuspendLayout()
        CType(Me.txtGeneralUPRN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJobReference.SuspendLayout()
        Me.pnlBuildingCity.SuspendLayout()
        Me.pnlBuildingPostCode.SuspendLayout()
        Me.pnlBuildingCounty.SuspendLayout()
        Me.tabSpecialConsiderations.SuspendLayout()
        Me.grpSpecConsModPort.SuspendLayout()
        Me.tabCertifierDetails.SuspendLayout()
        Me.tabctrlProjectDetailsCertifier.SuspendLayout()
        Me.tabPageCertifierDetails.SuspendLayout()
        Me.pnlCertifierPostCode.SuspendLayout()
        Me.pnlCertifierCity.SuspendLayout()
        Me.pnlCertifierCounty.SuspendLayout()
        Me.tabPageCertifierInsurance.SuspendLayout()
        CType(Me.nudCertifierInsurancePiLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRelatedTabPageDisclosure.SuspendLayout()
        Me.pnlCertifierRelatedPartyDisclosure.SuspendLayout()
        Me.pnlCertifierTransactionType.SuspendLayout()
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.SuspendLayout()
        Me.TabThermalBridgesNonMC.SuspendLayout()
        Me.TabPageBuildingSettings.SuspendLayout()
        Me.pnlMaxNumberStoreys.SuspendLayout()
        CType(Me.nudMaxNumberStoreys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlElectricPowerFactor.SuspendLayout()
        Me.pnlBuildingVolume.SuspendLayout()
        CType(Me.nudBuildingVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        CType(Me.nudBuildingFloorArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAirPermeabilityDefault.SuspendLayout()
        CType(Me.nudAirPermeabilityGlobalManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAirConditioningInspection.SuspendLayout()
        Me.pnlAirConditionEstimated.SuspendLayout()
        Me.pnlAirConditionTotalEffective.SuspendLayout()
        CType(Me.nudAirConditionTotalEffectiveRatedOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAirConditionInspection.SuspendLayout()
        Me.tabThermalBridgesMC.SuspendLayout()
        Me.tabOwnerDetails.SuspendLayout()
        Me.pnlOwnerPostCode.SuspendLayout()
        Me.pnlOwnerCity.SuspendLayout()
        Me.pnlOwnerCounty.SuspendLayout()
        Me.TabPageDistrictHeatingParams.SuspendLayout()
        Me.grpDHConversionPrim.SuspendLayout()
        CType(Me.nudDHConversionPrimManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExhaustSpecificFanPower.SuspendLayout()
        CType(Me.nudDHCO2F, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageEPBDRecast.SuspendLayout()
        Me.grpS6Parameters.SuspendLayout()
        CType(Me.errorProviderCertifierRegistrationNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errorProviderCertifierAccreditationScheme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'cboWeatherZone
        Me.cboWeatherZone.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboWeatherZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWeatherZone.Location = New System.Drawing.Point(592, 48)
        Me.cboWeatherZone.MaxDropDownItems = 25
        Me.cboWeatherZone.Name = "cboWeatherZone"
        Me.cboWeatherZone.Size = New System.Drawing.Size(144, 21)
        Me.cboWeatherZone.TabIndex = 7
        'lblWeatherZone
        Me.lblWeatherZone.AutoSize = True
        Me.lblWeatherZone.Location = New System.Drawing.Point(504, 52)
        Me.lblWeatherZone.Name = "lblWeatherZone"
        Me.lblWeatherZone.Size = New System.Drawing.Size(76, 13)
        Me.lblWeatherZone.TabIndex = 6
        Me.lblWeatherZone.Text = "Weather Zone"
        Me.lblWeatherZone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cboBuildingType
        Me.cboBuildingType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboBuildingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuildingType.Location = New System.Drawing.Point(88, 24)
        Me.cboBuildingType.MaxDropDownItems = 25
        Me.cboBuildingType.Name = "cboBuildingType"
        Me.cboBuildingType.Size = New System.Drawing.Size(648, 21)
        Me.cboBuildingType.TabIndex = 3
        'lblBuildingType
        Me.lblBuildingType.AutoSize = True
        Me.lblBuildingType.Location = New System.Drawing.Point(0, 28)
        Me.lblBuildingType.Name = "lblBuildingType"
        Me.lblBuildingType.Size = New System.Drawing.Size(71, 13)
        Me.lblBuildingType.TabIndex = 2
        Me.lblBuildingType.Text = "Building Type"
        Me.lblBuildingType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblProjectDetails
        Me.lblProjectDetails.AutoSize = True
        Me.lblProjectDetails.Location = New System.Drawing.Point(0, 245)
        Me.lblProjectDetails.Name = "lblProjectDetails"
        Me.lblProjectDetails.Size = New System.Drawing.Size(75, 13)
        Me.lblProjectDetails.TabIndex = 17
        Me.lblProjectDetails.Text = "Project Details"
        Me.lblProjectDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblProjectName
        Me.lblProjectName.AutoSize = True
        Me.lblProjectName.Location = New System.Drawing.Point(0, 4)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(71, 13)
        Me.lblProjectName.TabIndex = 0
        Me.lblProjectName.Text = "Project Name"
        Me.lblProjectName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'tabctrlProjectDetails
        Me.tabctrlProjectDetails.Controls.Add(Me.tabBuildingDetails)
        Me.tabctrlProjectDetails.Controls.Add(Me.tabSpecialConsiderations)
        Me.tabctrlProjectDetails.Controls.Add(Me.tabCertifierDetails)
        Me.tabctrlProjectDetails.Controls.Add(Me.TabThermalBridgesNonMC)
        Me.tabctrlProjectDetails.Controls.Add(Me.TabPageBuildingSettings)
        Me.tabctrlProjectDetails.Controls.Add(Me.TabPageAirConditioningInspection)
        Me.tabctrlProjectDetails.Controls.Add(Me.tabThermalBridgesMC)
        Me.tabctrlProjectDetails.Controls.Add(Me.tabOwnerDetails)
        Me.tabctrlProjectDetails.Controls.Add(Me.TabPageDistrictHeatingParams)
        Me.tabctrlProjectDetails.Controls.Add(Me.TabPageEPBDRecast)
        Me.HelpProvider1.SetHelpKeyword(Me.tabctrlProjectDetails, "PS.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabctrlProjectDetails, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabctrlProjectDetails.Location = New System.Drawing.Point(0, 272)
        Me.tabctrlProjectDetails.Name = "tabctrlProjectDetails"
        Me.tabctrlProjectDetails.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tabctrlProjectDetails, True)
        Me.tabctrlProjectDetails.Size = New System.Drawing.Size(760, 376)
        Me.tabctrlProjectDetails.TabIndex = 19
        'tabBuildingDetails
        Me.tabBuildingDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabBuildingDetails.Controls.Add(Me.pnlRestrictedAccessXMLCombo)
        Me.tabBuildingDetails.Controls.Add(Me.pnlGeneralUPRNScotland)
        Me.tabBuildingDetails.Controls.Add(Me.PnlBConsDate)
        Me.tabBuildingDetails.Controls.Add(Me.pnlBInspDate)
        Me.tabBuildingDetails.Controls.Add(Me.pnlGeneralMPRN)
        Me.tabBuildingDetails.Controls.Add(Me.pnlGeneralUPRN)
        Me.tabBuildingDetails.Controls.Add(Me.txtBuildingLocationDescription)
        Me.tabBuildingDetails.Controls.Add(Me.pnlJobReference)
        Me.tabBuildingDetails.Controls.Add(Me.pnlBuildingCity)
        Me.tabBuildingDetails.Controls.Add(Me.pnlBuildingPostCode)
        Me.tabBuildingDetails.Controls.Add(Me.txtBuildingAddressCont3)
        Me.tabBuildingDetails.Controls.Add(Me.lblLocationDescription)
        Me.tabBuildingDetails.Controls.Add(Me.txtBuildingAddressCont2)
        Me.tabBuildingDetails.Controls.Add(Me.txtBuildingAddressCont1)
        Me.tabBuildingDetails.Controls.Add(Me.txtBuildingAddress)
        Me.tabBuildingDetails.Controls.Add(Me.lblBuildingAddress)
        Me.tabBuildingDetails.Controls.Add(Me.Label1)
        Me.tabBuildingDetails.Controls.Add(Me.pnlBuildingCounty)
        Me.HelpProvider1.SetHelpKeyword(Me.tabBuildingDetails, "PS_building_details.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabBuildingDetails, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabBuildingDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabBuildingDetails.Name = "tabBuildingDetails"
        Me.HelpProvider1.SetShowHelp(Me.tabBuildingDetails, True)
        Me.tabBuildingDetails.Size = New System.Drawing.Size(752, 350)
        Me.tabBuildingDetails.TabIndex = 0
        Me.tabBuildingDetails.Text = "Building Details"
        'pnlRestrictedAccessXMLCombo
        Me.pnlRestrictedAccessXMLCombo.Controls.Add(Me.cboRestrictedAccessXMLCombo)
        Me.pnlRestrictedAccessXMLCombo.Controls.Add(Me.lblRestrictedAccessXMLCombo)
        Me.pnlRestrictedAccessXMLCombo.Location = New System.Drawing.Point(416, 232)
        Me.pnlRestrictedAccessXMLCombo.Name = "pnlRestrictedAccessXMLCombo"
        Me.pnlRestrictedAccessXMLCombo.Size = New System.Drawing.Size(320, 21)
        Me.pnlRestrictedAccessXMLCombo.TabIndex = 11
        'cboRestrictedAccessXMLCombo
        Me.cboRestrictedAccessXMLCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestrictedAccessXMLCombo.ItemHeight = 13
        Me.cboRestrictedAccessXMLCombo.Location = New System.Drawing.Point(101, 0)
        Me.cboRestrictedAccessXMLCombo.Name = "cboRestrictedAccessXMLCombo"
        Me.cboRestrictedAccessXMLCombo.Size = New System.Drawing.Size(203, 21)
        Me.cboRestrictedAccessXMLCombo.TabIndex = 1
        'lblRestrictedAccessXMLCombo
        Me.lblRestrictedAccessXMLCombo.AutoSize = True
        Me.lblRestrictedAccessXMLCombo.Location = New System.Drawing.Point(0, 4)
        Me.lblRestrictedAccessXMLCombo.Name = "lblRestrictedAccessXMLCombo"
        Me.lblRestrictedAccessXMLCombo.Size = New System.Drawing.Size(95, 13)
        Me.lblRestrictedAccessXMLCombo.TabIndex = 0
        Me.lblRestrictedAccessXMLCombo.Text = "Access Restriction"
        'pnlGeneralUPRNScotland
        Me.pnlGeneralUPRNScotland.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlGeneralUPRNScotland.Controls.Add(Me.txtGeneralUPRNScotland)
        Me.pnlGeneralUPRNScotland.Controls.Add(Me.lblGeneralUPRNScotland)
        Me.pnlGeneralUPRNScotland.Location = New System.Drawing.Point(16, 232)
        Me.pnlGeneralUPRNScotland.Name = "pnlGeneralUPRNScotland"
        Me.pnlGeneralUPRNScotland.Size = New System.Drawing.Size(272, 20)
        Me.pnlGeneralUPRNScotland.TabIndex = 10
        'txtGeneralUPRNScotland
        Me.txtGeneralUPRNScotland.Location = New System.Drawing.Point(112, 0)
        Me.txtGeneralUPRNScotland.Name = "txtGeneralUPRNScotland"
        Me.txtGeneralUPRNScotland.Size = New System.Drawing.Size(112, 20)
        Me.txtGeneralUPRNScotland.TabIndex = 0
        Me.txtGeneralUPRNScotland.Tag = Nothing
        Me.txtGeneralUPRNScotland.TextDetached = True
        'lblGeneralUPRNScotland
        Me.lblGeneralUPRNScotland.AutoSize = True
        Me.lblGeneralUPRNScotland.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGeneralUPRNScotland.Location = New System.Drawing.Point(0, 2)
        Me.lblGeneralUPRNScotland.Name = "lblGeneralUPRNScotland"
        Me.lblGeneralUPRNScotland.Size = New System.Drawing.Size(38, 13)
        Me.lblGeneralUPRNScotland.TabIndex = 1
        Me.lblGeneralUPRNScotland.Text = "UPRN"
        'PnlBConsDate
        Me.PnlBConsDate.Controls.Add(Me.dtpBConsDate)
        Me.PnlBConsDate.Controls.Add(Me.lblBConsDate)
        Me.PnlBConsDate.Location = New System.Drawing.Point(16, 264)
        Me.PnlBConsDate.Name = "PnlBConsDate"
        Me.PnlBConsDate.Size = New System.Drawing.Size(272, 20)
        Me.PnlBConsDate.TabIndex = 12
        'dtpBConsDate
        Me.dtpBConsDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpBConsDate.Location = New System.Drawing.Point(112, 0)
        Me.dtpBConsDate.Name = "dtpBConsDate"
        Me.dtpBConsDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpBConsDate.TabIndex = 1
        'lblBConsDate
        Me.lblBConsDate.AutoSize = True
        Me.lblBConsDate.Location = New System.Drawing.Point(0, 2)
        Me.lblBConsDate.Name = "lblBConsDate"
        Me.lblBConsDate.Size = New System.Drawing.Size(103, 13)
        Me.lblBConsDate.TabIndex = 0
        Me.lblBConsDate.Text = "Year of Construction"
        'pnlBInspDate
        Me.pnlBInspDate.Controls.Add(Me.dtpBInspDate)
        Me.pnlBInspDate.Controls.Add(Me.lblBInspDate)
        Me.pnlBInspDate.Location = New System.Drawing.Point(16, 264)
        Me.pnlBInspDate.Name = "pnlBInspDate"
        Me.pnlBInspDate.Size = New System.Drawing.Size(272, 20)
        Me.pnlBInspDate.TabIndex = 46
        'dtpBInspDate
        Me.dtpBInspDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpBInspDate.Location = New System.Drawing.Point(112, 0)
        Me.dtpBInspDate.Name = "dtpBInspDate"
        Me.dtpBInspDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpBInspDate.TabIndex = 0
        'lblBInspDate
        Me.lblBInspDate.AutoSize = True
        Me.lblBInspDate.Location = New System.Drawing.Point(0, 2)
        Me.lblBInspDate.Name = "lblBInspDate"
        Me.lblBInspDate.Size = New System.Drawing.Size(82, 13)
        Me.lblBInspDate.TabIndex = 0
        Me.lblBInspDate.Text = "Inspection Date"
        'pnlGeneralMPRN
        Me.pnlGeneralMPRN.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlGeneralMPRN.Controls.Add(Me.TxtGeneralMPRN)
        Me.pnlGeneralMPRN.Controls.Add(Me.lblGeneralMPRN)
        Me.pnlGeneralMPRN.Location = New System.Drawing.Point(16, 232)
        Me.pnlGeneralMPRN.Name = "pnlGeneralMPRN"
        Me.pnlGeneralMPRN.Size = New System.Drawing.Size(272, 20)
        Me.pnlGeneralMPRN.TabIndex = 43
        'TxtGeneralMPRN
        Me.TxtGeneralMPRN.Location = New System.Drawing.Point(112, 0)
        Me.TxtGeneralMPRN.Name = "TxtGeneralMPRN"
        Me.TxtGeneralMPRN.Size = New System.Drawing.Size(112, 20)
        Me.TxtGeneralMPRN.TabIndex = 1
        Me.TxtGeneralMPRN.Tag = Nothing
        Me.TxtGeneralMPRN.TextDetached = True
        'lblGeneralMPRN
        Me.lblGeneralMPRN.AutoSize = True
        Me.lblGeneralMPRN.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGeneralMPRN.Location = New System.Drawing.Point(0, 2)
        Me.lblGeneralMPRN.Name = "lblGeneralMPRN"
        Me.lblGeneralMPRN.Size = New System.Drawing.Size(39, 13)
        Me.lblGeneralMPRN.TabIndex = 0
        Me.lblGeneralMPRN.Text = "MPRN"
        'pnlGeneralUPRN
        Me.pnlGeneralUPRN.Controls.Add(Me.txtGeneralUPRN)
        Me.pnlGeneralUPRN.Controls.Add(Me.lblGeneralUPRN)
        Me.pnlGeneralUPRN.Location = New System.Drawing.Point(16, 232)
        Me.pnlGeneralUPRN.Name = "pnlGeneralUPRN"
        Me.pnlGeneralUPRN.Size = New System.Drawing.Size(272, 20)
        Me.pnlGeneralUPRN.TabIndex = 40
        'txtGeneralUPRN
        Me.txtGeneralUPRN.Location = New System.Drawing.Point(112, 0)
        Me.txtGeneralUPRN.Name = "txtGeneralUPRN"
        Me.txtGeneralUPRN.Size = New System.Drawing.Size(112, 20)
        Me.txtGeneralUPRN.TabIndex = 1
        Me.txtGeneralUPRN.Tag = Nothing
        Me.txtGeneralUPRN.TextDetached = True
        'lblGeneralUPRN
        Me.lblGeneralUPRN.AutoSize = True
        Me.lblGeneralUPRN.Location = New System.Drawing.Point(0, 2)
        Me.lblGeneralUPRN.Name = "lblGeneralUPRN"
        Me.lblGeneralUPRN.Size = New System.Drawing.Size(38, 13)
        Me.lblGeneralUPRN.TabIndex = 0
        Me.lblGeneralUPRN.Text = "UPRN"
        'txtBuildingLocationDescription
        Me.txtBuildingLocationDescription.AllowCharAt = False
        Me.txtBuildingLocationDescription.AutoCorrectEnabled = False
        Me.txtBuildingLocationDescription.CheckMinMax = False
        Me.txtBuildingLocationDescription.ConvertLettersToUpperCase = False
        Me.txtBuildingLocationDescription.DecimalPlaces = 0
        Me.txtBuildingLocationDescription.IncludeValueName = True
        Me.txtBuildingLocationDescription.InputCharSet = ""
        Me.txtBuildingLocationDescription.InputCharSetExclude = """@"
        Me.txtBuildingLocationDescription.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingLocationDescription.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingLocationDescription.Location = New System.Drawing.Point(128, 160)
        Me.txtBuildingLocationDescription.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingLocationDescription.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingLocationDescription.Multiline = True
        Me.txtBuildingLocationDescription.Name = "txtBuildingLocationDescription"
        Me.txtBuildingLocationDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBuildingLocationDescription.Size = New System.Drawing.Size(592, 64)
        Me.txtBuildingLocationDescription.TabIndex = 9
        Me.txtBuildingLocationDescription.UseBlankForOptional = False
        Me.txtBuildingLocationDescription.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingLocationDescription.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingLocationDescription.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingLocationDescription.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.TopRight
        Me.txtBuildingLocationDescription.ValidationIconPadding = 6
        Me.txtBuildingLocationDescription.ValidationIcons = True
        Me.txtBuildingLocationDescription.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingLocationDescription.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingLocationDescription.ValueNameLabel = Me.lblLocationDescription
        Me.txtBuildingLocationDescription.ValueNameRadioButton = Nothing
        Me.txtBuildingLocationDescription.ValueNameString = ""
        'lblLocationDescription
        Me.lblLocationDescription.AutoSize = True
        Me.lblLocationDescription.Location = New System.Drawing.Point(16, 160)
        Me.lblLocationDescription.Name = "lblLocationDescription"
        Me.lblLocationDescription.Size = New System.Drawing.Size(104, 13)
        Me.lblLocationDescription.TabIndex = 8
        Me.lblLocationDescription.Text = "Location Description"
        'pnlJobReference
        Me.pnlJobReference.Controls.Add(Me.txtJobReference)
        Me.pnlJobReference.Controls.Add(Me.lblJobReference)
        Me.pnlJobReference.Location = New System.Drawing.Point(416, 264)
        Me.pnlJobReference.Name = "pnlJobReference"
        Me.pnlJobReference.Size = New System.Drawing.Size(320, 20)
        Me.pnlJobReference.TabIndex = 13
        'txtJobReference
        Me.txtJobReference.AllowCharAt = False
        Me.txtJobReference.AutoCorrectEnabled = False
        Me.txtJobReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtJobReference.CheckMinMax = False
        Me.txtJobReference.ConvertLettersToUpperCase = False
        Me.txtJobReference.DecimalPlaces = 0
        Me.txtJobReference.IncludeValueName = True
        Me.txtJobReference.InputCharSet = ""
        Me.txtJobReference.InputCharSetExclude = """@"
        Me.txtJobReference.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtJobReference.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtJobReference.Location = New System.Drawing.Point(101, 0)
        Me.txtJobReference.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtJobReference.MaxLength = 20
        Me.txtJobReference.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtJobReference.Name = "txtJobReference"
        Me.txtJobReference.Size = New System.Drawing.Size(200, 20)
        Me.txtJobReference.TabIndex = 1
        Me.txtJobReference.UseBlankForOptional = False
        Me.txtJobReference.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtJobReference.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtJobReference.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtJobReference.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtJobReference.ValidationIconPadding = 6
        Me.txtJobReference.ValidationIcons = True
        Me.txtJobReference.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtJobReference.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtJobReference.ValueNameLabel = Me.lblJobReference
        Me.txtJobReference.ValueNameRadioButton = Nothing
        Me.txtJobReference.ValueNameString = ""
        'lblJobReference
        Me.lblJobReference.AutoSize = True
        Me.lblJobReference.Location = New System.Drawing.Point(0, 2)
        Me.lblJobReference.Name = "lblJobReference"
        Me.lblJobReference.Size = New System.Drawing.Size(72, 13)
        Me.lblJobReference.TabIndex = 0
        Me.lblJobReference.Text = "Job reference"
        'pnlBuildingCity
        Me.pnlBuildingCity.Controls.Add(Me.txtBuildingCity)
        Me.pnlBuildingCity.Controls.Add(Me.lblBuildingCity)
        Me.pnlBuildingCity.Location = New System.Drawing.Point(16, 128)
        Me.pnlBuildingCity.Name = "pnlBuildingCity"
        Me.pnlBuildingCity.Size = New System.Drawing.Size(432, 20)
        Me.pnlBuildingCity.TabIndex = 6
        'txtBuildingCity
        Me.txtBuildingCity.AllowCharAt = False
        Me.txtBuildingCity.AutoCorrectEnabled = False
        Me.txtBuildingCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingCity.CheckMinMax = False
        Me.txtBuildingCity.ConvertLettersToUpperCase = False
        Me.txtBuildingCity.DecimalPlaces = 0
        Me.txtBuildingCity.IncludeValueName = True
        Me.txtBuildingCity.InputCharSet = ""
        Me.txtBuildingCity.InputCharSetExclude = """@"
        Me.txtBuildingCity.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingCity.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingCity.Location = New System.Drawing.Point(112, 0)
        Me.txtBuildingCity.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingCity.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingCity.Name = "txtBuildingCity"
        Me.txtBuildingCity.Size = New System.Drawing.Size(296, 20)
        Me.txtBuildingCity.TabIndex = 1
        Me.txtBuildingCity.UseBlankForOptional = False
        Me.txtBuildingCity.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingCity.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingCity.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingCity.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingCity.ValidationIconPadding = 6
        Me.txtBuildingCity.ValidationIcons = True
        Me.txtBuildingCity.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingCity.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingCity.ValueNameLabel = Me.lblBuildingCity
        Me.txtBuildingCity.ValueNameRadioButton = Nothing
        Me.txtBuildingCity.ValueNameString = ""
        'lblBuildingCity
        Me.lblBuildingCity.AutoSize = True
        Me.lblBuildingCity.Location = New System.Drawing.Point(0, 4)
        Me.lblBuildingCity.Name = "lblBuildingCity"
        Me.lblBuildingCity.Size = New System.Drawing.Size(24, 13)
        Me.lblBuildingCity.TabIndex = 0
        Me.lblBuildingCity.Text = "City"
        'pnlBuildingPostCode
        Me.pnlBuildingPostCode.Controls.Add(Me.txtBuildingPostcode)
        Me.pnlBuildingPostCode.Controls.Add(Me.lblBuildingPostcode)
        Me.pnlBuildingPostCode.Location = New System.Drawing.Point(456, 128)
        Me.pnlBuildingPostCode.Name = "pnlBuildingPostCode"
        Me.pnlBuildingPostCode.Size = New System.Drawing.Size(288, 20)
        Me.pnlBuildingPostCode.TabIndex = 7
        'txtBuildingPostcode
        Me.txtBuildingPostcode.AllowCharAt = False
        Me.txtBuildingPostcode.AutoCorrectEnabled = False
        Me.txtBuildingPostcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingPostcode.CheckMinMax = False
        Me.txtBuildingPostcode.ConvertLettersToUpperCase = False
        Me.txtBuildingPostcode.DecimalPlaces = 0
        Me.txtBuildingPostcode.IncludeValueName = True
        Me.txtBuildingPostcode.InputCharSet = ""
        Me.txtBuildingPostcode.InputCharSetExclude = """@"
        Me.txtBuildingPostcode.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingPostcode.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingPostcode.Location = New System.Drawing.Point(64, 0)
        Me.txtBuildingPostcode.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingPostcode.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingPostcode.Name = "txtBuildingPostcode"
        Me.txtBuildingPostcode.Size = New System.Drawing.Size(200, 20)
        Me.txtBuildingPostcode.TabIndex = 1
        Me.txtBuildingPostcode.UseBlankForOptional = False
        Me.txtBuildingPostcode.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingPostcode.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingPostcode.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingPostcode.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingPostcode.ValidationIconPadding = 6
        Me.txtBuildingPostcode.ValidationIcons = True
        Me.txtBuildingPostcode.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingPostcode.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingPostcode.ValueNameLabel = Me.lblBuildingPostcode
        Me.txtBuildingPostcode.ValueNameRadioButton = Nothing
        Me.txtBuildingPostcode.ValueNameString = ""
        'lblBuildingPostcode
        Me.lblBuildingPostcode.AutoSize = True
        Me.lblBuildingPostcode.Location = New System.Drawing.Point(0, 4)
        Me.lblBuildingPostcode.Name = "lblBuildingPostcode"
        Me.lblBuildingPostcode.Size = New System.Drawing.Size(52, 13)
        Me.lblBuildingPostcode.TabIndex = 0
        Me.lblBuildingPostcode.Text = "Postcode"
        'txtBuildingAddressCont3
        Me.txtBuildingAddressCont3.AllowCharAt = False
        Me.txtBuildingAddressCont3.AutoCorrectEnabled = False
        Me.txtBuildingAddressCont3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingAddressCont3.CheckMinMax = False
        Me.txtBuildingAddressCont3.ConvertLettersToUpperCase = False
        Me.txtBuildingAddressCont3.DecimalPlaces = 0
        Me.txtBuildingAddressCont3.IncludeValueName = True
        Me.txtBuildingAddressCont3.InputCharSet = ""
        Me.txtBuildingAddressCont3.InputCharSetExclude = """@"
        Me.txtBuildingAddressCont3.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingAddressCont3.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingAddressCont3.Location = New System.Drawing.Point(128, 100)
        Me.txtBuildingAddressCont3.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont3.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont3.Name = "txtBuildingAddressCont3"
        Me.txtBuildingAddressCont3.Size = New System.Drawing.Size(592, 20)
        Me.txtBuildingAddressCont3.TabIndex = 5
        Me.txtBuildingAddressCont3.UseBlankForOptional = False
        Me.txtBuildingAddressCont3.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingAddressCont3.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingAddressCont3.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingAddressCont3.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingAddressCont3.ValidationIconPadding = 6
        Me.txtBuildingAddressCont3.ValidationIcons = True
        Me.txtBuildingAddressCont3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont3.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingAddressCont3.ValueNameLabel = Me.lblBuildingAddress
        Me.txtBuildingAddressCont3.ValueNameRadioButton = Nothing
        Me.txtBuildingAddressCont3.ValueNameString = ""
        'lblBuildingAddress
        Me.lblBuildingAddress.AutoSize = True
        Me.lblBuildingAddress.Location = New System.Drawing.Point(16, 44)
        Me.lblBuildingAddress.Name = "lblBuildingAddress"
        Me.lblBuildingAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblBuildingAddress.TabIndex = 1
        Me.lblBuildingAddress.Text = "Address"
        'txtBuildingAddressCont2
        Me.txtBuildingAddressCont2.AllowCharAt = False
        Me.txtBuildingAddressCont2.AutoCorrectEnabled = False
        Me.txtBuildingAddressCont2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingAddressCont2.CheckMinMax = False
        Me.txtBuildingAddressCont2.ConvertLettersToUpperCase = False
        Me.txtBuildingAddressCont2.DecimalPlaces = 0
        Me.txtBuildingAddressCont2.IncludeValueName = True
        Me.txtBuildingAddressCont2.InputCharSet = ""
        Me.txtBuildingAddressCont2.InputCharSetExclude = """@"
        Me.txtBuildingAddressCont2.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingAddressCont2.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingAddressCont2.Location = New System.Drawing.Point(128, 80)
        Me.txtBuildingAddressCont2.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont2.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont2.Name = "txtBuildingAddressCont2"
        Me.txtBuildingAddressCont2.Size = New System.Drawing.Size(592, 20)
        Me.txtBuildingAddressCont2.TabIndex = 4
        Me.txtBuildingAddressCont2.UseBlankForOptional = False
        Me.txtBuildingAddressCont2.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingAddressCont2.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingAddressCont2.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingAddressCont2.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingAddressCont2.ValidationIconPadding = 6
        Me.txtBuildingAddressCont2.ValidationIcons = True
        Me.txtBuildingAddressCont2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont2.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingAddressCont2.ValueNameLabel = Me.lblBuildingAddress
        Me.txtBuildingAddressCont2.ValueNameRadioButton = Nothing
        Me.txtBuildingAddressCont2.ValueNameString = ""
        'txtBuildingAddressCont1
        Me.txtBuildingAddressCont1.AllowCharAt = False
        Me.txtBuildingAddressCont1.AutoCorrectEnabled = False
        Me.txtBuildingAddressCont1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingAddressCont1.CheckMinMax = False
        Me.txtBuildingAddressCont1.ConvertLettersToUpperCase = False
        Me.txtBuildingAddressCont1.DecimalPlaces = 0
        Me.txtBuildingAddressCont1.IncludeValueName = True
        Me.txtBuildingAddressCont1.InputCharSet = ""
        Me.txtBuildingAddressCont1.InputCharSetExclude = """@"
        Me.txtBuildingAddressCont1.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtBuildingAddressCont1.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingAddressCont1.Location = New System.Drawing.Point(128, 60)
        Me.txtBuildingAddressCont1.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont1.Name = "txtBuildingAddressCont1"
        Me.txtBuildingAddressCont1.Size = New System.Drawing.Size(592, 20)
        Me.txtBuildingAddressCont1.TabIndex = 3
        Me.txtBuildingAddressCont1.UseBlankForOptional = False
        Me.txtBuildingAddressCont1.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingAddressCont1.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingAddressCont1.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingAddressCont1.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingAddressCont1.ValidationIconPadding = 6
        Me.txtBuildingAddressCont1.ValidationIcons = True
        Me.txtBuildingAddressCont1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddressCont1.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingAddressCont1.ValueNameLabel = Me.lblBuildingAddress
        Me.txtBuildingAddressCont1.ValueNameRadioButton = Nothing
        Me.txtBuildingAddressCont1.ValueNameString = ""
        'txtBuildingAddress
        Me.txtBuildingAddress.AllowCharAt = False
        Me.txtBuildingAddress.AutoCorrectEnabled = False
        Me.txtBuildingAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBuildingAddress.CheckMinMax = False
        Me.txtBuildingAddress.ConvertLettersToUpperCase = False
        Me.txtBuildingAddress.DecimalPlaces = 0
        Me.txtBuildingAddress.IncludeValueName = True
        Me.txtBuildingAddress.InputCharSet = ""
        Me.txtBuildingAddress.InputCharSetExclude = """@"
        Me.txtBuildingAddress.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
