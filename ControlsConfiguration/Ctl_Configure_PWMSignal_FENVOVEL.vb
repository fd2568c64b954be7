Imports ECM_Objects

Public Class Ctl_Configure_PWMSignal_FENVOVEL


    'Instance of ECM_Object used to manage user map
    Private WithEvents m_EE As UserMemoryFENVOVEL
    Public Property EE() As UserMemoryFENVOVEL
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemoryFENVOVEL)
            m_EE = value
            ' Assigning a map refreshes every field and the chart from it.
            UpdateUserInterface()
        End Set
    End Property

    'Force application of a blank map or keep settings in RAM.
    Private InitMMap As Boolean = True
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property

    'Declare constant up and lower boundaries
    Private Const PCT_FORMAT As String = "0"
    Private Const VAL_FORMAT As String = "0"
    Private Const MaxDutyCycle As Int16 = 100
    Private Const MinSpeed As Int16 = 1000
    Private Const MaxSpeed As Int16 = 8500
    Private Const MinTorque As Int16 = 0
    Private Const MaxTorque As Int16 = 30
    Private Const MinPower As Int16 = 0
    Private Const MaxPower As Int16 = 135
    Private Const MinPulses As Int16 = 2
    Private Const MaxPulses As Int16 = 36
    Private PercentStep As Single = 0.3

    'Physical units of measure
    Private VarSpeedMin As Double
    Private VarSpeedMax As Double

    Public Property SpecifyDemand() As Boolean
        Get
            Return SpecDemand
        End Get
        Set(ByVal value As Boolean)
            SpecDemand = value
            ' Switching between units and percent reloads the boxes in the new form and rescales
            ' the chart.
            UpdateUserInterface()
        End Set
    End Property

    'A boolean flag to indicate if demand should be specified as a unit value
    'of Pct of F.O.
    Private SpecDemand As Boolean = True

    'Declare chart boundaries
    Private DemandMin As Int16
    Private DemandMax As Int16
    Private UnitMajorY As Int16
    Private UnitMinorY As Int16
    Private DemandUnits As String

    'A boolean flag to determine if updates to the user interface should be allowed.
    'this is necessary to prevent unintended firing of event handlers as other controls
    'are updated
    Private ReadingFromEE As Boolean = False

    Private EnableUIUpdates As Boolean

    Public Sub New()
        InitializeComponent()
        Initialize()
    End Sub

    'Specify lower demand limit.  Allow as unit value or percentage, as
    'indicated by the class property
    Private Sub txtLBDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLBDemand.Validating
        Dim Demand As Double
        If Not IsNumeric(txtLBDemand.Text) Then
            MessageBox.Show("Demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' The other box is checked as well, so focus cannot leave while either demand field is
        ' non-numeric. The Validated handlers convert with CDbl without checking again.
        If Not IsNumeric(txtUBDemand.Text) Then
            MessageBox.Show("Demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        Demand = Convert.ToDouble(txtLBDemand.Text)

        If SpecDemand Then   'Demand is specified in units of v.F.O.
            'Verify current demand is within upper and lower range.
            Select Case EE.RegMode
                Case UserMemory.RegulationMode.eTorque
                    txtLBDemand.Text = Format(ValidateTorque(Demand), VAL_FORMAT)
                Case UserMemory.RegulationMode.ePower
                    txtLBDemand.Text = Format(ValidatePower(Demand), VAL_FORMAT)
                Case UserMemory.RegulationMode.eSpeed
                    txtLBDemand.Text = Format(ValidateSpeed(Demand), VAL_FORMAT)
            End Select
        Else    'Demand is specified in Pct format.
            txtLBDemand.Text = Format(ValidatePercent(Demand), VAL_FORMAT)
        End If
    End Sub

    Private Sub txtLBDemand_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBDemand.Validated
        Dim Demand As Double = CDbl(txtLBDemand.Text)

        If SpecDemand Then   'Demand is specified in units of v.F.O.
            Select Case EE.RegMode
                Case UserMemory.RegulationMode.eTorque
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed) = EE.TorqueInByte(Demand)
                Case UserMemory.RegulationMode.ePower
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed) = EE.PowerInByte(Demand)
                Case UserMemory.RegulationMode.eSpeed
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed) = EE.SpeedInByte(Demand)
            End Select


        Else    'Demand is specified in Pct format.
            ' The handler is detached while the byte is written and attached again afterwards, so
            ' a Validated raised during that write does not run it again.
            RemoveHandler txtLBDemand.Validated, AddressOf txtLBDemand_Validated
            EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed) = ValueFromPct(Demand)

            AddHandler txtLBDemand.Validated, AddressOf txtLBDemand_Validated
        End If

        ' Refreshing reformats the box from the stored byte, so the text shows the value as
        ' actually quantised in the map.
        UpdateUserInterface()
    End Sub

    'Specified upper speed limit value in programmed units.  The upper speed limit may
    'be specified in units of RPM or Pct based on the value of a class flag property.
    Private Sub txtUBDemand_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUBDemand.Validating
        Dim Demand As Double
        If Not IsNumeric(txtUBDemand.Text) Then
            MessageBox.Show("Demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' The other box is checked as well, so focus cannot leave while either demand field is
        ' non-numeric. The Validated handlers convert with CDbl without checking again.
        If Not IsNumeric(txtLBDemand.Text) Then
            MessageBox.Show("Demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        Demand = Convert.ToDouble(txtUBDemand.Text)

        If SpecDemand Then   'Demand is specified in units of v.F.O.

            Select Case EE.RegMode
                Case UserMemory.RegulationMode.eTorque
                    txtUBDemand.Text = Format(ValidateTorque(Demand), VAL_FORMAT)
                Case UserMemory.RegulationMode.ePower
                    txtUBDemand.Text = Format(ValidatePower(Demand), VAL_FORMAT)
                Case UserMemory.RegulationMode.eSpeed
                    txtUBDemand.Text = Format(ValidateSpeed(Demand), VAL_FORMAT)
            End Select

        Else   'Demand is specified in Pct format.

            txtUBDemand.Text = Format(ValidatePercent(Demand), VAL_FORMAT)
        End If

    End Sub

    Private Sub txtUBSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBDemand.Validated
        Dim Demand As Double = CDbl(txtUBDemand.Text)

        If SpecDemand Then   'Demand is specified in units of v.F.O.
            Select Case EE.RegMode
                Case UserMemory.RegulationMode.eTorque
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed) = EE.TorqueInByte(Demand)
                Case UserMemory.RegulationMode.ePower
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed) = EE.PowerInByte(Demand)
                Case UserMemory.RegulationMode.eSpeed
                    EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed) = EE.SpeedInByte(Demand)
            End Select

        Else   'Demand is specified in Pct format.
            ' The handler is detached while the byte is written and attached again afterwards, so
            ' a Validated raised during that write does not run it again.
            RemoveHandler txtUBDemand.Validated, AddressOf txtUBSpeed_Validated

            EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed) = ValueFromPct(Demand)
            AddHandler txtUBDemand.Validated, AddressOf txtUBSpeed_Validated

        End If
        UpdateUserInterface()
    End Sub

    Public Sub DisableInteraction()
        Me.Enabled = False
    End Sub

    Private Sub Ctl_Configure_PWMSignal_FENVOVEL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub


    Private Sub cboOutputPulseType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutputPulseType.SelectedIndexChanged
        If ReadingFromEE = True Then
            Exit Sub
        End If
        Select Case cboOutputPulseType.Text

            Case "None"
                EE.OutputState = UserMemory.Output_Mode.eOFF
            Case "Tach"
                EE.OutputState = UserMemory.Output_Mode.eTach
                ' Tach output forces the pulse count to twice the pole count, so 4 poles give 8.
                ' Convert.ToInt16 throws if the product does not fit in Int16.
                EE.NumPulses = Convert.ToInt16(EE.NumPoles * 2)
            Case "Hall"
                EE.OutputState = UserMemory.Output_Mode.eHall
        End Select
        UpdateUserInterface()
    End Sub

    Private Sub cboPulsesPerRevolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPulsesPerRevolution.SelectedIndexChanged
        If ReadingFromEE = True Then
            Exit Sub
        End If

        EE.NumPulses = Convert.ToInt16(cboPulsesPerRevolution.Text)
        UpdateUserInterface()
    End Sub

    Private Sub cboRotDir_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir.SelectedValueChanged
        If ReadingFromEE = True Then
            Exit Sub
        End If


        ' CboRotDir accepts typed text, so anything other than CW or CCW is ignored and the map is
        ' left unchanged.
        Select Case cboRotDir.Text
            Case "CCW"
                EE.PWMRotation = UserMemory.Rotation_Direction.eCounterClockwise
            Case "CW"
                EE.PWMRotation = UserMemory.Rotation_Direction.eClockwise
        End Select

    End Sub

    ''' <summary>
    ''' Clamps to MinSpeed..MaxSpeed and warns when it does, so 9000 becomes 8500 and 500 becomes
    ''' 1000.
    ''' </summary>
    Private Function ValidateSpeed(ByVal ValueToValidate As Double) As Double
        If ValueToValidate < MinSpeed Then
            ValueToValidate = MinSpeed
            MsgBox("Speed must be at least " & Format(MinSpeed, VAL_FORMAT) & " RPM.", , "Input Error")
        End If

        If ValueToValidate > MaxSpeed Then
            ValueToValidate = MaxSpeed
            MsgBox("Speed cannot be greater than" & Format(MaxSpeed, VAL_FORMAT) & " RPM.", , "Input Error")
        End If

        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Clamps to MinTorque..MaxTorque, so 45 becomes 30 and -2 becomes 0.
    ''' </summary>
    Private Function ValidateTorque(ByVal ValueToValidate As Double) As Double
        If ValueToValidate < MinTorque Then
            ValueToValidate = MinTorque
            MsgBox("Torque must be at least " & Format(MinTorque, VAL_FORMAT) & " oz-in.", , "Input Error")
        End If

        If ValueToValidate > MaxTorque Then
            ValueToValidate = MaxTorque
            MsgBox("Torque cannot be greater than" & Format(MaxTorque, VAL_FORMAT) & " oz-in.", , "Input Error")
        End If

        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Clamps to MinPower..MaxPower, so 150 becomes 135.
    ''' </summary>
    Private Function ValidatePower(ByVal ValueToValidate As Double) As Double
        If ValueToValidate < MinPower Then
            ValueToValidate = MinPower
            MsgBox("Power must be at least " & Format(MinPower, VAL_FORMAT) & " Watts.", , "Input Error")
        End If

        If ValueToValidate > MaxPower Then
            ValueToValidate = MaxPower
            MsgBox("Power cannot be greater than" & Format(MaxPower, VAL_FORMAT) & " Watts.", , "Input Error")
        End If

        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Clamps to 0..100, the range ValueFromPct maps onto 0..255.
    ''' </summary>
    Private Function ValidatePercent(ByVal ValueToValidate As Double) As Double
        Const MinVal As Integer = 0
        Const MaxVal As Integer = 100
        If ValueToValidate < MinVal Then
            ValueToValidate = MinVal
            MsgBox("Power must be at least " & Format(MinVal, VAL_FORMAT) & " %.", , "Input Error")
        End If

        If ValueToValidate > MaxVal Then
            ValueToValidate = MaxVal
            MsgBox("Power cannot be greater than" & Format(MaxVal, VAL_FORMAT) & " %.", , "Input Error")
        End If
        Return ValueToValidate
    End Function

    'Specified a demand level based on a provided mode.  This function will calculate calibration
    'units based on regulation mode, or a percentage when demand is not specified in units.
    Private Function GetDemand(ByVal DemandLevel As UserMemory.PWMDemandLevel) As Double
        If Not SpecDemand Then
            Return ValueAsPct(EE.PWMDemand(DemandLevel))
        Else
            'Demand can be specified in three units depending on control mode.
            'These modes are:  Torque, Power and Speed.  When speed closed loop is used, then
            'demand is specified in RPM units.  In summary:
            ' Demand Mode     Mode Units
            '   Torque           oz-in
            '   Power             W
            '   Speed            RPM
            Select Case EE.RegMode
                Case UserMemory.RegulationMode.eTorque
                    Return EE.DemandInTorqueUnits(EE.PWMDemand(DemandLevel))
                Case UserMemory.RegulationMode.ePower
                    Return EE.DemandInPowerUnits(EE.PWMDemand(DemandLevel))
                Case UserMemory.RegulationMode.eSpeed
                    Return EE.SpeedInRPM(EE.PWMDemand(DemandLevel))
                ' Only reached when demand is in units and the regulation mode has no unit
                ' conversion.
                Case Else
                    Throw New System.ComponentModel.InvalidEnumArgumentException()
            End Select
        End If
    End Function

    'Function to calculate demand in pct form given the value string
    Private Function ValueAsPct(ByVal Value As Int16) As Double
        ' The map stores demand as a byte where 255 is full output. A stored 51 shows as 20%, 128
        ' as about 50.2%, and 255 as 100%.
        Return (Value / 255) * 100
    End Function

    'Function to calculate demand given a Pct value
    Private Function ValueFromPct(ByVal Pct As Double) As Int16
        ' This is the inverse of ValueAsPct. Convert.ToInt16 rounds to the nearest integer, with
        ' halves going to the even value. So 20% gives 51, and 50% gives 127.5, which becomes 128.
        ' The displayed percent is reread from this byte, so 33% is stored as 84 and shows as 33
        ' again.
        Return Convert.ToInt16((Pct / 100) * 255)
    End Function

    'UpdateUserInterface
    'Description: This function will update the user interface fields with the values
    'from the user memory map
    Private Sub UpdateUserInterface()
        ' The list is rebuilt from EE.OutputState, which is applied to the pulse type combo
        ' further down. From the pulse type handler, EE.OutputState is already the new
        ' selection.
        Call UpdatePPRList()

        ' Every combo box assignment below raises that control's change event. While this flag is
        ' True, those handlers return at once, so the values just read from the map are not
        ' written back into it.
        ReadingFromEE = True   'Prevent unintended firing of control events
        'Set demand level
        txtLBDC.Text = Format(ValueAsPct(EE.PWMTurnOffPoint), PCT_FORMAT)
        txtLBDC.ReadOnly = True
        txtUBDC.Text = MaxDutyCycle.ToString
        txtUBDC.ReadOnly = True
        If SpecDemand Then
            VarSpeedMin = GetDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed)
            VarSpeedMax = GetDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed)
            txtLBDemand.Text = Format(VarSpeedMin, VAL_FORMAT)
            txtUBDemand.Text = Format(VarSpeedMax, VAL_FORMAT)
        Else
            VarSpeedMin = ValueAsPct(EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_LowSpeed))
            VarSpeedMax = ValueAsPct(EE.PWMDemand(UserMemory.PWMDemandLevel.ePWM_HiSpeed))
            txtLBDemand.Text = Format(VarSpeedMin, PCT_FORMAT)
            txtUBDemand.Text = Format(VarSpeedMax, PCT_FORMAT)
        End If
        If SpecDemand Then   'Demand is specified in units of v.F.O.
            Select Case EE.RegMode

                Case UserMemory.RegulationMode.eTorque
                    DemandUnits = "oz-in"
                    DemandMax = MaxTorque
                    DemandMin = MinTorque
                    UnitMajorY = 5
                    UnitMinorY = 1
                Case UserMemory.RegulationMode.ePower
                    DemandUnits = "Watts"
                    DemandMax = MaxPower
                    DemandMin = MinPower
                    UnitMajorY = 10
                    UnitMinorY = 5
                Case UserMemory.RegulationMode.eSpeed
                    DemandUnits = "RPM"
                    DemandMax = MaxSpeed
                    DemandMin = MinSpeed
                    UnitMajorY = 1000
                    UnitMinorY = 500
            End Select
        Else
            ' In percent form the axis spans 0 to 100, with major ticks every 10 and minor ticks
            ' every 5.
            DemandUnits = "% of Full Output"
            DemandMax = MaxDutyCycle
            DemandMin = 0
            UnitMajorY = 10
            UnitMinorY = 5
        End If

        'Sync demand readings
        lblLBDemandUnitsOff.Text = DemandUnits
        lblLBDemandUnits.Text = DemandUnits
        lblUBDemandUnits.Text = DemandUnits

        'Set Rotation Direction
        If EE.PWMRotation = UserMemory.Rotation_Direction.eClockwise Then
            cboRotDir.Text = "CW"
        Else
            cboRotDir.Text = "CCW"
        End If

        'Set Output State
        If EE.OutputState = UserMemory.Output_Mode.eOFF Then
            cboOutputPulseType.SelectedIndex = cboOutputPulseType.Items.IndexOf("None")
            cboPulsesPerRevolution.Visible = False
        Else
            Select Case EE.OutputState
                Case UserMemory.Output_Mode.eTach
                    cboOutputPulseType.SelectedIndex = cboOutputPulseType.Items.IndexOf("Tach")
                Case UserMemory.Output_Mode.eHall
                    cboOutputPulseType.SelectedIndex = cboOutputPulseType.Items.IndexOf("Hall")
            End Select
            cboPulsesPerRevolution.Visible = True
        End If

        ' The items are boxed Int16 values. If EE.NumPulses matches none of them, IndexOf returns
        ' -1 and the selection is cleared.
        cboPulsesPerRevolution.SelectedIndex = cboPulsesPerRevolution.Items.IndexOf(EE.NumPulses)
        ' The chart reads DemandUnits, DemandMin, DemandMax and the tick units set above, so it
        ' must be drawn after them.
        Call UpdateChart()
        ReadingFromEE = False  'Re-enable control event handlers.
    End Sub


    Private Sub UpdatePPRList()
        cboPulsesPerRevolution.Items.Clear()
        If EE.OutputState = UserMemory.Output_Mode.eTach Then
            ' For Tach the offered counts are 4, 6, 8, 10 and 12. Any other output type offers
            ' every count from 2 to 36.
            For i As Int16 = 4 To 12 Step 2
                cboPulsesPerRevolution.Items.Add(i)
            Next i

        Else
            For i As Int16 = MinPulses To MaxPulses Step 1
                cboPulsesPerRevolution.Items.Add(i)
            Next i
        End If
    End Sub


    Private Sub Initialize()
        ' A map is created at construction, so EE is set before the first refresh fills the
        ' controls.
        m_EE = New UserMemoryFENVOVEL("")
        UpdateUserInterface()
    End Sub

    'Configures programmatic appearance of chart based on demand type specified
    Private Sub ConfigureChart()
        ChartDemand.SuspendLayout()

        'Set overall chart appearance
        With ChartDemand
            ' This replaces the Bar type set in the designer each time the chart is configured.
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTitle = "Demand (" & DemandUnits & ")"
            .ToolTip.Enabled = True
        End With

        'Set chart area settings
        With ChartDemand.ChartArea
            .AxisY.Max = DemandMax
            .AxisY.Min = DemandMin
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.UnitMajor = UnitMajorY
            .AxisY.UnitMinor = UnitMinorY
            .AxisY2.Visible = False

            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 1
            .AxisX.UnitMinor = 0
        End With

        'Clear all series
        ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()

        ChartDemand.ResumeLayout()

    End Sub

    'Renders the chart based on current physical values
    Private Sub UpdateChart()
        Dim DemandDisplay As Data.DataTable = New Data.DataTable("DemandsSpecified")
        Dim MyData() As Object = New Object(2) {}  'Initialize array

        ConfigureChart()    'Initialize chart appearance

        DemandDisplay.Columns.Add("Demand", Type.GetType("System.String"))
        DemandDisplay.Columns.Add("MinDC", Type.GetType("System.String"))
        DemandDisplay.Columns.Add("MaxDC", Type.GetType("System.String"))

        'Add lower limit data to table
        MyData(0) = "Min DC"
        MyData(1) = VarSpeedMin
        ' Rows.Add copies the array's values into the row, so the same array is reused for the
        ' second row.
        DemandDisplay.Rows.Add(MyData)

        'Add upper limit data to table
        MyData(0) = "Max DC"
        MyData(1) = VarSpeedMax

        DemandDisplay.Rows.Add(MyData)
        Dim DemandView As Data.DataView = DemandDisplay.DefaultView

        'Set datasource for the first series of the chart.
        ChartDemand.BindSeries(0, DemandView, "MinDC", "Demand", Color.DodgerBlue, 0)

    End Sub

End Class
