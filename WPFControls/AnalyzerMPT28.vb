#Region " Imports "

Imports System.ComponentModel
Imports System.Drawing
Imports System.Math
Imports System.Text

Imports ECM_Objects

Imports Controls_Configuration
Imports WPF_Graphing

#End Region ' Imports

''' <summary>
''' Analyzer for UserMemory_MPT_28 programs. PerformAnalysis stores its results in the fields
''' below, and ConfigureGraph reads them, so PerformAnalysis must run first for the graph to
''' show current values.
''' </summary>
Public Class AnalyzerMPT28
    Inherits Analyzer

#Region " Constants "

    Private Const MaxDutyCycle As Double = 100 ' 100%
    ''' <summary>
    ''' Number of decimal places for RPM values; 0 rounds to whole RPM.
    ''' </summary>
    Private Const DemandPrecision As Integer = 0

    ' Constantn configuration for graph
    Private Const ConfigSeries As Integer = 0
    Private Const PWMStateSeries As Integer = 1

    ' Outputs used for thermostat mode
    Private Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Private Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Private Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Private Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Private Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W

#End Region ' Constants

#Region " Attributes "

    Protected _pgm As UserMemory_MPT_28

    ' Variable Speed Analysis values
    Private _isRunning As Boolean = False
    Private _vspdDemand As Double = 0
    Private _vspdOffDemand As Double = 0
    Private _vspdOnDemand As Double = 0
    Private _vspdFullDemand As Double = 0
    Private _vspdOffDC As Double = 0
    Private _vspdOnDC As Double = 0

    ' Thermostat Analysis values
    Private _tstatDemand As Double = 0
    Private _tstatSourceTapNumber As Integer = -1
    Private _tstatSourceTap As UserMemory.Tap = 0
    Private _tstatDemandMax As Double = 0
    Private _tstatSlewOn As Double = 0
    Private _tstatSlewOff As Double = 0
    Private _tstatOnDelay As Double = 0
    Private _tstatOffDelay As Double = 0

#End Region ' Attributes

#Region " Constructors "

    Protected Friend Sub New(ByVal pgm As UserMemory_MPT_28, _
                             Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, _
                             Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

#End Region ' Constructors

#Region " Properties "

    Public Overrides Property UserMem As UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As UserMemory)
            ' Throws InvalidCastException if the value is not a UserMemory_MPT_28.
            _pgm = CType(value, UserMemory_MPT_28)
        End Set
    End Property

#End Region ' Properties

#Region " Functions "

    ' Assigns thermostat inputs based on user mem flags
    Public Overrides Sub Configure()
        Dim currentLine As TStatLineFlags = TStatLineFlags.Line0

        ' Configure the thermostat analysis if thermostat is in use
        TStatLinesUsed = TStatLineFlags.None
        ' Cleared so repeated Configure calls start from an empty set of lines.
        TStatLines.Clear()
        If IsTStatConfigured Then
            ' Get the highest demand of the five thermostat taps
            Dim highestDemand As Short = 0
            ' Only taps that are on in the thermostat relay state count toward the graph's
            ' maximum demand.
            If UserMem.TapActive(UserMemory.Tap.One, UserMemory.RelayState.TStat) = UserMemory.TapState.On Then
                highestDemand = Max(highestDemand, UserMem.Demand(UserMemory.Tap.One))
            End If
            If UserMem.TapActive(UserMemory.Tap.Two, UserMemory.RelayState.TStat) = UserMemory.TapState.On Then
                highestDemand = Max(highestDemand, UserMem.Demand(UserMemory.Tap.Two))
            End If
            If UserMem.TapActive(UserMemory.Tap.Three, UserMemory.RelayState.TStat) = UserMemory.TapState.On Then
                highestDemand = Max(highestDemand, UserMem.Demand(UserMemory.Tap.Three))
            End If
            If UserMem.TapActive(UserMemory.Tap.Four, UserMemory.RelayState.TStat) = UserMemory.TapState.On Then
                highestDemand = Max(highestDemand, UserMem.Demand(UserMemory.Tap.Four))
            End If
            If UserMem.TapActive(UserMemory.Tap.Five, UserMemory.RelayState.TStat) = UserMemory.TapState.On Then
                highestDemand = Max(highestDemand, UserMem.Demand(UserMemory.Tap.Five))
            End If

            ' Tap demand is stored on a 0 to 255 scale, where 255 is full output torque. For
            ' example, a highest demand of 128 gives 128 / 255, about 0.502 of full torque. If
            ' no tap is on in thermostat state, this stays 0.
            Dim torquePercent As Double = highestDemand / 255
            '  Get the max torque demand.  Max demand is the full output torque adjusted for the highest programmed max demand
            _tstatDemandMax = (UserMem.GetFullOutputTorque() * torquePercent)
        End If

        ' Configure analysis lines
        ' Tap 1
        TStatLinesUsed = DirectCast(TStatLinesUsed + currentLine, TStatLineFlags)
        ' Each tap gets its own bit, shifted left once per tap, and the bit is also the key
        ' into TStatLines. Adding distinct bits gives the same result as Or.
        TStatLines(currentLine) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)
        currentLine = DirectCast(currentLine << 1, TStatLineFlags)
        ' Tap 2
        TStatLinesUsed = DirectCast(TStatLinesUsed + currentLine, TStatLineFlags)
        TStatLines(currentLine) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)
        currentLine = DirectCast(currentLine << 1, TStatLineFlags)
        ' Tap 3
        TStatLinesUsed = DirectCast(TStatLinesUsed + 256, TStatLineFlags)
        TStatLines(currentLine) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)
        currentLine = DirectCast(currentLine << 1, TStatLineFlags)
        ' Tap 4
        TStatLinesUsed = DirectCast(TStatLinesUsed + currentLine, TStatLineFlags)
        TStatLines(currentLine) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)
        currentLine = DirectCast(currentLine << 1, TStatLineFlags)
        ' Tap 5
        TStatLinesUsed = DirectCast(TStatLinesUsed + currentLine, TStatLineFlags)
        TStatLines(currentLine) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)
    End Sub

    ' Peforms mode specific analysis
    Public Overrides Sub PerformAnalysis()
        ' New builders on every call, so earlier results are discarded. The early returns
        ' below leave a single message in the analysis text.
        _sbSummary = New StringBuilder
        _sbAnalysis = New StringBuilder

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Return
        End If

        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque())

        ' The summary is still filled when power is off; only the mode analysis is skipped.
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Return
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

    ' Perform variable speed specific analysis
    Private Sub PerformVSpdAnalysis()
        ' Gather analysis values
        _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
        _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

        ' If off, check if crossed on point
        If PWMState < _vspdOffDC Then
            ' Off
            _isRunning = False
            ' If on, check if crossed off point
        ElseIf PWMState >= _vspdOnDC Then
            ' On
            _isRunning = True
        End If
        ' Else Indefinite state: Leave running state the same.

        ' Gather demand info
        Dim pwmDemand As Short
        pwmDemand = UserMem.PWMDemand(UserMemory.PWMDemandLevel.Max)
        ' With DemandPrecision 0, Math.Round rounds to whole RPM, and midpoints go to the even
        ' value. For example, 1200.5 becomes 1200.
        _vspdFullDemand = Math.Round(UserMem.SpeedInRPM(pwmDemand), DemandPrecision)
        pwmDemand = UserMem.PWMDemand(UserMemory.PWMDemandLevel.Off0)
        _vspdOffDemand = Math.Round(UserMem.SpeedInRPM(pwmDemand), DemandPrecision)

        ' Calculate On demand
        _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

        ' Calculate Target Demand and running state
        If Not _isRunning Then ' Off
            ' When stopped, the target is 0 regardless of duty cycle, which also sets the
            ' marker height.
            _vspdDemand = 0
        Else ' On
            _vspdDemand = TargetDemandAtDutyCycle(PWMState)
        End If

        OutputVSpdAnalysis()
    End Sub

    ' Perform thermostat inputs specific analysis
    Private Sub PerformTStatAnalysis()
        ' Determine which thermostat tap, if any, is active
        If IsLineActive(OptoGroup1Flags.W) Then
            _tstatSourceTapNumber = 5
            _tstatSourceTap = UserMemory.Tap.Five
        ElseIf IsLineActive(OptoGroup1Flags.Y1) Then
            _tstatSourceTapNumber = 4
            _tstatSourceTap = UserMemory.Tap.Four
        ElseIf IsLineActive(OptoGroup1Flags.BK) Then
            _tstatSourceTapNumber = 3
            _tstatSourceTap = UserMemory.Tap.Three
        ElseIf IsLineActive(OptoGroup1Flags.G) Then
            _tstatSourceTapNumber = 2
            _tstatSourceTap = UserMemory.Tap.Two
        ElseIf IsLineActive(OptoGroup1Flags.O) Then
            _tstatSourceTapNumber = 1
            _tstatSourceTap = UserMemory.Tap.One
        Else
            ' _tstatSourceTap is not reset here, so it keeps the tap from an earlier call
            ' (initially 0). The demand, slew and delay lines below are still computed from
            ' it. The report stops after "Motor Stopped", so they are not printed.
            _tstatSourceTapNumber = -1
        End If

        ' Set running state
        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' Get demand, assumption is that full demand is the max demand
        Dim torquePercent As Double = UserMem.Demand(_tstatSourceTap) / 255
        _tstatDemand = (UserMem.GetFullOutputTorque() * torquePercent)
        _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
        _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))
        _tstatOnDelay = GetOnDelay(_tstatSourceTap)
        _tstatOffDelay = GetOffDelay(_tstatSourceTap)

        OutputTStatAnalysis()
    End Sub

    ' Returns the Timer On Delay of the tap in seconds.  Returns -1 if not found.
    Private Function GetOnDelay(ByVal tap As UserMemory.Tap) As Single
        Dim onDelay As Single = -1

        ' The delay is parsed from text using the current culture.
        If Not Single.TryParse(CType(UserMem, UserMemory_MPT_28).RptOnDelay(tap), onDelay) Then onDelay = -1

        Return onDelay
    End Function

    ' Returns the Timer Off Delay of the tap in seconds.  Returns -1 if not found.
    Private Function GetOffDelay(ByVal tap As UserMemory.Tap) As Single
        Dim offDelay As Single = -1

        If Not Single.TryParse(CType(UserMem, UserMemory_MPT_28).RptOffDelay(tap), offDelay) Then offDelay = -1

        Return offDelay
    End Function

    ' Returns the Slew time in seconds.
    Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
        Dim slewTime As Single

        ' Fixed ramp time in seconds for each slew setting. The seconds increase with the
        ' table index.
        Select Case SlewRate
            Case UserMemory.Slew_Rate.LookupInput
                slewTime = 3.8
            Case UserMemory.Slew_Rate.Table01
                slewTime = 13.0
            Case UserMemory.Slew_Rate.Table02
                slewTime = 25.9
            Case UserMemory.Slew_Rate.Table03
                slewTime = 35.5
            Case UserMemory.Slew_Rate.Table04
                slewTime = 45.6
            Case UserMemory.Slew_Rate.Table05
                slewTime = 53.2
            Case UserMemory.Slew_Rate.Table06
                slewTime = 59.9
            Case UserMemory.Slew_Rate.Table07
                slewTime = 68.5
            Case UserMemory.Slew_Rate.Table08
                slewTime = 79.9
            Case UserMemory.Slew_Rate.Table09
                slewTime = 87.1
            Case UserMemory.Slew_Rate.Table10
                slewTime = 95.8
            Case UserMemory.Slew_Rate.Table11
                slewTime = 106.5
            Case UserMemory.Slew_Rate.Table12
                slewTime = 119.8
            Case UserMemory.Slew_Rate.Table13
                slewTime = 136.9
            Case UserMemory.Slew_Rate.Table14
                slewTime = 159.7
            Case UserMemory.Slew_Rate.Table15
                slewTime = 191.7
            Case Else
                ' Any slew setting not listed above throws. The exception is not caught in
                ' PerformTStatAnalysis, so the analysis text stops partway.
                Throw New InvalidEnumArgumentException()
        End Select

        Return slewTime
    End Function

    ' Outputs the variable speed analysis
    Private Sub OutputVSpdAnalysis()
        _sbAnalysis.AppendLine("Variable Speed Mode")

        ' Report run state
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        ' Target Demand
        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdDemand, PWMState))

        ' Off Point
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOffDemand, _vspdOffDC))

        ' On
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOnDemand, _vspdOnDC))

        ' Max Demand
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} RPM", _vspdFullDemand))
    End Sub

    ' Outputs the thermostat inputs analysis
    Private Sub OutputTStatAnalysis()
        Dim anyTapActive As Boolean = False

        _sbAnalysis.AppendLine("Discrete Mode")

        ' Report run state
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            Return
        End If

        ' Report the Activated Taps
        _sbAnalysis.Append("Activated Taps:")

        If IsLineActive(OptoGroup1Flags.O) Then
            _sbAnalysis.Append(" Tap1")
            anyTapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.G) Then
            _sbAnalysis.Append(" Tap2")
            anyTapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.BK) Then
            _sbAnalysis.Append(" Tap3")
            anyTapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.Y1) Then
            _sbAnalysis.Append(" Tap4")
            anyTapActive = True
        End If

        If IsLineActive(OptoGroup1Flags.W) Then
            _sbAnalysis.Append(" Tap5")
            anyTapActive = True
        End If

        If Not anyTapActive Then
            _sbAnalysis.Append(" None")
        End If

        _sbAnalysis.AppendLine()

        ' If a tap is active

        ' Report the Source Tap
        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        ' Report target demand
        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", _tstatDemand))

        ' Slew Times
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))


        ' Delay Times
        _sbAnalysis.AppendLine(String.Format("On Delay: {0:F2} Seconds", _tstatOnDelay))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", _tstatOffDelay))
    End Sub

    ' Configures the graph according to which mode is active
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        ' Configure graph according to which mode is active
        If SelectedMode = DevBoxMode.VSPD Then
            ConfigurePWMGraph()

            ' The x axis spans 0 to 100% duty cycle, and the y axis spans 0 to full-demand
            ' RPM.
            With AnalysisGraph.ChartArea
                ' X Axis
                With .AxisX
                    .Min = 0.0
                    .Max = MaxDutyCycle
                    .Font = New System.Drawing.Font(.Font.FontFamily, 8.25, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
                    ' Add annotations to show off and on duty cycle values
                    .AnnoVerticalText = True
                    .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                    ' Clear value labels by calling first. If annotations already exist adding new ones does not overwrite.
                    .ValueLabels.Clear()
                    ' Add the appropriate ones back in
                    .ValueLabels.Add(_vspdOffDC, "OFF")
                    .ValueLabels.Add(_vspdOnDC, "ON")

                    ' Tick labels every 10% from 0 to 100. A tick is skipped when it lies
                    ' within 5 of the OFF or ON label, and exactly 5 away also counts as too
                    ' close. With off at 20 and on at 35, ticks 20, 30 and 40 are dropped.
                    Dim i As Integer = 0
                    While i <= MaxDutyCycle
                        ' If this point will not overlap with min and max points, include the annotation
                        If Abs(i - _vspdOffDC) > 5 AndAlso _
                           Abs(i - _vspdOnDC) > 5 Then
                            .ValueLabels.Add(i, i.ToString)
                        End If
                        i += 10
                    End While
                End With

                ' Y Axis
                ' Min demand should always be zero
                .AxisY.Min = 0.0
                .AxisY.Max = _vspdFullDemand
            End With

            ' Graph if power is on
            If Me.PowerOn Then
                ' Without power, the series are not refilled.
                SetPWMFixedGraphData()
            End If
        ElseIf SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelGraph()
            AnalysisGraph.YAxisTitle = "Demand (oz-ft)"
            AnalysisGraph.ChartArea.AxisY.AutoMax = True
            AnalysisGraph.ChartArea.AxisY.AutoMajor = True
            AnalysisGraph.ChartArea.AxisY.AutoMinor = True
            ' 10% headroom above the highest thermostat tap demand, so 40 oz-ft gives 44.
            ' _tstatDemandMax is only set by Configure when thermostat is configured.
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

            AnalysisGraph.ChartArea.AxisX.AutoMajor = True
            AnalysisGraph.ChartArea.AxisX.AutoMinor = True

            PlotTStatTapDemand()
        End If
    End Sub

    ' Configures the graph according to which mode is active
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        ' Configure graph according to which mode is active
        If SelectedMode = DevBoxMode.VSPD Then
            ConfigureWPFPWMGraph()

            With WPFGraph.ChartView
                ' X Axis
                With .AxisX
                    .Min = 0.0
                    .Max = MaxDutyCycle
                    .AnnoAngle = 90
                End With

                ' Y Axis
                ' Min demand should always be zero
                .AxisY.Min = 0.0
                ' If full demand is zero or negative, the axis maximum falls back to 1 so it
                ' stays above the minimum of 0.
                If _vspdFullDemand > 0.0 Then
                    .AxisY.Max = _vspdFullDemand
                Else
                    .AxisY.Max = 1.0
                End If
            End With

            ' Graph if power is on
            If Me.PowerOn Then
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

    ' Plots the demand profile of the active thermostat tap
    Private Sub PlotTStatTapDemand()
        ' Only graph if the motor is running
        If _isRunning Then
            ' The profile is a trapezoid: ramp up over the slew-on time, hold for 10 seconds,
            ' then ramp down over the slew-off time. With slew on 3.8 and slew off 13.0, the
            ' points fall at 0, 3.8, 13.8 and 26.8 seconds. When not running, the series is
            ' left as it was.
            Dim currentDuration As Double = 0.0

            ' Get the appropriate data series
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(ConfigSeries)
                .PointData.Clear()
                ' Add starting point
                .PointData.Add(New PointF(0, 0))

                ' Slew on
                If _tstatSlewOn > 0.0 Then
                    ' A zero slew time gives a vertical edge, because the next point shares
                    ' the same x.
                    currentDuration += _tstatSlewOn
                End If
                .PointData.Add(New PointF(currentDuration, _tstatDemand))

                ' Run/endure.  Just add 10 seconds for the illustration.
                currentDuration += 10
                .PointData.Add(New PointF(currentDuration, _tstatDemand))

                ' Slew off
                If _tstatSlewOff > 0.0 Then
                    currentDuration += _tstatSlewOff
                End If
                .PointData.Add(New PointF(currentDuration, 0))
            End With

            ' Set the x axis to the appropriate max
            AnalysisGraph.ChartArea.AxisX.Max = currentDuration
            ' Set the y axis to the appropriate max
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1
        End If
    End Sub

    ' Plots the demand profile of the active thermostat tap
    Private Sub PlotWPFTStatTapDemand()
        ' Only graph if the motor is running
        If _isRunning Then
            ' Same trapezoid as PlotTStatTapDemand, built as a new list for the WPF series.
            Dim currentDuration As Double = 0.0

            ' Get the appropriate data series
            Dim series As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)

            ' Add starting point
            Dim points As New List(Of PointF)
            points.Add(New PointF(0, 0))

            ' Slew on
            If _tstatSlewOn > 0.0 Then
                currentDuration += _tstatSlewOn
            End If
            points.Add(New PointF(currentDuration, _tstatDemand))

            ' Run/endure.  Just add 10 seconds for the illustration.
            currentDuration += 10
            points.Add(New PointF(currentDuration, _tstatDemand))

            ' Slew off
            If _tstatSlewOff > 0.0 Then
                currentDuration += _tstatSlewOff
            End If
            points.Add(New PointF(currentDuration, 0))

            ' The whole list is assigned as the source rather than edited in place.
            series.ItemsSource = points

            ' Set the x axis to the appropriate max
            WPFGraph.ChartView.AxisX.Max = currentDuration
            ' Set the y axis to the appropriate max
            WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1
        End If
    End Sub

    ' Sets the graph to its active values
    Public Sub SetPWMFixedGraphData()
        ' Get the appropriate data series
        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(ConfigSeries)
            .PointData.Clear()

            ' Zero up to the off duty cycle, then a step to the off demand.
            .PointData.Add(New PointF(0, 0))
            .PointData.Add(New PointF(CSng(_vspdOffDC), 0))
            .PointData.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
            ' A ramp to full demand at 100%, then a drop back to zero to close the shape.
            .PointData.Add(New PointF(100, CSng(_vspdFullDemand)))
            .PointData.Add(New PointF(100, 0))
        End With

        ' Plot current duty cycle
        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
            ' Resizes the series to two points so that indexes 0 and 1 are valid.
            .PointData.Length = 2
            .X(0) = PWMState
            .Y(0) = 0.0
            .X(1) = PWMState
            ' Vertical marker at the current duty cycle, up to the target demand. It has zero
            ' height when stopped.
            .Y(1) = _vspdDemand
        End With
    End Sub

    ' Sets the graph to its active values
    Public Sub SetPWMFixedWPFGraphData()
        Dim points As List(Of PointF)

        ' Get the appropriate data series
        Dim series As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)

        points = New List(Of PointF)
        points.Add(New PointF(0, 0))
        points.Add(New PointF(CSng(_vspdOffDC), 0))
        points.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
        points.Add(New PointF(100, CSng(_vspdFullDemand)))
        points.Add(New PointF(100, 0))

        series.ItemsSource = points

        ' Plot current duty cycle
        series = WPFGraph.ChartData.Children(PWMStateSeries)

        points = New List(Of PointF)
        ' Vertical marker at the current duty cycle, from 0 up to the target demand.
        points.Add(New PointF(CSng(PWMState), 0))
        points.Add(New PointF(CSng(PWMState), CSng(_vspdDemand)))

        series.ItemsSource = points
    End Sub

    ' Returns the target demand based on linear relationship between off and on demands (based in PWM duty cycle)
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        ' The line runs from the off point (_vspdOffDC, _vspdOffDemand) to full demand at
        ' 100%. For example, with off at 10% and 300 RPM and full at 1200 RPM, the slope is
        ' 900 / 90 = 10 RPM per percent and the intercept is 300 - 10 * 10 = 200, so 55% gives
        ' 750 RPM. The fields read here must be set before this is called.
        Dim DemandSlope As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)
        Dim DemandY_Intercept As Double = _vspdOffDemand - DemandSlope * _vspdOffDC
        Dim targetDemand As Double = Math.Round(DemandSlope * dutyCycle + DemandY_Intercept, DemandPrecision)

        Return targetDemand
    End Function

    ''' <summary>
    ''' Maps a line flag to the matching line state field. Any flag not listed reads as
    ''' inactive.
    ''' </summary>
    Private Function IsLineActive(ByVal optoLine As OptoGroup1Flags) As Boolean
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
            Case Else
                active = False
        End Select

        Return active
    End Function

#End Region ' Functions

End Class
