<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customer_Configuration_CR142_Lorrovex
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_CR142_Lorrovex))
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
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.lblBraking = New System.Windows.Forms.Label()
        Me.lblSpeedRange = New System.Windows.Forms.Label()
        Me.lblInputVoltage = New System.Windows.Forms.Label()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.tabPWM = New System.Windows.Forms.TabPage()
        Me.Ctl_Configure_PWMSignal_CR1421 = New Controls_Configuration.Ctl_Configure_PWMSignal_CR142_Lorrovex()
        Me.TabDisc = New System.Windows.Forms.TabPage()
        Me.Ctl_Configure_DiscreteSignal_CR1421 = New Controls_Configuration.Ctl_Configure_DiscreteSignal_CR142_Lorrovex()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPWM.SuspendLayout()
        Me.TabDisc.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.cboHP.Items.AddRange(New Object() {"1/5", "1/3"})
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
        Me.cboNumTaps.Items.AddRange(New Object() {"1", "2", "3", "4"})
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
        Me.cboMode.Items.AddRange(New Object() {"Discrete Speeds", "Variable Speed", "Autoswitch"})
        Me.cboMode.Location = New System.Drawing.Point(100, 8)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelp.Location = New System.Drawing.Point(0, 470)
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
        Me.cboPgmVolts.Items.AddRange(New Object() {"115Vac", "208-230Vac", "460Vac"})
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
        Me.cboBraking.Location = New System.Drawing.Point(100, 128)
        Me.cboBraking.Name = "cboBraking"
        Me.cboBraking.Size = New System.Drawing.Size(132, 21)
        Me.cboBraking.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cboBraking, "Select braking option.")
        Me.cboBraking.Visible = False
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
        Me.cboInputVoltage.Items.AddRange(New Object() {"Line Voltage", "24 V"})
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
        Me.lblBraking.Location = New System.Drawing.Point(4, 132)
        Me.lblBraking.Name = "lblBraking"
        Me.lblBraking.Size = New System.Drawing.Size(88, 14)
        Me.lblBraking.TabIndex = 25
        Me.lblBraking.Text = "Braking Enabled"
        Me.lblBraking.Visible = False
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
        Me.tabPWM.Controls.Add(Me.Ctl_Configure_PWMSignal_CR1421)
        Me.tabPWM.Location = New System.Drawing.Point(4, 22)
        Me.tabPWM.Name = "tabPWM"
        Me.tabPWM.Size = New System.Drawing.Size(855, 278)
        Me.tabPWM.TabIndex = 0
        Me.tabPWM.Text = "PWM Signal"
        '
        'Ctl_Configure_PWMSignal_CR1421
        '
        Me.Ctl_Configure_PWMSignal_CR1421.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Configure_PWMSignal_CR1421.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_PWMSignal_CR1421.Name = "Ctl_Configure_PWMSignal_CR1421"
        Me.Ctl_Configure_PWMSignal_CR1421.Size = New System.Drawing.Size(855, 278)
        Me.Ctl_Configure_PWMSignal_CR1421.TabIndex = 0
        '
        'TabDisc
        '
        Me.TabDisc.Controls.Add(Me.Ctl_Configure_DiscreteSignal_CR1421)
        Me.TabDisc.Location = New System.Drawing.Point(4, 22)
        Me.TabDisc.Name = "TabDisc"
        Me.TabDisc.Size = New System.Drawing.Size(855, 278)
        Me.TabDisc.TabIndex = 1
        Me.TabDisc.Text = "Discrete Signal"
        '
        'Ctl_Configure_DiscreteSignal_CR1421
        '
        Me.Ctl_Configure_DiscreteSignal_CR1421.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Configure_DiscreteSignal_CR1421.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_DiscreteSignal_CR1421.Name = "Ctl_Configure_DiscreteSignal_CR1421"
        Me.Ctl_Configure_DiscreteSignal_CR1421.Size = New System.Drawing.Size(855, 278)
        Me.Ctl_Configure_DiscreteSignal_CR1421.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPWM)
        Me.TabControl1.Controls.Add(Me.TabDisc)
        Me.TabControl1.ItemSize = New System.Drawing.Size(71, 18)
        Me.TabControl1.Location = New System.Drawing.Point(4, 160)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(863, 304)
        Me.TabControl1.TabIndex = 65
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(666, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 69
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(654, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_CR142_Lorrovex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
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
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "Customer_Configuration_CR142_Lorrovex"
        Me.Size = New System.Drawing.Size(866, 546)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPWM.ResumeLayout(False)
        Me.TabDisc.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Ctl_Configure_PWMSignal_CR1421 As Controls_Configuration.Ctl_Configure_PWMSignal_CR142_Lorrovex
    Friend WithEvents Ctl_Configure_DiscreteSignal_CR1421 As Controls_Configuration.Ctl_Configure_DiscreteSignal_CR142_Lorrovex
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
