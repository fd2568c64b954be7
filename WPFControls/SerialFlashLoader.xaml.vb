' Copies the saved COM port setting into the serial control when the loader loads.
Imports System.Windows

Public Class SerialFlashLoader
    Private PortNo As Integer

    Private Sub SerialFlashLoader_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        UCSerial.CommPort = My.MySettings.Default.COMMPORT
    End Sub
End Class
