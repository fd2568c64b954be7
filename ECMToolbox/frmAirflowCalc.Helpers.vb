' Supports the airflow calculation form with grid row styling, tree search, stopping the motor,
' uploading blower constants and an operating point, building point-exclusion sets, clearing grid
' columns between steps, and checking session settings. Motor commands share the CommState
' handshake: wait briefly for ReadyToSend, claim the channel with WaitForReply, then set
' ReadyToSend again. ReadMotorTimer is stopped while a command runs and restarted afterwards. The
' combo handlers chain together: a product type change refreshes voltage, cutback speed and
' algorithm choices, and a voltage change refreshes horsepower. The algorithm version decides
' which constant set WriteConstantsToMotor sends.
Imports AirflowCharacterization
Imports C1.Win.C1FlexGrid
Imports ECM_ComPort_IO_Lib
Imports ECM_Objects
Imports ECM_Toolbox.ErrorLogging
Imports ECMHelp
Imports System.Threading
Imports System.Windows.Threading
Imports System.IO.Ports.SerialPort
Imports ECM_Objects.UnitConverter
Imports ECM_Objects.ZALVOLOR.Airflow
Imports ECM_Toolbox.ErrorLogging.ECM_ExceptionLogger
Imports System.Xml.Serialization
Imports ECM_Objects.Serial_Communication
Imports ECM_Toolbox.FeatureToggling.FeatureManager
Imports ECM_ComPort_IO_Lib.MotorCommands
Imports ECM_Objects.ZALVOLOR
Imports ECM_Objects.ZALVOLOR.Airflow.Constructs2
Imports ECM_ComPort_IO_Lib.DAQHelper

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 2 holds a colour name as text, which is mapped to a named grid style. Any name not
    ''' listed, and any exception raised while assigning the style, falls back to the white style.
    ''' </summary>
    Private Sub SetRowColor(ByVal MyRow As Row)
        Dim TestStep As String = MyRow(2)

        Try
            Select Case TestStep
                Case "Blue"
                    MyRow.Style = grdECMData.Styles("RowColorBlue")
                Case "Brown"
                    MyRow.Style = grdECMData.Styles("RowColorBrown")
                Case "Gray"
                    MyRow.Style = grdECMData.Styles("RowColorGray")
                Case "Green"
                    MyRow.Style = grdECMData.Styles("RowColorGreen")
                Case "Orange"
                    MyRow.Style = grdECMData.Styles("RowColorOrange")
                Case "Purple"
                    MyRow.Style = grdECMData.Styles("RowColorPurple")
                Case "Red"
                    MyRow.Style = grdECMData.Styles("RowColorRed")
                Case "Yellow"
                    MyRow.Style = grdECMData.Styles("RowColorYellow")
                Case Else
                    MyRow.Style = grdECMData.Styles("RowColorWhite")
            End Select
        Catch ex As Exception
            MyRow.Style = grdECMData.Styles("RowColorWhite")
        End Try
    End Sub

    ''' <summary>
    ''' Step 0 is the pre-airflow step, and any other number is appended to a fixed prefix, so 3
    ''' gives "Airflow Mode Step 3".
    ''' </summary>
    Private Function GetDefaultStepName(ByVal StepNum As Integer) As String
        If StepNum = 0 Then
            Return "Pre-Airflow Mode"
        Else
            Return "Airflow Mode Step " & StepNum
        End If
    End Function

    ''' <summary>
    ''' Checks every KnownColor in enum order and returns the first non-system colour whose ARGB
    ''' equals the input. System colours are skipped because they can share an ARGB value with an
    ''' ordinary named colour. When two named colours share a value, the one earlier in the enum
    ''' wins. Returns an empty string when nothing matches.
    ''' </summary>
    Private Function GetKnownColor(ByVal iARGBValue As Integer) As String
        Dim colors As Array = [Enum].GetValues(GetType(KnownColor))
        For Each colorName As KnownColor In colors
            Dim candidateColor As Color = Color.FromKnownColor(colorName)
            If iARGBValue = candidateColor.ToArgb And Not candidateColor.IsSystemColor Then
                Return candidateColor.Name
            End If
        Next
        'If we make it here, then we didn't find a match and we'll let the caller know with an empty string
        Return ""
    End Function

    ''' <summary>
    ''' Depth-first search using a case-insensitive substring match. The starting node is tested
    ''' before its children, so a matching parent is returned ahead of any matching descendant.
    ''' </summary>
    Private Function FindTreeNode(ByVal PartialNodeText As String, ByVal StartingNode As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        If StartingNode.Text.ToLower.IndexOf(PartialNodeText.ToLower) >= 0 Then
            Return StartingNode
        Else
            For Each NodeAlpha As System.Windows.Forms.TreeNode In StartingNode.Nodes
                If Not FindTreeNode(PartialNodeText, NodeAlpha) Is Nothing Then
                    ' Runs the same search on this child a second time, and it returns the match
                    ' the check above already found.
                    Return FindTreeNode(PartialNodeText, NodeAlpha)
                End If
            Next
            'If we make it here, then we didn't find a match.  No worries, mate.
            Return Nothing
        End If
    End Function

    Private Sub StopMotor()
        'Ignore mouse clicks (stop button) during critical area
        m_StoppingMotor = True
        ' Cleared at once, even when cleanup is left to the timer, so other code sees the motor as
        ' not running.
        Globals.App.MotorIsRunningInAirflowSession = False

        ' If the read handler holds the flag, cleanup is left to the timer event so the port is
        ' not disconnected in the middle of a read. The timer raises that handler on the form's
        ' thread, so a pending tick cannot run while the form waits for the stop (as on close).
        If m_readMotorTimerFlag.InUse = False Then
            ' Then we can clean up
            TimerStopMotor()
        End If
        ' Otherwise, do nothing.  Let the timer event clean up.
    End Sub

    ''' <summary>
    ''' Order matters here. Polling is stopped first so no new read begins. The code then waits for
    ''' the channel, sends stop, disconnects the port, resets state, and clears the motor marker
    ''' from the graph.
    ''' </summary>
    Private Sub TimerStopMotor() 'NOT the click event
        ReadMotorTimer.Enabled = False
        ReadMotorTimer.Stop()
        m_StoppingMotor = True

        Dim TimeOutTime As DateTime = Now.AddMilliseconds(1000) 'use max time to wait?

        ' Polls every 50 ms for up to one second. If the channel never becomes ready, the stop
        ' goes ahead anyway.
        Do Until CommState = CommStates.ReadyToSend Or Now > TimeOutTime
            Thread.Sleep(50)
        Loop

        CommState = CommStates.WaitForReply

        Try
            ' Errors from the stop command are swallowed so that the port is still disconnected
            ' and the states still reset.
            If Not MotorController Is Nothing Then MotorController.StopMotor()
        Catch ex As Exception
            'Don't care
        End Try

        Globals.App.ComPort.Disconnect(False)
        CommState = CommStates.ReadyToSend
        MotorState = MotorStates.stopped

        afgraph.RemovePoint(MotorPointKey)
        ' Start/stop button state is refreshed through Invoke so the update runs on the form's
        ' thread.
        Invoke(New MethodInvoker(AddressOf UpdateStartStop))

        m_StoppingMotor = False
    End Sub

    ''' <summary>
    ''' Runs only while the motor is stopped. It picks an operating point, sends max airflow, the
    ''' blower constants and a demand, then restarts polling at 200 ms. Under On Error Resume Next,
    ''' a statement that throws is skipped and execution continues with the next one.
    ''' </summary>
    Private Sub WriteConstantsToMotor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If Not MotorState = MotorStates.stopped Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Same handshake as TimerStopMotor, but it waits at most 500 ms.
        Dim TimeOutTime As DateTime = Now.AddMilliseconds(500) 'use max time to wait?

        Do Until CommState = CommStates.ReadyToSend Or Now > TimeOutTime
            Thread.Sleep(50)
        Loop

        ReadMotorTimer.Stop()
        ReadMotorTimer.Enabled = False

        CommState = CommStates.WaitForReply


        Dim OpPt As Double
        Dim MaxTest As Double = Double.Parse(txtMaxAirflow.Text)
        ' In airflow mode the operating point comes from grid column 5, in user airflow units.
        If Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.Airflow Then
            'TQ is only used for Airflow Mode Steps
            If Session.SessionSteps.Count = 2 Then
                'Only one TQ step.  Then we know where it is.  In most cases, it is the second step.
                If grdECMData(grdECMData.Row, 1) = True AndAlso
                grdECMData(grdECMData.Row, 5) > 0 AndAlso
                grdECMData(grdECMData.Row, 5) <= MaxTest Then
                    OpPt = grdECMData(grdECMData.Row, 5)
                Else
                    'Try to guess.
                    For intRowId As Integer = 1 To grdECMData.Rows.Count - 1
                        If grdECMData(intRowId, 1) = True AndAlso
                         grdECMData(intRowId, 5) > 0 AndAlso
                         grdECMData(intRowId, 5) <= MaxTest Then
                            OpPt = grdECMData(intRowId, 5)
                            Exit For
                        End If
                    Next intRowId
                End If

                If OpPt = 0 Then
                    OpPt = MaxTest / 2
                End If
            Else
                ' With any other step count, the value already in the operating point control is
                ' reused.
                OpPt = cfnMtrOpPoint.Value
            End If
            MotorController.SetMaxAirFlow(Session.CurrentSessionStep.MaxAirFlow)

            ' Algorithm versions 2 and 3 send the seven-value ActiveConstants2 set plus the
            ' product type, and only after the controller, cast to MotorControlTM, reports support
            ' for it.
            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                If Not CType(MotorController, MotorControlTM).IsCCFM2Supported() Then
                    Me.Cursor = Cursors.Default
                    ' CommState is set back to ReadyToSend before StopMotor so that the wait loop
                    ' in TimerStopMotor ends at once instead of waiting for its timeout.
                    CommState = CommStates.ReadyToSend
                    StopMotor()
                    MessageBox.Show("Unable to send constants. Ensure product supports this algorithm before checking connections.",
                                    "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If Not MotorController.SetBlowerConstants(ActiveConstants2.ConstantA0, ActiveConstants2.ConstantA1, ActiveConstants2.ConstantA2, ActiveConstants2.ConstantA3, ActiveConstants2.ConstantA4, ActiveConstants2.ConstantA5, ActiveConstants2.ConstantA6, Session.Info.MotorProductType) Then
                    Me.Cursor = Cursors.Default
                    CommState = CommStates.ReadyToSend
                    StopMotor()
                    MessageBox.Show("Unable to send constants. Ensure product supports this algorithm before checking connections.",
                                    "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            ElseIf Not MotorController.SetBlowerConstants(ActiveConstants.ConstantA1, ActiveConstants.ConstantA2, ActiveConstants.ConstantA3, ActiveConstants.ConstantA4) Then
                Me.Cursor = Cursors.Default
                CommState = CommStates.ReadyToSend
                StopMotor()
                MessageBox.Show("Unable to send constants. Check connections and try again.",
                                "Communications or Motor Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            cfnMtrOpPoint.Value = OpPt
            ' The demand is entered in the user's airflow units and converted to CFM before it is
            ' sent.
            MotorController.SetAirFlowDemand(_afUnitConverter.Convert(OpPt, AirflowUnits, UnitOfMeasure.CFM))

            ' Column 14 records the last action taken on the row, together with the controller
            ' protocol.
            grdECMData(grdECMData.Row, 14) = "Set Air Flow Demand to " & OpPt & ", " & MotorController.Protocol.ToString

        Else
            'TorQ; max torque is ozin
            If grdECMData(grdECMData.Row, 1) = True AndAlso grdECMData(grdECMData.Row, 4) > 0 AndAlso grdECMData(grdECMData.Row, 4) <= 100 Then
                'Row is visible and selected
                OpPt = grdECMData(grdECMData.Row, 4)
            Else
                For intRowId As Integer = 1 To grdECMData.Rows.Count - 1
                    If grdECMData(intRowId, 1) = True AndAlso grdECMData(intRowId, 4) > 0 AndAlso grdECMData(intRowId, 4) <= 100 Then
                        'Row is selected
                        OpPt = grdECMData(intRowId, 4)
                        Exit For
                    End If
                Next intRowId
            End If
            If OpPt = 0 Then
                ' The default is half of MaxTorque, taken as a percent and converted to the chosen
                ' torque units.
                OpPt = _tqUnitConverter.Convert(MaxTorque / 2, UnitOfMeasure.percent, TorqueUnits)
            End If
            'OzIn here
            MotorController.SetMaxAirFlow(Session.CurrentSessionStep.MaxAirFlow)
            ' Unity constants are sent in torque mode in place of the session's computed
            ' constants.
            MotorController.SetBlowerConstants(1.0, 1.0, 1.0, 1.0)
            cfnMtrOpPoint.Value = OpPt
            ' The torque demand is converted from the user's units to oz-in before it is sent.
            MotorController.SetTorqueDemand(_tqUnitConverter.Convert(OpPt, TorqueUnits, UnitOfMeasure.ozIn))

            'changed to user units
            grdECMData(grdECMData.Row, 14) = "Set Torque Demand to " & OpPt & ", " & MotorController.Protocol.ToString
        End If

        ' Reached only on success paths. Every failure path above returns early through StopMotor
        ' and does not restart polling.
        CommState = CommStates.ReadyToSend
        ReadMotorTimer.Interval = 200
        ReadMotorTimer.Enabled = True
        ReadMotorTimer.Start()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each BitArray marks the points to use, with True meaning included. The first pass builds one
    ''' array per point with that single point excluded. An exhaustive search then adds one array
    ''' for every unordered pair excluded. For n points the list holds n + n(n-1)/2 arrays, so 5
    ''' points give 5 + 10 = 15. Zero or fewer points give an empty list.
    ''' </summary>
    Private Function GetBitArraysForPointAnalysis(ByVal TotalNumPoints As Integer, Optional ByVal ExhaustiveSearch As Boolean = False) As ArrayList
        'Create bit array with one false so enabled; first, single removal cases
        Dim bitArrayList As ArrayList = New ArrayList()
        Dim bit As BitArray
        For i As Long = 0 To TotalNumPoints - 1 Step 1
            bit = New BitArray(TotalNumPoints, True)
            bit.Set(i, False)
            bitArrayList.Add(bit)
        Next i

        ' Now, single choices are excluded at pos x and y below
        If ExhaustiveSearch Then
            For j As Long = 0 To TotalNumPoints - 1 Step 1
                ' Starting i at j + 1 makes each pair appear only once and never excludes the same
                ' point twice.
                For i As Long = j + 1 To TotalNumPoints - 1 Step 1
                    bit = New BitArray(TotalNumPoints, True)
                    bit.Set(j, False)
                    bit.Set(i, False)
                    bitArrayList.Add(bit)
                Next i
            Next j
        End If

        Return bitArrayList
    End Function

    ''' <summary>
    ''' Clears columns 6, 4, 7, 8 and 14 on every data row, skipping header row 0. Each cell has its
    ''' own Try so that one failing cell does not stop the rest.
    ''' </summary>
    Private Sub CopyAirflowDataToNextStep()
        'I've moved this to sub from function to help reduce a nasty bug where the last step would have some results
        'That appear to have come from a point in the regression analysis.
        Try
            For intRowid As Integer = 1 To grdECMData.Rows.Count - 1
                Try : grdECMData(intRowid, 6) = "" : Catch ex As Exception : End Try 'TQ in custom units
                Try : grdECMData(intRowid, 4) = "" : Catch ex As Exception : End Try 'AF Demand
                Try : grdECMData(intRowid, 7) = "" : Catch ex As Exception : End Try 'AF Results
                Try : grdECMData(intRowid, 8) = "" : Catch ex As Exception : End Try 'SP Results
                Try : grdECMData(intRowid, 14) = "" : Catch ex As Exception : End Try 'action by ECM Toolbox code
            Next intRowid
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred.  Details follow:" & vbNewLine & vbNewLine & ex.ToString, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the torque-step value in column 6 into column 5, which airflow mode later reads as its
    ''' demand. The copy happens when column 6 or column 3 is numeric. The same columns are then
    ''' cleared as in CopyAirflowDataToNextStep.
    ''' </summary>
    Private Sub CopyTorqueDataToAirflow()
        Try
            For intRowId As Integer = 1 To grdECMData.Rows.Count - 1
                If IsNumeric(grdECMData(intRowId, 6)) Or IsNumeric(grdECMData(intRowId, 3)) Then
                    'don't copy empty strings to airflow demand cell
                    Try : grdECMData(intRowId, 5) = grdECMData(intRowId, 6) : Catch ex As Exception : End Try 'TQ in custom units
                End If
                Try : grdECMData(intRowId, 6) = "" : Catch ex As Exception : End Try
                Try : grdECMData(intRowId, 4) = "" : Catch ex As Exception : End Try
                Try : grdECMData(intRowId, 7) = "" : Catch ex As Exception : End Try
                Try : grdECMData(intRowId, 8) = "" : Catch ex As Exception : End Try
                Try : grdECMData(intRowId, 14) = "" : Catch ex As Exception : End Try
            Next intRowId
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred.  Details follow:" & vbNewLine & vbNewLine & ex.ToString, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. That failure's message is left in
    ''' SessionInfoValidationError for the caller to show.
    ''' </summary>
    Private Function SessionInfoIsValid() As Boolean
        If Session.Info.Name = "" Then
            SessionInfoValidationError = "Unable to save session without a name.  Please provide a valid name and try again."
            Return False
        End If

        If cboMotorProductType.SelectedIndex = -1 Then
            SessionInfoValidationError = "Unable to save session.  Please select a motor product type and try again."
            Return False
        End If
        If cboNameplateVoltage.SelectedIndex = -1 Then
            SessionInfoValidationError = "Unable to save session.  Please select a nameplate voltage and try again."
            Return False
        End If
        If cboHorsepower.SelectedIndex = -1 Then
            SessionInfoValidationError = "Unable to save session.  Please select a valid horsepower and try again."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Ensures Cutback Speed is valid
    ''' </summary>
    ''' <param name="speed"></param>
    ''' <returns></returns>
    Private Function ValidCutbackSpeed(ByVal speed As String, ByRef errMsg As String) As Boolean
        ' Accepts whole numbers from 0 to CutbackSpeedMax inclusive. errMsg is written only when
        ' validation fails.
        If Not IsNumeric(speed) Then
            errMsg = "Cutback Speed must be a numeric value, between " & 0 & " RPM and " & CutbackSpeedMax & " RPM!"
            Return False
        End If
        Dim cbSpd As Integer = System.Convert.ToInt32(speed)

        If cbSpd < 0 Then
            errMsg = "Cutback Speed cannot be lower than: " & System.Convert.ToString(0) & "  RPM!"
            Return False
        ElseIf cbSpd > CutbackSpeedMax Then
            errMsg = "Cutback Speed cannot be greater than: " & System.Convert.ToString(CutbackSpeedMax) & "  RPM!"
            Return False
        End If
        Return True
    End Function

    Private Sub cboMotorProductType_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMotorProductType.SelectedIndexChanged
        ' Looks for the dictionary entry whose Name matches the selected text. If none matches,
        ' MotorProductType keeps its previous value and nothing is refreshed.
        For Each MotorTypeRecord In Globals.MainForm.MotorTypeDictionary
            If Globals.MainForm.MotorTypeDictionary(MotorTypeRecord.Key).Name = cboMotorProductType.SelectedItem.ToString Then
                MotorProductType = MotorTypeRecord.Key

                'Based on this type, populate voltage, horsepower 
                UpdateVoltage(MotorProductType)
                ' Voltage, cutback speed and algorithm choices are refreshed for the new product
                ' type. The voltage refresh can in turn raise the nameplate voltage handler.
                UpdateCutbackSpeed(MotorProductType)
                UpdateAlgorithmVersion(MotorProductType)

                Exit For
            End If
        Next
    End Sub

    Private Sub cboAlgoVer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAlgoVer.SelectedIndexChanged
        ' The item text chooses the version, and any text other than "3" or "2" falls back to
        ' version 1. Versions 2 and 3 show the seven-constant panels, and version 1 shows the
        ' four-constant panels.
        If cboAlgoVer.SelectedItem = "3" Then
            Session.Info.AlgorithmVersion = 3

            CalcConstants.Visible = False
            CalcConstants2.Visible = True
            ActiveConstants.Visible = False
            ActiveConstants2.Visible = True
        ElseIf cboAlgoVer.SelectedItem = "2" Then
            Session.Info.AlgorithmVersion = 2

            CalcConstants.Visible = False
            CalcConstants2.Visible = True
            ActiveConstants.Visible = False
            ActiveConstants2.Visible = True
        Else
            Session.Info.AlgorithmVersion = 1

            CalcConstants.Visible = True
            CalcConstants2.Visible = False
            ActiveConstants.Visible = True
            ActiveConstants2.Visible = False
        End If
    End Sub

    Private Sub cboNameplateVoltage_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNameplateVoltage.SelectedIndexChanged
        ' Turns the combo index into a MotorVoltageType, with a mapping that depends on the
        ' product type. By default the value is index + 1, so index 0 gives 1.
        If cboNameplateVoltage.SelectedIndex > -1 Then
            'Update session object and DB based on nameplate selection
            Select Case MotorProductType
                Case ECM_Objects.UserMemory.ProductTypes.ECMSIX100SRC060A
                    'Skip the high/low option- we do this via table in DB
                    Select Case cboNameplateVoltage.SelectedIndex
                        ' For this product, index 2 maps to 575 V and every other index maps to
                        ' itself.
                        Case 2
                            Voltage = ECM_Objects.UserMemory.MotorVoltageType._575
                        Case Else
                            Voltage = cboNameplateVoltage.SelectedIndex
                    End Select
                Case ECM_Objects.UserMemory.ProductTypes.ECMSIXSX
                    'Actual voltage vs high/low option- we do this via table in DB
                    Select Case cboNameplateVoltage.SelectedIndex
                        ' For this product, index 2 maps to 575 V and every other index maps to
                        ' index + 1.
                        Case 2
                            Voltage = ECM_Objects.UserMemory.MotorVoltageType._575
                        Case Else
                            Voltage = (cboNameplateVoltage.SelectedIndex + 1)
                    End Select
                Case ECM_Objects.UserMemory.ProductTypes.DECStar
                    ' "120/240" and "277", as its horsepower list and the nameplate lookup read them.
                    Voltage = If(cboNameplateVoltage.SelectedIndex = 1, ECM_Objects.UserMemory.MotorVoltageType.v277, ECM_Objects.UserMemory.MotorVoltageType.v120)
                Case ECM_Objects.UserMemory.ProductTypes.PM908
                    Select Case cboNameplateVoltage.SelectedIndex
                        ' For this product, index 1 maps to 460 V and every other index maps to
                        ' index + 1.
                        Case 1
                            Voltage = ECM_Objects.UserMemory.MotorVoltageType._460
                        Case Else
                            Voltage = (cboNameplateVoltage.SelectedIndex + 1)
                    End Select
                Case Else
                    Voltage = cboNameplateVoltage.SelectedIndex + 1
            End Select

            ' The session is updated before the horsepower list is rebuilt for the new voltage.
            Session.Info.NameplateVoltage = Voltage

            'Set horsepower based on selected voltage, protocol and product type
            UpdateHorsePower(MotorProductType, Voltage)
        End If
    End Sub

End Class
