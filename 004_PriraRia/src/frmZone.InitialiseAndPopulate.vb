' Fills the zone settings dialog from a clsZone and keeps the enabled and checked states of its
' controls consistent with each other. Initialise stores the zone, keeps clones of its same-space
' surface and TSC data, runs PopulateSettingsFromClass to load the tabs from the zone and from the
' global HVAC and DHW lists, and only then sets m_IsInitialized.
' SetZonalTypeAndVentilationAvailability does nothing until that flag is set. On a first
' Initialise, calls reached during population are therefore skipped, whether direct or through the
' HVAC check box and combo handlers. The HVAC handlers all go through UpdateHVACSettings, which
' works from the form's controls rather than from the zone.
Imports PriraRia.SAP2012Library.DHWSupply
Partial Public Class frmZone
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the tab enum to its page and passes it to the private overload; an enum value with no
    ''' matching Case leaves the current selection unchanged.
    ''' </summary>
    Public Sub SetSelectedTab(ByVal pSelectedZoneTab As frmZone.eZoneSettingsTab)
        Select Case pSelectedZoneTab
            Case eZoneSettingsTab.Tab_0_SurfaceSameSpace
                SetSelectedTab(Me.tab0SurfacesSameSpace)
            Case eZoneSettingsTab.Tab_1_FabricPerformance
                SetSelectedTab(Me.tab1FabricPerformance)
            Case eZoneSettingsTab.Tab_2_HVACSettings
                SetSelectedTab(Me.tab2HVACSettings)
            Case eZoneSettingsTab.Tab_3_DHWSettings
                SetSelectedTab(Me.tab3DHWSettings)
            Case eZoneSettingsTab.Tab_4_VentilationSettings
                SetSelectedTab(Me.tab4VentilationSettings)
            Case eZoneSettingsTab.Tab_5_ExhaustSettings
                SetSelectedTab(Me.tab5ExhaustSettings)
            Case eZoneSettingsTab.Tab_6_LightingInformation
                SetSelectedTab(Me.tab6LightingInformation)
            Case eZoneSettingsTab.Tab_7_LightingControls
                SetSelectedTab(Me.tab7LightingControls)
            Case eZoneSettingsTab.Tab_8_ThermalBridgeMCCladding
                SetSelectedTab(Me.tab8MCCladdingThermalBridges)
            Case eZoneSettingsTab.Tab_9_ThermalBridgeNonMCCladding
                SetSelectedTab(Me.tab9NonMCCladdingThermalBridges)
            Case eZoneSettingsTab.Tab_Transpired_Solar_Collector
                SetSelectedTab(Me.tabPageTSC)
            Case eZoneSettingsTab.Tab_TU_Heat_Recovery
                SetSelectedTab(Me.tabPageTUHeatRecovery)
        End Select
    End Sub
    ''' <summary>
    ''' Selects the page only when it is currently in tabctrlZone. PopulateSettingsFromClass removes
    ''' the two thermal bridge pages when the zone uses default thermal bridges, so asking for
    ''' either of them then leaves the current tab as it is.
    ''' </summary>
    Private Sub SetSelectedTab(ByVal pSelectedTab As System.Windows.Forms.TabPage)
        If tabctrlZone.Contains(pSelectedTab) Then
            tabctrlZone.SelectedTab = pSelectedTab
        End If
    End Sub
    ''' <summary>
    ''' Reads the HVAC choice from the dialog's controls, not from m_cZone, so it reflects the
    ''' current control state. Returns "" when the zone-HVAC box is unchecked, or when the default
    ''' is chosen but the list has no default. With the default chosen it returns the default's
    ''' Name; otherwise it returns whatever text is in cboHVACType.
    ''' </summary>
    Public Function GetHVACNameCurrentSelected() As String
        'Get the name of this zone's HVAC
        Dim cHVACType As clsHVACType
        Dim sName As String
        Dim cHVACTypes As clsHVACTypes = basGlobalSettings.HVACTypes
        cHVACType = Nothing
        sName = ""
        If chkHVACUseHVACForThisZone.Checked = True Then
            If chkHVACUseDefault.Checked = True Then
                cHVACType = cHVACTypes.HVACTypesDefault
                If Not cHVACType Is Nothing Then
                    sName = cHVACType.Name
                Else
                    sName = ""
                End If
            Else
                sName = cboHVACType.Text
            End If
        Else
            sName = ""
        End If
        Return sName
    End Function
    Public Sub Initialise(ByVal cZone As clsZone, ByVal sOriginalName As String, _
                          ByVal pSelectedTab As frmZone.eZoneSettingsTab)
        m_SelectedTab = pSelectedTab
        m_cZone = cZone
        ' The clones are taken before PopulateSettingsFromClass passes the zone's own
        ' SameSpaceSurfaceData and ZoneTSCData objects to the surface and TSC controls, so the
        ' state on entry is held apart from those objects.
        m_cZoneSameSpaceSurfaceDataBACKUP = m_cZone.SameSpaceSurfaceData.Clone
        m_cZoneTSCDataBACKUP = m_cZone.ZoneTSCData.Clone
        m_OriginalName = sOriginalName
        PopulateSettingsFromClass()
        SetControls()
        ' The flag is set only after population, so the availability pass inside
        ' PopulateSettingsFromClass is skipped on the first call and runs here once, against fully
        ' loaded controls.
        m_IsInitialized = True
        SetZonalTypeAndVentilationAvailability()
        ' Uses the zone's stored building type and activity, whereas the earlier call during
        ' population used the combo texts.
        SetTimeSwitchingAvailability(m_cZone.ZoneBuildingType, m_cZone.ZoneActivity)
    End Sub
    ''' <summary>
    ''' Recomputes the enabled and checked states of the ventilation, filter, heat recovery,
    ''' exhaust, SFP, demand-controlled ventilation and night cooling controls from the form's
    ''' current state. Has no effect before m_IsInitialized is True.
    ''' </summary>
    Private Sub SetZonalTypeAndVentilationAvailability()
        Dim bTSCAvailable As Boolean = False
        If m_IsInitialized = True Then
            Dim bVentTypeEnabled As Boolean
            Dim bVentTypeChecked As Boolean
            Dim bHeatRecoveryEnabled As Boolean
            Dim bMechanicalExhaustEnabled As Boolean
            Dim bSFP_TU_Enabled As Boolean
            ' Paired with the Down call at the end of this block.
            IsInSetZonalTypeAndVentilationAvailability.Up()
            ' When the database reports that zonal settings do not apply, natural ventilation is
            ' forced and both ventilation options are disabled below. Every control that depends
            ' on optMechanicalSupply.Checked is then evaluated with the form's current check
            ' state.
            Dim bZonal As Boolean = basDatabase.GetZonalSettingsEnabledForZoneSettingsDialog(Me)
            If bZonal = False Then
                optNatural.Checked = True
            End If
            Dim sHVACName As String 'Name of current hvac
            Dim sCurrentHeatRecoveryName As String
            Dim bHEPA As Boolean
            Dim bNightCooling As Boolean
            'This needs to be the name of the selected zone HVAC but the selected zone hasn't actually been set yet - so get hvac name
            Dim sHVAC_Notes_ZONE_vent_text As String = ""
            sHVACName = GetHVACNameCurrentSelected()

            bTSCAvailable = False 'Default for cases when no HVAC selected
            ' The vent note is fetched only when an HVAC name is selected, FindHVAC returns a
            ' match and that match has a non-empty HVACType. In every other case the note label is
            ' cleared, as it is when the database returns empty text.
            If sHVACName <> "" Then
                Dim cHVACType As clsHVACType = FindHVAC(sHVACName)
                If cHVACType Is Nothing = False Then
                    If Not cHVACType.HVACType Is Nothing Then
                        If cHVACType.HVACType <> "" Then
                            sHVAC_Notes_ZONE_vent_text = basDatabase.Get_HVAC_Notes_ZONE_vent_text(cHVACType.HVACType)
                        End If
                    End If
                End If
            End If
            If sHVAC_Notes_ZONE_vent_text = "" Then
                lblZoneVentNote.Text = ""
            Else
                lblZoneVentNote.Text = "Note: " & sHVAC_Notes_ZONE_vent_text
            End If

            optNatural.Enabled = bZonal
            optMechanicalSupply.Enabled = bZonal

            ' Heat recovery, SEFF and supply SFP controls depend only on optMechanicalSupply. For
            ' an unchecked mechanical supply they are disabled and supply SFP is forced back to
            ' its default option, so nudSSFP also ends up disabled below.
            bHeatRecoveryEnabled = optMechanicalSupply.Checked
            lblHeatRecovery.Enabled = bHeatRecoveryEnabled
            cboHeatRecovery.Enabled = bHeatRecoveryEnabled

            optSSFPUseDefault.Enabled = optMechanicalSupply.Checked
            If optMechanicalSupply.Checked = False Then
                optSSFPUseDefault.Checked = True
            End If

            'Filters
            optVentilationHEPAFiltersUseDefault.Enabled = True
            optVentilationHepaFiltersUseUserValue.Enabled = True
            ' Both HEPA options were just enabled, so this reduces to whether the user-value
            ' option is checked.
            bHEPA = optVentilationHepaFiltersUseUserValue.Checked And optVentilationHepaFiltersUseUserValue.Enabled
            chkHepaFilters.Enabled = bHEPA

            optHeatRecoverySEFF_EnterManually.Enabled = optMechanicalSupply.Checked
            optHeatRecoverySEFF_UseDefault.Enabled = optMechanicalSupply.Checked
            ' Each default label or manual input is enabled only when its own option is both
            ' checked and enabled. For example, without mechanical supply both SEFF inputs stay
            ' off whichever option is checked.
            lblHeatRecoverySEFF_Default.Enabled = optHeatRecoverySEFF_UseDefault.Checked And optHeatRecoverySEFF_UseDefault.Enabled
            nudHeatRecoverySEFF_UserInput.Enabled = optHeatRecoverySEFF_EnterManually.Checked And optHeatRecoverySEFF_EnterManually.Enabled

            ' Variable efficiency needs mechanical supply, a non-empty heat recovery list and a
            ' selection whose text is not "No heat recovery".
            chkHeatrecoveryVariableEfficiency.Enabled = optMechanicalSupply.Checked And _
                                                        Me.cboHeatRecovery.Items.Count > 0 And _
                                                    Not cboHeatRecovery.Text = "No heat recovery"

            ' Exhaust controls follow the mechanical exhaust box. When it is cleared, the exhaust
            ' SFP choice is reset to default so the manual option is no longer selected.
            bMechanicalExhaustEnabled = chkMechnicalExhaust.Checked
            lblMechExhaust.Enabled = bMechanicalExhaustEnabled
            lblMechExhaustUnit.Enabled = bMechanicalExhaustEnabled
            nudMechExhaust.Enabled = bMechanicalExhaustEnabled

            optSSFPUseDefault.Enabled = optMechanicalSupply.Checked
            optSSFPEnterManually.Enabled = optMechanicalSupply.Checked
            lblDefaultSSFP.Enabled = optMechanicalSupply.Checked And optSSFPUseDefault.Checked
            lblDefaultSSFPUnit.Enabled = optMechanicalSupply.Checked And optSSFPUseDefault.Checked
            nudSSFP.Enabled = optMechanicalSupply.Checked And optSSFPEnterManually.Checked
            lblSSFPUnit.Enabled = optMechanicalSupply.Checked And optSSFPEnterManually.Checked

            optMechanicalExhaustExtractFanRemoteFromTheZone.Enabled = bMechanicalExhaustEnabled
            optMechanicalExhaustExtractFanWithinTheZone.Enabled = bMechanicalExhaustEnabled
            optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Enabled = bMechanicalExhaustEnabled
            optESFPUseDefault.Enabled = bMechanicalExhaustEnabled
            If bMechanicalExhaustEnabled = False Then
                optESFPUseDefault.Checked = True
            End If
            optESFPEnterManually.Enabled = bMechanicalExhaustEnabled
            nudESFP.Enabled = bMechanicalExhaustEnabled

            lblDefaultESFP.Enabled = bMechanicalExhaustEnabled And optESFPUseDefault.Checked
            lblDefaultESFPUnit.Enabled = bMechanicalExhaustEnabled And optESFPUseDefault.Checked

            nudESFP.Enabled = bMechanicalExhaustEnabled And optESFPEnterManually.Checked
            lblManuallyESFPUnit.Enabled = bMechanicalExhaustEnabled And optESFPEnterManually.Checked

            ' The database decides from the form's current state whether the TU SFP controls are
            ' available, separately from the ventilation type.
            bSFP_TU_Enabled = basDatabase.Get_Zone_SFP_TU_Available_For_ZoneSettingsDialog(Me)

            optSFP_TU_UseDefault.Enabled = bSFP_TU_Enabled
            optSFP_TU_EnterManually.Enabled = bSFP_TU_Enabled

            lblSFP_TU_Default.Enabled = bSFP_TU_Enabled And optSFP_TU_UseDefault.Checked
            lblSFP_TU_Default_Unit.Enabled = bSFP_TU_Enabled And optSFP_TU_UseDefault.Checked
            nudSFP_TU.Enabled = bSFP_TU_Enabled And optSFP_TU_EnterManually.Checked
            lblSFP_TU_Unit.Enabled = bSFP_TU_Enabled And optSFP_TU_EnterManually.Checked

            ' Repopulating the combo for the current ventilation type replaces its items, so the
            ' previous text is saved first and put back. If that leaves no text, the no-DCV entry
            ' is used. For example, switching ventilation type keeps the chosen entry's text
            ' unless it comes back empty.
            Dim bPreviousDemandContVentTypeSetting As String
            bVentTypeChecked = optNatural.Checked
            bPreviousDemandContVentTypeSetting = cmbDemandControlledVentilationType.Text
            basDatabase.PopulateZoneDemandContVentTypeCombo(cmbDemandControlledVentilationType, bVentTypeChecked)
            cmbDemandControlledVentilationType.Text = bPreviousDemandContVentTypeSetting
            If cmbDemandControlledVentilationType.Text = "" Then
                cmbDemandControlledVentilationType.Text = _
                "No demand-controlled ventilation"
            End If
            cmbDemandControlledVentilationType.Enabled = bZonal

            ' Flow regulation type is editable only when zonal settings apply and
            ' IsZoneDemandContVentFlowRegTypeAvailable accepts the selected DCV type.
            cmbDemandControlledVentilationFlowRegulationType.Enabled = (bZonal And (IsZoneDemandContVentFlowRegTypeAvailable(cmbDemandControlledVentilationType.Text)))

            ' Night cooling hours, flow rate and SFP controls all follow chkNightCooling; within
            ' that, the SFP default label or manual input follows which SFP option is checked.
            bNightCooling = chkNightCooling.Checked

            lblNightCoolingMaxHours.Enabled = bNightCooling
            nudNightCoolingMaxHours.Enabled = bNightCooling
            lblNightCoolingMaxHoursUnit.Enabled = bNightCooling
            lblNightCoolingMaxFlowRate.Enabled = bNightCooling
            nudNightCoolingMaxFlowRate.Enabled = bNightCooling
            lblNightCoolingMaxFlowRateUnit.Enabled = bNightCooling

            optNightCoolingSFPUseDefault.Enabled = bNightCooling
            lblNightCoolingSFPDefault.Enabled = bNightCooling And optNightCoolingSFPUseDefault.Checked
            lblNightCoolingSFPDefaultUnit.Enabled = bNightCooling And optNightCoolingSFPUseDefault.Checked
            optNightCoolingSFPEnterManually.Enabled = bNightCooling
            nudNightCoolingSFP.Enabled = bNightCooling And optNightCoolingSFPEnterManually.Checked
            lblNightCoolingSFPEnterManuallyUnit.Enabled = bNightCooling And optNightCoolingSFPEnterManually.Checked

            IsInSetZonalTypeAndVentilationAvailability.Down()
        End If
    End Sub


    ''' <summary>
    ''' Loads the controls from m_cZone. Up/Down and SuspendLayout/ResumeLayout bracket the whole
    ''' load, so change handlers raised by the assignments below run inside that bracket.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()
        IsInPopulateSettingsFromClass.Up()
        Me.SuspendLayout()

        txtZoneName.Text = m_cZone.Name
        Me.chkIsZonePlaceholder.Checked = m_cZone.IsZonePlaceholder

        ' Pages are cleared and re-added in a fixed order, so each load starts from the full set
        ' regardless of what an earlier load removed. tab0 is added near the end, so page order
        ' differs from enum order.
        tabctrlZone.TabPages.Clear()
        tabctrlZone.TabPages.Add(Me.tab1FabricPerformance)
        tabctrlZone.TabPages.Add(Me.tab2HVACSettings)
        tabctrlZone.TabPages.Add(Me.tab3DHWSettings)
        tabctrlZone.TabPages.Add(Me.tab4VentilationSettings)
        tabctrlZone.TabPages.Add(Me.tabPageTUHeatRecovery)
        tabctrlZone.TabPages.Add(Me.tab5ExhaustSettings)
        tabctrlZone.TabPages.Add(Me.tab6LightingInformation)
        tabctrlZone.TabPages.Add(Me.tab7LightingControls)
        tabctrlZone.TabPages.Add(Me.tabPageTSC)
        tabctrlZone.TabPages.Add(Me.tab0SurfacesSameSpace)
        tabctrlZone.TabPages.Add(Me.tab8MCCladdingThermalBridges)
        tabctrlZone.TabPages.Add(Me.tab9NonMCCladdingThermalBridges)


        ' With default thermal bridges, both thermal bridge pages are removed, so they can be
        ' neither selected nor edited.
        If m_cZone.ThermalBridgeDefault = True Then
            tabctrlZone.TabPages.Remove(Me.tab9NonMCCladdingThermalBridges)
            tabctrlZone.TabPages.Remove(Me.tab8MCCladdingThermalBridges)
            chkUseThermDefault.Checked = True
        Else
            chkUseThermDefault.Checked = False
        End If

        ' Selection happens only after the page set is final, so a request for a removed page
        ' keeps the control's own selection.
        SetSelectedTab(m_SelectedTab)

        ' The air permeability updates run after the check box is set so that they see the zone's
        ' value.
        chkUseGlobalAirPerm.Checked = m_cZone.UseGlobalAirPerm
        UpdateAirPermAvailability()
        UpdateAirPermSetting()

        ' The grids below are built from m_EditThermalBridges, which CopyTo fills from the zone's
        ' ThermalBridge, rather than from m_cZone.ThermalBridge directly.
        m_cZone.ThermalBridge.CopyTo(m_EditThermalBridges)

        ' UpdateThermalBridge is held False while the grids are initialised and set True before
        ' the MC and non-MC update calls. Initialisation is skipped when accredited details are
        ' unavailable for the current type of analysis, but the two updates still run.
        m_EditThermalBridges.UpdateThermalBridge = False
        Dim cHVACType As clsHVACType
        Dim sHVACTYpeCode As String

        Dim bAvailable As Boolean = basConst.IsThermalBridgesAccreditedDetailsAvailable(basProjectVariables.g_sTypeOfAnalysis)
        If bAvailable = True Then
            'Populate the Non MC fabric tab controls
            m_EditThermalBridges.InitialiseNonMCThermalBridges(Me.GridNonMCThermalBridges, bAvailable)


            m_EditThermalBridges.InitialiseMCThermalBridges(Me.GridMCThermalBridges, bAvailable)

        End If

        m_EditThermalBridges.UpdateThermalBridge = True
        m_EditThermalBridges.UpdateThermalBridgesMC(Me.GridMCThermalBridges)
        m_EditThermalBridges.UpdateThermalBridgesNonMC(Me.GridNonMCThermalBridges)

        ' Building type is set before the activity combo is filled, because the activity list is
        ' built for the zone's building type.
        basDatabase.PopulateBuildingTypeComboBox(Me.cboBuildingType)
        cboBuildingType.Text = m_cZone.ZoneBuildingType
        basDatabase.PopulateZoneActivityComboBox(Me.cboZoneActivity, _
                                             m_cZone.ZoneBuildingType)
        basDatabase.PopulateSpaceTypeComboBox(Me.cboSpaceType)
        cboSpaceType.Text = m_cZone.ZoneSpaceType
        ' Any exception from setting the activity text is discarded so the rest of the dialog
        ' still loads, with the activity combo as it was populated.
        Try
            cboZoneActivity.Text = m_cZone.ZoneActivity
        Catch ex As Exception

        End Try


        ' Format "0.###" keeps up to three decimals: an area of 12.3456 shows as "12.346" and 20
        ' shows as "20".
        txtArea.Text = Format(m_cZone.GetFloorAreaInMetres, "0.###")
        vwuHeight.Init(m_cZone.ZoneHeight)
        m_ZoneActivityNumber = m_cZone.ZoneActivityNumber
        ' Each NumericUpDown Value assignment in this method throws ArgumentOutOfRangeException if
        ' the zone value lies outside that control's Minimum to Maximum range.
        optNatural.Checked = m_cZone.ZoneVentilationTypeNatural
        optMechanicalSupply.Checked = Not m_cZone.ZoneVentilationTypeNatural
        optSSFPUseDefault.Checked = m_cZone.SSFPUseDefault
        optSSFPEnterManually.Checked = Not m_cZone.SSFPUseDefault
        lblDefaultSSFP.Text = m_cZone.SSFPDefault
        nudSSFP.Value = CType(m_cZone.SSFPManual, Decimal)
        optESFPUseDefault.Checked = m_cZone.ESFPUseDefault
        optESFPEnterManually.Checked = Not m_cZone.ESFPUseDefault
        lblDefaultESFP.Text = m_cZone.ESFPDefault
        nudESFP.Value = CType(m_cZone.ESFPManual, Decimal)
        Dim sCurrentHeatRecoveryName As String

        ' The heat recovery list is rebuilt only when the zone's HVAC name resolves through
        ' FindHVAC. Otherwise the combo keeps its existing items, and the zone's HeatRecovery text
        ' is still applied.
        sHVACTYpeCode = m_cZone.GetHVACName
        cHVACType = FindHVAC(sHVACTYpeCode)
        If cHVACType Is Nothing = False Then
            basDatabase.PopulateHVACHeatRecoveryCombo(Me.cboHeatRecovery, _
                                                      cHVACType.HVACType, _
                                                      False)
        End If

        cboHeatRecovery.Text = m_cZone.HeatRecovery
        chkMechnicalExhaust.Checked = m_cZone.MechanicalExhaust
        nudMechExhaust.Value = CType(m_cZone.MechanicalExhaustValue, Decimal)
        chkDestratificationFansInZone.Checked = m_cZone.DestratificationFansInZone
        chkHepaFilters.Checked = m_cZone.HepaFilters

        If m_cZone.HepaFiltersUseDefault = True Then
            optVentilationHEPAFiltersUseDefault.Checked = True
        Else
            optVentilationHepaFiltersUseUserValue.Checked = True
        End If


        ' The SEFF default flag is numeric: any non-zero value selects the default option, and
        ' zero selects manual entry.
        If m_cZone.HeatRecoverySEFF_UseDefault <> 0 Then
            optHeatRecoverySEFF_UseDefault.Checked = True
        Else
            optHeatRecoverySEFF_EnterManually.Checked = True
        End If
        lblHeatRecoverySEFF_Default.Text = Format(m_cZone.HeatRecoverySEFF_Default, "0.00")
        nudHeatRecoverySEFF_UserInput.Value = CType(m_cZone.HeatRecoverySEFF_UserInput, Decimal)

        Dim sExhaustTYpe As String = m_cZone.MechExhaustType

        ' Only these three exact strings select an exhaust option; any other value, including
        ' empty, leaves the options as they were.
        If sExhaustTYpe = "Fan remote from zone" Then
            optMechanicalExhaustExtractFanRemoteFromTheZone.Checked = True
        ElseIf sExhaustTYpe = "Fan remote from zone with grease filter" Then
            optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Checked = True
        ElseIf sExhaustTYpe = "Fan within zone" Then
            optMechanicalExhaustExtractFanWithinTheZone.Checked = True
        End If

        ' The captions are built with vbNewLine, so each option shows its description on a second
        ' line.
        optMechanicalExhaustExtractFanRemoteFromTheZone.Text = "Extract fan is remote from the zone" & vbNewLine & "(Extract system serving multiple spaces)"
        optMechanicalExhaustExtractFanWithinTheZone.Text = "Extract fan is within the zone" & vbNewLine & "(Extract system serving a single room)"
        optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Text = "Extract fan is remote from the zone with grease filter" & vbNewLine & "(Extract system serving multiple spaces)"

        ' Any LightCase other than "DESIGN" or "CHOSEN", including empty, selects the unknown
        ' option.
        Select Case m_cZone.LightCase
            Case "DESIGN" : optFullLightingDesign.Checked = True
            Case "CHOSEN" : optLightingChosen.Checked = True
            Case Else : optLightingUnknown.Checked = True
        End Select


        basDatabase.PopulateLightTypeCombo(cboLightType)
        cboLightType.Text = m_cZone.LightType
        nudActualWattage.Value = CType(m_cZone.LightActWatt, Decimal)
        nudDesignIlluminance.Value = CType(m_cZone.DesignIlluminance, Decimal)
        optDesignIlluminanceUseDefault.Checked = m_cZone.DesignIlluminanceUseDefault
        optDesignIlluminanceEnterManually.Checked = Not m_cZone.DesignIlluminanceUseDefault
        nudBallastEff.Value = CType(m_cZone.LampBallastEFF, Decimal)
        nudLightOutputRatio.Value = CType(m_cZone.LightOutputRatio, Decimal)
        chkEfficientLamps.Checked = m_cZone.EfficientLampsSelected
        nudEfficientLamps.Value = CType(m_cZone.EfficientLampsValue, Decimal)
        chkAirExtractingLuminaires.Checked = m_cZone.AirExtractingLuminaires
        chkLocalManualSwitching.Checked = m_cZone.LocalManualSwitching
        chkPhotoelectric.Checked = m_cZone.Photoelectric
        chkConstantIlluminanceControl.Checked = m_cZone.ConstantIlluminanceControl
        optSwitching.Checked = m_cZone.Switching
        optDimming.Checked = Not m_cZone.Switching
        chkDifferentSensor.Checked = m_cZone.DifferentSensor
        basDatabase.PopulateOccupancySensingTypeCombo(cboOccupancySensingType)
        cboOccupancySensingType.Text = m_cZone.OccupancySensingType
        If m_cZone.TimeSwitching = True Then
            optTimeSwitchingYes.Checked = True
        Else
            optTimeSwitchingNo.Checked = True
        End If

        cboPhotoelectricType.Text = m_cZone.PhotoelectricType
        optUseParasiticDefault.Checked = m_cZone.UseParasiticDefault
        optUseParasiticManual.Checked = Not m_cZone.UseParasiticDefault
        nudParasiticPower.Value = CType(m_cZone.ParasiticPowerManual, Decimal)
        lblParasiticPowerDefault.Text = m_cZone.ParasiticPowerDefault
        ' These helpers take the building type and activity from the combos just filled. If the
        ' activity assignment above failed, they see the combo's text rather than the zone's.
        UpdateLightingDesignState(cboBuildingType.Text, _
                                  cboZoneActivity.Text)
        SetTimeSwitchingAvailability(cboBuildingType.Text, _
                                     cboZoneActivity.Text)
        UpdatePhotoelectricConstantIlluminanceControl()
        If m_cZone.AutomaticDaylightZoning = True Then
            optAutomaticDaylightZoningYES.Checked = True
        Else
            optAutomaticDaylightZoningNO.Checked = True
        End If
        nudAutomaticDaylightZoningNoPercentage.Value = CType(m_cZone.AutomaticDaylightZoningNoAreaPercentage, Decimal)
        ' Runs after both the yes/no option and the percentage are loaded, so it works from the
        ' zone's values.
        UpdateAutomaticDaylightZoning()
        chkOverrideZoneVolume.Checked = m_cZone.OverrideZoneVolume
        ' With an override, the stored volume is shown and editable; otherwise the zone's simple
        ' approximation is shown and the input is disabled.
        If m_cZone.OverrideZoneVolume = True Then
            nudZoneVolume.Value = CType(m_cZone.OverrideZoneVolumeValue, Decimal)
            nudZoneVolume.Enabled = True
        Else
            nudZoneVolume.Value = CType(m_cZone.GetVolumeInMetres_Simple_Approximation, Decimal)
            nudZoneVolume.Enabled = False
        End If

        ' HVAC controls are loaded before the availability pass near the end, so
        ' GetHVACNameCurrentSelected reads the zone's HVAC choice there.
        PopulateHVACSettingsFromClass()
        PopulateDHWSettingsFromClass()

        optUseParasiticOccupancySensingDefault.Checked = m_cZone.UseParasiticOccupancySensingDefault
        optUseParasiticOccupancySensingManual.Checked = Not m_cZone.UseParasiticOccupancySensingDefault
        nudParasiticPowerOccupancySensing.Value = CType(m_cZone.ParasiticPowerOccupancySensingManual, Decimal)
        ' Format "0.0000" always shows four decimals; for example, 0.25 shows as "0.2500".
        lblParasiticPowerOccupancySensingDefault.Text = Format(m_cZone.ParasiticPowerOccupancySensingDefault, _
                                                               "0.0000")
        UpdateOccupancySensing()

        If m_cZone.SFP_TU_UseDefault = True Then
            optSFP_TU_UseDefault.Checked = True
        Else
            optSFP_TU_EnterManually.Checked = True
        End If
        lblSFP_TU_Default.Text = Format(m_cZone.SFP_TU_Default, "0.00")

        nudSFP_TU.Value = CType(m_cZone.SFP_TU_UserInput, Decimal)

        ' Filled here for the zone's stored ventilation type;
        ' SetZonalTypeAndVentilationAvailability later refills it from optNatural and restores the
        ' text.
        basDatabase.PopulateZoneDemandContVentTypeCombo(Me.cmbDemandControlledVentilationType, _
                                                    m_cZone.ZoneVentilationTypeNatural)

        cmbDemandControlledVentilationType.Text = m_cZone.DemandContVentType

        basDatabase.PopulateZoneDemandContVentFlowRegTypeCombo(Me.cmbDemandControlledVentilationFlowRegulationType)
        cmbDemandControlledVentilationFlowRegulationType.Text = m_cZone.DemandContVentFlowRegType

        chkHeatrecoveryVariableEfficiency.Checked = m_cZone.HeatRecoveryVariableEfficiency

        chkNightCooling.Checked = m_cZone.NightCooling
        nudNightCoolingMaxHours.Value = CType(m_cZone.NightCoolingMaxHours, Decimal)
        nudNightCoolingMaxFlowRate.Value = CType(m_cZone.NightCoolingMaxFlowRate, Decimal)
        ' The night cooling SFP default flag is numeric; non-zero means the default is used.
        optNightCoolingSFPUseDefault.Checked = m_cZone.NightCoolingSFPUseDefault <> 0
        ' The default night cooling SFP label shows a fixed value formatted to two decimals, not
        ' one taken from the zone.
        lblNightCoolingSFPDefault.Text = Format(2.5F, "0.00")
        optNightCoolingSFPEnterManually.Checked = CBool(Not CLng(m_cZone.NightCoolingSFPUseDefault))
        nudNightCoolingSFP.Value = CType(m_cZone.NightCoolingSFPUserInput, Decimal)

        ' On a first Initialise this call has no effect, because m_IsInitialized is still False
        ' here.
        SetZonalTypeAndVentilationAvailability()

        ' The zone's own data objects are handed to the surface and TSC controls; Initialise
        ' clones them beforehand.
        Me.ctlZoneSurfacesSameSpace.Init(m_cZone.SameSpaceSurfaceData)
        ' Fit-out area can be edited only for shell-and-core projects, but its checked state is
        ' loaded either way.
        chkZoneShellAndCoreIsFitoutArea.Enabled = basProjectVariables.g_bBuildingShellAndCore
        chkZoneShellAndCoreIsFitoutArea.Checked = m_cZone.ZoneShellAndCoreIsFitoutArea

        ctlZoneTSCData.Init(m_cZone.ZoneTSCData)

        UpdateLightCaseOptionButtonsEnabledState()

        Me.ResumeLayout()
        IsInPopulateSettingsFromClass.Down()
    End Sub
    ''' <summary>
    ''' Fills cboHVACType with the Name of each entry in the global HVAC list, then selects either
    ''' the zone's named HVAC or the list default.
    ''' </summary>
    Private Sub PopulateHVACSettingsFromClass()
        Dim cHVACTypes As clsHVACTypes = basGlobalSettings.HVACTypes
        Dim sGrouiceHVACList As ArrayList = cHVACTypes.HVACTypes
        chkHVACUseDefault.Enabled = (sGrouiceHVACList.Count > 0)
        Dim cHVACType As clsHVACType
        Me.chkHVACUseHVACForThisZone.Checked = m_cZone.UseHVAC
        cboHVACType.Items.Clear()
        For iLoop As Integer = 0 To sGrouiceHVACList.Count - 1
            cHVACType = CType(sGrouiceHVACList.Item(iLoop), clsHVACType)
            cboHVACType.Items.Add(cHVACType.Name)
        Next
        ' A stored HVAC name selects that entry and turns the default off. With no name, the
        ' default is used, and its index is applied only when it lies within the list. For
        ' example, with 3 types and a default index of 5, the stored index is reset to 0 and no
        ' entry is selected.
        If m_cZone.HVACTypeName.Length > 0 Then
            cboHVACType.SelectedItem = m_cZone.HVACTypeName
            ' A change to this Checked value raises chkHVACUseDefault_CheckedChanged, which runs
            ' UpdateHVACSettings.
            chkHVACUseDefault.Checked = False
        Else
            If cboHVACType.Items.Count > 0 Then
                If cHVACTypes.HVACTypesDefaultInteger >= 0 And cHVACTypes.HVACTypesDefaultInteger < sGrouiceHVACList.Count Then
                    cboHVACType.SelectedIndex = cHVACTypes.HVACTypesDefaultInteger
                Else
                    cHVACTypes.HVACTypesDefaultInteger = 0
                End If
            End If
            chkHVACUseDefault.Checked = True
        End If
        UpdateHVACSettings()

        cHVACTypes = Nothing
        sGrouiceHVACList = Nothing
    End Sub
    ''' <summary>
    ''' Enables the HVAC combo only when the zone uses HVAC and not the default, and reapplies the
    ''' default index while the default is on. It then re-runs the ventilation availability pass,
    ''' because the selected HVAC decides the vent note.
    ''' </summary>
    Private Sub UpdateHVACSettings()
        Dim cHVACTypes As clsHVACTypes = basGlobalSettings.HVACTypes
        Dim sGrouiceHVACList As ArrayList = cHVACTypes.HVACTypes
        cboHVACType.Enabled = chkHVACUseHVACForThisZone.Checked And Not chkHVACUseDefault.Checked
        chkHVACUseDefault.Enabled = chkHVACUseHVACForThisZone.Checked
        If chkHVACUseDefault.Checked Then
            If cboHVACType.Items.Count > 0 Then
                If cHVACTypes.HVACTypesDefaultInteger >= 0 And cHVACTypes.HVACTypesDefaultInteger < sGrouiceHVACList.Count Then
                    ' A change of SelectedIndex raises cboHVACType_SelectedIndexChanged, which
                    ' calls this method again. The nested call assigns the same index, which
                    ' raises no further event, so the chain ends there.
                    cboHVACType.SelectedIndex = cHVACTypes.HVACTypesDefaultInteger
                Else
                    cHVACTypes.HVACTypesDefaultInteger = 0
                End If
            End If
        End If
        SetZonalTypeAndVentilationAvailability()
    End Sub

    ''' <summary>
    ''' This handler and the two below share UpdateHVACSettings, so a change to any HVAC control
    ''' refreshes the combo state and ventilation availability.
    ''' </summary>
    Private Sub chkHVACUseHVACForThisZone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHVACUseHVACForThisZone.CheckedChanged
        UpdateHVACSettings()
    End Sub

    Private Sub chkHVACUseDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHVACUseDefault.CheckedChanged
        UpdateHVACSettings()
    End Sub

    Private Sub cboHVACType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHVACType.SelectedIndexChanged
        UpdateHVACSettings()
    End Sub

    ''' <summary>
    ''' Public. Fills cboDHWType with the Name of each entry in the global DHW list, then applies
    ''' the zone's DHW name as text and its pipe length, which must lie within the NumericUpDown
    ''' range.
    ''' </summary>
    Public Sub PopulateDHWSettingsFromClass()
        Dim cHVACType As clsDHWType = Nothing
        Dim cHVACTypes As clsDHWTypes = basGlobalSettings.DHWTypes
        Dim sGrouiceHVACList As ArrayList = cHVACTypes.DHWTypes

        cboDHWType.Items.Clear()
        For iLoop As Integer = 0 To sGrouiceHVACList.Count - 1
            cHVACType = CType(sGrouiceHVACList.Item(iLoop), clsDHWType)
            cboDHWType.Items.Add(cHVACType.Name)
        Next

        cboDHWType.Text = m_cZone.DHWTypeName
        nudDHWPipeLength.Value = CType(m_cZone.DHWPipeLength, Decimal)
    End Sub
End Class
