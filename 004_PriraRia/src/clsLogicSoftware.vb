''' <summary>
''' The program's wrapper around the pay-per-click web service (uk.co.prirerel.secure.PrireRel_Interface).
''' Every call reports through its ByRef flag whether the service was reached and answered; the
''' returned value means something only when the flag is True. The proxy settings of
''' Tools|Local Area Network (LAN) Settings are applied to each call, and the service address is
''' the Options value PayPerClick_WebService_Url when it is set, else the address coded in the proxy.
''' </summary>
Public Class clsLogicSoftware

    Private Const SETTING_WEBSERVICE_URL As String = "PayPerClick_WebService_Url"

    Public Function Check_Assessor_Credits(ByVal pAssessor_Number As String, _
            ByVal pCC_Validation_Code As String, _
            ByRef pOutSuccess As Boolean) As Integer
        Dim retVal As Integer = 0
        pOutSuccess = False
        Try
            Using ws As uk.co.prirerel.secure.PrireRel_Interface = CreateWebService()
                retVal = ws.Check_Assessor_Credits(pAssessor_Number, pCC_Validation_Code)
            End Using
            pOutSuccess = True
        Catch ex As Exception
            retVal = 0
        End Try
        Return retVal
    End Function

    Public Function Check_Account_Active(ByVal pAssessor_Number As String, _
            ByVal pCC_Validation_Code As String, _
            ByRef pOutSuccess As Boolean) As Boolean
        Dim retVal As Boolean = False
        pOutSuccess = False
        Try
            Using ws As uk.co.prirerel.secure.PrireRel_Interface = CreateWebService()
                retVal = ws.Check_Account_Active(pAssessor_Number, pCC_Validation_Code)
            End Using
            pOutSuccess = True
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function

    Public Function Check_Charged_per_calculation(ByVal pAssessor_Number As String, _
            ByVal pCC_Validation_Code As String, _
            ByRef pOutSuccess As Boolean) As Boolean
        Dim retVal As Boolean = False
        pOutSuccess = False
        Try
            Using ws As uk.co.prirerel.secure.PrireRel_Interface = CreateWebService()
                retVal = ws.Check_Charged_per_calculation(pAssessor_Number, pCC_Validation_Code)
            End Using
            pOutSuccess = True
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function

    Public Function Decrement_Assessor_Credit(ByVal pAssessor_Number As String, _
            ByVal pCC_Validation_Code As String, _
            ByVal pEPC_Timestamp As Date, _
            ByVal pProjectName As String, _
            ByVal pBuildingType As String, _
            ByVal pFloorarea As Single, _
            ByVal pTypeOfAnalysis As String, _
            ByVal pProduct As String, _
            ByRef pOutSuccess As Boolean) As Boolean
        Dim retVal As Boolean = False
        pOutSuccess = False
        Try
            Using ws As uk.co.prirerel.secure.PrireRel_Interface = CreateWebService()
                retVal = ws.Decrement_Assessor_Credit(pAssessor_Number, pCC_Validation_Code, pEPC_Timestamp, _
                            pProjectName, pBuildingType, pFloorarea, pTypeOfAnalysis, pProduct)
            End Using
            pOutSuccess = True
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function

    Public Function Check_CreditUsage_Successful(ByVal pAssessor_Number As String, _
            ByVal pCC_Validation_Code As String, _
            ByVal pEPC_Timestamp As Date, _
            ByRef pOutSuccess As Boolean) As Boolean
        Dim retVal As Boolean = False
        pOutSuccess = False
        Try
            Using ws As uk.co.prirerel.secure.PrireRel_Interface = CreateWebService()
                retVal = ws.Check_CreditUsage_Successful(pAssessor_Number, pCC_Validation_Code, pEPC_Timestamp)
            End Using
            pOutSuccess = True
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' A proxy instance with the service address and the LAN proxy settings applied.
    ''' </summary>
    Private Function CreateWebService() As uk.co.prirerel.secure.PrireRel_Interface
        Dim ws As New uk.co.prirerel.secure.PrireRel_Interface()
        Dim sUrl As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, g_SubKey_Options, SETTING_WEBSERVICE_URL, "")

        If Trim(sUrl) <> "" Then
            ws.Url = Trim(sUrl)
        End If

        If clsSettings.HTTP_PROXY_UseHttpProxy Then
            Dim myProxy As New System.Net.WebProxy(Trim(clsSettings.HTTP_PROXY_Address), CInt(Val(clsSettings.HTTP_PROXY_Port)))
            If clsSettings.HTTP_PROXY_PasswordRequired Then
                myProxy.Credentials = New System.Net.NetworkCredential(clsSettings.HTTP_PROXY_UserName, clsSettings.HTTP_PROXY_Password)
            End If
            ws.Proxy = myProxy
        End If

        Return ws
    End Function

End Class
