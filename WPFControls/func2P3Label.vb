' Builds a printable label layout from an ECM_Model_2P3 and returns it as a serialized
' DrawablePicture. Every line of model.Label is measured on the default printer's measurement
' graphics, and FindStringSize picks the largest Tahoma size that fits each one. The smallest of
' those sizes is shared by all body rows. An optional header row chosen by the LabelOpts flags
' comes next, then one row per label line. The last line can become a barcode. Set the size and
' option properties before calling, since layout reads them directly.
Imports FentaFen.Reports
Imports R_T_E
Imports ECM_Objects
Imports System.Drawing
Imports System.Windows.Media


Public Class func2P3Label

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copied onto the barcode row as its symbology; Code39 unless changed.
    ''' </summary>
    Private _Symbology As DrawableBarcode.ZALVOLORSymbologies = DrawableBarcode.ZALVOLORSymbologies.Code39
    Public Property Symbology() As DrawableBarcode.ZALVOLORSymbologies
        Get
            Return _Symbology
        End Get
        Set(ByVal value As DrawableBarcode.ZALVOLORSymbologies)
            _Symbology = value
        End Set
    End Property
    Private _LabelLocation As String
    Public Property LabelLocation() As String
        Get
            Return _LabelLocation
        End Get
        Set(ByVal value As String)
            _LabelLocation = value
        End Set
    End Property
    ''' <summary>
    ''' LabelWidth and LabelHeight are multiplied by 100 wherever they are compared with measured
    ''' text or turned into coordinates. They are also written unscaled as the final page size.
    ''' </summary>
    Private _LabelWidth As Double
    Public Property LabelWidth() As Double
        Get
            Return _LabelWidth
        End Get
        Set(ByVal value As Double)
            _LabelWidth = value
        End Set
    End Property
    Private _LabelHeight As Double
    Public Property LabelHeight() As Double
        Get
            Return _LabelHeight
        End Get
        Set(ByVal value As Double)
            _LabelHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Read only when BarCodeOpts is Custom.
    ''' </summary>
    Private _CustomBarCode As String
    Public Property CustomBarCode() As String
        Get
            Return _CustomBarCode
        End Get
        Set(ByVal value As String)
            _CustomBarCode = value
        End Set
    End Property
    ''' <summary>
    ''' Treated as bit flags: each header item is tested with And, so several items can be combined,
    ''' and None skips the header row entirely.
    ''' </summary>
    Private _labelOptions As ctlLabelPrinting.LabelOptions
    Public Property LabelOpts() As ctlLabelPrinting.LabelOptions
        Get
            Return _labelOptions
        End Get
        Set(ByVal value As ctlLabelPrinting.LabelOptions)
            _labelOptions = value
        End Set
    End Property
    ''' <summary>
    ''' None, like BarCodeType Off, keeps the last label line as plain text instead of a barcode.
    ''' </summary>
    Private _barCodeOptions As ctlLabelPrinting.BarCodeOptions
    Public Property BarCodeOpts() As ctlLabelPrinting.BarCodeOptions
        Get
            Return _barCodeOptions
        End Get
        Set(ByVal value As ctlLabelPrinting.BarCodeOptions)
            _barCodeOptions = value
        End Set
    End Property
    Private _barCodeType As ctlLabelPrinting.BarCodeTypes = ctlLabelPrinting.BarCodeTypes.Code
    Public Property BarCodeType() As ctlLabelPrinting.BarCodeTypes
        Get
            Return _barCodeType
        End Get
        Set(ByVal value As ctlLabelPrinting.BarCodeTypes)
            _barCodeType = value
        End Set
    End Property


    ''' <summary>
    ''' Tries Tahoma sizes from 25 downward and returns the first whose measured width is below the
    ''' limit passed in times 100, minus 20. Example: a limit of 2 gives 180; text 210 wide at size
    ''' 25 and 175 wide at 22 returns 22. If nothing down to 4 fits, the loop ends at 3 and returns
    ''' 3, so the result is always between 3 and 25. The parameter shadows the LabelWidth property,
    ''' and callers pass either the label's height or its width.
    ''' </summary>
    Private Function FindStringSize(ByVal value As String, ByVal g As Graphics, ByVal LabelWidth As Double) As Integer
        Dim strFormat As New StringFormat()
        strFormat.Alignment = StringAlignment.Near
        strFormat.LineAlignment = StringAlignment.Near
        strFormat.Trimming = StringTrimming.Character

        Dim intFontSize As Integer = 25
        While intFontSize > 3
            Dim rInfoStringSize As Size
            Using fntMeasure As New Font("Tahoma", intFontSize)
                ' Each trial font is disposed right after measuring because only its width is
                ' needed.
                rInfoStringSize = g.MeasureString(value, fntMeasure, New PointF(0, 0), strFormat).ToSize()
            End Using
            If rInfoStringSize.Width < (LabelWidth * 100 - 20) Then
                Return intFontSize
            End If
            intFontSize -= 1

        End While

        Return intFontSize
    End Function

    Public Function Create2P3Label(ByVal model As ECM_Model_2P3, ByVal FileName As String) As String
        Dim sz As Size
        ' With all margins zero, the margin terms in the offset formulas below add nothing, but
        ' changing them here shifts every row.
        Dim rPrintData As New DrawablePicture()
        rPrintData.PageSettings_MarginBottom = 0
        rPrintData.PageSettings_MarginLeft = 0
        rPrintData.PageSettings_MarginRight = 0
        rPrintData.PageSettings_MarginTop = 0
        Dim SZF As SizeF
        Dim TestPrintDoc2P3 As New Printing.PrintDocument()
        rPrintData.PageSettings_Landscape = True
        ' Stays False if reading the default printer's page settings throws. It drives both the
        ' vertical-space formula and the final page size.
        Dim bLandScape As Boolean = False
        Try
            bLandScape = TestPrintDoc2P3.DefaultPageSettings.Landscape
        Catch ex As Exception

        End Try


        Dim drawString As String


        ' All measuring uses the default printer's measurement graphics, so text sizes come out in
        ' the printer's units; it is disposed after the second pass.
        Dim graphics As Graphics = TestPrintDoc2P3.DefaultPageSettings.PrinterSettings.CreateMeasurementGraphics()
        'Figure out minumum font size of all the strings 
        Dim intMaxStringWidth As Integer = 0
        Dim intTotalStringHeight As Double = 0.0
        Dim intNumberOfLabelLines As Integer = 0
        Dim intMinumumStringFontSize As Integer = Int32.MaxValue
        ' First pass: pick a fitting size for each line, keep the running minimum, and sum the
        ' measured heights. Each line is measured at the minimum found so far, not the final one.
        ' Example: fits of 20 then 14 measure the first line at 20 and the second at 14.
        For Each s As String In model.Label
            'Determine Post text boxes
            Dim strFormat As New StringFormat()
            strFormat.Alignment = StringAlignment.Near
            strFormat.LineAlignment = StringAlignment.Near
            strFormat.Trimming = StringTrimming.Character

            ' determine how to fit the lines so they will fit.
            Dim intFontSize As Integer = 0
            ' In portrait, the longer label dimension is passed as the width limit, which matches
            ' the page swap at the end, where a taller label is laid out sideways.
            If TestPrintDoc2P3.DefaultPageSettings.Landscape = False Then
                If LabelHeight > LabelWidth Then
                    intFontSize = FindStringSize(s, graphics, LabelHeight)
                Else
                    intFontSize = FindStringSize(s, graphics, LabelWidth)
                End If
            Else
                intFontSize = FindStringSize(s, graphics, LabelWidth)
            End If


            ' Because FindStringSize never returns less than 3, the minimum minus 2 used for the
            ' header and the first line stays at least 1.
            If intFontSize < intMinumumStringFontSize Then
                intMinumumStringFontSize = intFontSize
            End If

            SZF = graphics.MeasureString(s, New Font("Tahoma", intMinumumStringFontSize), New PointF(0, 0), strFormat)
            sz = SZF.ToSize()
            intTotalStringHeight += sz.Height
            intNumberOfLabelLines += 1
            If sz.Width + 25 > intMaxStringWidth Then
                intMaxStringWidth = sz.Width + 25
            End If
        Next
        Dim intFirstLineFontSize As Integer
        If TestPrintDoc2P3.DefaultPageSettings.Landscape = False Then
            If LabelHeight > LabelWidth Then
                ' model.Label(0) throws when Label is empty, so at least one line is required.
                intFirstLineFontSize = FindStringSize(model.Label(0), graphics, LabelHeight)
            Else
                intFirstLineFontSize = FindStringSize(model.Label(0), graphics, LabelWidth)
            End If
        Else
            intFirstLineFontSize = FindStringSize(model.Label(0), graphics, LabelWidth)

        End If


        Dim blLargeFont As Boolean = False

        ' A quarter of the vertical space left after all the text becomes the shared top offset of
        ' every row. Example: height 1.5, zero margins and a total text height of 90 give (150 -
        ' 90) / 4 = 15. In portrait with a taller label, the width serves as the vertical extent.
        ' Text taller than the label makes this negative.
        Dim intLastLineY2 As Double
        If bLandScape = False Then
            If LabelHeight > LabelWidth Then
                intLastLineY2 = (LabelWidth * 100 - rPrintData.PageSettings_MarginTop - rPrintData.PageSettings_MarginBottom - intTotalStringHeight) / 4
            Else
                intLastLineY2 = (LabelHeight * 100 - rPrintData.PageSettings_MarginTop - rPrintData.PageSettings_MarginBottom - intTotalStringHeight) / 4
            End If
        Else
            intLastLineY2 = (LabelHeight * 100 - rPrintData.PageSettings_MarginTop - rPrintData.PageSettings_MarginBottom - intTotalStringHeight) / 4
        End If

        Dim y As Double = 0.0

        ' Header items share one row at the current y and are placed left to right, each starting
        ' where the previous one ended. Starting at 10 matches the left edge of the body rows.
        If Not LabelOpts = ctlLabelPrinting.LabelOptions.None Then

            Dim StartXPos As Double = 10.0
            If (LabelOpts And ctlLabelPrinting.LabelOptions.Location) = ctlLabelPrinting.LabelOptions.Location Then

                Dim LocationLabel As New DrawableText(DrawableText.TextContentType.Fixed, LabelLocation, Colors.Black, 0, 0, 1, 1)

                ' determine how to fit the lines so they will fit.
                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character

                If blLargeFont = True Then
                    SZF = graphics.MeasureString(LabelLocation, New Font("Tahoma", intFirstLineFontSize), New PointF(0, 0), strFormat)
                    LocationLabel.Font = New Font("Tahoma", intFirstLineFontSize)
                Else
                    ' Header text uses two points less than the shared size, like the first body
                    ' line.
                    SZF = graphics.MeasureString(LabelLocation, New Font("Tahoma", intMinumumStringFontSize - 2), New PointF(0, 0), strFormat)
                    LocationLabel.Font = New Font("Tahoma", intMinumumStringFontSize - 2)
                End If

                sz = SZF.ToSize()
                LocationLabel.FontColor = Colors.Black
                LocationLabel.X1 = StartXPos
                ' Y1 is the row top: y plus the shared offset plus half the top margin. Y2
                ' stretches the box toward the label's bottom instead of stopping at the text
                ' height.
                LocationLabel.Y1 = y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2
                LocationLabel.X2 = StartXPos + sz.Width
                LocationLabel.Y2 = LabelHeight * 100 - y - 25 + LocationLabel.Y1
                rPrintData.Add(LocationLabel)
                StartXPos += sz.Width
            End If

            'Date
            If (LabelOpts And ctlLabelPrinting.LabelOptions.LabelDate) = ctlLabelPrinting.LabelOptions.LabelDate Then

                ' The text is only the CurrentDate content type's name, so the width is reserved
                ' by measuring a fixed sample date text instead.
                Dim DateLabel As New DrawableText(DrawableText.TextContentType.CurrentDate, "CurrentDate", Colors.Black, 0, 0, 1, 1)

                ' determine how to fit the lines so they will fit.
                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character

                If blLargeFont = True Then
                    SZF = graphics.MeasureString("12/12/2012", New Font("Tahoma", intFirstLineFontSize), New PointF(0, 0), strFormat)
                    DateLabel.Font = New Font("Tahoma", intFirstLineFontSize)
                Else
                    SZF = graphics.MeasureString("12/12/2012", New Font("Tahoma", intMinumumStringFontSize - 2), New PointF(0, 0), strFormat)
                    DateLabel.Font = New Font("Tahoma", intMinumumStringFontSize - 2)
                End If


                sz = SZF.ToSize()
                DateLabel.FontColor = Colors.Black
                DateLabel.X1 = StartXPos
                DateLabel.Y1 = y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2
                DateLabel.X2 = StartXPos + sz.Width
                DateLabel.Y2 = LabelHeight * 100 - y - 25 + DateLabel.Y1
                rPrintData.Add(DateLabel)
                StartXPos += sz.Width
            End If

            'file name
            If (LabelOpts And ctlLabelPrinting.LabelOptions.FileName) = ctlLabelPrinting.LabelOptions.FileName Then
                Dim fi As New IO.FileInfo(FileName)

                ' Keeps the text before the first dot: "Pump.v2.lbl" gives "Pump".
                drawString = fi.Name.Split(".")(0)   'Put File

                Dim FileNameLabel As New DrawableText(DrawableText.TextContentType.Fixed, drawString, Colors.Black, 0, 0, 1, 1)

                ' determine how to fit the lines so they will fit.
                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character

                If blLargeFont = True Then
                    SZF = graphics.MeasureString(drawString, New Font("Tahoma", intFirstLineFontSize), New PointF(0, 0), strFormat)
                    FileNameLabel.Font = New Font("Tahoma", intFirstLineFontSize)
                Else
                    SZF = graphics.MeasureString(drawString, New Font("Tahoma", intMinumumStringFontSize - 2), New PointF(0, 0), strFormat)
                    FileNameLabel.Font = New Font("Tahoma", intMinumumStringFontSize - 2)
                End If


                sz = SZF.ToSize()
                FileNameLabel.FontColor = Colors.Black
                FileNameLabel.X1 = StartXPos
                FileNameLabel.Y1 = y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2
                FileNameLabel.X2 = StartXPos + sz.Width
                FileNameLabel.Y2 = LabelHeight * 100 - y - 25 + FileNameLabel.Y1
                rPrintData.Add(FileNameLabel)
                ' After the file name and the serial number, the next item is also pushed right by
                ' intLastLineY2 as extra spacing; after location and date it is not.
                StartXPos += sz.Width + intLastLineY2
            End If

            'serial Number
            If (LabelOpts And ctlLabelPrinting.LabelOptions.SerialNumber) = ctlLabelPrinting.LabelOptions.SerialNumber Then

                ' The serial number's width is reserved by measuring the word SerialNumber itself.
                Dim SerialNumberLabel As New DrawableText(DrawableText.TextContentType.SerialNumber, "SerialNumber", Colors.Black, 0, 0, 1, 1)

                ' determine how to fit the lines so they will fit.
                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character

                If blLargeFont = True Then
                    SZF = graphics.MeasureString("SerialNumber", New Font("Tahoma", intFirstLineFontSize), New PointF(0, 0), strFormat)
                    SerialNumberLabel.Font = New Font("Tahoma", intFirstLineFontSize)
                Else
                    SZF = graphics.MeasureString("SerialNumber", New Font("Tahoma", intMinumumStringFontSize - 2), New PointF(0, 0), strFormat)
                    SerialNumberLabel.Font = New Font("Tahoma", intMinumumStringFontSize - 2)
                End If


                sz = SZF.ToSize()
                SerialNumberLabel.FontColor = Colors.Black
                SerialNumberLabel.X1 = StartXPos
                SerialNumberLabel.Y1 = y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2
                SerialNumberLabel.X2 = StartXPos + sz.Width
                SerialNumberLabel.Y2 = LabelHeight * 100 - y - 25 + SerialNumberLabel.Y1
                rPrintData.Add(SerialNumberLabel)
                StartXPos += sz.Width + intLastLineY2
            End If
            ' y advances by the height of the last item measured, so body rows start below the
            ' header. If LabelOpts matches none of the four flags, that height comes from the
            ' first pass's last line.
            y += sz.Height
        End If


        For Each s As String In model.Label
            'Determine Post text boxes


            If Array.IndexOf(model.Label, s) = model.Label.Count - 1 AndAlso BarCodeOpts <> ctlLabelPrinting.BarCodeOptions.None AndAlso BarCodeType <> ctlLabelPrinting.BarCodeTypes.Off Then
                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character

                SZF = graphics.MeasureString(s, New Font("Tahoma", intMinumumStringFontSize), New PointF(0, 0), strFormat)
                sz = SZF.ToSize()
                Dim rPrintData_txt As New DrawableBarcode
                rPrintData_txt.X1 = 10
                rPrintData_txt.Y1 = y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2
                ' The barcode spans from x 10 to 25 short of the scaled label width; its vertical
                ' box follows the same rule as the header items.
                rPrintData_txt.X2 = LabelWidth * 100 - 25
                rPrintData_txt.Y2 = LabelHeight * 100 - y - 25 + rPrintData_txt.Y1
                ' Any BarCodeOpts value other than these three leaves Code unset.
                Select Case BarCodeOpts
                    Case ctlLabelPrinting.BarCodeOptions.FileName
                        rPrintData_txt.Code = New IO.FileInfo(FileName).Name.Split(".")(0)  'Put File Name
                    Case ctlLabelPrinting.BarCodeOptions.LastLine
                        ' Only trailing spaces are removed; leading spaces stay in the barcode
                        ' data.
                        rPrintData_txt.Code = s.TrimEnd(" ")  'Put last line of code
                    Case ctlLabelPrinting.BarCodeOptions.Custom
                        rPrintData_txt.Code = CustomBarCode   'Add Custum Text
                End Select
                rPrintData_txt.Symbology = Symbology
                rPrintData.Drawables.Add(rPrintData_txt)
                ' The barcode row still advances y by the text's height at the shared size, the
                ' same as a text row would.
                y += sz.Height
            Else

                Dim strFormat As New StringFormat()
                strFormat.Alignment = StringAlignment.Near
                strFormat.LineAlignment = StringAlignment.Near
                strFormat.Trimming = StringTrimming.Character
                If Array.IndexOf(model.Label, s) = 0 Then
                    If blLargeFont = True Then
                        SZF = graphics.MeasureString(s, New Font("Tahoma", intFirstLineFontSize), New PointF(0, 0), strFormat)
                    Else
                        SZF = graphics.MeasureString(s, New Font("Tahoma", intMinumumStringFontSize - 2), New PointF(0, 0), strFormat)
                    End If
                Else
                    SZF = graphics.MeasureString(s, New Font("Tahoma", intMinumumStringFontSize), New PointF(0, 0), strFormat)
                End If
                sz = SZF.ToSize()
                Dim rPrintData_txt As DrawableText
                ' These exact placeholder tokens become dynamic content types, with the token's
                ' name stored as text. Any other string prints as written. Each box runs from x 10
                ' to the measured width plus 25, and Y2 leaves out the half top margin that Y1
                ' includes.
                Select Case s
                    Case "<TextFromFile1>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile1, "TextFromFile1", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TextFromFile2>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile2, "TextFromFile2", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TextFromFile3>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile3, "TextFromFile3", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TextFromFile4>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile4, "TextFromFile4", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TextFromFile5>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile5, "TextFromFile5", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TextFromFile6>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TextFromFile6, "TextFromFile6", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case "<TransactionInfo>"
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.TransactionInfo, "TransactionInfo", Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                    Case Else
                        rPrintData_txt = New DrawableText(DrawableText.TextContentType.Fixed, s, Colors.Black, 10, y + intLastLineY2 + rPrintData.PageSettings_MarginTop / 2, sz.Width + 25, y + intLastLineY2 + sz.Height)
                End Select

                ' The first line gets two points below the shared size and the others get the
                ' shared size, matching how each was measured above.
                If Array.IndexOf(model.Label, s) = 0 Then
                    If blLargeFont = True Then
                        rPrintData_txt.Font = New Font("Tahoma", intFirstLineFontSize)
                    Else
                        rPrintData_txt.Font = New Font("Tahoma", intMinumumStringFontSize - 2)

                    End If
                Else
                    rPrintData_txt.Font = New Font("Tahoma", intMinumumStringFontSize)
                End If

                rPrintData_txt.FontColor = Colors.Black
                ' Every body text row is marked EditMode; header items and the barcode are not.
                rPrintData_txt.EditMode = True

                rPrintData.Drawables.Add(rPrintData_txt)
                y += sz.Height
            End If
        Next
        graphics.Dispose()
        rPrintData.PageSettings_Landscape = False        'Versalink PPLA Returns a 0 or 1 ? so must flip to get lanscape on.
        ' In portrait with a taller label, height and width are swapped, matching the dimension
        ' choices above. Example: a 1 by 3 label gives page height 1 and width 3. Otherwise the
        ' sizes are stored as given.
        If bLandScape = False Then
            If LabelHeight > LabelWidth Then
                rPrintData.PageSettings_Height = LabelWidth
                rPrintData.PageSettings_Width = LabelHeight
            Else
                rPrintData.PageSettings_Height = LabelHeight
                rPrintData.PageSettings_Width = LabelWidth
            End If
        Else
            rPrintData.PageSettings_Height = LabelHeight
            rPrintData.PageSettings_Width = LabelWidth
        End If
        Return rPrintData.Serialize()
    End Function
    ''' <summary>
    ''' Delegates unchanged, so its output is identical to Create2P3Label.
    ''' </summary>
    Public Function Create2P3LabelDistributor(ByVal model As ECM_Model_2P3, ByVal FileName As String) As String
        Return Create2P3Label(model, FileName)
    End Function

    ''' <summary>
    ''' Also delegates unchanged to Create2P3Label.
    ''' </summary>
    Public Function Create2P3LabelReplacement(ByVal model As ECM_Model_2P3, ByVal FileName As String) As String
        Return Create2P3Label(model, FileName)
    End Function

End Class
