' Client proxy that calls a remote SOAP service for five operations: two kinds of validation code,
' a check of a code, and two kinds of programmer link. Each operation has three entry points. A
' blocking method passes its arguments to Invoke and unpacks the result array. An Async pair
' passes them to InvokeAsync with a completion callback that the class creates once and keeps.
' That callback wraps the raw completion data in a typed event-args class and raises the matching
' Completed event. The Url and UseDefaultCredentials properties share a flag, so credentials that
' were switched on for a local endpoint are switched off again when the endpoint moves away from
' it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace StringOperationsWebReference
    
    ''' <summary>
    ''' Each public operation sends a SOAP request named after itself. The request's arguments must
    ''' appear in the same order as the method's parameters, because the object arrays below are
    ''' positional.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="StringOperationsSoap", [Namespace]:="http://service.vendor.example/production/")>  _
    Public Class StringOperations
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates, one per operation. Each is created on the first Async call of its
        ''' operation and reused for later calls.
        ''' </summary>
        Private GetValidationCodeSetDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetValidationCodeRandomDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsCodeValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetECMProgrammerLinkSetDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetECMProgrammerLinkRandomDurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the current credential setting must survive later Url changes. It is true when
        ''' a caller set UseDefaultCredentials, or when the first endpoint was not local. It is
        ''' false only while the class itself turned credentials on for a local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url property means the local-endpoint check in its
            ' setter runs here as well.
            Me.Url = My.MySettings.Default.ECM_Proxy_StringOperationsWebReference_StringOperations
            ' A local endpoint gets default credentials automatically. The flag stays false so
            ' that moving to a non-local Url later turns them back off.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint is treated as an explicit choice, so the Url
                ' setter never changes credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are reset only when all three conditions hold. Example: the old Url
                ' has host localhost and port 8080, the class turned credentials on, and the new
                ' value points at another host. Then UseDefaultCredentials becomes false. Any
                ' caller assignment to UseDefaultCredentials blocks the reset.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase rather than Me, so the explicit flag is not set, and
                    ' the automatic choice can still follow later Url changes.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment by a caller, even of the current value, fixes the credential choice so
        ''' that the Url setter no longer changes it.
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
        
        Public Event GetValidationCodeSetDurationCompleted As GetValidationCodeSetDurationCompletedEventHandler
        
        Public Event GetValidationCodeRandomDurationCompleted As GetValidationCodeRandomDurationCompletedEventHandler
        
        Public Event IsCodeValidCompleted As IsCodeValidCompletedEventHandler
        
        Public Event GetECMProgrammerLinkSetDurationCompleted As GetECMProgrammerLinkSetDurationCompletedEventHandler
        
        Public Event GetECMProgrammerLinkRandomDurationCompleted As GetECMProgrammerLinkRandomDurationCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/production/GetValidationCodeSetDuration", RequestNamespace:="http://service.vendor.example/production/", ResponseNamespace:="http://service.vendor.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetValidationCodeSetDuration(ByVal Duration As Integer) As String
            ' Invoke serializes the arguments, sends the request and blocks until the reply
            ' arrives. Element 0 of the returned array is the service's return value.
            Dim results() As Object = Me.Invoke("GetValidationCodeSetDuration", New Object() {Duration})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload with no user state. Without a distinct userState, this call cannot be singled
        ''' out later by CancelAsync.
        ''' </summary>
        Public Overloads Sub GetValidationCodeSetDurationAsync(ByVal Duration As Integer)
            Me.GetValidationCodeSetDurationAsync(Duration, Nothing)
        End Sub
        
        Public Overloads Sub GetValidationCodeSetDurationAsync(ByVal Duration As Integer, ByVal userState As Object)
            ' The delegate is built lazily, so an instance that never calls this operation
            ' asynchronously never allocates it.
            If (Me.GetValidationCodeSetDurationOperationCompleted Is Nothing) Then
                Me.GetValidationCodeSetDurationOperationCompleted = AddressOf Me.OnGetValidationCodeSetDurationOperationCompleted
            End If
            ' This returns at once. When the call finishes, the base class invokes the stored
            ' delegate with an InvokeCompletedEventArgs that carries the results, any error, the
            ' cancel state and userState.
            Me.InvokeAsync("GetValidationCodeSetDuration", New Object() {Duration}, Me.GetValidationCodeSetDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetValidationCodeSetDurationOperationCompleted(ByVal arg As Object)
            ' GetValidationCodeSetDurationCompletedEvent is the backing field VB creates for the
            ' event. If nobody has subscribed, the completion is dropped without building event
            ' args.
            If (Not (Me.GetValidationCodeSetDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is passed on unread. Errors surface only when a handler reads
                ' Result.
                RaiseEvent GetValidationCodeSetDurationCompleted(Me, New GetValidationCodeSetDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/production/GetValidationCodeRandomDuration", RequestNamespace:="http://service.vendor.example/production/", ResponseNamespace:="http://service.vendor.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetValidationCodeRandomDuration() As String
            ' New Object(-1) {} is an empty array, because the upper bound -1 gives zero elements.
            ' The request therefore carries no parameters.
            Dim results() As Object = Me.Invoke("GetValidationCodeRandomDuration", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetValidationCodeRandomDurationAsync()
            Me.GetValidationCodeRandomDurationAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetValidationCodeRandomDurationAsync(ByVal userState As Object)
            If (Me.GetValidationCodeRandomDurationOperationCompleted Is Nothing) Then
                Me.GetValidationCodeRandomDurationOperationCompleted = AddressOf Me.OnGetValidationCodeRandomDurationOperationCompleted
            End If
            ' As with the other operations, the empty argument array and the cached delegate go to
            ' InvokeAsync, and the event is raised later from the callback.
            Me.InvokeAsync("GetValidationCodeRandomDuration", New Object(-1) {}, Me.GetValidationCodeRandomDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetValidationCodeRandomDurationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetValidationCodeRandomDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetValidationCodeRandomDurationCompleted(Me, New GetValidationCodeRandomDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/production/IsCodeValid", RequestNamespace:="http://service.vendor.example/production/", ResponseNamespace:="http://service.vendor.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsCodeValid(ByVal ValidationCode As String) As Boolean
            Dim results() As Object = Me.Invoke("IsCodeValid", New Object() {ValidationCode})
            ' The reply's first element is converted to Boolean. Under Option Strict Off, CType
            ' also converts a value of another type if it can, and throws if it cannot.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsCodeValidAsync(ByVal ValidationCode As String)
            Me.IsCodeValidAsync(ValidationCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The validation code goes out as the only request argument. The answer arrives through
        ''' IsCodeValidCompleted.
        ''' </summary>
        Public Overloads Sub IsCodeValidAsync(ByVal ValidationCode As String, ByVal userState As Object)
            If (Me.IsCodeValidOperationCompleted Is Nothing) Then
                Me.IsCodeValidOperationCompleted = AddressOf Me.OnIsCodeValidOperationCompleted
            End If
            Me.InvokeAsync("IsCodeValid", New Object() {ValidationCode}, Me.IsCodeValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsCodeValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsCodeValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsCodeValidCompleted(Me, New IsCodeValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/production/GetECMProgrammerLinkSetDuration", RequestNamespace:="http://service.vendor.example/production/", ResponseNamespace:="http://service.vendor.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetECMProgrammerLinkSetDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer) As String
            ' Exp is sent with its incoming value and also comes back from the service. The reply
            ' therefore has two elements: element 0 is the link text and element 1 is the new Exp.
            Dim results() As Object = Me.Invoke("GetECMProgrammerLinkSetDuration", New Object() {CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty})
            ' The ByRef Exp is overwritten before the method returns, so the caller sees the
            ' service's value, not the one it sent.
            Exp = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' In the Async form Exp is ByVal, because nothing can be written back later. The returned
        ''' value is read from the event args' Exp property instead.
        ''' </summary>
        Public Overloads Sub GetECMProgrammerLinkSetDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer)
            Me.GetECMProgrammerLinkSetDurationAsync(CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty, Nothing)
        End Sub
        
        Public Overloads Sub GetECMProgrammerLinkSetDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Duration As Integer, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer, ByVal userState As Object)
            If (Me.GetECMProgrammerLinkSetDurationOperationCompleted Is Nothing) Then
                Me.GetECMProgrammerLinkSetDurationOperationCompleted = AddressOf Me.OnGetECMProgrammerLinkSetDurationOperationCompleted
            End If
            ' The array order matches the blocking method exactly, with Duration in fourth place.
            ' Reordering it would pair values with the wrong request elements.
            Me.InvokeAsync("GetECMProgrammerLinkSetDuration", New Object() {CID, AppName, PgmName, Duration, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty}, Me.GetECMProgrammerLinkSetDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetECMProgrammerLinkSetDurationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetECMProgrammerLinkSetDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetECMProgrammerLinkSetDurationCompleted(Me, New GetECMProgrammerLinkSetDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.vendor.example/production/GetECMProgrammerLinkRandomDuration", RequestNamespace:="http://service.vendor.example/production/", ResponseNamespace:="http://service.vendor.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetECMProgrammerLinkRandomDuration(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByRef Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer) As String
            ' This has the same layout as the set-duration operation but without Duration. Every
            ' later argument shifts up by one position, and Exp is tenth here rather than
            ' eleventh.
            Dim results() As Object = Me.Invoke("GetECMProgrammerLinkRandomDuration", New Object() {CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty})
            ' Element 1 of the reply carries the returned Exp, and element 0 carries the result
            ' string.
            Exp = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetECMProgrammerLinkRandomDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer)
            Me.GetECMProgrammerLinkRandomDurationAsync(CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty, Nothing)
        End Sub
        
        Public Overloads Sub GetECMProgrammerLinkRandomDurationAsync(ByVal CID As String, ByVal AppName As String, ByVal PgmName As String, ByVal Lbl1 As String, ByVal Lbl2 As String, ByVal Lbl3 As String, ByVal Lbl4 As String, ByVal Lbl5 As String, ByVal Lbl6 As String, ByVal Exp As String, ByVal ChkCID As Boolean, ByVal Qty As Integer, ByVal userState As Object)
            If (Me.GetECMProgrammerLinkRandomDurationOperationCompleted Is Nothing) Then
                Me.GetECMProgrammerLinkRandomDurationOperationCompleted = AddressOf Me.OnGetECMProgrammerLinkRandomDurationOperationCompleted
            End If
            ' The argument array mirrors the blocking call above. The returned Exp is available
            ' only through the completed event's Exp property.
            Me.InvokeAsync("GetECMProgrammerLinkRandomDuration", New Object() {CID, AppName, PgmName, Lbl1, Lbl2, Lbl3, Lbl4, Lbl5, Lbl6, Exp, ChkCID, Qty}, Me.GetECMProgrammerLinkRandomDurationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetECMProgrammerLinkRandomDurationOperationCompleted(ByVal arg As Object)
            ' This operation's completion is likewise skipped when no handler is attached to
            ' GetECMProgrammerLinkRandomDurationCompleted.
            If (Not (Me.GetECMProgrammerLinkRandomDurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetECMProgrammerLinkRandomDurationCompleted(Me, New GetECMProgrammerLinkRandomDurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with this userState. Its
        ''' Completed event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only for a host named localhost, in any letter case, on a port of 1024 or
        ''' above. Nothing and the String.Empty instance return false before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for text that is not an absolute URI. That
            ' exception reaches the caller, whether the caller is the constructor or the Url
            ' setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Examples: host LocalHost with port 8080 gives true, and host localhost with port 80
            ' gives false. A numeric loopback address also gives false, because only the host name
            ' text is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion data for GetValidationCodeSetDuration. It keeps the raw result array and
    ''' exposes element 0 as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetValidationCodeSetDurationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion callback, can
        ''' create instances.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws if the call was cancelled, or rethrows the
                ' call's error wrapped in a TargetInvocationException. Result is therefore
                ' readable only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetValidationCodeRandomDuration. Element 0 of the reply is read as a
    ''' String.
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
                ' The same guard applies: a cancelled or failed call throws here instead of
                ' returning a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for IsCodeValid. Element 0 of the reply is read as a Boolean.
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
                Me.RaiseExceptionIfNecessary
                ' The guard runs first, so a failed call never yields a default False that could
                ' be mistaken for an invalid code.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetECMProgrammerLinkSetDuration. It exposes both reply elements: the
    ''' link text and the returned Exp.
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
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Element 1 holds the Exp value the service sent back, which replaces the ByRef parameter
        ''' of the blocking form.
        ''' </summary>
        Public ReadOnly Property Exp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetECMProgrammerLinkRandomDuration, with the same two-element reply
    ''' layout as the set-duration form.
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
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Reading Exp applies the same guard as Result, so Exp is also unavailable after an error
        ''' or a cancellation.
        ''' </summary>
        Public ReadOnly Property Exp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
End Namespace
