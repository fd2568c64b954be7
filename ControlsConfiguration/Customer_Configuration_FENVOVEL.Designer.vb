Partial Class Customer_Configuration_FENVOVEL
    Inherits Controls_Configuration.CustomerConfigurationBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents tabPWM As System.Windows.Forms.TabPage
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Ctl_Configure_PWMSignal1 As Controls_Configuration.Ctl_Configure_PWMSignal_FENVOVEL
    Friend WithEvents Ctl_Configure_DiscreteSignal1 As Controls_Configuration.Ctl_Configure_DiscreteSignal_FENVOVEL
    Friend WithEvents cboRegulationMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegMode As System.Windows.Forms.Label
    Friend WithEvents gpPwrConstants As System.Windows.Forms.GroupBox
    Friend WithEvents PwrConstants As A_Constants
    Friend WithEvents gpFBckConstants As System.Windows.Forms.GroupBox
    Friend WithEvents FBckConstants As K_Constants
    Friend WithEvents cboNbrPoles As System.Windows.Forms.ComboBox
    Friend WithEvents lblNbrPoles As System.Windows.Forms.Label
    Friend WithEvents tabDisc As System.Windows.Forms.TabPage
    Friend WithEvents gbDemandPref As System.Windows.Forms.GroupBox
    Friend WithEvents rbSpecPct As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpecDemand As System.Windows.Forms.RadioButton
    Friend WithEvents Ctl_Configure_PWMSignal_FENVOVEL1 As Controls_Configuration.Ctl_Configure_PWMSignal_FENVOVEL
    Friend WithEvents Ctl_Configure_DiscreteSignal_FENVOVEL1 As Controls_Configuration.Ctl_Configure_DiscreteSignal_FENVOVEL

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_FENVOVEL))
        Me.lblHP = New System.Windows.Forms.Label()
        Me.cboHP = New System.Windows.Forms.ComboBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox()
        Me.cboRegulationMode = New System.Windows.Forms.ComboBox()
        Me.cboNbrPoles = New System.Windows.Forms.ComboBox()
        Me.lblPgmVolts = New System.Windows.Forms.Label()
        Me.tabPWM = New System.Windows.Forms.TabPage()
        Me.tabDisc = New System.Windows.Forms.TabPage()
        Me.Ctl_Configure_PWMSignal1 = New Controls_Configuration.Ctl_Configure_PWMSignal_FENVOVEL()
        Me.Ctl_Configure_DiscreteSignal1 = New Controls_Configuration.Ctl_Configure_DiscreteSignal_FENVOVEL()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.lblRegMode = New System.Windows.Forms.Label()
        Me.gpPwrConstants = New System.Windows.Forms.GroupBox()
        Me.PwrConstants = New Controls_Configuration.A_Constants()
        Me.gpFBckConstants = New System.Windows.Forms.GroupBox()
        Me.FBckConstants = New Controls_Configuration.K_Constants()
        Me.lblNbrPoles = New System.Windows.Forms.Label()
        Me.gbDemandPref = New System.Windows.Forms.GroupBox()
        Me.rbSpecPct = New System.Windows.Forms.RadioButton()
        Me.rbSpecDemand = New System.Windows.Forms.RadioButton()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.gpPwrConstants.SuspendLayout()
        Me.gpFBckConstants.SuspendLayout()
        Me.gbDemandPref.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(5, 73)
        Me.lblHP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(117, 17)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/6"})
        Me.cboHP.Location = New System.Drawing.Point(133, 69)
        Me.cboHP.Margin = New System.Windows.Forms.Padding(4)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(175, 24)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(5, 14)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(117, 17)
        Me.lblMode.TabIndex = 21
        Me.lblMode.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"Variable Speed", "Digital Serial Interface"})
        Me.cboMode.Location = New System.Drawing.Point(133, 10)
        Me.cboMode.Margin = New System.Windows.Forms.Padding(4)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(175, 24)
        Me.cboMode.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboMode, "Select Discrete Speeds for 24VAC or 15 to 23VDC input control, or select Variable " & _
        "Speed for PWM input control (for development purposes).")
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelp.Location = New System.Drawing.Point(0, 535)
        Me.txtHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(1133, 93)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"120Vac"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(133, 39)
        Me.cboPgmVolts.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(175, 24)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'cboRegulationMode
        '
        Me.cboRegulationMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegulationMode.Items.AddRange(New Object() {"Torque", "Speed", "Power"})
        Me.cboRegulationMode.Location = New System.Drawing.Point(133, 98)
        Me.cboRegulationMode.Margin = New System.Windows.Forms.Padding(4)
        Me.cboRegulationMode.Name = "cboRegulationMode"
        Me.cboRegulationMode.Size = New System.Drawing.Size(175, 24)
        Me.cboRegulationMode.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.cboRegulationMode, "Select regulation mode.")
        '
        'cboNbrPoles
        '
        Me.cboNbrPoles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNbrPoles.Items.AddRange(New Object() {"2", "4", "5", "6"})
        Me.cboNbrPoles.Location = New System.Drawing.Point(133, 128)
        Me.cboNbrPoles.Margin = New System.Windows.Forms.Padding(4)
        Me.cboNbrPoles.Name = "cboNbrPoles"
        Me.cboNbrPoles.Size = New System.Drawing.Size(175, 24)
        Me.cboNbrPoles.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.cboNbrPoles, "Select number of Pole Pairs in motor.")
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(5, 43)
        Me.lblPgmVolts.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(117, 17)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage"
        '
        'tabPWM
        '
        Me.tabPWM.Controls.Add(Me.Ctl_Configure_PWMSignal1)
        Me.tabPWM.Location = New System.Drawing.Point(4, 22)
        Me.tabPWM.Margin = New System.Windows.Forms.Padding(4)
        Me.tabPWM.Name = "tabPWM"
        Me.tabPWM.Size = New System.Drawing.Size(1084, 349)
        Me.tabPWM.TabIndex = 0
        Me.tabPWM.Text = "PWM Signal"
        '
        'Ctl_Configure_PWMSignal1
        '
        Me.Ctl_Configure_PWMSignal1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Configure_PWMSignal1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_PWMSignal1.Name = "Ctl_Configure_PWMSignal1"
        Me.Ctl_Configure_PWMSignal1.Size = New System.Drawing.Size(1084, 349)
        Me.Ctl_Configure_PWMSignal1.TabIndex = 0
        '
        'tabDisc
        '
        Me.tabDisc.Controls.Add(Me.Ctl_Configure_DiscreteSignal1)
        Me.tabDisc.Location = New System.Drawing.Point(4, 22)
        Me.tabDisc.Margin = New System.Windows.Forms.Padding(4)
        Me.tabDisc.Name = "tabDisc"
        Me.tabDisc.Size = New System.Drawing.Size(1084, 349)
        Me.tabDisc.TabIndex = 1
        Me.tabDisc.Text = "Discrete Signal"
        '
        'Ctl_Configure_DiscreteSignal1
        '
        Me.Ctl_Configure_DiscreteSignal1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_Configure_DiscreteSignal1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_Configure_DiscreteSignal1.Name = "Ctl_Configure_DiscreteSignal1"
        Me.Ctl_Configure_DiscreteSignal1.Size = New System.Drawing.Size(1084, 349)
        Me.Ctl_Configure_DiscreteSignal1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPWM)
        Me.TabControl1.Controls.Add(Me.tabDisc)
        Me.TabControl1.ItemSize = New System.Drawing.Size(71, 18)
        Me.TabControl1.Location = New System.Drawing.Point(5, 162)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1092, 375)
        Me.TabControl1.TabIndex = 65
        '
        'lblRegMode
        '
        Me.lblRegMode.Location = New System.Drawing.Point(5, 103)
        Me.lblRegMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRegMode.Name = "lblRegMode"
        Me.lblRegMode.Size = New System.Drawing.Size(123, 17)
        Me.lblRegMode.TabIndex = 67
        Me.lblRegMode.Text = "Regulation Mode"
        '
        'gpPwrConstants
        '
        Me.gpPwrConstants.Controls.Add(Me.PwrConstants)
        Me.gpPwrConstants.Location = New System.Drawing.Point(312, 10)
        Me.gpPwrConstants.Margin = New System.Windows.Forms.Padding(4)
        Me.gpPwrConstants.Name = "gpPwrConstants"
        Me.gpPwrConstants.Padding = New System.Windows.Forms.Padding(4)
        Me.gpPwrConstants.Size = New System.Drawing.Size(288, 98)
        Me.gpPwrConstants.TabIndex = 68
        Me.gpPwrConstants.TabStop = False
        Me.gpPwrConstants.Text = "Power Constants"
        Me.gpPwrConstants.Visible = False
        '
        'PwrConstants
        '
        Me.PwrConstants.ConstantA1 = 0.0R
        Me.PwrConstants.ConstantA2 = 0.0R
        Me.PwrConstants.ConstantA3 = 0.0R
        Me.PwrConstants.ConstantA4 = 0.0R
        Me.PwrConstants.ctlEnabled = False
        Me.PwrConstants.Location = New System.Drawing.Point(11, 20)
        Me.PwrConstants.Margin = New System.Windows.Forms.Padding(4)
        Me.PwrConstants.Name = "PwrConstants"
        Me.PwrConstants.ProductType = ECM_Objects.UserMemory.ProductTypes.PM
        Me.PwrConstants.Size = New System.Drawing.Size(267, 69)
        Me.PwrConstants.TabIndex = 0
        Me.PwrConstants.Visible = False
        '
        'gpFBckConstants
        '
        Me.gpFBckConstants.Controls.Add(Me.FBckConstants)
        Me.gpFBckConstants.Location = New System.Drawing.Point(312, 10)
        Me.gpFBckConstants.Margin = New System.Windows.Forms.Padding(4)
        Me.gpFBckConstants.Name = "gpFBckConstants"
        Me.gpFBckConstants.Padding = New System.Windows.Forms.Padding(4)
        Me.gpFBckConstants.Size = New System.Drawing.Size(288, 94)
        Me.gpFBckConstants.TabIndex = 69
        Me.gpFBckConstants.TabStop = False
        Me.gpFBckConstants.Text = "Feedback Constants"
        Me.gpFBckConstants.Visible = False
        '
        'FBckConstants
        '
        Me.FBckConstants.ConstantKd = 0.0R
        Me.FBckConstants.ConstantKi = 0.0R
        Me.FBckConstants.ConstantKp = 0.0R
        Me.FBckConstants.ctlEnabled = False
        Me.FBckConstants.Location = New System.Drawing.Point(11, 15)
        Me.FBckConstants.Margin = New System.Windows.Forms.Padding(4)
        Me.FBckConstants.Name = "FBckConstants"
        Me.FBckConstants.ProductType = ECM_Objects.UserMemory.ProductTypes.PC
        Me.FBckConstants.Size = New System.Drawing.Size(267, 69)
        Me.FBckConstants.TabIndex = 0
        Me.FBckConstants.Visible = False
        '
        'lblNbrPoles
        '
        Me.lblNbrPoles.Location = New System.Drawing.Point(5, 133)
        Me.lblNbrPoles.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNbrPoles.Name = "lblNbrPoles"
        Me.lblNbrPoles.Size = New System.Drawing.Size(123, 17)
        Me.lblNbrPoles.TabIndex = 71
        Me.lblNbrPoles.Text = "Nbr of Pole Pairs"
        '
        'gbDemandPref
        '
        Me.gbDemandPref.Controls.Add(Me.rbSpecPct)
        Me.gbDemandPref.Controls.Add(Me.rbSpecDemand)
        Me.gbDemandPref.Location = New System.Drawing.Point(605, 10)
        Me.gbDemandPref.Margin = New System.Windows.Forms.Padding(4)
        Me.gbDemandPref.Name = "gbDemandPref"
        Me.gbDemandPref.Padding = New System.Windows.Forms.Padding(4)
        Me.gbDemandPref.Size = New System.Drawing.Size(187, 113)
        Me.gbDemandPref.TabIndex = 78
        Me.gbDemandPref.TabStop = False
        Me.gbDemandPref.Text = "Demand Preference"
        '
        'rbSpecPct
        '
        Me.rbSpecPct.Checked = True
        Me.rbSpecPct.Location = New System.Drawing.Point(21, 59)
        Me.rbSpecPct.Margin = New System.Windows.Forms.Padding(4)
        Me.rbSpecPct.Name = "rbSpecPct"
        Me.rbSpecPct.Size = New System.Drawing.Size(144, 44)
        Me.rbSpecPct.TabIndex = 1
        Me.rbSpecPct.TabStop = True
        Me.rbSpecPct.Text = "Specify Percent of Full Output"
        '
        'rbSpecDemand
        '
        Me.rbSpecDemand.Location = New System.Drawing.Point(21, 25)
        Me.rbSpecDemand.Margin = New System.Windows.Forms.Padding(4)
        Me.rbSpecDemand.Name = "rbSpecDemand"
        Me.rbSpecDemand.Size = New System.Drawing.Size(144, 25)
        Me.rbSpecDemand.TabIndex = 0
        Me.rbSpecDemand.Text = "Specify Value"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(903, 128)
        Me.lblMotorType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(112, 20)
        Me.lblMotorType.TabIndex = 80
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(887, 10)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(147, 108)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 79
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_FENVOVEL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.gbDemandPref)
        Me.Controls.Add(Me.cboNbrPoles)
        Me.Controls.Add(Me.lblNbrPoles)
        Me.Controls.Add(Me.gpFBckConstants)
        Me.Controls.Add(Me.gpPwrConstants)
        Me.Controls.Add(Me.cboRegulationMode)
        Me.Controls.Add(Me.lblRegMode)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Customer_Configuration_FENVOVEL"
        Me.Size = New System.Drawing.Size(1133, 628)
        Me.TabControl1.ResumeLayout(False)
        Me.gpPwrConstants.ResumeLayout(False)
        Me.gpFBckConstants.ResumeLayout(False)
        Me.gbDemandPref.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
