' Stand-in for the pay-per-click web service (PrireRel_Interface.asmx), the billing service the
' program asks for an assessor's credits. A billing service is not rebuilt: this is a plain SOAP 1.1
' responder on 127.0.0.1 for the five operations of the program's proxy, and it answers unpaid:
' no credits, account not active, charged per calculation. Only a test's own call, setting the
' properties below in its own process, makes it answer paid. It keeps the credit count it was set
' to, takes one off for each Decrement_Assessor_Credit while credits are left, and remembers which
' decrements succeeded for Check_CreditUsage_Successful.
Namespace PayPerClickService

    Public Class BillingService
        Implements IDisposable

        Public Const SOAP_ENVELOPE_NAMESPACE As String = "http://schemas.xmlsoap.org/soap/envelope/"
        Public Const SERVICE_NAMESPACE As String = "http://tempuri.org/"
        Public Const SERVICE_PATH As String = "/webservice/PrireRel_Interface.asmx"

        Private ReadOnly m_Listener As New System.Net.HttpListener()
        Private ReadOnly m_Port As Integer
        Private ReadOnly m_Lock As New Object()
        Private ReadOnly m_SuccessfulDecrements As New HashSet(Of String)
        Private m_Thread As System.Threading.Thread

        Private m_Credits As Integer = 0
        Private m_AccountActive As Boolean = False
        Private m_ChargedPerCalculation As Boolean = True

        Public Sub New(ByVal pPort As Integer)
            m_Port = pPort
            m_Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", pPort))
        End Sub

        ''' <summary>The address to give the program as its PayPerClick_WebService_Url setting.</summary>
        Public ReadOnly Property Url As String
            Get
                Return String.Format("http://127.0.0.1:{0}{1}", m_Port, SERVICE_PATH)
            End Get
        End Property

        Public Property Credits As Integer
            Get
                SyncLock m_Lock
                    Return m_Credits
                End SyncLock
            End Get
            Set(ByVal value As Integer)
                SyncLock m_Lock
                    m_Credits = value
                End SyncLock
            End Set
        End Property

        Public Property AccountActive As Boolean
            Get
                SyncLock m_Lock
                    Return m_AccountActive
                End SyncLock
            End Get
            Set(ByVal value As Boolean)
                SyncLock m_Lock
                    m_AccountActive = value
                End SyncLock
            End Set
        End Property

        Public Property ChargedPerCalculation As Boolean
            Get
                SyncLock m_Lock
                    Return m_ChargedPerCalculation
                End SyncLock
            End Get
            Set(ByVal value As Boolean)
                SyncLock m_Lock
                    m_ChargedPerCalculation = value
                End SyncLock
            End Set
        End Property

        ''' <summary>How many decrements succeeded so far.</summary>
        Public ReadOnly Property SuccessfulDecrementCount As Integer
            Get
                SyncLock m_Lock
                    Return m_SuccessfulDecrements.Count
                End SyncLock
            End Get
        End Property

        Public Sub Start()
            m_Listener.Start()
            m_Thread = New System.Threading.Thread(AddressOf Listen)
            m_Thread.IsBackground = True
            m_Thread.Start()
        End Sub

        Public Sub [Stop]()
            If m_Listener.IsListening Then
                m_Listener.Stop()
            End If
            m_Listener.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
        End Sub

        Private Sub Listen()
            Do
                Dim context As System.Net.HttpListenerContext
                Try
                    context = m_Listener.GetContext()
                Catch ex As Exception
                    Exit Do
                End Try
                Try
                    Answer(context)
                Catch ex As Exception
                    Try
                        context.Response.Abort()
                    Catch
                    End Try
                End Try
            Loop
        End Sub

        Private Sub Answer(ByVal pContext As System.Net.HttpListenerContext)
            Dim statusCode As Integer = 200
            Dim body As String

            Try
                Dim request As New System.Xml.XmlDocument()
                request.Load(pContext.Request.InputStream)
                Dim ns As New System.Xml.XmlNamespaceManager(request.NameTable)
                ns.AddNamespace("soap", SOAP_ENVELOPE_NAMESPACE)
                Dim operation As System.Xml.XmlElement = TryCast(request.SelectSingleNode("/soap:Envelope/soap:Body/*", ns), System.Xml.XmlElement)
                If operation Is Nothing OrElse operation.NamespaceURI <> SERVICE_NAMESPACE Then
                    Throw New InvalidOperationException("No operation of " & SERVICE_NAMESPACE & " in the SOAP body.")
                End If
                body = ResultEnvelope(operation.LocalName, Perform(operation))
            Catch ex As Exception
                statusCode = 500
                body = FaultEnvelope(ex.Message)
            End Try

            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(body)
            pContext.Response.StatusCode = statusCode
            pContext.Response.ContentType = "text/xml; charset=utf-8"
            pContext.Response.ContentLength64 = bytes.Length
            pContext.Response.OutputStream.Write(bytes, 0, bytes.Length)
            pContext.Response.OutputStream.Close()
        End Sub

        ''' <summary>Carries out one operation and gives its result as the text of its Result element.</summary>
        Private Function Perform(ByVal pOperation As System.Xml.XmlElement) As String
            Dim assessor As String = Argument(pOperation, "Assessor_Number")

            SyncLock m_Lock
                Select Case pOperation.LocalName
                    Case "Check_Assessor_Credits"
                        Return System.Xml.XmlConvert.ToString(m_Credits)
                    Case "Check_Account_Active"
                        Return System.Xml.XmlConvert.ToString(m_AccountActive)
                    Case "Check_Charged_per_calculation"
                        Return System.Xml.XmlConvert.ToString(m_ChargedPerCalculation)
                    Case "Decrement_Assessor_Credit"
                        Dim done As Boolean = m_AccountActive AndAlso m_Credits > 0
                        If done Then
                            m_Credits -= 1
                            m_SuccessfulDecrements.Add(DecrementKey(assessor, Argument(pOperation, "EPC_Timestamp")))
                        End If
                        Return System.Xml.XmlConvert.ToString(done)
                    Case "Check_CreditUsage_Successful"
                        Return System.Xml.XmlConvert.ToString(m_SuccessfulDecrements.Contains(DecrementKey(assessor, Argument(pOperation, "EPC_Timestamp"))))
                    Case Else
                        Throw New InvalidOperationException("Unknown operation " & pOperation.LocalName & ".")
                End Select
            End SyncLock
        End Function

        Private Shared Function DecrementKey(ByVal pAssessor As String, ByVal pTimestamp As String) As String
            Return pAssessor & "|" & pTimestamp
        End Function

        Private Shared Function Argument(ByVal pOperation As System.Xml.XmlElement, ByVal pName As String) As String
            Dim node As System.Xml.XmlNode = pOperation.Item(pName, SERVICE_NAMESPACE)
            If node Is Nothing Then
                Return ""
            End If
            Return node.InnerText
        End Function

        Private Shared Function ResultEnvelope(ByVal pOperation As String, ByVal pResult As String) As String
            Return "<?xml version=""1.0"" encoding=""utf-8""?>" & _
                "<soap:Envelope xmlns:soap=""" & SOAP_ENVELOPE_NAMESPACE & """><soap:Body>" & _
                "<" & pOperation & "Response xmlns=""" & SERVICE_NAMESPACE & """>" & _
                "<" & pOperation & "Result>" & pResult & "</" & pOperation & "Result>" & _
                "</" & pOperation & "Response></soap:Body></soap:Envelope>"
        End Function

        Private Shared Function FaultEnvelope(ByVal pMessage As String) As String
            Return "<?xml version=""1.0"" encoding=""utf-8""?>" & _
                "<soap:Envelope xmlns:soap=""" & SOAP_ENVELOPE_NAMESPACE & """><soap:Body><soap:Fault>" & _
                "<faultcode>soap:Client</faultcode><faultstring>" & System.Security.SecurityElement.Escape(pMessage) & "</faultstring>" & _
                "</soap:Fault></soap:Body></soap:Envelope>"
        End Function

    End Class

End Namespace
