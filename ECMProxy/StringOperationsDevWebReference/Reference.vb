' A SOAP-over-HTTP client for a remote string-operations service that offers five operations, each
' as a blocking call and as an event-based asynchronous pair. Blocking calls go through the base
' Invoke, which returns an object array: element 0 is the return value, and for the two link
' operations element 1 is the updated Exp value. Asynchronous calls hand InvokeAsync a completion
' delegate that is created once and cached. That delegate wraps the base InvokeCompletedEventArgs
' in a typed args class and raises the matching Completed event, whose Result properties rethrow
' any failure. The constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share a flag so that default credentials switched on
' automatically for a local endpoint are switched off again when Url moves elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace StringOperationsDevWebReference
    
    ''' <summary>
    ''' Proxy bound to the StringOperationsSoap binding; SoapHttpClientProtocol supplies Invoke,
    ''' InvokeAsync, CancelAsync, the base Url and credential handling used throughout.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="StringOperationsSoap", [Namespace]:="http://service.vendor.example/development/")>  _
    Public Class StringOperations
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for the asynchronous form of GetValidationCodeSetDuration; it
        ''' stays Nothing until the first asynchronous call and is then reused instead of being
        ''' rebuilt each time.
        ''' </summary>
        Private GetValidationCodeSetDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for GetValidationCodeRandomDurationAsync, created on first
        ''' use.
        ''' </summary>
        Private GetValidationCodeRandomDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for IsCodeValidAsync, created on first use.
        ''' </summary>
        Private IsCodeValidOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for GetECMProgrammerLinkSetDurationAsync, created on first
        ''' use.
        ''' </summary>
        Private GetECMProgrammerLinkSetDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for GetECMProgrammerLinkRandomDurationAsync, created on first
        ''' use.
        ''' </summary>
        Private GetECMProgrammerLinkRandomDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor for a local
        ''' endpoint; True once a caller assigns UseDefaultCredentials or when the configured
        ''' endpoint is not local. The Url setter reads it to decide whether it may clear those
        ''' credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url rather than MyBase.Url runs the credential check
            ' in the setter, with the flag still at its default of False.
            Me.Url = Global.ECM_Proxy.My.MySettings.Default.ECM_Proxy_StringOperationsDevWebReference_StringOperations
            ' Example: a host of localhost on port 8080 passes both tests in
            ' IsLocalFileSystemWebService, so default credentials are switched on; the same host
            ' on port 80 does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed property sets the flag to True as a side effect, so
                ' the next line must reset it to mark the credentials as automatic rather than
                ' caller-chosen.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint is treated as settled, so later Url changes will never
                ' clear credentials the caller sets.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving away from a local endpoint can undo the automatic
        ''' credential choice made in the constructor.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag is not switched to True as it
                    ' would be through the shadowed setter.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment, True or False, marks the credential
        ''' choice as the caller's own and protects it from the Url setter.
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
        ''' Completion events for the five asynchronous operations; each is raised from the matching
        ''' On...OperationCompleted method only when a handler is attached.
        ''' </summary>
        Public Event GetValidationCodeSetDurationCompleted As GetValidationCodeSetDurationCompletedEventHandler
        
        Public Event GetValidationCodeRandomDurationCompleted As GetValidationCodeRandomDurationCompletedEventHandler
        
        Public Event IsCodeValidCompleted As IsCodeValidCompletedEventHandler
        
        Public Event GetECMProgrammerLinkSetDurationCompleted As GetECMProgrammerLinkSetDurationCompletedEventHandler
        
        Public Event GetECMProgrammerLinkRandomDurationCompleted As GetECMProgrammerLinkRandomDurationCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped binding: the SOAPAction header and request/response element
        ''' namespaces come from this attribute, and parameters are serialized as child elements
        ''' named after the method's parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/development/GetValidationCodeSetDuration", RequestNamespace:="http://service.vendor.example/development/", ResponseNamespace:="http://service.vendor.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetValidationCodeSetDuration(ByVal Duration As Integer) As String
            ' Invoke sends the request and blocks until the response arrives; a SOAP fault
            ' surfaces as an exception here, and on success results(0) carries the returned
            ' string.
            Dim results() As Object = Me.Invoke("GetValidationCodeSetDuration", New Object() {Duration})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state; with Nothing as state, only one such call can
        ''' be pending at a time, since the base class uses the state to tell concurrent calls
        ''' apart.
        ''' </summary>
        Public Overloads Sub GetValidationCodeSetDurationAsync(ByVal Duration As Integer)
            Me.GetValidationCodeSetDurationAsync(Duration, Nothing)
        End Sub
        
        Public Overloads Sub GetValidationCodeSetDurationAsync(ByVal Duration As Integer, ByVal userState As Object)
            ' Lazy creation of the shared completion delegate; every later call reuses the same
            ' instance.
            If (Me.GetValidationCodeSetDurationOperationCompleted Is Nothing) Then
                Me.GetValidationCodeSetDurationOperationCompleted = AddressOf Me.OnGetValidationCodeSetDurationOperationCompleted
            End If
            ' Returns at once; userState is passed back in the event args and is the key
            ' CancelAsync uses to cancel this particular call.
            Me.InvokeAsync("GetValidationCodeSetDuration", New Object() {Duration}, Me.GetValidationCodeSetDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetValidationCodeSetDurationOperationCompleted(ByVal arg As Object)
            ' The VB-declared backing field of the event is Nothing when no handler is attached,
            ' in which case the result, including any error, is dropped silently.
            If (Not (Me.GetValidationCodeSetDurationCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs here, so the cast carries
                ' the results array, error, cancel flag and user state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args keep the raw results array, and their Result property reads
                ' element 0 only after checking for errors.
                RaiseEvent GetValidationCodeSetDurationCompleted(Me, New GetValidationCodeSetDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/development/GetValidationCodeRandomDuration", RequestNamespace:="http://service.vendor.example/development/", ResponseNamespace:="http://service.vendor.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetValidationCodeRandomDuration() As String
            ' New Object(-1) {} is an empty array, as this operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetValidationCodeRandomDuration", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetValidationCodeRandomDurationAsync()
            Me.GetValidationCodeRandomDurationAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate and InvokeAsync pattern as the set-duration variant, with an empty
        ''' parameter array.
        ''' </summary>
        Public Overloads Sub GetValidationCodeRandomDurationAsync(ByVal userState As Object)
            If (Me.GetValidationCodeRandomDurationOperationCompleted Is Nothing) Then
                Me.GetValidationCodeRandomDurationOperationCompleted = AddressOf Me.OnGetValidationCodeRandomDurationOperationCompleted
            End If
            Me.InvokeAsync("GetValidationCodeRandomDuration", New Object(-1) {}, Me.GetValidationCodeRandomDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetValidationCodeRandomDurationOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetValidationCodeRandomDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetValidationCodeRandomDurationCompleted(Me, New GetValidationCodeRandomDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/development/IsCodeValid", RequestNamespace:="http://service.vendor.example/development/", ResponseNamespace:="http://service.vendor.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsCodeValid(ByVal ValidationCode As String) As Boolean
            Dim results() As Object = Me.Invoke("IsCodeValid", New Object() {ValidationCode})
            ' The object is converted to Boolean by CType, which Option Strict Off also lets run
            ' as a late-bound conversion.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsCodeValidAsync(ByVal ValidationCode As String)
            Me.IsCodeValidAsync(ValidationCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form; the answer is read from IsCodeValidCompletedEventArgs.Result in the
        ''' IsCodeValidCompleted handler.
        ''' </summary>
        Public Overloads Sub IsCodeValidAsync(ByVal ValidationCode As String, ByVal userState As Object)
            If (Me.IsCodeValidOperationCompleted Is Nothing) Then
                Me.IsCodeValidOperationCompleted = AddressOf Me.OnIsCodeValidOperationCompleted
            End If
            Me.InvokeAsync("IsCodeValid", New Object() {ValidationCode}, Me.IsCodeValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsCodeValidOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.IsCodeValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsCodeValidCompleted(Me, New IsCodeValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/development/GetECMProgrammerLinkSetDuration", RequestNamespace:="http://service.vendor.example/development/", ResponseNamespace:="http://service.vendor.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetECMProgrammerLinkSetDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer) As String
            ' The array order must match the parameter order exactly, since each element is
            ' serialized under the matching parameter name; Exp's incoming value is sent too.
            Dim results() As Object = Me.Invoke("GetECMProgrammerLinkSetDuration", New Object() {CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty})
            ' results(1) holds the Exp value returned by the service and overwrites the caller's
            ' variable; results(0) is the method's string result.
            Exp = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The asynchronous form takes Exp ByVal, so the returned Exp reaches the caller only
        ''' through the Exp property of the completion event args.
        ''' </summary>
        Public Overloads Sub GetECMProgrammerLinkSetDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer)
            Me.GetECMProgrammerLinkSetDurationAsync(CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty, Nothing)
        End Sub
        
        Public Overloads Sub GetECMProgrammerLinkSetDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer, ByVal userState As Object)
            If (Me.GetECMProgrammerLinkSetDurationOperationCompleted Is Nothing) Then
                Me.GetECMProgrammerLinkSetDurationOperationCompleted = AddressOf Me.OnGetECMProgrammerLinkSetDurationOperationCompleted
            End If
            ' Same thirteen values, in the same order as the blocking call, plus the completion
            ' delegate and state.
            Me.InvokeAsync("GetECMProgrammerLinkSetDuration", New Object() {CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty}, Me.GetECMProgrammerLinkSetDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetECMProgrammerLinkSetDurationOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetECMProgrammerLinkSetDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetECMProgrammerLinkSetDurationCompleted(Me, New GetECMProgrammerLinkSetDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/development/GetECMProgrammerLinkRandomDuration", RequestNamespace:="http://service.vendor.example/development/", ResponseNamespace:="http://service.vendor.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetECMProgrammerLinkRandomDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer) As String
            Dim results() As Object = Me.Invoke("GetECMProgrammerLinkRandomDuration", New Object() {CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty})
            ' As in the set-duration variant, element 1 is the returned Exp and element 0 the
            ' result string.
            Exp = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetECMProgrammerLinkRandomDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer)
            Me.GetECMProgrammerLinkRandomDurationAsync(CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form; the returned Exp is read from
        ''' GetECMProgrammerLinkRandomDurationCompletedEventArgs.Exp.
        ''' </summary>
        Public Overloads Sub GetECMProgrammerLinkRandomDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer, ByVal userState As Object)
            If (Me.GetECMProgrammerLinkRandomDurationOperationCompleted Is Nothing) Then
                Me.GetECMProgrammerLinkRandomDurationOperationCompleted = AddressOf Me.OnGetECMProgrammerLinkRandomDurationOperationCompleted
            End If
            Me.InvokeAsync("GetECMProgrammerLinkRandomDuration", New Object() {CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty}, Me.GetECMProgrammerLinkRandomDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetECMProgrammerLinkRandomDurationOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetECMProgrammerLinkRandomDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetECMProgrammerLinkRandomDurationCompleted(Me, New GetECMProgrammerLinkRandomDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with this same userState; its completion
        ''' event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only when the host is localhost, compared
        ''' case-insensitively, and the port is 1024 or higher. Nothing returns False before any
        ''' parsing. A relative or malformed URL makes the Uri constructor throw, and that exception
        ''' leaves the constructor or the Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: localhost on port 80 fails the port test and is not local, while LOCALHOST
            ' on port 5000 passes both tests.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetValidationCodeSetDuration; they hold the raw results array and
    ''' expose element 0 as a string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetValidationCodeSetDurationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only this assembly's proxy builds these args from the base
        ''' InvokeCompletedEventArgs values.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws if the call failed or was cancelled, so results
                ' are read only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetValidationCodeRandomDuration, with the same layout and error
    ''' check as the set-duration args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetValidationCodeRandomDurationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws on failure or cancellation before the results array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for IsCodeValid; Result converts element 0 to Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsCodeValidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on failure or cancellation before the results array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetECMProgrammerLinkSetDuration, exposing both the result string
    ''' and the returned Exp.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetECMProgrammerLinkSetDurationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws on failure or cancellation before the results array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Element 1 carries the Exp value the service returned, taking the place of the ByRef
        ''' argument of the blocking call.
        ''' </summary>
        Public ReadOnly Property Exp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion args for GetECMProgrammerLinkRandomDuration, with the same two-element
    ''' layout as the set-duration link args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetECMProgrammerLinkRandomDurationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws on failure or cancellation before the results array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the service's Exp value from element 1, after the same error check.
        ''' </summary>
        Public ReadOnly Property Exp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
End Namespace
