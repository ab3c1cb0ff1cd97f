' Writes one HVAC system as a block of keyword = value lines appended to a caller-owned
' StringBuilder, opening with a quoted, prefixed name line and closing with a section break. Most
' values come from the clsHVACType instance, which often holds both a user-entered value and a
' default plus a UseDefault flag that picks between them; numbers go through
' ConvertNumberFormatToSBEM before being written. basDatabase lookups on the HVAC type decide
' whether the radiant and SFP sections appear, and g_sTypeOfAnalysis decides the metering and
' control lines. The global DHWTypes collection is scanned for hot water systems that name this
' HVAC, and bivalent generators are written as parallel brace lists whose seasonal efficiencies
' are derived from this system's heating seasonal efficiency.
Imports System.Text
Imports System.Math
Imports PriraRia.clsGeneral
Imports PriraRia.clsHVACType

Partial Module basSBEMOutput

    ''' <summary>
    ''' sPrefix is placed inside the quotes ahead of the system name on the header line. Every later
    ''' line is passed to AddToOutput with True, and the header is not.
    ''' </summary>
    Private Sub OutputHVACType(ByRef sOutput As StringBuilder, cHVACType As clsHVACType, sPrefix As String)
        'Main databases
        AddToOutput(sOutput, """" & sPrefix & cHVACType.Name & """ = HVAC-SYSTEM")
        AddToOutput(sOutput, "ISBEM-ID = " & cHVACType.UniqueID, True)
        AddToOutput(sOutput, "TYPE = " & cHVACType.HVACType, True)

        'Heating
        AddToOutput(sOutput, "HEAT-SOURCE = " & cHVACType.HeatSource, True)

        AddToOutput(sOutput, "CHP                 = " & GetYesNo(cHVACType.CHP_Used_AND_Available), True)

        AddToOutput(sOutput, "FUEL-TYPE = " & cHVACType.FuelType, True)

        Dim sHeatRecSystem As String
        Dim sHeatRecSeff As String

        ' An empty HeatRecSystem writes only "No heat recovery", with no SEFF or
        ' variable-efficiency line.
        If cHVACType.HeatRecSystem <> "" Then

            sHeatRecSystem = ""
            sHeatRecSeff = ""
            sHeatRecSystem = cHVACType.HeatRecSystem

            If cHVACType.UseDefaultHeatRecSEFF Then
                If cHVACType.DefaultHeatRecSEFF <> "" Then
                    If cHVACType.DefaultHeatRecSEFF <> "" Then
                        sHeatRecSeff = cHVACType.DefaultHeatRecSEFF
                    Else
                        sHeatRecSeff = "0"
                    End If
                Else
                    ' When the default flag is set but no default is stored, the user value is
                    ' used. If that is also empty, the efficiency is looked up for the named
                    ' system. Str gives non-negative numbers a leading space, which Trim removes.
                    If cHVACType.HeatRecSEFF <> "" Then
                        sHeatRecSeff = cHVACType.HeatRecSEFF
                    Else
                        sHeatRecSeff = Trim(Str(basGlobal.FetchVentilationSeasonalEfficiencyCombo(cHVACType.HeatRecSystem)))
                    End If
                End If
            Else
                If cHVACType.HeatRecSEFF <> "" Then
                    sHeatRecSeff = cHVACType.HeatRecSEFF
                Else
                    sHeatRecSeff = Trim(Str(basGlobal.FetchVentilationSeasonalEfficiencyCombo(cHVACType.HeatRecSystem)))
                End If
            End If

            ' For "No heat recovery", the SEFF line appears only when SafeCSng of the chosen text
            ' is non-zero. Any other system always gets a SEFF line and also the
            ' variable-efficiency flag below.
            If sHeatRecSystem = "No heat recovery" Then
                AddToOutput(sOutput, "HEAT-REC-SYSTEM     = " & sHeatRecSystem, True)
                If basMain.SafeCSng(sHeatRecSeff) <> 0 Then
                    AddToOutput(sOutput, "HEAT-REC-SEFF       = " & ConvertNumberFormatToSBEM(CSng(basMain.SafeCSng(sHeatRecSeff))), True)
                End If
            Else
                AddToOutput(sOutput, "HEAT-REC-SYSTEM     = " & sHeatRecSystem, True)
                AddToOutput(sOutput, "HEAT-REC-SEFF       = " & ConvertNumberFormatToSBEM(CSng(basMain.SafeCSng(sHeatRecSeff))), True)
            End If

            If sHeatRecSystem <> "No heat recovery" Then
                AddToOutput(sOutput, "HEAT-REC-VAR-EFF = " & GetYesNo(cHVACType.HeatRecVariableEfficiency), True)
            End If
        Else
            AddToOutput(sOutput, "HEAT-REC-SYSTEM     = " & "No heat recovery", True)
        End If

        Dim sngCoolSeas As Single
        ' COOL-SSEER is written only for cooling systems. A default-flagged system with no default
        ' writes the fixed 999999. Otherwise the correction is written only when it is above 0. A
        ' user-path system with an empty SEER writes nothing.
        If cHVACType.IsCoolingAvailable Then
            If cHVACType.COOL_GEN_SEER_UseDefault Then
                If cHVACType.COOL_GEN_SEER_Default <> "" Then

                    sngCoolSeas = cHVACType.GetCoolingSeasonalEfficiencyCorrection()

                    If sngCoolSeas > 0 Then AddToOutput(sOutput, "COOL-SSEER        = " & ConvertNumberFormatToSBEM(Format(sngCoolSeas, "0.###")), True)
                Else
                    AddToOutput(sOutput, "COOL-SSEER        = " & ConvertNumberFormatToSBEM(Format(999999, "0.###")), True)
                End If
            Else
                If cHVACType.COOL_GEN_SEER <> "" Then

                    sngCoolSeas = cHVACType.GetCoolingSeasonalEfficiencyCorrection()

                    If sngCoolSeas > 0 Then AddToOutput(sOutput, "COOL-SSEER        = " & ConvertNumberFormatToSBEM(Format(sngCoolSeas, "0.###")), True)
                End If
            End If
        End If


        'Heating seasonal efficiency
        Dim sngHeatSeas As Single = cHVACType.GetHeatingSeasonalEfficiencyCorrection()

        ' HEAT-SSEFF is always written, rounded to at most three decimals (0.84567 gives "0.846").
        ' sngHeatSeas is reused below for the bivalent efficiencies.
        AddToOutput(sOutput, "HEAT-SSEFF = " & ConvertNumberFormatToSBEM(Format(sngHeatSeas, "0.###")), True)

        AddToOutput(sOutput, "AUX-ENERGY-CORR = " & ConvertNumberFormatToSBEM(Format(cHVACType.GetAuxEnergyCorrection, "0.###")), True)

        'Not DH
        If Not cHVACType.IsDistrictHeating() Then
            ' Outside district heating, the default or user value is formatted to at most five
            ' decimals, and EFF-DEFAULT-HEAT records which one was chosen. District heating always
            ' writes the stored default text unformatted and flags YES.
            If cHVACType.HEAT_GEN_SEFF_UseDefault Then
                AddToOutput(sOutput, "HEAT-GEN-SEFF = " & ConvertNumberFormatToSBEM(Format(SafeCSng(cHVACType.HEAT_GEN_SEFF_Default), "0.#####")), True)
                AddToOutput(sOutput, "EFF-DEFAULT-HEAT = YES", True)
            Else
                AddToOutput(sOutput, "HEAT-GEN-SEFF = " & ConvertNumberFormatToSBEM(Format(SafeCSng(cHVACType.HEAT_GEN_SEFF), "0.#####")), True)
                AddToOutput(sOutput, "EFF-DEFAULT-HEAT = NO", True)
            End If
        Else
            AddToOutput(sOutput, "HEAT-GEN-SEFF = " & ConvertNumberFormatToSBEM(cHVACType.HEAT_GEN_SEFF_Default), True)
            AddToOutput(sOutput, "EFF-DEFAULT-HEAT = YES", True)
        End If

        If basDatabase.IsRadiantAvailable(cHVACType.HVACType) Then
            'If we are using the defaults then use them
            If cHVACType.UseDefaultRadiantEfficiency Then
                AddToOutput(sOutput, "RADIANT-EFF  = " & ConvertNumberFormatToSBEM(cHVACType.DefaultRadiantEfficiency), True)
            Else
                AddToOutput(sOutput, "RADIANT-EFF  = " & ConvertNumberFormatToSBEM(cHVACType.RadiantEfficiency), True)
            End If
        End If

        'Cooling
        If cHVACType.IsCoolingAvailableSEER Then

            '---------------SEER-----------------------
            If cHVACType.COOL_GEN_SEER_UseDefault Then
                ' A missing SEER is replaced by 0.1 ("0.1" after formatting) rather than being
                ' left out. EFF-DEFAULT-COOL follows the flag, not whether a value was present.
                If cHVACType.COOL_GEN_SEER_Default <> "" Then
                    AddToOutput(sOutput, "COOL-GEN-SEER  = " & ConvertNumberFormatToSBEM(SafeCSng(cHVACType.COOL_GEN_SEER_Default)), True)
                    AddToOutput(sOutput, "EFF-DEFAULT-COOL = YES", True)
                Else
                    AddToOutput(sOutput, "COOL-GEN-SEER  = " & ConvertNumberFormatToSBEM(Format(SafeCSng(0.1), "0.###")), True)
                    AddToOutput(sOutput, "EFF-DEFAULT-COOL = YES", True)
                End If
            Else
                If cHVACType.COOL_GEN_SEER <> "" Then
                    AddToOutput(sOutput, "COOL-GEN-SEER  = " & ConvertNumberFormatToSBEM(SafeCSng(cHVACType.COOL_GEN_SEER)), True)
                    AddToOutput(sOutput, "EFF-DEFAULT-COOL = NO", True)
                Else

                    AddToOutput(sOutput, "COOL-GEN-SEER  = " & ConvertNumberFormatToSBEM(Format(SafeCSng(0.1), "0.###")), True) '< 1

                    AddToOutput(sOutput, "EFF-DEFAULT-COOL = NO", True)
                End If
            End If
        End If

        If cHVACType.IsCoolingAvailableEER Then

            '---------------EER------------------------
            If cHVACType.COOL_GEN_EER_UseDefault Then
                ' EER follows the same default/user/0.1 choice as SEER, but writes no EFF-DEFAULT
                ' line. The stored strings are passed to the converter without going through
                ' SafeCSng.
                If cHVACType.COOL_GEN_EER_Default <> "" Then
                    AddToOutput(sOutput, "COOL-GEN-EER   = " & ConvertNumberFormatToSBEM(cHVACType.COOL_GEN_EER_Default), True)
                Else
                    AddToOutput(sOutput, "COOL-GEN-EER   = " & ConvertNumberFormatToSBEM(Format(SafeCSng(0.1), "0.###")), True)
                End If
            Else
                If cHVACType.COOL_GEN_EER <> "" Then
                    AddToOutput(sOutput, "COOL-GEN-EER   = " & ConvertNumberFormatToSBEM(cHVACType.COOL_GEN_EER), True)
                Else
                    AddToOutput(sOutput, "COOL-GEN-EER   = " & ConvertNumberFormatToSBEM(Format(SafeCSng(0.1), "0.###")), True)
                End If
            End If
        End If

        ' Metering is left out for this one analysis type only; every other analysis type gets the
        ' line.
        If g_sTypeOfAnalysis <> "Scottish Building Regulations 2010" Then
            AddToOutput(sOutput, "METERING = " & ConvertNumberFormatToSBEM(GetMetering(cHVACType.UsesMetering, cHVACType.MandT)), True)
        End If

        'Fans
        ' added 2 sections to use default
        Dim fSFP As Single = 0.0
        Dim bSFP_Check As Boolean = False

        ' SFP-CHECK comes from the database entry for the HVAC type, not from the object. When it
        ' is YES, DefaultSFP selects the database SFP over the object's own SFP.
        bSFP_Check = basDatabase.Get_HVAC_Leakage_SP_Available(cHVACType.HVACType)
        If bSFP_Check = True Then
            fSFP = basDatabase.Get_HVAC_SpecificFanPower_SFP_Default(cHVACType.HVACType)
            AddToOutput(sOutput, "SFP-CHECK = " & "YES", True)
            If cHVACType.DefaultSFP = True Then
                AddToOutput(sOutput, "SFP = " & ConvertNumberFormatToSBEM(fSFP), True)
            Else
                AddToOutput(sOutput, "SFP = " & ConvertNumberFormatToSBEM(cHVACType.SFP), True)
            End If
        Else
            AddToOutput(sOutput, "SFP-CHECK = " & "NO", True)
        End If


        ' Duct leakage is gated by the object's own availability property, separately from the
        ' database check above.
        If cHVACType.IsLeakage_SP_Available Then AddToOutput(sOutput, "DUCT-LEAKAGE-PC = " & ConvertNumberFormatToSBEM(cHVACType.DUCT_LEAKAGE_PC), True)

        'Cooling data

        'Always write chiller type
        If cHVACType.IsCoolingAvailable Then
            ' Every cooling system gets a chiller type, with "Not applicable" when it is empty.
            ' Chiller kW and the cooling fuel are written only when they are non-empty.
            If cHVACType.PackChillerType = "" Then
                AddToOutput(sOutput, "CHILLER-TYPE = Not applicable", True)
            Else : AddToOutput(sOutput, "CHILLER-TYPE = " & cHVACType.PackChillerType, True)
            End If

            If cHVACType.PackChillerkW <> "" Then AddToOutput(sOutput, "CHILLER-KW = " & cHVACType.PackChillerkW, True)

            If cHVACType.CoolingFuelType <> "" Then AddToOutput(sOutput, "FUEL-TYPE-COOL = " & cHVACType.CoolingFuelType, True)

        End If

        'Controls
        If IsEPC(g_sTypeOfAnalysis) Then
            ' For EPC analyses, each control line is written only when its flag is true. False
            ' controls are left out, not written as NO.
            If cHVACType.CentralTimeControl Then AddToOutput(sOutput, "CEN-TIME-CTRL = YES", True)
            If cHVACType.RoomTimeControl Then AddToOutput(sOutput, "ROOM-TIME-CTRL = YES", True)
            If cHVACType.RoomTempControl Then AddToOutput(sOutput, "ROOM-TEMP-CTRL = YES", True)
            If cHVACType.OptimumStart Then AddToOutput(sOutput, "OPTIMUM-START = YES", True)
            If cHVACType.WeatherCompensationControl Then AddToOutput(sOutput, "WEATHER-COMP = YES", True)
        Else
            'Not required for SAP
        End If
        If cHVACType.MixedMode_Used_AND_Available Then AddToOutput(sOutput, "MIXED-MODE = YES", True)
        ' The pump type follows only when the used option is anything other than the exact text
        ' "NO". A type that does not allow variable-speed pumps is forced to NO.
        If cHVACType.VariableSpeedPumpAllowedType <> eHVACVariableSpeedPumpAllowedType.NONE Then
            AddToOutput(sOutput, "VARIABLE-SPEED-PUMP = " & cHVACType.VariableSpeedPumpUsedOption, True)
            If cHVACType.VariableSpeedPumpUsedOption <> "NO" Then
                AddToOutput(sOutput, "VARIABLE-SPEED-PUMP-TYPE = " & cHVACType.VariableSpeedPumpType, True)
            End If
        Else
            AddToOutput(sOutput, "VARIABLE-SPEED-PUMP = NO", True)
        End If

        'DHW served references
        Dim sDHW As String = ""
        Dim iNumDHW As Integer = 0
        Dim cDHWType As clsDHWType
        Dim iDHW As Integer
        Dim sHVAC As String
        ' A hot water system is linked when its HeatGenType is "Same as HVAC: " followed by
        ' exactly this system's name, compared case-sensitively. For matches A and B, sDHW builds
        ' up as "A", "B", and the trailing comma and space are then cut, giving {"A", "B"}.
        For iDHW = 0 To DHWTypes.DHWTypes.Count - 1
            cDHWType = CType(DHWTypes.DHWTypes.Item(iDHW), clsDHWType)
            If cDHWType.HeatGenType.StartsWith("Same as HVAC: ") Then
                sHVAC = cDHWType.HeatGenType.Remove(0, "Same as HVAC: ".Length)
                If sHVAC = cHVACType.Name Then
                    sDHW = sDHW & """" & cDHWType.Name & """, "
                    iNumDHW += 1
                End If
            End If
        Next
        If iNumDHW > 0 Then
            sDHW = sDHW.Substring(0, sDHW.Length - 2)
            AddToOutput(sOutput, "DHW-SERVED-REF = {" & sDHW & "}", True)
        End If

        Dim fHW_BH_gr As Single
        ' Shared base for every bivalent entry: the heating seasonal efficiency scaled by
        ' Get_fHEFF.
        fHW_BH_gr = sngHeatSeas * cHVACType.Get_fHEFF

        'ADD BIVALENT HEATING
        'Need to make one entry for each bivalent heating and if multiple need to add +
        If cHVACType.HVACBivalentData.HVACBivalents.Count > 0 Then
            Dim sBHGen As String = "{"
            Dim sBHHeatSource As String = "{"
            Dim sBHFuel As String = "{"
            Dim sBHHeatSSeff As String = "{"
            Dim sBHLoad As String = "{"
            ' nbivalents is the last index, so bellipsis is false only for the final entry. This
            ' puts commas between items but not after the last one.
            Dim nbivalents As Integer = cHVACType.HVACBivalentData.HVACBivalents.Count - 1
            Dim bellipsis As Boolean
            Dim cBivalent As clsHVACBivalent
            For ibivalent As Integer = 0 To nbivalents
                bellipsis = ibivalent < nbivalents
                cBivalent = cHVACType.HVACBivalentData.HVACBivalents(ibivalent)
                sBHHeatSource = sBHHeatSource & """" & cBivalent.HeatSource & """" & IIf(bellipsis, ",", "")
                sBHFuel = sBHFuel & """" & cBivalent.FuelType & """" & IIf(bellipsis, ",", "")
                sBHGen = sBHGen & ConvertNumberFormatToSBEM(CStr(cBivalent.GenSEFF)) & IIf(bellipsis, ",", "")
                ' The written efficiency works out to fHW_BH_gr × GenSEFF / Get_tHEFFd, rounded to
                ' three places. For example, fHW_BH_gr 0.8, Get_tHEFFd 0.9 and GenSEFF 0.9 give
                ' sngFHEff 1 and 0.8. A GenSEFF of 0 makes sngFHEff infinite in Single arithmetic,
                ' and the value written is 0.
                Dim sngFHEff As Single = cHVACType.Get_tHEFFd / cBivalent.GenSEFF
                Dim sngSSEff As Single = Round(fHW_BH_gr / sngFHEff, 3)
                sBHHeatSSeff = sBHHeatSSeff & ConvertNumberFormatToSBEM(CStr(sngSSEff)) & IIf(bellipsis, ",", "")
                ' The percentage is written as a fraction, so a PercentLoad of 25 becomes 0.25.
                sBHLoad = sBHLoad & ConvertNumberFormatToSBEM(CStr(cBivalent.PercentLoad / 100)) & IIf(bellipsis, ",", "")
            Next
            sBHHeatSource = sBHHeatSource & "}"
            sBHFuel = sBHFuel & "}"
            sBHGen = sBHGen & "}"
            sBHHeatSSeff = sBHHeatSSeff & "}"
            sBHLoad = sBHLoad & "}"
            ' The five lists are written in the same order, so position i in each list describes
            ' the same bivalent generator.
            AddToOutput(sOutput, "BH-HEAT-SOURCE = " & sBHHeatSource, True)
            AddToOutput(sOutput, "BH-FUEL-TYPE = " & sBHFuel, True)
            AddToOutput(sOutput, "BH-HEAT-SSEFF = " & sBHHeatSSeff, True)
            AddToOutput(sOutput, "BH-HEAT-GEN-SEFF = " & sBHGen, True)
            AddToOutput(sOutput, "BH-LOAD = " & sBHLoad, True)
        End If
        ' The section break ends this system's block before the caller writes the next one.
        AddSectionBreak(sOutput)

    End Sub


End Module
