''' <summary>
''' Dialog for choosing the north direction in degrees, with a compass drawn in a panel as a
''' preview. A caller runs Initialise, shows the form, then reads Tag ("OK" or "Cancel") and
''' NorthDirectionInDegrees. The form hides rather than closes, so those values stay readable after
''' it is dismissed. Every edit of the spinner goes through UpdateValue, which wraps the value into
''' range, stores it in the field the property returns and repaints the panel.
''' </summary>
Public Class frmCompass
    Private m_iNorthDirectionInDegrees As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Public Sub Initialise(ByVal iNorthDirectionInDegrees As Integer)
        m_iNorthDirectionInDegrees = iNorthDirectionInDegrees
        ' Setting Value raises ValueChanged when it differs, so UpdateValue also runs here and
        ' repaints the preview.
        Me.nudNorthDirectionInDegrees.Value = CDec(m_iNorthDirectionInDegrees)
    End Sub

    Public ReadOnly Property NorthDirectionInDegrees() As Integer
        Get
            Return m_iNorthDirectionInDegrees
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            UpdateValue()
            Me.Tag = "OK"
            Me.Hide()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub

    Private Sub nudNorthDirectionInDegrees_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudNorthDirectionInDegrees.ValueChanged
        UpdateValue()
    End Sub
    Private Sub UpdateValue()
        ' Wraps around. For example, stepping up to 360 becomes 0 and stepping down to -5 becomes
        ' 355. Each assignment raises ValueChanged again, which re-enters UpdateValue once with an
        ' in-range value.
        If nudNorthDirectionInDegrees.Value > 359 Then
            nudNorthDirectionInDegrees.Value = 0
        ElseIf nudNorthDirectionInDegrees.Value < 0 Then
            nudNorthDirectionInDegrees.Value = 355
        End If
        m_iNorthDirectionInDegrees = System.Convert.ToInt32(nudNorthDirectionInDegrees.Value)
        pnlCompass.Invalidate()
    End Sub

    Private Sub pnlCompass_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCompass.Paint
        Try
            Dim grp As Graphics = e.Graphics
            ' Centre of the panel, where the compass is drawn.
            Dim pt As PointF = New PointF(pnlCompass.Width / 2, pnlCompass.Height / 2)

            ' The radius is half the panel width less a 50-pixel margin, so it is sized by width
            ' alone.
            DrawCompass(grp, pt, pnlCompass.Width / 2 - 50, m_iNorthDirectionInDegrees, LARGE_COMPASS_COLOUR, COMPASS_LARGE_TEXT_SIZE, COMPASS_LARGE_TEXT_SIZE, COMPASS_LARGE_TEXT_COLOUR, COMPASS_LARGE_THICKNESS)
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Try
            UpdateValue()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub
End Class
