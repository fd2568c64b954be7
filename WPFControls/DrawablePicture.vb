' Holds a printable page as an ordered list of drawable items, along with paper settings in
' inches, a background colour, a selection set and modes that are passed down to the items. The
' list order is the stacking order. Draw paints from first to last, so later items cover earlier
' ones, SelectObjectAt searches from last to first, and the send/bring methods reorder the list.
' The selection lives in SelectedDrawable and only reaches each item's IsSelected flag through
' SyncSelected. The picture is saved and loaded as XML text, and Clone makes a deep copy through a
' binary round trip.
Option Explicit On
Imports System.Windows.Media
Imports System.Windows
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml.Serialization
Imports System.Drawing.Printing

<Serializable()> Public Class DrawablePicture

    ''' <summary>
    ''' Collection of drawable image objects.  Everything visible is an item in this collection.
    ''' </summary>
    <XmlElement(GetType(Drawable)), XmlElement(GetType(DrawableLine)), XmlElement(GetType(DrawableRectangle)), XmlElement(GetType(DrawableEllipse)), XmlElement(GetType(DrawableImage)), XmlElement(GetType(DrawableText)), XmlElement(GetType(DrawableBarcode))>
    Public Drawables As New List(Of Drawable)
    ''' <summary>
    ''' The plain names align targets against one another inside Align; the To names move them to an
    ''' edge (0 or the page size in Align, a given coordinate in AlignToEdge).
    ''' </summary>
    Public Enum AlignmentDirection
        Top
        Bottom
        Left
        Right
        HCenter
        VCenter
        ToTop
        ToBottom
        ToLeft
        ToRight
        ToHCenter
        ToVCenter
    End Enum

    ''' <summary>
    ''' These attributes carry the paper setup through XML; width and height are in inches, and the
    ''' defaults describe a 5.5 by 1.5 inch custom sheet.
    ''' </summary>
    <XmlAttribute()> Public PageSettings_Landscape As Boolean = False
    <XmlAttribute()> Public PageSettings_MarginRight As Single = 0
    <XmlAttribute()> Public PageSettings_MarginLeft As Single = 0
    <XmlAttribute()> Public PageSettings_MarginTop As Single = 0
    <XmlAttribute()> Public PageSettings_MarginBottom As Single = 0

    <XmlAttribute()> Public PageSettings_Kind As PaperKind = PaperKind.Custom
    <XmlAttribute()> Public PageSettings_Height As Single = 1.5
    <XmlAttribute()> Public PageSettings_Width As Single = 5.5
    <XmlAttribute()> Public PageSettings_CustomName As String = "ZALVOLOR Custom Label"

    ''' <summary>
    ''' XmlIgnore only keeps this out of XML, so Clone's binary copy still carries it; Draw copies
    ''' it to every item on each pass.
    ''' </summary>
    <XmlIgnore()> Public EditMode As Boolean = False
    ''' <summary>
    ''' Auto data from report field is stored here for display
    ''' </summary>
    <XmlIgnore(), NonSerialized()> Public ReportData As DataRow
    ''' <summary>
    ''' NonSerialized keeps this out of the binary copy, so Clone sets it again afterwards; in XML
    ''' it travels through BackColorArgb.
    ''' </summary>
    <XmlIgnore(), NonSerialized()> Public BackColor As Windows.Media.Color = Windows.Media.Colors.White
    ''' <summary>
    ''' The setter of PrintMode pushes the value to the items present at that moment; items added
    ''' later keep their own value until it is set again.
    ''' </summary>
    <XmlIgnore()> Private _PrintMode As Boolean = False
    Private _DrawingScale As Single = 1.0!
    ''' <summary>
    ''' Starts empty and is never replaced by Nothing (see the setter), so callers can use it
    ''' without a null check.
    ''' </summary>
    Private _SelectedDrawable As New DrawableCollection
    Private _isFromPrintPreview As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal pictureBackColor As Windows.Media.Color)
        BackColor = pictureBackColor
    End Sub

    Public Sub New(ByVal pictureBackColor As Windows.Media.Color, ByVal pictureEditMode As Boolean)
        BackColor = pictureBackColor
        EditMode = pictureEditMode
    End Sub

    ''' <summary>
    ''' Setting this walks every drawable, so it costs one pass over the list.
    ''' </summary>
    <XmlIgnore()> Public Property PrintMode() As Boolean
        Get
            Return _PrintMode
        End Get
        Set(ByVal value As Boolean)
            _PrintMode = value
            For Each d As Drawable In Drawables
                d.PrintMode = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Packs the WPF colour into one signed ARGB integer by way of System.Drawing.Color, so the XML
    ''' holds a single number; opaque white, for example, becomes &amp;HFFFFFFFF, which is -1. When
    ''' the attribute is missing, the White default stays.
    ''' </summary>
    <XmlAttribute("BackColor")> Public Property BackColorArgb As Int32
        Get
            Return System.Drawing.Color.FromArgb(BackColor.A, BackColor.R, BackColor.G, BackColor.B).ToArgb
        End Get
        Set(ByVal value As Int32)
            Dim drawingColor As System.Drawing.Color = System.Drawing.Color.FromArgb(value)
            BackColor = Windows.Media.Color.FromArgb(drawingColor.A, drawingColor.R, drawingColor.G, drawingColor.B)
        End Set
    End Property

    <XmlIgnore()> Public Property DrawingScale() As Single
        Get
            Return _DrawingScale
        End Get
        Set(ByVal value As Single)
            _DrawingScale = value
        End Set
    End Property

    ''' <summary>
    ''' Drawing size in INCHES
    ''' </summary>
    <XmlIgnore()> Public Property DrawingSize() As Size
        Get
            ' Builds a WPF Size in inches from the page fields; Align multiplies it by 96 to reach
            ' drawing units.
            Return New Size(PageSettings_Width, PageSettings_Height)
        End Get
        Set(ByVal value As Size)
            ' Any size set through here turns the paper kind into Custom, whatever it was before.
            PageSettings_Kind = PaperKind.Custom
            PageSettings_Width = CSng(value.Width)
            PageSettings_Height = CSng(value.Height)
        End Set
    End Property

    <XmlIgnore()> Public Property SelectedDrawable() As DrawableCollection
        Get
            Return _SelectedDrawable
        End Get
        Set(ByVal value As DrawableCollection)
            ' Nothing does not replace the collection; it empties the current one, so any outside
            ' reference to that collection sees the clearing too.
            If value Is Nothing Then
                _SelectedDrawable.Clear()
                Exit Property
            End If
            _SelectedDrawable = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other runtime flags this one has no XmlIgnore, so it is written to and read back
    ''' from XML.
    ''' </summary>
    Public Property IsFromPrintPreview() As Boolean
        Get
            Return _isFromPrintPreview
        End Get
        Set(ByVal value As Boolean)
            _isFromPrintPreview = value
        End Set
    End Property

    ''' <summary>
    ''' Perform a deep copy of this object
    ''' </summary>
    ''' <returns>The new object (clone) a duplicate of this object</returns>
    ''' <remarks>Neither a WPF Color nor a DataRow can go through the binary formatter, so the back
    ''' color and the report data are set on the copy after the round trip.</remarks>
    Public Function Clone() As DrawablePicture
        ' Serializes the whole object graph into memory and reads it straight back, so items in
        ' the copy are new objects rather than shared references.
        Dim ms As New MemoryStream()
        Dim formatter As BinaryFormatter = New BinaryFormatter
        formatter.Serialize(ms, Me)
        ' The stream has to be rewound, or Deserialize would start reading at the end of what was
        ' just written.
        ms.Position = 0
        Dim copy As DrawablePicture = CType(formatter.Deserialize(ms), DrawablePicture)
        copy.BackColor = BackColor
        copy.ReportData = ReportData
        Return copy
    End Function

    ''' <summary>
    ''' Call this to se the selected image from a point location (x, y).
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="Y"></param>
    ''' <param name="AdditiveSelection">Causes the specified object to be added to the selected list.</param>
    ''' <returns>True if a drawable was found at the X,Y location</returns>
    Public Function SelectObjectAt(ByVal X As Int32, ByVal Y As Int32, Optional ByVal AdditiveSelection As Boolean = False) As Boolean
        Dim selectThis As Drawable
        Dim idx As Int32
        ' Scans from the end of the list because the last item is painted on top, so the first hit
        ' is the item the user sees at that point.
        For idx = Drawables.Count - 1 To 0 Step -1
            Dim current As Drawable = CType(Drawables.Item(idx), Drawable)
            If current.IsAt(X, Y) Then
                selectThis = current
                ' An item that is already selected leaves the selection unchanged even when the
                ' call is not additive, which keeps a group selection while one of its members is
                ' clicked.
                If Not (Me.SelectedDrawable.Contains(selectThis)) Then
                    If Not AdditiveSelection Then
                        SelectedDrawable.Clear()
                        SyncSelected()
                    End If
                    ' Only the collection is updated here, so the new member's IsSelected flag
                    ' waits for a later SyncSelected.
                    SelectedDrawable.Add(selectThis)
                End If
                Return True
            End If
        Next
        ' A click on empty space clears the selection unless it is additive; the return value
        ' tells the caller whether anything was hit.
        If Not AdditiveSelection Then
            SelectedDrawable.Clear()
            SyncSelected()
        End If
        Return False
    End Function

    Public Function Serialize() As String
        Dim ret As String = String.Empty
        ' XmlSerializer writes the public fields and read/write properties; the XmlElement
        ' attributes on Drawables write each item under its own subtype name, with no wrapper
        ' element.
        Dim xmlSerial As New XmlSerializer(GetType(DrawablePicture))
        Dim sw As New StringWriter
        ' A StringWriter reports UTF-16, so the XML declaration in the returned text names that
        ' encoding.
        xmlSerial.Serialize(sw, Me)
        ret = sw.ToString
        sw.Close()
        Return ret
    End Function

    ''' <summary>
    ''' Rebuilds a picture from the text made by Serialize. Ignored members come back at their
    ''' defaults: White background, no report data, scale 1 and an empty selection.
    ''' </summary>
    Public Shared Function Deserialize(ByVal SerializedInput As String) As DrawablePicture
        Dim pic As DrawablePicture = Nothing
        Try
            Dim xmlSerial As New XmlSerializer(GetType(DrawablePicture))
            Dim sr As New StringReader(SerializedInput)
            pic = CType(xmlSerial.Deserialize(sr), DrawablePicture)
            sr.Close()
        Catch ex As Exception
            ' Any failure is rethrown with the full text of the inner exception as its message, so
            ' the caller sees every detail in Message alone.
            Throw New Exception(ex.ToString, ex)
        End Try
        Return pic
    End Function


    Public Sub Add(ByVal newDrawable As Drawable)
        Drawables.Add(newDrawable)
    End Sub

    ''' <summary>
    ''' Also drops the item from the selection, unlike Delete, which only touches the list.
    ''' </summary>
    Public Sub Remove(ByVal removeDrawable As Drawable)
        SelectedDrawable.Remove(removeDrawable)
        Drawables.Remove(removeDrawable)
    End Sub

    Public Sub LockDrawing()
        For Each d As Drawable In Drawables
            d.IsReadOnly = True
        Next
    End Sub

    Public Sub InitCanvas(ByVal dc As DrawingContext)
    End Sub

    ''' <summary>
    ''' Copies collection membership into each item's flag; call it after changing SelectedDrawable
    ''' so that drawing shows the change.
    ''' </summary>
    Public Sub SyncSelected()
        For Each d As Drawable In Drawables
            d.IsSelected = (SelectedDrawable.Contains(d))
        Next
    End Sub

    ''' <summary>
    ''' Only the flags change here; SelectedDrawable keeps its old contents.
    ''' </summary>
    Public Sub SelectAll()
        For Each d As Drawable In Drawables
            d.IsSelected = True
        Next
    End Sub

    Public Sub SelectNone()
        For Each d As Drawable In Drawables
            d.IsSelected = False
        Next
    End Sub

    Public Sub Draw(ByVal dc As DrawingContext, ByVal OverrideXScale As Single, ByVal OverrideYScale As Single)
        For Each d As Drawable In Drawables
            d.EditMode = EditMode
            ' Report data is pushed only outside edit mode, so in edit mode each item keeps
            ' whatever ReportData it already had.
            If Not EditMode Then
                d.ReportData = ReportData
            End If
            ' List order is paint order, so items later in the list cover earlier ones.
            d.Draw(dc, 1.0F)
        Next
    End Sub

    Public Sub SendToBack(ByVal Target As Drawable)
        If Target IsNot Nothing Then
            ' Moving each item to index 0 in turn reverses the group: sending [A, B] leaves B
            ' first and A second.
            Drawables.Remove(Target)
            Drawables.Insert(0, Target)
        End If
    End Sub

    Public Sub SendToBack(ByVal TargetList As DrawableCollection)
        If TargetList IsNot Nothing Then
            For Each d As Drawable In TargetList
                SendToBack(d)
            Next
        End If
    End Sub

    Public Sub SendBackwards(ByVal Target As Drawable)
        If Target IsNot Nothing Then
            Dim idx As Int32 = Drawables.IndexOf(Target)
            If idx > -1 Then
                Drawables.Remove(Target)
                ' Each item steps down one place and stops at 0; an item that is not in the list
                ' is ignored.
                Drawables.Insert(Math.Max(idx - 1, 0), Target)
            End If
        End If
    End Sub

    Public Sub SendBackwards(ByVal TargetList As DrawableCollection)
        If TargetList IsNot Nothing Then
            For Each d As Drawable In TargetList
                SendBackwards(d)
            Next
        End If
    End Sub

    Public Sub BringToFront(ByVal Target As Drawable)
        If Target IsNot Nothing Then
            Drawables.Remove(Target)
            ' Appends in list order, so the last item in a group ends up frontmost.
            Drawables.Insert(Drawables.Count, Target)
        End If
    End Sub

    Public Sub BringToFront(ByVal TargetList As DrawableCollection)
        If TargetList IsNot Nothing Then
            For Each d As Drawable In TargetList
                BringToFront(d)
            Next
        End If
    End Sub

    Public Sub BringForward(ByVal Target As Drawable)
        If Target IsNot Nothing Then
            Dim idx As Int32 = Drawables.IndexOf(Target)
            If idx > -1 Then
                Drawables.Remove(Target)
                ' Count has already dropped by one after the Remove, so the last item gives Min(n,
                ' n - 1) and stays last.
                Drawables.Insert(Math.Min(idx + 1, Drawables.Count), Target)
            End If
        End If
    End Sub

    Public Sub BringForward(ByVal TargetList As DrawableCollection)
        If TargetList IsNot Nothing Then
            For Each d As Drawable In TargetList
                BringForward(d)
            Next
        End If
    End Sub

    Public Sub Delete(ByVal Target As Drawable)
        If Target IsNot Nothing Then
            Drawables.Remove(Target)
        End If
    End Sub

    Public Sub Delete(ByVal TargetList As DrawableCollection)
        If TargetList IsNot Nothing Then
            For Each d As Drawable In TargetList
                Delete(d)
            Next
        End If
    End Sub


    Public Sub Align(ByVal TargetList As DrawableCollection, ByVal Direction As AlignmentDirection)
        ' Needs at least two targets because every case here measures them against each other or
        ' moves them together.
        If TargetList Is Nothing OrElse TargetList.Count < 2 Then Exit Sub
        Select Case Direction
            Case AlignmentDirection.Top
                'find top-most target and use its top as the reference
                Dim refTop As Int32 = Int32.MaxValue
                For Each d As Drawable In TargetList
                    refTop = Math.Min(refTop, d.Y1)
                Next
                For Each d As Drawable In TargetList
                    ' The height has to be taken from the old Y1 before Y1 changes, or the height
                    ' would be lost. Example: spans 10 to 30 and 40 to 50 give refTop 10, and the
                    ' second span becomes 10 to 20.
                    d.Y2 = refTop + (d.Y2 - d.Y1)
                    d.Y1 = refTop
                Next
            Case AlignmentDirection.ToTop
                'move all drawables to the top of the picture
                Dim newTop As Int32 = 0
                For Each d As Drawable In TargetList
                    d.Y2 = newTop + (d.Y2 - d.Y1)
                    d.Y1 = newTop
                Next
            Case AlignmentDirection.Bottom
                'find bottom-most target and use its bottom as the reference
                Dim refBottom As Int32 = Int32.MinValue
                For Each d As Drawable In TargetList
                    refBottom = Math.Max(refBottom, d.Y2)
                Next
                For Each d As Drawable In TargetList
                    ' The mirror of Top: Y1 is set first, using the old Y2, and then every bottom
                    ' edge takes the largest Y2.
                    d.Y1 = refBottom - (d.Y2 - d.Y1)
                    d.Y2 = refBottom
                Next
            Case AlignmentDirection.ToBottom
                'move all drawables to the bottom
                Dim newBottom As Int32 = CInt(DrawingSize.Height * 96)
                For Each d As Drawable In TargetList
                    d.Y1 = newBottom - (d.Y2 - d.Y1)
                    d.Y2 = newBottom
                Next
            Case AlignmentDirection.Left
                'find left-most target and use its left as the reference
                Dim refLeft As Int32 = Int32.MaxValue
                For Each d As Drawable In TargetList
                    refLeft = Math.Min(refLeft, d.X1)
                Next
                For Each d As Drawable In TargetList
                    d.X2 = refLeft + (d.X2 - d.X1)
                    d.X1 = refLeft
                Next
            Case AlignmentDirection.ToLeft
                'move all drawables to the left
                Dim newLeft As Int32 = 0
                For Each d As Drawable In TargetList
                    d.X2 = newLeft + (d.X2 - d.X1)
                    d.X1 = newLeft
                Next
            Case AlignmentDirection.Right
                'find right-most target and use its right as the reference
                Dim refRight As Int32 = Int32.MinValue
                For Each d As Drawable In TargetList
                    refRight = Math.Max(refRight, d.X2)
                Next
                For Each d As Drawable In TargetList
                    d.X1 = refRight - (d.X2 - d.X1)
                    d.X2 = refRight
                Next
            Case AlignmentDirection.ToRight
                'move all drawables to the right
                Dim newRight As Int32 = CInt(DrawingSize.Width * 96)
                For Each d As Drawable In TargetList
                    d.X1 = newRight - (d.X2 - d.X1)
                    d.X2 = newRight
                Next
            ' Lines up the horizontal centres of the targets on their average X, despite the V in
            ' the name.
            Case AlignmentDirection.VCenter
                'find the center of the selected drawables
                Dim avgX As Int32 = 0
                For Each d As Drawable In TargetList
                    ' Each sum is rounded back to Int32, and VB rounds halves to even, so a span
                    ' of 0 to 5 adds 2.5, which rounds to 2.
                    avgX += d.X1 + ((d.X2 - d.X1) / 2)
                Next
                ' Example: spans 0 to 10 and 20 to 40 have centres 5 and 30; the sum 35 over 2 is
                ' 17.5, which rounds to 18. The spans then become 13 to 23 and 8 to 28.
                avgX = avgX / TargetList.Count
                'align all drawables to the center
                Dim newX As Int32
                For Each d As Drawable In TargetList
                    newX = avgX - ((d.X2 - d.X1) / 2)
                    d.X2 = newX + (d.X2 - d.X1)
                    d.X1 = newX
                Next
            ' Lines up the vertical centres on their average Y, with the same rounding as the X
            ' case above.
            Case AlignmentDirection.HCenter
                'find the center of the selected drawables
                Dim avgY As Int32 = 0
                For Each d As Drawable In TargetList
                    avgY += d.Y1 + ((d.Y2 - d.Y1) / 2)
                Next
                avgY = avgY / TargetList.Count
                'align all drawables to the center
                Dim newY As Int32
                For Each d As Drawable In TargetList
                    newY = avgY - ((d.Y2 - d.Y1) / 2)
                    d.Y2 = newY + (d.Y2 - d.Y1)
                    d.Y1 = newY
                Next
        End Select
    End Sub

    Public Sub AlignToEdge(ByVal TargetList As DrawableCollection, ByVal Direction As AlignmentDirection, ByVal ReferenceEdge As Int32)
        ' A single target is enough here, since the reference comes from the caller; directions
        ' without a case leave the targets as they are.
        If TargetList Is Nothing OrElse TargetList.Count = 0 Then Exit Sub
        Select Case Direction
            Case AlignmentDirection.ToTop
                'move all drawables to the top of the picture
                Dim newTop As Int32 = ReferenceEdge
                For Each d As Drawable In TargetList
                    d.Y2 = newTop + (d.Y2 - d.Y1)
                    d.Y1 = newTop
                Next
            Case AlignmentDirection.ToBottom
                'move all drawables to the bottom
                Dim newBottom As Int32 = ReferenceEdge
                For Each d As Drawable In TargetList
                    d.Y1 = newBottom - (d.Y2 - d.Y1)
                    d.Y2 = newBottom
                Next
            Case AlignmentDirection.ToLeft
                'move all drawables to the left
                Dim newLeft As Int32 = ReferenceEdge
                For Each d As Drawable In TargetList
                    d.X2 = newLeft + (d.X2 - d.X1)
                    d.X1 = newLeft
                Next
            Case AlignmentDirection.ToRight
                'move all drawables to the right
                Dim newRight As Int32 = ReferenceEdge
                For Each d As Drawable In TargetList
                    d.X1 = newRight - (d.X2 - d.X1)
                    d.X2 = newRight
                Next
            Case AlignmentDirection.ToVCenter
                'move all drawables so their centers align with the reference
                Dim newX As Int32
                For Each d As Drawable In TargetList
                    ' Centres each target on the vertical line at ReferenceEdge; a span of width
                    ' 10 with reference 50 becomes 45 to 55.
                    newX = ReferenceEdge - ((d.X2 - d.X1) / 2)
                    d.X2 = newX + (d.X2 - d.X1)
                    d.X1 = newX
                Next
            Case AlignmentDirection.ToHCenter
                'align all drawables to the center
                Dim newY As Int32
                For Each d As Drawable In TargetList
                    ' Centres each target on the horizontal line at ReferenceEdge; odd heights
                    ' round the half height to even, the same way Align does.
                    newY = ReferenceEdge - ((d.Y2 - d.Y1) / 2)
                    d.Y2 = newY + (d.Y2 - d.Y1)
                    d.Y1 = newY
                Next
        End Select
    End Sub

End Class
