' Defines a report element that draws a bar code and a list type that holds the report's drawable
' elements. DrawableBarcode keeps its corners in X1/Y1/X2/Y2, in units of 1/96 inch, and its
' Left/Top/Width/Height properties convert them to inches. On each Draw, SetBarCodeProperties
' copies the symbology and resolved text into a new BarcodeProfessional object, and Draw renders
' two images, scales the second into the element's bounds and paints it onto the WPF
' DrawingContext. Both classes save their state through ISerializable, and each DrawableBarcode
' key written in GetObjectData is read back by name in the matching constructor.
' DrawableCollection passes list work to an inner ArrayList and sets each element's IsSelected
' flag as it is added or removed.
Imports System.Runtime.Serialization
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports System.Drawing.Design
Imports System.Globalization
Imports Neodynamic.WinControls.BarcodeProfessional
Imports System.IO
Imports FentaFen.Reports
Imports System.Windows.Media



<Serializable(), CLSCompliant(True)> _
Public Class DrawableBarcode
    Inherits Drawable
    ''' <summary>
    ''' Fixed keeps Code as typed. The two date kinds rewrite Code from the clock each time
    ''' properties are applied. The other kinds name a ReportData column at run time and show their
    ''' own name in edit mode.
    ''' </summary>
    Public Enum BarCodeContentType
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
    ''' Numbering starts at 1, and SetBarCodeProperties maps each member to a BarcodeProfessional
    ''' symbology. Values are saved as Int32, so existing numbers must keep their meaning.
    ''' </summary>
    Public Enum ZALVOLORSymbologies
        Code39 = 1
        Code93
        Code128
        Industrial2of5
        CodaBar
        PostNet
        Ean13
        Ean8
        DataMatrix
    End Enum

    <XmlIgnore()> _
    Private mContentType As BarCodeContentType = BarCodeContentType.Fixed

    <XmlIgnore()> _
    Private mCode As String = ""

    ''' <summary>
    ''' New elements start as Code39 unless a constructor or deserialization sets another symbology.
    ''' </summary>
    Private mSymbology As ZALVOLORSymbologies = ZALVOLORSymbologies.Code39

    Private mDisplayCode As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Fill color is passed as Nothing. The sample code text gives a new element something that
    ''' Code39 can encode, so it shows an image as soon as it is placed.
    ''' </summary>
    Public Sub New(ByVal foreColor As System.Windows.Media.Color, Optional ByVal lineWidth As Integer = 0, Optional ByVal newX1 As Single = 0, Optional ByVal newY1 As Single = 0, Optional ByVal newX2 As Single = 0, Optional ByVal newY2 As Single = 0)
        MyBase.New(foreColor, Nothing, lineWidth)
        Me.Symbology = ZALVOLORSymbologies.Code39
        Me.Code = "ABC 123456789"
        Me.X1 = newX1
        Me.Y1 = newY1
        Me.X2 = newX2
        Me.Y2 = newY2
    End Sub

    ''' <summary>
    ''' Reads back the keys that GetObjectData writes, and the names must match exactly. GetValue
    ''' throws for a missing key, so every key except DisplayCode must be present in the stream.
    ''' </summary>
    Private Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
        With Info
            Me.X1 = CType(.GetValue("X1", GetType(System.Single)), System.Single)
            Me.X2 = CType(.GetValue("X2", GetType(System.Single)), System.Single)
            Me.Y1 = CType(.GetValue("Y1", GetType(System.Single)), System.Single)
            Me.Y2 = CType(.GetValue("Y2", GetType(System.Single)), System.Single)
            Me.LineWidth = CType(.GetValue("LineWidth", GetType(System.Int32)), System.Int32)
            ' Symbology is stored as its Int32 value, so the numbers in ZALVOLORSymbologies must
            ' not change.
            Me.Symbology = CType(CType(.GetValue("Symbology", GetType(System.Int32)), System.Int32), ZALVOLORSymbologies)
            Me.Code = CType(.GetValue("Code", GetType(System.String)), System.String)
            ' ContentType is stored as the enum name, and it is compared in upper case. Any
            ' unknown or renamed value falls back to Fixed instead of failing.
            Select Case .GetValue("ContentType", GetType(System.String)).ToString.ToUpper
                Case "CURRENTDATE"
                    Me.ContentType = BarCodeContentType.CurrentDate
                Case "CURRENTDATETIME"
                    Me.ContentType = BarCodeContentType.CurrentDateTime
                Case "SERIALNUMBER"
                    Me.ContentType = BarCodeContentType.SerialNumber
                Case "TEXTFROMFILE1"
                    Me.ContentType = BarCodeContentType.TextFromFile1
                Case "TEXTFROMFILE2"
                    Me.ContentType = BarCodeContentType.TextFromFile2
                Case "TEXTFROMFILE3"
                    Me.ContentType = BarCodeContentType.TextFromFile3
                Case "TEXTFROMFILE4"
                    Me.ContentType = BarCodeContentType.TextFromFile4
                Case "TEXTFROMFILE5"
                    Me.ContentType = BarCodeContentType.TextFromFile5
                Case "TEXTFROMFILE6"
                    Me.ContentType = BarCodeContentType.TextFromFile6
                Case "TRANSACTIONINFO"
                    Me.ContentType = BarCodeContentType.TransactionInfo
                Case Else
                    Me.ContentType = BarCodeContentType.Fixed
            End Select
            Me.FillColorArgb = CType(.GetValue("FillColorArgb", GetType(System.Int32)), System.Int32)
            Me.ForeColorArgb = CType(.GetValue("ForeColorArgb", GetType(System.Int32)), System.Int32)
            ' DisplayCode is found by enumerating the entries instead of calling GetValue. A
            ' stream without that key therefore leaves it False, where GetValue would throw.
            For Each entry As SerializationEntry In Info
                If entry.Name = "DisplayCode" Then
                    Me.DisplayCode = CType(entry.Value, System.Boolean)
                End If
            Next

        End With
    End Sub

    <XmlAttribute(), _
       Category("Bar Code"), _
       Description("The type of content to display in the bar code.  Fixed indicates to use the contents of the [Code] property."), _
       Editor(GetType(FentaFen.Reports.BarcodeContentTypeComboBox), GetType(UITypeEditor))> _
    Public Property ContentType() As BarCodeContentType
        Get
            Return mContentType
        End Get
        Set(ByVal Value As BarCodeContentType)
            mContentType = Value
        End Set
    End Property

    <XmlAttribute(), Category("Bar Code"), Description("The code to be displayed in the bar code.")> _
    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal Value As String)
            mCode = Value
        End Set
    End Property


    <Category("Bar Code"), Description("The bar code symbology to use for the bar code.")> _
    Public Property Symbology() As ZALVOLORSymbologies
        Get
            Return mSymbology
        End Get
        Set(ByVal Value As ZALVOLORSymbologies)
            mSymbology = Value
        End Set
    End Property

    <Category("Bar Code"), Description("Indicates whether or not to display the code text below the bar code.")> _
    Public Property DisplayCode() As Boolean
        Get
            Return mDisplayCode
        End Get
        Set(ByVal Value As Boolean)
            mDisplayCode = Value
        End Set
    End Property

    <XmlIgnore()> _
    <Category("Layout"), Description("The left position of the bar code in inches.")> _
    Public Property Left() As Double
        Get
            ' Uses the smaller X so the result is the visual left edge whichever corner is first.
            ' For example, X1=480 and X2=192 gives 192/96 = 2 inches.
            Return Math.Round((Math.Min(Me.X1, Me.X2) / 96), 4)
        End Get
        Set(ByVal Value As Double)
            ' Moves the smaller X to the new position and keeps the width, which also keeps the
            ' corner order. For example, X1=192 and X2=480 with Left set to 1 gives X1=96 and
            ' X2=96+3*96=384.
            Dim CurrWidth = Me.Width
            If Me.X1 < Me.X2 Then
                Me.X1 = Value * 96
                Me.X2 = Me.X1 + (CurrWidth * 96)
            ElseIf Me.X2 < Me.X1 Then
                Me.X2 = Value * 96
                Me.X1 = Me.X2 + (CurrWidth * 96)
            ElseIf Me.X2 = Me.X1 Then
                Me.X1 = Value * 96
                Me.X2 = Value * 96
            End If
        End Set
    End Property

    <XmlIgnore()> _
    <Category("Layout"), Description("The top position of the bar code in inches.")> _
    Public Property Top() As Double
        Get
            Return Math.Round((Math.Min(Me.Y1, Me.Y2) / 96), 4)
        End Get
        Set(ByVal Value As Double)
            ' Works like the Left setter on the Y axis. The smaller Y takes the new top, and the
            ' other Y keeps the current height below it.
            Dim CurrHeight = Me.Height
            If Me.Y1 < Me.Y2 Then
                Me.Y1 = Value * 96
                Me.Y2 = Me.Y1 + (CurrHeight * 96)
            ElseIf Me.Y2 < Me.Y1 Then
                Me.Y2 = Value * 96
                Me.Y1 = Me.Y2 + (CurrHeight * 96)
            ElseIf Me.Y1 = Me.Y2 Then
                Me.Y1 = Value * 96
                Me.Y2 = Value * 96
            End If
        End Set
    End Property

    <XmlIgnore()> _
    <Category("Layout"), Description("The width of the bar code in inches.")> _
    Public Property Width() As Double
        Get
            ' The span is taken between the smaller and larger X, so the result is never negative,
            ' and it is rounded to 4 decimals.
            Return Math.Round((Math.Max(Me.X1, Me.X2) - Math.Min(Me.X1, Me.X2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Changing the width scales the height by the same ratio to keep the bar code's aspect
            ' ratio. For example, width 2 and height 1 set to width 3 gives a ratio of 1.5 and a
            ' height of 1.5.
            Dim Percentage As Double
            ' Negative input is taken as its size, so the corner order cannot flip.
            Value = Math.Abs(Value)
            Percentage = Value / Me.Width
            Me.SetWidth(Value)
            Me.SetHeight(Me.Height * Percentage)
        End Set
    End Property

    <XmlIgnore()> _
    <Category("Layout"), Description("The height of the bar code in inches.")> _
    Public Property Height() As Double
        Get
            Return Math.Round((Math.Max(Me.Y1, Me.Y2) - Math.Min(Me.Y1, Me.Y2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Mirrors the Width setter: the width follows the new height by the same ratio.
            Dim Percentage As Double
            Value = Math.Abs(Value)
            Percentage = Value / Me.Height
            Me.SetHeight(Value)
            Me.SetWidth(Me.Width * Percentage)
        End Set
    End Property
    ''' <summary>
    ''' Keeps the smaller X fixed and moves the other one, so the left edge stays put while the size
    ''' changes.
    ''' </summary>
    Private Sub SetWidth(ByVal value As Double)
        If Me.X1 <= Me.X2 Then
            Me.X2 = Me.X1 + (value * 96)
        ElseIf Me.X1 > Me.X2 Then
            Me.X1 = Me.X2 + (value * 96)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the smaller Y fixed, so the top edge stays put while the height changes.
    ''' </summary>
    Private Sub SetHeight(ByVal value As Double)
        If Me.Y1 <= Me.Y2 Then
            Me.Y2 = Me.Y1 + (value * 96)
        ElseIf Me.Y1 > Me.Y2 Then
            Me.Y1 = Me.Y2 + (value * 96)
        End If
    End Sub

    ''' <summary>
    ''' Prepares a new BarcodeProfessional before each render. It must run before GetBarcodeImage,
    ''' because it also resolves the text to encode into Code.
    ''' </summary>
    Private Sub SetBarCodeProperties(ByVal bcp As BarcodeProfessional)
        bcp.DisplayChecksum = False
        bcp.DisplayStartStopChar = False
        Select Case Me.Symbology
            Case ZALVOLORSymbologies.Code39
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Code39
            Case ZALVOLORSymbologies.Code93
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Code93
            Case ZALVOLORSymbologies.Code128
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Code128
                ' The automatic Code128 character set lets mixed digits and letters encode without
                ' a fixed subset.
                bcp.Code128CharSet = Neodynamic.WinControls.BarcodeProfessional.Code128.Auto_C_A_B

            Case ZALVOLORSymbologies.Industrial2of5
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Code2of5Interleaved
                bcp.DisplayChecksum = False
            Case ZALVOLORSymbologies.CodaBar
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.CodaBar
                bcp.DisplayStartStopChar = False
            Case ZALVOLORSymbologies.PostNet
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.PostNet
            Case ZALVOLORSymbologies.Ean13
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Ean13
            Case ZALVOLORSymbologies.Ean8
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.Ean8
            Case ZALVOLORSymbologies.DataMatrix
                bcp.Symbology = Neodynamic.WinControls.BarcodeProfessional.Symbology.DataMatrix
        End Select


        ' ColName stays empty for Fixed and the date kinds, which skips the ReportData lookup
        ' below.
        Dim ColName As String = System.String.Empty
        Select Case Me.ContentType
            Case BarCodeContentType.TextFromFile1
                ' In edit mode, the field's own name is written into Code, so the designer shows a
                ' label in place of data. This writes the Code property itself, so that name is
                ' what GetObjectData stores afterwards.
                If Me.EditMode Then
                    Me.Code = "TextFromFile1"
                Else
                    ColName = "TextFromFile1"
                End If
            Case BarCodeContentType.TextFromFile2
                If Me.EditMode Then
                    Me.Code = "TextFromFile2"
                Else
                    ColName = "TextFromFile2"
                End If
            Case BarCodeContentType.TextFromFile3
                If Me.EditMode Then
                    Me.Code = "TextFromFile3"
                Else
                    ColName = "TextFromFile3"
                End If
            Case BarCodeContentType.TextFromFile4
                If Me.EditMode Then
                    Me.Code = "TextFromFile4"
                Else
                    ColName = "TextFromFile4"
                End If
            Case BarCodeContentType.TextFromFile5
                If Me.EditMode Then
                    Me.Code = "TextFromFile5"
                Else
                    ColName = "TextFromFile5"
                End If
            Case BarCodeContentType.TextFromFile6
                If Me.EditMode Then
                    Me.Code = "TextFromFile6"
                Else
                    ColName = "TextFromFile6"
                End If

            Case BarCodeContentType.SerialNumber
                If Me.EditMode Then
                    Me.Code = "SerialNumber"
                Else
                    ColName = "SerialNumber"
                End If

            Case BarCodeContentType.TransactionInfo
                If Me.EditMode Then
                    Me.Code = "TransactionInfo"
                Else
                    ColName = "TransactionInfo"
                End If
            Case BarCodeContentType.CurrentDate
                ' Uses the current culture's short date pattern, so the encoded text differs by
                ' locale and changes on every render.
                Me.Code = Date.Now.ToShortDateString

            Case BarCodeContentType.CurrentDateTime
                Me.Code = Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString

        End Select

        ' At run time, the column named by ColName in the ReportData row supplies the text. A
        ' DBNull value gives an empty code. A missing row or column encodes a visible "[name] Not
        ' Found" message, so the gap shows on the output.
        If Not String.IsNullOrEmpty(ColName) Then
            If Not Me.ReportData Is Nothing Then
                If Me.ReportData.Table.Columns.Contains(ColName) Then
                    Me.Code = IIf(Me.ReportData.Item(ColName) Is DBNull.Value, "", Convert.ToString(Me.ReportData.Item(ColName)))
                Else
                    Me.Code = String.Format("[{0}] Not Found", ColName)
                End If
            Else
                Me.Code = String.Format("[{0}] Not Found", ColName)
            End If
        End If
        ' Code is copied last so the library gets the resolved text, not the earlier placeholder.
        bcp.Code = Me.Code
        bcp.DisplayCode = Me.DisplayCode

    End Sub

    ''' <summary>
    ''' Converts a GDI+ bitmap to a WPF BitmapImage by going through an in-memory BMP.
    ''' </summary>
    Private Function GetBitmapImage(ByVal bitmap As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapImage
        Dim ms As New MemoryStream
        bitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        ' Save leaves the stream at its end, so it is rewound before the decoder reads from it.
        ms.Position = 0
        Dim bmpimg As New System.Windows.Media.Imaging.BitmapImage
        bmpimg.BeginInit()
        bmpimg.StreamSource = ms
        bmpimg.EndInit()
        Return bmpimg
    End Function

    ''' <summary>
    ''' Renders the bar code into the element's bounds, or draws an error message in its place when
    ''' the library throws.
    ''' </summary>
    Public Overrides Sub Draw(ByVal dc As System.Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1)
        ' Enforces a minimum of 10 units between X2/Y2 and X1/Y1, on the side X2/Y2 lies. This
        ' mutates the element.
        If Math.Abs(Me.X2 - Me.X1) < 10 Then
            ' For example, X1=100 and X2=104 becomes X2=110, and X2=96 becomes X2=90, which keeps
            ' the drag direction.
            Me.X2 = If(Me.X2 < Me.X1, Me.X1 - 10, Me.X1 + 10)
        End If
        If Math.Abs(Me.Y2 - Me.Y1) < 10 Then
            Me.Y2 = If(Me.Y2 < Me.Y1, Me.Y1 - 10, Me.Y1 + 10)
        End If
        Dim WPFBounds = Me.GetBoundsF()
        Dim thisBarCode As BarcodeProfessional = New BarcodeProfessional

        ' These are static settings on the library class, so assigning them here affects every
        ' BarcodeProfessional instance, and they are set before any image is requested.
        Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional.LicenseOwner = "YOUR_LICENSE_OWNER" ' your license owner
        Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional.LicenseKey = "YOUR_LICENSE_KEY" ' your license key

        Me.SetBarCodeProperties(thisBarCode)

        Try
            ' This first image is made only to learn the bar code's natural width and height.
            ' Those numbers go to ProportionalScale together with the element bounds.
            Dim firstImage = thisBarCode.GetBarcodeImage
            Dim bi = Me.GetBitmapImage(firstImage)
            firstImage.Dispose()

            Dim DrawBounds As System.Windows.Rect = Scaling.ProportionalScale(New System.Windows.Rect(0, 0, bi.Width, bi.Height), WPFBounds, False, False)

            ' Centers the image horizontally and aligns it to the top. For example, bounds left
            ' 100 and width 300 with a drawn width of 200 gives 150-100+100 = 150.
            Dim LeftTemp As Single = (WPFBounds.Width / 2 - DrawBounds.Width / 2) + WPFBounds.Left
            Dim TopTemp As Single = WPFBounds.Top

            ' The second image is requested at 96 dpi with its size in inches, which is the drawn
            ' size divided by 96. The library then draws bars at the final size, so the image is
            ' not stretched.
            Dim sizedImage = thisBarCode.GetBarcodeImage(96.0F, New System.Drawing.SizeF(Convert.ToSingle(DrawBounds.Width) / Convert.ToSingle(96), Convert.ToSingle(DrawBounds.Height) / Convert.ToSingle(96)))
            bi = Me.GetBitmapImage(sizedImage)
            sizedImage.Dispose()
            dc.DrawImage(bi, New System.Windows.Rect(LeftTemp, TopTemp, DrawBounds.Width, DrawBounds.Height))

        Catch ex As Exception
            Dim msg = String.Format("Invalid Character(s) For Bar Code:{0}[{1}]", Environment.NewLine, Me.Code)
            Dim formattedText = New System.Windows.Media.FormattedText( _
                    msg, _
                    New System.Globalization.CultureInfo("en-us"), _
                    System.Windows.FlowDirection.LeftToRight, _
                    New Typeface("Tahoma"), _
                    12.0, _
                    New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black) _
                )


            dc.DrawText(formattedText, New System.Windows.Point(Me.X1, Me.Y1))

        End Try

        'Draw the grab rectangle if included
        If Me.EditMode AndAlso Me.IsSelected Then
            ' The grab rectangle uses the same bounds as the image, so it is drawn whether or not
            ' the bar code rendered.
            DrawGrabRect(dc, WPFBounds)
        End If


    End Sub

    ''' <summary>
    ''' Writes the keys that the private constructor reads back. Symbology is written as Int32 and
    ''' ContentType as its name, so enum numbers and names must both stay stable.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
        Info.AddValue("X1", Me.X1, GetType(System.Single))
        Info.AddValue("X2", Me.X2, GetType(System.Single))
        Info.AddValue("Y1", Me.Y1, GetType(System.Single))
        Info.AddValue("Y2", Me.Y2, GetType(System.Single))
        Info.AddValue("LineWidth", Me.LineWidth, GetType(System.Int32))
        Info.AddValue("Symbology", Me.Symbology, GetType(System.Int32))
        Info.AddValue("Code", Me.Code, GetType(System.String))
        With Info
            .AddValue("ContentType", Me.ContentType.ToString, GetType(System.String))
            .AddValue("FillColorArgb", Me.FillColorArgb, GetType(System.Int32))
            .AddValue("ForeColorArgb", Me.ForeColorArgb, GetType(System.Int32))
            .AddValue("DisplayCode", Me.DisplayCode, GetType(System.Boolean))
        End With
    End Sub


    Public Overrides Function IsEmpty() As Boolean
        ' True only when both corners are the same point, as when an element is created but never
        ' dragged.
        Return (Me.X1 = Me.X2) AndAlso (Me.Y1 = Me.Y2)
    End Function

    Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
        ' Moves only the second corner, so X1/Y1 stay at the first click while the element is
        ' dragged out.
        Me.X2 = x
        Me.Y2 = y
    End Sub

End Class


''' <summary>
''' Wraps an ArrayList of Drawable elements as an IList that can be serialized.
''' </summary>
<Serializable()> _
Public Class DrawableCollection
    Implements IList, ISerializable

    Public Sub New()
    End Sub


    <XmlIgnore()> _
    Public WasDragged As Boolean = False
    ''' <summary>
    ''' Replaces the inner list with the deserialized one, written under the single "Drawables" key.
    ''' </summary>
    Public Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
        With Info
            Me.Drawables = CType(.GetValue("Drawables", GetType(System.Collections.ArrayList)), System.Collections.ArrayList)

        End With
    End Sub

    Private _Drawables As ArrayList = New ArrayList

    ''' <summary>
    ''' Each XmlElement entry lets XmlSerializer write and read that Drawable subtype inside the
    ''' untyped ArrayList.
    ''' </summary>
    <XmlElement(GetType(Drawable)), _
     XmlElement(GetType(DrawableLine)), _
     XmlElement(GetType(DrawableRectangle)), _
     XmlElement(GetType(DrawableEllipse)), _
     XmlElement(GetType(DrawableImage)), _
     XmlElement(GetType(DrawableText)), _
     XmlElement(GetType(DrawableBarcode))> _
    Public Property Drawables() As System.Collections.ArrayList
        Get
            Return Me._Drawables
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            Me._Drawables = Value
        End Set
    End Property
    ''' <summary>
    ''' The ForeColor, FillColor, FontColor, Font and LineWidth setters broadcast one value to the
    ''' elements in the list. ForeColor skips DrawableText elements, while FontColor and Font apply
    ''' only to DrawableText.
    ''' </summary>
    <XmlIgnore()> _
    Public WriteOnly Property ForeColor() As System.Windows.Media.Color
        Set(ByVal Value As System.Windows.Media.Color)
            For Each d As Drawable In _Drawables
                If Not TypeOf d Is DrawableText Then
                    d.ForeColor = Value
                End If
            Next
        End Set
    End Property

    <XmlIgnore()> _
    Public WriteOnly Property FillColor() As System.Windows.Media.Color
        Set(ByVal Value As System.Windows.Media.Color)
            For Each d As Drawable In _Drawables
                d.FillColor = Value
            Next
        End Set
    End Property

    <XmlIgnore()> _
    Public WriteOnly Property FontColor() As System.Windows.Media.Color
        Set(ByVal Value As System.Windows.Media.Color)
            For Each d As Drawable In _Drawables
                If TypeOf d Is DrawableText Then
                    DirectCast(d, DrawableText).FontColor = Value
                End If
            Next
        End Set
    End Property

    <XmlIgnore()> _
    Public WriteOnly Property Font() As System.Drawing.Font
        Set(ByVal Value As System.Drawing.Font)
            For Each d As Drawable In _Drawables
                If TypeOf d Is DrawableText Then
                    DirectCast(d, DrawableText).Font = Value
                End If
            Next
        End Set
    End Property

    <XmlIgnore()> _
    Public WriteOnly Property LineWidth() As Integer
        Set(ByVal Value As Integer)
            For Each d As Drawable In _Drawables
                d.LineWidth = Value
            Next
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property GetBounds() As System.Windows.Rect
        Get
            ' An empty or absent list returns an empty Rect at 0,0.
            Dim ReturnVal As System.Windows.Rect = New System.Windows.Rect()

            If Not Me._Drawables Is Nothing AndAlso Me._Drawables.Count > 0 Then

                ' The union starts from the first element's bounds. Merging that element again in
                ' the loop does not change the result.
                ReturnVal = DirectCast(Me._Drawables(0), Drawable).GetBounds
                For Each d As Drawable In Me._Drawables
                    ReturnVal = MergeBounds(ReturnVal, d.GetBounds)
                Next
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Returns the smallest Rect that covers both inputs. For example, (0,0,10,10) and (5,-5,10,10)
    ''' give X 0, Y -5, width max(10,15)-0 = 15 and height max(10,5)+5 = 15.
    ''' </summary>
    Private Function MergeBounds(ByVal Rect1 As System.Windows.Rect, ByVal Rect2 As System.Windows.Rect) As System.Windows.Rect
        Dim ReturnVal As System.Windows.Rect = New System.Windows.Rect(Rect1.X, Rect1.Y, Rect1.Width, Rect1.Height)

        If Rect2.X < ReturnVal.X Then
            ReturnVal.X = Rect2.X
        End If
        If Rect2.Y < ReturnVal.Y Then
            ReturnVal.Y = Rect2.Y
        End If
        ReturnVal.Width = System.Math.Max(Rect1.X + Rect1.Width, Rect2.X + Rect2.Width) - ReturnVal.X
        ReturnVal.Height = System.Math.Max(Rect1.Y + Rect1.Height, Rect2.Y + Rect2.Height) - ReturnVal.Y

        Return ReturnVal
    End Function

    ''' <summary>
    ''' Shifts both corners of every element by the same offset, so sizes and corner order stay the
    ''' same.
    ''' </summary>
    Public Sub Move(ByVal distanceFromOrigin As System.Windows.Point)
        If Not Me._Drawables Is Nothing AndAlso Me._Drawables.Count > 0 Then
            For Each d As Drawable In Me._Drawables
                d.X1 += distanceFromOrigin.X
                d.Y1 += distanceFromOrigin.Y
                d.X2 += distanceFromOrigin.X
                d.Y2 += distanceFromOrigin.Y
            Next
        End If
    End Sub

    Public Function Top() As Drawable
        Dim ReturnVal As Drawable = Nothing
        ' Returns the element only when the list holds exactly one. With zero or several elements
        ' it returns Nothing.
        If Not Me._Drawables Is Nothing AndAlso Me._Drawables.Count = 1 Then
            ReturnVal = Me._Drawables.Item(0)
        End If
        Return ReturnVal
    End Function

    Public Function Clone() As DrawableCollection
        Dim ReturnDC As DrawableCollection = New DrawableCollection
        For Each d As Drawable In Me._Drawables
            ' Each element is copied through its own Clone, and adding it marks the copy as
            ' selected.
            ReturnDC.Add(d.Clone)
        Next
        Return ReturnDC
    End Function


    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

        Me._Drawables.CopyTo(array, index)

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return Me._Drawables.Count

        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return Me._Drawables.IsSynchronized

        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            Return Me._Drawables.SyncRoot

        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me._Drawables.GetEnumerator()

    End Function

    ''' <summary>
    ''' Adding an element marks it as selected. With the matching resets in Remove, RemoveAt and
    ''' Clear, this makes the list act as the current selection.
    ''' </summary>
    Public Function Add(ByVal value As Object) As Integer Implements System.Collections.IList.Add
        DirectCast(value, Drawable).IsSelected = True
        Return Me._Drawables.Add(value)

    End Function

    Public Sub Clear() Implements System.Collections.IList.Clear
        For Each d As Drawable In Me._Drawables
            d.IsSelected = False
        Next
        ' Flags are cleared before the list is emptied, because the elements are no longer
        ' reachable from here afterwards.
        Me._Drawables.Clear()

    End Sub

    Public Function Contains(ByVal value As Object) As Boolean Implements System.Collections.IList.Contains
        Return Me._Drawables.Contains(value)

    End Function

    Public Function IndexOf(ByVal value As Object) As Integer Implements System.Collections.IList.IndexOf
        Return Me._Drawables.IndexOf(value)

    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements System.Collections.IList.Insert
        DirectCast(value, Drawable).IsSelected = True
        Me._Drawables.Insert(index, value)

    End Sub

    Public ReadOnly Property IsFixedSize() As Boolean Implements System.Collections.IList.IsFixedSize
        Get
            Return Me._Drawables.IsFixedSize
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.IList.IsReadOnly
        Get
            Return Me._Drawables.IsReadOnly
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As Object Implements System.Collections.IList.Item
        Get
            Return Me._Drawables.Item(index)
        End Get
        Set(ByVal Value As Object)
            ' Replacing an element here does not change either element's IsSelected flag, unlike
            ' Add and Remove.
            Me._Drawables.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal value As Object) Implements System.Collections.IList.Remove
        DirectCast(value, Drawable).IsSelected = False
        Me._Drawables.Remove(value)

    End Sub

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.IList.RemoveAt
        ' The element is read before it is removed so that its flag can still be cleared.
        DirectCast(Me._Drawables.Item(index), Drawable).IsSelected = False
        Me._Drawables.RemoveAt(index)

    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' The whole ArrayList is stored under one key, so the elements inside it must also be
        ' serializable.
        info.AddValue("Drawables", Me.Drawables, GetType(System.Collections.ArrayList))
    End Sub


End Class
