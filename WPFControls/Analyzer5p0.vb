' Analyzes a 5P0 user-memory program against the current field-select taps and line inputs,
' writing a summary and an analysis text and plotting the result on either a C1 Win chart or a WPF
' chart. PerformAnalysis or PerformManualAnalysis resets the shared state and writes the program
' basics, then dispatches on SelectedMode to the variable-speed or thermostat path. Each path
' checks the taps, decides whether the unit runs, computes demand and writes its report. The
' computed fields (PWM range, backup and demand, thermostat mode flags, full capacity, slew rates,
' K-factor dictionaries) are then read by ConfigureGraph, so an analysis must run before graphing.
' Lookup tables map profile time indices to minutes, profile demand indices to table entries, and
' zone indices to multipliers.
Imports System.Drawing

Public Class Analyzer5p0
    Inherits Analyzer


#Region " Constants "
    ''' <summary>
    ''' Full-scale duty cycle in percent. It is both the X-axis limit of the PWM graph and the
    ''' divisor that turns a duty cycle or a profile-table entry into a fraction, so 40 against 100
    ''' gives 0.4.
    ''' </summary>
    Private Const MaxDutyCycle As Double = 100

    Private Const Precision As Integer = 0

    ''' <summary>
    ''' Indexes into the chart's series list. Series 0 carries the configured demand line or profile
    ''' curve. Series 1 carries the vertical marker at the current PWM duty cycle, and thermostat
    ''' plots clear it as a hidden series.
    ''' </summary>
    Private Const ConfigSeries As Integer = 0
    Private Const PWMStateSeries As Integer = 1
#End Region


#Region " Profile Data "
    ''' <summary>
    ''' Minutes for each profile time index, so a stored index of 3 means 1 minute and 12 means 7.5
    ''' minutes. Index 0 gives 0, which the stage output and the plot treat as a stage that does not
    ''' run. An index above 15 throws.
    ''' </summary>
    Private ReadOnly ProfileTimes As Single() = {0, 0.5, 0.75, 1, 1.25, 1.5, 2, 2.5, 3, 3.5, 4, 5, 7.5, 10, 12.5, 15}
    ''' <summary>
    ''' Indexed by a profile stage's demand field. GetRealStageDemandFromByte divides the entry by
    ''' MaxDutyCycle and scales full capacity with it, so each entry acts as a percentage of full
    ''' capacity.
    ''' </summary>
    Private ReadOnly ProfileDemands As Byte() = {100, &H0, &HD, &H13, &H19, &H1F, &H26, &H2C, &H32, &H38, &H3F, &H45, &H4B, &H52, &H58, &H5E}
#End Region


#Region " K Zones "
    ''' <summary>
    ''' Zone multipliers indexed by the program's K-zone setting. They step by about one eighth,
    ''' from 0.13 at index 0 to 2.0 at index 15, and index 7 is the neutral 1.0. TStatZoneFactor
    ''' reads this table only when G is off and LineG is not Master.
    ''' </summary>
    Private ReadOnly ZoneFactors As Double() = {0.13, 0.25, 0.38, 0.5, 0.63, 0.75, 0.88, 1.0, 1.13, 1.25, 1.38, 1.5, 1.63, 1.75, 1.88, 2.0}
#End Region


#Region " EEProm File Info "
    ''' <summary>
    ''' Set once RefreshStageData has copied the profile times, demands and run modes into
    ''' _pgm.Profiles, so that copy happens at most once per analyzer instance.
    ''' </summary>
    Private refreshed As Boolean = False
#End Region


#Region " Backing Fields "
    ''' <summary>
    ''' Typed view of the program being analyzed. Every calculation reads its settings from here,
    ''' and the UserMem setter assigns it.
    ''' </summary>
    Protected _pgm As ECM_Objects.UserMemory5P0

    ''' <summary>
    ''' _isRunning is written only by CalcIsRunning and gates all demand output and plotting.
    ''' _activatingLines records which line flags made the unit run, for the text report.
    ''' </summary>
    Private _isRunning As Boolean = False
    Private _activatingLines As OptoGroup1Flags = OptoGroup1Flags.None

    ''' <summary>
    ''' _adjFactor is the adjust-tap multiplier last applied, and 1.0 means none. _kFactors and
    ''' _kZones record each K multiplier and zone factor used, so OutputAffectingFactors can list
    ''' the ones that differ from 1.0; some calculations also read their values back. Entries go in
    ''' with Add, so each key may be added only once per analysis, which is why both analyses clear
    ''' them first.
    ''' </summary>
    Private _adjFactor As Double = 1.0
    Private _kFactors As New Dictionary(Of ECM_Objects.UserMemory.Multiplier_K_Factor, Double)
    Private _kZones As New Dictionary(Of ECM_Objects.UserMemory.Multiplier_K_Zone, Double)

#Region " PWM Mode "
    ''' <summary>
    ''' Outputs of the variable-speed path: the demand at 0% and at 100% duty cycle, the demand at
    ''' the current PWM state, the reported mode, the demand source and the backup demand.
    ''' CalcVSpdMode must set _pwmSource before the demand-source methods read it.
    ''' </summary>
    Private _pwmMin As Double = 0
    Private _pwmMax As Double = 0
    Private _pwmDemand As Double = 0
    Private _pwmMode As PWMMode = PWMMode.VSpdHeat
    Private _pwmSource As PWMDemandSource = PWMDemandSource.MinMax
    Private _pwmBackup As Double = 0
#End Region

#Region " T-Stat Mode "
    ''' <summary>
    ''' Outputs of the thermostat path: a flag combination describing the mode and its modifiers,
    ''' the full-capacity demand, the humidity choice, the profile in use, and the on and off slew
    ''' rates in minutes.
    ''' </summary>
    Private _tstatMode As TStatMode = TStatMode.Unknown
    Private _tstatFullCapacity As Double = 0
    Private _tstatHiHum As Boolean = False
    Private _tstatProfile As ECM_Objects.Profile.Profile_Type = Nothing
    Private _tstatOnSlew As Double = 0
    Private _tstatOffSlew As Double = 0
#End Region

    ''' <summary>
    ''' True when the last computed demand was reduced to the program's DemandMax. It adds the '+'
    ''' marker and the clip legend to the text output.
    ''' </summary>
    Private _isClipped As Boolean = False
#End Region


#Region " Constructors "
    ''' <summary>
    ''' Forwards all arguments to the base constructor. No state of its own is set here, so every
    ''' field keeps its declared default until an analysis runs.
    ''' </summary>
    Protected Friend Sub New(pgm As ECM_Objects.UserMemory5P0, Optional appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub
#End Region


#Region " Public Properties "
    ''' <summary>
    ''' The getter returns the typed program. The setter casts with CType, so assigning a UserMemory
    ''' that is not a UserMemory5P0 throws InvalidCastException instead of storing it.
    ''' </summary>
    Public Overrides Property UserMem() As ECM_Objects.UserMemory

        Get
            Return _pgm
        End Get
        Protected Set(value As ECM_Objects.UserMemory)
            _pgm = CType(value, ECM_Objects.UserMemory5P0)
        End Set
    End Property
#End Region


#Region " Optimal Analysis "
    ''' <summary>
    ''' Rebuilds both text buffers from scratch and resets the adjust and K-factor state. This reset
    ''' is needed because the demand methods add dictionary keys and would throw on a second Add of
    ''' the same key. The summary is always written first; the method stops early with a note if
    ''' there is no program or the power is off. Only after those checks does it run the
    ''' mode-specific analysis, which also sets the fields that ConfigureGraph plots.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        _adjFactor = 1

        _kFactors.Clear()
        _kZones.Clear()

        ' Without a program every later step would dereference _pgm, so both buffers get a message
        ' and the method returns.
        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")

            Exit Sub
        End If

        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        ' Heat-pump run modes for the three stages are read straight from the program accessors,
        ' not from the _pgm.Profiles copy that RefreshStageData fills.
        _sbSummary.Append("HP Pre-Run: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Pre_Run).ToString)
        _sbSummary.Append("HP Short-Run: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Short_Run).ToString)
        _sbSummary.Append("HP Off-Delay: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Off_Delay).ToString)

        'Inserted on 4/30/2015 due to AFS mod to wpf analyzer
        If _pgm.RegMode = ECM_Objects.UserMemory.RegulationMode.AirFlowSensing Then
            ' In airflow-sensing mode the summary shows AirflowDemandMax, otherwise DemandMax.
            ' GetDemandUnits throws InvalidEnumArgumentException for any regulation mode other
            ' than ExternalInput or AirFlowSensing, so such a program fails here.
            _sbSummary.AppendFormat("Max Demand: {0:F1} {1}", _pgm.AirflowDemandMax, ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
        Else
            _sbSummary.AppendFormat("Max Demand: {0:F1} {1}", _pgm.DemandMax, ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
        End If

        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        ' DevBoxMode.None and any unlisted mode get the same not-supported text, and no demand
        ' fields are recomputed.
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

#End Region



    ''' <summary>
    ''' Same flow as PerformAnalysis except in variable-speed mode, where the PWM range comes from
    ''' the fixed tap formulas in PWMMin and PWMMax instead of the program's demand tables.
    ''' Thermostat mode runs the identical analysis.
    ''' </summary>
    Public Overrides Sub PerformManualAnalysis()
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        _adjFactor = 1

        _kFactors.Clear()
        _kZones.Clear()

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")

            Exit Sub
        End If

        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        _sbSummary.Append("HP Pre-Run: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Pre_Run).ToString)
        _sbSummary.Append("HP Short-Run: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Short_Run).ToString)
        _sbSummary.Append("HP Off-Delay: ").AppendLine(_pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Off_Delay).ToString)

        'Inserted on 4/30/2015 due to AFS mod to wpf analyzer
        If _pgm.RegMode = ECM_Objects.UserMemory.RegulationMode.AirFlowSensing Then
            _sbSummary.AppendFormat("Max Demand: {0:F1} {1}", _pgm.AirflowDemandMax, ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
        Else
            _sbSummary.AppendFormat("Max Demand: {0:F1} {1}", _pgm.DemandMax, ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
        End If

        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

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
    End Sub

#Region " Common Logic "
    ''' <summary>
    ''' Checks taps per the proper functionality of then model.
    ''' </summary>
    ''' <remarks>
    ''' Note: Checking for invalid tap A is done in the common function
    ''' <para>Only R line model check is invalid taps of B</para>
    ''' </remarks>
    Private Sub VerifyTaps()
        ' Only writes warnings and never stops the analysis. With R on, tap C on heat, delay or
        ' adjust is flagged when EM is also on. With R off and EM on, the same tap C warning
        ' appears unless the program forces EM mode. With R and EM both off, tap B on any of the
        ' four taps is flagged.
        If _rLine Then
            If _emLine Then
                If HeatTap = FieldSelectPosition.C _
                    OrElse DelayTap = FieldSelectPosition.C _
                    OrElse AdjustTap = FieldSelectPosition.C Then
                    _sbAnalysis.AppendLine("Invalid Taps: Tap C is uncertain")
                    _sbAnalysis.AppendLine()
                End If
            End If
        Else
            If _emLine Then
                If HeatTap = FieldSelectPosition.C _
                    OrElse DelayTap = FieldSelectPosition.C _
                    OrElse AdjustTap = FieldSelectPosition.C Then
                    If Not _pgm.ForcedEMMode Then
                        _sbAnalysis.AppendLine("Invalid Taps: Tap C is uncertain")
                        _sbAnalysis.AppendLine()
                    End If
                End If
            Else
                If CoolTap = FieldSelectPosition.B _
                    OrElse HeatTap = FieldSelectPosition.B _
                    OrElse DelayTap = FieldSelectPosition.B _
                    OrElse AdjustTap = FieldSelectPosition.B Then
                    _sbAnalysis.AppendLine("Invalid Taps: Tab B cannot be set without R Line")
                    _sbAnalysis.AppendLine()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a field-select position to the program's tap index used by the Demand lookups. Any
    ''' position other than A to D throws, which aborts the analysis in progress.
    ''' </summary>
    Private Function GetTapFromPosition(pos As FieldSelectPosition) As ECM_Objects.UserMemory.Tap
        Select Case pos
            Case FieldSelectPosition.A
                Return ECM_Objects.UserMemory.Tap.Tap_A
            Case FieldSelectPosition.B
                Return ECM_Objects.UserMemory.Tap.Tap_B
            Case FieldSelectPosition.C
                Return ECM_Objects.UserMemory.Tap.Tap_C
            Case FieldSelectPosition.D
                Return ECM_Objects.UserMemory.Tap.Tap_D
            Case Else
                Throw New Exception("Unsupported Tap Position for analysis")
        End Select
    End Function

    ''' <summary>
    ''' Tap B selects the level-2 adjust byte and tap C the level-1 byte for the given adjust
    ''' category. Taps A and D give no adjustment. For example, tap B with a stored byte of 2
    ''' returns 1.13, which the report later shows as +13%.
    ''' </summary>
    Private Function GetAdjustFactor(adjFactor As ECM_Objects.UserMemory.Demand_Adjust_Factor) As Double
        If AdjustTap = FieldSelectPosition.B Then
            Return ConvertFactorFromByte(ECM_Objects.UserMemory.Demand_Level.Demand_Level_2, _pgm.AdjFactor(adjFactor, ECM_Objects.UserMemory.Demand_Level.Demand_Level_2))
        ElseIf AdjustTap = FieldSelectPosition.C Then
            Return ConvertFactorFromByte(ECM_Objects.UserMemory.Demand_Level.Demand_Level_1, _pgm.AdjFactor(adjFactor, ECM_Objects.UserMemory.Demand_Level.Demand_Level_1))
        End If

        Return 1.0
    End Function

    ''' <summary>
    ''' Byte 0 means no change. Bytes 1 to 3 give increasing steps whose direction depends on the
    ''' level: level 2 raises demand (1.1, 1.13, 1.15) and level 1 lowers it (0.9, 0.88, 0.85). Any
    ''' byte above 3 throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function ConvertFactorFromByte(level As ECM_Objects.UserMemory.Demand_Level, valueByte As Byte) As Double
        Select Case valueByte
            Case 0
                Return 1.0
            Case 1
                If level = ECM_Objects.UserMemory.Demand_Level.Demand_Level_2 Then
                    Return 1.1
                Else
                    Return 0.9
                End If
            Case 2
                If level = ECM_Objects.UserMemory.Demand_Level.Demand_Level_2 Then
                    Return 1.13
                Else
                    Return 0.88
                End If
            Case 3
                If level = ECM_Objects.UserMemory.Demand_Level.Demand_Level_2 Then
                    Return 1.15
                Else
                    Return 0.85
                End If
            Case Else
                Throw New ArgumentOutOfRangeException("Unexpected Adjustment Factor byte value")
        End Select
    End Function

    ''' <summary>
    ''' Units for every demand string and axis title: percent for external-input regulation and CFM
    ''' for airflow sensing. Other regulation modes throw, so every output path fails on them.
    ''' </summary>
    Private Function GetDemandUnits() As ECM_Objects.UnitConverter.UnitOfMeasure
        Select Case UserMem.RegMode
            Case ECM_Objects.UserMemory.RegulationMode.ExternalInput
                Return ECM_Objects.UnitConverter.UnitOfMeasure.Percent
            Case ECM_Objects.UserMemory.RegulationMode.AirFlowSensing
                Return ECM_Objects.UnitConverter.UnitOfMeasure.CFM
            Case Else
                Throw New ComponentModel.InvalidEnumArgumentException()
        End Select
    End Function

    ''' <summary>
    ''' Computes and stores _isRunning and _activatingLines from the line inputs. Manual operating
    ''' mode counts as running whenever power is on, since both callers check PowerOn first, and it
    ''' lists no activating lines. In Master mode G is required: with R on, G alone runs the unit;
    ''' with R off, G needs Y1; EM with G or Y1 also runs it. Non-Master mode accepts many single
    ''' lines when R is on and fixed pairs otherwise. Any other LineG setting throws.
    ''' </summary>
    Private Function CalcIsRunning() As Boolean
        'Lines on conditions moved to calc is running specific to 3P0
        'VS Alt W mode moved to VS specific logic to support 5P0
        _activatingLines = OptoGroup1Flags.None

        If _pgm.OpMode = ECM_Objects.UserMemory.OperatingMode.Manual Then
            'with manual mode all we care about is the power.
            _isRunning = True
        Else
            If _pgm.LineG = ECM_Objects.UserMemory.Line_Master_Mode.Master Then
                If _rLine Then
                    If _gLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.G
                Else
                    If _y1Line And _gLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.G Or OptoGroup1Flags.Y1
                End If

                If _emLine Then
                    If _gLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.EM Or OptoGroup1Flags.G
                    If _y1Line Then _activatingLines = _activatingLines Or OptoGroup1Flags.EM Or OptoGroup1Flags.Y1
                End If
            ElseIf _pgm.LineG = ECM_Objects.UserMemory.Line_Master_Mode.Non_Master Then
                ' With R on, each of G, EM, W, Y1 and Y2 counts on its own. The pairs below (O
                ' with W, G with Y1, BK with Y2) and EM alone count whether or not R is on.
                If _rLine Then
                    If _gLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.G
                    If _emLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.EM
                    If _wLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.W
                    If _y1Line Then _activatingLines = _activatingLines Or OptoGroup1Flags.Y1
                    If _y2Line Then _activatingLines = _activatingLines Or OptoGroup1Flags.Y2
                End If

                If _oLine And _wLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.O Or OptoGroup1Flags.W
                If _gLine And _y1Line Then _activatingLines = _activatingLines Or OptoGroup1Flags.G Or OptoGroup1Flags.Y1
                If _bkLine And _y2Line Then _activatingLines = _activatingLines Or OptoGroup1Flags.BK Or OptoGroup1Flags.Y2

                If _emLine Then _activatingLines = _activatingLines Or OptoGroup1Flags.EM

                ' When the program has no alternate-W mode and R is off, the R flag is always set.
                ' In that configuration the unit is reported as running with R even if no other
                ' line is on.
                If _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Alternate_W AndAlso _
                    _rLine = False Then _activatingLines = _activatingLines Or OptoGroup1Flags.R
            Else
                Throw New Exception("Line G must be Master or Non-Master, nothing else is supported")
            End If

            ' Running means at least one activating flag is set. The value is kept in _isRunning
            ' for the output and graph methods.
            _isRunning = Not (_activatingLines = OptoGroup1Flags.None)
        End If

        Return _isRunning
    End Function

    ''' <summary>
    ''' Lists the activating lines in a fixed order after the running marker. Each test is a bitwise
    ''' And, which VB treats as True when the result is non-zero. Manual mode prints the 'Running -
    ''' Activating Lines:' prefix with nothing after it, because no flags were set.
    ''' </summary>
    Private Sub OutputRunningState()
        If _isRunning = True Then
            _sbAnalysis.Append("Running - Activating Lines:")
            If _activatingLines And OptoGroup1Flags.G Then _sbAnalysis.Append(" G")
            If _activatingLines And OptoGroup1Flags.W Then _sbAnalysis.Append(" W/W1")
            If _activatingLines And OptoGroup1Flags.EM Then _sbAnalysis.Append(" EM/W2")
            If _activatingLines And OptoGroup1Flags.Y1 Then _sbAnalysis.Append(" Y1")
            If _activatingLines And OptoGroup1Flags.Y2 Then _sbAnalysis.Append(" Y2")
            If _activatingLines And OptoGroup1Flags.O Then _sbAnalysis.Append(" O")
            If _activatingLines And OptoGroup1Flags.R Then _sbAnalysis.Append(" R")
            If _activatingLines And OptoGroup1Flags.BK Then _sbAnalysis.Append(" BK/PWM")
            _sbAnalysis.AppendLine()
        Else
            _sbAnalysis.AppendLine("NOT Running")
        End If

    End Sub

    ''' <summary>
    ''' Writes only the factors that differ from 1.0, each as a signed whole percent: 1.13 prints
    ''' 'Adjust: +13%' and 0.88 prints '-12%'. Zones are listed before K factors.
    ''' </summary>
    Private Sub OutputAffectingFactors()
        Dim outputStr As String = "{0}: {1:+0;-0;0}%"
        If _adjFactor <> 1.0 Then
            _sbAnalysis.AppendFormat(outputStr, "Adjust", GetPercentChange(_adjFactor))
            _sbAnalysis.AppendLine()
        End If

        Dim line As String = String.Empty
        For Each item As KeyValuePair(Of ECM_Objects.UserMemory.Multiplier_K_Zone, Double) In _kZones
            If item.Value <> 1.0 Then
                Select Case item.Key
                    Case ECM_Objects.UserMemory.Multiplier_K_Zone.CoolZone
                        line = "Zone Cool"
                    Case ECM_Objects.UserMemory.Multiplier_K_Zone.EmergencyZone
                        line = "Zone EM"
                    Case ECM_Objects.UserMemory.Multiplier_K_Zone.HeatZone
                        line = "Zone Heat"
                    Case ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone
                        line = "Zone HP"
                End Select

                _sbAnalysis.AppendFormat(outputStr, line, GetPercentChange(item.Value))
                _sbAnalysis.AppendLine()
            End If
        Next

        For Each item As KeyValuePair(Of ECM_Objects.UserMemory.Multiplier_K_Factor, Double) In _kFactors
            If item.Value <> 1.0 Then
                Select Case item.Key
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor
                        line = "KComb"
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Humidity_Factor
                        line = "KHum"
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor
                        line = "KEM"
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Fan_Factor
                        line = "KFan"
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor
                        line = "K2SpdHi"
                    Case ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor
                        line = "K2SpdLo"
                End Select

                _sbAnalysis.AppendFormat(outputStr, line, GetPercentChange(item.Value))
                _sbAnalysis.AppendLine()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rounds to the nearest whole percent using .NET's default banker's rounding. For example,
    ''' 1.125 gives 12.5, which rounds to 12.
    ''' </summary>
    Private Function GetPercentChange(factor As Double) As Double
        Return Math.Round((factor - 1.0) * 100, 0)
    End Function

    ''' <summary>
    ''' Caps demand in place at the program's DemandMax and reports whether it did; for example,
    ''' 1200 against a maximum of 1000 becomes 1000 and returns True. Airflow-sensing programs are
    ''' also capped against DemandMax, not AirflowDemandMax.
    ''' </summary>
    Private Function ClipAtDemandMax(ByRef demand As Double) As Boolean
        If demand > _pgm.DemandMax Then
            demand = _pgm.DemandMax
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Raises a value in place to the backup demand floor. Only the greater-of plot uses it, since
    ''' there the PWM line cannot drop below backup.
    ''' </summary>
    Private Function ClipAtBackupDemand(ByRef demand As Double) As Boolean
        If demand < _pwmBackup Then
            demand = _pwmBackup
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Lets the base configure the chart, then plots only if the last analysis found the unit
    ''' running. Variable speed draws demand against duty cycle, or against time for backup-only.
    ''' Thermostat draws either a flat fan-only line or the profile curve. Everything plotted comes
    ''' from fields set by the last analysis call.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)

        If _isRunning Then
            If SelectedMode = DevBoxMode.VSPD Then
                ConfigurePWMGraph()

                'Configure the y-axis
                With AnalysisGraph.ChartArea
                    .AxisY.Text = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
                    .AxisY.AutoMax = False
                    .AxisY.Max = _pgm.DemandMax
                    .AxisY.AutoMajor = True
                    .AxisY.AutoMinor = True

                    .AxisX.Text = "Duty Cycle (%)"
                    .AxisX.Min = 0
                    .AxisX.Max = MaxDutyCycle
                    .AxisX.AutoMajor = True
                    .AxisX.AutoMinor = True
                End With

                ' Backup-only demand does not depend on duty cycle, so that plot replaces the X
                ' axis with time.
                If _pwmSource = PWMDemandSource.BackOnly Then
                    PlotBackupOnlyData()
                Else
                    PlotPWMGraphData()
                End If
            ElseIf SelectedMode = DevBoxMode.TSTAT Then
                ' Fan is tested as a flag bit. Every other thermostat mode plots the staged
                ' profile.
                If _tstatMode And TStatMode.Fan Then
                    ConfigureConstantLevelGraph()
                    PlotTStatFanOnly()
                Else
                    ConfigureTStatProfileGraph()
                    PlotTStatProfileData()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' WPF counterpart of the other ConfigureGraph overload, making the same decisions. Axis titles
    ''' are set on the graph wrapper and axis limits on its ChartView.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)

        If _isRunning Then
            If SelectedMode = DevBoxMode.VSPD Then
                ConfigureWPFPWMGraph()

                With WPFGraph
                    .YAxisTitle = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
                    .XAxisTitle = "Duty Cycle (%)"

                    With .ChartView
                        .AxisY.AutoMax = False
                        .AxisY.Max = _pgm.DemandMax
                        .AxisX.Min = 0
                        .AxisX.Max = MaxDutyCycle
                    End With
                End With

                If _pwmSource = PWMDemandSource.BackOnly Then
                    PlotWPFBackupOnlyData()
                Else
                    PlotWPFPWMGraphData()
                End If
            ElseIf SelectedMode = DevBoxMode.TSTAT Then
                If _tstatMode And TStatMode.Fan Then
                    ConfigureConstantLevelWPFGraph()
                    PlotWPFTStatFanOnly()
                Else
                    ConfigureTStatProfileWPFGraph()
                    PlotWPFTStatProfileData()
                End If
            End If
        End If
    End Sub


#End Region


#Region " Variable Speed Mode "
    ''' <summary>
    ''' Order matters. CalcVSpdMode chooses _pwmSource, which CalcVSpdDemandSources reads to decide
    ''' whether to apply the combination factor, and CalcVSpdDemand then combines the resulting min,
    ''' max and backup. When the unit is not running, only the report is written and the demand
    ''' fields keep their earlier values.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()
        VerifyTaps()

        If CalcIsRunning() Then
            CalcVSpdMode()
            'Line Selects field and timings
            CalcVSpdDemandSources()
            CalcVSpdDemand()
        End If

        OutputVSpdAnalysis()
    End Sub
    ''' <summary>
    ''' Same sequence as PerformVSpdAnalysis, but with the manual source calculation.
    ''' </summary>
    Private Sub PerformManualVSpdAnalysis()
        VerifyTaps()

        If CalcIsRunning() Then
            CalcVSpdMode()
            'Line Selects field and timings
            CalcManualVSpdDemandSources()
            CalcVSpdDemand()
        End If

        OutputVSpdAnalysis()
    End Sub

    ''' <summary>
    ''' Builds the backup demand and the PWM demand range. Each value is a tap's demand-table entry
    ''' converted by ProperDemand and multiplied by the cool adjust factor, then by the emergency K
    ''' factor, which is 1.0 unless EM is on. Which taps and table columns feed min and max depends
    ''' on the W and EM lines and the alternate-W mode. In greater-of mode both ends are also
    ''' multiplied by the combination factor.
    ''' </summary>
    Private Sub CalcVSpdDemandSources()
        Dim isInverted As Boolean

        'adjust factor is always cool
        _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Cool_Demand_Adjust_Factor)

        ' Emergency_Factor is always added, so the later lookups by that key cannot fail. With EM
        ' off it is 1.0 and leaves the demands unchanged.
        If _emLine Then
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, False))
        Else
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, 1.0)
        End If

        Dim newDemandByte As Short
        'Load the backup demand
        newDemandByte = _pgm.Demand(GetTapFromPosition(HeatTap), ECM_Objects.UserMemory.Demand_Mode.Backup_Demand)
        _pwmBackup = _pgm.ProperDemand(newDemandByte) * _adjFactor

        'Load PWM Min/Max
        _pwmMin = 0
        _pwmMax = 0
        ' AndAlso binds tighter than OrElse, so this reads: (neither W nor EM on) OrElse (no
        ' alternate W AndAlso W or EM on). In both cases min comes from the cool tap's
        ' All_Heat_Demand entry. Max comes from the Emergency_Demand entry of the delay tap under
        ' tap field select, otherwise of the cool tap.
        If _wLine = False AndAlso _emLine = False OrElse _
            _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Alternate_W AndAlso (_wLine OrElse _emLine) Then

            newDemandByte = _pgm.Demand(GetTapFromPosition(CoolTap), ECM_Objects.UserMemory.Demand_Mode.All_Heat_Demand)
            _pwmMin = _pgm.ProperDemand(newDemandByte) * _adjFactor

            If _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Tap_Field_Select Then
                newDemandByte = _pgm.Demand(GetTapFromPosition(DelayTap), ECM_Objects.UserMemory.Demand_Mode.Emergency_Demand)
            Else
                newDemandByte = _pgm.Demand(GetTapFromPosition(CoolTap), ECM_Objects.UserMemory.Demand_Mode.Emergency_Demand)
            End If
            _pwmMax = _pgm.ProperDemand(newDemandByte) * _adjFactor
        ElseIf _wLine OrElse _emLine Then
            If _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select Then
                'Min comes from cool/hp for alt changeover mode
                If _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Tap_Field_Select Then
                    newDemandByte = _pgm.Demand(GetTapFromPosition(CoolTap), ECM_Objects.UserMemory.Demand_Mode.All_Cooling_Demand)
                Else
                    newDemandByte = _pgm.Demand(GetTapFromPosition(DelayTap), ECM_Objects.UserMemory.Demand_Mode.All_Cooling_Demand)
                End If
                _pwmMin = _pgm.ProperDemand(newDemandByte) * _adjFactor

                'Max comes from Delay for this mode
                newDemandByte = _pgm.Demand(GetTapFromPosition(DelayTap), ECM_Objects.UserMemory.Demand_Mode.Low_Speed_1_Cooling_Demand)
                _pwmMax = _pgm.ProperDemand(newDemandByte) * _adjFactor
            ElseIf _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Fault_Tolerant_Changeover_Control Then
                'PWM Min/Max = backup demand if the backup is selected and Cool/HP doesn't equal backup
                _pwmMax = _pwmBackup
                ' Here max is the backup demand and min is backup scaled by the combination
                ' factor. A factor below 1.0 puts min below max; a factor above 1.0 is reordered
                ' by the swap below.
                _pwmMin = _pwmMax * _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, False)
            End If
        End If

        'Ensure Min is actually the min in situations where we use the backup being higher, or another zeroing out
        If _pwmMin > _pwmMax Then
            ' Swap so that min holds the smaller value while the factors are applied, and remember
            ' the swap in isInverted. For example, min 500 and max 300 become 300 and 500.
            Dim x As Double = _pwmMin
            _pwmMin = _pwmMax
            _pwmMax = x
            isInverted = True
        End If

        ' Only greater-of mode applies the combination factor to the PWM range. The factor is also
        ' recorded in _kFactors so the report shows it.
        If _pwmSource = PWMDemandSource.GreaterOf Then
            'create temp variable to avoid calling the function a second time
            Dim tempComb As Double = _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, False)
            _pwmMin *= tempComb
            _pwmMax *= tempComb

            'add to dictionary last to provide proper careting in the output string builder
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, tempComb)
        End If

        '3/23/2007 (GUI v2.0): updated demand range by multiplying gross demand with K-Emergency
        _pwmMin *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)
        ' The emergency factor scales min, max and backup alike. For example, a factor of 1.1
        ' turns 300, 500 and 400 into 330, 550 and 440.
        _pwmMax *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)

        _pwmBackup *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)

        'Un-invert the values so that backup can be higher than the pwm min/max
        If isInverted Then
            ' Restores the original order, so a range that came in descending, such as a
            ' backup-based min above max, stays descending after scaling.
            Dim x As Double = _pwmMin
            _pwmMin = _pwmMax
            _pwmMax = x
        End If
    End Sub

    ''' <summary>
    ''' Manual variant. Min and max come from the fixed formulas in PWMMin and PWMMax, not from the
    ''' demand tables, and are scaled only by the emergency factor. In greater-of mode the
    ''' combination factor is recorded for the report but does not multiply the range here. Backup
    ''' demand is computed as in the table-based variant.
    ''' </summary>
    Private Sub CalcManualVSpdDemandSources()

        ' These run before the adjust factor is set. PWMMin and PWMMax read only tap positions and
        ' lines, so the order does not affect their results.
        _pwmMin = PWMMin()
        _pwmMax = PWMMax()

        'adjust factor is always cool
        _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Cool_Demand_Adjust_Factor)

        If _emLine Then
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, False))
        Else
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, 1.0)
        End If

        Dim newDemandByte As Short
        'Load the backup demand
        newDemandByte = _pgm.Demand(GetTapFromPosition(HeatTap), ECM_Objects.UserMemory.Demand_Mode.Backup_Demand)
        _pwmBackup = _pgm.ProperDemand(newDemandByte) * _adjFactor

        If _pwmSource = PWMDemandSource.GreaterOf Then
            'create temp variable to avoid calling the function a second time
            Dim tempComb As Double = _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, False)
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, tempComb)
        End If

        '3/23/2007 (GUI v2.0): updated demand range by multiplying gross demand with K-Emergency
        _pwmMin *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)
        _pwmMax *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)
        _pwmBackup *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)

    End Sub

    'NOTE the following logic is identical to the logic performed in the software. This logic should remain unchanged unless the changes are verified.
    Private Function PWMMin() As Double
        ' Fixed formula. With G off the min is 0, and with G and W on it is 214. Otherwise it is
        ' 136.18 + 50 × (cool tap's numeric value) + 27.82 × (adjust tap's numeric value mod 2),
        ' except that cool values 3 and 4 give 0. For example, cool value 1 and adjust value 1
        ' give 136.18 + 50 + 27.82 = 214.
        Dim C As Double
        Dim M As Double
        Dim A As Double

        If _gLine Then
            If _wLine Then
                PWMMin = 214
            Else
                C = 136.18
                M = 50
                A = 27.82
                Dim _C As Integer = System.Convert.ToInt32(CoolTap)
                Dim _A As Integer = System.Convert.ToInt32(AdjustTap)
                _A = _A Mod 2
                If _C = 3 Or _C = 4 Then
                    PWMMin = 0
                Else
                    PWMMin = C + (_C * M) + (_A * A)
                End If
            End If
        Else
            PWMMin = 0
        End If

    End Function

    'NOTE the following logic is identical to the logic performed in the software. This logic should remain unchanged unless the changes are verified.
    Private Function PWMMax() As Double
        ' Fixed formula. It is 0 with G off and 214 with G and W on. Otherwise it is 1229.15 − 494
        ' × cool value + 109.85 × adjust value, with overrides: cool 3 gives 214 (241.82 when
        ' adjust is 2), cool 4 gives 560 (632.8 when adjust is 2), and cool 2 with adjust 2 gives
        ' 396.63. For example, cool 1 and adjust 1 give 845. Unlike PWMMin, the adjust value is
        ' not reduced mod 2.
        Dim C As Double
        Dim M As Double
        Dim A As Double

        If _gLine Then
            If _wLine Then
                PWMMax = 214
            Else
                C = 1229.15
                M = -494
                A = 109.85
                Dim _C As Integer = System.Convert.ToInt32(CoolTap)
                Dim _A As Integer = System.Convert.ToInt32(AdjustTap)

                If _C = 3 Then
                    If _A = 2 Then
                        PWMMax = 214 * 1.13
                    Else
                        PWMMax = 214
                    End If
                ElseIf _C = 4 Then
                    If _A = 2 Then
                        PWMMax = 632.8
                    Else
                        PWMMax = 560
                    End If
                ElseIf _C = 2 AndAlso _A = 2 Then
                    PWMMax = 351 * 1.13
                Else
                    PWMMax = C + (_C * M) + (_A * A)
                End If
            End If
        Else
            PWMMax = 0
        End If
    End Function

    ''' <summary>
    ''' Chooses how variable-speed demand is formed, in this priority order. No W or EM means plain
    ''' min/max. W with alternate W between cool and HP uses Cool/HP. The no-fault-tolerant
    ''' changeover mode uses Back/Comb. Auxiliary heat uses backup only, and anything else takes the
    ''' greater of PWM and backup. EM on then relabels the mode as emergency without changing the
    ''' source.
    ''' </summary>
    Private Sub CalcVSpdMode()
        'Parts are added in the format that analysis string will have so the additions are once A21726-07
        _pwmMode = PWMMode.VSpdHeat
        If _wLine = False AndAlso _emLine = False Then
            _pwmMode = PWMMode.VSpd
            _pwmSource = PWMDemandSource.MinMax
        ElseIf _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select And _wLine Then
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.HPCool
        ElseIf _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Fault_Tolerant_Changeover_Control Then
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.BackComb
        ElseIf _pgm.HeatPumpAuxiliaryHeat Then
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.BackOnly
        Else
            _pwmMode = PWMMode.VSpdHeat
            _pwmSource = PWMDemandSource.GreaterOf
        End If

        If _emLine Then _pwmMode = PWMMode.VSpdEmer
    End Sub

    ''' <summary>
    ''' Turns the source into a single demand. PWM-based sources interpolate the range at the
    ''' current duty cycle, backup-only uses backup directly, and greater-of takes the larger value
    ''' (PWM 400 against backup 450 gives 450). The result is then capped at DemandMax, and
    ''' _isClipped records whether the cap applied.
    ''' </summary>
    Private Sub CalcVSpdDemand()
        Select Case _pwmSource
            Case PWMDemandSource.MinMax, PWMDemandSource.HPCool, PWMDemandSource.BackComb
                _pwmDemand = CalcPWMDemand()
            Case PWMDemandSource.BackOnly
                _pwmDemand = _pwmBackup
            Case PWMDemandSource.GreaterOf
                Dim PWMDmnd As Double = CalcPWMDemand()
                _pwmDemand = Math.Max(PWMDmnd, _pwmBackup)
        End Select

        _isClipped = ClipAtDemandMax(_pwmDemand)
    End Sub

    ''' <summary>
    ''' Linear interpolation from min at 0% to max at 100%. For example, duty cycle 40 with min 300
    ''' and max 800 gives 0.4 × 500 + 300 = 500. A descending range interpolates downward.
    ''' </summary>
    Private Function CalcPWMDemand() As Double
        Return (PWMState / MaxDutyCycle) * (_pwmMax - _pwmMin) + _pwmMin
    End Function

    ''' <summary>
    ''' Writes the variable-speed report. The '+ adj' and '- adj' suffixes follow GetAdjustFactor's
    ''' tap B and tap C rule. Backup demand is printed only for the greater-of and backup-only
    ''' sources, and the affecting factors close the report.
    ''' </summary>
    Private Sub OutputVSpdAnalysis()
        _sbAnalysis.AppendLine("Variable Speed Mode")

        OutputRunningState()

        If _isRunning Then
            Dim strAdjust As String = String.Empty
            If AdjustTap = FieldSelectPosition.B Then
                strAdjust = " + adj"
            ElseIf AdjustTap = FieldSelectPosition.C Then
                strAdjust = " - adj"
            End If

            Select Case _pwmMode
                Case PWMMode.VSpd
                    _sbAnalysis.AppendLine("Mode: Cool" & strAdjust)
                Case PWMMode.VSpdHeat
                    _sbAnalysis.AppendLine("Mode: Heat" & strAdjust)
                Case PWMMode.VSpdEmer
                    _sbAnalysis.AppendLine("Mode: Emergency" & strAdjust)
            End Select

            OutputAllModelInputs()

            ' Test-mode text appears only with adjust tap D. Test modes other than the three
            ' listed print nothing.
            If _isRunning AndAlso AdjustTap = FieldSelectPosition.D Then
                Select Case _pgm.TestMode
                    Case ECM_Objects.UserMemory.Test_Mode.Seventy_Percent_allowed_Torque : _sbAnalysis.AppendLine("TEST MODE: 70% Torque")
                    Case ECM_Objects.UserMemory.Test_Mode.Blink
                        _sbAnalysis.AppendLine("TEST MODE: Blink")
                    Case ECM_Objects.UserMemory.Test_Mode.Freeze_in_place
                        _sbAnalysis.AppendLine("TEST MODE: Freeze Torque")
                    Case Else
                        'Not Supported
                End Select
            End If

            If _pwmSource = PWMDemandSource.GreaterOf OrElse _pwmSource = PWMDemandSource.BackOnly Then
                _sbAnalysis.AppendLine(String.Format("Backup Demand: {0:F0} {1}", _pwmBackup, ECM_Objects.UnitConverter.UnitString(GetDemandUnits)))
            End If

            Dim strClip As String = String.Empty

            If _isClipped Then strClip = "+"
            ' The min/max and demand lines are written unless adjust tap D is set together with a
            ' test mode other than none or Blink.
            If AdjustTap <> FieldSelectPosition.D OrElse _
               _pgm.TestMode = ECM_Objects.UserMemory.Test_Mode.No_test_mode_selected OrElse _
               _pgm.TestMode = ECM_Objects.UserMemory.Test_Mode.Blink Then

                If _pwmSource = PWMDemandSource.MinMax OrElse _
                    _pwmSource = PWMDemandSource.HPCool OrElse _
                    _pwmSource = PWMDemandSource.BackComb OrElse _
                    _pwmSource = PWMDemandSource.GreaterOf Then

                    _sbAnalysis.AppendLine(String.Format("PWM Min: {0:F0} {2}, Max: {1:F0} {2}",
                                                         _pwmMin, _pwmMax, ECM_Objects.UnitConverter.UnitString(GetDemandUnits)))
                    _sbAnalysis.AppendFormat("Demand = {0}{1:F0} {2} by {3}",
                                             strClip, _pwmDemand, ECM_Objects.UnitConverter.UnitString(GetDemandUnits), GetVSpdSourceStr)
                    _sbAnalysis.AppendLine()
                    If _isClipped Then _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)")
                ElseIf _pwmSource = PWMDemandSource.BackOnly Then
                    _sbAnalysis.AppendFormat("Demand = {0}{1:F0} {2} by {3}",
                                             strClip, _pwmDemand, ECM_Objects.UnitConverter.UnitString(GetDemandUnits), GetVSpdSourceStr)
                    _sbAnalysis.AppendLine()
                    If _isClipped Then _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)")
                Else
                    _sbAnalysis.AppendLine("PWM N/A")
                End If
            End If

            OutputAffectingFactors()
        End If
    End Sub

    ''' <summary>
    ''' Short label for the report's 'by' clause. An unknown source gives an empty string.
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
    ''' Draws demand against duty cycle for the PWM-based sources. In greater-of mode each end is
    ''' first raised to backup; then both ends are capped at DemandMax, and the break points are
    ''' placed with GetDutyCycleFromDemand on the unclipped range. Example: range 200 to 800, backup
    ''' 400 and DemandMax 700 give low 400 and high 700, so the points are (0,400), (33,400),
    ''' (83,700), (100,700). The marker series draws a vertical line at the current duty cycle up to
    ''' the analyzed demand.
    ''' </summary>
    Private Sub PlotPWMGraphData()
        If _isRunning Then
            'The plot will be a 3-point line if the PWM min has been 
            'increased to the backup demand value

            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(ConfigSeries)
                'If Using Backup AND Clipped then it forms a triangle
                Dim useBackupMin As Boolean = False
                Dim useBackupMax As Boolean = False

                Dim pwmLow As Double = _pwmMin
                Dim pwmHigh As Double = _pwmMax

                If _pwmSource = PWMDemandSource.GreaterOf Then
                    useBackupMin = ClipAtBackupDemand(pwmLow)   'Will set the low value up to the backup level
                    useBackupMax = ClipAtBackupDemand(pwmHigh)  'Will set the high value up to the backup level
                End If

                Dim lowClipped As Boolean = ClipAtDemandMax(pwmLow)   'Will set the low value down to the max demand level
                Dim highClipped As Boolean = ClipAtDemandMax(pwmHigh)  'Will set the high value down to the max demand level

                .PointData.Length = 2
                ' A flat line results in two cases. If the low end was capped, the whole line sits
                ' at DemandMax; if even the high end had to rise to backup, the whole line sits at
                ' backup.
                If lowClipped OrElse useBackupMax Then
                    'Clip the low value to max demand
                    .X(0) = 0
                    .Y(0) = pwmLow
                    .X(1) = 100
                    .Y(1) = pwmLow
                ElseIf useBackupMin AndAlso highClipped Then
                    'Clip the high value down to max demand
                    .PointData.Length = 4
                    ' The line is flat at backup up to the duty cycle where the original line
                    ' reaches backup. It then rises to DemandMax where the line crosses it and
                    ' stays flat to 100%.
                    .X(0) = 0
                    .Y(0) = pwmLow
                    .X(1) = GetDutyCycleFromDemand(_pwmBackup)
                    .Y(1) = pwmLow
                    .X(2) = GetDutyCycleFromDemand(_pgm.DemandMax)
                    .Y(2) = pwmHigh
                    .X(3) = 100
                    .Y(3) = pwmHigh
                ElseIf highClipped Then
                    ' The line rises from the low end to DemandMax at the crossing duty cycle,
                    ' then stays flat.
                    .PointData.Length = 3
                    .X(0) = 0
                    .Y(0) = pwmLow
                    .X(1) = GetDutyCycleFromDemand(_pgm.DemandMax)
                    .Y(1) = pwmHigh
                    .X(2) = 100
                    .Y(2) = pwmHigh
                ElseIf useBackupMin Then
                    ' The line is flat at backup until the original line reaches it, then rises to
                    ' the high end at 100%.
                    .PointData.Length = 3
                    .X(0) = 0
                    .Y(0) = pwmLow
                    .X(1) = GetDutyCycleFromDemand(_pwmBackup)
                    .Y(1) = pwmLow
                    .X(2) = 100
                    .Y(2) = pwmHigh
                Else
                    .PointData.Length = 2
                    .X(0) = 0
                    .Y(0) = pwmLow
                    .X(1) = 100
                    .Y(1) = pwmHigh
                End If

            End With

            'Setup the demand indicator
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(PWMStateSeries)
                .PointData.Length = 2
                .X(0) = PWMState
                .Y(0) = 0
                .X(1) = PWMState
                .Y(1) = _pwmDemand
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same shape rules as PlotPWMGraphData, but the points are collected in PointF lists and each
    ''' list is assigned as its series' ItemsSource.
    ''' </summary>
    Private Sub PlotWPFPWMGraphData()
        If _isRunning Then
            With WPFGraph.ChartData
                'The plot will be a 3-point line if the PWM min has been 
                'increased to the backup demand value

                With .Children
                    Dim series As C1.WPF.C1Chart.DataSeries = .Item(ConfigSeries)

                    'If Using Backup AND Clipped then it forms a triangle
                    Dim useBackupMin As Boolean = False
                    Dim useBackupMax As Boolean = False

                    Dim pwmLow As Double = _pwmMin
                    Dim pwmHigh As Double = _pwmMax

                    If _pwmSource = PWMDemandSource.GreaterOf Then
                        useBackupMin = ClipAtBackupDemand(pwmLow)   'Will set the low value up to the backup level
                        useBackupMax = ClipAtBackupDemand(pwmHigh)  'Will set the high value up to the backup level
                    End If

                    Dim lowClipped As Boolean = ClipAtDemandMax(pwmLow)   'Will set the low value down to the max demand level
                    Dim highClipped As Boolean = ClipAtDemandMax(pwmHigh)  'Will set the high value down to the max demand level

                    'Clip the low value to max demand
                    Dim pts As New List(Of Drawing.PointF)
                    If lowClipped OrElse useBackupMax Then
                        With pts
                            .Add(New Drawing.PointF(0, pwmLow))
                            .Add(New Drawing.PointF(100, pwmLow))
                        End With
                    ElseIf useBackupMin AndAlso highClipped Then
                        'Clip the high value down to max demand
                        With pts
                            .Add(New Drawing.PointF(0, pwmLow))
                            .Add(New Drawing.PointF(GetDutyCycleFromDemand(_pwmBackup), pwmLow))
                            .Add(New Drawing.PointF(GetDutyCycleFromDemand(_pgm.DemandMax), pwmHigh))
                            .Add(New Drawing.PointF(100, pwmHigh))
                        End With
                    ElseIf highClipped Then
                        With pts
                            .Add(New Drawing.PointF(0, pwmLow))
                            .Add(New Drawing.PointF(GetDutyCycleFromDemand(_pgm.DemandMax), pwmHigh))
                            .Add(New Drawing.PointF(100, pwmHigh))
                        End With
                    ElseIf useBackupMin Then
                        With pts
                            .Add(New Drawing.PointF(0, pwmLow))
                            .Add(New Drawing.PointF(GetDutyCycleFromDemand(_pwmBackup), pwmLow))
                            .Add(New Drawing.PointF(100, pwmHigh))
                        End With
                    Else
                        With pts
                            .Add(New Drawing.PointF(0, pwmLow))
                            .Add(New Drawing.PointF(100, pwmHigh))
                        End With
                    End If
                    series.ItemsSource = pts
                End With


                'Setup the demand indicator
                With .Children
                    Dim series As C1.WPF.C1Chart.DataSeries = .Item(PWMStateSeries)
                    Dim pts As New List(Of Drawing.PointF)
                    pts.Add(New Drawing.PointF(PWMState, 0))
                    pts.Add(New Drawing.PointF(PWMState, _pwmDemand))
                    series.ItemsSource = pts
                End With
            End With
        End If
    End Sub

    ''' <summary>
    ''' Inverts the PWM line: duty cycle = (demand − min) / ((max − min) / 100), rounded to a whole
    ''' percent. With min 200 and max 700 the step is 5 per percent, so 450 maps to 50. A flat range
    ''' returns NaN instead of dividing by zero. Results can fall outside 0 to 100 when demand lies
    ''' beyond the range.
    ''' </summary>
    Private Function GetDutyCycleFromDemand(demand As Double) As Double
        'First get the demand slew rate cause its easy
        Dim demandSlewRate As Double = (_pwmMax - _pwmMin) / MaxDutyCycle

        'Find the demand at zero percent
        Dim demandZero As Double = _pwmMin

        If demandSlewRate = 0 Then
            Return Double.NaN
        Else
            Return Math.Round((demand - demandZero) / demandSlewRate, 0)
        End If
    End Function

    ''' <summary>
    ''' Forward form of the same line, rounded to a whole unit. For example, min 200, max 700 and
    ''' 30% give 350.
    ''' </summary>
    Private Function GetDemandFromDutyCycle(dutyCycle As Double) As Double
        'First get the demand slew rate cause its easy
        Dim demandSlewRate As Double = (_pwmMax - _pwmMin) / 100

        'Find the demand at zero percent
        Dim demandZero As Double = _pwmMin

        Return Math.Round(demandSlewRate * dutyCycle + demandZero, 0)
    End Function

    ''' <summary>
    ''' Backup-only plot against time. If slew is enabled, it ramps from 0 to the demand over the
    ''' cool slew rate, then runs a flat segment 60 units long. With a slew of 0.5 the points are
    ''' (0,0), (0.5,D) and (60.5,D), and the X axis ends at 60.5. Without slew the points are (0,D)
    ''' and (60,D).
    ''' </summary>
    Private Sub PlotBackupOnlyData()
        If _isRunning Then
            Dim timeEnd As Double = 0
            Dim pointNumber As Integer = 0

            Dim backupSlewRate As Double = 0
            If _pgm.VSpdSlewRateOn Then backupSlewRate = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Cool_Slew_Rate)

            AnalysisGraph.ChartArea.AxisX.Text = "Time (secs)"

            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(ConfigSeries)
                ' The point count is set before filling, so the series holds exactly the points
                ' written below: three with a ramp, two without.
                If backupSlewRate > 0 Then
                    .PointData.Length = 3

                    .X(pointNumber) = timeEnd
                    .Y(pointNumber) = 0

                    timeEnd += backupSlewRate
                    pointNumber += 1
                Else
                    .PointData.Length = 2
                End If

                .X(pointNumber) = timeEnd
                .Y(pointNumber) = _pwmDemand

                'Cause the graph is different for this scenario
                timeEnd += 60
                pointNumber += 1

                .X(pointNumber) = timeEnd
                .Y(pointNumber) = _pwmDemand
            End With

            AnalysisGraph.ChartArea.AxisX.Max = timeEnd
        End If
    End Sub

    ''' <summary>
    ''' WPF version of PlotBackupOnlyData. It builds the same points and assigns them as the series'
    ''' ItemsSource.
    ''' </summary>
    Private Sub PlotWPFBackupOnlyData()
        If _isRunning Then
            Dim timeEnd As Double = 0

            Dim backupSlewRate As Double = 0
            If _pgm.VSpdSlewRateOn Then backupSlewRate = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Cool_Slew_Rate)

            WPFGraph.XAxisTitle = "Time (secs)"

            With WPFGraph.ChartData.Children.Item(ConfigSeries)
                Dim pts As New List(Of Drawing.PointF)
                If backupSlewRate > 0 Then
                    pts.Add(New Drawing.PointF(timeEnd, 0))
                    timeEnd += backupSlewRate
                End If

                pts.Add(New Drawing.PointF(timeEnd, _pwmDemand))

                'Cause the graph is different for this scenario
                timeEnd += 60
                pts.Add(New Drawing.PointF(timeEnd, _pwmDemand))

                'Set DataSource
                .ItemsSource = pts
            End With

            WPFGraph.ChartView.AxisX.Max = timeEnd
        End If
    End Sub

    ''' <summary>
    ''' Converts a slew-rate setting to minutes: Off gives 0, Fifteen_seconds 0.25, Thirty_seconds
    ''' 0.5 and One_second 1; other settings throw. For the off slew, a stored Fifteen_seconds
    ''' returns 1 directly, and otherwise the on-slew setting of the current thermostat mode is
    ''' used. In that case _tstatMode must be exactly Cool, Heat, EM or HP. That holds because
    ''' AnalyzeTStatMode reads the slew rates before the demand methods OR in extra flags.
    ''' </summary>
    Private Function GetProfileSlewRate(mode As ECM_Objects.Profile.Profile_Slew_Rate_Mode) As Double
        If mode = ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate Then
            If _pgm.SlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate) = ECM_Objects.UserMemory.Slew_Rate.Fifteen_seconds Then
                Return 1
            End If

            Select Case _tstatMode
                Case TStatMode.Cool
                    mode = ECM_Objects.Profile.Profile_Slew_Rate_Mode.Cool_Slew_Rate
                Case TStatMode.Heat
                    mode = ECM_Objects.Profile.Profile_Slew_Rate_Mode.Heat_Slew_Rate
                Case TStatMode.EM
                    mode = ECM_Objects.Profile.Profile_Slew_Rate_Mode.Emergency_Slew_Rate
                Case TStatMode.HP
                    mode = ECM_Objects.Profile.Profile_Slew_Rate_Mode.HP_Slew_Rate
                Case Else
                    Throw New Exception("Unexpected TStat Mode during Off Slew Rate calculation")
            End Select
        End If

        Select Case _pgm.SlewRate(mode)
            Case ECM_Objects.UserMemory.Slew_Rate.Off
                Return 0
            Case ECM_Objects.UserMemory.Slew_Rate.Fifteen_seconds
                Return 0.25
            Case ECM_Objects.UserMemory.Slew_Rate.Thirty_seconds
                Return 0.5
            Case ECM_Objects.UserMemory.Slew_Rate.One_second
                Return 1
            Case Else
                Throw New Exception("Cool slew rate was set to an unsupported value")
        End Select
    End Function
#End Region


#Region " T-Stat Mode "
    ''' <summary>
    ''' Zone multiplier for a thermostat mode. It is 1 when G is on or LineG is Master; otherwise it
    ''' is ZoneFactors at the program's zone index, where index 7 gives 1.0 and index 0 gives 0.13.
    ''' An index outside 0 to 15 throws.
    ''' </summary>
    Private ReadOnly Property TStatZoneFactor(zone As ECM_Objects.UserMemory.Multiplier_K_Zone) As Double
        Get
            Dim value As Double = 1
            If Not (_gLine OrElse _pgm.LineG = ECM_Objects.UserMemory.Line_Master_Mode.Master) Then
                value = ZoneFactors(_pgm.MultKZone(zone))
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Cool demand from the All_Cooling_Demand column. The delay tap supplies it only when
    ''' alternate W between cool and HP is combined with standard field select; otherwise the cool
    ''' tap does. The initial Tap_A is always overwritten.
    ''' </summary>
    Private ReadOnly Property TStatCoolDemand() As Double
        Get
            Dim tapDmnd As ECM_Objects.UserMemory.Tap = ECM_Objects.UserMemory.Tap.Tap_A
            If _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select AndAlso _
                _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Standard_Field_Select Then
                tapDmnd = GetTapFromPosition(DelayTap)
            Else
                tapDmnd = GetTapFromPosition(CoolTap)
            End If

            Return _pgm.ProperDemand(_pgm.Demand(tapDmnd, ECM_Objects.UserMemory.Demand_Mode.All_Cooling_Demand))
        End Get
    End Property

    ''' <summary>
    ''' HP demand from the Low_Speed_1_Cooling_Demand column. Unlike the cool case, either alternate
    ''' W between cool and HP or tap field select alone is enough to use the delay tap.
    ''' </summary>
    Private ReadOnly Property TStatHPDemand() As Double
        Get
            Dim tapDmnd As ECM_Objects.UserMemory.Tap = ECM_Objects.UserMemory.Tap.Tap_A
            If _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select OrElse _
                _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Tap_Field_Select Then
                tapDmnd = GetTapFromPosition(DelayTap)
            Else
                tapDmnd = GetTapFromPosition(CoolTap)
            End If

            Return _pgm.ProperDemand(_pgm.Demand(tapDmnd, ECM_Objects.UserMemory.Demand_Mode.Low_Speed_1_Cooling_Demand))
        End Get
    End Property

    ''' <summary>
    ''' Backup demand always comes from the heat tap's Backup_Demand column, converted by
    ''' ProperDemand.
    ''' </summary>
    Private ReadOnly Property TStatBackupDemand() As Double
        Get
            Return _pgm.ProperDemand(_pgm.Demand(GetTapFromPosition(HeatTap), ECM_Objects.UserMemory.Demand_Mode.Backup_Demand))
        End Get
    End Property

    ''' <summary>
    ''' The alternate multipliers are raw table bytes over 128, not converted by ProperDemand, so
    ''' 128 gives 1.0 and 96 gives 0.75. KEM uses the heat tap's emergency column, and K2SpdLo uses
    ''' the cool tap's all-heat column.
    ''' </summary>
    Private ReadOnly Property TStatAltKEM() As Double
        Get
            Return _pgm.Demand(GetTapFromPosition(HeatTap), ECM_Objects.UserMemory.Demand_Mode.Emergency_Demand) / 128.0
        End Get
    End Property

    Private ReadOnly Property TStatAltK2SpdLo() As Double
        Get
            Return _pgm.Demand(GetTapFromPosition(CoolTap), ECM_Objects.UserMemory.Demand_Mode.All_Heat_Demand) / 128.0
        End Get
    End Property

    ''' <summary>
    ''' Delay tap A, B or C picks the matching selectable profile, and D picks the remote profile.
    ''' Any other position throws.
    ''' </summary>
    Private ReadOnly Property TStatSelectedProfile() As ECM_Objects.Profile.Profile_Type
        Get
            Dim profile As ECM_Objects.Profile.Profile_Type
            Select Case DelayTap
                Case FieldSelectPosition.A
                    profile = ECM_Objects.Profile.Profile_Type.Selectable_A
                Case FieldSelectPosition.B
                    profile = ECM_Objects.Profile.Profile_Type.Selectable_B
                Case FieldSelectPosition.C
                    profile = ECM_Objects.Profile.Profile_Type.Selectable_C
                Case FieldSelectPosition.D
                    profile = ECM_Objects.Profile.Profile_Type.Remote
                Case Else
                    Throw New Exception("Unsupported Field Select Position for selecting profile")
            End Select

            Return profile
        End Get
    End Property
#End Region


#Region " T-Stat Analysis "
    ''' <summary>
    ''' Same shape as the variable-speed path: warn about the taps, decide whether the unit runs,
    ''' compute only when it runs, then always write the report.
    ''' </summary>
    Private Sub PerformTStatAnalysis()
        VerifyTaps()

        If CalcIsRunning() Then
            AnalyzeTStatMode()
        End If

        OutputTStatAnalysis()
    End Sub

    ''' <summary>
    ''' Picks one mode by priority. EM (or forced EM without R) comes first, then W as Heat, then Y1
    ''' or Y2 as HP or Cool, and otherwise Fan. Assigning _tstatMode replaces any flags left from an
    ''' earlier analysis. For Heat and HP/Cool the profile depends first on the profile-select field
    ''' mode, then on alternate W or tap field select (Selectable_A), and otherwise on the delay
    ''' tap. Slew rates are read before each demand method adds modifier flags.
    ''' </summary>
    Private Sub AnalyzeTStatMode()
        If _emLine OrElse (_pgm.ForcedEMMode AndAlso _rLine = False) Then
            _tstatMode = TStatMode.EM
            _tstatProfile = ECM_Objects.Profile.Profile_Type.Emergency_Heat
        ElseIf _wLine Then
            _tstatMode = TStatMode.Heat
            If _pgm.ProfileSelectFieldMode = ECM_Objects.UserMemory.Function_Mode.Heating Then
                _tstatProfile = ECM_Objects.Profile.Profile_Type.Heatpump
            ElseIf _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select OrElse _
                _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Tap_Field_Select Then
                _tstatProfile = ECM_Objects.Profile.Profile_Type.Selectable_A
            Else
                _tstatProfile = TStatSelectedProfile
            End If
        ElseIf _y1Line OrElse _y2Line Then
            ' O decides between HP and Cool. HP applies when O is on and LineO is Cooling, or when
            ' O is off and LineO is Heating. Every other combination is Cool.
            If (_pgm.LineO = ECM_Objects.UserMemory.Function_Mode.Cooling AndAlso _oLine) OrElse _
                (_pgm.LineO = ECM_Objects.UserMemory.Function_Mode.Heating AndAlso _oLine = False) Then
                _tstatMode = TStatMode.HP
            Else
                _tstatMode = TStatMode.Cool
            End If
            ' For the Y-driven modes, a Cooling profile-select field mode chooses the Heatpump
            ' profile.
            If _pgm.ProfileSelectFieldMode = ECM_Objects.UserMemory.Function_Mode.Cooling Then
                _tstatProfile = ECM_Objects.Profile.Profile_Type.Heatpump
            ElseIf _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.Alternate_W_Between_Cool_and_HP_Tap_Select OrElse _
                _pgm.FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.Tap_Field_Select Then
                _tstatProfile = ECM_Objects.Profile.Profile_Type.Selectable_A
            Else
                _tstatProfile = TStatSelectedProfile
            End If
        Else
            _tstatMode = TStatMode.Fan
        End If

        Select Case _tstatMode
            Case TStatMode.EM
                _tstatOnSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Emergency_Slew_Rate)
                _tstatOffSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate)
                CalcTStatEMDemand()
            Case TStatMode.Heat
                _tstatOnSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Heat_Slew_Rate)
                _tstatOffSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate)
                CalcTStatHeatDemand()
            Case TStatMode.Cool
                _tstatOnSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Cool_Slew_Rate)
                _tstatOffSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate)
                CalcTStatCoolDemand()
            Case TStatMode.HP
                _tstatOnSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.HP_Slew_Rate)
                _tstatOffSlew = GetProfileSlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.Off_Slew_Rate)
                CalcTStatHPDemand()
            Case TStatMode.Fan
                _tstatOnSlew = 0
                _tstatOffSlew = 0
                CalcTStatFanModeDemand()
        End Select
    End Sub

    ''' <summary>
    ''' Fan-only demand is cool demand × fan adjust factor × fan K factor, capped at DemandMax. For
    ''' example, 800 × 1.1 × 0.9 = 792.
    ''' </summary>
    Private Sub CalcTStatFanModeDemand()
        'Set K-Factor and Adjust Factor
        _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Fan_Demand_Adjust_Factor)
        _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Fan_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Fan_Factor, False))

        'Fan Only demand doesn't exist.  We use the cool demand because that matches
        _tstatFullCapacity = TStatCoolDemand * _adjFactor * _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Fan_Factor)
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' Emergency demand. Backup demand is scaled by the emergency zone factor and the emergency
    ''' adjust factor. Unless auxiliary heat is set, the HP demand, scaled by the HP zone and HP
    ''' adjust factors, competes and the larger value wins. For example, backup 600 × 1 × 1.1 = 660
    ''' beats HP 700 × 0.88 × 1 = 616. The combination factor (except in no-fault-tolerant
    ''' changeover mode) and then the emergency K factor multiply whichever value won, before
    ''' capping.
    ''' </summary>
    Private Sub CalcTStatEMDemand()
        Dim tZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.EmergencyZone)
        Dim tAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Emergency_Demand_Adjust_Factor)

        Dim backupDmnd As Double = TStatBackupDemand * tZ * tAf

        ' With auxiliary heat the backup value alone decides, so no greater-of flag is set and
        ' only the emergency zone is recorded.
        If _pgm.HeatPumpAuxiliaryHeat Then
            _tstatFullCapacity = backupDmnd
            _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.EmergencyZone, tZ)
            _adjFactor = tAf
        Else
            Dim hpZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone)
            Dim hpAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.HP_Demand_Adjust_Factor)

            Dim hpDmnd As Double = TStatHPDemand * hpZ * hpAf

            _tstatMode = _tstatMode Or TStatMode.GreaterOf

            ' The comparison is strict, so a tie goes to the HP demand and records the HP zone.
            If backupDmnd > hpDmnd Then
                _tstatFullCapacity = backupDmnd
                _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.EmergencyZone, tZ)
                _adjFactor = tAf
            Else
                _tstatFullCapacity = hpDmnd
                _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone, hpZ)
                _adjFactor = hpAf
            End If

            'Can form the combination factor only when using HP data
            'This coding is the same as in the software. The proper
            'logic for figuring the combination factor can be found
            'at A21826
            If Not _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Fault_Tolerant_Changeover_Control Then
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, False))

                'Combination factor ONLY multiplies the HP demand (which can be used for adjust)
                'since we already know that we have K-Zone EM factor in the zone is used
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor)
            End If
        End If

        ' With alternate multipliers, KEM comes from the heat tap's raw emergency byte through
        ' TStatAltKEM. The Alt flag is set, which the report shows as 'Alt KEM'.
        If _pgm.AltKMultipliers Then
            'Alternate K-Factor KEM is used
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, TStatAltKEM)
            _tstatMode = _tstatMode Or TStatMode.Alt
        Else
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor, False))
        End If

        'Emergency factor multiplies both cooling demand (which can be used for adjust)
        ' and backup zone data (which may include Combination factor)
        _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Emergency_Factor)
        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' Heat demand follows CalcTStatEMDemand but uses the heat zone. Backup alone is used when
    ''' auxiliary heat is set or none of Y1, Y2 and EM is on, and there is no emergency K factor
    ''' step. The backup side uses the emergency adjust category, the same one as the EM path.
    ''' </summary>
    Private Sub CalcTStatHeatDemand()
        Dim tZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatZone)
        Dim tAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Emergency_Demand_Adjust_Factor)

        Dim backupDmnd As Double = TStatBackupDemand * tZ * tAf

        If _pgm.HeatPumpAuxiliaryHeat OrElse _
            Not (_y1Line Or _y2Line Or _emLine) Then
            _tstatFullCapacity = backupDmnd
            _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatZone, tZ)
            _adjFactor = tAf
        Else
            Dim hpZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone)
            Dim hpAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.HP_Demand_Adjust_Factor)

            Dim hpDmnd As Double = TStatHPDemand * hpZ * hpAf

            _tstatMode = _tstatMode Or TStatMode.GreaterOf

            ' Ties again go to the HP demand, because the comparison is strict.
            If backupDmnd > hpDmnd Then
                _tstatFullCapacity = backupDmnd
                _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatZone, tZ)
                _adjFactor = tAf
            Else
                _tstatFullCapacity = hpDmnd
                _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone, hpZ)
                _adjFactor = hpAf
            End If

            'Can form the combination factor only when using HP data
            If Not _pgm.VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.No_Fault_Tolerant_Changeover_Control Then
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor, False))
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Combination_Factor)
            End If
        End If

        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' Cool demand. High humidity applies when BK is off and the cool zone factor is at least 1.0;
    ''' then the HiHum adjust factor, the zone factor and the humidity K factor all multiply the
    ''' cool demand. Otherwise only the LoHum adjust factor applies and no zone is recorded. For
    ''' example, 800 × 1.1 × 1.25 × 0.9 = 990.
    ''' </summary>
    Private Sub CalcTStatCoolDemand()
        Dim tZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.CoolZone)
        Dim hfMult As Double = 1.0

        'Figure out HiHum/LoHum
        If Not (_bkLine OrElse tZ < 1.0) Then
            ' TStatZoneFactor is 1 when G is on or LineG is Master, so in those cases humidity
            ' depends only on BK.
            _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.CoolZone, tZ)
            _tstatHiHum = True
            _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Cool_HiHum_Demand_Adjust_Factor)
            hfMult = _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Humidity_Factor, False)
            _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Humidity_Factor, hfMult)
            _tstatFullCapacity = TStatCoolDemand * _adjFactor * _kZones(ECM_Objects.UserMemory.Multiplier_K_Zone.CoolZone) * hfMult
        Else
            _tstatHiHum = False
            _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Cool_LoHum_Demand_Adjust_Factor)
            _tstatFullCapacity = TStatCoolDemand * _adjFactor
        End If

        'Char '8' in tstat mode if BK is ON
        If _y1Line Then
            ' With Y1 on, Y2 selects the two-speed high factor. Y1 alone selects the low factor,
            ' taken from TStatAltK2SpdLo when alternate multipliers are set. Y2 without Y1 adds no
            ' speed factor and reports as 1Spd.
            If _y2Line Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdHi
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor, False))
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor)
            ElseIf _pgm.AltKMultipliers Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo Or TStatMode.Alt
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, TStatAltK2SpdLo)
                _tstatMode = _tstatMode Or TStatMode.Alt
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor)
            Else
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, False))
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor)
            End If
        End If

        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' HP demand is HP table demand × HP adjust factor × HP zone factor, capped at DemandMax. It
    ''' takes the same two-speed step as the cool path and has no humidity handling.
    ''' </summary>
    Private Sub CalcTStatHPDemand()
        'Set Zone, AdjFactor and FullCap
        _tstatHiHum = False
        _kZones.Add(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone, TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone))
        _adjFactor = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.HP_Demand_Adjust_Factor)
        _tstatFullCapacity = TStatHPDemand * _adjFactor * _kZones(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone)

        'Char '8' in tstat mode if BK is ON
        If _y1Line Then
            If _y2Line Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdHi
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor, False))
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_1_Cooling_Factor)
            ElseIf _pgm.AltKMultipliers Then
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo Or TStatMode.Alt
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, TStatAltK2SpdLo)
                _tstatMode = _tstatMode Or TStatMode.Alt
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor)
            Else
                _tstatMode = _tstatMode Or TStatMode.TwoSpdLo
                _kFactors.Add(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, _pgm.MultK(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor, False))
                _tstatFullCapacity *= _kFactors(ECM_Objects.UserMemory.Multiplier_K_Factor.Low_Speed_2_Cooling_Factor)
            End If
        End If

        _isClipped = ClipAtDemandMax(_tstatFullCapacity)
    End Sub

    ''' <summary>
    ''' Returns the same zone- and adjust-scaled HP demand that the EM and Heat paths compute
    ''' inline, without touching any shared fields.
    ''' </summary>
    Private Function CalcTStatAdjustedHPDemand() As Double
        Dim tZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.HeatPumpZone)
        Dim tAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.HP_Demand_Adjust_Factor)

        Return TStatHPDemand * tZ * tAf
    End Function

    ''' <summary>
    ''' Returns the zone- and adjust-scaled backup demand using the emergency zone, as the EM path
    ''' does, without touching any shared fields.
    ''' </summary>
    Private Function CalcTStatAdjustedBackupDemand() As Double
        Dim tZ As Double = TStatZoneFactor(ECM_Objects.UserMemory.Multiplier_K_Zone.EmergencyZone)
        Dim tAf As Double = GetAdjustFactor(ECM_Objects.UserMemory.Demand_Adjust_Factor.Emergency_Demand_Adjust_Factor)

        Return TStatBackupDemand * tZ * tAf
    End Function

    ''' <summary>
    ''' Thermostat report. Stages print in run order, with full capacity between short-run and
    ''' off-delay; fan mode has no profile and prints full capacity only. The factor lines and the
    ''' slew lines follow.
    ''' </summary>
    Private Sub OutputTStatAnalysis()
        _sbAnalysis.AppendLine("Thermostat Mode")

        OutputRunningState()

        If _isRunning Then
            OutputTStatMode()
            OutputAllModelInputs()

            ' Same test-mode rule as the variable-speed report: text appears only with adjust tap
            ' D.
            If _isRunning AndAlso AdjustTap = FieldSelectPosition.D Then
                Select Case _pgm.TestMode
                    Case ECM_Objects.UserMemory.Test_Mode.Seventy_Percent_allowed_Torque : _sbAnalysis.AppendLine("TEST MODE: 70% Torque")
                    Case ECM_Objects.UserMemory.Test_Mode.Blink
                        _sbAnalysis.AppendLine("TEST MODE: Blink")
                    Case ECM_Objects.UserMemory.Test_Mode.Freeze_in_place
                        _sbAnalysis.AppendLine("TEST MODE: Freeze Torque")
                    Case Else
                        'Not Supported
                End Select
            End If

            ' This is an equality test, not a flag test. Fan mode never gets extra flags, so it
            ' matches exactly when fan was chosen.
            If _tstatMode = TStatMode.Fan Then
                _sbAnalysis.AppendLine("Profile: None")
                OutputTStatFullCapacity()
            Else
                _sbAnalysis.AppendLine("Profile: " & _tstatProfile.ToString)

                OutputTStatProfileStage(_tstatProfile, ECM_Objects.Profile.Profile_Run.Pre_Run)
                OutputTStatProfileStage(_tstatProfile, ECM_Objects.Profile.Profile_Run.Short_Run)
                OutputTStatFullCapacity()
                OutputTStatProfileStage(_tstatProfile, ECM_Objects.Profile.Profile_Run.Off_Delay)
            End If

            OutputAffectingFactors()

            ' Slew values are minutes from GetProfileSlewRate. Fan mode shows 0 for both.
            _sbAnalysis.AppendFormat("Slew Rate ON: {0:F2} Mins", _tstatOnSlew)
            _sbAnalysis.AppendLine()
            _sbAnalysis.AppendFormat("Slew Rate OFF: {0:F2} Mins", _tstatOffSlew)
            _sbAnalysis.AppendLine()

        End If
    End Sub

    ''' <summary>
    ''' Echoes the four field-select positions and every line that is on, in a fixed order. This
    ''' order differs from the activating-line list in OutputRunningState.
    ''' </summary>
    Private Sub OutputAllModelInputs()
        _sbAnalysis.AppendFormat("Field Selects: Cool-{0} Heat-{1} Delay-{2} Adjust-{3}", CoolTap.ToString, HeatTap.ToString, DelayTap.ToString, AdjustTap.ToString)
        _sbAnalysis.AppendLine()

        _sbAnalysis.Append("Line Inputs:")

        If _gLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" G")

        End If

        If _bkLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" BK/PWM")
        End If

        If _wLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" W/W1")

        End If

        If _rLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" R")

        End If

        If _emLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" EM/W2")

        End If

        If _oLine Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" O")

        End If

        If _y1Line Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" Y1")

        End If

        If _y2Line Then
            Dim tempStr As String = String.Empty
            _sbAnalysis.Append(" Y/Y2")

        End If

        _sbAnalysis.AppendLine()
    End Sub

    ''' <summary>
    ''' Scales full capacity by the ProfileDemands entry at the given index divided by 100. For
    ''' example, an entry of 50 with full capacity 800 gives 400. An index above 15 throws.
    ''' </summary>
    Private Function GetRealStageDemandFromByte(demandByte As Byte) As Double
        Return _tstatFullCapacity * ProfileDemands(demandByte) / MaxDutyCycle
    End Function

    ''' <summary>
    ''' A stage is skipped only when the HP bit is set, which includes the two-speed HP
    ''' combinations, and that stage's heat-pump run mode is the
    ''' slew-to-full-backup-then-selected-level setting. Skipped stages are neither printed nor
    ''' plotted.
    ''' </summary>
    Private Function IsStageSkipped(stage As ECM_Objects.Profile.Profile_Run) As Boolean
        If _tstatMode And TStatMode.HP Then
            If _pgm.Profiles.HeatPumpRunMode(stage) = ECM_Objects.Profile.Profile_Heat_Pump_Run_Mode.Slew_Rate_To_Full_Backup_Demand_Then_Slew_to_Selected_Demand_Level Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Prints one stage's demand and length from the program's Profiles copy. Stages with zero
    ''' time, and stages that IsStageSkipped rejects, are omitted.
    ''' </summary>
    Private Sub OutputTStatProfileStage(profile As ECM_Objects.Profile.Profile_Type, stage As ECM_Objects.Profile.Profile_Run)
        Dim tProfile As ECM_Objects.Profile.ProfileRun5P0 = _pgm.Profiles(profile).Run(stage)

        ' Time index 0 maps to 0 minutes, which the check below treats as an absent stage.
        Dim stageTime As Double = ProfileTimes(tProfile.Time)

        If Not IsStageSkipped(stage) AndAlso stageTime > 0 Then
            Dim stageStr As String = "Unknown"

            Select Case stage
                Case ECM_Objects.Profile.Profile_Run.Pre_Run : stageStr = "Pre-Run"
                Case ECM_Objects.Profile.Profile_Run.Short_Run : stageStr = "Short-Run"
                Case ECM_Objects.Profile.Profile_Run.Off_Delay : stageStr = "Off-Delay"
            End Select

            Dim newDemand As Double = GetRealStageDemandFromByte(tProfile.Demand)
            _sbAnalysis.AppendFormat("{0}: = {1:F1} {2} for {3:F2} Min", stageStr, newDemand, ECM_Objects.UnitConverter.UnitString(GetDemandUnits), stageTime)
            _sbAnalysis.AppendLine()
        End If
    End Sub

    ''' <summary>
    ''' Demand the curve starts from when it enters a stage: 0 before pre-run, the pre-run demand
    ''' before short-run, and full capacity before off-delay.
    ''' </summary>
    Private Function GetPreviousStageDemand(profile As ECM_Objects.Profile.Profile_Type, stage As ECM_Objects.Profile.Profile_Run) As Object
        Dim tProfile As ECM_Objects.Profile = _pgm.Profiles(profile)

        Select Case stage
            Case ECM_Objects.Profile.Profile_Run.Pre_Run
                Return 0.0
            Case ECM_Objects.Profile.Profile_Run.Short_Run
                Return GetRealStageDemandFromByte(tProfile.Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand)
            Case ECM_Objects.Profile.Profile_Run.Off_Delay
                Return _tstatFullCapacity
            Case Else
                tProfile = Nothing
                Return 0.0
        End Select
    End Function

    ''' <summary>
    ''' The '+' prefix and the legend line appear only when full capacity was capped at DemandMax.
    ''' </summary>
    Private Sub OutputTStatFullCapacity()
        Dim strClip As String = String.Empty
        If _isClipped Then strClip = "+"

        _sbAnalysis.AppendFormat("Full-Capacity = {0}{1:F1} {2}", strClip, _tstatFullCapacity, ECM_Objects.UnitConverter.UnitString(GetDemandUnits))
        _sbAnalysis.AppendLine()
        If _isClipped Then _sbAnalysis.AppendLine("   (+ = clip @ MAX DEMAND)")
    End Sub

    ''' <summary>
    ''' Builds the mode line by flag tests in priority order: Fan, EM, Heat, HP, Cool. Two-speed
    ''' checks compare masked values with the combined enum members. The Alt combination is tested
    ''' before plain 2SpdLo because it contains the same bits; testing 2SpdLo first would hide Alt.
    ''' </summary>
    Private Sub OutputTStatMode()
        Dim strAdjust As String = String.Empty
        If AdjustTap = FieldSelectPosition.B Then
            strAdjust = " + adj"
        ElseIf AdjustTap = FieldSelectPosition.C Then
            strAdjust = " - adj"
        End If

        If _tstatMode And TStatMode.Fan Then
            _sbAnalysis.Append("Mode: Fan Only")
        ElseIf _tstatMode And TStatMode.EM Then
            _sbAnalysis.Append("Mode: Emergency")
            If _tstatMode And TStatMode.GreaterOf Then
                _sbAnalysis.Append(" from > of HP/BACK")
            Else
                _sbAnalysis.Append(" from Backup Table")
            End If

            If _tstatMode And TStatMode.Alt Then _sbAnalysis.Append(" Alt KEM")
        ElseIf _tstatMode And TStatMode.Heat Then
            _sbAnalysis.Append("Mode: Heat")
            If _tstatMode And TStatMode.GreaterOf Then
                _sbAnalysis.Append(" from > of HP/BACK")
            Else
                _sbAnalysis.Append(" from Backup Table")
            End If

        ElseIf _tstatMode And TStatMode.HP Then
            _sbAnalysis.Append("Mode: HP")

            If _tstatHiHum Then _sbAnalysis.Append(" HiHum")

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
            If _tstatHiHum Then _sbAnalysis.Append(" HiHum")
            If Not _tstatHiHum Then _sbAnalysis.Append(" LoHum")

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

        _sbAnalysis.AppendLine(strAdjust)

    End Sub

    ''' <summary>
    ''' Fan mode has no profile, so the curve is a flat line at full capacity from 0 to 5. The X
    ''' axis is set to end at 4 and the Y axis at DemandMax.
    ''' </summary>
    Private Sub PlotTStatFanOnly()
        If _isRunning Then
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(ConfigSeries)
                .PointData.Clear()

                .PointData.Add(New PointF(0, CSng(_tstatFullCapacity)))
                .PointData.Add(New PointF(5, CSng(_tstatFullCapacity)))

#Region " Set Chart Ranges "
                AnalysisGraph.ChartArea.AxisX.Max = 4
                AnalysisGraph.ChartArea.AxisY.Max = _pgm.DemandMax
#End Region
            End With
        End If
    End Sub

    ''' <summary>
    ''' WPF version of the fan-only plot. It builds the same two points, assigns them as the series'
    ''' ItemsSource and sets the same axis limits.
    ''' </summary>
    Private Sub PlotWPFTStatFanOnly()
        If _isRunning Then
            With WPFGraph.ChartData
                Dim series As C1.WPF.C1Chart.DataSeries = .Children.Item(ConfigSeries)

                Dim pts As New List(Of Drawing.PointF)
                pts.Add(New Drawing.PointF(0, CSng(_tstatFullCapacity)))
                pts.Add(New Drawing.PointF(5, CSng(_tstatFullCapacity)))

                series.ItemsSource = pts

                'set Chart Ranges.
                With WPFGraph.ChartView
                    .AxisX.Max = 4
                    .AxisY.Max = _pgm.DemandMax
                End With
            End With
        End If
    End Sub

    ''' <summary>
    ''' Point for one profile stage: X is the stage length in minutes and Y its demand. A zero time
    ''' index or a skipped stage leaves the (-1,-1) marker, which the chart routines treat as no
    ''' stage.
    ''' </summary>
    Private Function GetStagePoint(stage As ECM_Objects.Profile.Profile_Run) As Object
        Dim pt As New PointF(-1, -1)
        With _pgm.Profiles.Item(_tstatProfile).Run(stage)
            If .Time <> 0 AndAlso Not IsStageSkipped(stage) Then
                pt.X = ProfileTimes(.Time)
                pt.Y = CSng(GetRealStageDemandFromByte(.Demand))
            End If
        End With

        Return pt
    End Function

    ''' <summary>
    ''' Public helper that returns the stage length in minutes for any program, profile and run.
    ''' </summary>
    Public Function GetProfileRunTime(E_E As ECM_Objects.UserMemory5P0, profile As ECM_Objects.Profile.Profile_Type, runState As ECM_Objects.Profile.Profile_Run) As Single
        Return ProfileTimes(E_E.ProfileTime(profile, runState))
    End Function

    ''' <summary>
    ''' Public helper that scales the given program's stage demand index by this analyzer's current
    ''' full capacity, so its result depends on the last thermostat analysis. The Double result is
    ''' narrowed to Short, rounding to a whole number.
    ''' </summary>
    Public Function GetProfileRunDemand(E_E As ECM_Objects.UserMemory5P0, profile As ECM_Objects.Profile.Profile_Type, runState As ECM_Objects.Profile.Profile_Run, Optional UsePercents As Boolean = False) As Short
        Dim tShort As Short = E_E.ProfileDemand(profile, runState)

        Return GetRealStageDemandFromByte(tShort)
    End Function

    ''' <summary>
    ''' Copies every profile's pre-run, short-run and off-delay time and demand, plus the three
    ''' heat-pump run modes, from the program accessors into _pgm.Profiles, which the stage-point
    ''' and skip logic read. It runs only on the first call per instance, so later changes seen
    ''' through the accessors are not copied again.
    ''' </summary>
    Private Sub RefreshStageData()
        If Not refreshed Then
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Pre_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Pre_Run)

            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Short_Run)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Short_Run).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Short_Run)

            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_A).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_A, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_B).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_B, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Selectable_C).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Selectable_C, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Remote).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Remote, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Heatpump).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Heatpump, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Time = _pgm.ProfileTime(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles(ECM_Objects.Profile.Profile_Type.Emergency_Heat).Run(ECM_Objects.Profile.Profile_Run.Off_Delay).Demand = _pgm.ProfileDemand(ECM_Objects.Profile.Profile_Type.Emergency_Heat, ECM_Objects.Profile.Profile_Run.Off_Delay)

            _pgm.Profiles.HeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Pre_Run) = _pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Pre_Run)
            _pgm.Profiles.HeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Off_Delay) = _pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Off_Delay)
            _pgm.Profiles.HeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Short_Run) = _pgm.ProfileHeatPumpRunMode(ECM_Objects.Profile.Profile_Run.Short_Run)

            refreshed = True
        End If

    End Sub

    ''' <summary>
    ''' Profile plot. Four stage points (pre-run, short-run, a full-capacity slot, off-delay) feed
    ''' SetChartData. The full-capacity slot lasts at least 2 minutes, or as long as the longer of
    ''' pre-run and short-run; for example, pre-run 1 and short-run 3 give 3. The Y axis tops out at
    ''' 110% of the airflow maximum or the regular maximum demand.
    ''' </summary>
    Private Sub PlotTStatProfileData()
        If _isRunning Then
            'Suspend updates to the graph until plot is complete.
            AnalysisGraph.SuspendLayout()

            Dim stageData As New List(Of PointF)
            Dim oldTime As Single = 2.0

            RefreshStageData()

            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Pre_Run))
            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Short_Run))
            stageData.Add(New PointF(-1, -1))
            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Off_Delay))

            ' The third Max sees the placeholder's X of -1, so it never changes oldTime.
            oldTime = Math.Max(oldTime, stageData(0).X)
            oldTime = Math.Max(oldTime, stageData(1).X)
            oldTime = Math.Max(oldTime, stageData(2).X)

            ' Replaces the placeholder with the full-capacity point, using the computed duration.
            stageData(2) = New PointF(oldTime, _tstatFullCapacity)

            With AnalysisGraph
                .YAxisTitle = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))

                With .ChartArea
                    If UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.AirFlowSensing Then
                        .AxisY.Max = CDbl(_pgm.AirflowDemandMax * 1.1F)
                    Else
                        .AxisY.Max = CDbl(_pgm.DemandMax * 1.1F)
                    End If
                    .AxisY.AutoMajor = True
                    .AxisY.AutoMinor = True
                End With
            End With

            SetChartData(stageData)

            AnalysisGraph.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' WPF version of the profile plot, using the same stage layout and full-capacity duration. Its
    ''' Y axis is always 110% of DemandMax.
    ''' </summary>
    Private Sub PlotWPFTStatProfileData()
        If _isRunning Then
            Dim stageData As New List(Of PointF)
            Dim oldTime As Single = 2.0

            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Pre_Run))
            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Short_Run))
            stageData.Add(New PointF(-1, -1))
            stageData.Add(GetStagePoint(ECM_Objects.Profile.Profile_Run.Off_Delay))

            oldTime = Math.Max(oldTime, stageData(0).X)
            oldTime = Math.Max(oldTime, stageData(1).X)
            oldTime = Math.Max(oldTime, stageData(2).X)

            stageData(2) = New PointF(oldTime, _tstatFullCapacity)

            With WPFGraph
                'set chart properties.
                .YAxisTitle = String.Format("Demand ({0})", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))

                'set Y AxisMax.
                .ChartView.AxisY.Max = CDbl(_pgm.DemandMax * 1.1F)

                'set chart data.
                SetWPFChartData(stageData)
            End With

        End If
    End Sub

    ''' <summary>
    ''' Turns the stage points into a cumulative time curve that starts at (0,0). For each stage
    ''' with demand, the slew time to that demand decides the shape. If the stage ends first, the
    ''' curve stops part-way and an alert point marks the target; otherwise it reaches the demand
    ''' and stays flat to the stage end. Zero-demand stages stay at the previous demand. Finally the
    ''' off slew is added, the curve drops to 0, and a copy of the label point is inserted just
    ''' after it.
    ''' </summary>
    Private Sub SetChartData(stageData As List(Of PointF))
        Dim previousTime As Single = 0
        Dim previousDmnd As Single = 0
        Dim currentDmnd As Single = 0

        With AnalysisGraph.ChartGroups.Group0.ChartData
            'Because a single legend includes 4 series, need to clear
            'the data is this seperate 'hidden' series
            .SeriesList(1).PointData.Clear()

            Dim series As C1.Win.C1Chart.ChartDataSeries = .SeriesList.Item(ConfigSeries)

            'Remove all existing points from the seluected series
            series.PointData.Clear()

            'Add the zero point (only one 'real' series should have that point...Note second point in JIC Off-Delay is turned off)
            series.PointData.Add(New PointF(0.0F, 0.0F))

            'Set the tooltip text
            series.TooltipText = String.Format("Time: {{#XVAL}} minutes, Demand: {{#YVAL}} {0}", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))

            Dim oPointTimeDelay As Integer

            For index As Integer = 0 To 3
                With stageData(index)
                    ' Skipped stages hide their alarm zone and add no time to the curve.
                    If .X < 0 Then
                        AnalysisGraph.ChartArea.PlotArea.AlarmZones.Item(index).Visible = False
                    ElseIf .Y > 0 Then
                        Dim slewRateForPoint As Single

                        ' Off-delay uses the off slew, and the other stages use the on slew.
                        If index = 3 Then
                            slewRateForPoint = CalculateSlewRate(.Y, _tstatOffSlew, UserMem.GetFullOutput)
                        Else
                            slewRateForPoint = CalculateSlewRate(.Y, _tstatOnSlew, UserMem.GetFullOutput)
                        End If

                        currentDmnd = CalculateActualStageDemand(previousDmnd, slewRateForPoint, .Y, .X)

                        ' Example: a target of 200 with on slew 0.5 and full output 1000 gives a
                        ' slew time of 100 / 750 ≈ 0.13 minutes. In a 1-minute pre-run that is
                        ' shorter than the stage, so the curve reaches 200 at 0.13 and stays flat
                        ' until 1.
                        If slewRateForPoint > .X Then
                            series.PointData.Add(New PointF(previousTime + .X, currentDmnd))
                            SetAlertPoint(New PointF(previousTime + .X, .Y))

                            previousDmnd = currentDmnd  ' Save for next dmnd Calculation
                        Else
                            series.PointData.Add(New PointF(previousTime + slewRateForPoint, currentDmnd))

                            ' Only the full-capacity stage gets a midpoint between slew end and
                            ' stage end. Its index is given to the first point style for labeling.
                            If index = 2 Then
                                Dim avgTime As Single = ((previousTime * 2) + slewRateForPoint + .X) / 2

                                oPointTimeDelay = series.PointData.Add(New PointF(avgTime, currentDmnd))
                                AnalysisGraph.ChartGroups(0).ChartData.PointStylesList(0).PointIndex = oPointTimeDelay
                            End If
                            series.PointData.Add(New PointF(previousTime + .X, currentDmnd))

                            previousDmnd = currentDmnd  ' Save for next dmnd Calculation
                        End If

                        ShowStageZone(index, previousTime, previousTime + .X)
                        previousTime += .X

                    Else   ' No demand for current stage
                        series.PointData.Add(New PointF(previousTime + .X, previousDmnd))

                        ShowStageZone(index, previousTime, previousTime + .X)
                        previousTime += .X
                    End If
                End With
            Next

            ' The final drop to 0 comes after the off slew time.
            previousTime += CSng(_tstatOffSlew)

            'Add the last point to the selected series for the 0% point
            series.PointData.Add(New PointF(previousTime, 0.0F))

            'Need to add/adjust the label because it only occurs at the last plotted point now
            Dim P_LabelTimeDelay As PointF = series.PointData.Item(oPointTimeDelay)

            ' Shifts the label copy right by 0.5% of the plotted length, for example 0.05 minutes
            ' on a 10-minute curve. The copy's index goes to the second point style.
            P_LabelTimeDelay.X = P_LabelTimeDelay.X + (previousTime * 0.005F)
            series.PointData.Insert(oPointTimeDelay + 1, P_LabelTimeDelay)
            AnalysisGraph.ChartGroups(0).ChartData.PointStylesList(1).PointIndex = oPointTimeDelay + 1

            'Set the upper X Axis RANGE
            With AnalysisGraph.ChartArea.AxisX
                .Max = CDbl(previousTime)
                .Min = 0
                .UnitMajor = 2
                .UnitMinor = 0.5
            End With

        End With
    End Sub

    ''' <summary>
    ''' WPF version of SetChartData with the same point rules. It builds one list and assigns it at
    ''' the end, and it leaves out skipped stages without changing any zone visibility.
    ''' </summary>
    Private Sub SetWPFChartData(stageData As List(Of PointF))
        Dim previousTime As Single = 0
        Dim previousDmnd As Single = 0
        Dim currentDmnd As Single = 0

        With WPFGraph.ChartData
            With .Children
                'Because a single legend includes 4 series, need to clear
                'the data in this seperate 'hidden' series
                .Item(1).ItemsSource = New List(Of Drawing.PointF)

                With .Item(ConfigSeries)
                    .ItemsSource = New List(Of Drawing.PointF)

                    'create point list.
                    Dim pts As New List(Of Drawing.PointF)
                    'Add the zero point (only one 'real' series should have that point...Note second point in JIC Off-Delay is turned off)
                    pts.Add(New Drawing.PointF(0.0F, 0.0F))

                    'Set the tooltip text
                    .ToolTip = String.Format("Time: {{#XVAL}} minutes, Demand: {{#YVAL}} {0}", ECM_Objects.UnitConverter.UnitString(GetDemandUnits))

                    Dim oPointTimeDelay As Integer

                    For index As Integer = 0 To 3
                        With stageData(index)
                            If Not (.X < 0) Then
                                If .Y > 0 Then
                                    Dim slewRateForPoint As Single

                                    If index = 3 Then
                                        slewRateForPoint = CalculateSlewRate(.Y, _tstatOffSlew, UserMem.GetFullOutput)
                                    Else
                                        slewRateForPoint = CalculateSlewRate(.Y, _tstatOnSlew, UserMem.GetFullOutput)
                                    End If

                                    currentDmnd = CalculateActualStageDemand(previousDmnd, slewRateForPoint, .Y, .X)

                                    If slewRateForPoint > .X Then
                                        pts.Add(New Drawing.PointF(previousTime + .X, currentDmnd))
                                        SetWPFAlertPoint(New PointF(previousTime + .X, .Y))
                                        previousDmnd = currentDmnd  ' Save for next dmnd Calculation
                                    Else
                                        pts.Add(New Drawing.PointF(previousTime + slewRateForPoint, currentDmnd))

                                        If index = 2 Then
                                            Dim avgTime As Single = ((previousTime * 2) + slewRateForPoint + .X) / 2

                                            pts.Add(New Drawing.PointF(avgTime, currentDmnd))
                                            oPointTimeDelay = pts.Count - 1
                                        End If

                                        pts.Add(New Drawing.PointF(previousTime + .X, currentDmnd))

                                        previousDmnd = currentDmnd  ' Save for next dmnd Calculation
                                    End If

                                    ShowWPFStageZone(index, previousTime, previousTime + .X)
                                    previousTime += .X
                                Else   ' No demand for current stage
                                    pts.Add(New Drawing.PointF(previousTime + .X, previousDmnd))

                                    ShowWPFStageZone(index, previousTime, previousTime + .X)
                                    previousTime += .X
                                End If
                            End If
                        End With
                    Next

                    previousTime += CSng(_tstatOffSlew)

                    'Add the last point to the selected series for the 0% point
                    pts.Add(New Drawing.PointF(previousTime, 0.0F))

                    'Need to add/adjust the label because it only occurs at the last plotted point now
                    Dim pt As Drawing.PointF = pts.Item(oPointTimeDelay)
                    pt.X += (previousTime * 0.005F)

                    pts.Insert(oPointTimeDelay + 1, pt)

                    'Set the upper X Axis RANGE
                    With WPFGraph.ChartView.AxisX
                        .Max = CDbl(previousTime)
                        .Min = 0
                        .MajorUnit = 2
                        .MinorUnit = 0.5
                    End With
                    .ItemsSource = pts
                End With
            End With
        End With
    End Sub

    ''' <summary>
    ''' Returns the demand reached at the end of a stage. If slewing takes longer than the stage, it
    ''' interpolates along the slew line; otherwise it returns the target. Example: going from 0
    ''' toward 600 with a 0.4-minute slew in a 0.25-minute stage gives 600 / 0.4 × 0.25 = 375.
    ''' </summary>
    Private Function CalculateActualStageDemand(curDmnd As Single, slewRate As Single, runDmnd As Single, runTime As Single) As Single
        'The slew rate calculation code below assumes that the current demand value cannot
        ' 'overshoot' the run demand value.
        If slewRate > runTime Then
            'Too short of a 'run' during the profile for the allowed slew rate
            ' to reach the desired demand (to slew to the next profile y-axis
            ' level).  Therefore we pick a point actually along the slew rate
            ' line based on the amount of time that the profile run time is.
            Return (((runDmnd - curDmnd) / slewRate) * runTime) + curDmnd
        Else
            'There is enough time for the slew rate to allow the full demand
            ' to be reached before the profile time 'runs' out (to slew to
            ' the next profile y-axis level).  Therefore the end point of the
            ' slew rate calculation (for this profile run state) is the
            ' profile demand level, i.e. the vertical line.
            Return runDmnd
        End If
    End Function

    ''' <summary>
    ''' Time in minutes to slew to a demand: demand × selected rate ÷ (0.75 × full output). For
    ''' example, demand 600, rate 0.5 and full output 1000 give 300 / 750 = 0.4. A zero demand or a
    ''' zero rate means no slew.
    ''' </summary>
    Private Function CalculateSlewRate(desiredDmnd As Single, slewRateSelected As Single, maxOutput As Single) As Single
        If desiredDmnd = 0.0F OrElse slewRateSelected = 0.0F Then
            Return 0
        Else
            Return (desiredDmnd * slewRateSelected) / (0.75 * maxOutput)
        End If
    End Function

    ''' <summary>
    ''' Shows the alarm zone with the same index as the stage and spans it from the stage's start
    ''' time to its end time on the X axis.
    ''' </summary>
    Private Sub ShowStageZone(inStage As Integer, timeStart As Single, timeStop As Single)
        With AnalysisGraph.ChartArea.PlotArea
            With .AlarmZones(inStage)
                .Visible = True
                .NearExtent = timeStart
                .FarExtent = timeStop
            End With
        End With
    End Sub

    Private Sub ShowWPFStageZone(inStage As Integer, timeStart As Single, timeStop As Single)
        With WPFGraph.ChartView
        End With
    End Sub
#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Flag set made of one base mode bit (Cool, HP, Heat, EM or Fan) plus modifier bits for Alt,
    ''' two-speed low, two-speed high and greater-of. The combined members let the report match
    ''' exact combinations with a masked comparison.
    ''' </summary>
    <Flags()>
    Private Enum TStatMode
        Unknown = 0

        Cool = &H1
        HP = &H2
        Heat = &H4
        EM = &H8
        Fan = &H10
        Alt = &H20
        TwoSpdLo = &H40
        TwoSpdHi = &H80
        GreaterOf = &H100

        EM_Alt = EM Or Alt

        HP_1Spd = HP
        HP_2SpdLo = HP Or TwoSpdLo
        HP_2SpdHi = HP Or TwoSpdHi
        HP_2SpdLoAlt = HP Or Alt Or TwoSpdLo

        Cool_1Spd = Cool
        Cool_2SpdLo = Cool Or TwoSpdLo
        Cool_2SpdHi = Cool Or TwoSpdHi
        Cool_2SpdLoAlt = Cool Or Alt Or TwoSpdLo
    End Enum

    ''' <summary>
    ''' Variable-speed label only: plain when neither W nor EM is on, heat, or emergency.
    ''' </summary>
    Private Enum PWMMode
        VSpd
        VSpdHeat
        VSpdEmer
    End Enum

    ''' <summary>
    ''' How variable-speed demand is formed. CalcVSpdDemand, the report and both plots branch on it.
    ''' </summary>
    Private Enum PWMDemandSource
        MinMax
        HPCool
        BackComb
        BackOnly
        GreaterOf
    End Enum
#End Region
End Class
