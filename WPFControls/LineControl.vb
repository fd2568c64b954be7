''' <summary>
''' One thermostat input line: a check box that switches the line, its generic name (such as "R")
''' and specific name, and a lamp that is lit while the line reads on, green when that is expected
''' and red when it is not.
''' </summary>
Public Class LineControl
    Inherits UserControl

    ''' <summary>
    ''' Friend, unlike the other parts, so code in the same assembly can reach this label directly.
    ''' </summary>
    Friend ReadOnly lblGenericName As New Label With {.MinWidth = 24}
    Private ReadOnly lblSpecificName As New Label
    Private ReadOnly chkLine As New CheckBox With {.VerticalAlignment = VerticalAlignment.Center}
    ''' <summary>
    ''' Starts gray, the same fill ShowState gives while IndicatorState is False.
    ''' </summary>
    Private ReadOnly lamp As New Ellipse With {.Width = 10, .Height = 10, .Stroke = Media.Brushes.Black, .Fill = Media.Brushes.Gray}
    Private _indicatorState As Boolean
    Private _expectedState As Boolean

    ''' <summary>
    ''' Raised for both checking and unchecking. The sender is this control, not the inner check
    ''' box.
    ''' </summary>
    Public Event IsCheckedChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)

    Public Sub New()
        Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal}
        panel.Children.Add(chkLine)
        panel.Children.Add(lblGenericName)
        panel.Children.Add(lblSpecificName)
        panel.Children.Add(lamp)
        Content = panel
        ' WPF also raises Checked and Unchecked when IsChecked is set in code, so the IsChecked
        ' setter fires IsCheckedChanged as well.
        AddHandler chkLine.Checked, AddressOf chkLine_Changed
        AddHandler chkLine.Unchecked, AddressOf chkLine_Changed
    End Sub

    Private Sub chkLine_Changed(ByVal sender As Object, ByVal e As RoutedEventArgs)
        RaiseEvent IsCheckedChanged(Me, e)
    End Sub

    Public Property IsChecked As Boolean
        Get
            ' An indeterminate check box, with IsChecked Nothing, reads as False.
            Return chkLine.IsChecked.GetValueOrDefault
        End Get
        Set(value As Boolean)
            chkLine.IsChecked = value
        End Set
    End Property

    Public Property GenericName As String
        Get
            Return CStr(lblGenericName.Content)
        End Get
        Set(value As String)
            lblGenericName.Content = value
        End Set
    End Property

    Public Property SpecificName As String
        Get
            Return CStr(lblSpecificName.Content)
        End Get
        Set(value As String)
            lblSpecificName.Content = value
        End Set
    End Property

    ''' <summary>
    ''' Set apart from IsChecked, so the lamp shows what the line reads, not what the check box asks
    ''' for.
    ''' </summary>
    Public Property IndicatorState As Boolean
        Get
            Return _indicatorState
        End Get
        Set(value As Boolean)
            _indicatorState = value
            ShowState()
        End Set
    End Property

    Public Property ExpectedState As Boolean
        Get
            Return _expectedState
        End Get
        Set(value As Boolean)
            _expectedState = value
            ShowState()
        End Set
    End Property

    ''' <summary>
    ''' Off is gray whatever is expected, even when on was expected. On is green when ExpectedState
    ''' is True and red when it is False.
    ''' </summary>
    Private Sub ShowState()
        If Not _indicatorState Then
            lamp.Fill = Media.Brushes.Gray
        Else
            lamp.Fill = If(_expectedState, Media.Brushes.LimeGreen, Media.Brushes.Red)
        End If
    End Sub
End Class
