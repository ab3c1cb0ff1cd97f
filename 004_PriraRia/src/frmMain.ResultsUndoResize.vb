' Works out, after an energy calculation, whether the EPCgen or BERgen run produced its expected
' output files and whether the certifier was validated, and shows the stored result files in a
' results dialog. The EPCgen and BERgen checks each read their generator's log through
' ReadEPCgenBERgenLandmarkResponse, test that the PDF and lodgement files exist, and build one
' error text with AddEPCgenBERgenResponseNotOKToMessage before showing it. Undo and Redo rebuild
' the whole model from a binary-serialised snapshot held by m_UndoRedo and then refresh every
' panel in a fixed order. The resize routines place panels, buttons and status-bar panels from the
' current form and panel sizes.
Imports System.Runtime.Serialization.Formatters.Binary

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses a generator log into the collection and the six ByRef outputs, and resets them all
    ''' first. A missing file or a log without the marker line SB leaves an empty collection, False
    ''' flags and empty strings. Only the marker line and the non-blank lines after it are kept.
    ''' When a line repeats, the last one wins, so a later "Response:" line overrides an earlier
    ''' one.
    ''' </summary>
    Private Sub ReadEPCgenBERgenLandmarkResponse(ByVal pFileName As String, _
                                                  ByVal pColLogLandmarkResponse As Collection, _
                                                  ByRef pOutHasConnectionProblem As Boolean, _
                                                  ByRef pOutConnectionProblemString As String, _
                                                  ByRef pOutIsResponseOK As Boolean, _
                                                  ByRef pOutResponseString As String, _
                                                  ByRef pOutProducingString As String, _
                                                  ByRef pOutLodgementType As String)
        ' SB must match a whole log line after trimming. A line that merely contains this text is
        ' not taken as the start of the response block.
        Const SB = "Connecting to Landmark to check assessor's status..."
        Const g_ID_CONNECTION_FAILED_ERR_DESC = "<Connection failed-Error description>"
        Const g_ID_RESPONSE = "Response: "
        ' The OK and ERROR prefixes are compared against the upper-cased response text, so
        ' "Response: ok" counts as OK. The "Response: " prefix itself is matched case-sensitively.
        Const g_ID_RESPONSE_OK = "OK"
        Const g_ID_RESPONSE_ERROR = "ERROR"
        Const g_ID_PRODUCING = "Producing "
        Const g_ID_PRODUCING_XML = "Producing xml"
        Const g_ID_PRODUCING_ias = "Producing ias"

        Dim colLines As Collection
        Dim sCurrentLine As String
        Dim iCountLine As Integer
        Dim bCriteriaFulfilled As Boolean

        colLines = New Collection

        ' The caller's collection is emptied here, so entries from an earlier call never mix with
        ' this log.
        pColLogLandmarkResponse.Clear()

        pOutHasConnectionProblem = False
        pOutConnectionProblemString = ""

        pOutIsResponseOK = False
        pOutResponseString = ""

        pOutProducingString = ""

        pOutLodgementType = ""

        If System.IO.File.Exists(pFileName) Then
            Using sr As New System.IO.StreamReader(pFileName)
                ' Reading stops as soon as Peek returns a value that isn't positive, which is -1
                ' at the end of the file.
                Do While sr.Peek() > 0
                    colLines.Add(sr.ReadLine())
                Loop
                sr.Close()
            End Using

            ' Find the string SB
            iCountLine = 1
            sCurrentLine = ""

            bCriteriaFulfilled = False
            ' The search index starts at 1 because a Collection is 1-based. It stops on the first
            ' trimmed line equal to SB, or at Count + 1 when there is none. For example, with
            ' lines {"x", SB, "Response: OK"} the loop stops at 2; with {"x"} it stops at 2, which
            ' is past Count, so the block below is skipped.
            Do Until bCriteriaFulfilled
                If iCountLine > colLines.Count Then
                    bCriteriaFulfilled = True
                End If
                If bCriteriaFulfilled = False Then
                    sCurrentLine = Trim(colLines(iCountLine))
                    If sCurrentLine = SB Then
                        bCriteriaFulfilled = True
                    End If
                End If
                If bCriteriaFulfilled = False Then
                    iCountLine = iCountLine + 1
                End If
            Loop

            ' Add the EPCgen and BERgen lines following the string SB
            If iCountLine <= colLines.Count Then
                ' This re-checks the stopping line, so the parse runs only when the loop stopped
                ' on the marker and not because it ran past the end.
                sCurrentLine = Trim(colLines(iCountLine))
                If sCurrentLine = SB Then
                    ' The loop starts at the marker line itself, so SB is the first entry in the
                    ' log collection and is later echoed into the error message.
                    For i2 As Integer = iCountLine To colLines.Count
                        sCurrentLine = Trim(colLines(i2))
                        ' Blank lines are neither logged nor parsed.
                        If sCurrentLine <> "" Then
                            pColLogLandmarkResponse.Add(sCurrentLine)
                            ' A connection-failure line is recorded whether or not a response line
                            ' follows. With several such lines, the last one is kept.
                            If sCurrentLine.StartsWith(g_ID_CONNECTION_FAILED_ERR_DESC) Then
                                pOutHasConnectionProblem = True
                                pOutConnectionProblemString = sCurrentLine
                            End If

                            ' The text after "Response: " is kept for display. For example,
                            ' "Response: OK enrolled" gives "OK enrolled", which starts with OK
                            ' and so sets the flag True.
                            If sCurrentLine.StartsWith(g_ID_RESPONSE) Then
                                pOutResponseString = sCurrentLine.Substring(g_ID_RESPONSE.Length)
                                ' The ERROR branch and the fallback both give False. Only an OK
                                ' prefix makes the response valid, and a later non-OK response
                                ' line clears an earlier OK.
                                If pOutResponseString.ToUpper.StartsWith(g_ID_RESPONSE_OK) Then
                                    pOutIsResponseOK = True
                                Else
                                    If pOutResponseString.ToUpper.StartsWith(g_ID_RESPONSE_ERROR) Then
                                        pOutIsResponseOK = False
                                    Else
                                        pOutIsResponseOK = False
                                    End If
                                End If
                            End If

                            ' "Producing" lines are read only after an OK response has been seen.
                            ' A "Producing xml" line before the response line is therefore
                            ' ignored, and the lodgement type stays empty.
                            If pOutIsResponseOK Then
                                If sCurrentLine.ToUpper.StartsWith(g_ID_PRODUCING.ToUpper()) Then
                                    pOutProducingString = sCurrentLine

                                    ' The type is found by prefix, without regard to case.
                                    ' "Producing XML file" gives "xml", "producing ias" gives
                                    ' "ias", and "Producing pdf" gives "unknown".
                                    If sCurrentLine.ToUpper.StartsWith(g_ID_PRODUCING_XML.ToUpper()) Then
                                        pOutLodgementType = "xml"
                                    Else
                                        If sCurrentLine.ToUpper.StartsWith(g_ID_PRODUCING_ias.ToUpper()) Then
                                            pOutLodgementType = "ias"
                                        Else
                                            pOutLodgementType = "unknown"
                                        End If
                                    End If
                                End If
                            End If

                        End If

                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the not-validated text to pSBMsg only when pIsResponseOK is False. Callers can
    ''' therefore call it every time and test the builder's length afterwards to decide whether
    ''' anything must be shown. The certifier number and analysis type come from the globals
    ''' g_sCertifierRegistrationNumber and g_sTypeOfAnalysis.
    ''' </summary>
    Private Sub AddEPCgenBERgenResponseNotOKToMessage(ByVal pSBMsg As Text.StringBuilder, _
                                                    ByVal pResponseCol As Collection, _
                                                    ByVal pIsResponseOK As Boolean, _
                                                       ByVal pHasConnectionProblems As Boolean, _
                                                       ByVal pEPCgenBERgenName As String)
        Dim sResponse As String = ""
        If pIsResponseOK = False Then
            pSBMsg.Append("The entered Certifier with the ")
            pSBMsg.Append(basConst.C_REG_Number_Name(g_sTypeOfAnalysis))
            pSBMsg.Append(" """)
            pSBMsg.Append(g_sCertifierRegistrationNumber)
            pSBMsg.Append(""" could not be validated for the type of analysis """)
            pSBMsg.Append(g_sTypeOfAnalysis)
            pSBMsg.Append(""" .")
            pSBMsg.Append(vbNewLine.ToString())
            pSBMsg.Append(vbNewLine.ToString())
            pSBMsg.Append("The XML file for lodgement was not created.")
            pSBMsg.Append(vbNewLine.ToString())

            ' The hint about the internet connection and LAN settings is added only when the log
            ' held a connection-failure line.
            If pHasConnectionProblems Then
                pSBMsg.Append(vbNewLine.ToString())
                pSBMsg.Append(pEPCgenBERgenName.Trim())
                pSBMsg.Append(" encountered problems with your internet connection ")
                pSBMsg.Append("or your LAN settings.")
                pSBMsg.Append(vbNewLine.ToString())
                pSBMsg.Append("Please check your internet connection and ")
                pSBMsg.Append("the settings unter Tools/Local Area Network (LAN) Settings.")
                pSBMsg.Append(vbNewLine.ToString())
            End If


            pSBMsg.Append(vbNewLine.ToString())
            pSBMsg.Append("Output from ")
            pSBMsg.Append(pEPCgenBERgenName.Trim())
            pSBMsg.Append(":")
            pSBMsg.Append(vbNewLine.ToString())

            ' Every collected log line is echoed, indented by four spaces, except a line that is
            ' exactly "OK". The marker line SB is included, because the reader stores it first.
            For i As Integer = 1 To pResponseCol.Count
                sResponse = pResponseCol.Item(i)
                If sResponse <> "OK" Then
                    pSBMsg.Append("    ")
                    pSBMsg.Append(sResponse.ToString())
                    pSBMsg.Append(vbNewLine.ToString())
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Checks the EPCgen log and output files and reports problems in one error dialog.
    ''' pOutEPCgenFilesExisting is True only when the log and every required PDF exist. When the
    ''' certifier was validated, an XML or IAS lodgement file must also exist.
    ''' pOutCertifierValidated is True when no unwatermarked EPC was produced, or for EPC Scotland,
    ''' where the log is not parsed. pOutLodgementType is "unknown" on those paths; otherwise it is
    ''' whatever the log reader found.
    ''' </summary>
    Private Sub CalculateCompliance_Check_Files_EPCgen(ByRef pOutLodgementType As String, _
                                               ByRef pOutCertifierValidated As Boolean, _
                                               ByRef pOutEPCgenFilesExisting As Boolean)
        Dim bOKforLodgement As Boolean
        Dim colResponse As Collection
        Dim sResponseString As String
        Dim bEPCgenOK As Boolean
        Dim bFileCreatedEPCgenXML As Boolean
        Dim sEPCgenXMLName As String
        Dim bEPCgenXMLcreated As Boolean

        Dim bEnrolmentFound As Boolean

        Dim sHasConnectionProblem As Boolean
        Dim bIsResponseOK As Boolean
        Dim sResponseForMessageBox As String
        Dim sProducingString As String
        Dim sbMsg As Text.StringBuilder

        Dim lodgementTypeEPCgen As String

        sEPCgenXMLName = ""
        bFileCreatedEPCgenXML = True
        bEPCgenXMLcreated = False
        bOKforLodgement = False
        colResponse = New Collection
        sHasConnectionProblem = False
        sResponseString = CStr(False)

        bIsResponseOK = False
        sResponseForMessageBox = ""

        sProducingString = ""

        lodgementTypeEPCgen = ""

        sbMsg = New Text.StringBuilder

        pOutLodgementType = ""


        ' The log's existence counts as "OK for lodgement". It is required for the files check on
        ' every analysis type, including EPC Scotland, even though only other types have their log
        ' parsed.
        bOKforLodgement = CheckFileCreated(GET_FileAndFolder_LOG_EPCgen)
        If bOKforLodgement Then
            If g_sTypeOfAnalysis <> "EPC Scotland" Then
                ReadEPCgenBERgenLandmarkResponse(GET_FileAndFolder_LOG_EPCgen, colResponse, sHasConnectionProblem, sResponseString, bIsResponseOK, sResponseForMessageBox, sProducingString, pOutLodgementType)
            End If
        End If


        ' The Boolean is seeded True and ANDed with each required file, so any single missing file
        ' makes the whole check fail. EPC Scotland skips the SREC PDF.
        bEPCgenOK = True
        bEPCgenOK = bEPCgenOK And bOKforLodgement
        bEPCgenOK = bEPCgenOK And CheckFileCreated(basSBEMOutput.GET_FileAndFolder_EPC_PDF_Output)
        bEPCgenOK = bEPCgenOK And CheckFileCreated(basSBEMOutput.Get_FileAndFolder_EPC_REC_PDF_Output)
        If g_sTypeOfAnalysis <> "EPC Scotland" Then
            bEPCgenOK = bEPCgenOK And CheckFileCreated(basSBEMOutput.Get_FileAndFolder_EPC_SREC_PDF_Output)
        End If

        ' Without an unwatermarked EPC there is nothing to validate, so the certifier is treated
        ' as validated and no lodgement file is required.
        If IsEPCunwatermarkedProduced() = False Then

            pOutCertifierValidated = True
            pOutLodgementType = "unknown"
            bEnrolmentFound = False

        Else
            If bOKforLodgement Then
                If g_sTypeOfAnalysis <> "EPC Scotland" Then

                    ' For analysis types other than EPC Scotland, both the enrolment flag and the
                    ' certifier result come straight from the log's response line.
                    bEnrolmentFound = bIsResponseOK
                    pOutCertifierValidated = bIsResponseOK

                    If bEnrolmentFound Then
                        ' The flag restarts at False so that the Or chain is True when at least
                        ' one of the XML file and the IAS file exists. Only then is it folded into
                        ' bEPCgenOK.
                        bFileCreatedEPCgenXML = False
                        bFileCreatedEPCgenXML = bFileCreatedEPCgenXML Or CheckFileCreated_EPC_XML(sEPCgenXMLName)
                        bFileCreatedEPCgenXML = bFileCreatedEPCgenXML Or CheckFileCreated(GET_FileAndFolder_EPC_IAS)
                        bEPCgenOK = bEPCgenOK And bFileCreatedEPCgenXML
                    End If

                    ' When the response was OK this call appends nothing. When it failed, the
                    ' validation text is the first part of sbMsg, and the file messages below add
                    ' to it.
                    AddEPCgenBERgenResponseNotOKToMessage(sbMsg, colResponse, bIsResponseOK, sHasConnectionProblem, "EPCgen")
                Else
                    bEnrolmentFound = False

                    pOutCertifierValidated = True
                    pOutLodgementType = "unknown"
                End If
            Else
                ' With no log file, the certifier cannot have been validated.
                pOutCertifierValidated = False
                pOutLodgementType = "unknown"
                bEnrolmentFound = False
            End If
        End If

        pOutEPCgenFilesExisting = bEPCgenOK

        ' The file-problem wording depends on what was expected. Without enrolment, only the
        ' general text is used. With enrolment it names the XML or IAS file; an empty or "unknown"
        ' type falls to the generic lodgement wording.
        If bEPCgenOK = False Then

            If bEnrolmentFound = False Then
                ' A blank line separates this text from any validation message already in the
                ' builder.
                If sbMsg.ToString.Length > 0 Then
                    sbMsg.Append(vbNewLine.ToString())
                End If
                sbMsg.Append("There appears to be a problem with EPCgen not creating ")
                sbMsg.Append("the files correctly.")
                sbMsg.Append(vbNewLine.ToString())
            Else
                If pOutLodgementType = "xml" Then
                    If sbMsg.ToString.Length > 0 Then
                        sbMsg.Append(vbNewLine.ToString())
                    End If
                    sbMsg.Append("There appears to be a problem with EPCgen not creating ")
                    sbMsg.Append("the files including the XML file for lodgement correctly. ")
                    sbMsg.Append(vbNewLine.ToString())
                Else
                    If pOutLodgementType = "ias" Then
                        If sbMsg.ToString.Length > 0 Then
                            sbMsg.Append(vbNewLine.ToString())
                        End If
                        sbMsg.Append("There appears to be a problem with EPCgen not creating ")
                        sbMsg.Append("the files including the IAS message file for lodgement ")
                        sbMsg.Append("correctly.")
                        sbMsg.Append(vbNewLine.ToString())
                    Else
                        If sbMsg.ToString.Length > 0 Then
                            sbMsg.Append(vbNewLine.ToString())
                        End If
                        sbMsg.Append("There appears to be a problem with EPCgen not creating ")
                        sbMsg.Append("the files including message file for lodgement ")
                        sbMsg.Append("correctly.")
                        sbMsg.Append(vbNewLine.ToString())
                    End If
                End If

            End If
        End If

        ' The dialog appears when either the validation text or a file-problem text was written. A
        ' failed validation alone, with every file present, still shows it.
        If sbMsg.ToString.Length > 0 Then
            sbMsg.Append(vbNewLine.ToString())
            sbMsg.Append("If this problem persists please contact " + basGlobalSettings.GlobalAssemblyInfo.Company)

            basDialogs.ReportErrorWithTitle(sbMsg.ToString, "Carbon Checker")

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the EPCgen check for BERgen, with three differences. The log is parsed before its
    ''' existence is checked, for every analysis type. An existing log counts as enrolment whatever
    ''' the response says. No XML or IAS file is required for the files check.
    ''' </summary>
    Private Sub CalculateCompliance_Check_Files_BERgen(ByRef pOutLodgementType As String, _
                                       ByRef pOutCertifierValidated As Boolean, _
                                       ByRef pOutBERgenFilesExisting As Boolean)
        Dim bFileCreatedBERgenXML As Boolean
        Dim sBERgenXMLName As String
        Dim bBERgenXMLcreated As Boolean

        Dim bOKforLodgement As Boolean
        Dim bBERgenOK As Boolean
        Dim colResponse As Collection
        Dim sResponseString As String
        Dim bEnrolmentFound As Boolean

        Dim sHasConnectionProblem As Boolean
        Dim bIsResponseOK As Boolean
        Dim sResponseForMessageBox As String
        Dim sProducingString As String
        Dim sbMsg As Text.StringBuilder

        Dim lodgementTypeBERgen As String

        sBERgenXMLName = ""
        bFileCreatedBERgenXML = True
        bBERgenXMLcreated = False
        bOKforLodgement = False
        bBERgenOK = True
        colResponse = New Collection
        sHasConnectionProblem = False
        sResponseString = CStr(False)

        bIsResponseOK = False
        sResponseForMessageBox = ""

        sProducingString = ""

        lodgementTypeBERgen = ""

        sbMsg = New Text.StringBuilder

        pOutLodgementType = ""

        ' A missing log is harmless here, because the reader then just returns its cleared
        ' defaults.
        ReadEPCgenBERgenLandmarkResponse(GET_FileAndFolder_LOG_BERgen, colResponse, sHasConnectionProblem, sResponseString, bIsResponseOK, sResponseForMessageBox, sProducingString, pOutLodgementType)

        bOKforLodgement = CheckFileCreated(GET_FileAndFolder_LOG_BERgen)

        bEnrolmentFound = False

        ' The log and the three BER PDFs are required. For every type except EPC Scotland, the
        ' file at the EPC SREC PDF path is also required.
        bBERgenOK = True
        bBERgenOK = bBERgenOK And bOKforLodgement
        bBERgenOK = bBERgenOK And CheckFileCreated(basSBEMOutput.GET_FileAndFolder_BER_ADV_PDF_Output)
        bBERgenOK = bBERgenOK And CheckFileCreated(basSBEMOutput.GET_FileAndFolder_BER_BER_PDF_Output)
        bBERgenOK = bBERgenOK And CheckFileCreated(basSBEMOutput.GET_FileAndFolder_BER_SADV_PDF_Output)

        If g_sTypeOfAnalysis <> "EPC Scotland" Then
            bBERgenOK = bBERgenOK And CheckFileCreated(basSBEMOutput.Get_FileAndFolder_EPC_SREC_PDF_Output)
        End If


        ' As for EPCgen, when no unwatermarked EPC was produced the certifier counts as validated
        ' and the lodgement type as "unknown".
        If basSBEMOutput.IsEPCunwatermarkedProduced() = False Then

            pOutCertifierValidated = True
            pOutLodgementType = "unknown"

            bEnrolmentFound = False

        Else
            If bOKforLodgement Then
                ' Unlike EPCgen, enrolment is assumed whenever the log exists. A failed response
                ' then gives the lodgement-specific wording in the file-problem branch below,
                ' based on the parsed type.
                bEnrolmentFound = True

                pOutCertifierValidated = bIsResponseOK

                AddEPCgenBERgenResponseNotOKToMessage(sbMsg, colResponse, bIsResponseOK, sHasConnectionProblem, "BERgen")
            Else
                pOutCertifierValidated = False
                pOutLodgementType = "unknown"

                bEnrolmentFound = False
            End If
        End If

        pOutBERgenFilesExisting = bBERgenOK

        If bBERgenOK = False Then

            If bEnrolmentFound = False Then
                If sbMsg.ToString.Length > 0 Then
                    sbMsg.Append(vbNewLine.ToString())
                End If
                sbMsg.Append("There appears to be a problem with BERgen not creating ")
                sbMsg.Append("the files correctly.")
                sbMsg.Append(vbNewLine.ToString())
            Else
                If pOutLodgementType = "xml" Then
                    If sbMsg.ToString.Length > 0 Then
                        sbMsg.Append(vbNewLine.ToString())
                    End If
                    sbMsg.Append("There appears to be a problem with BERgen not creating ")
                    sbMsg.Append("the files including the XML file for lodgement correctly. ")
                    sbMsg.Append(vbNewLine.ToString())
                Else
                    If pOutLodgementType = "ias" Then
                        If sbMsg.ToString.Length > 0 Then
                            sbMsg.Append(vbNewLine.ToString())
                        End If
                        sbMsg.Append("There appears to be a problem with BERgen not creating ")
                        sbMsg.Append("the files including the IAS message file for lodgement ")
                        sbMsg.Append("correctly.")
                        sbMsg.Append(vbNewLine.ToString())
                    Else
                        If sbMsg.ToString.Length > 0 Then
                            sbMsg.Append(vbNewLine.ToString())
                        End If
                        sbMsg.Append("There appears to be a problem with BERgen not creating ")
                        sbMsg.Append("the files including message file for lodgement ")
                        sbMsg.Append("correctly.")
                        sbMsg.Append(vbNewLine.ToString())
                    End If
                End If

            End If
        End If

        ' The error is raised only when something was written, either the validation failure or a
        ' missing-files text.
        If sbMsg.ToString.Length > 0 Then
            sbMsg.Append(vbNewLine.ToString())
            sbMsg.Append("If this problem persists please contact " + basGlobalSettings.GlobalAssemblyInfo.Company)

            basDialogs.ReportErrorWithTitle(sbMsg.ToString(), "CalculateCompliance")
        End If
    End Sub

    ''' <summary>
    ''' Reads every line of a result file into a fresh collection and returns True. When the file is
    ''' missing it returns False and, if pReportError is set, reports pMsg. pCol is replaced in both
    ''' cases, so on failure the caller holds an empty collection rather than older content.
    ''' </summary>
    Private Shared Function ReadResultFileToCollection(ByRef pCol As Collection, _
                                        ByVal pFileName As String, _
                                        ByVal pMsg As String, _
                                        ByVal pReportError As Boolean) As Boolean
        Dim bCheckFileCreated As Boolean
        Dim bReadResultFileOK As Boolean

        bReadResultFileOK = False
        pCol = New Collection

        bCheckFileCreated = True
        bCheckFileCreated = basSBEMOutput.CheckFileCreated(pFileName)

        If bCheckFileCreated Then
            Using sr As New System.IO.StreamReader(pFileName)
                ' Reading stops once Peek no longer returns a positive character code.
                Do While sr.Peek() > 0
                    pCol.Add(sr.ReadLine())
                Loop
                sr.Close()
            End Using
            bReadResultFileOK = True
            ReadResultFileToCollection = bReadResultFileOK
        Else
            bReadResultFileOK = False
            If pReportError Then
                ReportError(pMsg)
            End If
            ReadResultFileToCollection = bReadResultFileOK
        End If
    End Function

    ''' <summary>
    ''' Shows the stored results of the last calculation in a modal frmResults dialog. It needs at
    ''' least one historic result, a project path, the SBEM simulation CSV and the SBEM input file.
    ''' Otherwise it reports what is missing and returns. The analysis type parsed from the input
    ''' file decides which optional result files are read. Any exception is shown in a message box,
    ''' and the progress bar is turned off on every exit path.
    ''' </summary>
    Private Sub ShowResults()
        Dim sMsgPleaseRunSBEMCalc As String
        Dim bRubbish As Boolean
        Dim bResultFileRead As Boolean

        Dim colSBEMResults As Collection
        Dim colBrukl As Collection
        Dim colUBPD As Collection
        Dim colEPCref As Collection
        Dim colEPCtyp As Collection
        Dim colEPCres As Collection
        Dim colBER As Collection

        Dim bFilesBRUKLdrAVAILABLE As Boolean
        Dim bFilesBRUKLAVAILABLE As Boolean
        Dim bFilesEPCrefAVAILABLE As Boolean
        Dim bFilesEPCtypAVAILABLE As Boolean
        Dim bFilesEPCresAVAILABLE As Boolean
        Dim bFilesBERAVAILABLE As Boolean
        Dim sAnalysisType As String

        Dim bEnrolmentFound As Boolean
        Dim bPathNotValid As Boolean

        Dim oParser As clsSBEMINPParser

        Try
            InitialiseProgressBar("", 2)

            ' The Exit Sub inside the Try still runs the Finally block below, so the progress bar
            ' is turned off here too.
            If g_SBEMResultsArrayList.Count < 1 Then
                ReportError("No Historic Results Found. Please run a SBEM calculation.")
                Exit Sub
            End If
            ' The AndAlso chain checks the files only when a project path is set. Both the
            ' simulation CSV and the input file must exist before anything is parsed.
            If g_sFileNameWithPath <> "" AndAlso CheckFileCreated(basSBEMOutput.GET_FileAndFolder_SBEM_SIM_CSV_Output) AndAlso CheckFileCreated(basSBEMOutput.GET_FileAndFolder_SBEM_INP) Then

                colSBEMResults = New Collection
                colBrukl = New Collection
                colUBPD = New Collection
                colEPCref = New Collection
                colEPCtyp = New Collection
                colEPCres = New Collection
                colBER = New Collection

                sAnalysisType = ""

                bEnrolmentFound = False

                oParser = New clsSBEMINPParser
                oParser.Parse(basSBEMOutput.GET_FileAndFolder_SBEM_INP)

                ' The analysis type is chosen in order: TYPE first, then a non-empty EPC_TYPE
                ' other than "None", then such a BR_TYPE. bEnrolmentFound is True only when a
                ' usable EPC_TYPE and a usable BR_TYPE are both present. For example, EPC_TYPE
                ' "EPC England" with BR_TYPE "None" gives that EPC type and False.
                If oParser.TYPE_Present Then
                    sAnalysisType = oParser.BR_TYPE
                ElseIf (oParser.EPC_TYPE_Present = True) AndAlso (oParser.EPC_TYPE <> "") AndAlso (oParser.EPC_TYPE <> "None") Then
                    sAnalysisType = oParser.EPC_TYPE
                    If (oParser.BR_TYPE_Present = True) AndAlso (oParser.BR_TYPE <> "") AndAlso (oParser.BR_TYPE <> "None") Then
                        bEnrolmentFound = True
                    End If
                ElseIf (oParser.BR_TYPE_Present = True) AndAlso (oParser.BR_TYPE <> "") AndAlso (oParser.BR_TYPE <> "None") Then
                    sAnalysisType = oParser.BR_TYPE
                End If

                ' Get_Files_Available fills the availability flags for the chosen type. Each
                ' optional file below is read only when its flag is set; unread collections stay
                ' empty and are still passed to the dialog.
                basSBEMOutput.Get_Files_Available(sAnalysisType, bPathNotValid, bFilesBRUKLAVAILABLE, bFilesBRUKLdrAVAILABLE, bFilesEPCrefAVAILABLE, bFilesEPCtypAVAILABLE, bFilesEPCresAVAILABLE, bFilesBERAVAILABLE)

                sMsgPleaseRunSBEMCalc = "Please run a SBEM calculation."
                TurnProgressBarOn(False, False)

                UpdateComplianceProgressBar("Checking SBEM Files", False)

                ' bRubbish is the running "every read so far succeeded" gate. Each read is
                ' attempted only while it is True, so the first missing file reports its error and
                ' no later file is read or reported.
                bRubbish = True

                If bRubbish Then

                    ' The SBEM output file is always read; it is not behind an availability flag.
                    bResultFileRead = ReadResultFileToCollection(colSBEMResults, basSBEMOutput.GET_FileAndFolder_SBEM_SIM, "Could not find SBEM Output. " & sMsgPleaseRunSBEMCalc, True)

                    bRubbish = bRubbish And bResultFileRead
                End If
                ' The progress label picks BRUKL or BRIRL from the global analysis type. The error
                ' texts below are chosen from sAnalysisType, the type parsed from the input file.
                If IsCalculationForIreland(g_sTypeOfAnalysis) = False Then
                    UpdateComplianceProgressBar("Checking BRUKL Files", False)
                Else
                    UpdateComplianceProgressBar("Checking BRIRL Files", False)
                End If
                If bRubbish Then
                    If bFilesBRUKLAVAILABLE Then
                        If IsCalculationForIreland(sAnalysisType) = False Then
                            bResultFileRead = ReadResultFileToCollection(colBrukl, basSBEMOutput.GET_FileAndFolder_SBEM_SIM_CSV_Output, "Could not find BRUKL Output. " & sMsgPleaseRunSBEMCalc, True)
                        Else
                            bResultFileRead = ReadResultFileToCollection(colBrukl, basSBEMOutput.GET_FileAndFolder_SBEM_SIM_CSV_Output, "Could not find BRIRL Output. " & sMsgPleaseRunSBEMCalc, True)
                        End If
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If

                If bRubbish Then
                    If bFilesBRUKLdrAVAILABLE Then
                        If IsCalculationForIreland(sAnalysisType) = False Then
                            bResultFileRead = ReadResultFileToCollection(colUBPD, basSBEMOutput.GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output, "Could not find BRUKL Output. " & sMsgPleaseRunSBEMCalc, True)
                        Else
                            bResultFileRead = ReadResultFileToCollection(colUBPD, basSBEMOutput.GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output, "Could not find BRIRL Output. " & sMsgPleaseRunSBEMCalc, True)
                        End If
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If
                If bRubbish Then
                    If bFilesEPCrefAVAILABLE Then
                        If IsCalculationForIreland(sAnalysisType) = False Then
                            bResultFileRead = ReadResultFileToCollection(colEPCref, basSBEMOutput.Get_FileAndFolder_EPC_REF_SIM_CSV, "Could not find EPC Output. " & sMsgPleaseRunSBEMCalc, True)
                        Else
                            bResultFileRead = ReadResultFileToCollection(colEPCref, basSBEMOutput.Get_FileAndFolder_EPC_REF_SIM_CSV, "Could not find BER Output. " & sMsgPleaseRunSBEMCalc, True)
                        End If
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If
                If bRubbish Then
                    If bFilesEPCtypAVAILABLE Then
                        If IsCalculationForIreland(sAnalysisType) = False Then
                            bResultFileRead = ReadResultFileToCollection(colEPCtyp, basSBEMOutput.GET_FileAndFolder_EPC_TYP_SIM_CSV, "Could not find EPC Output. " & sMsgPleaseRunSBEMCalc, True)
                        Else
                            bResultFileRead = ReadResultFileToCollection(colEPCtyp, basSBEMOutput.GET_FileAndFolder_EPC_TYP_SIM_CSV, "Could not find BER Output. " & sMsgPleaseRunSBEMCalc, True)
                        End If
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If
                If bRubbish Then
                    If bFilesEPCresAVAILABLE Then
                        If IsCalculationForIreland(sAnalysisType) = False Then
                            bResultFileRead = ReadResultFileToCollection(colEPCres, basSBEMOutput.GET_FileAndFolder_EPC_CSV, "Could not find EPC Output. " & sMsgPleaseRunSBEMCalc, True)
                        Else
                            bResultFileRead = ReadResultFileToCollection(colEPCres, basSBEMOutput.GET_FileAndFolder_EPC_CSV, "Could not find BER Output. " & sMsgPleaseRunSBEMCalc, True)
                        End If
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If
                ' The BER file uses one error text for both regions, with no Ireland test.
                If bRubbish Then
                    If bFilesBERAVAILABLE Then
                        bResultFileRead = ReadResultFileToCollection(colBER, basSBEMOutput.GET_FileAndFolder_BER_CSV, "Could not find BER Output. " & sMsgPleaseRunSBEMCalc, True)
                        bRubbish = bRubbish And bResultFileRead
                    End If
                End If

                ' The dialog opens only when every attempted read succeeded. The progress bar is
                ' turned off just before ShowDialogWithDoEventsAfterwards, so it is not shown
                ' behind the modal form.
                If bRubbish Then
                    Using oFrm As New frmResults
                        ' The results are stamped with the current time, Now, rather than a stored
                        ' calculation time.
                        oFrm.SetResults(sAnalysisType, bEnrolmentFound, Now, colSBEMResults, colUBPD, colBrukl, colEPCref, colEPCtyp, colEPCres, colBER, "", False, oParser.CreateHTMLReports)
                        TurnProgressBarOff(True)
                        ShowDialogWithDoEventsAfterwards(oFrm, Me)

                    End Using
                Else
                    TurnProgressBarOff(True)
                End If

            Else
                ReportError("SBEM Input file or SBEM Output Files Not Present. Please run a SBEM calculation.")
                TurnProgressBarOff(True)
                Exit Sub
            End If

        Catch ex As Exception
            ' Any failure while parsing or reading is shown as a default message-box error instead
            ' of being propagated to the caller.
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        Finally
            TurnProgressBarOff(True)
        End Try
    End Sub

#Region "Undo/Redo"
    ''' <summary>
    ''' Rebuilds the model from the undo snapshot that m_UndoRedo returns. That call receives the
    ''' form and bAddToRedo. When there is nothing to undo, the entry is Nothing and only the
    ''' controls and dirty state are refreshed. basGlobalSettings.Updating is held True while the
    ''' model is replaced, and the outer Finally resets it even when an exception propagates. Any
    ''' failure is rethrown as a new Exception with the same message and the original as its inner
    ''' exception.
    ''' </summary>
    Public Sub Undo(Optional ByVal bAddToRedo As Boolean = True)
        Try
            Dim formatter As New BinaryFormatter
            Dim oEntry As clsUndoRedoEntry
            Dim st As System.IO.Stream
            Dim nRedoPointIndex As Integer
            Dim nTreeviewBefore As TreeNode
            Dim nTreeviewAfter As TreeNode

            Try
                oEntry = Nothing
                st = Nothing
                nTreeviewBefore = Nothing
                nTreeviewAfter = Nothing
                ' nRedoPointIndex is passed uninitialised, so it holds the Integer default of 0.
                oEntry = m_UndoRedo.Undo(nRedoPointIndex, True, Me, bAddToRedo)
                If oEntry IsNot Nothing Then
                    basGlobalSettings.Updating = True
                    ' The current settings are cleared and a garbage collection is forced before
                    ' deserialising, so the old model is dropped before the snapshot is loaded.
                    ClearSettings(False, False)
                    GC.Collect()
                    st = oEntry.Open

                    ' The snapshot stream is deserialised with BinaryFormatter into Transforms and
                    ' Layers. LoadSerialize also returns the tree nodes used to restore the tree
                    ' view's icons and its before and after state.
                    LoadSerialize(Transforms, _
                        formatter, st, _
                        Layers, _
                        nTreeviewBefore, nTreeviewAfter, Nothing, Nothing, Nothing, True, Nothing)

                    oEntry.Close()
                    ' Setting st to Nothing after the normal Close stops the Finally block below
                    ' from closing the entry a second time.
                    st = Nothing

                    ' The refresh calls run only after the load has finished: zone intersections,
                    ' then project settings, tree view, layers, main controls, buttons and zone
                    ' menu.
                    UpdateZoneIntersection()

                    RefreshAllProjectSettings()
                    TreeView_RefreshIcons_After_Load_Undo_Redo(nTreeviewBefore)
                    TreeView_RefreshTreeview(nTreeviewBefore, nTreeviewAfter)
                    RefreshLayerPanel()
                    PopulateMainControls()
                    RefreshProjectButtons()
                    UpdateZoneMenuState()

                End If
                basGlobalSettings.Updating = False
                SetUndoRedoControls()

                ' After an undo the project is marked not dirty through SetDirty(False, "", True,
                ' 0).
                SetDirty(False, "", True, 0)

            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            Finally
                ' st is still set only when an exception happened between opening and closing the
                ' entry, so this closes the entry exactly on that failure path.
                If st IsNot Nothing Then
                    oEntry.Close()
                End If
            End Try
        Finally
            basGlobalSettings.Updating = False
        End Try
    End Sub

    ''' <summary>
    ''' Same restore sequence as Undo, but takes the snapshot from m_UndoRedo.Redo, which receives
    ''' neither the form nor an add-to-redo flag. nRedoPointIndex is set to 0 explicitly before the
    ''' call.
    ''' </summary>
    Public Sub Redo()
        Try
            Dim formatter As New BinaryFormatter
            Dim oEntry As clsUndoRedoEntry
            Dim st As System.IO.Stream
            Dim nRedoPointIndex As Integer
            Dim nTreeviewBefore As TreeNode
            Dim nTreeviewAfter As TreeNode

            Try
                oEntry = Nothing

                st = Nothing
                nTreeviewBefore = Nothing
                nTreeviewAfter = Nothing
                nRedoPointIndex = 0
                ' A Nothing entry means there is nothing to redo. The model is then left unchanged
                ' and only the buttons and dirty state are refreshed.
                oEntry = m_UndoRedo.Redo(nRedoPointIndex, True)
                If oEntry IsNot Nothing Then
                    basGlobalSettings.Updating = True
                    ClearSettings(False, False)
                    GC.Collect()
                    st = oEntry.Open

                    LoadSerialize(Transforms, _
                        formatter, st, _
                        Layers, _
                        nTreeviewBefore, nTreeviewAfter, Nothing, Nothing, Nothing, True, Nothing)

                    oEntry.Close()
                    st = Nothing

                    UpdateZoneIntersection()

                    RefreshAllProjectSettings()
                    TreeView_RefreshIcons_After_Load_Undo_Redo(nTreeviewBefore)
                    TreeView_RefreshTreeview(nTreeviewBefore, nTreeviewAfter)
                    RefreshLayerPanel()
                    PopulateMainControls()
                    RefreshProjectButtons()
                    UpdateZoneMenuState()
                End If
                basGlobalSettings.Updating = False
                SetUndoRedoControls()
                SetDirty(False, "", True, 0)

            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            Finally
                ' As in Undo, the entry is closed here only when a failure left the stream open.
                If st IsNot Nothing Then
                    oEntry.Close()
                End If
            End Try
        Finally
            basGlobalSettings.Updating = False
        End Try
    End Sub

    ''' <summary>
    ''' Disposes of the old history through CleanUp before replacing m_UndoRedo with a new, reset
    ''' instance. Optionally it records the current model as the "Initial State" entry, so the first
    ''' later change has a point to undo back to.
    ''' </summary>
    Private Sub ResetUndoRedoState(ByVal pAddUndoInitialState As Boolean)
        m_UndoRedo.CleanUp()
        m_UndoRedo = Nothing
        m_UndoRedo = New clsUndoRedo
        m_UndoRedo.ResetUndoRedo()
        If pAddUndoInitialState Then
            AddUndo("Initial State", 0)
        End If
    End Sub

    ''' <summary>
    ''' Must run after every change to m_UndoRedo. It enables the menu items and toolbar buttons
    ''' from CanUndo and CanRedo, and rebuilds both tooltips from the stored operation text.
    ''' </summary>
    Private Sub SetUndoRedoControls()
        mnuItemUndo.Enabled = m_UndoRedo.CanUndo
        btnUndo.Enabled = m_UndoRedo.CanUndo
        If m_UndoRedo.GetUndoToolTip <> "" Then
            ' Tooltip text containing a line break lists several operations and gets the plural
            ' heading, with the text appended directly. Single-line text such as "Move Zone"
            ' becomes "Undo Move Zone", and empty text becomes "Cannot Undo".
            If InStr(m_UndoRedo.GetUndoToolTip, vbNewLine) > 0 Then
                btnUndo.ToolTipText = "Undo the Following Operations:" & m_UndoRedo.GetUndoToolTip

            Else
                btnUndo.ToolTipText = "Undo " & m_UndoRedo.GetUndoToolTip
            End If
        Else
            btnUndo.ToolTipText = "Cannot Undo"
        End If
        mnuItemRedo.Enabled = m_UndoRedo.CanRedo
        btnRedo.Enabled = m_UndoRedo.CanRedo
        ' Redo tooltips follow the same three cases as the undo tooltip above.
        If m_UndoRedo.GetRedoToolTip <> "" Then
            If InStr(m_UndoRedo.GetRedoToolTip, vbNewLine) > 0 Then
                btnRedo.ToolTipText = "Redo the Following Operations:" & m_UndoRedo.GetRedoToolTip
            Else
                btnRedo.ToolTipText = "Redo " & m_UndoRedo.GetRedoToolTip
            End If

        Else
            btnRedo.ToolTipText = "Cannot Redo"

        End If

    End Sub
#End Region

#Region "Resize Controls"

    ''' <summary>
    ''' Lays out the form in order: background picture, 2D panel, pan buttons, status bar and
    ''' progress bar. The layer panel, ruler panel and 3D visibility are refreshed only after all
    ''' positions are set.
    ''' </summary>
    Private Sub ResizeControls()
        SetBackgroundPicturePosition()
        Position2DPanel()
        PositionPanningButtons()

        PositionStatusBar()
        PositionProgressBar()

        RefreshLayerPanel()
        RefreshRulerPanel()
        Set3DVisibility()
    End Sub

#Region "2D Panel"

    Private Sub Position2DPanel()

        ' The 2D panel fills pnlMain to the right of Splitter1. For example, a splitter with Left
        ' 200 and Width 4 in a 1000-pixel-wide pnlMain gives Left 204 and Width 796.
        pnl2D.Left = Splitter1.Left + Splitter1.Width
        pnl2D.Width = pnlMain.Width - (Splitter1.Left + Splitter1.Width)
        pnl2D.Height = pnlMain.Height

        ' SetOrigins runs only after the panel's new size is set.
        SetOrigins()
    End Sub
#End Region

#Region "Background Picture"
    Private Sub SetBackgroundPicturePosition()
        CentreHorizontalAndVertical(picBackground)
    End Sub
#End Region

#Region "Progressbar "
    Private Sub PositionProgressBar()
        CentreHorizontalAndVertical(pnlProgressBar)
    End Sub
#End Region

#Region "Center Control"
    ''' <summary>
    ''' Centres the control from the form's outer Width and Height and then raises it by 20 pixels.
    ''' For example, a 200x100 control on an 800x600 form is placed at (300, 230). The point is
    ''' applied as the control's Location, which is relative to its parent.
    ''' </summary>
    Private Sub CentreHorizontalAndVertical(ByVal ctrl As Control)
        Dim pnt As Drawing.Point
        ' Left
        pnt.X = CInt((Me.Width / 2) - ctrl.Width / 2)
        pnt.Y = CInt(Me.Height / 2 - ctrl.Height / 2 - 20)
        ctrl.Location = pnt
    End Sub
#End Region

#Region "Panning Buttons"
    Private Sub PositionPanningButtons()
        ' The up and down buttons are centred on the ruler panel, then moved right by half of
        ' pnlLayer.Left. For example, with a ruler Left of 0 and Width of 600, a 40-pixel button
        ' and a pnlLayer.Left of 30, Left is 0 + 300 - 20 + 15 = 295.
        btnPanUp.Left = CInt(pnlRuler.Left + (pnlRuler.Width / 2) - (btnPanUp.Width / 2) + (pnlLayer.Left / 2))
        btnPanDown.Left = CInt(pnlRuler.Left + (pnlRuler.Width / 2) - (btnPanDown.Width / 2) + (pnlLayer.Left / 2))
        ' The down button sits directly below the ruler, and the right button directly after its
        ' right edge. The up button's Top and the left button's Left are not set here.
        btnPanDown.Top = pnlRuler.Top + pnlRuler.Height
        ' The left and right buttons are centred vertically on the ruler, then moved down by half
        ' of pnlLayer.Top.
        btnPanLeft.Top = CInt(pnlRuler.Top + (pnlRuler.Height / 2) - (btnPanLeft.Height / 2) + (pnlLayer.Top / 2))
        btnPanRight.Top = CInt(pnlRuler.Top + (pnlRuler.Height / 2) - (btnPanRight.Height / 2) + (pnlLayer.Top / 2))
        btnPanRight.Left = pnlRuler.Left + pnlRuler.Width
    End Sub
#End Region

#Region "Statusbar"
    Private Sub PositionStatusBar()
        ' The four status panels take 22%, 15%, 15% and 48% of the form width, less 28 pixels on
        ' the last one. A 1000-pixel form gives 220, 150, 150 and 452. The code indexes Panels(0)
        ' to Panels(3), so the status bar needs at least four panels.
        statbarMain.Panels(0).Width = CInt(Me.Width * 0.22)
        statbarMain.Panels(1).Width = CInt(Me.Width * 0.15)
        statbarMain.Panels(2).Width = CInt(Me.Width * 0.15)
        statbarMain.Panels(3).Width = CInt(Me.Width * 0.48 - 28)
    End Sub
#End Region

#End Region

End Class
