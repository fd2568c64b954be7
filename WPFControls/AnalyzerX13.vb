Imports System.ComponentModel
Imports System.Drawing
Imports ECM_Objects
Imports ECM_Objects.UserMemory.Tap

Public Class AnalyzerX13
    Inherits Analyzer

#Region "Private members"

    ''' <summary>
    ''' For the X13 the max duty cycle is 100 %.
    ''' </summary>
    Const MaxDutyCycle = 100.0R

    ''' <summary>
    ''' Number of decimal places demand and duty cycle values are formatted to.
    ''' </summary>
    Const DemandPrecision As Integer = 0

#End Region

#Region "Analysis series"

    ''' <summary>
    ''' Index of the graph series to use to display the PWM configuration.
    ''' </summary>
    Const ConfigSeries As Integer = 0

    ''' <summary>
    ''' Index of the graph series to use display information about the PWM signal.
    ''' </summary>
    Const PWMStateSeries As Integer = 1

#End Region

#Region "Pin configurations"

    ''' <summary>
    ''' Tap-to-input mapping. Configure, PerformTStatAnalysis and OutputTStatAnalysis repeat these
    ''' pairs inline, so a change here must be made there too.
    ''' </summary>
    Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W

#End Region

#Region "User memory"

    ''' <summary>
    '''Current X13 user memory / program.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _pgm As UserMemoryX13

    Public Overrides Property UserMem As UserMemory
        Get
            Return _pgm
        End Get
        Protected set
            ' Throws InvalidCastException for any program that is not UserMemoryX13.
            _pgm = DirectCast(Value, UserMemoryX13)
        End Set
    End Property

#End Region

#Region "Analysis results"

    ''' <summary>
    ''' Kept between calls because variable speed hysteresis reads the previous state.
    ''' </summary>
    Private _isRunning As Boolean = False

    ''' <summary>
    ''' Target demand in RPM when the motor is running
    ''' </summary>
    Private _vspdDemand As Double = Nothing

    ''' <summary>
    ''' Demand in RPM when the PWM duty cycle is LE the off point.
    ''' </summary>
    Private _vspdOffDemand As Double = Nothing

    ''' <summary>
    ''' Demand in RPM when the PWM duty cycle is GE the on point.
    ''' </summary>
    Private _vspdOnDemand As Double = Nothing

    ''' <summary>
    ''' Demand in RPM when the PWM duty cycle is at 100 %
    ''' </summary>
    Private _vspdFullDemand As Double = Nothing

    ''' <summary>
    ''' Duty cycle in percent at which the motor turns off.
    ''' </summary>
    Private _vspdOffDC As Double = Nothing

    ''' <summary>
    ''' Duty cycle in percent at which the motor turns on.
    ''' </summary>
    Private _vspdOnDC As Double = Nothing

    Private _tstatDemand As Double = Nothing
    ''' <summary>
    ''' -1 means no tap governs.
    ''' </summary>
    Private _tstatSourceTapNumber As Integer = -1
    Private _tstatSourceTap As UserMemory.Tap = Nothing
    Private _tstatDemandMax As Double = Nothing
    Private _tstatSlewOn As Double = Nothing
    Private _tstatSlewOff As Double = Nothing
    Private _tstatOffDelay As Double = Nothing

#End Region

    Protected Friend Sub New(pgm As UserMemoryX13, Optional appInfo As ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

    Public Overrides Sub Configure()

        ' Logic to select the active tap target speed based on the PWM configuration
        ' and active toggle inputs replicates ECM control logic.
        ' The data needed to perform this logic needs to be read from the original
        ' program file or the extracted PGM file.
        ' Need to revise the control logic when reading the data directly from a device.

        ' In the event of multiple inputs with equal priority (e.g. priority 1) the lowest numbered toggle is silently used
        ' Analysis or descriptions of modes do not need to be sophisticated or discuss this event.

        'Remove any previously created line info.
        Dim flag = TStatLineFlags.Line0
        ' The line mask is built with +=, which acts as a bitwise OR only while each bit is added
        ' once. Resetting here keeps repeated Configure calls from adding the same bits twice.
        TStatLinesUsed = TStatLineFlags.None
        TStatLines.Clear()

        ' The highest demand among the active taps only sets the demand axis range. With no active
        ' tap it stays 0.
        If Me.IsTStatConfigured Then
            Dim maxDemand As Short = 0
            If Me.UserMem.TapActive(Tap1, 0) = UserMemory.TapState.Active Then
                maxDemand = Math.Max(maxDemand, Me.UserMem.Demand(Tap1))
            End If
            If Me.UserMem.TapActive(Tap2, 0) = UserMemory.TapState.Active Then
                maxDemand = Math.Max(maxDemand, Me.UserMem.Demand(Tap2))
            End If
            If Me.UserMem.TapActive(Tap3, 0) = UserMemory.TapState.Active Then
                maxDemand = Math.Max(maxDemand, Me.UserMem.Demand(Tap3))
            End If
            If Me.UserMem.TapActive(Tap4, 0) = UserMemory.TapState.Active Then
                maxDemand = Math.Max(maxDemand, Me.UserMem.Demand(Tap4))
            End If
            If Me.UserMem.TapActive(Tap5, 0) = UserMemory.TapState.Active Then
                maxDemand = Math.Max(maxDemand, Me.UserMem.Demand(Tap5))
            End If
            ' Tap demand is scaled by 255 to a fraction of full output torque. A demand of 128
            ' with 40 oz-ft full torque gives 128 / 255 ≈ 0.502, about 20.08 oz-ft.
            Dim dutyCycle As Double = maxDemand / 255.0R
            Me._tstatDemandMax = Me.UserMem.GetFullOutputTorque * dutyCycle
        End If

        ' Five consecutive bits from Line0 upward, in Tap1 to Tap5 order. Each label must stay
        ' paired with the same input as the Tap constants.
        TStatLinesUsed += flag
        TStatLines(flag) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)
        flag <<= 1
        TStatLinesUsed += flag
        TStatLines(flag) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)
        flag <<= 1
        TStatLinesUsed += flag
        TStatLines(flag) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)
        flag <<= 1
        TStatLinesUsed += flag
        TStatLines(flag) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)
        flag <<= 1
        TStatLinesUsed += flag
        TStatLines(flag) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)

    End Sub

    Public Overrides Sub PerformAnalysis()

        ' Fresh builders each call, so no text carries over from a previous analysis.
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If

        ' Address Data
        AppendUserMemInfo(_sbSummary)

        ' Mode Data
        AppendUserMemBasics(_sbSummary)

        ' Full Output Torque
        _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque())

        ' With power off the summary is still built, but the analysis fields keep whatever values
        ' the last run left.
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        Select Case Me.SelectedMode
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

#Region "Analysis"

    Private Sub PerformVSpdAnalysis()

        ' Both points are converted to percent so they compare directly with PWMState.
        Me._vspdOffDC = Me.ValueAsPct(Me.UserMem.PWMTurnOffPoint)
        Me._vspdOnDC = Me.ValueAsPct(Me.UserMem.PWMTurnOnPoint)

        ' Hysteresis: below the off point the motor stops, at or above the on point it starts, and
        ' in between it keeps the state left by the previous analysis, or False on the first run.
        If Me.PWMState < Me._vspdOffDC Then
            Me._isRunning = False
        ElseIf Me.PWMState >= Me._vspdOnDC Then
            Me._isRunning = True
        End If

        ' Calculate the motor speeds at 100% demand, demand at turn off duty cycle,
        ' and demand at the turn on duty cycle.
        Dim pwmDemand = Me.UserMem.PWMDemand(UserMemory.PWMDemandLevel.Max)
        Me._vspdFullDemand = Math.Round(Me.UserMem.SpeedInRPM(pwmDemand), 0)

        ' At or below the turn off duty cycle the demand is the minimum on handling.
        pwmDemand = UserMem.PWMDemand(UserMemory.PWMDemandLevel.Min)
        Me._vspdOffDemand = Math.Round(Me.UserMem.SpeedInRPM(pwmDemand), 0)

        ' At or above the turn on duty cycle the demand is dictated by solving the target
        ' demand equation using the minimum and max demands and duty cycles.
        Me._vspdOnDemand = TargetDemandAtDutyCycle(Me._vspdOnDC)

        If Not Me._isRunning Then
            ' A stopped motor reports 0 RPM, not the off point demand.
            Me._vspdDemand = 0
        Else
            Me._vspdDemand = TargetDemandAtDutyCycle(Me.PWMState)
        End If

        OutputVSpdAnalysis()

    End Sub

    ''' <summary>
    ''' Priority runs from W (Tap5) down to O (Tap1), so the highest-numbered active tap governs.
    ''' </summary>
    Private Sub PerformTStatAnalysis()

        ' For the X13 toggle input order does not affect which toggle governs the demand when
        ' more than one toggle is active at the same time.

        ' Find highest priority active toggle
        If IsLineActive(OptoGroup1Flags.W) Then
            Me._tstatSourceTapNumber = 5
            Me._tstatSourceTap = Tap5
        ElseIf IsLineActive(OptoGroup1Flags.Y1) Then
            Me._tstatSourceTapNumber = 4
            Me._tstatSourceTap = Tap4
        ElseIf IsLineActive(OptoGroup1Flags.BK) Then
            Me._tstatSourceTapNumber = 3
            Me._tstatSourceTap = Tap3
        ElseIf IsLineActive(OptoGroup1Flags.G) Then
            Me._tstatSourceTapNumber = 2
            Me._tstatSourceTap = Tap2
        ElseIf IsLineActive(OptoGroup1Flags.O) Then
            Me._tstatSourceTapNumber = 1
            Me._tstatSourceTap = Tap1
        Else
            ' No toggle active.
            Me._tstatSourceTapNumber = -1
        End If

        ' The motor counts as running only when some tap was found.
        If Me._tstatSourceTapNumber >= 1 AndAlso Me._tstatSourceTapNumber <= 5 Then
            Me._isRunning = True
        Else
            Me._isRunning = False
        End If

        ' Demand uses the same 0-255 scaling as the maximum computed in Configure.
        Dim dutyCycle As Double = CDbl(Me.UserMem.Demand(Me._tstatSourceTap)) / 255.0R
        Me._tstatDemand = Me.UserMem.GetFullOutputTorque * dutyCycle

        Me._tstatSlewOff = GetSlewTime(Me.UserMem.SlewOff(Me._tstatSourceTap))
        ' Slew times come back in seconds. Any slew code not listed in GetSlewTime throws from
        ' here and ends the analysis.
        Me._tstatSlewOn = GetSlewTime(Me.UserMem.SlewOn(Me._tstatSourceTap))
        Me._tstatOffDelay = GetOffDelay(Me._tstatSourceTap)

        OutputTStatAnalysis()

    End Sub

    ''' <summary>
    ''' Maps the stored off delay code to seconds. Codes 3 and 6 depend on MaxOffDelay. Unlisted
    ''' codes such as 4, 9 or above 11 return -1, which is printed as -1.00.
    ''' </summary>
    Private Function GetOffDelay(tap As UserMemory.Tap) As Single

        Dim delay As Single

        ' The off delay is shared between motor speeds on the X13.
        Select Case DirectCast(Me.UserMem, UserMemoryX13).OffDelay(tap)

            Case 0
                delay = 0
            Case 1
                delay = 30
            Case 2
                delay = 45
            Case 3
                If DirectCast(Me.UserMem, UserMemoryX13).MaxOffDelay = 50 Then
                    delay = 13
                Else
                    delay = 60
                End If

            Case 5
                delay = 90
            Case 6
                If DirectCast(Me.UserMem, UserMemoryX13).MaxOffDelay = 50 Then
                    delay = 30
                Else
                    delay = 120
                End If

            Case 7
                delay = 45
            Case 8
                delay = 60
            Case 10
                delay = 90
            Case 11
                delay = 120
            Case Else
                delay = -1
        End Select

        Return delay

    End Function

    Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
        Dim rate As Single

        Select Case SlewRate
            Case X13_Slew_Rate.s3_8
                rate = 3.8
            Case X13_Slew_Rate.s13_0
                rate = 13
            Case X13_Slew_Rate.s25_9
                rate = 25.9
            Case X13_Slew_Rate.s35_5
                rate = 35.5
            Case X13_Slew_Rate.s45_6
                rate = 45.6
            Case X13_Slew_Rate.s53_2
                rate = 53.2
            Case X13_Slew_Rate.s59_9
                rate = 59.9
            Case X13_Slew_Rate.s68_5
                rate = 68.5
            Case X13_Slew_Rate.s79_9
                rate = 79.9
            Case X13_Slew_Rate.s87_1
                rate = 87.1
            Case X13_Slew_Rate.s95_8
                rate = 95.8
            Case X13_Slew_Rate.s106_5
                rate = 106.5
            Case X13_Slew_Rate.s119_8
                rate = 119.8
            Case X13_Slew_Rate.s136_9
                rate = 136.9
            Case X13_Slew_Rate.s159_7
                rate = 159.7
            Case X13_Slew_Rate.s191_7
                rate = 191.7
            ' Reaching this raises an InvalidEnumArgumentException to the caller, with no fallback
            ' value.
            Case Else
                Throw New InvalidEnumArgumentException()
        End Select


        Return rate

    End Function

#End Region

#Region "Analysis output"

    Private Sub OutputVSpdAnalysis()

        _sbAnalysis.AppendLine("Variable Speed Mode")

        If Me._isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F0} RPM at {1:F1}% Duty Cycle", Me._vspdDemand, PWMState))
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} RPM at {1:F1}% Duty Cycle", Me._vspdOffDemand, Me._vspdOffDC))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} RPM at {1:F1}% Duty Cycle", Me._vspdOnDemand, Me._vspdOnDC))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} RPM", Me._vspdFullDemand))

    End Sub

    Private Sub OutputTStatAnalysis()

        Dim activated = False
        _sbAnalysis.AppendLine("Discrete Mode")
        If Me._isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            ' Nothing else is reported for a stopped motor.
            Exit Sub
        End If

        '--
        _sbAnalysis.Append("Activated Taps:")
        If IsLineActive(OptoGroup1Flags.O) Then
            _sbAnalysis.Append(" Tap1")
            activated = True
        End If
        If IsLineActive(OptoGroup1Flags.G) Then
            _sbAnalysis.Append(" Tap2")
            activated = True
        End If
        If IsLineActive(OptoGroup1Flags.BK) Then
            _sbAnalysis.Append(" Tap3")
            activated = True
        End If
        If IsLineActive(OptoGroup1Flags.Y1) Then
            _sbAnalysis.Append(" Tap4")
            activated = True
        End If
        If IsLineActive(OptoGroup1Flags.W) Then
            _sbAnalysis.Append(" Tap5")
            activated = True
        End If
        If Not activated Then
            _sbAnalysis.Append(" None")
        End If
        _sbAnalysis.AppendLine()

        If Me._tstatSourceTapNumber >= 1 AndAlso Me._tstatSourceTapNumber <= 5 Then
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", Me._tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", Me._tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", Me._tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", Me._tstatSlewOff))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", Me._tstatOffDelay))

    End Sub

#End Region

#Region "Graphing"

    Public Overrides Sub ConfigureGraph(graph As Controls_Configuration.Ctl_Chart_2D)

        MyBase.ConfigureGraph(graph)

        If Me.SelectedMode = DevBoxMode.VSPD Then
            ConfigurePWMGraph()

            With AnalysisGraph.ChartArea
                With .AxisX
                    .Min = 0
                    .Max = MaxDutyCycle
                    .Font = New Drawing.Font(.Font.FontFamily, 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
                    .AnnoVerticalText = True    'Text is rotated to make it more readable
                    .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                    .ValueLabels.Clear()
                    ' Label the turn off and on duty cycles.
                    .ValueLabels.Add(Me._vspdOffDC, "OFF")
                    .ValueLabels.Add(Me._vspdOnDC, "ON")
                    ' Tick labels every 10 %, skipped within 5 % of the OFF or ON label so the
                    ' texts do not overlap. With OFF at 22 and ON at 35, the labels 20, 30 and 40
                    ' are all dropped, since a gap of exactly 5 is not > 5.
                    For dc As Integer = 0 To MaxDutyCycle Step 10
                        If Math.Abs(dc - Me._vspdOffDC) > 5 AndAlso Math.Abs(dc - Me._vspdOnDC) > 5 Then
                            .ValueLabels.Add(dc, dc.ToString())
                        End If
                    Next

                End With

                With .AxisY
                    .Min = 0
                    .Max = Me._vspdFullDemand
                End With
            End With

            If Me.PowerOn Then
                SetPWMFixedGraphData()
            End If

        ElseIf Me.SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelGraph()
            Me.AnalysisGraph.YAxisTitle = "Demand (oz-ft)"
            Me.AnalysisGraph.ChartArea.AxisY.AutoMax = True
            Me.AnalysisGraph.ChartArea.AxisY.AutoMajor = True
            Me.AnalysisGraph.ChartArea.AxisY.AutoMinor = True
            ' 10 % headroom above the highest active tap demand.
            Me.AnalysisGraph.ChartArea.AxisY.Max = Me._tstatDemandMax * 1.1

            Me.AnalysisGraph.ChartArea.AxisX.AutoMajor = True
            Me.AnalysisGraph.ChartArea.AxisX.AutoMinor = True

            PlotTStatTapDemand()

        End If

    End Sub

    Public Overrides Sub ConfigureGraph(graph As WPF_Graphing.AnalysisGraph)

        MyBase.ConfigureGraph(graph)

        If Me.SelectedMode = DevBoxMode.VSPD Then
            ConfigureWPFPWMGraph()

            With WPFGraph.ChartView
                With .AxisX
                    .Min = 0
                    .Max = MaxDutyCycle
                    .AnnoAngle = 90
                End With

                .AxisY.Min = 0
                ' A zero full demand would give an empty axis range, so 1 is used instead.
                If Me._vspdFullDemand > 0 Then
                    .AxisY.Max = Me._vspdFullDemand
                Else
                    .AxisY.Max = 1
                End If
            End With

            If Me.PowerOn Then
                SetPWMFixedWPFGraphData()
            End If

        ElseIf Me.SelectedMode = DevBoxMode.TSTAT Then

            ConfigureConstantLevelWPFGraph()
            Me.WPFGraph.YAxisTitle = "Demand (oz-ft)"
            With Me.WPFGraph.ChartView.AxisY
                .AutoMax = True
                .Max = Me._tstatDemandMax * 1.1
            End With

            PlotWPFTStatTapDemand()

        End If

    End Sub

    Private Sub PlotTStatTapDemand()

        If Me._isRunning Then
            Dim demandStart As Double = 0

            With Me.AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
                .PointData.Clear()
                .PointData.Add(New PointF(0, 0))
                ' Trapezoid: ramp up over the on slew, hold 10 s, ramp down over the off slew.
                ' With slew on 3.8 and slew off 13, the points fall at 0, 3.8, 13.8 and 26.8 s.
                ' Non-positive slew times add no width.
                If Me._tstatSlewOn > 0 Then
                    demandStart += Me._tstatSlewOn
                End If
                .PointData.Add(New PointF(demandStart, Me._tstatDemand))

                ' add the demand points for 10 seconds.
                demandStart += 10
                .PointData.Add(New PointF(demandStart, Me._tstatDemand))
                If Me._tstatSlewOff > 0 Then
                    demandStart += Me._tstatSlewOff
                End If
                .PointData.Add(New PointF(demandStart, 0))
                ' The X axis ends exactly at the last point.
                Me.AnalysisGraph.ChartArea.AxisX.Max = demandStart
                Me.AnalysisGraph.ChartArea.AxisY.Max = Me._tstatDemandMax * 1.1
            End With
        End If

    End Sub

    Private Sub PlotWPFTStatTapDemand()

        If Me._isRunning Then
            Dim demandStart As Double = 0

            With DirectCast(Me.WPFGraph.ChartData.Children(0), C1.WPF.C1Chart.DataSeries)
                ' The X and Y points for the demand are shared.

                Dim ptList = New List(Of PointF)
                ptList.Add(New PointF(0, 0))
                ' Same trapezoid as the WinForms plot.
                If Me._tstatSlewOn > 0 Then
                    demandStart += Me._tstatSlewOn
                End If
                ptList.Add(New PointF(demandStart, Me._tstatDemand))

                ' add the demand points for 10 seconds.
                demandStart += 10
                ptList.Add(New PointF(demandStart, Me._tstatDemand))
                If Me._tstatSlewOff > 0 Then
                    demandStart += Me._tstatSlewOff
                End If
                ptList.Add(New PointF(demandStart, 0))
                .ItemsSource = ptList
                Me.WPFGraph.ChartView.AxisX.Max = demandStart

                Me.WPFGraph.ChartView.AxisY.Max = Me._tstatDemandMax * 1.1

            End With
        End If

    End Sub

    Public Overloads Sub SetPWMFixedGraphData()

        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
            ' The X and Y points for the fixed configuration are shared.
            .PointData.Clear()
            .PointData.Add(New PointF(0, 0))
            ' Zero up to the off point, a vertical step to the off demand, a slope to full demand
            ' at 100 %, then back to zero. The on point lies on that slope and is not plotted
            ' separately.
            .PointData.Add(New PointF(CSng(Me._vspdOffDC), 0))
            .PointData.Add(New PointF(CSng(Me._vspdOffDC), CSng(Me._vspdOffDemand)))
            .PointData.Add(New PointF(MaxDutyCycle, CSng(Me._vspdFullDemand)))
            .PointData.Add(New PointF(MaxDutyCycle, 0))

        End With

        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(1)
            ' The actual is a 4th point on the fixed line.
            .PointData.Length = 2
            .X(0) = Me.PWMState
            .Y(0) = 0.0
            .X(1) = Me.PWMState
            .Y(1) = Me._vspdDemand
        End With

    End Sub

    Public Overloads Sub SetPWMFixedWPFGraphData()

        With DirectCast(Me.WPFGraph.ChartData.Children(ConfigSeries), C1.WPF.C1Chart.DataSeries)
            ' The X and Y points for the fixed configuration are shared.
            Dim ptList = New List(Of PointF)
            ptList.Add(New PointF(0, 0))
            ptList.Add(New PointF(CSng(Me._vspdOffDC), 0))
            ptList.Add(New PointF(CSng(Me._vspdOffDC), CSng(Me._vspdOffDemand)))
            ptList.Add(New PointF(MaxDutyCycle, CSng(Me._vspdFullDemand)))
            ptList.Add(New PointF(MaxDutyCycle, 0))

            .ItemsSource = ptList
        End With
        With DirectCast(Me.WPFGraph.ChartData.Children(PWMStateSeries), C1.WPF.C1Chart.DataSeries)
            ' The actual is a 4th point on the fixed line.
            Dim ptList = New List(Of PointF)
            ' The same marker as series 1 of the WinForms chart.
            ptList.Add(New PointF(CSng(Me.PWMState), 0))
            ptList.Add(New PointF(CSng(Me.PWMState), CSng(Me._vspdDemand)))
            .ItemsSource = ptList
        End With

    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Calculate demand at a specific duty cycle and round
    ''' to nearest RPM.
    ''' </summary>
    ''' <param name="dutyCycle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double

        ' Straight line through (off DC, off demand) and (100 %, full demand), using the already
        ' rounded RPM values. With off 20 %, 300 RPM and full 1200 RPM: slope = 900 / 80 = 11.25,
        ' offset = 300 - 225 = 75, so 60 % gives 750 RPM. The off point must stay below 100 % or
        ' the slope is not finite.
        Dim slope As Double = (Me._vspdFullDemand - Me._vspdOffDemand) / (MaxDutyCycle - Me._vspdOffDC)
        Dim offset As Double = Me._vspdOffDemand - slope * Me._vspdOffDC

        Return Math.Round(slope * dutyCycle + offset, 0)

    End Function

    Private Function IsLineActive(optoLine As OptoGroup1Flags) As Boolean

        Dim active As Boolean

        Select Case optoLine
            Case OptoGroup1Flags.G
                active = _gLine
            Case OptoGroup1Flags.BK
                active = _bkLine
            Case OptoGroup1Flags.EM
                active = _emLine
            Case OptoGroup1Flags.O
                active = _oLine
            Case OptoGroup1Flags.R
                active = _rLine
            Case OptoGroup1Flags.W
                active = _wLine
            Case OptoGroup1Flags.Y1
                active = _y1Line
            Case OptoGroup1Flags.Y2
                active = _y2Line
            ' Inputs not listed here always read as inactive.
            Case Else
                active = False
        End Select

        Return active

    End Function

#End Region

End Class
