' Pairs a point symbol style with a label text, colour and font for one legend entry.
Imports System.Windows
Imports System.Drawing.Drawing2D

Public Class Legend
    Public Event ObjectChanged(sender As Legend)

    Public Property Symbol As Point.StyleOptions
    Public Property Label As String
    Public Property LabelColor As Color = Color.Black
    ''' <summary>
    ''' Each instance creates its own bold font.
    ''' </summary>
    Public Property LabelFont As New Font("Tahoma", 10, FontStyle.Bold, GraphicsUnit.Point)

    Sub New(symbol As Point.StyleOptions, label As String)
        Me.Label = label
        Me.Symbol = symbol
    End Sub
End Class
