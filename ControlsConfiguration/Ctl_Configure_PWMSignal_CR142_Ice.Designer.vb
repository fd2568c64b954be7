Imports System.ComponentModel

Partial Class Ctl_Configure_PWMSignal_CR142_Ice
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblLBSpeedUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblLBDCUnitsOff As System.Windows.Forms.Label
    Friend WithEvents txtOffDC As System.Windows.Forms.TextBox
    Friend WithEvents lblOffDC As System.Windows.Forms.Label
    Friend WithEvents lblDutyCycle1 As System.Windows.Forms.Label
    Friend WithEvents lblLBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtLBSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblSpeed1 As System.Windows.Forms.Label
    Friend WithEvents cboRotDir1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotDir1 As System.Windows.Forms.Label
    Friend WithEvents lblUBDCUnits1 As System.Windows.Forms.Label
    Friend WithEvents txtUBDC As System.Windows.Forms.TextBox
    Friend WithEvents lblUB1 As System.Windows.Forms.Label
    Friend WithEvents txtLBDC As System.Windows.Forms.TextBox
    Friend WithEvents lblLB1 As System.Windows.Forms.Label
    Friend WithEvents txtUBSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblUBSpeedUnits1 As System.Windows.Forms.Label
    Friend WithEvents cboSignalFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignalFrequency As System.Windows.Forms.Label
    Friend WithEvents cboReportSpeedOutput As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportSpeedOutput As System.Windows.Forms.Label
    Friend WithEvents lblLBDCUnitsMin As System.Windows.Forms.Label
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboSignalType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignalType As System.Windows.Forms.Label
    Friend WithEvents ChartDemand As Ctl_Chart_2D

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLBSpeedUnitsOff = New System.Windows.Forms.Label()
        Me.txtOffSpeed = New System.Windows.Forms.TextBox()
        Me.lblLBDCUnitsOff = New System.Windows.Forms.Label()
        Me.txtOffDC = New System.Windows.Forms.TextBox()
        Me.lblOffDC = New System.Windows.Forms.Label()
        Me.lblDutyCycle1 = New System.Windows.Forms.Label()
        Me.lblLBSpeedUnits1 = New System.Windows.Forms.Label()
        Me.txtLBSpeed = New System.Windows.Forms.TextBox()
        Me.lblSpeed1 = New System.Windows.Forms.Label()
        Me.cboRotDir1 = New System.Windows.Forms.ComboBox()
        Me.lblRotDir1 = New System.Windows.Forms.Label()
        Me.lblUBDCUnits1 = New System.Windows.Forms.Label()
        Me.txtUBDC = New System.Windows.Forms.TextBox()
        Me.lblUB1 = New System.Windows.Forms.Label()
        Me.txtLBDC = New System.Windows.Forms.TextBox()
        Me.lblLB1 = New System.Windows.Forms.Label()
        Me.txtUBSpeed = New System.Windows.Forms.TextBox()
        Me.lblUBSpeedUnits1 = New System.Windows.Forms.Label()
        Me.cboSignalFrequency = New System.Windows.Forms.ComboBox()
        Me.lblSignalFrequency = New System.Windows.Forms.Label()
        Me.cboReportSpeedOutput = New System.Windows.Forms.ComboBox()
        Me.lblReportSpeedOutput = New System.Windows.Forms.Label()
        Me.lblLBDCUnitsMin = New System.Windows.Forms.Label()
        Me.cboSignalType = New System.Windows.Forms.ComboBox()
        Me.lblSignalType = New System.Windows.Forms.Label()
        Me.ChartDemand = New Ctl_Chart_2D()
        Me.SuspendLayout()
        '
        'lblLBSpeedUnitsOff
        '
        Me.lblLBSpeedUnitsOff.Location = New System.Drawing.Point(512, 32)
        Me.lblLBSpeedUnitsOff.Name = "lblLBSpeedUnitsOff"
        Me.lblLBSpeedUnitsOff.Size = New System.Drawing.Size(32, 20)
        Me.lblLBSpeedUnitsOff.TabIndex = 70
        Me.lblLBSpeedUnitsOff.Text = "RPM"
        Me.lblLBSpeedUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBSpeedUnitsOff.Visible = False
        '
        'txtOffSpeed
        '
        Me.txtOffSpeed.Location = New System.Drawing.Point(448, 32)
        Me.txtOffSpeed.Name = "txtOffSpeed"
        Me.txtOffSpeed.ReadOnly = True
        Me.txtOffSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtOffSpeed.TabIndex = 69
        Me.txtOffSpeed.Text = "0"
        Me.txtOffSpeed.Visible = False
        '
        'lblLBDCUnitsOff
        '
        Me.lblLBDCUnitsOff.Location = New System.Drawing.Point(422, 32)
        Me.lblLBDCUnitsOff.Name = "lblLBDCUnitsOff"
        Me.lblLBDCUnitsOff.Size = New System.Drawing.Size(27, 20)
        Me.lblLBDCUnitsOff.TabIndex = 68
        Me.lblLBDCUnitsOff.Text = "%"
        Me.lblLBDCUnitsOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLBDCUnitsOff.Visible = False
        '
        'txtOffDC
        '
        Me.txtOffDC.Location = New System.Drawing.Point(359, 32)
        Me.txtOffDC.Name = "txtOffDC"
        Me.txtOffDC.ReadOnly = True
        Me.txtOffDC.Size = New System.Drawing.Size(64, 20)
        Me.txtOffDC.TabIndex = 67
        Me.txtOffDC.Text = "15"
        Me.txtOffDC.Visible = False
        '
        'lblOffDC
        '
        Me.lblOffDC.Location = New System.Drawing.Point(264, 32)
        Me.lblOffDC.Name = "lblOffDC"
        Me.lblOffDC.Size = New System.Drawing.Size(96, 20)
        Me.lblOffDC.TabIndex = 66
        Me.lblOffDC.Text = "Off"
        Me.lblOffDC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOffDC.Visible = False
        '
        'lblDutyCycle1
        '
        Me.lblDutyCycle1.AutoSize = True
        Me.lblDutyCycle1.Location = New System.Drawing.Point(359, 8)
        Me.lblDutyCycle1.Name = "lblDutyCycle1"
        Me.lblDutyCycle1.Size = New System.Drawing.Size(58, 13)
        Me.lblDutyCycle1.TabIndex = 65
        Me.lblDutyCycle1.Text = "Duty Cycle"
        Me.lblDutyCycle1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLBSpeedUnits1
        '
        Me.lblLBSpeedUnits1.Location = New System.Drawing.Point(512, 56)
        Me.lblLBSpeedUnits1.Name = "lblLBSpeedUnits1"
        Me.lblLBSpeedUnits1.Size = New System.Drawing.Size(32, 20)
        Me.lblLBSpeedUnits1.TabIndex = 62
        Me.lblLBSpeedUnits1.Text = "RPM"
        Me.lblLBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBSpeed
        '
        Me.txtLBSpeed.Location = New System.Drawing.Point(448, 56)
        Me.txtLBSpeed.Name = "txtLBSpeed"
        Me.txtLBSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtLBSpeed.TabIndex = 61
        '
        'lblSpeed1
        '
        Me.lblSpeed1.AutoSize = True
        Me.lblSpeed1.Location = New System.Drawing.Point(448, 8)
        Me.lblSpeed1.Name = "lblSpeed1"
        Me.lblSpeed1.Size = New System.Drawing.Size(38, 13)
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
        'lblUBDCUnits1
        '
        Me.lblUBDCUnits1.Location = New System.Drawing.Point(422, 80)
        Me.lblUBDCUnits1.Name = "lblUBDCUnits1"
        Me.lblUBDCUnits1.Size = New System.Drawing.Size(27, 20)
        Me.lblUBDCUnits1.TabIndex = 57
        Me.lblUBDCUnits1.Text = "%"
        Me.lblUBDCUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBDC
        '
        Me.txtUBDC.Location = New System.Drawing.Point(359, 80)
        Me.txtUBDC.Name = "txtUBDC"
        Me.txtUBDC.ReadOnly = True
        Me.txtUBDC.Size = New System.Drawing.Size(64, 20)
        Me.txtUBDC.TabIndex = 56
        Me.txtUBDC.Text = "100"
        '
        'lblUB1
        '
        Me.lblUB1.Location = New System.Drawing.Point(264, 80)
        Me.lblUB1.Name = "lblUB1"
        Me.lblUB1.Size = New System.Drawing.Size(96, 20)
        Me.lblUB1.TabIndex = 55
        Me.lblUB1.Text = "Max"
        Me.lblUB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLBDC
        '
        Me.txtLBDC.Location = New System.Drawing.Point(359, 56)
        Me.txtLBDC.Name = "txtLBDC"
        Me.txtLBDC.ReadOnly = True
        Me.txtLBDC.Size = New System.Drawing.Size(64, 20)
        Me.txtLBDC.TabIndex = 54
        Me.txtLBDC.Text = "20"
        '
        'lblLB1
        '
        Me.lblLB1.Location = New System.Drawing.Point(264, 56)
        Me.lblLB1.Name = "lblLB1"
        Me.lblLB1.Size = New System.Drawing.Size(96, 20)
        Me.lblLB1.TabIndex = 53
        Me.lblLB1.Text = "Min"
        Me.lblLB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUBSpeed
        '
        Me.txtUBSpeed.Location = New System.Drawing.Point(448, 80)
        Me.txtUBSpeed.Name = "txtUBSpeed"
        Me.txtUBSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtUBSpeed.TabIndex = 63
        '
        'lblUBSpeedUnits1
        '
        Me.lblUBSpeedUnits1.Location = New System.Drawing.Point(512, 80)
        Me.lblUBSpeedUnits1.Name = "lblUBSpeedUnits1"
        Me.lblUBSpeedUnits1.Size = New System.Drawing.Size(32, 20)
        Me.lblUBSpeedUnits1.TabIndex = 64
        Me.lblUBSpeedUnits1.Text = "RPM"
        Me.lblUBSpeedUnits1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'lblLBDCUnitsMin
        '
        Me.lblLBDCUnitsMin.Location = New System.Drawing.Point(422, 56)
        Me.lblLBDCUnitsMin.Name = "lblLBDCUnitsMin"
        Me.lblLBDCUnitsMin.Size = New System.Drawing.Size(27, 20)
        Me.lblLBDCUnitsMin.TabIndex = 75
        Me.lblLBDCUnitsMin.Text = "%"
        Me.lblLBDCUnitsMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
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
        'Ctl_Configure_PWMSignal_CR142_Ice
        '
        Me.Controls.Add(Me.cboSignalType)
        Me.Controls.Add(Me.lblSignalType)
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.lblLBDCUnitsMin)
        Me.Controls.Add(Me.cboReportSpeedOutput)
        Me.Controls.Add(Me.lblReportSpeedOutput)
        Me.Controls.Add(Me.cboSignalFrequency)
        Me.Controls.Add(Me.lblSignalFrequency)
        Me.Controls.Add(Me.lblLBSpeedUnitsOff)
        Me.Controls.Add(Me.txtOffSpeed)
        Me.Controls.Add(Me.lblLBDCUnitsOff)
        Me.Controls.Add(Me.txtOffDC)
        Me.Controls.Add(Me.lblOffDC)
        Me.Controls.Add(Me.lblDutyCycle1)
        Me.Controls.Add(Me.lblLBSpeedUnits1)
        Me.Controls.Add(Me.txtLBSpeed)
        Me.Controls.Add(Me.lblSpeed1)
        Me.Controls.Add(Me.cboRotDir1)
        Me.Controls.Add(Me.lblRotDir1)
        Me.Controls.Add(Me.lblUBDCUnits1)
        Me.Controls.Add(Me.txtUBDC)
        Me.Controls.Add(Me.lblUB1)
        Me.Controls.Add(Me.txtLBDC)
        Me.Controls.Add(Me.lblLB1)
        Me.Controls.Add(Me.txtUBSpeed)
        Me.Controls.Add(Me.lblUBSpeedUnits1)
        Me.Name = "Ctl_Configure_PWMSignal_CR142_Ice"
        Me.Size = New System.Drawing.Size(861, 277)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
