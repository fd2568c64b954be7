' Calls a remote SOAP service over HTTP for the rest of the program. Each of the 27 operations has
' a blocking method, which sends its arguments through Invoke and unpacks the returned object
' array, and two Async overloads, which send the same arguments through InvokeAsync. An async call
' finishes in a per-operation callback held in a lazily created SendOrPostCallback field. That
' callback wraps the InvokeCompletedEventArgs in the operation's own CompletedEventArgs type and
' raises the operation's public event if a handler is attached at that moment. The constructor
' reads the endpoint from application settings. The shadowed Url and UseDefaultCredentials
' properties share one flag, so default credentials switched on automatically for a localhost
' endpoint on port 1024 or higher are switched off again when Url moves to a non-local address.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace FileOperationsWebReference
    
    ''' <summary>
    ''' Inherits SoapHttpClientProtocol, which supplies Invoke, InvokeAsync, CancelAsync, Url,
    ''' UseDefaultCredentials and the HTTP transport, so this class only maps method parameters to
    ''' and from SOAP messages. The binding attribute names the SOAP binding that every operation
    ''' below belongs to. DebuggerStepThrough makes the debugger step over these members instead of
    ''' into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="FileOperationsSoap", [Namespace]:="http://programmer.motorsvc.example/production/")>  _
    Public Class FileOperations
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync for LoadFile. It stays Nothing until the first
        ''' LoadFileAsync call creates it, and every later LoadFile call on this proxy reuses that
        ''' one delegate.
        ''' </summary>
        Private LoadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadFileAndGetProgramDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadFileAndGetProgramDataNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadFileAndGetProgramData_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadFileAndGetProgramData_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback field for GetProgramData. The GetProgramData family below differs from the
        ''' LoadFileAndGetProgramData family mainly in not sending AppName.
        ''' </summary>
        Private GetProgramDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramData_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramData_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramData2P3_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataLegacyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataFromLineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback field for GetFilesList, the first operation whose result is a Boolean paired
        ''' with a ByRef string rather than a single return value.
        ''' </summary>
        Private GetFilesListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFilesByOEMCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback field for GetOEMsList. The list operations from here through
        ''' GetAppsAndPgmsListByAppNamePgmName are Subs that hand their data back through a ByRef
        ''' DataSet instead of a return value.
        ''' </summary>
        Private GetOEMsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMPTsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPogramsMPTsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPartsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVoltsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetHPsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByMPTOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByAppNamePgmNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback field for GetProgramSummaryByAppName, one of the two operations that return
        ''' several ByRef strings and no return value.
        ''' </summary>
        Private GetProgramSummaryByAppNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramSummaryByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback field for DeleteProgram, whose completion carries no result values, only error,
        ''' cancellation and user state.
        ''' </summary>
        Private DeleteProgramOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when UseDefaultCredentials was set by a caller, or when the constructor found a
        ''' non-local endpoint. False when the constructor turned default credentials on
        ''' automatically for a local endpoint. The Url setter turns default credentials off only
        ''' while this is False, and only the constructor ever sets it to False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Runs the base constructor before the endpoint and credentials are applied, so the
            ' inherited properties exist when the shadowed setters below read them.
            MyBase.New
            ' Assigns the configured endpoint through the shadowed Url setter, so the value from
            ' application settings becomes the address every Invoke and InvokeAsync call posts to,
            ' until a caller sets Url again.
            Me.Url = My.MySettings.Default.ECM_Proxy_FileOperationsWebReference_FileOperations
            ' Chooses credentials from the endpoint just stored. For a host of localhost with port
            ' 8080, the port is at least 1024 and the host matches, so default credentials are
            ' turned on. A remote host, or localhost on port 80, takes the other branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property also marks the flag True, which the next
                ' statement undoes.
                Me.UseDefaultCredentials = true
                ' Reset to False after the property assignment because that assignment set it to
                ' True. Swapping the two statements would make the automatic choice look explicit
                ' and stop the Url setter from reversing it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint leaves UseDefaultCredentials at the base default and marks
                ' the flag True. From then on, later Url changes on this proxy never touch
                ' credentials unless the constructor runs again.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so that moving from a local endpoint to a remote one can undo default
        ''' credentials that were enabled only because the old endpoint was local. Code holding this
        ''' object as the base type reaches the base Url directly and skips this check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. MyBase.Url is read before it is replaced, so the
                ' test compares the old address with the new one. Going from localhost on port
                ' 8080 to a remote host with the flag False switches default credentials off.
                ' Going from localhost:8080 to localhost:9090 keeps them. Moving back to a local
                ' address later does not switch them on again.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written to MyBase rather than Me so the flag stays False. Going through the
                    ' shadowed property would mark the choice explicit, and later local-to-remote
                    ' moves would no longer be handled.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored after the check so that the check above sees the previous address rather
                ' than the new one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so that any assignment by a caller, True or False, is recorded
        ''' as explicit. Assignments made through a base-typed reference bypass this and leave the
        ''' flag as it was.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is True, the Url setter leaves credentials alone, so a caller's own
                ' choice survives any later change of endpoint.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event LoadFileCompleted As LoadFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LoadFileAndGetProgramDataCompleted As LoadFileAndGetProgramDataCompletedEventHandler
        
        '''<remarks/>
        Public Event LoadFileAndGetProgramDataNewCompleted As LoadFileAndGetProgramDataNewCompletedEventHandler
        
        '''<remarks/>
        Public Event LoadFileAndGetProgramData_V1Completed As LoadFileAndGetProgramData_V1CompletedEventHandler
        
        '''<remarks/>
        Public Event LoadFileAndGetProgramData_V2Completed As LoadFileAndGetProgramData_V2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramDataCompleted As GetProgramDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramDataNewCompleted As GetProgramDataNewCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramData_V1Completed As GetProgramData_V1CompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramData_V2Completed As GetProgramData_V2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramData2P3_V1Completed As GetProgramData2P3_V1CompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramDataLegacyCompleted As GetProgramDataLegacyCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramDataFromLineCompleted As GetProgramDataFromLineCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramDataByPartNumberCompleted As GetProgramDataByPartNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFilesListCompleted As GetFilesListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFilesByOEMCodeCompleted As GetFilesByOEMCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetOEMsListCompleted As GetOEMsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMPTsListCompleted As GetMPTsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPogramsMPTsListCompleted As GetPogramsMPTsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPartsListCompleted As GetPartsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVoltsListCompleted As GetVoltsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetHPsListCompleted As GetHPsListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAppsAndPgmsListByMPTCompleted As GetAppsAndPgmsListByMPTCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAppsAndPgmsListByPartNumberCompleted As GetAppsAndPgmsListByPartNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAppsAndPgmsListByAppNamePgmNameCompleted As GetAppsAndPgmsListByAppNamePgmNameCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramSummaryByAppNameCompleted As GetProgramSummaryByAppNameCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProgramSummaryByPartNumberCompleted As GetProgramSummaryByPartNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteProgramCompleted As DeleteProgramCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/LoadFile", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFile(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String) As Boolean
            ' Blocks until the service answers. Invoke serializes the six strings, in this order,
            ' as child elements of a LoadFile wrapper element, posts them to Url and returns the
            ' response values as an object array. A SOAP fault or a transport failure comes out of
            ' this call as an exception rather than as a False result.
            Dim results() As Object = Me.Invoke("LoadFile", New Object() {Purpose, SRA, SRD, OEM, AppName, App})
            ' With no ByRef parameters, the array holds only the operation's return value, so
            ' index 0 is the Boolean result.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadFileAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String)
            ' Passes Nothing as userState, so the completed event reports Nothing as its UserState
            ' and cannot be matched to a particular call by that value.
            Me.LoadFileAsync(Purpose, SRA, SRD, OEM, AppName, App, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadFileAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal userState As Object)
            ' Creates the callback delegate on first use and caches it in its field. Repeated
            ' async calls then reuse one delegate instead of allocating a new one each time.
            If (Me.LoadFileOperationCompleted Is Nothing) Then
                Me.LoadFileOperationCompleted = AddressOf Me.OnLoadFileOperationCompleted
            End If
            ' Returns at once. InvokeAsync sends the same argument array as the blocking form in
            ' the background. It later runs the cached callback, through the synchronization
            ' context that was current when this call began, with an InvokeCompletedEventArgs
            ' holding results, error, cancelled flag and userState. The userState is also the
            ' value CancelAsync uses to find this call.
            Me.InvokeAsync("LoadFile", New Object() {Purpose, SRA, SRD, OEM, AppName, App}, Me.LoadFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a LoadFile call finishes, fails or is cancelled. Its argument is the
        ''' InvokeCompletedEventArgs that InvokeAsync passes back.
        ''' </summary>
        Private Sub OnLoadFileOperationCompleted(ByVal arg As Object)
            ' LoadFileCompletedEvent is the hidden delegate field behind the LoadFileCompleted
            ' event. With no handler attached, the outcome is dropped without building event args,
            ' so a handler attached after the call finished never sees it.
            If (Not (Me.LoadFileCompletedEvent) Is Nothing) Then
                ' The cast holds because this private callback is only ever handed to InvokeAsync,
                ' which passes InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Repackages the untyped Results array, Error, Cancelled and UserState into the
                ' operation's own args type. A handler should look at Error and Cancelled before
                ' using any result.
                RaiseEvent LoadFileCompleted(Me, New LoadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/LoadFileAndGetProgramData", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean) As String
            ' Sends nine values, including the current Lbl, because a ByRef parameter is both sent
            ' and returned. The response array carries the String return value at index 0 and the
            ' returned Lbl at index 1.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID})
            ' Overwrites the caller's Lbl with the value the service sent back, so whatever was
            ' passed in is replaced once the call returns normally.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean)
            ' Lbl is ByVal in the async overloads. Its value is sent, but the Lbl returned by the
            ' service reaches the caller only through the completed event's args, never through
            ' this parameter.
            Me.LoadFileAndGetProgramDataAsync(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            ' Same lazy creation as the other operations. The delegate is tied to this operation's
            ' completion handler, so each operation raises only its own event.
            If (Me.LoadFileAndGetProgramDataOperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramDataOperationCompleted = AddressOf Me.OnLoadFileAndGetProgramDataOperationCompleted
            End If
            ' The argument array matches the blocking form element for element. Changing the order
            ' here without changing it there would make the two forms send different messages.
            Me.InvokeAsync("LoadFileAndGetProgramData", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID}, Me.LoadFileAndGetProgramDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadFileAndGetProgramDataOperationCompleted(ByVal arg As Object)
            ' Skips all work when nobody subscribed to LoadFileAndGetProgramDataCompleted at the
            ' moment the call completes.
            If (Not (Me.LoadFileAndGetProgramDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object receives the whole Results array, which holds both the returned
                ' String and the returned Lbl.
                RaiseEvent LoadFileAndGetProgramDataCompleted(Me, New LoadFileAndGetProgramDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/LoadFileAndGetProgramDataNew", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' Same as LoadFileAndGetProgramData plus the Boolean bolGetNewByteStream, sent as the
            ' tenth element. The response layout is unchanged: returned String at index 0 and Lbl
            ' at index 1.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            ' Replaces the caller's Lbl. Its outgoing value was already serialized into the
            ' request above.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Forwards with a Nothing userState. Pass a distinct object through the longer
            ' overload to cancel or tell concurrent calls apart.
            Me.LoadFileAndGetProgramDataNewAsync(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramDataNewOperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramDataNewOperationCompleted = AddressOf Me.OnLoadFileAndGetProgramDataNewOperationCompleted
            End If
            ' Sends ten values, the same as the blocking LoadFileAndGetProgramDataNew.
            Me.InvokeAsync("LoadFileAndGetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramDataNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadFileAndGetProgramDataNewOperationCompleted(ByVal arg As Object)
            ' Checked at completion time, not at call time, so attaching or removing a handler
            ' while the call is in flight changes whether the event fires.
            If (Not (Me.LoadFileAndGetProgramDataNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises on the thread the callback runs on, which is the context captured when
                ' the async call started.
                RaiseEvent LoadFileAndGetProgramDataNewCompleted(Me, New LoadFileAndGetProgramDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/LoadFileAndGetProgramData_V1", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' Sends exactly the same ten values as LoadFileAndGetProgramDataNew, but under the
            ' LoadFileAndGetProgramData_V1 operation name and SOAP action. The service side
            ' decides what differs. The unpacking here is identical.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            ' Index 1 holds the returned Lbl because the String return value takes index 0.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Convenience overload with no userState. Two such calls in flight cannot be told
            ' apart in the completed handler.
            Me.LoadFileAndGetProgramData_V1Async(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramData_V1OperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramData_V1OperationCompleted = AddressOf Me.OnLoadFileAndGetProgramData_V1OperationCompleted
            End If
            ' Operation name and callback must match. Pairing this request with another
            ' operation's callback would raise the wrong event.
            Me.InvokeAsync("LoadFileAndGetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramData_V1OperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadFileAndGetProgramData_V1OperationCompleted(ByVal arg As Object)
            ' No handler on LoadFileAndGetProgramData_V1Completed means the result of this call is
            ' discarded.
            If (Not (Me.LoadFileAndGetProgramData_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramData_V1Completed(Me, New LoadFileAndGetProgramData_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/LoadFileAndGetProgramData_V2", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' Same ten-value request and the same return-plus-Lbl response as the V1 form, under
            ' the LoadFileAndGetProgramData_V2 operation name and SOAP action.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            ' A cast failure here, for example if the service returned a non-string element,
            ' throws InvalidCastException after the call already succeeded on the server.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Passes Nothing as userState to the full overload below.
            Me.LoadFileAndGetProgramData_V2Async(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadFileAndGetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramData_V2OperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramData_V2OperationCompleted = AddressOf Me.OnLoadFileAndGetProgramData_V2OperationCompleted
            End If
            ' Shares the blocking form's argument layout, so both forms post the same message
            ' body.
            Me.InvokeAsync("LoadFileAndGetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramData_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadFileAndGetProgramData_V2OperationCompleted(ByVal arg As Object)
            ' Guards the V2 completed event only; the other LoadFile variants have their own
            ' guards and fields.
            If (Not (Me.LoadFileAndGetProgramData_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramData_V2Completed(Me, New LoadFileAndGetProgramData_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramData", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean) As String
            ' Unlike the LoadFile forms, no AppName is sent: eight values with App directly after
            ' OEM. results(0) is the returned String and results(1) the new Lbl.
            Dim results() As Object = Me.Invoke("GetProgramData", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID})
            ' Lbl travels both ways. Its outgoing value was serialized above, and the returned
            ' value replaces it here.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean)
            ' Forwards with a Nothing userState; the returned Lbl is available only from the
            ' completed event's args.
            Me.GetProgramDataAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            ' Lazily binds OnGetProgramDataOperationCompleted the first time any async
            ' GetProgramData call is made.
            If (Me.GetProgramDataOperationCompleted Is Nothing) Then
                Me.GetProgramDataOperationCompleted = AddressOf Me.OnGetProgramDataOperationCompleted
            End If
            ' Eight-element argument array, matching the blocking GetProgramData element for
            ' element.
            Me.InvokeAsync("GetProgramData", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID}, Me.GetProgramDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramDataOperationCompleted(ByVal arg As Object)
            ' Drops the completion when GetProgramDataCompleted has no subscribers.
            If (Not (Me.GetProgramDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataCompleted(Me, New GetProgramDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramDataNew", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' GetProgramData plus bolGetNewByteStream as the ninth element. The response keeps the
            ' String at index 0 and Lbl at index 1.
            Dim results() As Object = Me.Invoke("GetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Convenience overload without userState.
            Me.GetProgramDataNewAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataNewOperationCompleted Is Nothing) Then
                Me.GetProgramDataNewOperationCompleted = AddressOf Me.OnGetProgramDataNewOperationCompleted
            End If
            ' Same nine values as the blocking GetProgramDataNew.
            Me.InvokeAsync("GetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramDataNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramDataNewOperationCompleted(ByVal arg As Object)
            ' Fires GetProgramDataNewCompleted only when a handler is present at completion.
            If (Not (Me.GetProgramDataNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataNewCompleted(Me, New GetProgramDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramData_V1", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' Same nine values as GetProgramDataNew under the GetProgramData_V1 operation name;
            ' unpacking is identical.
            Dim results() As Object = Me.Invoke("GetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Forwards with a Nothing userState.
            Me.GetProgramData_V1Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramData_V1OperationCompleted Is Nothing) Then
                Me.GetProgramData_V1OperationCompleted = AddressOf Me.OnGetProgramData_V1OperationCompleted
            End If
            ' Nine-element array matching the blocking GetProgramData_V1.
            Me.InvokeAsync("GetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramData_V1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramData_V1OperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramData_V1Completed.
            If (Not (Me.GetProgramData_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData_V1Completed(Me, New GetProgramData_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramData_V2", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' Same nine values again under the GetProgramData_V2 operation name; index 0 is the
            ' String result and index 1 the returned Lbl.
            Dim results() As Object = Me.Invoke("GetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            ' Forwards with a Nothing userState.
            Me.GetProgramData_V2Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramData_V2OperationCompleted Is Nothing) Then
                Me.GetProgramData_V2OperationCompleted = AddressOf Me.OnGetProgramData_V2OperationCompleted
            End If
            ' Nine-element array matching the blocking GetProgramData_V2.
            Me.InvokeAsync("GetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramData_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramData_V2OperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramData_V2Completed.
            If (Not (Me.GetProgramData_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData_V2Completed(Me, New GetProgramData_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramData2P3_V1", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData2P3_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String) As String
            ' Sends seven values, with neither ChkCID nor bolGetNewByteStream. Lbl still travels
            ' both ways and comes back at index 1 after the String result.
            Dim results() As Object = Me.Invoke("GetProgramData2P3_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramData2P3_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String)
            ' Forwards with a Nothing userState.
            Me.GetProgramData2P3_V1Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramData2P3_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal userState As Object)
            If (Me.GetProgramData2P3_V1OperationCompleted Is Nothing) Then
                Me.GetProgramData2P3_V1OperationCompleted = AddressOf Me.OnGetProgramData2P3_V1OperationCompleted
            End If
            ' Seven-element array matching the blocking GetProgramData2P3_V1.
            Me.InvokeAsync("GetProgramData2P3_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl}, Me.GetProgramData2P3_V1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramData2P3_V1OperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramData2P3_V1Completed.
            If (Not (Me.GetProgramData2P3_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData2P3_V1Completed(Me, New GetProgramData2P3_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramDataLegacy", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataLegacy(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl() As String, ByVal ChkCID As Boolean) As String
            ' Here Lbl is a String array passed ByRef. The whole array is serialized into the
            ' request, and the array returned at index 1 replaces the caller's reference rather
            ' than filling the existing array, so other references to the old array keep their old
            ' contents.
            Dim results() As Object = Me.Invoke("GetProgramDataLegacy", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID})
            ' Casts to a String array, not a String, because the response element for Lbl is an
            ' array in this operation.
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataLegacyAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal ChkCID As Boolean)
            ' The array is ByVal here, so the returned array appears only in the completed event's
            ' args.
            Me.GetProgramDataLegacyAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataLegacyAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataLegacyOperationCompleted Is Nothing) Then
                Me.GetProgramDataLegacyOperationCompleted = AddressOf Me.OnGetProgramDataLegacyOperationCompleted
            End If
            ' Eight values, including the Lbl array and ChkCID, matching the blocking form.
            Me.InvokeAsync("GetProgramDataLegacy", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID}, Me.GetProgramDataLegacyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramDataLegacyOperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramDataLegacyCompleted.
            If (Not (Me.GetProgramDataLegacyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataLegacyCompleted(Me, New GetProgramDataLegacyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramDataFromLine", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataFromLine(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl() As String) As String
            ' Like GetProgramDataLegacy but without ChkCID: seven values, with the String result
            ' at index 0 and the replacement Lbl array at index 1.
            Dim results() As Object = Me.Invoke("GetProgramDataFromLine", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl})
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataFromLineAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String)
            ' Forwards with a Nothing userState.
            Me.GetProgramDataFromLineAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataFromLineAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal userState As Object)
            If (Me.GetProgramDataFromLineOperationCompleted Is Nothing) Then
                Me.GetProgramDataFromLineOperationCompleted = AddressOf Me.OnGetProgramDataFromLineOperationCompleted
            End If
            ' Seven-element array matching the blocking GetProgramDataFromLine.
            Me.InvokeAsync("GetProgramDataFromLine", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl}, Me.GetProgramDataFromLineOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramDataFromLineOperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramDataFromLineCompleted.
            If (Not (Me.GetProgramDataFromLineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataFromLineCompleted(Me, New GetProgramDataFromLineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramDataByPartNumber", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByRef Lbl() As String, ByVal ChkCID As Boolean) As String
            ' Identifies the program by OEMPartNumber instead of App and Pgm. Seven values are
            ' sent, and the response again carries the String result at 0 and a replacement Lbl
            ' array at 1.
            Dim results() As Object = Me.Invoke("GetProgramDataByPartNumber", New Object() {Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID})
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByVal Lbl() As String, ByVal ChkCID As Boolean)
            ' Forwards with a Nothing userState.
            Me.GetProgramDataByPartNumberAsync(Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramDataByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByVal Lbl() As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataByPartNumberOperationCompleted Is Nothing) Then
                Me.GetProgramDataByPartNumberOperationCompleted = AddressOf Me.OnGetProgramDataByPartNumberOperationCompleted
            End If
            ' Seven-element array matching the blocking GetProgramDataByPartNumber.
            Me.InvokeAsync("GetProgramDataByPartNumber", New Object() {Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID}, Me.GetProgramDataByPartNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramDataByPartNumberOperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramDataByPartNumberCompleted.
            If (Not (Me.GetProgramDataByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataByPartNumberCompleted(Me, New GetProgramDataByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetFilesList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilesList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByRef FileList As String) As Boolean
            ' The Boolean return value sits at index 0 and the FileList string returned by the
            ' service at index 1. FileList is also sent in the request because it is ByRef.
            Dim results() As Object = Me.Invoke("GetFilesList", New Object() {Purpose, SRA, SRD, OEM, FileList})
            ' Replaces the caller's FileList before the Boolean is returned. The caller gets the
            ' new string even when the Boolean is False, as long as no exception was thrown.
            FileList = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFilesListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal FileList As String)
            ' Forwards with a Nothing userState; the returned FileList is available only through
            ' the completed event's args.
            Me.GetFilesListAsync(Purpose, SRA, SRD, OEM, FileList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFilesListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal FileList As String, ByVal userState As Object)
            If (Me.GetFilesListOperationCompleted Is Nothing) Then
                Me.GetFilesListOperationCompleted = AddressOf Me.OnGetFilesListOperationCompleted
            End If
            ' Five values, matching the blocking GetFilesList.
            Me.InvokeAsync("GetFilesList", New Object() {Purpose, SRA, SRD, OEM, FileList}, Me.GetFilesListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFilesListOperationCompleted(ByVal arg As Object)
            ' Guard for GetFilesListCompleted.
            If (Not (Me.GetFilesListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFilesListCompleted(Me, New GetFilesListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetFilesByOEMCode", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilesByOEMCode(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String) As ProgramMetadata()
            ' No ByRef parameters, so the response's only value, at index 0, is cast to a
            ' ProgramMetadata array. A value of any other type makes the cast throw.
            Dim results() As Object = Me.Invoke("GetFilesByOEMCode", New Object() {Purpose, SRA, SRD, OEMCode})
            Return CType(results(0),ProgramMetadata())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFilesByOEMCodeAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String)
            ' Forwards with a Nothing userState.
            Me.GetFilesByOEMCodeAsync(Purpose, SRA, SRD, OEMCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFilesByOEMCodeAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String, ByVal userState As Object)
            If (Me.GetFilesByOEMCodeOperationCompleted Is Nothing) Then
                Me.GetFilesByOEMCodeOperationCompleted = AddressOf Me.OnGetFilesByOEMCodeOperationCompleted
            End If
            ' Four values, matching the blocking GetFilesByOEMCode.
            Me.InvokeAsync("GetFilesByOEMCode", New Object() {Purpose, SRA, SRD, OEMCode}, Me.GetFilesByOEMCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFilesByOEMCodeOperationCompleted(ByVal arg As Object)
            ' Guard for GetFilesByOEMCodeCompleted.
            If (Not (Me.GetFilesByOEMCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFilesByOEMCodeCompleted(Me, New GetFilesByOEMCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetOEMsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetOEMsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
            ' A Sub with one ByRef DataSet. With no return value, the returned DataSet is the only
            ' entry in results, at index 0 rather than 1.
            Dim results() As Object = Me.Invoke("GetOEMsList", New Object() {Purpose, SRA, SRD, List})
            ' Replaces the caller's reference with the deserialized DataSet. The DataSet passed in
            ' is serialized into the request but is not refilled.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOEMsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState. The DataSet argument is sent, and the service's
            ' DataSet arrives only in the completed event's args.
            Me.GetOEMsListAsync(Purpose, SRA, SRD, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOEMsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetOEMsListOperationCompleted Is Nothing) Then
                Me.GetOEMsListOperationCompleted = AddressOf Me.OnGetOEMsListOperationCompleted
            End If
            ' Four values, ending with the DataSet, matching the blocking GetOEMsList.
            Me.InvokeAsync("GetOEMsList", New Object() {Purpose, SRA, SRD, List}, Me.GetOEMsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOEMsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetOEMsListCompleted.
            If (Not (Me.GetOEMsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOEMsListCompleted(Me, New GetOEMsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetMPTsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
            ' Same shape as GetOEMsList: three strings plus the ByRef DataSet, which comes back at
            ' index 0.
            Dim results() As Object = Me.Invoke("GetMPTsList", New Object() {Purpose, SRA, SRD, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetMPTsListAsync(Purpose, SRA, SRD, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetMPTsListOperationCompleted Is Nothing) Then
                Me.GetMPTsListOperationCompleted = AddressOf Me.OnGetMPTsListOperationCompleted
            End If
            ' Four values, matching the blocking GetMPTsList.
            Me.InvokeAsync("GetMPTsList", New Object() {Purpose, SRA, SRD, List}, Me.GetMPTsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMPTsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetMPTsListCompleted.
            If (Not (Me.GetMPTsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMPTsListCompleted(Me, New GetMPTsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetPogramsMPTsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetPogramsMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
            ' Adds the Integer OEMID as the fourth element, before the ByRef List. List still
            ' comes back at index 0 because the Sub has no return value.
            Dim results() As Object = Me.Invoke("GetPogramsMPTsList", New Object() {Purpose, SRA, SRD, OEMID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPogramsMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetPogramsMPTsListAsync(Purpose, SRA, SRD, OEMID, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPogramsMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetPogramsMPTsListOperationCompleted Is Nothing) Then
                Me.GetPogramsMPTsListOperationCompleted = AddressOf Me.OnGetPogramsMPTsListOperationCompleted
            End If
            ' Five values, matching the blocking GetPogramsMPTsList; the operation name string
            ' must keep the same spelling as the service's operation.
            Me.InvokeAsync("GetPogramsMPTsList", New Object() {Purpose, SRA, SRD, OEMID, List}, Me.GetPogramsMPTsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPogramsMPTsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetPogramsMPTsListCompleted.
            If (Not (Me.GetPogramsMPTsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPogramsMPTsListCompleted(Me, New GetPogramsMPTsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetPartsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetPartsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
            ' Same layout as GetPogramsMPTsList: OEMID then the ByRef List, which is returned at
            ' index 0.
            Dim results() As Object = Me.Invoke("GetPartsList", New Object() {Purpose, SRA, SRD, OEMID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPartsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetPartsListAsync(Purpose, SRA, SRD, OEMID, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPartsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetPartsListOperationCompleted Is Nothing) Then
                Me.GetPartsListOperationCompleted = AddressOf Me.OnGetPartsListOperationCompleted
            End If
            ' Five values, matching the blocking GetPartsList.
            Me.InvokeAsync("GetPartsList", New Object() {Purpose, SRA, SRD, OEMID, List}, Me.GetPartsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPartsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetPartsListCompleted.
            If (Not (Me.GetPartsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPartsListCompleted(Me, New GetPartsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetVoltsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetVoltsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' Filters by both OEMID and MPTID, sent as the fourth and fifth elements. The ByRef
            ' List is sixth going out and first, at index 0, coming back.
            Dim results() As Object = Me.Invoke("GetVoltsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetVoltsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetVoltsListAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetVoltsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetVoltsListOperationCompleted Is Nothing) Then
                Me.GetVoltsListOperationCompleted = AddressOf Me.OnGetVoltsListOperationCompleted
            End If
            ' Six values, matching the blocking GetVoltsList.
            Me.InvokeAsync("GetVoltsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetVoltsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVoltsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetVoltsListCompleted.
            If (Not (Me.GetVoltsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVoltsListCompleted(Me, New GetVoltsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetHPsList", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetHPsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' Same OEMID and MPTID layout as GetVoltsList; the DataSet comes back at index 0.
            Dim results() As Object = Me.Invoke("GetHPsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetHPsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetHPsListAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetHPsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetHPsListOperationCompleted Is Nothing) Then
                Me.GetHPsListOperationCompleted = AddressOf Me.OnGetHPsListOperationCompleted
            End If
            ' Six values, matching the blocking GetHPsList.
            Me.InvokeAsync("GetHPsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetHPsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetHPsListOperationCompleted(ByVal arg As Object)
            ' Guard for GetHPsListCompleted.
            If (Not (Me.GetHPsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHPsListCompleted(Me, New GetHPsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetAppsAndPgmsListByMPT", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByMPT(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' Same OEMID and MPTID layout again; the returned DataSet at index 0 replaces the
            ' caller's List.
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByMPT", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByMPTAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetAppsAndPgmsListByMPTAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByMPTAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByMPTOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByMPTOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByMPTOperationCompleted
            End If
            ' Six values, matching the blocking GetAppsAndPgmsListByMPT.
            Me.InvokeAsync("GetAppsAndPgmsListByMPT", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetAppsAndPgmsListByMPTOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppsAndPgmsListByMPTOperationCompleted(ByVal arg As Object)
            ' Guard for GetAppsAndPgmsListByMPTCompleted.
            If (Not (Me.GetAppsAndPgmsListByMPTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByMPTCompleted(Me, New GetAppsAndPgmsListByMPTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetAppsAndPgmsListByPartNumber", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByRef List As System.Data.DataSet)
            ' The string PrtNbr takes the place of MPTID as the fifth element; the DataSet still
            ' returns at index 0.
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByPartNumber", New Object() {Purpose, SRA, SRD, OEMID, PrtNbr, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetAppsAndPgmsListByPartNumberAsync(Purpose, SRA, SRD, OEMID, PrtNbr, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByPartNumberOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByPartNumberOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByPartNumberOperationCompleted
            End If
            ' Six values, matching the blocking GetAppsAndPgmsListByPartNumber.
            Me.InvokeAsync("GetAppsAndPgmsListByPartNumber", New Object() {Purpose, SRA, SRD, OEMID, PrtNbr, List}, Me.GetAppsAndPgmsListByPartNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppsAndPgmsListByPartNumberOperationCompleted(ByVal arg As Object)
            ' Guard for GetAppsAndPgmsListByPartNumberCompleted.
            If (Not (Me.GetAppsAndPgmsListByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByPartNumberCompleted(Me, New GetAppsAndPgmsListByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetAppsAndPgmsListByAppNamePgmName", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByAppNamePgmName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByRef List As System.Data.DataSet)
            ' Sends seven values, with AppName and PgmName after OEMID. The single ByRef DataSet
            ' comes back at index 0.
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByAppNamePgmName", New Object() {Purpose, SRA, SRD, OEMID, AppName, PgmName, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByAppNamePgmNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByVal List As System.Data.DataSet)
            ' Forwards with a Nothing userState.
            Me.GetAppsAndPgmsListByAppNamePgmNameAsync(Purpose, SRA, SRD, OEMID, AppName, PgmName, List, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAndPgmsListByAppNamePgmNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByAppNamePgmNameOperationCompleted
            End If
            ' Seven values, matching the blocking GetAppsAndPgmsListByAppNamePgmName.
            Me.InvokeAsync("GetAppsAndPgmsListByAppNamePgmName", New Object() {Purpose, SRA, SRD, OEMID, AppName, PgmName, List}, Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppsAndPgmsListByAppNamePgmNameOperationCompleted(ByVal arg As Object)
            ' Guard for GetAppsAndPgmsListByAppNamePgmNameCompleted.
            If (Not (Me.GetAppsAndPgmsListByAppNamePgmNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByAppNamePgmNameCompleted(Me, New GetAppsAndPgmsListByAppNamePgmNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramSummaryByAppName", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetProgramSummaryByAppName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef OEMPartNumber As String, ByRef PgmNotes As String)
            ' Sends eleven values, including the current contents of the five ByRef strings. With
            ' no return value, those five come back at indices 0 to 4 in the same order as the
            ' parameters.
            Dim results() As Object = Me.Invoke("GetProgramSummaryByAppName", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes})
            ' Each slot is read by position. Reordering these parameters without matching the
            ' response would put one value into the wrong variable. OEMPartNumber is an output
            ' here, whereas GetProgramDataByPartNumber takes it as an input.
            MotorVolts = CType(results(0),String)
            MotorHP = CType(results(1),String)
            MotorProductType = CType(results(2),String)
            OEMPartNumber = CType(results(3),String)
            PgmNotes = CType(results(4),String)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramSummaryByAppNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal OEMPartNumber As String, ByVal PgmNotes As String)
            ' The five summary strings are ByVal in the async forms, so their returned values
            ' reach the caller only through the completed event's args.
            Me.GetProgramSummaryByAppNameAsync(Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramSummaryByAppNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal OEMPartNumber As String, ByVal PgmNotes As String, ByVal userState As Object)
            If (Me.GetProgramSummaryByAppNameOperationCompleted Is Nothing) Then
                Me.GetProgramSummaryByAppNameOperationCompleted = AddressOf Me.OnGetProgramSummaryByAppNameOperationCompleted
            End If
            ' Eleven values, matching the blocking GetProgramSummaryByAppName.
            Me.InvokeAsync("GetProgramSummaryByAppName", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes}, Me.GetProgramSummaryByAppNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramSummaryByAppNameOperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramSummaryByAppNameCompleted.
            If (Not (Me.GetProgramSummaryByAppNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramSummaryByAppNameCompleted(Me, New GetProgramSummaryByAppNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/GetProgramSummaryByPartNumber", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetProgramSummaryByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef PgmNotes As String)
            ' Sends nine values with PrtNbr as the key. Four ByRef strings come back at indices 0
            ' to 3; unlike the AppName form, there is no OEMPartNumber output.
            Dim results() As Object = Me.Invoke("GetProgramSummaryByPartNumber", New Object() {Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes})
            ' Positions follow the four ByRef parameters in declaration order, starting at 0
            ' because the Sub has no return value.
            MotorVolts = CType(results(0),String)
            MotorHP = CType(results(1),String)
            MotorProductType = CType(results(2),String)
            PgmNotes = CType(results(3),String)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramSummaryByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal PgmNotes As String)
            ' Forwards with a Nothing userState.
            Me.GetProgramSummaryByPartNumberAsync(Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProgramSummaryByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal PgmNotes As String, ByVal userState As Object)
            If (Me.GetProgramSummaryByPartNumberOperationCompleted Is Nothing) Then
                Me.GetProgramSummaryByPartNumberOperationCompleted = AddressOf Me.OnGetProgramSummaryByPartNumberOperationCompleted
            End If
            ' Nine values, matching the blocking GetProgramSummaryByPartNumber.
            Me.InvokeAsync("GetProgramSummaryByPartNumber", New Object() {Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes}, Me.GetProgramSummaryByPartNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProgramSummaryByPartNumberOperationCompleted(ByVal arg As Object)
            ' Guard for GetProgramSummaryByPartNumberCompleted.
            If (Not (Me.GetProgramSummaryByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramSummaryByPartNumberCompleted(Me, New GetProgramSummaryByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.motorsvc.example/production/DeleteProgram", RequestNamespace:="http://programmer.motorsvc.example/production/", ResponseNamespace:="http://programmer.motorsvc.example/production/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteProgram(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String)
            ' The result array is discarded because the operation returns nothing. Success is
            ' signalled only by returning without an exception.
            Me.Invoke("DeleteProgram", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteProgramAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String)
            ' Forwards with a Nothing userState.
            Me.DeleteProgramAsync(Purpose, SRA, SRD, OEM, AppName, PgmName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteProgramAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal userState As Object)
            If (Me.DeleteProgramOperationCompleted Is Nothing) Then
                Me.DeleteProgramOperationCompleted = AddressOf Me.OnDeleteProgramOperationCompleted
            End If
            ' Six values, matching the blocking DeleteProgram.
            Me.InvokeAsync("DeleteProgram", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName}, Me.DeleteProgramOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProgramOperationCompleted(ByVal arg As Object)
            ' Guard for DeleteProgramCompleted.
            If (Not (Me.DeleteProgramCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs because there are no results to carry.
                ' Only Error, Cancelled and UserState reach the handler, so Error is the only sign
                ' of a failed delete.
                RaiseEvent DeleteProgramCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base method, which cancels the pending async call that was started
            ' with this userState on this proxy. That call's completion then comes through its
            ' usual handler with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as local, which here means the host is localhost,
        ''' compared without regard to case, and the port is 1024 or higher. Only the constructor
        ''' and the Url setter use it.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False for Nothing before the Uri constructor is reached.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw. The exception
            ' leaves through the constructor or the Url setter that called this method, so a bad
            ' settings value fails when the proxy is created.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' With a host of localhost and port 8080, both tests pass and the result is True. With
            ' no explicit port on an http address, the port is 80 and the result is False. A
            ' loopback IP literal instead of the name localhost also gives False, because only the
            ' host text is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
