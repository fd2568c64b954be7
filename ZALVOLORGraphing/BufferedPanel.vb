''' <summary>
''' Drawing surface of the graphs: a panel painted off screen in one piece, without flicker.
''' </summary>
Public Class BufferedPanel
    Inherits Panel

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub
End Class
