' Runs a background worker thread that drives up to three motor controllers through a CommManager.
' It sends timed commands from a queue, polls speed and torque, and reports results through
' events. StartThread creates ThreadMain, which connects and identifies each address in
' AddressesToMonitor, then loops: ThreadSendCommands sends due commands, ThreadPoll reads values,
' and ThreadStopMotorRequired handles stop requests. The calling thread and the worker share the
' running, closing, polling and stop flags and the job queue as plain fields. Per-motor details
' live in three fixed sets of fields, chosen by matching an address against the first three
' entries of AddressesToMonitor. StopThread ends the worker, releases the port, zeroes the plotted
' values and empties the queue.
Imports System.Threading
Imports ZALVOLOR.Graphing.MotorPerformanceGraph
Imports ZALVOLOR.MacroObjects
Imports ECM_Objects
Imports ECM_ComPort_IO_Lib

Public Class MotorControllerEVRALIXSpa

#Region " Members and Constants "

    ''' <summary>
    ''' Carries readable progress and error text, raised both from the worker and from StopThread on
    ''' the calling thread.
    ''' </summary>
    Public Event OnStatus(ByVal sender As MotorControllerEVRALIXSpa, ByVal status As String)
    ''' <summary>
    ''' Carries one plotted sample for one motor; speed samples are already twice the controller's
    ''' raw reading, and StopThread sends 0 on both lines when stopping.
    ''' </summary>
    Public Event OnPollValue(ByVal sender As MotorControllerEVRALIXSpa, ByVal lineType As LineIndex, ByVal value As Double, ByVal MotorAddress As Byte)
    ''' <summary>
    ''' Forwards CommManager log messages; while pollingInProgress is True they are dropped unless
    ''' ReportPollingStatusMessages was set.
    ''' </summary>
    Public Event OnCommStatus(ByVal sender As MotorControllerEVRALIXSpa, ByVal LogClass As ComPortLogControl.ComPortLogControl.LogClass, ByVal Status As String)
    ''' <summary>
    ''' Forwards CommManager errors together with the outgoing bytes, filtered the same way as
    ''' OnCommStatus.
    ''' </summary>
    Public Event OnCommErrStatus(ByVal sender As MotorControllerEVRALIXSpa, ByVal ErrMessage As String, ByVal b() As Byte)

#End Region ' Members and Constants

#Region " Members and Constants "

    ''' <summary>
    ''' Result of the last stop check, recomputed on every pass of ThreadStopMotorRequired and reset
    ''' by StartThread.
    ''' </summary>
    Private StopReq As Boolean = False
    ''' <summary>
    ''' Passed to the macro loader in SendCommand to choose the macro set for the product.
    ''' </summary>
    Private ProdType As UserMemory.ProductTypes
    ''' <summary>
    ''' Created in InitializeCommManager and set to Nothing by FinalizeCommManager; WithEvents lets
    ''' the handlers below forward its messages.
    ''' </summary>
    Private WithEvents l_commManager As CommManager

#Region " Thread Related Variables "

    Private commThread As System.Threading.Thread
    ''' <summary>
    ''' Milliseconds the worker sleeps between loop passes; also the wait step in StopThread and the
    ''' base of the send-time tolerance in CommandIsDue.
    ''' </summary>
    Private tTimerInterval As Integer = 150
    Private tState As ThreadStateOptions
    ''' <summary>
    ''' Must be set True through IsRunning for ThreadMain to send or poll; otherwise the loop only
    ''' sleeps and opens or closes the port.
    ''' </summary>
    Private tIsRunning As Boolean = False
    ''' <summary>
    ''' Ends the ThreadMain loop once True; set by StopThread, by a failed connection or passthrough
    ''' in InitializeCommManager, and when every motor is asked to stop.
    ''' </summary>
    Private tIsClosing As Boolean = False

#End Region ' Thread Related Variables 

#Region " Task State Variables "

    ''' <summary>
    ''' Time base in seconds from GetTicks; each command's SendAt is an offset from it. Reset when a
    ''' queue is assigned, when the worker starts, and after MWaitForStop finishes.
    ''' </summary>
    Private tStartTime As Double = 0
    ''' <summary>
    ''' Holds Command objects in send order; during identification the head is peeked to pick a
    ''' protocol.
    ''' </summary>
    Private jobQ As New Queue
    ''' <summary>
    ''' Lets ThreadSendCommands announce "All commands sent." once for each non-empty queue
    ''' assigned.
    ''' </summary>
    Private qIsEmpty As Boolean = True

#End Region ' Task State Variables

#Region " Motor State Variables "

    ''' <summary>
    ''' One state slot per position in AddressesToMonitor; written by CommandStopMotor when a stop
    ''' is confirmed.
    ''' </summary>
    Private mtrState1 As frmMotorControlSPA.MotorStates = frmMotorControlSPA.MotorStates.stopped
    Private mtrState2 As frmMotorControlSPA.MotorStates = frmMotorControlSPA.MotorStates.stopped
    Private mtrState3 As frmMotorControlSPA.MotorStates = frmMotorControlSPA.MotorStates.stopped

#End Region ' Motor State Variables

#Region " Polling Variables "

    Private doPolling As Boolean = False
    Private tReportPollingStatusMessages As Boolean = False
    ''' <summary>
    ''' True during identification, polling and MWaitForStop, so comm log events from those phases
    ''' can be filtered.
    ''' </summary>
    Private pollingInProgress As Boolean = False
    Private lastSpeedPolled As Double = 0
    Private lastTorquePolled As Double = 0
    ''' <summary>
    ''' A revision of 200, 160 or 161 makes ThreadPoll use the combined reading request; 0 means
    ''' unknown and triggers a request during identification.
    ''' </summary>
    Private ctlRevision1 As Integer = 0
    Private ctlRevision2 As Integer = 0
    Private ctlRevision3 As Integer = 0
    Private ctlType1 As Integer = 0
    Private ctlType2 As Integer = 0
    Private ctlType3 As Integer = 0
    ''' <summary>
    ''' Empty string means the serial number is unknown and must be requested.
    ''' </summary>
    Private ctlSerialNumber1 As String = ""
    Private ctlSerialNumber2 As String = ""
    Private ctlSerialNumber3 As String = ""
    ''' <summary>
    ''' Protocol per motor: 1 is V1, 2 is V2, 3 is ClimateTalk, 0 is unknown. The default 2 makes
    ''' the first identification run the V2 check with revision 0, empty serial and type 0 before
    ''' any detection.
    ''' </summary>
    Private mtrVersion1 As Integer = 2
    Private mtrVersion2 As Integer = 2
    Private mtrVersion3 As Integer = 2
    ''' <summary>
    ''' When True, SendCommand skips its random device re-check.
    ''' </summary>
    Private zalvolorLicenseIsForInternalUse As Boolean = False
    ''' <summary>
    ''' Per-motor stop requests; acted on and then cleared by ThreadStopMotorRequired on the next
    ''' loop pass.
    ''' </summary>
    Private stopMtr1 As Boolean = False
    Private stopMtr2 As Boolean = False
    Private stopMtr3 As Boolean = False
    ''' <summary>
    ''' Names cycled through by ThreadPoll, one entry per motor per pass; only "speed" and "torque"
    ''' produce readings. Must hold at least one entry before polling starts.
    ''' </summary>
    Private pOrder() As String
    ''' <summary>
    ''' Next pOrder index to use; wraps to 0 after the last entry and carries over between calls.
    ''' </summary>
    Private pPointer As Integer = 0


#End Region ' Polling Variables

    ''' <summary>
    ''' Up to three addresses are served; the position of an address decides which field set holds
    ''' its details.
    ''' </summary>
    Private m_AddressesToMonitor As New ByteCollection

#End Region ' Module Level Declarations 

#Region " Public Properties "

    Public Property MotorProductType() As UserMemory.ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As UserMemory.ProductTypes)
            ProdType = value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the collection keeps the stored per-motor values, which stay bound to positions
    ''' rather than to addresses.
    ''' </summary>
    Public Property AddressesToMonitor() As ECM_Objects.ByteCollection
        Get
            Return m_AddressesToMonitor
        End Get
        Set(ByVal value As ECM_Objects.ByteCollection)
            m_AddressesToMonitor = value
        End Set
    End Property
    ''' <summary>
    ''' Milliseconds; a change takes effect on the worker's next sleep.
    ''' </summary>
    Public Property ThreadTimerInterval() As Integer
        Get
            Return tTimerInterval
        End Get
        Set(ByVal Value As Integer)
            tTimerInterval = Value
        End Set
    End Property
    Public Property JobQueue() As Queue
        Get
            Return jobQ
        End Get
        Set(ByVal value As Queue)
            ' Restarting the time base makes every SendAt in the new queue count from the moment
            ' of assignment.
            tStartTime = GetTicks()

            jobQ = value

            ' An empty or Nothing queue leaves qIsEmpty as it was, so it brings no completion
            ' message of its own.
            If value IsNot Nothing AndAlso value.Count > 0 Then
                qIsEmpty = False
            End If
        End Set
    End Property
    Public Property IsRunning() As Boolean
        Get
            Return tIsRunning
        End Get
        Set(ByVal Value As Boolean)
            tIsRunning = Value
        End Set
    End Property
    ''' <summary>
    ''' Also governs the connection: with polling off and an empty queue ThreadMain closes the port,
    ''' and turning it on reopens it.
    ''' </summary>
    Public Property EnablePolling() As Boolean
        Get
            Return doPolling
        End Get
        Set(ByVal value As Boolean)
            doPolling = value
        End Set
    End Property
    ''' <summary>
    ''' When True, poll and identification traffic is reported through OnStatus and the comm events
    ''' instead of being filtered.
    ''' </summary>
    Public WriteOnly Property ReportPollingStatusMessages() As Boolean
        Set(ByVal Value As Boolean)
            tReportPollingStatusMessages = Value
        End Set
    End Property
    ''' <summary>
    ''' Default property, so callers can write controller(address). Matching is by position: the
    ''' first of the first three entries equal to the address wins, so a repeated address always
    ''' maps to the earlier slot. Other addresses throw ArgumentException.
    ''' </summary>
    Default Public Property MotorState(ByVal MotorAddress As Byte) As frmMotorControlSPA.MotorStates
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return mtrState1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return mtrState2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return mtrState3
            Else
                Throw New ArgumentException("Invalid Value", "MotorAddress")
            End If
        End Get
        Set(ByVal Value As frmMotorControlSPA.MotorStates)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                mtrState1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                mtrState2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                mtrState3 = Value
            Else
                Throw New ArgumentException("Invalid Value", "Value")
            End If
        End Set
    End Property
    ''' <summary>
    ''' 0 means unknown; identification requests a value only when it is 0.
    ''' </summary>
    Public Property ControlRevision(ByVal MotorAddress As Byte) As Integer
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return ctlRevision1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return ctlRevision2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return ctlRevision3
            Else
                Throw New ArgumentException("Invalid Value", "MotorAddress")
            End If
        End Get
        Set(ByVal Value As Integer)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                ctlRevision1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                ctlRevision2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                ctlRevision3 = Value
            Else
                Throw New ArgumentException("Invalid Value", "Value")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other per-motor properties, an unknown address reads as Nothing and a write to it
    ''' is ignored instead of throwing.
    ''' </summary>
    Public Property ControlSerialNumber(ByVal MotorAddress As Byte) As String
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return ctlSerialNumber1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return ctlSerialNumber2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return ctlSerialNumber3
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                ctlSerialNumber1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                ctlSerialNumber2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                ctlSerialNumber3 = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' 0 means unknown; identification requests a value only when it is 0.
    ''' </summary>
    Public Property ControlType(ByVal MotorAddress As Byte) As Integer
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return ctlType1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return ctlType2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return ctlType3
            Else
                Throw New ArgumentException("Invalid Value", "MotorAddress")
            End If
        End Get
        Set(ByVal Value As Integer)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                ctlType1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                ctlType2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                ctlType3 = Value
            Else
                Throw New ArgumentException("Invalid Value", "Value")
            End If
        End Set
    End Property
    Public Property MotorVersion(ByVal MotorAddress As Byte) As Integer
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return mtrVersion1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return mtrVersion2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return mtrVersion3
            Else
                Throw New ArgumentException("Invalid Value", "MotorAddress")
            End If
        End Get
        Set(ByVal Value As Integer)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                mtrVersion1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                mtrVersion2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                mtrVersion3 = Value
            Else
                Throw New ArgumentException("Invalid Value", "Value")
            End If
        End Set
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
    ''' Set by the caller or by a failed device re-check; the worker sends the stop and clears the
    ''' flag on its next pass.
    ''' </summary>
    Public Property StopMotor(ByVal MotorAddress As Byte) As Boolean
        Get
            If MotorAddress = AddressesToMonitor.Item(0) Then
                Return stopMtr1
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                Return stopMtr2
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                Return stopMtr3
            Else
                Throw New ArgumentException("Invalid Value", "MotorAddress")
            End If
        End Get
        Set(ByVal Value As Boolean)
            If MotorAddress = AddressesToMonitor.Item(0) Then
                stopMtr1 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(1) Then
                stopMtr2 = Value
            ElseIf MotorAddress = AddressesToMonitor.Item(2) Then
                stopMtr3 = Value
            Else
                Throw New ArgumentException("Invalid Value", "Value")
            End If
        End Set
    End Property
    Public Property PollOrder() As String()
        Get
            Return pOrder
        End Get
        Set(ByVal value As String())
            pOrder = value
        End Set
    End Property

#End Region ' Public Properties

#Region " Thread Related Functions "

    ''' <summary>
    ''' Seconds since system start with millisecond resolution, e.g. a TickCount of 123456 gives
    ''' 123.456.
    ''' </summary>
    Private Function GetTicks() As Double
        Return Environment.TickCount / 1000
    End Function
    Public Sub GetStartTime()
        '*** Just for testing: I need this to initialize the start time, before I start the thread
        tStartTime = GetTicks()
    End Sub
    ''' <summary>
    ''' With reporting on, every message passes; otherwise messages raised during identification,
    ''' polling or MWaitForStop are dropped.
    ''' </summary>
    Private Sub l_commManager_OnStatus(ByVal sender As CommManager, ByVal logclass As ComPortLogControl.ComPortLogControl.LogClass, ByVal status As String) Handles l_commManager.OnStatus
        If Me.tReportPollingStatusMessages Then
            RaiseEvent OnCommStatus(Me, logclass, status)
        Else
            If Not Me.pollingInProgress Then
                RaiseEvent OnCommStatus(Me, logclass, status)
            End If
        End If
    End Sub
    Private Sub l_commManager_OnErrorStatus(ByVal sender As CommManager, ByVal errorstatus As String, ByVal outbuf() As Byte) Handles l_commManager.OnErrorStatus
        If Me.tReportPollingStatusMessages Then
            RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
        Else
            If Not Me.pollingInProgress Then
                RaiseEvent OnCommErrStatus(Me, errorstatus, outbuf)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Connects, switches the interface to passthrough, then for each monitored address confirms or
    ''' detects the protocol version and fills in revision, type and serial number. A connection or
    ''' passthrough failure sets tIsClosing, so the ThreadMain loop stops at its next check, but
    ''' identification below still runs.
    ''' </summary>
    Private Sub InitializeCommManager()
        RaiseEvent OnStatus(Me, "Initializing Communications and Opening Communications Port.")

        If Me.l_commManager Is Nothing Then
            Me.l_commManager = New CommManager
        End If

        ' Marks the setup traffic as polling so its log messages are filtered like poll traffic.
        Me.pollingInProgress = True

        With Me.l_commManager
            .ClearErrorMessage()
            ' Disconnecting first means the connect always starts from a closed port, whether or
            ' not a session is still open.
            .Disconnect(False)
            .ConnectToPI(True, False)

            If Not .Connected Then
                RaiseEvent OnStatus(Me, .ErrorMessage)
                Me.tIsClosing = True
            End If

            .ClearErrorMessage()
            .EnterPIPassthroughMode(True, True)

            ' A passthrough failure shows only as a non-empty ErrorMessage, so the message is
            ' cleared just before the call.
            If .ErrorMessage.Length > 0 Then
                RaiseEvent OnStatus(Me, .ErrorMessage)
                Me.tIsClosing = True
            End If

            For Each mtrAddress As Byte In AddressesToMonitor
                ' A nonzero stored version, converted to Boolean, means the details are already
                ' known, so they are first checked against the device.
                If Me.MotorVersion(mtrAddress) Then
                    Dim validated As Boolean = False

                    Select Case Me.MotorVersion(mtrAddress)
                        Case 1
                            validated = .IsRBCECMMotorV1(Me.ControlRevision(mtrAddress), Me.ControlSerialNumber(mtrAddress), Me.ControlType(mtrAddress))
                        Case 2
                            validated = .IsRBCECMMotorV2(Me.ControlRevision(mtrAddress), Me.ControlSerialNumber(mtrAddress), Me.ControlType(mtrAddress), mtrAddress)
                        Case 3
                            validated = .IsRBCECMMotorClimateTalk(Me.ControlRevision(mtrAddress), Me.ControlSerialNumber(mtrAddress), Me.ControlType(mtrAddress))
                    End Select

                    ' A failed check resets every stored detail to 0 or empty, which forces full
                    ' detection below.
                    If Not validated Then
                        Me.MotorVersion(mtrAddress) = Nothing
                        Me.ControlRevision(mtrAddress) = Nothing
                        Me.ControlType(mtrAddress) = Nothing
                        Me.ControlSerialNumber(mtrAddress) = ""
                    End If
                End If

                ' With the version unknown, the protocol of the first queued command decides which
                ' request to try; "AIRKOM" and "AQUAKOM" use the V2 request.
                If Me.MotorVersion(mtrAddress) = Nothing AndAlso Me.JobQueue.Count > 0 Then

                    Select Case CType(Me.JobQueue.Peek, Command).ProtocolVersion.ToUpper
                        Case "V1"
                            Me.MotorVersion(mtrAddress) = .RequestMotorProgramVersionV1()
                        Case "V2", "AIRKOM", "AQUAKOM"
                            Me.MotorVersion(mtrAddress) = .RequestMotorProgramVersionV2(mtrAddress)
                        Case "CLIMATETALK"
                            Me.MotorVersion(mtrAddress) = .RequestMotorProgramVersionClimateTalk()
                    End Select

                End If

                ' Falls back to asking the device for its protocol when the queue gave no usable
                ' answer.
                If Me.MotorVersion(mtrAddress) = Nothing Then
                    Me.MotorVersion(mtrAddress) = .RequestCommunicationProtocolVersion(mtrAddress)
                End If

                If Me.MotorVersion(mtrAddress) = Nothing Then
                    RaiseEvent OnStatus(Me, "Unable to determine motor control version for motor at address " & mtrAddress & ".  Please check connections to motor and try again.")
                Else
                    Dim strVersion As String = String.Empty

                    ' Maps the version number to the label shown to the user; 3 is shown as
                    ' ClimateTalk.
                    Select Case Me.MotorVersion(mtrAddress)
                        Case 1
                            strVersion = "V1"
                        Case 2
                            strVersion = "V2"
                        Case 3
                            strVersion = "ClimateTalk"
                    End Select

                    RaiseEvent OnStatus(Me, "Using communication Protocol " & strVersion)

                    ' Requested only while still 0, so a revision that passed the check is kept.
                    If Me.ControlRevision(mtrAddress) = Nothing Then
                        Select Case Me.MotorVersion(mtrAddress)
                            Case 1
                                Me.ControlRevision(mtrAddress) = .RequestControllerRevisionV1()
                            Case 2
                                Me.ControlRevision(mtrAddress) = .RequestControllerRevisionV2(mtrAddress)
                            Case 3
                                Me.ControlRevision(mtrAddress) = .RequestControllerRevisionClimateTalk()
                        End Select
                    End If

                    If Me.ControlRevision(mtrAddress) = Nothing Then
                        RaiseEvent OnStatus(Me, "Unable to determine motor control revision for motor at address " & mtrAddress & ".  Please check connections to motor and try again.")
                    End If
                End If

                ' This block runs even when the version is still 0; then no request matches and
                ' the failure message follows. The V2 request always passes the Dynamics3Phase
                ' product type.
                If Me.ControlType(mtrAddress) = Nothing Then
                    Select Case Me.MotorVersion(mtrAddress)
                        Case 1
                            Me.ControlType(mtrAddress) = .RequestControllerTypeV1()
                        Case 2
                            Me.ControlType(mtrAddress) = .RequestControllerTypeV2(mtrAddress, UserMemory.ProductTypes.Dynamics3Phase)
                        Case 3
                            Me.ControlType(mtrAddress) = .RequestControllerTypeClimateTalk()
                    End Select
                End If

                If Me.ControlType(mtrAddress) = Nothing Then
                    RaiseEvent OnStatus(Me, "Unable to determine motor control type for motor at address " & mtrAddress & ".  Please check connections to motor and try again.")
                End If

                ' As with revision and type, only an empty serial number is requested again.
                If Me.ControlSerialNumber(mtrAddress).Length = 0 Then
                    Select Case Me.MotorVersion(mtrAddress)
                        Case 1
                            Me.ControlSerialNumber(mtrAddress) = .RequestSerialNumberV1()
                        Case 2
                            Me.ControlSerialNumber(mtrAddress) = .RequestSerialNumberV2(mtrAddress)
                        Case 3
                            Me.ControlSerialNumber(mtrAddress) = .RequestSerialNumberClimateTalk()
                    End Select
                End If

                If Me.ControlSerialNumber(mtrAddress).Length = 0 Then
                    RaiseEvent OnStatus(Me, "Unable to determine motor controller serial number for motor at address " & mtrAddress & ".  Please check connections to motor and try again.")
                End If
            Next
        End With

        Me.pollingInProgress = False
    End Sub
    ''' <summary>
    ''' Disconnects only if connected, then drops the manager so the next InitializeCommManager
    ''' builds a new one; with the manager already Nothing only the status message is raised.
    ''' </summary>
    Private Sub FinalizeCommManager()
        RaiseEvent OnStatus(Me, "Finalizing Communications.")

        If Me.l_commManager IsNot Nothing Then
            If Me.l_commManager.Connected Then
                RaiseEvent OnStatus(Me, "Closing Communications Port.")
                Me.l_commManager.Disconnect(False)
            End If

            Me.l_commManager = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Stop flags and the closing flag are cleared first so the new loop does not end at once. A
    ''' finished thread object cannot be restarted, so it is replaced; a thread still running is
    ''' kept and Start is skipped. The caller must also set IsRunning for commands and polling to
    ''' take place.
    ''' </summary>
    Public Sub StartThread()
        Me.tIsClosing = False

        For Each mtrAddress As Byte In AddressesToMonitor
            StopMotor(mtrAddress) = False
        Next

        StopReq = False
        tState = ThreadStateOptions.Starting

        'If the thread has finished, set it to `Nothing` so gc picks it up
        If commThread IsNot Nothing AndAlso _
            (commThread.ThreadState = ThreadState.Stopped Or commThread.ThreadState = ThreadState.Aborted) Then

            'end thread
            commThread = Nothing
        End If

        If commThread Is Nothing Then
            commThread = New System.Threading.Thread(AddressOf Me.ThreadMain)
        End If

        commThread.Priority = ThreadPriority.Highest

        If commThread.ThreadState = ThreadState.Unstarted Then
            commThread.Start()
        End If

    End Sub
    ''' <summary>
    ''' Clears tIsRunning and sets tIsClosing so ThreadMain leaves its loop, waits for it, then
    ''' releases the port, zeroes the plots and empties the queue. Application.DoEvents in the wait
    ''' keeps the calling form's messages processed.
    ''' </summary>
    Public Sub StopThread()
        tIsRunning = False
        tIsClosing = True

        'Allow thread to complete for up to 20 seconds
        Dim maxThreadLife As Integer = CInt(GetTicks() + 20)

        ' Waits up to 20 s for ThreadMain to finish, pumping messages so the form
        ' stays responsive. CInt rounds the deadline, so 100.7 + 20 gives 121.
        While (commThread IsNot Nothing AndAlso commThread.IsAlive) AndAlso (GetTicks() < maxThreadLife)
            Thread.Sleep(tTimerInterval)
            Application.DoEvents()
        End While

        ' A worker still busy after the wait is ended before the comm manager is released.
        If commThread IsNot Nothing AndAlso commThread.IsAlive Then
            commThread.Abort()
            commThread.Join()
        End If

        ' ThreadMain may already have finalized on its way out; this call then only raises the
        ' status message.
        FinalizeCommManager()

        Thread.Sleep(100)

        ' Sends zero speed and torque for every motor so the plots show stopped values.
        For Each mtrAddress As Byte In AddressesToMonitor
            'Speed
            RaiseEvent OnPollValue(Me, LineIndex.Speed, 0, mtrAddress)

            'Torque
            RaiseEvent OnPollValue(Me, LineIndex.Torque, 0, mtrAddress)
        Next

        'Reset The Job Queue
        Me.JobQueue.Clear()

        commThread.Abort()

    End Sub
    ''' <summary>
    ''' Worker entry point. Identifies motors once, then each pass sends due commands and polls
    ''' (only while tIsRunning), sleeps one interval, and then either ends on a full stop, closes an
    ''' idle port, or reopens it when polling or queued work appears.
    ''' </summary>
    Private Sub ThreadMain()
        'Code To Run In Thread Loop
        tState = ThreadStateOptions.Running

        'Initialize CommManager And Start Monitoring
        tStartTime = GetTicks()
        InitializeCommManager()

        Do While tIsClosing = False
            If tIsRunning Then
                ThreadSendCommands()
                ThreadPoll()
            End If

            Thread.Sleep(tTimerInterval)

            ' True means every monitored motor was asked to stop, which ends the worker; a partial
            ' stop only stops those motors and the loop goes on.
            If ThreadStopMotorRequired() Then
                tIsClosing = True
                Exit Do
            ElseIf doPolling = False And _
                    JobQueue.Count = 0 And _
                    l_commManager.Connected Then

                'close communication if not in use
                RaiseEvent OnStatus(Me, "Closing Communications Port.")

                l_commManager.Disconnect(False)

            ElseIf (doPolling = True Or JobQueue.Count > 0) And _
                    Not l_commManager.Connected Then

                ' Reconnecting runs identification again; stored details that pass validation are
                ' kept.
                InitializeCommManager()

            End If
        Loop

        FinalizeCommManager()

        'Set Thread State
        tState = ThreadStateOptions.Complete

        ' Cleared so a later StartThread needs IsRunning set again before work resumes.
        tIsRunning = False
    End Sub
    ''' <summary>
    ''' Reads one value per monitored motor per call. Controllers with revision 200, 160 or 161
    ''' return speed and torque together; the others read the next pOrder entry. With pOrder
    ''' {"speed","torque"} and three motors, one call reads speed, torque, speed and the next
    ''' torque, speed, torque.
    ''' </summary>
    Private Sub ThreadPoll()
        If doPolling Then
            pollingInProgress = True

            'Polls speed and torque alternately

            For Each mtrAddress As Byte In AddressesToMonitor
                Dim seek As String

                ' A stop request skips this motor and all later ones for the rest of the pass,
                ' leaving the stop itself to ThreadStopMotorRequired.
                If StopMotor(mtrAddress) Then
                    Exit For
                End If

                'Set motor to poll
                seek = pOrder(pPointer)
                ' The pointer advances even for controllers read through the combined request, so
                ' they still consume an entry.
                pPointer += 1

                If pPointer > pOrder.GetUpperBound(0) Then
                    pPointer = 0
                End If

                'Polling
                If Me.ControlRevision(mtrAddress) = 200 Or Me.ControlRevision(mtrAddress) = 160 Or Me.ControlRevision(mtrAddress) = 161 Then
                    Dim values As CommManager.MultipleReadings
                    Dim s As String
                    With l_commManager
                        If tReportPollingStatusMessages Then
                            RaiseEvent OnStatus(Me, "Polling multiple values.")
                        End If

                        Select Case Me.MotorVersion(mtrAddress)
                            Case 1
                                values = .RequestMultReadingsV1()
                            Case 2
                                values = .RequestMultReadingsV2(mtrAddress)
                            Case 3
                                values = .RequestOptPointClimateTalk()
                        End Select

                        'speed
                        Me.lastSpeedPolled = values.Speed
                        'roll speed back up to rpm
                        Me.lastSpeedPolled = lastSpeedPolled * 2

                        ' The reported speed is twice the raw reading, e.g. a raw 600 becomes
                        ' 1200.
                        RaiseEvent OnPollValue(Me, LineIndex.Speed, Me.lastSpeedPolled, mtrAddress)

                        If tReportPollingStatusMessages Then
                            RaiseEvent OnStatus(Me, "Speed is " & Me.lastSpeedPolled & ".")
                        End If

                        'torque
                        Me.lastTorquePolled = values.Torque
                        s = "Torque is "
                        RaiseEvent OnPollValue(Me, LineIndex.Torque, Me.lastTorquePolled, mtrAddress)

                        If tReportPollingStatusMessages Then
                            ' The "#.0" format gives one decimal, e.g. 42.57 shows as 42.6 and 0.5
                            ' as .5.
                            RaiseEvent OnStatus(Me, s & Me.lastTorquePolled.ToString("#.0") & "%")
                        End If
                    End With
                Else
                    'Polling
                    If tReportPollingStatusMessages Then
                        RaiseEvent OnStatus(Me, "Polling " & seek & ".")
                    End If

                    'Poll values
                    With l_commManager
                        Select Case seek
                            Case "speed"
                                Select Case Me.MotorVersion(mtrAddress)
                                    Case 1
                                        Me.lastSpeedPolled = .RequestSpeedV1()
                                    Case 2
                                        Me.lastSpeedPolled = .RequestSpeedV2(mtrAddress)
                                    Case 3
                                        Me.lastSpeedPolled = .RequestSpeedClimateTalk()
                                End Select

                                'roll speed back up to rpm
                                Me.lastSpeedPolled = lastSpeedPolled * 2

                                RaiseEvent OnPollValue(Me, LineIndex.Speed, Me.lastSpeedPolled, mtrAddress)

                                If tReportPollingStatusMessages Then
                                    RaiseEvent OnStatus(Me, "Speed is " & Me.lastSpeedPolled & ".")
                                End If

                            ' Only V1 and V2 have a torque request here; for ClimateTalk the
                            ' previous torque value is sent again.
                            Case "torque"
                                Select Case Me.MotorVersion(mtrAddress)
                                    Case 1
                                        Me.lastTorquePolled = .RequestTorqueV1()
                                    Case 2
                                        Me.lastTorquePolled = .RequestTorqueV2(mtrAddress)
                                End Select

                                Dim s As String = "Torque is "
                                RaiseEvent OnPollValue(Me, LineIndex.Torque, Me.lastTorquePolled, mtrAddress)

                                If tReportPollingStatusMessages Then
                                    RaiseEvent OnStatus(Me, s & Me.lastTorquePolled.ToString("#.0") & "%")
                                End If
                        End Select
                    End With
                End If
            Next

            pollingInProgress = False
        End If

    End Sub
    ''' <summary>
    ''' Sends due commands in queue order while the head command's motor, read from the fourth byte
    ''' definition, has no stop request. While the head is not yet due it calls ThreadPoll and
    ''' Application.DoEvents instead of returning, so one call can span many intervals; sending
    ''' MWaitForStop or emptying the queue ends it.
    ''' </summary>
    Private Sub ThreadSendCommands()
        If JobQueue.Count > 0 Then
            Dim c As Command = DirectCast(JobQueue.Peek, Command)

            While Not Me.StopMotor(Convert.ToByte(c.ByteDefinintions.Item(3).Value))
                If CommandIsDue(c) Then
                    c = DirectCast(JobQueue.Dequeue, Command)
                    SendCommand(c)

                    If c.Name.ToLower = "mwaitforstop" OrElse JobQueue.Count < 1 Then
                        Exit While
                    Else
                        c = DirectCast(JobQueue.Peek, Command)
                    End If
                Else
                    'wait and poll
                    ThreadPoll()
                    Application.DoEvents()
                End If
            End While

        End If

        ' Announces completion once after a non-empty queue has been fully sent or cleared.
        If Not qIsEmpty And JobQueue.Count = 0 Then
            RaiseEvent OnStatus(Me, "All commands sent.")
            qIsEmpty = True
        End If

    End Sub
    ''' <summary>
    ''' Sends a stop to each motor with a pending request and clears every flag. With several motors
    ''' StopReq starts True and is ANDed per motor; an empty address list returns False.
    ''' </summary>
    Private Function ThreadStopMotorRequired() As Boolean
        StopReq = AddressesToMonitor.Count > 1

        For Each mtrAddress As Byte In AddressesToMonitor
            If Me.StopMotor(mtrAddress) Then
                RaiseEvent OnStatus(Me, "Stopping.")
                CommandStopMotor(mtrAddress)
            End If

            ' With one address, the stop flag alone decides the result. With more, the result
            ' is true only if every motor asked to stop.
            If AddressesToMonitor.Count > 1 Then
                StopReq = StopReq And Me.StopMotor(mtrAddress)
            Else
                StopReq = Me.StopMotor(mtrAddress)
            End If

            ' Clearing here means each request is acted on once; a motor that keeps running must
            ' be asked again.
            Me.StopMotor(mtrAddress) = False
        Next

        Return StopReq
    End Function

#End Region ' Thread Related Functions

#Region " Command Related Functions "

    ''' <summary>
    ''' Whatever the stop's outcome, the port is then disconnected and the whole queue cleared, so
    ''' pending commands for every motor are dropped; ThreadMain reconnects only if polling is on or
    ''' new work is queued. A version outside 1 to 3 leaves blnStopped False.
    ''' </summary>
    Private Sub CommandStopMotor(ByVal MotorAddress As Byte)
        Dim blnStopped As Boolean

        Try
            ' Any failure while sending the stop is reported. The motor state changes only when the
            ' stop is confirmed.
            Select Case Me.MotorVersion(MotorAddress)
                Case 1
                    blnStopped = Me.l_commManager.StopMotorV1()
                Case 2
                    blnStopped = Me.l_commManager.StopMotorV2(MotorAddress)
                Case 3
                    'RunStop argument has no affect
                    blnStopped = Me.l_commManager.StopStartMotorClimateTalk(CommManager.RunStop.RunSpeed1)
            End Select

            If blnStopped Then
                Me.MotorState(MotorAddress) = frmMotorControlSPA.MotorStates.stopped
            End If
        Catch ex As Exception
            RaiseEvent OnStatus(Me, "Unable to stop motor at address " & MotorAddress & ". " & ex.Message)
        End Try

        l_commManager.Disconnect(False)
        JobQueue.Clear()
    End Sub
    ''' <summary>
    ''' Due when now is at least tStartTime + SendAt minus a quarter of the interval. With the 150
    ''' ms default the tolerance is 0.0375 s, so with a start of 100.0 and SendAt 5 the command
    ''' becomes due at 104.9625 s.
    ''' </summary>
    Private Function CommandIsDue(ByVal c As Command) As Boolean
        'mwaitforstop shouldn't take more than timer interval + 1/4 to execute on its own (almost 2X the interval)
        'This way, it is ensured that it execs before doing another poll, but allows the poll time
        Dim myTick As Double = GetTicks()
        Dim offset As Double = tTimerInterval / 1000
        offset = offset / 4

        If myTick >= (tStartTime + c.SendAt - offset) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Control commands go to CommManager with the macro set for the product type, after an
    ''' occasional device re-check; other commands are handled here, and only "mwaitforstop" has an
    ''' action.
    ''' </summary>
    Private Sub SendCommand(ByVal c As Command)
        ' The target motor comes from the fourth byte definition, the same one ThreadSendCommands
        ' checks for stop requests.
        Dim MotorAddress As Byte = Convert.ToByte(c.ByteDefinintions.Item(3).Value)

        If c.CommandType = Command.CommandTypes.InternationalControlCommandSystem Then
            'verify we have a genuine ZALVOLOR motor connected
            If Not Me.zalvolorLicenseIsForInternalUse Then
                Dim verified As Boolean = False
                Dim generator As New Random()
                Dim minVal As Integer
                ' Next(0, 100) yields 0 to 99, so values 0 to 10 trigger the re-check on about 11
                ' of every 100 control commands.
                minVal = generator.Next(0, 100)

                If minVal <= 10 Then
                    Select Case Me.MotorVersion(MotorAddress)
                        Case 1
                            verified = l_commManager.IsRBCECMMotorV1(Me.ControlRevision(MotorAddress), Me.ControlSerialNumber(MotorAddress), Me.ControlType(MotorAddress))
                        Case 2
                            verified = l_commManager.IsRBCECMMotorV2(Me.ControlRevision(MotorAddress), Me.ControlSerialNumber(MotorAddress), Me.ControlType(MotorAddress), MotorAddress)
                        Case 3
                            verified = l_commManager.IsRBCECMMotorClimateTalk(Me.ControlRevision(MotorAddress), Me.ControlSerialNumber(MotorAddress), Me.ControlType(MotorAddress))
                    End Select

                    If Not verified Then
                        RaiseEvent OnStatus(Me, "Cannot verify this is a genuine ZalroLia ECM motor.  Please try again.")
                        ' The command, already taken off the queue, is dropped; ThreadSendCommands
                        ' stops sending once the head command is for this motor, and
                        ' ThreadStopMotorRequired then sends the stop.
                        StopMotor(MotorAddress) = True
                        Exit Sub
                    End If
                End If
            End If
        End If

        RaiseEvent OnStatus(Me, Now.ToLongTimeString & " -- Processing command: " & c.ToString)

        ' The macro set is loaded again for every command, from the configured user path and the
        ' protocol document path.
        Dim m As MacroCollection = (New MacroFileManager With {.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH, .ProtocolFilesPath = ECM_Objects.Globals.DocumentPath}).GetMacros(MacroFileManager.MacroTypeOptions.International, MotorProductType)

        If c.CommandType = Command.CommandTypes.InternationalControlCommandSystem Then
            l_commManager.SendCommand(c, m)

            'Report to user
            If c.Arguments.Count > 0 Then
                Dim strArguments As String = String.Empty

                ' Joins argument values with ", ", e.g. a command named SetSpeed with arguments
                ' 1200 and 5 reports "SetSpeed 1200, 5 sent."
                For intArg As Integer = 0 To c.Arguments.Count - 1
                    strArguments &= c.Arguments.Item(intArg).Value
                    If intArg < c.Arguments.Count - 1 Then strArguments &= ", "
                Next

                RaiseEvent OnStatus(Me, c.Name & " " & strArguments & " sent.")
            Else
                RaiseEvent OnStatus(Me, c.Name & " sent.")
            End If
        Else
            With l_commManager
                Select Case c.Name.ToLower
                    Case "mwaitforstop"
                        'read seconds 
                        Dim seconds As Long = CLng(c.Arguments.Item(0).Value)
                        Dim speed As Long = CLng(c.Arguments.Item(1).Value)
                        Dim ticksNow As Double = GetTicks()
                        Dim tickElapsed As Double = ticksNow
                        ' An unknown version reads 9999, so the wait then runs to its time limit
                        ' unless the threshold is at least 9999.
                        Dim val As Long = 9999

                        ' Torque is not read during the wait, so its plot is set to 0.
                        RaiseEvent OnPollValue(Me, LineIndex.Torque, 0, MotorAddress)

                        ' Marks the wait as polling so its comm log traffic is filtered.
                        pollingInProgress = True

                        ' Elapsed time is measured from ticksNow; tickElapsed starts equal to it,
                        ' so the loop runs at least once for any positive limit.
                        While seconds > tickElapsed - ticksNow
                            'take a pause
                            Thread.Sleep(50)

                            'check speed
                            Select Case Me.MotorVersion(MotorAddress)
                                Case 1
                                    val = .RequestSpeedV1()
                                Case 2
                                    val = .RequestSpeedV2(MotorAddress)
                                Case 3
                                    val = .RequestSpeedClimateTalk()
                                Case Else
                                    val = 9999
                            End Select

                            'roll speed back up to rpm
                            RaiseEvent OnPollValue(Me, LineIndex.Speed, val * 2, MotorAddress)

                            If val <= speed Then
                                RaiseEvent OnStatus(Me, "Speed dropped below threshold of " & speed & ".")
                                Exit While
                            End If

                            'get new time elapsed
                            tickElapsed = GetTicks()
                        End While

                        pollingInProgress = False

                        RaiseEvent OnStatus(Me, "MWaitForStop processing complete.")
                        ' Restarting the time base makes the SendAt of later commands count from
                        ' the end of the wait.
                        tStartTime = GetTicks()
                End Select
            End With
        End If
    End Sub

#End Region ' Command Related Functions

#Region " Enumerations "

    ''' <summary>
    ''' Progress of the worker, written by StartThread (Starting) and by ThreadMain (Running, then
    ''' Complete).
    ''' </summary>
    Public Enum ThreadStateOptions
        Starting = 0
        Running = 1
        Complete = 2
    End Enum

#End Region ' Enumerations

End Class
