' Settings of the mail client stand-in (see SimpleMapi.vb).
Namespace My

    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ''' <summary>The outbox folder; empty means the Outbox folder among the user's toolbox files.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property OUTBOX_FOLDER() As String
            Get
                Return CType(Me("OUTBOX_FOLDER"), String)
            End Get
            Set(ByVal value As String)
                Me("OUTBOX_FOLDER") = value
            End Set
        End Property

    End Class

End Namespace
