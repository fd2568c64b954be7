Imports System.Windows.Media
Imports System.Drawing.Printing
Imports System.Windows.Media.Imaging
Imports Gdi = System.Drawing
Imports WinForms = System.Windows.Forms

''' <summary>
''' The label canvas: shows a DrawablePicture at 1 / PageScale (the label editor's zoom is the
''' inverse of PageScale: it divides PageScale to zoom in), with optional rulers, margins and
''' gridlines, and edits it with the current tool (the pointer selects and drags; the other tools
''' draw a new line, rectangle, ellipse, image, text or barcode). Every change is kept for Undo and
''' Redo. Drawables draw into a WPF DrawingContext, so the picture is rendered to a bitmap and the
''' bitmap is painted here.
''' </summary>
Public Class ReportEditor
    Inherits WinForms.UserControl

    Public Enum ToolModeOptions
        Pointer
        Line
        Rectangle
        Ellipse
        Image
        Text
        BarCode
    End Enum

    ''' <summary>
    ''' Only clipboard data stored under this format name is pasted back. Data from other programs
    ''' is ignored.
    ''' </summary>
    Private Const ClipboardFormat As String = "ZALVOLOR.Drawables"
    Private Const RulerWidth As Integer = 20
    ''' <summary>
    ''' Drawing units per inch: drawing coordinates are 1/96 inch, so a 4-inch page is 384 units
    ''' wide.
    ''' </summary>
    Private Const Dpi As Single = 96

    ''' <summary>
    ''' The picture being edited. Every view, mouse and history step reads or replaces this one
    ''' object.
    ''' </summary>
    Private _drawing As New DrawablePicture(Colors.White, True)
    Private _toolMode As ToolModeOptions = ToolModeOptions.Pointer
    ''' <summary>
    ''' Drawing units per screen pixel. At 2 the page shows at half size; at 0.5 it shows at double
    ''' size.
    ''' </summary>
    Private _pageScale As Single = 1
    Private _showRulers, _showMargins, _showGridlines As Boolean
    ''' <summary>
    ''' Serialized snapshots of the picture, oldest first. _historyIndex points at the snapshot
    ''' being shown and is -1 only before the first Changed.
    ''' </summary>
    Private ReadOnly _history As New List(Of String)
    Private _historyIndex As Integer = -1
    ''' <summary>
    ''' The rendered page at screen scale, painted by OnPaint. It is rebuilt by RefreshDrawing after
    ''' every change.
    ''' </summary>
    Private _canvas As Gdi.Bitmap
    ''' <summary>
    ''' The drawable being drawn by a non-pointer tool between mouse down and mouse up. It stays
    ''' Nothing with the pointer tool, which makes a drag move the selection instead.
    ''' </summary>
    Private _newDrawable As Drawable
    ''' <summary>
    ''' The last mouse point in drawing units. Each move adds only the distance since this point.
    ''' </summary>
    Private _dragFrom As Gdi.Point
    Private _dragging As Boolean

    Public WithEvents PrintDocument1 As New PrintDocument

    Public Property IsDialogOverCanvas As Boolean
    Public Property CurrentFont As Gdi.Font = New Gdi.Font("Arial", 10)

    Public Event HistoryChanged(ByVal AllowUndo As Boolean, ByVal AllowRedo As Boolean)
    Public Event BeforeChangedToolMode(ByVal OldToolMode As ToolModeOptions, ByVal NewToolMode As ToolModeOptions)
    Public Event AfterChangedToolMode(ByVal OldToolMode As ToolModeOptions, ByVal NewToolMode As ToolModeOptions)
    Public Event SelectionChanged(ByVal SelectedDrawable As DrawableCollection)
    Public Event AfterClipboardPaste()
    Public Event DrawingChanged()
    Public Event PageSizeChanged(ByVal WidthInches As Single, ByVal HeightInches As Single, ByVal WidthPixels As Integer, ByVal HeightPixels As Integer, IsLandscape As Boolean)
    Public Event PageScaleChanged(ByVal NewPageScale As Single, ByVal OldPageScale As Single)
    Public Event RulersChanged(ByVal ShowingRulers As Boolean)
    Public Event NewStatus(ByVal Message As String)
    Public Event OnPopulate(ByVal sender As ReportBase)

    Public Sub New()
        DoubleBuffered = True
        BackColor = Gdi.Color.Gray
        AutoScroll = True
        ' Starts the history with the initial blank picture as state 0, so the first edit can be
        ' undone back to it.
        LoadDrawing(_drawing)
    End Sub

#Region "Drawing and history"

    Public Property Drawing As DrawablePicture
        Get
            Return _drawing
        End Get
        Set(value As DrawablePicture)
            _drawing = value
            ' Any picture assigned here, including ones restored by Undo or Redo, is put into edit
            ' mode before it is rendered.
            _drawing.EditMode = True
            RefreshDrawing()
        End Set
    End Property

    ''' <summary>Shows the picture as a new document: the history starts again from it.</summary>
    Public Sub LoadDrawing(ByVal picture As DrawablePicture)
        Drawing = picture
        ' Clearing before Changed makes the loaded picture the only state, so Undo cannot reach
        ' the previous document.
        _history.Clear()
        _historyIndex = -1
        ' Records without raising DrawingChanged, because loading a picture is not an edit.
        Changed(False)
    End Sub

    ''' <summary>Records the picture as the newest state of the history.</summary>
    Private Sub Changed(Optional ByVal raiseChanged As Boolean = True)
        ' Discards the redo states beyond the current one. For example, with 5 states at index 2
        ' after two undos, RemoveRange(3, 2) drops states 3 and 4 before the new state is added.
        If _historyIndex < _history.Count - 1 Then _history.RemoveRange(_historyIndex + 1, _history.Count - _historyIndex - 1)
        _history.Add(_drawing.Serialize)
        _historyIndex = _history.Count - 1
        ' Redo is always reported as unavailable here, because the states ahead were just
        ' discarded. Undo is allowed once two or more states exist.
        RaiseEvent HistoryChanged(_historyIndex > 0, False)
        RefreshDrawing()
        If raiseChanged Then RaiseEvent DrawingChanged()
    End Sub

    Private Sub GoToHistory(ByVal index As Integer)
        If index < 0 OrElse index >= _history.Count Then Return
        _historyIndex = index
        ' Restores through the Drawing setter, so the state is shown but not added to the history
        ' again. Out-of-range indexes return above, which makes Undo at the first state and Redo
        ' at the last do nothing.
        Drawing = DrawablePicture.Deserialize(_history(index))
        RaiseEvent HistoryChanged(_historyIndex > 0, _historyIndex < _history.Count - 1)
        RaiseEvent SelectionChanged(SelectedDrawable)
        RaiseEvent DrawingChanged()
    End Sub

    Public Sub Undo()
        GoToHistory(_historyIndex - 1)
    End Sub

    Public Sub Redo()
        GoToHistory(_historyIndex + 1)
    End Sub

    Public ReadOnly Property SelectedDrawable As DrawableCollection
        Get
            Return _drawing.SelectedDrawable
        End Get
    End Property

    ''' <summary>Text fields that read a line of a file become fixed text, keeping their text. True if any changed.</summary>
    Public Function FromFileContentToFixed() As Boolean
        Dim any As Boolean = False
        For Each d As Drawable In _drawing.Drawables
            Dim t As DrawableText = TryCast(d, DrawableText)
            ' Relies on the enum order: every content type from TextFromFile1 through
            ' TextFromFile6 inclusive counts as read from a file.
            If t IsNot Nothing AndAlso t.ContentType >= DrawableText.TextContentType.TextFromFile1 AndAlso t.ContentType <= DrawableText.TextContentType.TextFromFile6 Then
                t.ContentType = DrawableText.TextContentType.Fixed
                any = True
            End If
        Next
        ' All conversions together make one history entry. Nothing is recorded when no text field
        ' changed.
        If any Then Changed()
        Return any
    End Function

#End Region

#Region "Selection and clipboard"

    Public Sub SelectAll()
        SelectedDrawable.Clear()
        For Each d As Drawable In _drawing.Drawables
            SelectedDrawable.Add(d)
        Next
        ' Called after each change to SelectedDrawable in this class, before rendering, so the
        ' picture's own selection state matches the collection.
        _drawing.SyncSelected()
        RaiseEvent SelectionChanged(SelectedDrawable)
        RefreshDrawing()
    End Sub

    Public Sub SelectedDelete()
        If SelectedDrawable.Count = 0 Then Return
        ' An empty selection returns early above, so a delete with nothing selected adds no
        ' history entry.
        _drawing.Delete(SelectedDrawable)
        RaiseEvent SelectionChanged(SelectedDrawable)
        Changed()
    End Sub

    Public Sub SelectedClipboardCopy()
        If SelectedDrawable.Count = 0 Then Return
        Dim copy As New DrawablePicture
        For Each d As Drawable In SelectedDrawable
            copy.Add(d.Clone)
        Next
        ' The copies are stored as the picture's serialized text, which SelectedClipboardPaste
        ' turns back into drawables with Deserialize.
        WinForms.Clipboard.SetData(ClipboardFormat, copy.Serialize)
    End Sub

    Public Sub SelectedClipboardCut()
        SelectedClipboardCopy()
        ' Copy runs first, while the selection still exists. The delete then records the single
        ' history entry for the cut.
        SelectedDelete()
    End Sub

    ''' <summary>Adds the copied drawables a little below and right of where they were, selected.</summary>
    Public Sub SelectedClipboardPaste()
        If Not WinForms.Clipboard.ContainsData(ClipboardFormat) Then Return
        ' The pasted drawables are new objects from the clipboard text, so pasting twice adds two
        ' independent sets.
        Dim pasted As DrawablePicture = DrawablePicture.Deserialize(CStr(WinForms.Clipboard.GetData(ClipboardFormat)))
        SelectedDrawable.Clear()
        For Each d As Drawable In pasted.Drawables
            ' Both corners shift by 10 drawing units (10/96 inch), so a paste does not cover the
            ' originals exactly.
            d.X1 += 10 : d.X2 += 10 : d.Y1 += 10 : d.Y2 += 10
            _drawing.Add(d)
            SelectedDrawable.Add(d)
        Next
        _drawing.SyncSelected()
        ' The history entry is recorded before the selection event, so handlers see the pasted
        ' state as current.
        Changed()
        RaiseEvent SelectionChanged(SelectedDrawable)
        RaiseEvent AfterClipboardPaste()
    End Sub

#End Region

#Region "View"

    Public Property ToolMode As ToolModeOptions
        Get
            Return _toolMode
        End Get
        Set(value As ToolModeOptions)
            Dim old As ToolModeOptions = _toolMode
            ' Raised before the field changes, so handlers can still read the old mode from
            ' ToolMode.
            RaiseEvent BeforeChangedToolMode(old, value)
            _toolMode = value
            ' The cross cursor marks every drawing tool; only the pointer tool uses the default
            ' cursor.
            Cursor = If(value = ToolModeOptions.Pointer, WinForms.Cursors.Default, WinForms.Cursors.Cross)
            RaiseEvent AfterChangedToolMode(old, value)
        End Set
    End Property

    Public ReadOnly Property PageScale As Single
        Get
            Return _pageScale
        End Get
    End Property

    Public Sub ScaleCustom(ByVal Amount As Single)
        ' Zero or negative scales are ignored. This keeps 1 / _pageScale in RefreshDrawing finite
        ' and positive.
        If Amount <= 0 Then Return
        Dim old As Single = _pageScale
        _pageScale = Amount
        RefreshDrawing()
        RaiseEvent PageScaleChanged(_pageScale, old)
    End Sub

    Public Property ShowRulers As Boolean
        Get
            Return _showRulers
        End Get
        Set(value As Boolean)
            _showRulers = value
            Invalidate()
            RaiseEvent RulersChanged(value)
        End Set
    End Property

    Public Property ShowMargins As Boolean
        Get
            Return _showMargins
        End Get
        Set(value As Boolean)
            _showMargins = value
            Invalidate()
        End Set
    End Property

    Public Property ShowGridlines As Boolean
        Get
            Return _showGridlines
        End Get
        Set(value As Boolean)
            _showGridlines = value
            Invalidate()
        End Set
    End Property

    Public Sub ApplyPageSettingsCustom(ByVal width As Single, ByVal height As Single, ByVal left As Single, ByVal right As Single,
                                       ByVal top As Single, ByVal bottom As Single, ByVal landscape As Boolean)
        ' The page becomes a custom paper size using the given inches, margins and orientation.
        _drawing.PageSettings_Kind = PaperKind.Custom
        _drawing.PageSettings_Width = width
        _drawing.PageSettings_Height = height
        _drawing.PageSettings_MarginLeft = left
        _drawing.PageSettings_MarginRight = right
        _drawing.PageSettings_MarginTop = top
        _drawing.PageSettings_MarginBottom = bottom
        _drawing.PageSettings_Landscape = landscape
        Changed()
        ' The pixel sizes are at 96 per inch. For example, a 4 by 6 inch page reports 384 by 576.
        RaiseEvent PageSizeChanged(width, height, CInt(width * Dpi), CInt(height * Dpi), landscape)
    End Sub

    ''' <summary>Renders the picture at the given scale (drawing units are 1/96 inch) into a GDI bitmap.</summary>
    Private Function Render(ByVal scale As Single, ByVal printing As Boolean) As Gdi.Bitmap
        ' Width in pixels is inches × 96 × scale, kept at 1 or more so the bitmap below always has
        ' a positive size. For example, 4 inches at scale 0.5 gives 192.
        Dim w As Integer = Math.Max(1, CInt(_drawing.PageSettings_Width * Dpi * scale))
        Dim h As Integer = Math.Max(1, CInt(_drawing.PageSettings_Height * Dpi * scale))
        ' PrintMode is on only while the picture draws and is cleared before returning, so screen
        ' renders never keep it.
        _drawing.PrintMode = printing
        Dim visual As New DrawingVisual
        Using dc As DrawingContext = visual.RenderOpen()
            ' The background fills the full bitmap in pixels before the scale is pushed, so it is
            ' not scaled twice.
            dc.DrawRectangle(New SolidColorBrush(_drawing.BackColor), Nothing, New Rect(0, 0, w, h))
            ' The transform maps drawing units to pixels; the scale is also passed to Draw itself.
            dc.PushTransform(New ScaleTransform(scale, scale))
            _drawing.Draw(dc, scale, scale)
            dc.Pop()
        End Using
        _drawing.PrintMode = False
        Dim bmp As New RenderTargetBitmap(w, h, Dpi, Dpi, PixelFormats.Pbgra32)
        bmp.Render(visual)
        ' A PNG round trip turns the WPF bitmap into a GDI bitmap that WinForms can paint. The
        ' stream stays open because a GDI+ bitmap needs its stream for its lifetime.
        Dim encoder As New PngBitmapEncoder
        encoder.Frames.Add(BitmapFrame.Create(bmp))
        Dim ms As New IO.MemoryStream
        encoder.Save(ms)
        Return New Gdi.Bitmap(ms)
    End Function

    Public Sub RefreshDrawing()
        ' The old canvas is disposed before it is replaced, so repeated refreshes do not hold
        ' earlier bitmaps.
        If _canvas IsNot Nothing Then _canvas.Dispose()
        ' Renders at the inverse of PageScale. PageScale 2 draws a 4 inch wide page 192 pixels
        ' wide.
        _canvas = Render(1 / _pageScale, False)
        ' The scroll area adds a ruler band on each side of the page, so the whole page can scroll
        ' into view beside the rulers.
        AutoScrollMinSize = New Gdi.Size(_canvas.Width + RulerWidth * 2, _canvas.Height + RulerWidth * 2)
        Invalidate()
    End Sub

    ''' <summary>The label editor's name for RefreshDrawing.</summary>
    Public Sub RefreshCanvas()
        RefreshDrawing()
    End Sub

    Private ReadOnly Property Origin As Gdi.Point
        Get
            ' AutoScrollPosition is zero or negative, so scrolling moves the origin up and left.
            ' For example, scrolled down 100 pixels gives Y = −100 + 20 = −80. The 20 pixels keep
            ' room for the rulers above and left of the page.
            Return New Gdi.Point(AutoScrollPosition.X + RulerWidth, AutoScrollPosition.Y + RulerWidth)
        End Get
    End Property

    Protected Overrides Sub OnPaint(e As WinForms.PaintEventArgs)
        MyBase.OnPaint(e)
        If _canvas Is Nothing Then Return
        Dim g As Gdi.Graphics = e.Graphics
        Dim o As Gdi.Point = Origin
        g.DrawImage(_canvas, o)
        ' Screen pixels per inch at the current scale: 96 at PageScale 1, 48 at PageScale 2.
        Dim inch As Single = Dpi / _pageScale
        If _showGridlines Then
            Using pen As New Gdi.Pen(Gdi.Color.LightGray)
                ' Gridlines fall every quarter inch, which is 24 pixels at PageScale 1.
                For x As Single = 0 To _canvas.Width Step inch / 4
                    g.DrawLine(pen, o.X + x, o.Y, o.X + x, o.Y + _canvas.Height)
                Next
                For y As Single = 0 To _canvas.Height Step inch / 4
                    g.DrawLine(pen, o.X, o.Y + y, o.X + _canvas.Width, o.Y + y)
                Next
            End Using
        End If
        If _showMargins Then
            Using pen As New Gdi.Pen(Gdi.Color.Blue) With {.DashStyle = Gdi.Drawing2D.DashStyle.Dash}
                ' Margins are in inches and are turned into pixels with the same inch, so the
                ' dashed box lines up with the rendered page.
                g.DrawRectangle(pen, o.X + _drawing.PageSettings_MarginLeft * inch, o.Y + _drawing.PageSettings_MarginTop * inch,
                                _canvas.Width - (_drawing.PageSettings_MarginLeft + _drawing.PageSettings_MarginRight) * inch,
                                _canvas.Height - (_drawing.PageSettings_MarginTop + _drawing.PageSettings_MarginBottom) * inch)
            End Using
        End If
        If _showRulers Then
            g.FillRectangle(Gdi.Brushes.White, o.X, o.Y - RulerWidth, _canvas.Width, RulerWidth)
            g.FillRectangle(Gdi.Brushes.White, o.X - RulerWidth, o.Y, RulerWidth, _canvas.Height)
            Dim i As Integer = 0
            For x As Single = 0 To _canvas.Width Step inch / 8
                ' Ticks fall every eighth inch. Every 8th tick (whole inch) is full ruler height,
                ' every 4th (half inch) is half height, and the rest are a quarter height.
                Dim tick As Integer = If(i Mod 8 = 0, RulerWidth, If(i Mod 4 = 0, RulerWidth \ 2, RulerWidth \ 4))
                g.DrawLine(Gdi.Pens.Black, o.X + x, o.Y, o.X + x, o.Y - tick)
                i += 1
            Next
            i = 0
            For y As Single = 0 To _canvas.Height Step inch / 8
                Dim tick As Integer = If(i Mod 8 = 0, RulerWidth, If(i Mod 4 = 0, RulerWidth \ 2, RulerWidth \ 4))
                g.DrawLine(Gdi.Pens.Black, o.X, o.Y + y, o.X - tick, o.Y + y)
                i += 1
            Next
        End If
    End Sub

#End Region

#Region "Mouse"

    ''' <summary>The mouse position in drawing units.</summary>
    Private Function ToDrawing(ByVal location As Gdi.Point) As Gdi.Point
        ' The inverse of the screen render. The offset from the page origin is multiplied by
        ' PageScale; at PageScale 2, 50 pixels right of the origin is 100 units, about 1.04
        ' inches.
        Return New Gdi.Point(CInt((location.X - Origin.X) * _pageScale), CInt((location.Y - Origin.Y) * _pageScale))
    End Function

    Protected Overrides Sub OnMouseDown(e As WinForms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Ignored presses never set _dragging, so the following move and up do nothing either.
        If IsDialogOverCanvas OrElse e.Button <> WinForms.MouseButtons.Left Then Return
        Dim p As Gdi.Point = ToDrawing(e.Location)
        _dragFrom = p
        _dragging = True
        Select Case _toolMode
            Case ToolModeOptions.Pointer
                ' Passes whether Ctrl is held. Returning here leaves _newDrawable as Nothing, so a
                ' drag that follows moves the selection.
                _drawing.SelectObjectAt(p.X, p.Y, (WinForms.Control.ModifierKeys And WinForms.Keys.Control) = WinForms.Keys.Control)
                _drawing.SyncSelected()
                RaiseEvent SelectionChanged(SelectedDrawable)
                RefreshDrawing()
                Return
            Case ToolModeOptions.Line
                _newDrawable = New DrawableLine(Colors.Black, 1, p.X, p.Y, p.X, p.Y)
            Case ToolModeOptions.Rectangle
                _newDrawable = New DrawableRectangle(Colors.Black, Colors.Transparent, 1, p.X, p.Y, p.X, p.Y)
            Case ToolModeOptions.Ellipse
                _newDrawable = New DrawableEllipse(Colors.Black, Colors.Transparent, 1, p.X, p.Y, p.X, p.Y)
            Case ToolModeOptions.Image
                _newDrawable = New DrawableImage(Nothing, Colors.Black, 0, p.X, p.Y, p.X, p.Y)
            Case ToolModeOptions.Text
                _newDrawable = New DrawableText(DrawableText.TextContentType.Fixed, "Text", Colors.Black, p.X, p.Y, p.X, p.Y) With {.Font = CurrentFont, .FontColor = Colors.Black}
            Case ToolModeOptions.BarCode
                _newDrawable = New DrawableBarcode(Colors.Black, 0, p.X, p.Y, p.X, p.Y)
        End Select
        ' The new drawable is added at zero size right away, so it shows and grows while the mouse
        ' moves.
        _drawing.Add(_newDrawable)
    End Sub

    Protected Overrides Sub OnMouseMove(e As WinForms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim p As Gdi.Point = ToDrawing(e.Location)
        ' The pointer position is reported in inches on every move, dragging or not.
        RaiseEvent NewStatus(String.Format("X: {0:0.00} in  Y: {1:0.00} in", p.X / Dpi, p.Y / Dpi))
        If Not _dragging Then Return
        If _newDrawable IsNot Nothing Then
            ' Grows the drawable being drawn toward the current point.
            _newDrawable.NewPoint(p.X, p.Y)
        ElseIf SelectedDrawable.Count > 0 Then
            For Each d As Drawable In SelectedDrawable
                ' Adds the distance since the last move to both corners of every selected
                ' drawable. From X 100 to 104 moves each by 4.
                d.X1 += p.X - _dragFrom.X : d.X2 += p.X - _dragFrom.X
                d.Y1 += p.Y - _dragFrom.Y : d.Y2 += p.Y - _dragFrom.Y
                ' The flag lets mouse up record one history entry for the whole drag, not one per
                ' move.
                d.WasDragged = True
            Next
            ' Moving the reference point makes the next move add only its own distance.
            _dragFrom = p
        Else
            Return
        End If
        RefreshDrawing()
    End Sub

    Protected Overrides Sub OnMouseUp(e As WinForms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If Not _dragging Then Return
        _dragging = False
        If _newDrawable IsNot Nothing Then
            Dim added As Drawable = _newDrawable
            _newDrawable = Nothing
            ' Corners are normalized before the image dialog and the empty check below.
            added.NormalizePoints()
            If TypeOf added Is DrawableImage Then
                Using dlg As New WinForms.OpenFileDialog With {.Filter = "Images|*.bmp;*.png;*.jpg;*.gif"}
                    If dlg.ShowDialog = WinForms.DialogResult.OK Then
                        CType(added, DrawableImage).Image = New BitmapImage(New Uri(dlg.FileName))
                    Else
                        ' Cancelling the file dialog removes the new image frame.
                        _drawing.Remove(added)
                    End If
                End Using
            End If
            ' A drawable that reports IsEmpty is removed and never reaches the history.
            If added.IsEmpty Then _drawing.Remove(added)
            ' Only a drawable still in the picture is recorded. Otherwise the repaint just clears
            ' its preview.
            If _drawing.Drawables.Contains(added) Then Changed() Else RefreshDrawing()
        Else
            Dim moved As Boolean = False
            For Each d As Drawable In SelectedDrawable
                ' Every selected drawable's flag is cleared, even after one was found moved, so
                ' the next drag starts clean.
                moved = moved OrElse d.WasDragged
                d.WasDragged = False
            Next
            If moved Then Changed()
        End If
    End Sub

#End Region

#Region "Printing"

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintDocument1.DefaultPageSettings.Landscape = _drawing.PageSettings_Landscape
        ' PaperSize takes hundredths of an inch, so a 4 by 6 inch page becomes 400 by 600.
        PrintDocument1.DefaultPageSettings.PaperSize = New PaperSize(_drawing.PageSettings_CustomName,
            CInt(_drawing.PageSettings_Width * 100), CInt(_drawing.PageSettings_Height * 100))
        ' Lets the host fill the report's data before any page is drawn.
        RaiseEvent OnPopulate(New ReportBase(_drawing))
    End Sub

    ''' <summary>One page: the picture without edit marks, at the printer's resolution.</summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Renders at printer resolution, never below screen resolution. For example, a 600 dpi
        ' printer gives 600 / 96 = 6.25.
        Dim scale As Single = Math.Max(1, e.Graphics.DpiX / Dpi)
        ' Edit mode is off only while the page renders, so edit marks are not printed; it is
        ' turned back on below.
        _drawing.EditMode = False
        Using page As Gdi.Bitmap = Render(scale, True)
            ' On a printer the Display unit is 1/100 inch, matching the hundredths used for the
            ' paper size above.
            e.Graphics.PageUnit = Gdi.GraphicsUnit.Display
            e.Graphics.DrawImage(page, New Gdi.RectangleF(0, 0, _drawing.PageSettings_Width * 100, _drawing.PageSettings_Height * 100))
        End Using
        _drawing.EditMode = True
        ' Every print job is a single page.
        e.HasMorePages = False
    End Sub

    Public Sub PrintPreview()
        ' The flag stays set for the whole time the preview dialog is open, during which the
        ' preview runs BeginPrint and PrintPage.
        _drawing.IsFromPrintPreview = True
        Using dlg As New WinForms.PrintPreviewDialog With {.Document = PrintDocument1}
            dlg.ShowDialog()
        End Using
        _drawing.IsFromPrintPreview = False
    End Sub

    Public Sub PrintDocument(Optional ByVal ShowDialog As Boolean = True)
        If ShowDialog Then
            Using dlg As New WinForms.PrintDialog With {.Document = PrintDocument1}
                ' Cancelling the dialog returns without printing; when ShowDialog is False,
                ' printing starts directly.
                If dlg.ShowDialog <> WinForms.DialogResult.OK Then Return
            End Using
        End If
        PrintDocument1.Print()
    End Sub

#End Region

End Class

''' <summary>The report being printed, handed to OnPopulate so the host can fill its data first.</summary>
Public Class ReportBase
    Public Sub New(ByVal drawing As DrawablePicture)
        Me.Drawing = drawing
    End Sub

    Public ReadOnly Property Drawing As DrawablePicture
End Class
