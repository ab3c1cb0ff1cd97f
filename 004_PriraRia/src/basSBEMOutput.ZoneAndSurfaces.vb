' Writes one zone's record and its surface records as SBEM keyword lines into a shared
' StringBuilder. OutputMainZoneSettings emits the quoted zone header, then ventilation, heat
' recovery, lighting, thermal bridge, solar collector and night cooling lines, and closes with a
' section break. OutputAllSurfaceSettings pairs each surface with the polyhedron face at the same
' index. OutputIndividualSurfaceSettings either writes the whole surface or loops over its parts,
' building names such as "<zone>_Surface_n_Part_m". OutputSurfaceSettings takes openings,
' constructions, thermal bridges and adjacency areas from the surface or the part. It then calls
' OutputIndividualSurface once per adjacency kind, writing doors and windows only under the
' exterior one.
Option Strict Off
Option Explicit On

Imports System.Text


Partial Module basSBEMOutput
    ''' <summary>
    ''' Appends the zone's keyword lines in a fixed order, reading from the zone, project globals
    ''' and database lookups. The header line is the only call here that passes False as the last
    ''' argument to AddToOutput; every following line passes True. The zone name is wrapped in
    ''' double quotes so names containing spaces stay one token.
    ''' </summary>
    Private Sub OutputMainZoneSettings(ByRef sOutput As StringBuilder, ByVal cZone As clsZone)
        Dim bZonalSettingsEnabled As Boolean

        ' The database flag decides whether ventilation is written as set at zone level
        ' (VENT-ZONE-HVAC = ZONE) or taken from the HVAC system (HVAC).
        bZonalSettingsEnabled = basDatabase.GetZonalSettingsEnabled(cZone)
        '1.8.1.3 changed zone names to be in inverted commas

        AddToOutput(sOutput, """" & cZone.Name & """" & " = ZONE", False)
        AddToOutput(sOutput, "ISBEM-ID = " & cZone.UniqueID, True)
        AddToOutput(sOutput, "ACTIVITY = " & cZone.ZoneActivityNumber, True)
        AddToOutput(sOutput, "ACTIVITY-NAME = " & cZone.ZoneActivity, True)
        ' The multiplier is written as a fixed 1 for every zone.
        AddToOutput(sOutput, "MULTIPLIER          = 1", True)
        ' Format "0.###" keeps at most three decimals and drops trailing zeros. For example,
        ' 12.34567 becomes "12.346" and 12 becomes "12". The result then goes through
        ' ConvertNumberFormatToSBEM like the other numbers.
        AddToOutput(sOutput, "AREA = " & ConvertNumberFormatToSBEM(Format(cZone.GetFloorAreaInMetres, "0.###")), True)
        AddToOutput(sOutput, "HEIGHT = " & ConvertNumberFormatToSBEM(Format(cZone.ZoneHeight.ValueForCalc, "0.###")), True)
        If bZonalSettingsEnabled Then
            AddToOutput(sOutput, "VENT-ZONE-HVAC      = ZONE", True)
        Else
            AddToOutput(sOutput, "VENT-ZONE-HVAC      = HVAC", True)
        End If
        AddToOutput(sOutput, "Q-V-TYPE            = " & GetQVType(cZone.ZoneVentilationTypeNatural), True)
        AddToOutput(sOutput, "F-CTRL-VENT-DEM = " & cZone.DemandContVentType, True)
        ' FLOW-REGU-TYPE is written only when the chosen demand-control type allows a flow
        ' regulation type, so the line may be absent.
        If IsZoneDemandContVentFlowRegTypeAvailable(cZone.DemandContVentType) Then
            AddToOutput(sOutput, "FLOW-REGU-TYPE = " & cZone.DemandContVentFlowRegType, True)
        End If

        ' A naturally ventilated zone always exports "No heat recovery" with efficiency 0,
        ' whatever is stored on the zone. The mechanical branch treats HeatRecoverySEFF_UseDefault
        ' as a numeric flag: any nonzero value selects the default efficiency.
        If cZone.ZoneVentilationTypeNatural = False Then
            AddToOutput(sOutput, "HEAT-REC-SYSTEM     = " & cZone.HeatRecovery, True)
            If cZone.HeatRecoverySEFF_UseDefault <> 0 Then
                AddToOutput(sOutput, "HEAT-REC-SEFF       = " & ConvertNumberFormatToSBEM(cZone.HeatRecoverySEFF_Default), True)
            Else
                AddToOutput(sOutput, "HEAT-REC-SEFF       = " & ConvertNumberFormatToSBEM(cZone.HeatRecoverySEFF_UserInput), True)
            End If
            ' The variable-efficiency flag is written only when the heat recovery text is not
            ' exactly "No heat recovery".
            If cZone.HeatRecovery <> "No heat recovery" Then
                AddToOutput(sOutput, "HEAT-REC-VAR-EFF = " & GetYesNo(cZone.HeatRecoveryVariableEfficiency), True)
            End If
        Else
            AddToOutput(sOutput, "HEAT-REC-SYSTEM     = " & "No heat recovery", True)
            AddToOutput(sOutput, "HEAT-REC-SEFF       = " & "0", True)
        End If

        Dim bHepaFilters As Boolean
        Dim sTempBuildingType As String
        Dim sTempActivityType As String

        ' When the zone uses the default, the HEPA flag comes from the database row for the zone's
        ' building type and activity. Otherwise the zone's own flag is used.
        bHepaFilters = False
        If cZone.HepaFiltersUseDefault = True Then
            sTempBuildingType = cZone.ZoneBuildingType
            sTempActivityType = cZone.ZoneActivity
            bHepaFilters = basDatabase.GetDatabaseHepaFiltersDefault(sTempBuildingType, sTempActivityType)
        Else
            bHepaFilters = cZone.HepaFilters
        End If

        AddToOutput(sOutput, "HEPA-FILTER         = " & GetYesNo(bHepaFilters), True)

        AddToOutput(sOutput, "VENT-MECH-EXH       = " & GetYesNo(cZone.MechanicalExhaust), True)
        ' The exhaust type, exhaust flow and exhaust fan power lines appear only when mechanical
        ' exhaust is on. The exhaust fan power takes the default or the manual value.
        If cZone.MechanicalExhaust Then
            AddToOutput(sOutput, "VENT-MECH-EXH-NCM   = " & cZone.MechExhaustType, True)
            AddToOutput(sOutput, "Q-V-M-EXH           = " & ConvertNumberFormatToSBEM(Format(cZone.MechanicalExhaustValue, "0.###")), True)
            If cZone.ESFPUseDefault = True Then
                AddToOutput(sOutput, "VENT-SFP-EXH        = " & ConvertNumberFormatToSBEM(cZone.ESFPDefault), True)
            Else
                AddToOutput(sOutput, "VENT-SFP-EXH        = " & ConvertNumberFormatToSBEM(cZone.ESFPManual), True)
            End If
        End If
        AddToOutput(sOutput, "DESTRAT-FAN         = " & GetYesNo(cZone.DestratificationFansInZone), True)
        ' The supply fan power uses the default or the manual value. Unlike the exhaust flow, it
        ' is passed without a Format mask.
        If cZone.SSFPUseDefault = True Then
            AddToOutput(sOutput, "VENT-SFP            = " & ConvertNumberFormatToSBEM(cZone.SSFPDefault), True)
        Else
            AddToOutput(sOutput, "VENT-SFP            = " & ConvertNumberFormatToSBEM(cZone.SSFPManual), True)
        End If

        Dim bZoneSFP_TU_Available As Boolean

        ' SFP-TU is written only when the database reports it as available for this zone. Its
        ' value then takes the default or the user input.
        bZoneSFP_TU_Available = basDatabase.Get_Zone_SFP_TU_Available(cZone)
        If bZoneSFP_TU_Available = True Then
            If cZone.SFP_TU_UseDefault = True Then
                AddToOutput(sOutput, "SFP-TU = " & ConvertNumberFormatToSBEM(cZone.SFP_TU_Default), True)
            Else
                AddToOutput(sOutput, "SFP-TU = " & ConvertNumberFormatToSBEM(cZone.SFP_TU_UserInput), True)
            End If
        End If

        Dim fOutputAirPerm As Single

        fOutputAirPerm = 0
        ' The air permeability is either the project-wide value or the zone's manual figure,
        ' formatted to at most three decimals.
        If cZone.UseGlobalAirPerm = True Then
            fOutputAirPerm = basProjectVariables.GetAirpermeabilityGlobal
        Else
            fOutputAirPerm = cZone.AirPermeabilityManual
        End If

        AddToOutput(sOutput, "Q50-INF = " & ConvertNumberFormatToSBEM(Format(fOutputAirPerm, "0.###")), True)

        '1.8.0.21 changes the name of the heating plant and heating plant DHW
        AddToOutput(sOutput, "DHW-GENERATOR       = " & Chr(34) & cZone.DHWTypeName & Chr(34), True)

        AddToOutput(sOutput, "DHW-PIPE-LEN        = " & ConvertNumberFormatToSBEM(cZone.DHWPipeLength), True)

        ' LIGHT-CASE decides which extra lines follow. UNKNOWN always adds LIGHT-TYPE. CHOSEN adds
        ' lamp efficacy and output ratio, plus LIGHT-TYPE only if the analysis type allows it.
        ' DESIGN adds the actual wattage, with the same LIGHT-TYPE rule. Any other value adds
        ' nothing.
        AddToOutput(sOutput, "LIGHT-CASE          = " & cZone.LightCase, True)

        'ver 1.5.5 light-type & light-ballast-eff added for chosen
        If (cZone.LightCase = "UNKNOWN") Then
            AddToOutput(sOutput, "LIGHT-TYPE = " & cZone.LightType, True)

        ElseIf (cZone.LightCase = "CHOSEN") Then

            ' 1.8.1.4 light type for project analysis module exports "unknown" always, for DER_VER analysis exports chosen light type
            AddToOutput(sOutput, "LAMP-BALLAST-EFF    = " & ConvertNumberFormatToSBEM(cZone.LampBallastEFF), True)
            AddToOutput(sOutput, "LIGHT-OUTPUT-RATIO = " & ConvertNumberFormatToSBEM(cZone.LightOutputRatio), True)
            ' IsZoneLightTypeExported is checked against the current analysis type, so the same
            ' zone can export different lines depending on g_sTypeOfAnalysis.
            If IsZoneLightTypeExported(basProjectVariables.g_sTypeOfAnalysis) = True Then
                AddToOutput(sOutput, "LIGHT-TYPE = " & cZone.LightType, True)
            End If

        ElseIf (cZone.LightCase = "DESIGN") Then

            AddToOutput(sOutput, "LIGHT-ACT-WATT      = " & ConvertNumberFormatToSBEM(cZone.LightActWatt), True)
            If IsZoneLightTypeExported(basProjectVariables.g_sTypeOfAnalysis) = True Then

                AddToOutput(sOutput, "LIGHT-TYPE = " & cZone.LightType, True)
            End If
        End If

        ' The design illuminance is written only when the user has overridden the default.
        ' Otherwise the keyword is left out.
        If cZone.DesignIlluminanceUseDefault <> True Then
            AddToOutput(sOutput, "LIGHT-LUX-DESIGN    = " & ConvertNumberFormatToSBEM(cZone.DesignIlluminance), True)
        End If

        AddToOutput(sOutput, "LIGHT-CONTROL       = " & GetLightControl(cZone.LocalManualSwitching, cZone.Photoelectric), True)


        ' The daylight zoning lines are written only when automatic zoning is available for the
        ' zone. If automatic zoning is off, the manual area percentage is formatted with "0",
        ' which rounds to a whole number. For example, 37.6 becomes "38".
        If cZone.AutomaticDaylightZoningAvailable = True Then


            If cZone.AutomaticDaylightZoning = True Then
                AddToOutput(sOutput, "LIGHT-DL-AUT-ZONE   = YES", True)
            Else
                AddToOutput(sOutput, "LIGHT-DL-AUT-ZONE   = NO", True)
                AddToOutput(sOutput, "LIGHT-DL-AREA-PERC  = " & ConvertNumberFormatToSBEM(Format(cZone.AutomaticDaylightZoningNoAreaPercentage, "0")), True)
            End If


        End If


        'ver 1.5.5 light-occ-sens-t added
        AddToOutput(sOutput, "LIGHT-OCC-SENS-T    = " & cZone.OccupancySensingType, True)

        ' The parasitic power and photocell lines are needed when either photoelectric control or
        ' constant illuminance control is on. The default parasitic power depends on the
        ' photoelectric type and is written with up to four decimals.
        If cZone.Photoelectric Or cZone.ConstantIlluminanceControl Then
            If (cZone.UseParasiticDefault = True) Then
                AddToOutput(sOutput, "LIGHT-PARAS-PW      = " & ConvertNumberFormatToSBEM(Format(GetZoneLightParasPWDefaultValue(cZone.PhotoelectricType), "0.####")), True)
            Else
                AddToOutput(sOutput, "LIGHT-PARAS-PW      = " & ConvertNumberFormatToSBEM(Format(cZone.ParasiticPowerManual, "0.####")), True)
            End If

            'ver 1.5.1.1 changed LIGHT-PHOTO-TYPE from CONTINUOUS to DISCONTINUOUS Single-stepped / MULTI-stepped added
            AddToOutput(sOutput, "LIGHT-PHOTO-TYPE    = " & GetSwitchingOrDimmingType(cZone.Switching), True)

            AddToOutput(sOutput, "LIGHT-PH-BACK       = " & GetYesNo(cZone.DifferentSensor), True)
        End If

        ' The occupancy sensor parasitic power is written only when the sensing type is not
        ' "NONE". The "0.0000" mask always gives four decimals, so 0.3 becomes "0.3000".
        If cZone.OccupancySensingType <> "NONE" Then

            If (cZone.UseParasiticOccupancySensingDefault = True) Then
                AddToOutput(sOutput, "LIGHT-PARAS-PW-OCC  = " & ConvertNumberFormatToSBEM(Format(cZone.ParasiticPowerOccupancySensingDefault, "0.0000")), True)
            Else
                AddToOutput(sOutput, "LIGHT-PARAS-PW-OCC  = " & ConvertNumberFormatToSBEM(Format(cZone.ParasiticPowerOccupancySensingManual, "0.0000")), True)
            End If

        End If


        ' When the activity has no display lighting, both LIGHT-TIME-SWITCH and LIGHT-DISPLAY-EFF
        ' are still written, as GetYesNo(False), so the keywords are always present.
        ' LAMP-BALLAST-EFF-DL is written only when efficient lamps are selected, with at most two
        ' decimals.
        If basDatabase.GetActivityDisplayLightingAvailability(cZone.ZoneBuildingType, cZone.ZoneActivity) = True Then


            '1.5.4 Light switch option added
            AddToOutput(sOutput, "LIGHT-TIME-SWITCH = " & GetYesNo(cZone.TimeSwitching), True)

            AddToOutput(sOutput, "LIGHT-DISPLAY-EFF   = " & GetYesNo(cZone.EfficientLampsSelected), True)

            If cZone.EfficientLampsSelected = True Then
                AddToOutput(sOutput, "LAMP-BALLAST-EFF-DL = " & ConvertNumberFormatToSBEM(Format(cZone.EfficientLampsValue, "0.##")), True)
            End If

        Else
            AddToOutput(sOutput, "LIGHT-TIME-SWITCH = " & GetYesNo(False), True)
            AddToOutput(sOutput, "LIGHT-DISPLAY-EFF   = " & GetYesNo(False), True)

        End If

        ''''''''''''' Added in Version 1.0.0.5 '''''''''
        If cZone.AirExtractingLuminaires = True Then
            ' LIGHT-GAIN-F is written only for zones with air-extracting luminaires, and it always
            ' uses this fixed literal.
            AddToOutput(sOutput, "LIGHT-GAIN-F        = " & "-6666", True)
        End If

        ' GET THERMAL BRIDGE SETTINGS
        Dim cThermBridge As clsThermalBridge
        Dim saSBEMCriticalThermalBridges() As ThermalBridgeSBEMExportType
        cThermBridge = Nothing
        ' The zone uses either the project-wide thermal bridge settings or its own. Every
        ' following JNCT line reads from cThermBridge, so this choice must leave it set.
        If cZone.ThermalBridgeDefault = True Then
            cThermBridge = g_ThermalBridgeSettings
        Else
            cThermBridge = cZone.ThermalBridge
        End If

        ' The MC group writes the seven junction psi values first. Its accredited-detail list
        ' follows, under JNCT-ACCR-DETAIL-MC.
        AddToOutput(sOutput, "JNCT-ROOF-WALL-MC   = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionRoofWallMCpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-GRND-MC   = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallGrndMCpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-WALL-MC   = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallWallMCpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-FLR-MC    = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallFlrMCpsi), True)
        AddToOutput(sOutput, "JNCT-LINTEL-MC      = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionLintelMCpsi), True)
        AddToOutput(sOutput, "JNCT-SILL-MC        = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionSillMCpsi), True)
        AddToOutput(sOutput, "JNCT-JAMB-MC        = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionJambMCpsi), True)

        ' ReDim resets the array to a single element. This stops entries collected for the MC
        ' group from carrying into the group below. Each call passes one junction's user psi
        ' together with its checked flag.
        ReDim saSBEMCriticalThermalBridges(0)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionRoofWallMCUserpsi, cThermBridge.SBEMJunctionRoofWall_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallGrndMCUserpsi, cThermBridge.SBEMJunctionWallGrnd_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallWallMCUserpsi, cThermBridge.SBEMJunctionWallWall_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallFlrMCUserpsi, cThermBridge.SBEMJunctionWallFlr_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionLintelMCUserpsi, cThermBridge.SBEMJunctionLintel_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionSillMCUserpsi, cThermBridge.SBEMJunctionSill_MC_Checked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionJambMCUserpsi, cThermBridge.SBEMJunctionJamb_MC_Checked)
        OutputThermalBridgeAccDetails(sOutput, "JNCT-ACCR-DETAIL-MC", saSBEMCriticalThermalBridges)

        ' The second group mirrors the MC group, using the non-MC properties and the
        ' JNCT-ACCR-DETAIL keyword.
        AddToOutput(sOutput, "JNCT-ROOF-WALL      = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionRoofWallpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-GRND      = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallGrndpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-WALL      = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallWallpsi), True)
        AddToOutput(sOutput, "JNCT-WALL-FLR       = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionWallFlrpsi), True)
        AddToOutput(sOutput, "JNCT-LINTEL         = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionLintelpsi), True)
        AddToOutput(sOutput, "JNCT-SILL           = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionSillpsi), True)
        AddToOutput(sOutput, "JNCT-JAMB           = " & ConvertNumberFormatToSBEM(cThermBridge.SBEMJunctionJambpsi), True)

        ' The array is reset again so this list holds only the second group's seven junctions.
        ReDim saSBEMCriticalThermalBridges(0)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionRoofWallUserpsi, cThermBridge.SBEMJunctionRoofWallChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallGrndUserpsi, cThermBridge.SBEMJunctionWallGrndChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallWallUserpsi, cThermBridge.SBEMJunctionWallWallChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionWallFlrUserpsi, cThermBridge.SBEMJunctionWallFlrChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionLintelUserpsi, cThermBridge.SBEMJunctionLintelChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionSillUserpsi, cThermBridge.SBEMJunctionSillChecked)
        AddThermBridgeExport(saSBEMCriticalThermalBridges, cThermBridge.SBEMJunctionJambUserpsi, cThermBridge.SBEMJunctionJambChecked)
        OutputThermalBridgeAccDetails(sOutput, "JNCT-ACCR-DETAIL", saSBEMCriticalThermalBridges)


        ' SHELL-ASSUMED = YES is written only when the analysis type supports shell and core and
        ' the zone is marked as a fit-out area.
        If basConst.IsBuildingShellAndCoreAvailable(basProjectVariables.g_sTypeOfAnalysis) = True Then
            If cZone.ZoneShellAndCoreIsFitoutArea = True Then
                ' VERSION 1.5.7 LINE BELOW ADDED REPLACING EXTERNAL-WALLS BY SHELL-ASSUMED
                AddToOutput(sOutput, "SHELL-ASSUMED = " & "YES", True)
            End If

        End If

        'Ver v1.7.5 Changes to simplified TSC model
        'Add Zonal TSCs for iSBEM

        If cZone.ZoneTSCData.ZoneTSCs.Count > 0 Then

            ' 1.8.1.3 changes replacing TSCs by SCs
            Dim strSCString As String
            ' Solar collectors are written as two parallel brace lists in the same order: quoted
            ' output names in SC and zone percentages in SC-SUPPLY. For example, two collectors at
            ' 60 and 40 give SC = {"name1","name2"} and SC-SUPPLY = {60,40}. The block runs only
            ' when the zone has at least one collector.
            Dim strSCSupplyString As String
            Dim iCountSCs As Integer
            strSCString = "{"
            strSCSupplyString = "{"

            For iCountSCs = 0 To cZone.ZoneTSCData.ZoneTSCs.Count - 1

                Dim bAddComma As Boolean

                bAddComma = False
                ' A comma follows every item except the last. This avoids a trailing comma before
                ' the closing brace, so a single collector gives {"name"} and {100}.
                If iCountSCs < cZone.ZoneTSCData.ZoneTSCs.Count - 1 Then
                    bAddComma = True
                End If

                Dim cTSC As clsZoneTSC

                cTSC = cZone.ZoneTSCData.ZoneTSCs.Item(iCountSCs)

                strSCString = strSCString & Chr(34) & basGlobalSettings.TSCs.GetOutputTSCName(cTSC.TSCType) & Chr(34) & IIf(bAddComma = True, ",", "")
                strSCSupplyString = strSCSupplyString & ConvertNumberFormatToSBEM(cTSC.ZonePercentage) & IIf(bAddComma = True, ",", "")


            Next

            strSCString = strSCString & "}"
            strSCSupplyString = strSCSupplyString & "}"
            AddToOutput(sOutput, "SC-SYSTEM = YES", True)
            AddToOutput(sOutput, "SC = " & strSCString, True)
            AddToOutput(sOutput, "SC-SUPPLY = " & strSCSupplyString, True)

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '1.8.1.3 night cooling option added
        If cZone.NightCooling = True Then
            AddToOutput(sOutput, "NIGHT-COOLING = YES", True)
            AddToOutput(sOutput, "MAX-HOURS-NC = " & ConvertNumberFormatToSBEM(Format(cZone.NightCoolingMaxHours, "0.00")), True)
            AddToOutput(sOutput, "MAX-FLOW-NC = " & ConvertNumberFormatToSBEM(Format(cZone.NightCoolingMaxFlowRate, "0.00")), True)
            ' When NightCoolingSFPUseDefault is nonzero, the fan power is fixed at 2.5. Otherwise
            ' the user's value is used. The "0.00" mask gives "2.50" in the default case. The
            ' maximum hours and flow rate lines above use the same two-decimal mask.
            Dim fSFP As Single
            fSFP = 0
            If Not cZone.NightCoolingSFPUseDefault = 0 Then
                fSFP = 2.5
            Else
                fSFP = cZone.NightCoolingSFPUserInput
            End If
            AddToOutput(sOutput, "SFP-NC = " & ConvertNumberFormatToSBEM(Format(fSFP, "0.00")), True)
        Else
            ' Zones without night cooling still get an explicit NIGHT-COOLING = NO line.
            AddToOutput(sOutput, "NIGHT-COOLING = NO", True)
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        AddToOutput(sOutput, "CONSTANT-ILLUM = " & GetYesNo(cZone.ConstantIlluminanceControl), True)

        ' The section break ends the zone record, after the constant illuminance flag.
        AddSectionBreak(sOutput)


    End Sub
    ''' <summary>
    ''' Loops over the zone's surfaces and takes the face at the same index from Polyhedron.Faces.
    ''' This relies on surface i matching face i, and on there being at least as many faces as
    ''' surfaces. The zero-based index is passed down and becomes the 1-based surface number in
    ''' names.
    ''' </summary>
    Private Sub OutputAllSurfaceSettings(ByRef sOutput As StringBuilder, ByVal cZone As clsZone)

        Dim iCount As Integer

        For iCount = 0 To cZone.Surfaces.Count - 1
            Dim cFace As clsFace
            Dim cSurface As clsSurface

            cFace = cZone.Polyhedron.Faces.Item(iCount)
            cSurface = cZone.Surfaces.Item(iCount)

            OutputIndividualSurfaceSettings(sOutput, cZone, cFace, cSurface, iCount)
        Next iCount

    End Sub

    ''' <summary>
    ''' The orientation is worked out once per face and shared by the whole surface and all of its
    ''' parts. Names use 1-based numbers: in a zone "Office", iCount 2 and iPartCount 1 give
    ''' "Office_Surface_3_Part_2".
    ''' </summary>
    Private Sub OutputIndividualSurfaceSettings(ByRef sOutput As StringBuilder, ByVal cZone As clsZone, ByVal cFace As clsFace, ByVal cSurface As clsSurface, ByVal iCount As Integer)

        Dim fOrientationInDegrees As Single
        Dim sOrientationMapped As String
        Dim sSurfaceNamePart As String
        sSurfaceNamePart = ""

        fOrientationInDegrees = cFace.GetOrientationInDegrees

        sOrientationMapped = basGeometry.MapOrientationToOrientationSBEMString(fOrientationInDegrees)

        ' if surface has no parts defined just output surface 
        If cSurface.Parts.Count = 0 Then
            Dim fAreaInMetres As Single
            ' A surface without parts takes its area from the face geometry within the zone's
            ' polyhedron. It passes Nothing and -1 for the part, which tells OutputSurfaceSettings
            ' to read the surface's own data.
            fAreaInMetres = cFace.GetAreaInMetres(cZone.Polyhedron)
            sSurfaceNamePart = cZone.Name & "_Surface_" & Trim(iCount + 1)

            OutputSurfaceSettings(sOutput, cZone, cSurface, cFace, fAreaInMetres, sOrientationMapped, iCount, Nothing, -1, sSurfaceNamePart, cSurface.TSCOnSurface)


        Else
            Dim iPartCount As Integer
            For iPartCount = 0 To cSurface.Parts.Count - 1
                Dim cSurfacePart As clsSurfacePart
                cSurfacePart = cSurface.Parts.Item(iPartCount)


                Dim fPartAreaInMetres As Single
                ' Each part supplies its own area, and OutputSurfaceSettings is called once per
                ' part with that part's collar of data.
                fPartAreaInMetres = cSurfacePart.GetAreaInMetres()

                sSurfaceNamePart = cZone.Name & "_Surface_" & Trim(iCount + 1) & "_Part_" & Trim(iPartCount + 1)

                OutputSurfaceSettings(sOutput, cZone, cSurface, cFace, fPartAreaInMetres, sOrientationMapped, iCount, cSurfacePart, iPartCount, sSurfaceNamePart, cSurfacePart.TSCOnSurfaceForThisSurfacePart)

            Next



        End If

    End Sub

    ''' <summary>
    ''' Chooses the data source from pSurfacePart. When it is Nothing, openings, constructions,
    ''' thermal bridges, the solar collector and adjacency come from the surface; otherwise they
    ''' come from the part. The pTSCOnSurface parameter is not read; the collector comes from the
    ''' chosen source instead.
    ''' </summary>
    Private Sub OutputSurfaceSettings(ByRef sOutput As StringBuilder, ByVal cZone As clsZone, ByVal cSurface As clsSurface, ByVal cFace As clsFace, ByVal pSurfaceOrSurfacePartAreaInMetres As Single, ByVal sSurfaceOrientation As String, ByVal iSurfaceNumber As Integer, ByVal pSurfacePart As clsSurfacePart, ByVal pSurfacePartIndex As Integer, ByVal pSurfaceNamePart As String, ByVal pTSCOnSurface As clsTSCOnSurface)

        Dim cOpening As clsOpening
        Dim cAdjacency As clsAdjacencyList = Nothing
        Dim sExternalConstructionName As String
        Dim cZoneThermalBridgeSettings As System.Collections.ArrayList
        Dim sInternalConstructionName As String
        Dim bEnclosedSpace As Boolean
        Dim cOpeningArray As ArrayList
        Dim sThermalBridgeName As String

        sThermalBridgeName = ""
        cZoneThermalBridgeSettings = Nothing
        cOpeningArray = Nothing
        sExternalConstructionName = ""
        sInternalConstructionName = ""

        Dim cTSCOnSurface As clsTSCOnSurface
        cTSCOnSurface = Nothing

        'If surface part nothing output surface 
        If pSurfacePart Is Nothing Then


            cOpeningArray = cSurface.Openings
            sExternalConstructionName = cSurface.ExternalConstructionName
            sInternalConstructionName = cSurface.InternalConstructionName
            sThermalBridgeName = pSurfaceNamePart & "_Thermal_Bridge"
            cZoneThermalBridgeSettings = cSurface.ExtraThermalBridgeSettingsArraylist
            ' ver 1.3.2.2
            cTSCOnSurface = cSurface.TSCOnSurface
            ' cAdjacency is read without a null check below, so both branches must give an
            ' adjacency list.
            cAdjacency = cSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra


        Else
            'otherwise output surface part
            cOpeningArray = pSurfacePart.OpeningsForThisSurfacePart
            sExternalConstructionName = pSurfacePart.ExternalConstructionName
            sInternalConstructionName = pSurfacePart.InternalConstructionName
            sThermalBridgeName = pSurfaceNamePart & "_Thermal_Bridge"
            cZoneThermalBridgeSettings = pSurfacePart.ExtraThermalBridgeSettingsArraylistForThisSurfacePart
            cTSCOnSurface = pSurfacePart.TSCOnSurfaceForThisSurfacePart
            cAdjacency = pSurfacePart.AdjacenciesForThisSurfacePart
        End If

        ' bEnclosedSpace stays False through this method and is passed unchanged to every output
        ' call. The exterior record, its doors and windows and the wall thermal bridges are
        ' written only when the exterior adjacency area exceeds 0.01.
        bEnclosedSpace = False

        'VER 1.3.1.3 LOGIC CHANGED FOR AREAS
        If cAdjacency.ExternalAdjacencyAreaInMetres > 0.01F Then

            ' 1.6.0.5 Output surface for calculations
            OutputIndividualSurface(sOutput, cZone, cFace, iSurfaceNumber, basGlobal.EXTERIOR_ADJACENCY, sExternalConstructionName, cAdjacency.ExternalAdjacencyAreaInMetres, sSurfaceOrientation, False, bEnclosedSpace, pSurfaceNamePart, cTSCOnSurface, cAdjacency.PerimeterLengthExterior.ValueForCalcNoUpdate, cSurface)
            ' Doors and windows are numbered separately, each starting at 1. For example, openings
            ' ordered window, door, window are named Window_1, Door_1 and Window_2. Each thermal
            ' bridge name is built from the same counter value before it is incremented.
            Dim ectr As Integer
            Dim wctr As Integer
            Dim i As Integer
            ectr = 1
            wctr = 1

            For i = 0 To cOpeningArray.Count - 1
                cOpening = cOpeningArray(i)
                ' Any opening type other than Door is exported as a window.
                If cOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    OutputDoorSettings(sOutput, cZone, cOpening, iSurfaceNumber, ectr, pSurfaceNamePart)
                    OutputExtraThermalBridgeSettings(sOutput, pSurfaceNamePart & "_Door_" & CType(ectr, String) & "_Thermal_Bridge", "DOOR-TM-BRIDGE", cOpening.ExtraThermalBridgeSettingsArraylist)
                    ectr = ectr + 1
                Else
                    OutputWindowSettings(sOutput, cZone, cOpening, iSurfaceNumber, wctr, cSurface, bEnclosedSpace, pSurfaceNamePart)
                    OutputExtraThermalBridgeSettings(sOutput, pSurfaceNamePart & "_Window_" & CType(wctr, String) & "_Thermal_Bridge", "WINDOW-TM-BRIDGE", cOpening.ExtraThermalBridgeSettingsArraylist)
                    wctr = wctr + 1
                End If
                ' DoEvents lets the Windows Forms message loop handle pending events between
                ' openings while the export runs.
                System.Windows.Forms.Application.DoEvents()

            Next
            ' The surface's own wall thermal bridges are written after all of its openings.
            OutputExtraThermalBridgeSettings(sOutput, sThermalBridgeName, "WALL-TM-BRIDGE", cZoneThermalBridgeSettings)
        End If


        ' The other four adjacency kinds are always passed to OutputIndividualSurface, each with
        ' its own area and perimeter. Strongly ventilated and underground use the external
        ' construction with False. Unheated and conditioned adjoining spaces use the internal
        ' construction with True. Only the exterior call passes the solar collector; these four
        ' pass Nothing.
        OutputIndividualSurface(sOutput, cZone, cFace, iSurfaceNumber, "Strongly ventilated spaces", sExternalConstructionName, cAdjacency.StronglyVentilatedAdjacencyAreaInMetres, sSurfaceOrientation, False, bEnclosedSpace, pSurfaceNamePart, Nothing, cAdjacency.PerimeterLengthStronglyVentilated.ValueForCalcNoUpdate, cSurface)
        OutputIndividualSurface(sOutput, cZone, cFace, iSurfaceNumber, "Unheated adjoining space", sInternalConstructionName, cAdjacency.UnheatedAdjacencyAreaInMetres, sSurfaceOrientation, True, bEnclosedSpace, pSurfaceNamePart, Nothing, cAdjacency.PerimeterLengthUnheated.ValueForCalcNoUpdate, cSurface)
        OutputIndividualSurface(sOutput, cZone, cFace, iSurfaceNumber, "Conditioned adjoining space", sInternalConstructionName, cAdjacency.ConditionedAdjacencyAreaInMetres, sSurfaceOrientation, True, bEnclosedSpace, pSurfaceNamePart, Nothing, cAdjacency.PerimeterLengthConditioned.ValueForCalcNoUpdate, cSurface)
        OutputIndividualSurface(sOutput, cZone, cFace, iSurfaceNumber, "Underground", sExternalConstructionName, cAdjacency.UndergroundAdjacencyAreaInMetres, sSurfaceOrientation, False, bEnclosedSpace, pSurfaceNamePart, Nothing, cAdjacency.PerimeterLengthUnderground.ValueForCalcNoUpdate, cSurface)


    End Sub

End Module
