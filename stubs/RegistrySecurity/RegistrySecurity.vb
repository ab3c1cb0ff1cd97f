' Stand-in for the in-house RegistrySecurity helper assembly, which granted the Windows group
' "Everyone" full control on a registry key, a folder or a file through ACLs. Linux has no ACLs
' here, so the same grant is done with permission bits: read and write (and, for folders, enter)
' for owner, group and others. Mono keeps the registry in folders (one per key), so a key's
' rights are the rights on its folder.
Namespace RegistrySecurity

    Friend Module UnixRights

        Private Const READ_WRITE_ALL As FileAccessPermissions =
            FileAccessPermissions.UserRead Or FileAccessPermissions.UserWrite Or
            FileAccessPermissions.GroupRead Or FileAccessPermissions.GroupWrite Or
            FileAccessPermissions.OtherRead Or FileAccessPermissions.OtherWrite

        Private Const EXECUTE_ALL As FileAccessPermissions =
            FileAccessPermissions.UserExecute Or FileAccessPermissions.GroupExecute Or FileAccessPermissions.OtherExecute

        Public Sub GrantEveryone(ByVal sPath As String, ByVal bIsDirectory As Boolean)
            Dim oEntry As UnixFileSystemInfo
            If bIsDirectory Then
                oEntry = New UnixDirectoryInfo(sPath)
            Else
                oEntry = New UnixFileInfo(sPath)
            End If
            If Not oEntry.Exists Then
                Throw New IO.FileNotFoundException("Not found: " & sPath, sPath)
            End If
            oEntry.FileAccessPermissions = oEntry.FileAccessPermissions Or READ_WRITE_ALL Or
                If(bIsDirectory, EXECUTE_ALL, CType(0, FileAccessPermissions))
        End Sub

    End Module

    ''' <summary>Rights for everyone on a key under HKEY_LOCAL_MACHINE.</summary>
    Public Class RegistrySecurity

        Public Shared Sub AddRightsForEveryOneRegistryKey(ByVal sSubKey As String)
            ' Mono stores HKEY_LOCAL_MACHINE under MONO_REGISTRY_PATH (default /etc/mono/registry),
            ' one lower-case folder per key.
            Dim sStore As String = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
            If String.IsNullOrEmpty(sStore) Then sStore = "/etc/mono/registry"
            Dim sFolder As String = IO.Path.Combine(sStore, "LocalMachine",
                sSubKey.Trim("\"c).Replace("\"c, "/"c).ToLowerInvariant())
            GrantEveryone(sFolder, True)
        End Sub

    End Class

    ''' <summary>Rights for everyone on a folder.</summary>
    Public Class DirectorySecurity

        Public Shared Sub AddRightsForEveryOneDirectory(ByVal sPath As String)
            GrantEveryone(sPath, True)
        End Sub

    End Class

    ''' <summary>Rights for everyone on a file.</summary>
    Public Class FileSecurity

        Public Shared Sub AddRightsForEveryOneFile(ByVal sPath As String)
            GrantEveryone(sPath, False)
        End Sub

    End Class

End Namespace
