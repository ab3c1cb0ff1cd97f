' Fills the shared GridCurrentResult grid with a compliance summary for one of three regimes:
' Wales, Jersey or Ireland. Each routine follows the same order. It unlocks the grid and resizes
' it, hides row 0 and column 0, and writes label and value pairs into two side-by-side column
' pairs. It then sizes the columns and rows to fill the control, sets Arial on every cell and
' locks the grid again. The figures come from form fields of frmResults that these routines only
' read; Jersey and Ireland read the same m_Ireland_Jersey_ fields and differ only in the middle
' comparison row. Any exception is passed to ReportError and the routine stops where it failed.
Imports ADODB
Imports ADOX
Imports CADImport
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports ColDetWrapper
Imports System.Data.SqlClient
Imports System.Type

Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

    'Compliance values

    Private Sub PopulateCompliance_Wales()
        ' Wales layout: CO2 emission results go in columns 1-2 and primary energy results in
        ' columns 3-4 on rows 1-4, with a Criterion 1 verdict on row 5 under the CO2 pair. Text is
        ' 10 point, smaller than the 12 point used by the Jersey and Ireland layouts, which have
        ' one row fewer.
        Try
            Dim row_index As Integer
            Dim col_index As Integer
            Dim orig_width As Double
            Dim new_width As Double
            Dim orig_height As Double
            Dim new_height As Double
            Dim font_size As Double

            ' Unlock before rewriting the cells. Locked is set back to True only at the end of the
            ' Try, so if any step throws, the grid stays unlocked and holds whatever cells were
            ' written up to that point.
            GridCurrentResult.Locked = False
            ' Five columns and six rows, counting index 0. Row 0 and column 0 are hidden below, so
            ' the visible area is rows 1-5 by columns 1-4. The row heights and the font loop near
            ' the end depend on these counts, so change them together.
            GridCurrentResult.Cols = 5
            GridCurrentResult.Rows = 6
            ' No fixed header band, so every cell, including the hidden row 0 and column 0, is an
            ' ordinary grid cell.
            GridCurrentResult.FixedCols = 0
            GridCurrentResult.FixedRows = 0
            GridCurrentResult.Row(0).Visible = False
            GridCurrentResult.Column(0).Visible = False
            ' One size for every written cell in this routine, labels and values alike.
            font_size = 10

            row_index = 1
            ' Each row writes a label in the left cell of a column pair and the figure with its
            ' unit suffix in the right cell. Both cells are left-centre aligned and use font_size.
            GridCurrentResult.Cell(row_index, 1).Text = "CO2 Emissions Actual (BER)"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' CStr formats the number with the current culture and no rounding is applied here, so
            ' the display shows whatever precision m_BER holds.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_BER) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "CO2 Emissions Notional"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_NOTIONAL) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "CO2 Emissions Target (TER)"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_TER) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "CO2 Emissions PASS"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' IIf returns Object and evaluates both branches. CStr turns the chosen "YES" or "NO"
            ' back into a String.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(IIf(m_PASS, "YES", "NO"))
            ' Green for a pass and red for a fail. The Object returned by IIf is converted to
            ' Color on assignment.
            GridCurrentResult.Cell(row_index, 2).ForeColor = IIf(m_PASS, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size
            ' Bold sets the verdict apart from the three plain figures above it in the same column
            ' pair.
            GridCurrentResult.Cell(row_index, 2).FontBold = True

            row_index = row_index + 1

            ' Restart at row 1 so the primary energy rows sit beside the CO2 rows in columns 3-4.
            ' The increment just above is overwritten here and has no effect.
            row_index = 1
            GridCurrentResult.Cell(row_index, 3).Text = "Primary Energy Actual (BPEC)"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Wales_PEC_Actual) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "Primary Energy Notional"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Wales_PEC_Notional) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "Primary Energy Target (TPEC)"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Wales_PEC_TPEC) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "Primary Energy PASS"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            ' Verdict for the primary energy pair, read from m_Wales_PEC_PASS, separate from the
            ' CO2 verdict in column 2.
            GridCurrentResult.Cell(row_index, 4).Text = CStr(IIf(m_Wales_PEC_PASS, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 4).ForeColor = IIf(m_Wales_PEC_PASS, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).FontBold = True

            ' Continues from row 4 to row 5, a row only the Wales layout has. It uses columns 1-2
            ' only, and nothing is written to columns 3-4 of this row.
            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Criterion 1 PASS"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(IIf(m_Wales_Criterion1_PASS, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 2).ForeColor = IIf(m_Wales_Criterion1_PASS, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).FontBold = True

            ' Value columns get a fixed 180, and the two label columns share what is left, less 2
            ' each. Example: a Width of 800 gives (800 - 360) / 2 = 220, then 218, so the visible
            ' columns total 218 + 180 + 218 + 180 = 796 and leave 4 spare. Column 0 is hidden and
            ' not counted.
            new_width = 180
            orig_width = (GridCurrentResult.Width - (2 * new_width)) / 2
            orig_width = orig_width - 2

            ' CType to Int16 rounds to the nearest whole number, with halves going to the even
            ' neighbour, so 217.5 becomes 218. A value outside -32768 to 32767 throws
            ' OverflowException, which ends in the Catch.
            GridCurrentResult.Column(1).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(2).Width = CType(new_width, Int16)
            GridCurrentResult.Column(3).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(4).Width = CType(new_width, Int16)

            ' Five visible rows share the height less 6. A Height of 206 gives 200 / 5 = 40 per
            ' row. Row 0 is hidden and keeps its own height.
            new_height = (GridCurrentResult.Height - 6) / 5
            GridCurrentResult.Row(1).Height = CType(new_height, Int16)
            GridCurrentResult.Row(2).Height = CType(new_height, Int16)
            GridCurrentResult.Row(3).Height = CType(new_height, Int16)
            GridCurrentResult.Row(4).Height = CType(new_height, Int16)
            GridCurrentResult.Row(5).Height = CType(new_height, Int16)

            ' Sets Arial on every cell, including the hidden row 0 and column 0. The bounds 0-5
            ' and 0-4 match Rows = 6 and Cols = 5 set at the top.
            For row_index = 0 To 5 Step 1
                For col_index = 0 To 4 Step 1
                    GridCurrentResult.Cell(row_index, col_index).FontName = "Arial"
                Next col_index
            Next row_index

            ' Locked again only after every text, width, height and font change has been applied.
            GridCurrentResult.Locked = True

        Catch ex As Exception
            ' Reported through ReportError with the default message-box kind and no extra context
            ' object. The exception does not reach the caller.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Jersey layout: four rows, with primary energy in columns 1-2 and CO2 in columns 3-4, the
    ''' reverse of the Wales layout. Text is 12 point, and the middle comparison row shows notional
    ''' figures. Actual, Target and PASS values come from the m_Ireland_Jersey_ fields that
    ''' PopulateCompliance_Ireland also reads.
    ''' </summary>
    Private Sub PopulateCompliance_Jersey()
        Try

            Dim row_index As Integer
            Dim col_index As Integer
            Dim orig_width As Double
            Dim new_width As Double
            Dim orig_height As Double
            Dim new_height As Double
            Dim font_size As Double

            GridCurrentResult.Locked = False
            ' Five columns and five rows, so the visible area is rows 1-4 by columns 1-4. The four
            ' row heights and the font loop below rely on these counts.
            GridCurrentResult.Cols = 5
            GridCurrentResult.Rows = 5
            GridCurrentResult.FixedCols = 0
            GridCurrentResult.FixedRows = 0
            GridCurrentResult.Row(0).Visible = False
            GridCurrentResult.Column(0).Visible = False
            font_size = 12

            row_index = 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Actual"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' The same field the Ireland layout shows in this cell, so both regimes display one
            ' shared actual figure.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Actual) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Notional"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' Notional row. The Ireland layout puts a separate Reference field in this slot
            ' instead.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Notional) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Target"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Target) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy PASS"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' The same PASS field the Ireland layout reads, so both regimes show one verdict for
            ' primary energy.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(IIf(m_Ireland_Jersey_Primary_Energy_Pass, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 2).ForeColor = IIf(m_Ireland_Jersey_Primary_Energy_Pass, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).FontBold = True

            row_index = row_index + 1

            ' Restart at row 1 so the CO2 rows line up beside the primary energy rows. The
            ' increment above is discarded.
            row_index = 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Actual"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Actual) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Notional"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Notional) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Target"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Target) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions PASS"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            ' Bold green or red verdict for CO2, read from the field the Ireland layout shares.
            GridCurrentResult.Cell(row_index, 4).Text = CStr(IIf(m_Ireland_Jersey_CO2_Pass, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 4).ForeColor = IIf(m_Ireland_Jersey_CO2_Pass, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).FontBold = True

            row_index = row_index + 1

            ' The same width split as the Wales layout: 180 for each value column, and (Width -
            ' 360) / 2 - 2 for each label column. For example, a Width of 800 gives 218.
            new_width = 180
            orig_width = (GridCurrentResult.Width - (2 * new_width)) / 2
            orig_width = orig_width - 2

            GridCurrentResult.Column(1).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(2).Width = CType(new_width, Int16)
            GridCurrentResult.Column(3).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(4).Width = CType(new_width, Int16)

            ' Four visible rows share the height less 4. A Height of 164 gives 160 / 4 = 40 per
            ' row, and the Int16 conversion rounds any fraction.
            new_height = (GridCurrentResult.Height - 4) / 4
            GridCurrentResult.Row(1).Height = CType(new_height, Int16)
            GridCurrentResult.Row(2).Height = CType(new_height, Int16)
            GridCurrentResult.Row(3).Height = CType(new_height, Int16)
            GridCurrentResult.Row(4).Height = CType(new_height, Int16)


            ' The bounds 0-4 match Rows = 5 and Cols = 5, hidden row 0 and column 0 included.
            For row_index = 0 To 4 Step 1
                For col_index = 0 To 4 Step 1
                    GridCurrentResult.Cell(row_index, col_index).FontName = "Arial"
                Next col_index
            Next row_index

            ' Relocked only after layout and fonts are complete.
            GridCurrentResult.Locked = True

        Catch ex As Exception
            ' Same reporting as the Wales routine. A failure before the relock leaves the grid
            ' unlocked and partly filled.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Ireland layout: the same geometry, column order and 12 point text as the Jersey layout, with
    ''' the same Actual, Target and PASS fields. The middle row shows reference figures read from
    ''' m_Ireland_Jersey_Primary_Energy_Reference and m_Ireland_Jersey_CO2_Reference instead of
    ''' notional ones.
    ''' </summary>
    Private Sub PopulateCompliance_Ireland()
        Try

            Dim row_index As Integer
            Dim col_index As Integer
            Dim orig_width As Double
            Dim new_width As Double
            Dim orig_height As Double
            Dim new_height As Double
            Dim font_size As Double

            GridCurrentResult.Locked = False
            GridCurrentResult.Cols = 5
            ' Five rows and five columns, as in the Jersey layout. The four row heights and the
            ' font loop below depend on these counts.
            GridCurrentResult.Rows = 5
            GridCurrentResult.FixedCols = 0
            GridCurrentResult.FixedRows = 0
            GridCurrentResult.Row(0).Visible = False
            GridCurrentResult.Column(0).Visible = False
            font_size = 12

            row_index = 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Actual"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Actual) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Reference"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' Reference figure in the slot where the Jersey layout shows a notional one. The PASS
            ' row below reads the shared flag as it stands, so this routine does not derive it
            ' from the reference value.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Reference) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy Target"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).Text = CStr(m_Ireland_Jersey_Primary_Energy_Target) + " kWh/m²/yr"
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 1).Text = "Primary Energy PASS"
            GridCurrentResult.Cell(row_index, 1).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 1).FontSize = font_size
            ' Shared with the Jersey layout, so both regimes show the same primary energy verdict
            ' for the same stored flag.
            GridCurrentResult.Cell(row_index, 2).Text = CStr(IIf(m_Ireland_Jersey_Primary_Energy_Pass, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 2).ForeColor = IIf(m_Ireland_Jersey_Primary_Energy_Pass, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 2).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 2).FontSize = font_size
            GridCurrentResult.Cell(row_index, 2).FontBold = True

            row_index = row_index + 1

            ' Restart at row 1 for the CO2 pair in columns 3-4. The increment above is
            ' overwritten.
            row_index = 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Actual"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Actual) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Reference"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            ' CO2 reference figure, shown with the same kgCO2/m²/yr suffix as the actual and
            ' target rows.
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Reference) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions Target"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).Text = CStr(m_Ireland_Jersey_CO2_Target) + " kgCO2/m²/yr"
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size

            row_index = row_index + 1
            GridCurrentResult.Cell(row_index, 3).Text = "CO2 Emissions PASS"
            GridCurrentResult.Cell(row_index, 3).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 3).FontSize = font_size
            ' Bold green or red CO2 verdict, read from the field the Jersey layout also uses.
            GridCurrentResult.Cell(row_index, 4).Text = CStr(IIf(m_Ireland_Jersey_CO2_Pass, "YES", "NO"))
            GridCurrentResult.Cell(row_index, 4).ForeColor = IIf(m_Ireland_Jersey_CO2_Pass, Color.Green, Color.Red)
            GridCurrentResult.Cell(row_index, 4).Alignment = FlexCell.Grid.AlignmentEnum.LeftCenter
            GridCurrentResult.Cell(row_index, 4).FontSize = font_size
            GridCurrentResult.Cell(row_index, 4).FontBold = True

            row_index = row_index + 1
            ' The same width split as the other layouts: 180 for each value column, and label
            ' columns of (Width - 360) / 2 - 2. A Width of 800 gives 218 each, for a visible total
            ' of 796.
            new_width = 180
            orig_width = (GridCurrentResult.Width - (2 * new_width)) / 2
            orig_width = orig_width - 2

            GridCurrentResult.Column(1).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(2).Width = CType(new_width, Int16)
            GridCurrentResult.Column(3).Width = CType(orig_width, Int16)
            GridCurrentResult.Column(4).Width = CType(new_width, Int16)

            ' Four visible rows share the height less 4. A Height of 164 gives 40 per row.
            new_height = (GridCurrentResult.Height - 4) / 4
            GridCurrentResult.Row(1).Height = CType(new_height, Int16)
            GridCurrentResult.Row(2).Height = CType(new_height, Int16)
            GridCurrentResult.Row(3).Height = CType(new_height, Int16)
            GridCurrentResult.Row(4).Height = CType(new_height, Int16)

            ' Arial on rows 0-4 and columns 0-4, matching the five rows and five columns set at
            ' the top.
            For row_index = 0 To 4 Step 1
                For col_index = 0 To 4 Step 1
                    GridCurrentResult.Cell(row_index, col_index).FontName = "Arial"
                Next col_index
            Next row_index

            GridCurrentResult.Locked = True

        Catch ex As Exception
            ' Same handling as the other two routines: the error is shown in a default message
            ' box, and the grid stays unlocked if the relock was not reached.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub


End Class
