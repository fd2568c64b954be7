' Validates this configuration form's inputs, handles their change events and writes accepted
' values into EE. Duty-cycle boxes are checked in Validating against a baseline captured on Enter,
' so an unchanged value skips the ordering check; Validated then calls StoreValues and
' UpdateUserInterface. Combo boxes set EE properties directly. Tap grid cells are checked in
' ValidateEdit, and AfterEdit or a tap-count change writes per-tap speeds, slews and off delays
' through the three Write methods, which do nothing while ReadingFromEE is True. The chart
' routines lay out the discrete bar chart and rebuild the duty-cycle area chart from the text
' boxes.
Option Strict On
Option Explicit On
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports System.ComponentModel

Partial Public Class Customer_Configuration_SyMAX_i56
    Inherits CustomerConfigurationBase
#Region "     Private Variables     "

#End Region

    ''' <summary>
    ''' Rejects non-numeric text. When the value differs from _MinDCPreviousValue, it enforces
    ''' ordering against the on duty cycle: normally min must be below on by more than 0.4% of on,
    ''' and with chkInvertedSignal checked on must be below min by more than 0.4% of min. Each
    ''' rejection shows a message, sets _MinDCCancelled and cancels so focus stays in the box.
    ''' </summary>
    Private Sub txtMinDutyCycle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDutyCycle.Validating
        If Not IsNumeric(txtMinDutyCycle.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
        Else
            Dim OnDutycycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)
            Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
            Dim MinSpeed As Double = Convert.ToDouble(txtMinSpeed.Text)
            Dim MaxSpeed As Double = Convert.ToDouble(txtMaxSpeed.Text)
            ' An unchanged value is accepted without the ordering check, so leaving the box again
            ' does not re-raise an error caused by edits made elsewhere.
            If _MinDCPreviousValue <> MinDutyCycle Then
                'Do a validation if the value has actually changed
                If MinDutyCycle < 0 Then
                    MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MinDCCancelled = True
                    e.Cancel = True
                Else
                    If Not chkInvertedSignal.Checked = True Then
                        ' Example: on = 50 gives a limit of 50 - 0.2 = 49.8, so min 49.7 passes
                        ' and 49.9 is rejected.
                        If Not MinDutyCycle < OnDutycycle - (OnDutycycle * 0.004) Then
                            MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _MinDCCancelled = True
                            e.Cancel = True
                        End If
                    Else
                        ' The empty Then branch is the accepted case. Example: min = 20 gives a
                        ' limit of 19.92, so on 19.9 passes and 19.95 is rejected.
                        If OnDutycycle < MinDutyCycle - (MinDutyCycle * 0.004) Then
                        Else
                            MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _MinDCCancelled = True
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validated is raised only when Validating did not cancel, so StoreValues and the UI refresh
    ''' see only accepted values.
    ''' </summary>
    Private Sub txtMinDutyCycle_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDutyCycle.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.Default_Curve)
    End Sub

    ''' <summary>
    ''' Captures the entry-time value that Validating compares against. After a cancelled validation
    ''' focus comes back here; clearing the flag without re-reading keeps the pre-edit baseline, so
    ''' the rejected text still counts as changed next time. Text that does not parse gives a
    ''' baseline of 0.
    ''' </summary>
    Private Sub txtOnDutyCycle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDutyCycle.Enter
        If Me._OnDCCancelled = True Then
            'Do nothing, continue
            _OnDCCancelled = False
        Else
            _OnDCPreviousValue = 0
            Dim Temp As Double
            If Double.TryParse(txtOnDutyCycle.Text.Trim, Temp) Then
                _OnDCPreviousValue = Temp
            Else
                _OnDCPreviousValue = 0.0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the min duty cycle box, with an extra 100% ceiling that applies even when the
    ''' value is unchanged.
    ''' </summary>
    Private Sub txtOnDutyCycle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDutyCycle.Validating
        'Make sure the value is numeric, if the txtOnDutyCycle control has a value
        If Not IsNumeric(txtOnDutyCycle.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
        Else
            Dim OnDutycycle As Double = Convert.ToDouble(txtOnDutyCycle.Text)
            Dim MinDutyCycle As Double = Convert.ToDouble(txtMinDutyCycle.Text)
            If OnDutycycle > 100 Then
                MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                ' The value is already rejected, so the ordering check is skipped.
                Exit Sub
            End If
            If Me._OnDCPreviousValue <> OnDutycycle Then
                'We are go with the value, lets do a validation
                If Not chkInvertedSignal.Checked = True Then
                    If Not MinDutyCycle < OnDutycycle - (OnDutycycle * 0.004) Then
                        MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _OnDCCancelled = True
                        e.Cancel = True
                    End If
                Else
                    If OnDutycycle < MinDutyCycle - (MinDutyCycle * 0.004) Then
                    Else
                        MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _OnDCCancelled = True
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only after a non-cancelled Validating, mirroring the min duty cycle handler.
    ''' </summary>
    Private Sub txtOnDutyCycle_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDutyCycle.Validated
        StoreValues()
        UpdateUserInterface(True, OperatingMode.Default_Curve)
    End Sub

    ''' <summary>
    ''' tapnum must be a defined Tap value, otherwise ArgumentOutOfRangeException is thrown. The
    ''' tap's demand is zeroed and its on and off slews are copied from T0.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(Tap), tapnum) Then Throw New ArgumentOutOfRangeException("tapnum")
        Dim CurrentTap As Tap = CType(tapnum, Tap)
        EE.Demand(CurrentTap) = 0
        EE.SlewOff(CurrentTap) = EE.SlewOff(Tap.T0)
        EE.SlewOn(CurrentTap) = EE.SlewOn(Tap.T0)
    End Sub

    ''' <summary>
    ''' "Discrete Speed" locks the signal type, shows the tap controls and chart, and selects
    ''' DiscreteTap. "Variable Speed" maps the signal type index to curve, PWM or frequency mode and
    ''' hides the tap controls. Any other text selects Default_Curve. Every branch ends with a UI
    ''' refresh.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speed"
                cboSignalType.Enabled = False
                lblNumTaps.Visible = True
                cboNumTaps.Visible = True
                DiscreteChart.Visible = True

                EE.OpMode = OperatingMode.DiscreteTap

                'Default "Number of taps" looking at the highest active tap.
                For I As Int16 = 8 To 1 Step -1
                    If EE.TapActive(CType(I, UserMemory.Tap)) = TapState.Active OrElse EE.TapActive(CType(I, UserMemory.Tap)) = TapState.ActiveWithoutSignal Then
                        cboNumTaps.SelectedIndex = cboNumTaps.Items.IndexOf(I)
                        Exit For
                    End If
                Next

                ' If no tap matched, or the number is not found among the items, the index stays
                ' -1 and falls back to the first entry.
                If cboNumTaps.SelectedIndex < 0 Then cboNumTaps.SelectedIndex = 0

            Case "Variable Speed"
                ' While _interactionDisabled is set, the signal type combo stays disabled even in
                ' variable mode.
                If Not Me._interactionDisabled Then cboSignalType.Enabled = True
                DiscreteChart.Visible = False

                ' An out-of-range index, including -1 for no selection, is reset to 0 (curve).
                ' Changing SelectedIndex can raise cboSignalType_SelectedValueChanged, which sets
                ' the same OpMode.
                If cboSignalType.SelectedIndex > 2 OrElse cboSignalType.SelectedIndex < 0 Then cboSignalType.SelectedIndex = 0
                Select Case cboSignalType.SelectedIndex
                    Case 0
                        EE.OpMode = OperatingMode.UserSpecified_Curve
                    Case 1
                        EE.OpMode = OperatingMode.UserSpecified_PWM
                    Case 2
                        EE.OpMode = OperatingMode.UserSpecified_Freq
                    Case Else
                        EE.OpMode = OperatingMode.UserSpecified_Curve
                End Select

                lblNumTaps.Visible = False
                cboNumTaps.Visible = False

            Case Else
                EE.OpMode = OperatingMode.Default_Curve
        End Select

        UpdateUserInterface(True, OperatingMode.Default_Curve)
    End Sub

    ''' <summary>
    ''' Analog inversion can be turned on only for index 1 (PWM). Indexes 0 and 2 uncheck and
    ''' disable it, which through its CheckedChanged handler also clears AnalogInverted. Any other
    ''' index changes nothing.
    ''' </summary>
    Private Sub cboSignalType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalType.SelectedValueChanged
        Select Case cboSignalType.SelectedIndex
            Case 0
                chkEnableAnalogInversion.Checked = False
                chkEnableAnalogInversion.Enabled = False
                EE.OpMode = OperatingMode.UserSpecified_Curve
            Case 1
                chkEnableAnalogInversion.Enabled = True
                EE.OpMode = OperatingMode.UserSpecified_PWM
            Case 2
                chkEnableAnalogInversion.Checked = False
                chkEnableAnalogInversion.Enabled = False
                EE.OpMode = OperatingMode.UserSpecified_Freq
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 selects Tachometer_Input and 1 selects Speed_Output. Any other index, such as -1,
    ''' leaves OutputState as it was.
    ''' </summary>
    Private Sub cboReportSpeedOutput_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReportSpeedOutput.SelectedValueChanged
        If cboReportSpeedOutput.SelectedIndex = 0 Then
            EE.OutputState = Output_Mode.Tachometer_Input
        ElseIf cboReportSpeedOutput.SelectedIndex = 1 Then
            EE.OutputState = Output_Mode.Speed_Output
        End If
    End Sub

    ''' <summary>
    ''' Sets Horsepower to HP.SyMax_i56 whatever item is selected, then refreshes the UI.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tapCount As Integer
        If IsNumeric(cboNumTaps.Text) Then tapCount = CInt(cboNumTaps.Text)

        EE.Horsepower = HP.SyMax_i56

        UpdateUserInterface(True, OperatingMode.Default_Curve)
    End Sub

    ''' <summary>
    ''' Horsepower is saved before the voltage write and restored after it, so it ends with its
    ''' prior value whatever the voltage setter does to it. A new GUID_ee is generated only when
    ''' GUIDAutoUpdateAllowed is True.
    ''' </summary>
    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged
        Dim tempHP As HP = EE.Horsepower
        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
        If EE.GUIDAutoUpdateAllowed Then
            EE.GUID_ee = Guid.NewGuid
        End If
        EE.Horsepower = tempHP
    End Sub

    ''' <summary>
    ''' Refreshes the UI, then, unless values are being loaded into the form, rewrites all three tap
    ''' rows so taps outside the new count are written as zero or S0.
    ''' </summary>
    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged
        UpdateUserInterface(True, OperatingMode.Default_Curve)
        If ReadingFromEE = False Then
            WriteSpeedstoEE()
            WriteSlewsToEE()
            WriteOffDelaysToEE()
        End If
    End Sub

    ''' <summary>
    ''' Enum.Parse requires the combo text to match a Rotation_Direction member name exactly; any
    ''' other text throws ArgumentException.
    ''' </summary>
    Private Sub cboPWMRotDir_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPWMRotDir.SelectedIndexChanged
        EE.PWMRotation = CType(System.Enum.Parse(GetType(Rotation_Direction), cboPWMRotDir.Text), Rotation_Direction)
    End Sub

    Private Sub chkEnableAnalogInversion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableAnalogInversion.CheckedChanged
        ' CType throws InvalidCastException if EE is not a UserMemorySyMAXi56.
        CType(EE, ECM_Objects.UserMemorySyMAXi56).AnalogInverted = Me.chkEnableAnalogInversion.Checked
    End Sub

    ''' <summary>
    ''' Accepts values from 0 to 1912.5 (255 steps of 7.5) in whole multiples of 7.5. Example: 15
    ''' Mod 7.5 = 0 passes, while 10 leaves 2.5 and is rejected. Non-numeric text is rejected first
    ''' and returns early so Convert.ToSingle never sees it.
    ''' </summary>
    Private Sub txtMaxOffDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxOffDelay.Validating
        If Not IsNumeric(txtMaxOffDelay.Text) Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be numeric.", MsgBoxStyle.OkOnly, "Entry Error")
            Return
        End If

        If Convert.ToSingle(txtMaxOffDelay.Text) < 0 Or Convert.ToSingle(txtMaxOffDelay.Text) > 1912.5 Or (Convert.ToSingle(txtMaxOffDelay.Text) Mod 7.5 <> 0) Then
            e.Cancel = True
            MsgBox("Entry for Max. Off Delay must be a multiple of 7.5 seconds and cannot be greater than 1912.5.", MsgBoxStyle.OkOnly, "Entry Error")
        End If
    End Sub

    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim strEntered As String = tapsgrid.Editor.Text
        Dim intRow As Integer = e.Row
        Dim intCol As Integer = e.Col

        ' Cells outside rows 0–3 and columns 0–9 are accepted unchecked. Row 0 has no case below,
        ' so it is accepted too.
        If intRow < 0 Or intRow > 3 Or intCol < 0 Or intCol > 9 Then
            'Out of bounds, allow it for now
            e.Cancel = False
            Return
        End If

        ' Grid column c holds tap T(c-1), so column 1 is T0 and column 9 is T8.
        Dim CurrentTap As Tap = CType([Enum].Parse(GetType(Tap), "T" & CStr(intCol - 1)), Tap)

        Select Case intRow

            Case 1 'speed check
                If Not IsNumeric(strEntered) Then
                    MsgBox("Speed must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True
                Else
                    ' Speeds are rounded to whole numbers in the editor, e.g. 1234.6 becomes
                    ' "1235", so the later Int16 conversion gets an integer string.
                    Me.tapsgrid.Editor.Text = Format(Convert.ToSingle(strEntered), "0")
                End If

            Case 2 'slew check
                If Not IsNumeric(strEntered) Then
                    MsgBox("Slew Rate must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True
                End If

            Case 3
                If Not IsNumeric(strEntered) Then
                    MsgBox("Off Delay must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Moving ActiveControl to cboMode makes the previously focused control raise Validating and
    ''' Validated, so pending text is checked and stored before the caller continues.
    ''' </summary>
    Public Sub ForceValidation()
        ActiveControl = cboMode
    End Sub

    ''' <summary>
    ''' Runs after a cell edit is accepted, writing all three tap rows and then refreshing the UI.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        WriteSpeedstoEE()
        WriteSlewsToEE()
        WriteOffDelaysToEE()
        UpdateUserInterface(True, OperatingMode.Default_Curve)
    End Sub

    ''' <summary>
    ''' Loops over taps T0–T8 and reads each speed from row 1 at column I + 1. Taps Active under
    ''' numtaps get SpeedInByte of the cell value, with non-numeric cells treated as 0; all other
    ''' taps get demand 0. A speed above the Int16 range throws OverflowException.
    ''' </summary>
    Private Sub WriteSpeedstoEE()
        If ReadingFromEE = False Then
            For I As Integer = 0 To 8
                Dim CurrentTap As Tap = CType([Enum].Parse(GetType(Tap), "T" & I), Tap)
                If EE.TapActive(CType(I, UserMemory.Tap), numtaps) = TapState.Active Then
                    Dim RVal As Int16
                    If IsNumeric(Me.tapsgrid(1, I + 1)) Then  'It's tap number + 1 
                        RVal = Convert.ToInt16(Me.tapsgrid(1, I + 1))
                    Else
                        RVal = 0
                    End If
                    EE.Demand(CurrentTap) = EE.SpeedInByte(RVal)
                Else
                    EE.Demand(CurrentTap) = 0
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The tap count is parsed from cboNumTaps text and is 0 when that text is not numeric. Active
    ''' taps get the rate found by GetSlewRate for the row 2 text; inactive taps, including
    ''' ActiveWithoutSignal ones, get S0.
    ''' </summary>
    Private Sub WriteSlewsToEE()
        Dim I As Integer
        Dim tmpnumtaps As Integer
        Dim SlewString As String
        Dim CurrentTap As Tap
        If IsNumeric(Me.cboNumTaps.Text) Then
            tmpnumtaps = CInt(Me.cboNumTaps.Text)
        End If

        If ReadingFromEE = False Then
            For I = 0 To 8
                CurrentTap = CType([Enum].Parse(GetType(Tap), "T" & I), Tap)
                If EE.TapActive(CurrentTap, tmpnumtaps) = TapState.Active Then
                    If IsNumeric(Me.tapsgrid(2, I + 1)) Then  'It's tap number + 1 
                        SlewString = CStr(Me.tapsgrid(2, I + 1))
                    Else
                        SlewString = "0"
                    End If
                    CType(Me.EE, ECM_Objects.UserMemorySyMAXi56).SlewRate(CurrentTap) = GetSlewRate(SlewString)
                Else
                    CType(Me.EE, ECM_Objects.UserMemorySyMAXi56).SlewRate(CurrentTap) = Slew_Rate.S0
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the same tap-count parsing and activity test as the slews. Active taps take the row 3
    ''' cell as an Int16 (non-numeric gives 0); all other taps get 0.
    ''' </summary>
    Private Sub WriteOffDelaysToEE()
        Dim I As Integer
        Dim tmpnumtaps As Integer
        Dim DelayValue As Int16
        Dim CurrentTap As Tap
        If IsNumeric(Me.cboNumTaps.Text) Then
            tmpnumtaps = CInt(Me.cboNumTaps.Text)
        End If
        If ReadingFromEE = False Then
            For I = 0 To 8
                CurrentTap = CType([Enum].Parse(GetType(Tap), "T" & I), Tap)
                If EE.TapActive(CType(I, UserMemory.Tap), tmpnumtaps) = TapState.Active Then
                    If IsNumeric(Me.tapsgrid(3, I + 1)) Then
                        DelayValue = Convert.ToInt16(Me.tapsgrid(3, I + 1))
                    Else
                        DelayValue = 0
                    End If
                    CType(Me.EE, ECM_Objects.UserMemorySyMAXi56).OffDelay(CurrentTap) = DelayValue
                Else
                    CType(Me.EE, ECM_Objects.UserMemorySyMAXi56).OffDelay(CurrentTap) = 0
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits GetSlewRates() on "|" and uses the position of the exact matching entry as the
    ''' Slew_Rate number. For example, a match at index 2 returns S2. Matching is by string, so
    ''' "3.20" does not match "3.2". No match returns S0, and a position with no matching Slew_Rate
    ''' name throws from Enum.Parse.
    ''' </summary>
    Private Function GetSlewRate(ByVal SlewTime As String) As UserMemory.Slew_Rate
        Dim SlewArray() As String
        SlewArray = Split(CType(Me.EE, ECM_Objects.UserMemorySyMAXi56).GetSlewRates(), "|")
        If SlewArray.Contains(SlewTime) Then
            Return CType([Enum].Parse(GetType(Slew_Rate), "S" & Array.IndexOf(SlewArray, SlewTime).ToString()), UserMemory.Slew_Rate)
        Else
            Return Slew_Rate.S0
        End If
    End Function

    ''' <summary>
    ''' Maps each of S0–S15 to a fixed time value. Any other value throws
    ''' InvalidEnumArgumentException.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As Slew_Rate) As Single
        Select Case SlewRate
            Case Slew_Rate.S0
                Return 3.2F
            Case Slew_Rate.S1
                Return 11.1F
            Case Slew_Rate.S2
                Return 22.1F
            Case Slew_Rate.S3
                Return 30.3F
            Case Slew_Rate.S4
                Return 39.0F
            Case Slew_Rate.S5
                Return 45.5F
            Case Slew_Rate.S6
                Return 51.2F
            Case Slew_Rate.S7
                Return 58.5F
            Case Slew_Rate.S8
                Return 68.3F
            Case Slew_Rate.S9
                Return 74.5F
            Case Slew_Rate.S10
                Return 81.9F
            Case Slew_Rate.S11
                Return 91.0F
            Case Slew_Rate.S12
                Return 102.4F
            Case Slew_Rate.S13
                Return 117.0F
            Case Slew_Rate.S14
                Return 136.5F
            Case Slew_Rate.S15
                Return 163.8F
            Case Else
                Throw New InvalidEnumArgumentException
        End Select
    End Function

    ''' <summary>
    ''' Fills grid row 2, columns 1–9, with the S0 time and sets both slew text boxes to it with two
    ''' decimals, then writes the slews to EE.
    ''' </summary>
    Private Sub SetDefaultSlews()
        Dim x As Integer
        For x = 1 To 9
            Me.txtOnSlew.Text = Format(GetSlewTime(Slew_Rate.S0), "0.00")
            Me.tapsgrid(2, x) = GetSlewTime(Slew_Rate.S0)
            Me.txtOffSlew.Text = Format(GetSlewTime(Slew_Rate.S0), "0.00")
        Next
        WriteSlewsToEE()
    End Sub

    ''' <summary>
    ''' SuspendLayout and ResumeLayout batch the property changes into one layout pass. Cluster
    ''' width and overlap scale with numtaps: 4 taps give width 50 + 25 = 75 and overlap 0.9 × 0.5 ×
    ''' 100 = 45, and 8 taps give 100 and 90. All series are removed, so the chart starts empty.
    ''' </summary>
    Private Sub ConfigureDiscreteChart()
        DiscreteChart.SuspendLayout()
        With DiscreteChart
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Tap"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTitle = "Speed (RPM)"
            .ToolTip.Enabled = True
        End With
        DiscreteChart.ChartGroups.Group0.Bar.ClusterWidth = 50 + Convert.ToInt16(50.0 * (numtaps / 8.0))
        DiscreteChart.ChartGroups.Group0.Bar.ClusterOverlap = Convert.ToInt16(0.9 * (numtaps / 8.0) * 100.0)
        With DiscreteChart.ChartArea
            .AxisY.AutoMax = True
            .AxisY.AutoMajor = True
            .AxisY.AutoMinor = True
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.AnnoVerticalText = True
            .AxisX.UnitMajor = 1
            .AxisX.UnitMinor = 0
        End With
        DiscreteChart.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        DiscreteChart.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds the area chart from the text boxes, which must all hold numeric text or
    ''' Convert.ToSingle throws. The Y maximum is the max speed converted by ConvertDemand_Shared
    ''' from RPM_100 into EE.DemandUnits. The Y title is set only for Airflow and Torque; other
    ''' modes keep the existing title.
    ''' </summary>
    Private Sub UpdatePWMChart()
        With PWMChart
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            If Me.EE.RegMode = RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Me.EE.RegMode = RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
            .ToolTip.Enabled = True
        End With
        With Me.PWMChart.ChartArea
            .AxisY.Max = CSng(ConvertDemand_Shared(Convert.ToSingle(Me.txtMaxSpeed.Text), UnitsType.RPM_100, Me.EE.DemandUnits, CShort(Convert.ToSingle(Me.txtMaxSpeed.Text)), Me.EE.RegMode))
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.Origin = 0
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With
        ' Clears old series so repeated calls do not stack areas, and so the styling by index 0
        ' and 1 below hits the two new series.
        Me.PWMChart.ChartGroups.Group0.ChartData.SeriesList.Clear()

        Dim onTapArray() As PointF
        Dim offTapArray() As PointF

        ' Each area is four points (base, top, top, base) so it closes down to zero. Normally the
        ' first area runs from min to on duty cycle and the second from on to max. When inverted,
        ' the first runs from on to min and the second from duty 0 at max speed down to on.
        If chkInvertedSignal.Checked = False Then
            onTapArray = New PointF() {New PointF(Convert.ToSingle(Me.txtMinDutyCycle.Text), 0), New PointF(Convert.ToSingle(Me.txtMinDutyCycle.Text), Convert.ToSingle(Me.txtMinSpeed.Text)), _
                                       New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), Convert.ToSingle(Me.txtOnSpeed.Text)), New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), 0)}
            offTapArray = New PointF() {New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), 0), New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), Convert.ToSingle(Me.txtOnSpeed.Text)), _
                                        New PointF(Convert.ToSingle(Me.txtMaxDutyCycle.Text), Convert.ToSingle(Me.txtMaxSpeed.Text)), New PointF(Convert.ToSingle(Me.txtMaxDutyCycle.Text), 0)}
        Else
            onTapArray = New PointF() {New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), 0), New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), Convert.ToSingle(Me.txtOnSpeed.Text)), _
                                        New PointF(Convert.ToSingle(Me.txtMinDutyCycle.Text), Convert.ToSingle(Me.txtMinSpeed.Text)), New PointF(Convert.ToSingle(Me.txtMinDutyCycle.Text), 0)}
            If chkMotorOff.Checked = False Then
                offTapArray = New PointF() {New PointF(0, 0), New PointF(0, Convert.ToSingle(Me.txtMaxSpeed.Text)), _
                                        New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), Convert.ToSingle(Me.txtOnSpeed.Text)), New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), 0)}
            Else
                ' With chkMotorOff checked, the second area starts at duty cycle 1 instead of 0.
                offTapArray = New PointF() {New PointF(1, 0), New PointF(1, Convert.ToSingle(Me.txtMaxSpeed.Text)), _
                                        New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), Convert.ToSingle(Me.txtOnSpeed.Text)), New PointF(Convert.ToSingle(Me.txtOnDutyCycle.Text), 0)}
            End If
        End If

        Dim OnSeries As New C1.Win.C1Chart.ChartDataSeries
        Dim OffSeries As New C1.Win.C1Chart.ChartDataSeries

        OnSeries.PointData.CopyDataIn(onTapArray)
        OffSeries.PointData.CopyDataIn(offTapArray)

        ' Series indexes follow add order, so the first add is index 0 and gets the first style
        ' block.
        PWMChart.ChartGroups.Group0.ChartData.SeriesList.Add(OnSeries)

        'Style Data Series
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        PWMChart.ChartGroups.Group0.ChartData.SeriesList.Add(OffSeries)

        'Style Data Series
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        PWMChart.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"
    End Sub
End Class
