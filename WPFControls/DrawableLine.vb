' Represents a straight line segment between two end points (X1,Y1) and (X2,Y2) that can be drawn
' on a WPF DrawingContext, hit-tested, and saved through binary serialization. The Left, Right,
' Top and Bottom properties show the segment's bounding box in inches, using 96 units per inch and
' rounding to four decimals. Each setter moves only the end point on the matching side. While the
' line is selected in edit mode, Draw also places a grab handle on each end point.
Imports System.Runtime.Serialization
Imports System.Windows
Imports System.Windows.Media

<Serializable>
Public Class DrawableLine
	Inherits Drawable
	
	''' <summary>
	''' Deserialization constructor. The keys and types read here must match those written in
	''' GetObjectData, or restoring a saved line will fail.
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

	Public Sub New()
		' Nothing needed
	End Sub
	''' <summary>
	''' Builds a line from (X1,Y1) to (X2,Y2), by default (0,0) to (1,1), so a new line is not
	''' empty. The fill color is passed to the base as a default Color.
	''' </summary>
	Public Sub New(ByVal foreColor As Color, Optional ByVal lineWidth As Integer = 0, Optional ByVal X1 As Single = 0.0,
				   Optional ByVal Y1 As Single = 0.0, Optional ByVal X2 As Single = 1.0F,
				   Optional ByVal Y2 As Single = 1.0)
		MyBase.New(foreColor, New Color(), lineWidth)
		Me.X1 = X1
		Me.Y1 = Y1
		Me.X2 = X2
		Me.Y2 = Y2
	End Sub

	<Xml.Serialization.XmlIgnore>
	<System.ComponentModel.Category("Appearance")>
	<System.ComponentModel.Description("The thickness of the line in pixels.")>
	Public Property LineThickness As Integer
		Get
			Return LineWidth
		End Get
		Set(value As Integer)
			' Clamps the thickness to the range 0 to 30. For example, 45 is stored as 30 and -3 is
			' stored as 0.
			If value > 30 Then value = 30
			If value < 0 Then value = 0
			LineWidth = value
		End Set
	End Property

    <Xml.Serialization.XmlIgnore>
    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.Description("The color of the line.")>
    Public Property LineColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            MyBase.ForeColor = value
        End Set
    End Property

	<Xml.Serialization.XmlIgnore>
	<System.ComponentModel.Category("Layout")>
	<System.ComponentModel.Description("The left position of the line in inches.")>
	Public Property Left As Double
		Get
			' Takes the smaller X, whichever end it belongs to. With X1=192 and X2=48, the result
			' is 48/96, which is 0.5.
			Return Math.Round(Math.Min(X1, X2) / 96, 4)
		End Get
		Set(value As Double)
			' Moves only the leftmost end point, so the segment's direction is kept. For a
			' vertical line both ends move. Setting a value past the other end swaps which end
			' point is leftmost.
			If X1 < X2 Then
				X1 = value * 96
			ElseIf X2 < X1 Then
				X2 = value * 96
			ElseIf X2 = X1 Then
				X1 = value * 96
				X2 = value * 96
			End If
		End Set
	End Property

	<Xml.Serialization.XmlIgnore>
	<System.ComponentModel.Category("Layout")>
	<System.ComponentModel.Description("The right position of the line in inches.")>
	Public Property Right As Double
		Get
			' Works like Left, but takes the larger X and moves the rightmost end point.
			Return Math.Round(Math.Max(X1, X2) / 96, 4)
		End Get
		Set(value As Double)
			If X1 > X2 Then
				X1 = value * 96
			ElseIf X2 > X1 Then
				X2 = value * 96
			ElseIf X1 = X2 Then
				X1 = value * 96
				X2 = value * 96
			End If
		End Set
	End Property

	<Xml.Serialization.XmlIgnore>
	<System.ComponentModel.Category("Layout")>
	<System.ComponentModel.Description("The top position of the line in inches.")>
	Public Property Top As Double
		Get
			' Top and Bottom repeat the Left and Right logic on the Y coordinates, using the
			' smaller and larger Y.
			Return Math.Round(Math.Min(Y1, Y2) / 96, 4)
		End Get
		Set(value As Double)
			If Y1 < Y2 Then
				Y1 = value * 96
			ElseIf Y2 < Y1 Then
				Y2 = value * 96
			ElseIf Y1 = Y2 Then
				Y1 = value * 96
				Y2 = value * 96
			End If
		End Set
	End Property

	<Xml.Serialization.XmlIgnore>
	<System.ComponentModel.Category("Layout")>
	<System.ComponentModel.Description("The bottom position of the line in inches.")>
	Public Property Bottom As Double
		Get
			Return Math.Round(Math.Max(Y1, Y2) / 96, 4)
		End Get
		Set(value As Double)
			If Y1 > Y2 Then
				Y1 = value * 96
			ElseIf Y2 > Y1 Then
				Y2 = value * 96
			ElseIf Y1 = Y2 Then
				Y1 = value * 96
				Y2 = value * 96
			End If
		End Set
	End Property

	Public Overrides Sub Draw(dc As System.Windows.Media.DrawingContext, Optional ByVal DrawScale As Single = 1.0F)
		' The pen width is LineWidth in drawing units. The DrawScale argument is not applied here.
		Dim pen As New Pen(New SolidColorBrush(ForeColor), LineWidth)
		dc.DrawLine(pen, New Point(X1, Y1), New Point(X2, Y2))

		' Handle A marks the first end point and handle C the second.
		If EditMode AndAlso IsSelected Then
		   ClearGrabHandles()

            ' Create a grab handle. 
            DrawGrabHandle(dc, X1, Y1, GrabHandle.OrientationOption.NONE, GrabHandle.DragModeHandle.A)
            DrawGrabHandle(dc, X2, Y2, GrabHandle.OrientationOption.NONE, GrabHandle.DragModeHandle.C)
        End If
    End Sub

	Public Overrides Function IsAt(ByVal targetX As Integer, ByVal targetY As Integer) As Boolean
		' A point counts as a hit when it lies within 2 units of the segment.
		Return Geometry.PointNearSegment(targetX, targetY, X1, Y1, X2, Y2, 2)
	End Function

	''' <summary>
	''' Writes the end points, width and both colors as ARGB integers under fixed key names read
	''' back by the private constructor.
	''' </summary>
	Public Overrides Sub GetObjectData(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
		' Save the properties.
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
		' A line whose two end points coincide has zero length and is treated as empty.
		Return X1 = X2 AndAlso Y1 = Y2
	End Function

	''' <summary>
	''' Moves only the second end point, leaving (X1,Y1) fixed, so repeated calls stretch the line
	''' from its start.
	''' </summary>
	Public Overrides Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
		X2 = x
		Y2 = y
	End Sub

End Class
