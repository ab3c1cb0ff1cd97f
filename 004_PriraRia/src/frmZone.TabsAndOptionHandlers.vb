' Event handlers and helpers for the zone dialog that enable or disable lighting,
' occupancy-sensing and ventilation controls as the user changes options. Most ventilation option
' buttons, and the night cooling checkbox, send control to SetZonalTypeAndVentilationAvailability.
' The design illuminance pair sends control to UpdateLightingDesignState. All of these do nothing
' while IsInPopulateSettingsFromClass is not zero, so loading the form from the zone object does
' not re-run them for each control it sets. The occupancy-sensing controls share
' UpdateOccupancySensing. Two handlers catch any exception and show it with ReportError instead of
' letting it leave the event.
Partial Public Class frmZone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives the dialog's tab pages their indexes, from 0 to 11. TAB_GENERAL_SELECTED and
    ''' FactorsFromSurface are aliases with the same value as Tab_1_FabricPerformance, so they
    ''' select the same page.
    ''' </summary>
    Public Enum eZoneSettingsTab
        Tab_0_SurfaceSameSpace = 0
        Tab_1_FabricPerformance = 1
        Tab_2_HVACSettings = 2
        Tab_3_DHWSettings = 3
        Tab_4_VentilationSettings = 4
        Tab_5_ExhaustSettings = 5
        Tab_6_LightingInformation = 6
        Tab_7_LightingControls = 7
        Tab_8_ThermalBridgeMCCladding = 8
        Tab_9_ThermalBridgeNonMCCladding = 9
        Tab_Transpired_Solar_Collector = 10
        Tab_TU_Heat_Recovery = 11
        ' The dialog's first page (fabric performance) is the general one, also for the zone's
        ' surface factors.
        TAB_GENERAL_SELECTED = Tab_1_FabricPerformance
        FactorsFromSurface = Tab_1_FabricPerformance
    End Enum

    ''' <param name="sZoneBuildingType">This is the Zone building type as selected by user from cboBuildingType.Text</param>
    ''' <param name="sZoneActivityType">This is the Zone activity Type as selected by the user from cboZoneActivity</param>
    Private Sub SetTimeSwitchingAvailability(ByVal sZoneBuildingType As String, ByVal sZoneActivityType As String)

        ' Starts as False, and it stays False when either text is empty. A building type with an
        ' empty activity disables all five controls without calling the lookup.
        Dim bEnableTimeSwitchingAvailability As Boolean

        If (sZoneBuildingType = "") Or (sZoneActivityType = "") Then
            bEnableTimeSwitchingAvailability = False
        Else
            bEnableTimeSwitchingAvailability = GetActivityDisplayLightingAvailability(sZoneBuildingType, sZoneActivityType)
        End If

        optTimeSwitchingYes.Enabled = bEnableTimeSwitchingAvailability
        optTimeSwitchingNo.Enabled = bEnableTimeSwitchingAvailability
        chkEfficientLamps.Enabled = bEnableTimeSwitchingAvailability
        ' The lamp value and its unit need both availability and a ticked checkbox. If the zone is
        ' available but chkEfficientLamps is unticked, the checkbox is enabled and the numeric box
        ' is disabled. Disabling does not clear the tick.
        nudEfficientLamps.Enabled = bEnableTimeSwitchingAvailability And chkEfficientLamps.Checked
        lblEfficientLampsUnit.Enabled = bEnableTimeSwitchingAvailability And chkEfficientLamps.Checked
    End Sub

    Private Sub chkIsZonePlaceholder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsZonePlaceholder.CheckedChanged
        Try
            ' Re-runs the whole control setup, because the placeholder flag can change which
            ' controls apply.
            SetControls()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub cboPhotoelectricType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPhotoelectricType.SelectedIndexChanged
        Try
            SetParasiticDefault()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub SetParasiticDefault()
        'set up parasitic default value
        If cboPhotoelectricType.Text = "Stand alone sensors" Then
            lblParasiticPowerDefault.Text = Format(0.3F, "0.0000")
        Else
            lblParasiticPowerDefault.Text = Format(0.57F, "0.0000")
        End If
    End Sub

    Private Sub cboHeatRecovery_SelectedIndexChanged( _
     ByVal sender As Object, _
     ByVal e As System.EventArgs) _
     Handles cboHeatRecovery.SelectedIndexChanged

        ' The default label shows the seasonal efficiency looked up for the selected heat recovery
        ' text, to two decimals. Unlike the option handlers below, this handler has no population
        ' guard, so it also runs while the form is being filled.
        lblHeatRecoverySEFF_Default.Text = Format(FetchVentilationSeasonalEfficiencyCombo _
                                                  (cboHeatRecovery.Text), "0.00")
        SetZonalTypeAndVentilationAvailability()
    End Sub

    Private Sub optAutomaticDaylightZoningNO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAutomaticDaylightZoningNO.CheckedChanged
        ' CheckedChanged fires both when this button becomes checked and when it becomes
        ' unchecked, so a change in either direction reaches UpdateAutomaticDaylightZoning.
        UpdateAutomaticDaylightZoning()
    End Sub

    Private Sub chkOverrideZoneVolume_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverrideZoneVolume.CheckedChanged

        If chkOverrideZoneVolume.Checked Then

            nudZoneVolume.Enabled = True
        Else
            ' Unticking the override puts back the zone's computed volume before locking the box.
            ' NumericUpDown.Value throws ArgumentOutOfRangeException if that volume is outside the
            ' control's Minimum or Maximum.
            nudZoneVolume.Value = m_cZone.GetVolumeInMetres
            nudZoneVolume.Enabled = False
        End If
    End Sub

    Private Sub UpdateOccupancySensing()
        Dim bUseOccSensing As Boolean

        ' Only the exact text "NONE" turns sensing off. An empty selection counts as sensing in
        ' use.
        bUseOccSensing = cboOccupancySensingType.Text <> "NONE"

        optUseParasiticOccupancySensingDefault.Enabled = bUseOccSensing
        optUseParasiticOccupancySensingManual.Enabled = bUseOccSensing
        ' Within the default/manual pair, only the controls for the selected option are enabled.
        ' The default label goes with the default button, and the numeric box with the manual
        ' button.
        lblParasiticPowerOccupancySensingDefault.Enabled = bUseOccSensing And optUseParasiticOccupancySensingDefault.Checked
        lblParasiticPowerOccupancySensingDefaultUnit.Enabled = bUseOccSensing And optUseParasiticOccupancySensingDefault.Checked
        nudParasiticPowerOccupancySensing.Enabled = bUseOccSensing And optUseParasiticOccupancySensingManual.Checked
        lblParasiticPowerOccupancySensingUnit.Enabled = bUseOccSensing And optUseParasiticOccupancySensingManual.Checked
    End Sub

    Private Sub cboOccupancySensingType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOccupancySensingType.SelectedIndexChanged
        ' The sensing type combo and both parasitic option buttons share this one routine, so the
        ' enabled states always come from the current values of all three.
        Call UpdateOccupancySensing()
    End Sub

    Private Sub optUseParasiticOccupancySensingDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseParasiticOccupancySensingDefault.CheckedChanged
        Call UpdateOccupancySensing()
    End Sub

    Private Sub optUseParasiticOccupancySensingManual_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseParasiticOccupancySensingManual.CheckedChanged
        Call UpdateOccupancySensing()
    End Sub

    Private Sub optVentilationHEPAFiltersUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVentilationHEPAFiltersUseDefault.CheckedChanged
        ' Each default/manual pair raises CheckedChanged on both buttons when the choice switches.
        ' One user click therefore runs SetZonalTypeAndVentilationAvailability twice, once for
        ' each button.
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optVentilationHepaFiltersUseUserValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVentilationHepaFiltersUseUserValue.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optSSFPUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSSFPUseDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optSSFPEnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSSFPEnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optHeatRecoverySEFF_UseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHeatRecoverySEFF_UseDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optHeatRecoverySEFF_EnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHeatRecoverySEFF_EnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optESFPUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optESFPUseDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optESFPEnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optESFPEnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optSFP_TU_UseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSFP_TU_UseDefault.CheckedChanged
        ' The terminal unit SFP pair follows the same guard as the other ventilation option pairs.
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optSFP_TU_EnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSFP_TU_EnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub chkNightCooling_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNightCooling.CheckedChanged
        ' The night cooling checkbox uses the same guard, because its state also affects the
        ' availability of the night cooling SFP options below.
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optNightCoolingSFPUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNightCoolingSFPUseDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optNightCoolingSFPEnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNightCoolingSFPEnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            SetZonalTypeAndVentilationAvailability()
        End If
    End Sub

    Private Sub optDesignIlluminanceUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDesignIlluminanceUseDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            ' Passes the current building type and activity text, so the default illuminance
            ' reflects whatever the combos show at the moment of the switch.
            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)
        End If
    End Sub

    Private Sub optDesignIlluminanceEnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDesignIlluminanceEnterManually.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)
        End If
    End Sub

End Class
