' Runs the whole compliance calculation for the current project, from geometry preparation through
' the external SBEM engine to the results screen. CalculateCompliance first prepares the geometry
' from Layers and checks the building and HVAC. It then saves the project, may ask about EPC
' credits and a description, and writes the SBEM input file. It runs SBEM and, for EPC analyses,
' EPCgen outside Ireland or BERgen for Ireland, reading each run's error file to decide whether to
' stop. It then loads whichever result files the analysis type provides into collections for
' frmResults. Globals such as g_sTypeOfAnalysis, g_bForceWatermarked and
' m_InCalculateComplianceCalculation carry state to the called routines, and
' CalculateComplianceEND closes every exit path.
#Region "Imports"
Imports Microsoft.VisualBasic.Interaction
Imports System.Drawing.Drawing2D

#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Shared Variables + Menu Event Handlers"

#End Region

#Region "Calculate Compliance"
    '''<summary>
    '''Calculates the EPC and also the BREL for 
    '''the different layers within the layers collection
    '''</summary>
    '''<remarks></remarks>

    Private Sub CalculateCompliance()
        ' blnValid is set True just before it is tested, so the save-confirmation prompt below is
        ' always reached on the normal path.
        Dim blnValid As Boolean = False
        ' Both dialogs are created once in Using blocks so they are disposed on every exit,
        ' including Exit Sub and exceptions. frmResults serves both the normal results display and
        ' the internal SBEM error display at the end.
        Using frmDummyInputBox As New frmInputBox
            Using frmResults As New frmResults
                Dim sProjectDescription As String = ""
                Dim bSBEMInputCreationCancel As Boolean
                Dim sAppPath As String
                Dim sDummySBEMProjectFileAndFolderName As String
                Dim sOriginalDirectory As String
                Dim OldCursor As Cursor
                Dim c_SBEMlog As Collection
                Dim sSBEMCommandReturnString As String
                Dim sSBEMOutputString As String
                Dim cc_dateSelfDefinedDateValue As Date
                Dim sSelfDefinedDateValue As String
                Dim bContinue As Boolean
                Dim bShowMessages As Boolean
                Dim bGasCostsDeclarationPassedOK As Boolean
                Dim bElecCostsDeclarationPassedOK As Boolean
                Dim sChargeableEventTypeOnSuccess As String
                Dim sChargeableEventFilePath As String
                Dim bSaveWasSuccessful As Boolean
                Dim sErrorMessages As String
                Dim intAllMessages As Integer
                Dim intWarningMessages As Integer
                Dim intErrorMessages As Integer
                Dim eReturnCode As eISBEMexeCallRetCode

                Dim ePayPerClickGenerateQuestionResult As ePayPerClickGenerateQuestionResult
                Dim bShowWarnings As Boolean

                Dim c_resultsSBEMSim As Collection
                Dim c_resultsSBEMDRNotSimCsOutputeOutput As Collection
                Dim c_BRUKLcsvOutput As Collection
                Dim c_EPCcsvOutput As Collection
                Dim c_resultsEPCRefSim As Collection
                Dim c_resultsEPCTypSim As Collection
                Dim c_resultsBERcsvOutput As Collection

                Dim bIs_cc_eTypeOfAnalysis_BRUKL As Boolean
                Dim bIs_cc_eTypeOfAnalysis_SBEMcsv As Boolean
                Dim bIs_cc_eTypeOfAnalysis_SBEMcsv_DRNotSim As Boolean
                Dim bIs_cc_eTypeOfAnalysis_EPC_REF_SIM_CSV As Boolean
                Dim bIs_cc_eTypeOfAnalysis_EPC_TYP_SIM_CSV As Boolean
                Dim bIs_cc_eTypeOfAnalysis_EPCcsv As Boolean
                Dim bIs_cc_eTypeOfAnalysis_BERcsv As Boolean

                Dim u_dtResultsTimeDateStamp As DateTime

                Dim laLayer As clsLayer
                Dim lzZone As clsZone

                Dim ZoneZoneNameAsKeyHashtable As Hashtable

                ' The defaults below make every flag and counter start from a known state on each
                ' call, so nothing left from a previous calculation is read as a result.
                bSBEMInputCreationCancel = False

                sAppPath = GetAppPath()
                ' The dummy project path is only used by the input-only branch, which checks that
                ' this file exists before going on.
                sDummySBEMProjectFileAndFolderName = sAppPath & "\DUMMY.CCZ"

                sSBEMOutputString = ""

                ' The working directory is captured here so the Finally block can put it back,
                ' whatever the steps below do to it.
                sOriginalDirectory = System.Environment.CurrentDirectory

                ' OldCursor is restored before each error dialog so the user is not left looking
                ' at a wait cursor while reading the message.
                OldCursor = Cursor.Current

                bSaveWasSuccessful = False
                sErrorMessages = ""

                ' The return code starts as a failure value, so any later check of it counts
                ' success only when an executable run explicitly reported it.
                eReturnCode = eISBEMexeCallRetCode.CancelledOrError

                intAllMessages = 0
                intWarningMessages = 0
                intErrorMessages = 0

                sSBEMCommandReturnString = ""

                bGasCostsDeclarationPassedOK = False
                sChargeableEventFilePath = ""
                sChargeableEventTypeOnSuccess = ""

                ' Cancel is only a starting value; it matters only when the credit dialog is
                ' actually shown for an EPC.
                ePayPerClickGenerateQuestionResult = ePayPerClickGenerateQuestionResult.Cancel
                ' The watermark choice is reset on each run, so a choice made in an earlier
                ' calculation does not carry into this one.
                g_bForceWatermarked = False
                ' bShowWarnings starts True, is passed to the credit dialog, and later decides
                ' whether the chargeable-event and credit step runs.
                bShowWarnings = True

                ' The zone-name lookup is built once from Layers, before the Try, and is reused by
                ' the zone adjacency and perimeter routines below.
                ZoneZoneNameAsKeyHashtable = basGeometry.GetZoneZoneNameAsKeyHashtable(Layers)

                Try
                    ' Up marks that a compliance calculation is in progress; the matching Down is
                    ' only called on the successful path just before the results dialog opens.
                    m_InCalculateComplianceCalculation.Up()

                    '5823 Deteremine whether zones have ever been calculated and set relevant flag:
                    RiskOfOverheating_ResetAllZonesNotCalculatedYet()

                    ' The trial notice is informational only; the calculation carries on after it.
                    If IsTrialVersion() Then
                        Call ReportInformation("Please Note: This is a trial version of Carbon Checker and the results from this calculation cannot be used for submission to building control. They are for evaluation purposes only.", Nothing)

                    End If

                    If 1 = 1 Then 'Normal

                        ' The current file name is checked before the user is asked to save, since
                        ' the calculation works only on a saved project.
                        Call CheckCurrentFileNameValid()

                        blnValid = True
                        If blnValid Then
                            ' In debug auto-calc mode the confirmation is skipped so an unattended
                            ' run is not blocked by a modal prompt.
                            If Not (g_DebugAutoCalcModeQuit) Then
                                ' Answering No ends the calculation before any geometry is changed
                                ' or files are written. Chr(13) & Chr(10) puts the question on its
                                ' own line.
                                If Not YesNoDialog("In order to perform the calculation, the project has to be saved." & Chr(13) & Chr(10) & _
                                      "Do you want to continue?", Nothing) Then
                                    'Not saved and not prepared to save, so get out here:
                                    Call CalculateComplianceEND()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        'This version DOES NOT run the calculated in SBEM. It only generates 
                        'the SBEM input file but pointing to a some existing valid dummy model.
                        If System.IO.File.Exists(sDummySBEMProjectFileAndFolderName) = True Then
                            ' This branch only warns that the generated input will point at the
                            ' dummy project and then carries on with the same steps as the normal
                            ' path.
                            sSBEMOutputString = "This version of PrireRel Carbon Checker is a SPECIAL INPUT ONLY VERSION!" & Chr(13) & Chr(10)
                            sSBEMOutputString = sSBEMOutputString & "The created SBEM input file will point to a dummy project." & Chr(13) & Chr(10)
                            sSBEMOutputString = sSBEMOutputString & "Location of dummy project: """ & sDummySBEMProjectFileAndFolderName & """"
                            MsgBox(sSBEMOutputString, MsgBoxStyle.Information)
                        Else
                            ' When the dummy project file is missing the message says so, and the
                            ' calculation ends here because the input would point at nothing.
                            sSBEMOutputString = "This version of PrireRel Carbon Checker is a SPECIAL INPUT ONLY VERSION!" & Chr(13) & Chr(10)
                            sSBEMOutputString = sSBEMOutputString & "The created SBEM input file would point to a dummy project." & Chr(13) & Chr(10)
                            sSBEMOutputString = sSBEMOutputString & "Location of dummy project: """ & sDummySBEMProjectFileAndFolderName & """" & Chr(13) & Chr(10)
                            sSBEMOutputString = sSBEMOutputString & "THE DUMMY PROJECT FILE DOES NOT EXIST, THE CALCULATION CANNOT CONTINUE!"
                            MsgBox(sSBEMOutputString, MsgBoxStyle.Exclamation)
                            Call CalculateComplianceEND()
                            Exit Sub
                        End If
                    End If

                    ' If UpdateAdjacencies reports failure, the run stops before the surface and
                    ' zone updates below, which run only after it has succeeded.
                    If Not (UpdateAdjacencies(False, True, True)) Then
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If

                    ' These geometry passes run in a fixed sequence after adjacencies are known
                    ' and before openings are distributed and the building is validated.
                    Call DistributeAdjacenciesToSurfacesForAllSurfaces(Layers)

                    Call UpdateSurfacePolyForAllSurfacesForAllZones(Layers)


                    Call AdjacentToUpdateAllZones(ZoneZoneNameAsKeyHashtable)

                    ' Perimeter length defaults are set for every zone through the name-keyed
                    ' hashtable built before the Try.
                    Call basGeometry.CalcPerimeterLengthDefaultsForAllZones(ZoneZoneNameAsKeyHashtable)


                    ' The wait cursor stays on through the long preparation and engine runs; error
                    ' paths put OldCursor back before they report.
                    Cursor.Current = Cursors.WaitCursor

                    'Prepare opening objects for transfer to SBEM:
                    For laLayer_index As Integer = 1 To Layers.Count Step 1

                        ' Layers is indexed from 1 while each layer's Zones is indexed from 0, so
                        ' the two loops use different bounds.
                        laLayer = Layers(laLayer_index)
                        For lz_int As Integer = 0 To laLayer.Zones.Count - 1 Step 1
                            lzZone = laLayer.Zones(lz_int)
                            ' Openings, extra thermal bridge settings and TSC values are pushed
                            ' down from each surface to its parts, so that SBEM input creation
                            ' sees them at part level.
                            lzZone.DistributeOpeningsToPartsForAllSurfaces()
                            lzZone.DistributeSurfaceExtraThermalBridgeSettingsToSurfacePartsForAllSurfaces()
                            lzZone.DistributeTSCToPartsForAllSurfaces()
                        Next
                    Next

                    ' The progress bar is reset before the validation steps so that each
                    ' UpdateComplianceProgressBar call shows the current stage.
                    Call InitialiseProgressBar()
                    Call TurnProgressBarOn(False, True)

                    '=======================================================================================
                    '=======================================================================================
                    Call UpdateComplianceProgressBar("Checking Building Validity", False)
                    ' An invalid building ends the run. g_bTestCalc is passed through so the
                    ' validity check can take the test-calculation setting into account.
                    If (CheckBuildingValidity(True, g_bTestCalc) = False) Then
                        'There are errors in the building geometry. Can not continue with calculation:
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If

                    Call UpdateComplianceProgressBar("Checking Building Warnings", False)
                    ' A False result means the warnings dialog was shown and the user chose not to
                    ' go on.
                    If (CheckBuildingWarningsOK() = False) Then
                        'User did not want to continue after BuildingWarning dialog shown:
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If

                    Call UpdateComplianceProgressBar("Checking HVAC validity", False)
                    ' An empty string means the HVAC setup is valid. Any other text means a
                    ' problem that the check has already reported through a message box, so the
                    ' run just ends.
                    Select Case CheckHVACTypes_VALID(True, eReportingOption.MessageBox)
                        Case ""
                            'Do Nothing, State is valid:
                        Case Else
                            'An error of some kind was returned. The user has had to deal with it all.
                            'Just exit since the calculation cannot continue.
                            Call CalculateComplianceEND()
                            Exit Sub
                    End Select

                    '=======================================================================================
                    '=======================================================================================
                    'Try to save the file before preparing the input to SBEM
                    sErrorMessages = sErrorMessages & "The project could not be saved. "
                    ' The error text is built before the save and passed to SaveFileZippedProject.
                    ' It ends with a "Details of error are below" header that the error details
                    ' are meant to follow.
                    sErrorMessages = sErrorMessages & "The calculation can´t be performed."
                    sErrorMessages = sErrorMessages & vbCrLf & vbCrLf
                    sErrorMessages = sErrorMessages & "An unexpected error has occurred. If this problem persists, "
                    sErrorMessages = sErrorMessages & "please contact " & GlobalAssemblyInfo.Company & ". "
                    sErrorMessages = sErrorMessages & "Details of error are below:" & vbCrLf


                    If 1 = 1 Then
                        ' The project must be saved before the SBEM input file is produced. A
                        ' failed save ends the run, with the prepared text available to the save
                        ' routine for its message.
                        bSaveWasSuccessful = SaveFileZippedProject(False, sErrorMessages)
                    Else
                        bSaveWasSuccessful = True
                    End If
                    ' Nothing has been written to the SBEM output folder yet, so stopping here
                    ' leaves no partial calculation files.
                    If (bSaveWasSuccessful = False) Then
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If

                    '=======================================================================================
                    '=======================================================================================
                    Call TurnProgressBarOff(True)


                    'Only show the PayPer Click question for type of analysis if EPC:
                    If IsEPC(g_sTypeOfAnalysis) Then

                        bContinue = 1 = 1
                        If bContinue = True Then

                            If (IsEPCunwatermarkedProduced() = True) Then
                                Using frmDummy As New frmCheckCredits
                                    ' The dialog's answer decides the watermark flag: Cancel ends
                                    ' the run, Generate_Watermarked forces a watermark, and
                                    ' Generate_Unwatermarked clears it. Any other value leaves the
                                    ' False set at the start.
                                    ePayPerClickGenerateQuestionResult = frmDummy.Display(Me, bShowWarnings)
                                End Using

                                If (ePayPerClickGenerateQuestionResult = ePayPerClickGenerateQuestionResult.Cancel) Then

                                    ' On Cancel, generated files are removed before ending so no
                                    ' outputs from an earlier run are left looking current.
                                    Call Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles()

                                    'User decided to cancel, so this is it, go no further:
                                    Call CalculateComplianceEND()
                                    Exit Sub

                                ElseIf (ePayPerClickGenerateQuestionResult = ePayPerClickGenerateQuestionResult.Generate_Watermarked) Then
                                    g_bForceWatermarked = True
                                ElseIf (ePayPerClickGenerateQuestionResult = ePayPerClickGenerateQuestionResult.Generate_Unwatermarked) Then
                                    g_bForceWatermarked = False
                                End If
                            End If
                        Else
                            'The code is the calculation for a BREL still, so use watermarked results.
                            g_bForceWatermarked = True
                        End If
                    End If

                    bContinue = 1 = 1
                    If bContinue = True Then

                        'Show an input box to get a description for this project ~ for service centre
                        frmDummyInputBox.lblPrompt.Text = "Type a brief description for this attempt"

                        ' The description entered here goes to frmResults.SetResults. Only Cancel
                        ' aborts; any other result takes EnteredText as it is, even when it is
                        ' empty.
                        Call ShowDialogWithDoEventsAfterwards(frmDummyInputBox, Me)

                        If frmDummyInputBox.DialogResult = DialogResult.Cancel Then 'If the cancel button was option then exit sub
                            Call CalculateComplianceEND()
                            Exit Sub
                        Else
                            'Else, a description specified or the required button was pressed
                            sProjectDescription = frmDummyInputBox.EnteredText
                        End If
                    Else
                        sProjectDescription = ""
                    End If

                    ' DoEvents lets the form repaint after the modal dialog closes and before the
                    ' progress bar comes back.
                    Application.DoEvents()

                    Call TurnProgressBarOn(False, True)

                    'Make sure the output folder exists:
                    Call CreateSBEMOutputFolderIfNecessary()

                    'Get rid of any generated files in the temporary output folder for the newly generated project:
                    Call UpdateComplianceProgressBar("Initialising SBEM Files", False)
                    ' Clearing the earlier SBEM, BRUKL and EPCgen outputs makes each
                    ' CheckFileCreated test below reflect only what this run produced.
                    Call Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles()

#Region "Create SBEM Input File"

                    Call UpdateComplianceProgressBar("Creating SBEM Input File", False)
                    ' CreateSBEMInputFile sets bSBEMInputCreationCancel when the user cancels
                    ' during input creation.
                    CreateSBEMInputFile(bSBEMInputCreationCancel)

                    If bSBEMInputCreationCancel = True Then
                        Call Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles()
                        ' A cancelled input creation removes the partial files and throws the
                        ' cancel exception. It is caught silently below, while the Finally block
                        ' still restores the directory and calls CalculateComplianceEND.
                        Throw New clsProgressBarCancelException
                    End If

#End Region

#Region "Run SBEM"

                    'Run in SBEM
                    eReturnCode = SBEM_EPCgen_BERgen_Execute(eISBEMexe.SBEM, Me)

                    ' Any return other than Success ends the run; no further message is shown from
                    ' here.
                    If eReturnCode <> eISBEMexeCallRetCode.Success Then
                        '"Calculation did not complete successfully."
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If
                    '=======================================================================================
#End Region

#Region "Errors created by SBEM"

                    'Code to determine whether the files have been created correctly:
                    Call UpdateComplianceProgressBar("Checking Files have been created", False)

                    ' Check to see if the error file is generated by SBEM to check for errors
                    If (CheckFileCreated(GET_FileAndFolder_SBEM_ERR)) = False Then
                        ' Failed to create the required file - problem with SBEM exe
                        Cursor.Current = OldCursor
                        Call ReportErrorWithTitle("There appears to be a problem with SBEM (the underlying calculation engine) not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                        Call CalculateComplianceEND()
                        Exit Sub
                    End If


                    ' Every line of the error log goes into a fresh Collection, which is what
                    ' ParseErrorFileString takes as input.
                    Using oSBEMLogStreamReaderForWarning As New System.IO.StreamReader(GET_FileAndFolder_SBEM_ERR)
                        c_SBEMlog = New Collection
                        Do While oSBEMLogStreamReaderForWarning.Peek > 0
                            c_SBEMlog.Add(oSBEMLogStreamReaderForWarning.ReadLine)

                        Loop
                        oSBEMLogStreamReaderForWarning.Close()
                    End Using

                    ' The counters are zeroed before parsing, so the decisions below depend only
                    ' on the SBEM log.
                    intAllMessages = 0
                    intErrorMessages = 0
                    intWarningMessages = 0

                    ' ParseErrorFileString returns the formatted message text and fills in the
                    ' three counts through its arguments.
                    sSBEMCommandReturnString = ParseErrorFileString(c_SBEMlog, intAllMessages, intWarningMessages, intErrorMessages)


                    ' Check for errors in SBEM
                    If intAllMessages > 0 Then
                        Call TurnProgressBarOff(True)
                        bShowMessages = True


                        ' Have not already told the user about the value error so do so here.
                        If bShowMessages Then
                            ' The message box comes before the results form so the user knows what
                            ' kind of output the next window holds.
                            MsgBox("Errors/Warnings in SBEM output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")
                            Using FrmDummy As New frmResults
                                Call FrmDummy.SetErrors(sSBEMCommandReturnString, "SBEM")
                                Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                            End Using
                        End If
                        Call CalculateComplianceEND()
                        Exit Sub
                    Else
                        If intWarningMessages > 0 Then
                            bShowMessages = True
                            ' A warning message found in the file, so deal with this
                            '=======================================================================================
                            If bShowMessages = True Then
                                MsgBox("Warnings in SBEM output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")

                                Using FrmDummy As New frmResults
                                    Call FrmDummy.SetWarnings(sSBEMCommandReturnString, "SBEM")
                                    Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                                End Using
                            End If
                        End If
                    End If
#End Region

                    ' The regulation PDF is checked when the analysis is not an EPC, or when it is
                    ' an EPC with g_bEPCAdditionalBuildingRegulationCheck set. A missing PDF is
                    ' reported but does not stop the run.
                    If ((Not (IsEPC(g_sTypeOfAnalysis)) Or (IsEPC(g_sTypeOfAnalysis)) And (g_bEPCAdditionalBuildingRegulationCheck = True))) Then

                        ' Ireland, Jersey and the default case use the same output path getter;
                        ' only the wording of the reported problem differs between them.
                        If (IsCalculationForIreland(g_sTypeOfAnalysis) = True) Then
                            If (CheckFileCreated(GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output) = False) Then
                                ' Failed to create the required file - problem with SBEM exe or BRIRL
                                Call ReportErrorWithTitle("There appears to be a problem with BRIRL not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                            End If


                        ElseIf (IsCalculationForJersey(g_sTypeOfAnalysis) = True) Then
                            'BBLJ
                            If (CheckFileCreated(GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output) = False) Then
                                ' Failed to create the required file - problem with SBEM exe or BBLJ
                                Call ReportErrorWithTitle("There appears to be a problem with BBL11 not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                            End If

                        Else 'It is BRUKL

                            If (CheckFileCreated(GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output) = False) Then
                                ' Failed to create the required file - problem with SBEM exe or BRUKL
                                Call ReportErrorWithTitle("There appears to be a problem with BRUKL not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                            End If
                        End If
                    Else
                        'No BRUKL to check
                    End If


                    '==========================================================================================
                    '=======================================================================================
                    '==========================================================================================

                    ' We only need to run EPCgen / BERgen if we are doing an EPC
                    If IsEPC(g_sTypeOfAnalysis) Then

                        ' Outside Ireland the EPC goes through EPCgen using SBEM's EPC input file;
                        ' for Ireland it goes through BERgen using the BER input file. Each path
                        ' checks its input file, runs the tool, and parses its error file.
                        If Not (IsCalculationForIreland(g_sTypeOfAnalysis)) Then
                            ' The EPCgen input file is produced by SBEM, so its absence is
                            ' reported as an SBEM problem before EPCgen is even started.
                            If (CheckFileCreated(GET_FileAndFolder_EPC_INP)) = False Then
                                ' Failed to create the required input file for EPCgen - problem with SBEM exe
                                Cursor.Current = OldCursor
                                Call ReportErrorWithTitle("There appears to be a problem with SBEM (the underlying calculation engine) not creating the input file for EPCgen. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Run in EPCgen
                            eReturnCode = SBEM_EPCgen_BERgen_Execute(eISBEMexe.EPCgen, Me)
                            If eReturnCode <> eISBEMexeCallRetCode.Success Then
                                '"Calculation did not complete successfully."
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Code to determine whether the files have been created correctly:
                            If (CheckFileCreated(GET_FileAndFolder_EPC_ERR)) = False Then
                                ' Failed to create the required file - problem with EPCgen exe
                                Cursor.Current = OldCursor
                                Call ReportErrorWithTitle("There appears to be a problem with EPCgen (the underlying application for generating Energy Performance Certificates) not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Parse for errors and warnings in EPCgen run.
                            Using oSBEMLogStreamReaderForWarning As New System.IO.StreamReader(GET_FileAndFolder_EPC_ERR)
                                c_SBEMlog = New Collection
                                Do While oSBEMLogStreamReaderForWarning.Peek > 0
                                    c_SBEMlog.Add(oSBEMLogStreamReaderForWarning.ReadLine)

                                Loop
                                oSBEMLogStreamReaderForWarning.Close()
                            End Using

                            ' The EPCgen log is parsed into the same counters and handled with the
                            ' same rules as SBEM: any counted message stops the run, while
                            ' warnings only are shown and the run continues.
                            sSBEMCommandReturnString = ParseErrorFileString(c_SBEMlog, intAllMessages, intWarningMessages, intErrorMessages)

                            If intAllMessages > 0 Then
                                bShowMessages = True

                                ' Have not already told the user about the value error so do so here.
                                Call TurnProgressBarOff(True)
                                If bShowMessages Then
                                    MsgBox("Errors/Warnings in EPCgen output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")

                                    Using FrmDummy As New frmResults
                                        Call FrmDummy.SetErrors(sSBEMCommandReturnString, "EPCgen")
                                        Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                                    End Using
                                End If

                                Call CalculateComplianceEND()
                                Exit Sub
                            Else
                                If intWarningMessages > 0 Then
                                    bShowMessages = True

                                    ' A warning message found in the file, so deal with this
                                    If bShowMessages = True Then
                                        MsgBox("Warnings in EPCgen output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")

                                        Using FrmDummy As New frmResults
                                            Call FrmDummy.SetWarnings(sSBEMCommandReturnString, "EPCgen")
                                            Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                                        End Using
                                    End If
                                End If
                            End If
                        Else
                            ' The Irish path mirrors the EPCgen path step for step, using the BER
                            ' input file, BERgen and the BER error file instead.
                            If (CheckFileCreated(GET_FileAndFolder_BER_INP)) = False Then
                                ' Failed to create the required input file for BERgen - problem with SBEM exe
                                Cursor.Current = OldCursor
                                Call ReportErrorWithTitle("There appears to be a problem with SBEM (the underlying calculation engine) not creating the input file for BERgen. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Run in BERgen
                            eReturnCode = SBEM_EPCgen_BERgen_Execute(eISBEMexe.BERgen, Me)
                            If eReturnCode <> eISBEMexeCallRetCode.Success Then
                                '"Calculation did not complete successfully."
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Code to determine whether the files have been created correctly:
                            If (CheckFileCreated(GET_FileAndFolder_BER_ERR)) = False Then
                                ' Failed to create the required file - problem with BERgen exe
                                Cursor.Current = OldCursor
                                Call ReportErrorWithTitle("There appears to be a problem with BERgen (the underlying application for generating Building Energy Ratings) not creating the files correctly. If this problem persists please contact " & GlobalAssemblyInfo.Company, "CalculateCompliance")
                                Call CalculateComplianceEND()
                                Exit Sub
                            End If

                            'Parse for errors and warnings in BERgen run.
                            Using oSBEMLogStreamReaderForWarning As New System.IO.StreamReader(GET_FileAndFolder_BER_ERR)
                                c_SBEMlog = New Collection
                                Do While oSBEMLogStreamReaderForWarning.Peek > 0
                                    c_SBEMlog.Add(oSBEMLogStreamReaderForWarning.ReadLine)

                                Loop
                                oSBEMLogStreamReaderForWarning.Close()
                            End Using

                            ' BERgen's messages go through the same rule: any counted message ends
                            ' the run, while warnings only are shown and the run continues.
                            sSBEMCommandReturnString = ParseErrorFileString(c_SBEMlog, intAllMessages, intWarningMessages, intErrorMessages)

                            If intAllMessages > 0 Then
                                bShowMessages = True

                                ' Have not already told the user about the value error so do so here.
                                Call TurnProgressBarOff(True)
                                If bShowMessages Then
                                    MsgBox("Errors/Warnings in BERgen output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")

                                    Using FrmDummy As New frmResults
                                        Call FrmDummy.SetErrors(sSBEMCommandReturnString, "BERgen")
                                        Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                                    End Using
                                End If

                                Call CalculateComplianceEND()
                                Exit Sub
                            Else
                                If intWarningMessages > 0 Then
                                    bShowMessages = True

                                    ' A warning message found in the file, so deal with this
                                    If bShowMessages = True Then
                                        MsgBox("Warnings in BERgen output. Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")

                                        Using FrmDummy As New frmResults
                                            Call FrmDummy.SetWarnings(sSBEMCommandReturnString, "BERgen")
                                            Call ShowDialogWithDoEventsAfterwards(FrmDummy, Me)
                                        End Using
                                    End If
                                End If
                            End If
                        End If

                        ' The electricity flag is cleared before the file check; the file-check
                        ' routines then set the chargeable event type and both cost-declaration
                        ' flags through their arguments.
                        bElecCostsDeclarationPassedOK = False
                        If Not (IsCalculationForIreland(g_sTypeOfAnalysis)) Then
                            Call CalculateCompliance_Check_Files_EPCgen(sChargeableEventTypeOnSuccess, bGasCostsDeclarationPassedOK, bElecCostsDeclarationPassedOK)
                        Else
                            Call CalculateCompliance_Check_Files_BERgen(sChargeableEventTypeOnSuccess, bGasCostsDeclarationPassedOK, bElecCostsDeclarationPassedOK)
                        End If

                        '=======================================================================================
                        'And also last but not least, tell the user if they have run out of credit to have another chargeable event
                        If bShowWarnings = True Then
                            'Then we have an event that may be chargeable BUT we can only check it if there is 
                            'a watermarked/unwatermarked BERgen/EPCgen output!
                            If (IsEPCunwatermarkedProduced() And bGasCostsDeclarationPassedOK And bElecCostsDeclarationPassedOK) Then

                                If CalculateCompliance_Detect_Chargeable_Event(sChargeableEventTypeOnSuccess, sChargeableEventFilePath) = True Then
                                    If sChargeableEventFilePath <> "" Then
                                        If System.IO.File.Exists(sChargeableEventFilePath) = True Then

                                            ' The chargeable file's last-modified time is passed
                                            ' to the decrement routine, so the credit use is tied
                                            ' to when that output was written.
                                            u_dtResultsTimeDateStamp = GetFileTimeLastModified(sChargeableEventFilePath)

                                            Call CalculateCompliance_Decrement_Credits(u_dtResultsTimeDateStamp)

                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '=======================================================================================
                    End If
                    '=======================================================================================

                    sSelfDefinedDateValue = "If this problem persists please contact " & GlobalAssemblyInfo.Company
                    cc_dateSelfDefinedDateValue = Now()

                    'Load the collections for the results
                    c_resultsSBEMSim = New Collection
                    c_resultsSBEMDRNotSimCsOutputeOutput = New Collection

                    c_BRUKLcsvOutput = New Collection
                    c_EPCcsvOutput = New Collection

                    c_resultsEPCRefSim = New Collection
                    c_resultsEPCTypSim = New Collection

                    c_resultsBERcsvOutput = New Collection

                    ' Get_Files_Available sets, through its arguments, one flag for each result
                    ' file that the current type of analysis produces.
                    Call Get_Files_Available(g_sTypeOfAnalysis, bIs_cc_eTypeOfAnalysis_BRUKL, bIs_cc_eTypeOfAnalysis_SBEMcsv, bIs_cc_eTypeOfAnalysis_SBEMcsv_DRNotSim, bIs_cc_eTypeOfAnalysis_EPC_REF_SIM_CSV, bIs_cc_eTypeOfAnalysis_EPC_TYP_SIM_CSV, bIs_cc_eTypeOfAnalysis_EPCcsv, bIs_cc_eTypeOfAnalysis_BERcsv)


                    'Create a results screen
                    Call UpdateComplianceProgressBar("Checking SBEM Files", False)
                    ' The SBEM simulation file is the gate for the results screen. Without it the
                    ' SBEM log is shown as internal errors instead.
                    If (CheckFileCreated(GET_FileAndFolder_SBEM_SIM)) Then

                        Cursor.Current = OldCursor

                        bContinue = True
                        If bContinue = True Then
                            ' just results file for now
                            bContinue = ReadResultFileToCollection(c_resultsSBEMSim, GET_FileAndFolder_SBEM_SIM, "Could not find SBEM Output. " & sSelfDefinedDateValue, True)
                        End If

                        If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                            Call UpdateComplianceProgressBar("Checking BRUKL Files", False)
                        Else
                            Call UpdateComplianceProgressBar("Checking BRIRL Files", False)
                        End If

                        If bContinue = True Then
                            If bIs_cc_eTypeOfAnalysis_SBEMcsv = True Then
                                If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                                    ' The Ireland and UK branches read the same path; only the
                                    ' region name in the missing-file message differs, BRUKL or
                                    ' BRIRL.
                                    bContinue = ReadResultFileToCollection(c_BRUKLcsvOutput, GET_FileAndFolder_SBEM_SIM_CSV_Output, "Could not find BRUKL Output. " & sSelfDefinedDateValue, True)
                                Else
                                    bContinue = ReadResultFileToCollection(c_BRUKLcsvOutput, GET_FileAndFolder_SBEM_SIM_CSV_Output, "Could not find BRIRL Output. " & sSelfDefinedDateValue, True)
                                End If
                            End If
                        End If

                        If (bContinue = True) Then
                            If (bIs_cc_eTypeOfAnalysis_SBEMcsv_DRNotSim = True) Then
                                If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                                    bContinue = ReadResultFileToCollection(c_resultsSBEMDRNotSimCsOutputeOutput, GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output, "Could not find BRUKL Output. " & sSelfDefinedDateValue, True)
                                Else
                                    bContinue = ReadResultFileToCollection(c_resultsSBEMDRNotSimCsOutputeOutput, GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output, "Could not find BRIRL Output. " & sSelfDefinedDateValue, True)
                                End If
                            End If
                        End If

                        If (bContinue = True) Then
                            If (bIs_cc_eTypeOfAnalysis_EPC_REF_SIM_CSV = True) Then
                                If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                                    ' The reference and typical EPC CSV files are read only when
                                    ' their flags are set; as above, Ireland changes only the
                                    ' message wording, from EPC to BER.
                                    bContinue = ReadResultFileToCollection(c_resultsEPCRefSim, Get_FileAndFolder_EPC_REF_SIM_CSV, "Could not find EPC Output. " & sSelfDefinedDateValue, True)
                                Else
                                    bContinue = ReadResultFileToCollection(c_resultsEPCRefSim, Get_FileAndFolder_EPC_REF_SIM_CSV, "Could not find BER Output. " & sSelfDefinedDateValue, True)
                                End If
                            End If
                        End If

                        If (bContinue = True) Then
                            If (bIs_cc_eTypeOfAnalysis_EPC_TYP_SIM_CSV = True) Then
                                If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                                    bContinue = ReadResultFileToCollection(c_resultsEPCTypSim, GET_FileAndFolder_EPC_TYP_SIM_CSV, "Could not find EPC Output. " & sSelfDefinedDateValue, True) ' For Type
                                Else
                                    bContinue = ReadResultFileToCollection(c_resultsEPCTypSim, GET_FileAndFolder_EPC_TYP_SIM_CSV, "Could not find BER Output. " & sSelfDefinedDateValue, True) ' For Type
                                End If
                            End If
                        End If

                        If (bContinue = True) Then
                            ' This is for the ACTUAL EPC according to EPC_gen, 
                            If (bIs_cc_eTypeOfAnalysis_EPCcsv = True) Then
                                If (IsCalculationForIreland(g_sTypeOfAnalysis) = False) Then
                                    bContinue = ReadResultFileToCollection(c_EPCcsvOutput, GET_FileAndFolder_EPC_CSV, "Could not find EPC Output. " & sSelfDefinedDateValue, True)
                                Else ' actual BER
                                    bContinue = ReadResultFileToCollection(c_EPCcsvOutput, GET_FileAndFolder_EPC_CSV, "Could not find BER Output. " & sSelfDefinedDateValue, True)
                                End If
                            End If
                        End If

                        'Get the BER file
                        If (bContinue = True) Then
                            If (bIs_cc_eTypeOfAnalysis_BERcsv = True) Then


                                ' The BER CSV has a single message with no regional variant, since
                                ' only the BER wording applies to it.
                                bContinue = ReadResultFileToCollection(c_resultsBERcsvOutput, GET_FileAndFolder_BER_CSV, "Could not find BER Output. " & sSelfDefinedDateValue, True)


                            End If

                        End If

                        If bContinue = True Then
                            Call UpdateComplianceProgressBar("Initialising Results Screen", False)
                            ' SetResults receives every collection along with the analysis type,
                            ' the regulation-check flag, the date, the description and the HTML
                            ' report setting. This is what lets one results form serve all the
                            ' analysis types.
                            Call frmResults.SetResults(g_sTypeOfAnalysis, g_bEPCAdditionalBuildingRegulationCheck, _
                              cc_dateSelfDefinedDateValue, c_resultsSBEMSim, c_resultsSBEMDRNotSimCsOutputeOutput, c_BRUKLcsvOutput, c_resultsEPCRefSim, c_resultsEPCTypSim, c_EPCcsvOutput, c_resultsBERcsvOutput, _
                              sProjectDescription, True, g_bCreateHTMLDataReflectionReports)


                            ' The in-progress count is lowered before the results dialog opens, so
                            ' actions taken from the results screen run outside the calculation
                            ' state.
                            m_InCalculateComplianceCalculation.Down()

                            ' The layer panel is redrawn before and after the results dialog,
                            ' because actions on the results screen may change what it shows.
                            RedrawLayerPanel()
                            Application.DoEvents()


                            bShowMessages = True


                            If bShowMessages = True Then
                                Call ShowDialogWithDoEventsAfterwards(frmResults, Me)
                            End If

                            RedrawLayerPanel()

                            Application.DoEvents()

                            ' The project is marked dirty after the results screen closes, so
                            ' changes made from it are saved with the project.
                            Call SetDirty(True, "Results Screen Action(s)", True, 0)
                        Else
                            ' A failed result read ends the calculation without showing the
                            ' results form.
                            Call CalculateComplianceEND()
                        End If
                    Else
                        ' report an SBEM error
                        Dim result As String = ""

                        Cursor.Current = OldCursor


                        ' The whole SBEM log is read in one go and shown through the same
                        ' frmResults instance, using SetErrors in place of SetResults.
                        Using oLogStream As New System.IO.StreamReader(SBEM_LOG_FILE_AND_FOLDER)
                            result = ""
                            result = oLogStream.ReadToEnd
                            oLogStream.Close()

                            MsgBox("Internal SBEM Error(s). Please contact " & GlobalAssemblyInfo.Company & Chr(13) & Chr(10) & "Press OK to see them")
                            frmResults.SetErrors(result, "SBEM")
                            Call TurnProgressBarOff(True)
                            Call ShowDialogWithDoEventsAfterwards(frmResults, Me)
                        End Using
                    End If
                    '=======================================================================================
                    '=======================================================================================
                Catch ex As clsProgressBarCancelException
                    'Do nothing, this is not an error!
                Catch ex As Exception
                    ' Any other exception is shown to the user in a message box and then passes
                    ' through the same Finally clean-up.
                    Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
                Finally
                    Try
                        ' Restoring the directory is wrapped in its own Try, so a failure here
                        ' cannot stop CalculateComplianceEND from running.
                        System.Environment.CurrentDirectory = sOriginalDirectory
                    Catch
                        'do nothing
                    End Try

                    ' CalculateComplianceEND runs here on every path. After an early exit that
                    ' already called it, it runs a second time.
                    Call CalculateComplianceEND()
                End Try
            End Using
        End Using
    End Sub
#End Region

End Class
