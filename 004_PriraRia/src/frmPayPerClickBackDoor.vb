Option Strict Off
Option Explicit On 

Imports System.Windows.Forms
Imports LanteVia_VB.basDialogs

Public Class frmPayPerClickBackDoor

  'The following Global Counter is used to ensure that the event handlers in this form
  'have "quiet sleep" while transfers between the Form and the underlying storage are taking place.
  Private IsInTransfer As New gGlobalCounterC

  ''' <summary>
  ''' Starts as Cancel so closing the dialog any way other than OK leaves the globals untouched.
  ''' </summary>
  Private m_DialogResult As DialogResult = System.Windows.Forms.DialogResult.Cancel


  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    m_DialogResult = DialogResult.OK
    Me.Hide()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    m_DialogResult = DialogResult.Cancel
    Me.Hide()
  End Sub

  Public Sub Display(ByRef pOwner As IWin32Window)

    ' Reset on every call so a reused instance does not carry over an earlier OK.
    m_DialogResult = DialogResult.Cancel

    'Transfer from underlying global storage to the form displayed.
    Call TransferToForm()

    ' Change events are muted during the transfer, so the status is refreshed once here.
    Call UpdateDisplay()

    'display the form as a modal dialog.
    ShowDialogWithDoEventsAfterwards(Me, pOwner)

    If (m_DialogResult = DialogResult.OK) Then
      'Transfer from the form to the underlying global storage.
      Call TransferToGlobal()
    End If

  End Sub

  Private Sub TransferToForm()

    ' While raised, the change handlers skip UpdateDisplay; every Up must be matched by a Down.
    IsInTransfer.Up()

    Me.chkPayPerClickBackdoorEnabled.Checked = g_PayPerClickBackdoorEnabled
    Me.txtPayPerClickPassword.Text = g_PayPerClickBackdoorPasswordEntered

    IsInTransfer.Down()
  End Sub

  Private Sub TransferToGlobal()

    g_PayPerClickBackdoorEnabled = Me.chkPayPerClickBackdoorEnabled.Checked
    g_PayPerClickBackdoorPasswordEntered = Me.txtPayPerClickPassword.Text

  End Sub

  Private Sub UpdateDisplay()
    Dim bResult As Boolean = False

    ' Unticking only greys out the password; its text is kept and stored on OK.
    Me.lblPayPerClickPassword.Enabled = Me.chkPayPerClickBackdoorEnabled.Checked
    Me.txtPayPerClickPassword.Enabled = Me.chkPayPerClickBackdoorEnabled.Checked

    ' Active only in maintenance mode with the box ticked and the trimmed text matching
    ' case-sensitively; the untrimmed text is what gets stored.
    bResult = (g_PayPerClickMaintenanceMode And Me.chkPayPerClickBackdoorEnabled.Checked And (String.Compare(Me.txtPayPerClickPassword.Text.Trim, "BACKDOOR_PASSWORD_PLACEHOLDER") = 0))


    If bResult Then
      Me.lblState.Text = "After Pressing the OK Button the Pay-Per-Click Backdoor is ENABLED (check box ticked and correct password)."

      Me.lblState.Font = New System.Drawing.Font(Me.lblState.Font, System.Drawing.FontStyle.Bold)
      Me.lblState.ForeColor = Color.DarkGreen

    Else
      Me.lblState.Text = "After Pressing the OK Button the Pay-Per-Click Backdoor is DISABLED (check box not ticked and/or incorrect password)."

      Me.lblState.Font = New System.Drawing.Font(Me.lblState.Font, System.Drawing.FontStyle.Bold)
      Me.lblState.ForeColor = Color.DarkRed
    End If

  End Sub

  Private Sub chkPayPerClickBackdoorEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPayPerClickBackdoorEnabled.CheckedChanged
    If Me.IsInTransfer.IsZero Then
      Call UpdateDisplay()
    End If
  End Sub

  Private Sub txtPayPerClickPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayPerClickPassword.TextChanged
    If Me.IsInTransfer.IsZero Then
      Call UpdateDisplay()
    End If
  End Sub

End Class
