' Named response entry of a command; ToString returns the name so lists display it directly.
Namespace Global.ZALVOLOR.MacroObjects
<Serializable()>
Public Class CommandResponse

    Private _name As String

    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal Value As String)
            Me._name = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
End Namespace
