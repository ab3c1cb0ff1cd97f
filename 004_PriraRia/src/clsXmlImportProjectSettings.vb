' Imports a project-settings XML file and exposes its assessor, property, project and insurance
' values as properties. Load parses the file given to the constructor and reads the schema file
' name from the root element's xsi:noNamespaceSchemaLocation attribute. It checks that name
' against the four accepted schema names and validates the document against the matching .xsd in
' the application's XmlSchemas\ProjectSettings folder. It then calls the fill method for that
' schema version, which copies node texts into the private fields. Expected failures go to
' ReportInformationLog and Load returns False. Unexpected exceptions reset the object and are
' rethrown.
Imports System.Text

''' <summary>
''' One instance is bound to one file path for its lifetime. Load can be called again on the same
''' instance, because every call starts by resetting the fields. After CleanUp, the instance should
''' not be loaded again.
''' </summary>
Public Class clsXmlImportProjectSettings

#Region "Private Member Variables"

    ''' <summary>
    ''' The Project-Details fields are read only by the version 004 fill method. For files of the
    ''' other versions they keep the empty string set by ClearProperties.
    ''' </summary>
    Private m_strProjectDetails_ProjectName As String = ""
    Private m_strProjectDetails_BuildingType As String = ""
    Private m_strProjectDetails_WeatherZone As String = ""
    Private m_strProjectDetails_TypeOfAnalysis As String = ""
    Private m_strProjectDetails_StageOfAnalysis As String = ""
    Private m_strProjectDetails_NOSLevel As String = ""

    Private m_strEnergyAssessor_CertificateNumber As String = ""
    Private m_strEnergyAssessor_Name As String = ""
    Private m_strEnergyAssessor_AccreditationScheme As String = ""
    Private m_strEnergyAssessor_TradingAddress As String = ""
    Private m_strEnergyAssessor_SchemeName As String = ""
    Private m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT As String = ""
    ''' <summary>
    ''' Every fill method sets this field to an empty string, so only the public setter ever gives
    ''' it another value.
    ''' </summary>
    Private m_strEnergyAssessor_RelatedPartyDisclosure_COMBO As String = ""
    Private m_strEnergyAssessor_Qualifications As String = ""
    Private m_strEnergyAssessor_Status As String = ""

    Private m_strProperty_UPRN As String = ""
    ''' <summary>
    ''' No fill method reads an MPRN from the file; each one stores an empty string here.
    ''' </summary>
    Private m_strProperty_MPRN As String = ""
    Private m_strProperty_Address_AddressLine1 As String = ""
    Private m_strProperty_Address_AddressLine2 As String = ""
    Private m_strProperty_Address_AddressLine3 As String = ""
    Private m_strProperty_Address_AddressLine4 As String = ""
    Private m_strProperty_Address_PostTown As String = ""
    Private m_strProperty_Address_PostCode As String = ""
    ''' <summary>
    ''' Post-County is read by versions 002 to 004. A version 001 file leaves this field empty.
    ''' </summary>
    Private m_strProperty_Address_PostCounty As String = ""
    ''' <summary>
    ''' Job-Reference is read only by versions 003 and 004.
    ''' </summary>
    Private m_strProperty_JobReference As String = ""
    ''' <summary>
    ''' 1 January 1900 is the placeholder used while no date was read. The matching Included flag,
    ''' not this value, tells whether the file actually held the element.
    ''' </summary>
    Private m_datProperty_InspectionDate As Date = DateSerial(1900, 1, 1)
    Private m_boolProperty_InspectionDateIncluded As Boolean = False
    Private m_datProperty_ConstructionDate As Date = DateSerial(1900, 1, 1)
    Private m_boolProperty_ConstructionDateIncluded As Boolean = False

    Private m_strInsuranceDetails_Insurer As String = ""
    Private m_strInsuranceDetails_PolicyNo As String = ""
    Private m_datInsuranceDetails_EffectiveDate As Date = DateSerial(1900, 1, 1)
    Private m_datInsuranceDetails_ExpiryDate As Date = DateSerial(1900, 1, 1)
    ''' <summary>
    ''' Despite the dat prefix, this field holds the PI-Limit text exactly as it appears in the
    ''' file; no conversion is applied.
    ''' </summary>
    Private m_datInsuranceDetails_PI_Limit As String = ""

    Private _fileName As String = ""

    ''' <summary>
    ''' The same XmlDocument instance is refilled by each successful parse. Load's outer exception
    ''' handler replaces it with a fresh, empty document.
    ''' </summary>
    Private _document As New System.Xml.XmlDocument
    ''' <summary>
    ''' Accepted schema file names. Load tests membership with ArrayList.Contains, which uses
    ''' ordinary string equality, so the name in the file must match one of these entries exactly,
    ''' including letter case.
    ''' </summary>
    Private _handledXmlSchemeNames As ArrayList
    ''' <summary>
    ''' Set only after the document has passed schema validation. On every other path it stays the
    ''' empty string written by ClearProperties.
    ''' </summary>
    Private _Referenced_XsdFileName As String = ""

#End Region ' Private Member Variables


#Region "Public Methods"

    ''' <summary>
    ''' Releases every reference the instance holds. Afterwards _document and the schema list are
    ''' Nothing, so a later Load fails while parsing and reports the file as not valid. The
    ''' inspection and construction dates and their flags are not touched here.
    ''' </summary>
    Public Sub CleanUp()

        m_strProjectDetails_ProjectName = Nothing
        m_strProjectDetails_BuildingType = Nothing
        m_strProjectDetails_WeatherZone = Nothing
        m_strProjectDetails_TypeOfAnalysis = Nothing
        m_strProjectDetails_StageOfAnalysis = Nothing
        m_strProjectDetails_NOSLevel = Nothing

        m_strEnergyAssessor_CertificateNumber = Nothing
        m_strEnergyAssessor_Name = Nothing
        m_strEnergyAssessor_AccreditationScheme = Nothing
        m_strEnergyAssessor_TradingAddress = Nothing
        m_strEnergyAssessor_SchemeName = Nothing
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = Nothing
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = Nothing
        m_strEnergyAssessor_Qualifications = Nothing
        m_strEnergyAssessor_Status = Nothing

        m_strProperty_UPRN = Nothing
        m_strProperty_MPRN = Nothing
        m_strProperty_Address_AddressLine1 = Nothing
        m_strProperty_Address_AddressLine2 = Nothing
        m_strProperty_Address_AddressLine3 = Nothing
        m_strProperty_Address_AddressLine4 = Nothing
        m_strProperty_Address_PostTown = Nothing
        m_strProperty_Address_PostCode = Nothing
        m_strProperty_Address_PostCounty = Nothing
        m_strProperty_JobReference = Nothing

        m_strInsuranceDetails_Insurer = Nothing
        m_strInsuranceDetails_PolicyNo = Nothing
        ' Assigning Nothing to a Date field stores the type's default value, 1 January of year 1,
        ' not the 1900 placeholder that ClearProperties uses.
        m_datInsuranceDetails_EffectiveDate = Nothing
        m_datInsuranceDetails_ExpiryDate = Nothing
        m_datInsuranceDetails_PI_Limit = Nothing

        _fileName = Nothing
        _document = Nothing
        ' The schema list is emptied before the reference is dropped, in case other code still
        ' holds the same ArrayList.
        If Not (_handledXmlSchemeNames Is Nothing) Then
            _handledXmlSchemeNames.Clear()
        End If
        _handledXmlSchemeNames = Nothing
        _Referenced_XsdFileName = Nothing

    End Sub

    ''' <summary>
    ''' Puts every data field, and the referenced schema name, back to the same defaults the field
    ''' initializers give. Load calls this first so that values from an earlier import cannot leak
    ''' into a file that lacks those elements. It does not touch _fileName or _document.
    ''' </summary>
    Private Sub ClearProperties()

        _Referenced_XsdFileName = ""

        m_strProjectDetails_ProjectName = ""
        m_strProjectDetails_BuildingType = ""
        m_strProjectDetails_WeatherZone = ""
        m_strProjectDetails_TypeOfAnalysis = ""
        m_strProjectDetails_StageOfAnalysis = ""
        m_strProjectDetails_NOSLevel = ""

        m_strEnergyAssessor_CertificateNumber = ""
        m_strEnergyAssessor_Name = ""
        m_strEnergyAssessor_AccreditationScheme = ""
        m_strEnergyAssessor_TradingAddress = ""
        m_strEnergyAssessor_SchemeName = ""
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = ""
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = ""
        m_strEnergyAssessor_Qualifications = ""
        m_strEnergyAssessor_Status = ""

        m_strProperty_UPRN = ""
        m_strProperty_MPRN = ""
        m_strProperty_Address_AddressLine1 = ""
        m_strProperty_Address_AddressLine2 = ""
        m_strProperty_Address_AddressLine3 = ""
        m_strProperty_Address_AddressLine4 = ""
        m_strProperty_Address_PostTown = ""
        m_strProperty_Address_PostCode = ""
        m_strProperty_Address_PostCounty = ""
        m_strProperty_JobReference = ""
        m_datProperty_InspectionDate = DateSerial(1900, 1, 1)
        m_boolProperty_InspectionDateIncluded = False
        m_datProperty_ConstructionDate = DateSerial(1900, 1, 1)
        m_boolProperty_ConstructionDateIncluded = False

        m_strInsuranceDetails_Insurer = ""
        m_strInsuranceDetails_PolicyNo = ""
        m_datInsuranceDetails_EffectiveDate = DateSerial(1900, 1, 1)
        m_datInsuranceDetails_ExpiryDate = DateSerial(1900, 1, 1)
        m_datInsuranceDetails_PI_Limit = ""

    End Sub

    ''' <summary>
    ''' Returns the InnerText of the first node matching the XPath, which includes the text of all
    ''' descendants. It returns an empty string when nothing matches, so a missing element and an
    ''' empty element give the same result.
    ''' </summary>
    Private Function GetNodeValue(pXpath As String) As String

        Dim strInnerText As String = ""
        ' The XPath is evaluated with the document node as context. A path without a leading slash
        ' is therefore resolved from the document node, where it reaches the same root element as
        ' the slash-prefixed form.
        Dim xmlNode As System.Xml.XmlNode = _document.SelectSingleNode(pXpath)

        If Not (xmlNode Is Nothing) Then
            strInnerText = xmlNode.InnerText
        End If

        Return strInnerText

    End Function

    ''' <summary>
    ''' Used where a missing element must be told apart from an empty one, which GetNodeValue cannot
    ''' do. The version 004 optional dates depend on this check.
    ''' </summary>
    Private Function IsNodePresent(pXpath As String) As Boolean

        Dim xmlNode As System.Xml.XmlNode = _document.SelectSingleNode(pXpath)
        Dim blnNodePresent As Boolean = False

        blnNodePresent = Not (xmlNode Is Nothing)

        IsNodePresent = blnNodePresent

    End Function

    ''' <summary>
    ''' Fills the fields for schema version 001, which has no Project-Details, Post-County or
    ''' Job-Reference; those fields keep their cleared values. Called only from FillProperties,
    ''' after Load has validated the document.
    ''' </summary>
    Private Sub FillProperties_Torledor_Version_001()

        Dim strValue As String = ""

        ' The leading // matches a CommercialEPCPrireRelXML element at any depth, while the other
        ' paths require it to be the root. For a file whose root is that element, both select the
        ' same node.
        m_strEnergyAssessor_CertificateNumber = GetNodeValue("//CommercialEPCPrireRelXML/Energy-Assessor/Certificate-Number")
        m_strEnergyAssessor_Name = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Name")
        m_strEnergyAssessor_AccreditationScheme = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Accreditation-Scheme-Name")
        m_strEnergyAssessor_TradingAddress = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Trading-Address")
        m_strEnergyAssessor_SchemeName = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Scheme-Name")
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Related-Party-Disclosure")
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = ""
        m_strEnergyAssessor_Qualifications = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Qualifications")
        m_strEnergyAssessor_Status = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Status")

        m_strProperty_UPRN = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/UPRN")
        m_strProperty_MPRN = ""
        m_strProperty_Address_AddressLine1 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-1")
        m_strProperty_Address_AddressLine2 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-2")
        m_strProperty_Address_AddressLine3 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-3")
        m_strProperty_Address_AddressLine4 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-4")
        m_strProperty_Address_PostTown = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Town")
        m_strProperty_Address_PostCode = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Code")

        m_strInsuranceDetails_Insurer = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Insurer")
        m_strInsuranceDetails_PolicyNo = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Policy-No")

        ' XmlConvert.ToDateTime throws on an empty string. If the element is missing, the
        ' FormatException therefore reaches Load's outer handler, which clears everything and
        ' rethrows. With RoundtripKind, a value ending in Z stays UTC, a value with an offset
        ' becomes local time, and a value without either keeps an unspecified kind.
        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Effective-Date")
        m_datInsuranceDetails_EffectiveDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Expiry-Date")
        m_datInsuranceDetails_ExpiryDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("CommercialEPCPrireRelXML/Insurance-Details/PI-Limit")
        ' Clone returns the same string as an Object, and it is converted back to String on
        ' assignment, so the field simply receives the text.
        m_datInsuranceDetails_PI_Limit = strValue.Clone

    End Sub

    ''' <summary>
    ''' Identical to version 001 except that Post-County is also read.
    ''' </summary>
    Private Sub FillProperties_Torledor_Version_002()

        Dim strValue As String = ""

        m_strEnergyAssessor_CertificateNumber = GetNodeValue("//CommercialEPCPrireRelXML/Energy-Assessor/Certificate-Number")
        m_strEnergyAssessor_Name = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Name")
        m_strEnergyAssessor_AccreditationScheme = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Accreditation-Scheme-Name")
        m_strEnergyAssessor_TradingAddress = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Trading-Address")
        m_strEnergyAssessor_SchemeName = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Scheme-Name")
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Related-Party-Disclosure")
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = ""
        m_strEnergyAssessor_Qualifications = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Qualifications")
        m_strEnergyAssessor_Status = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Status")

        m_strProperty_UPRN = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/UPRN")
        m_strProperty_MPRN = ""
        m_strProperty_Address_AddressLine1 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-1")
        m_strProperty_Address_AddressLine2 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-2")
        m_strProperty_Address_AddressLine3 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-3")
        m_strProperty_Address_AddressLine4 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-4")
        m_strProperty_Address_PostTown = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Town")
        m_strProperty_Address_PostCode = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Code")
        m_strProperty_Address_PostCounty = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-County")

        m_strInsuranceDetails_Insurer = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Insurer")
        m_strInsuranceDetails_PolicyNo = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Policy-No")

        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Effective-Date")
        m_datInsuranceDetails_EffectiveDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Expiry-Date")
        m_datInsuranceDetails_ExpiryDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("CommercialEPCPrireRelXML/Insurance-Details/PI-Limit")
        m_datInsuranceDetails_PI_Limit = strValue.Clone

    End Sub

    ''' <summary>
    ''' Same as version 002 plus Job-Reference.
    ''' </summary>
    Private Sub FillProperties_Torledor_Version_003()

        Dim strValue As String = ""

        m_strEnergyAssessor_CertificateNumber = GetNodeValue("//CommercialEPCPrireRelXML/Energy-Assessor/Certificate-Number")
        m_strEnergyAssessor_Name = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Name")
        m_strEnergyAssessor_AccreditationScheme = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Accreditation-Scheme-Name")
        m_strEnergyAssessor_TradingAddress = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Trading-Address")
        m_strEnergyAssessor_SchemeName = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Scheme-Name")
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Related-Party-Disclosure")
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = ""
        m_strEnergyAssessor_Qualifications = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Qualifications")
        m_strEnergyAssessor_Status = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Status")

        m_strProperty_UPRN = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/UPRN")
        m_strProperty_MPRN = ""
        m_strProperty_Address_AddressLine1 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-1")
        m_strProperty_Address_AddressLine2 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-2")
        m_strProperty_Address_AddressLine3 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-3")
        m_strProperty_Address_AddressLine4 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-4")
        m_strProperty_Address_PostTown = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Town")
        m_strProperty_Address_PostCode = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Code")
        m_strProperty_Address_PostCounty = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-County")
        m_strProperty_JobReference = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Job-Reference")

        m_strInsuranceDetails_Insurer = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Insurer")
        m_strInsuranceDetails_PolicyNo = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Policy-No")

        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Effective-Date")
        m_datInsuranceDetails_EffectiveDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Expiry-Date")
        m_datInsuranceDetails_ExpiryDate = Xml.XmlConvert.ToDateTime(strValue, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strValue = GetNodeValue("CommercialEPCPrireRelXML/Insurance-Details/PI-Limit")
        m_datInsuranceDetails_PI_Limit = strValue.Clone

    End Sub

    ''' <summary>
    ''' The only version that reads Project-Details and the two optional property dates. All other
    ''' reads match version 003.
    ''' </summary>
    Private Sub FillProperties_Torledor_Version_004()

        Dim strXpath As String = ""
        Dim strValue As String = ""
        Dim strDate As String = ""

        ' Project-Details paths use the descendant form //, like Certificate-Number, so they match
        ' wherever that element sits in the tree.
        m_strProjectDetails_ProjectName = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/Project-Name")
        m_strProjectDetails_BuildingType = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/Building-Type")
        m_strProjectDetails_WeatherZone = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/Weather-Zone")
        m_strProjectDetails_TypeOfAnalysis = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/Type-Of-Analysis")
        m_strProjectDetails_StageOfAnalysis = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/Stage-Of-Analysis")
        m_strProjectDetails_NOSLevel = GetNodeValue("//CommercialEPCPrireRelXML/Project-Details/NOS-Level")

        m_strEnergyAssessor_CertificateNumber = GetNodeValue("//CommercialEPCPrireRelXML/Energy-Assessor/Certificate-Number")
        m_strEnergyAssessor_Name = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Name")
        m_strEnergyAssessor_AccreditationScheme = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Accreditation-Scheme-Name")
        m_strEnergyAssessor_TradingAddress = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Trading-Address")
        m_strEnergyAssessor_SchemeName = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Scheme-Name")
        m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Related-Party-Disclosure")
        m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = ""
        m_strEnergyAssessor_Qualifications = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Qualifications")
        m_strEnergyAssessor_Status = GetNodeValue("/CommercialEPCPrireRelXML/Energy-Assessor/Status")

        m_strProperty_UPRN = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/UPRN")
        m_strProperty_MPRN = ""
        m_strProperty_Address_AddressLine1 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-1")
        m_strProperty_Address_AddressLine2 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-2")
        m_strProperty_Address_AddressLine3 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-3")
        m_strProperty_Address_AddressLine4 = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Address-Line-4")
        m_strProperty_Address_PostTown = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Town")
        m_strProperty_Address_PostCode = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-Code")
        m_strProperty_Address_PostCounty = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Property-Address/Post-County")
        m_strProperty_JobReference = GetNodeValue("/CommercialEPCPrireRelXML/Property-Details/Job-Reference")

        ' The presence check runs before any conversion. A file without this element keeps the
        ' 1900 placeholder and a False flag instead of throwing in ToDateTime.
        strXpath = "/CommercialEPCPrireRelXML/Property-Details/Inspection-Date"
        m_boolProperty_InspectionDateIncluded = IsNodePresent(strXpath)
        If (m_boolProperty_InspectionDateIncluded) Then
            strDate = GetNodeValue(strXpath)
            m_datProperty_InspectionDate = Xml.XmlConvert.ToDateTime(strDate, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)
        End If

        ' Same presence rule as the inspection date. The flag lets callers ignore the placeholder
        ' date when the file had no Construction-Date.
        strXpath = "/CommercialEPCPrireRelXML/Property-Details/Construction-Date"
        m_boolProperty_ConstructionDateIncluded = IsNodePresent(strXpath)
        If (m_boolProperty_ConstructionDateIncluded) Then
            strDate = GetNodeValue(strXpath)
            m_datProperty_ConstructionDate = Xml.XmlConvert.ToDateTime(strDate, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)
        End If

        m_strInsuranceDetails_Insurer = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Insurer")
        m_strInsuranceDetails_PolicyNo = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Policy-No")

        ' Unlike the property dates, both insurance dates are converted without a presence check,
        ' so either one missing makes the import throw.
        strDate = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Effective-Date")
        m_datInsuranceDetails_EffectiveDate = Xml.XmlConvert.ToDateTime(strDate, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        strDate = GetNodeValue("/CommercialEPCPrireRelXML/Insurance-Details/Expiry-Date")
        m_datInsuranceDetails_ExpiryDate = Xml.XmlConvert.ToDateTime(strDate, System.Xml.XmlDateTimeSerializationMode.RoundtripKind)

        ' The PI-Limit text reuses the strDate variable, but it is stored as a string without any
        ' date conversion.
        strDate = GetNodeValue("CommercialEPCPrireRelXML/Insurance-Details/PI-Limit")
        m_datInsuranceDetails_PI_Limit = strDate.Clone


    End Sub

    ''' <summary>
    ''' Selects the fill method by schema file name, after trimming and upper-casing both sides. For
    ''' example, " commercialeprirerelxml_aaaa004.XSD " would still select version 004. A name
    ''' matching none of the four branches fills nothing, leaving every field as ClearProperties set
    ''' it.
    ''' </summary>
    Private Sub FillProperties(pXsdFileName As String)

        Dim strXsdFileName As String = Trim(UCase(pXsdFileName))
        If (strXsdFileName = UCase("CommercialEPCPrireRelXML_AAAA001.xsd")) Then
            FillProperties_Torledor_Version_001()
        ElseIf (strXsdFileName = UCase("CommercialEPCPrireRelXML_AAAA002.xsd")) Then
            FillProperties_Torledor_Version_002()
        ElseIf (strXsdFileName = UCase("CommercialEPCPrireRelXML_AAAA003.xsd")) Then
            FillProperties_Torledor_Version_003()
        ElseIf (strXsdFileName = UCase("CommercialEPCPrireRelXML_AAAA004.xsd")) Then
            FillProperties_Torledor_Version_004()
        End If

    End Sub

    ''' <summary>
    ''' Stores the path without checking it; Load checks existence. A new schema version must be
    ''' added to this list, to FillProperties, and as a new fill method, and its .xsd must be placed
    ''' in the schema folder.
    ''' </summary>
    Public Sub New(pFileName As String)

        _fileName = pFileName
        _handledXmlSchemeNames = New ArrayList
        _handledXmlSchemeNames.Add("CommercialEPCPrireRelXML_AAAA001.xsd")
        _handledXmlSchemeNames.Add("CommercialEPCPrireRelXML_AAAA002.xsd")
        _handledXmlSchemeNames.Add("CommercialEPCPrireRelXML_AAAA003.xsd")
        _handledXmlSchemeNames.Add("CommercialEPCPrireRelXML_AAAA004.xsd")

    End Sub

    ''' <summary>
    ''' Empty until a Load has succeeded. Load resets it to empty at the start of every call.
    ''' </summary>
    Public ReadOnly Property Referenced_XsdFileName As String
        Get
            Return _Referenced_XsdFileName
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the file exists, parses, names an accepted schema, and passes
    ''' validation against that schema's .xsd file; the fields are then filled. Every expected
    ''' failure is reported through ReportInformationLog and returns False, since the function's
    ''' default return value is used on those exits. The ByRef argument receives the schema name on
    ''' success and an empty string otherwise.
    ''' </summary>
    Public Function Load(ByRef pOutReferencedXsdFileName As String) As Boolean

        Dim sbMessages As New Text.StringBuilder
        Dim blnOK As Boolean = False
        Dim strFileName As String = ""
        Dim xmlReader As System.Xml.XmlTextReader
        Dim blnAllOK As Boolean = False

        ' Clearing happens before any check, so even a failed Load leaves the previous import's
        ' values erased.
        ClearProperties()

        xmlReader = Nothing

        pOutReferencedXsdFileName = ""

        ' A missing file skips everything below. Nothing is reported and Load returns False.
        If (IO.File.Exists(_fileName)) Then
            Dim fileInfo As New IO.FileInfo(_fileName)
            strFileName = fileInfo.Name

            Try

                Try
                    Dim fiSelectedXmlFile As IO.FileInfo = New IO.FileInfo(_fileName)
                    strFileName = fiSelectedXmlFile.Name
                    xmlReader = New System.Xml.XmlTextReader(_fileName)
                    ' With no resolver, external resources that the file refers to, such as DTDs
                    ' or entities, are not fetched while reading.
                    xmlReader.XmlResolver = Nothing
                    ' Dropping whitespace-only nodes keeps the document's child list to real
                    ' nodes, which GetXsdFileName scans.
                    xmlReader.WhitespaceHandling = Xml.WhitespaceHandling.None
                    ' Moves the reader onto its first node before XmlDocument.Load continues
                    ' reading from that position.
                    xmlReader.Read()
                    _document.Load(xmlReader)
                    blnOK = True

                Catch ex As Exception
                    blnOK = False
                End Try

                If Not (blnOK) Then
                    sbMessages.Append(String.Format("The selected XML file '{0}' is not valid.", strFileName))
                    sbMessages.Append(vbNewLine.ToString)
                    sbMessages.Append(vbNewLine.ToString)
                    sbMessages.Append("The Building Details and Certifier & Insurance Details will not be imported.")
                    sbMessages.Append(vbNewLine.ToString)
                    ReportInformationLog(sbMessages.ToString, Nothing, "Errors during import of project details from XML file", "")
                    ' Exit Function from inside the Try still runs the Finally block, so the
                    ' reader is closed on this path too.
                    Exit Function
                End If

                ' An empty result means no root element with children was found, or that element
                ' had no xsi:noNamespaceSchemaLocation attribute.
                Dim strXsdFileName As String = GetXsdFileName()
                Dim blnXsdFileNameValid As Boolean = False

                If (strXsdFileName <> "") Then
                    blnXsdFileNameValid = False

                    ' Case-sensitive membership test. A name that differs from an entry only in
                    ' letter case is rejected here, even though FillProperties would accept it.
                    If Not (_handledXmlSchemeNames.Contains(strXsdFileName)) Then
                        sbMessages.Append(String.Format("The selected XML file '{0}' contains a reference to an unknown XML schema file '{1}'.", strFileName, strXsdFileName))
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append("One of the following schema files was expected:")
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append(vbNewLine.ToString)
                        Dim iIndexer As Integer
                        Dim strItem As String

                        ' Lists every accepted schema name in quotes, one per line, so the log
                        ' shows what the file should have referenced.
                        For iIndexer = 0 To _handledXmlSchemeNames.Count - 1
                            strItem = _handledXmlSchemeNames(iIndexer)
                            sbMessages.Append("- " + """" + strItem + """")
                            sbMessages.Append(vbNewLine.ToString)
                        Next iIndexer
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append("The Building Details and Certifier & Insurance Details will not be imported.")
                        sbMessages.Append(vbNewLine.ToString)
                        ReportInformationLog(sbMessages.ToString, Nothing, "Errors during import of project details from XML file", "")
                        blnXsdFileNameValid = False
                    Else
                        blnXsdFileNameValid = True
                    End If

                Else
                    sbMessages.Append(String.Format("The selected XML file '{0}' contains no reference to a XML schema file.", strFileName))
                    sbMessages.Append(vbNewLine.ToString)
                    sbMessages.Append(vbNewLine.ToString)
                    sbMessages.Append("The Building Details and Certifier & Insurance Details will not be imported.")
                    sbMessages.Append(vbNewLine.ToString)
                    ReportInformationLog(sbMessages.ToString, Nothing, "Errors during import of project details from XML file", "")
                    blnXsdFileNameValid = False

                End If

                If (blnXsdFileNameValid) Then
                    ' The schema is taken from the application's startup folder, never from the
                    ' location written in the XML file; only the bare file name from the file is
                    ' used.
                    Dim strXsdFileLocation As String = Windows.Forms.Application.StartupPath + "\XmlSchemas\ProjectSettings\" + strXsdFileName
                    Dim vxmlSchema As New ValidatingXmlSchema(strXsdFileLocation)
                    ' When the schema object's Load reports failure, the message below says the
                    ' schema file was not found.
                    If (vxmlSchema.Load) Then
                        Dim vXmlDoc As New ValidatingXmlDocument(_document, vxmlSchema.XmlSchema, strXsdFileName)
                        If (vXmlDoc.Validate) Then
                            ' The schema name is published through both the property and the ByRef
                            ' argument only after validation succeeded, and before the fields are
                            ' filled.
                            _Referenced_XsdFileName = strXsdFileName
                            pOutReferencedXsdFileName = strXsdFileName
                            ' An exception thrown while filling, for example a date conversion,
                            ' still reaches the outer Catch, which clears what was filled so far.
                            FillProperties(strXsdFileName)
                            blnAllOK = True
                        Else
                            ' The validation messages collected during Validate are appended at
                            ' the end of the report.
                            sbMessages.Append(String.Format("The selected XML file '{0}' is not valid.", strFileName))
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append("The Building Details and Certifier & Insurance Details will not be imported.")
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append("Please find below a list of the validation messages:")
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append(vbNewLine.ToString)
                            sbMessages.Append(vXmlDoc.ValidationMessagesString)
                            ReportInformationLog(sbMessages.ToString, Nothing, "Errors during import of project details from XML file", "")
                            blnAllOK = False
                            Exit Function
                        End If
                    Else
                        sbMessages.Append(String.Format("The selected XML file '{0}' contains a reference to the XML schema file {1}.", strFileName, strXsdFileName))
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append(String.Format("The needed XML schema file '{0}' was not found.", strXsdFileLocation))
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append(vbNewLine.ToString)
                        sbMessages.Append("The Building Details and Certifier & Insurance Details will not be imported.")
                        sbMessages.Append(vbNewLine.ToString)
                        ReportInformationLog(sbMessages.ToString, Nothing, "Errors during import of project details from XML file", "")
                    End If
                End If

                ' This is reached on success, and also after an unknown or missing schema name or
                ' a missing .xsd, where blnAllOK is still False.
                Load = blnAllOK
                Exit Function

            Catch ex As Exception

                ' Unexpected errors leave the instance as if nothing had been loaded: a fresh
                ' empty document and default field values.
                blnAllOK = False

                _document = New Xml.XmlDocument
                ClearProperties()

                ' The original exception is kept as InnerException, while the new exception copies
                ' its message.
                Throw New Exception(ex.Message, ex)

            Finally

                ' The reader is closed on every path through the Try, including the Exit Function
                ' exits and a rethrow.
                If (xmlReader IsNot Nothing) Then
                    xmlReader.Close()
                End If
                xmlReader = Nothing

            End Try

        End If

    End Function

    ''' <summary>
    ''' Looks at the document's top-level children and keeps the last element that has child nodes.
    ''' A declaration or comment is never an element and is skipped. From that element it reads the
    ''' schema location attribute and reduces it to a bare file name. It returns an empty string
    ''' when there is no such element or attribute.
    ''' </summary>
    Private Function GetXsdFileName() As String

        Dim xmlNodeTmp As Xml.XmlNode = Nothing
        Dim xmlNodeProjectSettings As Xml.XmlNode = Nothing
        Dim strXsdFileName As String = ""

        For iIndexer As Integer = 0 To _document.ChildNodes.Count - 1
            xmlNodeTmp = _document.ChildNodes(iIndexer)
            If (xmlNodeTmp.ChildNodes.Count > 0) Then
                If (xmlNodeTmp.NodeType = Xml.XmlNodeType.Element) Then
                    xmlNodeProjectSettings = xmlNodeTmp
                End If
            End If
        Next iIndexer

        If Not (xmlNodeProjectSettings Is Nothing) Then
            ' The attribute is matched by its qualified name, so the file must use the prefix xsi
            ' for it to be found; the namespace URI is not checked.
            strXsdFileName = clsXmlImportProjectSettings.GetAttribValue(xmlNodeProjectSettings, "xsi:noNamespaceSchemaLocation")
            strXsdFileName = clsXmlImportProjectSettings.GetFileName(strXsdFileName)
        End If

        Return strXsdFileName

    End Function

    ''' <summary>
    ''' Returns the part after the last slash or backslash. For example, "schemas\v4\File.xsd"
    ''' becomes "schemas/v4/File.xsd"; LastIndexOf gives 10, and Mid from position 12 (Mid counts
    ''' from 1) yields "File.xsd". A single trailing slash is dropped first, so "a/b/" gives "b". An
    ''' empty input gives an empty string.
    ''' </summary>
    Private Shared Function GetFileName(pFilePathOrName As String) As String
        Dim strTmp As String = pFilePathOrName
        strTmp = strTmp.Replace("\", "/")
        If (Right(strTmp, 1) = "/") Then
            strTmp = Left(strTmp, Len(strTmp) - 1)
        End If
        Dim iPos As Integer = strTmp.LastIndexOf("/")
        If (iPos >= 0) Then
            strTmp = Mid(strTmp, iPos + 2)
        End If

        GetFileName = strTmp
    End Function

    ''' <summary>
    ''' Finds a top-level child of the document by local name, ignoring any prefix, and returns
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetChildNode(pNodeName As String) As System.Xml.XmlNode

        Dim xmlNode As System.Xml.XmlNode
        Dim xmlNodeReturn As System.Xml.XmlNode = Nothing

        ' The loop runs one index past the last child. XmlNodeList.Item returns Nothing for that
        ' index, and the null check below skips it.
        For iIndexer As Integer = 0 To _document.ChildNodes.Count
            xmlNode = _document.ChildNodes.Item(iIndexer)
            If Not (xmlNode Is Nothing) Then
                If (xmlNode.LocalName = pNodeName) Then
                    xmlNodeReturn = xmlNode
                    Exit For
                End If
            End If
        Next iIndexer

        GetChildNode = xmlNodeReturn

    End Function

    ''' <summary>
    ''' Compares attribute names by their qualified name, trimmed and upper-cased on both sides, and
    ''' returns the first match's text. It returns an empty string when no attribute matches.
    ''' </summary>
    Private Shared Function GetAttribValue(ByRef pNode As System.Xml.XmlNode, pAttribName As String) As String
        Dim xmlAttrib As System.Xml.XmlAttribute
        Dim strReturn As String = ""

        For iIndexer As Integer = 0 To pNode.Attributes.Count - 1
            xmlAttrib = pNode.Attributes(iIndexer)
            If (Trim(UCase(xmlAttrib.Name)) = Trim(UCase(pAttribName))) Then
                strReturn = xmlAttrib.InnerText
                Exit For
            End If
        Next iIndexer

        GetAttribValue = strReturn
    End Function
#End Region ' Public Methods


#Region "Public properties"

    ''' <summary>
    ''' All public setters store the value as given, with no checks. Values set here are lost at the
    ''' next Load, which clears every field first.
    ''' </summary>
    Public Property EnergyAssessor_CertificateNumber As String
        Get
            Return m_strEnergyAssessor_CertificateNumber
        End Get
        Set(value As String)
            m_strEnergyAssessor_CertificateNumber = value
        End Set
    End Property

    Public Property EnergyAssessor_Name As String
        Get
            Return m_strEnergyAssessor_Name
        End Get
        Set(value As String)
            m_strEnergyAssessor_Name = value
        End Set
    End Property

    Public Property EnergyAssessor_AccreditationScheme As String
        Get
            Return m_strEnergyAssessor_AccreditationScheme
        End Get
        Set(value As String)
            m_strEnergyAssessor_AccreditationScheme = value
        End Set
    End Property

    Public Property EnergyAssessor_TradingAddress As String
        Get
            Return m_strEnergyAssessor_TradingAddress
        End Get
        Set(value As String)
            m_strEnergyAssessor_TradingAddress = value
        End Set
    End Property

    Public Property EnergyAssessor_SchemeName As String
        Get
            Return m_strEnergyAssessor_SchemeName
        End Get
        Set(value As String)
            m_strEnergyAssessor_SchemeName = value
        End Set
    End Property

    Public Property EnergyAssessor_RelatedPartyDisclosure_FREE_TEXT As String
        Get
            Return m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT
        End Get
        Set(value As String)
            m_strEnergyAssessor_RelatedPartyDisclosure_FREE_TEXT = value
        End Set
    End Property

    Public Property EnergyAssessor_RelatedPartyDisclosure_COMBO As String
        Get
            Return m_strEnergyAssessor_RelatedPartyDisclosure_COMBO
        End Get
        Set(value As String)
            m_strEnergyAssessor_RelatedPartyDisclosure_COMBO = value
        End Set
    End Property

    Public Property EnergyAssessor_Qualifications As String
        Get
            Return m_strEnergyAssessor_Qualifications
        End Get
        Set(value As String)
            m_strEnergyAssessor_Qualifications = value
        End Set
    End Property

    Public Property EnergyAssessor_Status As String
        Get
            Return m_strEnergyAssessor_Status
        End Get
        Set(value As String)
            m_strEnergyAssessor_Status = value
        End Set
    End Property

    Public Property Property_UPRN As String
        Get
            Return m_strProperty_UPRN
        End Get
        Set(value As String)
            m_strProperty_UPRN = value
        End Set
    End Property

    Public Property Property_MPRN As String
        Get
            Return m_strProperty_MPRN
        End Get
        Set(value As String)
            m_strProperty_MPRN = value
        End Set
    End Property

    Public Property Property_Address_AddressLine1 As String
        Get
            Return m_strProperty_Address_AddressLine1
        End Get
        Set(value As String)
            m_strProperty_Address_AddressLine1 = value
        End Set
    End Property

    Public Property Property_Address_AddressLine2 As String
        Get
            Return m_strProperty_Address_AddressLine2
        End Get
        Set(value As String)
            m_strProperty_Address_AddressLine2 = value
        End Set
    End Property

    Public Property Property_Address_AddressLine3 As String
        Get
            Return m_strProperty_Address_AddressLine3
        End Get
        Set(value As String)
            m_strProperty_Address_AddressLine3 = value
        End Set
    End Property

    Public Property Property_Address_AddressLine4 As String
        Get
            Return m_strProperty_Address_AddressLine4
        End Get
        Set(value As String)
            m_strProperty_Address_AddressLine4 = value
        End Set
    End Property

    Public Property Property_Address_PostTown As String
        Get
            Return m_strProperty_Address_PostTown
        End Get
        Set(value As String)
            m_strProperty_Address_PostTown = value
        End Set
    End Property

    Public Property Property_Address_PostCode As String
        Get
            Return m_strProperty_Address_PostCode
        End Get
        Set(value As String)
            m_strProperty_Address_PostCode = value
        End Set
    End Property

    Public Property Property_Address_PostCounty As String
        Get
            Return m_strProperty_Address_PostCounty
        End Get
        Set(value As String)
            m_strProperty_Address_PostCounty = value
        End Set
    End Property

    Public Property Property_JobReference As String
        Get
            Return m_strProperty_JobReference
        End Get
        Set(value As String)
            m_strProperty_JobReference = value
        End Set
    End Property



    Public Property InsuranceDetails_Insurer As String
        Get
            Return m_strInsuranceDetails_Insurer
        End Get
        Set(value As String)
            m_strInsuranceDetails_Insurer = value
        End Set
    End Property

    Public Property InsuranceDetails_PolicyNo As String
        Get
            Return m_strInsuranceDetails_PolicyNo
        End Get
        Set(value As String)
            m_strInsuranceDetails_PolicyNo = value
        End Set
    End Property

    ''' <summary>
    ''' Holds 1 January 1900 until a Load succeeds. After a successful Load it holds the converted
    ''' value with the kind produced by RoundtripKind.
    ''' </summary>
    Public Property InsuranceDetails_EffectiveDate As Date
        Get
            Return m_datInsuranceDetails_EffectiveDate
        End Get
        Set(value As Date)
            m_datInsuranceDetails_EffectiveDate = value
        End Set
    End Property

    Public Property InsuranceDetails_ExpiryDate As Date
        Get
            Return m_datInsuranceDetails_ExpiryDate
        End Get
        Set(value As Date)
            m_datInsuranceDetails_ExpiryDate = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw PI-Limit text, or an empty string when the element was absent.
    ''' </summary>
    Public Property InsuranceDetails_PI_Limit As String
        Get
            Return m_datInsuranceDetails_PI_Limit
        End Get
        Set(value As String)
            m_datInsuranceDetails_PI_Limit = value
        End Set
    End Property

    Public Property ProjectDetails_ProjectName As String
        Get
            Return m_strProjectDetails_ProjectName
        End Get
        Set(value As String)
            m_strProjectDetails_ProjectName = value
        End Set
    End Property

    Public Property ProjectDetails_BuildingType As String
        Get
            Return m_strProjectDetails_BuildingType
        End Get
        Set(value As String)
            m_strProjectDetails_BuildingType = value
        End Set
    End Property

    Public Property ProjectDetails_WeatherZone As String
        Get
            Return m_strProjectDetails_WeatherZone
        End Get
        Set(value As String)
            m_strProjectDetails_WeatherZone = value
        End Set
    End Property

    Public Property ProjectDetails_TypeOfAnalysis As String
        Get
            Return m_strProjectDetails_TypeOfAnalysis
        End Get
        Set(value As String)
            m_strProjectDetails_TypeOfAnalysis = value
        End Set
    End Property

    Public Property ProjectDetails_StageOfAnalysis As String
        Get
            Return m_strProjectDetails_StageOfAnalysis
        End Get
        Set(value As String)
            m_strProjectDetails_StageOfAnalysis = value
        End Set
    End Property

    Public Property ProjectDetails_NOSLevel As String
        Get
            Return m_strProjectDetails_NOSLevel
        End Get
        Set(value As String)
            m_strProjectDetails_NOSLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The property is typed String over a Date field. Get converts the date to text, and Set
    ''' parses the text back into a Date; both rely on Visual Basic's implicit conversion, which
    ''' follows the current culture. A string that cannot be parsed as a date throws in the setter.
    ''' </summary>
    Public Property Property_InspectionDate As String
        Get
            Return m_datProperty_InspectionDate
        End Get
        Set(value As String)
            m_datProperty_InspectionDate = value
        End Set
    End Property

    ''' <summary>
    ''' True only after a version 004 file containing Inspection-Date has loaded. Otherwise the date
    ''' above is the 1900 placeholder.
    ''' </summary>
    Public Property Property_InspectionDateIncluded As Boolean
        Get
            Return m_boolProperty_InspectionDateIncluded
        End Get
        Set(value As Boolean)
            m_boolProperty_InspectionDateIncluded = value
        End Set
    End Property

    ''' <summary>
    ''' Same String-over-Date conversion as the inspection date, in both directions.
    ''' </summary>
    Public Property Property_ConstructionDate As String
        Get
            Return m_datProperty_ConstructionDate
        End Get
        Set(value As String)
            m_datProperty_ConstructionDate = value
        End Set
    End Property

    ''' <summary>
    ''' Set by version 004 from the presence of Construction-Date, and False for every other
    ''' version.
    ''' </summary>
    Public Property Property_ConstructionDateIncluded As Boolean
        Get
            Return m_boolProperty_ConstructionDateIncluded
        End Get
        Set(value As Boolean)
            m_boolProperty_ConstructionDateIncluded = value
        End Set
    End Property


#End Region ' Public Properties

End Class
