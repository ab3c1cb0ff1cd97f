' Shows an About dialog that fills its labels with version, build, license and acknowledgement
' text on load. It reads that text again after the license form closes, so the labels reflect
' whatever that form changed. Every handler wraps its work in Try/Catch and reports failures
' through ReportError as a message box, so no exception escapes an event. OK hides the form rather
' than closing it.
Option Strict On
Option Explicit On 

Imports AxOneWayX

Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Initialise()
    End Sub

    ''' <summary>
    ''' Sets every label from scratch, so it can run both on load and after the license dialog. An
    ''' exception partway through leaves the labels after the failing one unchanged.
    ''' </summary>
    Private Sub Initialise()
        Try
            lblSBEMVersionIncorporated.Text = "incorporating " & SBEM_VERSION_INCORPORATED
            lblMajorMinor.Text = GetMajorMinor()
            lblRelease.Text = GetBuild()
            lblVersion.Text = GetLicenseVersion(frmAboutAxOneWay, False)
            Me.Text = "About " & GlobalAssemblyInfo.Product
            lblAcknowledgements.Text = "Tao portions Copyright ©2003-2006 Tao Framework Team" & ControlChars.CrLf & _
                                          "http://www.taoframework.com" & ControlChars.CrLf & _
                                          "All rights reserved." & ControlChars.CrLf & ControlChars.CrLf & _
                                          "'ColDet' library portions © 2000 Sam Carter" & ControlChars.CrLf & ControlChars.CrLf & _
                                          "(Press 'Acknowledgements' for details)"
            lblWebLink.Text = "http://www.vendor.example"
            lblSupport.Text = "Please email any comments/feedback to carbonchecker@vendor.example"
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Hide keeps the form instance and its labels alive for reuse instead of closing it.
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub lnklblPrirerelURL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebLink.LinkClicked
        Try
            ' This address matches the text set on lblWebLink in Initialise, so change the two
            ' together.
            Call InvokeBrowser("http://www.vendor.example")
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnNewLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLicense.Click
        Try
            ' Using disposes the license form once the modal dialog returns.
            Using frmLicense As New frmLicense
                frmLicense.lblLicenseKey.Text = "Please enter your License Key in the field below. To obtain your License Key, please copy and paste the 'Client Key' into an email to carbonchecker@vendor.example giving your name, company and contact details. You will be contacted promptly to arrange your license."
                ShowDialogWithDoEventsAfterwards(frmLicense, Me)
                ' Runs after the dialog closes so the version and license labels pick up any
                ' change made there.
                Call Initialise()
            End Using
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnAcknowledgements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcknowledgements.Click
        Try
            ' Using disposes the acknowledgements form after its modal dialog returns.
            Using frmAcknowledgements As New frmAcknowledgements
                ShowDialogWithDoEventsAfterwards(frmAcknowledgements, Me)
            End Using
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
