' Holds named groups, each owning an ordered list of items that may only be Command or
' GroupMacroName objects. Groups track edits and can be deep-copied. Changing a group's Name or
' Notes stamps LastEdited and EditedBy. GroupCollection refuses to add a group whose name is
' already present, and its copy constructor fills the new collection with serialized deep copies
' of each group. Every class is marked Serializable for BinaryFormatter cloning, and the
' collections carry XML attributes for XmlSerializer.
#Region "Imports"
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
#End Region

Namespace Global.ZALVOLOR.MacroObjects
#Region "Group"
    <Serializable()> _
    Public Class Group
        Implements ICloneable

#Region "Private Instance Variables"
        Private _name As String
        Private _notes As String
        Private _lastEdited As Date
        Private _editedBy As String
        Private myItems As New GroupItemsCollection
#End Region

        Public Sub New()
            ' A new group counts as edited now. EditedBy stays Nothing until Name or Notes
            ' changes.
            _lastEdited = Now
        End Sub

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                ' Only a real change stamps the edit fields; assigning the same value leaves them
                ' untouched. VB's = treats Nothing and empty text as equal, so setting "" on an
                ' unnamed group does not stamp them.
                If Not _name = Value Then
                    LastEdited = Now
                    EditedBy = Environment.UserName
                End If
                _name = Value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(ByVal Value As String)
                If Not _notes = Value Then
                    LastEdited = Now
                    EditedBy = Environment.UserName
                End If
                _notes = Value
            End Set
        End Property

        Public Property LastEdited() As Date
            Get
                Return _lastEdited
            End Get
            Set(ByVal Value As Date)
                _lastEdited = Value
            End Set
        End Property

        Public Property EditedBy() As String
            Get
                Return _editedBy
            End Get
            Set(ByVal Value As String)
                _editedBy = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the live collection, not a copy, so items added through it change this group.
        ''' </summary>
        Public Property Items() As GroupItemsCollection
            Get
                Return Me.myItems
            End Get
            Set(ByVal Value As GroupItemsCollection)
                Me.myItems = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function

#Region "ICloneable Implementation"
        ''' <summary>
        ''' Deep copy by BinaryFormatter round trip. The group and everything it references, items
        ''' included, is copied, and Serialize throws if any referenced type is not marked
        ''' Serializable.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim _stream As New MemoryStream
            Dim formatter As New BinaryFormatter()

            formatter.Serialize(_stream, Me)
            ' Rewinds to the start so that Deserialize reads what was just written.
            _stream.Seek(0, SeekOrigin.Begin)
            Dim grp As Group = CType(formatter.Deserialize(_stream), Group)
            _stream.Close()
            Return grp
        End Function
#End Region

    End Class
#End Region

#Region "Group Collection"
    <Serializable()> _
    Public Class GroupCollection
        Inherits CollectionBase

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each group is cloned, so the new collection shares no group objects with the source. Add
        ''' still checks names, so a source holding two groups with the same name throws here.
        ''' </summary>
        Public Sub New(ByVal groups As GroupCollection)
            For Each grp As Group In groups
                Me.Add(CType(grp.Clone, Group))
            Next
        End Sub

        ''' <summary>
        ''' Names are compared with VB's = operator. The first group with an equal name blocks the
        ''' add with an ApplicationException.
        ''' </summary>
        Public Function Add(ByVal oGroup As Group) As Integer
            If Me.NameExists(oGroup.Name) Then
                Throw New ApplicationException("Group Name already exists in collection.")
            End If
            Return Me.InnerList.Add(oGroup)
        End Function

        Public Function NameExists(ByVal name As String) As Boolean
            ' Returns False when nothing matches, including on an empty collection.
            For Each item As Group In MyBase.List
                If item.Name = name Then
                    Return True
                End If
            Next
        End Function

        Public Sub Remove(ByVal oGroup As Group)
            Me.InnerList.Remove(oGroup)
        End Sub

        <XmlElement("Group")> _
        Default Public Property Item(ByVal index As Integer) As Group
            Get
                Return CType(Me.InnerList.Item(index), Group)
            End Get
            Set(ByVal Value As Group)
                ' Replaces the entry directly, without the duplicate-name check that Add performs.
                Me.InnerList.Item(index) = Value
            End Set
        End Property

    End Class
#End Region

#Region "Group Items Collection"
    ''' <summary>
    ''' XmlInclude lets XmlSerializer write and read the Object-typed items as GroupMacroName or
    ''' Command.
    ''' </summary>
    <Serializable()> _
    <XmlInclude(GetType(GroupMacroName))> _
    <XmlInclude(GetType(Command))> _
    Public Class GroupItemsCollection
        Inherits CollectionBase

        Public Sub New()
            MyBase.New()
        End Sub

        Public Function Add(ByVal Obj As Object) As Integer
            ' Only these two types are accepted; anything else, including Nothing, throws.
            If TypeOf Obj Is Command Or TypeOf Obj Is GroupMacroName Then
                Return Me.InnerList.Add(Obj)
            Else
                Throw New Exception("Attempt to add an invalid object type to GroupItemsCollection.")
            End If
        End Function

        Public Sub Remove(ByVal Obj As Object)
            ' Objects of any other type are ignored without an error.
            If TypeOf Obj Is Command Or TypeOf Obj Is GroupMacroName Then
                Me.InnerList.Remove(Obj)
            End If
        End Sub

        <XmlElement("MacroNameOrCommand")> _
        Default Public Property Item(ByVal index As Integer) As Object
            Get
                ' Add and the setter only store these two types; any other stored object gives
                ' Nothing.
                If TypeOf Me.InnerList.Item(index) Is GroupMacroName Then
                    Return CType(Me.InnerList.Item(index), GroupMacroName)
                ElseIf TypeOf Me.InnerList.Item(index) Is Command Then
                    Return CType(Me.InnerList.Item(index), Command)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As Object)
                If TypeOf Value Is GroupMacroName Or TypeOf Value Is Command Then
                    Me.InnerList.Item(index) = Value
                Else
                    Throw New Exception("Invalid object type added to GroupItemsCollection.")
                End If
            End Set
        End Property

    End Class
#End Region
#Region "Group MacroName"
    <Serializable()> _
    Public Class GroupMacroName
        Implements ICloneable

#Region "Private Members"
        Private _name As String
#End Region

#Region "Public Interface"
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function

#End Region

#Region "ICloneable Implementation"
        ''' <summary>
        ''' Uses the same BinaryFormatter round trip as Group.Clone, giving a copy independent of
        ''' the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim _stream As New MemoryStream
            Dim formatter As New BinaryFormatter()

            formatter.Serialize(_stream, Me)
            _stream.Seek(0, SeekOrigin.Begin)
            Dim grprefname As GroupMacroName = CType(formatter.Deserialize(_stream), GroupMacroName)
            _stream.Close()
            Return grprefname
        End Function
#End Region

    End Class
#End Region
End Namespace
