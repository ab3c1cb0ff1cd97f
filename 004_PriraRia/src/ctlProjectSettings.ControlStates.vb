' Turns the selected analysis type into the enabled, visible and highlighted state of the
' project-settings controls. It also copies every control value into the g_ globals and guards
' leaving the tab when core fields are blank. It checks the thermal-bridge grid cells as they are
' edited. A change of analysis type flows from cboTypeOfAnalysis_SelectedIndexChanged into
' HandleTypeOfAnalysisChanged, which repopulates the dependent combos, restores or defaults the
' stage, revalidates the certifier and ends with SetControlStates. InTransfer is raised and
' lowered around that work, and only the outermost handler (when InTransfer is back to zero)
' switches tabs and refreshes the thermal bridges. PopulateGlobalsFromProjectSettingsControl
' copies one way only, from the controls into the globals, and has no effect on the controls.
Partial Public Class ctlProjectSettings
	Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reads the analysis type once and asks basConst for each availability flag. It then applies
    ''' those flags to label/input pairs, panels and required-field colours. Suspending layout first
    ''' lets the many Visible and position changes settle in a single layout pass at ResumeLayout.
    ''' </summary>
    Private Sub SetControlStates()

        Me.SuspendLayout()

        ' Every flag below comes from this one text value, so an empty or unrecognised analysis
        ' type gets whatever the predicates return for that string.
        Dim sTypeOfAnalysis As String = cboTypeOfAnalysis.Text

        Dim bIsAddressCityPostcodeAvailable As Boolean
        Dim bIsAddressCountyAvailable As Boolean
        Dim bIsScottishBuildingRegulation As Boolean
        Dim bIsWelshLanguageAvailable As Boolean
        Dim bEPCAdditionalBuildingRegulationCheckAvailable As Boolean
        Dim bIsNOSLevelAvailable As Boolean
        Dim bIsRelatedPartyDisclosureAvailable As Boolean
        Dim bTransactionTypeAvailable As Boolean
        Dim bUPRN_MPRN_Available As Boolean
        ' The enum picks which one of the three reference-number panels is shown, while
        ' bUPRN_MPRN_Available separately decides whether their fields can be edited.
        Dim eUPRN_MPRN_Required As eUPRN_MPRN

        Dim bInspectionDateAvailable As Boolean
        Dim bConstructionDateAvailable As Boolean

        Dim bIsCertifierRegistrationNumberAvailable As Boolean
        Dim bIsCertifierAccreditationSchemeAvailable As Boolean
        Dim bIsCertifierQualificationsAvailable As Boolean
        Dim bIsCertifierTradingNameAvailable As Boolean
        Dim bIsCertifierTradingAddressAvailable As Boolean
        Dim bIsCertifierEmailAddressAvailable As Boolean
        Dim bIsCertifierAccredSchemeWebSiteAvailable As Boolean
        Dim bIsInsuranceAvailabe As Boolean

        Dim bIsCertifierTradingNumberAvailable As Boolean
        Dim bStageOfAnalysisAvaliable As Boolean

        ' Each flag is computed once, so a label and its input are always given the same answer
        ' within one pass.
        bIsScottishBuildingRegulation = basConst.IsScottishBuildingRegulation(sTypeOfAnalysis)
        bIsWelshLanguageAvailable = basConst.IsEPCinWelshLanguageAvailable(sTypeOfAnalysis)
        bEPCAdditionalBuildingRegulationCheckAvailable = basConst.IsEPCAdditionalBuildingRegulationCheckAvailable(sTypeOfAnalysis)
        bIsNOSLevelAvailable = basConst.IsNOSLevelAvailable(sTypeOfAnalysis)
        bIsRelatedPartyDisclosureAvailable = basConst.IsRelatedPartyDisclosureAvailable(sTypeOfAnalysis)
        bTransactionTypeAvailable = basConst.IsTransactionTypeAvailable(sTypeOfAnalysis)
        bUPRN_MPRN_Available = basConst.IsUPRN_MPRN_Available(sTypeOfAnalysis)
        eUPRN_MPRN_Required = basConst.GetUPRN_OR_MPRN_OR_UPRN_SCOTLAND(sTypeOfAnalysis)

        bInspectionDateAvailable = basConst.IsInspectionDateAvailable(sTypeOfAnalysis)
        bConstructionDateAvailable = basConst.IsConstructionDateAvailable(sTypeOfAnalysis)

        bIsCertifierRegistrationNumberAvailable = basConst.IsCertifierRegistrationNumberAvailable(sTypeOfAnalysis)
        bIsCertifierAccreditationSchemeAvailable = basConst.IsCertifierAccreditationSchemeAvailable(sTypeOfAnalysis)
        bIsCertifierQualificationsAvailable = basConst.IsCertifierQualificationsAvailable(sTypeOfAnalysis)
        bIsCertifierTradingNameAvailable = basConst.IsCertifierTradingNameAvailable(sTypeOfAnalysis)
        bIsCertifierTradingAddressAvailable = basConst.IsCertifierTradingAddressAvailable(sTypeOfAnalysis)
        bIsCertifierEmailAddressAvailable = basConst.IsCertifierEmailAddressAvailable(sTypeOfAnalysis)
        bIsCertifierAccredSchemeWebSiteAvailable = basConst.IsCertifierAccredSchemeWebSiteAvailable(sTypeOfAnalysis)
        bIsInsuranceAvailabe = basConst.IsInsuranceAvailabe(sTypeOfAnalysis)

        bIsCertifierTradingNumberAvailable = basConst.IsCertifierTradingNumberAvailable(sTypeOfAnalysis)

        bStageOfAnalysisAvaliable = basConst.IsStageOfAnalysisAvailable(sTypeOfAnalysis)

        bIsAddressCityPostcodeAvailable = basConst.IsAddressCityPostCodeAvailable(sTypeOfAnalysis)
        bIsAddressCountyAvailable = basConst.IsAddressCountyAvailable(sTypeOfAnalysis)


        ' ***************************************************************************************************************
        ' Deal with the control states
        ' ***************************************************************************************************************


        ' First deal with the location of County, city and postcode
        pnlBuildingCounty.Left = pnlBuildingCity.Left
        ' Each county panel is moved to its city panel's Left and its postcode panel's Top before
        ' visibility is applied. The same placement is repeated for the building, certifier and
        ' owner address blocks.
        pnlBuildingCounty.Top = pnlBuildingPostCode.Top

        pnlCertifierCounty.Left = pnlCertifierCity.Left
        pnlCertifierCounty.Top = pnlCertifierPostCode.Top

        pnlOwnerCounty.Left = pnlOwnerCity.Left
        pnlOwnerCounty.Top = pnlOwnerPostCode.Top

        ' City and postcode share one flag and county has its own, so the two sets are shown or
        ' hidden independently.
        pnlBuildingPostCode.Visible = bIsAddressCityPostcodeAvailable
        pnlCertifierPostCode.Visible = bIsAddressCityPostcodeAvailable
        pnlOwnerPostCode.Visible = bIsAddressCityPostcodeAvailable
        pnlBuildingCity.Visible = bIsAddressCityPostcodeAvailable
        pnlCertifierCity.Visible = bIsAddressCityPostcodeAvailable
        pnlOwnerCity.Visible = bIsAddressCityPostcodeAvailable

        pnlBuildingCounty.Visible = bIsAddressCountyAvailable
        pnlCertifierCounty.Visible = bIsAddressCountyAvailable
        pnlOwnerCounty.Visible = bIsAddressCountyAvailable

        ' The S6 group, its type label and combo, the NV credit box and the lighting voltage
        ' reduction box all follow the single Scottish-regulation flag.
        grpS6Parameters.Enabled = bIsScottishBuildingRegulation
        lblS6Type.Enabled = bIsScottishBuildingRegulation
        cboS6Type.Enabled = bIsScottishBuildingRegulation

        ' Gas availability and the S6 renewable main have their own predicates rather than the
        ' Scottish flag, so they can differ from the S6 group's state.
        chkGasAvailability.Enabled = basConst.IsGasAvailabilityAvailable(sTypeOfAnalysis)
        cboS6RenewableMain.Enabled = basConst.IsS6RenewableMainAvailable(sTypeOfAnalysis)
        chkS6NVCredit.Enabled = bIsScottishBuildingRegulation
        chkLightingVoltageReductionSchemeScotland.Enabled = bIsScottishBuildingRegulation
        chkEPCinWelshLanguage.Enabled = bIsWelshLanguageAvailable
        chkEPCAdditionalBuildingRegulationCheck.Enabled = bEPCAdditionalBuildingRegulationCheckAvailable

        lblNOSLevel.Enabled = bIsNOSLevelAvailable
        cboNOSLevel.Enabled = bIsNOSLevelAvailable

        ' Both the free-text disclosure box and the combo version are switched together by the
        ' same flag.
        lblRelatedPartyDisclosure.Enabled = bIsRelatedPartyDisclosureAvailable
        txtRelatedPartyDisclosure.Enabled = bIsRelatedPartyDisclosureAvailable
        lblCRelPartDisc.Enabled = bIsRelatedPartyDisclosureAvailable
        cboCRelPartDisc.Enabled = bIsRelatedPartyDisclosureAvailable

        lblTransactionType.Enabled = bTransactionTypeAvailable
        cboTransactionType.Enabled = bTransactionTypeAvailable


        ' At most one panel is visible, because each compares against a different enum value; if
        ' the value matches none of the three, all three panels are hidden.
        pnlGeneralMPRN.Visible = (eUPRN_MPRN_Required = eUPRN_MPRN.MPRN)
        pnlGeneralUPRN.Visible = (eUPRN_MPRN_Required = eUPRN_MPRN.UPRN)
        pnlGeneralUPRNScotland.Visible = (eUPRN_MPRN_Required = eUPRN_MPRN.UPRN_SCOTLAND)

        ' Enabling is applied to all three reference fields, whether or not their panel is
        ' currently visible.
        lblGeneralUPRN.Enabled = bUPRN_MPRN_Available
        lblGeneralMPRN.Enabled = bUPRN_MPRN_Available

        txtGeneralUPRN.Enabled = bUPRN_MPRN_Available
        TxtGeneralMPRN.Enabled = bUPRN_MPRN_Available

        lblGeneralUPRNScotland.Enabled = bUPRN_MPRN_Available
        txtGeneralUPRNScotland.Enabled = bUPRN_MPRN_Available

        ' The Enabled state comes from the two availability flags, while the Visible state of the
        ' date panels below comes from a separate choice between construction and inspection date.
        lblBInspDate.Enabled = bInspectionDateAvailable
        dtpBInspDate.Enabled = bInspectionDateAvailable

        lblBConsDate.Enabled = bConstructionDateAvailable
        dtpBConsDate.Enabled = bConstructionDateAvailable

        ' GetConstructionDate_OR_InspectionDate is evaluated once per panel; the two comparisons
        ' test different enum values, so the two panels are never both shown.
        PnlBConsDate.Visible = (GetConstructionDate_OR_InspectionDate(sTypeOfAnalysis) = eConstructionDate_InspectionDate.ConstructionDate)
        pnlBInspDate.Visible = (GetConstructionDate_OR_InspectionDate(sTypeOfAnalysis) = eConstructionDate_InspectionDate.InspectionDate)

        lblCertifierRegistrationNumber.Enabled = bIsCertifierRegistrationNumberAvailable
        ' The label caption is taken from C_REG_Number_Name for the current analysis type, so it
        ' changes along with the availability flag.
        lblCertifierRegistrationNumber.Text = C_REG_Number_Name(sTypeOfAnalysis)
        txtCertifierRegistrationNumber.Enabled = bIsCertifierRegistrationNumberAvailable

        lblCertifierAccreditationScheme.Enabled = bIsCertifierAccreditationSchemeAvailable
        ' The caption reads "Protocol Organisation" only when the analysis type text is exactly
        ' "EPC Scotland"; any other text, including an empty one, gives "Accreditation Scheme".
        lblCertifierAccreditationScheme.Text = IIf(sTypeOfAnalysis = "EPC Scotland",
                                                   "Protocol Organisation", "Accreditation Scheme")
        ctlCboCertifierAccreditationScheme.Enabled = bIsCertifierAccreditationSchemeAvailable

        lblCertifierQualifications.Enabled = bIsCertifierQualificationsAvailable
        cboCertifierQualifications.Enabled = bIsCertifierQualificationsAvailable

        lblCertifierTradingName.Enabled = bIsCertifierTradingNameAvailable
        txtCertifierTradingName.Enabled = bIsCertifierTradingNameAvailable
        lblCertifierTradingAddress.Enabled = bIsCertifierTradingAddressAvailable
        txtCertifierTradingAddress.Enabled = bIsCertifierTradingAddressAvailable

        ' The insurance tab page and each of its labels and inputs are all set from the same flag.
        tabPageCertifierInsurance.Enabled = bIsInsuranceAvailabe
        lblCertifierInsuranceCompany.Enabled = bIsInsuranceAvailabe
        txtCertifierInsuranceCompany.Enabled = bIsInsuranceAvailabe
        lblCertifierInsurancePolicyNumber.Enabled = bIsInsuranceAvailabe
        txtCertifierInsurancePolicyNumber.Enabled = bIsInsuranceAvailabe
        lblCertifierInsuranceEffectiveStartDate.Enabled = bIsInsuranceAvailabe
        dtpCertifierInsuranceEffectiveStartDate.Enabled = bIsInsuranceAvailabe
        lblCertifierInsuranceExpiryDate.Enabled = bIsInsuranceAvailabe
        dtpCertifierInsuranceExpiryDate.Enabled = bIsInsuranceAvailabe
        lblCertifierInsurancePiLimit.Enabled = bIsInsuranceAvailabe
        nudCertifierInsurancePiLimit.Enabled = bIsInsuranceAvailabe

        cboStageOfAnalysis.Enabled = bStageOfAnalysisAvaliable
        lblStageOfAnalysis.Enabled = bStageOfAnalysisAvaliable

        lblCertifierTradingNumber.Enabled = bIsCertifierTradingNumberAvailable
        txtCertifierTradingNumber.Enabled = bIsCertifierTradingNumberAvailable

        ' When stage of analysis does not apply, the combo selection is cleared so no stage from
        ' an earlier analysis type stays selected.
        If bStageOfAnalysisAvaliable = False Then
            cboStageOfAnalysis.SelectedIndex = -1
        End If

        lblCertifierEmailAddress.Enabled = bIsCertifierEmailAddressAvailable
        txtCertifierEmailAddress.Enabled = bIsCertifierEmailAddressAvailable
        lblCertifierAccredSchemeWebSite.Enabled = bIsCertifierAccredSchemeWebSiteAvailable
        txtCertifierAccredSchemeWebSite.Enabled = bIsCertifierAccredSchemeWebSiteAvailable

        ' The building volume panel is shown only when IsCalculationForIreland is true for the
        ' current analysis type.
        pnlBuildingVolume.Visible = IsCalculationForIreland(cboTypeOfAnalysis.Text)

        SetCertifierKeysLicenseTypeHint()

        ' These refreshes run after the availability flags above have been applied to the
        ' controls.
        UpdateAirPermeability()
        UpdateAirCondition()
        UpdateDHConversionPrim()

        ' RelParty disclosure and transaction type
        If IsRelatedPartyDisclosureAvailable(cboTypeOfAnalysis.Text) Then
            ' This is a required-field highlight. The combo is red when it is empty or still shows
            ' the placeholder prompt, and white otherwise. The Else branch also resets it to white
            ' when the field does not apply, so a combo never stays red after switching to an
            ' analysis type that does not use it.
            If cboCRelPartDisc.Text = "" Or cboCRelPartDisc.Text = "<Choose one of the following options>" Then
                cboCRelPartDisc.BackColor = Color.Red
            Else
                cboCRelPartDisc.BackColor = Color.White
            End If
        Else
            cboCRelPartDisc.BackColor = Color.White
        End If

        ' This uses the same red/white rule as the related-party combo, driven by transaction-type
        ' availability.
        If IsTransactionTypeAvailable(cboTypeOfAnalysis.Text) Then
            If cboTransactionType.Text = "" Or cboTransactionType.Text = "<Choose one of the following options>" Then
                cboTransactionType.BackColor = Color.Red
            Else
                cboTransactionType.BackColor = Color.White
            End If
        Else
            cboTransactionType.BackColor = Color.White
        End If

        ' LeniCalc
        Dim bSpecConsModPortEnabled As Boolean
        Dim bSpecConsDatePertinentEnabled As Boolean

        ' This starts as False and is replaced below by the full modular/portable condition.
        bSpecConsModPortEnabled = False

        chkBuildingShellAndCore.Enabled = IsBuildingShellAndCoreAvailable(cboTypeOfAnalysis.Text)
        ' Availability also depends on the additional building-regulation check box, so ticking
        ' that box affects this control only when SetControlStates is run again.
        chkSpecConsModPortBuildingModularPortable.Enabled = IsBuildingSpecialConsiderationsModularOrPortableAvailable(cboTypeOfAnalysis.Text, chkEPCAdditionalBuildingRegulationCheck.Checked)

        ' The group and its planned-time controls are usable only while the modular/portable box
        ' is both enabled and ticked.
        grpSpecConsModPort.Enabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked)

        lblSpecConsModPortPlannedTime.Enabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked)
        optSpecConsModPortLessThan2years.Enabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked)
        optSpecConsModPortMoreThan2Years.Enabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked)
        ' The over-70-percent box applies only to the "more than 2 years" branch.
        chkSpecConsModPortMoreThan70Percent.Enabled = (chkSpecConsModPortBuildingModularPortable.Checked And optSpecConsModPortMoreThan2Years.Checked)
        ' The TER/BER box applies only to the "less than 2 years" branch.
        chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Enabled = (chkSpecConsModPortBuildingModularPortable.Enabled _
                                                              And chkSpecConsModPortBuildingModularPortable.Checked _
                                                              And optSpecConsModPortLessThan2years.Checked)

        ' This reads as (enabled and checked) And ((less than 2 years and TER/BER unavailable)
        ' Or (more than 2 years and over 70 percent)).
        bSpecConsModPortEnabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked _
                                    And ((optSpecConsModPortLessThan2years.Checked And chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Checked) _
                                Or (optSpecConsModPortMoreThan2Years.Checked And chkSpecConsModPortMoreThan70Percent.Checked)))

        ' Date of manufacture can be edited only when one of the two complete branches above is
        ' satisfied.
        lblSpecConsModPortDateOfManufacture.Enabled = bSpecConsModPortEnabled
        cboSpecConsModPortDateOfManufacture.Enabled = bSpecConsModPortEnabled

        ' Distress purchase needs only the "less than 2 years" branch to be selected and enabled;
        ' the TER/BER box does not matter here.
        bSpecConsDatePertinentEnabled = (chkSpecConsModPortBuildingModularPortable.Enabled And chkSpecConsModPortBuildingModularPortable.Checked _
                                        And optSpecConsModPortLessThan2years.Enabled And optSpecConsModPortLessThan2years.Checked)


        chkSpecConsModPortDistressPurchase.Enabled = bSpecConsDatePertinentEnabled

        ' The restricted-access XML panel's visibility and its label and combo's Enabled state all
        ' follow the same predicate.
        pnlRestrictedAccessXMLCombo.Visible = IsRestrictedAccessXMLAvailable(sTypeOfAnalysis)
        lblRestrictedAccessXMLCombo.Enabled = IsRestrictedAccessXMLAvailable(sTypeOfAnalysis)
        cboRestrictedAccessXMLCombo.Enabled = IsRestrictedAccessXMLAvailable(sTypeOfAnalysis)

        SetControlStatesEPCRecast()

        chkLeniCalc.Enabled = IsLeniCalcAvailable(sTypeOfAnalysis)

        cboS_EPC_Type.Enabled = IsS_EPC_TYPE_Available(sTypeOfAnalysis)
        lblS_EPC_Type.Enabled = IsS_EPC_TYPE_Available(sTypeOfAnalysis)

        ' This pairs with SuspendLayout at the top of the method and triggers the single layout
        ' pass for all the changes above.
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Rebuilds the weather zone list for whatever analysis type is currently selected.
    ''' </summary>
    Private Sub RefreshWeatherLocationComboBox()
        Call basDatabase.PopulateWeatherLocationComboBox(cboTypeOfAnalysis.Text, cboWeatherZone)
    End Sub

    ''' <summary>
    ''' Copies every project-settings control into its matching global, with no validation; a blank
    ''' or disabled control is stored as it is. Other code must call this to make edits visible
    ''' through the globals.
    ''' </summary>
    Public Sub PopulateGlobalsFromProjectSettingsControl()
        ' New(ish) stuff
        g_sProjectName = txtProjectName.Text
        ' g_sBuildingType is assigned before the call below, which receives the same value.
        g_sBuildingType = cboBuildingType.Text
        Call PopulateBlankZoneBuildingTypes(g_sBuildingType)

        g_sWeatherZone = cboWeatherZone.Text
        g_AirPermeabilityGlobalUseDefault = optAirPermeabilityGlobalUseDefault.Checked
        ' The NumericUpDown Value is a Decimal, so the manual air permeability is stored with
        ' whatever precision the control allows.
        g_AirPermeabilityGlobalManual = nudAirPermeabilityGlobalManual.Value
        g_sElectricPowerFactor = cboElectricPowerFactor.Text
        g_bLightMetering = chkLightMetering.Checked
        g_bOutOfRangeWarning = chkOutOfRangeWarning.Checked

        g_sTypeOfAnalysis = cboTypeOfAnalysis.Text
        ' The stage is copied even when its combo is disabled; in that case SetControlStates has
        ' already cleared its selection.
        g_sStageOfAnalysis = cboStageOfAnalysis.Text

        g_bEPCAdditionalBuildingRegulationCheck = chkEPCAdditionalBuildingRegulationCheck.Checked
        g_sS6Type = cboS6Type.Text
        g_bS6NVCredit = chkS6NVCredit.Checked
        g_bGasAvailability = chkGasAvailability.Checked
        g_sS6RenewableMain = cboS6RenewableMain.Text

        g_sBuildingAddress = txtBuildingAddress.Text
        g_sBuildingCity = txtBuildingCity.Text
        g_sBuildingPostcode = txtBuildingPostcode.Text
        g_sBuildingCounty = ctlCboBuildingCounty.Text
        g_sOwnerName = txtOwnerName.Text
        g_sOwnerPhoneNo = txtOwnerPhoneNo.Text
        g_sOwnerAddress = txtOwnerAddress.Text
        g_sOwnerCity = txtOwnerCity.Text
        g_sOwnerPostcode = txtOwnerPostcode.Text
        g_sOwnerCounty = txtOwnerCounty.Text
        g_sCertifierName = txtCertifierName.Text
        g_sCertifierPhoneNo = txtCertifierPhoneNo.Text
        g_sCertifierAddress = txtCertifierAddress.Text
        g_sCertifierCity = txtCertifierCity.Text
        g_sCertifierPostcode = txtCertifierPostcode.Text
        g_sCertifierCounty = txtCertifierCounty.Text

        g_sCertifierTradingNumber = txtCertifierTradingNumber.Text
        g_sCertifierEmailAddress = txtCertifierEmailAddress.Text
        g_sCertifierAccredSchemeWebSite = txtCertifierAccredSchemeWebSite.Text

        g_sUPRN = txtGeneralUPRN.Text
        g_sMPRN = TxtGeneralMPRN.Text

        g_sUPRN_Scotland = txtGeneralUPRNScotland.Text

        ' Both dates are copied whichever date panel is shown, so the hidden one still carries its
        ' picker's current value.
        g_dInspectionDate = dtpBInspDate.Value
        g_dConstructionDate = dtpBConsDate.Value
        g_sNOSLevel = cboNOSLevel.Text

        g_sBuildingAddressCont1 = txtBuildingAddressCont1.Text
        g_sBuildingAddressCont2 = txtBuildingAddressCont2.Text
        g_sBuildingAddressCont3 = txtBuildingAddressCont3.Text

        g_sBuildingLocationDescription = txtBuildingLocationDescription.Text

        g_sCertifierAccreditationScheme = ctlCboCertifierAccreditationScheme.Text

        g_sCertifierRegistrationNumber = txtCertifierRegistrationNumber.Text
        g_sCertifierTradingName = txtCertifierTradingName.Text
        g_sCertifierTradingAddress = txtCertifierTradingAddress.Text
        ' The old free-text disclosure and the new combo disclosure are kept in separate globals,
        ' so both values survive.
        g_sCertifierRelatedPartyDisclosure_OLD_FreeText = txtRelatedPartyDisclosure.Text
        g_sCertifierRelatedPartyDisclosure_NEW_Combo = cboCRelPartDisc.Text
        g_sTransactionType = cboTransactionType.Text

        g_sCertifierQualifications = cboCertifierQualifications.Text

        ' Certifier insurance
        g_sCertifierInsuranceCompany = txtCertifierInsuranceCompany.Text
        g_sCertifierInsurancePolicyNumber = txtCertifierInsurancePolicyNumber.Text
        g_sCertifierInsuranceEffectiveStartDate = dtpCertifierInsuranceEffectiveStartDate.Value
        g_sCertifierInsurancePolicyExpiryDate = dtpCertifierInsuranceExpiryDate.Value
        g_sCertifierInsurancePolicyCoverLimit = nudCertifierInsurancePiLimit.Value

        g_bSpecialConservationStatus = chkSpecialConservationStatus.Checked
        g_bEPCinWelshLanguage = chkEPCinWelshLanguage.Checked
        g_bLightingVoltageReductionSchemeScotland = chkLightingVoltageReductionSchemeScotland.Checked

        ' If neither option is checked, the global keeps its previous value rather than being
        ' reset.
        If optDHCO2FUseDefault.Checked Then
            g_bDH_CO2F_UseDefault = True
        ElseIf optDHCO2FEnterManually.Checked Then
            g_bDH_CO2F_UseDefault = False
        End If
        ' The manual CO2 factor is stored even when the default is selected.
        g_DH_CO2F_UserValue = nudDHCO2F.Value

        g_sJobReference = txtJobReference.Text

        g_bAirConditionInstalled = chkAirConditionInstalled.Checked
        g_bAirConditionActualOutputUnknown = chkAirConditionActualOutputUnknown.Checked
        g_AirConditionTotalEffectiveRatedOutput = nudAirConditionTotalEffectiveRatedOutput.Value

        g_sAirConditionEstimated = ctlcboAirConditionEstimated.Text
        g_sAirConditionInspection = ctlcboAirConditionInspection.Text

        ' The default flag is taken straight from the default option's Checked value; the manual
        ' value is copied either way.
        g_bDH_PrimaryEnergyConversionF_UseDefault = optDHConversionPrimDefault.Checked()
        g_DH_PrimaryEnergyConversionF_UserValue = nudDHConversionPrimManual.Value

        g_bCreateHTMLDataReflectionReports = chkCreateHTMLDataReflectionReports.Checked()

        '''''''''''''''''
        ' Params for LeniCalc Special considerations

        g_bSpecConsModPortBuildingModularPortable = chkSpecConsModPortBuildingModularPortable.Checked
        g_bSpecConsModPortMoreThan70Percent = chkSpecConsModPortMoreThan70Percent.Checked
        g_bSpecConsModPortTERBERNotAvailablePriorOct2010 = chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Checked
        g_bBuildingShellAndCore = chkBuildingShellAndCore.Checked

        If optSpecConsModPortLessThan2years.Checked = True Then
            ' The planned time is stored as one of these two fixed strings. If neither option is
            ' checked, the previous global value is left unchanged.
            g_sSpecConsModPortPlannedTime = "Less than 2 years"
        ElseIf optSpecConsModPortMoreThan2Years.Checked = True Then
            g_sSpecConsModPortPlannedTime = "More than 2 years"
        End If

        g_sSpecConsModPortDateOfManufacture = cboSpecConsModPortDateOfManufacture.Text
        ' CInt on the Decimal uses banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
        g_MaximumNumberOfStoreys = CInt(nudMaxNumberStoreys.Value())

        g_bSpecConsModPortDistressPurchase = chkSpecConsModPortDistressPurchase.Checked

        g_sRestrictedAccessXml = cboRestrictedAccessXMLCombo.Text

        ' Each of the six EPC recast check boxes maps one-to-one to a global of the same suffix.
        g_bEPCRecast_ALT_SYS_CONSIDER_0 = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
        g_bEPCRecast_ALT_SYS_CONSIDER_1 = chkEPCRecast_ALT_SYS_CONSIDER_1.Checked
        g_bEPCRecast_ALT_SYS_CONSIDER_2 = chkEPCRecast_ALT_SYS_CONSIDER_2.Checked
        g_bEPCRecast_ALT_SYS_CONSIDER_3 = chkEPCRecast_ALT_SYS_CONSIDER_3.Checked
        g_bEPCRecast_ALT_SYS_CONSIDER_4 = chkEPCRecast_ALT_SYS_CONSIDER_4.Checked
        g_bEPCRecast_ALT_SYS_CONSIDER_5 = chkEPCRecast_ALT_SYS_CONSIDER_5.Checked

        ' LeniCalc special considerations end here
        '''''''''''''''''

        m_EditThermalBridges.CopyTo(g_ThermalBridgeSettings)

        ' By this point m_EditThermalBridges has already been copied into g_ThermalBridgeSettings.
        gb_LeniCalc = chkLeniCalc.Checked
        gs_S_EPC_TYPE = cboS_EPC_Type.Text
    End Sub


    ''' <summary>
    ''' Checks the core fields in a fixed order and stops at the first empty one, so at most one
    ''' question is asked per call. For example, with both the project name and the building type
    ''' blank, only the project-name question appears. A Yes answer returns True and lets the user
    ''' leave; No returns False. When every field has text, the result is True without any prompt.
    ''' </summary>
    Public Function AllowLeave() As Boolean
        ' Check that the required care fields have been selected, in order to move away from this tab.
        ' This seems a bit awkward, not really a nice thing to do, as the user could use the menu to move on
        ' leaving the organiser somewhat wrongly populated.  But it will do for the time being.

        If txtProjectName.Text = "" Then
            If YesNoDialog("There is no project name. Are you sure you want to leave?") Then
                AllowLeave = True
            Else
                AllowLeave = False
            End If
        ElseIf cboBuildingType.Text = "" Then
            If YesNoDialog("You have not selected a Building Type. Are you sure you want to leave?") Then
                AllowLeave = True
            Else
                AllowLeave = False
            End If
        ElseIf cboTypeOfAnalysis.Text = "" Then
            If YesNoDialog("You have not selected a Type of Analysis. Are you sure you want to leave?") Then
                AllowLeave = True
            Else
                AllowLeave = False
            End If
        ElseIf cboWeatherZone.Text = "" Then
            If YesNoDialog("You have not selected a Weather Zone. Are you sure you want to leave?") Then
                AllowLeave = True
            Else
                AllowLeave = False
            End If
        ElseIf cboElectricPowerFactor.Text = "" Then
            If YesNoDialog("You have not selected an Electric Power Factor. Are you sure you want to leave?") Then
                AllowLeave = True
            Else
                AllowLeave = False
            End If
        Else
            AllowLeave = True
        End If

    End Function

    ''' <summary>
    ''' Applies the same accredited-details flag to both thermal-bridge grids, so the two grids
    ''' always follow the current analysis type together.
    ''' </summary>
    Private Sub UpdateThermalBridges()
        Dim bShowThermalBridgesBasedUpon As Boolean
        bShowThermalBridgesBasedUpon = IsThermalBridgesAccreditedDetailsAvailable(cboTypeOfAnalysis.Text)

        m_EditThermalBridges.HandleAccreditedAvailable(Me.gridThermalBridgesMC, bShowThermalBridgesBasedUpon)
        m_EditThermalBridges.HandleAccreditedAvailable(Me.gridThermalBridgesNonMC, bShowThermalBridgesBasedUpon)
    End Sub

    ''' <summary>
    ''' Runs on each cell edit in the MC grid. Column 1 below the header row must be numeric or
    ''' empty. For example, "abc" is cleared to "", while "1.5" and "" are kept. The whole grid is
    ''' then passed to m_EditThermalBridges, so any later edit is picked up immediately. Exceptions
    ''' are reported in a message box and are not rethrown.
    ''' </summary>
    Private Sub gridThermalBridgesMC_CellChange(ByVal Sender As Object, _
        ByVal e As FlexCell.Grid.CellChangeEventArgs) _
            Handles gridThermalBridgesMC.CellChange
        Try

            ' Row 0 is excluded, so header text in column 1 is never checked.
            If e.Col = 1 And e.Row > 0 Then
                Dim sFail As String
                sFail = Me.gridThermalBridgesMC.Cell(e.Row, e.Col).Text

                ' Empty text is allowed, so the user can blank a value without it being treated as
                ' invalid.
                If Not IsNumeric(sFail) And sFail <> "" Then
                    Me.gridThermalBridgesMC.Cell(e.Row, e.Col).Text = ""
                End If

            End If


            ' The update runs for every changed cell, including cells outside column 1.
            m_EditThermalBridges.UpdateThermalBridgesMC(Me.gridThermalBridgesMC)

        Catch ex2 As Exception
            basDialogs.ReportError(ex2, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same column-1 numeric check and whole-grid update as the MC handler, but targets
    ''' the non-MC grid and its update method.
    ''' </summary>
    Private Sub gridThermalBridgesNonMC_CellChange(ByVal Sender As Object, _
        ByVal e As FlexCell.Grid.CellChangeEventArgs) _
            Handles gridThermalBridgesNonMC.CellChange


        Try

            If e.Col = 1 And e.Row > 0 Then
                Dim sFail As String
                sFail = Me.gridThermalBridgesNonMC.Cell(e.Row, e.Col).Text

                If Not IsNumeric(sFail) And sFail <> "" Then
                    Me.gridThermalBridgesNonMC.Cell(e.Row, e.Col).Text = ""
                End If

            End If

            m_EditThermalBridges.UpdateThermalBridgesNonMC(Me.gridThermalBridgesNonMC)

        Catch ex2 As Exception
            basDialogs.ReportError(ex2, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Both boxes are disabled only when the analysis type is exactly "Scottish Building
    ''' Regulations 2010". Otherwise light metering is enabled, and the out-of-range warning is
    ''' enabled only while light metering is ticked.
    ''' </summary>
    Private Sub Set_Metering_OutOfRangeWarning_Availability()
        If cboTypeOfAnalysis.Text = "Scottish Building Regulations 2010" Then
            chkLightMetering.Enabled = False
            chkOutOfRangeWarning.Enabled = False
        Else
            chkLightMetering.Enabled = True
            chkOutOfRangeWarning.Enabled = chkLightMetering.Checked
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the rule whenever light metering is ticked or unticked, so the warning box
    ''' follows it.
    ''' </summary>
    Private Sub chkLightMetering_CheckedChanged(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) _
           Handles chkLightMetering.CheckedChanged

        Try

            Set_Metering_OutOfRangeWarning_Availability()

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds everything that depends on the analysis type. pUseStateOfAnalysisFromCombo set to
    ''' True keeps the stage currently shown; False replaces it with pStageOfAnalysis.
    ''' pOutGoToCertifierTab is passed on to ValidateCertifierAccreditationScheme and may be set
    ''' there. The work runs between InTransfer.Up and Down, so handlers triggered by these changes
    ''' can tell a transfer is in progress.
    ''' </summary>
    Private Sub HandleTypeOfAnalysisChanged(ByVal pUseStateOfAnalysisFromCombo As Boolean, ByVal pStageOfAnalysis As String, ByRef pOutGoToCertifierTab As Boolean)
        Dim sStageOfAnalysis As String
        Dim sAccreditationScheme As String

        ' This must be matched by the Down at the end of the method; the caller's IsZero test
        ' relies on the two being balanced.
        InTransfer.Up()

        Call basDatabase.PopulateWeatherLocationComboBox(cboTypeOfAnalysis.Text, cboWeatherZone)

        ' Save stage of analysis
        sStageOfAnalysis = cboStageOfAnalysis.Text
        ' The stage is captured before PopulateStageOfAnalysisComboBox, because repopulating the
        ' combo can clear its text.
        If pUseStateOfAnalysisFromCombo = False Then
            sStageOfAnalysis = pStageOfAnalysis
        End If

        ' Populate the stage of analysis control
        basDatabase.PopulateStageOfAnalysisComboBox(cboStageOfAnalysis, cboTypeOfAnalysis.Text)

        ' Restore stage of analysis
        cboStageOfAnalysis.Text = sStageOfAnalysis


        ' Set stage of analysis
        If cboStageOfAnalysis.Text = "" Then

            ' A default stage is applied only if restoring the stage left the combo empty. An EPC
            ' type gets "As built" and other types get "As designed". Republic of Ireland BER gets
            ' "Existing Building - Final", and Republic of Ireland Part L is left empty.
            If cboTypeOfAnalysis.Text <> "Republic of Ireland: Building Regulations Part L" And _
               cboTypeOfAnalysis.Text <> "Republic of Ireland: Building Energy Rating" Then

                If IsEPC(cboTypeOfAnalysis.Text) Then
                    cboStageOfAnalysis.Text = "As built"
                Else
                    cboStageOfAnalysis.Text = "As designed"
                End If

            ElseIf cboTypeOfAnalysis.Text = "Republic of Ireland: Building Energy Rating" Then
                cboStageOfAnalysis.Text = "Existing Building - Final"
            End If
        End If


        ' Certifier registration validation runs before the availability helpers, and the same
        ' validation is called again after them.
        ValidateCertifierRegistrationNumber()

        Call Set_Metering_OutOfRangeWarning_Availability()
        Call Set_SpecialConservationStatus_Availability()
        Call Set_EPCinWelshLanguage_Availability()

        ValidateCertifierRegistrationNumber()


        ' Setup accreditation scheme Selected Index
        sAccreditationScheme = ctlCboCertifierAccreditationScheme.Text
        ' The current scheme text is saved before the combo is repopulated for the new analysis
        ' type, then passed to ValidateCertifierAccreditationScheme to check it against the new
        ' list.
        Call basDatabase.PopulateAccreditationSchemeComboBox(ctlCboCertifierAccreditationScheme, cboTypeOfAnalysis.Text)
        ValidateCertifierAccreditationScheme(sAccreditationScheme, pOutGoToCertifierTab, False, "")

        'Set the default value of the label in the Dwelling tab
        lblAirPermeabilityGlobalDefault.Text = Format(GetQ50DefaultValue(cboTypeOfAnalysis.Text), "0.00")

        ' SetControlStates runs last, so it sees the repopulated weather, stage and accreditation
        ' combos and the Q50 default label formatted to two decimals just above.
        SetControlStates()

        ' This brings InTransfer back to the value it had on entry.
        InTransfer.Down()

    End Sub

    ''' <summary>
    ''' Handles a user or program change of analysis type. It calls the shared routine with the
    ''' combo's own stage, and does the tab switch and thermal-bridge update only when InTransfer is
    ''' zero. That happens when no enclosing transfer is running, so nested triggers of this handler
    ''' skip those steps and the user is prompted once.
    ''' </summary>
    Private Sub cboTypeOfAnalysis_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
            Handles cboTypeOfAnalysis.SelectedIndexChanged

        Try
            Dim bGoToCertifierTab As Boolean

            '============================================
            '  VERY IMPORTANT !!!!
            '  IF HERE YOU MUST BE CAREFUL, DUE TO THE FUNCTION GITS CALLED BELOW.
            '  YOU MUST HAVE THE InTransfer variable incremented BEFORE AND decremented AFTER any code
            '  that calls back to a code HANDLER.
            '============================================
            bGoToCertifierTab = False ' default
            HandleTypeOfAnalysisChanged(True, "", bGoToCertifierTab)

            ' Handles the changes process only once !
            ' This has benn implemented in order to avoid messages to the user more than one time
            If InTransfer.IsZero Then
                ' The certifier tab and its details page are selected only when validation asked
                ' for it through bGoToCertifierTab.
                If bGoToCertifierTab Then
                    tabctrlProjectDetails.SelectedTab = tabCertifierDetails
                    tabctrlProjectDetailsCertifier.SelectedTab = tabPageCertifierDetails
                End If

                ' Must set thremal bridges AFTER type of analysis changed. (It uses locking of crtain cells)
                UpdateThermalBridges()
            End If
        Catch ex2 As Exception
            basDialogs.ReportError(ex2, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the special conservation status box only for analysis types that support it.
    ''' </summary>
    Private Sub Set_SpecialConservationStatus_Availability()
        Dim bEnabled As Boolean

        bEnabled = IsSpecialConservationStatusAvailable(cboTypeOfAnalysis.Text)
        chkSpecialConservationStatus.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Enables the Welsh-language EPC box only for analysis types that support it.
    ''' </summary>
    Private Sub Set_EPCinWelshLanguage_Availability()
        Dim bEnabled As Boolean

        bEnabled = IsEPCinWelshLanguageAvailable(cboTypeOfAnalysis.Text)
        chkEPCinWelshLanguage.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Toggles between the default and manual CO2 factor displays. The default labels are enabled
    ''' while manual entry is off, and the numeric box and its unit are enabled while it is on.
    ''' </summary>
    Private Sub optDHCO2FEnterManually_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
            Handles optDHCO2FEnterManually.CheckedChanged

        lblDefaultDHCO2F.Enabled = Not optDHCO2FEnterManually.Checked
        lblDefaultDHCO2FUnit.Enabled = Not optDHCO2FEnterManually.Checked
        nudDHCO2F.Enabled = optDHCO2FEnterManually.Checked
        lblDHCO2FUnit.Enabled = optDHCO2FEnterManually.Checked

    End Sub


    ''' <summary>
    ''' Marks the carriage-return character as handled, so pressing Enter adds no line break to the
    ''' text. The res Or pattern allows more blocked characters to be ORed in.
    ''' </summary>
    Private Sub txtRelatedPartyDisclosure_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim res As Boolean
        Dim ch As Char = e.KeyChar

        res = False
        res = res Or ch = vbCr

        If res Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Enter-suppression rule as the related-party text box, applied to the building
    ''' location description through its Handles clause.
    ''' </summary>
    Private Sub txtBuildingLocationDescription_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtBuildingLocationDescription.KeyPress

        Dim res As Boolean
        Dim ch As Char = e.KeyChar

        res = False
        res = res Or ch = vbCr

        If res Then
            e.Handled = True
        End If
    End Sub

End Class
