' Draws an interactive graph of points, lines and measuring lines inside a user control, with a
' toolbar, point hover tooltips, a point context menu, stepped and rectangle zoom, printing,
' clipboard copy and JPEG export. Property setters, child-object change events and mouse handlers
' call RefreshGraph, which only invalidates the canvas; the canvas Paint handler then calls
' Redraw, which renders the whole graph through DrawGraph into an offscreen bitmap and copies it
' to the screen. DrawGraph keeps the target Graphics and the layout rectangles in shared fields,
' and each text step trims workRect before the axes are laid out, so the steps must keep their
' order. Points live in two Hashtables, key to Point and Point to key, that must change together,
' and selection, enable, weight and delete actions report point keys to the host through events.
' Zooming rewrites the axis ranges inside a base range captured while the scale is 1.
Option Explicit On
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class GraphControl
    Inherits System.Windows.Forms.UserControl

#Region "Control properties"
    ''' <summary>
    ''' Gap in pixels that DrawGraph leaves on each side of the target rectangle before any text or
    ''' axis is placed; the four margin fields start from this value.
    ''' </summary>
    Private Const DEFAULT_BODY_MARGIN As Integer = 10
    Private Const DEFAULT_TEXT_MARGIN As Integer = 2
    ''' <summary>
    ''' Half the side of the square hit box, in canvas pixels, used for hover tooltips and click
    ''' selection: a point counts as hit when its projected centre lies within 8 pixels of the mouse
    ''' both across and down, which gives a 16 by 16 pixel box.
    ''' </summary>
    Private Const POINT_SELECTION_HIT_TOLERANCE As Integer = 8
    ''' <summary>
    ''' Tooltip offset from the mouse, in pixels; DoPointHover may still move the tooltip left when
    ''' it would overflow the canvas.
    ''' </summary>
    Private Const POINT_TOOLTIP_OFFSET_X As Integer = 10
    Private Const POINT_TOOLTIP_OFFSET_Y As Integer = 2
    ''' <summary>
    ''' Alpha, out of 255, given to disabled points and lines when DimDisabledObjects is on, so 64
    ''' keeps about a quarter of the colour's opacity.
    ''' </summary>
    Private Const DEFAULT_DIM_ALPHA_LEVEL As Integer = 64
    ''' <summary>
    ''' Milliseconds the mouse must rest with no button down before DoPointHover looks for points
    ''' under it; every such mouse move restarts this interval.
    ''' </summary>
    Private Const HOVER_TIMER_DELAY As Integer = 1000
    ''' <summary>
    ''' Ordered zoom steps used by the toolbar and click zoom: GetNextZoomInScale returns the first
    ''' entry above the current scale and GetNextZoomOutScale the last entry below it, so the list
    ''' must stay sorted ascending and start at 1.0, which UpdateScale treats as the unzoomed state.
    ''' </summary>
    Private ScaleLimits() As Double = {1.0, 1.5, 2.0, 2.5, 3.0, 4.0, 5.0}


    Public Event ObjectChanged(sender As GraphControl)
    Public Event BeforeDrawPoint(point As Point)
    Public Event BeforeDrawLine(line As Line)
    Public Event OnToolbarButtonClicked(sender As Object, e As System.Windows.Forms.ToolBarButtonClickEventArgs)
    Public Event OnAfterScaleChanged()
    ''' <summary>
    ''' Raised with the keys of the points selected after a change. FindSelectedPoints and
    ''' SelectAllPoints pass every selected key, SelectSinglePoint passes only the changed point's
    ''' key, and DeselectAllPoints passes Nothing, so handlers must accept a Nothing array.
    ''' </summary>
    Public Event OnPointsSelectedChanged(selectedPointKeys() As Object)
    ''' <summary>
    ''' Raised by DeleteSelectedPoints with the keys of selected points whose AllowDelete is set;
    ''' the control removes nothing itself, so removal is left entirely to the handler.
    ''' </summary>
    Public Event OnPointRequestDelete(deletePointKeys() As Object)
    ''' <summary>
    ''' Raised once per point whose weight was changed from the context menu, after the Point's
    ''' Weight has already been set.
    ''' </summary>
    Public Event OnPointWeightChange(pointKey As Object, weight As ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions)
    ''' <summary>
    ''' Raised once per point actually toggled by the Enable or Disable menu item, after the Point's
    ''' Enabled flag has already been changed.
    ''' </summary>
    Public Event OnPointEnabledChanged(pointKey As Object, enabled As Boolean)
    ''' <summary>
    ''' Raised on every left-button release that is not a completed lasso drag, with canvas pixel
    ''' coordinates, before any mode-specific handling and even when the release is outside the plot
    ''' area.
    ''' </summary>
    Public Event OnCanvasMousePosition(x As Integer, y As Integer)
    ''' <summary>
    ''' Raised when the mouse is released in Measure mode and the line in progress gets its final
    ''' end point; the line is already in the MeasureLines collection by then.
    ''' </summary>
    Public Event OnMeasureLineCreated(line As MeasureLine)

    ''' <summary>
    ''' Placement of a text block inside a rectangle, used by DrawString; the Top, Bottom, Left and
    ''' Right prefixes also decide which edge of workRect is trimmed when the caller asks for the
    ''' working area to shrink.
    ''' </summary>
    Public Enum DrawTextOrientation
        TopCenter
        TopLeft
        TopRight
        BottomCenter
        BottomLeft
        BottomRight
        LeftCenter
        LeftBottom
        LeftTop
        RightCenter
        RightBottom
        RightTop
    End Enum

    ''' <summary>
    ''' What a left-button press, drag and release on the canvas do; the PointerMode setter keeps
    ''' the toolbar pushed states and the canvas cursor in step with this value.
    ''' </summary>
    Public Enum PointerModeOptions
        Pointer
        ZoomIn
        ZoomOut
        Measure
        Drag
    End Enum


    ''' <summary>
    ''' Double-buffered panel that receives all painting and mouse input; it is created in
    ''' InitCanvas and must exist before InitHoverTimer adds the tooltip to it.
    ''' </summary>
    Private WithEvents m_Canvas As BufferedPanel

    ''' <summary>
    ''' The axes and the grid are WithEvents so that their ObjectChanged events trigger a redraw;
    ''' the axis ranges, 0 to 100 by default, are also what the zoom logic rewrites.
    ''' </summary>
    Private WithEvents m_XAxis As New Axis("", 0.0!, 100.0!)
    Private WithEvents m_YAxis As New Axis("", 0.0!, 100.0!)
    Private WithEvents m_Grid As New Grid
    ''' <summary>
    ''' Protected, so derived classes can reach it; clicks on buttons this class does not know are
    ''' passed on through OnToolbarButtonClicked.
    ''' </summary>
    Protected WithEvents m_ToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbtnPrintSetup As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSep0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnToggleGrid As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnPointer As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnDragTool As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnZoom100 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnMeasureTool As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnCopyClipboard As System.Windows.Forms.ToolBarButton
    Friend WithEvents m_ContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuContextEnable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextDisable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextWeight As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextWeightHigh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextWeightNormal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextWeightLow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextSep0 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextDelete As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' One-shot hover timer: DoPointHover stops it on each tick, and mouse movement with no button
    ''' down restarts it.
    ''' </summary>
    Private m_PointHoverTimer As System.Windows.Forms.Timer
    Private m_PointHoverToolTip As GraphToolTip

    ''' <summary>
    ''' When False, RefreshGraph does nothing and Canvas_Paint skips drawing; GlobalBackColors
    ''' clears it briefly so several property changes cause only one refresh.
    ''' </summary>
    Private m_AllowAutoRedraw As Boolean = True
    Private m_Title As String = "Untitled"       'Graph Title
    Private m_Subtitle As String            'Graph subtitle
    ''' <summary>
    ''' Point key to Point map; AddGraphPoint keeps it in step with m_PointKeys, and only the values
    ''' are enumerated for drawing and hit tests.
    ''' </summary>
    Private m_Points As New Hashtable       'Collection of points on the graph
    ''' <summary>
    ''' Selection and menu code look up the caller's key here from the Point object, so a Point
    ''' missing from this table yields a Nothing key, because Hashtable returns Nothing for an
    ''' absent key.
    ''' </summary>
    Private m_PointKeys As New Hashtable    'Inverse key collection of points on the graph
    ''' <summary>
    ''' Callers add lines straight into this table through the Lines property; only the values are
    ''' drawn, in the table's enumeration order.
    ''' </summary>
    Private m_Lines As New Hashtable        'Collection of lines on the graph
    Private m_BottomMargin As Integer = DEFAULT_BODY_MARGIN     'Margin at bottom of the graph
    Private m_TopMargin As Integer = DEFAULT_BODY_MARGIN        'Margin at top of the graph
    Private m_LeftMargin As Integer = DEFAULT_BODY_MARGIN       'Margin on left of the graph
    Private m_RightMargin As Integer = DEFAULT_BODY_MARGIN      'Margin on right of the graph
    ''' <summary>
    ''' Current zoom factor, with 1.0 meaning the unzoomed base range; CaptureBaseRect records the
    ''' base range only while this equals 1, and DrawPoint and DrawLines thicken their output
    ''' whenever it is above 1.
    ''' </summary>
    Private m_GraphScale As Double = 1.0
    ''' <summary>
    ''' Axis ranges at scale 1, in graph units rather than pixels, stored as X = x origin, Y = y
    ''' origin and Width and Height = the spans; zooming never moves an axis outside this box. Axes
    ''' of 0 to 100 on both sides give (0, 0, 100, 100).
    ''' </summary>
    Private m_BaseGraphRect As New Rectangle
    ''' <summary>
    ''' Factor applied to point size, point outline width and line width whenever the scale is above
    ''' 1; at scale 1 it has no effect.
    ''' </summary>
    Private m_PointLineZoomMultiplier As Integer = 2
    Private m_DimDisabledObjects As Boolean = True
    Private m_DimAlphaLevel As Integer = DEFAULT_DIM_ALPHA_LEVEL
    ''' <summary>
    ''' Legend entries, drawn by DisplayLegends from last to first at LegendOrientation, each
    ''' trimming the working area so the entries stack without overlapping.
    ''' </summary>
    Private m_Legends As New ArrayList
    Private m_LegendVisible As Boolean = True
    Private m_LegendOrientation As DrawTextOrientation = DrawTextOrientation.BottomRight
    Private m_ZoomLevelVisible As Boolean = True
    Private m_ZoomLevelOrientation As DrawTextOrientation = DrawTextOrientation.BottomLeft

    ''' <summary>
    ''' When False, DrawGraph fills the whole area gray and draws nothing else.
    ''' </summary>
    Private m_Enabled As Boolean = True     'Determines graph enabled state
    Private m_BackgroundColor As Color = Color.White    'Color of graph background
    Private m_TitleColor As Color = Color.Black         'Default color of titles
    Private m_TitleFont As Font = New Font("Tahoma", 12.0!, FontStyle.Bold, GraphicsUnit.Point)
    Private m_SubtitleColor As Color = Color.Black
    Private m_SubtitleFont As Font = New Font("Tahoma", 10.0!, FontStyle.Regular, GraphicsUnit.Point)

    Private m_MeasureLineCollection As New MeasureLineCollection    'Collection of measure lines
    Private m_MeasureLineInProgress As MeasureLine 'Reference to a MeasureLine that hasn't been completed yet
    Private m_MeasureLineColor As Color = Color.Black
    Private m_MeasureLineWidth As Integer = 1
    Private m_MeasureLineTextColor As Color = Color.Black
    Private m_MeasureLineTextFont As Font = New Font("Tahoma", 8.0!, FontStyle.Regular, GraphicsUnit.Point)
    Private m_MeasureLineTextBackColor As Color = SystemColors.Info 'Background color of measure line text

    Private m_PrintedNotesFont As Font = New Font("Tahoma", 10.0!, FontStyle.Regular, GraphicsUnit.Point)
    Private m_PrintedNotesColor As Color = Color.Black

    ''' <summary>
    ''' Starting mode; the toolbar buttons all start unpushed, which matches Pointer.
    ''' </summary>
    Private m_PointerMode As PointerModeOptions = PointerModeOptions.Pointer
    Private m_PointSelectionColor As Color = Color.Gold

#End Region '==============================================================================================//

#Region "Control initialization"
    ''' <summary>
    ''' InitializeComponent runs before InitControl, which reads ImageList1 and the print dialogs
    ''' and document when it builds the toolbar and wires printing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        InitControl()
    End Sub

    ''' <summary>
    ''' Any size change re-lays out the whole graph, since every position is derived from the canvas
    ''' size on each draw.
    ''' </summary>
    Private Sub GraphControl_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        RefreshGraph()
    End Sub

    ''' <summary>
    ''' Skips all run-time setup in design mode. The order matters: the canvas must exist before the
    ''' hover tooltip is added to it, and the toolbar and canvas are added to Controls only after
    ''' both are built.
    ''' </summary>
    Private Sub InitControl()
        If Me.DesignMode Then
            Exit Sub
        End If

        Me.InitCanvas()
        Me.InitToolbar()
        Me.InitHoverTimer()
        Me.InitContextMenu()
        Me.InitPrinting()
        Me.InitKeys()
        Me.AddMainControls()
    End Sub

    ''' <summary>
    ''' All painting and mouse input of the canvas go through these handlers; Fill docking lets the
    ''' panel take whatever space the toolbar leaves.
    ''' </summary>
    Private Sub InitCanvas()
        Me.m_Canvas = New BufferedPanel
        AddHandler m_Canvas.Paint, AddressOf Canvas_Paint
        AddHandler m_Canvas.MouseDown, AddressOf Canvas_MouseDown
        AddHandler m_Canvas.MouseMove, AddressOf Canvas_MouseMove
        AddHandler m_Canvas.MouseUp, AddressOf Canvas_MouseUp
        AddHandler m_Canvas.MouseLeave, AddressOf Canvas_MouseLeave
        Me.m_Canvas.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Builds the toolbar at run time; ToolBar1_ButtonClick tells buttons apart by object identity,
    ''' ImageIndex values refer to positions in ImageList1, and the AddRange order is the on-screen
    ''' order.
    ''' </summary>
    Private Sub InitToolbar()
        Me.m_ToolBar = New System.Windows.Forms.ToolBar
        tbtnPrintSetup = New System.Windows.Forms.ToolBarButton
        tbtnPrintPreview = New System.Windows.Forms.ToolBarButton
        tbtnPrint = New System.Windows.Forms.ToolBarButton
        tbtnSep0 = New System.Windows.Forms.ToolBarButton
        tbtnSave = New System.Windows.Forms.ToolBarButton
        tbtnCopyClipboard = New System.Windows.Forms.ToolBarButton
        tbtnSep1 = New System.Windows.Forms.ToolBarButton
        tbtnToggleGrid = New System.Windows.Forms.ToolBarButton
        tbtnSep2 = New System.Windows.Forms.ToolBarButton
        tbtnPointer = New System.Windows.Forms.ToolBarButton
        tbtnZoomIn = New System.Windows.Forms.ToolBarButton
        tbtnZoomOut = New System.Windows.Forms.ToolBarButton
        tbtnZoom100 = New System.Windows.Forms.ToolBarButton
        tbtnMeasureTool = New System.Windows.Forms.ToolBarButton
        tbtnDragTool = New System.Windows.Forms.ToolBarButton
        tbtnSep3 = New System.Windows.Forms.ToolBarButton

        AddHandler m_ToolBar.ButtonClick, AddressOf ToolBar1_ButtonClick
        Me.m_ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbtnPrintSetup, Me.tbtnPrintPreview, Me.tbtnPrint, Me.tbtnSep0, _
                                                                                Me.tbtnSave, Me.tbtnCopyClipboard, Me.tbtnSep1, Me.tbtnToggleGrid, Me.tbtnSep2, _
                                                                                Me.tbtnPointer, Me.tbtnMeasureTool, Me.tbtnZoomIn, Me.tbtnZoomOut, Me.tbtnZoom100, Me.tbtnSep3})
        Me.m_ToolBar.DropDownArrows = True
        Me.m_ToolBar.ImageList = Me.ImageList1
        Me.m_ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.m_ToolBar.Name = "m_ToolBar"
        Me.m_ToolBar.ShowToolTips = True
        Me.m_ToolBar.Size = New System.Drawing.Size(488, 28)
        Me.m_ToolBar.TabIndex = 2
        '
        'tbtnPrintSetup
        '
        Me.tbtnPrintSetup.ImageIndex = 0
        Me.tbtnPrintSetup.ToolTipText = "Printer Setup"
        '
        'tbtnPrintPreview
        '
        Me.tbtnPrintPreview.ImageIndex = 1
        Me.tbtnPrintPreview.ToolTipText = "Print Preview"
        '
        'tbtnPrint
        '
        Me.tbtnPrint.ImageIndex = 2
        Me.tbtnPrint.ToolTipText = "Print Graph"
        '
        'tbtnSep0
        '
        Me.tbtnSep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnSave
        '
        Me.tbtnSave.ImageIndex = 3
        Me.tbtnSave.ToolTipText = "Save Graph To File"
        '
        'tbtnCopyClipboard
        '
        Me.tbtnCopyClipboard.ImageIndex = 9
        Me.tbtnCopyClipboard.ToolTipText = "Copy Graph to Clipboard"
        '
        'tbtnSep1
        '
        Me.tbtnSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbtnToggleGrid
        '
        Me.tbtnToggleGrid.ImageIndex = 7
        Me.tbtnToggleGrid.ToolTipText = "Toggle Gridlines"
        '
        'tbtnSep2
        '
        Me.tbtnSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator

        'Pointer
        Me.tbtnPointer.ImageIndex = 11
        Me.tbtnPointer.ToolTipText = "Pointer"

        'Measure Tool
        Me.tbtnMeasureTool.ImageIndex = 12
        Me.tbtnMeasureTool.ToolTipText = "Measuring Tool"
        ' The Measure button is a drop-down whose menu items are told apart by index in
        ' HandleMeasureLineMenu, so "Clear All Lines" must stay the first item.
        Me.tbtnMeasureTool.Style = ToolBarButtonStyle.DropDownButton
        With Me.tbtnMeasureTool
            .DropDownMenu = New ContextMenu
            .DropDownMenu.MenuItems.Add("Clear All Lines", AddressOf HandleMeasureLineMenu)
        End With

        'Drag tool
        Me.tbtnDragTool.ImageIndex = 13
        Me.tbtnDragTool.ToolTipText = "Graph Pan Tool"

        'Zoom In Tool
        Me.tbtnZoomIn.ImageIndex = 4
        Me.tbtnZoomIn.ToolTipText = "Zoom In"

        'Zoom Out Tool
        Me.tbtnZoomOut.Enabled = False
        ' Zoom Out and Zoom to 100% start disabled because the graph starts at scale 1;
        ' SetZoomControlState enables them once the scale rises above 1.
        Me.tbtnZoomOut.ImageIndex = 5
        Me.tbtnZoomOut.ToolTipText = "Zoom Out"

        'Zoom to 100%
        Me.tbtnZoom100.Enabled = False
        Me.tbtnZoom100.ImageIndex = 10
        Me.tbtnZoom100.ToolTipText = "Zoom Normal Size"

        Me.tbtnSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    End Sub 'InitToolbar

    ''' <summary>
    ''' The timer starts stopped and canvas mouse moves start it. The tooltip is a child of the
    ''' canvas, so its Location is in canvas client coordinates, the same space in which
    ''' DoPointHover computes the mouse position.
    ''' </summary>
    Private Sub InitHoverTimer()
        Me.m_PointHoverTimer = New System.Windows.Forms.Timer
        Me.m_PointHoverTimer.Interval = HOVER_TIMER_DELAY
        Me.m_PointHoverTimer.Stop()
        AddHandler m_PointHoverTimer.Tick, AddressOf DoPointHover

        Me.m_PointHoverToolTip = New GraphToolTip
        Me.m_Canvas.Controls.Add(Me.m_PointHoverToolTip)
        Me.m_PointHoverToolTip.Visible = False
    End Sub

    ''' <summary>
    ''' Point context menu. The Index values fix the order of the items, a MenuItem whose text is
    ''' "-" shows as a separator line, and the Weight item holds the three weight choices.
    ''' </summary>
    Private Sub InitContextMenu()
        Me.m_ContextMenu = New System.Windows.Forms.ContextMenu
        Me.mnuContextEnable = New System.Windows.Forms.MenuItem
        Me.mnuContextDisable = New System.Windows.Forms.MenuItem
        Me.mnuContextWeight = New System.Windows.Forms.MenuItem
        Me.mnuContextWeightHigh = New System.Windows.Forms.MenuItem
        Me.mnuContextWeightNormal = New System.Windows.Forms.MenuItem
        Me.mnuContextWeightLow = New System.Windows.Forms.MenuItem
        Me.mnuContextSep0 = New System.Windows.Forms.MenuItem
        Me.mnuContextDelete = New System.Windows.Forms.MenuItem
        Me.m_ContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContextEnable, Me.mnuContextDisable, Me.mnuContextWeight, Me.mnuContextSep0, Me.mnuContextDelete})
        '
        'mnuContextEnable
        '
        Me.mnuContextEnable.Index = 0
        Me.mnuContextEnable.Text = "Enable"
        '
        'mnuContextDisable
        '
        Me.mnuContextDisable.Index = 1
        Me.mnuContextDisable.Text = "Disable"
        '
        'mnuContextWeight
        '
        Me.mnuContextWeight.Index = 2
        Me.mnuContextWeight.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContextWeightHigh, Me.mnuContextWeightNormal, Me.mnuContextWeightLow})
        Me.mnuContextWeight.Text = "Weight"
        '
        'mnuContextWeightHigh
        '
        Me.mnuContextWeightHigh.Index = 0
        Me.mnuContextWeightHigh.Text = "High"
        '
        'mnuContextWeightNormal
        '
        Me.mnuContextWeightNormal.Index = 1
        Me.mnuContextWeightNormal.Text = "Normal"
        '
        'mnuContextWeightLow
        '
        Me.mnuContextWeightLow.Index = 2
        Me.mnuContextWeightLow.Text = "Low"
        '
        'mnuContextSep0
        '
        Me.mnuContextSep0.Index = 3
        Me.mnuContextSep0.Text = "-"
        '
        'mnuContextDelete
        '
        Me.mnuContextDelete.Index = 4
        Me.mnuContextDelete.Text = "Delete..."

        AddHandler mnuContextEnable.Click, AddressOf mnuContextEnable_Click
        AddHandler mnuContextDisable.Click, AddressOf mnuContextDisable_Click
        AddHandler mnuContextWeightLow.Click, AddressOf mnuContextWeightLow_Click
        AddHandler mnuContextWeightNormal.Click, AddressOf mnuContextWeightNormal_Click
        AddHandler mnuContextWeightHigh.Click, AddressOf mnuContextWeightHigh_Click
        AddHandler mnuContextDelete.Click, AddressOf mnuContextDelete_Click
    End Sub

    ''' <summary>
    ''' Ctrl+A selects all selectable points and Delete asks the host to delete the selected ones;
    ''' the handler is attached to the control's own KeyDown, so it only runs while the control
    ''' itself has keyboard focus.
    ''' </summary>
    Private Sub InitKeys()
        AddHandler KeyDown, AddressOf KeyDownEventHandler
    End Sub

    ''' <summary>
    ''' BringToFront gives the canvas the front-most z-order, and WinForms docks controls from the
    ''' back of the z-order forward, so the Fill-docked canvas is laid out last and takes only the
    ''' space the toolbar leaves.
    ''' </summary>
    Private Sub AddMainControls()
        Me.Controls.Add(Me.m_ToolBar)
        Me.Controls.Add(Me.m_Canvas)
        Me.m_Canvas.BringToFront()
    End Sub

#End Region


#Region "Graph points and lines collection methods"

#Region "Point and line control methods"
    ''' <summary>
    ''' Registers a point under a caller key and keeps both tables and the change subscription in
    ''' step. Replacing an existing key first unsubscribes the old Point and drops its reverse
    ''' entry, so the old object no longer triggers redraws. In the new-key branch Hashtable.Add
    ''' throws if the same Point object is already registered, so one Point object belongs to one
    ''' key. No redraw is requested here.
    ''' </summary>
    Protected Sub AddGraphPoint(ByVal key As Object, ByVal point As Point)
        If Points.ContainsKey(key) Then
            Dim oldPoint As Point = DirectCast(Points.Item(key), Point)
            RemoveHandler oldPoint.ObjectChanged, AddressOf Point_ObjectChanged
            PointKeys.Remove(oldPoint)
            AddHandler point.ObjectChanged, AddressOf Point_ObjectChanged
            Points.Item(key) = point
            PointKeys.Item(point) = key
        Else
            AddHandler point.ObjectChanged, AddressOf Point_ObjectChanged
            Points.Add(key, point)
            PointKeys.Add(point, key)
        End If
    End Sub

    ''' <summary>
    ''' Removes a point from both tables and requests a redraw; an unknown key does nothing.
    ''' </summary>
    Protected Sub RemoveGraphPoint(ByVal key As Object)
        If Points.ContainsKey(key) Then
            Dim p As Point = DirectCast(Points.Item(key), Point)
            PointKeys.Remove(p)
            Points.Remove(key)
            Me.RefreshGraph()   'Refresh image as a precaution
        End If
    End Sub

    ''' <summary>
    ''' Empties points, lines and measuring lines without redrawing; callers call RefreshGraph when
    ''' they want the canvas updated.
    ''' </summary>
    Public Sub ClearGraph()
        Me.ClearPoints()
        Me.ClearLines()
        Me.ClearMeasureLines()
    End Sub

    ''' <summary>
    ''' Both tables are cleared together so that no reverse key outlives its Point.
    ''' </summary>
    Protected Sub ClearPoints()
        Me.Points.Clear()
        Me.PointKeys.Clear()
    End Sub

    Protected Sub ClearLines()
        Me.Lines.Clear()
    End Sub

    Protected Sub ClearMeasureLines()
        Me.m_MeasureLineCollection.Clear()
    End Sub
#End Region

#End Region '==============================================================================================//

#Region "Event Handlers"
    ''' <summary>
    ''' Any change inside an axis or the grid, including the range changes made by zooming, ends in
    ''' a redraw request.
    ''' </summary>
    Private Sub XAxis_ObjectChanged(sender As Axis) Handles m_XAxis.ObjectChanged
        RefreshGraph()
    End Sub

    Private Sub YAxis_ObjectChanged(sender As Axis) Handles m_YAxis.ObjectChanged
        RefreshGraph()
    End Sub

    Private Sub Grid_ObjectChanged(sender As Grid) Handles m_Grid.ObjectChanged
        RefreshGraph()
    End Sub

    ''' <summary>
    ''' Subscribed per point by AddGraphPoint, so editing a registered Point's properties redraws
    ''' the graph.
    ''' </summary>
    Private Sub Point_ObjectChanged(sender As Point)
        RefreshGraph()
    End Sub

    ''' <summary>
    ''' Paint entry point for the canvas. Exceptions from drawing are discarded, so a drawing error
    ''' ends only the current frame; this also covers a zero-width or zero-height canvas, for which
    ''' the Bitmap constructor in Redraw throws.
    ''' </summary>
    Private Sub Canvas_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If Not DesignMode AndAlso m_AllowAutoRedraw Then
            Try
                Redraw(e.Graphics)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region '==============================================================================================//


#Region "Graph drawing methods"

    ' draws everything to a defined bitmap, window is main window, graph size is the main window's workingRectangle but maybe smaller
    Public Sub DrawGraph(ByVal g As Graphics, ByVal mainRect As Rectangle, Optional ByVal showLinesLegend As Boolean = False,
                         Optional ByVal showDateTime As Boolean = False, Optional printingNotes As String = "")

        'Main control draw area minus margins
        Me.InitDesignMode()
        ' Renders the full graph onto any Graphics: the screen buffer, a print page or an export
        ' bitmap. It keeps g, mainRect, drawRect, workRect and graphRect in fields so the drawing
        ' helpers share them, which means every call, printing and export included, replaces the
        ' geometry that the mouse handlers later use for hit tests. Text blocks are drawn first
        ' and each one trims workRect, so the axes and plot get whatever space remains.
        Me.g = g
        Me.mainRect = mainRect

        ' Margins are applied inside mainRect: with mainRect (0, 0, 500, 400) and all margins 10,
        ' drawRect is (10, 10, 480, 380).
        Me.drawRect = New Rectangle(Me.m_LeftMargin + mainRect.Left, Me.m_TopMargin + mainRect.Top, mainRect.Width - Me.m_LeftMargin - Me.m_RightMargin, mainRect.Height - Me.m_TopMargin - Me.m_BottomMargin)
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        'If control is disabled, draw a gray rectangle and return
        If Me.m_Enabled Then
            ' A disabled graph is only a gray area and returns before graphRect is updated, so hit
            ' tests keep the plot geometry of the previous draw.
            g.Clear(Me.m_BackgroundColor)
        Else
            g.Clear(Color.Gray)
            Exit Sub
        End If

        ' main work area
        Me.SetWorkingRect()

        ' draw text and legends if requested
        If showDateTime Then Me.DrawDateTime()
        ' The optional date trims the top of workRect before the title is placed, so the title
        ' sits under it; the zoom label trims nothing and stays at the original bottom-left, while
        ' each legend trims the bottom, so the x axis label drawn later lands above the legends.
        Me.DisplayZoomLevel()
        If showLinesLegend Then Me.DisplayLegends()

        ' Draw text labels (title, subtitle, unit labels, etc)
        Me.DrawTextLabels()

        ' draw printing notes
        Me.DrawPrintingNotes(printingNotes)

        'Draw control components
        Me.DrawAxisAndGrid()
        ' Lines, points and measuring lines read the graphRect that DrawAxisAndGrid has just set,
        ' so they must follow it; points are drawn over lines and measuring lines over both.
        Me.DrawLines()
        Me.DrawPoints()
        Me.DrawMeasureLines()

        ' The lasso outline is drawn last so it sits on top of everything; Rectangle.Empty marks
        ' that no drag is in progress.
        If Not Me.m_LassoRect.Equals(Rectangle.Empty) Then
            Me.DrawLasso()
        End If

        ' The cursor is set again on every draw, so it always matches PointerMode.
        Me.SetGraphCursor()
    End Sub 'DrawGraph

    ' set the cursor to fit the pointer tool mode
    Private Sub SetGraphCursor()
        ' Picks the canvas cursor for the current mode; the zoom cursors are loaded from embedded
        ' icon resources each time this runs, and Drag shows the four-way arrow.
        Dim cur As Cursor

        Select Case Me.m_PointerMode
            Case PointerModeOptions.Pointer
                Me.m_Canvas.Cursor = Cursors.Default

            Case PointerModeOptions.ZoomIn
                cur = Utility.GetEmbeddedCursor("zoom_in.ico")
                Me.m_Canvas.Cursor = cur

            Case PointerModeOptions.ZoomOut
                cur = Utility.GetEmbeddedCursor("zoom_out.ico")
                Me.m_Canvas.Cursor = cur

            Case PointerModeOptions.Measure
                Me.m_Canvas.Cursor = Cursors.Cross

            Case PointerModeOptions.Drag
                Me.m_Canvas.Cursor = Cursors.SizeAll
        End Select
    End Sub 'SetGraphCursor


    ''' <summary>
    ''' Designer preview: replaces points and lines with sample data placed at fixed fractions of
    ''' the axis maxima, so the designer shows every point style and a line that rises and then
    ''' falls.
    ''' </summary>
    Private Sub InitDesignMode()
        If Me.DesignMode Then
            Dim ptColor As New Color
            Dim r As Integer = Me.BackgroundColor.R
            Dim g As Integer = Me.BackgroundColor.G
            Dim b As Integer = Me.BackgroundColor.B
            Dim rgb As Double = CDbl(r + g + b) / 3

            ' Chooses a contrasting colour from the average of the three channels: white (255,
            ' 255, 255) averages 255 and gets black, while navy (0, 0, 128) averages about 43 and
            ' gets white.
            If rgb < 128 Then
                ptColor = Color.White
            Else
                ptColor = Color.Black
            End If

            Dim xlimit As Double = Me.XAxis.Maximum
            Dim ylimit As Double = Me.YAxis.Maximum

            Me.Points.Clear()
            Me.Points.Add(1, New Point(CSng(0.1 * xlimit), CSng(0.1 * ylimit), ptColor, Point.StyleOptions.Dot))
            Me.Points.Add(2, New Point(CSng(0.2 * xlimit), CSng(0.4 * ylimit), ptColor, Point.StyleOptions.FilledCircle))
            Me.Points.Add(3, New Point(CSng(0.3 * xlimit), CSng(0.6 * ylimit), ptColor, Point.StyleOptions.HollowCircle))
            Me.Points.Add(4, New Point(CSng(0.8 * xlimit), CSng(0.6 * ylimit), ptColor, Point.StyleOptions.HollowSquare))
            Me.Points.Add(5, New Point(CSng(0.82 * xlimit), CSng(0.75 * ylimit), ptColor, Point.StyleOptions.FilledSquare))
            Me.Points.Add(6, New Point(CSng(0.7 * xlimit), CSng(0.2 * ylimit), ptColor, Point.StyleOptions.HollowTriangleUp))
            Me.Points.Add(7, New Point(CSng(0.6 * xlimit), CSng(0.42 * ylimit), ptColor, Point.StyleOptions.FilledTriangleUp))
            Me.Points.Add(8, New Point(CSng(0.9 * xlimit), CSng(0.5 * ylimit), ptColor, Point.StyleOptions.HollowDiamond))
            Me.Points.Add(9, New Point(CSng(0.45 * xlimit), CSng(0.9 * ylimit), ptColor, Point.StyleOptions.FilledDiamond))

            Me.Lines.Clear()
            ' pts(10) declares indices 0 through 10, eleven vertices running from (0, 0) to
            ' (xlimit, 0.1 * ylimit).
            Dim pts(10) As Coordinate
            pts(0) = New Coordinate(0.0!, 0.0!)
            pts(1) = New Coordinate(CSng(0.1 * xlimit), CSng(0.2 * ylimit))
            pts(2) = New Coordinate(CSng(0.2 * xlimit), CSng(0.5 * ylimit))
            pts(3) = New Coordinate(CSng(0.3 * xlimit), CSng(0.9 * ylimit))
            pts(4) = New Coordinate(CSng(0.4 * xlimit), CSng(1.0 * ylimit))
            pts(5) = New Coordinate(CSng(0.5 * xlimit), CSng(0.9 * ylimit))
            pts(6) = New Coordinate(CSng(0.6 * xlimit), CSng(0.5 * ylimit))
            pts(7) = New Coordinate(CSng(0.7 * xlimit), CSng(0.4 * ylimit))
            pts(8) = New Coordinate(CSng(0.8 * xlimit), CSng(0.3 * ylimit))
            pts(9) = New Coordinate(CSng(0.9 * xlimit), CSng(0.2 * ylimit))
            pts(10) = New Coordinate(CSng(1.0 * xlimit), CSng(0.1 * ylimit))
            Me.Lines.Add(1, New Line(pts, Me.GlobalForeColors))
        End If
    End Sub 'InitDesignMode

    ''' <summary>
    ''' Starts workRect as a copy of drawRect; DrawString then trims it as each text block is
    ''' placed.
    ''' </summary>
    Private Sub SetWorkingRect()
        Me.workRect = New Rectangle(Me.drawRect.X, Me.drawRect.Y, Me.drawRect.Width, Me.drawRect.Height)
    End Sub 'SetWorkingRect

    Private Sub DrawDateTime()
        ' Uses the current date and time in the long formats of the current culture, placed at the
        ' top-left and trimming the top of workRect.
        Dim dateText As String = Now.ToLongDateString() & " " & Now.ToLongTimeString()
        DrawString(dateText, Me.m_SubtitleFont, Me.m_SubtitleColor, Me.workRect, DrawTextOrientation.TopLeft, Point.StyleOptions.None, True)
    End Sub 'DrawDateTime

    Private Sub DisplayZoomLevel()
        If Me.ZoomLevelVisible Then
            ' The percentage is rounded to a whole number by CInt, so a scale of 2.5 shows "Scale:
            ' 250 %"; it is drawn in gray and does not trim workRect.
            Dim zoomText As String = "Scale: " & CStr(CInt(Me.GraphScale * 100)) & " %"
            DrawString(zoomText, Me.SubTitleFont, Color.Gray, Me.workRect, Me.ZoomLevelOrientation, Point.StyleOptions.None, False)
        End If
    End Sub 'DisplayZoomLevel

    Private Sub DisplayLegends()
        If Me.LegendVisible Then
            ' Reverse order plus the bottom trim stacks entries upward for a bottom orientation,
            ' so Legends(0) ends up topmost and the last entry sits on the bottom edge; each
            ' entry's symbol is drawn to the left of its text.
            For i As Integer = Me.Legends.Count - 1 To 0 Step -1
                Dim thisLegend As Legend = DirectCast(Me.Legends(i), Legend)
                DrawString(thisLegend.Label, thisLegend.LabelFont, thisLegend.LabelColor, Me.workRect, Me.LegendOrientation, thisLegend.Symbol, True)
            Next
        End If
    End Sub 'DisplayLegends

    ''' <summary>
    ''' Title and subtitle are both TopCenter with trimming, so the subtitle lands under the title;
    ''' the x label trims the bottom and the y label, drawn rotated, trims the left edge, which
    ''' pushes the axes inward.
    ''' </summary>
    Private Sub DrawTextLabels()
        If Me.m_Title <> "" Then
            DrawString(Me.m_Title, Me.m_TitleFont, Me.m_TitleColor, Me.workRect, DrawTextOrientation.TopCenter, Point.StyleOptions.None, True)
        End If

        If Me.m_Subtitle <> "" Then
            DrawString(Me.m_Subtitle, Me.m_SubtitleFont, Me.m_SubtitleColor, Me.workRect, DrawTextOrientation.TopCenter, Point.StyleOptions.None, True)
        End If

        If Not Me.XAxis Is Nothing AndAlso Me.XAxis.Label <> "" Then
            DrawString(Me.XAxisLabel, Me.XAxisLabelFont, Me.XAxisLabelColor, Me.workRect, DrawTextOrientation.BottomCenter, Point.StyleOptions.None, True)
        End If

        If Not Me.YAxis Is Nothing AndAlso Me.YAxis.Label <> "" Then
            DrawString(Me.YAxisLabel, Me.YAxisLabelFont, Me.YAxisLabelColor, Me.workRect, DrawTextOrientation.LeftCenter, Point.StyleOptions.None, True)
        End If
    End Sub 'DrawTextLabels

    ''' <summary>
    ''' Notes are centred under the title and subtitle and trim workRect like them; an empty string
    ''' draws nothing, and within this class only the print page handler passes notes.
    ''' </summary>
    Private Sub DrawPrintingNotes(ByVal notes As String)
        If notes <> "" Then
            DrawString(notes, Me.m_PrintedNotesFont, Me.m_PrintedNotesColor, Me.workRect, DrawTextOrientation.TopCenter, Point.StyleOptions.None, True)
        End If
    End Sub 'DrawPrintingNotes

    ''' <summary>
    ''' Lays out and draws both axes with their ticks, labels and subticks, then the grid, and
    ''' stores the plot area in graphRect. Axis ends are inset by estimated label sizes so the first
    ''' and last labels fit inside workRect, and tick pixel positions are recorded while the ticks
    ''' are drawn so the grid lines up with them exactly.
    ''' </summary>
    Private Sub DrawAxisAndGrid()
        Dim axisPen As Pen
        Dim unitBrush As SolidBrush
        Dim xUnitSize As New SizeF(0.0!, 0.0!)
        Dim yUnitSize As New SizeF(0.0!, 0.0!)

        'Measure the widest unit labels
        xUnitSize = g.MeasureString(Me.XAxis.Maximum.ToString(), Me.XAxis.UnitFont)
        ' Prefixing "0." to the y maximum gives a string always wider than the maximum label
        ' itself, used as the width reserved for y labels.
        yUnitSize = g.MeasureString("0." & CStr(Me.YAxis.Maximum), Me.YAxis.UnitFont)

        Dim xAxisStart As PointF
        Dim xAxisEnd As PointF
        Dim yAxisTop As PointF

        If Me.YAxis.Visible Then
            ' With the y axis visible, the axis line moves right by the reserved label width plus
            ' tick length plus internal margin, and down by half a label height so the top label
            ' is not cut off.
            yAxisTop = New PointF(Me.workRect.X + yUnitSize.Width + Me.YAxis.TickLength + Me.YAxis.AxisInternalMargin, CSng(Me.workRect.Y + 0.5 * yUnitSize.Height))
        Else
            yAxisTop = New PointF(Me.workRect.X + Me.YAxis.AxisInternalMargin, Me.workRect.Y)
        End If

        Dim yAxisBottom As PointF
        If Me.XAxis.Visible Then
            ' With the x axis visible the baseline rises by a label height plus tick length plus
            ' margin, and the right end is pulled in by half the widest label so the last label,
            ' centred on the axis end, stays inside workRect.
            yAxisBottom = New PointF(yAxisTop.X, Me.workRect.Y + Me.workRect.Height - xUnitSize.Height - Me.XAxis.TickLength - Me.XAxis.AxisInternalMargin)
            xAxisEnd = New PointF(Me.workRect.X + Me.workRect.Width - xUnitSize.Width / 2, yAxisBottom.Y)
        Else
            yAxisBottom = New PointF(yAxisTop.X, Me.workRect.Y + Me.workRect.Height - Me.XAxis.AxisInternalMargin)
            xAxisEnd = New PointF(Me.workRect.X + Me.workRect.Width, yAxisBottom.Y)
        End If
        xAxisStart = New PointF(yAxisBottom.X, yAxisBottom.Y)

        'Axis lines
        axisPen = New Pen(Me.YAxis.LineColor)
        g.DrawLine(axisPen, yAxisTop, yAxisBottom)
        axisPen.Dispose()
        axisPen = New Pen(Me.XAxis.LineColor)
        g.DrawLine(axisPen, xAxisStart, xAxisEnd)
        axisPen.Dispose()

        'X axis ticks and units
        Dim lastTick As Double = 0
        ' TickFreq is used as a whole count after CInt; a value of 0 skips the x ticks and also
        ' the grid and the graphRect update below.
        Dim xTickCount As Integer = CInt(Me.XAxis.TickFreq)
        Dim xTickRange As Double = Me.XAxis.TickRange
        Dim xOrigin As Double = Me.XAxis.Origin
        Dim lastLabelRight As Integer = 0
        ' VB sizes this array to TickFreq + 1 entries (indices 0..TickFreq). The grid loops below
        ' read only the entries the tick loop filled.
        Dim xTickPositions(xTickCount) As Single
        Dim xTicksStored As Integer = 0

        If xTickCount > 0 Then
            axisPen = New Pen(Me.XAxis.UnitColor)
            unitBrush = New SolidBrush(Me.XAxis.UnitColor)
            lastTick = 0
            Dim tickX As Single = xAxisStart.X
            Dim tickIndex As Integer = 0
            ' Pixels per tick interval: the axis length divided by the number of TickRange steps
            ' in the visible range. An axis 400 pixels long showing 0 to 100 with TickRange 10 has
            ' 10 intervals, so ticks fall every 40 pixels.
            Dim tickSpacing As Single = CSng((xAxisEnd.X - xAxisStart.X) / ((Me.XAxisMaximum - Me.XAxisOrigin) / xTickRange))
            Dim tickLabel As String = Me.XAxisOrigin.ToString()

            ' Positions are compared as integers so float drift cannot add or drop a tick at the
            ' end. The last tick is forced onto the axis end and labelled with the maximum even
            ' when the range is not a whole number of TickRange steps; tickX is then pushed one
            ' pixel past the end to leave the loop.
            Do While CInt(tickX) <= CInt(xAxisEnd.X)
                If tickIndex <= xTickCount Then
                    xTickPositions(tickIndex) = Math.Min(tickX, xAxisEnd.X)
                    xTicksStored = tickIndex + 1
                End If

                Dim labelSize As SizeF
                Dim labelPos As PointF

                If Me.XAxis.Visible Then
                    Try
                        g.DrawLine(axisPen, tickX, xAxisStart.Y, tickX, xAxisStart.Y + Me.XAxis.TickLength)
                    Catch ex As Exception
                    End Try
                End If

                labelSize = g.MeasureString(tickLabel, Me.XAxis.UnitFont)
                labelPos = New PointF(tickX - labelSize.Width / 2, xAxisStart.Y + Me.XAxis.TickLength + 1)
                ' A label is drawn only if it starts right of where the previous drawn label
                ' ended, so crowded labels are skipped instead of overlapping; a final label such
                ' as 95 after 90 may be dropped for this reason.
                If Me.XAxis.Visible AndAlso lastLabelRight < labelPos.X Then
                    g.DrawString(tickLabel, Me.XAxis.UnitFont, unitBrush, labelPos)
                    lastLabelRight = CInt(labelPos.X + labelSize.Width)
                End If

                'Subticks between the previous tick and this one
                If lastTick > 0 AndAlso Me.XAxis.SubtickFreq > 1 Then
                    ' Subticks fill the interval between the previous tick and this one at
                    ' TickRange divided by SubtickFreq spacing; they start at the second tick
                    ' because lastTick stays 0 until one tick has been drawn, and the loop stops
                    ' at the current tick, so a shorter final interval gets fewer subticks.
                    Dim subtickSpacing As Single = CSng(tickSpacing / Me.XAxis.SubtickFreq)
                    Dim subtickX As Single = CSng(lastTick + subtickSpacing)
                    Do While subtickX < tickX
                        If Me.XAxis.Visible Then
                            g.DrawLine(axisPen, subtickX, xAxisStart.Y, subtickX, xAxisStart.Y + Me.XAxis.SubtickLength)
                        End If
                        subtickX += subtickSpacing
                    Loop
                End If

                lastTick = tickX
                tickIndex += 1

                ' The next label is the previous label's text plus TickRange, formatted by size:
                ' two decimals under 1, one decimal under 10, none above. With TickRange 0.5 from
                ' an origin of 0 the labels read 0.50, 1.0, 1.5, and so on up to 9.5, then 10.
                If CInt(tickX) = CInt(xAxisEnd.X) Then
                    tickX += 1
                Else
                    tickX += tickSpacing
                    If CInt(tickX) <= CInt(xAxisEnd.X) Then
                        Dim labelValue As Double = CDbl(tickLabel)
                        labelValue += xTickRange
                        If labelValue < 1 Then
                            labelValue = Math.Round(labelValue * 100) / 100
                            tickLabel = FormatNumber(labelValue, 2)
                        ElseIf labelValue < 10 Then
                            labelValue = Math.Round(labelValue * 10) / 10
                            tickLabel = FormatNumber(labelValue, 1)
                        Else
                            labelValue = Math.Round(labelValue)
                            tickLabel = FormatNumber(labelValue, 0)
                        End If
                    Else
                        tickX = CInt(xAxisEnd.X)
                        tickLabel = Me.XAxisMaximum.ToString()
                    End If
                End If
            Loop

            axisPen.Dispose()
            unitBrush.Dispose()
        End If

        'Y axis ticks and units
        Dim yTickCount As Integer = CInt(Me.YAxis.TickFreq)
        Dim yTickRange As Double = Me.YAxis.TickRange
        Dim yOrigin As Double = Me.YAxis.Origin
        ' Starts at Integer.MaxValue so the first y label is always drawn; after that a label is
        ' drawn only if its bottom lies above the top of the last drawn one.
        Dim lastLabelTop As Single = Integer.MaxValue
        Dim yTickPositions(yTickCount) As Single
        Dim yTicksStored As Integer = 0

        If yTickCount > 0 Then
            axisPen = New Pen(Me.YAxis.UnitColor)
            unitBrush = New SolidBrush(Me.YAxis.UnitColor)
            lastTick = 0
            Dim tickY As Single = yAxisBottom.Y
            Dim tickIndex As Integer = 0
            ' Same spacing rule as the x axis, measured upward from the baseline: tickY starts at
            ' the bottom and decreases, and subticks run upward from the previous tick toward the
            ' current one.
            Dim tickSpacing As Single = CSng((yAxisBottom.Y - yAxisTop.Y) / ((Me.YAxisMaximum - Me.YAxisOrigin) / yTickRange))
            Dim tickLabel As String = Me.YAxisOrigin.ToString()

            ' Mirrors the x loop: the top tick is forced onto the axis top and labelled with the
            ' maximum, and tickY then moves one pixel above it to end the loop.
            Do While CInt(tickY) >= CInt(yAxisTop.Y)
                If tickIndex <= yTickCount Then
                    yTickPositions(tickIndex) = Math.Max(tickY, yAxisTop.Y)
                    yTicksStored = tickIndex + 1
                End If

                Dim labelSize As SizeF
                Dim labelPos As PointF

                If Me.YAxis.Visible Then
                    Try
                        g.DrawLine(axisPen, yAxisTop.X - Me.YAxis.TickLength, tickY, yAxisTop.X, tickY)
                    Catch ex As Exception
                    End Try
                End If

                labelSize = g.MeasureString(tickLabel, Me.YAxis.UnitFont)
                labelPos = New PointF(yAxisTop.X - Me.YAxis.TickLength - labelSize.Width - 1, tickY - labelSize.Height / 2)
                If Me.YAxis.Visible AndAlso lastLabelTop > labelPos.Y + labelSize.Height Then
                    g.DrawString(tickLabel, Me.YAxis.UnitFont, unitBrush, labelPos)
                    lastLabelTop = labelPos.Y
                End If

                'Subticks between the previous tick and this one
                If lastTick > 0 AndAlso Me.YAxis.SubtickFreq > 1 Then
                    Dim subtickSpacing As Single = CSng(tickSpacing / Me.YAxis.SubtickFreq)
                    Dim subtickY As Single = CSng(lastTick - subtickSpacing)
                    Do While subtickY > tickY
                        If Me.YAxis.Visible Then
                            g.DrawLine(axisPen, yAxisTop.X - Me.YAxis.SubtickLength, subtickY, yAxisTop.X, subtickY)
                        End If
                        subtickY -= subtickSpacing
                    Loop
                End If

                lastTick = tickY
                tickIndex += 1

                If CInt(tickY) = CInt(yAxisTop.Y) Then
                    tickY -= 1
                Else
                    tickY -= tickSpacing
                    If CInt(tickY) >= CInt(yAxisTop.Y) Then
                        Dim labelValue As Double = CDbl(tickLabel)
                        labelValue += yTickRange
                        If labelValue < 1 Then
                            labelValue = Math.Round(labelValue * 100) / 100
                            tickLabel = FormatNumber(labelValue, 2)
                        ElseIf labelValue < 10 Then
                            labelValue = Math.Round(labelValue * 10) / 10
                            tickLabel = FormatNumber(labelValue, 1)
                        Else
                            labelValue = Math.Round(labelValue)
                            tickLabel = FormatNumber(labelValue, 0)
                        End If
                    Else
                        tickY = CInt(yAxisTop.Y)
                        tickLabel = Me.YAxisMaximum.ToString()
                    End If
                End If
            Loop

            axisPen.Dispose()
            unitBrush.Dispose()
        End If

        'Grid
        If Not (xTickCount = 0 Or yTickCount = 0) Then
            If Me.Grid.Visible Then
                ' Line styles draw a full-length line through each recorded tick, but only for an
                ' axis that is visible; Dots and Crosshairs draw a mark at every pair of recorded
                ' x and y ticks whatever the axis visibility.
                Select Case Me.GridStyle
                    Case Grid.StyleOptions.SolidLines, Grid.StyleOptions.DashedLines, Grid.StyleOptions.DottedLines
                        axisPen = New Pen(Me.m_Grid.Color, 1)
                        Select Case Me.Grid.Style
                            Case Grid.StyleOptions.DashedLines
                                axisPen.DashPattern = Me.Grid.DashedLinePenStyle
                            Case Grid.StyleOptions.DottedLines
                                axisPen.DashPattern = Me.Grid.DottedLinePenStyle
                        End Select

                        If Me.XAxis.Visible Then
                            For i As Integer = 0 To xTicksStored - 1
                                Dim lineX As Single = xTickPositions(i)
                                Dim lineTop As Single = yAxisTop.Y
                                Dim lineBottom As Single = yAxisBottom.Y
                                Try
                                    g.DrawLine(axisPen, lineX, lineTop, lineX, lineBottom)
                                Catch ex As Exception
                                End Try
                            Next
                        End If

                        If Me.YAxis.Visible Then
                            For i As Integer = 0 To yTicksStored - 1
                                Dim lineLeft As Single = xAxisStart.X
                                Dim lineRight As Single = xAxisEnd.X
                                Dim lineY As Single = yTickPositions(i)
                                Try
                                    g.DrawLine(axisPen, lineLeft, lineY, lineRight, lineY)
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                        axisPen.Dispose()

                    ' Crosshairs reach 2 pixels either side of each intersection; Dots are 1-pixel
                    ' ellipses.
                    Case Grid.StyleOptions.Dots, Grid.StyleOptions.Crosshairs
                        axisPen = New Pen(Me.m_Grid.Color, 1)
                        For i As Integer = 0 To xTicksStored - 1
                            For j As Integer = 0 To yTicksStored - 1
                                Dim gridX As Single = xTickPositions(i)
                                Dim gridY As Single = yTickPositions(j)
                                Select Case Me.Grid.Style
                                    Case Grid.StyleOptions.Dots
                                        g.DrawEllipse(axisPen, gridX, gridY, 1, 1)
                                    Case Grid.StyleOptions.Crosshairs
                                        Dim crossSize As Single = 2
                                        g.DrawLine(axisPen, gridX - crossSize, gridY, gridX + crossSize, gridY)
                                        g.DrawLine(axisPen, gridX, gridY - crossSize, gridX, gridY + crossSize)
                                End Select
                            Next
                        Next
                        axisPen.Dispose()
                End Select
            End If

            ' graphRect is the plot area between the axes in pixels; every conversion between
            ' graph values and canvas pixels, in drawing and in mouse handling, reads it.
            Me.graphRect = New Rectangle(CInt(yAxisTop.X), CInt(yAxisTop.Y), CInt(xAxisEnd.X - xAxisStart.X), CInt(yAxisBottom.Y - yAxisTop.Y))
        End If
    End Sub 'DrawAxisAndGrid

    ''' <summary>
    ''' Draws every visible line, and disabled ones only when dimming is on, as straight segments
    ''' between consecutive coordinates mapped into graphRect.
    ''' </summary>
    Private Sub DrawLines()
        Dim xScale As Double = Me.graphRect.Width / (Me.XAxis.Maximum - Me.XAxis.Origin)
        Dim yScale As Double = Me.graphRect.Height / (Me.YAxis.Maximum - Me.YAxis.Origin)
        Dim xOrigin As Double = Me.XAxis.Origin
        Dim yOrigin As Double = Me.YAxis.Origin
        ' Clipping to graphRect lets segments run past the axis range without painting over axes
        ' or labels; the old clip is restored at the end so later helpers are not affected.
        Dim clipRegion As New Region(New RectangleF(Me.graphRect.X, Me.graphRect.Y, Me.graphRect.Width, Me.graphRect.Height))
        Dim oldClip As Region = g.Clip

        g.Clip = clipRegion

        For Each thisLine As Line In Me.Lines.Values
            If thisLine.Visible Then
                ' A disabled line is skipped when DimDisabledObjects is off and drawn with
                ' DimAlphaLevel alpha when it is on.
                If thisLine.Enabled OrElse Me.DimDisabledObjects Then
                    Dim lastPoint As PointF = PointF.Empty

                    'Build the line points from its function, if one is given
                    If Not thisLine.LineBuilderFunctionCallback Is Nothing Then
                        Select Case thisLine.LineBuilderFunctionType
                            ' Lines with a builder callback are re-sampled across the visible
                            ' range on every draw, replacing Points. With TickFreq 10 and
                            ' LineBuilderResolution 5, steps is 50 and the callback runs at 51
                            ' evenly spaced x values from origin to maximum; ContinuousY does the
                            ' same along y and asks the callback for x.
                            Case Line.LineBuilderTypeOptions.ContinuousX
                                Dim xRange As Double = Me.XAxis.Maximum - Me.XAxis.Origin
                                Dim steps As Integer = CInt(Me.XAxis.TickFreq * thisLine.LineBuilderResolution)
                                Dim stepSize As Double = xRange / steps
                                thisLine.Points = New Coordinate(steps) {}
                                For i As Integer = 0 To steps
                                    Dim px As Single = CSng(Me.XAxis.Origin + i * stepSize)
                                    Try
                                        Dim py As Single = thisLine.LineBuilderFunctionCallback.Invoke(px, thisLine.LineBuilderCallbackFunctionParam)
                                        ' A sample whose callback throws stays Nothing; the
                                        ' drawing loop skips Nothing entries and joins the
                                        ' neighbouring samples directly.
                                        thisLine.Points(i) = New Coordinate(px, py)
                                    Catch ex As Exception
                                    End Try
                                Next

                            Case Line.LineBuilderTypeOptions.ContinuousY
                                Dim yRange As Double = Me.YAxis.Maximum - Me.YAxis.Origin
                                Dim steps As Integer = CInt(Me.YAxis.TickFreq * thisLine.LineBuilderResolution)
                                Dim stepSize As Double = yRange / steps
                                thisLine.Points = New Coordinate(steps) {}
                                For i As Integer = 0 To steps
                                    Dim py As Single = CSng(Me.YAxis.Origin + i * stepSize)
                                    Try
                                        Dim px As Single = thisLine.LineBuilderFunctionCallback.Invoke(py, thisLine.LineBuilderCallbackFunctionParam)
                                        thisLine.Points(i) = New Coordinate(px, py)
                                    Catch ex As Exception
                                    End Try
                                Next
                        End Select
                    End If

                    Dim lineWidth As Integer = 1
                    ' Lines thicken to PointLineZoomMultiplier pixels at any scale above 1.
                    If Me.m_GraphScale > 1 Then
                        lineWidth = Me.m_PointLineZoomMultiplier
                    End If

                    Dim lineColor As Color = thisLine.Color
                    If Not thisLine.Enabled Then
                        lineColor = Color.FromArgb(Me.m_DimAlphaLevel, lineColor.R, lineColor.G, lineColor.B)
                    End If

                    Dim linePen As New Pen(lineColor, lineWidth)
                    For Each coord As Coordinate In thisLine.Points
                        If Not coord Is Nothing Then
                            Dim canvasPt As New PointF
                            ' Graph-to-canvas mapping with y flipped, because canvas y grows
                            ' downward: with graphRect (50, 20, 400, 300) and both axes 0 to 100,
                            ' the coordinate (25, 50) maps to x = 4 * 25 + 50 = 150 and y = 300 -
                            ' 3 * 50 + 20 = 170.
                            canvasPt.X = CSng(xScale * (coord.X - Me.XAxis.Origin) + Me.graphRect.X)
                            canvasPt.Y = CSng(Me.graphRect.Height - yScale * (coord.Y - Me.YAxis.Origin) + Me.graphRect.Y)

                            ' PointF.Empty marks that there is no previous vertex yet, so the
                            ' first valid coordinate only sets the start of the line.
                            If Not lastPoint.Equals(PointF.Empty) Then
                                Try
                                    g.DrawLine(linePen, lastPoint.X, lastPoint.Y, canvasPt.X, canvasPt.Y)
                                Catch ex As Exception
                                End Try
                            End If
                            lastPoint = canvasPt
                        End If
                    Next
                    linePen.Dispose()
                End If
            End If
        Next

        g.Clip = oldClip
    End Sub 'DrawLines

    Private Sub DrawPoints()
        ' Points are drawn in Hashtable enumeration order, which is unspecified, so overlapping
        ' points have no fixed stacking; disabled points follow the same dimming rule as lines.
        For Each thisPoint As Point In Me.Points.Values
            If thisPoint.Visible Then
                If thisPoint.Enabled OrElse Me.DimDisabledObjects Then
                    DrawGraphPoint(g, thisPoint.Coord.X, thisPoint.Coord.Y, thisPoint.Width, thisPoint.Color, thisPoint.Style, thisPoint.Enabled, thisPoint.Selected)
                End If
            End If
        Next
    End Sub 'DrawPoints

    Private Sub DrawGraphPoint(ByVal g As Graphics, ByVal x As Double, ByVal y As Double, ByVal pointWidth As Integer, ByVal pointColor As Color,
                               ByVal symbol As Point.StyleOptions, Optional ByVal isEnabled As Boolean = True, Optional ByVal isSelected As Boolean = False)
        ' Converts a point from graph units to canvas pixels with the same mapping as DrawLines
        ' and passes it to DrawPoint; points outside either axis range are skipped entirely
        ' instead of being clipped.
        Dim xScale As Double = Me.graphRect.Width / (Me.XAxis.Maximum - Me.XAxis.Origin)
        Dim yScale As Double = Me.graphRect.Height / (Me.YAxis.Maximum - Me.YAxis.Origin)
        Dim xOrigin As Double = Me.XAxis.Origin
        Dim yOrigin As Double = Me.YAxis.Origin

        'Only draw points within the axis ranges
        If x >= Me.XAxis.Origin AndAlso x <= Me.XAxis.Maximum AndAlso y >= Me.YAxis.Origin AndAlso y <= Me.YAxis.Maximum Then
            Dim canvasPt As New PointF
            canvasPt.X = CSng(xScale * (x - Me.XAxis.Origin) + Me.graphRect.X)
            canvasPt.Y = CSng(Me.graphRect.Height - yScale * (y - Me.YAxis.Origin) + Me.graphRect.Y)
            DrawPoint(g, CInt(canvasPt.X), CInt(canvasPt.Y), pointWidth, pointColor, symbol, isEnabled, isSelected)
        End If
    End Sub 'DrawGraphPoint

    Private Sub DrawPoint(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal pointWidth As Integer, ByVal pointColor As Color,
                          ByVal symbol As Point.StyleOptions, Optional ByVal isEnabled As Boolean = True, Optional ByVal isSelected As Boolean = False)
        ' Draws one symbol centred on a canvas pixel and skips any whose centre lies outside
        ' workRect. It takes pixels rather than graph units because legend symbols are drawn
        ' through it too.
        If x >= Me.workRect.X AndAlso x <= Me.workRect.X + Me.workRect.Width AndAlso y >= Me.workRect.Y AndAlso y <= Me.workRect.Y + Me.workRect.Height Then
            Dim center As New System.Drawing.Point(x, y)
            Dim zoomMultiplier As Integer = 1
            If Me.m_GraphScale > 1 Then
                zoomMultiplier = Me.m_PointLineZoomMultiplier
            End If

            ' At a scale above 1 both the symbol size and the outline width grow by
            ' PointLineZoomMultiplier: a width-6 point with the default multiplier of 2 becomes 12
            ' pixels with a 4-pixel outline.
            Dim pointSize As Integer = pointWidth * zoomMultiplier
            Dim penWidth As Integer = 2 * zoomMultiplier
            Dim pointRect As New Rectangle(CInt(center.X - pointSize / 2), CInt(center.Y - pointSize / 2), pointSize, pointSize)
            Dim drawColor As Color = pointColor

            If Not isEnabled Then
                drawColor = Color.FromArgb(Me.m_DimAlphaLevel, drawColor.R, drawColor.G, drawColor.B)
            End If

            'Draw selection highlight behind the point
            If isSelected Then
                ' The highlight is a filled circle of twice the point width in
                ' PointSelectionColor, drawn first so the point appears on top of it; passing
                ' False for selection stops the recursion after one level.
                DrawPoint(g, x, y, pointWidth * 2, Me.m_PointSelectionColor, Point.StyleOptions.FilledCircle, True, False)
            End If

            Select Case symbol
                ' Dot and FilledCircle draw the same filled ellipse; a style with no case here,
                ' such as None, draws nothing.
                Case Point.StyleOptions.Dot
                    Dim pointBrush As New SolidBrush(drawColor)
                    g.FillEllipse(pointBrush, pointRect)
                    pointBrush.Dispose()

                Case Point.StyleOptions.HollowCircle
                    Dim pointPen As New Pen(drawColor, penWidth)
                    g.DrawEllipse(pointPen, pointRect)
                    pointPen.Dispose()

                Case Point.StyleOptions.FilledCircle
                    Dim pointBrush As New SolidBrush(drawColor)
                    g.FillEllipse(pointBrush, pointRect)
                    pointBrush.Dispose()

                Case Point.StyleOptions.HollowSquare
                    Dim pointPen As New Pen(drawColor, penWidth)
                    g.DrawRectangle(pointPen, pointRect)
                    pointPen.Dispose()

                Case Point.StyleOptions.FilledSquare
                    Dim pointBrush As New SolidBrush(drawColor)
                    g.FillRectangle(pointBrush, pointRect)
                    pointBrush.Dispose()

                ' Up triangles put the apex at the top centre and the base along the bottom edge
                ' of the point box; DownTrianglePoint flips this.
                Case Point.StyleOptions.HollowTriangleUp
                    Dim corners() As PointF = {New PointF(center.X, CInt(center.Y - pointSize / 2)),
                                               New PointF(CInt(center.X - pointSize / 2), CInt(center.Y + pointSize / 2)),
                                               New PointF(CInt(center.X + pointSize / 2), CInt(center.Y + pointSize / 2))}
                    Dim pointPen As New Pen(drawColor, penWidth)
                    g.DrawPolygon(pointPen, corners)
                    pointPen.Dispose()

                Case Point.StyleOptions.FilledTriangleUp
                    Dim corners() As PointF = {New PointF(center.X, CSng(center.Y - pointSize / 2)),
                                               New PointF(CSng(center.X - pointSize / 2), CSng(center.Y + pointSize / 2)),
                                               New PointF(CSng(center.X + pointSize / 2), CSng(center.Y + pointSize / 2))}
                    Dim pointBrush As New SolidBrush(drawColor)
                    g.FillPolygon(pointBrush, corners)
                    pointBrush.Dispose()

                Case Point.StyleOptions.HollowDiamond
                    Dim corners() As PointF = {New PointF(center.X, CSng(center.Y - pointSize / 2)),
                                               New PointF(CSng(center.X - pointSize / 2), center.Y),
                                               New PointF(center.X, CSng(center.Y + pointSize / 2)),
                                               New PointF(CSng(center.X + pointSize / 2), center.Y)}
                    Dim pointPen As New Pen(drawColor, penWidth)
                    g.DrawPolygon(pointPen, corners)
                    pointPen.Dispose()

                Case Point.StyleOptions.FilledDiamond
                    Dim corners() As PointF = {New PointF(center.X, CSng(center.Y - pointSize / 2)),
                                               New PointF(CSng(center.X - pointSize / 2), center.Y),
                                               New PointF(center.X, CSng(center.Y + pointSize / 2)),
                                               New PointF(CSng(center.X + pointSize / 2), center.Y)}
                    Dim pointBrush As New SolidBrush(drawColor)
                    g.FillPolygon(pointBrush, corners)
                    pointBrush.Dispose()

                Case Point.StyleOptions.DownTrianglePoint
                    Dim corners() As PointF = {New PointF(center.X, CSng(center.Y + pointSize / 2)),
                                               New PointF(CSng(center.X - pointSize / 2), CSng(center.Y - pointSize / 2)),
                                               New PointF(CSng(center.X + pointSize / 2), CSng(center.Y - pointSize / 2))}
                    Dim pointPen As New Pen(drawColor, penWidth)
                    g.DrawPolygon(pointPen, corners)
                    pointPen.Dispose()
            End Select
        End If
    End Sub 'DrawPoint

    Private Sub DrawLasso()
        ' Dashed green outline of the current drag rectangle; the stored lasso may have negative
        ' width or height while dragging up or left, so a normalized copy is drawn.
        Dim lassoPen As New Pen(Color.Green)
        lassoPen.DashStyle = DashStyle.Dash

        Dim lassoRect As New Rectangle(Me.m_LassoRect.X, Me.m_LassoRect.Y, Me.m_LassoRect.Width, Me.m_LassoRect.Height)
        lassoRect = NormalizeRectangle(lassoRect)
        g.DrawRectangle(lassoPen, lassoRect)
    End Sub 'DrawLasso

    Private Function NormalizeRectangle(ByVal r As Rectangle) As Rectangle
        ' Turns a rectangle with negative width or height into the same area with positive sizes:
        ' (100, 50, -30, -20) becomes (70, 30, 30, 20).
        If r.Width < 0 Then
            r = New Rectangle(r.X + r.Width, r.Y, -r.Width, r.Height)
        End If
        If r.Height < 0 Then
            r = New Rectangle(r.X, r.Y + r.Height, r.Width, -r.Height)
        End If
        Return r
    End Function 'NormalizeRectangle

    Public Sub DrawMeasureLines()
        ' Draws completed measuring lines, which are stored in graph units and so stay attached to
        ' the data when zooming; it relies on g and graphRect from the DrawGraph call in progress.
        Dim clipRegion As New Region(New RectangleF(Me.graphRect.X, Me.graphRect.Y, Me.graphRect.Width, Me.graphRect.Height))
        Dim oldClip As Region = g.Clip

        g.Clip = clipRegion

        If Not Me.m_MeasureLineCollection Is Nothing AndAlso Me.m_MeasureLineCollection.Count > 0 Then
            Dim linePen As New Pen(Me.m_MeasureLineColor, Me.m_MeasureLineWidth)
            linePen.StartCap = LineCap.ArrowAnchor
            linePen.EndCap = LineCap.ArrowAnchor
            linePen.DashStyle = DashStyle.Dash
            Dim dashPattern() As Single = {3.0!, 3.0!}
            linePen.DashPattern = dashPattern

            Dim textBackBrush As New SolidBrush(Me.m_MeasureLineTextBackColor)
            Dim textBrush As New SolidBrush(Me.m_MeasureLineTextColor)

            For Each thisMeasureLine As MeasureLine In Me.m_MeasureLineCollection
                ' A line whose end point is still PointF.Empty has only had its start set by
                ' MouseDown and is not drawn yet.
                If Not thisMeasureLine.EndPoint.Equals(System.Drawing.PointF.Empty) Then
                    Dim startPt As System.Drawing.Point = GraphPointToCanvasPoint(thisMeasureLine.StartPoint)
                    Dim endPt As System.Drawing.Point = GraphPointToCanvasPoint(thisMeasureLine.EndPoint)
                    g.DrawLine(linePen, startPt, endPt)

                    'Draw the measure text at the middle of the line
                    If thisMeasureLine.Text <> "" Then
                        Dim textSize As SizeF = g.MeasureString(thisMeasureLine.Text, Me.m_MeasureLineTextFont)
                        Dim textPos As New System.Drawing.Point
                        ' The label box is centred on the line's midpoint with one pixel of
                        ' padding: a 40 by 12 label on a line from (100, 100) to (200, 140) starts
                        ' at (130, 114).
                        textPos.X = CInt((startPt.X + endPt.X - textSize.Width) / 2)
                        textPos.Y = CInt((startPt.Y + endPt.Y - textSize.Height) / 2)
                        Dim textRect As New Rectangle(textPos, New Size(CInt(textSize.Width + 2), CInt(textSize.Height + 2)))
                        g.FillRectangle(textBackBrush, textRect)
                        g.DrawString(thisMeasureLine.Text, Me.m_MeasureLineTextFont, textBrush, textPos.X + 1, textPos.Y + 1)
                    End If
                End If
            Next

            linePen.Dispose()
            textBackBrush.Dispose()
            textBrush.Dispose()
        End If

        g.Clip = oldClip
    End Sub 'DrawMeasureLines

    Private Function DrawString(ByVal drawText As String, ByVal textFont As Font, ByVal textColor As Color, ByVal rect As Rectangle,
                                Optional ByVal orientation As DrawTextOrientation = DrawTextOrientation.TopCenter,
                                Optional ByVal symbol As Point.StyleOptions = Point.StyleOptions.None,
                                Optional ByVal adjustWorkingRect As Boolean = False) As SizeF
        ' Measures text wrapped to the rectangle, positions it by orientation, optionally draws a
        ' symbol to its left and optionally trims workRect on the matching side by the text height
        ' plus 2 pixels; returns the measured size.
        Dim textX As Single
        Dim textY As Single
        Dim layoutSize As SizeF
        Dim textSize As SizeF
        Dim textBrush As New SolidBrush(textColor)
        Dim rotate As Boolean = False

        layoutSize = New SizeF(rect.Width, rect.Height)
        ' Measured against the rectangle's size so long text wraps inside it, and the height used
        ' for trimming covers every wrapped line.
        textSize = g.MeasureString(drawText, textFont, layoutSize)

        Select Case orientation
            Case DrawTextOrientation.TopLeft
                textX = rect.X
                textY = rect.Y
            Case DrawTextOrientation.TopCenter
                textX = rect.X + (rect.Width - textSize.Width) / 2
                textY = rect.Y
            Case DrawTextOrientation.TopRight
                textX = rect.X + rect.Width - textSize.Width
                textY = rect.Y
            Case DrawTextOrientation.BottomLeft
                textX = rect.X
                textY = rect.Y + rect.Height - textSize.Height
            Case DrawTextOrientation.BottomCenter
                textX = rect.X + (rect.Width - textSize.Width) / 2
                textY = rect.Y + rect.Height - textSize.Height
            Case DrawTextOrientation.BottomRight
                textX = rect.X + rect.Width - textSize.Width
                textY = rect.Y + rect.Height - textSize.Height
            Case DrawTextOrientation.LeftCenter
                textX = rect.X
                ' For left and right text, textY is the bottom of a vertically centred span as
                ' long as the text width, because the text will run upward: in a rectangle from y
                ' 0 to 300, a 100-pixel-wide label starts at y 200 and ends at y 100.
                textY = rect.Y + rect.Height - (rect.Height - textSize.Width) / 2
                rotate = True
            Case DrawTextOrientation.RightCenter
                textX = rect.X + rect.Width - textSize.Height
                textY = rect.Y + rect.Height - (rect.Height - textSize.Width) / 2
                rotate = True
            Case DrawTextOrientation.RightBottom
            Case DrawTextOrientation.RightTop
        End Select

        If rotate Then
            ' Rotating by 270 degrees and then translating by (textX - textY, textX + textY) maps
            ' the point (textX, textY) onto itself, so the text still starts at the computed spot
            ' while its baseline runs upward; ResetTransform then clears the world transform for
            ' the rest of the drawing.
            g.RotateTransform(270, MatrixOrder.Append)
            g.TranslateTransform(textX - textY, textX + textY, MatrixOrder.Append)
            g.DrawString(drawText, textFont, textBrush, textX, textY)
            g.ResetTransform()
        Else
            g.DrawString(drawText, textFont, textBrush, textX, textY)
        End If

        'Draw the symbol to the left of the text
        If symbol <> Point.StyleOptions.None Then
            ' The symbol sits 10 pixels left of the text's left edge at half the text height, 6
            ' pixels wide, drawn in the text colour.
            Dim symbolX As Integer = CInt(textX - 10)
            Dim symbolY As Integer = CInt(textY + textSize.Height / 2)
            Dim symbolWidth As Integer = 6
            DrawPoint(g, symbolX, symbolY, symbolWidth, textColor, symbol, True, False)
        End If

        'Shrink the working area by the space the text took
        If adjustWorkingRect Then
            ' Left and right text is trimmed by its height too, since rotated text takes its
            ' height horizontally. Top cases move Y down and shrink Height, bottom cases only
            ' shrink Height, left cases move X right and shrink Width; a 16-pixel-high title
            ' removes 18 pixels from the top.
            Select Case orientation
                Case DrawTextOrientation.TopCenter, DrawTextOrientation.TopLeft, DrawTextOrientation.TopRight
                    Me.workRect.Y += CInt(textSize.Height + 2)
                    Me.workRect.Height -= CInt(textSize.Height + 2)
                Case DrawTextOrientation.BottomCenter, DrawTextOrientation.BottomLeft, DrawTextOrientation.BottomRight
                    Me.workRect.Height -= CInt(textSize.Height + 2)
                Case DrawTextOrientation.LeftCenter, DrawTextOrientation.LeftBottom, DrawTextOrientation.LeftTop
                    Me.workRect.X += CInt(textSize.Height + 2)
                    Me.workRect.Width -= CInt(textSize.Height + 2)
                Case DrawTextOrientation.RightCenter, DrawTextOrientation.RightBottom, DrawTextOrientation.RightTop
                    Me.workRect.Width -= CInt(textSize.Height + 2)
            End Select
        End If

        textBrush.Dispose()
        Return textSize
    End Function 'DrawString


    ''' <summary>
    ''' Page setup kept between print runs; margins are in inches and are turned into hundredths of
    ''' an inch by SetPrinterSettings.
    ''' </summary>
    Private m_printSettings_Landscape As Boolean = True
    Private m_printSettings_MarginRight As Double = 1.0
    Private m_printSettings_MarginLeft As Double = 1.0
    Private m_printSettings_MarginTop As Double = 1.0
    Private m_printSettings_MarginBottom As Double = 1.0
    Private m_printSettings_Kind As Printing.PaperKind = Printing.PaperKind.Letter
    ''' <summary>
    ''' Page height and width in inches, set by PrintSetup and the PageSize property; the Letter
    ''' defaults are 8.5 by 11.
    ''' </summary>
    Private m_printSettings_Height As Single = 11.0!
    Private m_printSettings_Width As Single = 8.5!
    Private m_printSettings_CustomName As String = ""
    ''' <summary>
    ''' Options for the next printout, shown as defaults in the printing options dialog and updated
    ''' from it when the user confirms.
    ''' </summary>
    Private m_printDateTime As Boolean = True
    Private m_printLegend As Boolean = True
    Private m_printingNotes As String = ""

    ''' <summary>
    ''' Rectangle.Empty means no drag is in progress; width and height become negative when the
    ''' mouse is dragged left or up.
    ''' </summary>
    Private m_LassoRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Plot size when the drag began; Zoom In drags keep the lasso in this aspect ratio.
    ''' </summary>
    Private m_LassoPerspective As Size
    ''' <summary>
    ''' Number of selected points as last counted by the selection helpers; ShowContextMenu reads it
    ''' to decide whether to work out check marks.
    ''' </summary>
    Private m_PointsSelectedCount As Integer = 0

    ''' <summary>
    ''' Per-draw state set by DrawGraph and read by the drawing helpers; graphRect is also read by
    ''' the mouse handlers.
    ''' </summary>
    Private g As Graphics
    Private mainRect As Rectangle
    Private drawRect As Rectangle                          'Drawable region includes graph body and Axes below, and excludes the graph title area
    Private workRect As Rectangle                          'Drawable region area - gets updated as areas of the graph are drawn
    ''' <summary>
    ''' Set by DrawAxisAndGrid to the pixel rectangle between the axes.
    ''' </summary>
    Private graphRect As Rectangle                          'Drawable region area - gets updated as areas of the graph are drawn

    Private Sub InitPrinting()
        ' All three dialogs are pointed at the same PrintDocument1, and its PrintPage handler
        ' renders the graph onto each page.
        PrintDialog1.Document = PrintDocument1
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.Enabled = True
        PrintPreviewDialog1.UseAntiAlias = True
        PageSetupDialog1.Document = PrintDocument1
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
    End Sub 'InitPrinting

    ''' <summary>
    ''' Page size in inches, width first; setting it does not change the stored paper kind.
    ''' </summary>
    Public Property PageSize() As SizeF ' what the name says
        Get
            Dim emptySize As New SizeF(0.0!, 0.0!)
            Return New SizeF(Me.m_printSettings_Width, Me.m_printSettings_Height)
        End Get
        Set(value As SizeF)
            Me.m_printSettings_Height = value.Height
            Me.m_printSettings_Width = value.Width
        End Set
    End Property 'PageSize

    Public Sub PrintDocument(Optional ShowDialog As Boolean = True)
        ' Shows the printing options dialog first; only when it is confirmed are the options kept,
        ' the page setup applied and, unless ShowDialog is False, the printer dialog shown.
        ' Passing False prints straight to the current printer after the options dialog, and a
        ' failure while printing is reported in a message box.
        Dim pdialog As New frmGraphPrintingOptions

        pdialog.ShowLegend = Me.m_printLegend
        pdialog.ShowDateTime = Me.m_printDateTime
        pdialog.PrintingNotes = Me.m_printingNotes

        If pdialog.ShowDialog() = DialogResult.OK Then
            Me.m_printLegend = pdialog.ShowLegend
            Me.m_printDateTime = pdialog.ShowDateTime
            Me.m_printingNotes = pdialog.PrintingNotes

            ' The document name is a fixed prefix followed by the graph title.
            PrintDocument1.DocumentName = "MELVAVEL Toolbox Graph " & Me.Title
            SetPrinterSettings(PrintDocument1.PrinterSettings, PrintDocument1.DefaultPageSettings)

            PrintDialog1.Document = PrintDocument1

            If Not ShowDialog OrElse PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    PrintDocument1.Print()
                Catch ex As Exception
                    Windows.Forms.MessageBox.Show("There was a problem printing to the selected printer." & vbCrLf &
                                                  "Please check your printer or your connection and try again.", "Printing Alert", MessageBoxButtons.OK)
                End Try
            End If
        End If
        pdialog.Dispose()
    End Sub 'PrintDocument

    Public Sub PrintPreview()
        ' Same options step as PrintDocument, then opens a maximized preview of PrintDocument1;
        ' errors while applying the settings and errors while showing the preview are reported
        ' separately.
        Dim pdialog As New frmGraphPrintingOptions

        pdialog.ShowLegend = Me.m_printLegend
        pdialog.ShowDateTime = Me.m_printDateTime
        pdialog.PrintingNotes = Me.m_printingNotes

        If pdialog.ShowDialog() = DialogResult.OK Then
            Me.m_printLegend = pdialog.ShowLegend
            Me.m_printDateTime = pdialog.ShowDateTime
            Me.m_printingNotes = pdialog.PrintingNotes

            PrintDocument1.DocumentName = "MELVAVEL Toolbox Graph " & Me.Title

            Try
                SetPrinterSettings(PrintDocument1.PrinterSettings, PrintDocument1.DefaultPageSettings)

                With PrintPreviewDialog1
                    .Document = PrintDocument1
                    .WindowState = System.Windows.Forms.FormWindowState.Maximized

                    Try
                        .ShowDialog()
                    Catch ex As Exception
                        MessageBox.Show("An error was encountered while generating this report:" & vbCrLf & ex.ToString)
                    End Try
                End With
            Catch ex As Exception
                MessageBox.Show("Print Preview could not be opened due to the following problem:" & vbCrLf & ex.Message, "Print Preview Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
        pdialog.Dispose()
    End Sub 'PrintPreview

    Private Sub SetPrinterSettings(PrinterSettings As System.Drawing.Printing.PrinterSettings, PageSettings As System.Drawing.Printing.PageSettings)
        ' Copies the stored page setup onto the given settings: the paper size whose Kind matches
        ' the stored kind, or the printer's first paper size when none matches, then the margins
        ' and the orientation.
        Dim foundinstalled As Boolean = False

        For Each psz As Printing.PaperSize In PrinterSettings.PaperSizes
            If psz.Kind = m_printSettings_Kind Then
                PageSettings.PaperSize = psz
                foundinstalled = True
                Exit For
            End If
        Next

        If Not foundinstalled Then
            PageSettings.PaperSize = PrinterSettings.PaperSizes(0)
        End If

        ' Stored margins are in inches and PageSettings margins in hundredths of an inch, so 1.0
        ' becomes 100 and 0.75 becomes 75.
        PageSettings.Margins.Left = CInt(Me.m_printSettings_MarginLeft * 100)
        PageSettings.Margins.Right = CInt(Me.m_printSettings_MarginRight * 100)
        PageSettings.Margins.Top = CInt(Me.m_printSettings_MarginTop * 100)
        PageSettings.Margins.Bottom = CInt(Me.m_printSettings_MarginBottom * 100)
        PageSettings.Landscape = m_printSettings_Landscape

    End Sub

    ''' <summary>
    ''' Fills the page setup dialog from the stored settings and, unless it is cancelled, reads
    ''' paper kind, name, size, margins and orientation back; PaperSize and Margins are in
    ''' hundredths of an inch, so a height of 1100 becomes 11.0 inches.
    ''' </summary>
    Public Sub PrintSetup()
        'Set some temp printer settings
        Try
            SetPrinterSettings(PageSetupDialog1.PrinterSettings, PageSetupDialog1.PageSettings)

            ' Show the dialog. 
            If PageSetupDialog1.ShowDialog() <> DialogResult.Cancel Then
                Me.m_printSettings_Kind = PageSetupDialog1.PageSettings.PaperSize.Kind
                Me.m_printSettings_CustomName = PageSetupDialog1.PageSettings.PaperSize.PaperName()
                Me.m_printSettings_Height = CSng(PageSetupDialog1.PageSettings.PaperSize.Height / 100)
                Me.m_printSettings_Width = CSng(PageSetupDialog1.PageSettings.PaperSize.Width / 100)

                Me.m_printSettings_MarginLeft = PageSetupDialog1.PageSettings.Margins.Left / 100
                Me.m_printSettings_MarginRight = PageSetupDialog1.PageSettings.Margins.Right / 100
                Me.m_printSettings_MarginTop = PageSetupDialog1.PageSettings.Margins.Top / 100
                Me.m_printSettings_MarginBottom = PageSetupDialog1.PageSettings.Margins.Bottom / 100

                Me.m_printSettings_Landscape = PageSetupDialog1.PageSettings.Landscape()

                ' The size is written again through PageSize, which sets the same two fields.
                Dim height As Single = CSng(PageSetupDialog1.PageSettings.PaperSize.Height / 100)
                Dim width As Single = CSng(PageSetupDialog1.PageSettings.PaperSize.Width / 100)
                Me.PageSize = New SizeF(width, height)
            End If
        Catch ex As Exception
            MessageBox.Show("Print Setup could not be opened due to the following problem:" & vbCrLf & ex.Message, "Print Setup Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Drawn in points: Mono places printed text as if 1/100 inch were a point, so text right of 7.9 in or below
        ' 6.1 in (the legend) fell off the page.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' PageUnit is now points but MarginBounds is in hundredths of an inch, so each value is
        ' scaled by 72/100: a left margin of 100 becomes 72 points. The graph fills the margin
        ' area, gets a black border, and exactly one page is printed.
        Dim bounds As New Rectangle(CInt(e.MarginBounds.X * 0.72), CInt(e.MarginBounds.Y * 0.72), CInt(e.MarginBounds.Width * 0.72), CInt(e.MarginBounds.Height * 0.72))
        DrawGraph(e.Graphics, bounds, Me.m_printLegend, Me.m_printDateTime, Me.m_printingNotes)
        e.Graphics.DrawRectangle(Pens.Black, bounds)
        e.HasMorePages = False
    End Sub


    ''' <summary>
    ''' Renders the graph into a new 24-bit bitmap of the given size on a white background, without
    ''' legend or date; the caller owns the bitmap. Because DrawGraph stores the Graphics it is
    ''' given, the shared drawing fields refer to this bitmap's Graphics until the next draw.
    ''' </summary>
    Private Function GetGraphAsBitmap(ByVal rect As Rectangle) As Bitmap
        Dim bmp As Bitmap = New Bitmap(rect.Width, rect.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim bckgrndBrush As System.Drawing.SolidBrush

        bckgrndBrush = New System.Drawing.SolidBrush(Color.White)
        g.FillRectangle(bckgrndBrush, New Rectangle(0, 0, bmp.Width, bmp.Height))
        DrawGraph(g, rect)
        g.Dispose()

        Return bmp
    End Function 'GetGraphAsBitmap

    ''' <summary>
    ''' Saves a canvas-sized rendering as JPEG to a file the user chooses; the bitmap is disposed
    ''' whether or not a file is chosen.
    ''' </summary>
    Private Sub SaveGraphToFile()
        Dim bmp As System.Drawing.Bitmap

        bmp = GetGraphAsBitmap(New Rectangle(0, 0, m_Canvas.Width, m_Canvas.Height))

        If Not bmp Is Nothing Then
            Dim dlg As New System.Windows.Forms.SaveFileDialog

            dlg.Title = "Save Airflow Graph as JPG Image"
            dlg.Filter = "JPEG Files (*.jpg)|*.jpg"
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                bmp.Save(dlg.FileName, Imaging.ImageFormat.Jpeg)
            End If
            dlg.Dispose()
            bmp.Dispose()
        End If
    End Sub 'SaveGraphToFile

    ''' <summary>
    ''' First scale in ScaleLimits greater than the current one: 1.0 gives 1.5 and 2.5 gives 3.0. At
    ''' 5.0 or above the loop never exits early and the last entry, 5.0, is returned.
    ''' </summary>
    Private Function GetNextZoomInScale() As Double
        Dim newScale As Double

        For Each thisScale As Double In ScaleLimits
            newScale = thisScale
            If (Me.m_GraphScale < thisScale) Then Exit For
        Next 'Each lower As Double

        Return newScale
    End Function 'GetNextZoomInScale

    ''' <summary>
    ''' Largest scale in ScaleLimits below the current one: 2.5 gives 2.0 and 3.4 gives 3.0; at 1.0
    ''' or below it returns 1.0.
    ''' </summary>
    Private Function GetNextZoomOutScale() As Double
        Dim newScale As Double = ScaleLimits(0)

        For Each thisScale As Double In ScaleLimits
            If (Me.m_GraphScale <= thisScale) Then Exit For
            newScale = thisScale
        Next 'Each lower As Double

        Return newScale
    End Function 'GetNextZoomOutScale

    ''' <summary>Increases graph scale centering about the graph center by one ordinal magnitude</summary>
    Public Sub ZoomIn()
        Dim zoomScale As Double = GetNextZoomInScale()
        UpdateScale(zoomScale)
    End Sub 'ZoomIn

    ''' <summary>Increases graph scale about a zoom center point by one ordinal magnitude</summary>
    Public Sub ZoomIn(ByVal x As Integer, ByVal y As Integer)
        ' x and y are graph units for the new view centre, not pixels; Canvas_MouseUp converts the
        ' click position before calling this.
        Dim zoomScale As Double = GetNextZoomInScale()
        UpdateScale(zoomScale, x, y)
    End Sub 'ZoomIn

    ''' <summary>Decreases graph scale centering about the graph center by one ordinal magnitude</summary>
    Public Sub ZoomOut()
        Dim zoomScale As Double = GetNextZoomOutScale()
        UpdateScale(zoomScale)
    End Sub 'ZoomOut

    ''' <summary>Decreases graph scale about a zoom center point by one ordinal magnitude</summary>
    Public Sub ZoomOut(ByVal x As Integer, ByVal y As Integer)
        Dim zoomScale As Double = GetNextZoomOutScale()
        UpdateScale(zoomScale, x, y)
    End Sub 'ZoomOut

    ''' <summary>
    ''' Scale 1 restores the axis ranges captured in m_BaseGraphRect.
    ''' </summary>
    Public Sub ZoomNormal()
        UpdateScale(1.0)
    End Sub 'ZoomNormal

    ''' <summary>
    ''' Zooms to a canvas rectangle: converts its left and top edges and its size from pixels to
    ''' graph units, ignores a rectangle smaller than one subtick interval on either axis, floors
    ''' the bounds to whole units and applies them as the new axis ranges. With graphRect (50, 20,
    ''' 400, 300) and axes 0 to 100, a lasso (150, 95, 200, 150) becomes x 25 to 75 and y 25 to 75.
    ''' </summary>
    Private Sub ZoomScreenRectangle(ByVal screenRect As Rectangle)
        Dim pointXStart As Double
        Dim pointXEnd As Double
        Dim pointYStart As Double
        Dim pointYEnd As Double
        Dim origin As Double

        ' Records the base range if this is the first zoom from scale 1, before any axis is
        ' changed.
        CaptureBaseRect()

        pointXStart = Me.XAxisOrigin + (Me.XAxisMaximum - Me.XAxisOrigin) * (screenRect.X - Me.graphRect.X) / Me.graphRect.Width
        pointYStart = Me.YAxisOrigin + (Me.YAxisMaximum - Me.YAxisOrigin) * (Me.graphRect.Height + Me.graphRect.Y - screenRect.Y) / Me.graphRect.Height
        pointXEnd = screenRect.Width * (Me.XAxisMaximum - Me.XAxisOrigin) / Me.graphRect.Width
        pointYEnd = screenRect.Height * (Me.YAxisMaximum - Me.YAxisOrigin) / Me.graphRect.Height

        ' The minimum size is TickRange / SubtickFreq graph units per axis: with TickRange 10 and
        ' SubtickFreq 5, anything under 2 units wide or tall is ignored and only a redraw happens.
        If (pointXEnd < (CDbl(Me.XAxis.TickRange) / CDbl(Me.XAxis.SubtickFreq)) OrElse
            pointYEnd < (CDbl(Me.YAxis.TickRange) / CDbl(Me.YAxis.SubtickFreq))) Then
            Me.RefreshGraph()
            Exit Sub
        End If

        origin = pointXStart
        pointXEnd = pointXStart + pointXEnd

        ' The top edge of the rectangle holds the larger y value, so the y range runs from that
        ' value minus the height up to that value.
        Dim yTop As Double = pointYStart
        pointYStart = pointYStart - pointYEnd
        pointYEnd = yTop

        ' Int floors each bound to a whole graph unit, so fractional zoom bounds are not kept.
        pointXEnd = Int(pointXEnd)
        pointYEnd = Int(pointYEnd)
        origin = Int(origin)
        pointYStart = Int(pointYStart)

        UpdateScale(origin, pointXEnd, pointYStart, pointYEnd)
    End Sub 'ZoomScreenRectangle

    ''' <summary>
    ''' Zooms to a given factor about a centre in graph units. Scale 1 restores the base range; any
    ''' other scale shows the base range divided by the factor, centred on (x, y) or, when x is -1,
    ''' on the current view centre, and shifted back inside the base range where it would cross an
    ''' edge. The factor passed here is stored as the scale at the end, replacing the value the
    ''' four-bound overload computed.
    ''' </summary>
    Public Sub UpdateScale(ByVal newScale As Double, Optional x As Double = -1, Optional y As Double = -1)
        Dim xdim As Double
        Dim ydim As Double
        Dim newOriginX As Double
        Dim newMaxX As Double
        Dim newOriginY As Double
        Dim newMaxY As Double

        CaptureBaseRect()

        ' The exact comparison with 1 sends ZoomNormal and GraphScale = 1 to the base range, for
        ' which the four-bound overload computes a scale of 1.0.
        If newScale = 1 Then   'Set to full 1:1 scale
            UpdateScale(m_BaseGraphRect.X,
                        m_BaseGraphRect.X + m_BaseGraphRect.Width,
                        m_BaseGraphRect.Y,
                        m_BaseGraphRect.Y + m_BaseGraphRect.Height)
        Else
            ' Only x is tested for the -1 marker, so a caller wanting the default centre must
            ' leave x at -1.
            If x = -1 Then
                x = XAxisOrigin + (XAxisMaximum - XAxisOrigin) / 2
                y = YAxisOrigin + (YAxisMaximum - YAxisOrigin) / 2
            End If

            ' With a base range of 0 to 100 and a factor of 2.5 each axis shows 40 units; centred
            ' on 90 the window would be 70 to 110, so it is shifted to 60 to 100.
            xdim = m_BaseGraphRect.Width / newScale
            ydim = m_BaseGraphRect.Height / newScale

            newOriginX = x - (xdim / 2)
            If (newOriginX < m_BaseGraphRect.X) Then newOriginX = m_BaseGraphRect.X

            newMaxX = newOriginX + xdim
            If (newMaxX > (m_BaseGraphRect.Width + m_BaseGraphRect.X)) Then
                newOriginX = (m_BaseGraphRect.Width + m_BaseGraphRect.X) - xdim
                newMaxX = m_BaseGraphRect.Width + m_BaseGraphRect.X
                If (newOriginX < m_BaseGraphRect.X) Then newOriginX = m_BaseGraphRect.X
            End If

            newOriginY = y - (ydim / 2)
            If (newOriginY < m_BaseGraphRect.Y) Then newOriginY = m_BaseGraphRect.Y

            newMaxY = newOriginY + ydim
            If (newMaxY > (m_BaseGraphRect.Height + m_BaseGraphRect.Y)) Then
                newOriginY = (m_BaseGraphRect.Height + m_BaseGraphRect.Y) - ydim
                newMaxY = m_BaseGraphRect.Height + m_BaseGraphRect.Y
                If (newOriginY < m_BaseGraphRect.Y) Then newOriginY = m_BaseGraphRect.Y
            End If

            UpdateScale(newOriginX, newMaxX, newOriginY, newMaxY)
        End If

        m_GraphScale = newScale
    End Sub 'UpdateScale

    ''' <summary>
    ''' Applies explicit axis bounds in graph units. The new scale is the base width over the new x
    ''' range, rounded up to one decimal: a 40-unit range on a 100-unit base gives 2.5, a 30-unit
    ''' range gives 3.4. Bounds are clamped to the base range and applied only if each axis keeps a
    ''' positive length; the scale-changed event and a redraw follow even when the x range is not
    ''' positive.
    ''' </summary>
    Private Sub UpdateScale(ByVal xorigin As Double, ByVal xmax As Double, ByVal yorigin As Double, ByVal ymax As Double)
        Dim xrange As Double = xmax - xorigin
        Dim zoomScale As Double


        If xrange > 0 Then
            zoomScale = (Math.Ceiling(10 * (m_BaseGraphRect.Width / xrange))) / 10
            ' A scale below 1 falls back to the full view; since the factor passed is 1, that call
            ' goes straight to the base range and raises its own event and redraw.
            If (zoomScale < 1) Then
                UpdateScale(1, m_BaseGraphRect.Width / 2, m_BaseGraphRect.Height / 2)
                Exit Sub
            End If
            Me.m_GraphScale = zoomScale

            SetZoomControlState(zoomScale)

            ' Only the x range sets the zoom factor, so a rectangle of another aspect ratio
            ' changes the y range without affecting the reported scale.
            xorigin = Math.Max(xorigin, m_BaseGraphRect.X)
            yorigin = Math.Max(yorigin, m_BaseGraphRect.Y)
            xmax = Math.Min(xmax, m_BaseGraphRect.X + m_BaseGraphRect.Width)
            ymax = Math.Min(ymax, m_BaseGraphRect.Y + m_BaseGraphRect.Height)

            ' Each axis property setter also requests a redraw; the invalidations before the next
            ' paint merge into one paint.
            If xmax > xorigin And ymax > yorigin Then
                Me.XAxisOrigin = xorigin
                Me.XAxisMaximum = xmax
                Me.YAxisOrigin = yorigin
                Me.YAxisMaximum = ymax
            End If
        End If

        'Raise event
        RaiseEvent OnAfterScaleChanged()

        RefreshGraph()
    End Sub 'UpdateScale

    ''' <summary>
    ''' Records the current axis ranges as the base range, but only while the scale is 1, so every
    ''' later zoom step measures against the unzoomed view; Convert.ToInt32 rounds halves to the
    ''' even neighbour.
    ''' </summary>
    Private Sub CaptureBaseRect()
        If (Me.m_GraphScale = 1) Then
            Me.m_BaseGraphRect = New Rectangle(Convert.ToInt32(Me.XAxisOrigin), Convert.ToInt32(Me.YAxisOrigin), Convert.ToInt32(Me.XAxisMaximum - Me.XAxisOrigin), Convert.ToInt32(Me.YAxisMaximum - Me.YAxisOrigin))
        End If
    End Sub 'CaptureBaseRect

    ''' <summary>
    ''' Zoom Out, Zoom to 100% and the pan tool are enabled only while zoomed in, and Zoom Out mode
    ''' falls back to Pointer once the scale reaches 1.
    ''' </summary>
    Private Sub SetZoomControlState(ByVal zoomScale As Double)
        If (zoomScale <= 1) Then
            Me.tbtnZoomOut.Enabled = False
            Me.tbtnZoom100.Enabled = False
            Me.tbtnDragTool.Enabled = False
            If Me.PointerMode = PointerModeOptions.ZoomOut Then Me.PointerMode = PointerModeOptions.Pointer
        Else
            Me.tbtnZoomOut.Enabled = True
            Me.tbtnZoom100.Enabled = True
            Me.tbtnDragTool.Enabled = True
        End If
    End Sub 'SetZoomControlState


    ''' <summary>
    ''' Dispatches by button identity. The three print buttons return early, the mode buttons toggle
    ''' between their mode and Pointer, and any other button is passed to the host through
    ''' OnToolbarButtonClicked.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        If e.Button Is Me.tbtnPrintSetup Then
            'Graph Print Setup
            Me.PrintSetup()
            Exit Sub
        ElseIf e.Button Is Me.tbtnPrintPreview Then
            'Graph Print Preview
            Me.PrintPreview()
            Exit Sub
        ElseIf e.Button Is Me.tbtnPrint Then
            'Print graph
            Me.PrintDocument()
            Exit Sub
        End If

        If e.Button Is Me.tbtnSave Then
            Me.SaveGraphToFile()
        ElseIf e.Button Is Me.tbtnToggleGrid Then
            ' The button's pushed state mirrors grid visibility after each toggle.
            Me.GridVisible = Not Me.GridVisible
            tbtnToggleGrid.Pushed = Me.GridVisible
        ElseIf e.Button Is Me.tbtnCopyClipboard Then 'Copy graph to clipboard
            ' The clipboard copy uses the same rendering as file export, at the canvas size.
            Dim bmp As Bitmap = GetGraphAsBitmap(New Rectangle(0, 0, m_Canvas.Width, m_Canvas.Height))
            System.Windows.Forms.Clipboard.SetDataObject(bmp)
        ElseIf e.Button Is Me.tbtnPointer Then
            'Pointer mode
            Me.PointerMode = PointerModeOptions.Pointer
        ElseIf e.Button Is Me.tbtnMeasureTool Then
            'Measure Lines
            If Me.PointerMode = PointerModeOptions.Measure Then
                Me.PointerMode = PointerModeOptions.Pointer
            Else
                Me.PointerMode = PointerModeOptions.Measure
            End If
        ElseIf e.Button Is Me.tbtnDragTool Then
            'Drag tool
            If Me.PointerMode = PointerModeOptions.Drag Then
                Me.PointerMode = PointerModeOptions.Pointer
            Else
                Me.PointerMode = PointerModeOptions.Drag
            End If
        ElseIf e.Button Is Me.tbtnZoomIn Then
            'Zoom In Tool
            If Me.PointerMode = PointerModeOptions.ZoomIn Then
                Me.PointerMode = PointerModeOptions.Pointer
            Else
                Me.PointerMode = PointerModeOptions.ZoomIn
            End If
        ElseIf e.Button Is Me.tbtnZoomOut Then
            'Zoom Out Tool
            If Me.PointerMode = PointerModeOptions.ZoomOut Then
                Me.PointerMode = PointerModeOptions.Pointer
            Else
                Me.PointerMode = PointerModeOptions.ZoomOut
            End If
        ElseIf e.Button Is Me.tbtnZoom100 Then
            'Zoom to 100%
            Me.PointerMode = PointerModeOptions.Pointer
            Me.ZoomNormal()
        Else
            RaiseEvent OnToolbarButtonClicked(sender, e)    'Pass through
        End If
    End Sub

#End Region '==============================================================================================//


#Region "Convenience methods"

#Region "OfficialCoord Routines"
    ''' <summary>
    ''' Inverse of the graph-to-canvas mapping: with graphRect (50, 20, 400, 300) and both axes 0 to
    ''' 100, canvas (150, 170) gives (25, 50); pixels outside the plot give values outside the axis
    ''' ranges.
    ''' </summary>
    Private Function CanvasPointToGraphPoint(ByVal canvasPoint As System.Drawing.Point) As PointF
        Dim gpt As New PointF


        gpt.X = Convert.ToSingle(((canvasPoint.X - Me.graphRect.X) * (Me.XAxis.Maximum - Me.XAxis.Origin) / Me.graphRect.Width) + Me.XAxis.Origin)
        gpt.Y = Convert.ToSingle((((Me.graphRect.Height + Me.graphRect.Y - canvasPoint.Y) * (Me.YAxis.Maximum - Me.YAxis.Origin) / Me.graphRect.Height) + Me.YAxis.Origin))

        Return gpt
    End Function 'CanvasPointToGraphPoint

    ''' <summary>
    ''' Maps graph units to the nearest canvas pixel, the reverse of CanvasPointToGraphPoint; (25,
    ''' 50) gives (150, 170) in the same layout.
    ''' </summary>
    Private Function GraphPointToCanvasPoint(ByVal graphPoint As PointF) As System.Drawing.Point
        Dim canvasPt As New System.Drawing.Point

        canvasPt.X = CInt(((Me.graphRect.Width * (graphPoint.X - Me.XAxis.Origin)) / (Me.XAxis.Maximum - Me.XAxis.Origin)) + Me.graphRect.X)
        canvasPt.Y = CInt((Me.graphRect.Height + Me.graphRect.Y - (Me.graphRect.Height * (graphPoint.Y - Me.YAxis.Origin)) / (Me.YAxis.Maximum - Me.YAxis.Origin)))

        Return canvasPt
    End Function 'GraphPointToCanvasPoint

#End Region 'OFFICIALCOORD

#Region "Axis, Grid, Line and Point convenience handlers"
    ''' <summary>
    ''' Right button: hides any hover tooltip and, in Pointer mode, opens the point menu. Left
    ''' button: in the rectangle modes a press inside the plot starts a zero-sized lasso, and in
    ''' Measure mode it starts a new measuring line that joins the collection at once.
    ''' </summary>
    Private Sub Canvas_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        'If right-click
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Me.m_PointHoverToolTip.Visible = False
            If Me.PointerMode = PointerModeOptions.Pointer Then
                Me.ShowContextMenu(e.X, e.Y)
            End If
            Exit Sub
        End If

        Select Case Me.PointerMode
            Case PointerModeOptions.Pointer, PointerModeOptions.ZoomIn, PointerModeOptions.ZoomOut, PointerModeOptions.Drag

                If (e.X >= Me.graphRect.X And e.X <= Me.graphRect.X + Me.graphRect.Width) AndAlso
                   (e.Y >= Me.graphRect.Y And e.Y <= Me.graphRect.Y + Me.graphRect.Height) Then
                    'Begin lasso
                    m_LassoRect = New Rectangle(e.X, e.Y, 0, 0)
                    m_LassoPerspective = New Size(Me.graphRect.Width, Me.graphRect.Height)
                End If

            ' The start point is stored in graph units and the line joins the collection with no
            ' end point yet; DrawMeasureLines skips it until one is set.
            Case PointerModeOptions.Measure
                Dim mpoint As New System.Drawing.Point(e.X, e.Y)
                Dim gpoint As New PointF

                gpoint = CanvasPointToGraphPoint(mpoint)
                m_MeasureLineInProgress = New MeasureLine(gpoint)
                m_MeasureLineCollection.Add(m_MeasureLineInProgress)

        End Select
    End Sub 'Canvas_MouseDown

    ''' <summary>
    ''' While the left button is held, stretches the lasso or the measuring line to the mouse and
    ''' redraws; without a button, clears any lasso and restarts the hover timer. In both cases a
    ''' visible tooltip is hidden once the mouse leaves the pixel it was shown for.
    ''' </summary>
    Private Sub Canvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'If mouse button down
        If e.Button = System.Windows.Forms.MouseButtons.Left Then

            Select Case Me.PointerMode
                Case PointerModeOptions.Pointer, PointerModeOptions.ZoomIn
                    If Not Me.m_LassoRect.Equals(Rectangle.Empty) Then
                        Dim r As New Rectangle(m_LassoRect.X, m_LassoRect.Y, m_LassoRect.Width, m_LassoRect.Height)
                        Dim cx As Integer = e.X
                        Dim cy As Integer = e.Y

                        Dim rw As Integer = cx - r.X
                        Dim rh As Integer = cy - r.Y

                        ' Zoom In keeps the lasso at the plot's aspect ratio by shrinking
                        ' whichever side is too long: on a 400 by 300 plot a 200 by 100 drag is
                        ' too wide and becomes 133 by 100.
                        If Me.PointerMode = PointerModeOptions.ZoomIn Then
                            'autofit ratio
                            If (rw / rh) > (m_LassoPerspective.Width / m_LassoPerspective.Height) Then
                                'Push out width to be proportional to the fixed perspective
                                rw = CInt(m_LassoPerspective.Width / m_LassoPerspective.Height * rh)
                            Else
                                rh = CInt(m_LassoPerspective.Height / m_LassoPerspective.Width * rw)
                            End If
                        End If

                        r.Width = rw
                        r.Height = rh
                        Me.m_LassoRect = r
                    End If

                Case PointerModeOptions.Measure
                    If Not Me.m_MeasureLineInProgress Is Nothing Then
                        Dim mpoint As New System.Drawing.Point(e.X, e.Y)

                        Dim gpoint As PointF
                        'convert screen point to graph point
                        gpoint = CanvasPointToGraphPoint(mpoint)
                        m_MeasureLineInProgress.EndPoint = gpoint
                    End If

            End Select

            Me.RefreshGraph()
        Else
            ' Any move without a button pressed ends a lasso; Stop followed by Start restarts the
            ' full hover delay.
            Me.m_LassoRect = Rectangle.Empty
            Me.m_PointHoverTimer.Stop()
            Me.m_PointHoverTimer.Start()
        End If

        ' lastHoverX and lastHoverY hold the pixel where DoPointHover found the points, so any
        ' move off that pixel hides the tooltip.
        If (Me.m_PointHoverToolTip.Visible) Then
            Dim pt As System.Drawing.Point = Me.m_Canvas.PointToClient(MousePosition)
            If (pt.X <> Me.lastHoverX OrElse pt.Y <> Me.lastHoverY) Then
                Me.m_PointHoverToolTip.Visible = False
            End If
        End If
    End Sub 'Canvas_MouseMove

    ''' <summary>
    ''' Leaving the canvas cancels a pending hover lookup; it does not hide a tooltip already shown.
    ''' </summary>
    Private Sub Canvas_MouseLeave(sender As Object, e As System.EventArgs)
        Me.m_PointHoverTimer.Stop()
    End Sub

    ''' <summary>
    ''' A release with no lasso, or a lasso of zero width, counts as a click: it reports the
    ''' position and then, inside the plot, selects, zooms about the point or completes the
    ''' measuring line according to mode. A release after a real drag selects the points in the
    ''' rectangle or zooms to it, then clears the lasso.
    ''' </summary>
    Private Sub Canvas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        'If right-click
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        If Me.m_LassoRect.Equals(Rectangle.Empty) OrElse Me.m_LassoRect.Width = 0 Then
            RaiseEvent OnCanvasMousePosition(e.X, e.Y)

            'If mouse click position is within x and y bounds of main graph, and no drag was started/completed
            If (e.X >= Me.graphRect.X And e.X <= Me.graphRect.X + Me.graphRect.Width) AndAlso
               (e.Y >= Me.graphRect.Y And e.Y <= Me.graphRect.Y + Me.graphRect.Height) Then

                Select Case Me.PointerMode
                    Case PointerModeOptions.Pointer
                        Dim boundPointSelected As Boolean = False
                        Dim keyModifer As Boolean = False

                        'If control key (windows) or shift key (all others) down
                        If (Control.ModifierKeys And Keys.Shift) <> 0 OrElse (Control.ModifierKeys And Keys.Control) <> 0 Then keyModifer = True

                        ' A click selects points in the hit box. With Shift or Ctrl held, hit
                        ' points toggle and other selected points stay selected; otherwise points
                        ' outside the box are deselected and hit points become or stay selected.
                        FindSelectedPoints(e.X, e.Y, boundPointSelected, True, Not keyModifer, keyModifer)
                        If boundPointSelected Then
                            Me.RefreshGraph()
                            Exit Sub
                        End If

                    Case PointerModeOptions.ZoomIn
                        ' The click is converted to graph units and rounded to whole numbers by
                        ' Convert.ToInt32 before becoming the new view centre.
                        Dim gpt As New System.Drawing.Point
                        gpt.X = Convert.ToInt32(Me.XAxisOrigin + (Me.XAxisMaximum - Me.XAxisOrigin) * (e.X - Me.graphRect.X) / Me.graphRect.Width)
                        gpt.Y = Convert.ToInt32(Me.YAxisOrigin + (Me.YAxisMaximum - Me.YAxisOrigin) * (Me.graphRect.Height + Me.graphRect.Y - e.Y) / Me.graphRect.Height)
                        Me.ZoomIn(gpt.X, gpt.Y)
                        Exit Sub

                    Case PointerModeOptions.ZoomOut
                        Dim gpt As New System.Drawing.Point
                        gpt.X = Convert.ToInt32(Me.XAxisOrigin + (Me.XAxisMaximum - Me.XAxisOrigin) * (e.X - Me.graphRect.X) / Me.graphRect.Width)
                        gpt.Y = Convert.ToInt32(Me.YAxisOrigin + (Me.YAxisMaximum - Me.YAxisOrigin) * (Me.graphRect.Height + Me.graphRect.Y - e.Y) / Me.graphRect.Height)
                        Me.ZoomOut(gpt.X, gpt.Y)
                        Exit Sub

                    ' The release sets the final end point, reports the finished line and clears
                    ' the in-progress reference so later moves no longer change it.
                    Case PointerModeOptions.Measure
                        If Not Me.m_MeasureLineInProgress Is Nothing Then
                            Dim mpoint As New System.Drawing.Point(e.X, e.Y)

                            Dim gpoint As PointF
                            'convert screen point to graph point
                            gpoint = CanvasPointToGraphPoint(mpoint)
                            m_MeasureLineInProgress.EndPoint = gpoint
                            RaiseEvent OnMeasureLineCreated(Me.m_MeasureLineInProgress)

                            Me.m_MeasureLineInProgress = Nothing

                            'Redraw graph with the complete line
                            RefreshGraph()
                        End If
                End Select
            End If 'If false, cursor fell outside graph
        Else    'Selection was made with the mouse
            ' Normalized so the hit test and the zoom see positive sizes whatever the drag
            ' direction.
            Me.m_LassoRect = NormalizeRectangle(Me.m_LassoRect)

            Select Case Me.PointerMode
                Case PointerModeOptions.Pointer
                    Dim boundPointSelected As Boolean = False
                    Dim keyModifer As Boolean = False

                    'If control key (windows) or shift key (all others) down
                    If (Control.ModifierKeys And Keys.Shift) <> 0 OrElse (Control.ModifierKeys And Keys.Control) <> 0 Then keyModifer = True

                    FindSelectedPoints(Me.m_LassoRect, boundPointSelected, True, Not keyModifer, keyModifer)
                    If boundPointSelected Then
                        Me.RefreshGraph()
                    End If
                Case PointerModeOptions.ZoomIn
                    ' Zoom In applies the dragged rectangle as the new view.
                    Me.ZoomScreenRectangle(Me.m_LassoRect)
                Case PointerModeOptions.ZoomOut
                Case PointerModeOptions.Measure
            End Select

            ' The lasso is cleared and the graph redrawn so its outline disappears.
            Me.m_LassoRect = Rectangle.Empty
            Me.RefreshGraph()
        End If 'If mouse released off a rectangle point

    End Sub 'Canvas_MouseUp

    ''' <summary>
    ''' Canvas pixel where the last hover lookup ran; Canvas_MouseMove compares against it to decide
    ''' when to hide the tooltip.
    ''' </summary>
    Private lastHoverX As Integer
    Private lastHoverY As Integer
    ''' <summary>
    ''' Timer tick: collects every visible point whose projected centre lies within the hit
    ''' tolerance of the mouse, stops the timer so the lookup runs once per pause, and shows the
    ''' points' descriptions in the tooltip. Unlike selection, this includes points that are not
    ''' selectable.
    ''' </summary>
    Private Sub DoPointHover(sender As Object, e As EventArgs)
        Dim numHits As Integer = 0                          'Number of points discovered within range at mouse position
        Dim hitPoints() As Point = Nothing                  'Array of points discovered within range at mouse position

        Dim pointHit As Boolean             'A single point comparison flag
        Dim pt As System.Drawing.Point = Me.m_Canvas.PointToClient(MousePosition)
        ' The hit box spans 8 pixels either side of the mouse, so with the mouse at (200, 150) it
        ' covers 192 to 208 across and 142 to 158 down.
        Dim xLeft As Integer = pt.X - POINT_SELECTION_HIT_TOLERANCE
        Dim xRight As Integer = pt.X + POINT_SELECTION_HIT_TOLERANCE
        Dim yTop As Integer = pt.Y - POINT_SELECTION_HIT_TOLERANCE
        Dim yBottom As Integer = pt.Y + POINT_SELECTION_HIT_TOLERANCE
        Dim xp As Double    'X pixels
        Dim yp As Double    'Y pixels

        Me.lastHoverX = pt.X
        Me.lastHoverY = pt.Y

        pointHit = False
        For Each thisPoint As Point In Me.Points.Values
            pointHit = False
            ' Same graph-to-pixel mapping as drawing, using the graphRect of the last draw.
            xp = Me.graphRect.Width * (thisPoint.Coord.X - XAxisOrigin) / (XAxisMaximum - Me.XAxisOrigin) + Me.graphRect.X
            yp = Me.graphRect.Height + Me.graphRect.Y - Me.graphRect.Height * (thisPoint.Coord.Y - YAxisOrigin) / (YAxisMaximum - YAxisOrigin)

            If (thisPoint.Visible AndAlso (xp >= xLeft And xp <= xRight) AndAlso (yp >= yTop And yp <= yBottom)) Then
                pointHit = True
            End If

            If pointHit Then
                numHits += 1
                hitPoints = Utility.AppendArray(hitPoints, thisPoint)
            End If
        Next

        Me.m_PointHoverTimer.Stop()

        If (numHits > 0) Then

            Dim displayText As String = ""
            For i As Integer = 0 To numHits - 1
                Dim selectedPoint As Point = hitPoints(i)
                ' Several hits are joined with a dashed separator line between their descriptions.
                If i > 0 Then displayText += vbCrLf & "-----" & vbCrLf
                displayText += selectedPoint.Description
            Next
            Me.m_PointHoverToolTip.ToolTipText = displayText

            'Offset 10 horizontal pixels from mouse point, 2 vertical
            Dim offSet As System.Drawing.Point = New System.Drawing.Point(pt.X + POINT_TOOLTIP_OFFSET_X, pt.Y + POINT_TOOLTIP_OFFSET_Y)

            'If the tooltip would fall off the screen, shift to the left of the mouse
            Dim offsetDiff As Integer = offSet.X + m_PointHoverToolTip.Width - (Me.m_Canvas.Left + Me.m_Canvas.Width)
            ' If the tooltip's right edge would pass the canvas's right edge, it is shifted left
            ' by the overflow.
            If (offsetDiff > 0) Then offSet.X = offSet.X - offsetDiff

            Me.m_PointHoverToolTip.Location = offSet
            Me.m_PointHoverToolTip.Visible = True
        End If
    End Sub 'DoPointHover

    ''' <summary>
    ''' Click variant: builds a square hit box of twice the tolerance around the canvas pixel and
    ''' delegates to the rectangle variant, so clicks and lassos share one set of selection rules.
    ''' </summary>
    Private Function FindSelectedPoints(ByVal canvasX As Integer, ByVal canvasY As Integer, ByRef pointsChanged As Boolean,
                                        Optional ByVal selectTargetPoints As Boolean = True, Optional deselectNonTargetPoints As Boolean = True,
                                        Optional toggleHitPoint As Boolean = False) As Point()
        Dim xLeft As Integer
        Dim yTop As Integer

        xLeft = canvasX - POINT_SELECTION_HIT_TOLERANCE
        yTop = canvasY - POINT_SELECTION_HIT_TOLERANCE

        ' A click at (200, 150) gives the box (192, 142, 16, 16).
        Dim boundsRect As New Rectangle(xLeft, yTop, POINT_SELECTION_HIT_TOLERANCE * 2, POINT_SELECTION_HIT_TOLERANCE * 2)

        Return FindSelectedPoints(boundsRect, pointsChanged, selectTargetPoints, deselectNonTargetPoints, toggleHitPoint)
    End Function

    ''' <summary>
    ''' Hit-tests every visible, selectable point against a canvas rectangle and updates selection
    ''' by three flags: selectTargetPoints selects hits, toggleHitPoint deselects hits already
    ''' selected, and deselectNonTargetPoints clears points outside. pointsChanged is only ever set
    ''' to True, so callers pass a False variable. Returns the hit points, all of them when
    ''' selectTargetPoints is False and otherwise those left selected, or Nothing when there are
    ''' none.
    ''' </summary>
    Private Function FindSelectedPoints(ByVal canvasRect As Rectangle, ByRef pointsChanged As Boolean,
                                        Optional ByVal selectTargetPoints As Boolean = True, Optional deselectNonTargetPoints As Boolean = True,
                                        Optional toggleHitPoint As Boolean = False) As Point()
        Dim xLeft As Integer = canvasRect.X
        Dim yTop As Integer = canvasRect.Y
        Dim xRight As Integer = canvasRect.X + canvasRect.Width
        Dim yBottom As Integer = canvasRect.Y + canvasRect.Height
        Dim xp As Double    'X pixels
        Dim yp As Double    'Y pixels

        Dim boundPoints() As Point = Nothing
        Dim boundPointsKeys() As Object = Nothing
        ' The selected count is rebuilt during the loop from every point's final state.
        Me.m_PointsSelectedCount = 0

        'Check all points
        Dim pointHit As Boolean             'A single point comparison flag
        pointHit = False
        For Each thisPoint As Point In Me.Points.Values
            pointHit = False
            xp = Me.graphRect.Width * (thisPoint.Coord.X - XAxisOrigin) / (XAxisMaximum - Me.XAxisOrigin) + Me.graphRect.X
            yp = Me.graphRect.Height + Me.graphRect.Y - Me.graphRect.Height * (thisPoint.Coord.Y - YAxisOrigin) / (YAxisMaximum - YAxisOrigin)
            ' Same pixel mapping as drawing; the rectangle's edges count as inside.
            If ((thisPoint.Visible And thisPoint.Selectable) AndAlso (xp >= xLeft And xp <= xRight) AndAlso (yp >= yTop And yp <= yBottom)) Then
                pointHit = True
            End If

            If pointHit Then
                'Make sure point is selected if selection of hits were requested
                If Not thisPoint.Selected Then
                    'Point not selected....was targeting of hits to select requested?
                    If selectTargetPoints Then
                        'Yes, select hit point
                        pointsChanged = True
                        thisPoint.Selected = True
                    End If
                Else
                    'Point already selected.... was targeting of hits to select requested?
                    If selectTargetPoints = True Then
                        'Dselect hit point if requested (generally from using shift or ctrl key, or if the selection
                        'would not have selected this point anyway
                        If toggleHitPoint = True Then
                            pointsChanged = True
                            thisPoint.Selected = False
                        End If
                    End If
                End If

                ' With selectTargetPoints False, as ShowContextMenu calls it, every hit is
                ' returned and no selection changes, which makes the call a pure hit test.
                If selectTargetPoints = False Or thisPoint.Selected Then
                    boundPoints = Utility.AppendArray(boundPoints, thisPoint)
                End If
            Else 'No point hit
                'Don't select point if hit was not registered

                'Point not selected....was targeting of hits to select requested?
                If Not thisPoint.Selected Then
                    'Nothing to do
                Else
                    'Point already selected.... was deselection of non-target objects requested?
                    If deselectNonTargetPoints Then
                        pointsChanged = True
                        thisPoint.Selected = False
                    End If
                End If
            End If

            ' Keys of all selected points are collected, not only changed ones, so the event
            ' carries the whole selection.
            If (thisPoint.Selected) Then
                boundPointsKeys = Utility.AppendArray(boundPointsKeys, Me.PointKeys.Item(thisPoint))
                Me.m_PointsSelectedCount += 1
            End If
        Next

        ' The event fires only if this call changed a selection or the caller's flag was already
        ' True.
        If (pointsChanged) Then
            'Raise event
            RaiseEvent OnPointsSelectedChanged(boundPointsKeys)
        End If

        'If no points were defined, return nothing
        Return boundPoints
    End Function 'FindSelectedPoints

#Region "Point selection & deselection"

    ''' <summary>
    ''' Selects every selectable point; the redraw and event happen only if at least one point
    ''' changed, and the event then carries the keys of all selectable points.
    ''' </summary>
    Private Sub SelectAllPoints()
        Dim selectionChanged As Boolean = False
        Me.m_PointsSelectedCount = 0
        Dim selectionKeys() As Object = Nothing

        For Each thisPoint As Point In Me.Points.Values

            If (thisPoint.Selectable) Then
                If (Not thisPoint.Selected) Then
                    thisPoint.Selected = True
                    selectionChanged = True
                End If

                Me.m_PointsSelectedCount += 1
                selectionKeys = Utility.AppendArray(selectionKeys, Me.PointKeys.Item(thisPoint))
            End If
        Next

        'Raise event if any point selection status changed
        If (selectionChanged) Then
            RefreshGraph()
            RaiseEvent OnPointsSelectedChanged(selectionKeys)
        End If
    End Sub 'SelectAllPoints

    ''' <summary>
    ''' Sets one point's selection, optionally clearing all others first. The count is adjusted by
    ''' one instead of recounted, and the event carries only this point's key. A Nothing,
    ''' unselectable or already matching point changes nothing here, though DeselectAllPoints may
    ''' already have raised its own event.
    ''' </summary>
    Private Sub SelectSinglePoint(ByVal targetPoint As Point, Optional selected As Boolean = True, Optional deselectAllOthers As Boolean = False)

        'Deselect other points if requested
        If (deselectAllOthers) Then DeselectAllPoints()

        Dim selectedKeys() As Object = Nothing

        If Not targetPoint Is Nothing AndAlso targetPoint.Selectable AndAlso targetPoint.Selected <> selected Then
            targetPoint.Selected = selected
            If targetPoint.Selected Then
                m_PointsSelectedCount += 1
            Else
                m_PointsSelectedCount -= 1
            End If

            RefreshGraph()

            selectedKeys = Utility.AppendArray(selectedKeys, PointKeys.Item(targetPoint))
            RaiseEvent OnPointsSelectedChanged(selectedKeys)
        End If
    End Sub 'SelectSinglePoint

    ''' <summary>
    ''' Clears selection on every selectable point; points that are not selectable keep their
    ''' Selected flag. The event passes Nothing rather than an empty array.
    ''' </summary>
    Private Sub DeselectAllPoints()
        Dim deselectionChanged As Boolean = False

        For Each thisPoint As Point In Me.Points.Values
            If (thisPoint.Selectable) Then
                If (thisPoint.Selected) Then
                    thisPoint.Selected = False
                    deselectionChanged = True
                End If
            End If
        Next

        Me.m_PointsSelectedCount = 0

        'Raise event if any point selection status changed
        If (deselectionChanged) Then
            RefreshGraph()
            RaiseEvent OnPointsSelectedChanged(Nothing)
        End If
    End Sub 'DeselectAllPoints

    ''' <summary>
    ''' Collects the keys of selected points that allow deletion and hands them to the host through
    ''' OnPointRequestDelete; nothing is removed here, and no event is raised when no point
    ''' qualifies.
    ''' </summary>
    Private Sub DeleteSelectedPoints()
        Dim tempPointKeys() As Object = Nothing

        For Each thisPoint As Point In Points.Values
            'Identify selected points (only auto-delete those flagged for it)
            If thisPoint.Selected AndAlso thisPoint.AllowDelete Then
                tempPointKeys = Utility.AppendArray(tempPointKeys, Me.PointKeys.Item(thisPoint))
            End If
        Next

        If Not tempPointKeys Is Nothing Then
            'Fire event so rep can choose to delete - event will need to handle point exclusion logic
            'e.g. don't delete alert-generating points
            RaiseEvent OnPointRequestDelete(tempPointKeys)
        End If
    End Sub 'DeleteSelectedPoints
#End Region

#End Region

#Region "Context menu handling"
    ''' <summary>
    ''' Opens the point menu at the mouse. A right-click on an unselected point makes it the only
    ''' selection, on a selected point keeps the current selection, and on empty space clears the
    ''' selection. Menu items are then enabled when any selected point permits the action, and
    ''' checked when all permitting points agree on state or weight.
    ''' </summary>
    Private Sub ShowContextMenu(ByVal x As Integer, ByVal y As Integer)
        Dim pointsChanged As Boolean = False
        ' A pure hit test: selecting and deselecting are both off, so only the points under the
        ' mouse come back.
        Dim targetPoints() As Point = FindSelectedPoints(x, y, pointsChanged, False, False, False)
        Dim targetPoint As Point
        Dim menuPoint As System.Drawing.Point

        'Select a point at the mouse position if none are currently selected
        If (targetPoints Is Nothing) Then
            DeselectAllPoints()
        Else
            ' Only the first hit is considered, and the order of hits follows the Hashtable's
            ' enumeration order.
            targetPoint = targetPoints(0)
            If Not targetPoint.Selected Then
                SelectSinglePoint(targetPoint, True, True)
            End If
        End If

        'Check menu item status (enabled/disabled status capabilities, weight and checked status)
        Dim isMenuEnable As Boolean = False
        Dim isMenuDelete As Boolean = False
        Dim isMenuWeight As Boolean = False

        If (Me.m_PointsSelectedCount > 0) Then
            ' activationStatus and weight start at -1 for "not seen yet"; the first permitting
            ' point sets them and any later disagreement clears the matching consistent flag, so
            ' with one enabled and one disabled point neither Enable nor Disable is checked.
            Dim activationStatus As Integer = -1
            Dim consistentActivationStatus As Boolean = True
            Dim weight As Integer = -1
            Dim consistentWeight As Boolean = True

            'Check activation and weight status of each point
            For Each thisPoint As Point In Me.Points.Values
                If thisPoint.Selected Then
                    'Activation status
                    If thisPoint.AllowEnableDisable Then
                        isMenuEnable = True

                        If (activationStatus = -1) Then
                            If (thisPoint.Enabled) Then
                                activationStatus = 1
                            Else
                                activationStatus = 0
                            End If
                        Else
                            If (thisPoint.Enabled AndAlso activationStatus = 0) OrElse (Not thisPoint.Enabled AndAlso activationStatus = 1) Then
                                consistentActivationStatus = False
                            End If
                        End If
                    End If

                    'Point weight
                    If (thisPoint.AllowSetWeight) Then
                        isMenuWeight = True

                        If (weight = -1) Then
                            weight = CInt(thisPoint.Weight)
                        Else
                            If (weight <> CInt(thisPoint.Weight)) Then
                                consistentWeight = False
                            End If
                        End If
                    End If

                    'Point delete
                    If thisPoint.AllowDelete Then
                        isMenuDelete = True
                    End If
                End If
            Next

            'Disp activation and weight check status
            Me.mnuContextEnable.Checked = (consistentActivationStatus AndAlso activationStatus = 1)
            Me.mnuContextDisable.Checked = (consistentActivationStatus AndAlso activationStatus = 0)
            Me.mnuContextWeightHigh.Checked = (consistentWeight AndAlso weight = CInt(ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.High))
            Me.mnuContextWeightNormal.Checked = (consistentWeight AndAlso weight = CInt(ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Normal))
            Me.mnuContextWeightLow.Checked = (consistentWeight AndAlso weight = CInt(ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Low))
        End If

        'Enable/disable relevant menu items
        Me.mnuContextEnable.Enabled = isMenuEnable
        ' Enable and Disable are both available whenever any selected point allows toggling,
        ' whichever state the points are in.
        Me.mnuContextDisable.Enabled = isMenuEnable
        Me.mnuContextWeight.Enabled = isMenuWeight
        Me.mnuContextDelete.Enabled = isMenuDelete

        'Show context menu and handle events
        menuPoint = New System.Drawing.Point(x, y)
        ' The menu is shown relative to the canvas, at the click's canvas coordinates.
        Me.m_ContextMenu.Show(Me.m_Canvas, menuPoint)
    End Sub 'ShowContextMenu


    ''' <summary>
    ''' Enables every selected point that allows it and is disabled, raising OnPointEnabledChanged
    ''' and requesting a redraw for each one changed.
    ''' </summary>
    Private Sub mnuContextEnable_Click(sender As Object, e As System.EventArgs)
        For Each thisPoint As Point In Points.Values
            'Identify selected points that may be enabled
            If thisPoint.Selected AndAlso thisPoint.AllowEnableDisable Then
                If Not thisPoint.Enabled Then
                    thisPoint.Enabled = True
                    ' if enabling an alert point with previous deletion, then must requeue a point to have an alert generated
                    RaiseEvent OnPointEnabledChanged(Me.PointKeys.Item(thisPoint), True)
                    RefreshGraph()
                End If
            End If
        Next
    End Sub 'mnuContextEnable_Click

    ''' <summary>
    ''' Mirror of the Enable handler for points that are currently enabled.
    ''' </summary>
    Private Sub mnuContextDisable_Click(sender As Object, e As System.EventArgs)
        For Each thisPoint As Point In Points.Values
            'Identify selected points that may be disabled
            If thisPoint.Selected AndAlso thisPoint.AllowEnableDisable Then
                If thisPoint.Enabled Then
                    thisPoint.Enabled = False
                    RaiseEvent OnPointEnabledChanged(Me.PointKeys.Item(thisPoint), False)
                    RefreshGraph()
                End If
            End If
        Next
    End Sub 'mnuContextDisable_Click

    ''' <summary>
    ''' Deleting only asks the host, through DeleteSelectedPoints.
    ''' </summary>
    Private Sub mnuContextDelete_Click(sender As Object, e As System.EventArgs)
        DeleteSelectedPoints()
    End Sub 'mnuContextDelete_Click

    ''' <summary>
    ''' Each weight item applies its weight to selected points that allow it, skipping points that
    ''' already have it, so no event is raised for unchanged points; weight changes request no
    ''' redraw here.
    ''' </summary>
    Private Sub mnuContextWeightLow_Click(sender As Object, e As System.EventArgs)
        For Each thisPoint As Point In Points.Values
            'Identify selected points whose weight may be set
            If thisPoint.Selected AndAlso thisPoint.AllowSetWeight AndAlso thisPoint.Weight <> ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Low Then
                SetPointWeight(thisPoint, ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Low)
            End If
        Next
    End Sub 'mnuContextWeightLow_Click

    Private Sub mnuContextWeightNormal_Click(sender As Object, e As System.EventArgs)
        For Each thisPoint As Point In Points.Values
            'Identify selected points whose weight may be set
            If thisPoint.Selected AndAlso thisPoint.AllowSetWeight AndAlso thisPoint.Weight <> ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Normal Then
                SetPointWeight(thisPoint, ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Normal)
            End If
        Next
    End Sub 'mnuContextWeightNormal_Click

    Private Sub mnuContextWeightHigh_Click(sender As Object, e As System.EventArgs)
        For Each thisPoint As Point In Points.Values
            'Identify selected points whose weight may be set
            If thisPoint.Selected AndAlso thisPoint.AllowSetWeight AndAlso thisPoint.Weight <> ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.High Then
                SetPointWeight(thisPoint, ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.High)
            End If
        Next
    End Sub 'mnuContextWeightHigh_Click

    ''' <summary>
    ''' Sets the weight, then looks up the caller's key; a point missing from the reverse table gets
    ''' its weight changed without any event.
    ''' </summary>
    Private Sub SetPointWeight(ByVal graphPoint As Point, ByVal weight As ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions)

        'Set point weight to specified value
        graphPoint.Weight = weight

        'Fire weigth change event
        Dim key As Object = Me.PointKeys.Item(graphPoint)
        If Not key Is Nothing Then
            RaiseEvent OnPointWeightChange(key, weight)
        End If
    End Sub 'SetPointWeight
#End Region

#Region "Key handler"
    ''' <summary>
    ''' Ctrl+A calls SelectAllPoints and Delete calls DeleteSelectedPoints; other keys are ignored.
    ''' </summary>
    Private Sub KeyDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.A AndAlso e.Control) Then
            SelectAllPoints()
        ElseIf e.KeyCode = Keys.Delete Then
            DeleteSelectedPoints()
        End If
    End Sub 'KeyDownEventHandler

#End Region

#Region "Measure line menu"
    ''' <summary>
    ''' The drop-down item is identified by its index in the menu; index 0 is "Clear All Lines",
    ''' which empties every measuring line and redraws.
    ''' </summary>
    Private Sub HandleMeasureLineMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemIndex As Integer = DirectCast(sender, MenuItem).Index
        If itemIndex = 0 Then
            'Clear All Lines
            ClearMeasureLines()
            RefreshGraph()
        End If
    End Sub 'HandleMeasureLineMenu
#End Region


#End Region '==============================================================================================//

#Region "Main refresh methods"
    'Force a refresh of the current graph
    Public Sub RefreshGraph()
        ' Only invalidates; the drawing happens in the next Paint through Canvas_Paint and Redraw.
        ' Nothing happens while auto-redraw is off or before InitCanvas has created the canvas,
        ' which is also the case when InitControl skipped setup in design mode.
        If Me.m_AllowAutoRedraw AndAlso Not Me.m_Canvas Is Nothing Then
            Me.m_Canvas.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Invalidates only the given canvas area; Redraw still renders the whole graph offscreen, and
    ''' the paint is limited to the invalidated area.
    ''' </summary>
    Public Sub RefreshGraph(ByVal clipBounds As Rectangle)
        If Me.m_AllowAutoRedraw AndAlso Not Me.m_Canvas Is Nothing Then
            Me.m_Canvas.Invalidate(clipBounds)
        End If
    End Sub

    ''' <summary>
    ''' Double buffering: the whole graph is drawn into a canvas-sized bitmap and copied in one
    ''' call, so the screen never shows a half-drawn frame. Without a Graphics from a Paint event,
    ''' one is created from the canvas and disposed afterwards.
    ''' </summary>
    Private Sub Redraw(Optional eGraphics As Graphics = Nothing)
        Using tmpBmp As New Bitmap(Me.m_Canvas.Width, Me.m_Canvas.Height), tmpGraphics As Graphics = Graphics.FromImage(tmpBmp)

            DrawGraph(tmpGraphics, New Rectangle(0, 0, Me.m_Canvas.Width, Me.m_Canvas.Height))

            Dim disposeGraphics As Boolean = False
            If (eGraphics Is Nothing) Then
                disposeGraphics = True
                eGraphics = Me.m_Canvas.CreateGraphics()
            End If

            eGraphics.DrawImageUnscaled(tmpBmp, 0, 0)

            If (disposeGraphics) Then
                eGraphics.Dispose()
            End If
        End Using
    End Sub
#End Region '==============================================================================================//

#Region "Properties"
#Region "Simple properties"
    'Graph title
    Public Property Title() As String
        Get
            Return Me.m_Title
        End Get
        Set(ByVal Value As String)
            Me.m_Title = Value
            RefreshGraph()
        End Set
    End Property

    Public Property Subtitle() As String
        Get
            Return Me.m_Subtitle
        End Get
        Set(ByVal Value As String)
            Me.m_Subtitle = Value
            RefreshGraph()
        End Set
    End Property 'Subtitle


    ''' <summary>
    ''' Derived classes add points through AddGraphPoint; adding straight into this table bypasses
    ''' the reverse table and the change subscription.
    ''' </summary>
    Protected ReadOnly Property Points() As Hashtable
        Get
            Return Me.m_Points
        End Get
    End Property

    ''' <summary>
    ''' Point-to-key table read whenever events report keys.
    ''' </summary>
    Protected ReadOnly Property PointKeys() As Hashtable
        Get
            Return Me.m_PointKeys
        End Get
    End Property

    'Returns lines collection
    Public ReadOnly Property Lines() As Hashtable
        Get
            ' Callers add Line objects directly; a change to the table itself does not request a
            ' redraw.
            Return Me.m_Lines
        End Get
    End Property

    ''' <summary>
    ''' Entries must be Legend objects, because DisplayLegends casts each item with DirectCast.
    ''' </summary>
    Public ReadOnly Property Legends() As ArrayList
        Get
            Return Me.m_Legends
        End Get
    End Property

    Public Property LegendVisible() As Boolean
        Get
            Return Me.m_LegendVisible
        End Get
        Set(ByVal value As Boolean)
            Me.m_LegendVisible = value
            RefreshGraph()
        End Set
    End Property 'LegendVisible

    Public Property LegendOrientation() As DrawTextOrientation
        Get
            Return Me.m_LegendOrientation
        End Get
        Set(ByVal value As DrawTextOrientation)
            Me.m_LegendOrientation = value
            RefreshGraph()
        End Set
    End Property 'LegendOrientation

    Public Property ZoomLevelVisible() As Boolean
        Get
            Return Me.m_ZoomLevelVisible
        End Get
        Set(ByVal value As Boolean)
            Me.m_ZoomLevelVisible = value
            RefreshGraph()
        End Set
    End Property 'ZoomLevelVisible

    Public Property ZoomLevelOrientation() As DrawTextOrientation
        Get
            Return Me.m_ZoomLevelOrientation
        End Get
        Set(ByVal value As DrawTextOrientation)
            Me.m_ZoomLevelOrientation = value
            RefreshGraph()
        End Set
    End Property 'ZoomLevelOrientation

    'Margin settings
    Public Property BottomMargin() As Integer
        Get
            Return Me.m_BottomMargin
        End Get
        Set(ByVal Value As Integer)
            Me.m_BottomMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TopMargin() As Integer
        Get
            Return Me.m_TopMargin
        End Get
        Set(ByVal Value As Integer)
            Me.m_TopMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property LeftMargin() As Integer
        Get
            Return Me.m_LeftMargin
        End Get
        Set(ByVal Value As Integer)
            Me.m_LeftMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property RightMargin() As Integer
        Get
            Return Me.m_RightMargin
        End Get
        Set(ByVal Value As Integer)
            Me.m_RightMargin = Value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Setting a different value goes through UpdateScale about the current view centre, so the
    ''' axis ranges change too; setting the current value does nothing. The stored scale is the
    ''' value passed, even when it is not in ScaleLimits.
    ''' </summary>
    Public Property GraphScale() As Double
        Get
            Return m_GraphScale
        End Get
        Set(ByVal value As Double)
            If m_GraphScale <> value Then
                UpdateScale(value)
            End If
        End Set
    End Property 'Scale

    ''' <summary>
    ''' Percentage view of GraphScale: 250 sets a scale of 2.5.
    ''' </summary>
    Public Property GraphScalePercentage() As Double
        Get
            Return GraphScale * 100
        End Get
        Set(ByVal value As Double)
            GraphScale = value / 100
        End Set
    End Property 'GraphScalePercentage

    Public Property PointLineZoomMultiplier() As Integer
        Get
            Return Me.m_PointLineZoomMultiplier
        End Get
        Set(ByVal Value As Integer)
            Me.m_PointLineZoomMultiplier = Value
            RefreshGraph()
        End Set
    End Property 'PointLineZoomMultiplier

    'Gets or Sets the graph background color
    Public Property BackgroundColor() As Color
        Get
            Return Me.m_BackgroundColor
        End Get
        Set(ByVal Value As Color)
            Me.m_BackgroundColor = Value

            RefreshGraph()
        End Set
    End Property

    Public Property TitleColor() As Color
        Get
            Return Me.m_TitleColor
        End Get
        Set(ByVal Value As Color)
            Me.m_TitleColor = Value

            RefreshGraph()
        End Set
    End Property

    Public Property TitleFont() As Font
        Get
            Return Me.m_TitleFont
        End Get
        Set(ByVal Value As Font)
            Me.m_TitleFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property SubTitleColor() As Color
        Get
            Return Me.m_SubtitleColor
        End Get
        Set(ByVal Value As Color)
            Me.m_SubtitleColor = Value

            RefreshGraph()
        End Set
    End Property

    Public Property SubTitleFont() As Font
        Get
            Return Me.m_SubtitleFont
        End Get
        Set(ByVal Value As Font)
            Me.m_SubtitleFont = Value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Measuring lines in graph units; mouse handling adds lines and ClearMeasureLines empties the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property MeasureLines() As MeasureLineCollection
        Get
            Return Me.m_MeasureLineCollection
        End Get
    End Property

    ''' <summary>
    ''' The measuring-line style setters request no redraw; new values show on the next draw.
    ''' </summary>
    Public Property MeasureLineColor() As Color
        Get
            Return Me.m_MeasureLineColor
        End Get
        Set(ByVal value As Color)
            Me.m_MeasureLineColor = value
        End Set
    End Property

    Public Property MeasureLineWidth() As Integer
        Get
            Return Me.m_MeasureLineWidth
        End Get
        Set(ByVal value As Integer)
            Me.m_MeasureLineWidth = value
        End Set
    End Property

    Public Property MeasureLineTextColor() As Color
        Get
            Return Me.m_MeasureLineTextColor
        End Get
        Set(ByVal value As Color)
            Me.m_MeasureLineTextColor = value
        End Set
    End Property

    Public Property MeasureLineTextFont() As Font
        Get
            Return Me.m_MeasureLineTextFont
        End Get
        Set(ByVal value As Font)
            Me.m_MeasureLineTextFont = value
        End Set
    End Property

    Public Property MeasureLineTextBackColor() As Color
        Get
            Return Me.m_MeasureLineTextBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_MeasureLineTextBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Style of the printed notes; within this class only the print page handler draws notes, so no
    ''' redraw is requested.
    ''' </summary>
    Public Property PrintedNotesFont() As Font
        Get
            Return m_PrintedNotesFont
        End Get
        Set(ByVal Value As Font)
            Me.m_PrintedNotesFont = Value
        End Set
    End Property

    Public Property PrintedNotesColor() As Color
        Get
            Return m_PrintedNotesColor
        End Get
        Set(ByVal Value As Color)
            Me.m_PrintedNotesColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the toolbar's Visible flag; the Fill-docked canvas takes the freed space.
    ''' </summary>
    Public Property ShowToolbar() As Boolean
        Get
            Return Me.m_ToolBar.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.m_ToolBar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the mode updates the pushed state of the Zoom In, Zoom Out, Measure and Drag
    ''' buttons and the canvas cursor; setting the same mode does nothing.
    ''' </summary>
    Public Property PointerMode() As PointerModeOptions
        Get
            Return Me.m_PointerMode
        End Get
        Set(ByVal value As PointerModeOptions)
            If Me.m_PointerMode <> value Then
                Me.m_PointerMode = value

                Me.tbtnZoomIn.Pushed = (value = PointerModeOptions.ZoomIn)
                Me.tbtnZoomOut.Pushed = (value = PointerModeOptions.ZoomOut)
                Me.tbtnMeasureTool.Pushed = (value = PointerModeOptions.Measure)
                Me.tbtnDragTool.Pushed = (value = PointerModeOptions.Drag)

                Me.SetGraphCursor()
            End If
        End Set
    End Property 'PointerMode

    Public Property PointSelectionColor() As Color
        Get
            Return Me.m_PointSelectionColor
        End Get
        Set(ByVal value As Color)
            Me.m_PointSelectionColor = value
        End Set
    End Property 'PointSelectionColor

    ''' <summary>
    ''' Disabled points and lines are hidden when this is False and drawn at DimAlphaLevel alpha
    ''' when True; setting it requests no redraw.
    ''' </summary>
    Public Property DimDisabledObjects() As Boolean
        Get
            Return Me.m_DimDisabledObjects
        End Get
        Set(ByVal value As Boolean)
            Me.m_DimDisabledObjects = value
        End Set
    End Property

    ''' <summary>
    ''' Alpha from 0 to 255 for disabled items; Color.FromArgb throws outside that range, and
    ''' Canvas_Paint swallows the exception for that frame.
    ''' </summary>
    Public Property DimAlphaLevel() As Integer
        Get
            Return Me.m_DimAlphaLevel
        End Get
        Set(ByVal value As Integer)
            Me.m_DimAlphaLevel = value
        End Set
    End Property
#End Region '==============================================================================================//

#Region "Convenience properties"
    'Sets margin values for all four margins at once
    Public Property GlobalMargins() As Integer
        Get
            ' Returns only the top margin; the setter writes all four with one value, so the two
            ' agree after a set.
            Return Me.m_TopMargin
        End Get
        Set(ByVal Value As Integer)
            'Set to same value to be consistent with property get method behaviors
            Me.m_LeftMargin = Value
            Me.m_RightMargin = Value
            Me.m_BottomMargin = Value
            Me.m_TopMargin = Value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Sets the graph background and the control's BackColor; in the designer it also picks black
    ''' or white for the foreground by the same brightness test as InitDesignMode.
    ''' </summary>
    Public Property GlobalBackColors() As Color
        Get
            Return Me.BackgroundColor
        End Get
        Set(ByVal value As Color)
            Me.m_BackgroundColor = value
            Me.BackColor = value
            If DesignMode Then
                Dim ptColor As Color
                Dim r As Integer = value.R
                Dim g As Integer = value.G
                Dim b As Integer = value.B
                Dim rgb As Double = CDbl(r + g + b) / 3

                If rgb < 128 Then
                    ptColor = Color.White
                Else
                    ptColor = Color.Black
                End If

                ' Auto-redraw is off while GlobalForeColors runs, so its refresh is skipped and
                ' only the single RefreshGraph below fires.
                Me.m_AllowAutoRedraw = False
                Me.GlobalForeColors = ptColor
                Me.m_AllowAutoRedraw = True
            End If
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Applies one colour to the title, the subtitle, both axes' labels, units and lines, and the
    ''' grid.
    ''' </summary>
    Public Property GlobalForeColors() As Color
        Get
            Return Me.TitleColor
        End Get
        Set(ByVal value As Color)
            Me.m_TitleColor = value
            Me.m_SubtitleColor = value
            Me.m_XAxis.LabelColor = value
            Me.m_YAxis.LabelColor = value
            Me.m_XAxis.UnitColor = value
            Me.m_YAxis.UnitColor = value
            Me.m_XAxis.LineColor = value
            Me.m_YAxis.LineColor = value
            Me.m_Grid.Color = value
            RefreshGraph()
        End Set
    End Property 'GlobalFrontColors

    ''' <summary>
    ''' When False, DrawGraph shows only a gray fill and the toolbar is disabled.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return Me.m_Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Enabled = Value
            If (Me.m_ToolBar IsNot Nothing) Then Me.m_ToolBar.Enabled = Me.m_Enabled
            RefreshGraph()
        End Set
    End Property
#End Region '==============================================================================================//

#Region "Grid properties"
    'Returns grid object
    Public ReadOnly Property Grid() As Grid
        Get
            ' The grid object itself; changes made to it redraw through its ObjectChanged event.
            Return Me.m_Grid
        End Get
    End Property

    ''' <summary>
    ''' Chooses between the line styles and the mark styles in DrawAxisAndGrid; dashed and dotted
    ''' lines take the grid's own dash patterns.
    ''' </summary>
    Public Property GridStyle() As Grid.StyleOptions
        Get
            Return Me.m_Grid.Style
        End Get
        Set(ByVal Value As Grid.StyleOptions)
            Me.m_Grid.Style = Value
            RefreshGraph()
        End Set
    End Property

    Public Property GridColor() As Color
        Get
            Return Me.m_Grid.Color
        End Get
        Set(ByVal Value As Color)
            Me.m_Grid.Color = Value
            RefreshGraph()
        End Set
    End Property

    Public Property GridVisible() As Boolean
        Get
            Return Me.m_Grid.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.m_Grid.Visible = value
            RefreshGraph()
        End Set
    End Property
#End Region '==============================================================================================//

#Region "X Axis properties"
    ''' <summary>
    ''' The axis object itself; zooming rewrites its Origin and Maximum within the base range
    ''' captured at scale 1, so setting them directly while zoomed changes the visible window but
    ''' not the base range.
    ''' </summary>
    Public ReadOnly Property XAxis() As Axis
        Get
            Return Me.m_XAxis
        End Get
    End Property

    Public Property XAxisVisible() As Boolean
        Get
            Return Me.m_XAxis.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.m_XAxis.Visible = Value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Lower bound of the visible x range, moved by zooming; also the value of the first tick
    ''' label.
    ''' </summary>
    Public Property XAxisOrigin() As Double
        Get
            Return Me.m_XAxis.Origin()
        End Get
        Set(ByVal Value As Double)
            Me.m_XAxis.Origin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisMaximum() As Double
        Get
            Return Me.m_XAxis.Maximum()
        End Get
        Set(ByVal Value As Double)
            Me.m_XAxis.Maximum = Value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisTickLength() As Integer
        Get
            Return Me.m_XAxis.TickLength
        End Get
        Set(ByVal value As Integer)
            Me.m_XAxis.TickLength = value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Used as a whole tick count after CInt: it sizes the tick-position array, enables ticks and
    ''' grid when above 0, and, multiplied by a line's resolution, sets how many samples builder
    ''' lines take.
    ''' </summary>
    Public Property XAxisTickFreq() As Double
        Get
            Return Me.m_XAxis.TickFreq
        End Get
        Set(ByVal value As Double)
            Me.m_XAxis.TickFreq = value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Axis units between labelled ticks; divided by SubtickFreq, it is also the smallest rectangle
    ''' ZoomScreenRectangle accepts.
    ''' </summary>
    Public Property XAxisTickRange() As Double
        Get
            Return Me.m_XAxis.TickRange
        End Get
        Set(ByVal value As Double)
            Me.m_XAxis.TickRange = value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisSubtickLength() As Integer
        Get
            Return Me.m_XAxis.SubtickLength
        End Get
        Set(ByVal value As Integer)
            Me.m_XAxis.SubtickLength = value
            RefreshGraph()
        End Set
    End Property


    ''' <summary>
    ''' Subticks per tick interval; 1 or less draws none.
    ''' </summary>
    Public Property XAxisSubtickFreq() As Integer
        Get
            Return Me.m_XAxis.SubtickFreq
        End Get
        Set(ByVal value As Integer)
            Me.m_XAxis.SubtickFreq = value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisScale() As Axis.AxisScaleOptions
        Get
            Return Me.m_XAxis.Scale
        End Get
        Set(ByVal value As Axis.AxisScaleOptions)
            Me.m_XAxis.Scale = value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisLabel() As String
        Get
            Return Me.m_XAxis.Label
        End Get
        Set(ByVal Value As String)
            Me.m_XAxis.Label = Value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisLabelFont() As Font
        Get
            Return Me.m_XAxis.LabelFont
        End Get
        Set(ByVal value As Font)
            Me.m_XAxis.LabelFont = value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisLabelColor() As Color
        Get
            Return Me.m_XAxis.LabelColor
        End Get
        Set(ByVal value As Color)
            Me.m_XAxis.LabelColor = value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisUnitFont() As Font
        Get
            Return Me.m_XAxis.UnitFont
        End Get
        Set(ByVal Value As Font)
            Me.m_XAxis.UnitFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisUnitColor() As Color
        Get
            Return Me.m_XAxis.UnitColor
        End Get
        Set(ByVal Value As Color)
            Me.m_XAxis.UnitColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property XAxisLineColor() As Color
        Get
            Return Me.m_XAxis.LineColor
        End Get
        Set(ByVal Value As Color)
            Me.m_XAxis.LineColor = Value
            RefreshGraph()
        End Set
    End Property

#End Region '==============================================================================================//

#Region "Y Axis properties"
    ''' <summary>
    ''' Same as XAxis for the vertical axis; its values increase upward on screen.
    ''' </summary>
    Public ReadOnly Property YAxis() As Axis
        Get
            Return Me.m_YAxis
        End Get
    End Property

    Public Property YAxisVisible() As Boolean
        Get
            Return Me.m_YAxis.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.m_YAxis.Visible = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisOrigin() As Double
        Get
            Return Me.m_YAxis.Origin()
        End Get
        Set(ByVal Value As Double)
            Me.m_YAxis.Origin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisMaximum() As Double
        Get
            Return Me.m_YAxis.Maximum()
        End Get
        Set(ByVal Value As Double)
            Me.m_YAxis.Maximum = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickLength() As Integer
        Get
            Return Me.m_YAxis.TickLength
        End Get
        Set(ByVal value As Integer)
            Me.m_YAxis.TickLength = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickFreq() As Double
        Get
            Return Me.m_YAxis.TickFreq
        End Get
        Set(ByVal value As Double)
            Me.m_YAxis.TickFreq = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickRange() As Double
        Get
            Return Me.m_YAxis.TickRange
        End Get
        Set(ByVal value As Double)
            Me.m_YAxis.TickRange = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisSubtickLength() As Integer
        Get
            Return Me.m_YAxis.SubtickLength
        End Get
        Set(ByVal value As Integer)
            Me.m_YAxis.SubtickLength = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisSubtickFreq() As Integer
        Get
            Return Me.m_YAxis.SubtickFreq
        End Get
        Set(ByVal value As Integer)
            Me.m_YAxis.SubtickFreq = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisScale() As Axis.AxisScaleOptions
        Get
            Return Me.m_YAxis.Scale
        End Get
        Set(ByVal value As Axis.AxisScaleOptions)
            Me.m_YAxis.Scale = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabel() As String
        Get
            Return Me.m_YAxis.Label
        End Get
        Set(ByVal value As String)
            Me.m_YAxis.Label = value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabelFont() As Font
        Get
            Return Me.m_YAxis.LabelFont
        End Get
        Set(ByVal Value As Font)
            Me.m_YAxis.LabelFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabelColor() As Color
        Get
            Return Me.m_YAxis.LabelColor
        End Get
        Set(ByVal Value As Color)
            Me.m_YAxis.LabelColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YXaxisUnitFont() As Font
        Get
            Return Me.m_YAxis.UnitFont
        End Get
        Set(ByVal Value As Font)
            Me.m_YAxis.UnitFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisUnitColor() As Color
        Get
            Return Me.m_YAxis.UnitColor
        End Get
        Set(ByVal Value As Color)
            Me.m_YAxis.UnitColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLineColor() As Color
        Get
            Return Me.m_YAxis.LineColor
        End Get
        Set(ByVal value As Color)
            Me.m_YAxis.LineColor = value
            RefreshGraph()
        End Set
    End Property 'YAxisLineColor

    ''' <summary>
    ''' Default for the next print run; the options dialog in PrintDocument and PrintPreview shows
    ''' it and overwrites it when confirmed.
    ''' </summary>
    Public Property IsLegendPrinted() As Boolean
        Get
            Return Me.m_printLegend
        End Get
        Set(ByVal value As Boolean)
            Me.m_printLegend = value
        End Set
    End Property 'IsLegendPrinted

    Public Property IsDateTimePrinted() As Boolean
        Get
            Return Me.m_printDateTime
        End Get
        Set(ByVal value As Boolean)
            Me.m_printDateTime = value
        End Set
    End Property 'IsDateTimePrinted

    ''' <summary>
    ''' Notes printed centred under the title and subtitle; an empty string prints none.
    ''' </summary>
    Public Property PrintingNotes() As String
        Get
            Return Me.m_printingNotes
        End Get
        Set(ByVal value As String)
            Me.m_printingNotes = value
        End Set
    End Property
#End Region '==============================================================================================//

#End Region

End Class
