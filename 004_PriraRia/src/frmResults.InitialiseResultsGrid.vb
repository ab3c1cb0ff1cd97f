' Sets up the results history grid and the caption above it on the results form. A note spelling
' out each rule code is built first, then the grid is emptied, sized to 30 columns, given widths
' and wrapped header texts, and has its data columns locked. Which columns are visible then
' depends on whether the analysis in m_TypeOfAnalysis is for Ireland or Jersey, for Wales building
' regulations, or neither. Column positions come from the RESULT_HISTORY_GRID_COL_ constants plus
' some literal indexes, so any code that fills rows must use the same numbering. Grid layout is
' suspended for the whole setup and resumed at the end.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

#Region "Form Scope Variables - Private"

#End Region

#Region "Form Scope Variables - Constant"

    ''' <summary>
    ''' Zero-based grid column indexes. Column 0 is hidden, column 1 holds the checkbox, and columns
    ''' 2 to 9 are addressed by literal numbers in the method below.
    ''' </summary>
    Private Const RESULT_HISTORY_GRID_COL_RESULT As Integer = 10

    'CO2
    Private Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE As Integer = 14
    ''' <summary>
    ''' Column 16, between the target and pass columns, has no constant and is addressed as a
    ''' literal number for the notional primary energy value.
    ''' </summary>
    Private Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET As Integer = 15
    Private Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS As Integer = 17
    Private Const RESULT_HISTORY_GRID_COL_CO2_ACTUAL As Integer = 18
    Private Const RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING As Integer = 19
    Private Const RESULT_HISTORY_GRID_COL_CO2_REFERENCE As Integer = 20
    Private Const RESULT_HISTORY_GRID_COL_CO2_TARGET As Integer = 21
    Private Const RESULT_HISTORY_GRID_COL_CO2_NOTIONAL As Integer = 22
    Private Const RESULT_HISTORY_GRID_COL_CO2_PASS As Integer = 23

    ''' <summary>
    ''' Columns used only when the analysis is for Wales building regulations.
    ''' </summary>
    Private Const RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET As Integer = 25
    Private Const RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL As Integer = 26
    Private Const RESULT_HISTORY_GRID_COL_WALES_PEC_PASS As Integer = 27
    Private Const RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS As Integer = 28

    ''' <summary>
    ''' Highest column index: the grid is sized to this plus one, giving 30 columns numbered 0 to
    ''' 29. It must stay the last column, because ExtendLastCol stretches the last column to fill
    ''' the grid width.
    ''' </summary>
    Private Const RESULT_HISTORY_GRID_COL_DESCRIPTION As Integer = 29

#End Region

    ''' <summary>
    ''' Rebuilds the caption text and the whole grid layout from scratch, and sets column visibility
    ''' from the current analysis type. Any rows already in the grid are dropped.
    ''' </summary>
    Private Sub InitialiseResultsGrid()

        Dim strNote As StringBuilder
        Dim blnIsIrelandOrJersey As Boolean
        Dim blnIsWales As Boolean

        ' Collects the caption text piece by piece before it is assigned to the label in one go.
        strNote = New StringBuilder

        strNote.Append("Current and previous results")

        strNote.Append(vbNewLine.ToString)

        strNote.Append("Note to Rule: ")

        ' Each rule is written as the text TEXT_RESULT_SCREEN_MODE gives for that mode with True,
        ' then " = ", then the text for the same mode with False. Rules are separated by ", ", so
        ' the caption reads like "Note to Rule: X = Y (...), X2 = Y2, ...".
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION, True))
        strNote.Append(" = " & TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION, False) & " (")
        ' Only the building regulation entry adds a bracketed list of the three regulations it
        ' covers.
        strNote.Append("England Building Regulations Part L 2013")
        strNote.Append(", ")
        strNote.Append("Northern Ireland Building Regulations Part F 2012")
        strNote.Append(", ")
        strNote.Append("Scottish Building Regulations 2010")
        strNote.Append(")")

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION_WALES, True))
        strNote.Append(" = " & TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION_WALES, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION_IRELAND, True))
        strNote.Append(" = " & TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BUILDING_REGULATION_IRELAND, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_ENGLAND, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_ENGLAND, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_NORTHERN_IRELAND, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_NORTHERN_IRELAND, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_SCOTLAND, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_SCOTLAND, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_WALES, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_WALES, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_IRELAND, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.EPC_IRELAND, False))

        strNote.Append(", ")

        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BBLJ, True))
        strNote.Append(" = ")
        strNote.Append(TEXT_RESULT_SCREEN_MODE(eRESULT_SCREEN_MODE.BBLJ, False))

        ' The label shows the caption on two lines: the heading, then the note to Rule.
        Me.lblCurrentAndPrevious.Text = strNote.ToString

        'Disable control redraws
        Me.GridSBEMSummary.SuspendLayout()

        'Clear the grid
        With Me.GridSBEMSummary

            ' Shrinking to one column and one row first clears rows and columns left over from an
            ' earlier call, before the grid is grown to its full size.
            .Cols = 1
            .Rows = 1

            ' With DESCRIPTION at 29, this makes 30 columns, and Rows = 1 leaves only the header
            ' row.
            .Cols = RESULT_HISTORY_GRID_COL_DESCRIPTION + 1
            ' Column 0 is the fixed column and is hidden, so the visible grid starts at the
            ' checkbox column.
            .FixedCols = 1
            .Rows = 1

            .Column(0).Visible = False

            .Column(1).Width = 16
            ' Narrow checkbox column with no header text. It is the only column after 0 that the
            ' locking loop leaves editable.
            .Column(1).CellType = FlexCell.Grid.CellTypeEnum.CheckBox

            .Column(2).Width = 110
            .Cell(0, 2).Text = "Creation Date"

            ' REGULATION
            .Column(3).Width = 50
            ' Columns 3 to 9 are set by literal index, so the order of these statements does not
            ' affect where each column appears.
            .Cell(0, 3).Text = "Rule"

            ' Target TER
            .Column(6).Width = 52
            .Cell(0, 6).Text = "TER"

            .Column(5).Width = 52
            .Cell(0, 5).Text = "Notional"

            .Column(7).Width = 52
            .Cell(0, 7).Text = "Typical"

            ' Seasonal energy rating
            .Column(8).Width = 52
            .Cell(0, 8).Text = "SER"

            .Column(4).Width = 52
            .Cell(0, 4).Text = "BER"

            ' CO2 emissions rating
            .Column(9).Width = 52
            .Cell(0, 9).WrapText = True
            .Cell(0, 9).Text = "BER" & vbNewLine & "improved"

            ' Result
            .Column(RESULT_HISTORY_GRID_COL_RESULT).Width = 52
            .Cell(0, RESULT_HISTORY_GRID_COL_RESULT).Text = "Result"

            ' EPC_RATING
            .Column(RESULT_HISTORY_GRID_COL_EPC_RATING).Width = 52
            .Cell(0, RESULT_HISTORY_GRID_COL_EPC_RATING).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_EPC_RATING).Text = "EPC" & vbNewLine & "Rating"

            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Width = 52

            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Width = 52

            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Width = 52

            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Width = 52

            .Column(RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Width = 65

            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).WrapText = True

            ' The Wales headers use three lines each, joined with vbNewLine, and they wrap because
            ' WrapText was set just above.
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Text = "BR W" & vbNewLine & "Primary Energy" & vbNewLine & "Actual (BPEC)"
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Text = "BR W" & vbNewLine & "Primary Energy" & vbNewLine & "Target (TPEC)"
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Text = "BR W" & vbNewLine & "Primary Energy" & vbNewLine & "Notional"
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Text = "BR W" & vbNewLine & "Primary Energy" & vbNewLine & "PASS"
            .Cell(0, RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Text = "BR W" & vbNewLine & "Criterion 1" & vbNewLine & "PASS"

            ' COL_COMMENT
            .Column(RESULT_HISTORY_GRID_COL_DESCRIPTION).Width = 100
            .Cell(0, RESULT_HISTORY_GRID_COL_DESCRIPTION).Text = "Description"

            ' Stretches the description column, the last one, to fill any space left over in the
            ' grid.
            Me.GridSBEMSummary.ExtendLastCol = True


            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).WrapText = True
            ' The Ireland and Jersey headers have four or five lines, such as the Reference
            ' headers split as "Refer-" and "ence". The 68-unit header row height set below is
            ' there to fit them.
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Text = "IRL/BBLJ" _
                & vbNewLine & "Primary" _
                & vbNewLine & "Energy" _
                & vbNewLine & "Actual"

            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Text = "IRL/BBLJ" _
                & vbNewLine & "Primary" _
                & vbNewLine & "Energy" _
                & vbNewLine & "Refer-" _
                & vbNewLine & "ence"

            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Text = "IRL/BBLJ" _
                & vbNewLine & "Primary" _
                & vbNewLine & "Energy" _
                & vbNewLine & "Target"

            ' Literal column 16 is the notional primary energy column. It sits between TARGET (15)
            ' and PASS (17).
            .Column(16).Width = 50
            .Cell(0, 16).WrapText = True
            .Cell(0, 16).Text = "IRL/BBLJ" _
                & vbNewLine & "Primary" _
                & vbNewLine & "Energy" _
                & vbNewLine & "Notional"

            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Text = "IRL/BBLJ" _
            & vbNewLine & "Primary" _
            & vbNewLine & "Energy" _
            & vbNewLine & "Pass"

            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Text = "IRL/BBLJ" _
                & vbNewLine & "Primary" _
                & vbNewLine & "Energy" _
                & vbNewLine & "Rating" _
                & vbNewLine & "Actual"

            .Column(RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Text = "IRL/BBLJ" _
            & vbNewLine & "CO2" _
            & vbNewLine & "Actual"

            .Column(RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Text = "IRL/BBLJ" _
                & vbNewLine & "CO2" _
                & vbNewLine & "Refer-" _
                & vbNewLine & "ence"

            .Column(RESULT_HISTORY_GRID_COL_CO2_TARGET).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_TARGET).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_TARGET).Text = "IRL/BBLJ" _
                & vbNewLine & "CO2" _
                & vbNewLine & "Target"

            .Column(RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Text = "IRL/BBLJ" _
                & vbNewLine & "CO2" _
                & vbNewLine & "Notional"

            .Column(RESULT_HISTORY_GRID_COL_CO2_PASS).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_PASS).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_PASS).Text = "IRL/BBLJ" _
            & vbNewLine & "CO2" _
            & vbNewLine & "Pass"

            .Column(RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Width = 50
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).WrapText = True
            .Cell(0, RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Text = "IRL/BBLJ" _
            & vbNewLine & "CO2" _
            & vbNewLine & "Rating" _
            & vbNewLine & "Actual"

            'Make the header row taller to accommodate the wrapped header text
            .Row(0).Height = 68

            ' Lock the columns
            Dim I As Integer
            Dim intRow As Integer
            'Column indexing is zero-based

            For I = 2 To Me.GridSBEMSummary.Cols - 1
                ' Loops from 2 to Cols - 1, which is 2 to 29, so only the hidden column 0 and the
                ' checkbox column 1 stay unlocked.
                Me.GridSBEMSummary.Column(I).Locked = True

            Next I

        End With

        ' The two flags drive all the visibility rules below. Neither flag set is the default
        ' England, Northern Ireland and Scotland layout.
        blnIsIrelandOrJersey = (IsCalculationForIreland(m_TypeOfAnalysis) Or IsCalculationForJersey(m_TypeOfAnalysis))
        blnIsWales = (IsCalculationForBRWales(m_TypeOfAnalysis))

        With Me.GridSBEMSummary

            'Show the common ones
            .Column(1).Visible = True
            .Column(2).Visible = True
            .Column(3).Visible = True

            ' BER, notional and TER stay visible for the default layout and for Wales, and are
            ' hidden for Ireland or Jersey.
            .Column(4).Visible = Not blnIsIrelandOrJersey
            .Column(6).Visible = Not blnIsIrelandOrJersey
            .Column(5).Visible = Not blnIsIrelandOrJersey
            ' Typical, SER and BER improved appear only in the default layout, so Wales hides them
            ' as well.
            .Column(7).Visible = Not blnIsWales And Not blnIsIrelandOrJersey
            .Column(8).Visible = Not blnIsWales And Not blnIsIrelandOrJersey
            .Column(9).Visible = Not blnIsWales And Not blnIsIrelandOrJersey

            .Column(RESULT_HISTORY_GRID_COL_RESULT).Visible = Not blnIsIrelandOrJersey
            ' The EPC rating follows the same rule as columns 7 to 9, while Result is also shown
            ' for Wales.
            .Column(RESULT_HISTORY_GRID_COL_EPC_RATING).Visible = Not blnIsWales And Not blnIsIrelandOrJersey

            'Show the country specific ones
            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL).Visible = blnIsIrelandOrJersey
            ' All primary energy and CO2 columns from 11 to 23 are shown only for Ireland or
            ' Jersey.
            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING).Visible = blnIsIrelandOrJersey

            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET).Visible = blnIsIrelandOrJersey
            .Column(16).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS).Visible = blnIsIrelandOrJersey

            .Column(RESULT_HISTORY_GRID_COL_CO2_ACTUAL).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_CO2_ACTUAL_RATING).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_CO2_REFERENCE).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_CO2_TARGET).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_CO2_NOTIONAL).Visible = blnIsIrelandOrJersey
            .Column(RESULT_HISTORY_GRID_COL_CO2_PASS).Visible = blnIsIrelandOrJersey

            ' The Wales primary energy and criterion 1 columns are shown only for Wales.
            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL).Visible = blnIsWales
            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_NOTIONAL).Visible = blnIsWales
            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_TARGET).Visible = blnIsWales
            .Column(RESULT_HISTORY_GRID_COL_WALES_PEC_PASS).Visible = blnIsWales
            .Column(RESULT_HISTORY_GRID_COL_WALES_CRITERION_1_PASS).Visible = blnIsWales

            'Always show the comment column
            .Column(RESULT_HISTORY_GRID_COL_DESCRIPTION).Visible = True

        End With

        'Allow the multi line wrap in the comment col
        'to match the original behaviour
        With Me.GridSBEMSummary
            ' Covers data rows only, from 1 to Rows - 1, leaving header row 0 as set above.
            For intRow = 1 To .Rows - 1
                .Cell(intRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).WrapText = True
                .Cell(intRow, RESULT_HISTORY_GRID_COL_DESCRIPTION).Alignment = FlexCell.Grid.AlignmentEnum.LeftTop
                ' AutoFit sizes each row height to its wrapped description text, top-left aligned.
                .Row(intRow).AutoFit()

            Next intRow

        End With

        'Re-enable control redraws
        Me.GridSBEMSummary.ResumeLayout()

    End Sub

End Class
