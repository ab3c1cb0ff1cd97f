''' <summary>
''' Shows an edit control inside a modal dialog and copies the edited values back into the audit
''' object only when the user confirms. Display clears m_OK, loads the object into the control, and
''' blocks in ShowDialog. The OK and Cancel handlers set m_OK and then hide the form, so Display
''' returns the same flag it used to decide whether to copy.
''' </summary>
Friend Class frmEPBDAudit

    Private m_OK As Boolean = False

    Public Function Display(ByRef pOwner As frmMain, ByRef pEPBDAudit As clsEPBDAudit) As Boolean

        m_OK = False

        Call ctlEPBDAudit.TransferToControls(pEPBDAudit)
        Call ShowDialog(pOwner)

        If m_OK Then
            Call ctlEPBDAudit.TransferFromControls(pEPBDAudit)
        End If

        Display = m_OK

    End Function

    Public Sub New()
        Call MyBase.New()
        Call InitializeComponent()
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        m_OK = True
        ' Mono re-enables the owner of a modal dialog only when the dialog closes, not when it is hidden.
        Me.DialogResult = DialogResult.OK
        Call Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_OK = False
        Call Hide()
    End Sub
End Class
