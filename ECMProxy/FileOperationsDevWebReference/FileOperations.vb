Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace FileOperationsDevWebReference
    
    ''' <summary>
    ''' SOAP client for the FileOperationsSoap binding. Every operation has a blocking method and
    ''' two Async overloads, and the Async overloads report through the matching Completed event.
    ''' Calls use document/literal wrapped style. Each argument is written as an XML element named
    ''' after its parameter, in the request namespace, so parameter names and their order form the
    ''' message the service expects. Every operation sends Purpose, SRA and SRD first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="FileOperationsSoap", [Namespace]:="http://programmer.example/development/")>  _
    Public Class FileOperations
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One completion callback is cached per operation. Each stays Nothing until the first
        ''' Async call of that operation creates it, and it is reused after that.
        ''' </summary>
        Private LoadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the callback that InvokeAsync runs when a LoadFileAndGetProgramData call finishes.
        ''' It always points at OnLoadFileAndGetProgramDataOperationCompleted. If two threads start
        ''' their first such call at the same moment and both create a delegate, whichever one is
        ''' stored behaves the same.
        ''' </summary>
        Private LoadFileAndGetProgramDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for LoadFileAndGetProgramDataNew. Each operation needs its own field because
        ''' the handler it points to decides which Completed event is raised and which
        ''' event-argument type wraps the results.
        ''' </summary>
        Private LoadFileAndGetProgramDataNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for LoadFileAndGetProgramData_V1. V1 and V2 take identical arguments, but
        ''' separate fields keep their completions apart, so a V1 reply raises only
        ''' LoadFileAndGetProgramData_V1Completed.
        ''' </summary>
        Private LoadFileAndGetProgramData_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadFileAndGetProgramData_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramData. No code sets these fields back to Nothing, so after the
        ''' first Async call the delegate lasts as long as the client instance.
        ''' </summary>
        Private GetProgramDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramData_V1, kept apart from the one for GetProgramDataNew even
        ''' though both operations take the same nine arguments.
        ''' </summary>
        Private GetProgramData_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramData_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramData2P3_V1, whose reply holds only the return string and the
        ''' returned Lbl string.
        ''' </summary>
        Private GetProgramData2P3_V1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramDataLegacy. Its results array carries a String array in the
        ''' second slot, not a single string.
        ''' </summary>
        Private GetProgramDataLegacyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProgramDataFromLineOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramDataByPartNumber, whose results, like the Legacy operation's,
        ''' carry Lbl as a String array.
        ''' </summary>
        Private GetProgramDataByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetFilesList, whose results hold the Boolean outcome first and the returned
        ''' file list second.
        ''' </summary>
        Private GetFilesListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetFilesByOEMCode. Its reply carries a ProgramMetadata array as the only
        ''' result.
        ''' </summary>
        Private GetFilesByOEMCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetOEMsList. For the DataSet operations the results array has a single
        ''' slot, the returned DataSet, because those methods are Subs.
        ''' </summary>
        Private GetOEMsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMPTsListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetPogramsMPTsList. The spelling follows the operation name used in the
        ''' Invoke string and the SOAP action, and all three must stay identical.
        ''' </summary>
        Private GetPogramsMPTsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPartsListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetVoltsList, one of four list operations that send both OEMID and MPTID.
        ''' </summary>
        Private GetVoltsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetHPsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByMPTOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppsAndPgmsListByAppNamePgmNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramSummaryByAppName. Its results hold five strings in the order of
        ''' its ByRef parameters.
        ''' </summary>
        Private GetProgramSummaryByAppNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProgramSummaryByPartNumber. Its results hold four strings, because
        ''' OEMPartNumber is not returned.
        ''' </summary>
        Private GetProgramSummaryByPartNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for DeleteProgram. Its handler builds event arguments without any results
        ''' array, because the operation returns nothing.
        ''' </summary>
        Private DeleteProgramOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials are on because the endpoint is local. Once True,
        ''' the Url setter leaves UseDefaultCredentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from the application settings and sets the credential rule that the
        ''' Url setter enforces later.
        ''' </summary>
        Public Sub New()
            ' In Visual Basic the base constructor must run first. It sets up the protocol object
            ' whose Url and UseDefaultCredentials the following lines overwrite.
            MyBase.New
            ' The assignment goes through the shadowing Url setter. The explicit flag is still
            ' False at this point, so the setter's check runs against the base class's initial
            ' address.
            Me.Url = My.MySettings.Default.ECM_Proxy_FileOperationsDevWebReference_FileOperations
            ' Me.Url is read back through the shadowing getter, so the test sees the address just
            ' taken from the settings. For example, a settings address with host localhost on port
            ' 8080 takes the first branch, and the same host on port 80 takes the second.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which sets the explicit flag
                ' to True as a side effect.
                Me.UseDefaultCredentials = true
                ' This reset must come after the assignment above, because the shadowing setter
                ' has just set the flag to True. With the two lines swapped, the flag would end up
                ' True, and a later move to a remote address would keep default credentials on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential choice is fixed at once as explicit.
                ' Pointing the client at localhost later does not switch default credentials on.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url without overriding it. Only assignments made through a
        ''' FileOperations reference run the credential check. An assignment through a
        ''' SoapHttpClientProtocol reference skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Returns the base value, so reading through a FileOperations reference or a
                ' SoapHttpClientProtocol reference gives the same address.
                Return MyBase.Url
            End Get
            Set
                ' The first test reads the previous address from MyBase.Url, which is why the
                ' check runs before the assignment below. AndAlso stops at the first False, so the
                ' incoming value is parsed by IsLocalFileSystemWebService only when the old
                ' address is local and the flag is still False. In every other case the value goes
                ' to the base setter without being parsed here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Default credentials are cleared only in one case: they were switched on
                    ' implicitly for a local endpoint and the client now moves to a non-local one.
                    ' Going from local to remote clears them; going remote to remote, local to
                    ' local, or remote to local leaves them as they are. This writes MyBase
                    ' directly so that the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The value is stored last so the check above can still see the previous address.
                ' If that check parsed the new value and the parse threw, control never gets here
                ' and the previous address stays in place.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows as with Url: only assignments made through a FileOperations reference record
        ''' that the choice was made explicitly.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reading does not touch the explicit flag. Only an assignment through this
                ' property changes it.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written before the flag. Even a write that leaves the value as
                ' it was, such as assigning False when it is already False, still fixes the choice
                ' as explicit.
                MyBase.UseDefaultCredentials = value
                ' Any assignment, True or False, marks the choice as explicit, so later Url
                ' changes never reset it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The Completed events are raised only from the On...OperationCompleted handlers. The base
        ''' class posts those handlers through the synchronization context that was current when the
        ''' Async call started, so a Windows Forms caller receives them on the thread that started
        ''' the call.
        ''' </summary>
        Public Event LoadFileCompleted As LoadFileCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each completed LoadFileAndGetProgramDataAsync call. Its event arguments
        ''' are built from the whole results array, so the returned string and the returned Lbl both
        ''' travel in it.
        ''' </summary>
        Public Event LoadFileAndGetProgramDataCompleted As LoadFileAndGetProgramDataCompletedEventHandler
        
        Public Event LoadFileAndGetProgramDataNewCompleted As LoadFileAndGetProgramDataNewCompletedEventHandler
        
        Public Event LoadFileAndGetProgramData_V1Completed As LoadFileAndGetProgramData_V1CompletedEventHandler
        
        Public Event LoadFileAndGetProgramData_V2Completed As LoadFileAndGetProgramData_V2CompletedEventHandler
        
        ''' <summary>
        ''' Raised for each finished GetProgramDataAsync call. Listeners are checked when the
        ''' completion callback runs, so a handler attached after that point misses that reply.
        ''' </summary>
        Public Event GetProgramDataCompleted As GetProgramDataCompletedEventHandler
        
        Public Event GetProgramDataNewCompleted As GetProgramDataNewCompletedEventHandler
        
        Public Event GetProgramData_V1Completed As GetProgramData_V1CompletedEventHandler
        
        Public Event GetProgramData_V2Completed As GetProgramData_V2CompletedEventHandler
        
        Public Event GetProgramData2P3_V1Completed As GetProgramData2P3_V1CompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetProgramDataLegacyAsync. Its arguments wrap a results array whose second
        ''' slot is a String array, not a single label string.
        ''' </summary>
        Public Event GetProgramDataLegacyCompleted As GetProgramDataLegacyCompletedEventHandler
        
        Public Event GetProgramDataFromLineCompleted As GetProgramDataFromLineCompletedEventHandler
        
        Public Event GetProgramDataByPartNumberCompleted As GetProgramDataByPartNumberCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetFilesListAsync. The Boolean result and the returned file list both sit in
        ''' the results array given to the event arguments.
        ''' </summary>
        Public Event GetFilesListCompleted As GetFilesListCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetFilesByOEMCodeAsync. The results array holds only the ProgramMetadata
        ''' array.
        ''' </summary>
        Public Event GetFilesByOEMCodeCompleted As GetFilesByOEMCodeCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetOEMsListAsync. The DataSet in these arguments is the one read from the
        ''' reply, not the DataSet the caller passed in.
        ''' </summary>
        Public Event GetOEMsListCompleted As GetOEMsListCompletedEventHandler
        
        Public Event GetMPTsListCompleted As GetMPTsListCompletedEventHandler
        
        ''' <summary>
        ''' Keeps the operation's spelling so that the event, method and callback names match the
        ''' operation string.
        ''' </summary>
        Public Event GetPogramsMPTsListCompleted As GetPogramsMPTsListCompletedEventHandler
        
        Public Event GetPartsListCompleted As GetPartsListCompletedEventHandler
        
        Public Event GetVoltsListCompleted As GetVoltsListCompletedEventHandler
        
        Public Event GetHPsListCompleted As GetHPsListCompletedEventHandler
        
        Public Event GetAppsAndPgmsListByMPTCompleted As GetAppsAndPgmsListByMPTCompletedEventHandler
        
        Public Event GetAppsAndPgmsListByPartNumberCompleted As GetAppsAndPgmsListByPartNumberCompletedEventHandler
        
        Public Event GetAppsAndPgmsListByAppNamePgmNameCompleted As GetAppsAndPgmsListByAppNamePgmNameCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetProgramSummaryByAppNameAsync. The five returned strings stay in the
        ''' results array in the order MotorVolts, MotorHP, MotorProductType, OEMPartNumber,
        ''' PgmNotes.
        ''' </summary>
        Public Event GetProgramSummaryByAppNameCompleted As GetProgramSummaryByAppNameCompletedEventHandler
        
        Public Event GetProgramSummaryByPartNumberCompleted As GetProgramSummaryByPartNumberCompletedEventHandler
        
        ''' <summary>
        ''' Every DeleteProgramAsync call that reaches its completion handler while a listener is
        ''' attached ends in this event, whether it succeeded, failed or was cancelled. Handlers
        ''' must check Error to tell a deletion that went through from one that did not.
        ''' </summary>
        Public Event DeleteProgramCompleted As DeleteProgramCompletedEventHandler
        
        ''' <summary>
        ''' The action string is sent as the SOAPAction HTTP header of each LoadFile request.
        ''' Request and response elements use the namespace given beside it. Literal use means the
        ''' body follows the element schema, with no SOAP encoding attributes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/LoadFile", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFile(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String) As Boolean
            ' The string "LoadFile" must equal this method's name. Invoke finds the method by that
            ' name on this class and reads its SoapDocumentMethod attribute. The array order must
            ' follow the parameter list. A SOAP fault is thrown as SoapException instead of
            ' returning False.
            Dim results() As Object = Me.Invoke("LoadFile", New Object() {Purpose, SRA, SRD, OEM, AppName, App})
            ' With no ByRef parameters, results(0) holds only the Boolean the service returns.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with userState Nothing. The result arrives only through
        ''' LoadFileCompleted.
        ''' </summary>
        Public Overloads Sub LoadFileAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String)
            ' Passing Nothing as userState means this call cannot be cancelled on its own through
            ' CancelAsync.
            Me.LoadFileAsync(Purpose, SRA, SRD, OEM, AppName, App, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns without waiting for the reply. Failures after the request
        ''' starts, including SOAP faults, do not throw here. They arrive as the Error of the
        ''' LoadFileCompleted arguments.
        ''' </summary>
        Public Overloads Sub LoadFileAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal userState As Object)
            ' The delegate is created on first use and then shared by every LoadFile call on this
            ' instance.
            If (Me.LoadFileOperationCompleted Is Nothing) Then
                Me.LoadFileOperationCompleted = AddressOf Me.OnLoadFileOperationCompleted
            End If
            ' A non-Nothing userState that a pending call already uses makes InvokeAsync throw
            ' ArgumentException. Give each concurrent call its own state object.
            Me.InvokeAsync("LoadFile", New Object() {Purpose, SRA, SRD, OEM, AppName, App}, Me.LoadFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this once for each finished LoadFile request. The arg it receives
        ''' carries the same results array that Invoke would return in the blocking call, here a
        ''' single Boolean.
        ''' </summary>
        Private Sub OnLoadFileOperationCompleted(ByVal arg As Object)
            ' LoadFileCompletedEvent is the hidden field Visual Basic declares for the event. With
            ' no handler attached, the reply is dropped without building event arguments.
            If (Not (Me.LoadFileCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs to the callback, and this cast
                ' depends on that.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through so that handlers can tell a failed or
                ' cancelled call from one with results.
                RaiseEvent LoadFileCompleted(Me, New LoadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lbl is ByRef, so it is written into the request element and read again from the response
        ''' element. The other parameters appear only in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/LoadFileAndGetProgramData", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean) As String
            ' Lbl is sent with its current value, and the reply replaces it.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID})
            ' results(0) is the return string and results(1) is the returned Lbl. The index
            ' follows the order of the ByRef parameters, so reordering them shifts these indices.
            Lbl = CType(results(1),String)
            ' Under Option Strict Off, CType from Object to String turns a Nothing slot into
            ' Nothing rather than throwing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The Async overloads take Lbl by value, so the caller's variable never changes. The
        ''' returned label arrives only in the completion event's results.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean)
            ' The label is forwarded by value. Whatever string is given is only sent and is never
            ' updated.
            Me.LoadFileAndGetProgramDataAsync(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is created here, not in the constructor, so a client that never uses this
        ''' Async form never allocates it.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramDataOperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramDataOperationCompleted = AddressOf Me.OnLoadFileAndGetProgramDataOperationCompleted
            End If
            ' The array order must match the blocking method, because both build the same request.
            Me.InvokeAsync("LoadFileAndGetProgramData", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID}, Me.LoadFileAndGetProgramDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' On completion, results(0) is the returned string and results(1) the returned label, the
        ''' same layout the blocking method unpacks.
        ''' </summary>
        Private Sub OnLoadFileAndGetProgramDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadFileAndGetProgramDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramDataCompleted(Me, New LoadFileAndGetProgramDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ChkCID and bolGetNewByteStream both travel as boolean elements, written as true or false
        ''' in the request body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/LoadFileAndGetProgramDataNew", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' This operation adds bolGetNewByteStream as the last element after ChkCID. The
            ' service reads it by element name, so it cannot be reordered here alone.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            ' The return value and Lbl use the same indices as LoadFileAndGetProgramData:
            ' results(0) is the string and results(1) is Lbl.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing. Two concurrent calls made this way cannot be told apart
        ''' in the completion event.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.LoadFileAndGetProgramDataNewAsync(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload shares only the client's Url and credentials with the
        ''' LoadFileAndGetProgramData overloads. It has its own callback field and its own event.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramDataNewOperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramDataNewOperationCompleted = AddressOf Me.OnLoadFileAndGetProgramDataNewOperationCompleted
            End If
            ' Both Booleans must appear in this order at the end of the array, matching the
            ' parameter list of the blocking method.
            Me.InvokeAsync("LoadFileAndGetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramDataNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises only LoadFileAndGetProgramDataNewCompleted. A listener on the plain
        ''' LoadFileAndGetProgramDataCompleted event never sees these replies.
        ''' </summary>
        Private Sub OnLoadFileAndGetProgramDataNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadFileAndGetProgramDataNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramDataNewCompleted(Me, New LoadFileAndGetProgramDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' V1 differs from LoadFileAndGetProgramDataNew only in this action and its request element
        ''' name. Sending the same arguments under the other name invokes the other operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/LoadFileAndGetProgramData_V1", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' The parameters match LoadFileAndGetProgramDataNew. Only the operation name, and with
            ' it the SOAP action and request element, differs.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload that takes userState, passing Nothing.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.LoadFileAndGetProgramData_V1Async(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is checked and filled before InvokeAsync, because the call needs a
        ''' non-Nothing delegate to report completion.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramData_V1OperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramData_V1OperationCompleted = AddressOf Me.OnLoadFileAndGetProgramData_V1OperationCompleted
            End If
            Me.InvokeAsync("LoadFileAndGetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramData_V1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the reply in LoadFileAndGetProgramData_V1CompletedEventArgs, which is built from
        ''' the same two-slot results array.
        ''' </summary>
        Private Sub OnLoadFileAndGetProgramData_V1OperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadFileAndGetProgramData_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramData_V1Completed(Me, New LoadFileAndGetProgramData_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The action and request element carry the _V2 suffix. Everything else in the message
        ''' matches V1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/LoadFileAndGetProgramData_V2", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadFileAndGetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' The parameters match LoadFileAndGetProgramData_V1. The operation name alone selects
            ' this one on the service.
            Dim results() As Object = Me.Invoke("LoadFileAndGetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing, so completions of overlapping calls cannot be matched
        ''' to their calls by state.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.LoadFileAndGetProgramData_V2Async(Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' A caller that starts several V2 calls at once must give each one a distinct userState
        ''' object.
        ''' </summary>
        Public Overloads Sub LoadFileAndGetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.LoadFileAndGetProgramData_V2OperationCompleted Is Nothing) Then
                Me.LoadFileAndGetProgramData_V2OperationCompleted = AddressOf Me.OnLoadFileAndGetProgramData_V2OperationCompleted
            End If
            Me.InvokeAsync("LoadFileAndGetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, AppName, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.LoadFileAndGetProgramData_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises LoadFileAndGetProgramData_V2Completed, and only when a listener is attached.
        ''' </summary>
        Private Sub OnLoadFileAndGetProgramData_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadFileAndGetProgramData_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadFileAndGetProgramData_V2Completed(Me, New LoadFileAndGetProgramData_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With no AppName, the request element holds eight children: Purpose, SRA, SRD, OEM, App,
        ''' Pgm, Lbl and ChkCID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramData", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean) As String
            ' Unlike the LoadFile operations there is no AppName, so App follows OEM directly in
            ' the request.
            Dim results() As Object = Me.Invoke("GetProgramData", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID})
            ' Lbl is copied back from results(1) after the call, as in the LoadFile operations.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing. The returned label reaches the caller only through
        ''' GetProgramDataCompleted.
        ''' </summary>
        Public Overloads Sub GetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean)
            Me.GetProgramDataAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array order here must match GetProgramData's parameter list, because both build the
        ''' same request element.
        ''' </summary>
        Public Overloads Sub GetProgramDataAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataOperationCompleted Is Nothing) Then
                Me.GetProgramDataOperationCompleted = AddressOf Me.OnGetProgramDataOperationCompleted
            End If
            Me.InvokeAsync("GetProgramData", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID}, Me.GetProgramDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Results hold the returned string first and the returned label second, in the same layout
        ''' as the LoadFile family.
        ''' </summary>
        Private Sub OnGetProgramDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataCompleted(Me, New GetProgramDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request holds nine children, GetProgramData's eight followed by bolGetNewByteStream.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramDataNew", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' This is GetProgramData with bolGetNewByteStream added as the last element.
            Dim results() As Object = Me.Invoke("GetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the stateful overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.GetProgramDataNewAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate cached here stays for the client's lifetime and is shared by every
        ''' GetProgramDataNew Async call.
        ''' </summary>
        Public Overloads Sub GetProgramDataNewAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataNewOperationCompleted Is Nothing) Then
                Me.GetProgramDataNewOperationCompleted = AddressOf Me.OnGetProgramDataNewOperationCompleted
            End If
            Me.InvokeAsync("GetProgramDataNew", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramDataNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramDataNewCompleted with the two-slot results array wrapped in its own
        ''' event-argument type.
        ''' </summary>
        Private Sub OnGetProgramDataNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramDataNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataNewCompleted(Me, New GetProgramDataNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same nine request children as GetProgramDataNew. The action header and element name
        ''' select the V1 operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramData_V1", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' The parameters match GetProgramDataNew. Only the operation name tells them apart.
            Dim results() As Object = Me.Invoke("GetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.GetProgramData_V1Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' A userState still in use by a pending GetProgramData_V1 call is rejected by InvokeAsync
        ''' before any request is sent.
        ''' </summary>
        Public Overloads Sub GetProgramData_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramData_V1OperationCompleted Is Nothing) Then
                Me.GetProgramData_V1OperationCompleted = AddressOf Me.OnGetProgramData_V1OperationCompleted
            End If
            Me.InvokeAsync("GetProgramData_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramData_V1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramData_V1Completed. Without a listener the reply is dropped.
        ''' </summary>
        Private Sub OnGetProgramData_V1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramData_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData_V1Completed(Me, New GetProgramData_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same nine request children as V1. Only the _V2 action and element name differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramData_V2", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean) As String
            ' The parameters match GetProgramData_V1. Only the operation name tells them apart.
            Dim results() As Object = Me.Invoke("GetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream})
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean)
            Me.GetProgramData_V2Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates and caches the V2 completion delegate, then starts the request.
        ''' </summary>
        Public Overloads Sub GetProgramData_V2Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal ChkCID As Boolean, ByVal bolGetNewByteStream As Boolean, ByVal userState As Object)
            If (Me.GetProgramData_V2OperationCompleted Is Nothing) Then
                Me.GetProgramData_V2OperationCompleted = AddressOf Me.OnGetProgramData_V2OperationCompleted
            End If
            Me.InvokeAsync("GetProgramData_V2", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, bolGetNewByteStream}, Me.GetProgramData_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramData_V2Completed with the returned string and label in the results
        ''' array.
        ''' </summary>
        Private Sub OnGetProgramData_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramData_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData_V2Completed(Me, New GetProgramData_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven request children: Purpose, SRA, SRD, OEM, App, Pgm and Lbl. There are no Boolean
        ''' flags.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramData2P3_V1", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramData2P3_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String) As String
            ' This operation has no ChkCID, so Lbl is the last element of the request.
            Dim results() As Object = Me.Invoke("GetProgramData2P3_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl})
            ' results(1) is the returned Lbl. The request's Lbl is only an input echo slot and is
            ' replaced here.
            Lbl = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the label by value with userState Nothing. The caller's string is never
        ''' updated.
        ''' </summary>
        Public Overloads Sub GetProgramData2P3_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String)
            Me.GetProgramData2P3_V1Async(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array has seven entries, one for each parameter before userState.
        ''' </summary>
        Public Overloads Sub GetProgramData2P3_V1Async(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl As String, ByVal userState As Object)
            If (Me.GetProgramData2P3_V1OperationCompleted Is Nothing) Then
                Me.GetProgramData2P3_V1OperationCompleted = AddressOf Me.OnGetProgramData2P3_V1OperationCompleted
            End If
            Me.InvokeAsync("GetProgramData2P3_V1", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl}, Me.GetProgramData2P3_V1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramData2P3_V1Completed from the seven-argument operation's reply.
        ''' </summary>
        Private Sub OnGetProgramData2P3_V1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramData2P3_V1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramData2P3_V1Completed(Me, New GetProgramData2P3_V1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With a String array, Lbl is written as a wrapper element with one child element per
        ''' entry, and it is read back the same way from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramDataLegacy", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataLegacy(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl() As String, ByVal ChkCID As Boolean) As String
            ' Here Lbl is a String array. The caller's array is sent in the request and then
            ' replaced by the array the service returns, not filled in place.
            Dim results() As Object = Me.Invoke("GetProgramDataLegacy", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID})
            ' results(1) is converted to String(). If the reply has no such element, Lbl becomes
            ' Nothing.
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The caller's array is passed by value. The returned array reaches only the completion
        ''' event.
        ''' </summary>
        Public Overloads Sub GetProgramDataLegacyAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal ChkCID As Boolean)
            ' Passes the array reference on. Its entries are sent, and the array itself is not
            ' modified by the call.
            Me.GetProgramDataLegacyAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array sits in the same request position as in the blocking call, between Pgm and
        ''' ChkCID.
        ''' </summary>
        Public Overloads Sub GetProgramDataLegacyAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataLegacyOperationCompleted Is Nothing) Then
                Me.GetProgramDataLegacyOperationCompleted = AddressOf Me.OnGetProgramDataLegacyOperationCompleted
            End If
            Me.InvokeAsync("GetProgramDataLegacy", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl, ChkCID}, Me.GetProgramDataLegacyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Results carry the returned String array in slot 1, and handlers read it from there.
        ''' </summary>
        Private Sub OnGetProgramDataLegacyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramDataLegacyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataLegacyCompleted(Me, New GetProgramDataLegacyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven request children with Lbl last, as in GetProgramData2P3_V1 but with Lbl as an
        ''' array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramDataFromLine", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataFromLine(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl() As String) As String
            ' Lbl is a String array that is sent and then replaced, with no ChkCID, so Lbl is last
            ' in the request.
            Dim results() As Object = Me.Invoke("GetProgramDataFromLine", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl})
            ' An array returned by the service replaces the caller's reference. Entries the caller
            ' wrote into the old array are not carried over.
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetProgramDataFromLineAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String)
            Me.GetProgramDataFromLineAsync(Purpose, SRA, SRD, OEM, App, Pgm, Lbl, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate for GetProgramDataFromLine is created on first use and then
        ''' reused.
        ''' </summary>
        Public Overloads Sub GetProgramDataFromLineAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByVal Lbl() As String, ByVal userState As Object)
            If (Me.GetProgramDataFromLineOperationCompleted Is Nothing) Then
                Me.GetProgramDataFromLineOperationCompleted = AddressOf Me.OnGetProgramDataFromLineOperationCompleted
            End If
            Me.InvokeAsync("GetProgramDataFromLine", New Object() {Purpose, SRA, SRD, OEM, App, Pgm, Lbl}, Me.GetProgramDataFromLineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramDataFromLineCompleted with the returned array in the results.
        ''' </summary>
        Private Sub OnGetProgramDataFromLineOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramDataFromLineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataFromLineCompleted(Me, New GetProgramDataFromLineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven request children: Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl and ChkCID, with
        ''' OEMPartNumber in place of App and Pgm.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramDataByPartNumber", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProgramDataByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByRef Lbl() As String, ByVal ChkCID As Boolean) As String
            ' Looks up by OEMPartNumber in place of App and Pgm. Lbl is a String array that is
            ' returned in results(1).
            Dim results() As Object = Me.Invoke("GetProgramDataByPartNumber", New Object() {Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID})
            ' The returned String array replaces the caller's Lbl reference.
            Lbl = CType(results(1),String())
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing. The returned array arrives only in
        ''' GetProgramDataByPartNumberCompleted.
        ''' </summary>
        Public Overloads Sub GetProgramDataByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByVal Lbl() As String, ByVal ChkCID As Boolean)
            Me.GetProgramDataByPartNumberAsync(Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array order must match the blocking method: OEMPartNumber, then Lbl, then ChkCID.
        ''' </summary>
        Public Overloads Sub GetProgramDataByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByVal Lbl() As String, ByVal ChkCID As Boolean, ByVal userState As Object)
            If (Me.GetProgramDataByPartNumberOperationCompleted Is Nothing) Then
                Me.GetProgramDataByPartNumberOperationCompleted = AddressOf Me.OnGetProgramDataByPartNumberOperationCompleted
            End If
            Me.InvokeAsync("GetProgramDataByPartNumber", New Object() {Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID}, Me.GetProgramDataByPartNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramDataByPartNumberCompleted, whose arguments wrap the returned string and
        ''' array.
        ''' </summary>
        Private Sub OnGetProgramDataByPartNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramDataByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramDataByPartNumberCompleted(Me, New GetProgramDataByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' FileList is ByRef, so it appears in both request and response. In the response the
        ''' Boolean result comes before FileList, which gives results(0) then results(1).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetFilesList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilesList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByRef FileList As String) As Boolean
            ' FileList is sent as given and overwritten from results(1). results(0) is the Boolean
            ' the service returns.
            Dim results() As Object = Me.Invoke("GetFilesList", New Object() {Purpose, SRA, SRD, OEM, FileList})
            FileList = CType(results(1),String)
            ' In Visual Basic, CType of Nothing to Boolean yields False, so an empty slot would
            ' read as False rather than throw.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' FileList is passed by value here. The list comes back only in the completion event's
        ''' results.
        ''' </summary>
        Public Overloads Sub GetFilesListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal FileList As String)
            Me.GetFilesListAsync(Purpose, SRA, SRD, OEM, FileList, Nothing)
        End Sub
        
        ''' <summary>
        ''' Five request elements. FileList is sent even though only the reply's value matters to
        ''' callers.
        ''' </summary>
        Public Overloads Sub GetFilesListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal FileList As String, ByVal userState As Object)
            If (Me.GetFilesListOperationCompleted Is Nothing) Then
                Me.GetFilesListOperationCompleted = AddressOf Me.OnGetFilesListOperationCompleted
            End If
            Me.InvokeAsync("GetFilesList", New Object() {Purpose, SRA, SRD, OEM, FileList}, Me.GetFilesListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFilesListCompleted, with the Boolean and the list both inside the results
        ''' array.
        ''' </summary>
        Private Sub OnGetFilesListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFilesListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFilesListCompleted(Me, New GetFilesListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OEMCode is the fourth and last request element. With no ByRef parameter, the response
        ''' carries only the ProgramMetadata array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetFilesByOEMCode", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFilesByOEMCode(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String) As ProgramMetadata()
            ' No ByRef parameters, so results(0) holds the whole ProgramMetadata array.
            Dim results() As Object = Me.Invoke("GetFilesByOEMCode", New Object() {Purpose, SRA, SRD, OEMCode})
            Return CType(results(0),ProgramMetadata())
        End Function
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetFilesByOEMCodeAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String)
            Me.GetFilesByOEMCodeAsync(Purpose, SRA, SRD, OEMCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four-element argument array, in the same order as the blocking method.
        ''' </summary>
        Public Overloads Sub GetFilesByOEMCodeAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String, ByVal userState As Object)
            If (Me.GetFilesByOEMCodeOperationCompleted Is Nothing) Then
                Me.GetFilesByOEMCodeOperationCompleted = AddressOf Me.OnGetFilesByOEMCodeOperationCompleted
            End If
            Me.InvokeAsync("GetFilesByOEMCode", New Object() {Purpose, SRA, SRD, OEMCode}, Me.GetFilesByOEMCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFilesByOEMCodeCompleted with a one-slot results array.
        ''' </summary>
        Private Sub OnGetFilesByOEMCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFilesByOEMCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFilesByOEMCodeCompleted(Me, New GetFilesByOEMCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet in List is serialized into the request, schema included, and the response's
        ''' DataSet comes back in the same element name. A large DataSet passed in makes the request
        ''' larger.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetOEMsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetOEMsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
            ' This is a Sub with no return value, so results(0) is the ByRef List rather than a
            ' return value. The DataSet passed in is sent as part of the request and then
            ' replaced. The caller's original object is not filled.
            Dim results() As Object = Me.Invoke("GetOEMsList", New Object() {Purpose, SRA, SRD, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' List is passed by value. The returned DataSet is found only in the completion event's
        ''' results.
        ''' </summary>
        Public Overloads Sub GetOEMsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet)
            ' Forwards with userState Nothing. The DataSet passed in is only sent.
            Me.GetOEMsListAsync(Purpose, SRA, SRD, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' List is the fourth and last element, so the request matches the blocking GetOEMsList.
        ''' </summary>
        Public Overloads Sub GetOEMsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetOEMsListOperationCompleted Is Nothing) Then
                Me.GetOEMsListOperationCompleted = AddressOf Me.OnGetOEMsListOperationCompleted
            End If
            Me.InvokeAsync("GetOEMsList", New Object() {Purpose, SRA, SRD, List}, Me.GetOEMsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetOEMsListCompleted. The returned DataSet is the single entry in the results.
        ''' </summary>
        Private Sub OnGetOEMsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOEMsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOEMsListCompleted(Me, New GetOEMsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetOEMsList, a Sub with a ByRef DataSet, under the GetMPTsList name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetMPTsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
            ' As with GetOEMsList, results(0) is the returned DataSet, and the List the caller
            ' passed in is replaced.
            Dim results() As Object = Me.Invoke("GetMPTsList", New Object() {Purpose, SRA, SRD, List})
            ' The returned DataSet replaces the caller's reference. The original DataSet the
            ' caller passed in is left as it was.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet)
            Me.GetMPTsListAsync(Purpose, SRA, SRD, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four-element argument array ending in the DataSet.
        ''' </summary>
        Public Overloads Sub GetMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetMPTsListOperationCompleted Is Nothing) Then
                Me.GetMPTsListOperationCompleted = AddressOf Me.OnGetMPTsListOperationCompleted
            End If
            Me.InvokeAsync("GetMPTsList", New Object() {Purpose, SRA, SRD, List}, Me.GetMPTsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetMPTsListCompleted with the returned DataSet in results slot 0.
        ''' </summary>
        Private Sub OnGetMPTsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMPTsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMPTsListCompleted(Me, New GetMPTsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation name must stay exactly as written. It is also the SOAP action and the
        ''' request element name, and those are what the binding declares.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetPogramsMPTsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetPogramsMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
            ' OEMID is an Integer id, unlike the OEM string used by the program-data operations.
            Dim results() As Object = Me.Invoke("GetPogramsMPTsList", New Object() {Purpose, SRA, SRD, OEMID, List})
            ' results(0) is the returned DataSet, because this Sub has no return slot.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards the Integer OEMID and the DataSet with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetPogramsMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet)
            Me.GetPogramsMPTsListAsync(Purpose, SRA, SRD, OEMID, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' OEMID goes before List in the array, matching the blocking method.
        ''' </summary>
        Public Overloads Sub GetPogramsMPTsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetPogramsMPTsListOperationCompleted Is Nothing) Then
                Me.GetPogramsMPTsListOperationCompleted = AddressOf Me.OnGetPogramsMPTsListOperationCompleted
            End If
            Me.InvokeAsync("GetPogramsMPTsList", New Object() {Purpose, SRA, SRD, OEMID, List}, Me.GetPogramsMPTsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetPogramsMPTsListCompleted. The operation name's spelling carries through to the
        ''' event.
        ''' </summary>
        Private Sub OnGetPogramsMPTsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPogramsMPTsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPogramsMPTsListCompleted(Me, New GetPogramsMPTsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Integer OEMID is written as an int element between SRD and List.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetPartsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetPartsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
            ' The list is filtered by the Integer OEMID, and the DataSet comes back in results(0).
            Dim results() As Object = Me.Invoke("GetPartsList", New Object() {Purpose, SRA, SRD, OEMID, List})
            ' results(0) is the DataSet from the response, because a Sub has no separate return
            ' slot.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetPartsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet)
            Me.GetPartsListAsync(Purpose, SRA, SRD, OEMID, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is cached on first use, as for every operation here.
        ''' </summary>
        Public Overloads Sub GetPartsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetPartsListOperationCompleted Is Nothing) Then
                Me.GetPartsListOperationCompleted = AddressOf Me.OnGetPartsListOperationCompleted
            End If
            Me.InvokeAsync("GetPartsList", New Object() {Purpose, SRA, SRD, OEMID, List}, Me.GetPartsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetPartsListCompleted with the returned DataSet.
        ''' </summary>
        Private Sub OnGetPartsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPartsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPartsListCompleted(Me, New GetPartsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six request elements: Purpose, SRA, SRD, OEMID, MPTID and List.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetVoltsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetVoltsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' Both OEMID and MPTID are sent as Integers, and MPTID follows OEMID in the request.
            Dim results() As Object = Me.Invoke("GetVoltsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            ' Replaces the caller's List with the DataSet from the reply.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetVoltsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            Me.GetVoltsListAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' OEMID and MPTID must stay in this order. Swapping them in the array alone would send
        ''' each value under the other's element name.
        ''' </summary>
        Public Overloads Sub GetVoltsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetVoltsListOperationCompleted Is Nothing) Then
                Me.GetVoltsListOperationCompleted = AddressOf Me.OnGetVoltsListOperationCompleted
            End If
            Me.InvokeAsync("GetVoltsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetVoltsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetVoltsListCompleted.
        ''' </summary>
        Private Sub OnGetVoltsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVoltsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVoltsListCompleted(Me, New GetVoltsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same six-element request as GetVoltsList. The action and element name select
        ''' the HP list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetHPsList", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetHPsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' Same request shape as GetVoltsList, OEMID then MPTID, under a different operation
            ' name.
            Dim results() As Object = Me.Invoke("GetHPsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetHPsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            Me.GetHPsListAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array order here matches GetVoltsListAsync, with only the operation name differing.
        ''' </summary>
        Public Overloads Sub GetHPsListAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetHPsListOperationCompleted Is Nothing) Then
                Me.GetHPsListOperationCompleted = AddressOf Me.OnGetHPsListOperationCompleted
            End If
            Me.InvokeAsync("GetHPsList", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetHPsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetHPsListCompleted with the returned DataSet.
        ''' </summary>
        Private Sub OnGetHPsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetHPsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHPsListCompleted(Me, New GetHPsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six request elements, in the same order as GetVoltsList and GetHPsList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetAppsAndPgmsListByMPT", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByMPT(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
            ' OEMID then MPTID, with the resulting DataSet in results(0).
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByMPT", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByMPTAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet)
            Me.GetAppsAndPgmsListByMPTAsync(Purpose, SRA, SRD, OEMID, MPTID, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the GetAppsAndPgmsListByMPT request with the cached callback.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByMPTAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByMPTOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByMPTOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByMPTOperationCompleted
            End If
            Me.InvokeAsync("GetAppsAndPgmsListByMPT", New Object() {Purpose, SRA, SRD, OEMID, MPTID, List}, Me.GetAppsAndPgmsListByMPTOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetAppsAndPgmsListByMPTCompleted.
        ''' </summary>
        Private Sub OnGetAppsAndPgmsListByMPTOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppsAndPgmsListByMPTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByMPTCompleted(Me, New GetAppsAndPgmsListByMPTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six request elements, with PrtNbr as a string where the MPT-based lists send MPTID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetAppsAndPgmsListByPartNumber", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByRef List As System.Data.DataSet)
            ' The part number is sent as a string after the Integer OEMID.
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByPartNumber", New Object() {Purpose, SRA, SRD, OEMID, PrtNbr, List})
            ' Replaces the caller's List with the reply's DataSet.
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByVal List As System.Data.DataSet)
            Me.GetAppsAndPgmsListByPartNumberAsync(Purpose, SRA, SRD, OEMID, PrtNbr, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' PrtNbr follows OEMID in the array, matching the blocking method.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByPartNumberOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByPartNumberOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByPartNumberOperationCompleted
            End If
            Me.InvokeAsync("GetAppsAndPgmsListByPartNumber", New Object() {Purpose, SRA, SRD, OEMID, PrtNbr, List}, Me.GetAppsAndPgmsListByPartNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetAppsAndPgmsListByPartNumberCompleted.
        ''' </summary>
        Private Sub OnGetAppsAndPgmsListByPartNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppsAndPgmsListByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByPartNumberCompleted(Me, New GetAppsAndPgmsListByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven request elements, ending in OEMID, AppName, PgmName and List.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetAppsAndPgmsListByAppNamePgmName", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetAppsAndPgmsListByAppNamePgmName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByRef List As System.Data.DataSet)
            ' AppName and PgmName follow OEMID in that order. The DataSet comes back in
            ' results(0).
            Dim results() As Object = Me.Invoke("GetAppsAndPgmsListByAppNamePgmName", New Object() {Purpose, SRA, SRD, OEMID, AppName, PgmName, List})
            List = CType(results(0),System.Data.DataSet)
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByAppNamePgmNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByVal List As System.Data.DataSet)
            Me.GetAppsAndPgmsListByAppNamePgmNameAsync(Purpose, SRA, SRD, OEMID, AppName, PgmName, List, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array holds seven entries, in parameter order, before userState.
        ''' </summary>
        Public Overloads Sub GetAppsAndPgmsListByAppNamePgmNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByVal List As System.Data.DataSet, ByVal userState As Object)
            If (Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted Is Nothing) Then
                Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted = AddressOf Me.OnGetAppsAndPgmsListByAppNamePgmNameOperationCompleted
            End If
            Me.InvokeAsync("GetAppsAndPgmsListByAppNamePgmName", New Object() {Purpose, SRA, SRD, OEMID, AppName, PgmName, List}, Me.GetAppsAndPgmsListByAppNamePgmNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetAppsAndPgmsListByAppNamePgmNameCompleted with the returned DataSet.
        ''' </summary>
        Private Sub OnGetAppsAndPgmsListByAppNamePgmNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppsAndPgmsListByAppNamePgmNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppsAndPgmsListByAppNamePgmNameCompleted(Me, New GetAppsAndPgmsListByAppNamePgmNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eleven request elements. The five ByRef strings occupy the last five and are also read
        ''' back from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramSummaryByAppName", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetProgramSummaryByAppName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef OEMPartNumber As String, ByRef PgmNotes As String)
            ' This Sub has no return value, so the five ByRef values fill results(0) to results(4)
            ' in parameter order. For example, MotorVolts is results(0) and PgmNotes is
            ' results(4). Their current values are also sent in the request.
            Dim results() As Object = Me.Invoke("GetProgramSummaryByAppName", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes})
            ' Each output is copied from its own slot. Reordering the ByRef parameters would shift
            ' every index from here through PgmNotes.
            MotorVolts = CType(results(0),String)
            MotorHP = CType(results(1),String)
            MotorProductType = CType(results(2),String)
            OEMPartNumber = CType(results(3),String)
            PgmNotes = CType(results(4),String)
        End Sub
        
        ''' <summary>
        ''' All output strings are passed by value in the Async overloads. Their returned values
        ''' appear only in the completion event's results.
        ''' </summary>
        Public Overloads Sub GetProgramSummaryByAppNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal OEMPartNumber As String, ByVal PgmNotes As String)
            ' Forwards all five output strings by value, with userState Nothing.
            Me.GetProgramSummaryByAppNameAsync(Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array must keep the eleven values in the blocking method's order.
        ''' </summary>
        Public Overloads Sub GetProgramSummaryByAppNameAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal OEMPartNumber As String, ByVal PgmNotes As String, ByVal userState As Object)
            If (Me.GetProgramSummaryByAppNameOperationCompleted Is Nothing) Then
                Me.GetProgramSummaryByAppNameOperationCompleted = AddressOf Me.OnGetProgramSummaryByAppNameOperationCompleted
            End If
            Me.InvokeAsync("GetProgramSummaryByAppName", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes}, Me.GetProgramSummaryByAppNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramSummaryByAppNameCompleted, built from the five-slot results array.
        ''' </summary>
        Private Sub OnGetProgramSummaryByAppNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramSummaryByAppNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramSummaryByAppNameCompleted(Me, New GetProgramSummaryByAppNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Nine request elements. PrtNbr is the lookup key, and the four ByRef strings follow it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/GetProgramSummaryByPartNumber", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub GetProgramSummaryByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef PgmNotes As String)
            ' Four ByRef values here, with no OEMPartNumber, because the part number is the lookup
            ' key. MotorVolts is results(0) and PgmNotes is results(3).
            Dim results() As Object = Me.Invoke("GetProgramSummaryByPartNumber", New Object() {Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes})
            ' Four slots are read. Asking for results(4) here would fail, because this reply has
            ' no OEMPartNumber.
            MotorVolts = CType(results(0),String)
            MotorHP = CType(results(1),String)
            MotorProductType = CType(results(2),String)
            PgmNotes = CType(results(3),String)
        End Sub
        
        ''' <summary>
        ''' Forwards the four output strings by value with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetProgramSummaryByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal PgmNotes As String)
            Me.GetProgramSummaryByPartNumberAsync(Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array order must match the blocking method, with PrtNbr before the four output
        ''' strings.
        ''' </summary>
        Public Overloads Sub GetProgramSummaryByPartNumberAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByVal MotorVolts As String, ByVal MotorHP As String, ByVal MotorProductType As String, ByVal PgmNotes As String, ByVal userState As Object)
            If (Me.GetProgramSummaryByPartNumberOperationCompleted Is Nothing) Then
                Me.GetProgramSummaryByPartNumberOperationCompleted = AddressOf Me.OnGetProgramSummaryByPartNumberOperationCompleted
            End If
            Me.InvokeAsync("GetProgramSummaryByPartNumber", New Object() {Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes}, Me.GetProgramSummaryByPartNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProgramSummaryByPartNumberCompleted from the four-slot results array.
        ''' </summary>
        Private Sub OnGetProgramSummaryByPartNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProgramSummaryByPartNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProgramSummaryByPartNumberCompleted(Me, New GetProgramSummaryByPartNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six request elements: Purpose, SRA, SRD, OEM, AppName and PgmName. The response element
        ''' carries no children.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://programmer.example/development/DeleteProgram", RequestNamespace:="http://programmer.example/development/", ResponseNamespace:="http://programmer.example/development/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteProgram(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String)
            ' The service returns no value, so success is shown only by the absence of an
            ' exception, such as a SoapException for a fault. The result array is ignored.
            Me.Invoke("DeleteProgram", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName})
        End Sub
        
        ''' <summary>
        ''' Forwards with userState Nothing, so this deletion cannot be matched to its completion by
        ''' state.
        ''' </summary>
        Public Overloads Sub DeleteProgramAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String)
            Me.DeleteProgramAsync(Purpose, SRA, SRD, OEM, AppName, PgmName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the deletion without waiting. Its outcome is known only from
        ''' DeleteProgramCompleted.
        ''' </summary>
        Public Overloads Sub DeleteProgramAsync(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByVal userState As Object)
            If (Me.DeleteProgramOperationCompleted Is Nothing) Then
                Me.DeleteProgramOperationCompleted = AddressOf Me.OnDeleteProgramOperationCompleted
            End If
            ' The same rule about userState applies as for the other Async calls. Deletion is not
            ' undone by cancelling once the request has reached the service.
            Me.InvokeAsync("DeleteProgram", New Object() {Purpose, SRA, SRD, OEM, AppName, PgmName}, Me.DeleteProgramOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unlike the other handlers, this one ignores invokeArgs.Results, because the operation
        ''' returns nothing.
        ''' </summary>
        Private Sub OnDeleteProgramOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProgramCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With nothing to return, the event carries a plain AsyncCompletedEventArgs
                ' holding only Error, Cancelled and UserState.
                RaiseEvent DeleteProgramCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Makes the base class's protected CancelAsync public. It cancels the pending call that
        ''' was started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The base method is protected, so this public wrapper is how outside code cancels a
            ' call. It takes the same userState object the Async call was started with.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string returns False before any parsing, so an unset endpoint
            ' never counts as local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning before the Uri constructor avoids a parse of a value that has nothing
                ' to parse.
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException.
            ' The exception reaches whoever assigned Url, including the constructor, and the new
            ' value is not stored.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both conditions are required. A high port on a named remote host, or localhost on a
            ' low port, is treated as remote.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Example: host LocalHost on port 8080 passes both tests. An http address with no
                ' explicit port has Port 80 and fails the first test.
                Return true
            End If
            ' Reached for every remote host and for localhost on ports below 1024, including the
            ' http and https defaults of 80 and 443.
            Return false
        End Function
    End Class
    
End Namespace
