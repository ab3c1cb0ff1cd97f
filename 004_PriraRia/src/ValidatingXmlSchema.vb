' Reads an XML schema file from the path given at construction and reports whether it read and
' compiled without any reported issue. Load resets the message list and validity flag, reads the
' schema through Validator_ValidationEventHandler, then compiles it in a schema set. The handler
' records each error or warning as a prefixed string and re-raises it to subscribers. CleanUp sets
' the message list and schema to Nothing, so Load, which clears the list first, must not follow
' it.
Imports System
Imports System.Collections
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO

Public Class ValidatingXmlSchema

#Region " Data "
    Private _ValidationMessages As New ArrayList()
    Private _IsValidSchema As Boolean = False
    Private _xmlSchema As New System.Xml.Schema.XmlSchema()
    Private _fileName As String = ""
#End Region

#Region " Events "
    ' Inform the calling application that a validation event occurred.
    Public Event ValidationEventHandler As System.Xml.Schema.ValidationEventHandler
#End Region

#Region " Cleanup "
    Sub CleanUp()
        If _ValidationMessages IsNot Nothing Then
            _ValidationMessages.Clear()
        End If

        _ValidationMessages = Nothing
        _xmlSchema = Nothing
    End Sub

#End Region

#Region " Constructor "
    ' Construct the ValidatingXmlSchema class.
    Public Sub New(ByVal pFileName As String)
        _fileName = pFileName
    End Sub
#End Region

#Region " Public Methods "

    Public Function Load() As Boolean
        _ValidationMessages.Clear()
        _IsValidSchema = False
        Dim wValidatingFileStream As Stream = Nothing

        If File.Exists(_fileName) Then
            Try
                ' Create a stream to read the XmlSchema file.
                _IsValidSchema = True
                wValidatingFileStream = File.Open(_fileName, FileMode.Open, FileAccess.Read, FileShare.Read)

                ' Create a ValidationEventHandler.
                Dim wValidationEventHandler As New System.Xml.Schema.ValidationEventHandler(AddressOf Validator_ValidationEventHandler)

                ' Read the XmlSchema.
                _xmlSchema = System.Xml.Schema.XmlSchema.Read(wValidatingFileStream, wValidationEventHandler)

                Dim schema As New XmlSchemaSet()

                schema.Add(_xmlSchema)
                ' The set has no handler attached, so compile errors surface as an exception that
                ' reaches the Catch below.
                schema.Compile()

                Return _IsValidSchema
            Catch e As Exception
                _IsValidSchema = False
                ' After a failure, the XmlSchema property returns an empty schema instead of a
                ' partly read one.
                _xmlSchema = New System.Xml.Schema.XmlSchema()
                Throw New Exception(e.Message, e)

            Finally
                If wValidatingFileStream IsNot Nothing Then
                    wValidatingFileStream.Close()
                End If
                wValidatingFileStream = Nothing
            End Try
        End If

        ' A missing file returns False without raising any event, leaving the message list empty.
        Return False
    End Function

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Both severities clear the validity flag, so a schema with only warnings still makes Load
    ''' return False.
    ''' </summary>
    Private Sub Validator_ValidationEventHandler(ByVal sender As Object, ByVal args As ValidationEventArgs)
        ' Check for validation warning or error.
        _IsValidSchema = False

        Select Case (args.Severity)
            Case XmlSeverityType.Error
                _ValidationMessages.Add(New String(String.Format("Error: {0}", args.Message)))

            Case XmlSeverityType.Warning
                _ValidationMessages.Add(New String(String.Format("Warning: {0}", args.Message)))
        End Select

        ' Trigger an event that notifies the application that a validation error or warning occurred.
        RaiseEvent ValidationEventHandler(Me, args)
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property XmlSchema() As System.Xml.Schema.XmlSchema
        Get
            Return _xmlSchema
        End Get
    End Property
#End Region

End Class
