Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProjectSettings))
        Me.txtCertifierAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierAddress.ValidationIconPadding = 6
        Me.txtCertifierAddress.ValidationIcons = True
        Me.txtCertifierAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAddress.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierAddress.ValueNameLabel = Me.lblCertifierAddress
        Me.txtCertifierAddress.ValueNameRadioButton = Nothing
        Me.txtCertifierAddress.ValueNameString = ""
        '
        'pnlCertifierCounty
        '
        Me.pnlCertifierCounty.Controls.Add(Me.txtCertifierCounty)
        Me.pnlCertifierCounty.Controls.Add(Me.lblCertifierCounty)
        Me.pnlCertifierCounty.Location = New System.Drawing.Point(8, 70)
        Me.pnlCertifierCounty.Name = "pnlCertifierCounty"
        Me.pnlCertifierCounty.Size = New System.Drawing.Size(704, 20)
        Me.pnlCertifierCounty.TabIndex = 76
        Me.pnlCertifierCounty.Visible = False
        '
        'txtCertifierCounty
        '
        Me.txtCertifierCounty.AllowCharAt = False
        Me.txtCertifierCounty.AutoCorrectEnabled = False
        Me.txtCertifierCounty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierCounty.CheckMinMax = False
        Me.txtCertifierCounty.ConvertLettersToUpperCase = False
        Me.txtCertifierCounty.DecimalPlaces = 0
        Me.txtCertifierCounty.IncludeValueName = True
        Me.txtCertifierCounty.InputCharSet = ""
        Me.txtCertifierCounty.InputCharSetExclude = """@"
        Me.txtCertifierCounty.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierCounty.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierCounty.Location = New System.Drawing.Point(120, 0)
        Me.txtCertifierCounty.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCounty.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCounty.Name = "txtCertifierCounty"
        Me.txtCertifierCounty.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierCounty.TabIndex = 0
        Me.txtCertifierCounty.UseBlankForOptional = False
        Me.txtCertifierCounty.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierCounty.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierCounty.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierCounty.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierCounty.ValidationIconPadding = 6
        Me.txtCertifierCounty.ValidationIcons = True
        Me.txtCertifierCounty.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCounty.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtCertifierCounty.ValueNameLabel = Nothing
        Me.txtCertifierCounty.ValueNameRadioButton = Nothing
        Me.txtCertifierCounty.ValueNameString = ""
        '
        'lblCertifierCounty
        '
        Me.lblCertifierCounty.AutoSize = True
        Me.lblCertifierCounty.Location = New System.Drawing.Point(0, 2)
        Me.lblCertifierCounty.Name = "lblCertifierCounty"
        Me.lblCertifierCounty.Size = New System.Drawing.Size(40, 13)
        Me.lblCertifierCounty.TabIndex = 1
        Me.lblCertifierCounty.Text = "County"
        '
        'tabPageCertifierInsurance
        '
        Me.tabPageCertifierInsurance.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageCertifierInsurance.Controls.Add(Me.dtpCertifierInsuranceExpiryDate)
        Me.tabPageCertifierInsurance.Controls.Add(Me.dtpCertifierInsuranceEffectiveStartDate)
        Me.tabPageCertifierInsurance.Controls.Add(Me.lblCertifierInsurancePiLimit)
        Me.tabPageCertifierInsurance.Controls.Add(Me.lblCertifierInsuranceExpiryDate)
        Me.tabPageCertifierInsurance.Controls.Add(Me.lblCertifierInsuranceEffectiveStartDate)
        Me.tabPageCertifierInsurance.Controls.Add(Me.lblCertifierInsurancePolicyNumber)
        Me.tabPageCertifierInsurance.Controls.Add(Me.lblCertifierInsuranceCompany)
        Me.tabPageCertifierInsurance.Controls.Add(Me.txtCertifierInsurancePolicyNumber)
        Me.tabPageCertifierInsurance.Controls.Add(Me.txtCertifierInsuranceCompany)
        Me.tabPageCertifierInsurance.Controls.Add(Me.nudCertifierInsurancePiLimit)
        Me.HelpProvider1.SetHelpKeyword(Me.tabPageCertifierInsurance, "PS_certifier_details_tab_insurance.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabPageCertifierInsurance, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabPageCertifierInsurance.Location = New System.Drawing.Point(4, 22)
        Me.tabPageCertifierInsurance.Name = "tabPageCertifierInsurance"
        Me.HelpProvider1.SetShowHelp(Me.tabPageCertifierInsurance, True)
        Me.tabPageCertifierInsurance.Size = New System.Drawing.Size(720, 270)
        Me.tabPageCertifierInsurance.TabIndex = 1
        Me.tabPageCertifierInsurance.Text = "Insurance"
        '
        'dtpCertifierInsuranceExpiryDate
        '
        Me.dtpCertifierInsuranceExpiryDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCertifierInsuranceExpiryDate.Location = New System.Drawing.Point(120, 88)
        Me.dtpCertifierInsuranceExpiryDate.Name = "dtpCertifierInsuranceExpiryDate"
        Me.dtpCertifierInsuranceExpiryDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpCertifierInsuranceExpiryDate.TabIndex = 7
        '
        'dtpCertifierInsuranceEffectiveStartDate
        '
        Me.dtpCertifierInsuranceEffectiveStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCertifierInsuranceEffectiveStartDate.Location = New System.Drawing.Point(120, 64)
        Me.dtpCertifierInsuranceEffectiveStartDate.Name = "dtpCertifierInsuranceEffectiveStartDate"
        Me.dtpCertifierInsuranceEffectiveStartDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpCertifierInsuranceEffectiveStartDate.TabIndex = 5
        '
        'lblCertifierInsurancePiLimit
        '
        Me.lblCertifierInsurancePiLimit.Location = New System.Drawing.Point(16, 114)
        Me.lblCertifierInsurancePiLimit.Name = "lblCertifierInsurancePiLimit"
        Me.lblCertifierInsurancePiLimit.Size = New System.Drawing.Size(48, 16)
        Me.lblCertifierInsurancePiLimit.TabIndex = 8
        Me.lblCertifierInsurancePiLimit.Text = "PI Limit"
        '
        'lblCertifierInsuranceExpiryDate
        '
        Me.lblCertifierInsuranceExpiryDate.AutoSize = True
        Me.lblCertifierInsuranceExpiryDate.Location = New System.Drawing.Point(16, 92)
        Me.lblCertifierInsuranceExpiryDate.Name = "lblCertifierInsuranceExpiryDate"
        Me.lblCertifierInsuranceExpiryDate.Size = New System.Drawing.Size(61, 13)
        Me.lblCertifierInsuranceExpiryDate.TabIndex = 6
        Me.lblCertifierInsuranceExpiryDate.Text = "Expiry Date"
        '
        'lblCertifierInsuranceEffectiveStartDate
        '
        Me.lblCertifierInsuranceEffectiveStartDate.AutoSize = True
        Me.lblCertifierInsuranceEffectiveStartDate.Location = New System.Drawing.Point(16, 68)
        Me.lblCertifierInsuranceEffectiveStartDate.Name = "lblCertifierInsuranceEffectiveStartDate"
        Me.lblCertifierInsuranceEffectiveStartDate.Size = New System.Drawing.Size(73, 13)
        Me.lblCertifierInsuranceEffectiveStartDate.TabIndex = 4
        Me.lblCertifierInsuranceEffectiveStartDate.Text = "Effective date"
        '
        'lblCertifierInsurancePolicyNumber
        '
        Me.lblCertifierInsurancePolicyNumber.AutoSize = True
        Me.lblCertifierInsurancePolicyNumber.Location = New System.Drawing.Point(16, 44)
        Me.lblCertifierInsurancePolicyNumber.Name = "lblCertifierInsurancePolicyNumber"
        Me.lblCertifierInsurancePolicyNumber.Size = New System.Drawing.Size(73, 13)
        Me.lblCertifierInsurancePolicyNumber.TabIndex = 2
        Me.lblCertifierInsurancePolicyNumber.Text = "Policy number"
        '
        'lblCertifierInsuranceCompany
        '
        Me.lblCertifierInsuranceCompany.AutoSize = True
        Me.lblCertifierInsuranceCompany.Location = New System.Drawing.Point(16, 20)
        Me.lblCertifierInsuranceCompany.Name = "lblCertifierInsuranceCompany"
        Me.lblCertifierInsuranceCompany.Size = New System.Drawing.Size(86, 13)
        Me.lblCertifierInsuranceCompany.TabIndex = 0
        Me.lblCertifierInsuranceCompany.Text = "Insurer Company"
        '
        'txtCertifierInsurancePolicyNumber
        '
        Me.txtCertifierInsurancePolicyNumber.AllowCharAt = False
        Me.txtCertifierInsurancePolicyNumber.AutoCorrectEnabled = False
        Me.txtCertifierInsurancePolicyNumber.CheckMinMax = False
        Me.txtCertifierInsurancePolicyNumber.ConvertLettersToUpperCase = False
        Me.txtCertifierInsurancePolicyNumber.DecimalPlaces = 0
        Me.txtCertifierInsurancePolicyNumber.IncludeValueName = True
        Me.txtCertifierInsurancePolicyNumber.InputCharSet = ""
        Me.txtCertifierInsurancePolicyNumber.InputCharSetExclude = """@"
        Me.txtCertifierInsurancePolicyNumber.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierInsurancePolicyNumber.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierInsurancePolicyNumber.Location = New System.Drawing.Point(120, 40)
        Me.txtCertifierInsurancePolicyNumber.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsurancePolicyNumber.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsurancePolicyNumber.Name = "txtCertifierInsurancePolicyNumber"
        Me.txtCertifierInsurancePolicyNumber.Size = New System.Drawing.Size(128, 20)
        Me.txtCertifierInsurancePolicyNumber.TabIndex = 3
        Me.txtCertifierInsurancePolicyNumber.UseBlankForOptional = False
        Me.txtCertifierInsurancePolicyNumber.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierInsurancePolicyNumber.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierInsurancePolicyNumber.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierInsurancePolicyNumber.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierInsurancePolicyNumber.ValidationIconPadding = 6
        Me.txtCertifierInsurancePolicyNumber.ValidationIcons = True
        Me.txtCertifierInsurancePolicyNumber.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsurancePolicyNumber.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierInsurancePolicyNumber.ValueNameLabel = Me.lblCertifierInsurancePolicyNumber
        Me.txtCertifierInsurancePolicyNumber.ValueNameRadioButton = Nothing
        Me.txtCertifierInsurancePolicyNumber.ValueNameString = ""
        '
        'txtCertifierInsuranceCompany
        '
        Me.txtCertifierInsuranceCompany.AllowCharAt = False
        Me.txtCertifierInsuranceCompany.AutoCorrectEnabled = False
        Me.txtCertifierInsuranceCompany.CheckMinMax = False
        Me.txtCertifierInsuranceCompany.ConvertLettersToUpperCase = False
        Me.txtCertifierInsuranceCompany.DecimalPlaces = 0
        Me.txtCertifierInsuranceCompany.IncludeValueName = True
        Me.txtCertifierInsuranceCompany.InputCharSet = ""
        Me.txtCertifierInsuranceCompany.InputCharSetExclude = """@"
        Me.txtCertifierInsuranceCompany.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierInsuranceCompany.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierInsuranceCompany.Location = New System.Drawing.Point(120, 16)
        Me.txtCertifierInsuranceCompany.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsuranceCompany.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsuranceCompany.Name = "txtCertifierInsuranceCompany"
        Me.txtCertifierInsuranceCompany.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierInsuranceCompany.TabIndex = 1
        Me.txtCertifierInsuranceCompany.UseBlankForOptional = False
        Me.txtCertifierInsuranceCompany.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierInsuranceCompany.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierInsuranceCompany.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierInsuranceCompany.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierInsuranceCompany.ValidationIconPadding = 6
        Me.txtCertifierInsuranceCompany.ValidationIcons = True
        Me.txtCertifierInsuranceCompany.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierInsuranceCompany.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierInsuranceCompany.ValueNameLabel = Me.lblCertifierInsuranceCompany
        Me.txtCertifierInsuranceCompany.ValueNameRadioButton = Nothing
        Me.txtCertifierInsuranceCompany.ValueNameString = ""
        '
        'nudCertifierInsurancePiLimit
        '
        Me.nudCertifierInsurancePiLimit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCertifierInsurancePiLimit.IncludeValueName = True
        Me.nudCertifierInsurancePiLimit.Location = New System.Drawing.Point(120, 112)
        Me.nudCertifierInsurancePiLimit.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudCertifierInsurancePiLimit.Name = "nudCertifierInsurancePiLimit"
        Me.nudCertifierInsurancePiLimit.Size = New System.Drawing.Size(88, 20)
        Me.nudCertifierInsurancePiLimit.TabIndex = 9
        Me.nudCertifierInsurancePiLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCertifierInsurancePiLimit.UseBlankForOptional = False
        Me.nudCertifierInsurancePiLimit.ValidationIconPadding = 0
        Me.nudCertifierInsurancePiLimit.ValidationIcons = True
        Me.nudCertifierInsurancePiLimit.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCertifierInsurancePiLimit.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCertifierInsurancePiLimit.ValueNameLabel = Me.lblCertifierInsurancePiLimit
        Me.nudCertifierInsurancePiLimit.ValueNameRadioButton = Nothing
        Me.nudCertifierInsurancePiLimit.ValueNameString = ""
        '
        'TabPageRelatedTabPageDisclosure
        '
        Me.TabPageRelatedTabPageDisclosure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageRelatedTabPageDisclosure.Controls.Add(Me.pnlCertifierRelatedPartyDisclosure)
        Me.TabPageRelatedTabPageDisclosure.Controls.Add(Me.pnlCertifierTransactionType)
        Me.TabPageRelatedTabPageDisclosure.Controls.Add(Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageRelatedTabPageDisclosure, "PS_certifier_details_tab_related_party_disclosure.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageRelatedTabPageDisclosure, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageRelatedTabPageDisclosure.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRelatedTabPageDisclosure.Name = "TabPageRelatedTabPageDisclosure"
        Me.HelpProvider1.SetShowHelp(Me.TabPageRelatedTabPageDisclosure, True)
        Me.TabPageRelatedTabPageDisclosure.Size = New System.Drawing.Size(720, 270)
        Me.TabPageRelatedTabPageDisclosure.TabIndex = 2
        Me.TabPageRelatedTabPageDisclosure.Text = "Related Party Disclosure / Transaction type"
        '
        'pnlCertifierRelatedPartyDisclosure
        '
        Me.pnlCertifierRelatedPartyDisclosure.Controls.Add(Me.cboCRelPartDisc)
        Me.pnlCertifierRelatedPartyDisclosure.Controls.Add(Me.lblCRelPartDisc)
        Me.pnlCertifierRelatedPartyDisclosure.Location = New System.Drawing.Point(8, 190)
        Me.pnlCertifierRelatedPartyDisclosure.Name = "pnlCertifierRelatedPartyDisclosure"
        Me.pnlCertifierRelatedPartyDisclosure.Size = New System.Drawing.Size(696, 21)
        Me.pnlCertifierRelatedPartyDisclosure.TabIndex = 0
        '
        'cboCRelPartDisc
        '
        Me.cboCRelPartDisc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCRelPartDisc.Location = New System.Drawing.Point(136, 0)
        Me.cboCRelPartDisc.MaxDropDownItems = 25
        Me.cboCRelPartDisc.Name = "cboCRelPartDisc"
        Me.cboCRelPartDisc.Size = New System.Drawing.Size(552, 21)
        Me.cboCRelPartDisc.TabIndex = 1
        '
        'lblCRelPartDisc
        '
        Me.lblCRelPartDisc.AutoSize = True
        Me.lblCRelPartDisc.Location = New System.Drawing.Point(0, 4)
        Me.lblCRelPartDisc.Name = "lblCRelPartDisc"
        Me.lblCRelPartDisc.Size = New System.Drawing.Size(120, 13)
        Me.lblCRelPartDisc.TabIndex = 0
        Me.lblCRelPartDisc.Text = "Related party disclosure"
        '
        'pnlCertifierTransactionType
        '
        Me.pnlCertifierTransactionType.Controls.Add(Me.cboTransactionType)
        Me.pnlCertifierTransactionType.Controls.Add(Me.lblTransactionType)
        Me.pnlCertifierTransactionType.Location = New System.Drawing.Point(8, 217)
        Me.pnlCertifierTransactionType.Name = "pnlCertifierTransactionType"
        Me.pnlCertifierTransactionType.Size = New System.Drawing.Size(696, 21)
        Me.pnlCertifierTransactionType.TabIndex = 1
        '
        'cboTransactionType
        '
        Me.cboTransactionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransactionType.Location = New System.Drawing.Point(136, 0)
        Me.cboTransactionType.MaxDropDownItems = 25
        Me.cboTransactionType.Name = "cboTransactionType"
        Me.cboTransactionType.Size = New System.Drawing.Size(552, 21)
        Me.cboTransactionType.TabIndex = 1
        '
        'lblTransactionType
        '
        Me.lblTransactionType.AutoSize = True
        Me.lblTransactionType.Location = New System.Drawing.Point(0, 4)
        Me.lblTransactionType.Name = "lblTransactionType"
        Me.lblTransactionType.Size = New System.Drawing.Size(86, 13)
        Me.lblTransactionType.TabIndex = 0
        Me.lblTransactionType.Text = "Transaction type"
        '
        'pnlCertifierRelatedPartyDisclosureFreeTextOLD
        '
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.Controls.Add(Me.txtRelatedPartyDisclosure)
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.Controls.Add(Me.lblRelatedPartyDisclosure)
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.Location = New System.Drawing.Point(8, 16)
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.Name = "pnlCertifierRelatedPartyDisclosureFreeTextOLD"
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.Size = New System.Drawing.Size(688, 168)
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.TabIndex = 104
        '
        'txtRelatedPartyDisclosure
        '
        Me.txtRelatedPartyDisclosure.AllowCharAt = False
        Me.txtRelatedPartyDisclosure.AutoCorrectEnabled = False
        Me.txtRelatedPartyDisclosure.BackColor = System.Drawing.Color.LightGray
        Me.txtRelatedPartyDisclosure.CheckMinMax = False
        Me.txtRelatedPartyDisclosure.ConvertLettersToUpperCase = False
        Me.txtRelatedPartyDisclosure.DecimalPlaces = 0
        Me.txtRelatedPartyDisclosure.IncludeValueName = True
        Me.txtRelatedPartyDisclosure.InputCharSet = ""
        Me.txtRelatedPartyDisclosure.InputCharSetExclude = """@"
        Me.txtRelatedPartyDisclosure.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtRelatedPartyDisclosure.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtRelatedPartyDisclosure.Location = New System.Drawing.Point(136, 0)
        Me.txtRelatedPartyDisclosure.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRelatedPartyDisclosure.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRelatedPartyDisclosure.Multiline = True
        Me.txtRelatedPartyDisclosure.Name = "txtRelatedPartyDisclosure"
        Me.txtRelatedPartyDisclosure.ReadOnly = True
        Me.txtRelatedPartyDisclosure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRelatedPartyDisclosure.Size = New System.Drawing.Size(552, 168)
        Me.txtRelatedPartyDisclosure.TabIndex = 1
        Me.txtRelatedPartyDisclosure.UseBlankForOptional = False
        Me.txtRelatedPartyDisclosure.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtRelatedPartyDisclosure.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtRelatedPartyDisclosure.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtRelatedPartyDisclosure.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.TopRight
        Me.txtRelatedPartyDisclosure.ValidationIconPadding = 6
        Me.txtRelatedPartyDisclosure.ValidationIcons = True
        Me.txtRelatedPartyDisclosure.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRelatedPartyDisclosure.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtRelatedPartyDisclosure.ValueNameLabel = Me.lblRelatedPartyDisclosure
        Me.txtRelatedPartyDisclosure.ValueNameRadioButton = Nothing
        Me.txtRelatedPartyDisclosure.ValueNameString = ""
        '
        'lblRelatedPartyDisclosure
        '
        Me.lblRelatedPartyDisclosure.Location = New System.Drawing.Point(0, 0)
        Me.lblRelatedPartyDisclosure.Name = "lblRelatedPartyDisclosure"
        Me.lblRelatedPartyDisclosure.Size = New System.Drawing.Size(136, 56)
        Me.lblRelatedPartyDisclosure.TabIndex = 0
        Me.lblRelatedPartyDisclosure.Text = "Related party disclosure previously entered in Carbon Checker versions prior vers" & _
    "ion v1.5:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(200, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 26)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "It is not necessary to fill the fields in this tab in if you only want to perform" & _
    " a ""Quick Check"". They will be needed for a full SBEM calculation though."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabThermalBridgesNonMC
        '
        Me.TabThermalBridgesNonMC.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabThermalBridgesNonMC.Controls.Add(Me.gridThermalBridgesNonMC)
        Me.HelpProvider1.SetHelpKeyword(Me.TabThermalBridgesNonMC, "PS_thermal_non_metal.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabThermalBridgesNonMC, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabThermalBridgesNonMC.Location = New System.Drawing.Point(4, 22)
        Me.TabThermalBridgesNonMC.Name = "TabThermalBridgesNonMC"
        Me.HelpProvider1.SetShowHelp(Me.TabThermalBridgesNonMC, True)
        Me.TabThermalBridgesNonMC.Size = New System.Drawing.Size(752, 350)
        Me.TabThermalBridgesNonMC.TabIndex = 4
        Me.TabThermalBridgesNonMC.Text = "Thermal Bridges - Non Metal Cladding"
        '
        'gridThermalBridgesNonMC
        '
        Me.gridThermalBridgesNonMC.CheckedImage = CType(resources.GetObject("gridThermalBridgesNonMC.CheckedImage"), System.Drawing.Bitmap)
        Me.gridThermalBridgesNonMC.Location = New System.Drawing.Point(16, 16)
        Me.gridThermalBridgesNonMC.Name = "gridThermalBridgesNonMC"
        Me.gridThermalBridgesNonMC.Size = New System.Drawing.Size(512, 184)
        Me.gridThermalBridgesNonMC.TabIndex = 0
        Me.gridThermalBridgesNonMC.UncheckedImage = CType(resources.GetObject("gridThermalBridgesNonMC.UncheckedImage"), System.Drawing.Bitmap)
        '
        'TabPageBuildingSettings
        '
        Me.TabPageBuildingSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageBuildingSettings.Controls.Add(Me.chkLeniCalc)
        Me.TabPageBuildingSettings.Controls.Add(Me.pnlMaxNumberStoreys)
        Me.TabPageBuildingSettings.Controls.Add(Me.chkBuildingShellAndCore)
        Me.TabPageBuildingSettings.Controls.Add(Me.pnlElectricPowerFactor)
        Me.TabPageBuildingSettings.Controls.Add(Me.chkOutOfRangeWarning)
        Me.TabPageBuildingSettings.Controls.Add(Me.chkLightMetering)
        Me.TabPageBuildingSettings.Controls.Add(Me.pnlBuildingVolume)
        Me.TabPageBuildingSettings.Controls.Add(Me.pnlPanel1)
        Me.TabPageBuildingSettings.Controls.Add(Me.lblBuildingHeight)
        Me.TabPageBuildingSettings.Controls.Add(Me.GrpAirPermeabilityDefault)
        Me.TabPageBuildingSettings.Controls.Add(Me.chkSpecialConservationStatus)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageBuildingSettings, "PS_building_settings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageBuildingSettings, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageBuildingSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBuildingSettings.Name = "TabPageBuildingSettings"
        Me.HelpProvider1.SetShowHelp(Me.TabPageBuildingSettings, True)
        Me.TabPageBuildingSettings.Size = New System.Drawing.Size(752, 350)
        Me.TabPageBuildingSettings.TabIndex = 6
        Me.TabPageBuildingSettings.Text = "Building Settings"
        '
        'chkLeniCalc
        '
        Me.chkLeniCalc.Location = New System.Drawing.Point(7, 183)
        Me.chkLeniCalc.Name = "chkLeniCalc"
        Me.chkLeniCalc.Size = New System.Drawing.Size(264, 18)
        Me.chkLeniCalc.TabIndex = 7
        Me.chkLeniCalc.Text = "Has LENI calculation been carried out?"
        '
        'pnlMaxNumberStoreys
        '
        Me.pnlMaxNumberStoreys.Controls.Add(Me.nudMaxNumberStoreys)
        Me.pnlMaxNumberStoreys.Controls.Add(Me.lblMaxNumberStoreys)
        Me.pnlMaxNumberStoreys.Location = New System.Drawing.Point(7, 207)
        Me.pnlMaxNumberStoreys.Name = "pnlMaxNumberStoreys"
        Me.pnlMaxNumberStoreys.Size = New System.Drawing.Size(488, 20)
        Me.pnlMaxNumberStoreys.TabIndex = 8
        '
        'nudMaxNumberStoreys
        '
        Me.nudMaxNumberStoreys.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMaxNumberStoreys.IncludeValueName = True
        Me.nudMaxNumberStoreys.Location = New System.Drawing.Point(168, 0)
        Me.nudMaxNumberStoreys.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudMaxNumberStoreys.Name = "nudMaxNumberStoreys"
        Me.nudMaxNumberStoreys.Size = New System.Drawing.Size(104, 20)
        Me.nudMaxNumberStoreys.TabIndex = 1
        Me.nudMaxNumberStoreys.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMaxNumberStoreys.UseBlankForOptional = False
        Me.nudMaxNumberStoreys.ValidationIconPadding = 6
        Me.nudMaxNumberStoreys.ValidationIcons = True
        Me.nudMaxNumberStoreys.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudMaxNumberStoreys.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMaxNumberStoreys.ValueNameLabel = Me.lblMaxNumberStoreys
        Me.nudMaxNumberStoreys.ValueNameRadioButton = Nothing
        Me.nudMaxNumberStoreys.ValueNameString = ""
        '
        'lblMaxNumberStoreys
        '
        Me.lblMaxNumberStoreys.AutoSize = True
        Me.lblMaxNumberStoreys.Location = New System.Drawing.Point(0, 2)
        Me.lblMaxNumberStoreys.Name = "lblMaxNumberStoreys"
        Me.lblMaxNumberStoreys.Size = New System.Drawing.Size(141, 13)
        Me.lblMaxNumberStoreys.TabIndex = 0
        Me.lblMaxNumberStoreys.Text = "Maximum Number of Storeys"
        Me.lblMaxNumberStoreys.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBuildingShellAndCore
        '
        Me.chkBuildingShellAndCore.Location = New System.Drawing.Point(7, 135)
        Me.chkBuildingShellAndCore.Name = "chkBuildingShellAndCore"
        Me.chkBuildingShellAndCore.Size = New System.Drawing.Size(264, 18)
        Me.chkBuildingShellAndCore.TabIndex = 5
        Me.chkBuildingShellAndCore.Text = "Tick if the building is a Shell and Core building."
        '
        'pnlElectricPowerFactor
        '
        Me.pnlElectricPowerFactor.Controls.Add(Me.cboElectricPowerFactor)
        Me.pnlElectricPowerFactor.Controls.Add(Me.lblElectricPowerFactor)
        Me.pnlElectricPowerFactor.Location = New System.Drawing.Point(7, 60)
        Me.pnlElectricPowerFactor.Name = "pnlElectricPowerFactor"
        Me.pnlElectricPowerFactor.Size = New System.Drawing.Size(488, 21)
        Me.pnlElectricPowerFactor.TabIndex = 2
        '
        'cboElectricPowerFactor
        '
        Me.cboElectricPowerFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboElectricPowerFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElectricPowerFactor.Location = New System.Drawing.Point(168, 0)
        Me.cboElectricPowerFactor.Name = "cboElectricPowerFactor"
        Me.cboElectricPowerFactor.Size = New System.Drawing.Size(104, 21)
        Me.cboElectricPowerFactor.TabIndex = 1
        '
        'lblElectricPowerFactor
        '
        Me.lblElectricPowerFactor.AutoSize = True
        Me.lblElectricPowerFactor.Location = New System.Drawing.Point(0, 4)
        Me.lblElectricPowerFactor.Name = "lblElectricPowerFactor"
        Me.lblElectricPowerFactor.Size = New System.Drawing.Size(108, 13)
        Me.lblElectricPowerFactor.TabIndex = 0
        Me.lblElectricPowerFactor.Text = "Electric Power Factor"
        Me.lblElectricPowerFactor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOutOfRangeWarning
        '
        Me.chkOutOfRangeWarning.Location = New System.Drawing.Point(7, 111)
        Me.chkOutOfRangeWarning.Name = "chkOutOfRangeWarning"
        Me.chkOutOfRangeWarning.Size = New System.Drawing.Size(264, 18)
        Me.chkOutOfRangeWarning.TabIndex = 4
        Me.chkOutOfRangeWarning.Text = "System warns for out-of-range values"
        '
        'chkLightMetering
        '
        Me.chkLightMetering.Location = New System.Drawing.Point(7, 87)
        Me.chkLightMetering.Name = "chkLightMetering"
        Me.chkLightMetering.Size = New System.Drawing.Size(264, 18)
        Me.chkLightMetering.TabIndex = 3
        Me.chkLightMetering.Text = "Building Uses Light Metering"
        '
        'pnlBuildingVolume
        '
        Me.pnlBuildingVolume.Controls.Add(Me.nudBuildingVolume)
        Me.pnlBuildingVolume.Controls.Add(Me.lblBuildingVolume)
        Me.pnlBuildingVolume.Location = New System.Drawing.Point(8, 34)
        Me.pnlBuildingVolume.Name = "pnlBuildingVolume"
        Me.pnlBuildingVolume.Size = New System.Drawing.Size(488, 20)
        Me.pnlBuildingVolume.TabIndex = 1
        '
        'nudBuildingVolume
        '
        Me.nudBuildingVolume.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBuildingVolume.DecimalPlaces = 3
        Me.nudBuildingVolume.Enabled = False
        Me.nudBuildingVolume.IncludeValueName = True
        Me.nudBuildingVolume.Location = New System.Drawing.Point(168, 0)
        Me.nudBuildingVolume.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudBuildingVolume.Name = "nudBuildingVolume"
        Me.nudBuildingVolume.Size = New System.Drawing.Size(104, 20)
        Me.nudBuildingVolume.TabIndex = 1
        Me.nudBuildingVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuildingVolume.UseBlankForOptional = False
        Me.nudBuildingVolume.ValidationIconPadding = 6
        Me.nudBuildingVolume.ValidationIcons = True
        Me.nudBuildingVolume.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBuildingVolume.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudBuildingVolume.ValueNameLabel = Me.lblBuildingVolume
        Me.nudBuildingVolume.ValueNameRadioButton = Nothing
        Me.nudBuildingVolume.ValueNameString = ""
        '
        'lblBuildingVolume
        '
        Me.lblBuildingVolume.AutoSize = True
        Me.lblBuildingVolume.Location = New System.Drawing.Point(0, 2)
        Me.lblBuildingVolume.Name = "lblBuildingVolume"
        Me.lblBuildingVolume.Size = New System.Drawing.Size(102, 13)
        Me.lblBuildingVolume.TabIndex = 0
        Me.lblBuildingVolume.Text = "Building Volume (m³)"
        Me.lblBuildingVolume.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.nudBuildingFloorArea)
        Me.pnlPanel1.Controls.Add(Me.lblBuildingArea)
        Me.pnlPanel1.Controls.Add(Me.chkOverrideBuildingFloorArea)
        Me.pnlPanel1.Location = New System.Drawing.Point(8, 8)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(488, 20)
        Me.pnlPanel1.TabIndex = 0
        '
        'nudBuildingFloorArea
        '
        Me.nudBuildingFloorArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBuildingFloorArea.DecimalPlaces = 3
        Me.nudBuildingFloorArea.Enabled = False
        Me.nudBuildingFloorArea.IncludeValueName = True
        Me.nudBuildingFloorArea.Location = New System.Drawing.Point(168, 0)
        Me.nudBuildingFloorArea.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudBuildingFloorArea.Name = "nudBuildingFloorArea"
        Me.nudBuildingFloorArea.Size = New System.Drawing.Size(104, 20)
        Me.nudBuildingFloorArea.TabIndex = 1
        Me.nudBuildingFloorArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuildingFloorArea.UseBlankForOptional = False
        Me.nudBuildingFloorArea.ValidationIconPadding = 6
        Me.nudBuildingFloorArea.ValidationIcons = True
        Me.nudBuildingFloorArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBuildingFloorArea.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudBuildingFloorArea.ValueNameLabel = Me.lblBuildingArea
        Me.nudBuildingFloorArea.ValueNameRadioButton = Nothing
        Me.nudBuildingFloorArea.ValueNameString = ""
        '
        'lblBuildingArea
        '
        Me.lblBuildingArea.AutoSize = True
        Me.lblBuildingArea.Location = New System.Drawing.Point(0, 2)
        Me.lblBuildingArea.Name = "lblBuildingArea"
        Me.lblBuildingArea.Size = New System.Drawing.Size(115, 13)
        Me.lblBuildingArea.TabIndex = 0
        Me.lblBuildingArea.Text = "Building Floor Area (m²)"
        Me.lblBuildingArea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOverrideBuildingFloorArea
        '
        Me.chkOverrideBuildingFloorArea.Location = New System.Drawing.Point(320, 2)
        Me.chkOverrideBuildingFloorArea.Name = "chkOverrideBuildingFloorArea"
        Me.chkOverrideBuildingFloorArea.Size = New System.Drawing.Size(68, 16)
        Me.chkOverrideBuildingFloorArea.TabIndex = 2
        Me.chkOverrideBuildingFloorArea.Text = "Override"
        '
        'lblBuildingHeight
        '
        Me.lblBuildingHeight.Location = New System.Drawing.Point(8, 8)
        Me.lblBuildingHeight.Name = "lblBuildingHeight"
        Me.lblBuildingHeight.Size = New System.Drawing.Size(296, 16)
        Me.lblBuildingHeight.TabIndex = 44
        Me.lblBuildingHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrpAirPermeabilityDefault
        '
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.lblAirPermeabilityGlobalDefaultUnit)
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.lblAirPermeabilityGlobalDefault)
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.optAirPermeabilityGlobalUseManual)
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.optAirPermeabilityGlobalUseDefault)
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.nudAirPermeabilityGlobalManual)
        Me.GrpAirPermeabilityDefault.Controls.Add(Me.lblAirPermeabilityGlobalManualUnit)
        Me.GrpAirPermeabilityDefault.Location = New System.Drawing.Point(8, 256)
        Me.GrpAirPermeabilityDefault.Name = "GrpAirPermeabilityDefault"
        Me.GrpAirPermeabilityDefault.Size = New System.Drawing.Size(344, 80)
        Me.GrpAirPermeabilityDefault.TabIndex = 9
        Me.GrpAirPermeabilityDefault.TabStop = False
        Me.GrpAirPermeabilityDefault.Text = "Global Air Permeability at 50pa"
        '
        'lblAirPermeabilityGlobalDefaultUnit
        '
        Me.lblAirPermeabilityGlobalDefaultUnit.AutoSize = True
        Me.lblAirPermeabilityGlobalDefaultUnit.Location = New System.Drawing.Point(280, 24)
        Me.lblAirPermeabilityGlobalDefaultUnit.Name = "lblAirPermeabilityGlobalDefaultUnit"
        Me.lblAirPermeabilityGlobalDefaultUnit.Size = New System.Drawing.Size(45, 13)
        Me.lblAirPermeabilityGlobalDefaultUnit.TabIndex = 2
        Me.lblAirPermeabilityGlobalDefaultUnit.Text = "m³/h/m²"
        Me.lblAirPermeabilityGlobalDefaultUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAirPermeabilityGlobalDefault
        '
        Me.lblAirPermeabilityGlobalDefault.Location = New System.Drawing.Point(168, 24)
        Me.lblAirPermeabilityGlobalDefault.Name = "lblAirPermeabilityGlobalDefault"
        Me.lblAirPermeabilityGlobalDefault.Size = New System.Drawing.Size(100, 16)
        Me.lblAirPermeabilityGlobalDefault.TabIndex = 1
        '
        'optAirPermeabilityGlobalUseManual
        '
        Me.optAirPermeabilityGlobalUseManual.Location = New System.Drawing.Point(16, 48)
        Me.optAirPermeabilityGlobalUseManual.Name = "optAirPermeabilityGlobalUseManual"
        Me.optAirPermeabilityGlobalUseManual.Size = New System.Drawing.Size(104, 16)
        Me.optAirPermeabilityGlobalUseManual.TabIndex = 3
        Me.optAirPermeabilityGlobalUseManual.Text = "Enter Manually"
        '
        'optAirPermeabilityGlobalUseDefault
        '
        Me.optAirPermeabilityGlobalUseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optAirPermeabilityGlobalUseDefault.Name = "optAirPermeabilityGlobalUseDefault"
        Me.optAirPermeabilityGlobalUseDefault.Size = New System.Drawing.Size(104, 16)
        Me.optAirPermeabilityGlobalUseDefault.TabIndex = 0
        Me.optAirPermeabilityGlobalUseDefault.Text = "Use Default"
        '
        'nudAirPermeabilityGlobalManual
        '
        Me.nudAirPermeabilityGlobalManual.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAirPermeabilityGlobalManual.DecimalPlaces = 2
        Me.nudAirPermeabilityGlobalManual.IncludeValueName = True
        Me.nudAirPermeabilityGlobalManual.Location = New System.Drawing.Point(168, 46)
        Me.nudAirPermeabilityGlobalManual.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAirPermeabilityGlobalManual.Name = "nudAirPermeabilityGlobalManual"
        Me.nudAirPermeabilityGlobalManual.Size = New System.Drawing.Size(104, 20)
        Me.nudAirPermeabilityGlobalManual.TabIndex = 4
        Me.nudAirPermeabilityGlobalManual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAirPermeabilityGlobalManual.UseBlankForOptional = False
        Me.nudAirPermeabilityGlobalManual.ValidationIconPadding = 50
        Me.nudAirPermeabilityGlobalManual.ValidationIcons = True
        Me.nudAirPermeabilityGlobalManual.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAirPermeabilityGlobalManual.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAirPermeabilityGlobalManual.ValueNameLabel = Nothing
        Me.nudAirPermeabilityGlobalManual.ValueNameRadioButton = Nothing
        Me.nudAirPermeabilityGlobalManual.ValueNameString = ""
        '
        'lblAirPermeabilityGlobalManualUnit
        '
        Me.lblAirPermeabilityGlobalManualUnit.AutoSize = True
        Me.lblAirPermeabilityGlobalManualUnit.Location = New System.Drawing.Point(272, 48)
        Me.lblAirPermeabilityGlobalManualUnit.Name = "lblAirPermeabilityGlobalManualUnit"
        Me.lblAirPermeabilityGlobalManualUnit.Size = New System.Drawing.Size(45, 13)
        Me.lblAirPermeabilityGlobalManualUnit.TabIndex = 5
        Me.lblAirPermeabilityGlobalManualUnit.Text = "m³/h/m²"
        Me.lblAirPermeabilityGlobalManualUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSpecialConservationStatus
        '
        Me.chkSpecialConservationStatus.Location = New System.Drawing.Point(7, 159)
        Me.chkSpecialConservationStatus.Name = "chkSpecialConservationStatus"
        Me.chkSpecialConservationStatus.Size = New System.Drawing.Size(264, 18)
        Me.chkSpecialConservationStatus.TabIndex = 6
        Me.chkSpecialConservationStatus.Text = "Building is of special conservation status"
        '
        'TabPageAirConditioningInspection
        '
        Me.TabPageAirConditioningInspection.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageAirConditioningInspection.Controls.Add(Me.pnlAirConditionEstimated)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.pnlAirConditionTotalEffective)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.lblAirConditionRegularyInspection)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.pnlAirConditionInspection)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.lblAirConditionWhatIsTotal)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.chkAirConditionActualOutputUnknown)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.chkAirConditionInstalled)
        Me.TabPageAirConditioningInspection.Controls.Add(Me.lblAirConditionDoesTheBuildingHave)
        Me.TabPageAirConditioningInspection.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAirConditioningInspection.Name = "TabPageAirConditioningInspection"
        Me.TabPageAirConditioningInspection.Size = New System.Drawing.Size(752, 350)
        Me.TabPageAirConditioningInspection.TabIndex = 7
        Me.TabPageAirConditioningInspection.Text = "Air Conditioning Inspection"
        '
        'pnlAirConditionEstimated
        '
        Me.pnlAirConditionEstimated.Controls.Add(Me.lblAirConditionEstimated)
        Me.pnlAirConditionEstimated.Controls.Add(Me.ctlcboAirConditionEstimated)
        Me.pnlAirConditionEstimated.Controls.Add(Me.lblAirConditionEstimatedNote)
        Me.pnlAirConditionEstimated.Location = New System.Drawing.Point(16, 192)
        Me.pnlAirConditionEstimated.Name = "pnlAirConditionEstimated"
        Me.pnlAirConditionEstimated.Size = New System.Drawing.Size(688, 80)
        Me.pnlAirConditionEstimated.TabIndex = 4
        '
        'lblAirConditionEstimated
        '
        Me.lblAirConditionEstimated.AutoSize = True
        Me.lblAirConditionEstimated.Location = New System.Drawing.Point(0, 4)
        Me.lblAirConditionEstimated.Name = "lblAirConditionEstimated"
        Me.lblAirConditionEstimated.Size = New System.Drawing.Size(381, 13)
        Me.lblAirConditionEstimated.TabIndex = 0
        Me.lblAirConditionEstimated.Text = "What is the estimated total effective rated output of the air conditioning syste" & _
    "m?"
        '
        'ctlcboAirConditionEstimated
        '
        Me.ctlcboAirConditionEstimated.BackColor = System.Drawing.Color.White
        Me.ctlcboAirConditionEstimated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ctlcboAirConditionEstimated.IncludeValueName = True
        Me.ctlcboAirConditionEstimated.Location = New System.Drawing.Point(408, 0)
        Me.ctlcboAirConditionEstimated.Name = "ctlcboAirConditionEstimated"
        Me.ctlcboAirConditionEstimated.Size = New System.Drawing.Size(176, 21)
        Me.ctlcboAirConditionEstimated.TabIndex = 1
        Me.ctlcboAirConditionEstimated.ValidationHandleNotSet = False
        Me.ctlcboAirConditionEstimated.ValidationHandleNotSetMessagePrefixForNotSet = ""
        Me.ctlcboAirConditionEstimated.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.ctlcboAirConditionEstimated.ValidationIconPadding = 6
        Me.ctlcboAirConditionEstimated.ValidationIcons = True
        Me.ctlcboAirConditionEstimated.ValueNameFrom = ctlCombo.eValueNameFrom.String
        Me.ctlcboAirConditionEstimated.ValueNameLabel = Nothing
        Me.ctlcboAirConditionEstimated.ValueNameString = ""
        '
        'lblAirConditionEstimatedNote
        '
        Me.lblAirConditionEstimatedNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblAirConditionEstimatedNote.Location = New System.Drawing.Point(0, 24)
        Me.lblAirConditionEstimatedNote.Name = "lblAirConditionEstimatedNote"
        Me.lblAirConditionEstimatedNote.Size = New System.Drawing.Size(672, 48)
        Me.lblAirConditionEstimatedNote.TabIndex = 2
        Me.lblAirConditionEstimatedNote.Text = "<lblAirConditionEstimatedNote>"
        '
        'pnlAirConditionTotalEffective
        '
        Me.pnlAirConditionTotalEffective.Controls.Add(Me.lblAirConditionTotalEffectiveRatedOutput)
        Me.pnlAirConditionTotalEffective.Controls.Add(Me.nudAirConditionTotalEffectiveRatedOutput)
        Me.pnlAirConditionTotalEffective.Controls.Add(Me.lblAirConditionTotalEffectiveRatedOutputUnit)
        Me.pnlAirConditionTotalEffective.Controls.Add(Me.lblAirConditionTotalEffectiveNote)
        Me.pnlAirConditionTotalEffective.Location = New System.Drawing.Point(16, 112)
        Me.pnlAirConditionTotalEffective.Name = "pnlAirConditionTotalEffective"
        Me.pnlAirConditionTotalEffective.Size = New System.Drawing.Size(688, 80)
        Me.pnlAirConditionTotalEffective.TabIndex = 28
        '
        'lblAirConditionTotalEffectiveRatedOutput
        '
        Me.lblAirConditionTotalEffectiveRatedOutput.AutoSize = True
        Me.lblAirConditionTotalEffectiveRatedOutput.Location = New System.Drawing.Point(0, 0)
        Me.lblAirConditionTotalEffectiveRatedOutput.Name = "lblAirConditionTotalEffectiveRatedOutput"
        Me.lblAirConditionTotalEffectiveRatedOutput.Size = New System.Drawing.Size(280, 13)
        Me.lblAirConditionTotalEffectiveRatedOutput.TabIndex = 0
        Me.lblAirConditionTotalEffectiveRatedOutput.Text = "Total effective rated Output of the Air Conditioning System"
        '
        'nudAirConditionTotalEffectiveRatedOutput
        '
        Me.nudAirConditionTotalEffectiveRatedOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAirConditionTotalEffectiveRatedOutput.IncludeValueName = True
        Me.nudAirConditionTotalEffectiveRatedOutput.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAirConditionTotalEffectiveRatedOutput.Location = New System.Drawing.Point(408, 0)
        Me.nudAirConditionTotalEffectiveRatedOutput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAirConditionTotalEffectiveRatedOutput.Name = "nudAirConditionTotalEffectiveRatedOutput"
        Me.nudAirConditionTotalEffectiveRatedOutput.Size = New System.Drawing.Size(80, 20)
        Me.nudAirConditionTotalEffectiveRatedOutput.TabIndex = 2
        Me.nudAirConditionTotalEffectiveRatedOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAirConditionTotalEffectiveRatedOutput.UseBlankForOptional = True
        Me.nudAirConditionTotalEffectiveRatedOutput.ValidationIconPadding = 30
        Me.nudAirConditionTotalEffectiveRatedOutput.ValidationIcons = True
        Me.nudAirConditionTotalEffectiveRatedOutput.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAirConditionTotalEffectiveRatedOutput.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAirConditionTotalEffectiveRatedOutput.ValueNameLabel = Nothing
        Me.nudAirConditionTotalEffectiveRatedOutput.ValueNameRadioButton = Nothing
        Me.nudAirConditionTotalEffectiveRatedOutput.ValueNameString = ""
        '
        'lblAirConditionTotalEffectiveRatedOutputUnit
        '
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.AutoSize = True
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.Location = New System.Drawing.Point(496, 2)
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.Name = "lblAirConditionTotalEffectiveRatedOutputUnit"
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.Size = New System.Drawing.Size(24, 13)
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.TabIndex = 3
        Me.lblAirConditionTotalEffectiveRatedOutputUnit.Text = "kW"
        '
        'lblAirConditionTotalEffectiveNote
        '
        Me.lblAirConditionTotalEffectiveNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblAirConditionTotalEffectiveNote.Location = New System.Drawing.Point(0, 24)
        Me.lblAirConditionTotalEffectiveNote.Name = "lblAirConditionTotalEffectiveNote"
        Me.lblAirConditionTotalEffectiveNote.Size = New System.Drawing.Size(672, 40)
        Me.lblAirConditionTotalEffectiveNote.TabIndex = 1
        Me.lblAirConditionTotalEffectiveNote.Text = "Line1"
        '
        'lblAirConditionRegularyInspection
        '
        Me.lblAirConditionRegularyInspection.AutoSize = True
        Me.lblAirConditionRegularyInspection.Location = New System.Drawing.Point(16, 320)
        Me.lblAirConditionRegularyInspection.Name = "lblAirConditionRegularyInspection"
        Me.lblAirConditionRegularyInspection.Size = New System.Drawing.Size(406, 13)
        Me.lblAirConditionRegularyInspection.TabIndex = 5
        Me.lblAirConditionRegularyInspection.Text = "Regulary inspection requirements do not apply. Voluntary compliance may be sought" & _
    "."
        '
        'pnlAirConditionInspection
        '
        Me.pnlAirConditionInspection.Controls.Add(Me.ctlcboAirConditionInspection)
        Me.pnlAirConditionInspection.Controls.Add(Me.lblAirConditionInspection)
    End Sub

#End Region

End Class
