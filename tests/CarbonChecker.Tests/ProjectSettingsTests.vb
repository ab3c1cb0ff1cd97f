''' <summary>
''' Project settings, certifier and project XML, project wizard, recommendations and EPBD audit, all
''' opened from the main window. The UI scenarios run through basMain.Main in a child process (see
''' UiDriver); the rules of the settings control run in this process.
''' </summary>
<Collection("UI")>
Public Class ProjectSettingsTests

#Region "Tests"

    <Fact>
    Public Sub ProjectSettings_OKStoresThemInTheProject_CancelLeavesIt()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "settings.ccz")

        Dim r = UiDriver.RunScenario("SettingsOK", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)

        r = UiDriver.RunScenario("SettingsReopened", sHome, sFile, """" & sFile & """")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub CertifierXml_SavedAndLoadedBack_GivesTheSameDetails()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("CertifierXml", sHome, System.IO.Path.Combine(sHome, "assessor.xml"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub ProjectXmlImport_SetsTheFields()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "property.xml")
        System.IO.File.WriteAllText(sFile, PropertyXml("200003455321", "NOS4", "JOB-17"))

        Dim r = UiDriver.RunScenario("ProjectXml", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub ProjectXmlImport_Version004_SetsTheProjectDetails()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "project.xml")
        System.IO.File.WriteAllText(sFile, PropertyXml("200003455321", "NOS4", "JOB-17").Replace("AAAA003.xsd", "AAAA004.xsd") _
            .Replace("<Energy-Assessor>", "<Project-Details><Project-Name>Mill offices</Project-Name><Type-Of-Analysis>EPC England</Type-Of-Analysis>" &
                     "<Weather-Zone>Manchester</Weather-Zone></Project-Details><Energy-Assessor>") _
            .Replace("</Job-Reference>", "</Job-Reference><Inspection-Date>2024-03-05</Inspection-Date>"))

        Dim r = UiDriver.RunScenario("ProjectXml004", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub XmlFileBreakingItsSchema_IsRefusedWithTheValidatorsMessages()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "broken.xml")
        System.IO.File.WriteAllText(sFile, PropertyXml("12345", "NOS9", "A JOB REFERENCE OF 32 CHARACTERS"))

        Dim r = UiDriver.RunScenario("ProjectXmlRefused", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Wizard_SetsTheGlobalsAndOpensTheEditors()
        Dim r = UiDriver.RunScenario("Wizard", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Recommendations_UserRecommendationIsAddedAndKept()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "recommendations.ccz")

        Dim r = UiDriver.RunScenario("Recommendations", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)

        r = UiDriver.RunScenario("RecommendationsReopened", sHome, sFile, """" & sFile & """")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Recommendations_NCMRecommendationNotEdited_IsAcceptedWithoutComment()
        Dim r = UiDriver.RunScenario("RecommendationNCMTakenOut", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub EPBDAudit_EntryIsKept()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "audit.ccz")

        Dim r = UiDriver.RunScenario("Audit", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)

        r = UiDriver.RunScenario("AuditReopened", sHome, sFile, """" & sFile & """")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub WeatherList_FollowsTheTypeOfAnalysis()
        Using ctl As PriraRia.ctlProjectSettings = NewSettingsControl()
            ctl.cboTypeOfAnalysis.Text = "EPC England"
            Assert.Equal({"London", "Manchester", "Birmingham", "Plymouth"}, ctl.cboWeatherZone.Items.Cast(Of String).ToArray())
            ctl.cboTypeOfAnalysis.Text = "EPC Wales"
            Assert.Equal({"Cardiff", "Swansea"}, ctl.cboWeatherZone.Items.Cast(Of String).ToArray())
            Assert.Equal("As built", ctl.cboStageOfAnalysis.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AccreditationSchemes_FollowTheRegion()
        Using ctl As PriraRia.ctlProjectSettings = NewSettingsControl()
            ctl.cboTypeOfAnalysis.Text = "EPC England"
            Assert.Contains("Building Energy Accreditation South", ctl.ctlCboCertifierAccreditationScheme.Items.Cast(Of String))
            ctl.ctlCboCertifierAccreditationScheme.Text = "Building Energy Accreditation South"
            Assert.Equal("", ctl.errorProviderCertifierAccreditationScheme.GetError(ctl.ctlCboCertifierAccreditationScheme))

            ' Jersey knows no scheme of England and Wales: the scheme is set back, and the user told why.
            ctl.cboTypeOfAnalysis.Text = "Building Bye-laws Jersey Part 11"
            Assert.Equal({"Not accredited"}, ctl.ctlCboCertifierAccreditationScheme.Items.Cast(Of String).ToArray())
            Assert.Equal("Not accredited", ctl.ctlCboCertifierAccreditationScheme.Text)
            Assert.Contains("""Building Energy Accreditation South""" & vbCrLf & "is not supported for the selected Type Of Analysis",
                            ctl.errorProviderCertifierAccreditationScheme.GetError(ctl.ctlCboCertifierAccreditationScheme))
        End Using
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' The settings control as the dialog's Load fills it, for a new project.
    ''' </summary>
    Private Shared Function NewSettingsControl() As PriraRia.ctlProjectSettings
        Dim ctl As New PriraRia.ctlProjectSettings()
        ctl.PopulateProjectSettingsControlFromGlobals()
        Return ctl
    End Function

    Friend Shared Function PropertyXml(ByVal pUPRN As String, ByVal pQualifications As String, ByVal pJobReference As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<CommercialEPCPrireRelXML xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:noNamespaceSchemaLocation=""CommercialEPCPrireRelXML_AAAA003.xsd"">" &
            "<Energy-Assessor><Certificate-Number>WXYZ654321</Certificate-Number><Name>Pat Surveyor</Name>" &
            "<Accreditation-Scheme-Name>Energy Assessors Register North</Accreditation-Scheme-Name><Trading-Address>1 Mill Lane</Trading-Address>" &
            "<Scheme-Name>Surveyors Ltd</Scheme-Name><Related-Party-Disclosure></Related-Party-Disclosure>" &
            "<Qualifications>" & pQualifications & "</Qualifications><Status>Registered</Status></Energy-Assessor>" &
            "<Property-Details><UPRN>" & pUPRN & "</UPRN><Property-Address><Address-Line-1>12 High Street</Address-Line-1>" &
            "<Address-Line-2>Unit 4</Address-Line-2><Post-Town>Exeter</Post-Town><Post-Code>EX1 1AA</Post-Code></Property-Address>" &
            "<Job-Reference>" & pJobReference & "</Job-Reference></Property-Details>" &
            "<Insurance-Details><Insurer>Cover Mutual</Insurer><Policy-No>P-778</Policy-No><Effective-Date>2024-02-01</Effective-Date>" &
            "<Expiry-Date>2025-01-31</Expiry-Date><PI-Limit>500000</PI-Limit></Insurance-Details></CommercialEPCPrireRelXML>"
    End Function

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return StartTests.Main
        End Get
    End Property

    Private Shared ReadOnly Property File As String
        Get
            Return StartTests.File
        End Get
    End Property

    Private Shared Function Settings() As PriraRia.frmProjectSettings
        Return UiDriver.FindForm(Of PriraRia.frmProjectSettings)()
    End Function

    Private Shared Function Ctl() As PriraRia.ctlProjectSettings
        Return Settings().ctlProjectSettings1
    End Function

    Private Shared Function FormTitled(ByVal pTitle As String) As System.Windows.Forms.Form
        Return System.Linq.Enumerable.FirstOrDefault(UiDriver.Forms(), Function(x) x.Text = pTitle)
    End Function

    ''' <summary>
    ''' Types the file name into the open file dialog of that title and presses its button.
    ''' </summary>
    Private Shared Function AnswerFileDialog(ByVal pTitle As String, ByVal pFile As String, ByVal pButton As String) As Boolean
        Dim f = FormTitled(pTitle)
        If f Is Nothing Then Return False
        Dim cbos = System.Linq.Enumerable.ToList(System.Linq.Enumerable.Where(System.Linq.Enumerable.OfType(Of System.Windows.Forms.ComboBox)(f.Controls), Function(c) c.GetType() Is GetType(System.Windows.Forms.ComboBox)))
        cbos(1).Text = pFile
        Return UiDriver.ClickButton(f, pButton)
    End Function

    Private Shared Sub OpenSettings(ByVal s As UiScript)
        s.Do("side button Project Settings", Sub() Main.btnFormProjectSettings.PerformClick())
        s.WaitFor("project settings", Function() Settings() IsNot Nothing)
    End Sub

    Private Shared Sub SaveAndClose(ByVal s As UiScript)
        s.Do("save", Sub()
                         PriraRia.basProjectVariables.g_sFileNameWithPath = File
                         Main.SaveFileZippedProject()
                     End Sub)
        s.WaitFor("file saved", Function() System.IO.File.Exists(File) AndAlso Not Main.Text.Contains("(Unsaved)"))
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' File > New from the main window, without the wizard. Where the system has no serial number for
    ''' the licence password, the start reports it; the message is answered, and the start goes on.
    ''' </summary>
    Private Shared Sub StartWithNewProject(ByVal s As UiScript)
        s.WaitFor("start dialog", Function() UiDriver.AnswerMessageBox("Failed to check licence information", "OK") AndAlso False OrElse StartTests.StartDialog() IsNot Nothing)
        StartTests.CancelStartDialog(s)
        s.Do("File > New", Sub() Main.mnuitemNew.PerformClick())
        s.WaitFor("project wizard offered", Function() UiDriver.AnswerMessageBox("Project Wizard", "No"))
        s.WaitFor("the project shown", Function() Main.pnlMain.Visible)
    End Sub

    ''' <summary>
    ''' The project given on the command line; the licence message and the loading's repair log,
    ''' where they come, are answered.
    ''' </summary>
    Private Shared Sub WaitForReopened(ByVal s As UiScript)
        s.WaitFor("project reopened", Function()
                                          UiDriver.AnswerMessageBox("Failed to check licence information", "OK")
                                          Dim log = UiDriver.FindForm(Of PriraRia.frmReportInformation)()
                                          If log IsNot Nothing Then log.btnOK.PerformClick()
                                          Return StartTests.TitleShowsFile()
                                      End Function)
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    Friend Shared Sub Scenario_SettingsOK(ByVal s As UiScript)
        StartWithNewProject(s)
        OpenSettings(s)
        s.Do("enter the settings", Sub()
                                       Ctl().txtProjectName.Text = "Library extension"
                                       Ctl().cboBuildingType.SelectedIndex = 0
                                       Ctl().cboTypeOfAnalysis.Text = "EPC Wales"
                                       Ctl().cboWeatherZone.Text = "Swansea"
                                       Ctl().txtBuildingAddress.Text = "3 Quay Street"
                                       Ctl().txtCertifierName.Text = "Pat Surveyor"
                                       Ctl().txtCertifierRegistrationNumber.Text = "ABCD123456"
                                       Ctl().ctlCboCertifierAccreditationScheme.Text = "Energy Assessors Register North"
                                       Ctl().txtCertifierInsuranceCompany.Text = "Cover Mutual"
                                       Ctl().nudCertifierInsurancePiLimit.Value = 750000
                                       Ctl().cboCRelPartDisc.Text = "No related party"
                                       Ctl().cboTransactionType.Text = "Voluntary re-issue"
                                       Ctl().optAirPermeabilityGlobalUseManual.Checked = True
                                       Ctl().nudAirPermeabilityGlobalManual.Value = 7
                                       Ctl().gridThermalBridgesMC.Cell(1, 1).Text = "0.3"
                                   End Sub)
        s.Check("no error on the registration number", Function() Ctl().errorProviderCertifierRegistrationNumber.GetError(Ctl().txtCertifierRegistrationNumber) = "")
        s.Do("OK", Sub() Settings().btnOK.PerformClick())
        s.WaitFor("dialog closed", Function() Settings() Is Nothing)
        s.Check("the settings are in the project", Function() SettingsAreInTheGlobals())
        s.Check("the tree shows the project, the title the change", Function() Main.tvBuilding.Nodes(0).Text = "Project: Library extension" AndAlso Main.Text.EndsWith("(Unsaved)"))

        OpenSettings(s)
        s.Do("change the name, Cancel", Sub()
                                            Ctl().txtProjectName.Text = "Something else"
                                            Settings().btnCancel.PerformClick()
                                        End Sub)
        s.WaitFor("dialog closed", Function() Settings() Is Nothing)
        s.Check("the project is unchanged", Function() PriraRia.basProjectVariables.g_sProjectName = "Library extension")

        OpenSettings(s)
        s.Do("empty the name, OK", Sub()
                                       Ctl().txtProjectName.Text = ""
                                       Settings().btnOK.PerformClick()
                                   End Sub)
        s.WaitFor("asked, staying", Function() UiDriver.AnswerMessageBox("There is no project name. Are you sure you want to leave?", "No"))
        s.Check("the dialog stays open", Function() Settings() IsNot Nothing AndAlso PriraRia.basProjectVariables.g_sProjectName = "Library extension")
        s.Do("Cancel", Sub() Settings().btnCancel.PerformClick())
        s.WaitFor("dialog closed", Function() Settings() Is Nothing)
        SaveAndClose(s)
    End Sub

    Private Shared Function SettingsAreInTheGlobals() As Boolean
        Return PriraRia.basProjectVariables.g_sProjectName = "Library extension" AndAlso PriraRia.basProjectVariables.g_sBuildingType <> "" _
            AndAlso PriraRia.basProjectVariables.g_sTypeOfAnalysis = "EPC Wales" AndAlso PriraRia.basProjectVariables.g_sStageOfAnalysis = "As built" _
            AndAlso PriraRia.basProjectVariables.g_sWeatherZone = "Swansea" AndAlso PriraRia.basProjectVariables.g_sBuildingAddress = "3 Quay Street" _
            AndAlso PriraRia.basProjectVariables.g_sCertifierName = "Pat Surveyor" AndAlso PriraRia.basProjectVariables.g_sCertifierRegistrationNumber = "ABCD123456" _
            AndAlso PriraRia.basProjectVariables.g_sCertifierAccreditationScheme = "Energy Assessors Register North" _
            AndAlso PriraRia.basProjectVariables.g_sCertifierInsuranceCompany = "Cover Mutual" AndAlso PriraRia.basProjectVariables.g_sCertifierInsurancePolicyCoverLimit = 750000 _
            AndAlso PriraRia.basProjectVariables.g_sCertifierRelatedPartyDisclosure_NEW_Combo = "No related party" _
            AndAlso PriraRia.basProjectVariables.g_sTransactionType = "Voluntary re-issue" _
            AndAlso Not PriraRia.basProjectVariables.g_AirPermeabilityGlobalUseDefault AndAlso PriraRia.basProjectVariables.g_AirPermeabilityGlobalManual = 7 _
            AndAlso Math.Abs(PriraRia.basGlobal.g_ThermalBridgeSettings.SBEMJunctionRoofWallMCUserpsi - 0.3) < 0.0001
    End Function

    Friend Shared Sub Scenario_SettingsReopened(ByVal s As UiScript)
        WaitForReopened(s)
        s.Check("the settings are in the reopened project", Function() SettingsAreInTheGlobals())
        OpenSettings(s)
        s.Check("the dialog shows them", Function() Ctl().cboTypeOfAnalysis.Text = "EPC Wales" AndAlso Ctl().cboWeatherZone.Text = "Swansea" _
                    AndAlso Ctl().ctlCboCertifierAccreditationScheme.Text = "Energy Assessors Register North" AndAlso Ctl().gridThermalBridgesMC.Cell(1, 1).Text = "0.3")
        s.Do("Cancel", Sub() Settings().btnCancel.PerformClick())
        StartTests.CloseMain(s)
    End Sub

    Private Shared ReadOnly CertifierFields As String() = {"Pat Surveyor", "pat@example.org", "01234 567890", "1 Mill Lane", "Exeter", "EX1 1AA", "ABCD123456",
                                                           "Energy Assessors Register North", "www.example.org", "NOS4", "Surveyors Ltd", "2 Mill Lane", "T-99",
                                                           "Cover Mutual", "P-778", "2024-02-01", "2025-01-31", "500000", "No related party", "Voluntary re-issue"}

    Private Shared Function CertifierShown() As String()
        Dim c = Ctl()
        Return {c.txtCertifierName.Text, c.txtCertifierEmailAddress.Text, c.txtCertifierPhoneNo.Text, c.txtCertifierAddress.Text, c.txtCertifierCity.Text,
                c.txtCertifierPostcode.Text, c.txtCertifierRegistrationNumber.Text, c.ctlCboCertifierAccreditationScheme.Text, c.txtCertifierAccredSchemeWebSite.Text,
                c.cboCertifierQualifications.Text, c.txtCertifierTradingName.Text, c.txtCertifierTradingAddress.Text, c.txtCertifierTradingNumber.Text,
                c.txtCertifierInsuranceCompany.Text, c.txtCertifierInsurancePolicyNumber.Text, c.dtpCertifierInsuranceEffectiveStartDate.Value.ToString("yyyy-MM-dd"),
                c.dtpCertifierInsuranceExpiryDate.Value.ToString("yyyy-MM-dd"), CStr(c.nudCertifierInsurancePiLimit.Value), c.cboCRelPartDisc.Text, c.cboTransactionType.Text}
    End Function

    Friend Shared Sub Scenario_CertifierXml(ByVal s As UiScript)
        StartWithNewProject(s)
        OpenSettings(s)
        s.Do("enter the certifier's details", Sub()
                                                  Dim c = Ctl()
                                                  Dim v = CertifierFields
                                                  c.cboTypeOfAnalysis.Text = "EPC England"
                                                  c.tabctrlProjectDetails.SelectedTab = c.tabCertifierDetails
                                                  c.txtCertifierName.Text = v(0) : c.txtCertifierEmailAddress.Text = v(1) : c.txtCertifierPhoneNo.Text = v(2)
                                                  c.txtCertifierAddress.Text = v(3) : c.txtCertifierCity.Text = v(4) : c.txtCertifierPostcode.Text = v(5)
                                                  c.txtCertifierRegistrationNumber.Text = v(6) : c.ctlCboCertifierAccreditationScheme.Text = v(7)
                                                  c.txtCertifierAccredSchemeWebSite.Text = v(8) : c.cboCertifierQualifications.Text = v(9)
                                                  c.txtCertifierTradingName.Text = v(10) : c.txtCertifierTradingAddress.Text = v(11) : c.txtCertifierTradingNumber.Text = v(12)
                                                  c.txtCertifierInsuranceCompany.Text = v(13) : c.txtCertifierInsurancePolicyNumber.Text = v(14)
                                                  c.dtpCertifierInsuranceEffectiveStartDate.Value = Date.Parse(v(15)) : c.dtpCertifierInsuranceExpiryDate.Value = Date.Parse(v(16))
                                                  c.nudCertifierInsurancePiLimit.Value = CDec(v(17)) : c.cboCRelPartDisc.Text = v(18) : c.cboTransactionType.Text = v(19)
                                              End Sub)
        s.Check("the details are shown", Function() String.Join("|", CertifierShown()) = String.Join("|", CertifierFields))
        s.Do("Save certifier details", Sub() Ctl().cmdCertifierDataSaveToXML.PerformClick())
        s.WaitFor("file chosen", Function() AnswerFileDialog("Save Certifier & Insurance Details to XML file", File, "Save"))
        s.WaitFor("file written", Function() System.IO.File.Exists(File) AndAlso System.IO.File.ReadAllText(File).Contains("BDCC_CertifierData_0005.xsd"))
        s.Do("overwrite the details", Sub()
                                          Ctl().txtCertifierName.Text = "Someone Else"
                                          Ctl().cboCertifierQualifications.Text = "NOS3"
                                          Ctl().txtCertifierInsuranceCompany.Text = ""
                                          Ctl().cboTransactionType.Text = "None of the above"
                                          Ctl().cmdCertifierLoadFromXML.PerformClick()
                                      End Sub)
        s.WaitFor("asked to overwrite", Function() UiDriver.AnswerMessageBox("About to import details for the assessor", "Yes"))
        s.WaitFor("file chosen", Function() AnswerFileDialog("Load Certifier & Insurance Details from XML file", File, "Open"))
        s.WaitFor("the saved details are back", Function() String.Join("|", CertifierShown()) = String.Join("|", CertifierFields))
        s.Do("Cancel", Sub() Settings().btnCancel.PerformClick())
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_ProjectXml(ByVal s As UiScript)
        StartWithNewProject(s)
        OpenSettings(s)
        s.Do("EPC England, Import project details", Sub()
                                                        Ctl().cboTypeOfAnalysis.Text = "EPC England"
                                                        Ctl().btnXmlImport.PerformClick()
                                                    End Sub)
        s.WaitFor("asked to overwrite", Function() UiDriver.AnswerMessageBox("About to import details for the property", "Yes"))
        s.WaitFor("file chosen", Function() AnswerFileDialog("Selection of an XML file for Import Building Details, Certifier & Insurance Details", File, "Open"))
        s.WaitFor("the fields are set", Function() Ctl().txtBuildingAddress.Text = "12 High Street")
        s.Check("all of them", Function() Ctl().txtBuildingAddressCont1.Text = "Unit 4" AndAlso Ctl().txtBuildingCity.Text = "Exeter" _
                    AndAlso Ctl().txtBuildingPostcode.Text = "EX1 1AA" AndAlso Ctl().txtGeneralUPRN.Text = "200003455321" AndAlso Ctl().txtJobReference.Text = "JOB-17" _
                    AndAlso Ctl().txtCertifierName.Text = "Pat Surveyor" AndAlso Ctl().txtCertifierRegistrationNumber.Text = "WXYZ654321" _
                    AndAlso Ctl().ctlCboCertifierAccreditationScheme.Text = "Energy Assessors Register North" AndAlso Ctl().cboCertifierQualifications.Text = "NOS4" _
                    AndAlso Ctl().txtCertifierTradingName.Text = "Surveyors Ltd" AndAlso Ctl().txtCertifierInsuranceCompany.Text = "Cover Mutual" _
                    AndAlso Ctl().dtpCertifierInsuranceExpiryDate.Value = New Date(2025, 1, 31))
        s.Do("OK", Sub() Settings().btnOK.PerformClick())
        s.WaitFor("asked for the building type", Function() UiDriver.AnswerMessageBox("Building Type", "Yes"))
        s.WaitFor("dialog closed", Function() Settings() Is Nothing)
        s.Check("they are in the project", Function() PriraRia.basProjectVariables.g_sBuildingAddress = "12 High Street" AndAlso PriraRia.basProjectVariables.g_sUPRN = "200003455321" _
                    AndAlso PriraRia.basProjectVariables.g_sCertifierRegistrationNumber = "WXYZ654321" AndAlso PriraRia.basProjectVariables.g_sJobReference = "JOB-17")
        StartTests.CloseMain(s)
        s.WaitFor("asked to save", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Friend Shared Sub Scenario_ProjectXml004(ByVal s As UiScript)
        StartWithNewProject(s)
        OpenSettings(s)
        s.Do("Import project details", Sub() Ctl().btnXmlImport.PerformClick())
        s.WaitFor("asked to overwrite", Function() UiDriver.AnswerMessageBox("About to import details for the property", "Yes"))
        s.WaitFor("file chosen", Function() AnswerFileDialog("Selection of an XML file for Import Building Details, Certifier & Insurance Details", File, "Open"))
        s.WaitFor("the project details are set", Function() Ctl().txtProjectName.Text = "Mill offices")
        s.Check("with the analysis, weather zone and inspection date", Function() Ctl().cboTypeOfAnalysis.Text = "EPC England" _
                    AndAlso Ctl().cboWeatherZone.Text = "Manchester" AndAlso Ctl().dtpBInspDate.Value.Date = New Date(2024, 3, 5))
        s.Do("Cancel", Sub() Settings().btnCancel.PerformClick())
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_ProjectXmlRefused(ByVal s As UiScript)
        StartWithNewProject(s)
        OpenSettings(s)
        s.Do("Import project details", Sub() Ctl().btnXmlImport.PerformClick())
        s.WaitFor("asked to overwrite", Function() UiDriver.AnswerMessageBox("About to import details for the property", "Yes"))
        s.WaitFor("file chosen", Function() AnswerFileDialog("Selection of an XML file for Import Building Details, Certifier & Insurance Details", File, "Open"))
        s.WaitFor("the validator's messages", Function() UiDriver.FindForm(Of PriraRia.frmReportInformation)() IsNot Nothing)
        s.Check("they name what is wrong", Function()
                                               Dim sLog As String = UiDriver.FindForm(Of PriraRia.frmReportInformation)().txtLog.Text
                                               Return sLog.Contains("The selected XML file 'broken.xml' is not valid.") _
                                                   AndAlso sLog.Contains("The XML element 'UPRN' has to have as node value 12 digits.") _
                                                   AndAlso sLog.Contains("For the XML element 'Qualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.") _
                                                   AndAlso sLog.Contains("For the XML element 'Job-Reference' only a maximum length of 20 characters is allowed.")
                                           End Function)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmReportInformation)().btnOK.PerformClick())
        s.WaitFor("back in the settings", Function() UiDriver.FindForm(Of PriraRia.frmReportInformation)() Is Nothing)
        s.Check("nothing imported", Function() Ctl().txtBuildingAddress.Text = "" AndAlso Ctl().txtCertifierName.Text = "")
        s.Do("Cancel", Sub() Settings().btnCancel.PerformClick())
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_Wizard(ByVal s As UiScript)
        Dim wiz = Function() UiDriver.FindForm(Of PriraRia.frmProjectWizard)()
        StartWithNewProject(s)
        s.Do("side button Project Wizard", Sub() Main.btnProjectWizard.PerformClick())
        s.WaitFor("the wizard's introduction", Function() wiz() IsNot Nothing AndAlso wiz().lblPage.Text = "Page 1 of 5")
        s.Do("Next", Sub() wiz().btnNext.PerformClick())
        s.WaitFor("project settings page", Function() wiz().lblPage.Text = "Page 2 of 5")
        s.Do("enter the settings, Next", Sub()
                                             Dim c = wiz().CtlProjectSettings1
                                             c.txtProjectName.Text = "Wizard project"
                                             c.cboBuildingType.SelectedIndex = 0
                                             c.cboTypeOfAnalysis.Text = "England Building Regulations Part L 2013"
                                             c.cboWeatherZone.Text = "Manchester"
                                             wiz().btnNext.PerformClick()
                                         End Sub)
        s.WaitFor("constructions page", Function() wiz().lblPage.Text = "Page 3 of 5")
        s.Check("the settings are in the project", Function() PriraRia.basProjectVariables.g_sProjectName = "Wizard project" _
                    AndAlso PriraRia.basProjectVariables.g_sTypeOfAnalysis = "England Building Regulations Part L 2013" AndAlso PriraRia.basProjectVariables.g_sWeatherZone = "Manchester")
        s.Do("Configure glass types", Sub() wiz().btnConfigureGlassTypes.PerformClick())
        s.WaitFor("the glass types editor", Function() UiDriver.FindForm(Of PriraRia.frmGlassTypes)() IsNot Nothing)
        s.Do("close it", Sub() UiDriver.FindForm(Of PriraRia.frmGlassTypes)().btnOK.PerformClick())
        s.WaitFor("back in the wizard", Function() UiDriver.FindForm(Of PriraRia.frmGlassTypes)() Is Nothing)
        s.Do("Next", Sub() wiz().btnNext.PerformClick())
        s.WaitFor("leave with invalid settings", Function() UiDriver.AnswerMessageBox("Are you sure you want to leave the screen?", "Yes") OrElse wiz().lblPage.Text = "Page 4 of 5")
        s.WaitFor("renewables page", Function() wiz().lblPage.Text = "Page 4 of 5")
        s.Do("Next", Sub() wiz().btnNext.PerformClick())
        s.WaitFor("end page", Function() UiDriver.AnswerMessageBox("Are you sure you want to leave the screen?", "Yes") OrElse wiz().lblPage.Text = "Page 5 of 5")
        s.WaitFor("end page", Function() wiz().lblPage.Text = "Page 5 of 5")
        s.Do("Finish", Sub() wiz().btnNext.PerformClick())
        s.WaitFor("wizard closed", Function() wiz() Is Nothing)
        s.Check("the tree shows the project, the title the change", Function() Main.tvBuilding.Nodes(0).Text = "Project: Wizard project" AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Do("the wizard again", Sub() Main.btnProjectWizard.PerformClick())
        s.WaitFor("the wizard's introduction", Function() wiz() IsNot Nothing AndAlso wiz().lblPage.Text = "Page 1 of 5")
        s.Do("Next", Sub() wiz().btnNext.PerformClick())
        s.WaitFor("project settings page", Function() wiz().lblPage.Text = "Page 2 of 5")
        s.Do("rename the project, Exit", Sub()
                                             wiz().CtlProjectSettings1.txtProjectName.Text = "Renamed project"
                                             wiz().btnExit.PerformClick()
                                         End Sub)
        s.WaitFor("asked to keep the settings", Function() UiDriver.AnswerMessageBox("changes made to the Project Settings screen", "Yes"))
        s.WaitFor("wizard closed", Function() wiz() Is Nothing)
        s.Check("the new name is in the project", Function() PriraRia.basProjectVariables.g_sProjectName = "Renamed project")
        StartTests.CloseMain(s)
        s.WaitFor("asked to save", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Function Recs() As PriraRia.frmRecommendations
        Return UiDriver.FindForm(Of PriraRia.frmRecommendations)()
    End Function

    Private Shared Function Rec() As PriraRia.frmRecommendation
        Return UiDriver.FindForm(Of PriraRia.frmRecommendation)()
    End Function

    Private Shared Function UserRecs() As System.Collections.Generic.List(Of PriraRia.clsRecommendation)
        Return System.Linq.Enumerable.ToList(System.Linq.Enumerable.Where(PriraRia.basGlobalSettings.Recommendations.Recommendations.Cast(Of PriraRia.clsRecommendation)(), Function(x) x.IsRecUser()))
    End Function

    Friend Shared Sub Scenario_Recommendations(ByVal s As UiScript)
        StartWithNewProject(s)
        s.Do("Project > Recommendations", Sub() Main.mnuItemProjectRecommendations.PerformClick())
        s.WaitFor("recommendations", Function() Recs() IsNot Nothing)
        s.Check("the NCM list from the database", Function()
                                                      Dim g = Recs().ctlRecommendations.flex
                                                      Return g.Rows.Count > 1 AndAlso System.Linq.Enumerable.Any(System.Linq.Enumerable.Range(1, g.Rows.Count - 1), Function(i) CStr(g.Rows(i)("CODE")) = "EPC-E1")
                                                  End Function)
        s.Do("Add user recommendation", Sub() Recs().ctlRecommendations.cmdAddRecUser.PerformClick())
        s.WaitFor("the recommendation dialog", Function() Rec() IsNot Nothing)
        s.Do("enter it, OK", Sub()
                                 Dim cmb = Rec().ctlRecommendation.cmbCategory
                                 cmb.SelectedIndex = cmb.FindStringExact("ENVELOPE")
                                 Rec().ctlRecommendation.txtRecText.Text = "Fit draught lobbies to the main entrances."
                                 Rec().ctlRecommendation.txtRecComment.Text = "Seen on site."
                                 Rec().cmdOK.PerformClick()
                             End Sub)
        s.WaitFor("back in the list", Function() Rec() Is Nothing AndAlso UserRecs().Count = 1)
        s.Do("OK", Sub() Recs().cmdOK.PerformClick())
        s.WaitFor("closed", Function() Recs() Is Nothing)
        s.Check("kept in the project, changed", Function() UserRecs()(0).RecText = "Fit draught lobbies to the main entrances." AndAlso Main.Text.EndsWith("(Unsaved)"))
        SaveAndClose(s)
    End Sub

    Friend Shared Sub Scenario_RecommendationNCMTakenOut(ByVal s As UiScript)
        Dim ncm = Function() System.Linq.Enumerable.First(PriraRia.basGlobalSettings.Recommendations.Recommendations.Cast(Of PriraRia.clsRecommendation)(), Function(x) x.Code_SBEMString = "EPC-L1")
        StartWithNewProject(s)
        s.Do("Project > Recommendations", Sub() Main.mnuItemProjectRecommendations.PerformClick())
        s.WaitFor("recommendations", Function() Recs() IsNot Nothing)
        s.Do("EPC-L1, Edit", Sub()
                                 Dim g = Recs().ctlRecommendations.flex
                                 Dim i As Integer = System.Linq.Enumerable.First(System.Linq.Enumerable.Range(1, g.Rows.Count - 1), Function(x) CStr(g.Rows(x)("CODE")) = "EPC-L1")
                                 g.Select(g.GetCellRange(i, 0, i, 0), True)
                                 Recs().ctlRecommendations.cmdEditRec.PerformClick()
                             End Sub)
        s.WaitFor("the recommendation dialog", Function() Rec() IsNot Nothing)
        s.Do("taken out, not edited, OK", Sub()
                                              Rec().ctlRecommendation.chkUserTakenOut.Checked = True
                                              Rec().cmdOK.PerformClick()
                                          End Sub)
        s.WaitFor("accepted without a comment", Function() Rec() Is Nothing)
        s.Do("OK", Sub() Recs().cmdOK.PerformClick())
        s.WaitFor("closed", Function() Recs() Is Nothing)
        s.Check("taken out in the project", Function() ncm().UserTakenOut AndAlso Not ncm().Edited)
        StartTests.CloseMain(s)
        s.WaitFor("asked to save", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Friend Shared Sub Scenario_RecommendationsReopened(ByVal s As UiScript)
        WaitForReopened(s)
        s.Check("the user recommendation is in the reopened project", Function() UserRecs().Count = 1 AndAlso UserRecs()(0).RecText = "Fit draught lobbies to the main entrances.")
        StartTests.CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_Audit(ByVal s As UiScript)
        Dim audit = Function() UiDriver.FindForm(Of PriraRia.frmEPBDAudit)()
        StartWithNewProject(s)
        s.Do("Project > EPBD Audit", Sub() Main.mnuItemProjectEPBDAudit.PerformClick())
        s.WaitFor("EPBD audit", Function() audit() IsNot Nothing)
        s.Do("enter, OK", Sub()
                              audit().ctlEPBDAudit.ctlEPBDAuditEntry_Lighting.txtOnsiteMeasurements.Text = "Lux levels taken in every office."
                              audit().cmdOK.PerformClick()
                          End Sub)
        s.WaitFor("closed", Function() audit() Is Nothing)
        s.Check("kept in the project, changed", Function() PriraRia.basGlobalSettings.EPBDAudit.Lighting.OnSiteMeasurements = "Lux levels taken in every office." AndAlso Main.Text.EndsWith("(Unsaved)"))
        SaveAndClose(s)
    End Sub

    Friend Shared Sub Scenario_AuditReopened(ByVal s As UiScript)
        WaitForReopened(s)
        s.Check("the entry is in the reopened project", Function() PriraRia.basGlobalSettings.EPBDAudit.Lighting.OnSiteMeasurements = "Lux levels taken in every office.")
        StartTests.CloseMain(s)
    End Sub

#End Region

End Class
