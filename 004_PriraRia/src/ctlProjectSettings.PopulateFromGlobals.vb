Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fills the lists and shows the project's settings held in the globals: the reverse of
    ''' PopulateGlobalsFromProjectSettingsControl. The lists that depend on the type of analysis
    ''' (weather, stage, accreditation scheme) are filled by HandleTypeOfAnalysisChanged, which
    ''' also sets the states of the controls.
    ''' </summary>
    Public Sub PopulateProjectSettingsControlFromGlobals()
        Dim bGoToCertifierTab As Boolean = False

        ' The values set below raise control events. InTransfer keeps their handlers quiet until
        ' every value stands.
        InTransfer.Up()

        basDatabase.PopulateTypeOfAnalysisComboBox(cboTypeOfAnalysis)
        basDatabase.PopulateBuildingTypeComboBox(cboBuildingType)
        basDatabase.PopulateElectricPowerFactorComboBox(cboElectricPowerFactor)
        basDatabase.PopulateS6TypeComboBox(cboS6Type)
        basDatabase.PopulateS6RenewableMainCombo(cboS6RenewableMain)
        basDatabase.PopulateNOSLevelComboBox(cboNOSLevel)
        basDatabase.PopulateCertifierQualificationsComboBox(cboCertifierQualifications)
        basDatabase.PopulateCertifierStatusCombo(cboCertifierStatus)
        basDatabase.PopulateCountyComboBox(ctlCboBuildingCounty)
        basDatabase.PopulateComboRelatedPartyDisclosure(cboCRelPartDisc)
        basDatabase.PopulateComboTransactionType(cboTransactionType)
        basDatabase.PopulateAirConditionApproxCombo(ctlcboAirConditionEstimated)
        basDatabase.populateAirconditionInspectionCombo(ctlcboAirConditionInspection)
        basDatabase.PopulateSpecConsModPortDateOfManufactorComboBox(cboSpecConsModPortDateOfManufacture)
        basDatabase.PopulateRestrictedAccessXMLCombo(cboRestrictedAccessXMLCombo)
        basDatabase.PopulateS_EPC_Type(cboS_EPC_Type)

        txtProjectName.Text = g_sProjectName
        cboBuildingType.Text = g_sBuildingType
        optAirPermeabilityGlobalUseDefault.Checked = g_AirPermeabilityGlobalUseDefault
        optAirPermeabilityGlobalUseManual.Checked = Not g_AirPermeabilityGlobalUseDefault
        nudAirPermeabilityGlobalManual.Value = g_AirPermeabilityGlobalManual
        cboElectricPowerFactor.Text = g_sElectricPowerFactor
        chkLightMetering.Checked = g_bLightMetering
        chkOutOfRangeWarning.Checked = g_bOutOfRangeWarning

        chkEPCAdditionalBuildingRegulationCheck.Checked = g_bEPCAdditionalBuildingRegulationCheck
        cboS6Type.Text = g_sS6Type
        chkS6NVCredit.Checked = g_bS6NVCredit
        chkGasAvailability.Checked = g_bGasAvailability
        cboS6RenewableMain.Text = g_sS6RenewableMain

        txtBuildingAddress.Text = g_sBuildingAddress
        txtBuildingCity.Text = g_sBuildingCity
        txtBuildingPostcode.Text = g_sBuildingPostcode
        ctlCboBuildingCounty.Text = g_sBuildingCounty
        txtOwnerName.Text = g_sOwnerName
        txtOwnerPhoneNo.Text = g_sOwnerPhoneNo
        txtOwnerAddress.Text = g_sOwnerAddress
        txtOwnerCity.Text = g_sOwnerCity
        txtOwnerPostcode.Text = g_sOwnerPostcode
        txtOwnerCounty.Text = g_sOwnerCounty
        txtCertifierName.Text = g_sCertifierName
        txtCertifierPhoneNo.Text = g_sCertifierPhoneNo
        txtCertifierAddress.Text = g_sCertifierAddress
        txtCertifierCity.Text = g_sCertifierCity
        txtCertifierPostcode.Text = g_sCertifierPostcode
        txtCertifierCounty.Text = g_sCertifierCounty

        txtCertifierTradingNumber.Text = g_sCertifierTradingNumber
        txtCertifierEmailAddress.Text = g_sCertifierEmailAddress
        txtCertifierAccredSchemeWebSite.Text = g_sCertifierAccredSchemeWebSite

        txtGeneralUPRN.Text = g_sUPRN
        TxtGeneralMPRN.Text = g_sMPRN
        txtGeneralUPRNScotland.Text = g_sUPRN_Scotland

        ' A date the picker cannot show (a reset project holds none) leaves the picker as it is.
        If g_dInspectionDate >= dtpBInspDate.MinDate Then dtpBInspDate.Value = g_dInspectionDate
        If g_dConstructionDate >= dtpBConsDate.MinDate Then dtpBConsDate.Value = g_dConstructionDate
        cboNOSLevel.Text = g_sNOSLevel

        txtBuildingAddressCont1.Text = g_sBuildingAddressCont1
        txtBuildingAddressCont2.Text = g_sBuildingAddressCont2
        txtBuildingAddressCont3.Text = g_sBuildingAddressCont3

        txtBuildingLocationDescription.Text = g_sBuildingLocationDescription

        txtCertifierRegistrationNumber.Text = g_sCertifierRegistrationNumber
        txtCertifierTradingName.Text = g_sCertifierTradingName
        txtCertifierTradingAddress.Text = g_sCertifierTradingAddress
        txtRelatedPartyDisclosure.Text = g_sCertifierRelatedPartyDisclosure_OLD_FreeText
        cboCRelPartDisc.Text = g_sCertifierRelatedPartyDisclosure_NEW_Combo
        cboTransactionType.Text = g_sTransactionType

        cboCertifierQualifications.Text = g_sCertifierQualifications
        cboCertifierStatus.Text = g_sCertifierStatus

        ' Certifier insurance
        txtCertifierInsuranceCompany.Text = g_sCertifierInsuranceCompany
        txtCertifierInsurancePolicyNumber.Text = g_sCertifierInsurancePolicyNumber
        If g_sCertifierInsuranceEffectiveStartDate >= dtpCertifierInsuranceEffectiveStartDate.MinDate Then dtpCertifierInsuranceEffectiveStartDate.Value = g_sCertifierInsuranceEffectiveStartDate
        If g_sCertifierInsurancePolicyExpiryDate >= dtpCertifierInsuranceExpiryDate.MinDate Then dtpCertifierInsuranceExpiryDate.Value = g_sCertifierInsurancePolicyExpiryDate
        nudCertifierInsurancePiLimit.Value = g_sCertifierInsurancePolicyCoverLimit

        chkSpecialConservationStatus.Checked = g_bSpecialConservationStatus
        chkEPCinWelshLanguage.Checked = g_bEPCinWelshLanguage
        chkLightingVoltageReductionSchemeScotland.Checked = g_bLightingVoltageReductionSchemeScotland

        optDHCO2FUseDefault.Checked = g_bDH_CO2F_UseDefault
        optDHCO2FEnterManually.Checked = Not g_bDH_CO2F_UseDefault
        nudDHCO2F.Value = g_DH_CO2F_UserValue

        txtJobReference.Text = g_sJobReference

        chkAirConditionInstalled.Checked = g_bAirConditionInstalled
        chkAirConditionActualOutputUnknown.Checked = g_bAirConditionActualOutputUnknown
        nudAirConditionTotalEffectiveRatedOutput.Value = g_AirConditionTotalEffectiveRatedOutput
        ctlcboAirConditionEstimated.Text = g_sAirConditionEstimated
        ctlcboAirConditionInspection.Text = g_sAirConditionInspection

        optDHConversionPrimDefault.Checked = g_bDH_PrimaryEnergyConversionF_UseDefault
        optDHConversionPrimManual.Checked = Not g_bDH_PrimaryEnergyConversionF_UseDefault
        nudDHConversionPrimManual.Value = g_DH_PrimaryEnergyConversionF_UserValue

        chkCreateHTMLDataReflectionReports.Checked = g_bCreateHTMLDataReflectionReports

        chkSpecConsModPortBuildingModularPortable.Checked = g_bSpecConsModPortBuildingModularPortable
        chkSpecConsModPortMoreThan70Percent.Checked = g_bSpecConsModPortMoreThan70Percent
        chkSpecConsModPortTERBERNotAvailableBeforeOct2010.Checked = g_bSpecConsModPortTERBERNotAvailablePriorOct2010
        chkBuildingShellAndCore.Checked = g_bBuildingShellAndCore
        optSpecConsModPortLessThan2years.Checked = (g_sSpecConsModPortPlannedTime = "Less than 2 years")
        optSpecConsModPortMoreThan2Years.Checked = (g_sSpecConsModPortPlannedTime = "More than 2 years")
        cboSpecConsModPortDateOfManufacture.Text = g_sSpecConsModPortDateOfManufacture
        nudMaxNumberStoreys.Value = g_MaximumNumberOfStoreys
        chkSpecConsModPortDistressPurchase.Checked = g_bSpecConsModPortDistressPurchase

        cboRestrictedAccessXMLCombo.Text = g_sRestrictedAccessXml

        chkEPCRecast_ALT_SYS_CONSIDER_0.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_0
        chkEPCRecast_ALT_SYS_CONSIDER_1.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_1
        chkEPCRecast_ALT_SYS_CONSIDER_2.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_2
        chkEPCRecast_ALT_SYS_CONSIDER_3.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_3
        chkEPCRecast_ALT_SYS_CONSIDER_4.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_4
        chkEPCRecast_ALT_SYS_CONSIDER_5.Checked = g_bEPCRecast_ALT_SYS_CONSIDER_5

        chkLeniCalc.Checked = gb_LeniCalc
        cboS_EPC_Type.Text = gs_S_EPC_TYPE

        ' Shown only: the building as drawn.
        nudBuildingFloorArea.Value = GetBuildingFloorAreaInMetres()
        nudBuildingVolume.Value = GetBuildingVolumeInMetres()

        ' The thermal bridges are edited on a copy, written back by
        ' PopulateGlobalsFromProjectSettingsControl.
        g_ThermalBridgeSettings.CopyTo(m_EditThermalBridges)
        Dim bAvailable As Boolean = IsThermalBridgesAccreditedDetailsAvailable(g_sTypeOfAnalysis)
        m_EditThermalBridges.UpdateThermalBridge = False
        m_EditThermalBridges.InitialiseNonMCThermalBridges(Me.gridThermalBridgesNonMC, bAvailable)
        m_EditThermalBridges.InitialiseMCThermalBridges(Me.gridThermalBridgesMC, bAvailable)
        m_EditThermalBridges.UpdateThermalBridge = True
        m_EditThermalBridges.UpdateThermalBridgesMC(Me.gridThermalBridgesMC)
        m_EditThermalBridges.UpdateThermalBridgesNonMC(Me.gridThermalBridgesNonMC)

        ' The scheme is kept in the combo's text: HandleTypeOfAnalysisChanged refills the list for
        ' the type and checks the scheme against it.
        cboTypeOfAnalysis.Text = g_sTypeOfAnalysis
        ctlCboCertifierAccreditationScheme.Text = g_sCertifierAccreditationScheme
        HandleTypeOfAnalysisChanged(False, g_sStageOfAnalysis, bGoToCertifierTab)
        cboWeatherZone.Text = g_sWeatherZone

        UpdateDisplayCertifierRelatedPartyDisclosure()

        InTransfer.Down()

        UpdateThermalBridges()
    End Sub

    ''' <summary>
    ''' The hint on the certifier's page: only a licence with EPC creates official EPCs.
    ''' </summary>
    Private Sub SetCertifierKeysLicenseTypeHint()
        Dim eLicType As basOneWay62Wrapper.eLicenseType = basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED

        ' The licence is read through the main form's licence control.
        If Not basMain.g_MainForm Is Nothing Then
            eLicType = basLicense.GetLicenseType(basMain.g_MainForm.frmMainAxOneWay)
        End If

        If eLicType = basOneWay62Wrapper.eLicenseType.FullyLicensedVersionForLodgementStartsWithCC132 Then
            lblCertifierKeyLicenceTypeInformation.Text = "You have the " & TEXT_LICENSE_TYPE_FULLY_LICENSED_VERSION_FOR_LODGEMENT_START_WITH_CC_132 & " so you can create official EPCs."
        Else
            lblCertifierKeyLicenceTypeInformation.Text = "Your licence (" & basLicense.GetLicenseTypeAsString(eLicType, False) & ") does not create official EPCs."
        End If
        lblCertifierKeyLicenceTypeInformation.Visible = IsEPC(cboTypeOfAnalysis.Text)
    End Sub

    ''' <summary>
    ''' The free text disclosure of versions before the list of disclosures is shown only where a
    ''' project still holds one.
    ''' </summary>
    Private Sub UpdateDisplayCertifierRelatedPartyDisclosure()
        pnlCertifierRelatedPartyDisclosureFreeTextOLD.Visible = (Trim(txtRelatedPartyDisclosure.Text) <> "")
    End Sub

End Class
