Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' The licence keys applied on this machine. ApplySerial rewrites the stored licence status
''' before a second apply only for a key that was never applied, so the history outlives the
''' program: it is kept in the registry beside the current key.
''' </summary>
Public Class clsLicenseKeyHistory

    Private Const LICENSE_KEY_HISTORY_REGISTRY_VALUE_NAME As String = "LicenseKeyHistory"
    Private Const LICENSE_KEY_HISTORY_SEPARATOR As Char = ";"c

    Private m_LicenseKeys As New ArrayList

    Public Sub New()
        Dim sHistory As String
        sHistory = basRegistry.GetRegistryValue(Registry.LocalMachine, g_SubKey_Options, LICENSE_KEY_HISTORY_REGISTRY_VALUE_NAME, "")
        For Each sKey As String In sHistory.Split(LICENSE_KEY_HISTORY_SEPARATOR)
            If sKey <> "" Then
                m_LicenseKeys.Add(sKey)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the key once and stores the history at once.
    ''' </summary>
    Public Sub LicenseKeyAdd(ByVal pLicenseKey As String)
        If pLicenseKey Is Nothing OrElse pLicenseKey = "" Then Exit Sub
        If IsLicenseKeyPresentInHistory(pLicenseKey) Then Exit Sub

        m_LicenseKeys.Add(pLicenseKey)
        basRegistry.SetRegistryValue(Registry.LocalMachine, g_SubKey_Options, LICENSE_KEY_HISTORY_REGISTRY_VALUE_NAME, _
                                     String.Join(LICENSE_KEY_HISTORY_SEPARATOR, CType(m_LicenseKeys.ToArray(GetType(String)), String())))
    End Sub

    Public Function IsLicenseKeyPresentInHistory(ByVal pLicenseKey As String) As Boolean
        Return m_LicenseKeys.Contains(pLicenseKey)
    End Function

End Class
