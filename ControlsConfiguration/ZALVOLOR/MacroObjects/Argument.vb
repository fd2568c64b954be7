Imports System.Xml.Serialization

Namespace Global.ZALVOLOR.MacroObjects
''' <summary>
''' A named argument of a command. Value holds the number sent; for an enumerated argument the
''' ArgumentEnums give the names shown for those numbers. In Receive mode Formula computes Value.
''' </summary>
<Serializable()> Public Class Argument

    ''' <summary>
    ''' Stored in CommandType. XmlSerializer writes enum members by name, so renaming a member stops
    ''' saved files that use the old name from loading.
    ''' </summary>
    Public Enum ArgumentTranslations
        Value
        UserValue
        Enumeration
    End Enum

    Private _name As String
    Private _value As String
    Private _formula As String
    Private _commandType As ArgumentTranslations
    ''' <summary>
    ''' Starts as an empty collection, so a new Argument can read ArgumentEnums without a Nothing
    ''' check. Only the setter can replace it.
    ''' </summary>
    Private _argumentEnums As New ArgumentEnumCollection

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal Value As String)
            _value = Value
        End Set
    End Property

    ''' <summary>Help shown for the argument in the macro editor's argument grid.</summary>
    Public Property HelpText As String

    Public Property Formula() As String
        Get
            Return _formula
        End Get
        Set(ByVal Value As String)
            _formula = Value
        End Set
    End Property

    ''' <summary>
    ''' If never set, this is Value, the first member of the enum (0).
    ''' </summary>
    Public Property CommandType() As ArgumentTranslations
        Get
            Return _commandType
        End Get
        Set(ByVal Value As ArgumentTranslations)
            _commandType = Value
        End Set
    End Property

    Public Property ArgumentEnums() As ArgumentEnumCollection
        Get
            Return _argumentEnums
        End Get
        Set(ByVal Value As ArgumentEnumCollection)
            _argumentEnums = Value
        End Set
    End Property

    ''' <summary>
    ''' The value as the frame carries it: a number in hex, as Command.UnfriendlyString shows bytes.
    ''' </summary>
    Public Function GetUnfriendlyValue() As String
        ' For example, "255" becomes "FF" and "10" becomes "A", with no leading zero or padding.
        ' "2.5" rounds to 2 because CLng uses banker's rounding. "-1" becomes sixteen F's because
        ' Hex of a Long shows two's complement. Text that isn't numeric, such as an argument name,
        ' passes through unchanged.
        If IsNumeric(_value) Then Return Hex(CLng(_value))
        Return _value
    End Function

    Public Overrides Function ToString() As String
        ' Lists and grids that display the object show its Name.
        Return _name
    End Function
End Class

''' <summary>
''' A typed wrapper over CollectionBase. XmlSerializer needs its public Add and its Integer indexer
''' to read and write the items.
''' </summary>
<Serializable()> Public Class ArgumentCollection
    Inherits CollectionBase

    Public Function Add(ByVal oArgument As Argument) As Integer
        ' Returns the new item's zero-based index. Going through InnerList skips CollectionBase's
        ' OnInsert and OnValidate hooks.
        Return InnerList.Add(oArgument)
    End Function

    <XmlElement("Argument")> Default Public Property Item(ByVal index As Integer) As Argument
        Get
            ' An index outside 0 to Count-1 throws ArgumentOutOfRangeException.
            Return CType(InnerList(index), Argument)
        End Get
        Set(ByVal Value As Argument)
            InnerList(index) = Value
        End Set
    End Property
End Class

''' <summary>One named value of an enumerated argument.</summary>
<Serializable()> Public Class ArgumentEnum

    Private _name As String
    Private _value As String

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal Value As String)
            _value = Value
        End Set
    End Property
End Class

''' <summary>
''' Follows the same pattern as ArgumentCollection, holding the named values of an enumerated
''' argument.
''' </summary>
<Serializable()> Public Class ArgumentEnumCollection
    Inherits CollectionBase

    Public Function Add(ByVal oArgumentEnum As ArgumentEnum) As Integer
        Return InnerList.Add(oArgumentEnum)
    End Function

    <XmlElement("ArgumentEnum")> Default Public Property Item(ByVal index As Integer) As ArgumentEnum
        Get
            Return CType(InnerList(index), ArgumentEnum)
        End Get
        Set(ByVal Value As ArgumentEnum)
            InnerList(index) = Value
        End Set
    End Property
End Class
End Namespace
