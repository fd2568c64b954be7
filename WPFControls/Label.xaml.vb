' Lets the user move elements inside pnlCanvas by dragging them. A left-button press records the
' start point. A mouse move past the system drag thresholds starts a Move drag that carries the
' source element. The drop handler then places that element at the drop point on the canvas.
' CanvasWidth and CanvasHeight are dependency properties whose setters also resize pnlCanvas.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class Label

    ''' <summary>
    ''' Position of the last left-button press. Because GetPosition is called with Nothing, it is
    ''' measured relative to the root element, and the move handler compares against it in the same
    ''' space.
    ''' </summary>
    Private _startPoint As Point
    ''' <summary>
    ''' Stops a second drag from starting while DoDragDrop is still running, since that call blocks
    ''' until the drop ends.
    ''' </summary>
    Private IsDragging As Boolean = False
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Label_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    End Sub

    Private Sub txtDrag_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        _startPoint = e.GetPosition(Nothing)
    End Sub

    Private Sub txtDrag_PreviewMouseMove(sender As Object, e As MouseEventArgs)
        If e.LeftButton = MouseButtonState.Pressed And Not IsDragging Then
            Dim Thispoint = e.GetPosition(Nothing)
            ' A drag begins only once the pointer moves farther than the system minimum on either
            ' axis. For example, with a 4-pixel threshold, a press at (10,10) followed by a move
            ' to (15,11) starts a drag because 5 > 4.
            If Math.Abs(Thispoint.X - _startPoint.X) > SystemParameters.MinimumHorizontalDragDistance OrElse
            Math.Abs(Thispoint.Y - _startPoint.Y) > SystemParameters.MinimumVerticalDragDistance Then
                StartDrag(e)
            End If
        End If
    End Sub

    Private Sub dragGrid_Drop(sender As System.Object, e As System.Windows.DragEventArgs) Handles pnlCanvas.Drop
        Dim DropPoint As Point = e.GetPosition(pnlCanvas)
        ' Drops that carry no FrameworkElement, such as data from outside this control, are
        ' ignored.
        Dim Element As FrameworkElement = CType(e.Data.GetData(GetType(FrameworkElement)), FrameworkElement)
        If Element Is Nothing Then
            Return
        End If
        ' The element's top-left corner goes to the drop point, not its centre.
        Canvas.SetLeft(Element, DropPoint.X)
        Canvas.SetTop(Element, DropPoint.Y)
    End Sub

    Private Sub StartDrag(e As MouseEventArgs)
        IsDragging = True
        Dim data As New DataObject()
        Dim source As FrameworkElement = TryCast(e.Source, FrameworkElement)
        If source IsNot Nothing Then data.SetData(GetType(FrameworkElement), source)
        ' Blocks until the drop completes or is cancelled, so the flag below is cleared only after
        ' the whole operation ends.
        DragDrop.DoDragDrop(pnlCanvas, data, DragDropEffects.Move)
        IsDragging = False
    End Sub


    Public Shared ReadOnly CanvasWidthProperty As DependencyProperty = DependencyProperty.Register(
                                   "CanvasWidth",
                                   GetType(Double),
                                   GetType(Label),
                                   New FrameworkPropertyMetadata(0.0)
                                   )
    Public Shared ReadOnly CanvasHeightProperty As DependencyProperty = DependencyProperty.Register(
                               "CanvasHeight",
                               GetType(Double),
                               GetType(Label),
                               New FrameworkPropertyMetadata(0.0)
                               )
    ''' <summary>
    ''' pnlCanvas only follows values assigned through this property in code. WPF bindings and
    ''' styles set the dependency property directly and skip this setter.
    ''' </summary>
    Public Property CanvasWidth() As Double
        Get
            Return GetValue(CanvasWidthProperty)
        End Get
        Set(value As Double)
            SetValue(CanvasWidthProperty, value)
            Me.pnlCanvas.Width = value
            pnlCanvas.InvalidateVisual()
        End Set
    End Property
    Public Property CanvasHeight() As Double
        Get
            Return GetValue(CanvasHeightProperty)
        End Get
        Set(value As Double)
            SetValue(CanvasHeightProperty, value)
            Me.pnlCanvas.Height = value
            pnlCanvas.InvalidateVisual()
        End Set
    End Property
End Class
