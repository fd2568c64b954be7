''' <summary>
''' Hit tests for the drawables of a label: is a point on a line segment or inside an ellipse,
''' within a tolerance in drawing units.
''' </summary>
Public Class Geometry

    Public Shared Function PointNearSegment(ByVal x As Single, ByVal y As Single, ByVal x1 As Single, ByVal y1 As Single,
                                            ByVal x2 As Single, ByVal y2 As Single, ByVal tolerance As Single) As Boolean
        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1
        Dim t As Double = 0
        If dx <> 0 OrElse dy <> 0 Then
            t = Math.Max(0, Math.Min(1, ((x - x1) * dx + (y - y1) * dy) / (dx * dx + dy * dy)))
        End If
        Dim nx As Double = x1 + t * dx - x
        Dim ny As Double = y1 + t * dy - y
        Return nx * nx + ny * ny <= tolerance * tolerance
    End Function

    ''' <summary>The ellipse fills the box from (left, top) to (right, bottom).</summary>
    Public Shared Function PointNearEllipse(ByVal x As Single, ByVal y As Single, ByVal left As Single, ByVal top As Single,
                                            ByVal right As Single, ByVal bottom As Single, ByVal tolerance As Single) As Boolean
        Dim rx As Double = Math.Abs(right - left) / 2 + tolerance
        Dim ry As Double = Math.Abs(bottom - top) / 2 + tolerance
        If rx <= 0 OrElse ry <= 0 Then Return False
        Dim nx As Double = (x - (left + right) / 2) / rx
        Dim ny As Double = (y - (top + bottom) / 2) / ry
        Return nx * nx + ny * ny <= 1
    End Function

End Class
