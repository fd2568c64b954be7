' Stand-in for ComponentOne C1DataGrid for WPF (C1.WPF.DataGrid): holds its columns, one row per
' ItemsSource item, the selection and the grouping the callers ask for. It draws nothing (WPF does not
' run under Mono).

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.componentone.com/winfx/2006/xaml", "C1.WPF.DataGrid")>

Public Enum DataGridSortDirection
    None
    Ascending
    Descending
End Enum

Public Enum DataGridSelectionMode
    None
    SingleRow
    MultiRow
End Enum

Public Enum DataGridRowType
    Item
    Group
End Enum

Public Enum DataGridUnitType
    Auto
    Pixel
    Star
End Enum

Public Structure DataGridLength
    Public Sub New(value As Double, type As DataGridUnitType)
        Me.Value = value : Me.Type = type
    End Sub
    Public ReadOnly Property Value As Double
    Public ReadOnly Property Type As DataGridUnitType
End Structure

Public MustInherit Class DataGridColumn
    Public Property Name As String
    Public Property Header As Object
    Public Property DisplayIndex As Integer
End Class

Public MustInherit Class DataGridBoundColumn
    Inherits DataGridColumn
    Public Property Binding As BindingBase
End Class

Public Class DataGridTextColumn
    Inherits DataGridBoundColumn
End Class

Public Class DataGridImageColumn
    Inherits DataGridBoundColumn
End Class

Public Class DataGridTemplateColumn
    Inherits DataGridColumn
    Public Property CellTemplate As DataTemplate
End Class

Public Class DataGridColumnCollection
    Inherits ObservableCollection(Of DataGridColumn)

    Public Overloads ReadOnly Property Item(name As String) As DataGridColumn
        Get
            For Each c As DataGridColumn In Me
                If c.Name = name Then Return c
            Next
            Return Nothing
        End Get
    End Property
End Class

Public Class DataGridRow
    Inherits Control
    Public Property Type As DataGridRowType = DataGridRowType.Item
    Public Property DataItem As Object
    Public Property ParentGroup As DataGridGroupRow
    Public Shadows Property Height As New DataGridLength(25, DataGridUnitType.Pixel)
    Public Property IsSelected As Boolean
End Class

Public Class DataGridGroupRow
    Inherits DataGridRow
    Public Sub New()
        Type = DataGridRowType.Group
    End Sub
    Public Property GroupRowsVisibility As Visibility = Visibility.Visible
End Class

Public Class DataGridRowCollection
    Inherits ObservableCollection(Of DataGridRow)

    Public Sub CollapseAll()
        Collapse(Function(r) True)
    End Sub

    Public Sub Collapse(predicate As Predicate(Of DataGridGroupRow))
        SetGroups(predicate, Visibility.Collapsed)
    End Sub

    Public Sub Expand(predicate As Predicate(Of DataGridGroupRow))
        SetGroups(predicate, Visibility.Visible)
    End Sub

    Private Sub SetGroups(predicate As Predicate(Of DataGridGroupRow), v As Visibility)
        For Each r As DataGridRow In Me
            Dim g As DataGridGroupRow = TryCast(r, DataGridGroupRow)
            If g IsNot Nothing AndAlso predicate(g) Then g.GroupRowsVisibility = v
        Next
    End Sub
End Class

Public Class DataGridSelection
    Public ReadOnly Property SelectedRows As New List(Of DataGridRow)
End Class

Public Class DataGridSelectionChangedEventArgs
    Inherits EventArgs
End Class

Public Class C1DataGrid
    Inherits Control

    Private _itemsSource As IEnumerable
    Private ReadOnly _groupColumns As New List(Of DataGridColumn)

    Public ReadOnly Property Columns As New DataGridColumnCollection
    Public ReadOnly Property Rows As New DataGridRowCollection
    Public ReadOnly Property Selection As New DataGridSelection
    Public Property SelectionMode As DataGridSelectionMode = DataGridSelectionMode.SingleRow
    Public Property AutoGenerateColumns As Boolean = True
    Public Property IsReadOnly As Boolean
    Public Property SelectedBackground As Brush
    Public Property MouseOverBrush As Brush

    Public Event SelectionChanged As EventHandler(Of DataGridSelectionChangedEventArgs)

    ''' <summary>One item row per item, under a group row for each grouping value (GroupBy), as the grid shows them.</summary>
    Public Property ItemsSource As IEnumerable
        Get
            Return _itemsSource
        End Get
        Set(value As IEnumerable)
            _itemsSource = value
            BuildRows()
        End Set
    End Property

    Public ReadOnly Property SelectedItems As IList
        Get
            Dim items As New ArrayList
            For Each r As DataGridRow In Selection.SelectedRows
                items.Add(r.DataItem)
            Next
            Return items
        End Get
    End Property

    Public ReadOnly Property SelectedItem As Object
        Get
            Return If(Selection.SelectedRows.Count > 0, Selection.SelectedRows(0).DataItem, Nothing)
        End Get
    End Property

    Public Sub GroupBy(column As DataGridColumn, direction As DataGridSortDirection, group As Boolean)
        ' The direction argument is ignored, so groups appear in the order their first item comes,
        ' where the C1DataGrid sorts them. A call with group set to False removes no column
        ' already grouped.
        If group AndAlso Not _groupColumns.Contains(column) Then _groupColumns.Add(column)
        BuildRows()
    End Sub

    Private Sub BuildRows()
        Rows.Clear()
        Selection.SelectedRows.Clear()
        If _itemsSource Is Nothing Then Return
        Dim groups As New Dictionary(Of String, DataGridGroupRow)
        For Each item As Object In _itemsSource
            Dim parent As DataGridGroupRow = Nothing
            Dim key As String = ""
            For Each c As DataGridBoundColumn In _groupColumns
                Dim value As Object = ComponentModel.TypeDescriptor.GetProperties(item)(CType(c.Binding, Binding).Path.Path).GetValue(item)
                key &= "|" & CStr(value)
                If Not groups.ContainsKey(key) Then
                    groups(key) = New DataGridGroupRow With {.DataItem = value, .ParentGroup = parent}
                    Rows.Add(groups(key))
                End If
                parent = groups(key)
            Next
            Rows.Add(New DataGridRow With {.DataItem = item, .ParentGroup = parent})
        Next
        RaiseEvent SelectionChanged(Me, New DataGridSelectionChangedEventArgs)
    End Sub
End Class
