Public Class AnalyzerSyMAXi56 : Inherits Analyzer

    Private Const MaxDutyCycle As Double = 100     '100%
    Private Const DemandPrecision As Integer = 0   'Used to avoid displaying excessive precision

    Private Const ConfigSeries As Integer = 0      'C1 Chart Series index for Chnage Over Points
    Private Const PWMStateSeries As Integer = 1    'C1 Chart Series index for current PWM

    Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemory, Optional appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

    Private _isRunning As Boolean = False                     'A flag to keep track of the motor state (on/off)
    Private _isHighVoltage As Boolean = False                 'Indicates the program is meant to run at 460
    Private _isLineVoltageInputs As Boolean = False           'Indicates the program uses Line Voltage inputs

    Private _vspdDemand As Double = 0
    Private _vspdOffDemand As Double = 0
    Private _vspdOnDemand As Double = 0
    Private _vspdFullDemand As Double = 0
    Private _vspdOffDC As Double = 0
    Private _vspdOnDC As Double = 0

    ''' <summary>
    ''' Both flags are cleared first because the checks below only ever set them to True, so a
    ''' program swap would otherwise keep a stale True.
    ''' </summary>
    Public Overrides Sub Configure()

        'Initialize Local Vars
        _isHighVoltage = False
        _isLineVoltageInputs = False

        'Get the Voltage Level meant for this program
        If UserMem.ProgramExpectedVoltage(True, "").StartsWith("460") Then
            ' Any expected voltage text that begins with "460" counts as high voltage.
            _isHighVoltage = True
        End If
        If UserMem.ProgramExpectedInputVoltage = ECM_Objects.UserMemory.Ctl_Voltage_Level.Line Then
            _isLineVoltageInputs = True
        End If

        'Clear Opto Config Data
        TStatLinesUsed = TStatLineFlags.None
        ' Opto line data is cleared so lines from a previously configured program do not carry
        ' over.
        TStatLines.Clear()

    End Sub

#Region "   Inner Classes"

    ''' <summary>
    ''' Pairs a display name with a tap and an opto flag.
    ''' </summary>
    Private Class TapDef
        Public Name As String = ""
        Public Flags As OptoGroup1Flags = OptoGroup1Flags.None
        Public Tap As ECM_Objects.UserMemory.Tap = 0
        Public Sub New(ByVal name As String, ByVal tap As ECM_Objects.UserMemory.Tap, ByVal flag As OptoGroup1Flags)
            MyBase.New()
            Me.Name = name
            Me.Tap = tap
            Me.Flags = flag
        End Sub
    End Class

#End Region

End Class
