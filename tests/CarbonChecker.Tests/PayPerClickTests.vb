' Pay-per-click credits (jobs 33 and 48): the credits dialog and the credit decrement through the
' program's wrapper clsLogicSoftware against the billing stand-in (stubs/PayPerClickService), the
' token kept for a decrement that could not reach the service, and the back door's password.
' The registry values the tests change (the service address, the Carbon Checker Code and the
' stored token) are put back afterwards.
<Collection("UI")>
Public Class PayPerClickTests
    Implements IDisposable

    ''' <summary>
    ''' The Options subkey holds the service address and the Carbon Checker Code. The Data subkey
    ''' holds the stored decrement token. Both are under HKEY_LOCAL_MACHINE, and the tests reach
    ''' them only through ReadRegistry and WriteRegistry.
    ''' </summary>
    Private Const SUBKEY_OPTIONS As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options"
    Private Const SUBKEY_DATA As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data"
    Private Const EPC_ANALYSIS As String = "EPC England"

    ''' <summary>
    ''' Field initialisers run before the constructor body, so these fields capture the registry and
    ''' global values before New changes them, and Dispose writes them back. A value that was absent
    ''' is read as Nothing, and WriteRegistry turns Nothing into a deletion, so an absent value
    ''' stays absent.
    ''' </summary>
    Private ReadOnly m_SavedUrl As Object = ReadRegistry(SUBKEY_OPTIONS, "PayPerClick_WebService_Url")
    Private ReadOnly m_SavedCode As Object = ReadRegistry(SUBKEY_OPTIONS, "CC_Validation_Code")
    Private ReadOnly m_SavedToken As Object = ReadRegistry(SUBKEY_DATA, "CheckingData")
    Private ReadOnly m_SavedAnalysis As String = PriraRia.g_sTypeOfAnalysis
    Private ReadOnly m_SavedCertifier As String = PriraRia.g_sCertifierRegistrationNumber
    Private ReadOnly m_SavedOverrideArea As Boolean = PriraRia.g_bOverrideBuildingArea

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from the same EPC England
    ''' settings: a certifier number, an overridden area of 250 and the code CC-TEST.
    ''' </summary>
    Public Sub New()
        PriraRia.g_sTypeOfAnalysis = EPC_ANALYSIS
        PriraRia.g_sCertifierRegistrationNumber = "TEST000001"
        PriraRia.g_bOverrideBuildingArea = True
        PriraRia.g_OverrideBuildingAreaValue = 250
        PriraRia.clsSettings.CC_Validation_Code = "CC-TEST"
        ' Removes any token left by an earlier run, so that a credit check in this test cannot
        ' replay a decrement the test did not make.
        Call New PriraRia.clsPayPerClickDecrementToken().Remove()
    End Sub

    ''' <summary>
    ''' Puts back the three registry values and three of the globals captured when the instance was
    ''' built.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        WriteRegistry(SUBKEY_OPTIONS, "PayPerClick_WebService_Url", m_SavedUrl)
        WriteRegistry(SUBKEY_OPTIONS, "CC_Validation_Code", m_SavedCode)
        WriteRegistry(SUBKEY_DATA, "CheckingData", m_SavedToken)
        PriraRia.g_sTypeOfAnalysis = m_SavedAnalysis
        PriraRia.g_sCertifierRegistrationNumber = m_SavedCertifier
        PriraRia.g_bOverrideBuildingArea = m_SavedOverrideArea
    End Sub

    ''' <summary>
    ''' The service is started without setting AccountActive or Credits. The dialog is then expected
    ''' to offer only the watermarked run and to show the disabled-account text. Pressing the
    ''' watermarked button makes Display return Generate_Watermarked.
    ''' </summary>
    <Fact>
    Public Sub CreditsDialogAgainstUnpaidServiceOffersOnlyTheUnofficialRun()
        Using service = StartService()
            Dim dialog = ShowCreditsDialog(Function(f) f.btnGenerateEPCwatermarked)

            Assert.True(dialog.UnofficialEnabled)
            Assert.False(dialog.OfficialEnabled)
            Assert.Equal("Your account has been disabled.", dialog.Text)
            Assert.Equal(PriraRia.ePayPerClickGenerateQuestionResult.Generate_Watermarked, dialog.Result)
        End Using
    End Sub

    ''' <summary>
    ''' With an active account and 3 credits, the dialog names 1 of the 3 credits. Pressing the
    ''' unwatermarked button returns Generate_Unwatermarked and sets the per-calculation charge
    ''' flag. The decrement then takes the service from 3 credits to 2 and shows a single message
    ''' box. It leaves no stored token because the call reached the service.
    ''' </summary>
    <Fact>
    Public Sub OfficialRunOnPaidServiceUsesOneCredit()
        Using service = StartService()
            service.AccountActive = True
            service.Credits = 3

            Dim dialog = ShowCreditsDialog(Function(f) f.btnGenerateEPCunwatermarked)
            Assert.True(dialog.OfficialEnabled)
            Assert.Contains("1 of your remaining 3 credits", dialog.Text)
            Assert.Equal(PriraRia.ePayPerClickGenerateQuestionResult.Generate_Unwatermarked, dialog.Result)
            Assert.True(dialog.ChargedPerCalculation)

            ' After the engines, CalculateCompliance decrements with the output file's time.
            Dim messages = AnswerMessageBoxes(Sub() PriraRia.frmMain.CalculateCompliance_Decrement_Credits(New Date(2024, 5, 6, 7, 8, 9)))

            Assert.Equal(2, service.Credits)
            Assert.Equal(1, messages.Count)
            Assert.Contains("has been reduced by 1", messages(0))
            Assert.Contains("There are now 2 credits remaining.", messages(0))
            Assert.False(New PriraRia.clsPayPerClickDecrementToken().Exist())
        End Using
    End Sub

    <Fact>
    Public Sub DecrementWithServiceUnreachableIsStoredAndReplayedAtTheNextCheck()
        ' FreePort returns a port that nothing is listening on once it returns, so the decrement
        ' below cannot reach any service.
        Dim port = FreePort()
        WriteRegistry(SUBKEY_OPTIONS, "PayPerClick_WebService_Url", String.Format("http://127.0.0.1:{0}/webservice/PrireRel_Interface.asmx", port))

        Dim messages = AnswerMessageBoxes(Sub() PriraRia.frmMain.CalculateCompliance_Decrement_Credits(New Date(2024, 5, 6, 7, 8, 9)))

        Assert.Equal(1, messages.Count)
        Assert.Contains("could not be reduced by 1", messages(0))
        ' The failed decrement is kept as a token for the next credit check.
        Assert.True(New PriraRia.clsPayPerClickDecrementToken().Exist())

        ' The service starts on the same port that the failed call used. Opening the credits
        ' dialog and cancelling it is enough to replay the token: one decrement succeeds, the
        ' credits go from 2 to 1, and the token is removed. The dialog's text already reflects the
        ' single credit left.
        Using service = StartService(port)
            service.AccountActive = True
            service.Credits = 2

            Dim dialog = ShowCreditsDialog(Function(f) f.btnCancel)

            Assert.Equal(1, service.SuccessfulDecrementCount)
            Assert.Equal(1, service.Credits)
            Assert.False(New PriraRia.clsPayPerClickDecrementToken().Exist())
            Assert.Contains("your last remaining credit", dialog.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BackDoorRefusesAWrongPassword()
        ' Runs the scenario of that name in a child process, with a new home folder and the
        ' maintenance switch on its command line. Output carries the script's log as the failure
        ' message.
        Dim r = UiDriver.RunScenario("PayPerClickBackDoorWrongPassword", UiDriver.NewHome(), Nothing, "/PAYperCLICKmaintenance")
        Assert.True(r.Passed, r.Output)
    End Sub

    ' Run in the child process (see UiDriver): the program started with /PAYperCLICKmaintenance.
    Friend Shared Sub Scenario_PayPerClickBackDoorWrongPassword(ByVal s As UiScript)
        ' Dismisses the start dialog so that the main form's menu can be used.
        StartTests.CancelStartDialog(s)
        s.Do("PAY_PER_CLICK_MAINTENANCE > PAY_PER_CLICK_BACK_DOOR", Sub() StartTests.Main.mnuItemPayPerClickMaintenancePayPerClickBackDoor.PerformClick())
        s.WaitFor("the back door form", Function() BackDoor() IsNot Nothing)
        s.Do("tick the back door and type a wrong password", Sub()
                                                                 BackDoor().chkPayPerClickBackdoorEnabled.Checked = True
                                                                 BackDoor().txtPayPerClickPassword.Text = "not the password"
                                                             End Sub)
        ' Checked while the box is ticked and the wrong password is typed, before OK is pressed.
        s.Check("the form says the back door stays disabled", Function() BackDoor().lblState.Text.Contains("DISABLED"))
        s.Do("OK", Sub() BackDoor().btnOK.PerformClick())
        s.WaitFor("the form closed", Function() BackDoor() Is Nothing)
        ' After OK, the global flag records the tick, but IsPayPerClickBackdoorEnabled still
        ' returns False. The tick alone does not enable the back door.
        s.Check("ticked, but the back door is not enabled", Function() PriraRia.basGlobal.g_PayPerClickBackdoorEnabled AndAlso Not PriraRia.basGlobal.IsPayPerClickBackdoorEnabled())
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' Returns Nothing while no back door form is open. The WaitFor calls use this to see the form
    ''' open and then close.
    ''' </summary>
    Private Shared Function BackDoor() As PriraRia.frmPayPerClickBackDoor
        Return UiDriver.FindForm(Of PriraRia.frmPayPerClickBackDoor)()
    End Function

    ''' <summary>
    ''' Records what the dialog offered just before a button was pressed, together with Display's
    ''' result. ChargedPerCalculation is filled in by Display through its second argument.
    ''' </summary>
    Private Class CreditsDialogSeen
        Public Result As PriraRia.ePayPerClickGenerateQuestionResult
        Public ChargedPerCalculation As Boolean
        Public UnofficialEnabled As Boolean
        Public OfficialEnabled As Boolean
        Public Text As String
    End Class

    ' Opens the credits dialog as CalculateCompliance does, notes what it offers and presses a button.
    Private Shared Function ShowCreditsDialog(ByVal pButton As Func(Of PriraRia.frmCheckCredits, System.Windows.Forms.Button)) As CreditsDialogSeen
        Dim seen As New CreditsDialogSeen()
        Using form As New PriraRia.frmCheckCredits(), timer As New System.Windows.Forms.Timer()
            timer.Interval = 200
            AddHandler timer.Tick, Sub()
                                       If Not form.Visible Then Exit Sub
                                       timer.Stop()
                                       seen.UnofficialEnabled = form.btnGenerateEPCwatermarked.Enabled
                                       seen.OfficialEnabled = form.btnGenerateEPCunwatermarked.Enabled
                                       seen.Text = form.lblText.Text
                                       pButton(form).PerformClick()
                                   End Sub
            timer.Start()
            seen.Result = form.Display(Nothing, seen.ChargedPerCalculation)
        End Using
        Return seen
    End Function

    ' Runs pAction, closing each message box it shows on this thread; gives the texts the boxes held.
    Private Shared Function AnswerMessageBoxes(ByVal pAction As Action) As System.Collections.Generic.List(Of String)
        Dim texts As New System.Collections.Generic.List(Of String)
        Dim answered As New System.Collections.Generic.HashSet(Of System.Windows.Forms.Form)
        Using timer As New System.Windows.Forms.Timer()
            timer.Interval = 200
            AddHandler timer.Tick, Sub()
                                       For Each box In UiDriver.Forms()
                                           If box.GetType().Name = "MessageBoxForm" AndAlso Not box.InvokeRequired AndAlso answered.Add(box) Then
                                               texts.Add(CStr(UiDriver.GetField(box, "msgbox_text")))
                                               box.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            pAction()
        End Using
        Return texts
    End Function

    ''' <summary>
    ''' A port of 0 means any free port. Writing the service's Url into the registry points the
    ''' program's decrement and credit calls at this service. The caller holds the result in a Using
    ''' block.
    ''' </summary>
    Private Function StartService(Optional ByVal pPort As Integer = 0) As PayPerClickService.BillingService
        If pPort = 0 Then pPort = FreePort()
        Dim service As New PayPerClickService.BillingService(pPort)
        service.Start()
        WriteRegistry(SUBKEY_OPTIONS, "PayPerClick_WebService_Url", service.Url)
        Return service
    End Function

    ''' <summary>
    ''' Binding the loopback listener to port 0 lets the system choose a free port. Stopping the
    ''' listener releases that port for the caller. The port is free at that moment but is not
    ''' reserved.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Returns Nothing when the subkey or the value is missing, and Dispose later turns that
    ''' Nothing into a deletion.
    ''' </summary>
    Private Shared Function ReadRegistry(ByVal pSubKey As String, ByVal pName As String) As Object
        Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(pSubKey)
            If key Is Nothing Then Return Nothing
            Return key.GetValue(pName)
        End Using
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key for writing, or creates it. DeleteValue with False raises no
    ''' error when the value is already absent.
    ''' </summary>
    Private Shared Sub WriteRegistry(ByVal pSubKey As String, ByVal pName As String, ByVal pValue As Object)
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(pSubKey)
            If pValue Is Nothing Then
                key.DeleteValue(pName, False)
            Else
                key.SetValue(pName, pValue)
            End If
        End Using
    End Sub

End Class
