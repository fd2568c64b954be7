' Analyzes a motor program for a test box and produces text and chart output for it. Configure
' reads the user memory to set voltage flags, builds the ordered speed-tap list, registers one
' thermostat line per tap and records the largest tap demand. PerformAnalysis rebuilds the summary
' and analysis text and, depending on the selected mode, computes either variable-speed values
' from the PWM duty cycle or thermostat values from the active opto flags. The ConfigureGraph
' overloads (WinForms and WPF charts) plot from the fields those analyses fill, so the analysis
' has to run first or the plots use zeros or leftover values.
Imports System
Imports System.Drawing
Imports WPF_Graphing
Imports ECM_Objects
Imports C1.Win.C1Chart

#Region " Analyzer42FR "
Public Class Analyzer42fr
   Inherits Analyzer

#Region "Enums and Constants"
   ''' <summary>
   ''' Duty cycle is handled in percent, so this is both the x-axis limit and the right end of the
   ''' interpolated demand line.
   ''' </summary>
   Private Const MaxDutyCycle As Double = 100.0
   Private Const DemandPrecision As Int32 = 0
   ''' <summary>
   ''' Indexes into the chart series lists: series 0 holds the demand curve or area, and series 1
   ''' holds the vertical marker at the current duty cycle.
   ''' </summary>
   Private Const ConfigSeries As Integer = 0
   Private Const PWMStateSeries As Integer = 1

   ''' <summary>
   ''' A speed counts as active only when every flag in its combination is set (see IsSpeedActive),
   ''' so Speed 2 needs both BK and Y2. Because Speed 1 (BK) is contained in Speeds 2, 4 and 5,
   ''' several speeds can match at once.
   ''' </summary>
   Private Const Speed1Flags As OptoGroup1Flags = OptoGroup1Flags.BK
   Private Const Speed2Flags As OptoGroup1Flags = OptoGroup1Flags.BK Or OptoGroup1Flags.Y2
   Private Const Speed3Flags As OptoGroup1Flags = OptoGroup1Flags.Y1 Or OptoGroup1Flags.G
   Private Const Speed4Flags As OptoGroup1Flags = OptoGroup1Flags.BK Or OptoGroup1Flags.Y1 Or OptoGroup1Flags.G
   Private Const Speed5Flags As OptoGroup1Flags = OptoGroup1Flags.BK Or OptoGroup1Flags.Y1 Or OptoGroup1Flags.Y2 Or OptoGroup1Flags.G
#End Region

#Region "Ctors"
   Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemory, Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
      MyBase.New(pgm, appInfo, pgmInfo)

   End Sub
#End Region

#Region "Methods"

#Region "Override Methods"

#Region "Configuration"
   ''' <summary>
   ''' Rebuilds the thermostat line table from scratch on each call, because TStatLinesUsed and
   ''' TStatLines are reset before any tap is added.
   ''' </summary>
   Public Overrides Sub Configure()
      ' Set up discrete lines
      _isHighVoltage = False
      _isLineVoltageInputs = False

      ' Any expected-voltage string beginning with "460" selects the high-voltage tap layout in
      ' SetupSpeedTaps.
      If (UserMem IsNot Nothing AndAlso UserMem.ProgramExpectedVoltage(True).StartsWith("460")) Then
         _isHighVoltage = True
      End If

      ' A Low_Voltage input level sets _isLineVoltageInputs, which changes both the tap layout and
      ' whether an off speed exists in PerformTStatAnalysis.
      If (UserMem IsNot Nothing AndAlso UserMem.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level.Low_Voltage) Then
         _isLineVoltageInputs = True
      End If

      ' idx doubles after each tap, so the Nth tap in _tstatSpeedTaps is tied to the Nth line
      ' flag. For example, the third tap gets Line0 shifted left twice.
      Dim idx As TStatLineFlags = TStatLineFlags.Line0

      TStatLinesUsed = TStatLineFlags.None
      TStatLines.Clear()
      If (IsTStatConfigured) Then
         Dim maxDemand As Int16 = 0
         Dim numTaps As Int16 = 0

         If (UserMem Is Nothing) Then
            numTaps = 5
         Else
            numTaps = UserMem.Taps
         End If

         SetupSpeedTaps(numTaps)
         Dim spd As TapDef = Nothing
         For i As Integer = 0 To _tstatSpeedTaps.Count - 1
            spd = _tstatSpeedTaps.Item(i)
            TStatLinesUsed = TStatLinesUsed Or idx
            TStatLines(idx) = New TStatLineInfo(spd.Name, spd.Flags, False)
            ' Keeps the largest raw demand over the configured taps and converts it once after the
            ' loop. The thermostat graph later uses the converted value for its y-axis limit.
            maxDemand = Math.Max(maxDemand, UserMem.Demand(spd.Tap))
            idx <<= 1
         Next
         _tstatDemandMax = CType(UserMem, UserMemory42fr).ProperDemand(maxDemand)
      Else
         ' Without a thermostat configuration the lines are still registered for the default of
         ' five taps, but _tstatDemandMax is not updated and keeps whatever value it already had.
         Dim numTaps As Integer = 5
         SetupSpeedTaps(numTaps)
         Dim spd As TapDef = Nothing
         For i As Integer = 0 To _tstatSpeedTaps.Count - 1
            spd = _tstatSpeedTaps.Item(i)
            TStatLinesUsed = TStatLinesUsed Or idx
            TStatLines(idx) = New TStatLineInfo(spd.Name, spd.Flags, False)
            idx <<= 1
         Next
      End If
   End Sub

   ''' <summary>
   ''' Chooses the memory taps from the two voltage flags, and numTaps caps how many are added. High
   ''' voltage with line inputs gives one tap (Tap0) whatever numTaps is. High voltage alone gives
   ''' at most Tap1, Tap6 and Tap7. Line inputs alone give Tap6 to Tap8. Neither gives Tap1 to Tap5.
   ''' For example, numTaps = 4 on high voltage without line inputs still yields three taps. List
   ''' order matters, because PerformTStatAnalysis picks the last matching entry.
   ''' </summary>
   Private Sub SetupSpeedTaps(ByVal numTaps As Int16)
      _tstatSpeedTaps.Clear()

      If (_isHighVoltage) Then
         If (_isLineVoltageInputs) Then
            'Single input voltage 460VAC only has one speed and it has the LO setting too.
            _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Tap0, Speed1Flags))
         Else
            If (numTaps >= 1) Then _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Tap1, Speed1Flags))
            If (numTaps >= 2) Then _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.Tap6, Speed2Flags))
            If (numTaps >= 3) Then _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.Tap7, Speed3Flags))
         End If
      Else
         'LVAC Single input voltage - See LVAC Discrete DemandTable Mode
         If (_isLineVoltageInputs) Then
            If (numTaps >= 1) Then _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Tap6, Speed1Flags))
            If (numTaps >= 2) Then _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.Tap7, Speed2Flags))
            If (numTaps >= 3) Then _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.Tap8, Speed3Flags))
         Else
            If (numTaps >= 1) Then _tstatSpeedTaps.Add(New TapDef("Speed 1", UserMemory.Tap.Tap1, Speed1Flags))
            If (numTaps >= 2) Then _tstatSpeedTaps.Add(New TapDef("Speed 2", UserMemory.Tap.Tap2, Speed2Flags))
            If (numTaps >= 3) Then _tstatSpeedTaps.Add(New TapDef("Speed 3", UserMemory.Tap.Tap3, Speed3Flags))
            If (numTaps >= 4) Then _tstatSpeedTaps.Add(New TapDef("Speed 4", UserMemory.Tap.Tap4, Speed4Flags))
            If (numTaps >= 5) Then _tstatSpeedTaps.Add(New TapDef("Speed 5", UserMemory.Tap.Tap5, Speed5Flags))
         End If
      End If
   End Sub
#End Region

#Region "Command Handling"

   ''' <summary>
   ''' Both builders are replaced on every call. The summary is written whenever a program is
   ''' loaded, while mode analysis is only added when power is on.
   ''' </summary>
   Public Overrides Sub PerformAnalysis()
      _sbSummary = New System.Text.StringBuilder()
      _sbAnalysis = New System.Text.StringBuilder()

      If (UserMem Is Nothing) Then
         _sbSummary.AppendLine("No Program Selected")
         _sbAnalysis.AppendLine("No Program Selected")
         Exit Sub
      End If

      AppendUserMemInfo(_sbSummary)
      AppendUserMemBasics(_sbSummary)
      ' AppendFormat adds no line break, so this full-demand text ends the summary.
      _sbSummary.AppendFormat("Full Demand: {0} {1}", CType(UserMem, UserMemory42fr).DemandMax, UnitConverter.UnitString(GetDemandUnits))

      If (Not Me.PowerOn) Then
         _sbAnalysis.AppendLine("Power is OFF")
         Exit Sub
      End If

      ' Only variable-speed and thermostat modes produce an analysis. Every other mode, including
      ' None, gets the same unsupported message.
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
      End Select
   End Sub

   Private Sub PerformVSpdAnalysis()
      _vspdOffDC = ValueAsPct(UserMem.PWMTurnOffPoint)
      _vspdOnDC = ValueAsPct(UserMem.PWMTurnOnPoint)

      ' This is hysteresis: below the off point the motor stops, at or above the on point it runs,
      ' and in between _isRunning keeps its previous value. For example, with off at 10% and on at
      ' 15%, a duty cycle of 12% leaves the state unchanged.
      If (Me.PWMState < _vspdOffDC) Then
         _isRunning = False
      ElseIf (Me.PWMState >= _vspdOnDC) Then
         _isRunning = True
      End If

      'Full Demand
      Dim fullOnDemand As Int16 = UserMem.PWMDemand(UserMemory.PWMDemandLevel.Full_On)
      ' The raw memory value goes through ProperDemand, is converted from the program's demand
      ' units to the current units, and is then rounded to two decimals.
      _vspdFullDemand = CType(UserMem, UserMemory42fr).ProperDemand(fullOnDemand)
      _vspdFullDemand = Math.Round((CType(UserMem, UserMemory42fr).ConvertDemand(CType(_vspdFullDemand, Single), UserMem.DemandUnits, UserMemory.UnitsType.CurrentUnits)), 2)

      'OffDemand
      Dim offDemand As Int16 = UserMem.PWMDemand(UserMemory.PWMDemandLevel.Variable_Speed_Off)
      _vspdOffDemand = CType(UserMem, UserMemory42fr).ProperDemand(offDemand)
      _vspdOffDemand = Math.Round((CType(UserMem, UserMemory42fr).ConvertDemand(CType(_vspdOffDemand, Single), UserMem.DemandUnits, UserMemory.UnitsType.CurrentUnits)), 2)

      ' The on-point demand is read off the interpolated line rather than stored in memory, so it
      ' depends on the full and off demands computed just above.
      _vspdOnDemand = TargetDemandAtDutyCycle(_vspdOnDC)

      ' A stopped motor reports zero demand even when the duty cycle lies between the off and on
      ' points.
      If (Not _isRunning) Then
         _vspdDemand = 0
      Else
         _vspdDemand = TargetDemandAtDutyCycle(PWMState)
      End If

      OutputVSpdAnalysis()
   End Sub

   ''' <summary>
   ''' Picks the selected speed by testing every tap and keeping the last one whose flags are all
   ''' set, because the loop does not stop at the first match. The speed number is 1-based.
   ''' </summary>
   Private Sub PerformTStatAnalysis()
      'Calculate current program demand based on TAP configuration
      '************************************************************************
      _tstatSourceTapNumber = -1
      Dim spd As TapDef = Nothing
      For i As Integer = 1 To _tstatSpeedTaps.Count
         spd = _tstatSpeedTaps.Item(i - 1)
         If (IsSpeedActive(spd.Flags)) Then
            _tstatSourceTapNumber = i
            _tstatSourceTap = spd.Tap
         End If
      Next

      ' Only the LVAC line-input layout has an off speed. It is reported as number 0 and uses Tap0
      ' when no speed matches.
      If ((_tstatSourceTapNumber = -1) AndAlso Not (_isHighVoltage) AndAlso (_isLineVoltageInputs)) Then
         'LOW Voltage (LVAC)
         ' For LVAC Input voltage an "off" speed is defined.
         _tstatSourceTapNumber = 0
         _tstatSourceTap = UserMemory.Tap.Tap0
      End If

      ' The motor counts as running whenever a speed, including the off speed, was resolved.
      If (_tstatSourceTapNumber >= 0) Then
         _isRunning = True
      Else
         _isRunning = False
      End If

      ' _tstatSourceTap is not reset at the start, so when nothing matches, demand and slew are
      ' read from the tap chosen on the previous run (Tap0 initially). In that case the text
      ' output stops at "Motor Stopped" and no plot is drawn.
      Dim tstatTapDemand As Int16 = UserMem.Demand(_tstatSourceTap)
      _tstatDemand = CType(UserMem, UserMemory42fr).ProperDemand(tstatTapDemand)
      _tstatSlewOff = GetSlewTime(UserMem.SlewOff(_tstatSourceTap))
      _tstatSlewOn = GetSlewTime(UserMem.SlewOn(_tstatSourceTap))
      OutputTStatAnalysis()
   End Sub

   ''' <summary>
   ''' Maps the 16 slew-rate levels to ramp times in seconds, rising from 3.8 to 191.7. Any other
   ''' enum value throws InvalidEnumArgumentException.
   ''' </summary>
   Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
      'Asymptotic slew rate table referenced and taken from User Memory Database
      Dim slewTime As Single

      Select Case SlewRate
         Case UserMemory.Slew_Rate.Slew_Rate_0
            slewTime = 3.8
         Case UserMemory.Slew_Rate.Slew_Rate_1
            slewTime = 13.0
         Case UserMemory.Slew_Rate.Slew_Rate_2
            slewTime = 25.9
         Case UserMemory.Slew_Rate.Slew_Rate_3
            slewTime = 35.5
         Case UserMemory.Slew_Rate.Slew_Rate_4
            slewTime = 45.6
         Case UserMemory.Slew_Rate.Slew_Rate_5
            slewTime = 53.2
         Case UserMemory.Slew_Rate.Slew_Rate_6
            slewTime = 59.9
         Case UserMemory.Slew_Rate.Slew_Rate_7
            slewTime = 68.5
         Case UserMemory.Slew_Rate.Slew_Rate_8
            slewTime = 79.9
         Case UserMemory.Slew_Rate.Slew_Rate_9
            slewTime = 87.1
         Case UserMemory.Slew_Rate.Slew_Rate_10
            slewTime = 95.8
         Case UserMemory.Slew_Rate.Slew_Rate_11
            slewTime = 106.5
         Case UserMemory.Slew_Rate.Slew_Rate_12
            slewTime = 119.8
         Case UserMemory.Slew_Rate.Slew_Rate_13
            slewTime = 136.9
         Case UserMemory.Slew_Rate.Slew_Rate_14
            slewTime = 159.7
         Case UserMemory.Slew_Rate.Slew_Rate_15
            slewTime = 191.7
         Case Else
            Throw New ComponentModel.InvalidEnumArgumentException()
      End Select

      Return slewTime
   End Function

   Private Sub OutputVSpdAnalysis()
      _sbAnalysis.AppendLine("Variable Speed Mode")
      If (_isRunning) Then
         _sbAnalysis.AppendLine("Motor Running")
      Else
         _sbAnalysis.AppendLine("Motor Stopped")
      End If

      ' The F0 format shows demands as whole numbers even though the off and full demands are
      ' stored with two decimals.
      _sbAnalysis.AppendLine((String.Format("Target Demand: {0:F0} {2} at {1:F1}% Duty Cycle", _vspdDemand, Me.PWMState, UnitConverter.UnitString(GetDemandUnits))))
      _sbAnalysis.AppendLine((String.Format("Off Point: {0:F0} {2} at {1:F1}% Duty Cycle", _vspdOffDemand, _vspdOffDC, UnitConverter.UnitString(GetDemandUnits))))
      _sbAnalysis.AppendLine((String.Format("On Point: {0:F0} {2} at {1:F1}% Duty Cycle", _vspdOnDemand, _vspdOnDC, UnitConverter.UnitString(GetDemandUnits))))
      _sbAnalysis.AppendLine((String.Format("Full On Demand: {0:F0} {1}", _vspdFullDemand, UnitConverter.UnitString(GetDemandUnits))))
   End Sub

   ''' <summary>
   ''' When the motor is stopped, only the mode and state lines are written; the TIB lines, speeds,
   ''' demand and slew times are skipped.
   ''' </summary>
   Private Sub OutputTStatAnalysis()
      _sbAnalysis.AppendLine("Discrete Mode")
      If (_isRunning) Then
         _sbAnalysis.AppendLine("Motor Running")
      Else
         _sbAnalysis.AppendLine("Motor Stopped")
         Exit Sub
      End If

      OutputTIBLines()

      If (_tstatSourceTapNumber = -1) Then
         _sbAnalysis.AppendLine("Activated Speeds: None")
         Exit Sub
      Else
         ' The LVAC off speed gets its own wording instead of the speed list and a "SpeedN" label.
         If (Not _isHighVoltage) AndAlso (_isLineVoltageInputs) AndAlso (_tstatSourceTapNumber = 0) Then
            'LOW Voltage (LVAC)
            _sbAnalysis.AppendLine("Activated Speeds: None - Off Speed Active")
            _sbAnalysis.AppendLine("Selected Speed: Off Speed")
         Else
            OutputActivatedSpeeds()
            ' AppendFormat does not end the line, so the following AppendLine() call is needed to
            ' terminate it.
            _sbAnalysis.AppendFormat("Selected Speed: Speed{0}", _tstatSourceTapNumber)
            _sbAnalysis.AppendLine()
         End If

      End If
      _sbAnalysis.AppendLine((String.Format("Target Demand: {0:F2} {1}", _tstatDemand, UnitConverter.UnitString(GetDemandUnits))))
      _sbAnalysis.AppendLine((String.Format("Slew On: {0:F2} Seconds", _tstatSlewOn)))
      _sbAnalysis.AppendLine((String.Format("Slew Off: {0:F2} Seconds", _tstatSlewOff)))
   End Sub

   ''' <summary>
   ''' Lists every thermostat line bit that is set, labelled Speed1 to Speed5 by bit position. It
   ''' reads TStatLineInputs rather than the opto flags, so several speeds can be listed while only
   ''' one is selected.
   ''' </summary>
   Private Sub OutputActivatedSpeeds()
      _sbAnalysis.Append("Activated Speeds:")
      If (Me.TStatLineInputs And TStatLineFlags.Line0) = TStatLineFlags.Line0 Then
         _sbAnalysis.Append(" Speed1")
      End If
      If (Me.TStatLineInputs And TStatLineFlags.Line1) = TStatLineFlags.Line1 Then
         _sbAnalysis.Append(" Speed2")
      End If
      If (Me.TStatLineInputs And TStatLineFlags.Line2) = TStatLineFlags.Line2 Then
         _sbAnalysis.Append(" Speed3")
      End If
      If (Me.TStatLineInputs And TStatLineFlags.Line3) = TStatLineFlags.Line3 Then
         _sbAnalysis.Append(" Speed4")
      End If
      If (Me.TStatLineInputs And TStatLineFlags.Line4) = TStatLineFlags.Line4 Then
         _sbAnalysis.Append(" Speed5")
      End If
      _sbAnalysis.AppendLine()
   End Sub

   ''' <summary>
   ''' Builds a single line of text from the base-class line booleans, in a fixed order.
   ''' </summary>
   Private Sub OutputTIBLines()
      _sbAnalysis.Append("Activated TIB Lines:")
      If _gLine Then
         _sbAnalysis.Append(" G")
      End If
      If _bkLine Then
         _sbAnalysis.Append(" BK/PWM")
      End If
      If _wLine Then
         _sbAnalysis.Append(" W/W1")
      End If
      If _rLine Then
         _sbAnalysis.Append(" R")
      End If
      If _emLine Then
         _sbAnalysis.Append(" EM/W2")
      End If
      If _oLine Then
         _sbAnalysis.Append(" O")
      End If
      If _y1Line Then
         _sbAnalysis.Append(" Y1")
      End If
      If _y2Line Then
         _sbAnalysis.Append(" Y/Y2")
      End If
      _sbAnalysis.AppendLine()
   End Sub

   ''' <summary>
   ''' Every demand label depends on this mapping, so a regulation mode not listed here throws
   ''' InvalidEnumArgumentException wherever units are displayed.
   ''' </summary>
   Private Function GetDemandUnits() As UnitConverter.UnitOfMeasure
      Dim rtn As UnitConverter.UnitOfMeasure
      Select Case UserMem.RegMode
         Case UserMemory.RegulationMode.Flow
            rtn = UnitConverter.UnitOfMeasure.CFM
         Case UserMemory.RegulationMode.Pressure
            rtn = UnitConverter.UnitOfMeasure.InchesWC
         Case UserMemory.RegulationMode.Direct
            rtn = UnitConverter.UnitOfMeasure.PercentPct
         Case Else
            Throw New ComponentModel.InvalidEnumArgumentException
      End Select

      Return rtn
   End Function

#End Region

#Region "Overriden Graphing Methods"
   ''' <summary>
   ''' In variable-speed mode the y-axis is fixed to the program's DemandMax. In thermostat mode it
   ''' is _tstatDemandMax plus 10% headroom, for example 1000 becomes 1100.
   ''' </summary>
   Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
      MyBase.ConfigureGraph(graph)
      If (Me.SelectedMode = DevBoxMode.VSPD) Then
         ConfigurePWMGraph()
         With Me.AnalysisGraph.ChartArea
            .AxisY.Text = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
            .AxisY.AutoMax = False
            .AxisY.Max = CType(UserMem, ECM_Objects.UserMemory42fr).DemandMax
            .AxisY.AutoMajor = True
            .AxisY.AutoMinor = True
            .AxisX.Text = "Duty Cycle (%)"
            .AxisX.Min = 0
            .AxisX.Max = MaxDutyCycle
            .AxisX.AutoMajor = True
            .AxisX.AutoMinor = True
         End With
         SetPWMFixedGraphData()
      ElseIf (Me.SelectedMode = DevBoxMode.TSTAT) Then
         ConfigureConstantLevelGraph()
         Me.AnalysisGraph.ChartArea.AxisY.Max = _tstatDemandMax * 1.1
         Me.AnalysisGraph.ChartArea.AxisX.AutoMajor = True
         Me.AnalysisGraph.ChartArea.AxisX.AutoMinor = True
         PlotTStatTapDemand()
      End If
   End Sub

   ''' <summary>
   ''' Sets up a filled area chart with layout suspended while properties change. Each call adds a
   ''' new series, and the series at index ConfigSeries is the one coloured and later filled by
   ''' PlotTStatTapDemand.
   ''' </summary>
   Public Overrides Sub ConfigureConstantLevelGraph()
      With Me.AnalysisGraph
         .SuspendLayout()
         .ToolTip.Enabled = True
         .ChartType = Chart2DTypeEnum.Area
         .XAxisTitle = "Time (Secs)"
         .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
         .YAxisTickMajorStyle = TickMarksEnum.Outside
         .YAxisTickMinorStyle = TickMarksEnum.Outside
         .YAxisTitle = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))

         With .ChartArea
            .AxisY.Visible = True
            .AxisY.AutoMax = True
            .AxisY.Min = 0
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.UnitMajor = 500.0
            .AxisY.UnitMinor = 100.0
            .AxisY2.Visible = False

            .AxisX.Visible = True
            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.UnitMajor = 2.0
            .AxisX.UnitMinor = 1.0
            .AxisX.Origin = 0.0
         End With

         .ChartGroups.Group0.ChartData.SeriesList.AddNewSeries()
         .ChartGroups.Group0.ChartData.SeriesList(ConfigSeries).FillStyle.Color1 = Color.DodgerBlue
         .ResumeLayout(True)

      End With
   End Sub

#Region "Updating Graphs"
   ''' <summary>
   ''' The WPF y-axis follows the computed full demand and falls back to 1 when that is not
   ''' positive, for example before any analysis has run. The fixed PWM data is only plotted when
   ''' power is on.
   ''' </summary>
   Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
      MyBase.ConfigureGraph(graph)
      If (Me.SelectedMode = DevBoxMode.VSPD) Then
         ConfigureWPFPWMGraph()
         With Me.WPFGraph.ChartView
            With .AxisX
               .Min = 0
               .Max = MaxDutyCycle
               .AnnoAngle = 90.0
            End With
            With .AxisY
               .Min = 0
               If (_vspdFullDemand > 0) Then
                  .Max = _vspdFullDemand
               Else
                  .Max = 1
               End If
            End With
         End With

         If (PowerOn) Then
            SetPWMFixedWPFGraphData()
         End If
      ElseIf (Me.SelectedMode = DevBoxMode.TSTAT) Then
         ConfigureConstantLevelWPFGraph()
         Me.WPFGraph.ChartView.AxisY.Max = _tstatDemandMax * 1.1
         PlotWPFTStatTapDemand()
      End If
   End Sub

   ''' <summary>
   ''' Draws the thermostat demand as a trapezoid: a ramp up over the slew-on time, a hold of at
   ''' least 10 seconds (or the average of the two slews if that is longer), then a ramp down over
   ''' the slew-off time. For example, with slew on 3.8, slew off 13.0 and demand D, the points are
   ''' (0,0), (3.8,D), (13.8,D) and (26.8,0), and the x-axis ends at 26.8.
   ''' </summary>
   Private Sub PlotTStatTapDemand()
      If (_isRunning) Then
         Dim startX As Double = 0
         With Me.AnalysisGraph.ChartGroups.Group0.ChartData
            With .SeriesList(0)
               .PointData.Clear()
               .PointData.Add(New PointF(0, 0))
               If (_tstatSlewOn > 0) Then
                  startX += _tstatSlewOn
               End If
               .PointData.Add(New PointF(startX, _tstatDemand))
               startX += Math.Max(10, ((_tstatSlewOff + _tstatSlewOn) / 2))
               .PointData.Add(New PointF(startX, _tstatDemand))
               If (_tstatSlewOff > 0) Then
                  startX += _tstatSlewOff
               End If
               .PointData.Add(New PointF(startX, 0))
            End With
         End With
         Me.AnalysisGraph.ChartArea.AxisX.Max = startX
      End If
   End Sub

   ''' <summary>
   ''' Builds the same trapezoid as PlotTStatTapDemand but assigns a new list to the WPF series
   ''' instead of editing its points in place.
   ''' </summary>
   Private Sub PlotWPFTStatTapDemand()
      If (_isRunning) Then
         Dim startX As Double = 0
         Dim ps As C1.WPF.C1Chart.DataSeries = Me.WPFGraph.ChartData.Children(0)
         Dim pd As List(Of PointF) = New List(Of PointF)
         pd.Add(New PointF(0, 0))
         If (_tstatSlewOn > 0) Then
            startX += _tstatSlewOn
         End If
         pd.Add(New PointF(startX, _tstatDemand))
         startX += Math.Max(10, ((_tstatSlewOff + _tstatSlewOn) / 2))
         pd.Add(New PointF(startX, _tstatDemand))
         If (_tstatSlewOff > 0) Then
            startX += _tstatSlewOff
         End If
         pd.Add(New PointF(startX, 0))

         ps.ItemsSource = pd
         Me.WPFGraph.ChartView.AxisX.Max = startX
      End If
   End Sub

   ''' <summary>
   ''' The demand curve is flat at zero up to the off duty cycle, steps up to the off demand, rises
   ''' in a straight line to the full demand at 100%, and drops back to zero. For example, with off
   ''' at 10% and 200, and full at 1000, the points are (0,0), (10,0), (10,200), (100,1000) and
   ''' (100,0).
   ''' </summary>
   Public Sub SetPWMFixedGraphData()
      With Me.AnalysisGraph.ChartGroups.Group0.ChartData
         With .SeriesList(ConfigSeries)
            'Data Point at 0 @  0 Demand
            'Data Point at Off DC @ 0 Demand
            'Data Point at Off DC @ Off Demand
            'Data Point at Full DC @ Full On Demand
            'Data Point at Full DC @ 0 Demand
            .PointData.Clear()
            .PointData.Add(New PointF(0, 0))
            .PointData.Add(New PointF(_vspdOffDC, 0))
            .PointData.Add(New PointF(_vspdOffDC, _vspdOffDemand))
            .PointData.Add(New PointF(100, _vspdFullDemand))
            .PointData.Add(New PointF(100, 0))
         End With
         With .SeriesList(PWMStateSeries)
            ' The marker is a vertical segment from zero up to the current target demand. It has
            ' zero height while the motor is stopped, because _vspdDemand is 0 then.
            .PointData.Length = 2 'Data points at current duty cyle and demand.
            .X(0) = Me.PWMState
            .Y(0) = 0.0
            .X(1) = Me.PWMState
            .Y(1) = _vspdDemand
         End With
      End With
   End Sub

   ''' <summary>
   ''' WPF counterpart of SetPWMFixedGraphData. Each series gets a newly built list as its
   ''' ItemsSource, so earlier points are replaced rather than appended to.
   ''' </summary>
   Public Sub SetPWMFixedWPFGraphData()
      Dim ps As C1.WPF.C1Chart.DataSeries = Me.WPFGraph.ChartData.Children(ConfigSeries)
      Dim pd As List(Of PointF) = New List(Of PointF)
      'Data Point at 0 @  0 Demand
      'Data Point at Off DC @ 0 Demand
      'Data Point at Off DC @ Off Demand
      'Data Point at Full DC @ Full On Demand
      'Data Point at Full DC @ 0 Demand
      pd.Add(New PointF(0, 0))
      pd.Add(New PointF(_vspdOffDC, 0))
      pd.Add(New PointF(_vspdOffDC, _vspdOffDemand))
      pd.Add(New PointF(100, _vspdFullDemand))
      pd.Add(New PointF(100, 0))
      ps.ItemsSource = pd

      Dim cs As C1.WPF.C1Chart.DataSeries = Me.WPFGraph.ChartData.Children(PWMStateSeries)
      Dim cp As List(Of PointF) = New List(Of PointF)
      cp.Add(New PointF(Me.PWMState, 0.0))
      cp.Add(New PointF(Me.PWMState, _vspdDemand))
      cs.ItemsSource = cp
   End Sub

   ''' <summary>
   ''' Interpolates linearly through the points (off duty cycle, off demand) and (100, full demand),
   ''' then rounds to a whole number. For example, with off at 10% and 200 and full at 1000: m =
   ''' 800/90 ≈ 8.889 and b ≈ 111.11, so a duty cycle of 55 gives 600.
   ''' </summary>
   Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
      Dim m As Double = (_vspdFullDemand - _vspdOffDemand) / (MaxDutyCycle - _vspdOffDC)
      Dim b As Double = _vspdOffDemand - (m * _vspdOffDC)

      Return Math.Round(((m * dutyCycle) + b), 0)

   End Function
#End Region

#End Region

#Region "Support methods and Functions"
   ''' <summary>
   ''' The test passes when all bits of the mask are set, and extra set bits are ignored. For
   ''' example, opto flags BK|Y2|G satisfy both Speed1Flags and Speed2Flags.
   ''' </summary>
   Private Function IsSpeedActive(ByVal speedFlags As OptoGroup1Flags) As Boolean
      Dim rtn As Boolean
      If ((Me._optoFlags And speedFlags) = speedFlags) Then
         rtn = True
      Else
         rtn = False
      End If
      Return rtn
   End Function
#End Region

#End Region

#End Region

#Region " Class TapDef "
   ''' <summary>
   ''' Pairs a display name with the memory tap that holds its demand and slew settings and with the
   ''' opto flag combination that selects it.
   ''' </summary>
   Private Class TapDef
      Public Name As String = ""
      Public Flags As OptoGroup1Flags = OptoGroup1Flags.None
      Public Tap As UserMemory.Tap = UserMemory.Tap.Tap0
      Public Sub New(ByVal name As String, ByVal tap As UserMemory.Tap, ByVal flag As OptoGroup1Flags)
         Me.Name = name
         Me.Tap = tap
         Me.Flags = flag
      End Sub
   End Class
#End Region

#Region "Fields"
   ''' <summary>
   ''' This field persists between analyses, which the variable-speed hysteresis depends on.
   ''' </summary>
   Private _isRunning As Boolean = False
   Private _isHighVoltage As Boolean = False
   Private _isLineVoltageInputs As Boolean = False

   'VSpd
   Private _vspdDemand As Double = 0.0
   Private _vspdOffDemand As Double = 0.0
   Private _vspdOnDemand As Double = 0.0
   Private _vspdFullDemand As Double = 0.0
   Private _vspdOffDC As Double = 0.0
   Private _vspdOnDC As Double = 0.0

   'TStat
   Private _tstatDemand As Double = 0.0
   ''' <summary>
   ''' -1 means no speed, 0 the LVAC off speed, and 1 to N a position in _tstatSpeedTaps.
   ''' </summary>
   Private _tstatSourceTapNumber As Integer = -1
   Private _tstatSourceTap As UserMemory.Tap = UserMemory.Tap.Tap0
   ''' <summary>
   ''' This field is only updated by Configure when a thermostat configuration is present.
   ''' </summary>
   Private _tstatDemandMax As Double = 0.0
   Private _tstatSlewOn As Double = 0.0
   Private _tstatSlewOff As Double = 0.0
   ''' <summary>
   ''' The list is refilled by SetupSpeedTaps, and its order decides both the line-flag assignment
   ''' and which matching speed is selected.
   ''' </summary>
   Private _tstatSpeedTaps As List(Of TapDef) = New List(Of TapDef)

#End Region
End Class
#End Region
