' Takes an optional version number from the command line, builds the four product registry key
' paths for that version and passes each one to
' RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey. It then reads the install
' directory from the main key under HKEY_LOCAL_MACHINE and walks it recursively with
' GetFileNamesOfDirectory. Every collected directory goes to the DirectorySecurity helper, and
' then every file goes to the FileSecurity helper. Each helper call sits in its own Try with an
' empty Catch, so a failing key, folder or file does not stop the rest.
Option Explicit On
Option Strict On

Imports Microsoft.Win32

Module basMain

    Private Const LICENSE_KEY_HISTORY_REGISTRY_VALUENAME As String = "FamousPersonsOfWorldInc"
    ''' <summary>
    ''' Main replaces this text inside each key path below, so it must appear verbatim in those four
    ''' constants.
    ''' </summary>
    Public Const g_Carbon_Checker_Version As String = "1.8.1"
    Public Const g_SubKey As String = "Software\PrireRel\PrireRel Carbon Checker Version " & g_Carbon_Checker_Version
    Public Const g_SubKey_Options As String = "Software\PrireRel\PrireRel Carbon Checker Version " & g_Carbon_Checker_Version & "\Options"
    Public Const g_SubKey_RecentFileList As String = "Software\PrireRel\PrireRel Carbon Checker Version " & g_Carbon_Checker_Version & "\RecentFileList"
    Public Const g_SubKey_Data As String = "Software\PrireRel\PrireRel Carbon Checker Version " & g_Carbon_Checker_Version & "\Data"

    ''' <summary>
    ''' Returns the Directory value under the given HKEY_LOCAL_MACHINE subkey as text, or an empty
    ''' string when the subkey or value is absent; errors from opening the key are not caught here.
    ''' </summary>
    Public Function GetInstallationDirectory(ByVal pRegistryKeyMain As String) As String
        Dim lDirectoryName As String = ""

        lDirectoryName = GetRegistryValue( _
                    Registry.LocalMachine, _
                    pRegistryKeyMain, _
                    "Directory", _
                    "")

        GetInstallationDirectory = lDirectoryName

    End Function

    ''' <summary>
    ''' Depth-first walk: each existing directory is added before its files and subdirectories, so
    ''' the root comes first in pArrDirNameList. Both lists keep growing across the recursive calls.
    ''' A path that does not exist, including an empty one, adds nothing. Any exception from
    ''' GetDirectories or GetFiles reaches the caller with the lists partly filled.
    ''' </summary>
    Private Sub GetFileNamesOfDirectory(ByVal pDirectory As String, ByRef pArrDirNameList As ArrayList, ByRef pArrFileNameList As ArrayList)

        Dim i As Integer
        Dim j As Integer
        Dim lFileInfoArray() As IO.FileInfo = Nothing
        Dim lDirectoryInfoArray() As IO.DirectoryInfo = Nothing

        ' Callers may pass Nothing; the lists are then created here and handed back through ByRef.
        If pArrDirNameList Is Nothing Then
            pArrDirNameList = New ArrayList
        End If
        If pArrFileNameList Is Nothing Then
            pArrFileNameList = New ArrayList
        End If

        If IO.Directory.Exists(pDirectory) = True Then
            pArrDirNameList.Add(pDirectory)
            With New IO.DirectoryInfo(pDirectory)
                lDirectoryInfoArray = .GetDirectories
                lFileInfoArray = .GetFiles
            End With
            If (lFileInfoArray IsNot Nothing) = True Then
                If lFileInfoArray.Length > 0 Then
                    For i = LBound(lFileInfoArray) To UBound(lFileInfoArray)
                        pArrFileNameList.Add(lFileInfoArray(i).FullName)
                    Next i
                End If
            End If
            If (lDirectoryInfoArray IsNot Nothing) = True Then
                If lDirectoryInfoArray.Length > 0 Then
                    For j = LBound(lDirectoryInfoArray) To UBound(lDirectoryInfoArray)
                        GetFileNamesOfDirectory( _
                            lDirectoryInfoArray(j).FullName, _
                            pArrDirNameList, _
                            pArrFileNameList)
                    Next j
                End If
            End If
        End If

    End Sub

    Public Sub Main()

        Dim lCommandLineArray() As String = Nothing
        Dim lArrSubDirList As ArrayList
        Dim lArrSubFileList As ArrayList
        Dim lLocalAppDataPath As String
        Dim lMainKey As String
        Dim lMainKeyOptions As String
        Dim lMainKeyRecentFileList As String
        Dim lDataKey As String
        Dim lVersionPart() As String
        Dim lVersion As String = g_Carbon_Checker_Version

        lCommandLineArray = Environment.GetCommandLineArgs
        If (lCommandLineArray Is Nothing) = False Then
            If lCommandLineArray.Length > 1 Then
                lVersion = Trim(lCommandLineArray(1))
                lVersionPart = Split(lVersion, ".")
                If (lVersionPart Is Nothing) = False AndAlso lVersionPart.Length >= 3 Then
                    lVersion = lVersionPart(0) & "." & lVersionPart(1) & "." & lVersionPart(2)
                End If
            End If
        End If

        ' Swaps the default version inside each path, e.g. version 2.0.5 gives
        ' Software\PrireRel\PrireRel Carbon Checker Version 2.0.5\Options.
        lMainKey = Replace(g_SubKey, g_Carbon_Checker_Version, lVersion)
        lMainKeyOptions = Replace(g_SubKey_Options, g_Carbon_Checker_Version, lVersion)
        lMainKeyRecentFileList = Replace(g_SubKey_RecentFileList, g_Carbon_Checker_Version, lVersion)
        lDataKey = Replace(g_SubKey_Data, g_Carbon_Checker_Version, lVersion)

        Try
            RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey(lMainKey)
        Catch ex As Exception
        End Try

        Try
            RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey(lMainKeyOptions)
        Catch ex As Exception
        End Try

        Try
            RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey(lMainKeyRecentFileList)
        Catch ex As Exception
        End Try

        Try
            RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey(lDataKey)
        Catch ex As Exception
        End Try

        lArrSubDirList = New ArrayList
        lArrSubFileList = New ArrayList

        ' Add full control to everyone of directory
        lLocalAppDataPath = GetInstallationDirectory( _
                        lMainKey)

        ' A failed walk discards everything collected, so no directory or file is processed rather
        ' than a partial set.
        Try
            GetFileNamesOfDirectory(lLocalAppDataPath, lArrSubDirList, lArrSubFileList)
        Catch ex As Exception
            lArrSubDirList.Clear()
            lArrSubFileList.Clear()
        End Try

        Dim i As Integer
        Dim j As Integer

        ' Directories are handled in walk order, root first, and all of them before any file.
        For i = 0 To lArrSubDirList.Count - 1

            Dim lSubDir As String

            lSubDir = CStr(lArrSubDirList(i))

            Try
                RegistrySecurity.DirectorySecurity.AddRightsForEveryOneDirectory(lSubDir)
            Catch ex As Exception
            End Try

        Next i

        For j = 0 To lArrSubFileList.Count - 1

            Dim lSubFile As String

            lSubFile = CStr(lArrSubFileList(j))

            Try
                RegistrySecurity.FileSecurity.AddRightsForEveryOneFile(lSubFile)
            Catch ex As Exception
            End Try

        Next j


    End Sub

End Module
