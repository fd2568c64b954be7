Partial Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

    'NOTE: The following procedure is required by the component designer
    'You may modify it using the component designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_Endura_Pro))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cboRotDir = New System.Windows.Forms.ComboBox()
        Me.lblRotDir = New System.Windows.Forms.Label()
        Me.lblHP = New System.Windows.Forms.Label()
        Me.cboHP = New System.Windows.Forms.ComboBox()
        Me.lblInputType = New System.Windows.Forms.Label()
        Me.cboInputType = New System.Windows.Forms.ComboBox()
        Me.lblOutputType = New System.Windows.Forms.Label()
        Me.cboOutputType = New System.Windows.Forms.ComboBox()
        Me.lblNumTaps = New System.Windows.Forms.Label()
        Me.cboNumTaps = New System.Windows.Forms.ComboBox()
        Me.gbTqPref = New System.Windows.Forms.GroupBox()
        Me.rbSpecPct = New System.Windows.Forms.RadioButton()
        Me.rbSpecTq = New System.Windows.Forms.RadioButton()
        Me.lblMaxOffDelay = New System.Windows.Forms.Label()
        Me.txtMaxOffDelay = New System.Windows.Forms.TextBox()
        Me.txtOnSlew = New System.Windows.Forms.TextBox()
        Me.lblOnSlew = New System.Windows.Forms.Label()
        Me.txtOffSlew = New System.Windows.Forms.TextBox()
        Me.lblOffSlew = New System.Windows.Forms.Label()
        Me.lblInTypeExpl = New System.Windows.Forms.Label()
        Me.lblOutTypeExpl = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox()
        Me.cboBraking = New System.Windows.Forms.ComboBox()
        Me.cboReportSpeedOutput = New System.Windows.Forms.ComboBox()
        Me.cboLowSpdLim = New System.Windows.Forms.ComboBox()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.lblBraking = New System.Windows.Forms.Label()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblLowSpdLim = New System.Windows.Forms.Label()
        Me._tabsCtl = New System.Windows.Forms.TabControl()
        Me._tabVariable = New System.Windows.Forms.TabPage()
        Me.lblLBDCUnitsOn = New System.Windows.Forms.Label()
        Me.lblLBSpeedUnitsOn = New System.Windows.Forms.Label()
        Me.txtOnDemand = New System.Windows.Forms.TextBox()
        Me.txtOnDC = New System.Windows.Forms.TextBox()
        Me.lblOnDC = New System.Windows.Forms.Label()
        Me.Ctl_Chart_2D1 = New Ctl_Chart_2D()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLBSpeedUnitsOff = New System.Windows.Forms.Label()
        Me.txtOffSpeed = New System.Windows.Forms.TextBox()
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label()
        Me.txtOffDC = New System.Windows.Forms.TextBox()
        Me.lblOffDC = New System.Windows.Forms.Label()
        Me.lblDutyCycle1 = New System.Windows.Forms.Label()
        Me.lblLBSpeedUnits1 = New System.Windows.Forms.Label()
        Me.txtMinDemand = New System.Windows.Forms.TextBox()
        Me.lblDemand = New System.Windows.Forms.Label()
        Me.lblUBDCUnits1 = New System.Windows.Forms.Label()
        Me.txtMaxDC = New System.Windows.Forms.TextBox()
        Me.lblUB1 = New System.Windows.Forms.Label()
        Me.txtMinDC = New System.Windows.Forms.TextBox()
        Me.lblLB1 = New System.Windows.Forms.Label()
        Me.txtMaxDemand = New System.Windows.Forms.TextBox()
        Me.lblUBSpeedUnits1 = New System.Windows.Forms.Label()
        Me._tabDescrete = New System.Windows.Forms.TabPage()
        Me.ChartDemand = New Ctl_Chart_2D()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTqPref.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabsCtl.SuspendLayout()
        Me._tabVariable.SuspendLayout()
        Me._tabDescrete.SuspendLayout()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(4, 5)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 8
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(950, 180)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 7
        '
        'cboRotDir
        '
        Me.cboRotDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRotDir.Items.AddRange(New Object() {"CCW", "CW"})
        Me.cboRotDir.Location = New System.Drawing.Point(150, 160)
        Me.cboRotDir.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboRotDir.Name = "cboRotDir"
        Me.cboRotDir.Size = New System.Drawing.Size(196, 28)
        Me.cboRotDir.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboRotDir, "Choose direction as clockwise or counter-clockwise, viewing the motor from the c" & _
                "ontrol end (opposite the shaft end).")
        '
        'lblRotDir
        '
        Me.lblRotDir.Location = New System.Drawing.Point(6, 165)
        Me.lblRotDir.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRotDir.Name = "lblRotDir"
        Me.lblRotDir.Size = New System.Drawing.Size(120, 21)
        Me.lblRotDir.TabIndex = 10
        Me.lblRotDir.Text = "Dir. of Rotation"
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(6, 91)
        Me.lblHP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(120, 21)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/3 (Up to 1200 RPM)", "1/3 (Up to 1800 RPM)", "1/2 (Up to 1200 RPM)", "1/2 (Up to 1800 RPM)", "3/4 (Up to 1200 RPM)", "1 (Up to 1200 RPM)"})
        Me.cboHP.Location = New System.Drawing.Point(150, 86)
        Me.cboHP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(196, 28)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblInputType
        '
        Me.lblInputType.Location = New System.Drawing.Point(6, 201)
        Me.lblInputType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInputType.Name = "lblInputType"
        Me.lblInputType.Size = New System.Drawing.Size(120, 21)
        Me.lblInputType.TabIndex = 11
        Me.lblInputType.Text = "Input Type"
        '
        'cboInputType
        '
        Me.cboInputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputType.Items.AddRange(New Object() {"DC", "AC"})
        Me.cboInputType.Location = New System.Drawing.Point(150, 198)
        Me.cboInputType.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboInputType.Name = "cboInputType"
        Me.cboInputType.Size = New System.Drawing.Size(196, 28)
        Me.cboInputType.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cboInputType, "Select input control type: 24VAC or 15-23VDC.")
        '
        'lblOutputType
        '
        Me.lblOutputType.Location = New System.Drawing.Point(360, 18)
        Me.lblOutputType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(120, 21)
        Me.lblOutputType.TabIndex = 12
        Me.lblOutputType.Text = "Output Type"
        '
        'cboOutputType
        '
        Me.cboOutputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputType.Items.AddRange(New Object() {"None", "T4 Out, T5 12v"})
        Me.cboOutputType.Location = New System.Drawing.Point(486, 12)
        Me.cboOutputType.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboOutputType.Name = "cboOutputType"
        Me.cboOutputType.Size = New System.Drawing.Size(196, 28)
        Me.cboOutputType.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cboOutputType, "Select if T4 is desired as an output.  12VDC is required on T5 for T4 to function" & _
                " as an output.")
        Me.cboOutputType.Visible = False
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(6, 128)
        Me.lblNumTaps.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(120, 21)
        Me.lblNumTaps.TabIndex = 9
        Me.lblNumTaps.Text = "Num. Taps"
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cboNumTaps.Location = New System.Drawing.Point(150, 122)
        Me.cboNumTaps.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(196, 28)
        Me.cboNumTaps.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        '
        'gbTqPref
        '
        Me.gbTqPref.Controls.Add(Me.rbSpecPct)
        Me.gbTqPref.Controls.Add(Me.rbSpecTq)
        Me.gbTqPref.Location = New System.Drawing.Point(684, 99)
        Me.gbTqPref.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbTqPref.Name = "gbTqPref"
        Me.gbTqPref.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbTqPref.Size = New System.Drawing.Size(210, 141)
        Me.gbTqPref.TabIndex = 7
        Me.gbTqPref.TabStop = False
        Me.gbTqPref.Text = "Torque Preference"
        '
        'rbSpecPct
        '
        Me.rbSpecPct.Location = New System.Drawing.Point(24, 74)
        Me.rbSpecPct.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbSpecPct.Name = "rbSpecPct"
        Me.rbSpecPct.Size = New System.Drawing.Size(162, 55)
        Me.rbSpecPct.TabIndex = 1
        Me.rbSpecPct.Text = "Specify Percent of Full Output"
        '
        'rbSpecTq
        '
        Me.rbSpecTq.Location = New System.Drawing.Point(24, 31)
        Me.rbSpecTq.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rbSpecTq.Name = "rbSpecTq"
        Me.rbSpecTq.Size = New System.Drawing.Size(162, 31)
        Me.rbSpecTq.TabIndex = 0
        Me.rbSpecTq.Text = "Specify Torque"
        '
        'lblMaxOffDelay
        '
        Me.lblMaxOffDelay.Location = New System.Drawing.Point(360, 128)
        Me.lblMaxOffDelay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMaxOffDelay.Name = "lblMaxOffDelay"
        Me.lblMaxOffDelay.Size = New System.Drawing.Size(120, 21)
        Me.lblMaxOffDelay.TabIndex = 13
        Me.lblMaxOffDelay.Text = "Max. Off Delay"
        '
        'txtMaxOffDelay
        '
        Me.txtMaxOffDelay.Enabled = False
        Me.txtMaxOffDelay.Location = New System.Drawing.Point(486, 122)
        Me.txtMaxOffDelay.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtMaxOffDelay.Name = "txtMaxOffDelay"
        Me.txtMaxOffDelay.Size = New System.Drawing.Size(142, 26)
        Me.txtMaxOffDelay.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtMaxOffDelay, "Maximum off delay is the largest length of time allowed for any given tap's off d" & _
                "elay.")
        '
        'txtOnSlew
        '
        Me.txtOnSlew.Enabled = False
        Me.txtOnSlew.Location = New System.Drawing.Point(486, 49)
        Me.txtOnSlew.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtOnSlew.Name = "txtOnSlew"
        Me.txtOnSlew.Size = New System.Drawing.Size(142, 26)
        Me.txtOnSlew.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtOnSlew, "On slew is the time the motor takes to ramp up to full torque.")
        Me.txtOnSlew.Visible = False
        '
        'lblOnSlew
        '
        Me.lblOnSlew.Location = New System.Drawing.Point(360, 54)
        Me.lblOnSlew.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOnSlew.Name = "lblOnSlew"
        Me.lblOnSlew.Size = New System.Drawing.Size(120, 21)
        Me.lblOnSlew.TabIndex = 15
        Me.lblOnSlew.Text = "On Slew"
        Me.lblOnSlew.Visible = False
        '
        'txtOffSlew
        '
        Me.txtOffSlew.Enabled = False
        Me.txtOffSlew.Location = New System.Drawing.Point(486, 86)
        Me.txtOffSlew.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtOffSlew.Name = "txtOffSlew"
        Me.txtOffSlew.Size = New System.Drawing.Size(142, 26)
        Me.txtOffSlew.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtOffSlew, "Off slew is the time the motor takes to ramp down from full torque.")
        Me.txtOffSlew.Visible = False
        '
        'lblOffSlew
        '
        Me.lblOffSlew.Location = New System.Drawing.Point(360, 91)
        Me.lblOffSlew.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOffSlew.Name = "lblOffSlew"
        Me.lblOffSlew.Size = New System.Drawing.Size(120, 21)
        Me.lblOffSlew.TabIndex = 17
        Me.lblOffSlew.Text = "Off Slew"
        Me.lblOffSlew.Visible = False
        '
        'lblInTypeExpl
        '
        Me.lblInTypeExpl.Location = New System.Drawing.Point(354, 200)
        Me.lblInTypeExpl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInTypeExpl.Name = "lblInTypeExpl"
        Me.lblInTypeExpl.Size = New System.Drawing.Size(324, 25)
        Me.lblInTypeExpl.TabIndex = 18
        Me.lblInTypeExpl.Text = "To re-enable input type, select fewer taps."
        Me.lblInTypeExpl.Visible = False
        '
        'lblOutTypeExpl
        '
        Me.lblOutTypeExpl.Location = New System.Drawing.Point(690, 12)
        Me.lblOutTypeExpl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutTypeExpl.Name = "lblOutTypeExpl"
        Me.lblOutTypeExpl.Size = New System.Drawing.Size(204, 61)
        Me.lblOutTypeExpl.TabIndex = 19
        Me.lblOutTypeExpl.Text = "To re-enable output type, reduce num. of taps or select AC input."
        Me.lblOutTypeExpl.Visible = False
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(6, 18)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(120, 21)
        Me.lblMode.TabIndex = 21
        Me.lblMode.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"Discrete Speeds", "Variable Speed"})
        Me.cboMode.Location = New System.Drawing.Point(150, 12)
        Me.cboMode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(196, 28)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable" & _
                " Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(11, 315)
        Me.txtHelp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(892, 115)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"115v", "230v", "277v", "460v"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(150, 49)
        Me.cboPgmVolts.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(196, 28)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'cboBraking
        '
        Me.cboBraking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBraking.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboBraking.Location = New System.Drawing.Point(150, 234)
        Me.cboBraking.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboBraking.Name = "cboBraking"
        Me.cboBraking.Size = New System.Drawing.Size(196, 28)
        Me.cboBraking.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cboBraking, "Select braking option.")
        '
        'cboReportSpeedOutput
        '
        Me.cboReportSpeedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportSpeedOutput.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboReportSpeedOutput.Location = New System.Drawing.Point(522, 234)
        Me.cboReportSpeedOutput.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboReportSpeedOutput.Name = "cboReportSpeedOutput"
        Me.cboReportSpeedOutput.Size = New System.Drawing.Size(196, 28)
        Me.cboReportSpeedOutput.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.cboReportSpeedOutput, "Select whether to report the speed when running in PWM mode.")
        Me.cboReportSpeedOutput.Visible = False
        '
        'cboLowSpdLim
        '
        Me.cboLowSpdLim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLowSpdLim.Items.AddRange(New Object() {"400 RPM", "600 RPM"})
        Me.cboLowSpdLim.Location = New System.Drawing.Point(150, 271)
        Me.cboLowSpdLim.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboLowSpdLim.Name = "cboLowSpdLim"
        Me.cboLowSpdLim.Size = New System.Drawing.Size(196, 28)
        Me.cboLowSpdLim.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.cboLowSpdLim, "Select braking option.")
        Me.cboLowSpdLim.Visible = False
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(6, 54)
        Me.lblPgmVolts.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(120, 21)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        'lblBraking
        '
        Me.lblBraking.Location = New System.Drawing.Point(6, 239)
        Me.lblBraking.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBraking.Name = "lblBraking"
        Me.lblBraking.Size = New System.Drawing.Size(132, 21)
        Me.lblBraking.TabIndex = 25
        Me.lblBraking.Text = "Braking Enabled"
        '
        'lblReportSpeedOutput
        '
        Me.lblReportSpeedOutput.Location = New System.Drawing.Point(354, 240)
        Me.lblReportSpeedOutput.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblReportSpeedOutput.Name = "lblReportSpeedOutput"
        Me.lblReportSpeedOutput.Size = New System.Drawing.Size(168, 21)
        Me.lblReportSpeedOutput.TabIndex = 27
        Me.lblReportSpeedOutput.Text = "Report Speed Output"
        Me.lblReportSpeedOutput.Visible = False
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(1081, 160)
        Me.lblMotorType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(126, 25)
        Me.lblMotorType.TabIndex = 81
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1062, 12)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(165, 135)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 80
        Me.PictureBox1.TabStop = False
        '
        'lblLowSpdLim
        '
        Me.lblLowSpdLim.Location = New System.Drawing.Point(6, 275)
        Me.lblLowSpdLim.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLowSpdLim.Name = "lblLowSpdLim"
        Me.lblLowSpdLim.Size = New System.Drawing.Size(132, 21)
        Me.lblLowSpdLim.TabIndex = 83
        Me.lblLowSpdLim.Text = "Low Speed Limit"
        Me.lblLowSpdLim.Visible = False
        '
        '_tabsCtl
        '
        Me._tabsCtl.Controls.Add(Me._tabVariable)
        Me._tabsCtl.Controls.Add(Me._tabDescrete)
        Me._tabsCtl.Location = New System.Drawing.Point(8, 439)
        Me._tabsCtl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabsCtl.Name = "_tabsCtl"
        Me._tabsCtl.SelectedIndex = 0
        Me._tabsCtl.Size = New System.Drawing.Size(1372, 670)
        Me._tabsCtl.TabIndex = 85
        '
        '_tabVariable
        '
        Me._tabVariable.Controls.Add(Me.lblLBDCUnitsOn)
        Me._tabVariable.Controls.Add(Me.lblLBSpeedUnitsOn)
        Me._tabVariable.Controls.Add(Me.txtOnDemand)
        Me._tabVariable.Controls.Add(Me.txtOnDC)
        Me._tabVariable.Controls.Add(Me.lblOnDC)
        Me._tabVariable.Controls.Add(Me.Ctl_Chart_2D1)
        Me._tabVariable.Controls.Add(Me.Label1)
        Me._tabVariable.Controls.Add(Me.lblLBSpeedUnitsOff)
        Me._tabVariable.Controls.Add(Me.txtOffSpeed)
        Me._tabVariable.Controls.Add(Me.lblLBDCUnitsOff)
        Me._tabVariable.Controls.Add(Me.txtOffDC)
        Me._tabVariable.Controls.Add(Me.lblOffDC)
        Me._tabVariable.Controls.Add(Me.lblDutyCycle1)
        Me._tabVariable.Controls.Add(Me.lblLBSpeedUnits1)
        Me._tabVariable.Controls.Add(Me.txtMinDemand)
        Me._tabVariable.Controls.Add(Me.lblDemand)
        Me._tabVariable.Controls.Add(Me.lblUBDCUnits1)
        Me._tabVariable.Controls.Add(Me.txtMaxDC)
        Me._tabVariable.Controls.Add(Me.lblUB1)
        Me._tabVariable.Controls.Add(Me.txtMinDC)
        Me._tabVariable.Controls.Add(Me.lblLB1)
        Me._tabVariable.Controls.Add(Me.txtMaxDemand)
        Me._tabVariable.Controls.Add(Me.lblUBSpeedUnits1)
        Me._tabVariable.Location = New System.Drawing.Point(4, 29)
        Me._tabVariable.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me._tabVariable.Name = "_tabVariable"
        Me._tabVariable.Size = New System.Drawing.Size(1364, 637)
        Me._tabVariable.TabIndex = 0
        Me._tabVariable.Text = "PWM Signal"
        Me._tabVariable.UseVisualStyleBackColor = True
        '
        'lblLBDCUnitsOn
        '
        Me.lblLBDCUnitsOn.Location = New System.Drawing.Point(218, 159)
        Me.lblLBDCUnitsOn.Name = "lblLBDCUnitsOn"
        Me.lblLBDCUnitsOn.Size = New System.Drawing.Size(34, 25)
        Me.lblLBDCUnitsOn.TabIndex = 112
        Me.lblLBDCUnitsOn.Text = "%"
        Me.lblLBDCUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnitsOn
        '
        Me.lblLBSpeedUnitsOn.AutoSize = True
        Me.lblLBSpeedUnitsOn.Location = New System.Drawing.Point(331, 159)
        Me.lblLBSpeedUnitsOn.Name = "lblLBSpeedUnitsOn"
        Me.lblLBSpeedUnitsOn.Size = New System.Drawing.Size(46, 20)
        Me.lblLBSpeedUnitsOn.TabIndex = 111
        Me.lblLBSpeedUnitsOn.Text = "Units"
        Me.lblLBSpeedUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnDemand
        '
        Me.txtOnDemand.Location = New System.Drawing.Point(259, 159)
        Me.txtOnDemand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOnDemand.Name = "txtOnDemand"
        Me.txtOnDemand.ReadOnly = True
        Me.txtOnDemand.Size = New System.Drawing.Size(72, 26)
        Me.txtOnDemand.TabIndex = 110
        Me.txtOnDemand.TabStop = False
        Me.txtOnDemand.Text = "600"
        '
        'txtOnDC
        '
        Me.txtOnDC.Location = New System.Drawing.Point(141, 159)
        Me.txtOnDC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOnDC.Name = "txtOnDC"
        Me.txtOnDC.Size = New System.Drawing.Size(72, 26)
        Me.txtOnDC.TabIndex = 109
        Me.txtOnDC.Text = "20"
        '
        'lblOnDC
        '
        Me.lblOnDC.Location = New System.Drawing.Point(30, 159)
        Me.lblOnDC.Name = "lblOnDC"
        Me.lblOnDC.Size = New System.Drawing.Size(108, 25)
        Me.lblOnDC.TabIndex = 108
        Me.lblOnDC.Text = "On"
        Me.lblOnDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ctl_Chart_2D1
        '
        Me.Ctl_Chart_2D1.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        Me.Ctl_Chart_2D1.ControlPanelVisible = False
        Me.Ctl_Chart_2D1.Inverted = False
        Me.Ctl_Chart_2D1.LegendVisible = True
        Me.Ctl_Chart_2D1.Location = New System.Drawing.Point(484, 12)
        Me.Ctl_Chart_2D1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Ctl_Chart_2D1.Name = "Ctl_Chart_2D1"
        Me.Ctl_Chart_2D1.Size = New System.Drawing.Size(472, 412)
        Me.Ctl_Chart_2D1.TabIndex = 107
        Me.Ctl_Chart_2D1.TabStop = False
        Me.Ctl_Chart_2D1.Title = "Demand"
        Me.Ctl_Chart_2D1.TitleVisible = False
        Me.Ctl_Chart_2D1.Use3D = False
        Me.Ctl_Chart_2D1.XAxisLabelRotation = 0
        Me.Ctl_Chart_2D1.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.Ctl_Chart_2D1.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.Ctl_Chart_2D1.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.Ctl_Chart_2D1.XAxisTitle = "Duty Cycle"
        Me.Ctl_Chart_2D1.YAxisLabelRotation = 0
        Me.Ctl_Chart_2D1.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.Ctl_Chart_2D1.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.Ctl_Chart_2D1.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.Ctl_Chart_2D1.YAxisTitle = "Speed (RPM)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(218, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 25)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnitsOff
        '
        Me.lblLBSpeedUnitsOff.AutoSize = True
        Me.lblLBSpeedUnitsOff.Location = New System.Drawing.Point(331, 96)
        Me.lblLBSpeedUnitsOff.Name = "lblLBSpeedUnitsOff"
        Me.lblLBSpeedUnitsOff.Size = New System.Drawing.Size(46, 20)
        Me.lblLBSpeedUnitsOff.TabIndex = 104
        Me.lblLBSpeedUnitsOff.Text = "Units"
        Me.lblLBSpeedUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(259, 96)
        Me.txtOffSpeed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(72, 26)
        Me.txtOffSpeed.TabIndex = 103
        Me.txtOffSpeed.TabStop = False
        Me.txtOffSpeed.Text = "0"
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(218, 96)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(34, 25)
        Me.lblLBDCUnitsOff.TabIndex = 102
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(141, 96)
        Me.txtOffDC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(72, 26)
        Me.txtOffDC.TabIndex = 101
        Me.txtOffDC.TabStop = False
        Me.txtOffDC.Text = "10"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(30, 96)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(108, 25)
        Me.lblOffDC.TabIndex = 100
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(137, 55)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(115, 25)
        Me.lblDutyCycle1.TabIndex = 99
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnits1
        '
        Me.lblLBSpeedUnits1.AutoSize = True
        Me.lblLBSpeedUnits1.Location = New System.Drawing.Point(331, 126)
        Me.lblLBSpeedUnits1.Name = "lblLBSpeedUnits1"
        Me.lblLBSpeedUnits1.Size = New System.Drawing.Size(46, 20)
        Me.lblLBSpeedUnits1.TabIndex = 97
        Me.lblLBSpeedUnits1.Text = "Units"
        Me.lblLBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDemand
        '
        Me.txtMinDemand.Location = New System.Drawing.Point(259, 126)
        Me.txtMinDemand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMinDemand.Name = "txtMinDemand"
        Me.txtMinDemand.Size = New System.Drawing.Size(72, 26)
        Me.txtMinDemand.TabIndex = 105
        '
        'lblDemand
        '
        Me.lblDemand.Location = New System.Drawing.Point(259, 55)
        Me.lblDemand.Name = "lblDemand"
        Me.lblDemand.Size = New System.Drawing.Size(117, 25)
        Me.lblDemand.TabIndex = 96
        Me.lblDemand.Text = "Demand"
        Me.lblDemand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(218, 191)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(34, 25)
        Me.lblUBDCUnits1.TabIndex = 94
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDC
        '
        Me.txtMaxDC.Location = New System.Drawing.Point(141, 191)
        Me.txtMaxDC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMaxDC.Name = "txtMaxDC"
        Me.txtMaxDC.ReadOnly = True
        Me.txtMaxDC.Size = New System.Drawing.Size(72, 26)
        Me.txtMaxDC.TabIndex = 93
        Me.txtMaxDC.TabStop = False
        Me.txtMaxDC.Text = "100"
        '
        'lblUB1
        '
        Me.lblUB1.Location = New System.Drawing.Point(30, 191)
        Me.lblUB1.Name = "lblUB1"
        Me.lblUB1.Size = New System.Drawing.Size(108, 25)
        Me.lblUB1.TabIndex = 92
        Me.lblUB1.Text = "Max"
        Me.lblUB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDC
        '
        Me.txtMinDC.Location = New System.Drawing.Point(141, 126)
        Me.txtMinDC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMinDC.Name = "txtMinDC"
        Me.txtMinDC.Size = New System.Drawing.Size(72, 26)
        Me.txtMinDC.TabIndex = 95
        Me.txtMinDC.Text = "20"
        '
        'lblLB1
        '
        Me.lblLB1.Location = New System.Drawing.Point(30, 126)
        Me.lblLB1.Name = "lblLB1"
        Me.lblLB1.Size = New System.Drawing.Size(108, 25)
        Me.lblLB1.TabIndex = 91
        Me.lblLB1.Text = "Min"
        Me.lblLB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDemand
        '
        Me.txtMaxDemand.Location = New System.Drawing.Point(259, 191)
        Me.txtMaxDemand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMaxDemand.Name = "txtMaxDemand"
        Me.txtMaxDemand.Size = New System.Drawing.Size(72, 26)
        Me.txtMaxDemand.TabIndex = 113
        '
        'lblUBSpeedUnits1
        '
        Me.lblUBSpeedUnits1.AutoSize = True
        Me.lblUBSpeedUnits1.Location = New System.Drawing.Point(331, 191)
        Me.lblUBSpeedUnits1.Name = "lblUBSpeedUnits1"
        Me.lblUBSpeedUnits1.Size = New System.Drawing.Size(46, 20)
        Me.lblUBSpeedUnits1.TabIndex = 98
        Me.lblUBSpeedUnits1.Text = "Units"
        Me.lblUBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_tabDescrete
        '
        Me._tabDescrete.Controls.Add(Me.tapsgrid)
        Me._tabDescrete.Controls.Add(Me.ChartDemand)
        Me._tabDescrete.Location = New System.Drawing.Point(4, 29)
        Me._tabDescrete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabDescrete.Name = "_tabDescrete"
        Me._tabDescrete.Size = New System.Drawing.Size(1364, 637)
        Me._tabDescrete.TabIndex = 1
        Me._tabDescrete.Text = "Discrete"
        Me._tabDescrete.UseVisualStyleBackColor = True
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(886, 214)
        Me.ChartDemand.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(472, 412)
        Me.ChartDemand.TabIndex = 79
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
        Me.ChartDemand.Visible = False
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
        'Customer_Configuration_Endura_Pro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.Controls.Add(Me._tabsCtl)
        Me.Controls.Add(Me.lblLowSpdLim)
        Me.Controls.Add(Me.cboLowSpdLim)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cboReportSpeedOutput)
        Me.Controls.Add(Me.lblReportSpeedOutput)
        Me.Controls.Add(Me.cboBraking)
        Me.Controls.Add(Me.lblBraking)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.lblOutTypeExpl)
        Me.Controls.Add(Me.lblInTypeExpl)
        Me.Controls.Add(Me.txtOffSlew)
        Me.Controls.Add(Me.lblOffSlew)
        Me.Controls.Add(Me.txtOnSlew)
        Me.Controls.Add(Me.lblOnSlew)
        Me.Controls.Add(Me.txtMaxOffDelay)
        Me.Controls.Add(Me.lblMaxOffDelay)
        Me.Controls.Add(Me.gbTqPref)
        Me.Controls.Add(Me.lblNumTaps)
        Me.Controls.Add(Me.cboNumTaps)
        Me.Controls.Add(Me.lblOutputType)
        Me.Controls.Add(Me.cboOutputType)
        Me.Controls.Add(Me.lblInputType)
        Me.Controls.Add(Me.cboInputType)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Controls.Add(Me.lblRotDir)
        Me.Controls.Add(Me.cboRotDir)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Customer_Configuration_Endura_Pro"
        Me.Size = New System.Drawing.Size(1389, 1115)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTqPref.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabsCtl.ResumeLayout(False)
        Me._tabVariable.ResumeLayout(False)
        Me._tabVariable.PerformLayout()
        Me._tabDescrete.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
