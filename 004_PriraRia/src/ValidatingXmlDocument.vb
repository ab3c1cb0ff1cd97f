' Wraps an XmlDocument so that its current content can be checked against one XSD schema, with
' readable error texts collected instead of exceptions thrown. Validate writes the document into a
' memory stream and reads it back through a validating XmlReader. As it reads, the loop stores the
' current element name and text, and the validation callback uses those values to pick a hint
' routine chosen by the schema file name given to SetSchema. For the version 004 schema file, some
' element values are also checked against lists from basDatabase, and a Type-Of-Analysis value
' read earlier narrows the lists for Stage-Of-Analysis and Weather-Zone. Per-element flags set by
' the callback stop the same lookup from running a second time at the element's end tag.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema

''' <summary>
''' XmlDocument that validates its own content against one schema and collects readable messages in
''' ValidationMessages. For CommercialEPCPrireRelXML_AAAA004.xsd it also checks some element values
''' against database lookup lists.
''' </summary>
Public Class ValidatingXmlDocument
    Inherits XmlDocument

#Region "Private Members"

    ''' <summary>
    ''' Holds only the schema passed to SetSchema. Validate throws InvalidOperationException while
    ''' this is Nothing or empty.
    ''' </summary>
    Private _Schemas As XmlSchemaSet
    ''' <summary>
    ''' Result of the last Validate run. It is False until Validate runs, is set True at the start
    ''' of each run, and only schema events or failed lookups turn it False again.
    ''' </summary>
    Private _IsValidDocument As Boolean
    ''' <summary>
    ''' Messages from the last Validate run. The list is cleared at the start of each run, so
    ''' entries do not carry over between calls. Every item added is a String, which
    ''' ValidationMessagesString relies on when it converts each one with CStr.
    ''' </summary>
    Private _ValidationMessages As ArrayList
    ''' <summary>
    ''' Exact, case-sensitive file name that is compared against fixed names to choose the hint
    ''' routine and to switch on the database checks. An empty or unknown name gives only the
    ''' parser's own messages.
    ''' </summary>
    Private _XsdFileName As String

    ''' <summary>
    ''' These are compared with XmlReader.Name, which is the qualified name, so they match only
    ''' elements written without a namespace prefix.
    ''' </summary>
    Private Const NODE_NAME_BUILDING_TYPE As String = "Building-Type"
    Private Const NODE_NAME_TYPE_OF_ANALYSIS As String = "Type-Of-Analysis"
    Private Const NODE_NAME_STAGE_OF_ANALYSIS As String = "Stage-Of-Analysis"
    Private Const NODE_NAME_WEATHER_ZONE As String = "Weather-Zone"
    Private Const NODE_NAME_NOS_LEVEL As String = "NOS-Level"

    ' Type of analysis controls weather location and stage of analysis
    Private _typeOfAnalysisText As String
    ''' <summary>
    ''' For the version 004 schema, the callback sets a flag to False when a schema event fires
    ''' while the loop's current element is the matching one. A False flag for stage or weather
    ''' makes Validate skip the end-tag lookup, because the callback's hint has already done that
    ''' lookup. A False Type-Of-Analysis flag makes the dependent lists load with an empty filter
    ''' instead of the stored text.
    ''' </summary>
    Private _typeOfAnalysisValid As Boolean
    Private _buildingTypeValid As Boolean
    Private _stageOfAnalysisValid As Boolean
    Private _weatherZoneValid As Boolean
    Private _nosLevelValid As Boolean

    ''' <summary>
    ''' Last element name and text seen by the read loop. They are shared with the validation
    ''' callback, which runs inside Read and so reports against whatever earlier reads stored here.
    ''' </summary>
    Private _currentNodeName As String
    Private _currentNodeValue As String

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns True only for Stage-Of-Analysis and Weather-Zone, the two elements whose
    ''' allowed-value lists are filtered by the Type-Of-Analysis text. Any other name, including
    ''' Nothing, falls to Case Else and gives False.
    ''' </summary>
    Public Function IsNodeValueDependingOnTypeOfAnalysis(pNodeName As String) As Boolean
        Dim result As Boolean

        Dim resultValue As Boolean = False

        Select Case pNodeName
            Case NODE_NAME_STAGE_OF_ANALYSIS
                resultValue = True
            Case NODE_NAME_WEATHER_ZONE
                resultValue = True
            Case Else
                ' Do nothing
        End Select

        result = resultValue

        Return result

    End Function

    ''' <summary>
    ''' Drops the schema set, the message list and the file name. After this call ValidationMessages
    ''' returns Nothing, and Validate and ValidationMessagesString both use that list.
    ''' </summary>
    Public Sub CleanUp()
        _Schemas = Nothing
        If _ValidationMessages IsNot Nothing Then
            _ValidationMessages.Clear()
        End If
        _ValidationMessages = Nothing
        _XsdFileName = Nothing

    End Sub

    ''' <summary>
    ''' Starts with no schema and no content, so SetSchema and a load must come before Validate,
    ''' which otherwise throws InvalidOperationException. The element flags start True, so the
    ''' dependent lookups use the Type-Of-Analysis text unless a schema event marks it as failed.
    ''' </summary>
    Public Sub New()

        _Schemas = New XmlSchemaSet()
        _IsValidDocument = False
        _ValidationMessages = New ArrayList()
        _XsdFileName = ""

        _typeOfAnalysisText = ""
        _typeOfAnalysisValid = True

        _buildingTypeValid = True
        _stageOfAnalysisValid = True
        _weatherZoneValid = True
        _nosLevelValid = True

        _currentNodeName = ""
        _currentNodeValue = ""

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <remarks></remarks>
    Public Sub New(doc As XmlDocument, ByRef pXmlSchema As XmlSchema, pXsdFileName As String)
        ' Same starting state as the parameterless constructor; the file name stays blank until
        ' SetSchema runs below.
        _Schemas = New XmlSchemaSet()
        _IsValidDocument = False
        _ValidationMessages = New ArrayList()
        _XsdFileName = ""

        _typeOfAnalysisText = ""
        _typeOfAnalysisValid = True

        _buildingTypeValid = True
        _stageOfAnalysisValid = True
        _weatherZoneValid = True
        _nosLevelValid = True

        _currentNodeName = ""
        _currentNodeValue = ""

        ' Copies the source by saving it to memory and loading it back, so this instance holds its
        ' own nodes and later edits to doc do not reach it.
        Using stream As MemoryStream = New MemoryStream()
            doc.Save(stream)
            ' Rewinds the stream after Save, because Load reads from the current position and
            ' would otherwise find nothing.
            stream.Position = 0
            ' Set before Load, so the load does not resolve external DTDs or entities that the
            ' source refers to.
            Me.XmlResolver = Nothing
            Load(stream)
        End Using

        ' Gives _XsdFileName its real value, which decides the hint routine and the database
        ' checks in Validate.
        SetSchema(pXmlSchema, pXsdFileName)

    End Sub

    ''' <summary>
    ''' Sets the schema
    ''' </summary>
    ''' <param name="pXmlSchema"></param>
    ''' <remarks></remarks>
    Public Sub SetSchema(ByRef pXmlSchema As XmlSchema, pXsdFileName As String)
        ' Builds a new set on every call, so a second call replaces the schema rather than adding
        ' a second one.
        _Schemas = New XmlSchemaSet()
        _Schemas.Add(pXmlSchema)
        ' The schema object itself is never inspected for its name; this string alone decides
        ' which hint routine runs and whether the lookup checks run.
        _XsdFileName = pXsdFileName
    End Sub

    ''' <summary>
    ''' IsValisDocument: Read Only Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsValidDocument() As Boolean
        Get
            ' Reflects only the most recent Validate run. Reading it before any run gives False.
            Return _IsValidDocument
        End Get
    End Property

    ''' <summary>
    ''' ValidationMessages: Read Only Property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ValidationMessages() As ArrayList
        Get
            ' Returns the live list rather than a copy, so the next Validate run clears and
            ' refills what callers are holding.
            Return _ValidationMessages
        End Get
    End Property

    ''' <summary>
    ''' Validation Event Handler
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ValidationEventHandler As System.Xml.Schema.ValidationEventHandler

    ''' <summary>
    ''' ValidationMessagesString
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidationMessagesString() As String
        ' Joins the messages, each followed by two CRLFs. For example, messages "A" and "B" give
        ' "A", CRLF, CRLF, "B", CRLF, CRLF, and an empty list gives "".
        Dim sb As StringBuilder = New StringBuilder()
        Dim result As String

        For i As Integer = 0 To ValidationMessages.Count - 1
            Dim validationMessage As String = CStr(ValidationMessages(i))
            sb.Append(validationMessage.ToString())
            sb.Append(vbCrLf.ToString())
            sb.Append(vbCrLf.ToString())


        Next

        result = sb.ToString()

        Return result

    End Function

#Region "Validate"

    ''' <summary>
    ''' Validate
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Validate() As Boolean

        ' 05072013 - clear validation messages
        _ValidationMessages.Clear()

        ' Resets the per-run state so that flags or a Type-Of-Analysis text left from an earlier
        ' run cannot skip checks or filter lists in this run.
        _typeOfAnalysisText = ""
        _typeOfAnalysisValid = True
        _buildingTypeValid = True
        _stageOfAnalysisValid = True
        _weatherZoneValid = True
        _nosLevelValid = True

        ' Catches the parameterless constructor used without SetSchema.
        If _Schemas Is Nothing OrElse _Schemas.Count = 0 Then
            Throw New InvalidOperationException()
        End If

        Dim stream As MemoryStream = Nothing

        Try
            stream = New MemoryStream()
            ' Writes out the current in-memory content, so changes made after loading are
            ' validated as well.
            Save(stream)
            stream.Position = 0

            Dim settings As XmlReaderSettings = New XmlReaderSettings()
            settings.ValidationType = ValidationType.Schema
            settings.Schemas = _Schemas
            ' With a handler attached, schema errors go to the callback instead of being thrown,
            ' so reading continues and every error is collected. Malformed XML still throws from
            ' Read and reaches the Catch below.
            AddHandler settings.ValidationEventHandler, AddressOf Validator_ValidationEventHandler

            Dim validator As XmlReader = XmlReader.Create(stream, settings)

            ' Set True before reading because the callback and the lookup checks below can only
            ' turn it False.
            _IsValidDocument = True


            ' Each Read may raise callback events before it returns, so the callback sees the name
            ' and text stored by the loop on earlier passes.
            While validator.Read()
                ' Get element name and value.
                If validator.NodeType = XmlNodeType.Element Then
                    ' Resets the text at each start tag, so an element with no text node keeps "".
                    ' The version 004 stage list can contain "" and then accept such an element.
                    _currentNodeName = validator.Name
                    _currentNodeValue = ""
                End If
                If validator.NodeType = XmlNodeType.Text Then
                    ' Only Text nodes set the value. If an element has several text pieces, the
                    ' last one is kept.
                    _currentNodeValue = validator.Value
                End If
                If validator.NodeType = XmlNodeType.EndElement Then
                    ' The name is read again because nested children change it. The value is not
                    ' reset, so it still holds the last text read before this end tag.
                    _currentNodeName = validator.Name

                    ' Lookup checks run only for the version 004 schema file name. Other schemas
                    ' rely on the parser and the callback hints alone.
                    If _XsdFileName = "CommercialEPCPrireRelXML_AAAA004.xsd" Then
                        Dim resultMessage As String = ""

                        Dim checkDependencyOnTypeOfAnalysis As Boolean = False
                        Dim isNodeValueDependingOnTypeOfAnalysisFlag As Boolean

                        Select Case _currentNodeName

                            Case NODE_NAME_TYPE_OF_ANALYSIS
                                ' Stored for the later Stage-Of-Analysis and Weather-Zone checks,
                                ' so those lists are filtered only when Type-Of-Analysis appears
                                ' earlier in the document.
                                _typeOfAnalysisText = _currentNodeValue

                            Case NODE_NAME_STAGE_OF_ANALYSIS
                                ' Skipped when the callback has already flagged this element,
                                ' because its version 004 hint has done the same lookup and added
                                ' the message.
                                If _stageOfAnalysisValid Then
                                    checkDependencyOnTypeOfAnalysis = True
                                End If

                            Case NODE_NAME_WEATHER_ZONE
                                If _weatherZoneValid Then
                                    checkDependencyOnTypeOfAnalysis = True
                                End If

                            Case Else
                                ' Do Nothing
                        End Select

                        ' The check is reached only for stage or weather elements that raised no
                        ' schema event.
                        If checkDependencyOnTypeOfAnalysis Then

                            Dim outHandled As Boolean = False

                            ' For the two elements that reach here this is always True, so the
                            ' list is filtered by the stored Type-Of-Analysis text unless that
                            ' element was flagged.
                            isNodeValueDependingOnTypeOfAnalysisFlag = IsNodeValueDependingOnTypeOfAnalysis(_currentNodeName)
                            resultMessage = GetCustomMessage_Torledor_Version_004_ValuesFromDB(_currentNodeName, _currentNodeValue, isNodeValueDependingOnTypeOfAnalysisFlag, outHandled)

                            ' The lookup returns text whenever its list is non-empty, even when
                            ' the value is in the list. Only outHandled tells a missing value
                            ' apart, so it is tested before anything is recorded.
                            If outHandled = True AndAlso resultMessage <> "" Then
                                _ValidationMessages.Add(New String(resultMessage))
                                ' A failed lookup alone makes the document invalid, even when the
                                ' schema accepted the element.
                                _IsValidDocument = False
                            End If

                        End If

                    End If

                End If

            End While

            ' Same value that IsValidDocument exposes after the run.
            Return _IsValidDocument


        Catch e1 As Exception
            ' 06032013 - re-throw exception to the higher level
            ' special case - invalid XML due to high value data (for example Employee ID)
            Throw New System.Exception(e1.Message, e1)

        Finally
            ' Runs after a return or an exception, so the memory stream is closed on every exit
            ' from the Try.
            If stream IsNot Nothing Then
                stream.Close()
            End If
            stream = Nothing
        End Try

    End Function

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Validator_ValidationEventHandler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Sub Validator_ValidationEventHandler(sender As Object, args As ValidationEventArgs)
        ' set valid flag
        _IsValidDocument = False

        ' Stays "" when no hint routine matches the schema file name or element.
        Dim customMessage As String = ""

        ' 07032013
        ' Handling of custom messages (custom messages for import errors)

        ' 13052013 - need message for each error
        Select Case args.Severity

            ' Each event adds the parser's message with an "Error: " or "Warning: " prefix, then
            ' the hint for the current element if there is one. The hint carries its own prefix,
            ' so one event can add two entries.
            Case System.Xml.Schema.XmlSeverityType.Error
                customMessage = Me.CustomMessagesForXmlImport(args.Severity, _currentNodeName, _currentNodeValue)
                _ValidationMessages.Add(New String(String.Format("Error: {0}", args.Message)))

                If customMessage <> "" Then
                    _ValidationMessages.Add(New String(customMessage))
                End If

            Case System.Xml.Schema.XmlSeverityType.Warning
                customMessage = Me.CustomMessagesForXmlImport(args.Severity, _currentNodeName, _currentNodeValue)
                _ValidationMessages.Add(New String(String.Format("Warning: {0}", args.Message)))

                If customMessage <> "" Then
                    _ValidationMessages.Add(New String(customMessage))
                End If

        End Select

        ' Save type of analysis and set stage of analysis flag
        If _XsdFileName = "CommercialEPCPrireRelXML_AAAA004.xsd" Then
            ' Marks the element being read as failed, for the version 004 schema only. The stage,
            ' weather and Type-Of-Analysis flags then change how Validate and the lookups behave
            ' for the rest of the run.
            Select Case _currentNodeName
                Case NODE_NAME_TYPE_OF_ANALYSIS
                    _typeOfAnalysisValid = False

                Case NODE_NAME_BUILDING_TYPE
                    _buildingTypeValid = False

                Case NODE_NAME_NOS_LEVEL
                    _nosLevelValid = False

                Case NODE_NAME_STAGE_OF_ANALYSIS
                    _stageOfAnalysisValid = False

                Case NODE_NAME_WEATHER_ZONE
                    _weatherZoneValid = False

                Case Else
                    ' Do nothing
            End Select
        End If

        ' Forwards the unchanged args after the message list is updated, so outside listeners see
        ' every schema event.
        RaiseEvent ValidationEventHandler(Me, args)

    End Sub

    ''' <summary>
    ''' CustomMessagesForXmlImport
    ''' </summary>
    ''' <param name="pXmlSeverity"></param>
    ''' <param name="pNodeName"></param>
    ''' <param name="pNodeValue"></param>
    ''' <returns></returns>
    Private Function CustomMessagesForXmlImport(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        ' Dispatches on the exact schema file name. The names are distinct, so at most one branch
        ' assigns, and an empty or unknown name returns "".
        Dim result As String

        Dim resultMessage As String = ""

        ' 13052013 - need message for each XML Severity Type

        If _XsdFileName <> "" Then

            ' 26112013 - return type of custom message depending on xsd file name
            If _XsdFileName = "CommercialEPCPrireRelXML_AAAA001.xsd" Then
                resultMessage = CustomMessagesForXmlImport_Torledor_Version_001(pXmlSeverity, pNodeName, pNodeValue)
            End If

            If _XsdFileName = "CommercialEPCPrireRelXML_AAAA002.xsd" Then
                resultMessage = CustomMessagesForXmlImport_Torledor_Version_002(pXmlSeverity, pNodeName, pNodeValue)
            End If

            If _XsdFileName = "BDCC_CertifierData_0001.xsd" Then
                resultMessage = CustomMessagesForXmlImport_BDCC_CertifierData_Version_0001(pXmlSeverity, pNodeName, pNodeValue)
            End If

            If _XsdFileName = "BDCC_CertifierData_0002.xsd" Then
                resultMessage = CustomMessagesForXmlImport_BDCC_CertifierData_Version_0002(pXmlSeverity, pNodeName, pNodeValue)
            End If

            If _XsdFileName = "BDCC_CertifierData_0003.xsd" Then
                resultMessage = CustomMessagesForXmlImport_BDCC_CertifierData_Version_0003(pXmlSeverity, pNodeName, pNodeValue)
            End If


            If _XsdFileName = "CommercialEPCPrireRelXML_AAAA003.xsd" Then
                resultMessage = CustomMessagesForXmlImport_Torledor_Version_003(pXmlSeverity, pNodeName, pNodeValue)
            End If

            If _XsdFileName = "CommercialEPCPrireRelXML_AAAA004.xsd" Then
                resultMessage = CustomMessagesForXmlImport_Torledor_Version_004(pXmlSeverity, pNodeName, pNodeValue)
            End If


        End If

        result = resultMessage

        Return result

    End Function

#Region "CustomMessagesForXmlImport_Torledor_Version_001"

    ''' <summary>
    ''' CustomMessagesForXmlImport
    ''' </summary>
    ''' <param name="pXmlSeverity"></param>
    ''' <param name="pNodeName"></param>
    ''' <param name="pNodeValue"></param>
    ''' <returns></returns>
    Private Function CustomMessagesForXmlImport_Torledor_Version_001(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        ' Builds a fixed hint for four element names whatever the actual fault was. Any other name
        ' returns "", because foundError stays False even though the severity prefix was already
        ' appended. For example, UPRN with "123" gives the prefix, the 12-digit rule, CRLF,
        ' Current Value is '123', and a final CRLF.
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select


        Select Case pNodeName

            Case "UPRN"
                foundError = True
                sb.Append("The XML element 'UPRN' has to have as node value 12 digits.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Certificate-Number"
                foundError = True
                sb.Append("The XML element 'Certificate-Number' is used in Carbon Checker for the Assessor Number/Membership Number.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())
                ' The registration-number text from basConst comes after the current value, on its
                ' own line.
                sb.Append(basConst.TEXT_C_REG_NUMBER_FORMAT("EPC England"))

            Case "Qualifications"
                foundError = True
                sb.Append("For the XML element 'Qualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Status"
                foundError = True
                sb.Append("For the XML element 'Status' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

        End Select

        ' Final line break added in every case, but kept only when foundError is True.
        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function

#End Region


#Region "CustomMessagesForXmlImport_Torledor_Version_002"

    ''' <summary>
    ''' CustomMessagesForXmlImport
    ''' </summary>
    ''' <param name="pXmlSeverity"></param>
    ''' <param name="pNodeName"></param>
    ''' <param name="pNodeValue"></param>
    ''' <returns></returns>
    Private Function CustomMessagesForXmlImport_Torledor_Version_002(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        ' Same pattern as the version 001 routine, for UPRN, Qualifications and Status only. Every
        ' other element returns "".
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select


        Select Case pNodeName

            Case "UPRN"
                foundError = True
                sb.Append("The XML element 'UPRN' has to have as node value 12 digits.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Qualifications"
                foundError = True
                sb.Append("For the XML element 'Qualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Status"
                foundError = True
                sb.Append("For the XML element 'Status' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

        End Select

        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function

#End Region

#Region "CustomMessagesForXmlImport_Torledor_Version_003"

    ''' <summary>
    ''' CustomMessagesForXmlImport
    ''' </summary>
    ''' <param name="pXmlSeverity"></param>
    ''' <param name="pNodeName"></param>
    ''' <param name="pNodeValue"></param>
    ''' <returns></returns>
    Private Function CustomMessagesForXmlImport_Torledor_Version_003(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        ' Adds a Job-Reference case to the UPRN, Qualifications and Status hints.
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select


        Select Case pNodeName

            Case "UPRN"
                foundError = True
                sb.Append("The XML element 'UPRN' has to have as node value 12 digits.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Qualifications"
                foundError = True
                sb.Append("For the XML element 'Qualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Status"
                foundError = True
                sb.Append("For the XML element 'Status' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "Job-Reference"
                ' A hint is given only when the text is longer than 20 characters. A 25-character
                ' reference adds its value and "Current Length is 25 characters.", while a
                ' 20-character one returns "" even if the schema objected to it.
                If Len(pNodeValue) > 20 Then
                    foundError = True
                    sb.Append("For the XML element 'Job-Reference' only a maximum length of 20 characters is allowed.")
                    sb.Append(vbCrLf.ToString())
                    ' Current Value
                    sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                    sb.Append(vbCrLf.ToString())
                    sb.Append(String.Format("Current Length is {0} characters.", Len(pNodeValue)))
                    sb.Append(vbCrLf.ToString())
                End If

        End Select

        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function


#End Region

#Region "CustomMessagesForXmlImport_Torledor_Version_004"

    ''' <summary>
    ''' CustomMessagesForXmlImport
    ''' </summary>
    ''' <param name="pXmlSeverity"></param>
    ''' <param name="pNodeName"></param>
    ''' <param name="pNodeValue"></param>
    ''' <returns></returns>
    Private Function CustomMessagesForXmlImport_Torledor_Version_004(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        ' Fixed hints as in version 003, each line ending with CRLF. Five further elements get
        ' their hint from the database lookup, whose message replaces the fixed text after the
        ' severity prefix.
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select

        Dim resultMessageBuildingType As String
        Dim resultMessageTypeOfAnalysis As String

        Dim resultMessageStageOfAnalysis As String
        Dim resultMessageWeatherZone As String

        Dim resultMessageNOSLevel As String

        Select Case pNodeName

            Case "UPRN"
                foundError = True
                sb.Append("The XML element 'UPRN' has to have as node value 12 digits.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())

            Case "Qualifications"
                foundError = True
                sb.Append("For the XML element 'Qualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())

            Case "Status"
                foundError = True
                sb.Append("For the XML element 'Status' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())

            Case "Job-Reference"
                If Len(pNodeValue) > 20 Then
                    foundError = True
                    sb.Append("For the XML element 'Job-Reference' only a maximum length of 20 characters is allowed.")
                    sb.Append(vbCrLf.ToString())
                    ' Current Value
                    sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                    sb.Append(vbCrLf.ToString())
                    sb.Append(String.Format("Current Length is {0} characters.", Len(pNodeValue)))
                    sb.Append(vbCrLf.ToString())
                    sb.Append(vbCrLf.ToString())

                End If

            ' foundError is passed by reference and becomes True only when the lookup list loaded,
            ' was non-empty and lacked the value. Otherwise the whole hint, prefix included, is
            ' dropped.
            Case NODE_NAME_BUILDING_TYPE
                ' 13052013
                resultMessageBuildingType = GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName, pNodeValue, False, foundError)

                If foundError Then
                    sb.Append(resultMessageBuildingType)
                End If

            Case NODE_NAME_TYPE_OF_ANALYSIS
                ' 13052013
                resultMessageTypeOfAnalysis = GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName, pNodeValue, False, foundError)

                If foundError Then
                    sb.Append(resultMessageTypeOfAnalysis)
                End If

            ' True filters the stage list by the stored Type-Of-Analysis text, unless that element
            ' was flagged.
            Case NODE_NAME_STAGE_OF_ANALYSIS
                ' 13052013
                resultMessageStageOfAnalysis = GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName, pNodeValue, True, foundError)

                If foundError Then
                    sb.Append(resultMessageStageOfAnalysis)
                End If

            ' Same filtering as the stage case, applied to the weather list.
            Case NODE_NAME_WEATHER_ZONE
                ' 13052013
                resultMessageWeatherZone = GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName, pNodeValue, True, foundError)

                If foundError Then
                    sb.Append(resultMessageWeatherZone)
                End If

            Case NODE_NAME_NOS_LEVEL
                ' 13052013
                resultMessageNOSLevel = GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName, pNodeValue, False, foundError)

                If foundError Then
                    sb.Append(resultMessageNOSLevel)
                End If

            Case Else
                ' Do nothing

        End Select

        ' Without a matching case or a failed lookup, the severity prefix alone is never returned.
        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function

    ''' <summary>
    ''' Loads the allowed values for the element from basDatabase. It builds a message listing them
    ''' whenever the list is non-empty, even if the value is in it. pOutHandled tells the caller
    ''' whether to use the message and is True only when the value is missing. pOutHandled is left
    ''' unchanged when the element is unknown, the lookup throws, or the list is empty or Nothing,
    ''' so callers must start it at False.
    ''' </summary>
    Private Function GetCustomMessage_Torledor_Version_004_ValuesFromDB(pNodeName As String, pNodeValue As String, pCheckDepencyTypeOfAnalysis As Boolean, ByRef pOutHandled As Boolean) As String
        Dim result As String

        Dim resultValue As String

        Dim sb As StringBuilder = New StringBuilder()
        Dim resultMessage As String = ""
        Dim i As Integer

        Dim sl As ArrayList = Nothing

        Dim found As Boolean
        Dim foundInList As Boolean

        Dim canPopulateListFromLookupTable As Boolean

        found = False
        canPopulateListFromLookupTable = False


        ' Decides the wording below. Only Stage-Of-Analysis and Weather-Zone messages can mention
        ' the Type-Of-Analysis filter.
        Dim isNodeValueDependingOnTypeOfAnalysis As Boolean = Me.IsNodeValueDependingOnTypeOfAnalysis(pNodeName)
        foundInList = False

        Try

            Select Case pNodeName

                Case NODE_NAME_BUILDING_TYPE
                    sl = basDatabase.PopulateBuildingTypeArrayList()

                    canPopulateListFromLookupTable = True
                    found = True

                Case NODE_NAME_TYPE_OF_ANALYSIS
                    sl = basDatabase.PopulateTypeOfAnalysisArrayList()

                    canPopulateListFromLookupTable = True
                    found = True

                Case NODE_NAME_STAGE_OF_ANALYSIS

                    ' The stored text is passed only when Type-Of-Analysis raised no schema event
                    ' and the caller asked for filtering. Otherwise an empty filter text is
                    ' passed.
                    If _typeOfAnalysisValid And pCheckDepencyTypeOfAnalysis Then
                        sl = basDatabase.PopulateStageOfAnalysisArrayList(_typeOfAnalysisText)
                    Else
                        sl = basDatabase.PopulateStageOfAnalysisArrayList("")
                    End If

                    ' For this one analysis type an empty stage is allowed: "" is added once, so a
                    ' Stage-Of-Analysis element with no text matches and gives no message.
                    If _typeOfAnalysisValid AndAlso _typeOfAnalysisText = "Republic of Ireland: Building Regulations Part L" Then
                        If Not sl.Contains("") Then
                            sl.Add("")
                        End If
                    End If

                    canPopulateListFromLookupTable = True
                    found = True

                Case NODE_NAME_WEATHER_ZONE
                    If _typeOfAnalysisValid And pCheckDepencyTypeOfAnalysis Then
                        sl = basDatabase.PopulateWeatherLocationArrayList(_typeOfAnalysisText)
                    Else
                        sl = basDatabase.PopulateWeatherLocationArrayList("")
                    End If

                    canPopulateListFromLookupTable = True
                    found = True

                Case NODE_NAME_NOS_LEVEL
                    sl = basDatabase.PopulateNOSLevelArrayList()

                    canPopulateListFromLookupTable = True
                    found = True


                Case Else
                    ' Do nothing

            End Select

        Catch ex As Exception
            ' Any lookup failure is swallowed. found turns False, the method returns "" and
            ' pOutHandled is untouched, so a database problem never adds a message.
            found = False
        End Try


        ' 11072013 - fix results with empty strings like ""
        If found Then
            If canPopulateListFromLookupTable Then

                If sl IsNot Nothing Then
                    If sl.Count > 0 Then
                        found = True


                        ' ArrayList.Contains compares with Equals, so the match is exact and
                        ' case-sensitive. For example, a list of 'A' and 'B' with the value 'a'
                        ' counts as not found.
                        foundInList = sl.Contains(pNodeValue)

                        ' Dependent elements name the Type-Of-Analysis value only when the filter
                        ' was actually applied. In the other cases the wording is generic.
                        If Not isNodeValueDependingOnTypeOfAnalysis Then
                            sb.Append(String.Format("XML element '{0}': The value is not contained in the list of allowed values.", pNodeName))
                        Else
                            If _typeOfAnalysisValid And pCheckDepencyTypeOfAnalysis Then
                                sb.Append(String.Format("XML element '{0}': The value is not contained in the list of allowed values depending on the valid value of the XML element '{1}' = '{2}':", pNodeName, NODE_NAME_TYPE_OF_ANALYSIS, _typeOfAnalysisText))
                            Else
                                sb.Append(String.Format("The value of the XML element '{0}' is not contained in the allowed values:", pNodeName))
                            End If

                        End If

                        sb.Append(vbCrLf.ToString())
                        sb.Append(vbCrLf.ToString())
                        sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                        sb.Append(vbCrLf.ToString())
                        sb.Append(vbCrLf.ToString())

                        ' The heading matches the list actually loaded above: filtered when the
                        ' stored text was passed, otherwise the unfiltered list.
                        If isNodeValueDependingOnTypeOfAnalysis AndAlso _typeOfAnalysisValid AndAlso pCheckDepencyTypeOfAnalysis Then
                            sb.Append(String.Format("List of allowed values (depending on value of XML element '{0}' = '{1}'):", NODE_NAME_TYPE_OF_ANALYSIS, _typeOfAnalysisText))
                        Else
                            sb.Append("List of allowed values:")
                        End If
                        sb.Append(vbCrLf.ToString())

                        ' Each allowed value is quoted, and an empty entry is labelled so the
                        ' reader can see that an empty element is allowed.
                        For i = 0 To sl.Count - 1

                            ' write list value to StringBuilder
                            Dim valueString As String = CStr(sl(i))

                            sb.Append("- '")
                            sb.Append(valueString)
                            sb.Append("'")

                            If valueString = "" Then
                                sb.Append("  (means not included in the XML file)")
                            End If


                            sb.Append(vbCrLf.ToString())

                        Next

                        ' 13052013
                        ' Set out parameter
                        pOutHandled = found And Not foundInList

                    End If
                End If

            End If
        End If


        resultValue = sb.ToString()


        result = resultValue

        Return result

    End Function

#End Region

#Region "CustomMessagesForXmlImport_BDCC_CertifierData_Version_0001"

    ''' <summary>
    ''' Fixed hints for the certifier qualification and status elements only. Any other element
    ''' returns "" even though the prefix was appended.
    ''' </summary>
    Private Function CustomMessagesForXmlImport_BDCC_CertifierData_Version_0001(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select

        Select Case pNodeName

            Case "CertifierQualifications"
                foundError = True
                sb.Append("For the XML element 'CertifierQualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "CertifierStatus"
                foundError = True
                sb.Append("For the XML element 'CertifierStatus' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

        End Select

        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function

#End Region

#Region "CustomMessagesForXmlImport_BDCC_CertifierData_Version_0002"

    ''' <summary>
    ''' Same two fixed hints as the 0001 routine, with identical texts.
    ''' </summary>
    Private Function CustomMessagesForXmlImport_BDCC_CertifierData_Version_0002(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False

        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select

        Select Case pNodeName

            Case "CertifierQualifications"
                foundError = True
                sb.Append("For the XML element 'CertifierQualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "CertifierStatus"
                foundError = True
                sb.Append("For the XML element 'CertifierStatus' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

        End Select

        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function


#End Region

#Region "CustomMessagesForXmlImport_BDCC_CertifierData_Version_0003"

    ''' <summary>
    ''' Adds two elements whose hints list allowed values fetched from basDatabase when the event
    ''' fires, so each such event runs a lookup. Lookup exceptions are not caught here, so they pass
    ''' out of the callback to Validate's Catch.
    ''' </summary>
    Private Function CustomMessagesForXmlImport_BDCC_CertifierData_Version_0003(pXmlSeverity As XmlSeverityType, pNodeName As String, pNodeValue As String) As String
        Dim result As String

        Dim s As String = ""

        Dim sb As StringBuilder = New StringBuilder()
        Dim foundError As Boolean = False
        Dim ValueStringList As ArrayList = Nothing


        ' 13052013 - need message for each XML Severity Type

        Select Case pXmlSeverity

            Case System.Xml.Schema.XmlSeverityType.Error
                sb.Append("Error: ")

            Case System.Xml.Schema.XmlSeverityType.Warning
                sb.Append("Warning: ")
        End Select

        Select Case pNodeName

            Case "CertifierQualifications"
                foundError = True
                sb.Append("For the XML element 'CertifierQualifications' only the values 'NOS3', 'NOS4', 'NOS5' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "CertifierStatus"
                foundError = True
                sb.Append("For the XML element 'CertifierStatus' only the values 'Inactive', 'Registered', 'Struck-Off', 'Suspended' are allowed.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))

            Case "CertifierRelatedPartyDisclosure_COMBO"
                foundError = True
                sb.Append("The XML element 'CertifierRelatedPartyDisclosure_COMBO' has a wrong value.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())
                sb.Append("For the Certifier Related Party Disclosure only the following values are allowed:")
                sb.Append(vbCrLf.ToString())


                ' The fetched list is written unquoted, one value per line, below the heading.
                ValueStringList = basDatabase.PopulateArrayListRelatedPartyDisclosure()
                AddValueListToStringBuilder(sb, ValueStringList)

                ' Add Informationen for allowed values

            Case "CertifierTransactionType"
                foundError = True
                sb.Append("The XML Element 'CertifierTransactionType' has a wrong value.")
                sb.Append(vbCrLf.ToString())
                ' Current Value
                sb.Append(String.Format("Current Value is '{0}'", pNodeValue))
                sb.Append(vbCrLf.ToString())
                sb.Append("For the Certifier Transaction Type only the following values are allowed:")
                sb.Append(vbCrLf.ToString())

                ValueStringList = basDatabase.PopulateArrayListTransactionType()
                AddValueListToStringBuilder(sb, ValueStringList)

                ' Add Informationen for allowed values


        End Select

        ' Final line break added in every case, but kept only when foundError is True.
        sb.Append(vbCrLf.ToString())

        If foundError Then
            s = sb.ToString()
        End If

        result = s

        Return result

    End Function
    ''' <summary>
    ''' Appends each item as "- item" followed by CRLF, without quotes. For example, 'X' and 'Y'
    ''' give "- X", CRLF, "- Y", CRLF. pValueStringList must not be Nothing, and an empty list
    ''' appends nothing.
    ''' </summary>
    Private Sub AddValueListToStringBuilder(ByRef pSB As StringBuilder, pValueStringList As ArrayList)

        For i As Integer = 0 To pValueStringList.Count - 1
            pSB.Append("- " + CStr(pValueStringList.Item(i)).ToString)
            pSB.Append(vbCrLf.ToString())
        Next

    End Sub
#End Region

#End Region

End Class
