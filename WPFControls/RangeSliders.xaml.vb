' Wraps a coarse slider and a fine slider into one control for choosing a value between Minimum
' and Maximum. Moving the coarse slider recentres a narrower window on the fine slider, and moving
' the fine slider writes back into the coarse one, so the two stay in step. Releasing either
' slider raises ChangePWM with the coarse value. Dependency property callbacks and the Loaded
' handler keep tick spacing and label visibility current.
Imports System.Windows
Imports System.Windows.Controls


Public Class RangeSliders
#Region "Dependency Property Registration"

    Public Shared ReadOnly ValueProperty As DependencyProperty = _
      DependencyProperty.Register("Value", GetType(Double), GetType(RangeSliders), _
      New FrameworkPropertyMetadata(CDbl(0)))

    Public Shared ReadOnly MinimumProperty As DependencyProperty = _
      DependencyProperty.Register("Minimum", GetType(Double), GetType(RangeSliders), _
      New FrameworkPropertyMetadata(CDbl(0), AddressOf OnMinimumChanged))

    Public Shared ReadOnly MaximumProperty As DependencyProperty = _
      DependencyProperty.Register("Maximum", GetType(Double), GetType(RangeSliders), _
      New FrameworkPropertyMetadata(CDbl(100), AddressOf OnMaximumChanged))

    Public Shared ReadOnly CoarseLabelProperty As DependencyProperty = _
        DependencyProperty.Register("CoarseLabel", GetType(String), GetType(RangeSliders), _
        New FrameworkPropertyMetadata(Nothing, AddressOf OnCoarseLabelChanged))

    Public Shared ReadOnly FineLabelProperty As DependencyProperty = _
        DependencyProperty.Register("FineLabel", GetType(String), GetType(RangeSliders), _
        New FrameworkPropertyMetadata(Nothing, AddressOf OnFineLabelChanged))

    Public Shared ReadOnly UseFineControlProperty As DependencyProperty = _
                           DependencyProperty.Register("UseFineControl", GetType(Boolean), GetType(RangeSliders), _
                           New FrameworkPropertyMetadata(True))
#End Region

#Region "Properties"

    Public Property Value() As Double
        Get
            Return CType(GetValue(ValueProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(ValueProperty, value)
        End Set
    End Property

    Public Property Minimum() As Double
        Get
            Return CType(GetValue(MinimumProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(MinimumProperty, value)
        End Set
    End Property

    Public Property Maximum() As Double
        Get
            Return CType(GetValue(MaximumProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(MaximumProperty, value)
        End Set
    End Property

    Public Property CoarseLabel() As String
        Get
            Return CType(GetValue(CoarseLabelProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(CoarseLabelProperty, value)
        End Set
    End Property

    Public Property FineLabel() As String
        Get
            Return CType(GetValue(FineLabelProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(FineLabelProperty, value)
        End Set
    End Property

    Public Property UseFineControl() As Boolean
        Get
            Return CType(GetValue(UseFineControlProperty), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetValue(UseFineControlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Derived on each read, so it always reflects the current Minimum and Maximum.
    ''' </summary>
    Public ReadOnly Property Span() As Double
        Get
            Return Maximum - Minimum
        End Get
    End Property

    ' This is a percentage from 0 to 100
    Private _fineSpanPercent As Double = 20.0F
    ''' <summary>
    ''' Width of the fine slider's window as a share of Span. A new value takes effect only at the
    ''' next coarse change, because OnCoarseSliderChanged is the only place that reads it.
    ''' </summary>
    Public Property FineSpanPercent() As Double
        Get
            Return _fineSpanPercent
        End Get
        Set(ByVal value As Double)
            _fineSpanPercent = value
        End Set
    End Property

#End Region

#Region "Ctor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Event Handlers"


    ''' <summary>
    ''' Tick spacing and label visibility are also applied here because the property callbacks only
    ''' run when a property changes, not for default values.
    ''' </summary>
    Private Sub RangeSliders_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyBase.Loaded
        SetSliderTicks()
        SetCoarseLabelVisibility()
        SetFineLabelVisibility()
    End Sub


    ''' <summary>
    ''' The coarse value is reported because OnFineSliderChanged copies every fine move into the
    ''' coarse slider, so it holds whichever slider was last moved.
    ''' </summary>
    Private Sub OnSliderMouseUp(ByVal sender As Object, ByVal e As EventArgs) Handles slideCoarseValue.LostMouseCapture, slideCoarseValue.MouseLeftButtonUp, slideFineValue.MouseLeftButtonUp
        RaiseEvent ChangePWM(slideCoarseValue.Value)
    End Sub

    Private Sub OnCoarseSliderChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slideCoarseValue.ValueChanged
        ' Setting the coarse value from OnFineSliderChanged fires this handler again with a value
        ' equal to the fine slider's value. The check skips that case, so dragging the fine slider
        ' does not keep recentring its own window.
        If e.NewValue <> slideFineValue.Value Then
            ' With Minimum 0, Maximum 100 and 20 percent, a new value of 50 gives the window 40 to
            ' 60. A value of 5 gives -5, which is clamped to 0, so the window is 0 to 20. A value
            ' of 95 gives 85 to 105, which is clamped to 100, so the window narrows to 85 to 100
            ' instead of shifting.
            Dim CoarseMin As Double = e.NewValue - (FineSpanPercent / 200.0F) * Span
            CoarseMin = [Math].Max(CoarseMin, Minimum)
            Dim CoarseMax As Double = CoarseMin + (FineSpanPercent / 100.0F) * Span
            CoarseMax = [Math].Min(CoarseMax, Maximum)

            slideFineValue.Minimum = CoarseMin
            slideFineValue.Maximum = CoarseMax
            slideFineValue.Value = e.NewValue
        End If
    End Sub
    Private Sub OnFineSliderChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles slideFineValue.ValueChanged
        slideCoarseValue.Value = e.NewValue
    End Sub

    Private Shared Sub OnCoarseLabelChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' These callbacks are registered only on RangeSliders properties, so the cast matches
        ' here.
        Dim rangeSliderInstance = TryCast(sender, RangeSliders)
        rangeSliderInstance.SetCoarseLabelVisibility()
    End Sub

    Private Shared Sub OnFineLabelChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim rangeSliderInstance = TryCast(sender, RangeSliders)
        rangeSliderInstance.SetFineLabelVisibility()
    End Sub

    Private Shared Sub OnMinimumChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim rangeSliderInstance = TryCast(sender, RangeSliders)
        rangeSliderInstance.SetSliderTicks()
    End Sub

    Private Shared Sub OnMaximumChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim rangeSliderInstance = TryCast(sender, RangeSliders)
        rangeSliderInstance.SetSliderTicks()
    End Sub

    ''' <summary>
    ''' Collapsed rather than Hidden, so an empty label takes no layout space.
    ''' </summary>
    Private Sub SetCoarseLabelVisibility()
        If lblCoarse.Content Is Nothing Then
            lblCoarse.Visibility = Visibility.Collapsed
        Else
            lblCoarse.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SetFineLabelVisibility()
        If lblFine.Content Is Nothing Then
            lblFine.Visibility = Visibility.Collapsed
        Else
            lblFine.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub SetSliderTicks()
        ' Puts coarse ticks at quarters of the range, for example every 25 units when Span is 100.
        ' Fine ticks fall every whole unit, whatever the window width.
        slideCoarseValue.TickFrequency = Span / 4.0F
        slideFineValue.TickFrequency = 1
    End Sub

#End Region


    ''' <summary>
    ''' Carries the slider value when the user finishes a drag or click.
    ''' </summary>
    Public Event ChangePWM(ByVal PWM As Double)


End Class
