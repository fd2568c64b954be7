''' <summary>
''' Holds a stored report's metadata and its Definition text, turns a definition string into a
''' DrawablePicture, and writes Definition to a file. Load is Shared and reads only the XML string
''' it is given. If a Report element is present, it rebuilds the page settings and turns each Field
''' into an image, barcode or text drawable. Otherwise it hands the whole string to
''' DrawablePicture.Deserialize. Save is an instance method that writes Utility.Encode of Definition
''' to a path and reports any failure as False instead of throwing. The two methods share no state.
''' </summary>
Public Class Report

    ''' <summary>
    ''' The explicit values 0 and 1 fix the integer each mode converts to and from.
    ''' </summary>
    Enum ReportModeOption
        SingleScreen = 0
        AnyScreen = 1
    End Enum

    Private _Id As Integer = 0
    Public ReadOnly Property Id() As Integer
        Get
            Return _Id
        End Get
    End Property

    Public Name As String = ""
    Public Description As String = ""
    ''' <summary>
    ''' Definition has no initializer, so it is Nothing until assigned; it is the only member Save
    ''' writes to disk.
    ''' </summary>
    Public Definition As String
    Public ReportMode As Report.ReportModeOption = ReportModeOption.AnyScreen
    Public ScreenId As Integer = 0
    Public CreatorUserId As Integer
    Private _CreatorUserName As String
    Public ReadOnly Property CreatorUserName As String
        Get
            Return _CreatorUserName
        End Get
    End Property
    Public CreateDate As DateTime
    Public UpdateDate As DateTime
    Public LastUseDate As DateTime

    Public IsActive As Boolean = False

    Private _ErrorMessage As String
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Nothing in the conversion path is caught. A legacy definition that lacks a Layout, Font or
    ''' Fields element, holds non-numeric measurements or has an empty BarCode value throws to the
    ''' caller.
    ''' </summary>
    Public Shared Function Load(ByVal xml_Definition As String, ByVal report_Designer As LabelEditor) As DrawablePicture

        ' Starts empty; the conversion branch fills this instance, while the other branch replaces
        ' it with the object Deserialize returns.
        Dim drawablePicture As New DrawablePicture()

        Dim isLegacy As Boolean = False

        Dim xmlDoc As System.Xml.XmlDocument
        xmlDoc = New System.Xml.XmlDocument()
        ' LoadXml rejects malformed text with an XmlException, which propagates to the caller.
        xmlDoc.LoadXml(xml_Definition)

        ' GetElementsByTagName searches every descendant, so a Report element at any depth selects
        ' the conversion branch. Indexing past the end of the list yields Nothing rather than
        ' throwing, which is what makes the IsNot Nothing test work.
        Dim reportElement As System.Xml.XmlElement = CType(xmlDoc.GetElementsByTagName("Report")(0), System.Xml.XmlElement)
        If reportElement IsNot Nothing Then
            isLegacy = True
        End If

        If isLegacy = True Then

            'This is a VB6 Report - Convert it

            Dim factor As Double = 1440.0

            ' Each lookup takes the first matching element anywhere under Report in document
            ' order, and a missing one leaves Nothing that fails on first use below. The Font
            ' lookup can land on a field's own Font if no report-level Font comes earlier.
            Dim layoutElement As System.Xml.XmlElement = CType(reportElement.GetElementsByTagName("Layout")(0), System.Xml.XmlElement)
            Dim fontElement As System.Xml.XmlElement = CType(reportElement.GetElementsByTagName("Font")(0), System.Xml.XmlElement)
            Dim fieldsElement As System.Xml.XmlElement = CType(reportElement.GetElementsByTagName("Fields")(0), System.Xml.XmlElement)

            'Determine PageSettings
            drawablePicture.PageSettings_Kind = System.Drawing.Printing.PaperKind.Custom
            drawablePicture.PageSettings_CustomName = "ZALVOLOR Custom Label"

            ' Every stored length is divided by factor. CustomWidth wins over Width, and if
            ' neither exists width stays 0. Double.Parse follows the current culture, so any
            ' decimal separator in the stored text must match it.
            Dim width As Double
            If layoutElement.GetElementsByTagName("CustomWidth").Count > 0 Then
                width = Double.Parse(layoutElement.GetElementsByTagName("CustomWidth")(0).InnerText) / factor
            ElseIf layoutElement.GetElementsByTagName("Width").Count > 0 Then
                width = Double.Parse(layoutElement.GetElementsByTagName("Width")(0).InnerText) / factor
            End If

            Dim height As Double
            If layoutElement.GetElementsByTagName("CustomHeight").Count > 0 Then
                height = Double.Parse(layoutElement.GetElementsByTagName("CustomHeight")(0).InnerText) / factor
            ElseIf layoutElement.GetElementsByTagName("Height").Count > 0 Then
                height = Double.Parse(layoutElement.GetElementsByTagName("Height")(0).InnerText) / factor
            End If
            ' Height and width are narrowed to Single only here, after the division was done in
            ' Double.
            drawablePicture.PageSettings_Height = CSng(height)
            drawablePicture.PageSettings_Width = CSng(width)

            ' Each margin that Layout does not contain stays at 0.
            Dim marginLeft As Single
            If layoutElement.GetElementsByTagName("MarginLeft").Count > 0 Then
                marginLeft = CSng(Double.Parse(layoutElement.GetElementsByTagName("MarginLeft")(0).InnerText) / factor)
            End If
            Dim marginRight As Single
            If layoutElement.GetElementsByTagName("MarginRight").Count > 0 Then
                marginRight = CSng(Double.Parse(layoutElement.GetElementsByTagName("MarginRight")(0).InnerText) / factor)
            End If
            Dim marginTop As Single
            If layoutElement.GetElementsByTagName("MarginTop").Count > 0 Then
                marginTop = CSng(Double.Parse(layoutElement.GetElementsByTagName("MarginTop")(0).InnerText) / factor)
            End If
            Dim marginBottom As Single
            If layoutElement.GetElementsByTagName("MarginBottom").Count > 0 Then
                marginBottom = CSng(Double.Parse(layoutElement.GetElementsByTagName("MarginBottom")(0).InnerText) / factor)
            End If
            drawablePicture.PageSettings_MarginLeft = marginLeft
            drawablePicture.PageSettings_MarginRight = marginRight
            drawablePicture.PageSettings_MarginTop = marginTop
            drawablePicture.PageSettings_MarginBottom = marginBottom

            Dim bLandscape As Boolean = False
            If layoutElement.GetElementsByTagName("Orientation").Count > 0 Then
                ' Only the exact text "1" means landscape; "0", any other text or a missing
                ' element gives portrait.
                bLandscape = (layoutElement.GetElementsByTagName("Orientation")(0).InnerText = "1")
            End If
            drawablePicture.PageSettings_Landscape = bLandscape

            ' These defaults serve text fields that carry no Font element of their own;
            ' Single.Parse below uses the current culture.
            Dim fontName As String = "Tahoma"
            Dim fontSize As Single = 12.0
            If fontElement.GetElementsByTagName("Name").Count > 0 Then
                fontName = fontElement.GetElementsByTagName("Name")(0).InnerText
            End If
            If fontElement.GetElementsByTagName("Size").Count > 0 Then
                fontSize = Single.Parse(fontElement.GetElementsByTagName("Size")(0).InnerText)
            End If
            ' One Font object is built here, and the same reference is given to every text field
            ' without its own Font element.
            Dim font As System.Drawing.Font = New System.Drawing.Font(fontName, fontSize)

            ' Field elements are matched at any depth under Fields. Each field starts from the
            ' defaults below, so a missing child leaves its position or size at 0 and its text
            ' empty.
            For Each fieldElement As System.Xml.XmlElement In fieldsElement.GetElementsByTagName("Field")
                Dim fieldText As String = String.Empty
                Dim fieldLeft As Single = 0
                Dim fieldTop As Single = 0
                Dim fieldWidth As Single = 0
                Dim fieldHeight As Single = 0
                Dim fieldBarCodeFlag As Boolean = False
                Dim fieldBarCode As String = String.Empty
                Dim fieldCalculated As Boolean = False
                Dim fieldPicture As String = String.Empty

                If fieldElement.GetElementsByTagName("Text").Count > 0 Then
                    fieldText = fieldElement.GetElementsByTagName("Text")(0).InnerText
                End If
                ' Positions and sizes are divided by factor here and multiplied by 96 when the
                ' drawable is placed, so each stored unit becomes 96/1440 = 1/15 of a drawable
                ' unit. For example, Left 720 and Width 2880 give X1 = 48 and X2 = 48 + 192 = 240.
                If fieldElement.GetElementsByTagName("Left").Count > 0 Then
                    fieldLeft = CSng(Single.Parse(fieldElement.GetElementsByTagName("Left")(0).InnerText) / factor)
                End If
                If fieldElement.GetElementsByTagName("Top").Count > 0 Then
                    fieldTop = CSng(Single.Parse(fieldElement.GetElementsByTagName("Top")(0).InnerText) / factor)
                End If
                If fieldElement.GetElementsByTagName("Width").Count > 0 Then
                    fieldWidth = CSng(Single.Parse(fieldElement.GetElementsByTagName("Width")(0).InnerText) / factor)
                End If
                If fieldElement.GetElementsByTagName("Height").Count > 0 Then
                    fieldHeight = CSng(Single.Parse(fieldElement.GetElementsByTagName("Height")(0).InnerText) / factor)
                End If
                ' The mere presence of BarCode marks the field as a barcode, even when its text is
                ' empty. That text is converted to a symbology number later, so an empty or
                ' non-numeric value throws there.
                If fieldElement.GetElementsByTagName("BarCode").Count > 0 Then
                    fieldBarCodeFlag = True
                    fieldBarCode = fieldElement.GetElementsByTagName("BarCode")(0).InnerText
                End If
                If fieldElement.GetElementsByTagName("Calculated").Count > 0 Then
                    ' As with Orientation, only the text "1" sets the flag.
                    fieldCalculated = (fieldElement.GetElementsByTagName("Calculated")(0).InnerText = "1")
                End If
                If fieldElement.GetElementsByTagName("Picture").Count > 0 Then
                    fieldPicture = fieldElement.GetElementsByTagName("Picture")(0).InnerText
                End If

                Dim foreColor As Windows.Media.Color = Windows.Media.Colors.Black
                Dim backColor As Windows.Media.Color = Windows.Media.Colors.White
                Dim borderColor As Windows.Media.Color = Windows.Media.Colors.Black
                Dim lineWidth As Integer = 0

                ' A border width is taken only when BorderStyle is present: it is 1 unless
                ' LineWidth gives another number. A LineWidth without BorderStyle is ignored, and
                ' the width stays 0.
                If fieldElement.GetElementsByTagName("BorderStyle").Count > 0 Then
                    lineWidth = 1
                    If fieldElement.GetElementsByTagName("LineWidth").Count > 0 Then
                        lineWidth = Convert.ToInt32(fieldElement.GetElementsByTagName("LineWidth")(0).InnerText)
                    End If
                End If

                'VB: RGB() = Blue * 65536 + Green * 256 + Red   'Windows.Media.Color.FromRgb() = Red * 65536 + Green * 256 + Blue

                'These are RRGGBB Colors, but get setup like their backwards. So a 0xFF0000 will appear blue

                If fieldElement.GetElementsByTagName("ForeColor").Count > 0 Then
                    ' The stored number must fit in Int32, or CInt throws.
                    ' Drawing.Color.FromArgb(Int32) takes blue from the low byte, where the
                    ' stored value holds red, so the channels are swapped back and the
                    ' colour is made opaque.
                    Dim fc As System.Drawing.Color = System.Drawing.Color.FromArgb(CInt(Convert.ToUInt32(fieldElement.GetElementsByTagName("ForeColor")(0).InnerText)))
                    ' For example, a stored 255 gives fc.B = 255 and fc.R = 0, so the result is
                    ' opaque red (A 255, R 255, G 0, B 0). Any high byte in the stored number is
                    ' dropped because alpha is forced to 255.
                    foreColor = System.Windows.Media.Color.FromArgb(255, fc.B, fc.G, fc.R)
                End If
                ' Back and border colours follow the same channel swap; images take all three
                ' colours, while text fields use only the fore colour.
                If fieldElement.GetElementsByTagName("BackColor").Count > 0 Then
                    Dim bc As System.Drawing.Color = System.Drawing.Color.FromArgb(CInt(Convert.ToUInt32(fieldElement.GetElementsByTagName("BackColor")(0).InnerText)))
                    backColor = System.Windows.Media.Color.FromArgb(255, bc.B, bc.G, bc.R)
                End If
                If fieldElement.GetElementsByTagName("BorderColor").Count > 0 Then
                    Dim lc As System.Drawing.Color = System.Drawing.Color.FromArgb(CInt(Convert.ToUInt32(fieldElement.GetElementsByTagName("BorderColor")(0).InnerText)))
                    borderColor = System.Windows.Media.Color.FromArgb(255, lc.B, lc.G, lc.R)
                End If

                ' A non-empty Picture takes precedence, so such a field becomes an image even if
                ' it also has BarCode. Only fields without a picture are checked for a barcode
                ' before falling back to text.
                If Not String.IsNullOrEmpty(fieldPicture) Then

                    Dim drawableImage As New DrawableImage()

                    ' Images and barcodes get a full rectangle, with X2 and Y2 offset from the
                    ' top-left corner by the scaled width and height.
                    drawableImage.X1 = fieldLeft * 96
                    drawableImage.Y1 = fieldTop * 96
                    drawableImage.X2 = drawableImage.X1 + (fieldWidth * 96)
                    drawableImage.Y2 = drawableImage.Y1 + (fieldHeight * 96)

                    drawableImage.BorderColor = borderColor
                    drawableImage.BackColor = backColor
                    drawableImage.ForeColor = foreColor
                    drawableImage.BorderWidth = lineWidth

                    ' The picture value is matched case-insensitively against the four file slots.
                    ' Any other value is taken as the image data itself and assigned to
                    ' ImageBase64 under Fixed content.
                    Select Case fieldPicture.ToUpper()
                        Case "PICTUREFROMFILE1"
                            drawableImage.ContentType = DrawableImage.ImageContentType.PictureFromFile1
                        Case "PICTUREFROMFILE2"
                            drawableImage.ContentType = DrawableImage.ImageContentType.PictureFromFile2
                        Case "PICTUREFROMFILE3"
                            drawableImage.ContentType = DrawableImage.ImageContentType.PictureFromFile3
                        Case "PICTUREFROMFILE4"
                            drawableImage.ContentType = DrawableImage.ImageContentType.PictureFromFile4
                        Case Else
                            drawableImage.ContentType = DrawableImage.ImageContentType.Fixed
                            ' Any exception from the ImageBase64 setter is discarded, so
                            ' undecodable picture data still yields a Fixed image instead of
                            ' aborting the whole load.
                            Try
                                drawableImage.ImageBase64 = fieldPicture
                            Catch ex As Exception
                            End Try
                    End Select

                    If fieldElement.GetElementsByTagName("PictureScale").Count > 0 Then
                        ' Codes 0 and 4 both map to Normal, and 1 and 2 both map to Zoom. Any
                        ' other value, or no PictureScale at all, leaves SizeMode at whatever
                        ' DrawableImage starts with.
                        Select Case fieldElement.GetElementsByTagName("PictureScale")(0).InnerText
                            Case "0"
                                drawableImage.SizeMode = DrawableImage.SizeModes.Normal
                            Case "1"
                                drawableImage.SizeMode = DrawableImage.SizeModes.Zoom
                            Case "2"
                                drawableImage.SizeMode = DrawableImage.SizeModes.Zoom
                            Case "3"
                                drawableImage.SizeMode = DrawableImage.SizeModes.StretchImage
                            Case "4"
                                drawableImage.SizeMode = DrawableImage.SizeModes.Normal
                        End Select
                    End If

                    drawablePicture.Drawables.Add(drawableImage)

                Else
                    If fieldBarCodeFlag = True Then

                        Dim drawableBarcode As New DrawableBarcode()

                        drawableBarcode.X1 = fieldLeft * 96
                        drawableBarcode.Y1 = fieldTop * 96
                        drawableBarcode.X2 = drawableBarcode.X1 + (fieldWidth * 96)
                        drawableBarcode.Y2 = drawableBarcode.Y1 + (fieldHeight * 96)

                        'Vb6 Barcodes did not draw the text
                        drawableBarcode.DisplayCode = False
                        ' The number is cast straight to the symbology enum; CType does not check
                        ' that the value is one of its named members.
                        drawableBarcode.Symbology = CType(Convert.ToInt32(fieldBarCode), DrawableBarcode.ZALVOLORSymbologies)

                        'Here we are just assuming the text has already been modified like in the Report Editor when the user re-opens it.
                        'In reality, the annotations should be parsed between [] and converted.

                        Select Case fieldText.ToUpper
                            ' ToUpper makes the keyword match case-insensitive. Only the Fixed
                            ' case copies fieldText into Code, so a recognised keyword such as
                            ' SerialNumber never becomes literal barcode content.
                            Case "SERIALNUMBER"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.SerialNumber
                            Case "CURRENTDATETIME"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.CurrentDateTime
                            Case "TEXTFROMFILE1"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile1
                            Case "TEXTFROMFILE2"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile2
                            Case "TEXTFROMFILE3"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile3
                            Case "TEXTFROMFILE4"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile4
                            Case "TEXTFROMFILE5"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile5
                            Case "TEXTFROMFILE6"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TextFromFile6
                            Case "TRANSACTIONINFO"
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.TransactionInfo
                            Case Else
                                drawableBarcode.ContentType = DrawableBarcode.BarCodeContentType.Fixed
                                drawableBarcode.Code = fieldText
                        End Select

                        drawablePicture.Drawables.Add(drawableBarcode)

                    Else

                        Dim drawableText As New DrawableText()

                        ' Text is placed by its top-left point alone; X2 and Y2 are not set here,
                        ' unlike images and barcodes.
                        drawableText.X1 = fieldLeft * 96
                        drawableText.Y1 = fieldTop * 96
                        drawableText.Font = font
                        ' Text is copied for every content type, keywords included, whereas the
                        ' barcode branch sets Code only for Fixed.
                        drawableText.Text = fieldText

                        'Here we are just assuming the text has already been modified like in the Report Editor when the user re-opens it.
                        'In reality, the annotations should be parsed between [] and converted.

                        Select Case fieldText.ToUpper
                            ' Same case-insensitive keyword table as for barcodes, mapped to the
                            ' text content enum; unmatched text stays Fixed.
                            Case "SERIALNUMBER"
                                drawableText.ContentType = DrawableText.TextContentType.SerialNumber
                            Case "CURRENTDATETIME"
                                drawableText.ContentType = DrawableText.TextContentType.CurrentDateTime
                            Case "TEXTFROMFILE1"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile1
                            Case "TEXTFROMFILE2"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile2
                            Case "TEXTFROMFILE3"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile3
                            Case "TEXTFROMFILE4"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile4
                            Case "TEXTFROMFILE5"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile5
                            Case "TEXTFROMFILE6"
                                drawableText.ContentType = DrawableText.TextContentType.TextFromFile6
                            Case "TRANSACTIONINFO"
                                drawableText.ContentType = DrawableText.TextContentType.TransactionInfo
                            Case Else
                                drawableText.ContentType = DrawableText.TextContentType.Fixed
                        End Select

                        ' A field-level Font replaces the shared report font outright. Its Name
                        ' and Size fall back to Tahoma and 12, not to the report-level values read
                        ' above.
                        If fieldElement.GetElementsByTagName("Font").Count > 0 Then

                            Dim fieldFont As System.Xml.XmlElement = CType(fieldElement.GetElementsByTagName("Font")(0), System.Xml.XmlElement)

                            Dim fieldFontName As String = "Tahoma"
                            Dim fieldFontStyle As System.Windows.FontStyle = Windows.FontStyles.Normal
                            Dim fieldFontWeight As System.Windows.FontWeight = Windows.FontWeights.Normal

                            ' Bold, Italic, Underline and Strikethrough are switched on by the
                            ' element's presence alone, whatever text it holds, so a Bold element
                            ' containing 0 still gives bold.
                            If fieldFont.GetElementsByTagName("Bold").Count > 0 Then
                                fieldFontWeight = Windows.FontWeights.Bold
                            End If
                            If fieldFont.GetElementsByTagName("Italic").Count > 0 Then
                                fieldFontStyle = System.Windows.FontStyles.Italic
                            End If

                            Dim underline As Boolean = fieldFont.GetElementsByTagName("Underline").Count > 0
                            Dim strikethrough As Boolean = fieldFont.GetElementsByTagName("Strikethrough").Count > 0

                            Dim fieldFontSize As Single = 12.0
                            If fieldFont.GetElementsByTagName("Size").Count > 0 Then
                                ' Convert.ToSingle parses with the current culture, like the other
                                ' numeric reads.
                                fieldFontSize = Convert.ToSingle(fieldFont.GetElementsByTagName("Size")(0).InnerText)
                            End If
                            If fieldFont.GetElementsByTagName("Name").Count > 0 Then
                                fieldFontName = fieldFont.GetElementsByTagName("Name")(0).InnerText
                            End If

                            ' The weight and style values are folded back into a
                            ' System.Drawing.FontStyle bitmask. For example, Bold and Underline
                            ' both present give Bold Or Underline.
                            Dim drawingStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
                            If fieldFontWeight = Windows.FontWeights.Bold Then drawingStyle = drawingStyle Or System.Drawing.FontStyle.Bold
                            If fieldFontStyle = System.Windows.FontStyles.Italic Then drawingStyle = drawingStyle Or System.Drawing.FontStyle.Italic
                            If underline Then drawingStyle = drawingStyle Or System.Drawing.FontStyle.Underline
                            If strikethrough Then drawingStyle = drawingStyle Or System.Drawing.FontStyle.Strikeout

                            drawableText.Font = New System.Drawing.Font(fieldFontName, fieldFontSize, drawingStyle)

                        End If

                        ' The fore colour becomes the font colour; back and border colours are not
                        ' applied to text.
                        drawableText.FontColor = foreColor

                        drawablePicture.Drawables.Add(drawableText)

                    End If

                End If

            Next

        Else
            'This is NOT a VB6 Report - Deserialize
            drawablePicture = DrawablePicture.Deserialize(xml_Definition)

        End If

        ' On the conversion branch the picture holds one drawable per Field, in document order;
        ' otherwise it is whatever Deserialize produced.
        Return drawablePicture

    End Function

    ''' <summary>
    ''' Returns True when the write completed, and False for an empty path or any exception, which
    ''' is swallowed rather than rethrown.
    ''' </summary>
    Public Function Save(ByVal filePath As String) As Boolean

        Dim bSuccess As Boolean = True

        ' Null and empty paths are rejected before any file access.
        If String.IsNullOrEmpty(filePath) Then Return False

        Try

            ' An existing file is truncated in place and receives Definition encoded as a label
            ' export is, the form that label import decodes.
            If System.IO.File.Exists(filePath) Then
                ' Truncate opens the existing file and sets its length to zero, so shorter new
                ' content leaves no trailing bytes from the old file.
                Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Truncate, System.IO.FileAccess.ReadWrite)
                    ' Encoding.Unicode writes UTF-16 little-endian text; both branches use the
                    ' same encoding, so either kind of file reads back the same way.
                    Using sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Unicode)
                        sw.Write(Utility.Encode(Me.Definition))
                    End Using
                End Using
            Else
                ' A new file gets the same encoded Definition. CreateDirectory does
                ' nothing for a folder that already exists. A bare file name gives an empty
                ' directory name, so no folder is created and the file goes to the current folder.
                Dim dirName As String = System.IO.Path.GetDirectoryName(filePath)
                If Not String.IsNullOrEmpty(dirName) Then System.IO.Directory.CreateDirectory(dirName)
                ' FileMode.Create overwrites a file that appears between the Exists check and this
                ' call instead of failing.
                Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Create)
                    Using sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Unicode)
                        sw.Write(Utility.Encode(Me.Definition))
                    End Using
                End Using
            End If

        Catch ex As Exception
            ' Any failure, such as an invalid path, missing permissions or an exception from the
            ' encoder, ends up here as False, and the exception itself is not kept.
            bSuccess = False
        End Try

        Return bSuccess

    End Function

End Class
