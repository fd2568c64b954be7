' Base analyzer for a motor program held in UserMemory. The shared factory picks a subclass from
' the program's product type. It then calls Configure to build tables that map thermostat lines
' and field-select taps to opto group bits, and PerformAnalysis to fill the summary and analysis
' text. Simulated inputs set through the power, PWM, mode, line and tap properties are recorded in
' one shared MotorInputsEventArgs; outside a BeginBatch/EndBatch pair, each change refreshes the
' per-line flags, re-runs the analysis and raises MotorInputsChanged. The Get...OptoGroup methods
' translate requested lines and taps into opto bits, and the GetActual...Response methods decode
' readings back, either through the tables or through fixed 142R and X13 combinations.
' ConfigureGraph stores and empties a WinForms C1 chart or a WPF chart and must come first; a PWM,
' constant-level or thermostat-profile setup then adds series at fixed indices that the alert and
' update helpers address.
Imports ECM_Objects
Imports System.Drawing
Imports System.Text
Imports C1.Win.C1Chart.Localization
Imports C1.Win.C1Chart
Imports C1.WPF.C1Chart
Imports System.Windows.Data
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Media
Imports WPF_Graphing
Imports Controls_Configuration

Public Class Analyzer
#Region "Types"
#Region "Constants"
    Const SkipStage As Single = -1.0F
#End Region
#Region "Events"
    ''' <summary>
    ''' Raised by RaiseMotorInputsChanged after an input change has been analyzed, carrying the
    ''' accumulated change set; it is not raised while a batch is open.
    ''' </summary>
    Public Event MotorInputsChanged(ByVal sender As Object, ByVal e As MotorInputsEventArgs)
#End Region
#Region "Enums"
    ''' <summary>
    ''' Indices of the Group0 series in the thermostat profile chart: Profile is 0 and Alerts is 1,
    ''' matching the order in which CreateProfileDataSeries and CreateWPFProfileDataSeries add them.
    ''' SetAlertPoint and SetWPFAlertPoint index by these values.
    ''' </summary>
    Protected Enum SeriesG0
        Profile
        Alerts
    End Enum
    ''' <summary>
    ''' Indices of the zone legend series. First and PreRunZone both equal 0 and the rest follow by
    ''' one, so Count is 4 and serves as the loop bound when those series are created.
    ''' </summary>
    Protected Enum SeriesG1
        First = 0
        PreRunZone = 0
        ShortRunZone
        FullZone
        OffDelayZone
        Count
    End Enum
#End Region
#End Region
#Region "Member Variables"
    ''' <summary>
    ''' Shared by the WinForms and WPF chart builders, so alarm-zone backgrounds, zone legend
    ''' swatches and the profile and alert series use the same colors; the WPF code copies the A, R,
    ''' G and B channels into media brushes.
    ''' </summary>
    Private ReadOnly ProfilePlotColor As System.Drawing.Color = System.Drawing.Color.Black
    Private ReadOnly AlertColor As System.Drawing.Color = System.Drawing.Color.Red
    Private ReadOnly PreRunColor As System.Drawing.Color = System.Drawing.Color.PaleTurquoise
    Private ReadOnly ShortRunColor As System.Drawing.Color = System.Drawing.Color.Thistle
    Private ReadOnly FullCapColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Private ReadOnly OffDelayColor As System.Drawing.Color = System.Drawing.Color.BurlyWood
    Private _isVSpdConfigured As Boolean = True
    Private _isTStatConfigured As Boolean = True
    ''' <summary>
    ''' Bit set of the field-select taps in use; Configure sets all four.
    ''' </summary>
    Private _fieldSelectUsed As FieldSelectTapFlags = FieldSelectTapFlags.None
    ''' <summary>
    ''' Lookup tables filled by Configure: each tap flag to its opto group 2 bit, and, for each tap,
    ''' positions A to D to the bit read back when that position is selected. GetOptoGroup2 and the
    ''' GetActual...Response methods read them.
    ''' </summary>
    Private _fieldSelectTaps As New Dictionary(Of FieldSelectTapFlags, FieldSelectLineInfo)
    Private _coolFieldSelectPositions As New Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
    Private _heatFieldSelectPositions As New Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
    Private _delayFieldSelectPositions As New Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
    Private _adjustFieldSelectPositions As New Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
    ''' <summary>
    ''' Bit set of the thermostat lines registered in _tstatLines; Configure rebuilds both together.
    ''' </summary>
    Private _tstatLinesUsed As TStatLineFlags = TStatLineFlags.None
    ''' <summary>
    ''' Maps each thermostat line flag to the opto group 1 bit it drives; both forward and reverse
    ''' translation go through this table.
    ''' </summary>
    Private _tstatLines As New Dictionary(Of TStatLineFlags, TStatLineInfo)
    Private _specialGroupLabel As String = "SPECIAL"
    Private _tstatLineGroupLabel As String = "INPUT LINES"
#End Region

    ''' <summary>
    ''' Program memory under analysis. Nothing means no program: PerformAnalysis reports that
    ''' instead of analyzing, and the Is...Configured properties then treat every mode as
    ''' configured.
    ''' </summary>
    Protected _userMem As UserMemory = Nothing
    Dim _appInfo As ECM_Application_Info = Nothing
    Dim _pgmInfo As ECM_Model_Info = Nothing
    Dim _powerOn As Boolean = False
    ''' <summary>
    ''' Current simulated inputs. Each property setter below updates one of these and, unless a
    ''' batch is open, re-runs the analysis.
    ''' </summary>
    Dim _selectedMode As DevBoxMode = DevBoxMode.None
    Dim _pwmState As Double = 0.0
    Private _tstatLineInputs As TStatLineFlags = TStatLineFlags.None
    ''' <summary>
    ''' Tap positions start at Off, a position the lookup tables do not hold, since only A to D are
    ''' registered.
    ''' </summary>
    Private _coolTap As FieldSelectPosition = FieldSelectPosition.Off
    Private _heatTap As FieldSelectPosition = FieldSelectPosition.Off
    Private _delayTap As FieldSelectPosition = FieldSelectPosition.Off
    Private _adjustTap As FieldSelectPosition = FieldSelectPosition.Off

    Private _graph As Ctl_Chart_2D = Nothing
    Private _wpfGraph As WPF_Graphing.AnalysisGraph = Nothing
    ''' <summary>
    ''' Pending change set shared by all setters. Each setter records what changed here, and this
    ''' same instance is passed to MotorInputsChanged, after which it is reset.
    ''' </summary>
    Dim _inputsChanged As New MotorInputsEventArgs
    ''' <summary>
    ''' Nesting depth of BeginBatch. While it is above zero, setters only record changes in
    ''' _inputsChanged, without analyzing or raising the event.
    ''' </summary>
    Dim _batchCount As Integer = 0
    ''' <summary>
    ''' Text builders behind Summary and Analysis. PerformAnalysis replaces them on every run rather
    ''' than appending to the old ones.
    ''' </summary>
    Protected _sbAnalysis As New StringBuilder
    Protected _sbSummary As New StringBuilder
#Region "Properties"
    Public Property FieldSelectUsed() As FieldSelectTapFlags
        Get
            Return _fieldSelectUsed
        End Get
        Set(ByVal value As FieldSelectTapFlags)
            _fieldSelectUsed = value
        End Set
    End Property
    ''' <summary>
    ''' Only this class and its subclasses can change the set of registered lines; Configure assigns
    ''' it.
    ''' </summary>
    Public Property TStatLinesUsed As TStatLineFlags
        Get
            Return _tstatLinesUsed
        End Get
        Protected Set(ByVal value As TStatLineFlags)
            _tstatLinesUsed = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live dictionary, so entries a caller adds or removes change how every
    ''' table-based translation method maps lines.
    ''' </summary>
    Public ReadOnly Property TStatLines As Dictionary(Of TStatLineFlags, TStatLineInfo)
        Get
            Return _tstatLines
        End Get
    End Property
    Public ReadOnly Property FieldSelectTaps As Dictionary(Of FieldSelectTapFlags, FieldSelectLineInfo)
        Get
            Return _fieldSelectTaps
        End Get
    End Property
    Public ReadOnly Property CoolFieldSelectPositions As Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
        Get
            Return _coolFieldSelectPositions
        End Get
    End Property
    Public ReadOnly Property HeatFieldSelectPositions As Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
        Get
            Return _heatFieldSelectPositions
        End Get
    End Property
    Public ReadOnly Property DelayFieldSelectPositions As Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
        Get
            Return _delayFieldSelectPositions
        End Get
    End Property
    Public ReadOnly Property AdjustFieldSelectPositions As Dictionary(Of FieldSelectPosition, FieldSelectLineInfo)
        Get
            Return _adjustFieldSelectPositions
        End Get
    End Property
    ''' <summary>
    ''' True when the program runs a variable-speed input mode, which the PWMState setter requires
    ''' before accepting a value. With no program loaded, every mode counts as configured.
    ''' </summary>
    Public Overridable ReadOnly Property IsVSpdConfigured As Boolean
        Get
            If UserMem Is Nothing Then
                Return True
            End If
            Select Case UserMem.OpMode
                Case UserMemory.OperatingMode.Discrete, UserMemory.OperatingMode.PWM, UserMemory.OperatingMode.Nidec, UserMemory.OperatingMode.PWMEnable
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nidec appears both here and in IsTStatConfigured, so a Nidec program reports both variable
    ''' speed with enable and thermostat inputs.
    ''' </summary>
    Public Overridable ReadOnly Property IsVSpdConfiguredWithEnable As Boolean
        Get
            If UserMem Is Nothing Then
                Return True
            Else
                Return UserMem.OpMode = UserMemory.OperatingMode.PWMEnable OrElse UserMem.OpMode = UserMemory.OperatingMode.Nidec
            End If
        End Get
    End Property
    ''' <summary>
    ''' True for the Thermostat and Nidec modes, or when no program is loaded.
    ''' </summary>
    Public Overridable ReadOnly Property IsTStatConfigured As Boolean
        Get
            If UserMem Is Nothing Then
                Return True
            Else
                Return UserMem.OpMode = UserMemory.OperatingMode.Thermostat OrElse UserMem.OpMode = UserMemory.OperatingMode.Nidec
            End If
        End Get
    End Property
    Public Property SpecialGroupLabel() As String
        Get
            Return _specialGroupLabel
        End Get
        Set(ByVal Value As String)
            _specialGroupLabel = Value
        End Set
    End Property
    Public Property TStatGroupLabel() As String
        Get
            Return _tstatLineGroupLabel
        End Get
        Set(ByVal Value As String)
            _tstatLineGroupLabel = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds the line and tap tables that all table-based translation methods read. Subclasses
    ''' override it to register different lines. The factory calls it once, right after construction
    ''' and before the first analysis.
    ''' </summary>
    Public Overridable Sub Configure()
        Dim nextLine As TStatLineFlags
        TStatLinesUsed = TStatLineFlags.None
        TStatLines.Clear()

        ' Starting at Line0, each left shift moves nextLine to the next single bit, so the seven
        ' entries get consecutive bit keys. The first holds Y2, the second Y1, then O, W, EM, G
        ' and R. Item assignment adds or replaces the entry for a key.
        nextLine = TStatLineFlags.Line0
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.Y2, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.Y1, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.O, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.W, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.EM, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.G, True)

        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or nextLine
        TStatLines.Item(nextLine) = New TStatLineInfo(String.Empty, OptoGroup1Flags.R, True)

        ' The BK entry is keyed by LineSpecial, so GetOptoGroup1 and GetActualOptoGroup1Response
        ' reach it through their LineSpecial checks.
        nextLine <<= 1
        TStatLinesUsed = TStatLinesUsed Or TStatLineFlags.LineSpecial
        TStatLines.Item(TStatLineFlags.LineSpecial) = New TStatLineInfo(String.Empty, OptoGroup1Flags.BK, True)

        ' Unlike TStatLines, the field-select dictionaries are filled with Add, which throws if
        ' the key is already present. These keys must therefore not yet be in them when Configure
        ' runs.
        FieldSelectUsed = FieldSelectTapFlags.Cool Or FieldSelectTapFlags.Heat Or FieldSelectTapFlags.Delay Or FieldSelectTapFlags.Adjust
        'We don't clear the _fieldSelectTaps dictionary, because we reuse the analyzer object.
        'The _fieldSelectTaps dictionary caches the user-selected label strings and only the start input 
        'phases (FieldSelectTaps), TStat Positions/Phases (HeatFieldSelectPositions, CoolFieldSelectPositions,
        'DelayFieldSelectPositions, AdjustFieldSelectPositions), and Margin Positions/Phases
        '(DelayFieldSelectPositions, CoolFieldSelectPositions) configuration.
        FieldSelectTaps.Add(FieldSelectTapFlags.Adjust,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.AdjInPhase, True))
        FieldSelectTaps.Add(FieldSelectTapFlags.Cool,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.CoolInPhase, True))
        FieldSelectTaps.Add(FieldSelectTapFlags.Delay,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.DelayInPhase, True))
        FieldSelectTaps.Add(FieldSelectTapFlags.Heat,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.HeatInPhase, True))

        ' Position tables read by the GetActual...TapOptoGroup2Response methods. In each table, A
        ' holds None, while B, C and D hold another tap's in-phase flag, out-of-phase flag and a
        ' third flag. Cool positions use delay flags, heat uses adjust, delay uses cool, and
        ' adjust uses heat.
        CoolFieldSelectPositions.Add(FieldSelectPosition.A,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.None, True))
        CoolFieldSelectPositions.Add(FieldSelectPosition.B,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.DelayInPhase, True))
        CoolFieldSelectPositions.Add(FieldSelectPosition.C,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.DelayOutOfPhase, True))
        CoolFieldSelectPositions.Add(FieldSelectPosition.D,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.Delay_D, True))

        HeatFieldSelectPositions.Add(FieldSelectPosition.A,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.None, True))
        HeatFieldSelectPositions.Add(FieldSelectPosition.B,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.AdjInPhase, True))
        HeatFieldSelectPositions.Add(FieldSelectPosition.C,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.AdjOutOfPhase, True))
        HeatFieldSelectPositions.Add(FieldSelectPosition.D,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.Adj_Test, True))

        DelayFieldSelectPositions.Add(FieldSelectPosition.A,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.None, True))
        DelayFieldSelectPositions.Add(FieldSelectPosition.B,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.CoolInPhase, True))
        DelayFieldSelectPositions.Add(FieldSelectPosition.C,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.CoolOutOfPhase, True))
        DelayFieldSelectPositions.Add(FieldSelectPosition.D,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.Cool_D, True))

        AdjustFieldSelectPositions.Add(FieldSelectPosition.A,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.None, True))
        AdjustFieldSelectPositions.Add(FieldSelectPosition.B,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.HeatInPhase, True))
        AdjustFieldSelectPositions.Add(FieldSelectPosition.C,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.HeatOutOfPhase, True))
        AdjustFieldSelectPositions.Add(FieldSelectPosition.D,
            New FieldSelectLineInfo(String.Empty, OptoGroup2Flags.Heat_D, True))
    End Sub
    ''' <summary>
    ''' Converts requested lines into the fixed opto group 1 combinations used for 142R, not the
    ''' TStatLines entries, though a line still counts only if TStatLines holds its key. Example:
    ''' Line0 gives O and Line2 gives EM and G, so the pair together gives O, EM and G, the same
    ''' bits Line3 alone gives. GetActual142OptoGroup1Response reverses this mapping.
    ''' </summary>
    Public Function Get142ROptoGroup1(lineFlags As TStatLineFlags) As OptoGroup1Flags
        Dim optoFlags As OptoGroup1Flags = OptoGroup1Flags.None
        If (lineFlags And TStatLineFlags.Line0) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line0) Then
            optoFlags = optoFlags Or OptoGroup1Flags.O
        End If
        If (lineFlags And TStatLineFlags.Line1) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line1) Then
            optoFlags = optoFlags Or OptoGroup1Flags.O Or OptoGroup1Flags.BK
        End If
        If (lineFlags And TStatLineFlags.Line2) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line2) Then
            optoFlags = optoFlags Or OptoGroup1Flags.EM Or OptoGroup1Flags.G
        End If
        If (lineFlags And TStatLineFlags.Line3) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line3) Then
            optoFlags = optoFlags Or OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.G
        End If
        If (lineFlags And TStatLineFlags.Line4) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line4) Then
            optoFlags = optoFlags Or OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.BK Or OptoGroup1Flags.G
        End If
        Return optoFlags
    End Function
    ''' <summary>
    ''' Forward translation through the TStatLines table: ORs the opto group 1 bit of each requested
    ''' line that has an entry. Requested lines without an entry add nothing, and None gives None.
    ''' With Configure's table, Line0 plus LineSpecial gives Y2 plus BK.
    ''' </summary>
    Public Function GetOptoGroup1(lineFlags As TStatLineFlags) As OptoGroup1Flags
        Dim optoFlags As OptoGroup1Flags = OptoGroup1Flags.None
        If (lineFlags And TStatLineFlags.LineSpecial) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.LineSpecial) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.LineSpecial).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line0) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line0) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line0).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line1) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line1) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line1).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line2) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line2) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line2).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line3) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line3) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line3).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line4) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line4) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line4).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line5) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line5) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line5).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line6) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line6) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line6).OptoGroup1Flag
        End If
        If (lineFlags And TStatLineFlags.Line7) <> 0 AndAlso TStatLines.ContainsKey(TStatLineFlags.Line7) Then
            optoFlags = optoFlags Or TStatLines(TStatLineFlags.Line7).OptoGroup1Flag
        End If
        Return optoFlags
    End Function
    ''' <summary>
    ''' Fixed X13 translation that ignores TStatLines: Line0, Line2, Line3 and Line4 set T1, T3, T4
    ''' and T5. Line1 is translated by GetX13OptoGroup3 instead, and other line bits are dropped.
    ''' </summary>
    Public Function GetX13OptoGroup1(lineFlags As TStatLineFlags) As X13OptoGroupFlags
        Dim optoFlags As X13OptoGroupFlags = X13OptoGroupFlags.None
        If (lineFlags And TStatLineFlags.Line0) <> 0 Then
            optoFlags = optoFlags Or X13OptoGroupFlags.T1
        End If
        If (lineFlags And TStatLineFlags.Line2) <> 0 Then
            optoFlags = optoFlags Or X13OptoGroupFlags.T3
        End If
        If (lineFlags And TStatLineFlags.Line3) <> 0 Then
            optoFlags = optoFlags Or X13OptoGroupFlags.T4
        End If
        If (lineFlags And TStatLineFlags.Line4) <> 0 Then
            optoFlags = optoFlags Or X13OptoGroupFlags.T5
        End If
        Return optoFlags
    End Function
    ''' <summary>
    ''' Only Line1 is carried into this group, as T2; any other line bits yield None.
    ''' </summary>
    Public Function GetX13OptoGroup3(lineFlags As TStatLineFlags) As X13OptoGroupFlags
        Dim optoFlags As X13OptoGroupFlags = X13OptoGroupFlags.None
        If (lineFlags And TStatLineFlags.Line1) <> 0 Then
            optoFlags = optoFlags Or X13OptoGroupFlags.T2
        End If
        Return optoFlags
    End Function
    ''' <summary>
    ''' Forward translation for field-select taps. Each requested tap is looked up with the indexer,
    ''' which throws KeyNotFoundException if Configure has not registered it, so this must run after
    ''' Configure.
    ''' </summary>
    Public Function GetOptoGroup2(tapFlags As FieldSelectTapFlags) As OptoGroup2Flags
        Dim optoFlags As OptoGroup2Flags = OptoGroup2Flags.None
        If (tapFlags And FieldSelectTapFlags.Adjust) <> 0 Then
            optoFlags = optoFlags Or FieldSelectTaps(FieldSelectTapFlags.Adjust).OptoGroup2Flag
        End If
        If (tapFlags And FieldSelectTapFlags.Cool) <> 0 Then
            optoFlags = optoFlags Or FieldSelectTaps(FieldSelectTapFlags.Cool).OptoGroup2Flag
        End If
        If (tapFlags And FieldSelectTapFlags.Delay) <> 0 Then
            optoFlags = optoFlags Or FieldSelectTaps(FieldSelectTapFlags.Delay).OptoGroup2Flag
        End If
        If (tapFlags And FieldSelectTapFlags.Heat) <> 0 Then
            optoFlags = optoFlags Or FieldSelectTaps(FieldSelectTapFlags.Heat).OptoGroup2Flag
        End If
        Return optoFlags
    End Function
    ''' <summary>
    ''' Reverse of GetOptoGroup1: a line is reported when any bit of its registered flag appears in
    ''' the reading, and bits that no entry owns are ignored. With Configure's table, a reading of
    ''' Y2 plus W yields Line0 plus whichever line key Configure stored with W.
    ''' </summary>
    Public Function GetActualOptoGroup1Response(ByVal optoGroup1 As OptoGroup1Flags) As TStatLineFlags
        Dim lineFlags As TStatLineFlags = TStatLineFlags.None
        If TStatLines.ContainsKey(TStatLineFlags.LineSpecial) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.LineSpecial).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.LineSpecial
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line0) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line0).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line0
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line1) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line1).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line1
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line2) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line2).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line2
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line3) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line3).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line3
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line4) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line4).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line4
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line5) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line5).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line5
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line6) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line6).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line6
        End If
        If TStatLines.ContainsKey(TStatLineFlags.Line7) AndAlso _
        (optoGroup1 And TStatLines(TStatLineFlags.Line7).OptoGroup1Flag) <> 0 Then
            lineFlags = lineFlags Or TStatLineFlags.Line7
        End If
        Return lineFlags
    End Function
    ''' <summary>
    ''' Decodes an X13 reading in which lines are recognized by bit pairs: Line0 needs O and BK,
    ''' Line1 needs Y2, and Line2 needs Y1 and W. Each pair must be fully present; one bit of a pair
    ''' alone reports nothing.
    ''' </summary>
    Public Function GetActualX13OptoGroup1Response(ByVal optoGroup1 As OptoGroup1Flags) As TStatLineFlags
        Dim lineFlags As TStatLineFlags = TStatLineFlags.None

        If (optoGroup1 And (OptoGroup1Flags.O Or OptoGroup1Flags.BK)) = (OptoGroup1Flags.O Or OptoGroup1Flags.BK) Then
            lineFlags = lineFlags Or TStatLineFlags.Line0
        End If
        If (optoGroup1 And OptoGroup1Flags.Y2) = OptoGroup1Flags.Y2 Then
            lineFlags = lineFlags Or TStatLineFlags.Line1
        End If
        If (optoGroup1 And (OptoGroup1Flags.Y1 Or OptoGroup1Flags.W)) = (OptoGroup1Flags.Y1 Or OptoGroup1Flags.W) Then
            lineFlags = lineFlags Or TStatLineFlags.Line2
        End If
        ' EM and G together report Line4, while EM without G reports Line3, so the two are never
        ' reported together. Example: EM, G and Y2 give Line1 plus Line4, and EM with Y2 gives
        ' Line1 plus Line3.
        If (optoGroup1 And (OptoGroup1Flags.EM Or OptoGroup1Flags.G)) = (OptoGroup1Flags.EM Or OptoGroup1Flags.G) Then
            lineFlags = lineFlags Or TStatLineFlags.Line4
        ElseIf (optoGroup1 And OptoGroup1Flags.EM) = OptoGroup1Flags.EM Then
            lineFlags = lineFlags Or TStatLineFlags.Line3
        End If

        Return lineFlags
    End Function
    ''' <summary>
    ''' Decodes the 142R combinations by superset tests, so a reading that holds a larger
    ''' combination also satisfies the smaller ones inside it. A reading of O, EM, BK and G sets
    ''' Line0 through Line4 together, and O with BK sets Line0 and Line1.
    ''' </summary>
    Public Function GetActual142OptoGroup1Response(ByVal optoGroup1 As OptoGroup1Flags) As TStatLineFlags
        Dim lineFlags As TStatLineFlags = TStatLineFlags.None
        If (optoGroup1 And OptoGroup1Flags.O) = OptoGroup1Flags.O Then
            lineFlags = lineFlags Or TStatLineFlags.Line0
        End If
        If (optoGroup1 And (OptoGroup1Flags.O Or OptoGroup1Flags.BK)) = (OptoGroup1Flags.O Or OptoGroup1Flags.BK) Then
            lineFlags = lineFlags Or TStatLineFlags.Line1
        End If
        If (optoGroup1 And (OptoGroup1Flags.EM Or OptoGroup1Flags.G)) = (OptoGroup1Flags.EM Or OptoGroup1Flags.G) Then
            lineFlags = lineFlags Or TStatLineFlags.Line2
        End If
        If (optoGroup1 And (OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.G)) = _
        (OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.G) Then
            lineFlags = lineFlags Or TStatLineFlags.Line3
        End If
        If (optoGroup1 And (OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.BK Or OptoGroup1Flags.G)) = _
        (OptoGroup1Flags.O Or OptoGroup1Flags.EM Or OptoGroup1Flags.BK Or OptoGroup1Flags.G) Then
            lineFlags = lineFlags Or TStatLineFlags.Line4
        End If

        Return lineFlags
    End Function
    ''' <summary>
    ''' Reverse of GetOptoGroup2: a tap is reported when any bit of its registered flag is in the
    ''' reading. ContainsKey guards against missing entries instead of throwing.
    ''' </summary>
    Public Function GetActualOptoGroup2Response(ByVal optoGroup2 As OptoGroup2Flags) As FieldSelectTapFlags
        Dim tapFlags As FieldSelectTapFlags = FieldSelectTapFlags.None
        If FieldSelectTaps.ContainsKey(FieldSelectTapFlags.Adjust) AndAlso _
        (optoGroup2 And FieldSelectTaps(FieldSelectTapFlags.Adjust).OptoGroup2Flag) <> 0 Then
            tapFlags = tapFlags Or FieldSelectTapFlags.Adjust
        End If
        If FieldSelectTaps.ContainsKey(FieldSelectTapFlags.Cool) AndAlso _
        (optoGroup2 And FieldSelectTaps(FieldSelectTapFlags.Cool).OptoGroup2Flag) <> 0 Then
            tapFlags = tapFlags Or FieldSelectTapFlags.Cool
        End If
        If FieldSelectTaps.ContainsKey(FieldSelectTapFlags.Delay) AndAlso _
        (optoGroup2 And FieldSelectTaps(FieldSelectTapFlags.Delay).OptoGroup2Flag) <> 0 Then
            tapFlags = tapFlags Or FieldSelectTapFlags.Delay
        End If
        If FieldSelectTaps.ContainsKey(FieldSelectTapFlags.Heat) AndAlso _
        (optoGroup2 And FieldSelectTaps(FieldSelectTapFlags.Heat).OptoGroup2Flag) <> 0 Then
            tapFlags = tapFlags Or FieldSelectTapFlags.Heat
        End If
        Return tapFlags
    End Function
    ''' <summary>
    ''' Resolves the cool tap position from a reading using CoolFieldSelectPositions. Later tests
    ''' override earlier ones, so C wins over B. A is both the starting value and the result when
    ''' neither B nor C matches.
    ''' </summary>
    Public Function GetActualCoolTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If CoolFieldSelectPositions.ContainsKey(FieldSelectPosition.A) AndAlso _
        (optoGroup2 And CoolFieldSelectPositions(FieldSelectPosition.A).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If CoolFieldSelectPositions.ContainsKey(FieldSelectPosition.B) AndAlso _
        (optoGroup2 And CoolFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If CoolFieldSelectPositions.ContainsKey(FieldSelectPosition.C) AndAlso _
        (optoGroup2 And CoolFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        ' D needs a D entry and both B and C matched. CShort(True) is -1, with all bits set, and
        ' CShort(False) is 0, so the mask keeps the B and C bits only when hasB and hasC are both
        ' true. Example: the B bit alone gives B, C alone gives C, and both give D.
        If CoolFieldSelectPositions.ContainsKey(FieldSelectPosition.D) AndAlso
        (optoGroup2 And (CoolFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag Or CoolFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) _
         And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' X13 form of the cool resolution, tested against fixed OptoGroup2X13ReceivedFlags members
    ''' instead of the position table. CoolInPhase selects B, and CoolOutOfPhase selects C,
    ''' overriding B.
    ''' </summary>
    Public Function GetActualX13CoolTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2X13ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.None) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.CoolInPhase) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If ((optoGroup2 And OptoGroup2X13ReceivedFlags.CoolOutOfPhase)) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        ' D again requires both hasB and hasC, since CShort(False) on either one zeroes the whole
        ' mask; the literal then limits which reading bits can make the test nonzero.
        If (optoGroup2 And 17 And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' Same B, C and D resolution as the cool version, using HeatFieldSelectPositions.
    ''' </summary>
    Public Function GetActualHeatTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If HeatFieldSelectPositions.ContainsKey(FieldSelectPosition.A) AndAlso _
        (optoGroup2 And HeatFieldSelectPositions(FieldSelectPosition.A).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If HeatFieldSelectPositions.ContainsKey(FieldSelectPosition.B) AndAlso _
        (optoGroup2 And HeatFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If HeatFieldSelectPositions.ContainsKey(FieldSelectPosition.C) AndAlso _
        (optoGroup2 And HeatFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If HeatFieldSelectPositions.ContainsKey(FieldSelectPosition.D) AndAlso _
        (optoGroup2 And (HeatFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag Or HeatFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) _
         And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' X13 heat resolution: HeatInPhase gives B, HeatOutOfPhase gives C, and D needs both flags
    ''' seen, as in the cool variant but with its own literal mask.
    ''' </summary>
    Public Function GetActualX13HeatTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2X13ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.None) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.HeatInPhase) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If ((optoGroup2 And OptoGroup2X13ReceivedFlags.HeatOutOfPhase)) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If (optoGroup2 And 34 And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' Same resolution against DelayFieldSelectPositions; with no matching bits the result stays A.
    ''' </summary>
    Public Function GetActualDelayTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If DelayFieldSelectPositions.ContainsKey(FieldSelectPosition.A) AndAlso _
        (optoGroup2 And DelayFieldSelectPositions(FieldSelectPosition.A).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If DelayFieldSelectPositions.ContainsKey(FieldSelectPosition.B) AndAlso _
        (optoGroup2 And DelayFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If DelayFieldSelectPositions.ContainsKey(FieldSelectPosition.C) AndAlso _
        (optoGroup2 And DelayFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If DelayFieldSelectPositions.ContainsKey(FieldSelectPosition.D) AndAlso
        (optoGroup2 And (DelayFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag Or DelayFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) _
         And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' X13 delay resolution: DelayInPhase gives B, DelayOutOfPhase gives C, and both seen give D.
    ''' </summary>
    Public Function GetActualX13DelayTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2X13ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.None) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.DelayInPhase) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If ((optoGroup2 And OptoGroup2X13ReceivedFlags.DelayOutOfPhase)) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If (optoGroup2 And 136 And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' Same resolution against AdjustFieldSelectPositions.
    ''' </summary>
    Public Function GetActualAdjustTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If AdjustFieldSelectPositions.ContainsKey(FieldSelectPosition.A) AndAlso _
        (optoGroup2 And AdjustFieldSelectPositions(FieldSelectPosition.A).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If AdjustFieldSelectPositions.ContainsKey(FieldSelectPosition.B) AndAlso _
        (optoGroup2 And AdjustFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If AdjustFieldSelectPositions.ContainsKey(FieldSelectPosition.C) AndAlso _
        (optoGroup2 And AdjustFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If AdjustFieldSelectPositions.ContainsKey(FieldSelectPosition.D) AndAlso
        (optoGroup2 And (AdjustFieldSelectPositions(FieldSelectPosition.B).OptoGroup2Flag Or AdjustFieldSelectPositions(FieldSelectPosition.C).OptoGroup2Flag) _
         And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' X13 adjust resolution: AdjInPhase gives B, AdjOutOfPhase gives C, and both seen give D.
    ''' </summary>
    Public Function GetActualX13AdjustTapOptoGroup2Response(ByVal optoGroup2 As OptoGroup2X13ReceivedFlags) As FieldSelectPosition
        Dim selectTap As FieldSelectPosition = FieldSelectPosition.A
        Dim hasB As Boolean = False
        Dim hasC As Boolean = False
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.None) <> 0 Then
            selectTap = FieldSelectPosition.A
        End If
        If (optoGroup2 And OptoGroup2X13ReceivedFlags.AdjInPhase) <> 0 Then
            selectTap = FieldSelectPosition.B
            hasB = True
        End If
        If ((optoGroup2 And OptoGroup2X13ReceivedFlags.AdjOutOfPhase)) <> 0 Then
            selectTap = FieldSelectPosition.C
            hasC = True
        End If
        If (optoGroup2 And 68 And CShort(hasB) And CShort(hasC)) <> 0 Then
            selectTap = FieldSelectPosition.D
        End If
        Return selectTap
    End Function
    ''' <summary>
    ''' Blocks parameterless construction. A subclass constructor that does not explicitly call the
    ''' three-argument base constructor reaches this one and throws.
    ''' </summary>
    Protected Sub New()
        Throw New Exception("Analyzer may not be created with the default constructor")
    End Sub
    ''' <summary>
    ''' Code in this assembly or in subclasses can construct directly, but it then has to call
    ''' Configure and PerformAnalysis itself. The text buffers hold a placeholder until the first
    ''' analysis replaces them.
    ''' </summary>
    Protected Friend Sub New(ByVal pgm As UserMemory, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing)
        UserMem = pgm
        Me.AppInfo = appInfo
        Me.PgmInfo = pgmInfo
        _sbSummary.AppendLine("No Memory Selected")
        _sbAnalysis.AppendLine("No Memory Selected")
    End Sub

    ''' <summary>
    ''' Both public factories go through CreateNewAnalyzer and differ only in the flag they pass,
    ''' which is consulted only when pgm is Nothing. Both return an analyzer that is already
    ''' configured and analyzed, typed as Object.
    ''' </summary>
    Public Shared Function Create(ByVal pgm As UserMemory, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing) As Object
        Return CreateNewAnalyzer(pgm, True, appInfo, pgmInfo)
    End Function
    Public Shared Function CreateManual(ByVal pgm As UserMemory, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing) As Object
        Return CreateNewAnalyzer(pgm, False, appInfo, pgmInfo)
    End Function
    ''' <summary>
    ''' Chooses the concrete analyzer from the program's product type, then configures it and runs
    ''' the first analysis.
    ''' </summary>
    Private Shared Function CreateNewAnalyzer(ByVal pgm As UserMemory, ByVal DoNotSkipUserMem As Boolean, Optional ByVal appInfo As ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Model_Info = Nothing) As Object
        Dim newAnalyzer As Object
        ' With no program, a base Analyzer is created; after the analysis below, its summary and
        ' analysis both read No Program Selected.
        If pgm Is Nothing Then
            newAnalyzer = New Analyzer(Nothing, Nothing, Nothing)
            If DoNotSkipUserMem AndAlso newAnalyzer.UserMem IsNot Nothing AndAlso (newAnalyzer.UserMem.MotorProductType = UserMemory.ProductTypes.BG1_12A Or newAnalyzer.UserMem.MotorProductType = UserMemory.ProductTypes.BG1_21A) Then
                newAnalyzer.UserMem.WordValueAt("_nvFlg1") = 3
            End If
        Else
            ' Several product types share one subclass, for example both CR142 types, or the three
            ' SyMAXi types.
            Select Case pgm.MotorProductType
                Case UserMemory.ProductTypes.ECM_5P0
                    newAnalyzer = New Analyzer5p0(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_142R
                    newAnalyzer = New Analyzer142R(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_CR142, UserMemory.ProductTypes.ECM_CR142_5000_000
                    newAnalyzer = New AnalyzerCR142(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_3P0
                    newAnalyzer = New Analyzer3P0(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_59
                    newAnalyzer = New Analyzer59(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_CR59_LORROVEX
                    newAnalyzer = New AnalyzerCR59_Lorrovex(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_CR59_ICE
                    newAnalyzer = New AnalyzerCR59_ICE(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ICM_42FR
                    newAnalyzer = New Analyzer42fr(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_CRENDURA_2_0a
                    newAnalyzer = New AnalyzerEndura(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.ECM_CRENDURAPRO_2_0a, UserMemory.ProductTypes.BG1_21A, UserMemory.ProductTypes.BG1_12A
                    newAnalyzer = New AnalyzerEnduraPro(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.MPT_2_8
                    newAnalyzer = New AnalyzerMPT28(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.BG1_DECSTAR
                    newAnalyzer = New AnalyzerDECStar(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.SYMAXi_5_6E, UserMemory.ProductTypes.SYMAXi_56E_WithEE, UserMemory.ProductTypes.SYMAXi_56E_WithHall
                    newAnalyzer = New AnalyzerSyMAXi56(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.CMC_DECSTAR_Lite
                    newAnalyzer = New AnalyzerDECStarEVRALIX(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.MPT_3_5
                    newAnalyzer = New AnalyzerMPT35(pgm, appInfo, pgmInfo)
                Case UserMemory.ProductTypes.X13
                    newAnalyzer = New AnalyzerX13(pgm, appInfo, pgmInfo)
                ' Any product type not listed here, including ECM_CRENDURAPRO_2_0a_V18, gets the
                ' base class, whose analysis writes only the summary and Analysis Not Supported.
                Case Else
                    newAnalyzer = New Analyzer(pgm, appInfo, pgmInfo)
            End Select
        End If
        ' newAnalyzer is typed Object, so these calls bind at run time to the created type's
        ' members. Configure runs first so the line and tap tables exist before the analysis or
        ' any input mapping.
        newAnalyzer.Configure()
        'Analyze the program to populate analysis fields
        newAnalyzer.PerformAnalysis()
        Return newAnalyzer
    End Function
    ''' <summary>
    ''' Overridable: IsVSpdConfigured, IsTStatConfigured and the Append helpers read this property,
    ''' so an override changes what they see, while PerformAnalysis tests the _userMem field
    ''' directly.
    ''' </summary>
    Public Overridable Property UserMem As UserMemory
        Get
            Return _userMem
        End Get
        Protected Set(value As UserMemory)
            _userMem = value
        End Set
    End Property
    Property AppInfo As ECM_Application_Info
        Get
            Return _appInfo
        End Get
        Set(value As ECM_Application_Info)
            _appInfo = value
        End Set
    End Property
    Property PgmInfo As ECM_Model_Info
        Get
            Return _pgmInfo
        End Get
        Set(value As ECM_Model_Info)
            _pgmInfo = value
        End Set
    End Property

    ''' <summary>
    ''' A mode change re-runs the analysis without marking anything in _inputsChanged, so handlers
    ''' receive whatever changes were already pending. Setting the same value does nothing.
    ''' </summary>
    Property SelectedMode As DevBoxMode
        Get
            Return _selectedMode
        End Get
        Set(value As DevBoxMode)
            If _selectedMode <> value Then
                _selectedMode = value
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A power toggle marks PowerChanged and overwrites the pending line set with the full current
    ''' TStatLineInputs, rather than only the toggled lines that the TStatLineInputs setter records.
    ''' </summary>
    Property PowerOn As Boolean
        Get
            Return _powerOn
        End Get
        Set(value As Boolean)
            If _powerOn <> value Then
                _powerOn = value
                If _inputsChanged Is Nothing Then
                    _inputsChanged = New MotorInputsEventArgs
                End If
                _inputsChanged.PowerChanged = True
                _inputsChanged.TStatLines = Me.TStatLineInputs
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Ignored when the program is not in a variable-speed mode, and when the value is unchanged;
    ''' no range is enforced on the duty cycle here.
    ''' </summary>
    Public Overridable Property PWMState As Double
        Get
            Return _pwmState
        End Get
        Set(value As Double)
            If IsVSpdConfigured AndAlso _pwmState <> value Then
                _pwmState = value
                If _inputsChanged Is Nothing Then
                    _inputsChanged = New MotorInputsEventArgs
                End If
                _inputsChanged.PWMChanged = True
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Current thermostat line inputs as a bit set; CopyLineTaps translates them into opto bits.
    ''' </summary>
    Public Property TStatLineInputs As TStatLineFlags
        Get
            Return _tstatLineInputs
        End Get
        Set(value As TStatLineFlags)
            If _tstatLineInputs <> value Then
                ' XOR yields the lines that toggled, and ORing them into the pending set lets
                ' several changes accumulate. Example: going from Line0 and Line2 to Line2 and
                ' Line3 records Line0 and Line3, but not Line2.
                _inputsChanged.TStatLines = _inputsChanged.TStatLines Or (_tstatLineInputs Xor value)
                _tstatLineInputs = value
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each tap setter marks its own tap flag in the pending change set; the four setters differ
    ''' only in their field and flag.
    ''' </summary>
    Public Property CoolTap As FieldSelectPosition
        Get
            Return _coolTap
        End Get
        Set(value As FieldSelectPosition)
            If _coolTap <> value Then
                _coolTap = value
                _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Cool
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    Public Property HeatTap As FieldSelectPosition
        Get
            Return _heatTap
        End Get
        Set(value As FieldSelectPosition)
            If _heatTap <> value Then
                _heatTap = value
                _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Heat
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    Public Property DelayTap As FieldSelectPosition
        Get
            Return _delayTap
        End Get
        Set(value As FieldSelectPosition)
            If _delayTap <> value Then
                _delayTap = value
                _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Delay
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property
    Public Property AdjustTap As FieldSelectPosition
        Get
            Return _adjustTap
        End Get
        Set(value As FieldSelectPosition)
            If _adjustTap <> value Then
                _adjustTap = value
                _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Adjust
                If _batchCount = 0 Then
                    ApplyMotorInputs(_inputsChanged)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text built by the most recent PerformAnalysis or PerformManualAnalysis run.
    ''' </summary>
    Public ReadOnly Property Summary As String
        Get
            Return _sbSummary.ToString
        End Get
    End Property
    Public ReadOnly Property Analysis As String
        Get
            Return _sbAnalysis.ToString
        End Get
    End Property
    ''' <summary>
    ''' Nothing until ConfigureGraph stores a chart.
    ''' </summary>
    Public ReadOnly Property AnalysisGraph As Ctl_Chart_2D
        Get
            Return _graph
        End Get
    End Property
    Public ReadOnly Property WPFGraph As WPF_Graphing.AnalysisGraph
        Get
            Return _wpfGraph
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Without AppInfo, only the serial number is written, in base 36, which needs UserMem to be
    ''' set. With AppInfo, both names are written, using UNKNOWN when PgmInfo is missing.
    ''' </summary>
    Protected Sub AppendUserMemInfo(ByVal sb As StringBuilder)
        If AppInfo Is Nothing Then
            sb.AppendLine("Serial #: " & UserMem.SerialNumberAsBase36)
            Exit Sub
        End If
        sb.Append("Application Name: ")
        If AppInfo IsNot Nothing Then
            sb.AppendLine(AppInfo.AppName)
        Else
            sb.AppendLine("UNKNOWN")
        End If

        sb.Append("Program Name: ")
        If PgmInfo IsNot Nothing Then
            sb.AppendLine(PgmInfo.MdlName)
        Else
            sb.AppendLine("UNKNOWN")
        End If
    End Sub

    ''' <summary>
    ''' Writes the operating mode, voltage, horsepower and regulation mode. It requires UserMem,
    ''' which PerformAnalysis checks before calling.
    ''' </summary>
    Protected Sub AppendUserMemBasics(ByVal sb As StringBuilder)
        If UserMem.OpMode = UserMemory.OperatingMode.Thermostat Then
            ' For these product types, a Thermostat-mode program is labeled DISCRETE. Other types
            ' print the enum name, and PWMEnable gets its own wording.
            If UserMem.MotorProductType = UserMemory.ProductTypes.ECM_CRENDURAPRO_2_0a _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.ICM_42FR _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.ECM_CRENDURA_2_0a _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.ECM_CRENDURAPRO_2_0a_V18 _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.MPT_2_8 _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.BG1_21A _
                OrElse UserMem.MotorProductType = UserMemory.ProductTypes.BG1_12A Then
                sb.AppendLine("Operating Mode: DISCRETE")
            Else
                sb.AppendLine("Operating Mode: " & UserMem.OpMode.ToString())
            End If
        ElseIf UserMem.OpMode = UserMemory.OperatingMode.PWMEnable Then
            sb.AppendLine("Operating Mode: PWM w/Enable")
        Else
            sb.AppendLine("Operating Mode: " & UserMem.OpMode.ToString())
        End If
        sb.AppendLine("Volts: " & UserMem.ProgramExpectedVoltage)
        sb.AppendLine("Horsepower: " & GetUserMemHPString())
        sb.AppendLine("Regulation Mode: " & UserMem.RegMode.ToString())
    End Sub
    ''' <summary>
    ''' Converts the stored horsepower code through the HP enum into display text; any code without
    ''' a case returns UNKNOWN.
    ''' </summary>
    Protected Function GetUserMemHPString() As String
        Select Case CType(UserMem.Horsepower, ECM_Objects.UserMemory.HP)
            Case UserMemory.HP.HP_1              '06
                Return "1 HP"
            Case UserMemory.HP.HP_1_15           '38
                Return "1/15 HP"
            Case UserMemory.HP.HP_1_5            '01
                Return "1/5 HP"
            Case UserMemory.HP.HP_1_5_Special    '17
                Return "1/5 HP Special"
            Case UserMemory.HP.HP_1_2            '04
                Return "1/2 HP"
            Case UserMemory.HP.HP_1_2_Special    '20
                Return "1/2 HP Special"
            Case UserMemory.HP.HP_1_8            '07
                Return "1.8 HP"
            Case UserMemory.HP.HP_1_4            '02
                Return "1/4 HP"
            Case UserMemory.HP.HP_1_6            '40
                Return "1/6 HP"
            Case UserMemory.HP.HP_1_10           '39
                Return "1/10 HP"
            Case UserMemory.HP.HP_1_3            '03
                Return "1/3 HP"
            Case UserMemory.HP.HP_1_3_Special    '19
                Return "1/3 HP Special"
            Case UserMemory.HP.HP_1_20           '37
                Return "1/20 HP"
            Case UserMemory.HP.HP_3_4            '05
                Return "3/4 HP"
            Case UserMemory.HP.HP_3_4_Special    '21
                Return "3/4 HP Special"
            Case UserMemory.HP.HP_3_4_ExtraSpecial '69
                Return "3/4 HP Extra Special"
            Case UserMemory.HP.HP_1_8_A          '41
                Return "1/8 HP"
            Case UserMemory.HP.HP_1_8_A_Special  '105
                Return "1/8 HP Special"
            Case UserMemory.HP.HP_1_4_B_Special  '18
                Return "1/4 HP Special"
            Case UserMemory.HP.HP_3_7            '15
                Return "3.7 HP"
            Case Else
                Return "UNKNOWN"
        End Select
    End Function
#Region "Oppo4 Bit Handler Support"
    ''' <summary>
    ''' Line state that CopyLineTaps derives for subclass analysis: _optoFlags is the opto group 1
    ''' translation of the current line inputs, and each Boolean is one of its bits.
    ''' </summary>
    Protected _optoFlags As OptoGroup1Flags = OptoGroup1Flags.None
    Protected _optoFlags2 As OptoGroup2Flags = OptoGroup2Flags.None
    Protected _gLine As Boolean = False
    Protected _oLine As Boolean = False
    Protected _bkLine As Boolean = False
    Protected _wLine As Boolean = False
    Protected _rLine As Boolean = False
    Protected _emLine As Boolean = False
    Protected _y1Line As Boolean = False
    Protected _y2Line As Boolean = False
#End Region
    ''' <summary>
    ''' Translates TStatLineInputs through the TStatLines table and splits the result into one
    ''' Boolean per opto bit. With Configure's table, Line0 alone gives Y2, so only _y2Line is True.
    ''' </summary>
    Private Sub CopyLineTaps()
        _optoFlags = GetOptoGroup1(TStatLineInputs)
        _gLine = (_optoFlags And OptoGroup1Flags.G) <> 0
        _bkLine = (_optoFlags And OptoGroup1Flags.BK) <> 0
        _wLine = (_optoFlags And OptoGroup1Flags.W) <> 0
        _rLine = (_optoFlags And OptoGroup1Flags.R) <> 0
        _emLine = (_optoFlags And OptoGroup1Flags.EM) <> 0
        _oLine = (_optoFlags And OptoGroup1Flags.O) <> 0
        _y1Line = (_optoFlags And OptoGroup1Flags.Y1) <> 0
        _y2Line = (_optoFlags And OptoGroup1Flags.Y2) <> 0
    End Sub
#Region "Public Functions"
    ''' <summary>
    ''' Creates new builders on each run, so text never accumulates across runs. With no program,
    ''' both texts say so; otherwise the summary gets identity and basics, and the analysis reports
    ''' that analysis is not supported. Subclasses override this to add real analysis.
    ''' </summary>
    Public Overridable Sub PerformAnalysis()
        _sbSummary = New StringBuilder
        _sbAnalysis = New StringBuilder
        If _userMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If
        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        _sbAnalysis.AppendLine("Analysis Not Supported")
    End Sub
    ''' <summary>
    ''' Identical to PerformAnalysis in this class. It is reached through EndManualBatch, so
    ''' subclasses can analyze manual input separately.
    ''' </summary>
    Public Overridable Sub PerformManualAnalysis()
        _sbSummary = New StringBuilder
        _sbAnalysis = New StringBuilder
        If _userMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If
        AppendUserMemInfo(_sbSummary)
        AppendUserMemBasics(_sbSummary)
        _sbAnalysis.AppendLine("Analysis Not Supported")
    End Sub
    ''' <summary>
    ''' Stores the WinForms chart that every other WinForms graph method uses, then resets it: axes
    ''' hidden, series removed from both groups, and alarm zones and X value labels cleared. Call it
    ''' before the Configure...Graph methods, which add series and zones by index and assume an
    ''' empty chart.
    ''' </summary>
    Public Overridable Sub ConfigureGraph(ByVal graph As Ctl_Chart_2D)
        Dim g As Ctl_Chart_2D
        _graph = graph
        g = AnalysisGraph
        g.SuspendLayout()
        g.Use3D = False
        g.ToolTip.Enabled = False
        g.ChartArea.AxisX.Visible = False
        g.ChartArea.AxisY.Visible = False
        g.ChartArea.AxisY2.Visible = False
        g.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        g.ChartGroups.Group1.ChartData.SeriesList.RemoveAll()
        g.ChartArea.PlotArea.AlarmZones.Clear()
        g.ChartArea.AxisX.ValueLabels.Clear()
        g.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' WPF counterpart: stores the chart, hides the axes and removes all data series, which the WPF
    ''' configure methods then rebuild from index 0.
    ''' </summary>
    Public Overridable Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        Dim g As WPF_Graphing.AnalysisGraph
        _wpfGraph = graph
        g = WPFGraph
        g.ChartView.AxisX.Visible = False
        g.ChartView.AxisY.Visible = False
        g.ChartData.Children.Clear()
    End Sub
    ''' <summary>
    ''' Sets up a speed-versus-duty-cycle area chart. It uses _graph, so ConfigureGraph must have
    ''' run first.
    ''' </summary>
    Public Overridable Sub ConfigurePWMGraph()
        Dim g As Ctl_Chart_2D

        g = _graph

        g.SuspendLayout()

        g.ToolTip.Enabled = True
        g.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        g.XAxisTitle = "Duty Cycle"
        g.YAxisTitle = "Speed (RPM)"
        g.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        g.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside

        With g.ChartArea.AxisY
            .Visible = True
            .AutoMax = True
            .Min = 0
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 500
            .UnitMinor = 100
        End With

        With g.ChartArea.AxisY2
            .Visible = False
        End With

        With g.ChartArea.AxisX
            .Visible = True
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 10
            .UnitMinor = 5
            .Origin = 0.0
        End With

        ' Adds three series without clearing first, so they land at indices 0, 1 and 2 only on an
        ' emptied list; UpdateGraphPWMState addresses them by these indices.
        With g.ChartGroups.Group0.ChartData
            .SeriesList.AddNewSeries.FillStyle.Color1 = System.Drawing.Color.DodgerBlue    ' Profile
            With .SeriesList.AddNewSeries       ' Analyzed Demand
                .FillStyle.Color1 = System.Drawing.Color.Gray
            End With
            With .SeriesList.AddNewSeries       ' Actual Running Demand
                .FillStyle.Color1 = System.Drawing.Color.Red
                .FillStyle.OutlineColor = System.Drawing.Color.Red
                .FillStyle.OutlineThickness = 3
            End With
        End With
        g.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' The WPF version adds only two series, the profile and then the actual running demand, so its
    ''' indices differ from the three-series WinForms layout. The bindings read the X and Y members
    ''' of each item, such as PointF.
    ''' </summary>
    Public Overridable Sub ConfigureWPFPWMGraph()
        Dim areaY As C1.WPF.C1Chart.Axis
        Dim areaX As C1.WPF.C1Chart.Axis

        _wpfGraph.ChartType = C1.WPF.C1Chart.ChartType.LineSymbols
        _wpfGraph.XAxisTitle = "Duty Cycle"
        _wpfGraph.YAxisTitle = "Speed (RPM)"

        areaY = _wpfGraph.ChartView.AxisY
        areaY.Visible = True
        areaY.AutoMax = True
        areaY.Min = 0
        areaY.MajorUnit = 500
        areaY.MinorUnit = 100

        areaX = _wpfGraph.ChartView.AxisX
        areaX.Visible = True
        areaX.MajorUnit = 10
        areaX.MinorUnit = 5
        areaX.Origin = 0.0

        ' First series: the blue profile fill.
        Dim ds As New C1.WPF.C1Chart.XYDataSeries

        ds.ConnectionFill = New SolidColorBrush(Colors.DodgerBlue)
        ds.XValueBinding = New Binding("X")
        ds.ValueBinding = New Binding("Y")
        _wpfGraph.ChartData.Children.Add(ds)

        ' Second series: actual running demand, filled and outlined in red with a stroke 3 units
        ' thick.
        ds = New C1.WPF.C1Chart.XYDataSeries
        ds.ConnectionFill = New SolidColorBrush(Colors.Red)
        ds.ConnectionStroke = New SolidColorBrush(Colors.Red)
        ds.ConnectionStrokeThickness = 3.0
        ds.XValueBinding = New Binding("X")
        ds.ValueBinding = New Binding("Y")
        _wpfGraph.ChartData.Children.Add(ds)
    End Sub
    ''' <summary>
    ''' Demand-over-time area chart with a 2-second major tick; its single series is expected at
    ''' index 0.
    ''' </summary>
    Public Overridable Sub ConfigureConstantLevelGraph()
        Dim g As Ctl_Chart_2D
        Dim area As C1.Win.C1Chart.Area

        g = AnalysisGraph
        g.SuspendLayout()
        g.ToolTip.Enabled = True
        g.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        g.XAxisTitle = "Time (Secs)"
        g.YAxisTitle = "Demand (RPM)"
        g.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        g.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside

        area = g.ChartArea
        With area.AxisY
            .Visible = True
            .AutoMax = True
            .Min = 0
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 500
            .UnitMinor = 100
        End With

        area.AxisY2.Visible = False

        With area.AxisX
            .Visible = True
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 2
            .UnitMinor = 1
            .Origin = 0.0
        End With

        ' Index 0 is the new series only if ConfigureGraph emptied the list beforehand.
        g.ChartGroups.Group0.ChartData.SeriesList.AddNewSeries()
        g.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = System.Drawing.Color.DodgerBlue

        g.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' WPF demand-over-time chart with the same axis units as the WinForms version.
    ''' </summary>
    Public Overridable Sub ConfigureConstantLevelWPFGraph()
        Dim g As WPF_Graphing.AnalysisGraph
        Dim ds As C1.WPF.C1Chart.XYDataSeries
        Dim area As C1.WPF.C1Chart.ChartView

        g = WPFGraph
        g.ChartType = C1.WPF.C1Chart.ChartType.LineSymbols
        g.XAxisTitle = "Time (Secs)"
        g.YAxisTitle = "Demand (RPM)"

        area = g.ChartView
        With area.AxisY
            .Visible = True
            .AutoMax = True
            .Min = 0
            .MajorUnit = 500
            .MinorUnit = 100
        End With

        With area.AxisX
            .Visible = True
            .MajorUnit = 2
            .MinorUnit = 1
            .Origin = 0.0
        End With

        ' Children(0) is the series just added only when ConfigureGraph cleared the children
        ' first.
        g.ChartData.Children.Add(New C1.WPF.C1Chart.XYDataSeries())
        ds = CType(g.ChartData.Children(0), C1.WPF.C1Chart.XYDataSeries)
        ds.ConnectionFill = New SolidColorBrush(Colors.DodgerBlue)
        ds.XValueBinding = New Binding("X")
        ds.ValueBinding = New Binding("Y")
    End Sub
    ''' <summary>
    ''' Thermostat profile chart of demand percent over minutes. It fixes the axes to 0 to 110 on Y
    ''' and 0 to 115 on X, then adds the background run zones, the profile and alert series, and the
    ''' zone legend series. All of this happens between SuspendLayout and ResumeLayout, so the chart
    ''' redraws once.
    ''' </summary>
    Public Overridable Sub ConfigureTStatProfileGraph()
        Dim g As Ctl_Chart_2D
        Dim area As C1.Win.C1Chart.Area
        Dim obj As System.Windows.Forms.Control

        obj = AnalysisGraph
        obj.SuspendLayout()   ' stops redrawing until this subroutine is complete
        g = AnalysisGraph  ' our analysis graph object

        g.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        g.ControlPanelVisible = False
        g.TitleVisible = False
        g.Use3D = False
        g.XAxisLabelRotation = 0
        g.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        g.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.XAxisTitle = "Time (Minutes)"
        g.YAxisLabelRotation = 0
        g.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        g.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        g.YAxisTitle = "Demand (%)"
        g.ToolTip.Enabled = True

        area = g.ChartArea

        With area.AxisY
            .Visible = True
            .Max = 110.0
            .Min = 0.0
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 25.0
            .UnitMinor = 5.0
        End With

        area.AxisY2.Visible = False

        ' X ends at 115, the far edge of the last run zone.
        With area.AxisX
            .Visible = True
            .Max = 115.0
            .Min = 0.0
            .TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .UnitMajor = 20.0
            .UnitMinor = 5.0
        End With

        ' CreateProfileDataSeries clears Group0 and then adds Profile and Alerts at the SeriesG0
        ' positions, while the zone series live in Group1, so neither step disturbs the other's
        ' indices.
        CreateRunZones()

        CreateProfileDataSeries()

        CreateZonesDataSeries()
        obj.ResumeLayout(True)
    End Sub
    Public Overridable Sub ConfigureTStatProfileWPFGraph()
        Dim areaX As C1.WPF.C1Chart.Axis
        Dim areaY As C1.WPF.C1Chart.Axis

        areaX = WPFGraph.ChartView.AxisX
        areaY = WPFGraph.ChartView.AxisY

        _wpfGraph.ChartType = C1.WPF.C1Chart.ChartType.XYPlot
        _wpfGraph.ControlPanelVisible = False
        _wpfGraph.TitleVisible = False
        _wpfGraph.XAxisTitle = "Time (Minutes)"
        _wpfGraph.YAxisTitle = "Demand (%)"

        areaY = _wpfGraph.ChartView.AxisY
        areaY.Visible = True
        areaY.Max = 110.0
        areaY.Min = 0
        areaY.MajorUnit = 25.0
        areaY.MinorUnit = 5.0

        areaX = _wpfGraph.ChartView.AxisX
        areaX.Visible = True
        areaX.Max = 115.0
        areaX.Min = 0
        areaX.MajorUnit = 20.0
        areaX.MinorUnit = 5.0

        ' CreateWPFProfileDataSeries clears all children, so it must run before the zone series,
        ' which are appended after whatever count it leaves.
        CreateWPFRunZones()
        CreateWPFProfileDataSeries()
        CreateWPFZonesDataSeries()
    End Sub
#End Region
    ''' <summary>
    ''' Draws the four time bands as alarm zones: pre-run from 0 to 20, short-run from 20 to 45,
    ''' full capacity from 45 to 100 and off-delay from 100 to 115 minutes, each spanning 0 to 5000
    ''' vertically.
    ''' </summary>
    Private Sub CreateRunZones()
        Dim area As C1.Win.C1Chart.PlotArea
        ' Add a couple of alarm zones
        area = AnalysisGraph.ChartArea.PlotArea
        ' Zones are styled by indices 0 to 3, so the zone list must be empty beforehand, as
        ' ConfigureGraph leaves it. Otherwise the new zones are appended after the older ones, and
        ' the older ones get restyled instead.
        area.AlarmZones.AddNewZone()
        area.AlarmZones.AddNewZone()
        area.AlarmZones.AddNewZone()
        area.AlarmZones.AddNewZone()
        ' Pre-run zone
        area.AlarmZones(0).BackColor = PreRunColor
        area.AlarmZones(0).NearExtent = 0.0
        area.AlarmZones(0).FarExtent = 20.0
        area.AlarmZones(0).LowerExtent = 0.0
        area.AlarmZones(0).UpperExtent = 5000.0
        area.AlarmZones(0).Visible = True

        'Short-run zone
        area.AlarmZones(1).BackColor = ShortRunColor
        area.AlarmZones(1).NearExtent = 20.0
        area.AlarmZones(1).FarExtent = 45.0
        area.AlarmZones(1).LowerExtent = 0.0
        area.AlarmZones(1).UpperExtent = 5000.0
        area.AlarmZones(1).Visible = True

        'Full Capacity
        area.AlarmZones(2).BackColor = FullCapColor
        area.AlarmZones(2).NearExtent = 45.0
        area.AlarmZones(2).FarExtent = 100.0
        area.AlarmZones(2).LowerExtent = 0.0
        area.AlarmZones(2).UpperExtent = 5000.0
        area.AlarmZones(2).Visible = True
        'Off Delay 

        area.AlarmZones(3).BackColor = OffDelayColor
        area.AlarmZones(3).NearExtent = 100.0
        area.AlarmZones(3).FarExtent = 115.0
        area.AlarmZones(3).LowerExtent = 0.0
        area.AlarmZones(3).UpperExtent = 5000.0
        area.AlarmZones(3).Visible = True

    End Sub
    Private Sub CreateWPFRunZones()
        'not used like in windows forms
    End Sub
#Region "Alarm Points"
    ''' <summary>
    ''' Adds a point to the Alerts series. That series starts excluded and out of the legend, so the
    ''' first alert makes it visible and gives it a legend entry. It requires the series built by
    ''' ConfigureTStatProfileGraph.
    ''' </summary>
    Protected Sub SetAlertPoint(ByVal point As PointF)
        Dim ds As C1.Win.C1Chart.ChartDataSeries
        ds = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(SeriesG0.Alerts)
        ds.LegendEntry = True
        ds.Display = C1.Win.C1Chart.SeriesDisplayEnum.Show
        ds.PointData.Add(point)
    End Sub
    ''' <summary>
    ''' WPF alert: reads the series' list, adds the point and assigns the list back. The cast
    ''' requires ItemsSource to be the List(Of PointF) set by CreateWPFProfileDataSeries.
    ''' </summary>
    Protected Sub SetWPFAlertPoint(ByVal point As PointF)
        Dim ds As C1.WPF.C1Chart.DataSeries
        Dim pointData As List(Of PointF)

        ds = WPFGraph.ChartData.Children(SeriesG0.Alerts)
        ds.Display = C1.WPF.C1Chart.SeriesDisplay.ShowNaNGap
        pointData = CType(ds.ItemsSource, List(Of PointF))
        pointData.Add(point)
        ds.ItemsSource = pointData
    End Sub
#End Region
    ''' <summary>
    ''' Clears Group0 and rebuilds the Profile and Requested Demand series at indices 0 and 1.
    ''' </summary>
    Private Sub CreateProfileDataSeries()
        Dim data As C1.Win.C1Chart.ChartData
        Dim style As C1.Win.C1Chart.PointStyle
        ' create the Profile data series
        data = AnalysisGraph.ChartGroups.Group0.ChartData
        data.SeriesList.RemoveAll()

        ' Adds two house-symbol point styles outlined in the full-capacity color; PointStylesList
        ' is not cleared beforehand.
        For ix As Integer = 1 To 2
            ' create a point style
            style = data.PointStylesList.AddNewPointStyle()
            style.PointIndex = -1
            style.SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.House
            style.SymbolStyle.Color = ProfilePlotColor
            style.SymbolStyle.OutlineWidth = 2
            style.SymbolStyle.OutlineColor = FullCapColor
        Next


        ' Series 0 is the profile line with diamond markers; its tooltip fills in the X and Y
        ' values of the hovered point.
        data.SeriesList.AddNewSeries()
        data.SeriesList.AddNewSeries()
        With data.SeriesList(0)
            .Display = C1.Win.C1Chart.SeriesDisplayEnum.Show
            .Label = "Profile"
            .FitType = C1.Win.C1Chart.FitTypeEnum.Line
            .LineStyle.Color = ProfilePlotColor
            .SymbolStyle.Color = ProfilePlotColor
            .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Diamond
            .PointData.Clear()
            .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL}"
        End With
        ' Series 1 holds unmet-demand points. It stays excluded and without a legend entry until
        ' SetAlertPoint shows it.
        With data.SeriesList(1)
            .Display = C1.Win.C1Chart.SeriesDisplayEnum.Exclude
            .Label = "Requested Demand"
            .LegendEntry = False
            .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
            .SymbolStyle.Color = AlertColor
            .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Star4
            .SymbolStyle.Size = 7
            .SymbolStyle.OutlineColor = AlertColor
            .SymbolStyle.OutlineWidth = 2
            .PointData.Clear()
            .TooltipText = "Demand Not Met" & vbCrLf & "Run Demand = {#YVAL}"
        End With
    End Sub
    ''' <summary>
    ''' WPF version: clears all children, then adds Profile and Requested Demand, each with an empty
    ''' List(Of PointF) as ItemsSource so points can be appended later.
    ''' </summary>
    Private Sub CreateWPFProfileDataSeries()
        Dim data As C1.WPF.C1Chart.ChartData
        Dim ds As C1.WPF.C1Chart.XYDataSeries

        data = WPFGraph.ChartData
        ' Clearing drops anything left by ConfigureGraph or an earlier call, so the two series
        ' always start at indices 0 and 1.
        data.Children.Clear()

        ' create the Profile data series
        data.Children.Add(New C1.WPF.C1Chart.XYDataSeries)
        data.Children.Add(New C1.WPF.C1Chart.XYDataSeries)
        ds = CType(data.Children(0), C1.WPF.C1Chart.XYDataSeries)

        ds.Display = C1.WPF.C1Chart.SeriesDisplay.SkipNaN
        ds.Label = "Profile"
        ds.ConnectionFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(ProfilePlotColor.A, ProfilePlotColor.R, ProfilePlotColor.G, ProfilePlotColor.B))
        ds.SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(ProfilePlotColor.A, ProfilePlotColor.R, ProfilePlotColor.G, ProfilePlotColor.B))
        ds.SymbolMarker = C1.WPF.C1Chart.Marker.Diamond
        ds.ItemsSource = New List(Of PointF)
        ds.ToolTip = "Time:  {#XVAL} minutes, Demand:  {#YVAL}"

        ' Hidden until SetWPFAlertPoint switches it to ShowNaNGap.
        ds = CType(data.Children(1), C1.WPF.C1Chart.XYDataSeries)
        ds.Display = C1.WPF.C1Chart.SeriesDisplay.Hidden
        ds.Label = "Requested Demand"
        ds.ConnectionFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(AlertColor.A, AlertColor.R, AlertColor.G, AlertColor.B))
        ds.SymbolMarker = C1.WPF.C1Chart.Marker.Triangle
        ds.SymbolSize = New System.Windows.Size(7.0, 7.0)
        ds.SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(AlertColor.A, AlertColor.R, AlertColor.G, AlertColor.B))
        ds.ConnectionStroke = New SolidColorBrush(System.Windows.Media.Color.FromArgb(AlertColor.A, AlertColor.R, AlertColor.G, AlertColor.B))
        ds.ConnectionStrokeThickness = 2
        ds.ItemsSource = New List(Of PointF)
        ds.ToolTip = "Demand Not Met" & vbCrLf & "Run Demand = {#YVAL}"

    End Sub
    ''' <summary>
    ''' Gives Group1 one hidden bar series per zone, each with a legend entry, so the legend shows a
    ''' labeled swatch in each zone's background color.
    ''' </summary>
    Private Sub CreateZonesDataSeries()
        Dim group As C1.Win.C1Chart.ChartGroup
        Dim data As C1.Win.C1Chart.ChartData

        With AnalysisGraph.ChartGroups.Group1
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            .Use3D = False
            data = .ChartData
            data.SeriesList.RemoveAll()
        End With

        ' SeriesG1.Count is 4, so indices 0 to 3 are created, matching the labels set below.
        For ix As Integer = 0 To (SeriesG1.Count - 1)
            data.SeriesList.AddNewSeries()
            data.SeriesList(ix).Display = C1.Win.C1Chart.SeriesDisplayEnum.Hide
            data.SeriesList(ix).LegendEntry = True
        Next

        'Pre-Run
        data.SeriesList(0).Label = "Pre-Run"
        data.SeriesList(0).FillStyle.Color1 = PreRunColor

        'Short-Run
        data.SeriesList(1).Label = "Short-Run"
        data.SeriesList(1).FillStyle.Color1 = ShortRunColor

        'Full Capacity
        data.SeriesList(2).Label = "Full Capacity (Run Time Set By Thermostat)"
        data.SeriesList(2).FillStyle.Color1 = FullCapColor

        'Off-Delay
        data.SeriesList(3).Label = "Off-Delay"
        data.SeriesList(3).FillStyle.Color1 = OffDelayColor
    End Sub
    ''' <summary>
    ''' Appends four hidden series, labeled and colored like the zones. After
    ''' CreateWPFProfileDataSeries, first is 2, so they occupy indices 2 to 5.
    ''' </summary>
    Private Sub CreateWPFZonesDataSeries()
        Dim data As C1.WPF.C1Chart.ChartData

        With WPFGraph
            data = WPFGraph.ChartData
        End With

        ' Zone series follow the profile and alert series, which keep indices 0 and 1.
        Dim first As Integer = data.Children.Count
        For ix As Integer = 0 To (SeriesG1.Count - 1)
            data.Children.Add(New C1.WPF.C1Chart.XYDataSeries)
            data.Children(first + ix).Display = C1.WPF.C1Chart.SeriesDisplay.Hidden
        Next

        'Pre-Run
        data.Children(first + 0).Label = "Pre-Run"
        data.Children(first + 0).SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(PreRunColor.A, PreRunColor.R, PreRunColor.G, PreRunColor.B))

        'Short-Run
        data.Children(first + 1).Label = "Short-Run"
        data.Children(first + 1).SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(ShortRunColor.A, ShortRunColor.R, ShortRunColor.G, ShortRunColor.B))

        'Full Capacity
        data.Children(first + 2).Label = "Full Capacity (Run Time Set By Thermostat)"
        data.Children(first + 2).SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(FullCapColor.A, FullCapColor.R, FullCapColor.G, FullCapColor.B))

        'Off-Delay
        data.Children(first + 3).Label = "Off-Delay"
        data.Children(first + 3).SymbolFill = New SolidColorBrush(System.Windows.Media.Color.FromArgb(OffDelayColor.A, OffDelayColor.R, OffDelayColor.G, OffDelayColor.B))
    End Sub
#Region "Update Graph Functions"
    ''' <summary>
    ''' Opens a batch: setter changes accumulate in _inputsChanged and are analyzed together when
    ''' the batch ends.
    ''' </summary>
    Public Sub BeginBatch()
        _batchCount += 1
    End Sub
    ''' <summary>
    ''' Resets the count to zero rather than decrementing it, so one call ends any nesting, then
    ''' applies all accumulated changes once. With no open batch, nothing happens.
    ''' </summary>
    Public Sub EndBatch()
        If _batchCount > 0 Then
            _batchCount = 0
            ApplyMotorInputs(_inputsChanged)
        End If
    End Sub
    ''' <summary>
    ''' Same as EndBatch, but routes through the manual analysis path.
    ''' </summary>
    Public Sub EndManualBatch()
        If _batchCount > 0 Then
            _batchCount = 0
            ApplyManualMotorInputs(_inputsChanged)
        End If
    End Sub
    ''' <summary>
    ''' Raises the event only outside a batch, then resets the args. Since the setters pass the
    ''' shared _inputsChanged, handlers have to read it during the event.
    ''' </summary>
    Protected Sub RaiseMotorInputsChanged(ByVal inputsChanged As MotorInputsEventArgs)
        If _batchCount = 0 Then
            RaiseEvent MotorInputsChanged(Me, inputsChanged)
            inputsChanged.Reset()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the line state before the analysis so an overriding PerformAnalysis sees current
    ''' inputs, then notifies listeners.
    ''' </summary>
    Protected Overridable Sub ApplyMotorInputs(ByVal inputsChanged As MotorInputsEventArgs)
        CopyLineTaps()
        PerformAnalysis()
        RaiseMotorInputsChanged(inputsChanged)
    End Sub
    Protected Overridable Sub ApplyManualMotorInputs(ByVal inputsChanged As MotorInputsEventArgs)
        CopyLineTaps()
        ' Only sets the stringbuilders not the inputs as above
        PerformManualAnalysis()
        RaiseMotorInputsChanged(inputsChanged)
    End Sub
    ''' <summary>
    ''' Draws a vertical marker in the given series as two points at the same duty cycle, rising
    ''' from 0 to the demand. Example: a duty cycle of 40 and a demand of 900 give (40, 0) and (40,
    ''' 900). It does nothing before ConfigureGraph, and the series index follows the
    ''' ConfigurePWMGraph layout.
    ''' </summary>
    Public Overridable Sub UpdateGraphPWMState(ByVal series As Integer, ByVal dutyCycle As Double, ByVal demand As Double)
        Dim ds As C1.Win.C1Chart.ChartDataSeries

        If AnalysisGraph IsNot Nothing Then
            ds = AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(series)
            ds.PointData.Length = 2
            ds.X(0) = dutyCycle
            ds.Y(0) = 0.0
            ds.X(1) = dutyCycle
            ds.Y(1) = demand
        End If
    End Sub
    ''' <summary>
    ''' Scales a 0 to 255 raw value to a percent with one decimal place. Example: 128 gives
    ''' 50.196..., which rounds to 50.2, and 255 gives 100. Math.Round uses banker's rounding at
    ''' exact midpoints, and values outside 0 to 255 are not clamped.
    ''' </summary>
    Protected Function ValueAsPct(ByVal Value As Short) As Double
        Return (Math.Round(((Value / 255.0) * 100.0), 1))
    End Function
#End Region
End Class
