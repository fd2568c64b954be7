''' <summary>
''' One series of a PerformanceGraph. Callers set Value; the graph's sampling thread calls SampleValue
''' once per tick, which appends Value to Values and updates the statistics.
''' </summary>
Public Class PerformanceGraphLine

    Public Event OnRangeUpdate(ByVal line As PerformanceGraphLine)
    Public Event OnEnabledChanged(ByVal sender As PerformanceGraphLine, ByVal enabled As Boolean)
    Public Event OnVisibleChanged(ByVal sender As PerformanceGraphLine, ByVal visible As Boolean)
    Public Event OnLabelChanged(ByVal sender As PerformanceGraphLine, ByVal NewValue As String)

    ''' <summary>
    ''' Backing fields for Label, Enabled and Visible; each setter raises its event only when the
    ''' new value differs from the stored one.
    ''' </summary>
    Private m_Label As String = ""
    Private m_Enabled As Boolean = True
    Private m_Visible As Boolean = True
    ''' <summary>
    ''' Grows by one slot per SampleValue call until the buffer limit, then is trimmed from the
    ''' front.
    ''' </summary>
    Private m_Values() As Single
    ''' <summary>
    ''' Running total of non-NaN samples, kept as Double so long runs of Single samples lose less
    ''' precision; AvgValue divides it by m_ValidSamples.
    ''' </summary>
    Private m_Sum As Double

    Public Value As Single = Single.NaN
    Public Minimum As Single = 0
    Public Maximum As Single = 100
    Public ScaleTickFreq As Single = 10
    Public AutoAdjustMinimum As Boolean = False
    Public AutoAdjustMaximum As Boolean = False
    Public Color As Color = Color.Black
    Public Thickness As Integer = 1
    ''' <summary>
    ''' Segments whose newer end lies above HighThreshold or below LowThreshold take these colours.
    ''' </summary>
    Public HighThreshold As Single = Single.MaxValue
    Public LowThreshold As Single = Single.MinValue
    Public AboveThresholdColor As Color = Color.Red
    Public BelowThresholdColor As Color = Color.Blue

    ''' <summary>
    ''' NaN means no valid sample yet; SampleValue treats NaN as an empty slot to fill.
    ''' </summary>
    Private m_MinValue As Single = Single.NaN
    Private m_MaxValue As Single = Single.NaN
    Private m_ValidSamples As Integer = 0

    Public Property Label() As String
        Get
            Return m_Label
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' raises no OnLabelChanged.
            If value <> m_Label Then
                m_Label = value
                RaiseEvent OnLabelChanged(Me, value)
            End If
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Enabled Then
                m_Enabled = value
                RaiseEvent OnEnabledChanged(Me, value)
            End If
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return m_Visible
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Visible Then
                m_Visible = value
                RaiseEvent OnVisibleChanged(Me, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sampled history, oldest first; Nothing until the first sample. NaN marks a tick without a value.
    ''' </summary>
    Public ReadOnly Property Values() As Single()
        Get
            Return m_Values
        End Get
    End Property

    Public ReadOnly Property MinValue() As Single
        Get
            Return m_MinValue
        End Get
    End Property

    Public ReadOnly Property MaxValue() As Single
        Get
            Return m_MaxValue
        End Get
    End Property

    Public ReadOnly Property AvgValue() As Single
        Get
            ' Guards the division while no non-NaN sample has been counted.
            If m_ValidSamples = 0 Then Return Single.NaN
            Return CSng(m_Sum / m_ValidSamples)
        End Get
    End Property

    Public ReadOnly Property ValidSamples() As Integer
        Get
            Return m_ValidSamples
        End Get
    End Property

    ''' <summary>
    ''' The buffer is trimmed like the graph's timestamps (PerformanceGraph.VALUE_BUFFER_LEN), so index n
    ''' of Values stays on index n of TimeGridTimeOffset.
    ''' </summary>
    Public Sub SampleValue()
        ' Value is read once, so the same number is stored and counted even if a caller changes
        ' Value during the call.
        Dim sample As Single = Value
        Dim count As Integer = 0
        If Not m_Values Is Nothing Then count = m_Values.Length

        If count >= PerformanceGraph.VALUE_BUFFER_LEN Then
            ' VB array bounds are upper indices, so kept holds count - VALUES_MAX_ADJUST + 1
            ' slots: the surviving newest entries plus one free slot at the end for this sample.
            Dim kept(count - PerformanceGraph.VALUES_MAX_ADJUST) As Single
            Array.Copy(m_Values, PerformanceGraph.VALUES_MAX_ADJUST, kept, 0, count - PerformanceGraph.VALUES_MAX_ADJUST)
            m_Values = kept
        Else
            ' Extends the array by one, keeping existing entries; when m_Values is Nothing this
            ' creates a one-element array.
            ReDim Preserve m_Values(count)
        End If
        m_Values(m_Values.Length - 1) = sample

        ' NaN samples still occupy a slot in Values, keeping it aligned with the timestamps, but
        ' they never touch the statistics or the range.
        If Single.IsNaN(sample) Then Exit Sub

        m_ValidSamples += 1
        m_Sum += sample
        ' Any comparison with NaN is false, so without the IsNaN test the first valid sample would
        ' never replace the NaN sentinel.
        If Single.IsNaN(m_MinValue) OrElse sample < m_MinValue Then m_MinValue = sample
        If Single.IsNaN(m_MaxValue) OrElse sample > m_MaxValue Then m_MaxValue = sample

        Dim rangeChanged As Boolean = False
        ' Only widens the range, never narrows it; one event is raised even if both bounds move.
        If AutoAdjustMaximum AndAlso sample > Maximum Then
            Maximum = RoundToTick(sample, True)
            rangeChanged = True
        End If
        If AutoAdjustMinimum AndAlso sample < Minimum Then
            Minimum = RoundToTick(sample, False)
            rangeChanged = True
        End If
        If rangeChanged Then RaiseEvent OnRangeUpdate(Me)
    End Sub

    ''' <summary>
    ''' Rounds the sample outward to a multiple of ScaleTickFreq, e.g. 123 with tick 10 rounds up to
    ''' 130, and -7 rounds down to -10; a non-positive tick returns the sample unchanged.
    ''' </summary>
    Private Function RoundToTick(ByVal sample As Single, ByVal up As Boolean) As Single
        If ScaleTickFreq <= 0 Then Return sample
        Dim ticks As Double = sample / ScaleTickFreq
        Return CSng(If(up, Math.Ceiling(ticks), Math.Floor(ticks)) * ScaleTickFreq)
    End Function

    ''' <summary>
    ''' Clears history and statistics but leaves Minimum and Maximum wherever auto-adjust moved
    ''' them.
    ''' </summary>
    Public Sub ResetValues()
        m_Values = Nothing
        m_Sum = 0
        m_ValidSamples = 0
        m_MinValue = Single.NaN
        m_MaxValue = Single.NaN
    End Sub

End Class

''' <summary>
''' Adds nothing to the base collection; it only gives lines a named collection type.
''' </summary>
Public Class PerformanceGraphLineCollection
    Inherits System.Collections.ObjectModel.Collection(Of PerformanceGraphLine)
End Class
