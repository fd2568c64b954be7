''' <summary>
''' Asks where a new byte goes in the message: a position from 0 (before the first byte) to
''' ByteCount (after the last one).
''' </summary>
Public Class frmInsBytePos

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ByteCount() As Integer
        Get
            Return CInt(nudPosition.Maximum)
        End Get
        Set(ByVal Value As Integer)
            nudPosition.Maximum = Value
            nudPosition.Value = Value
        End Set
    End Property

    Public ReadOnly Property BytePostion() As Integer
        Get
            Return CInt(nudPosition.Value)
        End Get
    End Property

End Class
