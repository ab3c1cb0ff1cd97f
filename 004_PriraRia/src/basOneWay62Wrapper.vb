' Checks and applies license serials through the AxOneWay control, using the application ID from
' GetApplicationID for every record read or written. GetSerialInfo asks the control to check a
' serial, then decodes sCustomInfo into a start date and a license type, builds the expiry date
' and rejects serials outside that window or with an unknown type. ApplySerial first reads the
' current status with AppStatusDaysLeft, then validates with GetSerialInfo, and only then asks the
' control to apply the serial, retrying once after writing the status back. The Is… functions turn
' a TxAppStatus into yes/no answers for callers.
Option Strict On
Option Explicit On
Module basOneWay62Wrapper

    'CC_ONEWAY
    Public Const FORMAT_DATE_SHORT_TEXT_LOG As String = "dd/MM/yyyy"  'note: the format date short string will depend on the Locale setting - e.g. in India it is dd/mm/yyyy.
    ''' <summary>
    ''' The members 0 to 3 are the values the last decimal digit of sCustomInfo can take for an
    ''' accepted serial; NOT_SPECIFIED marks a digit that is not one of them.
    ''' </summary>
    Public Enum eLicenseType
        NOT_SPECIFIED = -1
        FullyLicensedVersion = 0
        TrialVersion = 1
        AcademicVersion = 2
        FullyLicensedVersionForLodgementStartsWithCC132 = 3 '31.12.2014
    End Enum

    Public Enum eGetSerialReturnCode
        Serial_Generated = 0
        No_AppID = -1
        Invalid_ExpireDate = -2
        Expire_date_required = -3
        Expire_date_is_before_current_date = -4
        Too_Big_Start_Date_Invalid_sCustomInfo_must_be_in_the_range_0_65535 = -5
        Invalid_sMaxComputers_must_be_in_the_range_0_31 = -6
    End Enum

    ''' <summary>
    ''' Any value outside the enum falls through the Select and gives an empty string.
    ''' </summary>
    Public Function GetSerialReturnCodeText(ByVal pReturnCode As eGetSerialReturnCode) As String 'CC_ONEWAY
        Dim lRetVal As String = ""
        Select Case pReturnCode
            Case eGetSerialReturnCode.Serial_Generated
                lRetVal = "Serial generated successfully"
            Case eGetSerialReturnCode.No_AppID
                lRetVal = "ERROR: No Application ID"
            Case eGetSerialReturnCode.Invalid_ExpireDate
                lRetVal = "ERROR: Invalid ExpireDate - Maximum is 31.12.2035."
            Case eGetSerialReturnCode.Expire_date_required
                lRetVal = "ERROR: Expire date required"
            Case eGetSerialReturnCode.Expire_date_is_before_current_date
                lRetVal = "ERROR: Expire date is before current date"
            Case eGetSerialReturnCode.Too_Big_Start_Date_Invalid_sCustomInfo_must_be_in_the_range_0_65535
                ' The limit in the text is START_DATE_ENCODING_BEGIN formatted with
                ' FORMAT_DATE_SHORT_TEXT_LOG, so it reads day, month, then four-digit year.
                lRetVal = "ERROR: Too big start date, maximum start date is " & Format(START_DATE_ENCODING_BEGIN, FORMAT_DATE_SHORT_TEXT_LOG) & " -> Invalid sCustomInfo - must be in the range 0-65535"
            Case eGetSerialReturnCode.Invalid_sMaxComputers_must_be_in_the_range_0_31
                lRetVal = "ERROR: Invalid sMaxComputers - must be in the range 0-31"

        End Select
        GetSerialReturnCodeText = lRetVal
    End Function

    Public Const MAX_DATE_START As Date = #12/31/2023#
    Public Const MAX_DATE_EXPIRE As Date = #12/31/2024#
    ''' <summary>
    ''' Writes status value 0 with -1 days left into the control's record for this application ID.
    ''' </summary>
    Public Sub AppRemove(ByRef pAxOneWay As AxOneWayX.AxOneWay) 'CC_ONEWAY
        pAxOneWay.SetData(GetApplicationID, CType(0, OneWayX.TxAppStatus), -1)
    End Sub

    Public Const START_DATE_ENCODING_BEGIN As Date = #1/1/2007#  'the date when the encoding of StartDate in sCustomInfo was started to use days instead of months 
    ''' <summary>
    ''' Returns True only when the serial passes GetSerialInfo (valid, inside its date window, known
    ''' license type) and the control then accepts it, either on the first try or on the single
    ''' retry.
    ''' </summary>
    Public Function ApplySerial(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByVal pAppID As String, ByVal pSerial As String) As Boolean
        Dim lAppID As String = ""
        lAppID = GetApplicationID()
        Dim lOutLicenseType As eLicenseType
        Dim lOutMaxComputers As Integer
        Dim lOutAppStatus As OneWayX.TxAppStatus = CType(0, OneWayX.TxAppStatus)
        Dim lOutAppDaysLeft As Integer = 0
        Dim lOutExpireDate As Date
        Dim lOutsSerialValid As Boolean
        Dim lOutStartDate As Date
        Dim lRetOK As Boolean
        Dim lReturnVal As Boolean = False
        ' The status and days left are captured before anything is applied so that the retry can
        ' write these same values back to the control.
        AppStatusDaysLeft(pAxOneWay, lOutAppStatus, lOutAppDaysLeft) 'CC_ONEWAY
        lReturnVal = False
        Dim lGetSerialInfoOK As Boolean = False
        lGetSerialInfoOK = GetSerialInfo(pAxOneWay, lAppID, pSerial, lOutsSerialValid, lOutStartDate, lOutExpireDate, _
                                         lOutLicenseType, lOutMaxComputers, True) 'pCalledForEntering
        If lGetSerialInfoOK Then
            If lOutsSerialValid Then
                lRetOK = pAxOneWay.ApplySerial(pAppID, pSerial) 'CC_ONEWAY
                If lRetOK Then
                    lReturnVal = True
                Else
                    ' The retry is made only for keys not already in the license key history, so a
                    ' key the control rejects that was entered before stays rejected.
                    If Not g_LicenseKeyHistory.IsLicenseKeyPresentInHistory(pSerial) Then
                        ' A missing record is written back as expired rather than not found before
                        ' the second ApplySerial; IsExpiredLicense treats both statuses the same
                        ' way.
                        If lOutAppStatus = OneWayX.TxAppStatus.APP_NOT_FOUND Then
                            lOutAppStatus = OneWayX.TxAppStatus.APP_EXPIRED
                        End If
                        pAxOneWay.SetData(lAppID, lOutAppStatus, lOutAppDaysLeft)
                        lRetOK = pAxOneWay.ApplySerial(pAppID, pSerial) 'CC_ONEWAY
                        If lRetOK Then
                            lReturnVal = True
                        End If
                    End If
                End If
            End If
        End If
        ApplySerial = lReturnVal
    End Function

    ''' <summary>
    ''' GetData must run first because it loads the record that AppStatus and AppDaysLeft then
    ''' report; the properties are read whatever GetData returns.
    ''' </summary>
    Public Sub AppStatusDaysLeft(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByRef pOutAppStatus As OneWayX.TxAppStatus, ByRef pOutAppDaysLeft As Integer) 'CC_ONEWAY
        Dim lAppID As String = ""
        lAppID = GetApplicationID()
        Dim lOK As Boolean
        lOK = pAxOneWay.GetData(lAppID)
        pOutAppStatus = pAxOneWay.AppStatus 'CC_ONEWAY
        pOutAppDaysLeft = pAxOneWay.AppDaysLeft
    End Sub

    ''' <summary>
    ''' The result is CheckSerial's answer, forced to False by the date window or by an unknown
    ''' type. The dates are written only for a valid serial, otherwise the caller's values stay as
    ''' they were.
    ''' </summary>
    Public Function GetSerialInfo(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByVal pAppID As String, ByVal psSerialNumber As String, ByRef pOutsSerialValid As Boolean, ByRef pOutStartDate As Date, ByRef pOutExpireDate As Date, ByRef pOutLicenseType As eLicenseType, ByRef pOutMaxComputers As Integer, ByVal pCalledForEntering As Boolean) As Boolean
        Dim lRetOK As Boolean
        lRetOK = pAxOneWay.CheckSerial(pAppID, psSerialNumber) 'CC_ONEWAY
        pOutsSerialValid = pAxOneWay.sSerialValid
        pOutLicenseType = eLicenseType.NOT_SPECIFIED
        Dim lStartDate As Date
        If pOutsSerialValid Then
            ' For a type digit from 0 to 3, dividing by 10.0 and converting back to Integer rounds
            ' down, so the day count equals sCustomInfo \ 10. For example, 12343 gives 1234 days
            ' after START_DATE_ENCODING_BEGIN and type 3.
            Dim lsCustomInfo As Integer = pAxOneWay.sCustomInfo
            Dim lDivValue As Double = lsCustomInfo / 10.0
            Dim lEncodedDaysDiffSinceEncondingBegining As Integer = CType(lDivValue, Integer)
            Dim lLicenseType As Integer = lsCustomInfo Mod 10
            lStartDate = START_DATE_ENCODING_BEGIN.AddDays(lEncodedDaysDiffSinceEncondingBegining)
            ' A digit from 4 to 9 leaves the type NOT_SPECIFIED, which the check below turns into
            ' a rejection.
            If IsValidLicenseType(CType(lLicenseType, eLicenseType)) Then
                pOutLicenseType = CType(lLicenseType, eLicenseType)
            End If
            pOutStartDate = lStartDate
            Dim lDay As Integer = pAxOneWay.sExpireDay  'CC_ONEWAY
            Dim lMonth As Integer = pAxOneWay.sExpireMonth
            Dim lYear As Integer = pAxOneWay.sExpireYear
            ' DateSerial rolls over out-of-range parts, so a month of 13 moves into January of the
            ' next year instead of failing.
            pOutExpireDate = DateSerial(lYear, lMonth, lDay)
        End If
        Dim lDateNow As Date
        ' Today's date with the time removed, so the comparison works on whole days.
        lDateNow = DateSerial(Year(Now), Month(Now), Microsoft.VisualBasic.DateAndTime.Day(Now))
        ' The start day counts as valid, but the expiry day itself already counts as outside the
        ' window. If the serial was invalid, lStartDate is still the default Date.
        If lDateNow < lStartDate Or lDateNow >= pOutExpireDate Then
            lRetOK = False
            pOutsSerialValid = False
        End If
        ' An invalid serial never sets the type, so this also forces False for any serial that
        ' CheckSerial rejected.
        If pOutLicenseType = eLicenseType.NOT_SPECIFIED Then
            lRetOK = False
            pOutsSerialValid = False
        End If
        GetSerialInfo = lRetOK
    End Function

    ''' <summary>
    ''' Only the four non-negative members pass; -1 and any other integer cast to the enum give
    ''' False.
    ''' </summary>
    Public Function IsValidLicenseType(ByVal pLicenseType As eLicenseType) As Boolean
        Dim lReturnValue As Boolean = False
        Select Case pLicenseType
            Case eLicenseType.NOT_SPECIFIED
                lReturnValue = False
            Case eLicenseType.AcademicVersion
                lReturnValue = True
            Case eLicenseType.FullyLicensedVersion
                lReturnValue = True
            Case eLicenseType.FullyLicensedVersionForLodgementStartsWithCC132
                lReturnValue = True
            Case eLicenseType.TrialVersion
                lReturnValue = True
            Case Else
                lReturnValue = False
        End Select
        IsValidLicenseType = lReturnValue
    End Function

    ''' <summary>
    ''' The ID for GetData, SetData, CheckSerial and AppRemove comes from this global, so changing
    ''' it points every call at a different record.
    ''' </summary>
    Public Function GetApplicationID() As String
        GetApplicationID = g_PrireRelPassword_Include_SecondPassEncrypt
    End Function

    ''' <summary>
    ''' A status not listed in the Select leaves the result False. GetLicenseType is called whatever
    ''' the status is, and a NOT_SPECIFIED type fails even APP_OK.
    ''' </summary>
    Public Function IsValidLicense(ByVal pAppStatus As OneWayX.TxAppStatus, ByRef pAxOneWay As AxOneWayX.AxOneWay) As Boolean
        Dim lLicenseType As eLicenseType
        Dim lReturnValue As Boolean = False
        Select Case pAppStatus
            Case OneWayX.TxAppStatus.APP_REMOVED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_SERVER_NOT_RESPONDING
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NEWLY_INSTALLED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_EXPIRED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_BAD_COMPUTER_NAME
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_OK
                lReturnValue = True
            Case OneWayX.TxAppStatus.APP_TOO_MANY_COMPUTERS
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NOT_FOUND
                lReturnValue = False
        End Select
        lLicenseType = GetLicenseType(pAxOneWay)
        lReturnValue = lReturnValue And lLicenseType <> eLicenseType.NOT_SPECIFIED
        IsValidLicense = lReturnValue
    End Function

    ''' <summary>
    ''' APP_NOT_FOUND counts as expired as well as APP_EXPIRED; any other status, including unlisted
    ''' ones, gives False.
    ''' </summary>
    Public Function IsExpiredLicense(ByVal pAppStatus As OneWayX.TxAppStatus) As Boolean
        Dim lReturnValue As Boolean = False
        Select Case pAppStatus
            Case OneWayX.TxAppStatus.APP_REMOVED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_SERVER_NOT_RESPONDING
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NEWLY_INSTALLED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_EXPIRED
                lReturnValue = True
            Case OneWayX.TxAppStatus.APP_BAD_COMPUTER_NAME
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_OK
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_TOO_MANY_COMPUTERS
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NOT_FOUND
                lReturnValue = True
        End Select
        IsExpiredLicense = lReturnValue
    End Function

    ''' <summary>
    ''' True only for APP_NEWLY_INSTALLED.
    ''' </summary>
    Public Function IsNoLicenseDataAvailableNewlyInstalled(ByVal pAppStatus As OneWayX.TxAppStatus) As Boolean
        Dim lReturnValue As Boolean = False
        Select Case pAppStatus
            Case OneWayX.TxAppStatus.APP_REMOVED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_SERVER_NOT_RESPONDING
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NEWLY_INSTALLED
                lReturnValue = True
            Case OneWayX.TxAppStatus.APP_EXPIRED
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_BAD_COMPUTER_NAME
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_OK
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_TOO_MANY_COMPUTERS
                lReturnValue = False
            Case OneWayX.TxAppStatus.APP_NOT_FOUND
                lReturnValue = False
        End Select
        IsNoLicenseDataAvailableNewlyInstalled = lReturnValue
    End Function

End Module
