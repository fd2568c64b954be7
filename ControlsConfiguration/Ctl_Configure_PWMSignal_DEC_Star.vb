Imports ECM_Toolbox_Application
Imports ECM_Objects
Imports System.ComponentModel

Public Class Ctl_Configure_PWMSignal_DEC_Star
    Inherits System.Windows.Forms.UserControl

    Private Original_MinDutyCycle As Double
    Private Original_MinDemand As Double
    Private Original_MaxDemand As Double

    Dim WithEvents m_EE As UserMemoryDECStar
    Friend _IsLoading As Boolean = False
    Private Const PCT_FORMAT = "0.00"
    Private Const SP_FORMAT = "0"
    Private MaxDutyCycle As Single = 100 'Used for PWM inverted
    Private InitMMap As Boolean = True 'True to make demands on start, false to not make demands on start

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Initialize()
    End Sub

    'Property to set and get the EEPROM
    Public Property EE() As UserMemoryDECStar
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemoryDECStar)
            ' Nothing is ignored and the current memory object kept. _IsLoading suppresses
            ' StoreValues while the UI is filled from the new object.
            If Not Value Is Nothing Then
                Me._IsLoading = True

                m_EE = Value

                UpdateUserInterface()
                Me._IsLoading = False
            End If
        End Set
    End Property

    'Property to blank the map on start up
    Public WriteOnly Property BlankMap As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property


#Region "Properties"
    'Private readonly property to get the EEPROM mode
    Private ReadOnly Property Mode() As UserMemory.RegulationMode
        Get
            ' Requires m_EE to be set; every caller runs after Initialize or the EE setter has
            ' assigned it.
            Return m_EE.RegMode
        End Get
    End Property

    Private m_App As ECMApplication = Nothing
    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return m_App
        End Get
        Set(ByVal Value As ECM_Toolbox_Application.ECMApplication)
            If Not Value Is Nothing Then
                m_App = Value
            End If
        End Set
    End Property
#End Region

#Region "Private Methods"

    'The visibility procedure sets the visibility of the radio
    'buttons and the pictures associated with them
    Private Sub SetRadioButtonVisibility(ByVal visible As Boolean)
        rb1DemandProfile.Visible = visible
        rb2DemandProfile.Visible = visible
        PictureBox1.Visible = visible
        PictureBox2.Visible = visible
    End Sub
#End Region

#Region "User Interactions"
    Dim _MinDemandPreviousValue As Double
    Dim _MaxDemandPreviousValue As Double
    Dim _OnDCPreviousValue As Double
    Dim _MinDCPreviousValue As Double

    Dim _MinDemandCancelled As Boolean = False
    Dim _MaxDemandCancelled As Boolean = False
    Dim _OnDCCancelled As Boolean = False
    Dim _MinDCCancelled As Boolean = False


    ''' <summary>
    ''' Captures the baseline for the "unchanged" check. After a rejected edit, the next Enter only
    ''' clears the flag, so the baseline stays the value from before the bad edit.
    ''' </summary>
    Private Sub txtMinDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Enter
        If _MinDemandCancelled Then
            _MinDemandCancelled = False
        Else
            _MinDemandPreviousValue = 0
            Double.TryParse(txtMinDemand.Text.Trim, _MinDemandPreviousValue)
        End If
    End Sub

    Private Sub txtMinDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDemand.Validating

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

        ' An unchanged value skips the range checks but is not cancelled, so Validated still
        ' stores it. A value loaded from memory is accepted as it stands.
        If _MinDemandPreviousValue = MinDemand Then Exit Sub

        If MinDemand < 0 Then
            MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' The min demand must sit at least 0.4% of max below the max. For example, with a max of
        ' 1000 the min must be below 996.
        If (MinDemand >= MaxDemand - (MaxDemand * 0.004)) Then
            MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MinDemandCancelled = True
            e.Cancel = True
        End If

    End Sub

    Private Sub txtMinDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub

    Private Sub txtMaxDemand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Enter
        If _MaxDemandCancelled Then
            _MaxDemandCancelled = False
        Else
            _MaxDemandPreviousValue = 0
            Double.TryParse(txtMaxDemand.Text.Trim, _MaxDemandPreviousValue)
        End If
    End Sub

    'Handles the validating event of the max demand text box.
    'This procedure should ensure that the value entered in
    'the text box is within the max and min bounds of the 
    'EEPROM data.  If it isn't then the procedure should 
    'cancel the validation and flag the event as cancel.
    Private Sub txtMaxDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxDemand.Validating

        If Not IsNumeric(txtMaxDemand.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            _MaxDemandCancelled = True
            Exit Sub
        End If

        Dim demChange As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim demSpeed As Double = Convert.ToDouble(txtMaxDemand.Text)
        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)

        If _MaxDemandPreviousValue = demSpeed Then Exit Sub

        ' The upper limit is DemandMax, or AirflowDemandMax in airflow mode, converted from
        ' English to the current display units.
        Dim DemandLimit As Double = m_EE.DemandMax
        If m_EE.RegMode = UserMemory.RegulationMode.Airflow Then DemandLimit = m_EE.AirflowDemandMax
        If demSpeed > m_EE.ConvertDemand(DemandLimit, UserMemory.UnitsType.English, m_EE.DemandUnits) Then
            MessageBox.Show("Max demand must be a number <= " & m_EE.ConvertDemand(DemandLimit, UserMemory.UnitsType.English, m_EE.DemandUnits).ToString(), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        ' The same 0.4% gap seen from the max side. For example, with a min of 300 the max must
        ' exceed about 301.2.
        If demChange >= demSpeed - (demSpeed * 0.004) Then
            MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MaxDemandCancelled = True
            e.Cancel = True
        End If
    End Sub

    'The validated event procedure stores the values the user entered
    'in the internal EEPROM object.  Finally the user interface is
    'updated by calling a public utility method.
    Private Sub txtMaxDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxDemand.Validated
        StoreValues()
        UpdateUserInterface()
    End Sub

    'Handles the enter event of the min dc text box.  This procedure should
    'store the original value in the text box in case that the validation
    'fails.
    Private Sub txtMinDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Enter
        If _MinDCCancelled Then
            _MinDCCancelled = False
        Else
            _MinDCPreviousValue = 0
            Double.TryParse(txtMinDC.Text.Trim, _MinDCPreviousValue)
        End If
    End Sub

    'Handles the validating event of the min dc text box.  This procedures
    'should ensure that the value entereted in the text box is within the
    'max and min bounds otherwise it needs to cancel the validation and
    'flag the event as cancel.
    Private Sub txtMinDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDC.Validating

        If Not IsNumeric(txtMinDC.Text) Then
            MessageBox.Show("Min duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(txtOnDC.Text)
        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)
        Dim MinDem As Double = Convert.ToDouble(txtMinDemand.Text)
        Dim MaxDem As Double = Convert.ToDouble(txtMaxDemand.Text)


        If _MinDCPreviousValue = MinDC Then Exit Sub

        If MinDC < 0 Then
            MessageBox.Show("Min duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If MinDC > 100 Then
            MessageBox.Show("Min duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If Not chkInvertedSignal.Checked Then
            ' Normal signal: the min duty cycle must be below on by 0.4% of on (for example, with
            ' on = 20 the min must be below 19.92). Inverted: on must be below min instead.
            If MinDC >= OnDC - (OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        Else
            If OnDC >= MinDC - (MinDC * 0.004) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub

    'Handles the validated event of the min dc text box.  This 
    'procedure should store the value in the EEPROM object
    'and update the user interface.
    Private Sub txtMinDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDC.Validated
        Call Me.StoreValues()

        Call Me.UpdateUserInterface()
    End Sub

    'Handles the enter event of the on dc text box.  This procedure
    'should hold the original value in a member variable in
    'case that the validation fails.
    Private Sub txtOnDC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Enter
        If _OnDCCancelled Then
            _OnDCCancelled = False
        Else
            _OnDCPreviousValue = 0
            Double.TryParse(txtOnDC.Text.Trim, _OnDCPreviousValue)
        End If
    End Sub

    'Handles the validating event of the on dc text box.  This procedure
    'should ensure that the value entered in the text box is within the
    'max and min bounds of the EEPROM data.  If it isn't then it
    'needs to cancel the validation and flag the event as cancel.
    Private Sub txtOnDC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOnDC.Validating

        If Not IsNumeric(txtOnDC.Text) Then
            MessageBox.Show("On duty cycle must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        Dim OnDC As Double = Convert.ToDouble(txtOnDC.Text)
        Dim MinDC As Double = Convert.ToDouble(txtMinDC.Text)

        If _OnDCPreviousValue = OnDC Then Exit Sub

        If OnDC > 100 Then
            MessageBox.Show("On duty cycle must not be greater than 100%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If OnDC < 0 Then
            MessageBox.Show("On duty cycle must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _OnDCCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        If Not chkInvertedSignal.Checked Then
            If MinDC >= OnDC - (OnDC * 0.004) Then
                MessageBox.Show("Min duty cycle must be less than on duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                _OnDCCancelled = True
                e.Cancel = True
                Exit Sub
            End If
        Else
            If OnDC >= MinDC - (MinDC * 0.004) Then
                MessageBox.Show("On duty cycle must be less than min duty cycle by < 0.4%.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                _OnDCCancelled = True
                e.Cancel = True
            End If
        End If
    End Sub

    'Handles the validated event of the on dc text box.  This
    'procedure should store the values in the EEPROM object and
    'then update the user interface.
    Private Sub txtOnDC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnDC.Validated
        Call Me.StoreValues()

        Call Me.UpdateUserInterface()
    End Sub

#End Region

#Region "Public Methods"

    'Disables user interaction from the control.
    Public Sub DisableInteraction()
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

        Me.rb1DemandProfile.Enabled = False
        Me.rb2DemandProfile.Enabled = False
    End Sub

#End Region

    Private Sub Ctl_Configure_PWMSignal_DEC_Star_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub chkMotorOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMotorOff.CheckedChanged
        ' Written straight to memory; this is not guarded by _IsLoading, unlike StoreValues.
        m_EE.MotorOffAtZeroDC = chkMotorOff.Checked

        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Mirrors the two editable duty cycles around 100, so 20 becomes 80.00 and back. MaxDutyCycle
    ''' becomes the chart end point and the interpolation end: 100 normally, 0 when inverted.
    ''' </summary>
    Private Sub chkInvertedSignal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvertedSignal.CheckedChanged
        If Not Me.chkInvertedSignal.Checked Then
            MaxDutyCycle = 100
            Me.txtMinDC.Text = (100 - Double.Parse(txtMinDC.Text)).ToString(PCT_FORMAT)
            Me.txtOnDC.Text = (100 - Double.Parse(txtOnDC.Text)).ToString(PCT_FORMAT)
            chkMotorOff.Visible = False
            PictureBox1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            PictureBox4.Visible = False
        Else
            Me.txtMinDC.Text = (100 - Double.Parse(txtMinDC.Text)).ToString(PCT_FORMAT)
            Me.txtOnDC.Text = (100 - Double.Parse(txtOnDC.Text)).ToString(PCT_FORMAT)
            MaxDutyCycle = 0
            chkMotorOff.Visible = True
            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            PictureBox4.Visible = True
        End If
        ' Store only after the text has been mirrored. StoreValues reads the boxes, so storing
        ' first would write the pre-toggle percentages with the new formula.
        StoreValues()
        ' Unchecking raises chkMotorOff_CheckedChanged, which clears MotorOffAtZeroDC in the
        ' memory object. Motor-off-at-zero only exists for the inverted signal.
        If Not Me.chkInvertedSignal.Checked Then chkMotorOff.Checked = False
        UpdateUserInterface()
    End Sub
    'This procedure updates the output chart with the off and on regions.
    Private Sub UpdateChart()
        With ChartDemand

            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False

            .XAxisTitle = "Duty Cycle"

            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None

            If Mode = UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            Else
                If Mode = UserMemory.RegulationMode.Torque Then
                    .YAxisTitle = "Torque"
                End If
            End If

            .ToolTip.Enabled = True
        End With

        With ChartDemand.ChartArea
            ' The Y maximum is only set for Torque and Airflow. For any other mode the axis keeps
            ' its previous maximum.
            If m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .AxisY.Max = m_EE.ConvertDemand(m_EE.DemandMax, UserMemory.UnitsType.English, m_EE.DemandUnits)
            ElseIf m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .AxisY.Max = m_EE.ConvertDemand(m_EE.AirflowDemandMax, UserMemory.UnitsType.English, m_EE.DemandUnits)
            End If

            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisY.Origin = 0

            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.None
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        ' Clearing first keeps the new series at indexes 0 and 1, which the styling below
        ' addresses directly.
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Clear()
        'the series consists of the demand and the duty cycle
        'to start with create them.
        Dim off(3) As PointF
        Dim [On](3) As PointF

        ' Off area runs from min DC to on DC; On area runs from on DC to MaxDutyCycle. Each
        ' polygon starts and ends at Y = 0 so the area closes on the axis.
        If Not chkInvertedSignal.Checked Then
            'Setup the 4 points for the upper transition profile
            off(0).X = Convert.ToSingle(Me.txtMinDC.Text)
            off(0).Y = 0

            off(1).X = off(0).X
            off(1).Y = Convert.ToSingle(Me.txtMinDemand.Text)

            off(2).X = Convert.ToSingle(Me.txtOnDC.Text)
            off(2).Y = Convert.ToSingle(Me.txtOnDemand.Text)

            off(3).X = off(2).X
            off(3).Y = 0

            'Setup the 4 points for the lower transition profile
            [On](0).X = Convert.ToSingle(Me.txtOnDC.Text)
            [On](0).Y = 0

            [On](1).X = [On](0).X
            [On](1).Y = Convert.ToSingle(Me.txtOnDemand.Text)

            [On](2).X = MaxDutyCycle
            [On](2).Y = Convert.ToSingle(Me.txtMaxDemand.Text)

            [On](3).X = MaxDutyCycle
            [On](3).Y = 0
        Else
            'Setup the 4 points for the upper transition profile
            off(0).X = Convert.ToSingle(Me.txtOnDC.Text)
            off(0).Y = 0

            off(1).X = off(0).X
            off(1).Y = Convert.ToSingle(Me.txtOnDemand.Text)

            off(2).X = Convert.ToSingle(Me.txtMinDC.Text)
            off(2).Y = Convert.ToSingle(Me.txtMinDemand.Text)

            off(3).X = off(2).X
            off(3).Y = 0

            'Setup the 4 points for the lower transition profile
            If Not chkMotorOff.Checked Then
                [On](0).X = 0
                [On](0).Y = 0

                [On](1).X = [On](0).X
                [On](1).Y = Convert.ToSingle(Me.txtMaxDemand.Text)

                [On](2).X = Convert.ToSingle(Me.txtOnDC.Text)
                [On](2).Y = Convert.ToSingle(Me.txtOnDemand.Text)

                [On](3).X = [On](2).X
                [On](3).Y = 0
            Else
                ' Motor off at 0% DC: the on area starts at 1 instead of 0, leaving 0% outside it.
                [On](0).X = 1
                [On](0).Y = 0

                [On](1).X = [On](0).X
                [On](1).Y = Convert.ToSingle(Me.txtMaxDemand.Text)

                [On](2).X = Convert.ToSingle(Me.txtOnDC.Text)
                [On](2).Y = Convert.ToSingle(Me.txtOnDemand.Text)

                [On](3).X = [On](2).X
                [On](3).Y = 0
            End If
        End If
        Dim series As New C1.Win.C1Chart.ChartDataSeries
        Dim series2 As New C1.Win.C1Chart.ChartDataSeries
        series.PointData.CopyDataIn(off)
        series2.PointData.CopyDataIn([On])
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(series)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(0).FillStyle.Color1 = Color.SteelBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(0).Label = "Off"

        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Add(series2)
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(1).FillStyle.Color1 = Color.RoyalBlue
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.Item(1).Label = "On"
    End Sub

    ''' <summary>
    ''' Byte 0..255 to percent. For example, 51 gives 20.0 and 128 gives about 50.196. The /
    ''' operator gives a Double, so nothing is truncated.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double
        Dim retval As Double
        retval = Value / 255 * 100

        Return retval
    End Function

    'Store the values stored in the text boxes in the EEPROM.
    'any conversions taking place should be made here.
    Public Sub StoreValues()
        If Not Me._IsLoading Then
            If Not chkInvertedSignal.Checked Then
                ' Percent to a 0..255 byte. For example, 20% gives 20 / 100 * 255 = 51. CType
                ' rounds to the nearest Short rather than truncating.
                m_EE.PWMTurnOffPoint = CType(CDbl(Me.txtMinDC.Text) / 100 * 255, Short)
                m_EE.PWMTurnOnPoint = CType(CDbl(Me.txtOnDC.Text) / 100 * 255, Short)

                Dim LowDemand As Short = DemandInByte(CDbl(txtMinDemand.Text))
                ' Only the max demand is rounded to a whole number, with halves going up (999.5
                ' becomes 1000). The min demand is converted unrounded.
                Dim HighDemand As Double = Math.Round(CDbl(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
                Dim tempDemand As Short = DemandInByte(CDbl(HighDemand))

                m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = LowDemand
                m_EE.PWMDemand(UserMemory.PWMDemandLevel.High) = tempDemand
            Else
                ' The inverted signal stores the mirrored duty cycle. For example, a displayed 80%
                ' gives (1 - 0.80) * 255 = 51, the same byte as 20% non-inverted. Toggling the
                ' checkbox therefore keeps the stored turn points and only swaps the demand
                ' levels.
                m_EE.PWMTurnOffPoint = CType((1 - CDbl(Me.txtMinDC.Text) / 100) * 255, Short)
                m_EE.PWMTurnOnPoint = CType((1 - CDbl(Me.txtOnDC.Text) / 100) * 255, Short)

                Dim LowDemand As Short = DemandInByte(CDbl(txtMinDemand.Text))
                Dim HighDemand As Double = Math.Round(CDbl(txtMaxDemand.Text), 0, MidpointRounding.AwayFromZero)
                Dim tempDemand As Short = DemandInByte(CDbl(HighDemand))

                ' The levels are swapped on purpose: the max demand goes to Low and the min demand
                ' to High. UpdateUserInterface relies on High < Low to restore the inverted state.
                m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = tempDemand
                m_EE.PWMDemand(UserMemory.PWMDemandLevel.High) = LowDemand
            End If
        End If

    End Sub


    'Makes the text for each of the demand boxes.
    'Holds any conversions that need to take place for the demands.
    Public Sub MakeDemands(ByVal lowVSpd As Short, ByVal highVSpd As Short, ByVal turnOffPoint As Double, ByVal _
        turnOnPoint As Double, ByRef minDemand As String, ByRef onDemand As String, ByRef maxDemand As String, ByRef offDC As String)

        minDemand = DemandInDisplay(lowVSpd).ToString(SP_FORMAT)
        maxDemand = DemandInDisplay(highVSpd).ToString(SP_FORMAT)

        If m_EE.OnDemandInterpolation Then
            onDemand = minDemand
            Exit Sub
        End If

        If m_EE.DemandUnits = UserMemory.UnitsType.Metric AndAlso m_EE.RegMode = UserMemory.RegulationMode.Torque Then
            ' The interpolation uses the demands after they have been formatted with SP_FORMAT, so
            ' it works from whole numbers. Metric torque keeps two decimals in the result; every
            ' other unit/mode pair is rounded to a whole number.
            onDemand = FormatNumber(GetIntercetion(Convert.ToDouble(turnOffPoint), Convert.ToDouble(minDemand), MaxDutyCycle, Convert.ToDouble(maxDemand), Convert.ToDouble(turnOnPoint)), 2)
        Else
            ' Passes the min point (turnOffPoint, min) and the end point (MaxDutyCycle, max), and
            ' asks for the value at turnOnPoint.
            onDemand = Math.Round(GetIntercetion(turnOffPoint, Double.Parse(minDemand), MaxDutyCycle, Double.Parse(maxDemand), turnOnPoint)).ToString(SP_FORMAT)
        End If
    End Sub

    'This is just a utility procedure for the other routines.
    'it updates all of the text boxes in the user interface.
    Public Sub UpdateUserInterface()

        Dim minDemand As String = ""
        Dim onDemand As String = ""
        Dim maxDemand As String = ""
        Dim onDC As String = ""
        Dim offDC As String = ""

        ' Inversion is not stored as a flag. It is inferred from the stored demand levels:
        ' StoreValues writes the max demand into the Low level when inverted, so High below Low
        ' means inverted. Setting Checked here raises chkInvertedSignal_CheckedChanged when the
        ' value actually changes.
        If DemandInDisplay(m_EE.PWMDemand(UserMemory.PWMDemandLevel.High)) < DemandInDisplay(m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low)) Then
            chkInvertedSignal.Checked = True
            chkMotorOff.Visible = True

            If m_EE.MotorOffAtZeroDC Then
                chkMotorOff.Checked = True
            Else
                chkMotorOff.Checked = False
            End If
        Else
            chkInvertedSignal.Checked = False
        End If

        If m_EE.OnDemandInterpolation Then
            rb1DemandProfile.Checked = True
        Else
            rb2DemandProfile.Checked = True
        End If

        If Not chkInvertedSignal.Checked Then

            ' Non-inverted: the stored bytes are used directly as percentages, with Low as the min
            ' demand and High as the max demand.
            MakeDemands(m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low), m_EE.PWMDemand(UserMemory.PWMDemandLevel.High), _
                ValueAsPct(m_EE.PWMTurnOffPoint), _
                ValueAsPct(m_EE.PWMTurnOnPoint), _
                minDemand, _
                onDemand, _
                maxDemand, offDC)
            Original_MaxDemand = DemandInDisplay(m_EE.PWMDemand(UserMemory.PWMDemandLevel.High))

            Original_MinDutyCycle = ValueAsPct(m_EE.PWMTurnOffPoint)
            ' The off box shows a bound rather than a value. For example, a min duty cycle of 20
            ' shows "<20". A min of exactly 0 shows "=0", since nothing lies below it.
            offDC = "<" & Original_MinDutyCycle
            If Convert.ToDouble(Original_MinDutyCycle) = 0 Then offDC = "=0"

            onDC = Format(ValueAsPct(m_EE.PWMTurnOnPoint), PCT_FORMAT)
        Else
            ' Inverted: the levels are passed in swapped order and the duty cycles mirrored, so
            ' MakeDemands sees the same min/max roles as in the non-inverted case.
            MakeDemands(m_EE.PWMDemand(UserMemory.PWMDemandLevel.High), m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low), _
                100 - ValueAsPct(m_EE.PWMTurnOffPoint), _
                100 - ValueAsPct(m_EE.PWMTurnOnPoint), _
                minDemand, _
                onDemand, _
                maxDemand, offDC)
            Original_MaxDemand = DemandInDisplay(m_EE.PWMDemand(UserMemory.PWMDemandLevel.Low))
            ' Mirrored percent. For example, a byte of 204 gives (1 - 204 / 255) * 100 = 20.
            Original_MinDutyCycle = (1 - (m_EE.PWMTurnOffPoint / 255)) * 100
            offDC = ">" & Original_MinDutyCycle
            ' Inverted counterpart of the "=0" case: a min of exactly 100 shows "=100".
            If Convert.ToDouble(Original_MinDutyCycle) = 100 Then offDC = "=100"

            onDC = Format(((1 - (m_EE.PWMTurnOnPoint / 255)) * 100), PCT_FORMAT)
        End If


        txtOffDC.Text = offDC
        txtMinDC.Text = Original_MinDutyCycle.ToString(PCT_FORMAT)
        txtOnDC.Text = onDC
        txtMinDemand.Text = minDemand
        txtOnDemand.Text = onDemand
        txtMaxDemand.Text = Original_MaxDemand.ToString(SP_FORMAT)

        If Not chkInvertedSignal.Checked Then
            ' The fixed end of the duty-cycle range: 100 normally, 0 when inverted, matching
            ' MaxDutyCycle.
            txtMaxDC.Text = "100"
        Else
            txtMaxDC.Text = "0"
        End If

        lblLBSpeedUnits1.Text = DemandUnitsString
        lblLBSpeedUnitsOff.Text = DemandUnitsString
        lblLBSpeedUnitsOn.Text = DemandUnitsString
        lblUBSpeedUnits1.Text = DemandUnitsString

        Call Me.UpdateChart()
    End Sub


#Region "Nested Forms Events"
    Private Sub AdjustDemand(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                txtMinDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
            Case frmDemandAdj.AdjustType.MaxDemand
                txtMaxDemand.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
            Case Else
                txtMinDC.Text = Original_MinDutyCycle.ToString
        End Select
    End Sub

    Private Sub AdjustDemandInv(ByVal sender As Object, ByVal e As frmDemandAdj.AdjustType)
        Select Case e
            Case frmDemandAdj.AdjustType.MinDemand
                txtMaxDemand.Text = CType(sender, frmDemandAdj).MinDemand.ToString
            Case frmDemandAdj.AdjustType.MaxDemand
                txtMinDC.Text = CType(sender, frmDemandAdj).MaxDemand.ToString
            Case Else
                txtMinDemand.Text = Original_MinDemand.ToString
        End Select
    End Sub

#End Region

#Region "Private Utilities"

    'The initialize procedure handles the controls initialization.
    Private Sub Initialize()
        ' The designer runs the constructor too; exit so no memory object is built and no UI
        ' update runs at design time.
        If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then Exit Sub
        ' Gives m_EE an object so UpdateUserInterface and the handlers work before EE is assigned.
        m_EE = New UserMemoryDECStar("")
        UpdateUserInterface()
    End Sub

    'Provides the string of the demands' units
    Private ReadOnly Property DemandUnitsString() As String
        Get
            ' Percent ignores the regulation mode. Other units with a mode other than Airflow or
            ' Torque fall through to an empty string.
            Select Case m_EE.DemandUnits
                Case ECM_Objects.UserMemory.UnitsType.Percent
                    Return "%"
                Case ECM_Objects.UserMemory.UnitsType.English
                    If m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                        Return "oz-ft"
                    End If
                Case ECM_Objects.UserMemory.UnitsType.Metric
                    If m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf m_EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property

    'converts demand from byte to english, then converts to the 
    'display units for this particular EEPROM.
    Private Function DemandInDisplay(ByVal demandInByte As Short) As Double
        Dim TempFloat As Double

        ' Byte to English units, then English to the display units.
        TempFloat = m_EE.ProperDemand(demandInByte)
        DemandInDisplay = m_EE.ConvertDemand(TempFloat, ECM_Objects.UserMemory.UnitsType.English, m_EE.DemandUnits)
    End Function

    'converts demand from display units to english then converts
    'from english to byte.
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        Dim TempFloat As Double

        ' The reverse path: display units to English, then English to a byte.
        TempFloat = m_EE.ConvertDemand(demandInDisp, m_EE.DemandUnits, ECM_Objects.UserMemory.UnitsType.English)
        Return m_EE.ProperDemandInByte(TempFloat, False)
    End Function

    'Calculates the y value on the line made by (x1,y1) and (x2,y2) when x = x3
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return ECM_Objects.UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function

    'Calculates the y intercept for the line made by the points (x1, y1) and (x2, y2)
    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function

    'Calculates the y value on the line from x2 to x3 made by (x1,0) and (x2,y2)
    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetYIntercept(x1, x2, y2)
    End Function

    'Calculates the x intercept for the line made by the points (x1, y1) and (x2, y2)
    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Return ECM_Objects.UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function

    'Calculates the slope of the line through the point (x1,y1) and (x2,y2)
    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return ECM_Objects.UserMemory.GetSlope(x1, y1, x2, y2)
    End Function
#End Region

#Region "Methods to update settings"
    'handles the checked changed event of the first profile radio
    Private Sub rb1DemandProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb1DemandProfile.CheckedChanged
        ' Setting Checked in InitializeComponent raises this handler before Initialize creates
        ' m_EE.
        If m_EE Is Nothing Then Exit Sub

        ' This one handler covers both buttons: checking rb2 unchecks rb1, which raises this event
        ' as well.
        m_EE.OnDemandInterpolation = rb1DemandProfile.Checked
        UpdateUserInterface()

    End Sub

    'Handles the click events of the pictures
    'and assigns focus to radio buttons
    Private Sub LeftPictureBoxClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox3.Click
        ' Honors the radio's Enabled state, so after DisableInteraction a click on the picture
        ' cannot change the profile.
        If Me.rb1DemandProfile.Enabled = True Then
            Me.rb1DemandProfile.Checked = True
        End If
    End Sub
    Private Sub RightPictureBoxClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click, PictureBox4.Click
        If Me.rb2DemandProfile.Enabled = True Then
            Me.rb2DemandProfile.Checked = True
        End If
    End Sub
#End Region

End Class
