' Stand-in for ComponentOne C1FlexGrid for WPF (C1.WPF.FlexGrid): holds rows, columns and cell values
' (unbound by (row, col), or bound to ItemsSource items by property name), the selection, the cell
' factory and the edit events. It draws no cells (WPF does not run under Mono).

Imports System.ComponentModel

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.componentone.com/winfx/2006/xaml", "C1.WPF.FlexGrid")>

Public Enum AllowMerging
    None
    Cells
    All
End Enum

Public Enum CellType
    None
    Cell
    ColumnHeader
    RowHeader
    TopLeft
End Enum

Public Class CellRange
    Public Sub New(row As Integer, column As Integer)
        Me.Row = row : Me.Column = column : Row2 = row : Column2 = column
    End Sub
    Public Property Row As Integer
    Public Property Column As Integer
    Public Property Row2 As Integer
    Public Property Column2 As Integer
    Public ReadOnly Property TopRow As Integer
        Get
            Return Math.Min(Row, Row2)
        End Get
    End Property
    Public ReadOnly Property BottomRow As Integer
        Get
            Return Math.Max(Row, Row2)
        End Get
    End Property
    Public ReadOnly Property LeftColumn As Integer
        Get
            Return Math.Min(Column, Column2)
        End Get
    End Property
    Public ReadOnly Property RightColumn As Integer
        Get
            Return Math.Max(Column, Column2)
        End Get
    End Property
End Class

Public Class CellRangeEventArgs
    Inherits EventArgs
    Public Sub New(range As CellRange)
        Me.CellRange = range
    End Sub
    Public ReadOnly Property CellRange As CellRange
    Public ReadOnly Property Row As Integer
        Get
            Return CellRange.Row
        End Get
    End Property
    Public ReadOnly Property Column As Integer
        Get
            Return CellRange.Column
        End Get
    End Property
End Class

Public Class CellEditEventArgs
    Inherits CellRangeEventArgs
    Public Sub New(range As CellRange, editor As FrameworkElement)
        MyBase.New(range)
        Me.Editor = editor
    End Sub
    Public Property Cancel As Boolean
    Public ReadOnly Property Editor As FrameworkElement
End Class

Public Class Row
    Public Property Height As Double = 22
    Public Property DataItem As Object
End Class

Public Class Column
    Public Property Header As Object
    Public Property ColumnName As String
    Public Property Width As GridLength = GridLength.Auto
    Public Property Visible As Boolean = True
    Public Property DataType As Type
    Public Property Background As Brush
    Public Property IsReadOnly As Boolean
End Class

Public Class RowCollection
    Inherits ObservableCollection(Of Row)
End Class

Public Class ColumnCollection
    Inherits ObservableCollection(Of Column)

    Public Overloads ReadOnly Property Item(name As String) As Column
        Get
            For Each c As Column In Me
                If c.ColumnName = name Then Return c
            Next
            Return Nothing
        End Get
    End Property
End Class

''' <summary>The combo box the grid puts in a cell while it is edited.</summary>
Public Class C1FlexComboBox
    Inherits TextBox
End Class

Public Class CellFactory
    ''' <summary>Makes the element shown in one cell: a Border holding the cell's text.</summary>
    Public Overridable Function CreateCell(grid As C1FlexGrid, cellType As CellType, range As CellRange) As FrameworkElement
        Dim bdr As New Border
        Dim v As Object = grid(range.Row, range.Column)
        bdr.Child = New TextBlock With {.Text = If(v Is Nothing, "", v.ToString)}
        Return bdr
    End Function
End Class

Public Class C1FlexGrid
    Inherits Control

    Private ReadOnly _values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
    Private _itemsSource As IEnumerable

    Public ReadOnly Property Rows As New RowCollection
    Public ReadOnly Property Columns As New ColumnCollection
    Public Property Selection As New CellRange(-1, -1)
    Public Property CellFactory As New CellFactory
    Public Property IsReadOnly As Boolean
    Public Property AutoGenerateColumns As Boolean = True
    Public Property AllowMerging As AllowMerging
    Public Property AllowSorting As Boolean = True
    Public Property AlternatingRowBackground As Brush

    Public Event BeginningEdit As EventHandler(Of CellEditEventArgs)
    Public Event CellEditEnding As EventHandler(Of CellEditEventArgs)
    Public Event CellEditEnded As EventHandler(Of CellEditEventArgs)
    Public Event SelectionChanged As EventHandler(Of CellRangeEventArgs)

    ''' <summary>Binds the grid: one row per item, and (with AutoGenerateColumns) one column per public property.</summary>
    Public Property ItemsSource As IEnumerable
        Get
            Return _itemsSource
        End Get
        Set(value As IEnumerable)
            _itemsSource = value
            Rows.Clear()
            If value Is Nothing Then Return
            For Each item As Object In value
                If AutoGenerateColumns AndAlso Rows.Count = 0 Then
                    Columns.Clear()
                    For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(item)
                        Columns.Add(New Column With {.ColumnName = p.Name, .Header = p.Name, .DataType = p.PropertyType})
                    Next
                End If
                Rows.Add(New Row With {.DataItem = item})
            Next
        End Set
    End Property

    Default Public Property Item(row As Integer, col As Integer) As Object
        Get
            Dim di As Object = Rows(row).DataItem
            If di IsNot Nothing AndAlso Columns(col).ColumnName IsNot Nothing Then
                Return TypeDescriptor.GetProperties(di)(Columns(col).ColumnName).GetValue(di)
            End If
            Dim v As Object = Nothing
            _values.TryGetValue(Tuple.Create(row, col), v)
            Return v
        End Get
        Set(value As Object)
            Dim di As Object = Rows(row).DataItem
            If di IsNot Nothing AndAlso Columns(col).ColumnName IsNot Nothing Then
                TypeDescriptor.GetProperties(di)(Columns(col).ColumnName).SetValue(di, value)
            Else
                _values(Tuple.Create(row, col)) = value
            End If
        End Set
    End Property

    Public ReadOnly Property Cells(row As Integer, col As Integer) As Object
        Get
            Return Item(row, col)
        End Get
    End Property

    Public Sub [Select](row As Integer, col As Integer)
        Selection = New CellRange(row, col)
        RaiseEvent SelectionChanged(Me, New CellRangeEventArgs(Selection))
    End Sub

    ''' <summary>
    ''' Empty here, so column widths stay as set, where the C1FlexGrid sizes the given columns to
    ''' fit their content.
    ''' </summary>
    Public Sub AutoSizeColumns(firstCol As Integer, lastCol As Integer, extraSpace As Double, allowShrink As Boolean)
    End Sub

    Public Sub Invalidate()
        InvalidateVisual()
    End Sub
End Class
