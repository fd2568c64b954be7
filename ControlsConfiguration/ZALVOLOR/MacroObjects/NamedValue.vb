' Holds one named Double value; names are trimmed when assigned, so " Gain " is stored as "Gain".
Namespace Global.ZALVOLOR.MacroObjects
Public Class NamedValue
    Private _name As String
    Private _value As Double
    Sub New()
    End Sub
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing throws NullReferenceException, because Trim is called on the
            ' value.
            _name = Value.Trim
        End Set
    End Property
    Public Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal Value As Double)
            _value = Value
        End Set
    End Property
End Class
End Namespace
