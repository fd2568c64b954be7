Partial Class Customer_Configuration_CR59_ICE
    Inherits Controls_Configuration.CustomerConfigurationBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_CR59_ICE))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblHP = New System.Windows.Forms.Label
        Me.cboHP = New System.Windows.Forms.ComboBox
        Me.lblNumTaps = New System.Windows.Forms.Label
        Me.cboNumTaps = New System.Windows.Forms.ComboBox
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox
        Me.chkRescueMode = New System.Windows.Forms.CheckBox
        Me.txtRescueModeSpeed = New System.Windows.Forms.TextBox
        Me.cboRegMode = New System.Windows.Forms.ComboBox
        Me.cboMode = New System.Windows.Forms.ComboBox
        Me.lblPgmVolts = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.lblUBSpeedUnits1 = New System.Windows.Forms.Label
        Me.txtUBSpeed1 = New System.Windows.Forms.TextBox
        Me.lblLBSpeedUnits1 = New System.Windows.Forms.Label
        Me.txtLBSpeed1 = New System.Windows.Forms.TextBox
        Me.lblSpeed1 = New System.Windows.Forms.Label
        Me.cboRotDir1 = New System.Windows.Forms.ComboBox
        Me.lblRotDir1 = New System.Windows.Forms.Label
        Me.lblUBDCUnits1 = New System.Windows.Forms.Label
        Me.txtUBDC1 = New System.Windows.Forms.TextBox
        Me.lblUB1 = New System.Windows.Forms.Label
        Me.lblLBDCUnits1 = New System.Windows.Forms.Label
        Me.txtLBDC1 = New System.Windows.Forms.TextBox
        Me.lblLB1 = New System.Windows.Forms.Label
        Me.gbPWMStage1 = New System.Windows.Forms.GroupBox
        Me.lblLBSpeedUnitsOff = New System.Windows.Forms.Label
        Me.txtOffSpeed = New System.Windows.Forms.TextBox
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label
        Me.txtOffDC = New System.Windows.Forms.TextBox
        Me.lblOffDC = New System.Windows.Forms.Label
        Me.lblDutyCycle1 = New System.Windows.Forms.Label
        Me.ChartDemand = New Ctl_Chart_2D
        Me.lblMotorType = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblRescueMode = New System.Windows.Forms.Label
        Me.pnlRescueMode = New System.Windows.Forms.Panel
        Me.lblRescueModeUnits = New System.Windows.Forms.Label
        Me.lblRegMode = New System.Windows.Forms.Label
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPWMStage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRescueMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(4, 173)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 4
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(340, 96)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 7
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 92)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(96, 21)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        Me.lblHP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/10", "1/15"})
        Me.cboHP.Location = New System.Drawing.Point(100, 92)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(132, 21)
        Me.cboHP.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(4, 68)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(80, 21)
        Me.lblNumTaps.TabIndex = 9
        Me.lblNumTaps.Text = "Num. Speeds"
        Me.lblNumTaps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cboNumTaps.Location = New System.Drawing.Point(100, 68)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(132, 21)
        Me.cboNumTaps.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(0, 471)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(596, 116)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"115Vac", "208-230Vac"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(100, 44)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(132, 21)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'chkRescueMode
        '
        Me.chkRescueMode.Location = New System.Drawing.Point(45, 8)
        Me.chkRescueMode.Name = "chkRescueMode"
        Me.chkRescueMode.Size = New System.Drawing.Size(114, 24)
        Me.chkRescueMode.TabIndex = 6
        Me.chkRescueMode.Text = "Rescue Mode?"
        Me.ToolTip1.SetToolTip(Me.chkRescueMode, "Check whether to enable rescue mode or not.")
        '
        'txtRescueModeSpeed
        '
        Me.txtRescueModeSpeed.Location = New System.Drawing.Point(111, 37)
        Me.txtRescueModeSpeed.Name = "txtRescueModeSpeed"
        Me.txtRescueModeSpeed.Size = New System.Drawing.Size(41, 20)
        Me.txtRescueModeSpeed.TabIndex = 7
        Me.txtRescueModeSpeed.Text = "500"
        Me.ToolTip1.SetToolTip(Me.txtRescueModeSpeed, "Enter the speed in RPM that the motor should operate at when the PWM input signal" & _
                " is lost when Rescue Mode is enabled.")
        '
        'cboRegMode
        '
        Me.cboRegMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegMode.Items.AddRange(New Object() {"Speed", "Torque"})
        Me.cboRegMode.Location = New System.Drawing.Point(100, 116)
        Me.cboRegMode.Name = "cboRegMode"
        Me.cboRegMode.Size = New System.Drawing.Size(132, 21)
        Me.cboRegMode.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboRegMode, "Choose to regulate using speed or torque")
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"Discrete Speeds", "Variable Speed"})
        Me.cboMode.Location = New System.Drawing.Point(100, 8)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 0
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 44)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(96, 21)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage (50-60Hz)"
        Me.lblPgmVolts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(4, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(96, 21)
        Me.lblMode.TabIndex = 26
        Me.lblMode.Text = "Mode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBSpeedUnits1
        '
        Me.lblUBSpeedUnits1.Location = New System.Drawing.Point(256, 117)
        Me.lblUBSpeedUnits1.Name = "lblUBSpeedUnits1"
        Me.lblUBSpeedUnits1.Size = New System.Drawing.Size(32, 20)
        Me.lblUBSpeedUnits1.TabIndex = 46
        Me.lblUBSpeedUnits1.Text = "RPM"
        Me.lblUBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBSpeed1
        '
        Me.txtUBSpeed1.Location = New System.Drawing.Point(192, 117)
        Me.txtUBSpeed1.Name = "txtUBSpeed1"
        Me.txtUBSpeed1.Size = New System.Drawing.Size(64, 20)
        Me.txtUBSpeed1.TabIndex = 14
        '
        'lblLBSpeedUnits1
        '
        Me.lblLBSpeedUnits1.Location = New System.Drawing.Point(256, 94)
        Me.lblLBSpeedUnits1.Name = "lblLBSpeedUnits1"
        Me.lblLBSpeedUnits1.Size = New System.Drawing.Size(32, 20)
        Me.lblLBSpeedUnits1.TabIndex = 43
        Me.lblLBSpeedUnits1.Text = "RPM"
        Me.lblLBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBSpeed1
        '
        Me.txtLBSpeed1.Location = New System.Drawing.Point(192, 94)
        Me.txtLBSpeed1.Name = "txtLBSpeed1"
        Me.txtLBSpeed1.Size = New System.Drawing.Size(64, 20)
        Me.txtLBSpeed1.TabIndex = 13
        '
        'lblSpeed1
        '
        Me.lblSpeed1.Location = New System.Drawing.Point(192, 47)
        Me.lblSpeed1.Name = "lblSpeed1"
        Me.lblSpeed1.Size = New System.Drawing.Size(64, 20)
        Me.lblSpeed1.TabIndex = 41
        Me.lblSpeed1.Text = "Demand"
        Me.lblSpeed1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRotDir1
        '
        Me.cboRotDir1.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboRotDir1.Location = New System.Drawing.Point(108, 20)
        Me.cboRotDir1.Name = "cboRotDir1"
        Me.cboRotDir1.Size = New System.Drawing.Size(64, 21)
        Me.cboRotDir1.TabIndex = 11
        '
        'lblRotDir1
        '
        Me.lblRotDir1.Location = New System.Drawing.Point(8, 21)
        Me.lblRotDir1.Name = "lblRotDir1"
        Me.lblRotDir1.Size = New System.Drawing.Size(96, 20)
        Me.lblRotDir1.TabIndex = 39
        Me.lblRotDir1.Text = "Rotation Direction"
        Me.lblRotDir1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(172, 117)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(16, 20)
        Me.lblUBDCUnits1.TabIndex = 38
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBDC1
        '
        Me.txtUBDC1.Enabled = False
        Me.txtUBDC1.Location = New System.Drawing.Point(108, 117)
        Me.txtUBDC1.Name = "txtUBDC1"
        Me.txtUBDC1.ReadOnly = True
        Me.txtUBDC1.Size = New System.Drawing.Size(64, 20)
        Me.txtUBDC1.TabIndex = 37
        Me.txtUBDC1.Text = "100"
        '
        'lblUB1
        '
        Me.lblUB1.Location = New System.Drawing.Point(8, 117)
        Me.lblUB1.Name = "lblUB1"
        Me.lblUB1.Size = New System.Drawing.Size(96, 20)
        Me.lblUB1.TabIndex = 36
        Me.lblUB1.Text = "Max"
        Me.lblUB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBDCUnits1
        '
        Me.lblLBDCUnits1.Location = New System.Drawing.Point(172, 94)
        Me.lblLBDCUnits1.Name = "lblLBDCUnits1"
        Me.lblLBDCUnits1.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnits1.TabIndex = 35
        Me.lblLBDCUnits1.Text = "%"
        Me.lblLBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBDC1
        '
        Me.txtLBDC1.Enabled = False
        Me.txtLBDC1.Location = New System.Drawing.Point(108, 94)
        Me.txtLBDC1.Name = "txtLBDC1"
        Me.txtLBDC1.ReadOnly = True
        Me.txtLBDC1.Size = New System.Drawing.Size(64, 20)
        Me.txtLBDC1.TabIndex = 34
        Me.txtLBDC1.Text = "10"
        '
        'lblLB1
        '
        Me.lblLB1.Location = New System.Drawing.Point(8, 94)
        Me.lblLB1.Name = "lblLB1"
        Me.lblLB1.Size = New System.Drawing.Size(96, 20)
        Me.lblLB1.TabIndex = 33
        Me.lblLB1.Text = "Min"
        Me.lblLB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbPWMStage1
        '
        Me.gbPWMStage1.Controls.Add(Me.lblLBSpeedUnitsOff)
        Me.gbPWMStage1.Controls.Add(Me.txtOffSpeed)
        Me.gbPWMStage1.Controls.Add(Me.lblLBDCUnitsOff)
        Me.gbPWMStage1.Controls.Add(Me.txtOffDC)
        Me.gbPWMStage1.Controls.Add(Me.lblOffDC)
        Me.gbPWMStage1.Controls.Add(Me.lblDutyCycle1)
        Me.gbPWMStage1.Controls.Add(Me.lblLBSpeedUnits1)
        Me.gbPWMStage1.Controls.Add(Me.txtLBSpeed1)
        Me.gbPWMStage1.Controls.Add(Me.lblSpeed1)
        Me.gbPWMStage1.Controls.Add(Me.cboRotDir1)
        Me.gbPWMStage1.Controls.Add(Me.lblRotDir1)
        Me.gbPWMStage1.Controls.Add(Me.lblUBDCUnits1)
        Me.gbPWMStage1.Controls.Add(Me.txtUBDC1)
        Me.gbPWMStage1.Controls.Add(Me.lblUB1)
        Me.gbPWMStage1.Controls.Add(Me.lblLBDCUnits1)
        Me.gbPWMStage1.Controls.Add(Me.txtLBDC1)
        Me.gbPWMStage1.Controls.Add(Me.lblLB1)
        Me.gbPWMStage1.Controls.Add(Me.txtUBSpeed1)
        Me.gbPWMStage1.Controls.Add(Me.lblUBSpeedUnits1)
        Me.gbPWMStage1.Location = New System.Drawing.Point(7, 173)
        Me.gbPWMStage1.Name = "gbPWMStage1"
        Me.gbPWMStage1.Size = New System.Drawing.Size(296, 148)
        Me.gbPWMStage1.TabIndex = 61
        Me.gbPWMStage1.TabStop = False
        Me.gbPWMStage1.Text = "PWM Signal Configuration"
        Me.gbPWMStage1.Visible = False
        '
        'lblLBSpeedUnitsOff
        '
        Me.lblLBSpeedUnitsOff.Location = New System.Drawing.Point(256, 70)
        Me.lblLBSpeedUnitsOff.Name = "lblLBSpeedUnitsOff"
        Me.lblLBSpeedUnitsOff.Size = New System.Drawing.Size(32, 20)
        Me.lblLBSpeedUnitsOff.TabIndex = 52
        Me.lblLBSpeedUnitsOff.Text = "RPM"
        Me.lblLBSpeedUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Enabled = False
        Me.txtOffSpeed.Location = New System.Drawing.Point(192, 70)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 12
        Me.txtOffSpeed.Text = "0"
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(172, 70)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOff.TabIndex = 50
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffDC
        '
        Me.txtOffDC.Enabled = False
        Me.txtOffDC.Location = New System.Drawing.Point(108, 70)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 49
        Me.txtOffDC.Text = "5"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(8, 70)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOffDC.TabIndex = 48
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(108, 47)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle1.TabIndex = 47
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(350, 199)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 66
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
        Me.ChartDemand.XAxisLabelRotation = 0
        Me.ChartDemand.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTitle = "Programmed Speed"
        Me.ChartDemand.YAxisLabelRotation = 0
        Me.ChartDemand.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTitle = "Speed (RPM)"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(547, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 68
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(535, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 67
        Me.PictureBox1.TabStop = False
        '
        'lblRescueMode
        '
        Me.lblRescueMode.Location = New System.Drawing.Point(21, 30)
        Me.lblRescueMode.Name = "lblRescueMode"
        Me.lblRescueMode.Size = New System.Drawing.Size(84, 37)
        Me.lblRescueMode.TabIndex = 70
        Me.lblRescueMode.Text = "Rescue Mode Demand"
        Me.lblRescueMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRescueMode
        '
        Me.pnlRescueMode.Controls.Add(Me.lblRescueModeUnits)
        Me.pnlRescueMode.Controls.Add(Me.lblRescueMode)
        Me.pnlRescueMode.Controls.Add(Me.txtRescueModeSpeed)
        Me.pnlRescueMode.Controls.Add(Me.chkRescueMode)
        Me.pnlRescueMode.Location = New System.Drawing.Point(245, 6)
        Me.pnlRescueMode.Name = "pnlRescueMode"
        Me.pnlRescueMode.Size = New System.Drawing.Size(204, 72)
        Me.pnlRescueMode.TabIndex = 72
        Me.pnlRescueMode.Visible = False
        '
        'lblRescueModeUnits
        '
        Me.lblRescueModeUnits.Location = New System.Drawing.Point(158, 37)
        Me.lblRescueModeUnits.Name = "lblRescueModeUnits"
        Me.lblRescueModeUnits.Size = New System.Drawing.Size(33, 22)
        Me.lblRescueModeUnits.TabIndex = 72
        Me.lblRescueModeUnits.Text = "oz-in"
        Me.lblRescueModeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegMode
        '
        Me.lblRegMode.Location = New System.Drawing.Point(4, 116)
        Me.lblRegMode.Name = "lblRegMode"
        Me.lblRegMode.Size = New System.Drawing.Size(96, 21)
        Me.lblRegMode.TabIndex = 73
        Me.lblRegMode.Text = "Regulation Mode"
        Me.lblRegMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Customer_Configuration_CR59_ICE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.cboRegMode)
        Me.Controls.Add(Me.lblRegMode)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.gbPWMStage1)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblNumTaps)
        Me.Controls.Add(Me.tapsgrid)
        Me.Controls.Add(Me.cboNumTaps)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Controls.Add(Me.pnlRescueMode)
        Me.Name = "Customer_Configuration_CR59_ICE"
        Me.Size = New System.Drawing.Size(670, 587)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPWMStage1.ResumeLayout(False)
        Me.gbPWMStage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRescueMode.ResumeLayout(False)
        Me.pnlRescueMode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblUBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtUBSpeed1 As System.Windows.Forms.TextBox
    Friend WithEvents lblLBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtLBSpeed1 As System.Windows.Forms.TextBox
    Friend WithEvents cboRotDir1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir1 As System.Windows.Forms.Label
    Friend WithEvents lblUBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtUBDC1 As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtLBDC1 As System.Windows.Forms.TextBox
    Friend WithEvents gbPWMStage1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpeed1 As System.Windows.Forms.Label
    Friend WithEvents lblUB1 As System.Windows.Forms.Label
    Friend WithEvents lblLB1 As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblRescueModeUnits As System.Windows.Forms.Label
    Friend WithEvents ChartDemand As Ctl_Chart_2D
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkRescueMode As System.Windows.Forms.CheckBox
    Friend WithEvents lblRescueMode As System.Windows.Forms.Label
    Friend WithEvents txtRescueModeSpeed As System.Windows.Forms.TextBox
    Friend WithEvents pnlRescueMode As System.Windows.Forms.Panel
    Friend WithEvents lblRegMode As System.Windows.Forms.Label
    Friend WithEvents cboRegMode As System.Windows.Forms.ComboBox
End Class
