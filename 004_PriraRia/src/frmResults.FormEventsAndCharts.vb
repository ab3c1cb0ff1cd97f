' Builds and maintains the results form's history of results runs and turns the comma-separated
' results text into charts. The shared list g_SBEMResultsArrayList is kept in step with
' GridSBEMSummary: grid row n holds list item n-1, and the newest run sits at list index 0, which
' is grid row 1. The parse methods scan a collection of text lines for a marker line and fill
' member arrays of titles and monthly values. The Populate methods read those arrays, so for a
' given results collection the parse methods must run before them, and before AddSBEMSettings.
' SetErrors and SetWarnings hide the charts and show only the message text.
Option Strict On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

#Region " Constants "

''' <summary>
''' Input markers are compared with whole results lines by exact string equality, so any change in
''' spacing or wording means the parser never starts; the OUTPUT constants are only chart titles.
''' </summary>
Private Const ENERGY_CONSUMPTION_BY_END_USES_TEXT_INPUT As String = "REPORT- Energy consumption by End Uses (kWh/m2): "
Private Const ENERGY_CONSUMPTION_BY_MONTHLY_END_USES_TEXT_OUTPUT As String = "Monthly Energy consumption by End Uses (kWh/m²/yr)"
Private Const ENERGY_CONSUMPTION_BY_END_USES_TEXT_OUTPUT As String = "Energy consumption by End Uses (kWh/m²/yr)"
Private Const ENERGY_CONSUMPTION_BY_FUEL_TYPE_TEXT_INPUT As String = "REPORT- Energy consumption by Fuel Type (kWh/m2): PROJECT"
Private Const ENERGY_CONSUMPTION_BY_MONTHLY_FUEL_TYPE_TEXT_OUTPUT As String = "Monthly Energy consumption by Fuel Type (kWh/m²/yr)"

#End Region


#Region " Grid Columns "

#End Region


#Region " Private members "

#End Region


#Region " Form Events "

    ''' <summary>
    ''' Compares exactly two checked history rows in a modal dialog. With fewer or more than two
    ''' checked, it only reports a message and shows no dialog.
    ''' </summary>
    Private Sub btnCompare_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles btnCompare.Click

        Dim iNumberSelected As Integer
        Dim iLoop As Integer
        Dim iIndex1 As Integer
        Dim iIndex2 As Integer

        ' The Using block disposes the dialog once the modal call returns, including when an
        ' exception is caught below.
        Using dlgBaseCaseCompare As New frmBaseCaseCompare

            Try

                'Make sure exactly 2 results are selected
                For iLoop = 1 To Me.GridSBEMSummary.Rows - 1
                    ' The scan starts at row 1 because row n maps to list item n-1; row 0 holds no
                    ' result.
                    If (Me.GridSBEMSummary.Cell(iLoop, 1).BooleanValue) Then iNumberSelected += 1
                Next iLoop

                If (iNumberSelected < 2) Then

                    ReportError("Please select 2 results sets to compare")

                ElseIf (iNumberSelected > 2) Then

                    ReportError("Please select only 2 results sets to compare")

                Else

                    'Get the index of the first results selected
                    For iLoop = 1 To Me.GridSBEMSummary.Rows - 1
                        If (Me.GridSBEMSummary.Cell(iLoop, 1).BooleanValue) Then
                            iIndex1 = iLoop
                            Exit For
                        End If
                    Next iLoop

                    'Get the index of the 2nd results selected
                    For iLoop = 1 To Me.GridSBEMSummary.Rows - 1
                        ' This loop does not exit early, so it keeps the last checked row other
                        ' than iIndex1. Because exactly two rows are checked, that is always the
                        ' other one.
                        If (iLoop <> iIndex1) AndAlso (Me.GridSBEMSummary.Cell(iLoop, 1).BooleanValue) Then
                            iIndex2 = iLoop
                        End If
                    Next iLoop

                    ' Subtracting one converts grid rows to list positions. For example, checked
                    ' rows 1 and 3 pass list items 0 and 2, in that order.
                    dlgBaseCaseCompare.PopulateBaseCase(DirectCast(g_SBEMResultsArrayList.Item(iIndex1 - 1), clsSBEMResult), _
                                DirectCast(g_SBEMResultsArrayList.Item(iIndex2 - 1), clsSBEMResult))
                    ShowDialogWithDoEventsAfterwards(dlgBaseCaseCompare, Me)

                End If


            Catch ex As Exception

                ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Clears the history except the most recent run, which sits in grid row 1 and list item 0.
    ''' </summary>
    Private Sub btnRemoveAll_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles btnRemoveAll.Click

        While (Me.GridSBEMSummary.Rows > 2)
            ' Removing list item 1 and grid row 2 together keeps the row-to-item mapping intact.
            ' Each pass shifts the later entries up until only the header and row 1 remain.
            g_SBEMResultsArrayList.RemoveAt(1)
            Me.GridSBEMSummary.RemoveItem(2)
        End While

    End Sub

    ''' <summary>
    ''' Removes every checked history row except the current run. If row 1 is checked, nothing is
    ''' removed at all, even when other rows are also checked.
    ''' </summary>
    Private Sub btnRemove_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles btnRemove.Click

        Dim iLoop As Integer
        Dim bFound As Boolean
        Dim bFinished As Boolean

        ' Unlike btnCompare, the checked state here is read from the cell text "1", not from
        ' BooleanValue.
        If (Me.GridSBEMSummary.Cell(1, 1).Text = "1") Then

            'Don't allow the current run to be removed
            ReportError("Cannot remove most recent entry")
            Exit Sub

        End If


        'All good so remove any selected items
        bFinished = False
        ' Each removal shifts the rows below it up by one, so the scan restarts from row 2 after
        ' every removal. For example, with rows 3 and 5 checked, the first pass removes row 3, and
        ' old row 5 becomes row 4. The second pass removes row 4, and the third finds nothing and
        ' ends the loop.
        While Not bFinished

            bFound = False
            For iLoop = 2 To Me.GridSBEMSummary.Rows - 1
                If (Me.GridSBEMSummary.Cell(iLoop, 1).Text = "1") Then
                    ' The list item is removed before the grid row, both at the same mapped
                    ' position, so the two stay aligned.
                    g_SBEMResultsArrayList.RemoveAt(iLoop - 1)
                    Me.GridSBEMSummary.RemoveItem(iLoop)
                    bFound = True
                    Exit For
                End If
            Next iLoop

            bFinished = Not bFound

        End While

    End Sub

    ''' <summary>
    ''' Copies the values last parsed into the form's members onto m_cSBEMResult, labels it with the
    ''' given description and adds it to the shared history list. It relies on
    ''' m_EnergyConsumptionByEndUses already being filled by ParseEnergyConsumptionByEndUses.
    ''' </summary>
    Private Sub AddSBEMSettings( _
        ByVal sDecription As String)

        'public members
        m_cSBEMResult.SetValues(m_EnergyConsumptionByEndUses)

        m_cSBEMResult.TER = Me.m_TER
        m_cSBEMResult.NOTIONAL = Me.m_NOTIONAL
        m_cSBEMResult.BER = Me.m_BER

        m_cSBEMResult.Description = sDecription

        m_cSBEMResult.DateCreated = Me.m_DateCreated
        m_cSBEMResult.RESULT = Me.m_RESULT
        m_cSBEMResult.TER_BAND = Me.m_TER_BAND
        m_cSBEMResult.TYPICAL = Me.m_TYPICAL
        m_cSBEMResult.TYPICAL_BAND = Me.m_TYPICAL_BAND
        m_cSBEMResult.BER_BAND = Me.m_BER_BAND
        m_cSBEMResult.SER = Me.m_SER
        m_cSBEMResult.SER_BAND = Me.m_SER_BAND
        m_cSBEMResult.BER_IMPROVED = Me.m_BER_IMPROVED
        m_cSBEMResult.BER_IMPROVED_BAND = Me.m_BER_IMPROVED_BAND
        m_cSBEMResult.EPC_RATING = Me.m_EPC_RATING
        m_cSBEMResult.RESULT_SCREEN_MODE = Me.m_RESULT_SCREEN_MODE
        m_cSBEMResult.Ireland_Jersey_CO2_Actual = Me.m_Ireland_Jersey_CO2_Actual
        m_cSBEMResult.Ireland_Jersey_CO2_Reference = Me.m_Ireland_Jersey_CO2_Reference
        m_cSBEMResult.Ireland_Jersey_CO2_Target = Me.m_Ireland_Jersey_CO2_Target
        m_cSBEMResult.Ireland_Jersey_CO2_CPC = Me.m_Ireland_Jersey_CO2_CPC
        ' The pass flags are stored as integers on the result object, so they are converted with
        ' CInt here and for primary energy below.
        m_cSBEMResult.Ireland_Jersey_CO2_PASS = CInt(Me.m_Ireland_Jersey_CO2_Pass)
        m_cSBEMResult.Ireland_Jersey_CO2_Notional = Me.m_Ireland_Jersey_CO2_Notional
        m_cSBEMResult.Ireland_Jersey_CO2_Rating = Me.m_Ireland_Jersey_CO2_Rating
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_Actual = Me.m_Ireland_Jersey_Primary_Energy_Actual
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_Reference = Me.m_Ireland_Jersey_Primary_Energy_Reference
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_EPC = Me.m_Ireland_Jersey_Primary_Energy_EPC
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_Target = Me.m_Ireland_Jersey_Primary_Energy_Target
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_PASS = CInt(Me.m_Ireland_Jersey_Primary_Energy_Pass)
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_Notional = Me.m_Ireland_Jersey_Primary_Energy_Notional
        m_cSBEMResult.Ireland_Jersey_Primary_Energy_Rating = Me.m_Ireland_Jersey_Primary_Energy_Rating

        m_cSBEMResult.Wales_PEC_Actual = Me.m_Wales_PEC_Actual
        m_cSBEMResult.Wales_PEC_Notional = Me.m_Wales_PEC_Notional
        m_cSBEMResult.Wales_PEC_IF = Me.m_Wales_PEC_IF
        m_cSBEMResult.Wales_PEC_RB = Me.m_Wales_PEC_RB
        m_cSBEMResult.Wales_PEC_RED = Me.m_Wales_PEC_RED
        m_cSBEMResult.Wales_PEC_TPEC = Me.m_Wales_PEC_TPEC
        m_cSBEMResult.Wales_PEC_Result = Me.m_Wales_PEC_Result
        m_cSBEMResult.Wales_PEC_PASS = Me.m_Wales_PEC_PASS


        m_cSBEMResult.Wales_Criterion1_Result = Me.m_Wales_Criterion1_Result
        m_cSBEMResult.Wales_Criterion1_PASS = Me.m_Wales_Criterion1_PASS


        ' Inserting at index 0 keeps the newest result first, matching grid row 1, which btnRemove
        ' protects as the current run.
        g_SBEMResultsArrayList.Insert(0, m_cSBEMResult)

    End Sub

    ''' <summary>
    ''' Switches the form to a text-only error view. It shows the message in red, hides the image
    ''' buttons and the tab control that holds the charts, and names the program in the caption.
    ''' </summary>
    Public Sub SetErrors( _
        ByVal strErrors As String, _
        ByVal pProgramName As String)

        Try

            Me.txtResults.ForeColor = Color.Red
            Me.txtResults.Text = strErrors
            Me.txtResults.Visible = True
            Me.btnCopyImage.Visible = False
            Me.btnSaveImage.Visible = False
            ' Centres OK horizontally on the form width. For example, a width of 400 and a button
            ' width of 80 give Left = 200 - 40 = 160.
            Me.btnOK.Left = CInt((Me.Width / 2) - (Me.btnOK.Width / 2))
            Me.Text = "Errors/Warnings in " & pProgramName & " Output"

            Me.tabctrlResults.Visible = False

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            ' If the layout change fails, the form is hidden after the error is reported, so a
            ' half-configured view is not left on screen.
            Me.Hide()

        End Try

    End Sub

    ''' <summary>
    ''' Same layout change as SetErrors, including red text; only the caption differs.
    ''' </summary>
    Public Sub SetWarnings( _
        ByVal strErrors As String, _
        ByVal pProgramName As String)

        Try

            Me.txtResults.ForeColor = Color.Red
            Me.txtResults.Text = strErrors
            Me.txtResults.Visible = True
            Me.btnCopyImage.Visible = False
            Me.btnSaveImage.Visible = False
            Me.btnOK.Left = CInt((Me.Width / 2) - (Me.btnOK.Width / 2))
            Me.Text = "Warnings in Output"
            Me.Text = "Warnings in " & pProgramName & " Output"

            Me.tabctrlResults.Visible = False

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            Me.Hide()

        End Try

    End Sub


    ''' <summary>
    ''' Hides rather than closes, so the form instance and its parsed members remain available to
    ''' the caller.
    ''' </summary>
    Private Sub btnOK_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles btnOK.Click

        Try

            Me.Hide()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first, so returning to the form never leaves the
    ''' results text highlighted.
    ''' </summary>
    Private Sub frmResults_Activated( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles Me.Activated

        Try

            'set the result text box to contain no selection
            Me.txtResults.Select(0, 0)

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

#End Region


#Region " Populate Chart "


    ''' <summary>
    ''' Reads the end-use table that follows the marker line. Line states count from the marker as
    ''' 0: state 2 holds the column titles, states 3 and 4 are skipped, and states 5 to 16 are the
    ''' twelve monthly rows.
    ''' </summary>
    Private Sub ParseEnergyConsumptionByEndUses( _
        ByVal colResults As Collection)

        Dim strCurrent As String = ""
        Dim inState As Integer = -1
        Dim iIndex As Integer
        Dim jIndex As Integer
        Dim strWork As String
        Dim chDelimiter As Char() = {","c}
        Dim column As Integer
        Dim strings() As String
        Dim column2 As Integer
        Dim strings2() As String

        For Each strCurrent In colResults
            ' A repeat of the marker resets the state to 0, so a later table under the same marker
            ' restarts the read.
            If strCurrent = ENERGY_CONSUMPTION_BY_END_USES_TEXT_INPUT Then
                inState = 0
            End If

            'If we are looking for the data, go to it
            If inState > -1 Then
                ' Lines before the marker are ignored because inState stays at -1 until the marker
                ' is seen.
                If inState = 2 Then
                    'get the title text
                    jIndex = 0
                    strings = strCurrent.Split(chDelimiter)

                    For iIndex = 0 To 8

                        ' Of fields 0 to 8, fields 1, 2, 3, 4, 5 and 8 are kept, giving six titles
                        ' at positions 0 to 5. A line with fewer than nine fields raises an index
                        ' exception, which this method does not catch.
                        If iIndex <> 0 And iIndex <> 6 And iIndex <> 7 Then
                            m_EnergyConsumptionByEndUsesTitles(jIndex) = strings(iIndex)
                            jIndex = jIndex + 1
                        End If
                    Next
                End If

                If inState >= 5 And inState <= 16 Then
                    'get the results
                    strings2 = strCurrent.Split(chDelimiter)
                    column2 = 0

                    For iIndex = 0 To 8
                        If iIndex <> 0 And iIndex <> 6 And iIndex <> 7 Then
                            ' State 5 fills month row 0 and state 16 fills row 11. For example,
                            ' field 8 of the state-7 line lands in (2, 5).
                            m_EnergyConsumptionByEndUses(inState - 5, column2) = SafeCDbl(strings2(iIndex), False)
                            column2 = column2 + 1
                        End If
                    Next iIndex
                End If

                ' Stops right after the twelfth monthly row, so the rest of the collection is not
                ' scanned.
                If inState >= 16 Then
                    Exit For
                End If

                'update state after new row of file has been processed
                inState = inState + 1

            End If

        Next

    End Sub

    ''' <summary>
    ''' Reads the fuel-type table after its marker, using the same state numbering as the end-use
    ''' parser. It keeps fields 1 to 11 as eleven series and also takes one value for
    ''' m_TotalKGofCO2Perm2.
    ''' </summary>
    Private Sub ParseEnergyConsumptionByFuelType( _
        ByVal colResults As Collection)

        Dim inState As Integer = -1
        Dim strCurrent As String = ""
        Dim iIndex As Integer
        Dim jIndex As Integer
        Dim strWork As String
        Dim chDelimiter As Char() = {","c}
        Dim column As Integer
        Dim strings() As String
        Dim column2 As Integer
        Dim strings2() As String

        'search collection in order to locate relevant Ressults
        For Each strCurrent In colResults

            If strCurrent = ENERGY_CONSUMPTION_BY_FUEL_TYPE_TEXT_INPUT Then
                inState = 0
            End If

            'If we are looking for the data, go to it
            If inState > -1 Then

                If inState = 2 Then
                    'get the title text
                    jIndex = 0
                    strings = strCurrent.Split(chDelimiter)

                    ' Every field except field 0 is kept, so each title line and data line must
                    ' have at least twelve fields.
                    For iIndex = 0 To 11
                        If iIndex <> 0 Then
                            m_EnergyConsumptionByFuelTypeTitles(jIndex) = strings(iIndex)
                            jIndex = jIndex + 1
                        End If
                    Next
                End If

                If inState >= 5 And inState <= 16 Then

                    'get the results
                    strings2 = strCurrent.Split(chDelimiter)
                    column2 = 0

                    For iIndex = 0 To 11
                        If iIndex <> 0 Then
                            ' Month rows follow the same mapping as the end-use parser: state 5 is
                            ' row 0 and state 16 is row 11, here across eleven columns.
                            m_EnergyConsumptionByFuelType(inState - 5, column2) = SafeCDbl(strings2(iIndex), False)
                            column2 = column2 + 1
                        End If
                    Next iIndex

                End If

                ' The state of the line used for m_TotalKGofCO2Perm2, its field index and the
                ' state at which scanning stops are all taken from the shared grid-column
                ' constants named here. Changing those constants therefore also moves where this
                ' parser reads.
                If inState = RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING Then

                    'get the results
                    strings = strCurrent.Split(chDelimiter)
                    m_TotalKGofCO2Perm2 = SafeCDbl(strings(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL), False)

                End If

                If inState >= RESULT_HISTORY_GRID_COL_CO2_REFERENCE Then
                    Exit For
                End If

                'update state after new row of file has been processed
                inState = inState + 1

            End If

        Next


    End Sub

    ''' <summary>
    ''' Loads the twelve months of the six end-use series into the monthly chart. Row 0 of the array
    ''' holds series titles and column 0 holds month labels.
    ''' </summary>
    Private Sub PopulateMonthlyEnergyConsumptionByEndUsesChart()

        Dim iIndex As Integer

        ' The bounds are inclusive, giving 13 rows (header plus twelve months) and 7 columns
        ' (label plus six series).
        Dim varData(12, 6) As Object

        varData(0, 0) = "Month"
        varData(1, 0) = "JAN"
        varData(2, 0) = "FEB"
        varData(3, 0) = "MAR"
        varData(4, 0) = "APR"
        varData(5, 0) = "MAY"
        varData(6, 0) = "JUN"
        varData(7, 0) = "JUL"
        varData(8, 0) = "AUG"
        varData(9, 0) = "SEP"
        varData(10, 0) = "OCT"
        varData(11, 0) = "NOV"
        varData(12, 0) = "DEC"

        For iIndex = 1 To 6

            varData(0, iIndex) = Me.m_EnergyConsumptionByEndUsesTitles(iIndex - 1)

            For jIndex = 1 To 12

                ' Array cells are offset by one from the parsed data. For example, varData(1, 1)
                ' holds the January value of the first series, m_EnergyConsumptionByEndUses(0, 0).
                varData(jIndex, iIndex) = CObj(Me.m_EnergyConsumptionByEndUses(jIndex - 1, iIndex - 1))

            Next
        Next


        ' DataPoints.Item(-1) applies the colour to the whole series. Series 1 to 6 follow the
        ' order of the parsed columns, so reordering the parse changes which colour each end use
        ' gets.
        With Me.AxMSChartMonthEndUses.Plot.SeriesCollection

            'DHW colour
            .Item(1).DataPoints.Item(-1).EdgePen.VtColor.Set(200, 0, 0)
            .Item(1).DataPoints.Item(-1).Brush.FillColor.Set(200, 0, 0)

            'Heating colour
            .Item(2).DataPoints.Item(-1).Brush.FillColor.Set(0, 200, 0)

            'Cooling colour
            .Item(3).DataPoints.Item(-1).Brush.FillColor.Set(0, 0, 200)

            'Auxiliary Energy colour
            .Item(4).DataPoints.Item(-1).Brush.FillColor.Set(200, 200, 0)

            'Lighting Energy colour
            .Item(5).DataPoints.Item(-1).Brush.FillColor.Set(200, 0, 200)

            'Equipment Energy colour
            .Item(6).DataPoints.Item(-1).Brush.FillColor.Set(0, 200, 200)

        End With

        ' Assigning ChartData replaces the chart's whole data grid with the array built above.
        Me.AxMSChartMonthEndUses.ChartData = varData

        With Me.AxMSChartMonthEndUses

            .Title.Text = ENERGY_CONSUMPTION_BY_MONTHLY_END_USES_TEXT_OUTPUT

            .Title.VtFont.Name = "Arial"
            .Title.VtFont.Size = 12
            .Plot.AutoLayout = True

            .Title.Location.LocationType = MSChart20Lib.VtChLocationType.VtChLocationTypeTopLeft

        End With


    End Sub
    ''' <summary>
    ''' Draws annual end-use totals as one category with seven series: the six yearly sums plus a
    ''' TOTAL series.
    ''' </summary>
    Private Sub PopulateEnergyConsumptionByEndUsesChart()

        Dim iIndex As Integer

        ' Two rows of seven cells: row 0 is series titles and row 1 is values; there is no label
        ' column.
        Dim varData(1, 6) As Object
        For iIndex = 0 To 5
            varData(0, iIndex) = Me.m_EnergyConsumptionByEndUsesTitles(iIndex)
        Next

        varData(0, 6) = "TOTAL"

        'Create array of column totals
        Dim dblColumnTotal(5) As Double
        Dim jIndex As Integer
        ' Each yearly sum adds the twelve monthly values of one end-use column.
        For iIndex = 0 To 5
            For jIndex = 0 To 11
                dblColumnTotal(iIndex) += Me.m_EnergyConsumptionByEndUses(jIndex, iIndex)
            Next
            varData(1, iIndex) = CObj(dblColumnTotal(iIndex))
        Next

        'Calculate and write the totals column
        Dim StackTotal As Double = 0
        ' TOTAL adds only the first five yearly sums, indices 0 to 4. For example, sums of 10, 20,
        ' 5, 3, 8 and 12 give a TOTAL of 46, with the sixth value left out.
        For iIndex = 0 To 4
            StackTotal += dblColumnTotal(iIndex)
        Next
        varData(1, 6) = CObj(StackTotal)

        Me.AxMSChartEndUses.ChartData = varData

        'Remove labels from x-axis
        With Me.AxMSChartEndUses.DataGrid
            ' Blanks the single category label so no text appears under the bars.
            .RowLabel(1, 1) = ""
        End With

        With Me.AxMSChartEndUses.Plot.SeriesCollection
            'DHW colour
            .Item(1).DataPoints.Item(-1).EdgePen.VtColor.Set(250, 0, 0)
            .Item(1).DataPoints.Item(-1).Brush.FillColor.Set(200, 0, 0)

            'Heating colour
            .Item(2).DataPoints.Item(-1).Brush.FillColor.Set(0, 200, 0)

            'Cooling colour
            .Item(3).DataPoints.Item(-1).Brush.FillColor.Set(0, 0, 200)

            'Auxiliary Energy colour
            .Item(4).DataPoints.Item(-1).Brush.FillColor.Set(200, 200, 0)

            'Lighting Energy colour
            .Item(5).DataPoints.Item(-1).Brush.FillColor.Set(200, 0, 200)

            'Equipment Energy colour
            .Item(6).DataPoints.Item(-1).Brush.FillColor.Set(0, 200, 200)

            'Column total colour
            .Item(7).DataPoints.Item(-1).Brush.FillColor.Set(30, 100, 0)

        End With

        'Set the chart title
        With Me.AxMSChartEndUses
            .Title.Text = ENERGY_CONSUMPTION_BY_END_USES_TEXT_OUTPUT

            .Title.VtFont.Name = "Arial"
            .Title.VtFont.Size = 12
            .Plot.AutoLayout = True

            .Title.Location.LocationType = MSChart20Lib.VtChLocationType.VtChLocationTypeTopLeft

        End With

    End Sub

    ''' <summary>
    ''' Loads the twelve months of the eleven fuel-type series into the monthly fuel chart, with the
    ''' same layout and one-cell offset as the end-use monthly chart.
    ''' </summary>
    Private Sub PopulateMonthlyEnergyConsumptionByFuelTypeChart()

        Dim iIndex As Integer

        ' Bounds give 13 rows (header plus twelve months) by 12 columns (label plus eleven
        ' series).
        Dim varData(12, 11) As Object

        varData(0, 0) = "Month"
        varData(1, 0) = "JAN"
        varData(2, 0) = "FEB"
        varData(3, 0) = "MAR"
        varData(4, 0) = "APR"
        varData(5, 0) = "MAY"
        varData(6, 0) = "JUN"
        varData(7, 0) = "JUL"
        varData(8, 0) = "AUG"
        varData(9, 0) = "SEP"
        varData(10, 0) = "OCT"
        varData(11, 0) = "NOV"
        varData(12, 0) = "DEC"

        For iIndex = 1 To 11

            varData(0, iIndex) = Me.m_EnergyConsumptionByFuelTypeTitles(iIndex - 1)

            For jIndex = 1 To 12

                varData(jIndex, iIndex) = CObj(Me.m_EnergyConsumptionByFuelType(jIndex - 1, iIndex - 1))

            Next
        Next

        ' No series colours are set for this chart, so the chart control's default colours apply.
        Me.AxMSChartMonthFuelType.ChartData = varData

        With Me.AxMSChartMonthFuelType

            .Title.Text = ENERGY_CONSUMPTION_BY_MONTHLY_FUEL_TYPE_TEXT_OUTPUT

            .Title.VtFont.Name = "Arial"
            .Title.VtFont.Size = 12
            .Plot.AutoLayout = True

            .Title.Location.LocationType = MSChart20Lib.VtChLocationType.VtChLocationTypeTopLeft

        End With


    End Sub

#End Region

End Class
