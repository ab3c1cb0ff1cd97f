''' <summary>
''' Options, LAN settings, help links, About and licensing (jobs 43 to 46). The UI scenarios run
''' through basMain.Main in a child process (see UiDriver).
''' </summary>
<Collection("UI")>
Public Class OptionsHelpAboutTests

    Private Const SUBKEY_OPTIONS As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options"
    Private Const SERIAL As String = "ABCD-1234-EFGH-5678"

    ''' <summary>
    ''' Mono keeps the registry in files that each process rewrites whole; the scenarios of a test
    ''' get a registry of their own, so that programs running meanwhile do not undo their settings.
    ''' </summary>
    Private ReadOnly m_Registry As String = UiDriver.NewHome()

    Private Function RunScenario(ByVal pName As String) As UiDriver.ChildResult
        Dim sOld As String = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", m_Registry)
        Try
            Return UiDriver.RunScenario(pName, UiDriver.NewHome(), Nothing, "")
        Finally
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", sOld)
        End Try
    End Function

#Region "Tests"

    <Fact>
    Public Sub Options_SetInTheDialog_AreStoredAndUsedAtTheNextStart()
        Dim r = RunScenario("OptionsSet")
        Assert.True(r.Passed, r.Output)

        r = RunScenario("OptionsShownAtTheNextStart")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub LanSettings_AreStored()
        Dim r = RunScenario("LanSettings")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub About_ShowsTheVersionAndTheUnlicensedState()
        Dim r = RunScenario("About")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub License_APastedSerialIsRefused()
        Dim r = RunScenario("LicensePasteSerial")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub InvokeBrowser_WithAMissingFile_ReportsIt()
        Dim sMissing As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "no such report " & Guid.NewGuid().ToString("N") & ".pdf")

        Dim texts = AnswerMessageBoxes(Sub() PriraRia.basMain.InvokeBrowser(sMissing))
        Assert.Equal(1, texts.Count)
        Assert.StartsWith("The file """ & sMissing & """ does not exist.", texts(0))

        texts = AnswerMessageBoxes(Sub() PriraRia.basMain.InvokeBrowser(sMissing, "&EPC Report"))
        Assert.Equal(1, texts.Count)
        Assert.StartsWith("EPC Report does not exist." & vbNewLine & "File name: """ & sMissing & """", texts(0))
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return StartTests.Main
        End Get
    End Property

    ''' <summary>
    ''' Ctrl+V as the box receives it from the keyboard.
    ''' </summary>
    Private Shared Sub PasteInto(ByVal pBox As System.Windows.Forms.Control, ByVal pText As String)
        System.Windows.Forms.Clipboard.SetText(pText)
        UiDriver.CallProtected(pBox, "OnKeyPress", New System.Windows.Forms.KeyPressEventArgs(ChrW(22)))
    End Sub

    ''' <summary>
    ''' A dialog that only hid itself must not leave the main window disabled.
    ''' </summary>
    Private Shared Sub CheckMainUsable(ByVal s As UiScript)
        s.Check("the main window is enabled again", Function() Main.Enabled)
    End Sub

    Friend Shared Sub Scenario_OptionsSet(ByVal s As UiScript)
        StartTests.CancelStartDialog(s)
        s.Do("a warning turned off earlier", Sub() PriraRia.clsSettings.WARNING_DISABLED_AdjacencyWarning = True)
        s.Do("Tools > Options", Sub() Main.mnuItemOptions.PerformClick())
        s.WaitFor("the options dialog", Function() UiDriver.FindForm(Of PriraRia.frmOptions)() IsNot Nothing)
        s.Do("a 30-digit number pasted into the undo memory", Sub() PasteInto(UiDriver.FindForm(Of PriraRia.frmOptions)().nudUndoRedoStackSizeMB, New String("9"c, 30)))
        s.Check("it is refused, the box stays within its range", Function() UiDriver.FindForm(Of PriraRia.frmOptions)().nudUndoRedoStackSizeMB.Value <= 1000)
        s.Do("change grid, undo memory, line width, snapping, a colour, warnings and the code, then OK",
             Sub()
                 Dim f = UiDriver.FindForm(Of PriraRia.frmOptions)()
                 f.nudXAxisGridSpacing.Value = 0.75D
                 f.nudUndoRedoStackSizeMB.Value = 123
                 f.nud2DLineThicknessInPixels.Value = 4
                 f.nudIntellisnap.Value = 0.3D
                 f.btnWall.BackColor = System.Drawing.Color.FromArgb(0, 255, 0)
                 f.btnWarningsTurnAllOn.PerformClick()
                 f.txtCC_Validation_Code.Text = "CC-OPTIONS-1"
                 f.btnOK.PerformClick()
             End Sub)
        s.WaitFor("the dialog closed", Function() UiDriver.FindForm(Of PriraRia.frmOptions)() Is Nothing)
        s.Check("they are in the registry", Function() Stored("GridXSpacing") = "0.75" AndAlso Stored("MaximumMainUndoRedoStackSizeInMB") = "123" _
                    AndAlso Stored("LineThicknessInPixels") = "4" AndAlso Stored("IntellisnapTolerance") = "0.3" AndAlso Stored("WallColour") = "0,255,0" _
                    AndAlso Stored("AdjacencyWarning") = "False" AndAlso Stored("CC_Validation_Code") = "CC-OPTIONS-1")
        CheckMainUsable(s)
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_OptionsShownAtTheNextStart(ByVal s As UiScript)
        StartTests.CancelStartDialog(s)
        s.Do("Tools > Options", Sub() Main.mnuItemOptions.PerformClick())
        s.WaitFor("the options dialog", Function() UiDriver.FindForm(Of PriraRia.frmOptions)() IsNot Nothing)
        s.Check("it shows the stored options, the grid as the start set it", Function()
                                                                                   Dim f = UiDriver.FindForm(Of PriraRia.frmOptions)()
                                                                                   Return f.nudXAxisGridSpacing.Value = 0.75D AndAlso f.nudUndoRedoStackSizeMB.Value = 123 _
                                                                                       AndAlso f.nud2DLineThicknessInPixels.Value = 4 AndAlso f.nudIntellisnap.Value = 0.3D _
                                                                                       AndAlso f.btnWall.BackColor.ToArgb() = System.Drawing.Color.FromArgb(0, 255, 0).ToArgb() _
                                                                                       AndAlso f.txtCC_Validation_Code.Text = "CC-OPTIONS-1"
                                                                               End Function)
        s.Do("Reset to defaults, then Cancel", Sub()
                                                   UiDriver.FindForm(Of PriraRia.frmOptions)().btnResetToDefaults.PerformClick()
                                                   UiDriver.FindForm(Of PriraRia.frmOptions)().btnCancel.PerformClick()
                                               End Sub)
        s.WaitFor("the dialog closed", Function() UiDriver.FindForm(Of PriraRia.frmOptions)() Is Nothing)
        s.Check("the stored colour is kept", Function() Stored("WallColour") = "0,255,0")
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_LanSettings(ByVal s As UiScript)
        StartTests.CancelStartDialog(s)
        s.Do("Tools > LAN Settings", Sub() Main.mnuItemLANSettings.PerformClick())
        s.WaitFor("the LAN dialog", Function() UiDriver.FindForm(Of PriraRia.frmLANSettings)() IsNot Nothing)
        s.Do("a 30-digit number pasted as the port", Sub()
                                                         Dim p = UiDriver.FindForm(Of PriraRia.frmLANSettings)().ctlHttpProxy
                                                         p.chkUseProxy.Checked = True
                                                         PasteInto(p.txtPort, New String("9"c, 30))
                                                     End Sub)
        s.Check("it is refused, the port stays within its range", Function() UiDriver.FindForm(Of PriraRia.frmLANSettings)().ctlHttpProxy.txtPort.Value <= 65535)
        s.Do("a proxy with a password, then OK", Sub()
                                                     Dim p = UiDriver.FindForm(Of PriraRia.frmLANSettings)().ctlHttpProxy
                                                     p.chkUseProxy.Checked = True
                                                     p.txtAddress.Text = "proxy.lan"
                                                     p.txtPort.Text = "3128"
                                                     p.chkPasswordRequired.Checked = True
                                                     p.txtUserName.Text = "alice"
                                                     p.txtPassword.Text = "secret"
                                                     UiDriver.FindForm(Of PriraRia.frmLANSettings)().btnOK.PerformClick()
                                                 End Sub)
        s.WaitFor("the dialog closed", Function() UiDriver.FindForm(Of PriraRia.frmLANSettings)() Is Nothing)
        s.Check("they are in the registry", Function() Stored("HTTP_PROXY_UseHttpProxy") = "True" AndAlso Stored("HTTP_PROXY_Address") = "proxy.lan" _
                    AndAlso Stored("HTTP_PROXY_Port") = "3128" AndAlso Stored("HTTP_PROXY_PasswordRequired") = "True" _
                    AndAlso Stored("HTTP_PROXY_UserName") = "alice" AndAlso Stored("HTTP_PROXY_Password") <> "" AndAlso Stored("HTTP_PROXY_Password") <> "secret")
        s.Do("Tools > LAN Settings again", Sub() Main.mnuItemLANSettings.PerformClick())
        s.WaitFor("the password shown again", Function()
                                                   Dim f = UiDriver.FindForm(Of PriraRia.frmLANSettings)()
                                                   Return f IsNot Nothing AndAlso f.ctlHttpProxy.txtPassword.Text = "secret"
                                               End Function)
        s.Do("Cancel", Sub() UiDriver.FindForm(Of PriraRia.frmLANSettings)().btnCancel.PerformClick())
        s.WaitFor("the dialog closed again", Function() UiDriver.FindForm(Of PriraRia.frmLANSettings)() Is Nothing)
        CheckMainUsable(s)
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' The licence stand-in always refuses, so About first reports the licence as invalid.
    ''' </summary>
    Private Shared Sub OpenAbout(ByVal s As UiScript)
        StartTests.CancelStartDialog(s)
        s.Do("the toolbar's About", Sub() UiDriver.ClickToolbar(Main.btnAbout))
        s.WaitFor("the licence reported invalid", Function() UiDriver.AnswerMessageBox("License is in invalid state. Please contact PrireRel.", "OK"))
        s.WaitFor("the About dialog", Function() UiDriver.FindForm(Of PriraRia.frmAbout)() IsNot Nothing)
    End Sub

    Friend Shared Sub Scenario_About(ByVal s As UiScript)
        OpenAbout(s)
        s.Check("it shows the version", Function()
                                            Dim f = UiDriver.FindForm(Of PriraRia.frmAbout)()
                                            Return f.lblMajorMinor.Text = "Version 1.8" AndAlso f.lblRelease.Text = "Build 1.8.1.000" _
                                                AndAlso f.lblSBEMVersionIncorporated.Text.StartsWith("incorporating SBEM")
                                        End Function)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmAbout)().btnOK.PerformClick())
        s.WaitFor("About closed", Function() UiDriver.FindForm(Of PriraRia.frmAbout)() Is Nothing)
        CheckMainUsable(s)
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_LicensePasteSerial(ByVal s As UiScript)
        OpenAbout(s)
        s.Do("Enter License Key", Sub() UiDriver.FindForm(Of PriraRia.frmAbout)().btnNewLicense.PerformClick())
        s.WaitFor("the licence dialog", Function() UiDriver.FindForm(Of PriraRia.frmLicense)() IsNot Nothing)
        s.Do("paste a serial", Sub()
                                   System.Windows.Forms.Clipboard.SetText(SERIAL & vbCrLf)
                                   UiDriver.FindForm(Of PriraRia.frmLicense)().btnPasteLicenseKey.PerformClick()
                               End Sub)
        s.Check("the serial is in the key box", Function() UiDriver.FindForm(Of PriraRia.frmLicense)().txtLicenseNo.Text = SERIAL)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmLicense)().btnOK.PerformClick())
        s.WaitFor("the key refused", Function() UiDriver.AnswerMessageBox("Invalid License Key Entered. Reverting to previous license if available.", "OK"))
        s.WaitFor("no licence to revert to", Function() UiDriver.AnswerMessageBox("No Valid Previous License to Revert to", "OK"))
        s.Check("the dialog stays open for another key, nothing stored", Function() UiDriver.FindForm(Of PriraRia.frmLicense)() IsNot Nothing _
                    AndAlso Stored(PriraRia.basLicense.LICENSE_KEY_REGISTRY_VALUE_NAME) Is Nothing)
        s.Do("Cancel", Sub() UiDriver.FindForm(Of PriraRia.frmLicense)().btnCancel.PerformClick())
        s.WaitFor("the licence reported invalid again", Function() UiDriver.AnswerMessageBox("License is in invalid state", "OK"))
        s.WaitFor("back in About", Function() UiDriver.FindForm(Of PriraRia.frmLicense)() Is Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmAbout)() IsNot Nothing)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmAbout)().btnOK.PerformClick())
        s.WaitFor("About closed", Function() UiDriver.FindForm(Of PriraRia.frmAbout)() Is Nothing)
        StartTests.CloseMain(s)
    End Sub

#End Region

#Region "Helpers"

    Private Shared Function Stored(ByVal pName As String) As String
        Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SUBKEY_OPTIONS)
            If key Is Nothing Then Return Nothing
            Return CStr(key.GetValue(pName))
        End Using
    End Function

    ''' <summary>
    ''' Runs pAction on this thread, closing each message box it shows; gives the texts they held.
    ''' </summary>
    Private Shared Function AnswerMessageBoxes(ByVal pAction As Action) As System.Collections.Generic.List(Of String)
        Dim texts As New System.Collections.Generic.List(Of String)
        Using timer As New System.Windows.Forms.Timer()
            timer.Interval = 200
            AddHandler timer.Tick, Sub()
                                       Dim box = UiDriver.MessageBoxForm()
                                       If box IsNot Nothing Then
                                           texts.Add(UiDriver.MessageBoxText())
                                           box.Close()
                                       End If
                                   End Sub
            timer.Start()
            pAction()
        End Using
        Return texts
    End Function

#End Region

End Class
