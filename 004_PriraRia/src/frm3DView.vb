' Hosts an OpenGL viewer whose camera distance and x, y and z rotations are driven by the mouse
' and preset buttons, with checkboxes that mirror global display flags. InitialiseSettings copies
' the globals into the checkboxes and the viewer, then prepares its graphics. The checkbox
' handlers write changes back to the globals and redraw. The camera values are copied back to the
' globals on OK and on closing, so InitialiseSettings can restore them next time. Every redraw
' goes through Refresh3D, which a flag guards against re-entry.
Imports Tao.OpenGl
Public Class frm3DView

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Viewer3D.InitializeContexts()
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    ''' <summary>
    ''' Re-entry guard for Refresh3D, so a redraw requested while one is running is skipped rather
    ''' than nested.
    ''' </summary>
    Private m_b3DRefreshing As Boolean = False
    ''' <summary>
    ''' True while InitialiseSettings sets the checkboxes, so UpdateSettings does not write
    ''' half-loaded values back to the globals.
    ''' </summary>
    Private m_bUpdating As Boolean = False
    ''' <summary>
    ''' Set after the first tick and never reset here, so the timer updates and redraws the view
    ''' only once.
    ''' </summary>
    Private m_bTimerUpdated As Boolean = False

    Private Sub tmr3D_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr3D.Tick
        Try
            'just recalc the 3d views at regular intervals
            'to accomodate the fact that the views are no longer 3d sprites
            'which updated the 3d views automatically on a OnPaint event - but as this was pretty
            'volatile an event to trigger the drawing of the scene (especially for the Geometry View)
            'especially then triggering other actions not needing to be triggered so often in the application
            'No perceived change.
            'CAREFUL WITH Tao control !!!
            If Not m_bTimerUpdated Then
                Update3DView()
                Refresh3D()
                m_bTimerUpdated = True
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub Refresh3D()
        ' A call made while the flag is set is dropped, not queued, so the caller relies on a
        ' later event to show the newest state.
        If m_b3DRefreshing = False Then
            m_b3DRefreshing = True
            Viewer3D.Draw3DScene()
            Viewer3D.Refresh()
            m_b3DRefreshing = False
        End If
    End Sub

    Private Sub Viewer3D_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Viewer3D.MouseWheel
        Try
            ' One wheel notch gives Delta 120; with 3 scroll lines that is 120 * 3 / 400 = 0.9, so
            ' z changes by 0.3 below.
            Dim delta As Single = (e.Delta * SystemInformation.MouseWheelScrollLines) / 400.0
            ' The global flag flips the sign, so the same wheel direction zooms in or out
            ' according to the user preference.
            If g_bReverseZoomScrollDirection Then
                Viewer3D.z += (delta / 3)
            Else
                Viewer3D.z -= (delta / 3)
            End If
            Update3DView()
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub Viewer3D_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Viewer3D.MouseDown
        Try
            ' Stores the press position as the origin that MouseMove measures its first drag step
            ' from.
            Viewer3D.MouseStartPoint = New System.Drawing.PointF(e.X, e.Y)
            Update3DView()
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub Viewer3D_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Viewer3D.MouseMove
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' A left drag rotates by one fifth of the pixel distance: moving down 10 pixels
                ' gives 0 - 10 = -10, so xrot rises by 2. Horizontal movement changes zrot the
                ' same way.
                Viewer3D.xrot -= (Viewer3D.MouseStartPoint.Y - e.Y) / 5
                Viewer3D.zrot -= (Viewer3D.MouseStartPoint.X - e.X) / 5
                Viewer3D.MouseStartPoint = New System.Drawing.PointF(e.X, e.Y)
                Refresh3D()
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                If g_bReverseZoomScrollDirection Then
                    ' A right drag zooms by one hundredth of the vertical pixel distance, so 100
                    ' pixels move z by 1, with the sign following the reverse-zoom preference.
                    Viewer3D.z += (Viewer3D.MouseStartPoint.Y - e.Y) / 100
                Else
                    Viewer3D.z -= (Viewer3D.MouseStartPoint.Y - e.Y) / 100
                End If
                Refresh3D()
            End If
            ' Resets the origin after every move, with or without a button, so each step is
            ' measured from the previous event and not from the press.
            Viewer3D.MouseStartPoint = New System.Drawing.PointF(e.X, e.Y)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Setting chkSolid still fires UpdateSolidSettings, which does not check m_bUpdating. That
    ''' handler writes back the same solid flag and calls Update3DView.
    ''' </summary>
    Public Sub InitialiseSettings()
        m_bUpdating = True
        chkSolid.Checked = g_b3DSolid
        chkOutline.Checked = g_bShowOutline
        chkTranslucency.Checked = g_bTranslucency
        chkLighting.Checked = g_bLight
        chkWindowsDoors.Checked = g_bShowWindowsAndDoors
        chkTSCOnSurfaces.Checked = g_bShowTSCOnSurfaces
        Viewer3D.z = g_Viewer3DZ
        Viewer3D.xrot = g_Viewer3DXrot
        Viewer3D.yrot = g_Viewer3DYrot
        Viewer3D.zrot = g_Viewer3DZrot
        ' Runs after the camera values are assigned and before the redraw, which takes place once
        ' m_bUpdating is cleared.
        Viewer3D.InitializeGraphics()
        m_bUpdating = False
        Refresh3D()
    End Sub

    ''' <summary>
    ''' Handles all six checkboxes but leaves out g_b3DSolid, which UpdateSolidSettings stores for
    ''' chkSolid.
    ''' </summary>
    Private Sub UpdateSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutline.CheckedChanged, chkTranslucency.CheckedChanged, chkSolid.CheckedChanged, chkLighting.CheckedChanged, chkWindowsDoors.CheckedChanged, chkTSCOnSurfaces.CheckedChanged
        If Not m_bUpdating Then
            g_bShowOutline = chkOutline.Checked
            g_bTranslucency = chkTranslucency.Checked
            g_bLight = chkLighting.Checked
            g_bShowWindowsAndDoors = chkWindowsDoors.Checked
            g_bShowTSCOnSurfaces = chkTSCOnSurfaces.Checked
            Update3DView()
            Refresh3D()
        End If
    End Sub

    ''' <summary>
    ''' Has no m_bUpdating check and no Refresh3D call of its own. The redraw for a user change
    ''' comes from UpdateSettings, which handles the same event.
    ''' </summary>
    Private Sub UpdateSolidSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSolid.CheckedChanged
        g_b3DSolid = chkSolid.Checked
        Update3DView()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Closing also saves these values, so they are stored twice when the form is closed
            ' with OK.
            g_Viewer3DZ = Viewer3D.z
            g_Viewer3DXrot = Viewer3D.xrot
            g_Viewer3DYrot = Viewer3D.yrot
            g_Viewer3DZrot = Viewer3D.zrot
            Me.Close()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnSaveImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveImage.Click
        Try
            SaveImageOfControl(Viewer3D, SaveFileDialog)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCopyImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyImage.Click
        Try
            CopyImageToClipboard(Viewer3D)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub frm3DView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Clears the open flag and saves the camera, so closing by any route keeps the view
            ' for the next InitialiseSettings.
            g_b3DViewFormOpen = False
            g_Viewer3DZ = Viewer3D.z
            g_Viewer3DXrot = Viewer3D.xrot
            g_Viewer3DYrot = Viewer3D.yrot
            g_Viewer3DZrot = Viewer3D.zrot
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnResetIsometricView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetIsometricView.Click
        Try
            ' Isometric preset: the camera is pulled back to z -7, tilted by xrot -80 and turned
            ' 45 degrees about z.
            Viewer3D.z = -7
            Viewer3D.xrot = -80
            Viewer3D.yrot = 0
            Viewer3D.zrot = 45
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnResetPlanView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetPlanView.Click
        Try
            ' Plan preset keeps the same distance with all rotations zeroed.
            Viewer3D.z = -7
            Viewer3D.xrot = 0
            Viewer3D.yrot = 0
            Viewer3D.zrot = 0
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub frm3DView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Try
            ' Resizing raises both SizeChanged and Resize, so the scene can be redrawn twice per
            ' change.
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub frm3DView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub frm3DView_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' Moving the form also redraws, so the OpenGL surface is repainted after being moved.
            Refresh3D()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
