' Lets the user edit the PWM input settings held in a UserMemory5P0 object: the turn-off and
' turn-on duty cycles, the demand at the min, on and max points, whether the signal is inverted,
' and whether the motor stops at zero duty cycle. Values flow from memory into the form through
' UpdateUserInterface, which fills the text boxes and then redraws the chart from them. Edits flow
' back when a text box's Validated event calls StoreValues, which encodes the text as bytes in
' memory, followed by UpdateUserInterface. The _IsLoading flag stops StoreValues from writing
' while the EE setter refreshes the form.
Imports ECM_Toolbox_Application
Imports Controls_Configuration.frmDemandAdj
Imports ECM_Objects
Imports C1.Win.C1Chart
Imports System.Drawing
Imports System.ComponentModel

Partial Public Class Ctl_Configure_PWMSignal_5P0

#Region "   Formatters"

    ''' <summary>
    ''' Two-decimal format used when showing the turn-off and turn-on points as percents.
    ''' </summary>
    Private Const PCT_FORMAT As String = "0.00"
    Private Const SP_FORMAT As String = "0"
    ''' <summary>
    ''' Right-hand end of the duty-cycle range. It is 100 for a normal signal and 0 for an inverted
    ''' one, and it is both shown in txtMaxDC and used as the far x of the "On" area in the
    ''' non-inverted chart.
    ''' </summary>
    Private MaxDutyCycle As Double = 100

#End Region

#Region " Properties "

    ''' <summary>
    ''' Memory object being edited. Initialize creates a default one, and the EE setter can replace
    ''' it later.
    ''' </summary>
    Private WithEvents m_EE As UserMemory5P0
    Public Property EE() As UserMemory5P0
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory5P0)
            ' A Nothing assignment is ignored, so the previous memory stays in place. _IsLoading
            ' is raised around the refresh because setting check boxes can fire CheckedChanged
            ' handlers that call StoreValues, and those writes must not reach the new memory.
            If value IsNot Nothing Then
                _IsLoading = True
                m_EE = value
                UpdateUserInterface()
                _IsLoading = False
            End If
        End Set
    End Property

    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property

    ''' <summary>
    ''' Shortcut for the memory's regulation mode. It picks the max-demand limit and the chart's Y
    ''' axis title.
    ''' </summary>
    Private ReadOnly Property Mode() As UserMemory.RegulationMode
        Get
            Return EE.RegMode
        End Get
    End Property

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Initialize()

    End Sub

    Dim m_App As ECMApplication = Nothing
    Public Property App() As ECMApplication
        Get
            Return m_App

        End Get
        Set(ByVal value As ECMApplication)
            If value IsNot Nothing Then
                m_App = value

            End If

        End Set
    End Property

    ''' <summary>
    ''' While True, StoreValues does nothing.
    ''' </summary>
    Friend _IsLoading As Boolean = False
    Private InitMMap As Boolean = True

#Region "  Textbox enter, validating, validated"

    ''' <summary>
    ''' Shows or hides both demand-profile radio buttons together with the two pictures that act as
    ''' their clickable labels in non-inverted mode.
    ''' </summary>
    Private Sub SetRadioButtonVisibility(ByVal visible As Boolean)

        rb1DemandProfile.Visible = visible
        rb2DemandProfile.Visible = visible
        PictureBox1.Visible = visible
        PictureBox2.Visible = visible

    End Sub

    ''' <summary>
    ''' For each text box, Enter records the value as a baseline, and Validating only runs the range
    ''' checks when the value differs from it. A rejected edit sets the matching Cancelled flag, and
    ''' the next Enter clears the flag without overwriting the baseline, so the value from before
    ''' the bad edit stays the one compared against.
    ''' </summary>
    Dim _MinDemandPreviousValue As Double
    Dim _MaxDemandPreviousValue As Double
    Dim _OnDCPreviousValue As Double
    Dim _MinDCPreviousValue As Double
    Dim _MinDemandCancelled As Boolean = False
    Dim _MaxDemandCancelled As Boolean = False
    Dim _OnDCCancelled As Boolean = False
    Dim _MinDCCancelled As Boolean = False

#Region "   Min Demand"
    Private Sub txtMinDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter

        If _MinDemandCancelled = True Then
            _MinDemandCancelled = False
            Exit Sub

        End If
        ' Reset first so that text which will not parse leaves 0 as the baseline.
        _MinDemandPreviousValue = 0D
        Double.TryParse(txtMinDemand.Text.Trim, _MinDemandPreviousValue)

    End Sub

    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating
        If Not IsNumeric(txtMinDemand.Text) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
        Else
            Dim _MinDCVal As Double = Convert.ToDouble(txtMinDC.Text)
            Dim _OnDCVal As Double = Convert.ToDouble(txtOnDC.Text)
            Dim _MinDemandVal As Double = Convert.ToDouble(txtMinDemand.Text)
            Dim _MaxDemandVal As Double = Convert.ToDouble(txtMaxDemand.Text)

            'Validate criteria 0<(Min Demand + 0.004*Max Demand) < Max Demand
            If _MinDemandPreviousValue <> _MinDemandVal Then ' <-- Only validate if the value has changed
                ' Rejects negative values, so 0 itself is accepted.
                If _MinDemandVal < 0 Then
                    MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MinDemandCancelled = True
                    e.Cancel = True
                ElseIf _MinDemandVal >= _MaxDemandVal - (_MaxDemandVal * 0.004) Then
                    MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MinDemandCancelled = True
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when Validating did not cancel. The stored bytes are read back at once, so the box
    ''' shows the value as memory rounds it.
    ''' </summary>
    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub
#End Region

#Region "   Max Demand - validated"

    Private Sub txtMaxDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter
        If _MaxDemandCancelled = True Then
            _MaxDemandCancelled = False
            Exit Sub

        End If
        _MaxDemandPreviousValue = 0
        Double.TryParse(txtMaxDemand.Text.Trim, _MaxDemandPreviousValue)

    End Sub

    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating
        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
        Else
            Dim _MinDemandVal As Double = Convert.ToDouble(txtMinDemand.Text)
            Dim _MaxDemandVal As Double = Convert.ToDouble(txtMaxDemand.Text)
            Dim _MinDCVal As Double = Convert.ToDouble(txtMinDC.Text)

            If _MaxDemandPreviousValue <> _MaxDemandVal Then ' <-- Only validate if the value was changed.  (Don't want looped errors to occur)
                ' The upper limit is the memory's AirflowDemandMax in airflow mode, or DemandMax
                ' otherwise, converted into the units the user sees.
                Dim _DemandLimit As Double = EE.DemandMax
                If Mode = UserMemory.RegulationMode.Airflow Then _DemandLimit = EE.AirflowDemandMax
                ' The limit is compared in the user's units, and the same converted number is
                ' quoted in the message.
                If _MaxDemandVal > EE.ConvertDemand(_DemandLimit, UserMemory.UnitsType.Disp, EE.DemandUnits) Then
                    MessageBox.Show("Max demand must be a number <= " & EE.ConvertDemand(_DemandLimit, UserMemory.UnitsType.Disp, EE.DemandUnits).ToString, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MaxDemandCancelled = True
                    e.Cancel = True
                ElseIf _MinDemandVal >= _MaxDemandVal - (_MaxDemandVal * 0.004) Then
                    MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MaxDemandCancelled = True
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub

#End Region

#Region "   Min Duty Cycle"

    Private Sub txtMinDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter
        If _MinDCCancelled = True Then
            _MinDCCancelled = False
            Exit Sub

        End If
        _MinDCPreviousValue = 0D
        Double.TryParse(txtMinDC.Text.Trim, _MinDCPreviousValue)

    End Sub

    ''' <summary>
    ''' For a normal signal the turn-off point must lie below the turn-on point; for an inverted one
    ''' it must lie above. Either way the gap must be at least 0.4% of the larger value.
    ''' </summary>
    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating
        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
        Else
            Dim _OnDCVal As Double = Convert.ToDouble(txtOnDC.Text)
            Dim _MinDCVal As Double = Convert.ToDouble(txtMinDC.Text)
            Dim _MinDemandVal As Double = Convert.ToDouble(txtMinDemand.Text)
            Dim _MaxDemandVal As Double = Convert.ToDouble(txtMaxDemand.Text)

            'Validate criteria 0<(MinDC  + 0.004*OnDC) < OnDC
            If _MinDCPreviousValue <> _MinDCVal Then ' <-- Only validate if the value has changed
                ' Negative values are rejected; 0 is allowed.
                If _MinDCVal < 0 Then
                    MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _MinDCCancelled = True
                    e.Cancel = True
                ElseIf Not chkInvertedSignal.Checked Then   ' <-- Not inverted design
                    ' Example: on 50 requires min below 50 - 0.2 = 49.8.
                    If _MinDCVal >= _OnDCVal - (_OnDCVal * 0.004) Then
                        MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _MinDCCancelled = True
                        e.Cancel = True
                    End If
                Else
                    'inverted designs
                    If _OnDCVal >= _MinDCVal - (_MinDCVal * 0.004) Then
                        MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _MinDCCancelled = True
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub

#End Region

#Region "   OnDutyCycle"

    Private Sub txtOnDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter
        If _OnDCCancelled = True Then
            _OnDCCancelled = False
            Exit Sub

        End If
        _OnDCPreviousValue = 0D
        Double.TryParse(txtOnDC.Text.Trim, _OnDCPreviousValue)

    End Sub

    ''' <summary>
    ''' Same ordering rules as the min duty cycle check, plus an upper bound of 100%. No lower bound
    ''' is checked here.
    ''' </summary>
    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating
        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
        Else
            Dim _OnDCVal As Double = Convert.ToDouble(txtOnDC.Text)
            Dim _MinDCVal As Double = Convert.ToDouble(txtMinDC.Text)

            If _OnDCPreviousValue <> _OnDCVal Then ' <-- Only validate if the value has changed
                If _OnDCVal > 100 Then
                    MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _OnDCCancelled = True
                    e.Cancel = True
                ElseIf Not chkInvertedSignal.Checked Then   ' <-- Not inverted design
                    If _MinDCVal >= _OnDCVal - (_OnDCVal * 0.004) Then
                        MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _OnDCCancelled = True
                        e.Cancel = True
                    End If
                Else
                    'inverted designs
                    If _OnDCVal >= _MinDCVal - (_MinDCVal * 0.004) Then
                        MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _OnDCCancelled = True
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Makes the control read-only. The picture-box click handlers test the radio buttons' Enabled
    ''' state, so they stop changing the profile as well.
    ''' </summary>
    Public Sub DisableInteraction()

        chkInvertedSignal.Enabled = False
        chkMotorOff.Enabled = False
        txtMaxDC.Enabled = False
        txtMaxDemand.Enabled = False
        txtMinDC.Enabled = False
        txtMinDemand.Enabled = False
        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtOnDC.Enabled = False
        txtOnDemand.Enabled = False

        rb1DemandProfile.Enabled = False
        rb2DemandProfile.Enabled = False

    End Sub

    Private Sub Ctl_Configure_PWMSignal_5P0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Writes straight to memory rather than through StoreValues, then refreshes the form and
    ''' chart.
    ''' </summary>
    Private Sub chkMotorOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMotorOff.CheckedChanged
        EE.MotorOffAtZeroDC = chkMotorOff.Checked
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Switching polarity mirrors both duty cycle texts around 100 (for example 20 becomes 80).
    ''' This keeps each point at the same physical position in the new convention before StoreValues
    ''' encodes them. The texts must be mirrored before StoreValues runs, because StoreValues reads
    ''' them. Double.Parse throws if either box holds non-numeric text.
    ''' </summary>
    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged
        If chkInvertedSignal.Checked = False Then
            MaxDutyCycle = 100
            txtMinDC.Text = 100 - (Double.Parse(txtMinDC.Text))
            txtOnDC.Text = 100 - (Double.Parse(txtOnDC.Text))

            chkMotorOff.Visible = False
            ' Motor-off applies only to inverted signals. Unchecking it here also fires
            ' chkMotorOff_CheckedChanged, which clears the flag in memory.
            chkMotorOff.Checked = False

            PictureBox1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            PictureBox4.Visible = False
        Else
            txtMinDC.Text = 100 - (Double.Parse(txtMinDC.Text))
            txtOnDC.Text = 100 - (Double.Parse(txtOnDC.Text))
            MaxDutyCycle = 0

            chkMotorOff.Visible = True
            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            PictureBox4.Visible = True
        End If

        StoreValues()
        UpdateUserInterface()
    End Sub

#Region " Methods "

    ''' <summary>
    ''' Redraws the demand chart as two filled areas, "Off" and "On", using the current text box
    ''' values rather than memory. It therefore has to run after the texts are filled.
    ''' </summary>
    Private Sub UpdateChart()

        With ChartDemand

            .ChartType = Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False

            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside

            ' Only airflow and pressure modes set a title; any other mode keeps whatever title was
            ' there before.
            If Mode = UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Mode = UserMemory.RegulationMode.Pressure Then
                .YAxisTitle = "Torque"
            End If

            .ToolTip.Enabled = True

        End With

        With ChartDemand.ChartArea

            ' The Y axis tops out at the memory's demand limit for the mode, converted to the
            ' user's units, which is the same limit the max-demand check enforces.
            If (EE.RegMode = UserMemory.RegulationMode.Pressure) Then
                .AxisY.Max = EE.ConvertDemand(EE.DemandMax, UserMemory.UnitsType.Disp, EE.DemandUnits)
            ElseIf (EE.RegMode = UserMemory.RegulationMode.Airflow) Then
                .AxisY.Max = EE.ConvertDemand(EE.AirflowDemandMax, UserMemory.UnitsType.Disp, EE.DemandUnits)
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.Origin = 0

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100

        End With

        ' Clearing first keeps repeated calls from stacking series.
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear() ' <-- clear out the old series.

        Dim prof1DC As PointF() = Nothing
        Dim prof1Dmd As PointF() = Nothing

        ' Normal signal: the Off area spans turn-off to turn-on, rising from min demand to on
        ' demand, and the On area spans turn-on to MaxDutyCycle, rising to max demand. With min
        ' 20%, on 30%, min demand 100 and on demand 200, Off is the polygon (20,0) (20,100)
        ' (30,200) (30,0).
        If Not chkInvertedSignal.Checked Then

            prof1DC = New PointF() {New PointF(Convert.ToSingle(txtMinDC.Text), 0),
                            New PointF(Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)),
                            New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)),
                            New PointF(Convert.ToSingle(txtOnDC.Text), 0)}

            prof1Dmd = New PointF() {New PointF(Convert.ToSingle(txtOnDC.Text), 0),
                            New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)),
                            New PointF(Convert.ToSingle(MaxDutyCycle), Convert.ToSingle(txtMaxDemand.Text)),
                            New PointF(Convert.ToSingle(MaxDutyCycle), 0)}
        Else

            ' Inverted signal: the Off area runs from turn-on to turn-off, and the On area runs
            ' from the left edge, at max demand, down to turn-on. With motor-off checked the On
            ' area starts at x = 1 instead of 0, leaving 0% out of the drawn area.
            prof1DC = New PointF() {New PointF(Convert.ToSingle(txtOnDC.Text), 0),
                            New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)),
                            New PointF(Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)),
                            New PointF(Convert.ToSingle(txtMinDC.Text), 0)}

            If Not chkMotorOff.Checked Then
                prof1Dmd = New PointF() {New PointF(0, 0),
                                New PointF(0, Convert.ToSingle(txtMaxDemand.Text)),
                                New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)),
                                New PointF(Convert.ToSingle(txtOnDC.Text), 0)}
            Else
                prof1Dmd = New PointF() {New PointF(1, 0),
                                New PointF(1, Convert.ToSingle(txtMaxDemand.Text)),
                                New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)),
                                New PointF(Convert.ToSingle(txtOnDC.Text), 0)}
            End If

        End If

        ' Styling is applied by list index, so r1 must be added before r2 for the colors and
        ' labels to land on the right series.
        Dim r1 As ChartDataSeries = New ChartDataSeries
        Dim r2 As ChartDataSeries = New ChartDataSeries

        r1.PointData.CopyDataIn(prof1DC)
        r2.PointData.CopyDataIn(prof1Dmd)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(r1)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = Color.SteelBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(r2)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = Color.RoyalBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"

    End Sub

    ''' <summary>
    ''' Converts a 0–255 byte to a percent. For example, 51 gives 20.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Int16) As Double
        Return (Value / 255) * 100
    End Function

    ''' <summary>
    ''' Encodes the duty-cycle percents as 0–255 bytes and the demands as bytes through
    ''' DemandInByte. For a normal signal, 20% stores 51. For an inverted signal the percent is
    ''' mirrored first, so text 20 stores 0.8 × 255 = 204. CShort rounds halves to even, so 50%
    ''' (127.5) stores 128.
    ''' </summary>
    Public Sub StoreValues()

        If _IsLoading = False Then

            If Not chkInvertedSignal.Checked Then
                EE.PWMTurnOffPoint = CShort(Single.Parse(txtMinDC.Text) / 100.0 * 255.0)
                EE.PWMTurnOnPoint = CShort(Single.Parse(txtOnDC.Text) / 100.0 * 255.0)
                Dim minDemand As Int16 = DemandInByte(Double.Parse(txtMinDemand.Text))
                ' Max demand is rounded to a whole number, half away from zero, before encoding;
                ' min demand is passed as typed.
                Dim maxDemand As Int16 = DemandInByte(Math.Round(Double.Parse(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero))

                EE.PWMDemand(UserMemory.PWMDemandLevel.LimitDmd1) = minDemand
                EE.PWMDemand(UserMemory.PWMDemandLevel.LimitDmd2) = maxDemand
            Else
                EE.PWMTurnOffPoint = CShort((1.0 - Single.Parse(txtMinDC.Text) / 100.0) * 255.0)
                EE.PWMTurnOnPoint = CShort((1.0 - Single.Parse(txtOnDC.Text) / 100.0) * 255.0)
                Dim minDemand As Int16 = DemandInByte(Double.Parse(txtMinDemand.Text))
                Dim maxDemand As Int16 = DemandInByte(Math.Round(Double.Parse(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero))

                ' For an inverted signal the two demand slots swap, so LimitDmd1 holds max demand
                ' and LimitDmd2 holds min demand.
                EE.PWMDemand(UserMemory.PWMDemandLevel.LimitDmd1) = maxDemand
                EE.PWMDemand(UserMemory.PWMDemandLevel.LimitDmd2) = minDemand
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies memory into the controls. Setting the check boxes and radio buttons can raise their
    ''' CheckedChanged handlers, which call back into this method. The text boxes are filled after
    ''' that, so they finish showing the stored values.
    ''' </summary>
    Public Sub UpdateUserInterface()

        chkInvertedSignal.Checked = EE.isInverted
        chkMotorOff.Visible = chkInvertedSignal.Checked
        chkMotorOff.Checked = EE.MotorOffAtZeroDC
        If EE.OnDemandInterpolation Then
            rb1DemandProfile.Checked = True
        Else
            rb2DemandProfile.Checked = True
        End If

        txtMinDemand.Text = EE.MinDemand
        txtOnDemand.Text = EE.OnDemand
        txtMaxDemand.Text = EE.MaxDemand
        txtOffDC.Text = EE.OffDutyCycle
        ' Duty cycles come from memory as percents and are shown with two decimals; demands are
        ' shown as memory returns them.
        txtMinDC.Text = Format(EE.TurnOffPointAsPercent, PCT_FORMAT)
        txtOnDC.Text = Format(EE.TurnOnPointAsPercent, PCT_FORMAT)
        txtMaxDC.Text = MaxDutyCycle
        lblLBSpeedUnits1.Text = DemandUnitsString
        lblLBSpeedUnitsOff.Text = DemandUnitsString
        lblLBSpeedUnitsOn.Text = DemandUnitsString
        lblUBSpeedUnits1.Text = DemandUnitsString

        ' The chart is drawn last because it reads the freshly filled text boxes.
        UpdateChart()

    End Sub

    ''' <summary>
    ''' Handler for a demand-adjust form passed as sender. It copies the adjusted min or max demand
    ''' into its box; for any other adjust type it re-shows the turn-off point from memory.
    ''' </summary>
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        If e = AdjustType.MinDemand Then
            txtMinDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
        ElseIf e = AdjustType.MaxDemand Then
            txtMaxDemand.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
        Else
            txtMinDC.Text = Format(EE.TurnOffPointAsPercent, PCT_FORMAT)
        End If

    End Sub

    ''' <summary>
    ''' Inverted-signal counterpart of AdjustDemand, which routes the form's values to different
    ''' text boxes.
    ''' </summary>
    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)

        If e = AdjustType.MinDemand Then
            txtMaxDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
        ElseIf e = AdjustType.MaxDemand Then
            txtMinDC.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
        Else
            txtMinDemand.Text = EE.MinDemand
        End If

    End Sub

    ''' <summary>
    ''' Skipped in the designer so that no memory object is built at design time. At run time a
    ''' default memory is created, so the form has values to show before EE is assigned.
    ''' </summary>
    Private Sub Initialize()

        If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then Exit Sub

        m_EE = New UserMemory5P0("")

        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Unit label for the demand boxes, chosen by units and regulation mode. Combinations not
    ''' listed, including other modes, fall through to an empty string.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.Percent
                    Return "%"
                Case UserMemory.UnitsType.Disp
                    If EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Pressure Then
                        Return "oz-ft"
                    End If
                Case UserMemory.UnitsType.Metric
                    If EE.RegMode = UserMemory.RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Pressure Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Converts a demand from the user's units to display units, then rounds it to Int16 and has
    ''' memory encode it. Convert.ToInt16 rounds halves to even and throws OverflowException outside
    ''' the Int16 range.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Int16

        Dim speed As Single = EE.ConvertDemand(demandInDisp, EE.DemandUnits, UserMemory.UnitsType.Disp)
        Return EE.ProperDemandInByte(Convert.ToInt16(speed), False)

    End Function

#End Region

#Region " Math Methods "

    ''' <summary>
    ''' These helpers pass their arguments unchanged to the shared line-geometry functions on
    ''' UserMemory.
    ''' </summary>
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function

    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function

    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYIntercept(x1, x2, y2)
    End Function

    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Return UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function

    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetSlope(x1, y1, x2, y2)
    End Function

#End Region

    Private Sub rb1DemandProfile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb1DemandProfile.CheckedChanged
        ' EE is Nothing until Initialize runs and stays Nothing in the designer, where this event
        ' can still fire.
        If EE Is Nothing Then Exit Sub
        EE.OnDemandInterpolation = rb1DemandProfile.Checked
        UpdateUserInterface()
    End Sub


    ''' <summary>
    ''' The left pictures (1 for normal, 3 for inverted) act as labels for the first profile option.
    ''' Clicks are ignored once the option is disabled.
    ''' </summary>
    Private Sub LeftPictureBoxClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox3.Click
        If rb1DemandProfile.Enabled Then
            rb1DemandProfile.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' The right pictures (2 and 4) select the second profile option on the same terms.
    ''' </summary>
    Private Sub RightPictureBoxClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click, PictureBox4.Click
        If rb2DemandProfile.Enabled Then
            rb2DemandProfile.Checked = True
        End If
    End Sub
End Class
