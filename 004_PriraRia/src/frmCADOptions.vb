Public Class frmCADOptions

    Private m_bTextVisible As Boolean = True           'Flag to set visibility of text
    Private m_bCenterMode As Boolean = True            'Center image on import flag
    Private m_DrawMode As CADImport.CADDrawMode = CADImport.CADDrawMode.Normal    'Draw in colour or black and white
    Private m_OrgLayoutIndex As Integer = 0            'Holds the original layout index on entry
    ''' <summary>
    ''' Starts True so that closing the window by any route other than OK counts as a cancel and
    ''' discards the choices.
    ''' </summary>
    Private m_CancelPressed As Boolean = True          'Set to true when Cancel button is pressed. Needs to be check when property is read

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Replaces the help file name set in the designer.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Returns True only when OK was accepted. The scale is written by SetScale on OK; the other
    ''' settings are copied back only after the dialog closes.
    ''' </summary>
    Public Function MyDisplay(ByVal pOwner As System.Windows.Forms.IWin32Window) As Boolean

        Dim bReturn As Boolean = False

        'Get scale setting
        GetScale()

        'Set draw mode
        m_DrawMode = g_CADImage.DrawMode
        ' Any draw mode other than Normal is shown as Grey.
        If m_DrawMode = CADImport.CADDrawMode.Normal Then
            optFullColour.Checked = True
        Else
            optGrey.Checked = True
        End If

        'Get text visibility and center CAD on import settings
        m_bTextVisible = g_CADImage.TextVisible
        m_bCenterMode = g_CADImageCenterMode
        chkTextOn.Checked = m_bTextVisible
        chkCenterCAD.Checked = m_bCenterMode

        'Load CADImage into picture box
        m_OrgLayoutIndex = g_CADImage.CurrentLayoutIndex
        CtlCADPictureBox1.CadImage = g_CADImage
        CtlCADPictureBox1.ZoomExtents()

        'Show dialog
        ShowDialogWithDoEventsAfterwards(Me)

        'Make changes global, if user has not cancelled
        If m_CancelPressed = False Then
            'Set updated settings
            g_CADImage.DrawMode = m_DrawMode
            g_CADImage.TextVisible = m_bTextVisible
            g_CADImageCenterMode = m_bCenterMode

            bReturn = True
        Else
            'Reset original layout
            g_CADImage.SetCurrentLayout(m_OrgLayoutIndex)
            bReturn = False
        End If

        Return bReturn

    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            ' Answering No to the user-defined warning keeps the dialog open with nothing saved.
            If SetScale() = False Then
                Exit Sub
            End If

            'Global settings
            m_CancelPressed = False

            Me.Tag = "OK"   'Add tag to say OK channel was selected
            ' Hiding the modal form ends ShowDialog, so MyDisplay carries on.
            Me.Hide()

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            m_CancelPressed = True

            Me.Tag = "Cancel"   'Add tag to say Cancel was selected
            Me.Hide()


        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Function SetScale() As Boolean

        If optMillimetres.Checked = True Then
            ' Factors convert drawing units to metres, as the user-defined label shows (1 = m,
            ' 0.001 = mm). A 2500 mm wall becomes 2500 * 0.001 = 2.5 m.
            g_CADScaleAdjustment = 0.001
        ElseIf optCentimetres.Checked = True Then
            g_CADScaleAdjustment = 0.01
        ElseIf optMetres.Checked = True Then
            g_CADScaleAdjustment = 1
        Else
            'User-defined
            Dim Info As MsgBoxResult

            Info = MsgBox("Setting a user defined scale can produce unpredictable results. Are you sure you want to do this?", MsgBoxStyle.YesNo, "Save?")
            If Info = MsgBoxResult.No Then
                Return False
            Else
                ' The control's range is 0.000001 to 100000 with six decimals, so zero cannot be
                ' entered.
                g_CADScaleAdjustment = nudUserDefined.Value
            End If
        End If

        Return True

    End Function

    Private Sub GetScale()

        If g_CADScaleAdjustment = 0.001F Then
            optMillimetres.Checked = True
        ElseIf g_CADScaleAdjustment = 0.01F Then
            optCentimetres.Checked = True
        ElseIf g_CADScaleAdjustment = 1 Then
            optMetres.Checked = True
        Else
            'User-defined
            optUserDefined.Checked = True
            ' A stored scale is shown here only if it matches none of the three fixed units. The
            ' control's range is 0.000001 to 100000.
            nudUserDefined.Value = g_CADScaleAdjustment
        End If

    End Sub

    Private Sub optFullColour_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFullColour.CheckedChanged
        Try

            m_DrawMode = CADImport.CADDrawMode.Normal

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub optGrey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrey.CheckedChanged
        Try

            m_DrawMode = CADImport.CADDrawMode.Gray

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub chkTextOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTextOn.CheckedChanged
        Try

            m_bTextVisible = chkTextOn.Checked

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub chkCenterCAD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCenterCAD.CheckedChanged
        Try

            m_bCenterMode = chkCenterCAD.Checked

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub frmCADOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Evenly position the buttons at the bottom of the form
        Dim LeftButton As Integer

        ' Example: 859 / 2 = 429.5, which CInt rounds to even as 430. OK then sits at 430 - 96 -
        ' 50 = 284 and Cancel at 480, leaving a 100 px gap between them.
        LeftButton = CInt(Me.ClientSize.Width / 2)

        btnOK.Left = LeftButton - btnOK.Width - 50
        btnCancel.Left = LeftButton + 50

    End Sub

End Class
