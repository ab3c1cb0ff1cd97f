' A SOAP client proxy, built on SoapHttpClientProtocol, that calls five remote operations taking
' an assessor number and a validation code: checking credit balance, decrementing a credit,
' confirming a credit use, checking the account is active, and checking per-calculation charging.
' Each operation can be called in three ways: as a blocking call, as a Begin/End pair built on
' IAsyncResult, or as an event-based XxxAsync call that later raises XxxCompleted with a typed
' event-args object. In every case the arguments are packed positionally into an Object array,
' sent under the operation's name, and the first element of the reply is cast to Integer or
' Boolean. The instance shares two kinds of state: lazily created completion callbacks, and a flag
' recording whether UseDefaultCredentials was set by a caller, which the Url setter consults. Set
' Url and credentials before starting calls.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.prirerel.secure
    
    ''' <summary>
    ''' Proxy class holding the endpoint address, the credential handling and every call style for
    ''' each remote operation; one instance can run several asynchronous calls, told apart by
    ''' userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PrireRel_InterfaceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class PrireRel_Interface
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for Check_Assessor_CreditsAsync, created on first use and then
        ''' reused for every later call, so the delegate is allocated only once per instance.
        ''' </summary>
        Private Check_Assessor_CreditsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy, reused completion callback, for Decrement_Assessor_CreditAsync.
        ''' </summary>
        Private Decrement_Assessor_CreditOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy, reused completion callback, for Check_CreditUsage_SuccessfulAsync.
        ''' </summary>
        Private Check_CreditUsage_SuccessfulOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy, reused completion callback, for Check_Account_ActiveAsync.
        ''' </summary>
        Private Check_Account_ActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy, reused completion callback, for Check_Charged_per_calculationAsync.
        ''' </summary>
        Private Check_Charged_per_calculationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller, or the constructor for a non-local endpoint, has fixed
        ''' UseDefaultCredentials; while it is False, the Url setter may turn default credentials
        ''' off again when the endpoint moves away from localhost.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowed Url setter; MyBase.Url is still Nothing at
            ' this point, so IsLocalFileSystemWebService returns False there and credentials are
            ' left untouched.
            Me.Url = "https://secure.prirerel.example/webservice/PrireRel_Interface.asmx"
            ' Only a localhost endpoint on port 1024 or above counts as local; the default address
            ' uses https on port 443, so it takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The flag stays False, so a later move to a non-local Url can undo this automatic
                ' choice.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the credential setting is treated as fixed, so the Url
                ' setter will never reset it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can undo default credentials that
        ''' were switched on automatically for a local service.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly rather than Me.UseDefaultCredentials, so the explicit
                    ' flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so any caller assignment is recorded as explicit and is
        ''' protected from the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for calls started with Check_Assessor_CreditsAsync; Begin/End and blocking
        ''' calls never raise these events.
        ''' </summary>
        Public Event Check_Assessor_CreditsCompleted As Check_Assessor_CreditsCompletedEventHandler
        
        Public Event Decrement_Assessor_CreditCompleted As Decrement_Assessor_CreditCompletedEventHandler
        
        Public Event Check_CreditUsage_SuccessfulCompleted As Check_CreditUsage_SuccessfulCompletedEventHandler
        
        Public Event Check_Account_ActiveCompleted As Check_Account_ActiveCompletedEventHandler
        
        Public Event Check_Charged_per_calculationCompleted As Check_Charged_per_calculationCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call whose reply is an Integer taken from the first result element; a SOAP
        ''' fault or transport error surfaces as an exception from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Check_Assessor_Credits", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Check_Assessor_Credits(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String) As Integer
            ' The array order must match this method's parameter order, because Invoke maps the
            ' values positionally onto the parameters of the method it is named after.
            Dim results() As Object = Me.Invoke("Check_Assessor_Credits", New Object() {Assessor_Number, CC_Validation_Code})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking; callback and asyncState are passed through
        ''' unchanged to the returned IAsyncResult.
        ''' </summary>
        Public Function BeginCheck_Assessor_Credits(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Check_Assessor_Credits", New Object() {Assessor_Number, CC_Validation_Code}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult from BeginCheck_Assessor_Credits; it blocks until that
        ''' call finishes, and any fault from the call is thrown here.
        ''' </summary>
        Public Function EndCheck_Assessor_Credits(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no userState; several such calls pending at once cannot be
        ''' told apart or cancelled one by one.
        ''' </summary>
        Public Overloads Sub Check_Assessor_CreditsAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String)
            Me.Check_Assessor_CreditsAsync(Assessor_Number, CC_Validation_Code, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back in the completion event args and is the key CancelAsync uses to
        ''' cancel this pending call.
        ''' </summary>
        Public Overloads Sub Check_Assessor_CreditsAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal userState As Object)
            If (Me.Check_Assessor_CreditsOperationCompleted Is Nothing) Then
                Me.Check_Assessor_CreditsOperationCompleted = AddressOf Me.OnCheck_Assessor_CreditsOperationCompleted
            End If
            ' The base class posts the lazily created callback back when the reply, an error or a
            ' cancellation arrives.
            Me.InvokeAsync("Check_Assessor_Credits", New Object() {Assessor_Number, CC_Validation_Code}, Me.Check_Assessor_CreditsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call completes; if no handler is attached, the result is silently
        ''' dropped.
        ''' </summary>
        Private Sub OnCheck_Assessor_CreditsOperationCompleted(ByVal arg As Object)
            If (Not (Me.Check_Assessor_CreditsCompletedEvent) Is Nothing) Then
                ' arg is always the InvokeCompletedEventArgs built by the base class; when the
                ' call failed, Results may be empty and Error is set, and the typed Result
                ' property checks this first.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Check_Assessor_CreditsCompleted(Me, New Check_Assessor_CreditsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call with eight positional arguments, returning the Boolean from the first
        ''' result element; EPC_Timestamp and Floorarea are serialized as a date-time and a
        ''' single-precision number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Decrement_Assessor_Credit", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Decrement_Assessor_Credit(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal Projectname As String, ByVal Buildingtype As String, ByVal Floorarea As Single, ByVal TypeOfAnalysis As String, ByVal Product As String) As Boolean
            ' Keep this argument order in step with the parameter list, because the values are
            ' matched by position, not by name.
            Dim results() As Object = Me.Invoke("Decrement_Assessor_Credit", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp, Projectname, Buildingtype, Floorarea, TypeOfAnalysis, Product})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Non-blocking start of the same eight-argument request; pair it with
        ''' EndDecrement_Assessor_Credit.
        ''' </summary>
        Public Function BeginDecrement_Assessor_Credit(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal Projectname As String, ByVal Buildingtype As String, ByVal Floorarea As Single, ByVal TypeOfAnalysis As String, ByVal Product As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Decrement_Assessor_Credit", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp, Projectname, Buildingtype, Floorarea, TypeOfAnalysis, Product}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the matching Begin call completes and rethrows any fault raised by it.
        ''' </summary>
        Public Function EndDecrement_Assessor_Credit(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState, so the call cannot be cancelled on its own
        ''' when others are pending.
        ''' </summary>
        Public Overloads Sub Decrement_Assessor_CreditAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal Projectname As String, ByVal Buildingtype As String, ByVal Floorarea As Single, ByVal TypeOfAnalysis As String, ByVal Product As String)
            Me.Decrement_Assessor_CreditAsync(Assessor_Number, CC_Validation_Code, EPC_Timestamp, Projectname, Buildingtype, Floorarea, TypeOfAnalysis, Product, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant; the result arrives through Decrement_Assessor_CreditCompleted,
        ''' carrying userState.
        ''' </summary>
        Public Overloads Sub Decrement_Assessor_CreditAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal Projectname As String, ByVal Buildingtype As String, ByVal Floorarea As Single, ByVal TypeOfAnalysis As String, ByVal Product As String, ByVal userState As Object)
            If (Me.Decrement_Assessor_CreditOperationCompleted Is Nothing) Then
                Me.Decrement_Assessor_CreditOperationCompleted = AddressOf Me.OnDecrement_Assessor_CreditOperationCompleted
            End If
            Me.InvokeAsync("Decrement_Assessor_Credit", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp, Projectname, Buildingtype, Floorarea, TypeOfAnalysis, Product}, Me.Decrement_Assessor_CreditOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base completion data into typed args and raises the event, but only if a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnDecrement_Assessor_CreditOperationCompleted(ByVal arg As Object)
            If (Not (Me.Decrement_Assessor_CreditCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Decrement_Assessor_CreditCompleted(Me, New Decrement_Assessor_CreditCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call taking the same assessor number, code and timestamp used for a decrement,
        ''' returning a Boolean from the first result element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Check_CreditUsage_Successful", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Check_CreditUsage_Successful(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date) As Boolean
            ' The three values are matched by position to the parameter list.
            Dim results() As Object = Me.Invoke("Check_CreditUsage_Successful", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin half of the IAsyncResult pattern for this operation.
        ''' </summary>
        Public Function BeginCheck_CreditUsage_Successful(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Check_CreditUsage_Successful", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' End half; it must be given the IAsyncResult from BeginCheck_CreditUsage_Successful.
        ''' </summary>
        Public Function EndCheck_CreditUsage_Successful(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload with no userState.
        ''' </summary>
        Public Overloads Sub Check_CreditUsage_SuccessfulAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date)
            Me.Check_CreditUsage_SuccessfulAsync(Assessor_Number, CC_Validation_Code, EPC_Timestamp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion callback on first use, then queues the request with userState as
        ''' its cancellation key.
        ''' </summary>
        Public Overloads Sub Check_CreditUsage_SuccessfulAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal EPC_Timestamp As Date, ByVal userState As Object)
            If (Me.Check_CreditUsage_SuccessfulOperationCompleted Is Nothing) Then
                Me.Check_CreditUsage_SuccessfulOperationCompleted = AddressOf Me.OnCheck_CreditUsage_SuccessfulOperationCompleted
            End If
            Me.InvokeAsync("Check_CreditUsage_Successful", New Object() {Assessor_Number, CC_Validation_Code, EPC_Timestamp}, Me.Check_CreditUsage_SuccessfulOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises Check_CreditUsage_SuccessfulCompleted only if a handler is attached; the Boolean
        ''' is read later through the args' Result property.
        ''' </summary>
        Private Sub OnCheck_CreditUsage_SuccessfulOperationCompleted(ByVal arg As Object)
            If (Not (Me.Check_CreditUsage_SuccessfulCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Check_CreditUsage_SuccessfulCompleted(Me, New Check_CreditUsage_SuccessfulCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the Boolean in the first result element; it takes the same two
        ''' identifying arguments as Check_Assessor_Credits.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Check_Account_Active", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Check_Account_Active(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String) As Boolean
            Dim results() As Object = Me.Invoke("Check_Account_Active", New Object() {Assessor_Number, CC_Validation_Code})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin half of the IAsyncResult pattern for this operation.
        ''' </summary>
        Public Function BeginCheck_Account_Active(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Check_Account_Active", New Object() {Assessor_Number, CC_Validation_Code}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' End half; a fault from the remote call is thrown here, not at Begin.
        ''' </summary>
        Public Function EndCheck_Account_Active(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload with no userState.
        ''' </summary>
        Public Overloads Sub Check_Account_ActiveAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String)
            Me.Check_Account_ActiveAsync(Assessor_Number, CC_Validation_Code, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant; completion is reported through Check_Account_ActiveCompleted.
        ''' </summary>
        Public Overloads Sub Check_Account_ActiveAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal userState As Object)
            If (Me.Check_Account_ActiveOperationCompleted Is Nothing) Then
                Me.Check_Account_ActiveOperationCompleted = AddressOf Me.OnCheck_Account_ActiveOperationCompleted
            End If
            Me.InvokeAsync("Check_Account_Active", New Object() {Assessor_Number, CC_Validation_Code}, Me.Check_Account_ActiveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base completion data into typed args and raises the event, but only if a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnCheck_Account_ActiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.Check_Account_ActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Check_Account_ActiveCompleted(Me, New Check_Account_ActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the Boolean in the first result element, with the same two
        ''' identifying arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Check_Charged_per_calculation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Check_Charged_per_calculation(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String) As Boolean
            Dim results() As Object = Me.Invoke("Check_Charged_per_calculation", New Object() {Assessor_Number, CC_Validation_Code})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Begin half of the IAsyncResult pattern for this operation.
        ''' </summary>
        Public Function BeginCheck_Charged_per_calculation(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Check_Charged_per_calculation", New Object() {Assessor_Number, CC_Validation_Code}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' End half; it must be given the IAsyncResult from BeginCheck_Charged_per_calculation.
        ''' </summary>
        Public Function EndCheck_Charged_per_calculation(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload with no userState.
        ''' </summary>
        Public Overloads Sub Check_Charged_per_calculationAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String)
            Me.Check_Charged_per_calculationAsync(Assessor_Number, CC_Validation_Code, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant; completion is reported through
        ''' Check_Charged_per_calculationCompleted.
        ''' </summary>
        Public Overloads Sub Check_Charged_per_calculationAsync(ByVal Assessor_Number As String, ByVal CC_Validation_Code As String, ByVal userState As Object)
            If (Me.Check_Charged_per_calculationOperationCompleted Is Nothing) Then
                Me.Check_Charged_per_calculationOperationCompleted = AddressOf Me.OnCheck_Charged_per_calculationOperationCompleted
            End If
            Me.InvokeAsync("Check_Charged_per_calculation", New Object() {Assessor_Number, CC_Validation_Code}, Me.Check_Charged_per_calculationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only if a handler is attached; otherwise the completion is ignored.
        ''' </summary>
        Private Sub OnCheck_Charged_per_calculationOperationCompleted(ByVal arg As Object)
            If (Not (Me.Check_Charged_per_calculationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Check_Charged_per_calculationCompleted(Me, New Check_Charged_per_calculationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending XxxAsync call started with this userState; its completed event then
        ''' reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address is a local development service: the host must be localhost,
        ''' compared ignoring case, and the port must be 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing address counts as not local, so the constructor and Url setter can call
            ' this before any Url exists.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw, so the Url setter
            ' fails before anything is changed.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Check_Assessor_CreditsCompletedEventHandler(ByVal sender As Object, ByVal e As Check_Assessor_CreditsCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for Check_Assessor_CreditsAsync; they carry the raw result array
    ''' together with the error, cancellation and userState from the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check_Assessor_CreditsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values; for a successful call, element 0 holds the Integer result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only this assembly's proxy creates these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading the result rethrows a failure or cancellation before touching the array, so a
        ''' failed call never reaches an empty results index.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Decrement_Assessor_CreditCompletedEventHandler(ByVal sender As Object, ByVal e As Decrement_Assessor_CreditCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for Decrement_Assessor_CreditAsync; Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Decrement_Assessor_CreditCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the results array as given; the base class keeps the error, cancellation and
        ''' userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Raises any stored failure or cancellation before casting element 0 to Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Check_CreditUsage_SuccessfulCompletedEventHandler(ByVal sender As Object, ByVal e As Check_CreditUsage_SuccessfulCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for Check_CreditUsage_SuccessfulAsync; Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check_CreditUsage_SuccessfulCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws for a failed or cancelled call; otherwise returns element 0 cast to Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Check_Account_ActiveCompletedEventHandler(ByVal sender As Object, ByVal e As Check_Account_ActiveCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for Check_Account_ActiveAsync; Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check_Account_ActiveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws for a failed or cancelled call; otherwise returns element 0 cast to Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Check_Charged_per_calculationCompletedEventHandler(ByVal sender As Object, ByVal e As Check_Charged_per_calculationCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for Check_Charged_per_calculationAsync; Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check_Charged_per_calculationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws for a failed or cancelled call; otherwise returns element 0 cast to Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
