Imports System.ComponentModel
Imports System.Management
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_ComPort_IO_Lib


Public Class frmMotorControlDiscX13

    ''' <summary>
    ''' Shared, so one timer serves every instance of this form, and each constructor replaces it
    ''' with a new one. The Tick handler is Shared for the same reason.
    ''' </summary>
    Private Shared WithEvents pollingTimer As Timer
    ''' <summary>
    ''' Milliseconds, so the motor is polled every 20 seconds while this form has it running.
    ''' </summary>
    Const pollingInterval As Integer = 20000

    Private Const TQ_FORMAT As String = "0.00"
    Private Const PCT_FORMAT As String = "0.00"
    ''' <summary>
    ''' Used as the upper limit in TorqueIsValid and shown in its error messages.
    ''' </summary>
    Private Max As Int16 = 100
    Private Min As Int16 = 0
    Private ProdType As ProductTypes
    Private m_X13 As Boolean
    Private m_Endura As Boolean
    Private m_EnduraPro As Boolean
    Private m_MPT_28 As Boolean



    Private m_RotDir As CommManager.RotDirs
    Private m_HP As UserMemory.HP = UserMemory.HP.HP_34
    Private m_DemandType As DemandTypeEnum = DemandTypeEnum.Percent

    Private Enum DemandTypeEnum
        Percent
        Actual
    End Enum



    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pollingTimer = New Timer
        pollingTimer.Interval = pollingInterval

    End Sub

    ' Public Property any component will call to change the type of motor this module will command
    Public Property MotorProductType() As ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As ProductTypes)
            ProdType = value

        End Set

    End Property

    Public Property Valid_X13() As Boolean
        Get
            Return m_X13
        End Get
        Set(ByVal Value As Boolean)
            m_X13 = Value
        End Set
    End Property

    Public Property Valid_Endura() As Boolean
        Get
            Return m_Endura
        End Get
        Set(ByVal Value As Boolean)
            m_Endura = Value
        End Set
    End Property

    Public Property Valid_Endura_Pro() As Boolean
        Get
            Return m_EnduraPro
        End Get
        Set(ByVal Value As Boolean)
            m_EnduraPro = Value
        End Set
    End Property

    Public Property Valid_MPT_28() As Boolean
        Get
            Return m_MPT_28
        End Get
        Set(ByVal Value As Boolean)
            m_MPT_28 = Value
        End Set
    End Property

    ''' <summary>
    ''' Only Valid_X13 is counted, so the result is 0 or 1.
    ''' </summary>
    Private ReadOnly Property NumberOfMotors() As Int32
        Get
            ' Default to 0
            Dim a_Value As Int32 = 0

            ' Increment for enabled motors
            If Valid_X13 Then : a_Value += 1 : End If


            ' return a value
            Return a_Value

        End Get
    End Property

    Private Property RotationDirection() As CommManager.RotDirs
        Get
            Return m_RotDir
        End Get
        Set(ByVal Value As CommManager.RotDirs)
            m_RotDir = Value
        End Set
    End Property


    Private Function TorqueIsValid() As Boolean

        ' The value must lie between Min and Max. For example, 100 passes and 100.5 fails. Empty
        ' or non-numeric text returns False.
        Dim a_Torque As Single
        If Single.TryParse(txtSignal.Text, a_Torque) AndAlso a_Torque >= Min AndAlso a_Torque <= Max Then
            Return True
        Else
            Return False
        End If


    End Function


    ' this method determines if the connected motor has a valid product type connected
    Private Function MotorIsValid() As Boolean

        'Ask the COM port what we are connected to
        Dim a_ProdType As ProductTypes
        Dim a_MinHz As Int16, a_MaxHz As Int16

        ' Only a_ProdType is examined after this call; a_MinHz and a_MaxHz are not read.
        App.ComPort.DetermineMPT(a_ProdType, a_MinHz, a_MaxHz, False)

        ' determine of the product is endura or X13 and return true if so
        Select Case a_ProdType
            ' The accepted types are fixed here. MotorProductType and the Valid_* properties are
            ' not consulted.
            Case ProductTypes.endura, ProductTypes.endura_Pro, ProductTypes.endura_DD, ProductTypes.X13, ProductTypes.endura_Pool : Return True

                ' if we get here then we are not connected to a valid Endura or X13 motor.
            Case Else : Return False

        End Select

    End Function




    ' This simple method is the timer's callback. It simply requests the speed from the motor, in order to keep it in Test Mode.
    Private Shared Sub pollingTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pollingTimer.Tick
        Dim a_Speed As Single

        ' The speed value is discarded. The request exists only so the motor keeps hearing from
        ' the port and stays in test mode.
        App.ComPort.RequestSpeed(a_Speed, False)

    End Sub

    Private Sub frmMotorControlPWM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' These warnings only inform and the form still opens. Starting is blocked separately in
        ' btnSend_Click.
        If App.MotorIsRunningInAirflowSession Then
            MessageBox.Show("It appears that the connected motor is already running in an Airflow Session, and therefore it will not be able to run in the endura Series Motor Controller." & vbNewLine & "Stop the running motor first before attempting to run it in the X13/Endura Series Motor Controller.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If App.MotorIsRunningInMacroEditor Then
            MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor, and therefore it will not be able to run in the endura Series Motor Controller." & vbNewLine & "Stop the running motor first before attempting to run it in the X13/Endura Series Motor Controller.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If App.MotorIsRunningInEVRALIXSpaController Then
            MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller, and therefore it will not be able to run in the endura Series Motor Controller." & vbNewLine & "Stop the running motor first before attempting to run it in the X13/Endura Series Motor Controller.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If App.MotorIsRunningInPWMController Then
            MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller, and therefore it will not be able to run in the endura Series Motor Controller." & vbNewLine & "Stop the running motor first before attempting to run it in the X13/Endura Series Motor Controller.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        'Default the product type to X13
        MotorProductType = ProductTypes.X13

        ' Default the RotDir to a CCW orientation
        RotationDirection = 0

        'Disable the Stop Button, because the motor is not yet running
        btnStopMotor.Enabled = False


    End Sub

    Private Sub frmMotorControlPWM_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' if the motor is running in this controller, ask before closing
        If App.MotorIsRunningInX13Controller Then
            ' Ask the user if they want to quit or not
            If MessageBox.Show("You are attempting to close the endura Series Motor Controller, but the motor is still running." & vbNewLine & "Click [OK] to continue, [Cancel] to stop the motor first.", "endura Series Motor Controller", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            Else
                'Stop the motor
                btnStopMotor_Click(sender, e)
            End If
        End If


    End Sub

    Private Sub txtSignal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSignal.Leave

        ' determine if the torque value is valid
        If Not TorqueIsValid() Then

            MessageBox.Show("The value entered cannot be greater than " & Max, "X13/Endura Series Motor Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Focus returns to the box so the value is corrected before moving on.
            txtSignal.Focus()

        End If

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' change the cursor
        Me.Cursor = Cursors.WaitCursor

        ' Check if motor is running in PWM Controller
        If App.MotorIsRunningInPWMController Then
            MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Check if motor is running in Airflow 
        If App.MotorIsRunningInAirflowSession Then
            MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Check if motor is running in MacroEditor 
        If App.MotorIsRunningInMacroEditor Then
            MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Check if motor is running in the EVRALIX Spa Controller
        If App.MotorIsRunningInEVRALIXSpaController Then
            MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' Check if the torque value is valid
        If Not TorqueIsValid() Then
            MessageBox.Show("The value entered cannot be greater than " & Max, "endura Series Motor Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSignal.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If Not MotorIsValid() Then
            MessageBox.Show("Either there isn't a motor connected, or the connected motor is not an endura Series motor." & vbNewLine & "Please verify that the following is correct, and then click OK:" & vbNewLine & "     Programming Module cable is connected to computer." & vbNewLine & "     Power is connected to Module." & vbNewLine & "     An endura Series motor is connected.", "Invalid Motor Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Everything is good to go. Disable Test Mode
        If Not App.ComPort.DisableTestModeFlag() Then
            MessageBox.Show("The motor failed to respond to a command. If this issue persists, contact a Northwind representative.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Issue the Rotation Direction command
        If Not App.ComPort.SetRotation(RotationDirection) Then
            MessageBox.Show("The motor failed to respond to a command. If this issue persists, contact a Northwind representative.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Issue the Go command
        If Not App.ComPort.Go(Convert.ToSingle(txtSignal.Text), False) Then
            MessageBox.Show("The motor failed to respond to a command. If this issue persists, contact a Northwind representative.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' keep the COM port in Test Mode AND check the current percent
        pollingTimer.Enabled = True

        ' Finally, set the flag on this screen that a motor is running in the X13 controller
        App.MotorIsRunningInX13Controller = True

        'Enable the Stop Button
        btnStopMotor.Enabled = True
        btnApply.Enabled = True
        btnSend.Enabled = False
        ' Direction is sent only at start, and Apply resends torque alone. The group stays locked
        ' until Stop so the shown direction matches the motor.
        gbRotDir.Enabled = False

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnStopMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopMotor.Click

        ' change the cursor
        Me.Cursor = Cursors.WaitCursor

        ' Check to see if user is running an Airflow Session or Macro Editor too
        If App.MotorIsRunningInAirflowSession Then
            MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf App.MotorIsRunningInMacroEditor Then
            MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf App.MotorIsRunningInEVRALIXSpaController Then
            MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Cancel the polling process
            pollingTimer.Enabled = False

            ' Set the motor to quiet
            With App.ComPort
                ' The motor is stopped before the port is disconnected, so the stop command still
                ' has a connection to go out on.
                .StopMotor(True) : .Disconnect(False)
            End With
        End If

        ' Finally, clear the flag on this screen that a motor is running in the X13 controller
        App.MotorIsRunningInX13Controller = False


        'Disable the Stop Button
        btnStopMotor.Enabled = False
        btnApply.Enabled = False
        btnSend.Enabled = True
        gbRotDir.Enabled = True

        ' Change the cursor back to default mode
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' change the cursor
        Me.Cursor = Cursors.WaitCursor

        ' Resends torque after checking its value, and reports a False return from Go.
        If Not TorqueIsValid() Then
            MessageBox.Show("The value entered cannot be greater than " & Max, "endura Series Motor Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSignal.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If Not App.ComPort.Go(Convert.ToSingle(txtSignal.Text), False) Then
            MessageBox.Show("The motor failed to respond to a command. If this issue persists, contact a Northwind representative.", "endura Series Motor Controller", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' change the cursor
        Me.Cursor = Cursors.Default

    End Sub


    Private Sub rbCCW_CW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCCW.CheckedChanged, rbCW.CheckedChanged
        ' Both buttons raise this event on every change, once for the one cleared and once for the
        ' one set. Reading only rbCW gives the same result whichever event comes last.
        If rbCW.Checked Then
            RotationDirection = CommManager.RotDirs.CW
        Else
            RotationDirection = CommManager.RotDirs.CCW
        End If

    End Sub

    Private Sub mnuLogLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInfoOnly.Click, mnuInfoAndComm.Click, mnuInfoCommAndPolling.Click
        ' The three log levels exclude each other, as on frmMacros.
        mnuInfoOnly.Checked = sender Is mnuInfoOnly
        mnuInfoAndComm.Checked = sender Is mnuInfoAndComm
        mnuInfoCommAndPolling.Checked = sender Is mnuInfoCommAndPolling
    End Sub

End Class
