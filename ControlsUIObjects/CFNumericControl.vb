' Implements a numeric input control in which a text box with an apply button and two track bars
' (coarse and fine) set one value bounded by a minimum and a maximum. Moving a slider recomputes
' the value from the slider positions. An applied typed value is parsed, and the sliders are
' stepped to positions near it. Both paths end in UpdateUI, which rounds the value and rewrites
' the text. A timer compares the current value with the last reported one and raises ValueChanged
' when they differ, so slider moves are reported only once per timer interval.
Imports System.Timers.Timer
Imports System.Drawing

Public Class CFNumericControl

    ''' <summary>
    ''' With no SynchronizingObject set, Elapsed is raised on a thread-pool thread, so ValueChanged
    ''' handlers run off the UI thread. Until ReportingInterval is assigned, the timer uses the
    ''' library default interval.
    ''' </summary>
    Private WithEvents tmr As New System.Timers.Timer

    Private Enum ModeOptions
        UpdatingValueDirectly
        UpdatingValueFromSliders
        UpdatingMinMaxRange         'added 4/10/2008
    End Enum
    ''' <summary>
    ''' Tells UpdateUI which way to sync: sliders to value, text to sliders, or only reformat after
    ''' a range change.
    ''' </summary>
    Private CurrentMode As ModeOptions = ModeOptions.UpdatingValueFromSliders
    Private dblMin As Double = 0
    Private dblMax As Double = 100
    ''' <summary>
    ''' Last value reported through ValueChanged; the timer raises the event only while this differs
    ''' from dblNewVal.
    ''' </summary>
    Private dblOldVal As Double = 0
    Private dblNewVal As Double = 0
    Private clrBackColor As Color
    Private intPrecision As Integer = 2
    Private dblReportingInterval As Double = 750 '.75 seconds
    ''' <summary>
    ''' Set around programmatic text writes so that txtValue_TextChanged enables the apply button
    ''' only for user edits.
    ''' </summary>
    Private blnTempIgnoreTextValueChange As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard. Setting tbCoarse or tbFine inside UpdateUI raises their ValueChanged
    ''' handlers, which call UpdateUI again; this flag makes those nested calls do nothing.
    ''' </summary>
    Private blnUpdating As Boolean = False
    ' Added 2/22/2010
    Private blnUpdateValInEventHandler As Boolean = False
    ' for 'value changed' event
    Public Event ValueChanged(ByVal Value As Double)


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        blnTempIgnoreTextValueChange = True

        clrBackColor = System.Drawing.Color.FromName("Control")
        ApplyBackcolor()

        dblMin = 0  ' 27-feb-2009 inserted cuz wasn't initializing min and max lit
        dblMax = 100
        lblLabelText.Text = "Lbl Txt Here"

        tmr.Start()
        txtValue.Text = "0.0"
        blnTempIgnoreTextValueChange = False
    End Sub

    Public Property Value() As Double
        Get
            Return dblNewVal
        End Get
        Set(ByVal value As Double)
            ' Values outside the range are dropped silently. The "0.##" text keeps at most two
            ' decimals before UpdateUI parses it back, so 12.345 becomes 12.35.
            If value >= dblMin And value <= dblMax Then
                CurrentMode = CFNumericControl.ModeOptions.UpdatingValueDirectly
                txtValue.Text = value.ToString("0.##")
                UpdateUI()
            End If
        End Set
    End Property

    Public Property ReportingInterval() As Double
        Get
            Return dblReportingInterval
        End Get
        Set(ByVal value As Double)
            ' The interval is clamped to 100–100000 ms, so 50 becomes 100. Stopping and restarting
            ' the timer also restarts its countdown.
            tmr.Stop()
            dblReportingInterval = value
            If dblReportingInterval > 100000 Then
                dblReportingInterval = 100000
            End If
            If dblReportingInterval < 100 Then
                dblReportingInterval = 100
            End If
            tmr.Interval = dblReportingInterval
            tmr.Start()
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return lblLabelText.Text
        End Get
        Set(ByVal value As String)
            lblLabelText.Text = value
        End Set
    End Property

    Public Property Precision() As Integer
        Get
            Return intPrecision
        End Get
        Set(ByVal value As Integer)
            ' Clamped to 0–5 decimals, and the text is then reformatted with the new precision.
            intPrecision = value
            If intPrecision > 5 Then
                intPrecision = 5
            End If
            If intPrecision < 0 Then
                intPrecision = 0
            End If
            blnTempIgnoreTextValueChange = True
            UpdateUI()
            blnTempIgnoreTextValueChange = False
        End Set
    End Property

    Public Property MaxValue() As Double
        Get
            Return dblMax
        End Get
        Set(ByVal value As Double)
            ' The current value is pulled inside the new bound. In range mode UpdateUI only rounds
            ' and formats, so the sliders keep their positions.
            CurrentMode = CFNumericControl.ModeOptions.UpdatingMinMaxRange
            blnTempIgnoreTextValueChange = True
            dblMax = value
            If dblNewVal > dblMax Then
                dblNewVal = dblMax
            End If
            UpdateUI()
            blnTempIgnoreTextValueChange = False
        End Set
    End Property

    Public Property MinValue() As Double
        Get
            Return dblMin
        End Get
        Set(ByVal value As Double)
            CurrentMode = CFNumericControl.ModeOptions.UpdatingMinMaxRange
            blnTempIgnoreTextValueChange = True
            dblMin = value
            If dblNewVal < dblMin Then
                dblNewVal = dblMin
            End If
            UpdateUI()
            blnTempIgnoreTextValueChange = False
        End Set
    End Property

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return clrBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            clrBackColor = value
            ApplyBackcolor()
        End Set
    End Property

    ''' <summary>
    ''' Only child controls are recoloured, because the BackColor override stores the colour and
    ''' never passes it to the base class.
    ''' </summary>
    Private Sub ApplyBackcolor()
        Dim ctl As Control
        For Each ctl In Me.Controls
            ctl.BackColor = clrBackColor
        Next
    End Sub

    Private Sub UpdateUI()
        Dim strFormat As String

        If Not blnUpdating Then
            blnUpdating = True
            If CurrentMode = CFNumericControl.ModeOptions.UpdatingValueFromSliders Then
                'updating values via slider change
                dblNewVal = dblMin + Me.CalcTotalValFromSliders
                If dblNewVal > dblMax Then
                    dblNewVal = dblMax
                End If
                If dblNewVal < dblMin Then 'added 4/15/08 value should NOT be negative to this display
                    dblNewVal = dblMin
                End If
            Else
                If CurrentMode = ModeOptions.UpdatingValueDirectly Then
                    'updating values via text input
                    dblNewVal = Double.Parse(txtValue.Text)
                    ' Fine is zeroed first so that the coarse search below measures coarse steps
                    ' alone.
                    tbFine.Value = 0
                    Dim i As Integer
                    ' The coarse slider is raised from 0 until the slider total passes the target,
                    ' then stepped back one so it sits at or just under the target.
                    For i = 0 To 20
                        tbCoarse.Value = i
                        If dblMin + Me.CalcTotalValFromSliders > dblNewVal Then
                            If tbCoarse.Value > tbCoarse.Minimum Then
                                'I don't know why, but the slider sometimes reports a ridiculously high new value.
                                ' I think it is because the fine tuning slider isset to a high value maybe? - 4/10/2008
                                tbCoarse.Value = tbCoarse.Value - 1
                            End If
                            Exit For 'added 4/10/2008 so code won't loop thru all anymore.
                        ElseIf dblMin + Me.CalcTotalValFromSliders = dblNewVal Then
                            Exit For
                        End If
                    Next 'i
                    ' With coarse fixed, the fine slider is swept the same way from -10 upward to
                    ' fill the remainder. The sliders only approximate the value, which stays as
                    ' parsed from the text.
                    For i = -10 To 10
                        tbFine.Value = i
                        If dblMin + Me.CalcTotalValFromSliders > dblNewVal Then
                            If i > tbFine.Minimum Then
                                tbFine.Value = i - 1
                            End If
                            Exit For 'added 4/10/2008 so code won't loop thru all anymore.
                        ElseIf dblMin + Me.CalcTotalValFromSliders = dblNewVal Then
                            Exit For
                        End If
                    Next 'I
                End If
            End If
            ' Rounding happens in every mode. "#,##0" plus one "0" per decimal turns 1234.5 at
            ' precision 2 into "1,234.50".
            dblNewVal = Math.Round(dblNewVal, intPrecision)
            strFormat = "#,##0"
            If intPrecision > 0 Then
                strFormat = strFormat & "."
                Dim i As Integer
                For i = 1 To intPrecision
                    strFormat = strFormat & "0"
                Next
            End If
            txtValue.Text = Format(dblNewVal, strFormat)
            blnUpdating = False
        End If
    End Sub

    Private Function CalcTotalValFromSliders() As Double
        Return CalcCoarseValFromSlider() + CalcFineValFromSlider()
    End Function

    Private Function CalcCoarseValFromSlider() As Double
        'add at this point to Min to get absolute value
        '      (but never go negative)
        Dim dblCoarse As Double
        ' The coarse slider's position is a fraction of the whole range: max minus min, times
        ' position, divided by the slider span. The result is clamped to zero or above.
        dblCoarse = (dblMax - dblMin) * (CDbl(tbCoarse.Value) / CDbl((tbCoarse.Maximum - tbCoarse.Minimum)))
        If dblCoarse < 0 Then
            dblCoarse = 0
        End If
        Return dblCoarse
    End Function

    Private Function CalcFineValFromSlider() As Double
        'add at this point to Min to get absolute value
        Dim dblFine As Double
        ' The fine slider adds up to a tenth of the range and may be negative. For example,
        ' position -10 on a 20 span gives -5% of the range.
        dblFine = (dblMax - dblMin) * 0.1 * (CDbl(tbFine.Value) / CDbl(tbFine.Maximum - tbFine.Minimum))
        Return dblFine
    End Function

    Private Sub tmr_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmr.Elapsed
        If dblNewVal <> dblOldVal Then
            ' Marks the value as reported before raising the event, unless the handler is expected
            ' to update CurrentValue itself.
            If Not UpdateValueInEventHandler Then dblOldVal = dblNewVal
            '2/22/2010 in ability to update max range bound values while slewing in simplify testpad.
            RaiseEvent ValueChanged(dblNewVal)
        End If
    End Sub

    Private Sub cmdApplyValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplyValue.Click
        ' An empty text fails IsNumeric here, before the length check. Each rejected case disables
        ' the button without changing the value.
        If Not IsNumeric(txtValue.Text) Then
            MessageBox.Show("Values entered must be numeric." & vbNewLine & "Please enter a valid value and try again.", "Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdApplyValue.Enabled = False
            Exit Sub
        End If

        If txtValue.Text.Length >= 1 Then
            ' A trailing decimal point passes IsNumeric, so it is rejected here without a message.
            If txtValue.Text.Substring(txtValue.Text.Length - 1, 1) = "." Then
                cmdApplyValue.Enabled = False
                Exit Sub
            End If
        Else
            cmdApplyValue.Enabled = False
            Exit Sub
        End If

        Dim dblEntered As Double = Double.Parse(txtValue.Text)
        If dblEntered > dblMax OrElse dblEntered < dblMin Then
            MessageBox.Show("Value outside of valid range." & vbNewLine & "Valid range is " & dblMin & " to " & dblMax & "." & vbNewLine & vbNewLine & "Please enter a valid value and try again.", "Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdApplyValue.Enabled = False
            Exit Sub
        End If

        CurrentMode = CFNumericControl.ModeOptions.UpdatingValueDirectly
        UpdateUI()
        cmdApplyValue.Enabled = False
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        If Not blnTempIgnoreTextValueChange Then
            cmdApplyValue.Enabled = True
        End If
    End Sub

    Private Sub tbCoarse_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCoarse.ValueChanged
        CurrentMode = CFNumericControl.ModeOptions.UpdatingValueFromSliders
        ' Zeroing fine raises tbFine_ValueChanged if fine was not already 0, so UpdateUI runs once
        ' there and again below.
        tbFine.Value = 0
        blnTempIgnoreTextValueChange = True
        UpdateUI()
        blnTempIgnoreTextValueChange = False
    End Sub

    Private Sub tbFine_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFine.ValueChanged
        CurrentMode = CFNumericControl.ModeOptions.UpdatingValueFromSliders
        blnTempIgnoreTextValueChange = True
        UpdateUI()
        blnTempIgnoreTextValueChange = False
    End Sub

    ''' <summary>
    ''' Reads or replaces the last reported value, which decides whether the next timer tick raises
    ''' ValueChanged.
    ''' </summary>
    Public Property CurrentValue() As Double
        Get
            Return dblOldVal
        End Get
        Set(ByVal value As Double)
            dblOldVal = value
        End Set
    End Property

    Public Property NewValue() As Double
        Get
            Return dblNewVal
        End Get
        Set(ByVal value As Double)
            ' Skips the range check and the UI refresh; the timer reports the new value on its
            ' next tick if it differs from CurrentValue.
            dblNewVal = value
        End Set
    End Property

    Public Property UpdateValueInEventHandler() As Boolean
        Get
            Return blnUpdateValInEventHandler
        End Get
        Set(ByVal value As Boolean)
            blnUpdateValInEventHandler = value
        End Set
    End Property
End Class
