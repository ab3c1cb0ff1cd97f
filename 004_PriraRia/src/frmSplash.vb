''' <summary>
''' The program's splash screen: product, version and copyright as AssemblyInfo reads them. It
''' closes itself after a short while, so that Main goes on to the main window.
''' </summary>
Partial Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblProduct.Text = GlobalAssemblyInfo.Product
            lblVersion.Text = "Version " & GlobalAssemblyInfo.Version_Major_Minor_Revision
            lblCopyright.Text = GlobalAssemblyInfo.Copyright
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        Finally
            ' Started even after an error, so the splash screen never stays open.
            tmrSplash.Enabled = True
        End Try
    End Sub

    Private Sub tmrSplash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        tmrSplash.Enabled = False
        Me.Close()
    End Sub

End Class
