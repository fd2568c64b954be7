' Analyses a motor program in either variable-speed (PWM) mode or thermostat (discrete speed)
' mode, writes a text summary and analysis, and plots the result on a WinForms or WPF chart.
' Configure runs first: it picks the speed taps for the program's voltage and maps them to
' thermostat lines. PerformAnalysis then fills the demand, duty-cycle and running-state fields
' that both ConfigureGraph overloads and the plotting helpers read. Calling ConfigureGraph before
' PerformAnalysis draws the values left by the previous analysis.
Imports System.Drawing
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Objects.UserMemory.Tap

Public Class AnalyzerCR142
   Inherits Analyzer
   Private Const MaxDutyCycle As Double = 100.0
   Private Const DemandPrecision As Integer = 0

   Private Const ConfigSeries As Integer = 0
   Private Const PWMStateSeries As Integer = 1

   Private Const Speed1Flags As OptoGroup1Flags = OptoGroup1Flags.BK
   ''' <summary>
   ''' Speed 2 needs both BK and Y2, so whenever Speed 2 is active the Speed 1 test (BK alone) also
   ''' passes.
   ''' </summary>
   Private Const Speed2Flags As OptoGroup1Flags = OptoGroup1Flags.BK Or OptoGroup1Flags.Y2
   Private Const Speed3Flags As OptoGroup1Flags = OptoGroup1Flags.G Or OptoGroup1Flags.Y1

   Private Const MinTapNum As Short = 1
   Private Const MaxTapNum As Short = 3

   ''' <summary>
   ''' In VSPD mode this keeps its old value while the duty cycle is between the off and on points,
   ''' which gives hysteresis across calls.
   ''' </summary>
   Private _isRunning As Boolean = False
   Private _isHighVoltage As Boolean = False
   Private _isLineVoltageInputs As Boolean = False

   Private _vspdDemand As Double = 0.0
   Private _vspdOffDemand As Double = 0.0
   Private _vspdOnDemand As Double = 0.0
   Private _vspdFullDemand As Double = 0.0
   Private _vspdOffDC As Double = 0
   Private _vspdOnDC As Double = 0

   Private _tstatDemand As Double = 0.0
   ''' <summary>
   ''' A 1-based index into _tstatSpeedTaps for the active speed, or -1 when no speed is active.
   ''' </summary>
   Private _tstatSourceTapNumber As Integer = -1
   ''' <summary>
   ''' This is not reset when no speed is active, so demand and slew are then read from the tap
   ''' chosen by the previous analysis (Tap1 at first).
   ''' </summary>
   Private _tstatSourceTap As UserMemory.Tap = Tap1
   Private _tstatDemandMax As Double = 0.0
   Private _tstatSlewOn As Double = 0.0
   Private _tstatSlewOff As Double = 0.0
   ''' <summary>
   ''' Rebuilt by SetupSpeedTaps on each Configure; it holds at most three entries, in Speed 1, 2, 3
   ''' order.
   ''' </summary>
   Private _tstatSpeedTaps As New List(Of TapDef)

   Protected Friend Sub New(ByVal pgm As UserMemory, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing)
      MyBase.New(pgm, appInfo, pgmInfo)
   End Sub

   Public Overrides Sub Configure()
      ' Turn off High voltage flags
      _isHighVoltage = False
      _isLineVoltageInputs = False

      ' Turn on the flags is high or low voltage
      If (UserMem.ProgramExpectedVoltage(True, "").StartsWith("460")) Then
         _isHighVoltage = True

         ' Turn on line voltage inputs if voltage is set to line voltage.
         If UserMem.ProgramExpectedInputVoltage = Ctl_Voltage_Level.LineVoltage Then
            _isLineVoltageInputs = True
         End If

      End If

      ' Each speed tap gets the next thermostat line bit in order: Speed 1 gets Line0, Speed 2
      ' gets Line1, Speed 3 gets Line2. OutputActivatedSpeeds depends on this order.
      Dim flag As TStatLineFlags = TStatLineFlags.Line0

      ' Because the flags start at None and each bit is added once, the += below acts as a bitwise
      ' Or.
      TStatLinesUsed = TStatLineFlags.None

      TStatLines.Clear()

      If IsTStatConfigured Then

         Dim maxDemand As Short = 0
         Dim taps As Integer = UserMem.Taps

         SetupSpeedTaps()

         Dim curTap As TapDef = Nothing
         For tapIdx As Integer = 0 To _tstatSpeedTaps.Count - 1
            curTap = _tstatSpeedTaps(tapIdx)

            ' Add it to the TstatLinesUsed
            TStatLinesUsed += flag


            TStatLines(flag) = New TStatLineInfo(curTap.Name, curTap.Flags, False)
            ' Tracks the largest raw demand across the speed taps; after the loop it is converted
            ' to RPM to scale the thermostat graph's Y axis.
            maxDemand = Math.Max(maxDemand, UserMem.Demand(curTap.Tap))

            ' Shift left
            flag = flag << 1

         Next

         _tstatDemandMax = UserMem.SpeedInRPM(maxDemand)

      Else
         ' In this branch _tstatDemandMax is not recalculated and keeps its previous value.
         SetupSpeedTaps()

         Dim curTap As TapDef = Nothing

         For tapIdx As Integer = 0 To _tstatSpeedTaps.Count - 1
            curTap = _tstatSpeedTaps(tapIdx)

            ' Add it to the TStatLinesUsed
            TStatLinesUsed += flag

            TStatLines(flag) = New TStatLineInfo(curTap.Name, curTap.Flags, False)

            ' Shift left
            flag = flag << 1
         Next

      End If
   End Sub


   ''' <summary>
   ''' Picks which program taps drive each speed. High voltage with line-voltage inputs gives only
   ''' Speed 1 on Tap1, whatever the tap count. Other high-voltage setups use Tap2, Tap4 and Tap5.
   ''' Low voltage uses Tap1, Tap7 and Tap8. UserMem.Taps limits how many speeds are added, so a
   ''' count of 0 adds none.
   ''' </summary>
   Private Sub SetupSpeedTaps()

      ' Clear taps
      _tstatSpeedTaps.Clear()


      If _isHighVoltage Then
         If _isLineVoltageInputs Then
            _tstatSpeedTaps.Add(New TapDef("Speed 1", Tap1, Speed1Flags))
         Else
            If UserMem.Taps >= 1 Then
               _tstatSpeedTaps.Add(New TapDef("Speed 1", Tap2, Speed1Flags))
            End If

            If UserMem.Taps >= 2 Then
               _tstatSpeedTaps.Add(New TapDef("Speed 2", Tap4, Speed2Flags))
            End If

            If UserMem.Taps >= 3 Then
               _tstatSpeedTaps.Add(New TapDef("Speed 3", Tap5, Speed3Flags))
            End If
         End If
      Else
         If UserMem.Taps >= 1 Then
            _tstatSpeedTaps.Add(New TapDef("Speed 1", Tap1, Speed1Flags))
         End If

         If UserMem.Taps >= 2 Then
            _tstatSpeedTaps.Add(New TapDef("Speed 2", Tap7, Speed2Flags))
         End If

         If UserMem.Taps >= 3 Then
            _tstatSpeedTaps.Add(New TapDef("Speed 3", Tap8, Speed3Flags))
         End If
      End If

   End Sub

   Public Overrides Sub PerformAnalysis()
      ' Both builders are replaced on every call, so the output holds only the latest analysis.
      _sbSummary = New System.Text.StringBuilder()

      _sbAnalysis = New System.Text.StringBuilder()

      If UserMem Is Nothing Then
         _sbSummary.AppendLine("No Program Selected")
         _sbAnalysis.AppendLine("No Program Selected")
         Return
      End If

      AppendUserMemInfo(_sbSummary)

      AppendUserMemBasics(_sbSummary)

      _sbSummary.AppendFormat("Full Demand: {0} oz-ft", UserMem.GetFullOutputTorque())

      ' With power off, no mode analysis runs, so the graph fields keep their earlier values.
      If Not PowerOn Then
         _sbAnalysis.AppendLine("Power is OFF")
      Else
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
      End If
   End Sub

   ''' <summary>
   ''' The order matters here: the full and off demands must be set before TargetDemandAtDutyCycle
   ''' is called, because it reads them together with _vspdOffDC.
   ''' </summary>
   Private Sub PerformVSpdAnalysis()

      ' Determine Off/On duty cycles
      _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
      _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

      ' Determine if running.
      If (PWMState < _vspdOffDC) Then
         _isRunning = False
      ElseIf PWMState >= _vspdOnDC Then
         _isRunning = True
      End If

      ' Determine Off and full demands
      Dim demand As Short = UserMem.PWMDemand(PWMDemandLevel.FullDemand)

      ' Determine Off and full demands
      _vspdFullDemand = Math.Round(UserMem.SpeedInRPM(demand), DemandPrecision)

      demand = UserMem.PWMDemand(PWMDemandLevel.OutOfDemand)
      _vspdOffDemand = Math.Round(UserMem.SpeedInRPM(demand), DemandPrecision)

      ' Determine t-stat demand when On/Off DC
      _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

      ' Calculate the target demand based on current duty cycle
      If Not _isRunning Then
         _vspdDemand = 0.0
      Else
         _vspdDemand = TargetDemandAtDutyCycle(PWMState)
      End If

      OutputVSpdAnalysis()

   End Sub

   Private Sub PerformTStatAnalysis()

      ' Determine active speed
      _tstatSourceTapNumber = -1
      ' Every active speed overwrites the selection, so the highest-numbered active speed wins.
      ' With BK and Y2 set, the result is Speed 2, not Speed 1.
      For tapIdx As Integer = 1 To _tstatSpeedTaps.Count
         If IsSpeedActive(_tstatSpeedTaps(tapIdx - 1).Flags) Then
            _tstatSourceTapNumber = tapIdx
            _tstatSourceTap = _tstatSpeedTaps(tapIdx - 1).Tap
         End If
      Next

      ' Determine running status
      If _tstatSourceTapNumber >= 0 Then
         _isRunning = True
      Else
         _isRunning = False
      End If

      ' Demand and both slew values are read even when no speed is active, using whichever tap
      ' _tstatSourceTap holds.
      Dim demand As Short = UserMem.Demand(_tstatSourceTap)

      ' Get motor demand
      _tstatDemand = UserMem.SpeedInRPM(demand)

      ' Get slew times
      _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
      _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))

      OutputTStatAnalysis()


   End Sub

   ''' <summary>
   ''' Maps each of the sixteen slew rate enum values to a fixed number that increases with the
   ''' rate. Any other value throws InvalidEnumArgumentException, so unexpected program data stops
   ''' the thermostat analysis.
   ''' </summary>
   Private Function GetSlewTime(ByVal SlewRate As Slew_Rate) As Single
      Select Case SlewRate
         Case Slew_Rate.Rate1 : Return 3.8
         Case Slew_Rate.Rate2 : Return 13
         Case Slew_Rate.Rate3 : Return 25.9
         Case Slew_Rate.Rate4 : Return 35.5
         Case Slew_Rate.Rate5 : Return 45.6
         Case Slew_Rate.Rate6 : Return 53.2
         Case Slew_Rate.Rate7 : Return 59.9
         Case Slew_Rate.Rate8 : Return 68.5
         Case Slew_Rate.Rate9 : Return 79.9
         Case Slew_Rate.Rate10 : Return 87.1
         Case Slew_Rate.Rate11 : Return 95.8
         Case Slew_Rate.Rate12 : Return 106.5
         Case Slew_Rate.Rate13 : Return 119.8
         Case Slew_Rate.Rate14 : Return 136.9
         Case Slew_Rate.Rate15 : Return 159.7
         Case Slew_Rate.Rate16 : Return 191.7
         Case Else
            Throw New System.ComponentModel.InvalidEnumArgumentException
      End Select
   End Function


   Private Sub OutputVSpdAnalysis()
      _sbAnalysis.AppendLine("Variable Speed Mode")

      If _isRunning Then
         _sbAnalysis.AppendLine("Motor Running")
      Else
         _sbAnalysis.AppendLine("Motor Stopped")
      End If
      ' F0 rounds the demand to whole RPM, and F1 shows the duty cycle to one decimal place.
      _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdDemand, PWMState))
      _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOffDemand, _vspdOffDC))
      _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} RPM at {1:F1}% Duty Cycle", _vspdOnDemand, _vspdOnDC))
      _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} RPM", _vspdFullDemand))
   End Sub

   Private Sub OutputTStatAnalysis()
      _sbAnalysis.AppendLine("Discrete Mode")

      ' A stopped motor ends the report after the status line, without listing speeds or demand.
      If _isRunning Then
         _sbAnalysis.AppendLine("Motor Running")
      Else
         _sbAnalysis.AppendLine("Motor Stopped")
         Return
      End If

      If _tstatSourceTapNumber = -1 Then
         _sbAnalysis.AppendLine("Activated Speeds: None")
      Else
         OutputActivatedSpeeds()

         ' AppendFormat adds no line break, so AppendLine follows it to end the line.
         _sbAnalysis.AppendFormat("Selected Speed: Speed{0}", _tstatSourceTapNumber)
         _sbAnalysis.AppendLine()

         _sbAnalysis.AppendLine(String.Format("Target Demand: {0:F2} RPM", _tstatDemand))

      End If
   End Sub

   ''' <summary>
   ''' Reads the live thermostat line inputs, not the opto flags. It relies on Configure having
   ''' assigned Line0 to Line2 to Speed 1 to Speed 3 in that order.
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
      _sbAnalysis.AppendLine()
   End Sub

   Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
      MyBase.ConfigureGraph(graph)

      ' The axis labels and limits use the _vspd fields from the last PerformVSpdAnalysis.
      If SelectedMode = DevBoxMode.VSPD Then

         ConfigurePWMGraph()

         With AnalysisGraph.ChartArea
            With .AxisX
               .Min = 0
               .Max = MaxDutyCycle

               ' Change to a larger font
               .Font = New Drawing.Font(.Font.FontFamily, 8.25, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)

               ' Vertical annotations
               .AnnoVerticalText = True

               ' Fixed annotation method
               .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

               ' Clear the labels
               .ValueLabels.Clear()

               ' Add annotation for the off and on DC
               .ValueLabels.Add(_vspdOffDC, "OFF")
               .ValueLabels.Add(_vspdOnDC, "ON")

               ' Add annotations every 10%
               For perc As Integer = 0 To 100 Step 10

                  ' Dont add label next to an Off/On
                  If Math.Abs(perc - _vspdOffDC) > 5 AndAlso Math.Abs(perc - _vspdOnDC) > 5 Then
                     .ValueLabels.Add(perc, perc.ToString)
                  End If
               Next

            End With

            With .AxisY
               .Min = 0.0
               .Max = _vspdFullDemand
            End With
         End With

         If PowerOn Then
            SetPWMFixedGraphData()
         End If
      ElseIf SelectedMode = DevBoxMode.TSTAT Then
         ConfigureConstantLevelGraph()

         ' Set the plot area
         AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1

         AnalysisGraph.ChartArea.AxisX.AutoMajor = True
         AnalysisGraph.ChartArea.AxisX.AutoMinor = True

         'Plot the active tap from the analysis
         If PowerOn Then
            PlotTStatTapDemand()
         End If

      End If
   End Sub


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

            With .AxisY
               .Min = 0
               ' A full demand of zero or less would give an empty axis range, so 1 is used
               ' instead.
               If _vspdFullDemand > 0 Then
                  .Max = _vspdFullDemand
               Else
                  .Max = 1
               End If
            End With
         End With

         If PowerOn Then
            SetWPFPWMFixedGraphData()
         End If
      ElseIf SelectedMode = DevBoxMode.TSTAT Then
         ConfigureConstantLevelWPFGraph()

         ' Set the plot area
         WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1

         'Plot the active tap from the analysis
         If PowerOn Then
            PlotWPFTStatTapDemand()
         End If

      End If
   End Sub

   ''' <summary>
   ''' Draws the active speed as a rectangular pulse 10 units wide at the demand height: (0,0),
   ''' (0,d), (10,d), (10,0). When the motor is stopped, the series is not cleared and keeps its
   ''' earlier points.
   ''' </summary>
   Private Sub PlotTStatTapDemand()
      If _isRunning Then
         Dim time As Double = 0

         Dim series As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
         series.PointData.Clear()

         series.PointData.Add(New PointF(0, 0))
         series.PointData.Add(New PointF(time, _tstatDemand))
         time = time + 10
         series.PointData.Add(New PointF(time, _tstatDemand))
         series.PointData.Add(New PointF(time, 0))

         AnalysisGraph.ChartArea.AxisX.Max = time
      End If
   End Sub

   Private Sub PlotWPFTStatTapDemand()
      If _isRunning Then
         Dim time As Double = 0

         ' Uses the first chart child, the same slot that ConfigSeries refers to in the PWM plot.
         Dim barGraph As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
         Dim dataList As New List(Of System.Drawing.PointF)
         dataList.Add(New PointF(0, 0))
         dataList.Add(New PointF(time, _tstatDemand))
         time = time + 10
         dataList.Add(New PointF(time, _tstatDemand))
         dataList.Add(New PointF(time, 0))

         barGraph.ItemsSource = dataList
         WPFGraph.ChartView.AxisX.Max = time

      End If
   End Sub

   ''' <summary>
   ''' Series 0 draws the configured curve: zero up to the off duty cycle, a step up to the off
   ''' demand, a straight line to full demand at 100%, then a drop back to zero. Series 1 is a
   ''' vertical marker at the current duty cycle, running from 0 to the current target demand.
   ''' </summary>
   Public Sub SetPWMFixedGraphData()

      Dim series As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
      series.PointData.Clear()

      series.PointData.Add(New PointF(0, 0))
      series.PointData.Add(New PointF(_vspdOffDC, 0))
      series.PointData.Add(New PointF(_vspdOffDC, _vspdOffDemand))
      series.PointData.Add(New PointF(MaxDutyCycle, _vspdFullDemand))
      series.PointData.Add(New PointF(MaxDutyCycle, 0))

      series = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(1)
      ' Only populate First point
      series.PointData.Length = 2
      series.X(0) = PWMState
      series.Y(0) = 0.0
      series.X(1) = PWMState
      series.Y(1) = _vspdDemand
   End Sub

   ''' <summary>
   ''' The WPF version of SetPWMFixedGraphData. It builds the same curve and marker as new point
   ''' lists and assigns them as ItemsSource to the children at ConfigSeries and PWMStateSeries.
   ''' </summary>
   Public Sub SetWPFPWMFixedGraphData()

      Dim barGraph As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(ConfigSeries)
      Dim dataList As New List(Of System.Drawing.PointF)

      dataList.Add(New PointF(0, 0))
      dataList.Add(New PointF(_vspdOffDC, 0))
      dataList.Add(New PointF(_vspdOffDC, _vspdOffDemand))
      dataList.Add(New PointF(MaxDutyCycle, _vspdFullDemand))
      dataList.Add(New PointF(MaxDutyCycle, 0))

      barGraph.ItemsSource = dataList

      barGraph = WPFGraph.ChartData.Children(PWMStateSeries)
      dataList = New List(Of System.Drawing.PointF)
      ' Only populate First point
      dataList.Add(New PointF(PWMState, 0))
      dataList.Add(New PointF(PWMState, _vspdDemand))

      barGraph.ItemsSource = dataList

   End Sub


   ''' <summary>
   ''' Uses the straight line through (off duty cycle, off demand) and (100%, full demand). With the
   ''' off point at 20% and 300 RPM and full demand at 1100 RPM, the slope is 800/80 = 10 and the
   ''' offset is 300 - 200 = 100, so a 60% duty cycle gives 700 RPM. Duty cycles below the off point
   ''' are extrapolated along the same line.
   ''' </summary>
   Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double

      ' Calculate the slope
      Dim slope As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)

      ' Calculate the offset
      Dim offset As Double = _vspdOffDemand - (slope * _vspdOffDC)

      ' Calculate the demand
      Return Math.Round(slope * dutyCycle + offset, 0)

   End Function


   ''' <summary>
   ''' Every bit in speedFlags must be set, not just one. For example, G alone does not make Speed 3
   ''' active, because it also needs Y1.
   ''' </summary>
   Private Function IsSpeedActive(ByVal speedFlags As OptoGroup1Flags) As Boolean
      If (_optoFlags And speedFlags) = speedFlags Then
         Return True
      End If

      Return False
   End Function

   ''' <summary>
   ''' Returns the stored state of one input line. A combined flag value, or a flag not listed here,
   ''' returns False.
   ''' </summary>
   Private Function IsLineActive(ByVal optoLine As OptoGroup1Flags) As Boolean
      Select Case optoLine
         Case OptoGroup1Flags.BK
            Return _bkLine
         Case OptoGroup1Flags.EM
            Return _emLine
         Case OptoGroup1Flags.G
            Return _gLine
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
      End Select

      Return False
   End Function

   ''' <summary>
   ''' Links a displayed speed name to the program tap that supplies its demand and slew values, and
   ''' to the opto line combination that selects it.
   ''' </summary>
   Private Class TapDef
      Public Name As String = ""
      Public Flags As OptoGroup1Flags = OptoGroup1Flags.None
      Public Tap As UserMemory.Tap = Tap1

      Public Sub New(ByVal tapName As String, ByVal tapId As UserMemory.Tap, ByVal flag As OptoGroup1Flags)
         Me.Name = tapName
         Me.Tap = tapId
         Me.Flags = flag
      End Sub
   End Class

End Class
