''' <summary>
''' A slider from RangeMinimum to RangeMaximum in steps of RangeStepSize, with its value shown
''' beside it. Value is a dependency property, bound two-way by default.
''' </summary>
Public Class RangeSelect
    Inherits UserControl

    ''' <summary>
    ''' BindsTwoWayByDefault lets a binding to Value write back to its source without stating Mode.
    ''' The default value is 0.0.
    ''' </summary>
    Public Shared ReadOnly ValueProperty As DependencyProperty =
        DependencyProperty.Register("Value", GetType(Double), GetType(RangeSelect),
                                    New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

    ''' <summary>
    ''' Snapping to ticks keeps the slider value on steps of TickFrequency from Minimum. For
    ''' example, Minimum 0 with step 5 allows only 0, 5, 10 and so on.
    ''' </summary>
    Private ReadOnly sldValue As New Slider With {.IsSnapToTickEnabled = True, .TickPlacement = Primitives.TickPlacement.BottomRight, .MinWidth = 200}

    Public Sub New()
        Dim txtValue As New TextBlock With {.MinWidth = 30, .VerticalAlignment = VerticalAlignment.Center}
        ' The two-way binding keeps the slider and Value in step both ways, so dragging the slider
        ' updates any binding on Value.
        sldValue.SetBinding(Slider.ValueProperty, New Binding("Value") With {.Source = Me, .Mode = BindingMode.TwoWay})
        ' The text beside the slider is one-way and only shows Value.
        txtValue.SetBinding(TextBlock.TextProperty, New Binding("Value") With {.Source = Me})
        Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal}
        panel.Children.Add(sldValue)
        panel.Children.Add(txtValue)
        Content = panel
    End Sub

    Public Property Value As Double
        Get
            Return CDbl(GetValue(ValueProperty))
        End Get
        Set(value As Double)
            SetValue(ValueProperty, value)
        End Set
    End Property

    Public Property RangeMinimum As Double
        Get
            Return sldValue.Minimum
        End Get
        Set(value As Double)
            sldValue.Minimum = value
        End Set
    End Property

    Public Property RangeMaximum As Double
        Get
            Return sldValue.Maximum
        End Get
        Set(value As Double)
            sldValue.Maximum = value
        End Set
    End Property

    Public Property RangeStepSize As Double
        Get
            Return sldValue.TickFrequency
        End Get
        Set(value As Double)
            ' One step size drives both the snap ticks and the arrow-key change. Snapping and
            ' keyboard moves therefore agree.
            sldValue.TickFrequency = value
            sldValue.SmallChange = value
        End Set
    End Property
End Class
