Imports PriraRia.ProjectData
Imports PriraRia.SBEM_Enums
Imports System.Windows.Forms

Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

#Region " Visual Control Designer "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.txtBuildingAddress.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtBuildingAddress.Location = New System.Drawing.Point(128, 40)
        Me.txtBuildingAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddress.Name = "txtBuildingAddress"
        Me.txtBuildingAddress.Size = New System.Drawing.Size(592, 20)
        Me.txtBuildingAddress.TabIndex = 2
        Me.txtBuildingAddress.UseBlankForOptional = False
        Me.txtBuildingAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtBuildingAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtBuildingAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtBuildingAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtBuildingAddress.ValidationIconPadding = CType(6, Short)
        Me.txtBuildingAddress.ValidationIcons = True
        Me.txtBuildingAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBuildingAddress.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtBuildingAddress.ValueNameLabel = Me.lblBuildingAddress
        Me.txtBuildingAddress.ValueNameRadioButton = Nothing
        Me.txtBuildingAddress.ValueNameString = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(152, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(384, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "It is not necessary to fill the fields in this tab in if you only want to perform " & _
            "a ""Quick Check"". They will be needed for a full SBEM calculation though."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlBuildingCounty
        '
        Me.pnlBuildingCounty.Controls.Add(Me.ctlCboBuildingCounty)
        Me.pnlBuildingCounty.Controls.Add(Me.lblBuildingCounty)
        Me.pnlBuildingCounty.Location = New System.Drawing.Point(16, 128)
        Me.pnlBuildingCounty.Name = "pnlBuildingCounty"
        Me.pnlBuildingCounty.Size = New System.Drawing.Size(728, 20)
        Me.pnlBuildingCounty.TabIndex = 7
        Me.pnlBuildingCounty.Visible = False
        '
        'ctlCboBuildingCounty
        '
        Me.ctlCboBuildingCounty.BackColor = System.Drawing.Color.White
        Me.ctlCboBuildingCounty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ctlCboBuildingCounty.IncludeValueName = True
        Me.ctlCboBuildingCounty.Location = New System.Drawing.Point(112, 0)
        Me.ctlCboBuildingCounty.MaxDropDownItems = 25
        Me.ctlCboBuildingCounty.Name = "ctlCboBuildingCounty"
        Me.ctlCboBuildingCounty.Size = New System.Drawing.Size(592, 21)
        Me.ctlCboBuildingCounty.TabIndex = 1
        Me.ctlCboBuildingCounty.ValidationHandleNotSet = False
        Me.ctlCboBuildingCounty.ValidationHandleNotSetMessagePrefixForNotSet = ""
        Me.ctlCboBuildingCounty.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.ctlCboBuildingCounty.ValidationIconPadding = CType(6, Short)
        Me.ctlCboBuildingCounty.ValidationIcons = True
        Me.ctlCboBuildingCounty.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.[String]
        Me.ctlCboBuildingCounty.ValueNameLabel = Nothing
        Me.ctlCboBuildingCounty.ValueNameString = ""
        '
        'lblBuildingCounty
        '
        Me.lblBuildingCounty.AutoSize = True
        Me.lblBuildingCounty.Location = New System.Drawing.Point(0, 4)
        Me.lblBuildingCounty.Name = "lblBuildingCounty"
        Me.lblBuildingCounty.Size = New System.Drawing.Size(40, 13)
        Me.lblBuildingCounty.TabIndex = 0
        Me.lblBuildingCounty.Text = "County"
        '
        'tabSpecialConsiderations
        '
        Me.tabSpecialConsiderations.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabSpecialConsiderations.Controls.Add(Me.grpSpecConsModPort)
        Me.tabSpecialConsiderations.Controls.Add(Me.chkSpecConsModPortBuildingModularPortable)
        Me.tabSpecialConsiderations.Location = New System.Drawing.Point(4, 22)
        Me.tabSpecialConsiderations.Name = "tabSpecialConsiderations"
        Me.tabSpecialConsiderations.Size = New System.Drawing.Size(752, 350)
        Me.tabSpecialConsiderations.TabIndex = 8
        Me.tabSpecialConsiderations.Text = "Special considerations"
        '
        'grpSpecConsModPort
        '
        Me.grpSpecConsModPort.Controls.Add(Me.chkSpecConsModPortDistressPurchase)
        Me.grpSpecConsModPort.Controls.Add(Me.cboSpecConsModPortDateOfManufacture)
        Me.grpSpecConsModPort.Controls.Add(Me.lblSpecConsModPortDateOfManufacture)
        Me.grpSpecConsModPort.Controls.Add(Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010)
        Me.grpSpecConsModPort.Controls.Add(Me.chkSpecConsModPortMoreThan70Percent)
        Me.grpSpecConsModPort.Controls.Add(Me.optSpecConsModPortMoreThan2Years)
        Me.grpSpecConsModPort.Controls.Add(Me.optSpecConsModPortLessThan2years)
        Me.grpSpecConsModPort.Controls.Add(Me.lblSpecConsModPortPlannedTime)
        Me.grpSpecConsModPort.Location = New System.Drawing.Point(16, 40)
        Me.grpSpecConsModPort.Name = "grpSpecConsModPort"
        Me.grpSpecConsModPort.Size = New System.Drawing.Size(464, 224)
        Me.grpSpecConsModPort.TabIndex = 1
        Me.grpSpecConsModPort.TabStop = False
        Me.grpSpecConsModPort.Text = "Modular or Portable buildings"
        '
        'chkSpecConsModPortDistressPurchase
        '
        Me.chkSpecConsModPortDistressPurchase.Location = New System.Drawing.Point(8, 184)
        Me.chkSpecConsModPortDistressPurchase.Name = "chkSpecConsModPortDistressPurchase"
        Me.chkSpecConsModPortDistressPurchase.Size = New System.Drawing.Size(248, 24)
        Me.chkSpecConsModPortDistressPurchase.TabIndex = 7
        Me.chkSpecConsModPortDistressPurchase.Text = "Is the portable building a distress purchase?"
        '
        'cboSpecConsModPortDateOfManufacture
        '
        Me.cboSpecConsModPortDateOfManufacture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecConsModPortDateOfManufacture.ItemHeight = 13
        Me.cboSpecConsModPortDateOfManufacture.Location = New System.Drawing.Point(128, 150)
        Me.cboSpecConsModPortDateOfManufacture.Name = "cboSpecConsModPortDateOfManufacture"
        Me.cboSpecConsModPortDateOfManufacture.Size = New System.Drawing.Size(288, 21)
        Me.cboSpecConsModPortDateOfManufacture.TabIndex = 6
        '
        'lblSpecConsModPortDateOfManufacture
        '
        Me.lblSpecConsModPortDateOfManufacture.AutoSize = True
        Me.lblSpecConsModPortDateOfManufacture.Location = New System.Drawing.Point(8, 154)
        Me.lblSpecConsModPortDateOfManufacture.Name = "lblSpecConsModPortDateOfManufacture"
        Me.lblSpecConsModPortDateOfManufacture.Size = New System.Drawing.Size(107, 13)
        Me.lblSpecConsModPortDateOfManufacture.TabIndex = 5
        Me.lblSpecConsModPortDateOfManufacture.Text = "Date of manufacture "
        '
        'chkSpecConsModPortTERBERNotAvailableBeforeOct2010
        '
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Location = New System.Drawing.Point(8, 110)
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Name = "chkSpecConsModPortTERBERNotAvailableBeforeOct2010"
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Size = New System.Drawing.Size(440, 32)
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010.TabIndex = 4
        Me.chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Text = "If a TER/BER calculation is not available for a module constructed prior to the d" & _
            "ate the regulations came into force"
        '
        'chkSpecConsModPortMoreThan70Percent
        '
        Me.chkSpecConsModPortMoreThan70Percent.Location = New System.Drawing.Point(8, 72)
        Me.chkSpecConsModPortMoreThan70Percent.Name = "chkSpecConsModPortMoreThan70Percent"
        Me.chkSpecConsModPortMoreThan70Percent.Size = New System.Drawing.Size(448, 32)
        Me.chkSpecConsModPortMoreThan70Percent.TabIndex = 3
        Me.chkSpecConsModPortMoreThan70Percent.Text = "If more than 70% of the external envelope of the building is to be created from s" & _
            "ub-assemblies manufactured prior to the date this Approved Document comes into f" & _
            "orce"
        '
        'optSpecConsModPortMoreThan2Years
        '
        Me.optSpecConsModPortMoreThan2Years.Location = New System.Drawing.Point(128, 48)
        Me.optSpecConsModPortMoreThan2Years.Name = "optSpecConsModPortMoreThan2Years"
        Me.optSpecConsModPortMoreThan2Years.Size = New System.Drawing.Size(120, 18)
        Me.optSpecConsModPortMoreThan2Years.TabIndex = 2
        Me.optSpecConsModPortMoreThan2Years.Text = "More than 2 years"
        '
        'optSpecConsModPortLessThan2years
        '
        Me.optSpecConsModPortLessThan2years.Location = New System.Drawing.Point(8, 48)
        Me.optSpecConsModPortLessThan2years.Name = "optSpecConsModPortLessThan2years"
        Me.optSpecConsModPortLessThan2years.Size = New System.Drawing.Size(112, 18)
        Me.optSpecConsModPortLessThan2years.TabIndex = 1
        Me.optSpecConsModPortLessThan2years.Text = "Less than 2 years"
        '
        'lblSpecConsModPortPlannedTime
        '
        Me.lblSpecConsModPortPlannedTime.AutoSize = True
        Me.lblSpecConsModPortPlannedTime.Location = New System.Drawing.Point(8, 24)
        Me.lblSpecConsModPortPlannedTime.Name = "lblSpecConsModPortPlannedTime"
        Me.lblSpecConsModPortPlannedTime.Size = New System.Drawing.Size(202, 13)
        Me.lblSpecConsModPortPlannedTime.TabIndex = 0
        Me.lblSpecConsModPortPlannedTime.Text = "Planned time of use in a given location is:"
        '
        'chkSpecConsModPortBuildingModularPortable
        '
        Me.chkSpecConsModPortBuildingModularPortable.Location = New System.Drawing.Point(16, 16)
        Me.chkSpecConsModPortBuildingModularPortable.Name = "chkSpecConsModPortBuildingModularPortable"
        Me.chkSpecConsModPortBuildingModularPortable.Size = New System.Drawing.Size(280, 18)
        Me.chkSpecConsModPortBuildingModularPortable.TabIndex = 0
        Me.chkSpecConsModPortBuildingModularPortable.Text = "Tick if the building is a Modular or Portable building"
        '
        'tabCertifierDetails
        '
        Me.tabCertifierDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabCertifierDetails.Controls.Add(Me.cmdCertifierDataSaveToXML)
        Me.tabCertifierDetails.Controls.Add(Me.cmdCertifierLoadFromXML)
        Me.tabCertifierDetails.Controls.Add(Me.tabctrlProjectDetailsCertifier)
        Me.tabCertifierDetails.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.tabCertifierDetails, "PS_certifier_details.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabCertifierDetails, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabCertifierDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabCertifierDetails.Name = "tabCertifierDetails"
        Me.HelpProvider1.SetShowHelp(Me.tabCertifierDetails, True)
        Me.tabCertifierDetails.Size = New System.Drawing.Size(752, 350)
        Me.tabCertifierDetails.TabIndex = 2
        Me.tabCertifierDetails.Text = "Certifier & Insurance Details"
        '
        'cmdCertifierDataSaveToXML
        '
        Me.cmdCertifierDataSaveToXML.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCertifierDataSaveToXML.Location = New System.Drawing.Point(622, 8)
        Me.cmdCertifierDataSaveToXML.Name = "cmdCertifierDataSaveToXML"
        Me.cmdCertifierDataSaveToXML.Size = New System.Drawing.Size(114, 32)
        Me.cmdCertifierDataSaveToXML.TabIndex = 2
        Me.cmdCertifierDataSaveToXML.Text = "Save certifier details"
        Me.cmdCertifierDataSaveToXML.UseVisualStyleBackColor = False
        '
        'cmdCertifierLoadFromXML
        '
        Me.cmdCertifierLoadFromXML.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCertifierLoadFromXML.Location = New System.Drawing.Point(8, 8)
        Me.cmdCertifierLoadFromXML.Name = "cmdCertifierLoadFromXML"
        Me.cmdCertifierLoadFromXML.Size = New System.Drawing.Size(114, 32)
        Me.cmdCertifierLoadFromXML.TabIndex = 0
        Me.cmdCertifierLoadFromXML.Text = "Load certifier details"
        Me.cmdCertifierLoadFromXML.UseVisualStyleBackColor = False
        '
        'tabctrlProjectDetailsCertifier
        '
        Me.tabctrlProjectDetailsCertifier.Controls.Add(Me.tabPageCertifierDetails)
        Me.tabctrlProjectDetailsCertifier.Controls.Add(Me.tabPageCertifierInsurance)
        Me.tabctrlProjectDetailsCertifier.Controls.Add(Me.TabPageRelatedTabPageDisclosure)
        Me.HelpProvider1.SetHelpKeyword(Me.tabctrlProjectDetailsCertifier, "PS_certifier_details.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabctrlProjectDetailsCertifier, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabctrlProjectDetailsCertifier.Location = New System.Drawing.Point(8, 48)
        Me.tabctrlProjectDetailsCertifier.Name = "tabctrlProjectDetailsCertifier"
        Me.tabctrlProjectDetailsCertifier.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tabctrlProjectDetailsCertifier, True)
        Me.tabctrlProjectDetailsCertifier.Size = New System.Drawing.Size(728, 296)
        Me.tabctrlProjectDetailsCertifier.TabIndex = 3
        '
        'tabPageCertifierDetails
        '
        Me.tabPageCertifierDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierEmailAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierAccredSchemeWebSite)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierAccredSchemeWebSite)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierEmailAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierKeyLicenceTypeInformation)
        Me.tabPageCertifierDetails.Controls.Add(Me.ctlCboCertifierAccreditationScheme)
        Me.tabPageCertifierDetails.Controls.Add(Me.pnlCertifierPostCode)
        Me.tabPageCertifierDetails.Controls.Add(Me.pnlCertifierCity)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierTradingNumber)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierTradingNumber)
        Me.tabPageCertifierDetails.Controls.Add(Me.cboCertifierStatus)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierStatus)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierTradingAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierTradingAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierTradingName)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierTradingName)
        Me.tabPageCertifierDetails.Controls.Add(Me.cboCertifierQualifications)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierQualifications)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierAccreditationScheme)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierRegistrationNumber)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierRegistrationNumber)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierName)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierPhoneNo)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierPhoneNo)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.txtCertifierAddress)
        Me.tabPageCertifierDetails.Controls.Add(Me.lblCertifierName)
        Me.tabPageCertifierDetails.Controls.Add(Me.pnlCertifierCounty)
        Me.HelpProvider1.SetHelpKeyword(Me.tabPageCertifierDetails, "PS_certifier_details_tab_details.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabPageCertifierDetails, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabPageCertifierDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabPageCertifierDetails.Name = "tabPageCertifierDetails"
        Me.HelpProvider1.SetShowHelp(Me.tabPageCertifierDetails, True)
        Me.tabPageCertifierDetails.Size = New System.Drawing.Size(720, 270)
        Me.tabPageCertifierDetails.TabIndex = 0
        Me.tabPageCertifierDetails.Text = "Certifier details"
        '
        'txtCertifierEmailAddress
        '
        Me.txtCertifierEmailAddress.AllowCharAt = True
        Me.txtCertifierEmailAddress.AutoCorrectEnabled = True
        Me.txtCertifierEmailAddress.CheckMinMax = False
        Me.txtCertifierEmailAddress.ConvertLettersToUpperCase = False
        Me.txtCertifierEmailAddress.DecimalPlaces = 0
        Me.txtCertifierEmailAddress.IncludeValueName = True
        Me.txtCertifierEmailAddress.InputCharSet = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyzäüöÄÜÖßŠŒŽšœžŸÀÁÂÃÄÅÆÇÈÉÊËÌ" & _
            "ÍÎÏÐÑÒÓÔÕÖÙÚÛÜÝÞàáâãäåæçèéêëìíîïðñòóôõöøùúûüýþÿ º°^!§$%&/()[]{}=?`´*+~#-_" & _
            ".:,;µ€®Ø²³<>@'©¥¹ÆæÊê£³ÑñŒœÓó¯¿" & Global.Microsoft.VisualBasic.ChrW(143) & "Ÿ0123456789.,"
        Me.txtCertifierEmailAddress.InputCharSetExclude = """"
        Me.txtCertifierEmailAddress.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character_Numeric
        Me.txtCertifierEmailAddress.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.UserDefined
        Me.txtCertifierEmailAddress.Location = New System.Drawing.Point(425, 26)
        Me.txtCertifierEmailAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierEmailAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierEmailAddress.Name = "txtCertifierEmailAddress"
        Me.txtCertifierEmailAddress.Size = New System.Drawing.Size(263, 20)
        Me.txtCertifierEmailAddress.TabIndex = 5
        Me.txtCertifierEmailAddress.UseBlankForOptional = False
        Me.txtCertifierEmailAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierEmailAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierEmailAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtCertifierEmailAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierEmailAddress.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierEmailAddress.ValidationIcons = True
        Me.txtCertifierEmailAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierEmailAddress.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtCertifierEmailAddress.ValueNameLabel = Nothing
        Me.txtCertifierEmailAddress.ValueNameRadioButton = Nothing
        Me.txtCertifierEmailAddress.ValueNameString = ""
        '
        'txtCertifierAccredSchemeWebSite
        '
        Me.txtCertifierAccredSchemeWebSite.AllowCharAt = True
        Me.txtCertifierAccredSchemeWebSite.AutoCorrectEnabled = True
        Me.txtCertifierAccredSchemeWebSite.CheckMinMax = False
        Me.txtCertifierAccredSchemeWebSite.ConvertLettersToUpperCase = False
        Me.txtCertifierAccredSchemeWebSite.DecimalPlaces = 0
        Me.txtCertifierAccredSchemeWebSite.IncludeValueName = True
        Me.txtCertifierAccredSchemeWebSite.InputCharSet = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyzäüöÄÜÖßŠŒŽšœžŸÀÁÂÃÄÅÆÇÈ" & _
            "ÉÊËÌÍÎÏÐÑÒÓÔÕÖÙÚÛÜÝÞàáâãäåæçèéêëìíîïðñòóôõöøùúûüýþÿ º°^!§$%&/()[]{}=?`´*+~#-_" & _
            ".:,;µ€®Ø²³<>@'©¥¹ÆæÊê£³ÑñŒœÓó¯¿" & Global.Microsoft.VisualBasic.ChrW(143) & "Ÿ0123456789.,"
        Me.txtCertifierAccredSchemeWebSite.InputCharSetExclude = ""
        Me.txtCertifierAccredSchemeWebSite.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character_Numeric
        Me.txtCertifierAccredSchemeWebSite.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierAccredSchemeWebSite.Location = New System.Drawing.Point(425, 120)
        Me.txtCertifierAccredSchemeWebSite.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAccredSchemeWebSite.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAccredSchemeWebSite.Name = "txtCertifierAccredSchemeWebSite"
        Me.txtCertifierAccredSchemeWebSite.Size = New System.Drawing.Size(263, 20)
        Me.txtCertifierAccredSchemeWebSite.TabIndex = 15
        Me.txtCertifierAccredSchemeWebSite.UseBlankForOptional = False
        Me.txtCertifierAccredSchemeWebSite.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierAccredSchemeWebSite.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierAccredSchemeWebSite.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtCertifierAccredSchemeWebSite.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierAccredSchemeWebSite.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierAccredSchemeWebSite.ValidationIcons = True
        Me.txtCertifierAccredSchemeWebSite.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAccredSchemeWebSite.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.txtCertifierAccredSchemeWebSite.ValueNameLabel = Nothing
        Me.txtCertifierAccredSchemeWebSite.ValueNameRadioButton = Nothing
        Me.txtCertifierAccredSchemeWebSite.ValueNameString = ""
        '
        'lblCertifierAccredSchemeWebSite
        '
        Me.lblCertifierAccredSchemeWebSite.AutoSize = True
        Me.lblCertifierAccredSchemeWebSite.Location = New System.Drawing.Point(271, 124)
        Me.lblCertifierAccredSchemeWebSite.Name = "lblCertifierAccredSchemeWebSite"
        Me.lblCertifierAccredSchemeWebSite.Size = New System.Drawing.Size(148, 13)
        Me.lblCertifierAccredSchemeWebSite.TabIndex = 14
        Me.lblCertifierAccredSchemeWebSite.Text = "Accreditation scheme website"
        '
        'lblCertifierEmailAddress
        '
        Me.lblCertifierEmailAddress.AutoSize = True
        Me.lblCertifierEmailAddress.Location = New System.Drawing.Point(354, 30)
        Me.lblCertifierEmailAddress.Name = "lblCertifierEmailAddress"
        Me.lblCertifierEmailAddress.Size = New System.Drawing.Size(32, 13)
        Me.lblCertifierEmailAddress.TabIndex = 4
        Me.lblCertifierEmailAddress.Text = "Email"
        '
        'lblCertifierKeyLicenceTypeInformation
        '
        Me.lblCertifierKeyLicenceTypeInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCertifierKeyLicenceTypeInformation.Location = New System.Drawing.Point(8, 144)
        Me.lblCertifierKeyLicenceTypeInformation.Name = "lblCertifierKeyLicenceTypeInformation"
        Me.lblCertifierKeyLicenceTypeInformation.Size = New System.Drawing.Size(496, 16)
        Me.lblCertifierKeyLicenceTypeInformation.TabIndex = 16
        Me.lblCertifierKeyLicenceTypeInformation.Text = "You have the FULLY LICENSED WITH EPC version so you can create official EPCs."
        '
        'ctlCboCertifierAccreditationScheme
        '
        Me.ctlCboCertifierAccreditationScheme.BackColor = System.Drawing.Color.White
        Me.ctlCboCertifierAccreditationScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ctlCboCertifierAccreditationScheme.IncludeValueName = True
        Me.ctlCboCertifierAccreditationScheme.Location = New System.Drawing.Point(128, 96)
        Me.ctlCboCertifierAccreditationScheme.MaxDropDownItems = 25
        Me.ctlCboCertifierAccreditationScheme.Name = "ctlCboCertifierAccreditationScheme"
        Me.ctlCboCertifierAccreditationScheme.Size = New System.Drawing.Size(560, 21)
        Me.ctlCboCertifierAccreditationScheme.TabIndex = 11
        Me.ctlCboCertifierAccreditationScheme.ValidationHandleNotSet = False
        Me.ctlCboCertifierAccreditationScheme.ValidationHandleNotSetMessagePrefixForNotSet = ""
        Me.ctlCboCertifierAccreditationScheme.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.ctlCboCertifierAccreditationScheme.ValidationIconPadding = CType(6, Short)
        Me.ctlCboCertifierAccreditationScheme.ValidationIcons = False
        Me.ctlCboCertifierAccreditationScheme.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.[String]
        Me.ctlCboCertifierAccreditationScheme.ValueNameLabel = Nothing
        Me.ctlCboCertifierAccreditationScheme.ValueNameString = ""
        '
        'pnlCertifierPostCode
        '
        Me.pnlCertifierPostCode.Controls.Add(Me.lblCertifierPostcode)
        Me.pnlCertifierPostCode.Controls.Add(Me.txtCertifierPostcode)
        Me.pnlCertifierPostCode.Location = New System.Drawing.Point(344, 70)
        Me.pnlCertifierPostCode.Name = "pnlCertifierPostCode"
        Me.pnlCertifierPostCode.Size = New System.Drawing.Size(368, 20)
        Me.pnlCertifierPostCode.TabIndex = 9
        '
        'lblCertifierPostcode
        '
        Me.lblCertifierPostcode.AutoSize = True
        Me.lblCertifierPostcode.Location = New System.Drawing.Point(10, 4)
        Me.lblCertifierPostcode.Name = "lblCertifierPostcode"
        Me.lblCertifierPostcode.Size = New System.Drawing.Size(52, 13)
        Me.lblCertifierPostcode.TabIndex = 0
        Me.lblCertifierPostcode.Text = "Postcode"
        '
        'txtCertifierPostcode
        '
        Me.txtCertifierPostcode.AllowCharAt = False
        Me.txtCertifierPostcode.AutoCorrectEnabled = False
        Me.txtCertifierPostcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierPostcode.CheckMinMax = False
        Me.txtCertifierPostcode.ConvertLettersToUpperCase = False
        Me.txtCertifierPostcode.DecimalPlaces = 0
        Me.txtCertifierPostcode.IncludeValueName = True
        Me.txtCertifierPostcode.InputCharSet = ""
        Me.txtCertifierPostcode.InputCharSetExclude = """@"
        Me.txtCertifierPostcode.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierPostcode.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierPostcode.Location = New System.Drawing.Point(81, 0)
        Me.txtCertifierPostcode.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPostcode.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPostcode.Name = "txtCertifierPostcode"
        Me.txtCertifierPostcode.Size = New System.Drawing.Size(263, 20)
        Me.txtCertifierPostcode.TabIndex = 1
        Me.txtCertifierPostcode.UseBlankForOptional = False
        Me.txtCertifierPostcode.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierPostcode.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierPostcode.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierPostcode.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierPostcode.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierPostcode.ValidationIcons = True
        Me.txtCertifierPostcode.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPostcode.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierPostcode.ValueNameLabel = Me.lblCertifierPostcode
        Me.txtCertifierPostcode.ValueNameRadioButton = Nothing
        Me.txtCertifierPostcode.ValueNameString = ""
        '
        'pnlCertifierCity
        '
        Me.pnlCertifierCity.Controls.Add(Me.txtCertifierCity)
        Me.pnlCertifierCity.Controls.Add(Me.lblCertifierCity)
        Me.pnlCertifierCity.Location = New System.Drawing.Point(8, 70)
        Me.pnlCertifierCity.Name = "pnlCertifierCity"
        Me.pnlCertifierCity.Size = New System.Drawing.Size(336, 20)
        Me.pnlCertifierCity.TabIndex = 8
        '
        'txtCertifierCity
        '
        Me.txtCertifierCity.AllowCharAt = False
        Me.txtCertifierCity.AutoCorrectEnabled = False
        Me.txtCertifierCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierCity.CheckMinMax = False
        Me.txtCertifierCity.ConvertLettersToUpperCase = False
        Me.txtCertifierCity.DecimalPlaces = 0
        Me.txtCertifierCity.IncludeValueName = True
        Me.txtCertifierCity.InputCharSet = ""
        Me.txtCertifierCity.InputCharSetExclude = """@"
        Me.txtCertifierCity.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierCity.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierCity.Location = New System.Drawing.Point(120, 0)
        Me.txtCertifierCity.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCity.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCity.Name = "txtCertifierCity"
        Me.txtCertifierCity.Size = New System.Drawing.Size(184, 20)
        Me.txtCertifierCity.TabIndex = 1
        Me.txtCertifierCity.UseBlankForOptional = False
        Me.txtCertifierCity.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierCity.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierCity.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierCity.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierCity.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierCity.ValidationIcons = True
        Me.txtCertifierCity.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierCity.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierCity.ValueNameLabel = Me.lblCertifierCity
        Me.txtCertifierCity.ValueNameRadioButton = Nothing
        Me.txtCertifierCity.ValueNameString = ""
        '
        'lblCertifierCity
        '
        Me.lblCertifierCity.AutoSize = True
        Me.lblCertifierCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCertifierCity.Location = New System.Drawing.Point(0, 4)
        Me.lblCertifierCity.Name = "lblCertifierCity"
        Me.lblCertifierCity.Size = New System.Drawing.Size(24, 13)
        Me.lblCertifierCity.TabIndex = 0
        Me.lblCertifierCity.Text = "City"
        '
        'lblCertifierTradingNumber
        '
        Me.lblCertifierTradingNumber.AutoSize = True
        Me.lblCertifierTradingNumber.Location = New System.Drawing.Point(8, 244)
        Me.lblCertifierTradingNumber.Name = "lblCertifierTradingNumber"
        Me.lblCertifierTradingNumber.Size = New System.Drawing.Size(109, 13)
        Me.lblCertifierTradingNumber.TabIndex = 25
        Me.lblCertifierTradingNumber.Text = "Emp/Trading Number"
        '
        'txtCertifierTradingNumber
        '
        Me.txtCertifierTradingNumber.AllowCharAt = False
        Me.txtCertifierTradingNumber.AutoCorrectEnabled = False
        Me.txtCertifierTradingNumber.CheckMinMax = False
        Me.txtCertifierTradingNumber.ConvertLettersToUpperCase = False
        Me.txtCertifierTradingNumber.DecimalPlaces = 0
        Me.txtCertifierTradingNumber.IncludeValueName = True
        Me.txtCertifierTradingNumber.InputCharSet = ""
        Me.txtCertifierTradingNumber.InputCharSetExclude = """@"
        Me.txtCertifierTradingNumber.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierTradingNumber.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierTradingNumber.Location = New System.Drawing.Point(128, 240)
        Me.txtCertifierTradingNumber.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingNumber.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingNumber.Name = "txtCertifierTradingNumber"
        Me.txtCertifierTradingNumber.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierTradingNumber.TabIndex = 26
        Me.txtCertifierTradingNumber.UseBlankForOptional = False
        Me.txtCertifierTradingNumber.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierTradingNumber.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierTradingNumber.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierTradingNumber.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierTradingNumber.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierTradingNumber.ValidationIcons = True
        Me.txtCertifierTradingNumber.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingNumber.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierTradingNumber.ValueNameLabel = Me.lblCertifierTradingNumber
        Me.txtCertifierTradingNumber.ValueNameRadioButton = Nothing
        Me.txtCertifierTradingNumber.ValueNameString = ""
        '
        'cboCertifierStatus
        '
        Me.cboCertifierStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCertifierStatus.Location = New System.Drawing.Point(320, 168)
        Me.cboCertifierStatus.Name = "cboCertifierStatus"
        Me.cboCertifierStatus.Size = New System.Drawing.Size(120, 21)
        Me.cboCertifierStatus.TabIndex = 20
        '
        'lblCertifierStatus
        '
        Me.lblCertifierStatus.AutoSize = True
        Me.lblCertifierStatus.Location = New System.Drawing.Point(280, 172)
        Me.lblCertifierStatus.Name = "lblCertifierStatus"
        Me.lblCertifierStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblCertifierStatus.TabIndex = 19
        Me.lblCertifierStatus.Text = "Status"
        '
        'lblCertifierTradingAddress
        '
        Me.lblCertifierTradingAddress.AutoSize = True
        Me.lblCertifierTradingAddress.Location = New System.Drawing.Point(8, 220)
        Me.lblCertifierTradingAddress.Name = "lblCertifierTradingAddress"
        Me.lblCertifierTradingAddress.Size = New System.Drawing.Size(110, 13)
        Me.lblCertifierTradingAddress.TabIndex = 23
        Me.lblCertifierTradingAddress.Text = "Emp/Trading Address"
        '
        'txtCertifierTradingAddress
        '
        Me.txtCertifierTradingAddress.AllowCharAt = False
        Me.txtCertifierTradingAddress.AutoCorrectEnabled = False
        Me.txtCertifierTradingAddress.CheckMinMax = False
        Me.txtCertifierTradingAddress.ConvertLettersToUpperCase = False
        Me.txtCertifierTradingAddress.DecimalPlaces = 0
        Me.txtCertifierTradingAddress.IncludeValueName = True
        Me.txtCertifierTradingAddress.InputCharSet = ""
        Me.txtCertifierTradingAddress.InputCharSetExclude = """@"
        Me.txtCertifierTradingAddress.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierTradingAddress.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierTradingAddress.Location = New System.Drawing.Point(128, 216)
        Me.txtCertifierTradingAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingAddress.Name = "txtCertifierTradingAddress"
        Me.txtCertifierTradingAddress.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierTradingAddress.TabIndex = 24
        Me.txtCertifierTradingAddress.UseBlankForOptional = False
        Me.txtCertifierTradingAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierTradingAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierTradingAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierTradingAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierTradingAddress.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierTradingAddress.ValidationIcons = True
        Me.txtCertifierTradingAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingAddress.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierTradingAddress.ValueNameLabel = Me.lblCertifierTradingAddress
        Me.txtCertifierTradingAddress.ValueNameRadioButton = Nothing
        Me.txtCertifierTradingAddress.ValueNameString = ""
        '
        'txtCertifierTradingName
        '
        Me.txtCertifierTradingName.AllowCharAt = False
        Me.txtCertifierTradingName.AutoCorrectEnabled = False
        Me.txtCertifierTradingName.CheckMinMax = False
        Me.txtCertifierTradingName.ConvertLettersToUpperCase = False
        Me.txtCertifierTradingName.DecimalPlaces = 0
        Me.txtCertifierTradingName.IncludeValueName = True
        Me.txtCertifierTradingName.InputCharSet = ""
        Me.txtCertifierTradingName.InputCharSetExclude = """@"
        Me.txtCertifierTradingName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierTradingName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierTradingName.Location = New System.Drawing.Point(128, 192)
        Me.txtCertifierTradingName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingName.Name = "txtCertifierTradingName"
        Me.txtCertifierTradingName.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierTradingName.TabIndex = 22
        Me.txtCertifierTradingName.UseBlankForOptional = False
        Me.txtCertifierTradingName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierTradingName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierTradingName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierTradingName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierTradingName.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierTradingName.ValidationIcons = True
        Me.txtCertifierTradingName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierTradingName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierTradingName.ValueNameLabel = Me.lblCertifierTradingName
        Me.txtCertifierTradingName.ValueNameRadioButton = Nothing
        Me.txtCertifierTradingName.ValueNameString = ""
        '
        'lblCertifierAccreditationScheme
        '
        Me.lblCertifierAccreditationScheme.AutoSize = True
        Me.lblCertifierAccreditationScheme.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblCertifierAccreditationScheme.Location = New System.Drawing.Point(8, 100)
        Me.lblCertifierAccreditationScheme.Name = "lblCertifierAccreditationScheme"
        Me.lblCertifierAccreditationScheme.Size = New System.Drawing.Size(109, 13)
        Me.lblCertifierAccreditationScheme.TabIndex = 10
        Me.lblCertifierAccreditationScheme.Text = "Accreditation scheme"
        '
        'lblCertifierTradingName
        '
        Me.lblCertifierTradingName.AutoSize = True
        Me.lblCertifierTradingName.Location = New System.Drawing.Point(8, 196)
        Me.lblCertifierTradingName.Name = "lblCertifierTradingName"
        Me.lblCertifierTradingName.Size = New System.Drawing.Size(98, 13)
        Me.lblCertifierTradingName.TabIndex = 21
        Me.lblCertifierTradingName.Text = "Emp/Trading name"
        '
        'cboCertifierQualifications
        '
        Me.cboCertifierQualifications.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCertifierQualifications.Location = New System.Drawing.Point(128, 168)
        Me.cboCertifierQualifications.Name = "cboCertifierQualifications"
        Me.cboCertifierQualifications.Size = New System.Drawing.Size(104, 21)
        Me.cboCertifierQualifications.TabIndex = 18
        '
        'lblCertifierQualifications
        '
        Me.lblCertifierQualifications.AutoSize = True
        Me.lblCertifierQualifications.Location = New System.Drawing.Point(8, 172)
        Me.lblCertifierQualifications.Name = "lblCertifierQualifications"
        Me.lblCertifierQualifications.Size = New System.Drawing.Size(70, 13)
        Me.lblCertifierQualifications.TabIndex = 17
        Me.lblCertifierQualifications.Text = "Qualifications"
        '
        'txtCertifierRegistrationNumber
        '
        Me.txtCertifierRegistrationNumber.AllowCharAt = False
        Me.txtCertifierRegistrationNumber.AutoCorrectEnabled = False
        Me.txtCertifierRegistrationNumber.CheckMinMax = False
        Me.txtCertifierRegistrationNumber.ConvertLettersToUpperCase = True
        Me.txtCertifierRegistrationNumber.DecimalPlaces = 0
        Me.txtCertifierRegistrationNumber.IncludeValueName = True
        Me.txtCertifierRegistrationNumber.InputCharSet = "ABCDEFGHIJKLMNOPQRSTUVWXYZ/-_0123456789"
        Me.txtCertifierRegistrationNumber.InputCharSetExclude = """@"
        Me.txtCertifierRegistrationNumber.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.UserDefined
        Me.txtCertifierRegistrationNumber.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierRegistrationNumber.Location = New System.Drawing.Point(128, 120)
        Me.txtCertifierRegistrationNumber.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierRegistrationNumber.MaxLength = 10
        Me.txtCertifierRegistrationNumber.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierRegistrationNumber.Name = "txtCertifierRegistrationNumber"
        Me.txtCertifierRegistrationNumber.Size = New System.Drawing.Size(104, 20)
        Me.txtCertifierRegistrationNumber.TabIndex = 13
        Me.txtCertifierRegistrationNumber.UseBlankForOptional = False
        Me.txtCertifierRegistrationNumber.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierRegistrationNumber.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierRegistrationNumber.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierRegistrationNumber.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierRegistrationNumber.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierRegistrationNumber.ValidationIcons = True
        Me.txtCertifierRegistrationNumber.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierRegistrationNumber.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierRegistrationNumber.ValueNameLabel = Me.lblCertifierRegistrationNumber
        Me.txtCertifierRegistrationNumber.ValueNameRadioButton = Nothing
        Me.txtCertifierRegistrationNumber.ValueNameString = ""
        '
        'lblCertifierRegistrationNumber
        '
        Me.lblCertifierRegistrationNumber.AutoSize = True
        Me.lblCertifierRegistrationNumber.Location = New System.Drawing.Point(8, 124)
        Me.lblCertifierRegistrationNumber.Name = "lblCertifierRegistrationNumber"
        Me.lblCertifierRegistrationNumber.Size = New System.Drawing.Size(104, 13)
        Me.lblCertifierRegistrationNumber.TabIndex = 12
        Me.lblCertifierRegistrationNumber.Text = "Membership Number"
        '
        'txtCertifierName
        '
        Me.txtCertifierName.AllowCharAt = False
        Me.txtCertifierName.AutoCorrectEnabled = False
        Me.txtCertifierName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierName.CheckMinMax = False
        Me.txtCertifierName.ConvertLettersToUpperCase = False
        Me.txtCertifierName.DecimalPlaces = 0
        Me.txtCertifierName.IncludeValueName = True
        Me.txtCertifierName.InputCharSet = ""
        Me.txtCertifierName.InputCharSetExclude = """@"
        Me.txtCertifierName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierName.Location = New System.Drawing.Point(128, 4)
        Me.txtCertifierName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierName.Name = "txtCertifierName"
        Me.txtCertifierName.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierName.TabIndex = 1
        Me.txtCertifierName.UseBlankForOptional = False
        Me.txtCertifierName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierName.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierName.ValidationIcons = True
        Me.txtCertifierName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierName.ValueNameLabel = Me.lblCertifierName
        Me.txtCertifierName.ValueNameRadioButton = Nothing
        Me.txtCertifierName.ValueNameString = ""
        '
        'lblCertifierName
        '
        Me.lblCertifierName.AutoSize = True
        Me.lblCertifierName.Location = New System.Drawing.Point(8, 8)
        Me.lblCertifierName.Name = "lblCertifierName"
        Me.lblCertifierName.Size = New System.Drawing.Size(35, 13)
        Me.lblCertifierName.TabIndex = 0
        Me.lblCertifierName.Text = "Name"
        '
        'lblCertifierPhoneNo
        '
        Me.lblCertifierPhoneNo.AutoSize = True
        Me.lblCertifierPhoneNo.Location = New System.Drawing.Point(8, 30)
        Me.lblCertifierPhoneNo.Name = "lblCertifierPhoneNo"
        Me.lblCertifierPhoneNo.Size = New System.Drawing.Size(55, 13)
        Me.lblCertifierPhoneNo.TabIndex = 2
        Me.lblCertifierPhoneNo.Text = "Phone No"
        '
        'txtCertifierPhoneNo
        '
        Me.txtCertifierPhoneNo.AllowCharAt = False
        Me.txtCertifierPhoneNo.AutoCorrectEnabled = False
        Me.txtCertifierPhoneNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierPhoneNo.CheckMinMax = False
        Me.txtCertifierPhoneNo.ConvertLettersToUpperCase = False
        Me.txtCertifierPhoneNo.DecimalPlaces = 0
        Me.txtCertifierPhoneNo.IncludeValueName = True
        Me.txtCertifierPhoneNo.InputCharSet = ""
        Me.txtCertifierPhoneNo.InputCharSetExclude = """@"
        Me.txtCertifierPhoneNo.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierPhoneNo.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierPhoneNo.Location = New System.Drawing.Point(128, 26)
        Me.txtCertifierPhoneNo.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPhoneNo.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPhoneNo.Name = "txtCertifierPhoneNo"
        Me.txtCertifierPhoneNo.Size = New System.Drawing.Size(184, 20)
        Me.txtCertifierPhoneNo.TabIndex = 3
        Me.txtCertifierPhoneNo.UseBlankForOptional = False
        Me.txtCertifierPhoneNo.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtCertifierPhoneNo.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtCertifierPhoneNo.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtCertifierPhoneNo.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtCertifierPhoneNo.ValidationIconPadding = CType(6, Short)
        Me.txtCertifierPhoneNo.ValidationIcons = True
        Me.txtCertifierPhoneNo.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierPhoneNo.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtCertifierPhoneNo.ValueNameLabel = Me.lblCertifierPhoneNo
        Me.txtCertifierPhoneNo.ValueNameRadioButton = Nothing
        Me.txtCertifierPhoneNo.ValueNameString = ""
        '
        'lblCertifierAddress
        '
        Me.lblCertifierAddress.AutoSize = True
        Me.lblCertifierAddress.Location = New System.Drawing.Point(8, 52)
        Me.lblCertifierAddress.Name = "lblCertifierAddress"
        Me.lblCertifierAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblCertifierAddress.TabIndex = 6
        Me.lblCertifierAddress.Text = "Address"
        '
        'txtCertifierAddress
        '
        Me.txtCertifierAddress.AllowCharAt = False
        Me.txtCertifierAddress.AutoCorrectEnabled = False
        Me.txtCertifierAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCertifierAddress.CheckMinMax = False
        Me.txtCertifierAddress.ConvertLettersToUpperCase = False
        Me.txtCertifierAddress.DecimalPlaces = 0
        Me.txtCertifierAddress.IncludeValueName = True
        Me.txtCertifierAddress.InputCharSet = ""
        Me.txtCertifierAddress.InputCharSetExclude = """@"
        Me.txtCertifierAddress.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtCertifierAddress.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtCertifierAddress.Location = New System.Drawing.Point(128, 48)
        Me.txtCertifierAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCertifierAddress.Name = "txtCertifierAddress"
        Me.txtCertifierAddress.Size = New System.Drawing.Size(560, 20)
        Me.txtCertifierAddress.TabIndex = 7
        Me.txtCertifierAddress.UseBlankForOptional = False
        Me.txtCertifierAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
    End Sub

#End Region

End Class
