''' <summary>
''' Edits HTTP proxy settings through an embedded control inside a modal dialog. Display initialises
''' the control, loads the current settings into it, shows the form modally, and writes the values
''' back only if OK passed validation. mvarCancel starts True and only a validated OK clears it, so
''' Cancel or closing the window discards edits.
''' </summary>
Friend Class frmLANSettings
    Inherits System.Windows.Forms.Form

    Private mvarCancel As Boolean = True

    Public Sub Display(ByRef pMainForm As frmMain)

        ' init and transfer to controls
        Me.ctlHttpProxy.Init()
        Me.ctlHttpProxy.TransferFromSettings()

        ShowDialogWithDoEventsAfterwards(Me, pMainForm)

        If Not mvarCancel Then
            ' transfer from controls
            Me.ctlHttpProxy.TransferToSettings()
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' validate
        If Me.ctlHttpProxy.ValidateInput Then
            ' pass
            mvarCancel = False
            Me.Hide()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        mvarCancel = True
        Me.Hide()

    End Sub

End Class
