' Reads the zone overheating-risk table from a text result file and copies each zone's risk text
' onto the matching zone object. It also reports which result files each analysis type produces,
' and builds the paths of log, key, input and output files. RiskOfOverheating_ParseResultFile
' loads the whole file, checks for the section header and two column-header lines, and sends each
' later line through RiskOfOverheating_ParseResultLine before looking up the zone by its numeric
' ID. Log paths sit under SBEM_FOLDER. Every other path is
' GetCurrentFileNameAndFolderStubForOutput() plus a fixed suffix, and the BRUKL_BRIRL_BBLJ getters
' pick a suffix family from g_sTypeOfAnalysis.
Imports System.IO

Partial Module basSBEMOutput


    ''' <summary>
    ''' Sets RiskOfOverheating on zones listed in the "_sim.ovh" file. A zone gets a value only when
    ''' its line parses fully and carries non-empty level text. Every other zone keeps the value
    ''' given by the reset call below.
    ''' </summary>
    Public Sub RiskOfOverheating_ParseResultFile()
        Dim sr As StreamReader = Nothing
        Dim sResultCSVLine As String

        ' If the file is absent, nothing is read and the only effect of this method is the reset
        ' of all zones.
        Dim bResultFileExists As Boolean = RiskOfOverheating_IsResultFileExisting()
        Dim sResultFileName As String = basSBEMOutput.GET_FileAndFolder_SBEM_Output_SIM_OVH()
        Dim oColl As Collection

        sResultCSVLine = ""

        ' Resets before reading, so zones missing from the file, or left over from an earlier run,
        ' never keep an old risk value.
        Call RiskOfOverheating_ResetAllZonesNotCalculatedYet()

        Try

            If (bResultFileExists = True) Then

                ' The whole file is loaded into memory first. The reader is closed before any
                ' parsing, so the file is held open only while lines are copied.
                sr = New StreamReader(sResultFileName)
                oColl = New Collection
                ' Peek returns -1 at end of stream, which ends the loop. Lines go into a
                ' Collection, whose Item indices start at 1, not 0.
                Do While sr.Peek() > 0
                    sResultCSVLine = sr.ReadLine()
                    oColl.Add(sResultCSVLine)
                Loop

                sr.Close()
                ' Clearing the reference lets the Finally block see that there is no open reader
                ' left to close.
                sr = Nothing

                Dim iLineIndex As Integer
                ' Starts at 1 because Collection is 1-based. If the header is never found, the
                ' loop leaves iLineIndex at Count + 1.
                iLineIndex = 1
                Dim bStop As Boolean
                bStop = False
                Do While bStop = False
                    If (iLineIndex > oColl.Count) Then
                        bStop = True
                    End If
                    If (bStop = False) Then
                        Dim sLine As String
                        sLine = CType(oColl.Item(iLineIndex), String)
                        ' Only leading and trailing spaces are forgiven by Trim. Any other
                        ' difference in the header text means the section is not found.
                        If (Trim(sLine) = "REPORT- Details of Overheating Risk:") Then
                            bStop = True
                        End If
                    End If
                    If (bStop = False) Then
                        iLineIndex = iLineIndex + 1
                    End If
                Loop

                bStop = False
                iLineIndex = iLineIndex + 1
                iLineIndex = iLineIndex + 1
                ' The range check must come before Item, which throws for an index outside
                ' 1..Count. A missing header gives Count + 3 here, so this check fails.
                If (iLineIndex < 1 Or iLineIndex > oColl.Count) Then
                    bStop = True
                End If
                If (bStop = False) Then
                    Dim sLine As String
                    sLine = CType(oColl.Item(iLineIndex), String)
                    ' The header must match character for character after trimming, including the
                    ' spaces after commas. Any mismatch rejects the whole table.
                    If (Trim(sLine) <> ",ZONE name, ZONE iSBEM ID,Overheating risk") Then
                        bStop = True
                    End If
                End If

                iLineIndex = iLineIndex + 1
                If (iLineIndex < 1 Or iLineIndex > oColl.Count) Then
                    bStop = True
                End If
                If (bStop = False) Then
                    Dim sLine As String
                    sLine = CType(oColl.Item(iLineIndex), String)
                    If (Trim(sLine) <> ",Name, ID,Level ID, Level text") Then
                        bStop = True
                    End If
                End If

                iLineIndex = iLineIndex + 1
                If (iLineIndex < 1 Or iLineIndex > oColl.Count) Then
                    bStop = True
                End If
                ' Moving past the end makes the For loop below run zero times, so every zone keeps
                ' its reset value.
                If (bStop = True) Then
                    iLineIndex = oColl.Count + 1
                End If
                Dim iScanIndex As Integer

                Dim oZone As clsZone

                ' These are refilled by RiskOfOverheating_ParseResultLine on every line. The
                ' initial values only matter as declarations.
                Dim iZoneUniqueID As Integer
                iZoneUniqueID = 0
                Dim sZoneName As String
                sZoneName = ""
                Dim iRiskLevelID As Integer
                iRiskLevelID = 0
                Dim sRiskLevelName As String
                sRiskLevelName = ""
                Dim bRiskLevelAllIsDefined As Boolean
                bRiskLevelAllIsDefined = False

                ' There is no end marker. Every line up to the end of the file is tried, and lines
                ' that do not yield six or more columns come back with AllIsDefined False.
                For iScanIndex = iLineIndex To oColl.Count
                    Dim sLine As String
                    sLine = CType(oColl.Item(iScanIndex), String)
                    Call RiskOfOverheating_ParseResultLine(sLine, _
                                                           iZoneUniqueID, _
                                                           sZoneName, _
                                                           iRiskLevelID, _
                                                           sRiskLevelName, _
                                                           bRiskLevelAllIsDefined)
                    ' The lookup uses the numeric ID from the line's second column. When no zone
                    ' matches, the lookup result is Nothing and the line is ignored.
                    oZone = RiskOfOverheating_FindZoneForUniqueID(iZoneUniqueID)
                    If (oZone Is Nothing = False) Then
                        If (bRiskLevelAllIsDefined = True) Then
                            ' Empty level text never overwrites the reset value. If two lines
                            ' carry the same ID, the later line's text wins.
                            If (sRiskLevelName <> "") Then
                                oZone.RiskOfOverheating = CStr(sRiskLevelName.Clone)
                            End If
                        End If

                    End If

                Next

            End If
        Catch ex As Exception
            ' Any exception here, whether from I/O or from CInt in the line parser, resets every
            ' zone again. That discards values already set earlier in the loop, so results are all
            ' or nothing.
            Call RiskOfOverheating_ResetAllZonesNotCalculatedYet()
        Finally

            ' The reader is still open only when an exception was raised while the lines were
            ' being read.
            If sr Is Nothing = False Then
                sr.Close()
            End If
            sr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Splits one comma-separated table line into zone ID, level ID, zone name and level text. For
    ''' example, ",12,2,Office, Ground,Medium risk," splits into 7 parts and gives ID 12, level 2,
    ''' name "Office, Ground" and text "Medium risk". All outputs are ByRef and are overwritten on
    ''' every call.
    ''' </summary>
    Public Sub RiskOfOverheating_ParseResultLine(ByVal pResultLine As String, _
                                                 ByRef pOutZoneUniqueID As Integer, _
                                                 ByRef pOutZoneName As String, _
                                                 ByRef pOutRiskLevelID As Integer, _
                                                 ByRef pOutRiskLevelName As String, _
                                                 ByRef pOutAllIsDefined As Boolean)

        ' These defaults are what the caller gets for a null, empty, blank or too-short line. They
        ' are also returned when any field is missing.
        pOutZoneUniqueID = -1
        pOutZoneName = ""
        pOutRiskLevelID = -1
        pOutRiskLevelName = ""
        pOutAllIsDefined = False

        If (pResultLine Is Nothing = False) Then
            If (pResultLine <> "") Then
                ' A line of only spaces is treated the same as an empty line.
                If (Trim(pResultLine) <> "") Then

                    Dim sDataColumns() As String
                    ' This is a plain split with no handling of quotes. A comma inside a zone name
                    ' splits it too, and the loop below puts it back together.
                    sDataColumns = pResultLine.Split(CType(",", Char))
                    If (sDataColumns Is Nothing = False) Then
                        ' Needs at least six parts: an empty lead part, the ID, the level ID, at
                        ' least one name part, the level text and a trailing part. With exactly
                        ' six parts the name is part 3 and the text is part 4.
                        If (sDataColumns.Length > 5) Then
                            Dim i As Integer
                            Dim iLength As Integer
                            iLength = sDataColumns.Length
                            Dim sDataZoneID As String
                            Dim sDataLevelID As String
                            Dim sDataLevelText As String
                            Dim sDataZoneText As String
                            ' Part 0, the text before the first comma, is never read.
                            sDataZoneID = sDataColumns(1)
                            sDataLevelID = sDataColumns(2)
                            ' The level text is taken from the second-last part, counted from the
                            ' end, so names containing commas do not shift it. The last part is
                            ' ignored.
                            sDataLevelText = sDataColumns(iLength - 2)
                            sDataZoneText = ""
                            ' Re-joins the name parts from index 3 to Length - 3 with commas. In
                            ' the example, parts 3 and 4, "Office" and " Ground", become "Office,
                            ' Ground".
                            For i = 3 To iLength - 3
                                sDataZoneText = sDataZoneText & sDataColumns(i)
                                ' Adds a comma only between parts, so the rebuilt name has no
                                ' trailing comma.
                                If (i < (iLength - 3)) Then
                                    sDataZoneText = sDataZoneText & ","
                                End If
                            Next
                            Dim bAllHasBeenSet As Boolean
                            bAllHasBeenSet = True
                            ' Split never produces Nothing elements, so these checks pass whenever
                            ' this point is reached. AllIsDefined therefore ends True for any line
                            ' with six or more parts.
                            If (sDataZoneID Is Nothing = False) Then
                                ' Val reads the leading number and skips spaces, so " 12" and
                                ' "12abc" both give 12 and text with no number gives 0. A value
                                ' outside the Integer range makes CInt throw back to the caller.
                                pOutZoneUniqueID = CInt(Val(sDataZoneID))
                            Else
                                bAllHasBeenSet = False
                            End If
                            If (sDataLevelID Is Nothing = False) Then
                                pOutRiskLevelID = CInt(Val(sDataLevelID))
                            Else
                                bAllHasBeenSet = False
                            End If
                            If (sDataLevelText Is Nothing = False) Then
                                ' The level text is not trimmed, so any space after its comma is
                                ' kept in the zone's assigned value.
                                pOutRiskLevelName = CStr(sDataLevelText.Clone)
                            Else
                                bAllHasBeenSet = False
                            End If
                            pOutZoneName = CStr(sDataZoneText.Clone)

                            ' All outputs are set or none are. A partial result is replaced by the
                            ' same defaults used at the start.
                            If (bAllHasBeenSet = False) Then
                                pOutZoneUniqueID = -1
                                pOutZoneName = ""
                                pOutRiskLevelID = -1
                                pOutRiskLevelName = ""
                                pOutAllIsDefined = False
                            Else
                                pOutAllIsDefined = True
                            End If


                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reports which result files an analysis type is expected to produce. The type must match one
    ''' of the listed strings exactly in full. For any other string, no output is assigned and the
    ''' caller's existing values stand.
    ''' </summary>
    Public Sub Get_Files_Available(ByVal pTypeOfAnalysis As String, _
                            ByRef pOut_Available_Results_SBEM_SIM As Boolean, _
                            ByRef pOut_Available_Results_SBEM_CSV_ACTUAL As Boolean, _
                            ByRef pOut_Available_Results_SBEM_CSV_NOTIONAL As Boolean, _
                            ByRef pOut_Available_Results_SBEM_CSV_REFERENCE As Boolean, _
                            ByRef pOut_Available_Results_SBEM_CSV_TYPICAL As Boolean, _
                            ByRef pOut_Available_Results_EPC_CSV As Boolean, _
                            ByRef pOut_Available_Results_BER_CSV As Boolean)

        Select Case pTypeOfAnalysis
            Case "Building Bye-laws Jersey Part 11"
                ' Every listed type reports SIM, ACTUAL and NOTIONAL as True and TYPICAL as False.
                ' The types differ only in REFERENCE, EPC_CSV and BER_CSV.
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            ' These three strings share one branch, so all three report the same flags.
            Case "England and Wales Building Regulations Part L", _
                 "England and Wales Building Regulations Part L 2010", _
                 "England Building Regulations Part L 2013"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            Case "Wales Building Regulations Part L 2014"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            Case "Northern Ireland Building Regulations Part F 2012", _
                 "Northern Ireland Building Regulations Part F"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            Case "Scottish Building Regulations 2010", _
               "Scottish Building Regulations"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            ' This EPC branch reports both the reference CSV and the EPC CSV as available.
            Case "EPC England"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = True
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = True
                pOut_Available_Results_BER_CSV = False
            Case "EPC Northern Ireland"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = True
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = True
                pOut_Available_Results_BER_CSV = False
            Case "EPC Wales"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = True
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = True
                pOut_Available_Results_BER_CSV = False
            ' Unlike the other three EPC branches, EPC Scotland reports the EPC CSV but not the
            ' reference CSV.
            Case "EPC Scotland"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = True
                pOut_Available_Results_BER_CSV = False
            Case "Republic of Ireland: Building Regulations Part L"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = False
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = False
            ' This is the only branch that reports the BER CSV. It also reports the reference CSV.
            Case "Republic of Ireland: Building Energy Rating"
                pOut_Available_Results_SBEM_SIM = True
                pOut_Available_Results_SBEM_CSV_ACTUAL = True
                pOut_Available_Results_SBEM_CSV_NOTIONAL = True
                pOut_Available_Results_SBEM_CSV_REFERENCE = True
                pOut_Available_Results_SBEM_CSV_TYPICAL = False
                pOut_Available_Results_EPC_CSV = False
                pOut_Available_Results_BER_CSV = True
        End Select
    End Sub


#Region "Names for report and input and key files."

    ''' <summary>
    ''' Log names are fixed file names in SBEM_FOLDER, joined with a backslash. Unlike the names
    ''' below, they do not depend on the current project, so every project uses the same log paths.
    ''' </summary>
    Public Function GET_FileAndFolder_LOG_EPCgen() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\EPCgen.log"
        GET_FileAndFolder_LOG_EPCgen = sFileName
    End Function
    Public Function GET_FileAndFolder_LOG_SBEM() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\SBEM.log"
        GET_FileAndFolder_LOG_SBEM = sFileName
    End Function
    Public Function GET_FileAndFolder_LOG_BRUKL() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\BRUKL.log"
        GET_FileAndFolder_LOG_BRUKL = sFileName
    End Function
    Public Function GET_FileAndFolder_LOG_BRIRL() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\BRIRL.log"
        GET_FileAndFolder_LOG_BRIRL = sFileName
    End Function
    Public Function GET_FileAndFolder_LOG_BERgen() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\BERgen.log"
        GET_FileAndFolder_LOG_BERgen = sFileName
    End Function
    Public Function GET_FileAndFolder_LOG_BBL11() As String
        Dim sFileName As String
        sFileName = SBEM_FOLDER & "\BBL11.log"
        GET_FileAndFolder_LOG_BBL11 = sFileName
    End Function

    ''' <summary>
    ''' From here on, every project name is the output stub plus a suffix, so all of them move when
    ''' the stub changes. For example, a stub ending in "bldg" gives "bldg_key.txt".
    ''' </summary>
    Public Function GET_FileAndFolder_KEY_FILE_CC_INP() As String
        GET_FileAndFolder_KEY_FILE_CC_INP = GetCurrentFileNameAndFolderStubForOutput() & "_key.txt"
    End Function


    Public Function GET_FileAndFolder_KEY_FILE_BER_INP() As String
        GET_FileAndFolder_KEY_FILE_BER_INP = GetCurrentFileNameAndFolderStubForOutput() & "_ber_inpkey.txt"
    End Function
    Public Function GET_FileAndFolder_KEY_FILE_BRIRL_INP() As String
        GET_FileAndFolder_KEY_FILE_BRIRL_INP = GetCurrentFileNameAndFolderStubForOutput() & "_brirl_inpkey.txt"
    End Function
    Public Function GET_FileAndFolder_KEY_FILE_BRIRL_PDF() As String
        GET_FileAndFolder_KEY_FILE_BRIRL_PDF = GetCurrentFileNameAndFolderStubForOutput() & "_brirl_pdfkey.txt"
    End Function
    ''' <summary>
    ''' Builds the same string as the private GET_FileAndFolder_BRUKL_INPKEY, so the two must be
    ''' changed together to stay in step.
    ''' </summary>
    Public Function GET_FileAndFolder_KEY_FILE_BRUKL_INP() As String
        GET_FileAndFolder_KEY_FILE_BRUKL_INP = GetCurrentFileNameAndFolderStubForOutput() & "_brukl_inpkey.txt"
    End Function
    ''' <summary>
    ''' Builds the same string as the private GET_FileAndFolder_BRUKL_PDFKEY.
    ''' </summary>
    Public Function GET_FileAndFolder_KEY_FILE_BRUKL_PDF() As String
        GET_FileAndFolder_KEY_FILE_BRUKL_PDF = GetCurrentFileNameAndFolderStubForOutput() & "_brukl_pdfkey.txt"
    End Function

    ''' <summary>
    ''' Builds the same string as the private GET_FileAndFolder_EPC_INPKEY.
    ''' </summary>
    Public Function GET_FileAndFolder_KEY_FILE_EPC_INP() As String
        GET_FileAndFolder_KEY_FILE_EPC_INP = GetCurrentFileNameAndFolderStubForOutput() & "_epc_inpkey.txt"
    End Function

    Public Function GET_FileAndFolder_SBEM_BDL() As String
        GET_FileAndFolder_SBEM_BDL = GetCurrentFileNameAndFolderStubForOutput() & ".bdl"
    End Function
    ''' <summary>
    ''' This is the plain ".csv" name. The public EPC_CSV getter below does not call it and returns
    ''' the "_epc.csv" form instead.
    ''' </summary>
    Private Function GET_FileAndFolder_EPC_CSV_BEFORE_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_CSV_BEFORE_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & ".csv"
    End Function
    Private Function GET_FileAndFolder_EPC_CSV_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_CSV_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_epc.csv"
    End Function
    ''' <summary>
    ''' Callers get "_epc.csv". Changing which private builder is called here changes the EPC CSV
    ''' path for every caller at once.
    ''' </summary>
    Public Function GET_FileAndFolder_EPC_CSV() As String
        GET_FileAndFolder_EPC_CSV = GET_FileAndFolder_EPC_CSV_iSBEM_3_2()
    End Function
    Public Function GET_FileAndFolder_EPC_IAS() As String
        GET_FileAndFolder_EPC_IAS = GetCurrentFileNameAndFolderStubForOutput() & "_epc.ias"
    End Function
    Public Function GET_FileAndFolder_EPC_ZAS() As String
        GET_FileAndFolder_EPC_ZAS = GetCurrentFileNameAndFolderStubForOutput() & "_epc.zas"
    End Function
    Public Function GET_FileAndFolder_BER_IAS() As String
        GET_FileAndFolder_BER_IAS = GetCurrentFileNameAndFolderStubForOutput() & "_ber.ias"
    End Function
    Public Function GET_FileAndFolder_BER_ZAS() As String
        GET_FileAndFolder_BER_ZAS = GetCurrentFileNameAndFolderStubForOutput() & "_ber.zas"
    End Function
    Public Function GET_FileAndFolder_SBEM_ERR() As String
        GET_FileAndFolder_SBEM_ERR = GetCurrentFileNameAndFolderStubForOutput() & ".err"
    End Function
    Public Function GET_FileAndFolder_SBEM_INP() As String
        GET_FileAndFolder_SBEM_INP = GetCurrentFileNameAndFolderStubForOutput() & ".inp"
    End Function
    ''' <summary>
    ''' The main result file. The other ".sim" names below insert a suffix such as "_not", "_ref" or
    ''' "_typ" before the extension, using the same stub.
    ''' </summary>
    Public Function GET_FileAndFolder_SBEM_SIM() As String
        GET_FileAndFolder_SBEM_SIM = GetCurrentFileNameAndFolderStubForOutput() & ".sim"
    End Function

    Private Function GET_FileAndFolder_BRUKL_BDL() As String
        GET_FileAndFolder_BRUKL_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_brukl.bdl"
    End Function
    Private Function GET_FileAndFolder_BRUKL_ERR() As String
        GET_FileAndFolder_BRUKL_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_brukl.err"
    End Function
    Private Function GET_FileAndFolder_BRUKL_INP() As String
        GET_FileAndFolder_BRUKL_INP = GetCurrentFileNameAndFolderStubForOutput() & "_brukl.inp"
    End Function
    Private Function GET_FileAndFolder_REF_BDL() As String
        GET_FileAndFolder_REF_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_ref.bdl"
    End Function
    Private Function GET_FileAndFolder_REF_ERR() As String
        GET_FileAndFolder_REF_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_ref.err"
    End Function
    Private Function GET_FileAndFolder_REF_INP() As String
        GET_FileAndFolder_REF_INP = GetCurrentFileNameAndFolderStubForOutput() & "_ref.inp"
    End Function
    ''' <summary>
    ''' Private. Callers reach it through GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output when neither
    ''' the Ireland nor the Jersey check passes.
    ''' </summary>
    Private Function GET_FileAndFolder_BRUKL_PDF_Output() As String
        GET_FileAndFolder_BRUKL_PDF_Output = GetCurrentFileNameAndFolderStubForOutput() & "_brukl.pdf"
    End Function
    ''' <summary>
    ''' Public and not part of the three-way selection below, so it returns the "_brukl_2.pdf" name
    ''' for every analysis type.
    ''' </summary>
    Public Function GET_FileAndFolder_BRUKL_PDF_Output_2() As String
        GET_FileAndFolder_BRUKL_PDF_Output_2 = GetCurrentFileNameAndFolderStubForOutput() & "_brukl_2.pdf"
    End Function
    ''' <summary>
    ''' The Jersey names in this group all use "bbl11" as their suffix stem.
    ''' </summary>
    Private Function GET_FileAndFolder_BBLJ_INPKEY() As String
        GET_FileAndFolder_BBLJ_INPKEY = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11_inpkey.txt"
    End Function
    Private Function GET_FileAndFolder_BBLJ_PDFKEY() As String
        GET_FileAndFolder_BBLJ_PDFKEY = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11_pdfkey.txt"
    End Function
    Private Function GET_FileAndFolder_BRUKL_INPKEY() As String
        GET_FileAndFolder_BRUKL_INPKEY = GetCurrentFileNameAndFolderStubForOutput() & "_brukl_inpkey.txt"
    End Function
    Private Function GET_FileAndFolder_BRUKL_PDFKEY() As String
        GET_FileAndFolder_BRUKL_PDFKEY = GetCurrentFileNameAndFolderStubForOutput() & "_brukl_pdfkey.txt"
    End Function
    Private Function GET_FileAndFolder_EPC_INPKEY() As String
        GET_FileAndFolder_EPC_INPKEY = GetCurrentFileNameAndFolderStubForOutput() & "_epc_inpkey.txt"
    End Function

    Private Function GET_FileAndFolder_BBLJ_BDL() As String
        GET_FileAndFolder_BBLJ_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11.bdl"
    End Function
    Private Function GET_FileAndFolder_BBLJ_CSV() As String
        GET_FileAndFolder_BBLJ_CSV = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11.csv"
    End Function
    Private Function GET_FileAndFolder_BBLJ_ERR() As String
        GET_FileAndFolder_BBLJ_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11.err"
    End Function
    Private Function GET_FileAndFolder_BBLJ_INP() As String
        GET_FileAndFolder_BBLJ_INP = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11.inp"
    End Function
    Private Function GET_FileAndFolder_BBLJ_PDF_OUTPUT() As String
        GET_FileAndFolder_BBLJ_PDF_OUTPUT = GetCurrentFileNameAndFolderStubForOutput() & "_bbl11.pdf"
    End Function
    Private Function GET_FileAndFolder_BRIRL_BDL() As String
        GET_FileAndFolder_BRIRL_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_brirl.bdl"
    End Function
    Private Function GET_FileAndFolder_BRIRL_ERR() As String
        GET_FileAndFolder_BRIRL_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_brirl.err"
    End Function
    Private Function GET_FileAndFolder_BRIRL_INP() As String
        GET_FileAndFolder_BRIRL_INP = GetCurrentFileNameAndFolderStubForOutput() & "_brirl.inp"
    End Function
    Private Function GET_FileAndFolder_BRIRL_PDF_Output() As String
        GET_FileAndFolder_BRIRL_PDF_Output = GetCurrentFileNameAndFolderStubForOutput() & "_brirl.pdf"
    End Function
    ''' <summary>
    ''' Picks the BRIRL name when IsCalculationForIreland reports True, or else the BBLJ name when
    ''' IsCalculationForJersey does, or else the BRUKL name. Ireland is tested first, so it wins if
    ''' both report True. g_sTypeOfAnalysis is read on every call.
    ''' </summary>
    Public Function GET_FileAndFolder_BRUKL_BRIRL_BBLJ_BDL() As String
        Dim sFileName As String = ""
        If (IsCalculationForIreland(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BRIRL_BDL()
        ElseIf (IsCalculationForJersey(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BBLJ_BDL()
        Else
            sFileName = GET_FileAndFolder_BRUKL_BDL()
        End If
        GET_FileAndFolder_BRUKL_BRIRL_BBLJ_BDL = sFileName
    End Function
    ''' <summary>
    ''' Uses the same three-way selection and order as the BDL getter above, but for the ".err"
    ''' names.
    ''' </summary>
    Public Function GET_FileAndFolder_BRUKL_BRIRL_BBLJ_ERR() As String
        Dim sFileName As String = ""
        If (IsCalculationForIreland(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BRIRL_ERR()
        ElseIf (IsCalculationForJersey(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BBLJ_ERR()
        Else
            sFileName = GET_FileAndFolder_BRUKL_ERR()
        End If
        GET_FileAndFolder_BRUKL_BRIRL_BBLJ_ERR = sFileName
    End Function
    ''' <summary>
    ''' Uses the same selection for the ".inp" names. Together the four getters keep BDL, ERR, INP
    ''' and PDF names from the same family.
    ''' </summary>
    Public Function GET_FileAndFolder_BRUKL_BRIRL_BBLJ_INP() As String
        Dim sFileName As String = ""
        If (IsCalculationForIreland(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BRIRL_INP()
        ElseIf (IsCalculationForJersey(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BBLJ_INP()
        Else
            sFileName = GET_FileAndFolder_BRUKL_INP()
        End If
        GET_FileAndFolder_BRUKL_BRIRL_BBLJ_INP = sFileName
    End Function
    ''' <summary>
    ''' Uses the same selection for the PDF output names. For example, in the BRUKL case a stub
    ''' ending in "bldg" gives "bldg_brukl.pdf".
    ''' </summary>
    Public Function GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output() As String
        Dim sFileName As String = ""
        If (IsCalculationForIreland(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BRIRL_PDF_Output()
        ElseIf (IsCalculationForJersey(g_sTypeOfAnalysis) = True) Then
            sFileName = GET_FileAndFolder_BBLJ_PDF_OUTPUT()
        Else
            sFileName = GET_FileAndFolder_BRUKL_PDF_Output()
        End If
        GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output = sFileName
    End Function


    ''' <summary>
    ''' The "_dr" names share the stub and differ only by extension: ".csv", ".pdf" and ".htm".
    ''' </summary>
    Public Function GET_FileAndFolder_SBEM_DR_ACT_CSV_Output() As String
        GET_FileAndFolder_SBEM_DR_ACT_CSV_Output = GetCurrentFileNameAndFolderStubForOutput() & "_dr.csv"
    End Function
    Public Function Get_FileAndFolder_SBEM_DR_ACT_PDF_Output() As String
        Get_FileAndFolder_SBEM_DR_ACT_PDF_Output = GetCurrentFileNameAndFolderStubForOutput() & "_dr.pdf"
    End Function
    Public Function GET_FileAndFolder_SBEM_DR_ACT_HTM_Output() As String
        GET_FileAndFolder_SBEM_DR_ACT_HTM_Output = GetCurrentFileNameAndFolderStubForOutput() & "_dr.htm"
    End Function
    Public Function GET_FileAndFolder_EPC_BDL() As String
        GET_FileAndFolder_EPC_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_epc.bdl"
    End Function
    Public Function GET_FileAndFolder_EPC_ERR() As String
        GET_FileAndFolder_EPC_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_epc.err"
    End Function
    Public Function GET_FileAndFolder_EPC_INP() As String
        GET_FileAndFolder_EPC_INP = GetCurrentFileNameAndFolderStubForOutput() & "_epc.inp"
    End Function
    ''' <summary>
    ''' The PDF name without brackets. The public getter below returns the bracketed "_epc[epc].pdf"
    ''' name instead.
    ''' </summary>
    Public Function GET_FileAndFolder_EPC_PDF_Output_BEFORE_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_PDF_Output_BEFORE_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_epc.pdf"
    End Function
    Public Function GET_FileAndFolder_EPC_PDF_Output_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_PDF_Output_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_epc[epc].pdf"
    End Function
    ''' <summary>
    ''' Callers get the bracketed form. The rec and srec getters further down choose between two
    ''' forms the same way.
    ''' </summary>
    Public Function GET_FileAndFolder_EPC_PDF_Output() As String
        GET_FileAndFolder_EPC_PDF_Output = GET_FileAndFolder_EPC_PDF_Output_iSBEM_3_2()
    End Function
    ''' <summary>
    ''' Names starting with "_not" keep notional-building files apart from the actual-building files
    ''' that use the bare stub.
    ''' </summary>
    Public Function GET_FileAndFolder_SBEM_NOT_BDL() As String
        GET_FileAndFolder_SBEM_NOT_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_not.bdl"
    End Function
    Public Function GET_FileAndFolder_SBEM_NOT_ERR() As String
        GET_FileAndFolder_SBEM_NOT_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_not.err"
    End Function
    Public Function GET_FileAndFolder_SBEM_NOT_INP() As String
        GET_FileAndFolder_SBEM_NOT_INP = GetCurrentFileNameAndFolderStubForOutput() & "_not.inp"
    End Function
    Public Function GET_FileAndFolder_SBEM_NOT_SIM_Output() As String
        GET_FileAndFolder_SBEM_NOT_SIM_Output = GetCurrentFileNameAndFolderStubForOutput() & "_not.sim"
    End Function
    ''' <summary>
    ''' This is the notional "_dr" CSV. "_not_dr" must not be confused with the "_not_sim" CSV two
    ''' getters below.
    ''' </summary>
    Public Function GET_FileAndFolder_SBEM_DR_NOT_CSV_Output() As String
        GET_FileAndFolder_SBEM_DR_NOT_CSV_Output = GetCurrentFileNameAndFolderStubForOutput() & "_not_dr.csv"
    End Function
    Public Function GET_FileAndFolder_SBEM_DR_NOT_HTM_Output() As String
        GET_FileAndFolder_SBEM_DR_NOT_HTM_Output = GetCurrentFileNameAndFolderStubForOutput() & "_not_dr.htm"
    End Function

    Public Function GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output() As String
        GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output = GetCurrentFileNameAndFolderStubForOutput() & "_not_sim.csv"
    End Function
    Public Function Get_FileAndFolder_EPC_REC_PDF_Output_BEFORE_iSBEM_3_2() As String
        Get_FileAndFolder_EPC_REC_PDF_Output_BEFORE_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_rec.pdf"
    End Function
    Public Function Get_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2() As String
        Get_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_epc[rec].pdf"
    End Function
    ''' <summary>
    ''' Returns the "_epc[rec].pdf" name, not "_rec.pdf".
    ''' </summary>
    Public Function Get_FileAndFolder_EPC_REC_PDF_Output() As String
        Get_FileAndFolder_EPC_REC_PDF_Output = Get_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2()
    End Function

    ''' <summary>
    ''' The "_ref" stem matches the private REF_BDL, REF_ERR and REF_INP names, so all reference
    ''' files stay side by side.
    ''' </summary>
    Public Function Get_FileAndFolder_EPC_REF_SIM() As String
        Get_FileAndFolder_EPC_REF_SIM = GetCurrentFileNameAndFolderStubForOutput() & "_ref.sim"
    End Function
    Public Function Get_FileAndFolder_EPC_REF_SIM_CSV() As String
        Get_FileAndFolder_EPC_REF_SIM_CSV = GetCurrentFileNameAndFolderStubForOutput() & "_ref_sim.csv"
    End Function

    Public Function GET_FileAndFolder_SBEM_PDF_Output() As String
        GET_FileAndFolder_SBEM_PDF_Output = GetCurrentFileNameAndFolderStubForOutput() & "_sbem.pdf"
    End Function
    Public Function GET_FileAndFolder_SBEM_SIM_CSV_Output() As String
        GET_FileAndFolder_SBEM_SIM_CSV_Output = GetCurrentFileNameAndFolderStubForOutput() & "_sim.csv"
    End Function
    Public Function GET_FileAndFolder_SBEM_Output_SIM_DHW() As String
        GET_FileAndFolder_SBEM_Output_SIM_DHW = GetCurrentFileNameAndFolderStubForOutput() & "_sim.dhw"
    End Function
    ''' <summary>
    ''' RiskOfOverheating_ParseResultFile reads this file. Changing this suffix changes where
    ''' overheating results are looked for.
    ''' </summary>
    Public Function GET_FileAndFolder_SBEM_Output_SIM_OVH() As String
        GET_FileAndFolder_SBEM_Output_SIM_OVH = GetCurrentFileNameAndFolderStubForOutput() & "_sim.ovh"
    End Function

    Public Function GET_FileAndFolder_SBEM_Output_SIM_HWS() As String
        GET_FileAndFolder_SBEM_Output_SIM_HWS = GetCurrentFileNameAndFolderStubForOutput() & "_sim.hws"
    End Function

    Public Function GET_FileAndFolder_EPC_SREC_PDF_Output_BEFORE_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_SREC_PDF_Output_BEFORE_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_srec.pdf"
    End Function
    Public Function GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2() As String
        GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2 = GetCurrentFileNameAndFolderStubForOutput() & "_epc[srec].pdf"
    End Function
    ''' <summary>
    ''' Returns the "_epc[srec].pdf" name, not "_srec.pdf".
    ''' </summary>
    Public Function GET_FileAndFolder_EPC_SREC_PDF_Output() As String
        GET_FileAndFolder_EPC_SREC_PDF_Output = GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2()
    End Function

    ''' <summary>
    ''' The "_typ" names follow the same pattern as "_ref": a ".sim" file plus a matching
    ''' "_sim.csv".
    ''' </summary>
    Public Function GET_FileAndFolder_EPC_TYP_SIM() As String
        GET_FileAndFolder_EPC_TYP_SIM = GetCurrentFileNameAndFolderStubForOutput() & "_typ.sim"
    End Function
    Public Function GET_FileAndFolder_EPC_TYP_SIM_CSV() As String
        GET_FileAndFolder_EPC_TYP_SIM_CSV = GetCurrentFileNameAndFolderStubForOutput() & "_typ_sim.csv"
    End Function
    ''' <summary>
    ''' The BER names use a "_ber" stem with the same set of extensions as the other families.
    ''' </summary>
    Public Function GET_FileAndFolder_BER_BDL() As String
        GET_FileAndFolder_BER_BDL = GetCurrentFileNameAndFolderStubForOutput() & "_ber.bdl"
    End Function
    Public Function GET_FileAndFolder_BER_CSV() As String
        GET_FileAndFolder_BER_CSV = GetCurrentFileNameAndFolderStubForOutput() & "_ber.csv"
    End Function
    Public Function GET_FileAndFolder_BER_ERR() As String
        GET_FileAndFolder_BER_ERR = GetCurrentFileNameAndFolderStubForOutput() & "_ber.err"
    End Function
    Public Function GET_FileAndFolder_BER_INP() As String
        GET_FileAndFolder_BER_INP = GetCurrentFileNameAndFolderStubForOutput() & "_ber.inp"
    End Function

#End Region

End Module
