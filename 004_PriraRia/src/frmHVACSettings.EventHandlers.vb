' Event handlers and helpers that keep the HVAC settings form consistent as the user picks an HVAC
' type, heat source, chiller, ECAs, heat recovery and system adjustments. Each selection handler
' suspends layout and calls UpdateHeatingDependencies with flags for only the downstream combos
' that depend on the changed one. UpdateHeatingDependencies repopulates those combos from
' basDatabase in dependency order and toggles the controls that follow from them. The "Get
' Default" buttons look up defaults into labels and then select the matching "use default" option,
' and changing an input clears labels whose defaults it affects. RefreshSystemAdjustmentLabels
' recomputes the leakage and SFP figures shown on the cooling, heating and auxiliary-energy tabs.
Partial Friend Class frmHVACSettings
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

#Region "Event Handlers"

    ''' <summary>
    ''' Runs when the HVAC type changes. Every other dependent list on the form is filtered by the
    ''' HVAC type, so the chiller and cooling-ECA lists are emptied here. Only the heat source combo
    ''' is repopulated directly. If that changes the heat source selection,
    ''' cboHeatSource_SelectedIndexChanged cascades the rest.
    ''' </summary>
    Private Sub cboHVACType_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cboHVACType.SelectedIndexChanged
        Try
            ' Layout is resumed in the Finally block, so the form is not left suspended when a
            ' step throws.
            Me.SuspendLayout()

            ' Passing only the first flag repopulates the heat source combo for the new HVAC type.
            ' It also refreshes notes, CHP, mixed mode and radiant availability.
            UpdateHeatingDependencies(True)

            ' The chiller type, chiller kW and cooling ECA lists belong to the previous HVAC type.
            ' They are cleared so no stale choice survives into the new one.
            cboPackChillerType.Items.Clear()
            cboPackChillerkW.Items.Clear()
            cboCoolingECAs.Items.Clear()

            SetEnabledStateAndBackColorForHVACRequiredComboBox(cboPackChillerType)
            SetEnabledStateAndBackColorForHVACRequiredComboBox(cboPackChillerkW)
            SetEnabledStateAndBackColorForHVACRequiredComboBox(cboCoolingECAs)
            SetEnabledStateAndBackColorForHVACRequiredComboBox(cboCoolingFuelType)

            ' Repopulates the heat recovery list for the new type before system adjustment
            ' availability and labels are recomputed.
            SetVentilationAndCoolingAvailablity()
            SetSystemAdjustmentAvailability()

            ' Recomputes the leakage and SFP labels, because the SFP default and its availability
            ' both come from the HVAC type.
            RefreshSystemAdjustmentLabels()

        Catch ex As Exception
            ReportError(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the heat recovery combo for the current HVAC type and then re-evaluates the
    ''' ventilation and auxiliary-energy controls. The refill must come first, because those
    ''' controls depend on whether the list ended up empty.
    ''' </summary>
    Private Sub SetVentilationAndCoolingAvailablity()

        Dim sHVACType As String
        sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

        PopulateHVACHeatRecoveryCombo(cboHeatRecovery, sHVACType, True)

        SetVentilationAndCoolingControls()

    End Sub

    ''' <summary>
    ''' Enables the heat recovery controls only when the heat recovery list has entries. Enables the
    ''' auxiliary-energy controls only for the two forced-convection air heater types. Called after
    ''' the heat recovery list is refilled and whenever its selection changes.
    ''' </summary>
    Private Sub SetVentilationAndCoolingControls()

        Dim sHVACType As String
        sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

        ' if heat recovery type combo is empty then disable all heat recovery field, set value back to nothing so doesn't get validated. 
        If cboHeatRecovery.Items.Count = 0 Then
            chkHeatrecoveryVariableEfficiency.Enabled = False
            grpHeatRecoverySEFF.Enabled = False
            lblHeatRecovery.Enabled = False
            lblHeatRecoverySEFFDefault.Enabled = False
            optEnterManuallyHeatRecSEFF.Enabled = False
            optUseDefaultHeatRecSEFF.Enabled = False
            nudHeatRecSEFF.Enabled = False
            lblHeatRecoverySEFFDefault.Text = ""
            nudHeatRecSEFF.Value = 0D
        Else
            ' Variable efficiency only makes sense when some recovery device is selected, so the
            ' check box is disabled for the "No heat recovery" entry.
            If cboHeatRecovery.Text <> "No heat recovery" Then
                chkHeatrecoveryVariableEfficiency.Enabled = True
            Else
                chkHeatrecoveryVariableEfficiency.Enabled = False
            End If
            grpHeatRecoverySEFF.Enabled = True
            lblHeatRecovery.Enabled = True
            lblHeatRecoverySEFFDefault.Enabled = True
            optEnterManuallyHeatRecSEFF.Enabled = True
            optUseDefaultHeatRecSEFF.Enabled = True
            nudHeatRecSEFF.Enabled = True
        End If

        ' The HVAC type is compared as the stripped text from StripHVACTypeText, so these literals
        ' must match that form exactly. Any other type disables every auxiliary-energy control.
        If (sHVACType = "Flued forced-convection air heaters") Or _
            (sHVACType = "Unflued forced-convection air heaters") Then
            ' all AuxEnergy fields to be enabled
            grpAuxEnergy.Enabled = True
            optUseDefaultAuxEnergy.Enabled = True
            optEnterManuallyAuxEnergy.Enabled = True
            lblAuxEnergyDefault.Enabled = True
            btnAuxEnergyDefault.Enabled = True
            nudAuxEnergy.Enabled = True
        Else
            grpAuxEnergy.Enabled = False
            optUseDefaultAuxEnergy.Enabled = False
            optEnterManuallyAuxEnergy.Enabled = False
            lblAuxEnergyDefault.Enabled = False
            btnAuxEnergyDefault.Enabled = False
            nudAuxEnergy.Enabled = False
        End If
    End Sub

    ' Metering and target setting should be available only in a rating of an existing building.
    ' Thus for a regulation proposed building section (SBS2010) we ghost them.
    Private Sub Set_Metering_MandT_Availability()

        ' M&T is only enabled while metering is checked, so it is re-evaluated from
        ' chkMetering_CheckedChanged too.
        If g_sTypeOfAnalysis = "Scottish Building Regulations 2010" Then
            chkMetering.Enabled = False
            chkMandT.Enabled = False
        Else
            chkMetering.Enabled = True
            chkMandT.Enabled = chkMetering.Checked
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables the whole cooling tab, and with it every control on that tab.
    ''' </summary>
    Private Sub EnableCoolingSettings(ByVal bEnable As Boolean)
        tabCooling.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' A new heat source affects the fuel list, chiller type, heating ECAs and the 1998
    ''' requirement. The optional arguments select those flags positionally: fuel type, pack chiller
    ''' type, ECA, 1998.
    ''' </summary>
    Private Sub cboHeatSource_SelectedIndexChanged(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) _
       Handles cboHeatSource.SelectedIndexChanged
        Try
            Me.SuspendLayout()

            UpdateHeatingDependencies(, True, True, , True, True)
            ' SetControlsStateDH runs after the fuel list has been refiltered, and it also runs
            ' when the fuel type itself changes.
            SetControlsStateDH()

        Catch ex As Exception
            ReportError(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

#End Region 'Event Handlers

#Region "UpdateDependencies Methods"

    ''' <summary>
    ''' Refreshes everything that depends on the current HVAC type. It always resets cached default
    ''' labels, reloads the three note labels and sets CHP, mixed mode, variable speed pump and
    ''' radiant availability. Each flag then repopulates one dependent combo. The flags run in
    ''' dependency order: heat source before fuel type, chiller type before chiller kW and cooling
    ''' fuel type, and heating ECAs before the 1998 check. Each later step reads the Text of a combo
    ''' filled by an earlier step.
    ''' </summary>
    Private Sub UpdateHeatingDependencies(Optional ByVal bHeatSource As Boolean = False, _
                                          Optional ByVal bFuelType As Boolean = False, _
                                          Optional ByVal bPackChillerType As Boolean = False, _
                                          Optional ByVal bPackChillerKw As Boolean = False, _
                                          Optional ByVal bECA As Boolean = False, _
                                          Optional ByVal b1998 As Boolean = False, _
                                          Optional ByVal bCoolingFuelType As Boolean = False)
        Try
            Dim bCHPAvailable As Boolean
            Dim bMixedModeAllowed As Boolean
            Dim sNotes As String

            ' Reset any old values if anything changes
            lblHeatingSEDefault.Text = ""
            lblCOOL_GEN_SEER_Default.Text = ""
            lblCOOL_GEN_EER_Default.Text = ""
            lblRadiantEfficiencyDefault.Text = ""

            'Get the code for the current hvac type from the desc of the combo
            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            ' Ventilation and cooling notes get a "Note: " prefix when present. The system
            ' adjustment note is shown as returned. An empty lookup blanks the label.
            sNotes = basDatabase.Get_HVAC_Notes_HVAC_vent_text(sHVACType)
            If sNotes = "" Then
                lblVentilationNote.Text = ""
            Else
                lblVentilationNote.Text = "Note: " & sNotes
            End If
            sNotes = basDatabase.Get_HVAC_Notes_HVAC_cool_text(sHVACType)
            If sNotes = "" Then
                lblCoolingNote.Text = ""
            Else
                lblCoolingNote.Text = "Note: " & sNotes
            End If
            sNotes = basDatabase.Get_HVAC_Notes_HVAC_syst_adj(sHVACType)
            If sNotes = "" Then
                lblSystemAdjustmentsNote.Text = ""
            Else
                lblSystemAdjustmentsNote.Text = sNotes
            End If

            ' CHP
            bCHPAvailable = basDatabase.IsCHPAvailableForHVACType(sHVACType)
            chkUsesCHP.Enabled = bCHPAvailable
            ' A disabled check box is also unchecked, so an unavailable CHP or mixed mode option
            ' is never kept selected.
            If Not bCHPAvailable Then chkUsesCHP.Checked = False

            ' Mixed Mode
            bMixedModeAllowed = basDatabase.IsHVACMixedModeAllowed(sHVACType)
            chkMixedMode.Enabled = bMixedModeAllowed
            If Not bMixedModeAllowed Then chkMixedMode.Checked = False

            SetControlStatesVariableSpeedPump()

            If bHeatSource Then
                ' filter the heat source combo to be consistent with this HVAC type
                basDatabase.PopulateHVACHeatSourceCombo(cboHeatSource, sHVACType)
            End If

            If bFuelType Then
                ' filter the fuel-type combo to be consistent with this Heat Source
                basDatabase.PopulateHVACFuelTypeCombo(cboFuelType, cboHeatSource.Text)
            End If

            ' The dependent chiller, cooling ECA and default controls copy
            ' cboPackChillerType.Enabled as it stands after the populate call. An HVAC type with
            ' no packaged chiller therefore disables the whole cooling-default chain.
            If bPackChillerType Then
                basDatabase.PopulateHVACPackChillerTypeCombo(cboPackChillerType, sHVACType)
                SetEnabledStateAndBackColorForHVACRequiredControl(cboPackChillerkW, cboPackChillerType.Enabled)
                SetEnabledStateAndBackColorForHVACRequiredControl(cboCoolingECAs, cboPackChillerType.Enabled)
                btnCOOL_GEN_SEER_Get_Default.Enabled = cboPackChillerType.Enabled
                btnCOOL_GEN_EER_Get_Default.Enabled = cboPackChillerType.Enabled
                opt_COOL_GEN_SEER_Default.Enabled = cboPackChillerType.Enabled
                opt_COOL_GEN_SEER_Manually.Enabled = cboPackChillerType.Enabled
                opt_COOL_GEN_EER_Default.Enabled = cboPackChillerType.Enabled
                opt_COOL_GEN_EER_Manually.Enabled = cboPackChillerType.Enabled
            End If

            If bPackChillerKw Then
                basDatabase.PopulateHVACPackChillerkWCombo(cboPackChillerkW, cboPackChillerType.Text)
            End If

            If bCoolingFuelType Then
                basDatabase.PopulateHVACCoolingFuelTypeCombo(cboCoolingFuelType, cboPackChillerType.Text)
            End If

            If bECA Then
                basDatabase.PopulateHeatingECAListCombo(cboHeatingECAs, sHVACType, cboHeatSource.Text)
            End If

            ' GetIntermediate1998Value decides from the current selections whether the 1998 input
            ' applies. A nonzero result enables it through Refresh1998, and zero disables it.
            If b1998 Then
                Dim intRequired As Integer
                intRequired = GetIntermediate1998Value(sHVACType, cboHeatSource.Text, cboPackChillerType.Text, _
                                                                    cboPackChillerkW.Text, cboHeatingECAs.Text)
                Refresh1998(intRequired <> 0)
            End If

            SetRadiantEfficiencyAvailability(IsRadiantAvailable(sHVACType))

        Catch ex As Exception
            ' The error is rethrown with its message and the original as inner exception. The
            ' calling event handler reports it through ReportError.
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Radiant efficiency options, value and default button are switched together, so none of them
    ''' stays usable when the HVAC type has no radiant option.
    ''' </summary>
    Private Sub SetRadiantEfficiencyAvailability(ByVal bAvailable As Boolean)
        optUseDefaultRadiant.Enabled = bAvailable
        optEnterManuallyRadiant.Enabled = bAvailable
        nudRadiantEfficiency.Enabled = bAvailable
        btnGetRadiantEfficiencyDefault.Enabled = bAvailable
    End Sub

    ''' <summary>
    ''' Clears the cooling SEER and EER default labels. With the flag set, it refills the cooling
    ''' ECA list filtered by the stripped HVAC type, chiller type and chiller kW text, so those
    ''' combos must already hold their final values.
    ''' </summary>
    Private Sub UpdateCoolingDependencies(Optional ByVal bECA As Boolean = False)
        ' Reset any old values if anything changes
        lblCOOL_GEN_SEER_Default.Text = ""
        lblCOOL_GEN_EER_Default.Text = ""

        If bECA Then
            basDatabase.PopulateCoolingECAListCombo(cboCoolingECAs, _
                                                     basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling), _
                                                     cboPackChillerType.Text, _
                                                     cboPackChillerkW.Text)
        End If

    End Sub

    ''' <summary>
    ''' A new chiller type refilters the chiller kW list and the cooling fuel list. The positional
    ''' flags are bPackChillerKw and bCoolingFuelType.
    ''' </summary>
    Private Sub cboPackChillerType_SelectedIndexChanged(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) _
    Handles cboPackChillerType.SelectedIndexChanged
        Try
            Me.SuspendLayout()

            UpdateHeatingDependencies(, , , True, , , True)

            ' If the new chiller type offers no kW entries, no kW selection will follow to trigger
            ' cboPackChillerkW_SelectedIndexChanged. The cooling ECA list is therefore refreshed
            ' here, using an empty kW text.
            If cboPackChillerkW.Items.Count = 0 Then
                UpdateCoolingDependencies(True)
            End If

        Catch ex As Exception
            ReportError(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    Private Sub optEnterManuallyHeating_CheckedChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles optEnterManuallyHeating.CheckedChanged

        Try
            SetHeatingSEAvailability()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one of the manual value and the default label is enabled, depending on whether
    ''' manual entry is selected.
    ''' </summary>
    Private Sub SetHeatingSEAvailability()

        If optEnterManuallyHeating.Checked Then
            nudHeatSSEFF.Enabled = True
            lblHeatingSEDefault.Enabled = False

        Else
            nudHeatSSEFF.Enabled = False
            lblHeatingSEDefault.Enabled = True
        End If

    End Sub

#End Region 'UpdateDependencies Methods

#Region "Set Default Methods"

    ''' <summary>
    ''' Writes the database default into lblHeatingSEDefault. The Boolean arguments tell the lookup
    ''' which of the matching string criteria to use.
    ''' </summary>
    Private Sub SetDefaultHeatingSEValue(ByVal sHVACType As String, _
                                        ByVal sHeatSource As String, _
                                        ByVal bPackChillerType As Boolean, _
                                        ByVal bPackChillerKw As Boolean, _
                                        ByVal bECAs As Boolean, _
                                        ByVal bBoilerType As Boolean, _
                                        ByVal sPackChillerType As String, _
                                        ByVal sPackChillerKw As String, _
                                        ByVal sECAs As String, _
                                        ByVal sBoilerType As String)
        lblHeatingSEDefault.Text = GetDefaultHeatingSEValueFromDatabase(sHVACType, sHeatSource, bPackChillerType, bPackChillerKw, _
                                                                        bECAs, bBoilerType, sPackChillerType, sPackChillerKw, _
                                                                        sECAs, sBoilerType)
    End Sub

    ''' <summary>
    ''' Puts the seasonal cooling default from the database into its label. The flags say which of
    ''' the chiller type, kW and ECA strings apply to the lookup.
    ''' </summary>
    Private Sub Set_COOL_GEN_SEER_Default(ByVal sHVACType As String, _
                                 ByVal bPackChillerType As Boolean, _
                                 ByVal bPackChillerkW As Boolean, _
                                 ByVal bECAs As Boolean, _
                                 ByVal sPackChillerType As String, _
                                 ByVal sPackChillerKw As String, _
                                 ByVal sECAs As String)
        lblCOOL_GEN_SEER_Default.Text = Get_COOL_GEN_SEER_Default_From_Database(sHVACType, bPackChillerType, bPackChillerkW, _
                                                  bECAs, sPackChillerType, sPackChillerKw, sECAs)
    End Sub

    ''' <summary>
    ''' Same as the SEER setter, but fills the nominal EER default label.
    ''' </summary>
    Private Sub Set_COOL_GEN_EER_Default(ByVal sHVACType As String, _
                                 ByVal bPackChillerType As Boolean, _
                                 ByVal bPackChillerkW As Boolean, _
                                 ByVal bECAs As Boolean, _
                                 ByVal sPackChillerType As String, _
                                 ByVal sPackChillerKw As String, _
                                 ByVal sECAs As String)
        lblCOOL_GEN_EER_Default.Text = Get_COOL_GEN_EER_Default_From_Database(sHVACType, bPackChillerType, bPackChillerkW, _
                                                  bECAs, sPackChillerType, sPackChillerKw, sECAs)
    End Sub

#End Region 'Set Default Methods

#End Region 'Private Methods

#Region "Part Specific Event Handlers"

    ' These procs are required to filter the required inputs for 1998 regs

    Private Sub cboECAs_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cboHeatingECAs.SelectedIndexChanged
        Try
            Me.SuspendLayout()

            ' Only the 1998 requirement depends on the heating ECA choice, so only that flag is
            ' passed.
            UpdateHeatingDependencies(, , , , , True)

        Catch ex As Exception
            ReportError(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' A new chiller kW refilters the heating ECAs and the 1998 check. It then rebuilds the cooling
    ''' ECA list, which is filtered by kW as well.
    ''' </summary>
    Private Sub cboPackChillerkW_SelectedIndexChanged(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) _
      Handles cboPackChillerkW.SelectedIndexChanged
        Try
            Me.SuspendLayout()

            UpdateHeatingDependencies(, , , , True, True)
            UpdateCoolingDependencies(True)

        Catch ex As Exception
            ReportError(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the heating seasonal efficiency default and, on success, switches to "use default".
    ''' On failure the label is blanked, so a stale value is not used. The message hints that
    ''' cooling fields may be needed, because chiller type and kW feed the lookup.
    ''' </summary>
    Private Sub btnGetHeatingDefault_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles btnGetHeatingDefault.Click
        Try
            Dim i1998Value As Integer

            ' Encodes the 1998 input as a three-state value: 0 when chk1998 is disabled, 1 when
            ' enabled but unchecked, 2 when enabled and checked. For example, an enabled, ticked
            ' box passes 2.
            If chk1998.Enabled = True Then
                If chk1998.Checked Then
                    i1998Value = 2
                Else
                    i1998Value = 1
                End If
            Else
                i1998Value = 0
            End If
            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            SetIntermediateSetDefaultHeatingSEValue(sHVACType, _
                                        cboHeatSource.Text, _
                                        cboPackChillerType.Text, _
                                        cboPackChillerkW.Text, _
                                        cboHeatingECAs.Text, _
                                        i1998Value)
            ' Selecting the default option only after the lookup succeeds means a failed lookup
            ' leaves the user's previous choice untouched.
            optUseDefaultHeating.Checked = True

        Catch ex As Exception
            lblHeatingSEDefault.Text = ""
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Heating Default. Ensure all necessary fields are populated. Hint: You may need to fill in Cooling fields also." & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the seasonal cooling default from HVAC type, chiller type, kW and cooling ECA, then
    ''' selects the default option. On error it blanks the label and reports a message, with extra
    ''' detail when verbose errors are on.
    ''' </summary>
    Private Sub btnCOOL_GEN_SEER_Get_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnCOOL_GEN_SEER_Get_Default.Click
        Try
            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            Set_COOL_GEN_SEER_Default_Intermediate(sHVACType, cboPackChillerType.Text, cboPackChillerkW.Text, cboCoolingECAs.Text)
            opt_COOL_GEN_SEER_Default.Checked = True

        Catch ex As Exception
            lblCOOL_GEN_SEER_Default.Text = ""
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Cooling Seasonal Efficiency Default. Ensure all necessary fields are populated." & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try
    End Sub


    ''' <summary>
    ''' Works like the SEER button but for the nominal EER default, with its own label, option and
    ''' message.
    ''' </summary>
    Private Sub btnCOOL_GEN_EER_Get_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      btnCOOL_GEN_EER_Get_Default.Click
        Try
            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            Set_COOL_GEN_EER_Default_Intermediate(sHVACType, cboPackChillerType.Text, cboPackChillerkW.Text, cboCoolingECAs.Text)
            opt_COOL_GEN_EER_Default.Checked = True

        Catch ex As Exception
            lblCOOL_GEN_EER_Default.Text = ""
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Cooling Nominal Efficiency Default. Ensure all necessary fields are populated." & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try
    End Sub


    Private Sub chkMetering_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles chkMetering.CheckedChanged

        Try
            Set_Metering_MandT_Availability()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no HVAC type chosen, every system-adjustment group is disabled. Otherwise one database
    ''' flag for the stripped type enables or disables all four groups and the note together.
    ''' </summary>
    Private Sub SetSystemAdjustmentAvailability()
        If cboHVACType.Text = "" Then
            grpDuctwork.Enabled = False
            grpAHULeakage.Enabled = False
            grpSFP.Enabled = False
            grpAirLeakageSFP.Enabled = False
            lblSystemAdjustmentsNote.Enabled = False
        Else
            Dim bValue As Boolean

            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            bValue = basDatabase.Get_HVAC_Leakage_SP_Available(sHVACType)
            grpDuctwork.Enabled = bValue
            grpAHULeakage.Enabled = bValue
            grpSFP.Enabled = bValue
            grpAirLeakageSFP.Enabled = bValue
            lblSystemAdjustmentsNote.Enabled = bValue
        End If
    End Sub

    ''' <summary>
    ''' Each adjustment input is enabled only while its "enter a value" option is checked. This is
    ''' re-evaluated whenever either option of a pair changes.
    ''' </summary>
    Private Sub SetAdjustmentControls()
        cboDuctwork.Enabled = optDuctworkYesMeetsNextCEN.Checked
        cboAHU.Enabled = optAHUYesMeetsNextCEN.Checked
        nudSFPEnterManually.Enabled = optSFPEnterManually.Checked
    End Sub

    ''' <summary>
    ''' Both options of each adjustment pair are handled, and each handler also refreshes the
    ''' labels, because the leakage and SFP figures depend on which option is selected.
    ''' </summary>
    Private Sub optDuctworkUseDefaultLeakage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDuctworkUseDefaultLeakage.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optDuctworkYesMeetsNextCEN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDuctworkYesMeetsNextCEN.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub

    Private Sub optAHUUseDefaultLeakage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAHUUseDefaultLeakage.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optAHUYesMeetsNextCEN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAHUYesMeetsNextCEN.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub

    Private Sub optSFPUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSFPUseDefault.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optSFPEnterManually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSFPEnterManually.CheckedChanged
        Try
            SetAdjustmentControls()
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub opt_COOL_GEN_SEER_Manually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        opt_COOL_GEN_SEER_Manually.CheckedChanged
        Try
            ' The manual SEER value and the default label are enabled as opposites, so only the
            ' source in use is editable or highlighted.
            nudCOOL_GEN_SEER.Enabled = opt_COOL_GEN_SEER_Manually.Checked
            lblCOOL_GEN_SEER_Default.Enabled = Not opt_COOL_GEN_SEER_Manually.Checked

        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub opt_COOL_GEN_EER_Manually_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        opt_COOL_GEN_EER_Manually.CheckedChanged
        Try
            nudCOOL_GEN_EER.Enabled = opt_COOL_GEN_EER_Manually.Checked
            lblCOOL_GEN_EER_Default.Enabled = Not opt_COOL_GEN_EER_Manually.Checked
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the radiant efficiency default for the HVAC type and heating ECA. The "use default"
    ''' option is selected only if the lookup does not throw.
    ''' </summary>
    Private Sub btnGetRadiantEfficiencyDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetRadiantEfficiencyDefault.Click
        Try
            Dim sHVACType As String
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

            SetDefaultRadiantEfficiency(sHVACType, cboHeatingECAs.Text)
            optUseDefaultRadiant.Checked = True
        Catch ex As Exception
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Radiant Efficiency Default. Ensure all necessary fields (HVAC Type and ECAs) are populated. " & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the radiant efficiency default label. An empty ECA selection is looked up under the
    ''' "Not in the ECA list" entry. An empty HVAC type blanks the label instead of querying.
    ''' </summary>
    Private Sub SetDefaultRadiantEfficiency(ByVal sHVACType As String, ByVal sECAs As String)

        If sECAs = "" Then sECAs = "Not in the ECA list"

        If sHVACType <> "" And sECAs <> "" Then
            lblRadiantEfficiencyDefault.Text = GetDefaultRadiantEfficiencyValueFromDatabase(sHVACType, sECAs)
        Else
            lblRadiantEfficiencyDefault.Text = ""
        End If

    End Sub

    Private Sub cboDuctwork_SelectedIndexChanged(ByVal sender As Object, _
                                                 ByVal e As System.EventArgs) Handles _
        cboDuctwork.SelectedIndexChanged
        Try
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the figures repeated on the cooling, heating and auxiliary-energy tabs from the
    ''' current adjustment selections. It is called after any change to HVAC type, leakage options,
    ''' ductwork, AHU or manual SFP.
    ''' </summary>
    Private Sub RefreshSystemAdjustmentLabels()

        ' Set the value on the labels according to the current selected radio buttons/menus.

        Dim fOverallDuctworkLeakage As Single, fFraction As Single

        fOverallDuctworkLeakage = GetOverallDuctworkLeakageValue( _
                                                                optDuctworkUseDefaultLeakage.Checked, _
                                                                cboDuctwork.Text, _
                                                                optAHUUseDefaultLeakage.Checked, _
                                                                cboAHU.Text)
        ' The leakage value is scaled by 100 for display. For example, a value of 0.035 shows as
        ' 3.5.
        fFraction = fOverallDuctworkLeakage * 100


        ' ** SFP  
        Dim fSFPDefault As Single
        fSFPDefault = 0

        Dim sHVACType As String
        sHVACType = ""

        Dim bAvailable As Boolean
        bAvailable = False

        ' Without an HVAC type the SFP default stays 0 and SFP counts as unavailable, so every SFP
        ' label shows 0.
        If cboHVACType.Text <> "" Then
            sHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)
            fSFPDefault = basDatabase.Get_HVAC_SpecificFanPower_SFP_Default(sHVACType)
            bAvailable = basDatabase.Get_HVAC_Leakage_SP_Available(sHVACType)
        End If

        Dim fSFPCurrent As Single

        ' When SFP applies, the current SFP is the database default or the manual value, depending
        ' on the selected option. When it does not apply, 0 is shown whatever the manual value is.
        If bAvailable Then
            If optSFPUseDefault.Checked Then
                fSFPCurrent = fSFPDefault
            Else
                fSFPCurrent = CSng(nudSFPEnterManually.Value)
            End If
        Else
            fSFPCurrent = 0
        End If

        ' The "0.###" format keeps at most three decimals and drops trailing zeros, so 3.14159
        ' shows as 3.142 and 2.5 as 2.5.
        lblCoolingAirLeakage.Text = Format(fFraction, "0.###")
        lblHeatingAirLeakage.Text = Format(fFraction, "0.###")
        lblAuxEnergyAirLeakage.Text = Format(fFraction, "0.###")
        lblCoolingSFP.Text = Format(fSFPCurrent, "0.###")
        lblHeatingSFP.Text = Format(fSFPCurrent, "0.###")
        lblAuxEnergySFP.Text = Format(fSFPCurrent, "0.###")
        lblSFPDefault.Text = Format(fSFPDefault, "0.###")

    End Sub

    Private Sub cboAHU_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAHU.SelectedIndexChanged
        Try
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub nudSFPEnterManually_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSFPEnterManually.ValueChanged
        Try
            RefreshSystemAdjustmentLabels()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A different cooling ECA invalidates both cooling default labels. They are blanked until the
    ''' user fetches the defaults again.
    ''' </summary>
    Private Sub cboCoolingECAs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cboCoolingECAs.SelectedIndexChanged
        Try
            lblCOOL_GEN_SEER_Default.Text = ""
            lblCOOL_GEN_EER_Default.Text = ""

        Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the heat recovery seasonal efficiency default for the selected heat recovery type and
    ''' selects the default option. If the lookup throws, the label is left unchanged and a message
    ''' is reported.
    ''' </summary>
    Private Sub btnHeatRecoverySEFFDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHeatRecoverySEFFDefault.Click
        Try
            lblHeatRecoverySEFFDefault.Text = FetchVentilationSeasonalEfficiencyCombo(cboHeatRecovery.Text)
            optUseDefaultHeatRecSEFF.Checked = True
        Catch ex As Exception
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Heating Recovery Seasonal Efficiency Default. Ensure all necessary fields are populated." & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try
    End Sub


    Private Sub btnAuxEnergyDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuxEnergyDefault.Click
        Try
            ' The default auxiliary energy is a fixed value, not a database lookup, so this button
            ' does not depend on other selections.
            lblAuxEnergyDefault.Text = "0.02"
            optUseDefaultAuxEnergy.Checked = True
        Catch ex As Exception
            Dim sErrorMessage As String = ""
            sErrorMessage = "Could not Get Auxiliary Energy of Fanned Warm Air Heaters Default. Ensure all necessary fields are populated." & vbCrLf
            If clsSettings.VerboseErrorMessages Then
                sErrorMessage = sErrorMessage & "The error reported was: " & ex.Message
            End If
            ReportError(sErrorMessage)
        End Try

    End Sub

    ''' <summary>
    ''' A new heat recovery choice blanks the heat recovery and auxiliary-energy default labels. It
    ''' then re-evaluates which recovery and auxiliary controls are enabled.
    ''' </summary>
    Private Sub cboHeatRecovery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHeatRecovery.SelectedIndexChanged
        Try
            lblHeatRecoverySEFFDefault.Text = ""
            lblAuxEnergyDefault.Text = ""
            SetVentilationAndCoolingControls()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub cboFuelType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFuelType.SelectedIndexChanged
        ' Unlike the other handlers, this one has no Try block, so an exception from
        ' SetControlsStateDH is not passed to ReportError here.
        SetControlsStateDH()
    End Sub

#End Region 'Part Specific Event Handlers

End Class 'frmHVACSettings
