' Declares the callback signatures that receive the results of asynchronous calls to four web
' service references: file operations and string operations, each in a Dev and a non-Dev
' namespace. Every delegate takes the sender as Object and one argument object whose class is
' named after the same operation. A handler that declares a specific argument class therefore
' matches only the delegate for that operation. The Dev namespaces repeat a subset of the names in
' their counterparts, but each declaration is a separate type tied to its own namespace's argument
' class. Option Strict On makes implicit narrowing conversions and late binding compile errors, so
' handlers must use the exact argument types.
Option Strict On
Option Explicit On


Namespace FileOperationsDevWebReference

    ''' <summary>
    ''' These delegates share names with those in FileOperationsWebReference but are distinct types,
    ''' because each parameter type resolves to the argument class in this namespace. A method
    ''' written for this namespace's LoadFileCompletedEventArgs does not fit the non-Dev
    ''' LoadFileCompletedEventHandler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileCompletedEventArgs)
    
    ''' <summary>
    ''' LoadFileAndGetProgramData, its New variant and the _V1 and _V2 variants below each have
    ''' their own argument class. Switching a call to another variant therefore also means changing
    ''' the handler's parameter type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramDataCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramDataNewCompletedEventArgs)
    
    ''' <summary>
    ''' Summaries by part number and by application name are separate delegate types even though
    ''' they have the same shape. One handler method can serve both only if its second parameter is
    ''' declared as a common base type such as Object, which relaxed delegate conversion accepts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramSummaryByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramSummaryByPartNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramSummaryByAppNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramSummaryByAppNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetVoltsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetVoltsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramData_V1CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData_V1CompletedEventArgs)
    
    ''' <summary>
    ''' The GeneratedCodeAttribute value on the _V2 delegates differs from the rest. The attribute
    ''' is descriptive metadata only and has no effect on how the delegate is invoked or which
    ''' handlers fit it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProgramData_V2CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData_V2CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramData_V1CompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramData_V1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub LoadFileAndGetProgramData_V2CompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramData_V2CompletedEventArgs)
    
End Namespace

Namespace FileOperationsWebReference

    ''' <summary>
    ''' DeleteProgram is the only operation in this namespace whose argument is the framework's
    ''' AsyncCompletedEventArgs itself rather than an operation-specific class. That type exposes
    ''' Error, Cancelled and UserState but no result, so a handler can check whether the call failed
    ''' or was cancelled but reads no returned value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub DeleteProgramCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' From here on, each list or data operation has its own argument class named after the
    ''' operation. A handler should declare that exact class to reach the result without a cast,
    ''' because Option Strict On rejects implicit narrowing from a broader type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetFilesListCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilesListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetOEMsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetOEMsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetPartsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPartsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetHPsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetHPsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetMPTsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetMPTsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetPogramsMPTsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPogramsMPTsListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetFilesByOEMCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilesByOEMCodeCompletedEventArgs)
    
    ''' <summary>
    ''' The three GetAppsAndPgmsList lookups, by application and program name, by MPT and by part
    ''' number, are separate delegates. Each completion therefore needs a handler of its own
    ''' matching type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetAppsAndPgmsListByAppNamePgmNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByAppNamePgmNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetAppsAndPgmsListByMPTCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByMPTCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetAppsAndPgmsListByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsAndPgmsListByPartNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramDataByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataByPartNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramDataFromLineCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataFromLineCompletedEventArgs)
    
    ''' <summary>
    ''' LoadFileCompletedEventHandler and the other names that also appear in
    ''' FileOperationsDevWebReference become ambiguous when a file imports both namespaces. Such
    ''' code must qualify the name with its namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramDataCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramDataNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramSummaryByPartNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramSummaryByPartNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramSummaryByAppNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramSummaryByAppNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetVoltsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetVoltsListCompletedEventArgs)
    
    ''' <summary>
    ''' GetProgramDataNew, GetProgramDataLegacy, GetProgramData, GetProgramDataFromLine,
    ''' GetProgramDataByPartNumber and GetProgramData2P3_V1 have no counterpart in the Dev
    ''' namespace. Code that handles them cannot be pointed at FileOperationsDevWebReference without
    ''' changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramDataNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramDataLegacyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramDataLegacyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramData_V1CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData_V1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub GetProgramData_V2CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData_V2CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetProgramData2P3_V1CompletedEventHandler(ByVal sender As Object, ByVal e As GetProgramData2P3_V1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub LoadFileAndGetProgramData_V1CompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramData_V1CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub LoadFileAndGetProgramData_V2CompletedEventHandler(ByVal sender As Object, ByVal e As LoadFileAndGetProgramData_V2CompletedEventArgs)
    
End Namespace

Namespace StringOperationsDevWebReference

    ''' <summary>
    ''' The string operations pair mirrors the file operations pair. The Dev and non-Dev namespaces
    ''' here declare the same five delegate names, each bound to the argument class of its own
    ''' namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetValidationCodeSetDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetValidationCodeSetDurationCompletedEventArgs)
    
    ''' <summary>
    ''' Validation codes come in set-duration and random-duration forms, each with its own delegate
    ''' and argument class. The ECMProgrammerLink operations below follow the same split, so a
    ''' handler written for one duration form does not fit the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetValidationCodeRandomDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetValidationCodeRandomDurationCompletedEventArgs)
    
    ''' <summary>
    ''' IsCodeValid completes through its own argument class, separate from the two code-producing
    ''' operations. A handler for receiving a new code is not interchangeable with one for checking
    ''' a code, unless its argument parameter is typed as a shared base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub IsCodeValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsCodeValidCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetECMProgrammerLinkRandomDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetECMProgrammerLinkRandomDurationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetECMProgrammerLinkSetDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetECMProgrammerLinkSetDurationCompletedEventArgs)
    
End Namespace

Namespace StringOperationsWebReference

    ''' <summary>
    ''' These names are identical to those in StringOperationsDevWebReference. Importing both
    ''' namespaces in one file makes unqualified references to these delegates ambiguous, so callers
    ''' qualify them or import only one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetValidationCodeSetDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetValidationCodeSetDurationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetValidationCodeRandomDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetValidationCodeRandomDurationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub IsCodeValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsCodeValidCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetECMProgrammerLinkRandomDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetECMProgrammerLinkRandomDurationCompletedEventArgs)
    
    ''' <summary>
    ''' Each delegate here needs a matching CompletedEventArgs class reachable from this namespace.
    ''' Adding or renaming an operation means keeping the delegate and its argument class in step,
    ''' or the parameter type will not resolve.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")> _
    Public Delegate Sub GetECMProgrammerLinkSetDurationCompletedEventHandler(ByVal sender As Object, ByVal e As GetECMProgrammerLinkSetDurationCompletedEventArgs)
    
End Namespace
