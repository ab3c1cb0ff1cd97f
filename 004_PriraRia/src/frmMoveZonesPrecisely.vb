Public Class frmMoveZonesPrecisely

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()
      HelpProvider1.HelpNamespace = GetHelpNamespace()
      'Add any initialization after the InitializeComponent() call

   End Sub

   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
      Try
         ' Hides instead of closing so the caller can still read Tag and the shift values; Tag
         ' records which button ended the dialog.
         Me.Tag = "OK"
         Me.Hide()
      Catch ex As Exception
         ReportError(ex)
      End Try
   End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      Try
         Me.Tag = "Cancel"
         Me.Hide()
      Catch ex As Exception
         ReportError(ex)
      End Try
   End Sub

End Class
