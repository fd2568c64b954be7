' Holds one X, Y point as Doubles and raises ObjectChanged on every assignment, even when the
' value is unchanged.
Imports System.Drawing.Drawing2D

Public Class Coordinate
    Public Event ObjectChanged(sender As Coordinate)
    Public Property X As Double
        Get
            X = m_x
        End Get
        Set
            m_x = Value
            RaiseEvent ObjectChanged(Me)
        End Set
    End Property
    Public Property Y As Double
        Get
            Y = m_y
        End Get
        Set
            m_y = Value
            RaiseEvent ObjectChanged(Me)
        End Set
    End Property

    Private m_x As Double
    Private m_y As Double

    Sub New(ByVal x As Single, ByVal y As Single)
        ' Routing through the properties raises two events before any handler can be attached.
        Me.X = x
        Me.Y = y
    End Sub
End Class
