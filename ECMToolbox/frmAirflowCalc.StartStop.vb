' Handles the form's single start/stop button for an airflow characterization run. A click while
' the motor runs only stops it; otherwise the handler checks the detected motor type against the
' selected product type, pauses ReadMotorTimer and sets CommState, validates the active grid row
' for the session's operating mode, and maps the session's direction and cutback slope to
' controller values. It then creates and verifies a motor controller, sends configuration and
' either a torque demand or an airflow demand, and starts the motor. Only a successful start sets
' MotorState to running and restarts the timer, and that routes the next click to the stop path.
' MotorState, CommState, ReadMotorTimer and the grid are shared with other members of this partial
' class.
Imports ECM_ComPort_IO_Lib
Imports ECM_ComPort_IO_Lib.Globals
Imports ECM_Objects

Imports ECM_ComPort_IO_Lib.CommManager
Imports ECM_ComPort_IO_Lib.UserVariable

Imports System.Drawing.Printing

Imports System.Math
Imports System.Text

Imports System.ComponentModel
Imports ECM_ComPort_IO_Lib.RS485_Comm
Imports RegalBeloit.Reports
Imports ECM_ComPort_IO_Lib.MotorControl
Imports ECM_Objects.MotorLibrary
Imports ECM_Objects.Structures
Imports ECM_ComPort_IO_Lib.MotorControlTM
Imports System.Runtime.InteropServices
Imports ECM_Objects.ZALVOLOR.Airflow
Imports ECM_Objects.UserMemory

Partial Public Class frmAirflowCalc

#Region "Properties"


#End Region

    Private Sub cmdStartStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStartStop.Click

        Dim detectedType As ProductTypes
        Dim detectedValue1 As Short
        Dim detectedValue2 As Short
        ' When CheckIsRunning returns True the Then branch is empty, so the click does nothing: no
        ' stop, no detection and no start.
        If CheckIsRunning() Then
        Else
            ' A selection is required because its text is compared further down with the name
            ' registered for the detected motor type.
            If cboMotorProductType.SelectedItem Is Nothing Then
                MessageBox.Show("The Motor Product Type from the drop-down list must be selected prior to starting this test.", "Motor Product Type not Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            Else
                Try
                    ' The disabled button raises no further Click events while this handler works;
                    ' the Catch below enables it again.
                    cmdStartStop.Enabled = False
                    ' A click while running only stops the motor and re-fires LeaveCell/EnterCell
                    ' so the grid reflects the stop. It returns before any detection. An exception
                    ' on this path is shown and the button enabled again, so the stop can be tried
                    ' again; the start sequence below does not run.
                    If MotorState = MotorStates.running Then
                        StopMotor()
                        grdECMData_LeaveCell(sender, e)
                        grdECMData_EnterCell(sender, e)
                        Exit Sub
                    End If
                Catch ex As Exception
                    cmdStartStop.Enabled = True
                    MessageBox.Show(ex.Message, "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try


                ' The detected product type is read from detectedType afterwards; detectedValue1
                ' and detectedValue2 are not used again in this handler.
                Globals.App.ComPort.DetermineMPT(detectedType, detectedValue1, detectedValue2, True)

                ' Three gates follow in order: the type must be known, it must have an entry in
                ' MotorTypeDictionary, and that entry's Name must equal the combo box text
                ' exactly.
                If (detectedType = ProductTypes.UnknownProductType) Then
                    MessageBox.Show("Could not determine the type of motor connected. Please check your connections and try again.", "Motor Type Unknown", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If Not Globals.MainForm.MotorTypeDictionary.ContainsKey(detectedType) Then
                    MessageBox.Show("The type of motor connected does not support airflow characterization.", "Airflow Characterization not Supported", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    If Not Globals.MainForm.MotorTypeDictionary(detectedType).Name = cboMotorProductType.SelectedItem.ToString Then
                        MessageBox.Show("The connected motor does not match the selection from the Motor Product Type.", "Motor Selection Inconsistency", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                ' The sample counter is reset before anything is sent to the motor for the new
                ' run.
                SampleCtr = 0

                ' Runs before validation and before cfnMtrOpPoint.Value is assigned in either mode
                ' branch further down.
                SetMtrOpPointRange()

                'FOR PREALPHA-9
                Cursor = Cursors.WaitCursor
                ' This polls for up to 500 ms for the communication state to become ReadyToSend,
                ' sleeping 50 ms per pass, or about ten passes at most. On timeout it continues
                ' anyway. The UI thread is blocked while it waits, so the wait cursor is set
                ' first.
                Dim StartTime As Date = Now().AddMilliseconds(500)
                Do Until CommState = CommStates.ReadyToSend Or (Date.Compare(Now(), StartTime)) > 0
                    System.Threading.Thread.Sleep(50)
                Loop

                ' The timer is stopped and CommState is set to WaitForReply before any further
                ' motor traffic. Most failure exits below set it back to ReadyToSend and call
                ' StopMotor. The timer is restarted only on the success path at the end.
                ReadMotorTimer.Stop()
                ReadMotorTimer.Enabled = False
                CommState = CommStates.WaitForReply

                ' Column 1 of the active row holds its enabled flag; a row marked False cannot be
                ' run.
                If grdECMData(grdECMData.Row, 1) = False Then
                    Cursor = Cursors.Default
                    CommState = CommStates.ReadyToSend
                    StopMotor()
                    MsgBox("Cannot start motor if the grid row is disabled.", MsgBoxStyle.Critical, "Start Motor Error")
                    Exit Sub
                End If


                'Code change  7/6/2011
                'check to make sure constant values are valid again - since user can change the values in the botoom of the grid while motor is running
                'also check CCFM to make sure target airflow value is between 1 and MAXCFM
                If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.CCFM Then
                    ' CCFM mode needs a numeric Max Airflow above 0. The row's target airflow must
                    ' be a number within 1 to Max Airflow inclusive. With Max Airflow 1200,
                    ' targets of 0 or 1201 are rejected and 1, 600.5 or 1200 pass.
                    If IsNumeric(txtMaxAirflow.Text) AndAlso CDbl(txtMaxAirflow.Text) > 0 Then
                        'Make sure airflow value is filled and between 1 and MAXCFM
                        If Not grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetAirflowCCFM) Is Nothing AndAlso IsNumeric(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetAirflowCCFM)) = True AndAlso CDbl(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetAirflowCCFM)) >= 1 AndAlso CDbl(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetAirflowCCFM)) <= Short.Parse(txtMaxAirflow.Text) Then

                            ' Algorithm versions 2 and 3 use the seven-value ActiveConstants2 set
                            ' (A0 to A6); all other versions use the four-value ActiveConstants
                            ' set (A1 to A4). The same split decides which SetBlowerConstants
                            ' overload is called further down.
                            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                                'TEST:  using airflow constnats 2 : 53-56
                                If CheckMotorConstants(New Double() {ActiveConstants2.ConstantA0, ActiveConstants2.ConstantA1, ActiveConstants2.ConstantA2, ActiveConstants2.ConstantA3, ActiveConstants2.ConstantA4, ActiveConstants2.ConstantA5, ActiveConstants2.ConstantA6}) = False Then
                                    Cursor = Cursors.Default
                                    CommState = CommStates.ReadyToSend
                                    StopMotor()
                                    MessageBox.Show("The Active Constants are invalid.  Please provide valid values and try again.", "Active Constants Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Else
                                ' The four-constant check for older algorithm versions has the
                                ' same failure handling as the seven-constant branch.
                                If CheckMotorConstants(ActiveConstants.ConstantA1, ActiveConstants.ConstantA2, ActiveConstants.ConstantA3, ActiveConstants.ConstantA4) = False Then
                                    Cursor = Cursors.Default
                                    CommState = CommStates.ReadyToSend
                                    StopMotor()
                                    MessageBox.Show("The Active Constants are invalid.  Please provide valid values and try again.", "Active Constants Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' This branch is reached when the target cell is empty, not numeric,
                            ' or outside 1 to Max Airflow.
                            Cursor = Cursors.Default
                            CommState = CommStates.ReadyToSend
                            StopMotor()
                            MsgBox("The Target Airflow value in the active grid row must be between 1 and the Max Airflow value.", MsgBoxStyle.Critical, "Airflow Value Error")
                            Exit Sub
                        End If
                    Else
                        ' This branch is reached when Max Airflow is not numeric or is 0 or below.
                        Cursor = Cursors.Default
                        CommState = CommStates.ReadyToSend
                        StopMotor()
                        MsgBox("The Max Airflow value is invalid.  Please provide a valid value and try again.", MsgBoxStyle.Critical, "Max Airflow Error")
                        Exit Sub
                    End If
                Else
                    ' Every non-CCFM mode validates the torque percent. OrElse stops at the first
                    ' failing test, so an empty or non-numeric cell is rejected before any numeric
                    ' comparison. Values above 0 up to 100 pass: 0 and 100.1 fail, while 0.5 and
                    ' 100 pass.
                    If grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent) Is Nothing OrElse IsNumeric(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent)) = False OrElse grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent) <= 0 OrElse grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent) > 100 Then
                        Cursor = Cursors.Default
                        CommState = CommStates.ReadyToSend
                        StopMotor()
                        MsgBox("The Airflow(%) value in the currently active grid row must be between 1 and 100.", MsgBoxStyle.Critical, "Torque Value Error")
                        Exit Sub
                    End If
                End If

                Dim rotationdir As RotDirs
                ' The session's direction is mapped to the controller's RotDirs. An unrecognized
                ' value aborts before any controller is created.
                Select Case Session.Info.DirectionOfRotation
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.DirectionOfRotationOptions.Clockwise
                        rotationdir = RotDirs.Clockwise
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.DirectionOfRotationOptions.CounterClockwise
                        rotationdir = RotDirs.Counterclockwise
                    Case Else
                        Cursor = Cursors.Default
                        CommState = CommStates.ReadyToSend
                        StopMotor()
                        MessageBox.Show("Direction of rotation is not recognized.  Please provide a valid direction of rotation and try again.", "Rotation Direction Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select

                ' CShort throws OverflowException for a value outside the Short range, and no
                ' handler surrounds this line.
                Dim cutBackSpd As Short = CShort(Session.Info.CutbackSpeed)

                Dim slope As PercentCutBackSlope
                ' Each session slope option maps to exactly one PercentCutBackSlope member. An
                ' option added to CutbackSlopeOptions without a Case here falls into Case Else and
                ' aborts the start.
                Select Case Session.Info.CutbackSlope
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_16ms1
                        slope = PercentCutBackSlope._CutBackSlope_Slow_16ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_32ms1
                        slope = PercentCutBackSlope._CutBackSlope_Med_32ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_64ms1
                        slope = PercentCutBackSlope._CutBackSlope_Fast_64ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_4ms1
                        slope = PercentCutBackSlope._CutBackSlope_001_004ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_2ms1
                        slope = PercentCutBackSlope._CutBackSlope_002_002ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_3ms1
                        slope = PercentCutBackSlope._CutBackSlope_004_003ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_6ms1
                        slope = PercentCutBackSlope._CutBackSlope_016_006ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_7ms1
                        slope = PercentCutBackSlope._CutBackSlope_032_007ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_8ms1
                        slope = PercentCutBackSlope._CutBackSlope_064_008ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_128ms1
                        slope = PercentCutBackSlope._CutBackSlope_1024_128ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_256ms1
                        slope = PercentCutBackSlope._CutBackSlope_1024_256ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_250ms1
                        slope = PercentCutBackSlope._CutBackSlope_1000_250ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_20ms1
                        slope = PercentCutBackSlope._CutBackSlope_128_020ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_35ms1
                        slope = PercentCutBackSlope._CutBackSlope_700_035ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_30ms1
                        slope = PercentCutBackSlope._CutBackSlope_500_030ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_31ms1
                        slope = PercentCutBackSlope._CutBackSlope_600_031ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_44ms1
                        slope = PercentCutBackSlope._CutBackSlope_004_044ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_5ms1
                        slope = PercentCutBackSlope._CutBackSlope_008_005ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_60ms1
                        slope = PercentCutBackSlope._CutBackSlope_900_060ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_12ms1
                        slope = PercentCutBackSlope._CutBackSlope_032_012ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_73ms1
                        slope = PercentCutBackSlope._CutBackSlope_008_073ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_94ms1
                        slope = PercentCutBackSlope._CutBackSlope_2000_094ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_93ms1
                        slope = PercentCutBackSlope._CutBackSlope_1500_093ms1
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.CutbackSlopeOptions.Slope_95ms1
                        slope = PercentCutBackSlope._CutBackSlope_2500_095ms1
                    Case Else
                        Cursor = Cursors.Default
                        CommState = CommStates.ReadyToSend
                        StopMotor()
                        MessageBox.Show("Cutback Slope is not recognized.  Please provide a valid cutback slope and try again.", "Cutback Slope Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select

                Try
                    ' The controller is built from the session's MotorProductType, not from
                    ' detectedType. Only CommException is caught here; any other exception leaves
                    ' the handler.
                    MotorController = MotorControl.CreateInstance(Globals.App.ComPort, Session.Info.MotorProductType)
                Catch ex As ECM_Toolbox_Exception_Lib.CommException
                    Cursor = Cursors.Default
                    CommState = CommStates.ReadyToSend
                    StopMotor()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Communications Error")
                    Exit Sub
                End Try

                'add code 6/22/2012

                If (MotorController.Is2P5Motor) Then
                    ' A 2.5 motor gets fixed label text instead of an image update.
                    lblMotorType.Text = "ThinkTank 2.5"
                Else
                    ' A controller that cannot report its product type shows the NoCommModule
                    ' image.
                    If MotorController.MotorProductType <> ProductTypes.UnknownProductType Then
                        UpdateImage(MotorController.MotorProductType)
                    Else
                        UpdateImage(ProductTypes.NoCommModule)
                    End If
                End If


                ' For an Unknown or ProgrammableHVAC protocol, an identified motor must belong to
                ' MotorFamily_5P0 or the port is closed and the start aborted. A motor that is not
                ' identified passes through unchecked.
                If (MotorController.Protocol = MotorProtocols.Unknown OrElse MotorController.Protocol = MotorProtocols.ProgrammableHVAC) Then
                    'Check that the Motor Product Type selected from the user is consistent with the motor found on the rs-485 connection
                    If MotorController.IsMotorIdentified Then
                        If Not ECM_Objects.Globals.MotorFamily_5P0.Contains(MotorController.MotorProductType) Then
                            Cursor = Cursors.Default
                            ECM_ComPort_IO_Lib.CommManager.Close()
                            MessageBox.Show("Cannot continue. This product must first be programmed in EVRALIX operating mode", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                Else
                    'get control revision number
                    ControlRevision = MotorController.RequestControllerRevision()
                    ' The revision, type and serial number read here are the inputs to the
                    ' IsRBCECMMotor check below.
                    ControlType = MotorController.RequestControllerType()
                    SerialNumber = MotorController.RequestSerialNumber()

                    ' When verification fails, the port is closed first. With an internal license,
                    ' answering Yes lets execution fall through to Initialize; any other answer,
                    ' or any other license, ends the handler.
                    If Not MotorController.IsRBCECMMotor(CStr(ControlRevision), SerialNumber, CStr(ControlType)) Then
                        Cursor = Cursors.Default
                        ECM_ComPort_IO_Lib.CommManager.Close()
                        If Globals.App.License.InternalUse Then
                            If MessageBox.Show("Cannot verify that this is a genuine ZalroLia ECM motor.  Internal license detected. Would you like to continue?", "Communications or Motor Error", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("Cannot verify that this is a genuine ZalroLia ECM motor.  Please verify connections and ensure a genuine ZALVOLOR motor is connected.", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If

                ' Initialization comes first. Rotation, cutback speed and cutback slope are then
                ' sent before the mode-specific demand, and StartMotor comes last.
                MotorController.Initialize()
                MotorController.SetRotation(rotationdir)

                MotorController.SetCutbackSpeed(cutBackSpd)
                MotorController.SetCutbackSlope(slope)
                ' CFM mode drives the motor by torque demand. Every other mode, including CCFM,
                ' drives it by airflow demand with blower constants.
                If (Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.CFM) Then
                    'Added 01/10/2013
                    Try
                        ' If the conversion or the call throws, the session's MaxAirFlow is
                        ' overwritten with 0 and sent again. For example, 40000 exceeds
                        ' Short.MaxValue, CShort throws OverflowException, and 0 is stored and
                        ' sent. The retry has no handler of its own.
                        MotorController.SetMaxAirFlow(CShort(Session.CurrentSessionStep.MaxAirFlow))
                    Catch ex As Exception
                        Session.CurrentSessionStep.MaxAirFlow = 0
                        MotorController.SetMaxAirFlow(CShort(Session.CurrentSessionStep.MaxAirFlow))
                    End Try
                    ' In torque mode, fixed constants of 1 are sent instead of the session's
                    ' active constants.
                    MotorController.SetBlowerConstants(1, 1, 1, 1)

                    ' The grid percent is shown on cfnMtrOpPoint as entered. It is then passed
                    ' through _tqUnitConverter with TorqueUnits and Percent, and sent as a Single.
                    Dim percentTorque As Double = CDbl(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent))
                    cfnMtrOpPoint.Value = percentTorque

                    MotorController.SetTorqueDemand(CSng(_tqUnitConverter.Convert(percentTorque, TorqueUnits, UnitConverter.UnitOfMeasure.Percent)))
                    ' The ActionsPerformed cell records the grid value as typed and the controller
                    ' protocol name.
                    grdECMData(grdECMData.Row, ColumnSessionGridCheck.ActionsPerformed) = "Set Torque Demand to " & grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetMotorTorquePercent) & ", " & MotorController.Protocol.ToString

                Else
                    ' Unlike the CFM branch, this call has no fallback, so an out-of-range
                    ' MaxAirFlow throws here.
                    MotorController.SetMaxAirFlow(CShort(Session.CurrentSessionStep.MaxAirFlow))

                    If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                        ' This requires the controller from CreateInstance to be a MotorControlTM;
                        ' any other type makes DirectCast throw InvalidCastException.
                        Dim mcTM As MotorControlTM = DirectCast(CObj(MotorController), MotorControlTM)
                        Dim IsCCFM2 As Boolean = mcTM.IsCCFM2Supported

                        ' Support for the newer algorithm is checked before the seven constants
                        ' are sent, so an unsupported product gets a message that tells it apart
                        ' from a send failure.
                        If IsCCFM2 = False Then
                            Cursor = Cursors.Default
                            CommState = CommStates.ReadyToSend
                            StopMotor()
                            MessageBox.Show("Unable to send constants. Ensure product supports this algorithm before checking connections.", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        ' The seven constants are narrowed to Single and sent with the product
                        ' type as text. A False return aborts the start.
                        If (MotorController.SetBlowerConstants(CSng(ActiveConstants2.ConstantA0), CSng(ActiveConstants2.ConstantA1), CSng(ActiveConstants2.ConstantA2), CSng(ActiveConstants2.ConstantA3), CSng(ActiveConstants2.ConstantA4), CSng(ActiveConstants2.ConstantA5), CSng(ActiveConstants2.ConstantA6), CStr(Session.Info.MotorProductType)) = False) Then
                            Cursor = Cursors.Default
                            CommState = CommStates.ReadyToSend
                            StopMotor()
                            MessageBox.Show("Unable to send constants. Check connections and try again.", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Else

                        ' The four-constant overload is used for algorithm versions other than 2
                        ' and 3, with the same abort on a False return.
                        If (MotorController.SetBlowerConstants(ActiveConstants.ConstantA1, ActiveConstants.ConstantA2, ActiveConstants.ConstantA3, ActiveConstants.ConstantA4) = False) Then
                            Cursor = Cursors.Default
                            CommState = CommStates.ReadyToSend
                            StopMotor()
                            MessageBox.Show("Unable to send constants. Check connections and try again.", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                    ' This target was already checked to lie between 1 and Max Airflow in the CCFM
                    ' validation above.
                    Dim dblCCFM As Double = CDbl(grdECMData(grdECMData.Row, ColumnSessionGridCheck.TargetAirflowCCFM))
                    cfnMtrOpPoint.Value = dblCCFM

                    ' The value is passed through _afUnitConverter with AirflowUnits and CFM, then
                    ' narrowed with CShort, which rounds halves to even. If the conversion returns
                    ' the value unchanged, 600.5 becomes 600 and 601.5 becomes 602.
                    MotorController.SetAirFlowDemand(CShort(_afUnitConverter.Convert(dblCCFM, AirflowUnits, UnitConverter.UnitOfMeasure.CFM)))
                    ' Unlike the torque branch, this logs the parsed Double rather than the raw
                    ' cell text.
                    grdECMData(grdECMData.Row, ColumnSessionGridCheck.ActionsPerformed) = "Set Air Flow Demand to " & CType(dblCCFM, String) & ", " & MotorController.Protocol.ToString
                End If

                ' A refused start goes through the same cleanup as the other failures, and the run
                ' state is not set.
                If MotorController.StartMotor() = False Then
                    Cursor = Cursors.Default
                    CommState = CommStates.ReadyToSend
                    StopMotor()
                    MessageBox.Show("Motor would not start.  Please check connections and try again.", "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' These settings are made only after a confirmed start. MotorState running sends
                ' the next click to the stop path, and ReadyToSend lets other members send again.
                Globals.App.MotorIsRunningInAirflowSession = True
                StartMotorTime = Now()
                MotorState = MotorStates.running
                CommState = CommStates.ReadyToSend

                UpdateUI()

                ' Re-firing LeaveCell and EnterCell makes the grid reflect the running state, as
                ' the stop path does after a stop.
                grdECMData_LeaveCell(sender, e)
                grdECMData_EnterCell(sender, e)

                ' Motor readings are polled every 200 ms from here on; this is the only place in
                ' this handler that restarts the timer.
                ReadMotorTimer.Interval = 200
                ReadMotorTimer.Enabled = True
                ReadMotorTimer.Start()
                ' The cursor is restored only after the timer is running again.
                Cursor = Cursors.Default
            End If
        End If

    End Sub

End Class
