Option Explicit On

Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic

Module basRegistry

    ' -----------------------------------------------------------------------------------------------
    ' Function GetRegistryValue(oKey, sSubKey, sValueName, sDefault)
    '
    ' Description:
    '   retuns the settings of a registry key as string
    '
    ' Parameters:
    '   oKey            registry key or hive - e.g. HKEY_LOCAL_MACHINE, HKEY_CURRENT_USER
    '   sSubKey         name of registry subkey
    '   sValueName      value name
    '   sDefault        default setting, if the registry setting is not found
    '
    ' -----------------------------------------------------------------------------------------------
    Public Function GetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, _
            ByVal sSubKey As String, _
            ByVal sValueName As String, _
            ByVal sDefault As String) As String
        Dim vKeySetting As Object
        ' sDefault is returned only when the subkey or the value name is missing. An existing but
        ' empty value returns an empty string.
        vKeySetting = GetRegistryValue(oKey, sSubKey, sValueName)
        If Not vKeySetting Is Nothing Then
            ' Multi-string and binary values are arrays, which do not override ToString, so they
            ' come back as their type name.
            GetRegistryValue = vKeySetting.ToString
        Else
            GetRegistryValue = sDefault
        End If
    End Function

    ' -----------------------------------------------------------------------------------------------
    ' Function GetRegistryValue(oKey, sSubKey, sValueName) as object
    '
    ' Description:
    '   reads value of Registry key from any hive
    '
    ' Parameters:
    '   oKey            registry key or hive - e.g. HKEY_LOCAL_MACHINE, HKEY_CURRENT_USER
    '   sSubKey         name of registry subkey
    '   sValueName      value name
    ' -----------------------------------------------------------------------------------------------
    Public Function GetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, _
            ByVal sSubKey As String, _
            ByVal sValueName As String) As Object
        Dim oReadKey As Microsoft.Win32.RegistryKey
        oReadKey = Nothing
        Try
            ' Opened read-only, so reading needs no write access to the key. If oKey is Nothing, a
            ' NullReferenceException propagates.
            oReadKey = oKey.OpenSubKey(sSubKey, False)
            If Not oReadKey Is Nothing Then
                ' GetValue returns Nothing when the value name is absent.
                GetRegistryValue = oReadKey.GetValue(sValueName)
            Else
                GetRegistryValue = Nothing
            End If
        Finally
            ' Closed in Finally so the handle is released even when GetValue throws. With no
            ' Catch, the exception still reaches the caller.
            If Not oReadKey Is Nothing Then
                oReadKey.Close()
            End If
        End Try
    End Function

    ' -----------------------------------------------------------------------------------------------
    ' Sub SetRegistryValue(oKey, sSubKey, sValueName, sValueSetting)
    '
    ' Description:
    '   writes value to a Registry key in any hive
    '
    ' Parameters:
    '   oKey            Registry key or Hive - e.g. HKEY_LOCAL_MACHINE, HKEY_CURRENT_USER
    '   sSubKey         name of Registry subkey
    '   sValueName      value name
    '   sValueSetting   value to store for name
    '
    ' -----------------------------------------------------------------------------------------------
    Public Sub SetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, _
            ByVal sSubKey As String, _
            ByVal sValueName As String, _
            ByVal sValueSetting As String)
        Dim oWriteKey As Microsoft.Win32.RegistryKey
        oWriteKey = Nothing
        Try
            ' CreateSubKey opens the subkey for writing, or creates it together with any missing
            ' parent keys.
            oWriteKey = oKey.CreateSubKey(sSubKey)
            If Not oWriteKey Is Nothing Then
                ' A String argument is stored as a string value and replaces any existing value of
                ' that name.
                oWriteKey.SetValue(sValueName, sValueSetting)
            Else
                Throw New Exception("Could not create or open Registry Key " & sValueName)
            End If
        Finally
            If Not oWriteKey Is Nothing Then
                oWriteKey.Close()
            End If
        End Try
    End Sub

    ' -----------------------------------------------------------------------------------------------
    ' Sub DeleteSubKeyTree(oKey, sSubKey)
    '
    ' Description:
    '   deletes Registry subkey tree from Object or key in Registry
    '
    ' Parameters:
    '   sSubKey         name of Registry subkey
    '
    ' -----------------------------------------------------------------------------------------------
    Public Sub DeleteSubKeyTree(ByVal oKey As Microsoft.Win32.RegistryKey, _
            ByVal sSubKey As String)
        ' Removes the subkey with all child keys and values. This single-argument overload throws
        ' ArgumentException when the subkey does not exist, and oKey must be open for writing.
        oKey.DeleteSubKeyTree(sSubKey)
    End Sub

End Module
