' Moves the settings of one HVAC system object into this form's controls, and back into the object
' when the user confirms. Initialise stores the object, its name and a clone of its bivalent data.
' It then rebuilds the tab pages, fills the combo lists through InitialiseHVACControls and copies
' the object's values into the controls through PopulateSettingsFromClass. That order matters:
' each dependent list is built from the object's current type, heat source and chiller choices
' before its Text is set. On OK, PopulateClassFromSettings writes the controls back, validates and
' points the user at the first problem; Cancel restores only the bivalent data from the clone.
Option Explicit On
Option Strict On

Imports System.Math

Partial Friend Class frmHVACSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for the form and must run before it is shown. Everything below reads m_HVACType,
    ''' so it is assigned first.
    ''' </summary>
    Public Sub Initialise(ByRef cHVACType As clsHVACType, HVACTypes As clsHVACTypes)
        m_HVACType = cHVACType
        ' Captured before any edits so that btnOK_Click can pass the old name to
        ' RenameObjectReferences after the user has possibly changed it.
        m_OriginalName = m_HVACType.Name
        m_HVACTypes = HVACTypes
        ' A clone is taken before ctlHVACBivalentData is given the live bivalent data.
        ' btnCancel_Click swaps this copy back in, undoing whatever the bivalent tab changed.
        m_cHVACBivalentDataBACKUP = m_HVACType.HVACBivalentData.Clone
        
        ' The tab pages are cleared and re-added in a fixed order. The error handling in
        ' PopulateClassFromSettings selects tabHeating, tabCooling, tabVentilation and
        ' tabHVACBivalentData by reference, so they need to be among these pages.
        Me.tabctrlHVAC.TabPages.Clear()
        tabctrlHVAC.TabPages.Add(tabHeating)
        tabctrlHVAC.TabPages.Add(tabCooling)
        tabctrlHVAC.TabPages.Add(tabVentilation)
        tabctrlHVAC.TabPages.Add(tabSystemAdjustment)
        tabctrlHVAC.TabPages.Add(tabControlCorrection)
        tabctrlHVAC.TabPages.Add(TabPageSystemControls)
        tabctrlHVAC.TabPages.Add(tabHVACBivalentData)

        ' Lists are filled before values are copied in, because a combo's Text is matched against
        ' items built here from the object's current HVAC type, heat source and pack chiller
        ' choices.
        InitialiseHVACControls()
        PopulateSettingsFromClass()

        ' The availability routines run after the values are in place, since they depend on the
        ' radio, checkbox and combo states just populated.
        SetHeatingSEAvailability()
        SetSystemAdjustmentAvailability()
        RefreshSystemAdjustmentLabels()
        Set_Metering_MandT_Availability()

        ' PopulateSettingsFromClass sets this flag at its start and again at its end. It therefore
        ' stays True through the availability calls above and is cleared only here, once the form
        ' is fully set up.
        m_IsInPopulateSettingsFromClass = False
    End Sub

    ''' <summary>
    ''' Copies every stored setting from m_HVACType into the matching control, including default
    ''' values shown in labels and the "use default / enter manually" radio pairs. Layout is
    ''' suspended for the whole pass and resumed at the end.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()
        Dim bIsCHPAvailable As Boolean
        Dim sIntermediateVariableSpeedPumpUsed As String

        SuspendLayout()
        m_IsInPopulateSettingsFromClass = True

        txtName.Text = m_HVACType.Name
        ' The displayed HVAC type text comes from the database lookup for the stored type rather
        ' than from the stored string itself; m_bCooling, m_bCoolingSEER and m_bCoolingEER are
        ' handed to that lookup.
        cboHVACType.Text = basDatabase.GetHVACTypeFromDatabase(m_HVACType.HVACType, m_bCooling, m_bCoolingSEER, m_bCoolingEER)

        chkUsesCHP.Checked = m_HVACType.CHP_Used

        sIntermediateVariableSpeedPumpUsed = m_HVACType.VariableSpeedPumpUsedOption

        ' Only "NO", "LTHW" and "BOTH" select a radio button. Any other stored value leaves all
        ' three options in whatever state they already had.
        Select Case sIntermediateVariableSpeedPumpUsed
            Case "NO"
                optVariableSpeedPumpNo.Checked = True
            Case "LTHW"
                optVariableSpeedPumpLTHW.Checked = True
            Case "BOTH"
                optVariableSpeedPumpBoth.Checked = True
        End Select

        ' The pump-type list is refilled before its Text is set, so the stored type can match an
        ' item.
        basDatabase.PopulateHVACVariableSpeedPumpTypeCombo(Me.cmbVariableSpeedPumpType)
        cmbVariableSpeedPumpType.Text = m_HVACType.VariableSpeedPumpType

        cboHeatSource.Text = m_HVACType.HeatSource
        cboFuelType.Text = m_HVACType.FuelType

        If m_HVACType.HEAT_GEN_SEFF_UseDefault = True Then
            optUseDefaultHeating.Checked = True
        Else
            optEnterManuallyHeating.Checked = True
        End If
        nudHeatSSEFF.Text = m_HVACType.HEAT_GEN_SEFF

        'radiant efficiency
        If m_HVACType.UseDefaultRadiantEfficiency = True Then
            optUseDefaultRadiant.Checked = True
        Else
            optEnterManuallyRadiant.Checked = True
        End If
        nudRadiantEfficiency.Text = m_HVACType.RadiantEfficiency

        If m_HVACType.COOL_GEN_SEER_UseDefault = True Then
            opt_COOL_GEN_SEER_Default.Checked = True
        Else
            opt_COOL_GEN_SEER_Manually.Checked = True
        End If
        ' DuringOrAfter1998 uses 0 for "not applicable", 1 for "enabled but unchecked" and 2 for
        ' "enabled and checked". Only 2 ticks the box; whether it is enabled was already decided
        ' by Refresh1998 in InitialiseHVACControls.
        chk1998.Checked = (m_HVACType.DuringOrAfter1998 = 2)

        nudCOOL_GEN_SEER.Text = m_HVACType.COOL_GEN_SEER
        lblCOOL_GEN_SEER_Default.Text = m_HVACType.COOL_GEN_SEER_Default

        cboPackChillerType.Text = m_HVACType.PackChillerType
        cboPackChillerkW.Text = m_HVACType.PackChillerkW
        cboCoolingFuelType.Text = m_HVACType.CoolingFuelType

        If m_HVACType.DefaultDuctworkLeakage = True Then
            optDuctworkUseDefaultLeakage.Checked = True
        Else
            optDuctworkYesMeetsNextCEN.Checked = True
        End If
        cboDuctwork.Text = m_HVACType.DuctworkLeakage

        If m_HVACType.DefaultAHULeakage = True Then
            optAHUUseDefaultLeakage.Checked = True
        Else
            optAHUYesMeetsNextCEN.Checked = True
        End If
        cboAHU.Text = m_HVACType.AHULeakage

        If m_HVACType.DefaultSFP = True Then
            optSFPUseDefault.Checked = True
        Else
            optSFPEnterManually.Checked = True
        End If
        ' The numeric control's Value is set through CDec here, whereas the other numeric controls
        ' are filled through Text.
        nudSFPEnterManually.Value = CDec(m_HVACType.SFP)

        chkMetering.Checked = m_HVACType.UsesMetering
        chkMandT.Checked = m_HVACType.MandT
        ' Called only after both metering checkboxes hold their stored values, since the
        ' availability is derived from them.
        Set_Metering_MandT_Availability()

        SetVentilationAndCoolingAvailablity()

        cboHeatingECAs.Text = m_HVACType.HeatingECAs
        cboCoolingECAs.Text = m_HVACType.CoolingECAs

        lblHeatingSEDefault.Text = m_HVACType.HEAT_GEN_SEFF_Default
        lblRadiantEfficiencyDefault.Text = m_HVACType.DefaultRadiantEfficiency

        lblCOOL_GEN_SEER_Default.Text = m_HVACType.COOL_GEN_SEER_Default

        cboHeatRecovery.Text = m_HVACType.HeatRecSystem
        chkHeatrecoveryVariableEfficiency.Checked = m_HVACType.HeatRecVariableEfficiency

        If m_HVACType.UseDefaultHeatRecSEFF = True Then
            optUseDefaultHeatRecSEFF.Checked = True
        Else
            optEnterManuallyHeatRecSEFF.Checked = True
        End If
        nudHeatRecSEFF.Text = m_HVACType.HeatRecSEFF
        lblHeatRecoverySEFFDefault.Text = m_HVACType.DefaultHeatRecSEFF

        If m_HVACType.UseDefaultAuxEnergy = True Then
            optUseDefaultAuxEnergy.Checked = True
        Else
            optEnterManuallyAuxEnergy.Checked = True
        End If
        nudAuxEnergy.Text = m_HVACType.AuxEnergy
        lblAuxEnergyDefault.Text = m_HVACType.DefaultAuxEnergy

        If m_HVACType.COOL_GEN_EER_UseDefault = True Then
            opt_COOL_GEN_EER_Default.Checked = True
        Else
            opt_COOL_GEN_EER_Manually.Checked = True
        End If
        nudCOOL_GEN_EER.Text = m_HVACType.COOL_GEN_EER
        lblCOOL_GEN_EER_Default.Text = m_HVACType.COOL_GEN_EER_Default


        chkCentralTimeControl.Checked = m_HVACType.CentralTimeControl
        chkRoomTimeControl.Checked = m_HVACType.RoomTimeControl
        chkRoomTempControl.Checked = m_HVACType.RoomTempControl
        chkOptimumStart.Checked = m_HVACType.OptimumStart
        chkWeatherCompensationControl.Checked = m_HVACType.WeatherCompensationControl
        chkMixedMode.Checked = m_HVACType.MixedMode_Used

        ' CHP availability is checked after chkUsesCHP was loaded from the object. If the current
        ' HVAC type does not allow CHP, the box is disabled and forced unchecked, overriding the
        ' stored True.
        bIsCHPAvailable = basDatabase.IsCHPAvailableForHVACType(m_HVACType.HVACType)
        chkUsesCHP.Enabled = bIsCHPAvailable
        If bIsCHPAvailable = False Then
            chkUsesCHP.Checked = False
        End If

        SetControlStatesVariableSpeedPump()
        SetControlsStateDH()

        ' The bivalent control receives the object's own bivalent data, the same instance Cancel
        ' later replaces with the backup made in Initialise.
        Me.ctlHVACBivalentData.Init(m_HVACType.HVACBivalentData)

        m_IsInPopulateSettingsFromClass = True

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Writes every control back into m_HVACType, then validates it. The object is updated even
    ''' when False is returned, so a failed OK still leaves the edited values in it. Returns True
    ''' only when the name is unique and Validate succeeds.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean
        Dim iError As basValidity.eHVACError
        Dim bValid As Boolean
        Dim colErrorCodes As ArrayList
        Dim sIntermediateHVACType As String
        Dim i1998 As Integer

        iError = basValidity.eHVACError.UNDEFINED

        'this strips out the unnecessary text at the end of the HVAC type,
        'such as '(with vent)else the setting of the heating efficiency is
        'misguided in the next bit of code.
        sIntermediateHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)

        m_HVACType.Name = txtName.Text
        m_HVACType.HVACType = sIntermediateHVACType

        m_HVACType.CHP_Used = chkUsesCHP.Checked
        ' If none of the three pump radios is checked, VariableSpeedPumpUsedOption keeps its
        ' previous value.
        If optVariableSpeedPumpNo.Checked = True Then
            m_HVACType.VariableSpeedPumpUsedOption = "NO"
        ElseIf optVariableSpeedPumpLTHW.Checked = True Then
            m_HVACType.VariableSpeedPumpUsedOption = "LTHW"
        ElseIf optVariableSpeedPumpBoth.Checked = True Then
            m_HVACType.VariableSpeedPumpUsedOption = "BOTH"
        End If
        m_HVACType.VariableSpeedPumpType = cmbVariableSpeedPumpType.Text

        m_HVACType.HeatRecSystem = cboHeatRecovery.Text
        m_HVACType.HeatSource = cboHeatSource.Text
        m_HVACType.FuelType = cboFuelType.Text

        m_HVACType.HeatRecVariableEfficiency = chkHeatrecoveryVariableEfficiency.Checked

        m_HVACType.HEAT_GEN_SEFF = nudHeatSSEFF.Text
        m_HVACType.HEAT_GEN_SEFF_UseDefault = optUseDefaultHeating.Checked
        m_HVACType.RadiantEfficiency = nudRadiantEfficiency.Text
        m_HVACType.UseDefaultRadiantEfficiency = optUseDefaultRadiant.Checked

        ' When the SEER default radio is disabled, the object is told to use the default
        ' regardless of which radio is checked. The EER pair below follows the same rule.
        If opt_COOL_GEN_SEER_Default.Enabled = True Then
            m_HVACType.COOL_GEN_SEER_UseDefault = opt_COOL_GEN_SEER_Default.Checked
        Else
            m_HVACType.COOL_GEN_SEER_UseDefault = True
        End If

        m_HVACType.HeatingECAs = cboHeatingECAs.Text

        ' This uses the same 0/1/2 encoding that PopulateSettingsFromClass reads back. For
        ' example, an enabled and unchecked box stores 1, and a disabled box stores 0 whatever its
        ' check state.
        If chk1998.Enabled = True Then
            If chk1998.Checked = True Then
                m_HVACType.DuringOrAfter1998 = 2
            Else
                m_HVACType.DuringOrAfter1998 = 1
            End If
        Else
            m_HVACType.DuringOrAfter1998 = 0
        End If

        m_HVACType.COOL_GEN_SEER = nudCOOL_GEN_SEER.Text
        m_HVACType.PackChillerType = cboPackChillerType.Text
        m_HVACType.PackChillerkW = cboPackChillerkW.Text
        m_HVACType.CoolingFuelType = cboCoolingFuelType.Text
        m_HVACType.CoolingECAs = cboCoolingECAs.Text

        'Need the amended default 'system efficiency' to be transferred to the
        'HVAC class also.  If this is not done, the value will revert to 
        'as it was on entering the form, if (for example) the user changes
        'a variable option in the parent window.  The values having to be re-set 
        'i.e. the default value changes as pack chiller type, kw andECAs are 
        'changed.
        m_HVACType.COOL_GEN_SEER_Default = lblCOOL_GEN_SEER_Default.Text
        ' The heating and radiant default labels are copied for the same reason as the SEER
        ' default above: they are the current defaults shown on the form.
        m_HVACType.HEAT_GEN_SEFF_Default = lblHeatingSEDefault.Text
        m_HVACType.DefaultRadiantEfficiency = lblRadiantEfficiencyDefault.Text

        m_HVACType.DefaultDuctworkLeakage = optDuctworkUseDefaultLeakage.Checked
        m_HVACType.DuctworkLeakage = cboDuctwork.Text

        m_HVACType.DefaultAHULeakage = optAHUUseDefaultLeakage.Checked
        m_HVACType.AHULeakage = cboAHU.Text

        m_HVACType.DefaultSFP = optSFPUseDefault.Checked
        ' The stored value is the numeric control's Value converted to Single, written whether or
        ' not the manual SFP radio is chosen.
        m_HVACType.SFP = CSng(nudSFPEnterManually.Value)

        m_HVACType.UsesMetering = chkMetering.Checked
        m_HVACType.MandT = chkMandT.Checked

        m_HVACType.HeatRecSEFF = nudHeatRecSEFF.Text
        m_HVACType.UseDefaultHeatRecSEFF = optUseDefaultHeatRecSEFF.Checked
        m_HVACType.DefaultHeatRecSEFF = lblHeatRecoverySEFFDefault.Text

        m_HVACType.AuxEnergy = nudAuxEnergy.Text
        m_HVACType.UseDefaultAuxEnergy = optUseDefaultAuxEnergy.Checked
        m_HVACType.DefaultAuxEnergy = lblAuxEnergyDefault.Text

        If opt_COOL_GEN_EER_Default.Enabled = True Then
            m_HVACType.COOL_GEN_EER_UseDefault = opt_COOL_GEN_EER_Default.Checked
        Else
            m_HVACType.COOL_GEN_EER_UseDefault = True
        End If
        m_HVACType.COOL_GEN_EER = nudCOOL_GEN_EER.Text
        m_HVACType.COOL_GEN_EER_Default = lblCOOL_GEN_EER_Default.Text

        m_HVACType.CentralTimeControl = chkCentralTimeControl.Checked
        m_HVACType.RoomTimeControl = chkRoomTimeControl.Checked
        m_HVACType.RoomTempControl = chkRoomTempControl.Checked
        m_HVACType.OptimumStart = chkOptimumStart.Checked
        m_HVACType.WeatherCompensationControl = chkWeatherCompensationControl.Checked
        m_HVACType.MixedMode_Used = chkMixedMode.Checked

        ' Validate runs on the fully updated object, and its error list is read immediately so the
        ' first code can be acted on below.
        bValid = m_HVACType.Validate(True)
        colErrorCodes = m_HVACType.ErrorCodeList

        ' The duplicate-name check comes before the Validate result is examined. A name clash is
        ' therefore reported, and focus moved to the name box, even when validation also failed.
        If NameAlreadyExistsHVAC(txtName.Text, m_HVACTypes, m_HVACType.UniqueID) Then
            ReportInformation("Name already exists. Please use a different one")
            txtName.Focus()
            Return False
        End If

        ' Only the first error code is handled. For example, a list holding
        ' HEAT_SOURCE_NOT_SELECTED then FUEL_TYPE_NOT_SELECTED selects the heating tab, reports
        ' the heat source message and focuses cboHeatSource; the fuel problem surfaces on the next
        ' OK. An empty list or an unlisted code falls through with no message and returns False at
        ' the end.
        If bValid = False Then
            If colErrorCodes.Count > 0 Then
                iError = CType(colErrorCodes(0), basValidity.eHVACError)
            Else
                iError = basValidity.eHVACError.UNDEFINED
            End If

            If iError = basValidity.eHVACError.NO_NAME_ENTERED Then
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                txtName.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HVAC_TYPE_NOT_SELECTED Then
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboHVACType.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEAT_SOURCE_NOT_SELECTED Then
                ' Each branch selects the owning tab before reporting, so the focused control is
                ' visible when the message is dismissed.
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboHeatSource.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.FUEL_TYPE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboFuelType.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEATING_ECAS_INFORMATION_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboHeatingECAs.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEATING_DEFAULT_HEATING_SEASONAL_EFFICIENCY_NOT_GET Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                btnGetHeatingDefault.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HVAC_PACK_CHILLER_TYPE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboPackChillerType.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HVAC_PACK_CHILLER_KW_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboPackChillerkW.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HVAC_COOLING_FUEL_TYPE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboCoolingFuelType.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.COOLING_SEASONAL_EFFICIENCY_IS_ZERO Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                nudCOOL_GEN_SEER.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEATING_SEASONAL_EFFICIENCY_IS_ZERO Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                nudHeatSSEFF.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEATRECOVERY_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabVentilation
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                cboHeatRecovery.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.COOLING_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                btnCOOL_GEN_SEER_Get_Default.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.HEATRECOVERY_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET Then
                tabctrlHVAC.SelectedTab = tabVentilation
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                btnHeatRecoverySEFFDefault.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.AUXILIARY_ENERGY_OF_FANNED_WARM_AIR_HEATERS_NOT_GET Then
                tabctrlHVAC.SelectedTab = tabVentilation
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                btnAuxEnergyDefault.Focus()
                Return False
            End If

            ' Some branches, such as this one and the bivalent ones, select the tab and report the
            ' message without moving focus to a control.
            If iError = basValidity.eHVACError.RADIANT_EFFICIENCY_NOT_ENTERED Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.RADIANT_EFFICIENCY_LESS_EQUAL_ZERO Then
                tabctrlHVAC.SelectedTab = tabHeating
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                nudRadiantEfficiency.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.COOLING_NOMINAL_EFFICIENCY_IS_ZERO Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                nudCOOL_GEN_EER.Focus()
                Return False
            End If

            If iError = basValidity.eHVACError.COOLING_DEFAULT_NOMINAL_EFFICIENCY_NOT_GET Then
                tabctrlHVAC.SelectedTab = tabCooling
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.BI_VALENT_HEAT_SOURCE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabHVACBivalentData
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.BI_VALENT_FUEL_TYPE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabHVACBivalentData
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.BI_VALENT_GEN_SEFF_IS_ZERO Then
                tabctrlHVAC.SelectedTab = tabHVACBivalentData
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.BI_VALENT_HEAT_SOURCE_NOT_SELECTED Then
                tabctrlHVAC.SelectedTab = tabHVACBivalentData
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If

            If iError = basValidity.eHVACError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT Then
                tabctrlHVAC.SelectedTab = tabHVACBivalentData
                ReportInformation(basTexts.GetHVACErrorMessage(iError))
                Return False
            End If
        End If

        ' District heating is only looked at after validation succeeds. The heating default is
        ' then recomputed from the current combo values and copied into the object.
        If bValid = True Then
            If m_HVACType.IsDistrictHeating Then
                
                ' The 1998 value is derived again with the same 0/1/2 rule used earlier in this
                ' function.
                If chk1998.Enabled = True Then
                    If chk1998.Checked = True Then
                        i1998 = 2
                    Else
                        i1998 = 1
                    End If
                Else
                    i1998 = 0
                End If

                ' The type text is stripped again, as the existing comment above explains, before
                ' it is passed to the default lookup.
                sIntermediateHVACType = basDatabase.StripHVACTypeText(cboHVACType.Text, m_bCooling)
                SetIntermediateSetDefaultHeatingSEValue(sIntermediateHVACType, cboHeatSource.Text, cboPackChillerType.Text, cboPackChillerkW.Text, cboHeatingECAs.Text, i1998)

                'The following two lines need to be performed here, because in the 
                'SetDefaultHeatingSEValue procedure, it will set the radio 
                'buttons, but they will not be set in the class to be 
                'associated with the object OK-d by the user.
                m_HVACType.HEAT_GEN_SEFF_UseDefault = True
                ' The label is read after SetIntermediateSetDefaultHeatingSEValue has run, so the
                ' object receives whatever default that call left displayed.
                m_HVACType.HEAT_GEN_SEFF_Default = lblHeatingSEDefault.Text
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills the list controls from the database using the object's current selections. It is
    ''' called from Initialise before values are copied in.
    ''' </summary>
    Public Sub InitialiseHVACControls()
        Dim e As Exception

        Try

            basDatabase.PopulateHVACTypeCombo(cboHVACType)

            ' Each dependent list is filled in its own Try that swallows only
            ' IndexOutOfRangeException, so one failing list does not stop the others. Any other
            ' exception jumps to the outer handler, which reports it and skips every remaining
            ' step, including the ductwork, AHU, adjustment controls and Refresh1998.
            Try
                basDatabase.PopulateHVACHeatSourceCombo(cboHeatSource, m_HVACType.HVACType)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            Try
                basDatabase.PopulateHVACFuelTypeCombo(cboFuelType, m_HVACType.HeatSource)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            Try
                basDatabase.PopulateHVACPackChillerTypeCombo(cboPackChillerType, m_HVACType.HVACType)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            Try
                basDatabase.PopulateHVACPackChillerkWCombo(cboPackChillerkW, m_HVACType.PackChillerType)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            Try
                basDatabase.PopulateHeatingECAListCombo(cboHeatingECAs, m_HVACType.HVACType, m_HVACType.HeatSource)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            Try
                basDatabase.PopulateCoolingECAListCombo(cboCoolingECAs, m_HVACType.HVACType, m_HVACType.PackChillerType, m_HVACType.PackChillerkW)
            Catch ex As IndexOutOfRangeException
                'it is chr s array and has to be ignored
            End Try

            basDatabase.PopulateDuctworkCombo(cboDuctwork)
            basDatabase.PopulateAHUCombo(cboAHU)

            SetAdjustmentControls()
            ' The 1998 checkbox is enabled exactly when the stored value is 1 or 2. A stored 0
            ' leaves it disabled.
            Refresh1998(Not (m_HVACType.DuringOrAfter1998 = 0))

        Catch ex As Exception
            e = CType(ex, Exception)
            ReportError(e)
        End Try

    End Sub

    Private Sub Refresh1998(ByVal bEnabled As Boolean)
        chk1998.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Converts raw strings and the 0/1/2 boiler value into availability flags plus values for
    ''' SetDefaultHeatingSEValue. Each flag is True only for non-empty text. For a boiler value of
    ''' 2, the flag is True and "2" is passed; for 0, the flag is False and an empty string is
    ''' passed.
    ''' </summary>
    Private Sub SetIntermediateSetDefaultHeatingSEValue(ByVal sIntermediateHVACType As String, ByVal sIntermediateHeatSource As String, ByVal sIntermediatePackChillerType As String, ByVal sIntermediatePackChillerKw As String, ByVal sIntermediateECAs As String, ByVal iIntermediateBoilerType As Integer)

        Dim bIntermediateBoilerType As Boolean
        Dim bIntermediatePackChillerTypeAvailable As Boolean
        Dim bIntermediatePackChillerKwAvailable As Boolean
        Dim bIntermediateECAsAvailable As Boolean
        Dim sPackChillerType As String
        Dim sPackChillerKw As String
        Dim sECAs As String
        Dim sBoilerType As String

        'What is being done in this subroutine is to essentially wipe the slate
        'clean, so that the invalid default heating SE values are not displayed in
        'the Vb form, and the user has to go and click the Get default value buttons
        'default value  is will be available because if not the stream deposited in 
        'this subroutine, this code would not have been entered.

        bIntermediatePackChillerTypeAvailable = (sIntermediatePackChillerType <> "")
        bIntermediatePackChillerKwAvailable = (sIntermediatePackChillerKw <> "")
        bIntermediateECAsAvailable = (sIntermediateECAs <> "")
        bIntermediateBoilerType = (iIntermediateBoilerType <> 0)

        sPackChillerType = ""
        sPackChillerKw = ""
        sECAs = ""
        sBoilerType = ""

        If bIntermediatePackChillerTypeAvailable = True Then
            sPackChillerType = sIntermediatePackChillerType
        End If

        If bIntermediatePackChillerKwAvailable = True Then
            sPackChillerKw = sIntermediatePackChillerKw
        End If

        If bIntermediateECAsAvailable = True Then
            sECAs = sIntermediateECAs
        End If

        If bIntermediateBoilerType = True Then
            sBoilerType = CStr(iIntermediateBoilerType)
        End If

        SetDefaultHeatingSEValue(sIntermediateHVACType, sIntermediateHeatSource, bIntermediatePackChillerTypeAvailable, bIntermediatePackChillerKwAvailable, bIntermediateECAsAvailable, bIntermediateBoilerType, sPackChillerType, sPackChillerKw, sECAs, sBoilerType)

    End Sub

    ''' <summary>
    ''' Uses the same non-empty-means-available rule as the heating wrapper, without the boiler
    ''' value. For example, an empty kW text gives a False kW flag and an empty kW string.
    ''' </summary>
    Private Sub Set_COOL_GEN_SEER_Default_Intermediate(ByVal sIntermediateHVACType As String, ByVal sIntermediatePackChillerType As String, ByVal sIntermediatePackChillerKw As String, ByVal sIntermediateECAs As String)
        Dim bIntermediatePackChillerTypeAvailable As Boolean
        Dim bIntermediatePackChillerKwAvailable As Boolean
        Dim bIntermediateECAsAvailable As Boolean
        Dim sPackChillerType As String
        Dim sPackChillerKw As String
        Dim sECAs As String

        bIntermediatePackChillerTypeAvailable = (sIntermediatePackChillerType <> "")
        bIntermediatePackChillerKwAvailable = (sIntermediatePackChillerKw <> "")
        bIntermediateECAsAvailable = (sIntermediateECAs <> "")

        sPackChillerType = ""
        sPackChillerKw = ""
        sECAs = ""
        If bIntermediatePackChillerTypeAvailable = True Then
            sPackChillerType = sIntermediatePackChillerType
        End If

        If bIntermediatePackChillerKwAvailable = True Then
            sPackChillerKw = sIntermediatePackChillerKw
        End If

        If bIntermediateECAsAvailable = True Then
            sECAs = sIntermediateECAs
        End If

        Set_COOL_GEN_SEER_Default(sIntermediateHVACType, bIntermediatePackChillerTypeAvailable, bIntermediatePackChillerKwAvailable, bIntermediateECAsAvailable, sPackChillerType, sPackChillerKw, sECAs)

    End Sub

    ''' <summary>
    ''' Mirrors the SEER wrapper above, passing the same flags and strings on to the EER default
    ''' routine.
    ''' </summary>
    Private Sub Set_COOL_GEN_EER_Default_Intermediate(ByVal sIntermediateHVACType As String, ByVal sIntermediatePackChillerType As String, ByVal sIntermediatePackChillerKw As String, ByVal sIntermediateECAs As String)
        Dim bIntermediatePackChillerTypeAvailable As Boolean
        Dim bIntermediatePackChillerKwAvailable As Boolean
        Dim bIntermediateECAsAvailable As Boolean
        Dim sPackChillerType As String
        Dim sPackChillerKw As String
        Dim sECAs As String

        bIntermediatePackChillerTypeAvailable = (sIntermediatePackChillerType <> "")
        bIntermediatePackChillerKwAvailable = (sIntermediatePackChillerKw <> "")
        bIntermediateECAsAvailable = (sIntermediateECAs <> "")

        sPackChillerType = ""
        sPackChillerKw = ""
        sECAs = ""
        If bIntermediatePackChillerTypeAvailable = True Then
            sPackChillerType = sIntermediatePackChillerType
        End If

        If bIntermediatePackChillerKwAvailable = True Then
            sPackChillerKw = sIntermediatePackChillerKw
        End If

        If bIntermediateECAsAvailable = True Then
            sECAs = sIntermediateECAs
        End If

        Set_COOL_GEN_EER_Default(sIntermediateHVACType, bIntermediatePackChillerTypeAvailable, bIntermediatePackChillerKwAvailable, bIntermediateECAsAvailable, sPackChillerType, sPackChillerKw, sECAs)

    End Sub

    ''' <summary>
    ''' Shared, because it touches no form state. It builds the same flags as the other wrappers,
    ''' also passes the heat source, and returns the integer from the 1998 lookup.
    ''' </summary>
    Private Shared Function GetIntermediate1998Value(ByVal sIntermediateHVACType As String, ByVal sIntermediateHeatSource As String, ByVal sIntermediatePackChillerType As String, ByVal sIntermediatePackChillerKw As String, ByVal sIntermediateECAs As String) As Integer
        Dim bIntermediatePackChillerTypeAvailable As Boolean
        Dim bIntermediatePackChillerKwAvailable As Boolean
        Dim bIntermediateECAsAvailable As Boolean
        Dim sPackChillerType As String
        Dim sPackChillerKw As String
        Dim sECAs As String
        Dim iValue As Integer

        bIntermediatePackChillerTypeAvailable = (sIntermediatePackChillerType <> "")
        bIntermediatePackChillerKwAvailable = (sIntermediatePackChillerKw <> "")
        bIntermediateECAsAvailable = (sIntermediateECAs <> "")

        sPackChillerType = ""
        sPackChillerKw = ""
        sECAs = ""
        If bIntermediatePackChillerTypeAvailable = True Then
            sPackChillerType = sIntermediatePackChillerType
        End If

        If bIntermediatePackChillerKwAvailable = True Then
            sPackChillerKw = sIntermediatePackChillerKw
        End If

        If bIntermediateECAsAvailable = True Then
            sECAs = sIntermediateECAs
        End If

        iValue = basDatabase.Get1998Value(sIntermediateHVACType, sIntermediateHeatSource, bIntermediatePackChillerTypeAvailable, bIntermediatePackChillerKwAvailable, bIntermediateECAsAvailable, sPackChillerType, sPackChillerKw, sECAs)

        Return iValue
    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            Dim bOK As Boolean
            ' On failure the form stays open; any message and focus change were already handled
            ' inside PopulateClassFromSettings.
            bOK = PopulateClassFromSettings()
            If bOK = False Then Exit Sub

            ' Runs after the object has been written, so references can be moved from the name
            ' saved in Initialise to the object's new name.
            RenameObjectReferences(m_OriginalName, m_HVACType, basRenaming.eExternalInternal.NOT_DEFINED)

            ' The outcome is passed through Tag. Hiding instead of closing keeps the form
            ' instance, and its Tag, available to whoever showed it.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()

            ' The current bivalent data is cleaned up before its reference is dropped. The clone
            ' taken in Initialise then becomes the object's bivalent data, undoing edits made
            ' through ctlHVACBivalentData. Other fields need no restore, because only OK writes
            ' them.
            m_HVACType.HVACBivalentData.CleanUp()
            m_HVACType.HVACBivalentData = Nothing

            m_HVACType.HVACBivalentData = m_cHVACBivalentDataBACKUP
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

End Class
