' Holds standard help entries, each pairing a help identifier with its text, in a typed list that
' XML serialization can write and read. Copying the list also copies each entry, so changing a
' copy leaves the source untouched.
Option Strict On
Option Explicit On 

Imports System.Xml.Serialization

Namespace ZALVOLOR.Airflow
    Public Class HelpStandard
        Implements ICloneable


        Private _helpID As String
        Private _helpText As String

        ''' <summary>
        ''' MemberwiseClone copies both string fields, and strings are immutable, so the copy acts
        ''' as an independent entry.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
            Return CType(MemberwiseClone(), HelpStandard)
        End Function

        Public Property HelpID() As String
            Get
                Return _helpID
            End Get
            Set(ByVal Value As String)
                _helpID = Value
            End Set
        End Property

        Public Property HelpText() As String
            Get
                Return _helpText
            End Get
            Set(ByVal Value As String)
                _helpText = Value
            End Set
        End Property
    End Class

    <Serializable()> _
    Public Class HelpStandardCollection
        Inherits CollectionBase
        Implements ICloneable

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Fills the new list with a clone of each source entry, keeping their order; an empty
        ''' source gives an empty list.
        ''' </summary>
        Public Sub New(ByVal HelpCustomItems As HelpStandardCollection)
            For Each HelpItem As HelpStandard In HelpCustomItems
                Add(CType(HelpItem.Clone, HelpStandard))
            Next HelpItem
        End Sub

        Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
            Return New HelpStandardCollection(Me)
        End Function

        ''' <summary>
        ''' Returns the zero-based position the entry was stored at, for example 0 for the first
        ''' Add.
        ''' </summary>
        Public Function Add(ByVal oHelp As HelpStandard) As Integer
            Return InnerList.Add(oHelp)
        End Function

        ''' <summary>
        ''' Matches by reference, because HelpStandard does not override Equals; removing an entry
        ''' that is not in the list does nothing.
        ''' </summary>
        Public Sub Remove(ByVal oHelp As HelpStandard)
            InnerList.Remove(oHelp)
        End Sub

        ''' <summary>
        ''' XmlSerializer uses this Integer indexer and Add to write out the list and rebuild it.
        ''' </summary>
        <XmlElement("HelpStandard")> _
        Default Public Overloads Property Item(ByVal index As Integer) As HelpStandard
            Get
                Return CType(InnerList.Item(index), HelpStandard)
            End Get
            Set(ByVal Value As HelpStandard)
            End Set
        End Property

    End Class
End Namespace
