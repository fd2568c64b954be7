' Keeps a grid-bound list of data lines, one per measurement type, each with a fixed colour,
' label, maximum and growing point list. AddLine registers a type, and UpdateLine appends an (x,
' y) point to the first line of that type. Each update swaps in a copy of the line so the grid
' sees the change. Checkbox toggles set a line's visibility and raise LineAdded or LineRemoved
' with the line as sender. Grid selection is re-raised as SelectionChanged, except while
' UpdateLine restores the selection.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class LineGraphLegend

    ''' <summary>
    ''' False only while UpdateLine restores the grid selection, so that internal change is not
    ''' reported to listeners.
    ''' </summary>
    Private update As Boolean = True
    Public Lines As New ObservableCollection(Of DataLine)
    Private addedTypes As New List(Of LineTypes)

    Public Sub New()
        InitializeComponent()

        dgLines.ItemsSource = Lines

        AddHandler dgLines.SelectionChanged, AddressOf dgLines_SelectionChanged
    End Sub

    Public Shadows Event SelectionChanged As SelectionChangedEventHandler
    Public Sub dgLines_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If update Then

            ' The selected DataLine, or Nothing, is passed as the sender instead of the grid.
            RaiseEvent SelectionChanged(CType(dgLines.SelectedItem, DataLine), e)

        End If
    End Sub

    Private Sub CheckBox_Checked(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not CType(sender, CheckBox).IsChecked Then
            ' The line itself is the sender of LineRemoved/LineAdded, so handlers can cast it back
            ' to DataLine.
            CType(CType(sender, CheckBox).DataContext, DataLine).IsVisible = False
            RaiseEvent LineRemoved(CType(CType(sender, CheckBox).DataContext, DataLine), New EventArgs)
        Else
            CType(CType(sender, CheckBox).DataContext, DataLine).IsVisible = True
            RaiseEvent LineAdded(CType(CType(sender, CheckBox).DataContext, DataLine), New EventArgs)
        End If
    End Sub

    Public Sub AddLine(ByVal Type As LineTypes, ByVal Label As String, ByVal Max As Integer)
        Dim dataLine As New DataLine
        dataLine.Type = Type
        dataLine.Label = Label
        dataLine.Maximum = Max

        ' Types without a case here keep DataLine's default colour.
        Select Case Type
            Case LineTypes.Speed
                dataLine.Color = New SolidColorBrush(Colors.ForestGreen)
            Case LineTypes.Torque
                dataLine.Color = New SolidColorBrush(Colors.MediumBlue)
            Case LineTypes.CFM
                dataLine.Color = New SolidColorBrush(Colors.OrangeRed)
            Case LineTypes.Power
                dataLine.Color = New SolidColorBrush(Colors.SaddleBrown)
            Case LineTypes.Temperature
                dataLine.Color = New SolidColorBrush(Colors.Firebrick)
            Case LineTypes.Voltage
                dataLine.Color = New SolidColorBrush(Colors.Teal)
            Case LineTypes.Efficiency
                dataLine.Color = New SolidColorBrush(Colors.DarkViolet)
        End Select

        ' Types are recorded in a list, so adding a type twice creates two lines, and UpdateLine
        ' only feeds the first of them.
        addedTypes.Add(dataLine.Type)
        Me.Lines.Add(dataLine)
    End Sub

    Public Sub UpdateLine(ByVal Type As LineTypes, ByVal xVal As Double, ByVal yVal As Double)
        If addedTypes.Contains(Type) Then
            Dim dataLine As New DataLine
            Dim index As Integer = -1

            Dim selectedIndex As Integer = dgLines.SelectedIndex

            For Each l As DataLine In Me.Lines
                If l.Type = Type Then
                    ' The point is stored as a two-element array, x first then y.
                    l.Points.Add({xVal, yVal})
                    dataLine.IsVisible = l.IsVisible
                    dataLine.Color = l.Color
                    dataLine.Label = l.Label
                    dataLine.Points = l.Points
                    dataLine.Type = l.Type
                    dataLine.Maximum = l.Maximum

                    index = Me.Lines.IndexOf(l)
                    Exit For
                End If
            Next

            ' Replacing the item with a copy raises a replace notification, so the grid refreshes
            ' the row. The copy shares the same Points collection.
            Me.Lines(index) = dataLine
            update = False
            ' The replacement can disturb the grid's selection, so the saved index is restored
            ' with update off.
            dgLines.SelectedIndex = selectedIndex
            update = True
        End If
    End Sub

    Public Event LineRemoved As EventHandler
    Public Event LineAdded As EventHandler

End Class
