' Edits the PWM input mapping held in an ECM user-memory object: the turn-off and turn-on duty
' cycles, the demand at each end of the mapping line, rotation direction, signal inversion and
' motor-off-at-zero-duty. Values flow from EE into the text boxes through UpdateUserInterface.
' Each text box passes through its Enter, Validating and Validated handlers, after which
' StoreValues writes the boxes back and the screen is rebuilt from what was stored, so rounding in
' the byte encoding shows at once. Inversion has no flag of its own; StoreValues encodes it by
' swapping the low and high demand levels, and UpdateUserInterface infers it again on reload. The
' _IsLoading flag, set by the EE property, keeps StoreValues from writing while the screen is
' being filled, and UpdateChart redraws the off and on regions after every refresh.
Option Explicit On 

Public Class Ctl_Configure_PWMSignal_3P0

#Region " Members "

    ''' <summary>
    ''' These hold what the last UpdateUserInterface showed. Original_MinDutyCycle and
    ''' Original_MinDemand are written back into their boxes when an edit is rejected or the dialog
    ''' returns no demand choice. Original_MaxDemand feeds the min-demand calculation in the same
    ''' refresh.
    ''' </summary>
    Private Original_MinDutyCycle As Double
    Private Original_MinDemand As Double
    Private Original_MaxDemand As Double

    ''' <summary>
    ''' Memory object that every handler reads and StoreValues writes; Initialize creates one, and
    ''' the EE property replaces it.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemory

    ''' <summary>
    ''' True only inside the EE setter. While it is set, StoreValues returns at once, so controls
    ''' changed by UpdateUserInterface cannot write half-loaded values back into EE.
    ''' </summary>
    Friend _IsLoading As Boolean = False

    ''' <summary>
    ''' Two-decimal format used for the duty-cycle percentages in UpdateUserInterface.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0.00"
    Private Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Duty cycle at which max demand is reached: 100 for a normal signal and 0 once
    ''' chkInvertedSignal_CheckedChanged marks the signal inverted. It is the x of the second point
    ''' in most line computations here, so it must be set before StoreValues or UpdateUserInterface
    ''' run.
    ''' </summary>
    Private MaxDutyCycle As Double = 100.0
    Private InitMMap As Boolean = True

    ''' <summary>
    ''' Box values captured on Enter, or 0 if the text does not parse. Each Validating handler exits
    ''' without checks when the new value equals the captured one, so tabbing through an unchanged
    ''' box never raises an error.
    ''' </summary>
    Private _MinDemandPreviousValue As Double
    Private _MaxDemandPreviousValue As Double
    Private _OnDCPreviousValue As Double
    Private _MinDCPreviousValue As Double

    ''' <summary>
    ''' Set when a Validating handler cancels. The next Enter on that box clears the flag and skips
    ''' recapturing, so the comparison still uses the value recorded before the rejected edit rather
    ''' than the rejected text.
    ''' </summary>
    Private _MinDemandCancelled As Boolean = False
    Private _MaxDemandCancelled As Boolean = False
    Private _OnDCCancelled As Boolean = False
    Private _MinDCCancelled As Boolean = False

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Designer setup must come first, because Initialize fills the controls that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Initialize()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Assigning a memory object refreshes every control from it. Assigning Nothing is ignored and
    ''' keeps the current object.
    ''' </summary>
    Public Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As ECM_Objects.UserMemory)
            'This is an error condition.  We need a non-null value to work with here.
            If (value Is Nothing) Then Return
            'Flag the system that we are loading values from EE.
            'While in this condition we will prevent setting EE values
            '  based on controls.
            _IsLoading = True
            m_EE = value
            ' The refresh may toggle chkInvertedSignal, whose handler calls StoreValues; because
            ' _IsLoading is still True, that call returns without writing.
            Me.UpdateUserInterface()
            _IsLoading = False
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property

    ''' <summary>
    ''' Regulation mode of the current memory object; it selects the demand ceiling, the chart's
    ''' axis title and the units text.
    ''' </summary>
    Private ReadOnly Property Mode() As ECM_Objects.UserMemory.RegulationMode
        Get
            Return Me.EE.RegMode
        End Get
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Runs before the user edits min demand and records the starting value for
    ''' txtMinDemand_Validating.
    ''' </summary>
    Private Sub txtMinDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter
        If _MinDemandCancelled = True Then
            _MinDemandCancelled = False
            Exit Sub
        End If
        _MinDemandPreviousValue = 0.0
        Double.TryParse(Me.txtMinDemand.Text.Trim(), _MinDemandPreviousValue)
    End Sub

    ''' <summary>
    ''' Rejects a min demand that is not numeric, is negative, or is not at least 0.4% below max
    ''' demand. For a normal signal it may then move min DC; for an inverted signal it opens the
    ''' adjustment dialog or reverts the box. Any rejection sets e.Cancel, so focus stays and
    ''' Validated, which stores, does not run.
    ''' </summary>
    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtMinDemand.Validating

        If (Not IsNumeric(Me.txtMinDemand.Text)) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True

            Exit Sub

        End If

        ' The other boxes are parsed without an IsNumeric check of their own, so each must already
        ' hold a number, as their own Validating handlers require.
        Dim _MinDC, _OnDC, _MinDmd, _MaxDmd As Double
        _MinDC = Convert.ToDouble(Me.txtMinDC.Text)
        _OnDC = Convert.ToDouble(Me.txtOnDC.Text)
        _MinDmd = Convert.ToDouble(Me.txtMinDemand.Text)
        _MaxDmd = Convert.ToDouble(Me.txtMaxDemand.Text)

        If (_MinDemandPreviousValue = _MinDmd) Then
            Exit Sub
        End If

        If (_MinDmd < 0.0) Then
            MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True

            Exit Sub
        End If

        ' The margin is 0.4% of max demand: with max 1000, min must be below 996, so 995 passes
        ' and 996 fails.
        If (_MinDmd >= _MaxDmd - _MaxDmd * 0.004) Then
            MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True

            Exit Sub
        End If

        ' Normal signal: when GetYAxisIntercept is negative for the line from (min DC, min demand)
        ' to (MaxDutyCycle, max demand), min DC is replaced by GetXAxisIntercept for min demand on
        ' the line from (0, 0) to (100, max demand). The new text is not validated here, but
        ' Validated still stores it.
        If (chkInvertedSignal.Checked = False) Then
            If (GetYAxisIntercept(_MinDC, _MinDmd, MaxDutyCycle, _MaxDmd) < 0.0) Then
                Dim NewMinDC As Double = GetXAxisIntercept(0.0, 0.0, 100.0, _MaxDmd, _MinDmd)
                Me.txtMinDC.Text = NewMinDC.ToString()
                Exit Sub
            End If
        Else
            ' Inverted signal: NewMinDemand comes from the line through (100, 0) and (min DC, min
            ' demand), and NewMaxDuty from min demand on the line from (0, max demand) to (100,
            ' 0). The dialog offers them as its MinDemand and MaxDemand choices, and
            ' AdjustDemandInv writes those into txtMaxDemand and txtMinDC respectively.
            Dim NewMinDemand As Double = GetYAxisIntercept(100.0, 0.0, _MinDC, _MinDmd)
            Dim NewMaxDuty As Double = GetXAxisIntercept(0.0, _MaxDmd, 100.0, 0.0, _MinDmd)

            Dim AllowMaxDemandAdj As Boolean = True
            Dim AllowMaxDutyAdj As Boolean = True

            ' Each option is withdrawn when it would break a rule. The proposed max demand must
            ' clear min demand by 0.4% and must not exceed EE.DemandMax in display units. The
            ' proposed duty cycle must clear on DC by 0.4%.
            If (_MinDmd >= NewMinDemand - NewMinDemand * 0.004) Then
                AllowMaxDemandAdj = False
            End If

            If (NewMinDemand > Me.EE.ConvertDemand(Me.EE.DemandMax, ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits)) Then
                AllowMaxDemandAdj = False
            End If

            If (_OnDC >= NewMaxDuty - NewMaxDuty * 0.004) Then
                AllowMaxDutyAdj = False
            End If

            ' The dialog is modal, and AdjustDemandInv runs from its OnSelection event while
            ' ShowDialog is open. The handler is removed before Dispose, so the form keeps no
            ' reference back to this control.
            If (AllowMaxDutyAdj = True) Or (AllowMaxDemandAdj = True) Then
                Dim AdjustDemandForm As New frmDemandAdj
                AdjustDemandForm.MinDemand = NewMinDemand
                AdjustDemandForm.AllowMinDemand = AllowMaxDemandAdj
                AdjustDemandForm.MaxDemand = NewMaxDuty
                AdjustDemandForm.AllowMaxDemand = AllowMaxDutyAdj
                AddHandler AdjustDemandForm.OnSelection, AddressOf AdjustDemandInv
                AdjustDemandForm.ShowDialog()
                RemoveHandler AdjustDemandForm.OnSelection, AddressOf AdjustDemandInv
                AdjustDemandForm.Dispose()
            Else
                MessageBox.Show("Min demand puts min duty and max demand values out of spec.", "ECM Toolbox - Input Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtMinDemand.Text = Original_MinDemand.ToString()
                _MinDemandCancelled = True
                e.Cancel = True

                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reached only when Validating did not cancel. Storing and then refreshing rebuilds every box
    ''' from EE, so the values shown are the ones the byte encoding can hold.
    ''' </summary>
    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated

        Me.StoreValues()
        Me.UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Same capture as txtMinDemand_Enter, for max demand.
    ''' </summary>
    Private Sub txtMaxDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter
        If _MaxDemandCancelled = True Then
            _MaxDemandCancelled = False
            Exit Sub
        End If
        _MaxDemandPreviousValue = 0.0
        Double.TryParse(Me.txtMaxDemand.Text.Trim(), _MaxDemandPreviousValue)
    End Sub

    ''' <summary>
    ''' Rejects a max demand that is not numeric, lies above the mode's demand ceiling, or is not
    ''' 0.4% above min demand. It then pulls min DC in as the normal-signal min-demand path does,
    ''' but this path also does so for inverted signals.
    ''' </summary>
    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtMaxDemand.Validating

        If (Not IsNumeric(Me.txtMaxDemand.Text)) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True

            Exit Sub

        End If

        Dim _MinDmd, _MaxDmd, _MinDC As Double
        _MinDmd = Convert.ToDouble(Me.txtMinDemand.Text)
        _MaxDmd = Convert.ToDouble(Me.txtMaxDemand.Text)
        _MinDC = Convert.ToDouble(Me.txtMinDC.Text)

        If (_MaxDemandPreviousValue = _MaxDmd) Then
            Exit Sub
        End If

        ' The ceiling is EE.DemandMax, or EE.AirflowDemandMax in airflow mode, converted from
        ' internal units to the units shown.
        Dim DemandLimit As Double = Me.EE.DemandMax
        If (Me.Mode = ECM_Objects.UserMemory.RegulationMode.Airflow) Then DemandLimit = Me.EE.AirflowDemandMax
        ' The ceiling is converted again for the message, so the user sees the same number the
        ' value was compared against.
        If _MaxDmd > Me.EE.ConvertDemand(DemandLimit, ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits) Then
            MessageBox.Show("Max demand must be a number <= " & Me.EE.ConvertDemand(DemandLimit, ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits).ToString(), "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' Same 0.4% rule from the max side: with min 500, max 502 fails because 502 - 2.008 =
        ' 499.992, while max 503 passes at 500.988.
        If (_MinDmd >= _MaxDmd - _MaxDmd * 0.004) Then
            MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True

            Exit Sub
        End If

        If (GetYAxisIntercept(_MinDC, _MinDmd, MaxDutyCycle, _MaxDmd) < 0.0) Then
            Dim NewMinDC As Double = GetXAxisIntercept(0.0, 0.0, 100.0, _MaxDmd, _MinDmd)
            Me.txtMinDC.Text = NewMinDC.ToString()
        End If

    End Sub

    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated

        Me.StoreValues()
        Me.UpdateUserInterface()

    End Sub

    Private Sub txtMinDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter
        If _MinDCCancelled = True Then
            _MinDCCancelled = False
            Exit Sub
        End If
        _MinDCPreviousValue = 0.0
        Double.TryParse(Me.txtMinDC.Text.Trim(), _MinDCPreviousValue)
    End Sub

    ''' <summary>
    ''' Rejects a min DC that is not numeric or is negative, then applies rules that depend on
    ''' inversion. Normal signals need min DC below on DC by 0.4% and may open the adjustment
    ''' dialog. Inverted signals need on DC below min DC, and min demand is then recomputed.
    ''' </summary>
    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtMinDC.Validating

        If (Not IsNumeric(Me.txtMinDC.Text)) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True

            Exit Sub

        End If

        Dim _OnDC, _MinDC, _MinDmd, _MaxDmd As Double
        _OnDC = Convert.ToDouble(Me.txtOnDC.Text)
        _MinDC = Convert.ToDouble(Me.txtMinDC.Text)
        _MinDmd = Convert.ToDouble(Me.txtMinDemand.Text)
        _MaxDmd = Convert.ToDouble(Me.txtMaxDemand.Text)

        If (_MinDCPreviousValue = _MinDC) Then
            Exit Sub
        End If

        If (_MinDC < 0.0) Then
            MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True

            Exit Sub
        End If

        If (chkInvertedSignal.Checked = False) Then
            ' The margin is 0.4% of on DC: with on DC at 50, min DC must be below 49.8.
            If (_MinDC >= _OnDC - _OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True

                Exit Sub
            End If

            ' The adjustment dialog is offered only when GetYAxisIntercept is negative for the
            ' line from (min DC, min demand) to (MaxDutyCycle, max demand). With a negative min
            ' demand the branch is skipped and the edit is accepted as it is.
            If (GetYAxisIntercept(_MinDC, _MinDmd, MaxDutyCycle, _MaxDmd) < 0.0) Then
                If (_MinDmd >= 0.0) Then
                    ' CInt rounds both candidates to whole numbers, with halves going to the even
                    ' neighbour, so 2.5 becomes 2.
                    Dim NewMinDemand As Integer = CInt(GetYIntercept(_MinDC, MaxDutyCycle, _MaxDmd))
                    Dim NewMaxDuty As Integer = CInt(GetYIntercept(MaxDutyCycle, _MinDC, _MinDmd))

                    Dim AllowMaxDemandAdj As Boolean = True
                    Dim AllowMaxDutyAdj As Boolean = True

                    ' The demand-margin check applies to both options. A negative demand candidate
                    ' removes the demand option, and a zero duty candidate removes the other.
                    If (_MinDmd >= _MaxDmd - _MaxDmd * 0.004) Then
                        AllowMaxDemandAdj = False
                    End If

                    If NewMinDemand < 0 Then
                        AllowMaxDemandAdj = False
                    End If

                    If _MinDmd >= _MaxDmd - _MaxDmd * 0.004 Then
                        AllowMaxDutyAdj = False
                    End If

                    If NewMaxDuty = 0 Then
                        AllowMaxDutyAdj = False
                    End If

                    ' AdjustDemand puts the chosen MinDemand into txtMinDemand or MaxDemand into
                    ' txtMaxDemand; any other choice restores min DC. Exiting without cancelling
                    ' lets Validated store whatever the dialog left in the boxes.
                    If AllowMaxDutyAdj = True Or AllowMaxDemandAdj = True Then
                        Dim AdjustDemandForm As New frmDemandAdj
                        AdjustDemandForm.MinDemand = NewMinDemand
                        AdjustDemandForm.AllowMinDemand = AllowMaxDemandAdj
                        AdjustDemandForm.MaxDemand = NewMaxDuty
                        AdjustDemandForm.AllowMaxDemand = AllowMaxDutyAdj
                        AddHandler AdjustDemandForm.OnSelection, AddressOf AdjustDemand
                        AdjustDemandForm.ShowDialog()
                        RemoveHandler AdjustDemandForm.OnSelection, AddressOf AdjustDemand
                        AdjustDemandForm.Dispose()
                        Exit Sub
                    Else
                        MessageBox.Show("Min duty cycle puts min and max demand values out of spec.", "ECM Toolbox - Input Error", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.txtMinDC.Text = Original_MinDutyCycle.ToString()
                        _MinDCCancelled = True
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Inverted: on DC must sit below min DC by 0.4% of min DC; for example, min DC 80
            ' needs on DC under 79.68.
            If (_OnDC >= _MinDC - (_MinDC * 0.004)) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True

                Exit Sub
            End If

            ' Min demand is recomputed, not checked: it is evaluated at min DC on the line from
            ' (0, max demand) to (100, 0). Setting the box text directly does not run that box's
            ' Validating handler.
            Dim NewMinDemand As Double = ECM_Objects.UserMemory.GetIntercetion(0, _MaxDmd, 100, 0, _MinDC)
            Me.txtMinDemand.Text = NewMinDemand.ToString()

        End If
    End Sub

    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated

        Me.StoreValues()
        Me.UpdateUserInterface()

    End Sub

    Private Sub txtOnDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter
        If _OnDCCancelled = True Then
            _OnDCCancelled = False
            Exit Sub
        End If
        _OnDCPreviousValue = 0.0
        Double.TryParse(Me.txtOnDC.Text.Trim(), _OnDCPreviousValue)
    End Sub

    ''' <summary>
    ''' Checks on DC only against 100% and against min DC, and moves no other value. The direction
    ''' of the min DC comparison flips with inversion.
    ''' </summary>
    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txtOnDC.Validating

        If (Not IsNumeric(Me.txtOnDC.Text)) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True

            Exit Sub

        End If

        Dim _OnDC, _MinDC As Double
        _OnDC = Convert.ToDouble(Me.txtOnDC.Text)
        _MinDC = Convert.ToDouble(Me.txtMinDC.Text)

        If (_OnDCPreviousValue = _OnDC) Then
            Exit Sub
        End If

        ' Values above 100 are rejected, while 100 itself passes; negative values are not checked
        ' here.
        If (_OnDC > 100.0) Then
            MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If (chkInvertedSignal.Checked = False) Then
            If (_MinDC >= _OnDC - (_OnDC * 0.004)) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        Else
            If (_OnDC >= _MinDC - (_MinDC * 0.004)) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub

    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated

        Me.StoreValues()
        Me.UpdateUserInterface()

    End Sub

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Disables the rotation box, both checkboxes and every text box on the page. No method here
    ''' enables them again.
    ''' </summary>
    Public Sub DisableInteraction()

        Me.cboRotDir1.Enabled = False
        Me.chkInvertedSignal.Enabled = False
        Me.chkMotorOff.Enabled = False
        Me.txtMaxDC.Enabled = False
        Me.txtMaxDemand.Enabled = False
        Me.txtMinDC.Enabled = False
        Me.txtMinDemand.Enabled = False
        Me.txtOffDC.Enabled = False
        Me.txtOffSpeed.Enabled = False
        Me.txtOnDC.Enabled = False
        Me.txtOnDemand.Enabled = False

    End Sub

    Private Sub Ctl_Configure_PWMSignal_3P0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Writes rotation straight to EE from the combo text; any text other than CW or CCW changes
    ''' nothing.
    ''' </summary>
    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged

        Select Case Me.cboRotDir1.Text

            Case "CCW"
                Me.EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CCW

            Case "CW"
                Me.EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CW

        End Select

    End Sub

    ''' <summary>
    ''' Writes the motor-off flag straight to EE and refreshes. The redrawn inverted chart then
    ''' starts its second region at duty 1 instead of 0.
    ''' </summary>
    Private Sub chkMotorOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMotorOff.CheckedChanged

        Me.EE.MotorOffAtZeroDC = Me.chkMotorOff.Checked
        Me.UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Mirrors both duty-cycle boxes about 100, so min DC 20 becomes 80, and switches MaxDutyCycle
    ''' between 100 and 0. It then stores the boxes in the layout matching the new state and
    ''' refreshes.
    ''' </summary>
    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged

        If (Me.chkInvertedSignal.Checked = False) Then

            ' MaxDutyCycle is set before the mirror in this branch and after it in the other;
            ' either way it is correct by the time StoreValues runs.
            Me.MaxDutyCycle = 100

            Me.txtMinDC.Text = CType((100.0 - (Double.Parse(Me.txtMinDC.Text))), String)
            Me.txtOnDC.Text = CType((100.0 - (Double.Parse(Me.txtOnDC.Text))), String)

            Me.chkMotorOff.Visible = False
        Else
            Me.txtMinDC.Text = CType((100.0 - Double.Parse(Me.txtMinDC.Text)), String)
            Me.txtOnDC.Text = CType((100.0 - Double.Parse(Me.txtOnDC.Text)), String)

            Me.MaxDutyCycle = 0

            Me.chkMotorOff.Visible = True
        End If

        Me.StoreValues()
        ' If motor off was checked, clearing it raises chkMotorOff_CheckedChanged, which writes
        ' False to EE and runs its own refresh before the one below.
        If (Me.chkInvertedSignal.Checked = False) Then Me.chkMotorOff.Checked = False
        Me.UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Rebuilds the chart from the text boxes, so it must run after they are filled. The top of the
    ''' y axis follows the mode: converted DemandMax for torque, converted AirflowDemandMax for
    ''' airflow and GetMaxSpeed for speed. For any other mode it keeps its earlier value.
    ''' </summary>
    Private Sub UpdateChart()

        'Get Chart settings from user memory.
        With Me.ChartDemand
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.SmartLabels
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None

            If Me.Mode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Me.Mode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            ElseIf Me.Mode = ECM_Objects.UserMemory.RegulationMode.Speed Then
                .YAxisTitle = "Speed"
            End If

            .ToolTip.Enabled = True

        End With

        With Me.ChartDemand.ChartArea

            If (Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque) Then
                .AxisY.Max = Me.EE.ConvertDemand(Me.EE.DemandMax, ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits)
            ElseIf (Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow) Then
                .AxisY.Max = Me.EE.ConvertDemand(Me.EE.AirflowDemandMax, ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits)
            ElseIf (Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Speed) Then
                .AxisY.Max = Me.EE.GetMaxSpeed
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisY.Origin = 0


            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisX.Origin = 0.0
            .AxisX.Min = 0.0
            .AxisX.Max = 100.0
        End With
        ' Series are cleared, re-added and styled by index on each call, so the first Add must be
        ' the region labelled Off and the second the one labelled On.
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()

        Dim pts() As PointF
        Dim Offpts() As PointF

        ' Normal signal: the first polygon spans min DC to on DC and the second spans on DC to
        ' MaxDutyCycle, each closed down to y = 0.
        If chkInvertedSignal.Checked = False Then
            'Stop at Max DC
            pts = New PointF() {New PointF(Convert.ToSingle(Me.txtMinDC.Text), 0), _
                           New PointF(Convert.ToSingle(Me.txtMinDC.Text), Convert.ToSingle(Me.txtMinDemand.Text)), _
                           New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                           New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0)}

            Offpts = New PointF() {New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0), _
                               New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                               New PointF(CSng(Me.MaxDutyCycle), Convert.ToSingle(Me.txtMaxDemand.Text)), _
                               New PointF(CSng(Me.MaxDutyCycle), 0)}

        Else
            ' Inverted signal: the first polygon spans on DC to min DC. The second runs from duty
            ' 0, or 1 with motor off, at max demand to on DC.
            pts = New PointF() {New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0), _
                           New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                           New PointF(Convert.ToSingle(Me.txtMinDC.Text), Convert.ToSingle(Me.txtMinDemand.Text)), _
                           New PointF(Convert.ToSingle(Me.txtMinDC.Text), 0)}

            If chkMotorOff.Checked = False Then
                Offpts = New PointF() {New PointF(0, 0), _
                                   New PointF(0, Convert.ToSingle(Me.txtMaxDemand.Text)), _
                                   New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                                   New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0)}
            Else

                'Inverted Chart
                'Work with the zero symetry of charts
                Offpts = New PointF() {New PointF(1, 0), _
                                   New PointF(1, Convert.ToSingle(Me.txtMaxDemand.Text)), _
                                   New PointF(Convert.ToSingle(Me.txtOnDC.Text), Convert.ToSingle(Me.txtOnDemand.Text)), _
                                   New PointF(Convert.ToSingle(Me.txtOnDC.Text), 0)}

            End If
        End If

        Dim newSeries As New C1.Win.C1Chart.ChartDataSeries
        Dim newSeries2 As New C1.Win.C1Chart.ChartDataSeries
        newSeries.PointData.CopyDataIn(pts)
        newSeries2.PointData.CopyDataIn(Offpts)
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(newSeries)
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(newSeries2)
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"

    End Sub

    ''' <summary>
    ''' Converts a 0 to 255 byte to percent: 255 gives 100, 51 gives 20 and 128 gives about 50.196.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double
        Return Value / 255.0 * 100.0
    End Function

    ''' <summary>
    ''' Writes the text boxes into EE and does nothing while _IsLoading is set. Every box must hold
    ''' a number, because each is converted without a check.
    ''' </summary>
    Public Sub StoreValues()
        If (_IsLoading = True) Then Exit Sub
#Region "Store Duty Cycle Values"
        ' Normal signal: duty cycles are scaled to bytes, so 20% gives 20 / 100 * 255 = 51. The
        ' conversion to Short rounds to the nearest whole number, with ties going to even.
        If (Me.chkInvertedSignal.Checked = False) Then

            ' DC values
            Me.EE.PWMTurnOffPoint = CType(CType(Me.txtMinDC.Text, Single) / 100.0 * 255, Short)
            ' The low demand level stored next is not min demand itself. It is the
            ' GetYAxisIntercept value of the line through (min DC, min demand) and (MaxDutyCycle,
            ' max demand), rounded by CShort. UpdateUserInterface recovers min demand by
            ' evaluating that line at min DC.
            Me.EE.PWMTurnOnPoint = CType(CType(Me.txtOnDC.Text, Single) / 100.0 * 255, Short)

            ' Demand values

            Dim RawDemand1 As Short = Me.DemandInByte(CShort(GetYAxisIntercept(CType(Me.txtMinDC.Text, Double), CType(Me.txtMinDemand.Text, Double), Me.MaxDutyCycle, CType(Me.txtMaxDemand.Text, Double))))

            ' Max demand is rounded to whole display units before conversion, so any fraction
            ' typed in the box is dropped on store.
            Dim newval As Double = Math.Round(CType(Me.txtMaxDemand.Text, Double))
            Dim RawDemand2 As Short = Me.DemandInByte(CType(newval, Int16))

            Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low) = RawDemand1
            Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.High) = RawDemand2


        Else 'Reversed
            ' Inverted signal: the boxes hold mirrored percentages, so each byte is taken from 100
            ' minus the value. For example, 80% gives (1 - 0.8) * 255, which rounds to 51, the
            ' same byte as 20% unmirrored.
            Me.EE.PWMTurnOffPoint = CType(((1.0 - (CType(Me.txtMinDC.Text, Single) / 100.0)) * 255), Short)

            Me.EE.PWMTurnOnPoint = CType(((1.0 - (CType(Me.txtOnDC.Text, Single) / 100.0)) * 255), Short)

            ' Demand values
            Dim RawDemand1 As Short = Me.DemandInByte(0)

            Dim newval As Double = Math.Round(CType(Me.txtMaxDemand.Text, Double))
            Dim RawDemand2 As Short = Me.DemandInByte(CType(newval, Int16))


            ' The levels are swapped, so Low holds max demand and High holds zero demand.
            ' UpdateUserInterface reads High showing below Low as inversion, so this swap is what
            ' preserves inversion across reloads.
            Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low) = RawDemand2
            Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.High) = RawDemand1


        End If
#End Region

        ' Store rotation.
        If (Me.cboRotDir1.SelectedIndex = 0) Then
            ' Rotation follows the combo position: index 0 is stored as CW, and any other index,
            ' including no selection, as CCW.
            Me.EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CW
        Else
            Me.EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CCW
        End If


    End Sub

    ''' <summary>
    ''' Fills every control from EE and redraws the chart. Order matters: inversion is decided
    ''' first, then max demand and min DC are loaded and kept in the Original_ fields. Min demand is
    ''' derived from those, and on demand comes last from the boxes already filled.
    ''' </summary>
    Public Sub UpdateUserInterface()
        'Hack to fix ECM setting internal Demand Max to an incorrect value
        Dim LowDemandConvert As Integer = Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low)
        Dim HighDemandConvert As Integer = Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.High)
        ' Both levels are compared in display units after DemandInDisplay has rounded them to
        ' whole numbers. Levels that round to the same value therefore read as not inverted.
        Dim LowDemandInDisp As Integer = Me.DemandInDisplay(CShort(LowDemandConvert))
        Dim HighDemandInDisp As Integer = Me.DemandInDisplay(CShort(HighDemandConvert))

        ' Inversion is not kept as a flag; it is inferred when the high-level demand shows lower
        ' than the low-level one. This branch ticks the box, otherwise it is cleared. Changing it raises
        ' chkInvertedSignal_CheckedChanged, which mirrors the duty cycle boxes and calls
        ' StoreValues.
        If HighDemandInDisp < LowDemandInDisp Then
            'Inverted
            Me.chkInvertedSignal.Checked = True
            Me.chkMotorOff.Visible = True
            If Me.EE.MotorOffAtZeroDC = True Then
                Me.chkMotorOff.Checked = True
            Else
                Me.chkMotorOff.Checked = False
            End If
        Else
            Me.chkInvertedSignal.Checked = False
        End If
        'End Hack

        '' Demand values
        If (Me.chkInvertedSignal.Checked = False) Then
            ' Max demand comes from the High level for a normal signal and from the Low level for
            ' an inverted one, matching the swap in StoreValues.
            Original_MaxDemand = CType(Me.DemandInDisplay(Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.High)).ToString(), Double)
            Me.txtMaxDemand.Text = CStr(Original_MaxDemand)
        End If
        If (Me.chkInvertedSignal.Checked = True) Then
            Original_MaxDemand = CType(Me.DemandInDisplay(Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low)).ToString(), Double)
            Me.txtMaxDemand.Text = CStr(Original_MaxDemand)
        End If

        '' DC values
        If (Me.chkInvertedSignal.Checked = False) Then
            ' Min DC is the turn-off byte as a percentage, mirrored when inverted. It is formatted
            ' to two decimals before being kept, so Original_MinDutyCycle equals the shown text:
            ' byte 51 gives 20.00, or 80.00 inverted.
            Original_MinDutyCycle = CType(Format(Me.ValueAsPct(Me.EE.PWMTurnOffPoint), PCT_FORMAT), Double)
            Me.txtMinDC.Text = Format(Me.ValueAsPct(Me.EE.PWMTurnOffPoint), PCT_FORMAT)
        Else
            Original_MinDutyCycle = CType(Format(((1.0 - (Me.EE.PWMTurnOffPoint) / 255.0) * 100.0), PCT_FORMAT), Double)
            Me.txtMinDC.Text = Format(((1.0 - (Me.EE.PWMTurnOffPoint) / 255.0) * 100.0), PCT_FORMAT)
        End If

        ' This is the off-range label: inverted signals are off above min DC and normal ones below
        ' it. The label reads =100 or =0 when min DC sits at the end of the scale.
        If (Me.chkInvertedSignal.Checked = True) Then
            Me.txtOffDC.Text = ">" & Me.txtMinDC.Text
            If (CType(Me.txtMinDC.Text, Double) = 100) Then
                Me.txtOffDC.Text = "=100"
            End If
        Else
            Me.txtOffDC.Text = "<" & Me.txtMinDC.Text
            If (CType(Me.txtMinDC.Text, Double) = 0) Then
                Me.txtOffDC.Text = "=0"
            End If
        End If

        '' Min Demand
        If (Me.chkInvertedSignal.Checked = False) Then
            ' Min demand is evaluated at min DC on the line from (0, low level in display units)
            ' to (MaxDutyCycle, max demand), reversing how StoreValues built the low level, then
            ' rounded to a whole number. The inverted case uses the line to (100, 0) instead.
            Me.txtMinDemand.Text = CStr(Math.Round(Me.GetIntercetion(0, Me.DemandInDisplay(Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low)), Me.MaxDutyCycle, Original_MaxDemand, Original_MinDutyCycle), 0))
        Else
            Me.txtMinDemand.Text = CStr(Math.Round(Me.GetIntercetion(0, Me.DemandInDisplay(Me.EE.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Low)), 100, 0, Original_MinDutyCycle), 0))
        End If
        ' Read back from the rounded text, so a later revert restores exactly what was shown.
        Original_MinDemand = CType(Me.txtMinDemand.Text, Double)

        If (Me.chkInvertedSignal.Checked = False) Then
            Me.txtOnDC.Text = Format(Me.ValueAsPct(Me.EE.PWMTurnOnPoint), PCT_FORMAT)
        Else
            Me.txtOnDC.Text = Format((1.0 - ((Me.EE.PWMTurnOnPoint) / 255.0)) * 100.0, PCT_FORMAT)
        End If

        ' On demand is read off the line from (min DC, min demand) to (MaxDutyCycle, max demand)
        ' at on DC, using the boxes just filled. Metric torque keeps two decimals; every other
        ' case is rounded to a whole number.
        If (Me.EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric And Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque) Then
            Me.txtOnDemand.Text = FormatNumber(GetIntercetion(CType(Me.txtMinDC.Text, Double), CType(Me.txtMinDemand.Text, Double), Me.MaxDutyCycle, CType(Me.txtMaxDemand.Text, Double), CType(Me.txtOnDC.Text, Double)), 2)
        Else
            Me.txtOnDemand.Text = CStr(Math.Round(Me.GetIntercetion(CType(Me.txtMinDC.Text, Double), CType(Me.txtMinDemand.Text, Double), Me.MaxDutyCycle, CType(Me.txtMaxDemand.Text, Double), CType(Me.txtOnDC.Text, Double))))
        End If

        ' Max DC depends only on the inversion state and is never stored.
        If (Me.chkInvertedSignal.Checked = False) Then
            Me.txtMaxDC.Text = "100"
        Else
            Me.txtMaxDC.Text = "0"
        End If

        ' Rotation of PWMs.
        If (Me.EE.PWMRotation = ECM_Objects.UserMemory.Rotation_Direction.CW) Then
            Me.cboRotDir1.Text = "CW"
        Else
            Me.cboRotDir1.Text = "CCW"
        End If

        ' Set the demand units string properly.
        Me.lblLBSpeedUnits1.Text = Me.DemandUnitsString
        Me.lblLBSpeedUnitsOff.Text = Me.DemandUnitsString
        Me.lblLBSpeedUnitsOn.Text = Me.DemandUnitsString
        Me.lblUBSpeedUnits1.Text = Me.DemandUnitsString

        'Update Map Chart
        Me.UpdateChart()

    End Sub

    ''' <summary>
    ''' OnSelection handler for the normal-signal min DC dialog. The dialog's MinDemand goes to
    ''' txtMinDemand and its MaxDemand to txtMaxDemand; any other choice restores min DC from the
    ''' last refresh. Setting Text in code does not run those boxes' Validating handlers.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                Me.txtMinDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString()

            Case frmDemandAdj.AdjustType.MaxDemand
                Me.txtMaxDemand.Text = CType(sender, frmDemandAdj).MaxDemand.ToString()

            Case Else
                Me.txtMinDC.Text = Original_MinDutyCycle.ToString()
        End Select
    End Sub

    ''' <summary>
    ''' OnSelection handler for the inverted min-demand dialog, where the names cross over.
    ''' MinDemand carries the proposed max demand and MaxDemand the proposed min duty cycle, as
    ''' txtMinDemand_Validating filled them; any other choice restores min demand.
    ''' </summary>
    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                Me.txtMaxDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString()

            Case frmDemandAdj.AdjustType.MaxDemand
                Me.txtMinDC.Text = CType(sender, frmDemandAdj).MaxDemand.ToString()

            Case Else
                Me.txtMinDemand.Text = Original_MinDemand.ToString()
        End Select
    End Sub

    ''' <summary>
    ''' Skipped in the designer, so no memory object is built there. Otherwise a UserMemory3P0 is
    ''' created and shown, giving the control an EE before a caller assigns one. Unlike the EE
    ''' setter, this refresh does not set _IsLoading.
    ''' </summary>
    Private Sub Initialize()

        ' Abort during design.
        If (System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime) Then
            Exit Sub
        End If

        ' Instantiate
        Me.m_EE = New ECM_Objects.UserMemory3P0("")
        Me.UpdateUserInterface()

    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Units label for the current units type and mode. Percentage shows % in every mode, while
    ''' metric speed and any unlisted combination fall through to an empty string.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get

            Select Case ((Me.EE).DemandUnits)

                Case ECM_Objects.UserMemory.UnitsType.Percentage
                    Return "%"

                Case ECM_Objects.UserMemory.UnitsType.English

                    If Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                        Return "oz-ft"
                    ElseIf Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Speed Then
                        Return "RPM"
                    End If

                Case ECM_Objects.UserMemory.UnitsType.Metric

                    If Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                        Return "Nm"
                    End If

            End Select

            Return String.Empty

        End Get
    End Property

    'Hack to fix ECM setting internal Demand Max to an incorrect value
    Private Function DemandInDisplay(ByVal demandInByte As Short) As Short

        ' Converts a stored byte to a display value. The byte passes through EE.ProperDemand, then
        ' ConvertDemand maps internal units to the chosen units. Convert.ToInt16 rounds to the
        ' nearest whole number with ties to even, and throws OverflowException outside the Short
        ' range.
        Dim properDemand As Short = Me.EE.ProperDemand(demandInByte)
        Return Convert.ToInt16(CType(Me.EE.ConvertDemand(properDemand, _
                                         ECM_Objects.UserMemory.UnitsType.Internal, Me.EE.DemandUnits), Single))

    End Function

    ''' <summary>
    ''' Reverse of DemandInDisplay: the display value is converted to internal units, rounded to
    ''' Short and passed through EE.ProperDemandInByte for storage. Because each step rounds, a
    ''' value can shift across a round trip.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Short) As Short

        Dim demandInInternal As Single = CType(Me.EE.ConvertDemand(demandInDisp, _
                                         Me.EE.DemandUnits, ECM_Objects.UserMemory.UnitsType.Internal), Single)
        Return Me.EE.ProperDemandInByte(Convert.ToInt16(demandInInternal))

    End Function

    ''' <summary>
    ''' Instance wrappers that forward their arguments unchanged to the shared line helpers on
    ''' UserMemory.
    ''' </summary>
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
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

    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetSlope(x1, y1, x2, y2)
    End Function

#End Region


End Class
