' Binds a WinForms user control to a UserMemoryDECStarEVRALIX object and edits its PWM demand map:
' the turn-off and turn-on duty cycles, min and max demand, signal inversion, rotation,
' rescue-mode default demand and demand profile. UpdateUserInterface reads the object into the
' text boxes and the chart, and StoreValues writes the boxes back as duty values scaled by 255 and
' as demand-slot values. Each edited box runs Enter, Validating and then Validated, and Validated
' calls StoreValues followed by UpdateUserInterface. Validating checks the new value against the
' other boxes and may rewrite a dependent box or offer a frmDemandAdj dialog. It keeps focus in
' the box when it rejects a value. The text boxes are the shared working state that most
' calculations parse, so they must hold numbers whenever these methods run.
Imports ECM_Objects

''' <summary>
''' Edits the PWM demand settings of a UserMemoryDECStarEVRALIX image: duty-cycle points, demand limits,
''' inversion, rotation, rescue-mode default and demand profile.
''' </summary>
Public Class Ctl_Configure_PWMSignal_DEC_Star_EVRALIX
#Region " Member Variables "
    ''' <summary>
    ''' Object being edited. It is replaced through the EE property, and Initialize gives it a
    ''' default instance so the boxes have values before a caller assigns one.
    ''' </summary>
    Private WithEvents m_EE As UserMemoryDECStarEVRALIX
    ''' <summary>
    ''' True while the EE setter reloads the boxes. StoreValues returns at once while it is set, so
    ''' changes made during the reload, such as toggling the inversion box, are not written back
    ''' into the object being loaded.
    ''' </summary>
    Friend _IsLoading As Boolean = False

    ''' <summary>
    ''' Two-decimal format for duty-cycle percentages; for example, byte 128 shows as 50.20.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0.00"
    Private Const SP_FORMAT As String = "0"

    ''' <summary>
    ''' X coordinate, in percent duty, of the max-demand point of the demand line. It is 100 for a
    ''' normal signal and 0 when inverted, is set by chkInvertedSignal_CheckedChanged, and is passed
    ''' to the line calculations and the chart.
    ''' </summary>
    Private MaxDutyCycle As Single = 100.0F

    Private InitMMap As Boolean = True

    ''' <summary>
    ''' Min duty cycle and min/max demand as last shown by UpdateUserInterface. The validators write
    ''' these back into a box when a rejected edit or a dialog choice must restore it.
    ''' </summary>
    Private Original_MinDutyCycle As Double

    Private Original_MinDemand As Double
    Private Original_MaxDemand As Double

#End Region

#Region " Constructor "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Initialize()
    End Sub
#End Region

#Region " Public Properties "
    Public Property EE() As UserMemoryDECStarEVRALIX
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemoryDECStarEVRALIX)
            ' A Nothing value is ignored and the previous object stays. The reload runs with
            ' _IsLoading set so that the events it triggers cannot store half-loaded box values
            ' into the new object.
            If Not Value Is Nothing Then
                _IsLoading = True
                m_EE = Value
                Call UpdateUserInterface()
                _IsLoading = False
            End If
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property
#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Regulation mode of the edited object. It picks the chart's Y title and, in Airflow mode, the
    ''' airflow limit used in max demand validation.
    ''' </summary>
    Private ReadOnly Property Mode() As UserMemory.RegulationMode
        Get
            Return EE.RegMode
        End Get
    End Property

#Region "Min Demand"

    ''' <summary>
    ''' Value of the box when focus arrived, plus a flag set whenever Validating cancels. Cancelling
    ''' keeps focus in the box, and the flag makes the next Enter skip recapturing, so the value
    ''' from before the rejected edit stays the comparison point.
    ''' </summary>
    Private _MinDemandPreviousValue As Double
    Private _MinDemandCancelled As Boolean = False

    Private Sub txtMinDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter

        If _MinDemandCancelled = True Then
            _MinDemandCancelled = False
            Exit Sub
        End If

        _MinDemandPreviousValue = 0.0R
        ' Unparsable text leaves the value at 0, so any later numeric entry counts as a change.
        Double.TryParse(Trim(txtMinDemand.Text), _MinDemandPreviousValue)
    End Sub

    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating

        ' Checked first because the Convert calls below throw on non-numeric text. The other three
        ' boxes are assumed to be numeric already.
        If Not IsNumeric(txtMinDemand.Text) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)
        Dim OnDC As Double = Convert.ToDouble(txtOnDC.Text)

        Dim MinDemand As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(txtMaxDemand.Text)

        ' An unchanged value skips every check. Validated still runs, so StoreValues and
        ' UpdateUserInterface re-derive the boxes from the object.
        If _MinDemandPreviousValue = MinDemand Then
            Exit Sub
        End If
        If MinDemand < 0.0R Then
            MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' Min demand must sit at least 0.4% of max below max. With max 1000 the limit is 996, so
        ' 995 passes and 996 is rejected.
        If MinDemand >= MaxDemand - (MaxDemand * 0.004R) Then
            MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If Not chkInvertedSignal.Checked Then

            ' Normal signal: GetYAxisIntercept gets the points (MinDC, MinDemand) and
            ' (MaxDutyCycle, MaxDemand), the same points StoreValues uses for the min-demand slot.
            ' A negative result is treated as out of range. The min duty cycle is then recomputed
            ' with GetXAxisIntercept on (0,0) and (100, MaxDemand) at MinDemand and written into
            ' its box, which is not validated at that point.
            Dim NewDemand As Double = GetYAxisIntercept(MinDC, MinDemand, MaxDutyCycle, MaxDemand)

            If NewDemand < 0.0R Then

                Dim NewDC As Double = GetXAxisIntercept(0.0R, 0.0R, 100.0R, MaxDemand, MinDemand)
                txtMinDC.Text = NewDC.ToString()
            End If

        Else 'chkInvertedSignal.Checked

            ' Inverted signal, with the max-demand point at 0% duty. NewDemandMax comes from the
            ' Y-axis helper on (100,0) and (MinDC, MinDemand) and is offered as a new max demand.
            ' NewDCMax comes from the X-axis helper on (0, MaxDemand) and (100,0) at MinDemand and
            ' is offered as a new min duty cycle.
            Dim NewDemandMax As Double = GetYAxisIntercept(100, 0, MinDC, MinDemand)
            Dim NewDCMax As Double = GetXAxisIntercept(0, MaxDemand, 100, 0, MinDemand)
            Dim demandAllow As Boolean = True
            Dim dcAllow As Boolean = True

            ' Allow changes if the values are within spec
            If MinDemand >= (NewDemandMax - (NewDemandMax * 0.004R)) Then
                ' The new max demand is not offered if the typed min demand is within 0.4% of it,
                ' or if it exceeds DemandMax converted to display units.
                demandAllow = False
            End If
            If NewDemandMax > CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).DemandMax, UserMemory.UnitsType.Float, EE.DemandUnits) Then
                demandAllow = False
            End If

            ' The new duty cycle is not offered unless the on duty cycle lies at least 0.4% below
            ' it.
            If OnDC >= (NewDCMax - (NewDCMax * 0.004R)) Then
                dcAllow = False
            End If

            ' The dialog is modal, and AdjustDemandInv receives the choice while ShowDialog
            ' blocks; the handler is detached before disposal. dlg.MinDemand carries the proposed
            ' max demand and dlg.MaxDemand the proposed min duty cycle. Validation is not
            ' cancelled on this branch, so Validated then stores whatever boxes the handler
            ' changed.
            If dcAllow Or demandAllow Then
                Dim dlg As frmDemandAdj = New frmDemandAdj
                dlg.MinDemand = NewDemandMax
                dlg.AllowMinDemand = demandAllow
                dlg.MaxDemand = NewDCMax
                dlg.AllowMaxDemand = dcAllow

                ' Display the dialog
                AddHandler dlg.OnSelection, AddressOf AdjustDemandInv
                dlg.ShowDialog()
                RemoveHandler dlg.OnSelection, AddressOf AdjustDemandInv
                dlg.Dispose()
            Else
                ' Neither option fits, so the box goes back to the last loaded min demand and
                ' focus stays in it.
                MessageBox.Show("Min demand puts min duty and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' Set demand back to the original value
                txtMinDemand.Text = Original_MinDemand.ToString()
                _MinDemandCancelled = True
                e.Cancel = True
            End If

        End If
    End Sub

    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated
        ' Runs only when Validating did not cancel. The boxes are written to the object and then
        ' rebuilt from the stored values, so typed values are replaced by values re-derived from
        ' the object.
        Call StoreValues()
        Call UpdateUserInterface()
    End Sub

#End Region

#Region "Max Demand"

    Private _MaxDemandPreviousValue As Double
    Private _MaxDemandCancelled As Boolean = False

    ''' <summary>
    ''' Same capture-and-skip pattern as the min demand box.
    ''' </summary>
    Private Sub txtMaxDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter

        If _MaxDemandCancelled = True Then
            _MaxDemandCancelled = False
            Exit Sub
        End If

        _MaxDemandPreviousValue = 0.0R
        Double.TryParse(Trim(txtMaxDemand.Text), _MaxDemandPreviousValue)
    End Sub

    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating

        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim MinDemand As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(txtMaxDemand.Text)

        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)


        If _MaxDemandPreviousValue = MaxDemand Then
            Exit Sub
        End If

        ' Upper limit in display units: DemandMax normally, or AirflowDemandMax in Airflow mode.
        ' Both pass through ConvertDemand from Float to the object's demand units.
        Dim DemandLimit As Double = CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).DemandMax, UserMemory.UnitsType.Float, EE.DemandUnits)
        If Mode = UserMemory.RegulationMode.Airflow Then DemandLimit = CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).AirflowDemandMax, UserMemory.UnitsType.Float, EE.DemandUnits)
        If MaxDemand > DemandLimit Then
            MessageBox.Show("Max demand must be a number <= " & DemandLimit.ToString, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' Same 0.4% margin as in min demand validation, seen from the max side. With min 500, max
        ' must exceed 500 / 0.996, about 502.01.
        If MinDemand >= (MaxDemand - (MaxDemand * 0.004R)) Then
            MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' Same negative-intercept repair as for min demand. A max that makes the Y-axis value
        ' negative moves the min duty cycle instead.
        Dim D As Double = GetYAxisIntercept(MinDC, MinDemand, MaxDutyCycle, MaxDemand)

        If D < 0.0R Then

            Dim NewDC As Double = GetXAxisIntercept(0.0R, 0.0R, 100.0R, MaxDemand, MinDemand)
            txtMinDC.Text = NewDC.ToString()

        End If

    End Sub

    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated
        Call StoreValues()
        Call UpdateUserInterface()
    End Sub

#End Region

#Region "Min DC"

    Private _MinDCPreviousValue As Double
    Private _MinDCCancelled As Boolean = False

    ''' <summary>
    ''' Same capture-and-skip pattern as the min demand box.
    ''' </summary>
    Private Sub txtMinDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter

        If _MinDCCancelled = True Then
            _MinDCCancelled = False
            Exit Sub
        End If

        _MinDCPreviousValue = 0.0R
        Double.TryParse(Trim(txtMinDC.Text), _MinDCPreviousValue)
    End Sub

    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating

        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(txtOnDC.Text)

        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)
        Dim MinDemand As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim MaxDemand As Double = Convert.ToDouble(txtMaxDemand.Text)

        If _MinDCPreviousValue = MinDC Then
            Exit Sub
        End If
        ' The allowed range is 0 to 100 percent, with both ends accepted.
        If MinDC < 0.0R Then
            MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If MinDC > 100.0R Then
            MessageBox.Show("Min duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If Not chkInvertedSignal.Checked Then

            ' Normal signal: turn-off must lie at least 0.4% of the on duty cycle below it. With
            ' on 50, a min of 49.8 is rejected and 49.7 passes.
            If MinDC >= OnDC - (OnDC * 0.004R) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            Dim TestDemand As Double = GetYAxisIntercept(MinDC, MinDemand, MaxDutyCycle, MaxDemand)

            ' A negative Y-axis demand is out of range, as in min demand validation. A dialog then
            ' offers NewMaxDC as a new min demand and NewMaxDemand as a new max demand, both from
            ' GetYIntercept.
            If TestDemand < 0.0R AndAlso MinDemand >= 0.0R Then

                Dim NewMaxDC As Double = GetYIntercept(MinDC, MaxDutyCycle, MaxDemand)
                Dim NewMaxDemand As Double = GetYIntercept(MaxDutyCycle, MinDC, MinDemand)
                Dim minAllow As Boolean = True
                Dim maxAllow As Boolean = True

                ' Allow changes if the values are within spec
                If MinDemand >= (MaxDemand - (MaxDemand * 0.004R)) Then
                    ' minAllow also needs NewMaxDC to be non-negative, and maxAllow needs
                    ' NewMaxDemand to be non-zero. Both need the current min and max demand to be
                    ' 0.4% apart.
                    minAllow = False
                End If
                If NewMaxDC < 0.0R Then
                    minAllow = False
                End If

                If MinDemand >= (MaxDemand - (MaxDemand * 0.004R)) Then
                    maxAllow = False
                End If
                If NewMaxDemand = 0.0R Then
                    maxAllow = False
                End If

                ' AdjustDemand puts dlg.MinDemand into the min demand box and dlg.MaxDemand into
                ' the max demand box. As in the inverted min demand case, validation is not
                ' cancelled here.
                If maxAllow Or minAllow Then
                    Dim dlg As frmDemandAdj = New frmDemandAdj
                    dlg.MinDemand = NewMaxDC
                    dlg.AllowMinDemand = minAllow
                    dlg.MaxDemand = NewMaxDemand
                    dlg.AllowMaxDemand = maxAllow

                    ' Display the dialog
                    AddHandler dlg.OnSelection, AddressOf AdjustDemand
                    dlg.ShowDialog()
                    RemoveHandler dlg.OnSelection, AddressOf AdjustDemand
                    dlg.Dispose()
                Else
                    MessageBox.Show("Min duty cycle puts min and max demand values out of spec.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' Set duty cycle back to the original value
                    txtMinDC.Text = Original_MinDutyCycle.ToString()
                    _MinDCCancelled = True
                    e.Cancel = True
                End If

            End If

        Else
            ' Inverted signal: the on duty cycle must lie at least 0.4% of the min duty cycle
            ' below it. With min 80, on must be below 79.68.
            If OnDC >= MinDC - (MinDC * 0.004R) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

            ' Min demand follows the min duty cycle on the line from (0, MaxDemand) to (100, 0),
            ' computed with the UserMemory helper directly. No dialog is offered in this mode.
            Dim NewMinDemand As Double = UserMemory.GetIntercetion(0.0R, MaxDemand, 100.0R, 0.0R, MinDC)
            txtMinDemand.Text = NewMinDemand.ToString()

        End If
    End Sub

    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated
        Call StoreValues()
        Call UpdateUserInterface()
    End Sub

#End Region

#Region "On DC"

    Private _OnDCPreviousValue As Double
    Private _OnDCCancelled As Boolean = False

    ''' <summary>
    ''' Same capture-and-skip pattern as the min demand box.
    ''' </summary>
    Private Sub txtOnDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter

        If _OnDCCancelled = True Then
            _OnDCCancelled = False
            Exit Sub
        End If

        _OnDCPreviousValue = 0.0R
        Double.TryParse(Trim(txtOnDC.Text), _OnDCPreviousValue)
    End Sub

    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating

        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(txtOnDC.Text)
        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)

        If _OnDCPreviousValue = OnDC Then
            Exit Sub
        End If

        If OnDC > 100.0R Then
            MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If OnDC < 0.0R Then
            MessageBox.Show("On duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' Same ordering rules as in min duty cycle validation, checked from the on side for each
        ' signal direction.
        If Not chkInvertedSignal.Checked Then

            If MinDC >= OnDC - (OnDC * 0.004R) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If

        Else

            If OnDC >= (MinDC - (MinDC * 0.004R)) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _OnDCCancelled = True
                e.Cancel = True

            End If

        End If

    End Sub

    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated

        Call StoreValues()
        Call UpdateUserInterface()
    End Sub

#End Region


    ''' <summary>
    ''' Disables the input controls below for read-only display. The chart and unit labels stay as
    ''' they are.
    ''' </summary>
    Public Sub DisableInteraction()

        cboRotDir1.Enabled = False
        chkInvertedSignal.Enabled = False
        txtMaxDC.Enabled = False
        txtMaxDemand.Enabled = False
        txtMinDC.Enabled = False
        txtMinDemand.Enabled = False
        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtOnDC.Enabled = False
        txtOnDemand.Enabled = False

        chkRescueMode.Enabled = False
        txtDefaultDmd.Enabled = False

        rb1DemandProfile.Enabled = False
        rb2DemandProfile.Enabled = False

    End Sub

    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged
        ' Writes rotation straight to the object as the combo changes. StoreValues sets it again,
        ' mapping SelectedIndex 0 to Clockwise and any other index to CounterClockwise, so the two
        ' paths agree only when the CW item is first.
        Select Case cboRotDir1.Text
            Case "CCW"
                EE.PWMRotation = UserMemory.Rotation_Direction.CounterClockwise
            Case "CW"
                EE.PWMRotation = UserMemory.Rotation_Direction.Clockwise
        End Select
    End Sub

    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged

        ' Mirrors both duty-cycle boxes about 100% so the same points are described from the other
        ' side, then stores and reloads. For example, min 20 becomes 80.00, and inverted storage
        ' writes (1 - 0.80) * 255 = 51, the same turn-off byte as 20 / 100 * 255. The demand slots
        ' do change: inverted storage puts max demand in the min slot and zero in the max slot,
        ' which UpdateUserInterface then reads back as inverted.
        If chkInvertedSignal.Checked = False Then
            MaxDutyCycle = 100.0F

            txtMinDC.Text = (100.0R - Double.Parse(txtMinDC.Text)).ToString(PCT_FORMAT)
            txtOnDC.Text = (100.0R - Double.Parse(txtOnDC.Text)).ToString(PCT_FORMAT)

            PictureBox1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            PictureBox4.Visible = False
        Else
            txtMinDC.Text = (100.0R - Double.Parse(txtMinDC.Text)).ToString(PCT_FORMAT)
            txtOnDC.Text = (100.0R - Double.Parse(txtOnDC.Text)).ToString(PCT_FORMAT)
            MaxDutyCycle = 0.0F

            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            PictureBox4.Visible = True
        End If

        ' When this event is raised during an EE assignment, StoreValues returns early. The nested
        ' UpdateUserInterface then rebuilds the boxes from the object, overwriting the mirrored
        ' text.
        Call StoreValues()
        Call UpdateUserInterface()

    End Sub


    ''' <summary>
    ''' Rebuilds the demand chart from the text boxes rather than from the object, so it must run
    ''' after the boxes are filled. UpdateUserInterface calls it last.
    ''' </summary>
    Private Sub UpdateChart()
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

            ' In any other mode, the Y title keeps its previous text.
            If Mode = UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Mode = UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
            .ToolTip.Enabled = True

        End With

        With ChartDemand.ChartArea

            ' The Y maximum is set only for Torque and Airflow; in any other mode the previous
            ' maximum remains.
            If EE.RegMode = UserMemory.RegulationMode.Torque Then
                .AxisY.Max = (CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).DemandMax, UserMemory.UnitsType.Float, EE.DemandUnits))
            ElseIf EE.RegMode = UserMemory.RegulationMode.Airflow Then
                .AxisY.Max = (CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).AirflowDemandMax, UserMemory.UnitsType.Float, EE.DemandUnits))
            End If

            .AxisY.Min = 0.0R
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.Origin = 0.0R

            .AxisY2.Visible = False    ' Hide the Y2 axis


            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.Origin = 0.0R
            .AxisX.Min = 0.0R
            .AxisX.Max = 100.0R

        End With

        ' Series are cleared and re-added on every call, so in the With blocks below index 0 is
        ' Off and index 1 is On.
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()

        Dim pointsOff() As System.Drawing.PointF
        Dim pointsOn() As System.Drawing.PointF
        ' Each polygon starts and ends on the X axis so the Area chart fills beneath the demand
        ' line. Example, normal: min 20 at demand 200, on 30 at demand 300, max 1000 gives Off
        ' (20,0),(20,200),(30,300),(30,0) and On (30,0),(30,300),(100,1000),(100,0). When
        ' inverted, the same shapes are listed from the other side and end at duty 0.
        If Not chkInvertedSignal.Checked Then
            pointsOff = New PointF() _
   {New PointF(Convert.ToSingle(txtMinDC.Text), 0.0F), _
           New PointF(Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)), _
    New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
    New PointF(Convert.ToSingle(txtOnDC.Text), 0.0F)}

            pointsOn = New PointF() _
                {New PointF(Convert.ToSingle(txtOnDC.Text), 0.0F), _
                New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
                New PointF(MaxDutyCycle, Convert.ToSingle(txtMaxDemand.Text)), _
                New PointF(MaxDutyCycle, 0.0F)}


        Else
            pointsOff = New PointF() _
   {New PointF(Convert.ToSingle(txtOnDC.Text), 0.0F), _
           New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
    New PointF(Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)), _
    New PointF(Convert.ToSingle(txtMinDC.Text), 0.0F)}
            pointsOn = New PointF() _
                {New PointF(MaxDutyCycle, 0.0F), _
                New PointF(MaxDutyCycle, Convert.ToSingle(txtMaxDemand.Text)), _
                New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
                New PointF(Convert.ToSingle(txtOnDC.Text), 0.0F)}
        End If

        ' Create the new data series collection 
        Dim recentFirings As New C1.Win.C1Chart.ChartDataSeries
        Dim RecentFirings2 As New C1.Win.C1Chart.ChartDataSeries

        ' Store the contents of the collection as points
        recentFirings.PointData.CopyDataIn(pointsOff)
        RecentFirings2.PointData.CopyDataIn(pointsOn)

        ' Add the recent firings series into the series list
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(recentFirings)
        With ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0)
            .FillStyle.Color1 = Color.SteelBlue
            .FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid

            .Label = "Off"
        End With
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(RecentFirings2)
        With ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1)
            .FillStyle.Color1 = Color.RoyalBlue
            .FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid

            .Label = "On"
        End With
    End Sub


    ''' <summary>
    ''' Converts a duty value scaled by 255 to percent. For example, 51 gives 20 and 128 gives about
    ''' 50.196.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double

        ValueAsPct = CDbl(Value / 255.0R * 100.0R)
    End Function

    ''' <summary>
    ''' Writes the boxes into the object. Duty cycles become stored values by scaling by 255 and
    ''' applying CShort, which rounds to the nearest integer with ties to even; for example, 25%
    ''' gives 63.75 and is stored as 64.
    ''' </summary>
    Public Sub StoreValues()
        If _IsLoading Then Exit Sub
        If Not chkInvertedSignal.Checked Then

            EE.PWMTurnOffPoint = CShort((CSng(txtMinDC.Text) / 100.0R) * 255.0R)
            EE.PWMTurnOnPoint = CShort((CSng(txtOnDC.Text) / 100.0R) * 255.0R)

            ' The min slot gets the GetYAxisIntercept result, converted by DemandInByte. The
            ' displayed min demand itself is not stored; UpdateUserInterface re-derives it from
            ' this value.
            Dim temp As Short = DemandInByte(CShort(GetYAxisIntercept(CDbl(txtMinDC.Text), CDbl(txtMinDemand.Text), MaxDutyCycle, CDbl(txtMaxDemand.Text))))

            ' Max demand is rounded half away from zero before Convert.ToInt16. So 498.5 becomes
            ' 499, where ToInt16's own ties-to-even rounding would give 498.
            Dim MyDemand As Double = Math.Round(CDbl(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
            Dim MaxDemand As Short = DemandInByte(System.Convert.ToInt16(MyDemand))


            EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand) = temp
            EE.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand) = MaxDemand
        Else

            ' Inverted: the duty boxes hold mirrored percentages, so stored values come from 100
            ' minus the box. For example, 80 gives (1 - 0.8) * 255 = 51.
            EE.PWMTurnOffPoint = CShort((1.0R - (CSng(txtMinDC.Text) / 100.0R)) * 255.0R)
            EE.PWMTurnOnPoint = CShort((1.0R - ((CSng(txtOnDC.Text)) / 100.0R)) * 255.0R)

            Dim temp As Short = DemandInByte(CShort(0))

            Dim MyDemand As Double = Math.Round(CDbl(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
            Dim MaxDemand As Short = DemandInByte(System.Convert.ToInt16(MyDemand))

            ' The slots swap: the min slot receives the max demand, and the max slot receives a
            ' demand of 0 converted through DemandInByte. This ordering is what
            ' UpdateUserInterface detects as inversion.
            EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand) = MaxDemand
            EE.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand) = temp
        End If

        If cboRotDir1.SelectedIndex = 0 Then
            EE.PWMRotation = UserMemory.Rotation_Direction.Clockwise
        Else
            EE.PWMRotation = UserMemory.Rotation_Direction.CounterClockwise
        End If
    End Sub

    ''' <summary>
    ''' Fills the boxes from the object and redraws the chart, and each step reads boxes written by
    ''' earlier steps. The order is inversion first, then max demand, min duty cycle, min demand and
    ''' on duty cycle, and on demand last because it parses all four.
    ''' </summary>
    Public Sub UpdateUserInterface()

        ' Inversion is read from the memory image alone: a max-demand slot below the min-demand
        ' slot turns the box on, and any other order turns it off. Setting Checked raises
        ' CheckedChanged, which re-enters this method. When that happens under the EE setter,
        ' _IsLoading keeps StoreValues from writing.
        If DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand)) < DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand)) Then
            chkInvertedSignal.Checked = True
        Else
            chkInvertedSignal.Checked = False
        End If
        If Not chkInvertedSignal.Checked Then
            ' When inverted, the max demand lives in the min slot, matching StoreValues.
            Original_MaxDemand = CDbl(DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand)).ToString())
        Else
            Original_MaxDemand = CDbl(DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand)).ToString())
        End If
        txtMaxDemand.Text = Original_MaxDemand

        If Not chkInvertedSignal.Checked Then
            ' Stored value 51 shows as 20.00 normally, and as (1 - 51/255) * 100 = 80.00 when
            ' inverted.
            Original_MinDutyCycle = CDbl(Format(ValueAsPct(EE.PWMTurnOffPoint), PCT_FORMAT))
        Else
            Original_MinDutyCycle = CDbl(Format(((1.0R - (CDbl(EE.PWMTurnOffPoint) / 255.0R)) * 100.0R), PCT_FORMAT))
        End If

        txtMinDC.Text = Original_MinDutyCycle

        ' Off label as shown to the user. For example, min 20 gives "<20" normally and ">20"
        ' inverted, while the end values show "=0" or "=100".
        If chkInvertedSignal.Checked Then
            txtOffDC.Text = ">" & txtMinDC.Text
            If CDbl(txtMinDC.Text) = 100 Then txtOffDC.Text = "=100"
        Else
            txtOffDC.Text = "<" & txtMinDC.Text
            If CDbl(txtMinDC.Text) = 0 Then txtOffDC.Text = "=0"
        End If

        If Not chkInvertedSignal.Checked Then
            ' Normal: min demand is the GetIntercetion result at MinDC for the points (0, min-slot
            ' demand) and (MaxDutyCycle, max demand), the reverse of StoreValues' Y-axis
            ' intercept, rounded to a whole number. Inverted: the second point is (100, 0).
            txtMinDemand.Text = Math.Round(GetIntercetion(0, DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand)), MaxDutyCycle, Original_MaxDemand, Original_MinDutyCycle), 0)
        Else
            txtMinDemand.Text = Math.Round(GetIntercetion(0, DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.MinDemand)), 100, 0, Original_MinDutyCycle), 0)
        End If
        ' Captured after rounding, so a restore returns the whole-number value that was shown.
        Original_MinDemand = CDbl(txtMinDemand.Text)

        If Not chkInvertedSignal.Checked Then
            txtOnDC.Text = Format(ValueAsPct(EE.PWMTurnOnPoint), PCT_FORMAT)
        Else
            txtOnDC.Text = Format((1.0R - ((CDbl(EE.PWMTurnOnPoint)) / 255.0R)) * 100.0R, PCT_FORMAT)
        End If


        If EE.DemandUnits = UserMemory.UnitsType.SAE AndAlso _
               EE.RegMode = UserMemory.RegulationMode.Torque Then

            ' For SAE torque, on demand is shown with two decimals. Other unit and mode pairs
            ' round it to a whole number.
            txtOnDemand.Text = FormatNumber(GetIntercetion(CDbl(txtMinDC.Text), CDbl(txtMinDemand.Text), MaxDutyCycle, CDbl(txtMaxDemand.Text), CDbl(txtOnDC.Text)), 2, , , )
        Else

            txtOnDemand.Text = Math.Round(GetIntercetion(CDbl(txtMinDC.Text), CDbl(txtMinDemand.Text), MaxDutyCycle, CDbl(txtMaxDemand.Text), CDbl(txtOnDC.Text)))
        End If

        If Not chkInvertedSignal.Checked Then
            ' Max duty cycle is display only and follows MaxDutyCycle.
            txtMaxDC.Text = "100"
        Else
            txtMaxDC.Text = "0"
        End If

        If EE.PWMRotation = UserMemory.Rotation_Direction.Clockwise Then
            cboRotDir1.Text = "CW"
        Else
            cboRotDir1.Text = "CCW"
        End If

        ' Setting these may raise the rescue-mode and rb1DemandProfile handlers, which write the
        ' same value back and call this method again. The nested pass sets unchanged values, so it
        ' raises no further change events.
        chkRescueMode.Checked = EE.RescueMode
        ' The rescue default demand is shown as a whole number in display units.
        txtDefaultDmd.Text = CInt(DemandInDisplay(EE.RescueModeSpeed))

        If EE.OnDemandInterpolation = True Then
            rb1DemandProfile.Checked = True
        Else
            rb2DemandProfile.Checked = True
        End If

        lblLBSpeedUnits1.Text = DemandUnitsString
        lblLBSpeedUnitsOff.Text = DemandUnitsString
        lblLBSpeedUnitsOn.Text = DemandUnitsString
        lblUBSpeedUnits1.Text = DemandUnitsString
        lblDefDmndSpeedUnits.Text = DemandUnitsString

        UpdateChart()
    End Sub

    ''' <summary>
    ''' Receives the frmDemandAdj choice for the normal-signal min duty cycle conflict. Any choice
    ''' other than min or max demand restores the min duty cycle box.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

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
    ''' Inverted counterpart: the dialog's MinDemand becomes the max demand, and its MaxDemand
    ''' becomes the min duty cycle, the pairing set up in min demand validation. Any other choice
    ''' restores min demand.
    ''' </summary>
    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        Select Case e

            Case frmDemandAdj.AdjustType.MinDemand
                txtMaxDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString()
            Case frmDemandAdj.AdjustType.MaxDemand
                txtMinDC.Text = CType(sender, frmDemandAdj).MaxDemand.ToString()
            Case Else
                txtMinDemand.Text = Original_MinDemand.ToString()
        End Select
    End Sub

    ''' <summary>
    ''' Skipped in the designer. At run time a default object fills the boxes, so the parsing code
    ''' has numbers before a caller assigns EE.
    ''' </summary>
    Private Sub Initialize()
        ' Determine if the component is being used at design time
        If System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime Then
            Return
        End If

        ' Initialize the local variables
        m_EE = New UserMemoryDECStarEVRALIX("")

        ' Update all of the objects in the user interface
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Unit label for the demand boxes. Unit and mode pairs not listed fall through to an empty
    ''' string.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.Percent

                    Return "%"

                Case UserMemory.UnitsType.Float

                    If EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Torque Then
                        Return "oz-ft"
                    End If

                Case UserMemory.UnitsType.SAE

                    If EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "m^3/hr"

                    ElseIf EE.RegMode = UserMemory.RegulationMode.Torque Then
                        Return "Nm"
                    End If

            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Converts a slot value to display units: ProperDemand yields the Float demand, ConvertDemand
    ''' maps Float to the object's units, and Convert.ToInt16 rounds to a whole number with ties to
    ''' even.
    ''' </summary>
    Private Function DemandInDisplay(ByVal demandByte As Short) As Short
        Dim demInFP As Short = CShort(CType(EE, UserMemory5P0).ProperDemand(demandByte))

        Return Convert.ToInt16(CSng(CType(EE, UserMemory5P0).ConvertDemand(CShort(demInFP), UserMemory.UnitsType.Float, EE.DemandUnits)))
    End Function

    ''' <summary>
    ''' Inverse of DemandInDisplay: display units are converted to Float, rounded to Int16, then
    ''' passed to ProperDemandInByte with False to obtain the slot value.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Short) As Short

        Dim DemandInFp As Single = CSng(CType(EE, UserMemory5P0).ConvertDemand(demandInDisp, EE.DemandUnits, UserMemory.UnitsType.Float))

        Return CType(EE, UserMemory5P0).ProperDemandInByte(Convert.ToInt16(DemandInFp), False)
    End Function


#Region "Math Functions"

    ''' <summary>
    ''' Thin wrappers over the shared UserMemory line helpers; the arguments pass through unchanged.
    ''' </summary>
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, _
                    ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double

        Return UserMemory.GetIntercetion(x1, y1, x2, y2, x3)

    End Function

    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, _
                     ByVal x2 As Double, ByVal y2 As Double) As Double

        Return UserMemory.GetYAxisIntercept(x1, y1, x2, y2)

    End Function

    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, _
                                     ByVal y2 As Double) As Double

        Return UserMemory.GetYIntercept(x1, x2, y2)

    End Function

    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, _
                    ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double

        Return UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function

    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, _
                                    ByVal x2 As Double, ByVal y2 As Double) As Double

        Return UserMemory.GetSlope(x1, y1, x2, y2)

    End Function

#End Region
#End Region

    ''' <summary>
    ''' Fires for both checking and unchecking rb1, so this one handler keeps OnDemandInterpolation
    ''' in step when either radio button is picked.
    ''' </summary>
    Private Sub rb1DemandProfile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rb1DemandProfile.CheckedChanged

        If Not EE Is Nothing Then
            EE.OnDemandInterpolation = CType(sender, RadioButton).Checked
            Call UpdateUserInterface()
        End If

    End Sub

    Private Sub chkRescueMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRescueMode.CheckedChanged

        ' Enables the default demand box only while rescue mode is on. It runs before the null
        ' check, so it takes effect even without an object.
        txtDefaultDmd.Enabled = CType(sender, CheckBox).Checked

        If Not EE Is Nothing Then
            EE.RescueMode = CType(sender, CheckBox).Checked
            Call UpdateUserInterface()
        End If

    End Sub

    ''' <summary>
    ''' Runs on LostFocus rather than on each keystroke. The range check keeps CShort from
    ''' overflowing. Text that fails the check is not stored, and UpdateUserInterface then replaces
    ''' it with the stored value.
    ''' </summary>
    Private Sub txtDefaultDmd_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDefaultDmd.LostFocus

        If Not EE Is Nothing Then

            If IsNumeric(txtDefaultDmd.Text) AndAlso Math.Round(CDbl(txtDefaultDmd.Text)) <= Short.MaxValue AndAlso Math.Round(CDbl(txtDefaultDmd.Text)) >= Short.MinValue Then
                EE.RescueModeSpeed = DemandInByte(CShort(txtDefaultDmd.Text))
            End If
            Call UpdateUserInterface()
        End If

    End Sub

End Class
