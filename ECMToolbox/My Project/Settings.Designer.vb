Option Strict On
Option Explicit On

Namespace My

    <Global.System.Configuration.SettingsProvider(GetType(Global.System.Configuration.LocalFileSettingsProvider))>
    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DATA_FILE_PATH() As String
            Get
                Return CType(Me("DATA_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("DATA_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DATA_RECOVERY_PATH() As String
            Get
                Return CType(Me("DATA_RECOVERY_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("DATA_RECOVERY_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DATA_DISTRIBUTOR_FILE_PATH() As String
            Get
                Return CType(Me("DATA_DISTRIBUTOR_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("DATA_DISTRIBUTOR_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LABEL_INFO_FILE_PATH() As String
            Get
                Return CType(Me("LABEL_INFO_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("LABEL_INFO_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AIRFLOW_DATA_FILE_PATH() As String
            Get
                Return CType(Me("AIRFLOW_DATA_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("AIRFLOW_DATA_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH() As String
            Get
                Return CType(Me("AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("AIRFLOW_CUSTOM_HELP_DATA_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AIRFLOW_STANDARD_HELP_DATA_FILE_PATH() As String
            Get
                Return CType(Me("AIRFLOW_STANDARD_HELP_DATA_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("AIRFLOW_STANDARD_HELP_DATA_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property MACRO_DATA_FILE_PATH() As String
            Get
                Return CType(Me("MACRO_DATA_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("MACRO_DATA_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property IMPORT_FILE_PATH() As String
            Get
                Return CType(Me("IMPORT_FILE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("IMPORT_FILE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("PDF")>
        Public Property PRINTER() As String
            Get
                Return CType(Me("PRINTER"), String)
            End Get
            Set(ByVal value As String)
                Me("PRINTER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property PRINT_ORIGIN_AT_MARGINS() As Boolean
            Get
                Return CType(Me("PRINT_ORIGIN_AT_MARGINS"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("PRINT_ORIGIN_AT_MARGINS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property UPLOAD_TO_PRODUCTION() As Boolean
            Get
                Return CType(Me("UPLOAD_TO_PRODUCTION"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UPLOAD_TO_PRODUCTION") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DISTRIBUTOR_SYNC_AUTO() As Boolean
            Get
                Return CType(Me("DISTRIBUTOR_SYNC_AUTO"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DISTRIBUTOR_SYNC_AUTO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DISTRIBUTOR_SYNC_AUTO_FREQ() As String
            Get
                Return CType(Me("DISTRIBUTOR_SYNC_AUTO_FREQ"), String)
            End Get
            Set(ByVal value As String)
                Me("DISTRIBUTOR_SYNC_AUTO_FREQ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DISTRIBUTOR_SYNC_MANUAL() As Boolean
            Get
                Return CType(Me("DISTRIBUTOR_SYNC_MANUAL"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DISTRIBUTOR_SYNC_MANUAL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DO_NOT_SHOW_APP_SELECTION() As Boolean
            Get
                Return CType(Me("DO_NOT_SHOW_APP_SELECTION"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DO_NOT_SHOW_APP_SELECTION") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DO_NOT_SHOW_PWM_NOTE() As Boolean
            Get
                Return CType(Me("DO_NOT_SHOW_PWM_NOTE"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DO_NOT_SHOW_PWM_NOTE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DO_NOT_SHOW_X13_CONTROL_NOTE() As Boolean
            Get
                Return CType(Me("DO_NOT_SHOW_X13_CONTROL_NOTE"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DO_NOT_SHOW_X13_CONTROL_NOTE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Licence_Location() As String
            Get
                Return CType(Me("Licence_Location"), String)
            End Get
            Set(ByVal value As String)
                Me("Licence_Location") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LICENCE_PATH() As String
            Get
                Return CType(Me("LICENCE_PATH"), String)
            End Get
            Set(ByVal value As String)
                Me("LICENCE_PATH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ECM_SUPPORT_EMAIL_ADDRESS() As String
            Get
                Return CType(Me("ECM_SUPPORT_EMAIL_ADDRESS"), String)
            End Get
            Set(ByVal value As String)
                Me("ECM_SUPPORT_EMAIL_ADDRESS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ECMCR_SUPPORT_EMAIL_ADDRESS() As String
            Get
                Return CType(Me("ECMCR_SUPPORT_EMAIL_ADDRESS"), String)
            End Get
            Set(ByVal value As String)
                Me("ECMCR_SUPPORT_EMAIL_ADDRESS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LEISURE_SUPPORT_EMAIL_ADDRESS() As String
            Get
                Return CType(Me("LEISURE_SUPPORT_EMAIL_ADDRESS"), String)
            End Get
            Set(ByVal value As String)
                Me("LEISURE_SUPPORT_EMAIL_ADDRESS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("6")>
        Public Property MODEL_COMPILER_VERSION() As String
            Get
                Return CType(Me("MODEL_COMPILER_VERSION"), String)
            End Get
            Set(ByVal value As String)
                Me("MODEL_COMPILER_VERSION") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property CONSTANT_SPEED_P() As String
            Get
                Return CType(Me("CONSTANT_SPEED_P"), String)
            End Get
            Set(ByVal value As String)
                Me("CONSTANT_SPEED_P") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property CONSTANT_SPEED_I() As String
            Get
                Return CType(Me("CONSTANT_SPEED_I"), String)
            End Get
            Set(ByVal value As String)
                Me("CONSTANT_SPEED_I") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property CONSTANT_SPEED_D() As String
            Get
                Return CType(Me("CONSTANT_SPEED_D"), String)
            End Get
            Set(ByVal value As String)
                Me("CONSTANT_SPEED_D") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED() As Boolean
            Get
                Return CType(Me("AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED_5P0() As Boolean
            Get
                Return CType(Me("AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED_5P0"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED_5P0") = value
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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property COMMADDRESS() As String
            Get
                Return CType(Me("COMMADDRESS"), String)
            End Get
            Set(ByVal value As String)
                Me("COMMADDRESS") = value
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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpgradeRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandAEnabled() As Boolean
            Get
                Return CType(Me("IOCommandAEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandAEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandcEnabled() As Boolean
            Get
                Return CType(Me("IOCommandcEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandcEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandeEnabled() As Boolean
            Get
                Return CType(Me("IOCommandeEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandeEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandfEnabled() As Boolean
            Get
                Return CType(Me("IOCommandfEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandfEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandGEnabled() As Boolean
            Get
                Return CType(Me("IOCommandGEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandGEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandHEnabled() As Boolean
            Get
                Return CType(Me("IOCommandHEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandHEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandJEnabled() As Boolean
            Get
                Return CType(Me("IOCommandJEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandJEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandNEnabled() As Boolean
            Get
                Return CType(Me("IOCommandNEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandNEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandPEnabled() As Boolean
            Get
                Return CType(Me("IOCommandPEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandPEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandREnabled() As Boolean
            Get
                Return CType(Me("IOCommandREnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandREnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandTEnabled() As Boolean
            Get
                Return CType(Me("IOCommandTEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandTEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandSmallTEnabled() As Boolean
            Get
                Return CType(Me("IOCommandSmallTEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandSmallTEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandWEnabled() As Boolean
            Get
                Return CType(Me("IOCommandWEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandWEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandXEnabled() As Boolean
            Get
                Return CType(Me("IOCommandXEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandXEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandYEnabled() As Boolean
            Get
                Return CType(Me("IOCommandYEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandYEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandSentEnabled() As Boolean
            Get
                Return CType(Me("IOCommandSentEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandSentEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandReceivedEnabled() As Boolean
            Get
                Return CType(Me("IOCommandReceivedEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandReceivedEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IOCommandInformationEnabled() As Boolean
            Get
                Return CType(Me("IOCommandInformationEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IOCommandInformationEnabled") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ECM_Toolbox.My.MySettings
            Get
                Return Global.ECM_Toolbox.My.MySettings.Default
            End Get
        End Property

    End Module
End Namespace
