' Runs a motor macro and live polling on a dedicated background thread, talking to the motor
' through a CommManager and reporting every result through events. Setting JobQueue splits the
' macro into segments at each mrepeat and starts a worker that expands the repeats into TempQueue.
' StartThread then launches ThreadMain, whose cycle moves the next segment into CommandQueue,
' sends the commands whose delays have elapsed, polls readings in the PollOrder rotation and
' sleeps ThreadTimerInterval milliseconds. The connection and efficiency lookup are opened when
' the thread starts or when polling or a loaded macro needs them, disconnected when idle and
' released when the thread ends. StopMotor and StopThread both end the loop and clear every queue,
' so a later run starts from a new JobQueue.
Option Explicit On
Option Strict On

Imports ECM_ComPort_IO_Lib.CommManager
Imports ECM_ComPort_IO_Lib
Imports ECM_Objects.UserMemory
Imports System.Runtime.InteropServices.Marshal
Imports ECM_ComPort_IO_Lib.ClimateTalk
Imports ECM_ComPort_IO_Lib.ClimateTalk.ECMVariables
Imports ZALVOLOR.Graphing
Imports ZALVOLOR.Graphing.MotorPerformanceGraph
Imports ZALVOLOR.MacroObjects

Public Class MotorController

#Region " Class Members "
    ''' <summary>
    ''' Raised once at the end of ThreadMain, after the connection has been released and IsRunning
    ''' has been cleared.
    ''' </summary>
    Public Event OnCompletion(ByVal sender As MotorController)
    Public Event OnStatus(ByVal sender As MotorController, ByVal status As String)
    ''' <summary>
    ''' Carries each polled or derived reading to the graph line named by lineType. It is raised
    ''' from the worker thread, so handlers that touch UI controls run off the UI thread.
    ''' </summary>
    Public Event OnPollValue(ByVal sender As MotorController, ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double)
    ''' <summary>
    ''' OnCommStatus and OnCommErrStatus relay the comm manager's own messages. They are held back
    ''' while pollingInProgress is set unless ReportPollingStatusMessages is on, which keeps routine
    ''' polling traffic out of the log.
    ''' </summary>
    Public Event OnCommStatus(ByVal sender As MotorController, ByVal LogClass As ComPortLogControl.ComPortLogControl.LogClass, ByVal Status As String)
    Public Event OnCommErrStatus(ByVal sender As MotorController, ByVal ErrMessage As String, ByVal b() As Byte)

    ''' <summary>
    ''' StartThread sets tState to Starting, ThreadMain sets it to Running when it begins and to
    ''' Complete when it ends.
    ''' </summary>
    Public Enum ThreadStateOptions
        Starting = 0
        Running = 1
        Complete = 2
    End Enum

    Private ProdType As ProductTypes
    Private effLookup As ECMEfficiencyLookup

    Private WithEvents l_commManager As CommManager

    ' variables used to execute polling and receive commands on thread
    Private commThread As Threading.Thread
    ''' <summary>
    ''' The same interval also sets CommandIsDue's early-send margin, the polling pause in
    ''' StopThread and the wait in the repeat expander.
    ''' </summary>
    Private tTimerInterval As Integer = 150 ' interval between thread cycles (in milliseconds)
    Private tState As ThreadStateOptions
    Private tIsRunning As Boolean = False
    Private tIsClosing As Boolean = False
    ''' <summary>
    ''' tStartTime and tNextCmd are in seconds from GetTicks. tNextCmd is the time the next queued
    ''' command becomes due and is advanced by each sent command's DelayAfterSend.
    ''' </summary>
    Private tStartTime As Double = 0
    Private tIsZALVOLORMotor As Boolean = False
    Private tNextCmd As Double = 0
    ''' <summary>
    ''' Holds the whole macro as assigned. Within this class it is only read or cleared, never
    ''' dequeued, so a non-zero Count keeps ThreadMain connected until a stop clears it.
    ''' </summary>
    Private jobQ As New Queue
    ''' <summary>
    ''' Holds poll names ("speed", "torque", "temp", "volts") that are read in turn. pPointer is the
    ''' index of the next one and wraps back to 0 after the last entry.
    ''' </summary>
    Private pOrder() As String
    Private pPointer As Integer = 0
    ''' <summary>
    ''' Cleared by the CommandQueue setter when a non-empty segment arrives, and set again by
    ''' LoadCmdQueue once it reports that all commands were sent, so that message appears once per
    ''' batch.
    ''' </summary>
    Private qIsEmpty As Boolean = True
    ''' <summary>
    ''' Set by StopMotor or by a failed motor check in SendCommand. ThreadMain then sends the stop
    ''' command and leaves its loop.
    ''' </summary>
    Private stopMtr As Boolean = False

    ' properties specific to the motor.
    Private ctlRevision As Integer = 0
    ''' <summary>
    ''' The motor's identity is read once and reused across reconnections, with 0 or "" meaning not
    ''' yet read. A failed motor check resets these values so the next initialization asks the motor
    ''' again.
    ''' </summary>
    Private ctlType As Integer = 0
    Private ctlSerialNumber As String = ""
    Private mtrVersion As Integer = 0
    Private zalvolorLicenseIsForInternalUse As Boolean = False
    Private mtrState As frmMacros.MotorStates = frmMacros.MotorStates.stopped
    Private doPolling As Boolean = False
    Private tReportPollingStatusMessages As Boolean = False
    ''' <summary>
    ''' True while polling, initializing or waiting in mwaitforstop. The comm event handlers use it
    ''' to mute comm messages during those phases.
    ''' </summary>
    Private pollingInProgress As Boolean = False
    ''' <summary>
    ''' The last readings are kept between calls because a "torque" poll in the rotation uses the
    ''' speed from an earlier "speed" poll.
    ''' </summary>
    Private lastSpeedPolled As Double = 0
    Private lastCFMPolled As Double = 0
    Private lastTorquePolled As Double = 0
    ''' <summary>
    ''' The segment currently being sent. LoadCmdQueue refills it from tmpQ only once it is empty.
    ''' </summary>
    Private cmdQ As New Queue
    ' The LoadTempQueue worker thread fills it while ThreadMain takes from it, so it is synchronized.
    Private tmpQ As Queue = Queue.Synchronized(New Queue)
    ''' <summary>
    ''' Holds the segments built by LoadQueue, each a Queue of commands. A segment whose first
    ''' command is mrepeat contains only that command.
    ''' </summary>
    Private cmdQArrayList As New ArrayList
    ''' <summary>
    ''' Stops the repeat expansion. It is set by StopMotor, StopThread and the end of ThreadMain,
    ''' and cleared when LoadTempQueue() starts.
    ''' </summary>
    Dim StopLoading As Boolean = False
    Dim delay As Double = 0
    ''' <summary>
    ''' Max and Min bound the ECMPWR speed range used for percentages. PercentStep is CInt((1800 -
    ''' 500) / 100) = 13 speed units per percent.
    ''' </summary>
    Dim Max As Integer = 1800
    Dim Min As Integer = 500
    Dim PercentStep As Integer = CInt((Max - Min) / 100)
#End Region

#Region " Class Properties "
    ''' <summary>
    ''' Chooses the speed scaling, which readings fill each graph line, and which ProgramMotor macro
    ''' set SendCommand loads.
    ''' </summary>
    Public Property MotorProductType() As ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal Value As ProductTypes)
            ProdType = Value
        End Set
    End Property

    Private Property StopSending() As Boolean
        Get
            Return StopLoading
        End Get
        Set(ByVal Value As Boolean)
            Me.StopLoading = Value
        End Set
    End Property

    Public Property ThreadTimerInterval() As Integer
        Get
            Return tTimerInterval
        End Get
        Set(ByVal Value As Integer)
            tTimerInterval = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a queue rebuilds the segments and starts the expansion worker. It also sets
    ''' tNextCmd to now, so the first command is due at once.
    ''' </summary>
    Public Property JobQueue() As Queue
        Get
            Return jobQ
        End Get
        Set(ByVal value As Queue)
            jobQ = value
            LoadQueue()
            tStartTime = GetTicks()
            tNextCmd = tStartTime
        End Set
    End Property

    ''' <summary>
    ''' The setter only clears qIsEmpty; an empty or Nothing queue leaves that flag unchanged.
    ''' </summary>
    Private Property CommandQueue() As Queue
        Get
            Return cmdQ
        End Get
        Set(ByVal value As Queue)
            cmdQ = value
            If Not value Is Nothing Then
                If value.Count > 0 Then
                    qIsEmpty = False
                End If
            End If
        End Set
    End Property

    Private Property TempQueue() As Queue
        Get
            Return tmpQ
        End Get
        Set(ByVal value As Queue)
            tmpQ = value
        End Set
    End Property

    Private Property CommandQueueArrayList() As ArrayList
        Get
            Return cmdQArrayList
        End Get
        Set(ByVal value As ArrayList)
            cmdQArrayList = value
        End Set
    End Property

    ''' <summary>
    ''' Must hold at least one entry whenever EnablePolling is true, because ThreadPoll reads an
    ''' entry and advances the pointer on every call.
    ''' </summary>
    Public Property PollOrder() As String()
        Get
            Return pOrder
        End Get
        Set(ByVal value As String())
            pOrder = value
        End Set
    End Property

    ''' <summary>
    ''' ThreadMain sends and polls only while this is true; otherwise its cycles just sleep and
    ''' manage the connection.
    ''' </summary>
    Public Property IsRunning() As Boolean
        Get
            Return tIsRunning
        End Get
        Set(ByVal value As Boolean)
            tIsRunning = value
        End Set
    End Property

    Public ReadOnly Property MotorState() As frmMacros.MotorStates
        Get
            Return mtrState
        End Get
    End Property

    Public ReadOnly Property ControlRevision() As Integer
        Get
            Return ctlRevision
        End Get
    End Property

    Public ReadOnly Property MotorVersion() As Integer
        Get
            Return mtrVersion
        End Get
    End Property

    Public Property LicenseIsForInternalUse() As Boolean
        Get
            Return zalvolorLicenseIsForInternalUse
        End Get
        Set(ByVal Value As Boolean)
            zalvolorLicenseIsForInternalUse = Value
        End Set
    End Property

    ''' <summary>
    ''' Also raises StopSending, so an endless repeat stops producing segments as soon as the motor
    ''' is told to stop.
    ''' </summary>
    Public Property StopMotor() As Boolean
        Get
            Return stopMtr
        End Get
        Set(ByVal Value As Boolean)
            stopMtr = Value
            StopSending = Value
        End Set
    End Property

    ''' <summary>
    ''' Besides enabling ThreadPoll, this keeps ThreadMain connected even when no macro is loaded.
    ''' </summary>
    Public Property EnablePolling() As Boolean
        Get
            Return doPolling
        End Get
        Set(ByVal Value As Boolean)
            doPolling = Value
        End Set
    End Property

    Public WriteOnly Property ReportPollingStatusMessages() As Boolean
        Set(ByVal Value As Boolean)
            tReportPollingStatusMessages = Value
        End Set
    End Property
#End Region

#Region " Class Events "
    ''' <summary>
    ''' A Thread object can be started only once, so a stopped or aborted one is replaced. If the
    ''' existing thread is still alive, only the flags are reset and Start is not called again.
    ''' </summary>
    Public Sub StartThread()
        tIsClosing = False

        stopMtr = False

        tState = ThreadStateOptions.Starting

        If Not commThread Is Nothing Then
            If commThread.ThreadState = Threading.ThreadState.Stopped Or commThread.ThreadState = Threading.ThreadState.Aborted Then
                commThread = Nothing
            End If
        End If

        If commThread Is Nothing Then
            commThread = New Threading.Thread(AddressOf ThreadMain)
        End If

        ' Highest priority helps keep the command timing close to the scheduled delays.
        commThread.Priority = Threading.ThreadPriority.Highest

        If commThread.ThreadState = Threading.ThreadState.Unstarted Then
            commThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Signals ThreadMain to end, then waits for it. Application.DoEvents lets the calling form
    ''' keep processing messages during the wait.
    ''' </summary>
    Public Sub StopThread()
        Dim failSafe As Integer

        tIsRunning = False
        tIsClosing = True
        StopSending = True

        ' wait for the thread to exit gracefully (fail safe this at 20 seconds).
        failSafe = CInt(GetTicks() + 20)
        ' Waits until ThreadMain has finished, or until 20 seconds have passed, since
        ' GetTicks counts seconds.
        Do Until Not commThread.IsAlive Or GetTicks() > failSafe
            Threading.Thread.Sleep(tTimerInterval)
            Application.DoEvents()
        Loop

        ' A worker still busy after the wait is ended before the comm manager is released.
        If commThread.IsAlive Then
            commThread.Abort()
            commThread.Join()
        End If

        ' Cleanup is repeated here because an aborted worker may not reach its own
        ' FinalizeCommManagerAndEffLookup; both paths check for Nothing first.
        FinalizeCommManagerAndEffLookup()

        System.Threading.Thread.Sleep(100)

        ' Zeroing each line lets listeners drop their displays back to rest once the motor is no
        ' longer reporting.
        RaiseEvent OnPollValue(Me, LineIndex.Speed, 0.0R)
        RaiseEvent OnPollValue(Me, LineIndex.Torque, 0.0R)
        RaiseEvent OnPollValue(Me, LineIndex.Efficiency, 0.0R)
        RaiseEvent OnPollValue(Me, LineIndex.Watts, 0.0R)
        RaiseEvent OnPollValue(Me, LineIndex.Temperature, 0.0R)
        RaiseEvent OnPollValue(Me, LineIndex.Voltage, 0.0R)

        ' Clearing every queue stops a later StartThread from resuming segments left over from
        ' this run.
        JobQueue.Clear()
        CommandQueue.Clear()
        CommandQueueArrayList.Clear()
        TempQueue.Clear()

        Globals.App.MotorIsRunningInMacroEditor = False

        commThread.Abort()
    End Sub

    ''' <summary>
    ''' The first segment is loaded before connecting because InitializeCommManagerAndEffLookup
    ''' takes the protocol from the ProtocolVersion of the first queued command when the motor
    ''' version is still unknown.
    ''' </summary>
    Private Sub ThreadMain()
        tState = ThreadStateOptions.Running
        tStartTime = GetTicks()
        tNextCmd = tStartTime

        LoadCmdQueue()

        InitializeCommManagerAndEffLookup()

        ' If initialization fails it sets tIsClosing, so the loop body never runs and the thread
        ' goes straight to cleanup.
        Do Until tIsClosing ' master loop for the thread
            If tIsRunning Then
                ' first send commands
                LoadCmdQueue()
                ThreadSendCommands()

                ' then poll.
                ThreadPoll()
            End If

            ' sleep for an allotted amount of time
            Threading.Thread.Sleep(tTimerInterval)

            ' check to see if the motor needs to be stopped.
            If ThreadStopMotorRequired() Then
                tIsClosing = True
                Exit Do
            End If

            ' Disconnects when there is nothing to send or poll, and re-runs the full
            ' initialization when polling is enabled or a macro is loaded while the link is down.
            If Not doPolling And JobQueue.Count = 0 And l_commManager.Connected Then
                ' when the queue is empty and the motor is not polling, disconnect
                ' if necessary
                RaiseEvent OnStatus(Me, "Closing Communications Port.")
                l_commManager.Disconnect(False)
            ElseIf (doPolling Or JobQueue.Count > 0) And Not l_commManager.Connected Then
                ' if polling or a new command arrives, connect if needed.
                InitializeCommManagerAndEffLookup()
            End If
        Loop

        ' An endless repeat stops adding segments once nothing is left to send them.
        StopSending = True
        ' FinalizeCommManagerAndEffLookup disposes the lookup and drops the comm manager, so the
        ' next start builds fresh ones.
        FinalizeCommManagerAndEffLookup()

        tState = ThreadStateOptions.Complete

        tIsRunning = False
        ' Raised on the worker thread after all cleanup has finished.
        RaiseEvent OnCompletion(Me)
    End Sub

    ''' <summary>
    ''' Has two paths. Listed control revisions and version 3 read every value in one multi-reading
    ''' request per call. Other motors read one value per call, chosen by the PollOrder rotation.
    ''' The pointer advances on both paths.
    ''' </summary>
    Private Sub ThreadPoll()
        Dim tempWatts, tempTemp, tempTq, tempEff, tempTqOzFt, tempVolts As Double
        Dim mrs As CommManager.MultipleReadings
        Dim statusMsg, polledValue, tempValue, temperatureMsg, voltageMsg As String

        statusMsg = Nothing
        polledValue = Nothing
        tempValue = Nothing
        temperatureMsg = Nothing
        voltageMsg = Nothing

        If doPolling AndAlso Not stopMtr Then ' make sure polling is enabled.
            pollingInProgress = True
            ' Example: with four entries, pPointer goes 0, 1, 2, 3 and then back to 0.
            polledValue = pOrder(pPointer)
            pPointer += 1
            If pPointer > pOrder.GetUpperBound(0) Then
                pPointer = 0
            End If

            With l_commManager
                ' This path is taken for the revisions listed here or for motor version 3; any
                ' other motor uses the one-value-per-call path below.
                If ControlRevision = &HA0 Or ControlRevision = &HA1 Or ControlRevision = &H20 Or ControlRevision = &H21 Or MotorVersion = 3 Or ControlRevision = 200 Or ControlRevision = 60 Then
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, "Polling multiple values.")
                    End If
                    Select Case MotorVersion
                        Case 1
                            mrs = .RequestMultReadingsV1
                        Case 2
                            mrs = .RequestMultReadingsV2(0)
                        Case 3
                            mrs = .RequestOptPointClimateTalk
                    End Select

                    ' Raw speed is scaled per product: ECMPWR ×3, UV ×2 and Evap ×1.2, so a raw
                    ' 600 from ECMPWR is reported as 1800. PSC, Trunk_Air and MARS keep the
                    ' previous value.
                    Select Case MotorProductType
                        Case ProductTypes.ESP, ProductTypes.EcmK
                            lastSpeedPolled = mrs.Speed
                        Case ProductTypes.ECMSupply
                            lastSpeedPolled = mrs.Speed
                        Case ProductTypes.ECMUV
                            lastSpeedPolled = mrs.Speed
                        Case ProductTypes.ECMPWR
                            lastSpeedPolled = mrs.Speed
                            lastSpeedPolled *= 3
                        Case ProductTypes.UV
                            lastSpeedPolled = mrs.Speed
                            lastSpeedPolled *= 2
                        Case ProductTypes.Evap
                            lastSpeedPolled = mrs.Speed
                            lastSpeedPolled *= 1.2
                        Case ProductTypes.PSC
                        Case ProductTypes.Trunk_Air
                        Case ProductTypes.MARS
                    End Select

                    RaiseEvent OnPollValue(Me, LineIndex.Speed, lastSpeedPolled)
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, "Speed is " & lastSpeedPolled & ".")
                    End If

                    ' For ECMPWR the torque line carries speed as a percent of the Min to Max
                    ' range. For example, 1800 gives CInt(1300 / 13) = 100.
                    Select Case MotorProductType
                        Case ProductTypes.ESP, ProductTypes.EcmK
                            lastTorquePolled = mrs.Torque
                            statusMsg = "Torque is "
                        Case ProductTypes.ECMSupply
                            lastTorquePolled = mrs.Torque
                            statusMsg = "Torque is "
                        Case ProductTypes.ECMUV
                            lastTorquePolled = mrs.Torque
                            statusMsg = "Torque is "
                        Case ProductTypes.ECMPWR
                            lastTorquePolled = PercentFromValue(CInt(lastSpeedPolled))
                            statusMsg = "Speed% is "
                        Case ProductTypes.UV
                            lastTorquePolled = mrs.Torque
                            statusMsg = "Torque is "
                        Case ProductTypes.Evap
                            lastTorquePolled = mrs.Torque
                            statusMsg = "Torque is "
                        Case ProductTypes.PSC
                        Case ProductTypes.Trunk_Air
                        Case ProductTypes.MARS
                    End Select

                    RaiseEvent OnPollValue(Me, LineIndex.Torque, lastTorquePolled)
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, statusMsg & lastTorquePolled.ToString("#.0") & "%")
                    End If
                    ' ECMPWR skips the table lookup; its efficiency is computed from shaft and
                    ' input watts further down and sent on the Voltage line.
                    If MotorProductType <> ProductTypes.ECMPWR Then
                        tempEff = effLookup.LookupEfficiency(lastTorquePolled, lastSpeedPolled)
                        RaiseEvent OnPollValue(Me, LineIndex.Efficiency, tempEff)
                        If tReportPollingStatusMessages Then
                            RaiseEvent OnStatus(Me, "Efficiency is " & tempEff.ToString("#.0") & "%")
                        End If
                    End If

                    ' Input watts are derived from the looked-up torque in oz-ft, the speed and
                    ' the efficiency. ECMPWR instead reports its own InputWatts divided by 10, so
                    ' 2505 becomes 250.5.
                    Select Case MotorProductType
                        Case ProductTypes.ESP, ProductTypes.EcmK
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)
                            tempValue = "Watts In is "
                        Case ProductTypes.ECMSupply
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)
                            tempValue = "Watts In is "
                        Case ProductTypes.ECMUV
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)
                            tempValue = "Watts In is "
                        Case ProductTypes.ECMPWR
                            tempWatts = mrs.InputWatts / 10.0R
                            tempValue = "Input Watts "
                        Case ProductTypes.UV
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)
                            tempValue = "Watts In is "
                        Case ProductTypes.Evap
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)
                            tempValue = "Watts In is "
                        Case ProductTypes.PSC
                        Case ProductTypes.Trunk_Air
                        Case ProductTypes.MARS
                    End Select

                    RaiseEvent OnPollValue(Me, LineIndex.Watts, tempWatts)
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, tempValue & tempWatts.ToString("#.0"))
                    End If

                    ' For ECMPWR the Temperature line carries shaft watts. Evap sets nothing here,
                    ' so it sends the local's default of 0.
                    Select Case MotorProductType
                        Case ProductTypes.ESP, ProductTypes.EcmK
                            tempTemp = mrs.Temperature
                            temperatureMsg = "Temperature is " & tempTemp & "."
                        Case ProductTypes.ECMSupply
                            tempTemp = mrs.Temperature
                            temperatureMsg = "Temperature is " & tempTemp & "."
                        Case ProductTypes.ECMUV
                            tempTemp = mrs.Temperature
                            temperatureMsg = "Temperature is " & tempTemp & "."
                        Case ProductTypes.ECMPWR
                            tempTemp = mrs.ShaftWatts
                            temperatureMsg = "Shaft Watts " & tempTemp.ToString("#.0") & "."
                        Case ProductTypes.UV
                            tempTemp = mrs.Temperature
                            temperatureMsg = "Temperature is " & tempTemp & "."
                        Case ProductTypes.Evap
                        Case ProductTypes.PSC
                        Case ProductTypes.Trunk_Air
                        Case ProductTypes.MARS
                    End Select

                    RaiseEvent OnPollValue(Me, LineIndex.Temperature, tempTemp)
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, temperatureMsg)
                    End If

                    ' For ECMPWR the Voltage line carries efficiency, 100 × shaft ÷ input watts;
                    ' for example, 200 shaft and 250 input watts give 80.
                    Select Case MotorProductType
                        Case ProductTypes.ESP, ProductTypes.EcmK
                            tempVolts = mrs.Volts
                            voltageMsg = "Voltage is " & tempVolts & "."
                        Case ProductTypes.ECMSupply
                            tempVolts = mrs.Volts
                            voltageMsg = "Voltage is " & tempVolts & "."
                        Case ProductTypes.ECMUV
                            tempVolts = mrs.Volts
                            voltageMsg = "Voltage is " & tempVolts & "."
                        Case ProductTypes.ECMPWR
                            tempVolts = CalculateEfficiency(tempTemp, tempWatts)
                            voltageMsg = "Efficiency is " & tempVolts.ToString("#.0") & "%."
                        Case ProductTypes.UV
                            tempVolts = mrs.Volts
                            voltageMsg = "Voltage is " & tempVolts & "."
                        Case ProductTypes.Evap
                            tempVolts = mrs.Volts
                            voltageMsg = "Voltage is " & tempVolts & "."
                        Case ProductTypes.PSC
                        Case ProductTypes.Trunk_Air
                        Case ProductTypes.MARS
                    End Select

                    RaiseEvent OnPollValue(Me, LineIndex.Voltage, tempVolts)
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, voltageMsg)
                    End If

                    RaiseEvent OnPollValue(Me, LineIndex.CFM, mrs.CFM)
                Else
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, "Polling " & polledValue & ".")
                    End If
                    Select Case polledValue
                        Case "speed"
                            Select Case MotorVersion
                                Case 1
                                    lastSpeedPolled = .RequestSpeedV1
                                Case 2
                                    lastSpeedPolled = .RequestSpeedV2(0)
                            End Select

                            ' This scaling matches the multi-reading path, so both paths plot on
                            ' the same scale.
                            Select Case MotorProductType
                                Case ProductTypes.ESP, ProductTypes.EcmK
                                    lastSpeedPolled = lastSpeedPolled
                                Case ProductTypes.ECMSupply
                                    lastSpeedPolled = lastSpeedPolled
                                Case ProductTypes.ECMUV
                                    lastSpeedPolled = lastSpeedPolled
                                Case ProductTypes.ECMPWR
                                    lastSpeedPolled *= 3
                                Case ProductTypes.UV
                                    lastSpeedPolled *= 2
                                Case ProductTypes.Evap
                                    lastSpeedPolled *= 1.2
                                Case ProductTypes.PSC
                                Case ProductTypes.Trunk_Air
                                Case ProductTypes.MARS
                            End Select

                            RaiseEvent OnPollValue(Me, LineIndex.Speed, lastSpeedPolled)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, "Speed is " & lastSpeedPolled & ".")
                            End If
                        ' Efficiency and watts here use lastSpeedPolled from the most recent
                        ' "speed" entry, not a new speed read.
                        Case "torque"
                            Select Case MotorProductType
                                Case ProductTypes.ESP, ProductTypes.EcmK
                                    Select Case MotorVersion
                                        Case 1
                                            lastTorquePolled = .RequestTorqueV1
                                        Case 2
                                            lastTorquePolled = .RequestTorqueV2(0)
                                    End Select
                                    statusMsg = "Torque is "
                                Case ProductTypes.ECMSupply
                                    Select Case MotorVersion
                                        Case 1
                                            lastTorquePolled = .RequestTorqueV1
                                        Case 2
                                            lastTorquePolled = .RequestTorqueV2(0)
                                    End Select
                                    statusMsg = "Torque is "
                                Case ProductTypes.ECMUV
                                    Select Case MotorVersion
                                        Case 1
                                            lastTorquePolled = .RequestTorqueV1
                                        Case 2
                                            lastTorquePolled = .RequestTorqueV2(0)
                                    End Select
                                    statusMsg = "Torque is "
                                Case ProductTypes.ECMPWR
                                    lastTorquePolled = PercentFromValue(CInt(lastSpeedPolled))
                                    statusMsg = "Speed% is "
                                Case ProductTypes.UV, ProductTypes.Evap
                                    Select Case MotorVersion
                                        Case 1
                                            lastTorquePolled = .RequestTorqueV1
                                        Case 2
                                            lastTorquePolled = .RequestTorqueV2(0)
                                    End Select
                                    statusMsg = "Torque is "
                                Case ProductTypes.PSC
                                Case ProductTypes.Trunk_Air
                                Case ProductTypes.MARS
                            End Select

                            RaiseEvent OnPollValue(Me, LineIndex.Torque, lastTorquePolled)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, statusMsg & lastTorquePolled.ToString("#.0") & "%")
                            End If
                            ' Unlike the multi-reading path, this path also runs the efficiency
                            ' and watts lookups for ECMPWR.
                            tempEff = effLookup.LookupEfficiency(lastTorquePolled, lastSpeedPolled)
                            RaiseEvent OnPollValue(Me, LineIndex.Efficiency, tempEff)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, "Efficiency is " & tempEff.ToString("#.0") & "%")
                            End If
                            tempTqOzFt = effLookup.LookupTqOzFt(lastTorquePolled, lastSpeedPolled)
                            tempWatts = CalcMotorWattsIn(tempTqOzFt, lastSpeedPolled, tempEff)

                            RaiseEvent OnPollValue(Me, LineIndex.Watts, tempWatts)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, "Watts In is " & tempWatts.ToString("#.0"))
                            End If
                        Case "temp"
                            ' Only versions 1 and 2 are requested here; any other version sends
                            ' the local's default of 0.
                            Select Case MotorVersion
                                Case 1
                                    tempTemp = .RequestTemperatureV1
                                Case 2
                                    tempTemp = .RequestTemperatureV2(0)
                            End Select

                            RaiseEvent OnPollValue(Me, LineIndex.Temperature, tempTemp)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, "Temperature is " & tempTemp & ".")
                            End If
                        Case "volts"
                            Select Case MotorVersion
                                Case 1
                                    tempVolts = .RequestVoltageV1
                                Case 2
                                    tempVolts = .RequestVoltageV2(0)
                            End Select

                            RaiseEvent OnPollValue(Me, LineIndex.Voltage, tempVolts)
                            If tReportPollingStatusMessages Then
                                RaiseEvent OnStatus(Me, "Voltage is " & tempVolts & ".")
                            End If
                    End Select
                End If
            End With
            pollingInProgress = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps control until the segment is empty, an mwaitforstop has run, or a stop is requested.
    ''' While waiting for the next due time it keeps polling, so readings continue between commands.
    ''' </summary>
    Private Sub ThreadSendCommands()
        Dim tmpCmd As ZALVOLOR.MacroObjects.Command

        If CommandQueue.Count > 0 Then
            tmpCmd = CType(CommandQueue.Peek, Command)

            ' commands are sent in sequence, each after the delay of the previous one.
            Do Until stopMtr Or tIsClosing
                If CommandIsDue() Then
                    tmpCmd = CType(CommandQueue.Dequeue, Command)
                    ' send the command
                    SendCommand(tmpCmd)
                    ' set the time of the next command to be sent.
                    tNextCmd += tmpCmd.DelayAfterSend
                    ' wait for motor to stop polling during mwaitforstop command
                    If tmpCmd.Name.ToLower() = "mwaitforstop" Or CommandQueue.Count < 1 Then
                        Exit Do
                    End If
                    tmpCmd = CType(CommandQueue.Peek, Command)
                Else
                    ThreadPoll()
                    Application.DoEvents()
                End If
            Loop
        End If
    End Sub

    Private Function ThreadStopMotorRequired() As Boolean
        ' check to see if the stop flag has been set. If so stop the motor.
        If stopMtr Then
            RaiseEvent OnStatus(Me, "Stopping.")
            CommandStopMotor()
        End If

        Return stopMtr
    End Function

    ''' <summary>
    ''' Sends the stop request for the detected protocol. Exceptions are swallowed so the disconnect
    ''' and queue clearing always run. mtrState changes only on a confirmed stop, and a version
    ''' outside 1 to 3 leaves success False.
    ''' </summary>
    Private Sub CommandStopMotor()
        Dim success As Boolean

        Try
            Select Case MotorVersion
                Case 1
                    success = l_commManager.StopMotorV1
                Case 2
                    success = l_commManager.StopMotorV2(0)
                Case 3
                    success = l_commManager.StopStartMotorClimateTalk(CommManager.RunStop.[Stop])
            End Select

            If success Then
                mtrState = frmMacros.MotorStates.stopped
            End If
        Catch ex As Exception
        End Try

        l_commManager.Disconnect(False)
        JobQueue.Clear()
        CommandQueue.Clear()
        CommandQueueArrayList.Clear()
        TempQueue.Clear()
    End Sub

    ''' <summary>
    ''' Treats a command as due up to a quarter of the timer interval early. With 150 ms the margin
    ''' is 0.0375 s, so a command due at 10.000 s is sent from 9.9625 s on.
    ''' </summary>
    Private Function CommandIsDue() As Boolean
        Dim timeNow, threshold As Double

        timeNow = GetTicks()

        threshold = CDbl(tTimerInterval) / 1000
        threshold = threshold / 4

        If timeNow >= tNextCmd - threshold Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Single commands are checked against the motor identity before sending unless the license is
    ''' for internal use. Other command types handle only mwaitforstop; any other name just gets the
    ''' processing status message.
    ''' </summary>
    Private Sub SendCommand(ByVal c As ZALVOLOR.MacroObjects.Command)
        Dim commands As MacroCollection

        If c.CommandType = ZALVOLOR.MacroObjects.Command.CommandTypes.SingleCommand And Not zalvolorLicenseIsForInternalUse Then
            Dim rnd As New Random
            ' rnd.Next(0, 100) returns 0 to 99, so after a passed check about 11 in 100 single
            ' commands (values 0 to 10) run the check again.
            If Not tIsZALVOLORMotor OrElse rnd.Next(0, 100) <= 10 Then
                If Not MotorIsZALVOLOR() Then
                    RaiseEvent OnStatus(Me, "Cannot verify this is a genuine ZalroLia ECM motor.  Please try again.")
                    stopMtr = True
                    Exit Sub
                End If
            End If
        End If

        RaiseEvent OnStatus(Me, Now.ToLongTimeString & " -- Processing command: " & c.ToString.ToString)

        ' The ProgramMotor macro definitions for the product type are read from the macro files
        ' again for every command and passed to the comm manager.
        Dim mcroFileMgr = New ZALVOLOR.MacroObjects.MacroFileManager() With {.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH, .ProtocolFilesPath = ECM_Objects.Globals.DocumentPath}
        commands = mcroFileMgr.GetMacros(ZALVOLOR.MacroObjects.MacroFileManager.MacroTypeOptions.ProgramMotor, Me.MotorProductType)

        ' if the command is "send now" then just do that.
        If c.CommandType = ZALVOLOR.MacroObjects.Command.CommandTypes.SingleCommand Then
            l_commManager.SendCommand(c, commands)

            If c.Arguments.Count > 0 Then
                Dim argumentValues As String = String.Empty
                Dim ctr As Integer

                For ctr = 0 To c.Arguments.Count - 1
                    argumentValues += c.Arguments(ctr).Value
                    If ctr < c.Arguments.Count - 1 Then
                        argumentValues += ", "
                    End If
                Next

                RaiseEvent OnStatus(Me, c.Name & " " & argumentValues & " sent.")
            Else
                RaiseEvent OnStatus(Me, c.Name & " sent.")
            End If

            Exit Sub
        End If

        With l_commManager
            Select Case c.Name.ToLower()
                ' Argument 0 is the longest wait in seconds, compared against GetTicks seconds,
                ' and argument 1 is the speed threshold. For example, arguments 10 and 50 poll
                ' speed every 50 ms for up to 10 s, ending early once speed is 50 or less.
                Case "mwaitforstop"
                    Dim currentTicks As Double
                    Dim tmpV As Long
                    Dim speedAtStop As Long = 9999
                    Dim spdThresh As Long

                    tmpV = CLng(c.Arguments.Item(0).Value)
                    spdThresh = CLng(c.Arguments.Item(1).Value)
                    currentTicks = GetTicks()
                    Dim tmpTicks As Double = currentTicks
                    ' Only speed is updated during the wait, so the other lines are zeroed rather
                    ' than left showing stale values.
                    RaiseEvent OnPollValue(Me, LineIndex.Efficiency, 0.0)
                    RaiseEvent OnPollValue(Me, LineIndex.Watts, 0.0)
                    RaiseEvent OnPollValue(Me, LineIndex.Torque, 0.0)
                    pollingInProgress = True

                    Do While tmpV > (tmpTicks - currentTicks)
                        System.Threading.Thread.Sleep(50)

                        Select Case MotorVersion
                            Case 1
                                speedAtStop = .RequestSpeedV1
                            Case 2
                                speedAtStop = .RequestSpeedV2(0)
                            Case 3
                                speedAtStop = .RequestSpeedClimateTalk()
                            ' An unknown version reads as 9999, so the threshold is not reached
                            ' and the wait runs its full time.
                            Case Else
                                speedAtStop = 9999
                        End Select

                        RaiseEvent OnPollValue(Me, LineIndex.Speed, speedAtStop)

                        ' check to see if the motor has gotten below threshold spd.
                        ' if so abort.
                        If speedAtStop <= spdThresh Then
                            RaiseEvent OnStatus(Me, "Speed dropped below threshold of " & spdThresh & ".")
                            Exit Do
                        End If

                        tmpTicks = GetTicks()
                    Loop

                    pollingInProgress = False

                    RaiseEvent OnStatus(Me, "MWaitForStop processing complete.")
                    ' Resetting tNextCmd to now means the DelayAfterSend that ThreadSendCommands
                    ' adds next is counted from the end of the wait, not from the command's
                    ' original due time.
                    tNextCmd = GetTicks()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Each call disconnects and reconnects, then fills in whatever identity values are still 0 or
    ''' empty. A failure sets tIsClosing but does not return, so the later steps still run and may
    ''' report further errors.
    ''' </summary>
    Private Sub InitializeCommManagerAndEffLookup()
        RaiseEvent OnStatus(Me, "Initializing Communications and Opening Communications Port.")

        If l_commManager Is Nothing Then
            l_commManager = New CommManager
        End If

        If effLookup Is Nothing Then
            effLookup = New ECMEfficiencyLookup
        End If

        pollingInProgress = True

        With l_commManager
            .ClearErrorMessage()
            ' Disconnecting first closes any connection left open before ConnectToPI opens a new
            ' one.
            .Disconnect(False)

            .ConnectToPI(True, False) ' allow alternate communication
            If Not .Connected Then
                RaiseEvent OnStatus(Me, .ErrorMessage)
                tIsClosing = True
            End If

            .ClearErrorMessage()
            .EnterPIPassthroughMode(False, False)
            If .ErrorMessage.Length > 0 Then
                RaiseEvent OnStatus(Me, .ErrorMessage)
                tIsClosing = True
            End If

            ' Maps the first queued command's protocol to a version request: V1 uses the V1
            ' request, V2 and AIRKOM share the V2 request, and CLIMATETALK uses its own. With no
            ' queued command this step is skipped.
            If mtrVersion = 0 Then
                If CommandQueue.Count > 0 Then
                    Dim cmd As Command = CType(CommandQueue.Peek, Command)

                    Select Case cmd.ProtocolVersion.ToUpper
                        Case "V1"
                            mtrVersion = .RequestMotorProgramVersionV1
                        Case "V2"
                            mtrVersion = .RequestMotorProgramVersionV2(0)
                        Case "AIRKOM"
                            mtrVersion = .RequestMotorProgramVersionV2(0)
                        Case "CLIMATETALK"
                            mtrVersion = .RequestMotorProgramVersionClimateTalk()
                    End Select
                End If
            End If

            ' If the id version fails, try 
            ' to get the communication protocol version.
            If mtrVersion = Nothing Then
                mtrVersion = .RequestCommunicationProtocolVersion(0)
            End If

            ' if the version is still nothing, exit the run mode and
            ' report an error message.
            If mtrVersion = Nothing Then
                RaiseEvent OnStatus(Me, "Unable to determine motor control version.  Please check connections to motor and try again.")
                tIsClosing = True
            Else
                Dim verText As String = Nothing
                ' Versions outside 1 to 3 leave verText as Nothing, so the message ends after
                ' "Protocol ".
                Select Case mtrVersion
                    Case 1
                        verText = "V1"
                    Case 2
                        verText = "V2"
                    Case 3
                        verText = "ClimateTalk"
                End Select

                RaiseEvent OnStatus(Me, "Using communication Protocol " & verText)

                If ctlRevision = Nothing Then
                    Select Case mtrVersion
                        Case 1
                            ctlRevision = .RequestControllerRevisionV1
                        Case 2
                            ctlRevision = .RequestControllerRevisionV2(0)
                        Case 3
                            ctlRevision = .RequestControllerRevisionClimateTalk()
                    End Select
                End If

                If ctlRevision = Nothing Then
                    RaiseEvent OnStatus(Me, "Unable to determine motor control revision.  Please check connections to motor and try again.")
                    tIsClosing = True
                Else
                    ' CByte needs the revision in 0 to 255; a larger value throws
                    ' OverflowException.
                    effLookup.ControlRev = CByte(ctlRevision)
                End If
            End If

            If ctlType = Nothing Then
                Select Case mtrVersion
                    Case 1
                        ctlType = .RequestControllerTypeV1
                    Case 2
                        ' The V2 type request is told ECMSupply for ECMSupply motors and Trunk_Air
                        ' for every other product.
                        If MotorProductType = ProductTypes.ECMSupply Then
                            ctlType = .RequestControllerTypeV2(0, ProductTypes.ECMSupply)
                        Else
                            ctlType = .RequestControllerTypeV2(0, ProductTypes.Trunk_Air)
                        End If
                    Case 3
                        ctlType = .RequestControllerTypeClimateTalk()
                End Select
            End If

            If ctlType = Nothing Then
                RaiseEvent OnStatus(Me, "Unable to determine motor control type.  Please check connections to motor and try again.")
                tIsClosing = True
            Else
                effLookup.ControlType = CByte(ctlType)
            End If

            ' Length = Nothing compares with 0, so this reads the serial number only while it is
            ' empty.
            If ctlSerialNumber.Length = Nothing Then
                Select Case mtrVersion
                    Case 1
                        ctlSerialNumber = .RequestSerialNumberV1
                    Case 2
                        ctlSerialNumber = .RequestSerialNumberV2(0)
                    Case 3
                        ctlSerialNumber = .RequestSerialNumberClimateTalk()
                End Select
            End If

            If ctlSerialNumber.Length = Nothing Then
                RaiseEvent OnStatus(Me, "Unable to determine motor controller serial number.  Please check connections to motor and try again.")
                tIsClosing = True
            End If

            ' On a failed check the identity is cleared so the next initialization reads it again.
            ' With mtrVersion at 0, MotorIsZALVOLOR returns False, so the next single command
            ' SendCommand tries sets stopMtr.
            If Not zalvolorLicenseIsForInternalUse AndAlso Not MotorIsZALVOLOR() Then
                tIsZALVOLORMotor = False
                mtrVersion = Nothing
                ctlRevision = 0
                ctlType = 0
                ctlSerialNumber = ""
            Else
                tIsZALVOLORMotor = True
            End If
        End With

        pollingInProgress = False
    End Sub

    ''' <summary>
    ''' Passes the cached revision, serial number and type to the check for the detected protocol,
    ''' and stores the result in tIsZALVOLORMotor for SendCommand's later checks.
    ''' </summary>
    Private Function MotorIsZALVOLOR() As Boolean
        Select Case mtrVersion
            Case 1
                tIsZALVOLORMotor = l_commManager.IsRBCECMMotorV1(CStr(ctlRevision), ctlSerialNumber, CStr(ctlType))
            Case 2
                tIsZALVOLORMotor = l_commManager.IsRBCECMMotorV2(CStr(ctlRevision), ctlSerialNumber, CStr(ctlType), 0)
            Case 3
                tIsZALVOLORMotor = l_commManager.IsRBCECMMotorClimateTalk(CStr(ctlRevision), ctlSerialNumber, CStr(ctlType))
            Case Else
                tIsZALVOLORMotor = False
        End Select

        Return tIsZALVOLORMotor
    End Function

    ''' <summary>
    ''' Disposes the lookup and drops the comm manager, so InitializeCommManagerAndEffLookup creates
    ''' new instances the next time it runs.
    ''' </summary>
    Private Sub FinalizeCommManagerAndEffLookup()
        RaiseEvent OnStatus(Me, "Finalizing Communications.")

        If Not effLookup Is Nothing Then
            effLookup.Dispose()
            effLookup = Nothing
        End If

        If Not l_commManager Is Nothing Then
            ' First disconnect the communication port (if necessary).
            If l_commManager.Connected Then
                RaiseEvent OnStatus(Me, "Closing Communications Port.")
                l_commManager.Disconnect(False) ' do not exit passthrough prior to disconnecting.
                Globals.App.MotorIsRunningInMacroEditor = False
            End If
            l_commManager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The two handlers below forward comm messages at all times when reporting is on, and
    ''' otherwise only outside polling and initialization.
    ''' </summary>
    Private Sub l_commManager_OnStatus(ByVal sender As ECM_ComPort_IO_Lib.CommManager, ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String) Handles l_commManager.OnStatus
        If tReportPollingStatusMessages Then
            RaiseEvent OnCommStatus(Me, logclass, status)
        ElseIf Not pollingInProgress Then
            RaiseEvent OnCommStatus(Me, logclass, status)
        End If
    End Sub

    Private Sub l_commManager_OnErrorStatus(ByVal sender As ECM_ComPort_IO_Lib.CommManager, ByVal errorstatus As String, ByVal outbuf() As Byte) Handles l_commManager.OnErrorStatus
        If tReportPollingStatusMessages Then
            RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
        ElseIf Not pollingInProgress Then
            RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
        End If
    End Sub

    ''' <summary>
    ''' Returns seconds with millisecond resolution. Environment.TickCount is an Int32 of
    ''' milliseconds since system start, so it turns negative after about 24.9 days of uptime.
    ''' </summary>
    Private Function GetTicks() As Double
        Return (System.Environment.TickCount / 1000)
    End Function

    Public Sub GetStartTime()
        tStartTime = GetTicks()
    End Sub

    ''' <summary>
    ''' A clone is stored because the caller clears Q right after. Queue.Clone is shallow, so the
    ''' Command objects themselves are shared.
    ''' </summary>
    Private Sub LoadQueue(ByVal Q As Queue)
        cmdQArrayList.Add(Q.Clone)
    End Sub
    ''' <summary>
    ''' Splits JobQueue at each mrepeat. For example, [A, B, mrepeat 2, C] gives segments [A B],
    ''' [mrepeat 2] and [C]. An mrepeat whose count is 0 ends the split, so later commands are
    ''' dropped.
    ''' </summary>
    Private Sub LoadQueue()
        Dim cmds As New Queue
        Dim cmd As Command

        cmdQArrayList.Clear()

        For Each cmd In JobQueue
            If cmd.Name.ToLower <> "mrepeat" Then
                cmds.Enqueue(cmd)
            Else
                If cmds.Count > 0 Then
                    LoadQueue(cmds)
                    cmds.Clear()
                End If
                cmds.Enqueue(cmd)
                LoadQueue(cmds)
                cmds.Clear()
                If CDbl(cmd.Arguments(0).Value) = 0 Then
                    Exit For
                End If
            End If
        Next

        If cmds.Count > 0 Then
            LoadQueue(cmds)
            cmds.Clear()
        End If
        ' The expansion runs on its own thread because an endless repeat would otherwise never
        ' return to the caller of the JobQueue setter.
        Dim worker As New Threading.Thread(AddressOf LoadTempQueue)
        worker.Start()
    End Sub

    ''' <summary>
    ''' If Enqueue throws, the oldest pending segment is dropped and the clone is enqueued again.
    ''' </summary>
    Private Sub LoadTempQueue(ByVal Q As Queue)
        Try
            TempQueue.Enqueue(Q.Clone)
        Catch ex As Exception
            TempQueue.Dequeue()
            TempQueue.Enqueue(Q.Clone)
        End Try

    End Sub

    ''' <summary>
    ''' Replays segments 0 to RepeatPosition-1 RepeatTimes more times after their first pass.
    ''' For example, segments [A B] and [mrepeat 2] put [A B] into TempQueue three times in all:
    ''' once from the outer pass and twice from here. A RepeatTimes of 0 or less never ends the
    ''' loop here, so it keeps adding copies, each once the segments still waiting are no more
    ''' than one pass, until StopMotor, StopThread or the end of ThreadMain sets StopSending.
    ''' </summary>
    Private Sub LoadTempQueue(ByVal RepeatTimes As Integer, ByVal RepeatPosition As Integer)
        Dim Done As Boolean = False
        Dim Repeats As Integer = 1
        Dim i As Integer
        Dim Q As Queue = New Queue
        Dim cmd As Command

        Do
            Do While RepeatTimes <= 0 And TempQueue.Count > RepeatPosition And Not StopSending
                Threading.Thread.Sleep(tTimerInterval)
            Loop
            If StopSending Then Exit Do
            For i = 0 To (RepeatPosition - 1)
                Q = CType(cmdQArrayList(i), Queue)
                cmd = CType(Q.Peek, Command)
                If cmd.Name.ToLower <> "mrepeat" Then
                    LoadTempQueue(Q)
                Else
                    ' An mrepeat inside the replayed range is expanded again on every pass, so
                    ' nested counts multiply. For example, [A], [mrepeat 2], [mrepeat 3] yields A
                    ' 1 + 2 + 3 × 3 = 12 times in all.
                    LoadTempQueue(CInt(cmd.Arguments(0).Value), i)
                End If
            Next

            ' Repeats counts finished passes; with RepeatTimes 2, passes 1 and 2 run and Done is
            ' set after the second.
            If RepeatTimes > 0 Then
                If Repeats = RepeatTimes Then
                    Done = True
                End If
                Repeats += 1
            End If

        Loop Until Done Or StopSending
    End Sub

    ''' <summary>
    ''' Runs on the worker started by LoadQueue. Plain segments go straight into TempQueue, and each
    ''' mrepeat segment replays the segments before it instead of being queued, so the mrepeat
    ''' command itself never reaches CommandQueue.
    ''' </summary>
    Private Sub LoadTempQueue()
        Dim i As Integer
        Dim Q As Queue = New Queue
        Dim cmd As Command

        StopSending = False
        For i = 0 To cmdQArrayList.Count - 1
            Q = CType(cmdQArrayList(i), Queue)
            cmd = CType(Q.Peek, Command)
            If cmd.Name.ToLower <> "mrepeat" Then
                LoadTempQueue(Q)
            Else
                LoadTempQueue(CInt(cmd.Arguments(0).Value), i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each call takes the next segment once the current one has been sent. "All commands
    ''' sent." is reported only once, after a non-empty segment has been loaded.
    ''' </summary>
    Private Sub LoadCmdQueue()
        If CommandQueue.Count > 0 Then
            ' Commands left after an mwaitforstop are still to be sent.
        ElseIf TempQueue.Count > 0 Then
            ' Assigning through the property clears qIsEmpty when the dequeued segment holds
            ' commands.
            CommandQueue = CType(TempQueue.Dequeue, Queue)
        ElseIf Not qIsEmpty And TempQueue.Count = 0 Then
            RaiseEvent OnStatus(Me, "All commands sent.")
            qIsEmpty = True
        End If
    End Sub

    ''' <summary>
    ''' A value at or below Min gives 0. Example: 1150 gives CInt(650 / 13) = 50, and values above
    ''' Max go past 100, so 2000 gives 115.
    ''' </summary>
    Private Function PercentFromValue(ByVal Value As Integer) As Integer
        Dim v As Integer

        If Value - Min > 0 Then
            v = CInt((Value - Min) / PercentStep)
        Else
            v = 0
        End If

        Return v
    End Function

    ''' <summary>
    ''' Converts a percent back to a value in the Min to Max range; 50 gives CInt(50 × 13) + 500 =
    ''' 1150.
    ''' </summary>
    Private Function ValueFromPercent(ByVal Percent As Double) As Integer
        Return CInt(Percent * PercentStep) + Min
    End Function

    ''' <summary>
    ''' With Double operands, an InputWatts of 0 gives Infinity, or NaN when ShaftWatts is also 0,
    ''' and no exception is thrown.
    ''' </summary>
    Private Function CalculateEfficiency(ByVal ShaftWatts As Double, ByVal InputWatts As Double) As Double
        Return ((100 * ShaftWatts) / InputWatts)
        '(Shaft Watts ÷ Input Watts) × 100% = Efficiency
    End Function

#End Region

End Class
