' Stands in for the serial line to the programming interface module: a TCP listener on 127.0.0.1
' that splits the byte stream into letter commands and V1, V2 and ClimateTalk frames, checks
' each frame's check bytes, and writes the device's answers back in the same framing.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class Server

    Public ReadOnly Device As Device
    Private m_Listener As TcpListener

    Public Sub New(ByVal device As Device)
        Me.Device = device
    End Sub

    ''' <summary>Listens on 127.0.0.1:port (0 picks a free port); returns the port.</summary>
    Public Function Start(ByVal port As Integer) As Integer
        m_Listener = New TcpListener(IPAddress.Loopback, port)
        m_Listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
        Return CType(m_Listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim client As TcpClient = m_Listener.AcceptTcpClient()
                Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            Try
                Do
                    Dim first As Byte = ReadBytes(s, 1)(0)
                    Dim reply() As Byte = Nothing
                    Select Case first
                        Case 1
                            reply = V1(s)
                        Case 97, 115
                            reply = V2(s, first)
                        Case 16
                            reply = ClimateTalk(s)
                        Case Else
                            Dim n As Integer = Device.LetterArguments(first)
                            If n < 0 Then Continue Do
                            Dim args() As Byte = ReadBytes(s, n)
                            If first = AscW("W"c) Then args = args.Concat(ReadBytes(s, args(2))).ToArray()
                            Dim data() As Byte = Device.Letter(ChrW(first), args)
                            If data IsNot Nothing Then reply = New Byte() {first, CByte(data.Length)}.Concat(data).ToArray()
                    End Select
                    If reply IsNot Nothing Then s.Write(reply, 0, reply.Length)
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            End Try
        End Using
    End Sub

    Private Shared Function ReadBytes(ByVal s As NetworkStream, ByVal count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = s.Read(buf, got, count - got)
            If n <= 0 Then Throw New IOException("closed")
            got += n
        End While
        Return buf
    End Function

    ''' <summary>Fletcher check bytes as the toolbox builds them for V2 packets.</summary>
    Public Shared Function Fletcher(ByVal frame() As Byte, ByVal count As Integer) As Byte()
        Dim a As Integer = 0, b As Integer = 0
        For i As Integer = 0 To count - 1
            a = (a + frame(i)) Mod 255
            b = (a + b) Mod 255
        Next
        Dim c1 As Integer = 255 - (a + b) Mod 255
        Return New Byte() {CByte(c1), CByte(255 - (a + c1) Mod 255)}
    End Function

    Private Shared Function Sum(ByVal frame() As Byte, ByVal count As Integer) As Byte()
        Dim total As Integer = frame.Take(count).Sum(Function(x) CInt(x))
        Return New Byte() {CByte(total Mod 256), CByte((total \ 256) And 255)}
    End Function

    ' 1, command, count, data, sum low, sum high
    Private Function V1(ByVal s As NetworkStream) As Byte()
        Dim head() As Byte = New Byte() {1}.Concat(ReadBytes(s, 2)).ToArray()
        Dim frame() As Byte = head.Concat(ReadBytes(s, head(2) + 2)).ToArray()
        Dim body As Integer = frame.Length - 2
        If Not Sum(frame, body).SequenceEqual(frame.Skip(body)) Then Return Nothing
        Dim data() As Byte = Device.Motor(0, frame(1), frame.Skip(3).Take(head(2)).ToArray())
        If data Is Nothing Then Return Nothing
        Dim r() As Byte = New Byte() {1, frame(1), CByte(data.Length)}.Concat(data).ToArray()
        Return r.Concat(Sum(r, r.Length)).ToArray()
    End Function

    ' device, length, 2, address, command, data, check 1, check 2, 13
    Private Function V2(ByVal s As NetworkStream, ByVal deviceCode As Byte) As Byte()
        Dim length As Byte = ReadBytes(s, 1)(0)
        If length < 8 Then Return Nothing
        Dim frame() As Byte = New Byte() {deviceCode, length}.Concat(ReadBytes(s, length - 2)).ToArray()
        Dim body As Integer = length - 3
        If Not Fletcher(frame, body).SequenceEqual(frame.Skip(body).Take(2)) OrElse frame(length - 1) <> 13 Then Return Nothing
        Dim data() As Byte
        If deviceCode = 115 Then
            ' The SCT answers only its hardware-information request, with what the motor would.
            data = If(frame(4) = AscW("h"c), Device.Motor(0, frame(4), {}), Nothing)
        Else
            data = Device.Motor(frame(3), frame(4), frame.Skip(5).Take(length - 8).ToArray())
        End If
        If data Is Nothing Then Return Nothing
        Dim r() As Byte = New Byte() {deviceCode, CByte(data.Length + 8), 2, frame(3), frame(4)}.Concat(data).ToArray()
        Return r.Concat(Fletcher(r, r.Length)).Concat({CByte(13)}).ToArray()
    End Function

    ' node, source, command, count, data, check 1, check 2
    Private Function ClimateTalk(ByVal s As NetworkStream) As Byte()
        Dim head() As Byte = New Byte() {16}.Concat(ReadBytes(s, 3)).ToArray()
        Dim frame() As Byte = head.Concat(ReadBytes(s, head(3) + 2)).ToArray()
        Dim body As Integer = frame.Length - 2
        If Not Fletcher(frame, body).SequenceEqual(frame.Skip(body)) Then Return Nothing
        Dim data() As Byte = Device.Motor(0, frame(2), frame.Skip(4).Take(head(3)).ToArray())
        If data Is Nothing Then Return Nothing
        Dim r() As Byte = New Byte() {16, frame(1), frame(2), CByte(data.Length)}.Concat(data).ToArray()
        Return r.Concat(Fletcher(r, r.Length)).ToArray()
    End Function

End Class
