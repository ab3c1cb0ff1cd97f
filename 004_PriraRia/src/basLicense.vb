' Reads, applies and describes the application's license through basOneWay62Wrapper, which wraps
' the AxOneWay control, and derives a machine-bound password from the Windows serial number.
' LicenseApplication hands a serial to the wrapper and, on success, stores it under HKLM and
' records it in g_LicenseKeyHistory. GetLicenseType and GetLicenseDetails read that stored serial
' back, and GetLicenseVersion joins their results into one display string. InitPrireRelPasswords
' must run before LicenseApplication because it creates g_LicenseKeyHistory. The password built
' with the random key depends on basGlobal.OptionSettings.CCKey, which SetRandomKey overwrites.
Option Explicit On

Module basLicense

    ''' <summary>
    ''' Registry value under the Options key that holds the current serial. LicenseApplication
    ''' writes it, and GetLicenseDetails and GetLicenseType read it.
    ''' </summary>
    Public Const LICENSE_KEY_REGISTRY_VALUE_NAME As String = "CurrLicenseKey"
    ''' <summary>
    ''' Stays Nothing until InitPrireRelPasswords runs, so LicenseApplication fails with a null
    ''' reference if it is called earlier.
    ''' </summary>
    Public g_LicenseKeyHistory As clsLicenseKeyHistory

    ''' <summary>
    ''' Sizes the key array in SetRandomKey and scales the random index there, so the number of
    ''' filled keys must match it.
    ''' </summary>
    Private TOTAL_NUMBER_OF_RANDOM_KEYS As Integer = 128
    ''' <summary>
    ''' Empty until InitPrireRelPasswords runs, and also empty if reading the Windows serial number
    ''' failed.
    ''' </summary>
    Public g_PrireRelPassword_Include_SecondPassEncrypt As String = ""

    Public Sub InitPrireRelPasswords()
        ' Both flags are True, so the result depends on the CCKey value set at this moment; a
        ' later SetRandomKey call does not update it.
        g_PrireRelPassword_Include_SecondPassEncrypt = GetSerialPassword_PrireRel(True, True)
        g_LicenseKeyHistory = New clsLicenseKeyHistory
    End Sub

    ''' <summary>
    ''' pLongVersion changes the text only for the academic and trial types. Every branch assigns
    ''' non-empty text.
    ''' </summary>
    Public Function GetLicenseTypeAsString(ByVal pLicenseType As basOneWay62Wrapper.eLicenseType, ByVal pLongVersion As Boolean) As String

        GetLicenseTypeAsString = "" ' By default

        Select Case pLicenseType
            Case basOneWay62Wrapper.eLicenseType.FullyLicensedVersion
                GetLicenseTypeAsString = CStr(IIf(pLongVersion, "FULLY LICENSED WITHOUT EPC VERSION", "FULLY LICENSED WITHOUT EPC VERSION"))
            Case basOneWay62Wrapper.eLicenseType.AcademicVersion
                GetLicenseTypeAsString = CStr(IIf(pLongVersion, "ACADEMIC VERSION - For academic use only", "ACADEMIC VERSION"))
            Case basOneWay62Wrapper.eLicenseType.TrialVersion
                GetLicenseTypeAsString = CStr(IIf(pLongVersion, "TRIAL VERSION - For evaluation purposes only", "TRIAL VERSION"))
            Case basOneWay62Wrapper.eLicenseType.FullyLicensedVersionForLodgementStartsWithCC132
                GetLicenseTypeAsString = "FULLY LICENSED WITH EPC VERSION"
            ' NOT_SPECIFIED and any unrecognised value give the same invalid text.
            Case basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED
                GetLicenseTypeAsString = "INVALID LICENSED VERSION OR NOT VALID LICENSE TYPE"
            Case Else
                GetLicenseTypeAsString = "INVALID LICENSED VERSION OR NOT VALID LICENSE TYPE"
        End Select

    End Function

    ''' <summary>
    ''' Joins the long type text with the details in brackets, for example "TRIAL VERSION - For
    ''' evaluation purposes only (12 days remaining)". An exception thrown by GetLicenseDetails for
    ''' an invalid license passes up to the caller.
    ''' </summary>
    Public Function GetLicenseVersion(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByVal pIncludeValidFromTo As Boolean) As String
        ' Returns the type of license version as string
        Dim sReturnValue As String = ""
        Dim eLicType As basOneWay62Wrapper.eLicenseType

        ' GetLicenseType can remove the license if the wrapper throws, so this line can have that
        ' side effect.
        eLicType = basLicense.GetLicenseType(pAxOneWay)

        sReturnValue = basLicense.GetLicenseTypeAsString(eLicType, True)

        If sReturnValue <> "" Then
            sReturnValue = sReturnValue & " (" & basLicense.GetLicenseDetails(pAxOneWay, pIncludeValidFromTo) & ")"
        End If

        GetLicenseVersion = sReturnValue

    End Function

    ''' <summary>
    ''' Asks the wrapper for the application status and days left, throws if the status is invalid,
    ''' and otherwise reports either expiry or the days remaining. For private licenses it can add
    ''' the valid-from and valid-to dates.
    ''' </summary>
    Public Function GetLicenseDetails(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByVal pIncludeValidFromTo As Boolean) As String
        Dim sReturnValue As String = ""
        Dim iDaysLeft As Integer
        Dim eAppStatus As OneWayX.TxAppStatus
        eAppStatus = CType(0, OneWayX.TxAppStatus)
        iDaysLeft = 0
        ' The status and day count start at 0 and are passed to AppStatusDaysLeft for the wrapper
        ' to report into.
        Call basOneWay62Wrapper.AppStatusDaysLeft(pAxOneWay, eAppStatus, iDaysLeft)

        ' Throws rather than returning text, so a display caller must catch this; the message
        ' names the company from GlobalAssemblyInfo.
        If Not basOneWay62Wrapper.IsValidLicense(eAppStatus, pAxOneWay) Then
            ' raise an error and abort checking if license is invalid
            Throw New System.Exception("License is in invalid state. Please contact " & GlobalAssemblyInfo.Company & ".")
        End If

        ' Expiry is checked before the remaining-days branch, so an expired license that still
        ' passes the validity test shows "License expired" and no date range.
        If basOneWay62Wrapper.IsExpiredLicense(eAppStatus) Then
            sReturnValue = "License expired"
        ElseIf basOneWay62Wrapper.IsValidLicense(eAppStatus, pAxOneWay) Then
            sReturnValue = ""
            ' Picks the singular form only for exactly one day. For example, 1 gives "1 day
            ' remaining" and 0 gives "0 days remaining".
            If iDaysLeft = 1 Then
                sReturnValue = sReturnValue & "1 day remaining"
            Else
                sReturnValue = sReturnValue & iDaysLeft & " days remaining"
            End If

            If pIncludeValidFromTo Then
                Dim dNextLicensingDate As Date
                Dim sSerialNumber As String = ""
                Dim Hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                ' Uses the same key path and value name that LicenseApplication writes. The
                ' default "" skips the date range when no serial is stored.
                sSerialNumber = basRegistry.GetRegistryValue(Hklm, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", LICENSE_KEY_REGISTRY_VALUE_NAME, "")

                If sSerialNumber <> "" Then
                    Dim bLicensingOK As Boolean
                    Dim eLicType As basOneWay62Wrapper.eLicenseType
                    Dim dToDate As Date
                    Dim iDaysLeftAtExpiry As Integer
                    Dim bLicenseIsPrivate As Boolean
                    Dim dFromDate As Date

                    ' Decodes the stored serial again to get its start date and next licensing
                    ' date.
                    bLicensingOK = basOneWay62Wrapper.GetSerialInfo(pAxOneWay, basOneWay62Wrapper.GetApplicationID(), sSerialNumber, bLicenseIsPrivate, dFromDate, dNextLicensingDate, eLicType, iDaysLeftAtExpiry, False)
                    ' The shown end date is the day before the next licensing date. For example, a
                    ' next date on the 10th gives a range ending on the 9th.
                    dToDate = dNextLicensingDate.AddDays(-1)

                    ' The date range is added only when the serial decodes and is private;
                    ' otherwise only the day count is shown.
                    If bLicensingOK = True And bLicenseIsPrivate = True Then
                        ' Dates follow the short date pattern of g_cultureInfo, not necessarily
                        ' the pattern of the current thread's culture.
                        Dim sDateFormat As String = g_cultureInfo.DateTimeFormat.ShortDatePattern
                        sReturnValue = sReturnValue & ", valid from " & Format(dFromDate, sDateFormat) & " to " & Format(dToDate, sDateFormat)
                    End If
                End If
            End If
        End If

        GetLicenseDetails = sReturnValue

    End Function

    ''' <summary>
    ''' GetLicenseType also calls this when the wrapper throws while reading the stored serial.
    ''' </summary>
    Public Sub RemoveLicense(ByRef pAxOneWay As AxOneWayX.AxOneWay)
        basOneWay62Wrapper.AppRemove(pAxOneWay)
    End Sub

    ''' <summary>
    ''' The serial is stored and added to the history only after ApplySerial accepts it, so a
    ''' rejected key leaves the registry value and the history unchanged.
    ''' </summary>
    Public Sub LicenseApplication(ByRef pAxOneWay As AxOneWayX.AxOneWay, ByVal sSerialNumber As String)
        Dim sRetVal As Boolean = False

        sRetVal = basOneWay62Wrapper.ApplySerial(pAxOneWay, basOneWay62Wrapper.GetApplicationID(), sSerialNumber)

        If sRetVal = False Then
            ' Reports the error to the user and returns normally; the caller gets no signal of
            ' failure.
            Call basDialogs.ReportError("Invalid License Key Entered. Reverting to previous license if available.")
        Else
            Dim Hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            basRegistry.SetRegistryValue(Hklm, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", LICENSE_KEY_REGISTRY_VALUE_NAME, sSerialNumber)
            g_LicenseKeyHistory.LicenseKeyAdd(sSerialNumber)
        End If

    End Sub

    ''' <summary>
    ''' Reads the operating system serial number through WMI and turns it into a 19-character code
    ''' with EncryptString. When bSecondPassEncrypt is True it also adds the fixed prefix from
    ''' SecondPassEncrypt_PrireRel. Any failure is reported and returns "".
    ''' </summary>
    Public Function GetSerialPassword_PrireRel(ByVal bSecondPassEncrypt As Boolean, ByVal bIncludeRandomKey As Boolean) As String

        Try
            Dim sReturnValue As String = ""

            Using searcher As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
                Dim ManagementObj As System.Management.ManagementObject

                ' If WMI returned more than one instance, the value from the last one would be
                ' kept.
                For Each ManagementObj In searcher.Get
                    sReturnValue = CStr(ManagementObj.Properties("SerialNumber").Value)
                Next ManagementObj

                ' A null property value also compares equal to "" in VB, so a missing serial
                ' reaches this throw as well.
                If sReturnValue = "" Then
                    Throw New System.Exception("Failed to check licence information")
                End If

            End Using

            If bSecondPassEncrypt = True Then
                GetSerialPassword_PrireRel = SecondPassEncrypt_PrireRel(EncryptString(sReturnValue, bIncludeRandomKey)) ' CUSTOMISABLE
            Else
                GetSerialPassword_PrireRel = EncryptString(sReturnValue, bIncludeRandomKey) ' CUSTOMISABLE
            End If

        Catch ex As System.Exception
            ' The exception thrown above lands here too, so callers only ever see an empty string
            ' and never an exception.
            Call ReportError("Failed to check licence information")
            GetSerialPassword_PrireRel = "" ' On error
        End Try

    End Function

    ''' <summary>
    ''' Late-binds to the Scripting.FileSystemObject COM object and returns the serial number of the
    ''' first drive reporting ready. Any error, or having no ready drive, gives "".
    ''' </summary>
    Private Function GetHardDriveSerialNumber() As String
        Dim FSO As Object
        Dim Drv As Object

        Try
            FSO = CreateObject("Scripting.FileSystemObject")
            ' The order of FSO.Drives decides which drive's serial is used, so a newly ready drive
            ' that comes earlier in that order changes the result.
            For Each Drv In FSO.Drives
                If Drv.IsReady Then
                    GetHardDriveSerialNumber = CStr(Drv.SerialNumber)
                    Exit Function
                End If
            Next
        Catch
        End Try

        GetHardDriveSerialNumber = ""

    End Function

    ''' <summary>
    ''' Returns a 19-character code. A checksum is built first from the input, the drive serial and,
    ''' optionally, CCKey. Each input character from index 12 onward is then XORed with the fixed
    ''' phrase, the checksum and the CCKey character at that index, and written as two hex digits.
    ''' Fixed padding fills the rest. An input of 12 characters or fewer processes nothing, so the
    ''' result is just the first 19 padding characters.
    ''' </summary>
    Private Function EncryptString(ByVal sStringToEncrypt As String, ByVal bIncludeRandomKey As Boolean) As String
        Dim sEncryptString As String
        Dim x As Integer
        Dim i As Integer, temp1 As Short, temp2 As Short, lefty As Short, righty As Short, lowNibble As Short
        Dim sOutPut As String
        Dim sInputString As String
        Dim s As Integer
        Dim c As Char
        Dim sHardDriveSerialNumber As String
        Dim sPassword As String
        Dim sCCKey As String

        sOutPut = ""

        ' The XOR phrase is indexed by the same position as the input, so its length limits how
        ' far the loop can go.
        sPassword = "Now is the time for all good men to come to the aid of the party"
        sInputString = ""
        sCCKey = ""

        If bIncludeRandomKey = True Then
            sCCKey = basGlobal.OptionSettings.CCKey
        End If

        sHardDriveSerialNumber = GetHardDriveSerialNumber()

        ' x starts at VB's default of 0 and adds the character code of every input character.
        For s = 0 To sStringToEncrypt.Length - 1
            c = sStringToEncrypt.Chars(s)
            x = x + Asc(c)
        Next s

        ' Mixing in the drive serial ties the code to this machine; if the drive lookup fails, it
        ' adds nothing.
        For s = 0 To sHardDriveSerialNumber.Length - 1
            c = sHardDriveSerialNumber.Chars(s)
            x = x + Asc(c)
        Next s

        If bIncludeRandomKey = True Then
            For s = 0 To sCCKey.Length - 1
                c = sCCKey.Chars(s)
                x = x + Asc(c)
            Next s
        End If

        ' Reduces the sum to one byte. For example, a total of 1000 gives 1000 Mod 256 = 232.
        x = x Mod 256

        ' Starts at index 12, so the first twelve input characters only affect the checksum and
        ' are never encoded directly.
        For i = 12 To sStringToEncrypt.Length - 1

            righty = Asc(sStringToEncrypt.Chars(i))
            lefty = Asc(sPassword.Chars(i))
            temp1 = righty Xor lefty

            temp1 = temp1 Xor x

            If bIncludeRandomKey = True Then
                ' The CCKey character is used only while i is inside the key, so a short or empty
                ' key adds nothing for later positions.
                If i < sCCKey.Length Then
                    temp1 = temp1 Xor Asc(sCCKey.Chars(i))
                End If
            End If

            ' Splits the value into two nibbles so each gives exactly one hex digit. For example,
            ' 90 (hex 5A) gives high 5 and low A, written as "5A"; bits above the low byte are
            ' dropped.
            temp2 = temp1 And 240 ' high nibble
            temp2 = temp2 >> 4
            lowNibble = temp1 And 15 ' low nibble
            sInputString = CStr(Hex(temp2)) & CStr(Hex(lowNibble))
            ' When IsEven(i) is false a dash is added, so if it tests for evenness, positions 12
            ' and 13 give "xxxx-", a four-digit group.
            If Not (IsEven(i)) Then
                sInputString = sInputString & "-"
            End If
            sOutPut = sOutPut & sInputString
            ' Stops at the last index of the phrase so sPassword.Chars(i) never goes past its end.
            If (i = sPassword.Length - 1) Then Exit For
        Next i

        ' The padding makes the result at least 19 characters long even when the loop wrote
        ' nothing. For example, an output of "ABCD-" becomes "ABCD-843C-F792-3AB4" after
        ' truncation.
        sOutPut = sOutPut & "843C-F792-3AB4-291E" 'end of key padding

        ' Only the first 19 characters survive, so with dashes after odd indices, only input
        ' positions 12 to 19 can affect the result.
        sEncryptString = Left(sOutPut, 19)

        EncryptString = sEncryptString

    End Function

    ''' <summary>
    ''' Decodes the serial stored in the registry and returns its license type, or NOT_SPECIFIED
    ''' when decoding fails. If the wrapper throws, the license is removed and the type is returned
    ''' as it stands.
    ''' </summary>
    Public Function GetLicenseType(ByRef pAxOneWay As AxOneWayX.AxOneWay) As basOneWay62Wrapper.eLicenseType
        Dim eLicType As basOneWay62Wrapper.eLicenseType
        eLicType = basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED

        Dim sSerialContents As String
        Dim bLicenseOK As Boolean
        Dim dFromDate As Date
        Dim dToDate As Date
        Dim iDaysLeftAtExpiry As Integer
        Dim bLicenseIsPrivateUse As Boolean

        sSerialContents = ""
        Dim Hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        ' Unlike GetLicenseDetails, no default value is passed here, so a missing value gives
        ' whatever GetRegistryValue returns by default.
        sSerialContents = CStr(basRegistry.GetRegistryValue(Hklm, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", LICENSE_KEY_REGISTRY_VALUE_NAME)) 'Is it a new license

        Try
            bLicenseOK = basOneWay62Wrapper.GetSerialInfo(pAxOneWay, basOneWay62Wrapper.GetApplicationID(), sSerialContents, bLicenseIsPrivateUse, dFromDate, dToDate, eLicType, iDaysLeftAtExpiry, False)
            If bLicenseOK = False Then
                eLicType = basOneWay62Wrapper.eLicenseType.NOT_SPECIFIED
            End If
        Catch ex As Exception
            ' Removing the license here means even read-only checks such as IsTrialVersion can
            ' remove the license as a side effect.
            Call RemoveLicense(pAxOneWay)
        End Try

        Return eLicType

    End Function

    ''' <summary>
    ''' Each of these four checks reads the registry and calls the wrapper again through the main
    ''' form's control, so g_MainForm must already be set.
    ''' </summary>
    Public Function IsTrialVersion() As Boolean
        IsTrialVersion = (GetLicenseType(g_MainForm.frmMainAxOneWay) = basOneWay62Wrapper.eLicenseType.TrialVersion)
    End Function

    Public Function IsAcademicVersion() As Boolean
        IsAcademicVersion = (GetLicenseType(g_MainForm.frmMainAxOneWay) = basOneWay62Wrapper.eLicenseType.AcademicVersion)
    End Function

    Public Function IsFullyLicensedVersion() As Boolean
        IsFullyLicensedVersion = (GetLicenseType(g_MainForm.frmMainAxOneWay) = basOneWay62Wrapper.eLicenseType.FullyLicensedVersion)
    End Function

    Public Function IsFullyLicensedVersionForLodgementStartsWithCC132() As Boolean
        IsFullyLicensedVersionForLodgementStartsWithCC132 = (GetLicenseType(g_MainForm.frmMainAxOneWay) = basOneWay62Wrapper.eLicenseType.FullyLicensedVersionForLodgementStartsWithCC132)
    End Function

    ''' <summary>
    ''' Only prefixes a fixed literal and leaves the input unchanged, so the input stays readable at
    ''' the end of the result.
    ''' </summary>
    Public Function SecondPassEncrypt_PrireRel(ByVal sString As String) As String
        SecondPassEncrypt_PrireRel = "GECM369NXWZBULPV" & sString
    End Function

    ''' <summary>
    ''' Overwrites CCKey with one of the predefined keys. After this, EncryptString gives a
    ''' different result when bIncludeRandomKey is True, but the password saved earlier by
    ''' InitPrireRelPasswords is not updated.
    ''' </summary>
    Public Sub SetRandomKey()
        ' Chooses a random key from predefined values

        Dim sKey(TOTAL_NUMBER_OF_RANDOM_KEYS) As String
        sKey(0) = "89123UFJHGH78V37834Y9MIOJHR47V5HH757834HF4UBHEG743BUY8BY7G6"
        sKey(1) = "VDMISGH8754Y93QNVNU93GH3R789023BUVEFIPGHF9378Q32BF4BY83RV34"
        sKey(2) = "VMIDFSBHSDI893475JRVUDF78YF7842NFERHF783873NFGY83G834BGFY83"
        sKey(3) = "MDFISHUIT783489FNU89348R7HCN8F78326R9869DRBTF398HF6R0412743"
        sKey(4) = "DFKJFIOSU3483FRFNEIOY4893YVCSJHFHSADOAWEIO5Y4789CVERHASUIO7"
        sKey(5) = "DFKFJID89834JFKE98E879340234UTJWEF023487FJF0IWJ0ITY3Y8934T3"
        sKey(6) = "MVXCMZXCHJASDIO2389065782I0QWNCSFGHY3479823NFJKXBFGGRF43754"
        sKey(7) = "MNXCVNSDVBHSDKWOLOWIU230347867RGFEEC4ASDUHJKLOLOWEYUWERGY6F"
        sKey(8) = "SKLKLSJDHSDJHF783202390R7DENC,JADL;JEFIYHWE9YR238RHWEUIRFYH"
        sKey(9) = "SSFJKLHFSJDHFSD98W48934753478RFJSJKHFWE89R79847375854YNTSLS"
        sKey(10) = "SLKEFJFO902388723FJSKLDJ8R9W48923R90FSDIOEFJ89W4783454GRFSD"
        sKey(11) = "NKLVXCNVXXCGFHSDFSDSDFFFHDFHSIOWEROR2893234789234789234789F"
        sKey(12) = "LAKLDJKFHGY782389637HFSHNSDVKSIERY347895Q39783FUYH4F847834G"
        sKey(13) = "SDFKLHFSHASDFWUI7892389123HDASJKHDGQWETE672356E67489T2R137H"
        sKey(14) = "KXHVSDJKHFSDJKAFHIORY789Q256712FYT78ERB6TQW378VBRTF3TGRFGUJ"
        sKey(15) = "SDKLFJHRU934Y89437FCWEBCFBW874BY782QTBCF8TCBTEF2TB4IB2TIVSK"
        sKey(16) = "SAJKHFKWHR823778ASDJBCGWEUIABTCRQBTFE827QTFSDYBATGEDF3F78FL"
        sKey(17) = "SDFJFASDWERHI879T489THSDFJHGBVSKCRBJRWEIOA903RQTW3T7387834A"
        sKey(18) = "SDFAILFKLFH9WE8R290Q978Q367HCFIWANCHFWHEUIAHG2T77CYT3W78GYS"
        sKey(19) = "FSDJIOASDUIOSDAYT893R734CFUIWEOHFUI3YC8RT423RTD6743T67T67R4"
        sKey(20) = "FSDJHSFHISDGYOUHRUH89478WT7589FHT654D63DG9369DRHWYHDY74TERG"
        sKey(21) = "SDJKZHVVDBJHBASJKLHJEHGQFWLYT826RTC4JHKSERHIDFYWERY89Q2347F"
        sKey(22) = "FKLSDJAJFGHSDFG893490R234JHEKHGFJKASHTU9Q3789FDHEUHAFWUIYQ2"
        sKey(23) = "JKLSDHFHSU3789347895HCFWJKEHJAFKHSJKL90572D1RHGUT3GH8UR24YS"
        sKey(24) = "JGVSKJLKSDAHF9823RHJASHDFSDJKGSDGJ8924Q897234HQWERHRCQ2GYSG"
        sKey(25) = "LALDHAJKDHJASHFUD87239HRJKDGHAGDSHUIDQ2983YGDWEQGRFHWE23R7F"
        sKey(26) = "LKSDKLSFDJKLJHSDHF8943R6QD7GRGBTCFEGWDYRT6723DRT3612TSE6254"
        sKey(27) = "JKSDFFJSDHIJDFHUIAWGFGYCGHZXDGHSFKLHHDALSGHFLASHGDFJKLHFJKG"
        sKey(28) = "KLGSFZHGSDJKAFH78934Y8R923FDBGFYEAWTRD723TDHGYSEFUIESEAHFLK"
        sKey(29) = "JSDAHFJASHR89RYDHJKWAHFQ39741RYDHRWEUIODGYFSGJKLFCSDW347893"
        sKey(30) = "KLZSDJHDFHASFI90Q23489R6734YDRHWEKLRHSUEOIYR78T8R72TG8Q3432"
        sKey(31) = "JIGSDHFJKSDFHAIAWE6723490243754W6RCDIJHASGFYT78DWRY23GHW378"
        sKey(32) = "QVMIDFSBHSDI893475JRVUDF78YF7842NFERHF783873NFGY83G834BGFY8"
        sKey(33) = "WMDFISHUIT783489FNU89348R7HCN8F78326R9869DRBTF398HF6R041274"
        sKey(34) = "EDFKJFIOSU3483FRFNEIOY4893YVCSJHFHSADOAWEIO5Y4789CVERHASUIO"
        sKey(35) = "RDFKFJID89834JFKE98E879340234UTJWEF023487FJF0IWJ0ITY3Y8934T"
        sKey(36) = "TMVXCMZXCHJASDIO2389065782I0QWNCSFGHY3479823NFJKXBFGGRF4375"
        sKey(37) = "YMNXCVNSDVBHSDKWOLOWIU230347867RGFEEC4ASDUHJKLOLOWEYUWERGY6"
        sKey(38) = "USKLKLSJDHSDJHF783202390R7DENC,JADL;JEFIYHWE9YR238RHWEUIRFY"
        sKey(39) = "ISSFJKLHFSJDHFSD98W48934753478RFJSJKHFWE89R79847375854YNTSL"
        sKey(40) = "OSLKEFJFO902388723FJSKLDJ8R9W48923R90FSDIOEFJ89W4783454GRFS"
        sKey(41) = "PNKLVXCNVXXCGFHSDFSDSDFFFHDFHSIOWEROR2893234789234789234789"
        sKey(42) = "ALAKLDJKFHGY782389637HFSHNSDVKSIERY347895Q39783FUYH4F847834"
        sKey(43) = "SSDFKLHFSHASDFWUI7892389123HDASJKHDGQWETE672356E67489T2R137"
        sKey(44) = "DKXHVSDJKHFSDJKAFHIORY789Q256712FYT78ERB6TQW378VBRTF3TGRFGU"
        sKey(45) = "FSDKLFJHRU934Y89437FCWEBCFBW874BY782QTBCF8TCBTEF2TB4IB2TIVS"
        sKey(46) = "GSAJKHFKWHR823778ASDJBCGWEUIABTCRQBTFE827QTFSDYBATGEDF3F78F"
        sKey(47) = "HSDFJFASDWERHI879T489THSDFJHGBVSKCRBJRWEIOA903RQTW3T7387834"
        sKey(48) = "JSDFAILFKLFH9WE8R290Q978Q367HCFIWANCHFWHEUIAHG2T77CYT3W78GY"
        sKey(49) = "KFSDJIOASDUIOSDAYT893R734CFUIWEOHFUI3YC8RT423RTD6743T67T67R"
        sKey(50) = "LFSDJHSFHISDGYOUHRUH89478WT7589FHT654D63DG9369DRHWYHDY74TER"
        sKey(51) = "ZSDJKZHVVDBJHBASJKLHJEHGQFWLYT826RTC4JHKSERHIDFYWERY89Q2347"
        sKey(52) = "XFKLSDJAJFGHSDFG893490R234JHEKHGFJKASHTU9Q3789FDHEUHAFWUIYQ"
        sKey(53) = "CJKLSDHFHSU3789347895HCFWJKEHJAFKHSJKL90572D1RHGUT3GH8UR24Y"
        sKey(54) = "VJGVSKJLKSDAHF9823RHJASHDFSDJKGSDGJ8924Q897234HQWERHRCQ2GYS"
        sKey(55) = "BLALDHAJKDHJASHFUD87239HRJKDGHAGDSHUIDQ2983YGDWEQGRFHWE23R7"
        sKey(56) = "NLKSDKLSFDJKLJHSDHF8943R6QD7GRGBTCFEGWDYRT6723DRT3612TSE625"
        sKey(57) = "MJKSDFFJSDHIJDFHUIAWGFGYCGHZXDGHSFKLHHDALSGHFLASHGDFJKLHFJK"
        sKey(58) = "1KLGSFZHGSDJKAFH78934Y8R923FDBGFYEAWTRD723TDHGYSEFUIESEAHFL"
        sKey(59) = "2JSDAHFJASHR89RYDHJKWAHFQ39741RYDHRWEUIODGYFSGJKLFCSDW34789"
        sKey(60) = "3KLZSDJHDFHASFI90Q23489R6734YDRHWEKLRHSUEOIYR78T8R72TG8Q343"
        sKey(61) = "4JIGSDHFJKSDFHAIAWE6723490243754W6RCDIJHASGFYT78DWRY23GHW37"
        sKey(62) = "589123UFJHGH78V37834Y9MIOJHR47V5HH757834HF4UBHEG743BUY8BY7G"
        sKey(63) = "6VDMISGH8754Y93QNVNU93GH3R789023BUVEFIPGHF9378Q32BF4BY83RV3"
        sKey(64) = "MDFKJFIOSU3483FRFNEIOY4893YVCSJHFHSADOAWEIO5Y4789CVERHASUIO"
        sKey(65) = "NDFKFJID89834JFKE98E879340234UTJWEF023487FJF0IWJ0ITY3Y8934T"
        sKey(66) = "BMVXCMZXCHJASDIO2389065782I0QWNCSFGHY3479823NFJKXBFGGRF4375"
        sKey(67) = "VMNXCVNSDVBHSDKWOLOWIU230347867RGFEEC4ASDUHJKLOLOWEYUWERGY6"
        sKey(68) = "CSKLKLSJDHSDJHF783202390R7DENC,JADL;JEFIYHWE9YR238RHWEUIRFY"
        sKey(69) = "XSSFJKLHFSJDHFSD98W48934753478RFJSJKHFWE89R79847375854YNTSL"
        sKey(70) = "ZSLKEFJFO902388723FJSKLDJ8R9W48923R90FSDIOEFJ89W4783454GRFS"
        sKey(71) = "LNKLVXCNVXXCGFHSDFSDSDFFFHDFHSIOWEROR2893234789234789234789"
        sKey(72) = "KLAKLDJKFHGY782389637HFSHNSDVKSIERY347895Q39783FUYH4F847834"
        sKey(73) = "JSDFKLHFSHASDFWUI7892389123HDASJKHDGQWETE672356E67489T2R137"
        sKey(74) = "HKXHVSDJKHFSDJKAFHIORY789Q256712FYT78ERB6TQW378VBRTF3TGRFGU"
        sKey(75) = "GSDKLFJHRU934Y89437FCWEBCFBW874BY782QTBCF8TCBTEF2TB4IB2TIVS"
        sKey(76) = "FSAJKHFKWHR823778ASDJBCGWEUIABTCRQBTFE827QTFSDYBATGEDF3F78F"
        sKey(77) = "DSDFJFASDWERHI879T489THSDFJHGBVSKCRBJRWEIOA903RQTW3T7387834"
        sKey(78) = "SSDFAILFKLFH9WE8R290Q978Q367HCFIWANCHFWHEUIAHG2T77CYT3W78GY"
        sKey(79) = "SFSDJIOASDUIOSDAYT893R734CFUIWEOHFUI3YC8RT423RTD6743T67T67R"
        sKey(80) = "AFSDJHSFHISDGYOUHRUH89478WT7589FHT654D63DG9369DRHWYHDY74TER"
        sKey(81) = "PSDJKZHVVDBJHBASJKLHJEHGQFWLYT826RTC4JHKSERHIDFYWERY89Q2347"
        sKey(82) = "OFKLSDJAJFGHSDFG893490R234JHEKHGFJKASHTU9Q3789FDHEUHAFWUIYQ"
        sKey(83) = "IJKLSDHFHSU3789347895HCFWJKEHJAFKHSJKL90572D1RHGUT3GH8UR24Y"
        sKey(84) = "UJGVSKJLKSDAHF9823RHJASHDFSDJKGSDGJ8924Q897234HQWERHRCQ2GYS"
        sKey(85) = "YLALDHAJKDHJASHFUD87239HRJKDGHAGDSHUIDQ2983YGDWEQGRFHWE23R7"
        sKey(86) = "TLKSDKLSFDJKLJHSDHF8943R6QD7GRGBTCFEGWDYRT6723DRT3612TSE625"
        sKey(87) = "RJKSDFFJSDHIJDFHUIAWGFGYCGHZXDGHSFKLHHDALSGHFLASHGDFJKLHFJK"
        sKey(88) = "EKLGSFZHGSDJKAFH78934Y8R923FDBGFYEAWTRD723TDHGYSEFUIESEAHFL"
        sKey(89) = "WJSDAHFJASHR89RYDHJKWAHFQ39741RYDHRWEUIODGYFSGJKLFCSDW34789"
        sKey(90) = "QKLZSDJHDFHASFI90Q23489R6734YDRHWEKLRHSUEOIYR78T8R72TG8Q343"
        sKey(91) = "1JIGSDHFJKSDFHAIAWE6723490243754W6RCDIJHASGFYT78DWRY23GHW37"
        sKey(92) = "2QVMIDFSBHSDI893475JRVUDF78YF7842NFERHF783873NFGY83G834BGFY"
        sKey(93) = "3WMDFISHUIT783489FNU89348R7HCN8F78326R9869DRBTF398HF6R04127"
        sKey(94) = "4EDFKJFIOSU3483FRFNEIOY4893YVCSJHFHSADOAWEIO5Y4789CVERHASUI"
        sKey(95) = "5RDFKFJID89834JFKE98E879340234UTJWEF023487FJF0IWJ0ITY3Y8934"
        sKey(96) = "6TMVXCMZXCHJASDIO2389065782I0QWNCSFGHY3479823NFJKXBFGGRF437"
        sKey(97) = "7YMNXCVNSDVBHSDKWOLOWIU230347867RGFEEC4ASDUHJKLOLOWEYUWERGY"
        sKey(98) = "8USKLKLSJDHSDJHF783202390R7DENC,JADL;JEFIYHWE9YR238RHWEUIRF"
        sKey(99) = "9ISSFJKLHFSJDHFSD98W48934753478RFJSJKHFWE89R79847375854YNTS"
        sKey(100) = "0OSLKEFJFO902388723FJSKLDJ8R9W48923R90FSDIOEFJ89W4783454GRF"
        sKey(101) = "MPNKLVXCNVXXCGFHSDFSDSDFFFHDFHSIOWEROR289323478923478923478"
        sKey(102) = "NALAKLDJKFHGY782389637HFSHNSDVKSIERY347895Q39783FUYH4F84783"
        sKey(103) = "BSSDFKLHFSHASDFWUI7892389123HDASJKHDGQWETE672356E67489T2R13"
        sKey(104) = "VDKXHVSDJKHFSDJKAFHIORY789Q256712FYT78ERB6TQW378VBRTF3TGRFG"
        sKey(105) = "CFSDKLFJHRU934Y89437FCWEBCFBW874BY782QTBCF8TCBTEF2TB4IB2TIV"
        sKey(106) = "XGSAJKHFKWHR823778ASDJBCGWEUIABTCRQBTFE827QTFSDYBATGEDF3F78"
        sKey(107) = "ZHSDFJFASDWERHI879T489THSDFJHGBVSKCRBJRWEIOA903RQTW3T738783"
        sKey(108) = "LJSDFAILFKLFH9WE8R290Q978Q367HCFIWANCHFWHEUIAHG2T77CYT3W78G"
        sKey(109) = "KKFSDJIOASDUIOSDAYT893R734CFUIWEOHFUI3YC8RT423RTD6743T67T67"
        sKey(110) = "JLFSDJHSFHISDGYOUHRUH89478WT7589FHT654D63DG9369DRHWYHDY74TE"
        sKey(111) = "HZSDJKZHVVDBJHBASJKLHJEHGQFWLYT826RTC4JHKSERHIDFYWERY89Q234"
        sKey(112) = "GXFKLSDJAJFGHSDFG893490R234JHEKHGFJKASHTU9Q3789FDHEUHAFWUIY"
        sKey(113) = "FCJKLSDHFHSU3789347895HCFWJKEHJAFKHSJKL90572D1RHGUT3GH8UR24"
        sKey(114) = "DVJGVSKJLKSDAHF9823RHJASHDFSDJKGSDGJ8924Q897234HQWERHRCQ2GY"
        sKey(115) = "SBLALDHAJKDHJASHFUD87239HRJKDGHAGDSHUIDQ2983YGDWEQGRFHWE23R"
        sKey(116) = "ANLKSDKLSFDJKLJHSDHF8943R6QD7GRGBTCFEGWDYRT6723DRT3612TSE62"
        sKey(117) = "PMJKSDFFJSDHIJDFHUIAWGFGYCGHZXDGHSFKLHHDALSGHFLASHGDFJKLHFJ"
        sKey(118) = "O1KLGSFZHGSDJKAFH78934Y8R923FDBGFYEAWTRD723TDHGYSEFUIESEAHF"
        sKey(119) = "I2JSDAHFJASHR89RYDHJKWAHFQ39741RYDHRWEUIODGYFSGJKLFCSDW3478"
        sKey(120) = "U3KLZSDJHDFHASFI90Q23489R6734YDRHWEKLRHSUEOIYR78T8R72TG8Q34"
        sKey(121) = "Y4JIGSDHFJKSDFHAIAWE6723490243754W6RCDIJHASGFYT78DWRY23GHW3"
        sKey(122) = "T589123UFJHGH78V37834Y9MIOJHR47V5HH757834HF4UBHEG743BUY8BY7"
        sKey(123) = "R6VDMISGH8754Y93QNVNU93GH3R789023BUVEFIPGHF9378Q32BF4BY83RV"
        sKey(124) = "E89123UFJHGH78V37834Y9MIOJHR47V5HH757834HF4UBHEG743BUY8BY7G"
        sKey(125) = "WVDMISGH8754Y93QNVNU93GH3R789023BUVEFIPGHF9378Q32BF4BY83RV3"
        sKey(126) = "QVMIDFSBHSDI893475JRVUDF78YF7842NFERHF783873NFGY83G834BGFY8"
        sKey(127) = "1MDFISHUIT783489FNU89348R7HCN8F78326R9869DRBTF398HF6R041274"


        ' Random created without a seed is seeded from the clock. The array above has upper bound
        ' 128, so it holds 129 slots, and only indices 0 to 127 are filled and ever picked.
        Dim r As New Random
        ' NextDouble is in [0, 1), so the product lies in [0, 128) and CInt rounds it to 0–128.
        ' For example, 0.999 × 128 = 127.87 rounds to 128, which the next line clamps to 127.
        ' Index 0 and index 127 therefore come up at different rates from the others.
        Dim rnd As Integer = CInt(r.NextDouble() * TOTAL_NUMBER_OF_RANDOM_KEYS)
        If rnd = TOTAL_NUMBER_OF_RANDOM_KEYS Then rnd = TOTAL_NUMBER_OF_RANDOM_KEYS - 1

        ' The chosen key persists in the option settings, and EncryptString later uses it both in
        ' the checksum and in the per-position XOR.
        basGlobal.OptionSettings.CCKey = sKey(rnd)

    End Sub

End Module
