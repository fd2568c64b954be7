' Stand-in for the WPF Toolkit chart (System.Windows.Controls.DataVisualization.Charting): Chart with
' its series and axes. It holds what the XAML and callers set; it draws nothing (WPF does not run under Mono).

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.microsoft.com/wpf/2008/toolkit", "System.Windows.Controls.DataVisualization.Charting")>

Public Enum AxisOrientation
    None
    X
    Y
End Enum

Public Class Chart
    Inherits Control
    Public Property Title As Object
    Public ReadOnly Property Series As New Collection(Of Series)
    Public ReadOnly Property Axes As New Collection(Of Axis)
End Class

Public MustInherit Class Series
    Inherits Control
    Public Shared ReadOnly ItemsSourceProperty As DependencyProperty =
        DependencyProperty.Register("ItemsSource", GetType(IEnumerable), GetType(Series))
    Public Property ItemsSource As IEnumerable
        Get
            Return CType(GetValue(ItemsSourceProperty), IEnumerable)
        End Get
        Set(value As IEnumerable)
            SetValue(ItemsSourceProperty, value)
        End Set
    End Property
    Public Property Title As Object
    Public Property IndependentValuePath As String
    Public Property DependentValuePath As String
    Public Property IndependentValueBinding As BindingBase
    Public Property DependentValueBinding As BindingBase
End Class

Public Class ColumnSeries
    Inherits Series
End Class

Public Class AreaSeries
    Inherits Series
End Class

Public Class LineSeries
    Inherits Series
End Class

Public MustInherit Class Axis
    Inherits Control
    Public Property Orientation As AxisOrientation
    Public Property Title As Object
End Class

Public Class LinearAxis
    Inherits Axis
    ''' <summary>
    ''' Minimum is a plain property in this stub, so a binding or style setter cannot target it,
    ''' unlike the toolkit, where it is a dependency property like Maximum.
    ''' </summary>
    Public Property Minimum As Double?
    Public Shared ReadOnly MaximumProperty As DependencyProperty =
        DependencyProperty.Register("Maximum", GetType(Double?), GetType(LinearAxis))
    Public Property Maximum As Double?
        Get
            Return CType(GetValue(MaximumProperty), Double?)
        End Get
        Set(value As Double?)
            SetValue(MaximumProperty, value)
        End Set
    End Property
End Class

Public Class CategoryAxis
    Inherits Axis
End Class
