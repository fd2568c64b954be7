' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid.C1FlexGrid), built on the WinForms DataGridView.
' Row 0 and the first Cols.Fixed columns are ordinary cells drawn and kept as the fixed header;
' cells are read and written by (row, col); edits run BeforeEdit, ValidateEdit (Cancel vetoes), AfterEdit.

Public Class C1FlexGrid
    Inherits DataGridView

    Public Event BeforeEdit As RowColEventHandler
    Public Event ValidateEdit As ValidateEditEventHandler
    Public Event AfterEdit As RowColEventHandler
    Public Event CellChanged As RowColEventHandler
    Public Event ChangeEdit As EventHandler
    Public Event KeyDownEdit As KeyEditEventHandler
    Public Event BeforeRowColChange As RangeEventHandler
    Public Event AfterRowColChange As RangeEventHandler
    Public Event SelChange As EventHandler
    Public Event AfterSelChange As RangeEventHandler
    Public Event EnterCell As EventHandler
    Public Event LeaveCell As EventHandler
    Public Event AfterAddRow As RowColEventHandler
    Public Event AfterDeleteRow As RowColEventHandler
    Public Event AfterDragRow As DragRowColEventHandler

    Private ReadOnly _rows As RowCollection
    Private ReadOnly _cols As ColumnCollection
    Private ReadOnly _styles As CellStyleCollection
    Private _redraw As Boolean = True
    Private _selectionMode As SelectionModeEnum
    Private _allowResizing As AllowResizingEnum = AllowResizingEnum.Columns
    Private _columnInfo As String = ""
    Private _styleInfo As String = ""
    Private _lastRange As CellRange
    Private _hooked As Control
    Private _combo As ComboBox
    Private _comboRow, _comboCol As Integer
    Private _dragRow As Integer = -1
    Private _dataSource As Object
    Private _boundList As IList
    Private _boundProps As PropertyDescriptorCollection
    Private _binding As Boolean

    Public Sub New()
        MyBase.New()
        _rows = New RowCollection(Me)
        _cols = New ColumnCollection(Me)
        _styles = New CellStyleCollection(MyBase.DefaultCellStyle)
        ColumnHeadersVisible = False
        RowHeadersVisible = False
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        MultiSelect = True
        EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        MyBase.RowTemplate.Height = 17
        _cols.Count = 10
        _rows.Count = 50
    End Sub

    Friend ReadOnly Property BaseRows As DataGridViewRowCollection
        Get
            Return MyBase.Rows
        End Get
    End Property

    ' ---- cells, rows, columns, styles ----

    Default Public Shadows Property Item(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            Return MyBase.Rows(row).Cells(col).Value
        End Get
        Set(ByVal value As Object)
            MyBase.Rows(row).Cells(col).Value = value
        End Set
    End Property

    Default Public Shadows Property Item(ByVal row As Integer, ByVal colName As String) As Object
        Get
            Return Item(row, Columns(colName).Index)
        End Get
        Set(ByVal value As Object)
            Item(row, Columns(colName).Index) = value
        End Set
    End Property

    Public Shadows ReadOnly Property Rows As RowCollection
        Get
            Return _rows
        End Get
    End Property

    Public ReadOnly Property Cols As ColumnCollection
        Get
            Return _cols
        End Get
    End Property

    Public ReadOnly Property Styles As CellStyleCollection
        Get
            Return _styles
        End Get
    End Property

    Public Function GetCellRange(ByVal row As Integer, ByVal col As Integer) As CellRange
        Return New CellRange(Me, row, col, row, col)
    End Function

    Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
        Return New CellRange(Me, r1, c1, r2, c2)
    End Function

    Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
        Dim cell As DataGridViewCell = MyBase.Rows(row).Cells(col)
        cell.Tag = style
        cell.Style = If(style Is Nothing, Nothing, style.Dgv)
    End Sub

    Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal styleName As String)
        SetCellStyle(row, col, _styles(styleName))
    End Sub

    ' Adds a row holding the tab-separated items, from column 0 on.
    Public Sub AddItem(ByVal items As String)
        Fill(_rows.Add().Index, items)
    End Sub

    ' Inserts the row at the index.
    Public Sub AddItem(ByVal items As String, ByVal index As Integer)
        BaseRows.Insert(index, 1)
        ApplyFixed()
        Fill(index, items)
    End Sub

    Private Sub Fill(ByVal r As Integer, ByVal items As String)
        Dim parts() As String = items.Split(ControlChars.Tab)
        For c As Integer = 0 To Math.Min(parts.Length, ColumnCount) - 1
            Item(r, c) = parts(c)
        Next
    End Sub

    Public Sub RemoveItem(ByVal index As Integer)
        _rows.Remove(index)
    End Sub

    Public Sub AutoSizeCols()
        AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

    Public Sub AutoSizeRow(ByVal row As Integer)
        AutoResizeRow(row, DataGridViewAutoSizeRowMode.AllCells)
    End Sub

    ' Draws row 0 and the fixed columns as headers and keeps them in view.
    Friend Sub ApplyFixed()
        For Each c As DataGridViewColumn In Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
            Dim isFixed As Boolean = c.Index < _cols.Fixed
            If c.Frozen <> isFixed AndAlso (isFixed OrElse c.Index >= _cols.Fixed) Then c.Frozen = isFixed
            If isFixed AndAlso c.Tag Is Nothing Then c.DefaultCellStyle = _styles.Fixed.Dgv
        Next
        ' Only row 0 is frozen and given the fixed style, whatever Rows.Fixed holds. C1FlexGrid
        ' draws every row with an index below Rows.Fixed as fixed.
        If MyBase.Rows.Count > 0 AndAlso MyBase.Rows(0).Tag Is Nothing Then
            MyBase.Rows(0).Frozen = True
            MyBase.Rows(0).DefaultCellStyle = _styles.Fixed.Dgv
        End If
    End Sub

    Private Function CanEdit(ByVal row As Integer, ByVal col As Integer) As Boolean
        Return AllowEditing AndAlso row >= _rows.Fixed AndAlso col >= _cols.Fixed AndAlso
            _rows(row).AllowEditing AndAlso _cols(col).AllowEditing
    End Function

    Private Function ComboListOf(ByVal row As Integer, ByVal col As Integer) As String
        For Each s As CellStyle In {TryCast(MyBase.Rows(row).Cells(col).Tag, CellStyle), _rows(row).Style, _cols(col).Style}
            If s IsNot Nothing AndAlso s.ComboList <> "" Then Return s.ComboList
        Next
        Return _cols(col).ComboList
    End Function

    ' ---- current cell and selection ----

    Public Property Row As Integer
        Get
            Return CurrentCellAddress.Y
        End Get
        Set(ByVal value As Integer)
            MoveTo(value, Col)
        End Set
    End Property

    Public Property Col As Integer
        Get
            Return CurrentCellAddress.X
        End Get
        Set(ByVal value As Integer)
            MoveTo(Row, value)
        End Set
    End Property

    Public Property RowSel As Integer
        Get
            Dim s As CellRange = Selection
            Return If(Row = s.r1, s.r2, s.r1)
        End Get
        Set(ByVal value As Integer)
            [Select](Row, Col, value, Col, True)
        End Set
    End Property

    Private Sub MoveTo(ByVal row As Integer, ByVal col As Integer)
        If col < 0 Then col = Math.Min(_cols.Fixed, ColumnCount - 1)
        Try
            If row < 0 OrElse col < 0 Then
                CurrentCell = Nothing
            ElseIf CurrentCellAddress = New Point(col, row) Then
                ' already there (Mono's view fails to scroll to it when no row fits its height)
            ElseIf MyBase.Rows(row).Visible AndAlso Columns(col).Visible Then
                CurrentCell = MyBase.Rows(row).Cells(col)
            End If
        Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ArgumentOutOfRangeException
            ' the grid is inside its own cell change (Mono's view may still count rows just removed); the move is dropped as the view cannot take it now
        End Try
    End Sub

    ' Takes the cursor off rows about to go (Mono's view keeps a stale cursor otherwise).
    Friend Sub LeaveRows(ByVal fromRow As Integer)
        If CurrentCellAddress.Y >= fromRow Then MoveTo(-1, -1)
    End Sub

    Public ReadOnly Property Selection As CellRange
        Get
            Dim r1 As Integer = Integer.MaxValue, c1 As Integer = Integer.MaxValue, r2 As Integer = -1, c2 As Integer = -1
            For Each cell As DataGridViewCell In SelectedCells
                r1 = Math.Min(r1, cell.RowIndex) : r2 = Math.Max(r2, cell.RowIndex)
                c1 = Math.Min(c1, cell.ColumnIndex) : c2 = Math.Max(c2, cell.ColumnIndex)
            Next
            If r2 < 0 Then
                r1 = Row : r2 = Row : c1 = Col : c2 = Col
            End If
            If _selectionMode = SelectionModeEnum.RowRange Then
                c1 = _cols.Fixed : c2 = ColumnCount - 1
            End If
            Return New CellRange(Me, r1, c1, r2, c2)
        End Get
    End Property

    Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer, Optional ByVal show As Boolean = True)
        [Select](row, col, row, col, show)
    End Sub

    Public Overloads Sub [Select](ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, Optional ByVal show As Boolean = True)
        MoveTo(r1, c1)
        ClearSelection()
        For r As Integer = Math.Min(r1, r2) To Math.Max(r1, r2)
            For c As Integer = Math.Min(c1, c2) To Math.Max(c1, c2)
                MyBase.Rows(r).Cells(c).Selected = True
            Next
        Next
    End Sub

    Public ReadOnly Property MouseRow As Integer
        Get
            Dim p As Point = PointToClient(Control.MousePosition)
            Return HitTest(p.X, p.Y).RowIndex
        End Get
    End Property

    Public ReadOnly Property MouseCol As Integer
        Get
            Dim p As Point = PointToClient(Control.MousePosition)
            Return HitTest(p.X, p.Y).ColumnIndex
        End Get
    End Property

    ' The selection as text: tab between cells, CR between rows. Setting it fills the selection from its top-left cell.
    Public Property Clip As String
        Get
            Dim s As CellRange = Selection
            Dim lines As New List(Of String)
            For r As Integer = s.TopRow To s.BottomRow
                Dim cells As New List(Of String)
                For c As Integer = s.LeftCol To s.RightCol
                    cells.Add(CStr(Item(r, c)))
                Next
                lines.Add(String.Join(ControlChars.Tab, cells))
            Next
            Return String.Join(ControlChars.Cr, lines)
        End Get
        Set(ByVal value As String)
            Dim s As CellRange = Selection
            Dim lines() As String = value.Replace(ControlChars.CrLf, ControlChars.Cr).Replace(ControlChars.Lf, ControlChars.Cr).TrimEnd(ControlChars.Cr).Split(ControlChars.Cr)
            For i As Integer = 0 To Math.Min(lines.Length, s.BottomRow - s.TopRow + 1) - 1
                Dim parts() As String = lines(i).Split(ControlChars.Tab)
                For j As Integer = 0 To Math.Min(parts.Length, s.RightCol - s.LeftCol + 1) - 1
                    Item(s.TopRow + i, s.LeftCol + j) = parts(j)
                Next
            Next
        End Set
    End Property

    ' The active editor while a cell is edited, else Nothing.
    Public ReadOnly Property Editor As Control
        Get
            If _combo IsNot Nothing AndAlso _combo.Visible Then Return _combo
            Return EditingControl
        End Get
    End Property

    Public Property Redraw As Boolean
        Get
            Return _redraw
        End Get
        Set(ByVal value As Boolean)
            _redraw = value
            If value Then
                ResumeLayout()
                Invalidate()
            Else
                SuspendLayout()
            End If
        End Set
    End Property

    ' ---- designer properties ----

    Public Property AllowEditing As Boolean = True
    ''' <summary>
    ''' These designer properties, from AllowSorting to DropMode, are only kept; of them only
    ''' AllowDragging is read, and only for dragging rows. So unlike C1FlexGrid, clicking a header
    ''' does not sort, Ctrl+C and Ctrl+V are not handled, the last column is not stretched to the
    ''' grid's width and no row for adding new items appears.
    ''' </summary>
    Public Property AllowSorting As AllowSortingEnum
    Public Property AllowDragging As AllowDraggingEnum
    Public Property AllowMergingFixed As AllowMergingEnum
    Public Property AllowAddNew As Boolean
    Public Property AutoClipboard As Boolean
    Public Property AutoResize As Boolean
    Public Property ExtendLastCol As Boolean
    Public Property ShowErrors As Boolean
    Public Property FocusRect As FocusRectEnum
    Public Property KeyActionTab As KeyActionEnum
    Public Property KeyActionEnter As KeyActionEnum
    Public Property DragMode As DragModeEnum
    Public Property DropMode As DropModeEnum

    Public Property AllowResizing As AllowResizingEnum
        Get
            Return _allowResizing
        End Get
        Set(ByVal value As AllowResizingEnum)
            _allowResizing = value
            ' Only column resizing follows this setting; the constructor has already turned row
            ' resizing off. So Rows or Both still leave row heights fixed, unlike C1FlexGrid,
            ' where users can then drag row borders.
            AllowUserToResizeColumns = value <> AllowResizingEnum.None
        End Set
    End Property

    Public Shadows Property SelectionMode As SelectionModeEnum
        Get
            Return _selectionMode
        End Get
        Set(ByVal value As SelectionModeEnum)
            _selectionMode = value
            ' Every mode but RowRange becomes a plain cell selection with MultiSelect on. So Cell
            ' mode still lets the user drag a range of cells, where C1FlexGrid keeps a single cell
            ' selected.
            MyBase.SelectionMode = If(value = SelectionModeEnum.RowRange, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
        End Set
    End Property

    ' "count,fixed,0,0,0,defaultWidth,Columns:index{Key:Value;...}<TAB>index{...}<TAB>..."
    ' Keys read: Width, Name, Caption, AllowEditing, Visible, Style (its TextAlign, ComboList, ...).
    Public Property ColumnInfo As String
        Get
            Return _columnInfo
        End Get
        Set(ByVal value As String)
            _columnInfo = value
            Dim at As Integer = value.IndexOf("Columns:")
            Dim head() As String = If(at >= 0, value.Substring(0, at), value).Split(","c)
            If head.Length > 5 AndAlso head(5).Trim() <> "" Then _cols.DefaultSize = CInt(head(5))
            If head(0).Trim() <> "" Then _cols.Count = CInt(head(0))
            If head.Length > 1 AndAlso head(1).Trim() <> "" Then _cols.Fixed = CInt(head(1))
            If MyBase.Rows.Count = 0 Then _rows.Count = 1
            If at < 0 Then Return
            For Each part As String In value.Substring(at + 8).Split(ControlChars.Tab)
                Dim brace As Integer = part.IndexOf("{"c)
                If brace < 0 Then Continue For
                Dim col As Column = _cols(CInt(part.Substring(0, brace)))
                For Each pair As KeyValuePair(Of String, String) In SplitProperties(part.Substring(brace + 1).TrimEnd("}"c))
                    Select Case pair.Key
                        Case "Width" : col.Width = CInt(pair.Value)
                        Case "Name" : col.Name = pair.Value
                        Case "Caption" : col.Caption = pair.Value
                        Case "AllowEditing" : col.AllowEditing = CBool(pair.Value)
                        Case "Visible" : col.Visible = CBool(pair.Value)
                        Case "ComboList" : col.ComboList = pair.Value
                        Case "Style"
                            Dim s As New CellStyle("", New DataGridViewCellStyle())
                            If col.Index < _cols.Fixed Then s.CopyFrom(_styles.Fixed)
                            s.Parse(pair.Value)
                            col.Style = s
                    End Select
                Next
            Next
        End Set
    End Property

    ' "Name{Key:Value;...}<TAB>Name{...}": each names a style of Styles (made when missing).
    Public Property StyleInfo As String
        Get
            Return _styleInfo
        End Get
        Set(ByVal value As String)
            _styleInfo = value
            For Each part As String In value.Split(ControlChars.Tab)
                Dim brace As Integer = part.IndexOf("{"c)
                If brace <= 0 Then Continue For
                _styles.Add(part.Substring(0, brace).Trim()).Parse(part.Substring(brace + 1).TrimEnd("}"c))
            Next
        End Set
    End Property

    ' Splits "Key:Value;Key:""quoted;value"";" into its pairs, quotes removed.
    Friend Shared Function SplitProperties(ByVal text As String) As List(Of KeyValuePair(Of String, String))
        Dim result As New List(Of KeyValuePair(Of String, String))
        Dim current As New System.Text.StringBuilder
        Dim quoted As Boolean = False
        For Each ch As Char In text & ";"
            If ch = """"c Then
                quoted = Not quoted
            ElseIf ch = ";"c AndAlso Not quoted Then
                Dim item As String = current.ToString()
                Dim colon As Integer = item.IndexOf(":"c)
                If colon > 0 Then result.Add(New KeyValuePair(Of String, String)(item.Substring(0, colon).Trim(), item.Substring(colon + 1).Trim()))
                current.Length = 0
            Else
                current.Append(ch)
            End If
        Next
        Return result
    End Function

    ' Binding a list: one column per item property (after the fixed columns), one row per item; edits write back.
    Public Shadows Property DataSource As Object
        Get
            Return _dataSource
        End Get
        Set(ByVal value As Object)
            _dataSource = value
            _boundList = Nothing
            If value Is Nothing Then Return
            Dim list As IList = If(TypeOf value Is IListSource, CType(value, IListSource).GetList(), CType(value, IList))
            _boundProps = ListBindingHelper.GetListItemProperties(list)
            _binding = True
            _rows.Count = 1
            _cols.Count = _cols.Fixed + _boundProps.Count
            For i As Integer = 0 To _boundProps.Count - 1
                _cols(_cols.Fixed + i).Name = _boundProps(i).Name
                _cols(_cols.Fixed + i).Caption = _boundProps(i).Name
                _cols(_cols.Fixed + i).Visible = True
            Next
            ' Item values are copied into the cells once, here. Unlike a bound C1FlexGrid, items
            ' later added to or removed from the list, and changes made to items in code, are not
            ' shown; only cell edits flow back to the items, through OnCellValueChanged.
            For Each o As Object In list
                Dim r As Integer = _rows.Add().Index
                For i As Integer = 0 To _boundProps.Count - 1
                    Item(r, _cols.Fixed + i) = _boundProps(i).GetValue(o)
                Next
            Next
            _boundList = list
            _binding = False
        End Set
    End Property

    ' ---- events ----

    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
        e.Column.Width = _cols.DefaultSize
        MyBase.OnColumnAdded(e)
    End Sub

    Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
        If Not CanEdit(e.RowIndex, e.ColumnIndex) Then
            e.Cancel = True
            Return
        End If
        Dim a As New RowColEventArgs(e.RowIndex, e.ColumnIndex)
        RaiseEvent BeforeEdit(Me, a)
        If a.Cancel Then
            e.Cancel = True
            Return
        End If
        Dim list As String = ComboListOf(e.RowIndex, e.ColumnIndex)
        If list <> "" Then
            e.Cancel = True
            ShowCombo(e.RowIndex, e.ColumnIndex, list)
            Return
        End If
        MyBase.OnCellBeginEdit(e)
    End Sub

    Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
        If IsCurrentCellInEditMode Then
            Dim a As New ValidateEditEventArgs(e.RowIndex, e.ColumnIndex)
            RaiseEvent ValidateEdit(Me, a)
            If a.Cancel Then e.Cancel = True
        End If
        MyBase.OnCellValidating(e)
    End Sub

    Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellEndEdit(e)
        RaiseEvent AfterEdit(Me, New RowColEventArgs(e.RowIndex, e.ColumnIndex))
    End Sub

    Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellValueChanged(e)
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        If _boundList IsNot Nothing AndAlso Not _binding AndAlso e.RowIndex >= 1 AndAlso e.ColumnIndex >= _cols.Fixed AndAlso e.RowIndex - 1 < _boundList.Count Then
            Dim p As PropertyDescriptor = _boundProps(e.ColumnIndex - _cols.Fixed)
            Dim v As Object = Item(e.RowIndex, e.ColumnIndex)
            If Not p.IsReadOnly Then p.SetValue(_boundList(e.RowIndex - 1), If(v Is Nothing OrElse p.PropertyType.IsInstanceOfType(v), v, p.Converter.ConvertFrom(v)))
        End If
        RaiseEvent CellChanged(Me, New RowColEventArgs(e.RowIndex, e.ColumnIndex))
    End Sub

    Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
        MyBase.OnEditingControlShowing(e)
        If _hooked IsNot e.Control Then
            If _hooked IsNot Nothing Then
                RemoveHandler _hooked.TextChanged, AddressOf OnEditorTextChanged
                RemoveHandler _hooked.KeyDown, AddressOf OnEditorKeyDown
            End If
            _hooked = e.Control
            AddHandler _hooked.TextChanged, AddressOf OnEditorTextChanged
            AddHandler _hooked.KeyDown, AddressOf OnEditorKeyDown
        End If
    End Sub

    Private Sub OnEditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Editor Is sender Then RaiseEvent ChangeEdit(Me, EventArgs.Empty)
    End Sub

    Private Sub OnEditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        RaiseEvent KeyDownEdit(Me, New KeyEditEventArgs(Row, Col, e.KeyData))
    End Sub

    ' The grid takes Enter before its editor sees it; the edit handlers still get it.
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If IsCurrentCellInEditMode AndAlso (keyData And Keys.KeyCode) = Keys.Return Then
            RaiseEvent KeyDownEdit(Me, New KeyEditEventArgs(Row, Col, keyData))
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        Dim cur As Point = CurrentCellAddress
        ' the cursor stays off the fixed cells where a scrollable cell can take it
        If rowIndex >= 0 AndAlso columnIndex >= 0 Then
            Dim r As Integer = Math.Max(rowIndex, _rows.Fixed), c As Integer = Math.Max(columnIndex, _cols.Fixed)
            If r < MyBase.Rows.Count AndAlso c < ColumnCount AndAlso MyBase.Rows(r).Visible AndAlso Columns(c).Visible Then
                rowIndex = r
                columnIndex = c
            End If
        End If
        If rowIndex >= 0 AndAlso columnIndex >= 0 AndAlso (rowIndex <> cur.Y OrElse columnIndex <> cur.X) Then
            Dim a As New RangeEventArgs(New CellRange(Me, cur.Y, cur.X, cur.Y, cur.X), New CellRange(Me, rowIndex, columnIndex, rowIndex, columnIndex))
            RaiseEvent BeforeRowColChange(Me, a)
            If a.Cancel Then Return False
        End If
        Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
    End Function

    Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
        MyBase.OnCurrentCellChanged(e)
        If Row < 0 Then Return
        Dim now As New CellRange(Me, Row, Col, Row, Col)
        RaiseEvent AfterRowColChange(Me, New RangeEventArgs(If(_lastRange, now), now))
        _lastRange = now
    End Sub

    Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellEnter(e)
        RaiseEvent EnterCell(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnCellLeave(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellLeave(e)
        RaiseEvent LeaveCell(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        MyBase.OnSelectionChanged(e)
        RaiseEvent SelChange(Me, EventArgs.Empty)
        ' A flex grid's selection never starts in a fixed cell; the view's own move to (0, 0) while it binds is not reported.
        Dim s As CellRange = Selection
        If s.r1 >= _rows.Fixed AndAlso s.c1 >= _cols.Fixed Then RaiseEvent AfterSelChange(Me, New RangeEventArgs(s, s))
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If _redraw Then MyBase.OnPaint(e)
    End Sub

    ' Mono's view draws no text in a cell lower than a line of its font and some (17 px rows here): the text is drawn
    ' here, in the cell's colours and alignment, clipped to the cell as a flex grid draws it.
    Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
        MyBase.OnCellPainting(e)
        If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse (e.PaintParts And DataGridViewPaintParts.ContentForeground) = 0 Then Return
        e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
        Dim a As Integer = CInt(e.CellStyle.Alignment)
        Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or
            If((a And &H222) <> 0, TextFormatFlags.HorizontalCenter, If((a And &H444) <> 0, TextFormatFlags.Right, TextFormatFlags.Left)) Or
            If((a And &H7) <> 0, TextFormatFlags.Top, If((a And &H700) <> 0, TextFormatFlags.Bottom, TextFormatFlags.VerticalCenter))
        Dim selected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
        TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, e.CellBounds, If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), flags)
        e.Handled = True
    End Sub

    ' ---- list editor for cells with a ComboList ("a|b|c"; a leading "|" lets free text in) ----

    Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellClick(e)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso CanEdit(e.RowIndex, e.ColumnIndex) AndAlso ComboListOf(e.RowIndex, e.ColumnIndex) <> "" Then BeginEdit(True)
    End Sub

    Private Sub ShowCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)
        If _combo Is Nothing Then
            _combo = New ComboBox With {.Visible = False}
            Controls.Add(_combo)
            AddHandler _combo.SelectionChangeCommitted, Sub() CommitCombo()
            AddHandler _combo.TextChanged, AddressOf OnEditorTextChanged
            AddHandler _combo.Leave, Sub() If _combo.Visible Then CommitCombo()
            AddHandler _combo.KeyDown, AddressOf OnComboKeyDown
        End If
        _comboRow = row
        _comboCol = col
        _combo.DropDownStyle = If(list.StartsWith("|"), ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        _combo.Items.Clear()
        ' Each non-empty part becomes a list item. So C1FlexGrid's "..." entry, which there shows
        ' an ellipsis button in the cell, appears here as a plain item with that text.
        For Each s As String In list.Split("|"c)
            If s <> "" Then _combo.Items.Add(s)
        Next
        Dim text As String = CStr(Item(row, col))
        _combo.SelectedIndex = _combo.Items.IndexOf(text)
        If _combo.DropDownStyle = ComboBoxStyle.DropDown Then _combo.Text = text
        _combo.Bounds = GetCellDisplayRectangle(col, row, False)
        _combo.Visible = True
        _combo.Focus()
    End Sub

    Private Sub OnComboKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        RaiseEvent KeyDownEdit(Me, New KeyEditEventArgs(_comboRow, _comboCol, e.KeyData))
        If e.KeyCode = Keys.Return Then
            CommitCombo()
        ElseIf e.KeyCode = Keys.Escape Then
            _combo.Visible = False
            Focus()
        End If
    End Sub

    Private Sub CommitCombo()
        Dim a As New ValidateEditEventArgs(_comboRow, _comboCol)
        RaiseEvent ValidateEdit(Me, a)
        If a.Cancel Then Return
        Dim text As String = _combo.Text
        _combo.Visible = False
        If CStr(Item(_comboRow, _comboCol)) <> text Then Item(_comboRow, _comboCol) = text
        RaiseEvent AfterEdit(Me, New RowColEventArgs(_comboRow, _comboCol))
        Focus()
    End Sub

    ' ---- dragging a row by its fixed cell (AllowDragging Rows) ----

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim hit As HitTestInfo = HitTest(e.X, e.Y)
        _dragRow = If(AllowDragging = AllowDraggingEnum.Rows AndAlso
            hit.ColumnIndex >= 0 AndAlso hit.ColumnIndex < _cols.Fixed AndAlso hit.RowIndex >= _rows.Fixed, hit.RowIndex, -1)
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim target As Integer = HitTest(e.X, e.Y).RowIndex
        If _dragRow >= _rows.Fixed AndAlso target >= _rows.Fixed AndAlso target <> _dragRow Then
            Dim moved As DataGridViewRow = MyBase.Rows(_dragRow)
            MyBase.Rows.RemoveAt(_dragRow)
            MyBase.Rows.Insert(target, moved)
            RaiseEvent AfterDragRow(Me, New DragRowColEventArgs(_dragRow, target))
        End If
        _dragRow = -1
    End Sub
End Class
