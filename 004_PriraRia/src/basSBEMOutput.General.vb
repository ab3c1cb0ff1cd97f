' Writes the GENERAL section of the SBEM input text into a StringBuilder as key = value lines,
' taking every value from global project, building, owner and certifier settings. The analysis
' type in g_sTypeOfAnalysis decides which keys appear. A set of availability helpers is queried up
' front, and Ireland calculations replace city and postcode with county and also add building
' volume. In trial, academic and test-calculation runs, watermark text, zero-filled identifiers
' and fixed values are written in place of personal and certifier details. The section ends with
' AddSectionBreak after its last key.
Partial Module basSBEMOutput


    ''' <summary>
    ''' Keys are appended to sOutput in the order written below, and almost every value is read from
    ''' g_ globals or clsSettings rather than from parameters.
    ''' </summary>
    Private Sub OutputGeneralSettings(ByRef sOutput As System.Text.StringBuilder)

        ' False when any of the three restricted modes applies. Every field guarded by it then
        ' falls back to watermark text or a fixed value instead of the user's data.
        Dim bSetLogoDetails As Boolean

        ' Despite its name, this holds the analysis type, not the project name. All the
        ' availability checks below are keyed on it.
        Dim sProjectName As String = g_sTypeOfAnalysis

        ' The availability flag decides whether any reference-number key is written at all. The
        ' enum then picks which key and which zero-filled width are used further down.
        Dim bUPRN_Available As Boolean = IsUPRN_MPRN_Available(sProjectName)
        Dim enumUPRN As eUPRN_MPRN = GetUPRN_OR_MPRN_OR_UPRN_SCOTLAND(sProjectName)

        Dim bInspectionDateAvailable As Boolean = IsInspectionDateAvailable(sProjectName)

        ' Each flag is resolved once here and gates one optional key further down. Keys that are
        ' always written do not depend on these flags.
        Dim bCertifierAccreditationSchemeAvailable As Boolean = IsCertifierAccreditationSchemeAvailable(sProjectName)
        Dim bCertifierRegistrationNumberAvailable As Boolean = IsCertifierRegistrationNumberAvailable(sProjectName)
        Dim bCertifierTradingNameAvailable As Boolean = IsCertifierTradingNameAvailable(sProjectName)
        Dim bCertifierTradingAddressAvailable As Boolean = IsCertifierTradingAddressAvailable(sProjectName)
        Dim bConstructionDateAvailable As Boolean = IsConstructionDateAvailable(sProjectName)
        Dim bCertifierTradingNumberAvailable As Boolean = IsCertifierTradingNumberAvailable(sProjectName)
        Dim bCertifierRelatedPartyDisclosureAvailable As Boolean = IsRelatedPartyDisclosureAvailable(sProjectName)
        Dim bCertifierQualificationsAvailable As Boolean = IsCertifierQualificationsAvailable(sProjectName)
        Dim bCertifierInsuranceAvailable As Boolean = IsInsuranceAvailabe(sProjectName)

        Dim bNOSLevelAvailable As Boolean = IsNOSLevelAvailable(sProjectName)

        Dim bTransactionTypeAvailable As Boolean = IsTransactionTypeAvailable(sProjectName)

        Dim bCertifierRestrictedAccessAvailable As Boolean = IsRestrictedAccessXMLAvailable(sProjectName)

        ' Precedence is trial, then academic, then test calculation. For example, a trial build
        ' with g_bTestCalc set still gets the trial text. Outside these modes the text stays empty
        ' and is not chosen, because bSetLogoDetails is True.
        Dim sWatermarkText As String = ""
        If IsTrialVersion() Then
            sWatermarkText = "TRIAL VERSION - NOT FOR OFFICIAL USE"
            bSetLogoDetails = False
        ElseIf IsAcademicVersion() Then
            sWatermarkText = "ACADEMIC VERSION - NOT FOR OFFICIAL USE"
            bSetLogoDetails = False
        ElseIf g_bTestCalc = True Then
            sWatermarkText = "TEST CALCULATION - NOT FOR OFFICIAL USE"
            bSetLogoDetails = False
        Else
            bSetLogoDetails = True
        End If

        ' Fixed date written for the inspection, construction and insurance dates when real
        ' details are suppressed.
        Dim dateDefaultDate As Date = DateSerial(1900, 1, 1)

        'General

        AddToOutput(sOutput, """Carbon Checker Project: " & g_sProjectName & """ = GENERAL", False)

        ' The header line above is the only AddToOutput call here that passes False as its last
        ' argument. Every key line passes True.
        AddToOutput(sOutput, "B-TYPE              = " & g_sBuildingType, True)
        AddToOutput(sOutput, "WEATHER             = " & GetSBEMWesther(g_sWeatherZone), True)

        ' P-NAME is quoted and always written. In restricted modes the watermark text replaces the
        ' project name.
        AddToOutput(sOutput, "P-NAME              = """ & IIf(bSetLogoDetails, g_sProjectName, sWatermarkText) & """", True)

        ' IIf evaluates both arguments and returns Object, which is converted back to String for
        ' the call. In restricted modes each address line carries the watermark text.
        AddToOutputOptionalText(sOutput, "B-ADDRESS-0           = ", IIf(bSetLogoDetails, g_sBuildingAddress, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "B-ADDRESS-1           = ", IIf(bSetLogoDetails, g_sBuildingAddressCont1, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "B-ADDRESS-2           = ", IIf(bSetLogoDetails, g_sBuildingAddressCont2, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "B-ADDRESS-3           = ", IIf(bSetLogoDetails, g_sBuildingAddressCont3, sWatermarkText), True, True)

        ' Ireland calculations use a county key in place of city and postcode. The same switch is
        ' repeated for the owner and certifier addresses, and Ireland also triggers
        ' BUILDING-VOLUME.
        If IsCalculationForIreland(g_sTypeOfAnalysis) = True Then
            AddToOutputOptionalText(sOutput, "B-COUNTY              = ", IIf(bSetLogoDetails, g_sBuildingCounty, sWatermarkText), True, True)
        Else
            AddToOutputOptionalText(sOutput, "B-CITY                = ", IIf(bSetLogoDetails, g_sBuildingCity, sWatermarkText), True, True)
            AddToOutputOptionalText(sOutput, "B-POSTCODE            = ", IIf(bSetLogoDetails, g_sBuildingPostcode, sWatermarkText), True, True)
        End If

        Dim sString As String

        sString = ""

        ' The location description is the only free-text field passed through
        ' RemoveNewLinesFromString, so an embedded line break cannot split its key line.
        sString = IIf(bSetLogoDetails, g_sBuildingLocationDescription, sWatermarkText)
        sString = RemoveNewLinesFromString(sString)

        AddToOutputOptionalText(sOutput, "B-LOC-DESCRIPTION     = ", sString, True, True)

        AddToOutputOptionalText(sOutput, "O-NAME                = ", IIf(bSetLogoDetails, g_sOwnerName, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "O-TELEPHONE           = ", IIf(bSetLogoDetails, g_sOwnerPhoneNo, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "O-ADDRESS             = ", IIf(bSetLogoDetails, g_sOwnerAddress, sWatermarkText), True, True)

        If IsCalculationForIreland(g_sTypeOfAnalysis) = True Then
            AddToOutputOptionalText(sOutput, "O-COUNTY              = ", IIf(bSetLogoDetails, g_sOwnerCounty, sWatermarkText), True, True)
        Else
            AddToOutputOptionalText(sOutput, "O-CITY                = ", IIf(bSetLogoDetails, g_sOwnerCity, sWatermarkText), True, True)
            AddToOutputOptionalText(sOutput, "O-POSTCODE            = ", IIf(bSetLogoDetails, g_sOwnerPostcode, sWatermarkText), True, True)
        End If

        AddToOutputOptionalText(sOutput, "C-NAME                = ", IIf(bSetLogoDetails, g_sCertifierName, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "C-TELEPHONE           = ", IIf(bSetLogoDetails, g_sCertifierPhoneNo, sWatermarkText), True, True)
        AddToOutputOptionalText(sOutput, "C-ADDRESS             = ", IIf(bSetLogoDetails, g_sCertifierAddress, sWatermarkText), True, True)

        ' Written only when the analysis type supports it and the stored address is non-empty. The
        ' emptiness test checks the real value, so in restricted modes the watermark appears only
        ' if an address was entered. The accreditation web site below follows the same rule.
        If IsCertifierEmailAddressAvailable(g_sTypeOfAnalysis) = True Then
            If g_sCertifierEmailAddress <> "" Then
                AddToOutputOptionalText(sOutput, "C-EMAIL = ", IIf(bSetLogoDetails, g_sCertifierEmailAddress, sWatermarkText), True, True)
            End If
        End If

        If IsCertifierAccredSchemeWebSiteAvailable(g_sTypeOfAnalysis) = True Then
            If g_sCertifierAccredSchemeWebSite <> "" Then
                AddToOutputOptionalText(sOutput, "C-ACCRED-SCHEME-WEB = ", IIf(bSetLogoDetails, g_sCertifierAccredSchemeWebSite, sWatermarkText), True, True)
            End If
        End If
        If IsCalculationForIreland(g_sTypeOfAnalysis) = True Then
            AddToOutputOptionalText(sOutput, "C-COUNTY              = ", IIf(bSetLogoDetails, g_sCertifierCounty, sWatermarkText), True, True)
        Else
            AddToOutputOptionalText(sOutput, "C-CITY                = ", IIf(bSetLogoDetails, g_sCertifierCity, sWatermarkText), True, True)
            AddToOutputOptionalText(sOutput, "C-POSTCODE            = ", IIf(bSetLogoDetails, g_sCertifierPostcode, sWatermarkText), True, True)
        End If

        ' Only three analysis-type groups produce a registration key, each with its own key name;
        ' any other type writes nothing here even when the flag is True. The real number is used
        ' only when details are not suppressed and IsEPCunwatermarkedProduced returns True.
        ' Otherwise a fixed zero-filled value is written.
        If bCertifierRegistrationNumberAvailable = True Then
            Select Case g_sTypeOfAnalysis
                Case "EPC England", "EPC Wales", "EPC Northern Ireland"
                    Dim sCertifierRegistrationNumber As String = ""
                    If bSetLogoDetails = True Then
                        If IsEPCunwatermarkedProduced() = True Then
                            sCertifierRegistrationNumber = g_sCertifierRegistrationNumber
                        Else
                            sCertifierRegistrationNumber = "____000000"
                        End If
                    Else
                        sCertifierRegistrationNumber = "____000000"
                    End If
                    AddToOutputOptionalText(sOutput, "C-REG-NUMBER          = ", sCertifierRegistrationNumber, False, True)
                Case "EPC Scotland"
                    Dim sCertifierRegistrationNumberScotland As String = ""
                    If bSetLogoDetails = True Then
                        If IsEPCunwatermarkedProduced() = True Then
                            sCertifierRegistrationNumberScotland = g_sCertifierRegistrationNumber
                        Else
                            sCertifierRegistrationNumberScotland = "____000000"
                        End If
                    Else
                        sCertifierRegistrationNumberScotland = "____000000"
                    End If
                    AddToOutputOptionalText(sOutput, "C-REG-NUMBER-S        = ", sCertifierRegistrationNumberScotland, False, True)
                ' The Republic of Ireland fallback has no leading underscores, unlike the two UK
                ' variants above.
                Case "Republic of Ireland: Building Energy Rating"
                    Dim sCertifierRegistrationNumberRepIretland As String = ""
                    If bSetLogoDetails = True Then
                        If IsEPCunwatermarkedProduced() = True Then
                            sCertifierRegistrationNumberRepIretland = g_sCertifierRegistrationNumber
                        Else
                            sCertifierRegistrationNumberRepIretland = "000000"
                        End If
                    Else
                        sCertifierRegistrationNumberRepIretland = "000000"
                    End If
                    AddToOutputOptionalText(sOutput, "C-REG-NUMBER-IR       = ", sCertifierRegistrationNumberRepIretland, False, True)
            End Select
        End If

        ' This key uses AddToOutput rather than the optional variant, so it is written even when
        ' the scheme is empty. It follows the same two-condition rule as the registration number
        ' and falls back to Not accredited.
        If bCertifierAccreditationSchemeAvailable = True Then
            Dim sCertifierAccreditationScheme As String = ""
            If bSetLogoDetails = True Then
                If IsEPCunwatermarkedProduced() = True Then
                    sCertifierAccreditationScheme = g_sCertifierAccreditationScheme
                Else
                    sCertifierAccreditationScheme = "Not accredited"
                End If
            Else
                sCertifierAccreditationScheme = "Not accredited"
            End If
            AddToOutput(sOutput, "C-ACCRED-SCHEME       = " & sCertifierAccreditationScheme, True)
        End If


        If bCertifierTradingNameAvailable = True Then
            AddToOutputOptionalText(sOutput, "C-EMP-TRAD-NAME       = ", IIf(bSetLogoDetails, g_sCertifierTradingName, sWatermarkText), True, True)
        End If

        If bCertifierTradingAddressAvailable = True Then
            AddToOutputOptionalText(sOutput, "C-EMP-TRAD-ADDRESS    = ", IIf(bSetLogoDetails, g_sCertifierTradingAddress, sWatermarkText), True, True)
        End If

        If bCertifierTradingNumberAvailable = True Then
            ' The trading number falls back to a zero string rather than the watermark text.
            AddToOutputOptionalText(sOutput, "C-EMP-TRAD-NUMBER      = ", IIf(bSetLogoDetails, g_sCertifierTradingNumber, "000000"), True, True)
        End If


        ' C-REL-PART-DISC is written on every path. The stored combo value is used only when the
        ' key is available and details are not suppressed; otherwise the fixed not-related text is
        ' written.
        If bCertifierRelatedPartyDisclosureAvailable = True Then
            If bSetLogoDetails = True Then
                AddToOutput(sOutput, "C-REL-PART-DISC = " & g_sCertifierRelatedPartyDisclosure_NEW_Combo, True)
            Else
                AddToOutput(sOutput, "C-REL-PART-DISC = Not related to the owner", True)
            End If
        Else
            AddToOutput(sOutput, "C-REL-PART-DISC = Not related to the owner", True)
        End If

        ' In restricted modes the transaction type is forced to the voluntary option.
        If bTransactionTypeAvailable = True Then
            If bSetLogoDetails = True Then
                AddToOutput(sOutput, "TRANSACTION-TYPE = " & g_sTransactionType, True)
            Else
                AddToOutput(sOutput, "TRANSACTION-TYPE = Voluntary (No legal requirement for an EPC)", True)
            End If
        End If

        ' In restricted modes fixed qualification values are written here, and likewise for
        ' NOS-LEVEL further down.
        If bCertifierQualificationsAvailable = True Then
            AddToOutput(sOutput, "C-QUALIFICATIONS      = " & IIf(bSetLogoDetails, g_sCertifierQualifications, "NOS3"), True)
        End If

        AddToOutput(sOutput, "SOFT-COMP-NAME = PrireRel Ltd", True)

        AddToOutput(sOutput, "INTERFACE-VAL       = CARBON-CHECKER", True)
        AddToOutput(sOutput, "INTERFACE           = ""Carbon Checker""", True)
        ' The version text comes from the shared assembly info and is written quoted with a v
        ' prefix.
        AddToOutput(sOutput, "INTERFACE-VERSION   = ""v" & GlobalAssemblyInfo.Version_Major_Minor_Revision_Release & """", True)

        AddToOutput(sOutput, "PATH-FILE-INTERFACE = """ & g_sFileNameWithPath & """", True)

        AddToOutput(sOutput, "ACT-NOT             = ACT", True)
        ' Area is formatted with up to three decimals; for example, 1234.5678 becomes 1234.568.
        AddToOutput(sOutput, "BUILDING-AREA       = " & Format(GetBuildingFloorAreaInMetres(), "0.###"), True)
        If IsCalculationForIreland(g_sTypeOfAnalysis) = True Then
            AddToOutput(sOutput, "BUILDING-VOLUME     = " & Format(GetBuildingVolumeInMetres(), "0.###"), True)
        End If
        AddToOutput(sOutput, "ELEC-POWER-FACTOR   = " & g_sElectricPowerFactor, True)

        If bNOSLevelAvailable = True Then
            AddToOutput(sOutput, "NOS-LEVEL             = " & IIf(bSetLogoDetails, g_sNOSLevel, "Level 3"), True)
        End If

        ' The enum picks the key and the zero-filled width: 12 zeros for UPRN and MPRN, and 10 for
        ' the Scottish UPRN, which still uses the UPRN key name. An enum value outside these three
        ' writes nothing.
        If bUPRN_Available = True Then
            Select Case enumUPRN
                Case eUPRN_MPRN.UPRN
                    AddToOutputOptionalText(sOutput, "UPRN                = ", IIf(bSetLogoDetails, g_sUPRN, StrDup(12, "0")), True, True)
                Case eUPRN_MPRN.MPRN
                    AddToOutputOptionalText(sOutput, "MPRN                = ", IIf(bSetLogoDetails, g_sMPRN, StrDup(12, "0")), True, True)
                Case eUPRN_MPRN.UPRN_SCOTLAND
                    AddToOutputOptionalText(sOutput, "UPRN                = ", IIf(bSetLogoDetails, g_sUPRN_Scotland, StrDup(10, "0")), True, True)
            End Select
        End If

        ' In restricted modes these dates fall back to 1 January 1900. These two use
        ' GetSBEMDateBrackets, while the insurance dates use GetSBEMDateString.
        If bInspectionDateAvailable = True Then
            AddToOutput(sOutput, "B-INSP-DATE         = " & GetSBEMDateBrackets(IIf(bSetLogoDetails, g_dInspectionDate, dateDefaultDate)), True)
        End If

        If bConstructionDateAvailable = True Then
            AddToOutput(sOutput, "B-CONS-DATE         = " & GetSBEMDateBrackets(IIf(bSetLogoDetails, g_dConstructionDate, dateDefaultDate)), True)
        End If


        If bCertifierInsuranceAvailable = True Then

            Dim sInsuranceCompany As String = IIf(bSetLogoDetails, g_sCertifierInsuranceCompany, sWatermarkText)
            Dim sInsurancePolicyNumber As String = IIf(bSetLogoDetails, g_sCertifierInsurancePolicyNumber, sWatermarkText)
            ' IIf returns Object, so the chosen value is converted to Date on assignment.
            Dim dInsuranceEffectiveStartDate As Date = IIf(bSetLogoDetails, g_sCertifierInsuranceEffectiveStartDate, dateDefaultDate)
            Dim dInsurancePolicyExpiryDate As Date = IIf(bSetLogoDetails, g_sCertifierInsurancePolicyExpiryDate, dateDefaultDate)
            ' The cover limit is formatted with no decimal places and at least one digit. The
            ' formatted text is written only outside restricted modes; otherwise 0 is passed.
            Dim sInsurancePolicyCoverLimit As String = Format(g_sCertifierInsurancePolicyCoverLimit, "##############0")

            AddToOutputOptionalText(sOutput, "C-INSURER             = ", sInsuranceCompany, True, True)
            AddToOutputOptionalText(sOutput, "C-INS-POL-NUMBER      = ", sInsurancePolicyNumber, True, True)
            AddToOutput(sOutput, "C-INS-EFF-DATE        = " & GetSBEMDateString(dInsuranceEffectiveStartDate), True)
            AddToOutput(sOutput, "C-INS-EXP-DATE        = " & GetSBEMDateString(dInsurancePolicyExpiryDate), True)
            AddToOutputOptionalText(sOutput, "C-INS-PI-LIMIT        = ", IIf(bSetLogoDetails, sInsurancePolicyCoverLimit, 0), True, True)

        End If

        ' Light metering is written for every analysis type except Scottish Building Regulations
        ' 2010.
        If g_sTypeOfAnalysis <> "Scottish Building Regulations 2010" Then
            AddToOutput(sOutput, "LIGHT-METERING = " & ConvertNumberFormatToSBEM(GetMetering(g_bLightMetering, g_bOutOfRangeWarning)), True)
        End If

        ' Orientation is always written as 0.
        AddToOutput(sOutput, "BUILD-ORIENTATION = 0", True)

        ' District heating factors are written only when the building has district heating. Each
        ' uses its fixed value when its UseDefault flag is set, otherwise the user value, and both
        ' pass through ConvertNumberFormatToSBEM.
        If IsDistrictHeatingPresentInBuilding() = True Then

            If g_bDH_CO2F_UseDefault = True Then
                AddToOutput(sOutput, "DH-CO2F              = " & ConvertNumberFormatToSBEM(0.293F), True)
            Else
                AddToOutput(sOutput, "DH-CO2F              = " & ConvertNumberFormatToSBEM(g_DH_CO2F_UserValue), True)
            End If

            If g_bDH_PrimaryEnergyConversionF_UseDefault = True Then
                AddToOutput(sOutput, "DH-PRIMF = " & ConvertNumberFormatToSBEM(1.2F), True)
            Else
                AddToOutput(sOutput, "DH-PRIMF = " & ConvertNumberFormatToSBEM(g_DH_PrimaryEnergyConversionF_UserValue), True)
            End If

        End If

        AddToOutput(sOutput, "HTML-DR-REPORTS = " & GetYesNo(g_bCreateHTMLDataReflectionReports), True)
        ' Proxy keys appear only when the proxy is enabled. Each key is skipped on its own when
        ' its setting is empty, so a port can be written without an address.
        If clsSettings.HTTP_PROXY_UseHttpProxy = True Then
            If clsSettings.HTTP_PROXY_Address <> "" Then
                AddToOutput(sOutput, "HTTP-PROXY-SERVER = " & clsSettings.HTTP_PROXY_Address, True)
            End If
            If clsSettings.HTTP_PROXY_Port <> "" Then
                AddToOutput(sOutput, "HTTP-PROXY-PORT = " & clsSettings.HTTP_PROXY_Port, True)
            End If
        End If
        ' MAX-STOREY takes the string form of the storey count, trimmed.
        AddToOutput(sOutput, "MAX-STOREY = " & Trim(g_MaximumNumberOfStoreys.ToString), True)

        ' Gas availability, the renewable main and the restricted-access XML are each written only
        ' when their own availability check on the analysis type passes.
        If IsGasAvailabilityAvailable(g_sTypeOfAnalysis) = True Then
            AddToOutput(sOutput, "GAS-AVAILABILITY = " & GetYesNo(g_bGasAvailability), True)
        End If

        If IsS6RenewableMainAvailable(g_sTypeOfAnalysis) = True Then
            AddToOutput(sOutput, "RENEWABLE-MAIN = " & g_sS6RenewableMain, True)
        End If

        If IsRestrictedAccessXMLAvailable(g_sTypeOfAnalysis) = True Then
            AddToOutput(sOutput, "RESTRICTED-ACCESS-XML = " & g_sRestrictedAccessXml, True)
        End If

        ' For EPC types this key follows IsEPCunwatermarkedProduced alone and ignores
        ' bSetLogoDetails: www when it returns True, uat otherwise.
        If (IsEPC(g_sTypeOfAnalysis) = True) Then

            If IsEPCunwatermarkedProduced() = True Then
                AddToOutput(sOutput, "LANDMARK-ENVIRONMENT = www", True)
            Else
                AddToOutput(sOutput, "LANDMARK-ENVIRONMENT = uat", True)
            End If

        End If

        ' The section break closes the GENERAL block after its last key.
        AddSectionBreak(sOutput)

    End Sub


End Module
