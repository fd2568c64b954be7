Option Strict On
Option Explicit On



Namespace My

<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
    
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    ''' <summary>
    ''' Every setting is the program's own (ECMApplication.Settings), so what Options > Settings saves
    ''' is what these controls read and write.
    ''' </summary>
    Default Public Overrides Property Item(ByVal propertyName As String) As Object
        Get
            Return CType(Global.ECM_Toolbox_Application.ECMApplication.Settings, Global.System.Configuration.SettingsBase)(propertyName)
        End Get
        Set(ByVal value As Object)
            CType(Global.ECM_Toolbox_Application.ECMApplication.Settings, Global.System.Configuration.SettingsBase)(propertyName) = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
    Public Property COMMPORT() As Integer
        Get
            Return CType(Me("COMMPORT"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("COMMPORT") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
    Public Property LOG_SERIAL_TRAFFIC() As Boolean
        Get
            Return CType(Me("LOG_SERIAL_TRAFFIC"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("LOG_SERIAL_TRAFFIC") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("*.ECM_Program")>
    Public Property PROGRAMS_FILTER() As String
        Get
            Return CType(Me("PROGRAMS_FILTER"), String)
        End Get
        Set(ByVal value As String)
            Me("PROGRAMS_FILTER") = value
        End Set
    End Property
End Class

End Namespace
