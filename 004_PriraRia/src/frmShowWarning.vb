''' <summary>
''' A warning with a "do not show again" box. The caller fills lblWarningMessage, shows the form
''' and reads Tag ("Yes" when the first button was clicked, "No" otherwise) and chkDontShowAgain.
''' </summary>
Public Class frmShowWarning

    ''' <summary>
    ''' pYesNoQuestion: the message ends in a question, so the buttons read Yes and No instead of
    ''' OK and Cancel.
    ''' </summary>
    Public Sub New(ByVal pYesNoQuestion As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If pYesNoQuestion Then
            btnYes.Text = "&Yes"
            btnNo.Text = "&No"
        End If
        Me.Tag = "No"

    End Sub

    ''' <summary>
    ''' pOKOnly: a notice to be acknowledged, with the single button OK.
    ''' </summary>
    Public Sub Initialise(ByVal pOKOnly As Boolean)
        btnNo.Visible = Not pOKOnly
        If pOKOnly Then
            btnYes.Text = "&OK"
            btnYes.Left = btnNo.Left
        End If
    End Sub

    Private Sub frmShowWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Mono sizes an auto-sized label without wrapping at its maximum width, so the wrapped
        ' message lost its last lines; the label gets the height of the text wrapped at that width
        ' and the form grows so that the check box and buttons stay below it.
        Dim iWidth As Integer = lblWarningMessage.MaximumSize.Width
        lblWarningMessage.AutoSize = False
        lblWarningMessage.Size = New Size(iWidth, TextRenderer.MeasureText(lblWarningMessage.Text, lblWarningMessage.Font, New Size(iWidth, 0), TextFormatFlags.WordBreak).Height)
        Me.ClientSize = New Size(Me.ClientSize.Width, Math.Max(Me.ClientSize.Height, lblWarningMessage.Bottom + pnlMessage.Padding.Bottom + pnlButtons.Height))
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Me.Tag = "Yes"
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Me.Tag = "No"
        Me.Close()
    End Sub

End Class
