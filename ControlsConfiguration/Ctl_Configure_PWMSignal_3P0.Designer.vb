<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Configure_PWMSignal_3P0
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents lblLBSpeedUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblDemand As System.Windows.Forms.Label
    Friend WithEvents cboRotDir1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir1 As System.Windows.Forms.Label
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
    Friend WithEvents chkInvertedSignal As System.Windows.Forms.CheckBox
    Friend WithEvents chkMotorOff As System.Windows.Forms.CheckBox
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLBSpeedUnitsOff = New System.Windows.Forms.Label
        Me.txtOffSpeed = New System.Windows.Forms.TextBox
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label
        Me.txtOffDC = New System.Windows.Forms.TextBox
        Me.lblOffDC = New System.Windows.Forms.Label
        Me.lblDutyCycle1 = New System.Windows.Forms.Label
        Me.lblLBSpeedUnits1 = New System.Windows.Forms.Label
        Me.txtMinDemand = New System.Windows.Forms.TextBox
        Me.lblDemand = New System.Windows.Forms.Label
        Me.cboRotDir1 = New System.Windows.Forms.ComboBox
        Me.lblRotDir1 = New System.Windows.Forms.Label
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
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D
        Me.SuspendLayout()
        '
        'lblLBSpeedUnitsOff
        '
        Me.lblLBSpeedUnitsOff.AutoSize = True
        Me.lblLBSpeedUnitsOff.Location = New System.Drawing.Point(256, 67)
        Me.lblLBSpeedUnitsOff.Name = "lblLBSpeedUnitsOff"
        Me.lblLBSpeedUnitsOff.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnitsOff.TabIndex = 70
        Me.lblLBSpeedUnitsOff.Text = "Units"
        Me.lblLBSpeedUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(192, 67)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 69
        Me.txtOffSpeed.TabStop = False
        Me.txtOffSpeed.Text = "0"
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(176, 67)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOff.TabIndex = 68
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBDCUnitsOff.Visible = False
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(112, 67)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 67
        Me.txtOffDC.TabStop = False
        Me.txtOffDC.Text = "10"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(8, 67)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOffDC.TabIndex = 66
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(112, 43)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle1.TabIndex = 65
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnits1
        '
        Me.lblLBSpeedUnits1.AutoSize = True
        Me.lblLBSpeedUnits1.Location = New System.Drawing.Point(256, 91)
        Me.lblLBSpeedUnits1.Name = "lblLBSpeedUnits1"
        Me.lblLBSpeedUnits1.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnits1.TabIndex = 62
        Me.lblLBSpeedUnits1.Text = "Units"
        Me.lblLBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDemand
        '
        Me.txtMinDemand.Location = New System.Drawing.Point(192, 91)
        Me.txtMinDemand.Name = "txtMinDemand"
        Me.txtMinDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDemand.TabIndex = 70
        '
        'lblDemand
        '
        Me.lblDemand.Location = New System.Drawing.Point(192, 43)
        Me.lblDemand.Name = "lblDemand"
        Me.lblDemand.Size = New System.Drawing.Size(64, 20)
        Me.lblDemand.TabIndex = 60
        Me.lblDemand.Text = "Demand"
        Me.lblDemand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRotDir1
        '
        Me.cboRotDir1.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboRotDir1.Location = New System.Drawing.Point(115, 8)
        Me.cboRotDir1.Name = "cboRotDir1"
        Me.cboRotDir1.Size = New System.Drawing.Size(64, 21)
        Me.cboRotDir1.TabIndex = 50
        '
        'lblRotDir1
        '
        Me.lblRotDir1.Location = New System.Drawing.Point(8, 8)
        Me.lblRotDir1.Name = "lblRotDir1"
        Me.lblRotDir1.Size = New System.Drawing.Size(96, 20)
        Me.lblRotDir1.TabIndex = 58
        Me.lblRotDir1.Text = "Rotation Direction"
        Me.lblRotDir1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(176, 143)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(16, 20)
        Me.lblUBDCUnits1.TabIndex = 57
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDC
        '
        Me.txtMaxDC.Location = New System.Drawing.Point(112, 143)
        Me.txtMaxDC.Name = "txtMaxDC"
        Me.txtMaxDC.ReadOnly = True
        Me.txtMaxDC.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDC.TabIndex = 56
        Me.txtMaxDC.TabStop = False
        Me.txtMaxDC.Text = "100"
        '
        'lblUB1
        '
        Me.lblUB1.Location = New System.Drawing.Point(8, 143)
        Me.lblUB1.Name = "lblUB1"
        Me.lblUB1.Size = New System.Drawing.Size(96, 20)
        Me.lblUB1.TabIndex = 55
        Me.lblUB1.Text = "Max"
        Me.lblUB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDC
        '
        Me.txtMinDC.Location = New System.Drawing.Point(112, 91)
        Me.txtMinDC.Name = "txtMinDC"
        Me.txtMinDC.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDC.TabIndex = 60
        Me.txtMinDC.Text = "20"
        '
        'lblLB1
        '
        Me.lblLB1.Location = New System.Drawing.Point(8, 91)
        Me.lblLB1.Name = "lblLB1"
        Me.lblLB1.Size = New System.Drawing.Size(96, 20)
        Me.lblLB1.TabIndex = 53
        Me.lblLB1.Text = "Min"
        Me.lblLB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDemand
        '
        Me.txtMaxDemand.Location = New System.Drawing.Point(192, 143)
        Me.txtMaxDemand.Name = "txtMaxDemand"
        Me.txtMaxDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDemand.TabIndex = 90
        '
        'lblUBSpeedUnits1
        '
        Me.lblUBSpeedUnits1.AutoSize = True
        Me.lblUBSpeedUnits1.Location = New System.Drawing.Point(256, 143)
        Me.lblUBSpeedUnits1.Name = "lblUBSpeedUnits1"
        Me.lblUBSpeedUnits1.Size = New System.Drawing.Size(31, 13)
        Me.lblUBSpeedUnits1.TabIndex = 64
        Me.lblUBSpeedUnits1.Text = "Units"
        Me.lblUBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(176, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBDCUnitsOn
        '
        Me.lblLBDCUnitsOn.Location = New System.Drawing.Point(176, 117)
        Me.lblLBDCUnitsOn.Name = "lblLBDCUnitsOn"
        Me.lblLBDCUnitsOn.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOn.TabIndex = 82
        Me.lblLBDCUnitsOn.Text = "%"
        Me.lblLBDCUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnitsOn
        '
        Me.lblLBSpeedUnitsOn.AutoSize = True
        Me.lblLBSpeedUnitsOn.Location = New System.Drawing.Point(256, 117)
        Me.lblLBSpeedUnitsOn.Name = "lblLBSpeedUnitsOn"
        Me.lblLBSpeedUnitsOn.Size = New System.Drawing.Size(31, 13)
        Me.lblLBSpeedUnitsOn.TabIndex = 81
        Me.lblLBSpeedUnitsOn.Text = "Units"
        Me.lblLBSpeedUnitsOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnDemand
        '
        Me.txtOnDemand.Location = New System.Drawing.Point(192, 117)
        Me.txtOnDemand.Name = "txtOnDemand"
        Me.txtOnDemand.ReadOnly = True
        Me.txtOnDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDemand.TabIndex = 80
        Me.txtOnDemand.TabStop = False
        Me.txtOnDemand.Text = "600"
        '
        'txtOnDC
        '
        Me.txtOnDC.Location = New System.Drawing.Point(112, 117)
        Me.txtOnDC.Name = "txtOnDC"
        Me.txtOnDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDC.TabIndex = 80
        Me.txtOnDC.Text = "20"
        '
        'lblOnDC
        '
        Me.lblOnDC.Location = New System.Drawing.Point(8, 117)
        Me.lblOnDC.Name = "lblOnDC"
        Me.lblOnDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOnDC.TabIndex = 78
        Me.lblOnDC.Text = "On"
        Me.lblOnDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkInvertedSignal
        '
        Me.chkInvertedSignal.AutoSize = True
        Me.chkInvertedSignal.Location = New System.Drawing.Point(112, 181)
        Me.chkInvertedSignal.Name = "chkInvertedSignal"
        Me.chkInvertedSignal.Size = New System.Drawing.Size(97, 17)
        Me.chkInvertedSignal.TabIndex = 100
        Me.chkInvertedSignal.Text = "Inverted Signal"
        Me.chkInvertedSignal.UseVisualStyleBackColor = True
        '
        'chkMotorOff
        '
        Me.chkMotorOff.AutoSize = True
        Me.chkMotorOff.Location = New System.Drawing.Point(112, 204)
        Me.chkMotorOff.Name = "chkMotorOff"
        Me.chkMotorOff.Size = New System.Drawing.Size(118, 17)
        Me.chkMotorOff.TabIndex = 110
        Me.chkMotorOff.Text = "Motor Off At 0% DC"
        Me.chkMotorOff.UseVisualStyleBackColor = True
        Me.chkMotorOff.Visible = False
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
        Me.ChartDemand.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.SmartLabels
        Me.ChartDemand.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.XAxisTitle = "Duty Cycle"
        Me.ChartDemand.YAxisLabelRotation = 0
        Me.ChartDemand.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.SmartLabels
        Me.ChartDemand.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartDemand.YAxisTitle = "Speed (RPM)"
        '
        'Ctl_Configure_PWMSignal_3P0
        '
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
        Me.Controls.Add(Me.lblDutyCycle1)
        Me.Controls.Add(Me.lblLBSpeedUnits1)
        Me.Controls.Add(Me.txtMinDemand)
        Me.Controls.Add(Me.lblDemand)
        Me.Controls.Add(Me.cboRotDir1)
        Me.Controls.Add(Me.lblRotDir1)
        Me.Controls.Add(Me.lblUBDCUnits1)
        Me.Controls.Add(Me.txtMaxDC)
        Me.Controls.Add(Me.lblUB1)
        Me.Controls.Add(Me.txtMinDC)
        Me.Controls.Add(Me.lblLB1)
        Me.Controls.Add(Me.txtMaxDemand)
        Me.Controls.Add(Me.lblUBSpeedUnits1)
        Me.Name = "Ctl_Configure_PWMSignal_3P0"
        Me.Size = New System.Drawing.Size(646, 277)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
