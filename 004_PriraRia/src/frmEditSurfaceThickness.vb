''' <summary>
''' Dialog whose buttons record the user's choice in Tag as "OK" or "Cancel" and then hide the form
''' instead of closing it, so the form instance and its Tag stay readable afterward.
''' </summary>
Public Class frmEditSurfaceThickness

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' This must run after InitializeComponent, because HelpProvider1 does not exist before that
    ' call.
    Me.HelpProvider1.HelpNamespace = GetHelpNamespace()

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Try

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
End Class
