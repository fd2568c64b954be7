' Stand-in for the serial box flash loader control (SerialBoxFlashLoaderControlLibrary): a host
' panel that takes the COM port it is to use. The flashing itself is a device job and is not here.

Public Class SerialBoxFlashLoaderControl
    Inherits UserControl

    Private ReadOnly _port As New TextBlock

    Public Sub New()
        Content = _port
        CommPort = 1
    End Sub

    Public Property CommPort As Integer
        Get
            Return CInt(_port.Tag)
        End Get
        Set(value As Integer)
            _port.Tag = value
            _port.Text = "COM" & value
        End Set
    End Property
End Class
