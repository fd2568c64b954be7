' Stand-in for Neodynamic Barcode Professional (Neodynamic.WinControls.BarcodeProfessional): renders the
' barcode image with ZXing.Net. ZXing.Net has no POSTNET writer, so that symbology throws.

Imports ZXing

Public Enum Symbology
    Code39
    Code93
    Code128
    Code2of5Interleaved
    CodaBar
    PostNet
    Ean13
    Ean8
    DataMatrix
End Enum

Public Enum Code128
    Auto
    Auto_C_A_B
End Enum

Public Class BarcodeProfessional

    Public Shared Property LicenseOwner As String
    Public Shared Property LicenseKey As String

    Public Property Symbology As Symbology = Symbology.Code39
    Public Property Code128CharSet As Code128 = Code128.Auto
    Public Property Code As String = ""
    Public Property DisplayCode As Boolean = True
    ''' <summary>
    ''' DisplayChecksum, DisplayStartStopChar and Code128CharSet are never read by Render, so here
    ''' they leave the image unchanged; Barcode Professional uses them for the checksum and
    ''' start/stop characters in the text and for the Code 128 character set.
    ''' </summary>
    Public Property DisplayChecksum As Boolean
    Public Property DisplayStartStopChar As Boolean

    ''' <summary>The barcode at its natural size (module width 1 pixel, 1D bars 50 pixels high).</summary>
    Public Function GetBarcodeImage() As Bitmap
        Return Render(0, If(Symbology = Symbology.DataMatrix, 0, 50))
    End Function

    ''' <summary>The barcode drawn to fill sizeInches at the given dots per inch.</summary>
    Public Function GetBarcodeImage(dpi As Single, sizeInches As SizeF) As Bitmap
        Dim bmp As Bitmap = Render(CInt(sizeInches.Width * dpi), CInt(sizeInches.Height * dpi))
        bmp.SetResolution(dpi, dpi)
        Return bmp
    End Function

    Private Function Render(width As Integer, height As Integer) As Bitmap
        Dim writer As New BarcodeWriter With {.Format = ZXingFormat()}
        writer.Options.Width = width
        writer.Options.Height = height
        writer.Options.Margin = 0
        writer.Options.PureBarcode = Not DisplayCode
        Return writer.Write(Code)
    End Function

    Private Function ZXingFormat() As BarcodeFormat
        Select Case Symbology
            Case Symbology.Code39 : Return BarcodeFormat.CODE_39
            Case Symbology.Code93 : Return BarcodeFormat.CODE_93
            Case Symbology.Code128 : Return BarcodeFormat.CODE_128
            Case Symbology.Code2of5Interleaved : Return BarcodeFormat.ITF
            Case Symbology.CodaBar : Return BarcodeFormat.CODABAR
            Case Symbology.Ean13 : Return BarcodeFormat.EAN_13
            Case Symbology.Ean8 : Return BarcodeFormat.EAN_8
            Case Symbology.DataMatrix : Return BarcodeFormat.DATA_MATRIX
            Case Else : Throw New NotSupportedException(Symbology.ToString & " is not rendered by this stand-in.")
        End Select
    End Function
End Class
