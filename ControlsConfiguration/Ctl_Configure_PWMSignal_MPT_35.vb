' Lets the user edit a PWM demand curve held in a UserMemory_MPT_35 object: a minimum duty cycle,
' an ON duty cycle, and the minimum and maximum demand, with the full duty cycle fixed at 100%.
' UpdateUserInterface reads the memory into the text boxes and redraws the chart. Each text box
' records its value on Enter and checks the new text on Validating against the other boxes. On
' Validated it calls StoreValues to write everything back and then refreshes the display. The
' per-box cancelled flags and previous values link Enter to Validating, and _IsLoading stops
' StoreValues from writing while a memory is being shown.
Imports ECM_Objects

Public Class Ctl_Configure_PWMSignal_MPT_35

#Region " CONST & variable "

    ''' <summary>
    ''' Two-decimal format used for duty cycles and demands, so 50.196 shows as 50.20.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0.00"
    Private Const SP_FORMAT As String = "0"

    'Store this value to compare before and after minimum demand is changed.
    Private _MinDemandPreviousValue As Double

    'Store this value to compare before and after maximum demand is changed.
    Private _MaxDemandPreviousValue As Double

    'Store this value to compare before and after ON duty cycle is changed.
    Private _OnDCPreviousValue As Double

    'Store this value to compare before and after minimum duty cycle is changed.
    Private _MinDCPreviousValue As Double

    'Minimum percentage between demands of different sources.
    Private Const MINIMUM_PERCENTAGE As Double = 0.4

    'Stores original values
    Private Original_MinDutyCycle As Double
    ''' <summary>
    ''' Both original values are the display values last set by UpdateUserInterface. txtMinDC is
    ''' reset to Original_MinDutyCycle when a minimum duty cycle is refused, and Original_MaxDemand
    ''' feeds the minimum demand calculation.
    ''' </summary>
    Private Original_MaxDemand As Double

    'Have a value as global, to easy compare and not to read from text box every time.
    Private MaxDutyCycle As Double = 100

    ''' <summary>
    ''' Memory image being edited; PWM settings are read from and written to it, and it is replaced
    ''' through the EE property.
    ''' </summary>
    Private WithEvents m_EE As UserMemory_MPT_35

    'Store information to know if value has been cancelled.
    Private _MinDemandCancelled As Boolean = False
    ''' <summary>
    ''' Each flag is set when Validating refuses its box and is cleared by that box's next Enter, so
    ''' the value captured before the refused edit survives focus returning to the box.
    ''' </summary>
    Private _MaxDemandCancelled As Boolean = False
    Private _OnDCCancelled As Boolean = False
    Private _MinDCCancelled As Boolean = False

    'Is control loading?
    Friend _IsLoading As Boolean = False

#End Region

    ''' <summary>
    ''' Controls must exist before Initialize, because Initialize fills them through
    ''' UpdateUserInterface.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Initialize()

    End Sub

    ''' <summary>
    ''' Assigning Nothing is ignored and keeps the current memory. A new memory is shown with
    ''' _IsLoading set, so StoreValues does not write display values back while the boxes are being
    ''' filled.
    ''' </summary>
    Public Property EE() As UserMemory_MPT_35
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory_MPT_35)
            If value IsNot Nothing Then
                _IsLoading = True
                m_EE = value
                UpdateUserInterface()
                _IsLoading = False
            End If
        End Set
    End Property

#Region " Events "

    ''' <summary>
    ''' Captures the ON duty cycle before editing so Validating can skip its checks when nothing
    ''' changed; after a refused edit the flag keeps the earlier value instead. Text that does not
    ''' parse leaves 0.
    ''' </summary>
    Private Sub txtOnDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter

        If _OnDCCancelled Then
            _OnDCCancelled = False
            Exit Sub
        End If

        'Reset value
        _OnDCPreviousValue = 0

        Double.TryParse(txtOnDC.Text.Trim, _OnDCPreviousValue)

    End Sub

    ''' <summary>
    ''' Refuses non-numeric text, an ON duty cycle above MaxDutyCycle, and an ON duty cycle that is
    ''' not more than MINIMUM_PERCENTAGE percent above the minimum duty cycle. Here MinDuty holds
    ''' the ON duty cycle and On_Duty holds the minimum duty cycle.
    ''' </summary>
    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating

        'Check if has number.
        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim MinDuty As Double = Convert.ToDouble(txtOnDC.Text)
        Dim On_Duty As Double = Convert.ToDouble(txtMinDC.Text)

        'Check if the value changed. If not exit the sub.

        If _OnDCPreviousValue <> MinDuty Then

            If MinDuty > MaxDutyCycle Then
                MessageBox.Show(String.Format("On duty cycle must not be greater than {0}%.", MaxDutyCycle), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' MINIMUM_PERCENTAGE is a percent, so the gap is 0.4% of the ON value: with ON at 50
            ' the minimum duty cycle must be below 50 - 0.2 = 49.8.
            If On_Duty >= MinDuty - (MinDuty * (MINIMUM_PERCENTAGE / 100)) Then
                MessageBox.Show(String.Format("Maximum duty cycle must be less than ON duty cycle by more than {0}%.", MINIMUM_PERCENTAGE), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only after Validating accepted the text. UpdateUserInterface then reformats every box
    ''' from memory and redraws the chart.
    ''' </summary>
    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated

        'Call routine to update user memory.
        StoreValues()

        'If necessary update chart.
        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Same capture as for the ON duty cycle, used to skip the checks in Validating when the
    ''' minimum duty cycle is unchanged.
    ''' </summary>
    Private Sub txtMinDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter

        If _MinDCCancelled Then
            _MinDCCancelled = False
            Exit Sub
        End If

        _MinDCPreviousValue = 0

        Double.TryParse(txtMinDC.Text.Trim, _MinDCPreviousValue)

    End Sub

    ''' <summary>
    ''' A new minimum duty cycle must be numeric, non-negative and more than MINIMUM_PERCENTAGE
    ''' percent below the ON duty cycle. If the line from it to the maximum point gives a negative
    ''' y-axis value, the user is offered a dialog to adjust the minimum or maximum demand instead.
    ''' When neither adjustment is possible, the box is reset and the edit is cancelled.
    ''' </summary>
    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating

        'Check if is a numeric value.
        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Minimum duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        'Convert text to double value.
        Dim Max_Duty As Double = Convert.ToDouble(txtOnDC.Text)
        Dim MinDuty As Double = Convert.ToDouble(txtMinDC.Text)
        Dim New_Demand As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim Max_Demand As Double = Convert.ToDouble(txtMaxDemand.Text)

        'Check if the value changed. If not exit the sub.
        If _MinDCPreviousValue <> MinDuty Then

            'Check if is positive.
            If MinDuty < 0 Then
                MessageBox.Show("Minimum duty cycle must be a positive number.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            'Check that minimum duty cycle is below ON duty cycle.
            If MinDuty >= Max_Duty - (Max_Duty * (MINIMUM_PERCENTAGE / 100)) Then
                MessageBox.Show(String.Format("Minimum duty cycle must be less than ON duty cycle by more than {0}%.", MINIMUM_PERCENTAGE), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            'Round values to the closest integer number.
            'PWM will not accept any demand values less than 1rpm.

            If GetYAxisIntercept(MinDuty, New_Demand, MaxDutyCycle, Max_Demand) < 0 AndAlso New_Demand >= 0 Then

                ' Candidate values for the dialog. Converting to Integer rounds to the nearest
                ' whole number with ties to even, so 2.5 becomes 2.
                Dim YInterceptMin As Integer = CType(GetYIntercept(MinDuty, MaxDutyCycle, Max_Demand), Integer)
                Dim YInterceptNew As Integer = CType(GetYIntercept(MaxDutyCycle, MinDuty, New_Demand), Integer)

                Dim MinDemAllow As Boolean = True
                Dim MaxDemAllow As Boolean = True

                ' The minimum demand option is offered only while the current minimum stays more
                ' than MINIMUM_PERCENTAGE percent below the maximum and its candidate is not
                ' negative.
                If New_Demand >= Max_Demand - (Max_Demand * (MINIMUM_PERCENTAGE / 100)) Then
                    MinDemAllow = False
                End If

                If YInterceptMin < 0 Then
                    MinDemAllow = False
                End If

                ' The maximum demand option uses the same gap test and is also refused when its
                ' candidate rounds to 0.
                If New_Demand >= Max_Demand - (Max_Demand * (MINIMUM_PERCENTAGE / 100)) Then
                    MaxDemAllow = False
                End If

                If YInterceptNew = 0 Then 'Do not allow max demand lower than 1.
                    MaxDemAllow = False
                End If

                If MaxDemAllow Or MinDemAllow Then

                    Dim DemForm As New frmDemandAdj With _
                                      {.MinDemand = YInterceptMin, _
                                       .AllowMinDemand = MinDemAllow, _
                                       .MaxDemand = YInterceptNew, _
                                       .AllowMaxDemand = MaxDemAllow}

                    ' AdjustDemand receives the user's choice while the dialog is open. The
                    ' handler is removed and the form disposed once ShowDialog returns, so the
                    ' form keeps no reference back to this control.
                    AddHandler DemForm.OnSelection, AddressOf AdjustDemand

                    DemForm.ShowDialog()

                    RemoveHandler DemForm.OnSelection, AddressOf AdjustDemand
                    DemForm.Dispose()

                Else

                    MessageBox.Show("Minimum duty cycle puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' Restores the last loaded value. The cancelled flag keeps the next Enter from
                    ' recording this text as the previous value.
                    txtMinDC.Text = Original_MinDutyCycle.ToString
                    _MinDCCancelled = True
                    e.Cancel = True

                End If

            End If

        End If

    End Sub

    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated

        'Call routine to update user memory.
        StoreValues()

        'If necessary update chart.
        UpdateUserInterface()

    End Sub

    Private Sub txtMinDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter

        If _MinDemandCancelled Then
            _MinDemandCancelled = False
            Exit Sub
        End If

        'Reset value
        _MinDemandPreviousValue = 0

        Double.TryParse(txtMinDemand.Text.Trim, _MinDemandPreviousValue)

    End Sub

    ''' <summary>
    ''' A new minimum demand must be numeric, non-negative and more than MINIMUM_PERCENTAGE percent
    ''' below the maximum. When the resulting line gives a negative y-axis value, the box is
    ''' rewritten from the minimum duty cycle in the current units and then pulled back under the
    ''' upper limit. The rewritten text is accepted without being checked again.
    ''' </summary>
    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating

        'Check if has number.
        If Not IsNumeric(txtMinDemand.Text) Then
            MessageBox.Show("Minimum demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        'Convert text to double value.
        Dim MinDuty As Double = Convert.ToDouble(txtMinDC.Text)
        Dim Max_Duty As Double = Convert.ToDouble(txtOnDC.Text)
        Dim New_Demand As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim Max_Demand As Double = Convert.ToDouble(txtMaxDemand.Text)

        'Check if the value changed. If not exit the sub.
        If _MinDemandPreviousValue = New_Demand Then
            ' Unchanged text clears the flag and is accepted without checks.
            _MinDemandCancelled = False
            Exit Sub
        End If

        'Check if is positive.
        If New_Demand < 0 Then
            MessageBox.Show("Minimum demand must be positive.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        'Check that minimum demand is below maximum demand.
        If New_Demand >= Max_Demand - (Max_Demand * (MINIMUM_PERCENTAGE / 100)) Then
            ' With a maximum of 50 the limit is 50 - 50 * 0.004 = 49.8, so 49.8 or more is
            ' refused.
            MessageBox.Show(String.Format("Minimum demand must be less than maximum demand by more than {0}%", MINIMUM_PERCENTAGE), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If GetYAxisIntercept(MinDuty, New_Demand, MaxDutyCycle, Max_Demand) < 0 Then

            'Set minimum demand from the minimum duty cycle.
            Select Case EE.DemandUnits

                ' In byte units the duty cycle text is copied as the demand; the other two units
                ' convert the duty cycle from byte units and keep two decimals. Any other unit
                ' leaves the box as typed.
                Case UserMemory.UnitsType.inBytes
                    txtMinDemand.Text = txtMinDC.Text

                Case UserMemory.UnitsType.inOzFT
                    txtMinDemand.Text = Math.Round(EE.ConvertDemand(MinDuty, UserMemory.UnitsType.inBytes, EE.DemandUnits), 2).ToString("F2")

                Case UserMemory.UnitsType.inNewton
                    txtMinDemand.Text = Math.Round(EE.ConvertDemand(MinDuty, UserMemory.UnitsType.inBytes, EE.DemandUnits), 2).ToString("F2")

            End Select

            ' Re-reads both boxes after the rewrite; if either fails to parse, no clamping is
            ' done.
            If Double.TryParse(txtMinDemand.Text, New_Demand) AndAlso Double.TryParse(txtMaxDemand.Text, Max_Demand) Then

                Dim UpperLimit As Double = Max_Demand - (Max_Demand * (MINIMUM_PERCENTAGE / 100))

                If New_Demand >= UpperLimit Then
                    ' Keeps the new minimum 0.2 below the limit when that stays positive. A
                    ' maximum of 50 gives a limit of 49.8 and a minimum of 49.60; with a limit of
                    ' 0.1 the value is set to the limit itself.
                    If UpperLimit - 0.2 > 0 Then
                        New_Demand = UpperLimit - 0.2
                    Else
                        New_Demand = UpperLimit
                    End If
                    txtMinDemand.Text = New_Demand.ToString(PCT_FORMAT)
                End If

            End If

        End If

    End Sub

    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated

        'Call routine to update user memory.
        StoreValues()

        'If necessary update chart.
        UpdateUserInterface()

    End Sub

    Private Sub txtMaxDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter

        If _MaxDemandCancelled Then
            _MaxDemandCancelled = False
            Exit Sub
        End If

        'Reset value
        _MaxDemandPreviousValue = 0

        Double.TryParse(txtMaxDemand.Text.Trim, _MaxDemandPreviousValue)

    End Sub

    ''' <summary>
    ''' A new maximum demand is checked against the memory's DemandMax, converted from oz-ft to
    ''' display units, and against the minimum demand gap. If the line then gives a negative y-axis
    ''' value, the minimum duty cycle box is rewritten from GetXAxisIntercept without its own
    ''' Validating running. Here MinDuty holds the minimum demand and Max_Duty holds the minimum
    ''' duty cycle.
    ''' </summary>
    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating

        'Check if has number.
        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        'Convert text to double value.
        Dim MinDuty As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim New_Demand As Double = Convert.ToDouble(txtMaxDemand.Text)
        Dim Max_Duty As Double = Convert.ToDouble(txtMinDC.Text)

        'Check if the value changed. If not exit the sub.
        If _MaxDemandPreviousValue <> New_Demand Then

            If New_Demand > Me.EE.ConvertDemand(Me.EE.DemandMax, ECM_Objects.UserMemory.UnitsType.inOzFT, Me.EE.DemandUnits) Then
                MessageBox.Show("Maximum demand must be a number <= " & Me.EE.ConvertDemand(Me.EE.DemandMax, ECM_Objects.UserMemory.UnitsType.inOzFT, Me.EE.DemandUnits).ToString, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            'Check that maximum demand is above minimum demand.

            If MinDuty >= New_Demand - (New_Demand * (MINIMUM_PERCENTAGE / 100)) Then
                ' With a new maximum of 100, the minimum demand must be below 99.6.
                MessageBox.Show(String.Format("Maximum demand must be greater than minimum demand by more than {0}%", MINIMUM_PERCENTAGE), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            If GetYAxisIntercept(Max_Duty, MinDuty, MaxDutyCycle, New_Demand) < 0 Then

                'PWM can not handle demand values bellow 1 rpm. Adjust x-axis intercept value.

                Dim XInterceptMax As Double = GetXAxisIntercept(0, 0, 100, New_Demand, MinDuty)

                ' Written unformatted; UpdateUserInterface, run from Validated after StoreValues,
                ' reformats it to two decimals.
                txtMinDC.Text = XInterceptMax.ToString

            End If

        End If

    End Sub

    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated

        'Call routine to update user memory.
        StoreValues()

        'If necessary update chart.
        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Disables every input, including the display-only boxes, so the control only shows the
    ''' current settings; nothing here enables them again.
    ''' </summary>
    Public Sub DisableInteraction()

        'Controls
        cboRotDir1.Enabled = False
        txtMaxDC.Enabled = False
        txtMaxDemand.Enabled = False
        txtMinDC.Enabled = False
        txtMinDemand.Enabled = False
        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtOnDC.Enabled = False
        txtOnDemand.Enabled = False

    End Sub

    ''' <summary>
    ''' Writes the direction immediately rather than waiting for StoreValues, and text other than CW
    ''' or CCW leaves the memory unchanged. UpdateUserInterface setting the combo text can raise
    ''' this handler, which writes back the same value.
    ''' </summary>
    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged

        'The Rotation direction is set in the same user option for each regulation and demand source.
        '    0 = CW.
        '    1 = CCW.

        Select Case cboRotDir1.Text

            Case "CW"
                EE.pwmrotation = 0

            Case "CCW"
                EE.pwmrotation = 1

        End Select

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Handler for the demand adjustment dialog; the sender is that dialog, and the chosen value is
    ''' rounded to two decimals. Any other choice restores the minimum duty cycle loaded last, which
    ''' drops the edit that opened the dialog.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        'Check what is needed to adjust. Set new value and call update chart.
        Select Case e

            Case frmDemandAdj.AdjustType.MinDemand

                txtMinDemand.Text = Math.Round(CType(sender, frmDemandAdj).MinDemand, 2).ToString("F2")

            Case frmDemandAdj.AdjustType.MaxDemand

                txtMaxDemand.Text = Math.Round(CType(sender, frmDemandAdj).MaxDemand, 2).ToString("F2")

            Case Else

                'Change minimum duty cycle, back to original value.
                txtMinDC.Text = Original_MinDutyCycle.ToString()

        End Select

    End Sub

    ''' <summary>
    ''' At design time the control is left without memory and with empty boxes. At run time a new
    ''' memory object is created and shown, so the boxes hold numbers before EE is assigned.
    ''' </summary>
    Private Sub Initialize()

        If Not System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime Then
            Me.m_EE = New ECM_Objects.UserMemory_MPT_35("")
            UpdateUserInterface()
        End If
    End Sub

    ''' <summary>
    ''' Fills the boxes in a fixed order. Maximum demand and minimum duty cycle come first because
    ''' the minimum demand comes from GetInterception over the stored minimum point at duty cycle 0
    ''' and the maximum at MaxDutyCycle, taken at the minimum duty cycle. The ON demand comes from
    ''' the minimum and maximum boxes taken at the ON duty cycle, and the chart is redrawn from
    ''' these boxes last.
    ''' </summary>
    Public Sub UpdateUserInterface()

        '********************************************************************************************************************************************************
        ' -- Maximum speed --
        '********************************************************************************************************************************************************

        Original_MaxDemand = CType((Math.Round(DemandInDisplay(EE.pwmdemand(UserMemory.PWMDemandLevel.Max_Point)), 2, MidpointRounding.AwayFromZero)).ToString(PCT_FORMAT), Double)

        ' Original_MaxDemand was rounded away from zero to two decimals and passed through text
        ' and back, so the field matches what the box shows.
        txtMaxDemand.Text = Original_MaxDemand

        '********************************************************************************************************************************************************
        ' -- Minimum Duty Cycle --
        '********************************************************************************************************************************************************

        Original_MinDutyCycle = CType(Format(ValueAsPct(Me.EE.pwmturnoffpoint), PCT_FORMAT), Double)

        ' A stored turn-off point of 128 gives 128 / 255 * 100 = 50.196, kept as 50.20.
        txtMinDC.Text = Original_MinDutyCycle

        ' The off box shows the range below the minimum duty cycle, or =0 when there is no off
        ' range.
        txtOffDC.Text = "<" & txtMinDC.Text
        If CType(txtMinDC.Text, Double) = 0 Then
            txtOffDC.Text = "=0"
        End If

        '********************************************************************************************************************************************************
        ' -- Minimum Demand --
        '********************************************************************************************************************************************************

        Dim PWM_Demand As Double = Math.Round(GetInterception(0, DemandInDisplay(EE.pwmdemand(UserMemory.PWMDemandLevel.Min_Point)), MaxDutyCycle, Original_MaxDemand, Original_MinDutyCycle), 2, MidpointRounding.AwayFromZero)

        txtMinDemand.Text = PWM_Demand.ToString(PCT_FORMAT)

        '********************************************************************************************************************************************************
        ' -- On Demand --
        '********************************************************************************************************************************************************

        txtOnDC.Text = Format(ValueAsPct(Me.EE.pwmturnonpoint), PCT_FORMAT)

        'Round a little bit
        If (EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.inNewton) Then
            ' Newton values go through FormatNumber with two decimals; other units are rounded
            ' away from zero and formatted with PCT_FORMAT.
            txtOnDemand.Text = FormatNumber(GetInterception(CType(txtMinDC.Text, Double), CType(txtMinDemand.Text, Double), MaxDutyCycle, CType(txtMaxDemand.Text, Double), CType(txtOnDC.Text, Double)), 2, , , )
        Else
            txtOnDemand.Text = Math.Round(GetInterception(CType(txtMinDC.Text, Double), CType(txtMinDemand.Text, Double), MaxDutyCycle, CType(txtMaxDemand.Text, Double), CType(txtOnDC.Text, Double)), 2, MidpointRounding.AwayFromZero).ToString(PCT_FORMAT)
        End If

        '********************************************************************************************************************************************************
        ' -- Duty Cycles --
        '********************************************************************************************************************************************************

        txtMaxDC.Text = "100"

        ' Any non-zero rotation value is shown as CCW.
        If (EE.pwmrotation) = 0 Then
            Me.cboRotDir1.Text = "CW"
        Else
            Me.cboRotDir1.Text = "CCW"
        End If

        '********************************************************************************************************************************************************
        ' -- Labels updates --
        '********************************************************************************************************************************************************

        'Update labels.
        lblLBSpeedUnits1.Text = DemandUnitsString
        lblLBSpeedUnitsOff.Text = DemandUnitsString
        lblLBSpeedUnitsOn.Text = DemandUnitsString
        lblUBSpeedUnits1.Text = DemandUnitsString

        'Call routine to update chart.
        UpdateChart()

    End Sub

    ''' <summary>
    ''' Draws two filled areas over duty cycle 0 to 100. Off spans from the minimum to the ON duty
    ''' cycle, up to the line from minimum demand to ON demand. On spans from the ON duty cycle to
    ''' MaxDutyCycle, up to the maximum demand. Points come from the text boxes, so every box must
    ''' hold a number.
    ''' </summary>
    Private Sub UpdateChart()

        'Add graph and other properties.
        With ChartDemand
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False

            .XAxisTitle = "Duty Cycle"

            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTitle = "Torque"

            'Enable tooltips
            .ToolTip.Enabled = True

        End With

        ' The y range tops out at the memory's DemandMax converted from oz-ft to display units,
        ' the same bound txtMaxDemand_Validating enforces.
        With ChartDemand.ChartArea
            'X and Y axis boundaries.
            .AxisY.Max = EE.ConvertDemand(EE.DemandMax, ECM_Objects.UserMemory.UnitsType.inOzFT, EE.DemandUnits)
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

        'First clear chart
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()

        'Then get new values to plot.
        Dim Min_Array() As PointF = {New PointF(Convert.ToSingle(txtMinDC.Text), 0), _
                                     New PointF(System.Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)), _
                                     New PointF(System.Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
                                     New PointF(System.Convert.ToSingle(txtOnDC.Text), 0)}

        Dim Max_Array() As PointF = {New PointF(Convert.ToSingle(txtOnDC.Text), 0), _
                                    New PointF(System.Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
                                    New PointF(CSng(MaxDutyCycle), Convert.ToSingle(txtMaxDemand.Text)), _
                                    New PointF(CSng(MaxDutyCycle), 0)}

        'Create new serien.
        Dim Serie1 As New C1.Win.C1Chart.ChartDataSeries
        Dim Serie2 As New C1.Win.C1Chart.ChartDataSeries

        Serie1.PointData.CopyDataIn(Min_Array)
        Serie2.PointData.CopyDataIn(Max_Array)

        ' Series are styled by index after being added, so Off must be added first and On second.
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(Serie1)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(Serie2)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"

    End Sub

    ''' <summary>
    ''' Scales a 0-255 byte value to a percent: 255 gives 100 and 64 gives 25.098.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double
        Return ((Value / 255) * 100)
    End Function

    ''' <summary>
    ''' Writes the boxes back to memory unless a load is in progress. Duty cycles return to the
    ''' 0-255 scale, and CShort rounds, so 50.20 gives 128.01 and then 128. The stored minimum point
    ''' is the y-axis value of the line through the minimum duty cycle and demand and (100, maximum
    ''' demand), set to 0 when negative.
    ''' </summary>
    Public Sub StoreValues()

        If Not _IsLoading Then
            EE.pwmturnoffpoint = CShort((((Convert.ToSingle(txtMinDC.Text) / 100) * 255)))
            EE.pwmturnonpoint = CShort((((Convert.ToSingle(txtOnDC.Text) / 100) * 255)))

            GetYAxisIntercept(Convert.ToDouble(txtMinDC.Text), Convert.ToDouble(txtMinDemand.Text), 100, Convert.ToDouble(txtMaxDemand.Text))

            Dim MinimumDemand As Int16 = DemandInByte(GetYAxisIntercept(Convert.ToDouble(txtMinDC.Text), Convert.ToDouble(txtMinDemand.Text), 100, Convert.ToDouble(txtMaxDemand.Text)))

            If MinimumDemand < 0 Then
                MinimumDemand = 0
            End If

            ' The maximum is rounded away from zero to a whole display value before unit
            ' conversion, so 49.5 becomes 50.
            Dim MaximumDemand As Int16 = DemandInByte(Math.Round(Convert.ToDouble(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero))

            EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Min_Point) = MinimumDemand
            EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Max_Point) = MaximumDemand

            ' Selected index 0 stores 0; any other index, including -1 when nothing is selected,
            ' stores 1.
            If cboRotDir1.SelectedIndex = 0 Then
                EE.pwmrotation = 0
            Else
                EE.pwmrotation = 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns a stored demand into display units. ProperDemand adjusts the raw value first, then it
    ''' is converted from oz-ft into the memory's units and passed through Single, which limits it
    ''' to single precision.
    ''' </summary>
    Private Function DemandInDisplay(ByVal demandInByte As Int16) As Double

        Dim demandToDisplay As Int16 = EE.ProperDemand(demandInByte)

        Return Convert.ToDouble(CSng(EE.ConvertDemand(demandToDisplay, UserMemory.UnitsType.inOzFT, EE.DemandUnits)))

    End Function

    ''' <summary>
    ''' Reverse of DemandInDisplay: converts to oz-ft, rounds to Int16 with ties to even, and maps
    ''' back through ProperDemandInByte. Convert.ToInt16 throws when the value is outside the Int16
    ''' range.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Int16
        Dim demandConv As Single = EE.ConvertDemand(demandInDisp, EE.DemandUnits, UserMemory.UnitsType.inOzFT)
        Return EE.ProperDemandInByte(Convert.ToInt16(demandConv))
    End Function

    ''' <summary>
    ''' Unit label for the demand boxes; an unknown unit gives an empty label.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Dim retIncrements As String = String.Empty
            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.inBytes
                    retIncrements = "%"
                Case UserMemory.UnitsType.inOzFT
                    retIncrements = "oz-ft"
                Case UserMemory.UnitsType.inNewton
                    retIncrements = "Nm"
            End Select
            Return retIncrements
        End Get
    End Property

#End Region

    Private ReadOnly Property Mode() As UserMemory.RegulationMode
        Get
            Return EE.RegMode
        End Get
    End Property

    ''' <summary>
    ''' These wrappers forward unchanged to the shared UserMemory helpers of the same name; the
    ''' calls above pass line endpoints as x, y pairs.
    ''' </summary>
    Private Function GetInterception(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return ECM_Objects.UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function

    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function

    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYIntercept(x1, x2, y2)
    End Function

    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Return ECM_Objects.UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function

End Class
