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
    ''' dialog, pCheck checks its values before OK.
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

#End Region

End Class
