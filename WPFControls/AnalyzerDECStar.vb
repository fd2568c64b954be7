' Turns a DECStar program's stored settings and the current line, tap and PWM inputs into a text
' summary, a text analysis and chart data for an analyzer view. PerformAnalysis or
' PerformManualAnalysis first resets the shared builders and multiplier dictionaries and writes
' the program summary. A powered board then goes to the variable-speed or the thermostat path
' according to SelectedMode. Each path calls VerifyTaps, then CalcIsRunning, then mode and demand
' calculations that leave their results in private fields, and last an output routine that formats
' those fields. The two ConfigureGraph overloads read the same fields to draw a C1 WinForms chart
' or a WPF chart, so they give meaningful plots only after an analysis has run.
Imports System.Drawing
Imports ECM_Objects
Imports ECM_Objects.UserMemory

''' <summary>
''' Analyzer for a UserMemoryDECStar program. All analysis state lives in instance fields shared
''' between the calculation, output and plotting methods, so one instance analyses one board state
''' at a time.
''' </summary>
Public Class AnalyzerDECStar
    Inherits Analyzer

    ''' <summary>
    ''' Accepts only a UserMemoryDECStar so the typed _pgm field can hold it; the remaining setup is
    ''' passed unchanged to the base constructor.
    ''' </summary>
    Protected Friend Sub New(ByVal pgm As UserMemoryDECStar, _
                   Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, _
                   Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)

                MyBase.New(pgm, appInfo, pgmInfo)

    End Sub
    ''' <summary>
    ''' Exposes the typed program through the base type. The setter uses DirectCast, so assigning
    ''' any other UserMemory subtype throws InvalidCastException, while Nothing passes through and
    ''' clears the program.
    ''' </summary>
    Public Overrides Property UserMem() As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As ECM_Objects.UserMemory)
            _pgm = DirectCast(value, UserMemoryDECStar)
        End Set
    End Property


#Region "DECStar Member Variables"
    Private Const Precision As Integer = 0
    Private Const ConfigSeries As Integer = 0
    Private Const OffSeries As Integer = 0
    Private Const OnSeries As Integer = 1
    ''' <summary>
    ''' Index of the WPF chart series that holds the vertical current-duty-cycle marker;
    ''' PlotWPFPWMGraphData writes to this child, and the C1 consistent-mode plot adds its own
    ''' marker as the third series, which is the same position.
    ''' </summary>
    Private Const PWMStateSeries As Integer = 2
    ''' <summary>
    ''' Maps a profile stage's stored time code (0 to 15) to a duration that the output prints as
    ''' minutes and that the profile graph uses as the stage's X length. Code 0 gives zero length,
    ''' which hides the stage; a code above 15 throws IndexOutOfRangeException.
    ''' </summary>
    Private ReadOnly ProfileTimes As Single() = {0.0F, 0.5F, 0.75F, 1.0F, 1.25F, 1.5F, 2.0F, 2.5F, 3.0F, 3.5F, 4.0F, 5.0F, 7.5F, 10.0F, 12.5F, 15.0F}
    ''' <summary>
    ''' Percentages indexed by a stage's stored demand byte; GetRealStageDemandFromByte multiplies
    ''' the whole part of full capacity by the entry and divides by 100, so byte 0 yields zero
    ''' demand and byte 15 yields full capacity.
    ''' </summary>
    Private ReadOnly ProfileDemands As Byte() = {0, 13, 19, 25, 31, 38, 44, 50, 56, 63, 69, 75, 82, 88, 94, 100}
    ''' <summary>
    ''' Zone multipliers indexed by the program's stored zone setting. CalcTStatCoolDemand takes the
    ''' humidity path only when the chosen entry is at least 1.0, which holds for indices 7 and up.
    ''' </summary>
    Private ReadOnly ZoneFactors As Double() = {0.13, 0.25, 0.38, 0.5, 0.63, 0.75, 0.88, 1.0, 1.13, 1.25, 1.38, 1.5, 1.63, 1.75, 1.88, 2.0}
    ''' <summary>
    ''' Once RefreshStageData has copied the profile data it sets this flag, and nothing here clears
    ''' it, so later calls on the same instance copy nothing.
    ''' </summary>
    Private refreshed As Boolean = False
    ''' <summary>
    ''' Typed program under analysis; Nothing makes both analysis entry points print "No Program
    ''' Selected" and stop.
    ''' </summary>
    Protected _pgm As UserMemoryDECStar
#End Region

#Region "Board Analysis"
    ''' <summary>
    ''' Full analysis entry point. It rebuilds both output builders, resets the adjust factor and
    ''' multiplier dictionaries, writes the program summary (PWM-table targets in Consistent mode,
    ''' heat pump run modes and maximum demand otherwise), then analyses the powered board in
    ''' variable-speed or thermostat mode.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        'create new strings for output
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder
        'reset modifiers
        _adjFactor = 1.0
        ' Clearing is required before each run: the demand calculations store multipliers with
        ' Dictionary.Add, which throws ArgumentException if a key from a previous analysis were
        ' still present.
        _kFactors.Clear()
        _kZones.Clear()

        'get basic user mem info
        If _pgm Is Nothing Then
            ' Both builders get the same message so whichever view is shown explains why no
            ' analysis follows.
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Return
        End If
        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        ' In Consistent mode the summary shows the PWM operating points derived from the table:
        ' target at the current duty cycle, the turn-off and turn-on points, and the demand at
        ' full duty.
        If _pgm.OpMode = UserMemory.OperatingMode.Consistent Then
            'add all target info from pwm table
            Dim dmndUnitsStr As String = ""
            Dim dmndMode As String = ""
            If _pgm.RegMode = RegulationMode.Airflow Then
                dmndMode = "Airflow"
                dmndUnitsStr = "ft^3/min"
            ElseIf _pgm.RegMode = RegulationMode.Torque Then
                GetDemandUnits()
                dmndMode = "Torque"
                dmndUnitsStr = "oz-ft"
            End If
            ' These figures come from the straight demand line through the turn-off point and the
            ' full-on point; see TargetDemandAtDutyCycle, TurnOffDemand, TurnOnDemand and
            ' MaxDemand.
            _sbSummary.AppendLine(String.Format("Target {0}: {1:F0} {2} at {3:F1} Duty Cycle", _
                                                dmndMode, CurrentDemand, dmndUnitsStr, PWMState))
            _sbSummary.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", _
                                                TurnOffDemand, dmndUnitsStr, TurnOffDutyCycle))
            _sbSummary.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", _
                                                TurnOnDemand, dmndUnitsStr, TurnOnDutyCycle))
            _sbSummary.AppendLine(String.Format("Full On Demand: {0:F0} {1}", _
                                                MaxDemand, dmndUnitsStr))
        Else
            ' Heat pump run modes are printed as their raw integer values, one line per profile
            ' stage.
            _sbSummary.Append("HP Pre-Run: ").AppendLine(CInt(_pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Pre_Run)))
            _sbSummary.Append("HP Short-Run: ").AppendLine(CInt(_pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Short_Run)))
            _sbSummary.Append("HP Off-Delay: ").AppendLine(CInt(_pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Off_Delay)))
            ' GetDemandUnits throws InvalidEnumArgumentException when the regulation mode is
            ' neither Torque nor Airflow, so this summary line fails for any other mode.
            _sbSummary.AppendLine(String.Format("Max Demand: {0:F1} {1}", _pgm.DemandMax, UnitConverter.UnitString(GetDemandUnits)))
        End If

        'power off
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
        Else

            ' Only VSPD and TSTAT lead to an analysis; None and any other mode print the same
            ' not-supported message.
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
    ''' Variant of PerformAnalysis that omits the PWM-table summary lines and, in variable-speed
    ''' mode, takes its minimum and maximum demand from the tap-based formulas in PWMMin and PWMMax
    ''' instead of the program's demand tables.
    ''' </summary>
    Public Overrides Sub PerformManualAnalysis()
        'create new strings for output
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder
        'reset modifiers
        _adjFactor = 1.0
        ' Cleared for the same reason as in PerformAnalysis: the demand steps add keys with
        ' Dictionary.Add.
        _kFactors.Clear()
        _kZones.Clear()

        'get basic user mem info
        If _pgm Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Return
        End If
        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)

        'power off
        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
        Else
            Select Case SelectedMode
                Case DevBoxMode.None
                    _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                    _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
                Case DevBoxMode.VSPD
                    PerformManualVSpdAnalysis()
                Case DevBoxMode.TSTAT
                    PerformTStatAnalysis()
                Case Else
                    _sbAnalysis.AppendLine("Mode Analysis Not supported.")
                    _sbAnalysis.AppendLine("Must be in Variable Speed or Thermostat mode")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Appends warnings for tap combinations it treats as invalid but never stops the analysis.
    ''' With R active, tap C on heat, delay or adjust is flagged while EM is on. Without R and
    ''' without EM, tap B on any of the four selects is flagged. Without R but with EM, tap C on
    ''' heat, delay or adjust is flagged unless the program forces EM mode.
    ''' </summary>
    Private Sub VerifyTaps()
        If _rLine Then
            If _emLine AndAlso (HeatTap = FieldSelectPosition.C OrElse DelayTap = FieldSelectPosition.C OrElse AdjustTap = FieldSelectPosition.C) Then
                _sbAnalysis.AppendLine("Invalid Taps: Tap C is uncertain")
                _sbAnalysis.AppendLine()
            End If
        Else
            If Not _emLine Then
                If (CoolTap = FieldSelectPosition.B OrElse HeatTap = FieldSelectPosition.B OrElse DelayTap = FieldSelectPosition.B OrElse AdjustTap = FieldSelectPosition.B) Then
                    _sbAnalysis.AppendLine("Invalid Taps: Tab B cannot be set without R Line")
                    _sbAnalysis.AppendLine()
                End If
            ElseIf HeatTap = FieldSelectPosition.C OrElse DelayTap = FieldSelectPosition.C OrElse AdjustTap = FieldSelectPosition.C Then
                If Not _pgm.ForcedEMMode Then
                    _sbAnalysis.AppendLine("Invalid Taps: Tap C is uncertain")
                    _sbAnalysis.AppendLine()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Translates a field-select position into the program's Tap enum for demand lookups. Any other
    ''' position throws a plain Exception, and no caller in this class catches it, so the analysis
    ''' stops there.
    ''' </summary>
    Private Function GetTapFromPosition(ByVal pos As FieldSelectPosition) As UserMemory.Tap
        Select Case pos
            Case FieldSelectPosition.A
                Return UserMemory.Tap.A
            Case FieldSelectPosition.B
                Return UserMemory.Tap.B
            Case FieldSelectPosition.C
                Return UserMemory.Tap.C
            Case FieldSelectPosition.D
                Return UserMemory.Tap.D
            Case Else
                Throw New Exception("Unsupported Tap Position for analysis")
        End Select
    End Function
    ''' <summary>
    ''' Adjust tap B reads the high entry of the requested adjust factor and tap C the low entry;
    ''' any other adjust position, such as A or D, means no adjustment (1.0). The argument chooses
    ''' which stored adjust factor (BK, T, G, W2, Y, YH) is read.
    ''' </summary>
    Private Function GetAdjustFactor(ByVal adjFactor As Demand_Adjust_Factor) As Double
        If AdjustTap = FieldSelectPosition.B Then
            Return ConvertFactorFromByte(Demand_Level.High, _pgm.AdjFactor(adjFactor, Demand_Level.High))
        ElseIf AdjustTap = FieldSelectPosition.C Then
            Return ConvertFactorFromByte(Demand_Level.Low, _pgm.AdjFactor(adjFactor, Demand_Level.Low))
        Else
            Return 1.0
        End If
    End Function
    ''' <summary>
    ''' Converts a stored adjust byte into a multiplier that mirrors around 1.0: byte 0 gives 1.0,
    ''' and bytes 1 to 3 give 1.1, 1.13 or 1.15 for High and 0.9, 0.88 or 0.85 for Low. For example,
    ''' byte 2 read at the Low level yields 0.88. Any byte above 3 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function ConvertFactorFromByte(ByVal level As Demand_Level, ByVal valueByte As Byte) As Double
        Select Case valueByte
            Case 0
                Return 1.0
            Case 1
                If level = Demand_Level.High Then
                    Return 1.1
                Else : Return 0.9
                End If
            Case 2
                If level = Demand_Level.High Then
                    Return 1.13
                Else : Return 0.88
                End If
            Case 3
                If level = Demand_Level.High Then
                    Return 1.15
                Else : Return 0.85
                End If
            Case Else
                Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor byte value")
        End Select
    End Function

    ''' <summary>
    ''' Maps the regulation mode to the unit used in every demand label and axis title; modes other
    ''' than Torque and Airflow throw, which ends the analysis or plot that asked.
    ''' </summary>
    Private Function GetDemandUnits() As UnitConverter.UnitOfMeasure
        Select Case _pgm.RegMode
            Case UserMemory.RegulationMode.Torque
                Return UnitConverter.UnitOfMeasure.oz_ft
            Case UserMemory.RegulationMode.Airflow
                Return UnitConverter.UnitOfMeasure.ft3_per_min
            Case Else
                Throw New ComponentModel.InvalidEnumArgumentException()
        End Select
    End Function
    ''' <summary>
    ''' The signal counts as inverted when the table's demand at the Max PWM level is smaller than
    ''' at the Min level, so demand falls as duty cycle rises. Equal values count as normal.
    ''' </summary>
    Private Function IsInvertedSignal() As Boolean
        Return (_pgm.PWMDemand(UserMemory.PWMDemandLevel.Max) < _pgm.PWMDemand(UserMemory.PWMDemandLevel.Min))
    End Function
    ''' <summary>
    ''' Converts the stored turn-on point (0 to 255) to a percent of duty cycle, rounding up. For an
    ''' inverted signal the complement is taken. For example, a stored 128 gives 128/255*100 =
    ''' 50.196, which rounds up to 51; the inverted signal gives 49.804, which rounds up to 50.
    ''' </summary>
    Private ReadOnly Property TurnOnDutyCycle() As Double
        Get
            If IsInvertedSignal() Then
                Return Math.Ceiling((1 - (_pgm.PWMTurnOnPoint / 255)) * 100.0)
            End If
            Return Math.Ceiling(_pgm.PWMTurnOnPoint / 255 * 100.0)
        End Get
    End Property
    ''' <summary>
    ''' Same conversion as TurnOnDutyCycle, applied to the stored turn-off point.
    ''' </summary>
    Private ReadOnly Property TurnOffDutyCycle() As Double
        Get
            If IsInvertedSignal() Then
                Return Math.Ceiling((1 - (_pgm.PWMTurnOffPoint / 255)) * 100.0)
            End If
            Return Math.Ceiling(_pgm.PWMTurnOffPoint / 255 * 100.0)
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the motor runs and records which lines caused it. Consistent PWM uses the
    ''' turn-on and turn-off duty cycles with hysteresis. Otherwise the run state depends only on
    ''' which combinations of thermostat lines are active. The result is stored in _isRunning and
    ''' also returned.
    ''' </summary>
    Private Function CalcIsRunning() As Boolean
        ' Reset first because every branch below only ORs flags in; in Consistent mode it stays
        ' None.
        _activatingLines = OptoGroup1Flags.None
        If _pgm.OpMode = UserMemory.OperatingMode.Consistent Then
            ' At exactly 0% duty with MotorOffAtZeroDC set, the motor is off whatever the
            ' hysteresis state. Between the on and off points neither branch assigns, so
            ' _isRunning keeps the value from the previous analysis. For example, with off at 20%
            ' and on at 30% a normal signal at 25% leaves it unchanged.
            If (_pgm.MotorOffAtZeroDC And PWMState = 0.0) Then
                _isRunning = False
            ElseIf IsInvertedSignal() Then
                If PWMState <= TurnOnDutyCycle Then
                    _isRunning = True
                ElseIf PWMState > TurnOffDutyCycle Then 'no change if DC between ON and OFF point
                    _isRunning = False
                End If
            Else 'normal analog signal 
                If PWMState >= TurnOnDutyCycle Then
                    _isRunning = True
                ElseIf PWMState < TurnOffDutyCycle Then 'no change if DC between ON and OFF point
                    _isRunning = False
                End If
            End If
        Else 'inconsistent pwm
            ' With line G as master, G alone runs the motor when R is present; without R, G must
            ' come together with Y1. EM joins either G or Y1 as a pair, and in those cases the
            ' pair's flags are recorded.
            If (_pgm.LineG = UserMemory.Line_Master_Mode.Master) Then 'Using master line g
                If _rLine Then
                    If _gLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.G) : End If
                Else 'no R line
                    If (_y1Line And _gLine) Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.G Or OptoGroup1Flags.Y1) : End If
                End If
                If _emLine Then
                    If _gLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.EM Or OptoGroup1Flags.G) : End If
                    If _y1Line Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.EM Or OptoGroup1Flags.Y1) : End If
                End If
            ElseIf (_pgm.LineG = UserMemory.Line_Master_Mode.NonMaster) Then 'Using non-master g
                If _rLine Then
                    If _gLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.G) : End If
                    If _emLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.EM) : End If
                    If _wLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.W) : End If
                    If _y1Line Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.Y1) : End If
                    If _y2Line Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.Y2) : End If
                End If
                If (_oLine And _wLine) Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.O Or OptoGroup1Flags.W) : End If
                If (_gLine And _y1Line) Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.G Or OptoGroup1Flags.Y1) : End If
                If (_bkLine And _y2Line) Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.BK Or OptoGroup1Flags.Y2) : End If
                If _emLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.EM) : End If
                If _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.NormalGroup6 AndAlso Not _rLine Then : _activatingLines = (_activatingLines Or OptoGroup1Flags.R) : End If
            Else
                ' Any other LineG setting aborts the analysis with an exception.
                Throw New Exception("Line G must be Master or Non-Master, nothing else is supported")
            End If
            ' Any non-zero flag set converts to True, so at least one activating combination means
            ' running.
            _isRunning = CBool(_activatingLines)
        End If

        Return _isRunning
    End Function

    ''' <summary>
    ''' Lists the activating lines in fixed order after "Running". In Consistent mode no flags are
    ''' set, so a running result prints the header with no line names.
    ''' </summary>
    Private Sub OutputRunningState()
        If _isRunning Then
            _sbAnalysis.Append("Running - Activating Lines:")
            If (_activatingLines And OptoGroup1Flags.G) Then : _sbAnalysis.Append(" G") : End If
            If (_activatingLines And OptoGroup1Flags.W) Then : _sbAnalysis.Append(" W/W1") : End If
            If (_activatingLines And OptoGroup1Flags.EM) Then : _sbAnalysis.Append(" EM/W2") : End If
            If (_activatingLines And OptoGroup1Flags.Y1) Then : _sbAnalysis.Append(" Y1") : End If
            If (_activatingLines And OptoGroup1Flags.Y2) Then : _sbAnalysis.Append(" Y2") : End If
            If (_activatingLines And OptoGroup1Flags.O) Then : _sbAnalysis.Append(" O") : End If
            If (_activatingLines And OptoGroup1Flags.R) Then : _sbAnalysis.Append(" R") : End If
            If (_activatingLines And OptoGroup1Flags.BK) Then : _sbAnalysis.Append(" BK/PWM") : End If
            _sbAnalysis.AppendLine()
        Else
            _sbAnalysis.AppendLine("NOT Running")
        End If
    End Sub
    ''' <summary>
    ''' Reports, as signed whole percentages, only the multipliers that differ from 1.0: first the
    ''' adjust factor, then the zone factors and then the K factors recorded during the demand
    ''' calculation. The format puts a plus sign on increases, for example 1.13 prints as "+13%" and
    ''' 0.88 as "-12%".
    ''' </summary>
    Private Sub OutputAffectingFactors()
        Dim factorFormat As String = "{0}: {1:+0;-0;0}%"
        Dim factorName As String = String.Empty

        If Not _adjFactor = 1.0 Then
            _sbAnalysis.AppendFormat(factorFormat, "Adjust", GetPercentChange(_adjFactor))
            _sbAnalysis.AppendLine()
        End If

        For Each kZone In _kZones
            If kZone.Value <> 1.0 Then
                Select Case kZone.Key
                    Case UserMemory.Multiplier_K_Zone.Cool
                        factorName = "Zone Cool"
                    Case UserMemory.Multiplier_K_Zone.EM
                        factorName = "Zone EM"
                    Case UserMemory.Multiplier_K_Zone.Heat
                        factorName = "Zone Heat"
                    Case UserMemory.Multiplier_K_Zone.HeatPump
                        factorName = "Zone HP"
                End Select

                _sbAnalysis.AppendFormat(factorFormat, factorName, GetPercentChange(kZone.Value))
                _sbAnalysis.AppendLine()
            End If
        Next

        For Each kFactor In _kFactors
            If Not kFactor.Value = 1.0 Then
                Select Case kFactor.Key
                    Case UserMemory.Multiplier_K_Factor.Comb
                        factorName = "KComb"
                    Case UserMemory.Multiplier_K_Factor.Hum
                        factorName = "KHum"
                    Case UserMemory.Multiplier_K_Factor.EM
                        factorName = "KEM"
                    Case UserMemory.Multiplier_K_Factor.Air
                        factorName = "KFan"
                    Case UserMemory.Multiplier_K_Factor.TwoSpdHi
                        factorName = "K2SpdHi"
                    Case UserMemory.Multiplier_K_Factor.TwoSpdLo
                        factorName = "K2SpdLo"
                End Select

                _sbAnalysis.AppendFormat(factorFormat, factorName, GetPercentChange(kFactor.Value))
                _sbAnalysis.AppendLine()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns a multiplier into a whole-number percent change. Math.Round uses banker's rounding by
    ''' default, so a factor of 0.875 gives -12.5, which rounds to -12.
    ''' </summary>
    Private Function GetPercentChange(ByVal factor As Double) As Double
        Return Math.Round((factor - 1.0) * 100.0, 0)
    End Function
    ''' <summary>
    ''' Caps the caller's variable at the program's DemandMax through ByRef and reports whether it
    ''' was lowered. A value equal to the maximum is not counted as clipped.
    ''' </summary>
    Private Function ClipAtDemandMax(ByRef demand As Double) As Boolean 'return true if clipped
        If (demand > _pgm.DemandMax) Then
            demand = _pgm.DemandMax
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Raises the caller's variable to the backup demand through ByRef, giving the line a floor,
    ''' and reports whether it was raised.
    ''' </summary>
    Private Function ClipAtBackupDemand(ByRef demand As Double) As Boolean 'return true if clipped
        If (demand < _pwmBackup) Then
            demand = _pwmBackup
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Graphing"
    ''' <summary>
    ''' C1 chart setup after the base configuration. Nothing more is drawn unless the last analysis
    ''' found the motor running. Thermostat fan mode gets a flat line and other thermostat modes a
    ''' stage profile over time. Variable-speed mode gets demand against duty cycle, or against time
    ''' when only the backup demand applies.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        If _isRunning Then
            If SelectedMode = DevBoxMode.TSTAT Then
                ' The flag test converts to True whenever the Fan bit is set; fan mode is never
                ' combined with other bits by AnalyzeTStatMode.
                If _tstatMode And TStatMode.Fan Then
                    'constant graph
                    ConfigureConstantLevelGraph()
                    PlotTStatFanOnly()

                Else 'profile
                    ConfigureTStatProfileGraph()
                    PlotTStatProfileData()
                End If
            ElseIf SelectedMode = DevBoxMode.VSPD Then
                ConfigurePWMGraph()
                Dim Y As C1.Win.C1Chart.Axis = AnalysisGraph.ChartArea.AxisY
                Dim X As C1.Win.C1Chart.Axis = AnalysisGraph.ChartArea.AxisX
                Y.Text = String.Format("Demand ({0})", UnitConverter.UnitString(GetDemandUnits))
                Y.AutoMax = False
                ' Fixing the axis top at DemandMax puts clipped demands exactly at the top edge.
                Y.Max = _pgm.DemandMax
                Y.AutoMajor = True
                Y.AutoMinor = True

                X.Text = "Duty Cycle (%)"
                X.Min = 0
                X.Max = 100
                X.AutoMajor = True
                X.AutoMinor = True
                X.ValueLabels.Clear()
                X.AnnoVerticalText = True
                X.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                ' OFF and ON labels appear only in Consistent mode. The 10% grid labels below are
                ' dropped when they fall within 5 points of either duty cycle, for example with
                ' off at 20 and on at 26 the labels 20 and 30 are skipped.
                If _pgm.OpMode = UserMemory.OperatingMode.Consistent Then
                    X.ValueLabels.Add(TurnOffDutyCycle, "OFF")
                    X.ValueLabels.Add(TurnOnDutyCycle, "ON")
                End If
                Dim offDC As Double = TurnOffDutyCycle
                Dim onDC As Double = TurnOnDutyCycle
                For iDnP As Integer = 0 To 100 Step 10
                    If Math.Abs(iDnP - offDC) > 5 AndAlso Math.Abs(iDnP - onDC) > 5 Then
                        X.ValueLabels.Add(iDnP, iDnP.ToString)
                    End If
                Next

                ' Backup-only demand does not depend on duty cycle, so it is drawn as a time plot
                ' that replaces the duty-cycle axis title.
                If Not _pwmSource = PWMDemandSource.BackOnly Then
                    PlotPWMGraphData()
                Else
                    PlotBackupOnlyData()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' WPF counterpart of the C1 overload: same decisions on running state and mode, but without
    ''' the custom duty-cycle tick labels.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        If _isRunning Then
            If SelectedMode = DevBoxMode.VSPD Then
                ConfigureWPFPWMGraph()
                With WPFGraph
                    .YAxisTitle = String.Format("Demand ({0})", UnitConverter.UnitString(GetDemandUnits))
                    .XAxisTitle = "Duty Cycle (%)"
                    With .ChartView
                        .AxisY.AutoMax = False
                        .AxisY.Max = _pgm.DemandMax
                        .AxisX.Min = 0
                        .AxisX.Max = 100
                    End With
                    If Not _pwmSource = PWMDemandSource.BackOnly Then
                        PlotWPFPWMGraphData()
                    Else
                        PlotWPFBackupOnlyData()
                    End If
                End With
            ElseIf SelectedMode = DevBoxMode.TSTAT Then
                If _tstatMode And TStatMode.Fan Then
                    'constant graph
                    ConfigureConstantLevelWPFGraph()
                    PlotWPFTStatFanOnly()
                Else 'profile
                    ConfigureTStatProfileWPFGraph()
                    PlotWPFTStatProfileData()
                End If
            End If
        End If
    End Sub
#End Region

#Region "VSPD ANALYSIS"
    '---Members
    Private _isRunning As Boolean = False
    ''' <summary>
    ''' Lines found responsible for running by CalcIsRunning; read only by OutputRunningState.
    ''' </summary>
    Private _activatingLines As OptoGroup1Flags = OptoGroup1Flags.None
    ''' <summary>
    ''' Adjust multiplier chosen by the most recent demand calculation; reset to 1.0 at the start of
    ''' each analysis and reported when it differs from 1.0.
    ''' </summary>
    Private _adjFactor As Double = 1.0
    ''' <summary>
    ''' K multipliers applied in this analysis. Each key is added at most once per run because Add
    ''' throws on a duplicate, and the dictionary doubles as the list of factors printed by
    ''' OutputAffectingFactors.
    ''' </summary>
    Private _kFactors As New Dictionary(Of ECM_Objects.UserMemory.Multiplier_K_Factor, Double)
    ''' <summary>
    ''' Zone multipliers applied in this analysis, filled and printed like _kFactors.
    ''' </summary>
    Private _kZones As New Dictionary(Of ECM_Objects.UserMemory.Multiplier_K_Zone, Double)
    ''' <summary>
    ''' Demand at 0% and at 100% duty cycle for the variable-speed line. For an inverted signal min
    ''' holds the larger value. The non-consistent C1 plot clips these fields in place.
    ''' </summary>
    Private _pwmMin As Double = 0#
    Private _pwmMax As Double = 0#
    Private _pwmOff As Double = 0#
    ''' <summary>
    ''' Final variable-speed demand after the source selection and clipping at DemandMax.
    ''' </summary>
    Private _pwmDemand As Double = 0#
    Private _pwmMode As PWMMode = PWMMode.VSpdHeat
    ''' <summary>
    ''' Chosen by CalcVSpdMode and not reset between analyses; CalcVSpdDemandSources reads it, so
    ''' CalcVSpdMode must run first.
    ''' </summary>
    Private _pwmSource As PWMDemandSource = PWMDemandSource.MinMax
    ''' <summary>
    ''' Backup demand from the heat tap's VSpdComb table entry, multiplied by the adjust factor and
    ''' by KEM.
    ''' </summary>
    Private _pwmBackup As Double = 0#
    ''' <summary>
    ''' A base mode bit (Cool, HP, Heat, EM, Fan) combined with modifier bits. The composite members
    ''' are masks used by OutputTStatMode to recognise speed variants with a bitwise And.
    ''' </summary>
    <Flags()> _
    Private Enum TStatMode
        Unknown = 0
        Cool = 1
        HP = 2
        Heat = 4
        EM = 8
        Fan = 16
        Alt = 32 'Used with EM, HP, 2SpdLo
        TwoSpdLo = 64
        TwoSpdHi = 128
        GreaterOf = 256
        EM_Alt = EM Or Alt
        HP_1Spd = HP
        HP_2SpdLo = HP Or TwoSpdLo
        HP_2SpdHi = HP Or TwoSpdHi
        HP_2SpdLoAlt = HP_2SpdLo Or Alt
        Cool_1Spd = Cool
        Cool_2SpdLo = Cool Or TwoSpdLo
        Cool_2SpdHi = Cool Or TwoSpdHi
        Cool_2SpdLoAlt = Cool_2SpdLo Or Alt
    End Enum
    ''' <summary>
    ''' Reassigned to a single base mode by AnalyzeTStatMode on each running analysis; the demand
    ''' calculations then OR in GreaterOf, Alt and speed bits.
    ''' </summary>
    Private _tstatMode As TStatMode = _
              TStatMode.Unknown
    ''' <summary>
    ''' Thermostat demand at full capacity after all factors and clipping; the stage demands are
    ''' percentages of its whole part.
    ''' </summary>
    Private _tstatFullCapacity As Double = 0
    ''' <summary>
    ''' True when the cool path applied the zone and humidity factors; printed as HiHum.
    ''' </summary>
    Private _tstatHiHum As Boolean = False
    Private _tstatProfile As Profile.Profile_Type = 0
    ''' <summary>
    ''' Ramp-up and ramp-down settings for the thermostat profile, printed in minutes and used as
    ''' time spans in the profile plot.
    ''' </summary>
    Private _tstatOnSlew As Double = 0.0
    Private _tstatOffSlew As Double = 0.0
    ''' <summary>
    ''' Set by whichever path last clipped a demand at DemandMax; shown as a leading "+" on the
    ''' demand value.
    ''' </summary>
    Private _isClipped As Boolean = False

    ''' <summary>
    ''' Where the variable-speed demand comes from: the PWM line between min and max (MinMax,
    ''' HPCool, BackComb), the backup demand alone, or the greater of the two.
    ''' </summary>
    Private Enum PWMDemandSource
        MinMax = 0
        HPCool = 1
        BackComb = 2
        BackOnly = 3
        GreaterOf = 4
    End Enum
    Private Enum PWMMode
        VSpd = 0
        VSpdHeat = 1
        VSpdEmer = 2
    End Enum

    ''' <summary>
    ''' Order matters: the run state decides whether any demand is computed, the mode sets
    ''' _pwmSource, which CalcVSpdDemandSources reads, and CalcVSpdDemand then combines the min, max
    ''' and backup values that step produced.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()

        'verify taps
        VerifyTaps()
        CalcIsRunning()
        'Calc VSpd Mode
        If (_isRunning) Then
            'and demand source
            CalcVSpdMode()
            CalcVSpdDemandSources()
            CalcVSpdDemand()
        End If
        OutputVSpdAnalysis()
    End Sub
    ''' <summary>
    ''' Same sequence as PerformVSpdAnalysis, with the line end points taken from the formula-based
    ''' CalcManualVSpdDemandSources.
    ''' </summary>
    Private Sub PerformManualVSpdAnalysis()
        'verify taps
        VerifyTaps()

        CalcIsRunning()
        'Calc VSpd Mode
        If (_isRunning) Then
            'and demand source
            CalcVSpdMode()
            CalcManualVSpdDemandSources()
            CalcVSpdDemand()
        End If
        OutputVSpdAnalysis()

    End Sub
    ''' <summary>
    ''' Demand on the straight line through the turn-off point and the full-on point. For example,
    ''' off at 20% with demand 200 and full on at 100% with 1000 give slope 10 and intercept 0, so
    ''' 50% yields 500. If the off duty cycle equals MaxDutyCycle the division gives Infinity or NaN
    ''' instead of throwing.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        Dim slope As Double = (MaxDemand() - TurnOffDemand()) / (MaxDutyCycle() - TurnOffDutyCycle)
        Dim yIntercept As Double = TurnOffDemand() - slope * TurnOffDutyCycle
        Return Math.Round(slope * dutyCycle + yIntercept, 0)
    End Function ' y = mx + b
    ''' <summary>
    ''' Zero whenever the motor is not running, otherwise the table line evaluated at the current
    ''' duty cycle.
    ''' </summary>
    Private ReadOnly Property CurrentDemand() As Double
        Get
            If Not _isRunning Then
                Return 0
            End If
            Return TargetDemandAtDutyCycle(PWMState)
        End Get
    End Property
    ''' <summary>
    ''' Passes UserMemory.GetIntercetion the turn-off duty cycle and two end points. For an inverted
    ''' signal these are (0, MaxDemand) and (100, 0). Otherwise they are (0, demand at the Min PWM
    ''' level) and (MaxDutyCycle, MaxDemand).
    ''' </summary>
    Private Function TurnOffDemand() As Double

        If IsInvertedSignal() Then
            Return UserMemory.GetIntercetion(0, MaxDemand(), 100, 0, TurnOffDutyCycle)
        End If

        Return UserMemory.GetIntercetion(0, _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.Min)), MaxDutyCycle(), MaxDemand(), TurnOffDutyCycle)
    End Function
    ''' <summary>
    ''' Like TurnOffDemand but anchored at the turn-off point, so the turn-on demand lies on the
    ''' line from the turn-off point to full-on demand.
    ''' </summary>
    Private Function TurnOnDemand() As Double

        If IsInvertedSignal() Then
            Return UserMemory.GetIntercetion(TurnOffDutyCycle, TurnOffDemand(), 0, MaxDemand(), TurnOnDutyCycle)
        End If
        Return UserMemory.GetIntercetion(TurnOffDutyCycle, TurnOffDemand(), MaxDutyCycle(), MaxDemand(), TurnOnDutyCycle)
    End Function
    ''' <summary>
    ''' Picks whichever PWM level has the larger stored value, so for an inverted signal the Min
    ''' level supplies the full-on demand.
    ''' </summary>
    Private Function MaxDemand() As Double
        If IsInvertedSignal() Then
            Return _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.Min))
        End If
        Return _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.Max))
    End Function
    ''' <summary>
    ''' Duty cycle at which MaxDemand applies: 0% for an inverted signal, 100% otherwise.
    ''' </summary>
    Private Function MaxDutyCycle() As Integer
        If IsInvertedSignal() Then
            Return 0
        End If
        Return 100
    End Function
    ''' <summary>
    ''' Builds the variable-speed line from the program tables. It reads the BK adjust factor and
    ''' KEM, the backup demand from the heat tap, and the min and max demands chosen by the
    ''' alternate-W mode and the field-select taps. It then applies KComb when the source is
    ''' GreaterOf and KEM to all three values.
    ''' </summary>
    Private Sub CalcVSpdDemandSources()
        'Calc Other K factors
        '   W/W1 and W2
        _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.BK_AdjFactor)
        If _emLine Then
            ' KEM is recorded as 1.0 when EM is off so that the multiplications below can always
            ' read the key.
            _kFactors.Add(Multiplier_K_Factor.EM, _pgm.MultK(Multiplier_K_Factor.EM))
        Else
            _kFactors.Add(Multiplier_K_Factor.EM, 1.0)
        End If


        'get Cool and Heat demands (not used in VSpdComb Analysis)
        'check cool line
        '  and Heat line
        '   with non-multiplied PWM demand, make sure there is no clipping (and if there is, which line clipped)
        _pwmMin = 0.0 : _pwmMax = 0.0
        Dim pwmDmnd As Short
        'Calculate Backup Demand
        pwmDmnd = _pgm.Demand(GetTapFromPosition(HeatTap), UserMemory.Demand_Mode.VSpdComb)
        ' The backup demand is computed before the branch because the CombHPCool case builds its
        ' line from it.
        _pwmBackup = _pgm.ProperDemand(pwmDmnd) * _adjFactor

        ' Three table choices: no heat line, or NormalGroup6 with a heat line, uses the cool
        ' tables; HeatpumpCool with a heat line uses the heat pump cool tables; CombHPCool with a
        ' heat line runs from backup times KComb up to backup. Any other alternate-W setting with
        ' a heat line leaves both ends at 0.
        If (Not _wLine AndAlso Not _emLine) OrElse (_pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.NormalGroup6 AndAlso (_wLine OrElse _emLine)) Then 'VSPDCool or VSPDCombCOOL
            'Minimum
            pwmDmnd = _pgm.Demand(GetTapFromPosition(CoolTap), UserMemory.Demand_Mode.VSpdMin)
            _pwmMin = _pgm.ProperDemand(pwmDmnd) * _adjFactor

            'maximum
            If _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdHP Then
                ' With VspdHP taps the maximum comes from the delay tap instead of the cool tap.
                pwmDmnd = _pgm.Demand(GetTapFromPosition(DelayTap), UserMemory.Demand_Mode.VSpdMax)
            Else
                pwmDmnd = _pgm.Demand(GetTapFromPosition(CoolTap), UserMemory.Demand_Mode.VSpdMax)
            End If
            _pwmMax = _pgm.ProperDemand(pwmDmnd) * _adjFactor
        ElseIf (_wLine OrElse _emLine) AndAlso _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool Then  'VSpdHPCoolCool or VSpdHPCoolHP 
            'Minimum
            If _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdHP Then
                pwmDmnd = _pgm.Demand(GetTapFromPosition(CoolTap), UserMemory.Demand_Mode.VSpdHPCoolMin)
            Else
                pwmDmnd = _pgm.Demand(GetTapFromPosition(DelayTap), UserMemory.Demand_Mode.VSpdHPCoolMin)
            End If
            _pwmMin = _pgm.ProperDemand(pwmDmnd) * _adjFactor

            'maximum
            pwmDmnd = _pgm.Demand(GetTapFromPosition(DelayTap), UserMemory.Demand_Mode.VSpdHPCoolMax)
            _pwmMax = _pgm.ProperDemand(pwmDmnd) * _adjFactor
        ElseIf (_wLine OrElse _emLine) AndAlso _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.CombHPCool Then  'VSpdCombHPCoolMin or VSpdCombHPCoolHeat()
            ' The line runs from KComb times the backup demand up to the full backup demand.
            _pwmMax = _pwmBackup
            _pwmMin = _pwmMax * _pgm.MultK(Multiplier_K_Factor.Comb, False)
        End If

        If IsInvertedSignal() Then 'switch direction of graph
            Dim temp As Double = _pwmMin
            _pwmMin = _pwmMax
            _pwmMax = temp
        End If

        '   load kComb
        If _pwmSource = PWMDemandSource.GreaterOf Then
            ' In GreaterOf mode both line ends are scaled by KComb while the backup demand is not,
            ' and KComb is recorded for the output.
            Dim kComb As Double = _pgm.MultK(Multiplier_K_Factor.Comb, False)
            _pwmMin *= kComb
            _pwmMax *= kComb
            _kFactors.Add(Multiplier_K_Factor.Comb, kComb) 'used with comb backup
        End If
        ' KEM (1.0 when EM is off) scales the line and the backup alike.
        _pwmMin *= _kFactors(Multiplier_K_Factor.EM)
        _pwmMax *= _kFactors(Multiplier_K_Factor.EM)
        _pwmBackup *= _kFactors(Multiplier_K_Factor.EM)

        ' Restores the min and max order that was swapped above for an inverted signal.
        If IsInvertedSignal() Then
            Dim temp As Double = _pwmMin
            _pwmMin = _pwmMax
            _pwmMax = temp
        End If
    End Sub
    ''' <summary>
    ''' Manual variant. The line ends come from the tap formulas PWMMin and PWMMax and receive only
    ''' KEM. The backup demand gets the adjust factor and KEM. KComb is recorded for output when the
    ''' source is GreaterOf, but the line ends are not scaled by it.
    ''' </summary>
    Private Sub CalcManualVSpdDemandSources()
        'get Cool and Heat demands (not used in VSpdComb Analysis)
        'check cool line
        '  and Heat line
        '   with non-multiplied PWM demand, make sure there is no clipping (and if there is, which line clipped)
        _pwmMin = PWMMin() : _pwmMax = PWMMax()

        'Calc Other K factors
        '   W/W1 and W2
        _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.BK_AdjFactor)
        If _emLine Then
            _kFactors.Add(Multiplier_K_Factor.EM, _pgm.MultK(Multiplier_K_Factor.EM))
        Else
            _kFactors.Add(Multiplier_K_Factor.EM, 1.0)
        End If
        Dim pwmDmnd As Short
        'Calculate Backup Demand
        pwmDmnd = _pgm.Demand(GetTapFromPosition(HeatTap), UserMemory.Demand_Mode.VSpdComb)
        _pwmBackup = _pgm.ProperDemand(pwmDmnd) * _adjFactor

        If _pwmSource = PWMDemandSource.GreaterOf Then
            Dim kComb As Double = _pgm.MultK(Multiplier_K_Factor.Comb, False)
            _kFactors.Add(Multiplier_K_Factor.Comb, kComb) 'used with comb backup

        End If

        _pwmMin *= _kFactors(Multiplier_K_Factor.EM)
        _pwmMax *= _kFactors(Multiplier_K_Factor.EM)
        _pwmBackup *= _kFactors(Multiplier_K_Factor.EM)

    End Sub
    ''' <summary>
    ''' Formula-based minimum demand. It is 0 without G or when the cool tap's integer value is 3 or
    ''' 4, and 214 with W. Otherwise it is 136.18 + 50 × cool + 27.82 × (adjust mod 2). For example,
    ''' cool 2 with adjust 1 gives 136.18 + 100 + 27.82 = 264.
    ''' </summary>
    Private Function PWMMin() As Double
        If _gLine Then
            If _wLine Then
                Return 214 'temporary fix, normally output uses base and adjust not clipped value
            End If
            Dim y As Double = 136.18
            Dim m As Double = 50
            Dim adjMCycle As Double = 27.82
            Dim cool As Integer = Convert.ToInt32(CoolTap)
            Dim adj As Integer = Convert.ToInt32(AdjustTap)
            adj = adj Mod 2
            If cool = 3 Or cool = 4 Then 'zone lines active
                Return 0
            End If
            Return y + (cool * m) + (adj * adjMCycle)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Formula-based maximum demand. Cool tap integers 3 and 4 and the pair cool 2 with adjust 2
    ''' return fixed values. Other taps use 1229.15 − 494 × cool + 109.85 × adjust, so cool 1 with
    ''' adjust 0 gives 735.15. Unlike PWMMin, the adjust integer is not reduced mod 2.
    ''' </summary>
    Private Function PWMMax() As Double
        If _gLine Then
            If _wLine Then
                Return 214 'temporary fix, normally output uses base and adjust not clipped value
            End If
            Dim y As Double = 1229.15
            Dim m As Double = -494.0
            Dim adjMCycle As Double = 109.85
            Dim cool As Integer = Convert.ToInt32(CoolTap)
            Dim adj As Integer = Convert.ToInt32(AdjustTap)
            If cool = 3 Then
                If adj = 2 Then
                    Return 241.819999999999
                Else : Return 214.0
                End If
            End If
            If cool = 4 Then
                If adj = 2 Then
                    Return 632.8
                Else : Return 560.0
                End If
            End If
            If cool = 2 AndAlso adj = 2 Then
                Return 396.629999999999
            End If
            Return y + (cool * m) + (adj * adjMCycle)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Picks the mode and demand source in priority order. No heat line means cooling with MinMax;
    ''' HeatpumpCool with W gives HPCool; CombHPCool gives BackComb; heat pump auxiliary heat gives
    ''' BackOnly; anything else gives GreaterOf. An active EM line then relabels the mode as
    ''' Emergency but keeps the source.
    ''' </summary>
    Private Sub CalcVSpdMode()
        _pwmMode = PWMMode.VSpdHeat 'heatmode
        If Not _wLine AndAlso Not _emLine Then 'cool only
            _pwmMode = PWMMode.VSpd
            _pwmSource = PWMDemandSource.MinMax
        ElseIf (_pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool And _wLine) Then       'VSpdHPCoolCool or VSpdHPCoolHP 
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.HPCool
        ElseIf (_pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.CombHPCool) Then       'VSpdCombHPCoolMin or VSpdCombHPCoolHeat
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.BackComb
        ElseIf _pgm.HeatPumpAuxiliaryHeat Then
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.BackOnly
        Else
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.GreaterOf
        End If
        If (_emLine) Then
            _pwmMode = PWMMode.VSpdEmer
        End If
    End Sub
    ''' <summary>
    ''' With min 300, max 900 and a 50% duty cycle the line gives 600. GreaterOf with a backup of
    ''' 700 raises this to 700, and a DemandMax of 650 then clips it to 650 and sets _isClipped.
    ''' </summary>
    Private Sub CalcVSpdDemand()
        Select Case _pwmSource
            Case PWMDemandSource.MinMax, PWMDemandSource.HPCool, PWMDemandSource.BackComb
                _pwmDemand = CalcPWMDemand()
            Case PWMDemandSource.BackOnly
                _pwmDemand = _pwmBackup
            Case PWMDemandSource.GreaterOf
                Dim pwmDemand As Double = CalcPWMDemand()
                _pwmDemand = Math.Max(pwmDemand, _pwmBackup)
        End Select
        _isClipped = ClipAtDemandMax(_pwmDemand)
    End Sub
    ''' <summary>
    ''' Linear interpolation between _pwmMin at 0% and _pwmMax at 100% duty cycle, with PWMState in
    ''' percent.
    ''' </summary>
    Private Function CalcPWMDemand() As Double
        Return (((PWMState / 100.0) * (_pwmMax - _pwmMin)) + _pwmMin)
    End Function
    ''' <summary>
    ''' Prints the variable-speed report: running state and, when running, the mode with its adjust
    ''' direction, inputs, test mode, backup and final demand, and the factors applied.
    ''' </summary>
    Private Sub OutputVSpdAnalysis()

        _sbAnalysis.AppendLine("Variable Speed Mode")

        OutputRunningState()

        If _isRunning Then
            'see what adjust is and put in +adj/-adj
            Dim adjustStr As String = String.Empty
            If AdjustTap = FieldSelectPosition.B Then
                adjustStr = " + adj"
            ElseIf AdjustTap = FieldSelectPosition.C Then
                adjustStr = " - adj"
            End If
            'print mode
            Select Case _pwmMode
                Case PWMMode.VSpd
                    _sbAnalysis.AppendLine("Mode: Cool" & adjustStr)
                Case PWMMode.VSpdHeat
                    _sbAnalysis.AppendLine("Mode: Heat" & adjustStr)
                Case PWMMode.VSpdEmer
                    _sbAnalysis.AppendLine("Mode: Emergency" & adjustStr)
            End Select

            OutputAllModelInputs()

            ' Test modes are reported only when the adjust tap is at D.
            If _isRunning AndAlso (AdjustTap = FieldSelectPosition.D) Then
                Select Case _pgm.TestMode
                    Case UserMemory.Test_Mode.Torque70
                        _sbAnalysis.AppendLine("TEST MODE: 70% Torque")
                    Case UserMemory.Test_Mode.Torque68
                        _sbAnalysis.AppendLine("TEST MODE: Freeze Torque")
                    Case UserMemory.Test_Mode.Blink
                        _sbAnalysis.AppendLine("TEST MODE: Blink")
                End Select
            End If

            'display backup demand (if greater of used
            If _pwmSource = PWMDemandSource.GreaterOf OrElse _
               _pwmSource = PWMDemandSource.BackOnly Then
                _sbAnalysis.AppendLine(String.Format("Backup Demand: {0:F0} {1}", _pwmBackup, UnitConverter.UnitString(GetDemandUnits)))
            End If
            'display demand
            Dim clipStr As String = String.Empty
            If _isClipped Then : clipStr = "+" : End If
            ' The demand lines are hidden only when adjust is at D and the test mode is one of the
            ' torque tests; Normal and Blink still show them.
            If Not AdjustTap = FieldSelectPosition.D OrElse _
               _pgm.TestMode = UserMemory.Test_Mode.Normal OrElse _
               _pgm.TestMode = UserMemory.Test_Mode.Blink Then
                If (_pwmSource = PWMDemandSource.MinMax OrElse _
                    _pwmSource = PWMDemandSource.HPCool OrElse _
                    _pwmSource = PWMDemandSource.BackComb OrElse _
                    _pwmSource = PWMDemandSource.GreaterOf) Then
                    ' Consistent programs show the table's operating points. Other programs show
                    ' the computed min and max ends of the line.
                    If _pgm.OpMode = UserMemory.OperatingMode.Consistent Then
                        Dim dmndUnitsStr As String = ""
                        Dim dmndMode As String = ""
                        If UserMem.RegMode = RegulationMode.Airflow Then
                            dmndMode = "Airflow"
                            dmndUnitsStr = "ft^3/min"
                        ElseIf UserMem.RegMode = RegulationMode.Torque Then
                            dmndMode = "Torque"
                            dmndUnitsStr = "oz-ft"
                        End If
                        _sbAnalysis.AppendLine(String.Format("Target {0}: {1:F0} {2} at {3:F1} Duty Cycle", _
                                                                dmndMode, CurrentDemand, dmndUnitsStr, PWMState))
                        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", _
                                                               TurnOffDemand, dmndUnitsStr, TurnOffDutyCycle))
                        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", _
                                                               TurnOnDemand, dmndUnitsStr, TurnOnDutyCycle))
                        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", _
                                                               MaxDemand, dmndUnitsStr))
                    Else
                        _sbAnalysis.AppendLine(String.Format("PWM Min: {0:F0} {2}, Max: {1:F0} {2}", _pwmMin, _pwmMax, UnitConverter.UnitString(GetDemandUnits)))
                    End If
                    _sbAnalysis.AppendLine(String.Format("Demand = {0}{1:F0} {2} by {3}", clipStr, _pwmDemand, UnitConverter.UnitString(GetDemandUnits), GetVSpdSourceStr()))
                    If _isClipped Then : _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)") : End If
                ElseIf (_pwmSource = PWMDemandSource.BackOnly) Then
                    _sbAnalysis.AppendLine(String.Format("Demand = {0}{1:F0} {2} by {3}", clipStr, _pwmDemand, UnitConverter.UnitString(GetDemandUnits), GetVSpdSourceStr()))
                    If _isClipped Then : _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)") : End If
                Else
                    _sbAnalysis.AppendLine("PWM N/A")
                End If
            End If

            OutputAffectingFactors()
        End If
    End Sub
    ''' <summary>
    ''' Label naming the demand source in the "Demand = ... by ..." line.
    ''' </summary>
    Private Function GetVSpdSourceStr() As String
        Select Case _pwmSource
            Case PWMDemandSource.MinMax
                Return "PWM(Min/Max)"
            Case PWMDemandSource.HPCool
                Return "PWM(Cool/HP)"
            Case PWMDemandSource.BackComb
                Return "PWM(Back/Comb)"
            Case PWMDemandSource.BackOnly
                Return "Backup Only"
            Case PWMDemandSource.GreaterOf
                Return "> of PWM/Backup"
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Draws variable-speed demand against duty cycle on the C1 chart. Non-consistent programs
    ''' reuse series 0 for the demand line and series 2 for the current-duty marker. Consistent
    ''' programs rebuild the series as filled Off and On regions plus a red marker.
    ''' ClipAtBackupDemand and ClipAtDemandMax take ByRef arguments, so this overwrites _pwmMin and
    ''' _pwmMax with their clipped values.
    ''' </summary>
    Private Sub PlotPWMGraphData()
        If Not _isRunning Then : Exit Sub : End If
        If _pgm.OpMode <> UserMemory.OperatingMode.Consistent Then
            Dim currentPWMline As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
            Dim MinChanged As Boolean = False
            Dim MaxChanged As Boolean = False
            Dim MinClipped As Boolean = False
            ' In GreaterOf mode the backup demand acts as a floor under both line ends.
            If _pwmSource = PWMDemandSource.GreaterOf Then
                MinChanged = ClipAtBackupDemand(_pwmMin)
                MaxChanged = ClipAtBackupDemand(_pwmMax)
            End If
            Dim MaxClipped As Boolean = ClipAtDemandMax(_pwmMax)
            MinClipped = ClipAtDemandMax(_pwmMin)
            currentPWMline.PointData.Length = 2
            ' When the minimum is already at DemandMax, or the maximum was raised to the backup
            ' floor, the whole line is flat at the minimum.
            If MinClipped OrElse MaxChanged Then
                 currentPWMline.X(0) = 0.0 : currentPWMline.Y(0) = _pwmMin
                 currentPWMline.X(1) = 100.0 : currentPWMline.Y(1) = _pwmMin
            ElseIf MinChanged AndAlso MaxClipped Then
                    'make 2 lines
                    currentPWMline.PointData.Length = 4
                    ' Floor and ceiling both apply: flat at the floor up to the duty cycle where
                    ' the line reaches the backup, rising to where it reaches DemandMax, then flat
                    ' at the cap.
                    currentPWMline.X(0) = 0.0 : currentPWMline.Y(0) = _pwmMin
                    currentPWMline.X(1) = GetDutyCycleFromDemand(_pwmBackup) : currentPWMline.Y(1) = _pwmMin
                    currentPWMline.X(2) = GetDutyCycleFromDemand(_pgm.DemandMax) : currentPWMline.Y(2) = _pwmMax
                    currentPWMline.X(3) = 100.0 : currentPWMline.Y(3) = _pwmMax
            ElseIf (MaxClipped) Then
                currentPWMline.PointData.Length = 3
                currentPWMline.X(0) = 0.0 : currentPWMline.Y(0) = _pwmMin
                currentPWMline.X(1) = GetDutyCycleFromDemand(_pgm.DemandMax) : currentPWMline.Y(1) = _pwmMax
                currentPWMline.X(2) = 100.0 : currentPWMline.Y(2) = _pwmMax
            ElseIf (MinChanged) Then
                currentPWMline.PointData.Length = 3
                currentPWMline.X(0) = 0.0 : currentPWMline.Y(0) = _pwmMin
                currentPWMline.X(1) = GetDutyCycleFromDemand(_pwmBackup) : currentPWMline.Y(1) = _pwmMin
                currentPWMline.X(2) = 100.0 : currentPWMline.Y(2) = _pwmMax
            Else
                currentPWMline.PointData.Length = 2
                currentPWMline.X(0) = 0.0 : currentPWMline.Y(0) = _pwmMin
                currentPWMline.X(1) = 100.0 : currentPWMline.Y(1) = _pwmMax
            End If
            currentPWMline = Nothing

            ' Vertical marker from zero up to the computed demand at the current duty cycle.
            Dim pwmDemandLine As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(2)
            pwmDemandLine.PointData.Length = 2
            pwmDemandLine.X(0) = PWMState : pwmDemandLine.Y(0) = 0.0
            pwmDemandLine.X(1) = PWMState : pwmDemandLine.Y(1) = _pwmDemand

        Else
            ' Consistent mode replaces all series: index 0 is the Off region, index 1 the On
            ' region and index 2 the current-demand marker, matching PWMStateSeries.
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()

            Dim OnLine(), OffLine() As System.Drawing.PointF
            If Not IsInvertedSignal() Then
                OffLine = New System.Drawing.PointF() {New System.Drawing.PointF(TurnOffDutyCycle, 0.0), New System.Drawing.PointF(TurnOffDutyCycle, TurnOffDemand), New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand), New System.Drawing.PointF(TurnOnDutyCycle, 0.0)}
                OnLine = New System.Drawing.PointF() {New System.Drawing.PointF(TurnOnDutyCycle, 0.0), New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand), New System.Drawing.PointF(MaxDutyCycle, MaxDemand), New System.Drawing.PointF(MaxDutyCycle, 0.0)}
            Else

                ' For an inverted signal the regions are mirrored: Off lies between the on and off
                ' points and On runs from the low duty-cycle edge to the turn-on point.
                OffLine = New System.Drawing.PointF() {New System.Drawing.PointF(TurnOnDutyCycle, 0.0), New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand), New System.Drawing.PointF(TurnOffDutyCycle, TurnOffDemand), New System.Drawing.PointF(TurnOffDutyCycle, 0.0)}
                If Not _pgm.MotorOffAtZeroDC Then

                    OnLine = New System.Drawing.PointF() {New System.Drawing.PointF(0, 0.0), New System.Drawing.PointF(0, MaxDemand), New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand), New System.Drawing.PointF(TurnOnDutyCycle, 0.0)}
                Else
                    ' With MotorOffAtZeroDC the On region starts at 1% because CalcIsRunning
                    ' treats exactly 0% as off.
                    OnLine = New System.Drawing.PointF() {New System.Drawing.PointF(1, 0.0), New System.Drawing.PointF(1, MaxDemand), New System.Drawing.PointF(TurnOnDutyCycle, TurnOnDemand), New System.Drawing.PointF(TurnOnDutyCycle, 0.0)}
                End If
            End If

            Dim s1 As C1.Win.C1Chart.ChartDataSeries = New C1.Win.C1Chart.ChartDataSeries
            s1.PointData.CopyDataIn(OffLine)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s1)
            s1 = New C1.Win.C1Chart.ChartDataSeries
            s1.PointData.CopyDataIn(OnLine)


            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s1)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(0).FillStyle.Color1 = Drawing.Color.SteelBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(0).Label = "Off"
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(1).FillStyle.Color1 = Drawing.Color.RoyalBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(1).Label = "On"
            s1 = New C1.Win.C1Chart.ChartDataSeries
            s1.Label = "Current PWM"
            s1.FillStyle.Color1 = Drawing.Color.Red
            s1.FillStyle.OutlineColor = Drawing.Color.Red
            s1.FillStyle.OutlineThickness = 3
            s1.PointData.Length = 2
            s1.X(0) = PWMState : s1.Y(0) = 0.0
            s1.X(1) = PWMState : s1.Y(1) = CurrentDemand
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s1)
        End If
    End Sub
    ''' <summary>
    ''' WPF version of the non-consistent plot. It clips local copies, so _pwmMin and _pwmMax keep
    ''' their values. It has no separate Consistent-mode drawing.
    ''' </summary>
    Private Sub PlotWPFPWMGraphData()
        If Not _isRunning Then : Exit Sub : End If
        Dim currentPWMline As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
        Dim MinValue As Double = _pwmMin
        Dim MaxValue As Double = _pwmMax
        Dim MinChanged As Boolean = False
        Dim MaxChanged As Boolean = False
        Dim MinClipped As Boolean = False
        Dim MaxClipped As Boolean = Nothing
        Dim data As New List(Of System.Drawing.PointF)
        If _pwmSource = PWMDemandSource.GreaterOf Then
            MinChanged = ClipAtBackupDemand(MinValue)
            MaxChanged = ClipAtBackupDemand(MaxValue)
        End If
        MaxClipped = ClipAtDemandMax(MaxValue)
        MinClipped = ClipAtDemandMax(MinValue)
        If MinClipped OrElse MaxChanged Then
            data.Add(New PointF(0, MinValue))
            data.Add(New PointF(100, MinValue))
        ElseIf MinChanged AndAlso MaxClipped Then
            data.Add(New PointF(0, MinValue))
            data.Add(New PointF(GetDutyCycleFromDemand(_pwmBackup), MinValue))
            data.Add(New PointF(GetDutyCycleFromDemand(_pgm.DemandMax), MaxValue))
            data.Add(New PointF(100, MaxValue))
        ElseIf (MaxClipped) Then

            data.Add(New PointF(0, MinValue))
            data.Add(New PointF(GetDutyCycleFromDemand(_pgm.DemandMax), MaxValue))
            data.Add(New PointF(100, MaxValue))
        ElseIf (MinChanged) Then
            data.Add(New PointF(0, MinValue))
            data.Add(New PointF(GetDutyCycleFromDemand(_pwmBackup), MinValue))
            data.Add(New PointF(100, MaxValue))
        Else
            data.Add(New PointF(0, MinValue))
            data.Add(New PointF(100, MaxValue))
        End If

        currentPWMline.ItemsSource = data

        Dim pwmDemandLine As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(PWMStateSeries)
        Dim data2 As New List(Of PointF)
        data2.Add(New PointF(PWMState, 0))
        data2.Add(New PointF(PWMState, _pwmDemand))
        pwmDemandLine.ItemsSource = data2
    End Sub

    ''' <summary>
    ''' Inverse of the PWM line: the duty cycle at which the current min-to-max line reaches a
    ''' demand. For example, min 300, max 900 and demand 600 give slope 6 and duty cycle 50. A flat
    ''' line has no answer, so NaN is returned.
    ''' </summary>
    Private Function GetDutyCycleFromDemand(ByVal demand As Double) As Double
        Dim slope As Double = (_pwmMax - _pwmMin) / 100.0
        Dim yIntercept As Double = _pwmMin
        If slope = 0 Then
            Return Double.NaN
        End If
        Return Math.Round((demand - yIntercept) / slope, 0)
    End Function ' y = mx + b
    ''' <summary>
    ''' Demand on the current min-to-max line at a given duty cycle, rounded to a whole number.
    ''' </summary>
    Private Function GetDemandFromDutyCycle(ByVal dutyCycle As Double) As Double
        Dim slope As Double = (_pwmMax - _pwmMin) / 100.0
        Dim yIntercept As Double = _pwmMin
        Return Math.Round(slope * dutyCycle + yIntercept, 0)
    End Function ' y = mx + b
    ''' <summary>
    ''' Backup-only demand as a time plot: when slewing is on it rises from 0 to the demand over the
    ''' Cool slew value, then holds for 60 more units. For example, a Half slew gives points (0,0),
    ''' (0.5,D) and (60.5,D) with the axis ending at 60.5.
    ''' </summary>
    Private Sub PlotBackupOnlyData()
        If Not _isRunning Then : Exit Sub : End If

        Dim slewTime As Double = 0.0
        Dim ptIndex As Integer = 0
        Dim slewRate As Double = 0.0


        If _pgm.VSpdSlewRateOn Then
            slewRate = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Cool)
        End If

        AnalysisGraph.ChartArea.AxisX.Text = "Time (secs)"
        Dim backupLine As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)
        If slewRate > 0 Then
            backupLine.PointData.Length = 3
            backupLine.X(ptIndex) = slewTime
            backupLine.Y(ptIndex) = 0.0
            slewTime += slewRate
            ptIndex += 1
        Else
            backupLine.PointData.Length = 2
        End If
        backupLine.X(ptIndex) = slewTime
        backupLine.Y(ptIndex) = _pwmDemand

        slewTime += 60.0
        ptIndex += 1
        backupLine.X(ptIndex) = slewTime
        backupLine.Y(ptIndex) = _pwmDemand

        backupLine = Nothing

        AnalysisGraph.ChartArea.AxisX.Max = slewTime

    End Sub
    ''' <summary>
    ''' WPF counterpart of PlotBackupOnlyData with the same points.
    ''' </summary>
    Private Sub PlotWPFBackupOnlyData()
        If Not _isRunning Then : Exit Sub : End If

        Dim currentTime As Double = 0.0
        Dim slewTime As Double = 0.0

        If _pgm.VSpdSlewRateOn Then
            slewTime = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Cool)
        End If

        WPFGraph.XAxisTitle = "Time (secs)"
        Dim series As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
        Dim data As New List(Of System.Drawing.PointF)
        If slewTime > 0 Then
            data.Add(New PointF(currentTime, 0.0))
            currentTime += slewTime
        End If
        data.Add(New PointF(currentTime, _pwmDemand))
        currentTime += 60.0
        data.Add(New PointF(currentTime, _pwmDemand))

        series.ItemsSource = data

        WPFGraph.ChartView.AxisX.Max = currentTime

    End Sub
    ''' <summary>
    ''' Converts the program's slew setting for a mode into a time value (0, 0.25, 0.5 or 1.0). For
    ''' the Off mode a Quarter setting returns a fixed 1.0; any other Off setting reuses the slew of
    ''' the current thermostat mode. That lookup accepts only a bare Cool, Heat, EM or HP value, so
    ''' it must be called before any modifier bits are ORed into _tstatMode.
    ''' </summary>
    Private Function GetProfileSlewRate(ByVal mode As Profile.Profile_Slew_Rate_Mode) As Double
        If mode = Profile.Profile_Slew_Rate_Mode.Off Then
            If _pgm.SlewRate(Profile.Profile_Slew_Rate_Mode.Off) = UserMemory.Slew_Rate.Quarter Then
                Return 1.0
            End If
            Select Case _tstatMode
                Case TStatMode.Cool
                    mode = Profile.Profile_Slew_Rate_Mode.Cool
                Case TStatMode.Heat
                    mode = Profile.Profile_Slew_Rate_Mode.Heat
                Case TStatMode.EM
                    mode = Profile.Profile_Slew_Rate_Mode.EM
                Case TStatMode.HP
                    mode = Profile.Profile_Slew_Rate_Mode.HP
                Case Else
                    Throw New Exception("Unexpected TStat Mode during Off Slew Rate calculation")
            End Select
        End If
        Select Case _pgm.SlewRate(mode)
            Case UserMemory.Slew_Rate.None
                Return 0.0
            Case UserMemory.Slew_Rate.Quarter
                Return 0.25
            Case UserMemory.Slew_Rate.Half
                Return 0.5
            Case UserMemory.Slew_Rate.Full
                Return 1.0
            Case Else
                Throw New Exception("Cool slew rate was set to an unsupported value")
        End Select
    End Function

#Region "TSTAT ANALYSIS"
    '---Members
    Private ReadOnly Property TStatZoneFactor(ByVal zone As UserMemory.Multiplier_K_Zone) As Double
        Get
            ' No zone scaling (1.0) when G is active or is the master line; otherwise the
            ' ZoneFactors entry for the stored zone setting.
            If (_gLine OrElse _pgm.LineG = UserMemory.Line_Master_Mode.Master) Then
                Return 1.0
            End If
            Return ZoneFactors(_pgm.MultKZone(zone))
        End Get
    End Property
    Private ReadOnly Property TStatCoolDemand() As Double
        Get
            ' The initial Tap A is always replaced by the branch below.
            Dim coolDemandTap = UserMemory.Tap.A
            ' Cool demand reads the delay tap only for HeatpumpCool with VspdCool taps; otherwise
            ' it reads the cool tap.
            If _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool AndAlso _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdCool Then
                coolDemandTap = GetTapFromPosition(DelayTap)
            Else
                coolDemandTap = GetTapFromPosition(CoolTap)
            End If
            Return _pgm.ProperDemand(_pgm.Demand(coolDemandTap, UserMemory.Demand_Mode.TstatCool))
        End Get
    End Property
    Private ReadOnly Property TStatHPDemand() As Double
        Get
            Dim hpTap = UserMemory.Tap.A
            ' Heat pump demand reads the delay tap when either HeatpumpCool or VspdHP taps is set;
            ' otherwise it reads the cool tap.
            If _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool OrElse _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdHP Then
                hpTap = GetTapFromPosition(DelayTap)
            Else
                hpTap = GetTapFromPosition(CoolTap)
            End If
            Return _pgm.ProperDemand(_pgm.Demand(hpTap, UserMemory.Demand_Mode.TstatHeatpump))
        End Get
    End Property
    Private ReadOnly Property TStatBackupDemand() As Double
        Get
            Return _pgm.ProperDemand(_pgm.Demand(GetTapFromPosition(HeatTap), UserMemory.Demand_Mode.TstatBackup))
        End Get
    End Property
    Private ReadOnly Property TStatAltKEM() As Double
        Get
            ' The stored alternate KEM value is divided by 128, so a stored 128 gives 1.0 and 96
            ' gives 0.75.
            Return _pgm.Demand(GetTapFromPosition(HeatTap), UserMemory.Demand_Mode.TstatKEM) / 128.0
        End Get
    End Property
    Private ReadOnly Property TStatAltK2SpdLo() As Double
        Get
            ' Alternate low-speed multiplier from the cool tap, scaled like TStatAltKEM.
            Return _pgm.Demand(GetTapFromPosition(CoolTap), UserMemory.Demand_Mode.TstatKLow) / 128.0
        End Get
    End Property
    Private ReadOnly Property TStatSelectedProfile() As Profile.Profile_Type
        Get
            ' The delay tap picks one of profiles A to D; any other position throws.
            Select Case DelayTap
                Case FieldSelectPosition.A
                    Return Profile.Profile_Type.Profile_A
                Case FieldSelectPosition.B
                    Return Profile.Profile_Type.Profile_B
                Case FieldSelectPosition.C
                    Return Profile.Profile_Type.Profile_C
                Case FieldSelectPosition.D
                    Return Profile.Profile_Type.Profile_D
                Case Else
                    Throw New Exception("Unsupported Field Select Position for selecting profile")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same step order as the variable-speed path: tap warnings, run state, then the mode and
    ''' demand only when running, and last the report.
    ''' </summary>
    Private Sub PerformTStatAnalysis()

        'verify taps
        VerifyTaps()
        CalcIsRunning()
        'Calc TStat Mode
        If (_isRunning) Then
            AnalyzeTStatMode()
        End If
        OutputTStatAnalysis()
    End Sub
    ''' <summary>
    ''' Chooses the thermostat mode by priority. EM comes first (or forced EM without R), then W for
    ''' heat, then Y1 or Y2 for cool or heat pump, else fan only. It then picks the profile, sets
    ''' the slews and runs the matching demand calculation. Fan mode leaves _tstatProfile unchanged,
    ''' and the report prints "None" for it.
    ''' </summary>
    Private Sub AnalyzeTStatMode()
        'Get mode and determine profile
        If _emLine OrElse (_pgm.ForcedEMMode AndAlso Not _rLine) Then
            _tstatMode = TStatMode.EM
            _tstatProfile = Profile.Profile_Type.EM
        ElseIf _wLine Then 'HEAT
            _tstatMode = TStatMode.Heat
            If _pgm.ProfileSelectFieldMode = 1 Then ' Non-Standard(Set)
                _tstatProfile = Profile.Profile_Type.Heat
            ElseIf _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool OrElse _
                   _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdHP Then
                _tstatProfile = Profile.Profile_Type.Profile_A
            Else
                _tstatProfile = TStatSelectedProfile
            End If
        ElseIf _y1Line OrElse _y2Line Then ' COOL or HP
            ' Heat pump is chosen when O is on under a Standard O function or off under a
            ' NonStandard one; AndAlso binds tighter than OrElse, so each pair is tested as a
            ' unit.
            If _pgm.LineO = UserMemory.Function_Mode.Standard AndAlso _oLine OrElse _
                _pgm.LineO = UserMemory.Function_Mode.NonStandard AndAlso Not _oLine Then
                _tstatMode = TStatMode.HP
            Else
                _tstatMode = TStatMode.Cool
            End If
            'get profile
            If _pgm.ProfileSelectFieldMode = 0 Then 'Standard(Field)
                _tstatProfile = Profile.Profile_Type.Heat
            ElseIf _pgm.VSpdAlternateW = UserMemory.Alternate_W_Mode.HeatpumpCool OrElse _
                   _pgm.FieldSelectTaps = UserMemory.Field_Select_Tap.VspdHP Then
                _tstatProfile = Profile.Profile_Type.Profile_A
            Else
                _tstatProfile = TStatSelectedProfile
            End If
        Else 'FAN_ONLY
            _tstatMode = TStatMode.Fan
        End If
        Select Case _tstatMode
            Case TStatMode.EM
                ' The slews are read here while _tstatMode still holds only its base bit, which
                ' the Off branch of GetProfileSlewRate needs; the Calc methods below add the
                ' modifier bits afterwards.
                _tstatOnSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.EM)
                _tstatOffSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Off)
                CalcTStatEMDemand()
            Case TStatMode.Heat
                _tstatOnSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Heat)
                _tstatOffSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Off)
                CalcTStatHeatDemand()
            Case TStatMode.Cool
                _tstatOnSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Cool)
                _tstatOffSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Off)
                CalcTStatCoolDemand()
            Case TStatMode.HP 'HP
                _tstatOnSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.HP)
                _tstatOffSlew = GetProfileSlewRate(Profile.Profile_Slew_Rate_Mode.Off)
                CalcTStatHPDemand()
            Case TStatMode.Fan
                _tstatOnSlew = 0.0
                _tstatOffSlew = 0.0
                CalcTStatFanModeDemand()
        End Select
    End Sub
    ''' <summary>
    ''' Fan-only demand is the cool table demand times the T adjust factor times KAir, capped at
    ''' DemandMax.
    ''' </summary>
    Private Sub CalcTStatFanModeDemand()
        _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.T_AdjFactor)
        _kFactors.Add(Multiplier_K_Factor.Air, _pgm.MultK(Multiplier_K_Factor.Air))
        _tstatFullCapacity = TStatCoolDemand * _adjFactor * _kFactors(Multiplier_K_Factor.Air)
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub
    ''' <summary>
    ''' EM demand starts from the backup table with the EM zone and G adjust. Without heat pump
    ''' auxiliary heat it is compared with the heat pump table, using the HP zone and W2 adjust. The
    ''' larger demand wins, ties going to the heat pump table, and only the winner's zone and adjust
    ''' are recorded. KComb applies unless the alternate-W mode is CombHPCool. KEM, or the alternate
    ''' KEM, is applied last before clipping.
    ''' </summary>
    Private Sub CalcTStatEMDemand()
        Dim kZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.EM)
        Dim adjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.G_AdjFactor)
        Dim emDmnd As Double = TStatBackupDemand * kZone * adjFactor

        If _pgm.HeatPumpAuxiliaryHeat Then 'Heat Line ONLY(Contact Closed) 'NOT USING HEAT PUMP DEMAND
            _tstatFullCapacity = emDmnd
            _kZones.Add(Multiplier_K_Zone.EM, kZone)
            _adjFactor = adjFactor
        Else 'Checking Heat Pump Table
            Dim hpKZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.HeatPump)
            Dim hpAdjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.W2_AdjFactor)
            Dim hpDmnd As Double = TStatHPDemand * hpKZone * hpAdjFactor
            ' GreaterOf is set so the report says the demand came from the larger of heat pump and
            ' backup.
            _tstatMode = _tstatMode Or TStatMode.GreaterOf
            If emDmnd > hpDmnd Then 'Choose Backup Table
                _tstatFullCapacity = emDmnd
                _kZones.Add(Multiplier_K_Zone.EM, kZone)
                _adjFactor = adjFactor
            Else  'Choose Heat Pump Table
                _tstatFullCapacity = hpDmnd
                _kZones.Add(Multiplier_K_Zone.HeatPump, hpKZone)
                _adjFactor = hpAdjFactor
            End If
            If _pgm.VSpdAlternateW <> UserMemory.Alternate_W_Mode.CombHPCool Then
                _kFactors.Add(Multiplier_K_Factor.Comb, _pgm.MultK(Multiplier_K_Factor.Comb))
                _tstatFullCapacity *= _kFactors(Multiplier_K_Factor.Comb)
            End If
        End If
        'get kem
        If _pgm.AltKMultipliers Then
            _kFactors.Add(Multiplier_K_Factor.EM, TStatAltKEM)
            _tstatMode = _tstatMode Or TStatMode.Alt
        Else 'if Not AltEM
            _kFactors.Add(Multiplier_K_Factor.EM, _pgm.MultK(Multiplier_K_Factor.EM))
        End If
        _tstatFullCapacity *= _kFactors(Multiplier_K_Factor.EM)
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub
    ''' <summary>
    ''' Heat demand follows the same comparison as EM demand, but it uses the Heat zone and compares
    ''' with the heat pump table only when auxiliary heat is off and a Y or EM line is active. No
    ''' KEM is applied.
    ''' </summary>
    Private Sub CalcTStatHeatDemand()
        Dim kZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.Heat)
        Dim adjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.G_AdjFactor)
        Dim heatDmnd As Double = TStatBackupDemand * kZone * adjFactor

        If _pgm.HeatPumpAuxiliaryHeat OrElse Not (_y1Line Or _y2Line Or _emLine) Then 'Soley Heat Contact is closed or Heat Pump and Emergency Heat are off
            _tstatFullCapacity = heatDmnd
            _kZones.Add(Multiplier_K_Zone.Heat, kZone)
            _adjFactor = adjFactor
        Else 'Checking Heat Pump Table
            Dim hpKZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.HeatPump)
            Dim hpAdjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.W2_AdjFactor)
            Dim hpDmnd As Double = TStatHPDemand * hpKZone * hpAdjFactor
            _tstatMode = _tstatMode Or TStatMode.GreaterOf
            If heatDmnd > hpDmnd Then
                _tstatFullCapacity = heatDmnd
                _kZones.Add(Multiplier_K_Zone.Heat, kZone)
                _adjFactor = adjFactor
            Else
                _tstatFullCapacity = hpDmnd
                _kZones.Add(Multiplier_K_Zone.HeatPump, hpKZone)
                _adjFactor = hpAdjFactor
            End If
            If _pgm.VSpdAlternateW <> UserMemory.Alternate_W_Mode.CombHPCool Then
                _kFactors.Add(Multiplier_K_Factor.Comb, _pgm.MultK(Multiplier_K_Factor.Comb))
                _tstatFullCapacity *= _kFactors(Multiplier_K_Factor.Comb)
            End If
        End If

        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub
    ''' <summary>
    ''' Cool demand takes the humidity path when BK is off and the cool zone factor is at least 1.0.
    ''' That path records the zone and KHum and uses the Y adjust; otherwise only the YH adjust
    ''' applies. Y1 with Y2 then applies K2SpdHi, and Y1 alone applies K2SpdLo or its alternate
    ''' value. Y2 alone adds no speed factor and is reported as 1Spd.
    ''' </summary>
    Private Sub CalcTStatCoolDemand()
        Dim kZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.Cool)
        If Not _bkLine AndAlso kZone >= 1.0 Then 'use KHUM and KZONE
            Dim kHUM As Double = 1.0
            _kZones.Add(Multiplier_K_Zone.Cool, kZone)
            _tstatHiHum = True
            _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.Y_AdjFactor)
            kHUM = _pgm.MultK(Multiplier_K_Factor.Hum)
            _kFactors.Add(Multiplier_K_Factor.Hum, kHUM)
            _tstatFullCapacity = TStatCoolDemand * _adjFactor * _kZones(Multiplier_K_Zone.Cool) * kHUM
        Else 'NO KHUM/KZONE
            _tstatHiHum = False
            _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.YH_AdjFactor)
            _tstatFullCapacity = TStatCoolDemand * _adjFactor
        End If
        'Expressing speed (1 or 2)
        If _y1Line Then 'first speed
            If _y2Line Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdHi
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdHi, _pgm.MultK(UserMemory.Multiplier_K_Factor.TwoSpdHi))
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdHi)
            ElseIf _pgm.AltKMultipliers Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo Or TStatMode.Alt
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdLo, TStatAltK2SpdLo)
                _tstatMode = _tstatMode Or TStatMode.Alt
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdLo)
            Else 'not 2spd Alt
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdLo, _pgm.MultK(UserMemory.Multiplier_K_Factor.TwoSpdLo))
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdLo)
            End If
        End If
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub
    ''' <summary>
    ''' Heat pump demand always uses the HP zone and the Y adjust with no humidity factor, then the
    ''' same speed multipliers as cooling.
    ''' </summary>
    Private Sub CalcTStatHPDemand()
        _tstatHiHum = False
        _kZones.Add(Multiplier_K_Zone.HeatPump, TStatZoneFactor(UserMemory.Multiplier_K_Zone.HeatPump))
        _adjFactor = GetAdjustFactor(Demand_Adjust_Factor.Y_AdjFactor)
        _tstatFullCapacity = TStatHPDemand * _adjFactor * _kZones(UserMemory.Multiplier_K_Zone.HeatPump)
        'Expressing speed (1 or 2)
        If _y1Line Then 'first speed
            If _y2Line Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdHi
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdHi, _pgm.MultK(UserMemory.Multiplier_K_Factor.TwoSpdHi))
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdHi)
            ElseIf _pgm.AltKMultipliers Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo Or TStatMode.Alt
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdLo, TStatAltK2SpdLo)
                _tstatMode = _tstatMode Or TStatMode.Alt
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdLo)
            Else 'not 2spd Alt
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo
                _kFactors.Add(UserMemory.Multiplier_K_Factor.TwoSpdLo, _pgm.MultK(UserMemory.Multiplier_K_Factor.TwoSpdLo))
                _tstatFullCapacity *= _kFactors(UserMemory.Multiplier_K_Factor.TwoSpdLo)
            End If
        End If
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' Heat pump table demand with the HP zone and W2 adjust, the same product CalcTStatEMDemand
    ''' and CalcTStatHeatDemand build inline.
    ''' </summary>
    Private Function CalcTStatAdjustedHPDemand() As Double
        Dim kZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.HeatPump)
        Dim adjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.W2_AdjFactor)
        Return TStatHPDemand * kZone * adjFactor

    End Function
    ''' <summary>
    ''' Backup table demand with the EM zone and G adjust, matching the EM value compared in
    ''' CalcTStatEMDemand.
    ''' </summary>
    Private Function CalcTStatAdjustedBackupDemand() As Double
        Dim kZone As Double = TStatZoneFactor(UserMemory.Multiplier_K_Zone.EM)
        Dim adjFactor As Double = GetAdjustFactor(Demand_Adjust_Factor.G_AdjFactor)
        Return TStatBackupDemand * kZone * adjFactor
    End Function
    ''' <summary>
    ''' Prints the thermostat report: running state, mode, inputs, test mode, profile, then either
    ''' the full capacity alone (fan) or the profile stages in time order around it, followed by the
    ''' factors and slews.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        _sbAnalysis.AppendLine("Thermostat Mode")
        OutputRunningState()
        If _isRunning Then
            OutputTStatMode()

            OutputAllModelInputs()

            If _isRunning AndAlso (AdjustTap = FieldSelectPosition.D) Then
                Select Case _pgm.TestMode
                    Case UserMemory.Test_Mode.Torque70
                        _sbAnalysis.AppendLine("TEST MODE: 70% Torque")
                    Case UserMemory.Test_Mode.Torque68
                        _sbAnalysis.AppendLine("TEST MODE: Freeze Torque")
                    Case UserMemory.Test_Mode.Blink
                        _sbAnalysis.AppendLine("TEST MODE: Blink")
                End Select
            End If
            If _tstatMode = TStatMode.Fan Then
                _sbAnalysis.AppendLine("Profile: None")
            Else
                _sbAnalysis.AppendLine("Profile: " & _tstatProfile.ToString)
            End If
            ' Stages are printed in run order: pre-run, short-run, full capacity, then the
            ' off-delay.
            If _tstatMode And TStatMode.Fan Then
                OutputTStatFullCapacity()
            Else
                'display pre-run
                OutputTStatProfileStage(_tstatProfile, Profile.Profile_Run.Pre_Run)
                'display short-run
                OutputTStatProfileStage(_tstatProfile, Profile.Profile_Run.Short_Run)
                OutputTStatFullCapacity()
                'display off delay
                OutputTStatProfileStage(_tstatProfile, Profile.Profile_Run.Off_Delay)
            End If

            OutputAffectingFactors()

            _sbAnalysis.AppendFormat("Slew Rate ON: {0:F2} Mins", _tstatOnSlew)
            _sbAnalysis.AppendLine()
            _sbAnalysis.AppendFormat("Slew Rate OFF: {0:F2} Mins", _tstatOffSlew)
            _sbAnalysis.AppendLine()
        End If
    End Sub


    ''' <summary>
    ''' Prints the four field-select positions and the active lines; " None" is printed only when
    ''' every line is off, because each active line clears it.
    ''' </summary>
    Private Sub OutputAllModelInputs()
        'Output Input Rotary Switches
        _sbAnalysis.AppendFormat("Field Selects: Cool-{0} Heat-{1} Delay-{2} Adjust-{3}", _
                                       CoolTap.ToString, HeatTap.ToString, _
                                       DelayTap.ToString, AdjustTap.ToString)
        _sbAnalysis.AppendLine()

        Dim noneStr As String = " None" : _sbAnalysis.Append("Line Inputs:")
        If _gLine Then : noneStr = String.Empty : _sbAnalysis.Append(" G") : End If
        If _bkLine Then : noneStr = String.Empty : _sbAnalysis.Append(" BK/PWM") : End If
        If _wLine Then : noneStr = String.Empty : _sbAnalysis.Append(" W/W1") : End If
        If _rLine Then : noneStr = String.Empty : _sbAnalysis.Append(" R") : End If
        If _emLine Then : noneStr = String.Empty : _sbAnalysis.Append(" EM/W2") : End If
        If _oLine Then : noneStr = String.Empty : _sbAnalysis.Append(" O") : End If
        If _y1Line Then : noneStr = String.Empty : _sbAnalysis.Append(" Y1") : End If
        If _y2Line Then : noneStr = String.Empty : _sbAnalysis.Append(" Y/Y2") : End If
        _sbAnalysis.AppendLine(noneStr)
    End Sub
    ''' <summary>
    ''' Stage demand as a percentage of the whole part of full capacity. For example, 812.7 becomes
    ''' 812, and byte 8 (56%) gives 454.72, rounded to 455. With BK active the byte is read one
    ''' index lower (byte 0 stays at index 0) and the result is not rounded, so byte 8 gives 812 ×
    ''' 50 / 100 = 406. Bytes beyond the table throw IndexOutOfRangeException.
    ''' </summary>
    Private Function GetRealStageDemandFromByte(ByVal demandByte As Byte) As Double
        If _bkLine Then
            If demandByte > 0 Then
                Return Int(_tstatFullCapacity) * ProfileDemands(demandByte - 1) / 100
            Else
                Return Int(_tstatFullCapacity) * ProfileDemands(demandByte) / 100
            End If
        End If
        Return Math.Round(Int(_tstatFullCapacity) * ProfileDemands(demandByte) / 100)
    End Function
    ''' <summary>
    ''' In heat pump mode a stage is left out when its heat pump run mode is Full_Value and line O
    ''' is not NonStandard. It reads the run modes from the Profiles structure that RefreshStageData
    ''' fills.
    ''' </summary>
    Private Function IsStageSkipped(ByVal stage As Profile.Profile_Run) As Boolean
        'cycles skipped if in heat pump mode and off delay is not active
        If _tstatMode And TStatMode.HP Then
            If _pgm.Profiles.HeatPumpRunMode(stage) = Profile.Profile_Heat_Pump_Run_Mode.Full_Value AndAlso _
               _pgm.LineO <> UserMemory.Function_Mode.NonStandard Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub OutputTStatProfileStage(ByVal profile As Profile.Profile_Type, ByVal stage As Profile.Profile_Run)
        'Pre-Run Time, Demand
        Dim stageSpecs As ECM_Objects.Profile.ProfileRun5P0 = _pgm.Profiles.Item(profile).Run(stage)
        ' The stored time code is an index into ProfileTimes, so a code above 15 throws.
        Dim RunDuration As Double = ProfileTimes(CInt(stageSpecs.Time))

        ' Stages that are skipped or have zero duration produce no line in the report.
        If Not IsStageSkipped(stage) AndAlso (RunDuration > 0) Then
            Dim stageName As String = "Unknown"
            Select Case stage
                Case ECM_Objects.Profile.Profile_Run.Pre_Run
                    stageName = "Pre-Run"
                Case ECM_Objects.Profile.Profile_Run.Short_Run
                    stageName = "Short-Run"
                Case ECM_Objects.Profile.Profile_Run.Off_Delay
                    stageName = "Off-Delay"
            End Select
            Dim stageDemand As Double = GetRealStageDemandFromByte(stageSpecs.Demand)
            ' A demand byte of 0 means the stage keeps the previous level: 0 for pre-run, the
            ' pre-run demand for short-run and full capacity for the off-delay.
            If stageSpecs.Demand = 0 Then
                stageDemand = GetPreviousStageDemand(profile, stage)
            End If

            _sbAnalysis.AppendFormat("{0}: = {1:F1} {2} for {3:F2} Min", stageName, stageDemand, UnitConverter.UnitString(GetDemandUnits), RunDuration)
            _sbAnalysis.AppendLine()
        End If
        stageSpecs = Nothing
    End Sub
    ''' <summary>
    ''' Demand a stage inherits when its own byte is 0. Short-run takes the pre-run demand, the
    ''' off-delay takes the full capacity, and pre-run, like any other stage, gets 0.
    ''' </summary>
    Private Function GetPreviousStageDemand(ByVal profile As Profile.Profile_Type, ByVal stage As Profile.Profile_Run)
        Dim prof As ECM_Objects.Profile = _pgm.Profiles.Item(profile)
        Select Case stage
            Case ECM_Objects.Profile.Profile_Run.Pre_Run
                Return 0.0
            Case ECM_Objects.Profile.Profile_Run.Short_Run
                Return GetRealStageDemandFromByte(prof.Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand)
            Case ECM_Objects.Profile.Profile_Run.Off_Delay
                Return _tstatFullCapacity
        End Select
        prof = Nothing
        Return 0.0
    End Function

    ''' <summary>
    ''' Prints the full-capacity demand, marking and explaining a value clipped at DemandMax.
    ''' </summary>
    Private Sub OutputTStatFullCapacity()
        Dim clipStr As String = String.Empty
        If _isClipped Then : clipStr = "+" : End If
        _sbAnalysis.AppendFormat("Full-Capacity = {0}{1:F1} {2}", clipStr, _tstatFullCapacity, UnitConverter.UnitString(GetDemandUnits))
        _sbAnalysis.AppendLine()
        If (_isClipped) Then : _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)") : End If
    End Sub
    ''' <summary>
    ''' Writes the mode line by testing base bits in the order Fan, EM, Heat, HP, Cool. Speed
    ''' variants are matched most specific first: the LoAlt mask also contains every bit of the
    ''' plain Lo mask, so it must be tested before Lo.
    ''' </summary>
    Private Sub OutputTStatMode()
        'see what adjust is and put in +adj/-adj
        Dim adjustStr As String = String.Empty
        If AdjustTap = FieldSelectPosition.B Then
            adjustStr = " + adj"
        ElseIf AdjustTap = FieldSelectPosition.C Then
            adjustStr = " - adj"
        End If
        'Put Mode of analysis

        If _tstatMode And TStatMode.Fan Then
            _sbAnalysis.Append("Mode: Fan Only")
        ElseIf _tstatMode And TStatMode.EM Then
            _sbAnalysis.Append("Mode: Emergency")
            If _tstatMode And TStatMode.GreaterOf Then
                _sbAnalysis.Append(" from > of HP/BACK")
            Else
                _sbAnalysis.Append(" from Backup Table")
            End If
            If _tstatMode And TStatMode.Alt Then
                _sbAnalysis.Append(" Alt KEM")
            End If
        ElseIf _tstatMode And TStatMode.Heat Then
            _sbAnalysis.Append("Mode: Heat")
            If _tstatMode And TStatMode.GreaterOf Then
                _sbAnalysis.Append(" from > of HP/BACK")
            Else
                _sbAnalysis.Append(" from Backup Table")
            End If
        ElseIf _tstatMode And TStatMode.HP Then
            _sbAnalysis.Append("Mode: HP")
            If _tstatHiHum Then
                _sbAnalysis.Append(" HiHum")
            End If
            If (_tstatMode And TStatMode.HP_2SpdHi) = TStatMode.HP_2SpdHi Then
                _sbAnalysis.Append(" 2SpdHi")
            ElseIf (_tstatMode And TStatMode.HP_2SpdLoAlt) = TStatMode.HP_2SpdLoAlt Then
                _sbAnalysis.Append(" 2SpdLo Alt")
            ElseIf (_tstatMode And TStatMode.HP_2SpdLo) = TStatMode.HP_2SpdLo Then
                _sbAnalysis.Append(" 2SpdLo")
            Else
                _sbAnalysis.Append(" 1Spd")
            End If
        ElseIf _tstatMode And TStatMode.Cool Then
            _sbAnalysis.Append("Mode: Cool")
            If _tstatHiHum Then
                _sbAnalysis.Append(" HiHum")
            Else
                _sbAnalysis.Append(" LoHum")
            End If
            If (_tstatMode And TStatMode.Cool_2SpdHi) = TStatMode.Cool_2SpdHi Then
                _sbAnalysis.Append(" 2SpdHi")
            ElseIf (_tstatMode And TStatMode.Cool_2SpdLoAlt) = TStatMode.Cool_2SpdLoAlt Then
                _sbAnalysis.Append(" 2SpdLo Alt")
            ElseIf (_tstatMode And TStatMode.Cool_2SpdLo) = TStatMode.Cool_2SpdLo Then
                _sbAnalysis.Append(" 2SpdLo")
            Else
                _sbAnalysis.Append(" 1Spd")
            End If
        End If
        _sbAnalysis.AppendLine(adjustStr)
    End Sub

    ''' <summary>
    ''' Flat line at full capacity from time 0 to 5, with the X axis ending at 4.
    ''' </summary>
    Private Sub PlotTStatFanOnly()

        If Not _isRunning Then : Exit Sub : End If

        Dim CoolLine As C1.Win.C1Chart.ChartDataSeries = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(0)

        CoolLine.PointData.Clear()
        CoolLine.PointData.Add(New System.Drawing.PointF(0.0, _tstatFullCapacity))
        CoolLine.PointData.Add(New System.Drawing.PointF(5.0, _tstatFullCapacity))

        AnalysisGraph.ChartArea.AxisX.Max = 4
        AnalysisGraph.ChartArea.AxisY.Max = _pgm.DemandMax

    End Sub
    ''' <summary>
    ''' WPF counterpart of PlotTStatFanOnly.
    ''' </summary>
    Private Sub PlotWPFTStatFanOnly()

        If Not _isRunning Then : Exit Sub : End If

        Dim CoolSeries As C1.WPF.C1Chart.DataSeries = WPFGraph.ChartData.Children(0)
        Dim data As New List(Of PointF)
        data.Add(New PointF(0.0, _tstatFullCapacity))
        data.Add(New PointF(5.0, _tstatFullCapacity))

        CoolSeries.ItemsSource = data

        WPFGraph.ChartView.AxisX.Max = 4
        WPFGraph.ChartView.AxisY.Max = _pgm.DemandMax

    End Sub
    ''' <summary>
    ''' Returns (duration, demand) for a stage of the current profile, or (-1, -1) when its time
    ''' code is 0 or the stage is skipped; the plotters treat a negative X as a hidden stage. A
    ''' demand byte of 0 yields Y 0 here, which the plotters draw as a hold at the previous demand.
    ''' </summary>
    Private Function GetStagePoint(ByVal stage As Profile.Profile_Run)
        Dim data As New System.Drawing.PointF(-1, -1)
        Dim profPts As Profile.ProfileRun5P0 = _pgm.Profiles.Item(_tstatProfile).Run(stage)
        If profPts.Time <> 0 AndAlso Not IsStageSkipped(stage) Then
            data.X = ProfileTimes(CInt(profPts.Time))
            data.Y = GetRealStageDemandFromByte(profPts.Demand)
        End If
        profPts = Nothing
        Return data
    End Function
    ''' <summary>
    ''' Duration of a stage read from the program passed in, through the same ProfileTimes table.
    ''' </summary>
    Public Function GetProfileRunTime(ByVal E_E As ECM_Objects.UserMemoryDECStar, ByVal profile As Profile.Profile_Type, ByVal runState As Profile.Profile_Run) As Single
        Return ProfileTimes(E_E.ProfileTime(profile, runState))
    End Function
    ''' <summary>
    ''' Reads the demand byte from the program passed in but scales it with this analyzer's full
    ''' capacity and BK state. Passing the Short to the Byte parameter and returning the Double
    ''' result as Short are implicit conversions that throw OverflowException when out of range.
    ''' </summary>
    Public Function GetProfileRunDemand(ByVal E_E As ECM_Objects.UserMemoryDECStar, ByVal profile As Profile.Profile_Type, ByVal runState As Profile.Profile_Run, Optional ByVal UsePercents As Boolean = False) As Short
        Dim profileDemand As Short = E_E.ProfileDemand(profile, runState)
        Return GetRealStageDemandFromByte(profileDemand)
    End Function

    ''' <summary>
    ''' Refresh the Profiles sub-structure because previous analysis may have changed it.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshStageData()

        'pre-run
        If Not refreshed Then
            ' Copies the time and demand of every stage for profile indices 0 to 5, and then the
            ' heat pump run modes, from the program's flat accessors into the Profiles structure.
            ' GetStagePoint, OutputTStatProfileStage and IsStageSkipped read that structure.
            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(0, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(0, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(1, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(1, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(2, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(2, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(3, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(3, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(4, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(4, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Pre_Run).Time = _
                _pgm.ProfileTime(5, Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Pre_Run).Demand = _
                _pgm.ProfileDemand(5, Profile.Profile_Run.Pre_Run)

            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(0, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(0, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(1, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(1, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(2, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(2, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(3, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(3, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(4, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(4, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Short_Run).Time = _
                _pgm.ProfileTime(5, Profile.Profile_Run.Short_Run)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Short_Run).Demand = _
                _pgm.ProfileDemand(5, Profile.Profile_Run.Short_Run)

            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(0, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(0).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(0, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(1, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(1).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(1, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(2, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(2).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(2, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(3, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(3).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(3, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(4, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(4).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(4, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Off_Delay).Time = _
                _pgm.ProfileTime(5, Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.Item(5).Run(Profile.Profile_Run.Off_Delay).Demand = _
                _pgm.ProfileDemand(5, Profile.Profile_Run.Off_Delay)

            _pgm.Profiles.HeatPumpRunMode(Profile.Profile_Run.Pre_Run) = _
                _pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.HeatPumpRunMode(Profile.Profile_Run.Off_Delay) = _
                _pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.HeatPumpRunMode(Profile.Profile_Run.Short_Run) = _
                _pgm.ProfileHeatPumpRunMode(Profile.Profile_Run.Short_Run)
            refreshed = True
        End If
    End Sub
    Private Sub PlotTStatProfileData()

        If Not _isRunning Then : Exit Sub : End If

        ' Layout is suspended while the series and axes change and resumed at the end.
        AnalysisGraph.SuspendLayout()
        'Take each stage and determine time/demand coordinate for actual stage demand
        Dim stageData As New List(Of System.Drawing.PointF)
        Dim timeSlew As Single = 2.0F
        ' Must run before GetStagePoint, which reads the Profiles structure that this fills on
        ' first use.
        RefreshStageData()
        'get run stage data (in order by heat run, short run, then OFF-delay) while keeping track of max demand
        stageData.Add(GetStagePoint(Profile.Profile_Run.Pre_Run))
        stageData.Add(GetStagePoint(Profile.Profile_Run.Short_Run))
        ' Placeholder for index 2, replaced below by the full-capacity hold. Its length becomes
        ' the largest of 2, the pre-run and the short-run durations, so pre-run 1.0 with short-run
        ' 7.5 gives 7.5 and two hidden stages give 2.
        stageData.Add(New PointF(-1, -1)) 'dead band
        stageData.Add(GetStagePoint(Profile.Profile_Run.Off_Delay))
        'timeSlew will be changed to furthest demand change slew delay
        timeSlew = Math.Max(Math.Max(timeSlew, stageData(0).X), Math.Max(stageData(1).X, stageData(2).X))
        'Last point is standby, it occurs after all slew downs
        stageData(2) = New PointF(timeSlew, _tstatFullCapacity)

        'Plot stage data points on graph
        With AnalysisGraph
            .YAxisTitle = String.Format("Demand ({0})", UnitConverter.UnitString(GetDemandUnits))
            With .ChartArea
                ' The Y axis ends 10% above DemandMax so a demand at the cap stays visible.
                .AxisY.Max = _pgm.DemandMax * 1.1F
                .AxisY.AutoMajor = True
                .AxisY.AutoMinor = True
            End With
            SetChartData(stageData)

        End With

        AnalysisGraph.ResumeLayout()
    End Sub


    ''' <summary>
    ''' WPF counterpart of PlotTStatProfileData. It reads the Profiles structure as it stands and
    ''' does not call RefreshStageData.
    ''' </summary>
    Private Sub PlotWPFTStatProfileData()

        If Not _isRunning Then : Exit Sub : End If


        'Take each stage and determine time/demand coordinate for actual stage demand
        Dim stageData As New List(Of System.Drawing.PointF)
        Dim timeSlew As Single = 2.0F
        'get run stage data (in order by heat run, short run, then OFF-delay) while keeping track of max demand
        stageData.Add(GetStagePoint(Profile.Profile_Run.Pre_Run))
        stageData.Add(GetStagePoint(Profile.Profile_Run.Short_Run))
        stageData.Add(New PointF(-1, -1)) 'dead band
        stageData.Add(GetStagePoint(Profile.Profile_Run.Off_Delay))
        'timeSlew will be changed to furthest demand change slew delay
        timeSlew = Math.Max(Math.Max(timeSlew, stageData(0).X), Math.Max(stageData(1).X, stageData(2).X))
        'Last point is standby, it occurs after all slew downs
        stageData(2) = New PointF(timeSlew, _tstatFullCapacity)

        'Plot stage data points on graph
        With WPFGraph
            .YAxisTitle = String.Format("Demand ({0})", UnitConverter.UnitString(GetDemandUnits))
            .ChartView.AxisY.Max = _pgm.DemandMax * 1.1F
            SetWPFChartData(stageData)

        End With


    End Sub
    ''' <summary>
    ''' Draws the profile as a demand-over-time line on C1 series 0, starting at the origin. For
    ''' each of the four stages (pre-run, short-run, full capacity, off-delay) it ramps from the
    ''' previous demand toward the stage demand. It shades the stage's alarm zone and moves the time
    ''' offset forward by the stage length. After the stages it ramps down to zero over the off slew
    ''' and sets the X axis to the total time.
    ''' </summary>
    Private Sub SetChartData(ByVal stageData As List(Of System.Drawing.PointF))
        Dim curSlewRate As Single
        Dim curTimeOffset As Single = 0.0F
        Dim curDemand As Single = 0.0F
        Dim lastDemand As Single = 0F

        With AnalysisGraph.ChartGroups.Group0.ChartData
            .SeriesList(1).PointData.Clear()

            Dim curPointIndex As Integer
            With .SeriesList(0)
                .PointData.Clear()
                .PointData.Add(New System.Drawing.PointF(0.0F, 0.0F))
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL} " & ECM_Objects.UnitConverter.UnitString(GetDemandUnits)

                For inStage As Integer = 0 To 3 ' Pre-Run, Short-Run, DeadBand, Standby
                    Dim slewTimerPoint As System.Drawing.PointF = stageData(inStage)
                    ' A hidden stage (negative X) hides its alarm zone, whose index matches the
                    ' stage index, and adds no time.
                    If slewTimerPoint.X < 0 Then
                        AnalysisGraph.ChartArea.PlotArea.AlarmZones(inStage).Visible = False
                    ElseIf slewTimerPoint.Y > 0 Then
                        If inStage = 3 Then
                            ' Ramp time grows with the target demand itself, not the step from the
                            ' previous stage. For example, a demand of 600 with slew 0.5 and full
                            ' output 1000 takes 600 × 0.5 / 750 = 0.4.
                            curSlewRate = CalculateSlewRate(slewTimerPoint.Y, _tstatOffSlew, _pgm.GetFullOutput())
                        Else
                            curSlewRate = CalculateSlewRate(slewTimerPoint.Y, _tstatOnSlew, _pgm.GetFullOutput())
                        End If
                        curDemand = CalculateActualStageDemand(lastDemand, curSlewRate, slewTimerPoint.Y, slewTimerPoint.X)
                        ' If the ramp outlasts the stage, the line ends partway up and an alert
                        ' point marks the demand that was not reached. Otherwise a point at the
                        ' end of the ramp and a point at the end of the stage form the plateau.
                        If curSlewRate > slewTimerPoint.X Then
                            .PointData.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, curDemand)) 'This is the slew next line past
                            SetAlertPoint(New PointF(curTimeOffset + slewTimerPoint.X, slewTimerPoint.Y)) 'add peak alert point
                            lastDemand = curDemand
                        Else
                            .PointData.Add(New System.Drawing.PointF(curTimeOffset + curSlewRate, curDemand)) 'this is the rounding point 
                            ' On the full-capacity stage a middle point on the plateau is added,
                            ' and its index becomes the target of the first point style.
                            If inStage = 2 Then
                                Dim popoutPosX As Single = (curTimeOffset * 2 + curSlewRate + slewTimerPoint.X) / 2
                                curPointIndex = .PointData.Add(New System.Drawing.PointF(popoutPosX, curDemand)) 'This is the pop-out
                                AnalysisGraph.ChartGroups(0).ChartData.PointStylesList(0).PointIndex = curPointIndex
                            End If
                            .PointData.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, curDemand)) 'This is the constant demand point
                            lastDemand = curDemand
                        End If
                        ShowStageZone(inStage, curTimeOffset, curTimeOffset + slewTimerPoint.X) 'show timer
                        curTimeOffset += slewTimerPoint.X
                    Else
                        ' A stage with zero demand holds the previous demand for its whole length.
                        .PointData.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, lastDemand)) 'For Deadband
                        ShowStageZone(inStage, curTimeOffset, curTimeOffset + slewTimerPoint.X)
                        curTimeOffset += slewTimerPoint.X
                    End If
                Next
                ' The off slew value is used directly as the ramp-down time.
                curTimeOffset += _tstatOffSlew
                .PointData.Add(New System.Drawing.PointF(curTimeOffset, 0.0F))

                'create line for shortrun rounding label
                'Find round point
                Dim roundPoint As System.Drawing.PointF = .PointData(curPointIndex)

                'slide it off from original point of demand   
                roundPoint.X += curTimeOffset * 0.005F
                ' A copy of the marked point, shifted right by 0.5% of the total time, is inserted
                ' after it and given the second point style. If the full-capacity stage never
                ' reached its plateau, the index is still 0 and the copy is made from the origin
                ' point.
                .PointData.Insert(curPointIndex + 1, roundPoint)
                AnalysisGraph.ChartGroups(0).ChartData.PointStylesList(1).PointIndex = curPointIndex + 1

                With AnalysisGraph.ChartArea.AxisX
                    .Max = curTimeOffset
                    .Min = 0.0
                    .UnitMajor = 2
                    .UnitMinor = 0.5
                End With
            End With
        End With

    End Sub

    ''' <summary>
    ''' WPF counterpart of SetChartData that builds the same point list. It assigns the list to
    ''' series 0 at the end, sets no point styles or alert zones here and clears series 1 first.
    ''' </summary>
    Private Sub SetWPFChartData(ByVal stageData As List(Of System.Drawing.PointF))

        Dim curSlewRate As Single
        Dim curTimeOffset As Single = 0.0F
        Dim curDemand As Single = 0.0F
        Dim lastDemand As Single = 0F
        With WPFGraph.ChartData
            Dim stagedatapts As C1.WPF.C1Chart.DataSeries = .Children(1)
            stagedatapts.ItemsSource = New List(Of PointF)

            Dim curPointIndex As Integer
            Dim series As C1.WPF.C1Chart.DataSeries = .Children(0)
            series.ItemsSource = New List(Of PointF)

            Dim data As New List(Of PointF)
            data.Add(New System.Drawing.PointF(0.0F, 0.0F))
            series.ToolTip = "Time: {#XVAL} minutes, Demand: {#YVAL} " & ECM_Objects.UnitConverter.UnitString(GetDemandUnits)

            For inStage As Integer = 0 To 3 ' Pre-Run, Short-Run, DeadBand, Standby
                Dim slewTimerPoint As System.Drawing.PointF = stageData(inStage)
                If Not slewTimerPoint.X < 0 Then
                    If slewTimerPoint.Y > 0 Then
                        If inStage = 3 Then
                            curSlewRate = CalculateSlewRate(slewTimerPoint.Y, _tstatOffSlew, _pgm.GetFullOutput())
                        Else
                            curSlewRate = CalculateSlewRate(slewTimerPoint.Y, _tstatOnSlew, _pgm.GetFullOutput())
                        End If
                        curDemand = CalculateActualStageDemand(lastDemand, curSlewRate, slewTimerPoint.Y, slewTimerPoint.X)
                        If curSlewRate > slewTimerPoint.X Then
                            data.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, curDemand)) 'This is the slew next line past
                            SetWPFAlertPoint(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, slewTimerPoint.Y)) 'add peak alert point
                            lastDemand = curDemand
                        Else
                            data.Add(New System.Drawing.PointF(curTimeOffset + curSlewRate, curDemand)) 'this is the rounding point 
                            If inStage = 2 Then
                                Dim popoutPosX As Single = (curTimeOffset * 2 + curSlewRate + slewTimerPoint.X) / 2
                                data.Add(New System.Drawing.PointF(popoutPosX, curDemand)) 'This is the pop-out
                                curPointIndex = data.Count - 1
                            End If
                            data.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, curDemand)) 'This is the constant demand point
                            lastDemand = curDemand
                        End If
                        ShowWPFStageZone(inStage, curTimeOffset, curTimeOffset + slewTimerPoint.X) 'show timer
                        curTimeOffset += slewTimerPoint.X
                    Else
                        data.Add(New System.Drawing.PointF(curTimeOffset + slewTimerPoint.X, lastDemand)) 'For Deadband
                        ShowWPFStageZone(inStage, curTimeOffset, curTimeOffset + slewTimerPoint.X)
                        curTimeOffset += slewTimerPoint.X
                    End If
                End If
            Next
            curTimeOffset += _tstatOffSlew
            data.Add(New System.Drawing.PointF(curTimeOffset, 0.0F))

            'create line for shortrun rounding label
            'Find round point
            Dim roundPoint As PointF = data(curPointIndex)


            'slide it off from original point of demand   
            roundPoint.X += curTimeOffset * 0.005F
            data.Insert(curPointIndex + 1, roundPoint)

            With WPFGraph.ChartView.AxisX
                .Max = curTimeOffset
                .Min = 0.0
                .MajorUnit = 2
                .MinorUnit = 0.5
            End With

            series.ItemsSource = data
            series = Nothing
        End With

    End Sub

    ''' <summary>
    ''' Demand reached at the end of a stage. If the ramp time exceeds the stage length, the demand
    ''' is interpolated from the current demand toward the target, so ramping 0 to 600 over 0.4 but
    ''' stopping at 0.25 gives 375. Otherwise the stage target is returned.
    ''' </summary>
    Private Function CalculateActualStageDemand(ByVal curDmnd As Single, ByVal slewRate As Single, ByVal runDmnd As Single, ByVal runTime As Single) As Single
        If slewRate > runTime Then
            'return demand at end of run time
            'y2 = (y3-y1)/x1*x2 + y1
            Return (runDmnd - curDmnd) / slewRate * runTime + curDmnd
        Else
            Return runDmnd
        End If
    End Function
    ''' <summary>
    ''' Despite its name, returns the time needed to ramp to the desired demand: demand × slew
    ''' setting / (0.75 × full output). A zero demand or zero slew gives 0, meaning an immediate
    ''' step.
    ''' </summary>
    Private Function CalculateSlewRate(ByVal desiredDmnd As Single, ByVal slewRateSelected As Single, ByVal maxOutput As Single) As Single
        If desiredDmnd = 0F OrElse slewRateSelected = 0F Then
            Return 0F
        Else
            Return desiredDmnd * slewRateSelected / (0.75 * maxOutput)
        End If
    End Function
    ''' <summary>
    ''' Shows the alarm zone for a stage and sets its extents to the stage's start and end times on
    ''' the X axis.
    ''' </summary>
    Private Sub ShowStageZone(ByVal inStage As Integer, ByVal timeStart As Single, ByVal timeStop As Single)
        With AnalysisGraph.ChartArea.PlotArea
            .AlarmZones(inStage).Visible = True
            .AlarmZones(inStage).NearExtent = timeStart
            .AlarmZones(inStage).FarExtent = timeStop
        End With
    End Sub
    Private Sub ShowWPFStageZone(ByVal inStage As Integer, ByVal timeStart As Single, ByVal timeStop As Single)
        With WPFGraph.ChartView
        End With
    End Sub
#End Region
#End Region

End Class
