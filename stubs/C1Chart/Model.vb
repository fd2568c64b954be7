' Stand-in for ComponentOne C1Chart (C1.Win.C1Chart): the chart's object model (groups, series, axes, zones) as the callers use it.

Public Enum Chart2DTypeEnum
    XYPlot
    Bar
    Area
    Pie
End Enum

Public Enum TickMarksEnum
    None
    Cross
    Inside
    Outside
End Enum

Public Enum TickLabelsEnum
    None
    NextToAxis
    InsideLabels
    SmartLabels
End Enum

Public Enum AnnotationMethodEnum
    Values
    ValueLabels
End Enum

Public Enum SeriesDisplayEnum
    Show
    Hide
    Exclude
End Enum

Public Enum FillTypeEnum
    Solid
End Enum

Public Enum LinePatternEnum
    None
    Solid
    Dash
End Enum

Public Enum FitTypeEnum
    Line
End Enum

Public Enum SymbolShapeEnum
    Dot
    Tri
    Diamond
    Star4
    House
    HorizontalLine
    OpenInvertedTri
End Enum

Public Class Title
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
End Class

Public Class Legend
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
End Class

Public Class Interaction
    Public Property Enabled As Boolean
End Class

Public Class ChartToolTip
    Public Property Enabled As Boolean
End Class

Public Class ValueLabelsCollection
    Friend ReadOnly Labels As New SortedDictionary(Of Double, String)

    Public Sub Add(ByVal value As Double, ByVal text As String)
        Labels(value) = text
    End Sub

    Public Sub Clear()
        Labels.Clear()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Labels.Count
        End Get
    End Property
End Class

Public Class Axis
    Public Property Min As Double
    Public Property Max As Double
    Public Property AutoMin As Boolean = True
    Public Property AutoMax As Boolean = True
    Public Property AutoMajor As Boolean = True
    Public Property AutoMinor As Boolean = True
    Public Property UnitMajor As Double
    Public Property UnitMinor As Double
    ''' <summary>
    ''' Origin, Font and AnnoVerticalText are only held and the drawing never reads them. The axis
    ''' crossing point, label font and vertical label text that C1Chart takes from them do not
    ''' change here.
    ''' </summary>
    Public Property Origin As Double
    Public Property TickMajor As TickMarksEnum = TickMarksEnum.Outside
    Public Property TickMinor As TickMarksEnum = TickMarksEnum.None
    Public Property TickLabels As TickLabelsEnum = TickLabelsEnum.NextToAxis
    Public Property Text As String = ""
    Public Property AnnotationRotation As Integer
    Public Property AnnoMethod As AnnotationMethodEnum
    Public Property AnnoVerticalText As Boolean
    Public Property Font As Font
    Public Property Visible As Boolean = True
    Public ReadOnly Property ValueLabels As New ValueLabelsCollection
End Class

Public Class AlarmZone
    Public Property BackColor As Color = Color.LightGray
    Public Property NearExtent As Double
    Public Property FarExtent As Double
    Public Property LowerExtent As Double
    Public Property UpperExtent As Double
    Public Property Visible As Boolean = True
End Class

Public Class AlarmZonesCollection
    Inherits List(Of AlarmZone)

    Public Function AddNewZone() As AlarmZone
        Dim z As New AlarmZone
        Add(z)
        Return z
    End Function
End Class

Public Class PlotArea
    Public ReadOnly Property AlarmZones As New AlarmZonesCollection
End Class

Public Class Area
    Public Property Inverted As Boolean
    Public ReadOnly Property AxisX As New Axis
    Public ReadOnly Property AxisY As New Axis
    Public ReadOnly Property AxisY2 As New Axis With {.Visible = False}
    Public ReadOnly Property PlotArea As New PlotArea
End Class

Public Class FillStyle
    Public Property Color1 As Color = Color.Empty
    Public Property FillType As FillTypeEnum
    Public Property OutlineColor As Color = Color.Empty
    Public Property OutlineThickness As Integer
End Class

Public Class LineStyle
    Public Property Color As Color = Color.Empty
    Public Property Pattern As LinePatternEnum = LinePatternEnum.Solid
End Class

Public Class SymbolStyle
    Public Property Shape As SymbolShapeEnum = SymbolShapeEnum.Dot
    Public Property Color As Color = Color.Empty
    Public Property Size As Integer = 5
    Public Property OutlineColor As Color = Color.Empty
    Public Property OutlineWidth As Integer
End Class

' One column of series values; reading past the end gives Nothing, writing past it grows the column.
Public Class ChartDataArray
    Friend ReadOnly Values As New List(Of Object)

    Default Public Property Item(ByVal index As Integer) As Object
        Get
            Return If(index < Values.Count, Values(index), Nothing)
        End Get
        Set(ByVal value As Object)
            While Values.Count <= index
                Values.Add(Nothing)
            End While
            Values(index) = value
        End Set
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return Values.Count
        End Get
    End Property

    Public Sub CopyDataIn(ByVal data As Array)
        Values.Clear()
        For Each v As Object In data
            Values.Add(v)
        Next
    End Sub

    Public Sub Clear()
        Values.Clear()
    End Sub
End Class

' The series' (X, Y) pairs as points.
Public Class PointDataArray
    Private ReadOnly _s As ChartDataSeries

    Friend Sub New(ByVal s As ChartDataSeries)
        _s = s
    End Sub

    Default Public Property Item(ByVal index As Integer) As PointF
        Get
            Return New PointF(CSng(_s.X(index)), CSng(_s.Y(index)))
        End Get
        Set(ByVal value As PointF)
            _s.X(index) = value.X
            _s.Y(index) = value.Y
        End Set
    End Property

    ' Setting the length cuts both columns to it or pads them with empty values.
    Public Property Length As Integer
        Get
            Return Math.Min(_s.X.Length, _s.Y.Length)
        End Get
        Set(ByVal value As Integer)
            For Each column As ChartDataArray In {_s.X, _s.Y}
                If column.Values.Count > value Then column.Values.RemoveRange(value, column.Values.Count - value)
                While column.Values.Count < value
                    column.Values.Add(Nothing)
                End While
            Next
        End Set
    End Property

    ' Returns the index of the added point.
    Public Function Add(ByVal p As PointF) As Integer
        Insert(Length, p)
        Return Length - 1
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal p As PointF)
        _s.X.Values.Insert(index, p.X)
        _s.Y.Values.Insert(index, p.Y)
    End Sub

    Public Sub CopyDataIn(ByVal points() As PointF)
        Clear()
        For Each p As PointF In points
            Add(p)
        Next
    End Sub

    Public Sub Clear()
        _s.X.Clear()
        _s.Y.Clear()
    End Sub
End Class

Public Class ChartDataSeries
    Public ReadOnly Property X As New ChartDataArray
    Public ReadOnly Property Y As New ChartDataArray
    Public ReadOnly Property PointData As PointDataArray
    Public Property Label As String = ""
    Public Property LegendEntry As Boolean = True
    Public Property Display As SeriesDisplayEnum
    ''' <summary>
    ''' TooltipText and FitType are never read by the drawing, so no tooltip shows this text as it
    ''' does in C1Chart.
    ''' </summary>
    Public Property TooltipText As String = ""
    Public Property FitType As FitTypeEnum
    Public ReadOnly Property FillStyle As New FillStyle
    Public ReadOnly Property LineStyle As New LineStyle
    Public ReadOnly Property SymbolStyle As New SymbolStyle

    Public Sub New()
        PointData = New PointDataArray(Me)
    End Sub
End Class

Public Class ChartDataSeriesCollection
    Inherits List(Of ChartDataSeries)

    Public Function AddNewSeries() As ChartDataSeries
        Dim s As New ChartDataSeries With {.Label = "series " & (Count + 1)}
        Add(s)
        Return s
    End Function

    Public Overloads Sub RemoveAll()
        Clear()
    End Sub
End Class

Public Class PointStyle
    Public Property PointIndex As Integer = -1
    Public ReadOnly Property SymbolStyle As New SymbolStyle
End Class

Public Class PointStylesCollection
    Inherits List(Of PointStyle)

    Public Function AddNewPointStyle() As PointStyle
        Dim p As New PointStyle
        Add(p)
        Return p
    End Function
End Class

Public Class ChartData
    Public ReadOnly Property SeriesList As New ChartDataSeriesCollection
    Public ReadOnly Property PointStylesList As New PointStylesCollection
End Class

Public Class BarStyle
    Public Property ClusterWidth As Integer = 50
    ''' <summary>
    ''' ClusterOverlap has no effect on the drawing here; C1Chart overlaps a cluster's bars by this
    ''' percentage.
    ''' </summary>
    Public Property ClusterOverlap As Integer
End Class

Public Class ChartGroup
    Public ReadOnly Property Bar As New BarStyle
    Public Property ChartType As Chart2DTypeEnum
    ''' <summary>
    ''' Use3D is never read, so the group is always drawn flat, without C1Chart's 3D effect.
    ''' </summary>
    Public Property Use3D As Boolean
    Public Property Stacked As Boolean
    Public ReadOnly Property ChartData As New ChartData
End Class

Public Class ChartGroups
    Public ReadOnly Property Group0 As New ChartGroup
    Public ReadOnly Property Group1 As New ChartGroup

    Default Public ReadOnly Property Item(ByVal index As Integer) As ChartGroup
        Get
            Return If(index = 0, Group0, Group1)
        End Get
    End Property
End Class
