' Stands in for the programming interface module, test interface box and motor on a serial port.
' Usage: mono EcmDevice.exe [port] [image-file]
'   port        TCP port on 127.0.0.1 (default 5150); point the COMMADDRESS setting at 127.0.0.1:port
'   image-file  16384-byte memory image to start from (default: a blank image with a V2 motor's identity)
Module Program

    Sub Main(ByVal args() As String)
        Dim device As New Device()
        If args.Length > 1 Then
            Dim bytes() As Byte = File.ReadAllBytes(args(1))
            Array.Copy(bytes, device.Image, Math.Min(bytes.Length, Device.ImageSize))
        End If
        Dim port As Integer = New Server(device).Start(If(args.Length > 0, Integer.Parse(args(0)), 5150))
        Console.WriteLine("EcmDevice listening on 127.0.0.1:" & port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
