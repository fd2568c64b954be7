Imports System.Windows.Media

Public Class DataLine

    Private _isVisible As Boolean = False
    Public Property IsVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property

    Private _label As String = String.Empty
    Public Property Label() As String
        Get
            Return _label
        End Get
        Set(ByVal value As String)
            _label = value
        End Set
    End Property

    Private _color As SolidColorBrush
    Public Property Color() As SolidColorBrush
        Get
            Return _color
        End Get
        Set(ByVal value As SolidColorBrush)
            _color = value
        End Set
    End Property

    Private _points As New List(Of Double())
    Public Property Points() As List(Of Double())
        Get
            Return _points
        End Get
        Set(ByVal value As List(Of Double()))
            _points = value
        End Set
    End Property

    Private _maximum As Integer = 100
    Public Property Maximum() As Integer
        Get
            Return _maximum
        End Get
        Set(ByVal value As Integer)
            If value < 100 Then
                _maximum = 100
            ElseIf value > 15000 Then
                _maximum = 15000
            Else
                _maximum = value
            End If
        End Set
    End Property

    Public ReadOnly Property Min() As Double
        Get
            If Points.Count > 0 Then
                Return Points.Min(Function(p) p(1))
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Last() As Double
        Get
            If Points.Count > 0 Then
                Return Points(Points.Count - 1)(1)
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Max() As Double
        Get
            If Points.Count > 0 Then
                Return Points.Max(Function(p) p(1))
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Avg() As Double
        Get
            If Points.Count > 0 Then
                Return Math.Round(Points.Average(Function(p) p(1)), 4)
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Samples() As Integer
        Get
            Return Points.Count
        End Get
    End Property

    Private _type As LineTypes = LineTypes.Speed
    Public Property Type() As LineTypes
        Get
            Return _type
        End Get
        Set(ByVal value As LineTypes)
            _type = value
        End Set
    End Property

End Class
