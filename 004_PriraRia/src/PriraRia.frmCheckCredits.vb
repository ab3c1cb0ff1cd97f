' Modal dialog shown before a certificate is produced: it checks the assessor's credits with the
' account service and lets the user generate an unofficial (watermarked) or official
' (unwatermarked) document, or cancel. Display first replays any pending decrement token left by
' an earlier official generation, then runs a chain of checks: validation code present, credit
' count, account active, and charging per calculation. Each failed check shows a message and
' disables the official button. The button handlers store the choice in _result and hide the form,
' and Display returns that value once the dialog call ends. A backdoor switch skips every check
' and enables both options.
Partial Friend Class frmCheckCredits
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Choice handed back by Display; reset to Cancel on each call and overwritten only by one of
    ''' the three button handlers, so closing the window any other way returns Cancel.
    ''' </summary>
    Private _result As ePayPerClickGenerateQuestionResult

    Public Sub New()
        '
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        '
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' pOutChargedPerCalculation is set True when the checks start and cleared only when the server
    ''' says the account is not charged per calculation or the backdoor is on; when a check fails
    ''' early it stays True.
    ''' </summary>
    Public Function Display(ByRef pOwner As IWin32Window, _
            ByRef pOutChargedPerCalculation As Boolean) _
            As ePayPerClickGenerateQuestionResult

        ' The link click handler opens its own copy of this address, so a change here must also be
        ' made there.
        lblNo_CreditsLeft_Link_eShop.Text = "https://secure.prirerel.co.uk"

        Dim logicSoftware As New clsLogicSoftware()
        Dim n As Integer
        Dim RegNumber As String = ""
        Dim CCValidationCode As String = ""
        Dim CalcValidationMsg As String = ""
        Dim lType_of_Analysis As String = g_sTypeOfAnalysis
        Dim decrementToken As New clsPayPerClickDecrementToken()
        Dim decrementPossiblySuccessful As Boolean = False
        Dim activeAccount As Boolean = False
        Dim chargedPerCalculation As Boolean = False
        Dim success As Boolean = False

        Dim txtGenerateUnofficial As String = "Generate &unofficial " & EPC_BER_Name(lType_of_Analysis)
        Dim txtGenerateOfficial As String = "Generate &official " & EPC_BER_Name(lType_of_Analysis)

        ' Reset before anything else so that a second Display on the same instance cannot return
        ' the previous session's choice.
        _result = ePayPerClickGenerateQuestionResult.Cancel

        Me.Text = String.Format("Checking credits for {0} {1}", _
                    C_REG_Number_Name(lType_of_Analysis), g_sCertifierRegistrationNumber)
        pnlNoCreditsLeft.Visible = False
        lblText.Visible = True

        If Not IsPayPerClickBackdoorEnabled() Then
            ' Font and colour are set explicitly in both branches because the backdoor branch
            ' makes the label bold and red, and a reused form would otherwise keep that style.
            Dim defaultFont As New Font(lblText.Font, FontStyle.Regular)
            lblText.Font = defaultFont
            lblText.ForeColor = Color.Black

            btnGenerateEPCwatermarked.Text = txtGenerateUnofficial
            ' Default texts for the charged case; the uncharged and backdoor branches replace them
            ' with texts that omit the credit note.
            btnGenerateEPCunwatermarked.Text = txtGenerateOfficial & " (this will use one of your remaining credits)"

            ' RTrim runs before the empty check below, so a validation code made only of spaces
            ' counts as missing.
            RegNumber = RTrim(g_sCertifierRegistrationNumber)
            CCValidationCode = RTrim(clsSettings.CC_Validation_Code)
            pOutChargedPerCalculation = True

            ' A stored token means an earlier official generation's decrement was not confirmed;
            ' it is replayed first so the remaining count read afterwards already includes it. If
            ' the replay fails, the official button is blocked and no server checks run.
            If decrementToken.Exist() Then
                Dim replaySuccessful As Boolean = CalculateCompliance_Replay_Decrement_Token(CalcValidationMsg)
                If replaySuccessful Then
                    decrementPossiblySuccessful = True
                Else
                    decrementPossiblySuccessful = False
                    btnGenerateEPCunwatermarked.Enabled = False
                    ' On success the replay message is not shown, because every later branch
                    ' either overwrites lblText or hides it.
                    lblText.Text = CalcValidationMsg
                End If
            Else
                decrementPossiblySuccessful = True
            End If

            If decrementPossiblySuccessful Then
                If CCValidationCode = "" Then
                    lblText.Text = "Please enter your Carbon Checker Code in the Tools|Options screen."
                    btnGenerateEPCunwatermarked.Enabled = False
                Else
                    ' n is the remaining credit count; a negative value signals that registration
                    ' number and validation code do not match. success False means the server
                    ' could not be asked, whatever n holds.
                    n = logicSoftware.Check_Assessor_Credits(RegNumber, CCValidationCode, success)
                    If success Then
                        If n < 0 Then
                            lblText.Text = String.Format("There is a mismatch between the {0} (entered under Project Settings) " & _
                                "and the Carbon Checker Code (entered under Tools|Options). Official {1}s can only be " & _
                                "generated if these values are validated against each other.", _
                            C_REG_Number_Name(lType_of_Analysis), EPC_BER_Name(lType_of_Analysis))
                            btnGenerateEPCunwatermarked.Enabled = False
                        Else
                            ' Each following server call reuses the same success flag, so it is
                            ' tested straight after every call before the returned value is
                            ' trusted.
                            activeAccount = logicSoftware.Check_Account_Active(RegNumber, CCValidationCode, success)
                            If success Then
                                If activeAccount Then
                                    chargedPerCalculation = logicSoftware.Check_Charged_per_calculation(RegNumber, CCValidationCode, success)
                                    If success Then
                                        If chargedPerCalculation Then
                                            ' With no credits left, the label is hidden and the
                                            ' panel with the shop link is shown in its place.
                                            If n = 0 Then
                                                pnlNoCreditsLeft.Visible = True
                                                lblText.Visible = False
                                                btnGenerateEPCunwatermarked.Enabled = False
                                            ElseIf n > 0 Then
                                                ' One credit gets its own wording; for n = 5 the
                                                ' other branch reads "will use 1 of your remaining 5
                                                ' credits".
                                                If n = 1 Then
                                                    lblText.Text = String.Format("Generating an official {0} will use your last remaining credit.", EPC_BER_Name(lType_of_Analysis))
                                                Else
                                                    lblText.Text = String.Format("Generating an official {0} will use 1 of your remaining {1}.", EPC_BER_Name(lType_of_Analysis), GetCreditCountText(n))
                                                End If
                                                btnGenerateEPCunwatermarked.Enabled = True
                                            End If
                                        Else
                                            ' The account is not charged per calculation, so both
                                            ' options stay open and the caller is told no credit
                                            ' will be consumed.
                                            pOutChargedPerCalculation = False

                                            btnGenerateEPCwatermarked.Text = txtGenerateUnofficial
                                            btnGenerateEPCunwatermarked.Text = txtGenerateOfficial

                                            lblText.Text = "Charging per calculation does not apply for your account." & vbCrLf & _
                                                "You can choose between generation of unofficial and official " & _
                                                EPC_BER_Name(lType_of_Analysis) & "."

                                            btnGenerateEPCunwatermarked.Enabled = True
                                        End If
                                    Else
                                        lblText.Text = "It could not be checked, whether charging per calculation applies." & vbCrLf & _
                                            "Please check your internet connection, the internet connection settings and the settings " & _
                                            "in Tools|Local Area Network (LAN) Settings."
                                        btnGenerateEPCunwatermarked.Enabled = False
                                    End If
                                Else
                                    lblText.Text = "Your account has been disabled."
                                    btnGenerateEPCunwatermarked.Enabled = False
                                End If
                            Else
                                lblText.Text = "Checking, whether your account is active or disabled failed." & vbCrLf & _
                                    "Please check your internet connection, the internet connection settings " & _
                                    "and the settings in Tools|Local Area Network (LAN) Settings."
                                btnGenerateEPCunwatermarked.Enabled = False
                            End If
                        End If
                    Else
                        lblText.Text = "The number of remaining credits couldn’t be checked." & vbCrLf & _
                            "Please check your internet connection, the internet connection settings " & _
                            "and the settings in Tools|Local Area Network (LAN) Settings."
                        btnGenerateEPCunwatermarked.Enabled = False
                    End If
                End If
            End If
        Else
            ' Backdoor path: none of the token or server checks run, and both buttons are enabled.
            pOutChargedPerCalculation = False

            btnGenerateEPCwatermarked.Text = txtGenerateUnofficial
            btnGenerateEPCunwatermarked.Text = txtGenerateOfficial

            lblText.Text = "PAY-PER-CLICK BACKDOOR ENABLED" & vbCrLf & _
                "You can choose between generation of unofficial and official " & _
                EPC_BER_Name(lType_of_Analysis) & "."

            btnGenerateEPCunwatermarked.Enabled = True

            Dim defaultFont As New Font(lblText.Font, FontStyle.Bold)
            lblText.Font = defaultFont
            lblText.ForeColor = Color.Red

        End If

        ' Blocks until the dialog ends; a button handler has set _result by then, or it still
        ' holds Cancel.
        ShowDialogWithDoEventsAfterwards(Me, pOwner)

        Display = _result

    End Function
    ''' <summary>
    ''' Formats a count with the right noun: 1 gives "1 credit", 3 gives "3 credits".
    ''' </summary>
    Private Function GetCreditCountText(ByVal pCreditsCount As Integer) As String

        Dim lResult As String = ""
        If pCreditsCount = 1 Then
            lResult = String.Format("{0} credit", pCreditsCount)
        Else
            lResult = String.Format("{0} credits", pCreditsCount)
        End If
        GetCreditCountText = lResult
    End Function
    ''' <summary>
    ''' Returns True when no token exists. Otherwise it loads the token, asks the server to
    ''' decrement a credit using the stored generation data, and confirms the usage by assessor,
    ''' code and timestamp. The token is removed only when both steps succeed, so a failed attempt
    ''' is retried on the next Display. pOutMsg always receives a message, and is empty only when no
    ''' token exists.
    ''' </summary>
    Public Function CalculateCompliance_Replay_Decrement_Token(ByRef pOutMsg As String) As Boolean
        Dim logicSoftware As New clsLogicSoftware()
        Dim decrementToken As New clsPayPerClickDecrementToken()
        Dim loadPossiblySuccessful As Boolean = False
        Dim decrementPossiblySuccessful As Boolean = False
        Dim checkPossiblySuccessful As Boolean = False
        Dim success As Boolean = False
        ' successfull is the function's result; success and checkPossiblySuccessful only report
        ' whether each server call could be made.
        Dim successfull As Boolean = False

        pOutMsg = ""

        If Not decrementToken.Exist() Then
            successfull = True
        Else
            ' If the token cannot be loaded, its fields are not used, so the message below leaves
            ' out the assessor number.
            loadPossiblySuccessful = decrementToken.Load()
            If loadPossiblySuccessful Then
                decrementPossiblySuccessful = logicSoftware.Decrement_Assessor_Credit( _
                                decrementToken.Assessor_Number, _
                                decrementToken.CC_Validation_Code, _
                                decrementToken.EPC_Timestamp, _
                                decrementToken.ProjectName, _
                                decrementToken.BuildingType, _
                                decrementToken.Floorarea, _
                                decrementToken.TypeOfAnalysis, _
                                decrementToken.Product, _
                                success)
                If success Then
                    If decrementPossiblySuccessful Then
                        ' A True result from the decrement is not final on its own; the usage
                        ' check must be reachable and must also report True.
                        decrementPossiblySuccessful = logicSoftware.Check_CreditUsage_Successful( _
                            decrementToken.Assessor_Number, _
                            decrementToken.CC_Validation_Code, _
                            decrementToken.EPC_Timestamp, _
                            checkPossiblySuccessful)
                        If checkPossiblySuccessful Then
                            successfull = decrementPossiblySuccessful
                        Else
                            successfull = False
                        End If
                    Else
                        successfull = False
                    End If
                Else
                    successfull = False
                End If
                If successfull Then
                    ' The token is removed only after confirmation, so an unconfirmed decrement is
                    ' never dropped.
                    decrementToken.Remove()
                    pOutMsg = "The number of remaining credits for " & C_REG_Number_Name(decrementToken.TypeOfAnalysis) & " " & _
                                decrementToken.Assessor_Number & " has been reduced by 1 from a previous generation of an official " & _
                                EPC_BER_Name(decrementToken.TypeOfAnalysis) & "."
                Else
                    pOutMsg = "The number of remaining credits for " & C_REG_Number_Name(decrementToken.TypeOfAnalysis) & " " & _
                                decrementToken.Assessor_Number & " could not be reduced by 1 from a previous generation of an official " & _
                                EPC_BER_Name(decrementToken.TypeOfAnalysis) & "." & vbCrLf & _
                                "Please check your internet connection, the internet connection settings " & _
                                "and the settings in Tools|Local Area Network (LAN) Settings."
                End If
            Else
                pOutMsg = "The number of remaining credits could not be reduced by 1 from a previous generation of an official EPC/BER." & vbCrLf & _
                    "If this problem persists, please contact " & _
                                GlobalAssemblyInfo.Company & "."
            End If
        End If
        CalculateCompliance_Replay_Decrement_Token = successfull
    End Function
    Private Sub btnGenerateEPCwatermarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEPCwatermarked.Click
        ' Each button stores its choice before hiding the form, which ends the dialog so Display
        ' can return _result.
        _result = ePayPerClickGenerateQuestionResult.Generate_Watermarked
        Me.Hide()
    End Sub
    Private Sub btnGenerateEPCunwatermarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEPCunwatermarked.Click
        _result = ePayPerClickGenerateQuestionResult.Generate_Unwatermarked
        Me.Hide()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _result = ePayPerClickGenerateQuestionResult.Cancel
        Me.Hide()
    End Sub
    Private Sub lblNo_CreditsLeft_Link_eShop_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNo_CreditsLeft_Link_eShop.LinkClicked
        Try
            ' Errors from opening the browser are shown in a message box instead of leaving the
            ' event handler.
            InvokeBrowser("https://secure.prirerel.co.uk")
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub lblNo_CreditsLeft_Link_eShop_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblNo_CreditsLeft_Link_eShop.MouseEnter

    End Sub
    Private Sub lblNo_CreditsLeft_Link_eShop_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblNo_CreditsLeft_Link_eShop.MouseLeave

    End Sub
End Class
