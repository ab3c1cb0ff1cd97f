Public Class frmProjectSettings


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Replaces the help file name set in the designer, so it must follow InitializeComponent.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If AllowLeave fails, the dialog stays open with Tag unchanged.
        Try
            'Ensure all the control procedures are executed before we leave by doing this validation.
            If Not Me.ctlProjectSettings1.AllowLeave() Then Exit Sub

            ' The caller reads Tag after Hide to tell OK from Cancel.
            Me.Tag = "OK"
            Me.ctlProjectSettings1.PopulateGlobalsFromProjectSettingsControl()

            ' Mono re-enables the owner of a modal dialog only when the dialog closes, not when it is hidden.
            Me.DialogResult = DialogResult.OK
            Call Me.Hide()

        Catch ex As Exception
            ' Errors are shown, not rethrown, and the dialog stays open.
            Call basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"

            Call Me.Hide()

        Catch ex As Exception
            Call basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub frmProjectSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Me.ctlProjectSettings1.PopulateProjectSettingsControlFromGlobals()

        Catch ex As Exception
            Call basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
