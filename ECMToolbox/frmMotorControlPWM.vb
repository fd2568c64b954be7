Option Explicit On

Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ZALVOLOR.Graphing
Imports ComPortLogControl.ComPortLogControl

''' <summary>
''' Runs a motor in Variable Speed (PWM) mode through the Programming Interface module.
''' MotorControllerPWM sends the duty cycle on its own thread and, while the graph runs, polls the
''' speed; its events are brought onto the UI thread here.
''' </summary>
Public Class frmMotorControlPWM

    Private WithEvents mtrperfgraph As MotorPerformanceGraph
    Private WithEvents mtrController As MotorControllerPWM
    Private gspeed As PerformanceGraphLine

    ''' <summary>
    ''' Controller events arrive on the controller's own thread, so each handler below passes its
    ''' arguments to one of these delegates through Me.Invoke, which runs the update on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub motorControllerPollDelegateType(lineType As MotorPerformanceGraph.LineIndex, value As Double)
    Private Delegate Sub motorControllerCommStatusDelegateType(logclass As LogClass, status As String)
    ''' <summary>
    ''' Built once per form and reused for every Invoke call.
    ''' </summary>
    Private motorControllerPollDelegate As New motorControllerPollDelegateType(AddressOf motorControllerPollUpdate)
    Private motorControllerCommStatusDelegate As New motorControllerCommStatusDelegateType(AddressOf motorControllerCommStatusUpdate)

    Public Sub New()
        InitializeComponent()
        ' The order of adding fixes the default: index 0 selects M0_to_75mV.
        cboOutputMode.Items.Add(Output_Mode.M0_to_75mV)
        cboOutputMode.Items.Add(Output_Mode.M0_to_5V)
        cboOutputMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists the product types whose flag is True. With only one of them the choice is fixed.
    ''' </summary>
    Public Sub LoadMotorTypes(ByVal dicValidMotors As Dictionary(Of ProductTypes, Boolean), ByVal intNumberOfMotors As Integer)
        ' Clearing first lets a second call replace the list instead of appending duplicates.
        cboMotorType.Items.Clear()
        For Each key As ProductTypes In dicValidMotors.Keys
            If dicValidMotors(key) Then cboMotorType.Items.Add(key)
        Next
        ' If no flag is True the list stays empty with nothing selected, and btnSend_Click then
        ' exits at once because SelectedItem is Nothing.
        If cboMotorType.Items.Count > 0 Then cboMotorType.SelectedIndex = 0
        ' The lock comes from the count passed in, not from the list size, so a count of 1
        ' disables the box even when several flags are True.
        cboMotorType.Enabled = intNumberOfMotors > 1
    End Sub

    ''' <summary>
    ''' True, after a message for each tool that has the motor, while another tool runs it.
    ''' </summary>
    Private Function MotorIsBusy() As Boolean
        ' The checks are not chained, so each running tool shows its own message; with two tools
        ' running, the user sees two messages and the result is True.
        Dim busy As Boolean = False
        If ECM_Objects.Globals.App.MotorIsRunningInAirflowSession Then busy = ShowBusy("an Airflow Session")
        If ECM_Objects.Globals.App.MotorIsRunningInMacroEditor Then busy = ShowBusy("the Group/Macro Editor")
        If ECM_Objects.Globals.App.MotorIsRunningInEVRALIXSpaController Then busy = ShowBusy("the EVRALIX Spa Controller")
        If ECM_Objects.Globals.App.MotorIsRunningInX13Controller Then busy = ShowBusy("the endura Series Motor Controller")
        Return busy
    End Function

    ''' <summary>
    ''' Returning True lets each check in MotorIsBusy assign the result directly.
    ''' </summary>
    Private Function ShowBusy(ByVal tool As String) As Boolean
        MessageBox.Show("It appears that the connected motor is already running in " & tool & "." & vbNewLine & _
                        "Stop the running motor first, and then attempt this again.", _
                        "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return True
    End Function

    ''' <summary>
    ''' The duty cycle in percent, 0 to 100; -1 after a message when the text is not one.
    ''' </summary>
    Private Function DutyCycle() As Short
        Dim value As Short
        ' TryParse rejects blank text, decimals and numbers outside the Short range; "150" parses
        ' but fails the range test, while "0" and "100" pass.
        If Short.TryParse(txtSignal.Text, value) AndAlso value >= 0 AndAlso value <= 100 Then Return value
        MessageBox.Show("The duty cycle must be a whole number from 0 to 100.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        txtSignal.Focus()
        ' Callers treat any negative result as "stop here", since a valid duty cycle is never
        ' below 0.
        Return -1
    End Function

    Private Sub SendDutyCycle(ByVal value As Short)
        ' Each send assigns a new queue holding only this value, rather than adding to an existing
        ' queue.
        Dim q As New Queue
        q.Enqueue(value)
        mtrController.JobQueue = q
    End Sub

    Private Sub UpdateCommLog(ByVal Type As LogClass, ByVal Msg As String)
        ' With Info Only checked, just Info and Information entries are logged; the other two
        ' levels let every class through here.
        If mnuInfoOnly.Checked AndAlso Type <> LogClass.Info AndAlso Type <> LogClass.Information Then Exit Sub
        txtComLog.Log(Type, Msg)
    End Sub

    Private Sub frmMotorControlPWM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The graph is created at load rather than in New, and Stop and Apply stay disabled until
        ' a motor is started.
        mtrperfgraph = New MotorPerformanceGraph
        pnlGraph.Controls.Add(mtrperfgraph)
        mtrperfgraph.Dock = DockStyle.Fill
        mtrperfgraph.Graph.Title = "PWM Motor"
        ' Only the speed is polled.
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineEfficiency)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineVoltage)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineTemperature)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineWatts)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineCFM)
        mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineTorque)
        btnStopMotor.Enabled = False
        btnApply.Enabled = False
    End Sub

    Private Sub perfgraph_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph.OnGraphLoaded
        gspeed = mtrperfgraph.GraphLineSpeed
    End Sub

    Private Sub perfgraph_OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean) Handles mtrperfgraph.OnRunStateChanged
        ' Before any motor starts mtrController is Nothing, so btnSend_Click copies Graph.Running
        ' into the new controller instead.
        If mtrController IsNot Nothing Then mtrController.EnablePolling = running
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' OrElse keeps MotorIsBusy, and its messages, from running when no motor type is selected.
        If cboMotorType.SelectedItem Is Nothing OrElse MotorIsBusy() Then Exit Sub
        Dim value As Short = DutyCycle()
        If value < 0 Then Exit Sub

        ' A fresh controller is made on every start; WithEvents moves the event handlers to it.
        mtrController = New MotorControllerPWM
        With mtrController
            .MotorProductType = CType(cboMotorType.SelectedItem, ProductTypes)
            .NumberOfPulses = CShort(nudPulses.Value)
            .MotorOutputMode = CType(cboOutputMode.SelectedItem, Output_Mode)
            .EnablePolling = mtrperfgraph.Graph.Running
            .ReportPollingStatusMessages = mnuInfoCommAndPolling.Checked
        End With
        ' The first duty cycle is queued before StartThread, so it is already waiting when the
        ' thread begins.
        SendDutyCycle(value)
        mtrController.StartThread()
        ECM_Objects.Globals.App.MotorIsRunningInPWMController = True

        ' gbMotor is locked because type, pulses and output mode are copied into the controller
        ' only at start.
        btnSend.Enabled = False
        btnStopMotor.Enabled = True
        btnApply.Enabled = True
        gbMotor.Enabled = False
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim value As Short = DutyCycle()
        ' Apply reuses the running controller and only swaps its queue; invalid text leaves the
        ' duty cycle last sent in place.
        If value >= 0 Then SendDutyCycle(value)
    End Sub

    ''' <summary>
    ''' StopThread sends zero duty, closes the link and clears the running flag.
    ''' </summary>
    Private Sub btnStopMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopMotor.Click
        Me.Cursor = Cursors.WaitCursor
        If mtrController IsNot Nothing Then mtrController.StopThread()
        ' Clearing the field means Closing no longer prompts and the next Send builds a new
        ' controller.
        mtrController = Nothing
        ECM_Objects.Globals.App.MotorIsRunningInPWMController = False

        btnSend.Enabled = True
        btnStopMotor.Enabled = False
        btnApply.Enabled = False
        gbMotor.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmMotorControlPWM_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' With no controller there is no motor running from this form, so closing goes ahead
        ' without a prompt.
        If mtrController Is Nothing Then Exit Sub
        If MessageBox.Show("You are attempting to close the PWM Motor Controller, but the motor is still running." & vbNewLine & "Click [OK] to stop the motor and close, [Cancel] to keep it running.", "PWM Motor Controller", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
        Else
            ' OK stops the motor by the same path as the Stop button; e.Cancel stays False, so the
            ' form then closes.
            btnStopMotor_Click(sender, e)
        End If
    End Sub

    Private Sub mnuLogLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInfoOnly.Click, mnuInfoAndComm.Click, mnuInfoCommAndPolling.Click
        ' The three log levels exclude each other, as on frmMacros.
        mnuInfoOnly.Checked = sender Is mnuInfoOnly
        mnuInfoAndComm.Checked = sender Is mnuInfoAndComm
        mnuInfoCommAndPolling.Checked = sender Is mnuInfoCommAndPolling
        ' A running controller gets the new setting at once; a later one reads it in
        ' btnSend_Click.
        If mtrController IsNot Nothing Then mtrController.ReportPollingStatusMessages = mnuInfoCommAndPolling.Checked
    End Sub

    Private Sub motorController_OnPollValue(ByVal sender As MotorControllerPWM, ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double) Handles mtrController.OnPollValue
        ' Invoke waits for the UI update to finish before the controller's thread continues.
        Me.Invoke(motorControllerPollDelegate, New Object() {lineType, value})
    End Sub

    ''' <summary>
    ''' The speed goes to the graph; the other value polled is the duty cycle last sent.
    ''' </summary>
    Private Sub motorControllerPollUpdate(ByVal lineType As MotorPerformanceGraph.LineIndex, ByVal value As Double)
        If lineType = MotorPerformanceGraph.LineIndex.Speed Then
            ' gspeed stays Nothing until OnGraphLoaded fires, so early speed values only update
            ' the label.
            If gspeed IsNot Nothing Then gspeed.Value = CSng(value)
            lblSpeed.Text = "Speed: " & value.ToString("0") & " RPM"
        Else
            lblDemand.Text = "Duty cycle: " & value.ToString("0") & " %"
        End If
    End Sub

    Private Sub motorController_OnStatus(ByVal sender As MotorControllerPWM, ByVal status As String) Handles mtrController.OnStatus
        ' OnStatus carries no log class, so it is tagged Status and is hidden under the Info Only
        ' level.
        Me.Invoke(motorControllerCommStatusDelegate, New Object() {LogClass.Status, status})
    End Sub

    Private Sub motorController_OnCommStatus(ByVal sender As MotorControllerPWM, ByVal logclass As LogClass, ByVal status As String) Handles mtrController.OnCommStatus
        Me.Invoke(motorControllerCommStatusDelegate, New Object() {logclass, status})
    End Sub

    Private Sub motorController_OnCommErrStatus(ByVal sender As MotorControllerPWM, ByVal ErrMessage As String, ByVal b() As Byte) Handles mtrController.OnCommErrStatus
        ' Error text is logged as Info so it shows at every level; the byte array is not used.
        Me.Invoke(motorControllerCommStatusDelegate, New Object() {LogClass.Info, ErrMessage})
    End Sub

    Private Sub motorControllerCommStatusUpdate(ByVal logclass As LogClass, ByVal status As String)
        UpdateCommLog(logclass, status)
    End Sub

End Class
