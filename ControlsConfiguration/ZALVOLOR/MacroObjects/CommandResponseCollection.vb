' Typed list of CommandResponse objects built on CollectionBase, used as a command's response
' list; unlike CommandCollection it raises no change event.
Option Strict Off
Option Explicit On 

Imports System.Collections
Namespace Global.ZALVOLOR.MacroObjects
<Serializable()> Public Class CommandResponseCollection
    Inherits CollectionBase

    Public Function Add(ByVal oCommandResponse As CommandResponse) As Integer
        Return (Me.InnerList.Add(oCommandResponse))
    End Function

    Public Sub Remove(ByVal oCommandResponse As CommandResponse)
        InnerList.Remove(oCommandResponse)
    End Sub

    ''' <summary>
    ''' Each item is written as a CommandResponse XML element; an index outside the list throws from
    ''' the inner list.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("CommandResponse")> Default Public Property Item(ByVal index As Integer) As CommandResponse
        Get
            Return CType(InnerList(index), CommandResponse)
        End Get
        Set(ByVal Value As CommandResponse)

            InnerList(index) = Value

        End Set
    End Property

End Class
End Namespace
