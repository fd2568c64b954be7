' Turns a relative resource path to an icon into one decoded frame for WPF binding. Convert reads
' the resource stream and decodes every frame of the icon. It keeps the last frame whose height
' equals the size parameter, or 16 when there is none, and otherwise falls back to the first
' frame. Any failure while loading or decoding returns Nothing, and ConvertBack always throws.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports System.IO
Imports System.Windows.Data
Imports System.Globalization

Public Class IconUriToImageConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object,
                            ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim strValue As String = CType(value, String)
        Dim size As Integer = 16
        If parameter IsNot Nothing Then
            ' This parse and the Uri construction run outside the Try, so a non-numeric parameter
            ' or a null value throws instead of returning Nothing.
            size = Integer.Parse(CType(parameter, String))
        End If
        Dim targetUri As New System.Uri(strValue, UriKind.Relative)
        Dim bmpFrame As BitmapFrame = Nothing

        Try

            Dim st As System.IO.Stream = Application.GetResourceStream(targetUri).Stream

            Dim decoder As New IconBitmapDecoder(st, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)

            For Each frame As BitmapFrame In decoder.Frames
                If frame.Height = size Then
                    bmpFrame = frame
                End If
            Next

            If bmpFrame Is Nothing AndAlso decoder.Frames.Count > 0 Then
                bmpFrame = decoder.Frames(0)
            End If

        Catch ex As System.Exception

        End Try

        Return bmpFrame

    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object,
                                ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
