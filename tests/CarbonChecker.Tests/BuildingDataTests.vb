''' <summary>
''' Building data: constructions, glass, HVAC, hot water, CHP, renewables, zone configuration and
''' zone settings, each opened from the main window as a user opens it. Each scenario starts the
''' program through basMain.Main with a new project (see UiDriver and StartTests).
''' </summary>
<Collection("UI")>
Public Class BuildingDataTests

#Region "Tests"

    <Theory>
    <InlineData("ConstructionFromLibrary")>
    <InlineData("ConstructionByInference")>
    Public Sub Construction_GetsTheDatabasesValues(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Theory>
    <InlineData("GlassFromLibrary")>
    <InlineData("GlassByInference")>
    Public Sub GlassType_GetsTheDatabasesValues(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub HVACSystem_GetsItsDefaultEfficiencyFromTheDatabase()
        Dim r = UiDriver.RunScenario("HVACSystem", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub DHWSystem_IsAddedWithItsDefaultEfficiency()
        Dim r = UiDriver.RunScenario("DHWSystem", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub CHP_SettingsAreStoredInTheProject()
        Dim r = UiDriver.RunScenario("CHP", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Renewables_OneOfEachKindIsAdded()
        Dim r = UiDriver.RunScenario("Renewables", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub ZoneSettings_ActivityAndLightingAreSetOnTheZone()
        Dim r = UiDriver.RunScenario("ZoneSettings", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub ZoneConfiguration_EditsAZoneAndPastesItsAttributesToTheOthers()
        Dim r = UiDriver.RunScenario("ZoneConfiguration", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub DeletingAConstructionInUse_AsksFirst_ThenItsSurfacesFallBackToTheDefault()
        Dim r = UiDriver.RunScenario("DeleteConstructionInUse", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub RenamingAnHVACSystem_RenamesItInTheZonesThatUseIt()
        Dim r = UiDriver.RunScenario("RenameHVACSystem", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub DeletingAnHVACSystemBeforeTheDefault_KeepsTheDefault()
        Dim r = UiDriver.RunScenario("DeleteHVACBeforeDefault", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub HVACFuelList_FollowsTheHeatSource()
        Dim r = UiDriver.RunScenario("HVACFuelFollowsHeatSource", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return PriraRia.basMain.g_MainForm
        End Get
    End Property

    ''' <summary>
    ''' Waits for the dialog of type T, then runs pAction on it (posted, so that a dialog it opens
    ''' does not stop the script).
    ''' </summary>
    Private Shared Sub OnForm(Of T As System.Windows.Forms.Form)(ByVal s As UiScript, ByVal pDescription As String, ByVal pAction As Action(Of T))
        s.WaitFor(pDescription, Function() UiDriver.FindForm(Of T)() IsNot Nothing)
        s.Do(pDescription, Sub() pAction(UiDriver.FindForm(Of T)()))
    End Sub

    Private Shared Function ExternalWall(ByVal pName As String) As PriraRia.clsConstruction
        For Each c As PriraRia.clsConstruction In PriraRia.basGlobalSettings.WallExternalConstructions.Constructions
            If c.Name = pName Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Side button Wall Constructions, Add on the external side: pFill fills the construction
    ''' dialog named "My wall"; both dialogs are closed with OK.
    ''' </summary>
    Private Shared Sub AddExternalWall(ByVal s As UiScript, ByVal pFill As Action(Of PriraRia.frmConstruction))
        s.Do("side button Wall Constructions", Sub() Main.btnConfigureWallConstructions.PerformClick())
        OnForm(Of PriraRia.frmConstructions)(s, "wall constructions dialog, Add external", Sub(f) f.btnAddExternal.PerformClick())
        OnForm(Of PriraRia.frmConstruction)(s, "construction dialog filled", Sub(f)
                                                                                f.txtName.Text = "My wall"
                                                                                pFill(f)
                                                                                f.btnOK.PerformClick()
                                                                            End Sub)
        s.WaitFor("back in the constructions dialog with the new name", Function() UiDriver.FindForm(Of PriraRia.frmConstruction)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmConstructions)().cboExternalConstructionName.Text = "My wall")
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmConstructions)().btnOK.PerformClick())
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmConstructions)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
    End Sub

    Private Shared Sub Scenario_ConstructionFromLibrary(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddExternalWall(s, Sub(f)
                               f.optLibrary.Checked = True
                               f.cboCategory.SelectedItem = "Masonry"
                               f.cboLibrary.SelectedItem = "Brick cavity wall, filled"
                           End Sub)
        ' The database row: U 0.45, CM1 150, CM2 60; the program reads CM1 from the CM2 column and CM2
        ' from CM1.
        s.Check("the wall has the library's U-value and thermal masses", Function()
                                                                              Dim c = ExternalWall("My wall")
                                                                              Return c IsNot Nothing AndAlso c.DataEntryMode = PriraRia.eConstructionOrGlassEntry.Library _
                                                                                  AndAlso c.Category = "Masonry" AndAlso c.Library = "Brick cavity wall, filled" _
                                                                                  AndAlso c.UValue = 0.45F AndAlso c.CM1 = 60 AndAlso c.CM2 = 150
                                                                          End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_ConstructionByInference(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddExternalWall(s, Sub(f)
                               f.optInference.Checked = True
                               f.cboSector.SelectedItem = "England and Wales"
                               f.cboDate.SelectedItem = "1966 onwards"
                               f.cboConstructionType.SelectedItem = "Cavity, filled"
                           End Sub)
        s.Check("the wall has the inferred U-value and thermal masses", Function()
                                                                             Dim c = ExternalWall("My wall")
                                                                             Return c IsNot Nothing AndAlso c.DataEntryMode = PriraRia.eConstructionOrGlassEntry.Inference _
                                                                                 AndAlso c.Sector = "England and Wales" AndAlso c.ConstructionDate = "1966 onwards" _
                                                                                 AndAlso c.ConstructionType = "Cavity, filled" AndAlso c.UValue = 0.6F AndAlso c.CM1 = 60 AndAlso c.CM2 = 150
                                                                         End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' Building > Configure Glass Types, Add: pFill fills the glazing dialog; pCheck checks the new
    ''' type once both dialogs are closed with OK.
    ''' </summary>
    Private Shared Sub AddGlassType(ByVal s As UiScript, ByVal pFill As Action(Of PriraRia.frmGlassType), ByVal pCheck As Func(Of PriraRia.clsGlassType, Boolean))
        s.Do("Building > Configure Glass Types", Sub() Main.mnuEditGlassTypes.PerformClick())
        OnForm(Of PriraRia.frmGlassTypes)(s, "glass types dialog, Add", Sub(f) f.btnAdd.PerformClick())
        OnForm(Of PriraRia.frmGlassType)(s, "glazing dialog filled", Sub(f)
                                                                        f.txtName.Text = "My glass"
                                                                        pFill(f)
                                                                        f.btnOK.PerformClick()
                                                                    End Sub)
        s.WaitFor("back in the glass types dialog with the new name", Function() UiDriver.FindForm(Of PriraRia.frmGlassType)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmGlassTypes)().cboGlassTypeName.Text = "My glass")
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmGlassTypes)().btnOK.PerformClick())
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmGlassTypes)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Check("the glass type has the database's values", Function()
                                                               For Each g As PriraRia.clsGlassType In PriraRia.basGlobalSettings.GlassTypes.GlassTypes
                                                                   If g.Name = "My glass" Then Return pCheck(g)
                                                               Next
                                                               Return False
                                                           End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' The U-value of a window from those of its glazing and frame: a 30 mm spacer's linear
    ''' transmittance, 77 % glazing and 23 % frame.
    ''' </summary>
    Private Shared Function WindowUValue(ByVal pGlazing As Double, ByVal pFrame As Double) As Double
        Return 7.484 * 0.03 / 1.82 + 0.77 * pGlazing + 0.23 * pFrame
    End Function

    Private Shared Sub Scenario_GlassFromLibrary(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddGlassType(s, Sub(f)
                            f.optLibrary.Checked = True
                            f.cboGlazing.SelectedItem = "Double glazing, clear"
                            f.cboFrameMaterial.SelectedItem = "PVC-U"
                            f.cboFrame.SelectedItem = "Casement"
                        End Sub,
                     Function(g) g.DataEntryMode = PriraRia.eConstructionOrGlassEntry.Library AndAlso g.Glazing = "Double glazing, clear" _
                         AndAlso g.FrameMaterial = "PVC-U" AndAlso g.Frame = "Casement" AndAlso Math.Abs(g.UValue - WindowUValue(2.8, 1.6)) < 0.001 _
                         AndAlso g.TotSolarTrans = 0.76F AndAlso g.VisSolarTrans = 0.82F)
    End Sub

    Private Shared Sub Scenario_GlassByInference(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddGlassType(s, Sub(f)
                            f.optInference.Checked = True
                            f.cboDate.SelectedItem = "2002 onwards"
                            f.cboPanes.SelectedItem = "Double"
                            f.cboCoating.SelectedItem = "Low-e coating"
                            f.cboMaterial.SelectedItem = "PVC-U"
                        End Sub,
                     Function(g) g.DataEntryMode = PriraRia.eConstructionOrGlassEntry.Inference AndAlso g.GlazingDate = "2002 onwards" _
                         AndAlso g.Panes = "Double" AndAlso g.Coating = "Low-e coating" AndAlso g.Material = "PVC-U" _
                         AndAlso Math.Abs(g.UValue - WindowUValue(1.8, 1.6)) < 0.001 AndAlso g.TotSolarTrans = 0.63F AndAlso g.VisSolarTrans = 0.78F)
    End Sub

    Private Shared Function Items(ByVal pCombo As System.Windows.Forms.ComboBox) As String
        Return String.Join("|", System.Linq.Enumerable.Cast(Of Object)(pCombo.Items))
    End Function

    ''' <summary>
    ''' Building > Configure HVAC Types, Add: a wet heating system with an LTHW boiler on natural
    ''' gas, its seasonal efficiency the database's default.
    ''' </summary>
    Private Shared Sub AddHVACSystem(ByVal s As UiScript, ByVal pName As String)
        s.Do("Building > Configure HVAC Types", Sub() Main.mnuEditHVACTypes.PerformClick())
        OnForm(Of PriraRia.frmHVACTypes)(s, "HVAC types dialog, Add", Sub(f) f.btnAdd.PerformClick())
        OnForm(Of PriraRia.frmHVACSettings)(s, "HVAC system: type, heat source, fuel, ECA, default efficiency", Sub(f)
                                                                                                                   f.txtName.Text = pName
                                                                                                                   f.cboHVACType.SelectedItem = "Central heating using water: radiators --- Heating"
                                                                                                                   f.cboHeatSource.SelectedItem = "LTHW boiler"
                                                                                                                   f.cboFuelType.SelectedItem = "Natural Gas"
                                                                                                                   f.cboHeatingECAs.SelectedItem = "ECA list (after 2004)"
                                                                                                                   f.btnGetHeatingDefault.PerformClick()
                                                                                                               End Sub)
        s.Check("the default efficiency is shown", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)().lblHeatingSEDefault.Text <> "")
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmHVACSettings)().btnOK.PerformClick())
        s.WaitFor("back in the HVAC types dialog with the new name", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmHVACTypes)().cboHVACTypeName.Text = pName)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmHVACTypes)().btnOK.PerformClick())
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmHVACTypes)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
    End Sub

    Private Shared Function HVACSystem(ByVal pName As String) As PriraRia.clsHVACType
        For Each h As PriraRia.clsHVACType In PriraRia.basGlobalSettings.HVACTypes.HVACTypes
            If h.Name = pName Then Return h
        Next
        Return Nothing
    End Function

    Private Shared Sub Scenario_HVACSystem(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddHVACSystem(s, "My HVAC")
        s.Check("the system with the database's default efficiency of an ECA-listed LTHW boiler", Function()
                                                                                                     Dim h = HVACSystem("My HVAC")
                                                                                                     Return h IsNot Nothing AndAlso h.HVACType = "Central heating using water: radiators" _
                                                                                                         AndAlso h.HeatSource = "LTHW boiler" AndAlso h.FuelType = "Natural Gas" _
                                                                                                         AndAlso h.HEAT_GEN_SEFF_UseDefault AndAlso h.HEAT_GEN_SEFF_Default = "0.87"
                                                                                                 End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' Side button DHW, Add: a dedicated boiler on natural gas with a 200 litre store, installed
    ''' after 1998, its efficiency the database's default.
    ''' </summary>
    Private Shared Sub Scenario_DHWSystem(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("side button DHW", Sub() Main.btnConfigureDHWTypes.PerformClick())
        OnForm(Of PriraRia.frmDHWTypes)(s, "DHW types dialog, Add", Sub(f) f.btnAdd.PerformClick())
        OnForm(Of PriraRia.frmDHWSettings)(s, "DHW system filled", Sub(f)
                                                                      f.txtName.Text = "My DHW"
                                                                      f.cboHeatGenType.SelectedItem = "Dedicated hot water boiler"
                                                                      f.cboFuelType.SelectedItem = "Natural Gas"
                                                                      f.chkPost1998.Checked = True
                                                                      f.chkStorageSystem.Checked = True
                                                                      f.optStoreVolume.Checked = True
                                                                      f.ctlnudStorageVolume.Text = "200"
                                                                      f.btnGetEfficiencyDefault.PerformClick()
                                                                      f.optUseDefault.Checked = True
                                                                      f.btnOK.PerformClick()
                                                                  End Sub)
        s.WaitFor("back in the DHW types dialog with the new name", Function() UiDriver.FindForm(Of PriraRia.frmDHWSettings)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmDHWTypes)().cboDHWTypeName.Text = "My DHW")
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmDHWTypes)().btnOK.PerformClick())
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmDHWTypes)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Check("the DHW system with the database's post-1998 efficiency", Function()
                                                                              For Each d As PriraRia.clsDHWType In PriraRia.basGlobalSettings.DHWTypes.DHWTypes
                                                                                  If d.Name = "My DHW" Then
                                                                                      Return d.HeatGenType = "Dedicated hot water boiler" AndAlso d.FuelType = "Natural Gas" AndAlso d.HeatGenPost98 _
                                                                                          AndAlso d.StoreSystem AndAlso d.StoreVol = 200 AndAlso d.UseDefaultEfficiency AndAlso CSng(d.DefaultEfficiency) = 0.7F
                                                                                  End If
                                                                              Next
                                                                              Return False
                                                                          End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' Building > Configure CHP: a gas CHP covering 60 % of the space heating.
    ''' </summary>
    Private Shared Sub Scenario_CHP(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("Building > Configure CHP", Sub() Main.mnuEditCHP.PerformClick())
        OnForm(Of PriraRia.frmCHP)(s, "CHP filled", Sub(f)
                                                       f.cboFuelType.SelectedItem = "Natural Gas"
                                                       f.nudHeatSSEER.Value = 0.45D
                                                       f.nudBuildCHPSHeat.Value = 60
                                                       f.nudBuildCHPDHeat.Value = 30
                                                       f.nudHeatPowerRatio.Value = 150
                                                       f.btnOK.PerformClick()
                                                   End Sub)
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmCHP)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Check("the CHP settings", Function()
                                        Dim c = PriraRia.basGlobalSettings.CHP
                                        Return c.FuelType = "Natural Gas" AndAlso c.HeatSSEER = 0.45F AndAlso c.BuildCHPSHeat = 60 AndAlso c.BuildCHPDHeat = 30 AndAlso c.HeatPowerRatio = 150
                                    End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' In the renewables list dialog that is open, Add, then pFill in the system's dialog of type
    ''' T, which ends with OK; then OK in the list.
    ''' </summary>
    Private Shared Sub AddRenewable(Of T As System.Windows.Forms.Form)(ByVal s As UiScript, ByVal pName As String, ByVal pFill As Action(Of T))
        OnForm(Of PriraRia.frmRenewableTypes)(s, "renewables list, Add", Sub(f) f.btnAdd.PerformClick())
        OnForm(Of T)(s, pName & " filled", pFill)
        s.WaitFor(pName & " listed", Function() UiDriver.FindForm(Of T)() Is Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmRenewableTypes)().cboRenewableTypeName.Text = pName)
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmRenewableTypes)().btnOK.PerformClick())
        s.WaitFor("list closed", Function() UiDriver.FindForm(Of PriraRia.frmRenewableTypes)() Is Nothing)
    End Sub

    ''' <summary>
    ''' Solar hot water and photovoltaics through the side button Renewables, the wind turbine and
    ''' the solar collector through the Renewables menu.
    ''' </summary>
    Private Shared Sub Scenario_Renewables(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("side button Renewables", Sub() Main.btnConfigureRenewables.PerformClick())
        OnForm(Of PriraRia.frmRenewables)(s, "renewables dialog, Solar Hot Water", Sub(f) f.CtlRenewables1.btnConfigureSES.PerformClick())
        AddRenewable(Of PriraRia.frmSES)(s, "My SES", Sub(f)
                                                          f.txtName.Text = "My SES"
                                                          f.cboDHWGen.SelectedIndex = f.cboDHWGen.Items.Count - 1
                                                          f.cboOrientation.SelectedItem = "South"
                                                          f.cboInclination.SelectedItem = "30"
                                                          f.nudArea.Value = 4
                                                          f.btnOK.PerformClick()
                                                      End Sub)
        OnForm(Of PriraRia.frmRenewables)(s, "renewables dialog, Photovoltaics", Sub(f) f.CtlRenewables1.btnConfigurePVS.PerformClick())
        AddRenewable(Of PriraRia.frmPVS)(s, "My PV", Sub(f)
                                                         f.txtName.Text = "My PV"
                                                         f.optPeakPowerKnownNo.Checked = True
                                                         f.cboWattPeakType.SelectedItem = "Polycrystalline silicon"
                                                         f.cboOrientation.SelectedItem = "South-East"
                                                         f.cboInclination.SelectedItem = "45"
                                                         f.nudArea.Value = 10
                                                         f.cboOvershading.SelectedItem = "Modest (20-60%)"
                                                         f.cboVentilationStrategy.SelectedItem = "Moderately ventilated modules"
                                                         f.btnOK.PerformClick()
                                                     End Sub)
        OnForm(Of PriraRia.frmRenewables)(s, "renewables dialog closed", Sub(f) f.btnOK.PerformClick())
        s.Do("Renewables > Wind Turbines", Sub() Main.mnuConfigureWindGen.PerformClick())
        AddRenewable(Of PriraRia.frmWindGen)(s, "My turbine", Sub(f)
                                                                  f.txtName.Text = "My turbine"
                                                                  f.cboTerrainType.SelectedItem = "Suburban"
                                                                  f.nudDiameter.Value = 5
                                                                  f.nudHubHeight.Value = 12
                                                                  f.nudPower.Value = 6
                                                                  f.btnOK.PerformClick()
                                                              End Sub)
        s.Do("Renewables > Wind Turbines again", Sub() Main.mnuConfigureWindGen.PerformClick())
        OnForm(Of PriraRia.frmRenewableTypes)(s, "renewables list, Edit", Sub(f) f.btnEdit.PerformClick())
        OnForm(Of PriraRia.frmWindGen)(s, "hub height 20", Sub(f)
                                                              f.nudHubHeight.Value = 20
                                                              f.btnOK.PerformClick()
                                                          End Sub)
        s.WaitFor("back in the list", Function() UiDriver.FindForm(Of PriraRia.frmWindGen)() Is Nothing)
        s.Do("Cancel", Sub() UiDriver.FindForm(Of PriraRia.frmRenewableTypes)().btnCancel.PerformClick())
        s.WaitFor("list closed, the turbine's hub height still 12", Function() UiDriver.FindForm(Of PriraRia.frmRenewableTypes)() Is Nothing _
                      AndAlso CType(PriraRia.basGlobalSettings.WindGens(0), PriraRia.clsWindGen).HubHeight = 12)
        s.Do("Renewables > Wind Turbines, one given by its area", Sub() Main.mnuConfigureWindGen.PerformClick())
        AddRenewable(Of PriraRia.frmWindGen)(s, "Turbine by area", Sub(f)
                                                                       f.txtName.Text = "Turbine by area"
                                                                       f.optArea.Checked = True
                                                                       f.nudArea.Value = 20
                                                                       f.btnOK.PerformClick()
                                                                   End Sub)
        s.Do("Renewables > Solar Collectors", Sub() Main.mnuConfigureSolarCollectors.PerformClick())
        OnForm(Of PriraRia.frmTSCs)(s, "solar collectors, Add", Sub(f) f.btnAdd.PerformClick())
        OnForm(Of PriraRia.frmTSC)(s, "solar collector filled", Sub(f)
                                                                   f.txtName.Text = "My collector"
                                                                   f.cboCollectorType.SelectedItem = "Transpired"
                                                                   f.cboType.SelectedItem = "Standard operation"
                                                                   f.cboAbsorptivity.SelectedItem = "Good"
                                                                   f.btnOK.PerformClick()
                                                               End Sub)
        s.WaitFor("collector listed", Function() UiDriver.FindForm(Of PriraRia.frmTSC)() Is Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmTSCs)().cboTSCType.Text = "My collector")
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmTSCs)().btnOK.PerformClick())
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmTSCs)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Check("one system of each kind in the project", Function()
                                                             Dim ses As PriraRia.clsSES = PriraRia.basGlobalSettings.SESs(0)
                                                             Dim pv As PriraRia.clsPVS = PriraRia.basGlobalSettings.PVSs(0)
                                                             Dim wg As PriraRia.clsWindGen = PriraRia.basGlobalSettings.WindGens(0)
                                                             Dim sc As PriraRia.clsTSC = PriraRia.basGlobalSettings.TSCs.TSCs(0)
                                                             Return ses.Name = "My SES" AndAlso ses.DHWGen <> "<Unassigned>" AndAlso ses.Orientation = "South" AndAlso ses.Inclination = "30" AndAlso ses.Area = 4 _
                                                                 AndAlso pv.Name = "My PV" AndAlso Not pv.PeakPowerKnown AndAlso pv.WattPeakType = "Polycrystalline silicon" AndAlso pv.Area = 10 AndAlso pv.Overshading = "Modest (20-60%)" _
                                                                 AndAlso wg.Name = "My turbine" AndAlso wg.TerrainType = "Suburban" AndAlso wg.Diameter = 5 AndAlso wg.HubHeight = 12 AndAlso wg.Power = 6 _
                                                                 AndAlso sc.Name = "My collector" AndAlso sc.CollectorType = "Transpired" AndAlso sc.Type = "Standard operation"
                                                         End Function)
        s.Check("the turbine given by its area keeps the area", Function()
                                                                   Dim wg As PriraRia.clsWindGen = PriraRia.basGlobalSettings.WindGens(1)
                                                                   Return wg.AreaInputOption = PriraRia.eWIND_GENERATOR_AREA_INPUT_OPTION.AREA AndAlso wg.Area = 20
                                                               End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared ReadOnly Property Zones As System.Collections.ArrayList
        Get
            Return PriraRia.basGeometry.CurrentLayer.Zones
        End Get
    End Property

    Private Shared Function Zone(ByVal i As Integer) As PriraRia.clsZone
        Return CType(Zones(i), PriraRia.clsZone)
    End Function

    ''' <summary>
    ''' A new project with one rectangular zone drawn on the plan per point pair (grid and snapping
    ''' off, the depth dialog answered OK).
    ''' </summary>
    Private Shared Sub NewProjectWithZones(ByVal s As UiScript, ByVal ParamArray pCorners() As System.Drawing.Point)
        StartTests.StartWithNewProject(s)
        s.Do("grid and snapping off", Sub()
                                           Main.Grid.UseGrid = False
                                           PriraRia.clsSettings.IntellisnapOn = False
                                       End Sub)
        For i As Integer = 0 To pCorners.Length - 1 Step 2
            Dim p1 As System.Drawing.Point = pCorners(i), p2 As System.Drawing.Point = pCorners(i + 1), iZones As Integer = i \ 2
            s.Do("draw a rectangle", Sub()
                                         UiDriver.ClickToolbar(Main.btnRectangularZone)
                                         UiDriver.Mouse(Main.pnlLayer, "Down", System.Windows.Forms.MouseButtons.Left, p1.X, p1.Y)
                                         UiDriver.Mouse(Main.pnlLayer, "Move", System.Windows.Forms.MouseButtons.Left, p2.X, p2.Y)
                                         UiDriver.Mouse(Main.pnlLayer, "Up", System.Windows.Forms.MouseButtons.Left, p2.X, p2.Y)
                                     End Sub)
            OnForm(Of PriraRia.frmZoneSettings)(s, "depth dialog, OK", Sub(f) f.cmdOK.PerformClick())
            s.WaitFor("zone added", Function() Zones.Count = iZones + 1)
        Next
    End Sub

    ''' <summary>
    ''' Zone > Edit Zone Settings on the drawn zone: an office, lit by LEDs of a chosen wattage.
    ''' </summary>
    Private Shared Sub Scenario_ZoneSettings(ByVal s As UiScript)
        NewProjectWithZones(s, New System.Drawing.Point(100, 100), New System.Drawing.Point(220, 180))
        s.Do("Zone > Edit Zone Settings", Sub() Main.mnuEditZoneMain.PerformClick())
        OnForm(Of PriraRia.frmZone)(s, "zone settings: activity and lighting", Sub(f)
                                                                                  f.cboBuildingType.SelectedItem = "B1 Offices and Workshop businesses"
                                                                                  f.cboZoneActivity.SelectedItem = "Generic Office Area"
                                                                                  f.optLightingChosen.Checked = True
                                                                                  f.cboLightType.SelectedItem = "LED"
                                                                                  f.btnOK.PerformClick()
                                                                              End Sub)
        s.WaitFor("the project changed", Function() UiDriver.FindForm(Of PriraRia.frmZone)() Is Nothing AndAlso Main.Text.EndsWith("(Unsaved)"))
        s.Check("the zone's activity and lighting", Function()
                                                       Dim z = Zone(0)
                                                       Return z.ZoneBuildingType = "B1 Offices and Workshop businesses" AndAlso z.ZoneActivity = "Generic Office Area" _
                                                           AndAlso z.ZoneActivityNumber = 1005 AndAlso z.LightCase = "CHOSEN" AndAlso z.LightType = "LED"
                                                   End Function)
        s.Do("Zone > Edit Zone Settings again", Sub() Main.mnuEditZoneMain.PerformClick())
        OnForm(Of PriraRia.frmZone)(s, "zone settings: renamed, no lamp type", Sub(f)
                                                                                  f.txtZoneName.Text = "Office"
                                                                                  f.cboLightType.SelectedIndex = -1
                                                                                  f.btnOK.PerformClick()
                                                                              End Sub)
        s.WaitFor("the lamp type is asked for", Function() UiDriver.AnswerMessageBox("Lamp Type", "OK"))
        s.Do("Cancel", Sub() UiDriver.FindForm(Of PriraRia.frmZone)().btnCancel.PerformClick())
        s.WaitFor("closed", Function() UiDriver.FindForm(Of PriraRia.frmZone)() Is Nothing)
        s.Check("the zone keeps its name and lamp", Function() Zone(0).Name <> "Office" AndAlso Zone(0).LightType = "LED")
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' The project settings that Configure Zones needs (set in the Project Settings dialog, which
    ''' is not under test here).
    ''' </summary>
    Private Shared Sub SetProjectSettings(ByVal s As UiScript)
        s.Do("project settings", Sub()
                                     PriraRia.basProjectVariables.g_sProjectName = "Office block"
                                     PriraRia.basProjectVariables.g_sTypeOfAnalysis = "EPC England"
                                     PriraRia.basProjectVariables.g_sBuildingType = "B1 Offices and Workshop businesses"
                                     PriraRia.basProjectVariables.g_sWeatherZone = "London"
                                     PriraRia.basProjectVariables.g_sElectricPowerFactor = "0.9-0.95"
                                 End Sub)
    End Sub

    Private Shared Function ZoneConfigButton(ByVal pPrefix As String, ByVal pZone As PriraRia.clsZone) As System.Windows.Forms.Button
        Return CType(UiDriver.FindForm(Of PriraRia.frmZoneConfig)().CtlZoneConfig1.Controls(pPrefix & "__" & pZone.ZoneGUID.ToString()), System.Windows.Forms.Button)
    End Function

    ''' <summary>
    ''' Side button Configure Zones with two zones: the first zone's settings button (..) names it
    ''' and makes it an office; its attributes are copied and pasted to every zone ticked.
    ''' </summary>
    Private Shared Sub Scenario_ZoneConfiguration(ByVal s As UiScript)
        NewProjectWithZones(s, New System.Drawing.Point(100, 100), New System.Drawing.Point(220, 180), New System.Drawing.Point(220, 100), New System.Drawing.Point(300, 180))
        AddHVACSystem(s, "My HVAC")
        SetProjectSettings(s)
        s.Do("side button Configure Zones", Sub() Main.btnConfigZones.PerformClick())
        OnForm(Of PriraRia.frmZoneConfig)(s, "first zone's settings", Sub(f) ZoneConfigButton("btnProp", Zone(0)).PerformClick())
        OnForm(Of PriraRia.frmZone)(s, "zone settings: name and activity", Sub(f)
                                                                              f.txtZoneName.Text = "Office"
                                                                              f.cboBuildingType.SelectedItem = "B1 Offices and Workshop businesses"
                                                                              f.cboZoneActivity.SelectedItem = "Generic Office Area"
                                                                              f.cboLightType.SelectedItem = "LED"
                                                                              f.btnOK.PerformClick()
                                                                          End Sub)
        s.WaitFor("the grid shows the new name", Function() UiDriver.FindForm(Of PriraRia.frmZone)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmZoneConfig)().CtlZoneConfig1.Controls("txtZone__" & Zone(0).ZoneGUID.ToString()).Text = "Office")
        s.Do("copy the office's attributes, tick all, paste", Sub()
                                                                  Dim f = UiDriver.FindForm(Of PriraRia.frmZoneConfig)()
                                                                  ZoneConfigButton("btnCopy", Zone(0)).PerformClick()
                                                                  f.chkSelectAll.Checked = True
                                                                  f.btnPasteZoneAttributes.PerformClick()
                                                              End Sub)
        s.Do("as saved, then the second zone's own paste button", Sub()
                                                                       Main.SetDirty(False, "", False)
                                                                       ZoneConfigButton("btnPaste", Zone(1)).PerformClick()
                                                                   End Sub)
        s.WaitFor("the project changed", Function() Main.Text.EndsWith("(Unsaved)"))
        s.Do("close", Sub() UiDriver.FindForm(Of PriraRia.frmZoneConfig)().btnClose.PerformClick())
        s.WaitFor("closed", Function() UiDriver.FindForm(Of PriraRia.frmZoneConfig)() Is Nothing)
        s.Check("the second zone is an office too, under its own name", Function()
                                                                            Return Zone(0).Name = "Office" AndAlso Zone(1).Name <> "Office" _
                                                                                AndAlso Zone(1).ZoneBuildingType = "B1 Offices and Workshop businesses" AndAlso Zone(1).ZoneActivity = "Generic Office Area" _
                                                                                AndAlso Zone(1).LightType = "LED" AndAlso Main.tvBuilding.Nodes(0).Nodes(0).Nodes(0).Text = "Office"
                                                                        End Function)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Function WallSurfaces(ByVal pZone As PriraRia.clsZone) As System.Collections.Generic.List(Of PriraRia.clsSurface)
        Dim lst As New System.Collections.Generic.List(Of PriraRia.clsSurface)
        For i As Integer = 0 To pZone.Surfaces.Count - 1
            If CType(pZone.Polyhedron.Faces(i), PriraRia.clsFace).FaceType = PriraRia.eFaceType.Wall Then lst.Add(CType(pZone.Surfaces(i), PriraRia.clsSurface))
        Next
        Return lst
    End Function

    ''' <summary>
    ''' The zone's walls are built of "My wall" (set on the surfaces, as the surface construction
    ''' dialog does). Deleting it asks first: No keeps it, Yes deletes it and the walls fall back to
    ''' the default construction.
    ''' </summary>
    Private Shared Sub Scenario_DeleteConstructionInUse(ByVal s As UiScript)
        NewProjectWithZones(s, New System.Drawing.Point(100, 100), New System.Drawing.Point(220, 180))
        AddExternalWall(s, Sub(f) f.optEnterManually.Checked = True)
        s.Do("the zone's walls are built of My wall", Sub()
                                                          For Each w In WallSurfaces(Zone(0))
                                                              w.ExternalConstructionName = "My wall"
                                                          Next
                                                      End Sub)
        s.Do("side button Wall Constructions", Sub() Main.btnConfigureWallConstructions.PerformClick())
        OnForm(Of PriraRia.frmConstructions)(s, "delete My wall", Sub(f)
                                                                     f.cboExternalConstructionName.SelectedItem = "My wall"
                                                                     f.btnDeleteExternal.PerformClick()
                                                                 End Sub)
        s.WaitFor("warned, answered No", Function() UiDriver.AnswerMessageBox("Any items that use this type will be set to use the default", "No"))
        s.Check("kept, and still used", Function() UiDriver.FindForm(Of PriraRia.frmConstructions)().cboExternalConstructionName.Items.Contains("My wall") _
                    AndAlso System.Linq.Enumerable.All(WallSurfaces(Zone(0)), Function(w) w.ExternalConstructionName = "My wall"))
        s.Do("delete again", Sub() UiDriver.FindForm(Of PriraRia.frmConstructions)().btnDeleteExternal.PerformClick())
        s.WaitFor("warned, answered Yes", Function() UiDriver.AnswerMessageBox("Any items that use this type will be set to use the default", "Yes"))
        s.WaitFor("gone from the list", Function() Not UiDriver.FindForm(Of PriraRia.frmConstructions)().cboExternalConstructionName.Items.Contains("My wall"))
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmConstructions)().btnOK.PerformClick())
        s.WaitFor("closed", Function() UiDriver.FindForm(Of PriraRia.frmConstructions)() Is Nothing)
        s.Check("deleted from the project; the walls use the default", Function() ExternalWall("My wall") Is Nothing _
                    AndAlso System.Linq.Enumerable.All(WallSurfaces(Zone(0)), Function(w) w.ExternalConstructionName = ""))
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' The zone uses "My HVAC" (chosen on the zone's HVAC tab); Building > Configure HVAC Types,
    ''' Edit, renames it.
    ''' </summary>
    Private Shared Sub Scenario_RenameHVACSystem(ByVal s As UiScript)
        NewProjectWithZones(s, New System.Drawing.Point(100, 100), New System.Drawing.Point(220, 180))
        AddHVACSystem(s, "Second HVAC")
        AddHVACSystem(s, "My HVAC")
        s.Do("Zone > Edit Zone Settings", Sub() Main.mnuEditZoneMain.PerformClick())
        OnForm(Of PriraRia.frmZone)(s, "zone uses My HVAC", Sub(f)
                                                               f.chkHVACUseDefault.Checked = False
                                                               f.cboHVACType.SelectedItem = "My HVAC"
                                                               f.cboLightType.SelectedItem = "LED"
                                                               f.btnOK.PerformClick()
                                                           End Sub)
        s.WaitFor("the zone uses My HVAC", Function() UiDriver.FindForm(Of PriraRia.frmZone)() Is Nothing AndAlso Zone(0).HVACTypeName = "My HVAC")
        s.Do("Building > Configure HVAC Types", Sub() Main.mnuEditHVACTypes.PerformClick())
        OnForm(Of PriraRia.frmHVACTypes)(s, "edit My HVAC", Sub(f)
                                                               f.cboHVACTypeName.SelectedItem = "My HVAC"
                                                               f.btnEdit.PerformClick()
                                                           End Sub)
        OnForm(Of PriraRia.frmHVACSettings)(s, "rename it", Sub(f)
                                                               f.txtName.Text = "Main HVAC"
                                                               f.btnOK.PerformClick()
                                                           End Sub)
        s.WaitFor("renamed in the list", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)() Is Nothing _
                      AndAlso UiDriver.FindForm(Of PriraRia.frmHVACTypes)().cboHVACTypeName.Items.Contains("Main HVAC"))
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmHVACTypes)().btnOK.PerformClick())
        s.WaitFor("closed", Function() UiDriver.FindForm(Of PriraRia.frmHVACTypes)() Is Nothing)
        s.Check("the zone uses Main HVAC", Function() Zone(0).HVACTypeName = "Main HVAC" AndAlso HVACSystem("Main HVAC") IsNot Nothing AndAlso HVACSystem("My HVAC") Is Nothing)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' Three HVAC systems, the second made the default; deleting the first leaves the second the
    ''' default.
    ''' </summary>
    Private Shared Sub Scenario_DeleteHVACBeforeDefault(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        AddHVACSystem(s, "HVAC A")
        AddHVACSystem(s, "HVAC B")
        AddHVACSystem(s, "HVAC C")
        s.Do("Building > Configure HVAC Types", Sub() Main.mnuEditHVACTypes.PerformClick())
        OnForm(Of PriraRia.frmHVACTypes)(s, "make HVAC B the default, delete HVAC A", Sub(f)
                                                                                       f.cboHVACTypeName.SelectedItem = "HVAC B"
                                                                                       f.btnMakeDefault.PerformClick()
                                                                                       f.cboHVACTypeName.SelectedItem = "HVAC A"
                                                                                       f.btnDelete.PerformClick()
                                                                                   End Sub)
        s.WaitFor("warned, answered Yes", Function() UiDriver.AnswerMessageBox("You are about to delete this HVAC Type", "Yes"))
        s.WaitFor("gone from the list", Function() Not UiDriver.FindForm(Of PriraRia.frmHVACTypes)().cboHVACTypeName.Items.Contains("HVAC A"))
        s.Do("OK", Sub() UiDriver.FindForm(Of PriraRia.frmHVACTypes)().btnOK.PerformClick())
        s.WaitFor("closed", Function() UiDriver.FindForm(Of PriraRia.frmHVACTypes)() Is Nothing)
        s.Check("HVAC B is still the default", Function() PriraRia.basGlobalSettings.HVACTypes.HVACTypesDefault.Name = "HVAC B")
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' In a new HVAC system of a wet type, the fuels offered are those the database allows for
    ''' the heat source chosen.
    ''' </summary>
    Private Shared Sub Scenario_HVACFuelFollowsHeatSource(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("Building > Configure HVAC Types", Sub() Main.mnuEditHVACTypes.PerformClick())
        OnForm(Of PriraRia.frmHVACTypes)(s, "HVAC types dialog, Add", Sub(f) f.btnAdd.PerformClick())
        s.WaitFor("HVAC settings", Function() UiDriver.FindForm(Of PriraRia.frmHVACSettings)() IsNot Nothing)
        s.Check("an LTHW boiler burns gas, LPG, biogas, oil or biomass; an electric heat pump runs on electricity", Function()
                                                                                                                       Dim f = UiDriver.FindForm(Of PriraRia.frmHVACSettings)()
                                                                                                                       f.cboHVACType.SelectedItem = "Central heating using water: radiators --- Heating"
                                                                                                                       f.cboHeatSource.SelectedItem = "LTHW boiler"
                                                                                                                       Dim sBoiler As String = Items(f.cboFuelType)
                                                                                                                       f.cboHeatSource.SelectedItem = "Heat pump (electric): air source"
                                                                                                                       Dim sHeatPump As String = Items(f.cboFuelType)
                                                                                                                       Return sBoiler = "Natural Gas|LPG|Biogas|Oil|Biomass" AndAlso sHeatPump = "Grid Supplied Electricity"
                                                                                                                   End Function)
        s.Do("Cancel", Sub() UiDriver.FindForm(Of PriraRia.frmHVACSettings)().btnCancel.PerformClick())
        OnForm(Of PriraRia.frmHVACTypes)(s, "OK", Sub(f) f.btnOK.PerformClick())
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

#End Region

End Class
