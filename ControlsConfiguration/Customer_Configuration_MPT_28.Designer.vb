Partial Class Customer_Configuration_MPT_28
    Inherits Controls_Configuration.CustomerConfigurationBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D
    Friend WithEvents lblMotorType As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboLowSpdLim As System.Windows.Forms.ComboBox
    Friend WithEvents lblLowSpdLim As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_MPT_28))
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
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.lblBraking = New System.Windows.Forms.Label()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cboLowSpdLim = New System.Windows.Forms.ComboBox()
        Me.lblLowSpdLim = New System.Windows.Forms.Label()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTqPref.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(4, 203)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 8
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(596, 136)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 7
        '
        'cboRotDir
        '
        Me.cboRotDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRotDir.Items.AddRange(New Object() {"CCW", "CW"})
        Me.cboRotDir.Location = New System.Drawing.Point(100, 104)
        Me.cboRotDir.Name = "cboRotDir"
        Me.cboRotDir.Size = New System.Drawing.Size(132, 21)
        Me.cboRotDir.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboRotDir, "Choose direction as clockwise or counter-clockwise, viewing the motor from the c" & _
                "ontrol end (opposite the shaft end).")
        '
        'lblRotDir
        '
        Me.lblRotDir.Location = New System.Drawing.Point(4, 107)
        Me.lblRotDir.Name = "lblRotDir"
        Me.lblRotDir.Size = New System.Drawing.Size(80, 14)
        Me.lblRotDir.TabIndex = 10
        Me.lblRotDir.Text = "Dir. of Rotation"
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 59)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(80, 14)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/3", "1/2", "3/4", "1"})
        Me.cboHP.Location = New System.Drawing.Point(100, 56)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(132, 21)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblInputType
        '
        Me.lblInputType.Location = New System.Drawing.Point(4, 131)
        Me.lblInputType.Name = "lblInputType"
        Me.lblInputType.Size = New System.Drawing.Size(80, 14)
        Me.lblInputType.TabIndex = 11
        Me.lblInputType.Text = "Input Type"
        '
        'cboInputType
        '
        Me.cboInputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputType.Items.AddRange(New Object() {"DC", "AC"})
        Me.cboInputType.Location = New System.Drawing.Point(100, 128)
        Me.cboInputType.Name = "cboInputType"
        Me.cboInputType.Size = New System.Drawing.Size(132, 21)
        Me.cboInputType.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cboInputType, "Select input control type: 24VAC or 15-23VDC.")
        '
        'lblOutputType
        '
        Me.lblOutputType.Location = New System.Drawing.Point(240, 11)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(80, 14)
        Me.lblOutputType.TabIndex = 12
        Me.lblOutputType.Text = "Output Type"
        '
        'cboOutputType
        '
        Me.cboOutputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputType.Items.AddRange(New Object() {"None", "T4 Out, T5 12v"})
        Me.cboOutputType.Location = New System.Drawing.Point(324, 8)
        Me.cboOutputType.Name = "cboOutputType"
        Me.cboOutputType.Size = New System.Drawing.Size(132, 21)
        Me.cboOutputType.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cboOutputType, "Select if T4 is desired as an output.  12VDC is required on T5 for T4 to function" & _
                " as an output.")
        Me.cboOutputType.Visible = False
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(4, 83)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(80, 14)
        Me.lblNumTaps.TabIndex = 9
        Me.lblNumTaps.Text = "Num. Taps"
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cboNumTaps.Location = New System.Drawing.Point(100, 80)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(132, 21)
        Me.cboNumTaps.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        '
        'gbTqPref
        '
        Me.gbTqPref.Controls.Add(Me.rbSpecPct)
        Me.gbTqPref.Controls.Add(Me.rbSpecTq)
        Me.gbTqPref.Location = New System.Drawing.Point(456, 64)
        Me.gbTqPref.Name = "gbTqPref"
        Me.gbTqPref.Size = New System.Drawing.Size(140, 92)
        Me.gbTqPref.TabIndex = 7
        Me.gbTqPref.TabStop = False
        Me.gbTqPref.Text = "Torque Preference"
        '
        'rbSpecPct
        '
        Me.rbSpecPct.Checked = True
        Me.rbSpecPct.Location = New System.Drawing.Point(16, 48)
        Me.rbSpecPct.Name = "rbSpecPct"
        Me.rbSpecPct.Size = New System.Drawing.Size(108, 36)
        Me.rbSpecPct.TabIndex = 1
        Me.rbSpecPct.TabStop = True
        Me.rbSpecPct.Text = "Specify Percent of Full Output"
        '
        'rbSpecTq
        '
        Me.rbSpecTq.Location = New System.Drawing.Point(16, 20)
        Me.rbSpecTq.Name = "rbSpecTq"
        Me.rbSpecTq.Size = New System.Drawing.Size(108, 20)
        Me.rbSpecTq.TabIndex = 0
        Me.rbSpecTq.Text = "Specify Torque"
        '
        'lblMaxOffDelay
        '
        Me.lblMaxOffDelay.Location = New System.Drawing.Point(240, 83)
        Me.lblMaxOffDelay.Name = "lblMaxOffDelay"
        Me.lblMaxOffDelay.Size = New System.Drawing.Size(80, 14)
        Me.lblMaxOffDelay.TabIndex = 13
        Me.lblMaxOffDelay.Text = "Max. Off Delay"
        '
        'txtMaxOffDelay
        '
        Me.txtMaxOffDelay.Enabled = False
        Me.txtMaxOffDelay.Location = New System.Drawing.Point(324, 80)
        Me.txtMaxOffDelay.Name = "txtMaxOffDelay"
        Me.txtMaxOffDelay.Size = New System.Drawing.Size(96, 20)
        Me.txtMaxOffDelay.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtMaxOffDelay, "Maximum off delay is the largest length of time allowed for any given tap's off d" & _
                "elay.")
        '
        'txtOnSlew
        '
        Me.txtOnSlew.Enabled = False
        Me.txtOnSlew.Location = New System.Drawing.Point(324, 32)
        Me.txtOnSlew.Name = "txtOnSlew"
        Me.txtOnSlew.Size = New System.Drawing.Size(96, 20)
        Me.txtOnSlew.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtOnSlew, "On slew is the time the motor takes to ramp up to full torque.")
        Me.txtOnSlew.Visible = False
        '
        'lblOnSlew
        '
        Me.lblOnSlew.Location = New System.Drawing.Point(240, 35)
        Me.lblOnSlew.Name = "lblOnSlew"
        Me.lblOnSlew.Size = New System.Drawing.Size(80, 14)
        Me.lblOnSlew.TabIndex = 15
        Me.lblOnSlew.Text = "On Slew"
        Me.lblOnSlew.Visible = False
        '
        'txtOffSlew
        '
        Me.txtOffSlew.Enabled = False
        Me.txtOffSlew.Location = New System.Drawing.Point(324, 56)
        Me.txtOffSlew.Name = "txtOffSlew"
        Me.txtOffSlew.Size = New System.Drawing.Size(96, 20)
        Me.txtOffSlew.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtOffSlew, "Off slew is the time the motor takes to ramp down from full torque.")
        Me.txtOffSlew.Visible = False
        '
        'lblOffSlew
        '
        Me.lblOffSlew.Location = New System.Drawing.Point(240, 59)
        Me.lblOffSlew.Name = "lblOffSlew"
        Me.lblOffSlew.Size = New System.Drawing.Size(80, 14)
        Me.lblOffSlew.TabIndex = 17
        Me.lblOffSlew.Text = "Off Slew"
        Me.lblOffSlew.Visible = False
        '
        'lblInTypeExpl
        '
        Me.lblInTypeExpl.Location = New System.Drawing.Point(236, 130)
        Me.lblInTypeExpl.Name = "lblInTypeExpl"
        Me.lblInTypeExpl.Size = New System.Drawing.Size(216, 16)
        Me.lblInTypeExpl.TabIndex = 18
        Me.lblInTypeExpl.Text = "To re-enable input type, select fewer taps."
        Me.lblInTypeExpl.Visible = False
        '
        'lblOutTypeExpl
        '
        Me.lblOutTypeExpl.Location = New System.Drawing.Point(460, 8)
        Me.lblOutTypeExpl.Name = "lblOutTypeExpl"
        Me.lblOutTypeExpl.Size = New System.Drawing.Size(136, 40)
        Me.lblOutTypeExpl.TabIndex = 19
        Me.lblOutTypeExpl.Text = "To re-enable output type, reduce num. of taps or select AC input."
        Me.lblOutTypeExpl.Visible = False
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(4, 11)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 14)
        Me.lblMode.TabIndex = 21
        Me.lblMode.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"No Run", "Discrete Speeds", "Variable Speed"})
        Me.cboMode.Location = New System.Drawing.Point(100, 8)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable " & _
                "Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(4, 320)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(596, 76)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"230v"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(100, 32)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(132, 21)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'cboBraking
        '
        Me.cboBraking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBraking.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboBraking.Location = New System.Drawing.Point(100, 152)
        Me.cboBraking.Name = "cboBraking"
        Me.cboBraking.Size = New System.Drawing.Size(132, 21)
        Me.cboBraking.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cboBraking, "Select braking option.")
        '
        'cboReportSpeedOutput
        '
        Me.cboReportSpeedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportSpeedOutput.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboReportSpeedOutput.Location = New System.Drawing.Point(348, 152)
        Me.cboReportSpeedOutput.Name = "cboReportSpeedOutput"
        Me.cboReportSpeedOutput.Size = New System.Drawing.Size(132, 21)
        Me.cboReportSpeedOutput.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.cboReportSpeedOutput, "Select whether to report the speed when running in PWM mode.")
        Me.cboReportSpeedOutput.Visible = False
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 35)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(80, 14)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        'lblBraking
        '
        Me.lblBraking.Location = New System.Drawing.Point(4, 155)
        Me.lblBraking.Name = "lblBraking"
        Me.lblBraking.Size = New System.Drawing.Size(88, 14)
        Me.lblBraking.TabIndex = 25
        Me.lblBraking.Text = "Braking Enabled"
        '
        'lblReportSpeedOutput
        '
        Me.lblReportSpeedOutput.Location = New System.Drawing.Point(236, 156)
        Me.lblReportSpeedOutput.Name = "lblReportSpeedOutput"
        Me.lblReportSpeedOutput.Size = New System.Drawing.Size(112, 14)
        Me.lblReportSpeedOutput.TabIndex = 27
        Me.lblReportSpeedOutput.Text = "Report Speed Output"
        Me.lblReportSpeedOutput.Visible = False
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(606, 122)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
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
        'lblMotorType
        '
        Me.lblMotorType.AutoSize = True
        Me.lblMotorType.Location = New System.Drawing.Point(721, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(61, 13)
        Me.lblMotorType.TabIndex = 81
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(708, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 80
        Me.PictureBox1.TabStop = False
        '
        'cboLowSpdLim
        '
        Me.cboLowSpdLim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLowSpdLim.Items.AddRange(New Object() {"400 RPM", "600 RPM"})
        Me.cboLowSpdLim.Location = New System.Drawing.Point(100, 176)
        Me.cboLowSpdLim.Name = "cboLowSpdLim"
        Me.cboLowSpdLim.Size = New System.Drawing.Size(132, 21)
        Me.cboLowSpdLim.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.cboLowSpdLim, "Select braking option.")
        Me.cboLowSpdLim.Visible = False
        '
        'lblLowSpdLim
        '
        Me.lblLowSpdLim.Location = New System.Drawing.Point(4, 179)
        Me.lblLowSpdLim.Name = "lblLowSpdLim"
        Me.lblLowSpdLim.Size = New System.Drawing.Size(88, 14)
        Me.lblLowSpdLim.TabIndex = 83
        Me.lblLowSpdLim.Text = "Low Speed Limit"
        Me.lblLowSpdLim.Visible = False
        '
        'Customer_Configuration_MPT_28
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.lblLowSpdLim)
        Me.Controls.Add(Me.cboLowSpdLim)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChartDemand)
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
        Me.Controls.Add(Me.tapsgrid)
        Me.Name = "Customer_Configuration_MPT_28"
        Me.Size = New System.Drawing.Size(928, 404)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTqPref.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboRotDir As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir As System.Windows.Forms.Label
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputType As System.Windows.Forms.Label
    Friend WithEvents cboInputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputType As System.Windows.Forms.Label
    Friend WithEvents cboOutputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents gbTqPref As System.Windows.Forms.GroupBox
    Friend WithEvents rbSpecTq As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpecPct As System.Windows.Forms.RadioButton
    Friend WithEvents lblMaxOffDelay As System.Windows.Forms.Label
    Friend WithEvents txtMaxOffDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtOnSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOnSlew As System.Windows.Forms.Label
    Friend WithEvents txtOffSlew As System.Windows.Forms.TextBox
    Friend WithEvents lblOffSlew As System.Windows.Forms.Label
    Friend WithEvents lblInTypeExpl As System.Windows.Forms.Label
    Friend WithEvents lblOutTypeExpl As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents lblBraking As System.Windows.Forms.Label
    Friend WithEvents cboBraking As System.Windows.Forms.ComboBox
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label

End Class
