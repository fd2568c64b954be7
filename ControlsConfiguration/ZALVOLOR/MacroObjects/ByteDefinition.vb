Imports System.Xml.Serialization

Namespace Global.ZALVOLOR.MacroObjects
''' <summary>
''' One byte of a command frame: where it stands and how Command.CmdToByteArray fills it.
''' </summary>
<Serializable()> Public Class ByteDefinition

    ''' <summary>
    ''' The short names (CLV1 …) are the ones the protocol editor writes; the long names are the
    ''' same values under the names Command uses, left out of the XML.
    ''' </summary>
    Public Enum ByteTypes
        Constant
        Argument
        Formula
        Ignore
        ReceiveValue
        CLV1
        CHV1
        CLFletcher
        CHFletcher
        <XmlIgnore()> CheckSumV1Low = CLV1
        <XmlIgnore()> CheckSumV1High = CHV1
        <XmlIgnore()> CheckSumFletcherLow = CLFletcher
        <XmlIgnore()> CheckSumFletcherHigh = CHFletcher
    End Enum

    Private _byteName As String
    Private _byteType As ByteTypes
    Private _position As Integer
    Private _value As String

    Public Property ByteName() As String
        Get
            Return _byteName
        End Get
        Set(ByVal Value As String)
            _byteName = Value
        End Set
    End Property

    Public Property ByteType() As ByteTypes
        Get
            Return _byteType
        End Get
        Set(ByVal Value As ByteTypes)
            _byteType = Value
        End Set
    End Property

    Public Property Position() As Integer
        Get
            Return _position
        End Get
        Set(ByVal Value As Integer)
            _position = Value
        End Set
    End Property

    ''' <summary>
    ''' A constant, an argument name or a formula, by ByteType.
    ''' </summary>
    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal Value As String)
            _value = Value
        End Set
    End Property
End Class

<Serializable()> Public Class ByteDefinitionCollection
    Inherits CollectionBase

    Public Function Add(ByVal oByteDefinition As ByteDefinition) As Integer
        Return InnerList.Add(oByteDefinition)
    End Function

    <XmlElement("ByteDefinition")> Default Public Property Item(ByVal index As Integer) As ByteDefinition
        Get
            Return CType(InnerList(index), ByteDefinition)
        End Get
        Set(ByVal Value As ByteDefinition)
            InnerList(index) = Value
        End Set
    End Property
End Class
End Namespace
