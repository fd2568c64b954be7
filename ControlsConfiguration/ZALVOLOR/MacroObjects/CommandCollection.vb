' Typed list of Command objects built on CollectionBase and serialized as Command elements; Remove
' and the indexer setter raise DataChanged, but Add does not.
Option Strict Off
Option Explicit On 

Imports System.Collections
Namespace Global.ZALVOLOR.MacroObjects
<Serializable()> Public Class CommandCollection
    Inherits CollectionBase

    Public Event DataChanged()

    Public Function Add(ByVal oCommand As Command) As Integer
        Return (Me.InnerList.Add(oCommand))
    End Function

    Public Sub Remove(ByVal oCommand As Command)
        ' Raised before the removal, so handlers still see the item in the list.
        RaiseEvent DataChanged()
        InnerList.Remove(oCommand)
    End Sub

    <System.Xml.Serialization.XmlElement("Command")> _
    Default Public Property Item(ByVal index As Integer) As Command
        Get
            Return CType(InnerList(index), Command)
        End Get
        Set(ByVal Value As Command)

            RaiseEvent DataChanged()
            InnerList(index) = Value

        End Set
    End Property

End Class
End Namespace
