Partial Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProjectSettings))
        Me.pnlAirConditionInspection.Location = New System.Drawing.Point(16, 272)
        Me.pnlAirConditionInspection.Name = "pnlAirConditionInspection"
        Me.pnlAirConditionInspection.Size = New System.Drawing.Size(688, 32)
        Me.pnlAirConditionInspection.TabIndex = 24
        '
        'ctlcboAirConditionInspection
        '
        Me.ctlcboAirConditionInspection.BackColor = System.Drawing.Color.White
        Me.ctlcboAirConditionInspection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ctlcboAirConditionInspection.IncludeValueName = True
        Me.ctlcboAirConditionInspection.Location = New System.Drawing.Point(408, 0)
        Me.ctlcboAirConditionInspection.Name = "ctlcboAirConditionInspection"
        Me.ctlcboAirConditionInspection.Size = New System.Drawing.Size(176, 21)
        Me.ctlcboAirConditionInspection.TabIndex = 1
        Me.ctlcboAirConditionInspection.ValidationHandleNotSet = False
        Me.ctlcboAirConditionInspection.ValidationHandleNotSetMessagePrefixForNotSet = ""
        Me.ctlcboAirConditionInspection.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.ctlcboAirConditionInspection.ValidationIconPadding = 6
        Me.ctlcboAirConditionInspection.ValidationIcons = True
        Me.ctlcboAirConditionInspection.ValueNameFrom = ctlCombo.eValueNameFrom.[String]
        Me.ctlcboAirConditionInspection.ValueNameLabel = Nothing
        Me.ctlcboAirConditionInspection.ValueNameString = ""
        '
        'lblAirConditionInspection
        '
        Me.lblAirConditionInspection.Location = New System.Drawing.Point(0, 0)
        Me.lblAirConditionInspection.Name = "lblAirConditionInspection"
        Me.lblAirConditionInspection.Size = New System.Drawing.Size(400, 32)
        Me.lblAirConditionInspection.TabIndex = 0
        Me.lblAirConditionInspection.Text = "Has an air conditioning inspection been commissioned for compliance with Energy P" & _
            "erformance of Building Regulations?"
        '
        'lblAirConditionWhatIsTotal
        '
        Me.lblAirConditionWhatIsTotal.AutoSize = True
        Me.lblAirConditionWhatIsTotal.Location = New System.Drawing.Point(16, 64)
        Me.lblAirConditionWhatIsTotal.Name = "lblAirConditionWhatIsTotal"
        Me.lblAirConditionWhatIsTotal.Size = New System.Drawing.Size(401, 13)
        Me.lblAirConditionWhatIsTotal.TabIndex = 2
        Me.lblAirConditionWhatIsTotal.Text = "What is the total effective rated output of the air conditioning system in the bu" & _
            "ilding?"
        '
        'chkAirConditionActualOutputUnknown
        '
        Me.chkAirConditionActualOutputUnknown.Location = New System.Drawing.Point(16, 88)
        Me.chkAirConditionActualOutputUnknown.Name = "chkAirConditionActualOutputUnknown"
        Me.chkAirConditionActualOutputUnknown.Size = New System.Drawing.Size(248, 18)
        Me.chkAirConditionActualOutputUnknown.TabIndex = 3
        Me.chkAirConditionActualOutputUnknown.Text = "Tick this box if the actual output is unknown"
        '
        'chkAirConditionInstalled
        '
        Me.chkAirConditionInstalled.Location = New System.Drawing.Point(16, 40)
        Me.chkAirConditionInstalled.Name = "chkAirConditionInstalled"
        Me.chkAirConditionInstalled.Size = New System.Drawing.Size(104, 18)
        Me.chkAirConditionInstalled.TabIndex = 1
        Me.chkAirConditionInstalled.Text = "Tick if yes"
        '
        'lblAirConditionDoesTheBuildingHave
        '
        Me.lblAirConditionDoesTheBuildingHave.AutoSize = True
        Me.lblAirConditionDoesTheBuildingHave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAirConditionDoesTheBuildingHave.Location = New System.Drawing.Point(16, 16)
        Me.lblAirConditionDoesTheBuildingHave.Name = "lblAirConditionDoesTheBuildingHave"
        Me.lblAirConditionDoesTheBuildingHave.Size = New System.Drawing.Size(296, 13)
        Me.lblAirConditionDoesTheBuildingHave.TabIndex = 0
        Me.lblAirConditionDoesTheBuildingHave.Text = "Does the building have an air conditioning system?"
        '
        'tabThermalBridgesMC
        '
        Me.tabThermalBridgesMC.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabThermalBridgesMC.Controls.Add(Me.gridThermalBridgesMC)
        Me.HelpProvider1.SetHelpKeyword(Me.tabThermalBridgesMC, "PS_thermal_metal.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabThermalBridgesMC, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabThermalBridgesMC.Location = New System.Drawing.Point(4, 22)
        Me.tabThermalBridgesMC.Name = "tabThermalBridgesMC"
        Me.HelpProvider1.SetShowHelp(Me.tabThermalBridgesMC, True)
        Me.tabThermalBridgesMC.Size = New System.Drawing.Size(752, 350)
        Me.tabThermalBridgesMC.TabIndex = 3
        Me.tabThermalBridgesMC.Text = "Thermal Bridges - Metal Cladding"
        '
        'gridThermalBridgesMC
        '
        Me.gridThermalBridgesMC.CheckedImage = CType(resources.GetObject("gridThermalBridgesMC.CheckedImage"), System.Drawing.Bitmap)
        Me.gridThermalBridgesMC.Location = New System.Drawing.Point(16, 16)
        Me.gridThermalBridgesMC.Name = "gridThermalBridgesMC"
        Me.gridThermalBridgesMC.Size = New System.Drawing.Size(512, 184)
        Me.gridThermalBridgesMC.TabIndex = 0
        Me.gridThermalBridgesMC.UncheckedImage = CType(resources.GetObject("gridThermalBridgesMC.UncheckedImage"), System.Drawing.Bitmap)
        '
        'tabOwnerDetails
        '
        Me.tabOwnerDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabOwnerDetails.Controls.Add(Me.pnlOwnerPostCode)
        Me.tabOwnerDetails.Controls.Add(Me.pnlOwnerCity)
        Me.tabOwnerDetails.Controls.Add(Me.Label2)
        Me.tabOwnerDetails.Controls.Add(Me.lblOwnerAddress)
        Me.tabOwnerDetails.Controls.Add(Me.lblOwnerName)
        Me.tabOwnerDetails.Controls.Add(Me.lblOwnerPhoneNo)
        Me.tabOwnerDetails.Controls.Add(Me.pnlOwnerCounty)
        Me.tabOwnerDetails.Controls.Add(Me.txtOwnerAddress)
        Me.tabOwnerDetails.Controls.Add(Me.txtOwnerName)
        Me.tabOwnerDetails.Controls.Add(Me.txtOwnerPhoneNo)
        Me.HelpProvider1.SetHelpKeyword(Me.tabOwnerDetails, "PS_owner_details.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabOwnerDetails, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabOwnerDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabOwnerDetails.Name = "tabOwnerDetails"
        Me.HelpProvider1.SetShowHelp(Me.tabOwnerDetails, True)
        Me.tabOwnerDetails.Size = New System.Drawing.Size(752, 350)
        Me.tabOwnerDetails.TabIndex = 1
        Me.tabOwnerDetails.Text = "Owner Details"
        '
        'pnlOwnerPostCode
        '
        Me.pnlOwnerPostCode.Controls.Add(Me.lblOwnerPostcode)
        Me.pnlOwnerPostCode.Controls.Add(Me.txtOwnerPostcode)
        Me.pnlOwnerPostCode.Location = New System.Drawing.Point(392, 160)
        Me.pnlOwnerPostCode.Name = "pnlOwnerPostCode"
        Me.pnlOwnerPostCode.Size = New System.Drawing.Size(344, 20)
        Me.pnlOwnerPostCode.TabIndex = 8
        '
        'lblOwnerPostcode
        '
        Me.lblOwnerPostcode.AutoSize = True
        Me.lblOwnerPostcode.Location = New System.Drawing.Point(0, 4)
        Me.lblOwnerPostcode.Name = "lblOwnerPostcode"
        Me.lblOwnerPostcode.Size = New System.Drawing.Size(52, 13)
        Me.lblOwnerPostcode.TabIndex = 0
        Me.lblOwnerPostcode.Text = "Postcode"
        '
        'txtOwnerPostcode
        '
        Me.txtOwnerPostcode.AllowCharAt = False
        Me.txtOwnerPostcode.AutoCorrectEnabled = False
        Me.txtOwnerPostcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerPostcode.CheckMinMax = False
        Me.txtOwnerPostcode.ConvertLettersToUpperCase = False
        Me.txtOwnerPostcode.DecimalPlaces = 0
        Me.txtOwnerPostcode.IncludeValueName = True
        Me.txtOwnerPostcode.InputCharSet = ""
        Me.txtOwnerPostcode.InputCharSetExclude = """@"
        Me.txtOwnerPostcode.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerPostcode.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerPostcode.Location = New System.Drawing.Point(72, 0)
        Me.txtOwnerPostcode.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPostcode.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPostcode.Name = "txtOwnerPostcode"
        Me.txtOwnerPostcode.Size = New System.Drawing.Size(256, 20)
        Me.txtOwnerPostcode.TabIndex = 1
        Me.txtOwnerPostcode.UseBlankForOptional = False
        Me.txtOwnerPostcode.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerPostcode.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerPostcode.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerPostcode.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerPostcode.ValidationIconPadding = 6
        Me.txtOwnerPostcode.ValidationIcons = True
        Me.txtOwnerPostcode.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPostcode.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerPostcode.ValueNameLabel = Me.lblOwnerPostcode
        Me.txtOwnerPostcode.ValueNameRadioButton = Nothing
        Me.txtOwnerPostcode.ValueNameString = ""
        '
        'pnlOwnerCity
        '
        Me.pnlOwnerCity.Controls.Add(Me.lblOwnerCity)
        Me.pnlOwnerCity.Controls.Add(Me.txtOwnerCity)
        Me.pnlOwnerCity.Location = New System.Drawing.Point(32, 160)
        Me.pnlOwnerCity.Name = "pnlOwnerCity"
        Me.pnlOwnerCity.Size = New System.Drawing.Size(352, 20)
        Me.pnlOwnerCity.TabIndex = 7
        '
        'lblOwnerCity
        '
        Me.lblOwnerCity.AutoSize = True
        Me.lblOwnerCity.Location = New System.Drawing.Point(0, 4)
        Me.lblOwnerCity.Name = "lblOwnerCity"
        Me.lblOwnerCity.Size = New System.Drawing.Size(24, 13)
        Me.lblOwnerCity.TabIndex = 0
        Me.lblOwnerCity.Text = "City"
        '
        'txtOwnerCity
        '
        Me.txtOwnerCity.AllowCharAt = False
        Me.txtOwnerCity.AutoCorrectEnabled = False
        Me.txtOwnerCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerCity.CheckMinMax = False
        Me.txtOwnerCity.ConvertLettersToUpperCase = False
        Me.txtOwnerCity.DecimalPlaces = 0
        Me.txtOwnerCity.IncludeValueName = True
        Me.txtOwnerCity.InputCharSet = ""
        Me.txtOwnerCity.InputCharSetExclude = """@"
        Me.txtOwnerCity.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerCity.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerCity.Location = New System.Drawing.Point(96, 0)
        Me.txtOwnerCity.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCity.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCity.Name = "txtOwnerCity"
        Me.txtOwnerCity.Size = New System.Drawing.Size(216, 20)
        Me.txtOwnerCity.TabIndex = 1
        Me.txtOwnerCity.UseBlankForOptional = False
        Me.txtOwnerCity.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerCity.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerCity.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerCity.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerCity.ValidationIconPadding = 6
        Me.txtOwnerCity.ValidationIcons = True
        Me.txtOwnerCity.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCity.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerCity.ValueNameLabel = Me.lblOwnerCity
        Me.txtOwnerCity.ValueNameRadioButton = Nothing
        Me.txtOwnerCity.ValueNameString = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(152, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(384, 26)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "It is not necessary to fill the fields in this tab in if you only want to perform " & _
            "a ""Quick Check"". They will be needed for a full SBEM calculation though."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOwnerAddress
        '
        Me.lblOwnerAddress.AutoSize = True
        Me.lblOwnerAddress.Location = New System.Drawing.Point(32, 132)
        Me.lblOwnerAddress.Name = "lblOwnerAddress"
        Me.lblOwnerAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblOwnerAddress.TabIndex = 5
        Me.lblOwnerAddress.Text = "Address"
        '
        'lblOwnerName
        '
        Me.lblOwnerName.AutoSize = True
        Me.lblOwnerName.Location = New System.Drawing.Point(32, 68)
        Me.lblOwnerName.Name = "lblOwnerName"
        Me.lblOwnerName.Size = New System.Drawing.Size(35, 13)
        Me.lblOwnerName.TabIndex = 1
        Me.lblOwnerName.Text = "Name"
        '
        'lblOwnerPhoneNo
        '
        Me.lblOwnerPhoneNo.AutoSize = True
        Me.lblOwnerPhoneNo.Location = New System.Drawing.Point(32, 100)
        Me.lblOwnerPhoneNo.Name = "lblOwnerPhoneNo"
        Me.lblOwnerPhoneNo.Size = New System.Drawing.Size(55, 13)
        Me.lblOwnerPhoneNo.TabIndex = 3
        Me.lblOwnerPhoneNo.Text = "Phone No"
        '
        'pnlOwnerCounty
        '
        Me.pnlOwnerCounty.Controls.Add(Me.lblOwnerCounty)
        Me.pnlOwnerCounty.Controls.Add(Me.txtOwnerCounty)
        Me.pnlOwnerCounty.Location = New System.Drawing.Point(32, 192)
        Me.pnlOwnerCounty.Name = "pnlOwnerCounty"
        Me.pnlOwnerCounty.Size = New System.Drawing.Size(704, 20)
        Me.pnlOwnerCounty.TabIndex = 9
        Me.pnlOwnerCounty.Visible = False
        '
        'lblOwnerCounty
        '
        Me.lblOwnerCounty.AutoSize = True
        Me.lblOwnerCounty.Location = New System.Drawing.Point(0, 4)
        Me.lblOwnerCounty.Name = "lblOwnerCounty"
        Me.lblOwnerCounty.Size = New System.Drawing.Size(40, 13)
        Me.lblOwnerCounty.TabIndex = 0
        Me.lblOwnerCounty.Text = "County"
        '
        'txtOwnerCounty
        '
        Me.txtOwnerCounty.AllowCharAt = False
        Me.txtOwnerCounty.AutoCorrectEnabled = False
        Me.txtOwnerCounty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerCounty.CheckMinMax = False
        Me.txtOwnerCounty.ConvertLettersToUpperCase = False
        Me.txtOwnerCounty.DecimalPlaces = 0
        Me.txtOwnerCounty.IncludeValueName = True
        Me.txtOwnerCounty.InputCharSet = ""
        Me.txtOwnerCounty.InputCharSetExclude = """@"
        Me.txtOwnerCounty.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerCounty.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerCounty.Location = New System.Drawing.Point(96, 0)
        Me.txtOwnerCounty.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCounty.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCounty.Name = "txtOwnerCounty"
        Me.txtOwnerCounty.Size = New System.Drawing.Size(592, 20)
        Me.txtOwnerCounty.TabIndex = 1
        Me.txtOwnerCounty.UseBlankForOptional = False
        Me.txtOwnerCounty.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerCounty.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerCounty.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerCounty.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerCounty.ValidationIconPadding = 6
        Me.txtOwnerCounty.ValidationIcons = True
        Me.txtOwnerCounty.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerCounty.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerCounty.ValueNameLabel = Me.lblOwnerCounty
        Me.txtOwnerCounty.ValueNameRadioButton = Nothing
        Me.txtOwnerCounty.ValueNameString = ""
        '
        'txtOwnerAddress
        '
        Me.txtOwnerAddress.AllowCharAt = False
        Me.txtOwnerAddress.AutoCorrectEnabled = False
        Me.txtOwnerAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerAddress.CheckMinMax = False
        Me.txtOwnerAddress.ConvertLettersToUpperCase = False
        Me.txtOwnerAddress.DecimalPlaces = 0
        Me.txtOwnerAddress.IncludeValueName = True
        Me.txtOwnerAddress.InputCharSet = ""
        Me.txtOwnerAddress.InputCharSetExclude = """@"
        Me.txtOwnerAddress.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerAddress.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerAddress.Location = New System.Drawing.Point(128, 128)
        Me.txtOwnerAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerAddress.Name = "txtOwnerAddress"
        Me.txtOwnerAddress.Size = New System.Drawing.Size(592, 20)
        Me.txtOwnerAddress.TabIndex = 6
        Me.txtOwnerAddress.UseBlankForOptional = False
        Me.txtOwnerAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerAddress.ValidationIconPadding = 6
        Me.txtOwnerAddress.ValidationIcons = True
        Me.txtOwnerAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerAddress.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerAddress.ValueNameLabel = Me.lblOwnerAddress
        Me.txtOwnerAddress.ValueNameRadioButton = Nothing
        Me.txtOwnerAddress.ValueNameString = ""
        '
        'txtOwnerName
        '
        Me.txtOwnerName.AllowCharAt = False
        Me.txtOwnerName.AutoCorrectEnabled = False
        Me.txtOwnerName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerName.CheckMinMax = False
        Me.txtOwnerName.ConvertLettersToUpperCase = False
        Me.txtOwnerName.DecimalPlaces = 0
        Me.txtOwnerName.IncludeValueName = True
        Me.txtOwnerName.InputCharSet = ""
        Me.txtOwnerName.InputCharSetExclude = """@"
        Me.txtOwnerName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerName.Location = New System.Drawing.Point(128, 64)
        Me.txtOwnerName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerName.Name = "txtOwnerName"
        Me.txtOwnerName.Size = New System.Drawing.Size(592, 20)
        Me.txtOwnerName.TabIndex = 2
        Me.txtOwnerName.UseBlankForOptional = False
        Me.txtOwnerName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerName.ValidationIconPadding = 6
        Me.txtOwnerName.ValidationIcons = True
        Me.txtOwnerName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerName.ValueNameLabel = Me.lblOwnerName
        Me.txtOwnerName.ValueNameRadioButton = Nothing
        Me.txtOwnerName.ValueNameString = ""
        '
        'txtOwnerPhoneNo
        '
        Me.txtOwnerPhoneNo.AllowCharAt = False
        Me.txtOwnerPhoneNo.AutoCorrectEnabled = False
        Me.txtOwnerPhoneNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOwnerPhoneNo.CheckMinMax = False
        Me.txtOwnerPhoneNo.ConvertLettersToUpperCase = False
        Me.txtOwnerPhoneNo.DecimalPlaces = 0
        Me.txtOwnerPhoneNo.IncludeValueName = True
        Me.txtOwnerPhoneNo.InputCharSet = ""
        Me.txtOwnerPhoneNo.InputCharSetExclude = """@"
        Me.txtOwnerPhoneNo.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtOwnerPhoneNo.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtOwnerPhoneNo.Location = New System.Drawing.Point(128, 96)
        Me.txtOwnerPhoneNo.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPhoneNo.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPhoneNo.Name = "txtOwnerPhoneNo"
        Me.txtOwnerPhoneNo.Size = New System.Drawing.Size(208, 20)
        Me.txtOwnerPhoneNo.TabIndex = 4
        Me.txtOwnerPhoneNo.UseBlankForOptional = False
        Me.txtOwnerPhoneNo.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtOwnerPhoneNo.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtOwnerPhoneNo.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtOwnerPhoneNo.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtOwnerPhoneNo.ValidationIconPadding = 6
        Me.txtOwnerPhoneNo.ValidationIcons = True
        Me.txtOwnerPhoneNo.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOwnerPhoneNo.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtOwnerPhoneNo.ValueNameLabel = Me.lblOwnerPhoneNo
        Me.txtOwnerPhoneNo.ValueNameRadioButton = Nothing
        Me.txtOwnerPhoneNo.ValueNameString = ""
        '
        'TabPageDistrictHeatingParams
        '
        Me.TabPageDistrictHeatingParams.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageDistrictHeatingParams.Controls.Add(Me.grpDHConversionPrim)
        Me.TabPageDistrictHeatingParams.Controls.Add(Me.grpExhaustSpecificFanPower)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageDistrictHeatingParams, "PS_district_heating_parameters.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageDistrictHeatingParams, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageDistrictHeatingParams.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDistrictHeatingParams.Name = "TabPageDistrictHeatingParams"
        Me.HelpProvider1.SetShowHelp(Me.TabPageDistrictHeatingParams, True)
        Me.TabPageDistrictHeatingParams.Size = New System.Drawing.Size(752, 350)
        Me.TabPageDistrictHeatingParams.TabIndex = 5
        Me.TabPageDistrictHeatingParams.Text = "District Heating Parameters"
        '
        'grpDHConversionPrim
        '
        Me.grpDHConversionPrim.Controls.Add(Me.optDHConversionPrimDefault)
        Me.grpDHConversionPrim.Controls.Add(Me.lblDHConversionPrimDefault)
        Me.grpDHConversionPrim.Controls.Add(Me.lblDHConversionPrimDefaultUnit)
        Me.grpDHConversionPrim.Controls.Add(Me.optDHConversionPrimManual)
        Me.grpDHConversionPrim.Controls.Add(Me.lblDHConversionPrimManualUnit)
        Me.grpDHConversionPrim.Controls.Add(Me.nudDHConversionPrimManual)
        Me.grpDHConversionPrim.Location = New System.Drawing.Point(16, 128)
        Me.grpDHConversionPrim.Name = "grpDHConversionPrim"
        Me.grpDHConversionPrim.Size = New System.Drawing.Size(392, 96)
        Me.grpDHConversionPrim.TabIndex = 1
        Me.grpDHConversionPrim.TabStop = False
        Me.grpDHConversionPrim.Text = "Do you know the primary energy conversion factor of the DH network?"
        '
        'optDHConversionPrimDefault
        '
        Me.optDHConversionPrimDefault.Location = New System.Drawing.Point(16, 24)
        Me.optDHConversionPrimDefault.Name = "optDHConversionPrimDefault"
        Me.optDHConversionPrimDefault.Size = New System.Drawing.Size(96, 21)
        Me.optDHConversionPrimDefault.TabIndex = 0
        Me.optDHConversionPrimDefault.TabStop = True
        Me.optDHConversionPrimDefault.Text = "Use Default"
        '
        'lblDHConversionPrimDefault
        '
        Me.lblDHConversionPrimDefault.Location = New System.Drawing.Point(192, 24)
        Me.lblDHConversionPrimDefault.Name = "lblDHConversionPrimDefault"
        Me.lblDHConversionPrimDefault.Size = New System.Drawing.Size(80, 24)
        Me.lblDHConversionPrimDefault.TabIndex = 1
        Me.lblDHConversionPrimDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDHConversionPrimDefaultUnit
        '
        Me.lblDHConversionPrimDefaultUnit.AutoSize = True
        Me.lblDHConversionPrimDefaultUnit.Location = New System.Drawing.Point(288, 24)
        Me.lblDHConversionPrimDefaultUnit.Name = "lblDHConversionPrimDefaultUnit"
        Me.lblDHConversionPrimDefaultUnit.Size = New System.Drawing.Size(58, 13)
        Me.lblDHConversionPrimDefaultUnit.TabIndex = 2
        Me.lblDHConversionPrimDefaultUnit.Text = "kWh/kWh"
        Me.lblDHConversionPrimDefaultUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDHConversionPrimManual
        '
        Me.optDHConversionPrimManual.Checked = True
        Me.optDHConversionPrimManual.Location = New System.Drawing.Point(16, 56)
        Me.optDHConversionPrimManual.Name = "optDHConversionPrimManual"
        Me.optDHConversionPrimManual.Size = New System.Drawing.Size(112, 21)
        Me.optDHConversionPrimManual.TabIndex = 3
        Me.optDHConversionPrimManual.TabStop = True
        Me.optDHConversionPrimManual.Text = "Enter Manually"
        '
        'lblDHConversionPrimManualUnit
        '
        Me.lblDHConversionPrimManualUnit.AutoSize = True
        Me.lblDHConversionPrimManualUnit.Location = New System.Drawing.Point(288, 56)
        Me.lblDHConversionPrimManualUnit.Name = "lblDHConversionPrimManualUnit"
        Me.lblDHConversionPrimManualUnit.Size = New System.Drawing.Size(58, 13)
        Me.lblDHConversionPrimManualUnit.TabIndex = 5
        Me.lblDHConversionPrimManualUnit.Text = "kWh/kWh"
        Me.lblDHConversionPrimManualUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudDHConversionPrimManual
        '
        Me.nudDHConversionPrimManual.DecimalPlaces = 3
        Me.nudDHConversionPrimManual.IncludeValueName = True
        Me.nudDHConversionPrimManual.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudDHConversionPrimManual.Location = New System.Drawing.Point(192, 56)
        Me.nudDHConversionPrimManual.Maximum = New Decimal(New Integer() {999999999, 0, 0, 196608})
        Me.nudDHConversionPrimManual.Name = "nudDHConversionPrimManual"
        Me.nudDHConversionPrimManual.Size = New System.Drawing.Size(96, 20)
        Me.nudDHConversionPrimManual.TabIndex = 4
        Me.nudDHConversionPrimManual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDHConversionPrimManual.UseBlankForOptional = False
        Me.nudDHConversionPrimManual.ValidationIconPadding = 70
        Me.nudDHConversionPrimManual.ValidationIcons = True
        Me.nudDHConversionPrimManual.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDHConversionPrimManual.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudDHConversionPrimManual.ValueNameLabel = Nothing
        Me.nudDHConversionPrimManual.ValueNameRadioButton = Nothing
        Me.nudDHConversionPrimManual.ValueNameString = "Exhaust Specific Fan Power manually"
        '
        'grpExhaustSpecificFanPower
        '
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.optDHCO2FUseDefault)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblDefaultDHCO2F)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblDefaultDHCO2FUnit)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.optDHCO2FEnterManually)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.lblDHCO2FUnit)
        Me.grpExhaustSpecificFanPower.Controls.Add(Me.nudDHCO2F)
        Me.grpExhaustSpecificFanPower.Location = New System.Drawing.Point(16, 16)
        Me.grpExhaustSpecificFanPower.Name = "grpExhaustSpecificFanPower"
        Me.grpExhaustSpecificFanPower.Size = New System.Drawing.Size(392, 96)
        Me.grpExhaustSpecificFanPower.TabIndex = 0
        Me.grpExhaustSpecificFanPower.TabStop = False
        Me.grpExhaustSpecificFanPower.Text = "Do you know the carbon dioxide converstion factor of the DH network?"
        '
        'optDHCO2FUseDefault
        '
        Me.optDHCO2FUseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optDHCO2FUseDefault.Name = "optDHCO2FUseDefault"
        Me.optDHCO2FUseDefault.Size = New System.Drawing.Size(96, 21)
        Me.optDHCO2FUseDefault.TabIndex = 0
        Me.optDHCO2FUseDefault.TabStop = True
        Me.optDHCO2FUseDefault.Text = "Use Default"
        '
        'lblDefaultDHCO2F
        '
        Me.lblDefaultDHCO2F.Location = New System.Drawing.Point(192, 24)
        Me.lblDefaultDHCO2F.Name = "lblDefaultDHCO2F"
        Me.lblDefaultDHCO2F.Size = New System.Drawing.Size(80, 24)
        Me.lblDefaultDHCO2F.TabIndex = 1
        Me.lblDefaultDHCO2F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDefaultDHCO2FUnit
        '
        Me.lblDefaultDHCO2FUnit.Location = New System.Drawing.Point(288, 24)
        Me.lblDefaultDHCO2FUnit.Name = "lblDefaultDHCO2FUnit"
        Me.lblDefaultDHCO2FUnit.Size = New System.Drawing.Size(72, 24)
        Me.lblDefaultDHCO2FUnit.TabIndex = 2
        Me.lblDefaultDHCO2FUnit.Text = "kgCO2/kWh"
        Me.lblDefaultDHCO2FUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDHCO2FEnterManually
        '
        Me.optDHCO2FEnterManually.Checked = True
        Me.optDHCO2FEnterManually.Location = New System.Drawing.Point(16, 56)
        Me.optDHCO2FEnterManually.Name = "optDHCO2FEnterManually"
        Me.optDHCO2FEnterManually.Size = New System.Drawing.Size(112, 21)
        Me.optDHCO2FEnterManually.TabIndex = 3
        Me.optDHCO2FEnterManually.TabStop = True
        Me.optDHCO2FEnterManually.Text = "Enter Manually"
        '
        'lblDHCO2FUnit
        '
        Me.lblDHCO2FUnit.Location = New System.Drawing.Point(288, 56)
        Me.lblDHCO2FUnit.Name = "lblDHCO2FUnit"
        Me.lblDHCO2FUnit.Size = New System.Drawing.Size(72, 24)
        Me.lblDHCO2FUnit.TabIndex = 5
        Me.lblDHCO2FUnit.Text = "kgCO2/kWh"
        Me.lblDHCO2FUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudDHCO2F
        '
        Me.nudDHCO2F.DecimalPlaces = 3
        Me.nudDHCO2F.IncludeValueName = True
        Me.nudDHCO2F.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudDHCO2F.Location = New System.Drawing.Point(192, 56)
        Me.nudDHCO2F.Maximum = New Decimal(New Integer() {999999999, 0, 0, 196608})
        Me.nudDHCO2F.Name = "nudDHCO2F"
        Me.nudDHCO2F.Size = New System.Drawing.Size(96, 20)
        Me.nudDHCO2F.TabIndex = 4
        Me.nudDHCO2F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDHCO2F.UseBlankForOptional = False
        Me.nudDHCO2F.ValidationIconPadding = 70
        Me.nudDHCO2F.ValidationIcons = True
        Me.nudDHCO2F.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDHCO2F.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudDHCO2F.ValueNameLabel = Nothing
        Me.nudDHCO2F.ValueNameRadioButton = Nothing
        Me.nudDHCO2F.ValueNameString = "Exhaust Specific Fan Power manually"
        '
        'TabPageEPBDRecast
        '
        Me.TabPageEPBDRecast.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageEPBDRecast.Controls.Add(Me.lblEPCRecastNote)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_5)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_4)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_3)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_2)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_1)
        Me.TabPageEPBDRecast.Controls.Add(Me.chkEPCRecast_ALT_SYS_CONSIDER_0)
        Me.TabPageEPBDRecast.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEPBDRecast.Name = "TabPageEPBDRecast"
        Me.TabPageEPBDRecast.Size = New System.Drawing.Size(752, 350)
        Me.TabPageEPBDRecast.TabIndex = 9
        Me.TabPageEPBDRecast.Text = "EPBD Recast"
        '
        'lblEPCRecastNote
        '
        Me.lblEPCRecastNote.AutoSize = True
        Me.lblEPCRecastNote.Location = New System.Drawing.Point(26, 94)
        Me.lblEPCRecastNote.Name = "lblEPCRecastNote"
        Me.lblEPCRecastNote.Size = New System.Drawing.Size(398, 13)
        Me.lblEPCRecastNote.TabIndex = 2
        Me.lblEPCRecastNote.Text = "Tick where applicable if any such systems are used in the proposed design solutio" & _
            "n"
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_5
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.AutoSize = True
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.Location = New System.Drawing.Point(29, 191)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.Name = "chkEPCRecast_ALT_SYS_CONSIDER_5"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.Size = New System.Drawing.Size(78, 17)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.TabIndex = 6
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.Text = "Heat pump"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_5.UseVisualStyleBackColor = True
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_4
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.AutoSize = True
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.Location = New System.Drawing.Point(29, 168)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.Name = "chkEPCRecast_ALT_SYS_CONSIDER_4"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.Size = New System.Drawing.Size(168, 17)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.TabIndex = 5
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.Text = "District heating and/or cooling"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_4.UseVisualStyleBackColor = True
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_3
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.AutoSize = True
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.Location = New System.Drawing.Point(29, 145)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.Name = "chkEPCRecast_ALT_SYS_CONSIDER_3"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.Size = New System.Drawing.Size(48, 17)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.TabIndex = 4
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.Text = "CHP"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_3.UseVisualStyleBackColor = True
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_2
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.AutoSize = True
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.Location = New System.Drawing.Point(29, 122)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.Name = "chkEPCRecast_ALT_SYS_CONSIDER_2"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.Size = New System.Drawing.Size(150, 17)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.TabIndex = 3
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.Text = "Renewable energy system"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_2.UseVisualStyleBackColor = True
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_1
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.AutoSize = True
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.Location = New System.Drawing.Point(29, 63)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.Name = "chkEPCRecast_ALT_SYS_CONSIDER_1"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.Size = New System.Drawing.Size(523, 17)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.TabIndex = 1
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.Text = "Please confirm by ticking the box that evidence of such a feasibility assessment " & _
            "is available for inspection."
        Me.chkEPCRecast_ALT_SYS_CONSIDER_1.UseVisualStyleBackColor = True
        '
        'chkEPCRecast_ALT_SYS_CONSIDER_0
        '
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.Location = New System.Drawing.Point(29, 22)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.Name = "chkEPCRecast_ALT_SYS_CONSIDER_0"
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.Size = New System.Drawing.Size(655, 35)
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.TabIndex = 0
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.Text = resources.GetString("chkEPCRecast_ALT_SYS_CONSIDER_0.Text")
        Me.chkEPCRecast_ALT_SYS_CONSIDER_0.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'lblTypeOfAnalysis
        '
        Me.lblTypeOfAnalysis.AutoSize = True
        Me.lblTypeOfAnalysis.Location = New System.Drawing.Point(0, 52)
        Me.lblTypeOfAnalysis.Name = "lblTypeOfAnalysis"
        Me.lblTypeOfAnalysis.Size = New System.Drawing.Size(84, 13)
        Me.lblTypeOfAnalysis.TabIndex = 4
        Me.lblTypeOfAnalysis.Text = "Type of Analysis"
        Me.lblTypeOfAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTypeOfAnalysis
        '
        Me.cboTypeOfAnalysis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboTypeOfAnalysis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypeOfAnalysis.Location = New System.Drawing.Point(88, 48)
        Me.cboTypeOfAnalysis.Name = "cboTypeOfAnalysis"
        Me.cboTypeOfAnalysis.Size = New System.Drawing.Size(368, 21)
        Me.cboTypeOfAnalysis.TabIndex = 5
        '
        'lblStageOfAnalysis
        '
        Me.lblStageOfAnalysis.AutoSize = True
        Me.lblStageOfAnalysis.Enabled = False
        Me.lblStageOfAnalysis.Location = New System.Drawing.Point(0, 76)
        Me.lblStageOfAnalysis.Name = "lblStageOfAnalysis"
        Me.lblStageOfAnalysis.Size = New System.Drawing.Size(88, 13)
        Me.lblStageOfAnalysis.TabIndex = 8
        Me.lblStageOfAnalysis.Text = "Stage of Analysis"
        Me.lblStageOfAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboStageOfAnalysis
        '
        Me.cboStageOfAnalysis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStageOfAnalysis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStageOfAnalysis.Enabled = False
        Me.cboStageOfAnalysis.Location = New System.Drawing.Point(88, 72)
        Me.cboStageOfAnalysis.Name = "cboStageOfAnalysis"
        Me.cboStageOfAnalysis.Size = New System.Drawing.Size(368, 21)
        Me.cboStageOfAnalysis.TabIndex = 9
        '
        'grpS6Parameters
        '
        Me.grpS6Parameters.Controls.Add(Me.lblS_EPC_Type)
        Me.grpS6Parameters.Controls.Add(Me.cboS_EPC_Type)
        Me.grpS6Parameters.Controls.Add(Me.cboS6RenewableMain)
        Me.grpS6Parameters.Controls.Add(Me.lblMainRenewable)
        Me.grpS6Parameters.Controls.Add(Me.chkLightingVoltageReductionSchemeScotland)
        Me.grpS6Parameters.Controls.Add(Me.chkS6NVCredit)
        Me.grpS6Parameters.Controls.Add(Me.cboS6Type)
        Me.grpS6Parameters.Controls.Add(Me.lblS6Type)
        Me.grpS6Parameters.Enabled = False
        Me.grpS6Parameters.Location = New System.Drawing.Point(0, 144)
        Me.grpS6Parameters.Name = "grpS6Parameters"
        Me.grpS6Parameters.Size = New System.Drawing.Size(760, 89)
        Me.grpS6Parameters.TabIndex = 16
        Me.grpS6Parameters.TabStop = False
        Me.grpS6Parameters.Text = "Additional Parameters for Scottish Building Regulation"
        '
        'lblS_EPC_Type
        '
        Me.lblS_EPC_Type.AutoSize = True
        Me.lblS_EPC_Type.Location = New System.Drawing.Point(8, 22)
        Me.lblS_EPC_Type.Name = "lblS_EPC_Type"
        Me.lblS_EPC_Type.Size = New System.Drawing.Size(67, 13)
        Me.lblS_EPC_Type.TabIndex = 0
        Me.lblS_EPC_Type.Text = "Type of EPC"
        '
        'cboS_EPC_Type
        '
        Me.cboS_EPC_Type.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboS_EPC_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboS_EPC_Type.Enabled = False
        Me.cboS_EPC_Type.Location = New System.Drawing.Point(128, 18)
        Me.cboS_EPC_Type.Name = "cboS_EPC_Type"
        Me.cboS_EPC_Type.Size = New System.Drawing.Size(200, 21)
        Me.cboS_EPC_Type.TabIndex = 1
        '
        'cboS6RenewableMain
        '
        Me.cboS6RenewableMain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboS6RenewableMain.Location = New System.Drawing.Point(127, 42)
        Me.cboS6RenewableMain.Name = "cboS6RenewableMain"
        Me.cboS6RenewableMain.Size = New System.Drawing.Size(200, 21)
        Me.cboS6RenewableMain.TabIndex = 5
        '
        'lblMainRenewable
        '
        Me.lblMainRenewable.AutoSize = True
        Me.lblMainRenewable.Location = New System.Drawing.Point(7, 46)
        Me.lblMainRenewable.Name = "lblMainRenewable"
        Me.lblMainRenewable.Size = New System.Drawing.Size(117, 13)
        Me.lblMainRenewable.TabIndex = 4
        Me.lblMainRenewable.Text = "Main renewable source"
        '
        'chkLightingVoltageReductionSchemeScotland
        '
        Me.chkLightingVoltageReductionSchemeScotland.Location = New System.Drawing.Point(348, 44)
        Me.chkLightingVoltageReductionSchemeScotland.Name = "chkLightingVoltageReductionSchemeScotland"
        Me.chkLightingVoltageReductionSchemeScotland.Size = New System.Drawing.Size(320, 17)
        Me.chkLightingVoltageReductionSchemeScotland.TabIndex = 6
        Me.chkLightingVoltageReductionSchemeScotland.Text = "Building implements lighting voltage reduction scheme."
        '
        'chkS6NVCredit
        '
        Me.chkS6NVCredit.Enabled = False
        Me.chkS6NVCredit.Location = New System.Drawing.Point(11, 67)
        Me.chkS6NVCredit.Name = "chkS6NVCredit"
        Me.chkS6NVCredit.Size = New System.Drawing.Size(584, 17)
        Me.chkS6NVCredit.TabIndex = 7

    End Sub

End Class
