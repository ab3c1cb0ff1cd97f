Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

#Region "Directly Bound Fields"

#Region "Other Bindings"
#Region "AirPermeabilityGlobal"
    ''' <summary>
    ''' Both option buttons are re-enabled on every call, so each label, spinner and unit follows
    ''' only its own option's Checked state. For example, with the manual option checked, the manual
    ''' spinner and its unit are enabled and the default value labels are greyed out.
    ''' </summary>
    Private Sub UpdateAirPermeability()
        optAirPermeabilityGlobalUseDefault.Enabled = True
        optAirPermeabilityGlobalUseManual.Enabled = True

        lblAirPermeabilityGlobalDefault.Enabled = optAirPermeabilityGlobalUseDefault.Enabled And optAirPermeabilityGlobalUseDefault.Checked
        lblAirPermeabilityGlobalDefaultUnit.Enabled = optAirPermeabilityGlobalUseDefault.Enabled And optAirPermeabilityGlobalUseDefault.Checked
        nudAirPermeabilityGlobalManual.Enabled = optAirPermeabilityGlobalUseManual.Enabled And optAirPermeabilityGlobalUseManual.Checked
        lblAirPermeabilityGlobalManualUnit.Enabled = optAirPermeabilityGlobalUseManual.Enabled And optAirPermeabilityGlobalUseManual.Checked
    End Sub
    ''' <summary>
    ''' Both option handlers share one routine. A RadioButton raises CheckedChanged both when it
    ''' gains and when it loses the check, so one click can run the routine twice; this gives the
    ''' same result each time because the routine reads only the current control values.
    ''' </summary>
    Private Sub optAirPermeabilityGlobalUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAirPermeabilityGlobalUseDefault.CheckedChanged
        UpdateAirPermeability()
    End Sub
    Private Sub optAirPermeabilityGlobalUseManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAirPermeabilityGlobalUseManual.CheckedChanged
        UpdateAirPermeability()
    End Sub
#End Region

#Region "Airconditioning Inspection"
    ''' <summary>
    ''' Derives four flags from the analysis type, the installed box, the output-unknown box and the
    ''' rated output, then enables controls in a cascade. Every control needs IsApplicable, the
    ''' output and inspection controls also need the installed box, and the rated-output and
    ''' estimated controls are mutually exclusive on the output-unknown box.
    ''' </summary>
    Private Sub UpdateAirCondition()
        ' Paired with ResumeLayout at the end, so all the visibility and Top changes below are
        ' applied in one layout pass instead of one per change.
        TabPageAirConditioningInspection.SuspendLayout()
        Dim TopAfter As Integer
        Dim IsApplicable As Boolean
        Dim IsBuildingInstalled As Boolean
        Dim IsInspectionRelevant As Boolean
        Dim IsTotalEffectiveKnown As Boolean
        Dim TotalEffectiveKnown As Single
        Dim Diff As Integer

        IsApplicable = IsAirConditionAvailable(cboTypeOfAnalysis.Text)
        IsBuildingInstalled = chkAirConditionInstalled.Checked
        ' The flag is True when the "output unknown" box is checked. True therefore selects the
        ' estimated panel and combo, and False selects the rated-output spinner.
        IsTotalEffectiveKnown = chkAirConditionActualOutputUnknown.Checked
        TotalEffectiveKnown = SafeCSng(nudAirConditionTotalEffectiveRatedOutput.Text, False)

        IsInspectionRelevant = False
        IsInspectionRelevant = IsAirConditionInspectionRelevant(IsTotalEffectiveKnown, ctlcboAirConditionEstimated.Text, TotalEffectiveKnown)

        lblAirConditionDoesTheBuildingHave.Enabled = IsApplicable
        chkAirConditionInstalled.Enabled = IsApplicable

        lblAirConditionWhatIsTotal.Enabled = IsApplicable And IsBuildingInstalled
        chkAirConditionActualOutputUnknown.Enabled = IsApplicable And IsBuildingInstalled

        pnlAirConditionTotalEffective.Enabled = IsApplicable And IsBuildingInstalled
        lblAirConditionTotalEffectiveRatedOutput.Enabled = IsApplicable And IsBuildingInstalled And (Not IsTotalEffectiveKnown)
        nudAirConditionTotalEffectiveRatedOutput.Enabled = IsApplicable And IsBuildingInstalled And (Not IsTotalEffectiveKnown)
        lblAirConditionTotalEffectiveRatedOutputUnit.Enabled = IsApplicable And IsBuildingInstalled And (Not IsTotalEffectiveKnown)
        lblAirConditionTotalEffectiveNote.Enabled = IsApplicable And IsBuildingInstalled And (Not IsTotalEffectiveKnown)

        pnlAirConditionEstimated.Enabled = IsApplicable And IsBuildingInstalled And IsTotalEffectiveKnown
        lblAirConditionEstimated.Enabled = IsApplicable And IsBuildingInstalled And IsTotalEffectiveKnown
        ctlcboAirConditionEstimated.Enabled = IsApplicable And IsBuildingInstalled And IsTotalEffectiveKnown
        lblAirConditionEstimatedNote.Enabled = IsApplicable And IsBuildingInstalled And IsTotalEffectiveKnown

        ' These Visible settings are assigned again, to the same values, in the positioning block
        ' below, where the panel or label is also moved.
        pnlAirConditionInspection.Visible = IsInspectionRelevant
        pnlAirConditionInspection.Enabled = IsApplicable And IsBuildingInstalled
        lblAirConditionInspection.Enabled = IsApplicable And IsBuildingInstalled
        ctlcboAirConditionInspection.Enabled = IsApplicable And IsBuildingInstalled

        lblAirConditionRegularyInspection.Visible = Not IsInspectionRelevant
        lblAirConditionRegularyInspection.Enabled = IsApplicable And IsBuildingInstalled

        ' Diff is the vertical gap in pixels left between stacked controls.
        Diff = 4

        ' Worked example: if the check box has Top 40 and Height 17, TopAfter is 61. With the
        ' output-unknown box checked and an estimated panel height of 80, that panel goes to 61
        ' and TopAfter becomes 145. The inspection panel or the regular-inspection label is then
        ' placed at 145.
        TopAfter = chkAirConditionActualOutputUnknown.Top + chkAirConditionActualOutputUnknown.Height + Diff

        ' Only one of the two output panels is shown, and it always sits directly below the check
        ' box, so the inspection element below does not leave a gap for the hidden panel.
        If IsTotalEffectiveKnown = True Then
            pnlAirConditionEstimated.Visible = True
            pnlAirConditionTotalEffective.Visible = False
            pnlAirConditionEstimated.Top = TopAfter
            TopAfter = TopAfter + pnlAirConditionEstimated.Height + Diff
        Else
            pnlAirConditionEstimated.Visible = False
            pnlAirConditionTotalEffective.Visible = True
            pnlAirConditionTotalEffective.Top = TopAfter
            TopAfter = TopAfter + pnlAirConditionTotalEffective.Height + Diff
        End If

        If IsInspectionRelevant = True Then
            pnlAirConditionInspection.Visible = True
            lblAirConditionRegularyInspection.Visible = False
            pnlAirConditionInspection.Top = TopAfter
            ' Both branches advance by a fixed 90 regardless of the actual control height.
            ' TopAfter is not read after this block.
            TopAfter = TopAfter + 90 + Diff
        Else
            pnlAirConditionInspection.Visible = False
            lblAirConditionRegularyInspection.Visible = True
            lblAirConditionRegularyInspection.Top = TopAfter
            TopAfter = TopAfter + 90 + Diff
        End If

        ' The note texts are reassigned on every call, so whatever text the designer holds is
        ' replaced once the routine first runs.
        lblAirConditionTotalEffectiveNote.Text = "Note:" & vbCrLf & "One or more air-conditioning units within a building controlled by a single person are considered as a single air-conditioning system for the purposes of the regulations."
        lblAirConditionEstimatedNote.Text = "Note:" & vbCrLf & "A good rule of thumb if this information cannot be found out through site investigation is:" & vbCrLf & "   General office area of 200m² is likely to require 12 kW of cooling capacity" & vbCrLf & "   General office area of 2000m² is likely to require 250 kW of cooling capacity"

        TabPageAirConditioningInspection.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Every input on the air-conditioning tab funnels into UpdateAirCondition, so the enabled
    ''' states, visibility and positions reflect the latest values after any change.
    ''' </summary>
    Private Sub chkAirConditionInstalled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAirConditionInstalled.CheckedChanged
        UpdateAirCondition()
    End Sub
    Private Sub chkAirConditionActualOutputUnknown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAirConditionActualOutputUnknown.CheckedChanged
        UpdateAirCondition()
    End Sub
    ''' <summary>
    ''' The rated output is passed to IsAirConditionInspectionRelevant, so changing the spinner can
    ''' switch between the inspection panel and the regular-inspection label.
    ''' </summary>
    Private Sub nudAirConditionTotalEffectiveRatedOutput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAirConditionTotalEffectiveRatedOutput.ValueChanged
        UpdateAirCondition()
    End Sub
    Private Sub ctlcboAirConditionEstimated_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlcboAirConditionEstimated.SelectedIndexChanged
        UpdateAirCondition()
    End Sub
    Private Sub ctlcboAirConditionInspection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlcboAirConditionInspection.SelectedIndexChanged
        UpdateAirCondition()
    End Sub
#End Region

#Region "DHConversionPrim"
    ''' <summary>
    ''' A single option decides the whole group. The default labels are enabled exactly when the
    ''' manual option is not checked, and the manual spinner and unit exactly when it is, so the two
    ''' sets are never enabled together.
    ''' </summary>
    Private Sub UpdateDHConversionPrim()
        lblDHConversionPrimDefault.Enabled = Not optDHConversionPrimManual.Checked
        lblDHConversionPrimDefaultUnit.Enabled = Not optDHConversionPrimManual.Checked

        nudDHConversionPrimManual.Enabled = optDHConversionPrimManual.Checked
        lblDHConversionPrimManualUnit.Enabled = optDHConversionPrimManual.Checked
    End Sub
    ''' <summary>
    ''' Only the manual option is handled. Selecting the other option unchecks this one, which
    ''' raises this event, so one handler covers both directions.
    ''' </summary>
    Private Sub optDHConversionPrimManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDHConversionPrimManual.CheckedChanged
        UpdateDHConversionPrim()
    End Sub
#End Region

#End Region

#Region "Part I - Initial Information"
    Private Sub cboCRelPartDisc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCRelPartDisc.SelectedIndexChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub cboTransactionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTransactionType.SelectedIndexChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub chkSpecConsModPortBuildingModularPortable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecConsModPortBuildingModularPortable.CheckedChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub optSpecConsModPortLessThan2years_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpecConsModPortLessThan2years.CheckedChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub optSpecConsModPortMoreThan2Years_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpecConsModPortMoreThan2Years.CheckedChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub chkSpecConsModPortMoreThan70Percent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecConsModPortMoreThan70Percent.CheckedChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub chkSpecConsModPortTERBERNotAvailableBeforeOct2010_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecConsModPortTERBERNotAvailableBeforeOct2010.CheckedChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
    Private Sub cboSpecConsModPortDateOfManufacture_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSpecConsModPortDateOfManufacture.SelectedIndexChanged
        If InTransfer.IsZero Then SetControlStates()
    End Sub
#End Region

#Region "EPCRecast"
    ''' <summary>
    ''' All six recast check boxes share one routine, so checking or unchecking any of them
    ''' re-evaluates the whole group.
    ''' </summary>
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_0.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_1.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_2.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_3.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_4.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub
    Private Sub chkEPCRecast_ALT_SYS_CONSIDER_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEPCRecast_ALT_SYS_CONSIDER_5.CheckedChanged
        SetControlStatesEPCRecast()
    End Sub

    ''' <summary>
    ''' Box 0 acts as a master switch: boxes 1 to 5 are enabled only while box 0 is checked.
    ''' Disabling them does not change their Checked values, so earlier ticks remain set and
    ''' reappear when box 0 is checked again.
    ''' </summary>
    Private Sub SetControlStatesEPCRecast()
        chkEPCRecast_ALT_SYS_CONSIDER_0.Enabled = True
        chkEPCRecast_ALT_SYS_CONSIDER_1.Enabled = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
        chkEPCRecast_ALT_SYS_CONSIDER_2.Enabled = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
        chkEPCRecast_ALT_SYS_CONSIDER_3.Enabled = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
        chkEPCRecast_ALT_SYS_CONSIDER_4.Enabled = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
        chkEPCRecast_ALT_SYS_CONSIDER_5.Enabled = chkEPCRecast_ALT_SYS_CONSIDER_0.Checked
    End Sub
#End Region

#End Region

End Class
