Imports C1.C1Zip
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Management

Imports System.Windows.Forms


''' <summary>
'''  Allows the creation of a Carbon Checker project file name.
'''   Carbon Checker project files are zip files.
''' </summary>
''' <history>
'''       09.11.09    Created.
''' </history>
Public Class clsZippedProjectFile

#Region "Public Defines"
    ''' <summary>
    ''' The same password is set when the entry is written and when it is opened and checked, so
    ''' both sides must use this one value. Changing it makes existing archives fail the password
    ''' check and be reported as invalid.
    ''' </summary>
    Public Const ZIP_FILE_PASSWORD As String = "ZIP_PASSWORD_PLACEHOLDER"
#End Region

#Region "Private Defines"
    ''' <summary>
    ''' This is the name of the only entry that holds the project data. Opening looks it up by this
    ''' exact name, so renaming it makes existing archives be reported as invalid.
    ''' </summary>
    Private Const ZIP_FILE_NAME_CC_PROJECT As String = "CC_PROJECT.CCP"
#End Region

#Region "Attributes"

    ''' <summary>
    ''' An opend zip file.
    ''' </summary>
    Private _zipFileOpened As C1.C1Zip.C1ZipFile

#End Region

#Region "Constructors"

    Public Sub New()
        _zipFileOpened = Nothing
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Cleans up before Destroying.
    ''' </summary>
    Public Sub CleanUp()
        If Not _zipFileOpened Is Nothing Then
            ' CloseBatch pairs with the OpenBatch done when the archive was opened, and comes
            ' before Close.
            _zipFileOpened.CloseBatch()
            _zipFileOpened.Close()
        End If

        _zipFileOpened = Nothing
    End Sub



    Public Enum ZippedProjectFromFileOpenReturnCode
        ' Work went ok.
        OK
        ' Default return code.
        UNDEFINED
        ' No zipped project file name defined by the caller of the function.
        ErrorNoZippedProjectFileNameDefined
        ' Zipped projectfile does not exist.
        ErrorZippedProjectFileDoesNotExist
        ' Zipped project file is invalid.
        ErrorZippedProjectFileIsInvalid
        ' Unknown exception occured
        ErrorUndefinedExceptionOccured
    End Enum

    ''' <summary>
    ''' Checks if the zipped project file is valid.
    ''' Create a stream for reading the project data.
    ''' </summary>
    ''' <param name="pZippedProjectFileName">       the zipped project file.</param>
    ''' <param name="pOutStreamProjectData">       the stream for reading the project data. </param>
    ''' <param name="pOutReturnCode">              notifies about the result of opening.</param>
    Public Sub ZippedProjectFromFileOpen(pZippedProjectFileName As String, ByRef pOutStreamProjectData As System.IO.Stream, ByRef pOutReturnCode As ZippedProjectFromFileOpenReturnCode)
        ' If Open throws below, no later step sets a code, so the caller gets UNDEFINED and no
        ' stream.
        pOutReturnCode = ZippedProjectFromFileOpenReturnCode.UNDEFINED
        Dim wZipFile As C1.C1Zip.C1ZipFile = Nothing
        Dim wZipFileIsValid As Boolean = False
        Dim wZipEntry As C1.C1Zip.C1ZipEntry = Nothing
        Dim wReader As System.IO.Stream = Nothing
        pOutStreamProjectData = Nothing

        Try
            ' If a project was opend previously.
            If Not _zipFileOpened Is Nothing Then
                ' Any previously held archive is closed before the new name is checked, so even a
                ' failed open leaves no archive held.
                ZippedProjectFromFileClose()
            End If

            If pZippedProjectFileName Is Nothing OrElse pZippedProjectFileName = "" Then
                pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorNoZippedProjectFileNameDefined
                GoTo Cleanup
            End If

            If Not System.IO.File.Exists(pZippedProjectFileName) Then
                pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileDoesNotExist
                GoTo Cleanup
            End If

            ' This separates an existing file that is not a zip archive from a missing file.
            If Not C1.C1Zip.C1ZipFile.IsZipFile(pZippedProjectFileName) Then
                pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileIsInvalid
                GoTo Cleanup
            End If

            ' Open zip file.
            Try
                wZipFile = New C1.C1Zip.C1ZipFile()
                ' A failure here is swallowed; only the flag records it.
                wZipFile.Open(pZippedProjectFileName)
                wZipFileIsValid = True
            Catch ex As Exception
                If Not wZipFile Is Nothing Then
                    wZipFile.Close()
                End If
                wZipFile = Nothing
                wZipFileIsValid = False
            End Try

            If wZipFileIsValid Then
                ' Open in batch.
                wZipFile.OpenBatch()
                wZipFile.OverwriteHidden = True
                wZipFile.OverwriteReadOnly = True
                wZipFile.OverwriteSystem = True
                ' The password must be set before CheckPassword and OpenReader, which use it.
                wZipFile.Password = ZIP_FILE_PASSWORD

                ' Check the zip file.
                ' Check if the CCP project file is present.
                ' Check ecryption of the CCP file.
                ' Check the password of the CCP file.
                ' Check the CRC of the CCP file.
                If wZipFile.Entries.Count > 0 Then
                    ' This is Nothing when the archive has no entry with the project name.
                    wZipEntry = wZipFile.Entries(ZIP_FILE_NAME_CC_PROJECT)

                    If Not wZipEntry Is Nothing Then
                        Dim wAllOK As Boolean = True
                        ' And, not AndAlso, so all three checks run even after one fails. An
                        ' unencrypted entry is rejected.
                        wAllOK = wAllOK And wZipEntry.IsEncrypted
                        wAllOK = wAllOK And wZipEntry.CheckPassword()
                        wAllOK = wAllOK And wZipEntry.CheckCRC32()

                        If wAllOK Then
                            ' Open the reader.
                            pOutStreamProjectData = wZipEntry.OpenReader()
                            ' The archive is kept only on success, because the returned stream
                            ' reads from it. It stays open until ZippedProjectFromFileClose,
                            ' CleanUp or the next open.
                            _zipFileOpened = wZipFile
                            pOutReturnCode = ZippedProjectFromFileOpenReturnCode.OK
                        Else
                            pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileIsInvalid
                        End If
                    Else
                        pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileIsInvalid
                    End If

                Else
                    pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorZippedProjectFileIsInvalid
                End If
            End If

' This is reached by GoTo for early failures and by fall-through. Only a non-OK code tears down
' the local archive.
Cleanup:
            ' If not ok, clean up.
            If Not pOutReturnCode = ZippedProjectFromFileOpenReturnCode.OK Then
                If Not wReader Is Nothing Then
                    wReader.Close()
                End If
                wReader = Nothing

                If Not pOutStreamProjectData Is Nothing Then
                    pOutStreamProjectData.Close()
                End If
                pOutStreamProjectData = Nothing

                If Not wZipFile Is Nothing Then
                    wZipFile.CloseBatch()
                    wZipFile.Close()
                End If
                wZipFile = Nothing
            End If

        Catch ex As Exception
            If Not pOutStreamProjectData Is Nothing Then
                pOutStreamProjectData.Close()
            End If
            pOutStreamProjectData = Nothing

            If Not wReader Is Nothing Then
                wReader.Close()
            End If
            wReader = Nothing

            ZippedProjectFromFileClose()

            If Not wZipFile Is Nothing Then
                wZipFile.CloseBatch()
                wZipFile.Close()
            End If

            pOutReturnCode = ZippedProjectFromFileOpenReturnCode.ErrorUndefinedExceptionOccured

            ' The original exception is kept as the inner exception.
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Re-opens the stream to read the project from file.
    ''' Achtung! Closes the old one.
    ''' </summary>
    ''' <param name="pProjectDataStream">       the project data stream.</param>
    Public Sub ZippedProjectFromFileOpenReopenProjectDataStream(ByRef pProjectDataStream As System.IO.Stream)
        Dim wZipEntry As C1.C1Zip.C1ZipEntry = Nothing
        ' With no archive held, the caller's stream is left as it is and not closed.
        If Not _zipFileOpened Is Nothing Then
            If Not pProjectDataStream Is Nothing Then
                pProjectDataStream.Close()
            End If
            pProjectDataStream = Nothing
            ' The entry is read again from its start. If it is missing, the caller gets Nothing.
            wZipEntry = _zipFileOpened.Entries(ZIP_FILE_NAME_CC_PROJECT)

            If Not wZipEntry Is Nothing Then
                ' Open the reader.
                pProjectDataStream = wZipEntry.OpenReader()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Close the Zipped project file.
    ''' </summary>
    Public Sub ZippedProjectFromFileClose()
        If Not _zipFileOpened Is Nothing Then
            _zipFileOpened.CloseBatch()
            _zipFileOpened.Close()
        End If

        _zipFileOpened = Nothing
    End Sub

    ''' <summary>
    ''' Creates a zip file.
    ''' </summary>
    ''' <param name="pMemoryStreamProjectData">     the project data stream to be zipped.</param>
    ''' <param name="pOutMemoryStreamZipFile">      the byte array containing the zip file.</param>
    ''' <returns>boolean - flag indicating success or not </returns>
    Public Function CreateZippedProjectInMemoryStream(ByVal pMemoryStreamProjectData As System.IO.MemoryStream, ByRef pOutMemoryStreamZipFile As System.IO.MemoryStream) As Boolean
        ' Project data that is Nothing or empty gives False and no output stream.
        Dim wReturnValue As Boolean = False
        pOutMemoryStreamZipFile = Nothing

        If pMemoryStreamProjectData IsNot Nothing AndAlso pMemoryStreamProjectData.Length > 0 Then
            pOutMemoryStreamZipFile = New MemoryStream
            Dim wWriter As System.IO.Stream

            ' Create a zip file in memory.  
            Using wZipFile As C1.C1Zip.C1ZipFile = New C1.C1Zip.C1ZipFile()
                Using wStreamMemoryZipFile As MemoryStream = New MemoryStream()

                    ' The password and compression level are set before the entry writer is
                    ' opened, so the entry is written encrypted, as the open side requires.
                    wZipFile.Create(wStreamMemoryZipFile)
                    ' Set password.
                    wZipFile.Password = ZIP_FILE_PASSWORD
                    ' Set compression ration to the maximum.
                    wZipFile.CompressionLevel = C1.C1Zip.CompressionLevelEnum.BestCompression
                    ' Create the zip entry for the CCP file.
                    wWriter = wZipFile.Entries.OpenWriter(ZIP_FILE_NAME_CC_PROJECT, True)

                    ' To beginning of memory stream.
                    pMemoryStreamProjectData.Seek(0, SeekOrigin.Begin)
                    ' Zip data.
                    pMemoryStreamProjectData.WriteTo(wWriter)

                    ' Closing the writer completes the entry before the archive stream is copied.
                    wWriter.Flush()
                    wWriter.Close()

                    ' To beginning of memory stream.
                    wStreamMemoryZipFile.Seek(0, SeekOrigin.Begin)
                    ' After this, the output stream's position is at its end, so a reader must
                    ' seek to 0 first.
                    wStreamMemoryZipFile.WriteTo(pOutMemoryStreamZipFile)
                End Using
            End Using

            wReturnValue = True
        End If

        Return wReturnValue
    End Function

#End Region

End Class
