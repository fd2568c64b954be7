<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Multiplier_5P0
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._zoneEMCmb = New System.Windows.Forms.ComboBox()
        Me._zoneHPCmb = New System.Windows.Forms.ComboBox()
        Me._zoneHeatCmb = New System.Windows.Forms.ComboBox()
        Me._zoneCoolCmb = New System.Windows.Forms.ComboBox()
        Me._k2SpdLoTxt = New System.Windows.Forms.TextBox()
        Me._k2SpdHiTxt = New System.Windows.Forms.TextBox()
        Me._kDeHumTxt = New System.Windows.Forms.TextBox()
        Me._kFanCmb = New System.Windows.Forms.ComboBox()
        Me._auxOutBlinkTxt = New System.Windows.Forms.TextBox()
        Me._auxOutLoSpeedCmb = New System.Windows.Forms.ComboBox()
        Me._auxOutCmb = New System.Windows.Forms.ComboBox()
        Me._kEMTxt = New System.Windows.Forms.TextBox()
        Me._kCombTxt = New System.Windows.Forms.TextBox()
        Me._hiLimitRateCmb = New System.Windows.Forms.ComboBox()
        Me._hiLimitSpeedTxt = New System.Windows.Forms.TextBox()
        Me._hiLimitOscCmb = New System.Windows.Forms.ComboBox()
        Me._MinTorqueValue = New System.Windows.Forms.TextBox()
        Me._maxTorqueTxt = New System.Windows.Forms.TextBox()
        Me._copyConstBtn = New System.Windows.Forms.Button()
        Me._maxAirflowTxt = New System.Windows.Forms.TextBox()
        Me._minAirflowValueTxt = New System.Windows.Forms.TextBox()
        Me._constFlowPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me._emulate2P3AirflowChk = New System.Windows.Forms.CheckBox()
        Me._constAirflowGrp = New System.Windows.Forms.GroupBox()
        Me._constAirflowPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me._minMaxAirflowPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._minAirflowUnitslbl = New System.Windows.Forms.Label()
        Me._maxAirflowUnitslbl = New System.Windows.Forms.Label()
        Me._maxAirflowLbl = New System.Windows.Forms.Label()
        Me._minAirflowLbl = New System.Windows.Forms.Label()
        Me.cboMinAirflow = New System.Windows.Forms.ComboBox()
        Me._constantsPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me._constants5p0Grp = New System.Windows.Forms.GroupBox()
        Me.cmbAlgVer = New System.Windows.Forms.ComboBox()
        Me.lblAlgVer = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me._pasteConstBtn = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me._constTorqueGrp = New System.Windows.Forms.GroupBox()
        Me._constTorquePnl = New System.Windows.Forms.TableLayoutPanel()
        Me._minTorqueUnitslbl = New System.Windows.Forms.Label()
        Me._maxTorqueUnitslbl = New System.Windows.Forms.Label()
        Me._minTorqueLbl = New System.Windows.Forms.Label()
        Me._maxTorqueLbl = New System.Windows.Forms.Label()
        Me.cboMinTorque = New System.Windows.Forms.ComboBox()
        Me._zoneControlGrp = New System.Windows.Forms.GroupBox()
        Me._zoneCtrlPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._zoneCoolLbl = New System.Windows.Forms.Label()
        Me._zoneEMLbl = New System.Windows.Forms.Label()
        Me._zoneHeatLbl = New System.Windows.Forms.Label()
        Me._zoneHPLbl = New System.Windows.Forms.Label()
        Me._coolHeatPumpGrp = New System.Windows.Forms.GroupBox()
        Me._coolHPPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._kFanLbl = New System.Windows.Forms.Label()
        Me._kDeHumLbl = New System.Windows.Forms.Label()
        Me._k2SpdHiLbl = New System.Windows.Forms.Label()
        Me._k2SpdLoLbl = New System.Windows.Forms.Label()
        Me._outChannelGrp = New System.Windows.Forms.GroupBox()
        Me._outChannelPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._auxOutLbl = New System.Windows.Forms.Label()
        Me._auxOutLoSpeedLbl = New System.Windows.Forms.Label()
        Me._auxOutBlinkLbl = New System.Windows.Forms.Label()
        Me.lblAuxOutUnits = New System.Windows.Forms.Label()
        Me._heatBackupGrp = New System.Windows.Forms.GroupBox()
        Me._headBackupPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._kCombLbl = New System.Windows.Forms.Label()
        Me._kEMLbl = New System.Windows.Forms.Label()
        Me._torqueCutGrp = New System.Windows.Forms.GroupBox()
        Me._torqueCutPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._hiLimitOscLbl = New System.Windows.Forms.Label()
        Me._hiLimitSpeedLbl = New System.Windows.Forms.Label()
        Me._hiLimitSpdUnitLbl = New System.Windows.Forms.Label()
        Me._hiLimitRateUnitLbl = New System.Windows.Forms.Label()
        Me._hiLimitRateLbl = New System.Windows.Forms.Label()
        Me._ctrlLayoutPnl = New System.Windows.Forms.TableLayoutPanel()
        Me._airFlowConstCtrl = New Controls_Configuration.A_Constants()
        Me._airFlowConstCtrl2 = New Controls_Configuration.A_Constants_CCFM2()
        Me._constFlowPnl.SuspendLayout()
        Me._constAirflowGrp.SuspendLayout()
        Me._constAirflowPnl.SuspendLayout()
        Me._minMaxAirflowPnl.SuspendLayout()
        Me._constantsPnl.SuspendLayout()
        Me._constants5p0Grp.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me._constTorqueGrp.SuspendLayout()
        Me._constTorquePnl.SuspendLayout()
        Me._zoneControlGrp.SuspendLayout()
        Me._zoneCtrlPnl.SuspendLayout()
        Me._coolHeatPumpGrp.SuspendLayout()
        Me._coolHPPnl.SuspendLayout()
        Me._outChannelGrp.SuspendLayout()
        Me._outChannelPnl.SuspendLayout()
        Me._heatBackupGrp.SuspendLayout()
        Me._headBackupPnl.SuspendLayout()
        Me._torqueCutGrp.SuspendLayout()
        Me._torqueCutPnl.SuspendLayout()
        Me._ctrlLayoutPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        '_zoneEMCmb
        '
        Me._zoneEMCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneEMCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._zoneEMCmb.FormattingEnabled = True
        Me._zoneEMCmb.Items.AddRange(New Object() {"0.13", "0.25", "0.38", "0.50", "0.63", "0.75", "0.88", "1.00", "1.13", "1.25", "1.38", "1.50", "1.63", "1.75", "1.88", "2.00"})
        Me._zoneEMCmb.Location = New System.Drawing.Point(69, 30)
        Me._zoneEMCmb.Name = "_zoneEMCmb"
        Me._zoneEMCmb.Size = New System.Drawing.Size(67, 21)
        Me._zoneEMCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._zoneEMCmb, "EMERGENCY mode factor.")
        '
        '_zoneHPCmb
        '
        Me._zoneHPCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneHPCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._zoneHPCmb.FormattingEnabled = True
        Me._zoneHPCmb.Items.AddRange(New Object() {"0.13", "0.25", "0.38", "0.50", "0.63", "0.75", "0.88", "1.00", "1.13", "1.25", "1.38", "1.50", "1.63", "1.75", "1.88", "2.00"})
        Me._zoneHPCmb.Location = New System.Drawing.Point(69, 84)
        Me._zoneHPCmb.Name = "_zoneHPCmb"
        Me._zoneHPCmb.Size = New System.Drawing.Size(67, 21)
        Me._zoneHPCmb.TabIndex = 7
        Me._toolTips.SetToolTip(Me._zoneHPCmb, "HEAT PUMP mode factor.")
        '
        '_zoneHeatCmb
        '
        Me._zoneHeatCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneHeatCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._zoneHeatCmb.FormattingEnabled = True
        Me._zoneHeatCmb.Items.AddRange(New Object() {"0.13", "0.25", "0.38", "0.50", "0.63", "0.75", "0.88", "1.00", "1.13", "1.25", "1.38", "1.50", "1.63", "1.75", "1.88", "2.00"})
        Me._zoneHeatCmb.Location = New System.Drawing.Point(69, 57)
        Me._zoneHeatCmb.Name = "_zoneHeatCmb"
        Me._zoneHeatCmb.Size = New System.Drawing.Size(67, 21)
        Me._zoneHeatCmb.TabIndex = 5
        Me._toolTips.SetToolTip(Me._zoneHeatCmb, "HEAT mode factor.")
        '
        '_zoneCoolCmb
        '
        Me._zoneCoolCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneCoolCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._zoneCoolCmb.FormattingEnabled = True
        Me._zoneCoolCmb.Items.AddRange(New Object() {"0.13", "0.25", "0.38", "0.50", "0.63", "0.75", "0.88", "1.00", "1.13", "1.25", "1.38", "1.50", "1.63", "1.75", "1.88", "2.00"})
        Me._zoneCoolCmb.Location = New System.Drawing.Point(69, 3)
        Me._zoneCoolCmb.Name = "_zoneCoolCmb"
        Me._zoneCoolCmb.Size = New System.Drawing.Size(67, 21)
        Me._zoneCoolCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._zoneCoolCmb, "COOL mode factor.")
        '
        '_k2SpdLoTxt
        '
        Me._k2SpdLoTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._k2SpdLoTxt.Location = New System.Drawing.Point(63, 82)
        Me._k2SpdLoTxt.Name = "_k2SpdLoTxt"
        Me._k2SpdLoTxt.Size = New System.Drawing.Size(60, 20)
        Me._k2SpdLoTxt.TabIndex = 7
        Me._toolTips.SetToolTip(Me._k2SpdLoTxt, "Factor for Y1 ONLY line.")
        '
        '_k2SpdHiTxt
        '
        Me._k2SpdHiTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._k2SpdHiTxt.Location = New System.Drawing.Point(63, 56)
        Me._k2SpdHiTxt.Name = "_k2SpdHiTxt"
        Me._k2SpdHiTxt.Size = New System.Drawing.Size(60, 20)
        Me._k2SpdHiTxt.TabIndex = 5
        Me._toolTips.SetToolTip(Me._k2SpdHiTxt, "Factor for Y1+Y2 lines.")
        '
        '_kDeHumTxt
        '
        Me._kDeHumTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kDeHumTxt.Location = New System.Drawing.Point(63, 30)
        Me._kDeHumTxt.Name = "_kDeHumTxt"
        Me._kDeHumTxt.Size = New System.Drawing.Size(60, 20)
        Me._kDeHumTxt.TabIndex = 3
        Me._toolTips.SetToolTip(Me._kDeHumTxt, "Factor for COOL mode / BK line.")
        '
        '_kFanCmb
        '
        Me._kFanCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kFanCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._kFanCmb.FormattingEnabled = True
        Me._kFanCmb.Items.AddRange(New Object() {"0.06", "0.13", "0.19", "0.25", "0.31", "0.38", "0.44", "0.50", "0.56", "0.63", "0.69", "0.75", "0.81", "0.88", "0.94", "1.00"})
        Me._kFanCmb.Location = New System.Drawing.Point(63, 3)
        Me._kFanCmb.Name = "_kFanCmb"
        Me._kFanCmb.Size = New System.Drawing.Size(84, 21)
        Me._kFanCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._kFanCmb, "Factor for FAN ONLY mode.")
        '
        '_auxOutBlinkTxt
        '
        Me._auxOutBlinkTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._auxOutBlinkTxt.Location = New System.Drawing.Point(97, 59)
        Me._auxOutBlinkTxt.Name = "_auxOutBlinkTxt"
        Me._auxOutBlinkTxt.Size = New System.Drawing.Size(64, 20)
        Me._auxOutBlinkTxt.TabIndex = 5
        Me._toolTips.SetToolTip(Me._auxOutBlinkTxt, "CFM/Blink.")
        '
        '_auxOutLoSpeedCmb
        '
        Me._auxOutLoSpeedCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._auxOutLoSpeedCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._auxOutLoSpeedCmb.FormattingEnabled = True
        Me._auxOutLoSpeedCmb.Items.AddRange(New Object() {"0", "47", "93", "140", "186", "233", "279", "326", "372", "419", "465", "512", "559", "605", "652", "698"})
        Me._auxOutLoSpeedCmb.Location = New System.Drawing.Point(97, 29)
        Me._auxOutLoSpeedCmb.Name = "_auxOutLoSpeedCmb"
        Me._auxOutLoSpeedCmb.Size = New System.Drawing.Size(64, 21)
        Me._auxOutLoSpeedCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._auxOutLoSpeedCmb, "RPM trip point.")
        '
        '_auxOutCmb
        '
        Me._auxOutCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._outChannelPnl.SetColumnSpan(Me._auxOutCmb, 2)
        Me._auxOutCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._auxOutCmb.FormattingEnabled = True
        Me._auxOutCmb.Items.AddRange(New Object() {"Off", "Limit Mode – Over Speed", "Limit Mode – Under Speed", "Limit Mode – Over-Under Speed", "RPM Mode", "2.3 Blink Mode", "Eon Blink Mode"})
        Me._auxOutCmb.Location = New System.Drawing.Point(97, 3)
        Me._auxOutCmb.Name = "_auxOutCmb"
        Me._auxOutCmb.Size = New System.Drawing.Size(182, 21)
        Me._auxOutCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._auxOutCmb, "ICM2 Flag#7 - Operating mode for AUXOUT channel.")
        '
        '_kEMTxt
        '
        Me._kEMTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kEMTxt.Location = New System.Drawing.Point(57, 29)
        Me._kEMTxt.Name = "_kEMTxt"
        Me._kEMTxt.Size = New System.Drawing.Size(88, 20)
        Me._kEMTxt.TabIndex = 3
        Me._toolTips.SetToolTip(Me._kEMTxt, "Factor for EMERGENCY mode.")
        '
        '_kCombTxt
        '
        Me._kCombTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kCombTxt.Location = New System.Drawing.Point(57, 3)
        Me._kCombTxt.Name = "_kCombTxt"
        Me._kCombTxt.Size = New System.Drawing.Size(88, 20)
        Me._kCombTxt.TabIndex = 1
        Me._toolTips.SetToolTip(Me._kCombTxt, "Factor for HEAT PUMP + BACKUP HEAT mode.")
        '
        '_hiLimitRateCmb
        '
        Me._hiLimitRateCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitRateCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hiLimitRateCmb.FormattingEnabled = True
        Me._hiLimitRateCmb.Location = New System.Drawing.Point(98, 29)
        Me._hiLimitRateCmb.Name = "_hiLimitRateCmb"
        Me._hiLimitRateCmb.Size = New System.Drawing.Size(107, 21)
        Me._hiLimitRateCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._hiLimitRateCmb, "Rate at which torque will be cut when HiLimit Speed is met.")
        '
        '_hiLimitSpeedTxt
        '
        Me._hiLimitSpeedTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitSpeedTxt.Location = New System.Drawing.Point(98, 3)
        Me._hiLimitSpeedTxt.Name = "_hiLimitSpeedTxt"
        Me._hiLimitSpeedTxt.Size = New System.Drawing.Size(57, 20)
        Me._hiLimitSpeedTxt.TabIndex = 1
        Me._toolTips.SetToolTip(Me._hiLimitSpeedTxt, "RPM where torque limiting BEGINS")
        '
        '_hiLimitOscCmb
        '
        Me._hiLimitOscCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitOscCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hiLimitOscCmb.FormattingEnabled = True
        Me._hiLimitOscCmb.Items.AddRange(New Object() {"Yes", "No"})
        Me._hiLimitOscCmb.Location = New System.Drawing.Point(98, 56)
        Me._hiLimitOscCmb.Name = "_hiLimitOscCmb"
        Me._hiLimitOscCmb.Size = New System.Drawing.Size(107, 21)
        Me._hiLimitOscCmb.TabIndex = 6
        Me._toolTips.SetToolTip(Me._hiLimitOscCmb, "Rate at which torque will be cut when HiLimit Speed is met.")
        '
        '_MinTorqueValue
        '
        Me._MinTorqueValue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._MinTorqueValue.BackColor = System.Drawing.SystemColors.Window
        Me._MinTorqueValue.Enabled = False
        Me._MinTorqueValue.Location = New System.Drawing.Point(141, 28)
        Me._MinTorqueValue.Name = "_MinTorqueValue"
        Me._MinTorqueValue.Size = New System.Drawing.Size(34, 20)
        Me._MinTorqueValue.TabIndex = 9
        Me._toolTips.SetToolTip(Me._MinTorqueValue, "Maximum airflow for CFM mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any change in the Max Airflow will require new value" & _
                        "s for A1-A4.")
        '
        '_maxTorqueTxt
        '
        Me._maxTorqueTxt.Location = New System.Drawing.Point(78, 3)
        Me._maxTorqueTxt.Name = "_maxTorqueTxt"
        Me._maxTorqueTxt.ReadOnly = True
        Me._maxTorqueTxt.Size = New System.Drawing.Size(57, 20)
        Me._maxTorqueTxt.TabIndex = 1
        Me._toolTips.SetToolTip(Me._maxTorqueTxt, "Maximum torque for Constant Torque mode.")
        '
        '_copyConstBtn
        '
        Me._copyConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._copyConstBtn.Location = New System.Drawing.Point(3, 3)
        Me._copyConstBtn.Name = "_copyConstBtn"
        Me._copyConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._copyConstBtn.Size = New System.Drawing.Size(125, 23)
        Me._copyConstBtn.TabIndex = 3
        Me._copyConstBtn.Text = "Copy Constants"
        Me._toolTips.SetToolTip(Me._copyConstBtn, "Copy Max Airflow and Eon Constants to ECM Toolbox Clipboard")
        Me._copyConstBtn.UseVisualStyleBackColor = True
        '
        '_maxAirflowTxt
        '
        Me._maxAirflowTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._maxAirflowTxt.Location = New System.Drawing.Point(77, 3)
        Me._maxAirflowTxt.Name = "_maxAirflowTxt"
        Me._maxAirflowTxt.Size = New System.Drawing.Size(60, 20)
        Me._maxAirflowTxt.TabIndex = 1
        Me._toolTips.SetToolTip(Me._maxAirflowTxt, "Maximum airflow for CFM mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any change in the Max Airflow will require new value" & _
                        "s for A1-A4.")
        '
        '_minAirflowValueTxt
        '
        Me._minAirflowValueTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._minAirflowValueTxt.Enabled = False
        Me._minAirflowValueTxt.Location = New System.Drawing.Point(143, 30)
        Me._minAirflowValueTxt.Name = "_minAirflowValueTxt"
        Me._minAirflowValueTxt.Size = New System.Drawing.Size(34, 20)
        Me._minAirflowValueTxt.TabIndex = 8
        Me._toolTips.SetToolTip(Me._minAirflowValueTxt, "Maximum airflow for CFM mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any change in the Max Airflow will require new value" & _
                        "s for A1-A4.")
        '
        '_constFlowPnl
        '
        Me._constFlowPnl.Controls.Add(Me._emulate2P3AirflowChk)
        Me._constFlowPnl.Controls.Add(Me._constAirflowGrp)
        Me._constFlowPnl.Controls.Add(Me._constTorqueGrp)
        Me._constFlowPnl.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me._constFlowPnl.Location = New System.Drawing.Point(468, 0)
        Me._constFlowPnl.Margin = New System.Windows.Forms.Padding(0)
        Me._constFlowPnl.Name = "_constFlowPnl"
        Me._ctrlLayoutPnl.SetRowSpan(Me._constFlowPnl, 4)
        Me._constFlowPnl.Size = New System.Drawing.Size(483, 396)
        Me._constFlowPnl.TabIndex = 5
        Me._toolTips.SetToolTip(Me._constFlowPnl, "Copy Max Airflow and Original 2.3 Constants")
        '
        '_emulate2P3AirflowChk
        '
        Me._emulate2P3AirflowChk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._emulate2P3AirflowChk.AutoSize = True
        Me._emulate2P3AirflowChk.Location = New System.Drawing.Point(12, 3)
        Me._emulate2P3AirflowChk.Margin = New System.Windows.Forms.Padding(12, 3, 3, 3)
        Me._emulate2P3AirflowChk.Name = "_emulate2P3AirflowChk"
        Me._emulate2P3AirflowChk.Size = New System.Drawing.Size(124, 17)
        Me._emulate2P3AirflowChk.TabIndex = 4
        Me._emulate2P3AirflowChk.Text = "2.3 Airflow Emulation"
        Me._emulate2P3AirflowChk.UseVisualStyleBackColor = True
        '
        '_constAirflowGrp
        '
        Me._constAirflowGrp.AutoSize = True
        Me._constAirflowGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._constAirflowGrp.Controls.Add(Me._constAirflowPnl)
        Me._constAirflowGrp.Location = New System.Drawing.Point(3, 26)
        Me._constAirflowGrp.Name = "_constAirflowGrp"
        Me._constAirflowGrp.Size = New System.Drawing.Size(461, 307)
        Me._constAirflowGrp.TabIndex = 0
        Me._constAirflowGrp.TabStop = False
        Me._constAirflowGrp.Text = "Constant Airflow"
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
        Me._constAirflowPnl.Size = New System.Drawing.Size(452, 272)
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
        Me._minMaxAirflowPnl.Controls.Add(Me._minAirflowValueTxt, 2, 1)
        Me._minMaxAirflowPnl.Controls.Add(Me._minAirflowUnitslbl, 3, 1)
        Me._minMaxAirflowPnl.Controls.Add(Me._maxAirflowUnitslbl, 3, 0)
        Me._minMaxAirflowPnl.Controls.Add(Me._maxAirflowLbl, 0, 0)
        Me._minMaxAirflowPnl.Controls.Add(Me._minAirflowLbl, 0, 1)
        Me._minMaxAirflowPnl.Controls.Add(Me._maxAirflowTxt, 1, 0)
        Me._minMaxAirflowPnl.Controls.Add(Me.cboMinAirflow, 1, 1)
        Me._minMaxAirflowPnl.Location = New System.Drawing.Point(3, 3)
        Me._minMaxAirflowPnl.Name = "_minMaxAirflowPnl"
        Me._minMaxAirflowPnl.RowCount = 2
        Me._minMaxAirflowPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._minMaxAirflowPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._minMaxAirflowPnl.Size = New System.Drawing.Size(251, 54)
        Me._minMaxAirflowPnl.TabIndex = 0
        '
        '_minAirflowUnitslbl
        '
        Me._minAirflowUnitslbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._minAirflowUnitslbl.AutoSize = True
        Me._minAirflowUnitslbl.Location = New System.Drawing.Point(183, 34)
        Me._minAirflowUnitslbl.Name = "_minAirflowUnitslbl"
        Me._minAirflowUnitslbl.Size = New System.Drawing.Size(31, 13)
        Me._minAirflowUnitslbl.TabIndex = 7
        Me._minAirflowUnitslbl.Text = "Units"
        '
        '_maxAirflowUnitslbl
        '
        Me._maxAirflowUnitslbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._maxAirflowUnitslbl.AutoSize = True
        Me._maxAirflowUnitslbl.Location = New System.Drawing.Point(183, 7)
        Me._maxAirflowUnitslbl.Name = "_maxAirflowUnitslbl"
        Me._maxAirflowUnitslbl.Size = New System.Drawing.Size(31, 13)
        Me._maxAirflowUnitslbl.TabIndex = 6
        Me._maxAirflowUnitslbl.Text = "Units"
        '
        '_maxAirflowLbl
        '
        Me._maxAirflowLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._maxAirflowLbl.AutoSize = True
        Me._maxAirflowLbl.Location = New System.Drawing.Point(3, 7)
        Me._maxAirflowLbl.Name = "_maxAirflowLbl"
        Me._maxAirflowLbl.Size = New System.Drawing.Size(61, 13)
        Me._maxAirflowLbl.TabIndex = 0
        Me._maxAirflowLbl.Text = "Max Airflow"
        '
        '_minAirflowLbl
        '
        Me._minAirflowLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._minAirflowLbl.AutoSize = True
        Me._minAirflowLbl.Location = New System.Drawing.Point(3, 34)
        Me._minAirflowLbl.Name = "_minAirflowLbl"
        Me._minAirflowLbl.Size = New System.Drawing.Size(58, 13)
        Me._minAirflowLbl.TabIndex = 2
        Me._minAirflowLbl.Text = "Min Airflow"
        '
        'cboMinAirflow
        '
        Me.cboMinAirflow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMinAirflow.FormattingEnabled = True
        Me.cboMinAirflow.Location = New System.Drawing.Point(77, 30)
        Me.cboMinAirflow.Name = "cboMinAirflow"
        Me.cboMinAirflow.Size = New System.Drawing.Size(60, 21)
        Me.cboMinAirflow.TabIndex = 5
        '
        '_constantsPnl
        '
        Me._constantsPnl.AutoSize = True
        Me._constantsPnl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me._constantsPnl.Controls.Add(Me._constants5p0Grp)
        Me._constantsPnl.Location = New System.Drawing.Point(3, 63)
        Me._constantsPnl.Name = "_constantsPnl"
        Me._constantsPnl.Size = New System.Drawing.Size(446, 171)
        Me._constantsPnl.TabIndex = 6
        Me._constantsPnl.WrapContents = False
        '
        '_constants5p0Grp
        '
        Me._constants5p0Grp.Controls.Add(Me.cmbAlgVer)
        Me._constants5p0Grp.Controls.Add(Me.lblAlgVer)
        Me._constants5p0Grp.Controls.Add(Me._airFlowConstCtrl)
        Me._constants5p0Grp.Controls.Add(Me._airFlowConstCtrl2)
        Me._constants5p0Grp.Location = New System.Drawing.Point(3, 3)
        Me._constants5p0Grp.Name = "_constants5p0Grp"
        Me._constants5p0Grp.Size = New System.Drawing.Size(440, 165)
        Me._constants5p0Grp.TabIndex = 6
        Me._constants5p0Grp.TabStop = False
        Me._constants5p0Grp.Text = "Airflow Constants"
        '
        'cmbAlgVer
        '
        Me.cmbAlgVer.FormattingEnabled = True
        Me.cmbAlgVer.Items.AddRange(New Object() {"1", "2"})
        Me.cmbAlgVer.Location = New System.Drawing.Point(100, 19)
        Me.cmbAlgVer.Name = "cmbAlgVer"
        Me.cmbAlgVer.Size = New System.Drawing.Size(33, 21)
        Me.cmbAlgVer.TabIndex = 3
        Me.cmbAlgVer.Text = "1"
        Me.cmbAlgVer.Visible = False
        '
        'lblAlgVer
        '
        Me.lblAlgVer.AutoSize = True
        Me.lblAlgVer.Location = New System.Drawing.Point(6, 22)
        Me.lblAlgVer.Name = "lblAlgVer"
        Me.lblAlgVer.Size = New System.Drawing.Size(88, 13)
        Me.lblAlgVer.TabIndex = 2
        Me.lblAlgVer.Text = "Algorithm Version"
        Me.lblAlgVer.Visible = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me._copyConstBtn)
        Me.FlowLayoutPanel2.Controls.Add(Me._pasteConstBtn)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 240)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(247, 29)
        Me.FlowLayoutPanel2.TabIndex = 8
        '
        '_pasteConstBtn
        '
        Me._pasteConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._pasteConstBtn.Location = New System.Drawing.Point(134, 3)
        Me._pasteConstBtn.Name = "_pasteConstBtn"
        Me._pasteConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._pasteConstBtn.Size = New System.Drawing.Size(104, 23)
        Me._pasteConstBtn.TabIndex = 2
        Me._pasteConstBtn.Text = "Paste Constants"
        Me._pasteConstBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._pasteConstBtn.UseVisualStyleBackColor = True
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
        '_constTorqueGrp
        '
        Me._constTorqueGrp.Controls.Add(Me._constTorquePnl)
        Me._constTorqueGrp.Location = New System.Drawing.Point(470, 3)
        Me._constTorqueGrp.Name = "_constTorqueGrp"
        Me._constTorqueGrp.Size = New System.Drawing.Size(252, 73)
        Me._constTorqueGrp.TabIndex = 1
        Me._constTorqueGrp.TabStop = False
        Me._constTorqueGrp.Text = "Constant Torque"
        '
        '_constTorquePnl
        '
        Me._constTorquePnl.ColumnCount = 4
        Me._constTorquePnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me._constTorquePnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._constTorquePnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me._constTorquePnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me._constTorquePnl.Controls.Add(Me._minTorqueUnitslbl, 3, 1)
        Me._constTorquePnl.Controls.Add(Me._maxTorqueUnitslbl, 3, 0)
        Me._constTorquePnl.Controls.Add(Me._minTorqueLbl, 0, 1)
        Me._constTorquePnl.Controls.Add(Me._maxTorqueLbl, 0, 0)
        Me._constTorquePnl.Controls.Add(Me._maxTorqueTxt, 1, 0)
        Me._constTorquePnl.Controls.Add(Me.cboMinTorque, 1, 1)
        Me._constTorquePnl.Controls.Add(Me._MinTorqueValue, 2, 1)
        Me._constTorquePnl.Location = New System.Drawing.Point(6, 19)
        Me._constTorquePnl.Name = "_constTorquePnl"
        Me._constTorquePnl.RowCount = 2
        Me._constTorquePnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me._constTorquePnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me._constTorquePnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._constTorquePnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._constTorquePnl.Size = New System.Drawing.Size(240, 51)
        Me._constTorquePnl.TabIndex = 0
        '
        '_minTorqueUnitslbl
        '
        Me._minTorqueUnitslbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._minTorqueUnitslbl.AutoSize = True
        Me._minTorqueUnitslbl.Location = New System.Drawing.Point(181, 31)
        Me._minTorqueUnitslbl.Name = "_minTorqueUnitslbl"
        Me._minTorqueUnitslbl.Size = New System.Drawing.Size(31, 13)
        Me._minTorqueUnitslbl.TabIndex = 11
        Me._minTorqueUnitslbl.Text = "Units"
        '
        '_maxTorqueUnitslbl
        '
        Me._maxTorqueUnitslbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._maxTorqueUnitslbl.AutoSize = True
        Me._maxTorqueUnitslbl.Location = New System.Drawing.Point(181, 6)
        Me._maxTorqueUnitslbl.Name = "_maxTorqueUnitslbl"
        Me._maxTorqueUnitslbl.Size = New System.Drawing.Size(31, 13)
        Me._maxTorqueUnitslbl.TabIndex = 10
        Me._maxTorqueUnitslbl.Text = "Units"
        '
        '_minTorqueLbl
        '
        Me._minTorqueLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._minTorqueLbl.AutoSize = True
        Me._minTorqueLbl.Location = New System.Drawing.Point(3, 31)
        Me._minTorqueLbl.Name = "_minTorqueLbl"
        Me._minTorqueLbl.Size = New System.Drawing.Size(61, 13)
        Me._minTorqueLbl.TabIndex = 2
        Me._minTorqueLbl.Text = "Min Torque"
        '
        '_maxTorqueLbl
        '
        Me._maxTorqueLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._maxTorqueLbl.AutoSize = True
        Me._maxTorqueLbl.Location = New System.Drawing.Point(3, 6)
        Me._maxTorqueLbl.Name = "_maxTorqueLbl"
        Me._maxTorqueLbl.Size = New System.Drawing.Size(64, 13)
        Me._maxTorqueLbl.TabIndex = 0
        Me._maxTorqueLbl.Text = "Max Torque"
        '
        'cboMinTorque
        '
        Me.cboMinTorque.FormattingEnabled = True
        Me.cboMinTorque.Location = New System.Drawing.Point(78, 28)
        Me.cboMinTorque.Name = "cboMinTorque"
        Me.cboMinTorque.Size = New System.Drawing.Size(57, 21)
        Me.cboMinTorque.TabIndex = 3
        '
        '_zoneControlGrp
        '
        Me._zoneControlGrp.Controls.Add(Me._zoneCtrlPnl)
        Me._zoneControlGrp.Location = New System.Drawing.Point(3, 262)
        Me._zoneControlGrp.Name = "_zoneControlGrp"
        Me._ctrlLayoutPnl.SetRowSpan(Me._zoneControlGrp, 2)
        Me._zoneControlGrp.Size = New System.Drawing.Size(294, 131)
        Me._zoneControlGrp.TabIndex = 4
        Me._zoneControlGrp.TabStop = False
        Me._zoneControlGrp.Text = "Zone Control"
        '
        '_zoneCtrlPnl
        '
        Me._zoneCtrlPnl.ColumnCount = 2
        Me._zoneCtrlPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._zoneCtrlPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._zoneCtrlPnl.Controls.Add(Me._zoneCoolLbl, 0, 0)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneEMLbl, 0, 1)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneHeatLbl, 0, 2)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneHPLbl, 0, 3)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneCoolCmb, 1, 0)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneHeatCmb, 1, 2)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneHPCmb, 1, 3)
        Me._zoneCtrlPnl.Controls.Add(Me._zoneEMCmb, 1, 1)
        Me._zoneCtrlPnl.Location = New System.Drawing.Point(6, 19)
        Me._zoneCtrlPnl.Name = "_zoneCtrlPnl"
        Me._zoneCtrlPnl.RowCount = 4
        Me._zoneCtrlPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._zoneCtrlPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._zoneCtrlPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._zoneCtrlPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._zoneCtrlPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._zoneCtrlPnl.Size = New System.Drawing.Size(139, 108)
        Me._zoneCtrlPnl.TabIndex = 0
        '
        '_zoneCoolLbl
        '
        Me._zoneCoolLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneCoolLbl.AutoSize = True
        Me._zoneCoolLbl.Location = New System.Drawing.Point(3, 7)
        Me._zoneCoolLbl.Name = "_zoneCoolLbl"
        Me._zoneCoolLbl.Size = New System.Drawing.Size(28, 13)
        Me._zoneCoolLbl.TabIndex = 0
        Me._zoneCoolLbl.Text = "Cool"
        '
        '_zoneEMLbl
        '
        Me._zoneEMLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneEMLbl.AutoSize = True
        Me._zoneEMLbl.Location = New System.Drawing.Point(3, 34)
        Me._zoneEMLbl.Name = "_zoneEMLbl"
        Me._zoneEMLbl.Size = New System.Drawing.Size(60, 13)
        Me._zoneEMLbl.TabIndex = 2
        Me._zoneEMLbl.Text = "Emergency"
        '
        '_zoneHeatLbl
        '
        Me._zoneHeatLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneHeatLbl.AutoSize = True
        Me._zoneHeatLbl.Location = New System.Drawing.Point(3, 61)
        Me._zoneHeatLbl.Name = "_zoneHeatLbl"
        Me._zoneHeatLbl.Size = New System.Drawing.Size(30, 13)
        Me._zoneHeatLbl.TabIndex = 4
        Me._zoneHeatLbl.Text = "Heat"
        '
        '_zoneHPLbl
        '
        Me._zoneHPLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._zoneHPLbl.AutoSize = True
        Me._zoneHPLbl.Location = New System.Drawing.Point(3, 88)
        Me._zoneHPLbl.Name = "_zoneHPLbl"
        Me._zoneHPLbl.Size = New System.Drawing.Size(60, 13)
        Me._zoneHPLbl.TabIndex = 6
        Me._zoneHPLbl.Text = "Heat Pump"
        '
        '_coolHeatPumpGrp
        '
        Me._coolHeatPumpGrp.Controls.Add(Me._coolHPPnl)
        Me._coolHeatPumpGrp.Location = New System.Drawing.Point(305, 124)
        Me._coolHeatPumpGrp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me._coolHeatPumpGrp.Name = "_coolHeatPumpGrp"
        Me._ctrlLayoutPnl.SetRowSpan(Me._coolHeatPumpGrp, 2)
        Me._coolHeatPumpGrp.Size = New System.Drawing.Size(160, 131)
        Me._coolHeatPumpGrp.TabIndex = 3
        Me._coolHeatPumpGrp.TabStop = False
        Me._coolHeatPumpGrp.Text = "Cooling / Heat Pump"
        '
        '_coolHPPnl
        '
        Me._coolHPPnl.ColumnCount = 2
        Me._coolHPPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._coolHPPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._coolHPPnl.Controls.Add(Me._kFanLbl, 0, 0)
        Me._coolHPPnl.Controls.Add(Me._kDeHumLbl, 0, 1)
        Me._coolHPPnl.Controls.Add(Me._k2SpdHiLbl, 0, 2)
        Me._coolHPPnl.Controls.Add(Me._k2SpdLoLbl, 0, 3)
        Me._coolHPPnl.Controls.Add(Me._kFanCmb, 1, 0)
        Me._coolHPPnl.Controls.Add(Me._kDeHumTxt, 1, 1)
        Me._coolHPPnl.Controls.Add(Me._k2SpdHiTxt, 1, 2)
        Me._coolHPPnl.Controls.Add(Me._k2SpdLoTxt, 1, 3)
        Me._coolHPPnl.Location = New System.Drawing.Point(6, 19)
        Me._coolHPPnl.Name = "_coolHPPnl"
        Me._coolHPPnl.RowCount = 4
        Me._coolHPPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._coolHPPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._coolHPPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._coolHPPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._coolHPPnl.Size = New System.Drawing.Size(150, 106)
        Me._coolHPPnl.TabIndex = 0
        '
        '_kFanLbl
        '
        Me._kFanLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kFanLbl.AutoSize = True
        Me._kFanLbl.Location = New System.Drawing.Point(3, 7)
        Me._kFanLbl.Name = "_kFanLbl"
        Me._kFanLbl.Size = New System.Drawing.Size(35, 13)
        Me._kFanLbl.TabIndex = 0
        Me._kFanLbl.Text = "K Fan"
        '
        '_kDeHumLbl
        '
        Me._kDeHumLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kDeHumLbl.AutoSize = True
        Me._kDeHumLbl.Location = New System.Drawing.Point(3, 33)
        Me._kDeHumLbl.Name = "_kDeHumLbl"
        Me._kDeHumLbl.Size = New System.Drawing.Size(53, 13)
        Me._kDeHumLbl.TabIndex = 2
        Me._kDeHumLbl.Text = "K DeHum"
        '
        '_k2SpdHiLbl
        '
        Me._k2SpdHiLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._k2SpdHiLbl.AutoSize = True
        Me._k2SpdHiLbl.Location = New System.Drawing.Point(3, 59)
        Me._k2SpdHiLbl.Name = "_k2SpdHiLbl"
        Me._k2SpdHiLbl.Size = New System.Drawing.Size(52, 13)
        Me._k2SpdHiLbl.TabIndex = 4
        Me._k2SpdHiLbl.Text = "K 2SpdHi"
        '
        '_k2SpdLoLbl
        '
        Me._k2SpdLoLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._k2SpdLoLbl.AutoSize = True
        Me._k2SpdLoLbl.Location = New System.Drawing.Point(3, 86)
        Me._k2SpdLoLbl.Name = "_k2SpdLoLbl"
        Me._k2SpdLoLbl.Size = New System.Drawing.Size(54, 13)
        Me._k2SpdLoLbl.TabIndex = 6
        Me._k2SpdLoLbl.Text = "K 2SpdLo"
        '
        '_outChannelGrp
        '
        Me._outChannelGrp.Controls.Add(Me._outChannelPnl)
        Me._outChannelGrp.Location = New System.Drawing.Point(3, 124)
        Me._outChannelGrp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me._outChannelGrp.Name = "_outChannelGrp"
        Me._outChannelGrp.Size = New System.Drawing.Size(294, 111)
        Me._outChannelGrp.TabIndex = 1
        Me._outChannelGrp.TabStop = False
        Me._outChannelGrp.Text = "Output Channel"
        '
        '_outChannelPnl
        '
        Me._outChannelPnl.ColumnCount = 3
        Me._outChannelPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
        Me._outChannelPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._outChannelPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me._outChannelPnl.Controls.Add(Me._auxOutLbl, 0, 0)
        Me._outChannelPnl.Controls.Add(Me._auxOutLoSpeedLbl, 0, 1)
        Me._outChannelPnl.Controls.Add(Me._auxOutBlinkLbl, 0, 2)
        Me._outChannelPnl.Controls.Add(Me._auxOutCmb, 1, 0)
        Me._outChannelPnl.Controls.Add(Me._auxOutLoSpeedCmb, 1, 1)
        Me._outChannelPnl.Controls.Add(Me._auxOutBlinkTxt, 1, 2)
        Me._outChannelPnl.Controls.Add(Me.lblAuxOutUnits, 2, 2)
        Me._outChannelPnl.Location = New System.Drawing.Point(6, 19)
        Me._outChannelPnl.Name = "_outChannelPnl"
        Me._outChannelPnl.RowCount = 3
        Me._outChannelPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._outChannelPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._outChannelPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._outChannelPnl.Size = New System.Drawing.Size(282, 86)
        Me._outChannelPnl.TabIndex = 0
        '
        '_auxOutLbl
        '
        Me._auxOutLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._auxOutLbl.AutoSize = True
        Me._auxOutLbl.Location = New System.Drawing.Point(3, 6)
        Me._auxOutLbl.Name = "_auxOutLbl"
        Me._auxOutLbl.Size = New System.Drawing.Size(60, 13)
        Me._auxOutLbl.TabIndex = 0
        Me._auxOutLbl.Text = "Aux Output"
        '
        '_auxOutLoSpeedLbl
        '
        Me._auxOutLoSpeedLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._auxOutLoSpeedLbl.AutoSize = True
        Me._auxOutLoSpeedLbl.Location = New System.Drawing.Point(3, 32)
        Me._auxOutLoSpeedLbl.Name = "_auxOutLoSpeedLbl"
        Me._auxOutLoSpeedLbl.Size = New System.Drawing.Size(88, 13)
        Me._auxOutLoSpeedLbl.TabIndex = 2
        Me._auxOutLoSpeedLbl.Text = "AuxOut LoSpeed"
        '
        '_auxOutBlinkLbl
        '
        Me._auxOutBlinkLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._auxOutBlinkLbl.AutoSize = True
        Me._auxOutBlinkLbl.Location = New System.Drawing.Point(3, 62)
        Me._auxOutBlinkLbl.Name = "_auxOutBlinkLbl"
        Me._auxOutBlinkLbl.Size = New System.Drawing.Size(68, 13)
        Me._auxOutBlinkLbl.TabIndex = 4
        Me._auxOutBlinkLbl.Text = "AuxOut Blink"
        '
        'lblAuxOutUnits
        '
        Me.lblAuxOutUnits.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAuxOutUnits.AutoSize = True
        Me.lblAuxOutUnits.Location = New System.Drawing.Point(167, 62)
        Me.lblAuxOutUnits.Name = "lblAuxOutUnits"
        Me.lblAuxOutUnits.Size = New System.Drawing.Size(0, 13)
        Me.lblAuxOutUnits.TabIndex = 6
        '
        '_heatBackupGrp
        '
        Me._heatBackupGrp.Controls.Add(Me._headBackupPnl)
        Me._heatBackupGrp.Location = New System.Drawing.Point(305, 3)
        Me._heatBackupGrp.Name = "_heatBackupGrp"
        Me._heatBackupGrp.Size = New System.Drawing.Size(160, 76)
        Me._heatBackupGrp.TabIndex = 2
        Me._heatBackupGrp.TabStop = False
        Me._heatBackupGrp.Text = "Heating / Backup Heat"
        '
        '_headBackupPnl
        '
        Me._headBackupPnl.ColumnCount = 2
        Me._headBackupPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.0!))
        Me._headBackupPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.0!))
        Me._headBackupPnl.Controls.Add(Me._kCombLbl, 0, 0)
        Me._headBackupPnl.Controls.Add(Me._kEMLbl, 0, 1)
        Me._headBackupPnl.Controls.Add(Me._kCombTxt, 1, 0)
        Me._headBackupPnl.Controls.Add(Me._kEMTxt, 1, 1)
        Me._headBackupPnl.Location = New System.Drawing.Point(6, 19)
        Me._headBackupPnl.Name = "_headBackupPnl"
        Me._headBackupPnl.RowCount = 2
        Me._headBackupPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._headBackupPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._headBackupPnl.Size = New System.Drawing.Size(150, 53)
        Me._headBackupPnl.TabIndex = 0
        '
        '_kCombLbl
        '
        Me._kCombLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kCombLbl.AutoSize = True
        Me._kCombLbl.Location = New System.Drawing.Point(3, 6)
        Me._kCombLbl.Name = "_kCombLbl"
        Me._kCombLbl.Size = New System.Drawing.Size(44, 13)
        Me._kCombLbl.TabIndex = 0
        Me._kCombLbl.Text = "K Comb"
        '
        '_kEMLbl
        '
        Me._kEMLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._kEMLbl.AutoSize = True
        Me._kEMLbl.Location = New System.Drawing.Point(3, 33)
        Me._kEMLbl.Name = "_kEMLbl"
        Me._kEMLbl.Size = New System.Drawing.Size(33, 13)
        Me._kEMLbl.TabIndex = 2
        Me._kEMLbl.Text = "K EM"
        '
        '_torqueCutGrp
        '
        Me._torqueCutGrp.Controls.Add(Me._torqueCutPnl)
        Me._torqueCutGrp.Location = New System.Drawing.Point(3, 3)
        Me._torqueCutGrp.Name = "_torqueCutGrp"
        Me._torqueCutGrp.Size = New System.Drawing.Size(294, 104)
        Me._torqueCutGrp.TabIndex = 0
        Me._torqueCutGrp.TabStop = False
        Me._torqueCutGrp.Text = "Torque Cutback"
        '
        '_torqueCutPnl
        '
        Me._torqueCutPnl.AutoSize = True
        Me._torqueCutPnl.ColumnCount = 3
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me._torqueCutPnl.Controls.Add(Me._hiLimitOscLbl, 0, 2)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitOscCmb, 0, 2)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitSpeedLbl, 0, 0)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitSpeedTxt, 1, 0)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitRateCmb, 1, 1)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitSpdUnitLbl, 2, 0)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitRateUnitLbl, 2, 1)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitRateLbl, 0, 1)
        Me._torqueCutPnl.Location = New System.Drawing.Point(6, 19)
        Me._torqueCutPnl.Name = "_torqueCutPnl"
        Me._torqueCutPnl.RowCount = 3
        Me._torqueCutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._torqueCutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me._torqueCutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._torqueCutPnl.Size = New System.Drawing.Size(278, 80)
        Me._torqueCutPnl.TabIndex = 0
        '
        '_hiLimitOscLbl
        '
        Me._hiLimitOscLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitOscLbl.AutoSize = True
        Me._hiLimitOscLbl.Location = New System.Drawing.Point(3, 60)
        Me._hiLimitOscLbl.Name = "_hiLimitOscLbl"
        Me._hiLimitOscLbl.Size = New System.Drawing.Size(89, 13)
        Me._hiLimitOscLbl.TabIndex = 7
        Me._hiLimitOscLbl.Text = "HiLimit Oscillation"
        '
        '_hiLimitSpeedLbl
        '
        Me._hiLimitSpeedLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitSpeedLbl.AutoSize = True
        Me._hiLimitSpeedLbl.Location = New System.Drawing.Point(3, 6)
        Me._hiLimitSpeedLbl.Name = "_hiLimitSpeedLbl"
        Me._hiLimitSpeedLbl.Size = New System.Drawing.Size(72, 13)
        Me._hiLimitSpeedLbl.TabIndex = 0
        Me._hiLimitSpeedLbl.Text = "HiLimit Speed"
        '
        '_hiLimitSpdUnitLbl
        '
        Me._hiLimitSpdUnitLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitSpdUnitLbl.AutoSize = True
        Me._hiLimitSpdUnitLbl.Location = New System.Drawing.Point(211, 6)
        Me._hiLimitSpdUnitLbl.Name = "_hiLimitSpdUnitLbl"
        Me._hiLimitSpdUnitLbl.Size = New System.Drawing.Size(31, 13)
        Me._hiLimitSpdUnitLbl.TabIndex = 4
        Me._hiLimitSpdUnitLbl.Text = "RPM"
        '
        '_hiLimitRateUnitLbl
        '
        Me._hiLimitRateUnitLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitRateUnitLbl.AutoSize = True
        Me._hiLimitRateUnitLbl.Location = New System.Drawing.Point(211, 33)
        Me._hiLimitRateUnitLbl.Name = "_hiLimitRateUnitLbl"
        Me._hiLimitRateUnitLbl.Size = New System.Drawing.Size(56, 13)
        Me._hiLimitRateUnitLbl.TabIndex = 5
        Me._hiLimitRateUnitLbl.Text = "oz-ft/RPM"
        '
        '_hiLimitRateLbl
        '
        Me._hiLimitRateLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitRateLbl.AutoSize = True
        Me._hiLimitRateLbl.Location = New System.Drawing.Point(3, 33)
        Me._hiLimitRateLbl.Name = "_hiLimitRateLbl"
        Me._hiLimitRateLbl.Size = New System.Drawing.Size(64, 13)
        Me._hiLimitRateLbl.TabIndex = 2
        Me._hiLimitRateLbl.Text = "HiLimit Rate"
        '
        '_ctrlLayoutPnl
        '
        Me._ctrlLayoutPnl.ColumnCount = 3
        Me._ctrlLayoutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 302.0!))
        Me._ctrlLayoutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 166.0!))
        Me._ctrlLayoutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me._ctrlLayoutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me._ctrlLayoutPnl.Controls.Add(Me._torqueCutGrp, 0, 0)
        Me._ctrlLayoutPnl.Controls.Add(Me._heatBackupGrp, 1, 0)
        Me._ctrlLayoutPnl.Controls.Add(Me._outChannelGrp, 0, 1)
        Me._ctrlLayoutPnl.Controls.Add(Me._coolHeatPumpGrp, 1, 1)
        Me._ctrlLayoutPnl.Controls.Add(Me._constFlowPnl, 2, 0)
        Me._ctrlLayoutPnl.Controls.Add(Me._zoneControlGrp, 0, 2)
        Me._ctrlLayoutPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._ctrlLayoutPnl.Location = New System.Drawing.Point(0, 0)
        Me._ctrlLayoutPnl.Name = "_ctrlLayoutPnl"
        Me._ctrlLayoutPnl.RowCount = 3
        Me._ctrlLayoutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 114.0!))
        Me._ctrlLayoutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 145.0!))
        Me._ctrlLayoutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._ctrlLayoutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me._ctrlLayoutPnl.Size = New System.Drawing.Size(1154, 396)
        Me._ctrlLayoutPnl.TabIndex = 0
        '
        '_airFlowConstCtrl
        '
        Me._airFlowConstCtrl.ConstantA1 = 0R
        Me._airFlowConstCtrl.ConstantA2 = 0R
        Me._airFlowConstCtrl.ConstantA3 = 0R
        Me._airFlowConstCtrl.ConstantA4 = 0R
        Me._airFlowConstCtrl.ctlEnabled = True
        Me._airFlowConstCtrl.Location = New System.Drawing.Point(6, 42)
        Me._airFlowConstCtrl.Name = "_airFlowConstCtrl"
        Me._airFlowConstCtrl.ProductType = ECM_Objects.UserMemory.ProductTypes.TRAC_4x4_Brighton
        Me._airFlowConstCtrl.Size = New System.Drawing.Size(200, 56)
        Me._airFlowConstCtrl.TabIndex = 1
        Me._airFlowConstCtrl.TabStop = False
        '
        '_airFlowConstCtrl2
        '
        Me._airFlowConstCtrl2.ConstantA0 = 0R
        Me._airFlowConstCtrl2.ConstantA1 = 0R
        Me._airFlowConstCtrl2.ConstantA2 = 0R
        Me._airFlowConstCtrl2.ConstantA3 = 0R
        Me._airFlowConstCtrl2.ConstantA4 = 0R
        Me._airFlowConstCtrl2.ConstantA5 = 0R
        Me._airFlowConstCtrl2.ConstantA6 = 0R
        Me._airFlowConstCtrl2.ctlEnabled = True
        Me._airFlowConstCtrl2.Location = New System.Drawing.Point(6, 24)
        Me._airFlowConstCtrl2.Name = "_airFlowConstCtrl2"
        Me._airFlowConstCtrl2.Size = New System.Drawing.Size(432, 130)
        Me._airFlowConstCtrl2.TabIndex = 4
        Me._airFlowConstCtrl2.TabStop = False
        Me._airFlowConstCtrl2.Visible = False
        '
        'Ctl_Multiplier_5P0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._ctrlLayoutPnl)
        Me.Name = "Ctl_Multiplier_5P0"
        Me.Size = New System.Drawing.Size(1154, 396)
        Me._constFlowPnl.ResumeLayout(False)
        Me._constFlowPnl.PerformLayout()
        Me._constAirflowGrp.ResumeLayout(False)
        Me._constAirflowGrp.PerformLayout()
        Me._constAirflowPnl.ResumeLayout(False)
        Me._constAirflowPnl.PerformLayout()
        Me._minMaxAirflowPnl.ResumeLayout(False)
        Me._minMaxAirflowPnl.PerformLayout()
        Me._constantsPnl.ResumeLayout(False)
        Me._constants5p0Grp.ResumeLayout(False)
        Me._constants5p0Grp.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me._constTorqueGrp.ResumeLayout(False)
        Me._constTorquePnl.ResumeLayout(False)
        Me._constTorquePnl.PerformLayout()
        Me._zoneControlGrp.ResumeLayout(False)
        Me._zoneCtrlPnl.ResumeLayout(False)
        Me._zoneCtrlPnl.PerformLayout()
        Me._coolHeatPumpGrp.ResumeLayout(False)
        Me._coolHPPnl.ResumeLayout(False)
        Me._coolHPPnl.PerformLayout()
        Me._outChannelGrp.ResumeLayout(False)
        Me._outChannelPnl.ResumeLayout(False)
        Me._outChannelPnl.PerformLayout()
        Me._heatBackupGrp.ResumeLayout(False)
        Me._headBackupPnl.ResumeLayout(False)
        Me._headBackupPnl.PerformLayout()
        Me._torqueCutGrp.ResumeLayout(False)
        Me._torqueCutGrp.PerformLayout()
        Me._torqueCutPnl.ResumeLayout(False)
        Me._torqueCutPnl.PerformLayout()
        Me._ctrlLayoutPnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents _zoneControlGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _zoneCtrlPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _zoneCoolLbl As System.Windows.Forms.Label
    Friend WithEvents _zoneEMLbl As System.Windows.Forms.Label
    Friend WithEvents _zoneHeatLbl As System.Windows.Forms.Label
    Friend WithEvents _zoneHPLbl As System.Windows.Forms.Label
    Friend WithEvents _zoneCoolCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _zoneHeatCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _zoneHPCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _zoneEMCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _ctrlLayoutPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _torqueCutGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _torqueCutPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _hiLimitOscLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitOscCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _hiLimitSpeedLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitSpeedTxt As System.Windows.Forms.TextBox
    Friend WithEvents _hiLimitRateCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _hiLimitSpdUnitLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitRateUnitLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitRateLbl As System.Windows.Forms.Label
    Friend WithEvents _heatBackupGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _headBackupPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _kCombLbl As System.Windows.Forms.Label
    Friend WithEvents _kEMLbl As System.Windows.Forms.Label
    Friend WithEvents _kCombTxt As System.Windows.Forms.TextBox
    Friend WithEvents _kEMTxt As System.Windows.Forms.TextBox
    Friend WithEvents _outChannelGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _outChannelPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _auxOutLbl As System.Windows.Forms.Label
    Friend WithEvents _auxOutLoSpeedLbl As System.Windows.Forms.Label
    Friend WithEvents _auxOutBlinkLbl As System.Windows.Forms.Label
    Friend WithEvents _auxOutCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _auxOutLoSpeedCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _auxOutBlinkTxt As System.Windows.Forms.TextBox
    Friend WithEvents lblAuxOutUnits As System.Windows.Forms.Label
    Friend WithEvents _coolHeatPumpGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _coolHPPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _kFanLbl As System.Windows.Forms.Label
    Friend WithEvents _kDeHumLbl As System.Windows.Forms.Label
    Friend WithEvents _k2SpdHiLbl As System.Windows.Forms.Label
    Friend WithEvents _k2SpdLoLbl As System.Windows.Forms.Label
    Friend WithEvents _kFanCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _kDeHumTxt As System.Windows.Forms.TextBox
    Friend WithEvents _k2SpdHiTxt As System.Windows.Forms.TextBox
    Friend WithEvents _k2SpdLoTxt As System.Windows.Forms.TextBox
    Friend WithEvents _constFlowPnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _emulate2P3AirflowChk As System.Windows.Forms.CheckBox
    Friend WithEvents _constAirflowGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _constAirflowPnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _minMaxAirflowPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _minAirflowValueTxt As System.Windows.Forms.TextBox
    Friend WithEvents _minAirflowUnitslbl As System.Windows.Forms.Label
    Friend WithEvents _maxAirflowUnitslbl As System.Windows.Forms.Label
    Friend WithEvents _maxAirflowLbl As System.Windows.Forms.Label
    Friend WithEvents _minAirflowLbl As System.Windows.Forms.Label
    Friend WithEvents _maxAirflowTxt As System.Windows.Forms.TextBox
    Friend WithEvents cboMinAirflow As System.Windows.Forms.ComboBox
    Friend WithEvents _constantsPnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _constants5p0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents _airFlowConstCtrl As Controls_Configuration.A_Constants
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _copyConstBtn As System.Windows.Forms.Button
    Friend WithEvents _pasteConstBtn As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _constTorqueGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _constTorquePnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _minTorqueUnitslbl As System.Windows.Forms.Label
    Friend WithEvents _maxTorqueUnitslbl As System.Windows.Forms.Label
    Friend WithEvents _minTorqueLbl As System.Windows.Forms.Label
    Friend WithEvents _maxTorqueLbl As System.Windows.Forms.Label
    Friend WithEvents _maxTorqueTxt As System.Windows.Forms.TextBox
    Friend WithEvents cboMinTorque As System.Windows.Forms.ComboBox
    Friend WithEvents _MinTorqueValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbAlgVer As System.Windows.Forms.ComboBox
    Friend WithEvents lblAlgVer As System.Windows.Forms.Label
    Friend WithEvents _airFlowConstCtrl2 As Controls_Configuration.A_Constants_CCFM2
End Class
