Imports System.Drawing

''' <summary>
''' Analyzer for UserMemoryEnduraPro programs. It reports and plots the variable speed and
''' thermostat tap behaviour for the current Dev Box inputs.
''' </summary>
Public Class AnalyzerEnduraPro
    Inherits Analyzer

#Region "constants"

    ' maximum value of PWM duty cyle
    Const MaxDutyCycle As Double = 100.0

    ' Demand value precision
    Const DemandPrecision As Integer = 0

    ' graph series indexes
    Const ConfigSeries As Integer = 0
    Const PWMStateSeries As Integer = 1

    ' optocoupler Flags for each tap
    Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W

#End Region

#Region "declarations"

    ''' <summary>
    ''' Dev Box version of the user memory
    ''' </summary>
    ''' <remarks></remarks>
    Protected _pgm As ECM_Objects.UserMemoryEnduraPro

#End Region

#Region "variable speed analysis variables"
    ' True if the motor should be running 
    Dim _isRunning As Boolean = False

    ' Target demand for the current PWM duty cycle
    Dim _vspdDemand As Double = 0.0

    ' Demand at the power OFF duty cycle
    Dim _vspdOffDemand As Double = 0.0

    ' Demand at the power ON duty cycle
    Dim _vspdOnDemand As Double = 0.0

    ' Demand at 100% duty cycle
    Dim _vspdFullDemand As Double = 0.0

    ' PWM duty cycle where the motor turns off
    Dim _vspdOffDC As Double = 0.0

    ' PWM duty cycle where the motor turns on
    Dim _vspdOnDC As Double = 0.0

#End Region

#Region "constant level analysis variables"

    ' Demand for the current active tap
    Dim _tstatDemand As Double = 0.0

    ' Tap number that is currently active
    Dim _tstatSourceTapNumber As Integer = -1

    ' Tap that is currently active
    Dim _tstatSourceTap As ECM_Objects.UserMemory.Tap = CType(0, ECM_Objects.UserMemory.Tap)

    ' Highest tapped demand of all active taps, if more than one is active
    Dim _tstatDemandMax As Double = 0.0

    ' Slew on time for the current active tap
    Dim _tstatSlewOn As Double = 0.0

    ' Slew off time for the current active tap
    Dim _tstatSlewOff As Double = 0.0

    ' Off Delay for the current active tap
    Dim _tstatOffDelay As Double = 0.0

#End Region

#Region "constructors"

    Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemoryEnduraPro, Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

#End Region

#Region "instance properties"

    Public Overrides Property UserMem() As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As ECM_Objects.UserMemory)
            ' A UserMemory that is not a UserMemoryEnduraPro fails this cast.
            _pgm = CType(value, ECM_Objects.UserMemoryEnduraPro)
        End Set
    End Property

#End Region

#Region "methods"


    Public Overrides Sub Configure()
        ' Create tstat lines used to configure the discrete inputs
        Dim lineValue As TStatLineFlags = TStatLineFlags.Line0
        TStatLinesUsed = WPF_Controls.TStatLineFlags.None
        TStatLines.Clear()
        If IsTStatConfigured Then
            ' Create a combined demand for all active taps
            Dim combinedDemand As Short = 0
            ' Only taps whose state is Activated contribute; the raw demand of the highest one is
            ' kept. If no tap is activated, combinedDemand stays 0 and the graph's Y maximum
            ' becomes 0. When IsTStatConfigured is False, _tstatDemandMax keeps its previous
            ' value.
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.Tap1, 0) = ECM_Objects.UserMemory.TapState.Activated Then
                combinedDemand = Math.Max(combinedDemand, UserMem.Demand(ECM_Objects.UserMemory.Tap.Tap1))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.Tap2, 0) = ECM_Objects.UserMemory.TapState.Activated Then
                combinedDemand = Math.Max(combinedDemand, UserMem.Demand(ECM_Objects.UserMemory.Tap.Tap2))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.Tap3, 0) = ECM_Objects.UserMemory.TapState.Activated Then
                combinedDemand = Math.Max(combinedDemand, UserMem.Demand(ECM_Objects.UserMemory.Tap.Tap3))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.Tap4, 0) = ECM_Objects.UserMemory.TapState.Activated Then
                combinedDemand = Math.Max(combinedDemand, UserMem.Demand(ECM_Objects.UserMemory.Tap.Tap4))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.Tap5, 0) = ECM_Objects.UserMemory.TapState.Activated Then
                combinedDemand = Math.Max(combinedDemand, UserMem.Demand(ECM_Objects.UserMemory.Tap.Tap5))
            End If

            ' convert combined demand to scaled percentage value
            Dim pct As Double = CDbl(combinedDemand) / 255.0

            ' calculate the demand using the set full speed demand
            _tstatDemandMax = UserMem.GetFullOutputTorque() * pct
        End If

        ' Tap 1 demand line
        TStatLinesUsed = CType(TStatLinesUsed + lineValue, TStatLineFlags)
        ' TStatLinesUsed was reset to None above. As long as each lineValue is a distinct bit,
        ' each addition sets a new bit and acts like a bitwise Or. The five lines map Tap1..Tap5
        ' to O, G, BK, Y1 and W, the same lines PerformTStatAnalysis checks.
        TStatLines(lineValue) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)
        ' Shifting left moves to the next line flag for the next tap.
        lineValue <<= 1

        ' Tap 2 demand line
        TStatLinesUsed = CType(TStatLinesUsed + lineValue, TStatLineFlags)
        TStatLines(lineValue) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)
        lineValue <<= 1

        ' Tap 3 demand line
        TStatLinesUsed = CType(TStatLinesUsed + lineValue, TStatLineFlags)
        TStatLines(lineValue) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)
        lineValue <<= 1

        ' Tap 4 demand line
        TStatLinesUsed = CType(TStatLinesUsed + lineValue, TStatLineFlags)
        TStatLines(lineValue) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)
        lineValue <<= 1

        ' Tap 5 demand line
        TStatLinesUsed = CType(TStatLinesUsed + lineValue, TStatLineFlags)
        TStatLines(lineValue) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)
    End Sub

    ''' <summary>
    ''' Performs an analysis of the user memory and populates the summary and analysis strings
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PerformAnalysis()
        ' Initialize the StringBuilder objects used to hold the summary and analysis text
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        ' check for a null user memory
        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            ' Returning here leaves the mode analysis fields, and the graph data built from them,
            ' at their values from the last analysis.
            Exit Sub
        End If

        ' Create the summary section of the output
        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        ' AppendFormat adds no line break, so the summary text ends without a trailing newline.
        _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque())

        ' Create the analysis section of the output based on the current motor state
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            ' With power off, neither mode analysis runs, so _isRunning and the demand fields also
            ' keep their previous values.
            Exit Sub
        End If

        ' create messages based on mode
        Select Case SelectedMode
            Case WPF_Controls.DevBoxMode.None
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
            Case WPF_Controls.DevBoxMode.VSPD
                PerformVSpdAnalysis()
            Case WPF_Controls.DevBoxMode.TSTAT
                PerformTStatAnalysis()
            Case Else
                _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
        End Select

    End Sub


    ''' <summary>
    ''' Decides the running state from the duty cycle with hysteresis. Below the off point the motor
    ''' is stopped, and at or above the on point it runs. Between the two points _isRunning keeps
    ''' its value from the previous analysis. For example, with off at 20% and on at 25%, a 22% duty
    ''' cycle stays stopped when rising from 10% and stays running when falling from 50%.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()

        ' PWM dutycycle where it turns off
        _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)

        ' PWM duty cycle where it turns on
        _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

        ' decide power is on or off
        If PWMState < _vspdOffDC Then
            _isRunning = False
        ElseIf PWMState >= _vspdOnDC Then
            _isRunning = True
        End If

        ' determine fixed RPM demand values
        Dim rpmDemand As Short = UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.FullOutput)
        ' DemandPrecision 0 rounds the RPM demands to whole numbers.
        _vspdFullDemand = CDbl(Math.Round(UserMem.SpeedInRPM(rpmDemand), DemandPrecision))
        rpmDemand = UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.TurnOff)
        _vspdOffDemand = CDbl(Math.Round(UserMem.SpeedInRPM(rpmDemand), DemandPrecision))

        ' Calculate the optocoupler highest demand
        ' On demand is calculated based on 
        ' could just calculate this for every tap and take the max,
        ' but this should be the same and uses less processing
        _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

        ' Calculate the demand at the current PWM frequency
        ' this is interpolated between the OFF and fullSpeed value
        If _isRunning Then
            _vspdDemand = TargetDemandAtDutyCycle(PWMState)
        Else
            _vspdDemand = 0.0
        End If

        OutputVSpdAnalysis()

    End Sub

    ''' <summary>
    ''' Performs analysis for mode WPF_Controls.DevBoxMode.TSTAT
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PerformTStatAnalysis()

        ' Determine the source tap and update the active tap
        If (IsLineActive(OptoGroup1Flags.W)) Then
            _tstatSourceTapNumber = 5
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.Tap5
        ElseIf (IsLineActive(OptoGroup1Flags.Y1)) Then
            _tstatSourceTapNumber = 4
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.Tap4
        ElseIf (IsLineActive(OptoGroup1Flags.BK)) Then
            _tstatSourceTapNumber = 3
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.Tap3
        ElseIf (IsLineActive(OptoGroup1Flags.G)) Then
            _tstatSourceTapNumber = 2
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.Tap2
        ElseIf (IsLineActive(OptoGroup1Flags.O)) Then
            _tstatSourceTapNumber = 1
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.Tap1
        Else
            ' _tstatSourceTap is left as it was, so the demand, slew and off delay below are still
            ' read for the previously selected tap, or for tap value 0 on the first pass. They are
            ' not printed, because the output stops at "Motor Stopped".
            _tstatSourceTapNumber = -1
        End If

        ' determine if the tap is running
        If (_tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5) Then
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' calculate the demand using the set full speed demand
        Dim pct As Double = CDbl(UserMem.Demand(_tstatSourceTap)) / 255.0
        ' The raw tap demand is a fraction of 255 of the full output torque. Example: a demand of
        ' 128 with 40 oz-ft full torque gives 40 * 128 / 255 ≈ 20.08 oz-ft, and 255 gives exactly
        ' the full torque.
        _tstatDemand = UserMem.GetFullOutputTorque() * pct

        ' Find the slew off and on times
        _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
        _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))
        _tstatOffDelay = GetOffDelay(_tstatSourceTap)

        OutputTStatAnalysis()

    End Sub

    ''' <summary>
    ''' Maps the stored off delay code to seconds. When MaxOffDelay is 50, the Minutes_1 and
    ''' Minutes_2 codes give 13 and 30 instead of 60 and 120. The _b, _c and _d codes give the same
    ''' seconds as their plain names. Any other code returns -1, which is printed as "-1.00
    ''' Seconds".
    ''' </summary>
    Private Function GetOffDelay(ByVal tap As ECM_Objects.UserMemory.Tap) As Single
        Dim fld As Single
        ' Off delay is concatenated as a 2-bit byte
        ' Decode this into the off delay length
        Select Case CType(CType(UserMem, ECM_Objects.UserMemoryEnduraPro).OffDelay(tap), Integer)
            Case ECM_Objects.OffDelayValues.Seconds_0
                fld = 0
            Case ECM_Objects.OffDelayValues.Seconds_30
                fld = 30
            Case ECM_Objects.OffDelayValues.Seconds_45
                fld = 45
            Case ECM_Objects.OffDelayValues.Minutes_1
                If CType(UserMem, ECM_Objects.UserMemoryEnduraPro).MaxOffDelay = 50 Then
                    fld = 13
                Else
                    fld = 60
                End If

            Case ECM_Objects.OffDelayValues.Seconds_90
                fld = 90
            Case ECM_Objects.OffDelayValues.Minutes_2
                If CType(UserMem, ECM_Objects.UserMemoryEnduraPro).MaxOffDelay = 50 Then
                    fld = 30
                Else
                    fld = 120
                End If


            Case ECM_Objects.OffDelayValues.Seconds_45_b
                fld = 45
            Case ECM_Objects.OffDelayValues.Minutes_1_b
                fld = 60
            Case ECM_Objects.OffDelayValues.Seconds_90_c
                fld = 90
            Case ECM_Objects.OffDelayValues.Minutes_2_d
                fld = 120

            Case Else
                fld = -1
        End Select
        Return fld
    End Function

    ''' <summary>
    ''' Maps the slew rate code to seconds, from 3.8 up to 191.7. Any other value throws
    ''' InvalidEnumArgumentException, which propagates out of PerformTStatAnalysis before any TStat
    ''' output is written.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As ECM_Objects.UserMemory.Slew_Rate) As Single
        Dim fld As Single
        Select Case SlewRate
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_3_8_0
                fld = 3.8
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_13_1
                fld = 13.0
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_25_9_2
                fld = 25.9
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_35_5_3
                fld = 35.5
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_45_6_4
                fld = 45.6
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_53_2_5
                fld = 53.2
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_59_9_6
                fld = 59.9
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_68_5_7
                fld = 68.5
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_79_9_8
                fld = 79.9
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_87_1_9
                fld = 87.1
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_95_8_10
                fld = 95.8
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_106_5_11
                fld = 106.5
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_119_8_12
                fld = 119.8
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_136_9_13
                fld = 136.9
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_159_7_14
                fld = 159.7
            Case ECM_Objects.UserMemory.Slew_Rate.Seconds_191_7_15
                fld = 191.7
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select
        Return fld
    End Function


    ''' <summary>
    ''' Creates the analysis output for a PWM mode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutputVSpdAnalysis()

        ' Output the target demand for the current PWM state
        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If
        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdDemand, Me.PWMState))

        ' Output the three fixed PWM demands for off, on, and fullspeed
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOffDemand, _vspdOffDC))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOnDemand, _vspdOnDC))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} RPM", _vspdFullDemand))

    End Sub


    ''' <summary>
    ''' Creates the analysis output for TStat mode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OutputTStatAnalysis()

        ' This is set by any single active line; it only decides whether " None" is appended.
        Dim isMultiTap As Boolean = False

        ' Output the target demand for the current PWM state
        _sbAnalysis.AppendLine("Discrete Mode")
        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            ' A stopped motor gets no tap list, demand or timing lines.
            Return
        End If

        ' Dispaly list of taps that are active
        _sbAnalysis.Append("Activated Taps:")
        If (IsLineActive(OptoGroup1Flags.O)) Then
            _sbAnalysis.Append(" Tap1")
            isMultiTap = True
        End If
        If (IsLineActive(OptoGroup1Flags.G)) Then
            _sbAnalysis.Append(" Tap2")
            isMultiTap = True
        End If
        If (IsLineActive(OptoGroup1Flags.BK)) Then
            _sbAnalysis.Append(" Tap3")
            isMultiTap = True
        End If
        If (IsLineActive(OptoGroup1Flags.Y1)) Then
            _sbAnalysis.Append(" Tap4")
            isMultiTap = True
        End If
        If (IsLineActive(OptoGroup1Flags.W)) Then
            _sbAnalysis.Append(" Tap5")
            isMultiTap = True
        End If

        If Not isMultiTap Then
            _sbAnalysis.Append(" None")
        End If
        _sbAnalysis.AppendLine()

        ' if high speed tap is active, display it
        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", _tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", _tstatOffDelay))

    End Sub

    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)

        ' call the base class
        MyBase.ConfigureGraph(graph)

        If SelectedMode = DevBoxMode.VSPD Then

            ConfigurePWMGraph()

            With AnalysisGraph.ChartArea
                ' Each 10% PWM duty cycle on the X axis
                ' Variable speed demand on the Y  axis
                With .AxisX

                    .Min = 0.0 ' 0% on duty cycle
                    .Max = MaxDutyCycle ' 100% on duty cycle

                    ' set chart font
                    .Font = New Font(.Font.FontFamily, 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

                    ' rotate the labels 90 degrees
                    .AnnoVerticalText = True

                    ' use the method that forces all labels to be displayed
                    .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

                    ' remove all labels
                    .ValueLabels.Clear()

                    ' always add labels for the off and on values
                    .ValueLabels.Add(_vspdOffDC, "OFF")
                    ' When the off and on duty cycles are equal, both labels land on the same
                    ' tick.
                    .ValueLabels.Add(_vspdOnDC, "ON")

                    ' add labels to X axis every 10% duty cycle
                    For i As Integer = 0 To 100 Step 10
                        ' do not include duty cycle labels that are within 5% of the enable/disable values
                        If Math.Abs(i - _vspdOffDC) > 5 AndAlso Math.Abs(i - _vspdOnDC) > 5 Then
                            ' Example: with off at 20% and on at 25%, the ticks at 20 and 30 are
                            ' dropped, because a gap of exactly 5 does not pass the > 5 test. The
                            ' axis then shows 0, 10 and 40 to 100 plus OFF and ON.
                            .ValueLabels.Add(i, i.ToString)
                        End If
                    Next

                End With

                ' make the Y axis from zero to the highest demand
                .AxisY.Min = 0.0 ' minimum demand is zero
                .AxisY.Max = _vspdFullDemand ' highest speed demand
            End With

            ' Provide the initial fixed data used by all input configurations
            If PowerOn Then
                ' The fixed curve and the marker are only written while power is on; otherwise the
                ' series keep their earlier data.
                SetPWMFixedGraphData()
            End If

        ElseIf SelectedMode = DevBoxMode.TSTAT Then

            ConfigureConstantLevelGraph()

            ' Each tap HP on the Y axis
            AnalysisGraph.YAxisTitle = "Demand (oz-ft)"
            AnalysisGraph.ChartArea.AxisY.AutoMax = True
            AnalysisGraph.ChartArea.AxisY.AutoMajor = True
            AnalysisGraph.ChartArea.AxisY.AutoMinor = True
            ' The 1.1 factor leaves 10% headroom above the highest activated tap demand, e.g. 20
            ' oz-ft gives an axis maximum of 22.
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

            ' Slew time on the X axis
            AnalysisGraph.ChartArea.AxisX.AutoMajor = True
            AnalysisGraph.ChartArea.AxisX.AutoMinor = True

            PlotTStatTapDemand()
        End If

    End Sub

    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)

        ' call the base class
        MyBase.ConfigureGraph(graph)

        If SelectedMode = DevBoxMode.VSPD Then

            ConfigureWPFPWMGraph()
            Dim chartView As C1.WPF.C1Chart.ChartView = WPFGraph.ChartView
            ' Each 10% PWM duty cycle on the X axis
            ' Variable speed demand on the Y  axis
            With chartView.AxisX

                .Min = 0.0 ' 0% on duty cycle
                .Max = MaxDutyCycle ' 100% on duty cycle

                ' rotate the labels 90 degrees
                .AnnoAngle = 90

            End With

            ' make the Y axis from zero to the highest demand
            With chartView.AxisY
                .Min = 0.0 ' minimum demand is zero
                'If they are setting the upper limit to 0 then limit it to 1
                If _vspdFullDemand > 0 Then
                    .Max = _vspdFullDemand ' highest speed demand
                Else
                    .Max = 1.0
                End If

            End With


            ' Provide the initial fixed data used by all input configurations
            If PowerOn Then
                SetPWMFixedWPFGraphData()
            End If

        ElseIf SelectedMode = DevBoxMode.TSTAT Then

            ConfigureConstantLevelWPFGraph()

            ' Each tap HP on the Y axis
            WPFGraph.YAxisTitle = "Demand (oz-ft)"
            WPFGraph.ChartView.AxisY.AutoMax = True
            WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1

            PlotWPFTStatTapDemand()
        End If

    End Sub

    ''' <summary>
    ''' Plots all currently set taps once grphing is initialized
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PlotTStatTapDemand()

        ' Plot the current demand for all enabled taps
        ' display the flat-line demand relative to the slew times
        If _isRunning Then

            ' Draws a trapezoid: ramp up over the slew on time, hold for 10 seconds, then ramp
            ' down over the slew off time. Example: slew on 3.8 s and slew off 13 s give points at
            ' 0, 3.8, 13.8 and 26.8 seconds, and the X axis ends at 26.8. When the motor is
            ' stopped, the series is not cleared and keeps its last curve.
            Dim lastTime As Double = 0.0
            Dim chartData As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)

            ' start at zero demand
            chartData.PointData.Clear()
            chartData.PointData.Add(New PointF(0, 0))

            ' ramp up to the demand 
            If _tstatSlewOn > 0 Then
                lastTime += _tstatSlewOn
            End If

            chartData.PointData.Add(New PointF(CSng(lastTime), CSng(_tstatDemand)))

            ' set flat line demand for 10 seconds
            lastTime += 10
            chartData.PointData.Add(New PointF(CSng(lastTime), CSng(_tstatDemand)))

            ' ramp to 0 over the off slew time
            If _tstatSlewOff > 0 Then
                lastTime += _tstatSlewOff
            End If

            chartData.PointData.Add(New PointF(CSng(lastTime), 0))

            ' Ensure proper axis scaling
            AnalysisGraph.ChartArea.AxisX.Max = lastTime
            AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

        End If

    End Sub

    ''' <summary>
    ''' Plots all currently set taps once grphing is initialized
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PlotWPFTStatTapDemand()

        ' Plot the current demand for all enabled taps
        ' display the flat-line demand relative to the slew times
        If _isRunning Then

            ' A new point list replaces ItemsSource on each call instead of changing the old list.
            ' When stopped, the previous ItemsSource stays in place.
            Dim lastTime As Double = 0.0
            Dim chartData As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)

            Dim lstPointData As New List(Of PointF)

            ' start at zero demand
            lstPointData.Add(New PointF(0, 0))

            ' ramp up to the demand 
            If _tstatSlewOn > 0 Then
                lastTime += _tstatSlewOn
            End If

            lstPointData.Add(New PointF(CSng(lastTime), CSng(_tstatDemand)))

            ' set flat line demand for 10 seconds
            lastTime += 10
            lstPointData.Add(New PointF(CSng(lastTime), CSng(_tstatDemand)))

            ' ramp to 0 over the off slew time
            If _tstatSlewOff > 0 Then
                lastTime += _tstatSlewOff
            End If

            lstPointData.Add(New PointF(CSng(lastTime), 0))

            chartData.ItemsSource = lstPointData
            ' Ensure proper axis scaling
            WPFGraph.ChartView.AxisX.Max = lastTime
            WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1

        End If

    End Sub


    ''' <summary>
    ''' plots all fixed demand values for variable speed and sets editable PWM frequency to 0
    ''' intended to be called only once at graph initialization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetPWMFixedGraphData()


        ' convert min demand values to cycles per second
        ' Demand should never drop below min so just plot the min
        Dim chartData As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(ConfigSeries)

        ' set data series config values once based on on/off duty cycle
        chartData.PointData.Clear()
        ' The config curve is zero up to the off duty cycle, steps up to the off demand, rises in
        ' a straight line to the full demand at 100%, then drops back to zero. With 20% / 300 RPM
        ' / 1200 RPM the points are (0,0), (20,0), (20,300), (100,1200), (100,0).
        chartData.PointData.Add(New PointF(0, 0))
        chartData.PointData.Add(New PointF(CSng(_vspdOffDC), 0))
        chartData.PointData.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
        chartData.PointData.Add(New PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
        chartData.PointData.Add(New PointF(CSng(MaxDutyCycle), 0))

        ' add editable data series for PWM frequency with 0
        chartData = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
        ' Resizing to exactly two points makes this series a vertical marker from zero up to the
        ' current target demand at the current duty cycle.
        chartData.PointData.Length = 2
        chartData.X(0) = PWMState
        chartData.Y(0) = 0.0
        chartData.X(1) = PWMState
        chartData.Y(1) = _vspdDemand

    End Sub


    ''' <summary>
    ''' plots all fixed demand values for variable speed and sets editable PWM frequency to 0
    ''' intended to be called only once at graph initialization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetPWMFixedWPFGraphData()


        ' convert min demand values to cycles per second
        ' Demand should never drop below min so just plot the min
        Dim windowConfig As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)
        Dim lstPointData As New List(Of PointF)

        ' set data series config values once based on on/off duty cycle
        lstPointData.Add(New PointF(0, 0))
        lstPointData.Add(New PointF(CSng(_vspdOffDC), 0))
        lstPointData.Add(New PointF(CSng(_vspdOffDC), CSng(_vspdOffDemand)))
        lstPointData.Add(New PointF(CSng(MaxDutyCycle), CSng(_vspdFullDemand)))
        lstPointData.Add(New PointF(CSng(MaxDutyCycle), 0))

        windowConfig.ItemsSource = lstPointData
        ' add editable data series for PWM frequency with 0
        Dim windowPWM As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(PWMStateSeries)
        Dim lstPointData1 As New List(Of PointF)

        ' Two points at the same X draw a vertical marker from zero to the current target demand.
        lstPointData1.Add(New PointF(CSng(PWMState), 0))
        lstPointData1.Add(New PointF(CSng(PWMState), CSng(_vspdDemand)))
        windowPWM.ItemsSource = lstPointData1

    End Sub

    ''' <summary>
    ''' Returns the demand at the specified duty cycle by interpolating between off and full inputs
    ''' </summary>
    ''' <param name="dutyCycle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double

        ' find the slope
        Dim slope As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)

        ' Find the y intercept at zero
        Dim yInt As Double = _vspdOffDemand - (slope * _vspdOffDC)

        ' The line passes through (off duty cycle, off demand) and (100%, full demand). Example:
        ' off at 20% and 300 RPM, full at 1200 RPM gives slope 900 / 80 = 11.25 and intercept 300
        ' - 225 = 75. At 50% that is 637.5, which Math.Round to zero decimals makes 638, because
        ' midpoints round to the even number. Duty cycles below the off point fall below the off
        ' demand on the same line.
        Return Math.Round(slope * dutyCycle + yInt, DemandPrecision)

    End Function

    ''' <summary>
    ''' Returns the stored state of the given optocoupler line; any flag not listed here counts as
    ''' inactive.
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

#End Region

End Class
