''' <summary>
''' A dialog collects a project name, which the caller sets and reads through ProjectName. The OK
''' button is enabled only while the text box holds text. On load, both buttons are given dialog
''' results, so a ShowDialog caller gets OK or Cancel back. Every handler passes exceptions to
''' ReportError as a default message box.
''' </summary>
Public Class frmPrompt


    Private Sub txtProjectName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjectName.TextChanged
        Try

            ' Text made only of spaces still counts as non-empty and enables OK.
            btnOK.Enabled = txtProjectName.Text <> ""

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Public Property ProjectName() As String
        Get
            ProjectName = txtProjectName.Text
        End Get
        Set(ByVal Value As String)
            txtProjectName.Text = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            Me.Close()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Me.Close()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub frmPrompt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' With these results set, clicking either button closes a modal dialog with its
            ' result, so the Close calls in the click handlers only repeat that step.
            btnOK.DialogResult = DialogResult.OK
            btnCancel.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

End Class
