Namespace FileOperationsDevWebReference
    
    ''' <summary>
    ''' DeleteProgram reports only completion through plain AsyncCompletedEventArgs, with no result
    ''' value. Inspect e.Error and e.Cancelled to learn whether the delete succeeded.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub DeleteProgramCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' The remaining handlers each receive an operation-specific args type. A handler must match
    ''' that type exactly, or it cannot be attached to the corresponding Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetAppsAndPgmsListByAppNamePgmNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByAppNamePgmNameCompletedEventArgs)
    
    ''' <summary>
    ''' Each GetAppsAndPgmsList lookup has its own delegate and args type, so a handler written for
    ''' the app-name and program-name lookup cannot be reused for the MPT lookup, even though the
    ''' names share a prefix.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetAppsAndPgmsListByMPTCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByMPTCompletedEventArgs)
    
    ''' <summary>
    ''' The part-number lookup follows the same pattern: this is the third GetAppsAndPgmsList
    ''' delegate, and the three differ only in their args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetAppsAndPgmsListByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByPartNumberCompletedEventArgs)
    
    ''' <summary>
    ''' The sender parameter is typed Object, so a handler that needs the object that raised the
    ''' event must cast it first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetFilesByOEMCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilesByOEMCodeCompletedEventArgs)
    
    ''' <summary>
    ''' GetFilesList and GetFilesByOEMCode are separate delegates, so a caller that starts both
    ''' operations must subscribe to each event separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetFilesListCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilesListCompletedEventArgs)
    
    ''' <summary>
    ''' Every delegate here keeps the standard sender-plus-args event signature, so the usual VB
    ''' event wiring with AddHandler and AddressOf applies unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetHPsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetHPsListCompletedEventArgs)
    
    ''' <summary>
    ''' A delegate is multicast: when several handlers are attached, they run in the order they were
    ''' subscribed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetMPTsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetMPTsListCompletedEventArgs)
    
    ''' <summary>
    ''' If one subscribed handler throws, the handlers after it in the invocation list do not run
    ''' for that completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetOEMsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetOEMsListCompletedEventArgs)
    
    ''' <summary>
    ''' GeneratedCodeAttribute only records the generating tool and its version string, and it does
    ''' not change how the delegate is invoked.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetPartsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPartsListCompletedEventArgs)
    
    ''' <summary>
    ''' The operation name is used exactly as it is spelled here. Renaming it would break the
    ''' binding between the handler type and its event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetPogramsMPTsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPogramsMPTsListCompletedEventArgs)
    
    ''' <summary>
    ''' GetProgramData2P3_V1 is the first of six GetProgramData delegates, and each carries its own
    ''' args type, so a result can never reach another variant's handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramData2P3_V1CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData2P3_V1CompletedEventArgs)
    
    ''' <summary>
    ''' The part-number variant of program data keeps its own delegate, separate from the
    ''' part-number lookup of apps and programs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramDataByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataByPartNumberCompletedEventArgs)
    
    ''' <summary>
    ''' These delegates are declared Public at namespace level, so code outside the proxy class can
    ''' declare compatible handler methods.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataCompletedEventArgs)
    
    ''' <summary>
    ''' The line-based variant pairs only with GetProgramDataFromLineCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramDataFromLineCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataFromLineCompletedEventArgs)
    
    ''' <summary>
    ''' The legacy variant needs its own handler, because its args type is distinct from those of
    ''' the other five.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramDataLegacyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataLegacyCompletedEventArgs)
    
    ''' <summary>
    ''' The last variant follows the same pattern, and changing any parameter type here breaks every
    ''' handler already attached to its event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetProgramDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataNewCompletedEventArgs)
    
End Namespace
