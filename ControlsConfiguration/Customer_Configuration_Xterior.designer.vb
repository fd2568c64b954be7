<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customer_Configuration_Xterior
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

    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabMult As System.Windows.Forms.TabPage
    Friend WithEvents pnlRescueMode As System.Windows.Forms.Panel
    Friend WithEvents lblRescueMode As System.Windows.Forms.Label
    Friend WithEvents txtRescueModeSpeed As System.Windows.Forms.TextBox
    Friend WithEvents chkRescueMode As System.Windows.Forms.CheckBox
    Friend WithEvents cboRegMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegMode As System.Windows.Forms.Label
    Friend WithEvents TorqueGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TorqueUnitsOzFt As System.Windows.Forms.RadioButton
    Friend WithEvents TorqueUnitsPercent As System.Windows.Forms.RadioButton
    Friend WithEvents lblRescueModeUnits As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_Xterior))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblHP = New System.Windows.Forms.Label()
        Me.cboHP = New System.Windows.Forms.ComboBox()
        Me.lblInputType = New System.Windows.Forms.Label()
        Me.cboInputType = New System.Windows.Forms.ComboBox()
        Me.lblNumTaps = New System.Windows.Forms.Label()
        Me.cboNumTaps = New System.Windows.Forms.ComboBox()
        Me.lblInTypeExpl = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox()
        Me.cboBraking = New System.Windows.Forms.ComboBox()
        Me.cboSpeedRange = New System.Windows.Forms.ComboBox()
        Me.cboInputVoltage = New System.Windows.Forms.ComboBox()
        Me.cboReportSpeedOutput = New System.Windows.Forms.ComboBox()
        Me.txtRescueModeSpeed = New System.Windows.Forms.TextBox()
        Me.chkRescueMode = New System.Windows.Forms.CheckBox()
        Me.cboRegMode = New System.Windows.Forms.ComboBox()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.lblBraking = New System.Windows.Forms.Label()
        Me.lblSpeedRange = New System.Windows.Forms.Label()
        Me.lblInputVoltage = New System.Windows.Forms.Label()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.tabPWM = New System.Windows.Forms.TabPage()
        Me.Ctl_Configure_PWMSignal1 = New Controls_Configuration.Ctl_Configure_PWMSignal()
        Me.TabDisc = New System.Windows.Forms.TabPage()
        Me.Ctl_Configure_DiscreteSignal_142R1 = New Controls_Configuration.Ctl_Configure_DiscreteSignal_142R()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabMult = New System.Windows.Forms.TabPage()
        Me.Ctl_Multiplier_Xterior1 = New Controls_Configuration.Ctl_Multiplier_Xterior()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlRescueMode = New System.Windows.Forms.Panel()
        Me.lblRescueModeUnits = New System.Windows.Forms.Label()
        Me.lblRescueMode = New System.Windows.Forms.Label()
        Me.lblRegMode = New System.Windows.Forms.Label()
        Me.TorqueGroupBox = New System.Windows.Forms.GroupBox()
        Me.TorqueUnitsOzFt = New System.Windows.Forms.RadioButton()
        Me.TorqueUnitsPercent = New System.Windows.Forms.RadioButton()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPWM.SuspendLayout()
        Me.TabDisc.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabMult.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRescueMode.SuspendLayout()
        Me.TorqueGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(284, 140)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 5
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(192, 80)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 7
        Me.tapsgrid.Visible = False
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 59)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(88, 14)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/5", "1/3", "1/2", "3/4"})
        Me.cboHP.Location = New System.Drawing.Point(100, 56)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(132, 21)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblInputType
        '
        Me.lblInputType.Location = New System.Drawing.Point(4, 84)
        Me.lblInputType.Name = "lblInputType"
        Me.lblInputType.Size = New System.Drawing.Size(88, 14)
        Me.lblInputType.TabIndex = 11
        Me.lblInputType.Text = "Input Type"
        '
        'cboInputType
        '
        Me.cboInputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputType.Items.AddRange(New Object() {"AC", "DC"})
        Me.cboInputType.Location = New System.Drawing.Point(100, 80)
        Me.cboInputType.Name = "cboInputType"
        Me.cboInputType.Size = New System.Drawing.Size(132, 21)
        Me.cboInputType.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cboInputType, "Select input control type: 24VAC or 15-23VDC.")
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(264, 59)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(112, 14)
        Me.lblNumTaps.TabIndex = 9
        Me.lblNumTaps.Text = "Num. Speeds"
        Me.lblNumTaps.Visible = False
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cboNumTaps.Location = New System.Drawing.Point(376, 56)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(132, 21)
        Me.cboNumTaps.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        Me.cboNumTaps.Visible = False
        '
        'lblInTypeExpl
        '
        Me.lblInTypeExpl.Location = New System.Drawing.Point(236, 84)
        Me.lblInTypeExpl.Name = "lblInTypeExpl"
        Me.lblInTypeExpl.Size = New System.Drawing.Size(260, 16)
        Me.lblInTypeExpl.TabIndex = 18
        Me.lblInTypeExpl.Text = "To re-enable input type, select Low Input Voltage."
        Me.lblInTypeExpl.Visible = False
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(4, 11)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(88, 14)
        Me.lblMode.TabIndex = 21
        Me.lblMode.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"Digital Serial Interface", "Discrete Speeds", "Variable Speed", "Autoswitch (Discrete/Var" & _
                "iable)"})
        Me.cboMode.Location = New System.Drawing.Point(100, 8)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable" & _
                " Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelp.Location = New System.Drawing.Point(0, 580)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(866, 76)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"120Vac", "240Vac", "460Vac"})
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
        Me.cboBraking.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.cboBraking, "Select braking option.")
        '
        'cboSpeedRange
        '
        Me.cboSpeedRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpeedRange.Items.AddRange(New Object() {"Low", "High"})
        Me.cboSpeedRange.Location = New System.Drawing.Point(100, 104)
        Me.cboSpeedRange.Name = "cboSpeedRange"
        Me.cboSpeedRange.Size = New System.Drawing.Size(132, 21)
        Me.cboSpeedRange.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.cboSpeedRange, "Select the speed the motor will operate in. Low: 0-1489 RPM. High: 0-2978 RPM.")
        Me.cboSpeedRange.Visible = False
        '
        'cboInputVoltage
        '
        Me.cboInputVoltage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputVoltage.Items.AddRange(New Object() {"24 V", "Line Voltage"})
        Me.cboInputVoltage.Location = New System.Drawing.Point(376, 8)
        Me.cboInputVoltage.Name = "cboInputVoltage"
        Me.cboInputVoltage.Size = New System.Drawing.Size(132, 21)
        Me.cboInputVoltage.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.cboInputVoltage, "Select input Voltage: 24V or line voltage.")
        Me.cboInputVoltage.Visible = False
        '
        'cboReportSpeedOutput
        '
        Me.cboReportSpeedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportSpeedOutput.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboReportSpeedOutput.Location = New System.Drawing.Point(376, 32)
        Me.cboReportSpeedOutput.Name = "cboReportSpeedOutput"
        Me.cboReportSpeedOutput.Size = New System.Drawing.Size(132, 21)
        Me.cboReportSpeedOutput.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.cboReportSpeedOutput, "Select whether to report the speed when running in PWM mode.")
        Me.cboReportSpeedOutput.Visible = False
        '
        'txtRescueModeSpeed
        '
        Me.txtRescueModeSpeed.Location = New System.Drawing.Point(121, 38)
        Me.txtRescueModeSpeed.Name = "txtRescueModeSpeed"
        Me.txtRescueModeSpeed.Size = New System.Drawing.Size(38, 20)
        Me.txtRescueModeSpeed.TabIndex = 71
        Me.txtRescueModeSpeed.Text = "500"
        Me.ToolTip1.SetToolTip(Me.txtRescueModeSpeed, "Enter the speed in RPM that the motor should operate at when the PWM input signal" & _
                " is lost when Rescue Mode is enabled.")
        '
        'chkRescueMode
        '
        Me.chkRescueMode.Location = New System.Drawing.Point(45, 8)
        Me.chkRescueMode.Name = "chkRescueMode"
        Me.chkRescueMode.Size = New System.Drawing.Size(114, 24)
        Me.chkRescueMode.TabIndex = 69
        Me.chkRescueMode.Text = "Rescue Mode?"
        Me.ToolTip1.SetToolTip(Me.chkRescueMode, "Check whether to enable rescue mode or not.")
        '
        'cboRegMode
        '
        Me.cboRegMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegMode.Items.AddRange(New Object() {"Speed", "Torque"})
        Me.cboRegMode.Location = New System.Drawing.Point(100, 128)
        Me.cboRegMode.Name = "cboRegMode"
        Me.cboRegMode.Size = New System.Drawing.Size(132, 21)
        Me.cboRegMode.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cboRegMode, "Choose to regulate using speed or torque")
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 35)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(88, 14)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        'lblBraking
        '
        Me.lblBraking.Location = New System.Drawing.Point(4, 156)
        Me.lblBraking.Name = "lblBraking"
        Me.lblBraking.Size = New System.Drawing.Size(88, 14)
        Me.lblBraking.TabIndex = 25
        Me.lblBraking.Text = "Braking Enabled"
        '
        'lblSpeedRange
        '
        Me.lblSpeedRange.Location = New System.Drawing.Point(4, 108)
        Me.lblSpeedRange.Name = "lblSpeedRange"
        Me.lblSpeedRange.Size = New System.Drawing.Size(88, 14)
        Me.lblSpeedRange.TabIndex = 27
        Me.lblSpeedRange.Text = "Speed Range"
        Me.lblSpeedRange.Visible = False
        '
        'lblInputVoltage
        '
        Me.lblInputVoltage.Location = New System.Drawing.Point(264, 11)
        Me.lblInputVoltage.Name = "lblInputVoltage"
        Me.lblInputVoltage.Size = New System.Drawing.Size(112, 14)
        Me.lblInputVoltage.TabIndex = 64
        Me.lblInputVoltage.Text = "Input Voltage"
        Me.lblInputVoltage.Visible = False
        '
        'lblReportSpeedOutput
        '
        Me.lblReportSpeedOutput.Location = New System.Drawing.Point(264, 35)
        Me.lblReportSpeedOutput.Name = "lblReportSpeedOutput"
        Me.lblReportSpeedOutput.Size = New System.Drawing.Size(112, 14)
        Me.lblReportSpeedOutput.TabIndex = 67
        Me.lblReportSpeedOutput.Text = "Report Speed Output"
        Me.lblReportSpeedOutput.Visible = False
        '
        'tabPWM
        '
        Me.tabPWM.Controls.Add(Me.Ctl_Configure_PWMSignal1)
        Me.tabPWM.Location = New System.Drawing.Point(4, 22)
        Me.tabPWM.Name = "tabPWM"
        Me.tabPWM.Size = New System.Drawing.Size(855, 269)
        Me.tabPWM.TabIndex = 0
        Me.tabPWM.Text = "Variable Signal"
        Me.tabPWM.UseVisualStyleBackColor = True
        '
        'Ctl_Configure_PWMSignal1
        '
        Me.Ctl_Configure_PWMSignal1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_PWMSignal1.Name = "Ctl_Configure_PWMSignal1"
        Me.Ctl_Configure_PWMSignal1.Size = New System.Drawing.Size(861, 277)
        Me.Ctl_Configure_PWMSignal1.TabIndex = 0
        '
        'TabDisc
        '
        Me.TabDisc.Controls.Add(Me.Ctl_Configure_DiscreteSignal_142R1)
        Me.TabDisc.Location = New System.Drawing.Point(4, 22)
        Me.TabDisc.Name = "TabDisc"
        Me.TabDisc.Size = New System.Drawing.Size(855, 269)
        Me.TabDisc.TabIndex = 1
        Me.TabDisc.Text = "Discrete Signal"
        Me.TabDisc.UseVisualStyleBackColor = True
        '
        'Ctl_Configure_DiscreteSignal_142R1
        '
        Me.Ctl_Configure_DiscreteSignal_142R1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_DiscreteSignal_142R1.Name = "Ctl_Configure_DiscreteSignal_142R1"
        Me.Ctl_Configure_DiscreteSignal_142R1.ZALVOLORUser = False
        Me.Ctl_Configure_DiscreteSignal_142R1.Size = New System.Drawing.Size(862, 277)
        Me.Ctl_Configure_DiscreteSignal_142R1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPWM)
        Me.TabControl1.Controls.Add(Me.TabDisc)
        Me.TabControl1.Controls.Add(Me.tabMult)
        Me.TabControl1.ItemSize = New System.Drawing.Size(71, 18)
        Me.TabControl1.Location = New System.Drawing.Point(4, 240)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(863, 295)
        Me.TabControl1.TabIndex = 65
        '
        'tabMult
        '
        Me.tabMult.Controls.Add(Me.Ctl_Multiplier_Xterior1)
        Me.tabMult.Location = New System.Drawing.Point(4, 22)
        Me.tabMult.Name = "tabMult"
        Me.tabMult.Size = New System.Drawing.Size(855, 269)
        Me.tabMult.TabIndex = 2
        Me.tabMult.Text = "Multipliers"
        Me.tabMult.UseVisualStyleBackColor = True
        '
        'Ctl_Multiplier_Xterior1
        '
        Me.Ctl_Multiplier_Xterior1.App = Nothing
        Me.Ctl_Multiplier_Xterior1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Multiplier_Xterior1.Name = "Ctl_Multiplier_Xterior1"
        Me.Ctl_Multiplier_Xterior1.Size = New System.Drawing.Size(560, 274)
        Me.Ctl_Multiplier_Xterior1.TabIndex = 0
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(765, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 69
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(753, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'pnlRescueMode
        '
        Me.pnlRescueMode.Controls.Add(Me.lblRescueModeUnits)
        Me.pnlRescueMode.Controls.Add(Me.lblRescueMode)
        Me.pnlRescueMode.Controls.Add(Me.txtRescueModeSpeed)
        Me.pnlRescueMode.Controls.Add(Me.chkRescueMode)
        Me.pnlRescueMode.Location = New System.Drawing.Point(531, 8)
        Me.pnlRescueMode.Name = "pnlRescueMode"
        Me.pnlRescueMode.Size = New System.Drawing.Size(204, 72)
        Me.pnlRescueMode.TabIndex = 74
        Me.pnlRescueMode.Visible = False
        '
        'lblRescueModeUnits
        '
        Me.lblRescueModeUnits.Location = New System.Drawing.Point(165, 37)
        Me.lblRescueModeUnits.Name = "lblRescueModeUnits"
        Me.lblRescueModeUnits.Size = New System.Drawing.Size(30, 21)
        Me.lblRescueModeUnits.TabIndex = 72
        Me.lblRescueModeUnits.Text = "oz-in"
        Me.lblRescueModeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRescueMode
        '
        Me.lblRescueMode.Location = New System.Drawing.Point(3, 37)
        Me.lblRescueMode.Name = "lblRescueMode"
        Me.lblRescueMode.Size = New System.Drawing.Size(122, 21)
        Me.lblRescueMode.TabIndex = 70
        Me.lblRescueMode.Text = "Rescue Mode Demand"
        Me.lblRescueMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegMode
        '
        Me.lblRegMode.Location = New System.Drawing.Point(3, 128)
        Me.lblRegMode.Name = "lblRegMode"
        Me.lblRegMode.Size = New System.Drawing.Size(91, 21)
        Me.lblRegMode.TabIndex = 76
        Me.lblRegMode.Text = "Regulation Mode"
        Me.lblRegMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TorqueGroupBox
        '
        Me.TorqueGroupBox.Controls.Add(Me.TorqueUnitsOzFt)
        Me.TorqueGroupBox.Controls.Add(Me.TorqueUnitsPercent)
        Me.TorqueGroupBox.Location = New System.Drawing.Point(522, 95)
        Me.TorqueGroupBox.Name = "TorqueGroupBox"
        Me.TorqueGroupBox.Size = New System.Drawing.Size(219, 78)
        Me.TorqueGroupBox.TabIndex = 2
        Me.TorqueGroupBox.TabStop = False
        Me.TorqueGroupBox.Text = "Torque Units"
        Me.TorqueGroupBox.Visible = False
        '
        'TorqueUnitsOzFt
        '
        Me.TorqueUnitsOzFt.AutoSize = True
        Me.TorqueUnitsOzFt.Checked = True
        Me.TorqueUnitsOzFt.Location = New System.Drawing.Point(17, 45)
        Me.TorqueUnitsOzFt.Name = "TorqueUnitsOzFt"
        Me.TorqueUnitsOzFt.Size = New System.Drawing.Size(110, 17)
        Me.TorqueUnitsOzFt.TabIndex = 2
        Me.TorqueUnitsOzFt.TabStop = True
        Me.TorqueUnitsOzFt.Text = "Ounce-Feet (oz-ft)"
        Me.TorqueUnitsOzFt.UseVisualStyleBackColor = True
        '
        'TorqueUnitsPercent
        '
        Me.TorqueUnitsPercent.AutoSize = True
        Me.TorqueUnitsPercent.Location = New System.Drawing.Point(17, 19)
        Me.TorqueUnitsPercent.Name = "TorqueUnitsPercent"
        Me.TorqueUnitsPercent.Size = New System.Drawing.Size(187, 17)
        Me.TorqueUnitsPercent.TabIndex = 1
        Me.TorqueUnitsPercent.Text = "Percent of Motor Max Demand (%)"
        Me.TorqueUnitsPercent.UseVisualStyleBackColor = True
        '
        'Customer_Configuration_Xterior
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.lblRegMode)
        Me.Controls.Add(Me.TorqueGroupBox)
        Me.Controls.Add(Me.cboRegMode)
        Me.Controls.Add(Me.pnlRescueMode)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cboReportSpeedOutput)
        Me.Controls.Add(Me.lblReportSpeedOutput)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblInputVoltage)
        Me.Controls.Add(Me.cboInputVoltage)
        Me.Controls.Add(Me.cboSpeedRange)
        Me.Controls.Add(Me.lblSpeedRange)
        Me.Controls.Add(Me.cboBraking)
        Me.Controls.Add(Me.lblBraking)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.lblInTypeExpl)
        Me.Controls.Add(Me.lblNumTaps)
        Me.Controls.Add(Me.cboNumTaps)
        Me.Controls.Add(Me.lblInputType)
        Me.Controls.Add(Me.cboInputType)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Controls.Add(Me.tapsgrid)
        Me.Name = "Customer_Configuration_Xterior"
        Me.Size = New System.Drawing.Size(866, 656)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tabMult.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPWM.ResumeLayout(False)
        Me.TabDisc.ResumeLayout(False)
        Me.pnlRescueMode.ResumeLayout(False)
        Me.pnlRescueMode.PerformLayout()
        Me.TorqueGroupBox.ResumeLayout(False)
        Me.TorqueGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputType As System.Windows.Forms.Label
    Friend WithEvents cboInputType As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents lblInTypeExpl As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents lblBraking As System.Windows.Forms.Label
    Friend WithEvents cboBraking As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputVoltage As System.Windows.Forms.Label
    Friend WithEvents cboInputVoltage As System.Windows.Forms.ComboBox
    Friend WithEvents cboSpeedRange As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpeedRange As System.Windows.Forms.Label
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label
    Friend WithEvents tabPWM As System.Windows.Forms.TabPage
    Friend WithEvents TabDisc As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Ctl_Configure_PWMSignal1 As Controls_Configuration.Ctl_Configure_PWMSignal
    Friend WithEvents Ctl_Configure_DiscreteSignal_142R1 As Controls_Configuration.Ctl_Configure_DiscreteSignal_142R
    Friend WithEvents Ctl_Multiplier_Xterior1 As Controls_Configuration.Ctl_Multiplier_Xterior

End Class
