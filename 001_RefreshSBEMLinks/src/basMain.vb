' Rewrites the external links of a Jet database so that its linked tables point at data files in a
' chosen folder, and can check whether they already do. Main reads the command-line switches. With
' -SETUP it works out the installation folder and the data version from the switches or from
' HKEY_LOCAL_MACHINE, builds the database path, refreshes the links and ends the process;
' otherwise it shows the main form. Both link routines open their own connection, close it in
' Finally, and wrap any failure in a new exception that keeps the original as its inner exception.
' ReportError turns an exception chain into one message box that holds every stack trace.
Option Explicit On

Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.Text
Imports System
Imports System.IO
Imports System.Reflection
Imports System.Enum

Module basMain

    Private Const LICENSE_KEY_HISTORY_REGISTRY_VALUENAME As String = "FamousPersonsOfWorldInc"


    ''' <summary>
    ''' Main also uses this constant as the text it replaces inside g_SubKey and g_SubKey_Options,
    ''' so both key paths must keep containing it verbatim for a -VERSION switch to change them.
    ''' </summary>
    Public Const g_Carbon_Checker_Version As String = "1.7.1"
    Public Const g_SubKey As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.7.1"
    Public Const g_SubKey_Options As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.7.1\Options"

    ''' <summary>
    ''' Default data version: it names the iSBEM_v folder that Main looks for, and it is what the
    ''' form receives outside setup.
    ''' </summary>
    Public Const g_SBEM_VERION As String = "4.1.d"

    ''' <summary>
    ''' Reads the "Directory" value from the given HKEY_LOCAL_MACHINE subkey through
    ''' GetRegistryValue; Main uses it as the installation folder when -INSTALLDIR does not name an
    ''' existing directory.
    ''' </summary>
    Public Function GetInstallationDirectory(ByVal pRegistryKeyMain As String) As String
        Dim sDirectory As String
        sDirectory = ""
        sDirectory = GetRegistryValue(Registry.LocalMachine, pRegistryKeyMain, "Directory", "")
        GetInstallationDirectory = sDirectory
    End Function

    ''' <summary>
    ''' Same lookup for the "SBEMVersion" value; Main falls back to it when no iSBEM_v folder exists
    ''' for the version taken from the switch or the constant.
    ''' </summary>
    Public Function GetSBEMVersion(ByVal pRegistryKeyMain As String) As String
        Dim sDirectory As String
        sDirectory = ""
        sDirectory = GetRegistryValue(Registry.LocalMachine, pRegistryKeyMain, "SBEMVersion", "")
        GetSBEMVersion = sDirectory
    End Function

    ''' <summary>
    ''' Recursively collects, depth first, every directory under pDirectory (pDirectory itself
    ''' included, and added before its own files) and the full path of every file. Lists passed as
    ''' Nothing are created here and, being ByRef, handed back to the caller; a pDirectory that does
    ''' not exist adds nothing. Example: root R holding file a and subfolder S with file b gives
    ''' dirs R, R\S and files R\a, R\S\b.
    ''' </summary>
    Private Sub GetFileNamesOfDirectory(ByVal pDirectory As String, _
        ByRef pArrDirNameList As ArrayList, ByRef pArrFileNameList As ArrayList)
        Dim oTDirInfo As DirectoryInfo
        Dim oDirInfoArr() As DirectoryInfo
        Dim oFileInfoArr() As FileInfo
        Dim i As Int32
        Dim j As Int32

        If pArrDirNameList Is Nothing Then
            pArrDirNameList = New ArrayList
        End If

        If pArrFileNameList Is Nothing Then
            pArrFileNameList = New ArrayList
        End If

        If System.IO.Directory.Exists(pDirectory) = True Then
            pArrDirNameList.Add(pDirectory)
            oTDirInfo = New DirectoryInfo(pDirectory)

            oDirInfoArr = oTDirInfo.GetDirectories
            oFileInfoArr = oTDirInfo.GetFiles

            If Not oFileInfoArr Is Nothing Then
                If oFileInfoArr.Length > 0 Then
                    ' .NET arrays start at 0, so LBound to UBound walks every element.
                    For i = LBound(oFileInfoArr) To UBound(oFileInfoArr)
                        pArrFileNameList.Add(oFileInfoArr(i).FullName)
                    Next i
                End If
            End If

            If Not oDirInfoArr Is Nothing Then
                If oDirInfoArr.Length > 0 Then
                    For j = LBound(oDirInfoArr) To UBound(oDirInfoArr)
                        ' The same two lists are passed down, so every level of the recursion
                        ' appends into one pair of results.
                        GetFileNamesOfDirectory(oDirInfoArr(j).FullName, pArrDirNameList, pArrFileNameList)
                    Next j
                End If
            End If
        End If
    End Sub

    Public Sub RefreshSBEMLinkedTables(ByVal sDataSource As String, ByVal sNewDatabasePath As String)
        'Purpose: Refreshes the tables to the new database path.

        Dim cnADO As ADODB.Connection
        Dim cnProject As ADODB.Connection
        Dim objTable As New ADOX.Table
        Dim cat As New ADOX.Catalog
        Dim sLinkedTable As String
        Dim oFileInfo As FileInfo

        cnADO = Nothing

        Try

            ' The file must exist and must not be read-only; otherwise an exception with a
            ' user-facing message is thrown before any connection is opened.
            If File.Exists(sDataSource) Then
                oFileInfo = New FileInfo(sDataSource)

                If (oFileInfo.Attributes And FileAttributes.ReadOnly) = 0 Then
                    cnADO = New ADODB.Connection

                    'open a JET connection to the destination
                    cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                        "Data Source=" & sDataSource & ";" & _
                        "Jet OLEDB:Engine Type=4;")

                    ' Binding the catalog to the open connection exposes its table collection;
                    ' assigning a linked table's "Jet OLEDB:Link Datasource" property changes
                    ' where that link points.
                    cat.ActiveConnection = cnADO
                    'check each table in the new table, if its linked,
                    'change its connection
                    For Each objTable In cat.Tables
                        ' Only linked tables are touched. InStr matches the three file names as
                        ' substrings under the default binary comparison, so case must match, and
                        ' the first name that matches wins. Example: a link to C:\Old\ncmsbem.mdb
                        ' with new path D:\X\iNCT becomes D:\X\iNCT\ncmsbem.mdb. Links to any
                        ' other file are left unchanged.
                        If objTable.Type = "LINK" Then
                            sLinkedTable = CStr(objTable.Properties("Jet OLEDB:Link Datasource").Value)
                            If InStr(sLinkedTable, "ncmsbem.mdb") > 0 Then
                                objTable.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\" & "ncmsbem.mdb"
                            ElseIf InStr(sLinkedTable, "nctproject.mdb") > 0 Then
                                objTable.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\" & "nctproject.mdb"
                            ElseIf InStr(sLinkedTable, "ncmUserLib.mdb") > 0 Then
                                objTable.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\" & "ncmUserLib.mdb"
                            End If
                        End If
                    Next
                Else
                    Throw New Exception("The database is readonly or has insufficient rights." & vbNewLine & "The SBEM links could not have been refreshed.")
                End If
            Else
                Throw New Exception("The database does not exist." & vbNewLine & "The SBEM links could not have been refreshed.")
            End If

        Catch ex As Exception
            ' Both this routine's own throws and provider errors are re-thrown with the same
            ' message, with the original kept as InnerException for ReportError to unwind.
            Throw New Exception(ex.Message, ex)
        Finally
            ' cnADO stays Nothing when a precondition check throws, which is why it is tested
            ' before State is read.
            If cnADO Is Nothing = False AndAlso (cnADO.State And CInt(ADODB.ObjectStateEnum.adStateOpen)) <> 0 Then
                cnADO.Close()
            End If
            cnADO = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Opens sDataSource without an existence check, so a bad path fails in Open and is re-thrown.
    ''' It then ANDs one comparison for each recognised linked table. The comparison is trimmed and
    ''' upper-cased, so it ignores case, while the InStr detection does not. A database with no such
    ''' links returns True. Example: a link to d:\x\inct\ncmsbem.mdb checked against D:\X\iNCT gives
    ''' True.
    ''' </summary>
    Public Function AreSBEMLinkedLinkedTablesLinkedProperly(ByVal sDataSource As String, ByVal sNewDatabasePath As String) As Boolean

        'Purpose: Checks the SBEM tables are linked to the new database path.

        'returns true if the linked tables are linked to the database
        'specified by the sNewDatabasePath parameter

        Dim cnADO As New ADODB.Connection
        Dim cnProject As ADODB.Connection
        Dim objTable As New ADOX.Table
        Dim cat As New ADOX.Catalog

        Dim sLinkedTable As String
        Dim bAreLinkedProperly As Boolean = True

        Try
            'open a JET connection to the destination

            cnADO.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Data Source=" & sDataSource & ";" & _
                "Jet OLEDB:Engine Type=4;")

            cat.ActiveConnection = cnADO
            'check each linked table against the new path
            For Each objTable In cat.Tables
                If objTable.Type = "LINK" Then
                    sLinkedTable = CStr(objTable.Properties("Jet OLEDB:Link Datasource").Value)
                    If InStr(sLinkedTable, "ncmsbem.mdb") > 0 Then
                        bAreLinkedProperly = bAreLinkedProperly And _
                            (Trim(UCase(sLinkedTable)) = Trim(UCase(sNewDatabasePath & "\" & "ncmsbem.mdb")))

                    ElseIf InStr(sLinkedTable, "nctproject.mdb") > 0 Then
                        bAreLinkedProperly = bAreLinkedProperly And _
                            (Trim(UCase(sLinkedTable)) = Trim(UCase(sNewDatabasePath & "\" & "nctproject.mdb")))

                    ElseIf InStr(sLinkedTable, "ncmUserLib.mdb") > 0 Then
                        bAreLinkedProperly = bAreLinkedProperly And _
                            (Trim(UCase(sLinkedTable)) = Trim(UCase(sNewDatabasePath & "\" & "ncmUserLib.mdb")))

                    End If
                End If
            Next

            AreSBEMLinkedLinkedTablesLinkedProperly = bAreLinkedProperly

        Catch ex As Exception
            ' On failure the caller receives the wrapped exception, not False.
            bAreLinkedProperly = False
            Throw New Exception(ex.Message, ex)
        Finally
            ' cnADO is created at its declaration, so State can be read even when Open failed.
            If (cnADO.State And CInt(ADODB.ObjectStateEnum.adStateOpen)) <> 0 Then
                cnADO.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Prefixes ex.Message with either sMessage or a generic notice, joins the stack traces of the
    ''' whole chain, and hands both to the string overload. If ex is Nothing, reading ex.Message
    ''' throws and the fallback box in the Catch is shown.
    ''' </summary>
    Public Sub ReportError(ByVal ex As Exception, Optional ByVal sMessage As String = Nothing)
        Try
            Dim oCurExForJoin As Exception
            Dim oCurExForReporting As Exception
            Dim arrExceptions As ArrayList
            Dim sTrace As String
            Dim sbTrace As StringBuilder
            Dim sExMessage As String
            Dim nCntr As Int32

            'Purpose - Generates a user-friendly message with most of the error info and displays to user.
            '          Exposes details of all of the inner exceptions (if any).
            If sMessage Is Nothing Then
                sExMessage = "An unexpected error has occurred. If this problem persists, please contact PrireRel. Details of error are below:" & vbNewLine _
                    & ex.Message
            Else
                sExMessage = sMessage & vbNewLine & ex.Message
            End If

            sbTrace = New StringBuilder

            'Build a list of exceptions (from the entry (most outer) to the inner-most exception):
            arrExceptions = New ArrayList

            oCurExForJoin = ex

            'Add entire exception chain to an array of exceptions (for later retrieval and joining):
            Do Until oCurExForJoin Is Nothing
                arrExceptions.Add(oCurExForJoin)
                oCurExForJoin = oCurExForJoin.InnerException
            Loop

            If arrExceptions.Count > 0 Then


                'Build a string representing the sequence of stack traces, with the innermost - first:
                For nCntr = arrExceptions.Count - 1 To 0 Step -1
                    oCurExForJoin = arrExceptions(nCntr)
                    sbTrace.Append(oCurExForJoin.StackTrace)

                    'Add the delimiter between the stack traces so reader can distinguish:
                    sbTrace.Append(vbNewLine.ToString)

                    If nCntr > 0 Then
                        sbTrace.Append("--- END OF INNER EXCEPTION ---")
                        sbTrace.Append(vbNewLine)
                    End If
                Next
            End If

            ' capture it in a string and discard the string builder object
            sTrace = sbTrace.ToString
            arrExceptions.Clear()
            arrExceptions = Nothing

            ReportError(sExMessage, sTrace)

        Catch ex3 As Exception
            ' A failure while formatting falls back to a plain box showing the secondary
            ' exception's text.
            MsgBox("Could not report error!" & vbNewLine & ex3.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the message, a blank line and the stack trace in a single exclamation box, with sTitle
    ''' as the optional caption.
    ''' </summary>
    Public Sub ReportError(ByVal sMessage As String, ByVal sStackTrace As String, Optional ByVal sTitle As String = Nothing)
        Try
            'Purpose - Generates a user-friendly message with most of the error info and displays to user.
            MsgBox(sMessage & vbNewLine & vbNewLine & sStackTrace, MsgBoxStyle.Exclamation, sTitle)
        Catch ex As Exception
            MsgBox("Could not report error! (ReportError Exception)")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the folder of the running assembly without a trailing separator, by cutting the path
    ''' at its last separator. Example: C:\App\tool.exe gives C:\App.
    ''' </summary>
    Public Function GetAppPath() As String
        Dim sPath As String
        Dim nPos As Int32
        sPath = System.Reflection.Assembly.GetExecutingAssembly.Location()
        nPos = InStrRev(sPath, IO.Path.DirectorySeparatorChar)
        sPath = Left(sPath, nPos - 1)
        GetAppPath = sPath
    End Function

    Sub Main()
        Dim oArgs() As String
        Dim sParameter As String
        Dim i As Int32
        Dim sInstallationDirectory As String
        Dim sSBEMVersion As String
        Dim sCarbonCheckerVersion As String
        Dim bWithSetup As Boolean
        Dim bInstallationDirectoryExists As Boolean
        Dim sInstallationDirectoryAfterInstallation As String
        Dim bFromSBEMUpdate As Boolean
        Dim sSubKey As String
        Dim sSubKey_Options As String
        Dim arrVersion As String()
        Dim sSBEMVersionTemp As String
        Dim sDirectoryNameFromSBEM As String
        Dim sExecDirectory As String
        Dim sNewParentDirectory As String

        ' Element 0 of GetCommandLineArgs is the program path, so switches are read from index 1.
        oArgs = System.Environment.GetCommandLineArgs
        sCarbonCheckerVersion = g_Carbon_Checker_Version
        sSBEMVersionTemp = g_SBEM_VERION
        bFromSBEMUpdate = False
        bInstallationDirectoryExists = False
        sInstallationDirectoryAfterInstallation = ""
        bWithSetup = False

        If Not oArgs Is Nothing Then
            If oArgs.Length > 1 Then
                For i = 1 To oArgs.Length - 1
                    ' Switches are matched on a trimmed, upper-cased copy, so case does not
                    ' matter; each value follows its switch with no separator.
                    sParameter = Trim(UCase(oArgs(i)))

                    If sParameter = "-SETUP" Then
                        bWithSetup = True
                    End If
                    ' The strict > ignores a bare "-VERSION". Only the first two dot-separated
                    ' parts are kept, taken from the upper-cased copy: -version2.3.4 gives 2.3.
                    ' "-SBEMVERSION" does not begin with "-VERSION", so the two switches never
                    ' match each other.
                    If Len(sParameter) > Len("-VERSION") Then
                        If Left(sParameter, Len("-VERSION")) = "-VERSION" Then
                            sCarbonCheckerVersion = Mid(sParameter, Len("-VERSION") + 1)
                            arrVersion = Split(sCarbonCheckerVersion, ".")
                            If Not arrVersion Is Nothing Then
                                If arrVersion.Length >= 2 Then
                                    sCarbonCheckerVersion = arrVersion(0) & "." & arrVersion(1)
                                End If
                            End If
                        End If
                    End If
                    If Len(sParameter) > Len("-SBEMVERSION") Then
                        If Left(sParameter, Len("-SBEMVERSION")) = "-SBEMVERSION" Then
                            ' The -SBEMVERSION and -INSTALLDIR values are cut from the original
                            ' trimmed argument, so their case is kept.
                            sSBEMVersionTemp = Mid(Trim(oArgs(i)), Len("-SBEMVERSION") + 1)
                        End If
                    End If
                    If Len(sParameter) > Len("-INSTALLDIR") Then
                        If Left(sParameter, Len("-INSTALLDIR")) = "-INSTALLDIR" Then
                            sInstallationDirectoryAfterInstallation = Mid(Trim(oArgs(i)), Len("-INSTALLDIR") + 1)
                            ' The given directory is used only if it exists; otherwise the
                            ' registry value is read instead.
                            If System.IO.Directory.Exists(sInstallationDirectoryAfterInstallation) Then
                                bInstallationDirectoryExists = True
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' Outside setup the form always receives the compiled-in version; the setup branch
        ' replaces this value below.
        sSBEMVersion = g_SBEM_VERION

        If bWithSetup = True Then
            ' Swaps the compiled-in version inside the key paths for the parsed one; without
            ' -VERSION the keys stay unchanged.
            sSubKey = Replace(g_SubKey, g_Carbon_Checker_Version, sCarbonCheckerVersion, 1, -1)
            sSubKey_Options = Replace(g_SubKey_Options, g_Carbon_Checker_Version, sCarbonCheckerVersion, 1, -1)

            If bInstallationDirectoryExists = False Then
                sInstallationDirectory = GetInstallationDirectory(sSubKey)
            Else
                sInstallationDirectory = sInstallationDirectoryAfterInstallation
            End If

            ' A folder installDir\iSBEM_v<version> for the switch-or-default version marks an
            ' update; without that folder the registry's SBEMVersion is used.
            If sSBEMVersionTemp <> "" Then
                If System.IO.Directory.Exists(sInstallationDirectory & "\" & "iSBEM_v" & sSBEMVersionTemp) = True Then
                    bFromSBEMUpdate = True
                End If
            End If

            If bFromSBEMUpdate = True Then
                sSBEMVersion = sSBEMVersionTemp
            Else
                sSBEMVersion = GetSBEMVersion(sSubKey)
            End If

            ' Example: installation D:\X and version V give database D:\X\iSBEM_vV\iSBEM_vV.mdb,
            ' relinked to files in D:\X\iSBEM_vV\iNCT.
            sDirectoryNameFromSBEM = "iSBEM_v" & sSBEMVersion
            sExecDirectory = sInstallationDirectory & "\" & sDirectoryNameFromSBEM
            sNewParentDirectory = sDirectoryNameFromSBEM

            Try
                ' Errors are discarded here, and End in Finally terminates the process whether or
                ' not the refresh succeeded, so nothing is reported.
                RefreshSBEMLinkedTables(sExecDirectory & "\" & sNewParentDirectory & ".mdb", sExecDirectory & "\" & "iNCT")
            Catch ex As Exception
            Finally
                End
            End Try
        Else
            ' The path without -SETUP shows the form and then ends the process with End.
            Dim oForm As New frmMain
            oForm.Display(sSBEMVersion, sCarbonCheckerVersion)
            End
        End If


        End
    End Sub


End Module
