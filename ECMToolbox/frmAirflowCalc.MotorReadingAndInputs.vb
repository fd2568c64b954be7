' Runs the live motor-read loop of the airflow session form and the handlers that edit and compute
' session data. ReadMotorTimer fires once per Start and calls ReadMotorTimer_Elapsed. That handler
' reads speed, torque and status through MotorController, averages every three accepted samples
' into MotorPoint, plots it, and then re-arms the timer. CommState is a handshake for the port:
' the setpoint and capture handlers wait up to 500 ms for ReadyToSend, set WaitForReply while they
' use the motor, and then set ReadyToSend again. m_readMotorTimerFlag guards the read handler
' against reentry. The remaining handlers copy edited fields into Session.Info, set
' DirtyFlagAirFlow, or save the grid to the object model before running the constant calculations.
Imports System.ComponentModel
Imports EcmMath.ZALVOLOR
Imports ECM_Objects
Imports System.Runtime.InteropServices
Imports ECM_ComPort_IO_Lib.CommManager
Imports ECM_ComPort_IO_Lib
Imports ECM_Toolbox_Exception_Lib
Imports ZALVOLOR.Math
Imports ZALVOLOR.Graphing
Imports FentaFen.reports.ECM_Motors
Imports FentaFen.reports
Imports C1.Win.C1FlexGrid

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    'PRIVATE VARIABLES
    'MEMBER VARIABLES

    Private Sub ReadMotorTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ReadMotorTimer.Elapsed
        ' Static locals keep their values between ticks, so these running sums build up over
        ' accepted samples until three have been counted. They are cleared only when the average
        ' is taken.
        Static SumMotorSpds As Integer
        Static SumMotorTqs As Single
        Static MotorTqCtr As Integer

        Dim MotorSpd As Integer
        Dim MotorPwr As Single
        Dim MotorTq As Single
        Dim MotorActualTq As Single
        Dim flagID As Integer
        Dim CutbackSpdReached As Boolean
        Dim CutbackTempReached As Boolean
        Dim TqDifference As Single
        Dim StartWaitTime As Date

        'if the motor is stopping don't try to read anything
        If m_StoppingMotor Then
            ' On the stopping path, the reentry flag is released without taking the lock and
            ' control passes to TimerStopMotor. Nothing is read and the timer is not re-armed
            ' here.
            Dim inUse As Boolean = m_readMotorTimerFlag.InUse
            m_readMotorTimerFlag.InUse = False
            TimerStopMotor()
            Return
        End If

        'When the timer elapses, stop the timer and disable the timer. This prevents
        '   another timer thread from expiring while the code is executing. Critical
        '   sections of code will include all the code for determining motor state and
        '   communicating with the motor.
        '
        '   The easiest way to stop the expiration from occuring is to disable and stop
        '   the timer while in the event. When we're completely done, stop, disable, and
        '   start the timer, if applicable.

        Dim blnTimerEnabled As Boolean = ReadMotorTimer.Enabled ' Save enabled state

        ' Any exception inside this block closes the port, and the timer restart near the end of
        ' the block is skipped. Polling then stays stopped until other code starts the timer
        ' again.
        Try
            ' Check if our method is already in use by another thread -- if so, exit.
            ' This condition is unlikely to occur unless the read process takes longer than
            ' the interval of the timer, or if ReadMotorTiemr.Enabled is turned on somewhere
            ' else.
            SyncLock m_readMotorTimerFlag
                ' Returning here skips the release after End Try and leaves the flag set by its
                ' current holder. For that reason, every later early Return clears the flag
                ' itself.
                If m_readMotorTimerFlag.InUse Then
                    Return
                Else
                    m_readMotorTimerFlag.InUse = True
                End If
            End SyncLock

            ' Disable and stop the timer so that reentrance isn't a problem
            ReadMotorTimer.Enabled = False
            ReadMotorTimer.Stop()
            ' Readings are taken only while MotorState equals StopMotor, the same state
            ' cfnMtrOpPoint_ValueChanged requires before it sends a setpoint. In any other state
            ' the port is marked free and the timer stays stopped, because the restart exists only
            ' in the Else branch.
            If MotorState <> MotorStates.StopMotor Then
                CommState = CommStates.ReadyToSend
            Else
                'Initially give the motor 1.0 seconds to start before reading from it 
                If StartMotorTime.AddMilliseconds(1000) < Now Then
                    ' These locals are zeroed on each tick, so a branch that reads nothing leaves
                    ' speed and torque at 0.
                    MotorSpd = 0 : MotorPwr = 0.0 : MotorTq = 0.0
                    MotorActualTq = 0.0 : TqDifference = 0.0

                    'Give motor time to react to its new setpoint before commanding a new setupoint
                    StartWaitTime = Now.AddMilliseconds(500)
                    ' Waits up to 500 ms, in 50 ms steps, for the port to be released. The timer
                    ' raises this handler on the form's thread, so no other handler holds the port.
                    Do While CommState <> CommStates.ReadyToSend And Now <= StartWaitTime
                        Threading.Thread.Sleep(50)
                    Loop

                    ' Marks the port busy so the setpoint and capture handlers wait for this read
                    ' to finish.
                    CommState = CommStates.WaitForReply

                    ' read the speed
                    With MotorController
                        ' A motor using the PWM protocol enters this group, but the Select below
                        ' only reads over Single_Wire or Five_Wire. A PWM motor therefore always
                        ' takes Case Else and returns without a reading.
                        If .MotorProductType = UserMemory.ProductTypes.ComfortNXT OrElse
                           .MotorProductType = UserMemory.ProductTypes.VSP OrElse
                           .MotorProductType = UserMemory.ProductTypes.PSC OrElse
                           .Protocol = CommManager.MotorProtocols.PWM Then
                            Dim mr As CommManager.MultipleReadings
                            Select Case .Protocol
                                Case CommManager.MotorProtocols.Single_Wire,
                                     CommManager.MotorProtocols.Five_Wire
                                    ' A single request returns speed and torque together; the
                                    ' status flags come from a second request.
                                    mr = .RequestMultReadings()
                                    flagID = .RequestStatus()
                                ' Unsupported protocol: the port and the reentry flag are released
                                ' and the handler returns before the timer restart, so polling
                                ' stops.
                                Case Else
                                    CommState = CommStates.ReadyToSend
                                    SyncLock m_readMotorTimerFlag
                                        m_readMotorTimerFlag.InUse = False
                                    End SyncLock
                                    Return
                            End Select
                            MotorSpd = mr.Speed
                            MotorTq = mr.Torque
                            MotorActualTq = MotorTq
                            ' The status word is masked bit by bit, and a nonzero result converts
                            ' to True. For example, flagID 17 sets both cutback flags, and 16 sets
                            ' only the speed flag.
                            CutbackSpdReached = flagID And 16 ' Cutback Speed reached
                            CutbackTempReached = flagID And 1 ' Cutback temperature reached
                        ' In this product group readings come only over Modbus, with status,
                        ' torque and speed each fetched by a separate request.
                        ElseIf .MotorProductType = UserMemory.ProductTypes.ECM OrElse
                               .MotorProductType = UserMemory.ProductTypes.X13 OrElse
                               .MotorProductType = UserMemory.ProductTypes.ECM_Plus OrElse
                               .MotorProductType = UserMemory.ProductTypes.ECM_Select OrElse
                               .MotorProductType = UserMemory.ProductTypes.ECM_HV OrElse
                               .MotorProductType = UserMemory.ProductTypes.ECM_Modbus OrElse
                               .MotorProductType = UserMemory.ProductTypes.ECM_Variable Then
                            Select Case .Protocol
                                Case CommManager.MotorProtocols.Modbus
                                    flagID = .RequestStatus()
                                    MotorTq = .RequestTorque()
                                    MotorSpd = .RequestSpeed()
                                Case Else
                                    CommState = CommStates.ReadyToSend
                                    SyncLock m_readMotorTimerFlag
                                        m_readMotorTimerFlag.InUse = False
                                    End SyncLock
                                    Return
                            End Select
                            MotorActualTq = MotorTq
                            CutbackSpdReached = flagID And 16 ' Cutback Speed reached
                            CutbackTempReached = flagID And 1 ' Cutback temperature reached
                        Else
                            ' Any other product type gets speed and status only.
                            Select Case .Protocol
                                Case CommManager.MotorProtocols.Single_Wire,
                                     CommManager.MotorProtocols.Five_Wire
                                    MotorSpd = .RequestSpeed()
                                    flagID = .RequestStatus()

                                Case Else
                                    CommState = CommStates.ReadyToSend
                                    SyncLock m_readMotorTimerFlag
                                        m_readMotorTimerFlag.InUse = False
                                    End SyncLock
                                    Return
                            End Select
                            ' No torque is read for this group. In constant torque mode the
                            ' requested output is used. Otherwise output is derived from speed and
                            ' the demanded airflow fraction, using the current step's original
                            ' constants, and scaled by 100 to a percent. For example, a demand of
                            ' 800 with MaxAirFlow 1600 gives a fraction of 0.5. CutbackTempReached
                            ' is never set for this group.
                            With Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants
                                ' Builds curve constants from the A1 to A4 coefficients of the
                                ' current step's original constants, for use in the conversion
                                ' below.
                                Dim cci As New EcmMath.ZALVOLOR.Math.CurveConstants(.A1, .A2, .A3, .A4, 0.0, False, False)
                                If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.ConstantTorque Then
                                    MotorActualTq = CSng(cfnMtrOpPoint.Value)
                                Else
                                    ' The setpoint is converted to RefUnits before it is divided
                                    ' by MaxAirFlow, which txtMaxAirflow_Validated stores in
                                    ' RefUnits, so both sides of the fraction use the same unit.
                                    MotorActualTq = 100 * EcmMath.ZALVOLOR.Math.AirflowHelper.AirflowToTorque(MotorSpd, (_afUnitConverter.Convert(cfnMtrOpPoint.Value, AirflowUnits, _afUnitConverter.RefUnits) / Session.CurrentSessionStep.MaxAirFlow), cci)
                                End If
                            End With
                            CutbackSpdReached = flagID And 16 ' Cutback Speed reached
                        End If
                    End With

                    ' A positive measured torque takes precedence. In the last product group
                    ' MotorTq stays 0, so the derived MotorActualTq is used. In the other groups
                    ' MotorActualTq equals MotorTq, so a non-positive reading passes through
                    ' unchanged.
                    If MotorTq > 0.0 Then
                        MotorPwr = MotorTq
                    Else
                        MotorPwr = MotorActualTq
                    End If

                    ' A sample is accepted only if speed is positive and output is not negative. A
                    ' rejected sample is neither counted toward the average nor stored in the
                    ' five-sample arrays.
                    If MotorSpd > 0 And MotorPwr >= 0.0 Then
                        SumMotorSpds += MotorSpd
                        SumMotorTqs += MotorPwr 'MotorTq averaged and stored in motor point if required
                        MotorTqCtr += 1
                        ' Every third accepted sample produces an average. For example, speeds of
                        ' 1000, 1010 and 1021 sum to 3031, and 3031 / 3 = 1010.33, which CType
                        ' rounds to 1010.
                        If MotorTqCtr >= 3 Then

                            'Averaging of points used to help avoid data outliers and to keep the graphed
                            'points moving slowly when it is sped up.
                            MotorSpd = CType((SumMotorSpds / MotorTqCtr), Integer)

                            ' The output is averaged the same way. MotorSpd and MotorPwr now hold
                            ' the averages, and these averages, not the raw third sample, go into
                            ' the arrays below.
                            MotorPwr = CType((SumMotorTqs / MotorTqCtr), Single)

                            'while we are averaging here mark the point on the graph
                            MotorTqCtr = 0 : SumMotorSpds = 0 : SumMotorTqs = 0.0
                            MotorPoint.Enabled = True
                            MotorPoint.Speed = System.Math.Round(MotorSpd)
                            MotorPoint.TorquePercent = MotorPwr
                            ' Relative shortfall of the averaged output against the requested
                            ' value. For example, a setpoint of 50 with a measured 45 gives 1 -
                            ' 0.9 = 0.1.
                            TqDifference = 1 - (MotorPwr / cfnMtrOpPoint.Value)

                            ' Later checks override earlier ones, so the priority is Crimson
                            ' (temperature cutback), then Gold (speed cutback), then BlueViolet
                            ' (constant-torque shortfall above 5%), then LimeGreen.
                            MotorPoint.Color = Color.LimeGreen
                            If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.ConstantTorque Then
                                If TqDifference > 0.05 And Not CutbackSpdReached And Not CutbackTempReached Then
                                    MotorPoint.Color = Color.BlueViolet
                                Else
                                    MotorPoint.Color = Color.LimeGreen
                                End If
                            End If
                            If CutbackSpdReached Then
                                MotorPoint.Color = Color.Gold
                            End If
                            If CutbackTempReached Then
                                MotorPoint.Color = Color.Crimson
                            End If

                            ' The motor point is plotted only while the last session step is the
                            ' current one.
                            If Session.CurrentSessionStepIndex = (Session.SessionSteps.Count - 1) Then
                                If MotorPoint.Enabled Then
                                    Dim messages As String
                                    'Update label with current Airflow value
                                    Dim af As Double = _afUnitConverter.Convert(MotorPoint.ActualAirflow,
                                                                                UnitConverter.UnitOfMeasure.ActualAirflow,
                                                                                AirflowUnits)

                                    ' Builds the tooltip text shown with the plotted point.
                                    messages = "Motor Point" & vbNewLine &
                                        "Output(%): " & Me.MotorPoint.TorquePercent.ToString("##0.0") & "%"
                                    ' Requested output and difference lines are added only in
                                    ' constant torque mode when the shortfall exceeds 5%. The
                                    ' example above, 0.1, shows as "10.0%".
                                    If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.ConstantTorque And
                                            TqDifference > 0.05 Then
                                        messages &= vbNewLine & "Requested Output(%): " & cfnMtrOpPoint.Value.ToString("##0.0") & "%" & vbNewLine &
                                            "Difference (%): " & (TqDifference * 100).ToString("##0.0") & "%"
                                    End If
                                    messages &= vbNewLine & "Speed: " & MotorPoint.Speed & vbNewLine &
                                        $"Airflow({UnitConverter.UnitString(AirflowUnits)}): {af.ToString()}"
                                    If CutbackSpdReached Then
                                        messages &= vbNewLine & "Cutback Speed reached"
                                    End If
                                    If CutbackTempReached Then
                                        messages &= vbNewLine & "Cutback Temperature reached"
                                    End If
                                    ' FlashMotorPoint flips on each averaged update, so the point
                                    ' alternates between the selection-indicator style and the
                                    ' drawn style. At the 200 ms interval this happens no sooner
                                    ' than every third tick.
                                    If FlashMotorPoint Then
                                        afgraph.AddPoint(MotorPointKey, MotorPoint, ZALVOLOR.Graphing.Point.StyleOptions.AddSelectionIndicatorOnly, False, False, False, messages)
                                    Else
                                        afgraph.AddPoint(MotorPointKey, MotorPoint, ZALVOLOR.Graphing.Point.StyleOptions.DrawnOnly, False, False, False, messages)
                                    End If
                                    FlashMotorPoint = Not FlashMotorPoint
                                End If
                            End If

                        End If ' end of averaging code

                        'While motor is running store the last 5 points in the array specified by the
                        ' user. So if the user resets the averaging period, the array in the toolbox
                        ' will be pre-loaded with the data required for a smooth transition.

                        SpdArray(SampleCtr Mod 5) = MotorSpd
                        ' SampleCtr Mod 5 treats both arrays as a five-slot ring; for example,
                        ' SampleCtr 7 writes slot 2. CType to Integer rounds output to even, so
                        ' 42.5 is stored as 42 and 43.5 as 44.
                        TqArray(SampleCtr Mod 5) = CType(MotorPwr, Integer)
                        SampleCtr += 1

                        ' If we are calibrating the HS vs. LS then we are in freeze mode. Update the
                        '   HS graph from here.
                        If blnFreezeMode Then
                            ' In constant-speed freeze mode the output is plotted on the
                            ' ActualTorque line; otherwise the speed is plotted on that line.
                            If blnFreezeModeConstantSpeed Then
                                dlgPerfMon.UpdateGraph(MotorPerformanceGraph.LineIndex.ActualTorque,
                                                       MotorPwr)
                            Else
                                dlgPerfMon.UpdateGraph(MotorPerformanceGraph.LineIndex.ActualTorque,
                                                       MotorSpd)
                            End If
                        End If
                    End If

                End If

                ' The port is released whether or not a reading was taken on this tick.
                CommState = CommStates.ReadyToSend

                ReadMotorTimer.Interval = 200	' Give everyone enough time to do their jobs.

                ' blnTimerEnabled was captured before the timer was stopped. Because the timer is
                ' created with AutoReset False, this restart is the only thing that keeps polling
                ' going from this handler.
                If blnTimerEnabled And Not m_StoppingMotor Then 'Don't try to restart if we are stopping
                    ReadMotorTimer.Enabled = True
                    ReadMotorTimer.Start()
                End If
            End If

        Catch ex As Exception
            ' After an exception the port is closed, and the reentry flag is still released below.
            CommManager.Close()             ' This call prevents resource consumption
        End Try

        ' Runs on the normal path and after a caught exception, but not after any of the early
        ' Returns.
        SyncLock m_readMotorTimerFlag
            m_readMotorTimerFlag.InUse = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' Toggles freeze mode. If entering fails, the reason returned in strError is shown and
    ''' ExitFreezeMode puts the form back in normal operation. In every case, UpdateFreezeControl
    ''' runs last.
    ''' </summary>
    Private Sub cmdFreeze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFreeze.Click

        ' Check if there are probelms
        If blnFreezeMode = False Then
            Dim strError As String = ""
            If EnterFreezeMode(strError) = False Then
                MessageBox.Show("There was a problem attempting to enter Freeze Mode. " &
                "The motor will continue to operate normally." & vbNewLine & vbNewLine &
                "Possible cause:" & vbNewLine & strError, "ECM Toolbox - Airflow Characterization - Freeze Mode",
                MessageBoxButtons.OK, MessageBoxIcon.Error)

                ExitFreezeMode()
            End If

        Else
            ExitFreezeMode()

        End If

        Call UpdateFreezeControl()

    End Sub

    Private Sub cfnMtrOpPoint_ValueChanged(ByVal Value As Double) Handles cfnMtrOpPoint.ValueChanged
        ' Any failing statement is skipped and the next one runs. As a result, the port release
        ' and timer restart at the end still run even if sending the setpoint fails.
        On Error Resume Next

        ' See if the motor is already running
        If MotorState <> MotorStates.StopMotor Then Exit Sub

        ' All right, now let's stop the timer
        ReadMotorTimer.Stop()
        ' The timer is stopped before waiting so it cannot start a new read while the setpoint is
        ' being sent.
        ReadMotorTimer.Enabled = False

        ' Allow timer and port to catch up with each other
        Dim dt As Date = CDate((Now.AddMilliseconds(500)))
        Do While CommState <> CommStates.ReadyToSend And Now <= dt
            Threading.Thread.Sleep(50)
        Loop

        ' Claims the port so a read cannot interleave with the setpoint command.
        CommState = CommStates.WaitForReply
        Dim blnSent As Boolean

        ' Give new point to the motor
        With MotorController
            ' In constant torque mode the value is converted to RefTorque. Otherwise it is
            ' converted to ActualAirflow and passed as a Short; Convert.ToInt16 rounds to even, so
            ' 812.5 becomes 812, and out-of-range values fail.
            If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.ConstantTorque Then
                Dim tq As Double = _tqUnitConverter.Convert(cfnMtrOpPoint.Value, TorqueUnits, UnitConverter.UnitOfMeasure.RefTorque)
                blnSent = .SetTorqueDemand(tq)
                ' The action is logged in the ActionsPerformed column of the current grid row only
                ' when the motor accepted the command.
                If blnSent Then grdECMData(grdECMData.Row, ColumnSessionGridCheck.ActionsPerformed) = "Set Torque Demand to " & cfnMtrOpPoint.Value & " using " & .Protocol.ToString
            Else
                Dim af As Double = _afUnitConverter.Convert(cfnMtrOpPoint.Value, AirflowUnits, UnitConverter.UnitOfMeasure.ActualAirflow)
                blnSent = .SetAirFlowDemand(System.Convert.ToInt16(af))
                If blnSent Then grdECMData(grdECMData.Row, ColumnSessionGridCheck.ActionsPerformed) = "Set Air Flow Demand to " & cfnMtrOpPoint.Value & " using " & .Protocol.ToString
            End If
        End With

        CommState = CommStates.ReadyToSend

        ' Now let's start the timer back up
        ReadMotorTimer.Start()
        ReadMotorTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies the latest averaged MotorPoint into the current grid row. No new motor reading is
    ''' taken, then the grid is saved to the object model.
    ''' </summary>
    Private Sub cmdCaptureData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaptureData.Click

        ' Check if the row is enabled
        If grdECMData.Item(grdECMData.Row, 1) = False Then
            MsgBox("Data cannot be captured if the grid row is disabled.", MsgBoxStyle.OkOnly, "Capture Data Error")
            Exit Sub
        End If

        ' Check if we have data
        If grdECMData.Item(grdECMData.Row, 7) > 0 Then
            If MsgBox("Data already exists." & vbNewLine & _
                "Are you sure you want to overwrite it?", MsgBoxStyle.YesNo, "Capture Data Warning") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Collect data and save it to the object model
        ' Allow timer and port to catch up with each other
        Dim dt As Date = Now.AddMilliseconds(500)
        ' Waits up to 500 ms for a running read to release the port, and only then stops the
        ' timer.
        Do While CommState <> CommStates.ReadyToSend And Now <= dt
            Threading.Thread.Sleep(50)
        Loop

        ReadMotorTimer.Stop()
        ReadMotorTimer.Enabled = False
        CommState = CommStates.WaitForReply

        If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.ConstantTorque Then
            ' Output percent goes into column 4 in both modes. Only the airflow mode also records
            ' the setpoint in column 5.
            grdECMData.Item(grdECMData.Row, 4) = MotorPoint.TorquePercent.ToString("0.0")
        Else
            grdECMData.Item(grdECMData.Row, 4) = MotorPoint.TorquePercent.ToString("0.0")
            grdECMData.Item(grdECMData.Row, 5) = cfnMtrOpPoint.Value
        End If
        grdECMData.Item(grdECMData.Row, 7) = MotorPoint.Speed
        ' The grid is written to the object model first so that UpdateUI shows the new capture.
        Call SaveDataToObjModel()
        Call UpdateUI() ' Update the user interface

        ' The timer is restarted at 200 ms. If the motor is not in its running state, the read
        ' handler frees the port and does not re-arm.
        ReadMotorTimer.Interval = 200
        ReadMotorTimer.Enabled = True
        ReadMotorTimer.Start()
        CommState = CommStates.ReadyToSend
        DirtyFlagAirFlow = True

    End Sub

    ''' <summary>
    ''' Each Validated handler below copies one field into the session's Info and marks the airflow
    ''' session dirty. Validated runs only after validation has not been cancelled.
    ''' </summary>
    Private Sub txtName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.Validated
        mSession.Info.Name = txtName.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtSerialNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerialNumber.Validated
        mSession.Info.SerialNumber = txtSerialNumber.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtSystemID_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSystemID.Validated
        mSession.Info.SystemID = txtSystemID.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtBlowerID_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBlowerID.Validated
        mSession.Info.BlowerID = txtBlowerID.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtOutletDuct_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutletDuct.Validated
        Session.Info.OutletDuctDims = txtOutletDuct.Text
        DirtyFlagAirFlow = True
    End Sub


    Private Sub txtBlowerScroll_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBlowerScroll.Validated
        Session.Info.BlowerScrollDesc = txtBlowerScroll.Text
        DirtyFlagAirFlow = True
    End Sub


    Private Sub txtWheel_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWheel.Validated
        Session.Info.WheelSize = txtWheel.Text
        DirtyFlagAirFlow = True
    End Sub


    Private Sub txtBlowerChar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBlowerChar.Validated
        Session.Info.BlowerCharData = txtBlowerChar.Text
        DirtyFlagAirFlow = True

    End Sub
    Private Sub cboHorsepower_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHorsepower.SelectedValueChanged

        ' UpdateUI runs here as well, so the form reflects the new horsepower immediately.
        Session.Info.Horsepower = Horsepower
        UpdateUI()
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtVoltage_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVoltage.Validated
        Session.Info.Voltage = txtVoltage.Text
        DirtyFlagAirFlow = True
    End Sub

    ''' <summary>
    ''' ValidCutbackSpeed returns its message through tmp. Cancelling keeps focus in the box, and
    ''' the text is selected so the user can retype it.
    ''' </summary>
    Private Sub txtCutbackSpeed_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCutbackSpeed.Validating
        Dim tmp As String = String.Empty
        If Not ValidCutbackSpeed(txtCutbackSpeed.Text, tmp) Then
            e.Cancel = True
            txtCutbackSpeed.Select(0, txtCutbackSpeed.Text.Length)
            ErrorProvider1.SetError(txtCutbackSpeed, tmp)

        End If
    End Sub

    Private Sub txtCutbackSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCutbackSpeed.Validated
        Session.Info.CutbackSpeed = txtCutbackSpeed.Text
        DirtyFlagAirFlow = True
        ' Clears the message set during Validating, since this handler runs only after the value
        ' passed.
        ErrorProvider1.SetError(txtCutbackSpeed, "")
    End Sub

    Private Sub cboCutbackSlope_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCutbackSlope.SelectedValueChanged
        Try
            ' The combo's index is cast straight to the enum, so the item order must match the
            ' enum order. Errors are ignored, and the dirty flag is set even when the assignment
            ' fails.
            Session.Info.CutbackSlope = CType(cboCutbackSlope.SelectedIndex, ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions)
        Catch ex As Exception
            'The above can error if we are loading and effectely the Info.CutbackSlop is set twice
        End Try
        DirtyFlagAirFlow = True
    End Sub


    Private Sub cboRotation_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotation.SelectedValueChanged

        Try
            ' Session can be Nothing while the form is loading, and then only the dirty flag is
            ' set.
            If Session IsNot Nothing Then _
                Session.Info.DirectionOfRotation = CType(cboRotation.SelectedIndex, ECM_Objects.ZALVOLOR.Airflow.SessionInfo.DirectionOfRotationOptions)
        Catch ex As Exception
            'The above can error if we are loading and effectely the Info.DirectionOfRotation is set twice
        End Try
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtMotormodel_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMotorModel.Validated
        Session.Info.MotorModelNumber = txtMotorModel.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub tabSession_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabSession.SelectedIndexChanged
        If (Session IsNot Nothing) AndAlso (Session.Info IsNot Nothing) Then
            ' Shows the name and model number joined by "~".
            lblSessionInfo.Text = Session.Info.Name & "~" & Session.Info.MotorModelNumber
        End If
    End Sub

    ''' <summary>
    ''' Chooses the fit by AlgorithmVersion: 3 uses QuickCharacterization, 2 uses CCFM2, and
    ''' anything else uses RunOpt in manual chi-squared mode. Versions 2 and 3 clear blnRunManual
    ''' when the inputs are not ready. Only the RunOpt path follows with a refresh, and only if
    ''' blnRunManual is set.
    ''' </summary>
    Private Sub cmdAutoFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutoFit.Click

        SaveDataToObjModel()

        If (Session.Info.AlgorithmVersion = 3) Then
            If Not InputsReadyForMathOptimization() Then
                blnRunManual = False
                Exit Sub
            End If
            ' Auto fit passes False as the second argument, while the refresh handler passes True
            ' for the same call.
            If Not AirflowCharacterization.QuickCharacterization.CalculateConstants(Session, False) Then
                MessageBox.Show("Unable to determine valid constants. Verify data is valid.", "Data Error", MessageBoxButtons.OK)
                Exit Sub
            End If

            UpdateUI()

        ElseIf (Session.Info.AlgorithmVersion = 2) Then
            If Not InputsReadyForMathOptimization() Then
                blnRunManual = False
                Exit Sub
            End If
            If Not AirflowCharacterization.CCFM2.CalculateConstants(Session, False) Then
                MessageBox.Show("Unable to determine valid constants. Verify data is valid.", "Data Error", MessageBoxButtons.OK)
                Exit Sub
            End If

            UpdateUI()

        Else
            RunOpt(ECM_Objects.ZALVOLOR.Airflow.Optimization.CalculationModeOptions.Manual_Chi_Squared,
                   True, True) ' Use manual blower data

            UpdateUI()
            If blnRunManual Then
                cmdRefresh_Click(Me, New System.EventArgs)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same version dispatch as auto fit but passes True (or Manual_CCFM for RunOpt). The
    ''' results are not checked, and UpdateUI always runs.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click

        SaveDataToObjModel()

        If (Session.Info.AlgorithmVersion = 3) Then
            AirflowCharacterization.QuickCharacterization.CalculateConstants(Session, True)
        ElseIf (Session.Info.AlgorithmVersion = 2) Then
            AirflowCharacterization.CCFM2.CalculateConstants(Session, True)
        Else
            RunOpt(ECM_Objects.ZALVOLOR.Airflow.Optimization.CalculationModeOptions.Manual_CCFM,
                    True, True)
        End If
        UpdateUI()

    End Sub

    Private Sub cmdAnalyzePoints_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnalyzePoints.Click

        ' Grid data is saved first so that the analysis works on the current entries.
        SaveDataToObjModel()
        AnalyzeDataPoints(True)
        UpdateUI()

    End Sub

    Private Sub txtDescription_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.Validated
        Session.Info.GeneralDescription = txtDescription.Text
        DirtyFlagAirFlow = True
    End Sub

    Private Sub txtMaxAirflow_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMaxAirflow.Validating
        ' Later code reads the value with Short.Parse, so it must be a whole number above 0 that fits a Short.
        Dim maxAirflow As Short
        ' For example, "1600" passes, while "0", "12.5" and "40000" fail because 40000 is above
        ' the Short maximum of 32767.
        If Not Short.TryParse(txtMaxAirflow.Text, maxAirflow) OrElse maxAirflow <= 0 Then
            e.Cancel = True
            txtMaxAirflow.Select(0, txtMaxAirflow.Text.Length)
            ErrorProvider1.SetError(txtMaxAirflow, "The Max Airflow value is invalid.  Please provide a valid value.")
        Else
            ErrorProvider1.SetError(txtMaxAirflow, "")
        End If
    End Sub

    Private Sub txtMaxAirflow_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxAirflow.Validated
        ' The entered value is converted to RefUnits and stored both as the converter's maximum
        ' and as the step's MaxAirFlow. The read handler later divides the airflow setpoint by
        ' this value.
        _afUnitConverter.MaxValue = _afUnitConverter.Convert(Double.Parse(txtMaxAirflow.Text), AirflowUnits, _afUnitConverter.RefUnits)
        Session.CurrentSessionStep.MaxAirFlow = _afUnitConverter.MaxValue
        _maxAirflowCopyTxt.Text = txtMaxAirflow.Text
        ' Called after the new maximum is stored, so the setpoint range reflects it.
        SetMtrOpPointRange()
        DirtyFlagAirFlow = True
    End Sub

    Private Sub btnKfix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKfix.Click

        Dim kfixer As New ECM_Objects.ZALVOLOR.Airflow.SessionFileManager
        Dim openFile As New OpenFileDialog
        Dim filename As String = ""
        If openFile.ShowDialog = DialogResult.OK Then
            filename = openFile.FileName
            DirtyFlagAirFlow = True
            ' The imported file replaces the whole Session. If the dialog is cancelled, nothing
            ' changes.
            Session = kfixer.Import_KFixFile(filename)
            UpdateUI()
        End If

    End Sub

    Private Sub frmAirflowCalc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each of the four checks below shows its own warning, so up to four messages can appear,
        ' and loading continues after them.
        If Globals.App.MotorIsRunningInMacroEditor Then

            MessageBox.Show("It appears that the connected motor is already running in the Group/Macro Editor, and therefore it will not be able to run in the Airflow Session." & vbNewLine &
                "Stop the running motor first before attempting to run it in the Airflow Session.",
                "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
        If Globals.App.MotorIsRunningInEVRALIXSpaController Then

            MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller, and therefore it will not be able to run in the Airflow Session." & vbNewLine &
                "Stop the running motor first before attempting to run it in the Airflow Session.",
                "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If Globals.App.MotorIsRunningInPWMController Then

            MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller, and therefore it will not be able to run in the Airflow Session." & vbNewLine &
                "Stop the running motor first before attempting to run it in the Airflow Session.",
                "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
        If Globals.App.MotorIsRunningInX13Controller Then

            MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller, and therefore it will not be able to run in the Airflow Session." & vbNewLine &
                "Stop the running motor first before attempting to run it in the Airflow Session.",
                "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If


        ' Index 1 is preselected, and the selector is shown only to internal-use licenses.
        cboOptMethod.SelectedIndex = 1  'CCFM I or CCFM 2
        cboOptMethod.Visible = False
        If Globals.App.License.InternalUse Then
            cboOptMethod.Visible = True
        End If

        DirtyFlagAirFlow = False
        cmdCaptureData.Enabled = False

        ' Check if there is no horsepower
        If cboHorsepower.SelectedIndex < 0 And cboHorsepower.Items.Count > 0 Then
            ' Stores the index as the horsepower option, so the combo's item order must match the
            ' enum.
            cboHorsepower.SelectedIndex = 0 ' Selects the first horespower so that something is always selected.
            Session.Info.Horsepower = CType(cboHorsepower.SelectedIndex, ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions)
        End If

        ' Check if there is no rotation
        If cboRotation.SelectedIndex < 0 Then
            ' As with horsepower, the index maps directly to the rotation enum.
            cboRotation.SelectedIndex = 1 ' Selects counter-clockwise (CCW)
            Session.Info.DirectionOfRotation = CType(cboRotation.SelectedIndex, ECM_Objects.ZALVOLOR.Airflow.SessionInfo.DirectionOfRotationOptions)
        End If

        ' Set up the timers
        ReadMotorTimer = New Timers.Timer(200)
        ' With SynchronizingObject set to the form, Elapsed runs on the form's thread. AutoReset
        ' False makes each Start fire once, which is why the read handler re-arms the timer
        ' itself.
        ReadMotorTimer.SynchronizingObject = Me
        ReadMotorTimer.AutoReset = False
        ' The timer stays off here, so no reading starts until other code enables it.
        ReadMotorTimer.Enabled = False
        ReadMotorTimer.Stop()

        ' Starts with the port free so that the first setpoint or read does not wait.
        CommState = CommStates.ReadyToSend
        tvSession.ExpandAll()

        'Disable this button until a valid set of constants are found
        cmdCopyToActive.BackColor = InvalidCalcdConstantsButtonColor
        ' The button stays disabled with the invalid color until valid constants exist.
        cmdCopyToActive.Enabled = False

    End Sub
End Class
