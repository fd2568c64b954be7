' Event handlers for the Endura Pro configuration form turn combo box, radio button, text box and
' grid edits into settings on the EE user-memory object. Most handlers write their setting first
' and then call UpdateUserInterface in Stall mode. The grid helpers then read columns 1 to 5 of
' tapsgrid, one per tap, and write them back. The form-level flags ReadingFromEE, EEIsSet and
' TorqueUpdated decide when writes are skipped or deferred, so cells are not copied back while EE
' is being loaded. tapsgrid rows 1 to 6 hold slew on, slew off, on delay, off delay, torque and
' percent of full output.
Option Strict Off
Option Explicit On

Imports ECM_Objects
Imports C1.Win.C1FlexGrid


Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase


    ''' <summary>
    ''' Maps the HP text to an enum, then clamps the torques of taps already entered so none goes
    ''' above the full output torque for the new HP. Text that matches no case leaves EE.Horsepower
    ''' as it was.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        ' Stays 0 when cboNumTaps is not numeric, and that 0 is what TapActive receives.
        Dim NumTaps As Integer

        If IsNumeric(cboNumTaps.Text) = True Then
            NumTaps = cboNumTaps.Text
        End If
        Select Case cboHP.Text
            Case "1/3 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.Third_TwelveHundred
            Case "1/2 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.Half_TwelveHundred
            Case "3/4 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.ThreeQtr_TwelveHundred
            Case "1 (Up to 1200 RPM)"
                EE.Horsepower = UserMemory.HP.One_TwelveHundred
            Case "1/3 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.Third_EighteenHundred_New
            Case "1/2 (Up to 1800 RPM)"
                EE.Horsepower = UserMemory.HP.Half_EighteenHundred_New
        End Select
        ' Only the torque row needs clamping, and only when the user enters torque values directly
        ' rather than percentages.
        If rbSpecTq.Checked Then
            For i As Integer = 1 To 5
                ' Only taps for which TapActive returns 0 and whose torque cell is numeric are
                ' checked. Other columns are left as they are.
                If EE.TapActive(i, NumTaps) = 0 And IsNumeric(tapsgrid(5, i)) Then
                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.One_TwelveHundred
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.ThreeQtr_TwelveHundred
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.Half_TwelveHundred
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = UserMemory.HP.Third_TwelveHundred
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.Half_EighteenHundred_New
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = UserMemory.HP.Third_EighteenHundred_New
                        Case Else
                            ThisHP = 0
                    End Select
                    ' Example: if the full output torque for the chosen HP and motor type is 20
                    ' and the cell holds 25, the cell becomes 20. An unmatched HP gives ThisHP =
                    ' 0, and that value is passed to GetFullOutputTorque as it is.
                    If tapsgrid(5, i) > App.GetFullOutputTorque(ThisHP, Me.EE.MotorProductType) Then tapsgrid(5, i) = App.GetFullOutputTorque(ThisHP, Me.EE.MotorProductType)
                End If
            Next i
        End If
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
        ' Runs after the UI refresh so that the clamped grid values are the ones written to EE.
        If rbSpecTq.Checked Then WriteTorquesToEE()
    End Sub


    ''' <summary>
    ''' AC and DC are the only recognized texts. Any other text leaves ControlPowerSource unchanged
    ''' but still refreshes the UI.
    ''' </summary>
    Private Sub cboInputType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInputType.SelectedValueChanged
        Select Case cboInputType.Text
            Case "AC"
                EE.ControlPowerSource = UserMemory.Ctl_Voltage.AC_Power
            Case "DC"
                EE.ControlPowerSource = UserMemory.Ctl_Voltage.DC_Power
        End Select
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)  ''IO DRAWING FIX
        ' Re-runs the rotation handler so per-tap rotation is written again after the input type
        ' changes. This is skipped while values are being read from EE.
        If ReadingFromEE = False Then cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Rejects 460v while a 1/3 HP entry is selected. The combo box is reset to EE's current
    ''' voltage, and EE is left untouched.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        Dim CurrentHP As UserMemory.HP
        If cboPgmVolts.Text = "460v" Then
            If cboHP.Text = "1/3 (Up to 1200 RPM)" OrElse cboHP.Text = "1/3 (Up to 1800 RPM)" Then
                MessageBox.Show("The current program has a Horse Power value (1/3) which is not valid for the chosen Voltage (460v)." & vbCrLf & "Please select a valid HP value first, and then change the voltage.", "ECM Toolbox - Invalid HP and Voltage combination", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboPgmVolts.Text = EE.ProgramExpectedVoltage(True, "")
                Return
            End If
        End If
        CurrentHP = EE.Horsepower     ''MUST READ THE CURRENT HORSEPOWER BECAUSE SOMETHING CHANGES IT WHEN VOLTAGE IS CHANGED, AND WE MUST BE SURE TO RESET THE SAME HP AFTWARDS
        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
        ' A new GUID is generated only when EE allows automatic updates, which marks the program
        ' as changed.
        If EE.GUIDAutoUpdateAllowed Then EE.GUID_ee = Guid.NewGuid
        EE.Horsepower = CurrentHP     ''AND RESET THE HP TO WHAT IT WAS
        ' Called after the HP is restored so that the HP list offered matches the new voltage.
        UpdateAvailableHPs()
    End Sub


    ''' <summary>
    ''' An empty selection is ignored. The comparison ignores case, and any text other than "yes"
    ''' sets the option to False.
    ''' </summary>
    Private Sub cboBraking_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBraking.SelectedValueChanged
        If cboBraking.Text <> "" Then
            EE.BrakingOption = (cboBraking.Text.ToLower = "yes")      ''This makes it a boolean, either true or false
            UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
        End If
    End Sub

    ''' <summary>
    ''' The UI is refreshed first so the grid reflects the new tap count before slews, torques and
    ''' delays are read back from it. None of the writes happen while loading from EE, so loaded
    ''' values are not overwritten by the grid.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
        If ReadingFromEE = False Then
            WriteSlewsToEE()
            WriteTorquesToEE()
            WriteDelaysToEE()
            cboRotDir_SelectedValueChanged(cboRotDir, New System.EventArgs)      ''TO UPDATE 'NUMSPEEDS' AND WRITE ROTATION DIRECTION TO EE MODULE
            ' Passes a new EventArgs directly, so the Validating range check does not run here. A
            ' non-numeric text therefore ends up as 0.00.
            txtMaxOffDelay_Validated(txtMaxOffDelay, New System.EventArgs)  '' NEED TO CALL THIS ONE IN CASE THE DELAYS HAVE BEEN CHANGED
        End If
    End Sub

    ''' <summary>
    ''' Writes the rotation direction for each of the five taps. Any text other than CW is treated
    ''' as CCW.
    ''' </summary>
    Private Sub cboRotDir_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir.SelectedValueChanged
        Dim NumTaps As Integer
        If IsNumeric(cboNumTaps.Text) = True Then NumTaps = cboNumTaps.Text

        Select Case cboMode.Text
            ' In discrete mode only taps for which TapActive returns 0 get the chosen direction.
            ' The remaining taps are forced to CounterClockWise.
            Case "Discrete Speeds"
                Dim Dir As UserMemory.Rotation_Direction
                Dim Tap As UserMemory.Tap
                Select Case cboRotDir.Text
                    Case "CCW" : Dir = UserMemory.Rotation_Direction.CounterClockWise
                    Case "CW" : Dir = UserMemory.Rotation_Direction.ClockWise
                    Case Else : Dir = UserMemory.Rotation_Direction.CounterClockWise
                End Select
                For TapCount As Integer = 1 To 5
                    Select Case TapCount
                        Case 1 : Tap = UserMemory.Tap.Tap1
                        Case 2 : Tap = UserMemory.Tap.Tap2
                        Case 3 : Tap = UserMemory.Tap.Tap3
                        Case 4 : Tap = UserMemory.Tap.Tap4
                        Case 5 : Tap = UserMemory.Tap.Tap5
                    End Select
                    If EE.TapActive(TapCount, NumTaps) = 0 Then EE.Rotation(Tap) = Dir Else EE.Rotation(Tap) = UserMemory.Rotation_Direction.CounterClockWise
                Next TapCount
            ' In variable speed mode every tap gets the same direction, with the loop counting the
            ' Tap enum down from 5 to 1. A mode text that matches neither case leaves all
            ' rotations unchanged.
            Case "Variable Speed"
                Dim ThisTap As UserMemory.Tap
                For ThisTap = 5 To 1 Step -1
                    Select Case cboRotDir.Text
                        Case "CCW" : EE.Rotation(ThisTap) = UserMemory.Rotation_Direction.CounterClockWise
                        Case "CW" : EE.Rotation(ThisTap) = UserMemory.Rotation_Direction.ClockWise
                        Case Else : EE.Rotation(ThisTap) = UserMemory.Rotation_Direction.CounterClockWise
                    End Select
                Next ThisTap
        End Select
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
    End Sub

    ''' <summary>
    ''' Only the exact text "400 RPM" sets the flag. The cast requires EE to be a
    ''' UserMemoryEnduraPro at run time.
    ''' </summary>
    Private Sub cboLowSpdLim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLowSpdLim.SelectedIndexChanged
        Select Case cboLowSpdLim.Text
            Case "400 RPM" : CType(EE, UserMemoryEnduraPro).LowSpeedLimitFlag = True
            Case Else : CType(EE, UserMemoryEnduraPro).LowSpeedLimitFlag = False
        End Select
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
    End Sub

    ''' <summary>
    ''' Only a newly checked button changes DemandUnits, because the unchecking event is ignored.
    ''' The UI refresh runs in every case, even before EE is set.
    ''' </summary>
    Private Sub rbSpecTq_CheckedChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSpecTq.CheckedChanged
        If EEIsSet Then  ''NEED THIS IF SO THAT WE DON'T SET EE TO SPEC PCT DEFAULT WHEN GUI CONSTRUCTOR USES THIS CHECHED CHANGED                
            Dim Temp As RadioButton = sender
            If (Temp.Checked) Then
                Dim SenderName As String = Temp.Name
                If SenderName = rbSpecPct.Name Then
                    EE.DemandUnits = UserMemory.UnitsType.SpecifyPercent
                ElseIf SenderName = rbSpecTq.Name Then
                    EE.DemandUnits = UserMemory.UnitsType.SpecifyTorque
                End If
            End If
        End If
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)   '' We need to call Update_User interface, so that DEMAND Turns into a percentage.
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the text box until the value is valid. Mod 7.5 rejects values off
    ''' the grid. For example, 10 gives 2.5 and fails, while 15 gives 0 and passes. The upper bound
    ''' 1912.5 equals 255 × 7.5.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxOffDelay.Validating
        If Not IsNumeric(txtMaxOffDelay.Text) Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be numeric.", MsgBoxStyle.OkOnly, "Entry Error")
            Exit Sub
        End If
        ' The checks use Or, so all three conditions are evaluated even after the first one fails.
        If Convert.ToSingle(txtMaxOffDelay.Text) < 0 Or Convert.ToSingle(txtMaxOffDelay.Text) > 1912.5 Or Convert.ToSingle(txtMaxOffDelay.Text) Mod 7.5 <> 0 Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be a multiple of 7.5 seconds and cannot be greater than 1912.5.", MsgBoxStyle.OkOnly, "Entry Error")
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the text to two decimals and stores the delay in steps of 7.5. For example, 15
    ''' becomes "15.00" and then 15 / 7.5 = 2. When the Validating check has passed, the division is
    ''' exact, so Convert.ToInt16 does not need to round.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxOffDelay.Validated
        Dim MaxOffDelay As Double
        If IsNumeric(txtMaxOffDelay.Text) Then
            txtMaxOffDelay.Text = Format(Convert.ToSingle(txtMaxOffDelay.Text), "0.00")
        Else
            txtMaxOffDelay.Text = "0.00"
        End If
        MaxOffDelay = txtMaxOffDelay.Text
        m_EE.MaxOffDelay = Convert.ToInt16(MaxOffDelay / 7.5)
        Me.UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
    End Sub

    ''' <summary>
    ''' Runs before a grid edit is committed. Setting e.Cancel keeps the editor open with the bad
    ''' text. Cells outside rows 0 to 7 and columns 0 to 5 are accepted without checks, and rows
    ''' other than 5 and 6 are not validated here.
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim text As String = tapsgrid.Editor.Text
        Dim ThisRow As Integer = e.Row
        Dim ThisCol As Integer = e.Col

        If ThisRow < 0 Or ThisRow > 7 Or ThisCol < 0 Or ThisCol > 5 Then e.Cancel = False : Exit Sub

        Select Case ThisRow
            Case 5 '' Torque values    THERE IS A VALIDATION OF THIS IN BASE CONTROL THAT OCCURS FOR ECMS
                If Not IsNumeric(text) Then
                    MsgBox("Torque must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True : Exit Sub
                End If
                ' Works out ThisHP from the combo box text using the same mapping as
                ' cboHP_SelectedValueChanged. The field is shared with that handler.
                Select Case cboHP.Text
                    Case "1 (Up to 1200 RPM)" : Me.ThisHP = UserMemory.HP.One_TwelveHundred
                    Case "3/4 (Up to 1200 RPM)" : Me.ThisHP = UserMemory.HP.ThreeQtr_TwelveHundred
                    Case "1/2 (Up to 1200 RPM)" : Me.ThisHP = UserMemory.HP.Half_TwelveHundred
                    Case "1/3 (Up to 1200 RPM)" : Me.ThisHP = UserMemory.HP.Third_TwelveHundred
                    Case "1/2 (Up to 1800 RPM)" : Me.ThisHP = UserMemory.HP.Half_EighteenHundred_New
                    Case "1/3 (Up to 1800 RPM)" : Me.ThisHP = UserMemory.HP.Third_EighteenHundred_New
                    Case Else : Me.ThisHP = 0
                End Select
                ' When no HP gives a non-zero full torque, only 0 is accepted, so a torque cannot
                ' be entered before the HP is known.
                If App.GetFullOutputTorque(ThisHP, Me.EE.MotorProductType) = 0 And Not CDbl(text) = 0 Then
                    MsgBox("Horsepower has not yet been specified.  " & vbCrLf & "Use zero for this torque value, specify a valid horsepower," & vbCrLf & "then return to this cell to specify the true desired torque.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True : Exit Sub
                End If
                ' The range is 0 to the full output torque, bounds included. For example, with a
                ' full torque of 20, the value 20 passes and 20.5 is refused.
                If CDbl(text) < 0 Or CDbl(text) > App.GetFullOutputTorque(ThisHP, Me.EE.MotorProductType) Then MsgBox("Torque must be between 0 and " & App.GetFullOutputTorque(ThisHP, Me.EE.MotorProductType) & ".", MsgBoxStyle.OkOnly, "Input Error") : e.Cancel = True : Exit Sub
                tapsgrid.Editor.Text = Format(Convert.ToSingle(text), "0.00")
                ' Flags the change so that tapsgrid_AfterEdit writes torques to EE once the edit
                ' is committed, not while it is still being validated.
                Me.TorqueUpdated = True
            Case 6 ''
                If Not IsNumeric(text) Then
                    MsgBox("Percent of full output must be numeric.", MsgBoxStyle.OkOnly, "Input Error") : e.Cancel = True : Exit Sub
                ElseIf CDbl(text) < 0 Or CDbl(text) > 100 Then
                    MsgBox("Percent of full output must be between 0 and 100.", MsgBoxStyle.OkOnly, "Input Error") : e.Cancel = True : Exit Sub
                Else
                    tapsgrid.Editor.Text = Format(Convert.ToSingle(text), "0.00")
                    Me.TorqueUpdated = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Moves focus between cboHP and cboRotDir so that the focused control loses focus, which fires
    ''' its validation events. Focus goes to cboHP unless it is already there, in which case it goes
    ''' to cboRotDir.
    ''' </summary>
    Public Sub ForceValidation()
        If Me.ActiveControl Is cboHP Then Me.ActiveControl = cboRotDir Else Me.ActiveControl = cboHP
    End Sub

    ''' <summary>
    ''' Torques are written only when ValidateEdit flagged a torque or percent edit, and the flag is
    ''' then cleared. Delays are rewritten after every edit.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        UpdateUserInterface(True, UserMemory.OperatingMode.Stall)
        If TorqueUpdated Then
            WriteTorquesToEE()
            TorqueUpdated = False
        End If
        WriteDelaysToEE()
    End Sub

    ''' <summary>
    ''' Converts the on-delay and off-delay cells of each tap into codes. Off delays use codes 0 to
    ''' 15 and on delays use codes 0 to 7. The intermediate value is Floor(cell × 2048 / MaxOffDelay
    ''' / 60). A MaxOffDelay of 0, or a cell that is empty or not numeric, gives code 0.
    ''' </summary>
    Private Sub WriteDelaysToEE()
        Dim TapNum As UserMemory.Tap
        Dim TimeFor1Degree As Double
        For TapCount As Int16 = 1 To 5
            Select Case TapCount
                Case 1 : TapNum = UserMemory.Tap.Tap1
                Case 2 : TapNum = UserMemory.Tap.Tap2
                Case 3 : TapNum = UserMemory.Tap.Tap3
                Case 4 : TapNum = UserMemory.Tap.Tap4
                Case 5 : TapNum = UserMemory.Tap.Tap5
            End Select
            If IsNumeric(DirectCast(tapsgrid(4, TapCount), String)) = True Then
                ' Worked example: an off-delay cell of 2 with MaxOffDelay 10 gives 2 × 2048 =
                ' 4096, then / 10 = 409.6, then / 60 ≈ 6.83, which floors to 6. That is above 5,
                ' so the code is 2.
                If (CType(m_EE, UserMemoryX13)).MaxOffDelay = 0 Then TimeFor1Degree = 0 Else TimeFor1Degree = Math.Floor((((tapsgrid(4, TapCount) * 256) * 8) / (CType(m_EE, UserMemoryX13)).MaxOffDelay) / 60)  ''This is how it's done here, no need to use App.GetDelayCode
                ' Thresholds are tested from the highest down, so the first one exceeded decides
                ' the code. Values above 193 all map to 15.
                If TimeFor1Degree > 193 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 15
                ElseIf TimeFor1Degree > 145 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 14
                ElseIf TimeFor1Degree > 110 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 13
                ElseIf TimeFor1Degree > 83 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 12
                ElseIf TimeFor1Degree > 63 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 11
                ElseIf TimeFor1Degree > 47 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 10
                ElseIf TimeFor1Degree > 41 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 9
                ElseIf TimeFor1Degree > 31 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 8
                ElseIf TimeFor1Degree > 21 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 7
                ElseIf TimeFor1Degree > 15 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 6
                ElseIf TimeFor1Degree > 12 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 5
                ElseIf TimeFor1Degree > 10 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 4
                ElseIf TimeFor1Degree > 8 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 3
                ElseIf TimeFor1Degree > 5 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 2
                ElseIf TimeFor1Degree > 0 Then
                    CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 1
                Else : CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 0
                End If
            Else
                CType(m_EE, UserMemoryX13).OffDelay(TapNum) = 0
            End If
            If IsNumeric(DirectCast(tapsgrid(3, TapCount), String)) = True Then
                ' The same formula as the off delay, but with its own thresholds. With the example
                ' value 6, the on-delay code is 1 because 6 is above 0 but not above 10.
                If (CType(m_EE, UserMemoryX13)).MaxOffDelay = 0 Then TimeFor1Degree = 0 Else TimeFor1Degree = Math.Floor((((tapsgrid(3, TapCount) * 256) * 8) / (CType(m_EE, UserMemoryX13)).MaxOffDelay) / 60)  ''This is how it's done here, no need to use App.GetDelayCode
                ' Values above 63 all map to the top on-delay code, 7.
                If TimeFor1Degree > 63 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 7
                ElseIf TimeFor1Degree > 50 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 6
                ElseIf TimeFor1Degree > 41 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 5
                ElseIf TimeFor1Degree > 31 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 4
                ElseIf TimeFor1Degree > 21 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 3
                ElseIf TimeFor1Degree > 10 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 2
                ElseIf TimeFor1Degree > 0 Then
                    CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 1
                Else : CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 0
                End If
            Else
                CType(m_EE, UserMemoryX13).OnDelay(TapNum) = 0
            End If
        Next TapCount
    End Sub


    ''' <summary>
    ''' Writes slew on (row 1) and slew off (row 2) for each tap. Taps for which TapActive returns
    ''' something other than 0 get 0 for both. Nothing is written while loading from EE.
    ''' </summary>
    Private Sub WriteSlewsToEE()
        Dim Temp As Single
        Dim ThisRate As UserMemory.Slew_Rate
        Dim TapNum As UserMemory.Tap
        Dim NumTaps As Integer
        If IsNumeric(cboNumTaps.Text) = True Then
            NumTaps = cboNumTaps.Text
        End If
        If ReadingFromEE = False Then
            For TapCount As Integer = 1 To 5
                Select Case TapCount
                    Case 1 : TapNum = UserMemory.Tap.Tap1
                    Case 2 : TapNum = UserMemory.Tap.Tap2
                    Case 3 : TapNum = UserMemory.Tap.Tap3
                    Case 4 : TapNum = UserMemory.Tap.Tap4
                    Case 5 : TapNum = UserMemory.Tap.Tap5
                End Select
                If EE.TapActive(TapCount, NumTaps) = 0 Then
                    ' An empty or non-numeric cell is treated as 0, which GetSlewRate maps to its
                    ' lowest band.
                    If IsNumeric(tapsgrid(1, TapCount)) = True Then
                        Temp = tapsgrid(1, TapCount)
                    Else
                        Temp = 0
                    End If
                    ThisRate = GetSlewRate(Temp)
                    EE.SlewOn(TapNum) = ThisRate
                    '_____________________________________________________________________
                    If IsNumeric(tapsgrid(2, TapCount)) = True Then
                        Temp = tapsgrid(2, TapCount)
                    Else
                        Temp = 0
                    End If
                    ThisRate = GetSlewRate(Temp)
                    EE.SlewOff(TapNum) = ThisRate
                Else
                    EE.SlewOn(TapNum) = 0
                    EE.SlewOff(TapNum) = 0
                End If
            Next TapCount
        End If
    End Sub

    ''' <summary>
    ''' Picks the first band whose upper limit exceeds SlewTime, checking the limits from lowest to
    ''' highest. Example: 25 fails the 8.4 and 19.5 tests and passes the 30.7 test, so it returns
    ''' ToMilliseconds1_. Negative times fall in the lowest band, and anything 175.7 or above
    ''' returns ToMilliseconds14_.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As Single) As UserMemory.Slew_Rate
        Select Case SlewTime
            Case Is < 8.4F : Return UserMemory.Slew_Rate.ToMilliseconds250
            Case Is < 19.5F : Return UserMemory.Slew_Rate.ToMilliseconds500_
            Case Is < 30.7F : Return UserMemory.Slew_Rate.ToMilliseconds1_
            Case Is < 40.5F : Return UserMemory.Slew_Rate.ToMilliseconds2_
            Case Is < 49.4F : Return UserMemory.Slew_Rate.ToMilliseconds3_
            Case Is < 56.5F : Return UserMemory.Slew_Rate.ToMilliseconds4_
            Case Is < 64.2F : Return UserMemory.Slew_Rate.ToMilliseconds5_
            Case Is < 74.2F : Return UserMemory.Slew_Rate.ToMilliseconds6_
            Case Is < 83.5F : Return UserMemory.Slew_Rate.ToMilliseconds7_
            Case Is < 91.5F : Return UserMemory.Slew_Rate.ToMilliseconds8_
            Case Is < 101.2F : Return UserMemory.Slew_Rate.ToMilliseconds9_
            Case Is < 113.2F : Return UserMemory.Slew_Rate.ToMilliseconds10_
            Case Is < 128.4F : Return UserMemory.Slew_Rate.ToMilliseconds11_
            Case Is < 148.3F : Return UserMemory.Slew_Rate.ToMilliseconds12_
            Case Is < 175.7F : Return UserMemory.Slew_Rate.ToMilliseconds13_
            Case Else : Return UserMemory.Slew_Rate.ToMilliseconds14_
        End Select
    End Function

End Class
