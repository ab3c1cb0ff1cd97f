' Copies the zone dialog's control values into the zone object held in m_cZone and handles the
' dialog's buttons and control events. OK runs PopulateClassFromSettings, which validates through
' AreSettingsValid, writes every setting and renames references to the zone before the form is
' tagged "OK" and hidden. Cancel puts backed-up surface and TSC data back on the zone, tags the
' form "Cancel" and hides it. Most change handlers re-run an Update or Set helper that enables,
' disables or fills dependent controls from the current check, option and combo states. Many
' handlers do nothing while IsInPopulateSettingsFromClass is non-zero, and the activity number
' kept in m_ZoneActivityNumber by the combo handlers is stored on the zone at OK.
Partial Public Class frmZone
    Inherits System.Windows.Forms.Form

#Region "Populate Zone Class From Controls"

    ''' <summary>
    ''' Returns False without writing any zone field when validation fails or the rename warning is
    ''' not accepted. Otherwise it writes all settings in one pass and returns True, so the zone is
    ''' never left half-updated by a rejected OK.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean

        If AreSettingsValid() = False Then Return False

        '10/09/2013 We need to get rid of the adjacency between zone and zones, zone and external. When we change the name of the zone and there are adjacent surfaces to this zone, warning the users.
        'Although using userform/dialog for warning is not allowed, but changing name of zone is not something that we do often. 

        If m_cZone.Name <> txtZoneName.Text AndAlso AdjacencyWarningIgnored(Me) = False Then
            ' Exits before the name or any other field is assigned, so declining the adjacency
            ' warning leaves the zone exactly as it was.
            Return False
        End If

        ' The new name is stored only after AreSettingsValid has rejected blank names and names
        ' already used by another zone.
        m_cZone.Name = txtZoneName.Text

        m_cZone.IsZonePlaceholder = chkIsZonePlaceholder.Checked

        ' 2014-06-20
        m_cZone.ThermalBridgeDefault = chkUseThermDefault.Checked

        ' Building type, activity and space type are stored as the combo texts, so an empty combo
        ' stores an empty string.
        m_cZone.ZoneBuildingType = cboBuildingType.Text
        m_cZone.ZoneActivity = cboZoneActivity.Text
        ' Comes from the combo change handlers; it is 0 when either combo was empty or the
        ' activity was not defined for the building type.
        m_cZone.ZoneActivityNumber = m_ZoneActivityNumber
        m_cZone.ZoneSpaceType = cboSpaceType.Text

        ' 2013-12-31
        m_cZone.UseGlobalAirPerm = chkUseGlobalAirPerm.Checked
        ' The manual permeability is written only when the global value is not used. While the
        ' global value is used, the previously stored manual value is kept, and
        ' UpdateAirPermSetting shows it again when the box is unticked.
        If chkUseGlobalAirPerm.Checked = False Then
            m_cZone.AirPermeabilityManual = CSng(nudAirPermeability.Value)
        End If

        m_cZone.ZoneVentilationTypeNatural = optNatural.Checked
        m_cZone.SSFPUseDefault = optSSFPUseDefault.Checked
        ' The default specific fan power is taken from the label's displayed text, not from a
        ' recomputed value.
        m_cZone.SSFPDefault = lblDefaultSSFP.Text
        m_cZone.SSFPManual = CSng(nudSSFP.Value)


        m_cZone.ESFPUseDefault = optESFPUseDefault.Checked
        m_cZone.ESFPDefault = lblDefaultESFP.Text
        m_cZone.ESFPManual = CSng(nudESFP.Value)

        ' Heat recovery is stored as the combo text; the mechanical exhaust value is stored even
        ' when the exhaust box is unticked.
        m_cZone.HeatRecovery = cboHeatRecovery.Text
        m_cZone.MechanicalExhaust = chkMechnicalExhaust.Checked
        m_cZone.MechanicalExhaustValue = CSng(nudMechExhaust.Value)

        ' 2013-11-04
        m_cZone.DestratificationFansInZone = chkDestratificationFansInZone.Checked

        ' 2013-11-13
        m_cZone.HepaFilters = chkHepaFilters.Checked
        m_cZone.HepaFiltersUseDefault = optVentilationHEPAFiltersUseDefault.Checked

        ' 2013-12-31
        m_cZone.HeatRecoverySEFF_UseDefault = CInt(optHeatRecoverySEFF_UseDefault.Checked)
        m_cZone.HeatRecoverySEFF_Default = basMain.SafeCSng(lblHeatRecoverySEFF_Default.Text, False)
        ' The numeric box value is turned into a string and passed through SafeCSng rather than
        ' converted with CSng directly as the other boxes are.
        m_cZone.HeatRecoverySEFF_UserInput = basMain.SafeCSng(CStr(nudHeatRecoverySEFF_UserInput.Value), False)

        ' If none of the three extract fan options is checked, the zone keeps its existing
        ' MechExhaustType.
        If optMechanicalExhaustExtractFanRemoteFromTheZone.Checked Then
            m_cZone.MechExhaustType = "Fan remote from zone"
        ElseIf optMechanicalExhaustExtractFanWithinTheZone.Checked Then
            m_cZone.MechExhaustType = "Fan within zone"
        ElseIf optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter.Checked Then
            m_cZone.MechExhaustType = "Fan remote from zone with grease filter"
        End If
        ' Anything other than the design or chosen option, including no option checked, falls
        ' through to "UNKNOWN".
        If optFullLightingDesign.Checked Then
            m_cZone.LightCase = "DESIGN"
        ElseIf optLightingChosen.Checked Then
            m_cZone.LightCase = "CHOSEN"
        Else
            m_cZone.LightCase = "UNKNOWN"
        End If

        m_cZone.LightType = cboLightType.Text
        ' The actual wattage is stored even when its box is disabled because the full lighting
        ' design option is not selected.
        m_cZone.LightActWatt = CSng(nudActualWattage.Value)

        m_cZone.DesignIlluminance = CSng(nudDesignIlluminance.Value)
        m_cZone.DesignIlluminanceUseDefault = optDesignIlluminanceUseDefault.Checked

        m_cZone.LampBallastEFF = CSng(nudBallastEff.Value)

        m_cZone.LightOutputRatio = CSng(nudLightOutputRatio.Value)

        m_cZone.EfficientLampsSelected = chkEfficientLamps.Checked
        m_cZone.EfficientLampsValue = CSng(nudEfficientLamps.Value)
        m_cZone.AirExtractingLuminaires = chkAirExtractingLuminaires.Checked

        m_cZone.LocalManualSwitching = chkLocalManualSwitching.Checked

        m_cZone.Photoelectric = chkPhotoelectric.Checked
        m_cZone.ConstantIlluminanceControl = chkConstantIlluminanceControl.Checked
        m_cZone.Switching = optSwitching.Checked
        m_cZone.DifferentSensor = chkDifferentSensor.Checked
        m_cZone.OccupancySensingType = cboOccupancySensingType.Text
        m_cZone.TimeSwitching = optTimeSwitchingYes.Checked

        m_cZone.PhotoelectricType = cboPhotoelectricType.Text
        m_cZone.UseParasiticDefault = optUseParasiticDefault.Checked
        m_cZone.ParasiticPowerManual = CSng(nudParasiticPower.Value)
        ' The parasitic power defaults are parsed from the label text through SafeCSng, while the
        ' manual values come straight from the numeric boxes.
        m_cZone.ParasiticPowerDefault = basMain.SafeCSng(lblParasiticPowerDefault.Text, False)
        m_cZone.UseParasiticOccupancySensingDefault = optUseParasiticOccupancySensingDefault.Checked
        m_cZone.ParasiticPowerOccupancySensingManual = CSng(nudParasiticPowerOccupancySensing.Value)
        m_cZone.ParasiticPowerOccupancySensingDefault = basMain.SafeCSng(lblParasiticPowerOccupancySensingDefault.Text, False)

        ' 2013-11-04
        If optAutomaticDaylightZoningYES.Checked Then
            ' If neither option is checked, AutomaticDaylightZoning keeps its previous value.
            m_cZone.AutomaticDaylightZoning = True
        ElseIf optAutomaticDaylightZoningNO.Checked Then
            m_cZone.AutomaticDaylightZoning = False
        End If
        m_cZone.AutomaticDaylightZoningNoAreaPercentage = CSng(nudAutomaticDaylightZoningNoPercentage.Value)


        ' Thermal bridge edits made in the two grids build up in m_EditThermalBridges through the
        ' CellChange handlers and reach the zone only here, on OK.
        m_EditThermalBridges.CopyTo(m_cZone.ThermalBridge)

        '2015-05-13
        m_cZone.OverrideZoneVolume = Me.chkOverrideZoneVolume.Checked
        ' The override volume is written only while the override box is ticked, and it is read
        ' from the box's Text through SafeCsng.
        If Me.chkOverrideZoneVolume.Checked Then m_cZone.OverrideZoneVolumeValue = SafeCsng(Me.nudZoneVolume.Text, False)

        ' 2014-01-20, Outside form visibility rules
        If chkHVACUseDefault.Checked = False Then
            ' An empty HVACTypeName records that the default HVAC type is used; otherwise the
            ' chosen combo text is stored.
            m_cZone.HVACTypeName = cboHVACType.Text
        Else
            m_cZone.HVACTypeName = ""
        End If

        m_cZone.UseHVAC = chkHVACUseHVACForThisZone.Checked

        ' 2014-02-04
        m_cZone.DHWTypeName = Me.cboDHWType.Text
        m_cZone.DHWPipeLength = CSng(nudDHWPipeLength.Value)

        ' 2014-06-12
        ' 2014-06-11

        m_cZone.ZoneShellAndCoreIsFitoutArea = chkZoneShellAndCoreIsFitoutArea.Checked

        ' 2014-06-20
        ' 2014-06-25
        m_cZone.SFP_TU_UseDefault = optSFP_TU_UseDefault.Checked
        m_cZone.SFP_TU_UserInput = CSng(nudSFP_TU.Value)

        ' 2014-07-08
        m_cZone.DemandContVentType = cmbDemandControlledVentilationType.Text
        m_cZone.DemandContVentFlowRegType = cmbDemandControlledVentilationFlowRegulationType.Text

        ' 2014-09-18
        m_cZone.HeatRecoveryVariableEfficiency = chkHeatrecoveryVariableEfficiency.Checked

        ' 2014-09-18 (new)
        m_cZone.NightCooling = chkNightCooling.Checked
        m_cZone.NightCoolingMaxHours = CSng(nudNightCoolingMaxHours.Value)
        m_cZone.NightCoolingMaxFlowRate = CSng(nudNightCoolingMaxFlowRate.Value)
        ' CInt on a Boolean gives -1 for True and 0 for False, so this flag is stored as -1 or 0
        ' rather than True or False.
        m_cZone.NightCoolingSFPUseDefault = CInt(optNightCoolingSFPUseDefault.Checked)
        m_cZone.NightCoolingSFPUserInput = CSng(nudNightCoolingSFP.Value)

        ' Reached only after every field has been written.
        Return True

    End Function


    ''' <summary>
    ''' Runs its checks in a fixed order as one ElseIf chain. The first check that fails shows a
    ''' message, moves the focus (and for some checks the tab) to the offending control and returns
    ''' False. The surface and HVAC validation strings are computed up front, before the name
    ''' checks, whichever check ends up failing.
    ''' </summary>
    Private Function AreSettingsValid() As Boolean

        '2014-04-30 Validate surfaces in zone.
        Dim sSameSpaceSurfaceValidate As String = m_cZone.SameSpaceSurfaceData.Validate(0)

        ' Passed to vwuHeight.ValidateControl and shown as the message when the height check
        ' fails.
        Dim sZoneHeightError As String = ""

        ' An empty result means the HVAC settings are acceptable. Any other text is shown to the
        ' user as the error.
        Dim sHVACValidation As String = clsZone.CheckZoneHVACValidity(Me.txtZoneName.Text, cboSpaceType.Text, Me.chkHVACUseHVACForThisZone.Checked, Me.chkIsZonePlaceholder.Checked, modZone.eZoneType.PRIRARIA)
        If txtZoneName.Text = "" Then
            ReportInformation("Zone Name cannot be blank.", Nothing)
            Me.txtZoneName.Focus()
            Return False
        ElseIf txtZoneName.Text <> m_OriginalName AndAlso FindZone(txtZoneName.Text) IsNot Nothing Then

            If FindZone(txtZoneName.Text) IsNot Nothing Then
                ' Keeping m_OriginalName is exempt from the duplicate test, so a zone whose name
                ' is unchanged is never reported as clashing with itself.
                ReportInformation("The Zone Name (" & Me.txtZoneName.Text & ") you are trying to change to already exists. Please select another name.", Nothing)
                Me.txtZoneName.Focus()
                Return False
            End If

        ElseIf chkHVACUseHVACForThisZone.Checked = True And chkHVACUseDefault.Checked = False And cboHVACType.Text = "" And chkHVACUseDefault.Enabled = True AndAlso HVACTypes.HVACTypes.Count > 0 Then

            '2014-04-08               ------------------------->         This happens when there is no Database Information for the 
            If HVACTypes.HVACTypes.Count > 0 Then '                   the building type and currently chosen zone activity.

                ' Raised only when HVAC is wanted, the default box is enabled and unticked, no
                ' type is chosen, and at least one HVAC type exists. With an empty HVACTypes list
                ' the blank combo is accepted.
                Const sError As String = "You have selected to not use the default HVAC Type, but you did not select the HVAC Type to be used. Please select the HVAC Type to be used."
                ' Switching to the HVAC tab first makes the combo that gets the focus visible.
                SetSelectedTab(eZoneSettingsTab.Tab_2_HVACSettings)
                ReportInformation(sError, Nothing)
                Me.cboHVACType.Focus()
                Return False

            End If


        ElseIf sHVACValidation <> "" Then
            ' Reached only when the name and HVAC type checks above passed.
            SetSelectedTab(eZoneSettingsTab.Tab_2_HVACSettings)
            ReportInformation(sHVACValidation, Nothing)
            chkHVACUseHVACForThisZone.Focus()
            Return False

        ElseIf cboLightType.Text = "" Then
            ' A lamp type is required whatever lighting case is selected, which matches the label
            ' text set in UpdateLightingDesignState.
            Me.tabctrlZone.SelectedTab = tab6LightingInformation
            ReportInformation("You have to select a Lamp Type.", Nothing)
            cboLightType.Focus()
            Return False

            '2014-04-30 Zone Same Surafce Data Validation
        ElseIf sSameSpaceSurfaceValidate.Length > 0 Then

            ' Any non-empty text from the surface data's Validate call blocks OK, and that text is
            ' appended to the message shown.
            Me.tabctrlZone.SelectedTab = tab0SurfacesSameSpace
            ReportInformation("You have to resolve the following issues with the surfaces inside zone:" & vbCrLf & vbCrLf & sSameSpaceSurfaceValidate, Nothing)
            ctlZoneSurfacesSameSpace.Focus()
            Return False

        ElseIf Not vwuHeight.ValidateControl(sZoneHeightError) Then

            ' The height check runs last, so a height error is shown only once every earlier check
            ' has passed.
            ReportInformation(sZoneHeightError, Nothing)
            Me.vwuHeight.Focus()
            Return False


        End If

        ' Reached only when no check in the chain failed.
        Return True


    End Function

#End Region

#Region "CommandClick"

    ''' <summary>
    ''' Any exception is reported in a message box and the form stays open, so the user can correct
    ''' the input and try again.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Validation and writing come first, so references are renamed only once the new name
            ' has been accepted and stored on the zone.
            If Not PopulateClassFromSettings() Then Exit Sub

            '2014-02-18 Rename all references to the zone (especially in the rooms!)
            RenameObjectReferences(m_OriginalName, m_cZone, basRenaming.eExternalInternal.NOT_DEFINED)

            Me.Tag = "OK"
            ' Hide keeps the form instance alive, so its Tag and m_cZone stay readable after the
            ' dialog closes.
            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region


#Region "Form Level Events and Methods Handlers" '*************************************


    ''' <summary>
    ''' Discards the edited same-space surface data and TSC data by cleaning them up and putting the
    ''' backup objects back on the zone. In this file the other zone fields are written only by
    ''' PopulateClassFromSettings on OK, so they need no restore here.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try


            '2014-04-30 Zone Same Surafce Data Validation
            'When pressing cancel button reinstate to original values
            m_cZone.SameSpaceSurfaceData.CleanUp()
            m_cZone.SameSpaceSurfaceData = Nothing
            ' Setting the property to Nothing first and then to the backup leaves the zone
            ' pointing at the backup object.
            m_cZone.SameSpaceSurfaceData = m_cZoneSameSpaceSurfaceDataBACKUP

            m_cZone.ZoneTSCData.CleanUp()
            m_cZone.ZoneTSCData = Nothing
            m_cZone.ZoneTSCData = m_cZoneTSCDataBACKUP

            Me.Tag = "Cancel"
            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Works out the activity number for the new activity: 0 when either combo is empty or the
    ''' activity is not defined for the building type, otherwise the number from the database. It
    ''' then refreshes lighting and time switching controls that depend on the pair.
    ''' </summary>
    Private Sub cboZoneActivity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoneActivity.SelectedIndexChanged

        Try

            Dim sZoneBuildingType As String
            Dim sZoneActivityType As String

            sZoneBuildingType = Me.cboBuildingType.Text
            sZoneActivityType = Me.cboZoneActivity.Text

            If sZoneBuildingType <> "" And sZoneActivityType <> "" Then

                If IsZoneActivityDefined_By_ActivityName(sZoneBuildingType, sZoneActivityType) Then
                    m_ZoneActivityNumber = basDatabase.GetActivityNumber(Me.cboBuildingType.Text, Me.cboZoneActivity.Text)
                Else
                    m_ZoneActivityNumber = 0
                End If

            Else
                m_ZoneActivityNumber = 0
            End If

            ' The lamp type list is rebuilt and then set back to the lamp type stored on the zone,
            ' not the one last picked in the combo.
            PopulateLightTypeCombo(Me.cboLightType)
            cboLightType.Text = m_cZone.LightType

            ' Unlike the building type handler, this one also re-evaluates time switching
            ' availability.
            SetTimeSwitchingAvailability(cboBuildingType.Text, cboZoneActivity.Text)
            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Enables all three lighting case options whatever state the form is in.
    ''' </summary>
    Private Sub UpdateLightCaseOptionButtonsEnabledState()

        optLightingChosen.Enabled = True
        optFullLightingDesign.Enabled = True
        optLightingUnknown.Enabled = True

    End Sub

    ''' <summary>
    ''' Enables the controls that belong to the selected lighting case and fills the default design
    ''' illuminance. The wattage box is enabled only for full design, and ballast efficacy and light
    ''' output ratio only for chosen. The building type and activity arguments affect only the
    ''' default lux label.
    ''' </summary>
    Private Sub UpdateLightingDesignState(ByVal sZoneBuildingType As String, ByVal sZoneActivityType As String)

        lblLightType.Text = "Lamp type (Define in any case)"

        Dim bIsEnabled As Boolean = False

        bIsEnabled = optFullLightingDesign.Checked
        lblLightingFullDesignTotalWattage.Enabled = bIsEnabled
        nudActualWattage.Enabled = bIsEnabled
        lblLightingFullDesignTotalWattageUnit.Enabled = bIsEnabled


        grpDesignIlluminance.Enabled = True
        optDesignIlluminanceUseDefault.Enabled = True
        optDesignIlluminanceEnterManually.Enabled = True
        ' The design illuminance group is always enabled. Only the default label or the manual box
        ' inside it becomes active, depending on which option is checked.
        lblDesignIlluminanceDefault.Enabled = optDesignIlluminanceUseDefault.Checked
        lblDesignIlluminanceUseDefault.Enabled = optDesignIlluminanceUseDefault.Checked
        nudDesignIlluminance.Enabled = optDesignIlluminanceEnterManually.Checked
        lblDesignIlluminanceEnterManually.Enabled = optDesignIlluminanceEnterManually.Checked

        ' Or evaluates both tests, which is harmless here because IsNullOrEmpty accepts Nothing.
        If String.IsNullOrEmpty(sZoneBuildingType) Or String.IsNullOrEmpty(sZoneActivityType) Then
            lblDesignIlluminanceDefault.Text = ""
        Else
            Dim lux As Single
            lux = GetActivityLightLuxDesign(sZoneBuildingType, sZoneActivityType)
            ' For example, a looked-up value of 500 is shown as "500.00".
            lblDesignIlluminanceDefault.Text = Format(lux, "0.00")
        End If

        bIsEnabled = optLightingChosen.Checked
        lblLumensWatt.Enabled = bIsEnabled
        nudBallastEff.Enabled = bIsEnabled
        lblLumensWattUnit.Enabled = bIsEnabled
        lblLightOutputRatio.Enabled = bIsEnabled
        nudLightOutputRatio.Enabled = bIsEnabled

        lblLightType.Enabled = True
        cboLightType.Enabled = True

    End Sub

    Private Sub optFullLightingDesign_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optFullLightingDesign.CheckedChanged

        Try
            ' Skipped while the form is being filled from the zone, so programmatic option changes
            ' during loading do not re-run the lighting update.
            If IsInPopulateSettingsFromClass.IsZero = False Then Exit Sub

            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub optLightingUnknown_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optLightingUnknown.CheckedChanged

        Try
            If IsInPopulateSettingsFromClass.IsZero = False Then Exit Sub

            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub optLightingChosen_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optLightingChosen.CheckedChanged

        Try
            If IsInPopulateSettingsFromClass.IsZero = False Then Exit Sub

            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Ticking or unticking efficient lamps re-evaluates time switching for the current building
    ''' type and activity.
    ''' </summary>
    Private Sub chkEfficientLamps_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEfficientLamps.CheckedChanged
        Try

            SetTimeSwitchingAvailability(cboBuildingType.Text, cboZoneActivity.Text)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' The photoelectric box drives both the sensor and parasitic controls and the availability of
    ''' automatic daylight zoning.
    ''' </summary>
    Private Sub chkPhotoelectric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhotoelectric.CheckedChanged
        Try

            UpdatePhotoelectricConstantIlluminanceControl()
            UpdateAutomaticDaylightZoning()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub chkConstantIlluminanceControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConstantIlluminanceControl.CheckedChanged
        Try

            UpdatePhotoelectricConstantIlluminanceControl()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub chkLocalManualSwitching_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocalManualSwitching.CheckedChanged

        Try

            UpdateAutomaticDaylightZoning()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the daylight zoning group when GetAutomaticDaylightZoningAvailable allows it for the
    ''' current manual switching and photoelectric states.
    ''' </summary>
    Private Sub UpdateAutomaticDaylightZoning()

        Dim bIsEnabled As Boolean


        bIsEnabled = GetAutomaticDaylightZoningAvailable(chkLocalManualSwitching.Checked, chkPhotoelectric.Checked)

        grpAutomaticDaylightZoning.Enabled = bIsEnabled
        optAutomaticDaylightZoningYES.Enabled = bIsEnabled
        optAutomaticDaylightZoningNO.Enabled = bIsEnabled
        ' The percentage box needs both availability and the NO option. For example, available
        ' with YES checked leaves it disabled.
        nudAutomaticDaylightZoningNoPercentage.Enabled = bIsEnabled And optAutomaticDaylightZoningNO.Checked

    End Sub

    ''' <summary>
    ''' Switching, dimming and the separate sensor need photoelectric control, while the sensor type
    ''' and parasitic options need photoelectric or constant illuminance control. For example, with
    ''' photoelectric off, constant illuminance on and manual parasitic selected, the switching
    ''' options are disabled but the sensor type combo and manual parasitic box are enabled.
    ''' </summary>
    Private Sub UpdatePhotoelectricConstantIlluminanceControl()

        optSwitching.Enabled = chkPhotoelectric.Checked
        optDimming.Enabled = chkPhotoelectric.Checked
        chkDifferentSensor.Enabled = chkPhotoelectric.Checked

        lblPhotoelectricType.Enabled = chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked
        cboPhotoelectricType.Enabled = chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked
        optUseParasiticDefault.Enabled = chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked
        optUseParasiticManual.Enabled = chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked
        ' The default parasitic label and its unit are enabled only with the default option, and
        ' the manual box and its unit only with the manual option.
        lblParasiticPowerDefault.Enabled = (chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked) And optUseParasiticDefault.Checked
        nudParasiticPower.Enabled = (chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked) And optUseParasiticManual.Checked

        lblParasiticPowerUnit.Enabled = (chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked) And optUseParasiticManual.Checked
        lblParasiticPowerDefaultUnit.Enabled = (chkPhotoelectric.Checked Or chkConstantIlluminanceControl.Checked) And optUseParasiticDefault.Checked


    End Sub

    ''' <summary>
    ''' Unlike most handlers here this one has no Try block. It refreshes only when no population
    ''' from the zone is in progress.
    ''' </summary>
    Private Sub optUseParasiticDefault_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optUseParasiticDefault.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            UpdatePhotoelectricConstantIlluminanceControl()
        End If
    End Sub

    Private Sub optUseParasiticManual_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optUseParasiticManual.CheckedChanged
        If IsInPopulateSettingsFromClass.IsZero Then
            UpdatePhotoelectricConstantIlluminanceControl()
        End If
    End Sub

    ''' <summary>
    ''' In column 1 below row 0, any non-numeric, non-empty entry is cleared. For example, "abc"
    ''' becomes empty while "12.5" and an empty cell stay as they are. The whole grid is then read
    ''' back into the working thermal bridge copy.
    ''' </summary>
    Private Sub GridMCThermalBridges_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles GridMCThermalBridges.CellChange
        Try

            If e.Col = 1 And e.Row > 0 Then
                Dim sValue As String = GridMCThermalBridges.Cell(e.Row, e.Col).Text
                If Not IsNumeric(sValue) And sValue <> "" Then
                    GridMCThermalBridges.Cell(e.Row, e.Col).Text = ""
                End If
            End If
            m_EditThermalBridges.UpdateThermalBridgesMC(GridMCThermalBridges)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule as the MC grid: column 1 below row 0 keeps only numbers or empty text before the
    ''' grid is read into the working copy.
    ''' </summary>
    Private Sub GridNonMCThermalBridges_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles GridNonMCThermalBridges.CellChange
        Try

            If e.Col = 1 And e.Row > 0 Then
                Dim sValue As String = GridNonMCThermalBridges.Cell(e.Row, e.Col).Text
                If Not IsNumeric(sValue) And sValue <> "" Then
                    GridNonMCThermalBridges.Cell(e.Row, e.Col).Text = ""
                End If
            End If
            m_EditThermalBridges.UpdateThermalBridgesNonMC(GridNonMCThermalBridges)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the two cladding thermal bridge tabs when defaults are used and adds them back when
    ''' they are not. Tabs.Add appends, so the tabs come back at the end of the tab strip in the
    ''' order MC then non-MC. Layout is suspended during the change and the fabric performance tab
    ''' is then selected.
    ''' </summary>
    Private Sub chkUseThermDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseThermDefault.CheckedChanged

        Try

            ' Skipped while the form is being filled from the zone, so the tab set is not changed
            ' by loading.
            If IsInPopulateSettingsFromClass.IsZero = False Then Exit Sub

            tabctrlZone.SuspendLayout()
            SuspendLayout()

            If chkUseThermDefault.Checked Then
                tabctrlZone.TabPages.Remove(tab9NonMCCladdingThermalBridges)
                tabctrlZone.TabPages.Remove(tab8MCCladdingThermalBridges)
            Else
                tabctrlZone.TabPages.Add(tab8MCCladdingThermalBridges)
                tabctrlZone.TabPages.Add(tab9NonMCCladdingThermalBridges)
            End If
            tabctrlZone.SelectedTab = tab1FabricPerformance

            ResumeLayout()
            tabctrlZone.ResumeLayout()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' A placeholder zone hides the tabs and most zone fields. The zone volume controls also need
    ''' an Ireland analysis: a non-placeholder zone in another analysis type still hides them.
    ''' </summary>
    Private Sub SetControls()

        Dim visible As Boolean = Not chkIsZonePlaceholder.Checked

        tabctrlZone.Visible = visible
        cboBuildingType.Visible = visible
        cboZoneActivity.Visible = visible
        nudAirPermeability.Visible = visible
        GroupBoxThermalBridgeSettings.Visible = visible
        lblBuildingType.Visible = visible
        lblZoneActivity.Visible = visible
        lblUnit.Visible = visible
        GrpAirPermeability.Visible = visible
        lblArea.Visible = visible
        txtArea.Visible = visible
        vwuHeight.Visible = visible

        Dim visibleI As Boolean = IsCalculationForIreland(g_sTypeOfAnalysis)
        Me.lblZoneVolume.Visible = visible And visibleI
        Me.nudZoneVolume.Visible = visible And visibleI
        Me.chkOverrideZoneVolume.Visible = visible And visibleI
        Me.lblZoneVolumeExplanation.Visible = visible And visibleI
        Me.pnlZoneVolume.Visible = visible And visibleI

    End Sub

    ''' <summary>
    ''' Re-evaluates ventilation availability only when both
    ''' IsInSetZonalTypeAndVentilationAvailability and IsInPopulateSettingsFromClass report zero,
    ''' which keeps changes made while either is active from triggering it again.
    ''' </summary>
    Private Sub optMechanicalSupply_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optMechanicalSupply.CheckedChanged
        Try
            If IsInSetZonalTypeAndVentilationAvailability.IsZero _
                And IsInPopulateSettingsFromClass.IsZero Then
                SetZonalTypeAndVentilationAvailability()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub optNatural_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optNatural.CheckedChanged
        Try
            If IsInSetZonalTypeAndVentilationAvailability.IsZero _
                And IsInPopulateSettingsFromClass.IsZero Then
                SetZonalTypeAndVentilationAvailability()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same guard pair as the supply and natural ventilation options.
    ''' </summary>
    Private Sub chkMechnicalExhaust_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMechnicalExhaust.CheckedChanged
        Try
            If IsInSetZonalTypeAndVentilationAvailability.IsZero _
                And IsInPopulateSettingsFromClass.IsZero Then
                SetZonalTypeAndVentilationAvailability()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    '2014-01-24
    Private Sub cboBuildingType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBuildingType.SelectedIndexChanged
        Try

            ' The activity list is refilled first, so the activity text read next belongs to the
            ' new building type.
            basDatabase.PopulateZoneActivityComboBox(Me.cboZoneActivity, cboBuildingType.Text)


            Dim sZoneBuildingType As String
            Dim sZoneActivityType As String

            sZoneBuildingType = Me.cboBuildingType.Text
            sZoneActivityType = Me.cboZoneActivity.Text

            ' Same activity number rule as the activity handler: empty building type or activity
            ' gives 0, as does an activity the database does not define.
            If sZoneBuildingType <> "" And sZoneActivityType <> "" Then

                If IsZoneActivityDefined_By_ActivityName(sZoneBuildingType, sZoneActivityType) Then
                    m_ZoneActivityNumber = basDatabase.GetActivityNumber(Me.cboBuildingType.Text, Me.cboZoneActivity.Text)
                Else
                    m_ZoneActivityNumber = 0
                End If

            Else
                m_ZoneActivityNumber = 0
            End If

            PopulateLightTypeCombo(Me.cboLightType)
            cboLightType.Text = m_cZone.LightType

            UpdateLightingDesignState(cboBuildingType.Text, cboZoneActivity.Text)


        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' VB compares before applying And, so each line reads as (Enabled = True) And Not Checked.
    ''' Because Enabled was just set True, the box and unit are enabled exactly when the global
    ''' value is not used.
    ''' </summary>
    Private Sub UpdateAirPermAvailability()
        chkUseGlobalAirPerm.Enabled = True
        nudAirPermeability.Enabled = chkUseGlobalAirPerm.Enabled = True And Not chkUseGlobalAirPerm.Checked
        lblUnit.Enabled = chkUseGlobalAirPerm.Enabled = True And Not chkUseGlobalAirPerm.Checked
    End Sub

    ''' <summary>
    ''' Shows the project-wide global permeability when the box is ticked, otherwise the manual
    ''' value stored on the zone.
    ''' </summary>
    Private Sub UpdateAirPermSetting()


        If chkUseGlobalAirPerm.Checked Then
            nudAirPermeability.Text = CStr(basProjectVariables.GetAirpermeabilityGlobal())
        Else
            nudAirPermeability.Text = CStr(m_cZone.AirPermeabilityManual)
        End If
    End Sub

    Private Sub optAirPermeabilityUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateAirPermAvailability()
    End Sub

    Private Sub optAirPermeabilityUseManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateAirPermAvailability()
    End Sub

    ''' <summary>
    ''' The displayed value is updated before the availability, so the box shows the matching value
    ''' once it becomes enabled.
    ''' </summary>
    Private Sub chkUseGlobalAirPerm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseGlobalAirPerm.CheckedChanged
        Try
            UpdateAirPermSetting()
            UpdateAirPermAvailability()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region


End Class
