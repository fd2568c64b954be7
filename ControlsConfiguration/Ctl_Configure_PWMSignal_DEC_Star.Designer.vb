Partial Class Ctl_Configure_PWMSignal_DEC_Star
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Configure_PWMSignal_DEC_Star))
        Me.lblLBSpeedUnitsOff = New System.Windows.Forms.Label
        Me.txtOffSpeed = New System.Windows.Forms.TextBox
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label
        Me.txtOffDC = New System.Windows.Forms.TextBox
        Me.lblOffDC = New System.Windows.Forms.Label
        Me.lblDutyCycle1 = New System.Windows.Forms.Label
        Me.lblLBSpeedUnits1 = New System.Windows.Forms.Label
        Me.txtMinDemand = New System.Windows.Forms.TextBox
        Me.lblDemand = New System.Windows.Forms.Label
        Me.lblUBDCUnits1 = New System.Windows.Forms.Label
        Me.txtMaxDC = New System.Windows.Forms.TextBox
        Me.lblUB1 = New System.Windows.Forms.Label
        Me.txtMinDC = New System.Windows.Forms.TextBox
        Me.lblLB1 = New System.Windows.Forms.Label
        Me.txtMaxDemand = New System.Windows.Forms.TextBox
        Me.lblUBSpeedUnits1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLBDCUnitsOn = New System.Windows.Forms.Label
        Me.lblLBSpeedUnitsOn = New System.Windows.Forms.Label
        Me.txtOnDemand = New System.Windows.Forms.TextBox
        Me.txtOnDC = New System.Windows.Forms.TextBox
        Me.lblOnDC = New System.Windows.Forms.Label
        Me.chkInvertedSignal = New System.Windows.Forms.CheckBox
        Me.chkMotorOff = New System.Windows.Forms.CheckBox
        Me.rb1DemandProfile = New System.Windows.Forms.RadioButton
        Me.rb2DemandProfile = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblPWMProfile = New System.Windows.Forms.Label
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLBSpeedUnitsOff
        '
        Me.lblLBSpeedUnitsOff.AutoSize = True
        Me.lblLBSpeedUnitsOff.Location = New System.Drawing.Point(256, 37)
        Me.lblLBSpeedUnitsOff.Name = "lblLBSpeedUnitsOff"
        Me.lblLBSpeedUnitsOff.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnitsOff.TabIndex = 70
        Me.lblLBSpeedUnitsOff.Text = "Units"
        Me.lblLBSpeedUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(192, 37)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 69
        Me.txtOffSpeed.TabStop = False
        Me.txtOffSpeed.Text = "0"
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(176, 37)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOff.TabIndex = 68
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBDCUnitsOff.Visible = False
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(112, 37)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 67
        Me.txtOffDC.TabStop = False
        Me.txtOffDC.Text = "10"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(8, 37)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOffDC.TabIndex = 66
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(112, 13)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle1.TabIndex = 65
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnits1
        '
        Me.lblLBSpeedUnits1.AutoSize = True
        Me.lblLBSpeedUnits1.Location = New System.Drawing.Point(256, 61)
        Me.lblLBSpeedUnits1.Name = "lblLBSpeedUnits1"
        Me.lblLBSpeedUnits1.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnits1.TabIndex = 62
        Me.lblLBSpeedUnits1.Text = "Units"
        Me.lblLBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDemand
        '
        Me.txtMinDemand.Location = New System.Drawing.Point(192, 61)
        Me.txtMinDemand.Name = "txtMinDemand"
        Me.txtMinDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDemand.TabIndex = 70
        '
        'lblDemand
        '
        Me.lblDemand.Location = New System.Drawing.Point(192, 13)
        Me.lblDemand.Name = "lblDemand"
        Me.lblDemand.Size = New System.Drawing.Size(64, 20)
        Me.lblDemand.TabIndex = 60
        Me.lblDemand.Text = "Demand"
        Me.lblDemand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(176, 113)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(16, 20)
        Me.lblUBDCUnits1.TabIndex = 57
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDC
        '
        Me.txtMaxDC.Location = New System.Drawing.Point(112, 113)
        Me.txtMaxDC.Name = "txtMaxDC"
        Me.txtMaxDC.ReadOnly = True
        Me.txtMaxDC.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDC.TabIndex = 56
        Me.txtMaxDC.TabStop = False
        Me.txtMaxDC.Text = "100"
        '
        'lblUB1
        '
        Me.lblUB1.Location = New System.Drawing.Point(8, 113)
        Me.lblUB1.Name = "lblUB1"
        Me.lblUB1.Size = New System.Drawing.Size(96, 20)
        Me.lblUB1.TabIndex = 55
        Me.lblUB1.Text = "Max"
        Me.lblUB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDC
        '
        Me.txtMinDC.Location = New System.Drawing.Point(112, 61)
        Me.txtMinDC.Name = "txtMinDC"
        Me.txtMinDC.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDC.TabIndex = 60
        Me.txtMinDC.Text = "20"
        '
        'lblLB1
        '
        Me.lblLB1.Location = New System.Drawing.Point(8, 61)
        Me.lblLB1.Name = "lblLB1"
        Me.lblLB1.Size = New System.Drawing.Size(96, 20)
        Me.lblLB1.TabIndex = 53
        Me.lblLB1.Text = "Min"
        Me.lblLB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDemand
        '
        Me.txtMaxDemand.Location = New System.Drawing.Point(192, 113)
        Me.txtMaxDemand.Name = "txtMaxDemand"
        Me.txtMaxDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDemand.TabIndex = 90
        '
        'lblUBSpeedUnits1
        '
        Me.lblUBSpeedUnits1.AutoSize = True
        Me.lblUBSpeedUnits1.Location = New System.Drawing.Point(256, 113)
        Me.lblUBSpeedUnits1.Name = "lblUBSpeedUnits1"
        Me.lblUBSpeedUnits1.Size = New System.Drawing.Size(31, 13)
        Me.lblUBSpeedUnits1.TabIndex = 64
        Me.lblUBSpeedUnits1.Text = "Units"
        Me.lblUBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(176, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBDCUnitsOn
        '
        Me.lblLBDCUnitsOn.Location = New System.Drawing.Point(176, 87)
        Me.lblLBDCUnitsOn.Name = "lblLBDCUnitsOn"
        Me.lblLBDCUnitsOn.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOn.TabIndex = 82
        Me.lblLBDCUnitsOn.Text = "%"
        Me.lblLBDCUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnitsOn
        '
        Me.lblLBSpeedUnitsOn.AutoSize = True
        Me.lblLBSpeedUnitsOn.Location = New System.Drawing.Point(256, 87)
        Me.lblLBSpeedUnitsOn.Name = "lblLBSpeedUnitsOn"
        Me.lblLBSpeedUnitsOn.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnitsOn.TabIndex = 81
        Me.lblLBSpeedUnitsOn.Text = "Units"
        Me.lblLBSpeedUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnDemand
        '
        Me.txtOnDemand.Location = New System.Drawing.Point(192, 87)
        Me.txtOnDemand.Name = "txtOnDemand"
        Me.txtOnDemand.ReadOnly = True
        Me.txtOnDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDemand.TabIndex = 80
        Me.txtOnDemand.TabStop = False
        Me.txtOnDemand.Text = "600"
        '
        'txtOnDC
        '
        Me.txtOnDC.Location = New System.Drawing.Point(112, 87)
        Me.txtOnDC.Name = "txtOnDC"
        Me.txtOnDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDC.TabIndex = 80
        Me.txtOnDC.Text = "20"
        '
        'lblOnDC
        '
        Me.lblOnDC.Location = New System.Drawing.Point(8, 87)
        Me.lblOnDC.Name = "lblOnDC"
        Me.lblOnDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOnDC.TabIndex = 78
        Me.lblOnDC.Text = "On"
        Me.lblOnDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkInvertedSignal
        '
        Me.chkInvertedSignal.AutoSize = True
        Me.chkInvertedSignal.Location = New System.Drawing.Point(112, 151)
        Me.chkInvertedSignal.Name = "chkInvertedSignal"
        Me.chkInvertedSignal.Size = New System.Drawing.Size(97, 17)
        Me.chkInvertedSignal.TabIndex = 100
        Me.chkInvertedSignal.Text = "Inverted Signal"
        Me.chkInvertedSignal.UseVisualStyleBackColor = True
        '
        'chkMotorOff
        '
        Me.chkMotorOff.AutoSize = True
        Me.chkMotorOff.Location = New System.Drawing.Point(112, 174)
        Me.chkMotorOff.Name = "chkMotorOff"
        Me.chkMotorOff.Size = New System.Drawing.Size(118, 17)
        Me.chkMotorOff.TabIndex = 110
        Me.chkMotorOff.Text = "Motor Off At 0% DC"
        Me.chkMotorOff.UseVisualStyleBackColor = True
        Me.chkMotorOff.Visible = False
        '
        'rb1DemandProfile
        '
        Me.rb1DemandProfile.AutoSize = True
        Me.rb1DemandProfile.Checked = True
        Me.rb1DemandProfile.Location = New System.Drawing.Point(113, 209)
        Me.rb1DemandProfile.Name = "rb1DemandProfile"
        Me.rb1DemandProfile.Size = New System.Drawing.Size(14, 13)
        Me.rb1DemandProfile.TabIndex = 111
        Me.rb1DemandProfile.TabStop = True
        Me.rb1DemandProfile.UseVisualStyleBackColor = True
        '
        'rb2DemandProfile
        '
        Me.rb2DemandProfile.AutoSize = True
        Me.rb2DemandProfile.Location = New System.Drawing.Point(209, 209)
        Me.rb2DemandProfile.Name = "rb2DemandProfile"
        Me.rb2DemandProfile.Size = New System.Drawing.Size(14, 13)
        Me.rb2DemandProfile.TabIndex = 112
        Me.rb2DemandProfile.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(134, 197)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(51, 36)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 113
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(230, 197)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(51, 37)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 114
        Me.PictureBox2.TabStop = False
        '
        'lblPWMProfile
        '
        Me.lblPWMProfile.Location = New System.Drawing.Point(8, 205)
        Me.lblPWMProfile.Name = "lblPWMProfile"
        Me.lblPWMProfile.Size = New System.Drawing.Size(101, 20)
        Me.lblPWMProfile.TabIndex = 65
        Me.lblPWMProfile.Text = "PWM Performance"
        Me.lblPWMProfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(324, 0)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 77
        Me.ChartDemand.TabStop = False
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
        Me.ChartDemand.XAxisLabelRotation = 0
        Me.ChartDemand.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.XAxisTitle = "Duty Cycle"
        Me.ChartDemand.YAxisLabelRotation = 0
        Me.ChartDemand.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.YAxisTitle = "Speed (RPM)"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(134, 197)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(56, 35)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 116
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(230, 197)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(56, 36)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 115
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'Ctl_Configure_PWMSignal_DEC_Star
        '
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.rb2DemandProfile)
        Me.Controls.Add(Me.rb1DemandProfile)
        Me.Controls.Add(Me.chkMotorOff)
        Me.Controls.Add(Me.chkInvertedSignal)
        Me.Controls.Add(Me.lblLBDCUnitsOn)
        Me.Controls.Add(Me.lblLBSpeedUnitsOn)
        Me.Controls.Add(Me.txtOnDemand)
        Me.Controls.Add(Me.txtOnDC)
        Me.Controls.Add(Me.lblOnDC)
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLBSpeedUnitsOff)
        Me.Controls.Add(Me.txtOffSpeed)
        Me.Controls.Add(Me.lblLBDCUnitsOff)
        Me.Controls.Add(Me.txtOffDC)
        Me.Controls.Add(Me.lblOffDC)
        Me.Controls.Add(Me.lblPWMProfile)
        Me.Controls.Add(Me.lblDutyCycle1)
        Me.Controls.Add(Me.lblLBSpeedUnits1)
        Me.Controls.Add(Me.txtMinDemand)
        Me.Controls.Add(Me.lblDemand)
        Me.Controls.Add(Me.lblUBDCUnits1)
        Me.Controls.Add(Me.txtMaxDC)
        Me.Controls.Add(Me.lblUB1)
        Me.Controls.Add(Me.txtMinDC)
        Me.Controls.Add(Me.lblLB1)
        Me.Controls.Add(Me.txtMaxDemand)
        Me.Controls.Add(Me.lblUBSpeedUnits1)
        Me.Name = "Ctl_Configure_PWMSignal_DEC_Star"
        Me.Size = New System.Drawing.Size(646, 277)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLBSpeedUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblDemand As System.Windows.Forms.Label
    Friend WithEvents lblUBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDC As System.Windows.Forms.TextBox
    Friend WithEvents lblUB1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDC As System.Windows.Forms.TextBox
    Friend WithEvents lblLB1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblUBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLBDCUnitsOn As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnitsOn As System.Windows.Forms.Label
    Friend WithEvents txtOnDemand As System.Windows.Forms.TextBox
    Friend WithEvents txtOnDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOnDC As System.Windows.Forms.Label
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D
    Friend WithEvents chkInvertedSignal As System.Windows.Forms.CheckBox
    Friend WithEvents chkMotorOff As System.Windows.Forms.CheckBox
    Friend WithEvents rb1DemandProfile As System.Windows.Forms.RadioButton
    Friend WithEvents rb2DemandProfile As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPWMProfile As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
End Class
