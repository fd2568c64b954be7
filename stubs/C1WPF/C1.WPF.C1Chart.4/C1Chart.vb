' Stand-in for ComponentOne C1Chart for WPF (C1.WPF.C1Chart): the chart control with its view (axes)
' and data (series). It holds what the callers set; it draws nothing (WPF does not run under Mono).

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.componentone.com/winfx/2006/xaml", "C1.WPF.C1Chart")>

Public Enum ChartType
    Line
    LineSymbols
    Area
    Bar
    Scatter
    XYPlot
End Enum

Public Enum Marker
    None
    Triangle
    Diamond
End Enum

Public Enum SeriesDisplay
    SkipNaN
    ShowNaNGap
    Hidden
End Enum

Public Enum AnnoPosition
    Near
    Far
End Enum

Public Class C1Chart
    Inherits Control

    Private _updates As Integer

    Public Property ChartType As ChartType
    Public ReadOnly Property View As New ChartView
    Public ReadOnly Property Data As New ChartData

    Public Sub BeginUpdate()
        _updates += 1
    End Sub

    Public Sub EndUpdate()
        _updates -= 1
        If _updates = 0 Then InvalidateVisual()
    End Sub
End Class

Public Class C1ChartLegend
    Inherits Control
End Class

Public Class ChartView
    Public ReadOnly Property AxisX As New Axis
    Public ReadOnly Property AxisY As New Axis
End Class

Public Class Axis
    Public Property Min As Double = Double.NaN
    Public Property Max As Double = Double.NaN
    Public Property AutoMax As Boolean = True
    Public Property MajorUnit As Double = Double.NaN
    Public Property MinorUnit As Double = Double.NaN
    Public Property Origin As Double = Double.NaN
    Public Property AnnoAngle As Double
    Public Property AnnoPosition As AnnoPosition
    Public Property Visible As Boolean = True
    Public Property Title As Object
End Class

Public Class ChartData
    Public ReadOnly Property Children As New ObservableCollection(Of DataSeries)
    Public Property ItemNames As IEnumerable
End Class

Public Class DataSeries
    Public Property Label As String
    Public Property ValuesSource As IEnumerable
    Public Property ItemsSource As IEnumerable
    Public Property ValueBinding As BindingBase
    Public Property ToolTip As Object
    Public Property Display As SeriesDisplay
    Public Property ConnectionFill As Brush
    Public Property ConnectionStroke As Brush
    Public Property ConnectionStrokeThickness As Double = 1
    Public Property SymbolFill As Brush
    Public Property SymbolStroke As Brush
    Public Property SymbolStrokeThickness As Double = 1
    Public Property SymbolMarker As Marker
    Public Property SymbolSize As Size
End Class

Public Class XYDataSeries
    Inherits DataSeries
    Public Property XValuesSource As IEnumerable
    Public Property XValueBinding As BindingBase
End Class
