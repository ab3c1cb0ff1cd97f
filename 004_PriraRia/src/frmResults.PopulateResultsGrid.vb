' Fills the results summary grid with one row per entry in the shared g_SBEMResultsArrayList, in
' list order. Each entry's RESULT_SCREEN_MODE picks which of its properties reach the row, and
' columns that do not apply to that mode get "-". Row indexes start at 1 and rise by one per
' entry. The grid's row count grows by one before each row is written, so each call adds rows but
' writes from index 1 upward, whatever the grid already held. The method only writes cell text and
' reads nothing back from the grid.
Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads g_SBEMResultsArrayList without changing it. With three entries the loop runs for i =
    ''' 0, 1 and 2, adds three rows and writes rows 1, 2 and 3. An empty list adds no rows and
    ''' writes nothing.
    ''' </summary>
    Private Sub PopulateResultsGrid()

        ' Holds the entry for the current pass. ArrayList items are Object, so the assignment
        ' below converts each one to clsSBEMResult, and an item of another type raises
        ' InvalidCastException at that point.
        Dim pResult As clsSBEMResult
        ' Grid row to write. It always equals i + 1 but is kept as its own counter.
        Dim iThisResultRow As Integer
        ' Zero-based position in g_SBEMResultsArrayList; items are read by index.
        Dim i As Integer

        ' Starting at 1 rather than 0 means this method never writes to row 0 of the grid.
        iThisResultRow = 1
        ' With Count - 1 as the upper bound, the loop body is skipped entirely when the list is
        ' empty.
        For i = 0 To g_SBEMResultsArrayList.Count - 1
            ' A Nothing entry passes this assignment but fails with NullReferenceException at the
            ' Select Case below.
            pResult = g_SBEMResultsArrayList(i)
            ' Every Rows and Cell reference inside this block refers to GridSBEMSummary.
            With GridSBEMSummary
                ' The row is added before any Cell write for it, and also when the mode matches no
                ' Case below. Such an entry leaves a row whose cells keep the grid's defaults.
                .Rows = .Rows + 1

                ' Each Case below writes the same full set of columns: fixed-number columns 1 to 9
                ' and 16, plus the named RESULT_HISTORY_GRID_COL_ constants. A column added to the
                ' grid needs a write in every branch, or for that mode it keeps whatever the grid
                ' holds. There is no Case Else.
                Select Case pResult.RESULT_SCREEN_MODE

                    ' Puts BER, NOTIONAL and TER in columns 4, 5 and 6 and fills the RESULT
                    ' column. Every other measure column gets "-".
                    Case eRESULT_SCREEN_MODE.BUILDING_REGULATION
                        ' Every branch writes "0" into column 1, the creation date string into
                        ' column 2 and the mode text into column 3.
                        .Cell(iThisResultRow, 1).Text = "0"
                        ' DateCreatedAsStringForResultScreen supplies the text directly, so any
                        ' date formatting comes from that property and not from this grid code.
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        ' TEXT_RESULT_SCREEN_MODE turns the mode into the text shown, and every
                        ' branch passes it True.
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        ' Columns are written out of numeric order (6, 5, 7, 8, 4). This has no
                        ' effect, because each write targets its own cell.
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        ' Columns 7 and 8 take TYPICAL and SER only under EPC_ENGLAND,
                        ' EPC_NORTHERN_IRELAND and EPC_WALES; here they are "-".
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        ' Column 9 is filled only under EPC_SCOTLAND.
                        .Cell(iThisResultRow, 9).Text = "-"
                        ' Only BUILDING_REGULATION and BUILDING_REGULATION_WALES show
                        ' pResult.RESULT; every other branch writes "-" here.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = pResult.RESULT
                        ' EPC_RATING stays "-" in all three building-regulation branches and under
                        ' BBLJ and EPC_IRELAND.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "-"
                        ' The primary energy and CO2 columns are filled only by BBLJ,
                        ' BUILDING_REGULATION_IRELAND and EPC_IRELAND.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        ' Column 16 has no named constant. It shows
                        ' Ireland_Jersey_Primary_Energy_Notional under BBLJ and EPC_IRELAND and
                        ' "-" in the other branches.
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"
                        ' The five Wales columns carry values only in the
                        ' BUILDING_REGULATION_WALES branch.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"
                        ' Description is written in every branch.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description


                    ' Fills the same leading columns and RESULT as BUILDING_REGULATION, plus the
                    ' five Wales values that no other mode fills.
                    Case eRESULT_SCREEN_MODE.BUILDING_REGULATION_WALES
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        ' As under BUILDING_REGULATION, this mode shows no TYPICAL or SER.
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = pResult.RESULT
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        ' Wales_PEC_Actual, Wales_PEC_Notional, Wales_PEC_TPEC, Wales_PEC_Result
                        ' and Wales_Criterion1_Result go in as stored. Unlike the Ireland_Jersey
                        ' pass flags, they are not mapped to YES or NO here.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = pResult.Wales_PEC_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = pResult.Wales_PEC_Notional
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = pResult.Wales_PEC_TPEC
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = pResult.Wales_PEC_Result
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = pResult.Wales_Criterion1_Result

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description


                    ' Leaves columns 4 to 9, RESULT and EPC_RATING as "-" and fills the primary
                    ' energy and CO2 figures from the Ireland_Jersey properties.
                    Case eRESULT_SCREEN_MODE.BBLJ
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        ' BER, NOTIONAL and TER are not shown for this mode, so columns 4 to 6 get
                        ' "-".
                        .Cell(iThisResultRow, 6).Text = "-"
                        .Cell(iThisResultRow, 5).Text = "-"
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = "-"
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "-"

                        ' Actual and target are filled, but the reference column is "-" in this
                        ' mode, unlike under BUILDING_REGULATION_IRELAND and EPC_IRELAND.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = pResult.Ireland_Jersey_Primary_Energy_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = pResult.Ireland_Jersey_Primary_Energy_Target
                        ' IIf maps the stored flag to text: 0 gives "NO", and any other value,
                        ' such as 1 or -1, gives "YES".
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = IIf(pResult.Ireland_Jersey_Primary_Energy_PASS <> 0, "YES", "NO")

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = pResult.Ireland_Jersey_CO2_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = pResult.Ireland_Jersey_CO2_Target
                        ' The CO2 flag uses the same mapping, so a stored 0 shows "NO" and a
                        ' stored 1 shows "YES".
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = IIf(pResult.Ireland_Jersey_CO2_PASS <> 0, "YES", "NO")

                        ' The CO2 notional goes into its named column, while the primary energy
                        ' notional goes into column 16 two lines below.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = pResult.Ireland_Jersey_CO2_Notional
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = pResult.Ireland_Jersey_Primary_Energy_Notional
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        ' Description is written before the Wales columns here; the order of the
                        ' writes does not change the row.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        ' The Wales columns are "-" here, as in every branch except
                        ' BUILDING_REGULATION_WALES.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"

                    ' Fills BER, NOTIONAL, TER, TYPICAL and SER into columns 4 to 8 and shows
                    ' EPC_RATING. RESULT is "-".
                    Case eRESULT_SCREEN_MODE.EPC_ENGLAND
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        ' TYPICAL and SER reach columns 7 and 8 only in the EPC_ENGLAND,
                        ' EPC_NORTHERN_IRELAND and EPC_WALES branches.
                        .Cell(iThisResultRow, 7).Text = pResult.TYPICAL
                        .Cell(iThisResultRow, 8).Text = pResult.SER
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        ' EPC_RATING is written as stored, with no mapping.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = pResult.EPC_RATING
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"


                    ' Fills the same columns from the same properties as EPC_ENGLAND, so rows for
                    ' the two modes differ only in their data and in the mode text in column 3.
                    Case eRESULT_SCREEN_MODE.EPC_NORTHERN_IRELAND
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        .Cell(iThisResultRow, 7).Text = pResult.TYPICAL
                        .Cell(iThisResultRow, 8).Text = pResult.SER
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        ' Column 9 stays "-" because BER_IMPROVED is shown only under
                        ' EPC_SCOTLAND.
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = pResult.EPC_RATING
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        ' For this mode every Wales column, criterion 1 included, ends up as "-".
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"


                    ' Works like EPC_ENGLAND, except that columns 7 and 8 are "-" and column 9
                    ' shows BER_IMPROVED.
                    Case eRESULT_SCREEN_MODE.EPC_SCOTLAND
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        ' BER, NOTIONAL and TER are shown here as they are under EPC_ENGLAND.
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        ' A BER_IMPROVED of -1 shows "?", and any other value shows itself, so 35
                        ' shows "35" and 0 shows "0". IIf evaluates both arguments before it
                        ' chooses, and its Object result is converted to the cell text.
                        .Cell(iThisResultRow, 9).Text = IIf(pResult.BER_IMPROVED <> -1, pResult.BER_IMPROVED, "?")
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        ' EPC_RATING appears in every EPC branch except EPC_IRELAND.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = pResult.EPC_RATING
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"
                        ' As in BBLJ, Description is written before the Wales columns; the order
                        ' does not matter.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"

                    ' Fills the same columns from the same properties as EPC_ENGLAND and
                    ' EPC_NORTHERN_IRELAND. Wales PEC values are shown only under
                    ' BUILDING_REGULATION_WALES, not here.
                    Case eRESULT_SCREEN_MODE.EPC_WALES
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        .Cell(iThisResultRow, 6).Text = pResult.TER
                        .Cell(iThisResultRow, 5).Text = pResult.NOTIONAL
                        .Cell(iThisResultRow, 7).Text = pResult.TYPICAL
                        .Cell(iThisResultRow, 8).Text = pResult.SER
                        .Cell(iThisResultRow, 4).Text = pResult.BER
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = pResult.EPC_RATING
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"

                    ' Leaves columns 4 to 9, RESULT and EPC_RATING as "-" and shows actual,
                    ' reference, target and pass for both primary energy and CO2.
                    Case eRESULT_SCREEN_MODE.BUILDING_REGULATION_IRELAND
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        ' As in BBLJ, the fixed-number columns 4 to 9 all get "-".
                        .Cell(iThisResultRow, 6).Text = "-"
                        .Cell(iThisResultRow, 5).Text = "-"
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = "-"
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = pResult.Ireland_Jersey_Primary_Energy_Actual
                        ' Reference values are shown here and under EPC_IRELAND, but not under
                        ' BBLJ.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = pResult.Ireland_Jersey_Primary_Energy_Reference
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = pResult.Ireland_Jersey_Primary_Energy_Target
                        ' The pass flags use the same mapping as BBLJ: 0 gives "NO" and any
                        ' non-zero value gives "YES".
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = IIf(pResult.Ireland_Jersey_Primary_Energy_PASS <> 0, "YES", "NO")

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = pResult.Ireland_Jersey_CO2_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = pResult.Ireland_Jersey_CO2_Reference
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = pResult.Ireland_Jersey_CO2_Target
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = IIf(pResult.Ireland_Jersey_CO2_PASS <> 0, "YES", "NO")

                        ' The notional and rating columns, column 16 included, are "-" in this
                        ' mode.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "-"
                        .Cell(iThisResultRow, 16).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "-"

                        ' Description is placed between the measure columns and the Wales columns,
                        ' as in most branches.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"

                    ' Shows actual, reference, target, notional and rating for both primary energy
                    ' and CO2, but both pass columns are "-".
                    Case eRESULT_SCREEN_MODE.EPC_IRELAND
                        .Cell(iThisResultRow, 1).Text = "0"
                        .Cell(iThisResultRow, 2).Text = pResult.DateCreatedAsStringForResultScreen
                        .Cell(iThisResultRow, 3).Text = TEXT_RESULT_SCREEN_MODE(pResult.RESULT_SCREEN_MODE, True)
                        .Cell(iThisResultRow, 6).Text = "-"
                        .Cell(iThisResultRow, 5).Text = "-"
                        .Cell(iThisResultRow, 7).Text = "-"
                        .Cell(iThisResultRow, 8).Text = "-"
                        .Cell(iThisResultRow, 4).Text = "-"
                        .Cell(iThisResultRow, 9).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_RESULT).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "-"
                        ' All the primary energy and CO2 figures come from the Ireland_Jersey
                        ' properties, the same set that BBLJ and BUILDING_REGULATION_IRELAND draw
                        ' on.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = pResult.Ireland_Jersey_Primary_Energy_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = pResult.Ireland_Jersey_Primary_Energy_Reference
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = pResult.Ireland_Jersey_Primary_Energy_Target
                        ' The pass column is "-" here although the other primary energy figures
                        ' are filled. Only BBLJ and BUILDING_REGULATION_IRELAND show pass flags.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = pResult.Ireland_Jersey_CO2_Actual
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = pResult.Ireland_Jersey_CO2_Reference
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = pResult.Ireland_Jersey_CO2_Target
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "-"
                        ' This is the only branch that fills both rating columns. BBLJ fills the
                        ' notionals too, but not the ratings.
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = pResult.Ireland_Jersey_CO2_Notional
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = pResult.Ireland_Jersey_CO2_Rating
                        ' Column 16 holds the primary energy notional, alongside the named CO2
                        ' notional column.
                        .Cell(iThisResultRow, 16).Text = pResult.Ireland_Jersey_Primary_Energy_Notional
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = pResult.Ireland_Jersey_Primary_Energy_Rating

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = pResult.Description

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "-"
                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "-"

                        .Cell(iThisResultRow, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "-"
                End Select

                ' Advances once per list entry whether or not a Case matched, so the row index
                ' always stays equal to i + 1.
                iThisResultRow = iThisResultRow + 1


            End With

        Next i


    End Sub

End Class
