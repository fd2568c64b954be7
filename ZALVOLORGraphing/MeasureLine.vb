''' <summary>
''' A line drawn with the measure tool, held in axis units. EndPoint stays PointF.Empty until the
''' pointer moves after the press.
''' </summary>
Public Class MeasureLine
    Public StartPoint As PointF
    Public EndPoint As PointF = PointF.Empty
    Public Text As String = ""

    Public Sub New(ByVal startPoint As PointF)
        Me.StartPoint = startPoint
    End Sub
End Class

Public Class MeasureLineCollection
    Inherits System.Collections.ObjectModel.Collection(Of MeasureLine)
End Class
