' Keeps a list of file paths in a clsSpecialStack sized by basConst.MAXIMUM_NUMBER_OF_RECENT_FILES
' and saves it under a per-user registry key as a NumberOfFiles count plus values RecentFile1 to
' RecentFileN. Construction first copies that key from the machine-wide hive to the current user's
' hive when the user has no count, and then loads the list. Callers add or remove paths as files
' are used and call StoreInRegistry to save. Registry failures, apart from an unreadable count,
' are passed to ReportError rather than thrown.
Option Explicit On
Option Strict On

Imports System.Security.Permissions
Imports Microsoft.Win32

Public Class clsRecentFileList
    Private m_RecentFileList As clsSpecialStack

    ''' <summary>
    ''' Adding a path that is already listed moves it to the top instead of adding a second copy.
    ''' </summary>
    Public Sub AddFile(ByVal sFileNameAndPath As String)
        If m_RecentFileList.Contains(sFileNameAndPath) Then
            m_RecentFileList.FloatToTop(sFileNameAndPath)
        Else
            m_RecentFileList.Push(sFileNameAndPath)
        End If
    End Sub


    ''' <summary>
    ''' A path that is not in the list is ignored without raising an error.
    ''' </summary>
    Public Sub RemoveFile(ByVal sFileNameAndPath As String)
        If m_RecentFileList.Contains(sFileNameAndPath) Then
            m_RecentFileList.Remove(sFileNameAndPath)
        End If
    End Sub


    Public ReadOnly Property Count() As Integer
        Get
            Return m_RecentFileList.Count
        End Get
    End Property


    ''' <summary>
    ''' iIndex is zero-based into the stack; StoreInRegistry saves index 0 as RecentFile1.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iIndex As Integer) As String
        Get
            Return CType(m_RecentFileList(iIndex), String)
        End Get
    End Property


    Public Sub StoreInRegistry()
        Dim iIndex, iNumberOfFiles As Integer
        Dim oRegKey As Microsoft.Win32.RegistryKey

        Try
            iIndex = 1
            Try
                ' Deleting the whole subkey first stops RecentFile values from an earlier, longer
                ' list from staying beside the new, smaller NumberOfFiles.
                DeleteSubKeyTree(Registry.CurrentUser, _
                            "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList")
            Catch ex As ArgumentException
                'Do nothing - the key probably doesn't exist
            End Try

            iNumberOfFiles = m_RecentFileList.Count

            oRegKey = Registry.CurrentUser
            SetRegistryValue(oRegKey, _
                             "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                             "NumberOfFiles", _
                             CType(iNumberOfFiles, String))

            ' Value names are one-based while the stack is zero-based. With three files, items 0,
            ' 1 and 2 are stored as RecentFile1, RecentFile2 and RecentFile3.
            For iIndex = 1 To iNumberOfFiles
                oRegKey = Registry.CurrentUser
                SetRegistryValue(oRegKey, _
                                 "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                 "RecentFile" _
                                    & CType(iIndex, String), _
                                 CType(m_RecentFileList(iIndex - 1), String))
            Next iIndex

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Public Sub ReadFromRegistry()
        Dim iIndex, iNumberOfFiles As Integer
        Dim sFileNameAndPath As String
        Dim oRegKey As Microsoft.Win32.RegistryKey

        Try
            sFileNameAndPath = ""
            Try
                oRegKey = Registry.CurrentUser
                ' If the count cannot be read, nothing is loaded and the method returns without
                ' reporting. If GetRegistryValue yields Nothing, CType turns it into 0 and the
                ' loop below does not run.
                iNumberOfFiles = CType(GetRegistryValue(oRegKey, _
                                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                         "NumberOfFiles"), Integer)
            Catch ex As Exception
                'Do nothing - number of files won't be set
                Exit Sub
            End Try

            ' Entries are pushed in order from RecentFile1 to RecentFileN. Missing or empty values
            ' are skipped, so fewer items than NumberOfFiles may be loaded.
            For iIndex = 1 To iNumberOfFiles
                oRegKey = Registry.CurrentUser
                sFileNameAndPath = CType(GetRegistryValue(oRegKey, _
                                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                         "RecentFile" _
                                            & CType(iIndex, String)), String)

                If Not sFileNameAndPath Is Nothing Then
                    If sFileNameAndPath <> "" Then
                        m_RecentFileList.Push(sFileNameAndPath)
                    End If
                End If
            Next iIndex

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Copies only when the current user has no NumberOfFiles value, so an existing per-user list
    ''' is never overwritten. It is Shared, so it needs no instance.
    ''' </summary>
    Public Shared Sub TransferInRegistryFromLocalMachineToLocalUserIfNeeded()
        Dim iIndex, iNumberOfFiles As Integer
        Dim sFileNameAndPath As String
        Dim oRegKey As Microsoft.Win32.RegistryKey
        Dim bExists As Boolean
        Dim oValue As Object

        Try
            sFileNameAndPath = ""
            bExists = True

            Try
                oRegKey = Registry.CurrentUser
                oValue = GetRegistryValue(oRegKey, _
                                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                         "NumberOfFiles")
                If Not oValue Is Nothing Then
                    iNumberOfFiles = CType(oValue, Integer)
                Else
                    bExists = False
                End If
            Catch ex As Exception
                'Do nothing - number of files won't be set so we should get from the machine
                bExists = False
            End Try

            If bExists Then
                'Don't do anything because the registry setting already exists in this user's registry
                Exit Sub
            End If

            ' If the machine-wide count cannot be read, there is nothing to copy and the user's
            ' hive is left unchanged.
            Try
                oRegKey = Registry.LocalMachine
                iNumberOfFiles = CType(GetRegistryValue(oRegKey, _
                                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                         "NumberOfFiles"), Integer)
            Catch ex As Exception
                'Do nothing - number of files won't be set
                Exit Sub
            End Try

            'Write the number of recent files to this user's registry
            oRegKey = Registry.CurrentUser
            SetRegistryValue(oRegKey, _
                                 "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                 "NumberOfFiles", _
                                 CType(iNumberOfFiles, String))

            ' Each value is copied as it was read, including a missing one passed on as Nothing.
            ' Empty paths are filtered only later, when ReadFromRegistry loads them.
            For iIndex = 1 To iNumberOfFiles
                oRegKey = Registry.LocalMachine
                sFileNameAndPath = CType(GetRegistryValue(oRegKey, _
                                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                         "RecentFile" _
                                            & CType(iIndex, String)), String)

                'Write the value to this user's registry
                oRegKey = Registry.CurrentUser
                SetRegistryValue(oRegKey, _
                                 "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList", _
                                 "RecentFile" _
                                    & CType(iIndex, String), _
                                 sFileNameAndPath)
            Next iIndex

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Public Sub New()
        ' The stack must exist before ReadFromRegistry pushes into it. The transfer must run
        ' before the read so that a user with only machine-wide settings still gets a list.
        m_RecentFileList = New clsSpecialStack(basConst.MAXIMUM_NUMBER_OF_RECENT_FILES)
        TransferInRegistryFromLocalMachineToLocalUserIfNeeded()
        ReadFromRegistry()
    End Sub


    ''' <summary>
    ''' Hands the work to clsSpecialStack.PopulateCombo. Because oCombo is ByRef, the callee could
    ''' also replace the caller's ComboBox reference.
    ''' </summary>
    Public Sub PopulateRecentFileCombo(ByRef oCombo As ComboBox)
        m_RecentFileList.PopulateCombo(oCombo)
    End Sub
End Class
