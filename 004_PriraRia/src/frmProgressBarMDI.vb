Public Class frmProgressBarMDI

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only records the stop request; this form is not closed here.
        basProgressBar.SetProgressBarCancelPressed()
    End Sub
End Class
