Public Class ctlRenewables
    'The renewables in PriraRia are all totally different from what they were in CarbonCalculator, so we have to come up with a whole new way to configure renewables.
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Each click handler calls this after its editor returns; being Public, code outside this
    ''' control can also call it.
    ''' </summary>
    Public Sub RefreshButtons()
        SetupRenewableButtonsValidity(btnConfigureSES, btnConfigurePVS, btnConfigureWindGenerators, btnConfigureSCs)
    End Sub

    Private Sub btnConfigureSES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureSES.Click
        Try
            EditSESs(Me)
            Me.RefreshButtons()
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so a failing editor never escapes the
            ' click handler.
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
        Me.RefreshButtons()
    End Sub

    Private Sub btnConfigurePVS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurePVS.Click
        Try
            EditPVSs(Me)
            Me.RefreshButtons()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
        ' This runs even when the editor threw, so the buttons reflect whatever state a failed
        ' edit left behind.
        Me.RefreshButtons()
    End Sub

    Private Sub btnConfigureWindGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureWindGenerators.Click
        Try
            EditWindGens(Me)
            Me.RefreshButtons()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
        Me.RefreshButtons()
    End Sub

    Private Sub btnConfigureSCs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigureSCs.Click
        Try
            EditSCs(Me)
            Me.RefreshButtons()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
        Me.RefreshButtons()
    End Sub

End Class
