''' <summary>
''' Holds the settings for one chart axis: visibility, the span from Origin to Maximum, label, scale
''' choice, colours, fonts and tick sizes. Tick spacing works in two modes. Setting TickFreq stores
''' a spacing and derives TickRange as span over spacing, while setting TickRange stores that count
''' and derives the spacing as span over count. The property set last decides which value stays
''' fixed when Origin or Maximum changes, and the getters compute the other value from the current
''' span.
''' </summary>
Public Class Axis
    Public Event ObjectChanged(sender As Axis)
    Public Enum AxisScaleOptions
        Linear
        Exponential
        Logrithimic
    End Enum
    Private Enum TickModeOptions
        Ticks
        Range
    End Enum

    Public ReadOnly AxisInternalMargin As Integer = 4

    Private m_visible As Boolean = True
    Private m_origin As Double
    Private m_maximum As Double
    Private m_label As String
    Private m_scale As AxisScaleOptions = AxisScaleOptions.Linear
    Private m_lineColor As Color = Color.Black
    Private m_labelColor As Color = Color.Black
    Private m_unitColor As Color = Color.Black
    Private m_labelFont As New Font("Tahoma", 10, FontStyle.Bold, GraphicsUnit.Point)
    Private m_unitFont As New Font("Tahoma", 10, FontStyle.Regular, GraphicsUnit.Point)
    Private m_tickLength As Integer = 4
    ''' <summary>
    ''' Starts in Ticks mode, so until TickRange is assigned, TickRange is computed from the stored
    ''' spacing of 10.
    ''' </summary>
    Private m_tickMode As TickModeOptions = TickModeOptions.Ticks
    Private m_tickFreq As Double = 10
    Private m_tickMaxFreq As Integer = 20
    Private m_tickRange As Double = 100
    Private m_subtickLength As Integer = 3
    Private m_subtickFreq As Integer = 0

    ''' <summary>
    ''' Takes Singles that widen into the Double fields; the tick fields keep their defaults.
    ''' </summary>
    Sub New(Optional ByVal label As String = "",
            Optional ByVal origin As Single = 0,
            Optional ByVal maximum As Single = 100)

        Me.m_label = label
        Me.m_origin = origin
        Me.m_maximum = maximum
    End Sub

    Public Property Visible As Boolean
        Get
            Return m_visible
        End Get
        Set(value As Boolean)
            m_visible = value
        End Set
    End Property
    Public Property Origin As Double
        Get
            Return m_origin
        End Get
        Set(value As Double)
            m_origin = value
            ' In Range mode the count is held and the spacing follows the span: origin 0, maximum
            ' 100 and a range of 10 give a spacing of 10, and moving the origin to 50 gives 5.
            If m_tickMode = TickModeOptions.Range Then m_tickFreq = (m_maximum - m_origin) / m_tickRange
        End Set
    End Property
    Public Property Maximum As Double
        Get
            Return m_maximum
        End Get
        Set(value As Double)
            m_maximum = value
            ' Same recomputation as in Origin: raising the maximum from 100 to 200 with a range of
            ' 10 doubles the spacing to 20. In Ticks mode the spacing is left as stored.
            If m_tickMode = TickModeOptions.Range Then m_tickFreq = (m_maximum - m_origin) / m_tickRange
        End Set
    End Property
    Public Property Label() As String
        Get
            Label = m_label
        End Get
        Set
            m_label = Value
        End Set
    End Property
    Public Property Scale() As AxisScaleOptions
        Get
            Scale = m_scale
        End Get
        Set
            m_scale = Value
        End Set
    End Property
    Public Property LineColor() As Color
        Get
            LineColor = m_lineColor
        End Get
        Set
            m_lineColor = Value
        End Set
    End Property
    Public Property LabelColor() As Color
        Get
            LabelColor = m_labelColor
        End Get
        Set
            m_labelColor = Value
        End Set
    End Property
    Public Property UnitColor() As Color
        Get
            UnitColor = m_unitColor
        End Get
        Set
            m_unitColor = Value
        End Set
    End Property
    Public Property LabelFont() As Font
        Get
            LabelFont = m_labelFont
        End Get
        Set
            m_labelFont = Value
        End Set
    End Property
    Public Property UnitFont() As Font
        Get
            UnitFont = m_unitFont
        End Get
        Set
            m_unitFont = Value
        End Set
    End Property
    Public Property TickLength() As Integer
        Get
            TickLength = m_tickLength
        End Get
        Set
            m_tickLength = Value
        End Set
    End Property
    Public Property TickFreq() As Double
        Get
            If m_tickMode = TickModeOptions.Range Then
                TickFreq = ((m_maximum - m_origin) / m_tickRange)
            Else
                TickFreq = m_tickFreq
            End If
        End Get
        Set
            m_tickMode = TickModeOptions.Ticks
            m_tickFreq = Value
            ' Guards the division: a spacing of 0 sets the range to 0, while a span of 100 with a
            ' spacing of 25 gives 4.
            If m_tickFreq <> 0 Then
                m_tickRange = (m_maximum - m_origin) / m_tickFreq
            Else
                m_tickRange = 0
            End If
        End Set
    End Property
    Public Property TickRange() As Double
        Get
            If m_tickMode = TickModeOptions.Range Then
                TickRange = m_tickRange
            Else
                ' With a stored spacing of 0, this Double division returns Infinity, or NaN if the
                ' span is also 0, rather than throwing.
                TickRange = (m_maximum - m_origin) / m_tickFreq
            End If
        End Get
        Set
            m_tickMode = TickModeOptions.Range
            m_tickRange = Value
            ' A range of 0 likewise makes the derived spacing Infinity or NaN.
            m_tickFreq = (m_maximum - m_origin) / m_tickRange
        End Set
    End Property
    Public Property SubtickLength() As Integer
        Get
            SubtickLength = m_subtickLength
        End Get
        Set
            m_subtickLength = Value
        End Set
    End Property
    Public Property SubtickFreq() As Integer
        Get
            SubtickFreq = m_subtickFreq
        End Get
        Set
            m_subtickFreq = Value
        End Set
    End Property
End Class
