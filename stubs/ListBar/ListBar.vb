' Stand-in for the vbAccelerator ListBar (vbAccelerator.Components.ListBarControl): a bar of group
' headers, the selected group's items listed under its header; clicking an item raises ItemClicked,
' items can be dragged (DataFormats.Serializable) and dropped into the group under the pointer.

Public Enum ListBarDrawStyle
    ListBarDrawStyleOfficeXP
End Enum

<Serializable()>
Public Class ListBarItem
    Public Property Caption As String = ""
    Public Property IconIndex As Integer = -1
    Public Property ToolTipText As String = ""
    Public Property Tag As Object
    Public Property Key As String = ""
    Public Property Enabled As Boolean = True
End Class

<Serializable()>
Public Class VSNetListBarItem
    Inherits ListBarItem

    Public Sub New()
    End Sub

    Public Sub New(ByVal caption As String, ByVal iconIndex As Integer)
        Me.Caption = caption
        Me.IconIndex = iconIndex
    End Sub

    Public Sub New(ByVal caption As String, ByVal iconIndex As Integer, ByVal toolTipText As String, ByVal tag As Object, ByVal key As String)
        Me.New(caption, iconIndex)
        Me.ToolTipText = toolTipText
        Me.Tag = tag
        Me.Key = key
    End Sub
End Class

Public Class ListBarItemCollection
    Inherits CollectionBase

    Friend Owner As ListBarGroup

    Default Public ReadOnly Property Item(ByVal index As Integer) As ListBarItem
        Get
            Return CType(List(index), ListBarItem)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal key As String) As ListBarItem
        Get
            For Each i As ListBarItem In List
                If i.Key = key Then Return i
            Next
            Return Nothing
        End Get
    End Property

    Public Sub Add(ByVal item As ListBarItem)
        List.Add(item)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        If Owner IsNot Nothing AndAlso Owner.Bar IsNot Nothing Then Owner.Bar.Invalidate()
    End Sub
End Class

Public Class ListBarGroup
    Friend Bar As ListBar

    Public Property Caption As String = ""
    Public Property Key As String = ""
    Public Property Visible As Boolean = True
    Public ReadOnly Property Items As New ListBarItemCollection

    Public Sub New()
        Items.Owner = Me
    End Sub

    Public Property Selected As Boolean
        Get
            Return Bar IsNot Nothing AndAlso Bar.SelectedGroup Is Me
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso Bar IsNot Nothing Then Bar.SelectedGroup = Me
        End Set
    End Property
End Class

Public Class VSNetListBarGroup
    Inherits ListBarGroup

    Public Sub New(ByVal caption As String)
        Me.Caption = caption
    End Sub

    Public Sub New(ByVal caption As String, ByVal items() As ListBarItem)
        Me.New(caption)
        For Each i As ListBarItem In items
            Me.Items.Add(i)
        Next
    End Sub
End Class

Public Class ListBarGroupCollection
    Inherits CollectionBase

    Private ReadOnly _bar As ListBar

    Friend Sub New(ByVal bar As ListBar)
        _bar = bar
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ListBarGroup
        Get
            Return CType(List(index), ListBarGroup)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal key As String) As ListBarGroup
        Get
            For Each g As ListBarGroup In List
                If g.Key = key Then Return g
            Next
            Return Nothing
        End Get
    End Property

    Public Sub Add(ByVal group As ListBarGroup)
        group.Bar = _bar
        List.Add(group)
        If _bar.SelectedGroup Is Nothing Then _bar.SelectedGroup = group
        _bar.Invalidate()
    End Sub
End Class

Public Class ItemClickedEventArgs
    Inherits EventArgs

    Public ReadOnly Property Item As ListBarItem
    Public ReadOnly Property MouseButton As MouseButtons

    Public Sub New(ByVal item As ListBarItem, ByVal mouseButton As MouseButtons)
        Me.Item = item
        Me.MouseButton = mouseButton
    End Sub
End Class

Public Delegate Sub ItemClickedEventHandler(ByVal sender As Object, ByVal e As ItemClickedEventArgs)

Public Class ListBar
    Inherits Control

    Private Const HeaderHeight As Integer = 24
    Private Const ItemHeight As Integer = 22
    Private _selected As ListBarGroup
    Private _downItem As ListBarItem
    Private _downAt As Point
    Private _dragged As ListBarItem

    Public Event ItemClicked As ItemClickedEventHandler

    Public ReadOnly Property Groups As ListBarGroupCollection
    Public Property SmallImageList As ImageList
    Public Property LargeImageList As ImageList
    Public Property AllowDragGroups As Boolean
    Public Property AllowDragItems As Boolean
    Public Property SelectOnMouseDown As Boolean
    ''' <summary>
    ''' DrawStyle is stored but never read, so the bar draws the same plain headers and items
    ''' whatever style is set. The vbAccelerator control, by contrast, changes how it draws
    ''' according to the chosen style.
    ''' </summary>
    Public Property DrawStyle As ListBarDrawStyle
    ''' <summary>
    ''' The ToolTip is stored but never given any text, so an item's ToolTipText is never shown
    ''' here. The vbAccelerator control shows an item's tooltip text when the pointer rests on that
    ''' item.
    ''' </summary>
    Public Property ToolTip As ToolTip

    Public Sub New()
        Groups = New ListBarGroupCollection(Me)
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        BackColor = SystemColors.Window
    End Sub

    Public Property SelectedGroup As ListBarGroup
        Get
            Return _selected
        End Get
        Set(ByVal value As ListBarGroup)
            _selected = value
            Invalidate()
        End Set
    End Property

    ' Header rectangles of the visible groups: those up to the selected one at the top, the rest at the bottom.
    Private Function ItemLayout() As List(Of KeyValuePair(Of Object, Rectangle))
        Dim result As New List(Of KeyValuePair(Of Object, Rectangle))
        Dim visible As New List(Of ListBarGroup)
        For Each g As ListBarGroup In Groups
            If g.Visible Then visible.Add(g)
        Next
        Dim sel As Integer = visible.IndexOf(_selected)
        For i As Integer = 0 To visible.Count - 1
            Dim y As Integer = If(i <= sel, i * HeaderHeight, Height - (visible.Count - i) * HeaderHeight)
            result.Add(New KeyValuePair(Of Object, Rectangle)(visible(i), New Rectangle(0, y, Width, HeaderHeight)))
        Next
        If sel >= 0 Then
            Dim y As Integer = (sel + 1) * HeaderHeight + 4
            For Each item As ListBarItem In _selected.Items
                result.Add(New KeyValuePair(Of Object, Rectangle)(item, New Rectangle(0, y, Width, ItemHeight)))
                y += ItemHeight
            Next
        End If
        Return result
    End Function

    Private Function HitTest(ByVal p As Point) As Object
        For Each pair As KeyValuePair(Of Object, Rectangle) In ItemLayout()
            If pair.Value.Contains(p) Then Return pair.Key
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each pair As KeyValuePair(Of Object, Rectangle) In ItemLayout()
            Dim r As Rectangle = pair.Value
            If TypeOf pair.Key Is ListBarGroup Then
                e.Graphics.FillRectangle(SystemBrushes.Control, r)
                ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.RaisedInner)
                TextRenderer.DrawText(e.Graphics, CType(pair.Key, ListBarGroup).Caption, Font, r, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Else
                Dim item As ListBarItem = CType(pair.Key, ListBarItem)
                If SmallImageList IsNot Nothing AndAlso item.IconIndex >= 0 AndAlso item.IconIndex < SmallImageList.Images.Count Then
                    SmallImageList.Draw(e.Graphics, r.Left + 4, r.Top + (r.Height - SmallImageList.ImageSize.Height) \ 2, item.IconIndex)
                End If
                Dim textRect As New Rectangle(r.Left + 24, r.Top, r.Width - 24, r.Height)
                TextRenderer.DrawText(e.Graphics, item.Caption, Font, textRect, If(item.Enabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End If
        Next
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim hit As Object = HitTest(e.Location)
        _downItem = TryCast(hit, ListBarItem)
        _downAt = e.Location
        If TypeOf hit Is ListBarGroup AndAlso SelectOnMouseDown Then SelectedGroup = CType(hit, ListBarGroup)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _downItem IsNot Nothing AndAlso AllowDragItems AndAlso e.Button = MouseButtons.Left AndAlso
                (Math.Abs(e.X - _downAt.X) > 4 OrElse Math.Abs(e.Y - _downAt.Y) > 4) Then
            _dragged = _downItem
            _downItem = Nothing
            DoDragDrop(New DataObject(DataFormats.Serializable, _dragged), DragDropEffects.Copy Or DragDropEffects.Move)
            _dragged = Nothing
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim hit As Object = HitTest(e.Location)
        If TypeOf hit Is ListBarGroup AndAlso Not SelectOnMouseDown Then
            SelectedGroup = CType(hit, ListBarGroup)
        ElseIf hit IsNot Nothing AndAlso hit Is _downItem AndAlso CType(hit, ListBarItem).Enabled Then
            RaiseEvent ItemClicked(Me, New ItemClickedEventArgs(CType(hit, ListBarItem), e.Button))
        End If
        _downItem = Nothing
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
        ' a group header under the pointer opens that group, so the drop lands in it
        Dim hit As Object = HitTest(PointToClient(New Point(e.X, e.Y)))
        If TypeOf hit Is ListBarGroup AndAlso hit IsNot _selected Then SelectedGroup = CType(hit, ListBarGroup)
        e.Effect = If(e.Data.GetDataPresent(DataFormats.Serializable), DragDropEffects.Move, DragDropEffects.None)
        MyBase.OnDragOver(e)
    End Sub

    ' The handlers decide: an effect other than None adds the dropped item to the selected group.
    Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
        e.Effect = DragDropEffects.Move
        MyBase.OnDragDrop(e)
        Dim item As ListBarItem = TryCast(e.Data.GetData(DataFormats.Serializable), ListBarItem)
        If item IsNot Nothing AndAlso _selected IsNot Nothing AndAlso e.Effect <> DragDropEffects.None Then
            _selected.Items.Add(New VSNetListBarItem(item.Caption, item.IconIndex, item.ToolTipText, item.Tag, item.Key))
            Invalidate()
        End If
    End Sub
End Class

Public Class VSNetListBar
    Inherits ListBar
End Class
