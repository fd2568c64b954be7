' Builds the text summaries and duty-cycle charts for a motor program, from its PWM demand
' settings and the current thermostat-line inputs. PerformAnalysis resets both text builders,
' writes program info, then branches on SelectedMode: variable-speed analysis works out the off,
' on and full-demand points of the PWM demand line, and thermostat analysis picks the active tap
' with the highest number. The two ConfigureGraph overloads, one for the WinForms chart and one
' for the WPF chart, draw the same off and on regions plus a marker at the present duty cycle.
' _MotorRunning is set by the variable-speed analysis and read by CurrentDemand, so charts and
' text only show a non-zero current demand after PerformAnalysis has run in variable-speed mode.
Imports ECM_Toolbox_Application.Program_Analysis.ThermostatMode
Imports ECM_Toolbox_Application.Program_Analysis.VariableSpeedMode
Imports ECM_Toolbox_Application.Program_Analysis
Imports System.Text
Imports System.Drawing

Public Class AnalyzerCR59_ICE
    Inherits Analyzer

#Region "Constants"

    Private Const DemandPrecision As Int32 = 0

    ''' <summary>
    ''' Positions of the chart series. Both ConfigureGraph overloads add the Off, On and current-PWM
    ''' series in exactly this order and then index back into the list with these values, so the
    ''' order of the Add calls and these numbers must stay in step.
    ''' </summary>
    Private Const OffSeries As Integer = 0
    Private Const OnSeries As Integer = 1
    Private Const PWMStateSeries As Integer = 2

    ''' <summary>
    ''' Tap-to-line mapping: Tap1 is O, Tap2 is G, Tap3 is BK, Tap4 is Y1 and Tap5 is W. Configure,
    ''' PerformTStatAnalysis and OutputTStatAnalysis use the same pairs.
    ''' </summary>
    Private Const Tap1Flag As OptoGroup1Flags = OptoGroup1Flags.O
    Private Const Tap2Flag As OptoGroup1Flags = OptoGroup1Flags.G
    Private Const Tap3Flag As OptoGroup1Flags = OptoGroup1Flags.BK
    Private Const Tap4Flag As OptoGroup1Flags = OptoGroup1Flags.Y1
    Private Const Tap5Flag As OptoGroup1Flags = OptoGroup1Flags.W

#End Region

#Region "Data Members"

    ''' <summary>
    ''' Shadows the base field with the CR59 ICE type so that ProperDemand and DemandMax can be
    ''' called. The UserMem override reads and writes this field, so base-class code and this class
    ''' see the same object.
    ''' </summary>
    Protected Shadows _pgm As ECM_Objects.UserMemoryCR59ICE

    ''' <summary>
    ''' Kept between analysis runs on purpose. PerformVSpdAnalysis leaves it unchanged when the duty
    ''' cycle lies between the off and on points, which gives the run/stop state its hysteresis.
    ''' </summary>
    Private _MotorRunning As Boolean = False
    Private _series1 As DataTable = Nothing
    ''' <summary>
    ''' Thermostat-mode run flag. PerformTStatAnalysis sets it to True exactly when one of the five
    ''' tap lines is active.
    ''' </summary>
    Private _isRunning As Boolean = False

    ''' <summary>
    ''' Torque target in oz-ft for the selected tap, filled in by PerformTStatAnalysis.
    ''' </summary>
    Dim _tstatDemand As Double = 0.0
    ''' <summary>
    ''' 1 to 5 for the selected tap, or -1 when no tap line is active. The output is guarded on the
    ''' 1..5 range.
    ''' </summary>
    Dim _tstatSourceTapNumber As Integer = -1
    Dim _tstatSourceTap As ECM_Objects.UserMemory.Tap = Nothing
    Dim _tstatSlewOn As Double = 0.0
    Dim _tstatSlewOff As Double = 0.0
    Dim _tstatOffDelay As Double = 0.0

#End Region

#Region "Properties"

    ''' <summary>
    ''' The override is typed as the base UserMemory but is backed by the shadowed CR59 ICE field.
    ''' </summary>
    Public Overrides Property UserMem As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(value As ECM_Objects.UserMemory)
            _pgm = value
        End Set
    End Property

    ''' <summary>
    ''' True when the PWM value stored for MAX demand is lower than the one for MIN demand, meaning
    ''' demand rises as duty cycle falls. Every duty-cycle and demand property below branches on
    ''' this.
    ''' </summary>
    Private ReadOnly Property IsInvertedSignal As Boolean
        Get
            Dim rtn As Boolean = False
            If UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.MAX) < UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.MIN) Then
                rtn = True
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Full demand. In the inverted case the MIN-level PWM entry is the larger one, so it is the
    ''' one passed to ProperDemand.
    ''' </summary>
    Private ReadOnly Property MaxDemand As Double
        Get
            Dim rtn As Double
            If IsInvertedSignal Then
                rtn = _pgm.ProperDemand(UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.MIN))
            Else
                rtn = _pgm.ProperDemand(UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.MAX))
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Duty-cycle end at which full demand is reached: 0% for an inverted signal, 100% otherwise.
    ''' </summary>
    Private ReadOnly Property MaxDutyCycle As Double
        Get
            If IsInvertedSignal Then
                Return 0
            Else
                Return 100
            End If
        End Get
    End Property

    ''' <summary>
    ''' Demand at the turn-off duty cycle. GetIntercetion gets two (duty cycle, demand) points and
    ''' TurnOffDutyCycle. Inverted uses (0, MaxDemand) and (100, 0); normal uses (0, MIN-level
    ''' demand) and (100, MaxDemand).
    ''' </summary>
    Private ReadOnly Property TurnOffDemand As Double
        Get
            'At Turn off PWM
            Dim rtn As Double = 0
            If IsInvertedSignal Then
                rtn = ECM_Objects.UserMemory.GetIntercetion(0, MaxDemand, 100, 0, TurnOffDutyCycle)
            Else
                rtn = ECM_Objects.UserMemory.GetIntercetion(0, _pgm.ProperDemand(UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.MIN)), MaxDutyCycle, MaxDemand, TurnOffDutyCycle)
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Scales the 0-255 PWMTurnOffPoint to a percentage and rounds up. For example, 64 gives
    ''' 64/255*100 = 25.1, which becomes 26. When inverted, the value is mirrored: (1 - 64/255)*100
    ''' = 74.9, which becomes 75.
    ''' </summary>
    Private ReadOnly Property TurnOffDutyCycle As Double
        Get
            'Duty cycle at which demand = 0
            Dim rtn As Double
            If IsInvertedSignal Then
                rtn = System.Math.Ceiling((1 - UserMem.PWMTurnOffPoint / 255) * 100)
            Else
                rtn = System.Math.Ceiling(UserMem.PWMTurnOffPoint / 255 * 100)
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Demand at the turn-on duty cycle, interpolated between the off point and the full-demand end
    ''' (MaxDutyCycle, MaxDemand).
    ''' </summary>
    Private ReadOnly Property TurnOnDemand As Double
        Get
            Return ECM_Objects.UserMemory.GetIntercetion(TurnOffDutyCycle, TurnOffDemand, MaxDutyCycle, MaxDemand, TurnOnDutyCycle)
        End Get
    End Property

    ''' <summary>
    ''' Same 0-255 to rounded-up percent scaling as TurnOffDutyCycle, applied to PWMTurnOnPoint.
    ''' </summary>
    Private ReadOnly Property TurnOnDutyCycle As Double
        Get
            'Full On Point
            Dim rtn As Double
            If IsInvertedSignal Then
                rtn = System.Math.Ceiling((1 - UserMem.PWMTurnOnPoint / 255) * 100)
            Else
                rtn = System.Math.Ceiling(UserMem.PWMTurnOnPoint / 255 * 100)
            End If
            Return rtn
        End Get
    End Property


    ''' <summary>
    ''' Zero while the motor is stopped. Otherwise it is the value on the demand line at the present
    ''' PWMState, so it depends on the most recent PerformVSpdAnalysis.
    ''' </summary>
    Private ReadOnly Property CurrentDemand() As Double
        Get
            Dim rtn As Double = 0

            If Not _MotorRunning Then
                rtn = 0.0
            Else
                rtn = TargetDemandAtDutyCycle(PWMState)
            End If


            Return rtn
        End Get
    End Property

#End Region

#Region "Constructor"

    Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemoryCR59ICE, Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Rebuilds the thermostat-line table from scratch on every call. flag starts at Line0 and is
    ''' shifted left after each tap, so the taps take consecutive bits and each TStatLineInfo is
    ''' keyed by its own bit.
    ''' </summary>
    Public Overrides Sub Configure()
        Dim flag As TStatLineFlags = TStatLineFlags.Line0

        Me.TStatLinesUsed = TStatLineFlags.None
        Me.TStatLines.Clear()

        If IsTStatConfigured Then
            Dim val As Int16 = 0
            ' Tap 1 Demand ( Off ~ Full )
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.TAP_1, ECM_Objects.UserMemory.ActiveLevel.Active) = ECM_Objects.UserMemory.TapState.Used Then
                val = Math.Max(val, UserMem.Demand(ECM_Objects.UserMemory.Tap.TAP_1))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.TAP_2, ECM_Objects.UserMemory.ActiveLevel.Active) = ECM_Objects.UserMemory.TapState.Used Then
                val = Math.Max(val, UserMem.Demand(ECM_Objects.UserMemory.Tap.TAP_2))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.TAP_3, ECM_Objects.UserMemory.ActiveLevel.Active) = ECM_Objects.UserMemory.TapState.Used Then
                val = Math.Max(val, UserMem.Demand(ECM_Objects.UserMemory.Tap.TAP_3))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.TAP_4, ECM_Objects.UserMemory.ActiveLevel.Active) = ECM_Objects.UserMemory.TapState.Used Then
                val = Math.Max(val, UserMem.Demand(ECM_Objects.UserMemory.Tap.TAP_4))
            End If
            If UserMem.TapActive(ECM_Objects.UserMemory.Tap.TAP_5, ECM_Objects.UserMemory.ActiveLevel.Active) = ECM_Objects.UserMemory.TapState.Used Then
                val = Math.Max(val, UserMem.Demand(ECM_Objects.UserMemory.Tap.TAP_5))
            End If
            Dim maxTapDemand As Double = val / 255
        End If

        '##### Tap 1 ( O Line ) #####
        Me.TStatLinesUsed = Me.TStatLinesUsed + flag
        Me.TStatLines(flag) = New TStatLineInfo("Tap 1", OptoGroup1Flags.O, False)
        flag = flag << 1

        '##### Tap 2 ( G Line ) #####
        Me.TStatLinesUsed = Me.TStatLinesUsed + flag
        Me.TStatLines(flag) = New TStatLineInfo("Tap 2", OptoGroup1Flags.G, False)
        flag = flag << 1

        '##### Tap 3 ( BK Line ) #####
        Me.TStatLinesUsed = Me.TStatLinesUsed + TStatLineFlags.Line8
        Me.TStatLines(flag) = New TStatLineInfo("Tap 3", OptoGroup1Flags.BK, False)
        flag = flag << 1

        '##### Tap 4 ( Y1 Line ) #####
        Me.TStatLinesUsed = Me.TStatLinesUsed + flag
        Me.TStatLines(flag) = New TStatLineInfo("Tap 4", OptoGroup1Flags.Y1, False)
        flag = flag << 1

        '##### Tap 5 ( W Line ) #####
        Me.TStatLinesUsed = Me.TStatLinesUsed + flag
        Me.TStatLines(flag) = New TStatLineInfo("Tap 5", OptoGroup1Flags.W, False)

    End Sub

    ''' <summary>
    ''' Both builders are replaced on each call, so repeated analyses never append to old text. With
    ''' no program, both show the same message. With power off, the summary still carries the
    ''' program info while the analysis holds only the power-off line.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New System.Text.StringBuilder()
        _sbAnalysis = New System.Text.StringBuilder()

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")

            Exit Sub
        End If

        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        Dim subMode As DevBoxMode = SelectedMode

        ' None and any unlisted mode give the same unsupported-mode message.
        Select Case subMode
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
    ''' Run/stop with hysteresis. Normal signal: at or above the on duty cycle it runs, below the
    ''' off duty cycle it stops. With off at 20% and on at 26%, a PWMState of 23 keeps whatever
    ''' state the previous call left. The inverted signal uses the mirrored comparisons.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()

        If IsInvertedSignal Then
            If PWMState <= TurnOnDutyCycle Then
                _MotorRunning = True
            ElseIf PWMState > TurnOffDutyCycle Then
                _MotorRunning = False
            End If
        ElseIf PWMState >= TurnOnDutyCycle Then
            _MotorRunning = True
        ElseIf PWMState < TurnOffDutyCycle Then
            _MotorRunning = False
        End If

        _sbAnalysis.AppendLine("Variable Speed Mode")

        If _MotorRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If
        'Print Demand and Measure at the Current PWM
        Dim units As String = ""
        Dim feature As String = ""

        ' Regulation modes other than Airflow and Torque leave the name and units empty, so the
        ' text still prints, just without a label.
        If UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
            feature = "Airflow"
            units = "ft^3/min"
        ElseIf UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
            feature = "Torque"
            units = "oz-ft"
        End If
        ' Uses CurrentDemand, so a stopped motor reports 0 whatever the duty cycle.
        _sbAnalysis.AppendLine("Target " & feature & ": " & CurrentDemand.ToString("F0") & " " & units & " at " & PWMState.ToString("F1") & " Duty Cycle")


        ' The three reference points of the demand line, matching the corners drawn by
        ' ConfigureGraph.
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOffDemand, units, TurnOffDutyCycle))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOnDemand, units, TurnOnDutyCycle))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", MaxDemand, units))

    End Sub


    ''' <summary>
    ''' Checks lines from W down to O, so when several are active the highest-numbered tap wins. For
    ''' example, G and Y1 together select Tap 4.
    ''' </summary>
    Private Sub PerformTStatAnalysis()
        'Find Tap Number
        If IsLineActive(OptoGroup1Flags.W) Then
            _tstatSourceTapNumber = 5
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.TAP_5
        ElseIf IsLineActive(OptoGroup1Flags.Y1) Then
            _tstatSourceTapNumber = 4
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.TAP_4
        ElseIf IsLineActive(OptoGroup1Flags.BK) Then
            _tstatSourceTapNumber = 3
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.TAP_3
        ElseIf IsLineActive(OptoGroup1Flags.G) Then
            _tstatSourceTapNumber = 2
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.TAP_2
        ElseIf IsLineActive(OptoGroup1Flags.O) Then
            _tstatSourceTapNumber = 1
            _tstatSourceTap = ECM_Objects.UserMemory.Tap.TAP_1
        Else
            'No Tap is active
            _tstatSourceTapNumber = -1
        End If

        ' Running means a tap line was found; -1 falls outside the range.
        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            ' The Command is activated with a Tap Line, the Source Tap number is the Tap 
            _isRunning = True
        Else
            _isRunning = False
        End If

        ' The tap's raw 0-255 demand is taken as a fraction of full output torque. A demand of 255
        ' gives full torque, and 128 gives about 50.2% of it.
        Dim tapDemand As Double = UserMem.Demand(_tstatSourceTap) / 255
        _tstatDemand = UserMem.GetFullOutputTorque() * tapDemand

        OutputTStatAnalysis()
    End Sub
    ''' <summary>
    ''' Writes the thermostat-mode text. It returns right after "Motor Stopped", so the tap list and
    ''' the target values only appear while running.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        Dim activeLines As Boolean = False

        _sbAnalysis.AppendLine("Discrete Mode")

        If _isRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
            Exit Sub
        End If

        _sbAnalysis.Append("Activated Taps:")
        ' Lists every active tap in ascending order, which can include taps other than the source
        ' tap. " None" is appended when none are active.
        If IsLineActive(OptoGroup1Flags.O) Then
            _sbAnalysis.Append(" Tap1")
            activeLines = True
        End If
        If IsLineActive(OptoGroup1Flags.G) Then
            _sbAnalysis.Append(" Tap2")
            activeLines = True
        End If
        If IsLineActive(OptoGroup1Flags.BK) Then
            _sbAnalysis.Append(" Tap3")
            activeLines = True
        End If
        If IsLineActive(OptoGroup1Flags.Y1) Then
            _sbAnalysis.Append(" Tap4")
            activeLines = True
        End If
        If IsLineActive(OptoGroup1Flags.W) Then
            _sbAnalysis.Append(" Tap5")
            activeLines = True
        End If
        If ((Not activeLines)) Then
            _sbAnalysis.Append(" None")
        End If
        _sbAnalysis.AppendLine()

        If _tstatSourceTapNumber >= 1 AndAlso _tstatSourceTapNumber <= 5 Then
            ' The Command is activated with a Tap Line, the Source Tap number is the Tap 
            _sbAnalysis.AppendFormat("Source Tap: Tap{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
        End If

        ' Fixed-point with two decimals; the slew and delay values come from the fields as they
        ' stand.
        _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} oz-ft", _tstatDemand))
        _sbAnalysis.AppendLine(String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn))
        _sbAnalysis.AppendLine(String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff))
        _sbAnalysis.AppendLine(String.Format("Off Delay: {0:F2} Seconds", _tstatOffDelay))
    End Sub

    ''' <summary>
    ''' Maps an opto flag to the matching line-state field. EM, R and Y2 are handled even though no
    ''' tap uses them; any other flag gives False.
    ''' </summary>
    Private Function IsLineActive(ByVal optoLine As OptoGroup1Flags) As Boolean
        Dim bRtn As Boolean

        Select Case optoLine
            Case OptoGroup1Flags.G
                bRtn = _gLine
            Case OptoGroup1Flags.BK
                bRtn = _bkLine
            Case OptoGroup1Flags.EM
                bRtn = _emLine
            Case OptoGroup1Flags.O
                bRtn = _oLine
            Case OptoGroup1Flags.R
                bRtn = _rLine
            Case OptoGroup1Flags.W
                bRtn = _wLine
            Case OptoGroup1Flags.Y1
                bRtn = _y1Line
            Case OptoGroup1Flags.Y2
                bRtn = _y2Line
            Case Else
                'Keep False
                bRtn = False
        End Select

        Return (bRtn)
    End Function

    ''' <summary>
    ''' WinForms chart: an area chart with duty cycle 0-100 on X and 0 to the program's DemandMax on
    ''' Y, with the Y title following the regulation mode.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        'Configure basic chart settings; could also be done in design window
        With AnalysisGraph
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = False
            .TitleVisible = False
            .Use3D = False
            .ChartArea.AxisX.Visible = True
            .ChartArea.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            If UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
            .ToolTip.Enabled = True
        End With

        'Configure axis labels
        With AnalysisGraph.ChartArea
            .AxisX.ValueLabels.Clear()
            .AxisX.AnnoVerticalText = True
            .AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

            ' OFF and ON labels sit at their exact duty cycles, and the 10% grid labels within 5
            ' of either one are skipped so they don't overlap. With off at 20 and on at 26, the
            ' labels 20 and 30 are dropped and 10 stays.
            .AxisX.ValueLabels.Add(TurnOffDutyCycle, "OFF")
            .AxisX.ValueLabels.Add(TurnOnDutyCycle, "ON")
            For i As Int32 = 0 To 100 Step 10
                If Math.Abs(i - TurnOffDutyCycle) <= 5 OrElse Math.Abs(i - TurnOnDutyCycle) <= 5 Then
                    Continue For
                End If
                .AxisX.ValueLabels.Add(i, i.ToString())
            Next

            'Configure axes
            .AxisY.Max = _pgm.DemandMax
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 10
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMinor = 5
            .AxisY.Origin = 0
            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        'Define data series & set colors
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()
        ' Series are only added while powered. For a normal signal, the Off polygon spans the off
        ' point to the on point and the On polygon spans the on point to the full point at 100%.
        ' For an inverted signal, Off spans the on point to the off point and On spans 0% to the
        ' on point.
        If Me.PowerOn Then
            Dim DOffArray() As PointF
            Dim DOnArray() As PointF
            If Not IsInvertedSignal Then
                DOffArray = New PointF() {
                    New PointF(TurnOffDutyCycle, 0),
                    New PointF(TurnOffDutyCycle, TurnOffDemand),
                    New PointF(TurnOnDutyCycle, TurnOnDemand),
                    New PointF(TurnOnDutyCycle, 0)}
                DOnArray = New PointF() {
                    New PointF(TurnOnDutyCycle, 0),
                    New PointF(TurnOnDutyCycle, TurnOnDemand),
                    New PointF(MaxDutyCycle, MaxDemand),
                    New PointF(MaxDutyCycle, 0)}
            Else
                DOffArray = New PointF() {
                    New PointF(TurnOnDutyCycle, 0),
                    New PointF(TurnOnDutyCycle, TurnOnDemand),
                    New PointF(TurnOffDutyCycle, TurnOffDemand),
                    New PointF(TurnOffDutyCycle, 0)}
                DOnArray = New PointF() {
                    New PointF(0, 0),
                    New PointF(0, MaxDemand),
                    New PointF(TurnOnDutyCycle, TurnOnDemand),
                    New PointF(TurnOnDutyCycle, 0)}
            End If


            Dim DOffPoint As New C1.Win.C1Chart.ChartDataSeries()
            Dim DOnPoint As New C1.Win.C1Chart.ChartDataSeries()

            DOffPoint.PointData.CopyDataIn(DOffArray)
            DOnPoint.PointData.CopyDataIn(DOnArray)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(DOffPoint)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.Color1 = Color.SteelBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).Label = "Off"
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(DOnPoint)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.Color1 = Color.RoyalBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).Label = "On"

            Dim s As C1.Win.C1Chart.ChartDataSeries = New C1.Win.C1Chart.ChartDataSeries()
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s)

            ' Drawn as a vertical red line at PWMState from 0 up to CurrentDemand, so it collapses
            ' to the axis while the motor is stopped.
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)       'Load Series 2 with specific data
                .Label = "Current PWM"
                .FillStyle.Color1 = Color.Red
                .FillStyle.OutlineColor = Color.Red
                .FillStyle.OutlineThickness = 3
                .PointData.Length = 2
                .X(0) = PWMState
                .Y(0) = 0.0
                .X(1) = PWMState
                .Y(1) = CurrentDemand

            End With
        End If

    End Sub
    ''' <summary>
    ''' WPF version of the same chart. It uses an XY plot whose series take PointF lists as
    ''' ItemsSource instead of copied arrays, with the same axis ranges and titles.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        'Configure basic chart settings; could also be done in design window
        With WPFGraph
            .ChartType = C1.WPF.C1Chart.ChartType.XYPlot
            .ControlPanelVisible = False
            .TitleVisible = False
            .ChartView.AxisX.Visible = True
            .ChartView.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .ChartView.AxisY.AnnoPosition = C1.WPF.C1Chart.AnnoPosition.Near
            If UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
        End With

        'Configure axis labels
        With WPFGraph.ChartView
            .AxisX.AnnoAngle = 90

            'Configure axes
            .AxisY.Max = _pgm.DemandMax
            .AxisY.Min = 0
            .AxisY.MajorUnit = 10
            .AxisY.MinorUnit = 5
            .AxisY.Origin = 0

            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        'Define data series & set colors
        WPFGraph.ChartData.Children.Clear()
        ' Same polygon corners as the WinForms overload, built as lists. The Off series, On series
        ' and PWM marker must be added in the order given by the series constants.
        If Me.PowerOn Then
            Dim lstOff As New List(Of System.Drawing.PointF)
            Dim lstOn As New List(Of System.Drawing.PointF)
            If Not IsInvertedSignal Then
                lstOff.Add(New System.Drawing.PointF(TurnOffDutyCycle, 0))
                lstOff.Add(New System.Drawing.PointF(TurnOffDutyCycle, TurnOffDemand))
                lstOff.Add(New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand))
                lstOff.Add(New System.Drawing.PointF(TurnOnDutyCycle, 0))
                lstOn.Add(New System.Drawing.PointF(TurnOnDutyCycle, 0))
                lstOn.Add(New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand))
                lstOn.Add(New System.Drawing.PointF(MaxDutyCycle, MaxDemand))
                lstOn.Add(New System.Drawing.PointF(MaxDutyCycle, 0))
            Else
                lstOff.Add(New System.Drawing.PointF(TurnOnDutyCycle, 0))
                lstOff.Add(New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand))
                lstOff.Add(New System.Drawing.PointF(TurnOffDutyCycle, TurnOffDemand))
                lstOff.Add(New System.Drawing.PointF(TurnOffDutyCycle, 0))
                lstOn.Add(New System.Drawing.PointF(0, 0))
                lstOn.Add(New System.Drawing.PointF(0, MaxDemand))
                lstOn.Add(New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand))
                lstOn.Add(New System.Drawing.PointF(TurnOnDutyCycle, 0))
            End If


            Dim dOff As New C1.WPF.C1Chart.XYDataSeries
            Dim dOn As New C1.WPF.C1Chart.XYDataSeries

            dOff.ItemsSource = lstOff
            dOn.ItemsSource = lstOn
            WPFGraph.ChartData.Children().Add(dOff)
            WPFGraph.ChartData.Children()(OffSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.SteelBlue)
            WPFGraph.ChartData.Children()(OffSeries).Label = "Off"
            WPFGraph.ChartData.Children().Add(dOn)
            WPFGraph.ChartData.Children()(OnSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.RoyalBlue)
            WPFGraph.ChartData.Children()(OnSeries).Label = "On"

            Dim s As New C1.WPF.C1Chart.XYDataSeries()
            WPFGraph.ChartData.Children.Add(s)

            ' Vertical marker from zero to CurrentDemand at the present duty cycle, shown with red
            ' symbols and a thicker stroke.
            With WPFGraph.ChartData.Children()(PWMStateSeries)       'Load Series 2 with specific data
                .Label = "Current PWM"
                .SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStroke = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStrokeThickness = 3
                Dim lstPml As New List(Of System.Drawing.PointF)
                lstPml.Add(New System.Drawing.PointF(PWMState, 0))
                lstPml.Add(New System.Drawing.PointF(PWMState, CurrentDemand))
                .ItemsSource = lstPml

            End With
        End If

    End Sub

    ''' <summary>
    ''' Straight line through (TurnOffDutyCycle, TurnOffDemand) and (MaxDutyCycle, MaxDemand),
    ''' rounded to a whole number. With off at 20% and 100, and full at 100% and 900: m = 800/80 =
    ''' 10 and b = 100 - 200 = -100, so 50% gives 400. If the two duty cycles are equal, the Double
    ''' division gives infinity or NaN instead of throwing.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        Dim m As Double = (MaxDemand - TurnOffDemand) / (MaxDutyCycle - TurnOffDutyCycle)
        Dim b As Double = TurnOffDemand - m * TurnOffDutyCycle
        Return System.Math.Round(m * dutyCycle + b, 0)

    End Function
#End Region

End Class
