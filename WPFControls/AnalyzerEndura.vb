' Analyzes a motor program stored in UserMemoryEndura for the development-box analyzer, in either
' variable-speed (PWM) mode or thermostat (discrete tap) mode. Configure registers the five
' thermostat tap lines and works out the largest thermostat demand for scaling the axis.
' PerformAnalysis then fills the summary and analysis text and caches the derived demands, duty
' cycles, slew times and off delay in private fields. Both ConfigureGraph overloads read those
' cached fields to draw the curves, so Configure and PerformAnalysis must run before a graph is
' configured. Otherwise the graph shows zeros or values from an earlier run.
Imports ECM_Objects
Imports System.ComponentModel
Imports System.Drawing
Imports C1.Win.C1Chart

Public Class AnalyzerEndura
    Inherits Analyzer

#Region "Constants"
    ''' <summary>
    ''' Duty cycle is handled as a percentage from 0 to 100. This is both the top of the graph's X
    ''' axis and the duty cycle at which full demand is reached.
    ''' </summary>
    Private Const MaxDutyCycle As Double = 100.0
    ''' <summary>
    ''' Number of decimal places kept when RPM demands are rounded. With zero, 1234.6 RPM becomes
    ''' 1235.
    ''' </summary>
    Private Const DemandPrecision As Integer = 0
    ''' <summary>
    ''' Indexes of the configuration curve and the current-PWM-state marker among the chart's data
    ''' series.
    ''' </summary>
    Private Const ConfigSeries As Integer = 0
    Private Const PWMStateSeries As Integer = 1
    Private Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Private Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Private Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Private Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Private Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W
#End Region

    ''' <summary>
    ''' Backing field for UserMem, typed as the Endura program so the Endura-specific code can use
    ''' it without casting.
    ''' </summary>
    Protected _pgm As UserMemoryEndura
    ''' <summary>
    ''' Not reset at the start of a VSPD analysis. A duty cycle that falls between the off and on
    ''' points keeps the running state from the previous call, which gives the on/off hysteresis.
    ''' </summary>
    Private _isRunning As Boolean = False

    ''' <summary>
    ''' Variable-speed results: demands are in RPM and the DC fields are duty cycles in percent.
    ''' PerformVSpdAnalysis sets them, and the output and graph methods read them.
    ''' </summary>
    Private _vspdDemand As Double = 0.0
    Private _vspdOffDemand As Double = 0.0
    Private _vspdOnDemand As Double = 0.0
    Private _vspdFullDemand As Double = 0
    Private _vspdOffDC As Double = 0
    Private _vspdOnDC As Double = 0

    ''' <summary>
    ''' Thermostat results. Demands are in oz-ft and times in seconds. The source tap number is -1
    ''' when no tap line is active.
    ''' </summary>
    Private _tstatDemand As Double = 0
    Private _tstatSourceTapNumber As Integer = -1
    Private _tstatSourceTap As UserMemory.Tap = Nothing
    Private _tstatDemandMax As Double = 0
    Private _tstatSlewOn As Double = 0
    Private _tstatSlewOff As Double = 0
    Private _tstatOffDelay As Double = 0

    Protected Friend Sub New(ByVal pgm As UserMemoryEndura, Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

#Region "Property Overrides"
    ''' <summary>
    ''' Exposes the Endura program through the base type. The setter uses DirectCast, so assigning
    ''' any UserMemory that is not a UserMemoryEndura throws InvalidCastException.
    ''' </summary>
    Public Overrides Property UserMem() As UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As UserMemory)
            _pgm = DirectCast(value, UserMemoryEndura)
        End Set
    End Property
#End Region

#Region "Base Class overrides"
    ''' <summary>
    ''' Rebuilds the thermostat line table from scratch on every call, and also sets
    ''' _tstatDemandMax, the ceiling used later for the thermostat graph's Y axis.
    ''' </summary>
    Public Overrides Sub Configure()
        'We'll error check for programming prior to this sub.
        Dim value As TStatLineFlags = TStatLineFlags.Line0

        TStatLinesUsed = TStatLineFlags.None
        TStatLines.Clear()

        ' Scans each of the five taps whose X10 source state is Inactive and keeps the largest raw
        ' demand (0 to 255). For example, demands of 128 and 204 give 204.
        If IsTStatConfigured Then
            'Determine X10 Multiplier
            Dim X10ActiveDemand As Short = 0 'Make sure we have thermostat mode, if the X10 Demands are active then we don't multiply!

            If UserMem.TapActive(UserMemory.Tap.Tap_1, UserMemory.TapSource.X10) = UserMemory.TapState.Inactive Then
                X10ActiveDemand = Math.Max(X10ActiveDemand, UserMem.Demand(UserMemory.Tap.Tap_1))
            End If
            If UserMem.TapActive(UserMemory.Tap.Tap_2, UserMemory.TapSource.X10) = UserMemory.TapState.Inactive Then
                X10ActiveDemand = Math.Max(X10ActiveDemand, UserMem.Demand(UserMemory.Tap.Tap_2))
            End If
            If UserMem.TapActive(UserMemory.Tap.Tap_3, UserMemory.TapSource.X10) = UserMemory.TapState.Inactive Then
                X10ActiveDemand = Math.Max(X10ActiveDemand, UserMem.Demand(UserMemory.Tap.Tap_3))
            End If
            If UserMem.TapActive(UserMemory.Tap.Tap_4, UserMemory.TapSource.X10) = UserMemory.TapState.Inactive Then
                X10ActiveDemand = Math.Max(X10ActiveDemand, UserMem.Demand(UserMemory.Tap.Tap_4))
            End If
            If UserMem.TapActive(UserMemory.Tap.Tap_5, UserMemory.TapSource.X10) = UserMemory.TapState.Inactive Then
                X10ActiveDemand = Math.Max(X10ActiveDemand, UserMem.Demand(UserMemory.Tap.Tap_5))
            End If

            ' Converts raw demand into a fraction of full output torque. With a raw value of 204
            ' the multiplier is 0.8, so a full output torque of 50 oz-ft gives a maximum of 40
            ' oz-ft.
            Dim x10Multiplier As Double = X10ActiveDemand / 255
            _tstatDemandMax = UserMem.GetFullOutputTorque * x10Multiplier
        End If

        'TStat Lines
        TStatLinesUsed += value
        ' Each tap is keyed by a flag that moves one bit left per tap, starting from Line0, and is
        ' tied to its opto line: O, G, BK, Y1 and W for taps 1 to 5.
        TStatLines(value) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)
        'For the endura the PS line doesn't need to be used to determine the source tap
        'because the demand under consideration is fixed at 5, the full output torque and
        'we don't care where it comes from.

        value = CType(value << 1, TStatLineFlags)
        TStatLinesUsed += value
        TStatLines(value) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)

        value = CType(value << 1, TStatLineFlags)
        TStatLinesUsed += 256
        TStatLines(value) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)

        value = CType(value << 1, TStatLineFlags)
        TStatLinesUsed += value
        TStatLines(value) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)

        value = CType(value << 1, TStatLineFlags)
        TStatLinesUsed += value
        TStatLines(value) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)
    End Sub

    ''' <summary>
    ''' Both text builders are replaced on every call, so earlier results never carry over. The
    ''' summary is always filled when a program exists, while the analysis text depends on power and
    ''' the selected mode.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        'Error Checks
        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If

        'Summary Info
        AppendUserMemInfo(_sbSummary) 'All of the common information
        AppendUserMemBasics(_sbSummary)

        'Demand Analysis
        _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque()) 'mode and I/P specific

        'Specific info based on power on and mode
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        Select Case SelectedMode
            Case DevBoxMode.None
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
            Case DevBoxMode.VSPD
                PerformVSpdAnalysis()
            Case DevBoxMode.TSTAT
                PerformTStatAnalysis()
            Case Else
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
        End Select
    End Sub

    ''' <summary>
    ''' Converts the stored PWM off and on points into percent duty cycles and turns the stored
    ''' off-speed and maximum-speed demands into RPM. It then decides whether the motor runs and
    ''' interpolates the target speed at the current duty cycle.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()
        'PWM State Info and Points
        _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
        _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

        ' Hysteresis: below the off point the motor stops, and at or above the on point it runs.
        ' For example, with an off point of 10% and an on point of 15%, a reading of 12% leaves
        ' _isRunning unchanged.
        If PWMState < _vspdOffDC Then
            _isRunning = False
        ElseIf PWMState >= _vspdOnDC Then
            _isRunning = True
        End If

        Dim maxDemandUnits As Short = UserMem.PWMDemand(UserMemory.PWMDemandLevel.MinMaxSpeedDemand)
        Dim maxDemandRPM As Double = UserMem.SpeedInRPM(maxDemandUnits)
        ' Rounding through Decimal to whole RPM. The default midpoint rule is to even, so 1500.5
        ' becomes 1500.
        _vspdFullDemand = Math.Round(CDec(maxDemandRPM), DemandPrecision)

        Dim offDemandUnits As Short = UserMem.PWMDemand(UserMemory.PWMDemandLevel.OffSpeedDemand)
        Dim offDemandRPM As Double = UserMem.SpeedInRPM(offDemandUnits)
        _vspdOffDemand = Math.Round(CDec(offDemandRPM), DemandPrecision)

        ' The on-point demand comes from the same straight line as the target demand, not from a
        ' stored speed.
        _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

        'Default if motor is stopped (leave full output if running)
        If Not _isRunning Then
            _vspdDemand = 0
        Else
            _vspdDemand = TargetDemandAtDutyCycle(PWMState)
        End If

        OutputVSpdAnalysis()
    End Sub

    ''' <summary>
    ''' Chooses the source tap from the active thermostat lines, then derives that tap's torque
    ''' demand, slew times and off delay before writing the text.
    ''' </summary>
    Private Sub PerformTStatAnalysis()
        'Mode
        _isRunning = True
        _tstatSourceTapNumber = -1

        'Demand Information
        If IsLineActive(OptoGroup1Flags.W) Then
            _tstatSourceTapNumber = 5
            _tstatSourceTap = UserMemory.Tap.Tap_5
        ElseIf IsLineActive(OptoGroup1Flags.Y1) Then
            _tstatSourceTapNumber = 4
            _tstatSourceTap = UserMemory.Tap.Tap_4
        ElseIf IsLineActive(OptoGroup1Flags.BK) Then
            _tstatSourceTapNumber = 3
            _tstatSourceTap = UserMemory.Tap.Tap_3
        ElseIf IsLineActive(OptoGroup1Flags.G) Then
            _tstatSourceTapNumber = 2
            _tstatSourceTap = UserMemory.Tap.Tap_2
        ElseIf IsLineActive(OptoGroup1Flags.O) Then
            _tstatSourceTapNumber = 1
            _tstatSourceTap = UserMemory.Tap.Tap_1
        Else
            _tstatSourceTapNumber = -1
        End If

        ' Running depends only on whether a source tap was found. This overrides the True set at
        ' the top of the method.
        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' Raw tap demand of 0 to 255 scaled by full output torque. A raw value of 102 with 50
        ' oz-ft full torque gives 50 × 0.4 = 20 oz-ft.
        Dim demandMultiplier As Double = UserMem.Demand(_tstatSourceTap) / 255
        _tstatDemand = UserMem.GetFullOutputTorque() * demandMultiplier

        ' GetSlewTime throws on an unrecognized slew code. That exception leaves this method
        ' before OutputTStatAnalysis runs, so no thermostat text is written.
        _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
        _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))
        _tstatOffDelay = GetOffDelay(_tstatSourceTap)

        OutputTStatAnalysis()
    End Sub

    ''' <summary>
    ''' Maps the stored off-delay code for a tap to seconds. For codes 3 and 6 the result also
    ''' depends on the program's MaxOffDelay setting. Any code not listed, such as 4 or 9, returns
    ''' -1, which is then printed as -1.00 seconds.
    ''' </summary>
    Private Function GetOffDelay(ByVal tap As UserMemory.Tap) As Single
        Select Case DirectCast(_pgm, UserMemoryX13).OffDelay(tap)
            Case 0
                Return 0
            Case 1
                Return 30
            Case 2
                Return 45
            Case 3
                If DirectCast(_pgm, UserMemoryX13).MaxOffDelay = 50 Then
                    Return 13
                Else
                    Return 60
                End If
            Case 5
                Return 90
            Case 6
                If DirectCast(_pgm, UserMemoryX13).MaxOffDelay = 50 Then
                    Return 30
                Else
                    Return 120
                End If
            Case 7
                Return 45
            Case 8
                Return 60
            Case 10
                Return 90
            Case 11
                Return 120
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Looks up each slew-rate enum value and returns its length in seconds. Any other value throws
    ''' InvalidEnumArgumentException rather than returning a default.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
        Select Case SlewRate
            Case UserMemory.Slew_Rate.Seconds_3_8
                Return 3.8
            Case UserMemory.Slew_Rate.Seconds_13_0
                Return 13.0
            Case UserMemory.Slew_Rate.Seconds_25_9
                Return 25.9
            Case UserMemory.Slew_Rate.Seconds_35_5
                Return 35.5
            Case UserMemory.Slew_Rate.Seconds_45_6
                Return 45.6
            Case UserMemory.Slew_Rate.Seconds_53_2
                Return 53.2
            Case UserMemory.Slew_Rate.Seconds_59_9
                Return 59.9
            Case UserMemory.Slew_Rate.Seconds_68_5
                Return 68.5
            Case UserMemory.Slew_Rate.Seconds_79_9
                Return 79.9
            Case UserMemory.Slew_Rate.Seconds_87_1
                Return 87.1
            Case UserMemory.Slew_Rate.Seconds_95_8
                Return 95.8
            Case UserMemory.Slew_Rate.Seconds_106_5
                Return 106.5
            Case UserMemory.Slew_Rate.Seconds_119_8
                Return 119.8
            Case UserMemory.Slew_Rate.Seconds_136_9
                Return 136.9
            Case UserMemory.Slew_Rate.Seconds_159_7
                Return 159.7
            Case UserMemory.Slew_Rate.Seconds_191_7
                Return 191.7
            Case Else
                Throw New InvalidEnumArgumentException()
        End Select
    End Function

    ''' <summary>
    ''' Writes the VSPD text from the cached fields. Demands are printed to whole RPM and duty
    ''' cycles to one decimal place.
    ''' </summary>
    Private Sub OutputVSpdAnalysis()
        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdDemand, PWMState))
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOffDemand, _vspdOffDC))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOnDemand, _vspdOnDC))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} RPM", _vspdFullDemand))
    End Sub

    ''' <summary>
    ''' When the motor is stopped, only the mode and "Motor Stopped" lines are written. Otherwise it
    ''' lists every active tap line, which may be more than the single source tap, followed by the
    ''' source tap, demand, slews and off delay to two decimal places.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        Dim tapActive As Boolean = False

        _sbAnalysis.AppendLine("Discrete Mode")

        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            Exit Sub
        End If

        _sbAnalysis.Append("Activated Taps:")
        If IsLineActive(OptoGroup1Flags.O) Then
            _sbAnalysis.Append(" Tap1")
            tapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.G) Then
            _sbAnalysis.Append(" Tap2")
            tapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.BK) Then
            _sbAnalysis.Append(" Tap3")
            tapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.Y1) Then
            _sbAnalysis.Append(" Tap4")
            tapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.W) Then
            _sbAnalysis.Append(" Tap5")
            tapActive = True
        End If

        If Not tapActive Then
            _sbAnalysis.Append(" None")
        End If

        _sbAnalysis.AppendLine()

        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", _tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", _tstatOffDelay))
    End Sub

    ''' <summary>
    ''' WinForms chart version. The axes and curves are built from fields cached by the last
    ''' Configure and PerformAnalysis, so those must run first.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)
        If SelectedMode = DevBoxMode.VSPD Then
            ConfigurePWMGraph()

            With AnalysisGraph.ChartArea
                With .AxisX
                    .Min = 0
                    .Max = MaxDutyCycle
                    .Font = New System.Drawing.Font(.Font.FontFamily, 8.25F, FontStyle.Regular, GraphicsUnit.Point)
                    .AnnoVerticalText = True
                    ' The X axis shows named OFF and ON marks plus tens from 0 to 100. Any ten
                    ' within 5% of either mark is left out so labels do not overlap. With an off
                    ' point of 22%, 20 is dropped while 10 and 30 stay.
                    .AnnoMethod = AnnotationMethodEnum.ValueLabels
                    .ValueLabels.Clear()
                    .ValueLabels.Add(_vspdOffDC, "OFF")
                    .ValueLabels.Add(_vspdOnDC, "ON")
                    For label As Integer = 0 To 100 Step 10
                        If Math.Abs(label - _vspdOffDC) > 5 AndAlso Math.Abs(label - _vspdOnDC) > 5 Then
                            .ValueLabels.Add(label, label.ToString)
                        End If
                    Next
                End With

                .AxisY.Min = 0
                .AxisY.Max = _vspdFullDemand
            End With

            ' The curves are drawn only with power on. With power off the axes are still set from
            ' the cached values.
            If PowerOn Then
                SetPWMFixedGraphData()
            End If
        ElseIf SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelGraph()
            AnalysisGraph.YAxisTitle = "Demand (oz-ft)"

            AnalysisGraph.ChartArea.AxisY.AutoMax = True
            AnalysisGraph.ChartArea.AxisY.AutoMajor = True
            AnalysisGraph.ChartArea.AxisY.AutoMinor = True
            ' Headroom of 10% above the largest thermostat demand found by Configure. A 40 oz-ft
            ' maximum gives an axis top of 44.
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

            AnalysisGraph.ChartArea.AxisX.AutoMajor = True
            AnalysisGraph.ChartArea.AxisX.AutoMinor = True

            PlotTStatTapDemand()
        End If
    End Sub

    ''' <summary>
    ''' WPF chart version of the same setup. It keeps the Y maximum at least 1 so a zero full demand
    ''' still gives a usable axis range.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)
        If SelectedMode = DevBoxMode.VSPD Then
            ConfigureWPFPWMGraph()

            With WPFGraph.ChartView
                With .AxisX
                    .Min = 0
                    .Max = MaxDutyCycle
                    .AnnoAngle = 90
                End With

                .AxisY.Min = 0
                If _vspdFullDemand > 0 Then
                    .AxisY.Max = _vspdFullDemand
                Else
                    .AxisY.Max = 1
                End If

            End With

            If PowerOn Then
                SetPWMFixedWPFGraphData()
            End If
        ElseIf SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelWPFGraph()
            WPFGraph.YAxisTitle = "Demand (oz-ft)"
            WPFGraph.ChartView.AxisY.AutoMax = True
            WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1
            PlotWPFTStatTapDemand()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Draws a trapezoid over time: ramp up over the on-slew, hold for a fixed 10 seconds, then
    ''' ramp down over the off-slew. With slews of 3.8 s and 13 s and a demand of 40, the points are
    ''' (0,0), (3.8,40), (13.8,40) and (26.8,0). The X axis then ends at 26.8. The off delay is not
    ''' drawn.
    ''' </summary>
    Private Sub PlotTStatTapDemand()
        If _isRunning Then
            Dim currTime As Double = 0

            Dim s As ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
            s.PointData.Clear()
            s.PointData.Add(New PointF(0, 0))

            If _tstatSlewOn > 0 Then
                currTime += _tstatSlewOn
            End If

            s.PointData.Add(New PointF(CSng(currTime), CSng(_tstatDemand)))
            currTime += 10
            s.PointData.Add(New PointF(CSng(currTime), CSng(_tstatDemand)))
            If _tstatSlewOff > 0 Then
                currTime += _tstatSlewOff
            End If
            s.PointData.Add(New PointF(CSng(currTime), 0))

            'Graph axis settings
            AnalysisGraph.ChartArea.AxisX.Max = currTime
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

        End If
    End Sub

    ''' <summary>
    ''' WPF counterpart of PlotTStatTapDemand. It builds the same four points as a list and assigns
    ''' them as the first series' ItemsSource. Nothing is drawn when no tap is active.
    ''' </summary>
    Private Sub PlotWPFTStatTapDemand()
        If _isRunning Then
            Dim currTime As Double = 0

            Dim s As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
            Dim plotList As New List(Of PointF)

            plotList.Add(New PointF(0, 0))

            If _tstatSlewOn > 0 Then
                currTime += _tstatSlewOn
            End If

            plotList.Add(New PointF(CSng(currTime), CSng(_tstatDemand)))
            currTime += 10
            plotList.Add(New PointF(CSng(currTime), CSng(_tstatDemand)))
            If _tstatSlewOff > 0 Then
                currTime += _tstatSlewOff
            End If
            plotList.Add(New PointF(CSng(currTime), 0))

            s.ItemsSource = plotList

            'Graph axis settings
            WPFGraph.ChartView.AxisX.Max = currTime
            WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1

        End If
    End Sub

    ''' <summary>
    ''' Series 0 is the configured speed curve: zero up to the off duty cycle, a vertical step to
    ''' the off demand, a straight rise to full demand at 100%, then a drop back to 0. Series 1 is a
    ''' vertical marker at the current duty cycle that reaches the target demand.
    ''' </summary>
    Public Sub SetPWMFixedGraphData()
        Dim s As ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
        s.PointData.Clear()

        'Note: Values are floored at 0 (important b/c Endura only has PWM mode with big off range)
        s.PointData.Add(New PointF(0, 0))
        s.PointData.Add(New PointF(CSng(_vspdOffDC), 0))
        s.PointData.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
        s.PointData.Add(New PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
        s.PointData.Add(New PointF(100, 0))

        s = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
        s.PointData.Length = 2
        'SetData
        s.X(0) = PWMState
        s.Y(0) = 0.0
        s.X(1) = PWMState
        s.Y(1) = _vspdDemand
    End Sub

    ''' <summary>
    ''' WPF version of the same two series, each replaced by assigning a new list as its
    ''' ItemsSource.
    ''' </summary>
    Public Sub SetPWMFixedWPFGraphData()
        Dim s As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)
        Dim plotList As New List(Of PointF)

        plotList.Add(New PointF(0, 0))
        plotList.Add(New PointF(CSng(_vspdOffDC), 0))
        plotList.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
        plotList.Add(New PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
        plotList.Add(New PointF(CSng(MaxDutyCycle), 0))

        s.ItemsSource = plotList

        s = WPFGraph.ChartData.Children(PWMStateSeries)
        plotList = New List(Of PointF)

        plotList.Add(New PointF(CSng(PWMState), 0))
        plotList.Add(New PointF(CSng(PWMState), CSng(_vspdDemand)))

        s.ItemsSource = plotList
    End Sub

    ''' <summary>
    ''' Straight line through (off DC, off demand) and (100%, full demand). With off 20% at 300 RPM
    ''' and full 1200 RPM, the slope is 900/80 = 11.25 and the offset is 75, so 60% gives 750 RPM.
    ''' The result is rounded to whole units.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        Dim slope As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)
        Dim offset As Double = _vspdOffDemand - slope * _vspdOffDC

        Return Math.Round(slope * dutyCycle + offset, 0)
    End Function

    ''' <summary>
    ''' Returns the state of an opto line from the matching base-class line field. Any flag not
    ''' listed returns False.
    ''' </summary>
    Private Function IsLineActive(ByVal optoLine As OptoGroup1Flags) As Boolean
        Select Case optoLine
            Case OptoGroup1Flags.G
                Return _gLine
            Case OptoGroup1Flags.BK
                Return _bkLine
            Case OptoGroup1Flags.EM
                Return _emLine
            Case OptoGroup1Flags.O
                Return _oLine
            Case OptoGroup1Flags.R
                Return _rLine
            Case OptoGroup1Flags.W
                Return _wLine
            Case OptoGroup1Flags.Y1
                Return _y1Line
            Case OptoGroup1Flags.Y2
                Return _y2Line
            Case Else
                Return False
        End Select
    End Function

End Class
