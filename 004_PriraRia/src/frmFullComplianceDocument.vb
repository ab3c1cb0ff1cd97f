''' <summary>
''' Form whose browser host Load handler does nothing.
''' </summary>
Public Class frmFullComplianceDocument

    Private Sub WebOCHostCtrl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebOCHostCtrl1.Load

    End Sub
End Class
