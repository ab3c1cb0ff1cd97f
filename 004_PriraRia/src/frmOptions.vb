''' <summary>
''' Options dialog that copies application settings from clsSettings into its controls, lets the
''' user edit them, and writes them back only when OK is pressed. Initialise must run before each
''' showing: it loads the controls, clears the pending show-all-warnings flag and paints the colour
''' buttons through SetButtonColours. Each colour button's BackColor holds the working copy of one
''' 3D colour until btnOK_Click converts it with GetStringFromColour and stores it. OK and Cancel
''' set Tag to "OK" or "Cancel" and hide the form rather than close it, so the same instance can be
''' initialised and shown again. Nearly every event handler passes any exception to ReportError as a
''' default message box.
''' </summary>
Public Class frmOptions
    ' ***************************************************************************************************************
    ' Constructors
    ' ***************************************************************************************************************
#Region "Constructors"
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub
#End Region

    ' ***************************************************************************************************************
    ' Members
    ' ***************************************************************************************************************
#Region "Members"
    ''' <summary>
    ''' Pending request to re-enable every warning: set by btnWarningsTurnAllOn_Click, acted on only
    ''' in btnOK_Click, and cleared again by Initialise, so a press followed by Cancel changes
    ''' nothing.
    ''' </summary>
    Private m_bShowAllWarningsPressed As Boolean = False


#End Region

    ' ***************************************************************************************************************
    ' Constants
    ' ***************************************************************************************************************
#Region "Constants"
    Private Const TEXT_BUTTON_SHOW_WARNINGS_CAPTION_NOT_PRESSED As String = "Show all warnings"
    ''' <summary>
    ''' The caption swaps to this text after the button is pressed, because nothing is changed until
    ''' OK; the vbCrLf splits it over two lines on the button.
    ''' </summary>
    Private Const TEXT_BUTTON_SHOW_WARNINGS_CAPTION_PRESSED As String = "All warnings will be shown again, " & vbCrLf & "if you close this dialog with the OK button."
#End Region

    ' ***************************************************************************************************************
    ' Private Functions
    ' ***************************************************************************************************************
#Region "Private Functions"
    ''' <summary>
    ''' Loads the eight stored 3D colours onto their buttons, then picks a readable text colour for
    ''' each; the text colour must follow the back colour because it is derived from it.
    ''' </summary>
    Private Sub SetButtonColours()
        btnWall.BackColor = clsSettings.GetWallColor3D()
        btnRoof.BackColor = clsSettings.GetRoofColor3D()
        btnCeiling.BackColor = clsSettings.GetCeilingColor3D()
        btnFloor.BackColor = clsSettings.GetFloorColor3D()
        btnDoor.BackColor = clsSettings.GetDoorColor3D()
        btnWindow.BackColor = clsSettings.GetWindowColor3D()
        btnBackground.BackColor = clsSettings.GetBackgroundColor3D()
        btnTSC.BackColor = clsSettings.GetTSCOnSurfaceColor3D()

        SetButtonTextColour(btnWall)
        SetButtonTextColour(btnRoof)
        SetButtonTextColour(btnCeiling)
        SetButtonTextColour(btnFloor)
        SetButtonTextColour(btnDoor)
        SetButtonTextColour(btnWindow)
        SetButtonTextColour(btnBackground)
        SetButtonTextColour(btnTSC)
    End Sub

    ''' <summary>
    ''' Chooses white text on dark backgrounds and black on light ones by comparing R+G+B with 384,
    ''' roughly half of the 765 maximum. CInt widens the first Byte so the sum is done in Integer;
    ''' adding three Bytes alone would overflow past 255. Example: (200, 100, 50) sums to 350, below
    ''' 384, so the text is white; (200, 200, 50) sums to 450, so it is black.
    ''' </summary>
    Private Shared Sub SetButtonTextColour(ByRef btn As Button)
        If CInt(btn.BackColor.R) + btn.BackColor.G + btn.BackColor.B < 384 Then
            btn.ForeColor = Color.White
        Else
            btn.ForeColor = Color.Black
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Settings are written one by one, so if an assignment throws, the ones before it stay
            ' stored, the Catch reports the error, and the form stays open because Hide is never
            ' reached.
            clsSettings.MaximumMainUndoRedoStackSizeInMB = nudUndoRedoStackSizeMB.Value
            clsSettings.PanningIncrement = nudPanningIncrement.Value
            clsSettings.LineThicknessInPixels = nud2DLineThicknessInPixels.Value
            clsSettings.MeasurementLineThicknessInPixels = nudMeasurementLineThicknessInPixels.Value
            clsSettings.DefaultExternalSurfaceThicknessInMetres = nudDefaultExternalSurfaceThicknessInMetres.Value
            clsSettings.CC_Validation_Code = txtCC_Validation_Code.Text
            clsSettings.ReverseZoomScrollDirection = chkReverseZoomScrollDirection.Checked
            ' The global copy is taken from the setting just stored, so it must come after the
            ' assignment above to match it.
            g_bReverseZoomScrollDirection = clsSettings.ReverseZoomScrollDirection
            clsSettings.VerboseErrorMessages = chkShowVerboseErrorMessages.Checked
            ' Turning warnings back on means setting the WARNING_DISABLED flags to False and the
            ' WARNING_ENABLED flags to True; both leave the warning shown.
            If m_bShowAllWarningsPressed Then
                clsSettings.WARNING_DISABLED_EditIn3DSurfacesWithOpenings = False
                clsSettings.WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpeningsTSCOnSurface = False
                clsSettings.WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions = False
                clsSettings.WARNING_ENABLED_ShowBuildingWarning = True
                clsSettings.WARNING_ENABLED_ShowCADWarning = True
                clsSettings.WARNING_DISABLED_AdjacencyWarning = False
                clsSettings.WARNING_DISABLED_StackSizeWarning = False
                clsSettings.WARNING_DISABLED_ShowLicensePeriod = False
                clsSettings.WARNING_DISABLED_AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick = False
                clsSettings.WARNING_DISABLED_AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick = False
                clsSettings.WARNING_ENABLED_ShowPDFWarning = True
                clsSettings.WARNING_ENABLED_ShowPictureWarning = True
            End If
            ' The button back colours are the only place the user's colour choices live, so they
            ' are read here and turned into the stored string form.
            clsSettings.WallColour3D = GetStringFromColour(btnWall.BackColor)
            clsSettings.RoofColour3D = GetStringFromColour(btnRoof.BackColor)
            clsSettings.CeilingColour3D = GetStringFromColour(btnCeiling.BackColor)
            clsSettings.FloorColour3D = GetStringFromColour(btnFloor.BackColor)
            clsSettings.DoorColour3D = GetStringFromColour(btnDoor.BackColor)
            clsSettings.WindowColour3D = GetStringFromColour(btnWindow.BackColor)
            clsSettings.TSCOnSurfaceColor3D = GetStringFromColour(btnTSC.BackColor)
            clsSettings.BackgroundColour3D = GetStringFromColour(btnBackground.BackColor)
            clsSettings.IntellisnapTolerance = nudIntellisnap.Value
            clsSettings.UseAdjacencyWithMaterial = chkUseAdjacencyWithMaterial.Checked
            clsSettings.CompressionUndoRedoMain = chkUndoRedoCompress.Checked
            ' Tag records which button ended the dialog; hiding keeps the instance and its control
            ' values for the next Initialise.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Nothing is written to clsSettings here, so all edits, colour picks and a pending
            ' show-all-warnings press are dropped.
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnWall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWall.Click
        Try
            ' Only the button changes; the setting itself is written in btnOK_Click. ColorDialog1
            ' is shared by all colour buttons, so it opens on the colour chosen last.
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnWall.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnWall)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnRoof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoof.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnRoof.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnRoof)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnFloor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFloor.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnFloor.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnFloor)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCeiling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCeiling.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnCeiling.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnCeiling)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDoor.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnDoor.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnDoor)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWindow.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnWindow.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnWindow)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnTSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTSC.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnTSC.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnTSC)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Private Sub btnBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackground.Click
        Try
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                btnBackground.BackColor = ColorDialog1.Color
                SetButtonTextColour(btnBackground)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnResetToDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetToDefaults.Click
        Try
            ' This writes the defaults into clsSettings and SetButtonColours reads them back. The
            ' earlier stored colours are then put back, so only OK keeps the defaults.
            Dim cWall As Color = clsSettings.GetWallColor3D()
            Dim cRoof As Color = clsSettings.GetRoofColor3D()
            Dim cCeiling As Color = clsSettings.GetCeilingColor3D()
            Dim cFloor As Color = clsSettings.GetFloorColor3D()
            Dim cDoor As Color = clsSettings.GetDoorColor3D()
            Dim cWindow As Color = clsSettings.GetWindowColor3D()
            Dim cBackground As Color = clsSettings.GetBackgroundColor3D()
            Dim cTSC As Color = clsSettings.GetTSCOnSurfaceColor3D()
            ' Between this call and the restores below, clsSettings briefly holds the defaults,
            ' which is when SetButtonColours copies them onto the buttons.
            clsSettings.ResetColoursToDefaults()
            SetButtonColours()
            ' The values put back are the ones saved above, so a Cancel after a reset leaves the
            ' stored colours as they were.
            clsSettings.WallColour3D = GetStringFromColour(cWall)
            clsSettings.RoofColour3D = GetStringFromColour(cRoof)
            clsSettings.CeilingColour3D = GetStringFromColour(cCeiling)
            clsSettings.FloorColour3D = GetStringFromColour(cFloor)
            clsSettings.DoorColour3D = GetStringFromColour(cDoor)
            clsSettings.WindowColour3D = GetStringFromColour(cWindow)
            clsSettings.TSCOnSurfaceColor3D = GetStringFromColour(cTSC)
            clsSettings.BackgroundColour3D = GetStringFromColour(cBackground)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnTestErrorMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestErrorMessages.Click
        Try
            ' The IndexOutOfRangeException from TestErrorMessages lands in this Catch, so the
            ' button shows how ReportError presents an error.
            TestErrorMessages()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Writing index 1 of a one-element array (only index 0 exists) raises IndexOutOfRangeException
    ''' on purpose.
    ''' </summary>
    Private Shared Sub TestErrorMessages()
        Dim i(0) As Integer
        i(1) = 1
    End Sub

    Private Sub frmOptions_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Releasing the T key makes the error-test button visible; nothing in this class hides
            ' it again afterwards.
            If e.KeyCode = Keys.T Then
                btnTestErrorMessages.Visible = True
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnWarningsTurnAllOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWarningsTurnAllOn.Click
        ' Only the flag and caption change; the warning settings themselves are reset in
        ' btnOK_Click, and only if OK is pressed.
        m_bShowAllWarningsPressed = True
        btnWarningsTurnAllOn.Text = TEXT_BUTTON_SHOW_WARNINGS_CAPTION_PRESSED

    End Sub
#End Region

    ' ***************************************************************************************************************
    ' Public Functions
    ' ***************************************************************************************************************
#Region "Public Functions"
    ''' <summary>
    ''' Must be called before each showing, since OK and Cancel only hide the form. It refills the
    ''' controls from clsSettings and the given grid, discarding any unconfirmed edits from an
    ''' earlier showing.
    ''' </summary>
    Public Sub Initialise(ByVal Grid As clsGrid)
        nudXAxisGridSpacing.Value = Grid.GridX
        nudYAxisGridSpacing.Value = Grid.GridY
        ' The maximum is raised before Value is set because NumericUpDown throws
        ' ArgumentOutOfRangeException for a value above its Maximum; the same exception follows
        ' for any stored setting outside a control's range.
        nudUndoRedoStackSizeMB.Maximum = 1000
        nudUndoRedoStackSizeMB.Value = clsSettings.MaximumMainUndoRedoStackSizeInMB
        nudPanningIncrement.Value = clsSettings.PanningIncrement
        nud2DLineThicknessInPixels.Value = clsSettings.LineThicknessInPixels
        nudMeasurementLineThicknessInPixels.Value = clsSettings.MeasurementLineThicknessInPixels
        nudDefaultExternalSurfaceThicknessInMetres.Value = clsSettings.DefaultExternalSurfaceThicknessInMetres
        txtCC_Validation_Code.Text = clsSettings.CC_Validation_Code
        chkReverseZoomScrollDirection.Checked = clsSettings.ReverseZoomScrollDirection
        chkShowVerboseErrorMessages.Checked = clsSettings.VerboseErrorMessages
        ' Clearing the flag and restoring the caption stops a show-all-warnings press that ended
        ' in Cancel from carrying over to this showing.
        m_bShowAllWarningsPressed = False
        btnWarningsTurnAllOn.Text = TEXT_BUTTON_SHOW_WARNINGS_CAPTION_NOT_PRESSED
        chkUndoRedoCompress.Checked = clsSettings.CompressionUndoRedoMain
        nudIntellisnap.Value = clsSettings.IntellisnapTolerance
        chkUseAdjacencyWithMaterial.Checked = clsSettings.UseAdjacencyWithMaterial
        lblCarbonCheckerCode.Text = "To create an official EPC/BER your Carbon Checker Code must be entered here." & vbCrLf & "Press F1 for more details."


        ' Colours are loaded last, replacing any colour picked on a button but not confirmed with
        ' OK.
        SetButtonColours()

    End Sub
#End Region

End Class
