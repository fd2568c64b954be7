Partial Class Customer_Configuration_SyMAX_i56
    Inherits Controls_Configuration.CustomerConfigurationBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_SyMAX_i56))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboVspdSlewRate = New System.Windows.Forms.ComboBox()
        Me.cboPWMRotDir = New System.Windows.Forms.ComboBox()
        Me.cboSignalType = New System.Windows.Forms.ComboBox()
        Me.cboNumTaps = New System.Windows.Forms.ComboBox()
        Me.cboReportSpeedOutput = New System.Windows.Forms.ComboBox()
        Me.cboRegulationMode = New System.Windows.Forms.ComboBox()
        Me.chkEnableAnalogInversion = New System.Windows.Forms.CheckBox()
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.txtOffSlew = New System.Windows.Forms.TextBox()
        Me.txtOnSlew = New System.Windows.Forms.TextBox()
        Me.txtMaxOffDelay = New System.Windows.Forms.TextBox()
        Me.cboRotDir = New System.Windows.Forms.ComboBox()
        Me.chkMotorOff = New System.Windows.Forms.CheckBox()
        Me.lblOffSpeedUnits = New System.Windows.Forms.Label()
        Me.txtOffSpeed = New System.Windows.Forms.TextBox()
        Me.lblOffDCUnits = New System.Windows.Forms.Label()
        Me.txtOffDC = New System.Windows.Forms.TextBox()
        Me.lblOffDC = New System.Windows.Forms.Label()
        Me.chkInvertedSignal = New System.Windows.Forms.CheckBox()
        Me.lblOnDutyCycleUnits = New System.Windows.Forms.Label()
        Me.lblMinSpeedUnits = New System.Windows.Forms.Label()
        Me.txtMinSpeed = New System.Windows.Forms.TextBox()
        Me.lblMinDutyCycleUnits = New System.Windows.Forms.Label()
        Me.txtMinDutyCycle = New System.Windows.Forms.TextBox()
        Me.lblMinDutyCycle = New System.Windows.Forms.Label()
        Me.lblDutyCycle1 = New System.Windows.Forms.Label()
        Me.lblOnSpeedUnits = New System.Windows.Forms.Label()
        Me.txtOnSpeed = New System.Windows.Forms.TextBox()
        Me.lblSpeed1 = New System.Windows.Forms.Label()
        Me.lblMaxDutyCycleUnits = New System.Windows.Forms.Label()
        Me.txtMaxDutyCycle = New System.Windows.Forms.TextBox()
        Me.lblMaxDutyCycle = New System.Windows.Forms.Label()
        Me.txtOnDutyCycle = New System.Windows.Forms.TextBox()
        Me.lblOnDutyCycle = New System.Windows.Forms.Label()
        Me.txtMaxSpeed = New System.Windows.Forms.TextBox()
        Me.lblMaxSpeedUnits = New System.Windows.Forms.Label()
        Me.PWMChart = New Controls_Configuration.Ctl_Chart_2D()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRotDir = New System.Windows.Forms.Label()
        Me.lblSignalType = New System.Windows.Forms.Label()
        Me.DiscreteChart = New Controls_Configuration.Ctl_Chart_2D()
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblNumTaps = New System.Windows.Forms.Label()
        Me.tabMultipliers = New System.Windows.Forms.TabPage()
        Me.gbFeedbackCoefficients = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDCoeff = New System.Windows.Forms.TextBox()
        Me.lblP = New System.Windows.Forms.Label()
        Me.lblD = New System.Windows.Forms.Label()
        Me.txtICoeff = New System.Windows.Forms.TextBox()
        Me.txtPCoeff = New System.Windows.Forms.TextBox()
        Me.lblI = New System.Windows.Forms.Label()
        Me.cmbPresets = New System.Windows.Forms.ComboBox()
        Me.lblPresets = New System.Windows.Forms.Label()
        Me.gbOutputChannel = New System.Windows.Forms.GroupBox()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.gbConstantAirflow = New System.Windows.Forms.GroupBox()
        Me._constAirflowPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me._minMaxAirflowPnl = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMaxAirflow = New System.Windows.Forms.Label()
        Me.txtMaxAirflow = New System.Windows.Forms.TextBox()
        Me.lblMaxAirflowUnits = New System.Windows.Forms.Label()
        Me._constantsPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.gbAirflowConstants = New System.Windows.Forms.GroupBox()
        Me.ctlAirflowConstants = New Controls_Configuration.A_Constants()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCopyConstants = New System.Windows.Forms.Button()
        Me.btnPasteConstants = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblRegulationMode = New System.Windows.Forms.Label()
        Me.tabOptionsDisplay = New System.Windows.Forms.TabControl()
        Me.tabDiscrete = New System.Windows.Forms.TabPage()
        Me.tabPWM = New System.Windows.Forms.TabPage()
        Me.gbMotorStats = New System.Windows.Forms.GroupBox()
        Me.lblMaxTorque = New System.Windows.Forms.Label()
        Me.txtHP = New System.Windows.Forms.TextBox()
        Me.lblHP = New System.Windows.Forms.Label()
        Me.txtMaxTorque = New System.Windows.Forms.TextBox()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblOffSlew = New System.Windows.Forms.Label()
        Me.lblOnSlew = New System.Windows.Forms.Label()
        Me.lblMaxOffDelay = New System.Windows.Forms.Label()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMultipliers.SuspendLayout()
        Me.gbFeedbackCoefficients.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbOutputChannel.SuspendLayout()
        Me.gbConstantAirflow.SuspendLayout()
        Me._constAirflowPnl.SuspendLayout()
        Me._minMaxAirflowPnl.SuspendLayout()
        Me._constantsPnl.SuspendLayout()
        Me.gbAirflowConstants.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.tabOptionsDisplay.SuspendLayout()
        Me.tabDiscrete.SuspendLayout()
        Me.tabPWM.SuspendLayout()
        Me.gbMotorStats.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboVspdSlewRate
        '
        Me.cboVspdSlewRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVspdSlewRate.FormattingEnabled = True
        Me.cboVspdSlewRate.Location = New System.Drawing.Point(89, 78)
        Me.cboVspdSlewRate.Name = "cboVspdSlewRate"
        Me.cboVspdSlewRate.Size = New System.Drawing.Size(132, 21)
        Me.cboVspdSlewRate.TabIndex = 115
        Me.ToolTip1.SetToolTip(Me.cboVspdSlewRate, "Select signal type: PWM, 0-10Vdc, or 4-20mA (0-5V).")
        Me.cboVspdSlewRate.Visible = False
        '
        'cboPWMRotDir
        '
        Me.cboPWMRotDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPWMRotDir.Items.AddRange(New Object() {"CCW", "CW"})
        Me.cboPWMRotDir.Location = New System.Drawing.Point(89, 32)
        Me.cboPWMRotDir.Name = "cboPWMRotDir"
        Me.cboPWMRotDir.Size = New System.Drawing.Size(132, 21)
        Me.cboPWMRotDir.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboPWMRotDir, "Choose direction as clockwise or counter-clockwise, viewing the motor from the co" & _
        "ntrol end (opposite the shaft end).")
        '
        'cboSignalType
        '
        Me.cboSignalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignalType.FormattingEnabled = True
        Me.cboSignalType.Items.AddRange(New Object() {"PWM", "0-10Vdc", "4-20mA (0-5V)"})
        Me.cboSignalType.Location = New System.Drawing.Point(89, 55)
        Me.cboSignalType.Name = "cboSignalType"
        Me.cboSignalType.Size = New System.Drawing.Size(132, 21)
        Me.cboSignalType.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboSignalType, "Select signal type: PWM, 0-10Vdc, or 4-20mA (0-5V).")
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cboNumTaps.Location = New System.Drawing.Point(71, 6)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(69, 21)
        Me.cboNumTaps.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        '
        'cboReportSpeedOutput
        '
        Me.cboReportSpeedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportSpeedOutput.Items.AddRange(New Object() {"Off", "RPM"})
        Me.cboReportSpeedOutput.Location = New System.Drawing.Point(94, 31)
        Me.cboReportSpeedOutput.Name = "cboReportSpeedOutput"
        Me.cboReportSpeedOutput.Size = New System.Drawing.Size(96, 21)
        Me.cboReportSpeedOutput.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cboReportSpeedOutput, "Select whether to report the speed when running in PWM mode.")
        '
        'cboRegulationMode
        '
        Me.cboRegulationMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegulationMode.FormattingEnabled = True
        Me.cboRegulationMode.Location = New System.Drawing.Point(110, 38)
        Me.cboRegulationMode.Name = "cboRegulationMode"
        Me.cboRegulationMode.Size = New System.Drawing.Size(132, 21)
        Me.cboRegulationMode.TabIndex = 122
        Me.ToolTip1.SetToolTip(Me.cboRegulationMode, "Choose direction as clockwise or counter-clockwise, viewing the motor from the co" & _
        "ntrol end (opposite the shaft end).")
        '
        'chkEnableAnalogInversion
        '
        Me.chkEnableAnalogInversion.AutoSize = True
        Me.chkEnableAnalogInversion.Location = New System.Drawing.Point(110, 66)
        Me.chkEnableAnalogInversion.Name = "chkEnableAnalogInversion"
        Me.chkEnableAnalogInversion.Size = New System.Drawing.Size(164, 17)
        Me.chkEnableAnalogInversion.TabIndex = 120
        Me.chkEnableAnalogInversion.Text = "Inverted Signal (Via X2 Input)"
        Me.ToolTip1.SetToolTip(Me.chkEnableAnalogInversion, "Check to invert 0-10Vdc signal.")
        Me.chkEnableAnalogInversion.UseVisualStyleBackColor = True
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"230v", "460v"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(110, 89)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(132, 21)
        Me.cboPgmVolts.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select nameplate voltage of motors that will be used with this motor program.")
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"No Run", "Discrete Speed", "Variable Speed"})
        Me.cboMode.Location = New System.Drawing.Point(110, 15)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Variable Speed for PWM input control.")
        '
        'txtOffSlew
        '
        Me.txtOffSlew.Enabled = False
        Me.txtOffSlew.Location = New System.Drawing.Point(377, 39)
        Me.txtOffSlew.Name = "txtOffSlew"
        Me.txtOffSlew.Size = New System.Drawing.Size(96, 20)
        Me.txtOffSlew.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtOffSlew, "Off slew is the time the motor takes to ramp down from full torque.")
        Me.txtOffSlew.Visible = False
        '
        'txtOnSlew
        '
        Me.txtOnSlew.Enabled = False
        Me.txtOnSlew.Location = New System.Drawing.Point(377, 16)
        Me.txtOnSlew.Name = "txtOnSlew"
        Me.txtOnSlew.Size = New System.Drawing.Size(96, 20)
        Me.txtOnSlew.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtOnSlew, "On slew is the time the motor takes to ramp up to full torque.")
        Me.txtOnSlew.Visible = False
        '
        'txtMaxOffDelay
        '
        Me.txtMaxOffDelay.Enabled = False
        Me.txtMaxOffDelay.Location = New System.Drawing.Point(377, 63)
        Me.txtMaxOffDelay.Name = "txtMaxOffDelay"
        Me.txtMaxOffDelay.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxOffDelay.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtMaxOffDelay, "Maximum off delay is the largest length of time allowed for any given tap's off de" & _
        "lay.")
        Me.txtMaxOffDelay.Visible = False
        '
        'cboRotDir
        '
        Me.cboRotDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRotDir.Items.AddRange(New Object() {"CCW", "CW"})
        Me.cboRotDir.Location = New System.Drawing.Point(94, 123)
        Me.cboRotDir.Name = "cboRotDir"
        Me.cboRotDir.Size = New System.Drawing.Size(132, 21)
        Me.cboRotDir.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboRotDir, "Choose direction as clockwise or counter-clockwise, viewing the motor from the co" & _
        "ntrol end (opposite the shaft end).")
        '
        'chkMotorOff
        '
        Me.chkMotorOff.AutoSize = True
        Me.chkMotorOff.Location = New System.Drawing.Point(310, 155)
        Me.chkMotorOff.Name = "chkMotorOff"
        Me.chkMotorOff.Size = New System.Drawing.Size(118, 17)
        Me.chkMotorOff.TabIndex = 141
        Me.chkMotorOff.Text = "Motor Off At 0% DC"
        Me.chkMotorOff.UseVisualStyleBackColor = True
        Me.chkMotorOff.Visible = False
        '
        'lblOffSpeedUnits
        '
        Me.lblOffSpeedUnits.Location = New System.Drawing.Point(435, 33)
        Me.lblOffSpeedUnits.Name = "lblOffSpeedUnits"
        Me.lblOffSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblOffSpeedUnits.TabIndex = 140
        Me.lblOffSpeedUnits.Text = "RPM"
        Me.lblOffSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(371, 33)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 139
        Me.txtOffSpeed.Text = "0"
        '
        'lblOffDCUnits
        '
        Me.lblOffDCUnits.Location = New System.Drawing.Point(355, 33)
        Me.lblOffDCUnits.Name = "lblOffDCUnits"
        Me.lblOffDCUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblOffDCUnits.TabIndex = 138
        Me.lblOffDCUnits.Text = "%"
        Me.lblOffDCUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(291, 33)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 137
        Me.txtOffDC.Text = "<13"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(260, 32)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(31, 20)
        Me.lblOffDC.TabIndex = 136
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkInvertedSignal
        '
        Me.chkInvertedSignal.AutoSize = True
        Me.chkInvertedSignal.Location = New System.Drawing.Point(310, 132)
        Me.chkInvertedSignal.Name = "chkInvertedSignal"
        Me.chkInvertedSignal.Size = New System.Drawing.Size(97, 17)
        Me.chkInvertedSignal.TabIndex = 135
        Me.chkInvertedSignal.Text = "Inverted Signal"
        Me.chkInvertedSignal.UseVisualStyleBackColor = True
        '
        'lblOnDutyCycleUnits
        '
        Me.lblOnDutyCycleUnits.Location = New System.Drawing.Point(355, 81)
        Me.lblOnDutyCycleUnits.Name = "lblOnDutyCycleUnits"
        Me.lblOnDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblOnDutyCycleUnits.TabIndex = 134
        Me.lblOnDutyCycleUnits.Text = "%"
        Me.lblOnDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMinSpeedUnits
        '
        Me.lblMinSpeedUnits.Location = New System.Drawing.Point(435, 57)
        Me.lblMinSpeedUnits.Name = "lblMinSpeedUnits"
        Me.lblMinSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblMinSpeedUnits.TabIndex = 133
        Me.lblMinSpeedUnits.Text = "RPM"
        Me.lblMinSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinSpeed
        '
        Me.txtMinSpeed.Location = New System.Drawing.Point(371, 57)
        Me.txtMinSpeed.Name = "txtMinSpeed"
        Me.txtMinSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtMinSpeed.TabIndex = 132
        Me.txtMinSpeed.Text = "192"
        '
        'lblMinDutyCycleUnits
        '
        Me.lblMinDutyCycleUnits.Location = New System.Drawing.Point(355, 57)
        Me.lblMinDutyCycleUnits.Name = "lblMinDutyCycleUnits"
        Me.lblMinDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblMinDutyCycleUnits.TabIndex = 131
        Me.lblMinDutyCycleUnits.Text = "%"
        Me.lblMinDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDutyCycle
        '
        Me.txtMinDutyCycle.Location = New System.Drawing.Point(291, 57)
        Me.txtMinDutyCycle.Name = "txtMinDutyCycle"
        Me.txtMinDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDutyCycle.TabIndex = 130
        Me.txtMinDutyCycle.Text = "13"
        '
        'lblMinDutyCycle
        '
        Me.lblMinDutyCycle.Location = New System.Drawing.Point(260, 56)
        Me.lblMinDutyCycle.Name = "lblMinDutyCycle"
        Me.lblMinDutyCycle.Size = New System.Drawing.Size(31, 20)
        Me.lblMinDutyCycle.TabIndex = 129
        Me.lblMinDutyCycle.Text = "Min"
        Me.lblMinDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(291, 9)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle1.TabIndex = 128
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOnSpeedUnits
        '
        Me.lblOnSpeedUnits.Location = New System.Drawing.Point(435, 81)
        Me.lblOnSpeedUnits.Name = "lblOnSpeedUnits"
        Me.lblOnSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblOnSpeedUnits.TabIndex = 125
        Me.lblOnSpeedUnits.Text = "RPM"
        Me.lblOnSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnSpeed
        '
        Me.txtOnSpeed.Location = New System.Drawing.Point(371, 81)
        Me.txtOnSpeed.Name = "txtOnSpeed"
        Me.txtOnSpeed.ReadOnly = True
        Me.txtOnSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOnSpeed.TabIndex = 124
        Me.txtOnSpeed.Text = "297"
        '
        'lblSpeed1
        '
        Me.lblSpeed1.Location = New System.Drawing.Point(371, 9)
        Me.lblSpeed1.Name = "lblSpeed1"
        Me.lblSpeed1.Size = New System.Drawing.Size(64, 20)
        Me.lblSpeed1.TabIndex = 123
        Me.lblSpeed1.Text = "Speed"
        Me.lblSpeed1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxDutyCycleUnits
        '
        Me.lblMaxDutyCycleUnits.Location = New System.Drawing.Point(355, 105)
        Me.lblMaxDutyCycleUnits.Name = "lblMaxDutyCycleUnits"
        Me.lblMaxDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblMaxDutyCycleUnits.TabIndex = 122
        Me.lblMaxDutyCycleUnits.Text = "%"
        Me.lblMaxDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDutyCycle
        '
        Me.txtMaxDutyCycle.Location = New System.Drawing.Point(291, 105)
        Me.txtMaxDutyCycle.Name = "txtMaxDutyCycle"
        Me.txtMaxDutyCycle.ReadOnly = True
        Me.txtMaxDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDutyCycle.TabIndex = 121
        Me.txtMaxDutyCycle.Text = "100"
        '
        'lblMaxDutyCycle
        '
        Me.lblMaxDutyCycle.Location = New System.Drawing.Point(260, 104)
        Me.lblMaxDutyCycle.Name = "lblMaxDutyCycle"
        Me.lblMaxDutyCycle.Size = New System.Drawing.Size(31, 20)
        Me.lblMaxDutyCycle.TabIndex = 120
        Me.lblMaxDutyCycle.Text = "Max"
        Me.lblMaxDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnDutyCycle
        '
        Me.txtOnDutyCycle.Location = New System.Drawing.Point(291, 81)
        Me.txtOnDutyCycle.Name = "txtOnDutyCycle"
        Me.txtOnDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDutyCycle.TabIndex = 119
        Me.txtOnDutyCycle.Text = "20"
        '
        'lblOnDutyCycle
        '
        Me.lblOnDutyCycle.Location = New System.Drawing.Point(260, 80)
        Me.lblOnDutyCycle.Name = "lblOnDutyCycle"
        Me.lblOnDutyCycle.Size = New System.Drawing.Size(31, 20)
        Me.lblOnDutyCycle.TabIndex = 118
        Me.lblOnDutyCycle.Text = "On"
        Me.lblOnDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxSpeed
        '
        Me.txtMaxSpeed.Location = New System.Drawing.Point(371, 105)
        Me.txtMaxSpeed.Name = "txtMaxSpeed"
        Me.txtMaxSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxSpeed.TabIndex = 126
        Me.txtMaxSpeed.Text = "1484"
        '
        'lblMaxSpeedUnits
        '
        Me.lblMaxSpeedUnits.Location = New System.Drawing.Point(435, 105)
        Me.lblMaxSpeedUnits.Name = "lblMaxSpeedUnits"
        Me.lblMaxSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblMaxSpeedUnits.TabIndex = 127
        Me.lblMaxSpeedUnits.Text = "RPM"
        Me.lblMaxSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PWMChart
        '
        Me.PWMChart.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.PWMChart.ControlPanelVisible = False
        Me.PWMChart.Inverted = False
        Me.PWMChart.LegendVisible = True
        Me.PWMChart.Location = New System.Drawing.Point(504, 6)
        Me.PWMChart.Name = "PWMChart"
        Me.PWMChart.Size = New System.Drawing.Size(240, 206)
        Me.PWMChart.TabIndex = 117
        Me.PWMChart.TabStop = False
        Me.PWMChart.Title = "Demand"
        Me.PWMChart.TitleVisible = False
        Me.PWMChart.Use3D = False
        Me.PWMChart.XAxisLabelRotation = 0
        Me.PWMChart.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.PWMChart.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.PWMChart.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.PWMChart.XAxisTitle = "Programmed Speed"
        Me.PWMChart.YAxisLabelRotation = 0
        Me.PWMChart.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.PWMChart.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.PWMChart.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.PWMChart.YAxisTitle = "Speed (RPM)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Slew Rate"
        Me.Label2.Visible = False
        '
        'lblRotDir
        '
        Me.lblRotDir.Location = New System.Drawing.Point(3, 35)
        Me.lblRotDir.Name = "lblRotDir"
        Me.lblRotDir.Size = New System.Drawing.Size(80, 14)
        Me.lblRotDir.TabIndex = 114
        Me.lblRotDir.Text = "Dir. of Rotation"
        '
        'lblSignalType
        '
        Me.lblSignalType.AutoSize = True
        Me.lblSignalType.Location = New System.Drawing.Point(3, 58)
        Me.lblSignalType.Name = "lblSignalType"
        Me.lblSignalType.Size = New System.Drawing.Size(63, 13)
        Me.lblSignalType.TabIndex = 112
        Me.lblSignalType.Text = "Signal Type"
        '
        'DiscreteChart
        '
        Me.DiscreteChart.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.DiscreteChart.ControlPanelVisible = False
        Me.DiscreteChart.Inverted = False
        Me.DiscreteChart.LegendVisible = True
        Me.DiscreteChart.Location = New System.Drawing.Point(9, 112)
        Me.DiscreteChart.Name = "DiscreteChart"
        Me.DiscreteChart.Size = New System.Drawing.Size(712, 245)
        Me.DiscreteChart.TabIndex = 110
        Me.DiscreteChart.TabStop = False
        Me.DiscreteChart.Title = "Demand"
        Me.DiscreteChart.TitleVisible = False
        Me.DiscreteChart.Use3D = False
        Me.DiscreteChart.Visible = False
        Me.DiscreteChart.XAxisLabelRotation = 0
        Me.DiscreteChart.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.DiscreteChart.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.DiscreteChart.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.DiscreteChart.XAxisTitle = "Programmed Speed"
        Me.DiscreteChart.YAxisLabelRotation = 0
        Me.DiscreteChart.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.DiscreteChart.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.DiscreteChart.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.DiscreteChart.YAxisTitle = "Speed (RPM)"
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.AutoClipboard = True
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.DragMode = C1.Win.C1FlexGrid.DragModeEnum.Automatic
        Me.tapsgrid.DropMode = C1.Win.C1FlexGrid.DropModeEnum.Manual
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(9, 33)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 4
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(712, 73)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 9
        '
        'lblNumTaps
        '
        Me.lblNumTaps.AutoSize = True
        Me.lblNumTaps.Location = New System.Drawing.Point(6, 9)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(59, 13)
        Me.lblNumTaps.TabIndex = 115
        Me.lblNumTaps.Text = "Num. Taps"
        '
        'tabMultipliers
        '
        Me.tabMultipliers.Controls.Add(Me.gbFeedbackCoefficients)
        Me.tabMultipliers.Controls.Add(Me.gbOutputChannel)
        Me.tabMultipliers.Controls.Add(Me.gbConstantAirflow)
        Me.tabMultipliers.Location = New System.Drawing.Point(4, 22)
        Me.tabMultipliers.Name = "tabMultipliers"
        Me.tabMultipliers.Size = New System.Drawing.Size(730, 366)
        Me.tabMultipliers.TabIndex = 2
        Me.tabMultipliers.Text = "Multipliers"
        Me.tabMultipliers.UseVisualStyleBackColor = True
        '
        'gbFeedbackCoefficients
        '
        Me.gbFeedbackCoefficients.Controls.Add(Me.TableLayoutPanel1)
        Me.gbFeedbackCoefficients.Controls.Add(Me.lblPresets)
        Me.gbFeedbackCoefficients.Location = New System.Drawing.Point(12, 14)
        Me.gbFeedbackCoefficients.Name = "gbFeedbackCoefficients"
        Me.gbFeedbackCoefficients.Size = New System.Drawing.Size(337, 112)
        Me.gbFeedbackCoefficients.TabIndex = 121
        Me.gbFeedbackCoefficients.TabStop = False
        Me.gbFeedbackCoefficients.Text = "Feedback Coefficients"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtDCoeff, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblP, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblD, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtICoeff, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPCoeff, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblI, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbPresets, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(66, 31)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 53.84615!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 46.15385!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(257, 65)
        Me.TableLayoutPanel1.TabIndex = 122
        '
        'txtDCoeff
        '
        Me.txtDCoeff.Location = New System.Drawing.Point(213, 38)
        Me.txtDCoeff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.txtDCoeff.MaxLength = 3
        Me.txtDCoeff.Name = "txtDCoeff"
        Me.txtDCoeff.Size = New System.Drawing.Size(36, 20)
        Me.txtDCoeff.TabIndex = 6
        Me.txtDCoeff.Tag = "D"
        '
        'lblP
        '
        Me.lblP.AutoSize = True
        Me.lblP.Location = New System.Drawing.Point(23, 41)
        Me.lblP.Margin = New System.Windows.Forms.Padding(23, 7, 3, 0)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(14, 13)
        Me.lblP.TabIndex = 1
        Me.lblP.Text = "P"
        '
        'lblD
        '
        Me.lblD.AutoSize = True
        Me.lblD.Location = New System.Drawing.Point(191, 41)
        Me.lblD.Margin = New System.Windows.Forms.Padding(23, 7, 3, 0)
        Me.lblD.Name = "lblD"
        Me.lblD.Size = New System.Drawing.Size(15, 13)
        Me.lblD.TabIndex = 3
        Me.lblD.Text = "D"
        '
        'txtICoeff
        '
        Me.txtICoeff.Location = New System.Drawing.Point(129, 38)
        Me.txtICoeff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.txtICoeff.MaxLength = 3
        Me.txtICoeff.Name = "txtICoeff"
        Me.txtICoeff.Size = New System.Drawing.Size(36, 20)
        Me.txtICoeff.TabIndex = 5
        Me.txtICoeff.Tag = "I"
        '
        'txtPCoeff
        '
        Me.txtPCoeff.Location = New System.Drawing.Point(45, 38)
        Me.txtPCoeff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.txtPCoeff.MaxLength = 3
        Me.txtPCoeff.Name = "txtPCoeff"
        Me.txtPCoeff.Size = New System.Drawing.Size(36, 20)
        Me.txtPCoeff.TabIndex = 4
        Me.txtPCoeff.Tag = "P"
        '
        'lblI
        '
        Me.lblI.AutoSize = True
        Me.lblI.Location = New System.Drawing.Point(107, 41)
        Me.lblI.Margin = New System.Windows.Forms.Padding(23, 7, 3, 0)
        Me.lblI.Name = "lblI"
        Me.lblI.Size = New System.Drawing.Size(10, 13)
        Me.lblI.TabIndex = 2
        Me.lblI.Text = "I"
        '
        'cmbPresets
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbPresets, 6)
        Me.cmbPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPresets.FormattingEnabled = True
        Me.cmbPresets.Items.AddRange(New Object() {"Normal loads, standard response", "Light loads, slow response", "Heavier loads, fast response", "Custom"})
        Me.cmbPresets.Location = New System.Drawing.Point(26, 5)
        Me.cmbPresets.Margin = New System.Windows.Forms.Padding(26, 5, 3, 3)
        Me.cmbPresets.Name = "cmbPresets"
        Me.cmbPresets.Size = New System.Drawing.Size(228, 21)
        Me.cmbPresets.TabIndex = 123
        '
        'lblPresets
        '
        Me.lblPresets.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.lblPresets.AutoSize = True
        Me.lblPresets.Location = New System.Drawing.Point(7, 40)
        Me.lblPresets.Name = "lblPresets"
        Me.lblPresets.Size = New System.Drawing.Size(42, 13)
        Me.lblPresets.TabIndex = 0
        Me.lblPresets.Text = "Presets"
        '
        'gbOutputChannel
        '
        Me.gbOutputChannel.Controls.Add(Me.lblReportSpeedOutput)
        Me.gbOutputChannel.Controls.Add(Me.cboReportSpeedOutput)
        Me.gbOutputChannel.Location = New System.Drawing.Point(12, 137)
        Me.gbOutputChannel.Name = "gbOutputChannel"
        Me.gbOutputChannel.Size = New System.Drawing.Size(337, 59)
        Me.gbOutputChannel.TabIndex = 121
        Me.gbOutputChannel.TabStop = False
        Me.gbOutputChannel.Text = "Output Channel"
        '
        'lblReportSpeedOutput
        '
        Me.lblReportSpeedOutput.AutoSize = True
        Me.lblReportSpeedOutput.Location = New System.Drawing.Point(15, 34)
        Me.lblReportSpeedOutput.Name = "lblReportSpeedOutput"
        Me.lblReportSpeedOutput.Size = New System.Drawing.Size(73, 13)
        Me.lblReportSpeedOutput.TabIndex = 119
        Me.lblReportSpeedOutput.Text = "Report Speed"
        '
        'gbConstantAirflow
        '
        Me.gbConstantAirflow.AutoSize = True
        Me.gbConstantAirflow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbConstantAirflow.Controls.Add(Me._constAirflowPnl)
        Me.gbConstantAirflow.Location = New System.Drawing.Point(355, 14)
        Me.gbConstantAirflow.Name = "gbConstantAirflow"
        Me.gbConstantAirflow.Size = New System.Drawing.Size(266, 196)
        Me.gbConstantAirflow.TabIndex = 120
        Me.gbConstantAirflow.TabStop = False
        Me.gbConstantAirflow.Text = "Constant Airflow"
        '
        '_constAirflowPnl
        '
        Me._constAirflowPnl.AutoSize = True
        Me._constAirflowPnl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._constAirflowPnl.Controls.Add(Me._minMaxAirflowPnl)
        Me._constAirflowPnl.Controls.Add(Me._constantsPnl)
        Me._constAirflowPnl.Controls.Add(Me.FlowLayoutPanel2)
        Me._constAirflowPnl.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me._constAirflowPnl.Location = New System.Drawing.Point(3, 16)
        Me._constAirflowPnl.Name = "_constAirflowPnl"
        Me._constAirflowPnl.Size = New System.Drawing.Size(257, 161)
        Me._constAirflowPnl.TabIndex = 0
        Me._constAirflowPnl.WrapContents = False
        '
        '_minMaxAirflowPnl
        '
        Me._minMaxAirflowPnl.AutoSize = True
        Me._minMaxAirflowPnl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._minMaxAirflowPnl.ColumnCount = 4
        Me._minMaxAirflowPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me._minMaxAirflowPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._minMaxAirflowPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me._minMaxAirflowPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me._minMaxAirflowPnl.Controls.Add(Me.lblMaxAirflow, 0, 0)
        Me._minMaxAirflowPnl.Controls.Add(Me.txtMaxAirflow, 1, 0)
        Me._minMaxAirflowPnl.Controls.Add(Me.lblMaxAirflowUnits, 2, 0)
        Me._minMaxAirflowPnl.Location = New System.Drawing.Point(3, 3)
        Me._minMaxAirflowPnl.Name = "_minMaxAirflowPnl"
        Me._minMaxAirflowPnl.RowCount = 1
        Me._minMaxAirflowPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._minMaxAirflowPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._minMaxAirflowPnl.Size = New System.Drawing.Size(251, 26)
        Me._minMaxAirflowPnl.TabIndex = 0
        '
        'lblMaxAirflow
        '
        Me.lblMaxAirflow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxAirflow.AutoSize = True
        Me.lblMaxAirflow.Location = New System.Drawing.Point(3, 6)
        Me.lblMaxAirflow.Name = "lblMaxAirflow"
        Me.lblMaxAirflow.Size = New System.Drawing.Size(61, 13)
        Me.lblMaxAirflow.TabIndex = 0
        Me.lblMaxAirflow.Text = "Max Airflow"
        '
        'txtMaxAirflow
        '
        Me.txtMaxAirflow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMaxAirflow.Location = New System.Drawing.Point(77, 3)
        Me.txtMaxAirflow.Name = "txtMaxAirflow"
        Me.txtMaxAirflow.Size = New System.Drawing.Size(60, 20)
        Me.txtMaxAirflow.TabIndex = 1
        '
        'lblMaxAirflowUnits
        '
        Me.lblMaxAirflowUnits.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMaxAirflowUnits.AutoSize = True
        Me.lblMaxAirflowUnits.Location = New System.Drawing.Point(143, 6)
        Me.lblMaxAirflowUnits.Name = "lblMaxAirflowUnits"
        Me.lblMaxAirflowUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblMaxAirflowUnits.TabIndex = 6
        Me.lblMaxAirflowUnits.Text = "CFM"
        '
        '_constantsPnl
        '
        Me._constantsPnl.AutoSize = True
        Me._constantsPnl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._constantsPnl.Controls.Add(Me.gbAirflowConstants)
        Me._constantsPnl.Location = New System.Drawing.Point(3, 35)
        Me._constantsPnl.Name = "_constantsPnl"
        Me._constantsPnl.Size = New System.Drawing.Size(250, 88)
        Me._constantsPnl.TabIndex = 6
        Me._constantsPnl.WrapContents = False
        '
        'gbAirflowConstants
        '
        Me.gbAirflowConstants.Controls.Add(Me.ctlAirflowConstants)
        Me.gbAirflowConstants.Location = New System.Drawing.Point(3, 3)
        Me.gbAirflowConstants.Name = "gbAirflowConstants"
        Me.gbAirflowConstants.Size = New System.Drawing.Size(244, 82)
        Me.gbAirflowConstants.TabIndex = 6
        Me.gbAirflowConstants.TabStop = False
        Me.gbAirflowConstants.Text = "Airflow Constants"
        '
        'ctlAirflowConstants
        '
        Me.ctlAirflowConstants.ConstantA1 = 0R
        Me.ctlAirflowConstants.ConstantA2 = 0R
        Me.ctlAirflowConstants.ConstantA3 = 0R
        Me.ctlAirflowConstants.ConstantA4 = 0R
        Me.ctlAirflowConstants.ctlEnabled = True
        Me.ctlAirflowConstants.Location = New System.Drawing.Point(6, 19)
        Me.ctlAirflowConstants.Name = "ctlAirflowConstants"
        Me.ctlAirflowConstants.ProductType = ECM_Objects.UserMemory.ProductTypes.Buffalo
        Me.ctlAirflowConstants.Size = New System.Drawing.Size(232, 56)
        Me.ctlAirflowConstants.TabIndex = 1
        Me.ctlAirflowConstants.TabStop = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.btnCopyConstants)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnPasteConstants)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 129)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(247, 29)
        Me.FlowLayoutPanel2.TabIndex = 8
        '
        'btnCopyConstants
        '
        Me.btnCopyConstants.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyConstants.Location = New System.Drawing.Point(3, 3)
        Me.btnCopyConstants.Name = "btnCopyConstants"
        Me.btnCopyConstants.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnCopyConstants.Size = New System.Drawing.Size(125, 23)
        Me.btnCopyConstants.TabIndex = 3
        Me.btnCopyConstants.Text = "Copy Constants"
        Me.btnCopyConstants.UseVisualStyleBackColor = True
        '
        'btnPasteConstants
        '
        Me.btnPasteConstants.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPasteConstants.Location = New System.Drawing.Point(134, 3)
        Me.btnPasteConstants.Name = "btnPasteConstants"
        Me.btnPasteConstants.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnPasteConstants.Size = New System.Drawing.Size(104, 23)
        Me.btnPasteConstants.TabIndex = 2
        Me.btnPasteConstants.Text = "Paste Constants"
        Me.btnPasteConstants.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPasteConstants.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(244, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel1.TabIndex = 10
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(634, 124)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(110, 35)
        Me.TextBox1.TabIndex = 108
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "* Read motor to display" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   Motor Stats"
        '
        'lblRegulationMode
        '
        Me.lblRegulationMode.Location = New System.Drawing.Point(3, 42)
        Me.lblRegulationMode.Name = "lblRegulationMode"
        Me.lblRegulationMode.Size = New System.Drawing.Size(101, 17)
        Me.lblRegulationMode.TabIndex = 121
        Me.lblRegulationMode.Text = "Regulation Mode"
        '
        'tabOptionsDisplay
        '
        Me.tabOptionsDisplay.Controls.Add(Me.tabDiscrete)
        Me.tabOptionsDisplay.Controls.Add(Me.tabPWM)
        Me.tabOptionsDisplay.Controls.Add(Me.tabMultipliers)
        Me.tabOptionsDisplay.Location = New System.Drawing.Point(6, 191)
        Me.tabOptionsDisplay.Margin = New System.Windows.Forms.Padding(1)
        Me.tabOptionsDisplay.Name = "tabOptionsDisplay"
        Me.tabOptionsDisplay.SelectedIndex = 0
        Me.tabOptionsDisplay.Size = New System.Drawing.Size(738, 392)
        Me.tabOptionsDisplay.TabIndex = 123
        '
        'tabDiscrete
        '
        Me.tabDiscrete.BackColor = System.Drawing.SystemColors.Control
        Me.tabDiscrete.Controls.Add(Me.DiscreteChart)
        Me.tabDiscrete.Controls.Add(Me.tapsgrid)
        Me.tabDiscrete.Controls.Add(Me.lblNumTaps)
        Me.tabDiscrete.Controls.Add(Me.cboNumTaps)
        Me.tabDiscrete.Location = New System.Drawing.Point(4, 22)
        Me.tabDiscrete.Name = "tabDiscrete"
        Me.tabDiscrete.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDiscrete.Size = New System.Drawing.Size(730, 366)
        Me.tabDiscrete.TabIndex = 0
        Me.tabDiscrete.Text = "Discrete"
        '
        'tabPWM
        '
        Me.tabPWM.BackColor = System.Drawing.SystemColors.Control
        Me.tabPWM.Controls.Add(Me.chkMotorOff)
        Me.tabPWM.Controls.Add(Me.lblOffSpeedUnits)
        Me.tabPWM.Controls.Add(Me.txtOffSpeed)
        Me.tabPWM.Controls.Add(Me.lblOffDCUnits)
        Me.tabPWM.Controls.Add(Me.txtOffDC)
        Me.tabPWM.Controls.Add(Me.lblOffDC)
        Me.tabPWM.Controls.Add(Me.chkInvertedSignal)
        Me.tabPWM.Controls.Add(Me.lblOnDutyCycleUnits)
        Me.tabPWM.Controls.Add(Me.lblMinSpeedUnits)
        Me.tabPWM.Controls.Add(Me.txtMinSpeed)
        Me.tabPWM.Controls.Add(Me.lblMinDutyCycleUnits)
        Me.tabPWM.Controls.Add(Me.txtMinDutyCycle)
        Me.tabPWM.Controls.Add(Me.lblMinDutyCycle)
        Me.tabPWM.Controls.Add(Me.lblDutyCycle1)
        Me.tabPWM.Controls.Add(Me.lblOnSpeedUnits)
        Me.tabPWM.Controls.Add(Me.txtOnSpeed)
        Me.tabPWM.Controls.Add(Me.lblSpeed1)
        Me.tabPWM.Controls.Add(Me.lblMaxDutyCycleUnits)
        Me.tabPWM.Controls.Add(Me.txtMaxDutyCycle)
        Me.tabPWM.Controls.Add(Me.lblMaxDutyCycle)
        Me.tabPWM.Controls.Add(Me.txtOnDutyCycle)
        Me.tabPWM.Controls.Add(Me.lblOnDutyCycle)
        Me.tabPWM.Controls.Add(Me.txtMaxSpeed)
        Me.tabPWM.Controls.Add(Me.lblMaxSpeedUnits)
        Me.tabPWM.Controls.Add(Me.PWMChart)
        Me.tabPWM.Controls.Add(Me.Label2)
        Me.tabPWM.Controls.Add(Me.cboVspdSlewRate)
        Me.tabPWM.Controls.Add(Me.lblRotDir)
        Me.tabPWM.Controls.Add(Me.cboPWMRotDir)
        Me.tabPWM.Controls.Add(Me.lblSignalType)
        Me.tabPWM.Controls.Add(Me.cboSignalType)
        Me.tabPWM.Location = New System.Drawing.Point(4, 22)
        Me.tabPWM.Name = "tabPWM"
        Me.tabPWM.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPWM.Size = New System.Drawing.Size(730, 366)
        Me.tabPWM.TabIndex = 1
        Me.tabPWM.Text = "PWM"
        '
        'gbMotorStats
        '
        Me.gbMotorStats.Controls.Add(Me.lblMaxTorque)
        Me.gbMotorStats.Controls.Add(Me.txtHP)
        Me.gbMotorStats.Controls.Add(Me.lblHP)
        Me.gbMotorStats.Controls.Add(Me.txtMaxTorque)
        Me.gbMotorStats.Controls.Add(Me.txtSpeed)
        Me.gbMotorStats.Controls.Add(Me.lblSpeed)
        Me.gbMotorStats.Location = New System.Drawing.Point(482, 9)
        Me.gbMotorStats.Name = "gbMotorStats"
        Me.gbMotorStats.Size = New System.Drawing.Size(146, 94)
        Me.gbMotorStats.TabIndex = 100
        Me.gbMotorStats.TabStop = False
        Me.gbMotorStats.Text = "Motor Stats *"
        '
        'lblMaxTorque
        '
        Me.lblMaxTorque.AutoSize = True
        Me.lblMaxTorque.Location = New System.Drawing.Point(6, 17)
        Me.lblMaxTorque.Name = "lblMaxTorque"
        Me.lblMaxTorque.Size = New System.Drawing.Size(64, 13)
        Me.lblMaxTorque.TabIndex = 101
        Me.lblMaxTorque.Text = "Max Torque"
        '
        'txtHP
        '
        Me.txtHP.Location = New System.Drawing.Point(77, 66)
        Me.txtHP.Name = "txtHP"
        Me.txtHP.ReadOnly = True
        Me.txtHP.Size = New System.Drawing.Size(63, 20)
        Me.txtHP.TabIndex = 106
        Me.txtHP.TabStop = False
        Me.txtHP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHP.WordWrap = False
        '
        'lblHP
        '
        Me.lblHP.AutoSize = True
        Me.lblHP.Location = New System.Drawing.Point(48, 69)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(22, 13)
        Me.lblHP.TabIndex = 105
        Me.lblHP.Text = "HP"
        '
        'txtMaxTorque
        '
        Me.txtMaxTorque.Location = New System.Drawing.Point(77, 14)
        Me.txtMaxTorque.Name = "txtMaxTorque"
        Me.txtMaxTorque.ReadOnly = True
        Me.txtMaxTorque.Size = New System.Drawing.Size(63, 20)
        Me.txtMaxTorque.TabIndex = 102
        Me.txtMaxTorque.TabStop = False
        Me.txtMaxTorque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaxTorque.WordWrap = False
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(77, 40)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.ReadOnly = True
        Me.txtSpeed.Size = New System.Drawing.Size(63, 20)
        Me.txtSpeed.TabIndex = 104
        Me.txtSpeed.TabStop = False
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSpeed.WordWrap = False
        '
        'lblSpeed
        '
        Me.lblSpeed.AutoSize = True
        Me.lblSpeed.Location = New System.Drawing.Point(32, 44)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(38, 13)
        Me.lblSpeed.TabIndex = 103
        Me.lblSpeed.Text = "Speed"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(647, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 107
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(634, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 80
        Me.PictureBox1.TabStop = False
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(3, 92)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(80, 14)
        Me.lblPgmVolts.TabIndex = 113
        Me.lblPgmVolts.Text = "Voltage"
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(6, 587)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(738, 83)
        Me.txtHelp.TabIndex = 109
        Me.txtHelp.TabStop = False
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(3, 18)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(93, 14)
        Me.lblMode.TabIndex = 111
        Me.lblMode.Text = "Operating Mode"
        '
        'lblOffSlew
        '
        Me.lblOffSlew.Location = New System.Drawing.Point(291, 42)
        Me.lblOffSlew.Name = "lblOffSlew"
        Me.lblOffSlew.Size = New System.Drawing.Size(80, 14)
        Me.lblOffSlew.TabIndex = 117
        Me.lblOffSlew.Text = "Off Slew"
        Me.lblOffSlew.Visible = False
        '
        'lblOnSlew
        '
        Me.lblOnSlew.Location = New System.Drawing.Point(291, 19)
        Me.lblOnSlew.Name = "lblOnSlew"
        Me.lblOnSlew.Size = New System.Drawing.Size(80, 14)
        Me.lblOnSlew.TabIndex = 116
        Me.lblOnSlew.Text = "On Slew"
        Me.lblOnSlew.Visible = False
        '
        'lblMaxOffDelay
        '
        Me.lblMaxOffDelay.Location = New System.Drawing.Point(291, 63)
        Me.lblMaxOffDelay.Name = "lblMaxOffDelay"
        Me.lblMaxOffDelay.Size = New System.Drawing.Size(80, 14)
        Me.lblMaxOffDelay.TabIndex = 118
        Me.lblMaxOffDelay.Text = "Max. Off Delay"
        Me.lblMaxOffDelay.Visible = False
        '
        'Customer_Configuration_SyMAX_i56
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.tabOptionsDisplay)
        Me.Controls.Add(Me.cboRegulationMode)
        Me.Controls.Add(Me.lblRegulationMode)
        Me.Controls.Add(Me.chkEnableAnalogInversion)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.gbMotorStats)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.txtOffSlew)
        Me.Controls.Add(Me.lblOffSlew)
        Me.Controls.Add(Me.txtOnSlew)
        Me.Controls.Add(Me.lblOnSlew)
        Me.Controls.Add(Me.txtMaxOffDelay)
        Me.Controls.Add(Me.lblMaxOffDelay)
        Me.Name = "Customer_Configuration_SyMAX_i56"
        Me.Size = New System.Drawing.Size(748, 736)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMultipliers.ResumeLayout(False)
        Me.tabMultipliers.PerformLayout()
        Me.gbFeedbackCoefficients.ResumeLayout(False)
        Me.gbFeedbackCoefficients.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.gbOutputChannel.ResumeLayout(False)
        Me.gbOutputChannel.PerformLayout()
        Me.gbConstantAirflow.ResumeLayout(False)
        Me.gbConstantAirflow.PerformLayout()
        Me._constAirflowPnl.ResumeLayout(False)
        Me._constAirflowPnl.PerformLayout()
        Me._minMaxAirflowPnl.ResumeLayout(False)
        Me._minMaxAirflowPnl.PerformLayout()
        Me._constantsPnl.ResumeLayout(False)
        Me.gbAirflowConstants.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.tabOptionsDisplay.ResumeLayout(False)
        Me.tabDiscrete.ResumeLayout(False)
        Me.tabDiscrete.PerformLayout()
        Me.tabPWM.ResumeLayout(False)
        Me.tabPWM.PerformLayout()
        Me.gbMotorStats.ResumeLayout(False)
        Me.gbMotorStats.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
