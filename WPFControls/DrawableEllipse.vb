' Defines an ellipse shape that fits inside the box spanned by two stored corner points, X1,Y1 and
' X2,Y2, held in pixels. The designer-facing Left, Top, Width and Height properties convert those
' pixels to inches at 96 per inch and back. BorderWidth, BorderColor and BackColor map onto the
' base class's line width and colours. While the user drags, NewPoint moves the second corner;
' Draw then enforces a minimum size and renders the ellipse, plus its grab handles when it is
' selected in edit mode. GetObjectData and the private constructor save and restore the same seven
' named values.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Xml.Serialization

<Serializable()>
Public Class DrawableEllipse
    Inherits Drawable
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Corners default to (0,0) and (1,1), so a shape built with defaults is not empty by IsEmpty,
    ''' though Draw widens it to 10 pixels on its first pass.
    ''' </summary>
    Public Sub New(ByVal foreColor As System.Windows.Media.Color, ByVal fillColor As System.Windows.Media.Color, Optional ByVal lineWidth As Integer = 0, _
                   Optional ByVal X1 As Single = 0, Optional ByVal Y1 As Single = 0, _
        Optional ByVal X2 As Single = 1, Optional ByVal Y2 As Single = 1)
        MyBase.New(foreColor, fillColor, lineWidth)
        Me.X1 = X1
        Me.Y1 = Y1
        Me.X2 = X2
        Me.Y2 = Y2
    End Sub

#Region "Load"

    ''' <summary>
    ''' Each key read here must match a key written by GetObjectData, and colours come back as ARGB
    ''' integers through FillColorArgb and ForeColorArgb.
    ''' </summary>
    Private Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
        With Info
            X1 = CType(.GetValue("X1", GetType(Single)), Single)
            X2 = CType(.GetValue("X2", GetType(Single)), Single)
            Y1 = CType(.GetValue("Y1", GetType(Single)), Single)
            Y2 = CType(.GetValue("Y2", GetType(Single)), Single)
            LineWidth = CType(.GetValue("LineWidth", GetType(Integer)), Integer)
            FillColorArgb = CType(.GetValue("FillColorArgb", GetType(Integer)), Integer)
            ForeColorArgb = CType(.GetValue("ForeColorArgb", GetType(Integer)), Integer)
        End With
    End Sub

#End Region

#Region "Design Properties"

#Region "Layout"

#Region "Border"

    <DescriptionAttribute("The border width of the ellipse in pixels."), CategoryAttribute("Appearance"), XmlIgnore()>
    Public Property BorderWidth() As Integer
        Get
            Return LineWidth
        End Get
        Set(ByVal Value As Integer)
            ' Clamps to 0–30 pixels; for example, 45 is stored as 30 and -2 as 0.
            If Value > 30 Then
                Value = 30
            ElseIf Value < 0 Then
                Value = 0
            End If
            LineWidth = Value
        End Set
    End Property

    <DescriptionAttribute("The border color of the ellipse."), CategoryAttribute("Appearance"), XmlIgnore()>
    Public Property BorderColor() As System.Windows.Media.Color
        Get
            Return ForeColor
        End Get
        Set(ByVal Value As System.Windows.Media.Color)
            ForeColor = Value
        End Set
    End Property

#End Region

#Region "Background"

    <DescriptionAttribute("The background color of the ellipse."), CategoryAttribute("Appearance"), XmlIgnore()>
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

#Region "Position"

    <DescriptionAttribute("The left position of the ellipse in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
    Public Property Left() As Double
        Get
            ' Returns the smaller X in inches, rounded to four places; X1=240 and X2=48 give 48/96
            ' = 0.5.
            Return Math.Round(Math.Min(X1, X2) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' The current width is read first, already rounded to four decimals of an inch. Then
            ' whichever corner is on the left takes the new position, and the other is placed that
            ' width to its right. Corners that coincide simply move together.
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

    <DescriptionAttribute("The top position of the ellipse in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
       Public Property Top() As Double
        Get
            Return Math.Round(Math.Min(Y1, Y2) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Works like Left on the Y axis: the upper corner takes the new position, and the
            ' lower one keeps the current height below it.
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

    <DescriptionAttribute("The width of the ellipse in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
Public Property Width() As Double
        Get
            ' Width is the distance between the corners whatever their order; X1=300 and X2=108
            ' give 192/96 = 2.
            Return Math.Round((Math.Max(X1, X2) - Math.Min(X1, X2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' A negative width is taken as its magnitude. The left corner stays fixed and the
            ' right one moves: with X1=300, X2=100 and a width of 1, X1 becomes 100 + 96 = 196.
            Value = Math.Abs(Value)
            If X1 <= X2 Then
                X2 = X1 + (Value * 96.0)
            ElseIf X1 > X2 Then
                X1 = X2 + (Value * 96.0)
            End If
        End Set
    End Property

    <DescriptionAttribute("The height of the ellipse in inches."), CategoryAttribute("Layout"), XmlIgnore()> _
    Public Property Height() As Double
        Get
            Return Math.Round((Math.Max(Y1, Y2) - Math.Min(Y1, Y2)) / 96, 4)
        End Get
        Set(ByVal Value As Double)
            ' Works like Width: the top corner is fixed, and the bottom one moves to the absolute
            ' value times 96 below it.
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

#Region "Methods"

    Public Overrides Sub Draw(ByVal dc As System.Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1.0)

        ' Draw changes the stored points. If X2 is less than 10 pixels from X1 on either side,
        ' the box is reset to 10 pixels wide from X1 on that side. Y is handled the same way.
        If Math.Abs(X2 - X1) < 10 Then X2 = If(X2 < X1, X1 - 10, X1 + 10)
        If Math.Abs(Y2 - Y1) < 10 Then Y2 = If(Y2 < Y1, Y1 - 10, Y1 + 10)


        ' Bounds is read only after the minimum-size adjustment, so it reflects the corrected
        ' corners.
        Dim Bounds As Rect = GetBoundsF()
        Dim sb As System.Windows.Media.SolidColorBrush = New System.Windows.Media.SolidColorBrush(FillColor)
        Dim p As System.Windows.Media.Pen = New System.Windows.Media.Pen(New System.Windows.Media.SolidColorBrush(ForeColor), LineWidth)

        ' WPF ellipses are given by centre and radii. For bounds at (10,20) sized 100 by 50, the
        ' centre is (60,45) with radii 50 and 25.
        dc.DrawEllipse(sb, p, New System.Windows.Point(Bounds.X + Bounds.Width / 2, Bounds.Y + (Bounds.Height / 2)), Bounds.Width / 2, Bounds.Height / 2)

        If EditMode AndAlso IsSelected Then
            DrawGrabRect(dc, Bounds)
        End If

    End Sub

    Public Overrides Function IsAt(ByVal X As Integer, ByVal Y As Integer) As Boolean

        ' Hit testing uses the raw corner points in whichever order they were stored.
        Return Geometry.PointNearEllipse(X, Y,
            X1, Y1, X2, Y2, 0)

    End Function

    ''' <summary>
    ''' Writes the seven values the private constructor reads back; keys and types must stay in step
    ''' with it.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)

        With Info
            .AddValue("X1", X1, GetType(Single))
            .AddValue("X2", X2, GetType(Single))
            .AddValue("Y1", Y1, GetType(Single))
            .AddValue("Y2", Y2, GetType(Single))
            .AddValue("LineWidth", LineWidth, GetType(Integer))
            .AddValue("FillColorArgb", FillColorArgb, GetType(Integer))
            .AddValue("ForeColorArgb", ForeColorArgb, GetType(Integer))
        End With

    End Sub

    Public Overrides Function IsEmpty() As Boolean
        ' True only when both corners are the same point, giving zero width and zero height.
        Return (X1 = X2 AndAlso Y1 = Y2)
    End Function

    Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
        ' Called while mouse button is down and mouse moves.
        ' Update second end point.
        X2 = x
        ' X1,Y1 stays as the anchor, so dragging up or left leaves X2 or Y2 below X1 or Y1; that
        ' is why the getters use Min and Max.
        Y2 = y
    End Sub

#End Region

End Class
