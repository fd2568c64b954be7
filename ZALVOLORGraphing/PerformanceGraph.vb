' Draws a live, scrolling multi-line performance chart on a double-buffered panel, samples its
' lines on a background thread, and prints or exports the same drawing. The monitoring loop in
' controlProcess appends a Timer timestamp to m_TimeGridTimeOffset, asks each line to SampleValue,
' then invalidates the plot area. The panel's Paint handler then renders through DrawGraph into an
' offscreen bitmap. DrawGraph calls its Draw helpers in a fixed order, because each text helper
' shrinks the shared workRect and DrawAxisAndGrid derives graphRect, which the buffer indicator
' and DrawLines then use. Running, Closing and the monitoring thread coordinate through
' lockThreadState, and printing and bitmap export reuse DrawGraph with another Graphics and
' rectangle.
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing.Printing
Public Class PerformanceGraph

#Region "Constants and Declarations"

    ''' <summary>
    ''' Anchor choices for DrawString. The Top and Bottom values place horizontal text, and
    ''' LeftCenter and RightCenter draw it rotated. DrawString gives LeftBottom, LeftTop,
    ''' RightBottom and RightTop no position, so they draw horizontally at 0,0, but it still shrinks
    ''' workRect for them when asked.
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
    ''' Each value is the sampling period in milliseconds: controlProcess sleeps for it less the
    ''' work time, and DrawGridLegend prints it with an ms suffix. VerySlow is 30000, Slow 2000,
    ''' Medium 1000, Fast 500 and Running 200. r500ms has the same value as Fast, so any Select Case
    ''' matches it under Fast.
    ''' </summary>
    Public Enum SampleRateOptions
        VerySlow = &H7530
        Slow = &H7D0
        Medium = &H3E8
        Fast = &H1F4
        Running = &HC8
        r500ms = Fast
    End Enum

    ''' <summary>
    ''' Values are seconds between standard time labels on the plot; DrawLines uses the number as a
    ''' Mod divisor on elapsed time, and None turns those labels off.
    ''' </summary>
    Public Enum TimeLegendFrequencyOptions
        None = 0
        Every15Sec = 15
        Every30Sec = 30
        Every60Sec = 60
    End Enum

    ''' <summary>
    ''' Raised from the monitoring thread after each sample, so handlers run off the UI thread;
    ''' totalSamples is the first line's Values length and samplesOnGraph is the count DrawLines
    ''' last fitted into the plot.
    ''' </summary>
    Public Event OnDataSample(ByVal sender As PerformanceGraph, ByVal totalSamples As Integer, ByVal samplesOnGraph As Integer)
    Public Event OnSampleRateChanged(ByVal sender As PerformanceGraph, ByVal rate As SampleRateOptions)
    ''' <summary>
    ''' Raised by DrawLines only when the presence of a user time marker inside the drawn range
    ''' changes.
    ''' </summary>
    Public Event OnMarkerVisible(ByVal sender As PerformanceGraph, ByVal visible As Boolean)
    Public Event OnRunStateChanged(ByVal sender As PerformanceGraph, ByVal running As Boolean)

    Private Const DEBUG_SHOWREGIONS As Boolean = False
    Public ReadOnly AXIS_INTERNAL_MARGIN As Integer = 4
    ''' <summary>
    ''' Cap on stored timestamps: once m_TimeGridTimeOffset reaches this length, controlProcess
    ''' drops the oldest VALUES_MAX_ADJUST entries in one block rather than shifting on every
    ''' sample. It is also the denominator of the buffer indicator.
    ''' </summary>
    Public Const VALUE_BUFFER_LEN As Integer = 36000
    Public Const VALUES_MAX_ADJUST As Integer = 1000

#End Region

#Region "Members"

#Region "Monitoring"

    ''' <summary>
    ''' All on-screen drawing targets this docked panel; RefreshGraph only invalidates it and its
    ''' Paint handler does the rendering.
    ''' </summary>
    Protected WithEvents pnlCanvas As BufferedPanel = New BufferedPanel
    ''' <summary>
    ''' StartMonitor replaces this thread with a new one once it has stopped, because a Thread
    ''' object cannot be started a second time.
    ''' </summary>
    Private controlEntry As ThreadStart = AddressOf Me.controlProcess
    Private controlThread As New Thread(controlEntry)
    ''' <summary>
    ''' Guards m_IsRunning and isClosing, which the UI thread writes and the monitoring loop polls
    ''' on every pass.
    ''' </summary>
    Private lockThreadState As New Object
    ''' <summary>
    ''' When True the monitoring loop exits at its next check; StopMonitor sets it and only
    ''' StartMonitor clears it again, on a restart.
    ''' </summary>
    Private isClosing As Boolean = False
    Private Const DEFAULT_BODY_MARGIN As Integer = 10
    Private Const DEFAULT_TEXT_MARGIN As Integer = 5

    Private m_SampleRate As SampleRateOptions = SampleRateOptions.Medium
    Private m_IsRunning As Boolean = False

    Private timeIndexStart As Integer = 0
    Private timeIndexEnd As Integer = 0

    ''' <summary>
    ''' Pixel offset of the vertical grid lines, advanced by m_TimeGridStep per sample and wrapped
    ''' at m_TimeGridWidth so the grid scrolls left in step with the data.
    ''' </summary>
    Private m_TimeGridScroll As Integer = 0
    ''' <summary>
    ''' Number of samples DrawLines last placed on screen; reported through OnDataSample and used by
    ''' ClearTimeMarkerVisible to find the visible range.
    ''' </summary>
    Private m_TimeGridDisplaySamples As Integer = 0
    ''' <summary>
    ''' Sample count, read from the first line's Values length after each sample; in live mode it is
    ''' the index just past the newest sample.
    ''' </summary>
    Private m_timeGridTotalSamples As Integer = 0
    ''' <summary>
    ''' Timer reading of the first sample; every time label is an offset from it.
    ''' </summary>
    Private m_TimeGridTimeStart As Double
    ''' <summary>
    ''' One Timer reading, in seconds since midnight, per sample, in the same index order as each
    ''' line's Values, so DrawLines can label a sample by its index.
    ''' </summary>
    Private m_TimeGridTimeOffset() As Double
    Private m_TimeGridWidth As Integer = 40
    ''' <summary>
    ''' Pixels that each sample moves the plot horizontally; also the grid scroll increment.
    ''' </summary>
    Private m_TimeGridStep As Integer = 2

    Private m_TimeAxisVisible As Boolean = True
    Private m_TimeMarkerVisible As Boolean = False
    ''' <summary>
    ''' Sample indices at which DrawLines draws a red vertical marker; entries set to -1 never match
    ''' and act as cleared slots.
    ''' </summary>
    Private m_TimeMarkerPosition() As Integer

    ''' <summary>
    ''' 0 means live mode, which follows the newest sample; any other value is the sample count
    ''' treated as the right edge of the plot while scrolled back.
    ''' </summary>
    Private m_HScrollPagePosition As Integer = 0

#End Region

#Region "General Properties"

    Private m_Lines As New PerformanceGraphLineCollection
    ''' <summary>
    ''' Index into m_Lines of the line whose label and scale drive the Y axis and which is drawn
    ''' three times as thick.
    ''' </summary>
    Private m_SelectedLineIndex As Integer = 0
    Private m_TimeLegendFrequency As TimeLegendFrequencyOptions = TimeLegendFrequencyOptions.Every60Sec

    ''' <summary>
    ''' Timestamps copied from m_TimeGridTimeOffset: the last sample before each resume of sampling.
    ''' DrawLines gives those samples a start/end label.
    ''' </summary>
    Private m_StartStopChangedPosition() As Double
    ''' <summary>
    ''' Timestamps of the last sample taken before each SampleRate change; DrawLines forces a time
    ''' label at those samples.
    ''' </summary>
    Private m_TimeScaleChangedPosition() As Double
#End Region

#Region "Design Properties"

    Private m_Title As String = ""
    Private m_BottomMargin As Integer = DEFAULT_BODY_MARGIN
    Private m_TopMargin As Integer = DEFAULT_BODY_MARGIN
    Private m_LeftMargin As Integer = DEFAULT_BODY_MARGIN
    Private m_RightMargin As Integer = DEFAULT_BODY_MARGIN
    Private m_BackgroundColor As Color = Color.White

    Private m_TitleFont As Font = New Font("Tahoma", 12, FontStyle.Bold, GraphicsUnit.Point)
    Private m_TitleColor As Color = Color.Black

    Private m_PrintedNotesFont As New Font("Tahoma", 10, FontStyle.Regular, GraphicsUnit.Point)
    Private m_PrintedNotesColor As Color = Color.Black


    Private m_ShowLegend As Boolean = True
    Private m_LegendOrientation As DrawTextOrientation = DrawTextOrientation.BottomCenter
    Private m_LegendColor As Color = Color.SteelBlue
    Private m_LegendFont As Font = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)

    Private m_TimeLegendColor As Color = Color.SteelBlue
    Private m_TimeLegendFont As Font = New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point)

    Private m_BufferIndicatorEnabled As Boolean = False
    Private m_BufferIndicatorSize As Size = New Size(100, 10)
    Private m_BufferIndicatorColor As Color = Color.SkyBlue
    Private m_BufferIndicatorBorder As Integer = 2
#End Region

    Private WithEvents m_Grid As New Grid
    ''' <summary>
    ''' The axis starts at 0 to 100; selecting a line, or a range update from the selected line,
    ''' overwrites its scale.
    ''' </summary>
    Private WithEvents m_YAxis As Axis = New Axis("", 0, 100)
    Private m_Enabled As Boolean = True

    ''' <summary>
    ''' Drawing state that DrawGraph sets and that every Draw helper and DrawString reads; it refers
    ''' to whatever Graphics and rectangle the latest DrawGraph call used.
    ''' </summary>
    Private g As Graphics
    Private mainRect As Rectangle
    Private drawRect As Rectangle
    ''' <summary>
    ''' Space still free for drawing; it is reset from drawRect for each render and shrunk by each
    ''' text block that is placed.
    ''' </summary>
    Private workRect As Rectangle
    ''' <summary>
    ''' Plot area inside the axes, computed by DrawAxisAndGrid; controlProcess invalidates just this
    ''' area after each sample.
    ''' </summary>
    Protected graphRect As Rectangle
    ''' <summary>
    ''' The Paint handler skips drawing while this is False, which keeps Redraw from being entered
    ''' twice; GlobalBackColors also clears it while it sets the foreground color.
    ''' </summary>
    Private allowAutoRedraw As Boolean = True

#Region "Printing"
    Friend WithEvents PrintDocument1 As New PrintDocument
    Friend WithEvents PrintPreviewDialog1 As New PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As New PageSetupDialog
    Friend WithEvents PrintDialog1 As New PrintDialog

    ''' <summary>
    ''' Page settings applied by SetPrinterSettings. Margins are whole inches and height and width
    ''' are inches, with landscape Letter paper and one-inch margins as the defaults.
    ''' </summary>
    Private m_printSettings_Landscape As Boolean = True
    Private m_printSettings_MarginRight As Integer = 1
    Private m_printSettings_MarginLeft As Integer = 1
    Private m_printSettings_MarginTop As Integer = 1
    Private m_printSettings_MarginBottom As Integer = 1
    Private m_printSettings_Kind As PaperKind = PaperKind.Letter
    Private m_printSettings_Height As Single = 11
    Private m_printSettings_Width As Single = 8.5
    Private m_printSettings_CustomName As String = ""
    Private m_printDateTime As Boolean = True
    Private m_printLegend As Boolean = True
    Private m_printingNotes As String = ""
#End Region

#End Region

#Region "Construction"
    ''' <summary>
    ''' The canvas is created before the monitoring thread starts, because that thread invalidates
    ''' pnlCanvas. The thread then idles, sleeping one period per pass, until Running is set True,
    ''' since m_IsRunning starts False.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateDrawingCanvas()
        StartMonitor()

        InitPrinting()
    End Sub

    ''' <summary>
    ''' A resize needs a full repaint because drawRect, workRect and graphRect are all recomputed
    ''' from the panel size.
    ''' </summary>
    Private Sub PerformanceGraph_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RefreshGraph()
    End Sub

#End Region

#Region "Properties"

#Region "State Observers"

    Public Property Running() As Boolean
        Get
            SyncLock lockThreadState
                Return m_IsRunning
            End SyncLock
        End Get
        Set(ByVal Value As Boolean)
            Dim isRunningNew As Boolean
            Dim runStateChanged As Boolean = False

            ' The flag is changed under the lock, but the thread is started or stopped outside it.
            ' The monitoring loop takes the same lock to read Running and Closing, so holding it
            ' while StopMonitor joins would block that loop.
            SyncLock lockThreadState
                If m_IsRunning <> Value Then
                    m_IsRunning = Value
                    runStateChanged = True
                End If
                isRunningNew = m_IsRunning
            End SyncLock

            If isRunningNew Then
                StartMonitor()
                ' Starting records the latest timestamp as a start/stop boundary for the labels in
                ' DrawLines.
                Me.RecordStartStopChange()
            Else
                StopMonitor()
                ' StopMonitor leaves Closing True, so the conditional raise below is skipped after
                ' a stop; this raise is what reports the stop.
                RaiseEvent OnRunStateChanged(Me, isRunningNew)
            End If

            ' Reports only an actual change and only while Closing is False, which after the
            ' branches above means a start.
            If runStateChanged And Not Me.Closing Then RaiseEvent OnRunStateChanged(Me, isRunningNew)
        End Set
    End Property


    Private Property Closing() As Boolean
        Get
            SyncLock lockThreadState
                Return isClosing
            End SyncLock
        End Get
        Set(ByVal Value As Boolean)
            SyncLock lockThreadState
                isClosing = Value
            End SyncLock
        End Set
    End Property

    Public Property SampleRate() As SampleRateOptions
        Get
            Return m_SampleRate
        End Get
        Set(ByVal Value As SampleRateOptions)
            If m_SampleRate <> Value Then
                ' The boundary is recorded before the new rate applies, so it marks the last
                ' sample taken at the old rate.
                RecordTimeScaleChange()
                m_SampleRate = Value
                RaiseEvent OnSampleRateChanged(Me, m_SampleRate)
                RefreshGraph()
            End If
        End Set
    End Property

    Public Property TimeLegendFrequency() As TimeLegendFrequencyOptions
        Get
            Return m_TimeLegendFrequency
        End Get
        Set(ByVal value As TimeLegendFrequencyOptions)
            m_TimeLegendFrequency = value
        End Set
    End Property

    Public ReadOnly Property TimeGridTimeStart() As Double
        Get
            Return m_TimeGridTimeStart
        End Get
    End Property

    Public ReadOnly Property TimeGridTimeOffset() As Double()
        Get
            Return m_TimeGridTimeOffset
        End Get
    End Property

    Public Property TimeGridWidth() As Integer
        Get
            Return m_TimeGridWidth
        End Get
        Set(ByVal Value As Integer)
            m_TimeGridWidth = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TimeGridStep() As Integer
        Get
            Return m_TimeGridStep
        End Get
        Set(ByVal Value As Integer)
            m_TimeGridStep = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TimeAxisVisible() As Boolean
        Get
            Return m_TimeAxisVisible
        End Get
        Set(ByVal Value As Boolean)
            m_TimeAxisVisible = Value
        End Set
    End Property

    Public Property TimeMarkerVisible() As Boolean
        Get
            Return m_TimeMarkerVisible
        End Get
        Set(ByVal Value As Boolean)
            m_TimeMarkerVisible = Value
        End Set
    End Property

    Public Property TimeMarkerPosition() As Integer()
        Get
            Return m_TimeMarkerPosition
        End Get
        Set(ByVal Value As Integer())
            m_TimeMarkerPosition = Value
        End Set
    End Property

#End Region

    Public ReadOnly Property Lines() As PerformanceGraphLineCollection
        Get
            Return m_Lines
        End Get
    End Property

    Public Property SelectedLineIndex() As Integer
        Get
            Return m_SelectedLineIndex
        End Get
        Set(ByVal Value As Integer)
            If m_SelectedLineIndex <> Value Then
                m_SelectedLineIndex = Value
                RefreshGraph()
            End If
        End Set
    End Property

    Public Property SelectedLine() As PerformanceGraphLine
        Get
            ' Returns Nothing when there are no lines or when the stored index is past the end of
            ' the collection.
            Dim result As PerformanceGraphLine = Nothing

            If m_Lines.Count > 0 And m_SelectedLineIndex < m_Lines.Count Then
                result = m_Lines.Item(m_SelectedLineIndex)
            End If

            Return result
        End Get
        Set(ByVal Value As PerformanceGraphLine)
            ' Moves the selection to the given line and copies its Maximum, Minimum and
            ' ScaleTickFreq onto the Y axis; with no lines the call is ignored.
            If m_Lines.Count > 0 Then
                m_SelectedLineIndex = m_Lines.IndexOf(Value)
                YAxis.Maximum = Value.Maximum
                YAxis.Origin = Value.Minimum
                YAxis.TickFreq = Value.ScaleTickFreq
                RefreshGraph()
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
            RefreshGraph()
        End Set
    End Property

    Public Property BottomMargin() As Integer
        Get
            Return m_BottomMargin
        End Get
        Set(ByVal Value As Integer)
            m_BottomMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TopMargin() As Integer
        Get
            Return m_TopMargin
        End Get
        Set(ByVal Value As Integer)
            m_TopMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property LeftMargin() As Integer
        Get
            Return m_LeftMargin
        End Get
        Set(ByVal Value As Integer)
            m_LeftMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property RightMargin() As Integer
        Get
            Return m_RightMargin
        End Get
        Set(ByVal Value As Integer)
            m_RightMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property BackgroundColor() As Color
        Get
            Return m_BackgroundColor
        End Get
        Set(ByVal Value As Color)
            m_BackgroundColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TitleColor() As Color
        Get
            Return m_TitleColor
        End Get
        Set(ByVal Value As Color)
            m_TitleColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TitleFont() As Font
        Get
            Return m_TitleFont
        End Get
        Set(ByVal Value As Font)
            m_TitleFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property PrintedNotesColor() As Color
        Get
            Return m_PrintedNotesColor
        End Get
        Set(ByVal Value As Color)
            m_PrintedNotesColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property PrintedNotesFont() As Font
        Get
            Return m_PrintedNotesFont
        End Get
        Set(ByVal Value As Font)
            m_PrintedNotesFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property ShowLegend() As Boolean
        Get
            Return m_ShowLegend
        End Get
        Set(ByVal Value As Boolean)
            m_ShowLegend = Value
            RefreshGraph()
        End Set
    End Property

    Public Property LegendOrientation() As DrawTextOrientation
        Get
            Return m_LegendOrientation
        End Get
        Set(ByVal Value As DrawTextOrientation)
            m_LegendOrientation = Value
            RefreshGraph()
        End Set
    End Property

    Public Property LegendColor() As Color
        Get
            Return m_LegendColor
        End Get
        Set(ByVal Value As Color)
            m_LegendColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property LegendFont() As Font
        Get
            Return m_LegendFont
        End Get
        Set(ByVal Value As Font)
            m_LegendFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TimeLegendColor() As Color
        Get
            Return m_TimeLegendColor
        End Get
        Set(ByVal Value As Color)
            m_TimeLegendColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property TimeLegendFont() As Font
        Get
            Return m_TimeLegendFont
        End Get
        Set(ByVal Value As Font)
            m_TimeLegendFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property IsLegendPrinted() As Boolean
        Get
            Return m_printLegend
        End Get
        Set(ByVal Value As Boolean)
            m_printLegend = Value
        End Set
    End Property

    Public Property IsDateTimePrinted() As Boolean
        Get
            Return m_printDateTime
        End Get
        Set(ByVal Value As Boolean)
            m_printDateTime = Value
        End Set
    End Property

    Public Property PrintingNotes() As String
        Get
            Return m_printingNotes
        End Get
        Set(ByVal Value As String)
            m_printingNotes = Value
        End Set
    End Property

    Public Property BufferIndicatorEnabled() As Boolean
        Get
            Return m_BufferIndicatorEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_BufferIndicatorEnabled = Value
            RefreshGraph()
        End Set
    End Property

    Public Property BufferIndicatorColor() As Color
        Get
            Return m_BufferIndicatorColor
        End Get
        Set(ByVal Value As Color)
            m_BufferIndicatorColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property BufferIndicatorBorder() As Integer
        Get
            Return m_BufferIndicatorBorder
        End Get
        Set(ByVal Value As Integer)
            m_BufferIndicatorBorder = Value
            RefreshGraph()
        End Set
    End Property

    Public Property BufferIndicatorSize() As Size
        Get
            Return m_BufferIndicatorSize
        End Get
        Set(ByVal Value As Size)
            m_BufferIndicatorSize = Value
            RefreshGraph()
        End Set
    End Property

    Public ReadOnly Property Grid() As Grid
        Get
            Return m_Grid
        End Get
    End Property

    Public Property GridStyle() As Grid.StyleOptions
        Get
            Return m_Grid.Style
        End Get
        Set(ByVal Value As Grid.StyleOptions)
            m_Grid.Style = Value
            RefreshGraph()
        End Set
    End Property

    Public Property GridColor() As Color
        Get
            Return m_Grid.Color
        End Get
        Set(ByVal Value As Color)
            m_Grid.Color = Value
            RefreshGraph()
        End Set
    End Property

    Public Property GridVisible() As Boolean
        Get
            Return m_Grid.Visible
        End Get
        Set(ByVal Value As Boolean)
            m_Grid.Visible = Value
            RefreshGraph()
        End Set
    End Property

    Public ReadOnly Property YAxis() As Axis
        Get
            Return m_YAxis
        End Get
    End Property

    Public Property YAxisVisible() As Boolean
        Get
            Return m_YAxis.Visible
        End Get
        Set(ByVal Value As Boolean)
            m_YAxis.Visible = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisOrigin() As Double
        Get
            Return m_YAxis.Origin
        End Get
        Set(ByVal Value As Double)
            m_YAxis.Origin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisMaximum() As Double
        Get
            Return m_YAxis.Maximum
        End Get
        Set(ByVal Value As Double)
            m_YAxis.Maximum = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickLength() As Integer
        Get
            Return m_YAxis.TickLength
        End Get
        Set(ByVal Value As Integer)
            m_YAxis.TickLength = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickFreq() As Double
        Get
            Return m_YAxis.TickFreq
        End Get
        Set(ByVal Value As Double)
            m_YAxis.TickFreq = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisTickRange() As Double
        Get
            Return m_YAxis.TickRange
        End Get
        Set(ByVal Value As Double)
            m_YAxis.TickRange = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisSubtickLength() As Integer
        Get
            Return m_YAxis.SubtickLength
        End Get
        Set(ByVal Value As Integer)
            m_YAxis.SubtickLength = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisSubtickFreq() As Integer
        Get
            Return m_YAxis.SubtickFreq
        End Get
        Set(ByVal Value As Integer)
            m_YAxis.SubtickFreq = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisScale() As Axis.AxisScaleOptions
        Get
            Return m_YAxis.Scale
        End Get
        Set(ByVal Value As Axis.AxisScaleOptions)
            m_YAxis.Scale = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabel() As String
        Get
            Return m_YAxis.Label
        End Get
        Set(ByVal Value As String)
            m_YAxis.Label = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabelFont() As Font
        Get
            Return m_YAxis.LabelFont
        End Get
        Set(ByVal Value As Font)
            m_YAxis.LabelFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLabelColor() As Color
        Get
            Return m_YAxis.LabelColor
        End Get
        Set(ByVal Value As Color)
            m_YAxis.LabelColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YXaxisUnitFont() As Font
        Get
            Return m_YAxis.UnitFont
        End Get
        Set(ByVal Value As Font)
            m_YAxis.UnitFont = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisUnitColor() As Color
        Get
            Return m_YAxis.UnitColor
        End Get
        Set(ByVal Value As Color)
            m_YAxis.UnitColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property YAxisLineColor() As Color
        Get
            Return m_YAxis.LineColor
        End Get
        Set(ByVal Value As Color)
            m_YAxis.LineColor = Value
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' Setting applies one value to all four margins; reading returns only the top margin.
    ''' </summary>
    Public Property GlobalMargins() As Integer
        Get
            Return m_TopMargin
        End Get
        Set(ByVal Value As Integer)
            m_LeftMargin = Value
            m_RightMargin = Value
            m_BottomMargin = Value
            m_TopMargin = Value
            RefreshGraph()
        End Set
    End Property

    Public Property GlobalBackColors() As Color
        Get
            Return BackgroundColor
        End Get
        Set(ByVal Value As Color)
            Dim newFore As Color

            ' Also sets the control's own BackColor. In the designer the title color is switched
            ' to white or black by the mean of R, G and B: 30, 60 and 90 average 60, which is
            ' below 128, so white is chosen.
            m_BackgroundColor = Value
            BackColor = Value

            If Me.DesignMode Then
                'use a reasonable contrast for TitleColor 
                If ((CInt(Value.R) + Value.G + Value.B) / 3) < 128 Then
                    newFore = Color.White
                Else
                    newFore = Color.Black
                End If

                ' allowAutoRedraw is cleared around the nested setter, so any Paint arriving
                ' meanwhile is skipped and the RefreshGraph below repaints once.
                allowAutoRedraw = False
                GlobalForeColors = newFore
                allowAutoRedraw = True
            End If

            RefreshGraph()
        End Set
    End Property

    Public Property GlobalForeColors() As Color
        Get
            Return TitleColor
        End Get
        Set(ByVal Value As Color)
            m_TitleColor = Value
            RefreshGraph()
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' When False, DrawGraph fills the area grey and draws nothing else.
            m_Enabled = Value
            RefreshGraph()
        End Set
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Adding through this method, rather than through Lines.Add directly, also subscribes to the
    ''' line's range updates so the Y axis follows the selected line.
    ''' </summary>
    Public Sub AddLine(ByVal line As PerformanceGraphLine)
        Lines.Add(line)
        AddHandler line.OnRangeUpdate, AddressOf Me.OnLineRangeUpdate
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Only the selected line's new range is copied to the Y axis; each of the two setters triggers
    ''' its own refresh.
    ''' </summary>
    Private Sub OnLineRangeUpdate(ByVal line As PerformanceGraphLine)
        If Object.ReferenceEquals(line, Me.SelectedLine) Then
            Me.YAxisMaximum = line.Maximum
            Me.YAxisOrigin = line.Minimum
        End If
    End Sub

    Private Sub StartMonitor()
        ' First start of the thread created with the field.
        If controlThread.ThreadState = Threading.ThreadState.Unstarted Then
            controlThread.Start()
        ElseIf controlThread.ThreadState = Threading.ThreadState.Stopped _
        Or controlThread.ThreadState = Threading.ThreadState.Aborted Then
            ' Closing is cleared before the new thread starts, otherwise the new loop would exit
            ' on its first check.
            Me.Closing = False
            If Not Me.Running Then Me.Running = True
            controlEntry = AddressOf Me.controlProcess
            controlThread = New Thread(controlEntry)
            controlThread.Start()
        End If
        ' Every call pauses 100 ms, whether or not a thread was started.
        Threading.Thread.Sleep(100)
    End Sub

    Private Sub StopMonitor()
        ' Setting Closing makes the loop finish its current pass and leave. Join waits only when
        ' the thread reports the Running state; a thread asleep between samples reports
        ' WaitSleepJoin instead and is not joined here.
        Me.Closing = True
        If controlThread.ThreadState = Threading.ThreadState.Running Then
            controlThread.Join()
        End If
        Threading.Thread.Sleep(100)
        controlThread.Abort()
        ' When called from the Running setter the flag is already False, so this does not enter
        ' the setter again.
        If Me.Running Then Me.Running = False
    End Sub

    Private Sub controlProcess()
        Dim currentTime As Double
        Dim elapsedTime As Integer
        Dim i As Integer
        Dim currentValues() As Double
        Dim timeGridTotalSamplesFirst As PerformanceGraphLine

        ' Each pass is one sampling period; Closing is polled through the lock so that StopMonitor
        ' can end the loop.
        While Not Me.Closing

            ' The Timer reading, in seconds with a fractional part, is both the sample's timestamp
            ' and the start of the work timing.
            currentTime = Microsoft.VisualBasic.Timer

            If Me.Running Then
                ' With a width of 40 and a step of 2 the offset runs 2, 4, ... 40 and then back to
                ' 2. The vertical lines therefore shift 2 pixels left per sample and the pattern
                ' repeats every 20 samples.
                If m_TimeGridScroll >= m_TimeGridWidth Then
                    m_TimeGridScroll = m_TimeGridStep
                Else
                    m_TimeGridScroll += m_TimeGridStep
                End If

                ' The first sample fixes m_TimeGridTimeStart; later labels measure elapsed time
                ' from it.
                If m_TimeGridTimeOffset Is Nothing Then
                    m_TimeGridTimeStart = currentTime
                    ReDim m_TimeGridTimeOffset(0)
                Else
                    i = m_TimeGridTimeOffset.Length

                    ' At the cap the oldest 1000 timestamps are dropped in one copy: 36000 entries
                    ' become the 35000 newest plus one new slot, 35001 in all. Below the cap the
                    ' array grows by one slot for the new timestamp.
                    If i >= VALUE_BUFFER_LEN Then
                        i -= VALUES_MAX_ADJUST
                        ReDim currentValues(i)
                        Array.Copy(m_TimeGridTimeOffset, VALUES_MAX_ADJUST, currentValues, 0, i)
                        m_TimeGridTimeOffset = currentValues
                    Else
                        ReDim Preserve m_TimeGridTimeOffset(i)
                    End If
                End If

                ' The new timestamp always goes into the last slot, whichever branch ran.
                m_TimeGridTimeOffset(m_TimeGridTimeOffset.Length - 1) = currentTime

                If Me.m_Lines.Count > 0 Then
                    For idx As Integer = 0 To Me.m_Lines.Count - 1
                        Dim l As PerformanceGraphLine = Me.m_Lines.Item(idx)
                        ' Each line is locked on its own object while it samples, so other code
                        ' that locks the same line cannot interleave with SampleValue.
                        SyncLock l
                            l.SampleValue()
                        End SyncLock
                    Next

                    ' The first line alone supplies the sample count; if its Values is Nothing, no
                    ' count is taken and no event is raised.
                    timeGridTotalSamplesFirst = Me.m_Lines.Item(0)
                    If Not timeGridTotalSamplesFirst.Values Is Nothing Then
                        m_timeGridTotalSamples = timeGridTotalSamplesFirst.Values.Length
                        RaiseEvent OnDataSample(Me, m_timeGridTotalSamples, Me.m_TimeGridDisplaySamples)
                    End If
                End If

                ' Only the plot area is invalidated, and only in live mode; while scrolled back
                ' the view does not move.
                If Me.m_HScrollPagePosition = 0 Then RefreshGraph(Me.graphRect)
            End If

            ' Timer restarts at midnight, so a negative difference is corrected by one day of
            ' 86400 seconds.
            Dim workTime As Double = Microsoft.VisualBasic.Timer - currentTime
            If workTime < 0 Then workTime += 86400
            ' The sleep is the period less the work: at 1000 ms with 0.12 s of work it sleeps 880
            ' ms, and if the work exceeds the period it does not sleep at all.
            elapsedTime = Me.m_SampleRate - (1000 * workTime)
            If (elapsedTime > 0) Then Threading.Thread.Sleep(elapsedTime)
        End While
    End Sub

    Private Sub CreateDrawingCanvas()
        pnlCanvas = New BufferedPanel
        Me.Controls.Add(pnlCanvas)
        ' BringToFront keeps the panel above the control's other children, and Fill docking ties
        ' its size to the control.
        pnlCanvas.BringToFront()
        pnlCanvas.Dock = DockStyle.Fill
    End Sub

    Public Sub RefreshGraph()
        ' Both overloads only invalidate; the drawing happens later on the UI thread in the
        ' panel's Paint handler.
        pnlCanvas.Invalidate()
    End Sub

    Public Sub RefreshGraph(ByVal clipRect As Rectangle)
        pnlCanvas.Invalidate(clipRect)
    End Sub

    Private Function CanvasRectangle() As Rectangle
        Return New Rectangle(pnlCanvas.Left, pnlCanvas.Top, pnlCanvas.Width, pnlCanvas.Height)
    End Function

    Private Sub pnlCanvas_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCanvas.Paint
        ' The flag stops a second Redraw while one is in progress; rendering errors are swallowed
        ' so painting does not raise.
        If allowAutoRedraw Then
            allowAutoRedraw = False
            Try
                Redraw(e.Graphics)
            Catch ex As Exception
            End Try
            allowAutoRedraw = True
        End If
    End Sub

    ''' <summary>
    ''' Renders a whole frame into a bitmap the size of the panel and copies it in one call, so the
    ''' screen never shows a partly drawn graph. With no Graphics given it creates one for the panel
    ''' and disposes it afterwards; a Graphics passed in belongs to the caller. A zero-sized panel
    ''' makes the Bitmap constructor throw, which the outer Catch absorbs.
    ''' </summary>
    Private Sub Redraw(Optional ByVal eGraphics As Graphics = Nothing)
        Try
            Using b As Bitmap = New Bitmap(pnlCanvas.Width, pnlCanvas.Height)
                Using bGraphics As Graphics = Graphics.FromImage(b)

                    ' showLinesLegend is False here, so the on-screen graph never shows the color
                    ' legend; only printing and export can ask for it.
                    DrawGraph(bGraphics, New Rectangle(0, 0, b.Width, b.Height), False)
                    Dim DelGraphics As Boolean = False
                    If eGraphics Is Nothing Then
                        DelGraphics = True
                        eGraphics = pnlCanvas.CreateGraphics
                    End If
                    eGraphics.DrawImageUnscaled(b, 0, 0)
                    If DelGraphics Then
                        eGraphics.Dispose()
                    End If
                End Using
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' g, mainRect and drawRect are kept in fields because every helper reads them. drawRect is
    ''' mainRect less the four margins: a 400 by 300 area at 0,0 with margins of 10 gives (10, 10,
    ''' 380, 280).
    ''' </summary>
    Private Sub DrawGraph(ByVal g As Graphics, ByVal mainRect As Rectangle, Optional ByVal showLinesLegend As Boolean = False, Optional ByVal showDateTime As Boolean = False, Optional ByVal printingNotes As String = "")
        Me.mainRect = mainRect
        Me.g = g
        Me.drawRect = New Rectangle(m_LeftMargin + mainRect.Left, m_TopMargin + mainRect.Top, mainRect.Width - m_LeftMargin - m_RightMargin, mainRect.Height - m_TopMargin - m_BottomMargin)

        g.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        If m_Enabled Then
            g.Clear(m_BackgroundColor)
        Else
            g.Clear(Color.Gray)
            Return
        End If

        ' workRect must be reset before any text is placed, because each call below with
        ' adjustWorkingRect trims it.
        SetWorkingRect()

        ' Order matters: the date, title and notes stack downward from the top, the Y label takes
        ' a strip on the left, and the legends take the bottom. Only then is the remaining space
        ' handed to the axes. The buffer indicator and the lines need the graphRect that
        ' DrawAxisAndGrid sets.
        If showDateTime Then DrawDateTime()
        DrawTitle()
        DrawPrintingNotes(printingNotes)
        DrawYAxisLabel()

        If showLinesLegend Then DrawLinesLegend()
        DrawGridLegend()
        DrawAxisAndGrid()

        DrawBufferIndicator()

        DrawLines()
    End Sub

    Private Sub SetWorkingRect()
        'Make a scratch area that is the size of the total 
        'area in which we are allowed to draw.
        workRect = New Rectangle(drawRect.X, drawRect.Y, drawRect.Width, drawRect.Height)
    End Sub

    Private Sub DrawDateTime()
        ' Uses the printed-notes font and color at the top left, and pushes the remaining space
        ' down just as the title does.
        Dim dateTimeText As String = Now.ToLongDateString & " " & Now.ToLongTimeString

        DrawString(dateTimeText, m_PrintedNotesFont, m_PrintedNotesColor, workRect, DrawTextOrientation.TopLeft, , True)
    End Sub

    Private Sub DrawTitle()
        If m_Title <> "" Then DrawString(m_Title, m_TitleFont, m_TitleColor, workRect, DrawTextOrientation.TopCenter, , True)
    End Sub

    Private Sub DrawPrintingNotes(ByVal notes As String)
        If notes <> "" Then
            DrawString(notes, m_PrintedNotesFont, m_PrintedNotesColor, workRect, DrawTextOrientation.TopCenter, , True)
        End If
    End Sub

    Private Sub DrawYAxisLabel()
        Dim label As String
        If m_Lines.Count > 0 Then
            If Me.SelectedLine Is Nothing Then Exit Sub
            ' The label comes from the selected line rather than from the Y axis's own Label; it
            ' is drawn rotated along the left edge and narrows workRect by its text height plus 5.
            label = Me.SelectedLine.Label
            If label <> "" Then
                DrawString(label, YAxisLabelFont, YAxisLabelColor, workRect, DrawTextOrientation.LeftCenter, , True)
            End If
        End If
    End Sub

    Private Sub DrawLinesLegend()
        ' Entries are measured and drawn left to right into a scratch bitmap the size of workRect,
        ' starting at x 5 with 5 pixels between entries; currentY ends as the tallest text height
        ' plus 4. Only the used strip is then copied, centered at the bottom of workRect: a strip
        ' 300 wide in a workRect 500 wide at X 10 lands at X 110.
        Dim bm As Bitmap = New Bitmap(workRect.Width, workRect.Height)
        Dim gp As Graphics = Graphics.FromImage(bm)
        Dim currentX As Single = 5
        Dim currentY As Single = 0
        Dim maxY As Single
        Dim distX As Single
        Dim distY As Single
        Dim legendText As String
        Dim count As Single

        legendText = "Color Legend: "
        distX = gp.MeasureString(legendText, Me.LegendFont).Width
        distY = gp.MeasureString(legendText, Me.LegendFont).Height
        Dim BrushText As System.Drawing.SolidBrush = New SolidBrush(Me.LegendColor)
        gp.DrawString(legendText, Me.LegendFont, BrushText, currentX, CType(2, System.Single))
        BrushText.Dispose()

        currentX += distX + 5
        currentY = Math.Max(distY + 4, currentY)

        For Each p As PerformanceGraphLine In Lines
            If p.Visible Then
                count += 1
                distX = gp.MeasureString(p.Label, Me.LegendFont).Width
                distY = gp.MeasureString(p.Label, Me.LegendFont).Height
                BrushText = New SolidBrush(p.Color)
                gp.DrawString(p.Label, Me.LegendFont, BrushText, currentX, CType(2, System.Single))
                BrushText.Dispose()
                currentX += distX + 5
                currentY = Math.Max(distY + 4, currentY)
            End If
        Next

        gp.Dispose()

        ' With no visible lines nothing is copied and workRect keeps its size, even though the
        ' caption was drawn into the scratch bitmap.
        If count > 0 Then
            Dim bmRect As Rectangle = New Rectangle(0, 0, CType(currentX, Integer), CType(currentY, Integer))
            Dim legendRect As Rectangle = New Rectangle(CType((workRect.X + ((workRect.Width - currentX) / 2)), Integer), CType(((workRect.Y + workRect.Height) - currentY), Integer), CType(currentX, Integer), CType(currentY, Integer))
            g.DrawImage(bm, legendRect, bmRect, Drawing.GraphicsUnit.Pixel)

            ' The strip's height plus 5 is taken from the bottom so the axes are laid out above
            ' the legend.
            workRect.Height -= currentY + 5
        End If

        bm.Dispose()


    End Sub

    Private Sub DrawGridLegend()
        If ShowLegend Then
            Dim legendText As String = String.Empty

            ' A rate outside the five named values leaves the name empty.
            Select Case m_SampleRate
                Case SampleRateOptions.Fast
                    legendText = "Fast"
                Case SampleRateOptions.Medium
                    legendText = "Medium"
                Case SampleRateOptions.Running
                    legendText = "Running"
                Case SampleRateOptions.Slow
                    legendText = "Slow"
                Case SampleRateOptions.VerySlow
                    legendText = "Long"
            End Select

            ' Grid width in ms is the number of samples per grid cell times the period: 1000 ms
            ' with a width of 40 and a step of 2 gives 20 samples per cell, so 20000 ms.
            legendText += " - Sample rate: " & m_SampleRate & " ms; Grid width:  " & (m_SampleRate * m_TimeGridWidth) / m_TimeGridStep & " ms"

            DrawString(legendText, LegendFont, LegendColor, workRect, m_LegendOrientation, , True)
        End If
    End Sub

    ''' <summary>
    ''' Lays out the plot from what remains of workRect, draws both axes, the tick labels and the
    ''' grid, and sets graphRect for the helpers that run after it.
    ''' </summary>
    Private Sub DrawAxisAndGrid()
        Dim YAxisVlines() As Single
        Dim YAxisHlines() As Single

        Dim p1, p2, p3, p4 As PointF
        Dim p1Vy As PointF
        Dim p2Hx As PointF
        Dim p3Vx As PointF

        Dim PVy As Pen
        Dim PHx As Pen

        Dim BrushText As SolidBrush
        Dim YAxisText As SizeF
        Dim YAxisTextMax As SizeF
        Dim YAxisTextHalf As SizeF
        Dim YAxisTextDelta As SizeF
        Dim YAxisTextMargin As Single
        Dim YAxisGridHalfHeight As Single

        Dim pStartY As Single
        Dim YAxisTickDist As Single
        Dim YAxisTickCount As Integer
        Dim YAxisValueDelta As Double
        Dim YAxisValueStart As Double

        Dim YAxisSubticksX As Single
        Dim YAxisSubticksY As Single
        Dim YAxisSubticksDist As Single

        Dim XAxisTicksX() As Single
        Dim XAxisSubticksY As Single

        Dim idxScroll As Integer
        Dim i As Integer
        Dim boolTextDrawn As Boolean = False
        Dim lastDrawnY As Single = 0.0
        Dim selectedPerformanceGraphLine As PerformanceGraphLine = Nothing

        ' Tick labels are drawn only when a valid line is selected; without one the axis hugs the
        ' left edge and no label space is reserved.
        If m_Lines.Count > 0 AndAlso m_SelectedLineIndex < m_Lines.Count Then
            selectedPerformanceGraphLine = CType(m_Lines.Item(m_SelectedLineIndex), PerformanceGraphLine)
            boolTextDrawn = True
        End If

        YAxisText = New SizeF(0, 0)
        YAxisTextHalf = New SizeF(0, 0)
        If boolTextDrawn Then
            ' Label width is reserved by measuring "0." followed by the maximum, "0.100" for 100.
            ' Half the label height is left above the top tick so that the top label fits.
            YAxisTextHalf = g.MeasureString("0." & YAxis.Maximum, YAxis.UnitFont)
        End If

        If boolTextDrawn Then
            p1 = New PointF(workRect.X + YAxisTextHalf.Width + YAxis.TickLength + YAxis.AxisInternalMargin, CType((workRect.Y + (0.5 * YAxisTextHalf.Height)), Single))
        Else
            p1 = New PointF(workRect.X + YAxis.AxisInternalMargin, workRect.Y)
        End If

        ' Despite its name this is the plot width: what remains to the right of the Y axis, less
        ' one sample step.
        YAxisTickDist = (workRect.Width - (p1.X - workRect.X)) - m_TimeGridStep
        p1Vy = New PointF(p1.X, CType((workRect.Y + workRect.Height) - YAxis.AxisInternalMargin, Single))

        p2Hx = New PointF(p1.X + YAxisTickDist, p1Vy.Y)
        p3Vx = New PointF(p1Vy.X, p1Vy.Y)

        ' graphRect spans from the top of the Y axis to the right end of the X axis; both axes are
        ' drawn along its left and bottom edges.
        Me.graphRect = New Rectangle(CType(p1.X, Integer), CType(p1.Y, Integer), CType((p2Hx.X - p3Vx.X), Integer), CType((p1Vy.Y - p1.Y), Integer))

        PVy = New Pen(YAxis.LineColor)
        g.DrawLine(PVy, p1, p1Vy)
        g.DrawLine(PVy, p3Vx, p2Hx)
        PVy.Dispose()

#Region "Y Axis"

        pStartY = 0
        ' TickFreq, rounded to an integer, is the number of intervals, so TickFreq + 1 tick lines
        ' are drawn; 0 or less skips ticks and labels, and the line styles then draw only the top
        ' horizontal.
        YAxisTickCount = CType(YAxis.TickFreq, Integer)
        YAxisValueDelta = YAxis.TickRange
        YAxisValueStart = YAxis.Origin
        ReDim YAxisHlines(YAxisTickCount)

        If YAxisTickCount > 0 Then
            PVy = New Pen(YAxis.UnitColor)
            BrushText = New SolidBrush(YAxis.UnitColor)

            pStartY = 0
            For i = 0 To YAxisTickCount
                ' Ticks are spread evenly from top to bottom, with index 0 at the top. With
                ' TickFreq 5, TickRange 20 and origin 0 the labels read 100, 80, 60, 40, 20, 0
                ' downwards.
                Dim y As Single = CType(p1.Y + (i * (p1Vy.Y - p1.Y) / YAxisTickCount), Single)
                YAxisHlines(i) = y

                If YAxis.Visible Then
                    Try
                        g.DrawLine(PVy, CType(p1.X - YAxis.TickLength, Single), y, CType(p1.X, Single), y)
                    Catch ex As Exception
                    End Try
                End If

                Dim sAxisValue As String = YAxisOrigin + ((YAxisTickCount - i) * YAxisValueDelta)
                Dim axisValueTextSize As SizeF = g.MeasureString(sAxisValue, YAxis.UnitFont)
                Dim axisValueTextPoint As PointF = New PointF(CType(p1.X - YAxis.TickLength - axisValueTextSize.Width - 1, Single), CType(y - axisValueTextSize.Height / 2, Single))
                ' A label is skipped when it would start above the bottom of the last one drawn,
                ' so crowded ticks drop labels instead of overlapping.
                If boolTextDrawn AndAlso YAxis.Visible AndAlso lastDrawnY < axisValueTextPoint.Y Then
                    g.DrawString(sAxisValue, YAxis.UnitFont, BrushText, axisValueTextPoint)
                    lastDrawnY = axisValueTextPoint.Y + axisValueTextSize.Height
                End If

                ' Subticks fill the gap between the previous tick and this one, so the first tick,
                ' with pStartY still 0, gets none; SubtickFreq 4 puts 3 marks at quarter spacing.
                If (pStartY > 0) And YAxis.SubtickFreq > 1 Then
                    Dim y1 As Single
                    Dim yDist As Single
                    yDist = (y - pStartY) / YAxis.SubtickFreq
                    For stC As Integer = 1 To YAxis.SubtickFreq - 1
                        y1 = pStartY + (stC * yDist)
                        If boolTextDrawn And YAxis.Visible Then
                            g.DrawLine(PVy, CType(p1.X - YAxis.SubtickLength, Single), y1, CType(p1.X, Single), y1)
                        End If
                    Next
                End If
                pStartY = y
            Next

            PVy.Dispose()
            BrushText.Dispose()
        End If

#End Region

        If Me.Grid.Visible Then

            ' The number of vertical grid lines is the plot width over the grid width, rounded to
            ' an integer: 600 / 40 gives 15.
            Dim xAxistickCount As Integer = CType(graphRect.Width / m_TimeGridWidth, Integer)
            ReDim XAxisTicksX(xAxistickCount - 1)
            Dim x As Integer

            ' In live mode the lines start at the scroll offset so they move with the data; while
            ' scrolled back they are fixed, starting at the plot's left edge.
            If m_HScrollPagePosition = 0 Then
                x = m_TimeGridWidth - m_TimeGridScroll
            Else
                x = 0
            End If

            For idxScroll = 0 To xAxistickCount - 1
                XAxisTicksX(idxScroll) = graphRect.X + CType(x, Single)
                ' Positions past the right end are pinned to it rather than drawn outside the
                ' plot.
                If XAxisTicksX(idxScroll) > p2Hx.X Then XAxisTicksX(idxScroll) = p2Hx.X
                x += CType(m_TimeGridWidth, Single)
            Next


            ' The line styles draw full-height verticals when the time axis is shown, plus one
            ' more at the right edge, and full-width horizontals at each Y tick when the axis is
            ' visible. Dots and Crosshairs mark only the intersections, with crosshair arms 4
            ' pixels long.
            Select Case GridStyle
            Case Grid.StyleOptions.SolidLines, Grid.StyleOptions.DashedLines, Grid.StyleOptions.DottedLines
                PHx = New Pen(m_Grid.Color, 1.0F)
                Select Case Me.Grid.Style
                Case Grid.StyleOptions.DashedLines
                    PHx.DashPattern = Me.Grid.DashedLinePenStyle
                Case Grid.StyleOptions.DottedLines
                    PHx.DashPattern = Me.Grid.DottedLinePenStyle
                End Select
                If m_TimeAxisVisible Then
                    For idxScroll = 0 To xAxistickCount - 1
                        Dim xx As Single = XAxisTicksX(idxScroll)
                        Dim yTop As Single = p1.Y
                        Dim yBottom As Single = p1Vy.Y
                        Try
                            g.DrawLine(PHx, xx, yTop, xx, yBottom)
                        Catch ex As Exception
                        End Try
                    Next

                    g.DrawLine(PHx, CType(p2Hx.X, Single), CType(p1.Y, Single), CType(p2Hx.X, Single), CType(p1Vy.Y, Single))
                End If
                If YAxis.Visible Then
                    For stC As Integer = 0 To YAxisTickCount
                        Dim xp1 As Single = p3Vx.X
                        Dim xp2 As Single = p2Hx.X
                        Dim yy As Single = YAxisHlines(stC)
                        Try
                            g.DrawLine(PHx, xp1, yy, xp2, yy)
                        Catch ex As Exception
                        End Try
                    Next
                End If
                PHx.Dispose()
            Case Grid.StyleOptions.Dots, Grid.StyleOptions.Crosshairs
                PHx = New Pen(m_Grid.Color, 1.0F)
                For idxScroll = 0 To xAxistickCount - 1
                    For stC As Integer = 0 To YAxisTickCount
                        Dim x1 As Single = CType(XAxisTicksX(idxScroll), Single)
                        Dim y1 As Single = CType(YAxisHlines(stC), Single)
                        Select Case Me.Grid.Style
                        Case Grid.StyleOptions.Dots

                            g.DrawEllipse(PHx, x1, y1, 1.0F, 1.0F)
                        Case Grid.StyleOptions.Crosshairs

                            Dim cr As Single = 4.0F
                            g.DrawLine(PHx, x1 - cr, y1, x1 + cr, y1)
                            g.DrawLine(PHx, x1, y1 - cr, x1, y1 + cr)
                        End Select
                    Next
                Next
                PHx.Dispose()

            Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows how full the timestamp buffer is: 9000 of 36000 entries fills 25 pixels of a 100-pixel
    ''' bar. The box sits 5 pixels in from the top-left corner of graphRect.
    ''' </summary>
    Private Sub DrawBufferIndicator()
        If Me.BufferIndicatorEnabled AndAlso Not Me.TimeGridTimeOffset Is Nothing Then
            Dim bufferPercent As Double = Me.TimeGridTimeOffset.Length / VALUE_BUFFER_LEN
            Dim BufferRect As New Rectangle(Me.graphRect.X + 5, Me.graphRect.Y + 5, Me.m_BufferIndicatorSize.Width, Me.m_BufferIndicatorSize.Height)
            Dim bufferFillRect As New Rectangle(Me.graphRect.X + 5, Me.graphRect.Y + 5, Convert.ToInt32(Me.m_BufferIndicatorSize.Width * bufferPercent), Me.m_BufferIndicatorSize.Height)
            Dim BufferPen As New Pen(Me.m_BufferIndicatorColor, Me.BufferIndicatorBorder)
            Dim BufferBrush As New SolidBrush(Me.m_BufferIndicatorColor)

            g.DrawRectangle(BufferPen, BufferRect)
            g.FillRectangle(BufferBrush, bufferFillRect)
            BufferPen.Dispose()
            BufferBrush.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Plots the newest sample at the right edge and steps left by m_TimeGridStep for each older
    ''' sample, drawing at most as many samples as fit the plot width.
    ''' </summary>
    Private Sub DrawLines()

        If m_Lines.Count = 0 Then Exit Sub

        Dim currentLine As PerformanceGraphLine = Me.m_Lines.Item(0)
        Dim totalSamplesTemp As Integer
        Dim workingPoint As System.Drawing.Point
        Dim timeChange As Double
        Dim moduloTime As Double

        ' The first line alone decides how many samples exist; while scrolled back, the scroll
        ' position stands in for that count.
        If Not currentLine Is Nothing Then
            If Not currentLine.Values Is Nothing Then
                If m_HScrollPagePosition = 0 Then
                    totalSamplesTemp = m_timeGridTotalSamples
                Else
                    totalSamplesTemp = m_HScrollPagePosition
                End If
            End If
        End If

        ' Points that fit are the plot width over the step, 600 / 2 = 300; the draw count is the
        ' smaller of that and the sample count, and it is published in m_TimeGridDisplaySamples.
        Dim numPoints As Integer = CType(graphRect.Width / m_TimeGridStep, Integer)
        Dim boolDrawPoint As Integer

        If totalSamplesTemp > numPoints Then
            boolDrawPoint = numPoints
        Else
            boolDrawPoint = totalSamplesTemp
        End If

        m_TimeGridDisplaySamples = boolDrawPoint

        ' With no samples nothing is drawn and the clip region is left untouched.
        If boolDrawPoint = 0 Then Exit Sub

        Dim selectedPerformanceGraphLine As PerformanceGraphLine = Nothing

        If m_Lines.Count > 0 AndAlso m_SelectedLineIndex < m_Lines.Count Then
            selectedPerformanceGraphLine = CType(m_Lines.Item(m_SelectedLineIndex), PerformanceGraphLine)
        End If

#Region "Draw lines"
        Dim lineThickness As Integer = 1
        Dim pLineThatColor As SolidBrush
        pLineThatColor = New SolidBrush(Me.m_TimeLegendColor)

        Dim pRect As Region
        ' Clipping to graphRect keeps thick lines and centered time labels inside the plot; the
        ' earlier clip is restored at the end.
        pRect = New Region(New RectangleF(graphRect.X, graphRect.Y, graphRect.Width, graphRect.Height))
        Dim currentClip As Region
        currentClip = g.Clip
        g.Clip = pRect

        Dim firstTimeThruMultipleGraphLine As Boolean = True
        ' Standard time labels and time markers are drawn only on the pass over the first visible
        ' line with non-null Values, because both flags are cleared at the end of that pass.
        Dim drawStandardTimeMarkers As Boolean = m_TimeLegendFrequency <> TimeLegendFrequencyOptions.None

        ' Becomes True if any user marker index falls in the drawn range; after the first drawn
        ' line it is compared with TimeMarkerVisible.
        Dim drawTimeMarker As Boolean = False

        For Each graphLine As PerformanceGraphLine In m_Lines
            If Not graphLine.Values Is Nothing Then
                If graphLine.Visible Then
                    lineThickness = graphLine.Thickness
                    ' The selected line is drawn at three times its thickness.
                    If Object.ReferenceEquals(graphLine, selectedPerformanceGraphLine) Then
                        lineThickness = 3 * lineThickness
                    End If

                    Dim pLine As Pen = New Pen(graphLine.Color, lineThickness)
                    Dim pLineBelow As Pen = New Pen(graphLine.BelowThresholdColor, lineThickness)
                    Dim pLineAbove As Pen = New Pen(graphLine.AboveThresholdColor, lineThickness)
                    Dim pLinePath As New Drawing2D.GraphicsPath

                    Dim boolConnect As Boolean = False
                    For gridPosition As Integer = 0 To boolDrawPoint - 1
                        Dim unscrollIndex As Integer
                        Dim value As Double
                        Dim xActual As Single
                        Dim yActual As Single

                        Try

                            ' gridPosition 0 is the newest sample: with 500 samples it maps to
                            ' index 499 at the right edge, and position 1 maps to index 498, one
                            ' step to the left. Indices past this line's own length are clamped to
                            ' its last value.
                            unscrollIndex = totalSamplesTemp - gridPosition - 1

                            If unscrollIndex > graphLine.Values.Length - 1 Then unscrollIndex = graphLine.Values.Length - 1

                            value = graphLine.Values(unscrollIndex)
                            xActual = CType(graphRect.X + graphRect.Width - (gridPosition * m_TimeGridStep), Single)
                            ' Equals treats NaN as equal to NaN, so this is a NaN test; a NaN
                            ' sample leaves the previous y in place, and later boolConnect is
                            ' reset so the line shows a gap.
                            If Not value.Equals(Single.NaN) Then
                                ' Scales between the line's Minimum and the Y axis Maximum, with
                                ' larger values higher: graphRect Y 20, height 200, Minimum 0,
                                ' Maximum 100 and a value of 25 give 220 - 50 = 170.
                                yActual = CType((graphRect.Height + graphRect.Y) - ((graphRect.Height * (value - graphLine.Minimum)) / (YAxis.Maximum - graphLine.Minimum)), Single)
                            End If

                        Catch ex As Exception
                        End Try

                        ' User markers are drawn only during the first drawn line, so each one
                        ' appears once however many lines there are.
                        If firstTimeThruMultipleGraphLine AndAlso Not (TimeMarkerPosition Is Nothing) Then
                            For Each timeMarkerValue As Integer In TimeMarkerPosition
                                If timeMarkerValue = unscrollIndex Then
                                    'we have one at this position
                                    Dim p As Pen = Pens.Red
                                    g.DrawLine(p, xActual, CType(graphRect.Y, Single), xActual, CType((graphRect.Y + graphRect.Height), Single))
                                    drawTimeMarker = True
                                End If
                            Next
                        End If

                        If Not value.Equals(Single.NaN) Then
                            If boolConnect Then
                                Dim drawingPen As Pen = pLine

                                ' Each segment runs from the newer point to this older one and
                                ' takes the color for this point's value: above HighThreshold,
                                ' below LowThreshold, or the normal color in between.
                                If value > graphLine.HighThreshold Then
                                    drawingPen = pLineAbove
                                ElseIf value < graphLine.LowThreshold Then
                                    drawingPen = pLineBelow
                                End If

                                g.DrawLine(drawingPen, CType(workingPoint.X, Single), CType(workingPoint.Y, Single), xActual, yActual)
                            Else
                                If Me.Lines.Count > 6 AndAlso graphLine Is Me.Lines.Item(6) AndAlso gridPosition > 5 AndAlso graphLine.ValidSamples > 3 Then
                                End If
                            End If

                            workingPoint = New System.Drawing.Point(CType(xActual, Integer), CType(yActual, Integer))
                            boolConnect = True
                        Else
                            boolConnect = False
                        End If

                        'Handle time markers
                        Try
                            ' A label is needed when this sample is a recorded scale-change point,
                            ' is index 0, or crosses a multiple of the label frequency since the
                            ' previous sample. With 15 s, an elapsed time of 29.6 s (remainder
                            ' 14.6) followed by 30.4 s (remainder 0.4) labels this sample.
                            If drawStandardTimeMarkers Then

                                Dim MarkerNeeded As Boolean = False

                                If unscrollIndex < Me.TimeGridTimeOffset.Length Then
                                    timeChange = Me.TimeGridTimeOffset(unscrollIndex) - Me.TimeGridTimeStart
                                    moduloTime = timeChange Mod CType(Me.m_TimeLegendFrequency, Integer)

                                    If Not Me.m_TimeScaleChangedPosition Is Nothing Then
                                        For Each d As Double In Me.m_TimeScaleChangedPosition
                                            If d = Me.TimeGridTimeOffset(unscrollIndex) Then
                                                MarkerNeeded = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If

                                If Not MarkerNeeded Then
                                    If unscrollIndex > 0 Then
                                        MarkerNeeded = (Me.TimeGridTimeOffset(unscrollIndex - 1) - Me.TimeGridTimeStart) Mod CType(Me.m_TimeLegendFrequency, Integer) > moduloTime
                                    Else
                                        MarkerNeeded = True
                                    End If
                                End If

                                If MarkerNeeded Then
                                    ' Elapsed time is shown as minutes:seconds with two-digit
                                    ' seconds, so 125.7 s becomes 2:05.
                                    Dim minutes As String = Math.Floor(timeChange / 60).ToString
                                    Dim seconds As String = Math.Floor(timeChange Mod 60).ToString.PadLeft(2, "0")
                                    Dim timeText As String = minutes & ":" & seconds
                                    Dim sizeText As SizeF = g.MeasureString(timeText, m_TimeLegendFont)
                                    Dim xText As Single = xActual - (sizeText.Width / 2)
                                    Dim yText As Single = CType(graphRect.Y, Single)
                                    g.DrawString(timeText, m_TimeLegendFont, pLineThatColor, xText, yText)

                                ElseIf ((unscrollIndex < Me.TimeGridTimeOffset.Length) AndAlso Not Me.m_StartStopChangedPosition Is Nothing) Then

                                    ' Otherwise a resume point gets a two-line label: the recorded
                                    ' sample's time, then the next sample's time, falling back to
                                    ' the same time when no next sample exists.
                                    For Each d As Double In Me.m_StartStopChangedPosition
                                        If d = Me.TimeGridTimeOffset(unscrollIndex) Then
                                            MarkerNeeded = True
                                            Exit For
                                        End If
                                    Next

                                    If MarkerNeeded Then
                                        Dim startMinutes As String = Math.Floor(timeChange / 60).ToString
                                        Dim startSeconds As String = Math.Floor(timeChange Mod 60).ToString.PadLeft(2, "0")
                                        Dim text As String = startMinutes & ":" & startSeconds

                                        Try
                                            timeChange = Me.TimeGridTimeOffset(unscrollIndex + 1) - Me.TimeGridTimeStart
                                        Catch ex As Exception
                                            timeChange = Me.TimeGridTimeOffset(unscrollIndex) - Me.TimeGridTimeStart
                                        End Try

                                        Dim endMinutes As String = Math.Floor(timeChange / 60).ToString
                                        Dim endSeconds As String = Math.Floor(timeChange Mod 60).ToString.PadLeft(2, "0")
                                        text &= "/" & vbCrLf & endMinutes & ":" & endSeconds

                                        Dim sizeText As SizeF = g.MeasureString(text, m_TimeLegendFont)
                                        Dim xText As Single = xActual - (sizeText.Width / 2)
                                        Dim yText As Single = CType(graphRect.Y, Single)
                                        g.DrawString(text, m_TimeLegendFont, pLineThatColor, xText, yText)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next

                    pLine.Dispose()
                    pLineBelow.Dispose()
                    pLineAbove.Dispose()

                    ' OnMarkerVisible is raised only when the marker state differs from the stored
                    ' flag.
                    If drawTimeMarker <> Me.TimeMarkerVisible Then
                        Me.TimeMarkerVisible = drawTimeMarker
                        RaiseEvent OnMarkerVisible(Me, Me.TimeMarkerVisible)
                    End If

                    firstTimeThruMultipleGraphLine = False
                    drawStandardTimeMarkers = False
                End If
            End If
        Next

        pLineThatColor.Dispose()
        g.Clip = currentClip
#End Region

    End Sub

    ''' <summary>
    ''' Places text at an anchor in rect and can remove the space it took from workRect so the next
    ''' element is placed past it. The returned size is measured with rect's size as the layout
    ''' limit, so long text is measured as wrapped.
    ''' </summary>
    Protected Function DrawString(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal rect As Rectangle, Optional ByVal orientation As DrawTextOrientation = DrawTextOrientation.TopCenter, Optional ByVal symbol As Point.StyleOptions = Point.StyleOptions.None, Optional ByVal adjustWorkingRect As Boolean = False) As SizeF
        Dim b As SolidBrush = New SolidBrush(color)
        Dim x As Single
        Dim y As Single
        Dim useVeritcal As Boolean = False
        Dim size As SizeF = New SizeF(CType(rect.Width, Single), CType(rect.Height, Single))
        Dim measuredSize As SizeF = g.MeasureString(text, font, size)

        Select Case orientation
            Case DrawTextOrientation.TopLeft
                x = CType(rect.X, Single)
                y = CType(rect.Y, Single)

            Case DrawTextOrientation.TopCenter
                ' With rect X 10, width 380 and text 100 wide, x is 150.
                x = CType(rect.X + (rect.Width - measuredSize.Width) / 2, Single)
                y = CType(rect.Y, Single)

            Case DrawTextOrientation.TopRight
                x = CType((rect.Width - measuredSize.Width), Single)
                y = CType(rect.Y, Single)

            Case DrawTextOrientation.BottomLeft
                x = CType(rect.X, Single)
                y = CType(rect.Y + rect.Height, Single) - measuredSize.Height

            Case DrawTextOrientation.BottomCenter
                x = CType(rect.X + (rect.Width - measuredSize.Width) / 2, Single)
                y = CType(rect.Y + rect.Height, Single) - measuredSize.Height

            Case DrawTextOrientation.BottomRight
                x = CType((rect.Width - measuredSize.Width), Single)
                y = CType(rect.Y + rect.Height, Single) - measuredSize.Height

            Case DrawTextOrientation.LeftCenter
                x = CType(rect.X, Single)
                ' Rotated text runs upward from y, which is chosen to center it: rect Y 10, height
                ' 200 and text 80 wide give y 150, so the text spans 150 up to 70 around the
                ' middle at 110.
                y = CType(rect.Y + rect.Height, Single) - ((rect.Height - measuredSize.Width) / 2)
                useVeritcal = True

            Case DrawTextOrientation.RightCenter
                x = CType(rect.X + rect.Width, Single) - measuredSize.Height
                y = CType(rect.Y + rect.Height, Single) - ((rect.Height - measuredSize.Width) / 2)
                useVeritcal = True

            Case DrawTextOrientation.LeftBottom
            Case DrawTextOrientation.LeftTop
            Case DrawTextOrientation.RightBottom
            Case DrawTextOrientation.RightTop
        End Select

        If useVeritcal Then
            ' A 270 degree rotation sends a point (x, y) to (y, -x), and the added translation (x
            ' - y, x + y) moves it back to (x, y), so the text starts exactly at the anchor. The
            ' transform is reset at once so later drawing is not rotated.
            g.RotateTransform(270, Drawing.Drawing2D.MatrixOrder.Append)
            g.TranslateTransform(x - y, x + y, Drawing.Drawing2D.MatrixOrder.Append)
            g.DrawString(text, font, b, x, y)
            g.ResetTransform()
        Else
            g.DrawString(text, font, b, x, y)
        End If

        ' Top anchors move workRect down and shorten it by the text height plus 5, and bottom
        ' anchors only shorten it. Left anchors shift it right by the height plus 5, because the
        ' height is the rotated text's width on screen, and right anchors only narrow it. A title
        ' 19.3 pixels high removes 24.
        If adjustWorkingRect Then
            Select Case orientation
                Case DrawTextOrientation.TopCenter, DrawTextOrientation.TopLeft, DrawTextOrientation.TopRight
                    workRect.Y += CType(measuredSize.Height + 5, Integer)
                    workRect.Height -= CType(measuredSize.Height + 5, Integer)

                Case DrawTextOrientation.BottomCenter, DrawTextOrientation.BottomLeft, DrawTextOrientation.BottomRight
                    workRect.Height -= CType(measuredSize.Height + 5, Integer)

                Case DrawTextOrientation.LeftCenter, DrawTextOrientation.LeftBottom, DrawTextOrientation.LeftTop
                    workRect.X += CType(measuredSize.Height + 5, Integer)
                    workRect.Width -= CType(measuredSize.Height + 5, Integer)

                Case DrawTextOrientation.RightCenter, DrawTextOrientation.RightBottom, DrawTextOrientation.RightTop
                    workRect.Width -= CType(measuredSize.Height + 5, Integer)
            End Select
        End If

        b.Dispose()

        Return measuredSize
    End Function

#End Region

#Region "Public functions"
    ''' <summary>
    ''' With no position, the current sample count is used; the marker shows only once samples
    ''' exist. Markers are only ever appended, so an entry's index stays valid for ClearTimeMarker.
    ''' </summary>
    Public Sub SetTimeMarker(Optional ByVal position As Integer = -1)

        If Me.m_timeGridTotalSamples > 0 Then
            Me.TimeMarkerVisible = True
        Else
            Me.TimeMarkerVisible = False
        End If

        If position = -1 Then
            position = Me.m_timeGridTotalSamples
        End If

        If Me.TimeMarkerPosition Is Nothing Then
            ReDim Me.TimeMarkerPosition(0)
            Me.TimeMarkerPosition(0) = position
        Else
            ReDim Preserve Me.TimeMarkerPosition(Me.TimeMarkerPosition.Length)
            Me.TimeMarkerPosition(Me.TimeMarkerPosition.Length - 1) = position
        End If

    End Sub

    Public Sub ClearTimeMarkers()
        Me.TimeMarkerPosition = Nothing
        Me.TimeMarkerVisible = False
    End Sub

    ''' <summary>
    ''' An index past the end is ignored. The array keeps its length because the entry is set to -1
    ''' in place.
    ''' </summary>
    Public Sub ClearTimeMarker(ByVal index As Integer)
        ' An index of -1 never matches a drawn sample, since DrawLines only compares indices of 0
        ' or more, so the slot simply stops drawing.
        If Not Me.TimeMarkerPosition Is Nothing AndAlso Me.TimeMarkerPosition.Length > index Then
            Me.TimeMarkerPosition(index) = -1
        End If
    End Sub

    ''' <summary>
    ''' Clears the markers in the currently displayed sample range: live with 500 samples and 300
    ''' shown, positions 200 through 500 are set to -1 while the array keeps its length.
    ''' </summary>
    Public Sub ClearTimeMarkerVisible()

        If Me.TimeMarkerPosition Is Nothing Then
            Exit Sub
        End If

        Dim cliptow As Integer
        Dim cliptoz As Integer
        Dim needRefresh As Boolean = False


        If m_HScrollPagePosition = 0 Then
            cliptow = Me.m_timeGridTotalSamples
        Else
            cliptow = m_HScrollPagePosition
        End If

        cliptoz = cliptow - Me.m_TimeGridDisplaySamples

        If Not Me.TimeMarkerPosition Is Nothing Then
            For i As Integer = Me.TimeMarkerPosition.Length - 1 To 0 Step -1
                If Me.TimeMarkerPosition(i) >= cliptoz And Me.TimeMarkerPosition(i) <= cliptow Then
                    Me.TimeMarkerPosition(i) = -1
                    needRefresh = True
                End If
            Next
        End If

        If needRefresh Then RefreshGraph()

    End Sub

    Public Sub ResetGraph()
        ' Sampling is stopped while the buffers are cleared so the monitoring thread cannot append
        ' in between, and the previous state is restored afterwards. The restart records no
        ' start/stop boundary, because no timestamps exist by then.
        Dim state As Boolean = Me.Running
        Me.Running = False

        For Each p As PerformanceGraphLine In m_Lines
            p.ResetValues()
        Next

        m_timeGridTotalSamples = 0
        m_TimeGridDisplaySamples = 0
        m_TimeGridTimeOffset = Nothing
        m_TimeGridTimeStart = 0
        m_TimeMarkerPosition = Nothing
        m_TimeGridScroll = 0
        m_HScrollPagePosition = 0

        Me.Running = state

        RefreshGraph()
    End Sub

    ''' <summary>
    ''' 0 returns to live mode; any other value makes DrawLines end at that sample count and fixes
    ''' the grid in place.
    ''' </summary>
    Public Sub SetScroll(ByVal scrollEndPosition As Integer)
        m_HScrollPagePosition = scrollEndPosition
        RefreshGraph()
    End Sub

    ''' <summary>
    ''' Appends the newest timestamp, or does nothing before the first sample. DrawLines finds these
    ''' points by exact equality with entries of m_TimeGridTimeOffset, so the value must be copied
    ''' from that array rather than read from Timer again.
    ''' </summary>
    Private Sub RecordTimeScaleChange()
        If Not Me.TimeGridTimeOffset Is Nothing AndAlso Me.TimeGridTimeOffset.Length > 0 Then
            Dim d As Double = Me.TimeGridTimeOffset(Me.TimeGridTimeOffset.Length - 1)

            If Me.m_TimeScaleChangedPosition Is Nothing Then
                ReDim Me.m_TimeScaleChangedPosition(0)
                Me.m_TimeScaleChangedPosition(0) = d
            Else
                ReDim Preserve Me.m_TimeScaleChangedPosition(Me.m_TimeScaleChangedPosition.Length)
                Me.m_TimeScaleChangedPosition(Me.m_TimeScaleChangedPosition.Length - 1) = d
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the scale-change recorder, feeding the start/end labels in DrawLines.
    ''' </summary>
    Private Sub RecordStartStopChange()
        If Not Me.TimeGridTimeOffset Is Nothing AndAlso Me.TimeGridTimeOffset.Length > 0 Then
            Dim d As Double = Me.TimeGridTimeOffset(Me.TimeGridTimeOffset.Length - 1)

            If Me.m_StartStopChangedPosition Is Nothing Then
                ReDim Me.m_StartStopChangedPosition(0)
                Me.m_StartStopChangedPosition(0) = d
            Else
                ReDim Preserve Me.m_StartStopChangedPosition(Me.m_StartStopChangedPosition.Length)
                Me.m_StartStopChangedPosition(Me.m_StartStopChangedPosition.Length - 1) = d
            End If
        End If
    End Sub

#End Region

#Region "Printing"

    Private Sub InitPrinting()
        ' The three dialogs share the one PrintDocument, and its PrintPage handler draws the page.
        Me.PrintDialog1.Document = Me.PrintDocument1

        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.UseAntiAlias = True

        Me.PageSetupDialog1.Document = Me.PrintDocument1

        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage


    End Sub

    ''' <summary>
    ''' Size in inches as stored by PrintSetup; the getter builds a new SizeF on each call, so
    ''' changing the returned value does not change the settings.
    ''' </summary>
    Public Property PageSize() As SizeF
        Get
            PageSize = New SizeF(0, 0)
            PageSize.Width = m_printSettings_Width
            PageSize.Height = m_printSettings_Height
        End Get
        Set(ByVal value As SizeF)
            Me.m_printSettings_Height = value.Height
            Me.m_printSettings_Width = value.Width
        End Set
    End Property

    Public Sub PrintDocument(Optional ByVal ShowDialog As Boolean = True)

        ' The options form edits the legend, date and notes choices, which are kept for the next
        ' print; cancelling it prints nothing. With ShowDialog False the printer dialog is skipped
        ' and the document goes to the current printer. The document name is a fixed prefix plus
        ' the title.
        Dim pOptions As New frmGraphPrintingOptions
        pOptions.ShowLegend = Me.m_printLegend
        pOptions.ShowDateTime = Me.m_printDateTime
        pOptions.PrintingNotes = Me.m_printingNotes

        If pOptions.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.m_printLegend = pOptions.ShowLegend
            Me.m_printDateTime = pOptions.ShowDateTime
            Me.m_printingNotes = pOptions.PrintingNotes

            Me.PrintDocument1.DocumentName = "ECM Performance Graph " & Me.Title

            SetPrinterSettings(Me.PrintDocument1.PrinterSettings, _
             Me.PrintDocument1.DefaultPageSettings)
            Me.PrintDialog1.Document = Me.PrintDocument1

            If Not ShowDialog OrElse Me.PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    Me.PrintDocument1.Print()
                Catch
                    Windows.Forms.MessageBox.Show("There was a problem printing to the selected printer." & vbCrLf & "Please check your printer or your connection and try again.", "Printing Alert", Windows.Forms.MessageBoxButtons.OK)
                End Try
            End If
        End If
        pOptions.Dispose()
    End Sub

    Public Sub PrintPreview()
        ' Uses the same options form and page settings as PrintDocument, then shows a maximized
        ' preview; errors raised while the preview is shown are reported and the dialog is closed.
        Dim pOptions As New frmGraphPrintingOptions
        pOptions.ShowLegend = Me.m_printLegend
        pOptions.ShowDateTime = Me.m_printDateTime
        pOptions.PrintingNotes = Me.m_printingNotes

        If pOptions.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.m_printLegend = pOptions.ShowLegend
            Me.m_printDateTime = pOptions.ShowDateTime
            Me.m_printingNotes = pOptions.PrintingNotes

            PrintDocument1.DocumentName = "ECM Performance Graph " & Me.Title

            Try
                SetPrinterSettings(Me.PrintDocument1.PrinterSettings, _
                 Me.PrintDocument1.DefaultPageSettings)

                With Me.PrintPreviewDialog1
                    .Document = Me.PrintDocument1
                    .WindowState = Windows.Forms.FormWindowState.Maximized

                    Try
                        .ShowDialog()
                    Catch ex As Exception
                        Windows.Forms.MessageBox.Show("An error was encountered while generating this report:" & vbCrLf & ex.ToString)
                        .Close()
                    End Try
                End With

            Catch ex As Exception
                Windows.Forms.MessageBox.Show("Print Preview could not be opened due to the following problem:" & vbCrLf & ex.Message, "Print Preview Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End Try

        End If
        pOptions.Dispose()

    End Sub

    ''' <summary>
    ''' Chooses the printer's paper of the stored kind, or else the first paper the printer lists; a
    ''' printer that lists none keeps its default. Margins are stored in inches while PageSettings
    ''' uses hundredths of an inch, so 1 becomes 100.
    ''' </summary>
    Private Sub SetPrinterSettings(ByVal PrinterSettings As System.Drawing.Printing.PrinterSettings, _
       ByVal PageSettings As System.Drawing.Printing.PageSettings)

        'Set Paper Size
        Dim PSize As Drawing.Printing.PaperSize
        Dim FoundPaperSize As Boolean = False

        For Each PSize In PrinterSettings.PaperSizes
            If PSize.Kind = m_printSettings_Kind Then
                PageSettings.PaperSize = PSize                    'set paper size 
                FoundPaperSize = True
                Exit For
            End If
        Next

        If Not FoundPaperSize Then
            If PrinterSettings.PaperSizes.Count > 0 Then
                PageSettings.PaperSize = PrinterSettings.PaperSizes.Item(0)
            End If
        End If

        'Set margins(unit 1/100 inch)
        PageSettings.Margins.Left = m_printSettings_MarginLeft * 100
        PageSettings.Margins.Right = m_printSettings_MarginRight * 100
        PageSettings.Margins.Top = m_printSettings_MarginTop * 100
        PageSettings.Margins.Bottom = m_printSettings_MarginBottom * 100

        'Set Landscape orientation
        PageSettings.Landscape = m_printSettings_Landscape
    End Sub

    Public Sub PrintSetup()

        Try
            ' The dialog is loaded with the current settings first, and they are read back unless
            ' it is cancelled. Hundredths convert to inches, and CInt rounds margins to whole
            ' inches, so 75 hundredths becomes 1.
            SetPrinterSettings(Me.PageSetupDialog1.PrinterSettings, Me.PageSetupDialog1.PageSettings)

            If Me.PageSetupDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

                'Paper Size
                m_printSettings_Kind = PageSetupDialog1.PageSettings.PaperSize.Kind
                m_printSettings_CustomName = PageSetupDialog1.PageSettings.PaperSize.PaperName
                m_printSettings_Height = Convert.ToSingle(PageSetupDialog1.PageSettings.PaperSize.Height / 100)
                m_printSettings_Width = Convert.ToSingle(PageSetupDialog1.PageSettings.PaperSize.Width / 100)

                'Margins
                m_printSettings_MarginLeft = CInt(PageSetupDialog1.PageSettings.Margins.Left / 100)
                m_printSettings_MarginRight = CInt(PageSetupDialog1.PageSettings.Margins.Right / 100)
                m_printSettings_MarginTop = CInt(PageSetupDialog1.PageSettings.Margins.Top / 100)
                m_printSettings_MarginBottom = CInt(PageSetupDialog1.PageSettings.Margins.Bottom / 100)

                'Landscape
                m_printSettings_Landscape = PageSetupDialog1.PageSettings.Landscape

                Dim printHeight As Single = Convert.ToSingle(PageSetupDialog1.PageSettings.PaperSize.Height / 100)
                Dim printWidth As Single = Convert.ToSingle(PageSetupDialog1.PageSettings.PaperSize.Width / 100)
                PageSize = New SizeF(printWidth, printHeight)

            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Print Setup could not be opened due to the following problem:" & vbCrLf & ex.Message, "Print Setup Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Renders through DrawGraph with the page's margin bounds as the main rectangle, adds a
        ' black border around them, and always prints a single page.
        DrawGraph(e.Graphics, e.MarginBounds, m_printLegend, m_printDateTime, m_printingNotes)
        e.Graphics.DrawRectangle(Pens.Black, e.MarginBounds)
        e.HasMorePages = False
    End Sub

    Public Function GetGraphAsBitmap(ByVal rect As System.Drawing.Rectangle, Optional ByVal showLinesLegend As Boolean = False, Optional ByVal showDateTime As Boolean = False, Optional ByVal printingNotes As String = "") As System.Drawing.Bitmap
        ' Draws into a new 24-bit bitmap the size of rect, filled white first. rect's position is
        ' passed on as well, so a nonzero X or Y shifts the drawing inside the bitmap; the caller
        ' owns the returned bitmap and disposes it.
        Dim BM As New System.Drawing.Bitmap(rect.Width, rect.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim GR As Graphics = Graphics.FromImage(BM)

        GR.FillRectangle(Brushes.White, New Rectangle(0, 0, BM.Width, BM.Height))

        Me.DrawGraph(GR, rect, showLinesLegend, showDateTime, printingNotes)

        GR.Dispose()

        Return BM
    End Function

    Public Sub SaveGraphToFile(ByVal filename As String, Optional ByVal showLinesLegend As Boolean = False, Optional ByVal showDateTime As Boolean = False, Optional ByVal printingNotes As String = "")

        ' The size comes from mainRect, the rectangle of the most recent DrawGraph call, whether
        ' that call was a screen paint, a printed page or an export.
        Dim bm As System.Drawing.Bitmap = Me.GetGraphAsBitmap(New Rectangle(0, 0, mainRect.Width, mainRect.Height), showLinesLegend, showDateTime, printingNotes)

        bm.Save(filename)
        bm.Dispose()

    End Sub

#End Region

End Class
