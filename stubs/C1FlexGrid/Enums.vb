' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): the enums and event types the callers name.

Public Enum AllowSortingEnum
    None
End Enum

Public Enum AllowDraggingEnum
    None
    Rows
End Enum

Public Enum AllowResizingEnum
    Columns
    None
End Enum

Public Enum AllowMergingEnum
    None
End Enum

Public Enum FocusRectEnum
    Heavy
    Solid
End Enum

Public Enum KeyActionEnum
    MoveAcross
End Enum

Public Enum DragModeEnum
    Manual
    Automatic
End Enum

Public Enum DropModeEnum
    None
    Manual
    Automatic
End Enum

Public Enum SelectionModeEnum
    [Default]
    RowRange
End Enum

''' <summary>
''' The library's TextAlignEnum also has GeneralTop, GeneralCenter and GeneralBottom, which this
''' stub leaves out; the CellStyle.TextAlign setter's divide-by-three mapping depends on exactly
''' these nine members in this order.
''' </summary>
Public Enum TextAlignEnum
    LeftTop
    LeftCenter
    LeftBottom
    CenterTop
    CenterCenter
    CenterBottom
    RightTop
    RightCenter
    RightBottom
End Enum

Public Enum ImageAlignEnum
    LeftCenter
End Enum

Public Enum BorderStyleEnum
    None
    Fillet
End Enum

Public Class RowColEventArgs
    Inherits EventArgs
    Public Row As Integer
    Public Col As Integer
    Public Cancel As Boolean
    Public Sub New(ByVal row As Integer, ByVal col As Integer)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

Public Class ValidateEditEventArgs
    Inherits RowColEventArgs
    Public Sub New(ByVal row As Integer, ByVal col As Integer)
        MyBase.New(row, col)
    End Sub
End Class

Public Class RangeEventArgs
    Inherits EventArgs
    Public OldRange As CellRange
    Public NewRange As CellRange
    Public Cancel As Boolean
    Public Sub New(ByVal oldRange As CellRange, ByVal newRange As CellRange)
        Me.OldRange = oldRange
        Me.NewRange = newRange
    End Sub
End Class

Public Class KeyEditEventArgs
    Inherits KeyEventArgs
    Public Row As Integer
    Public Col As Integer
    Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal keyData As Keys)
        MyBase.New(keyData)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

Public Class DragRowColEventArgs
    Inherits EventArgs
    Public Row As Integer
    Public Col As Integer
    Public Position As Integer
    Public Cancel As Boolean
    Public Sub New(ByVal row As Integer, ByVal position As Integer)
        Me.Row = row
        Me.Position = position
    End Sub
End Class

Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
Public Delegate Sub ValidateEditEventHandler(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
Public Delegate Sub RangeEventHandler(ByVal sender As Object, ByVal e As RangeEventArgs)
Public Delegate Sub KeyEditEventHandler(ByVal sender As Object, ByVal e As KeyEditEventArgs)
Public Delegate Sub DragRowColEventHandler(ByVal sender As Object, ByVal e As DragRowColEventArgs)
