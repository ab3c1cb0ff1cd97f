''' <summary>
''' Dialog that records how it was dismissed by setting its Tag to "OK" or "Cancel" and then hiding
''' rather than closing, so the form object and its rotation control stay readable afterwards. Help
''' lookups use the namespace from GetHelpNamespace.
''' </summary>
Public Class frmRotate

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'set the help namespace
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Tag is the only result this form records, and the cancel path writes "Cancel"
            ' instead.
            Me.Tag = "OK"

            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Tag = "Cancel"

            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub nudNorthDirectionInDegrees_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRotate.ValueChanged

    End Sub

End Class
