''' <summary>
''' Edits a clsOpening's shading, area ratio, frame factor, display flag, brise soleil and roof
''' light cover ratio in a dialog. Initialise stores the opening, surface and face, sets the cover
''' ratio range, and decides whether roof light coverage is editable. It then copies the opening's
''' values into the controls. OK validates, writes the controls back and hides with Tag "OK". Cancel
''' hides with Tag "Cancel" and leaves the opening unchanged.
''' </summary>
Public Class frmWindow

    ' ###########################################################
    ' ## Private variables
    ' ###########################################################

    Private m_cWindow As clsOpening
    Private m_cSurface As clsSurface
    Private m_cFace As clsFace
    Private m_EnableRoofLightCoverage As Boolean = True
    ''' <summary>
    ''' Raised while PopulateSettingsFromClass fills the controls, so change handlers can tell
    ''' programmatic updates from user edits.
    ''' </summary>
    Private m_IsInPopulateSettingsFromClass As New gGlobalCounterC


    ' ###########################################################
    ' ## Public functions
    ' ###########################################################

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Set the namespace for the Help provider
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    Public Sub Initialise(ByVal cWindow As clsOpening, ByRef pSurface As clsSurface, ByRef pFace As clsFace)

        m_cWindow = cWindow
        m_cSurface = pSurface
        m_cFace = pFace


        ' Set before PopulateSettingsFromClass assigns Value, because a NumericUpDown throws when
        ' Value lies outside Minimum to Maximum; the opening's ratio must therefore be within 1 to
        ' 4.
        nudRoofLightCoverRatio.Minimum = 1
        nudRoofLightCoverRatio.Maximum = 4


        ' Coverage is editable only on a roof or ceiling face, so a wall face disables it; if
        ' either the surface or the face is missing, it stays editable.
        If Not (m_cSurface Is Nothing) And Not (m_cFace Is Nothing) Then
            m_EnableRoofLightCoverage = (m_cFace.FaceType = eFaceType.RooforCeiling)
        Else
            ' Surface not given - so allow user to edit roof light coverage
            m_EnableRoofLightCoverage = True
        End If

        PopulateSettingsFromClass()

    End Sub


    ' ###########################################################
    ' ## Private functions
    ' ###########################################################

    Private Sub PopulateSettingsFromClass()

        m_IsInPopulateSettingsFromClass.Up()

        ' Each combo is filled with its choices before Text is set, so the stored text can match
        ' an entry.
        PopulateShadingPositionComboBox(cboShadingPosition)
        cboShadingPosition.Text = m_cWindow.ShadingPosition

        PopulateShadingColourComboBox(cboShadingColour)
        cboShadingColour.Text = m_cWindow.ShadingColour


        PopulateShadingTransluencyComboBox(cboShadingTransluency)
        cboShadingTransluency.Text = m_cWindow.ShadingTransluency

        nudShadingFactor.Value = CDec(m_cWindow.ShadingFactor)
        nudSurfaceAreaRatio.Value = CDec(m_cWindow.SurfaceAreaRatio)
        ' Shown from GetArea but never written back by PopulateClassFromSettings.
        nudSurfaceArea.Value = CDec(m_cWindow.GetArea)
        chkDisplayWindow.Checked = m_cWindow.DisplayWindow
        lblRoofLightCoverRatio.Enabled = m_EnableRoofLightCoverage
        lblRoofLightCoverageHint.Enabled = m_EnableRoofLightCoverage
        nudRoofLightCoverRatio.Enabled = m_EnableRoofLightCoverage
        ' Still loaded when disabled, so the stored ratio is shown and later saved unchanged.
        nudRoofLightCoverRatio.Value = CDec(m_cWindow.RoofLightCoverRatio)
        nudFrameFactor.Value = CDec(m_cWindow.FrameFactor)
        chkBriseSoleil.Checked = m_cWindow.BriseSoleil

        ' Called directly because the position combo's change handler skips UpdateControls while
        ' the counter is raised.
        UpdateControls()

        m_IsInPopulateSettingsFromClass.Down()

    End Sub

    ''' <summary>
    ''' Returns False and leaves the opening untouched when the cover ratio fails ValidateRange,
    ''' after reporting the message it puts in strErr; otherwise copies every control into the
    ''' opening.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean

        Dim strErr As String = ""

        PopulateClassFromSettings = True

        If Not nudRoofLightCoverRatio.ValidateRange(strErr) Then
            PopulateClassFromSettings = False
            ReportError(strErr)
        End If

        If PopulateClassFromSettings Then
            m_cWindow.ShadingPosition = cboShadingPosition.Text
            m_cWindow.ShadingColour = cboShadingColour.Text
            m_cWindow.ShadingTransluency = cboShadingTransluency.Text
            m_cWindow.ShadingFactor = nudShadingFactor.Value
            m_cWindow.SurfaceAreaRatio = nudSurfaceAreaRatio.Value
            m_cWindow.DisplayWindow = chkDisplayWindow.Checked

            m_cWindow.RoofLightCoverRatio = nudRoofLightCoverRatio.Value


            m_cWindow.FrameFactor = nudFrameFactor.Value
            m_cWindow.BriseSoleil = chkBriseSoleil.Checked

        End If

    End Function


    ' ###########################################################
    ' ## EVENT PROCEDURES
    ' ###########################################################


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' On a failed check the dialog stays open so the user can correct the value.
            If Not PopulateClassFromSettings() Then
                Return
            End If

            ' Tag tells the caller which button closed the dialog; Hide keeps the instance alive
            ' so the caller can read it.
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

    Private Sub UpdateControls()

        Dim bEnable As Boolean

        ' Colour and translucency only apply when shading exists; this is an exact text match
        ' against the "none" entry.
        bEnable = (cboShadingPosition.Text <> "None (no shading)")

        lblShadingColour.Enabled = bEnable
        cboShadingColour.Enabled = bEnable

        lblShadingTransluency.Enabled = bEnable
        cboShadingTransluency.Enabled = bEnable

    End Sub

    Private Sub cboShadingPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShadingPosition.SelectedIndexChanged

        ' Skipped during population, which calls UpdateControls once itself.
        If m_IsInPopulateSettingsFromClass.IsZero Then
            UpdateControls()
        End If

    End Sub

End Class
