' Loads this customer configuration form from the EE memory object and checks the user's edits to
' the demand and duty-cycle boxes before they are written back. ReadFromEE fills the mode, tap,
' voltage, horsepower, rotation, input, output, braking, delay, slew, torque and low-speed-limit
' controls. While it runs, flags hold off UI updates and GUID auto-update. Each of the four
' numeric boxes follows one cycle: Enter records the value on entry, Validating rejects bad input
' with a message and e.Cancel, and Validated calls StoreValues and then UpdateUserInterface.
' StoreValues turns the percentages and demands into byte-scale EE values, and frmDemandAdj with
' AdjustDemand offers corrected demands when a new min duty cycle gives GetYAxisIntercept a
' negative result.
Imports System.Math
Imports System.ComponentModel
Imports ECM_Objects.UserMemory

Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

#Region " Form Overrides "

    ''' <summary>
    ''' Fills every control from EE. The three flags set first are restored at the end of the Try
    ''' block, or in the Catch when loading fails. Any failure, including the CType to
    ''' UserMemoryEnduraPro, is rethrown as CustomerConfigException with the original as inner
    ''' exception.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        Dim i As Integer
        Dim tmpThisTap As Tap
        Dim tmpSpeed As Single
        Dim tmpTorque As String
        Try
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True
            ' The mode list is rebuilt on every read, so repeated calls do not add duplicate
            ' entries, and the "Variable Speed" entry appears only when App exists and allows it.
            cboMode.Items.Clear()
            cboMode.Items.Add("Discrete Speeds")
            If App IsNot Nothing Then
                If App.AllowProgramVSpd_Endura_Pro Then
                    cboMode.Items.Add("Variable Speed")
                End If
            End If
            ' The box can be used only when there is a real choice (two entries) and interaction
            ' has not been disabled.
            If cboMode.Items.Count > 1 AndAlso Not _interactionDisabled Then
                cboMode.Enabled = True
            Else
                cboMode.Enabled = False
            End If
            lblMode.Visible = True
            cboMode.Visible = True
            ' With one entry, the mode is fixed at "Discrete Speeds" and both label and box are
            ' hidden. With two entries, only SpecPWM and SpecTorque choose an entry and a radio
            ' button. Any other mode leaves the freshly cleared box with no selection.
            If cboMode.Items.Count = 1 Then
                cboMode.SelectedIndex = 0
                lblMode.Visible = False
                cboMode.Visible = False
            Else
                If EE.OpMode = OperatingMode.SpecPWM Then
                    cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")
                    rbSpecPct.Checked = True
                ElseIf EE.OpMode = OperatingMode.SpecTorque Then
                    cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
                    rbSpecTq.Checked = True
                End If
            End If
            ' Linear search for EE.Taps among the items. If nothing matches, or the list is empty,
            ' i finishes past the last index and is turned into -1, which clears the selection
            ' instead of picking a wrong entry.
            For i = 0 To cboNumTaps.Items.Count - 1
                If cboNumTaps.Items(i) = EE.Taps Then Exit For
            Next
            If i > cboNumTaps.Items.Count - 1 Then i = -1
            cboNumTaps.SelectedIndex = i
            ' Same search-or-clear pattern as the tap count, matched against the voltage EE
            ' reports from ProgramExpectedVoltage(True, "").
            For i = 0 To cboPgmVolts.Items.Count - 1
                If cboPgmVolts.Items(i) = EE.ProgramExpectedVoltage(True, "") Then Exit For
            Next
            If i > cboPgmVolts.Items.Count - 1 Then i = -1
            cboPgmVolts.SelectedIndex = i
            ' A Horsepower value outside these six cases leaves cboHP.Text as it was, which
            ' matters later because the torque rows map this text back to an HP value.
            Select Case EE.Horsepower
                Case HP.Def_OneHP
                    cboHP.Text = "1 (Up to 1200 RPM)"
                Case HP.Def_Three_Fourth
                    cboHP.Text = "3/4 (Up to 1200 RPM)"
                Case HP.Def_HP
                    cboHP.Text = "1/2 (Up to 1200 RPM)"
                Case HP.Def_One_Third
                    cboHP.Text = "1/3 (Up to 1200 RPM)"
                Case HP.Def_HP_Hi_Spd
                    cboHP.Text = "1/2 (Up to 1800 RPM)"
                Case HP.Def_One_Third_Hi_Spd
                    cboHP.Text = "1/3 (Up to 1800 RPM)"
            End Select
            Select Case EE.Rotation(1)
                Case Rotation_Direction.CW
                    cboRotDir.Text = "CW"
                Case Rotation_Direction.CCW
                    cboRotDir.Text = "CCW"
            End Select
            Select Case EE.ControlPowerSource
                Case Ctl_Voltage.AC : cboInputType.Text = "AC"
                Case Ctl_Voltage.DC : cboInputType.Text = "DC"
            End Select
            Select Case EE.OutputState
                Case Output_Mode.OneTap_Sec : cboOutputType.Text = "T4 Out, T5 12v"
                Case Output_Mode.NoTaps : cboOutputType.Text = "None"
            End Select
            If EE.BrakingOption = True Then
                cboBraking.Text = "Yes"
            Else
                cboBraking.Text = "No"
            End If
            ' The stored off-delay is scaled by 7.5 for display, so a stored 4 shows as "30.00".
            txtMaxOffDelay.Text = Format(m_EE.MaxOffDelay * 7.5, "0.00")

            ' Fills grid rows 1 (on slew) and 2 (off slew) for columns 1 to 5 with GetSlewTime of
            ' the SlewOn/SlewOff value for tmpThisTap. The first column's values are also copied
            ' into txtOnSlew and txtOffSlew.
            For i = 1 To 5
                Select Case i
                    Case 1 : tmpThisTap = Tap.Tap1
                    Case 2 : tmpThisTap = Tap.Tap1
                    Case 3 : tmpThisTap = Tap.Tap1
                    Case 4 : tmpThisTap = Tap.Tap1
                    Case 5 : tmpThisTap = Tap.Tap1
                End Select

                tmpSpeed = GetSlewTime(EE.SlewOn(tmpThisTap))
                tapsgrid(1, i) = Format(tmpSpeed, "0.00")
                If i = 1 Then txtOnSlew.Text = Format(tmpSpeed, "0.00")

                tmpSpeed = GetSlewTime(EE.SlewOff(tmpThisTap))
                tapsgrid(2, i) = Format(tmpSpeed, "0.00")
                If i = 1 Then txtOffSlew.Text = Format(tmpSpeed, "0.00")
            Next

            ' Rows 3 and 4 take the raw repeat on/off delay values for Tap1 to Tap5 without any
            ' formatting.
            For i = 1 To 5
                Select Case i
                    Case 1 : tmpThisTap = Tap.Tap1
                    Case 2 : tmpThisTap = Tap.Tap2
                    Case 3 : tmpThisTap = Tap.Tap3
                    Case 4 : tmpThisTap = Tap.Tap4
                    Case 5 : tmpThisTap = Tap.Tap5
                End Select
                tapsgrid(3, i) = m_EE.RptOnDelay(tmpThisTap)
                tapsgrid(4, i) = m_EE.RptOffDelay(tmpThisTap)
            Next

            For i = 1 To 5
                Select Case i
                    Case 1 : tmpThisTap = Tap.Tap1
                    Case 2 : tmpThisTap = Tap.Tap2
                    Case 3 : tmpThisTap = Tap.Tap3
                    Case 4 : tmpThisTap = Tap.Tap4
                    Case 5 : tmpThisTap = Tap.Tap5
                End Select

                ' Demand is on a 0 to 255 scale, so dividing by 255 gives the fraction of full
                ' output. A zero demand leaves both torque cells blank instead of showing "0.00".
                If Convert.ToSingle(EE.Demand(tmpThisTap)) <> 0 Then
                    tmpTorque = CStr((EE.Demand(tmpThisTap) / 255))
                    ' The HP is recovered from the combo text set above. Unmatched text gives
                    ' ThisHP = 0, and that 0 is then passed to GetFullOutputTorque.
                    Select Case cboHP.Text
                        Case "1 (Up to 1200 RPM)"
                            ThisHP = HP.Def_OneHP
                        Case "3/4 (Up to 1200 RPM)"
                            ThisHP = HP.Def_Three_Fourth
                        Case "1/2 (Up to 1200 RPM)"
                            ThisHP = HP.Def_HP
                        Case "1/3 (Up to 1200 RPM)"
                            ThisHP = HP.Def_One_Third
                        Case "1/2 (Up to 1800 RPM)"
                            ThisHP = HP.Def_HP_Hi_Spd
                        Case "1/3 (Up to 1800 RPM)"
                            ThisHP = HP.Def_One_Third_Hi_Spd
                        Case Else
                            ThisHP = 0
                    End Select

                    ' Row 5 is the fraction times App.GetFullOutputTorque for this HP and motor
                    ' type, and row 6 is the same fraction as a percent. Example: demand 51 gives
                    ' 0.2, so row 6 shows "20.00", and a full torque of 40 gives "8.00" in row 5.
                    tapsgrid(5, i) = Format(Convert.ToSingle(tmpTorque) * App.GetFullOutputTorque(ThisHP, EE.MotorProductType), "0.00")
                    tapsgrid(6, i) = Format(CDbl(tmpTorque) * 100, "0.00")
                Else
                    tapsgrid(5, i) = ""
                    tapsgrid(6, i) = ""
                End If
            Next i
            ' Each tap's rotation goes into the RotDir row of its column. Any value other than CW
            ' or CCW leaves that cell unchanged.
            If EE.Rotation(1) = Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 1) = "CCW"
            ElseIf EE.Rotation(1) = Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 1) = "CW"
            End If
            If EE.Rotation(2) = Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 2) = "CCW"
            ElseIf EE.Rotation(2) = Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 2) = "CW"
            End If
            If EE.Rotation(3) = Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 3) = "CCW"
            ElseIf EE.Rotation(3) = Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 3) = "CW"
            End If
            If EE.Rotation(4) = Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 4) = "CCW"
            ElseIf EE.Rotation(4) = Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 4) = "CW"
            End If
            If EE.Rotation(5) = Rotation_Direction.CCW Then
                tapsgrid(GridRows.RotDir, 5) = "CCW"
            ElseIf EE.Rotation(5) = Rotation_Direction.CW Then
                tapsgrid(GridRows.RotDir, 5) = "CW"
            End If
            'Low speed limit:
            If CType(EE, ECM_Objects.UserMemoryEnduraPro).LowSpeedLimitFlag Then
                cboLowSpdLim.Text = "400 RPM"
            Else
                cboLowSpdLim.Text = "600 RPM"
            End If
            ' The flags are released only after every control is filled, so UI-update code does
            ' not react to the partial state set during the load.
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            ' The same three flags are restored before rethrowing, so a failed read does not leave
            ' the form stuck with updates disabled.
            EnableUIUpdates = True
            ReadingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

#End Region

#Region " Control events "

    ''' <summary>
    ''' This and the following GotFocus handlers all copy the focused control's ToolTip1 text into
    ''' txtHelp, so the help panel follows keyboard focus as well as hover.
    ''' </summary>
    Private Sub cboMode_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboMode)
    End Sub

    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboNumTaps.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboNumTaps)
    End Sub

    Private Sub cboRotDir_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboRotDir.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboRotDir)
    End Sub

    Private Sub cboInputType_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboInputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboInputType)
    End Sub

    Private Sub cboOutputType_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboOutputType.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboOutputType)
    End Sub

    Private Sub txtOnSlew_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtOnSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOnSlew)
    End Sub

    Private Sub txtOffSlew_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtOffSlew.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtOffSlew)
    End Sub

    Private Sub txtMaxOffDelay_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtMaxOffDelay.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtMaxOffDelay)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboPgmVolts.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    Private Sub cboBraking_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboBraking.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboBraking)
    End Sub

    ''' <summary>
    ''' Shows fixed help text for the grid row the new selection starts on, taken from rng.TopRow.
    ''' Rows without a case, such as the header, clear the help box.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim rng As C1.Win.C1FlexGrid.CellRange
        rng = e.NewRange
        Select Case rng.TopRow
            Case GridRows.OnDelay
                txtHelp.Text = "On delay is the time that the motor will stay off after receiving an off command."
            Case GridRows.OffDelay
                txtHelp.Text = "Off delay is the time that the motor will continue running at the specified torque after receiving an off command."
            Case GridRows.OffSlew
                txtHelp.Text = "Off slew is the time the motor takes to ramp down from full torque."
            Case GridRows.OnSlew
                txtHelp.Text = "On slew is the time the motor takes to ramp up to full torque."
            Case GridRows.PctFullOutput
                txtHelp.Text = "Percent of full output torque given the specified horsepower.  Full output torque is:" & vbNewLine & _
                                "1 HP: 80 oz-ft (1200 RPM)" & vbNewLine & _
                                "3/4 HP: 60 oz-ft (1200 RPM)" & vbNewLine & _
                                "1/2 HP: 40 oz-ft (1200 RPM), 25.5 oz-ft (1800 RPM)" & vbNewLine & _
                                "1/3 HP: 27 oz-ft (1200 RPM), 17 oz-ft (1800 RPM)"
            Case GridRows.RotDir
                txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
            Case GridRows.Torque
                txtHelp.Text = "Operating torque.  Valid torque ranges are:" & vbNewLine & _
                                "1 HP: 80 oz-ft (1200 RPM)" & vbNewLine & _
                                "3/4 HP: 60 oz-ft (1200 RPM)" & vbNewLine & _
                                "1/2 HP: 40 oz-ft (1200 RPM), 25.5 oz-ft (1800 RPM)" & vbNewLine & _
                                "1/3 HP: 27 oz-ft (1200 RPM), 17 oz-ft (1800 RPM)"
            Case Else
                txtHelp.Text = ""
        End Select
    End Sub

    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tapsgrid.GotFocus
        Dim rColrng As C1.Win.C1FlexGrid.CellRange
        Dim rngScrColt As C1.Win.C1FlexGrid.CellRange
        Dim rw As GridRows
        ' A range of (-1, -1) stands in as the previous selection for the event arguments built
        ' below.
        rngScrColt = tapsgrid.GetCellRange(-1, -1)
        ' When the grid has no current cell, it picks the first visible row from OnSlew through
        ' RotDir, in column 1. If none are visible, the For loop leaves rw one past RotDir, and
        ' that value is still assigned to Row.
        If (tapsgrid.Row = -1) Or (tapsgrid.Col = -1) Then
            For rw = GridRows.OnSlew To GridRows.RotDir
                If tapsgrid.Rows(rw).Visible = True Then Exit For
            Next rw
            tapsgrid.Row = rw
            tapsgrid.Col = 1
            rColrng = tapsgrid.GetCellRange(rw, 1)
        Else
            rColrng = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If
        ' Calls the row-change handler directly so the help text also appears when focus arrives
        ' without a cell change.
        tapsgrid_AfterRowColChange(tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(rngScrColt, rColrng))

    End Sub

#End Region

#Region " Base Class Overrides "
    ''' <summary>
    ''' Write-only overrides of the base class; they only push the given text or image into this
    ''' form's label and picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
            Me.PictureBox1.Image = value
        End Set
    End Property


    ''' <summary>
    ''' Records the value on entry so Validating can skip its range checks when nothing changed.
    ''' After a cancelled validation, the flag makes this Enter skip recording once, so the
    ''' remembered value stays the one from before the rejected edit.
    ''' </summary>
    Private Sub txtMinDemand_Enter(sender As Object, e As System.EventArgs) Handles txtMinDemand.Enter
        If _MinDemandCancelled Then
            _MinDemandCancelled = False
            Exit Sub
        End If

        _MinDemandPreviousValue = 0
        Double.TryParse(txtMinDemand.Text.Trim(), _MinDemandPreviousValue)
    End Sub

    Private Sub txtMinDemand_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating
        Dim _MinDemand As Double

        If Not IsNumeric(txtMinDemand.Text) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' These two conversions discard their results; they throw if either duty-cycle box holds
        ' text that cannot be converted.
        Convert.ToDouble(txtMinDC.Text)
        Convert.ToDouble(txtOnDC.Text)
        _MinDemand = Convert.ToDouble(txtMinDemand.Text)
        Dim _MaxDemand As Double = Convert.ToDouble(txtMaxDemand.Text)

        ' Range checks run only when the value differs from the one recorded on Enter, so an
        ' unchanged value passes even if it is out of range.
        If (_MinDemandPreviousValue <> _MinDemand) Then
            If (_MinDemand < 0) Then
                MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' Min must stay at least 0.4% of max below max. Example: with max demand 1000, any min
            ' of 996 or more is rejected.
            If _MinDemand >= _MaxDemand - (_MaxDemand * 0.004) Then
                MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtMinDemand_Validated(sender As Object, e As System.EventArgs) Handles txtMinDemand.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.OperatorInterface)
    End Sub

    Private Sub txtMaxDemand_Enter(sender As Object, e As System.EventArgs) Handles txtMaxDemand.Enter
        If _MaxDemandCancelled Then
            _MaxDemandCancelled = False
            Exit Sub
        End If

        _MaxDemandPreviousValue = 0
        Double.TryParse(txtMaxDemand.Text.Trim(), _MaxDemandPreviousValue)
    End Sub

    ''' <summary>
    ''' Follows the same Enter/Validating/cancel-flag pattern as min demand, checking the upper
    ''' limit first and then the 0.4% spacing against min demand.
    ''' </summary>
    Private Sub txtMaxDemand_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating
        Dim _MaxDemand As Double
        Dim _MinDemand As Double

        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        _MinDemand = Convert.ToDouble(txtMinDemand.Text)
        _MaxDemand = Convert.ToDouble(txtMaxDemand.Text)
        Dim _MinDC As Double = Convert.ToDouble(txtMinDC.Text)

        If (_MaxDemandPreviousValue <> _MaxDemand) Then
            ' The upper limit is EE1's maximum PWM demand converted into the EE's current display
            ' units, and the same converted value is shown in the message.
            If (_MaxDemand > EE1.ConvertDemand(EE1.DemandMaxPWM, UnitsType.PWM, EE.DemandUnits)) Then
                MessageBox.Show("Max demand must be a number <= " & EE1.ConvertDemand(EE1.DemandMaxPWM, UnitsType.PWM, EE.DemandUnits).ToString(), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            If _MinDemand >= _MaxDemand - (_MaxDemand * 0.004) Then
                MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' If the new max makes GetYAxisIntercept of (min DC, min demand, MaxDutyCycle, max
            ' demand) negative, the min duty cycle is recomputed with GetXAxisIntercept and
            ' written into txtMinDC. The demand edit itself is accepted.
            If (GetYAxisIntercept(_MinDC, _MinDemand, MaxDutyCycle, _MaxDemand) < 0) Then
                Dim _MinDutyCycle = GetXAxisIntercept(0, 0, 100, _MaxDemand, _MinDemand)
                txtMinDC.Text = _MinDutyCycle.ToString()
            End If
        End If
    End Sub

    Private Sub txtMaxDemand_Validated(sender As Object, e As System.EventArgs) Handles txtMaxDemand.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.OperatorInterface)
    End Sub

    Private Sub txtMinDC_Enter(sender As Object, e As System.EventArgs) Handles txtMinDC.Enter
        If _MinDCCancelled Then
            _MinDCCancelled = False
            Exit Sub
        End If

        _MinDCPreviousValue = 0
        Double.TryParse(txtMinDC.Text.Trim(), _MinDCPreviousValue)
    End Sub

    Private Sub txtMinDC_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating
        Dim _OnDC As Double
        Dim _MinDC As Double
        Dim _MinDemand As Double
        Dim _MaxDemand As Double

        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        _OnDC = Convert.ToDouble(txtOnDC.Text)
        _MinDC = Convert.ToDouble(txtMinDC.Text)
        _MinDemand = Convert.ToDouble(txtMinDemand.Text)
        _MaxDemand = Convert.ToDouble(txtMaxDemand.Text)

        If (_MinDCPreviousValue <> _MinDC) Then

            If _MinDC < 0 Then
                MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' Min duty cycle must stay at least 0.4% of on duty cycle below it. Example: with on
            ' DC 80, min DC must be below 79.68.
            If _MinDC >= _OnDC - (_OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' Only a negative intercept with a non-negative min demand triggers the adjustment
            ' dialog. Otherwise the new min DC is accepted as typed.
            If (GetYAxisIntercept(_MinDC, _MinDemand, MaxDutyCycle, _MaxDemand) < 0) Then
                If _MinDemand >= 0 Then
                    ' Candidate demands come from GetYIntercept with the new min DC, MaxDutyCycle
                    ' and the current demands; each is offered only if it is usable.
                    Dim TempMinDemand As Integer = GetYIntercept(_MinDC, MaxDutyCycle, _MaxDemand)
                    Dim TempMaxDemand As Integer = GetYIntercept(MaxDutyCycle, _MinDC, _MinDemand)
                    Dim AllowMinDemand As Boolean = True
                    Dim AllowMaxDemand As Boolean = True

                    ' Both options share the same 0.4% spacing test, so when current min and max
                    ' demand are too close, neither is offered. The candidate min is also refused
                    ' when negative, and the candidate max when zero.
                    If (_MinDemand >= (_MaxDemand - (_MaxDemand * 0.004))) Then AllowMinDemand = False
                    If TempMinDemand < 0 Then AllowMinDemand = False

                    If _MinDemand >= (_MaxDemand - (_MaxDemand * 0.004)) Then AllowMaxDemand = False
                    If TempMaxDemand = 0 Then AllowMaxDemand = False

                    If (AllowMaxDemand = True) Or (AllowMinDemand = True) Then
                        ' The dialog is modal, and AdjustDemand runs from its OnSelection event
                        ' while this validation is still pending. e.Cancel is not set on this
                        ' path, so the new min DC passes and Validated stores it.
                        Dim frmAdj As New frmDemandAdj With {.MinDemand = TempMinDemand, .AllowMinDemand = AllowMinDemand, .MaxDemand = TempMaxDemand, .AllowMaxDemand = AllowMaxDemand}
                        AddHandler frmAdj.OnSelection, AddressOf AdjustDemand
                        frmAdj.ShowDialog()
                        frmAdj.Dispose()
                    Else
                        MessageBox.Show("Min duty cycle puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' With no acceptable option, the box is reset to Original_MinDutyCycle and
                        ' focus is held there.
                        txtMinDC.Text = Original_MinDutyCycle.ToString()
                        _MinDCCancelled = True
                        e.Cancel = True
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub txtMinDC_Validated(sender As Object, e As System.EventArgs) Handles txtMinDC.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.OperatorInterface)
    End Sub

    Private Sub txtOnDC_Enter(sender As Object, e As System.EventArgs) Handles txtOnDC.Enter
        If _OnDCCancelled Then
            _OnDCCancelled = False
            Exit Sub
        End If

        _OnDCPreviousValue = 0
        Double.TryParse(txtOnDC.Text.Trim(), _OnDCPreviousValue)
    End Sub

    Private Sub txtOnDC_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating
        Dim _OnDC As Double
        Dim _MinDC As Double

        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        _OnDC = Convert.ToDouble(txtOnDC.Text)
        _MinDC = Convert.ToDouble(txtMinDC.Text)

        ' The 100% ceiling is checked on every validation, while the spacing check below runs only
        ' when the value changed since Enter.
        If _OnDC > 100 Then
            MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If _OnDCPreviousValue <> _OnDC Then
            If (_MinDC >= _OnDC - (_OnDC * 0.004)) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtOnDC_Validated(sender As Object, e As System.EventArgs) Handles txtOnDC.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.OperatorInterface)
    End Sub

    ''' <summary>
    ''' Handles frmDemandAdj.OnSelection by copying the chosen demand into its box. Any other
    ''' selection puts Original_MinDutyCycle back into txtMinDC. Setting Text here does not run
    ''' those boxes' validation.
    ''' </summary>
    Private Sub AdjustDemand(sender As Object, e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                txtMinDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString()
            Case frmDemandAdj.AdjustType.MaxDemand
                txtMaxDemand.Text = CType(sender, frmDemandAdj).MaxDemand.ToString()
            Case Else
                txtMinDC.Text = Original_MinDutyCycle.ToString()
        End Select
    End Sub

    ''' <summary>
    ''' Skipped while _IsLoading, so the form's own loading does not write back to EE.
    ''' </summary>
    Public Sub StoreValues()

        If _IsLoading Then Exit Sub

        Dim _MinDC As Short
        Dim _OnDC As Short
        Dim _MaxDemand As Short
        Dim _MinDemandByte As Short

        ' Percent values are scaled to 0 to 255 and rounded by CShort to the nearest even on a
        ' tie. Example: 50% gives 127.5, which becomes 128, and 25% gives 63.75, which becomes 64.
        _MinDC = CShort(Convert.ToSingle(txtMinDC.Text) / 100 * 255)
        _OnDC = CShort(Convert.ToSingle(txtOnDC.Text) / 100 * 255)
        ' The stored min demand is the GetYAxisIntercept result for the two duty cycles and two
        ' demands, not the typed min demand.
        _MinDemandByte = DemandInByte(GetYAxisIntercept(Convert.ToDouble(txtMinDC.Text), Convert.ToDouble(txtMinDemand.Text), MaxDutyCycle, Convert.ToDouble(txtMaxDemand.Text)))
        ' Max demand is rounded half away from zero before conversion, so 99.5 becomes 100 instead
        ' of the 100 or 99 that banker's rounding could give.
        Dim _MaxDemandDbl As Double = Math.Round(Convert.ToDouble(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
        _MaxDemand = DemandInByte(Convert.ToInt16(_MaxDemandDbl))

        EE.PWMTurnOffPoint = _MinDC
        EE.PWMTurnOnPoint = _OnDC
        EE.PWMDemand(PWMDemandLevel.MinDemand) = _MinDemandByte
        EE.PWMDemand(PWMDemandLevel.MaxDemand) = _MaxDemand

    End Sub

    ''' <summary>
    ''' Converts a demand in the EE's display units to PWM units through EE1. It rounds the result
    ''' with Convert.ToInt16 (nearest even on a tie) and returns what EE1.ProperDemandInByte gives
    ''' for it.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        Dim _inByte As Single
        _inByte = EE1.ConvertDemandPWM(demandInDisp, EE.DemandUnits, UnitsType.PWM)
        Return EE1.ProperDemandInByte(Convert.ToInt16(_inByte))
    End Function

#End Region ' Base Class Overrides

End Class
