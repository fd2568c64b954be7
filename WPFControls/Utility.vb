Imports System.IO
Imports System.Windows.Media.Imaging

''' <summary>
''' Images of a label kept as base64 text of PNG data, so they travel inside its XML; a new
''' label file's text encoded as the label export encodes it.
''' </summary>
Public Class Utility

    Public Shared Function Encode(ByVal text As String) As String
        Return ECM_Objects.UserMemory.Encode(text)
    End Function

    Public Shared Function ImageToBase64(ByVal image As BitmapSource) As String
        If image Is Nothing Then Return String.Empty
        Dim encoder As New PngBitmapEncoder
        encoder.Frames.Add(BitmapFrame.Create(image))
        Using ms As New MemoryStream
            encoder.Save(ms)
            Return Convert.ToBase64String(ms.ToArray)
        End Using
    End Function

    Public Shared Function ImageFromBase64(ByVal text As String) As BitmapImage
        If String.IsNullOrEmpty(text) Then Return Nothing
        Dim image As New BitmapImage
        image.BeginInit()
        image.CacheOption = BitmapCacheOption.OnLoad
        image.StreamSource = New MemoryStream(Convert.FromBase64String(text))
        image.EndInit()
        Return image
    End Function

End Class
