<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Configure_PWMSignal_FENVOVEL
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


    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblUBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtUBDC As System.Windows.Forms.TextBox
    Friend WithEvents txtLBDC As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLBDemandUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblDutyCycle As System.Windows.Forms.Label
    Friend WithEvents lblLBDemandUnits As System.Windows.Forms.Label
    Friend WithEvents txtLBDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblDemand As System.Windows.Forms.Label
    Friend WithEvents cboRotDir As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir As System.Windows.Forms.Label
    Friend WithEvents lblUB As System.Windows.Forms.Label
    Friend WithEvents lblLB As System.Windows.Forms.Label
    Friend WithEvents txtUBDemand As System.Windows.Forms.TextBox
    Friend WithEvents lblUBDemandUnits As System.Windows.Forms.Label
    Friend WithEvents lblOutputPulseType As System.Windows.Forms.Label
    Friend WithEvents lblPulsesPerRevolution As System.Windows.Forms.Label
    Friend WithEvents cboOutputPulseType As System.Windows.Forms.ComboBox
    Friend WithEvents cboPulsesPerRevolution As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLBDemandUnitsOff = New System.Windows.Forms.Label
        Me.txtOffDemand = New System.Windows.Forms.TextBox
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label
        Me.txtOffDC = New System.Windows.Forms.TextBox
        Me.lblOffDC = New System.Windows.Forms.Label
        Me.lblDutyCycle = New System.Windows.Forms.Label
        Me.lblLBDemandUnits = New System.Windows.Forms.Label
        Me.txtLBDemand = New System.Windows.Forms.TextBox
        Me.lblDemand = New System.Windows.Forms.Label
        Me.cboRotDir = New System.Windows.Forms.ComboBox
        Me.lblRotDir = New System.Windows.Forms.Label
        Me.lblUBDCUnits1 = New System.Windows.Forms.Label
        Me.txtUBDC = New System.Windows.Forms.TextBox
        Me.lblUB = New System.Windows.Forms.Label
        Me.txtLBDC = New System.Windows.Forms.TextBox
        Me.lblLB = New System.Windows.Forms.Label
        Me.txtUBDemand = New System.Windows.Forms.TextBox
        Me.lblUBDemandUnits = New System.Windows.Forms.Label
        Me.cboOutputPulseType = New System.Windows.Forms.ComboBox
        Me.lblOutputPulseType = New System.Windows.Forms.Label
        Me.cboPulsesPerRevolution = New System.Windows.Forms.ComboBox
        Me.lblPulsesPerRevolution = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D
        Me.SuspendLayout()
        '
        'lblLBDemandUnitsOff
        '
        Me.lblLBDemandUnitsOff.Location = New System.Drawing.Point(384, 32)
        Me.lblLBDemandUnitsOff.Name = "lblLBDemandUnitsOff"
        Me.lblLBDemandUnitsOff.Size = New System.Drawing.Size(87, 20)
        Me.lblLBDemandUnitsOff.TabIndex = 70
        Me.lblLBDemandUnitsOff.Text = "oz-in"
        Me.lblLBDemandUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBDemandUnitsOff.Visible = False
        '
        'txtOffDemand
        '
        Me.txtOffDemand.Location = New System.Drawing.Point(320, 32)
        Me.txtOffDemand.Name = "txtOffDemand"
        Me.txtOffDemand.ReadOnly = True
        Me.txtOffDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDemand.TabIndex = 69
        Me.txtOffDemand.Text = "0"
        Me.txtOffDemand.Visible = False
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(304, 32)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(16, 20)
        Me.lblLBDCUnitsOff.TabIndex = 68
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBDCUnitsOff.Visible = False
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(240, 32)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 67
        Me.txtOffDC.Text = "10"
        Me.txtOffDC.Visible = False
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(208, 32)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(32, 20)
        Me.lblOffDC.TabIndex = 66
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOffDC.Visible = False
        '
        'lblDutyCycle
        '
        Me.lblDutyCycle.Location = New System.Drawing.Point(240, 8)
        Me.lblDutyCycle.Name = "lblDutyCycle"
        Me.lblDutyCycle.Size = New System.Drawing.Size(64, 20)
        Me.lblDutyCycle.TabIndex = 65
        Me.lblDutyCycle.Text = "Duty Cycle"
        Me.lblDutyCycle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBDemandUnits
        '
        Me.lblLBDemandUnits.Location = New System.Drawing.Point(384, 56)
        Me.lblLBDemandUnits.Name = "lblLBDemandUnits"
        Me.lblLBDemandUnits.Size = New System.Drawing.Size(87, 20)
        Me.lblLBDemandUnits.TabIndex = 62
        Me.lblLBDemandUnits.Text = "oz-in"
        Me.lblLBDemandUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBDemand
        '
        Me.txtLBDemand.Location = New System.Drawing.Point(320, 56)
        Me.txtLBDemand.Name = "txtLBDemand"
        Me.txtLBDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtLBDemand.TabIndex = 61
        '
        'lblDemand
        '
        Me.lblDemand.Location = New System.Drawing.Point(320, 8)
        Me.lblDemand.Name = "lblDemand"
        Me.lblDemand.Size = New System.Drawing.Size(64, 20)
        Me.lblDemand.TabIndex = 60
        Me.lblDemand.Text = "Demand"
        Me.lblDemand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRotDir
        '
        Me.cboRotDir.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboRotDir.Location = New System.Drawing.Point(131, 8)
        Me.cboRotDir.Name = "cboRotDir"
        Me.cboRotDir.Size = New System.Drawing.Size(64, 21)
        Me.cboRotDir.TabIndex = 59
        '
        'lblRotDir
        '
        Me.lblRotDir.Location = New System.Drawing.Point(8, 8)
        Me.lblRotDir.Name = "lblRotDir"
        Me.lblRotDir.Size = New System.Drawing.Size(120, 20)
        Me.lblRotDir.TabIndex = 58
        Me.lblRotDir.Text = "Rotation Direction"
        Me.lblRotDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(304, 80)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(16, 20)
        Me.lblUBDCUnits1.TabIndex = 57
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBDC
        '
        Me.txtUBDC.Location = New System.Drawing.Point(240, 80)
        Me.txtUBDC.Name = "txtUBDC"
        Me.txtUBDC.ReadOnly = True
        Me.txtUBDC.Size = New System.Drawing.Size(64, 20)
        Me.txtUBDC.TabIndex = 56
        Me.txtUBDC.Text = "100"
        '
        'lblUB
        '
        Me.lblUB.Location = New System.Drawing.Point(208, 80)
        Me.lblUB.Name = "lblUB"
        Me.lblUB.Size = New System.Drawing.Size(32, 20)
        Me.lblUB.TabIndex = 55
        Me.lblUB.Text = "Max"
        Me.lblUB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBDC
        '
        Me.txtLBDC.Location = New System.Drawing.Point(240, 56)
        Me.txtLBDC.Name = "txtLBDC"
        Me.txtLBDC.ReadOnly = True
        Me.txtLBDC.Size = New System.Drawing.Size(64, 20)
        Me.txtLBDC.TabIndex = 54
        Me.txtLBDC.Text = "20"
        '
        'lblLB
        '
        Me.lblLB.Location = New System.Drawing.Point(208, 56)
        Me.lblLB.Name = "lblLB"
        Me.lblLB.Size = New System.Drawing.Size(32, 20)
        Me.lblLB.TabIndex = 53
        Me.lblLB.Text = "Min"
        Me.lblLB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBDemand
        '
        Me.txtUBDemand.Location = New System.Drawing.Point(320, 80)
        Me.txtUBDemand.Name = "txtUBDemand"
        Me.txtUBDemand.Size = New System.Drawing.Size(64, 20)
        Me.txtUBDemand.TabIndex = 63
        '
        'lblUBDemandUnits
        '
        Me.lblUBDemandUnits.Location = New System.Drawing.Point(384, 80)
        Me.lblUBDemandUnits.Name = "lblUBDemandUnits"
        Me.lblUBDemandUnits.Size = New System.Drawing.Size(87, 20)
        Me.lblUBDemandUnits.TabIndex = 64
        Me.lblUBDemandUnits.Text = "oz-in"
        Me.lblUBDemandUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboOutputPulseType
        '
        Me.cboOutputPulseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputPulseType.Items.AddRange(New Object() {"None", "Tach", "Hall"})
        Me.cboOutputPulseType.Location = New System.Drawing.Point(131, 32)
        Me.cboOutputPulseType.Name = "cboOutputPulseType"
        Me.cboOutputPulseType.Size = New System.Drawing.Size(64, 21)
        Me.cboOutputPulseType.TabIndex = 71
        '
        'lblOutputPulseType
        '
        Me.lblOutputPulseType.Location = New System.Drawing.Point(8, 32)
        Me.lblOutputPulseType.Name = "lblOutputPulseType"
        Me.lblOutputPulseType.Size = New System.Drawing.Size(120, 20)
        Me.lblOutputPulseType.TabIndex = 72
        Me.lblOutputPulseType.Text = "Output Pulse Type"
        Me.lblOutputPulseType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboPulsesPerRevolution
        '
        Me.cboPulsesPerRevolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPulsesPerRevolution.Items.AddRange(New Object() {"2"})
        Me.cboPulsesPerRevolution.Location = New System.Drawing.Point(131, 56)
        Me.cboPulsesPerRevolution.Name = "cboPulsesPerRevolution"
        Me.cboPulsesPerRevolution.Size = New System.Drawing.Size(64, 21)
        Me.cboPulsesPerRevolution.TabIndex = 73
        '
        'lblPulsesPerRevolution
        '
        Me.lblPulsesPerRevolution.Location = New System.Drawing.Point(8, 56)
        Me.lblPulsesPerRevolution.Name = "lblPulsesPerRevolution"
        Me.lblPulsesPerRevolution.Size = New System.Drawing.Size(120, 20)
        Me.lblPulsesPerRevolution.TabIndex = 74
        Me.lblPulsesPerRevolution.Text = "Pulses per Revolution"
        Me.lblPulsesPerRevolution.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(304, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "%"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(515, 3)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 76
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
        'Ctl_Configure_PWMSignal_FENVOVEL
        '
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboPulsesPerRevolution)
        Me.Controls.Add(Me.lblPulsesPerRevolution)
        Me.Controls.Add(Me.cboOutputPulseType)
        Me.Controls.Add(Me.lblOutputPulseType)
        Me.Controls.Add(Me.lblLBDemandUnitsOff)
        Me.Controls.Add(Me.txtOffDemand)
        Me.Controls.Add(Me.lblLBDCUnitsOff)
        Me.Controls.Add(Me.txtOffDC)
        Me.Controls.Add(Me.lblOffDC)
        Me.Controls.Add(Me.lblDutyCycle)
        Me.Controls.Add(Me.lblLBDemandUnits)
        Me.Controls.Add(Me.txtLBDemand)
        Me.Controls.Add(Me.lblDemand)
        Me.Controls.Add(Me.cboRotDir)
        Me.Controls.Add(Me.lblRotDir)
        Me.Controls.Add(Me.lblUBDCUnits1)
        Me.Controls.Add(Me.txtUBDC)
        Me.Controls.Add(Me.lblUB)
        Me.Controls.Add(Me.txtLBDC)
        Me.Controls.Add(Me.lblLB)
        Me.Controls.Add(Me.txtUBDemand)
        Me.Controls.Add(Me.lblUBDemandUnits)
        Me.Name = "Ctl_Configure_PWMSignal_FENVOVEL"
        Me.Size = New System.Drawing.Size(833, 277)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D
End Class
