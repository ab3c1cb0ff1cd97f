' Reads SBEM result CSV text, held as a 1-based Collection of lines, into the form's m_ result
' fields shared across the partial class. Each parser scans the lines for a marker or header and
' steps a fixed number of rows on to reach the data row. It then splits that row on commas and
' stores rounded numbers and pass flags. ParseAssetRatingResults also records which report layout
' it found, and HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP decides from that
' whether the extra columns are read. Parse_EPC_England_Wales_Northern_Ireland reads the benchmark
' rows and then pushes band limits into a ctlGraphicalAssettRating control.
Option Strict Off
Option Explicit On

Imports System.IO

Imports System.Data.OleDb

Imports C1.Win.C1FlexGrid
Imports ADODB


Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

    Private Sub ParseComplianceResults(ByVal colBRUKLResults As Collection)
        Dim strLine As String = ""
        Dim dataindex As Integer = 0
        Dim lineCount As Integer

        lineCount = 1
        ' For Each assigns each line into strLine, and dataindex stays 0 only when no line
        ' matched, which the check below relies on.
        For Each strLine In colBRUKLResults
            If InStr(strLine, SBEM_CSV_RESULTS_TEXT_CO2) > 0 Then
                dataindex = lineCount + 5
                Exit For
            End If
            lineCount = lineCount + 1
        Next

        If dataindex = 0 Then
            Throw New Exception("Could not find SBEM CSV Results. If this problem persists please contact " & GlobalAssemblyInfo.Company)
        End If

        Dim strArray() As Char
        Dim strDelimiter As String = ","
        strArray = strDelimiter.ToCharArray()

        ' A data row past the end of the collection, or one with fewer than eight comma fields,
        ' makes the indexing below raise an error rather than fall back to defaults.
        strLine = CStr(colBRUKLResults.Item(dataindex))
        Dim arResults() As String = strLine.Split(strArray)

        m_BER = Math.Round(SafeCDbl(arResults(1), False), 2)
        m_NOTIONAL = Math.Round(SafeCDbl(arResults(2), False), 2)
        m_IF = Math.Round(SafeCDbl(arResults(3), False), 2)
        m_LZC = Math.Round(SafeCDbl(arResults(4), False), 2)
        m_TER = Math.Round(SafeCDbl(arResults(6), False), 2)
        ' Only a field exactly equal to NO fails. The compare is case-sensitive and untrimmed, so
        ' no, a padded NO or an empty field all count as a pass.
        m_PASS = CStr(arResults(7)) <> "NO"
        m_RESULT = CStr(IIf(m_PASS = True, "PASS", "FAIL"))

        ' The Wales block is read only when the analysis type equals this exact text. Any other
        ' type leaves the m_Wales_ fields untouched.
        If m_TypeOfAnalysis = "Wales Building Regulations Part L 2014" Then
            '---------------------------------------------------------------------------------
            dataindex = 0
            lineCount = 1
            For Each strLine In colBRUKLResults
                If InStr(strLine, SBEM_CSV_RESULTS_TEXT_PEC_WALES) > 0 Then
                    dataindex = lineCount + 5
                    Exit For
                End If
                lineCount = lineCount + 1
            Next

            ' Unlike the CO2 block, a missing Wales marker is not an error. The Wales fields then
            ' keep whatever values they held before.
            If dataindex > 0 Then
                strLine = CStr(colBRUKLResults.Item(dataindex))
                arResults = strLine.Split(strArray)

                ' All of fields 1 to 7 are used here, including field 5, which the CO2 row skips.
                m_Wales_PEC_Actual = Math.Round(SafeCDbl(arResults(1), False), 2)
                m_Wales_PEC_Notional = Math.Round(SafeCDbl(arResults(2), False), 2)
                m_Wales_PEC_IF = Math.Round(SafeCDbl(arResults(3), False), 2)
                m_Wales_PEC_RB = Math.Round(SafeCDbl(arResults(4), False), 2)
                m_Wales_PEC_RED = Math.Round(SafeCDbl(arResults(5), False), 2)
                m_Wales_PEC_TPEC = Math.Round(SafeCDbl(arResults(6), False), 2)
                m_Wales_PEC_PASS = CStr(arResults(7)) <> "NO"
                m_Wales_PEC_Result = CStr(IIf(m_Wales_PEC_PASS = True, "PASS", "FAIL"))

                ' Criterion 1 passes only when both the CO2 row and the Wales row passed, so it
                ' must follow the assignment of m_PASS above.
                m_Wales_Criterion1_PASS = m_PASS And m_Wales_PEC_PASS
                m_Wales_Criterion1_Result = CStr(IIf(m_Wales_Criterion1_PASS = True, "PASS", "FAIL"))

            End If ' If dataindex > 0 Then
            '---------------------------------------------------------------------------------
        End If ' If m_TypeOfAnalysis = "Wales Building Regulations Part L 2014" Then

    End Sub
    ''' <summary>
    ''' Parse the results of building regulations compliance for Ireland
    ''' </summary>
    ''' <param name="colBRIRLResults"></param>
    ''' <remarks></remarks>
    Private Sub ParseComplianceResults_Ireland(ByVal colBRIRLResults As Collection)
        ' Uses the same five-rows-below search as the CO2 parser, keyed on
        ' SBEM_CSV_RESULTS_TEXT_IRELAND. The data row needs nine fields: 1 to 4 for CO2 and 5 to 8
        ' for primary energy, with field 0 unread.
        Dim strLine As String = ""
        Dim dataindex As Integer = 0
        Dim lineCount As Integer

        lineCount = 1
        For Each strLine In colBRIRLResults
            If InStr(strLine, SBEM_CSV_RESULTS_TEXT_IRELAND) > 0 Then
                dataindex = lineCount + 5
                Exit For
            End If
            lineCount = lineCount + 1
        Next

        If dataindex = 0 Then
            Throw New Exception("Could not find SBEM CSV Results. If this problem persists please contact " & GlobalAssemblyInfo.Company)
        End If

        Dim strArray() As Char
        Dim strDelimeter As String = ","
        strArray = strDelimeter.ToCharArray()

        strLine = CStr(colBRIRLResults.Item(dataindex))
        Dim arResults() As String = strLine.Split(strArray)

        m_Ireland_Jersey_CO2_Actual = Math.Round(SafeCDbl(arResults(1), False), 2)
        ' Field 2 feeds both the reference and the target value, and field 6 does the same for
        ' primary energy below, so in this layout each target equals its reference.
        m_Ireland_Jersey_CO2_Reference = Math.Round(SafeCDbl(arResults(2), False), 2)
        m_Ireland_Jersey_CO2_Target = Math.Round(SafeCDbl(arResults(2), False), 2)
        m_Ireland_Jersey_CO2_CPC = Math.Round(SafeCDbl(arResults(3), False), 2)
        ' These pass flags use the opposite test to the CO2 parser. They are true only for YES
        ' after trimming and upper-casing, so a padded yes passes while an empty or any other
        ' field fails.
        m_Ireland_Jersey_CO2_Pass = (Trim(UCase(arResults(4))) = "YES")

        m_Ireland_Jersey_Primary_Energy_Actual = Math.Round(SafeCDbl(arResults(5), False), 2)
        m_Ireland_Jersey_Primary_Energy_Reference = Math.Round(SafeCDbl(arResults(6), False), 2)
        m_Ireland_Jersey_Primary_Energy_Target = Math.Round(SafeCDbl(arResults(6), False), 2)
        m_Ireland_Jersey_Primary_Energy_EPC = Math.Round(SafeCDbl(arResults(7), False), 2)
        m_Ireland_Jersey_Primary_Energy_Pass = (Trim(UCase(arResults(8))) = "YES")

    End Sub

    ''' <summary>
    ''' Writes the same m_Ireland_Jersey_ fields as the Ireland parser, so whichever of the two runs
    ''' last decides their values. Either the Jersey or the Ireland marker is accepted, and the
    ''' first line holding either one wins.
    ''' </summary>
    Private Sub ParseComplianceResults_Jersey(ByVal colBRIRLResults As Collection)
        Dim strLine As String = ""
        Dim dataindex As Integer = 0
        Dim lineCount As Integer

        lineCount = 1
        For Each strLine In colBRIRLResults
            If InStr(strLine, SBEM_CSV_RESULTS_TEXT_JERSAY) > 0 Or InStr(strLine, SBEM_CSV_RESULTS_TEXT_IRELAND) > 0 Then
                dataindex = lineCount + 5
                Exit For
            End If
            lineCount = lineCount + 1
        Next

        If dataindex = 0 Then
            Throw New Exception("Could not find SBEM CSV Results. If this problem persists please contact " & GlobalAssemblyInfo.Company)
        End If

        Dim strArray() As Char
        Dim strDelimeter As String = ","
        strArray = strDelimeter.ToCharArray()

        strLine = CStr(colBRIRLResults.Item(dataindex))
        Dim arResults() As String = strLine.Split(strArray)

        ' The field layout differs from Ireland. Field 2 is the notional value and field 3 a
        ' separate target, where Ireland reads field 3 as the CPC value; fields 6 and 7 shift the
        ' same way for primary energy.
        m_Ireland_Jersey_CO2_Actual = Math.Round(SafeCDbl(arResults(1), False), 2)
        m_Ireland_Jersey_CO2_Notional = Math.Round(SafeCDbl(arResults(2), False), 2)
        m_Ireland_Jersey_CO2_Target = Math.Round(SafeCDbl(arResults(3), False), 2)
        m_Ireland_Jersey_CO2_Pass = (Trim(UCase(arResults(4))) = "YES")

        m_Ireland_Jersey_Primary_Energy_Actual = Math.Round(SafeCDbl(arResults(5), False), 2)
        m_Ireland_Jersey_Primary_Energy_Notional = Math.Round(SafeCDbl(arResults(6), False), 2)
        m_Ireland_Jersey_Primary_Energy_Target = Math.Round(SafeCDbl(arResults(7), False), 2)
        m_Ireland_Jersey_Primary_Energy_Pass = (Trim(UCase(arResults(8))) = "YES")
    End Sub

    ''' <summary>
    ''' Returns True only for AFTER_iSBEM_4_1_d. Every other version, including UNDEFINED, makes the
    ''' callers store -1 instead of reading the equipment and CHP columns.
    ''' </summary>
    Private Function HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(ByVal pPepsReportVersion As ePEPSReportSBEMVersion) As Boolean
        Dim bHasResults As Boolean = False

        Select Case pPepsReportVersion

            Case ePEPSReportSBEMVersion.UNDEFINED
                bHasResults = False
            Case ePEPSReportSBEMVersion.BEFORE_iSBEM_3_2
                bHasResults = False
            Case ePEPSReportSBEMVersion.BEFORE_iSBEM_4_1_d
                bHasResults = False
            Case ePEPSReportSBEMVersion.AFTER_iSBEM_4_1_d
                bHasResults = True
            Case Else
                bHasResults = False
        End Select
        HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP = bHasResults

    End Function

    ''' <summary>
    ''' This is the total PepsReport block... so it is part of the auditing
    ''' <para></para>
    ''' ============================= total block of SBEM 3.2 (around 32 data values)<para> </para>
    ''' Heating <para></para>
    ''' Cooling <para></para>
    ''' Auxilliary <para></para>
    ''' Lighting <para></para>
    ''' Hot Water <para></para>
    ''' Fans <para></para>
    ''' Pumps <para></para>
    ''' Heat Rejection <para></para>
    ''' Humidification <para></para>
    ''' Produce Storage<para> </para>
    ''' ** 1. Only Applicable to Cold Holding Facilities- not expected general stock.<para> </para>
    ''' Total <para></para>
    ''' Electrical <para></para>
    ''' Non-Electrical <para></para>
    ''' **2. Total Electrical + Total Non-electrical = PER (For cold holding facilities<para> </para>
    ''' Benchmark Category<para> </para>
    ''' Good Practice Value<para> </para>
    ''' Name<para> </para>
    ''' Value ,<br></br>
    ''' ============================= total block of SBEM 4.1<para></para>
    ''' Heating<para></para>
    ''' Cooling<para></para>
    ''' Auxiliary<para></para>
    ''' Lighting<para></para>
    ''' Hot Water<para></para>
    ''' Humidification<para></para>
    ''' Total
    ''' Electrical
    ''' Non-electrical
    ''' <br></br>
    ''' </summary>
    ''' <param name="colBRUKLResults"></param>
    ''' <remarks></remarks>
    Private Sub ParseAssetRatingResults(ByVal colBRUKLResults As Collection, ByVal pMode As eParseAssetMode)

        Dim line As Integer
        Dim iLineOfDataToParse As Integer
        Dim strLine As String = ""

        line = 1
        ' -1 means no data row was found. It stays -1 if the header, the names row or the data row
        ' is missing.
        iLineOfDataToParse = -1
        Dim bFoundEndOfLoop As Boolean = False
        Dim bHasPepsReportVersion As Boolean = False
        Dim pepsReportVersion As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED

        ' The loop ends either on the header line, with line pointing at it, or with line at Count
        ' + 1 when no header exists.
        Do While bFoundEndOfLoop = False

            If line > colBRUKLResults.Count() Then
                bFoundEndOfLoop = True
            End If

            ' Is initial PepsReport or
            '    ============================= total block of SBEM 4.0
            If bFoundEndOfLoop = False Then
                strLine = colBRUKLResults.Item(line)
                ' Header and names comparisons ignore case and surrounding spaces on both sides.
                If Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_HEADER_BEFORE_iSBEM_4_0)) Or
                   Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_HEADER_iSBEM_4_0)) Then
                    bFoundEndOfLoop = True
                End If
            End If
            If bFoundEndOfLoop = False Then
                line = line + 1
            End If
        Loop

        ' This range test fails only when the scan ran past the end, so the header recheck below
        ' always matches once it is reached.
        If line >= 1 And line <= colBRUKLResults.Count() Then

            ' ============================= total block of SBEM 3.2 or ============================= total block of SBEM 4.1

            strLine = colBRUKLResults.Item(line)
            If Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_HEADER_BEFORE_iSBEM_4_0)) Or
                Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_HEADER_iSBEM_4_0)) Then
                ' Skips the header and the row after it to land on the value-names row.
                line = line + 2
            End If

            If line >= 1 And line <= colBRUKLResults.Count() Then

                ' Now check for Peps Report type version
                strLine = colBRUKLResults.Item(line)

                bHasPepsReportVersion = False
                pepsReportVersion = ePEPSReportSBEMVersion.UNDEFINED
                ' Version - 3.2
                If Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_VALUE_NAMES_BEFORE_iSBEM_3_2)) Then
                    bHasPepsReportVersion = True
                    pepsReportVersion = ePEPSReportSBEMVersion.BEFORE_iSBEM_3_2

                    ' Version 4.1 d isBEM_before _4_1_d
                ElseIf Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_VALUE_NAMES_BEFORE_iSBEM_4_1_d)) Then
                    bHasPepsReportVersion = True
                    pepsReportVersion = ePEPSReportSBEMVersion.BEFORE_iSBEM_4_1_d

                    ' Version isBEM_after _4_1_d
                ElseIf Trim(UCase(strLine)) = Trim(UCase(TEXT_CSV_PEPS_REPORT_VALUE_NAMES_AFTER_iSBEM_4_1_d)) Then
                    bHasPepsReportVersion = True
                    pepsReportVersion = ePEPSReportSBEMVersion.AFTER_iSBEM_4_1_d
                End If

                ' Without a recognised names row the data row is not taken, even if one follows.
                If bHasPepsReportVersion = True Then
                    line = line + 1
                    If line >= 1 And line <= colBRUKLResults.Count() Then
                        iLineOfDataToParse = line
                    End If
                End If
            End If
        End If

        ' We could not find asset data file to parse, for which ever mode we are in
        ' for the current model
        '
        If iLineOfDataToParse = -1 Then
            ' For the four named modes a missing block is fatal. Any other mode returns quietly
            ' and leaves every field as it was.
            Select Case pMode
                Case eParseAssetMode.ACTUAL
                    Throw New Exception("Could not find SBEM Asset CSV Results of actual building. If this problem persists please contact " & GlobalAssemblyInfo.Company)
                Case eParseAssetMode.NOTIONAL
                    Throw New Exception("Could not find SBEM Asset CSV Results of notional building. If this problem persists please contact " & GlobalAssemblyInfo.Company)
                Case eParseAssetMode.REFERENCE
                    Throw New Exception("Could not find SBEM Asset CSV Results of reference building. If this problem persists please contact " & GlobalAssemblyInfo.Company)
                Case eParseAssetMode.TYPICAL
                    Throw New Exception("Could not find SBEM Asset CSV Results of typical building. If this problem persists please contact " & GlobalAssemblyInfo.Company)
                Case Else
                    Exit Sub
            End Select
        End If

        Dim strArray() As Char
        Dim strDelimeter As String = ","
        strArray = strDelimeter.ToCharArray()

        strLine = colBRUKLResults.Item(iLineOfDataToParse)
        ' Fields 1 to 6 are read in every mode and field 7 in none. Fields 8 and beyond are read
        ' only for the newest layout.
        Dim arResults() As String = strLine.Split(strArray)

        If pMode = eParseAssetMode.NOTIONAL Then

            m_AssetHeatingNotional = Math.Round(SafeCDbl(arResults(1), False), 2)
            m_AssetCoolingNotional = Math.Round(SafeCDbl(arResults(2), False), 2)
            m_AssetAuxEnergyNotional = Math.Round(SafeCDbl(arResults(3), False), 2)
            m_AssetLightingNotional = Math.Round(SafeCDbl(arResults(4), False), 2)
            m_AssetDHWNotional = Math.Round(SafeCDbl(arResults(5), False), 2)

            m_AssetTotalNotional = Math.Round(SafeCDbl(arResults(6), False), 2)

            ' The layout found here is stored per mode, while ACTUAL stores its layout into
            ' m_PepsReportCase.
            m_PepsReportCaseNotional = pepsReportVersion

            ' This test uses m_PepsReportCase, the layout stored by the latest ACTUAL parse, not
            ' the pepsReportVersion just found. The columns read here therefore depend on ACTUAL
            ' having been parsed earlier.
            If HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(m_PepsReportCase) Then

                m_AssetEquipNotional = Math.Round(SafeCDbl(arResults(8), False), 2)
                m_AssetTotalPlusEquipNotional = Math.Round(SafeCDbl(arResults(9), False), 2)
                ' These two indices are grid-column constants, so changing those constants also
                ' changes which CSV fields are read here and in the other modes.
                m_AssetDispCHPNotional = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_EPC_RATING), False), 2)
                m_AssetTotalPlusDispCHPNotional = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL), False), 2)
            Else
                ' -1 is stored for every layout that does not pass the version test above.
                m_AssetEquipNotional = -1
                m_AssetTotalPlusEquipNotional = -1
                m_AssetDispCHPNotional = -1
                m_AssetTotalPlusDispCHPNotional = -1
            End If

        ElseIf pMode = eParseAssetMode.ACTUAL Then

            m_AssetHeating = Math.Round(SafeCDbl(arResults(1), False), 2)
            m_AssetCooling = Math.Round(SafeCDbl(arResults(2), False), 2)
            m_AssetAuxEnergy = Math.Round(SafeCDbl(arResults(3), False), 2)
            m_AssetLighting = Math.Round(SafeCDbl(arResults(4), False), 2)
            m_AssetDHW = Math.Round(SafeCDbl(arResults(5), False), 2)
            m_AssetTotal = Math.Round(SafeCDbl(arResults(6), False), 2)

            m_PepsReportCase = pepsReportVersion

            ' ACTUAL tests the layout it has just stored, so its check always matches its own row.
            If HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(m_PepsReportCase) Then
                m_AssetEquip = Math.Round(SafeCDbl(arResults(8), False), 2)
                m_AssetTotalPlusEquip = Math.Round(SafeCDbl(arResults(9), False), 2)
                m_AssetDispCHP = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_EPC_RATING), False), 2)
                m_AssetTotalPlusDispCHP = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL), False), 2)
            Else
                m_AssetEquip = -1
                m_AssetTotalPlusEquip = -1
                m_AssetDispCHP = -1
                m_AssetTotalPlusDispCHP = -1
            End If


        ElseIf pMode = eParseAssetMode.REFERENCE Then
            m_AssetHeatingReference = Math.Round(SafeCDbl(arResults(1), False), 2)
            m_AssetCoolingReference = Math.Round(SafeCDbl(arResults(2), False), 2)
            m_AssetAuxEnergyReference = Math.Round(SafeCDbl(arResults(3), False), 2)
            m_AssetLightingReference = Math.Round(SafeCDbl(arResults(4), False), 2)
            m_AssetDHWReference = Math.Round(SafeCDbl(arResults(5), False), 2)

            m_AssetTotalReference = Math.Round(SafeCDbl(arResults(6), False), 2)
            m_PepsReportCaseReference = pepsReportVersion

            ' REFERENCE tests its own freshly found layout, unlike NOTIONAL and TYPICAL.
            If HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(pepsReportVersion) Then

                m_AssetEquipReference = Math.Round(SafeCDbl(arResults(8), False), 2)
                m_AssetTotalPlusEquipReference = Math.Round(SafeCDbl(arResults(9), False), 2)
                m_AssetDispCHPReference = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_EPC_RATING), False), 2)
                m_AssetTotalPlusDispCHPReference = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL), False), 2)
            Else

                m_AssetEquipReference = -1
                m_AssetTotalPlusEquipReference = -1
                m_AssetDispCHPReference = -1
                m_AssetTotalPlusDispCHPReference = -1
            End If

        ElseIf pMode = eParseAssetMode.TYPICAL Then
            m_AssetHeatingTypical = Math.Round(SafeCDbl(arResults(1), False), 2)
            m_AssetCoolingTypical = Math.Round(SafeCDbl(arResults(2), False), 2)
            m_AssetAuxEnergyTypical = Math.Round(SafeCDbl(arResults(3), False), 2)
            m_AssetLightingTypical = Math.Round(SafeCDbl(arResults(4), False), 2)
            m_AssetDHWTypical = Math.Round(SafeCDbl(arResults(5), False), 2)
            m_AssetTotalTypical = Math.Round(SafeCDbl(arResults(6), False), 2)
            m_PepsReportCaseTypical = pepsReportVersion

            ' As with NOTIONAL, the test reads the layout stored by the ACTUAL parse.
            If HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(m_PepsReportCase) Then
                m_AssetEquipTypical = Math.Round(SafeCDbl(arResults(8), False), 2)
                m_AssetTotalPlusEquipTypical = Math.Round(SafeCDbl(arResults(9), False), 2)
                m_AssetDispCHPTypical = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_EPC_RATING), False), 2)
                m_AssetTotalPlusDispCHPTypical = Math.Round(SafeCDbl(arResults(RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL), False), 2)
            Else
                m_AssetEquipTypical = -1
                m_AssetTotalPlusEquipTypical = -1
                m_AssetDispCHPTypical = -1
                m_AssetTotalPlusDispCHPTypical = -1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads the benchmark rows at fixed offsets from the BENCHMARKS header, then reads the
    ''' band-limit rows into the graph control. Each benchmark row is checked by its label. A row
    ''' with an unexpected label is skipped, but the position still advances, so the next row is
    ''' read from the same fixed offset.
    ''' </summary>
    Private Sub Parse_EPC_England_Wales_Northern_Ireland(ByVal pColEPCResults As Collection, ByRef pctlGraphicalAssettRating As ctlGraphicalAssettRating)

        Dim lineNumber As Integer = 1
        Dim inputLine As String = ""
        Dim strSplitLine() As String

        ' Read EPC header block, seek:

        '    BENCHMARKS,kgCO2/m2,Band,Rating
        '    Part L (2013) legal standard,                 42.18,G
        '    Stock Average ,                               90.32,F
        '    Reference Building (SER),                     52.49,F , 
        '    Building Emission Rate (BER),                   52.13,F,  60.42
        '
        '
        '    ,Band Limits,Lower,Upper,,Actual Band,Rating
        '    A+,n/a,n/a,0 >= Rating,,,
        '    A,0 >= Rating,n/a,25,,,
        '    B,25 >= Rating,n/a,50,,,74
        '    C,50 >= Rating,n/a,75,,F,
        '    D,75 >= Rating,n/a,100,,,
        '    E,100 >= Rating,n/a,125,,,
        '    F,125 >= Rating,n/a,150,,,
        '    G,150 >= Rating,n/a,n/a,,,
        '


        Dim bFoundEndOfLoop As Boolean = False
        ' Scans only while lineNumber is below Count, so the last line is never examined. On a
        ' match, lineNumber has already moved to the row after the header.
        Do While bFoundEndOfLoop = False

            If lineNumber >= pColEPCResults.Count Then
                bFoundEndOfLoop = True
            End If

            If bFoundEndOfLoop = False Then
                inputLine = pColEPCResults(lineNumber)

                If Trim(inputLine) = "BENCHMARKS,kgCO2/m2,Band,Rating" Or
                   Trim(inputLine) = "BENCHMARKS,kgCO2/m2,Band" Then
                    bFoundEndOfLoop = True
                End If

                lineNumber = lineNumber + 1
            End If
        Loop


        '  "Part L (2013) legal standard"
        inputLine = pColEPCResults(lineNumber)
        strSplitLine = inputLine.Split(","c)
        ' The label must match exactly and is not trimmed. Field 1 becomes m_TER and field 2 its
        ' band.
        If strSplitLine(0) = "Part L (2013) legal standard" Or
           strSplitLine(0) = "Part L (2010) legal standard" Or
           strSplitLine(0) = "Part L (2006) legal standard" Then

            m_TER = Math.Round(SafeCDbl(strSplitLine(1), False), 2)
            m_TER_BAND = Trim(strSplitLine(2))

        End If


        ' "Stock Average "
        lineNumber = lineNumber + 1
        inputLine = pColEPCResults(lineNumber)
        strSplitLine = inputLine.Split(","c)
        ' Only this label is trimmed before comparing, so a label with a trailing space still
        ' matches.
        If Trim(strSplitLine(0)) = "Stock Average" Then
            m_TYPICAL = Math.Round(SafeCDbl(strSplitLine(1), False), 2)
            m_TYPICAL_BAND = Trim(strSplitLine(2))
        End If

        ' "Reference Building (SER)"  or  "Standard Emission Rate (SER)"
        lineNumber = lineNumber + 1
        inputLine = pColEPCResults(lineNumber)
        strSplitLine = inputLine.Split(","c)
        ' Three label variants are accepted here, each compared untrimmed.
        If strSplitLine(0) = "Reference Building" Or strSplitLine(0) = "Reference Building (SER)" Or strSplitLine(0) = "Standard Emission Rate (SER)" Then

            m_SER = Math.Round(SafeCDbl(strSplitLine(1), False), 2)
            m_SER_BAND = Trim(strSplitLine(2))
        End If

        ' "Building Emission Rate (BER)"
        lineNumber = lineNumber + 2
        ' The step above moves two rows on, so one row after the reference row is passed over
        ' before the BER row is read.
        inputLine = pColEPCResults(lineNumber)
        strSplitLine = inputLine.Split(","c)
        If strSplitLine(0) = "Building Emission Rate (BER)" Then

            m_BER = Math.Round(SafeCDbl(strSplitLine(1), False), 2)
            m_BER_BAND = Trim(strSplitLine(2))

            ' Column 3 holds the numeric rating. The row "Building Emission Rate (BER), 52.13,F,
            ' 60.42" gives BER 52.13, band F and rating 60.42. It is read only when present.
            If strSplitLine.Length > 3 Then
                m_EPC_RATING = Math.Round(SafeCDbl(strSplitLine(3), False), 2)
            End If
        End If


        Dim sBandLowerBound As String
        Dim sBandUpperBound As String
        Dim dBandLowerBound As Double
        Dim dBandUpperBound As Double
        Dim sEpcBand As String
        Dim sOldEpcBand As String
        Dim sActualEpcBand As String
        Dim strTermSplitLine() As String


        bFoundEndOfLoop = False
        ' The search for the band table starts after the BER row and stops either one row past its
        ' header or at Count.
        Do While bFoundEndOfLoop = False

            If lineNumber >= pColEPCResults.Count Then
                bFoundEndOfLoop = True
            End If

            If bFoundEndOfLoop = False Then
                inputLine = pColEPCResults(lineNumber)

                ' This is an exact match on the trimmed line, with or without a space before "Rating".
                If Trim(inputLine) = ",Band Limits,Lower,Upper,,Actual Band, Rating" Or
                   Trim(inputLine) = ",Band Limits,Lower,Upper,,Actual Band,Rating" Then
                    bFoundEndOfLoop = True
                End If

                lineNumber = lineNumber + 1
            End If
        Loop

        sOldEpcBand = ""
        sEpcBand = ""
        sBandLowerBound = ""
        sBandUpperBound = ""
        sActualEpcBand = ""

        Dim oGraphicalAssetRating As ctlGraphicalAssettRating

        ' Set initial values for bands
        oGraphicalAssetRating = pctlGraphicalAssettRating
        ' Both calls run before any band row is read. Bands that have no row in the table get no
        ' bounds from this parser.
        oGraphicalAssetRating.InitBands()
        oGraphicalAssetRating.ResetBands()

        ' Parse out any text in section Band,Lower,Upper,,Actual Band, and assign value to graph
        bFoundEndOfLoop = False
        ' Band rows are read until the first empty line or until lineNumber reaches Count.
        Do While bFoundEndOfLoop = False

            If lineNumber >= pColEPCResults.Count Then
                bFoundEndOfLoop = True
            End If

            If bFoundEndOfLoop = False Then
                inputLine = pColEPCResults(lineNumber)

                If inputLine = "" Then
                    bFoundEndOfLoop = True
                End If

                If bFoundEndOfLoop = False Then
                    strTermSplitLine = Split(inputLine, ",")

                    ' Rows with fewer than four fields are passed over but still advance
                    ' lineNumber. Field 1 names the band, and fields 2 and 3 give its lower and
                    ' upper limits.
                    If (strTermSplitLine.Length >= 4) Then
                        sOldEpcBand = sEpcBand
                        sEpcBand = strTermSplitLine(1)
                        sBandLowerBound = strTermSplitLine(2)
                        sBandUpperBound = strTermSplitLine(3)

                        ' The exact text n/a becomes -1, and anything else goes through SafeCDbl.
                        If sBandLowerBound = "n/a" Then
                            dBandLowerBound = -1
                        Else
                            dBandLowerBound = SafeCDbl(sBandLowerBound, False)
                        End If

                        If sBandUpperBound = "n/a" Then
                            dBandUpperBound = -1
                        Else
                            dBandUpperBound = SafeCDbl(sBandUpperBound, False)
                        End If
                        If strTermSplitLine.Length > 4 AndAlso Trim(strTermSplitLine(5)) <> "" Then
                            ' Only a row with a non-empty field 5 sets the rated band, so
                            ' the kept value is field 5 of the last such row.
                            sActualEpcBand = strTermSplitLine(5)
                            m_EPC_RATING_BAND = sActualEpcBand
                        End If

                        Dim oThisBand As ctlGraphicalAssettRatingBand
                        ' The band is looked up by its field-1 text. When the control has no such
                        ' band, the row changes no bounds, yet it still becomes sOldEpcBand for
                        ' the next row.
                        oThisBand = oGraphicalAssetRating.GetBand(sEpcBand)

                        If oThisBand IsNot Nothing Then
                            ' Set new bounds (to overlap)
                            '
                            If sOldEpcBand <> sEpcBand Then
                                oThisBand.BoundLower = CSng(dBandLowerBound)
                            End If
                            ' CSng narrows the double to a Single, and the -1 from n/a passes
                            ' through as -1.
                            oThisBand.BoundUpper = CSng(dBandUpperBound)

                        End If

                    End If ' (strTermSplitLine.Length >= 4) 

                    ' The increment happens only on a non-empty row, so the empty line that ends
                    ' the loop remains the line lineNumber points at.
                    lineNumber = lineNumber + 1
                End If ' (bFoundEndOfLoop = False)
            End If ' (bFoundEndOfLoop = False)


        Loop


    End Sub

End Class
