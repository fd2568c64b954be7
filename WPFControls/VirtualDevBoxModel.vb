' Models a virtual development box that drives a motor through a test interface board (TIB) over a
' CommManager, and mirrors each commanded input into an Analyzer. Inputs arrive through property
' setters: power, PWM, thermostat lines and four field-select taps. While power is on, each setter
' records what changed in one shared MotorInputsEventArgs. Unless a BeginBatch/EndBatch batch is
' open, ApplyMotorInputs then turns those pending changes into TIB commands and analyzer updates
' and raises MotorInputsChanged. Board access is serialized through an Interlocked flag,
' _commLock; PWM and opto-group writes are retried up to three times and disconnect the motor
' after repeated failures. A thread started by the constructor loads the application list, which
' FilterApps narrows to the current MPT and refilters whenever MPT changes.
Imports System.Threading
Imports ECM_ComPort_IO_Lib
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Toolbox_Application
Imports System.Windows
Imports ECM_Objects

''' <summary>
''' Holds all state on one instance; its events are raised on whichever thread made the change,
''' including the LoadApps thread for FilteredAppsChanged.
''' </summary>
Public Class VirtualDevBoxModel

    ''' <summary>
    ''' Private, so outside code has to use the constructor that takes an application and the
    ''' product-type flags.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Takes the port manager from the application, keeps only the product types whose flag is True
    ''' (for example {X:True, Y:False} yields [X]) and starts LoadApps on a new thread. The
    ''' constructor therefore returns before the application list is loaded, and FilteredApps stays
    ''' Nothing until that thread finishes. The dictionary is passed ByRef but is only read.
    ''' </summary>
    Public Sub New(ByVal app As ECMApplication, ByRef dicValidMotors As Dictionary(Of UserMemory.ProductTypes, Boolean))
        Me.ComManager = app.ComPort
        _app = app

        _productTypes.Clear()
        For Each productType As UserMemory.ProductTypes In dicValidMotors.Keys
            If dicValidMotors(productType) Then _productTypes.Add(productType)
        Next

        _loadAppsThread = New Thread(AddressOf LoadApps)
        _loadAppsThread.Start()
    End Sub

#Region "Public Events"

    Public Event Disconnected(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Connected(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ManualModeEntered(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MotorInputsChanged(ByVal sender As Object, ByVal e As MotorInputsEventArgs)
    Public Event MPTChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FilteredAppsChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event UserMemoryChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SetPWMFailed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ErrorEvent(ByVal sender As Object, ByVal e As ErrorEventArgs)
    Public Event AnalyzerChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PowerChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Private Fields"

    ''' <summary>
    ''' Failure count, kept across calls in _failedAttempts, at which the retry helpers raise a
    ''' MaxFailures error and disconnect; with three attempts per call, one fully failed call
    ''' starting from zero already reaches it.
    ''' </summary>
    Private MAX_FAILURES_BEFORE_DISCONNECT As Integer = 3
    ''' <summary>
    ''' Milliseconds to sleep after each failed attempt in the retry loops, including after the last
    ''' one.
    ''' </summary>
    Private RETRY_TIMEOUT As Integer = 50
    ''' <summary>
    ''' Codes written into _commLock by Interlocked.Exchange to mark which operation holds the
    ''' board; UNLOCKED (0) means free and any other value means held.
    ''' </summary>
    Private SET_PWM_STATE As Integer = 1
    Private SET_OPTO_GROUPS As Integer = 2
    Private POWER_ON_TIB As Integer = 3
    Private POWER_OFF_TIB As Integer = 4
    Private SET_TIB_OUT_VOLTAGE As Integer = 5
    ''' <summary>
    ''' Code used by ReadMotorState while it reads speed and CFM.
    ''' </summary>
    Private GET_STATE As Integer = -1
    Private UNLOCKED As Integer = 0


    Private _commManager As CommManager = Nothing
    Private _app As ECMApplication = Nothing

    Private _motorConnected As Boolean = False
    Private _manualMode As Boolean = False
    Private _programMode As Boolean = False

    ''' <summary>
    ''' Selected motor product type; it decides which TIB commands and opto-group layouts are used
    ''' and which applications FilterApps keeps.
    ''' </summary>
    Private _mpt As UserMemory.ProductTypes = UserMemory.ProductTypes.Unknown
    Private _productTypes As New List(Of UserMemory.ProductTypes)
    Private _userMem As UserMemory = Nothing
    ''' <summary>
    ''' Memory from the last successful motor read in ConnectMotor; set back to Nothing whenever MPT
    ''' changes.
    ''' </summary>
    Private _lastMotorMem As UserMemory = Nothing

    ''' <summary>
    ''' Starts as an empty analyzer, so CurrentAnalyzer is not Nothing before any motor or program
    ''' is chosen.
    ''' </summary>
    Private _analyzer As New Analyzer(Nothing, Nothing, Nothing)

    ''' <summary>
    ''' Nothing until LoadApps finishes its first pass; replaced by a new list on every FilterApps
    ''' call.
    ''' </summary>
    Private _filteredApps As List(Of ECM_Application_Info) = Nothing
    ''' <summary>
    ''' Shared with the LoadApps thread; every access in this class goes through SyncLock on this
    ''' list.
    ''' </summary>
    Private _allApps As New List(Of ECM_Application_Info)
    Private _loadAppsThread As Thread = Nothing

    Private _monitorSpeed As Boolean = True
    Private _monitorDutyCycle As Boolean = True
    Private _monitorCFM As Boolean = True

    ''' <summary>
    ''' Last PWM value accepted by the PWMState setter; PWMState reads this field, so zeroing it in
    ''' PowerOffTIB changes what is sent.
    ''' </summary>
    Private _lastPWMSet As Double = 0.0
    ''' <summary>
    ''' Consecutive failed board attempts across calls; any successful PWM or opto-group write
    ''' resets it to 0.
    ''' </summary>
    Private _failedAttempts As Integer = 0

    ''' <summary>
    ''' Holds the code of the operation currently using the board, or UNLOCKED.
    ''' </summary>
    Private _commLock As Integer = UNLOCKED

    Private _power As Boolean = False
    Private _powerFrequency As Frequency = Frequency.Freq60Hz
    ''' <summary>
    ''' Pending change set accumulated by the setters while power is on; the same instance travels
    ''' with MotorInputsChanged and is then partly reset, so listeners should read it during the
    ''' event.
    ''' </summary>
    Private _inputsChanged As New MotorInputsEventArgs
    ''' <summary>
    ''' Non-zero while a batch is open; the setters then only accumulate into _inputsChanged instead
    ''' of applying.
    ''' </summary>
    Private _batchCount As Integer = 0
    Private _tstatLineInputs As TStatLineFlags = TStatLineFlags.None
    Private _tstatLineExpectedInputs As TStatLineFlags = TStatLineFlags.None
    Private _lastTstatLineInputs As TStatLineFlags = TStatLineFlags.None
    ''' <summary>
    ''' Filled by ReadIndicatorStates from the commanded lines, together with the four tap indicator
    ''' fields below.
    ''' </summary>
    Private _lineIndicators As TStatLineFlags = TStatLineFlags.None
    ''' <summary>
    ''' Set from the board's reported opto groups by the Get*OptoGroups methods and cleared by
    ''' PowerOffTIB and ReadIndicatorStates.
    ''' </summary>
    Private _lineExpectedIndicators As TStatLineFlags = TStatLineFlags.None
    Private _tapExpectedIndicators As FieldSelectTapFlags = FieldSelectTapFlags.None
    Private _lastCoolIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _lastHeatIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _lastDelayIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _lastAdjustIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _lastPWM As Double = 0.0
    ''' <summary>
    ''' Two-group layout sent with the T command; rebuilt from the current inputs by
    ''' ApplyMotorInputs and zeroed by PowerOffTIB.
    ''' </summary>
    Private _optoGroup1 As OptoGroup1Flags = OptoGroup1Flags.None
    Private _optoGroup2 As OptoGroup2Flags = OptoGroup2Flags.None
    ''' <summary>
    ''' Three-group layout sent with the e command for the X13-style and 142-style products.
    ''' </summary>
    Private _x13OptoGroup1 As X13OptoGroupFlags = X13OptoGroupFlags.None
    Private _x13OptoGroup2 As OptoGroup2Flags = OptoGroup2Flags.None
    Private _x13OptoGroup3 As X13OptoGroupFlags = X13OptoGroupFlags.None
    Private _coolTap As FieldSelectPosition = FieldSelectPosition.A
    Private _heatTap As FieldSelectPosition = FieldSelectPosition.A
    Private _delayTap As FieldSelectPosition = FieldSelectPosition.A
    Private _adjustTap As FieldSelectPosition = FieldSelectPosition.A
    Private _coolTapInd As FieldSelectPosition = FieldSelectPosition.A
    Private _heatTapInd As FieldSelectPosition = FieldSelectPosition.A
    Private _delayTapInd As FieldSelectPosition = FieldSelectPosition.A
    Private _adjustTapInd As FieldSelectPosition = FieldSelectPosition.A

    Private _coolTapExpectedIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _heatTapExpectedIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _delayTapExpectedIndicator As FieldSelectPosition = FieldSelectPosition.A
    Private _adjustTapExpectedIndicator As FieldSelectPosition = FieldSelectPosition.A

    Private _lastOpMode As DevBoxMode = DevBoxMode.VSPD

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Replacing the manager while a motor is connected first runs DisconnectMotor on the old one,
    ''' which stops the motor and closes its port.
    ''' </summary>
    Public Property ComManager() As CommManager
        Get
            Return _commManager
        End Get
        Set(ByVal value As CommManager)
            If ((Not _commManager Is Nothing) AndAlso (MotorConnected = True)) Then DisconnectMotor()

            _commManager = value
        End Set
    End Property

    Public Property MotorConnected() As Boolean
        Get
            Return _motorConnected
        End Get
        Private Set(ByVal value As Boolean)
            ' Events fire only on an actual change, so repeated failure paths that set False raise
            ' Disconnected once.
            If (_motorConnected <> value) Then
                _motorConnected = value
                If value Then
                    RaiseEvent Connected(Me, EventArgs.Empty)
                Else
                    RaiseEvent Disconnected(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Public Property ManualMode() As Boolean
        Get
            Return _manualMode
        End Get
        Set(ByVal value As Boolean)
            ' ManualModeEntered fires on any change of the flag, leaving manual mode included.
            If (_manualMode <> value) Then
                _manualMode = value
                RaiseEvent ManualModeEntered(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProgramMode() As Boolean
        Get
            Return _programMode
        End Get
        Set(ByVal value As Boolean)
            ' Raises no event; the comparison only avoids a redundant write.
            If (_programMode <> value) Then
                _programMode = value
            End If
        End Set
    End Property

    Public Property MPT() As UserMemory.ProductTypes
        Get
            Return _mpt
        End Get
        Set(ByVal value As UserMemory.ProductTypes)
            If (_mpt <> value) Then
                _mpt = value
                RaiseEvent MPTChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list built in the constructor, so callers share the same instance.
    ''' </summary>
    Public ReadOnly Property ProductTypesSupported() As List(Of UserMemory.ProductTypes)
        Get
            Return _productTypes
        End Get
    End Property

    Public Property FilteredApps() As List(Of ECM_Application_Info)
        Get
            Return _filteredApps
        End Get
        Private Set(ByVal value As List(Of ECM_Application_Info))
            ' Only FilterApps assigns this, always with a new list, so FilteredAppsChanged fires
            ' on every refilter, on whichever thread ran FilterApps.
            If _filteredApps IsNot value Then
                _filteredApps = value
                RaiseEvent FilteredAppsChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property LastMotorMemory() As UserMemory
        Get
            Return _lastMotorMem
        End Get
    End Property

    Public Property CurrentUserMemory() As UserMemory
        Get
            Return _userMem
        End Get
        Private Set(ByVal value As UserMemory)
            ' Compared by reference, so assigning a different memory object raises
            ' UserMemoryChanged even if its contents are equal.
            If _userMem IsNot value Then
                _userMem = value
                RaiseEvent UserMemoryChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property CurrentAnalyzer() As Analyzer
        Get
            ' Rebuilds an analyzer from the current user memory if the field is ever Nothing, so
            ' callers can use the result without a check.
            If _analyzer Is Nothing Then
                _analyzer = New Analyzer(CurrentUserMemory, CType(Nothing, ECM_Application_Info), CType(Nothing, ECM_Model_Info))
            End If

            Return _analyzer
        End Get
        Private Set(ByVal value As Analyzer)
            If _analyzer IsNot value Then
                _analyzer = value
                RaiseEvent AnalyzerChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MonitorSpeed() As Boolean
        Get
            Return _monitorSpeed
        End Get
        Set(ByVal value As Boolean)
            _monitorSpeed = value
        End Set
    End Property

    Public Property MonitorDutyCycle() As Boolean
        Get
            Return _monitorDutyCycle
        End Get
        Set(ByVal value As Boolean)
            _monitorDutyCycle = value
        End Set
    End Property

    Public Property MonitorCFM() As Boolean
        Get
            Return _monitorCFM
        End Get
        Set(ByVal value As Boolean)
            _monitorCFM = value
        End Set
    End Property

    Public Property PWMState() As Double
        Get
            Return _lastPWMSet
        End Get
        Set(ByVal value As Double)
            ' In VB, And binds tighter than Or. The value is accepted when the analyzer reports a
            ' variable-speed configuration, or when there is no user memory and power is on, and
            ' it must also differ from the last value. Example: with no memory, power off and
            ' IsVSpdConfigured False, setting 50 is ignored and PWMState keeps its old value.
            If CurrentAnalyzer IsNot Nothing AndAlso (CurrentAnalyzer.IsVSpdConfigured Or CurrentUserMemory Is Nothing And _power = True) AndAlso (_lastPWMSet <> value) Then
                _lastPWMSet = value

                ' Powered, the change is queued and sent now unless a batch is open; unpowered,
                ' only the analyzer gets the value and nothing goes to the board.
                If (Power = True) Then
                    _inputsChanged.PWMChanged = True
                    _lastPWM = value
                    If (_batchCount = 0) Then ApplyMotorInputs()
                Else
                    If IsNothing(CurrentAnalyzer) = False Then CurrentAnalyzer.PWMState = value
                End If
            End If
        End Set
    End Property

    Public Property Power() As Boolean
        Get
            Return _power
        End Get
        Set(ByVal value As Boolean)
            If _power <> value Then
                _power = value
                ' The analyzer learns the new state before any board traffic and is rolled back
                ' below if power-on fails.
                If CurrentAnalyzer IsNot Nothing Then CurrentAnalyzer.PowerOn = value

                ' With a motor or manual mode and a port, power-on programs the board and
                ' power-off turns its outputs off and closes the port. Otherwise no board traffic
                ' happens and a manual-mode analyzer is built for the current MPT.
                If (MotorConnected = True Or Me.ManualMode = True) And (Not ComManager Is Nothing) Then
                    If _power Then
                        ' On failure the field and the analyzer revert and the property exits
                        ' before PowerChanged, so listeners see no change.
                        If PowerOnTIB() = False Then
                            _power = False
                            If CurrentAnalyzer IsNot Nothing Then CurrentAnalyzer.PowerOn = False
                            Exit Property
                        End If

                        ' Marks the analyzer's current line inputs as changed so that
                        ' ApplyMotorInputs re-sends them as opto groups.
                        _inputsChanged.TStatLines = CurrentAnalyzer.TStatLineInputs

                        If _batchCount = 0 Then
                            ApplyMotorInputs()
                        End If
                    Else
                        PowerOffTIB()
                        DisconnectCom()
                    End If
                Else
                    EnterManualMode()
                End If

                ' Raised for every accepted change except a failed power-on, which exits above.
                RaiseEvent PowerChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property PowerFrequency() As Frequency
        Get
            Return _powerFrequency
        End Get
        Set(ByVal value As Frequency)
            ' Re-sends the output voltage only while powered with a motor or in manual mode;
            ' otherwise the new frequency takes effect at the next PowerOnTIB.
            If _powerFrequency <> value Then
                _powerFrequency = value
                If (MotorConnected = True Or Me.ManualMode = True) AndAlso (Power = True) Then
                    SetTIBOutputVoltage()
                End If
            End If
        End Set
    End Property

    Public Property TStatLineInputs() As TStatLineFlags
        Get
            Return _tstatLineInputs
        End Get
        Set(ByVal value As TStatLineFlags)
            If _tstatLineInputs <> value Then
                ' Xor keeps only the lines that flipped: old 0101 with new 0110 gives 0011. Below,
                ' these bits are Or-ed into the pending set, so several changes inside one batch
                ' accumulate.
                Dim deltaLineInputs As TStatLineFlags = _tstatLineInputs Xor value
                _tstatLineInputs = value

                ' Unpowered, the analyzer gets the lines directly and nothing is queued for the
                ' board.
                If Not Power Then CurrentAnalyzer.TStatLineInputs = _tstatLineInputs

                If (Power = True) Then
                    _inputsChanged.TStatLines = _inputsChanged.TStatLines Or deltaLineInputs
                    ' Recorded only on the powered path, so LastTStatLineInputs reflects lines
                    ' actually sent while power was on.
                    Me.LastTStatLineInputs = value
                    If _batchCount = 0 Then ApplyMotorInputs()
                End If
            End If
        End Set
    End Property

    Public Property TStatLineExpectedInputs() As TStatLineFlags
        Get
            Return _tstatLineExpectedInputs
        End Get
        Set(ByVal value As TStatLineFlags)
            If _tstatLineExpectedInputs <> value Then
                _tstatLineExpectedInputs = value
            End If
        End Set
    End Property

    Public Property LastTStatLineInputs() As TStatLineFlags
        Get
            Return _lastTstatLineInputs
        End Get
        Set(ByVal value As TStatLineFlags)
            If _lastTstatLineInputs <> value Then
                _lastTstatLineInputs = value
            End If
        End Set
    End Property

    Public Property LastCoolIndicator() As FieldSelectPosition
        Get
            Return _lastCoolIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _lastCoolIndicator <> value Then
                _lastCoolIndicator = value
            End If
        End Set
    End Property

    Public Property LastHeatIndicator() As FieldSelectPosition
        Get
            Return _lastHeatIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _lastHeatIndicator <> value Then
                _lastHeatIndicator = value
            End If
        End Set
    End Property

    Public Property LastDelayIndicator() As FieldSelectPosition
        Get
            Return _lastDelayIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _lastDelayIndicator <> value Then
                _lastDelayIndicator = value
            End If
        End Set
    End Property

    Public Property LastAdjustIndicator() As FieldSelectPosition
        Get
            Return _lastAdjustIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _lastAdjustIndicator <> value Then
                _lastAdjustIndicator = value
            End If
        End Set
    End Property

    Public Property LastPWM() As Double
        Get
            Return _lastPWM
        End Get
        Set(ByVal value As Double)
            If _lastPWM <> value Then
                _lastPWM = value
            End If
        End Set
    End Property


    Public Property LastOpMode() As DevBoxMode
        Get
            Return _lastOpMode
        End Get
        Set(ByVal value As DevBoxMode)
            _lastOpMode = value
        End Set
    End Property

    Public Property CoolTap() As FieldSelectPosition
        Get
            Return _coolTap
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _coolTap <> value Then
                _coolTap = value

                ' Powered, the Cool tap is flagged as pending and recorded as the last cool
                ' indicator. Unpowered, all four taps are copied to the analyzer, not just this
                ' one.
                If (Power = True) Then
                    _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Cool
                    _lastCoolIndicator = value

                    If _batchCount = 0 Then ApplyMotorInputs()
                Else
                    CurrentAnalyzer.CoolTap = CoolTap
                    CurrentAnalyzer.HeatTap = HeatTap
                    CurrentAnalyzer.DelayTap = DelayTap
                    CurrentAnalyzer.AdjustTap = AdjustTap
                End If
            End If
        End Set
    End Property

    Public Property HeatTap() As FieldSelectPosition
        Get
            Return _heatTap
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _heatTap <> value Then
                _heatTap = value

                ' Same pattern as CoolTap, using the Heat flag and the last heat indicator.
                If (Power = True) Then
                    _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Heat
                    _lastHeatIndicator = value
                    If _batchCount = 0 Then ApplyMotorInputs()
                Else
                    CurrentAnalyzer.CoolTap = CoolTap
                    CurrentAnalyzer.HeatTap = HeatTap
                    CurrentAnalyzer.DelayTap = DelayTap
                    CurrentAnalyzer.AdjustTap = AdjustTap
                End If
            End If
        End Set
    End Property

    Public Property DelayTap() As FieldSelectPosition
        Get
            Return _delayTap
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _delayTap <> value Then
                _delayTap = value

                ' Same pattern as CoolTap, using the Delay flag and the last delay indicator.
                If (Power = True) Then
                    _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Delay
                    _lastDelayIndicator = value
                    If _batchCount = 0 Then ApplyMotorInputs()
                Else
                    CurrentAnalyzer.CoolTap = CoolTap
                    CurrentAnalyzer.HeatTap = HeatTap
                    CurrentAnalyzer.DelayTap = DelayTap
                    CurrentAnalyzer.AdjustTap = AdjustTap
                End If
            End If
        End Set
    End Property

    Public Property AdjustTap() As FieldSelectPosition
        Get
            Return _adjustTap
        End Get
        Set(ByVal value As FieldSelectPosition)
            If _adjustTap <> value Then
                _adjustTap = value

                ' Same pattern as CoolTap, using the Adjust flag and the last adjust indicator.
                If (Power = True) Then
                    _inputsChanged.FieldSelectTaps = _inputsChanged.FieldSelectTaps Or FieldSelectTapFlags.Adjust
                    _lastAdjustIndicator = value
                    If _batchCount = 0 Then ApplyMotorInputs()
                Else
                    CurrentAnalyzer.CoolTap = CoolTap
                    CurrentAnalyzer.HeatTap = HeatTap
                    CurrentAnalyzer.DelayTap = DelayTap
                    CurrentAnalyzer.AdjustTap = AdjustTap
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain storage written by ReadIndicatorStates; no event and no board traffic, like the other
    ''' indicator properties below.
    ''' </summary>
    Public Property CoolTapInd() As FieldSelectPosition
        Get
            Return _coolTapInd
        End Get
        Set(ByVal value As FieldSelectPosition)
            _coolTapInd = value
        End Set
    End Property

    Public Property HeatTapInd() As FieldSelectPosition
        Get
            Return _heatTapInd
        End Get
        Set(ByVal value As FieldSelectPosition)
            _heatTapInd = value
        End Set
    End Property

    Public Property DelayTapInd() As FieldSelectPosition
        Get
            Return _delayTapInd
        End Get
        Set(ByVal value As FieldSelectPosition)
            _delayTapInd = value
        End Set
    End Property

    Public Property AdjustTapInd() As FieldSelectPosition
        Get
            Return _adjustTapInd
        End Get
        Set(ByVal value As FieldSelectPosition)
            _adjustTapInd = value
        End Set
    End Property

    Public Property LineIndicators() As TStatLineFlags
        Get
            Return _lineIndicators
        End Get
        Set(ByVal value As TStatLineFlags)
            _lineIndicators = value
        End Set
    End Property

    ''' <summary>
    ''' Written from the board's reply by the Get*OptoGroups methods, and cleared by PowerOffTIB and
    ''' by ReadIndicatorStates when unpowered and disconnected.
    ''' </summary>
    Public Property LineExpectedIndicators() As TStatLineFlags
        Get
            Return _lineExpectedIndicators
        End Get
        Set(ByVal value As TStatLineFlags)
            _lineExpectedIndicators = value

        End Set
    End Property

    ''' <summary>
    ''' Plain storage; within this class only its own setter writes it.
    ''' </summary>
    Public Property TapExpectedIndicators() As FieldSelectTapFlags
        Get
            Return _tapExpectedIndicators
        End Get
        Set(ByVal value As FieldSelectTapFlags)
            _tapExpectedIndicators = value
        End Set
    End Property

    ''' <summary>
    ''' Written from the board's group-2 reply by GetMotorOptoGroups and GetX13MotorOptoGroups; set
    ''' to OFF by ReadIndicatorStates when unpowered and disconnected.
    ''' </summary>
    Public Property CoolTapExpectedIndicator() As FieldSelectPosition
        Get
            Return _coolTapExpectedIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            _coolTapExpectedIndicator = value
        End Set
    End Property

    Public Property HeatTapExpectedIndicator() As FieldSelectPosition
        Get
            Return _heatTapExpectedIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            _heatTapExpectedIndicator = value
        End Set
    End Property

    Public Property DelayTapExpectedIndicator() As FieldSelectPosition
        Get
            Return _delayTapExpectedIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            _delayTapExpectedIndicator = value
        End Set
    End Property

    Public Property AdjustTapExpectedIndicator() As FieldSelectPosition
        Get
            Return _adjustTapExpectedIndicator
        End Get
        Set(ByVal value As FieldSelectPosition)
            _adjustTapExpectedIndicator = value
        End Set
    End Property



#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Opens a batch, after which the setters only accumulate changes until EndBatch. The counter
    ''' grows with each call, but a single EndBatch closes every level at once.
    ''' </summary>
    Public Sub BeginBatch()
        _batchCount += 1
    End Sub

    ''' <summary>
    ''' Resets the counter to zero and applies all pending inputs in one ApplyMotorInputs pass; with
    ''' no open batch it does nothing.
    ''' </summary>
    Public Sub EndBatch()
        If _batchCount > 0 Then
            _batchCount = 0
            ApplyMotorInputs()
        End If
    End Sub

    ''' <summary>
    ''' Suppressed while a batch is open. After raising, PWMChanged, HumidityLine and PowerChanged
    ''' are cleared, while TStatLines and FieldSelectTaps keep their bits.
    ''' </summary>
    Protected Sub RaiseMotorInputsChanged()
        If _batchCount = 0 Then
            RaiseEvent MotorInputsChanged(Me, _inputsChanged)

            _inputsChanged.PWMChanged = False
            _inputsChanged.HumidityLine = False
            _inputsChanged.PowerChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the pending changes into board commands and analyzer updates inside an analyzer batch,
    ''' so the analyzer recomputes once. Board commands are sent only with a motor connected or in
    ''' manual mode, while the analyzer is updated either way. Called by the setters when no batch
    ''' is open, and by EndBatch.
    ''' </summary>
    Protected Sub ApplyMotorInputs()
        CurrentAnalyzer.BeginBatch()

        ' A failed 24 Vac switch-on marks the motor disconnected, which raises Disconnected, and
        ' abandons the rest of this pass.
        If (_inputsChanged.PowerChanged = True) AndAlso Power AndAlso (MotorConnected = True Or Me.ManualMode = True) AndAlso (ComManager.TurnOnTIB24VacOutput() = False) Then
            ' Turn On TIB 24 Vac Output Voltage No need to set the PWM at this point
            MotorConnected = False
            Exit Sub
        End If

        ' PWM goes to the board through SetMotorPWMState, which retries, and then to the analyzer
        ' using the value held by PWMState.
        If _inputsChanged.PWMChanged = True Then
            If (MotorConnected = True Or Me.ManualMode = True) Then
                SetMotorPWMState()
            End If

            CurrentAnalyzer.PWMState = PWMState
        End If


        ' Any changed line or tap rebuilds the whole opto-group set from the current inputs, not
        ' only the changed bits.
        If _inputsChanged.TStatLines <> TStatLineFlags.None OrElse _inputsChanged.FieldSelectTaps <> FieldSelectTapFlags.None Then
            ' These products use the three-group e-command layout, but only in thermostat mode;
            ' the analyzer computes groups 1 and 3 from the lines, and group 2 comes from
            ' GetFieldSelects.
            If (Me.MPT = UserMemory.ProductTypes.VS1HighEndController Or Me.MPT = UserMemory.ProductTypes.VS0500 Or Me.MPT = UserMemory.ProductTypes.Unknown Or Me.MPT = UserMemory.ProductTypes.X13Commercial) AndAlso (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT) Then
                _x13OptoGroup1 = CurrentAnalyzer.GetX13OptoGroup1(Me.TStatLineInputs)
                _x13OptoGroup2 = Me.GetFieldSelects
                _x13OptoGroup3 = CurrentAnalyzer.GetX13OptoGroup3(Me.TStatLineInputs)
                If (MotorConnected = True Or Me.ManualMode = True) Then
                    SetX13MotorOptoGroups()
                End If

            ElseIf (Me.MPT = UserMemory.ProductTypes.PSCtl_142A Or Me.MPT = UserMemory.ProductTypes.X13SingleSpeed) Then

                ' 142-style products send the same three-group command with group 3 set to 0;
                ' outside thermostat mode nothing is sent for them.
                If (Not CurrentAnalyzer Is Nothing AndAlso (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT)) Then
                    _x13OptoGroup1 = CurrentAnalyzer.Get142ROptoGroup1(Me.TStatLineInputs)
                    _x13OptoGroup2 = Me.GetFieldSelects
                    _x13OptoGroup3 = 0
                    If (MotorConnected = True Or Me.ManualMode = True) Then
                        SetX13MotorOptoGroups()
                    End If
                End If
            Else
                ' Reached by all other products, and by VS1HighEndController, VS0500, Unknown and
                ' X13Commercial outside thermostat mode; these use the two-group T command.
                _optoGroup1 = CurrentAnalyzer.GetOptoGroup1(Me.TStatLineInputs)
                _optoGroup2 = Me.GetFieldSelects

                ' For X13Commercial the G bit is forced on in variable-speed mode and masked with
                ' G_Off in thermostat mode, whatever the line inputs say.
                If (Me.MPT = UserMemory.ProductTypes.X13Commercial) Then
                    If (CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD) Then
                        _optoGroup1 = _optoGroup1 Or OptoGroup1Flags.G
                    ElseIf (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT) Then
                        _optoGroup1 = _optoGroup1 And OptoGroup1Flags.G_Off
                    End If
                End If

                If (MotorConnected = True Or Me.ManualMode = True) Then
                    SetMotorOptoGroups()
                End If
            End If

            ' The analyzer receives every line and tap only after the board commands have been
            ' attempted.
            CurrentAnalyzer.TStatLineInputs = TStatLineInputs
            CurrentAnalyzer.CoolTap = CoolTap
            CurrentAnalyzer.HeatTap = HeatTap
            CurrentAnalyzer.DelayTap = DelayTap
            CurrentAnalyzer.AdjustTap = AdjustTap
        End If

        ' Counterpart of the power-on check for switch-off; a failure again marks the motor
        ' disconnected and skips the event.
        If (_inputsChanged.PowerChanged = True) AndAlso Power = False AndAlso (MotorConnected = True Or Me.ManualMode = True) AndAlso (ComManager.TurnOffTIB24VacOutput() = False) Then
            MotorConnected = False
            Exit Sub
        End If

        If MotorConnected = True Or Me.ManualMode = True Then
            CurrentAnalyzer.EndBatch()

        Else
            CurrentAnalyzer.EndBatch()
        End If

        ' Listeners hear about the change only once the whole pass has completed.
        Me.RaiseMotorInputsChanged()
    End Sub

    ''' <summary>
    ''' Packs the four taps into one group-2 value by adding each tap's PositionToByte contribution;
    ''' with every tap at A the result is None.
    ''' </summary>
    Public Function GetFieldSelects() As OptoGroup2Flags
        Return OptoGroup2Flags.None + _
        PositionToByte(FieldSelectMultiplier.Cool, Me.CoolTap) + _
        PositionToByte(FieldSelectMultiplier.Heat, Me.HeatTap) + _
        PositionToByte(FieldSelectMultiplier.Delay, Me.DelayTap) + _
        PositionToByte(FieldSelectMultiplier.Adjust, Me.AdjustTap)
    End Function

    ''' <summary>
    ''' Maps a tap position to a multiple of its FieldSelectMultiplier f: A gives 0, B gives f, C
    ''' gives 16f and D gives 17f, which is B and C together (16f + f). Any other position, such as
    ''' OFF, contributes None.
    ''' </summary>
    Private Function PositionToByte(ByVal tapFactor As FieldSelectMultiplier, ByVal pos As FieldSelectPosition)
        Select Case pos
            Case FieldSelectPosition.A : Return 0 * tapFactor
            Case FieldSelectPosition.B : Return 1 * tapFactor
            Case FieldSelectPosition.C : Return 16 * tapFactor
            Case FieldSelectPosition.D : Return 17 * tapFactor
            Case Else : Return OptoGroup2Flags.None
        End Select
    End Function

#Region " **************************  Connect/Disconnect Methods **************************************** "

    ''' <summary>
    ''' Returns True at once if a motor is already connected. Otherwise it clears the port's error
    ''' text, connects if needed, resets the board and turns its 24 Vac output off, returning False
    ''' at the first step that fails. Throws CommException when no manager is set.
    ''' </summary>
    Public Function InitAndTestTIB() As Boolean
        If ComManager Is Nothing Then Throw New CommException("The Comm Manager has not been set for the Virtual Dev Box")

        If Not MotorConnected Then
            With ComManager
                .ClearErrorMessage()

                'connect to the TIB
                If Not .Connected Then
                    .ConnectToPI(True, False)
                End If
                If Not .Connected Then Return False

                'reset the TIB
                If Not .ResetTIB Then Return False

                ' Turn off 24 Vac output voltage
                If Not .TurnOffTIB24VacOutput Then Return False
            End With

            Return True
        Else
            Return True
        End If
    End Function

    Public Function PowerOnTIB() As Boolean
        If ComManager Is Nothing Then Throw New CommException("The Comm Manager has not been set for the Virtual Dev Box")

        ' Needs a connected motor or manual mode; otherwise it returns False without touching the
        ' board.
        If Not (MotorConnected = True Or Me.ManualMode = True) Then Return False

        Dim bSuccess As Boolean = True
        ' Exchange writes this operation's code and returns the previous value; only a caller that
        ' saw UNLOCKED proceeds, and it must reset the field itself afterwards.
        If Interlocked.Exchange(_commLock, Me.POWER_ON_TIB) = UNLOCKED Then
            With ComManager

                ' A failed connect leaves bSuccess False, which gates every later command guarded
                ' by it; the two reset calls below do not check it.
                If Not .Connected Then
                    .ConnectToPI(True, False)
                    bSuccess = .Connected
                End If
                'reset the TIB
                .ResetTIB()
                .Reset_Lowercase_t_Command()

                ' The voltage byte is 60, or 50 when PowerFrequency's value is 0; the X13
                ' variable-speed case below overrides it.
                Dim nVoltage As Byte = 60

                If Me.PowerFrequency = 0 Then
                    nVoltage = 50
                End If

                'Set the optogroups and power first
                If (Me.MPT = UserMemory.ProductTypes.VS1HighEndController Or Me.MPT = UserMemory.ProductTypes.VS0500 Or Me.MPT = UserMemory.ProductTypes.Unknown Or Me.MPT = UserMemory.ProductTypes.X13Commercial) AndAlso (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT) Then
                    'set up the option group bytes
                    If bSuccess Then bSuccess = .TIB_Lowercase_e_Command(nVoltage, _x13OptoGroup1, _x13OptoGroup2, _x13OptoGroup3)

                Else
                    ' X13SingleSpeed and X13Commercial in variable-speed mode send 43 instead and
                    ' force the G bit on; in thermostat mode G is masked off. X13Commercial
                    ' reaches this Select only outside thermostat mode.
                    Select Case Me.MPT
                        Case UserMemory.ProductTypes.X13SingleSpeed, UserMemory.ProductTypes.X13Commercial
                            If (CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD) Then
                                nVoltage = 43
                                _optoGroup1 = _optoGroup1 Or OptoGroup1Flags.G

                            ElseIf (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT) Then
                                _optoGroup1 = _optoGroup1 And OptoGroup1Flags.G_Off

                            End If
                    End Select

                    ' Order is voltage (N), then opto groups (T), then PWM in variable-speed mode,
                    ' each sent only if the previous step succeeded.
                    If bSuccess Then bSuccess = .TIB_Uppercase_N_Command(nVoltage, 255)

                    'set up the option group bytes
                    If bSuccess Then bSuccess = .TIB_Uppercase_T_Command(CByte(_optoGroup1), CByte(_optoGroup2))

                    If bSuccess AndAlso CurrentAnalyzer.SelectedMode = DevBoxMode.VSPD Then
                        ' OldECM and X13LowEndController take PWM through the X command and all
                        ' other products through Y; PowerOffTIB and SetMotorPWMState use the same
                        ' split.
                        If Me.MPT = UserMemory.ProductTypes.OldECM Or Me.MPT = UserMemory.ProductTypes.X13LowEndController Then
                            bSuccess = .TIB_Uppercase_X_Command(PWMState)
                        Else
                            bSuccess = .TIB_Uppercase_Y_Command(PWMState)
                        End If
                    End If
                End If

                'Turn On TIB 24 Vac Output Voltage
                If bSuccess Then bSuccess = .TurnOnTIB24VacOutput()

            End With
            ' The lock is released only after every command; on False the Power setter reverts its
            ' state.
            _commLock = UNLOCKED
            Return bSuccess
        Else
            ' Failure
            Return False
        End If
    End Function


    ''' <summary>
    ''' Connects if needed, turns the 24 Vac output off first, then clears the opto groups (and PWM
    ''' on the two-group path) before releasing the lock. Has the same precondition, lock rule and
    ''' exception as PowerOnTIB.
    ''' </summary>
    Public Function PowerOffTIB() As Boolean
        If ComManager Is Nothing Then Throw New CommException("The Comm Manager has not been set for the Virtual Dev Box")

        If Not (MotorConnected = True Or Me.ManualMode = True) Then Return False

        Dim bSuccess As Boolean = True
        If Interlocked.Exchange(_commLock, Me.POWER_OFF_TIB) = UNLOCKED Then

            With ComManager
                'connect to the TIB
                If Not .Connected Then
                    .ConnectToPI(True, False)
                    bSuccess = .Connected
                End If

                ' Turn off 24 Vac output voltage
                If bSuccess Then bSuccess = .TurnOffTIB24VacOutput()

                ' Thermostat-mode X13-style products clear all three groups through the e command,
                ' sent with the current voltage byte.
                If (Me.MPT = UserMemory.ProductTypes.VS1HighEndController Or Me.MPT = UserMemory.ProductTypes.VS0500 Or Me.MPT = UserMemory.ProductTypes.Unknown Or Me.MPT = UserMemory.ProductTypes.X13Commercial) AndAlso (CurrentAnalyzer.SelectedMode = DevBoxMode.TSTAT) Then
                    'Set the optogroups and power first
                    If bSuccess Then

                        ' Set OG1 to 00000 (no outputs ON)
                        _x13OptoGroup1 = X13OptoGroupFlags.None
                        ' Set OG2 to 00000 (no outputs ON)
                        _x13OptoGroup2 = OptoGroup2Flags.None
                        ' Set OG3 to 00000 (no outputs ON)
                        _x13OptoGroup3 = X13OptoGroupFlags.None

                        Dim nVoltage As Byte = 60

                        If Me.PowerFrequency = 0 Then
                            nVoltage = 50
                        End If
                        bSuccess = .TIB_Lowercase_e_Command(nVoltage, CByte(_x13OptoGroup1), CByte(_x13OptoGroup2), CByte(_x13OptoGroup3))
                    End If
                Else
                    'Set the optogroups and power first
                    If bSuccess Then
                        ' Set OG1 to 00000 (no outputs ON)
                        _optoGroup1 = OptoGroup1Flags.None
                        ' Set OG2 to 00000 (no outputs ON)
                        _optoGroup2 = OptoGroup2Flags.None
                        bSuccess = .TIB_Uppercase_T_Command(CByte(_optoGroup1), CByte(_optoGroup2))
                    End If


                    ' _lastPWMSet is zeroed before sending, and PWMState reads that field, so the
                    ' command sends 0.0.
                    If bSuccess Then
                        'Reset PWM value to 0
                        _lastPWMSet = 0.0
                        If Me.MPT = UserMemory.ProductTypes.OldECM Or Me.MPT = UserMemory.ProductTypes.X13LowEndController Then
                            bSuccess = .TIB_Uppercase_X_Command(PWMState)
                        Else
                            bSuccess = .TIB_Uppercase_Y_Command(PWMState)
                        End If
                    End If

                End If
            End With
            _commLock = UNLOCKED
            ' Cleared only on the path that took the lock.
            LineExpectedIndicators = TStatLineFlags.None
            Return bSuccess
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Closes the port and turns any exception into a False result; the power-off path in the Power
    ''' setter does not check it.
    ''' </summary>
    Public Function DisconnectCom() As Boolean
        Try
            Me.ComManager.Disconnect(False)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Throws when no manager is set or a motor is already connected. Reads memory for the current
    ''' MPT and keeps it as both last and current memory, then builds a new analyzer and checks that
    ''' the motor accepts this kind of control. It then connects to the board and runs
    ''' InitAndTestTIB. Each failure leaves MotorConnected False, and that flag is returned.
    ''' </summary>
    Public Function ConnectMotor() As Boolean
        Dim b_nvFlg1 As Byte = 0

        If ComManager Is Nothing Then Throw New CommException("The Comm Manager has not been set for the Virtual Dev Box")
        If MotorConnected Then Throw New CommException("Already connected to a motor.  Disconnect before trying to connect to a new motor.")

        '3 step process to connect
        '- establish a workable memory map
        '- establish a workable analyzer
        '- connect to the motor
        '   - configure a virtual dev box
        '   - init and test the TIB

        Dim userMem As UserMemory = (New MotorConfig(ComManager)).ReadFromMotor(MPT)

        If userMem Is Nothing Then
            MotorConnected = False
        Else
            _lastMotorMem = userMem
            CurrentUserMemory = userMem
            ' The _nvFlg1 byte is taken from the motor read before Analyzer.Create and written
            ' back into the analyzer's memory afterwards, so the analyzer carries the value read
            ' at connect time.
            b_nvFlg1 = userMem.ByteValueAt("_nvFlg1")
            'When connect to motor read from EE the member nvFlg1 and set the variable
            CurrentAnalyzer = Analyzer.Create(CurrentUserMemory, Nothing, Nothing)
            CurrentAnalyzer.UserMem.ByteValueAt("_nvFlg1") = b_nvFlg1

            ' A rejection shows a modal message box and blocks the calling thread until it is
            ' closed.
            If Not IsMotorControllable() Then
                MotorConnected = False
            Else

                If Not (ComManager Is Nothing) Then
                    ComManager.ClearErrorMessage()

                    'initialize the TIB and connect
                    ComManager.ConnectToPI(True, False)
                End If
                If ComManager Is Nothing OrElse Not ComManager.Connected Then
                    MotorConnected = False
                Else
                    If Not InitAndTestTIB() Then
                        MotorConnected = False
                    Else
                        MotorConnected = True
                    End If
                End If
            End If
        End If

        Return MotorConnected
    End Function

    ''' <summary>
    ''' Returns False, after an error dialog, only when the memory expects line-voltage inputs
    ''' (Line_Free); every other level is accepted. Requires CurrentUserMemory to be set.
    ''' </summary>
    Private Function IsMotorControllable()
        Dim bIsCtl As Boolean = True

        If CurrentUserMemory.ProgramExpectedInputVoltage = UserMemory.Ctl_Voltage_Level.Line_Free Then
            MessageBox.Show("Motor expects line voltage inputs which cannot be provided" + vbLf + _
                            "by Programming Module" & _
                            " Cannot control motor.", "Connect To Motor", MessageBoxButton.OK, MessageBoxImage.Error)
            bIsCtl = False
        End If
        Return bIsCtl
    End Function

    Public Sub DisconnectMotor()
        ' Stops the motor first (PWM 0 and all lines off in one batch) so those commands go out
        ' before the port closes; then setting MotorConnected False raises Disconnected.
        StopMotor()

        If Not ComManager Is Nothing Then
            ComManager.Disconnect(False)
        End If

        MotorConnected = False
    End Sub

    Public Sub StopMotor()
        ' Batching sends the PWM and line changes together in one ApplyMotorInputs pass at
        ' EndBatch. When power is off the setters queue nothing and write straight to the
        ' analyzer.
        BeginBatch()

        PWMState = 0.0
        TStatLineInputs = TStatLineFlags.None

        EndBatch()
    End Sub

    ''' <summary>
    ''' Keys of the dictionary returned by ReadMotorState; an entry is present only when its Monitor
    ''' flag is on.
    ''' </summary>
    Public Enum MotorStateType
        Speed = 0
        DutyCycle = 1
        CFM = 2
    End Enum

    Public Function ReadMotorState() As Dictionary(Of MotorStateType, Double)
        ' Returns Nothing when there is neither a motor nor manual mode, and also when another
        ' operation holds _commLock, so pollers must treat Nothing as "no reading this time".
        If Not (MotorConnected Or Me.ManualMode) Then Return Nothing

        Dim dicState As Dictionary(Of MotorStateType, Double) = Nothing
        If Interlocked.Exchange(_commLock, GET_STATE) = UNLOCKED Then
            Try
                dicState = New Dictionary(Of MotorStateType, Double)
                Dim dSpeed As Double = 0.0
                Dim dCFM As Double = 0.0

                ' Element 0 is speed after product-specific scaling and element 1 is CFM as
                ' reported.
                With ReadMotorSpeed_CFM()
                    dSpeed = .GetValue(0)
                    dCFM = .GetValue(1)
                End With

                If MonitorSpeed Then dicState.Add(MotorStateType.Speed, dSpeed)
                ' Duty cycle is the last PWM accepted by the setter, not a value measured from the
                ' board.
                If MonitorDutyCycle Then dicState.Add(MotorStateType.DutyCycle, _lastPWMSet)
                If MonitorCFM Then dicState.Add(MotorStateType.CFM, dCFM)

            Finally
                ' Finally releases the lock even if the read throws.
                _commLock = UNLOCKED
            End Try
        End If
        Return dicState
    End Function

    ''' <summary>
    ''' Reads raw speed and CFM from the board and rescales only the speed, by product type;
    ''' unlisted types, or no loaded memory, leave it raw. Example: OldECM with NumPulses 12
    ''' multiplies by 36/12 = 3, so a raw 400 becomes 1200.
    ''' </summary>
    Private Function ReadMotorSpeed_CFM() As Double()
        Dim dReturn(1) As Double
        dReturn = ComManager.TIBGetMotorRPM_CFM()

        If Not (CurrentUserMemory Is Nothing) Then
            Select Case CurrentUserMemory.MotorProductType
                Case UserMemory.ProductTypes.OldECM, UserMemory.ProductTypes.X13LowEndController
                    ' DirectCast expects these product types to carry UserMemory5P0; any other
                    ' memory type throws InvalidCastException here.
                    dReturn(0) = dReturn(0) * (36 / DirectCast(CurrentUserMemory, UserMemory5P0).NumPulses)
                Case UserMemory.ProductTypes.PSC_5
                    dReturn(0) = (dReturn(0) * 3)
                Case UserMemory.ProductTypes.PSC_FENVOVEL
                    ' FENVOVEL scaling depends on the output range: 12/NumPulses in low range and
                    ' 36/NumPulses in high range; any other state leaves the raw value.
                    Select Case CurrentUserMemory.OutputState
                        Case UserMemory.Output_Mode.Low_Range
                            dReturn(0) = dReturn(0) * (12 / DirectCast(CurrentUserMemory, UserMemoryFENVOVEL).NumPulses)
                        Case UserMemory.Output_Mode.High_Range
                            dReturn(0) = dReturn(0) * (36 / DirectCast(CurrentUserMemory, UserMemoryFENVOVEL).NumPulses)
                    End Select
                Case UserMemory.ProductTypes.X13MultiSpeed
                    dReturn(0) = dReturn(0) * 2

            End Select
        End If
        Return dReturn
    End Function

    ''' <summary>
    ''' Derives indicator values from the commanded inputs rather than reading the board. Connected,
    ''' in manual mode or powered, the indicators copy the taps and lines. Disconnected and
    ''' unpowered, all indicators and expected indicators go to OFF or None.
    ''' </summary>
    Public Sub ReadIndicatorStates()
        Dim Indicators As New System.Collections.Generic.Dictionary(Of FieldSelectTapFlags, FieldSelectPosition)


        If (MotorConnected = True Or Me.ManualMode = True) Then
            Me.CoolTapInd = Me.CoolTap
            Me.HeatTapInd = Me.HeatTap
            Me.DelayTapInd = Me.DelayTap
            Me.AdjustTapInd = Me.AdjustTap
            Me.LineIndicators = Me.TStatLineInputs

        Else
            If Me.Power = False Then

                Me.CoolTapInd = FieldSelectPosition.OFF
                Me.HeatTapInd = FieldSelectPosition.OFF
                Me.DelayTapInd = FieldSelectPosition.OFF
                Me.AdjustTapInd = FieldSelectPosition.OFF
                Me.LineIndicators = TStatLineFlags.None

                Me.CoolTapExpectedIndicator = FieldSelectPosition.OFF
                Me.HeatTapExpectedIndicator = FieldSelectPosition.OFF
                Me.DelayTapExpectedIndicator = FieldSelectPosition.OFF
                Me.AdjustTapExpectedIndicator = FieldSelectPosition.OFF
                Me.LineExpectedIndicators = TStatLineFlags.None

            Else
                Me.CoolTapInd = Me.CoolTap
                Me.HeatTapInd = Me.HeatTap
                Me.DelayTapInd = Me.DelayTap
                Me.AdjustTapInd = Me.AdjustTap

                'modified to get the line simulation working for the comp relay
                Me.LineIndicators = Me.TStatLineInputs
            End If
        End If

    End Sub

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Sends the current PWMState in up to three attempts, sleeping RETRY_TIMEOUT ms after each
    ''' failure; an attempt that finds _commLock held also counts as a failure. Example: starting at
    ''' 0, three failures bring _failedAttempts to 3, which meets MAX_FAILURES_BEFORE_DISCONNECT, so
    ''' both errors are raised and the motor is disconnected.
    ''' </summary>
    Private Function SetMotorPWMState() As Boolean
        Dim pwmSetOk As Boolean = False

        'Try to set PWM state
        Dim nAttemptsRemaining As Integer = 3
        While nAttemptsRemaining > 0
            If Interlocked.Exchange(_commLock, SET_PWM_STATE) = UNLOCKED Then
                If (Me.MPT = UserMemory.ProductTypes.OldECM Or Me.MPT = UserMemory.ProductTypes.X13LowEndController) Then
                    If ComManager.TIB_Uppercase_X_Command(PWMState) Then pwmSetOk = True
                Else
                    If ComManager.TIB_Uppercase_Y_Command(PWMState) Then pwmSetOk = True
                End If

                ' The lock is released before the result is checked, so the sleep below never
                ' holds it.
                _commLock = UNLOCKED
            End If

            If pwmSetOk Then
                _failedAttempts = 0
                Exit While
            End If

            _failedAttempts += 1
            nAttemptsRemaining -= 1

            'there was a failure, so sleep for a while to let the buffers empty
            Thread.Sleep(RETRY_TIMEOUT)
        End While

        ' After the loop nAttemptsRemaining is 0 only when every attempt failed.
        If (Not pwmSetOk AndAlso nAttemptsRemaining <= 0) Then
            RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.SetPWMState, "Unable to set the motor's PWM State"))

            'Since we were unable to set the PWM state, disconnect from the motor
            If (_failedAttempts >= MAX_FAILURES_BEFORE_DISCONNECT) Then
                RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.MaxFailures, "Max Communication Failures limit reached. Motor is being disconnected."))

                DisconnectMotor()
            End If
        End If

        Return pwmSetOk
    End Function


    ''' <summary>
    ''' A single attempt with no retry and no error event: if the lock is busy or the command fails
    ''' it simply returns False. RV ends up as 50 when PowerFrequency's value is 0, otherwise 60.
    ''' </summary>
    Private Function SetTIBOutputVoltage() As Boolean
        Dim bSuccess As Boolean = False

        'Try to set the Opto Groups
        If Interlocked.Exchange(_commLock, SET_OPTO_GROUPS) = UNLOCKED Then
            Dim RV As Byte = 43
            ' 50 Hz

            If Me.PowerFrequency = 0 Then
                RV = 50
            Else
                ' 60 Hz
                RV = 60
            End If

            ' Products listed here get the three-group e command carrying the current X13 groups;
            ' all others get the N command with 255 as its second argument.
            If (Me.MPT = UserMemory.ProductTypes.PSCtl_142A Or Me.MPT = UserMemory.ProductTypes.X13SingleSpeed Or Me.MPT = UserMemory.ProductTypes.VS0500 Or Me.MPT = UserMemory.ProductTypes.Unknown Or Me.MPT = UserMemory.ProductTypes.X13Commercial) Then
                bSuccess = ComManager.TIB_Lowercase_e_Command(RV, _x13OptoGroup1, _x13OptoGroup2, _x13OptoGroup3)
            Else
                bSuccess = ComManager.TIB_Uppercase_N_Command(RV, 255)
            End If
            _commLock = UNLOCKED
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Same retry, counter and disconnect scheme as SetMotorPWMState, sending _optoGroup1 and
    ''' _optoGroup2 with the T command; the first error uses the SetPWMState source type.
    ''' </summary>
    Private Function SetMotorOptoGroups() As Boolean
        Dim bSuccess As Boolean = False

        'Try to set the Opto Groups
        Dim nAttemptsRemaining As Integer = 3
        While nAttemptsRemaining > 0
            If Interlocked.Exchange(_commLock, SET_OPTO_GROUPS) = UNLOCKED Then
                If ComManager.TIB_Uppercase_T_Command(CByte(_optoGroup1), CByte(_optoGroup2)) Then bSuccess = True
                _commLock = UNLOCKED
            End If

            If bSuccess = True Then
                _failedAttempts = 0
                Exit While
            End If

            _failedAttempts += 1
            nAttemptsRemaining -= 1

            'there was a failure, so sleep for a while to let the buffers empty
            Thread.Sleep(RETRY_TIMEOUT)
        End While

        If bSuccess = False AndAlso nAttemptsRemaining <= 0 Then
            RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.SetPWMState, "Unable to set the TIB's Opto Groups"))

            'Since we were unable to set the Opto Groups, disconnect from the motor
            If (_failedAttempts >= MAX_FAILURES_BEFORE_DISCONNECT) Then
                RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.MaxFailures, "Max Communication Failures limit reached. Motor is being disconnected."))

                DisconnectMotor()
            End If
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Same scheme again, sending the three X13 groups with the e command and a voltage byte of 50
    ''' or 60 chosen from PowerFrequency.
    ''' </summary>
    Private Function SetX13MotorOptoGroups() As Boolean
        Dim bSuccess As Boolean = False

        'Try to set the Opto Groups
        Dim nAttemptsRemaining As Integer = 3
        While nAttemptsRemaining > 0
            If Interlocked.Exchange(_commLock, SET_OPTO_GROUPS) = UNLOCKED Then
                Dim nVoltage As Byte = 60
                If (Me.PowerFrequency = 0) Then nVoltage = 50

                If ComManager.TIB_Lowercase_e_Command(nVoltage, _x13OptoGroup1, _x13OptoGroup2, _x13OptoGroup3) Then bSuccess = True

                _commLock = UNLOCKED
            End If

            If bSuccess = True Then
                _failedAttempts = 0
                Exit While
            End If

            _failedAttempts += 1
            nAttemptsRemaining -= 1

            'there was a failure, so sleep for a while to let the buffers empty
            Thread.Sleep(RETRY_TIMEOUT)
        End While

        If bSuccess = False AndAlso nAttemptsRemaining <= 0 Then
            RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.SetPWMState, "Unable to set the TIB's Opto Groups"))

            'Since we were unable to set the Opto Groups, disconnect from the motor
            If (_failedAttempts >= MAX_FAILURES_BEFORE_DISCONNECT) Then
                RaiseEvent ErrorEvent(Me, New ErrorEventArgs(ErrorEventArgs.SourceType.MaxFailures, "Max Communication Failures limit reached. Motor is being disconnected."))

                DisconnectMotor()
            End If
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Reads the board's opto-group reply with the c command; bytes 1 and 2 become groups 1 and 2,
    ''' and the analyzer translates them into expected line and tap indicators. A Nothing reply
    ''' leaves the ByRef arguments and the indicators unchanged.
    ''' </summary>
    Public Sub GetMotorOptoGroups(ByRef oGrp1 As Object, ByRef oGrp2 As Object)
        Dim bRet() As Byte = ComManager.TIB_Lowercase_c_Command
        If bRet Is Nothing Then Exit Sub
        oGrp1 = bRet(1)
        oGrp2 = bRet(2)

        'Default Data
        Me.LineExpectedIndicators = Me.CurrentAnalyzer.GetActualOptoGroup1Response(CByte(oGrp1))
        Me.CoolTapExpectedIndicator = Me.CurrentAnalyzer.GetActualCoolTapOptoGroup2Response(CByte(oGrp2))
        Me.HeatTapExpectedIndicator = Me.CurrentAnalyzer.GetActualHeatTapOptoGroup2Response(CByte(oGrp2))
        Me.DelayTapExpectedIndicator = Me.CurrentAnalyzer.GetActualDelayTapOptoGroup2Response(CByte(oGrp2))
        Me.AdjustTapExpectedIndicator = Me.CurrentAnalyzer.GetActualAdjustTapOptoGroup2Response(CByte(oGrp2))
    End Sub
    ''' <summary>
    ''' Waits 500 ms, then reads with the f command. Group 1 combines bytes 1 and 3 with Or (0x05
    ''' and 0x02 give 0x07) and byte 2 is group 2; the analyzer's X13 translation methods turn them
    ''' into expected indicators.
    ''' </summary>
    Public Sub GetX13MotorOptoGroups(ByRef oGrp1 As Object, ByRef oGrp2 As Object)
        Thread.Sleep(500)

        Dim bRet() As Byte = ComManager.TIB_Lowercase_f_Command

        If bRet Is Nothing Then
            Exit Sub
        End If

        oGrp1 = CType(bRet(1) Or bRet(3), Byte)
        oGrp2 = bRet(2)


        Me.LineExpectedIndicators = Me.CurrentAnalyzer.GetActualX13OptoGroup1Response(CByte(oGrp1))
        Me.CoolTapExpectedIndicator = Me.CurrentAnalyzer.GetActualX13CoolTapOptoGroup2Response(CByte(oGrp2))
        Me.HeatTapExpectedIndicator = Me.CurrentAnalyzer.GetActualX13HeatTapOptoGroup2Response(CByte(oGrp2))
        Me.DelayTapExpectedIndicator = Me.CurrentAnalyzer.GetActualX13DelayTapOptoGroup2Response(CByte(oGrp2))
        Me.AdjustTapExpectedIndicator = Me.CurrentAnalyzer.GetActualX13AdjustTapOptoGroup2Response(CByte(oGrp2))
    End Sub

    ''' <summary>
    ''' Same read as the X13 variant, but only the line indicators are updated, through the 142
    ''' translation; tap expectations stay as they were.
    ''' </summary>
    Public Sub Get142MotorOptoGroups(ByRef oGrp1 As Object, ByRef oGrp2 As Object)
        Thread.Sleep(500)

        Dim bRet() As Byte = ComManager.TIB_Lowercase_f_Command

        If bRet Is Nothing Then
            Exit Sub
        End If

        oGrp1 = CType(bRet(1) Or bRet(3), Byte)
        oGrp2 = bRet(2)

        Me.LineExpectedIndicators = Me.CurrentAnalyzer.GetActual142OptoGroup1Response(CByte(oGrp1))

    End Sub

#End Region

#Region "Program Methods"

    ''' <summary>
    ''' Ignored while connected. Rebuilds the analyzer from LastMotorMemory, copies the current
    ''' inputs into it, and only then publishes it, so AnalyzerChanged listeners get an analyzer
    ''' that already carries those inputs. LastMotorMemory is Nothing after any MPT change.
    ''' </summary>
    Public Sub SelectLastMotorConnected()
        If MotorConnected Then Exit Sub

        CurrentUserMemory = LastMotorMemory

        Dim newAnalyzer As Analyzer = Analyzer.Create(CurrentUserMemory, Nothing, Nothing)

        SetAnalyzerInputs(newAnalyzer)

        CurrentAnalyzer = newAnalyzer
    End Sub

    ''' <summary>
    ''' Ignored while connected; keeps any memory already loaded and creates a default one for MPT
    ''' only when none is loaded.
    ''' </summary>
    Public Sub SelectNewMotor()
        If MotorConnected Then Exit Sub

        If CurrentUserMemory Is Nothing Then
            CurrentUserMemory = Globals.NewUserMemory(Me.MPT)
        End If

        Dim newAnalyzer As Analyzer = Analyzer.Create(CurrentUserMemory, Nothing, Nothing)

        SetAnalyzerInputs(newAnalyzer)

        CurrentAnalyzer = newAnalyzer
    End Sub

    ''' <summary>
    ''' Ignored while connected. Loads the application and takes the EE memory of the model whose
    ''' name matches; if none matches, the previous CurrentUserMemory stays. The new analyzer gets
    ''' the app and model info.
    ''' </summary>
    Public Sub SelectProgram(ByVal appInfo As ECM_Application_Info, ByVal modelInfo As ECM_Model_Info)
        If MotorConnected Then Exit Sub

        Dim app As ECM_Application = (New ECM_ModelFileCompiler).LoadApplication(appInfo, "")

        ' An empty product type, or VS1HighEndController's numeric string (CStr of an enum yields
        ' its number), is rewritten to Unknown's number on the loaded copy.
        If app.Info.MotorProductType = "" OrElse app.Info.MotorProductType = CStr(UserMemory.ProductTypes.VS1HighEndController) Then app.Info.MotorProductType = CStr(UserMemory.ProductTypes.Unknown)

        For Each model As ECM_Model In app.Models
            If model.MdlName = modelInfo.MdlName Then
                CurrentUserMemory = model.EE
                Exit For
            End If
        Next

        Dim newAnalyzer As Analyzer = Analyzer.Create(CurrentUserMemory, appInfo, modelInfo)

        SetAnalyzerInputs(newAnalyzer)

        CurrentAnalyzer = newAnalyzer
    End Sub

    ''' <summary>
    ''' Copies every current input into the target inside one batch, so it recalculates once.
    ''' </summary>
    Private Sub SetAnalyzerInputs(ByVal target As Analyzer)
        target.BeginBatch()
        target.TStatLineInputs = TStatLineInputs
        target.PWMState = PWMState
        target.PowerOn = Power
        target.CoolTap = CoolTap
        target.HeatTap = HeatTap
        target.DelayTap = DelayTap
        target.AdjustTap = AdjustTap

        target.EndBatch()

    End Sub

    ''' <summary>
    ''' Same copy, but closes with EndManualBatch; used for the manual-mode analyzer.
    ''' </summary>
    Private Sub SetManualAnalyzerInputs(ByVal target As Analyzer)
        target.BeginBatch()
        target.TStatLineInputs = TStatLineInputs
        target.PWMState = PWMState
        target.PowerOn = Power
        target.CoolTap = CoolTap
        target.HeatTap = HeatTap
        target.DelayTap = DelayTap
        target.AdjustTap = AdjustTap

        target.EndManualBatch()

    End Sub

    ''' <summary>
    ''' Drops the memory and installs an empty analyzer; each assignment raises its own change
    ''' event.
    ''' </summary>
    Public Sub ClearProgram()
        CurrentUserMemory = Nothing
        CurrentAnalyzer = Analyzer.Create(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the analyzer from a fresh default memory for the given type, then sets
    ''' CurrentUserMemory to Nothing. The analyzer keeps a memory that the model no longer exposes,
    ''' and UserMemoryChanged can fire twice.
    ''' </summary>
    Public Sub ClearProgram(ByVal motorType As UserMemory.ProductTypes)
        CurrentUserMemory = Globals.NewUserMemory(motorType)
        CurrentAnalyzer = Analyzer.Create(CurrentUserMemory, Nothing, Nothing)
        CurrentUserMemory = Nothing
    End Sub

    ''' <summary>
    ''' Builds a manual-mode analyzer. MPT is mapped to a numeric product-type string for the app
    ''' info, with unlisted types falling back to 7, the same as VS1HighEndController. A default
    ''' memory is created if none is loaded, and the current inputs are copied with EndManualBatch
    ''' before the analyzer is published.
    ''' </summary>
    Private Sub EnterManualMode()
        Dim appInfo As New ECM_Application_Info
        Select Case MPT
            Case UserMemory.ProductTypes.OldECM : appInfo.MotorProductType = CType(0, String)
            Case UserMemory.ProductTypes.VS0800 : appInfo.MotorProductType = CType(1, String)
            Case UserMemory.ProductTypes.VS0450 : appInfo.MotorProductType = CType(2, String)
            Case UserMemory.ProductTypes.PSC_5 : appInfo.MotorProductType = CType(5, String)
            Case UserMemory.ProductTypes.VS1HighEndController : appInfo.MotorProductType = CType(7, String)
            Case UserMemory.ProductTypes.VS0350 : appInfo.MotorProductType = CType(8, String)
            Case UserMemory.ProductTypes.VS0250 : appInfo.MotorProductType = CType(9, String)
            Case UserMemory.ProductTypes.PSCtl_142A : appInfo.MotorProductType = CType(10, String)
            Case UserMemory.ProductTypes.PSCtl_142B : appInfo.MotorProductType = CType(11, String)
            Case UserMemory.ProductTypes.PSC_Ctr_142A : appInfo.MotorProductType = CType(12, String)
            Case UserMemory.ProductTypes.PSC_FENVOVEL : appInfo.MotorProductType = CType(14, String)
            Case UserMemory.ProductTypes.X13SingleSpeed : appInfo.MotorProductType = CType(19, String)
            Case UserMemory.ProductTypes.VS0500 : appInfo.MotorProductType = CType(22, String)
            Case UserMemory.ProductTypes.X13LowEndController : appInfo.MotorProductType = CType(24, String)
            Case UserMemory.ProductTypes.Unknown : appInfo.MotorProductType = CType(26, String)
            Case UserMemory.ProductTypes.X13MultiSpeed : appInfo.MotorProductType = CType(27, String)
            Case UserMemory.ProductTypes.X13Commercial : appInfo.MotorProductType = CType(28, String)
            Case UserMemory.ProductTypes.X13CommercialMAC : appInfo.MotorProductType = CType(35, String)
            Case Else : appInfo.MotorProductType = CType(7, String)
        End Select
        Dim modelInfo As New ECM_Model_Info

        If CurrentUserMemory Is Nothing Then
            CurrentUserMemory = Globals.NewUserMemory(Me.MPT)
        End If

        Dim newAnalyzer As Analyzer = Analyzer.Create(CurrentUserMemory, appInfo, modelInfo)
        newAnalyzer.TStatLineInputs = TStatLineFlags.None
        SetManualAnalyzerInputs(newAnalyzer)

        CurrentAnalyzer = newAnalyzer
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Runs on the thread started by the constructor. Clears the list under the lock and sets the
    ''' compiler's Shared settings from the application: access to foreign programs, internal use,
    ''' customer, and the schema version for every product type. It then enumerates the
    ''' applications, adds them under the lock and filters.
    ''' </summary>
    Private Sub LoadApps()
        SyncLock _allApps
            _allApps.Clear()
        End SyncLock
        Dim compiler As New ECM_ModelFileCompiler
        ECM_ModelFileCompiler.ForeignProgramAllowed = _app.CanAccessForeignPrograms
        ECM_ModelFileCompiler.ZALVOLORUser = _app.ForInternalUse
        ECM_ModelFileCompiler.Customer = _app.CustomerName
        For Each productType As UserMemory.ProductTypes In [Enum].GetValues(GetType(UserMemory.ProductTypes))
            ECM_ModelFileCompiler.SchemaVersion(productType) = _app.SchemaVersion(productType)
        Next

        ' Enumeration runs outside SyncLock, so FilterApps on another thread is not blocked during
        ' file access and may see an empty list meanwhile.
        Dim apps As ECM_Application_Infos = compiler.EnumerateECMX13Applications(ECMApplication.Settings.DATA_FILE_PATH, String.Empty, False)
        SyncLock _allApps
            For Each ecmAppInfo As ECM_Application_Info In apps
                _allApps.Add(ecmAppInfo)
            Next
        End SyncLock

        FilterApps()
    End Sub

    ''' <summary>
    ''' Keeps applications whose product type equals MPT; when MPT is Unknown it also keeps
    ''' VS1HighEndController and PSC_Ctr_142B applications. Example: with MPT Unknown, apps typed
    ''' Unknown, empty, VS1HighEndController or PSC_Ctr_142B are kept.
    ''' </summary>
    Private Sub FilterApps()
        Dim matchingApps As New List(Of ECM_Application_Info)
        SyncLock _allApps
            For Each app As ECM_Application_Info In _allApps
                ' Accepts a name or a numeric string, and an empty type counts as Unknown. Any
                ' other value that parses to neither throws here.
                Dim curAppMPT As UserMemory.ProductTypes = UserMemory.ProductTypes.Unknown
                If Not String.IsNullOrEmpty(app.MotorProductType) Then curAppMPT = [Enum].Parse(GetType(UserMemory.ProductTypes), app.MotorProductType)
                If curAppMPT = MPT Then
                    matchingApps.Add(app)
                ElseIf MPT = UserMemory.ProductTypes.Unknown Then
                    If (curAppMPT = UserMemory.ProductTypes.VS1HighEndController) OrElse _
                       (curAppMPT = UserMemory.ProductTypes.PSC_Ctr_142B) Then
                        matchingApps.Add(app)
                    End If
                End If
            Next
        End SyncLock
        ' Assigned outside the lock, always as a new list, so FilteredAppsChanged fires even when
        ' the contents are unchanged.
        FilteredApps = matchingApps
    End Sub

#End Region

    ''' <summary>
    ''' Handles this class's own MPTChanged event: the last motor's memory no longer applies, and
    ''' the application list is refiltered. If LoadApps is still running, it filters again when it
    ''' finishes.
    ''' </summary>
    Private Sub OnMPTChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MPTChanged
        _lastMotorMem = Nothing
        FilterApps()
    End Sub

End Class
