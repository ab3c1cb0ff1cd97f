' Thin helpers over Microsoft.Win32.RegistryKey that read, write and delete under a root key
' chosen by the caller, such as Registry.LocalMachine; each subkey they open is closed in a
' Finally block.
Option Explicit On
Option Strict On

Imports Microsoft.Win32

Module basRegistry

    ''' <summary>
    ''' Wraps the object overload below, converts the value with ToString, and falls back to
    ''' sDefault when the subkey or value is missing.
    ''' </summary>
    Public Function GetRegistryValue( _
                        ByRef oKey As Microsoft.Win32.RegistryKey, _
                        ByVal sSubKey As String, _
                        ByVal sValueName As String, _
                        ByVal sDefault As String) As String

        Dim oValue As Object
        Dim sValue As String

        oValue = GetRegistryValue(oKey, sSubKey, sValueName)
        If oValue IsNot Nothing Then
            sValue = oValue.ToString
        Else
            sValue = sDefault
        End If

        GetRegistryValue = sValue

    End Function

    ''' <summary>
    ''' Opens the subkey read-only and returns Nothing when it does not exist; exceptions from
    ''' opening propagate after cleanup.
    ''' </summary>
    Public Function GetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, ByVal sSubKey As String, ByVal sValueName As String) As Object

        Dim oSubKey As Microsoft.Win32.RegistryKey = Nothing

        Try

            oSubKey = oKey.OpenSubKey(sSubKey, False)

            If Not (oSubKey Is Nothing) Then
                GetRegistryValue = oSubKey.GetValue(sValueName)
            Else
                GetRegistryValue = Nothing
            End If
        Finally
            If Not (oSubKey Is Nothing) Then
                oSubKey.Close()
            End If
        End Try

    End Function

    Public Sub SetRegistryValue(ByRef oKey As RegistryKey, _
                                ByVal sSubKey As String, _
                                ByVal sValueName As String, _
                                ByVal sValueSetting As String)

        Dim oSubKey As RegistryKey = Nothing

        Try

            ' CreateSubKey opens the key for writing or creates it, so the value can be set even
            ' on a new key; the setting is passed as a String.
            oSubKey = oKey.CreateSubKey(sSubKey)

            If Not (oSubKey Is Nothing) Then
                oSubKey.SetValue(sValueName, sValueSetting)
            Else
                Throw New System.Exception("Could not create or open Registry Key " & sValueName)
            End If

        Finally
            If Not oSubKey Is Nothing Then
                oSubKey.Close()
            End If
        End Try

    End Sub

    Public Sub DeleteSubKeyTree(ByVal oKey As RegistryKey, ByVal sSubKey As String)

        oKey.DeleteSubKeyTree(sSubKey)

    End Sub

End Module
