Imports Microsoft.Win32

Module basRegistry

  'Purpose: Retrieves a Registry value from the hive.  If it does not exist,
  '         it uses the default value specified by the calling process.
  '-------   ------------------------------------------------------------------------
  'Inputs:    hive - A Registry hive opened by the caller.
  '           sSubKEY - A SubKey of the hive
  '           sValueName - The value under the subkey
  '           default - The default value if the value does not exist
  'Outputs:   A string Registry value or the specified default value if the
  '           value does not exist
  '-------   ------------------------------------------------------------------------
    Public Function GetRegistryValue(ByRef oKey As RegistryKey, _
                                      ByVal sSubKey As String, _
                                      ByVal sValueName As String, _
                                      ByVal sDefault As String) As String

        ' Any value type is turned into text with ToString, so a DWORD becomes decimal text and a
        ' multi-string becomes "System.String[]".
        Dim value As Object = GetRegistryValue(oKey, sSubKey, sValueName)
        'return the value
        If Not value Is Nothing Then
            GetRegistryValue = value.ToString()
        Else
            GetRegistryValue = sDefault
        End If
    End Function


  'Purpose: Retrieves a Registry value from the hive.
  '-------   ------------------------------------------------------------------------
  'Inputs:    hive - A Registry hive opened by the caller.
  '           sSubKEY - A SubKey of the hive
  '           sValueName - The value under the subkey
  'Outputs:   An object from the registry specified the key or not initialized
  '           if the value does not exist
  '-------   ------------------------------------------------------------------------
    Public Function GetRegistryValue(ByRef oKey As RegistryKey, _
                                        ByVal sSubKey As String, _
                                        ByVal sValueName As String) As Object

        Dim oSubKey As RegistryKey = Nothing

        Try
            ' The key is opened read-only, so no write access to the hive is needed. A missing
            ' subkey yields Nothing rather than an error.
            oSubKey = oKey.OpenSubKey(sSubKey, False)

            If Not oSubKey Is Nothing Then
                GetRegistryValue = oSubKey.GetValue(sValueName)
            Else
                GetRegistryValue = Nothing
            End If
        Finally
            ' The handle is closed even if GetValue throws.
            If Not oSubKey Is Nothing Then
                oSubKey.Close()
            End If
        End Try

    End Function


  'Purpose: Sets a Registry value in the hive.  If the subkey does not exist, it
  '         simply creates it, if the value does not exist, it creates it.
  '-------   ------------------------------------------------------------------------
  'Inputs:    hive - A Registry hive opened by the caller.
  '           sSubKEY - A SubKey of the hive
  '           sValueName - The value under the subkey
  'Outputs:   N/A
  '-------   ------------------------------------------------------------------------
    Public Sub SetRegistryValue(ByRef oKey As RegistryKey, _
                                    ByVal sSubKey As String, _
                                    ByVal sValueName As String, _
                                    ByVal sValueSetting As String)

        Dim oSubKey As RegistryKey = Nothing

        Try
            ' CreateSubKey opens an existing key or creates it, and needs write access to the
            ' hive.
            oSubKey = oKey.CreateSubKey(sSubKey) ' If key does not exist, it creates it

            If Not oSubKey Is Nothing Then
                ' Passing a String stores the value as REG_SZ.
                oSubKey.SetValue(sValueName, sValueSetting)
            Else
                Throw New Exception("Could not create or open Registry Key " & sValueName)
            End If

        Finally
            If Not oSubKey Is Nothing Then
                oSubKey.Close()
            End If
        End Try

    End Sub

    Public Sub DeleteSubKeyTree(ByVal oKey As RegistryKey, ByVal sSubKey As String)
        ' The one-argument DeleteSubKeyTree throws ArgumentException when the subkey does not
        ' exist.
        oKey.DeleteSubKeyTree(sSubKey)
    End Sub

End Module
