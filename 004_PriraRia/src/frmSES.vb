' Edits one solar hot water system record through a tabbed dialog. Init stores the record and the
' list it belongs to, then copies every field into the controls. UpdateDisplay enables or disables
' controls from the current choices, and every radio button, combo box and spin box handler reruns
' it. OK runs PopulateClassFromSettings, which checks the name and the DHW link before writing
' control values back into the record; only when that succeeds does the form set Tag to "OK" and
' hide. Cancel sets Tag to "Cancel" and hides without writing anything, so the caller can tell the
' outcome from Tag once the form is hidden.
Option Strict On
Option Explicit On

Imports CarbonChecker.SharedCode
Imports CarbonChecker.basGlobalSettings
Imports CarbonChecker.basDialogs
Imports CarbonChecker.basConst
Imports CarbonChecker.basDatabase
Imports CarbonChecker.basGlobal
Imports CarbonChecker.clsDHWType
''' --------------------------------------------------------------------------------
''' <summary>Solar Hot Water system screen.</summary>
''' <remarks></remarks>
''' --------------------------------------------------------------------------------
Friend Class frmSES

#Region " Windows Form Designer generated code "

    ''' --------------------------------------------------------------------------------
    ''' <summary>Basic constructor, which sets the help namespace.</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' HelpProvider1 is created inside InitializeComponent, so the namespace can only be
        ' assigned after that call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

#End Region


    ''' --------------------------------------------------------------------------------
    ''' <summary>Initialise the screen.</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Public Sub Init(ByRef cSES As clsSES, ByVal SESs As clsRenewablesArraylist)

        ' Init must run before the form is shown. The record object itself is kept, not a copy of
        ' its values, so an OK writes straight into the caller's instance.
        m_SES = cSES
        ' The list is kept for the duplicate-name check in PopulateClassFromSettings, which fails
        ' if Init was never called.
        m_SESs = SESs
        PopulateSettingsFromClass()

    End Sub

#Region "Transfer settings files to and from form"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Transfer class values to screen.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub PopulateSettingsFromClass()

        ' Layout is suspended while dozens of controls change, so the form is laid out once at
        ' ResumeLayout instead of after each assignment.
        Me.SuspendLayout()

        txtName.Text = m_SES.Name

        ' Each combo box is filled before its Text is set, so the saved text can match one of the
        ' listed items.
        PopulateDHWComboBox()
        cboDHWGen.Text = m_SES.DHWGen
        '2 Orientation
        PopulateSESOrientation(cboOrientation)
        cboOrientation.Text = m_SES.Orientation
        '3 Inclination
        PopulateSESInclination(cboInclination)
        cboInclination.Text = m_SES.Inclination
        ' NumericUpDown.Value raises ArgumentOutOfRangeException for a value outside the control's
        ' Minimum and Maximum. Only UpdateDisplay below is wrapped in Try, so such an error passes
        ' up to the caller of Init.
        nudArea.Value = CDec(m_SES.Area)
        nudMultiplier.Value = m_SES.Multiplier

        ' Checking a radio button fires its CheckedChanged handler, which calls UpdateDisplay
        ' while the other controls still hold old values. The final UpdateDisplay call below
        ' corrects this.
        If (m_SES.CollectorParKnown) Then
            optCollectorParKnownYes.Checked = True
        Else
            OptCollectorParKnownNo.Checked = True
        End If

        PopulateComboSESCollectorType(cboCollectorType)
        cboCollectorType.Text = m_SES.CollectorType
        nudSigmaZero.Value = CDec(m_SES.SigmaZero)
        nudA1.Value = CDec(m_SES.A1)
        nudA2.Value = CDec(m_SES.A2)
        nudIam.Value = CDec(m_SES.IAM)

        nudSesStoreVol.Value = CDec(m_SES.SesStoreVol)

        PopulateComboSESPreHeatType(cboSesPreHeatType)
        cboSesPreHeatType.Text = m_SES.SesPreHeatType

        PopulateComboDHW_SES_InsulationType(cboStoreInsulatType)
        cboStoreInsulatType.Text = m_SES.StoreInsulatType
        nudStoreInsulatThick.Value = CDec(m_SES.StoreInsulatThick)

        ' Exactly one of the three buttons is checked for each known value. A value outside these
        ' three leaves all three unchecked.
        Select Case m_SES.HeatExchangeOption
            Case eSES_HEAT_EXCHANGE_OPTION.NO
                optHeatExchangeNO.Checked = True
            Case eSES_HEAT_EXCHANGE_OPTION.YES_USE_DEFAULT
                optHeatExchangeYESDefault.Checked = True
            Case eSES_HEAT_EXCHANGE_OPTION.YES_USER_INPUT
                optHeatExchangeYESUserInput.Checked = True
        End Select
        ' The user-entered loss is loaded whatever option is chosen, so a value typed earlier
        ' survives while its box is disabled.
        nudHeatExchangeUserInput.Value = CDec(m_SES.HeatExchangeLoss)

        If (m_SES.ULoopP_UseDefault) Then
            optULoopPKnownDefault.Checked = True
        Else
            optULoopPKnownUserInput.Checked = True
        End If
        ' The ULoopP value is loaded even when the default option is chosen, for the same reason.
        nudULoopPUserInput.Value = CDec(m_SES.ULoopP)

        If (m_SES.PileInsulat) Then
            optPipeInsulatYES.Checked = True
        Else
            optPipeInsulatNO.Checked = True
        End If

        PopulateComboSES_CircSystem(cboSesCircSys)
        cboSesCircSys.Text = m_SES.SesCircSys

        If (m_SES.AuxPower_UseDefault) Then
            optAuxPowerKnownDefault.Checked = True
        Else
            optAuxPowerKnownUserInput.Checked = True
        End If
        ' The auxiliary power is also loaded regardless of the default choice or circulation
        ' system, so it keeps its stored value while disabled.
        nudAuxPower.Value = CDec(m_SES.AuxPower)

        Me.ResumeLayout()

        Try
            ' This runs once every control holds the record's values, so the enabled states match
            ' the whole record and not the partial state seen by handlers during loading.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Transfers setting from form to class.
    ''' </summary>
    ''' <returns>TRUE or FALSE</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Function PopulateClassFromSettings() As Boolean

        'A Name has to be set
        If (txtName.Text.Length = 0) Then
            ' All checks come before any field is written, so a False return leaves the record
            ' exactly as it was.
            ReportInformation("You must enter a name", Nothing)
            Return False
        End If

        'Do not allow the use of existing names 
        If (NameAlreadyExists(txtName.Text, m_SESs, m_SES)) Then
            ' The name is checked against the list held since Init, and the record itself is
            ' passed as well.
            ReportInformation("Name already exists. Please use a different one", Nothing)
            ' Focus goes back to the name box so the user can correct it at once.
            txtName.Focus()
            Return False
        End If

        ''1 Basic parameter 
        'DHWgen
        If cboDHWGen.Text = "<Unassigned>" Then
            ' The tab holding the DHW combo box is brought forward so the user can see the
            ' unassigned choice while being asked about it.
            tabSES.SelectedTab = TabCollectorParameters
            ' With DHWs available, the user may choose to stay and assign one; returning False
            ' keeps the dialog open. With none defined, the message only informs, and saving goes
            ' on with "<Unassigned>" stored.
            If DHWTypes.DHWTypes.Count > 0 Then
                If Not YesNoDialog("You have not assigned this SHW System to a DHW. Do you still wish to exit this screen?", Nothing) Then
                    Return False
                End If
            Else
                ReportInformation("You have not been able to assign this SHW System to a DHW. You will first need to set up a DHW from the main screen and then return here to assign it.", Nothing)
            End If
        End If

        ' Writing starts only after every check has passed. The DHW link is stored as the chosen
        ' display name, so the connection to a DHW is by name.
        m_SES.Name = txtName.Text
        m_SES.DHWGen = cboDHWGen.Text

        '2 Orientation
        m_SES.Orientation = cboOrientation.Text
        '3 Inclination
        m_SES.Inclination = cboInclination.Text
        '4 Aperture area (m²)
        m_SES.Area = CSng(nudArea.Value)
        '5 Multiplier 
        m_SES.Multiplier = CInt(nudMultiplier.Value)
        '6
        If (optCollectorParKnownYes.Checked) Then
            ' The Yes button decides the flag; any other state, including neither button checked,
            ' saves False.
            m_SES.CollectorParKnown = True
        Else
            m_SES.CollectorParKnown = False
        End If

        '7 Collector Type
        m_SES.CollectorType = cboCollectorType.Text
        '8 η0
        m_SES.SigmaZero = CSng(nudSigmaZero.Value)
        'A1
        m_SES.A1 = CSng(nudA1.Value)
        'A2
        m_SES.A2 = CSng(nudA2.Value)
        'IAM
        m_SES.IAM = CSng(nudIam.Value)

        'Sol storage Vol (L)
        m_SES.SesStoreVol = CSng(nudSesStoreVol.Value)

        'SES pre-Heat Type
        m_SES.SesPreHeatType = cboSesPreHeatType.Text

        'Store insulation type
        m_SES.StoreInsulatType = cboStoreInsulatType.Text
        'Store insulation Thickness
        m_SES.StoreInsulatThick = CSng(nudStoreInsulatThick.Value)

        ' If neither of the first two buttons is checked, the option falls to YES_USER_INPUT, even
        ' when no button is checked at all.
        If (optHeatExchangeNO.Checked) Then
            m_SES.HeatExchangeOption = eSES_HEAT_EXCHANGE_OPTION.NO
        ElseIf (optHeatExchangeYESDefault.Checked) Then
            m_SES.HeatExchangeOption = eSES_HEAT_EXCHANGE_OPTION.YES_USE_DEFAULT
        Else
            m_SES.HeatExchangeOption = eSES_HEAT_EXCHANGE_OPTION.YES_USER_INPUT
        End If
        ' The loss value is saved even when the option is not user input, matching how it is
        ' loaded.
        m_SES.HeatExchangeLoss = CSng(nudHeatExchangeUserInput.Value)

        If (optULoopPKnownDefault.Checked) Then
            ' Default is saved only when that button is checked; otherwise the user-input choice
            ' is assumed.
            m_SES.ULoopP_UseDefault = True
        Else
            m_SES.ULoopP_UseDefault = False
        End If
        ' ULoopP is saved whichever option is chosen, so the typed value is kept for later.
        m_SES.ULoopP = CSng(nudULoopPUserInput.Value)
        If (optPipeInsulatYES.Checked) Then
            ' The pipe insulation answer is saved even when its controls are disabled because the
            ' pre-heat type is not a separate solar cylinder.
            m_SES.PileInsulat = True
        Else
            m_SES.PileInsulat = False
        End If
        If (optAuxPowerKnownDefault.Checked) Then
            m_SES.AuxPower_UseDefault = True
        Else
            m_SES.AuxPower_UseDefault = False
        End If
        ' The auxiliary power is saved even while its controls are disabled by the circulation
        ' system choice.
        m_SES.AuxPower = CSng(nudAuxPower.Value)
        'SES Circulation system
        m_SES.SesCircSys = cboSesCircSys.Text

        ' True tells btnOK_Click that every check passed and all fields were written.
        Return True

    End Function

#End Region

#Region "Button events"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' If OK button clicked, close form.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            ' A False result leaves the form open with Tag unchanged, so the user can correct the
            ' input.
            If Not PopulateClassFromSettings() Then
                Exit Sub
            End If

            ' Tag is set before Hide so it is already in place when control returns to the code
            ' that showed the form.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' If Cancel button clicked or form closed which result in data loss.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try
            ' No values are written back here, so any edits in the controls never reach the
            ' record.
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region

#Region "Populate DHW combobox (used to connect SESs to DHWs)"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Populate the DHW combo box with those names that have already been created.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub PopulateDHWComboBox()

        ' Clearing first keeps repeated calls from listing the entries twice.
        cboDHWGen.Items.Clear()
        ' This entry is always first, and its exact text is what PopulateClassFromSettings
        ' compares against to detect a missing assignment.
        cboDHWGen.Items.Add("<Unassigned>")

        'DHWGen combo box populated with names of DHWs already created
        For Each DHWs As clsDHWType In basGlobalSettings.DHWTypes.DHWTypes
            ' Names come from the global DHW list as it stands when the form is filled. A DHW
            ' added while this form is open only shows after the next population.
            cboDHWGen.Items.Add(DHWs.Name)
        Next

    End Sub

#End Region

#Region "Change of data display"

    ''' --------------------------------------------------------------------------------
    ''' <summary>Update the value of fields to display.</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub UpdateDisplay()

        ''1 Basic parameter
        'Collector parameters from EN 12975-2? = No
        cboCollectorType.Enabled = OptCollectorParKnownNo.Checked

        'Collector parameters from EN 12975-2? = Yes
        'Collector performances
        lblSigmaZero.Enabled = optCollectorParKnownYes.Checked
        ' Every collector performance label and spin box copies the Yes state. Choosing Yes
        ' enables the four figures and disables the collector type combo; choosing No does the
        ' reverse.
        nudSigmaZero.Enabled = lblSigmaZero.Enabled
        lblA1.Enabled = lblSigmaZero.Enabled
        nudA1.Enabled = lblSigmaZero.Enabled
        lblA2.Enabled = lblSigmaZero.Enabled
        nudA2.Enabled = lblSigmaZero.Enabled
        lblIam.Enabled = lblSigmaZero.Enabled
        nudIam.Enabled = lblSigmaZero.Enabled

        'Insulation Type
        lblStoreInsulatType.Enabled = (cboSesPreHeatType.Text = "Separate solar cylinder")
        ' The insulation type applies only to a separate solar cylinder. The comparison is exact
        ' text, so it must match the item text added by PopulateComboSESPreHeatType.
        cboStoreInsulatType.Enabled = lblStoreInsulatType.Enabled

        'Insulation Thickness
        lblStoreInsulatThick.Enabled = (cboStoreInsulatType.Enabled) And _
            (Not (Trim(cboStoreInsulatType.Text) = "")) And _
            (Not (cboStoreInsulatType.Text = "Uninsulated"))
        ' Thickness needs all three conditions. For example, with pre-heat "Separate solar
        ' cylinder" and type "Uninsulated", the type box is enabled but thickness is not. With any
        ' other pre-heat type, both are disabled whatever type is shown.
        nudStoreInsulatThick.Enabled = lblStoreInsulatThick.Enabled

        '3.3. Collector loop
        'Do you know the heat transfer rate of the heat exchanger in the collector loop?
        nudHeatExchangeUserInput.Enabled = optHeatExchangeYESUserInput.Checked

        'Do you know the overall heat loss coefficient of all pipes in the collector loop?
        nudULoopPUserInput.Enabled = optULoopPKnownUserInput.Checked

        ' Distribution losses
        grpDistributionLosses.Enabled = (cboSesPreHeatType.Text = "Separate solar cylinder")
        ' The group and each control in it test the same pre-heat text, so all of them switch on
        ' and off together.
        lblDistributionPipesInsulation.Enabled = (cboSesPreHeatType.Text = "Separate solar cylinder")
        optPipeInsulatNO.Enabled = (cboSesPreHeatType.Text = "Separate solar cylinder")
        optPipeInsulatYES.Enabled = (cboSesPreHeatType.Text = "Separate solar cylinder")

        ' Auxiliary energy consumption
        grpAuxiliaryEnergyConsumptionPaux.Enabled = (cboSesCircSys.Text = "forced circulation system with no PV")
        ' The default button follows the group, and the spin box then depends on it. For example,
        ' a circulation system other than "forced circulation system with no PV" disables both the
        ' group and the value. That exact system with user input checked enables the value box.
        optAuxPowerKnownDefault.Enabled = grpAuxiliaryEnergyConsumptionPaux.Enabled
        ' Only the default button's enabled state is set here; the user-input button's own Enabled
        ' is left unchanged.
        nudAuxPower.Enabled = optAuxPowerKnownDefault.Enabled And optAuxPowerKnownUserInput.Checked

    End Sub

#Region "Change index with combo box change"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optPipeInsulatNO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPipeInsulatNO.CheckedChanged

        Try
            ' Every handler below follows this pattern: rerun UpdateDisplay and show any error in
            ' a message box instead of letting it escape the event.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optPipeInsulatYES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPipeInsulatYES.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display when selection is changed for the circulation system.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub cboSesCircSys_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSesCircSys.SelectedIndexChanged

        Try
            ' Picking a different circulation system can switch the auxiliary energy group on or
            ' off.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optAuxPowerKnownDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAuxPowerKnownDefault.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optAuxPowerKnownUserInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAuxPowerKnownUserInput.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display when the auxiliary power value is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub nudAuxPower_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAuxPower.ValueChanged

        Try
            ' This handler also fires when PopulateSettingsFromClass assigns the loaded value.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display when selection is changed for the solar pre-heating type.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub cboSesPreHeatType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSesPreHeatType.SelectedIndexChanged

        Try
            ' The pre-heat type controls the store insulation fields and the distribution losses
            ' group.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display when selection is changed for the store insulation type.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub cboStoreInsulatType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStoreInsulatType.SelectedIndexChanged

        Try
            ' The insulation type decides whether the thickness box is enabled.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optHeatExchangeNO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHeatExchangeNO.CheckedChanged

        Try
            ' Each heat exchange button fires its own handler, both for the button being cleared
            ' and for the one being checked, so UpdateDisplay can run twice for a single click.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optHeatExchangeYESDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHeatExchangeYESDefault.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optHeatExchangeYESUserInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHeatExchangeYESUserInput.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optULoopPKnownDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optULoopPKnownDefault.CheckedChanged

        Try
            ' The ULoopP buttons enable or disable the user-input value box.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optULoopPKnownUserInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optULoopPKnownUserInput.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub OptCollectorParKnownNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCollectorParKnownNo.CheckedChanged

        Try
            ' The collector buttons swap between the collector type combo and the performance
            ' figures.
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Change display after radio button is changed.
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub optCollectorParKnownYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCollectorParKnownYes.CheckedChanged

        Try
            UpdateDisplay()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region

#End Region

#Region "Local variables"

    ''' <summary>
    ''' The record being edited, set by Init. It is changed only by a successful
    ''' PopulateClassFromSettings.
    ''' </summary>
    Private m_SES As clsSES
    ''' <summary>
    ''' The list the record belongs to, used only for the duplicate-name check.
    ''' </summary>
    Private m_SESs As clsRenewablesArraylist 'pointer back to clsSESs list

#End Region

End Class
