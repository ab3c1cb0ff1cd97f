' Edits one wind generator in a dialog. Init stores the generator and its list, then copies the
' generator's fields into the controls. OK writes the controls back only after the name passes
' validation, while Cancel leaves the generator unchanged. Both buttons record their choice in Tag
' and hide the form rather than closing it, so the caller reads Tag afterwards.
Imports gGlobal.basGlobal
Imports gGlobal.basDialogs
Imports gGlobal.basConst

Friend Class frmWindGen

    Private m_WindGen As clsWindGen
    Private m_WindGens As clsRenewablesArraylist

    Public Sub New()
        InitializeComponent()
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    ''' <summary>
    ''' Must be called before the form is shown, because every handler uses m_WindGen; the generator
    ''' object itself is changed when the user confirms.
    ''' </summary>
    Public Sub Init(ByRef cWindGen As clsWindGen, ByVal WindGens As clsRenewablesArraylist)
        m_WindGen = cWindGen
        m_WindGens = WindGens
        PopulateSettingsFromClass()
    End Sub

    Private Sub nudDiameter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudDiameter.ValueChanged
        FillResultingArea()
    End Sub

    Private Sub FillResultingArea()
        ' The diameter is read from the control's text rather than Value, and the computed area is
        ' rounded to three decimals for display.
        lblAreaResulting.Text = Math.Round(clsWindGen.CalcAreaForDiameter(SafeCSng(nudDiameter.Text, False)), 3)
    End Sub

    'Copies values from the clsWindGen class to the form.
    Private Sub PopulateSettingsFromClass()

        txtName.Text = m_WindGen.Name
        ' The combo is filled before Text is assigned so the stored terrain type can match one of
        ' its items.
        PopulateWindGenTerrainTypeCombo(cboTerrainType)
        cboTerrainType.Text = m_WindGen.TerrainType
        nudDiameter.Value = m_WindGen.Diameter
        nudHubHeight.Value = m_WindGen.HubHeight
        nudPower.Value = m_WindGen.Power
        nudMultiplier.Value = m_WindGen.Multiplier
        nudArea.Value = m_WindGen.Area
        Select Case m_WindGen.AreaInputOption
            Case eWIND_GENERATOR_AREA_INPUT_OPTION.DIAMETER
                optDiameter.Checked = True
            Case eWIND_GENERATOR_AREA_INPUT_OPTION.AREA
                optArea.Checked = True
        End Select
        ' Called directly because assigning Checked raises no event when the state is unchanged,
        ' which would leave the enabled controls out of step.
        optDiameter_CheckedChanged(optDiameter, EventArgs.Empty)
        ' ValueChanged does not fire if the loaded diameter equals the control's current value, so
        ' the label is filled here explicitly.
        FillResultingArea()
    End Sub

    Private Function PopulateClassFromSettings() As Boolean
        If txtName.Text.Length = 0 Then
            ReportInformation("You must enter a name", Nothing)
            Return False
        ElseIf NameAlreadyExists(txtName.Text, m_WindGens, m_WindGen) Then
            ReportInformation("Name already exists. Please use a different one", Nothing)
            txtName.Focus()
            Return False
        Else
            m_WindGen.Name = txtName.Text
            m_WindGen.TerrainType = cboTerrainType.Text
            ' Diameter and area are both saved whichever option is chosen; AreaInputOption records
            ' which one applies.
            m_WindGen.Diameter = nudDiameter.Value
            m_WindGen.HubHeight = nudHubHeight.Value
            m_WindGen.Power = nudPower.Value
            m_WindGen.Multiplier = nudMultiplier.Value
            m_WindGen.Area = nudArea.Value
            ' If neither option is checked, AreaInputOption keeps its earlier value.
            If optDiameter.Checked = True Then
                m_WindGen.AreaInputOption = eWIND_GENERATOR_AREA_INPUT_OPTION.DIAMETER
            ElseIf optArea.Checked = True Then
                m_WindGen.AreaInputOption = eWIND_GENERATOR_AREA_INPUT_OPTION.AREA
            End If
            Return True
        End If
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If PopulateClassFromSettings() = False Then
                Exit Sub
            End If
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub optDiameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDiameter.CheckedChanged
        nudDiameter.Enabled = optDiameter.Checked
        lblResultArea.Enabled = optDiameter.Checked
        lblAreaResulting.Enabled = optDiameter.Checked
        ' The area input is enabled exactly when the diameter option is off; only optDiameter's
        ' change drives this.
        nudArea.Enabled = Not optDiameter.Checked
    End Sub

End Class
