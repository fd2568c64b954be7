''' <summary>
''' A row of StatesCount lamps numbered from MinState; the lamp of State is lit, green when it is the
''' ExpectedState and red when it is not.
''' </summary>
Public Class Indicator
    Inherits UserControl

    ''' <summary>
    ''' ShowState clears and refills this panel, so the lamps are rebuilt on every property change.
    ''' </summary>
    Private ReadOnly _lamps As New StackPanel With {.Orientation = Orientation.Horizontal}
    Private _state As Integer
    Private _minState As Integer
    Private _statesCount As Integer
    Private _expectedState As Integer

    Public Sub New()
        Content = _lamps
    End Sub

    ''' <summary>
    ''' Each setter redraws at once, so the four properties can be set in any order. Any mix shown
    ''' before the last one is set is drawn too.
    ''' </summary>
    Public Property State As Integer
        Get
            Return _state
        End Get
        Set(value As Integer)
            _state = value
            ShowState()
        End Set
    End Property

    Public Property MinState As Integer
        Get
            Return _minState
        End Get
        Set(value As Integer)
            _minState = value
            ShowState()
        End Set
    End Property

    Public Property StatesCount As Integer
        Get
            Return _statesCount
        End Get
        Set(value As Integer)
            _statesCount = value
            ShowState()
        End Set
    End Property

    Public Property ExpectedState As Integer
        Get
            Return _expectedState
        End Get
        Set(value As Integer)
            _expectedState = value
            ShowState()
        End Set
    End Property

    Private Sub ShowState()
        _lamps.Children.Clear()
        ' Lamps cover MinState through MinState + StatesCount - 1; MinState 2 and StatesCount 3
        ' give lamps 2, 3 and 4. A count of zero or less draws none, and a State outside the range
        ' lights none.
        For i As Integer = _minState To _minState + _statesCount - 1
            Dim lamp As New Ellipse With {.Width = 10, .Height = 10, .Margin = New Thickness(1), .Stroke = Media.Brushes.Black, .ToolTip = i.ToString}
            If i = _state Then
                ' Only the lamp equal to State is coloured.
                lamp.Fill = If(_state = _expectedState, Media.Brushes.LimeGreen, Media.Brushes.Red)
            Else
                lamp.Fill = Media.Brushes.Gray
            End If
            _lamps.Children.Add(lamp)
        Next
    End Sub
End Class
