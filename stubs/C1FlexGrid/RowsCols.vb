' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): Row, Column, their collections and CellRange.

Friend Class RowColInfo
    Public Style As CellStyle
    Public AllowEditing As Boolean = True
    Public ComboList As String = ""
End Class

Public Class Row
    Private ReadOnly _grid As C1FlexGrid
    Friend ReadOnly R As DataGridViewRow

    Friend Sub New(ByVal grid As C1FlexGrid, ByVal r As DataGridViewRow)
        _grid = grid
        Me.R = r
    End Sub

    Private ReadOnly Property Info As RowColInfo
        Get
            If R.Tag Is Nothing Then R.Tag = New RowColInfo
            Return CType(R.Tag, RowColInfo)
        End Get
    End Property

    Public ReadOnly Property Index As Integer
        Get
            Return R.Index
        End Get
    End Property

    Default Public Property Item(ByVal col As Integer) As Object
        Get
            Return _grid(R.Index, col)
        End Get
        Set(ByVal value As Object)
            _grid(R.Index, col) = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return R.Visible
        End Get
        Set(ByVal value As Boolean)
            If R.Visible <> value Then R.Visible = value
        End Set
    End Property

    Public Property AllowEditing As Boolean
        Get
            Return Info.AllowEditing
        End Get
        Set(ByVal value As Boolean)
            Info.AllowEditing = value
        End Set
    End Property

    Public Property Style As CellStyle
        Get
            Return Info.Style
        End Get
        Set(ByVal value As CellStyle)
            Info.Style = value
            R.DefaultCellStyle = If(value Is Nothing, Nothing, value.Dgv)
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return R.Selected
        End Get
        Set(ByVal value As Boolean)
            R.Selected = value
        End Set
    End Property

    ' The caption stands in the first (fixed) column.
    Public Property Caption As String
        Get
            Return CStr(_grid(R.Index, 0))
        End Get
        Set(ByVal value As String)
            _grid(R.Index, 0) = value
        End Set
    End Property

    Public Property Height As Integer
        Get
            Return R.Height
        End Get
        Set(ByVal value As Integer)
            R.Height = value
        End Set
    End Property

    Public ReadOnly Property HeightDisplay As Integer
        Get
            Return R.Height
        End Get
    End Property
End Class

Public Class Column
    Private ReadOnly _grid As C1FlexGrid
    Friend ReadOnly C As DataGridViewColumn

    Friend Sub New(ByVal grid As C1FlexGrid, ByVal c As DataGridViewColumn)
        _grid = grid
        Me.C = c
    End Sub

    Friend ReadOnly Property Info As RowColInfo
        Get
            If C.Tag Is Nothing Then C.Tag = New RowColInfo
            Return CType(C.Tag, RowColInfo)
        End Get
    End Property

    Public ReadOnly Property Index As Integer
        Get
            Return C.Index
        End Get
    End Property

    Public Property Name As String
        Get
            Return C.Name
        End Get
        Set(ByVal value As String)
            C.Name = value
        End Set
    End Property

    ' The caption stands in the first (fixed) row.
    Public Property Caption As String
        Get
            Return CStr(_grid(0, C.Index))
        End Get
        Set(ByVal value As String)
            _grid(0, C.Index) = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return C.Visible
        End Get
        Set(ByVal value As Boolean)
            If C.Visible <> value Then C.Visible = value
        End Set
    End Property

    Public Property Width As Integer
        Get
            Return C.Width
        End Get
        Set(ByVal value As Integer)
            C.Width = Math.Max(value, 2)
        End Set
    End Property

    Public Property AllowEditing As Boolean
        Get
            Return Info.AllowEditing
        End Get
        Set(ByVal value As Boolean)
            Info.AllowEditing = value
        End Set
    End Property

    Public Property ComboList As String
        Get
            Return Info.ComboList
        End Get
        Set(ByVal value As String)
            Info.ComboList = value
        End Set
    End Property

    Public Property Style As CellStyle
        Get
            Return Info.Style
        End Get
        Set(ByVal value As CellStyle)
            Info.Style = value
            C.DefaultCellStyle = If(value Is Nothing, Nothing, value.Dgv)
        End Set
    End Property
End Class

Public Class RowCollection
    Implements IEnumerable

    Private ReadOnly _grid As C1FlexGrid

    Friend Sub New(ByVal grid As C1FlexGrid)
        _grid = grid
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Row
        Get
            Return New Row(_grid, _grid.BaseRows(index))
        End Get
    End Property

    Public Property Count As Integer
        Get
            Return _grid.BaseRows.Count
        End Get
        Set(ByVal value As Integer)
            If value < _grid.BaseRows.Count Then
                RemoveRange(value, _grid.BaseRows.Count - value)
            ElseIf value > _grid.BaseRows.Count Then
                Add(value - _grid.BaseRows.Count)
            End If
        End Set
    End Property

    Friend ReadOnly Property Fixed As Integer
        Get
            ' Always 1 here and not settable from outside; in the C1FlexGrid the number of fixed
            ' rows can be set.
            Return 1
        End Get
    End Property

    Public Property DefaultSize As Integer
        Get
            Return _grid.RowTemplate.Height
        End Get
        Set(ByVal value As Integer)
            ' Every existing row is resized here, custom heights included; in the C1FlexGrid only
            ' rows left at their default size follow DefaultSize.
            _grid.RowTemplate.Height = value
            For Each r As DataGridViewRow In _grid.BaseRows
                r.Height = value
            Next
        End Set
    End Property

    ' Adds rows at the end and gives back the last one added.
    Public Function Add(Optional ByVal count As Integer = 1) As Row
        If _grid.ColumnCount = 0 Then _grid.ColumnCount = 1
        For i As Integer = 1 To count
            _grid.BaseRows.Add()
        Next
        _grid.ApplyFixed()
        Return Item(_grid.BaseRows.Count - 1)
    End Function

    Public Sub Remove(ByVal index As Integer)
        RemoveRange(index, 1)
    End Sub

    Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        _grid.LeaveRows(index)
        For i As Integer = index + count - 1 To index Step -1
            _grid.BaseRows.RemoveAt(i)
        Next
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim list As New List(Of Row)
        For i As Integer = 0 To _grid.BaseRows.Count - 1
            list.Add(Item(i))
        Next
        Return list.GetEnumerator()
    End Function
End Class

Public Class ColumnCollection
    Implements IEnumerable

    Private ReadOnly _grid As C1FlexGrid
    Private _fixed As Integer = 1
    Private _defaultSize As Integer = 75

    Friend Sub New(ByVal grid As C1FlexGrid)
        _grid = grid
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Column
        Get
            Return New Column(_grid, _grid.Columns(index))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As Column
        Get
            Return New Column(_grid, _grid.Columns(name))
        End Get
    End Property

    Public Property Count As Integer
        Get
            Return _grid.ColumnCount
        End Get
        Set(ByVal value As Integer)
            If value <= _grid.CurrentCellAddress.X Then _grid.LeaveRows(0)
            _grid.ColumnCount = value
            _grid.ApplyFixed()
        End Set
    End Property

    Friend Property Fixed As Integer
        Get
            Return _fixed
        End Get
        Set(ByVal value As Integer)
            _fixed = value
            _grid.ApplyFixed()
        End Set
    End Property

    Friend Property DefaultSize As Integer
        Get
            Return _defaultSize
        End Get
        Set(ByVal value As Integer)
            _defaultSize = value
            ' Every existing column is resized here, custom widths included; in the C1FlexGrid
            ' only columns left at their default width follow DefaultSize.
            For Each c As DataGridViewColumn In _grid.Columns
                c.Width = value
            Next
        End Set
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim list As New List(Of Column)
        For Each c As DataGridViewColumn In _grid.Columns
            list.Add(New Column(_grid, c))
        Next
        Return list.GetEnumerator()
    End Function
End Class

Public Class CellRange
    Private ReadOnly _grid As C1FlexGrid
    Public r1 As Integer
    Public c1 As Integer
    Public r2 As Integer
    Public c2 As Integer

    Friend Sub New(ByVal grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
        _grid = grid
        Me.r1 = r1
        Me.c1 = c1
        Me.r2 = r2
        Me.c2 = c2
    End Sub

    Public ReadOnly Property TopRow As Integer
        Get
            Return Math.Min(r1, r2)
        End Get
    End Property

    Friend ReadOnly Property BottomRow As Integer
        Get
            Return Math.Max(r1, r2)
        End Get
    End Property

    Public ReadOnly Property LeftCol As Integer
        Get
            Return Math.Min(c1, c2)
        End Get
    End Property

    Friend ReadOnly Property RightCol As Integer
        Get
            Return Math.Max(c1, c2)
        End Get
    End Property

    Public ReadOnly Property IsSingleCell As Boolean
        Get
            Return r1 = r2 AndAlso c1 = c2
        End Get
    End Property

    ' Reads the top-left cell; writing sets every cell of the range.
    Public Property Data As Object
        Get
            Return _grid(TopRow, LeftCol)
        End Get
        Set(ByVal value As Object)
            For r As Integer = TopRow To BottomRow
                For c As Integer = LeftCol To RightCol
                    _grid(r, c) = value
                Next
            Next
        End Set
    End Property

    ' The style set on the top-left cell itself (Nothing when none); writing sets it on every cell.
    Public Property Style As CellStyle
        Get
            Return TryCast(_grid.BaseRows(TopRow).Cells(LeftCol).Tag, CellStyle)
        End Get
        Set(ByVal value As CellStyle)
            For r As Integer = TopRow To BottomRow
                For c As Integer = LeftCol To RightCol
                    _grid.SetCellStyle(r, c, value)
                Next
            Next
        End Set
    End Property
End Class
