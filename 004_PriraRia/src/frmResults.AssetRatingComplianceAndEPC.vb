' Fills the results form's grids with building energy and emissions figures that are already held
' in the form's m_ fields, so those fields must be computed before any of these routines run.
' PopulateAssetRating_Compliance positions and sizes a four-column notional/actual/difference
' energy grid, then a CO2 comparison grid placed directly below it. PopulateEPC picks one of three
' builders from the m_TypeOfAnalysis string. Each builder rebuilds the shared GridCurrentResult
' from its own layout, so the builder that ran last decides what that grid looks like. Every
' routine unlocks its grid, writes it and relocks it, and reports exceptions through ReportError
' instead of passing them to the caller.
Option Strict Off
Option Explicit On

Imports FlexCell
Imports O2S.Components.PDFView4NET
Imports ProcessCaller
Imports System.Runtime.InteropServices
Imports ADODB
Imports Microsoft.Win32.SafeHandles
Partial Friend Class frmResults
	Inherits System.Windows.Forms.Form

	'Adds results to AssetRatingResults tab when displaying results
    Private Sub PopulateAssetRating_Compliance()
        ' Any exception in layout or formatting jumps to the ReportError call, so the grids can be
        ' left partly filled and, for GridAssetRatings, without the CO2 grid set up below it.
        Try

            ' Variables
            Dim CurrentCol As Integer
            Dim CurrentRow As Integer
            Dim GridWidth As Short
            Dim GridHeight As Short
            Dim ShowEquipAndCHP As Boolean
            Dim PepsReportCase As ePEPSReportSBEMVersion

            PepsReportCase = ePEPSReportSBEMVersion.UNDEFINED
            'Should only be populated with values if user has selected "Notional" or "Calculate Wales PEC". Otherwise, it's left undefined
            If m_PepsReportCase = m_PepsReportCaseNotional Then
                PepsReportCase = m_PepsReportCase
            End If

            'Show equipment and CHP on report only if Calculate Wales result was check and Notional option was selected and PC File had entries for the equipment or a CHP
            ShowEquipAndCHP = HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(PepsReportCase)

            ' Add elements to the AssetRatingResult tab
            lblAssetRatingBuilding.Top = RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL

            GridAssetRatings.Top = lblAssetRatingBuilding.Top + lblAssetRatingBuilding.Height + 8 'Keep 8 pixel gap between label and grid

            ' Set general grid properties
            GridAssetRatings.Locked = True
			' The row count comes from a shared constant. Every cell written below must fall
			' inside it, including the two rows addressed through the
			' RESULT_HISTORY_GRID_COL_EPC_RATING and RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL
			' constants. Row 7 is never written and stays a blank spacer between Total and the
			' equipment rows.
			GridAssetRatings.Rows = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING
			GridAssetRatings.Cols = 4
			' Column 0 holds the row labels and is wider (225) than the three value columns (175).
			' Every column is right-aligned, labels included.
			For CurrentCol = 0 To 3
				If CurrentCol = 0 Then
					GridAssetRatings.Column(CurrentCol).Width = 225
				Else
					GridAssetRatings.Column(CurrentCol).Width = 175
				End If
				GridAssetRatings.Column(CurrentCol).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

				' The inner loop sets each row's height once per column, which repeats the same
				' value. It also sets a uniform 12pt regular Arial on every cell before any text
				' is written.
				For CurrentRow = 0 To GridAssetRatings.Rows - 1
					GridAssetRatings.Row(CurrentRow).Height = 30
					GridAssetRatings.Cell(CurrentRow, CurrentCol).FontSize = 12
					GridAssetRatings.Cell(CurrentRow, CurrentCol).FontName = "Arial"
					GridAssetRatings.Cell(CurrentRow, CurrentCol).FontBold = False
				Next CurrentRow
			Next CurrentCol

            ' The width is the sum of the column widths plus one pixel per column, which leaves
            ' room for grid lines: 225 + 3 × 175 + 4 = 754.
            GridWidth = 0
            For CurrentCol = 0 To GridAssetRatings.Cols - 1
                GridWidth = GridWidth + (GridAssetRatings.Column(CurrentCol).Width + 1)
            Next CurrentCol
            GridAssetRatings.Width = GridWidth

            ' Work out the height of the grid and set it
            GridHeight = 0
            ' Every row was set to 30 above, so the grid height works out to 30 × Rows, plus 4
            ' added afterwards so the last row is not clipped.
            For CurrentRow = 0 To GridAssetRatings.Rows - 1
                GridHeight = GridHeight + GridAssetRatings.Row(CurrentRow).Height
            Next CurrentRow
            GridAssetRatings.Height = GridHeight + 4

            'Fill the grid with data now
            'Notional column
            GridAssetRatings.Cell(0, 1).Text = "Notional"
            ' The header row leaves column 0 empty, so the label column has no heading.
            GridAssetRatings.Cell(0, 2).Text = "Actual"
            GridAssetRatings.Cell(0, 3).Text = "Difference"

            'Fill the column for Heating {Notional, Actual and Difference} and similarly for others
            'Row 1
            GridAssetRatings.Cell(1, 0).Text = "Heating"
            'Row 2
            GridAssetRatings.Cell(2, 0).Text = "Cooling"
            'Row 3
            GridAssetRatings.Cell(3, 0).Text = "Auxilary Energy"
            'Row 4
            GridAssetRatings.Cell(4, 0).Text = "Lighting"
            ' Row 5
            GridAssetRatings.Cell(5, 0).Text = "DHW"
            'ROW 6
            GridAssetRatings.Cell(6, 0).Text = "Total"
            'ROW 8
            GridAssetRatings.Cell(8, 0).Text = "Equipment"
            'ROW 9
            GridAssetRatings.Cell(9, 0).Text = "Total + Equipment"
            ' These two label rows are addressed through RESULT_HISTORY_GRID_COL_* constants
            ' rather than literal indexes. The value cells below use the same constants, so labels
            ' and values stay aligned if those constants change.
            GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 0).Text = "Displacement CHP"
            GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 0).Text = "Total + Displacement CHP"

            'Fill the cell values NOW
            Dim cellformat = "0.##"
            'Notional Column, 1st Column After Header
            'Row 1
            GridAssetRatings.Cell(1, 1).Text = Format(m_AssetHeatingNotional, cellformat)
            'Row 2
            GridAssetRatings.Cell(2, 1).Text = Format(m_AssetCoolingNotional, cellformat)
            'Row 3
            GridAssetRatings.Cell(3, 1).Text = Format(m_AssetAuxEnergyNotional, cellformat)
            'Row 4
            GridAssetRatings.Cell(4, 1).Text = Format(m_AssetLightingNotional, cellformat)
            ' Row 5
            GridAssetRatings.Cell(5, 1).Text = Format(m_AssetDHWNotional, cellformat)
            ' A thin bottom border under the DHW row marks the end of the component rows before
            ' the Total row. The same border is repeated in the Actual and Difference columns.
            GridAssetRatings.Cell(5, 1).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
            ' Row 6
            GridAssetRatings.Cell(6, 1).Text = Format(m_AssetTotalNotional, cellformat)
            'Row 8
            If ShowEquipAndCHP Then
                ' Rows 8 to 11 are written only when ShowEquipAndCHP is true. Otherwise each of
                ' the three value columns gets the same "------" placeholder, so these rows never
                ' show partial figures. With the "0.##" format a value such as 12.345 shows as
                ' "12.35".
                GridAssetRatings.Cell(8, 1).Text = Format(m_AssetEquipNotional, cellformat)
            Else
                GridAssetRatings.Cell(8, 1).Text = "------"
            End If

            'Row 9
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(9, 1).Text = Format(m_AssetTotalPlusEquipNotional, cellformat)
            Else
                GridAssetRatings.Cell(9, 1).Text = "------"

            End If

            'Row 10
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 1).Text = Format(m_AssetDispCHPNotional, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 1).Text = "------"
            End If

            'Row 11
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 1).Text = Format(m_AssetTotalPlusDispCHPNotional, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 1).Text = "------"

            End If

            'Actual Column  2nd Column After Header
            'Row 1
            GridAssetRatings.Cell(1, 2).Text = Format(m_AssetHeating, cellformat)
            'Row 2
            GridAssetRatings.Cell(2, 2).Text = Format(m_AssetCooling, cellformat)
            'Row 3
            GridAssetRatings.Cell(3, 2).Text = Format(m_AssetAuxEnergy, cellformat)
            'Row 4
            GridAssetRatings.Cell(4, 2).Text = Format(m_AssetLighting, cellformat)
            ' Row 5
            GridAssetRatings.Cell(5, 2).Text = Format(m_AssetDHW, cellformat)
            GridAssetRatings.Cell(5, 2).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
            ' Row 6
            GridAssetRatings.Cell(6, 2).Text = Format(m_AssetTotal, cellformat)
            'Row 8
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(8, 2).Text = Format(m_AssetEquip, cellformat)
            Else
                GridAssetRatings.Cell(8, 2).Text = "------"

            End If


            'Row 9
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(9, 2).Text = Format(m_AssetTotalPlusEquip, cellformat)
            Else
                GridAssetRatings.Cell(9, 2).Text = "------"

            End If

            'Row 10
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 2).Text = Format(m_AssetDispCHP, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 2).Text = "------"

            End If


            'Row 11
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 2).Text = Format(m_AssetTotalPlusDispCHP, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 2).Text = "------"

            End If

            'Difference As Actual - Notional


            'Row 1
            GridAssetRatings.Cell(1, 3).Text = Format(m_AssetHeating - m_AssetHeatingNotional, cellformat)
            'Row 2
            GridAssetRatings.Cell(2, 3).Text = Format(m_AssetCooling - m_AssetCoolingNotional, cellformat)
            'Row 3
            GridAssetRatings.Cell(3, 3).Text = Format(m_AssetAuxEnergy - m_AssetAuxEnergyNotional, cellformat)
            'Row 4
            GridAssetRatings.Cell(4, 3).Text = Format(m_AssetLighting - m_AssetLightingNotional, cellformat)
            ' Row 5
            GridAssetRatings.Cell(5, 3).Text = Format(m_AssetDHW - m_AssetDHWNotional, cellformat)
            GridAssetRatings.Cell(5, 3).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
            ' Row 6
            GridAssetRatings.Cell(6, 3).Text = Format(m_AssetTotal - m_AssetTotalNotional, cellformat)
            'Row 8
            If ShowEquipAndCHP Then
                ' Each difference is worked out from the raw fields as actual minus notional, not
                ' from the formatted cell text, so rounding happens only once. For example, actual
                ' 40.5 and notional 50 show "-9.5", and a negative value means the actual figure
                ' is below notional.
                GridAssetRatings.Cell(8, 3).Text = Format(m_AssetEquip - m_AssetEquipNotional, cellformat)
            Else
                GridAssetRatings.Cell(8, 3).Text = "------"

            End If

            'Row 9
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(9, 3).Text = Format(m_AssetTotalPlusEquip - m_AssetTotalPlusEquipNotional, cellformat)
            Else
                GridAssetRatings.Cell(9, 3).Text = "------"
            End If
            'Row 10
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 3).Text = Format(m_AssetDispCHP - m_AssetDispCHPNotional, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_EPC_RATING, 3).Text = "------"

            End If

            'Row 11
            If ShowEquipAndCHP Then
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 3).Text = Format(m_AssetTotalPlusDispCHP - m_AssetTotalPlusDispCHPNotional, cellformat)
            Else
                GridAssetRatings.Cell(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL, 3).Text = "------"
            End If

            ' Setup the title & C02 emission grid
            lblAssetRatingCO2Emission.Top = GridAssetRatings.Top + GridAssetRatings.Height + 36
            ' The CO2 grid sits 36 pixels below the bottom of the energy grid and its label, so it
            ' moves with whatever height was computed for GridAssetRatings. Its own size is fixed
            ' at 848 by 72, which fits the two 30-pixel rows.
            GridC02Emmisions.Top = lblAssetRatingCO2Emission.Top + lblAssetRatingCO2Emission.Height + 8
            GridC02Emmisions.Width = 848
            GridC02Emmisions.Height = 72
            GridC02Emmisions.Cols = 4
            GridC02Emmisions.Rows = 2
            GridC02Emmisions.Locked = True
            ' Column 0 is hidden, so the visible columns are 1 to 3. ExtendLastCol stretches
            ' column 3 to fill whatever width the others leave.
            GridC02Emmisions.Column(0).Visible = False
            GridC02Emmisions.ExtendLastCol = True

            ' Only column 3 gets the wider 470 width, for its long heading. The visible widths add
            ' up to 150 + 150 + 470 = 770, and column 3 is extended into the rest of the 848.
            For CurrentCol = 0 To 3
                If CurrentCol = 3 Then
                    GridC02Emmisions.Column(CurrentCol).Width = 470
                Else
                    GridC02Emmisions.Column(CurrentCol).Width = 150
                End If
                GridC02Emmisions.Column(CurrentCol).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

                For CurrentRow = 0 To 1
                    GridC02Emmisions.Row(CurrentRow).Height = 30
                    GridC02Emmisions.Cell(CurrentRow, CurrentCol).FontSize = 15
                    GridC02Emmisions.Cell(CurrentRow, CurrentCol).FontName = "Arial"
                Next CurrentRow
            Next CurrentCol

            ' Ireland and Jersey calculations compare actual against reference CO2 fields. Every
            ' other analysis type compares m_BER against m_NOTIONAL. Only the headings and source
            ' fields change, not the grid shape.
            If Not IsCalculationForIreland(m_TypeOfAnalysis) And Not IsCalculationForJersey(m_TypeOfAnalysis) Then
                GridC02Emmisions.Cell(0, 1).Text = "Notional"
                GridC02Emmisions.Cell(0, 2).Text = "Actual"
                GridC02Emmisions.Cell(0, 3).Text = "Actual emissions as % of notional emissions"
                GridC02Emmisions.Cell(1, 1).Text = Format(m_NOTIONAL, cellformat)
                GridC02Emmisions.Cell(1, 2).Text = Format(m_BER, cellformat)
                ' The ratio from Div is shown as a percentage because the "%" format multiplies it
                ' by 100. For example, BER 30 against notional 40 gives 0.75, which shows as
                ' "75%".
                GridC02Emmisions.Cell(1, 3).Text = Format(Div(m_BER, m_NOTIONAL), "0.##%")
            Else
                GridC02Emmisions.Cell(0, 1).Text = "Reference"
                GridC02Emmisions.Cell(0, 2).Text = "Actual"
                GridC02Emmisions.Cell(0, 3).Text = "Actual emissions as % of reference emissions"
                GridC02Emmisions.Cell(1, 1).Text = Format(m_Ireland_Jersey_CO2_Reference, cellformat)
                GridC02Emmisions.Cell(1, 2).Text = Format(m_Ireland_Jersey_CO2_Actual, cellformat)
                GridC02Emmisions.Cell(1, 3).Text = Format(Div(m_Ireland_Jersey_CO2_Actual, m_Ireland_Jersey_CO2_Reference), "0.##%")
            End If

        Catch ex As Exception
            ' Errors are shown to the user in a message box and then swallowed, so the caller
            ' carries on with whatever was drawn.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ' Adds results to EPC tab when displaying results

    Private Sub PopulateEPC()

        ' The match is on exact strings. Any other value, including the Jersey analysis, leaves
        ' GridCurrentResult as it was. England, Northern Ireland and Wales share one builder,
        ' while "EPC Scotland" goes to its own builder despite the shared builder's name.
        Select Case m_TypeOfAnalysis
            Case "EPC England"
                PopulateEPC_England_Wales_Scotland_Northern_Ireland()
            Case "EPC Northern Ireland"
                PopulateEPC_England_Wales_Scotland_Northern_Ireland()
            Case "EPC Scotland"
                PopulateEPC_Scotland()
            Case "EPC Wales"
                PopulateEPC_England_Wales_Scotland_Northern_Ireland()
            Case "Republic of Ireland: Building Energy Rating"
                PopulateEPC_Ireland()
        End Select
    End Sub

    ''' <summary>
    ''' Builds a six-row, three-column grid. Row 0 is a hidden header, rows 1 to 4 pair each
    ''' emissions rate with its band, and row 5 shows the EPC rating with the BER band.
    ''' </summary>
    Private Sub PopulateEPC_England_Wales_Scotland_Northern_Ireland()
        Try
            Dim intRow As Integer
            Dim intCol As Integer

            '==================================================================================
            ' Create the C02 emmisions report for English, Wales and Scotland EPC calculations
            '==================================================================================

            'BODGE - Check the existing amount of columns, delete existing rows and cols, add new ones, delete remaining old ones
            GridCurrentResult.Locked = False
            ' Shrinking to 1×1 before growing to 6×3 drops the extra rows and columns a previous
            ' layout left behind (the Ireland builder uses five columns). The rows and columns
            ' added afterwards are therefore not carried over from that layout. Only row 0 and
            ' column 0 survive the shrink.
            GridCurrentResult.Rows = 1
            GridCurrentResult.Cols = 1
            GridCurrentResult.Rows = 6
            GridCurrentResult.Cols = 3
            GridCurrentResult.Locked = False

            ' Row 0 is skipped because it is hidden below. Column widths are assigned inside the
            ' row loop, so they are reapplied on each pass with the same values. Column 0 gets 390
            ' and bold labels, and columns 1 and 2 get 190.
            For intRow = 1 To 5
                GridCurrentResult.Row(intRow).Height = 40
                For intCol = 0 To 2
                    GridCurrentResult.Cell(intRow, intCol).FontSize = 13
                    GridCurrentResult.Cell(intRow, intCol).FontName = "Arial"

                    'Set width and style of columns
                    If intCol = 0 Then
                        GridCurrentResult.Column(intCol).Width = 390
                        GridCurrentResult.Cell(intRow, intCol).FontBold = True
                    Else
                        GridCurrentResult.Column(intCol).Width = 190
                    End If
                Next intCol
            Next intRow

            ' Unmerging the whole grid clears the row 3–4 merges the Scotland builder creates.
            ' Without this step, switching from a Scotland result would leave those cells merged
            ' over this layout.
            GridCurrentResult.Range(0, 0, GridCurrentResult.Rows - 1, GridCurrentResult.Cols - 1).MergeCells = False
            ' Only the label column is set to right-centre alignment here. The value and band
            ' columns keep whatever alignment the grid already had.
            GridCurrentResult.Column(0).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

            'Add left hand column values
            GridCurrentResult.Row(0).Visible = False
            GridCurrentResult.Cell(1, 0).Text = "Building Emissions Rate (BER)"

            ' Only the second label depends on the analysis type: Northern Ireland shows Part F,
            ' and England and Wales show Part L.
            If m_TypeOfAnalysis <> "EPC Northern Ireland" Then
                GridCurrentResult.Cell(2, 0).Text = "Target Emissions Rate (Part L)"
            Else
                'This will be the case for EPC Northern Ireland
                GridCurrentResult.Cell(2, 0).Text = "Target Emissions Rate (Part F)"
            End If

            GridCurrentResult.Cell(3, 0).Text = "Typical Emissions Rate (Typical)"
            GridCurrentResult.Cell(4, 0).Text = "Standard Emissions rate (SER)"
            GridCurrentResult.Cell(5, 0).Text = "EPC Rating"

            'Add centre column values
            GridCurrentResult.Cell(1, 1).Text = m_BER & " kgCO2/m²/yr"
            ' The numbers are joined with & and so use default conversion to text, not the "0.##"
            ' format used on the asset rating grid. They appear with whatever precision the fields
            ' hold.
            GridCurrentResult.Cell(2, 1).Text = m_TER & " kgCO2/m²/yr"
            GridCurrentResult.Cell(3, 1).Text = m_TYPICAL & " kgCO2/m²/yr"
            GridCurrentResult.Cell(4, 1).Text = m_SER & " kgCO2/m²/yr"
            ' The EPC rating row puts m_EPC_RATING in the centre column. Its band column (set
            ' below) repeats m_BER_BAND, so the rating's band is the BER band.
            GridCurrentResult.Cell(5, 1).Text = m_EPC_RATING

            'Add right column values
            GridCurrentResult.Cell(1, 2).Text = m_BER_BAND
            GridCurrentResult.Cell(2, 2).Text = m_TER_BAND
            GridCurrentResult.Cell(3, 2).Text = m_TYPICAL_BAND
            GridCurrentResult.Cell(4, 2).Text = m_SER_BAND
            GridCurrentResult.Cell(5, 2).Text = m_BER_BAND

            'Lock the grid
            GridCurrentResult.Locked = True
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same six-row, three-column frame as the shared builder. The third row carries the
    ''' improved BER, which is merged over rows 3 and 4 in all three columns so the long label can
    ''' wrap over two row heights.
    ''' </summary>
    Private Sub PopulateEPC_Scotland()

        Try

            Dim intRow As Integer
            Dim intCol As Integer

            '==================================================================================
            ' Create the grid
            '==================================================================================

            'BODGE - Check the existing amount of columns, delete existing rows and cols, add new ones, delete remaining old ones
            GridCurrentResult.Locked = False
            ' The same shrink-then-grow sequence drops rows and columns left by a previous layout
            ' before the six-by-three frame is rebuilt.
            GridCurrentResult.Rows = 1
            GridCurrentResult.Cols = 1
            GridCurrentResult.Rows = 6
            GridCurrentResult.Cols = 3

            For intRow = 1 To 5
                GridCurrentResult.Row(intRow).Height = 40
                For intCol = 0 To 2
                    GridCurrentResult.Cell(intRow, intCol).FontSize = 13
                    GridCurrentResult.Cell(intRow, intCol).FontName = "Arial"

                    'Set width and style of columns
                    If intCol = 0 Then
                        GridCurrentResult.Column(intCol).Width = 390
                        GridCurrentResult.Cell(intRow, intCol).FontBold = True
                    Else
                        GridCurrentResult.Column(intCol).Width = 190
                    End If
                Next intCol
            Next intRow

            'Add left hand column values
            GridCurrentResult.Column(0).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

            'Remove the header row
            GridCurrentResult.Row(0).Visible = False

            'Build Left Column
            GridCurrentResult.Cell(1, 0).Text = "Building Emissions Rate (BER)"
            GridCurrentResult.Cell(2, 0).Text = "Target Emissions Rate (S6 TER))"
            GridCurrentResult.Cell(3, 0).Text = "Building Emissions Rate improved (BER improved, if improved by acompanying recommendations)"
            GridCurrentResult.Cell(4, 0).Text = ""
            GridCurrentResult.Cell(5, 0).Text = "EPC Rating"

            'We have a number of cells that need to be merged over two rows ("Building Emissions Rate improved (BER improved, if improved by acompanying recommendations)" and blank below)
            GridCurrentResult.Cell(3, 0).WrapText = True
            GridCurrentResult.Cell(4, 0).WrapText = True
            ' Wrapping both cells before merging lets the long label flow over the combined
            ' 80-pixel height of rows 3 and 4. Row 4's own label is blank so nothing shows through
            ' the merge.
            GridCurrentResult.Range(3, 0, 4, 0).Merge()

            'Add centre column values
            GridCurrentResult.Cell(1, 1).Text = m_BER & " kgCO2/m²/yr"
            GridCurrentResult.Cell(2, 1).Text = m_TER & " kgCO2/m²/yr"
            ' A value of -1 in m_BER_IMPROVED marks "no improved figure", which is shown as "?
            ' kgCO2/m²/yr". IIf evaluates both branches, so the concatenated text is built even
            ' when it is not used.
            GridCurrentResult.Cell(3, 1).Text = IIf(m_BER_IMPROVED <> -1, m_BER_IMPROVED & " kgCO2/m²/yr", "? kgCO2/m²/yr")
            GridCurrentResult.Cell(4, 1).Text = ""

            GridCurrentResult.Cell(5, 1).Text = m_EPC_RATING

            ' The centre and band columns are merged over rows 3–4 in the same way as the label
            ' column, so the improved BER row lines up as one tall row across the grid.
            GridCurrentResult.Range(3, 1, 4, 1).Merge()


            'Add right column values
            GridCurrentResult.Cell(1, 2).Text = m_BER_BAND
            GridCurrentResult.Cell(2, 2).Text = m_TER_BAND
            ' The band follows the same -1 rule, so a missing improved BER shows "?" and never a
            ' stale m_BER_IMPROVED_BAND.
            GridCurrentResult.Cell(3, 2).Text = IIf(m_BER_IMPROVED <> -1, m_BER_IMPROVED_BAND, "?")
            GridCurrentResult.Cell(4, 2).Text = ""

            ' As in the shared builder, the EPC rating row shows the BER band, not a separate
            ' rating band.
            GridCurrentResult.Cell(5, 2).Text = m_BER_BAND

            GridCurrentResult.Range(3, 2, 4, 2).Merge()

            'Lock the grid
            GridCurrentResult.Locked = True

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    ''' <summary>
    ''' Lays out two label/value pairs side by side: primary energy in columns 1–2 and CO2 emissions
    ''' in columns 3–4. Each pair fills rows 1 to 5, and the hidden column 0 and row 0 are left
    ''' unused.
    ''' </summary>
    Private Sub PopulateEPC_Ireland()


        Try

            GridCurrentResult.Locked = False

            ' Initialise the grid

            GridCurrentResult.Cols = 5
            ' Unlike the other builders, this one sets the counts directly, without shrinking
            ' first. Cells in rows and columns that already existed keep their earlier formatting
            ' unless overwritten below.
            GridCurrentResult.Rows = 6
            ' With no fixed rows or columns, row 0 and column 0 are ordinary cells. They are
            ' hidden rather than treated as headers.
            GridCurrentResult.FixedCols = 0
            GridCurrentResult.FixedRows = 0

            ' Hide the header and first column
            GridCurrentResult.Row(0).Visible = False
            GridCurrentResult.Column(0).Visible = False

            ' Define some handy variables

            Dim intRow As Integer
            Dim intCol As Integer
            Dim dblFontSize As Double = 11

            '-----------------------------------------------------------------------------
            'First column - Primary energy
            '-----------------------------------------------------------------------------

            intRow = 1

            ' intRow steps through rows 1 to 5 for the energy pair and is reset to 1 for the CO2
            ' pair. The two columns of figures therefore share row positions: actual, rating,
            ' reference, target, notional.
            GridCurrentResult.Cell(intRow, 1).Text = "Primary Energy Actual"
            GridCurrentResult.Cell(intRow, 1).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 1).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 2).Text = m_Ireland_Jersey_Primary_Energy_Actual & " kWh/m²/yr"
            GridCurrentResult.Cell(intRow, 2).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 2).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 1).Text = "Primary Energy Actual Rating"
            GridCurrentResult.Cell(intRow, 1).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 1).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 2).Text = m_Ireland_Jersey_Primary_Energy_Rating
            GridCurrentResult.Cell(intRow, 2).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 2).FontSize = dblFontSize
            ' Only the rating value is bold, so it stands out from the numeric rows. The CO2
            ' rating below follows the same rule.
            GridCurrentResult.Cell(intRow, 2).FontBold = True

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 1).Text = "Primary Energy Reference"
            GridCurrentResult.Cell(intRow, 1).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 1).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 2).Text = m_Ireland_Jersey_Primary_Energy_Reference & " kWh/m²/yr"
            GridCurrentResult.Cell(intRow, 2).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 2).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 1).Text = "Primary Energy Target"
            GridCurrentResult.Cell(intRow, 1).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 1).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 2).Text = m_Ireland_Jersey_Primary_Energy_Target & " kWh/m²/yr"
            GridCurrentResult.Cell(intRow, 2).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 2).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 1).Text = "Primary Energy Notional"
            GridCurrentResult.Cell(intRow, 1).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 1).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 2).Text = m_Ireland_Jersey_Primary_Energy_Notional & " kWh/m²/yr"
            GridCurrentResult.Cell(intRow, 2).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 2).FontSize = dblFontSize

            intRow = intRow + 1


            '-----------------------------------------------------------------------------
            'Second column - CO2 emissions
            '-----------------------------------------------------------------------------

            intRow = 1

            ' The CO2 block mirrors the energy block row for row, using kgCO2/m²/yr instead of
            ' kWh/m²/yr. Values are again joined as default text without a fixed number format.
            GridCurrentResult.Cell(intRow, 3).Text = "CO2 Emissions Actual"
            GridCurrentResult.Cell(intRow, 3).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 3).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).Text = m_Ireland_Jersey_CO2_Actual & " kgCO2/m²/yr"
            GridCurrentResult.Cell(intRow, 4).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 4).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 3).Text = "CO2 Emissions Actual Rating"
            GridCurrentResult.Cell(intRow, 3).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 3).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).Text = m_Ireland_Jersey_CO2_Rating
            GridCurrentResult.Cell(intRow, 4).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 4).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).FontBold = True

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 3).Text = "CO2 Emissions Reference"
            GridCurrentResult.Cell(intRow, 3).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 3).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).Text = m_Ireland_Jersey_CO2_Reference & " kgCO2/m²/yr"
            GridCurrentResult.Cell(intRow, 4).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 4).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 3).Text = "CO2 Emissions Target"
            GridCurrentResult.Cell(intRow, 3).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 3).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).Text = m_Ireland_Jersey_CO2_Target & " kgCO2/m²/yr"
            GridCurrentResult.Cell(intRow, 4).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 4).FontSize = dblFontSize

            intRow = intRow + 1

            GridCurrentResult.Cell(intRow, 3).Text = "CO2 Emissions Notional"
            GridCurrentResult.Cell(intRow, 3).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 3).FontSize = dblFontSize
            GridCurrentResult.Cell(intRow, 4).Text = m_Ireland_Jersey_CO2_Notional & " kgCO2/m²/yr"
            GridCurrentResult.Cell(intRow, 4).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter
            GridCurrentResult.Cell(intRow, 4).FontSize = dblFontSize

            intRow = intRow + 1

            Dim Margin As Double = 180

            ' Column widths are derived from the grid's current width. The two value columns get a
            ' fixed 180, and the two label columns split what remains, less 2 each. For example, a
            ' width of 1000 gives (1000 − 360) / 2 − 2 = 318, so the columns are 318, 180, 318,
            ' 180.
            Dim Col1Width As Double = (GridCurrentResult.Width - 2 * Margin) / 2 - 2
            Dim Col2Width As Double = Margin


            GridCurrentResult.Column(1).Width = Col1Width
            GridCurrentResult.Column(2).Width = Col2Width
            GridCurrentResult.Column(3).Width = Col1Width
            GridCurrentResult.Column(4).Width = Col2Width

            ' The height less 6 is split over the five visible rows, and the first four each get
            ' one extra pixel. For example, a height of 206 gives 40, so the rows are 41, 41, 41,
            ' 41 and 40.
            Dim RowHeight As Double = (GridCurrentResult.Height - 6) / 5
            GridCurrentResult.Row(1).Height = RowHeight + 1
            GridCurrentResult.Row(2).Height = RowHeight + 1
            GridCurrentResult.Row(3).Height = RowHeight + 1
            GridCurrentResult.Row(4).Height = RowHeight + 1
            GridCurrentResult.Row(5).Height = RowHeight

            ' Set the font of each cell
            ' ~~~~~~~~~~~~~~~~~~~~~~~~~

            For intRow = 0 To 5
                ' Arial is applied to every cell, including the hidden row 0 and column 0, after
                ' the sizes above have been set for the visible cells.
                For intCol = 0 To 4
                    GridCurrentResult.Cell(intRow, intCol).FontName = "Arial"
                Next
            Next

            ' Re-lock the grid
            ' ~~~~~~~~~~~~~~~~

            GridCurrentResult.Locked = True

        Catch ex As Exception
            ' As in the other builders, a failure is reported in a message box and the grid may
            ' stay unlocked and partly filled.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub


End Class
