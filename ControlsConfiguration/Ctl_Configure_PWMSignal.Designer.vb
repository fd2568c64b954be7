<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Configure_PWMSignal
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChartDemand As Ctl_Chart_2D
    Friend WithEvents cboSignalType As System.Windows.Forms.ComboBox
    Friend WithEvents chkInvertedSignal As System.Windows.Forms.CheckBox
    Friend WithEvents lblOffSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDCUnits As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents chkMotorOff As System.Windows.Forms.CheckBox
    Friend WithEvents lblSignalType As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMinSpeedUnits = New System.Windows.Forms.Label
        Me.txtMinSpeed = New System.Windows.Forms.TextBox
        Me.lblMinDutyCycleUnits = New System.Windows.Forms.Label
        Me.txtMinDutyCycle = New System.Windows.Forms.TextBox
        Me.lblMinDutyCycle = New System.Windows.Forms.Label
        Me.lblDutyCycle1 = New System.Windows.Forms.Label
        Me.lblOnSpeedUnits = New System.Windows.Forms.Label
        Me.txtOnSpeed = New System.Windows.Forms.TextBox
        Me.lblSpeed1 = New System.Windows.Forms.Label
        Me.cboRotDir1 = New System.Windows.Forms.ComboBox
        Me.lblRotDir1 = New System.Windows.Forms.Label
        Me.lblMaxDutyCycleUnits = New System.Windows.Forms.Label
        Me.txtMaxDutyCycle = New System.Windows.Forms.TextBox
        Me.lblMaxDutyCycle = New System.Windows.Forms.Label
        Me.txtOnDutyCycle = New System.Windows.Forms.TextBox
        Me.lblOnDutyCycle = New System.Windows.Forms.Label
        Me.txtMaxSpeed = New System.Windows.Forms.TextBox
        Me.lblMaxSpeedUnits = New System.Windows.Forms.Label
        Me.cboSignalFrequency = New System.Windows.Forms.ComboBox
        Me.lblSignalFrequency = New System.Windows.Forms.Label
        Me.cboReportSpeedOutput = New System.Windows.Forms.ComboBox
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label
        Me.lblOnDutyCycleUnits = New System.Windows.Forms.Label
        Me.cboSignalType = New System.Windows.Forms.ComboBox
        Me.lblSignalType = New System.Windows.Forms.Label
        Me.chkInvertedSignal = New System.Windows.Forms.CheckBox
        Me.lblOffSpeedUnits = New System.Windows.Forms.Label
        Me.txtOffSpeed = New System.Windows.Forms.TextBox
        Me.lblOffDCUnits = New System.Windows.Forms.Label
        Me.txtOffDC = New System.Windows.Forms.TextBox
        Me.lblOffDC = New System.Windows.Forms.Label
        Me.chkMotorOff = New System.Windows.Forms.CheckBox
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D
        Me.SuspendLayout()
        '
        'lblMinSpeedUnits
        '
        Me.lblMinSpeedUnits.Location = New System.Drawing.Point(496, 56)
        Me.lblMinSpeedUnits.Name = "lblMinSpeedUnits"
        Me.lblMinSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblMinSpeedUnits.TabIndex = 70
        Me.lblMinSpeedUnits.Text = "RPM"
        Me.lblMinSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinSpeed
        '
        Me.txtMinSpeed.Location = New System.Drawing.Point(432, 56)
        Me.txtMinSpeed.Name = "txtMinSpeed"
        Me.txtMinSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtMinSpeed.TabIndex = 69
        Me.txtMinSpeed.Text = "223"
        '
        'lblMinDutyCycleUnits
        '
        Me.lblMinDutyCycleUnits.Location = New System.Drawing.Point(416, 56)
        Me.lblMinDutyCycleUnits.Name = "lblMinDCUnits"
        Me.lblMinDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblMinDutyCycleUnits.TabIndex = 68
        Me.lblMinDutyCycleUnits.Text = "%"
        Me.lblMinDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinDutyCycle
        '
        Me.txtMinDutyCycle.Location = New System.Drawing.Point(352, 56)
        Me.txtMinDutyCycle.Name = "txtMinDC"
        Me.txtMinDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtMinDutyCycle.TabIndex = 67
        Me.txtMinDutyCycle.Text = "15"
        '
        'lblMinDutyCycle
        '
        Me.lblMinDutyCycle.Location = New System.Drawing.Point(264, 56)
        Me.lblMinDutyCycle.Name = "lblMinDC"
        Me.lblMinDutyCycle.Size = New System.Drawing.Size(80, 20)
        Me.lblMinDutyCycle.TabIndex = 66
        Me.lblMinDutyCycle.Text = "Min"
        Me.lblMinDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.Location = New System.Drawing.Point(352, 8)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle1.TabIndex = 65
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOnSpeedUnits
        '
        Me.lblOnSpeedUnits.Location = New System.Drawing.Point(496, 80)
        Me.lblOnSpeedUnits.Name = "lblOnSpeedUnits"
        Me.lblOnSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblOnSpeedUnits.TabIndex = 62
        Me.lblOnSpeedUnits.Text = "RPM"
        Me.lblOnSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnSpeed
        '
        Me.txtOnSpeed.Location = New System.Drawing.Point(432, 80)
        Me.txtOnSpeed.Name = "txtOnSpeed"
        Me.txtOnSpeed.ReadOnly = True
        Me.txtOnSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOnSpeed.TabIndex = 61
        Me.txtOnSpeed.Text = "297"
        '
        'lblSpeed1
        '
        Me.lblSpeed1.Location = New System.Drawing.Point(432, 8)
        Me.lblSpeed1.Name = "lblSpeed1"
        Me.lblSpeed1.Size = New System.Drawing.Size(64, 20)
        Me.lblSpeed1.TabIndex = 60
        Me.lblSpeed1.Text = "Speed"
        Me.lblSpeed1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRotDir1
        '
        Me.cboRotDir1.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboRotDir1.Location = New System.Drawing.Point(115, 8)
        Me.cboRotDir1.Name = "cboRotDir1"
        Me.cboRotDir1.Size = New System.Drawing.Size(64, 21)
        Me.cboRotDir1.TabIndex = 59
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
        'lblMaxDutyCycleUnits
        '
        Me.lblMaxDutyCycleUnits.Location = New System.Drawing.Point(416, 104)
        Me.lblMaxDutyCycleUnits.Name = "lblMaxDCUnits"
        Me.lblMaxDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblMaxDutyCycleUnits.TabIndex = 57
        Me.lblMaxDutyCycleUnits.Text = "%"
        Me.lblMaxDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxDutyCycle
        '
        Me.txtMaxDutyCycle.Location = New System.Drawing.Point(352, 104)
        Me.txtMaxDutyCycle.Name = "txtMaxDC"
        Me.txtMaxDutyCycle.ReadOnly = True
        Me.txtMaxDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxDutyCycle.TabIndex = 56
        Me.txtMaxDutyCycle.Text = "100"
        '
        'lblMaxDutyCycle
        '
        Me.lblMaxDutyCycle.Location = New System.Drawing.Point(264, 104)
        Me.lblMaxDutyCycle.Name = "lblMaxDC"
        Me.lblMaxDutyCycle.Size = New System.Drawing.Size(80, 20)
        Me.lblMaxDutyCycle.TabIndex = 55
        Me.lblMaxDutyCycle.Text = "Max"
        Me.lblMaxDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOnDutyCycle
        '
        Me.txtOnDutyCycle.Location = New System.Drawing.Point(352, 80)
        Me.txtOnDutyCycle.Name = "txtOnDC"
        Me.txtOnDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.txtOnDutyCycle.TabIndex = 54
        Me.txtOnDutyCycle.Text = "20"
        '
        'lblOnDutyCycle
        '
        Me.lblOnDutyCycle.Location = New System.Drawing.Point(264, 80)
        Me.lblOnDutyCycle.Name = "lblOnDC"
        Me.lblOnDutyCycle.Size = New System.Drawing.Size(80, 20)
        Me.lblOnDutyCycle.TabIndex = 53
        Me.lblOnDutyCycle.Text = "On"
        Me.lblOnDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxSpeed
        '
        Me.txtMaxSpeed.Location = New System.Drawing.Point(432, 104)
        Me.txtMaxSpeed.Name = "txtMaxSpeed"
        Me.txtMaxSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxSpeed.TabIndex = 63
        Me.txtMaxSpeed.Text = "1484"
        '
        'lblMaxSpeedUnits
        '
        Me.lblMaxSpeedUnits.Location = New System.Drawing.Point(496, 104)
        Me.lblMaxSpeedUnits.Name = "lblMaxSpeedUnits"
        Me.lblMaxSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblMaxSpeedUnits.TabIndex = 64
        Me.lblMaxSpeedUnits.Text = "RPM"
        Me.lblMaxSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSignalFrequency
        '
        Me.cboSignalFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignalFrequency.Items.AddRange(New Object() {"66.58 - 93.2 Hz", "66.58 - 107.7 Hz"})
        Me.cboSignalFrequency.Location = New System.Drawing.Point(115, 55)
        Me.cboSignalFrequency.Name = "cboSignalFrequency"
        Me.cboSignalFrequency.Size = New System.Drawing.Size(132, 21)
        Me.cboSignalFrequency.TabIndex = 71
        '
        'lblSignalFrequency
        '
        Me.lblSignalFrequency.Location = New System.Drawing.Point(8, 55)
        Me.lblSignalFrequency.Name = "lblSignalFrequency"
        Me.lblSignalFrequency.Size = New System.Drawing.Size(96, 20)
        Me.lblSignalFrequency.TabIndex = 72
        Me.lblSignalFrequency.Text = "Signal Frequency"
        Me.lblSignalFrequency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboReportSpeedOutput
        '
        Me.cboReportSpeedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportSpeedOutput.Items.AddRange(New Object() {"No", "Yes"})
        Me.cboReportSpeedOutput.Location = New System.Drawing.Point(115, 79)
        Me.cboReportSpeedOutput.Name = "cboReportSpeedOutput"
        Me.cboReportSpeedOutput.Size = New System.Drawing.Size(64, 21)
        Me.cboReportSpeedOutput.TabIndex = 73
        Me.cboReportSpeedOutput.Visible = False
        '
        'lblReportSpeedOutput
        '
        Me.lblReportSpeedOutput.Location = New System.Drawing.Point(8, 79)
        Me.lblReportSpeedOutput.Name = "lblReportSpeedOutput"
        Me.lblReportSpeedOutput.Size = New System.Drawing.Size(112, 20)
        Me.lblReportSpeedOutput.TabIndex = 74
        Me.lblReportSpeedOutput.Text = "Report Speed Output"
        Me.lblReportSpeedOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReportSpeedOutput.Visible = False
        '
        'lblOnDutyCycleUnits
        '
        Me.lblOnDutyCycleUnits.Location = New System.Drawing.Point(416, 80)
        Me.lblOnDutyCycleUnits.Name = "lblOnDCUnits"
        Me.lblOnDutyCycleUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblOnDutyCycleUnits.TabIndex = 75
        Me.lblOnDutyCycleUnits.Text = "%"
        Me.lblOnDutyCycleUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSignalType
        '
        Me.cboSignalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignalType.Items.AddRange(New Object() {"PWM", "0-10 Vdc"})
        Me.cboSignalType.Location = New System.Drawing.Point(115, 31)
        Me.cboSignalType.Name = "cboSignalType"
        Me.cboSignalType.Size = New System.Drawing.Size(132, 21)
        Me.cboSignalType.TabIndex = 78
        Me.cboSignalType.Visible = False
        '
        'lblSignalType
        '
        Me.lblSignalType.Location = New System.Drawing.Point(8, 31)
        Me.lblSignalType.Name = "lblSignalType"
        Me.lblSignalType.Size = New System.Drawing.Size(96, 20)
        Me.lblSignalType.TabIndex = 79
        Me.lblSignalType.Text = "Signal Type"
        Me.lblSignalType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSignalType.Visible = False
        '
        'chkInvertedSignal
        '
        Me.chkInvertedSignal.AutoSize = True
        Me.chkInvertedSignal.Location = New System.Drawing.Point(371, 131)
        Me.chkInvertedSignal.Name = "chkInvertedSignal"
        Me.chkInvertedSignal.Size = New System.Drawing.Size(97, 17)
        Me.chkInvertedSignal.TabIndex = 80
        Me.chkInvertedSignal.Text = "Inverted Signal"
        Me.chkInvertedSignal.UseVisualStyleBackColor = True
        '
        'lblOffSpeedUnits
        '
        Me.lblOffSpeedUnits.Location = New System.Drawing.Point(496, 32)
        Me.lblOffSpeedUnits.Name = "lblOffSpeedUnits"
        Me.lblOffSpeedUnits.Size = New System.Drawing.Size(42, 20)
        Me.lblOffSpeedUnits.TabIndex = 85
        Me.lblOffSpeedUnits.Text = "RPM"
        Me.lblOffSpeedUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(432, 32)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 84
        Me.txtOffSpeed.Text = "0"
        '
        'lblOffDCUnits
        '
        Me.lblOffDCUnits.Location = New System.Drawing.Point(416, 32)
        Me.lblOffDCUnits.Name = "lblOffDCUnits"
        Me.lblOffDCUnits.Size = New System.Drawing.Size(16, 20)
        Me.lblOffDCUnits.TabIndex = 83
        Me.lblOffDCUnits.Text = "%"
        Me.lblOffDCUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(352, 32)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 82
        Me.txtOffDC.Text = "<15"
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(264, 32)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(80, 20)
        Me.lblOffDC.TabIndex = 81
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMotorOff
        '
        Me.chkMotorOff.AutoSize = True
        Me.chkMotorOff.Location = New System.Drawing.Point(371, 154)
        Me.chkMotorOff.Name = "chkMotorOff"
        Me.chkMotorOff.Size = New System.Drawing.Size(118, 17)
        Me.chkMotorOff.TabIndex = 111
        Me.chkMotorOff.Text = "Motor Off At 0% DC"
        Me.chkMotorOff.UseVisualStyleBackColor = True
        Me.chkMotorOff.Visible = False
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(543, 4)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 77
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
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
        'Ctl_Configure_PWMSignal
        '
        Me.Controls.Add(Me.chkMotorOff)
        Me.Controls.Add(Me.lblOffSpeedUnits)
        Me.Controls.Add(Me.txtOffSpeed)
        Me.Controls.Add(Me.lblOffDCUnits)
        Me.Controls.Add(Me.txtOffDC)
        Me.Controls.Add(Me.lblOffDC)
        Me.Controls.Add(Me.chkInvertedSignal)
        Me.Controls.Add(Me.cboSignalType)
        Me.Controls.Add(Me.lblSignalType)
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.lblOnDutyCycleUnits)
        Me.Controls.Add(Me.cboReportSpeedOutput)
        Me.Controls.Add(Me.lblReportSpeedOutput)
        Me.Controls.Add(Me.cboSignalFrequency)
        Me.Controls.Add(Me.lblSignalFrequency)
        Me.Controls.Add(Me.lblMinSpeedUnits)
        Me.Controls.Add(Me.txtMinSpeed)
        Me.Controls.Add(Me.lblMinDutyCycleUnits)
        Me.Controls.Add(Me.txtMinDutyCycle)
        Me.Controls.Add(Me.lblMinDutyCycle)
        Me.Controls.Add(Me.lblDutyCycle1)
        Me.Controls.Add(Me.lblOnSpeedUnits)
        Me.Controls.Add(Me.txtOnSpeed)
        Me.Controls.Add(Me.lblSpeed1)
        Me.Controls.Add(Me.cboRotDir1)
        Me.Controls.Add(Me.lblRotDir1)
        Me.Controls.Add(Me.lblMaxDutyCycleUnits)
        Me.Controls.Add(Me.txtMaxDutyCycle)
        Me.Controls.Add(Me.lblMaxDutyCycle)
        Me.Controls.Add(Me.txtOnDutyCycle)
        Me.Controls.Add(Me.lblOnDutyCycle)
        Me.Controls.Add(Me.txtMaxSpeed)
        Me.Controls.Add(Me.lblMaxSpeedUnits)
        Me.Name = "Ctl_Configure_PWMSignal"
        Me.Size = New System.Drawing.Size(861, 277)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMinSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtMinSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblMinDutyCycleUnits As System.Windows.Forms.Label
    Friend WithEvents txtMinDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblMinDutyCycle As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblOnSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents txtOnSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblSpeed1 As System.Windows.Forms.Label
    Friend WithEvents cboRotDir1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir1 As System.Windows.Forms.Label
    Friend WithEvents lblMaxDutyCycleUnits As System.Windows.Forms.Label
    Friend WithEvents txtMaxDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxDutyCycle As System.Windows.Forms.Label
    Friend WithEvents txtOnDutyCycle As System.Windows.Forms.TextBox
    Friend WithEvents lblOnDutyCycle As System.Windows.Forms.Label
    Friend WithEvents txtMaxSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents cboSignalFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignalFrequency As System.Windows.Forms.Label
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label
    Friend WithEvents lblOnDutyCycleUnits As System.Windows.Forms.Label

End Class
