' Analyzes a stored motor program (UserMem) against live inputs in two operating modes and
' produces summary and analysis text plus chart data. Configure reads the program's voltage
' settings, builds the ordered speed-tap list and the thermostat line table, and must run before
' PerformAnalysis because thermostat analysis scans that list. PerformAnalysis rebuilds both text
' builders and dispatches to the variable-speed or thermostat analysis; each analysis stores its
' results in private fields. Either ConfigureGraph overload then reads those same fields to draw a
' fixed duty-cycle profile or a timed demand trapezoid, so it should follow PerformAnalysis.
Imports System.ComponentModel
Imports ECM_Objects

Public Class Analyzer142R
    Inherits Analyzer

#Region "Fields"

    ''' <summary>
    ''' Upper end of the duty-cycle axis in percent, and the denominator of the demand slope in
    ''' TargetDemandAtDutyCycle.
    ''' </summary>
    Private Const MaxDutyCycle As Double = 100I
    Private Const DemandPrecision = 0

    ''' <summary>
    ''' Indexes into the chart's series collections: the first holds the fixed demand profile and
    ''' the second holds the current-state marker.
    ''' </summary>
    Private Const ConfigSeries As Int32 = 0
    Private Const PWMStateSeries As Int32 = 1

    Private Const Speed1Flags As OptoGroup1Flags = OptoGroup1Flags.BK
    Private Const Speed2Flags As OptoGroup1Flags = OptoGroup1Flags.Y2 Or OptoGroup1Flags.BK
    Private Const Speed3Flags As OptoGroup1Flags = OptoGroup1Flags.Y1 Or OptoGroup1Flags.G
    Private Const Speed4Flags As OptoGroup1Flags = OptoGroup1Flags.Y1 Or OptoGroup1Flags.BK Or OptoGroup1Flags.G
    Private Const Speed5Flags As OptoGroup1Flags = OptoGroup1Flags.Y2 Or OptoGroup1Flags.Y1 Or OptoGroup1Flags.BK Or OptoGroup1Flags.G

    ''' <summary>
    ''' Set by both analysis methods and read by the output and plot methods. In variable-speed mode
    ''' it keeps its previous value while the duty cycle sits between the off and on points.
    ''' </summary>
    Private _isRunning As Boolean = False
    ''' <summary>
    ''' Both flags are set only by Configure, and they choose which tap table SetupSpeedTaps builds
    ''' and whether the off-speed fallback applies.
    ''' </summary>
    Private _isHighVoltage As Boolean = False
    Private _isLineVoltageInputs As Boolean = False

    ' Variable Speed Fields
    Private _vspdDemand As Double = 0.0
    ''' <summary>
    ''' Demand values are in RPM after SpeedInRPM conversion, while the DC fields are duty-cycle
    ''' percentages.
    ''' </summary>
    Private _vspdMinDemand As Double = 0.0
    Private _vspdOffDemand As Double = 0.0
    Private _vspdOnDemand As Double = 0.0
    Private _vspdFullDemand As Double = 0.0
    Private _vspdOffDC As Double = 0.0
    Private _vspdOnDC As Double = 0.0

    ' Thermostat Fields
    Private _tstatDemand As Double = 0.0
    ''' <summary>
    ''' -1 means no speed matched. 0 is the off-speed fallback for low-voltage line inputs. 1 and
    ''' above is the 1-based position in _tstatSpeedTaps.
    ''' </summary>
    Private _tstatSourceTapNumber As Int32 = -1
    Private _tstatSourceTap As UserMemory.Tap = UserMemory.Tap.AllTaps 'UserMemory.Tap.AllTaps : Not Valid
    ''' <summary>
    ''' Highest RPM among the configured taps, used to scale the thermostat chart's Y axis.
    ''' </summary>
    Private _tstatDemandMax As Double = 0.0
    Private _tstatSlewOn As Double = 0.0
    Private _tstatSlewOff As Double = 0.0

    ''' <summary>
    ''' Entries are kept in ascending speed order, and entry i is tied to the i-th TStatLineFlags
    ''' bit in Configure.
    ''' </summary>
    Private _tstatSpeedTaps As List(Of TapDef) = New List(Of TapDef)

#End Region ' Fields
#Region "Properties"

#End Region ' Properties
#Region "Construction"
    Protected Friend Sub New(ByVal pgm As UserMemory, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

#End Region ' Constructor
#Region "Configuration Methods"

    ''' <summary>
    ''' Clears and rebuilds the voltage flags, TStatLinesUsed and TStatLines on every call, so
    ''' reconfiguring never leaves stale lines behind.
    ''' </summary>
    Public Overrides Sub Configure()
        ' Check if Voltage
        _isHighVoltage = False
        _isLineVoltageInputs = False
        ' Only a voltage string beginning with "460" counts as high voltage; every other string
        ' leaves the flag False.
        If UserMem.ProgramExpectedVoltage(True).StartsWith("460") Then _isHighVoltage = True
        If UserMem.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level.Line_Voltage Then _isLineVoltageInputs = True

        ' The flag starts at Line0 and shifts left once per tap, so three taps yield Line0, Line1
        ' and Line2 in TStatLinesUsed. Adding distinct single bits gives the same result as Or.
        Dim line As TStatLineFlags = TStatLineFlags.Line0
        TStatLinesUsed = TStatLineFlags.None
        TStatLines.Clear()
        ' When a thermostat is configured, the tap count comes from the program and the highest
        ' demand is tracked. Otherwise five taps are requested, though the voltage-specific tables
        ' can still shorten the list.
        If IsTStatConfigured Then
            Dim maxDemand As Int16 = 0
            Dim numTaps As Short = UserMem.Taps

            SetupSpeedTaps()

            Dim speedTap As TapDef = Nothing
            For i As Int32 = 0 To _tstatSpeedTaps.Count - 1
                speedTap = _tstatSpeedTaps(i)

                TStatLinesUsed += line
                TStatLines(line) = New TStatLineInfo(speedTap.Name, speedTap.Flags, False)

                ' The running maximum stays a raw program value and is converted to RPM once after
                ' the loop. With an empty list it stays 0, so the result is SpeedInRPM(0).
                maxDemand = Math.Max(maxDemand, UserMem.Demand(speedTap.Tap))
                line <<= 1
            Next i

            _tstatDemandMax = UserMem.SpeedInRPM(maxDemand)
        Else
            SetupSpeedTaps(5)

            Dim speedTap As TapDef = Nothing
            For i As Int32 = 0 To _tstatSpeedTaps.Count - 1
                speedTap = _tstatSpeedTaps(i)

                TStatLinesUsed += line
                TStatLines(line) = New TStatLineInfo(speedTap.Name, speedTap.Flags, False)
                line <<= 1
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Uses the program's own tap count.
    ''' </summary>
    Private Sub SetupSpeedTaps()
        SetupSpeedTaps(UserMem.Taps)
    End Sub
    ''' <summary>
    ''' Chooses one of four tables by voltage level and input type and adds entries in ascending
    ''' order while numTaps allows. Only the low-voltage, non-line-input table reaches five entries,
    ''' and a count above a table's size adds nothing more. The order matters because
    ''' PerformTStatAnalysis takes the last matching entry.
    ''' </summary>
    Private Sub SetupSpeedTaps(numTaps As Int16)
        _tstatSpeedTaps.Clear()
        If _isHighVoltage Then
            If _isLineVoltageInputs Then
                ' High-voltage line inputs always get exactly one tap, whatever numTaps is.
                _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.ColdWeatherTap1, OptoGroup1Flags.BK))
                Return
            Else
                If numTaps >= 1 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Speed1, OptoGroup1Flags.BK))
                End If
                If numTaps >= 2 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.ColdWeatherTap2, OptoGroup1Flags.Y2 Or OptoGroup1Flags.BK))
                End If
                If numTaps >= 3 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.ColdWeatherTap3, OptoGroup1Flags.Y1 Or OptoGroup1Flags.G))
                    Return
                End If
            End If
        Else
            If _isLineVoltageInputs Then
                If numTaps >= 1 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.ColdWeatherTap2, OptoGroup1Flags.BK))
                End If
                If numTaps >= 2 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.ColdWeatherTap3, OptoGroup1Flags.Y2 Or OptoGroup1Flags.BK))
                End If
                If numTaps >= 3 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.ColdWeatherTap4, OptoGroup1Flags.Y1 Or OptoGroup1Flags.G))
                    Return
                End If
            Else
                If numTaps >= 1 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Speed1, OptoGroup1Flags.BK))
                End If
                If numTaps >= 2 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.Speed2, OptoGroup1Flags.Y2 Or OptoGroup1Flags.BK))
                End If
                If numTaps >= 3 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.Speed3, OptoGroup1Flags.Y1 Or OptoGroup1Flags.G))
                End If
                If numTaps >= 4 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 4", UserMemory.Tap.Speed4, OptoGroup1Flags.Y1 Or OptoGroup1Flags.BK Or OptoGroup1Flags.G))
                End If
                If numTaps >= 5 Then
                    _tstatSpeedTaps.Add(New TapDef("Speed 5", UserMemory.Tap.Speed5, OptoGroup1Flags.Y2 Or OptoGroup1Flags.Y1 Or OptoGroup1Flags.BK Or OptoGroup1Flags.G))
                End If
            End If
        End If
    End Sub

#End Region ' Configuration Methods
#Region "Monitoring and Analysis Methods"
    ''' <summary>
    ''' Creates fresh builders on each call, so text never accumulates across calls. The summary is
    ''' written even with power off, but analysis text needs power and a supported mode.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New Text.StringBuilder()
        _sbAnalysis = New Text.StringBuilder()
        If Me.UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Return
        End If

        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)

        _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque)

        If PowerOn = False Then
            _sbAnalysis.AppendLine("Power is OFF")
            Return
        End If

        ' DevBoxMode.None and any unlisted mode produce the same two-line message, and no fields
        ' are recalculated.
        Select Case SelectedMode
            Case DevBoxMode.None
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
                Return
            Case DevBoxMode.VSPD
                PerformVSpdAnalysis()
            Case DevBoxMode.TSTAT
                PerformTStatAnalysis()
            Case Else
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Applies hysteresis: below the off point the motor is stopped, at or above the on point it
    ''' runs, and in between it keeps its last state. For example, with off at 10% and on at 20%, a
    ''' reading of 15% leaves _isRunning unchanged, and it starts False.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()
        _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
        _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

        If PWMState < _vspdOffDC Then
            _isRunning = False
        ElseIf PWMState >= _vspdOnDC Then
            _isRunning = True
        End If

        ' Full and minimum demand must be set before the TargetDemandAtDutyCycle calls below,
        ' because that function reads both fields.
        Dim val As Int16 = UserMem.PWMDemand(UserMemory.PWMDemandLevel.cMaximum)
        _vspdFullDemand = UserMem.SpeedInRPM(val)

        val = UserMem.PWMDemand(UserMemory.PWMDemandLevel.cMinimum)
        _vspdMinDemand = UserMem.SpeedInRPM(val)

        _vspdOffDemand = TargetDemandAtDutyCycle(_vspdOffDC)
        _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

        ' A stopped motor reports 0 RPM even though the linear curve would give a nonzero value at
        ' this duty cycle.
        If Not _isRunning Then
            _vspdDemand = 0.0
        Else
            _vspdDemand = TargetDemandAtDutyCycle(PWMState)
        End If

        OutputVSpdAnalysis()
    End Sub

    ''' <summary>
    ''' Every entry is tested, and later matches overwrite earlier ones, so the highest-numbered
    ''' active speed wins. For example, if the opto flags contain both BK and Y2, both Speed 1 and
    ''' Speed 2 match and Speed 2 (number 2) is selected.
    ''' </summary>
    Private Sub PerformTStatAnalysis()
        _tstatSourceTapNumber = -1
        For tapNum As Integer = 1 To _tstatSpeedTaps.Count
            If IsSpeedActive(_tstatSpeedTaps(tapNum - 1).Flags) Then
                _tstatSourceTapNumber = tapNum
                _tstatSourceTap = _tstatSpeedTaps(tapNum - 1).Tap
            End If
        Next tapNum

        ' With no match, only low-voltage line-input programs fall back to the off speed, number
        ' 0, with tap value 0. All other setups stay at -1 and the motor is reported as stopped.
        If _tstatSourceTapNumber = -1 Then
            If Not _isHighVoltage AndAlso _isLineVoltageInputs Then
                _tstatSourceTapNumber = 0
                _tstatSourceTap = 0
            End If
        End If

        If _tstatSourceTapNumber >= 0 Then
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' Demand and slew values are read for whatever tap _tstatSourceTap holds. When no speed
        ' matched, that is the tap left over from an earlier call, or the initial AllTaps.
        Dim val As Int16 = UserMem.Demand(_tstatSourceTap)
        _tstatDemand = UserMem.SpeedInRPM(val)
        _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
        _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))

        OutputTStatAnalysis()
    End Sub

    ''' <summary>
    ''' Converts the slew-rate setting to seconds. Each enum member's name carries its time, so
    ''' SLEW_25_9 gives 25.9. Any unlisted value throws InvalidEnumArgumentException, which
    ''' propagates out of PerformAnalysis.
    ''' </summary>
    Private Function GetSlewTime(SlewRate As UserMemory.Slew_Rate) As Single
        Dim SlewTime As Single

        Select Case SlewRate
            Case UserMemory.Slew_Rate.SLEW_3_8
                SlewTime = 3.8F
            Case UserMemory.Slew_Rate.SLEW_13
                SlewTime = 13.0F
            Case UserMemory.Slew_Rate.SLEW_25_9
                SlewTime = 25.9F
            Case UserMemory.Slew_Rate.SLEW_35_5
                SlewTime = 35.5F
            Case UserMemory.Slew_Rate.SLEW_45_6
                SlewTime = 45.6F
            Case UserMemory.Slew_Rate.SLEW_53_2
                SlewTime = 53.2F
            Case UserMemory.Slew_Rate.SLEW_59_9
                SlewTime = 59.9F
            Case UserMemory.Slew_Rate.SLEW_68_5
                SlewTime = 68.5F
            Case UserMemory.Slew_Rate.SLEW_79_9
                SlewTime = 79.9F
            Case UserMemory.Slew_Rate.SLEW_87_1
                SlewTime = 87.1F
            Case UserMemory.Slew_Rate.SLEW_95_8
                SlewTime = 95.8F
            Case UserMemory.Slew_Rate.SLEW_106_5
                SlewTime = 106.5F
            Case UserMemory.Slew_Rate.SLEW_119_8
                SlewTime = 119.8F
            Case UserMemory.Slew_Rate.SLEW_136_9
                SlewTime = 136.9F
            Case UserMemory.Slew_Rate.SLEW_159_7
                SlewTime = 159.7F
            Case UserMemory.Slew_Rate.SLEW_191_7
                SlewTime = 191.7F
            Case Else
                Throw New InvalidEnumArgumentException
        End Select

        Return SlewTime
    End Function
#Region "Output Analysis"
    ''' <summary>
    ''' Demands print as whole RPM (F0) and duty cycles with one decimal (F1).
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
    ''' A stopped motor returns right after its status line, so no TIB, speed, demand or slew lines
    ''' are written.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        _sbAnalysis.AppendLine("Discrete Mode")
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            Return
        End If

        OutputTIBLines()

        If _tstatSourceTapNumber = -1 Then
            _sbAnalysis.AppendLine("Activated Speeds: None")
            Return
        Else
            ' Tap number 0 arises only from the off-speed fallback in PerformTStatAnalysis, so it
            ' is reported as the off speed rather than a numbered one.
            If Not _isHighVoltage AndAlso _isLineVoltageInputs AndAlso _tstatSourceTapNumber = 0 Then
                _sbAnalysis.AppendLine("Activated Speeds: None - Off Speed Active")
                _sbAnalysis.AppendLine("Selected Speed: Off Speed")
            Else
                OutputActivatedSpeeds()
                ' Uses the 1-based position found in PerformTStatAnalysis.
                _sbAnalysis.AppendFormat("Selected Speed: Speed{0}", _tstatSourceTapNumber)
                _sbAnalysis.AppendLine()
            End If
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} RPM", _tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))
    End Sub

    ''' <summary>
    ''' Reports the thermostat input bits, not the opto flags used to pick the speed. Bit Line0 is
    ''' labelled Speed1, and so on, matching the order in which Configure assigned the line bits.
    ''' </summary>
    Private Sub OutputActivatedSpeeds()
        _sbAnalysis.Append("Activated Speeds:")
        If (TStatLineInputs And TStatLineFlags.Line0) = TStatLineFlags.Line0 Then
            _sbAnalysis.Append(" Speed1")
        End If
        If (TStatLineInputs And TStatLineFlags.Line1) = TStatLineFlags.Line1 Then
            _sbAnalysis.Append(" Speed2")
        End If
        If (TStatLineInputs And TStatLineFlags.Line2) = TStatLineFlags.Line2 Then
            _sbAnalysis.Append(" Speed3")
        End If
        If (TStatLineInputs And TStatLineFlags.Line3) = TStatLineFlags.Line3 Then
            _sbAnalysis.Append(" Speed4")
        End If
        If (TStatLineInputs And TStatLineFlags.Line4) = TStatLineFlags.Line4 Then
            _sbAnalysis.Append(" Speed5")
        End If

        _sbAnalysis.AppendLine()
    End Sub

    ''' <summary>
    ''' Lists the base class's line states in a fixed order, each under its display label, all on
    ''' one line.
    ''' </summary>
    Private Sub OutputTIBLines()
        _sbAnalysis.Append("Activated TIB Lines:")
        If _gLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" G")
        End If
        If _bkLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" BK/PWM")
        End If
        If _wLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" W/W1")
        End If
        If _rLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" R")
        End If
        If _emLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" EM/W2")
        End If
        If _oLine Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" O")
        End If
        If _y1Line Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" Y1")
        End If
        If _y2Line Then
            Dim s As String = String.Empty
            _sbAnalysis.Append(" Y/Y2")
        End If
        _sbAnalysis.AppendLine()
    End Sub
#End Region ' Output Analysis
#End Region ' Monitoring and Analysis Methods
#Region "Monitoring Graph Methods"

    ''' <summary>
    ''' Reads the off and on points, full demand and current demand stored by PerformAnalysis, so it
    ''' shows stale or zero values if called first.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        ' Ensure this is called
        If SelectedMode = DevBoxMode.VSPD Then
            ConfigurePWMGraph()

            With AnalysisGraph.ChartArea
                With .AxisX
                    .Min = 0I
                    .Max = MaxDutyCycle
                    .Font = New Drawing.Font(.Font.FontFamily, 8.25F, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
                    .AnnoVerticalText = True
                    .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                    .ValueLabels.Clear()
                    .ValueLabels.Add(_vspdOffDC, "OFF")
                    .ValueLabels.Add(_vspdOnDC, "ON")
                    ' Places a label every 10% from 0 to 100 but skips any that fall within 5
                    ' points of OFF or ON. For example, with off at 12 and on at 25, labels 10, 20
                    ' and 30 are dropped and 0 plus 40 through 100 remain.
                    Dim dutyCycle As Int32 = 0
                    While dutyCycle <= 100
                        If Math.Abs(dutyCycle - _vspdOffDC) > 5.0 AndAlso Math.Abs(dutyCycle - _vspdOnDC) > 5.0 Then
                            .ValueLabels.Add(dutyCycle, dutyCycle.ToString)
                        End If
                        dutyCycle += 10
                    End While
                End With

                With .AxisY
                    .Min = 0.0
                    ' The Y axis runs from zero to the full-demand RPM, which is the highest point
                    ' of the fixed profile.
                    .Max = _vspdFullDemand
                End With
            End With

            If PowerOn Then
                SetPWMFixedGraphData()
            End If
        ElseIf Me.SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelGraph()
            ' Leaves 10% headroom above the highest configured tap demand, so 1000 RPM gives an
            ' axis maximum of 1100.
            Me.AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1
            Me.AnalysisGraph.ChartArea.AxisX.AutoMajor = True
            Me.AnalysisGraph.ChartArea.AxisX.AutoMinor = True
            PlotTStatTapDemand()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow for the WPF chart. Here the Y maximum falls back to 1 when full demand
    ''' is zero or negative.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        If SelectedMode = DevBoxMode.VSPD Then
            ConfigureWPFPWMGraph()

            With Me.WPFGraph.ChartView
                With .AxisX
                    .Min = 0
                    .Max = MaxDutyCycle
                    .AnnoAngle = 90.0
                End With

                With .AxisY
                    .Min = 0
                    If _vspdFullDemand > 0 Then
                        .Max = _vspdFullDemand
                    Else
                        .Max = 1
                    End If
                End With
            End With

            If PowerOn Then
                SetPWMFixedWPFGraphData()
            End If
        ElseIf Me.SelectedMode = DevBoxMode.TSTAT Then
            ConfigureConstantLevelWPFGraph()
            Me.WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1
            PlotWPFTStatTapDemand()
        End If
    End Sub

    ''' <summary>
    ''' Draws a trapezoid: a ramp up over the slew-on time, a hold for the greater of 10 s or the
    ''' mean of both slews, then a ramp down over the slew-off time. With slews of 13 s on and 25.9
    ''' s off, the points are (0,0), (13,D), (32.45,D) and (58.35,0). When stopped, nothing changes
    ''' and the previous points remain.
    ''' </summary>
    Private Sub PlotTStatTapDemand()
        If _isRunning Then
            Dim runningSeconds As Double = 0
            With Me.AnalysisGraph
                With .ChartGroups.Group0.ChartData.SeriesList(0)
                    .PointData.Clear()
                    .PointData.Add(New Drawing.PointF(0, 0))
                    If _tstatSlewOn > 0 Then
                        runningSeconds += _tstatSlewOn
                    End If
                    .PointData.Add(New Drawing.PointF(CSng(runningSeconds), CSng(_tstatDemand)))
                    ' The 10-second floor keeps the flat section visible when both slew times are
                    ' short.
                    runningSeconds += Math.Max(10, (_tstatSlewOff + _tstatSlewOn) / 2)
                    .PointData.Add(New Drawing.PointF(CSng(runningSeconds), CSng(_tstatDemand)))
                    If _tstatSlewOff > 0 Then
                        runningSeconds += _tstatSlewOff
                    End If
                    .PointData.Add(New Drawing.PointF(CSng(runningSeconds), 0.0F))

                End With

                .ChartArea.AxisX.Max = runningSeconds
            End With
        End If
    End Sub

    ''' <summary>
    ''' Computes the same four points as PlotTStatTapDemand, but assigns them as a new list to the
    ''' first WPF series.
    ''' </summary>
    Private Sub PlotWPFTStatTapDemand()
        If _isRunning Then
            Dim runningSeconds As Double = 0
            With WPFGraph
                With .ChartData.Children(0)
                    Dim _psList As New List(Of System.Drawing.PointF)
                    _psList.Add(New System.Drawing.PointF(0, 0))
                    If _tstatSlewOn > 0 Then
                        runningSeconds += _tstatSlewOn
                    End If
                    _psList.Add(New System.Drawing.PointF(CSng(runningSeconds), CSng(_tstatDemand)))
                    runningSeconds += Math.Max(10, (_tstatSlewOff + _tstatSlewOn) / 2)
                    _psList.Add(New System.Drawing.PointF(CSng(runningSeconds), CSng(_tstatDemand)))
                    If _tstatSlewOff > 0 Then
                        runningSeconds += _tstatSlewOff
                    End If
                    _psList.Add(New System.Drawing.PointF(CSng(runningSeconds), 0.0F))

                    .ItemsSource = _psList
                End With
                .ChartView.AxisX.Max = runningSeconds
            End With
        End If
    End Sub

    ''' <summary>
    ''' The fixed series stays at zero up to the off point, steps up to the off demand, rises in a
    ''' straight line to full demand at 100%, then drops to zero. The state series is a vertical bar
    ''' at the current duty cycle, from 0 up to the current demand.
    ''' </summary>
    Public Sub SetPWMFixedGraphData()
        With Me.AnalysisGraph
            With .ChartGroups.Group0.ChartData.SeriesList(ConfigSeries)
                .PointData.Clear()
                .PointData.Add(New System.Drawing.PointF(0, 0))
                .PointData.Add(New System.Drawing.PointF(CSng(_vspdOffDC), 0))
                .PointData.Add(New System.Drawing.PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
                .PointData.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
                .PointData.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), 0))
            End With

            With .ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
                ' Sizing the point array to two entries before writing X and Y by index keeps
                ' exactly the two marker points.
                .PointData.Length = 2
                .X(0) = PWMState
                .Y(0) = 0.0
                .X(1) = PWMState
                .Y(1) = _vspdDemand
            End With
        End With
    End Sub

    ''' <summary>
    ''' Builds the same five-point profile and two-point marker for the WPF chart, with new lists on
    ''' every call.
    ''' </summary>
    Public Sub SetPWMFixedWPFGraphData()
        With Me.WPFGraph
            Dim _seriesFixed As C1.WPF.C1Chart.DataSeries = CType(.ChartData.Children(ConfigSeries), C1.WPF.C1Chart.DataSeries)
            Dim _psList As New List(Of System.Drawing.PointF)
            _psList.Add(New System.Drawing.PointF(0, 0))
            _psList.Add(New System.Drawing.PointF(CSng(_vspdOffDC), 0))
            _psList.Add(New System.Drawing.PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
            _psList.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
            _psList.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), 0))
            _seriesFixed.ItemsSource = _psList

            Dim _seriesState As C1.WPF.C1Chart.DataSeries = CType(.ChartData.Children(PWMStateSeries), C1.WPF.C1Chart.DataSeries)
            Dim _psListState As New List(Of System.Drawing.PointF)
            _psListState.Add(New System.Drawing.PointF(CSng(PWMState), 0))
            _psListState.Add(New System.Drawing.PointF(CSng(PWMState), CSng(_vspdDemand)))
            _seriesState.ItemsSource = _psListState
        End With
    End Sub
#End Region ' Monitoring Graph Methods
#Region "Calculation Methods"

    ''' <summary>
    ''' Interpolates linearly from minimum demand at 0% to full demand at 100% and rounds to whole
    ''' RPM. For example, with a minimum of 300 and a full demand of 1300, the slope is 10 RPM per
    ''' percent, so 25% gives 550.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(dutyCycle As Double) As Double
        Dim slope As Double = (_vspdFullDemand - _vspdMinDemand) / MaxDutyCycle
        Dim b As Double = _vspdMinDemand
        Return Math.Round(slope * dutyCycle + b, 0)
    End Function

#End Region ' Calculation Methods
#Region "Flags"

    ''' <summary>
    ''' Returns True only when every bit in speedFlags is also set in _optoFlags. Extra set bits do
    ''' not matter, which is why several speeds can match at once.
    ''' </summary>
    Private Function IsSpeedActive(speedFlags As OptoGroup1Flags) As Boolean
        If (Me._optoFlags And speedFlags) = speedFlags Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region ' Flags
#Region "Nested Types"

    ''' <summary>
    ''' Pairs a display name with a program tap and the opto flag combination that selects it. The
    ''' constructor replaces the AllTaps default.
    ''' </summary>
    Private Class TapDef
        Public Name As String = ""
        Public Flags As OptoGroup1Flags = OptoGroup1Flags.None
        Public Tap As UserMemory.Tap = UserMemory.Tap.AllTaps 'UserMemory.Tap.AllTaps : Not Valid

        Public Sub New(tapName As String, speedTap As UserMemory.Tap, flag As OptoGroup1Flags)
            Me.Name = tapName
            Me.Tap = speedTap
            Me.Flags = flag
        End Sub
    End Class

#End Region ' Nested Types
End Class
