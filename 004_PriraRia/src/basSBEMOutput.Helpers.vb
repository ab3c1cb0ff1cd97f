' Builds paths, cleans up and checks the generated files of a calculation run, and supplies the
' text helpers that write keyword lines for SBEM input. Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles
' clears every known output through DeleteGeneratedFile, which retries and then throws, so a run
' can start from an empty output folder. The CheckFileCreated functions report whether an expected
' output exists and can be opened exclusively, and the XML variants first find the message file by
' its name pattern. AddToOutput and its variants append padded, indented keyword lines to a shared
' StringBuilder. The ini helpers write the three-line ini file that an SBEM, EPCgen or BERgen run
' reads, and the licence checks decide whether the certifier key and unwatermarked EPCs apply.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module basSBEMOutput

#Region "Constants"

    ''' <summary>
    ''' Three spaces put in front of every indented keyword line by AddToOutput.
    ''' </summary>
    Private Const SBEM_INDENT As String = "   "
    Private Const LINE_END As String = vbCrLf
    ''' <summary>
    ''' Three spaces, two dots and a line end, appended as a whole by AddSectionBreak to close a
    ''' block of keyword lines.
    ''' </summary>
    Private Const SBEM_SECTION_BREAK As String = "   .." & vbCrLf
    ''' <summary>
    ''' Width of the keyword column. PadSpacesForEquals pads the text before "=" to this many
    ''' characters, so with the indent the "=" lands at column 39.
    ''' </summary>
    Private Const SBEM_TEXT_LENGTH As Integer = 35

#End Region

#Region "Private Module Output Functions"

#Region "File Delete Methods"

    ''' <summary>
    ''' Appends a fixed suffix to the output stub. The three BER report paths differ only in the
    ''' bracketed tag before ".pdf".
    ''' </summary>
    Public Function GET_FileAndFolder_BER_ADV_PDF_Output() As String
        Dim sReturnValue As String = GetCurrentFileNameAndFolderStubForOutput() & "_ber[adv].pdf"
        Return sReturnValue
    End Function
    Public Function GET_FileAndFolder_BER_BER_PDF_Output() As String
        Dim sReturnValue As String = GetCurrentFileNameAndFolderStubForOutput() & "_ber[ber].pdf"
        Return sReturnValue
    End Function
    Public Function GET_FileAndFolder_BER_SADV_PDF_Output() As String
        Dim sReturnValue As String = GetCurrentFileNameAndFolderStubForOutput() & "_ber[sadv].pdf"
        Return sReturnValue
    End Function

    ''' <summary>
    ''' Deletes a file, retrying up to 10 times, and throws if it still exists afterwards.
    ''' pExceptionFileNameText labels the file in the error, and an empty or Nothing label falls
    ''' back to generic wording. pIncludeMsgForClosing adds a hint to close the file in another
    ''' application.
    ''' </summary>
    Private Sub DeleteGeneratedFile(pFileName As String, pExceptionFileNameText As String, pIncludeMsgForClosing As Boolean)

        ' Counts delete attempts. The first retry runs at once, and each pass after the first
        ' sleeps after its attempt. With the setting at 2 seconds, the worst case is 10 attempts
        ' and 18 seconds of waiting.
        Dim fileDeleteCount As Integer = 0

        ' File has already been deleted/nevewr created, so no action needs to be taken
        If Not System.IO.File.Exists(pFileName) Then
            Return
        End If

        ' File exists so keep deleting and waiting as required
        While System.IO.File.Exists(pFileName) And fileDeleteCount < 10
            ' Any delete failure, such as a lock held by another process or a permission error, is
            ' swallowed here so that the loop can retry. Only the final existence check decides
            ' whether to throw.
            Try
                ' Otherwise delete the file
                System.IO.File.Delete(pFileName)
            Catch ex As Exception
                ' Do nothing - this catches when the file is not able to be deleted due to permissions
            End Try
            ' Sleep if not the first pass through, 
            ' as if the first attempt fails we don't want to wait at all for the second try, 
            ' otherwise we want to wait as specified by DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds 
            If fileDeleteCount > 0 Then Threading.Thread.Sleep(clsSettings.DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds * 1000)
            ' Increment the counter and try again
            fileDeleteCount = fileDeleteCount + 1
        End While

        ' If we've not been able to delete the file yet throw an exception
        If System.IO.File.Exists(pFileName) Then

            ' Holds the message text, built up by concatenation into one multi-line string.
            Dim sbThrowException As String = ""
            If pExceptionFileNameText IsNot Nothing AndAlso pExceptionFileNameText <> "" Then
                sbThrowException &= "Could not delete " & pExceptionFileNameText & ". " & vbCrLf
                sbThrowException &= "File Name: """ & pFileName & """" & vbCrLf
            Else
                sbThrowException &= "Could not delete the following file:" & vbCrLf
                sbThrowException &= "File Name: """ & pFileName & """" & vbCrLf
            End If

            If pIncludeMsgForClosing = True Then
                sbThrowException &= "Please close this file, if you have opened it in another application." & vbCrLf
            End If

            ' The company name comes from the assembly info, so the message follows whatever that
            ' attribute holds.
            sbThrowException &= "If this problem persists please contact " & GlobalAssemblyInfo.Company & "."

            Throw New Exception(sbThrowException)

        End If

    End Sub

    ''' <summary>
    ''' Deletes every output that SBEM, BRUKL, BRIRL, EPCgen, BERgen and BBL11 can leave for the
    ''' current project, and then any XML message files. The calls run in this fixed order, and the
    ''' first file that cannot be deleted throws, so the files after it are left in place.
    ''' </summary>
    Public Sub Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles()

        DeleteGeneratedFile(GET_FileAndFolder_SBEM_BDL, "SBEM BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_CSV_BEFORE_iSBEM_3_2, "EPC Ouput file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_CSV_iSBEM_3_2, "EPC Ouput file", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_ERR, "SBEM Error file", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_INP, "SBEM Input file", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_SIM, "SBEM Output file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_BDL, "BRUKL BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_ERR, "BRUKL Error file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_INP, "BRUKL Input file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_PDF_Output(), "Compliance Document", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_PDF_Output_2(), "Document with Additional Details on Project Parameters as Input by the Certifier", True)
        DeleteGeneratedFile(GET_FileAndFolder_REF_BDL, "REF BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_REF_ERR, "REF Error file", True)
        DeleteGeneratedFile(GET_FileAndFolder_REF_INP, "REF Input file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_INPKEY, "BBLJ inpkey file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_PDFKEY, "BBLJ pdfkey file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_INPKEY, "BRUKL inpkey file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRUKL_PDFKEY, "BRUKL pdfkey file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_INPKEY, "EPC inpkey file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRIRL_BDL, "BRIRL BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRIRL_ERR, "BRIRL Error file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRIRL_INP, "BRIRL Input file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BRIRL_PDF_Output, "Compliance Document", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_DR_ACT_CSV_Output(), "Data Reflection output for the actual building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_DR_ACT_HTM_Output(), "Data Reflection report for the actual building", True)
        DeleteGeneratedFile(Get_FileAndFolder_SBEM_DR_ACT_PDF_Output(), "Data Reflection report for the actual building", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_BDL, "EPC BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_ERR, "EPC Error file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_INP, "EPC Input file", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_PDF_Output_BEFORE_iSBEM_3_2, "Energy Performance Certificate", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_PDF_Output_iSBEM_3_2, "Energy Performance Certificate", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_NOT_BDL, "SBEM BDL file for notional building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_NOT_ERR, "SBEM Error file for notional building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_NOT_INP, "SBEM Input file for notional building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_NOT_SIM_Output(), "SBEM Output file for notional building", True)
        ' The empty label makes the error for this file use the generic "Could not delete the
        ' following file" wording.
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_DR_NOT_CSV_Output(), "", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_DR_NOT_HTM_Output(), "Data Reflectiopn report for the notional building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_DR_NOT_SIM_CSV_Output(), "Data Reflection output for the notional building", True)
        DeleteGeneratedFile(Get_FileAndFolder_EPC_REC_PDF_Output_BEFORE_iSBEM_3_2, "EPC Recommendations Report", True)
        DeleteGeneratedFile(Get_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2, "EPC Recommendations Report", True)
        DeleteGeneratedFile(Get_FileAndFolder_EPC_REF_SIM, "SBEM Output for the reference building", True)
        DeleteGeneratedFile(Get_FileAndFolder_EPC_REF_SIM_CSV, "SBEM Output for the reference building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_PDF_Output, "Main SBEM Output report", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_SIM_CSV_Output(), "Technical Output report for the actual building", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_Output_SIM_DHW, "Report for DHW", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_Output_SIM_HWS, "Report for HWS", True)
        DeleteGeneratedFile(GET_FileAndFolder_SBEM_Output_SIM_OVH, "Report of Overheating", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_SREC_PDF_Output_BEFORE_iSBEM_3_2, "EPC Supporting Recommendations Report", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2, "EPC Supporting Recommendations Report", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_TYP_SIM, "SBEM Output for the typical building", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_TYP_SIM_CSV, "SBEM Output for the typical building", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_BDL, "BER BDL file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_CSV, "BER CSV file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_ERR, "BER ERR file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_INP, "BER INP file", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_ADV_PDF_Output, "BER Advisory Report", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_BER_PDF_Output, "BER Building Energy Rating", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_SADV_PDF_Output, "BER Supplementary Report", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_BERgen, "BERgen Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_BRIRL(), "BERgen Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_BRUKL, "BERgen Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_EPCgen, "BERgen Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_SBEM, "BERgen Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_LOG_BBL11(), "BBL11 Log File", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_IAS, "EPCgen IAS Message File", True)
        DeleteGeneratedFile(GET_FileAndFolder_EPC_ZAS, "EPCgen ZAS Message File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_IAS, "BERgen IAS Message File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BER_ZAS, "BERgen ZAS Message File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_BDL, "BBL11 BDL File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_CSV, "BBL11 CSV File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_ERR, "BBL11 ERR File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_INP, "BBL11 INP File", True)
        DeleteGeneratedFile(GET_FileAndFolder_BBLJ_PDF_OUTPUT, "BBL11 PDF Output", True)
        ' The stub is used here as a directory, and the XML message files are looked for inside
        ' it.
        Dim sFileAndFolderStub As String = basGlobal.GetCurrentFileNameAndFolderStub()

        ' Delete .xml message files
        If System.IO.Directory.Exists(sFileAndFolderStub) Then
            Dim df As New System.IO.DirectoryInfo(sFileAndFolderStub)
            ' Each XML file found in the folder is removed, whatever its name, unlike the name
            ' checks used by the CheckFileCreated XML functions.
            Dim nFiles() As System.IO.FileInfo = df.GetFiles("*.XML")
            If Not nFiles Is Nothing AndAlso nFiles.Length > 0 Then
                For i As Integer = 0 To UBound(nFiles)
                    Dim thisFile As System.IO.FileInfo = nFiles(i)
                    ' The name is upper-cased before the path is rebuilt. The path still resolves
                    ' because Windows file names are not case-sensitive.
                    Dim sFileName As String = Trim(UCase(thisFile.Name))
                    Dim sFileAndFolder As String = sFileAndFolderStub & "\" & sFileName
                    DeleteGeneratedFile(sFileAndFolder, "XML message for Energy Performance Certificate/Building Energy Rating", True)
                Next
            End If
        End If

    End Sub

#End Region

#Region "File Checking Functions"

    ''' <summary>
    ''' Function based on the link below to check whether the file can be opened.
    ''' </summary>
    ''' <param name="sFileNameAndPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckFileCreated(sFileNameAndPath As String) As Boolean
        ' Sourced from:
        ' http://www.c-sharpcorner.com/Forums/Thread/87832/check-whether-file-is-ready-consumed.aspx

        Dim stream As System.IO.Stream = Nothing
        ' A missing file returns False straight away, without any open attempt.
        If System.IO.File.Exists(sFileNameAndPath) Then

            Try
                ' File.Open with only a mode asks for read/write access and no sharing. It
                ' therefore fails, and the function returns False, while another process has the
                ' file open or the file is read-only.
                stream = System.IO.File.Open(sFileNameAndPath, System.IO.FileMode.Open)
                Return True
            Catch ex As Exception
                ' Do nothing
            Finally
                ' Finally runs on the Return True path as well, so the test stream is always
                ' closed before the caller uses the file.
                If stream IsNot Nothing Then stream.Close()
                stream = Nothing
            End Try

        End If

        Return False

    End Function

    ''' <summary>
    ''' Function based on the link below to check whether the file can be opened.
    ''' </summary>
    ''' <param name="pOutEPC_XML_FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckFileCreated_EPC_XML(ByRef pOutEPC_XML_FileName As String) As Boolean
        ' Sourced from:
        ' http://www.c-sharpcorner.com/Forums/Thread/87832/check-whether-file-is-ready-consumed.aspx

        Dim stream As System.IO.Stream = Nothing
        Dim sEPC_XML_FileName As String = ""
        Dim sFileAndFolderStub As String = basGlobal.GetCurrentFileNameAndFolderStub()

        ' The out parameter is cleared first, so a caller never sees a path left over from an
        ' earlier call.
        pOutEPC_XML_FileName = ""

        ' Find .xml message file
        If System.IO.Directory.Exists(sFileAndFolderStub) Then
            Dim df As New System.IO.DirectoryInfo(sFileAndFolderStub)
            Dim nFiles() As System.IO.FileInfo = df.GetFiles("*.XML")
            If Not nFiles Is Nothing AndAlso nFiles.Length > 0 Then
                ' GetFiles does not promise an order, so when several names match, which one is
                ' picked depends on the file system.
                For i As Integer = 0 To nFiles.Length - 1
                    Dim thisFile As System.IO.FileInfo = nFiles(i)
                    Dim sFileName As String = Trim(UCase(thisFile.Name))
                    If IsValidXmlMessageFileNameEPC(sFileName) Then
                        sEPC_XML_FileName = sFileName
                        Exit For
                    End If
                Next
            End If
        End If

        If sEPC_XML_FileName <> "" Then

            ' The path is built from the upper-cased name, which still opens the same file on
            ' Windows.
            Dim sEPC_XML_FullFileName As String = sFileAndFolderStub & "\" & sEPC_XML_FileName

            If System.IO.File.Exists(sEPC_XML_FullFileName) Then

                Try
                    stream = System.IO.File.Open(sEPC_XML_FullFileName, System.IO.FileMode.Open)
                    pOutEPC_XML_FileName = sEPC_XML_FullFileName
                    Return True
                Catch ex As Exception
                    ' Do nothing
                Finally
                    If stream IsNot Nothing Then stream.Close()
                    stream = Nothing
                End Try

            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Works the same way as CheckFileCreated_EPC_XML but uses the looser BER name test, so the
    ''' first XML file enumerated is always picked.
    ''' </summary>
    Public Function CheckFileCreated_BER_XML(ByRef pOutBER_XML_FileName As String) As Boolean
        ' Sourced from:
        ' http://www.c-sharpcorner.com/Forums/Thread/87832/check-whether-file-is-ready-consumed.aspx

        Dim stream As System.IO.Stream = Nothing
        Dim sBER_XML_FileName As String = ""
        Dim sFileAndFolderStub As String = basGlobal.GetCurrentFileNameAndFolderStub()

        pOutBER_XML_FileName = ""

        ' Find .xml message file
        If System.IO.Directory.Exists(sFileAndFolderStub) Then
            Dim df As New System.IO.DirectoryInfo(sFileAndFolderStub)
            Dim nFiles() As System.IO.FileInfo = df.GetFiles("*.XML")
            If Not nFiles Is Nothing AndAlso nFiles.Length > 0 Then
                For i As Integer = 0 To nFiles.Length - 1
                    Dim thisFile As System.IO.FileInfo = nFiles(i)
                    Dim sFileName As String = Trim(UCase(thisFile.Name))
                    If IsValidXmlMessageFileNameBER(sFileName) Then
                        sBER_XML_FileName = sFileName
                        Exit For
                    End If
                Next
            End If
        End If

        If sBER_XML_FileName <> "" Then

            Dim sBER_XML_FullFileName As String = sFileAndFolderStub & "\" & sBER_XML_FileName

            If System.IO.File.Exists(sBER_XML_FullFileName) Then

                Try
                    stream = System.IO.File.Open(sBER_XML_FullFileName, System.IO.FileMode.Open)
                    pOutBER_XML_FileName = sBER_XML_FullFileName
                    Return True
                Catch ex As Exception
                    ' Do nothing
                Finally
                    If stream IsNot Nothing Then stream.Close()
                    stream = Nothing
                End Try

            End If

        End If

        Return False

    End Function

#End Region

#End Region

#Region "Public Module Functions"

#Region "File Checks"

    ''' <summary>
    ''' Accepts a name made only of letters, digits and hyphens followed by ".XML", after trimming
    ''' and upper-casing. For example "ABC-123.xml" passes, while "MY FILE.XML" (space) and
    ''' "A_B.XML" (underscore) fail. Nothing returns False.
    ''' </summary>
    Public Function IsValidXmlMessageFileNameEPC(ByVal pText As String) As Boolean

        Dim bRetVal As Boolean = True

        bRetVal = bRetVal And (Not pText Is Nothing)
        If bRetVal = True Then

            ' Anchored only at the start. The single-letter classes spell out ".XML" literally.
            Dim sRegEx As String = "^[A-Z0-9\-]+[\.][X][M][L]"
            Dim myRegEx As New Regex(sRegEx)
            bRetVal = bRetVal And myRegEx.IsMatch(Trim(UCase(pText)))

        End If

        Return bRetVal

    End Function

    ''' <summary>
    ''' True for any name ending in ".XML" in any case. Nothing returns False.
    ''' </summary>
    Public Function IsValidXmlMessageFileNameBER(ByVal pText As String) As Boolean

        Dim bRetVal As Boolean = True

        bRetVal = bRetVal And (Not pText Is Nothing)
        If bRetVal = True AndAlso pText IsNot Nothing Then

            bRetVal = pText.ToUpper.EndsWith(".XML")

        End If
        Return bRetVal

    End Function

#End Region

#End Region

#Region "Common Private Functions"

    ''' <summary>
    ''' Finds the HVAC type that a DHW generator refers to. The text is expected to start with "Same
    ''' as HVAC: ". For example "Same as HVAC: System A" looks up "System A".
    ''' </summary>
    Public Function GetHVACTypeObject(sHeatGenType As String) As clsHVACType

        ' Removes as many leading characters as the prefix has (14) without checking that they
        ' match. Text shorter than 14 characters makes Remove throw ArgumentOutOfRangeException.
        Dim sHVACName As String = sHeatGenType.Remove(0, "Same as HVAC: ".Length)
        For Each hvac As clsHVACType In HVACTypes.HVACTypes
            ' Exact, case-sensitive name match. The first matching type wins, and no match falls
            ' through to the exception.
            If hvac.Name = sHVACName Then
                Return hvac
            End If
        Next

        Throw New Exception("Unable to get HVAC Type '" & sHeatGenType & "' for DHW-HVAC Output. Cannot continue output.")

    End Function

    Public Sub CreateSBEMOutputFolderIfNecessary()

        Dim sFileAndFolderStub As String = GetCurrentFileNameAndFolderStub()

        ' CreateDirectory also creates any missing parent folders, and the Exists check skips work
        ' when the folder is already there.
        If Not System.IO.Directory.Exists(sFileAndFolderStub) Then
            System.IO.Directory.CreateDirectory(sFileAndFolderStub)
        End If

    End Sub

    ''' <summary>
    ''' Returns "0.95" only when metering is set and the out-of-range warning is also set. Every
    ''' other combination gives "1".
    ''' </summary>
    Private Function GetMetering(bMetering As Boolean, bOutOfRangeWarning As Boolean) As String

        Dim sReturnValue As String
        If bMetering = True Then
            If bOutOfRangeWarning Then
                sReturnValue = "0.95"
            Else
                sReturnValue = "1"
            End If
        Else
            sReturnValue = "1"
        End If
        Return sReturnValue

    End Function

    ''' <summary>
    ''' Gives the upper-case YES or NO keyword values that the SBEM input text uses for booleans.
    ''' </summary>
    Private Function GetYesNo(bValue As Boolean) As String
        Dim sReturnValue As String
        If bValue Then
            sReturnValue = "YES"
        Else
            sReturnValue = "NO"
        End If
        Return sReturnValue
    End Function

    ''' <summary>
    ''' Appends one entry to the error log: the current time, the message, the stack trace if it is
    ''' not empty, and a blank line as a separator. Returns False instead of throwing when the log
    ''' cannot be written.
    ''' </summary>
    Public Function WriteToErrorLog(ByVal sMessage As String, ByVal sStackTrace As String) As Boolean

        ' Log message to the error log file.
        Try
            Dim errorLogfile As System.IO.StreamWriter = System.IO.File.AppendText(basGlobal.ERROR_LOG_FILE_AND_FOLDER)
            ' With Option Strict Off, Now is converted to text using the current culture's date
            ' and time format.
            Dim sDateTime As String = Now()
            errorLogfile.Write(sDateTime & LINE_END)
            errorLogfile.Write(sMessage & LINE_END)
            If sStackTrace <> "" Then errorLogfile.Write(sStackTrace & LINE_END)
            errorLogfile.Write(LINE_END)
            errorLogfile.Close()
        Catch ex As Exception
            ' Nothing we can do about here, so just ignore.
            Return False
        End Try

        Return True

    End Function

#End Region

#Region "SBEM Specific Functions"

    ''' <summary>
    ''' Changes a number formatted with the current culture into SBEM's "." style. Both the
    ''' culture's group separator and its decimal separator become ".", and the result then goes to
    ''' RemoveSurplusDecimalSeperators with "." as the separator.
    ''' </summary>
    Public Function ConvertNumberFormatToSBEM(pText As String) As String

        ' Replace the Windows Regional Settings Number Format with SBEM based . and , reps.
        Dim sTextOut As String = pText

        Dim CultureInfo As System.Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        ' Indexing the separator string takes its first character, so only a single-character
        ' separator is handled.
        Dim sWindowsDecimal As String = CultureInfo.NumberFormat.NumberDecimalSeparator(0) ' "."
        Dim sWindowsGroup As String = CultureInfo.NumberFormat.NumberGroupSeparator(0) ' ","

        sTextOut = Replace(sTextOut, sWindowsGroup, ".") ' Windows "," becomes ".".
        ' Replace can return Nothing for empty input. These guards keep later calls working on a
        ' non-null string.
        If sTextOut Is Nothing Then sTextOut = ""
        sTextOut = Replace(sTextOut, sWindowsDecimal, ".") ' Windows "." becomes ".", so this will have no effect.
        If sTextOut Is Nothing Then sTextOut = ""

        ' Remove surplus decimal separators
        ' This fix is to resolve problems where erroneous numeric values are supplied, which are erroriously formatted with thousands separators
        sTextOut = RemoveSurplusDecimalSeperators(sTextOut, ".")

        Return sTextOut

    End Function

    ''' <summary>
    ''' Pads the text before the first "=" with spaces to SBEM_TEXT_LENGTH and keeps "=" and
    ''' everything after it. For "AREA= 12", InStr gives 5 and the right part length is 8-5+1=4, so
    ''' "AREA" is padded to 35 characters and "= 12" is appended. The text must contain "=":
    ''' otherwise InStr gives 0 and Left is called with -1, which throws.
    ''' </summary>
    Private Function PadSpacesForEquals(sText As String) As String

        ' Find position of the equals sign
        Dim intFindEquals As Integer = InStr(sText, "=")
        Dim intLengthRightChars As Integer = (sText.Length - intFindEquals) + 1
        Dim sTextOut As String
        Dim sbTextOut As New System.Text.StringBuilder

        ' Spaces already in front of "=" stay part of the left text. A left part already 35
        ' characters or longer gets no padding.
        sbTextOut.Append(Left(sText, intFindEquals - 1))
        Dim sRight As String = Right(sText, intLengthRightChars)

        ' Ensure there are enough spaces to pad to the equals sign
        Do While sbTextOut.Length < SBEM_TEXT_LENGTH
            sbTextOut.Append(" ")
        Loop

        sbTextOut.Append(sRight)

        sTextOut = sbTextOut.ToString

        Return sTextOut

    End Function

    ''' <summary>
    ''' Appends one line to the shared builder. An indented line is aligned by PadSpacesForEquals
    ''' and therefore needs an "=". An unindented line is written as given, followed by CRLF.
    ''' </summary>
    Private Sub AddToOutput(ByRef sBuilderOutput As Text.StringBuilder, sTextToAdd As String, Optional bIndent As Boolean = True)

        ' Apply pad spaces to equals
        If bIndent Then
            Dim sTextOut As String = PadSpacesForEquals(sTextToAdd)
            sBuilderOutput.Append(SBEM_INDENT.ToString)
            sBuilderOutput.Append(sTextOut.ToString)
            sBuilderOutput.Append(LINE_END.ToString)
        Else
            sBuilderOutput.Append(sTextToAdd.ToString)
            sBuilderOutput.Append(LINE_END.ToString)
        End If

    End Sub

    Private Sub AddToOutputOptional(ByRef sOutput As Text.StringBuilder, sTextToAdd As String, Optional bIndent As Boolean = True)

        ' A line whose text ends in "-1" is skipped completely. For example "VALUE = -1" writes
        ' nothing, so callers pass -1 to mean "no value to output".
        If Not sTextToAdd.EndsWith("-1") Then AddToOutput(sOutput, sTextToAdd, bIndent)

    End Sub

    ''' <summary>
    ''' Writes a quoted keyword value, and skips it when the value is empty. With
    ''' bRemoveInvalidChars, underscores become spaces and double quotes become single quotes. For
    ''' example My_"Zone" becomes "My 'Zone'", so the value cannot end its own quotes early.
    ''' </summary>
    Private Sub AddToOutputOptionalText(ByRef sOutput As Text.StringBuilder, sTextToAddKeywordNameWithEqualSign As String, sTextToAddKeywordValue As String, bRemoveInvalidChars As Boolean, Optional bIndent As Boolean = True)

        If sTextToAddKeywordValue <> "" Then
            Dim sTextOut As String = ""
            sTextOut = sTextOut & sTextToAddKeywordNameWithEqualSign
            sTextOut = sTextOut & """" ' Add opening "
            If bRemoveInvalidChars Then
                Dim sTemp As String = sTextToAddKeywordValue
                sTemp = Replace(sTemp, "_", " ") ' Replace underscores with spaces
                If sTemp Is Nothing Then sTemp = ""
                sTemp = Replace(sTemp, """", "'") ' Replace '"' with '''
                If sTemp Is Nothing Then sTemp = ""
                sTextOut = sTextOut & sTemp
            Else
                sTextOut = sTextOut & sTextToAddKeywordValue
            End If
            sTextOut = sTextOut & """" ' Add closing "
            AddToOutput(sOutput, sTextOut, bIndent)
        End If

    End Sub

    ''' <summary>
    ''' Writes the section break without going through AddToOutput, so no padding or "=" check
    ''' applies to it.
    ''' </summary>
    Private Sub AddSectionBreak(ByRef sOutput As Text.StringBuilder)

        sOutput.Append(SBEM_SECTION_BREAK.ToString)

    End Sub

    ''' <summary>
    ''' Formats a date as "{ yyyy, mm, dd }", with the year padded to four digits and the month and
    ''' day to two. For example month 3 becomes 03.
    ''' </summary>
    Private Function GetSBEMDateBrackets(pDate As Date) As String

        Dim sYear As String = Format(Year(pDate), "0000")
        Dim sMonth As String = Format(Month(pDate), "00")
        Dim sDay As String = Format(DateAndTime.Day(pDate), "00")

        Dim sReturnValue As String = "{ " & sYear & ", " & sMonth & ", " & sDay & " }"

        Return sReturnValue

    End Function

    ''' <summary>
    ''' Same parts as GetSBEMDateBrackets, but joined with hyphens and wrapped in double quotes.
    ''' </summary>
    Private Function GetSBEMDateString(pDate As Date) As String

        Dim sYear As String = Format(Year(pDate), "0000")
        Dim sMonth As String = Format(Month(pDate), "00")
        Dim sDay As String = Format(DateAndTime.Day(pDate), "00")

        Dim sReturnValue As String = """" & sYear & "-" & sMonth & "-" & sDay & """"

        Return sReturnValue

    End Function

#End Region

#Region "Check for Configuration"

    ''' <summary>
    ''' True only when a licence type is set, the trial, academic and full-licence checks are all
    ''' false, the CC132 lodgement check is true, and no test calculation is running. The checks are
    ''' tested in this order, so an earlier true check returns False even if the lodgement check
    ''' would also pass.
    ''' </summary>
    Public Function IsCertifierKeyIncludedInCalculation() As Boolean

        Dim bReturnValue As Boolean = False

        Select Case GetLicenseType(g_MainForm.frmMainAxOneWay)

            Case basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED
                ' No need to do anything here

            Case Else ' A known licen, so we then need to check for the key

                If IsTrialVersion() Then
                    ' The Trial Version must not display the Certifier has checked the calculation as true. However this message is issued for each building in a scheme. 
                    ' However, it does not cause a problem, as the whole intention of it is to not allow certifiers to perform an export, print or create an XML file 
                    ' with an invalid calculationderived from only data already in the CC2 files. 
                    ' Therefore as the user cannot easily do things like send CSV files to someone else, the fact that they could have some XMLs, CSVs, reports, output's in a folder 
                    ' that indicate a certifier has already checked such invalid calculations is not a problem, as they cannot be certified.
                    bReturnValue = False
                ElseIf IsAcademicVersion() Then
                    bReturnValue = False
                ElseIf IsFullyLicensedVersion() Then
                    bReturnValue = False
                ElseIf IsFullyLicensedVersionForLodgementStartsWithCC132() Then
                    ' If we are running a Test Calc we need to give only a suggestive value
                    ' as otherwise the certifier key for the actual calculation is never detected
                    If g_bTestCalc Then
                        bReturnValue = False
                    Else
                        bReturnValue = True
                    End If
                Else
                    ' Is it really possible that we can get here?
                    bReturnValue = False
                End If

        End Select

        Return bReturnValue

    End Function

    ''' <summary>
    ''' Uses the same licence checks and the same order as IsCertifierKeyIncludedInCalculation. It
    ''' returns False whenever g_bForceWatermarked is set, even for a lodgement licence.
    ''' </summary>
    Public Function IsEPCunwatermarkedProduced() As Boolean

        Dim bReturnValue As Boolean = True

        Select Case GetLicenseType(g_MainForm.frmMainAxOneWay)

            Case basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED
                ' No need to do anything here

            Case Else ' A known licen, so we then need to check for the key

                If IsTrialVersion() Then
                    bReturnValue = False
                ElseIf IsAcademicVersion() Then
                    bReturnValue = False
                ElseIf IsFullyLicensedVersion() Then
                    bReturnValue = False
                ElseIf IsFullyLicensedVersionForLodgementStartsWithCC132() Then
                    ' If we are running a Test Calc we need to give only a suggestive value
                    ' as otherwise the certifier key for the actual calculation is never detected
                    If g_bTestCalc Then
                        bReturnValue = False
                    Else
                        bReturnValue = True
                    End If
                Else
                    ' Is it really possible that we can get here?
                    bReturnValue = False
                End If

        End Select

        ' Overide where we force a watermark due to disclaimer not being accepted
        bReturnValue = bReturnValue And Not g_bForceWatermarked

        Return bReturnValue

    End Function

    ''' <summary>
    ''' Module-wide flag, False by default. When it is set, IsEPCunwatermarkedProduced returns
    ''' False, whatever the licence.
    ''' </summary>
    Public g_bForceWatermarked As Boolean

#End Region

#Region "For calling SBEM, EPCgen, BERgen and BRUKL"

    ''' <summary>
    ''' Builds the ini text read by the called program. It has three lines, each ending with CRLF:
    ''' the SBEM folder with a trailing backslash, the input file for that program, and the SBEM
    ''' folder again. For an enum value not listed here, the middle line is empty.
    ''' </summary>
    Private Function SBEM_EPCgen_BERgen_GetIniFileContents(pCalledProgram As eISBEMexe) As String

        Dim sbReturnValue As New System.Text.StringBuilder

        sbReturnValue.Append(SBEM_FOLDER & "\") ' SBEM.INI line 1
        sbReturnValue.Append(LINE_END.ToString) ' SBEM.INI line 2
        Select Case pCalledProgram
            Case eISBEMexe.SBEM
                sbReturnValue.Append(GET_FileAndFolder_SBEM_INP) ' SBEM.INI line 3
            Case eISBEMexe.EPCgen
                sbReturnValue.Append(GET_FileAndFolder_EPC_INP) ' SBEM.INI line 3
            Case eISBEMexe.BERgen
                sbReturnValue.Append(GET_FileAndFolder_BER_INP) ' SBEM.INI line 3
        End Select
        sbReturnValue.Append(LINE_END.ToString) ' SBEM.INI line 4
        sbReturnValue.Append(SBEM_FOLDER & "\") ' SBEM.INI line 5
        sbReturnValue.Append(LINE_END.ToString) ' SBEM.INI line 6

        Dim sReturnValue As String = sbReturnValue.ToString
        Return sReturnValue

    End Function

    ''' <summary>
    ''' Maps the program to its display name. The lookup helpers below return an empty string for
    ''' any other enum value.
    ''' </summary>
    Private Function SBEM_EPCgen_BERgen_GetProgramName(pCalledProgram As eISBEMexe) As String

        Dim sReturnValue As String = ""

        Select Case pCalledProgram
            Case eISBEMexe.SBEM
                sReturnValue = "SBEM"
            Case eISBEMexe.EPCgen
                sReturnValue = "EPCgen"
            Case eISBEMexe.BERgen
                sReturnValue = "BERgen"
        End Select

        Return sReturnValue

    End Function

    Private Function SBEM_EPCgen_BERgen_GetIniFileName(pCalledProgram As eISBEMexe) As String

        Dim sReturnValue As String = ""

        Select Case pCalledProgram
            Case eISBEMexe.SBEM
                sReturnValue = "SBEM.INI"
            Case eISBEMexe.EPCgen
                sReturnValue = "EPCgen.INI"
            Case eISBEMexe.BERgen
                sReturnValue = "BERgen.INI"
        End Select

        Return sReturnValue

    End Function

    Private Function SBEM_EPCgen_BERgen_GetEXEFileName(pCalledProgram As eISBEMexe) As String

        Dim sReturnValue As String = ""

        Select Case pCalledProgram
            Case eISBEMexe.SBEM
                sReturnValue = "SBEM.EXE"
            Case eISBEMexe.EPCgen
                sReturnValue = "EPCgen.EXE"
            Case eISBEMexe.BERgen
                sReturnValue = "BERgen.EXE"
        End Select

        Return sReturnValue

    End Function

    ''' <summary>
    ''' Joins the SBEM folder and the ini file name. For an unmatched program the path ends in a
    ''' bare backslash.
    ''' </summary>
    Private Function SBEM_EPCgen_BERgen_GetIniFilePath(pCalledProgram As eISBEMexe) As String

        Dim sReturnValue As String = ""

        sReturnValue = basGlobal.SBEM_FOLDER & "\" & SBEM_EPCgen_BERgen_GetIniFileName(pCalledProgram)

        Return sReturnValue

    End Function


    ''' <summary>
    ''' Overwrites the called program's ini file in the SBEM folder with Encoding.Default, which is
    ''' the system ANSI code page on .NET Framework. The ini path is returned through
    ''' pOutSbemIniPath.
    ''' </summary>
    Private Sub SBEM_EPCgen_BERgen_WriteIniFile(pCalledProgram As eISBEMexe, ByRef pOutSbemIniPath As String)

        ' Get path of the .ini file
        Dim sSBEM_INI_Path As String = SBEM_EPCgen_BERgen_GetIniFilePath(pCalledProgram)

        ' Get SBEM INI file encoding
        Dim GBsbem_ini_encoding As System.Text.Encoding = System.Text.Encoding.Default

        ' Get contents of .ini file
        Dim sSBEM_INI_Contents As String = SBEM_EPCgen_BERgen_GetIniFileContents(pCalledProgram)

        Dim sErrorMessage As String = ""

        ' The out path is set before the write, so it already holds the ini path when a write
        ' error is thrown.
        pOutSbemIniPath = sSBEM_INI_Path.Clone

        Try
            ' Append is False, so any earlier ini content is replaced rather than added to.
            Using sbeminiwriter As New System.IO.StreamWriter(sSBEM_INI_Path, False, GBsbem_ini_encoding)
                sbeminiwriter.Write(sSBEM_INI_Contents)
                sbeminiwriter.Flush()
                sbeminiwriter.Flush()
                sbeminiwriter.Close()
            End Using
        Catch ex As Exception
            ' Names the ini file and folder in the message and keeps the original exception as the
            ' inner exception for the caller.
            sErrorMessage = "Error occured during creation of " & SBEM_EPCgen_BERgen_GetIniFileName(pCalledProgram) & " in: " & vbCrLf & sSBEM_INI_Path & LINE_END & ex.Message
            Throw New Exception(sErrorMessage, ex)
        End Try

    End Sub

#End Region

End Module
