''' <summary>
''' Holds one token record (assessor number, validation code, timestamp, project name, building
''' type, floor area, analysis type, product, credits used) and moves it between memory and a single
''' string value under a fixed registry subkey of HKEY_LOCAL_MACHINE. Save turns the fields into XML
''' with GenerateXMLString, encrypts that text with Rijndael and writes it as Base64. Load clears
''' the fields and then reverses the chain through DeCryptXmlStringFromBase64 and FillFromXmlString.
''' The key and the IV are separate slices of one SHA-512 hash of a fixed password, so both
''' directions derive the same pair. The element names and the date and number formats that
''' GenerateXMLString writes must stay in step with the XPath getters that read them back.
''' </summary>
Public Class clsPayPerClickDecrementToken

    ''' <summary>
    ''' Written into the VERSION element of every generated token.
    ''' </summary>
    Private Const PAY_PER_CLICK_TOKEN_VERSION = 1

    'ENCRYPTION_PASSWORD must be the same in the software and the webinterface
    Private Const ENCRYPTION_PASSWORD As String = "YOUR_ENCRYPTION_PASSWORD"

    Private m_Assessor_Number As String = ""
    Private m_CC_Validation_Code As String = ""
    ''' <summary>
    ''' 1900-01-01 serves as the "no timestamp" value; ClearMembers and GetNodeValueDate fall back
    ''' to the same date.
    ''' </summary>
    Private m_EPC_Timestamp As Date = DateSerial(1900, 1, 1)
    Private m_ProjectName As String = ""
    Private m_BuildingType As String = ""
    Private m_Floorarea As Single = 0.0
    Private m_TypeOfAnalysis As String = ""
    Private m_Product As String = ""
    ''' <summary>
    ''' A new or cleared token counts one credit until CreditsUsed is set.
    ''' </summary>
    Private m_CreditsUsed As Integer = 1

    ''' <summary>
    ''' Restores exactly the field initialiser values. Load calls this first, so a missing or
    ''' unreadable stored token leaves these defaults rather than values from an earlier load.
    ''' </summary>
    Private Sub ClearMembers()
        m_Assessor_Number = ""
        m_CC_Validation_Code = ""
        m_EPC_Timestamp = DateSerial(1900, 1, 1)
        m_ProjectName = ""
        m_BuildingType = ""
        m_Floorarea = 0.0
        m_TypeOfAnalysis = ""
        m_Product = ""
        m_CreditsUsed = 1
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Expects plain, already decrypted XML; nothing here catches, so exceptions from LoadXml or
    ''' the CreditsUsed conversion reach the caller.
    ''' </summary>
    Public Sub New(ByVal pDecryptedXmlString As String)
        FillFromXmlString(pDecryptedXmlString)
    End Sub

    ''' <summary>
    ''' Credits are not a parameter and always start at 1; set CreditsUsed afterwards to change
    ''' them.
    ''' </summary>
    Public Sub New(ByVal pAssessor_Number As String,
        ByVal pCC_Validation_Code As String,
        ByVal pEPC_Timestamp As Date,
        ByVal pProjectName As String,
        ByVal pBuildingType As String,
        ByVal pFloorarea As Single,
        ByVal pTypeOfAnalysis As String,
        ByVal pProduct As String)

        m_Assessor_Number = pAssessor_Number
        m_CC_Validation_Code = pCC_Validation_Code
        m_EPC_Timestamp = pEPC_Timestamp
        m_ProjectName = pProjectName
        m_BuildingType = pBuildingType
        m_Floorarea = pFloorarea
        m_TypeOfAnalysis = pTypeOfAnalysis
        m_Product = pProduct
        m_CreditsUsed = 1
    End Sub

    ''' <summary>
    ''' Encodes the text as ASCII, encrypts it with RijndaelManaged defaults (128-bit block, CBC,
    ''' PKCS7 padding) and Base64-encodes the result. Any exception yields an empty string rather
    ''' than propagating. Characters outside 7-bit ASCII are encoded as '?'.
    ''' </summary>
    Public Function CryptXmlStringToBase64(ByVal pXmlString As String) As String
        Dim Encoder As New System.Text.ASCIIEncoding
        Dim strResult As String = ""
        Try
            '' Create Key and Vector for the encryption of the token
            Using myRijndael As New System.Security.Cryptography.RijndaelManaged
                Dim Key() As Byte, IV() As Byte
                Dim encryptor As System.Security.Cryptography.ICryptoTransform

                ' Same derivation as in DeCryptXmlStringFromBase64, so a token written here
                ' decrypts there.
                Key = CreateKey(ENCRYPTION_PASSWORD)
                IV = CreateIV(ENCRYPTION_PASSWORD)
                encryptor = myRijndael.CreateEncryptor(Key, IV)

                '' Create the streams used for encryption.
                Using msEncrypt As New System.IO.MemoryStream()
                    Dim csEncrypt As New System.Security.Cryptography.CryptoStream(msEncrypt, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                    Dim encrypted() As Byte

                    '' Write all data to the stream.
                    Dim toEncrypt() As Byte = Encoder.GetBytes(pXmlString)

                    csEncrypt.Write(toEncrypt, 0, toEncrypt.Length)
                    ' Pads and emits the final block; without it the memory stream would lack the
                    ' last block. Worked example: 20 input bytes pad to 32 bytes of ciphertext,
                    ' and 32 input bytes become 48 because PKCS7 then adds a whole padding block.
                    csEncrypt.FlushFinalBlock()
                    encrypted = msEncrypt.ToArray

                    ' Base64 lets the binary ciphertext be stored as a registry string; 32 bytes
                    ' become 44 characters.
                    strResult = Convert.ToBase64String(encrypted)

                End Using
            End Using
        Catch ex As Exception
            strResult = ""
        End Try

        '' Return the encrypted bytes from the memory stream.
        Return strResult
    End Function

    ''' <summary>
    ''' Reverses CryptXmlStringToBase64: Base64-decode, decrypt with the same key and IV, then
    ''' ASCII-decode. Any failure, such as bad Base64 or bad padding, returns an empty string
    ''' instead of throwing.
    ''' </summary>
    Public Function DeCryptXmlStringFromBase64(ByVal pXmlStringBase64Crypted As String) As String
        Dim Encoder As New System.Text.ASCIIEncoding
        Dim strResult As String = ""
        Try
            '' Create Key and Vector for the decryption of the token
            Using myRijndael As New System.Security.Cryptography.RijndaelManaged
                Dim Key() As Byte, IV() As Byte
                Dim decryptor As System.Security.Cryptography.ICryptoTransform
                Dim toDecrypt() As Byte

                Key = CreateKey(ENCRYPTION_PASSWORD)
                IV = CreateIV(ENCRYPTION_PASSWORD)
                decryptor = myRijndael.CreateDecryptor(Key, IV)

                ' Text that is not valid Base64 throws FormatException here, which ends in the
                ' Catch.
                toDecrypt = Convert.FromBase64String(pXmlStringBase64Crypted)

                Using msEncrypt As New System.IO.MemoryStream(toDecrypt)
                    Dim csEncrypt As New System.Security.Cryptography.CryptoStream(msEncrypt, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)

                    ' A VB bound of n allocates n+1 bytes. Padding makes the plaintext shorter
                    ' than the ciphertext, so the buffer holds all of it after a single Read.
                    Dim fromEncrypt(toDecrypt.Length) As Byte

                    Dim bytesRead As Integer = csEncrypt.Read(fromEncrypt, 0, fromEncrypt.Length)
                    ' Only the bytes actually read are decoded, so the unused tail of the buffer
                    ' is ignored.
                    Dim s As String = Encoder.GetString(fromEncrypt, 0, bytesRead)
                    strResult = Trim(s.Trim)

                End Using

            End Using
        Catch ex As Exception
            strResult = ""
        End Try

        Return strResult
    End Function

    Public Property Assessor_Number() As String
        Get
            Return m_Assessor_Number
        End Get
        Set(ByVal Value As String)
            m_Assessor_Number = Value
        End Set
    End Property

    Public Property CC_Validation_Code() As String
        Get
            Return m_CC_Validation_Code
        End Get
        Set(ByVal Value As String)
            m_CC_Validation_Code = Value
        End Set
    End Property

    Public Property EPC_Timestamp() As Date
        Get
            Return m_EPC_Timestamp
        End Get
        Set(ByVal Value As Date)
            m_EPC_Timestamp = Value
        End Set
    End Property

    Public Property ProjectName() As String
        Get
            Return m_ProjectName
        End Get
        Set(ByVal Value As String)
            m_ProjectName = Value
        End Set
    End Property

    Public Property BuildingType() As String
        Get
            Return m_BuildingType
        End Get
        Set(ByVal Value As String)
            m_BuildingType = Value
        End Set
    End Property

    Public Property Floorarea() As Single
        Get
            Return m_Floorarea
        End Get
        Set(ByVal Value As Single)
            m_Floorarea = Value
        End Set
    End Property

    Public Property TypeOfAnalysis() As String
        Get
            Return m_TypeOfAnalysis
        End Get
        Set(ByVal Value As String)
            m_TypeOfAnalysis = Value
        End Set
    End Property

    Public Property Product() As String
        Get
            Return m_Product
        End Get
        Set(ByVal Value As String)
            m_Product = Value
        End Set
    End Property

    Public Property CreditsUsed() As Integer
        Get
            Return m_CreditsUsed
        End Get
        Set(ByVal Value As Integer)
            m_CreditsUsed = Value
        End Set
    End Property

    ''' <summary>
    ''' Produces an XML declaration, then a PayPerClickTokenData root with ten child elements in
    ''' fixed order, for example &lt;Floorarea&gt;123.5&lt;/Floorarea&gt;. FillFromXmlString reads
    ''' them back by the same names.
    ''' </summary>
    Public Function GenerateXMLString() As String
        Dim xmlTokenDocument As New System.Xml.XmlDocument
        Dim xmlDeclaration As System.Xml.XmlDeclaration
        Dim xmlRoot As System.Xml.XmlElement
        Dim XmlDocumentContent As String = ""

        xmlDeclaration = xmlTokenDocument.CreateXmlDeclaration("1.0", "UTF-8", vbNullString)
        xmlTokenDocument.AppendChild(xmlDeclaration)

        xmlRoot = xmlTokenDocument.CreateElement("PayPerClickTokenData")
        xmlTokenDocument.AppendChild(xmlRoot)

        AddElement(xmlTokenDocument, xmlRoot, "Assessor_Number", Assessor_Number)
        AddElement(xmlTokenDocument, xmlRoot, "CC_Validation_Code", CC_Validation_Code)
        ' Overload resolution picks the Date version here and the Single version for Floorarea;
        ' the other fields use the String version.
        AddElement(xmlTokenDocument, xmlRoot, "EPC_Timestamp", EPC_Timestamp)
        AddElement(xmlTokenDocument, xmlRoot, "ProjectName", ProjectName)
        AddElement(xmlTokenDocument, xmlRoot, "BuildingType", BuildingType)
        AddElement(xmlTokenDocument, xmlRoot, "Floorarea", Floorarea)
        AddElement(xmlTokenDocument, xmlRoot, "TypeOfAnalysis", TypeOfAnalysis)
        AddElement(xmlTokenDocument, xmlRoot, "Product", Product)
        ' Converted to text so the String overload is used; it is read back with CInt.
        AddElement(xmlTokenDocument, xmlRoot, "CreditsUsed", CreditsUsed.ToString)
        AddElement(xmlTokenDocument, xmlRoot, "VERSION", CStr(PAY_PER_CLICK_TOKEN_VERSION))

        XmlDocumentContent = xmlTokenDocument.OuterXml

        Return XmlDocumentContent

    End Function

    ''' <summary>
    ''' True only when the subkey exists, the value exists and it is not blank after trimming. After
    ''' Remove writes an empty string, this returns False.
    ''' </summary>
    Public Function Exist() As Boolean

        Dim retData As String = ""
        Dim retVal As Boolean = False

        Dim oResult As Object = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data", "CheckingData")
        If oResult Is Nothing Then
            retVal = False
        Else
            retData = oResult.ToString
            retVal = Not (String.Compare(Trim(retData), "") = 0)
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Blanks the stored value rather than deleting it, which Exist then treats as no token.
    ''' Returns False if the registry write throws, for example without write access to
    ''' LocalMachine.
    ''' </summary>
    Public Function Remove() As Boolean
        Dim retVal As Boolean
        Try
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data", "CheckingData", "")
            retVal = True
        Catch ex As Exception
            retVal = False
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Returns True both when a token was read and when none is stored; False means an exception
    ''' occurred. Trace: a stored value that is not valid Base64 decrypts to an empty string,
    ''' LoadXml then throws, and the result is False with the fields at their cleared defaults.
    ''' </summary>
    Public Function Load() As Boolean

        Dim strToken As String = ""
        Dim strTokenUnCrypted As String = ""
        Dim retVal As Boolean = True

        Try

            ClearMembers()

            If Exist() Then

                strToken = GetFromRegistry(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data", "CheckingData", "")
                strTokenUnCrypted = DeCryptXmlStringFromBase64(strToken)
                FillFromXmlString(strTokenUnCrypted)

                retVal = True
            Else
                retVal = True
            End If

        Catch ex As Exception
            retVal = False
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Returns False only when something in the chain throws. If encryption fails it returns an
    ''' empty string, and that empty value is what gets stored.
    ''' </summary>
    Public Function Save() As Boolean
        Dim strToken As String = ""
        Dim strTokenUnCrypted As String = ""
        Dim retVal As Boolean = True

        Try
            strTokenUnCrypted = GenerateXMLString()
            strToken = CryptXmlStringToBase64(strTokenUnCrypted)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data", "CheckingData", strToken)
            retVal = True
        Catch ex As Exception
            retVal = False
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Returns the stored value as text, or sDefault when the subkey or the value is missing.
    ''' </summary>
    Private Function GetFromRegistry(ByRef oKey As Microsoft.Win32.RegistryKey, ByVal sSubKey As String, ByVal sValueName As String, ByVal sDefault As String) _
  As String
        Dim oTempValue As Object = GetRegistryValue(oKey, sSubKey, sValueName)
        If oTempValue IsNot Nothing Then
            Return oTempValue.ToString
        Else
            Return sDefault
        End If
    End Function

    ''' <summary>
    ''' Opens the subkey read-only and closes it in Finally, even after the Return. Returns Nothing
    ''' when either the subkey or the named value is missing; other exceptions, such as access
    ''' errors, reach the caller.
    ''' </summary>
    Private Shared Function GetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, _
                                             ByVal sSubKey As String, _
                                             ByVal sValueName As String) As Object
        Dim _oKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            _oKey = oKey.OpenSubKey(sSubKey, False)
            If _oKey IsNot Nothing Then
                Return _oKey.GetValue(sValueName)
            Else
                Return Nothing
            End If
        Finally
            If _oKey IsNot Nothing Then _
                _oKey.Close()
        End Try
    End Function

    ''' <summary>
    ''' CreateSubKey opens the subkey for writing or creates it, and the value is stored as a
    ''' string. Exceptions from this first block reach Save or Remove.
    ''' </summary>
    Private Shared Sub SetRegistryValue(ByRef oKey As Microsoft.Win32.RegistryKey, _
                                       ByVal sSubKey As String, _
                                       ByVal sValueName As String, _
                                       ByVal sValueSetting As String)
        Dim _oKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            _oKey = oKey.CreateSubKey(sSubKey)
            If _oKey IsNot Nothing Then
                _oKey.SetValue(sValueName, sValueSetting)
            End If
        Finally
            If _oKey IsNot Nothing Then
                _oKey.Close()
            End If
        End Try
        ' Always targets the fixed data subkey, whatever sSubKey was. Failures are ignored, so a
        ' completed write still counts as success.
        Try
            RegistrySecurity.RegistrySecurity.AddRightsForEveryOneRegistryKey("Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' LoadXml throws on empty or malformed text. Each field is then read through the same element
    ''' names GenerateXMLString writes. Missing nodes give each getter's default, except
    ''' CreditsUsed.
    ''' </summary>
    Private Sub FillFromXmlString(ByVal pXmlString As String)

        Dim doc As New Xml.XmlDocument
        Dim TokenVersion As Integer
        Dim strTokenVersion As String = ""

        doc.LoadXml(pXmlString)


        strTokenVersion = GetNodeValueString(doc, "//PayPerClickTokenData/VERSION")
        TokenVersion = Val(strTokenVersion)
        If PAY_PER_CLICK_TOKEN_VERSION = 1 Then
            Assessor_Number = GetNodeValueString(doc, "//PayPerClickTokenData/Assessor_Number")
            CC_Validation_Code = GetNodeValueString(doc, "//PayPerClickTokenData/CC_Validation_Code")
            EPC_Timestamp = GetNodeValueDate(doc, "//PayPerClickTokenData/EPC_Timestamp")
            ProjectName = GetNodeValueString(doc, "//PayPerClickTokenData/ProjectName")
            BuildingType = GetNodeValueString(doc, "//PayPerClickTokenData/BuildingType")
            Floorarea = GetNodeValueSingle(doc, "//PayPerClickTokenData/Floorarea")
            TypeOfAnalysis = GetNodeValueString(doc, "//PayPerClickTokenData/TypeOfAnalysis")
            Product = GetNodeValueString(doc, "//PayPerClickTokenData/Product")
            ' CInt turns "3" into 3, but a missing node yields "", which throws
            ' InvalidCastException.
            CreditsUsed = CInt(GetNodeValueString(doc, "//PayPerClickTokenData/CreditsUsed"))
        End If

    End Sub

    ''' <summary>
    ''' Setting InnerText escapes markup characters such as &amp; and &lt;, so any string
    ''' round-trips.
    ''' </summary>
    Public Shared Sub AddElement(ByRef pXmlDoc As System.Xml.XmlDocument, ByRef pXmlElemTop As System.Xml.XmlElement, ByVal pXmlElemTag As String, ByVal pXmlElemText As String)

        Dim child As System.Xml.XmlElement

        child = pXmlDoc.CreateElement(pXmlElemTag)

        child.InnerText = pXmlElemText
        pXmlElemTop.AppendChild(child)
    End Sub

    Public Shared Sub AddElement(ByRef pXmlDoc As System.Xml.XmlDocument, ByRef pXmlElemTop As System.Xml.XmlElement, ByVal pXmlElemTag As String, ByVal pXmlElemSingle As Single)

        Dim child As System.Xml.XmlElement

        child = pXmlDoc.CreateElement(pXmlElemTag)

        ' Under a decimal-comma culture, 123.5 prints as "123,5" and is stored as "123.5". That is
        ' the culture-independent form XmlConvert.ToSingle accepts in GetNodeValueSingle; "123,5"
        ' would read back as 0.
        child.InnerText = pXmlElemSingle.ToString.Replace(",", ".")
        pXmlElemTop.AppendChild(child)
    End Sub

    Public Shared Sub AddElement(ByRef pXmlDoc As System.Xml.XmlDocument, ByRef pXmlElemTop As System.Xml.XmlElement, ByVal pXmlElemTag As String, ByVal pXmlElemDateTime As Date)

        Dim child As System.Xml.XmlElement

        child = pXmlDoc.CreateElement(pXmlElemTag)

        ' Must match the pattern GetNodeValueDate parses. Only whole seconds are kept, so
        ' fractions of a second are lost.
        child.InnerText = pXmlElemDateTime.ToString("yyyy-MM-dd HH:mm:ss")

        pXmlElemTop.AppendChild(child)
    End Sub

    ''' <summary>
    ''' Yields 0 when the node is missing or empty, or when its text is not a valid XML float.
    ''' </summary>
    Private Shared Function GetNodeValueSingle(ByRef pXmlDoc As Xml.XmlDocument, ByVal pXpath As String) As Single
        Dim Ergebnis As Single = 0.0
        Dim xmlnode As Xml.XmlNode

        xmlnode = pXmlDoc.SelectSingleNode(pXpath)
        If Not xmlnode Is Nothing Then
            Try
                If xmlnode.InnerText <> "" Then
                    Ergebnis = Xml.XmlConvert.ToSingle(xmlnode.InnerText)
                Else
                    Ergebnis = 0.0
                End If
            Catch ex As Exception
                Ergebnis = 0.0
            End Try
        End If

        Return Ergebnis
    End Function

    ''' <summary>
    ''' Returns the text of the first matching node, or an empty string if none matches.
    ''' </summary>
    Private Shared Function GetNodeValueString(ByRef pXmlDoc As Xml.XmlDocument, ByVal pXpath As String) As String
        Dim Ergebnis As String = ""
        Dim xmlnode As Xml.XmlNode

        xmlnode = pXmlDoc.SelectSingleNode(pXpath)
        If Not xmlnode Is Nothing Then
            Ergebnis = xmlnode.InnerText
        End If

        Return Ergebnis
    End Function

    ''' <summary>
    ''' Falls back to 1900-01-01 when the node is missing or empty, or when its text does not fit
    ''' the yyyy-MM-dd HH:mm:ss pattern.
    ''' </summary>
    Private Shared Function GetNodeValueDate(ByRef pXmlDoc As Xml.XmlDocument, ByVal pXpath As String) As Date
        Dim Ergebnis As Date = DateSerial(1900, 1, 1)
        Dim xmlnode As Xml.XmlNode

        xmlnode = pXmlDoc.SelectSingleNode(pXpath)
        If Not xmlnode Is Nothing Then
            If xmlnode.InnerText <> "" Then
                Try
                    Ergebnis = Xml.XmlConvert.ToDateTime(xmlnode.InnerText, "yyyy-MM-dd HH:mm:ss")
                Catch ex As Exception
                    Ergebnis = DateSerial(1900, 1, 1)
                End Try
            End If
        End If

        Return Ergebnis
    End Function

    '' Method to create a key for the encryption of the token
    '' Paramter: stringen used as password
    '' Returns the Key as byte array
    Private Shared Function CreateKey(ByVal strPassword As String) As Byte()

        Dim chrData() As Char = strPassword.ToCharArray
        ' With a VB array bound, the byte array gets exactly one slot per character: 10 characters
        ' give bound 9 and 10 bytes.
        Dim intLength As Integer = chrData.GetUpperBound(0)
        Dim bytDataToHash(intLength) As Byte
        Dim i As Integer

        For i = 0 To chrData.GetUpperBound(0)
            ' Each character's Asc code becomes one byte of the hash input.
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        Using SHA512 As New System.Security.Cryptography.SHA512Managed
            ' The hashed password is returned as 64 bytes (512 bits), but the Key needs to be only 32 bytes (256 bits). So we shorten the hashed password down by half
            Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
            ' CreateKey and CreateIV hash identical input, so the key and IV are non-overlapping
            ' slices of one digest. The key is bytes 0–31, the IV is bytes 32–47, and bytes 48–63
            ' go unused. A 32-byte key makes Rijndael run with a 256-bit key.
            Dim bytResult2(31) As Byte
            For i = 0 To 31
                bytResult2(i) = bytResult(i)
            Next

            Return bytResult2
        End Using

    End Function

    '' Method to create a Initialization Vector for the encryption of the token
    '' Paramter: stringen used as password
    '' Returns the IV as byte array
    Private Shared Function CreateIV(ByVal strPassword As String) As Byte()

        Dim chrData() As Char = strPassword.ToCharArray
        Dim intLength As Integer = chrData.GetUpperBound(0)
        ' Same input bytes as in CreateKey, so the digest, and therefore the IV, is the same each
        ' time for a given password.
        Dim bytDataToHash(intLength) As Byte
        Dim i As Integer

        For i = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        Using SHA512 As New System.Security.Cryptography.SHA512Managed
            ' The hashed password is returned as 64 bytes (512 bits), but the IV needs to be only 16 bytes (128 bits). So we shorten the hashed password down by the half and take the Bytes 33 to 48
            Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
            Dim bytResult2(15) As Byte
            ' The offset moves source bytes 32..47 into slots 0..15.
            For i = 32 To 47
                bytResult2(i - 32) = bytResult(i)
            Next

            ' Assigning to the function name sets the return value; the Using block still disposes
            ' the hasher on exit.
            CreateIV = bytResult2
        End Using

    End Function

End Class
