''' <summary>
''' The calculation: a building set up as its user would, then CalculateCompliance from the side
''' panel and the Tools menu, the engine stand-in, the results screen, historic results and the
''' base-case comparison (UI scenarios in a child process, see UiDriver); then the rules the job
''' rests on: the .err parser, the result parsers on files written by hand, the input writer's
''' keyword layout, and an engine that is missing, fails or is cancelled.
''' </summary>
<Collection("UI")>
Public Class CalculationTests

#Region "Tests"

    <Fact>
    Public Sub Calculate_WritesTheInputRunsTheEngineAndShowsItsFigures()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("CalculateOfficial", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub SolarHotWater_StoreInsulationPipesAndPumpReachTheInput()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("SolarHotWater", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub SplitSystem_IsSavedWithItsCoolingAndItsSEERReachesTheInput()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("SplitCooling", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub HistoricResults_ReopenTheLastOutputs()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("HistoricResults", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Results_SavedWithTheProject_ComeBackOnOpening()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("ResultsSaved", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub BaseCaseComparison_ShowsTheOlderAndTheNewerResultSideBySide()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("BaseCaseComparison", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub EpcCalculation_RunsEPCgenAndShowsTheAssetRating()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("EpcCalculation", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub EngineMissingFailingOrCancelled_StopsTheRun()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("EngineProblems", sHome, System.IO.Path.Combine(sHome, "small office.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    ''' <summary>
    ''' The counts come from the header lines plus the flagged lines; the caller stops on errors,
    ''' shows warnings and ignores cwarnings, so the three must stay apart.
    ''' </summary>
    <Fact>
    Public Sub ErrorFileParser_CountsErrorsWarningsAndCWarningsApart()
        Dim oParse = GetType(PriraRia.frmMain).GetMethod("ParseErrorFileString", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.NonPublic)
        Dim cLines As New Collection
        For Each sLine In New String() {"SBEM messages", "*** ERRORS     *** Number of errors: 0", "*** WARNINGS   *** Number of warnings: 2",
                                        "*** CWARNINGS  *** Number of cwarnings: 1", "  *** WARNING *** zone without windows", "*** CWARNING *** not calculated"}
            cLines.Add(sLine)
        Next
        Dim args As Object() = {cLines, -1, -1, -1}
        Dim sText As String = CStr(oParse.Invoke(Nothing, args))
        Assert.Equal(New Object() {0, 3, 2}, New Object() {args(1), args(2), args(3)})
        Assert.Contains("*** WARNING *** zone without windows" & vbNewLine, sText)

        cLines.Add("*** ERROR *** zone has no area")
        args = {cLines, -1, -1, -1}
        oParse.Invoke(Nothing, args)
        Assert.Equal(1, args(1))
    End Sub

    ''' <summary>
    ''' Every keyword line is indented and padded so that "=" stands in one column; an empty
    ''' optional text and a value ending in -1 write no line; quotes and underscores in a text are
    ''' replaced.
    ''' </summary>
    <Fact>
    Public Sub InputWriter_PadsKeywordsAndLeavesOutUnsetValues()
        Dim t As Type = GetType(PriraRia.frmMain).Assembly.GetType("PriraRia.basSBEMOutput")
        Dim sb As New System.Text.StringBuilder
        Dim flags = System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.NonPublic
        t.GetMethod("AddToOutput", flags).Invoke(Nothing, New Object() {sb, """Zone 1"" = ZONE", False})
        t.GetMethod("AddToOutput", flags).Invoke(Nothing, New Object() {sb, "AREA = 12.5", True})
        t.GetMethod("AddToOutputOptional", flags).Invoke(Nothing, New Object() {sb, "MULTIPLIER = -1", True})
        t.GetMethod("AddToOutputOptionalText", flags).Invoke(Nothing, New Object() {sb, "B-CITY = ", "", True, True})
        t.GetMethod("AddToOutputOptionalText", flags).Invoke(Nothing, New Object() {sb, "P-NAME = ", "Big_shed ""A""", True, True})

        Assert.Equal("""Zone 1"" = ZONE" & vbCrLf &
                     "   AREA" & Space(31) & "= 12.5" & vbCrLf &
                     "   P-NAME" & Space(29) & "= ""Big shed 'A'""" & vbCrLf, sb.ToString())
    End Sub

    ''' <summary>
    ''' The compliance blocks of _sim.csv for each rule: the row five lines below the header,
    ''' read column by column.
    ''' </summary>
    <Fact>
    Public Sub ComplianceParsers_PutEachFigureInItsField()
        Dim aBr As String() = {"REPORT- BR CHECK CO2 TER", ",a", ",b", ",BER,NOT,IF,LZC,BER/TER,TER,PASS", ",", ",31.5,40.25,0.1,0.2,0.78,38.75,NO",
                               "REPORT- BR CHECK PRIMARY ENERGY TPEC", ",a", ",b", ",c", ",", ",300.5,310,0,320,3.1,305.25,YES"}
        Using f As New PriraRia.frmResults
            SetResults(f, "England Building Regulations Part L 2013", False, Now, Lines(), Peps(1), Peps(2, aBr), Lines(), Lines(), Lines(), Lines(), "", False, False)
            Assert.Equal(New Object() {31.5, 40.25, 38.75, False, "FAIL", -1.0}, Fields(f, "m_BER", "m_NOTIONAL", "m_TER", "m_PASS", "m_RESULT", "m_Wales_PEC_TPEC"))

            SetResults(f, "Wales Building Regulations Part L 2014", False, Now, Lines(), Peps(1), Peps(2, aBr), Lines(), Lines(), Lines(), Lines(), "", False, False)
            Assert.Equal(New Object() {300.5, 310.0, 305.25, True, False}, Fields(f, "m_Wales_PEC_Actual", "m_Wales_PEC_Notional", "m_Wales_PEC_TPEC", "m_Wales_PEC_PASS", "m_Wales_Criterion1_PASS"))

            SetResults(f, "Building Bye-laws Jersey Part 11", False, Now, Lines(), Peps(1), Peps(2, "REPORT- BR CHECK - CO2 and Delivered Energy:", ",a", ",b", ",c", ",", ",20.5,25,25.5,YES,110,120,121,NO"), Lines(), Lines(), Lines(), Lines(), "", False, False)
            Assert.Equal(New Object() {20.5, 25.5, True, 110.0, 121.0, False},
                         Fields(f, "m_Ireland_Jersey_CO2_Actual", "m_Ireland_Jersey_CO2_Target", "m_Ireland_Jersey_CO2_Pass", "m_Ireland_Jersey_Primary_Energy_Actual", "m_Ireland_Jersey_Primary_Energy_Target", "m_Ireland_Jersey_Primary_Energy_Pass"))
        End Using
    End Sub

    ''' <summary>
    ''' The .sim monthly blocks (end uses skip columns 0, 6 and 7; fuels keep columns 1 to 11; the
    ''' CO2 total is column 12 nineteen lines below the fuel header), the asset rating block of
    ''' each building's _sim.csv, and the EPCgen benchmarks.
    ''' </summary>
    <Fact>
    Public Sub EnergyAndEpcParsers_PutEachFigureInItsField()
        Dim lSim As New System.Collections.Generic.List(Of String) From {"title", "REPORT- Energy consumption by End Uses (kWh/m2): ", ",", "M,HEAT,COOL,AUX,LIGHT,DHW,TOTAL,,EQUIP", ",", ","}
        For m As Integer = 1 To 12
            lSim.Add("M" & m & "," & m & ",0.5,0.25,3,1,99,98," & (m + 0.5))
        Next
        lSim.AddRange({"", "REPORT- Energy consumption by Fuel Type (kWh/m2): PROJECT", ",", "M,GAS,LPG,BIOGAS,OIL,COAL,ANTH,SMOKELESS,DUAL,BIOMASS,ELEC,DISTRICT", ",", ","})
        For m As Integer = 1 To 12
            lSim.Add("M" & m & "," & (2 * m) & ",0,0,0,0,0,0,0,0," & (m + 0.25) & ",0")
        Next
        lSim.AddRange({"TOTAL", "FACTOR", "CO2,1,2,3,4,5,6,7,8,9,10,11,42.5"})
        Dim aCo2 As String() = {"REPORT- BR CHECK CO2 TER", ",a", ",b", ",c", ",", ",1,2,3,4,5,6,YES"}
        Dim cEpc = Lines("EPCgen,x", "BENCHMARKS,kgCO2/m2,Band,Rating", "Part L (2013) legal standard,30.5,B", "Stock Average,90.25,D", "Standard Emission Rate (SER),45,B",
                         "Notional Building,30.5,B", "Building Emission Rate (BER),60.75,C,67.5", "", ",Band Limits,Lower,Upper,,Actual Band, Rating", ",A,0,25", ",C,50,75,,C,67.5", "")

        Using f As New PriraRia.frmResults
            SetResults(f, "EPC England", False, Now, Lines(lSim.ToArray()), Peps(1), Peps(2, aCo2), Peps(3), Lines(), cEpc, Lines(), "", False, False)
            Dim aUses = CType(UiDriver.GetField(f, "m_EnergyConsumptionByEndUses"), Double(,))
            Dim aFuels = CType(UiDriver.GetField(f, "m_EnergyConsumptionByFuelType"), Double(,))
            Assert.Equal(New Double() {3, 0.5, 0.25, 3, 1, 3.5}, Enumerable.Range(0, 6).Select(Function(i) aUses(2, i)).ToArray())
            Assert.Equal(New Double() {24, 12.25}, {aFuels(11, 0), aFuels(11, 9)})
            Assert.Equal(42.5, UiDriver.GetField(f, "m_TotalKGofCO2Perm2"))
            Assert.Equal(New Object() {11.0, 21.0, 25.0, 2.0, 30.0}, Fields(f, "m_AssetHeatingNotional", "m_AssetHeating", "m_AssetTotalPlusEquip", "m_AssetDispCHP", "m_AssetTotalReference"))
            Assert.Equal(New Object() {30.5, "B", 90.25, "D", 45.0, 60.75, "C", 67.5},
                         Fields(f, "m_TER", "m_TER_BAND", "m_TYPICAL", "m_TYPICAL_BAND", "m_SER", "m_BER", "m_BER_BAND", "m_EPC_RATING"))

            ' Scotland's benchmarks under the header without the Rating column: the BER row has no rating.
            Dim cScotland = Lines("EPCgen,x", "BENCHMARKS,kgCO2/m2,Band", "Section 6 (2010) legal standard,28.5,B", "Building Improved,?", "", "",
                                  "Building Emission Rate (BER),33.25,C", "")
            SetResults(f, "EPC Scotland", False, Now, Lines(), Peps(1), Peps(2, aCo2), Peps(3), Lines(), cScotland, Lines(), "", False, False)
            Assert.Equal(New Object() {28.5, "B", 33.25, "C"}, Fields(f, "m_TER", "m_TER_BAND", "m_BER", "m_BER_BAND"))
        End Using
    End Sub

#End Region

#Region "Helpers of the in-process tests"

    Private Shared Function Lines(ByVal ParamArray pLines As String()) As Collection
        Dim c As New Collection
        For Each s In pLines
            c.Add(s)
        Next
        Return c
    End Function

    ''' <summary>
    ''' The asset rating block of building n after the lines given: heating 10 n + 1, total 10 n,
    ''' equipment 5, total with equipment 10 n + 5, CHP n, total with CHP 10 n.
    ''' </summary>
    Private Shared Function Peps(ByVal pBuilding As Integer, ByVal ParamArray pBefore As String()) As Collection
        Dim n As Integer = 10 * pBuilding
        Return Lines(pBefore.Concat({"REPORT- PEPS Project Energy Performance. Delivered energy consumption", ",",
                                     ",HEATING,COOLING,AUX,LIGHT,HOT WATER,TOTAL,,EQUIP,TOTAL+EQUIP,,DISP_CHP,TOTAL+DISP_CHP",
                                     "," & (n + 1) & ",0,0,0,0," & n & ",,5," & (n + 5) & ",," & pBuilding & "," & n}).ToArray())
    End Function

    ''' <summary>
    ''' frmResults.SetResults, with any message box it shows (an error it reports) closed and
    ''' turned into a test failure.
    ''' </summary>
    Private Shared Sub SetResults(ByVal f As PriraRia.frmResults, ByVal ParamArray pArgs As Object())
        Dim lTexts As New System.Collections.Generic.List(Of String)
        Using t As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   If UiDriver.MessageBoxForm() Is Nothing Then Exit Sub
                                   lTexts.Add(UiDriver.MessageBoxText())
                                   UiDriver.ClickButton(UiDriver.MessageBoxForm(), "OK")
                               End Sub
            t.Start()
            GetType(PriraRia.frmResults).GetMethod("SetResults").Invoke(f, pArgs)
        End Using
        Assert.Empty(lTexts)
    End Sub

    Private Shared Function Fields(ByVal pObject As Object, ByVal ParamArray pNames As String()) As Object()
        Return pNames.Select(Function(n) UiDriver.GetField(pObject, n)).ToArray()
    End Function

#End Region

#Region "Scenarios (run in the child process)"

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return PriraRia.basMain.g_MainForm
        End Get
    End Property

    Private Shared Function Results() As PriraRia.frmResults
        Return UiDriver.FindForm(Of PriraRia.frmResults)()
    End Function

    ''' <summary>The output stub: &lt;folder&gt;\&lt;name&gt;\&lt;name&gt; for the project file &lt;folder&gt;\&lt;name&gt;.ccz.</summary>
    Private Shared Function Output(ByVal pEnding As String) As String
        Dim sName As String = System.IO.Path.GetFileNameWithoutExtension(StartTests.File)
        Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(StartTests.File), sName, sName & pEnding)
    End Function

    ''' <summary>The row pOffset lines below the first line of the file that starts with pHeader, split on commas.</summary>
    Private Shared Function Row(ByVal pEnding As String, ByVal pHeader As String, ByVal pOffset As Integer) As String()
        Dim aLines As String() = System.IO.File.ReadAllLines(Output(pEnding))
        Return aLines(Array.FindIndex(aLines, Function(l) l.StartsWith(pHeader)) + pOffset).Split(","c)
    End Function

    ''' <summary>The year's energy of the .sim: its twelve months of heating, cooling, auxiliary, lighting and hot water.</summary>
    Private Shared Function SimTotal() As Double
        Return Enumerable.Range(5, 12).Sum(Function(i) Row(".sim", "REPORT- Energy consumption by End Uses", i).Skip(1).Take(5).Sum(Function(v) Value(v)))
    End Function

    Private Shared Function Value(ByVal pText As String) As Double
        Return Math.Round(Double.Parse(pText, Globalization.CultureInfo.InvariantCulture), 2)
    End Function

    Private Shared Function GridHas(ByVal pGrid As FlexCell.Grid, ByVal pText As String) As Boolean
        For iRow As Integer = 0 To pGrid.Rows - 1
            For iCol As Integer = 0 To pGrid.Cols - 1
                If pGrid.Cell(iRow, iCol).Text = pText Then Return True
            Next
        Next
        Return False
    End Function

    Private Shared Sub Click(ByVal pControl As System.Windows.Forms.Control)
        UiDriver.CallProtected(pControl, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub ClickMenu(ByVal pName As String)
        CType(UiDriver.GetField(Main, "_" & pName), System.Windows.Forms.MenuItem).PerformClick()
    End Sub

    ''' <summary>
    ''' Waits for a dialog of type T, then acts on it as its user would. The action is posted, so
    ''' a dialog it opens does not stop the script.
    ''' </summary>
    Private Shared Sub OnDialog(Of T As System.Windows.Forms.Form)(ByVal s As UiScript, ByVal pDescription As String, ByVal pAction As Action(Of T))
        s.WaitFor(pDescription, Function()
                                    Dim f = UiDriver.FindForm(Of T)()
                                    If f Is Nothing Then Return False
                                    f.BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() pAction(f)))
                                    Return True
                                End Function)
    End Sub

    Private Shared Sub AddConstructions(ByVal s As UiScript, ByVal pOpen As Func(Of System.Windows.Forms.Control), ByVal pName As String, ByVal pUValue As Decimal, ByVal pInternal As Boolean)
        s.Do(pName & " constructions", Sub() Click(pOpen()))
        For Each bInternal In If(pInternal, {True, False}, {False})
            Dim bThis As Boolean = bInternal
            OnDialog(Of PriraRia.frmConstructions)(s, "add a " & pName & " construction", Sub(f) Click(If(bThis, f.btnAddInternal, f.btnAddExternal)))
            OnDialog(Of PriraRia.frmConstruction)(s, pName & " U-value entered", Sub(f)
                                                                                      f.optEnterManually.Checked = True
                                                                                      f.txtName.Text = If(bThis, "Internal ", "External ") & pName
                                                                                      f.nudUValue.Value = pUValue
                                                                                      Click(f.btnOK)
                                                                                  End Sub)
        Next
        OnDialog(Of PriraRia.frmConstructions)(s, pName & " constructions closed", Sub(f) Click(f.btnOK))
    End Sub

    ''' <summary>
    ''' A new project set up through the program's dialogs: project settings, constructions,
    ''' glass, an HVAC type, a drawn zone with its activity; saved to CC_FILE.
    ''' </summary>
    Private Shared Sub SetUpSmallBuilding(ByVal s As UiScript, ByVal pAnalysis As String)
        StartTests.StartWithNewProject(s)
        s.Do("project settings", Sub() UiDriver.ClickToolbar(Main.btnProjectSettings))
        OnDialog(Of PriraRia.frmProjectSettings)(s, "project settings entered", Sub(f)
                                                                                    Dim c = f.ctlProjectSettings1
                                                                                    c.txtProjectName.Text = "Small office"
                                                                                    c.cboTypeOfAnalysis.SelectedItem = pAnalysis
                                                                                    c.cboBuildingType.SelectedIndex = 0
                                                                                    c.cboWeatherZone.SelectedIndex = 0
                                                                                    If c.cboStageOfAnalysis.Enabled Then c.cboStageOfAnalysis.SelectedIndex = 0
                                                                                    c.cboElectricPowerFactor.SelectedIndex = 0
                                                                                    For Each t In New System.Windows.Forms.TextBox() {c.txtBuildingAddress, c.txtBuildingCity, c.txtBuildingPostcode, c.txtOwnerName, c.txtOwnerPhoneNo, c.txtOwnerAddress,
                                                                                                                                       c.txtOwnerCity, c.txtOwnerPostcode, c.txtCertifierName, c.txtCertifierPhoneNo, c.txtCertifierAddress, c.txtCertifierCity, c.txtCertifierPostcode}
                                                                                        t.Text = "A " & t.Name.Substring(3)
                                                                                    Next
                                                                                    Click(f.btnOK)
                                                                                End Sub)
        AddConstructions(s, Function() Main.btnConfigureWallConstructions, "Wall", 0.35D, True)
        AddConstructions(s, Function() Main.btnConfigureFloorCeilingConstructions, "Floor", 0.25D, True)
        AddConstructions(s, Function() Main.btnConfigureRoofSettings, "Roof", 0.2D, False)
        AddConstructions(s, Function() Main.btnConfigureDoorConstructions, "Door", 2.2D, False)
        s.Do("glass types", Sub() Click(Main.btnConfigureGlassTypes))
        OnDialog(Of PriraRia.frmGlassTypes)(s, "add a glass type", Sub(f) Click(f.btnAdd))
        OnDialog(Of PriraRia.frmGlassType)(s, "glass entered", Sub(f)
                                                                    f.optEnterManually.Checked = True
                                                                    f.txtName.Text = "Double glazing"
                                                                    f.nudUValue.Value = 1.8D
                                                                    Click(f.btnOK)
                                                                End Sub)
        OnDialog(Of PriraRia.frmGlassTypes)(s, "glass types closed", Sub(f) Click(f.btnOK))
        s.Do("HVAC types", Sub() Click(Main.btnConfigureHVACTypes))
        OnDialog(Of PriraRia.frmHVACTypes)(s, "add an HVAC type", Sub(f) Click(f.btnAdd))
        OnDialog(Of PriraRia.frmHVACSettings)(s, "boiler and radiators entered", Sub(f)
                                                                                     f.txtName.Text = "Boiler and radiators"
                                                                                     f.cboHVACType.SelectedItem = "Central heating using water: radiators --- Heating"
                                                                                     f.cboHeatSource.SelectedItem = "LTHW boiler"
                                                                                     f.cboFuelType.SelectedItem = "Natural Gas"
                                                                                     f.cboHeatingECAs.SelectedIndex = 0
                                                                                     Click(f.btnGetHeatingDefault)
                                                                                     Click(f.btnOK)
                                                                                 End Sub)
        s.WaitFor("boiler and radiators saved", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)() Is Nothing)
        OnDialog(Of PriraRia.frmHVACTypes)(s, "HVAC types closed", Sub(f) Click(f.btnOK))
        s.Do("draw a zone", Sub()
                                Main.Grid.UseGrid = False
                                PriraRia.clsSettings.IntellisnapOn = False
                                UiDriver.ClickToolbar(Main.btnRectangularZone)
                                UiDriver.Mouse(Main.pnlLayer, "Down", System.Windows.Forms.MouseButtons.Left, 100, 100)
                                UiDriver.Mouse(Main.pnlLayer, "Move", System.Windows.Forms.MouseButtons.Left, 220, 180)
                                UiDriver.Mouse(Main.pnlLayer, "Up", System.Windows.Forms.MouseButtons.Left, 220, 180)
                            End Sub)
        OnDialog(Of PriraRia.frmZoneSettings)(s, "zone height", Sub(f) Click(f.cmdOK))
        s.WaitFor("zone drawn", Function() PriraRia.basGeometry.CurrentLayer.Zones.Count = 1)
        s.Do("edit the zone", Sub() Main.mnuEditZone.PerformClick())
        OnDialog(Of PriraRia.frmZone)(s, "zone activity", Sub(f)
                                                             f.cboZoneActivity.SelectedIndex = 0
                                                             Click(f.btnOK)
                                                         End Sub)
        s.WaitFor("activity set", Function() CType(PriraRia.basGeometry.CurrentLayer.Zones(0), PriraRia.clsZone).ZoneActivity <> "")
        s.Do("save", Sub()
                         PriraRia.basProjectVariables.g_sFileNameWithPath = StartTests.File
                         Main.SaveFileZippedProject()
                     End Sub)
        s.WaitFor("saved", Function() System.IO.File.Exists(StartTests.File))
    End Sub

    ''' <summary>
    ''' Starts a calculation and answers its questions as a user would: save first, go on despite
    ''' the warnings (if any), an unofficial certificate (the credit service answers unpaid), no
    ''' description.
    ''' </summary>
    Private Shared Sub Calculate(ByVal s As UiScript, ByVal pStart As Action)
        s.Do("calculate", pStart)
        s.WaitFor("asked to save first", Function() UiDriver.AnswerMessageBox("has to be saved", "Yes"))
        s.WaitFor("warnings accepted", Function()
                                           Dim f = UiDriver.FindForm(Of PriraRia.frmShowWarning)()
                                           If f IsNot Nothing Then f.btnYes.PerformClick()
                                           Return f IsNot Nothing OrElse UiDriver.FindForm(Of PriraRia.frmInputBox)() IsNot Nothing
                                       End Function)
        s.WaitFor("description given", Function()
                                           Dim c = UiDriver.FindForm(Of PriraRia.frmCheckCredits)()
                                           If c IsNot Nothing AndAlso c.btnGenerateEPCwatermarked.Enabled Then c.btnGenerateEPCwatermarked.PerformClick()
                                           Dim f = UiDriver.FindForm(Of PriraRia.frmInputBox)()
                                           If f IsNot Nothing Then f.btnOK.PerformClick()
                                           Return f IsNot Nothing
                                       End Function)
    End Sub

    Private Shared Sub CloseResults(ByVal s As UiScript)
        s.Do("close the results", Sub() Click(Results().btnOK))
        s.WaitFor("results closed", Function() Results() Is Nothing)
    End Sub

    ''' <summary>
    ''' Closes the program without saving. Mono ignores the close of a disabled window, and under
    ''' this driver the main window can be left disabled once a nested dialog has gone.
    ''' </summary>
    Private Shared Sub CloseUnsaved(ByVal s As UiScript)
        s.Do("main window enabled", Sub() Main.Enabled = True)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_CalculateOfficial(ByVal s As UiScript)
        SetUpSmallBuilding(s, "England Building Regulations Part L 2013")
        Calculate(s, Sub() Click(Main.btnFormCalculate))
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        s.Check("the input: its objects in order, official project name, keywords padded to one column", Function()
                                                                                                            Dim aLines = System.IO.File.ReadAllLines(Output(".inp"))
                                                                                                            Dim sTypes = String.Join(" ", aLines.Where(Function(l) l.Trim().StartsWith("""")).Select(Function(l) l.Substring(l.LastIndexOf("= ") + 2)).Distinct())
                                                                                                            Return sTypes = "GENERAL COMPLIANCE CONSTRUCTION GLASS DHW-GENERATOR HVAC-SYSTEM ZONE WALL" _
                                                                                                                AndAlso aLines.Contains("   P-NAME                             = ""Small office""") _
                                                                                                                AndAlso aLines.Contains("   BR-TYPE                            = England Building Regulations Part L 2013") _
                                                                                                                AndAlso aLines.Where(Function(l) l.StartsWith("   ") AndAlso l.Trim() <> "..").All(Function(l) l.IndexOf("=") = 38)
                                                                                                        End Function)
        s.Check("the heating system's efficiency as its boiler's", Function()
                                                                     Dim aLines = System.IO.File.ReadAllLines(Output(".inp"))
                                                                     Dim fnKey = Function(k As String) Value(aLines.First(Function(l) l.StartsWith("   " & k & " ")).Split("="c)(1))
                                                                     Return Math.Abs(fnKey("HEAT-SSEFF") - fnKey("HEAT-GEN-SEFF")) < 0.05
                                                                 End Function)
        s.Check("the compliance figures of _sim.csv", Function()
                                                          Dim aRow = Row("_sim.csv", "REPORT- BR CHECK CO2 TER", 5)
                                                          Dim f = Results()
                                                          Return GridHas(f.GridCurrentResult, Value(aRow(1)) & " kgCO2/m²/yr") AndAlso GridHas(f.GridCurrentResult, Value(aRow(6)) & " kgCO2/m²/yr") _
                                                              AndAlso GridHas(f.GridCurrentResult, If(aRow(7) = "NO", "FAIL", "PASS"))
                                                      End Function)
        s.Check("January heating of the .sim on the monthly chart", Function() CDbl(CType(Results().AxMSChartMonthEndUses.ChartData, Object(,))(1, 1)) = Value(Row(".sim", "REPORT- Energy consumption by End Uses", 5)(1)))
        s.Check("the zone's overheating risk of _sim.ovh", Function() CStr(Results().flexOverheating.Rows(1)(2)) = Row("_sim.ovh", "REPORT- Details of Overheating Risk:", 4)(4))
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Renewables > Solar Hot Water: a separate solar cylinder and forced circulation with no PV,
    ''' the only choices under which the store insulation, the pipe insulation and the pump power
    ''' are entered and written.
    ''' </summary>
    Private Shared Sub Scenario_SolarHotWater(ByVal s As UiScript)
        SetUpSmallBuilding(s, "England Building Regulations Part L 2013")
        s.Do("renewables", Sub() Click(Main.btnConfigureRenewables))
        OnDialog(Of PriraRia.frmRenewables)(s, "solar hot water", Sub(f) Click(f.CtlRenewables1.btnConfigureSES))
        OnDialog(Of PriraRia.frmRenewableTypes)(s, "add a system", Sub(f) Click(f.btnAdd))
        OnDialog(Of PriraRia.frmSES)(s, "panel with its store and pump", Sub(f)
                                                                           f.txtName.Text = "Roof panel"
                                                                           f.cboDHWGen.SelectedIndex = f.cboDHWGen.Items.Count - 1
                                                                           f.cboOrientation.SelectedItem = "South"
                                                                           f.cboInclination.SelectedItem = "30"
                                                                           f.nudArea.Value = 4
                                                                           f.cboSesPreHeatType.SelectedItem = "Separate solar cylinder"
                                                                           f.cboStoreInsulatType.SelectedItem = "Loose jacket"
                                                                           f.nudStoreInsulatThick.Value = 50
                                                                           f.optPipeInsulatYES.Checked = True
                                                                           f.cboSesCircSys.SelectedItem = "forced circulation system with no PV"
                                                                           f.optAuxPowerKnownUserInput.Checked = True
                                                                           f.nudAuxPower.Value = 0.5D
                                                                       End Sub)
        s.Check("the store, pipe and pump fields open to entry", Function()
                                                                   Dim f = UiDriver.FindForm(Of PriraRia.frmSES)()
                                                                   Return f.cboStoreInsulatType.Enabled AndAlso f.nudStoreInsulatThick.Enabled AndAlso f.optPipeInsulatYES.Enabled AndAlso f.nudAuxPower.Enabled
                                                               End Function)
        OnDialog(Of PriraRia.frmSES)(s, "solar hot water entered", Sub(f) Click(f.btnOK))
        s.WaitFor("solar dialog closed", Function() UiDriver.FindForm(Of PriraRia.frmSES)() Is Nothing)
        OnDialog(Of PriraRia.frmRenewableTypes)(s, "list closed", Sub(f) Click(f.btnOK))
        OnDialog(Of PriraRia.frmRenewables)(s, "renewables closed", Sub(f) Click(f.btnOK))
        Calculate(s, Sub() Main.mnuItemTestCompliance.PerformClick())
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        s.Check("store insulation, pipe insulation and pump power in the input", Function()
                                                                                    Dim aLines = System.IO.File.ReadAllLines(Output(".inp")).Select(Function(l) System.Text.RegularExpressions.Regex.Replace(l.Trim(), " +=", " ="))
                                                                                    Return {"STORE-INSULAT-TYPE = Loose jacket", "STORE-INSULAT-THICK = 50", "PIPE-INSULAT = YES", "AUX-POWER-KNOWN = YES", "AUX-POWER = 0.5"}.All(Function(k) aLines.Contains(k))
                                                                                End Function)
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Building > Configure HVAC Types, Add: a split system with its chiller type and size, its
    ''' SEER and EER got from the database; given to the zone, its SEER is written to the input.
    ''' </summary>
    Private Shared Sub Scenario_SplitCooling(ByVal s As UiScript)
        Dim sSEER As String = ""
        SetUpSmallBuilding(s, "England Building Regulations Part L 2013")
        s.Do("HVAC types", Sub() Click(Main.btnConfigureHVACTypes))
        OnDialog(Of PriraRia.frmHVACTypes)(s, "add an HVAC type", Sub(f) Click(f.btnAdd))
        OnDialog(Of PriraRia.frmHVACSettings)(s, "split system with its cooling entered", Sub(f)
                                                                                            f.txtName.Text = "Split system"
                                                                                            f.cboHVACType.SelectedItem = "Split or multi-split system --- Heating and Cooling"
                                                                                            f.cboHeatSource.SelectedItem = "Heat pump (electric): air source"
                                                                                            f.cboFuelType.SelectedIndex = 0
                                                                                            f.cboPackChillerType.SelectedIndex = 0
                                                                                            f.cboPackChillerkW.SelectedIndex = 0
                                                                                            f.cboCoolingFuelType.SelectedIndex = 0
                                                                                            f.cboCoolingECAs.SelectedIndex = 0
                                                                                            Click(f.btnGetHeatingDefault)
                                                                                            Click(f.btnCOOL_GEN_SEER_Get_Default)
                                                                                            Click(f.btnCOOL_GEN_EER_Get_Default)
                                                                                            sSEER = f.lblCOOL_GEN_SEER_Default.Text
                                                                                            Click(f.btnOK)
                                                                                        End Sub)
        s.WaitFor("saved", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)() Is Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmHVACTypes)().cboHVACTypeName.Items.Contains("Split system"))
        OnDialog(Of PriraRia.frmHVACTypes)(s, "HVAC types closed", Sub(f) Click(f.btnOK))
        s.Do("edit the zone", Sub() Main.mnuEditZone.PerformClick())
        OnDialog(Of PriraRia.frmZone)(s, "the zone uses the split system", Sub(f)
                                                                              f.chkHVACUseDefault.Checked = False
                                                                              f.cboHVACType.SelectedItem = "Split system"
                                                                              Click(f.btnOK)
                                                                          End Sub)
        s.WaitFor("the zone's HVAC set", Function() CType(PriraRia.basGeometry.CurrentLayer.Zones(0), PriraRia.clsZone).HVACTypeName = "Split system")
        Calculate(s, Sub() Main.mnuItemTestCompliance.PerformClick())
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        s.Check("the split system's SEER in the input", Function()
                                                            Dim aLines = System.IO.File.ReadAllLines(Output(".inp"))
                                                            Dim sKey = aLines.SkipWhile(Function(l) Not l.Trim().StartsWith("""HVACTYPE - Split system""")).TakeWhile(Function(l) l.Trim() <> "..").First(Function(l) l.Trim().StartsWith("COOL-GEN-SEER "))
                                                            Return sSEER <> "" AndAlso Value(sKey.Split("="c)(1)) = Value(sSEER)
                                                        End Function)
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_HistoricResults(ByVal s As UiScript)
        SetUpSmallBuilding(s, "Wales Building Regulations Part L 2014")
        Calculate(s, Sub() Main.mnuItemTestCompliance.PerformClick())
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        CloseResults(s)
        s.Do("Tools > Show Historic Results", Sub() ClickMenu("mnuShowHistoricResults"))
        s.WaitFor("results shown again", Function() Results() IsNot Nothing)
        s.Check("the analysis read back from the input and the last figures", Function()
                                                                                  Dim f = Results()
                                                                                  Return f.lblRule.Text = "Wales Building Regulations Part L 2014" _
                                                                                      AndAlso UiDriver.GetField(f, "m_BER").Equals(Value(Row("_sim.csv", "REPORT- BR CHECK CO2 TER", 5)(1))) _
                                                                                      AndAlso UiDriver.GetField(f, "m_Wales_PEC_TPEC").Equals(Value(Row("_sim.csv", "REPORT- BR CHECK PRIMARY ENERGY TPEC", 5)(6))) _
                                                                                      AndAlso f.GridSBEMSummary.Rows = 2
                                                                              End Function)
        s.Do("the main output report, with a desktop opener on the path", Sub()
                                                                              Dim sBin As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(StartTests.File), "bin")
                                                                              System.IO.Directory.CreateDirectory(sBin)
                                                                              System.IO.File.WriteAllText(System.IO.Path.Combine(sBin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & sBin & "/opened""" & vbLf)
                                                                              Process.Start("chmod", "+x """ & sBin & "/xdg-open""").WaitForExit()
                                                                              Environment.SetEnvironmentVariable("PATH", sBin & ":" & Environment.GetEnvironmentVariable("PATH"))
                                                                              Click(Results().btnSBEMOutputs)
                                                                          End Sub)
        s.WaitFor("handed to the opener", Function() System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(StartTests.File), "bin", "opened")) _
                      AndAlso System.IO.File.ReadAllText(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(StartTests.File), "bin", "opened")).Trim() = Output("_sbem.pdf"))
        s.Do("a report that is gone", Sub()
                                          System.IO.File.Delete(Output("_brukl.pdf"))
                                          Click(Results().btnComplianceDocument)
                                      End Sub)
        s.WaitFor("its message", Function() UiDriver.AnswerMessageBox("Compliance Document does not exist.", "OK"))
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' The results history is written into the project file after the building (SerializeSBEMResults)
    ''' and read back with it.
    ''' </summary>
    Private Shared Sub Scenario_ResultsSaved(ByVal s As UiScript)
        Dim sResult As String = ""
        Dim fnResult = Function()
                           Dim o = CType(PriraRia.basGlobal.g_SBEMResultsArrayList(0), PriraRia.clsSBEMResult)
                           Return String.Join("|", o.DateCreated.Ticks, o.RESULT_SCREEN_MODE, o.BER, o.TER, o.Wales_PEC_TPEC, o.Wales_PEC_Result, o.Wales_Criterion1_PASS)
                       End Function
        SetUpSmallBuilding(s, "Wales Building Regulations Part L 2014")
        Calculate(s, Sub() Main.mnuItemCalculate.PerformClick())
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        CloseResults(s)
        s.Do("File > Save", Sub()
                                sResult = fnResult()
                                Main.Enabled = True
                                Main.mnuItemSave.PerformClick()
                            End Sub)
        s.Do("File > Close", Sub() Main.mnuitemClose.PerformClick())
        s.WaitFor("closed", Function() Not Main.pnlMain.Visible)
        s.Do("open from the recent list", Sub() Main.mnuRecent1.PerformClick())
        s.WaitFor("opened", Function() Main.pnlMain.Visible)
        s.Check("the same result", Function() PriraRia.basGlobal.g_SBEMResultsArrayList.Count = 1 AndAlso fnResult() = sResult)
        StartTests.CloseMain(s)
    End Sub

    Private Shared Sub Scenario_BaseCaseComparison(ByVal s As UiScript)
        Dim dTotals(1) As Double
        SetUpSmallBuilding(s, "England Building Regulations Part L 2013")
        Calculate(s, Sub() Main.mnuItemTestCompliance.PerformClick())
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        s.Check("a test run is watermarked", Function() System.IO.File.ReadAllLines(Output(".inp")).Contains("   P-NAME                             = ""TEST CALCULATION - NOT FOR OFFICIAL USE"""))
        s.Do("first total", Sub() dTotals(0) = SimTotal())
        CloseResults(s)
        s.Do("walls made worse", Sub() Click(Main.btnConfigureWallConstructions))
        OnDialog(Of PriraRia.frmConstructions)(s, "edit the external wall", Sub(f) Click(f.btnEditExternal))
        OnDialog(Of PriraRia.frmConstruction)(s, "its U-value", Sub(f)
                                                                   f.nudUValue.Value = 1.5D
                                                                   Click(f.btnOK)
                                                               End Sub)
        OnDialog(Of PriraRia.frmConstructions)(s, "wall constructions closed", Sub(f) Click(f.btnOK))
        Calculate(s, Sub() Main.mnuItemCalculate.PerformClick())
        s.WaitFor("two results", Function() Results() IsNot Nothing AndAlso Results().GridSBEMSummary.Rows = 3)
        s.Do("second total, tick both, compare", Sub()
                                                     dTotals(1) = SimTotal()
                                                     Results().GridSBEMSummary.Cell(1, 1).Text = "1"
                                                     Results().GridSBEMSummary.Cell(2, 1).Text = "1"
                                                     Click(Results().btnCompare)
                                                 End Sub)
        s.WaitFor("the comparison", Function() UiDriver.FindForm(Of PriraRia.frmBaseCaseCompare)() IsNot Nothing)
        s.Check("older and newer totals side by side, changed with the building", Function()
                                                                                      Dim g = UiDriver.FindForm(Of PriraRia.frmBaseCaseCompare)().Grid1
                                                                                      Return Math.Abs(CDbl(g.Cell(7, 1).Text) - dTotals(0)) < 0.02 AndAlso Math.Abs(CDbl(g.Cell(7, 2).Text) - dTotals(1)) < 0.02 AndAlso dTotals(1) > dTotals(0)
                                                                                  End Function)
        s.Do("close the comparison", Sub() Click(UiDriver.FindForm(Of PriraRia.frmBaseCaseCompare)().btnOK))
        s.WaitFor("comparison closed", Function() UiDriver.FindForm(Of PriraRia.frmBaseCaseCompare)() Is Nothing)
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_EpcCalculation(ByVal s As UiScript)
        SetUpSmallBuilding(s, "EPC England")
        Calculate(s, Sub() Click(Main.btnTestCompliance))
        s.WaitFor("results shown", Function() Results() IsNot Nothing)
        s.Check("the building's rating and band of _epc.csv, and the rating tab", Function()
                                                                                     Dim aRow = Row("_epc.csv", "Building Emission Rate (BER)", 0)
                                                                                     Dim f = Results()
                                                                                     Return UiDriver.GetField(f, "m_EPC_RATING").Equals(Value(aRow(3))) AndAlso UiDriver.GetField(f, "m_BER_BAND").Equals(aRow(2)) _
                                                                                         AndAlso f.tabctrlResults.TabPages.Contains(f.tabPageGraphicalAssettRating) AndAlso f.btnEPC.Enabled
                                                                                 End Function)
        CloseResults(s)
        CloseUnsaved(s)
    End Sub

    ''' <summary>An engine folder of its own for this run: the reference databases, and SBEM.EXE as a shell script with this body.</summary>
    Private Shared Sub UseEngine(ByVal pScript As String)
        Dim sFolder As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(StartTests.File), "engine" & Guid.NewGuid().ToString("N"))
        Dim sProgram As String = System.IO.Path.Combine(PriraRia.basGlobal.GetAppPath(), "iSBEM_v5.2.d")
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(sFolder, "iNCT"))
        For Each sFile In System.IO.Directory.GetFiles(sProgram, "*.mdb", System.IO.SearchOption.AllDirectories)
            System.IO.File.Copy(sFile, sFolder & sFile.Substring(sProgram.Length))
        Next
        If pScript <> "" Then
            Dim sExe As String = System.IO.Path.Combine(sFolder, "SBEM.EXE")
            System.IO.File.WriteAllText(sExe, "#!/bin/sh" & vbLf & "INP=$(sed -n 2p ""$(echo ""$2"" | tr '\\' /)"" | tr -d '\r' | tr '\\' /)" & vbLf & pScript & vbLf)
            Process.Start("chmod", "+x """ & sExe & """").WaitForExit()
        End If
        PriraRia.basGlobal.SBEM_FOLDER = sFolder
    End Sub

    Private Shared Sub Scenario_EngineProblems(ByVal s As UiScript)
        SetUpSmallBuilding(s, "England Building Regulations Part L 2013")
        s.Do("no engine", Sub() UseEngine(""))
        Calculate(s, Sub() Main.mnuItemCalculate.PerformClick())
        s.WaitFor("not found", Function() UiDriver.AnswerMessageBox("SBEM (underlying calculation engine) not found.", "OK"))

        s.Do("an engine that reports an error", Sub() UseEngine("printf '*** ERRORS     *** Number of errors: 1\r\n*** ERROR *** no floor area\r\n' > ""${INP%.inp}.err"""))
        Calculate(s, Sub() Main.mnuItemCalculate.PerformClick())
        s.WaitFor("errors announced", Function() UiDriver.AnswerMessageBox("Errors/Warnings in SBEM output", "OK"))
        s.WaitFor("the errors shown, no results", Function() Results() IsNot Nothing AndAlso Results().txtResults.Text.Contains("*** ERROR *** no floor area"))
        CloseResults(s)
        s.Check("no results were read", Function() PriraRia.basGlobal.g_SBEMResultsArrayList.Count = 0)

        s.Do("an engine that takes long", Sub() UseEngine("echo x > ""${INP%.inp}.sim""" & vbLf & "exec sleep 60"))
        Calculate(s, Sub() Main.mnuItemCalculate.PerformClick())
        s.WaitFor("running, cancelled", Function()
                                            Dim f = UiDriver.FindForm(Of ProcessCaller.ProgressForm)()
                                            If f Is Nothing OrElse Not System.IO.File.Exists(Output(".sim")) Then Return False
                                            Return UiDriver.ClickButton(f, "Cancel SBEM")
                                        End Function)
        s.WaitFor("stopped", Function() UiDriver.FindForm(Of ProcessCaller.ProgressForm)() Is Nothing)
        s.Check("its outputs and input deleted, no results", Function() Not System.IO.File.Exists(Output(".sim")) AndAlso Not System.IO.File.Exists(Output(".inp")) AndAlso Results() Is Nothing)
        StartTests.CloseMain(s)
    End Sub

#End Region

End Class
