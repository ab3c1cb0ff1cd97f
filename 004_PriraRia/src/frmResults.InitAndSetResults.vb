' Clears the form's stored results, then turns the SBEM, EPC and BER result collections passed to
' SetResults into the results form's tabs, grids, charts and button states. SetResults rebuilds
' the tab list and calls InitResults so every shared m_ field starts at its unset marker. It then
' asks Get_Files_Available which result sets exist, runs the matching parse routines to fill those
' fields, and only afterwards calls the Populate routines and chart builders that read them. It
' finishes with the overheating grid, built from each zone's stored risk, and with button states
' and captions chosen by analysis type; any exception is reported and the form hidden.
Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets every cached result so a new SetResults call shows nothing left from an earlier run.
    ''' Most numeric results use -1 and bands and text use "" as their unset markers, while the
    ''' consumption tables and the kgCO2 per m² total go back to 0.
    ''' </summary>
    Public Sub InitResults()
        Dim i, j As Integer

        ' LBound and UBound keep each loop correct whatever bounds the arrays were declared with.
        For i = LBound(m_EnergyConsumptionByEndUsesTitles) To UBound(m_EnergyConsumptionByEndUsesTitles)
            m_EnergyConsumptionByEndUsesTitles(i) = ""
        Next

        ' Dimension 1 and dimension 2 bounds are read separately, so every cell of the
        ' two-dimensional table is cleared.
        For i = LBound(m_EnergyConsumptionByEndUses, 1) To UBound(m_EnergyConsumptionByEndUses, 1)
            For j = LBound(m_EnergyConsumptionByEndUses, 2) To UBound(m_EnergyConsumptionByEndUses, 2)
                m_EnergyConsumptionByEndUses(i, j) = 0
            Next
        Next

        For i = LBound(m_EnergyConsumptionByFuelTypeTitles) To UBound(m_EnergyConsumptionByFuelTypeTitles)
            m_EnergyConsumptionByFuelTypeTitles(i) = ""
        Next

        For i = LBound(m_EnergyConsumptionByFuelType, 1) To UBound(m_EnergyConsumptionByFuelType, 1)
            For j = LBound(m_EnergyConsumptionByFuelType, 2) To UBound(m_EnergyConsumptionByFuelType, 2)
                m_EnergyConsumptionByFuelType(i, j) = 0.0#
            Next
        Next

        ' Actual-building figures; -1 stays in place for any value that no parse fills, for
        ' example when the actual CSV is not available.
        m_AssetHeating = -1
        m_AssetCooling = -1
        m_AssetAuxEnergy = -1
        m_AssetLighting = -1
        m_AssetDHW = -1
        m_AssetTotal = -1
        m_PepsReportCase = ePEPSReportSBEMVersion.UNDEFINED
        m_AssetEquip = -1
        m_AssetTotalPlusEquip = -1
        m_AssetDispCHP = -1
        m_AssetTotalPlusDispCHP = -1


        ' Notional, reference and typical building counterparts follow the same -1 and UNDEFINED
        ' pattern as the actual figures above.
        m_AssetHeatingNotional = -1
        m_AssetCoolingNotional = -1
        m_AssetAuxEnergyNotional = -1
        m_AssetLightingNotional = -1
        m_AssetDHWNotional = -1
        m_AssetTotalNotional = -1
        m_PepsReportCaseNotional = ePEPSReportSBEMVersion.UNDEFINED
        m_AssetEquipNotional = -1
        m_AssetTotalPlusEquipNotional = -1
        m_AssetDispCHPNotional = -1
        m_AssetTotalPlusDispCHPNotional = -1


        m_AssetHeatingReference = -1
        m_AssetCoolingReference = -1
        m_AssetAuxEnergyReference = -1
        m_AssetLightingReference = -1
        m_AssetDHWReference = -1
        m_AssetTotalReference = -1
        m_PepsReportCaseReference = ePEPSReportSBEMVersion.UNDEFINED
        m_AssetEquipReference = -1
        m_AssetTotalPlusEquipReference = -1
        m_AssetDispCHPReference = -1
        m_AssetTotalPlusDispCHPReference = -1

        m_AssetHeatingTypical = -1
        m_AssetCoolingTypical = -1
        m_AssetAuxEnergyTypical = -1
        m_AssetLightingTypical = -1
        m_AssetDHWTypical = -1
        m_AssetTotalTypical = -1
        m_PepsReportCaseNotional = ePEPSReportSBEMVersion.UNDEFINED
        m_AssetEquipTypical = -1
        m_AssetTotalPlusEquipTypical = -1
        m_AssetDispCHPTypical = -1
        m_AssetTotalPlusDispCHPTypical = -1

        m_TotalKGofCO2Perm2 = 0.0#


        ' Default only; SetResults replaces it with GetResultScreenMode for the chosen analysis
        ' type.
        m_RESULT_SCREEN_MODE = eRESULT_SCREEN_MODE.BUILDING_REGULATION

        m_NOTIONAL = -1
        m_TER = -1
        m_TER_BAND = ""

        m_TYPICAL = -1
        m_TYPICAL_BAND = ""
        m_BER = -1
        m_BER_BAND = ""
        m_S_BER_COMP_E_W = -1
        m_S_BER_COMP_E_W_BAND = ""
        m_SER = -1
        m_SER_BAND = ""
        m_BER_IMPROVED = -1
        m_BER_IMPROVED_BAND = ""
        m_EPC_RATING = -1
        m_IF = -1
        m_LZC = -1

        m_RESULT = ""

        ' Compliance starts as failed, so if the actual CSV is missing and no parse runs, the
        ' default compliance grid shows FAIL.
        m_PASS = False

        ' Republic of Ireland
        m_Ireland_Jersey_CO2_Actual = -1
        m_Ireland_Jersey_CO2_Reference = -1
        m_Ireland_Jersey_CO2_Target = -1
        m_Ireland_Jersey_CO2_CPC = -1
        ' Unlike m_PASS, the Ireland and Jersey pass flags start as True and stay so unless a
        ' parse changes them.
        m_Ireland_Jersey_CO2_Pass = True
        m_Ireland_Jersey_CO2_Notional = -1
        m_Ireland_Jersey_CO2_Rating = -1

        m_Ireland_Jersey_Primary_Energy_Actual = -1
        m_Ireland_Jersey_Primary_Energy_Reference = -1
        m_Ireland_Jersey_Primary_Energy_EPC = -1
        m_Ireland_Jersey_Primary_Energy_Target = -1
        m_Ireland_Jersey_Primary_Energy_Pass = True
        m_Ireland_Jersey_Primary_Energy_Notional = -1
        m_Ireland_Jersey_Primary_Energy_Rating = ""

        m_S_BER_COMP_E_W = -1
        m_S_BER_COMP_E_W_BAND = ""

        ' Wales
        m_Wales_PEC_Actual = -1
        ' Wales primary energy values start unset, and their pass flag starts False like m_PASS.
        m_Wales_PEC_Notional = -1
        m_Wales_PEC_IF = -1
        m_Wales_PEC_RB = -1
        m_Wales_PEC_RED = -1
        m_Wales_PEC_TPEC = -1
        m_Wales_PEC_Result = ""
        m_Wales_PEC_PASS = False
    End Sub

    ''' <summary>
    ''' Hands the analysis type and the EPC, TER, typical and SER values with their bands to the
    ''' rating control. Call it only after the EPC parse has filled these fields; otherwise the
    ''' control receives the -1 and "" markers set by InitResults.
    ''' </summary>
    Public Sub InitGraphicalAssettRating(ByRef pctlGraphicalAssettRating As ctlGraphicalAssettRating)
        pctlGraphicalAssettRating.InitValues(m_TypeOfAnalysis, m_EPC_RATING, m_EPC_RATING_BAND, m_TER, m_TER_BAND, m_TYPICAL, m_TYPICAL_BAND, m_SER, m_SER_BAND)
    End Sub

        ''' <summary>
        ''' pTypeOfAnalysis picks every region-specific branch below. bAddSBEMSettings marks results
        ''' of the current calculation rather than historic ones.
        ''' pEPCAdditionalChecksOfBuildingRegulations decides the compliance buttons for EPC
        ''' analyses. bCreateHTMLDataReflectionReports decides the data reflection buttons.
        ''' </summary>
        Public Sub SetResults(ByVal pTypeOfAnalysis As String, ByVal pEPCAdditionalChecksOfBuildingRegulations As Boolean, ByVal pDateCreated As Date, ByVal pCol_Results_SBEM_SIM As Collection, ByVal pCol_Results_SBEM_CSV_NOTIONAL As Collection, ByVal pCol_Results_SBEM_CSV_ACTUAL As Collection, ByVal pCol_Results_SBEM_CSV_REFERENCE As Collection, ByVal pCol_Results_SBEM_CSV_TYPICAL As Collection, ByVal pCol_Results_EPC_CSV As Collection, ByVal pCol_Results_BER_CSV As Collection, ByVal sDescription As String, ByVal bAddSBEMSettings As Boolean, ByVal bCreateHTMLDataReflectionReports As Boolean)
            Dim bCSV_SBEM_CALC_RESULTS_Notional_available, bCSV_SBEM_CALC_RESULTS_Actual_available, bCSV_SBEM_CALC_RESULTS_Reference_available, bCSV_SBEM_CALC_RESULTS_Typical_available As Boolean
            Dim bXML_BER_available, bXML_EPC_available, bXML_SBEM_SIM_available As Boolean

            ' initialisation
            Me.tabctrlResults.TabPages.Clear()
            ' The tab list is rebuilt on each call, so tabs removed or added by an earlier call
            ' are back to a known set before the type-specific removals and additions below.
            Me.tabctrlResults.TabPages.Add(Me.tabcompliance)
            Me.tabctrlResults.TabPages.Add(Me.tabEnergyConsumptionbyEndUses)
            Me.tabctrlResults.TabPages.Add(Me.tabMonthlyEnergyConsumptionbyEndUses)
            Me.tabctrlResults.TabPages.Add(Me.tabMonthlyEnergyConsumptionbyFuelType)
            Me.tabctrlResults.TabPages.Add(Me.tabAssetRating)
            Me.tabctrlResults.TabPages.Add(Me.tabPageGraphicalAssettRating)
            Me.tabctrlResults.TabPages.Add(Me.TabPageOverheatingRisk)

        ' Kept in a field because SetButtonsEnabledState reads it at the end to enable the data
        ' reflection buttons.
        m_CreateHTMLDataReflectionReports = bCreateHTMLDataReflectionReports


        ' Must run before any parse, because the parses write into the very fields this resets.
        Call InitResults()

        lblRule.Text = pTypeOfAnalysis

        Try
            ' get info on available SBEM result files
            Call Get_Files_Available(pTypeOfAnalysis, _
                                     bXML_SBEM_SIM_available, _
                                     bCSV_SBEM_CALC_RESULTS_Actual_available, _
                                     bCSV_SBEM_CALC_RESULTS_Notional_available, _
                                     bCSV_SBEM_CALC_RESULTS_Reference_available, _
                                     bCSV_SBEM_CALC_RESULTS_Typical_available, _
                                     bXML_EPC_available, _
                                     bXML_BER_available)

            ' Stored only after Get_Files_Available returns; the parse and populate routines below
            ' read m_TypeOfAnalysis, not the parameter.
            m_TypeOfAnalysis = pTypeOfAnalysis
            m_RESULT_SCREEN_MODE = GetResultScreenMode(m_TypeOfAnalysis)

            m_DateCreated = pDateCreated

            ' Compliance figures come only from the actual-building CSV. Ireland and Jersey have
            ' their own parsers, and every other type uses the general one.
            If bCSV_SBEM_CALC_RESULTS_Actual_available Then
                'parse compliance
                If IsCalculationForIreland(m_TypeOfAnalysis) Then
                    ParseComplianceResults_Ireland(pCol_Results_SBEM_CSV_ACTUAL)
                ElseIf IsCalculationForJersey(m_TypeOfAnalysis) Then
                    ParseComplianceResults_Jersey(pCol_Results_SBEM_CSV_ACTUAL)
                Else
                    ParseComplianceResults(pCol_Results_SBEM_CSV_ACTUAL)
                End If

            End If

            ' Each of the four building variants is parsed only when its own CSV exists; a missing
            ' variant keeps its -1 values from InitResults.
            If bCSV_SBEM_CALC_RESULTS_Actual_available Then
                'parse asset rating ACTUAL
                Call ParseAssetRatingResults(pCol_Results_SBEM_CSV_ACTUAL, eParseAssetMode.ACTUAL)
            End If

            If bCSV_SBEM_CALC_RESULTS_Notional_available Then
                'parse asset rating NOTIONAL
                Call ParseAssetRatingResults(pCol_Results_SBEM_CSV_NOTIONAL, eParseAssetMode.NOTIONAL)
            End If

            If bCSV_SBEM_CALC_RESULTS_Reference_available Then
                'parse asset rating REFERENCE
                Call ParseAssetRatingResults(pCol_Results_SBEM_CSV_REFERENCE, eParseAssetMode.REFERENCE)
            End If

            If bCSV_SBEM_CALC_RESULTS_Typical_available Then
                'parse asset rating TYPICAL
                Call ParseAssetRatingResults(pCol_Results_SBEM_CSV_TYPICAL, eParseAssetMode.TYPICAL)
            End If

            ' BERDev-138
            ' No asset ratings for Jersey Part 11 yet
            If m_TypeOfAnalysis = "Building Bye-laws Jersey Part 11" Then
                ' Jersey Part 11 has no asset ratings, so these four tabs are dropped. The tab
                ' removals themselves do not stop the data being parsed and populated later.
                Me.tabctrlResults.TabPages.Remove(Me.tabEnergyConsumptionbyEndUses)
                Me.tabctrlResults.TabPages.Remove(Me.tabMonthlyEnergyConsumptionbyEndUses)
                Me.tabctrlResults.TabPages.Remove(Me.tabMonthlyEnergyConsumptionbyFuelType)
                Me.tabctrlResults.TabPages.Remove(Me.tabAssetRating)
            End If

            'remove tabpage IrelandAssetRating (needed only for Republic of Ireland)
            Me.tabctrlResults.TabPages.Remove(Me.tabPageGraphicalAssettRating)

            ' The graphical rating tab has just been removed for every type. It comes back only in
            ' the England, Northern Ireland and Wales EPC cases, after the control has been filled
            ' and initialised.
            If bXML_EPC_available Then
                ' BRUZ-153
                Select Case m_TypeOfAnalysis
                    ' Building regulation types match here only so that they do nothing at this
                    ' step.
                    Case "England Building Regulations Part L 2013", _
                        "Wales Building Regulations Part L 2014", "England and Wales Building Regulations Part L", _
                        "Northern Ireland Building Regulations Part F 2012", "Northern Ireland Building Regulations Part F", "Scottish Building Regulations 2010", "Scottish Building Regulations"
                        ' handled in PopulateCompliance
                    Case "EPC England"
                        Call Parse_EPC_England_Wales_Northern_Ireland(pCol_Results_EPC_CSV, Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Call InitGraphicalAssettRating(Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Me.tabctrlResults.TabPages.Add(Me.tabPageGraphicalAssettRating)
                    Case "EPC Northern Ireland"
                        Call Parse_EPC_England_Wales_Northern_Ireland(pCol_Results_EPC_CSV, Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Call InitGraphicalAssettRating(Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Me.tabctrlResults.TabPages.Add(Me.tabPageGraphicalAssettRating)
                    Case "EPC Wales"
                        Call Parse_EPC_England_Wales_Northern_Ireland(pCol_Results_EPC_CSV, Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Call InitGraphicalAssettRating(Me.ctlGraphicalAssettRating) ' BRUZ-153
                        Me.tabctrlResults.TabPages.Add(Me.tabPageGraphicalAssettRating)
                    Case "EPC Scotland"
                        ' Scotland parses its EPC results but does not get the graphical rating
                        ' tab.
                        Call Parse_EPC_Scotland(pCol_Results_EPC_CSV)
                End Select
            End If

            ' BER results are read only for the Ireland Building Energy Rating type; every other
            ' type ignores pCol_Results_BER_CSV at this point.
            If bXML_BER_available Then
                Select Case m_TypeOfAnalysis
                    Case "Republic of Ireland: Building Energy Rating"
                        Call Parse_EPC_Ireland(pCol_Results_BER_CSV)
                End Select
            End If

            'Compliance
            'Energy Performance
            If Not IsEPC(pTypeOfAnalysis) Then
                ' The same tab is captioned and filled as Compliance for building regulation
                ' analyses, and as Energy Performance for EPC analyses.
                tabcompliance.Text = "Compliance"
                Call PopulateCompliance()
            Else
                tabcompliance.Text = "Energy Performance"
                Call PopulateEPC()
            End If


            'Asset Rating
            Call PopulateAssetRating()

            ' End-use consumption is parsed only when the SIM result exists, whereas the fuel-type
            ' parse below runs whether or not it was found.
            If bXML_SBEM_SIM_available Then
                'parse EnergyConsumptionByEndUses
                'Monthly Energy Consumption by End Uses
                Call ParseEnergyConsumptionByEndUses(pCol_Results_SBEM_SIM)
            End If

            ' The settings, recommendations and DHW results are added only for results of the
            ' current calculation.
            If bAddSBEMSettings Then
                Call AddSBEMSettings(sDescription)

                If IsEPC(pTypeOfAnalysis) Then
                    If Not IsCalculationForIreland(pTypeOfAnalysis) Then
                        ' EPC recommendations come from the EPC CSV, except for Ireland, which
                        ' reads them from the BER CSV.
                        Recommendations.Read_EPCgen_Result_Recommendations(pCol_Results_EPC_CSV)
                    Else
                        Recommendations.Read_EPCgen_Result_Recommendations(pCol_Results_BER_CSV)
                    End If

                End If

                Call DHW_ParseResultFile_SBEM_CALC_RESULTS()

            End If

            Call ParseEnergyConsumptionByFuelType(pCol_Results_SBEM_SIM)


            'Energy Consumption By Fuel Type
            Call PopulateMonthlyEnergyConsumptionByEndUsesChart()
            ' The charts are built after both consumption parses, because they read the tables
            ' those parses fill.
            Call PopulateEnergyConsumptionByEndUsesChart()
            Call PopulateMonthlyEnergyConsumptionByFuelTypeChart()


            Me.tabctrlResults.Visible = True

            'BEGIN initialisation

            Call InitialiseResultsGrid()
            ' The grid is initialised before it is populated, in that order.
            Call PopulateResultsGrid()

            ' Risk of overheating ****************
            Call RiskOfOverheating_SetHeadline(bAddSBEMSettings)
            ' Every zone is first reset to "not calculated yet", so any zone that the result file
            ' does not cover keeps that status in the grid.
            If RiskOfOverheating_IsResultFileExisting() Then
                'clear current results
                RiskOfOverheating_ResetAllZonesNotCalculatedYet()
                ' parse results
                Call RiskOfOverheating_ParseResultFile()
                ' show results
                Call RiskOfOverheating_PopulateGridResult(Me.flexOverheating)
                Me.lblOverheatingRiskNoResult.Visible = False
                Me.flexOverheating.Visible = True
            Else
                Me.lblOverheatingRiskNoResult.Visible = True
                Me.flexOverheating.Visible = False
            End If

            ' ****************

            SetButtonsEnabledState(pTypeOfAnalysis, pEPCAdditionalChecksOfBuildingRegulations) ' BRUZ-153

            ' The first tab is selected after all additions and removals, so the form always opens
            ' on Compliance or Energy Performance.
            Me.tabctrlResults.SelectedTab = Me.tabcompliance

            ' Ireland gets BER captions for the three certificate buttons, and every other region
            ' gets EPC captions.
            If Not IsCalculationForIreland(m_TypeOfAnalysis) Then
                btnEPC.Text = "Energy &Performance Certificate"
                btnEPC_REC.Text = "EPC &Recommendations Report"
                btnEPC_SREC.Text = "EPC Sec&ondary Recommendations Report"
            Else
                btnEPC.Text = "BER Building &Energy Rating"
                btnEPC_REC.Text = "BER Advisory Report"
                btnEPC_SREC.Text = "BER Supplementary Advisory Report"
            End If

        Catch ex As Exception

            ' Any exception from a parse or populate step is reported once and the form is hidden,
            ' so half-filled tabs are not left on screen.
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            Me.Hide()

        End Try


    End Sub

    ''' <summary>
    ''' With current results the historic note is blanked. With historic results it explains that
    ''' only zones still in the project are listed.
    ''' </summary>
    Private Sub RiskOfOverheating_SetHeadline(ByVal bAddSBEMSettings As Boolean)
        If bAddSBEMSettings Then
            lblOverheatingRiskHeadLine.Text = "Overheating risk (results of current calculation)"
            lblOverheatingRiskHistoric.Text = ""
        Else
            lblOverheatingRiskHeadLine.Text = "Overheating risk (historic results)"
            lblOverheatingRiskHistoric.Text = "The results from the last-performed SBEM calculation are shown below, but only for zones that are in the current project. If zones have been added since the calculation was last run, these will be identified as ""Not calculated yet""."
        End If
    End Sub

    ''' <summary>
    ''' Builds a three-column grid with one fixed header row and one row for each zone of each
    ''' layer, showing the zone's RiskOfOverheating value.
    ''' </summary>
    Private Sub RiskOfOverheating_PopulateGridResult(ByRef pFlex As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim i, iLayer, iZone As Integer
        Dim oRow As C1.Win.C1FlexGrid.Row
        Dim oColumnHeaders() As String
        Dim oCellRangeComments As C1.Win.C1FlexGrid.CellRange
        Dim cellstyle As C1.Win.C1FlexGrid.CellStyle
        Dim oLayer As clsLayer
        Dim oZone As clsZone

        ' Redraw stays off until the end, so the grid is not repainted after every added row.
        pFlex.Redraw = False
        pFlex.ScrollBars = ScrollBars.Vertical

        pFlex.Cols.Count = 3

        ' A row count of zero discards any rows from an earlier fill before the header is added
        ' again.
        pFlex.Rows.Count = 0
        pFlex.Cols.Fixed = 0

        ' Column headers
        ' --------------
        oColumnHeaders = ("LAYER|ZONE|OVERHEATING RISK").Split("|"c)
        ' Naming the columns lets the rows below be filled by name. The split gives exactly three
        ' names, matching the column count of 3.
        For i = 0 To pFlex.Cols.Count - 1
            pFlex.Cols(i).Name = oColumnHeaders(i)
        Next

        ' --------------
        oRow = pFlex.Rows.Add

        ' add row (zone)
        oRow.Item("LAYER") = "LAYER"
        oRow.Item("ZONE") = "ZONE"
        oRow.Item("OVERHEATING RISK") = "OVERHEATING RISK"

        ' Set after the header row exists, so that row stays fixed while zone rows scroll and
        ' sort.
        pFlex.Rows.Fixed = 1

        ' --------------
        For iLayer = 1 To Layers.Count
            ' Layers are indexed from 1 and their zones from 0, and the label uses the layer
            ' index; for example, the second layer's zones all read "Layer 2".
            oLayer = Layers.Item(iLayer)
            For iZone = 0 To oLayer.Zones.Count - 1
                oZone = oLayer.Zones.Item(iZone)

                ' add row (zone)
                oRow = pFlex.Rows.Add

                ' Str puts a leading space before a positive number, which Trim removes, giving
                ' "Layer 2" rather than "Layer  2".
                oRow.Item("LAYER") = "Layer " & Trim(Str(iLayer))
                oRow.Item("ZONE") = oZone.Name
                oRow.Item("OVERHEATING RISK") = oZone.RiskOfOverheating
            Next

        Next


        ' Properties
        pFlex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        pFlex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        pFlex.AllowEditing = False
        pFlex.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
        pFlex.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
        pFlex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
        pFlex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        pFlex.AutoClipboard = False
        pFlex.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
        pFlex.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        pFlex.ExtendLastCol = True
        pFlex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        pFlex.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None


        ' -------------------------
        ' Style
        cellstyle = pFlex.Styles.Add("WordWrap")
        cellstyle.WordWrap = True
        cellstyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

        ' Styling and auto-sizing happen only when at least one zone row exists. With no zones the
        ' grid holds just the header.
        If pFlex.Rows.Count > pFlex.Rows.Fixed Then

            oCellRangeComments = pFlex.GetCellRange(pFlex.Rows.Fixed, 0, pFlex.Rows.Count - 1, pFlex.Cols.Count - 1)
            oCellRangeComments.Style = cellstyle

            ' Sizing runs after the word-wrap style is applied, so the heights take the wrapped
            ' text into account.
            pFlex.AutoSizeCols(0, 0, pFlex.Rows.Count - 1)
            pFlex.AutoSizeRows(0, 0, pFlex.Rows.Count - 1, pFlex.Cols.Count - 1)
        End If


        pFlex.Redraw = True
    End Sub

    ''' <summary>
    ''' Sets the output buttons from the analysis type, the EPC building regulation flag and the
    ''' stored data reflection setting.
    ''' </summary>
    Private Sub SetButtonsEnabledState(ByVal pTypeOfAnalysis As String, ByVal pEPCAddBRCheck As Boolean)

        btnSBEMOutputs.Enabled = True

        btnDataReflectionActualPDF.Enabled = True

        ' BRUZ-153
        btnComplianceDocumentAdditional.Enabled = True

        ' BRUZ-153
        btnDataReflectionActual.Enabled = m_CreateHTMLDataReflectionReports

        btnDataReflectionNotional.Enabled = m_CreateHTMLDataReflectionReports

        ' BRUZ-153
        btnComplianceDocument.Enabled = (Not IsEPC(pTypeOfAnalysis) Or _
                (IsEPC(pTypeOfAnalysis) And pEPCAddBRCheck))
        ' Like the compliance document, the additional document needs a non-EPC analysis or an EPC
        ' with additional building regulation checks. It is also disabled for Jersey, which
        ' overrides the True set at the start of this method.
        btnComplianceDocumentAdditional.Enabled = (Not IsEPC(pTypeOfAnalysis) Or _
                (IsEPC(pTypeOfAnalysis) And pEPCAddBRCheck)) And Not IsCalculationForJersey(m_TypeOfAnalysis)

        btnEPC.Enabled = IsEPC(pTypeOfAnalysis)
        btnEPC_REC.Enabled = IsEPC(pTypeOfAnalysis)
        ' Secondary recommendations are available for every EPC type except EPC Scotland.
        btnEPC_SREC.Enabled = IsEPC(pTypeOfAnalysis) AndAlso pTypeOfAnalysis <> "EPC Scotland"
    End Sub

    ''' <summary>
    ''' Chooses the compliance layout by the exact analysis type string; any type not listed falls
    ''' to the England, Scotland and Northern Ireland grid.
    ''' </summary>
    Private Sub PopulateCompliance()

        Select Case m_TypeOfAnalysis

            Case "Republic of Ireland: Building Regulations Part L"
                PopulateCompliance_Ireland()

            Case "Building Bye-laws Jersey Part 11"
                PopulateCompliance_Jersey()

            Case "Wales Building Regulations Part L 2014"
                PopulateCompliance_Wales()

            Case Else
                ' define default action
                PopulateCompliance_England_Scotland_Northern_Ireland()

        End Select
    End Sub

    ''' <summary>
    ''' Shows the building, notional and target emission rates in column 1 and a single merged PASS
    ''' or FAIL verdict in column 2. Errors are reported without leaving the method's caller.
    ''' </summary>
    Private Sub PopulateCompliance_England_Scotland_Northern_Ireland()
        Try

            Dim row, col As Integer


            'To allow the rows to fill the vertical space available in the grid, thereby giving room for expansion, should the form be maximised.
            Me.GridCurrentResult.Locked = False

            ' Shrinking to one cell first drops the cells from an earlier fill before the grid is
            ' regrown to 4 rows by 3 columns.
            GridCurrentResult.Rows = 1
            GridCurrentResult.Cols = 1

            'add info for Compliance Results


            GridCurrentResult.Rows = 4
            GridCurrentResult.Cols = 3

            ' Change the row heights...
            For row = 1 To 3

                ' The three visible rows share the grid height; for example, a height of 304 gives
                ' each row 100.
                GridCurrentResult.Row(row).Height = (GridCurrentResult.Height - 4) / 3

                For col = 0 To 2
                    GridCurrentResult.Cell(row, col).FontSize = 13
                    GridCurrentResult.Cell(row, col).FontName = "Arial"

                    If col = 0 Then
                        GridCurrentResult.Column(col).Width = 390
                        GridCurrentResult.Cell(row, col).FontBold = True

                    Else

                        GridCurrentResult.Column(col).Width = 190

                    End If
                Next col
            Next row


            Me.GridCurrentResult.Locked = False

            GridCurrentResult.Column(0).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)
            ' Row 0 is hidden, so only rows 1 to 3 take up the grid height.
            GridCurrentResult.Row(0).Visible = False


            GridCurrentResult.Cell(1, 0).Text = "Building Emissions Rate"
            GridCurrentResult.Cell(2, 0).Text = "Notional Emissions Rate"
            GridCurrentResult.Cell(3, 0).Text = "Target Emissions Rate"

            ' The values are joined as text, so an unset value appears as "-1 kgCO2/m²/yr".
            GridCurrentResult.Cell(1, 1).Text = m_BER & " kgCO2/m²/yr"
            GridCurrentResult.Cell(2, 1).Text = m_NOTIONAL & " kgCO2/m²/yr"
            GridCurrentResult.Cell(3, 1).Text = m_TER & " kgCO2/m²/yr"

            ' Column 2 of rows 1 to 3 becomes one cell, so the verdict written to cell (1, 2)
            ' fills the whole column.
            GridCurrentResult.Range(1, 2, 3, 2).Merge()
            GridCurrentResult.Cell(1, 2).Alignment = RESULT_HISTORY_GRID_COL_RESULT
            GridCurrentResult.Cell(1, 2).FontBold = True
            If m_PASS = True Then
                GridCurrentResult.Cell(1, 2).ForeColor = System.Drawing.Color.Green
                GridCurrentResult.Cell(1, 2).Text = "PASS"
            Else
                GridCurrentResult.Cell(1, 2).ForeColor = System.Drawing.Color.Red
                GridCurrentResult.Cell(1, 2).Text = "FAIL"

            End If

            ' Locked again once filled, so the user cannot edit the results.
            Me.GridCurrentResult.Locked = True

        Catch ex As Exception
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


End Class
