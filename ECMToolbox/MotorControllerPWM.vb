' Runs a motor from PWM duty-cycle commands on a background thread, reporting speed and demand for
' graphing. StartThread launches ThreadMain, which connects a CommManager, sends the run setup
' through App.ComPort, then loops every tTimerInterval milliseconds. Each pass sends queued
' duty-cycle values and, when polling is enabled, raises OnPollValue with speed and demand.
' StopThread sets tIsClosing, waits for the worker to report Complete, then shuts the connection
' down. The worker and caller share plain Boolean flags, and jobQ is wrapped with
' Queue.Synchronized so values can be enqueued while the worker dequeues.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Threading
Imports System.Delegate
Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_ComPort_IO_Lib

Public Class MotorControllerPWM

#Region "Enumerations (public)"

    ''' <summary>
    ''' tState is Starting after StartThread, Running once ThreadMain begins, and Complete after
    ''' ThreadMain has sent the stop command and released the comm manager; StopThread waits on
    ''' Complete.
    ''' </summary>
    Public Enum ThreadStateOptions
        Starting
        Running
        Complete
    End Enum

#End Region

#Region "Events"

    Public Event OnStatus(ByVal sender As MotorControllerPWM, ByVal status As String)
    ''' <summary>
    ''' Raised on the worker thread from ThreadPoll, and once from StopThread with a speed of 0
    ''' after shutdown, so handlers that touch controls must marshal to the UI thread.
    ''' </summary>
    Public Event OnPollValue(ByVal sender As MotorControllerPWM, ByVal lineType As ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex, ByVal value As Double)
    ''' <summary>
    ''' OnCommStatus and OnCommErrStatus forward CommManager events; they are held back while
    ''' pollingInProgress is True unless ReportPollingStatusMessages was set True.
    ''' </summary>
    Public Event OnCommStatus(ByVal sender As MotorControllerPWM, ByVal LogClass As ComPortLogControl.ComPortLogControl.LogClass, ByVal Status As String)
    Public Event OnCommErrStatus(ByVal sender As MotorControllerPWM, ByVal ErrMessage As String, ByVal b As Byte())

#End Region

#Region "Fields"

    'Product Selection Page
    Private ProdType As UserMemory.ProductTypes
    Private NumPoles As Short = 12
    ''' <summary>
    ''' Used in GetMotorSpeed as 36 / NumPulses: the default 36 gives a factor of 1, while 12 pulses
    ''' gives a factor of 3.
    ''' </summary>
    Private NumPulses As Short = 36

    'Motor Setup
    Private OutputMode As UserMemory.Output_Mode

    'Comm Manager
    Private WithEvents l_commManager As CommManager

    Private commThread As Thread
    ''' <summary>
    ''' Milliseconds; used both as the ThreadMain loop delay and as the wait step in StopThread.
    ''' </summary>
    Private tTimerInterval As Integer = 150
    Private tState As ThreadStateOptions
    Private tIsRunning As Boolean = False
    ''' <summary>
    ''' Ends the ThreadMain loop; set by StopThread, or by InitializeCommManager when the connection
    ''' fails.
    ''' </summary>
    Private tIsClosing As Boolean = False

    Private tStartTime As Double = 0

    Private jobQ As Queue = Queue.Synchronized(New Queue)
    Private qIsEmpty As Boolean = True

    Private mtrState As frmMacros.MotorStates = frmMacros.MotorStates.stopped

    Private doPolling As Boolean = False
    Private tReportPollingStatusMessages As Boolean = False
    ''' <summary>
    ''' True while the worker is connecting or polling, so routine comm traffic from those steps
    ''' does not flood the status events.
    ''' </summary>
    Private pollingInProgress As Boolean = False
    Private lastSpeedPolled As Double = 0
    Private lastDemandPolled As Double = 0
    ''' <summary>
    ''' Last duty cycle passed to SendXCommand; GetMotorDemand reports this rather than a value read
    ''' from the device.
    ''' </summary>
    Private PWMSignal As Short = 0
    Private _PWMSignalFailed As Boolean = False
#End Region

#Region "Properties"

    Public Property MotorProductType() As UserMemory.ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal ProductType As UserMemory.ProductTypes)
            ProdType = ProductType
        End Set
    End Property

    Public Property NumberOfPoles() As Short
        Get
            Return NumPoles
        End Get
        Set(ByVal numpol As Short)
            NumPoles = numpol
        End Set
    End Property

    Public Property NumberOfPulses() As Short
        Get
            Return NumPulses
        End Get
        Set(ByVal numpul As Short)
            NumPulses = numpul
        End Set
    End Property

    Public Property MotorOutputMode() As UserMemory.Output_Mode
        Get
            Return OutputMode
        End Get
        Set(ByVal mode As UserMemory.Output_Mode)
            OutputMode = mode
        End Set
    End Property


    Public Property ThreadTimerInterval() As Integer
        Get
            Return tTimerInterval
        End Get
        Set(ByVal value As Integer)
            tTimerInterval = value
        End Set
    End Property

    ''' <summary>
    ''' The setter wraps the new queue in Queue.Synchronized. Its items must convert to Short,
    ''' because ThreadSendCommands applies CShort to each one.
    ''' </summary>
    Public Property JobQueue() As Queue
        Get
            Return jobQ
        End Get
        Set(ByVal value As Queue)
            tStartTime = GetTicks()
            jobQ = If(value Is Nothing, value, Queue.Synchronized(value))
            If Not value Is Nothing Then
                If value.Count > 0 Then qIsEmpty = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this False pauses sending and polling while the thread keeps looping; only
    ''' tIsClosing ends the loop.
    ''' </summary>
    Public Property IsRunning() As Boolean
        Get
            Return tIsRunning
        End Get
        Set(ByVal value As Boolean)
            tIsRunning = value
        End Set
    End Property

    Public Property EnablePolling() As Boolean
        Get
            Return doPolling
        End Get
        Set(ByVal value As Boolean)
            doPolling = value
        End Set
    End Property

    Public WriteOnly Property ReportPollingStatusMessages() As Boolean
        Set(ByVal value As Boolean)
            tReportPollingStatusMessages = value
        End Set
    End Property

    Public ReadOnly Property PWMSignalFailed() As Boolean
        Get
            Return _PWMSignalFailed
        End Get
    End Property
#End Region

#Region "Public Methods"
#Region "Thread Control"

    ''' <summary>
    ''' The existing thread is reused unless it has stopped or aborted. Start is called only on an
    ''' unstarted thread, so a second call while the worker runs does not launch another loop.
    ''' </summary>
    Public Sub StartThread()
        tIsClosing = False
        tState = ThreadStateOptions.Starting
        If Not commThread Is Nothing Then
            If commThread.ThreadState = Threading.ThreadState.Stopped Or commThread.ThreadState = Threading.ThreadState.Aborted Then
                commThread = Nothing
            End If
        End If
        If commThread Is Nothing Then
            commThread = New Thread(Sub() ThreadMain(True))
        End If
        If commThread.ThreadState = Threading.ThreadState.Unstarted Then commThread.Start()
        tIsRunning = True
    End Sub

    ''' <summary>
    ''' Pumps the message loop with DoEvents while waiting, so UI-thread handlers of the worker's
    ''' events can run. Afterwards FinalizeCommManager does nothing if the worker has already
    ''' cleared l_commManager.
    ''' </summary>
    Public Sub StopThread()
        tIsRunning = False
        tIsClosing = True
        ' Deadline in whole seconds, about 20 s ahead; for example, GetTicks() = 1000.5 gives
        ' CInt(1020.5) = 1020, since CInt rounds halves to even.
        Dim mystop As Integer = CInt(GetTicks() + 20)
        While tState <> ThreadStateOptions.Complete And GetTicks() < mystop
            System.Threading.Thread.Sleep(tTimerInterval)
            Application.DoEvents()
        End While
        FinalizeCommManager()
        System.Threading.Thread.Sleep(100)
        RaiseEvent OnPollValue(Me, ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.Speed, 0)
        App.MotorIsRunningInPWMController = False
        commThread.Abort()
    End Sub
#End Region
#End Region

#Region "Thread Methods"

    ''' <summary>
    ''' If InitializeCommManager cannot connect, tIsClosing is already True, so the loop body never
    ''' runs. The run command is still sent first, and the stop and finalize steps still follow.
    ''' </summary>
    Private Sub ThreadMain(Optional ByVal bolEnableTIBTCommand As Boolean = True)
        tState = ThreadStateOptions.Running
        tStartTime = GetTicks()
        InitializeCommManager()
        SendRunCommand()
        While tIsClosing = False
            If tIsRunning Then
                ThreadSendCommands()
                ThreadPoll()
            End If
            System.Threading.Thread.Sleep(tTimerInterval)
        End While
        SendStopCommand()
        FinalizeCommManager()
        tState = ThreadStateOptions.Complete
    End Sub

    ''' <summary>
    ''' Drains every queued value in one pass and sends each in order. Only the last value stays in
    ''' effect, and PWMSignal ends up holding it.
    ''' </summary>
    Private Sub ThreadSendCommands()
        Dim q As Queue = JobQueue
        While q.Count > 0
            Dim newSpeed As Short = CShort(q.Dequeue)
            SendXCommand(newSpeed)
        End While
        If qIsEmpty = False And JobQueue.Count = 0 Then qIsEmpty = True
    End Sub

    ''' <summary>
    ''' Each read has an empty Catch, so on failure the previous value is raised again rather than
    ''' nothing. Speed is always reported before demand.
    ''' </summary>
    Private Sub ThreadPoll()
        If doPolling Then
            pollingInProgress = True

            Try
                lastSpeedPolled = GetMotorSpeed()
            Catch
            End Try
            RaiseEvent OnPollValue(Me, ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.Speed, lastSpeedPolled)

            Try
                lastDemandPolled = GetMotorDemand()
            Catch
            End Try
            RaiseEvent OnPollValue(Me, ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.Demand, lastDemandPolled)

            pollingInProgress = False
        End If

    End Sub

    ''' <summary>
    ''' Scales the raw RPM by product type. Type 27 gives ×2, PQ_adv_1 and type 5 give ×3, PQ and
    ''' type 24 give 36 / NumberOfPulses, and EcmP_adv_1 gives ×3 or ×18 by output mode. An
    ''' unexpected mode throws InvalidEnumArgumentException, which ThreadPoll swallows.
    ''' </summary>
    Private Function GetMotorSpeed() As Double
        'Returns value in RPM
        Select Case MotorProductType
            Case CType(27, UserMemory.ProductTypes)
                Return l_commManager.TIBGetMotorRPM * 2.0
            Case UserMemory.ProductTypes.PQ_adv_1, CType(5, UserMemory.ProductTypes)
                Return l_commManager.TIBGetMotorRPM * 3.0
            Case UserMemory.ProductTypes.PQ, CType(24, UserMemory.ProductTypes)
                Return l_commManager.TIBGetMotorRPM * (36.0 / NumberOfPulses)
            Case UserMemory.ProductTypes.EcmP_adv_1
                Select Case MotorOutputMode
                    Case UserMemory.Output_Mode.M0_to_75mV
                        Return l_commManager.TIBGetMotorRPM * 3
                    Case UserMemory.Output_Mode.M0_to_5V
                        Return l_commManager.TIBGetMotorRPM * 18
                    Case Else
                        Throw New InvalidEnumArgumentException
                End Select
            Case UserMemory.ProductTypes.PQ_adv_fan, UserMemory.ProductTypes.PQ_adv_Pump, UserMemory.ProductTypes.ECM_PLUS, UserMemory.ProductTypes.ECM_PLUSmkII, UserMemory.ProductTypes.ECM_adv_fan, UserMemory.ProductTypes.ECM_adv_valve, UserMemory.ProductTypes.ECM_adv_fan_II, UserMemory.ProductTypes.ECM_adv_valve_II, UserMemory.ProductTypes.ECM_adv_pump_II, UserMemory.ProductTypes.ECM_adv_mv_mm_II, UserMemory.ProductTypes.ECM_adv_pquseries_II
                Return l_commManager.TIBGetMotorRPM
            Case Else 'PSC, EQ
                Return l_commManager.TIBGetMotorRPM
        End Select
    End Function

    Private Function GetMotorDemand() As Double
        'Returns percentage of PWM duty cycle
        Return PWMSignal
    End Function

    ''' <summary>
    ''' Firmware with TIB_Version below 20 gets the Y command, and later firmware gets X. The
    ''' failure flag is the inverse of the command's result, and PWMSignal is updated even when the
    ''' command fails.
    ''' </summary>
    Public Sub SendXCommand(ByVal PWMDutyCycle As Short)
        If App.ComPort.TIB_Version < 20 Then
            _PWMSignalFailed = Not App.ComPort.TIB_Uppercase_Y_Command(PWMDutyCycle)
        Else
            _PWMSignalFailed = Not App.ComPort.TIB_Uppercase_X_Command(PWMDutyCycle)
        End If
        PWMSignal = PWMDutyCycle
    End Sub

    ''' <summary>
    ''' Seconds since system start; for example, a TickCount of 123456 ms gives 123.456.
    ''' </summary>
    Private Function GetTicks() As Double
        Return CDbl(System.Environment.TickCount / 1000)
    End Function

#End Region

#Region "Comm Manager Functions"
    ''' <summary>
    ''' Creates the manager only when none exists, so after FinalizeCommManager a fresh one is
    ''' built. The disconnect-then-connect order forces a new link even if one was left open.
    ''' </summary>
    Private Sub InitializeCommManager()
        If l_commManager Is Nothing Then l_commManager = New CommManager

        pollingInProgress = True
        With l_commManager
            .ClearErrorMessage() 'reset PI error message prior to transfer
            .Disconnect(False) 'make sure we are starting with a fresh new connection
            .ConnectToPI(True, False)

            If .Connected = False Then 'if we can not connect to the PI, exit thread...
                tIsClosing = True
            End If
        End With
        pollingInProgress = False
    End Sub

    ''' <summary>
    ''' Sends a zero duty cycle before disconnecting, but only while still connected. The reference
    ''' is always dropped, so the next InitializeCommManager call builds a new manager.
    ''' </summary>
    Private Sub FinalizeCommManager()
        If Not l_commManager Is Nothing Then
            If l_commManager.Connected Then
                SendXCommand(0)
                l_commManager.Disconnect(True)
                App.MotorIsRunningInPWMController = False
            End If
            l_commManager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Forwards the status when reporting is enabled, or when no polling or connection step is in
    ''' progress.
    ''' </summary>
    Private Sub l_commManager_OnStatus(ByVal sender As ECM_ComPort_IO_Lib.CommManager, ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String) Handles l_commManager.OnStatus
        If tReportPollingStatusMessages Then
            RaiseEvent OnCommStatus(Me, logclass, status)
        Else
            If Not pollingInProgress Then
                RaiseEvent OnCommStatus(Me, logclass, status)
            End If
        End If
    End Sub

    Private Sub l_commManager_OnErrorStatus(ByVal sending As ECM_ComPort_IO_Lib.CommManager, ByVal errorstatus As String, ByVal outbuf() As Byte) Handles l_commManager.OnErrorStatus

        If tReportPollingStatusMessages Then
            RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
        Else
            If Not pollingInProgress Then
                RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works through App.ComPort rather than l_commManager, connecting it first if needed. It
    ''' resets the TIB, sends the N and T setup commands, then sends a zero duty cycle using the
    ''' same version split as SendXCommand.
    ''' </summary>
    Public Sub SendRunCommand()
        If App.ComPort.Connected = False Then
            App.ComPort.ConnectToPI(True, False)
        End If
        App.ComPort.ResetTIB()

        'Global Setups for MEMS, these values are parameters and may be
        'changed at any time during the motor run
        App.ComPort.TIB_Uppercase_N_Command(43, 255)
        App.ComPort.TIB_Uppercase_T_Command(128, 0)

        'Start Motor Running without speed
        If App.ComPort.TIB_Version < 20 Then
            App.ComPort.TIB_Uppercase_Y_Command(0)
        Else
            App.ComPort.TIB_Uppercase_X_Command(0)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: feedback is switched off first, then the duty cycle is set to 0 using the
    ''' version-dependent command, and the TIB is reset last.
    ''' </summary>
    Public Sub SendStopCommand()
        App.ComPort.TIB_Uppercase_T_Command(0, 0) 'disable real time data feedback

        'kill motor
        If App.ComPort.TIB_Version < 20 Then
            App.ComPort.TIB_Uppercase_Y_Command(0)
        Else
            App.ComPort.TIB_Uppercase_X_Command(0)
        End If

        App.ComPort.ResetTIB()

    End Sub
#End Region

End Class
