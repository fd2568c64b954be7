' Abstract base for shapes drawn into a WPF DrawingContext, storing a box as two corner points
' (X1, Y1) and (X2, Y2) along with colors, line width and selection flags. Subclasses supply Draw,
' NewPoint, IsEmpty and GetObjectData, and the XML attributes choose which fields persist, with
' colors going through integer ARGB properties. The DrawGrab helpers are meant to run while
' drawing: each clears GrabHandles, then adds one GrabHandle per circle it paints, so the list
' reflects only the latest draw. Clone round-trips the object through BinaryFormatter, so it
' depends on each subclass's GetObjectData and the matching ISerializable constructor.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Media

Imports System.Drawing
Imports System.Windows
Imports System.Math
Imports FentaFen.Reports
<Serializable()> _
<CLSCompliant(True)> _
Public MustInherit Class Drawable
    Implements ISerializable

    ' These properties are available for all object displayed by an easy report viewer
    <XmlIgnore()> Public ReportData As System.Data.DataRow
#Region "Colors and appearances"

    <XmlIgnore()> Public ForeColor As System.Windows.Media.Color
    <XmlIgnore()> Public FillColor As System.Windows.Media.Color
    <XmlIgnore()> Public SelectedColor As System.Windows.Media.Color = Colors.Yellow

    <XmlAttribute()> Public LineWidth As Integer = 0

#End Region

#Region "Location Properties"

    ''' <summary>
    ''' The corners are not kept ordered, so X1 may exceed X2. GetBounds and IsAt cope through Min,
    ''' Max and Abs, but Rectangle reads the corners as they are and expects X1 &lt;= X2 and Y1
    ''' &lt;= Y2, which NormalizePoints establishes.
    ''' </summary>
    <XmlAttribute()> Public X1 As Single
    <XmlAttribute()> Public Y1 As Single
    <XmlAttribute()> Public X2 As Single
    <XmlAttribute()> Public Y2 As Single

#End Region

#Region "State Properties"

    <XmlAttribute()> Public IsSelected As Boolean = False
    <XmlAttribute()> Public IsReadOnly As Boolean = False

    <XmlIgnore()> Public EditMode As Boolean = False     ' Do not try to redefine this one, use IsReadOnly or IsSelected instead

    <XmlIgnore()> Public PrintMode As Boolean = False

#End Region

#Region "Handles and extras"

    ''' <summary>
    ''' Untyped list of GrabHandle objects, rebuilt by each DrawGrab call.
    ''' </summary>
    <XmlIgnore()> Public GrabHandles As New ArrayList
    <XmlIgnore()> Public SelectedGrabHandle As GrabHandle

    <XmlIgnore()> Public WasDragged As Boolean = False
    <XmlIgnore()> Public GrabHandleWidth As Integer = 6
    ''' <summary>
    ''' Computed once, during field initialization, from the initial width 6, giving 3; a later
    ''' change to GrabHandleWidth does not update it.
    ''' </summary>
    <XmlIgnore()> Public GrabHandleHalfWidth As Single = GrabHandleWidth / 2

#End Region

#Region "Drawable Implemetation"

    <XmlIgnore()> Private _DrawingScale As Single = 1

    ' Draws the object into the given graphics object
    Public MustOverride Sub Draw(dc As DrawingContext, Optional DrawScale As Single = 1)
    ' Adds a new point to the lists of points
    Public MustOverride Sub NewPoint(ByVal x As Integer, ByVal y As Integer)
    ' Returns true if the object is considered empty
    Public MustOverride Function IsEmpty() As Boolean
    ' Internally calls the real Serialization method
    Public MustOverride Sub GetObjectData(Info As System.Runtime.Serialization.SerializationInfo, Context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

#End Region

    ''' <summary>
    ''' LineWidth keeps its initializer value 0.
    ''' </summary>
    Public Sub New()
        ForeColor = Colors.Black
        FillColor = Colors.White
    End Sub

    Public Sub New(foreColor As Media.Color, fillColor As Media.Color, Optional lineWidth As Integer = 0)
        Me.ForeColor = foreColor
        Me.FillColor = fillColor
        Me.LineWidth = lineWidth
    End Sub

#Region "Properties"

    <Browsable(False)> <XmlIgnore()>
    Public Property TopLeft() As System.Windows.Point
        Set(ByVal newValue As System.Windows.Point)
            ' Moves the shape without resizing it by keeping the signed offsets between the
            ' corners. For example, (10,20)-(40,60) set to (0,0) becomes (0,0)-(30,40).
            Dim dy As Single = Y2 - Y1
            Dim dx As Single = X2 - X1
            X1 = newValue.X
            Y1 = newValue.Y
            X2 = newValue.X + dx
            Y2 = newValue.Y + dy
        End Set
        Get
            Return New System.Windows.Point(X1, Y1)
        End Get
    End Property
    <Browsable(False)> <XmlIgnore()>
    Public Property Rectangle() As System.Windows.Rect
        Set(ByVal newValue As System.Windows.Rect)
            X1 = newValue.X
            Y1 = newValue.Y
            ' A Rect never has a negative width or height, so after this set X1 <= X2 and Y1 <=
            ' Y2.
            X2 = newValue.X + newValue.Width
            Y2 = newValue.Y + newValue.Height
        End Set
        Get
            Return New System.Windows.Rect(X1, Y1, X2 - X1, Y2 - Y1)
        End Get
    End Property
    <Browsable(False)> <XmlIgnore()>
    Public Property RectangleF() As System.Windows.Rect
        Set(ByVal newValue As System.Windows.Rect)
            Rectangle = newValue
        End Set
        Get
            Return Rectangle
        End Get
    End Property


    <Browsable(False)> <XmlIgnore()>
    Public Property DrawingScale As Single
        Set(value As Single)
            _DrawingScale = value
        End Set
        Get
            Return _DrawingScale
        End Get
    End Property

#Region "Colors"

    ' Obsolete file version
    <System.ComponentModel.Browsable(False), XmlAttribute("ForeColor")> _
    Public Property ForeColorArgb() As Integer
        Get
            ' Packs the WPF color into a 32-bit ARGB Integer through System.Drawing, so the XML
            ' attribute "ForeColor" stores a number. Opaque black (A=255, R=G=B=0) becomes
            ' &HFF000000, which is -16777216 as an Integer. The setter unpacks the same layout.
            Return System.Drawing.Color.FromArgb(ForeColor.A, ForeColor.R, ForeColor.G, ForeColor.B).ToArgb
        End Get
        Set(ByVal value As Integer)
            Dim color As System.Drawing.Color = System.Drawing.Color.FromArgb(value)
            ForeColor = System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B)
        End Set
    End Property

    ' Obsolete file versions
    <System.ComponentModel.Browsable(False), XmlAttribute("BackColor")> _
    Public Property FillColorArgb() As Integer
        Get
            ' Same packing for the fill color, stored under the XML attribute name "BackColor".
            Return System.Drawing.Color.FromArgb(FillColor.A, FillColor.R, FillColor.G, FillColor.B).ToArgb
        End Get
        Set(ByVal value As Integer)
            Dim color As System.Drawing.Color = System.Drawing.Color.FromArgb(value)
            FillColor = System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B)
        End Set
    End Property


#End Region

#End Region
#Region "Public Methods"

    Public Overridable Function GetBounds() As System.Windows.Rect
        ' Works whatever the corner order. For example, (40,60)-(10,20) gives Rect(10, 20, 30,
        ' 40).
        Return New System.Windows.Rect(Min(X1, X2), Min(Y1, Y2), Abs(X2 - X1), Abs(Y2 - Y1))
    End Function
    Public Overridable Function GetBoundsF() As System.Windows.Rect
        Return GetBounds()
    End Function
    Public Overridable Function IsAt(ByVal X As Integer, ByVal Y As Integer) As Boolean
        ' Both edges are inclusive, so a point lying exactly on the border counts as inside.
        Return X >= Min(X1, X2) AndAlso X <= Max(X1, X2) AndAlso Y >= Min(Y1, Y2) AndAlso Y <= Max(Y1, Y2)
    End Function

    ''' <summary>
    ''' Each axis is swapped independently, so a box reversed only in X keeps its Y order.
    ''' </summary>
    Public Sub NormalizePoints()
        If X1 > X2 Then
            Dim temp As Single = X2
            X2 = X1
            X1 = temp
        End If
        If Y1 > Y2 Then
            Dim temp As Single = Y2
            Y2 = Y1
            Y1 = temp
        End If
    End Sub

    ''' <summary>
    ''' One FREE handle with no orientation per point, so the handle count follows Points.Length.
    ''' </summary>
    Public Sub DrawGrabPoints(dc As DrawingContext, ByVal Points As System.Windows.Point())
        ' Clear all grab handles
        ClearGrabHandles()
        ' Loop across all points
        For Each p As System.Windows.Point In Points
            ' Draw grab handle
            DrawGrabHandle(dc, p.X, p.Y, GrabHandle.OrientationOption.NONE, GrabHandle.DragModeHandle.FREE)
        Next
    End Sub
    ''' <summary>
    ''' Two handles only, at the rect's top-left (A) and bottom-right (C), matching a line's two
    ''' ends.
    ''' </summary>
    Public Sub DrawGrabLine(dc As DrawingContext, ByVal Rect As System.Windows.Rect)
        ' Clear all grab handles
        ClearGrabHandles()
        ' Get important values
        Dim left As Single = Rect.X
        Dim top As Single = Rect.Y
        Dim right As Single = Rect.X + Rect.Width
        Dim bottom As Single = Rect.Y + Rect.Height
        ' Draw grab handles
        DrawGrabHandle(dc, left, top, GrabHandle.OrientationOption.NONE, GrabHandle.DragModeHandle.A)
        DrawGrabHandle(dc, right, bottom, GrabHandle.OrientationOption.NONE, GrabHandle.DragModeHandle.C)
    End Sub

    ''' <summary>
    ''' Corners A to D run clockwise from top-left and take diagonal orientations; the edge
    ''' midpoints AB, BC, CD and DA are named by the corners they join. For example,
    ''' Rect(0,0,100,50) puts midpoints at (50,0), (100,25), (50,50) and (0,25).
    ''' </summary>
    Public Sub DrawGrabRect(dc As DrawingContext, ByVal Rect As System.Windows.Rect)
        ' Clear all grab handles
        ClearGrabHandles()
        ' Get important values
        Dim left As Single = Rect.X
        Dim top As Single = Rect.Y
        Dim right As Single = Rect.X + Rect.Width
        Dim bottom As Single = Rect.Y + Rect.Height
        ' Draw grab handles
        DrawGrabHandle(dc, left, top, GrabHandle.OrientationOption.NWSE, GrabHandle.DragModeHandle.A)
        DrawGrabHandle(dc, right, top, GrabHandle.OrientationOption.NESW, GrabHandle.DragModeHandle.B)
        DrawGrabHandle(dc, right, bottom, GrabHandle.OrientationOption.NWSE, GrabHandle.DragModeHandle.C)
        DrawGrabHandle(dc, left, bottom, GrabHandle.OrientationOption.NESW, GrabHandle.DragModeHandle.D)

        DrawGrabHandle(dc, left + Abs(right - left) / 2, top, GrabHandle.OrientationOption.NS, GrabHandle.DragModeHandle.AB)
        DrawGrabHandle(dc, right, top + Abs(bottom - top) / 2, GrabHandle.OrientationOption.EW, GrabHandle.DragModeHandle.BC)
        DrawGrabHandle(dc, left + Abs(right - left) / 2, bottom, GrabHandle.OrientationOption.NS, GrabHandle.DragModeHandle.CD)
        DrawGrabHandle(dc, left, top + Abs(bottom - top) / 2, GrabHandle.OrientationOption.EW, GrabHandle.DragModeHandle.DA)
    End Sub

    Public Sub ClearGrabHandles()
        GrabHandles.Clear()
    End Sub

    ''' <summary>
    ''' The deep copy includes whatever GetObjectData writes, so fields that subclass leaves out
    ''' come back with their defaults. Position is reset to 0 because Serialize leaves the stream at
    ''' its end, where Deserialize would find nothing.
    ''' </summary>
    Public Function Clone() As Drawable
        Dim stream As New System.IO.MemoryStream
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        formatter.Serialize(stream, Me)
        stream.Position = 0
        Return formatter.Deserialize(stream)
    End Function
#End Region

#Region "Private Methods"

    Protected Sub DrawGrabHandle(dc As DrawingContext, ByVal X As Single, ByVal Y As Single, ByVal Orientation As GrabHandle.OrientationOption, ByVal DragMode As GrabHandle.DragModeHandle)
        ' The recorded hit box is centered on (X,Y) with side GrabHandleWidth. The drawn circle's
        ' radius is half of that, so the circle fits the box; for example, (10,10) gives Rect(7,
        ' 7, 6, 6).
        Dim Rect As New System.Windows.Rect(X - GrabHandleHalfWidth, Y - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
        Dim blackpen As Media.Pen = New Media.Pen(Media.Brushes.Black, 1)

        dc.DrawEllipse(Media.Brushes.White, blackpen, New System.Windows.Point(X, Y), GrabHandleHalfWidth, GrabHandleHalfWidth)

        ' Only the rectangle, orientation and drag mode are kept, so the handle list must be
        ' refilled whenever the shape moves and is redrawn.
        GrabHandles.Add(New GrabHandle(Rect, Orientation, DragMode))
    End Sub

#End Region


End Class
