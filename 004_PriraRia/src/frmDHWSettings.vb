' Shows an editing dialog for one DHW (hot water) generator record and writes the user's changes
' back into it. The caller hands in the record and the list of all generators through Initialise.
' Initialise fills the combo boxes, copies the record's values into the controls, and then sets
' which controls are enabled. Change handlers keep the enabled state, the fuel list and the
' bivalent tab in step with the user's choices. On OK, PopulateClassFromSettings writes the values
' back and validates them, and only then are references renamed. On Cancel, the bivalent data is
' swapped back for the clone taken at start.
Imports System.Windows.Forms


Friend Class frmDHWSettings

    ''' <summary>
    ''' The record being edited. Every populate, validate and rename step reads or writes it, so
    ''' Initialise must set it before any of them run.
    ''' </summary>
    Dim m_DHWType As clsDHWType
    ''' <summary>
    ''' List of all generators, passed to NameAlreadyExists so the edited name can be checked
    ''' against the others.
    ''' </summary>
    Dim m_DHWTypes As ArrayList
    ''' <summary>
    ''' Clone of the bivalent data taken in Initialise. Cancel puts it back in place of the data the
    ''' bivalent control may have edited.
    ''' </summary>
    Dim m_cDHWBivalentDataBACKUP As clsDHWBivalentData

    ''' <summary>
    ''' Name as it was before editing. RenameObjectReferences needs the old name to find references,
    ''' so it is captured before any control value is written back.
    ''' </summary>
    Dim m_OriginalName As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Call this once, before showing the form. The steps run in a fixed order: the record is
    ''' stored first because InitialiseDHWControls reads its HeatGenType to fill the fuel list. The
    ''' combos are filled before PopulateSettingsFromClass sets their text. The availability methods
    ''' run last because they read the checkbox, radio and combo states just loaded.
    ''' </summary>
    Public Sub Initialise(ByRef cDHWType As clsDHWType, _
                          ByVal DHWTypes As ArrayList)

        'Take local copy
        m_DHWType = cDHWType
        m_DHWTypes = DHWTypes

        'Take a copy of the original name for renaming if OK
        m_OriginalName = m_DHWType.Name

        'Take a copy of the bivalent data in case you Cancel
        m_cDHWBivalentDataBACKUP = m_DHWType.DHWBivalentData.Clone

        'Initialise controls
        InitialiseDHWControls()

        'Populate the form with values from the class
        PopulateSettingsFromClass()

        'Set up controls
        SetStorageSystemAvailablity()

        'Set up controls
        Set1998Availability(cboHeatGenType.Text)

        ' The one heat generator type decides both whether the post-1998 checkbox is enabled and
        ' whether the efficiency controls are enabled.
        SetEfficiencyAvailability(cboHeatGenType.Text)

    End Sub

    ''' <summary>
    ''' Copies the record into the controls. Layout is suspended so the many control changes do not
    ''' trigger a re-layout each time.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()

        Me.SuspendLayout()

        'Populate the bi-valent tab
        ctlDHWBivalentData.Init( _
            m_DHWType.DHWBivalentData)

        'Name
        txtName.Text = m_DHWType.Name
        lblDefaultDHWNoRenaming.Text = "The Default DHW generator can´t be renamed."
        ' The generator named exactly "Default DHW generator" gets a disabled name box and a
        ' visible notice. PopulateClassFromSettings still writes txtName.Text back, so that name
        ' is kept unchanged.
        If m_DHWType.Name <> "Default DHW generator" Then
            lblDefaultDHWNoRenaming.Visible = False
            txtName.Enabled = True
        Else
            lblDefaultDHWNoRenaming.Visible = True
            txtName.Enabled = False
        End If


        'General panel
        cboHeatGenType.Text = m_DHWType.HeatGenType
        ' Fuel is set after the heat generator type. If setting that text selects a list item, the
        ' change handler refills the fuel list, and a fuel set earlier would be cleared.
        cboFuelType.Text = m_DHWType.FuelType
        chkPost1998.Checked = m_DHWType.HeatGenPost98

        ' Setting this checkbox can fire chkStorageSystem_CheckedChanged, which recomputes the
        ' storage enablement from values not yet loaded. Initialise runs
        ' SetStorageSystemAvailablity again once everything is loaded.
        chkStorageSystem.Checked = m_DHWType.StoreSystem
        'Storage
        ctlnudStorageVolume.Text = OptionalValueValueToString(m_DHWType.StoreVol)
        ctlnudStorageLosses.Text = OptionalValueValueToString(m_DHWType.StoreLoss)

        'Secondary
        chkSecondaryCirculation.Checked = m_DHWType.SecondaryCirculation
        ctlnudCirculationLosses.Text = OptionalValueValueToString(m_DHWType.CircLoss)
        ctlnudLoopLength.Text = OptionalValueValueToString(m_DHWType.SecLoopLength)
        ctlnudPumpPower.Text = OptionalValueValueToString(m_DHWType.SecPumpPower)

        'Default or Enter manually
        If m_DHWType.UseDefaultEfficiency Then
            optUseDefault.Checked = True
        Else
            optEnterManually.Checked = True
        End If
        nudEfficiency.Text = m_DHWType.UserEfficiency
        ' Set after the heat generator type, because the type's change handler blanks this label.
        ' Set earlier, the stored default would be lost.
        lblEfficiencyDefault.Text = m_DHWType.DefaultEfficiency


        'Post 1998
        'done above

        chkSecondaryTimeSwitch.Enabled = m_DHWType.SecondaryCirculation
        chkSecondaryTimeSwitch.Checked = m_DHWType.SecondaryTimeSwitch

        'Radio buttons
        Select Case m_DHWType.StoreVolOrStoreLoss
            Case clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreLoss
                optStoreLoss.Checked = True
            Case clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreVol
                optStoreVolume.Checked = True
        End Select


        '-------------SBEM values
        'Storage
        Dim sngTempCalcVal As Single = 0

        'Store volume
        sngTempCalcVal = m_DHWType.CALCRESULT_StoreVol
        txtStorageVolumeSBEMCalc.Text = OptionalValueValueToString(sngTempCalcVal)
        txtStorageVolumeSBEMCalc.TextAlign = GetTextAlignForCalcResults(sngTempCalcVal)

        'Store Loss
        sngTempCalcVal = m_DHWType.CALCRESULT_StoreLoss
        txtStorageLossesSBEMCalc.Text = OptionalValueValueToString(sngTempCalcVal)
        txtStorageLossesSBEMCalc.TextAlign = GetTextAlignForCalcResults(sngTempCalcVal)

        'Secondary
        'Circulation
        sngTempCalcVal = m_DHWType.CALCRESULT_CircLoss
        txtCirculationLossesSBEMCalc.Text = OptionalValueValueToString(sngTempCalcVal)
        txtCirculationLossesSBEMCalc.TextAlign = GetTextAlignForCalcResults(sngTempCalcVal)

        'Pump power
        sngTempCalcVal = m_DHWType.CALCRESULT_SecPumpPower
        txtPumpPowerSBEMCalc.Text = OptionalValueValueToString(sngTempCalcVal)
        txtPumpPowerSBEMCalc.TextAlign = GetTextAlignForCalcResults(sngTempCalcVal)

        'Loop length 
        sngTempCalcVal = m_DHWType.CALCRESULT_SecLoopLength
        txtLoopLengthSBEMCalc.Text = OptionalValueValueToString(sngTempCalcVal)
        txtLoopLengthSBEMCalc.TextAlign = GetTextAlignForCalcResults(sngTempCalcVal)

        '-----------------SBEM values

        nudStoreInsulatThick.Value = m_DHWType.StoreVolInsulationThickness 'OK
        ' The insulation type list is filled before its text is assigned, so the stored type can
        ' match a list entry.
        PopulateComboDHW_SES_InsulationType(cboStoreInsulatType)
        cboStoreInsulatType.Text = m_DHWType.StoreVolInsulationType

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' A value of exactly -1 is centred and any other value is right-aligned. For example, -1 gives
    ''' Center and 12.5 gives Right.
    ''' </summary>
    Private Function GetTextAlignForCalcResults(ByVal pValue As Single) As HorizontalAlignment

        Return IIf(pValue = -1, HorizontalAlignment.Center, HorizontalAlignment.Right)

    End Function

    ''' <summary>
    ''' Returns True only when every check passes. Every control value is written into the record
    ''' first. Then the whole record is validated, and the checks run in this order: duplicate name,
    ''' the five optional numeric fields, then the first code in ErrorCodeList. Each failure shows
    ''' one message, selects the tab that holds the field, and returns False.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean

        With m_DHWType

            'Name
            'DO NO ALLOW RENAMING OF DEFAULT DHW
            .Name = txtName.Text

            .HeatGenType = cboHeatGenType.Text

            .FuelType = cboFuelType.Text

            .HeatGenPost98 = chkPost1998.Checked

            'Storage system
            .StoreSystem = chkStorageSystem.Checked
            'Storage
            .StoreVol = OptionalValueStringToValue(ctlnudStorageVolume.Text)
            .StoreLoss = OptionalValueStringToValue(ctlnudStorageLosses.Text)

            'Secondary 
            .SecondaryCirculation = chkSecondaryCirculation.Checked
            .CircLoss = OptionalValueStringToValue(ctlnudCirculationLosses.Text)
            .SecLoopLength = OptionalValueStringToValue(ctlnudLoopLength.Text)
            .SecPumpPower = OptionalValueStringToValue(ctlnudPumpPower.Text)


            'Default or Enter manually
            If optUseDefault.Checked Then
                .UseDefaultEfficiency = True
            Else
                .UseDefaultEfficiency = False
            End If
            .UserEfficiency = nudEfficiency.Text
            ' The label text is saved as shown. It is blank if the generator type or the post-1998
            ' flag changed and no new default was fetched.
            .DefaultEfficiency = lblEfficiencyDefault.Text

            'Post 1998
            'done above

            .SecondaryTimeSwitch = chkSecondaryTimeSwitch.Checked


            'Radio buttons
            If optStoreVolume.Checked Then
                .StoreVolOrStoreLoss = clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreVol
            ElseIf optStoreLoss.Checked Then
                .StoreVolOrStoreLoss = clsDHWType.eDHWWTypeStoreVolOrStoreLoss.StoreLoss
            End If

            'Storage insulation
            .StoreVolInsulationThickness = CType(nudStoreInsulatThick.Value, Single) 'OK
            .StoreVolInsulationType = cboStoreInsulatType.Text

            'Now do a full validation
            Dim eError As eDHWError
            Dim bIsValid As Boolean

            'Validate current values
            bIsValid = m_DHWType.Validate(True)

            'If not valid, set error enum
            Dim erlDHWError As ArrayList
            erlDHWError = m_DHWType.ErrorCodeList

            'if name already exists - cannot have this name again!
            If NameAlreadyExists(txtName.Text, Me.m_DHWTypes, m_DHWType) Then
                ReportInformation("Name already exists. Please use a different one", Nothing)
                tabControl1.SelectedTab = tabPageGeneral
                txtName.Focus()
                PopulateClassFromSettings = False
                Exit Function
            End If


            'Specific Validation - numeric values
            If Not OptionalValueIsValidNumeric(ctlnudCirculationLosses.Text) Then
                tabControl1.SelectedTab = tabPageGeneral
                ReportInformation("If you enter Circulation Losses, it must be numeric", Nothing)
                PopulateClassFromSettings = False
                Exit Function
            ElseIf Not OptionalValueIsValidNumeric(ctlnudLoopLength.Text) Then
                tabControl1.SelectedTab = tabPageGeneral
                ReportInformation("If you enter Loop Length, it must be numeric", Nothing)
                PopulateClassFromSettings = False
                Exit Function
            ElseIf Not OptionalValueIsValidNumeric(ctlnudPumpPower.Text) Then
                tabControl1.SelectedTab = tabPageGeneral
                ReportInformation("If you enter Pump Power, it must be numeric", Nothing)
                PopulateClassFromSettings = False
                Exit Function
            ElseIf Not OptionalValueIsValidNumeric(ctlnudStorageLosses.Text) Then
                tabControl1.SelectedTab = tabPageGeneral
                ReportInformation("If you enter Storage Losses, it must be numeric", Nothing)
                PopulateClassFromSettings = False
                Exit Function
            ElseIf Not OptionalValueIsValidNumeric(ctlnudStorageVolume.Text) Then
                tabControl1.SelectedTab = tabPageGeneral
                ReportInformation("If you enter Storage Volume, it must be numeric", Nothing)
                PopulateClassFromSettings = False
                Exit Function
            End If
            'Valid so far! Now must be more exact as to what is invalid!
            If Not bIsValid Then
                'Type of error
                If erlDHWError.Count > 0 Then
                    eError = CType(erlDHWError(0), eDHWError)
                Else
                    eError = eDHWError.UNDEFINED
                End If
                'Act on eError
                If eError = eDHWError.UNDEFINED Then
                    'Should not be possible
                    tabControl1.SelectedTab = tabPageGeneral
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.NO_NAME_ENTERED Then
                    tabControl1.SelectedTab = tabPageGeneral
                    txtName.Focus()
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.HEAT_GENERATOR_TYPE_NOT_SELECTED Then
                    tabControl1.SelectedTab = tabPageGeneral
                    cboHeatGenType.Focus()
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.FUEL_TYPE_NOT_SELECTED Then
                    tabControl1.SelectedTab = tabPageGeneral
                    cboFuelType.Focus()
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.DEFAULT_EFFICIENCY_NOT_GET Then
                    tabControl1.SelectedTab = tabPageGeneral
                    btnGetEfficiencyDefault.Focus()
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.USER_EFFICIENCY_IS_ZERO Then
                    tabControl1.SelectedTab = tabPageGeneral
                    nudEfficiency.Focus()
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.BI_VALENT_HEAT_GENERATOR_TYPE_NOT_SELECTED Then
                    tabControl1.SelectedTab = tabPageBivalent
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.BI_VALENT_FUEL_TYPE_NOT_SELECTED Then
                    tabControl1.SelectedTab = tabPageBivalent
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.BI_VALENT_GEN_SEFF_IS_ZERO Then
                    tabControl1.SelectedTab = tabPageBivalent
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                ElseIf eError = eDHWError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT Then
                    tabControl1.SelectedTab = tabPageBivalent
                    ReportInformation(GetDHWErrorMessage(eError), Nothing)
                    PopulateClassFromSettings = False
                    Exit Function

                End If
            End If
            PopulateClassFromSettings = True

        End With

    End Function

    ''' <summary>
    ''' Sets the ranges, precision and step size of the numeric inputs and the display options of
    ''' the read-only calculated-result boxes. It then fills the heat generator combo and the fuel
    ''' combo for the stored type. Any exception is reported in a message box and not re-thrown, so
    ''' Initialise continues after a failure here.
    ''' </summary>
    Public Sub InitialiseDHWControls()

        Try

            'Storage

            'store volume
            optStoreVolume.Text = "Storage Volume (litres)"

            ctlnudStorageVolume.Minimum = 0
            ctlnudStorageVolume.Maximum = 999999
            ctlnudStorageVolume.DecimalPlaces = 2
            ctlnudStorageVolume.Increment = 1


            'store loss
            optStoreLoss.Text = "Storage Losses (MJ/month)"

            ctlnudStorageLosses.Minimum = 0
            ctlnudStorageLosses.Maximum = 999999
            ctlnudStorageLosses.DecimalPlaces = 2
            ctlnudStorageLosses.Increment = 1


            'Insulation Thickness is ok

            'Circulation losses
            lblLoopLength.Text = "Loop Length (m)"

            ctlnudLoopLength.Minimum = 0
            ctlnudLoopLength.Maximum = 999999
            ctlnudLoopLength.DecimalPlaces = 2
            ' A step of about 0.1 per click, with two decimals shown.
            ctlnudLoopLength.Increment = 0.100000001490116D

            lblCirculationLosses.Text = "Circulation Losses (W/m)"

            ctlnudCirculationLosses.Minimum = 0
            ctlnudCirculationLosses.Maximum = 999999
            ctlnudCirculationLosses.DecimalPlaces = 2
            ctlnudCirculationLosses.Increment = 0.100000001490116D

            lblPumpPower.Text = "Pump Power (kW)"

            ctlnudPumpPower.Minimum = 0
            ctlnudPumpPower.Maximum = 999999
            ctlnudPumpPower.DecimalPlaces = 3
            ' Pump power shows three decimals, one more than the other fields, so values below
            ' 0.01 kW can be entered.
            ctlnudPumpPower.Increment = 0.100000001490116D


            '------------SBEM calculate values - no longer supplied

            With txtStorageVolumeSBEMCalc
                .UseGlobalSettingsInputTypeCharSetAutoComplete = False
                .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                .ReadOnly = True
                .DecimalPlaces = 2
                .UseBlankForOptional = True
                .UseBlankForOptionalSpecialTextReadonlyUsed = True
                .UseBlankForOptionalSpecialTextReadonlyText = "--- No result ----"
                .TextAlign = HorizontalAlignment.Right
            End With

            'Store Loss
            With txtStorageLossesSBEMCalc
                .UseGlobalSettingsInputTypeCharSetAutoComplete = False
                .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                .ReadOnly = True
                .DecimalPlaces = 2
                .UseBlankForOptional = True
                .UseBlankForOptionalSpecialTextReadonlyUsed = True
                .UseBlankForOptionalSpecialTextReadonlyText = "--- No result ----"
                .TextAlign = HorizontalAlignment.Right
            End With

            'Secondary

            'Circulation
            With txtCirculationLossesSBEMCalc
                .UseGlobalSettingsInputTypeCharSetAutoComplete = False
                .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                .ReadOnly = True
                .DecimalPlaces = 2
                .UseBlankForOptional = True
                .UseBlankForOptionalSpecialTextReadonlyUsed = True
                .UseBlankForOptionalSpecialTextReadonlyText = "--- No result ----"
                .TextAlign = HorizontalAlignment.Right
            End With

            'Pump power
            With txtPumpPowerSBEMCalc
                .UseGlobalSettingsInputTypeCharSetAutoComplete = False
                .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                .ReadOnly = True
                .DecimalPlaces = 3
                .UseBlankForOptional = True
                .UseBlankForOptionalSpecialTextReadonlyUsed = True
                .UseBlankForOptionalSpecialTextReadonlyText = "--- No result ----"
                .TextAlign = HorizontalAlignment.Right
            End With

            'Loop length 
            With txtLoopLengthSBEMCalc
                .UseGlobalSettingsInputTypeCharSetAutoComplete = False
                .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                .ReadOnly = True
                .DecimalPlaces = 2
                .UseBlankForOptional = True
                .UseBlankForOptionalSpecialTextReadonlyUsed = True
                .UseBlankForOptionalSpecialTextReadonlyText = "--- No result ----"
                .TextAlign = HorizontalAlignment.Right
            End With


            '------------SBEM calculate values

            PopulateHeatGenType()

            'Fuel type
            PopulateDHWFuelType(m_DHWType.HeatGenType)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub


    ''' <summary>
    ''' Nothing is renamed and the form stays open unless PopulateClassFromSettings succeeds. The
    ''' caller tells OK from Cancel by reading Tag, and Hide, not Close, keeps the form available
    ''' for that read.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            'Populate the class with the current values.
            If Not PopulateClassFromSettings() Then
                Exit Sub
            End If

            'Rename DHW references
            RenameObjectReferences(m_OriginalName, m_DHWType, eExternalInternal.NOT_DEFINED)

            'General
            Me.Tag = "OK"
            Me.Hide()

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Only the bivalent data is rolled back. The record's other fields are written only on OK, so
    ''' they stay as they were on Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Tag = "Cancel"

            Me.Hide()

            'Restore Backup DHW Bivalent data
            m_DHWType.DHWBivalentData.CleanUp()

            m_DHWType.DHWBivalentData = Nothing
            m_DHWType.DHWBivalentData = m_cDHWBivalentDataBACKUP


        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Enablement follows a chain: storage checkbox, then the volume or loss radio, then the
    ''' matching input and its calculated box. For example, with storage ticked and volume chosen,
    ''' the volume box and the insulation type are enabled and the loss box is disabled. The
    ''' thickness input is enabled only if the insulation type is not blank and not "Uninsulated".
    ''' </summary>
    Private Sub SetStorageSystemAvailablity()

        optStoreVolume.Enabled = chkStorageSystem.Checked
        optStoreLoss.Enabled = chkStorageSystem.Checked
        ctlnudStorageVolume.Enabled = ((chkStorageSystem.Checked And (optStoreVolume.Enabled)) And optStoreVolume.Checked)
        ctlnudStorageLosses.Enabled = ((chkStorageSystem.Checked And (optStoreLoss.Enabled)) And optStoreLoss.Checked)
        txtStorageVolumeSBEMCalc.Enabled = ctlnudStorageVolume.Enabled
        txtStorageLossesSBEMCalc.Enabled = ctlnudStorageLosses.Enabled
        chkSecondaryCirculation.Enabled = chkStorageSystem.Checked
        cboStoreInsulatType.Enabled = (optStoreVolume.Enabled And optStoreVolume.Checked)
        lblStoreInsulatType.Enabled = cboStoreInsulatType.Enabled
        lblStoreInsulatThick.Enabled = (cboStoreInsulatType.Enabled And (Trim(cboStoreInsulatType.Text) <> "" And cboStoreInsulatType.Text <> "Uninsulated"))
        nudStoreInsulatThick.Enabled = lblStoreInsulatThick.Enabled


        ' Secondary circulation is available only with storage, so the secondary controls are
        ' recomputed each time the storage state changes.
        SetSecondaryAvailablity()

    End Sub

    Private Sub SetSecondaryAvailablity()

        ' Both Checked and Enabled are required. A ticked circulation box still disables the loop
        ' inputs once storage is switched off.
        Dim bEnabled As Boolean = chkSecondaryCirculation.Checked And chkSecondaryCirculation.Enabled

        ctlnudCirculationLosses.Enabled = bEnabled
        ctlnudLoopLength.Enabled = bEnabled
        ctlnudPumpPower.Enabled = bEnabled
        chkSecondaryTimeSwitch.Enabled = bEnabled

        txtCirculationLossesSBEMCalc.Enabled = bEnabled
        txtPumpPowerSBEMCalc.Enabled = bEnabled
        txtLoopLengthSBEMCalc.Enabled = bEnabled

    End Sub

    ''' <summary>
    ''' Database types come first, followed by one "Same as HVAC: " entry per HVAC system. The fuel,
    ''' post-1998 and tab logic recognise these entries by that exact prefix, so it must match
    ''' everywhere.
    ''' </summary>
    Private Sub PopulateHeatGenType()

        'Type of generator - is stored in the database
        PopulateHeatGenTypeDatabase(cboHeatGenType)

        For Each cHVACType As clsHVACType In HVACTypes.HVACTypes
            cboHeatGenType.Items.Add("Same as HVAC: " & cHVACType.Name)
        Next


    End Sub

    ''' <summary>
    ''' A blank type or an HVAC-linked type leaves the fuel list empty and disabled. Any other type
    ''' loads its fuels from the database.
    ''' </summary>
    Private Sub PopulateDHWFuelType(ByVal sHeatGenType As String)

        If sHeatGenType Is Nothing OrElse _
            sHeatGenType = "" OrElse _
            sHeatGenType.StartsWith("Same as HVAC: ") Then
            'No fuel type - as this is taken from HVAC system.
            cboFuelType.Items.Clear()
            cboFuelType.Enabled = False
        Else
            cboFuelType.Enabled = True
            PopulateDHWFuelTypeDatabase(cboFuelType, sHeatGenType)
        End If

    End Sub

    ''' <summary>
    ''' Each change of generator type refreshes the fuel list, the post-1998 and efficiency
    ''' availability, and the bivalent tab. It also blanks the default efficiency, which depends on
    ''' the type.
    ''' </summary>
    Private Sub cboHeatGenType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHeatGenType.SelectedIndexChanged

        Try

            'Fuel type
            PopulateDHWFuelType(cboHeatGenType.Text)

            Set1998Availability(cboHeatGenType.Text)

            SetEfficiencyAvailability(cboHeatGenType.Text)

            'is it one of the HVAC things?
            Dim bHVacGen As Boolean = False
            If cboHeatGenType.Text.StartsWith("Same as HVAC: ") Then
                bHVacGen = True
            End If

            'if HVAC gen, then have no Bivalent data
            If bHVacGen Then
                ' The Contains checks make removing and re-adding the tab safe to repeat when the
                ' user switches between HVAC-linked and other types several times.
                If tabControl1.TabPages.Contains(tabPageBivalent) Then
                    tabControl1.TabPages.Remove(tabPageBivalent)
                End If
            Else
                If Not tabControl1.TabPages.Contains(tabPageBivalent) Then
                    tabControl1.TabPages.Add(tabPageBivalent)
                End If
            End If

            'The default Efficiency will have to get again if you change the kind of DHW generator 
            lblEfficiencyDefault.Text = ""

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub chkStorageSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStorageSystem.CheckedChanged

        Try
            SetStorageSystemAvailablity()
        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try


    End Sub

    Private Sub optStoreVolume_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStoreVolume.CheckedChanged

        Try

            SetStorageSystemAvailablity()
        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub optStoreLoss_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStoreLoss.CheckedChanged

        Try

            SetStorageSystemAvailablity()
        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub


    Private Sub chkSecondaryCirculation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSecondaryCirculation.CheckedChanged

        Try

            SetSecondaryAvailablity()
        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Blank and HVAC-linked types disable the checkbox, and any other type asks the database.
    ''' Disabling does not clear the check, so a ticked box is still saved on OK.
    ''' </summary>
    Private Sub Set1998Availability(ByVal sHeatGenType As String)

        If sHeatGenType Is Nothing OrElse _
            sHeatGenType = "" Then
            chkPost1998.Enabled = False
            Exit Sub
        ElseIf sHeatGenType.StartsWith("Same as HVAC: ") Then
            'Taken from HVAC system.
            chkPost1998.Enabled = False
            Exit Sub
        Else
            chkPost1998.Enabled = Is1998AvailableDatabase(sHeatGenType)
        End If

    End Sub

    Private Sub btnGetEfficiencyDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetEfficiencyDefault.Click

        Try

            ' Does nothing until a generator type is chosen.
            If cboHeatGenType.Text Is Nothing OrElse _
                cboHeatGenType.Text = "" Then
                Exit Sub
            End If

            ' The default depends on both the type and the post-1998 flag, which is why changing
            ' either one blanks this label.
            lblEfficiencyDefault.Text = GetDefaultDHWEfficiency(cboHeatGenType.Text, chkPost1998.Checked)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub chkPost1998_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPost1998.CheckedChanged

        Try

            'The default Efficiency will have to get again if the type of generator change from before to post98, or from post98 to before 
            lblEfficiencyDefault.Text = ""

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' One flag from GetDHWEfficiencyAvailable enables or disables the default/manual radios, the
    ''' value input and the fetch button together.
    ''' </summary>
    Private Sub SetEfficiencyAvailability(ByVal sHeatGenType As String)

        Dim bIsAvailable As Boolean = GetDHWEfficiencyAvailable(sHeatGenType)

        optEnterManually.Enabled = bIsAvailable
        optUseDefault.Enabled = bIsAvailable
        nudEfficiency.Enabled = bIsAvailable
        btnGetEfficiencyDefault.Enabled = bIsAvailable

    End Sub
    ''' <summary>
    ''' Copies the calculated storage volume into the editable input, converting it to text in the
    ''' same way as the read-only result box.
    ''' </summary>
    Private Sub btnUseStorageVolumeSBEMCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ctlnudStorageVolume.Text = OptionalValueValueToString(m_DHWType.CALCRESULT_StoreVol)

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnUseStorageLossesSBEMCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ctlnudStorageLosses.Text = OptionalValueValueToString(m_DHWType.CALCRESULT_StoreLoss)

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnUseCirculationLossesSBEMCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ctlnudCirculationLosses.Text = OptionalValueValueToString(m_DHWType.CALCRESULT_CircLoss)

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnUsePumpPowerSBEMCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ctlnudPumpPower.Text = OptionalValueValueToString(m_DHWType.CALCRESULT_SecPumpPower)


        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnUseLoopLengthSBEMCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ctlnudLoopLength.Text = OptionalValueValueToString(m_DHWType.CALCRESULT_SecLoopLength)

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' The insulation type decides whether the thickness input is enabled, so the full storage
    ''' enablement is recomputed whenever it changes.
    ''' </summary>
    Private Sub cmbComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStoreInsulatType.SelectedIndexChanged

        Try

            SetStorageSystemAvailablity()

        Catch ex As Exception
            'OK
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
End Class
