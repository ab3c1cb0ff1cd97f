''' <summary>
''' A dialog for editing one PV system entry in place. Init stores the entry and its sibling list,
''' then PopulateSettingsFromClass fills the lists and controls from the entry. OK runs
''' PopulateClassFromSettings, which checks the name and writes every field back only if the check
''' passes. OK and Cancel record their result in Tag and hide the form instead of closing it, so the
''' caller reads Tag afterwards. The two peak-power radio buttons decide, through SetControlStates,
''' which inputs are enabled.
''' </summary>
Public Class frmPVS

    Private m_PVS As clsPVS
    ''' <summary>
    ''' Used only as the list that NameAlreadyExists checks the edited name against, together with
    ''' m_PVS.
    ''' </summary>
    Private m_PVSs As clsRenewablesArraylist

    '*** set in markPopulateSettingsFromClassStart/markPopulateSettingsFromClassFinish
    Private m_IsInPopulateSettingsFromClass As New gGlobalCounterC

    '
    ' constructor
    '
    Public Sub New()
        ' This must be first thing in constructor
        InitializeComponent()

        ' now setup common control facilities
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    '
    ' set up form
    '
    Public Sub Init(ByVal cPVS As clsPVS, ByVal PVSs As clsRenewablesArraylist)

        ' reset flags
        m_IsInPopulateSettingsFromClass = New gGlobalCounterC

        m_PVS = cPVS
        m_PVSs = PVSs

        PopulateSettingsFromClass()
    End Sub

    '
    ' transfers values from class to the form
    '
    Private Sub PopulateSettingsFromClass()

        ' Up and Down bracket the whole transfer from class to form.
        m_IsInPopulateSettingsFromClass.Up()

        Me.txtName.Text = m_PVS.Name
        ' Each list is filled before its Text is set, so the stored value can match one of the
        ' loaded items.
        PopulatePVSWattPeakTypeCombo(Me.cboWattPeakType)

        Me.cboWattPeakType.Text = m_PVS.WattPeakType
        PopulateSESOrientation(Me.cboOrientation)

        Me.cboOrientation.Text = m_PVS.Orientation
        PopulateSESInclination(Me.cboInclination)

        Me.cboInclination.Text = m_PVS.Inclination

        Me.nudArea.Value = m_PVS.Area
        Me.nudMultiplier.Value = m_PVS.Multiplier

        ' Exactly one button of the pair is checked, so SetControlStates below always sees a
        ' definite choice.
        If m_PVS.PeakPowerKnown Then
            Me.optPeakPowerKnownYes.Checked = True
        Else
            Me.optPeakPowerKnownNo.Checked = True
        End If
        ' Peak power is an optional value kept as text in the control. It is converted with the
        ' OptionalValue helpers here and back on save.
        Me.nudPeakPower.Text = OptionalValueValueToString(m_PVS.PeakPower)
        PopulatePVSOvershading(Me.cboOvershading)
        Me.cboOvershading.Text = m_PVS.Overshading

        PopulatePVSVentilationStrategy(Me.cboVentilationStrategy)
        Me.cboVentilationStrategy.Text = m_PVS.VentilationStrategy

        ' control states
        SetControlStates()

        m_IsInPopulateSettingsFromClass.Down()
    End Sub

    '
    ' Copies values from the form to the class and checks them for validity
    ' Returns: true if successful
    '
    Private Function PopulateClassFromSettings() As Boolean

        ' Checks run in order: an empty name first, then a duplicate. A failure writes nothing to
        ' m_PVS, so the entry keeps its earlier values.
        If Me.txtName.Text.Length = 0 Then
            ReportInformation("You must enter a name", Nothing)
            PopulateClassFromSettings = False
        ElseIf NameAlreadyExists(Me.txtName.Text, m_PVSs, m_PVS) Then
            ReportInformation("Name already exists. Please use a different one", Nothing)
            Me.txtName.Focus()
            PopulateClassFromSettings = False
        Else

            m_PVS.Name = Me.txtName.Text
            m_PVS.WattPeakType = Me.cboWattPeakType.Text
            m_PVS.Orientation = Me.cboOrientation.Text
            m_PVS.Inclination = Me.cboInclination.Text
            m_PVS.Area = Me.nudArea.Value
            m_PVS.Multiplier = Me.nudMultiplier.Value

            ' Area and watt-peak type are saved even when the Yes option has disabled their
            ' controls.
            m_PVS.PeakPowerKnown = Me.optPeakPowerKnownYes.Checked
            m_PVS.PeakPower = OptionalValueStringToValue(Me.nudPeakPower.Text)
            m_PVS.Overshading = Me.cboOvershading.Text
            m_PVS.VentilationStrategy = Me.cboVentilationStrategy.Text
            PopulateClassFromSettings = True
        End If
    End Function

    '
    ' OK button pressed
    '
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Try

            ' copy to class
            If Not PopulateClassFromSettings() Then
                Exit Sub
            End If

            ' Tag tells the caller which button ended the dialog. Hide keeps the form and its
            ' values available to that caller.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    '
    ' Cancel button pressed
    '
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Try

            ' Cancel never calls PopulateClassFromSettings, so m_PVS stays unchanged.
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    '
    ' control state function
    '
    Private Sub SetControlStates()
        ' peak power known
        Me.lblWattPeakType.Enabled = Me.optPeakPowerKnownNo.Checked
        ' For example, with Yes checked, the type and area inputs are disabled and the peak power
        ' input is enabled. With No checked, the reverse applies.
        Me.cboWattPeakType.Enabled = Me.optPeakPowerKnownNo.Checked
        Me.lblArea.Enabled = Me.optPeakPowerKnownNo.Checked
        Me.nudArea.Enabled = Me.optPeakPowerKnownNo.Checked
        Me.lblAreaUnit.Enabled = Me.optPeakPowerKnownNo.Checked

        Me.nudPeakPower.Enabled = Me.optPeakPowerKnownYes.Checked
        Me.lblPeakPowerUnit.Enabled = Me.optPeakPowerKnownYes.Checked
    End Sub

    '
    ' transfers control when optPeakPowerKnownNo is clicked
    '
    Private Sub optPeakPowerKnownNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPeakPowerKnownNo.Click
        ' Each button click reapplies the enabled states right away.
        SetControlStates()
    End Sub

    '
    ' transfers control when optPeakPowerKnownYes is clicked
    '
    Private Sub optPeakPowerKnownYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPeakPowerKnownYes.Click
        SetControlStates()
    End Sub

End Class
