Imports ECM_Objects.UserMemory

Public Class AnalyzerCR59_Lorrovex
    Inherits Analyzer

#Region "Constants"
    ''' <summary>
    ''' Upper end of the duty-cycle axis. TargetDemandAtDutyCycle also treats it as the duty cycle
    ''' at which full-on demand is reached.
    ''' </summary>
    Private Const MaxDutyCycle As Double = 100.0
    ''' <summary>
    ''' Number of decimals for rounded RPM values; zero gives whole RPM.
    ''' </summary>
    Private Const DemandPrecision As Integer = 0
    ''' <summary>
    ''' Index of the WPF series holding the speed-versus-duty-cycle curve; PWMStateSeries indexes
    ''' the vertical marker for the current duty cycle.
    ''' </summary>
    Private Const ConfigSeries As Integer = 0
    Private Const PWMStateSeries As Integer = 1
    ''' <summary>
    ''' Pairing of taps to opto lines: Tap1=O, Tap2=G, Tap3=BK, Tap4=Y1, Tap5=W. Configure,
    ''' PerformTStatAnalysis and OutputTStatAnalysis spell out the same pairing.
    ''' </summary>
    Private Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Private Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Private Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Private Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Private Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W
#End Region   'Constants

#Region "Variables"
    ''' <summary>
    ''' Typed backing store for UserMem, so CR59-specific members are reachable without casting.
    ''' </summary>
    Protected _pgm As ECM_Objects.UserMemoryCR59Lorrovex

    ''' <summary>
    ''' In variable speed mode this keeps its previous value when the duty cycle sits between the
    ''' off and on points, giving hysteresis. In thermostat mode it is true only when a source tap
    ''' was found.
    ''' </summary>
    Private _isRunning As Boolean = False
    ''' <summary>
    ''' Demand values in RPM, rounded to DemandPrecision; _vspdDemand is 0 while stopped.
    ''' </summary>
    Private _vspdDemand As Double = 0.0
    Private _vspdOffDemand As Double = 0.0
    Private _vspdOnDemand As Double = 0.0
    Private _vspdFullDemand As Double = 0.0
    ''' <summary>
    ''' Turn-off and turn-on points expressed as duty-cycle percentages.
    ''' </summary>
    Private _vspdOffDC As Double = 0.0
    Private _vspdOnDC As Double = 0.0
    Private _tstatDemand As Double = 0.0
    ''' <summary>
    ''' 1 to 5 names the tap driving thermostat demand; -1 means no tap line was active.
    ''' </summary>
    Private _tstatSourceTapNumber As Integer = -1
    Private _tstatSourceTap As ECM_Objects.UserMemory.Tap = 0
    ''' <summary>
    ''' Ramp-up, ramp-down and off-delay times in seconds for the thermostat output and plot; a
    ''' value of zero or less adds no ramp time.
    ''' </summary>
    Private _tstatSlewOn As Double = 0.0
    Private _tstatSlewOff As Double = 0.0
    Private _tstatOffDelay As Double = 0.0
#End Region   'Variables

#Region "Initialization"
    ''' <summary>
    ''' Hands the program and optional info objects to the Analyzer constructor; either info object
    ''' may be Nothing.
    ''' </summary>
    Protected Friend Sub New(pgm As ECM_Objects.UserMemoryCR59Lorrovex, Optional appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub
#End Region   'Initialization

#Region "Public Properties"
    ''' <summary>
    ''' Exposes the typed CR59 program through the base UserMemory type.
    ''' </summary>
    Public Overrides Property UserMem() As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As ECM_Objects.UserMemory)
            ' CType throws if the value is not a UserMemoryCR59Lorrovex, so only that program type
            ' can be stored here.
            _pgm = CType(value, ECM_Objects.UserMemoryCR59Lorrovex)
        End Set
    End Property
#End Region   'Public Properties

#Region "Public Methods"
    ''' <summary>
    ''' Rebuilds the thermostat line table from scratch: the used-lines mask and dictionary are
    ''' cleared, then five entries labelled Tap 1 to Tap 5 are registered, each against its opto
    ''' flag. Every following key is the previous key shifted left one bit.
    ''' </summary>
    Public Overrides Sub Configure()
        Dim idx As TStatLineFlags = TStatLineFlags.Line0

        TStatLinesUsed = TStatLineFlags.None
        TStatLines.Clear()

        ' Finds the highest demand byte among taps active in slot 0. Starting from 0 means the
        ' result stays 0 when no tap is active.
        If (IsTStatConfigured = True) Then
            Dim demandLevel As Short = 0

            If UserMem.TapActive(Tap.Tap1, 0) = TapState.Active Then
                demandLevel = Math.Max(demandLevel, UserMem.Demand(Tap.Tap1))
            End If

            If UserMem.TapActive(Tap.Tap2, 0) = TapState.Active Then
                demandLevel = Math.Max(demandLevel, UserMem.Demand(Tap.Tap2))
            End If

            If UserMem.TapActive(Tap.Tap3, 0) = TapState.Active Then
                demandLevel = Math.Max(demandLevel, UserMem.Demand(Tap.Tap3))
            End If

            If UserMem.TapActive(Tap.Tap4, 0) = TapState.Active Then
                demandLevel = Math.Max(demandLevel, UserMem.Demand(Tap.Tap4))
            End If

            If UserMem.TapActive(Tap.Tap5, 0) = TapState.Active Then
                demandLevel = Math.Max(demandLevel, UserMem.Demand(Tap.Tap5))
            End If

            ' Scales the 0–255 demand byte to a fraction of full output, e.g. 204 / 255 = 0.8.
            Dim percentOfOutput As Double = CDbl(demandLevel) / 255.0
        End If

        ' The mask starts at None, so adding a distinct single-bit flag acts like a bitwise OR as
        ' long as no bit is added twice.
        TStatLinesUsed = CType(TStatLinesUsed + idx, TStatLineFlags)
        TStatLines(idx) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)

        idx = CType(idx << 1, TStatLineFlags)
        TStatLinesUsed = CType(TStatLinesUsed + idx, TStatLineFlags)
        TStatLines(idx) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)

        idx = CType(idx << 1, TStatLineFlags)
        TStatLinesUsed = CType(TStatLinesUsed + 256, TStatLineFlags)
        TStatLines(idx) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)

        idx = CType(idx << 1, TStatLineFlags)
        TStatLinesUsed = CType(TStatLinesUsed + idx, TStatLineFlags)
        TStatLines(idx) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)

        idx = CType(idx << 1, TStatLineFlags)
        TStatLinesUsed = CType(TStatLinesUsed + idx, TStatLineFlags)
        TStatLines(idx) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)

    End Sub

    ''' <summary>
    ''' Fresh StringBuilders on every call discard text from the previous run. Program info goes to
    ''' the summary whenever a program exists, even with power off.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New System.Text.StringBuilder()
        _sbAnalysis = New System.Text.StringBuilder()

        If (UserMem Is Nothing) Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
        Else
            AppendUserMemInfo(_sbSummary)
            AppendUserMemBasics(_sbSummary)

            If (PowerOn = False) Then
                _sbAnalysis.AppendLine("Power is OFF")
            Else
                ' None and any unrecognised mode produce the same unsupported-mode message.
                Select Case (SelectedMode)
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

                End Select '---SelectedMode() 
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the program's turn-off and turn-on points to percent, then applies hysteresis.
    ''' Below the off point the motor stops; at or above the on point it runs; anywhere between, the
    ''' prior state stands. Example: off 20%, on 30% and PWMState 25% leaves _isRunning unchanged.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()
        _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
        _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

        If PWMState < _vspdOffDC Then
            _isRunning = False
        ElseIf PWMState >= _vspdOnDC Then
            _isRunning = True
        End If

        ' Full-on and off demands come straight from the program as speeds, converted to RPM and
        ' rounded.
        Dim vspdDmd As Short = UserMem.PWMDemand(PWMDemandLevel.FullOnDemand)
        _vspdFullDemand = Math.Round(UserMem.SpeedInRPM(vspdDmd), DemandPrecision)

        vspdDmd = UserMem.PWMDemand(PWMDemandLevel.OffDemand)
        _vspdOffDemand = Math.Round(UserMem.SpeedInRPM(vspdDmd), DemandPrecision)

        ' The on-point RPM is interpolated on the off-to-full line rather than read from the
        ' program, so it depends on the two values above being set first.
        _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)
        If _isRunning = False Then
            _vspdDemand = 0
        Else
            _vspdDemand = TargetDemandAtDutyCycle(PWMState)
        End If

        '   Append the information to the proper StringBuilder object.
        OutputVSpdAnalysis()
    End Sub

    ''' <summary>
    ''' Checks lines from Tap5 down to Tap1, so the highest-numbered active tap wins. Example: with
    ''' G and W both active, Tap5 is the source.
    ''' </summary>
    Private Sub PerformTStatAnalysis()
        '   The CR59 can only support 1 TStat Demand Signal.
        '   Need to determine which tap, if any, and calculate actual total demand.
        If (IsLineActive(OptoGroup1Flags.W) = True) Then
            _tstatSourceTapNumber = 5
            _tstatSourceTap = CType(5, Tap)
        ElseIf (IsLineActive(OptoGroup1Flags.Y1) = True) Then
            _tstatSourceTapNumber = 4
            _tstatSourceTap = CType(4, Tap)
        ElseIf (IsLineActive(OptoGroup1Flags.BK) = True) Then
            _tstatSourceTapNumber = 3
            _tstatSourceTap = CType(3, Tap)
        ElseIf (IsLineActive(OptoGroup1Flags.G) = True) Then
            _tstatSourceTapNumber = 2
            _tstatSourceTap = CType(2, Tap)
        ElseIf (IsLineActive(OptoGroup1Flags.O) = True) Then
            '   Tap 1 can be used for a tstat signal but will never ever
            '   be used for the PWM signal on a CR59
            _tstatSourceTapNumber = 1
            _tstatSourceTap = CType(1, Tap)
        Else
            _tstatSourceTapNumber = -1
        End If

        ' Running is decided solely by whether a source tap was found.
        If (_tstatSourceTapNumber >= 1) AndAlso (_tstatSourceTapNumber <= 5) Then
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' Demand byte divided by 255 scales full output torque. Example: a byte of 153 gives 0.6 ×
        ' full torque.
        Dim levelAsPct As Double = CDbl(UserMem.Demand(_tstatSourceTap)) / 255.0
        _tstatDemand = UserMem.GetFullOutputTorque() * levelAsPct

        '   Append the information to the proper StringBuilder object.
        OutputTStatAnalysis()
    End Sub

    ''' <summary>
    ''' Writes the variable speed results: RPM with no decimals, duty cycles with one.
    ''' </summary>
    Private Sub OutputVSpdAnalysis()
        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _isRunning = True Then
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
    ''' Returns right after "Motor Stopped", so taps and demand figures are listed only while
    ''' running. Every active line is listed in Tap1-to-Tap5 order, even though only the source tap
    ''' sets demand.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        Dim tapWasActive As Boolean = False

        _sbAnalysis.AppendLine("Discrete Mode")

        If _isRunning = True Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            Exit Sub
        End If

        _sbAnalysis.Append("Activated Taps:")
        If (IsLineActive(OptoGroup1Flags.O) = True) Then
            _sbAnalysis.Append(" Tap1")
            tapWasActive = True
        End If
        If (IsLineActive(OptoGroup1Flags.G) = True) Then
            _sbAnalysis.Append(" Tap2")
            tapWasActive = True
        End If
        If (IsLineActive(OptoGroup1Flags.BK) = True) Then
            _sbAnalysis.Append(" Tap3")
            tapWasActive = True
        End If
        If (IsLineActive(OptoGroup1Flags.Y1) = True) Then
            _sbAnalysis.Append(" Tap4")
            tapWasActive = True
        End If
        If (IsLineActive(OptoGroup1Flags.W) = True) Then
            _sbAnalysis.Append(" Tap5")
            tapWasActive = True
        End If

        ' Appended when none of the five tap lines reports active at the time of listing.
        If (tapWasActive = False) Then _sbAnalysis.Append(" None")
        _sbAnalysis.AppendLine()

        If (_tstatSourceTapNumber >= 1) AndAlso (_tstatSourceTapNumber <= 5) Then
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", _tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", _tstatOffDelay))

    End Sub

    ''' <summary>
    ''' WinForms chart setup. In variable speed mode the X axis spans 0–100% with OFF and ON labels
    ''' at the turn points, plus every 10% tick not within 5 points of either. Example: with off 20
    ''' and on 28, ticks 20 and 30 are dropped while 0, 10 and 40–100 remain.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        If (SelectedMode = DevBoxMode.VSPD) Then
            '   Prepare to display Variable Speed Mode
            ConfigurePWMGraph()

            With AnalysisGraph.ChartArea
                With .AxisX
                    .Min = 0.0
                    .Max = MaxDutyCycle
                    .Font = New System.Drawing.Font(.Font.FontFamily, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                    .AnnoVerticalText = True
                    .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

                    .ValueLabels.Clear()
                    .ValueLabels.Add(_vspdOffDC, "OFF")
                    .ValueLabels.Add(_vspdOnDC, "ON")
                    For ix As Integer = 0 To 100 Step 10
                        If ((Math.Abs(ix - _vspdOffDC) > 5.0) AndAlso (Math.Abs(ix - _vspdOnDC) > 5.0)) Then
                            .ValueLabels.Add(ix, ix.ToString())
                        End If
                    Next ix
                End With

                With .AxisY
                    .Min = 0.0
                    ' The Y axis tops out at full-on demand, where the curve ends at 100% duty
                    ' cycle.
                    .Max = _vspdFullDemand
                End With
            End With

            '   Add the trend data points
            If (PowerOn = True) Then
                ' The curve and marker are plotted only with power on, when the variable speed
                ' fields were computed.
                SetPWMFixedGraphData()
            End If

        ElseIf (SelectedMode = DevBoxMode.TSTAT) Then
            '   Prepare to display Discrete Mode
            ConfigureConstantLevelGraph()

            AnalysisGraph.YAxisTitle = "Demand (oz-ft)"
            With AnalysisGraph.ChartArea
                .AxisY.AutoMax = True
                .AxisY.AutoMajor = True
                .AxisY.AutoMinor = True
                ' Leaves 10% headroom above full output torque so the demand plateau does not
                ' touch the top of the chart.
                .AxisY.Max = (UserMem.GetFullOutputTorque() * 1.1)

                .AxisX.AutoMajor = True
                .AxisX.AutoMinor = True
            End With

            '   Add the trend data points
            PlotTStatTapDemand()
        End If
    End Sub

    ''' <summary>
    ''' WPF counterpart of the WinForms setup with the same mode split. The Y maximum falls back to
    ''' 1.0 when full demand is not positive, so the axis still has a range.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        If (SelectedMode = DevBoxMode.VSPD) Then
            '   Prepare to display Variable Speed Mode
            ConfigureWPFPWMGraph()

            With WPFGraph.ChartView
                With .AxisX
                    .Min = 0.0
                    .Max = MaxDutyCycle
                    .AnnoAngle = 90.0
                End With

                With .AxisY
                    .Min = 0.0
                    If (_vspdFullDemand > 0) Then
                        .Max = _vspdFullDemand
                    Else
                        .Max = 1.0
                    End If
                End With
            End With

            '   Add the trend data points
            If (PowerOn = True) Then
                SetPWMFixedWPFGraphData()
            End If

        ElseIf (SelectedMode = DevBoxMode.TSTAT) Then
            '   Prepare to display Discrete Mode
            ConfigureConstantLevelWPFGraph()

            WPFGraph.YAxisTitle = "Demand (oz-ft)"
            With WPFGraph.ChartView
                .AxisY.AutoMax = True
                .AxisY.Max = (UserMem.GetFullOutputTorque() * 1.1)
            End With

            '   Add the trend data points
            PlotWPFTStatTapDemand()
        End If
    End Sub

    ''' <summary>
    ''' Draws a trapezoid: from 0 it ramps to demand over the slew-on time, holds for 10 seconds,
    ''' then ramps to 0 over the slew-off time. Example: slew on 2, slew off 3 and demand 40 give
    ''' (0,0), (2,40), (12,40), (15,0), with X max 15. Nothing is redrawn while stopped.
    ''' </summary>
    Private Sub PlotTStatTapDemand()
        If _isRunning = True Then
            Dim time As Double = 0.0

            Dim series As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
            series.PointData.Clear()
            series.PointData.Add(New Drawing.PointF(0, 0))

            If (_tstatSlewOn > 0) Then
                time += _tstatSlewOn
            End If
            series.PointData.Add(New Drawing.PointF(time, _tstatDemand))

            time += 10.0
            series.PointData.Add(New Drawing.PointF(time, _tstatDemand))

            If (_tstatSlewOff > 0) Then
                time += _tstatSlewOff
            End If
            series.PointData.Add(New Drawing.PointF(time, 0))

            AnalysisGraph.ChartArea.AxisX.Max = time
            AnalysisGraph.ChartArea.AxisY.Max = (UserMem.GetFullOutputTorque() * 1.1)
        End If
    End Sub

    ''' <summary>
    ''' Same trapezoid as the WinForms plot, delivered as a new list assigned to ItemsSource rather
    ''' than edits to existing point data.
    ''' </summary>
    Private Sub PlotWPFTStatTapDemand()
        If _isRunning = True Then
            Dim time As Double = 0.0

            Dim series As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
            Dim listPoints As New List(Of Drawing.PointF)
            listPoints.Add(New Drawing.PointF(0, 0))

            If (_tstatSlewOn > 0) Then
                time += _tstatSlewOn
            End If
            listPoints.Add(New Drawing.PointF(time, _tstatDemand))

            time += 10.0
            listPoints.Add(New Drawing.PointF(time, _tstatDemand))

            If (_tstatSlewOff > 0) Then
                time += _tstatSlewOff
            End If
            listPoints.Add(New Drawing.PointF(time, 0))
            series.ItemsSource = listPoints

            WPFGraph.ChartView.AxisX.Max = time
            WPFGraph.ChartView.AxisY.Max = (UserMem.GetFullOutputTorque() * 1.1)
        End If
    End Sub

    ''' <summary>
    ''' Series 0 traces the speed curve: zero up to the off point, a step up to off demand, a
    ''' straight line to full demand at 100%, then a drop to zero. Series 1 is a vertical line at
    ''' the current duty cycle up to the current demand.
    ''' </summary>
    Public Sub SetPWMFixedGraphData()
        '   Set the PWM Trend Data
        Dim series As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
        series.PointData.Clear()
        series.PointData.Add(New Drawing.PointF(0, 0))
        series.PointData.Add(New Drawing.PointF(_vspdOffDC, 0))
        series.PointData.Add(New Drawing.PointF(_vspdOffDC, _vspdOffDemand))
        series.PointData.Add(New Drawing.PointF(100, _vspdFullDemand))
        series.PointData.Add(New Drawing.PointF(100, 0))

        '   Set the PWM State data
        series = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(1)
        ' Setting Length to 2 sizes the point arrays so the indexed X/Y writes below stay in
        ' range.
        series.PointData.Length = 2
        series.X(0) = PWMState
        series.Y(0) = 0.0
        series.X(1) = PWMState
        series.Y(1) = _vspdDemand
    End Sub

    ''' <summary>
    ''' WPF version of the same two series, addressed through ConfigSeries and PWMStateSeries with a
    ''' new list for each.
    ''' </summary>
    Public Sub SetPWMFixedWPFGraphData()
        '   Set the PWM Trend Data
        Dim series As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)
        Dim listPoints As New List(Of Drawing.PointF)
        listPoints.Add(New Drawing.PointF(0, 0))
        listPoints.Add(New Drawing.PointF(_vspdOffDC, 0))
        listPoints.Add(New Drawing.PointF(_vspdOffDC, _vspdOffDemand))
        listPoints.Add(New Drawing.PointF(100, _vspdFullDemand))
        listPoints.Add(New Drawing.PointF(100, 0))
        series.ItemsSource = listPoints

        '   Set the PWM State data
        series = WPFGraph.ChartData.Children(PWMStateSeries)
        listPoints = New List(Of Drawing.PointF)
        listPoints.Add(New Drawing.PointF(PWMState, 0))
        listPoints.Add(New Drawing.PointF(PWMState, _vspdDemand))
        series.ItemsSource = listPoints
    End Sub

    ''' <summary>
    ''' Line through (off point, off demand) and (100%, full demand). Example: off 20% at 600 RPM
    ''' and full 1200 RPM give slope 600/80 = 7.5 and intercept 600 − 150 = 450, so 60% yields 900
    ''' RPM. An off point of exactly 100% makes the divisor zero, and Double division then gives
    ''' infinity or NaN rather than throwing.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        Dim slope As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)
        Dim yIntercept As Double = _vspdOffDemand - (slope * _vspdOffDC)

        Return Math.Round(slope * dutyCycle + yIntercept, AnalyzerCR59_Lorrovex.DemandPrecision)
    End Function

    ''' <summary>
    ''' Maps an opto flag to its stored line state; any flag not listed reports False.
    ''' </summary>
    Private Function IsLineActive(ByVal optoLine As OptoGroup1Flags) As Boolean
        Dim state As Boolean
        Select Case optoLine
            Case OptoGroup1Flags.G
                state = _gLine

            Case OptoGroup1Flags.BK
                state = _bkLine

            Case OptoGroup1Flags.EM
                state = _emLine

            Case OptoGroup1Flags.O
                state = _oLine

            Case OptoGroup1Flags.R
                state = _rLine

            Case OptoGroup1Flags.W
                state = _wLine

            Case OptoGroup1Flags.Y1
                state = _y1Line

            Case OptoGroup1Flags.Y2
                state = _y2Line

            Case Else
                state = False

        End Select
        Return state

    End Function
#End Region   'Public Methods

End Class
