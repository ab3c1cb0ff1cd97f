Public Class frmRenewables

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    Public Sub Initialise()
        CtlRenewables1.RefreshButtons()
    End Sub

    ''' <summary>
    ''' This is the only way out of the dialog, because ControlBox is off. Enter triggers it through
    ''' AcceptButton.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try


    End Sub

End Class
