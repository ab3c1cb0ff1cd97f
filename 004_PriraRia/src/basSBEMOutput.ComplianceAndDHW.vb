' Writes parts of an SBEM input as keyword lines appended to one shared StringBuilder through
' AddToOutput, AddToOutputOptional and AddSectionBreak. The compliance block reads global analysis
' settings (mainly g_sTypeOfAnalysis) to choose the regulation and EPC types and which optional
' keyword groups appear. The construction and glass writers emit one object per list item under a
' caller-supplied name prefix, the CHP writer emits one generator from CHP, and the DHW writer
' emits one generator per DHW type, pulling values from a linked HVAC type when the generator
' names one. Each object opens with a quoted-name header line and closes with a section break, and
' -1 marks a number that is left out of the output.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.Text

Partial Module basSBEMOutput

    '****************************** SBEM *************************************************
    Private Sub OutputComplianceSettings(ByRef sOutput As StringBuilder)
        Dim sALT_SYS_CONSIDER As String
        Dim sBR_TYPE As String
        Dim sEPC_TYPE As String
        Dim bEPCAdditionalBuildingRegulationCheck As Boolean

        ' The header is added with False while its keywords are added with True, so the rest of
        ' this block follows the header before the closing section break.
        AddToOutput(sOutput, """SBEM"" = COMPLIANCE", False)

        sBR_TYPE = ""
        sEPC_TYPE = ""
        ' Both conditions must hold, so a user's additional-check flag is ignored for analysis
        ' types where IsEPCAdditionalBuildingRegulationCheckAvailable reports the check as
        ' unavailable.
        bEPCAdditionalBuildingRegulationCheck = IsEPCAdditionalBuildingRegulationCheckAvailable(g_sTypeOfAnalysis) And g_bEPCAdditionalBuildingRegulationCheck
        ' Building-regulation analyses set BR-TYPE to their own name with EPC-TYPE "None", and EPC
        ' analyses do the reverse; an analysis type not listed here leaves both initialised values
        ' in place.
        Select Case g_sTypeOfAnalysis
            Case "England Building Regulations Part L 2013" 'v4.2
                sBR_TYPE = "England Building Regulations Part L 2013"
                sEPC_TYPE = "None"
            Case "Wales Building Regulations Part L 2014"
                sBR_TYPE = "Wales Building Regulations Part L 2014"
                sEPC_TYPE = "None"
            Case "Northern Ireland Building Regulations Part F 2012"
                sBR_TYPE = "Northern Ireland Building Regulations Part F 2012" 'v3.8i
                sEPC_TYPE = "None"

            Case "Scottish Building Regulations 2010"
                sBR_TYPE = "Scottish Building Regulations 2010"
                sEPC_TYPE = "None"

            Case "Building Bye-laws Jersey Part 11"
                sBR_TYPE = "Building Bye-laws Jersey Part 11"
                sEPC_TYPE = "None"


            ' EPC cases add a regulation check only when the combined flag is set; for example
            ' "EPC Wales" with the check gives BR-TYPE "Wales Building Regulations Part L 2014"
            ' and EPC-TYPE "EPC Wales", and without it BR-TYPE "None".
            Case "EPC England" 'v2.8
                '''' BR-TYPE does not accept EPC.  Bug 3344 in v3.1
                sBR_TYPE = IIf(bEPCAdditionalBuildingRegulationCheck, "England Building Regulations Part L 2013", "None") 'v4.2
                sEPC_TYPE = "EPC England"

            Case "EPC Northern Ireland"
                sBR_TYPE = IIf(bEPCAdditionalBuildingRegulationCheck, "Northern Ireland Building Regulations Part F 2012", "None") 'v3.8i
                sEPC_TYPE = "EPC Northern Ireland"

            Case "EPC Scotland"
                sBR_TYPE = IIf(bEPCAdditionalBuildingRegulationCheck, "Scottish Building Regulations 2010", "None") 'v4.0.0.0
                sEPC_TYPE = "EPC Scotland"

            Case "EPC Wales"
                sBR_TYPE = IIf(bEPCAdditionalBuildingRegulationCheck, "Wales Building Regulations Part L 2014", "None") 'v4.2.b.h
                sEPC_TYPE = "EPC Wales"

            Case "Republic of Ireland: Building Regulations Part L" 'v4-+
                sBR_TYPE = "Republic of Ireland: Building Regulations Part L"
                sEPC_TYPE = "None"

            ' The Irish energy rating follows the EPC pattern, pairing with the Irish Part L
            ' regulation when the additional check applies.
            Case "Republic of Ireland: Building Energy Rating" 'v4-+
                sBR_TYPE = IIf(bEPCAdditionalBuildingRegulationCheck, "Republic of Ireland: Building Regulations Part L", "None")
                sEPC_TYPE = "Republic of Ireland: Building Energy Rating" 'v4.1.0.0 was Republic of Ireland: Domestic Energy Assessment Procedure
        End Select
        AddToOutput(sOutput, "BR-TYPE  = " & sBR_TYPE, True)
        AddToOutput(sOutput, "EPC-TYPE = " & sEPC_TYPE, True)

        ' Only one stage-related group is written: Scottish analyses get the S6 keywords, other
        ' non-Irish analyses get BR-STAGE, and among Irish analyses only the energy rating gets
        ' BER-STAGE, so Irish Part L writes no stage line.
        If IsScottishBuildingRegulation(g_sTypeOfAnalysis) Then
            AddToOutput(sOutput, "BR-S6-BTYPE = " & g_sS6Type, True)
            If g_bS6NVCredit Then
                AddToOutput(sOutput, "BR-S6-NV-CREDIT = YES", True)
            Else
                AddToOutput(sOutput, "BR-S6-NV-CREDIT = NO", True)
            End If
            If IsScotlandAssetRatingEnglandWalesAvailable(g_sTypeOfAnalysis) Then
                ' A value of -1 means no England and Wales asset rating was given, so the keyword
                ' is skipped; otherwise "0.###" keeps at most three decimals, so 45.6789 becomes
                ' 45.679 before ConvertNumberFormatToSBEM.
                If g_Scotland_AssetRatingEW <> -1 Then AddToOutput(sOutput, "S-ENG-EPC-RATING = " & ConvertNumberFormatToSBEM(Format(g_Scotland_AssetRatingEW, "0.###")), True)
            End If
        ElseIf Not IsCalculationForIreland(g_sTypeOfAnalysis) Then
            ' Reached only when the analysis is neither Scottish nor Irish.
            AddToOutput(sOutput, "BR-STAGE = " & g_sStageOfAnalysis, True)
        Else
            If g_sTypeOfAnalysis = "Republic of Ireland: Building Energy Rating" Then 'v4.1.0.0 change of analysis type from "Republic of Ireland: Domestic Energy Assessment Procedure"
                AddToOutput(sOutput, "BER-STAGE = " & g_sStageOfAnalysis, True)
            End If
        End If 'v4-+

        ' Each optional group below is written only when the matching availability check accepts
        ' the current analysis type, so an analysis type can omit the whole group.
        If IsSpecialConservationStatusAvailable(g_sTypeOfAnalysis) Then 'v2.9
            AddToOutput(sOutput, "ENG-HERITAGE = " & GetYesNo(g_bSpecialConservationStatus), True)
        End If 'v2.9

        If IsEPCinWelshLanguageAvailable(g_sTypeOfAnalysis) Then 'v4.2
            If g_bEPCinWelshLanguage Then
                AddToOutput(sOutput, "EPC-LANGUAGE = WELSH", True)
            Else
                AddToOutput(sOutput, "EPC-LANGUAGE = ENGLISH", True)
            End If
        End If

        If IsAirConditionAvailable(g_sTypeOfAnalysis) Then '3.5c
            If g_bAirConditionInstalled Then
                AddToOutput(sOutput, "AIR-CON-INSTALLED = Yes", True)
                ' An unknown output is written as the estimated value from
                ' g_sAirConditionEstimated; a known output writes the EXACT marker followed by the
                ' measured total as a separate keyword.
                If g_bAirConditionActualOutputUnknown Then
                    AddToOutput(sOutput, "AIR-CON-KW = " & g_sAirConditionEstimated, True)
                Else
                    AddToOutput(sOutput, "AIR-CON-KW = EXACT", True)
                    AddToOutput(sOutput, "AIR-CON-KW-EXACT = " & ConvertNumberFormatToSBEM(g_AirConditionTotalEffectiveRatedOutput), True)
                End If
                ' Relevance is decided from the same three inputs that produced the AIR-CON-KW
                ' lines, so an inspection status is written only when that check accepts the size
                ' given above.
                If IsAirConditionInspectionRelevant(g_bAirConditionActualOutputUnknown, g_sAirConditionEstimated, g_AirConditionTotalEffectiveRatedOutput) Then
                    AddToOutput(sOutput, "AIR-CON-INSPECTION = " & g_sAirConditionInspection, True)
                Else
                    AddToOutput(sOutput, "AIR-CON-INSPECTION = Not relevant", True)
                End If
            Else
                AddToOutput(sOutput, "AIR-CON-INSTALLED = No", True)
            End If
        End If

        If IsBuildingShellAndCoreAvailable(g_sTypeOfAnalysis) Then '3.5f
            If g_bBuildingShellAndCore Then
                AddToOutput(sOutput, "SHELL-AND-CORE = YES", True)
            End If
        End If 'v3.5f

        ' Unlike the other availability checks, this one also receives the user's additional-check
        ' flag.
        If IsBuildingSpecialConsiderationsModularOrPortableAvailable(g_sTypeOfAnalysis, g_bEPCAdditionalBuildingRegulationCheck) Then '3.6b
            If g_bSpecConsModPortBuildingModularPortable Then
                AddToOutput(sOutput, "MODULAR-PORTABLE = YES", True)
                ' Only these two planned-time texts produce MODULAR-YEARS; any other value writes
                ' MODULAR-PORTABLE = YES and nothing further.
                Select Case g_sSpecConsModPortPlannedTime
                    Case "Less than 2 years"
                        AddToOutput(sOutput, "MODULAR-YEARS = Less than 2 years", True)
                        ' For short-term use the correction depends on the prior-2010 target flag,
                        ' and DISTRESS-PURCHASE is written whether or not the correction applies.
                        If g_bSpecConsModPortTERBERNotAvailablePriorOct2010 = True Then
                            AddToOutput(sOutput, "MODULAR-CORRECTION = YES", True)
                            AddToOutput(sOutput, "MODULAR-ADL2-T3 = " & g_sSpecConsModPortDateOfManufacture, True)
                        End If
                        AddToOutput(sOutput, "DISTRESS-PURCHASE = " & GetYesNo(g_bSpecConsModPortDistressPurchase), True)
                    ' For longer use the correction depends on the more-than-70-percent flag
                    ' instead, and no DISTRESS-PURCHASE line is written.
                    Case "More than 2 years"
                        AddToOutput(sOutput, "MODULAR-YEARS = More than 2 years", True)
                        If g_bSpecConsModPortMoreThan70Percent = True Then
                            AddToOutput(sOutput, "MODULAR-CORRECTION = YES", True)
                            AddToOutput(sOutput, "MODULAR-ADL2-T3 = " & g_sSpecConsModPortDateOfManufacture, True)
                        End If
                End Select
            End If
        End If

        Dim sALT_SYS_CONSIDER_PREFIX As String = "{ "
        Dim sALT_SYS_CONSIDER_FORMAT As String = "{0}, {1}, {2}, {3}, {4}, {5}"
        ' Each of the six flags becomes 1 or 0 in fixed order; for example, with only flags 0 and
        ' 3 set the value is "{ 1, 0, 0, 1, 0, 0 }".
        sALT_SYS_CONSIDER = sALT_SYS_CONSIDER_PREFIX & _
                            String.Format(sALT_SYS_CONSIDER_FORMAT, _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_0, 1, 0), _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_1, 1, 0), _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_2, 1, 0), _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_3, 1, 0), _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_4, 1, 0), _
                                            IIf(g_bEPCRecast_ALT_SYS_CONSIDER_5, 1, 0) _
                                            ) & " }"
        ' This line is written for every analysis type, unlike most of the optional groups above.
        AddToOutput(sOutput, "ALT-SYS-CONSIDER = " & sALT_SYS_CONSIDER, True)

        If IsLeniCalcAvailable(g_sTypeOfAnalysis) Then '3.3g
            AddToOutput(sOutput, "LENI-CALC-CRIT2 = " & GetYesNo(gb_LeniCalc), True)
        End If '3.3g

        ' The S-EPC-CASE value is written exactly as held in gs_S_EPC_TYPE.
        If IsS_EPC_TYPE_Available(g_sTypeOfAnalysis) Then '3.3k
            AddToOutput(sOutput, "S-EPC-CASE = " & gs_S_EPC_TYPE, True)
        End If '3.3k

        ' Closes the COMPLIANCE object so that the next object starts a new section.
        AddSectionBreak(sOutput)
    End Sub

    ''' <summary>
    ''' Writes one U-value CONSTRUCTION object per list item, and sPrefix lets callers keep object
    ''' names distinct between lists that may share a name; each item is cast to clsConstruction, so
    ''' any other item type raises an InvalidCastException.
    ''' </summary>
    Private Sub OutputConstructions(ByRef sOutput As StringBuilder, ByVal Constructions As ArrayList, ByVal sPrefix As String)
        For Each objConstruction As clsConstruction In Constructions
            AddToOutput(sOutput, """" & sPrefix & objConstruction.Name & """ = CONSTRUCTION", False)
            AddToOutput(sOutput, "TYPE = U_VALUE", True)
            ' "0.##" rounds to two decimals, so a U-value of 0.256 is written as 0.26 before
            ' number conversion.
            AddToOutput(sOutput, "U-VALUE = " & ConvertNumberFormatToSBEM(Format(objConstruction.UValue, "0.##")), True)
            ' Only floor/ceiling constructions pass on their own correction setting; every other
            ' variant is written as NO.
            If objConstruction.ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling Then AddToOutput(sOutput, "U-VALUE-CORR = " & GetYesNo(objConstruction.UValueCorrected), True) Else AddToOutput(sOutput, "U-VALUE-CORR = NO", True) 'v3.2
            ' Predefined constructions write CM2 followed by CM1, while user-defined ones repeat
            ' CM1 in both positions.
            If objConstruction.IsConstructionPredefined Then 'v3.2
                AddToOutput(sOutput, "CM = { " & ConvertNumberFormatToSBEM(Format(objConstruction.CM2, "0.##")) & ", " & ConvertNumberFormatToSBEM(Format(objConstruction.CM1, "0.##")) & " }", True)
            Else
                AddToOutput(sOutput, "CM = { " & ConvertNumberFormatToSBEM(Format(objConstruction.CM1, "0.##")) & ", " & ConvertNumberFormatToSBEM(Format(objConstruction.CM1, "0.##")) & " }", True)
            End If
            ' The stored cladding choice is used only when the construction takes metal cladding;
            ' otherwise NO is written.
            If objConstruction.UsesMetalCladding Then AddToOutput(sOutput, "METAL-CLADDING = " & GetYesNo(objConstruction.MetalCladding), True) Else AddToOutput(sOutput, "METAL-CLADDING = NO", True) 'v2.2
            AddSectionBreak(sOutput) 'v2.3
        Next
    End Sub
    ''' <summary>
    ''' Writes one GLASS object per list item under the same prefix rule as constructions, rounding
    ''' the U-value and both transmittances to three decimals.
    ''' </summary>
    Private Sub OutputGlassTypes(ByRef sOutput As StringBuilder, ByVal GlassTypesList As ArrayList, ByVal sPrefix As String)
        For Each objGlassType As clsGlassType In GlassTypesList
            AddToOutput(sOutput, """" & sPrefix & objGlassType.Name & """ = GLASS", False)
            AddToOutput(sOutput, "U-VALUE = " & ConvertNumberFormatToSBEM(Format(objGlassType.UValue, "0.###")), True)
            AddToOutput(sOutput, "TOT-SOL-TRANS = " & ConvertNumberFormatToSBEM(Format(objGlassType.TotSolarTrans, "0.###")), True)
            AddToOutput(sOutput, "LIG-SOL-TRANS = " & ConvertNumberFormatToSBEM(Format(objGlassType.VisSolarTrans, "0.###")), True)
            AddSectionBreak(sOutput) 'v2.3
        Next
    End Sub

    ''' <summary>
    ''' Writes the single CHP generator object from the CHP settings.
    ''' </summary>
    Private Sub OutputCHPSetting(ByRef sOutput As StringBuilder)
        AddToOutput(sOutput, """CHP-GENERATOR in NCM"" = CCHP-GENERATOR", False)
        AddToOutput(sOutput, "HEAT-SEER           = " & ConvertNumberFormatToSBEM(Format(CHP.HeatSSEER, "0.###")), True)
        ' These three ratios are held as percentages and scaled to fractions, so 85 is written as
        ' 0.85.
        AddToOutput(sOutput, "BUILD-CHP-SHEAT     = " & ConvertNumberFormatToSBEM(Format(CHP.BuildCHPSHeat / 100, "0.##")), True)
        AddToOutput(sOutput, "BUILD-CHP-DHEAT     = " & ConvertNumberFormatToSBEM(Format(CHP.BuildCHPDHeat / 100, "0.##")), True)
        AddToOutput(sOutput, "HEAT-POWER-RATIO    = " & ConvertNumberFormatToSBEM(Format(CHP.HeatPowerRatio / 100, "0.##")), True)
        AddToOutput(sOutput, "FUEL-TYPE           = " & CHP.FuelType, True)
        ' A quality index of -1 means none was entered, so the keyword is left out.
        If CHP.CHPQA_QI <> -1 Then AddToOutput(sOutput, "CHPQA-QI        = " & ConvertNumberFormatToSBEM(Format(CHP.CHPQA_QI, "0.###")), True)
        AddToOutput(sOutput, "TRIGENERATION       = " & GetYesNo(CHP.TrigenerationSystem), True)
        ' Cooling keywords are considered only for trigeneration, and each one is skipped when it
        ' holds -1; the check is made on the stored percentage before scaling.
        If CHP.TrigenerationSystem Then
            If CHP.CoolSEER <> -1 Then AddToOutput(sOutput, "COOL-SEER           = " & ConvertNumberFormatToSBEM(Format(CHP.CoolSEER, "0.###")), True)
            If CHP.BuildCHPSCool <> -1 Then AddToOutput(sOutput, "BUILD-CHP-SCOOL     = " & ConvertNumberFormatToSBEM(Format(CHP.BuildCHPSCool / 100, "0.###")), True)
        End If

        AddSectionBreak(sOutput)
    End Sub

    ''' <summary>
    ''' Writes one DHW-GENERATOR object per DHW type in the global list; each object is followed by
    ''' the SES settings for that type.
    ''' </summary>
    Private Sub OutputDHWSettings(ByRef sOutput As StringBuilder)
        'version 1.2.2 pipework insulation is not inputted, instead DHW specific fuel efficiency is inputted

        For Each objDHWType As clsDHWType In basGlobalSettings.DHWTypes.DHWTypes
            AddToOutput(sOutput, """" & objDHWType.Name & """ = DHW-GENERATOR", False)
            ' The type's UniqueID is written so the generator can be matched back to its DHW type.
            AddToOutput(sOutput, "ISBEM-ID = " & objDHWType.UniqueID, True) 'v3.5c
            ' A generator text starting with this prefix links the DHW to an HVAC type, and
            ' GetHVACTypeObject receives the full text, prefix included, to find that type.
            If objDHWType.HeatGenType.StartsWith("Same as HVAC: ") Then
                Dim objSourceHVACType As clsHVACType = GetHVACTypeObject(objDHWType.HeatGenType)

                ' The linked case writes a fixed generator text, and the efficiency, fuel, CHP and
                ' heat source below come from the HVAC type instead of the DHW type.
                AddToOutput(sOutput, "HEAT-GEN-TYPE       = Using Central Heating boiler", True) 'v4.0.15
                ' For non-district systems the default or user efficiency is chosen by
                ' HEAT_GEN_SEFF_UseDefault and passed through SafeCSng; district heating writes
                ' the default directly.
                If objSourceHVACType.IsDistrictHeating = False Then 'v1.4
                    If objSourceHVACType.HEAT_GEN_SEFF_UseDefault Then
                        AddToOutput(sOutput, "HVAC-SYSTEM-EFF     = " & ConvertNumberFormatToSBEM(Format(SafeCSng(objSourceHVACType.HEAT_GEN_SEFF_Default, False), "0.###")), True)
                    Else
                        AddToOutput(sOutput, "HVAC-SYSTEM-EFF     = " & ConvertNumberFormatToSBEM(Format(SafeCSng(objSourceHVACType.HEAT_GEN_SEFF, False), "0.###")), True)
                    End If
                Else
                    AddToOutput(sOutput, "HVAC-SYSTEM-EFF     = " & ConvertNumberFormatToSBEM(Format(objSourceHVACType.HEAT_GEN_SEFF_Default, "0.###")), True)
                End If 'v1.4
                AddToOutput(sOutput, "FUEL-TYPE           = " & objSourceHVACType.FuelType, True)
                AddToOutput(sOutput, "CHP                 = " & GetYesNo(objSourceHVACType.CHP_Used_AND_Available), True)
                AddToOutput(sOutput, "HEAT-SOURCE          = " & objSourceHVACType.HeatSource, True)
            Else
                ' A standalone generator writes its own type and fuel, with an efficiency chosen
                ' by UseDefaultEfficiency.
                AddToOutput(sOutput, "HEAT-GEN-TYPE       = " & objDHWType.HeatGenType, True)
                If objDHWType.UseDefaultEfficiency Then
                    ' Unlike the HVAC efficiency above, this value is not passed through Format,
                    ' so it is not rounded to three decimals.
                    AddToOutput(sOutput, "DHW-GEN-SEFF        = " & ConvertNumberFormatToSBEM(SafeCSng(objDHWType.DefaultEfficiency, False)), True)
                Else
                    AddToOutput(sOutput, "DHW-GEN-SEFF        = " & ConvertNumberFormatToSBEM(SafeCSng(objDHWType.UserEfficiency, False)), True)
                End If
                AddToOutput(sOutput, "FUEL-TYPE           = " & objDHWType.FuelType, True)
            End If
            AddToOutput(sOutput, "STORE-SYSTEM        = " & GetYesNo(objDHWType.StoreSystem), True)
            ' Storage details, including secondary circulation, are written only for stored
            ' systems, so a generator without storage has no SEC-CIRCULATION line.
            If objDHWType.StoreSystem Then
                ' Storage is described either by a loss or by a volume with insulation; -1 leaves
                ' the numeric value out, and those values go through AddToOutputOptional.
                Select Case objDHWType.StoreVolOrStoreLoss
                    Case clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreLoss
                        If objDHWType.StoreLoss <> -1 Then
                            AddToOutputOptional(sOutput, "STORE-LOSS       = " & ConvertNumberFormatToSBEM(objDHWType.StoreLoss), True)
                        End If
                    Case clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreVol
                        If objDHWType.StoreVol <> -1 Then
                            AddToOutputOptional(sOutput, "STORE-VOL        = " & ConvertNumberFormatToSBEM(objDHWType.StoreVol), True)
                        End If
                        AddToOutput(sOutput, "STORE-INSULAT-TYPE = " & objDHWType.StoreVolInsulationType, True)
                        ' Thickness is omitted only for the exact text "Uninsulated"; any other
                        ' insulation type writes a thickness.
                        If objDHWType.StoreVolInsulationType <> "Uninsulated" Then
                            AddToOutput(sOutput, "STORE-INSULAT-THICK = " & ConvertNumberFormatToSBEM(objDHWType.StoreVolInsulationThickness), True)
                        End If
                End Select

                ' Within the circulation group, each numeric value of -1 is omitted, while the
                ' time-switch line is written whenever circulation is on.
                AddToOutput(sOutput, "SEC-CIRCULATION  = " & GetYesNo(objDHWType.SecondaryCirculation), True)
                If objDHWType.SecondaryCirculation Then
                    If objDHWType.SecLoopLength <> -1 Then
                        AddToOutputOptional(sOutput, "SEC-LOOP-LENGTH = " & ConvertNumberFormatToSBEM(objDHWType.SecLoopLength), True)
                    End If
                    If objDHWType.CircLoss <> -1 Then
                        AddToOutputOptional(sOutput, "SEC-CIRC-LOSS/M = " & ConvertNumberFormatToSBEM(objDHWType.CircLoss), True)
                    End If
                    If objDHWType.SecPumpPower <> -1 Then
                        AddToOutputOptional(sOutput, "SEC-PUMP-POWER  = " & ConvertNumberFormatToSBEM(objDHWType.SecPumpPower), True)
                    End If

                    AddToOutput(sOutput, "SEC-CIRC-TS = " & GetYesNo(objDHWType.SecondaryTimeSwitch), True)
                End If
            End If

            ' Bivalent data comes from the DHW type itself for a standalone generator, or from the
            ' linked HVAC type otherwise, and the keyword names differ between the two.
            If Not objDHWType.HeatGenType.StartsWith("Same as HVAC: ") Then
                ' With no bivalent entries nothing is written, so single-generator systems have no
                ' BH- keywords.
                If objDHWType.DHWBivalentData.DHWBivalents.Count > 0 Then
                    'output bivalent settings for DHW generator
                    Dim sDHWBivalentHeatGeneratorType As String
                    Dim sDHWBivalentFuelType As String
                    Dim sDHWBivalentGenSEFF As String
                    Dim sDHWBloadPercent As String

                    Dim objDHWBivalent As clsDHWBivalent
                    Dim bMoreThanOne As Boolean
                    Dim iIndex1 As Integer

                    ' Each list opens with a brace here and is closed after the loop, with entries
                    ' appended in list order.
                    sDHWBivalentHeatGeneratorType = "{"
                    sDHWBivalentFuelType = "{"
                    sDHWBivalentGenSEFF = "{"
                    sDHWBloadPercent = "{"

                    For iIndex1 = 0 To objDHWType.DHWBivalentData.DHWBivalents.Count - 1
                        ' The flag is true for every entry except the last, so commas go only
                        ' between entries; two entries "A" and "B" give {"A","B"}.
                        bMoreThanOne = iIndex1 < (objDHWType.DHWBivalentData.DHWBivalents.Count - 1)

                        objDHWBivalent = objDHWType.DHWBivalentData.DHWBivalents.Item(iIndex1)
                        sDHWBivalentHeatGeneratorType = sDHWBivalentHeatGeneratorType & """" & objDHWBivalent.HeatGeneratorType & """" & IIf(bMoreThanOne, ",", "")
                        sDHWBivalentFuelType = sDHWBivalentFuelType & """" & objDHWBivalent.FuelType & """" & IIf(bMoreThanOne, ",", "")
                        sDHWBivalentGenSEFF = sDHWBivalentGenSEFF & ConvertNumberFormatToSBEM(objDHWBivalent.GenSEFF) & IIf(bMoreThanOne, ",", "")
                        ' Load shares are held as percentages and scaled to fractions, so 60 and
                        ' 40 become 0.6 and 0.4 before number conversion; names are quoted,
                        ' numbers are not.
                        sDHWBloadPercent = sDHWBloadPercent & ConvertNumberFormatToSBEM(objDHWBivalent.PercentLoad / 100) & IIf(bMoreThanOne, ",", "")
                    Next

                    sDHWBivalentHeatGeneratorType = sDHWBivalentHeatGeneratorType & "}"
                    sDHWBivalentFuelType = sDHWBivalentFuelType & "}"
                    sDHWBivalentGenSEFF = sDHWBivalentGenSEFF & "}"
                    sDHWBloadPercent = sDHWBloadPercent & "}"

                    AddToOutput(sOutput, "BH-HEAT-GEN-TYPE = " & sDHWBivalentHeatGeneratorType, True)
                    AddToOutput(sOutput, "BH-FUEL-TYPE = " & sDHWBivalentFuelType, True)
                    AddToOutput(sOutput, "BH-DHW-GEN-SEFF = " & sDHWBivalentGenSEFF, True)
                    AddToOutput(sOutput, "BH-LOAD = " & sDHWBloadPercent, True)
                End If
            Else
                ' GetHVACTypeObject is called again with the same generator text to reach the
                ' linked HVAC type's bivalent entries.
                Dim objSourceHVACType As clsHVACType = GetHVACTypeObject(objDHWType.HeatGenType)

                If objSourceHVACType.HVACBivalentData.HVACBivalents.Count > 0 Then
                    'output bivalent settings for DHW generator
                    Dim sDHWBivalentHeatSource As String
                    Dim sDHWBivalentFuelType As String
                    Dim sDHWBivalentGenSEFF As String
                    Dim sDHWBloadPercent As String

                    Dim objHVACBivalent As clsHVACBivalent
                    Dim bMoreThanOne As Boolean
                    Dim iIndex1 As Integer

                    sDHWBivalentHeatSource = "{"
                    sDHWBivalentFuelType = "{"
                    sDHWBivalentGenSEFF = "{"
                    sDHWBloadPercent = "{"

                    For iIndex1 = 0 To objSourceHVACType.HVACBivalentData.HVACBivalents.Count - 1
                        bMoreThanOne = iIndex1 < (objSourceHVACType.HVACBivalentData.HVACBivalents.Count - 1)

                        objHVACBivalent = objSourceHVACType.HVACBivalentData.HVACBivalents.Item(iIndex1)
                        ' This branch lists heat sources rather than generator types, matching the
                        ' HEAT-SOURCE keyword the linked case wrote above.
                        sDHWBivalentHeatSource = sDHWBivalentHeatSource & """" & objHVACBivalent.HeatSource & """" & IIf(bMoreThanOne, ",", "")
                        sDHWBivalentFuelType = sDHWBivalentFuelType & """" & objHVACBivalent.FuelType & """" & IIf(bMoreThanOne, ",", "")
                        sDHWBivalentGenSEFF = sDHWBivalentGenSEFF & ConvertNumberFormatToSBEM(objHVACBivalent.GenSEFF) & IIf(bMoreThanOne, ",", "")
                        sDHWBloadPercent = sDHWBloadPercent & ConvertNumberFormatToSBEM(objHVACBivalent.PercentLoad / 100) & IIf(bMoreThanOne, ",", "")
                    Next

                    sDHWBivalentHeatSource = sDHWBivalentHeatSource & "}"
                    sDHWBivalentFuelType = sDHWBivalentFuelType & "}"
                    sDHWBivalentGenSEFF = sDHWBivalentGenSEFF & "}"
                    sDHWBloadPercent = sDHWBloadPercent & "}"

                    ' These keywords use the HVAC names (BH-HEAT-SOURCE, BH-HVAC-SYSTEM-EFF) in
                    ' place of BH-HEAT-GEN-TYPE and BH-DHW-GEN-SEFF used for standalone
                    ' generators.
                    AddToOutput(sOutput, "BH-HEAT-SOURCE = " & sDHWBivalentHeatSource, True)
                    AddToOutput(sOutput, "BH-FUEL-TYPE = " & sDHWBivalentFuelType, True)
                    AddToOutput(sOutput, "BH-HVAC-SYSTEM-EFF = " & sDHWBivalentGenSEFF, True)
                    AddToOutput(sOutput, "BH-LOAD = " & sDHWBloadPercent, True)
                End If
            End If

            ' The DHW object is closed before OutputSESSettings runs, so the SES output for this
            ' type follows as separate lines.
            AddSectionBreak(sOutput)

            OutputSESSettings(sOutput, objDHWType)
        Next

    End Sub

End Module
