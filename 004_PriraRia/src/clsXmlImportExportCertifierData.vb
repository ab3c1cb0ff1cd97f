' Holds one set of certifier contact, accreditation, insurance, related-party disclosure and
' transaction-type values, and moves them between public properties and an XML file whose root
' element is BDCC_CertifierData. Load parses a file into the shared XmlDocument and reads the
' schema name from the root element's xsi:noNamespaceSchemaLocation attribute. It accepts only the
' five BDCC_CertifierData_000n.xsd names, validates against the matching schema from the
' application's XmlSchemas\CertifierData folder, and only then copies node values into the fields
' through that schema's fill routine. Save does the reverse: it rebuilds the XmlDocument from the
' current properties in the 0005 layout and writes it to disk. Construction and ClearProperties
' both leave every string field empty and both dates at DateSerial(1900, 1, 1), and Load clears
' first, so a rejected file leaves that blank state behind.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml
Imports CarbonCheckDotNet
Imports CarbonCheck2010
Imports PriraRia.MenuItem_NewCalculatorRoundingArea
Imports PriraRia.General

''' <summary>
''' The private fields serve both directions: Load writes them through FillProperties, callers read
''' and change them through the public properties, and SaveProperties reads them back through those
''' same properties when it builds the output document.
''' </summary>
Public Class clsXmlImportExportCertifierData

    ''' <summary>
    ''' Backing fields for the public properties at the end of the class; each string field holds an
    ''' empty string rather than Nothing, except after CleanUp.
    ''' </summary>
    Private m_strCertifierPhoneNo As String
    Private m_strCertifierName As String
    Private m_strCertifierEmailAddress As String
    Private m_strCertifierAddress As String
    Private m_strCertifierCity As String
    Private m_strCertifierPostCode As String
    Private m_strCertifierCounty As String
    Private m_strCertifierRegistrationNumber As String
    Private m_strCertifierAccreditationScheme As String
    Private m_strCertifierAccreditationSchemeWebSite As String
    Private m_strCertifierQualifications As String
    Private m_strCertifierStatus As String
    Private m_strCertifierEmpTradingName As String
    Private m_strCertifierEmpTradingAddress As String
    Private m_strCertifierEmpTradingNumber As String
    Private m_strCertifierInsurerCompany As String
    Private m_strCertifierInsurerPolicyNumber As String
    ''' <summary>
    ''' Both insurance dates use DateSerial(1900, 1, 1) as their empty value, and GetNodeValueDate
    ''' returns that same value for a missing, empty or unparsable node.
    ''' </summary>
    Private m_datCertifierInsurerEffectiveDate As DateTime
    Private m_datCertifierInsurerExpiryDate As DateTime
    ''' <summary>
    ''' Kept as a String despite its prefix; it is read and written as the raw element text, and
    ''' this class does no numeric conversion on it.
    ''' </summary>
    Private m_lngCertifierInsurerPILimit As String
    Private m_strCertifierRelatedPartyDisclosure_FREE_TEXT As String
    Private m_strCertifierRelatedPartyDisclosure_COMBO As String
    ''' <summary>
    ''' Filled only by the 0003, 0004 and 0005 fill routines; the 0001 and 0002 routines set it to
    ''' an empty string.
    ''' </summary>
    Private m_strCertifierTransactionType As String

    ''' <summary>
    ''' Last path passed to Load or Save; Load assigns it before checking that the file exists.
    ''' </summary>
    Private _fileName As String
    ''' <summary>
    ''' The document that every XPath read runs against. Load fills it, and SaveProperties replaces
    ''' it with a newly built tree, so after Save it reflects the written file rather than any
    ''' earlier loaded one.
    ''' </summary>
    Private _document As XmlDocument

    ''' <summary>
    ''' Sets every value to Nothing, including the XmlDocument, rather than to the empty defaults.
    ''' Afterwards the XPath helpers have no document to query, so the object needs ClearProperties,
    ''' Load (which calls ClearProperties first) or Save (which builds a new document) before
    ''' further use, and property getters may return Nothing instead of an empty string.
    ''' </summary>
    Public Sub CleanUp()
        m_strCertifierEmailAddress = Nothing
        m_strCertifierPhoneNo = Nothing
        m_strCertifierName = Nothing
        m_strCertifierAddress = Nothing
        m_strCertifierCity = Nothing
        m_strCertifierPostCode = Nothing
        m_strCertifierCounty = Nothing
        m_strCertifierRegistrationNumber = Nothing
        m_strCertifierAccreditationScheme = Nothing
        m_strCertifierAccreditationSchemeWebSite = Nothing
        m_strCertifierQualifications = Nothing
        m_strCertifierStatus = Nothing
        m_strCertifierEmpTradingName = Nothing
        m_strCertifierEmpTradingAddress = Nothing
        m_strCertifierEmpTradingNumber = Nothing
        m_strCertifierInsurerCompany = Nothing
        m_strCertifierInsurerPolicyNumber = Nothing
        m_datCertifierInsurerEffectiveDate = Nothing
        m_datCertifierInsurerExpiryDate = Nothing
        m_lngCertifierInsurerPILimit = Nothing
        m_strCertifierRelatedPartyDisclosure_COMBO = Nothing
        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = Nothing

        _fileName = Nothing
        _document = Nothing
        _Referenced_XsdFileName = Nothing
    End Sub
    ''' <summary>
    ''' Runs the XPath against the whole document and returns the InnerText of the first match, so
    ''' text in nested child elements is joined together. An element absent from the file gives an
    ''' empty string instead of an error, which lets one fill routine run over files that omit
    ''' optional elements.
    ''' </summary>
    Private Function GetNodeValueString(ByVal pXpath As String) As String
        Dim retval As String = ""
        ' SelectSingleNode runs without a namespace manager, so these paths match only elements in
        ' no namespace, which is how SaveProperties creates them.
        Dim selectedNode As XmlNode = _document.SelectSingleNode(pXpath)
        If Not (selectedNode Is Nothing) Then
            retval = selectedNode.InnerText
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns the parsed date, or DateSerial(1900, 1, 1) when the node is missing, its text is
    ''' empty, or XmlConvert cannot parse it; parse errors are caught here and never reach Load.
    ''' </summary>
    Private Function GetNodeValueDate(ByVal pXpath As String) As DateTime
        Dim retval As Date = DateSerial(1900, 1, 1)

        Dim selectedNode As XmlNode = _document.SelectSingleNode(pXpath)

        If Not (selectedNode Is Nothing) Then
            ' Empty text is tested first so that a present but blank date element yields the
            ' default without raising and catching an exception.
            If selectedNode.InnerText <> "" Then
                Try
                    ' Save writes only year-month-day text, which parses back here as midnight of
                    ' that day.
                    retval = XmlConvert.ToDateTime(selectedNode.InnerText, XmlDateTimeSerializationMode.RoundtripKind)
                Catch ex As Exception
                    retval = DateSerial(1900, 1, 1)
                End Try
            End If
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Sets each field to its empty value and creates an XmlDocument, then calls ClearProperties,
    ''' which assigns the same values again, so a new object is in the same blank state that Load
    ''' starts from.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        m_strCertifierPhoneNo = ""
        m_strCertifierName = ""
        m_strCertifierEmailAddress = ""
        m_strCertifierAddress = ""
        m_strCertifierCity = ""
        m_strCertifierPostCode = ""
        m_strCertifierCounty = ""
        m_strCertifierRegistrationNumber = ""
        m_strCertifierAccreditationScheme = ""
        m_strCertifierAccreditationSchemeWebSite = ""
        m_strCertifierQualifications = ""
        m_strCertifierStatus = ""
        m_strCertifierEmpTradingName = ""
        m_strCertifierEmpTradingAddress = ""
        m_strCertifierEmpTradingNumber = ""
        m_strCertifierInsurerCompany = ""
        m_strCertifierInsurerPolicyNumber = ""
        m_datCertifierInsurerEffectiveDate = DateSerial(1900, 1, 1)
        m_datCertifierInsurerExpiryDate = DateSerial(1900, 1, 1)
        m_lngCertifierInsurerPILimit = ""
        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = ""
        m_strCertifierRelatedPartyDisclosure_COMBO = ""
        m_strCertifierTransactionType = ""
        _fileName = ""
        _document = New XmlDocument
        _Referenced_XsdFileName = ""

        Call ClearProperties()
    End Sub
    ''' <summary>
    ''' Resets to the blank state: a new empty XmlDocument, no file name, no referenced schema name,
    ''' empty strings and the DateSerial(1900, 1, 1) dates. Load calls it first so that values from
    ''' an earlier import never survive a later failed one.
    ''' </summary>
    Public Sub ClearProperties()
        _document = New XmlDocument
        _fileName = ""

        _Referenced_XsdFileName = ""

        m_strCertifierEmailAddress = ""
        m_strCertifierName = ""
        m_strCertifierPhoneNo = ""
        m_strCertifierAddress = ""
        m_strCertifierCity = ""
        m_strCertifierPostCode = ""
        m_strCertifierCounty = ""
        m_strCertifierRegistrationNumber = ""
        m_strCertifierAccreditationScheme = ""
        m_strCertifierAccreditationSchemeWebSite = ""
        m_strCertifierQualifications = ""
        m_strCertifierStatus = ""
        m_strCertifierEmpTradingName = ""
        m_strCertifierEmpTradingAddress = ""
        m_strCertifierEmpTradingNumber = ""
        m_strCertifierInsurerCompany = ""
        m_strCertifierInsurerPolicyNumber = ""
        m_datCertifierInsurerEffectiveDate = DateSerial(1900, 1, 1)
        m_datCertifierInsurerExpiryDate = DateSerial(1900, 1, 1)
        m_lngCertifierInsurerPILimit = ""
        m_strCertifierRelatedPartyDisclosure_COMBO = ""
        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = ""
        m_strCertifierTransactionType = ""
    End Sub
    ''' <summary>
    ''' Chooses the fill routine from the schema name. Both sides are trimmed and upper-cased, so
    ''' 'bdcc_certifierdata_0003.xsd ' would still match here, although Load only passes names it
    ''' has already matched exactly. A name outside the five leaves every property at the value
    ''' ClearProperties gave it.
    ''' </summary>
    Private Sub FillProperties(ByVal pXsdFileName As String)
        Dim s As String = Trim(UCase(pXsdFileName))

        If s = UCase("BDCC_CertifierData_0001.xsd") Then
            FillProperties_Certifier_XSD_FileName_0001()
        ElseIf s = UCase("BDCC_CertifierData_0002.xsd") Then
            FillProperties_Certifier_XSD_FileName_0002()
        ElseIf s = UCase("BDCC_CertifierData_0003.xsd") Then
            FillProperties_Certifier_XSD_FileName_0003()
        ElseIf s = UCase("BDCC_CertifierData_0004.xsd") Then
            FillProperties_Certifier_XSD_FileName_0004()
        ElseIf s = UCase("BDCC_CertifierData_0005.xsd") Then
            FillProperties_Certifier_XSD_FileName_0005()
        End If
    End Sub
    ''' <summary>
    ''' Reads the first layout: values sit under the CertifierGeneral, CertifierInsurance and
    ''' CertifierRelatedPartyDisclosure groups, and fields this layout does not carry are set to
    ''' empty strings explicitly, so nothing from a previous state leaks through.
    ''' </summary>
    Private Sub FillProperties_Certifier_XSD_FileName_0001()
        ' This function fills the certifier data properties
        ' from the XML certifier data document for the XSD file "BDCC_CertifierData_0001.xsd".

        m_strCertifierName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierName")
        m_strCertifierPhoneNo = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPhoneNo")
        m_strCertifierAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAddress")
        m_strCertifierCity = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCity")
        m_strCertifierPostCode = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPostCode")
        m_strCertifierCounty = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCounty")
        m_strCertifierRegistrationNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierRegistrationNumber")
        m_strCertifierAccreditationScheme = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationScheme")
        m_strCertifierQualifications = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierQualifications")
        m_strCertifierStatus = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierStatus")
        m_strCertifierEmpTradingName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingName")
        m_strCertifierEmpTradingAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingAddress")
        m_strCertifierEmpTradingNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingNumber")


        ' Insurance values live in their own group; the two dates go through GetNodeValueDate, and
        ' the PI limit stays text.
        m_strCertifierInsurerCompany = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerCompany")
        m_strCertifierInsurerPolicyNumber = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPolicyNumber")
        m_datCertifierInsurerEffectiveDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerEffectiveDate")
        m_datCertifierInsurerExpiryDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerExpiryDate")
        m_lngCertifierInsurerPILimit = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPILimit")

        ' In this layout the disclosure is one element named like its parent, hence the repeated
        ' path segment; its text goes to the free-text field and the combo value has no
        ' counterpart.
        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure")
        m_strCertifierRelatedPartyDisclosure_COMBO = ""

        ' This layout has no transaction type element.
        m_strCertifierTransactionType = ""

        ' email address
        ' accreditation scheme website address
        m_strCertifierEmailAddress = ""
        m_strCertifierAccreditationSchemeWebSite = ""
    End Sub
    ''' <summary>
    ''' Reads the same paths and blanks the same fields as the 0001 routine, so files referencing
    ''' either schema produce identical property values.
    ''' </summary>
    Private Sub FillProperties_Certifier_XSD_FileName_0002()
        ' This function fills the certifier data properties
        ' from the XML certifier data document for the XSD file "BDCC_CertifierData_0002.xsd".

        m_strCertifierName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierName")
        m_strCertifierPhoneNo = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPhoneNo")
        m_strCertifierAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAddress")
        m_strCertifierCity = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCity")
        m_strCertifierPostCode = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPostCode")
        m_strCertifierCounty = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCounty")
        m_strCertifierRegistrationNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierRegistrationNumber")
        m_strCertifierAccreditationScheme = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationScheme")
        m_strCertifierQualifications = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierQualifications")
        m_strCertifierStatus = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierStatus")
        m_strCertifierEmpTradingName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingName")
        m_strCertifierEmpTradingAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingAddress")
        m_strCertifierEmpTradingNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingNumber")


        m_strCertifierInsurerCompany = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerCompany")
        m_strCertifierInsurerPolicyNumber = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPolicyNumber")
        m_datCertifierInsurerEffectiveDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerEffectiveDate")
        m_datCertifierInsurerExpiryDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerExpiryDate")
        m_lngCertifierInsurerPILimit = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPILimit")

        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure")
        m_strCertifierRelatedPartyDisclosure_COMBO = ""

        m_strCertifierTransactionType = ""

        ' email address
        ' accreditation scheme website address
        m_strCertifierEmailAddress = ""
        m_strCertifierAccreditationSchemeWebSite = ""
    End Sub
    ''' <summary>
    ''' From this layout on, the disclosure is split into separate _FREE_TEXT and _COMBO child
    ''' elements and a CertifierTransactionType group appears; email address and scheme website are
    ''' still absent and stay empty.
    ''' </summary>
    Private Sub FillProperties_Certifier_XSD_FileName_0003()
        ' This function fills the certifier data properties
        ' from the XML certifier data document for the XSD file "BDCC_CertifierData_0003.xsd".

        m_strCertifierName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierName")
        m_strCertifierPhoneNo = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPhoneNo")
        m_strCertifierAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAddress")
        m_strCertifierCity = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCity")
        m_strCertifierPostCode = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPostCode")
        m_strCertifierCounty = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCounty")
        m_strCertifierRegistrationNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierRegistrationNumber")
        m_strCertifierAccreditationScheme = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationScheme")
        m_strCertifierQualifications = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierQualifications")
        m_strCertifierStatus = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierStatus")
        m_strCertifierEmpTradingName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingName")
        m_strCertifierEmpTradingAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingAddress")
        m_strCertifierEmpTradingNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingNumber")


        m_strCertifierInsurerCompany = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerCompany")
        m_strCertifierInsurerPolicyNumber = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPolicyNumber")
        m_datCertifierInsurerEffectiveDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerEffectiveDate")
        m_datCertifierInsurerExpiryDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerExpiryDate")
        m_lngCertifierInsurerPILimit = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPILimit")

        ' These element names carry the _FREE_TEXT and _COMBO suffixes, unlike the single
        ' disclosure element read for 0001 and 0002.
        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_FREE_TEXT")
        m_strCertifierRelatedPartyDisclosure_COMBO = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_COMBO")

        ' The path repeats the name because the value element sits inside a parent group of the
        ' same name, the same nesting SaveProperties writes.
        m_strCertifierTransactionType = GetNodeValueString("/BDCC_CertifierData/CertifierTransactionType/CertifierTransactionType")

        ' email address
        ' accreditation scheme website address
        m_strCertifierEmailAddress = ""
        m_strCertifierAccreditationSchemeWebSite = ""
    End Sub
    ''' <summary>
    ''' Uses the same paths as the 0003 routine, so files referencing 0003 or 0004 produce the same
    ''' property values.
    ''' </summary>
    Private Sub FillProperties_Certifier_XSD_FileName_0004()
        ' This function fills the certifier data properties
        ' from the XML certifier data document for the XSD file "BDCC_CertifierData_0004.xsd".

        m_strCertifierName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierName")
        m_strCertifierPhoneNo = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPhoneNo")
        m_strCertifierAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAddress")
        m_strCertifierCity = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCity")
        m_strCertifierPostCode = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPostCode")
        m_strCertifierCounty = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCounty")
        m_strCertifierRegistrationNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierRegistrationNumber")
        m_strCertifierAccreditationScheme = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationScheme")
        m_strCertifierQualifications = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierQualifications")
        m_strCertifierStatus = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierStatus")
        m_strCertifierEmpTradingName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingName")
        m_strCertifierEmpTradingAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingAddress")
        m_strCertifierEmpTradingNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingNumber")


        m_strCertifierInsurerCompany = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerCompany")
        m_strCertifierInsurerPolicyNumber = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPolicyNumber")
        m_datCertifierInsurerEffectiveDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerEffectiveDate")
        m_datCertifierInsurerExpiryDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerExpiryDate")
        m_lngCertifierInsurerPILimit = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPILimit")

        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_FREE_TEXT")
        m_strCertifierRelatedPartyDisclosure_COMBO = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_COMBO")

        m_strCertifierTransactionType = GetNodeValueString("/BDCC_CertifierData/CertifierTransactionType/CertifierTransactionType")

        ' email address
        ' accreditation scheme website address
        m_strCertifierEmailAddress = ""
        m_strCertifierAccreditationSchemeWebSite = ""
    End Sub
    ''' <summary>
    ''' The only fill routine that reads every field; its paths match the structure SaveProperties
    ''' writes, so a file saved by this class reloads through this routine.
    ''' </summary>
    Private Sub FillProperties_Certifier_XSD_FileName_0005()
        ' This function fills the certifier data properties
        ' from the XML certifier data document for the XSD file "BDCC_CertifierData_0005.xsd".

        m_strCertifierName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierName")
        m_strCertifierPhoneNo = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPhoneNo")
        m_strCertifierAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAddress")
        m_strCertifierCity = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCity")
        m_strCertifierPostCode = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierPostCode")
        m_strCertifierCounty = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierCounty")
        m_strCertifierRegistrationNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierRegistrationNumber")
        m_strCertifierAccreditationScheme = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationScheme")
        m_strCertifierQualifications = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierQualifications")
        m_strCertifierStatus = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierStatus")
        m_strCertifierEmpTradingName = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingName")
        m_strCertifierEmpTradingAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingAddress")
        m_strCertifierEmpTradingNumber = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmpTradingNumber")


        m_strCertifierInsurerCompany = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerCompany")
        m_strCertifierInsurerPolicyNumber = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPolicyNumber")
        m_datCertifierInsurerEffectiveDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerEffectiveDate")
        m_datCertifierInsurerExpiryDate = GetNodeValueDate("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerExpiryDate")
        m_lngCertifierInsurerPILimit = GetNodeValueString("/BDCC_CertifierData/CertifierInsurance/CertifierInsurerPILimit")

        m_strCertifierRelatedPartyDisclosure_FREE_TEXT = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_FREE_TEXT")
        m_strCertifierRelatedPartyDisclosure_COMBO = GetNodeValueString("/BDCC_CertifierData/CertifierRelatedPartyDisclosure/CertifierRelatedPartyDisclosure_COMBO")

        m_strCertifierTransactionType = GetNodeValueString("/BDCC_CertifierData/CertifierTransactionType/CertifierTransactionType")

        ' email address
        ' accreditation scheme website address
        m_strCertifierEmailAddress = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierEmailAddress")
        m_strCertifierAccreditationSchemeWebSite = GetNodeValueString("/BDCC_CertifierData/CertifierGeneral/CertifierAccreditationSchemeWebSite")
    End Sub
    ''' <summary>
    ''' Creates an element with the given tag, sets its text and appends it as the last child of
    ''' pElementTop, so the order of calls decides the element order in the output. Setting
    ''' InnerText stores the value as a text node, so characters such as &lt; and &amp; are escaped
    ''' on save. pDocument must own pElementTop, since AppendChild rejects a node from another
    ''' document.
    ''' </summary>
    Private Shared Sub AddElementString(ByRef pDocument As XmlDocument, ByRef pElementTop As XmlElement, ByVal pXmlElementTag As String, ByVal pXmlElementText As String)
        Dim nextelement As XmlElement = pDocument.CreateElement(pXmlElementTag)

        nextelement.InnerText = pXmlElementText
        pElementTop.AppendChild(nextelement)
    End Sub
    ''' <summary>
    ''' Same as AddElementString, but the value goes through ConvertDateToXmlDate, so only the
    ''' calendar day is stored and any time of day is lost.
    ''' </summary>
    Private Sub AddElementDateTime(ByRef pDocument As XmlDocument, ByRef pElementTop As XmlElement, ByVal pXmlElementTag As String, ByVal pXmlElementDate As DateTime)
        Dim nextelement As XmlElement = pDocument.CreateElement(pXmlElementTag)

        nextelement.InnerText = ConvertDateToXmlDate(pXmlElementDate)
        pElementTop.AppendChild(nextelement)
    End Sub
    ''' <summary>
    ''' Builds year-month-day text by padding the year to four digits and month and day to two, so
    ''' month 3 and day 5 end in '-03-05'. The time and kind of the DateTime are ignored. The
    ''' DateSerial(1900, 1, 1) default is written like any other date, so an unset date still
    ''' appears in the file.
    ''' </summary>
    Private Shared Function ConvertDateToXmlDate(ByVal pDate As DateTime) As String
        Dim retval As String = ""

        ' The fixed-width padded form is text that XmlConvert.ToDateTime accepts when
        ' GetNodeValueDate reads it back.
        retval = Format(Year(pDate), "0000") & "-" & Format(Month(pDate), "00") & "-" & Format(DateAndTime.Day(pDate), "00")

        Return retval
    End Function
    ''' <summary>
    ''' Replaces _document with a new tree built from the current values: XML declaration,
    ''' BDCC_CertifierData root with the schema reference, then four group elements and their value
    ''' elements. Values are read through the public properties, so whatever a caller assigned is
    ''' written even if it was never loaded. This only builds the tree in memory; Save writes it.
    ''' </summary>
    Private Sub SaveProperties()
        ' ****************************************
        ' Now create an empty version of the xml file
        ' ****************************************

        _document = New XmlDocument

        Dim attrib As XmlAttribute

        ' document element

        Dim documentelement As XmlElement = _document.CreateElement("BDCC_CertifierData")

        ' Passing the namespace URI with the prefixed name gives the attribute the xsi prefix
        ' bound to the XML Schema instance namespace, which is the qualified name GetXsdFileName
        ' later looks for. The value always names the 0005 schema, whatever schema the loaded file
        ' referenced.
        attrib = _document.CreateAttribute("xsi:noNamespaceSchemaLocation", "http://www.w3.org/2001/XMLSchema-instance")
        attrib.InnerText = "BDCC_CertifierData_0005.xsd"
        documentelement.Attributes.Append(attrib)

        ' Declares the xsi prefix on the root element, matching the namespace given to the
        ' schema-location attribute above.
        attrib = _document.CreateAttribute("xmlns:xsi")
        attrib.InnerText = "http://www.w3.org/2001/XMLSchema-instance"
        documentelement.Attributes.Append(attrib)

        ' xml declaration
        Dim xmldeclarationnode As XmlDeclaration = _document.CreateXmlDeclaration("1.0", "UTF-8", Nothing)

        ' The declaration is appended before the root element so it is the first node of the
        ' document, as XML requires.
        _document.AppendChild(xmldeclarationnode)

        _document.AppendChild(documentelement)

        ' ******************************************************
        ' *** BDCC_CertifierData
        ' ******************************************************

        ' Parent - CertifierGeneral
        Dim parentcertifiergeneral As XmlElement = _document.CreateElement("CertifierGeneral")
        ' Parent - CertifierInsurance
        Dim parentcertifierinsurance As XmlElement = _document.CreateElement("CertifierInsurance")
        ' Parent - CertifierRelatedPartyDisclosure
        Dim parentcertifierrelatedpartydisclosure As XmlElement = _document.CreateElement("CertifierRelatedPartyDisclosure")
        ' Parent - CertifierTransactionType
        Dim parentcertifiertransactiontype As XmlElement = _document.CreateElement("CertifierTransactionType")

        ' *** Parent - CertifierGeneral
        documentelement.AppendChild(parentcertifiergeneral)
        ' *** Parent - CertifierInsurance
        documentelement.AppendChild(parentcertifierinsurance)
        ' *** Parent - CertifierRelatedPartyDisclosure
        documentelement.AppendChild(parentcertifierrelatedpartydisclosure)
        ' *** Parent - CertifierTransactionType
        documentelement.AppendChild(parentcertifiertransactiontype)

        ' *** Child - CertifierGeneral

        AddElementString(_document, parentcertifiergeneral, "CertifierName", CertifierName)
        ' Email address and scheme website are written in every saved file, even though only 0005
        ' files supply them on load; an empty string still produces the element.
        AddElementString(_document, parentcertifiergeneral, "CertifierEmailAddress", CertifierEmailAddress)
        AddElementString(_document, parentcertifiergeneral, "CertifierPhoneNo", CertifierPhoneNo)
        AddElementString(_document, parentcertifiergeneral, "CertifierAddress", CertifierAddress)
        AddElementString(_document, parentcertifiergeneral, "CertifierCity", CertifierCity)
        AddElementString(_document, parentcertifiergeneral, "CertifierPostCode", CertifierPostCode)
        AddElementString(_document, parentcertifiergeneral, "CertifierCounty", CertifierCounty)
        AddElementString(_document, parentcertifiergeneral, "CertifierRegistrationNumber", CertifierRegistrationNumber)
        AddElementString(_document, parentcertifiergeneral, "CertifierAccreditationScheme", CertifierAccreditationScheme)
        AddElementString(_document, parentcertifiergeneral, "CertifierAccreditationSchemeWebSite", CertifierAccreditationSchemeWebSite)
        AddElementString(_document, parentcertifiergeneral, "CertifierQualifications", CertifierQualifications)
        AddElementString(_document, parentcertifiergeneral, "CertifierStatus", CertifierStatus)
        AddElementString(_document, parentcertifiergeneral, "CertifierEmpTradingName", CertifierEmpTradingName)
        AddElementString(_document, parentcertifiergeneral, "CertifierEmpTradingAddress", CertifierEmpTradingAddress)
        AddElementString(_document, parentcertifiergeneral, "CertifierEmpTradingNumber", CertifierEmpTradingNumber)

        ' *** Child - CertifierInsurance

        AddElementString(_document, parentcertifierinsurance, "CertifierInsurerCompany", CertifierInsurerCompany)
        AddElementString(_document, parentcertifierinsurance, "CertifierInsurerPolicyNumber", CertifierInsurerPolicyNumber)
        ' Dates go through AddElementDateTime, which keeps only the day.
        AddElementDateTime(_document, parentcertifierinsurance, "CertifierInsurerEffectiveDate", CertifierInsurerEffectiveDate)
        AddElementDateTime(_document, parentcertifierinsurance, "CertifierInsurerExpiryDate", CertifierInsurerExpiryDate)
        ' The PI limit is written as the raw text of its string property.
        AddElementString(_document, parentcertifierinsurance, "CertifierInsurerPILimit", CertifierInsurerPILimit)

        ' *** Child - CertifierRelatedPartyDisclosure

        AddElementString(_document, parentcertifierrelatedpartydisclosure, "CertifierRelatedPartyDisclosure_FREE_TEXT", CertifierRelatedPartyDisclosure_FREE_TEXT)
        ' Written with the suffixed names that the 0003 to 0005 routines read, so this class never
        ' produces the single-element disclosure form of 0001 and 0002.
        AddElementString(_document, parentcertifierrelatedpartydisclosure, "CertifierRelatedPartyDisclosure_COMBO", CertifierRelatedPartyDisclosure_COMBO)

        ' *** Child - CertifierTransactionType

        AddElementString(_document, parentcertifiertransactiontype, "CertifierTransactionType", CertifierTransactionType)
    End Sub
    ''' <summary>
    ''' Builds the document and writes it to pFileName, returning True on success. Any exception,
    ''' whether from building or writing, is shown through ReportError and turned into False rather
    ''' than passed on, so callers must check the result. _fileName is updated before the write, so
    ''' it holds the new path even when writing fails.
    ''' </summary>
    Public Function Save(ByVal pFileName As String) As Boolean
        Dim retval As Boolean = False

        Try
            Call SaveProperties()

            _fileName = pFileName
            ' XmlDocument.Save overwrites an existing file at that path.
            _document.Save(pFileName)
            retval = True
        Catch Ex As Exception
            ReportError(Ex, Nothing, eReportErrorKind.MessageBox_Default)
            retval = False
        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Schema name accepted by the last successful Load; empty after construction, ClearProperties
    ''' or a rejected load. Save leaves it unchanged even though it always references the 0005
    ''' schema.
    ''' </summary>
    Public ReadOnly Property Referenced_XsdFileName() As String
        Get
            Return _Referenced_XsdFileName
        End Get
    End Property
    Private _Referenced_XsdFileName As String
    ''' <summary>
    ''' Returns True only when the file exists, parses, names one of the five known schemas, that
    ''' schema loads and the document validates against it; only then are properties filled and the
    ''' schema name handed back through pOutReferencedXsdFileName. Each rejection (invalid XML,
    ''' unknown or missing schema reference, schema not loaded, validation errors) is written to the
    ''' information log and returns False. A missing file returns False without a log entry.
    ''' </summary>
    Public Function Load(ByVal pFileName As String, ByRef pOutReferencedXsdFileName As String) As Boolean
        Dim sberror As New System.Text.StringBuilder

        Dim blnDocumentLoaded As Boolean = False
        Dim pFileNameShort As String = ""
        Dim blnOK_XmlFileContainsReferencedXsdFile As Boolean = False

        ' Clearing first means any early return leaves empty properties, not values from an
        ' earlier load.
        Call ClearProperties()

        Dim reader As XmlTextReader = Nothing

        _fileName = pFileName
        ' Reset so that a rejected file hands back an empty schema name.
        pOutReferencedXsdFileName = ""

        ' When the file is absent nothing is logged and control drops to the final Return False.
        If File.Exists(_fileName) Then
            Dim fi As New System.IO.FileInfo(_fileName)
            pFileNameShort = fi.Name

            Try
                ' This inner Try turns any read or parse failure, such as malformed XML, into
                ' blnDocumentLoaded = False, so it is reported as an invalid file instead of
                ' escaping as an exception.
                Try
                    Dim fileDetails As New System.IO.FileInfo(_fileName)
                    pFileNameShort = fileDetails.Name

                    reader = New XmlTextReader(_fileName)
                    ' External entities and DTDs are not fetched; only the file itself is read.
                    reader.XmlResolver = Nothing
                    ' Whitespace-only text between elements is skipped, so the loaded tree holds
                    ' no whitespace nodes.
                    reader.WhitespaceHandling = WhitespaceHandling.None
                    reader.Read()

                    ' _document is the new empty instance created by ClearProperties above.
                    _document.Load(reader)
                    blnDocumentLoaded = True
                Catch ex As Exception
                    blnDocumentLoaded = False
                End Try

                If Not blnDocumentLoaded Then
                    sberror.Append(String.Format("The selected XML file '{0}' is not valid.", pFileNameShort))
                    sberror.Append(vbNewLine.ToString)
                    sberror.Append(vbNewLine.ToString)
                    sberror.Append("The Certifier Details will not be imported.")
                    sberror.Append(vbNewLine.ToString)

                    ' Reported through the information log rather than thrown, so the caller only
                    ' sees the False return.
                    ReportInformationLog(sberror.ToString(), Nothing, "Errors during import of certifier data from XML file", "")
                Else
                    ' An empty result means the root element has no child nodes or has no
                    ' attribute named xsi:noNamespaceSchemaLocation (compared without regard to
                    ' case), or that attribute is empty.
                    Dim strRefXsdFile As String = GetXsdFileName()

                    Dim blnOK As Boolean = False

                    If strRefXsdFile <> "" Then
                        blnOK = False

                        ' Exact, case-sensitive comparison, so 'bdcc_certifierdata_0005.xsd' is
                        ' rejected here although FillProperties would accept it. Because this
                        ' check runs before any schema file is opened, only these five names can
                        ' become part of the schema path built below.
                        If Not (strRefXsdFile = "BDCC_CertifierData_0001.xsd") _
                            And Not (strRefXsdFile = "BDCC_CertifierData_0002.xsd") _
                            And Not (strRefXsdFile = "BDCC_CertifierData_0003.xsd") _
                            And Not (strRefXsdFile = "BDCC_CertifierData_0004.xsd") _
                            And Not (strRefXsdFile = "BDCC_CertifierData_0005.xsd") Then

                            sberror.Append(String.Format("The selected XML file '{0}' contains a reference to an unknown XML schema file '{1}'.", pFileNameShort, strRefXsdFile))
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append("One of the following schema files was expected:")
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append("- ""BDCC_CertifierData_0001.xsd""")
                            sberror.Append("- ""BDCC_CertifierData_0002.xsd""")
                            sberror.Append("- ""BDCC_CertifierData_0003.xsd""")
                            sberror.Append("- ""BDCC_CertifierData_0004.xsd""")
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append("The Certifier Details will not be imported.")
                            sberror.Append(vbNewLine.ToString)

                            ReportInformationLog(sberror.ToString(), Nothing, "Errors during import of certifier data from XML file", "")

                            blnOK = False
                        Else
                            blnOK = True
                        End If
                    Else
                        sberror.Append(String.Format("The selected XML file '{0}' contains no reference to a XML schema file.", pFileNameShort))
                        sberror.Append(vbNewLine.ToString)
                        sberror.Append(vbNewLine.ToString)
                        sberror.Append("The Certifier Details will not be imported.")
                        sberror.Append(vbNewLine.ToString)

                        ReportInformationLog(sberror.ToString(), Nothing, "Errors during import of certifier data from XML file", "")

                        blnOK = False
                    End If

                    If blnOK Then
                        ' GetFileName has already reduced the reference to a bare file name, so
                        ' any directory given in the file is ignored and the schema always comes
                        ' from the application's own folder.
                        Dim strXmlXsdFile As String = Application.StartupPath & "\XmlSchemas\CertifierData\" & strRefXsdFile
                        ' A False result from this Load is reported below as the schema file not
                        ' being found.
                        Dim schemaValidator As New ValidatingXmlSchema(strXmlXsdFile)
                        Dim blnSchemaLoaded As Boolean = schemaValidator.Load

                        If blnSchemaLoaded Then

                            ' The validator gets the loaded document, the schema object and its
                            ' file name; its messages are appended to the log text when validation
                            ' fails.
                            Dim documentValidator As New ValidatingXmlDocument(_document, schemaValidator.XmlSchema, strRefXsdFile)

                            Dim blnValidationSuccess As Boolean = documentValidator.Validate

                            If blnValidationSuccess Then
                                ' Both the field and the ByRef argument are set only on this path
                                ' and before filling, so a non-empty schema name from Load means
                                ' validation passed.
                                _Referenced_XsdFileName = strRefXsdFile
                                pOutReferencedXsdFileName = strRefXsdFile
                                ' retrieve values
                                FillProperties(strRefXsdFile)
                                blnOK_XmlFileContainsReferencedXsdFile = True
                            Else
                                ' The validator's messages are appended after this header so the
                                ' log lists each problem found.
                                sberror.Append(String.Format("The selected XML file '{0}' is not valid.", pFileNameShort))
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append("The Certifier Details will not be imported.")
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append("Please find below a list of the validation messages:")
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append(vbNewLine.ToString)
                                sberror.Append(documentValidator.ValidationMessagesString())

                                ReportInformationLog(sberror.ToString(), Nothing, "Errors during import of certifier data from XML file", "")

                                blnOK_XmlFileContainsReferencedXsdFile = False

                                ' This branch closes the reader itself and returns early; the
                                ' Finally block still runs but finds reader already set to
                                ' Nothing.
                                If Not reader Is Nothing Then
                                    reader.Close()
                                End If
                                reader = Nothing

                                Return False
                            End If
                        Else
                            ' A schema that fails to load ends here with the result still False;
                            ' the common code below closes the reader.
                            sberror.Append(String.Format("The selected XML file '{0}' contains a reference to the XML schema file {1}.", pFileNameShort, strRefXsdFile))
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(String.Format("The needed XML schema file '{0}' was not found.", strXmlXsdFile))
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append(vbNewLine.ToString)
                            sberror.Append("The Certifier Details will not be imported.")
                            sberror.Append(vbNewLine.ToString)

                            ReportInformationLog(sberror.ToString(), Nothing, "Errors during import of certifier data from XML file", "")
                        End If
                    End If
                End If

                ' Normal exit for every path except the validation failure above; the Finally
                ' block runs after this Return as well.
                If Not reader Is Nothing Then
                    reader.Close()
                End If
                reader = Nothing

                Return blnOK_XmlFileContainsReferencedXsdFile
            Catch ex As Exception
                ' Reached for exceptions outside the inner parse Try, such as from the schema
                ' lookup, the validators, FillProperties or the log call; document and properties
                ' are reset before rethrowing.
                blnOK_XmlFileContainsReferencedXsdFile = False
                _document = New XmlDocument
                Call ClearProperties()

                ' Rethrown as a plain Exception carrying the original message, with the original
                ' as InnerException, so callers catching a specific exception type see only
                ' Exception.
                Throw New Exception(ex.Message, ex)
            Finally
                ' Runs on every exit from the outer Try, including the Returns inside it and the
                ' rethrow, so the file is closed in each case.
                If Not reader Is Nothing Then
                    reader.Close()
                End If
                reader = Nothing
            End Try
        End If

        ' Reached only when the file does not exist.
        Return False
    End Function
    ''' <summary>
    ''' Takes the top-level node that is an element with at least one child as the root; the XML
    ''' declaration, comments and processing instructions have no children and are passed over. A
    ''' document holds only one top-level element, so the loop's last match is the root. The schema
    ''' location is then reduced to its final file-name segment.
    ''' </summary>
    Private Function GetXsdFileName() As String
        Dim n As XmlNode = Nothing
        Dim n_children As XmlNode = Nothing
        Dim retval As String = ""
        Dim i As Integer = 0

        For i = 0 To _document.ChildNodes.Count - 1
            n = _document.ChildNodes(i)
            If n.ChildNodes.Count > 0 Then
                If n.NodeType = XmlNodeType.Element Then
                    n_children = n
                End If
            End If
        Next i

        If Not (n_children Is Nothing) Then
            ' Matches on the attribute's qualified name, so the root must use the xsi prefix; a
            ' different prefix bound to the same namespace gives an empty result.
            retval = GetAttribValue(pNode:=n_children, pAttribName:="xsi:noNamespaceSchemaLocation")
            retval = GetFileName(retval)
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Strips any directory part: backslashes become forward slashes, one trailing slash is
    ''' removed, and the text after the last slash is kept. For
    ''' 'schemas\BDCC_CertifierData_0005.xsd' the last slash is at index 7, so Mid from position 9
    ''' returns 'BDCC_CertifierData_0005.xsd'. A name without slashes comes back unchanged, and an
    ''' empty string stays empty.
    ''' </summary>
    Private Shared Function GetFileName(pFilePathOrName As String) As String
        Dim retval As String = pFilePathOrName
        Dim i As Integer = 0

        retval = retval.Replace("\", "/")

        If Right(retval, 1) = "/" Then
            retval = Left(retval, Len(retval) - 1)
        End If

        i = retval.LastIndexOf("/")

        If i >= 0 Then
            ' LastIndexOf is zero-based while Mid is one-based, so i + 2 starts just after the
            ' slash.
            retval = Mid(retval, i + 2)
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Looks among the document's top-level nodes for the first whose local name, ignoring any
    ''' prefix, equals pNodeName, and returns Nothing when none matches; deeper elements are not
    ''' searched.
    ''' </summary>
    Private Function GetChildNode(pNodeName As String) As XmlNode
        Dim n_children As XmlNode = Nothing
        Dim n_child As XmlNode = Nothing
        Dim retval As XmlNode = Nothing
        Dim i As Integer = 0

        For i = 0 To _document.ChildNodes.Count
            n_child = _document.ChildNodes.Item(i)
            ' The Nothing check also covers the final pass, where i equals Count and Item returns
            ' Nothing.
            If Not (n_child Is Nothing) Then
                If n_child.LocalName = pNodeName Then
                    retval = n_child
                    Exit For
                End If
            End If
        Next i

        Return retval
    End Function
    ''' <summary>
    ''' Returns the text of the first attribute whose qualified name matches pAttribName after both
    ''' are trimmed and upper-cased, or an empty string when none matches. pNode must be an element,
    ''' since other node kinds have no attribute collection.
    ''' </summary>
    Private Shared Function GetAttribValue(ByRef pNode As XmlNode, pAttribName As String) As String
        Dim retval As String = ""
        Dim i As Integer = 0
        Dim a As XmlAttribute

        For i = 0 To pNode.Attributes.Count - 1
            a = pNode.Attributes(i)
            If Trim(UCase(a.Name)) = Trim(UCase(pAttribName)) Then
                retval = a.InnerText
                Exit For
            End If
        Next i

        Return retval
    End Function
    ' ***** CertifierName ***** 
    Public Property CertifierName() As String
        Get
            Return m_strCertifierName
        End Get
        Set(ByVal Value As String)
            ' Setters store the value as given, with no trimming or checks; Save writes it
            ' verbatim, and a later Load validates it against the schema.
            m_strCertifierName = Value
        End Set
    End Property
    ' ***** CertifierEmailAddress ***** 
    Public Property CertifierEmailAddress() As String
        Get
            ' Empty after loading a file that references any schema before 0005, since only the
            ' 0005 routine reads it.
            Return m_strCertifierEmailAddress
        End Get
        Set(ByVal Value As String)
            m_strCertifierEmailAddress = Value
        End Set
    End Property
    ' ***** CertifierPhoneNo ***** 
    Public Property CertifierPhoneNo() As String
        Get
            Return m_strCertifierPhoneNo
        End Get
        Set(ByVal Value As String)
            m_strCertifierPhoneNo = Value
        End Set
    End Property
    ' ***** CertifierAddress ***** 
    Public Property CertifierAddress() As String
        Get
            Return m_strCertifierAddress
        End Get
        Set(ByVal Value As String)
            m_strCertifierAddress = Value
        End Set
    End Property
    ' ***** CertifierCity ***** 
    Public Property CertifierCity() As String
        Get
            Return m_strCertifierCity
        End Get
        Set(ByVal Value As String)
            m_strCertifierCity = Value
        End Set
    End Property
    ' ***** CertifierPostCode ***** 
    Public Property CertifierPostCode() As String
        Get
            Return m_strCertifierPostCode
        End Get
        Set(ByVal Value As String)
            m_strCertifierPostCode = Value
        End Set
    End Property
    ' ***** CertifierCounty ***** 
    Public Property CertifierCounty() As String
        Get
            Return m_strCertifierCounty
        End Get
        Set(ByVal Value As String)
            m_strCertifierCounty = Value
        End Set
    End Property
    ' ***** CertifierRegistrationNumber ***** 
    Public Property CertifierRegistrationNumber() As String
        Get
            Return m_strCertifierRegistrationNumber
        End Get
        Set(ByVal Value As String)
            m_strCertifierRegistrationNumber = Value
        End Set
    End Property
    ' ***** CertifierAccreditationScheme ***** 
    Public Property CertifierAccreditationScheme() As String
        Get
            Return m_strCertifierAccreditationScheme
        End Get
        Set(ByVal Value As String)
            m_strCertifierAccreditationScheme = Value
        End Set
    End Property
    ' ***** CertifierAccreditationSchemeWebSite ***** 
    Public Property CertifierAccreditationSchemeWebSite() As String
        Get
            ' Like the email address, filled only from 0005 files but always written by Save.
            Return m_strCertifierAccreditationSchemeWebSite
        End Get
        Set(ByVal Value As String)
            m_strCertifierAccreditationSchemeWebSite = Value
        End Set
    End Property
    ' ***** CertifierQualifications ***** 
    Public Property CertifierQualifications() As String
        Get
            Return m_strCertifierQualifications
        End Get
        Set(ByVal Value As String)
            m_strCertifierQualifications = Value
        End Set
    End Property
    ' ***** CertifierStatus ***** 
    Public Property CertifierStatus() As String
        Get
            Return m_strCertifierStatus
        End Get
        Set(ByVal Value As String)
            m_strCertifierStatus = Value
        End Set
    End Property
    ' ***** CertifierEmpTradingName ***** 
    Public Property CertifierEmpTradingName() As String
        Get
            Return m_strCertifierEmpTradingName
        End Get
        Set(ByVal Value As String)
            m_strCertifierEmpTradingName = Value
        End Set
    End Property
    ' ***** CertifierEmpTradingAddress ***** 
    Public Property CertifierEmpTradingAddress() As String
        Get
            Return m_strCertifierEmpTradingAddress
        End Get
        Set(ByVal Value As String)
            m_strCertifierEmpTradingAddress = Value
        End Set
    End Property
    ' ***** CertifierEmpTradingNumber ***** 
    Public Property CertifierEmpTradingNumber() As String
        Get
            Return m_strCertifierEmpTradingNumber
        End Get
        Set(ByVal Value As String)
            m_strCertifierEmpTradingNumber = Value
        End Set
    End Property
    ' ***** CertifierInsurerCompany ***** 
    Public Property CertifierInsurerCompany() As String
        Get
            Return m_strCertifierInsurerCompany
        End Get
        Set(ByVal Value As String)
            m_strCertifierInsurerCompany = Value
        End Set
    End Property
    ' ***** CertifierInsurerPolicyNumber ***** 
    Public Property CertifierInsurerPolicyNumber() As String
        Get
            Return m_strCertifierInsurerPolicyNumber
        End Get
        Set(ByVal Value As String)
            m_strCertifierInsurerPolicyNumber = Value
        End Set
    End Property
    ' ***** CertifierInsurerEffectiveDate ***** 
    Public Property CertifierInsurerEffectiveDate() As DateTime
        Get
            ' Holds DateSerial(1900, 1, 1) when no usable date was loaded, so callers must compare
            ' against that value to detect an unset date.
            Return m_datCertifierInsurerEffectiveDate
        End Get
        Set(ByVal Value As DateTime)
            m_datCertifierInsurerEffectiveDate = Value
        End Set
    End Property
    ' ***** CertifierInsurerExpiryDate ***** 
    Public Property CertifierInsurerExpiryDate() As DateTime
        Get
            Return m_datCertifierInsurerExpiryDate
        End Get
        Set(ByVal Value As DateTime)
            ' Only the date part survives a Save followed by a Load.
            m_datCertifierInsurerExpiryDate = Value
        End Set
    End Property
    ' ***** CertifierInsurerPILimit ***** 
    Public Property CertifierInsurerPILimit() As String
        Get
            ' Raw text; any numeric meaning is left to callers.
            Return m_lngCertifierInsurerPILimit
        End Get
        Set(ByVal Value As String)
            m_lngCertifierInsurerPILimit = Value
        End Set
    End Property
    ' ***** CertifierRelatedPartyDisclosure_FREE_TEXT ***** 
    Public Property CertifierRelatedPartyDisclosure_FREE_TEXT() As String
        Get
            ' For 0001 and 0002 files this holds the text of the single disclosure element.
            Return m_strCertifierRelatedPartyDisclosure_FREE_TEXT
        End Get
        Set(ByVal Value As String)
            m_strCertifierRelatedPartyDisclosure_FREE_TEXT = Value
        End Set
    End Property
    ' ***** CertifierRelatedPartyDisclosure_COMBO ***** 
    Public Property CertifierRelatedPartyDisclosure_COMBO() As String
        Get
            ' Empty after loading 0001 or 0002 files, which have no such element.
            Return m_strCertifierRelatedPartyDisclosure_COMBO
        End Get
        Set(ByVal Value As String)
            m_strCertifierRelatedPartyDisclosure_COMBO = Value
        End Set
    End Property
    ''' <summary>
    ''' Save nests this value in a CertifierTransactionType group of the same name, the path the
    ''' 0003 to 0005 fill routines read it back from.
    ''' </summary>
    Public Property CertifierTransactionType() As String
        Get
            Return m_strCertifierTransactionType
        End Get
        Set(ByVal Value As String)
            m_strCertifierTransactionType = Value
        End Set
    End Property
End Class
