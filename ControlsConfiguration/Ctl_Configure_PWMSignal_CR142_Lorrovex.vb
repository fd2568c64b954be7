' Lets the user edit a two-point PWM duty-cycle-to-speed map held in a UserMemoryCR142Lorrovex
' object, and draws that map on a chart. Assigning EE refreshes the text boxes from the stored
' demand bytes. Editing a speed box runs Validating, which clamps the value to the limits, then
' Validated, which writes bytes back into EE, then UpdateUserInterface, which re-reads EE and
' redraws the chart. The stored lower bound is the speed extrapolated to 0% duty, while the box
' shows the speed at the turn-off duty cycle. MinVarSpeed and MinDCSpeed convert between these two
' points along the same straight line.
Imports ECM_Objects
Imports C1.Win.C1Chart



Public Class Ctl_Configure_PWMSignal_CR142_Lorrovex

    ''' <summary>
    ''' Holds the map being edited; the EE setter replaces it, and Initialize creates a default so
    ''' the UI always has a map to read.
    ''' </summary>
    Private WithEvents m_EE As UserMemoryCR142Lorrovex

    Private Const PCT_FORMAT = "0"
    Private Const SP_FORMAT = "0"
    Private Const MaxDutyCycle As Integer = 100
    Private MinSpeed As Single = 200
    Private MaxSpeed As Single = 2973
    ''' <summary>
    ''' Fractional gap kept between the two speeds: the lower speed may be at most 99.6% of the
    ''' upper, e.g. 1992 RPM when the upper is 2000.
    ''' </summary>
    Private MinSpeedDifference As Double = 0.004
    ''' <summary>
    ''' Equals 1.004 and is used to raise the upper speed's floor above the lower speed.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference
    Private MinDutyCycleDifference As Integer = 1

    'Boolean to determine if reading from EE in CR142 or not
    Private ReadingFromEE As Boolean = False

    Dim EnableUIUpdates As Boolean
    Private InitMMap As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it writes to the text boxes and the chart.
        Initialize()
    End Sub

    '=================================================
    'PROPERTY: EE
    Public Property EE() As UserMemoryCR142Lorrovex
        Get
            Return m_EE
        End Get
        Set(ByVal Value As UserMemoryCR142Lorrovex)
            ' A Nothing value is ignored, so the previous map stays in use.
            If Value IsNot Nothing Then

                m_EE = Value
                UpdateUserInterface()
            End If
        End Set
    End Property

    'PROPERTY BlankMap
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal Value As Boolean)
            InitMMap = Value
        End Set
    End Property

    Private Sub txtLBSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLBSpeed.Validating
        ' Both boxes must be numeric because the limit depends on the upper speed; setting
        ' e.Cancel keeps focus in the box, so Validated does not run.
        If Not IsNumeric(txtLBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        ElseIf Not IsNumeric(txtUBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            Dim LBSpeed As Double = Convert.ToDouble(txtLBSpeed.Text)
            Dim UBSpeed As Double = Convert.ToDouble(txtUBSpeed.Text)
            ' The result is clamped to between 200 RPM and 99.6% of the upper speed, then rounded
            ' to a whole number by the "0" format; e.g. a lower speed of 2100 with an upper of
            ' 2000 becomes 1992.
            txtLBSpeed.Text = Format(ValidateSpeed(LBSpeed, MinSpeed, UBSpeed - MinSpeedDifference * UBSpeed), PCT_FORMAT)
        End If
    End Sub

    Private Sub txtLBSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBSpeed.Validated
        Dim LBSpeed As Double = Convert.ToDouble(txtLBSpeed.Text)
        Dim UBSpeed As Double = Convert.ToDouble(txtUBSpeed.Text)
        ' UpdateSpeedRange is called before the lower demand byte is overwritten, so its second
        ' argument is the previously stored lower-bound RPM.
        EE.UpdateSpeedRange(LBSpeed, SpeedInRPM(UserMemoryCR142Lorrovex.PWMDemandLevel.SpeedRangeLowerBound))
        ' The box holds the speed at the turn-off duty cycle; MinVarSpeed extrapolates it to the
        ' speed at 0% duty, and that value is stored as the lower demand byte.
        EE.PWMDemand(UserMemoryCR142Lorrovex.PWMDemandLevel.SpeedRangeLowerBound) = EE.SpeedInByte(CInt(MinVarSpeed(UBSpeed, LBSpeed)))

        ' Re-reading from EE shows the value after byte rounding, so the box may differ slightly
        ' from what was typed.
        UpdateUserInterface()
    End Sub


    Private Sub txtUBSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUBSpeed.Validating
        If Not IsNumeric(txtUBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        ElseIf Not IsNumeric(txtLBSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            'override these settings
            Dim LBSpeed As Double = Convert.ToDouble(txtLBSpeed.Text)
            Dim UBSpeed As Double = Convert.ToDouble(txtUBSpeed.Text)
            ' The floor is 0.4% above the current min (at least 200 * 1.004 = 200.8 RPM), so the
            ' max always sits above the min.
            txtUBSpeed.Text = Format(ValidateSpeed(UBSpeed, Math.Max(MinSpeed, LBSpeed) * MinSpeedDifferenceMultiplier, MaxSpeed), PCT_FORMAT)
        End If
    End Sub

    Private Sub txtUBSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBSpeed.Validated

        ' Integer.Parse works here because Validating has already formatted both boxes as whole
        ' numbers.
        Dim LBSpeed As Integer = Integer.Parse(txtLBSpeed.Text)
        Dim UBSpeed As Integer = Integer.Parse(txtUBSpeed.Text)

        EE.UpdateSpeedRange(UBSpeed, SpeedInRPM(UserMemoryCR142Lorrovex.PWMDemandLevel.SpeedRangeUpperBound))

        EE.PWMDemand(UserMemoryCR142Lorrovex.PWMDemandLevel.SpeedRangeUpperBound) = EE.SpeedInByte(UBSpeed)
        ' The lower bound is recomputed from the displayed lower speed and the new upper speed, so
        ' the speed shown at the turn-off duty cycle stays put while the slope changes.
        EE.PWMDemand(UserMemoryCR142Lorrovex.PWMDemandLevel.SpeedRangeLowerBound) = EE.SpeedInByte(MinVarSpeed(UBSpeed, LBSpeed))

        UpdateUserInterface()

    End Sub

    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged
        ' Any text other than "CCW" or "CW" leaves the rotation unchanged.
        Select Case cboRotDir1.Text
            Case "CCW"
                EE.PWMRotation = UserMemory.Rotation_Direction.CCW
            Case "CW"
                EE.PWMRotation = UserMemory.Rotation_Direction.CW
        End Select
    End Sub

    Private Sub cboSignalFrequency_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.SelectedValueChanged

    End Sub

    Public Sub DisableInteraction()
        Me.Enabled = False
    End Sub

    Private Sub Ctl_Configure_PWMSignal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Forces both limits inside MinSpeed to MaxSpeed, then clamps the value between them, showing
    ''' a message box whenever the value had to move.
    ''' </summary>
    Private Function ValidateSpeed(ByVal ValueToValidate As Double, ByVal MinValue As Double, ByVal MaxValue As Double) As Double

        If MinValue < MinSpeed Then
            MinValue = MinSpeed
        End If

        ' An inverted range has its max raised to the min; the later cap at MaxSpeed can still
        ' leave the max below the min, and then the value ends at the max.
        If MaxValue < MinValue Then
            MaxValue = MinValue
        End If

        If MaxValue > MaxSpeed Then
            MaxValue = MaxSpeed
        End If

        If ValueToValidate < MinValue Then
            ValueToValidate = MinValue
            MsgBox("Speed must be at least " & Format(MinValue, SP_FORMAT) & " RPM.", , "Input Error")
        End If

        If ValueToValidate > MaxValue Then
            ValueToValidate = MaxValue
            MsgBox("Speed cannot be greater than " & Format(MaxValue, SP_FORMAT) & " RPM.", , "Input Error")
        End If

        Return ValueToValidate

    End Function

    Private Function SpeedInRPM(ByVal DemandLevel As UserMemory.PWMDemandLevel) As Integer
        ' Converts the stored byte for the given demand level into RPM through EE.
        SpeedInRPM = EE.SpeedInRPM(EE.PWMDemand(DemandLevel))
    End Function

    'ValueAsPct converts a 0-255 byte value into a usable 0-100% Duty Cycle value.  this is used in reading and writing to user memory
    Private Function ValueAsPct(ByVal Value As Short) As Double
        ' E.g. 51 gives 20 and 255 gives 100.
        Return ((Value / 255) * 100)
    End Function

    Private Function MinVarSpeed(ByVal MaxVarSpeed As Double, ByVal UserMinDCSpeed As Double) As Double

        ' Percentage span from the turn-off duty cycle up to 100%, e.g. 80 when the turn-off byte
        ' is 51.
        Dim SpeedDifference As Double = 100 - ValueAsPct(EE.PWMTurnOffPoint)

        Dim s1 As Double = SpeedDifference / (MaxVarSpeed - UserMinDCSpeed)

        ' Equivalent to Max - 100 * (Max - UserMin) / SpeedDifference; with Max 2000, UserMin 1000
        ' and SpeedDifference 80 this gives 2000 - 1250 = 750 RPM at 0% duty.
        Dim NewMinVarSpeed As Double = MaxVarSpeed - (100 / s1)

        ' A negative extrapolation is clamped to 0 RPM.
        If NewMinVarSpeed < 0 Then
            MinVarSpeed = 0
        Else
            MinVarSpeed = NewMinVarSpeed
        End If

    End Function

    Private Function MinDCSpeed(ByVal MaxVarSpeed As Double, ByVal MinVarSpeed As Double) As Double

        ' Inverse of MinVarSpeed: walks back up the same line from the 0% duty speed to the speed
        ' at the turn-off duty cycle.
        Dim SlopeInverse As Double = 100 / (MaxVarSpeed - MinVarSpeed)

        Dim SpeedDifference As Double = 100 - ValueAsPct(EE.PWMTurnOffPoint)

        ' Equals Max - SpeedDifference * (Max - MinVar) / 100; with 2000, 750 and 80 this gives
        ' 2000 - 1000 = 1000, which recovers the input of the MinVarSpeed example.
        MinDCSpeed = MaxVarSpeed - (SpeedDifference / SlopeInverse)

    End Function

    'updates the UI from the EE map
    Private Sub UpdateUserInterface()


        'update span values from ee map
        txtLBDC.Text = Format((ValueAsPct(EE.PWMTurnOffPoint)), PCT_FORMAT)
        ' Both duty-cycle boxes are display-only: the lower follows the turn-off point in EE and
        ' the upper is fixed at 100%.
        txtLBDC.ReadOnly = True
        txtUBDC.Text = MaxDutyCycle.ToString
        txtUBDC.ReadOnly = True

        Dim LBSpeed As Double = SpeedInRPM(UserMemory.PWMDemandLevel.SpeedRangeLowerBound)
        Dim UBSpeed As Double = SpeedInRPM(UserMemory.PWMDemandLevel.SpeedRangeUpperBound)

        ' Shown as the speed at the turn-off duty cycle, not as the stored 0% duty speed.
        txtLBSpeed.Text = (Format(MinDCSpeed(UBSpeed, LBSpeed), SP_FORMAT))
        txtUBSpeed.Text = Format(UBSpeed, PCT_FORMAT)

        If EE.PWMRotation = UserMemoryCR142Lorrovex.Rotation_Direction.CW Then
            cboRotDir1.Text = "CW"
        Else
            cboRotDir1.Text = "CCW"
        End If

        ' The chart is built from the text just written, so this call must come last.
        UpdateChart()

    End Sub


    Private Sub Initialize()
        ' Gives the control a default map to show before a caller assigns EE.
        Me.m_EE = New UserMemoryCR142Lorrovex("")
        UpdateUserInterface()
    End Sub

    Private Sub ConfigureChart()

        ' Layout is suspended while many properties change and resumed at the end.
        ChartDemand.SuspendLayout()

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
            .YAxisTitle = "Speed (RPM)"
            .ToolTip.Enabled = True
            With .ChartArea
                ' The Y axis is fixed to the same 200 to 2973 RPM range that the speed boxes are
                ' clamped to.
                .AxisY.Max = MaxSpeed
                .AxisY.Min = MinSpeed
                .AxisY.TickMajor = TickMarksEnum.Outside
                .AxisY.TickMinor = TickMarksEnum.Outside
                .AxisY.UnitMajor = 500
                .AxisY.UnitMinor = 100
                .AxisY.Origin = 0
                .AxisY2.Visible = False
                .AxisX.TickMajor = TickMarksEnum.Outside
                .AxisX.TickMinor = TickMarksEnum.Outside
                .AxisX.UnitMajor = 10
                .AxisX.UnitMinor = 5
                .AxisX.Origin = (0)
            End With

            ' Clearing the series means each UpdateChart call redraws from scratch instead of
            ' adding more series.
            ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        End With

        ChartDemand.ResumeLayout()

    End Sub

    'Called when an update of the chart is necessary
    Private Sub UpdateChart()
        ' Builds a two-row table of duty cycle and speed pairs, both stored as text: the turn-off
        ' point with the lower speed, and 100% with the upper speed.
        Dim DemandsTable As New DataTable("DemandsSpecified")
        Dim TempValues(1) As Object
        ConfigureChart()
        With DemandsTable
            .Columns.Add("Demand", System.Type.GetType("System.String"))
            .Columns.Add("Speed", System.Type.GetType("System.String"))

            TempValues(0) = txtLBDC.Text
            TempValues(1) = txtLBSpeed.Text
            .Rows.Add(TempValues)

            TempValues(0) = txtUBDC.Text
            TempValues(1) = txtUBSpeed.Text
            .Rows.Add(TempValues)
        End With
        Dim Data As DataView = DemandsTable.DefaultView

        'bind data series to the chart object
        ChartDemand.BindSeries(0, Data, "Speed", "Demand", Drawing.Color.DodgerBlue, 0)

    End Sub

End Class
