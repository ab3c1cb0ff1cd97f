' Lets the user see a client key, copy it to the clipboard, paste a license number from the
' clipboard and apply it. On load the client key box is filled. OK runs CheckNumber, which applies
' the trimmed license number through the form's licensing control and then checks the resulting
' status. Each handler catches its exceptions and shows them through ReportError in a message box.
' The form closes only after a license passes the check.
Option Strict Off
Option Explicit On
Public Class frmLicense

    Public Sub New()
        InitializeComponent()
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Call CheckNumber()

        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            txtClientKey.Text = GetSerialPassword_PrireRel(False, True)
        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub CheckNumber()

        Dim proposedStatus As OneWayX.TxAppStatus
        Dim proposedDaysLeft As Integer

        Try
            ' Status and day count start from zero so the first status call begins from a known
            ' value.
            proposedStatus = CType(0, OneWayX.TxAppStatus)
            proposedDaysLeft = 0

            AppStatusDaysLeft(Me.frmLicenseAxOneWay, proposedStatus, proposedDaysLeft)

            LicenseApplication(Me.frmLicenseAxOneWay, txtLicenseNo.Text.Trim)

            ' The status call runs again after LicenseApplication so the status checked below
            ' reflects the license just entered.
            AppStatusDaysLeft(Me.frmLicenseAxOneWay, proposedStatus, proposedDaysLeft)

            If IsValidLicense(proposedStatus, Me.frmLicenseAxOneWay) = False Then

                Call ReportError("No Valid Previous License to Revert to")

            Else

                ' On success the license version is shown and the form closes. Otherwise the form
                ' stays open for another attempt.
                Call ReportInformation(GetLicenseVersion(Me.frmLicenseAxOneWay, True), Nothing)

                Me.Close()

            End If

        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCopyClientKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyClientKey.Click

        Try

            ' Copies exactly the client key shown in the box.
            Clipboard.SetDataObject(txtClientKey.Text)

        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnPasteLicenseKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasteLicenseKey.Click

        Dim iData As IDataObject
        Dim strBuffer As String

        Try
            iData = Clipboard.GetDataObject()

            'determine whether data is in a format you can use
            If iData.GetDataPresent(DataFormats.Text) Then
                strBuffer = CStr(iData.GetData(DataFormats.Text))

                ' Removes CR and LF from both ends, then surrounding whitespace, so " ABC"
                ' followed by CR LF becomes " ABC" and then "ABC".
                strBuffer = strBuffer.Trim( _
                    New Char() {ControlChars.Cr, ControlChars.Lf}).Trim

                txtLicenseNo.Text = strBuffer
            Else
                Call ReportError("Data in clipboard is not text")

            End If

        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

End Class
