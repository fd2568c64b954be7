' Defines a rectangular image field whose box is two stored corner points in pixels, with Left,
' Top, Width and Height exposing it in inches at 96 pixels per inch. The picture comes from one of
' two places. For the Fixed content type it is the Image property. For the other types, outside
' edit mode, Draw loads it from a file whose path is read from the ReportData column named after
' the content type; in edit mode only that column name is shown. Draw fills the background, places
' the picture according to SizeMode, and then draws an optional border and the grab handles. The
' image travels as a Base64 string through ImageBase64, both as an XML attribute and in the binary
' form written by GetObjectData and read by the private constructor.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Xml.Serialization

<Serializable()>
Public Class DrawableImage
    Inherits Drawable

#Region "Properties"

#Region "Design"

#Region "Layout"

#Region "Position"

    <DescriptionAttribute("The left position of the image in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
    Public Property Left() As Double
        Get
            ' Returns the smaller X in inches, rounded to four places; X1=144 and X2=48 give 0.5.
            Return Math.Round(Math.Min(X1, X2) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Width is captured before either corner moves. Then the left-hand corner takes the
            ' new position, and the other is put Width*96 pixels to its right. Equal corners both
            ' move to the new position.
            Dim Width As Double = Me.Width
            If X1 < X2 Then
                X1 = Value * 96.0
                X2 = X1 + (Width * 96.0)
            ElseIf X2 < X1 Then
                X2 = Value * 96.0
                X1 = X2 + (Width * 96.0)
            ElseIf X2 = X1 Then
                X1 = Value * 96.0
                X2 = Value * 96.0
            End If
        End Set
    End Property

    <DescriptionAttribute("The top position of the image in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
    Public Property Top() As Double
        Get
            Return Math.Round(Math.Min(Y1, Y2) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Works the same way on Y: the upper corner moves, and the lower one keeps the current
            ' height below it.
            Dim Height As Double = Me.Height
            If Y1 < Y2 Then
                Y1 = Value * 96.0
                Y2 = Y1 + (Height * 96.0)
            ElseIf Y2 < Y1 Then
                Y2 = Value * 96.0
                Y1 = Y2 + (Height * 96.0)
            ElseIf Y1 = Y2 Then
                Y1 = Value * 96.0
                Y2 = Value * 96.0
            End If
        End Set
    End Property

#End Region

#Region "Size"

    <DescriptionAttribute("The width of the image in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
Public Property Width() As Double
        Get
            ' The distance between the corners in inches, whatever their order; 48 and 240 give 2.
            Return Math.Round((Math.Max(X1, X2) - Math.Min(X1, X2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Negative input is taken as its magnitude, and the left corner stays put. X1=300,
            ' X2=100 and a width of 1 make X1 196.
            Value = Math.Abs(Value)
            If X1 <= X2 Then
                X2 = X1 + (Value * 96.0)
            ElseIf X1 > X2 Then
                X1 = X2 + (Value * 96.0)
            End If
        End Set
    End Property

    <DescriptionAttribute("The height of the image in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
    Public Property Height() As Double
        Get
            Return Math.Round((Math.Max(Y1, Y2) - Math.Min(Y1, Y2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Works like Width, with the top corner as the fixed one.
            Value = Math.Abs(Value)
            If Y1 <= Y2 Then
                Y2 = Y1 + (Value * 96.0)
            ElseIf Y1 > Y2 Then
                Y1 = Y2 + (Value * 96.0)
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Image"

    ''' <summary>
    ''' Each PictureFromFile value's name is also the ReportData column that Draw reads a file path
    ''' from. The values run from 1 to 5.
    ''' </summary>
    Public Enum ImageContentType
        Fixed = 1
        PictureFromFile1
        PictureFromFile2
        PictureFromFile3
        PictureFromFile4
    End Enum

    ''' <summary>
    ''' Normal draws at native size, StretchImage fills the box, CenterImage centres and crops, and
    ''' Zoom fits through Scaling.ProportionalScale. The values run from 1 to 4.
    ''' </summary>
    Public Enum SizeModes
        Normal = 1
        StretchImage
        CenterImage
        Zoom
    End Enum

    <XmlAttribute(), DescriptionAttribute("The type of content to display in the image field.  Fixed indicates to use the contents of the [Image] property."), _
    CategoryAttribute("Image"), Editor(GetType(FentaFen.Reports.ImageContentTypeComboBox), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ContentType() As ImageContentType
        Get
            Return mContentType
        End Get
        Set(ByVal Value As ImageContentType)
            mContentType = Value
        End Set
    End Property
    <XmlIgnore()> Private mContentType As ImageContentType = ImageContentType.Fixed

    ''' <summary>
    ''' Outside edit mode, Draw also sets this to Nothing for a non-Fixed type when the file is
    ''' missing or cannot be read.
    ''' </summary>
    <XmlIgnore(), DescriptionAttribute("The image to be displayed in the image field.  This will be overridden for all ContentTypes except Fixed."), _
    CategoryAttribute("Image")> _
    Public Property Image() As System.Windows.Media.Imaging.BitmapImage
        Get
            Return mImageBitmap
        End Get
        Set(ByVal Value As System.Windows.Media.Imaging.BitmapImage)
            mImageBitmap = Value
        End Set
    End Property

#Region "Border"

    <DescriptionAttribute("The border width of the image in pixels."), CategoryAttribute("Appearance"), XmlIgnore()> _
    Public Property BorderWidth() As Integer
        Get
            Return LineWidth
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to 0–30 pixels. At 0, Draw draws no border at all.
            If Value > 30 Then
                Value = 30
            ElseIf Value < 0 Then
                Value = 0
            End If
            LineWidth = Value
        End Set
    End Property

    <DescriptionAttribute("The border color of the image."), CategoryAttribute("Appearance"), XmlIgnore()>
    Public Property BorderColor() As System.Windows.Media.Color
        Get
            Return ForeColor
        End Get
        Set(ByVal Value As System.Windows.Media.Color)
            ForeColor = Value
        End Set
    End Property
    <XmlIgnore()> Private mImageBitmap As System.Windows.Media.Imaging.BitmapImage


#End Region

    ''' <summary>
    ''' New instances zoom by default.
    ''' </summary>
    Private mSizeMode As SizeModes = SizeModes.Zoom

    <XmlAttribute("SizeMode"), CategoryAttribute("Image"), DescriptionAttribute("Controls how the image field will handle image placement and sizing.")> _
Public Property SizeMode As SizeModes
        Get
            Return mSizeMode
        End Get
        Set(ByVal value As SizeModes)
            mSizeMode = value
        End Set
    End Property

    <DescriptionAttribute("The background color of the image."), CategoryAttribute("Appearance"), XmlIgnore()>
    Public Property BackColor() As System.Windows.Media.Color
        Get
            Return FillColor
        End Get
        Set(ByVal Value As System.Windows.Media.Color)
            FillColor = Value
        End Set
    End Property


#End Region
#End Region

#End Region

#Region "Methods"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ImageBitmap As BitmapImage, ByVal foreColor As System.Windows.Media.Color, Optional ByVal lineWidth As Integer = 0, _
                   Optional ByVal newX1 As Single = 0, Optional ByVal newY1 As Single = 0, _
        Optional ByVal newX2 As Single = 0, Optional ByVal newY2 As Single = 0)
        ' Nothing as the fill colour gives the default Color value. Corners default to 0, so
        ' unless points are passed, IsEmpty reports the field as empty until NewPoint or Draw
        ' moves them.
        MyBase.New(foreColor, Nothing, lineWidth)
        Image = ImageBitmap
        X1 = newX1
        Y1 = newY1
        X2 = newX2
        Y2 = newY2

    End Sub

#Region "Load"

    ''' <summary>
    ''' Must read the same keys that GetObjectData writes. The image string goes through
    ''' ImageBase64, so it is decoded straight into Image.
    ''' </summary>
    Private Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
        With Info
            X1 = CType(.GetValue("X1", GetType(Single)), Single)
            X2 = CType(.GetValue("X2", GetType(Single)), Single)
            Y1 = CType(.GetValue("Y1", GetType(Single)), Single)
            Y2 = CType(.GetValue("Y2", GetType(Single)), Single)
            LineWidth = CType(.GetValue("LineWidth", GetType(Integer)), Integer)
            ImageBase64 = CType(.GetValue("ImageToBase64", GetType(String)), String)
            ' The content type is stored as its name. Comparing in upper case accepts any letter
            ' case, and an unknown name falls back to Fixed.
            Select Case .GetValue("ContentType", GetType(String)).ToString.ToUpper
                Case "FIXED"
                    ContentType = ImageContentType.Fixed
                Case "PICTUREFROMFILE1"
                    ContentType = ImageContentType.PictureFromFile1
                Case "PICTUREFROMFILE2"
                    ContentType = ImageContentType.PictureFromFile2
                Case "PICTUREFROMFILE3"
                    ContentType = ImageContentType.PictureFromFile3
                Case "PICTUREFROMFILE4"
                    ContentType = ImageContentType.PictureFromFile4
                Case Else
                    ContentType = ImageContentType.Fixed
            End Select

            FillColorArgb = CType(.GetValue("FillColorArgb", GetType(Integer)), Integer)
            ForeColorArgb = CType(.GetValue("ForeColorArgb", GetType(Integer)), Integer)
            ' Unlike ContentType, SizeMode is stored as the enum value itself.
            SizeMode = CType(.GetValue("SizeMode", GetType(SizeModes)), SizeModes)
        End With
    End Sub

#End Region


    <Browsable(False), XmlAttribute("ImageBitmap")>
    Public Property ImageBase64() As String
        Get
            ' Utility does the conversion in both directions. Reading encodes the current Image,
            ' and setting replaces Image with the decoded picture.
            Return Utility.ImageToBase64(Image)
        End Get
        Set(ByVal Value As String)
            Image = Utility.ImageFromBase64(Value)
        End Set
    End Property

    ''' <summary>
    ''' Converts a GDI+ bitmap to a WPF BitmapImage by writing it to memory as a BMP. Rewinding to
    ''' position 0 is needed because Save leaves the position at the end, where BitmapImage would
    ''' find no data. The stream is not disposed here because it becomes the image's StreamSource.
    ''' </summary>
    Private Function GetBitmapImage(ByVal bitmap As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapImage
        Dim stream As New MemoryStream()
        bitmap.Save(stream, System.Drawing.Imaging.ImageFormat.Bmp)
        stream.Position = 0

        Dim result As New BitmapImage()
        result.BeginInit()
        result.StreamSource = stream
        result.EndInit()
        Return result
    End Function

    Public Overrides Sub Draw(ByVal dc As System.Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1.0)

        ' Draw changes the stored points. A box less than 10 pixels across is reset to 10 pixels
        ' from X1, on the side X2 lies. Y is handled the same way.
        If Math.Abs(X2 - X1) < 10 Then X2 = If(X2 < X1, X1 - 10, X1 + 10)
        If Math.Abs(Y2 - Y1) < 10 Then Y2 = If(Y2 < Y1, Y1 - 10, Y1 + 10)

        ' Bounds is taken after the minimum-size correction, so every later step uses the
        ' corrected box.
        Dim Bounds As Rect = GetBoundsF()

        ' The background is filled first so the text, image and border are drawn on top of it.
        dc.DrawRectangle(New System.Windows.Media.SolidColorBrush(FillColor), New Pen(), Bounds)

        ' tempImg stays empty for Fixed. A Fixed field therefore skips both the placeholder text
        ' and the file lookup and draws whatever Image holds.
        Dim tempImg As String = String.Empty
        Select Case ContentType
            Case DrawableImage.ImageContentType.PictureFromFile1
                tempImg = "PictureFromFile1"
            Case DrawableImage.ImageContentType.PictureFromFile2
                tempImg = "PictureFromFile2"
            Case DrawableImage.ImageContentType.PictureFromFile3
                tempImg = "PictureFromFile3"
            Case DrawableImage.ImageContentType.PictureFromFile4
                tempImg = "PictureFromFile4"
        End Select

        If Not String.IsNullOrEmpty(tempImg) Then
            If EditMode Then
                ' In edit mode no file is loaded. The column name is drawn as a placeholder at
                ' (X1,Y1), which is the box's top-left only when the first corner is the
                ' upper-left one. Image is left untouched, so a picture it already holds is still
                ' drawn afterwards.
                Dim formattedText As FormattedText = New FormattedText(tempImg, New System.Globalization.CultureInfo("en-us"), System.Windows.FlowDirection.LeftToRight, New Typeface("Tahoma"), 12, New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black))
                dc.DrawText(formattedText, New System.Windows.Point(X1, Y1))


            Else
                'check the filename first and make sure it exists
                Dim imgfile As String = ""
                Dim errMsg As String = ""
                ' The path comes from the current ReportData row. No row, no such column or a
                ' DBNull value all leave the path empty, which File.Exists reports as missing.
                If ReportData IsNot Nothing AndAlso ReportData.Table.Columns.Contains(tempImg) Then
                    imgfile = IIf(ReportData(tempImg) Is DBNull.Value, "", Convert.ToString(ReportData(tempImg)))
                End If
                If IO.File.Exists(imgfile) Then
                    Try
                        ' Using disposes the GDI+ image once GetBitmapImage has copied it into
                        ' memory. Any failure, including a file that cannot be cast to Bitmap, is
                        ' caught and shown as an invalid file.
                        Using loaded As System.Drawing.Image = System.Drawing.Bitmap.FromFile(imgfile)
                            Image = GetBitmapImage(CType(loaded, System.Drawing.Bitmap))
                        End Using
                    Catch ex As Exception
                        Image = Nothing
                        errMsg = "Invalid" & vbCrLf & "ImageFile"
                    End Try
                Else
                    Image = Nothing
                    errMsg = "File Does" & vbCrLf & "Not Exist"
                End If
                ' On either error Image is Nothing, so inside the background only the message and
                ' any border appear.
                If Not String.IsNullOrEmpty(errMsg) Then
                    Dim formattedText As FormattedText = New FormattedText(errMsg, New System.Globalization.CultureInfo("en-us"), System.Windows.FlowDirection.LeftToRight, New Typeface("Tahoma"), 12, New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black))
                    dc.DrawText(formattedText, New System.Windows.Point(X1, Y1))
                End If
            End If
        End If

        If Image IsNot Nothing Then
            Select Case SizeMode

                Case SizeModes.Zoom
                    ' Only the width and height of the returned rectangle are used: the picture is
                    ' centred horizontally and aligned to the top of the box. With bounds at (0,0)
                    ' sized 200 by 100 and a fitted size of 100 by 100, x = 100 - 50 + 0 = 50.
                    Dim newBounds As Rect = Scaling.ProportionalScale(New Rect(0, 0, Image.Width, Image.Height), Bounds, False, False)
                    Dim x As Single = Bounds.Width / 2 - newBounds.Width / 2 + Bounds.Left
                    Dim y As Single = Bounds.Top
                    dc.DrawImage(Image, New Rect(x, y, newBounds.Width, newBounds.Height))
                Case SizeModes.StretchImage
                    ' The image will be stretched to absorb the size of the control regardless of any loss of image fidelity
                    dc.DrawImage(Image, Bounds)
                Case SizeModes.Normal
                    ' An image that fits is drawn at its own size from the box's top-left corner.
                    If Image.Width <= Bounds.Width AndAlso Image.Height <= Bounds.Height Then
                        dc.DrawImage(Image, New Rect(Bounds.Left, Bounds.Top, Image.Width, Image.Height))
                    Else
                        ' For a larger image, each axis that exceeds the box is limited to the
                        ' box. DrawImage scales the whole picture into that rectangle, so an
                        ' oversized axis is squeezed rather than cropped.
                        Dim w As Single = CType(Image.Width, Single)
                        Dim h As Single = CType(Image.Height, Single)
                        If Image.Width > Bounds.Width Then
                            w = Bounds.Width
                        End If
                        If Image.Height > Bounds.Height Then
                            h = Bounds.Height
                        End If
                        Dim img As BitmapImage
                        img = Image.Clone()
                        dc.DrawImage(img, New Rect(Bounds.Left, Bounds.Top, w, h))
                    End If
                Case SizeModes.CenterImage
                    ' A fitting image is centred; bounds at (0,0) sized 200 by 100 and a 50 by 40
                    ' image give x = 75 and y = 30.
                    If Image.Width <= Bounds.Width AndAlso Image.Height <= Bounds.Height Then
                        Dim x As Single = Bounds.Width / 2 - Convert.ToSingle(Image.Width) / 2 + Bounds.Left
                        Dim y As Single = Bounds.Height / 2 - Convert.ToSingle(Image.Height) / 2 + Bounds.Top
                        dc.DrawImage(Image, New Rect(x, y, Image.Width, Image.Height))
                    Else
                        Dim w As Single = CType(Image.Width, Single)
                        Dim h As Single = CType(Image.Height, Single)
                        Dim x As Single = 0
                        Dim y As Single = 0

                        ' Along an axis that is too large, x or y first holds how far the picture
                        ' overhangs the box on each side. On an axis that fits, it stays 0.
                        If Image.Width > Bounds.Width Then
                            w = Bounds.Width
                            x = Convert.ToSingle(Image.Width) / 2 - Bounds.Width / 2
                        End If

                        If Image.Height > Bounds.Height Then
                            h = Bounds.Height
                            y = Convert.ToSingle(Image.Height) / 2 - Bounds.Height / 2
                        End If

                        Dim img As BitmapImage
                        img = Image.Clone()
                        ' An axis that was cut to the bounds is shifted by its crop offset and
                        ' clipped to the bounds. An axis that still fits is centred.
                        If h < Bounds.Height Then
                            y = Bounds.Height / 2 - Convert.ToSingle(img.Height) / 2 + Bounds.Top
                        Else
                            y = Bounds.Top - y
                        End If
                        If w < Bounds.Width Then
                            x = Bounds.Width / 2 - Convert.ToSingle(img.Width) / 2 + Bounds.Left
                        Else
                            x = Bounds.Left - x
                        End If
                        ' Take bounds at (10,10) sized 100 by 100 and a 300 by 50 image. The crop
                        ' offset is x = 100, which then gives x = 10 - 100 = -90, while y = 50 -
                        ' 25 + 10 = 35. The picture is drawn at (-90,35) and clipped, so only its
                        ' middle 100 pixels show. PushClip must be matched by the Pop that
                        ' follows.
                        dc.PushClip(New RectangleGeometry(Bounds))
                        dc.DrawImage(img, New Rect(x, y, img.Width, img.Height))
                        dc.Pop()
                    End If
            End Select
            ' After any image is drawn, the second corner is set to the right and bottom edges of
            ' Bounds.
            X2 = Bounds.X + Bounds.Width ' end the image width with the box
            Y2 = Bounds.Y + Bounds.Height ' and end the image height with the box
        End If
        ' The border is drawn after the picture, with no fill brush, so only its outline covers
        ' the edges.
        If LineWidth > 0 Then
            Dim p As System.Windows.Media.Pen = New System.Windows.Media.Pen(New System.Windows.Media.SolidColorBrush(ForeColor), LineWidth)
            dc.DrawRectangle(Nothing, p, Bounds)
        End If
        ' The grab handles come last so they sit above the border.
        If EditMode AndAlso IsSelected Then
            DrawGrabRect(dc, Bounds)
        End If

    End Sub

    ''' <summary>
    ''' Writes the keys the private constructor reads: ContentType as its name string and SizeMode
    ''' as the enum, matching how each is read back.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)

        With Info
            .AddValue("X1", X1, GetType(Single))
            .AddValue("X2", X2, GetType(Single))
            .AddValue("Y1", Y1, GetType(Single))
            .AddValue("Y2", Y2, GetType(Single))
            .AddValue("LineWidth", LineWidth, GetType(Integer))
            .AddValue("ImageToBase64", ImageBase64, GetType(String))

            With Info
                .AddValue("ContentType", ContentType.ToString, GetType(String))
            End With

            With Info
                .AddValue("FillColorArgb", FillColorArgb, GetType(Integer))
                .AddValue("ForeColorArgb", ForeColorArgb, GetType(Integer))
                .AddValue("SizeMode", SizeMode, GetType(DrawableImage.SizeModes))
            End With
        End With

    End Sub

    Public Overrides Function IsEmpty() As Boolean
        ' True only when both corners coincide, as after construction with the default points.
        Return (X1 = X2 AndAlso Y1 = Y2)
    End Function

    Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
        ' Called while mouse button is down and mouse moves.
        ' Update second end point.
        X2 = x
        ' X1,Y1 stays as the anchor while the second corner follows the mouse, so the corners may
        ' end up in either order.
        Y2 = y
    End Sub

#End Region
End Class
