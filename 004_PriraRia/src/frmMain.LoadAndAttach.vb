Imports CADImport
Imports Microsoft.Win32
Imports O2S.Components.PDFView4NET
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    Private Sub LoadFileNameZippedOrUnzippedProject(ByVal sFileName As String)

        Dim bf As New BinaryFormatter With {.Binder = New clsProjectFileBinder()}

        Dim LastBackupFirmDocument As TreeNode = Nothing
        Dim FirmDocumentToPrint As TreeNode = Nothing

        Dim objZippedProject As clsZippedProjectFile
        Dim fProject As Stream = Nothing
        objZippedProject = Nothing
        Dim bLoadedOK As Boolean

        bLoadedOK = False

        Dim eProjectResult As eLoadFromFile = eLoadFromFile.ProjectFileUnzipped

        Dim sTriedToLoad As String = "Could not find/open file " & sFileName
        Dim sTriedToRecoverTheBackupFileNamed As String = "Please try to rename the existing backup and load it." & vbCrLf & "Backup file name: """ & sFileName & ".bak""" & vbCrLf

        Dim bBackupFileExists As Boolean = False
        Try
            bBackupFileExists = File.Exists(sFileName & ".bak")
        Catch ex As Exception
            bBackupFileExists = False
        End Try

        Dim sLoadErrorMsg As String = "An unexpected error has occurred during loading of the project file:" & vbCrLf & """" & sFileName & """" & vbCrLf & vbCrLf & "It seems, that this project file is corrupted and can't be opened." & vbCrLf & vbCrLf
        If bBackupFileExists Then
            sLoadErrorMsg = sLoadErrorMsg & sTriedToRecoverTheBackupFileNamed & vbCrLf
        End If

        sLoadErrorMsg = sLoadErrorMsg & "If this problem persists, please contact " & basGlobalSettings.GlobalAssemblyInfo.Company & ". Details of error are below:"

        Try

            Dim bReadInVersionNumber As Boolean
            Dim iVersionNumber As Boolean
            Dim sProjectDirectoryName As String
            Dim projectFileInfo As FileInfo

            If (sFileName Is Nothing OrElse sFileName = "") Or Not File.Exists(sFileName) Then
                ReportError("Count not find/open file " & sFileName)
                m_RecentFileList.RemoveFile(sFileName)
                UpdateRecentFileMenu()
                Exit Sub
            End If

            projectFileInfo = New FileInfo(sFileName)

            sProjectDirectoryName = ""
            sProjectDirectoryName = projectFileInfo.Extension

            If sProjectDirectoryName.Trim.ToUpper = ".CCZ" Then
                ' open zipped file
                eProjectResult = eLoadFromFile.ProjectFileZipped
            End If

            If eProjectResult = eLoadFromFile.ProjectFileUnzipped Then
                Try
                    fProject = File.Open(sFileName, FileMode.Open, FileAccess.Read, FileShare.None)
                    bLoadedOK = True
                Catch ex As Exception
                    bLoadedOK = False
                End Try
            ElseIf eProjectResult = eLoadFromFile.ProjectFileZipped Then
                Try
                    Dim eReturnCode As clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode = clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.UNDEFINED
                    objZippedProject = New clsZippedProjectFile
                    objZippedProject.ZippedProjectFromFileOpen(sFileName, fProject, eReturnCode)
                    Select Case eReturnCode
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.ErrorNoZippedProjectFileNameDefined
                            bLoadedOK = False
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.ErrorUndefinedExceptionOccured
                            bLoadedOK = False
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileDoesNotExist
                            bLoadedOK = False
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileIsInvalid
                            bLoadedOK = False
                            sTriedToLoad = "Count not open invalid/corrupt file " & sFileName
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.OK
                            bLoadedOK = True
                        Case clsZippedProjectFile.ZippedProjectFromFileOpenReturnCode.UNDEFINED
                            bLoadedOK = False
                    End Select
                Catch ex As Exception
                    bLoadedOK = False
                End Try
            End If

            If Not bLoadedOK Then

                If bBackupFileExists Then
                    sTriedToLoad = sTriedToLoad & vbCrLf & sTriedToRecoverTheBackupFileNamed
                End If

                ReportError(sTriedToLoad)
                m_RecentFileList.RemoveFile(sFileName)
                UpdateRecentFileMenu()
                Exit Sub
            End If

            bReadInVersionNumber = False
            iVersionNumber = False
            Try
                iVersionNumber = CheckFileVersion(bf, fProject)
                bReadInVersionNumber = True
            Catch ex As Exception
                bReadInVersionNumber = False
                ReportError(ex, sLoadErrorMsg, eReportErrorKind.MessageBox_Default)
            End Try

            If Not bReadInVersionNumber Then
                m_RecentFileList.RemoveFile(sFileName)
                UpdateRecentFileMenu()
                CloseProject_ERRORHANDLING()

                If fProject IsNot Nothing Then fProject.Close()
                fProject = Nothing
                Exit Sub
            Else

                ' Attempts to load a project with file format version equal to or higher than 1.8.2
                If iVersionNumber Then

                    If eProjectResult = eLoadFromFile.ProjectFileZipped Then
                        objZippedProject.ZippedProjectFromFileOpenReopenProjectDataStream(fProject)

                        If fProject Is Nothing Then
                            ReportError("Count not find/open file " & sFileName)
                            Exit Sub
                        End If
                    End If

                    ClearSettings(True, True)

                    Dim hs_Hvac_changed_from_Zone As Hashtable = New Hashtable()
                    Dim al_Hvac_changed_from_Zone As ArrayList = New ArrayList()
                    Dim objZoneActivityMapErrorList As clsZoneActivityMapErrorList = New clsZoneActivityMapErrorList()

                    Dim bLoadSerializeOK As Boolean = False

                    Try

                        g_sVersionExeLastSaved = "-"

                        ' Load all project data except undo/redo elements from the file.
                        LoadSerialize(Transforms, bf, fProject, Layers, LastBackupFirmDocument, FirmDocumentToPrint, g_HVACTypesNoLongerSupportedNames, hs_Hvac_changed_from_Zone, al_Hvac_changed_from_Zone, False, objZoneActivityMapErrorList)

                        ' Load all undo and redo elements from the file.
                        LoadNonUndoSerialize(m_PlanTransforms, _
                                             m_LeftTransforms, _
                                             m_FrontTransforms, _
                                             m_RightTransforms, _
                                             m_BackTransforms, _
                                             fProject, _
                                             bf)

                        If g_VersionNumber_Original_On_Load < 30 Then g_sVersionExeLastSaved = GetExeVersionNumberForFileVersionNumberBeforeCC_1_4(g_VersionNumber_Original_On_Load)

                        bLoadSerializeOK = True
                    Catch ex As Exception
                        bLoadSerializeOK = False
                        ReportError(ex, sLoadErrorMsg, eReportErrorKind.MessageBox_Default)
                    Finally
                        If fProject IsNot Nothing Then fProject.Close()
                        fProject = Nothing

                        If eProjectResult = eLoadFromFile.ProjectFileZipped Then
                            If objZippedProject IsNot Nothing Then objZippedProject.ZippedProjectFromFileClose()
                            objZippedProject = Nothing
                        End If

                    End Try

                    ' Try to create a backup copy of the opened project file.
                    If bLoadSerializeOK Then

                        Dim sBackupFileName As String

                        Dim bExistingBackupFileDeleted As Boolean

                        bExistingBackupFileDeleted = False

                        sBackupFileName = sFileName & ".bak"

                        Try

                            If File.Exists(sBackupFileName) Then
                                Dim iFileAttributes As FileAttributes

                                bExistingBackupFileDeleted = True
                                iFileAttributes = File.GetAttributes(sBackupFileName)

                                'Clears the read-only attribute
                                iFileAttributes = iFileAttributes And (Not FileAttributes.ReadOnly)

                                Try
                                    File.SetAttributes(sBackupFileName, iFileAttributes)
                                Catch ex As Exception
                                    'Continuing ...
                                End Try

                                File.Delete(sBackupFileName)
                            End If

                            ' Copy the original project file to create a backup copy.
                            File.Copy(sFileName, sBackupFileName)

                        Catch ex As Exception

                            Dim sMsgText As String

                            sMsgText = "The new backup copy of the opened project file with its original state could not be created." & vbCrLf & vbCrLf & _
                                       "Original file name: """ & sFileName & """" & vbCrLf & _
                                       "Backup file name : """ & sBackupFileName & """" & vbCrLf & vbCrLf

                            If bExistingBackupFileDeleted Then
                                sMsgText = sMsgText & "The currently stored backup copy does not contain the current state of the loaded project." & vbCrLf & vbCrLf
                            End If

                            sMsgText = sMsgText & "An unexpected error has occurred. If this problem persists, please contact " & basGlobalSettings.GlobalAssemblyInfo.Company & ". Details of error are below:" & vbCrLf


                            ReportError(ex, sMsgText, eReportErrorKind.MessageBox_Default)
                        End Try

                        Dim bFileUpdated As Boolean
                        Dim bAtLeastOneZoneActivityMapCorrected As Boolean

                        bFileUpdated = False
                        bAtLeastOneZoneActivityMapCorrected = False


                        ' BACKWARD UPDATE SECTION BEGIN - BACKWARD UPDATE SECTION BEGIN - BACKWARD UPDATE SECTION BEGIN

                        ' Update/correct erroneous trees if file version is lower than the file version of
                        ' CC version 1.8.2.
                        ' To update/correct version < 1.8.2 file(s) version but otherwise some error has occured in the
                        ' trees, due to file structure:

                        RepairFile(Layers, LastBackupFirmDocument, FirmDocumentToPrint, al_Hvac_changed_from_Zone, bFileUpdated, bAtLeastOneZoneActivityMapCorrected, objZoneActivityMapErrorList)

                        If g_VersionNumber_Original_On_Load < 24 Then
                            If Not bFileUpdated Then
                                ConvertTags(LastBackupFirmDocument)
                            End If
                        End If

                        ' BACKWARD UPDATE SECTION END - BACKWARD UPDATE SECTION END - BACKWARD UPDATE SECTION END

                        ' Load finalisation starts here.

                        m_RecentFileList.AddFile(sFileName)
                        UpdateRecentFileMenu()

                        SetProjectOpen(True)

                        DistributeOpeningsToPartsForAllZones(Layers)

                        DistributeTSCToPartsForAllZones(Layers)

                        TreeView_RefreshIcons_After_Load_Undo_Redo(LastBackupFirmDocument)

                        TreeView_RefreshTreeview(LastBackupFirmDocument, FirmDocumentToPrint)

                        ClearLogo()

                        g_sFileNameWithPath = sFileName

                        PopulateMainControls()

                        RefreshProjectButtons()

                        ShowMainControls(True, False)

                        Me.tvBuilding.Focus()

                        ResetUndoRedoState(True)

                        RefreshLayerPanel()

                        If bAtLeastOneZoneActivityMapCorrected Then

                            Dim sErrorMsg As String

                            Try
                                UpdateZoneIntersection()
                            Catch ex As Exception
                                sErrorMsg = "The has been an unexpected problem during update of the zone intersections." & vbCrLf & "If this problem persists, please contact " & basGlobalSettings.GlobalAssemblyInfo.Company & ". Details of error are below:"

                                ReportError(ex, sErrorMsg, eReportErrorKind.MessageBox_Default)
                            End Try

                            RefreshProjectButtons()
                            RefreshLayerPanel()

                        End If

                    Else
                        'load has failed

                        m_RecentFileList.RemoveFile(sFileName)
                        UpdateRecentFileMenu()
                        CloseProject_ERRORHANDLING()

                    End If 'bLoadSerializeOK

                Else
                    If fProject IsNot Nothing Then fProject.Close()
                    fProject = Nothing
                End If 'iVersionNumber

            End If 'bReadInVersionNumber

            If g_DebugAutoCalcModeQuit Then
                ' output log file for error checking

                Dim sProjectLogFileName As String

                sProjectLogFileName = g_sFileNameWithPath & ".log"

                If File.Exists(sProjectLogFileName) Then
                    Try
                        File.Delete(sProjectLogFileName)
                    Catch ex As Exception
                    End Try

                End If

                Try
                    If g_ProjectRepairInfosString.Length > 0 Then

                        Dim enc As Encoding
                        enc = Encoding.Default

                        Dim objStreamWriter As StreamWriter

                        objStreamWriter = New StreamWriter(sProjectLogFileName, False, enc)

                        objStreamWriter.Write(g_ProjectRepairInfosString)
                        objStreamWriter.Flush()
                        objStreamWriter.Flush()
                        objStreamWriter.Close()
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If fProject IsNot Nothing Then fProject.Close()
            fProject = Nothing

            If objZippedProject IsNot Nothing Then objZippedProject.ZippedProjectFromFileClose()
            objZippedProject = Nothing

        End Try

    End Sub


    '-----------------------------------------------------------------------------------------------------------
    ' Subroutine Name	: mnuItemAttachCAD_Click
    ' Description   	: Allow user to attach a CAD File as base drawing to the project during this session.
    ' Inputs        	: eventSender -
    '                 	  eventArgs - 
    '-----------------------------------------------------------------------------------------------------------
    '''<summary>
    ''' Allow user to attach a CAD File as base drawing to the project during this session.
    '''</summary>
    Private Sub mnuItemAttachCAD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemAttachCAD.Click
        Try
            CADSelectedThroughMenuOrAutomatically(True)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Function AskCADPdfPictureAttachingAllowed(ByVal pDesiredCadImport As eImportCADMode) As Boolean

        Dim functionReturnValue As Boolean
        Dim iMsgBoxResult As MsgBoxResult
        Dim strMsgText As String

        strMsgText = ""

        functionReturnValue = False

        If Not IsCADPdfPictureAttachingAllowed(pDesiredCadImport, strMsgText) Then
            iMsgBoxResult = MsgBox(strMsgText, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If iMsgBoxResult = MsgBoxResult.Yes Then
                If ((pDesiredCadImport <> eImportCADMode.CAD) And IsCADImageAttached()) Then DetachCAD(True)
                If ((pDesiredCadImport <> eImportCADMode.PDF) And IsPDFDocumentAttached()) Then DetachPDF(True)
                If ((pDesiredCadImport <> eImportCADMode.Picture) And IsPictureAttached()) Then DetachPicture(True)
                functionReturnValue = True
            Else
                functionReturnValue = False
            End If
        Else
            functionReturnValue = True
        End If

        AskCADPdfPictureAttachingAllowed = functionReturnValue

    End Function

    ''' <summary>
    ''' Attaches a PDF file to this project as background image for layout drawing.
    ''' Asks about CAD/Picture overwriting.
    ''' </summary>
    ''' <returns>True if successfully opened the PDF document, False otherwise.</returns>
    Private Function AttachPDFFile() As Boolean

        Dim cCURSOR As System.Windows.Forms.Cursor

        Dim strPDFFileName As String
        Dim pdfStream As FileStream
        Dim oCursor As System.Windows.Forms.Cursor
        Dim bFileOperationsCompletedSuccessfully As Boolean

        cCURSOR = System.Windows.Forms.Cursors.Default

        oCursor = System.Windows.Forms.Cursors.Default
        pdfStream = Nothing
        strPDFFileName = ""

        Dim pdfd As PDFDocument
        pdfd = Nothing
        bFileOperationsCompletedSuccessfully = False

        If Not AskCADPdfPictureAttachingAllowed(eImportCADMode.PDF) Then
            Return False
        End If

        Try
            OpenFileDialog.Title = "Attach PDF File"
            OpenFileDialog.InitialDirectory = clsSettings.CarbonCheckerFileFolder
            OpenFileDialog.CheckFileExists = True
            OpenFileDialog.CheckPathExists = True
            OpenFileDialog.Filter = "All PDF files (*.pdf)|*.pdf"

            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                strPDFFileName = OpenFileDialog.FileName
                clsSettings.CarbonCheckerFileFolder = GetFolderName(OpenFileDialog.FileName)

                cCURSOR = m_Cursor

                oCursor = System.Windows.Forms.Cursor.Current
                m_Cursor = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                If g_PDFDocumentMemoryStream IsNot Nothing Then g_PDFDocumentMemoryStream.Close()
                g_PDFDocumentMemoryStream = Nothing

                g_PDFDocumentMemoryStream = New MemoryStream()

                Try
                    pdfStream = File.OpenRead(strPDFFileName)
                    pdfStream.CopyTo(g_PDFDocumentMemoryStream)

                    'Open PDF document

                    pdfd = New PDFDocument()

                    LicensePDFView4NET(pdfd)

                    pdfd.Load(pdfStream)
                    bFileOperationsCompletedSuccessfully = True
                Catch ex As Exception

                    Throw New clsPDFFileLoadErrorException(strPDFFileName, ex)
                Finally
                    If pdfStream IsNot Nothing Then pdfStream.Close()
                    pdfStream = Nothing
                    If pdfd IsNot Nothing Then pdfd.Close()
                    pdfd = Nothing
                End Try

                m_Cursor = cCURSOR
                System.Windows.Forms.Cursor.Current = oCursor

                If bFileOperationsCompletedSuccessfully Then
                    g_PDFDocumentFileName = strPDFFileName
                    Dim iChecked As Boolean
                    iChecked = ShowPDFOptions()
                    If iChecked Then

                        If clsSettings.WARNING_ENABLED_ShowPDFWarning Then

                            Using objShowWarning As New frmShowWarning(False)

                                objShowWarning.lblWarningMessage.Text = "PDF file is now open, you may need to zoom in or out to view it."
                                objShowWarning.Initialise(True)
                                ShowDialogWithDoEventsAfterwards(objShowWarning, Me)

                                If objShowWarning.chkDontShowAgain.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    clsSettings.WARNING_ENABLED_ShowPDFWarning = False
                                Else
                                    clsSettings.WARNING_ENABLED_ShowPDFWarning = True
                                End If

                            End Using

                        End If

                        Return True
                    Else
                        CleanUpPDF()
                        Return False
                    End If

                Else
                    ' Could not load PDF, option discarded.
                    CleanUpPDF()
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            CleanUpPDF()
            Throw New Exception(ex.Message, ex)
        Finally
            If pdfd IsNot Nothing Then pdfd.Close()
            pdfd = Nothing
            m_Cursor = cCURSOR
            System.Windows.Forms.Cursor.Current = oCursor
        End Try

    End Function

    ''' <summary>
    ''' Attaches a picture as background layout drawing to this project.
    ''' Asks about CAD/PDF overwriting.
    ''' </summary>
    ''' <returns>True if the background picture has been successfully loaded,
    ''' False otherwise.</returns>
    Private Function AttachPictureFile() As Boolean

        Dim cCURSOR As System.Windows.Forms.Cursor

        Dim strPictureFileName As String
        Dim pictureStream As FileStream
        Dim oCursor As System.Windows.Forms.Cursor
        Dim oImage As Image
        Dim bFileOperationsCompletedSuccessfully As Boolean

        cCURSOR = System.Windows.Forms.Cursors.Default

        oCursor = System.Windows.Forms.Cursors.Default
        strPictureFileName = ""
        oImage = Nothing

        pictureStream = Nothing

        bFileOperationsCompletedSuccessfully = False

        If Not AskCADPdfPictureAttachingAllowed(eImportCADMode.Picture) Then
            Return False
        End If

        Try

            OpenFileDialog.InitialDirectory = clsSettings.CarbonCheckerFileFolder
            OpenFileDialog.Title = "Attach Picture"
            OpenFileDialog.CheckFileExists = True
            OpenFileDialog.CheckPathExists = True
            OpenFileDialog.AddExtension = False
            OpenFileDialog.DefaultExt = ""
            OpenFileDialog.Filter = "All supported picture formats (*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tiff)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tiff|Windows Bitmap files (*.bmp)|*.bmp|JPEG files (*.jpg;*.jpeg)|*.jpg;*.jpeg|PNG files (*.png)|*.png|TIFF files (*.tiff)|*.tiff"

            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                clsSettings.CarbonCheckerFileFolder = GetFolderName(OpenFileDialog.FileName)
                strPictureFileName = OpenFileDialog.FileName
                cCURSOR = m_Cursor
                oCursor = System.Windows.Forms.Cursor.Current
                m_Cursor = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                If g_Picture IsNot Nothing Then g_Picture.Dispose()
                g_Picture = Nothing

                If g_PictureMemoryStream IsNot Nothing Then g_PictureMemoryStream.Close()
                g_PictureMemoryStream = Nothing

                Try
                    g_PictureMemoryStream = New MemoryStream
                    pictureStream = File.OpenRead(strPictureFileName)
                    pictureStream.CopyTo(g_PictureMemoryStream)
                    g_PictureMemoryStream.Position = 0

                    g_Picture = Image.FromStream(g_PictureMemoryStream)

                    If IsImageFormatSupported(g_Picture) Then
                        bFileOperationsCompletedSuccessfully = True
                        g_PictureFileName = strPictureFileName
                    Else
                        MsgBox(String.Format("Selected picture ""{0}"" is in an unsupported format.", strPictureFileName) & vbCrLf & "Supported picture formats are: " & vbCrLf & "Windows Bitmap files (*.bmp); JPEG files (*.jpg|*.jpeg); PNG files (*.png); TIFF files (*.tiff)", MsgBoxStyle.Exclamation)
                        g_PictureFileName = ""
                        If g_PictureMemoryStream IsNot Nothing Then g_PictureMemoryStream.Close()
                        If g_Picture IsNot Nothing Then g_Picture.Dispose()
                        g_Picture = Nothing
                    End If
                Catch ex As Exception

                    Throw New clsPictureLoadErrorException(strPictureFileName, ex)
                Finally
                    If pictureStream IsNot Nothing Then pictureStream.Close()
                    pictureStream = Nothing
                End Try

                m_Cursor = cCURSOR
                System.Windows.Forms.Cursor.Current = oCursor

                If bFileOperationsCompletedSuccessfully Then
                    Dim iChecked As Boolean
                    iChecked = ShowPictureOptions()
                    If iChecked Then

                        If clsSettings.WARNING_ENABLED_ShowPictureWarning Then
                            Using objShowWarning As New frmShowWarning(False)

                                objShowWarning.lblWarningMessage.Text = "Picture file is now open, you may need to zoom in or out to view it."
                                objShowWarning.Initialise(True)
                                ShowDialogWithDoEventsAfterwards(objShowWarning, Me)

                                If objShowWarning.chkDontShowAgain.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    clsSettings.WARNING_ENABLED_ShowPictureWarning = False
                                Else
                                    clsSettings.WARNING_ENABLED_ShowPictureWarning = True
                                End If
                            End Using
                        End If

                        Return True
                    Else
                        CleanUpPicture()
                        Return False
                    End If

                Else
                    ' Could not load Picture, option discarded.
                    CleanUpPicture()
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            CleanUpPicture()
            Throw New Exception(ex.Message, ex)
        Finally
            m_Cursor = cCURSOR
            System.Windows.Forms.Cursor.Current = oCursor
        End Try

    End Function


    ''' <summary>
    ''' Attaches a CAD image as greyscaled background drawing to this project.
    ''' Asks about PDF/Picture overwriting.
    ''' </summary>
    ''' <returns>True if the CAD image has been successfully attached, False otherwise.</returns>
    Private Function AttachCADFile() As Boolean

        Dim cCURSOR As System.Windows.Forms.Cursor

        Dim oCursor As System.Windows.Forms.Cursor

        cCURSOR = System.Windows.Forms.Cursors.Default

        oCursor = System.Windows.Forms.Cursors.Default

        If Not AskCADPdfPictureAttachingAllowed(eImportCADMode.CAD) Then
            Return False
        End If

        Try
            ' Choose a file
            OpenFileDialog.Title = "Attach CAD File"
            OpenFileDialog.InitialDirectory = clsSettings.CarbonCheckerFileFolder
            OpenFileDialog.CheckFileExists = True
            OpenFileDialog.CheckPathExists = True
            OpenFileDialog.Filter = CType( _
                "All Supported CAD Files (*.dxf, *.dwg)|*.dxf;*.dwg|DXF Files (*.dxf)|*.dxf|DWG Files (*.dwg)|*.dwg", String)

            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                clsSettings.CarbonCheckerFileFolder = GetFolderName(OpenFileDialog.FileName)

                CADImport.CADConst.UseMultyTTFFonts = False
                CADImport.CADConst.UseSHXFonts = False
                CADImport.CADConst.UseTTFFonts = False

                ' Create a CAD image
                g_CADImage = Nothing

                cCURSOR = m_Cursor

                oCursor = System.Windows.Forms.Cursor.Current
                m_Cursor = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                g_CADImage = CADImage.CreateImageByExtension(OpenFileDialog.FileName)

                Dim strCADFileName As String

                strCADFileName = OpenFileDialog.FileName

                ' Try to load a file
                Try
                    g_CADImage.LoadFromFile(strCADFileName)
                Catch ex As Exception
                    Throw New clsCADFileLoadErrorException(strCADFileName, ex)
                End Try

                g_CADImage.UseWinEllipse = False

                g_CADImage.SetCurrentLayout(g_CADImage.DefaultLayoutIndex)

                m_Cursor = cCURSOR
                System.Windows.Forms.Cursor.Current = oCursor


                g_CADImage.DefaultColor = Color.White

                ' Get extents
                m_frectExtentsCAD = g_CADImage.Extents

                ' Show dimensions
                g_CADImage.DimensionsVisible = True


                Dim iChecked As Boolean

                iChecked = ShowCADOptions()
                If iChecked Then

                    Dim bCADWarningMessage As Boolean

                    bCADWarningMessage = CBool(GetRegistryValue(Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "True") = "True")

                    If bCADWarningMessage Then
                        Using objShowWarning As New frmShowWarning(False)
                            objShowWarning.lblWarningMessage.Text = "CAD file is now open, you may need to zoom in or out to view it."
                            objShowWarning.Initialise(True)
                            ShowDialogWithDoEventsAfterwards(objShowWarning, Me)
                            If objShowWarning.chkDontShowAgain.CheckState = System.Windows.Forms.CheckState.Checked Then
                                SetRegistryValue(Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "False")
                            Else
                                SetRegistryValue(Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "True")
                            End If
                        End Using
                    End If

                    Return True
                Else
                    g_CADImage = Nothing
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            g_CADImage = Nothing
            Throw New Exception(ex.Message, ex)
        Finally
            m_Cursor = cCURSOR
            System.Windows.Forms.Cursor.Current = oCursor
        End Try

    End Function


    ''' <summary>
    ''' Sets the world width and height in metres of the attached CAD image from its extents
    ''' and the CAD scale adjustment. Calls <see cref="ReportError"/> if this fails.
    ''' </summary>
    ''' <returns>True if the sizes could be set, False otherwise.</returns>
    Private Function SetCADInitialAdjustmentZoom() As Boolean

        Dim objEx As Exception

        Try

            m_CADWorldWidthInMetres = CSng(System.Math.Abs(m_frectExtentsCAD.Width) * g_CADScaleAdjustment)
            m_CADWorldHeightInMetres = CSng(System.Math.Abs(m_frectExtentsCAD.Height) * g_CADScaleAdjustment)

            Return True

        Catch ex As Exception
            objEx = ex
            ReportError("Unable to set Scale for CAD File. Internal Error reported was: " & vbCrLf & objEx.Message & vbCrLf & "NOTE: This may be resolved by trying to attach again but this time selecting a different Scale.")
            Return False
        End Try

    End Function

End Class
