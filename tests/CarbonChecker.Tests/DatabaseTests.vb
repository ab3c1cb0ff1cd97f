''' <summary>
''' The reference database jobs: the start-up link check, and the lists and defaults that
''' basDatabase reads through GetData from the database lying beside the program.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Runs pAction; every message box it opens is closed at once, and their number is returned.
    ''' </summary>
    Private Shared Function MessageBoxesShown(ByVal pAction As Action) As Integer
        Dim iShown As Integer = 0
        Using oTimer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        For Each oForm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList()
                                            If oForm.Modal AndAlso Not oForm.InvokeRequired Then oForm.Close() : iShown += 1
                                        Next
                                    End Sub
            oTimer.Start()
            pAction()
        End Using
        Return iShown
    End Function

    ''' <summary>
    ''' The items a populate function puts into a new combo box; it must report no error.
    ''' </summary>
    Private Shared Function Fill(ByVal pPopulate As Action(Of System.Windows.Forms.ComboBox)) As String()
        Dim oCombo As New System.Windows.Forms.ComboBox
        Assert.Equal(0, MessageBoxesShown(Sub() pPopulate(oCombo)))
        Return oCombo.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub StartupCheckRelinksAMovedInstallThenPasses()
        Dim sFrom As String = PriraRia.basGlobal.SBEM_FOLDER.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Dim sInstall As String = IO.Path.Combine(IO.Path.GetTempPath(), "CarbonCheckerMoved" & Guid.NewGuid().ToString("N"))
        For Each sFile As String In IO.Directory.GetFiles(sFrom, "*", IO.SearchOption.AllDirectories)
            Dim sTarget As String = sInstall & sFile.Substring(sFrom.Length)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sTarget))
            IO.File.Copy(sFile, sTarget)
        Next
        ' The paths as basMain.Main joins them.
        Dim sDatabase As String = sInstall & "\" & PriraRia.basGlobal.iSBEM_DATABASE_NAME & ".mdb"

        Dim bBefore, bAfter As Boolean
        Assert.Equal(0, MessageBoxesShown(Sub()
                                              bBefore = PriraRia.basDatabase.AreSBEMLinkedLinkedTablesLinkedProperly(sDatabase, sInstall & "\iNCT")
                                              PriraRia.basDatabase.RefreshSBEMLinkedTables(sDatabase, sInstall & "\iNCT")
                                              bAfter = PriraRia.basDatabase.AreSBEMLinkedLinkedTablesLinkedProperly(sDatabase, sInstall & "\iNCT")
                                          End Sub))
        Assert.False(bBefore)
        Assert.True(bAfter)
        IO.Directory.Delete(sInstall, True)
    End Sub

    ''' <summary>
    ''' Type of analysis, weather, stage, accreditation and the project code lists.
    ''' </summary>
    <Fact>
    Public Sub ProjectSettingsListsAnswerForEveryTypeOfAnalysis()
        Assert.Equal(0, MessageBoxesShown(Sub()
            For Each sType As String In PriraRia.basDatabase.PopulateTypeOfAnalysisArrayList()
                Assert.True(PriraRia.basDatabase.GetTypeOfAnalysisID(sType) > 0, sType)
                Assert.NotEmpty(PriraRia.basDatabase.GetWeatherLocationList(sType))
                Assert.NotEmpty(PriraRia.basDatabase.PopulateWeatherLocationArrayList(sType))
                Assert.NotEmpty(PriraRia.basDatabase.PopulateStageOfAnalysisArrayList(sType))
                Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateWeatherLocationComboBox(sType, c)))
                Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateStageOfAnalysisComboBox(c, sType)))
                Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateAccreditationSchemeComboBox(c, sType)))
            Next
            Assert.Equal(15.0F, PriraRia.basDatabase.GetQ50DefaultValue("EPC England"))
            Assert.Equal("LON", PriraRia.basDatabase.GetSBEMWesther("london"))
            Assert.Contains("Energy Assessors Register North", PriraRia.basDatabase.GetAccreditationSchemeNameList("EPC Wales").Cast(Of String))
            Assert.Equal({"Not accredited"}, PriraRia.basDatabase.GetAccreditationSchemeNameList("Building Bye-laws Jersey Part 11").Cast(Of String).ToArray())
            Assert.Equal(PriraRia.basConst.eCertifierAccreditationSchemeSecurityDef.Supported,
                         PriraRia.basDatabase.GetAccreditationSchemSecurityDef("Energy Assessors Register North"))
            Assert.NotEmpty(PriraRia.basDatabase.GetCountyList())
            Assert.NotEmpty(PriraRia.basDatabase.PopulateNOSLevelArrayList())
            Assert.NotEmpty(PriraRia.basDatabase.PopulateArrayListRelatedPartyDisclosure())
            Assert.NotEmpty(PriraRia.basDatabase.PopulateArrayListTransactionType())
            For Each oPopulate As Action(Of System.Windows.Forms.ComboBox) In New Action(Of System.Windows.Forms.ComboBox)() {
                    AddressOf PriraRia.basDatabase.PopulateElectricPowerFactorComboBox,
                    AddressOf PriraRia.basDatabase.PopulateS6TypeComboBox, AddressOf PriraRia.basDatabase.PopulateCertifierQualificationsComboBox,
                    AddressOf PriraRia.basDatabase.PopulateNOSLevelComboBox, AddressOf PriraRia.basDatabase.PopulateComboCertifierKeys,
                    AddressOf PriraRia.basDatabase.PopulateRestrictedAccessXMLCombo, AddressOf PriraRia.basDatabase.PopulateS6RenewableMainCombo,
                    AddressOf PriraRia.basDatabase.PopulateSpecConsModPortDateOfManufactorComboBox, AddressOf PriraRia.basDatabase.PopulateAirConditionApproxCombo,
                    AddressOf PriraRia.basDatabase.populateAirconditionInspectionCombo, AddressOf PriraRia.basDatabase.PopulateCountyComboBox,
                    AddressOf PriraRia.basDatabase.PopulateComboRelatedPartyDisclosure, AddressOf PriraRia.basDatabase.PopulateComboTransactionType}
                Assert.NotEmpty(Fill(oPopulate))
            Next
        End Sub))
    End Sub

    ''' <summary>
    ''' Activities and the zone lists.
    ''' </summary>
    <Fact>
    Public Sub ZoneListsAndActivityDefaultsComeFromTheDatabase()
        Assert.Equal(0, MessageBoxesShown(Sub()
            For Each sBuildingType As String In PriraRia.basDatabase.PopulateBuildingTypeArrayList()
                For Each sActivity As String In Fill(Sub(c) PriraRia.basDatabase.PopulateZoneActivityComboBox(c, sBuildingType))
                    Dim iActivity As Integer = PriraRia.basDatabase.GetActivityNumber(sBuildingType, sActivity)
                    Assert.True(PriraRia.basDatabase.IsZoneActivityDefined(sBuildingType, sActivity, iActivity), sActivity)
                    Assert.True(PriraRia.basDatabase.IsZoneActivityDefined_By_ActivityNumber(sBuildingType, iActivity), sActivity)
                    Assert.True(PriraRia.basDatabase.GetActivityLightLuxDesign(sBuildingType, sActivity) > 0, sActivity)
                Next
            Next
            Assert.True(PriraRia.basDatabase.IsZoneActivityDefined_By_ActivityName("b1 offices and workshop businesses", "generic office area"))
            Assert.True(PriraRia.basDatabase.GetActivityDisplayLightingAvailability("A1/A2 Retail and Financial/Professional services", "Display window"))
            Assert.True(PriraRia.basDatabase.GetDatabaseHepaFiltersDefault("D1 Non-residential Institutions - Education", "Laboratory"))
            Assert.False(PriraRia.basDatabase.GetActivity_BR_LIGHT_CHECK_Boolean(1000))

            Dim lSpaces As String() = Fill(AddressOf PriraRia.basDatabase.PopulateSpaceTypeComboBox)
            Assert.Contains("Conditioned adjoining space", lSpaces)
            Assert.DoesNotContain("Exterior", lSpaces)
            Assert.DoesNotContain("Same space", lSpaces)
            ' Ordered by ORDER, without the types whose ORDER is 0 or empty.
            Assert.Equal({"LED", "T8 Fluorescent - halophosphate - low frequency ballast", "T8 Fluorescent - triphosphor-coated - high frequency ballast",
                          "T5 Fluorescent - triphosphor-coated - high frequency ballast", "Compact fluorescent"}, Fill(AddressOf PriraRia.basDatabase.PopulateLightTypeCombo))
            Assert.DoesNotContain("Demand control based on occupancy density", Fill(Sub(c) PriraRia.basDatabase.PopulateZoneDemandContVentTypeCombo(c, True)))
            Assert.Contains("Demand control based on occupancy density", Fill(Sub(c) PriraRia.basDatabase.PopulateZoneDemandContVentTypeCombo(c, False)))
            For Each oPopulate As Action(Of System.Windows.Forms.ComboBox) In New Action(Of System.Windows.Forms.ComboBox)() {
                    AddressOf PriraRia.basDatabase.PopulateOccupancySensingTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateTimeSwitchingTypeCombo, AddressOf PriraRia.basDatabase.PopulateZoneDemandContVentFlowRegTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateMechExchangeTypeCombo}
                Assert.NotEmpty(Fill(oPopulate))
            Next
        End Sub))
    End Sub

    ''' <summary>
    ''' Each construction and glazing list leads to values, library and inference alike.
    ''' </summary>
    <Fact>
    Public Sub ConstructionAndGlazingListsLeadToTheirValues()
        Assert.Equal(0, MessageBoxesShown(Sub()
            Dim fU, fCM1, fCM2, fSolar, fLight As Single
            Dim bMetal As Boolean
            For Each eVariant As PriraRia.clsConstruction.eConstructionVariant In [Enum].GetValues(GetType(PriraRia.clsConstruction.eConstructionVariant))
                Dim sCategory As String = Fill(Sub(c) PriraRia.basDatabase.PopulateCategoryComboBox(c, eVariant))(0)
                Dim sLibrary As String = Fill(Sub(c) PriraRia.basDatabase.PopulateLibraryComboBox(c, eVariant, sCategory))(0)
                fU = 0
                PriraRia.basDatabase.GetConstructionValuesLibrary(eVariant, sCategory, sLibrary, fU, fCM1, fCM2, bMetal)
                Assert.True(fU > 0, sLibrary)
                Assert.True(PriraRia.basDatabase.Construction_Library_IsLibraryStillDefined(eVariant, sCategory, sLibrary))

                Dim sSector As String = Fill(Sub(c) PriraRia.basDatabase.PopulateSectorComboBox(c, eVariant))(0)
                Dim sDate As String = Fill(Sub(c) PriraRia.basDatabase.PopulateConstructionTypeDateComboBox(c, eVariant, sSector))(0)
                Dim sType As String = Fill(Sub(c) PriraRia.basDatabase.PopulateConstructionTypeComboBox(c, eVariant, sSector, sDate))(0)
                fU = 0
                PriraRia.basDatabase.GetConstructionValuesInference(eVariant, sSector, sType, sDate, fU, fCM1, fCM2, bMetal)
                Assert.True(fU > 0, sType)
                Assert.True(PriraRia.basDatabase.Construction_Inference_IsConstructionTypeStillDefined(eVariant, sSector, sDate, sType))
            Next
            PriraRia.basDatabase.GetConstructionValuesLibrary(PriraRia.clsConstruction.eConstructionVariant.Wall, "Framed", "Steel frame with insulated metal cladding", fU, fCM1, fCM2, bMetal)
            Assert.Equal(0.35F, fU)
            Assert.True(bMetal)

            Dim sGlazing As String = Fill(AddressOf PriraRia.basDatabase.PopulateGlazingComboBox)(0)
            Dim sMaterial As String = Fill(AddressOf PriraRia.basDatabase.PopulateFrameMaterialComboBox)(0)
            Dim sFrame As String = Fill(Sub(c) PriraRia.basDatabase.PopulateFrameComboBox(c, sMaterial))(0)
            fU = 0
            PriraRia.basDatabase.GetGlazingValuesLibrary(sGlazing, sMaterial, sFrame, fU, fSolar, fLight)
            Assert.True(fU > 0 AndAlso fSolar > 0 AndAlso fLight > 0)
            Dim sGlazingDate As String = Fill(AddressOf PriraRia.basDatabase.PopulateDateComboBox)(0)
            Dim sPanes As String = Fill(Sub(c) PriraRia.basDatabase.PopulatePanesComboBox(c, sGlazingDate))(0)
            Dim sCoating As String = Fill(Sub(c) PriraRia.basDatabase.PopulateCoatingComboBox(c, sGlazingDate, sPanes))(0)
            Dim sFrameMaterial As String = Fill(Sub(c) PriraRia.basDatabase.PopulateMaterialComboBox(c, sGlazingDate))(0)
            fU = 0
            PriraRia.basDatabase.GetGlazingValuesInference(sGlazingDate, sPanes, sCoating, sFrameMaterial, fU, fSolar, fLight)
            Assert.True(fU > 0 AndAlso fSolar > 0 AndAlso fLight > 0)
            Assert.True(PriraRia.basDatabase.GlassType_Inference_IsCoatingStillDefined(sGlazingDate, sPanes, sCoating))
            For Each oPopulate As Action(Of System.Windows.Forms.ComboBox) In New Action(Of System.Windows.Forms.ComboBox)() {
                    AddressOf PriraRia.basDatabase.PopulateDoorTypeComboBox,
                    AddressOf PriraRia.basDatabase.PopulateShadingColourComboBox, AddressOf PriraRia.basDatabase.PopulateShadingPositionComboBox,
                    AddressOf PriraRia.basDatabase.PopulateShadingTransluencyComboBox}
                Assert.NotEmpty(Fill(oPopulate))
            Next
        End Sub))
    End Sub

    ''' <summary>
    ''' Every HVAC system type the program offers has its ID, heat sources, fuels and
    ''' defaults; cooling systems their chillers, ECAs and efficiencies.
    ''' </summary>
    <Fact>
    Public Sub HVACListsAndDefaultsAnswerForEveryOfferedSystemType()
        Assert.Equal(0, MessageBoxesShown(Sub()
            Dim lTypes As String() = Fill(AddressOf PriraRia.basDatabase.PopulateHVACTypeCombo)
            Assert.Equal(26, lTypes.Length)
            Assert.Equal("Central heating using water: radiators --- Heating", lTypes(0))
            For Each sItem As String In lTypes
                Dim bCooling As Boolean
                Dim sType As String = PriraRia.basDatabase.StripHVACTypeText(sItem, bCooling)
                Dim iID As Integer = PriraRia.basDatabase.GetHVACTypeID(sType)
                Assert.Equal(sType, PriraRia.clsHVACType.GetHVACTypeName(CType(iID, PriraRia.clsHVACType.eHVACTypeID)))
                Assert.Equal(iID, PriraRia.basDatabase.GetHVACSystemTypeID(sType))
                For Each sHeatSource As String In Fill(Sub(c) PriraRia.basDatabase.PopulateHVACHeatSourceCombo(c, sType))
                    Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateHVACFuelTypeCombo(c, sHeatSource)))
                    Assert.True(PriraRia.basDatabase.GetDefaultHeatingSEValueFromDatabase(sType, sHeatSource) > 0, sType & " / " & sHeatSource)
                Next
                If bCooling AndAlso iID <> PriraRia.clsHVACType.eHVACTypeID.Split_or_multi_split_system AndAlso
                   iID <> PriraRia.clsHVACType.eHVACTypeID.Single_room_cooling_system Then
                    Dim lChillers As ArrayList = Nothing
                    PriraRia.basDatabase.GetHVACPackChillerTypes(sType, lChillers)
                    Dim lKW As ArrayList = Nothing
                    PriraRia.basDatabase.GetHVACPackChillerkWList(lChillers(0), lKW)
                    Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateCoolingECAListCombo(c, sType, lChillers(0), lKW(0))))
                    Assert.True(PriraRia.basDatabase.Get_COOL_GEN_SEER_Default_From_Database(sType, True, True, True, lChillers(0), lKW(0), "Not in the ECA list") > 0, sType)
                ElseIf bCooling Then
                    Assert.True(PriraRia.basDatabase.Get_COOL_GEN_SEER_Default_From_Database(sType) > 0, sType)
                End If
            Next

            Assert.True(PriraRia.basDatabase.IsCHPAvailableForHVACType("Central heating using water: radiators"))
            Assert.False(PriraRia.basDatabase.IsCHPAvailableForHVACType("Split or multi-split system"))
            Dim lRecovery As ArrayList = Nothing
            PriraRia.basDatabase.GetHVACHeatRecoveryTypes("Fan coil systems", True, lRecovery)
            Assert.Equal(7, lRecovery.Count)
            Assert.Equal("No heat recovery", lRecovery(0))
            Dim lECAs As ArrayList = Nothing
            PriraRia.basDatabase.GetHeatingECAList("Central heating using water: radiators", "LTHW boiler", lECAs)
            Assert.Contains("ECA list (after 2004)", lECAs.Cast(Of String))
            Dim lFuels As ArrayList = Nothing
            PriraRia.basDatabase.GetHVACCoolingFuelTypeList("Water cooled chiller", lFuels)
            Assert.Contains("Natural Gas", lFuels.Cast(Of String))
            Dim fSEER As Single = PriraRia.basDatabase.Get_COOL_GEN_SEER_Default_From_Database("Fan coil systems")
            Assert.Equal(CSng(Math.Round(fSEER / 0.8, 2)), PriraRia.basDatabase.Get_COOL_GEN_EER_Default_From_Database("Fan coil systems"))
            Assert.True(PriraRia.basDatabase.GetCoolingAuxEnergyCorrectionFromDatabase("Fan coil systems") > 0)
            Assert.Equal(PriraRia.basConst.eHVACVariableSpeedPumpAllowedType.NONE_LTHW,
                         PriraRia.basDatabase.GetHVACVariableSpeedPumpsAllowedType("Central heating using water: radiators"))
            Assert.True(PriraRia.basDatabase.IsRadiantAvailable("Flued radiant heater"))
            Assert.Equal(0.55F, PriraRia.basDatabase.GetDefaultRadiantEfficiencyValueFromDatabase("Flued radiant heater", "Not in the ECA list"))
            Assert.Equal(0.1F, PriraRia.basDatabase.GetDuctworkLeakageValue("Tested but not achieving Class A"))
            Assert.Equal(0.06F, PriraRia.basDatabase.GetAHULeakageValue("Class Worse than L3"))
            Assert.True(PriraRia.basDatabase.GetHVACSettingValue("Fan coil systems", "tHSSeff") > 0)
            Assert.True(PriraRia.basDatabase.IsHVACMixedModeAllowed("Fan coil systems"))
            Dim bGeneral, bSEER, bEER As Boolean
            Assert.Equal("Fan coil systems --- Heating and Cooling", PriraRia.basDatabase.GetHVACTypeFromDatabase("Fan coil systems", bGeneral, bSEER, bEER))
            Assert.True(bGeneral AndAlso bSEER AndAlso bEER)
            Assert.NotEqual("", PriraRia.basDatabase.Get_HVAC_Notes_HVAC_vent_text("Fan coil systems"))
            For Each oPopulate As Action(Of System.Windows.Forms.ComboBox) In New Action(Of System.Windows.Forms.ComboBox)() {
                    AddressOf PriraRia.basDatabase.PopulateDuctworkCombo,
                    AddressOf PriraRia.basDatabase.PopulateAHUCombo, AddressOf PriraRia.basDatabase.PopulateHVACVariableSpeedPumpTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateHVACBivalentHeatSourceCombo, AddressOf PriraRia.basDatabase.PopulateHVACBivalentFuelTypeCombo}
                Assert.NotEmpty(Fill(oPopulate))
            Next
        End Sub))
    End Sub

    ''' <summary>
    ''' Hot water, solar, renewables, CHP, transpired collectors and recommendations.
    ''' </summary>
    <Fact>
    Public Sub HotWaterRenewablesAndRecommendationsComeFromTheDatabase()
        Assert.Equal(0, MessageBoxesShown(Sub()
            For Each sGenerator As String In Fill(AddressOf PriraRia.basDatabase.PopulateHeatGenTypeDatabase)
                Assert.NotEmpty(Fill(Sub(c) PriraRia.basDatabase.PopulateDHWFuelTypeDatabase(c, sGenerator)))
                Assert.True(PriraRia.basDatabase.GetDefaultDHWEfficiency(sGenerator, False) > 0, sGenerator)
            Next
            Assert.True(PriraRia.basDatabase.Is1998AvailableDatabase("Dedicated hot water boiler"))
            Assert.Equal(0.7F, PriraRia.basDatabase.GetDefaultDHWEfficiency("Dedicated hot water boiler", True))
            Assert.Equal(40.0F, PriraRia.basDatabase.GetSolarCollectorDesignAirFlowValue("Standard operation"))
            For Each oPopulate As Action(Of System.Windows.Forms.ComboBox) In New Action(Of System.Windows.Forms.ComboBox)() {
                    AddressOf PriraRia.basDatabase.PopulateDHWBivalentHeatGeneratorTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateDHWBivalentFuelTypeCombo, AddressOf PriraRia.basDatabase.PopulateComboDHW_SES_InsulationType,
                    AddressOf PriraRia.basDatabase.PopulateComboSESCollectorType, AddressOf PriraRia.basDatabase.PopulateComboSESPreHeatType,
                    AddressOf PriraRia.basDatabase.PopulateComboSES_CircSystem, AddressOf PriraRia.basDatabase.PopulateSESOrientation,
                    AddressOf PriraRia.basDatabase.PopulateSESInclination, AddressOf PriraRia.basDatabase.PopulatePVSWattPeakTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulatePVSOvershading, AddressOf PriraRia.basDatabase.PopulatePVSVentilationStrategy,
                    AddressOf PriraRia.basDatabase.PopulateWindGenTerrainTypeCombo, AddressOf PriraRia.basDatabase.PopulateCHPFuelTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateTSCTypeCombo, AddressOf PriraRia.basDatabase.PopulateTSCCollectorTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateTSCAbsorptivityCombo, AddressOf PriraRia.basDatabase.PopulateTSCControlTypeCombo,
                    AddressOf PriraRia.basDatabase.PopulateTSCOperation}
                Assert.NotEmpty(Fill(oPopulate))
            Next

            Dim oCategories As New PriraRia.clsRecCategories
            PriraRia.basDatabase.PopulateRecCategories(oCategories)
            Assert.Equal(5, oCategories.RecCategories.Count)
            Dim oRecommendations As New PriraRia.clsRecommendations
            PriraRia.basDatabase.PopulateRecommendationsDefault(oRecommendations)
            ' The assessor's own (USER) and other sources' recommendations are not defaults.
            Assert.Equal({"EPC-E1", "EPC-H1", "EPC-L1", "EPC-W1"},
                         oRecommendations.Recommendations.Cast(Of PriraRia.clsRecommendation).Select(Function(r) r.Code_SBEMString).ToArray())
        End Sub))
    End Sub

    ''' <summary>
    ''' A query that fails is reported by GetData, with the query, and thrown on to its caller,
    ''' which reports it again; the combo stays empty.
    ''' </summary>
    <Fact>
    Public Sub AFailingQueryIsReportedAndRethrown()
        Dim oCombo As New System.Windows.Forms.ComboBox
        Assert.Equal(2, MessageBoxesShown(Sub() PriraRia.basDatabase.PopulateFrameComboBox(oCombo, "Wood'")))
        Assert.Empty(oCombo.Items)
        Dim sLog As String = IO.File.ReadAllText(PriraRia.basGlobal.ERROR_LOG_FILE_AND_FOLDER)
        Assert.Contains("Error Getting Data. Query is:" & ControlChars.NewLine & "SELECT DISTINCT Frame FROM [AllFrames] WHERE Material = 'Wood''", sLog)
        Assert.Contains("Error populating Frame Combo Box.", sLog)
    End Sub

End Class
