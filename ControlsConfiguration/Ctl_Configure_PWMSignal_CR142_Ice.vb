' Lets the user edit the PWM (or 0-10 VDC) speed demand settings held in a CR142 ICE user memory
' object, and plots them as a two-point demand line. Speeds typed into the lower and upper
' textboxes are checked in the Validating handlers, which leave the parsed values in VarSpeedMin
' and VarSpeedMax. The matching Validated handlers turn those values into demand bytes on the
' memory object and then call UpdateUserInterface. UpdateUserInterface reads everything back from
' the memory object to refill the textboxes, combo boxes, labels and chart, so the memory object
' is the single source of what is shown.
Imports ECM_Objects.UserMemory
Imports ECM_Objects.UserMemory.Speed_Range
Imports ECM_Objects.UserMemory.Rotation_Direction
Imports System.Math
Imports ECM_Objects.UserMemory.OperatingMode
Imports ECM_Objects.UserMemory.R4_Application
Imports ECM_Objects.UserMemory.PWM_Frequency_Range


Public Class Ctl_Configure_PWMSignal_CR142_Ice

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The memory object being edited; every handler reads and writes demand, rotation and
    ''' frequency settings through it. A blank one is created in Initialize and is replaced when EE
    ''' is assigned.
    ''' </summary>
    Private WithEvents m_EE As ECM_Objects.UserMemoryCR142ICE


    Private Const PCT_FORMAT As String = "0.##"
    Private Const SP_FORMAT As String = "0"
    Private Const MinSpeed As Single = 300
    Private Const MAX_SPEED As Single = 1200
    Private Const MAX_SPEED_FOR_HS_MOTOR As Single = 1800
    Private Const MaxDutyCycle As Integer = 100
    ''' <summary>
    ''' Required gap of 0.4% between the two speeds; the multiplier form (1.004) is used when
    ''' checking the upper speed.
    ''' </summary>
    Private MinSpeedDifference As Double = 0.004
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
    Private MinDutyCycleDifference As Integer = 1
    Private ReadingFromEE As Boolean = False
    Private EnableUIUpdates As Boolean
    Private InitMMap As Boolean = True

    ''' <summary>
    ''' These hold parsed rpm values from a Validating handler until the matching Validated handler
    ''' writes them to memory; UpdateUserInterface also refills them from memory.
    ''' </summary>
    Private VarSpeedMin As Double
    Private VarSpeedMax As Double

    Public Sub New()
        InitializeComponent()
        Call Initialize()
    End Sub

    Public Property EE() As ECM_Objects.UserMemoryCR142ICE
        Get
            EE = m_EE
        End Get
        Set(ByVal UserMemory As ECM_Objects.UserMemoryCR142ICE)
            ' Assigning Nothing is ignored, so the previous memory object and the current display
            ' stay as they are.
            If UserMemory IsNot Nothing Then
                m_EE = UserMemory
                UpdateUserInterface()
            End If
        End Set
    End Property
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property
#Region " User Interface Events "
    ''' <summary>
    ''' Upper Y-axis limit for the chart: 1800 rpm when the memory's speed range is
    ''' HighSpeedRange60, otherwise 1200 rpm.
    ''' </summary>
    Private ReadOnly Property MaxSpeedForMotor() As Single
        Get
            If EE.SpeedRange = HighSpeedRange60 Then
                Return MAX_SPEED_FOR_HS_MOTOR
            Else
                Return MAX_SPEED
            End If
        End Get
    End Property
    ''' <summary>
    ''' Handles the Off-Speed Validation.  Actual limit imposed by C4
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtLBSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLBSpeed.Validating
        If Not IsNumeric(txtLBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        If Not IsNumeric(txtUBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' Both textboxes are parsed because the lower speed is checked against the current upper
        ' speed.
        VarSpeedMin = CDbl(txtLBSpeed.Text)
        VarSpeedMax = CDbl(txtUBSpeed.Text)

        ' The lower speed must stay 0.4% under the upper one, e.g. upper 1200 gives a limit of
        ' 1200 - 4.8 = 1195.2, shown as "1195". The 300 rpm floor is only checked when this limit
        ' passes.
        Dim MaxSpeed = VarSpeedMax - MinSpeedDifference * VarSpeedMax
        If VarSpeedMin > MaxSpeed Then
            MsgBox("Speed cannot be greater than " & Strings.Format(MaxSpeed, SP_FORMAT) & " RPM.", , "Input Error")
            e.Cancel = True
            Exit Sub
        ElseIf VarSpeedMin < MinSpeed Then
            MsgBox("Speed must be at least " & Strings.Format(MinSpeed, SP_FORMAT) & " RPM.", , "Input Error")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtLBSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBSpeed.Validated
        ' Runs only after txtLBSpeed_Validating has accepted the input, so VarSpeedMin and
        ' VarSpeedMax hold that handler's parsed values.
        m_EE.UpdateSpeedRange(VarSpeedMin, SpeedInRPM(PWMDemandLevel1))
        ' The lower textbox shows the speed at the turn-off point, so MinVarSpeed extrapolates the
        ' line back to 0% duty, and that speed is what gets stored as the level 1 demand byte.
        m_EE.PWMDemand(PWMDemandLevel1) = EE.SpeedInByte(CInt(MinVarSpeed(VarSpeedMax, VarSpeedMin)))
        UpdateUserInterface()
    End Sub


    Private Sub txtUBSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUBSpeed.Validating
        If Not IsNumeric(txtUBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        If Not IsNumeric(txtLBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        VarSpeedMin = CDbl(txtLBSpeed.Text)
        VarSpeedMax = CDbl(txtUBSpeed.Text)
        ' 300 * 1.004 = 301.2, shown as "301" and written back rounded up as "302". The max also
        ' stays 0.4% above the stored 0% speed, so the speed range cannot turn over.
        Dim mimimumSpeed = Max(300, SpeedInRPM(PWMDemandLevel1)) * MinSpeedDifferenceMultiplier
        ' The floor is 300 rpm or the stored level 1 speed, whichever is higher, plus 0.4%. The
        ' textbox is reset to that value rounded up, and focus stays here because e.Cancel is set.
        If VarSpeedMax < mimimumSpeed Then
            MsgBox("Speed must be at least " & Strings.Format(mimimumSpeed, SP_FORMAT) & " RPM.", , "Input Error")
            txtUBSpeed.Text = Ceiling(mimimumSpeed).ToString("F0")
            txtUBSpeed.SelectAll()
            e.Cancel = True
            Exit Sub
        ElseIf VarSpeedMax > MAX_SPEED_FOR_HS_MOTOR Then
            MsgBox("Speed cannot be greater than " & Strings.Format(MAX_SPEED_FOR_HS_MOTOR, SP_FORMAT) & " RPM.", , "Input Error")
            txtUBSpeed.Text = MAX_SPEED_FOR_HS_MOTOR.ToString("F0")
            txtUBSpeed.SelectAll()
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub txtUBSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBSpeed.Validated
        m_EE.UpdateSpeedRange(VarSpeedMax, SpeedInRPM(PWMDemandLevel2))
        ' Unlike the lower speed, the upper speed is stored as the level 2 demand with no
        ' extrapolation.
        m_EE.PWMDemand(PWMDemandLevel2) = EE.SpeedInByte(CInt(VarSpeedMax))
        UpdateUserInterface()

    End Sub

    Public Sub DisableInteraction()
        Me.Enabled = False
    End Sub

    Private Sub Ctl_Configure_PWMSignal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region
    Private Sub cboSignalType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalType.SelectedValueChanged
        UpdateUserInterface()
    End Sub
    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged
        ' Only the texts "CCW" and "CW" change the memory; any other text leaves PWMRotation as it
        ' is.
        Select Case cboRotDir1.Text
            Case "CCW"
                m_EE.PWMRotation = Rotation_Direction.CounterClockwise
            Case "CW"
                m_EE.PWMRotation = Rotation_Direction.Clockwise
        End Select
    End Sub

    Private Sub cboSignalFrequency_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.SelectedValueChanged
        ' The list index is compared with the enum members' values, so an assignment happens only
        ' when the index equals one of those two values.
        Select Case cboSignalFrequency.SelectedIndex
            Case PWM_Frequency_Range.Range_66_58_93_2HZ
                m_EE.PWMFrequencyRange = PWM_Frequency_Range.Range_66_58_93_2HZ

            Case PWM_Frequency_Range.Range_66_58_107_7HZ
                m_EE.PWMFrequencyRange = PWM_Frequency_Range.Range_66_58_107_7HZ

        End Select
    End Sub

    Private Sub ConfigureChart()
        ChartDemand.SuspendLayout()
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
            .YAxisTitle = "Speed (RPM)"

            .ToolTip.Enabled = True

            With .ChartArea
                ' The Y axis spans 300 rpm up to the motor's limit, so the chart's range follows
                ' the memory's speed range each time it is redrawn.
                .AxisY.Max = MaxSpeedForMotor
                .AxisY.Min = 300
                .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisY.UnitMajor = 500
                .AxisY.UnitMinor = 100

                .AxisY.Origin = 0

                .AxisY2.Visible = False


                .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
                .AxisX.UnitMajor = 10
                .AxisX.UnitMinor = 5
                .AxisX.Origin = 0

                ' Existing series are dropped so that UpdateChart's BindSeries call starts from an
                ' empty chart each time.
                ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
            End With
        End With

        ChartDemand.ResumeLayout()
    End Sub
    Private Sub UpdateChart()
        ' Create a new DataTable. Call the new table "DemandsSpecified".
        Dim dt As New DataTable("DemandsSpecified")
        Dim dr As Object()

        ConfigureChart()
        ' Two slots, for demand and speed. The same array is reused for both rows because
        ' DataRowCollection.Add copies the values into a new row.
        ReDim dr(1)


        ' Create a column for the demand value
        dt.Columns.Add("Demand", Type.GetType("System.String"))

        ' Create a column for the speed value
        dt.Columns.Add("Speed", Type.GetType("System.String"))


        ' Add the off value

        dr(0) = txtLBDC.Text
        dr(1) = txtLBSpeed.Text
        dt.Rows.Add(dr)


        '' Add the minimum value
        dr(0) = txtUBDC.Text
        dr(1) = txtUBSpeed.Text
        dt.Rows.Add(dr)

        '' Assign the table to the DataView
        Dim dwDemandsPut As DataView = dt.DefaultView

        ' Assign the DataView to the chart
        ChartDemand.BindSeries(0, dwDemandsPut, "Speed", "Demand", Color.DodgerBlue, 0)
    End Sub

    ''' <summary>
    ''' Converts the stored demand byte for a level into rpm using the memory object's own
    ''' conversion.
    ''' </summary>
    Private Function SpeedInRPM(ByVal DemandLevel As PWMDemandLevel) As Int16
        SpeedInRPM = m_EE.SpeedInRPM(m_EE.PWMDemand(DemandLevel))
    End Function
    ''' <summary>
    ''' Scales a 0-255 byte to percent, e.g. 26 gives 26 / 255 * 100 = 10.196%, and 255 gives 100%.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Int16) As Double
        Return Value / 255 * 100
    End Function
#Region " Routines for setting speed and update the UI "


    Private Sub UpdateUserInterface()

        ' Voltage mode is decided from the combo box as it was before this call, because its
        ' visibility and text are only updated further down.
        Dim IsVoltage As Boolean = False


        If cboSignalType.Visible Then
            If cboSignalType.Text.ToUpper = "0-10 VDC" Then
                IsVoltage = True
            End If
        End If

        txtLBDC.ReadOnly = True
        txtUBDC.ReadOnly = True

        If (IsVoltage) Then
            ' The turn-off point is shown in volts on a 0-10 V scale, e.g. byte 26 gives 10.196% =
            ' 1.0196 V, rounded to 1.0 and shown as "1".
            txtLBDC.Text = Round((ValueAsPct(EE.PWMTurnOffPoint) / 100) * 10, 1, MidpointRounding.AwayFromZero).ToString("0")
            txtUBDC.Text = "10"
        Else
            txtLBDC.Text = Strings.Format(ValueAsPct(EE.PWMTurnOffPoint), PCT_FORMAT)
            txtUBDC.Text = MaxDutyCycle.ToString(PCT_FORMAT)
        End If


        ' These are refilled from memory, so any unsaved values from a failed validation are
        ' discarded.
        VarSpeedMin = SpeedInRPM(PWMDemandLevel1)
        VarSpeedMax = SpeedInRPM(PWMDemandLevel2)

        ' The lower textbox shows a value from GetIntercetion using the points (0, level 1 speed)
        ' and (255, level 2 speed) and the turn-off byte, not the raw level 1 speed.
        txtLBSpeed.Text = Strings.Format(ECM_Objects.UserMemory.GetIntercetion(0, VarSpeedMin, 255, VarSpeedMax, m_EE.PWMTurnOffPoint), "0")
        txtUBSpeed.Text = Strings.Format(VarSpeedMax, "0")

        If EE.PWMRotation = 0 Then
            cboRotDir1.Text = "CW"
        Else
            cboRotDir1.Text = "CCW"
        End If

        ' The signal type choice is offered only when ProgramExpectedVoltage contains "4" and no
        ' "2". Otherwise it is hidden and forced to "PWM", so voltage mode turns off on the next
        ' refresh.
        If EE.ProgramExpectedVoltage.ToLower.IndexOf("4") <> -1 Then
            If EE.ProgramExpectedVoltage.ToLower.IndexOf("2") = -1 Then
                lblSignalType.Visible = True
                cboSignalType.Visible = True
            Else
                lblSignalType.Visible = False
                cboSignalType.Visible = False
                cboSignalType.Text = "PWM"
            End If
        Else
            lblSignalType.Visible = False
            cboSignalType.Visible = False
            cboSignalType.Text = "PWM"
        End If

        ' The frequency selector is shown only in Speed mode with PWM and hidden in Torque mode;
        ' in other modes its visibility is left unchanged.
        If EE.OpMode = Speed Then
            If cboSignalType.Text = "PWM" Then
                lblSignalFrequency.Visible = True
                cboSignalFrequency.Visible = True
            Else
                lblSignalFrequency.Visible = False
                cboSignalFrequency.Visible = False
            End If
        ElseIf EE.OpMode = Torque Then
            lblSignalFrequency.Visible = False
            cboSignalFrequency.Visible = False
        End If


        Select Case EE.PWMFrequencyRange
            Case PWM_Frequency_Range.Range_66_58_93_2HZ
                cboSignalFrequency.SelectedIndex = 0
            Case PWM_Frequency_Range.Range_66_58_107_7HZ
                cboSignalFrequency.SelectedIndex = 1

        End Select

        ' The chart is built from the textbox texts just filled in above, so this call must come
        ' after them.
        UpdateChart()

        If (IsVoltage) Then

            ChartDemand.XAxisTitle = "Signal Voltage"
            lblDutyCycle1.Text = "Signal Voltage"
            lblLBDCUnitsOff.Text = "Vdc"
            lblLBDCUnitsMin.Text = "Vdc"
            lblUBDCUnits1.Text = "Vdc"
        Else
            ChartDemand.XAxisTitle = "Duty Cycle"
            lblDutyCycle1.Text = "Duty Cycle"
            lblLBDCUnitsOff.Text = "%"
            lblLBDCUnitsMin.Text = "%"
            lblUBDCUnits1.Text = "%"


        End If


    End Sub

    ''' <summary>
    ''' Extends the line through (turn-off %, UserMinDCSpeed) and (100%, MaxVarSpeed) back to 0%
    ''' duty. For example, a turn-off of 10%, max 1200 and min 300 gives a = 90 / 900 = 0.1 and min
    ''' = 1200 - 100 / 0.1 = 200.
    ''' </summary>
    Private Function MinVarSpeed(ByVal MaxVarSpeed As Double, ByVal UserMinDCSpeed As Double) As Double
        Dim pct = ValueAsPct(EE.PWMTurnOffPoint)
        Dim a = ((100 - pct) / (MaxVarSpeed - UserMinDCSpeed))
        Dim min = MaxVarSpeed - (100 / a)
        ' A steep line can extrapolate below zero, and the result is clamped to 0 rpm.
        If (min < 0) Then
            Return 0
        Else
            Return min
        End If
    End Function
#End Region
    Private Sub Initialize()
        ' A default memory object lets UpdateUserInterface run before a caller assigns EE.
        m_EE = New ECM_Objects.UserMemoryCR142ICE("")
        UpdateUserInterface()

    End Sub
End Class
