' Drives one to three motors found on the communications port from a single window, with a speed
' and torque graph for each motor. The user picks a motor and an operating mode: idle, steady flow
' at a torque percentage, or a numbered pulse profile with amplitude, offset and time-scale
' adjustments. Each mode clones named commands from the protocol and meta macros and stages them
' in tmpQ. BuildCmdQFromTmpQ then gives them send times in cmdQ, and SendCommands hands a copy of
' cmdQ to a MotorControllerEVRALIXSpa that is started with StartThread. The controller's poll and
' status events are passed back through Invoke to update graph lines and the log. Application-wide
' MotorIsRunningIn flags stop this form from driving a motor that another tool is running, and the
' form keeps its own flag set while any motor it started is marked running.
Option Explicit On

Imports ECM_ComPort_IO_Lib
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ZALVOLOR.MacroObjects
Imports ZALVOLOR.Graphing
Imports ZALVOLOR.EventsAndExceptions
Imports System.Threading
Imports System.Runtime.InteropServices
Imports ComPortLogControl.ComPortLogControl

Public Class frmMotorControlSPA

#Region "Declarations"

    ''' <summary>
    ''' Added to the running SendAt after every queued command, so commands with no mdelay between
    ''' them get SendAt values of 0, 0.15, 0.30 and so on in BuildCmdQFromTmpQ.
    ''' </summary>
    Private Const DefaultDelayBetweenCommands As Double = 0.15 'in mSec

    Public Enum MotorStates
        running = 0
        stopped = 1
    End Enum


    Private WithEvents l_commManager As CommManager
    ''' <summary>
    ''' With As New on a multi-name Dim, each name gets its own Queue instance. tmpQ collects cloned
    ''' commands in staging order, and cmdQ holds the timed commands built from tmpQ. SendCommands
    ''' gives the controller a shallow Clone of cmdQ, so the Command objects themselves are shared
    ''' between the two queues.
    ''' </summary>
    Private cmdQ, tmpQ As New Queue
    ''' <summary>
    ''' These flags are set by SendCommands and cleared by StopMotor for motor-combo indexes 1, 2
    ''' and 3. StopMotor ORs all three into the application-wide flag, so the flag stays set while
    ''' any motor started here is still marked running.
    ''' </summary>
    Private m_Mtr1Running As Boolean
    Private m_Mtr2Running As Boolean
    Private m_Mtr3Running As Boolean
    ''' <summary>
    ''' These graphs are created in code in the Load handler, one per panel. Graph n shows the motor
    ''' at motor-combo index n.
    ''' </summary>
    Private WithEvents mtrperfgraph As MotorPerformanceGraph
    Private WithEvents mtrperfgraph2 As MotorPerformanceGraph
    Private WithEvents mtrperfgraph3 As MotorPerformanceGraph
    ''' <summary>
    ''' Created lazily by SendCommands and set to Nothing by btnRefresh_Click, so the first send
    ''' after a refresh builds a new controller with the newly found addresses.
    ''' </summary>
    Private WithEvents mtrController As MotorControllerEVRALIXSpa
    Private ProdType As UserMemory.ProductTypes
    Private UserMemoryMotor As New UserMemorySpa("")
    ''' <summary>
    ''' Both start as empty macros and are replaced by LoadProtocolFile. The Set methods and
    ''' LoadMetaDelay queue a command only when they find a command with the right name in these
    ''' macros.
    ''' </summary>
    Private protocol As New Macro
    Private MetaCommands As New Macro
    Private Mtr As New Motor
    Private MtrColl As New MotorCollection
    ''' <summary>
    ''' Holds the profile number last taken from the profile combo in SetOperatingMode.
    ''' </summary>
    Private ProNbr As Byte
    Private gspeed, gtorque As PerformanceGraphLine
    Private gspeed2, gtorque2 As PerformanceGraphLine
    Private gspeed3, gtorque3 As PerformanceGraphLine
    ''' <summary>
    ''' There is one entry per motor, indexed by the motor's address minus 1, so these lookups need
    ''' addresses 1 to 3. Each entry holds the profile-combo text last applied, or "Stop".
    ''' SetOperatingMode compares against it to decide whether the chosen mode is new and needs a
    ''' full command set, or only adjustments.
    ''' </summary>
    Private CurrentOperatingMode As String() = {"Select Operation Mode", "Select Operation Mode", "Select Operation Mode"}
    ''' <summary>
    ''' Lets cfnTimeAdj_ValueChanged pass an Int16 argument to SetPulseTimeScale through
    ''' Control.Invoke.
    ''' </summary>
    Private Delegate Sub MethodInvokerInt16(Scale As Int16)
#End Region

    Public Sub New()
        InitializeComponent()
        ' The Validating handler is wired here with AddHandler, not with a Handles clause.
        AddHandler txtAvailableMotors.Validating, AddressOf txtAvailableMotors_Validating
    End Sub

#Region "Properties"

    ''' <summary>
    ''' These delegate signatures match motorControllerCommStatusUpdate and
    ''' motorControllerPollUpdate. The controller event handlers can then pass them to Invoke
    ''' together with an object array of arguments.
    ''' </summary>
    Private Delegate Sub motorControllerCommStatusDelegateType(logclass As LogClass, status As String)
    Private Delegate Sub motorControllerPollDelegateType(lineType As MotorPerformanceGraph.LineIndex, value As Double, MotorAddress As Byte)
    ''' <summary>
    ''' Both delegates are built once as fields, so every poll and status event reuses the same
    ''' instance.
    ''' </summary>
    Private motorControllerPollDelegate As New motorControllerPollDelegateType(AddressOf motorControllerPollUpdate)
    Private motorControllerCommStatusDelegate As New motorControllerCommStatusDelegateType(AddressOf motorControllerCommStatusUpdate)

    ''' <summary>
    ''' Selects which protocol macros LoadProtocolFile reads, and is copied to the controller on
    ''' every send. The Load handler calls LoadProtocolFile, so this must be set before the form is
    ''' shown for the matching macros to load.
    ''' </summary>
    Public Property MotorProductType() As UserMemory.ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As UserMemory.ProductTypes)
            ProdType = value
        End Set
    End Property

#End Region


#Region "Methods"

    Private Sub UpdateCommLog(Type As LogClass, Msg As String)
        ' This runs on the UI thread, because it is reached only through
        ' motorControllerCommStatusUpdate, which is itself run through Invoke.
        Me.txtComLog.Log(Type, Msg)
    End Sub

    Private Sub txtAvailableMotors_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' UpdateMotorsList reads the number of motors to find as a Short.
        Dim count As Short
        ' TryParse rejects text that is not a number or that falls outside the Short range. The
        ' count check then rejects 0 and negative values. For example, "0" cancels validation and
        ' keeps the focus in the box, while "3" is accepted.
        If Not Short.TryParse(txtAvailableMotors.Text, count) OrElse count < 1 Then
            e.Cancel = True
            ' Selects the whole entry so the user can retype it at once.
            txtAvailableMotors.Select(0, txtAvailableMotors.Text.Length)
            MessageBox.Show("The number of motors must be a whole number of at least 1.", "Available Motors", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three menu items. Comparing the sender with each item leaves exactly
    ''' the clicked item checked.
    ''' </summary>
    Private Sub mnuLogLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInfoOnly.Click, mnuInfoAndComm.Click, mnuInfoCommAndPolling.Click
        ' The three log levels exclude each other, as on frmMacros.
        mnuInfoOnly.Checked = sender Is mnuInfoOnly
        mnuInfoAndComm.Checked = sender Is mnuInfoAndComm
        mnuInfoCommAndPolling.Checked = sender Is mnuInfoCommAndPolling
        ' Only a controller that already exists is updated here; a new one picks up the setting in
        ' SendCommands.
        If mtrController IsNot Nothing Then mtrController.ReportPollingStatusMessages = mnuInfoCommAndPolling.Checked
    End Sub


    ''' <summary>
    ''' Reads every protocol-type macro for the current product type from the document path. Macro
    ''' names are compared case-insensitively. If several macros match, the last one wins; if none
    ''' match, protocol and MetaCommands keep their earlier values.
    ''' </summary>
    Private Sub LoadProtocolFile()
        Dim mfm As New MacroFileManager
        Dim cc As New MacroCollection
        Dim dfm As MacroFileManager.MacroTypeOptions = MacroFileManager.MacroTypeOptions.Protocol

        mfm.ProtocolFilesPath = ECM_Objects.Globals.DocumentPath
        cc = mfm.GetMacros(dfm, MotorProductType)
        For Each cmd As Macro In cc
            If cmd.Name.ToLower = "aquakom" Then
                protocol = cmd
            ElseIf cmd.Name.ToLower = "meta" Then
                MetaCommands = cmd
            End If
        Next
    End Sub

    Private Sub ClearQueue()
        ' Empties only the staging queue. cmdQ is cleared when BuildCmdQFromTmpQ rebuilds it.
        tmpQ.Clear()
    End Sub

    ''' <summary>
    ''' Stages a clone, so later changes to the SendAt time or arguments never touch the command
    ''' held in the macro. Callers chain commands by clearing tmpQ on the first call only, then
    ''' passing FinishBuildingQueue on the last call. For example, SetTorque clears tmpQ and adds
    ''' settorque, then StartMotor adds start and finishes; cmdQ ends up holding settorque at 0 and
    ''' start at 0.15.
    ''' </summary>
    Private Sub LoadQueue(ByVal Cmd As Command, Optional ByVal ClearQueueFirst As Boolean = True, _
                          Optional ByVal FinishBuildingQueue As Boolean = False)

        Dim Cmd2 As Command = Cmd.Clone
        If ClearQueueFirst Then ClearQueue()
        tmpQ.Enqueue(Cmd2)
        If FinishBuildingQueue Then BuildCmdQFromTmpQ()
    End Sub

    ''' <summary>
    ''' Walks tmpQ in order and keeps a running send time. An mdelay command adds its first argument
    ''' to that time and is not itself sent. mwaitforstop and mrepeat are dropped without adding
    ''' time. Every other command gets the current time and advances it by
    ''' DefaultDelayBetweenCommands. For a new profile, tmpQ holds selectpulseprofile, mdelay 7,
    ''' executeprofilebuf, amplitude, offset and timescale. These get SendAt values of 0, 7.15,
    ''' 7.30, 7.45 and 7.60.
    ''' </summary>
    Private Sub BuildCmdQFromTmpQ()
        Dim cmd As Command
        Dim SendAt As Double = 0

        cmdQ.Clear()
        For Each cmd In tmpQ
            If cmd.Name.ToLower = "mdelay" Then
                SendAt += CType(cmd.Arguments.Item(0).Value, Double)
            ElseIf cmd.Name.ToLower = "mwaitforstop" Or cmd.Name.ToLower = "mrepeat" Then
                'ignore the command--not implemented for the controls now.
            Else
                ' SendAt is written on the command object from tmpQ, and the same object is put
                ' into cmdQ.
                cmd.SendAt = SendAt
                cmdQ.Enqueue(cmd)
                SendAt += DefaultDelayBetweenCommands
            End If
        Next
    End Sub

    Private Function GetPollOrder() As String()
        ' Dim PollOrder(5) makes six elements, indexes 0 to 5. Only the first two are set here,
        ' and the other four stay Nothing.
        Dim PollOrder(5) As String
        PollOrder(0) = "torque"
        PollOrder(1) = "speed"

        Return PollOrder
    End Function


    ''' <summary>
    ''' Opens a PI connection in passthrough mode, tries to write one byte at the memory type's test
    ''' offset, then disconnects. It returns True when that write reports failure. Both a connection
    ''' error message and an exception show a message box and return False.
    ''' </summary>
    Private Function SecondaryMemoryIsSmall(ByVal MotorProductType As ProductTypes) As Boolean
        Dim UserMemory As ECM_Objects.SecondaryUserMemory = ECM_Objects.Globals.NewSecondaryMemory(MotorProductType, ECM_Objects.SecondaryUserMemory.ReadType.ProgramMemory)

        Try
            'check if the memory is blank (all 255's).

            With ECM_Objects.Globals.App.ComPort
                Cursor = Cursors.WaitCursor
                Dim SecTestOffL As Byte = UserMemory.TestByteStartingOffsetLow
                Dim SecTestOffH As Byte = UserMemory.TestByteStartingOffsetHigh

                .ClearErrorMessage()
                .ConnectToPI(True, False)
                .EnterPIPassthroughMode(True, True)
                If .ErrorMessage.Length > 0 Then
                    Cursor = Cursors.Default
                    MessageBox.Show("Unable to establish communications with the motor." & vbLf & .ErrorMessage, _
                                    "Read from Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    UserMemory = Nothing
                    Return False
                Else
                    ' The write call's result is inverted. A write that reports success makes this
                    ' return False.
                    Dim val As Boolean = Not .WriteSingleByteSecMem(SecTestOffL, SecTestOffH)
                    .Disconnect(False)
                    UserMemory = Nothing
                    Return val
                End If
            End With
        Catch ex As Exception
            Cursor = Cursors.Default
            ECM_Objects.Globals.App.ComPort.Disconnect(False)
            UserMemory = Nothing
            MessageBox.Show("Error reading data from motor." & vbLf & _
                            ECM_Objects.Globals.App.ComPort.ErrorMessage & vbLf & _
                            ex.Message, "Read from Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks run in this order: access to foreign programs, a match with this installation's
    ''' customer ID, blank customer letters in the memory image, then any related customer ID. The
    ''' ID side is trimmed but the stored letters are compared as they are. So "AB" in memory
    ''' matches a customer ID of "AB ", while letters of only spaces pass the blank check.
    ''' </summary>
    Private Function CustomerCanReadProgram(ByVal m_EE As UserMemory) As Boolean
        If ECM_Objects.Globals.App.CanAccessForeignPrograms Then
            Return True
        ElseIf ECM_Objects.Globals.App.CustomerID.Trim = m_EE.CustomerLetters Then
            Return True
        ElseIf m_EE.CustomerLetters.Trim = "" Then 'this is a plain memory image
            Return True
        End If

        For Each id As String In ECM_Objects.Globals.App.RelatedCustomerIDS
            If m_EE.CustomerLetters = id.Trim Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Asks the port how many profiles the selected address holds, then rebuilds the profile list.
    ''' The list is two fixed entries followed by the numbers 1 to N. With 3 profiles, the items are
    ''' "Select Operation Mode", "Steady Flow", 1, 2, 3, so profile k sits at index k+1. If N is
    ''' zero or less, only the fixed entries remain.
    ''' </summary>
    Private Sub UpdateProfilesList()
        Dim l_commManager As CommManager = ECM_Objects.Globals.App.ComPort
        ' The combo text must be a motor address that fits in a Byte.
        ' cboMotorControl_SelectedIndexChanged skips this method for the placeholder entry.
        Dim NumberOfProfiles As Short = l_commManager.EnumerateMotorProfilesV2(CType(cboMotorControl.Text, Byte))
        cboProfiles.Items.Clear()
        cboProfiles.Items.Add("Select Operation Mode")
        cboProfiles.Items.Add("Steady Flow")
        For index As Short = 1 To NumberOfProfiles
            cboProfiles.Items.Add(index)
        Next
        ' Setting the index raises SelectedIndexChanged, which runs SetOperatingMode on the
        ' placeholder entry. That disables the send button and the adjustment controls until a
        ' real mode is chosen.
        cboProfiles.SelectedIndex = 0
        cboProfiles.Enabled = cboProfiles.Items.Count > 1
    End Sub

    Private Sub UpdateMotorsList()
        cboMotorControl.Items.Clear()
        ' CType throws on text that is not a whole number. The Validating handler checks the box
        ' when the user leaves it, but every path that reaches here, including the Load handler,
        ' needs the box to hold a valid count already.
        Dim NumberOfMotorsToFind As Short = CType(txtAvailableMotors.Text, Short)
        MtrColl = ECM_Objects.Globals.App.ComPort.EnumerateMotorsV2(NumberOfMotorsToFind, 5)
        cboMotorControl.Items.Add("Select a Motor")
        ' The field Mtr serves as the loop variable, so afterwards it refers to the last motor
        ' found. Index 0 is the placeholder, and index k holds the k-th address found; graphs,
        ' running flags and poll updates all use this index.
        For Each Mtr In MtrColl
            cboMotorControl.Items.Add(Mtr.Address)
        Next
        cboMotorControl.SelectedIndex = 0
        UpdateMonitoringControls()
    End Sub

    ''' <summary>
    ''' Resets to a single graph and then widens. A second graph is offered when at least two motors
    ''' were found, and a third only when exactly three were found. Graph 1 stays checked even when
    ''' no motor was found. Changing Checked raises the CheckedChanged handlers, which show or hide
    ''' the matching panel.
    ''' </summary>
    Private Sub UpdateMonitoringControls()
        'Set up one graph:
        cbMtr1.Checked = True
        cbMtr1.Enabled = True

        cbMtr2.Checked = False
        cbMtr2.Enabled = False
        cbMtr2.Visible = False

        cbMtr3.Checked = False
        cbMtr3.Enabled = False
        cbMtr3.Visible = False


        If MtrColl.Count >= 2 Then
            'Allow the use of two graphs:
            cbMtr2.Checked = True
            cbMtr2.Enabled = True
            cbMtr2.Visible = True
        End If
        If MtrColl.Count = 3 Then
            'Allow the use of three graphs:
            cbMtr3.Checked = True
            cbMtr3.Enabled = True
            cbMtr3.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Inserts a delay and maintains form responsiveness during the delay period
    ''' </summary>
    ''' <param name="milliseconds">Delay period (in msec)</param>
    ''' <remarks>Serial port and Bootloader operations intermittently incur delays to
    ''' allow hardware to process previous commands. By design, they leave the program
    ''' completely unresponsive during the delay, and users tend to want to do other things
    ''' during this time. This subroutine enables users to continue manipulating GUI
    ''' elements while still allowing other portions of the program to insert delays.</remarks>
    Private Sub Delay(ByVal milliseconds As Double)
        Dim EndTime As DateTime
        Dim CurrentTime As DateTime

        ' The loop reads the clock and pumps messages with DoEvents on every pass, so the caller
        ' resumes only after the delay has passed. Other handlers, including this form's buttons,
        ' can run during the wait and can re-enter the code that called Delay.
        CurrentTime = Now
        EndTime = CurrentTime.AddMilliseconds(milliseconds)
        Do While CurrentTime < EndTime
            Application.DoEvents()
            CurrentTime = Now
        Loop
    End Sub

    ''' <summary>
    ''' Clones the first settorque command from the protocol macro. It sets the first argument to
    ''' the percentage and byte definition 3 to the selected motor's address. It then stages the
    ''' command in a cleared tmpQ, and StartMotor appends start and finishes cmdQ. SendCommands must
    ''' still be called to run it.
    ''' </summary>
    Private Sub SetTorque(ByVal PercentTorque As Single)
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "settorque" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        ' The name test skips staging when the loop found no match and cmdToLoad is still the
        ' fresh Command.
        If cmdToLoad.Name.ToLower = "settorque" Then
            cmdToLoad.Arguments.Item(0).Value = PercentTorque
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad)
            StartMotor()
        End If
    End Sub

    ''' <summary>
    ''' Appends without clearing tmpQ or finishing it, so it must be followed by a call that
    ''' finishes the queue. SetOperatingMode follows it with SetPulseTimeScale.
    ''' </summary>
    Private Sub SetPulseAmplitudeScale(ByVal Scale As Integer)
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "setpulseamplitude" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        If cmdToLoad.Name.ToLower = "setpulseamplitude" Then
            cmdToLoad.Arguments.Item(0).Value = Scale
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Like SetPulseAmplitudeScale, this appends the offset command after whatever is already
    ''' staged and leaves cmdQ unbuilt.
    ''' </summary>
    Private Sub SetPulseOffsetFactor(ByVal Scale As Integer)
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "setpulseamploffset" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        If cmdToLoad.Name.ToLower = "setpulseamploffset" Then
            cmdToLoad.Arguments.Item(0).Value = Scale
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Ends a profile command chain. It appends the time-scale command, widened to Integer for the
    ''' argument, and then builds cmdQ. cfnTimeAdj_ValueChanged also calls it on its own, in which
    ''' case tmpQ holds only whatever was left after the last send, plus this command.
    ''' </summary>
    Private Sub SetPulseTimeScale(ByVal Scale As Int16)
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "setpulsetimescale" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        If cmdToLoad.Name.ToLower = "setpulsetimescale" Then
            cmdToLoad.Arguments.Item(0).Value = CInt(Scale)
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the start command for the selected address and finishes cmdQ. It runs only as the
    ''' tail of SetTorque.
    ''' </summary>
    Private Sub StartMotor()
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "start" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        If cmdToLoad.Name.ToLower = "start" Then
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Starts a fresh chain: it clears tmpQ, selects the profile, adds the meta delay, then adds
    ''' executeprofilebuf. The queue is not finished here; SetOperatingMode's following Set calls
    ''' complete it.
    ''' </summary>
    Private Sub LoadAndExecuteProfile(ByVal ProfileNumber As Byte)
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "selectpulseprofile" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next
        If cmdToLoad.Name.ToLower = "selectpulseprofile" Then
            cmdToLoad.Arguments.Item(0).Value = ProfileNumber
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, True)
            LoadMetaDelay()
            ExecuteProfile()
        End If
    End Sub

    ''' <summary>
    ''' Takes mdelay from the meta macro, not the protocol macro, and sets no address byte.
    ''' BuildCmdQFromTmpQ turns it into a time offset and never sends it.
    ''' </summary>
    Private Sub LoadMetaDelay()
        Dim cmdToLoad As New Command

        For Each cmd As Command In MetaCommands.Commands
            If cmd.Name.ToLower = "mdelay" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next

        If cmdToLoad.Name.ToLower = "mdelay" Then
            cmdToLoad.Arguments.Item(0).Value = 7 '500msecs.
            LoadQueue(cmdToLoad, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Appends executeprofilebuf for the selected address, timed after the meta delay once cmdQ is
    ''' built.
    ''' </summary>
    Private Sub ExecuteProfile()
        Dim cmdToLoad As New Command

        For Each cmd As Command In protocol.Commands
            If cmd.Name.ToLower = "executeprofilebuf" Then
                cmdToLoad = cmd.Clone()
                Exit For
            End If
        Next

        If cmdToLoad.Name.ToLower = "executeprofilebuf" Then
            cmdToLoad.ByteDefinintions(3).Value = CByte(cboMotorControl.Text)
            LoadQueue(cmdToLoad, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs only when none of the other tools' running flags is set. Otherwise it shows one message
    ''' for each flag that is set, which can be several. On the running path it disconnects the
    ''' shared port and refreshes the graph lines. It then marks the selected motor as running,
    ''' configures and starts the controller, and sets this form's application flag.
    ''' </summary>
    Private Sub SendCommands()
        If Not (ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Or ECM_Objects.Globals.App.MotorIsRunningInPWMController Or ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Or ECM_Objects.Globals.App.MotorIsRunningInX13Controller) Then
            ECM_Objects.Globals.App.ComPort.Disconnect(False)

            ''Reset both lines:
            If mtrperfgraph.Graph.Running And Not mtrperfgraph.GraphLineTorque.Visible And Not mtrperfgraph.GraphLineSpeed.Visible Then
                mtrperfgraph.GraphLineTorque.Visible = True
                mtrperfgraph.GraphLineSpeed.Visible = True
                mtrperfgraph.Graph.SelectedLine = gspeed
            End If

            If mtrperfgraph2.Graph.Running And Not mtrperfgraph2.GraphLineTorque.Visible And Not mtrperfgraph2.GraphLineSpeed.Visible Then
                mtrperfgraph2.GraphLineTorque.Visible = True
                mtrperfgraph2.GraphLineSpeed.Visible = True
                mtrperfgraph2.Graph.SelectedLine = gspeed2
            End If
            If mtrperfgraph3.Graph.Running And Not mtrperfgraph3.GraphLineTorque.Visible And Not mtrperfgraph3.GraphLineSpeed.Visible Then
                mtrperfgraph3.GraphLineTorque.Visible = True
                mtrperfgraph3.GraphLineSpeed.Visible = True
                mtrperfgraph3.Graph.SelectedLine = gspeed3
            End If

            ' Only combo indexes 1 to 3 are tracked; a motor at a later index is sent commands but
            ' gets no running flag.
            If cboMotorControl.SelectedIndex = 1 Then
                m_Mtr1Running = True
            ElseIf (cboMotorControl.Items.Count > 2) And (cboMotorControl.SelectedIndex = 2) Then
                m_Mtr2Running = True
            ElseIf (cboMotorControl.Items.Count > 3) And (cboMotorControl.SelectedIndex = 3) Then
                m_Mtr3Running = True
            End If


            ' The controller is kept across sends until btnRefresh_Click discards it.
            If mtrController Is Nothing Then mtrController = New MotorControllerEVRALIXSpa
            With mtrController
                .MotorProductType = MotorProductType

                'Set the addresses to be monitored if this is the first time.
                If .AddressesToMonitor.Count = 0 Then
                    .AddressesToMonitor.Add(CByte(cboMotorControl.Items.Item(1)))
                    If (cboMotorControl.Items.Count > 2) And (.AddressesToMonitor.Count < 2) Then
                        .AddressesToMonitor.Add(CByte(cboMotorControl.Items.Item(2)))
                    End If
                    If (cboMotorControl.Items.Count > 3) And (.AddressesToMonitor.Count < 3) Then
                        .AddressesToMonitor.Add(CByte(cboMotorControl.Items.Item(3)))
                    End If
                End If

                ' The controller gets its own Queue object, so the form can rebuild cmdQ later,
                ' but the Command objects inside are shared with cmdQ.
                .JobQueue = CType(cmdQ.Clone, Queue)
                .PollOrder = GetPollOrder()
                ' Polling is on if any graph is running at send time. The OnRunStateChanged
                ' handlers can switch it on later but never off.
                .EnablePolling = mtrperfgraph.Graph.Running Or mtrperfgraph2.Graph.Running Or mtrperfgraph3.Graph.Running

                .ReportPollingStatusMessages = mnuInfoCommAndPolling.Checked
                .IsRunning = True
                .LicenseIsForInternalUse = ECM_Objects.Globals.App.License.InternalUse
                .StartThread()
            End With
            ' Other tools check this flag before starting a motor.
            ECM_Objects.Globals.App.MotorIsRunningInEVRALIXSpaController = True
            btnStopMotor.Enabled = True
            btnSend.Enabled = False
            btnRefresh.Enabled = False
            ' Empties tmpQ after a send, so a later adjustment-only chain from SetOperatingMode or
            ' the time knob starts from an empty staging queue.
            ClearQueue()
        Else
            If ECM_Objects.Globals.App.MotorIsRunningInPWMController Then MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInX13Controller Then MessageBox.Show("It appears that the connected motor is already running in the X13Motor Controller." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Then MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Then MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each running flag from another tool only shows a warning; loading continues. The three
    ''' graphs are then built in code, each keeping only its speed and torque lines. Next the graph
    ''' checkboxes are reset, motors are enumerated through btnRefresh_Click, and the protocol
    ''' macros are loaded last; no command is built until the user picks a motor and a mode.
    ''' </summary>
    Private Sub frmMotorControlSpa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Then MessageBox.Show("It appears that the connected motor is already running in an Airflow Session, and therefore it will not be able to run in the MyZone Controller." & vbNewLine & _
                                                                                "Stop the running motor first before attempting to run it in the MyZone Controller.", _
                                                                                "Motor is Running", MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Warning)
        If ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Then MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor, and therefore it will not be able to run in the MyZone Controller." & vbNewLine & _
                                                                                "Stop the running motor first before attempting to run it in the MyZone Controller.", _
                                                                                "Motor is Running", MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Warning)
        If ECM_Objects.Globals.App.MotorIsRunningInPWMController Then MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller, and therefore it will not be able to run in the MyZone Controller." & vbNewLine & _
                                                                                    "Stop the running motor first before attempting to run it in the MyZone Controller.", _
                                                                                    "Motor is Running", MessageBoxButtons.OK, _
                                                                                    MessageBoxIcon.Warning)

        If ECM_Objects.Globals.App.MotorIsRunningInX13Controller Then MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller, and therefore it will not be able to run in the MyZone Controller." & vbNewLine & _
                                                                                "Stop the running motor first before attempting to run it in the MyZone Controller.", _
                                                                                "Motor is Running", MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Warning)
        'Set up first graph:
        mtrperfgraph = New MotorPerformanceGraph
        pnlGraph1.Controls.Add(mtrperfgraph)
        mtrperfgraph.BringToFront()
        mtrperfgraph.Dock = DockStyle.Fill
        mtrperfgraph.Enabled = True
        mtrperfgraph.Graph.Title = "Motor Graph 1"
        pnlGraph1.Visible = cbMtr1.Checked
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineEfficiency)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineVoltage)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineTemperature)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineWatts)

        'Set up second graph:
        mtrperfgraph2 = New MotorPerformanceGraph
        pnlGraph2.Controls.Add(mtrperfgraph2)
        mtrperfgraph2.BringToFront()
        mtrperfgraph2.Dock = DockStyle.Fill
        mtrperfgraph2.Enabled = True
        mtrperfgraph2.Graph.Title = "Motor Graph 2"
        pnlGraph2.Visible = cbMtr2.Checked
        mtrperfgraph2.RemoveLine(mtrperfgraph2.GraphLineEfficiency)
        mtrperfgraph2.RemoveLine(mtrperfgraph2.GraphLineVoltage)
        mtrperfgraph2.RemoveLine(mtrperfgraph2.GraphLineTemperature)
        mtrperfgraph2.RemoveLine(mtrperfgraph2.GraphLineWatts)

        'Set up third graph:
        mtrperfgraph3 = New MotorPerformanceGraph
        pnlGraph3.Controls.Add(mtrperfgraph3)
        mtrperfgraph3.BringToFront()
        mtrperfgraph3.Dock = DockStyle.Fill
        mtrperfgraph3.Enabled = True
        mtrperfgraph3.Graph.Title = "Motor Graph 3"
        pnlGraph3.Visible = cbMtr3.Checked
        mtrperfgraph3.RemoveLine(mtrperfgraph3.GraphLineEfficiency)
        mtrperfgraph3.RemoveLine(mtrperfgraph3.GraphLineVoltage)
        mtrperfgraph3.RemoveLine(mtrperfgraph3.GraphLineTemperature)
        mtrperfgraph3.RemoveLine(mtrperfgraph3.GraphLineWatts)

        UpdateMonitoringControls()
        ' Enumerating here fills the motor combo, and needs the available-motors box to hold a
        ' valid count already.
        btnRefresh_Click(sender, e)
        LoadProtocolFile()
    End Sub

    ''' <summary>
    ''' For each monitored address, the handler sets the controller's stop flag, clears its job
    ''' queue and waits 750 ms with Delay, so closing with three monitored motors takes about 2.25
    ''' s. This form's application flag is cleared whether or not a controller existed.
    ''' </summary>
    Private Sub frmMotorControlSpa_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ''Stop the motor

        If mtrController IsNot Nothing Then
            For Each i As Byte In mtrController.AddressesToMonitor
                mtrController.StopMotor(i) = True
                mtrController.JobQueue.Clear()     'Bug fix (Clear JobQueue at each motor stop.)
                Delay(750.0)  'Wait for 750ms to ensure motor has stopped from polling thread.
            Next
        End If

        ECM_Objects.Globals.App.MotorIsRunningInEVRALIXSpaController = False
    End Sub


    ''' <summary>
    ''' Index 0 is taken as speed and index 1 as torque. The poll and stop code assumes this event
    ''' has fired before it writes to gspeed or gtorque.
    ''' </summary>
    Private Sub perfgraph_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph.OnGraphLoaded
        gtorque = mtrperfgraph.Graph.Lines.Item(1)
        gspeed = mtrperfgraph.Graph.Lines.Item(0)
    End Sub

    Private Sub perfgraph2_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph2.OnGraphLoaded
        gtorque2 = mtrperfgraph2.Graph.Lines.Item(1)
        gspeed2 = mtrperfgraph2.Graph.Lines.Item(0)
    End Sub

    Private Sub perfgraph3_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph3.OnGraphLoaded
        gtorque3 = mtrperfgraph3.Graph.Lines.Item(1)
        gspeed3 = mtrperfgraph3.Graph.Lines.Item(0)
    End Sub


    ''' <summary>
    ''' Acts only when the motor combo text parses as an integer, so the placeholder entry does
    ''' nothing. The controller's stop flag is keyed by the selected combo item. The method marks
    ''' the motor's mode as "Stop", zeros its graph lines, and disconnects the port. It then
    ''' recomputes this form's application flag from the three running flags; if motors 1 and 2 were
    ''' running and 2 is stopped, the flag stays True.
    ''' </summary>
    Private Sub StopMotor()
        Dim commandval As Integer
        If Integer.TryParse(cboMotorControl.Text, commandval) Then
            If Not (ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Or ECM_Objects.Globals.App.MotorIsRunningInPWMController Or ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Or ECM_Objects.Globals.App.MotorIsRunningInX13Controller) Then

                With ECM_Objects.Globals.App.ComPort
                    If mtrController IsNot Nothing Then
                        mtrController.StopMotor(cboMotorControl.SelectedItem) = True
                        mtrController.JobQueue.Clear()     'Bug fix (Clear JobQueue at each motor stop.)
                        Delay(750.0)  'Wait for 750ms to ensure motor has stopped from polling thread.
                    End If

                    ' Writing "Stop" makes the next SetOperatingMode treat any chosen mode as new
                    ' and send the full command set.
                    CurrentOperatingMode(CInt(cboMotorControl.Text) - 1) = "Stop"

                    If cboMotorControl.SelectedIndex = 1 Then     'Reset graph line 0
                        m_Mtr1Running = False
                        gtorque.Value = CType(0, Single)
                        gspeed.Value = CType(0, Single)
                    ElseIf cboMotorControl.SelectedIndex = 2 Then 'Reset graph line 1
                        m_Mtr2Running = False
                        gtorque2.Value = CType(0, Single)
                        gspeed2.Value = CType(0, Single)
                    ElseIf cboMotorControl.SelectedIndex = 3 Then 'Reset graph line 2
                        m_Mtr3Running = False
                        gtorque3.Value = CType(0, Single)
                        gspeed3.Value = CType(0, Single)
                    End If

                    .Disconnect(False)

                    ECM_Objects.Globals.App.MotorIsRunningInEVRALIXSpaController = m_Mtr1Running Or m_Mtr2Running Or m_Mtr3Running
                    btnStopMotor.Enabled = True
                    btnSend.Enabled = True
                    btnRefresh.Enabled = True
                End With
            Else
                If ECM_Objects.Globals.App.MotorIsRunningInPWMController Then MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & _
                                                                                    "Stop the running motor first, and then attempt this again.", _
                                                                                    "Can't Start Motor", _
                                                                                    MessageBoxButtons.OK, _
                                                                                    MessageBoxIcon.Error)
                If ECM_Objects.Globals.App.MotorIsRunningInX13Controller Then MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller." & vbNewLine & _
                                                                                    "Stop the running motor first, and then attempt this again.", _
                                                                                    "Can't Start Motor", _
                                                                                    MessageBoxButtons.OK, _
                                                                                    MessageBoxIcon.Error)
                If ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Then MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & _
                                                                                    "Stop the running motor first, and then attempt this again.", _
                                                                                    "Can't Start Motor", _
                                                                                    MessageBoxButtons.OK, _
                                                                                    MessageBoxIcon.Error)
                If ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Then MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor." & vbNewLine & _
                                                                                    "Stop the running motor first, and then attempt this again.", _
                                                                                    "Can't Start Motor", _
                                                                                    MessageBoxButtons.OK, _
                                                                                    MessageBoxIcon.Error)
            End If
        End If
    End Sub


    Private Sub btnStopMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopMotor.Click
        StopMotor()
    End Sub

    ''' <summary>
    ''' Stops every monitored address with a 750 ms wait after each one. It then disconnects, marks
    ''' all three modes "Stop", zeros all six graph lines and clears this form's application flag.
    ''' The graph lines must already be set by the OnGraphLoaded handlers.
    ''' </summary>
    Private Sub btnStopAllMotors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopAllMotors.Click
        ''Stop the motor
        Dim l_commManager As CommManager
        If Not (ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Or ECM_Objects.Globals.App.MotorIsRunningInPWMController Or ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Or ECM_Objects.Globals.App.MotorIsRunningInX13Controller) Then

            l_commManager = ECM_Objects.Globals.App.ComPort
            If mtrController IsNot Nothing Then
                For Each i As Byte In mtrController.AddressesToMonitor
                    mtrController.StopMotor(i) = True
                    mtrController.JobQueue.Clear()     'Bug fix (Clear JobQueue at each motor stop.)
                    Delay(750.0)  'Wait for 750ms to ensure motor has stopped from polling thread.
                Next
            End If

            l_commManager.Disconnect(False)
            l_commManager = Nothing

            CurrentOperatingMode(0) = "Stop"
            CurrentOperatingMode(1) = "Stop"
            CurrentOperatingMode(2) = "Stop"

            gtorque.Value = CType(0, Single)
            gspeed.Value = CType(0, Single)
            gtorque2.Value = CType(0, Single)
            gspeed2.Value = CType(0, Single)
            gtorque3.Value = CType(0, Single)
            gspeed3.Value = CType(0, Single)

            ECM_Objects.Globals.App.MotorIsRunningInEVRALIXSpaController = False
            btnStopMotor.Enabled = True
            btnSend.Enabled = True
            btnRefresh.Enabled = True
        Else
            If ECM_Objects.Globals.App.MotorIsRunningInPWMController Then MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInX13Controller Then MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Then MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
            If ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Then MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor." & vbNewLine & _
                                                                                "Stop the running motor first, and then attempt this again.", _
                                                                                "Can't Start Motor", _
                                                                                MessageBoxButtons.OK, _
                                                                                MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Runs when the profile combo changes, when the send button is clicked and when the flow or
    ''' offset knob changes. The placeholder entry only disables the controls. Steady Flow stops the
    ''' motor when the mode is new, then sends the flow value as a torque percentage. A profile
    ''' number sends the full profile chain when the profile is new, otherwise only the amplitude,
    ''' offset and time-scale commands. The mode is recorded after the send.
    ''' </summary>
    Private Sub SetOperatingMode()
        Dim commandval As Integer
        If Integer.TryParse(cboMotorControl.Text, commandval) Then
            If cboProfiles.Text = "Select Operation Mode" Then
                btnSend.Enabled = False
                cfnFlowAdj.Enabled = False
                cfnOffsetAdj.Enabled = False
                cfnTimeAdj.Enabled = False
                CurrentOperatingMode(CInt(cboMotorControl.Text) - 1) = cboProfiles.Text
                Exit Sub
            ElseIf cboProfiles.Text = "Steady Flow" Then
                cfnTimeAdj.Enabled = False
                cfnOffsetAdj.Enabled = False
                ' Compared by motor address, so switching to Steady Flow from another mode first
                ' stops that motor through btnStopMotor_Click and resets the flow knob to its
                ' maximum.
                If CurrentOperatingMode(CInt(cboMotorControl.Text) - 1) <> cboProfiles.Text Then
                    btnStopMotor_Click(Me, EventArgs.Empty)
                    cfnFlowAdj.Value = cfnFlowAdj.MaxValue
                End If
                SetTorque(CType(cfnFlowAdj.Value, Single))
            Else
                If CurrentOperatingMode(CInt(cboMotorControl.Text) - 1) <> cboProfiles.Text Then
                    ' The selected item is the Short profile number added by UpdateProfilesList.
                    ProNbr = CByte(cboProfiles.SelectedItem)
                    LoadAndExecuteProfile(ProNbr)
                    cfnFlowAdj.Value = cfnFlowAdj.MaxValue
                    cfnTimeAdj.Value = 1
                End If
                ' When the profile is unchanged, tmpQ was not cleared above, so these appends rely
                ' on SendCommands having emptied tmpQ after the previous send.
                SetPulseAmplitudeScale(CType(cfnFlowAdj.Value, Int32))
                SetPulseOffsetFactor(CType(cfnOffsetAdj.Value, Int32))
                cfnTimeAdj.Enabled = True
                cfnOffsetAdj.Enabled = True
                SetPulseTimeScale(CType(cfnTimeAdj.Value, Int16))
            End If
            btnSend.Enabled = True
            cfnFlowAdj.Enabled = True
            SendCommands()
            ' Recording the mode after sending lets later knob changes take the adjustment-only
            ' path.
            CurrentOperatingMode(CInt(cboMotorControl.Text) - 1) = cboProfiles.Text
        End If
    End Sub

    ''' <summary>
    ''' This also fires when UpdateProfilesList resets the index to 0.
    ''' </summary>
    Private Sub cboProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProfiles.SelectedIndexChanged
        SetOperatingMode()
    End Sub

    ''' <summary>
    ''' The OR means a graph that starts running switches polling on, but a graph that stops leaves
    ''' it on.
    ''' </summary>
    Private Sub perfgraph_OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean) Handles mtrperfgraph.OnRunStateChanged
        If mtrController IsNot Nothing Then
            mtrController.EnablePolling = mtrController.EnablePolling Or running
        End If
    End Sub

    Private Sub perfgraph2_OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean) Handles mtrperfgraph2.OnRunStateChanged
        If mtrController IsNot Nothing Then
            mtrController.EnablePolling = mtrController.EnablePolling Or running
        End If
    End Sub

    Private Sub perfgraph3_OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean) Handles mtrperfgraph3.OnRunStateChanged
        If mtrController IsNot Nothing Then
            mtrController.EnablePolling = mtrController.EnablePolling Or running
        End If
    End Sub

    ''' <summary>
    ''' Re-enumerates motors and discards the controller. The next SendCommands then creates a
    ''' controller whose monitored addresses match the new list.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Cursor = Cursors.WaitCursor

        cboMotorControl.Enabled = False
        UpdateMotorsList()
        cboMotorControl.Enabled = True
        mtrController = Nothing

        Cursor = Cursors.Default
    End Sub

    Private Sub cboMotorControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMotorControl.SelectedIndexChanged
        cfnTimeAdj.UpdateValueInEventHandler = False
        cfnFlowAdj.UpdateValueInEventHandler = False

        ' Skipping the placeholder keeps UpdateProfilesList from converting "Select a Motor" to a
        ' Byte.
        If Not cboMotorControl.Text = "Select a Motor" Then
            UpdateProfilesList()
        End If
    End Sub

    ''' <summary>
    ''' Only the panel is shown or hidden; the graph and its polling are left as they are.
    ''' </summary>
    Private Sub cbMtr1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMtr1.CheckedChanged
        pnlGraph1.Visible = cbMtr1.Checked
    End Sub

    Private Sub cbMtr2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMtr2.CheckedChanged
        pnlGraph2.Visible = cbMtr2.Checked
    End Sub

    Private Sub cbMtr3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMtr3.CheckedChanged
        pnlGraph3.Visible = cbMtr3.Checked
    End Sub

    ''' <summary>
    ''' A flow value of 0 stops the selected motor, and any other value reapplies the current mode.
    ''' Invoke runs the call on the form's thread and waits for it to finish.
    ''' </summary>
    Private Sub cfnFlowAdj_ValueChanged(ByVal Value As Double) Handles cfnFlowAdj.ValueChanged
        If Value = 0 Then
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf StopMotor))
        Else
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf SetOperatingMode))
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the current mode, which for a profile resends the amplitude, offset and time-scale
    ''' commands.
    ''' </summary>
    Private Sub cfnOffsetAdj_ValueChanged(ByVal Value As Double) Handles cfnOffsetAdj.ValueChanged
        Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf SetOperatingMode))
    End Sub

    Private Sub cfnTimeAdj_ValueChanged(ByVal Value As Double) Handles cfnTimeAdj.ValueChanged
        ' CShort rounds to the nearest whole number, with halves going to the even number, so 2.5
        ' becomes 2 and 3.5 becomes 4. The time-scale command is staged and sent directly, without
        ' going through SetOperatingMode or updating CurrentOperatingMode.
        Me.Invoke(New MethodInvokerInt16(AddressOf SetPulseTimeScale), CShort(Value))
        Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf SendCommands))
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' Sending reruns the profile-combo handler, so the command set depends on whether the
        ' current mode has changed since the last send.
        cboProfiles_SelectedIndexChanged(sender, e)
    End Sub


    ''' <summary>
    ''' The arguments are boxed in the order motorControllerPollUpdate declares them. Invoke blocks
    ''' the raising thread until the graph update has run on the form's thread.
    ''' </summary>
    Private Sub motorController_OnPollValue(ByVal sender As MotorControllerEVRALIXSpa, ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double, ByVal MotorAddress As Byte) Handles mtrController.OnPollValue
        Dim parameters As Object() = {lineType, value, MotorAddress}
        Me.Invoke(motorControllerPollDelegate, parameters)
    End Sub

    ''' <summary>
    ''' Maps the address to a combo index to pick the graph; addresses outside indexes 1 to 3 are
    ''' ignored. The lookup boxes the address as an Int16, so it finds the entry only when the combo
    ''' holds addresses of that type. Once the controller's stop flag is set for an address, both of
    ''' its lines are held at 0 whatever value arrives.
    ''' </summary>
    Private Sub motorControllerPollUpdate(ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double, ByVal MotorAddress As Byte)
        If mtrController.StopMotor(MotorAddress) Then
            If cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 1 Then
                gspeed.Value = 0
                gtorque.Value = 0
            ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 2 Then
                gspeed2.Value = 0
                gtorque2.Value = 0
            ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 3 Then
                gspeed3.Value = 0
                gtorque3.Value = 0
            End If
        Else
            ' Only speed and torque values are drawn; every other line type is dropped.
            Select Case lineType
                Case MotorPerformanceGraph.LineIndex.speed
                    If cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 1 Then
                        gspeed.Value = CType(value, Single)
                    ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 2 Then
                        gspeed2.Value = CType(value, Single)
                    ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 3 Then
                        gspeed3.Value = CType(value, Single)
                    End If
                Case MotorPerformanceGraph.LineIndex.torque
                    If cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 1 Then
                        gtorque.Value = CType(value, Single)
                    ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 2 Then
                        gtorque2.Value = CType(value, Single)
                    ElseIf cboMotorControl.Items.IndexOf(CType(MotorAddress, Int16)) = 3 Then
                        gtorque3.Value = CType(value, Single)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Passes the status through the cached delegate, so the log is written on the form's thread.
    ''' </summary>
    Private Sub motorController_OnCommStatus(ByVal sender As MotorControllerEVRALIXSpa, ByVal logclass As LogClass, ByVal status As String) Handles mtrController.OnCommStatus
        Dim parameters As Object() = {logclass, status}
        Me.Invoke(motorControllerCommStatusDelegate, parameters)
    End Sub

    Private Sub motorControllerCommStatusUpdate(ByVal logclass As LogClass, ByVal status As String)
        UpdateCommLog(logclass, status)
    End Sub

End Class
