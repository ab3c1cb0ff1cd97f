' Writes the project's renewable-energy systems and a fixed placeholder HVAC system as SBEM-style
' text into a shared StringBuilder. Each routine walks a collection held by basGlobalSettings. For
' every object it writes a quoted-name header line (AddToOutput flag False), then keyword = value
' lines (flag True), and closes the object with AddSectionBreak. Numbers pass through
' ConvertNumberFormatToSBEM and booleans through GetYesNo. The routines share only the builder
' passed by reference, so the order in which callers invoke them sets the order of objects in the
' output.
Option Strict Off
Option Explicit On

Imports PriraRia.basConst

Partial Module basSBEMOutput

    ''' <summary>
    ''' Writes only the SES entries whose DHWGen equals this DHW type's Name, so each solar system
    ''' appears under the hot-water generator it feeds. An SES whose DHWGen matches no type passed
    ''' in is never written by this routine.
    ''' </summary>
    Private Sub OutputSESSettings(ByRef sOutput As System.Text.StringBuilder, ByVal cDHWType As clsDHWType)
        For Each SES As clsSES In basGlobalSettings.SESs
            If SES.DHWGen = cDHWType.Name Then
                AddToOutput(sOutput, """" & SES.Name & """" & " = SES", False)
                AddToOutput(sOutput, "AREA                = " & ConvertNumberFormatToSBEM(SES.Area), True)
                AddToOutput(sOutput, "SES-ORIENTATION     = " & SES.Orientation, True)
                AddToOutput(sOutput, "SES-INCLINATION     = " & SES.Inclination, True)
                AddToOutput(sOutput, "MULTIPLIER          = " & ConvertNumberFormatToSBEM(SES.Multiplier), True)
                ' When the collector parameters are not known, only a collector type is written.
                ' Otherwise the four performance coefficients are written in its place.
                If Not SES.CollectorParKnown Then
                    AddToOutput(sOutput, "COLLECTOR-PAR-KNOWN = NO", True)
                    AddToOutput(sOutput, "COLLECTOR-TYPE  = " & SES.CollectorType, True)
                Else
                    AddToOutput(sOutput, "COLLECTOR-PAR-KNOWN = YES", True)
                    AddToOutput(sOutput, "SIGMA-ZERO = " & ConvertNumberFormatToSBEM(SES.SigmaZero), True)
                    AddToOutput(sOutput, "A1 = " & ConvertNumberFormatToSBEM(SES.A1), True)
                    AddToOutput(sOutput, "A2 = " & ConvertNumberFormatToSBEM(SES.A2), True)
                    AddToOutput(sOutput, "IAM = " & ConvertNumberFormatToSBEM(SES.IAM), True)
                End If
                AddToOutput(sOutput, "SES-STORE-VOL = " & ConvertNumberFormatToSBEM(SES.SesStoreVol), True)
                AddToOutput(sOutput, "SES-PRE-HEAT-TYPE = " & SES.SesPreHeatType, True)
                ' Storage insulation is written only for "Separate solar cylinder". "Combined
                ' cylinder" and any other text add nothing here. For "Uninsulated" the type line
                ' is written but no thickness, while both insulated kinds add the thickness.
                Select Case SES.SesPreHeatType
                    Case "Separate solar cylinder"
                        AddToOutput(sOutput, "STORE-INSULAT-TYPE = " & SES.StoreInsulatType, True)
                        Select Case SES.StoreInsulatType
                            Case "Uninsulated"
                            Case "Factory insulated"
                                AddToOutput(sOutput, "STORE-INSULAT-THICK = " & ConvertNumberFormatToSBEM(SES.StoreInsulatThick), True)
                            Case "Loose jacket"
                                AddToOutput(sOutput, "STORE-INSULAT-THICK = " & ConvertNumberFormatToSBEM(SES.StoreInsulatThick), True)
                        End Select
                    Case "Combined cylinder"
                End Select
                ' Maps the three options to keyword pairs. NO writes a single line.
                ' YES_USE_DEFAULT marks the loss as unknown. YES_USER_INPUT marks it as known and
                ' adds the value. Any other enum value writes no heat-exchange lines.
                Select Case SES.HeatExchangeOption
                    Case eSES_HEAT_EXCHANGE_OPTION.NO
                        AddToOutput(sOutput, "HEAT-EXCHANGE         = NO", True)
                    Case eSES_HEAT_EXCHANGE_OPTION.YES_USE_DEFAULT
                        AddToOutput(sOutput, "HEAT-EXCHANGE         = YES", True)
                        AddToOutput(sOutput, "HEAT-EXCH-LOSS-KNOWN  = NO", True)
                    Case eSES_HEAT_EXCHANGE_OPTION.YES_USER_INPUT
                        AddToOutput(sOutput, "HEAT-EXCHANGE         = YES", True)
                        AddToOutput(sOutput, "HEAT-EXCH-LOSS-KNOWN  = YES", True)
                        AddToOutput(sOutput, "HEAT-EXCH-LOSS        = " & ConvertNumberFormatToSBEM(SES.HeatExchangeLoss), True)
                End Select
                ' UseDefault being True is written as "not known", and no U-LOOP-P value follows.
                If SES.ULoopP_UseDefault Then
                    AddToOutput(sOutput, "U-LOOP-P-KNOWN      = NO", True)
                Else
                    AddToOutput(sOutput, "U-LOOP-P-KNOWN      = YES", True)
                    AddToOutput(sOutput, "U-LOOP-P            = " & ConvertNumberFormatToSBEM(SES.ULoopP), True)
                End If
                ' Repeats the pre-heat test after the heat-exchange and loop lines, so
                ' PIPE-INSULAT stays in that position in the keyword order. It is written only for
                ' a separate solar cylinder.
                Select Case SES.SesPreHeatType
                    Case "Separate solar cylinder"
                        AddToOutput(sOutput, "PIPE-INSULAT = " & GetYesNo(SES.PileInsulat), True)
                    Case "Combined cylinder"
                End Select
                AddToOutput(sOutput, "SES-CIRC-SYS = " & SES.SesCircSys, True)
                ' Auxiliary power is written only for "forced circulation system with no PV".
                ' Thermosiphon and PV-driven systems get just the SES-CIRC-SYS line.
                Select Case SES.SesCircSys
                    Case "thermosiphon system"
                    Case "forced circulation system with PV"
                    Case "forced circulation system with no PV"
                        If SES.AuxPower_UseDefault Then
                            AddToOutput(sOutput, "AUX-POWER-KNOWN = NO", True)
                        Else
                            AddToOutput(sOutput, "AUX-POWER-KNOWN = YES", True)
                            AddToOutput(sOutput, "AUX-POWER = " & ConvertNumberFormatToSBEM(SES.AuxPower), True)
                        End If
                End Select
                AddSectionBreak(sOutput)
            End If
            ' Runs on every pass, including non-matching SES, so the window keeps processing
            ' messages during a long export.
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    Private Sub OutputPVSSettings(ByRef sOutput As System.Text.StringBuilder)
        Dim pvs As clsPVS
        For Each pvs In basGlobalSettings.PVSs
            AddToOutput(sOutput, """" & pvs.Name & """" & " = PVS", False)
            ' With peak power known, a PeakPower of -1 suppresses KW-PEAK. The object then carries
            ' neither peak power nor area and goes straight to orientation.
            If pvs.PeakPowerKnown Then
                If pvs.PeakPower <> -1 Then
                    AddToOutput(sOutput, "KW-PEAK             = " & ConvertNumberFormatToSBEM(pvs.PeakPower), True)
                End If
            Else
                ' Without a known peak power, the array is described by its area and watt-peak
                ' type instead.
                AddToOutput(sOutput, "AREA                = " & ConvertNumberFormatToSBEM(pvs.Area), True)
                AddToOutput(sOutput, "WATT-PEAK-TYPE      = " & pvs.WattPeakType, True)
            End If
            AddToOutput(sOutput, "SES-ORIENTATION     = " & pvs.Orientation, True)
            AddToOutput(sOutput, "SES-INCLINATION     = " & pvs.Inclination, True)
            AddToOutput(sOutput, "VENT-STRATEGY       = " & pvs.VentilationStrategy, True)
            AddToOutput(sOutput, "OVERSHADE-TYPE      = " & pvs.Overshading, True)
            AddToOutput(sOutput, "MULTIPLIER          = " & ConvertNumberFormatToSBEM(pvs.Multiplier), True)
            AddSectionBreak(sOutput)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    Private Sub OutputWindGenSettings(ByRef sOutput As System.Text.StringBuilder)
        Dim wg As clsWindGen
        For Each wg In basGlobalSettings.WindGens
            AddToOutput(sOutput, """" & wg.Name & """" & " = WIND-GENERATOR", False)
            AddToOutput(sOutput, "TERRAIN-TYPE        = " & wg.TerrainType, True)
            ' For the DIAMETER option the area comes from clsWindGen.CalcAreaForDiameter and is
            ' rounded to three decimals with Math.Round's default to-even rounding. For example, a
            ' computed 12.56637 is written as 12.566. An option other than the two listed writes
            ' no AREA line.
            Select Case wg.AreaInputOption
                Case eWIND_GENERATOR_AREA_INPUT_OPTION.DIAMETER
                    AddToOutput(sOutput, "AREA                = " & ConvertNumberFormatToSBEM(Math.Round(CDbl(clsWindGen.CalcAreaForDiameter(wg.Diameter)), 3)), True)
                Case eWIND_GENERATOR_AREA_INPUT_OPTION.AREA
                    AddToOutput(sOutput, "AREA                = " & ConvertNumberFormatToSBEM(wg.Area), True)
            End Select
            AddToOutput(sOutput, "HUB-HEIGHT          = " & ConvertNumberFormatToSBEM(wg.HubHeight), True)
            AddToOutput(sOutput, "POWER               = " & ConvertNumberFormatToSBEM(wg.Power), True)
            AddToOutput(sOutput, "MULTIPLIER          = " & ConvertNumberFormatToSBEM(wg.Multiplier), True)
            AddSectionBreak(sOutput)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    Private Sub OutputTSCSettings(ByRef sOutput As System.Text.StringBuilder)
        ' The collectors come from an ArrayList nested inside the TSCs settings object. When it is
        ' empty, nothing is written and no section breaks are added.
        Dim tscs As System.Collections.ArrayList = basGlobalSettings.TSCs.TSCs
        Dim tsc As clsTSC
        If tscs.Count > 0 Then
            For Each tsc In tscs
                AddToOutput(sOutput, """" & tsc.Name & """" & " = SOLAR-COLLECTOR", False)
                AddToOutput(sOutput, "TYPE-COLLECTOR = " & tsc.CollectorType, True)
                ' TYPE, OPERATION-TYPE and ABSORTIVITY are written only for "Transpired"
                ' collectors. Height and the two coefficients are written only for
                ' "Non-transpired". Any other collector type text gets neither group.
                If tsc.CollectorType = "Transpired" Then
                    AddToOutput(sOutput, "TYPE = " & tsc.Type, True)
                    AddToOutput(sOutput, "OPERATION-TYPE = " & tsc.Operation, True)
                End If
                AddToOutput(sOutput, "CONTROL-TYPE = " & tsc.ControlType, True)
                If tsc.CollectorType = "Transpired" Then
                    AddToOutput(sOutput, "ABSORTIVITY = " & tsc.Absorptivity, True)
                End If
                AddToOutput(sOutput, "FAN-INDEPENDENT = " & GetYesNo(tsc.IndipendentFan), True)
                ' SFP is written only when the fan is independent. The default 1.5 is turned into
                ' a string with CStr and then passes through the same conversion as a user value.
                If tsc.IndipendentFan Then
                    If tsc.Supply_SFP_UseDefault Then
                        AddToOutput(sOutput, "SFP = " & ConvertNumberFormatToSBEM(CStr(1.5F)), True)
                    Else
                        AddToOutput(sOutput, "SFP = " & ConvertNumberFormatToSBEM(tsc.Supply_SFP_UserInput), True)
                    End If
                End If
                AddToOutput(sOutput, "SHADING-FACTOR = " & ConvertNumberFormatToSBEM(tsc.ShadingFactor), True)
                If tsc.DesignAirFlowRate_UseDefault Then
                    ' The default design flow is computed from the collector's Type and the whole
                    ' TSCs settings object. It therefore depends on Type even for non-transpired
                    ' collectors, whose TYPE line is never written.
                    AddToOutput(sOutput, "AIR-FLOW-RATE-DES = " & ConvertNumberFormatToSBEM(tsc.GetDefaultAirFlowRateDefaultValue(tsc.Type, basGlobalSettings.TSCs)), True)
                Else
                    AddToOutput(sOutput, "AIR-FLOW-RATE-DES = " & ConvertNumberFormatToSBEM(tsc.DesignAirFlowRate_UserInput), True)
                End If
                If tsc.CollectorType = "Non-transpired" Then
                    AddToOutput(sOutput, "COLLECTOR-HEIGHT = " & ConvertNumberFormatToSBEM(tsc.CollectorHeight), True)
                    AddToOutput(sOutput, "AIR-TEMP-COEFF = " & ConvertNumberFormatToSBEM(tsc.AirTemperaturCoeff), True)
                    AddToOutput(sOutput, "AIR-FLOW-RATE-COEFF = " & ConvertNumberFormatToSBEM(tsc.AirFlowRateCoeff), True)
                End If
                ' Collectors always get a multiplier of 1, unlike SES, PVS and wind generators,
                ' which write their stored Multiplier. This loop has no DoEvents call.
                AddToOutput(sOutput, "MULTIPLIER = 1", True)
                AddSectionBreak(sOutput)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Emits one fixed HVAC-SYSTEM named "Zones with No HVAC Type" with literal 0.1 heating and
    ''' cooling efficiencies. It reads no project data, so calling it more than once writes
    ''' duplicate objects with the same name.
    ''' </summary>
    Private Sub OutputNoHVACType(ByRef sOutput As System.Text.StringBuilder)
        AddToOutput(sOutput, """Zones with No HVAC Type"" = HVAC-SYSTEM", False)
        AddToOutput(sOutput, "TYPE = No Heating or Cooling", True)
        AddToOutput(sOutput, "HEAT-GEN-SEFF = 0.1", True)
        AddToOutput(sOutput, "COOL-GEN-SEER = 0.1", True)
        AddSectionBreak(sOutput)
    End Sub

End Module
