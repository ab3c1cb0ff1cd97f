Imports System.Xml
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Imports CADImport
Imports CADImport.ShapeFile
Imports CADImport.Dwg
Imports CADImport.Dwf
Imports CADImport.Dxf
Imports CADImport.Pdf
Imports CADImport.Svg
Imports CADImport.Raster

Imports O2S.Components.PDFView4NET

Imports C1.Win.C1FlexGrid

Imports System.Runtime.InteropServices


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    '2.1.3.12

#End Region

#Region "Procedures & Functions"
#Region "Save Methods"

#Region "Saving"
    Public Function SaveFileZippedProject(Optional ByVal bSaveAs As Boolean = False _
                                          , Optional ByVal pAdditionalErrorMsg As String = Nothing _
                                          ) As Boolean

        Dim myCompressedStream As MemoryStream = Nothing
        Dim myCompressedFile As FileStream = Nothing

        Dim bProjectSaved As Boolean
        Dim sFileNameCCZ As String
        Dim bValidationSucceeded, bSaveSucceeded, bCompressionSucceeded As Boolean
        Dim bValidationFailed As Boolean
        Dim iCount As Integer
        Dim myException As New System.Exception("Filesize incorrect. Please save to different folder and/or location!")
        Dim bNewExtensionFormat As Boolean
        Dim sFileOldNameCCZ As String

        iCount = 0
        bValidationFailed = False
        bProjectSaved = False
        sFileNameCCZ = ""
        sFileOldNameCCZ = ""
        bValidationSucceeded = False
        bNewExtensionFormat = False

        If (bSaveAs = True) Then
            SaveFileDialog.InitialDirectory = clsSettings.CarbonCheckerFileFolder
            Dim sSuggestedFileName As String = ""
            If g_sFileNameWithPath Is Nothing OrElse g_sFileNameWithPath = "" Then
                sSuggestedFileName = ""
            Else
                sSuggestedFileName &= GetFileInfoFileNameWithoutExtension(g_sFileNameWithPath)
                sSuggestedFileName &= ".ccz"
            End If
            SaveFileDialog.Title = "Save Carbon Checker Project"
            SaveFileDialog.FileName = sSuggestedFileName
            SaveFileDialog.Filter = "Carbon Checker Projects compressed (*.ccz)|*.ccz"
            SaveFileDialog.AddExtension = True
            SaveFileDialog.CheckPathExists = True
            SaveFileDialog.DefaultExt = "ccz"
            SaveFileDialog.OverwritePrompt = True

            If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
                sFileNameCCZ = SaveFileDialog.FileName
                '2.1.2.1 - Check and correct extension string in file name string     
                If Not Trim(UCase(sFileNameCCZ)).EndsWith(".CCZ") Then
                    sFileNameCCZ &= ".ccz"
                End If
                bValidationSucceeded = True
            End If
        Else
            '2.1.2.3 - Ask the user to change the file format when an old format file 
            'with the extension ".ccp" is going to be saved
            sFileNameCCZ = g_sFileNameWithPath
            sFileOldNameCCZ = g_sFileNameWithPath
            bNewExtensionFormat = False
            Dim pFileExtension As String = GetFileInfoFileNameExtension(sFileNameCCZ)
            If Not pFileExtension.Trim.ToUpper = ".CCZ" Then
                bNewExtensionFormat = True
            End If

            If (bNewExtensionFormat = True) Then
                Dim strExistingFileNameCCZ As String
                strExistingFileNameCCZ = ""
                strExistingFileNameCCZ &= GetFileInfoFullDirectoryPath(g_sFileNameWithPath)
                strExistingFileNameCCZ &= "\"
                strExistingFileNameCCZ &= GetFileInfoFileNameWithoutExtension(g_sFileNameWithPath)
                strExistingFileNameCCZ &= ".ccz"

                If (File.Exists(strExistingFileNameCCZ)) Then
                    Dim myMsg As String = ""
                    myMsg &= "The project will be saved using the new compressed file format and will have the extension "".ccz""." & vbNewLine
                    myMsg &= strExistingFileNameCCZ & " already exists." & vbNewLine
                    myMsg &= "Do you want to replace it?"

                    Dim myResult As MsgBoxResult = MsgBox(myMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, Nothing)

                    If (myResult = MsgBoxResult.Yes) Then
                        bValidationSucceeded = True
                        sFileNameCCZ = strExistingFileNameCCZ
                    End If
                Else
                    bValidationSucceeded = True
                    sFileNameCCZ = strExistingFileNameCCZ
                End If
            Else
                bValidationSucceeded = True
            End If
        End If

        If (bValidationSucceeded = True) Then

            Dim myFormatter As BinaryFormatter
            Dim myStream As MemoryStream

            bSaveSucceeded = False

            myFormatter = New BinaryFormatter()
            myStream = New MemoryStream()
            bCompressionSucceeded = False

            Try

                g_sVersionExeLastSaved = GlobalAssemblyInfo.Version_Major_Minor_Revision_Release


                Call SaveSerialize(myFormatter _
                                    , myStream _
                                    , Layers _
                                    , TreeView_GetProjectNode() _
                                    , tvBuilding.SelectedNode _
                                    , False _
                                    )

                Call SaveNonUndoSerialize(m_PlanTransforms _
                                            , m_LeftTransforms _
                                            , m_FrontTransforms _
                                            , m_RightTransforms _
                                            , m_BackTransforms _
                                            , myStream _
                                            , myFormatter _
                                            )

                Dim myZippedProjectFile As New clsZippedProjectFile()
                bCompressionSucceeded = myZippedProjectFile.CreateZippedProjectInMemoryStream(myStream _
                                                                                            , myCompressedStream _
                                                                                            )

                bSaveSucceeded = bCompressionSucceeded And bCompressionSucceeded

            Catch ex As Exception
                Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
                bSaveSucceeded = False
            End Try


            If (bSaveSucceeded = True) Then
                '2.1.2.0
                Do
                    myCompressedStream.Position = 0
                    myCompressedStream.Seek(0, SeekOrigin.Begin)

                    Try
                        If (myCompressedFile IsNot Nothing) Then
                            myCompressedFile.Close()
                            myCompressedFile = Nothing
                        End If
                        If (File.Exists(sFileNameCCZ)) Then
                            File.Delete(sFileNameCCZ)
                        End If
                        myCompressedFile = File.Open(sFileNameCCZ, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                        myCompressedStream.WriteTo(myCompressedFile)
                        myCompressedFile.Flush()
                    Catch ex As Exception
                        myException = ex
                        iCount = iCount + 1
                    End Try

                    bValidationFailed = CompareFiles(myCompressedStream, myCompressedFile)
                    If (bValidationFailed = False) Then
                        iCount = iCount + 1
                    End If

                    If (iCount >= 5) Then
                        Dim sErrorMsg As String = ""
                        If bNewExtensionFormat = False Then
                            sErrorMsg = pAdditionalErrorMsg
                        Else
                            If pAdditionalErrorMsg Is Nothing Then
                                sErrorMsg &= "The project could not be saved in the new "
                                sErrorMsg &= "compressed file format with the extension "".ccz""."
                                sErrorMsg &= vbNewLine.ToString()
                                sErrorMsg &= vbNewLine.ToString()
                                sErrorMsg &= "An unexpected error has occurred. If this problem persists, "
                                sErrorMsg &= "please contact " & GlobalAssemblyInfo.Company & ". "
                                sErrorMsg &= "Details of error are below:" & vbNewLine
                            Else
                                sErrorMsg &= "The project could not be saved in the new "
                                sErrorMsg &= "compressed file format with the extension "".ccz""."
                                sErrorMsg &= vbNewLine.ToString()
                                sErrorMsg &= vbNewLine.ToString()
                                sErrorMsg &= pAdditionalErrorMsg
                            End If


                        End If
                        Call ReportError(myException, sErrorMsg, eReportErrorKind.MessageBox_Default)
                        If (myCompressedFile IsNot Nothing) Then
                            myCompressedFile.Close()
                            myCompressedFile = Nothing
                        End If
                        bValidationFailed = True
                    End If


                Loop Until bValidationFailed = True


                If (myCompressedStream IsNot Nothing) Then
                    myCompressedStream.Close()
                End If
                If (myCompressedFile IsNot Nothing) Then
                    myCompressedFile.Close()
                    bProjectSaved = True
                Else
                    bProjectSaved = False
                End If
            End If

            If (bProjectSaved = True And (bSaveAs = True Or bNewExtensionFormat = True)) Then
                g_sFileNameWithPath = sFileNameCCZ
                Call UpdateTitleBar(False)
                clsSettings.CarbonCheckerFileFolder = GetFolderName(g_sFileNameWithPath)
            End If

            If (bProjectSaved = True) Then
                Call SetDirty(True, "", False, 0)

                If (bSaveAs = False) Then

                    If (bNewExtensionFormat = True) Then

                        '2.1.2.3 - If SaveAs = False then remove the old file name from the recent files list.
                        If bSaveAs = False And bNewExtensionFormat Then
                            Call m_RecentFileList.RemoveFile(sFileOldNameCCZ)
                        End If

                        Dim sMsgNewFormat As String = ""
                        sMsgNewFormat &= "The project has been saved using the new compressed file format and now has the extension "".ccz""." & vbNewLine

                        'Rename the original uncompressed file when saving back to vb6.
                        Dim fileOriginalUncompressedProjectFileRenamed As Boolean = False
                        Dim originalUncompressedProjectFileOldName, originalUncompressedProjectFileNewName As String
                        Dim originalUncompressedProjectFileNewNameBackup As String = ""
                        originalUncompressedProjectFileOldName = GetFileInfoFileNameWithExtension(sFileOldNameCCZ)
                        originalUncompressedProjectFileNewName = GetFileInfoFileNameWithoutExtension(sFileOldNameCCZ) & ".ccp_old"
                        originalUncompressedProjectFileNewNameBackup &= GetFileInfoFullDirectoryPath(sFileOldNameCCZ)
                        originalUncompressedProjectFileNewNameBackup &= "\"
                        originalUncompressedProjectFileNewNameBackup &= GetFileInfoFileNameWithoutExtension(sFileOldNameCCZ)
                        originalUncompressedProjectFileNewNameBackup &= ".ccp_old"
                        If File.Exists(sFileOldNameCCZ) Then
                            Try
                                If File.Exists(originalUncompressedProjectFileNewNameBackup) Then
                                    File.Delete(originalUncompressedProjectFileNewNameBackup)
                                End If
                                '2.1.2.2  Correct File rename (File.Move)
                                File.Move(sFileOldNameCCZ, originalUncompressedProjectFileNewNameBackup)
                                fileOriginalUncompressedProjectFileRenamed = True
                            Catch ex As Exception
                                fileOriginalUncompressedProjectFileRenamed = False
                            End Try
                        End If
                        If fileOriginalUncompressedProjectFileRenamed Then
                            sMsgNewFormat &= "The original uncompressed project file was successfully renamed." & vbNewLine
                            sMsgNewFormat &= "Old name: " & originalUncompressedProjectFileOldName & vbNewLine
                            sMsgNewFormat &= "New name: " & originalUncompressedProjectFileNewName & vbNewLine
                            MsgBox(sMsgNewFormat, MsgBoxStyle.Information, Nothing)
                        Else
                            sMsgNewFormat &= "The original uncompressed project file could not be renamed." & vbNewLine
                            sMsgNewFormat &= "Old name: " & originalUncompressedProjectFileOldName & vbNewLine
                            sMsgNewFormat &= "Intended new name: " & originalUncompressedProjectFileNewName & vbNewLine
                            MsgBox(sMsgNewFormat, MsgBoxStyle.Exclamation, Nothing)
                        End If


                    End If

                End If

                'Update recent file list only if the project file has been saved. 
                'The user stops the save as project, the file is not created 
                'in a specified directory or unexpected errors has occurred
                m_RecentFileList.AddFile(g_sFileNameWithPath)
                UpdateRecentFileMenu()

            End If

        End If

        SaveFileZippedProject = bProjectSaved

    End Function
#End Region

#End Region

#Region "Load Methods"

#Region "Loading"


    Private Sub LoadFileZippedOrUnzippedProject()

        Try

            Dim sFileName As String

            If (CheckSave() = True) Then

                Updating = True

                sFileName = ""
                OpenFileDialog.Title = "Open Carbon Checker Project"
                OpenFileDialog.InitialDirectory = clsSettings.CarbonCheckerFileFolder
                OpenFileDialog.CheckFileExists = True
                OpenFileDialog.CheckPathExists = True
                OpenFileDialog.Filter = "Carbon Checker Projects (*.ccp;*.ccz)|*.ccz;*.ccp"
                If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                    clsSettings.CarbonCheckerFileFolder = GetFolderName(OpenFileDialog.FileName)
                    sFileName = OpenFileDialog.FileName

                    If g_sFileNameWithPath = sFileName Then
                        Exit Sub
                    End If

                    clsSettings.CarbonCheckerFileFolder = GetFolderName(sFileName)

                    Call LoadFileNameZippedOrUnzippedProject(sFileName)

                End If

            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            Updating = False
        End Try

    End Sub
#End Region

#End Region

#End Region

#Region "Calculate Compliance Methods"

    Private Shared Function ParseErrorFileString(ByVal pColErrors As Collection _
                                                 , ByRef pOutCountErrors As Integer _
                                                 , ByRef pOutCountWarnings As Integer _
                                                 , ByRef pOutCountCWarnings As Integer _
                                                 ) As String

        Dim iValue As Integer
        Dim sLine As String
        Dim iIndex As Integer
        Dim sValue As String
        Dim sParts() As String
        Dim iCountCWarnings, iCountErrors, iCountWarnings As Integer
        Dim myBuilder As New System.Text.StringBuilder()

        sLine = ""
        sValue = ""
        iCountErrors = 0
        iCountWarnings = 0
        iCountCWarnings = 0
        pOutCountErrors = 0
        pOutCountWarnings = 0
        pOutCountCWarnings = 0

        For iIndex = 1 To pColErrors.Count
            sLine = Trim(CStr(pColErrors(iIndex)))
            If sLine.StartsWith("*** ERRORS     *** Number of errors:") Or sLine.StartsWith("*** WARNINGS   *** Number of warnings:") Or sLine.StartsWith("*** CWARNINGS  *** Number of cwarnings:") Then
                sParts = sLine.Split(":"c)
                If sParts.Length = 2 Then
                    sValue = sParts(1)
                    If sValue IsNot Nothing AndAlso IsNumeric(sValue) Then
                        iValue = CInt(Val(sValue.Trim()))
                        If sLine.StartsWith("*** ERRORS     *** Number of errors:") Then
                            pOutCountErrors = iValue
                        End If
                        If sLine.StartsWith("*** WARNINGS   *** Number of warnings:") Then
                            pOutCountWarnings = iValue
                        End If
                        If sLine.StartsWith("*** CWARNINGS  *** Number of cwarnings:") Then
                            pOutCountCWarnings = iValue
                        End If
                    End If
                End If
            End If
            If sLine.StartsWith("*** ERROR ***") Then
                iCountErrors = iCountErrors + 1
            End If
            If sLine.StartsWith("*** WARNING ***") Then
                iCountWarnings = iCountWarnings + 1
            End If
            If sLine.StartsWith("*** CWARNING ***") Then
                iCountCWarnings = iCountCWarnings + 1
            End If
            myBuilder.Append(sLine)
            myBuilder.Append(vbNewLine.ToString())
        Next

        pOutCountErrors = pOutCountErrors + iCountErrors
        pOutCountWarnings = pOutCountWarnings + iCountWarnings
        pOutCountCWarnings = pOutCountCWarnings + iCountCWarnings

        ParseErrorFileString = myBuilder.ToString()

    End Function

    'End of the calculate compliance calculation process
    Private Sub CalculateComplianceEND()

        TurnProgressBarOff(True)
        m_InCalculateComplianceCalculation.Down()
        RedrawLayerPanel()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Shared Function CalculateCompliance_Detect_Chargeable_Event(pLodgementType As String _
                                                                        , ByRef pOutChargeableFileName As String _
                                                                        ) As Boolean

        Dim result As Boolean
        Dim fileEPCXML As String


        result = False
        fileEPCXML = ""
        pOutChargeableFileName = ""


        If IsEPCunwatermarkedProduced() AndAlso IsEPC(g_sTypeOfAnalysis) Then '2.1.3.21 New method to check if the files required to show the UnWatermarked chargeable button have been produced.
            Select Case g_sTypeOfAnalysis
                Case "EPC England"
                    Select Case pLodgementType
                        Case "xml"
                            'check for temporary XML file
                            result = CheckFileCreated_EPC_XML(fileEPCXML)
                            pOutChargeableFileName = fileEPCXML
                        Case "ias"
                            result = CheckFileCreated(GET_FileAndFolder_EPC_IAS)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_IAS()
                        Case Else
                            result = CheckFileCreated(GET_FileAndFolder_EPC_PDF_Output)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_PDF_Output()
                    End Select
                Case "EPC Wales"
                    Select Case pLodgementType
                        Case "xml"
                            'check for temporary XML file
                            result = CheckFileCreated_EPC_XML(fileEPCXML)
                            pOutChargeableFileName = fileEPCXML
                        Case "ias"
                            result = CheckFileCreated(GET_FileAndFolder_EPC_IAS)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_IAS
                        Case Else
                            result = CheckFileCreated(GET_FileAndFolder_EPC_PDF_Output)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_PDF_Output()
                    End Select
                Case "EPC Northern Ireland"
                    Select Case pLodgementType
                        Case "xml"
                            'check for temporary XML file
                            result = CheckFileCreated_EPC_XML(fileEPCXML)
                            pOutChargeableFileName = fileEPCXML
                        Case "ias"
                            result = CheckFileCreated(GET_FileAndFolder_EPC_IAS)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_IAS
                        Case Else
                            result = CheckFileCreated(GET_FileAndFolder_EPC_PDF_Output)
                            pOutChargeableFileName = GET_FileAndFolder_EPC_PDF_Output()
                    End Select
                Case "EPC Scotland"
                    result = CheckFileCreated(GET_FileAndFolder_EPC_PDF_Output)
                    pOutChargeableFileName = GET_FileAndFolder_EPC_PDF_Output()
                Case "Republic of Ireland: Building Energy Rating"
                    result = CheckFileCreated(GET_FileAndFolder_BER_BER_PDF_Output)
                    pOutChargeableFileName = GET_FileAndFolder_BER_BER_PDF_Output

            End Select


        End If

        CalculateCompliance_Detect_Chargeable_Event = result

    End Function

    Public Shared Function CalculateCompliance_Exists_Decrement_Token() As Boolean
        Dim resultFound As Boolean

        Dim myPayPerClickDecrementToken As New clsPayPerClickDecrementToken()
        resultFound = myPayPerClickDecrementToken.Exist()

        CalculateCompliance_Exists_Decrement_Token = resultFound
    End Function

    Public Shared Sub CalculateCompliance_Decrement_Credits(pFileTimeStamp As Date)
        'CalculateCompliance - Buildup Decrement Credits
        Try

            Dim loDB As New clsLogicSoftware
            Dim myRegistrationNumber As String
            Dim myCC_ClientIntegrationCode As String
            Dim myExecuteSuccessful As Boolean
            Dim myDecrementSucess As Boolean
            myExecuteSuccessful = False
            myRegistrationNumber = ""
            myCC_ClientIntegrationCode = ""
            Dim myBuildingArea As Single
            myBuildingArea = 0
            Dim myNoCreditsRemain As Boolean
            myNoCreditsRemain = False
            Dim myCheckExecutionSuccess As Boolean
            myCheckExecutionSuccess = False
            Dim sMsg As String
            sMsg = ""

            Dim pTypeorAnalysis As String

            pTypeorAnalysis = g_sTypeOfAnalysis
            myRegistrationNumber = RTrim(g_sCertifierRegistrationNumber)
            myCC_ClientIntegrationCode = RTrim(clsSettings.CC_Validation_Code)
            If g_bOverrideBuildingArea = True Then
                myBuildingArea = g_OverrideBuildingAreaValue
            Else
                myBuildingArea = GetBuildingFloorAreaInMetres()
            End If
            myExecuteSuccessful = loDB.Decrement_Assessor_Credit(myRegistrationNumber _
                                                                , myCC_ClientIntegrationCode _
                                                                , pFileTimeStamp _
                                                                , g_sProjectName _
                                                                , g_sBuildingType _
                                                                , myBuildingArea _
                                                                , g_sTypeOfAnalysis _
                                                                , g_sNOSLevel _
                                                                , myNoCreditsRemain _
                                                                )
            myDecrementSucess = False
            'check if credits remain
            If myNoCreditsRemain = True Then
                If myExecuteSuccessful Then
                    myExecuteSuccessful = loDB.Check_CreditUsage_Successful(myRegistrationNumber _
                                                                            , myCC_ClientIntegrationCode _
                                                                            , pFileTimeStamp _
                                                                            , myCheckExecutionSuccess)
                    If myCheckExecutionSuccess = True Then
                        myDecrementSucess = myExecuteSuccessful
                    Else
                        myDecrementSucess = False
                    End If
                Else
                    'decrement unsuccesful
                    myDecrementSucess = False
                End If
            Else
                myDecrementSucess = False
            End If
            If myDecrementSucess Then
                Dim myNumberOfCredits As Integer
                Dim bCreditCheckSuccessful As Boolean
                bCreditCheckSuccessful = False
                sMsg = "The number of remaining credits for " & C_REG_Number_Name(pTypeorAnalysis) & " " & myRegistrationNumber & " has been reduced by 1." & vbNewLine

                myNumberOfCredits = loDB.Check_Assessor_Credits(myRegistrationNumber _
                                                                , myCC_ClientIntegrationCode _
                                                                , bCreditCheckSuccessful _
                                                                )

                If bCreditCheckSuccessful = True Then
                    If myNumberOfCredits < 0 Then
                        sMsg &= String.Format("The number of remaining credits could not be checked, because there is a mismatch between the {0} (entered under Project Settings) and the Carbon Checker Code (entered under Tools|Options).", C_REG_Number_Name(g_sTypeOfAnalysis))
                    ElseIf myNumberOfCredits = 0 Then
                        sMsg &= "There are now 0 credits remaining."
                    ElseIf myNumberOfCredits = 1 Then
                        sMsg &= "There are now 1 credit remaining."
                    ElseIf myNumberOfCredits > 1 Then
                        sMsg &= "There are now " & myNumberOfCredits & " credits remaining."
                    End If
                Else
                    sMsg &= "The number of the remaining credits could be checked because of an communication error."
                End If

                MsgBox(sMsg, MsgBoxStyle.Information)
            Else
                sMsg = "The number of remaining credits for " & C_REG_Number_Name(pTypeorAnalysis) & " " & myRegistrationNumber & " could not be reduced by 1."
                MsgBox(sMsg, MsgBoxStyle.Exclamation)

                Dim myPayPerClickDecrementToken As New clsPayPerClickDecrementToken(myRegistrationNumber _
                                                                                    , myCC_ClientIntegrationCode _
                                                                                    , pFileTimeStamp, g_sProjectName _
                                                                                    , g_sBuildingType _
                                                                                    , myBuildingArea _
                                                                                    , g_sTypeOfAnalysis _
                                                                                    , g_sNOSLevel)
                myPayPerClickDecrementToken.Save()

            End If
        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


#End Region

End Class
