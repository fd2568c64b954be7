' Fits one rectangle inside another while keeping its aspect ratio, and defines drawable report
' items along with the record for one resize handle. DrawableRectangle and DrawableText build on
' Drawable and keep their geometry in four stored coordinates, X1, Y1, X2 and Y2, at 96 units per
' inch. They show that geometry to a property grid in inches and paint themselves onto a WPF
' DrawingContext. Each item writes its state in GetObjectData under fixed keys, and its private
' deserialization constructor must read the same keys and types back. DrawableText stores its font
' as base64 text of a binary-formatted Font, and at draw time it replaces its text with a date, a
' placeholder or a ReportData value, chosen by ContentType. GrabHandle stores one handle's bounds,
' cursor orientation and drag mode, and hit-tests a point against those bounds.
Option Explicit On
Option Infer Off
Option Strict On

Public Class Scaling


    Public Sub New()

    End Sub


    ''' <summary>
    ''' Description - Scales a rectangle proportionally with respect to the destination rectangle.
    ''' </summary>
    ''' <param name="OrigRect">The original rectangle object to scale.</param>
    ''' <param name="DestRect">The destination rectangle object with which to scale.</param>
    ''' <param name="CenterH">When scaling to a larger area, center the original rect horizontally. Defaults to False.</param>
    ''' <param name="CenterV">When scaling to a larger area, center the original rect vertically. Defaults to False.</param>
    Public Shared Function ProportionalScale(ByVal OrigRect As Windows.Rect, ByVal DestRect As Windows.Rect, Optional ByVal CenterH As Boolean = False, Optional ByVal CenterV As Boolean = False) As Windows.Rect

        ' The result starts as a copy of the destination, so the origin and whichever side the
        ' ratio branch below leaves alone keep the destination's values.
        Dim NewRectangle As New Windows.Rect(DestRect.X, DestRect.Y, DestRect.Width, DestRect.Height)

        Dim fRatioSource As Single
        Dim fRatioDest As Single

        ' Ratios are width over height rounded to Single, so ratios that differ only beyond Single
        ' precision count as equal. The division is done in Double, so a zero height gives an
        ' infinite or NaN ratio rather than an exception.
        fRatioSource = CSng(OrigRect.Width / OrigRect.Height)
        fRatioDest = CSng(DestRect.Width / DestRect.Height)

        'Determine the ratios to resize properly...
        If fRatioSource = fRatioDest Then
            NewRectangle = DestRect

        ElseIf fRatioSource > fRatioDest Then
            ' The source is relatively wider, so the width stays the destination's and the height
            ' shrinks to match; a 200x100 source (ratio 2) in a 100x100 destination (ratio 1) gets
            ' height 100*100/200 = 50, giving a 100x50 rect.
            NewRectangle.Height = DestRect.Width * OrigRect.Height / OrigRect.Width

        Else
            ' The source is relatively taller, so the height stays the destination's and the width
            ' shrinks; a 100x200 source in a 100x100 destination gets width 100*100/200 = 50.
            NewRectangle.Width = DestRect.Height * OrigRect.Width / OrigRect.Height
        End If

        ' After the step above at most one side is smaller than the destination, so the ElseIf
        ' never skips a needed offset. In the 100x50 example the widths are equal, so CenterH does
        ' nothing and CenterV moves Y down by (100-50)/2 = 25; with equal ratios neither flag has
        ' any effect.
        If CenterH AndAlso (DestRect.Width > NewRectangle.Width) Then
            'center horizontally
            NewRectangle.X = NewRectangle.X + (System.Math.Abs(DestRect.Width - NewRectangle.Width) / 2)

        ElseIf CenterV AndAlso (DestRect.Height > NewRectangle.Height) Then
            'center vertically
            NewRectangle.Y = NewRectangle.Y + (System.Math.Abs(DestRect.Height - NewRectangle.Height) / 2)
        End If

        'return our new rectangle...
        Return NewRectangle

    End Function

End Class

'=============================================
'#
'# Name:         DrawableRectangle
'# Type:         Class module
'# Purpose:      Contains any code unique to DrawableRectangle
'#               as opposed to the base class.
'#
'#=============================================
<Serializable()> _
Public Class DrawableRectangle
    Inherits Drawable

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Colors and line width go to the Drawable constructor and the coordinates are stored as
    ''' given, so the defaults make a 1-by-1 unit span from (0, 0), which Draw widens to its 10-unit
    ''' minimum.
    ''' </summary>
    Public Sub New(ByVal foreColor As Windows.Media.Color, ByVal fillColor As Windows.Media.Color, Optional ByVal lineWidth As Integer = 0, Optional ByVal X1 As Single = 0, Optional ByVal Y1 As Single = 0, Optional ByVal X2 As Single = 1, Optional ByVal Y2 As Single = 1)
        MyBase.New(foreColor, fillColor, lineWidth)
        Me.X1 = X1
        Me.Y1 = Y1
        Me.X2 = X2
        Me.Y2 = Y2

    End Sub

    'ctor - deserialize a rectangle
    Private Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
        ' Binary serialization calls this instead of the public constructors. The implicit
        ' parameterless base constructor runs first, then each value written by GetObjectData is
        ' read back by the same key and type; a missing key makes GetValue throw, so a key added
        ' to one method must be added to the other.
        With Info
            Me.X1 = CSng(.GetValue("X1", GetType(Single)))
            Me.X2 = CSng(.GetValue("X2", GetType(Single)))
            Me.Y1 = CSng(.GetValue("Y1", GetType(Single)))
            Me.Y2 = CSng(.GetValue("Y2", GetType(Single)))
            Me.LineWidth = CInt(.GetValue("LineWidth", GetType(Integer)))
            Me.FillColorArgb = CInt(.GetValue("FillColorArgb", GetType(Integer)))
            Me.ForeColorArgb = CInt(.GetValue("ForeColorArgb", GetType(Integer)))
        End With

    End Sub


    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The border width of the rectangle in pixels.")> _
    Public Property BorderWidth() As Integer
        Get
            Return Me.LineWidth

        End Get
        Set(ByVal value As Integer)
            ' Values are clamped to 0..30, so 45 is stored as 30 and -3 as 0; the getter returns
            ' LineWidth as it is, so a value deserialized or set directly on LineWidth is not
            ' clamped.
            If (value > 30) Then
                value = 30
            ElseIf (value < 0) Then
                value = 0
            End If

            Me.LineWidth = value

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The border color of the rectangle.")> _
    Public Property BorderColor() As Windows.Media.Color
        Get
            ' BorderColor and BackColor are grid-facing aliases; Draw builds the pen from
            ' ForeColor and the fill brush from FillColor.
            Return Me.ForeColor

        End Get
        Set(ByVal value As Windows.Media.Color)
            Me.ForeColor = value

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The background color of the rectangle.")> _
    Public Property BackColor() As Windows.Media.Color
        Get
            Return Me.FillColor

        End Get
        Set(ByVal value As Windows.Media.Color)
            Me.FillColor = value

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The left position of the rectangle in inches.")> _
    Public Property Left() As Double
        Get
            ' Reports the smaller of the two x values divided by 96 and rounded to four decimals,
            ' so the result is the same whichever order the two values are in.
            Return Math.Round(CDbl(Math.Min(Me.X1, Me.X2) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' Width is read before either coordinate moves, then the smaller x is set to the new
            ' left and the larger to left plus that width, keeping both order and width; with
            ' X1=192 and X2=96 (1 inch wide), setting Left to 2 gives X2=192 and X1=288.
            Dim Width As Double = Me.Width
            If (Me.X1 < Me.X2) Then
                Me.X1 = CSng(value * 96)
                Me.X2 = CSng(Me.X1 + (Width * 96))
            ElseIf (Me.X2 < Me.X1) Then
                Me.X2 = CSng(value * 96)
                Me.X1 = CSng(Me.X2 + (Width * 96))
            ElseIf (Me.X2 = Me.X1) Then
                Me.X1 = CSng(value * 96)
                Me.X2 = CSng(value * 96)
            End If

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The top position of the rectangle in inches.")> _
    Public Property Top() As Double
        Get
            Return Math.Round(CDbl(Math.Min(Me.Y1, Me.Y2) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' Same scheme as Left on the y values: Height is captured first, then the smaller y
            ' moves to value*96 and the larger follows at the same distance.
            Dim Height As Double = Me.Height
            If (Me.Y1 < Me.Y2) Then
                Me.Y1 = CSng(value * 96)
                Me.Y2 = CSng(Me.Y1 + (Height * 96))
            ElseIf (Me.Y2 < Me.Y1) Then
                Me.Y2 = CSng(value * 96)
                Me.Y1 = CSng(Me.Y2 + (Height * 96))
            ElseIf (Me.Y1 = Me.Y2) Then
                Me.Y1 = CSng(value * 96)
                Me.Y2 = CSng(value * 96)
            End If

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The width of the rectangle in inches.")> _
    Public Property Width() As Double
        Get
            ' Width is the absolute span of the x values in inches, rounded to four decimals, so a
            ' span of 144 units reads as 1.5.
            Return Math.Round(CDbl((Math.Max(Me.X1, Me.X2) - Math.Min(Me.X1, Me.X2)) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' A negative width is taken as positive, and the smaller x stays fixed while the
            ' larger one moves; with X1=96 and X2=0, setting Width to 2 gives X1 = 0 + 192 = 192.
            value = Math.Abs(value)
            If (Me.X1 <= Me.X2) Then
                Me.X2 = CSng(Me.X1 + (value * 96))
            ElseIf (Me.X1 > Me.X2) Then
                Me.X1 = CSng(Me.X2 + (value * 96))
            End If

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The height of the rectangle in inches.")> _
    Public Property Height() As Double
        Get
            Return Math.Round(CDbl((Math.Max(Me.Y1, Me.Y2) - Math.Min(Me.Y1, Me.Y2)) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' Same as Width on the y values: the smaller y stays put and the larger is placed
            ' value*96 beyond it.
            value = Math.Abs(value)
            If (Me.Y1 <= Me.Y2) Then
                Me.Y2 = CSng(Me.Y1 + (value * 96))
            ElseIf (Me.Y1 > Me.Y2) Then
                Me.Y1 = CSng(Me.Y2 + (value * 96))
            End If

        End Set
    End Property

    Public Overrides Sub Draw(ByVal dc As Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1)

        ' Draw changes the stored coordinates: each side is forced to at least 10 units (10/96
        ' inch), keeping X2 or Y2 on its side of X1 or Y1.
        If Math.Abs(Me.X2 - Me.X1) < 10 Then Me.X2 = If(Me.X2 < Me.X1, Me.X1 - 10, Me.X1 + 10)
        If Math.Abs(Me.Y2 - Me.Y1) < 10 Then Me.Y2 = If(Me.Y2 < Me.Y1, Me.Y1 - 10, Me.Y1 + 10)
        Dim Rect As Global.System.Windows.Rect = Me.GetBoundsF()
        ' A new brush and pen are built on every call from FillColor and ForeColor, with LineWidth
        ' as the pen thickness, so color or width changes appear on the next draw with no cached
        ' objects to refresh.
        dc.DrawRectangle(New Windows.Media.SolidColorBrush(Me.FillColor), New Windows.Media.Pen(New Windows.Media.SolidColorBrush(Me.ForeColor), Me.LineWidth), Rect)
        ' Handles are drawn over the rectangle only while editing and only for the selected item,
        ' using the same bounds as the fill.
        If Me.EditMode AndAlso Me.IsSelected Then Me.DrawGrabRect(dc, Rect)

    End Sub

    ''' <summary>
    ''' Writes the seven values the private constructor reads back, with colors stored as ARGB
    ''' integers; the key names must stay in step with that constructor.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
        Info.AddValue("X1", Me.X1, GetType(Single))
        Info.AddValue("X2", Me.X2, GetType(Single))
        Info.AddValue("Y1", Me.Y1, GetType(Single))
        Info.AddValue("Y2", Me.Y2, GetType(Single))
        Info.AddValue("LineWidth", Me.LineWidth, GetType(Integer))
        Info.AddValue("FillColorArgb", Me.FillColorArgb, GetType(Integer))
        Info.AddValue("ForeColorArgb", Me.ForeColorArgb, GetType(Integer))

    End Sub

    Public Overrides Function IsEmpty() As Boolean
        ' True only when both coordinate pairs coincide; Draw forces each span to at least 10
        ' units, so a rectangle that has been drawn is no longer empty.
        Return Me.X1 = Me.X2 AndAlso Me.Y1 = Me.Y2

    End Function

    Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
        ' Only the second coordinate pair changes, so repeated calls vary the span while X1 and Y1
        ' stay fixed.
        Me.X2 = x
        Me.Y2 = y

    End Sub

End Class

'=============================================
'#
'# Name:         DrawableText
'# Type:         Class module
'# Purpose:      Contains any code unique to DrawableText
'#               as opposed to the base class.  Holds the
'#               basic Font property in order to display
'#               the text.
'#
'#=============================================
<Serializable()> _
Public Class DrawableText
    Inherits Drawable

    Protected TextEndFill As String = "O"

    <System.Xml.Serialization.XmlIgnore()> _
    Private mContentType As TextContentType = TextContentType.Fixed
    ''' <summary>
    ''' Starts as an empty string so IsEmpty can trim it on a new instance.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Private mText As String = ""
    ''' <summary>
    ''' Nothing until a font is assigned; while it stays Nothing, Draw paints nothing, not even grab
    ''' handles.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Private mFont As System.Drawing.Font
    <System.Xml.Serialization.XmlIgnore()> _
    Private mFontColor As Windows.Media.Color

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal content_Type As TextContentType, ByVal Text As String, ByVal ForeColor As Windows.Media.Color, Optional ByVal X1 As Single = 0, Optional ByVal Y1 As Single = 0, Optional ByVal X2 As Single = 1, Optional ByVal Y2 As Single = 1)
        ' The color goes to the base ForeColor, with no fill and zero line width; FontColor, which
        ' Draw uses for the text brush, is not set here.
        MyBase.New(ForeColor, Nothing, 0)
        Me.ContentType = content_Type
        Me.Text = Text
        Me.X1 = X1
        Me.Y1 = Y1
        Me.X2 = X2
        Me.Y2 = Y2

    End Sub

    ''' <summary>
    ''' Reads back what GetObjectData writes. The font is assigned through the FontToBase64 setter,
    ''' so it is rebuilt under the restricting binder, and ContentType arrives as the enum member's
    ''' name.
    ''' </summary>
    Private Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
        With Info
            Me.X1 = CSng(.GetValue("X1", GetType(Single)))
            Me.X2 = CSng(.GetValue("X2", GetType(Single)))
            Me.Y1 = CSng(.GetValue("Y1", GetType(Single)))
            Me.Y2 = CSng(.GetValue("Y2", GetType(Single)))
            Me.LineWidth = CInt(.GetValue("LineWidth", GetType(Integer)))
            Me.Text = CStr(.GetValue("Text", GetType(String)))
            ' FontColorArgb reads and writes FontColor; ForeColor is read separately below from
            ' ForeColorArgb.
            Me.FontColorArgb = CInt(.GetValue("FontColorArgb", GetType(Integer)))
            Me.FontToBase64 = CStr(.GetValue("FontToBase64", GetType(String)))

            ' Names are compared upper-cased, so "textFromFile3" maps to TextFromFile3; any name
            ' not listed, Fixed included, falls through to Fixed.
            Select Case (.GetValue("ContentType", GetType(String))).ToString.ToUpper()
                Case "CURRENTDATE" : Me.ContentType = TextContentType.CurrentDate
                Case "CURRENTDATETIME" : Me.ContentType = TextContentType.CurrentDateTime
                Case "SERIALNUMBER" : Me.ContentType = TextContentType.SerialNumber
                Case "TEXTFROMFILE1" : Me.ContentType = TextContentType.TextFromFile1
                Case "TEXTFROMFILE2" : Me.ContentType = TextContentType.TextFromFile2
                Case "TEXTFROMFILE3" : Me.ContentType = TextContentType.TextFromFile3
                Case "TEXTFROMFILE4" : Me.ContentType = TextContentType.TextFromFile4
                Case "TEXTFROMFILE5" : Me.ContentType = TextContentType.TextFromFile5
                Case "TEXTFROMFILE6" : Me.ContentType = TextContentType.TextFromFile6
                Case "TRANSACTIONINFO" : Me.ContentType = TextContentType.TransactionInfo
                Case Else : Me.ContentType = TextContentType.Fixed
            End Select

            Me.FillColorArgb = CInt(.GetValue("FillColorArgb", GetType(Integer)))
            Me.ForeColorArgb = CInt(.GetValue("ForeColorArgb", GetType(Integer)))
        End With

    End Sub

    ''' <summary>
    ''' Fixed is 1 and each later member counts up from there, so TransactionInfo is 11.
    ''' Serialization stores names, so renaming a member turns saved items of that type into Fixed,
    ''' while renumbering leaves them unaffected.
    ''' </summary>
    Public Enum TextContentType
        Fixed = 1
        CurrentDate
        CurrentDateTime
        SerialNumber
        TextFromFile1
        TextFromFile2
        TextFromFile3
        TextFromFile4
        TextFromFile5
        TextFromFile6
        TransactionInfo
    End Enum

    ''' <summary>
    ''' Written as an XML attribute; the Editor attribute names the UITypeEditor the property grid
    ''' uses for this value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute()> _
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Description("The type of content to display in the text field.  Fixed indicates to use the contents of the [Text] property.")> _
    <System.ComponentModel.Editor(GetType(FentaFen.Reports.TextContentTypeComboBox), GetType(Drawing.Design.UITypeEditor))> _
    Public Property ContentType() As TextContentType
        Get
            Return CType(Me.mContentType, TextContentType)

        End Get
        Set(ByVal value As TextContentType)
            Me.mContentType = value

        End Set
    End Property

    <System.Xml.Serialization.XmlAttribute()> _
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Description("The text to be displayed in the text field.  This will be overridden for all ContentTypes except Fixed.")> _
    Public Property Text() As String
        Get
            ' For every content type except Fixed, each Draw with a font set overwrites this
            ' value, so text set here lasts only for Fixed.
            Return Me.mText

        End Get
        Set(ByVal value As String)
            Me.mText = value

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The font used to display text in the text field.")> _
    Public Property Font() As System.Drawing.Font
        Get
            Return Me.mFont

        End Get
        Set(ByVal value As System.Drawing.Font)
            Me.mFont = value

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The font color used to display text in the text field.")> _
    Public Property FontColor() As Windows.Media.Color
        Get
            Return Me.mFontColor

        End Get
        Set(ByVal value As Windows.Media.Color)
            Me.mFontColor = value

        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid and written to XML as the attribute FontColor. The color is packed as a
    ''' GDI+ ARGB integer, so opaque blue (A=255, R=0, G=0, B=255) becomes -16776961 and unpacks to
    ''' the same four channels.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.Xml.Serialization.XmlAttribute("FontColor")> _
    Public Property FontColorArgb() As Integer
        Get
            Return System.Drawing.Color.FromArgb(Me.FontColor.A, Me.FontColor.R, Me.FontColor.G, Me.FontColor.B).ToArgb()

        End Get
        Set(ByVal value As Integer)
            Dim C As System.Drawing.Color = System.Drawing.Color.FromArgb(value)
            Me.FontColor = Windows.Media.Color.FromArgb(C.A, C.R, C.G, C.B)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.Xml.Serialization.XmlAttribute("Font")> _
    Public Property FontToBase64() As String
        Get
            ' This is not the "Windows" way to do things...but, this is what the Microsoft Documentation
            ' recommends when converting a Disposable object to XML.
            Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The font's binary-formatted bytes are turned into base64 so the font can travel as
            ' an XML attribute.
            Dim MyStream As New System.IO.MemoryStream
            Try
                ' Serialize the object to Memory
                MyFormatter.Serialize(MyStream, Me.Font)

                ' Return the base64 string.
                Return Convert.ToBase64String(MyStream.ToArray)
            Catch 'In the unlikely event we have an error, quietly return an empty string.
                ' Any serialization failure yields an empty string, which the setter turns back
                ' into a Nothing font.
                Return String.Empty
            Finally
                ' Finally runs after the Return above as well, so the stream is closed on both
                ' paths.
                MyStream.Close()
            End Try

        End Get
        Set(ByVal value As String)
            ' This is not the "Windows" way to do things...but, this is what the Microsoft Documentation
            ' recommends when converting a Disposable object to XML.
            If String.IsNullOrEmpty(value) Then
                ' An empty or missing string clears the font, matching the empty result the getter
                ' produces on failure.
                Me.Font = Nothing
                Exit Property
            End If
            Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Only allow the types that make up a serialized font.
            MyFormatter.Binder = New FontSerializationBinder()
            ' Invalid base64 throws here, before the Try, and deserialization errors are not
            ' caught, so both reach the caller.
            Dim MyStream As New System.IO.MemoryStream(Convert.FromBase64String(value))
            Try
                ' Set the property by deserializing the value.
                Me.Font = CType(MyFormatter.Deserialize(MyStream), System.Drawing.Font)
            Finally
                If MyStream IsNot Nothing Then
                    MyStream.Close()
                End If
            End Try

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The left position of the text field in inches.")> _
    Public Property Left() As Double
        Get
            Return Math.Round(CDbl(Math.Min(Me.X1, Me.X2) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' Unlike on the rectangle, only X1 is set and X2 is left alone, while the getter
            ' reports the smaller of the two; Draw anchors text at X1, so this moves the text
            ' origin.
            Me.X1 = CSng(value * 96)

        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.Description("The top position of the text field in inches.")> _
    Public Property Top() As Double
        Get
            Return Math.Round(CDbl(Math.Min(Me.Y1, Me.Y2) / 96.0F), 4)

        End Get
        Set(ByVal value As Double)
            ' As with Left, only Y1 is set, and Y1 is the top edge where Draw places the text.
            Me.Y1 = CSng(value * 96)

        End Set
    End Property

    Public Overrides Sub Draw(ByVal dc As Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1)

        If Me.Font IsNot Nothing Then
            ' Stays empty for Fixed, for the date types and in edit mode, which skips the data
            ' lookup below.
            Dim LookupField As String = String.Empty
            Select Case Me.ContentType
                ' In edit mode the text becomes the content type's name as a placeholder;
                ' otherwise that name becomes the column to read from ReportData.
                Case TextContentType.TextFromFile1 : If Me.EditMode Then Me.Text = "TextFromFile1" Else LookupField = "TextFromFile1"
                Case TextContentType.TextFromFile2 : If Me.EditMode Then Me.Text = "TextFromFile2" Else LookupField = "TextFromFile2"
                Case TextContentType.TextFromFile3 : If Me.EditMode Then Me.Text = "TextFromFile3" Else LookupField = "TextFromFile3"
                Case TextContentType.TextFromFile4 : If Me.EditMode Then Me.Text = "TextFromFile4" Else LookupField = "TextFromFile4"
                Case TextContentType.TextFromFile5 : If Me.EditMode Then Me.Text = "TextFromFile5" Else LookupField = "TextFromFile5"
                Case TextContentType.TextFromFile6 : If Me.EditMode Then Me.Text = "TextFromFile6" Else LookupField = "TextFromFile6"
                Case TextContentType.SerialNumber : If Me.EditMode Then Me.Text = "SerialNumber" Else LookupField = "SerialNumber"
                Case TextContentType.TransactionInfo : If Me.EditMode Then Me.Text = "TransactionInfo" Else LookupField = "TransactionInfo"
                ' Date text is rebuilt on every draw from the current clock and the current
                ' culture's short formats.
                Case TextContentType.CurrentDate : Me.Text = DateTime.Now.ToShortDateString()
                Case TextContentType.CurrentDateTime : Me.Text = DateTime.Now.ToShortDateString() & " " & DateTime.Now.ToShortTimeString()
                Case TextContentType.Fixed
            End Select

            If Not String.IsNullOrEmpty(LookupField) Then
                If Me.ReportData IsNot Nothing Then
                    ' The column is looked up by the content type's name. A DBNull value shows as
                    ' an empty string, and a missing column or missing ReportData shows text such
                    ' as "[SerialNumber] Not Found".
                    If Me.ReportData.Table.Columns.Contains(LookupField) Then
                        Me.Text = CStr(IIf(Me.ReportData(LookupField) Is DBNull.Value, "", Convert.ToString(Me.ReportData(LookupField))))
                    Else
                        Me.Text = String.Format("[{0}] Not Found", LookupField)
                    End If
                Else
                    Me.Text = String.Format("[{0}] Not Found", LookupField)
                End If
            End If

            'retriev bounds in true dc units so that our selection is accurate
            Dim Rect As Global.System.Windows.Rect = Me.GetBoundsF()

            ' The culture is fixed here; Font gives the typeface and size, and FontColor, not
            ' ForeColor, gives the brush.
            Dim TextField As New Global.System.Windows.Media.FormattedText(Me.Text, New System.Globalization.CultureInfo("en-us"), System.Windows.FlowDirection.LeftToRight, New Windows.Media.Typeface(Me.Font.FontFamily.Name), Me.Font.SizeInPoints * 96.0 / 72.0, New System.Windows.Media.SolidColorBrush(Me.FontColor))

            ' Font size is converted from points at 96/72, so a 12-point font draws at 16 units;
            ' only the family name reaches the Typeface, so the Font's style is not applied. The
            ' text is anchored at X1, Y1, and the code does no clipping to X2, Y2.
            dc.DrawText(TextField, New Global.System.Windows.Point(CDbl(Me.X1), CDbl(Me.Y1)))

            ' Handles are drawn only while editing and only for the selected item.
            If Me.EditMode AndAlso Me.IsSelected Then Me.DrawGrabRect(dc, Rect)
        End If

    End Sub

    ''' <summary>
    ''' ContentType is written as its name, and the font as base64 text that is empty if the font
    ''' could not be serialized; the private constructor reads the same eleven keys.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
        Info.AddValue("X1", Me.X1, GetType(Single))
        Info.AddValue("X2", Me.X2, GetType(Single))
        Info.AddValue("Y1", Me.Y1, GetType(Single))
        Info.AddValue("Y2", Me.Y2, GetType(Single))
        Info.AddValue("LineWidth", Me.LineWidth, GetType(Integer))
        Info.AddValue("Text", Me.Text, GetType(String))
        Info.AddValue("FontColorArgb", Me.FontColorArgb, GetType(Integer))
        Info.AddValue("FontToBase64", Me.FontToBase64, GetType(String))
        With Info
            .AddValue("ContentType", Me.ContentType.ToString, GetType(String))
            .AddValue("FillColorArgb", Me.FillColorArgb, GetType(Integer))
            .AddValue("ForeColorArgb", Me.ForeColorArgb, GetType(Integer))
        End With

    End Sub

    Public Overrides Function IsEmpty() As Boolean
        ' Text made only of whitespace counts as empty; the coordinates play no part.
        Return Me.Text.Trim = ""

    End Function

    Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
        ' Sets only the second pair; Draw anchors text at X1, Y1, so this does not move the drawn
        ' text.
        Me.X2 = x
        Me.Y2 = y

    End Sub

    ' Restricts deserialization to the types that make up a serialized font.
    Private NotInheritable Class FontSerializationBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only the type name is compared and the assembly name is ignored, mapping the three
        ''' font-related names to the local types; any other name throws, which aborts the
        ''' FontToBase64 setter.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(System.Drawing.Font).FullName Then Return GetType(System.Drawing.Font)
            If typeName = GetType(System.Drawing.FontStyle).FullName Then Return GetType(System.Drawing.FontStyle)
            If typeName = GetType(System.Drawing.GraphicsUnit).FullName Then Return GetType(System.Drawing.GraphicsUnit)
            Throw New System.Runtime.Serialization.SerializationException(String.Format("Type [{0}] is not allowed.", typeName))

        End Function

    End Class

End Class

'=============================================
'#
'# Name:         GrabHandle
'# Type:         Class module
'# Purpose:      Stores the information about one grab handle
'#               at a specific corner of the selected rectangle
'#
'#=============================================
<CLSCompliantAttribute(True)> _
Public Class GrabHandle

    ''' <summary>
    ''' Stores the three values exactly as given, with no checks.
    ''' </summary>
    Public Sub New(ByVal Rect As Windows.Rect, ByVal Cursor As GrabHandle.OrientationOption, ByVal DragMode As GrabHandle.DragModeHandle)
        Me.Rect = Rect
        Me.Cursor = Cursor
        Me.DragMode = DragMode

    End Sub

    ' Returns non-zero if this grab handle contains this (x, y) point.
    Function IsAt(ByVal X As Single, ByVal Y As Single) As Object
        ' Passes the handle's rectangle to Geometry.PointNearEllipse as left, top, right and
        ' bottom values with a final argument of 0, and returns that call's result as Object.
        Return Geometry.PointNearEllipse(X, Y, CSng(Me.Rect.X), CSng(Me.Rect.Y), CSng(Me.Rect.X + Me.Rect.Width), CSng(Me.Rect.Y + Me.Rect.Height), 0)

    End Function

    ' Enum determines the way the object can be stretched
    #Region " Enums"


    Enum OrientationOption
        NS = 0 ' cursorns
        EW = 1 ' cursorew
        NESW = 2 ' cursornesw
        NWSE = 3 ' cursornwse
        NONE = 4
    End Enum

    Enum DragModeHandle
        A = 0
        AB = 1
        B = 2
        BC = 3
        C = 4
        CD = 5
        D = 6
        DA = 7
        ROTATE = 8
        FREE = 9
    End Enum

    #End Region

    ''' <summary>
    ''' Windows.Rect is a structure, so reading this field yields a copy; to move a handle, assign
    ''' the whole field.
    ''' </summary>
    Public Rect As Windows.Rect
    Public Cursor As GrabHandle.OrientationOption
    Public DragMode As GrabHandle.DragModeHandle

End Class
