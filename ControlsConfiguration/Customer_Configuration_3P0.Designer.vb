<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customer_Configuration_3P0
    Inherits CustomerConfigurationBase

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_3P0))
        Me.lblHP = New System.Windows.Forms.Label()
        Me._horsePowerCmb = New System.Windows.Forms.ComboBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me._opModeCmb = New System.Windows.Forms.ComboBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._voltageCmb = New System.Windows.Forms.ComboBox()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me._unitsGrp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me._unitsPctOpt = New System.Windows.Forms.RadioButton()
        Me._unitsEnglishOpt = New System.Windows.Forms.RadioButton()
        Me._unitsMetricOpt = New System.Windows.Forms.RadioButton()
        Me._regModeCmb = New System.Windows.Forms.ComboBox()
        Me._regModeLbl = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPWMSignal = New System.Windows.Forms.TabPage()
        Me._PWMSignal3P0Ctl = New Ctl_Configure_PWMSignal_3P0()
        Me.tabMultipliers = New System.Windows.Forms.TabPage()
        Me._Mult3P0Ctl = New Ctl_Multiplier_3P0()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._unitsGrp.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabPWMSignal.SuspendLayout()
        Me.tabMultipliers.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 59)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(80, 14)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        '_horsePowerCmb
        '
        Me._horsePowerCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._horsePowerCmb.Items.AddRange(New Object() {"1/3 (Up to 1200 RPM)", "1/3 (Up to 1800 RPM)", "1/3 (Up to 1800 RPM - CE only)", "1/2 (Up to 1200 RPM)", "1/2 (Up to 1800 RPM)", "3/4 (Up to 1200 RPM - Short Stack)", "3/4 (Up to 1200 RPM - Long Stack)", "3/4 (Up to 1800 RPM)", "1 (Up to 1200 RPM)", "1 (Up to 1800 RPM)"})
        Me._horsePowerCmb.Location = New System.Drawing.Point(100, 56)
        Me._horsePowerCmb.Name = "_horsePowerCmb"
        Me._horsePowerCmb.Size = New System.Drawing.Size(247, 21)
        Me._horsePowerCmb.TabIndex = 2
        Me._toolTips.SetToolTip(Me._horsePowerCmb, "Select the Horsepower of this design.")
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Location = New System.Drawing.Point(4, 11)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(83, 13)
        Me.lblMode.TabIndex = 21
        Me.lblMode.Text = "Operating Mode"
        '
        '_opModeCmb
        '
        Me._opModeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._opModeCmb.Items.AddRange(New Object() {"Variable Speed", "Digital Serial Interface"})
        Me._opModeCmb.Location = New System.Drawing.Point(100, 8)
        Me._opModeCmb.Name = "_opModeCmb"
        Me._opModeCmb.Size = New System.Drawing.Size(247, 21)
        Me._opModeCmb.TabIndex = 0
        Me._toolTips.SetToolTip(Me._opModeCmb, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(7, 479)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(670, 76)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        '_voltageCmb
        '
        Me._voltageCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._voltageCmb.Items.AddRange(New Object() {"120v/240v", "277v"})
        Me._voltageCmb.Location = New System.Drawing.Point(100, 32)
        Me._voltageCmb.Name = "_voltageCmb"
        Me._voltageCmb.Size = New System.Drawing.Size(247, 21)
        Me._voltageCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._voltageCmb, "Select voltage of motors that will be used with this motor program.")
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 35)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(80, 14)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        '_unitsGrp
        '
        Me._unitsGrp.Controls.Add(Me.FlowLayoutPanel1)
        Me._unitsGrp.Location = New System.Drawing.Point(353, 8)
        Me._unitsGrp.Name = "_unitsGrp"
        Me._unitsGrp.Size = New System.Drawing.Size(214, 108)
        Me._unitsGrp.TabIndex = 25
        Me._unitsGrp.TabStop = False
        Me._unitsGrp.Text = "Demand Units"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsPctOpt)
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsEnglishOpt)
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsMetricOpt)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(200, 83)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        '_unitsPctOpt
        '
        Me._unitsPctOpt.AutoSize = True
        Me._unitsPctOpt.Location = New System.Drawing.Point(3, 3)
        Me._unitsPctOpt.Name = "_unitsPctOpt"
        Me._unitsPctOpt.Size = New System.Drawing.Size(187, 17)
        Me._unitsPctOpt.TabIndex = 0
        Me._unitsPctOpt.Text = "Percent of Motor Max Demand (%)"
        Me._unitsPctOpt.UseVisualStyleBackColor = True
        '
        '_unitsEnglishOpt
        '
        Me._unitsEnglishOpt.AutoSize = True
        Me._unitsEnglishOpt.Checked = True
        Me._unitsEnglishOpt.Location = New System.Drawing.Point(3, 26)
        Me._unitsEnglishOpt.Name = "_unitsEnglishOpt"
        Me._unitsEnglishOpt.Size = New System.Drawing.Size(159, 17)
        Me._unitsEnglishOpt.TabIndex = 1
        Me._unitsEnglishOpt.TabStop = True
        Me._unitsEnglishOpt.Text = "Cubic Feet / Minute (ft^3/m)"
        Me._unitsEnglishOpt.UseVisualStyleBackColor = True
        '
        '_unitsMetricOpt
        '
        Me._unitsMetricOpt.AutoSize = True
        Me._unitsMetricOpt.Location = New System.Drawing.Point(3, 49)
        Me._unitsMetricOpt.Name = "_unitsMetricOpt"
        Me._unitsMetricOpt.Size = New System.Drawing.Size(161, 17)
        Me._unitsMetricOpt.TabIndex = 2
        Me._unitsMetricOpt.Text = "Cubic Meters / Hour (m^3/h)"
        Me._unitsMetricOpt.UseVisualStyleBackColor = True
        '
        '_regModeCmb
        '
        Me._regModeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._regModeCmb.Items.AddRange(New Object() {"Torque", "Airflow", "Speed"})
        Me._regModeCmb.Location = New System.Drawing.Point(100, 83)
        Me._regModeCmb.Name = "_regModeCmb"
        Me._regModeCmb.Size = New System.Drawing.Size(247, 21)
        Me._regModeCmb.TabIndex = 26
        '
        '_regModeLbl
        '
        Me._regModeLbl.AutoSize = True
        Me._regModeLbl.Location = New System.Drawing.Point(4, 86)
        Me._regModeLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._regModeLbl.Name = "_regModeLbl"
        Me._regModeLbl.Size = New System.Drawing.Size(88, 13)
        Me._regModeLbl.TabIndex = 27
        Me._regModeLbl.Text = "Regulation Mode"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPWMSignal)
        Me.TabControl1.Controls.Add(Me.tabMultipliers)
        Me.TabControl1.Location = New System.Drawing.Point(7, 124)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(670, 349)
        Me.TabControl1.TabIndex = 28
        '
        'tabPWMSignal
        '
        Me.tabPWMSignal.Controls.Add(Me._PWMSignal3P0Ctl)
        Me.tabPWMSignal.Location = New System.Drawing.Point(4, 22)
        Me.tabPWMSignal.Name = "tabPWMSignal"
        Me.tabPWMSignal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPWMSignal.Size = New System.Drawing.Size(662, 323)
        Me.tabPWMSignal.TabIndex = 0
        Me.tabPWMSignal.Text = "PWM Signal"
        Me.tabPWMSignal.UseVisualStyleBackColor = True
        '
        '_PWMSignal3P0Ctl
        '
        Me._PWMSignal3P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._PWMSignal3P0Ctl.EE = Nothing
        Me._PWMSignal3P0Ctl.Location = New System.Drawing.Point(3, 3)
        Me._PWMSignal3P0Ctl.Name = "_PWMSignal3P0Ctl"
        Me._PWMSignal3P0Ctl.Size = New System.Drawing.Size(656, 317)
        Me._PWMSignal3P0Ctl.TabIndex = 0
        '
        'tabMultipliers
        '
        Me.tabMultipliers.Controls.Add(Me._Mult3P0Ctl)
        Me.tabMultipliers.Location = New System.Drawing.Point(4, 22)
        Me.tabMultipliers.Name = "tabMultipliers"
        Me.tabMultipliers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMultipliers.Size = New System.Drawing.Size(662, 323)
        Me.tabMultipliers.TabIndex = 1
        Me.tabMultipliers.Text = "Multipliers"
        Me.tabMultipliers.UseVisualStyleBackColor = True
        '
        '_Mult3P0Ctl
        '
        Me._Mult3P0Ctl.App = Nothing
        Me._Mult3P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._Mult3P0Ctl.Location = New System.Drawing.Point(3, 3)
        Me._Mult3P0Ctl.Name = "_Mult3P0Ctl"
        Me._Mult3P0Ctl.Size = New System.Drawing.Size(656, 317)
        Me._Mult3P0Ctl.TabIndex = 0
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(582, 107)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 32
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(570, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_3P0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me._regModeLbl)
        Me.Controls.Add(Me._regModeCmb)
        Me.Controls.Add(Me._unitsGrp)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me._voltageCmb)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me._opModeCmb)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me._horsePowerCmb)
        Me.Name = "Customer_Configuration_3P0"
        Me.Size = New System.Drawing.Size(683, 568)
        Me._unitsGrp.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabPWMSignal.ResumeLayout(False)
        Me.tabMultipliers.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents _horsePowerCmb As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents _opModeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents _unitsGrp As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _unitsPctOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _unitsEnglishOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _unitsMetricOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _regModeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _regModeLbl As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPWMSignal As System.Windows.Forms.TabPage
    Friend WithEvents tabMultipliers As System.Windows.Forms.TabPage
    Friend WithEvents _Mult3P0Ctl As Ctl_Multiplier_3P0
    Friend WithEvents _PWMSignal3P0Ctl As Ctl_Configure_PWMSignal_3P0
    Friend WithEvents _voltageCmb As System.Windows.Forms.ComboBox
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
