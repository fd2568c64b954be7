<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotorControlPWM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.cmLogMsgLevel = New System.Windows.Forms.ContextMenu()
        Me.mnuInfoOnly = New System.Windows.Forms.MenuItem()
        Me.mnuInfoAndComm = New System.Windows.Forms.MenuItem()
        Me.mnuInfoCommAndPolling = New System.Windows.Forms.MenuItem()
        Me.pnlControls = New System.Windows.Forms.Panel()
        Me.gbMotor = New System.Windows.Forms.GroupBox()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.cboMotorType = New System.Windows.Forms.ComboBox()
        Me.lblPulses = New System.Windows.Forms.Label()
        Me.nudPulses = New System.Windows.Forms.NumericUpDown()
        Me.lblOutputMode = New System.Windows.Forms.Label()
        Me.cboOutputMode = New System.Windows.Forms.ComboBox()
        Me.lblSignal = New System.Windows.Forms.Label()
        Me.txtSignal = New System.Windows.Forms.TextBox()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnStopMotor = New System.Windows.Forms.Button()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.lblDemand = New System.Windows.Forms.Label()
        Me.pnlGraph = New System.Windows.Forms.Panel()
        Me.txtComLog = New ComPortLogControl.ComPortLogControl()
        Me.pnlControls.SuspendLayout()
        Me.gbMotor.SuspendLayout()
        CType(Me.nudPulses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmLogMsgLevel
        '
        Me.cmLogMsgLevel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInfoOnly, Me.mnuInfoAndComm, Me.mnuInfoCommAndPolling})
        '
        'mnuInfoOnly
        '
        Me.mnuInfoOnly.Checked = True
        Me.mnuInfoOnly.Index = 0
        Me.mnuInfoOnly.Text = "Info Only"
        '
        'mnuInfoAndComm
        '
        Me.mnuInfoAndComm.Index = 1
        Me.mnuInfoAndComm.Text = "Info and Comm Traffic"
        '
        'mnuInfoCommAndPolling
        '
        Me.mnuInfoCommAndPolling.Index = 2
        Me.mnuInfoCommAndPolling.Text = "Info, Comm Traffic, and Polling"
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.gbMotor)
        Me.pnlControls.Controls.Add(Me.lblSignal)
        Me.pnlControls.Controls.Add(Me.txtSignal)
        Me.pnlControls.Controls.Add(Me.btnApply)
        Me.pnlControls.Controls.Add(Me.btnSend)
        Me.pnlControls.Controls.Add(Me.btnStopMotor)
        Me.pnlControls.Controls.Add(Me.lblSpeed)
        Me.pnlControls.Controls.Add(Me.lblDemand)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(700, 110)
        Me.pnlControls.TabIndex = 0
        '
        'gbMotor
        '
        Me.gbMotor.Controls.Add(Me.lblMotorType)
        Me.gbMotor.Controls.Add(Me.cboMotorType)
        Me.gbMotor.Controls.Add(Me.lblPulses)
        Me.gbMotor.Controls.Add(Me.nudPulses)
        Me.gbMotor.Controls.Add(Me.lblOutputMode)
        Me.gbMotor.Controls.Add(Me.cboOutputMode)
        Me.gbMotor.Location = New System.Drawing.Point(8, 4)
        Me.gbMotor.Name = "gbMotor"
        Me.gbMotor.Size = New System.Drawing.Size(300, 98)
        Me.gbMotor.TabIndex = 0
        Me.gbMotor.TabStop = False
        Me.gbMotor.Text = "Motor"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(8, 20)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(120, 20)
        Me.lblMotorType.TabIndex = 3
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboMotorType
        '
        Me.cboMotorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotorType.Location = New System.Drawing.Point(132, 20)
        Me.cboMotorType.Name = "cboMotorType"
        Me.cboMotorType.Size = New System.Drawing.Size(160, 21)
        Me.cboMotorType.TabIndex = 0
        '
        'lblPulses
        '
        Me.lblPulses.Location = New System.Drawing.Point(8, 44)
        Me.lblPulses.Name = "lblPulses"
        Me.lblPulses.Size = New System.Drawing.Size(120, 20)
        Me.lblPulses.TabIndex = 4
        Me.lblPulses.Text = "Pulses per Revolution"
        Me.lblPulses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudPulses
        '
        Me.nudPulses.Location = New System.Drawing.Point(132, 44)
        Me.nudPulses.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudPulses.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPulses.Name = "nudPulses"
        Me.nudPulses.Size = New System.Drawing.Size(60, 20)
        Me.nudPulses.TabIndex = 1
        Me.nudPulses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPulses.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'lblOutputMode
        '
        Me.lblOutputMode.Location = New System.Drawing.Point(8, 68)
        Me.lblOutputMode.Name = "lblOutputMode"
        Me.lblOutputMode.Size = New System.Drawing.Size(120, 20)
        Me.lblOutputMode.TabIndex = 5
        Me.lblOutputMode.Text = "Speed Output"
        Me.lblOutputMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboOutputMode
        '
        Me.cboOutputMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputMode.Location = New System.Drawing.Point(132, 68)
        Me.cboOutputMode.Name = "cboOutputMode"
        Me.cboOutputMode.Size = New System.Drawing.Size(160, 21)
        Me.cboOutputMode.TabIndex = 2
        '
        'lblSignal
        '
        Me.lblSignal.Location = New System.Drawing.Point(320, 10)
        Me.lblSignal.Name = "lblSignal"
        Me.lblSignal.Size = New System.Drawing.Size(110, 20)
        Me.lblSignal.TabIndex = 6
        Me.lblSignal.Text = "Duty Cycle Percent"
        Me.lblSignal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSignal
        '
        Me.txtSignal.Location = New System.Drawing.Point(432, 10)
        Me.txtSignal.Name = "txtSignal"
        Me.txtSignal.Size = New System.Drawing.Size(53, 20)
        Me.txtSignal.TabIndex = 1
        Me.txtSignal.Text = "0"
        Me.txtSignal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(490, 9)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(50, 22)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(320, 40)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(89, 32)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Start"
        '
        'btnStopMotor
        '
        Me.btnStopMotor.Location = New System.Drawing.Point(420, 40)
        Me.btnStopMotor.Name = "btnStopMotor"
        Me.btnStopMotor.Size = New System.Drawing.Size(89, 32)
        Me.btnStopMotor.TabIndex = 4
        Me.btnStopMotor.Text = "Stop"
        '
        'lblSpeed
        '
        Me.lblSpeed.Location = New System.Drawing.Point(320, 80)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(150, 20)
        Me.lblSpeed.TabIndex = 7
        Me.lblSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDemand
        '
        Me.lblDemand.Location = New System.Drawing.Point(480, 80)
        Me.lblDemand.Name = "lblDemand"
        Me.lblDemand.Size = New System.Drawing.Size(150, 20)
        Me.lblDemand.TabIndex = 8
        Me.lblDemand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGraph
        '
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph.Location = New System.Drawing.Point(0, 110)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(700, 290)
        Me.pnlGraph.TabIndex = 1
        '
        'txtComLog
        '
        Me.txtComLog.ContextMenu = Me.cmLogMsgLevel
        Me.txtComLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtComLog.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.txtComLog.HideSelection = False
        Me.txtComLog.Location = New System.Drawing.Point(0, 400)
        Me.txtComLog.Name = "txtComLog"
        Me.txtComLog.Size = New System.Drawing.Size(700, 120)
        Me.txtComLog.TabIndex = 2
        Me.txtComLog.Text = ""
        Me.txtComLog.WordWrap = False
        '
        'frmMotorControlPWM
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.pnlGraph)
        Me.Controls.Add(Me.txtComLog)
        Me.Controls.Add(Me.pnlControls)
        Me.Name = "frmMotorControlPWM"
        Me.Text = "PWM Motor Controller"
        Me.pnlControls.ResumeLayout(False)
        Me.pnlControls.PerformLayout()
        Me.gbMotor.ResumeLayout(False)
        CType(Me.nudPulses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmLogMsgLevel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuInfoOnly As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoAndComm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoCommAndPolling As System.Windows.Forms.MenuItem
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents gbMotor As System.Windows.Forms.GroupBox
    Friend WithEvents lblMotorType As System.Windows.Forms.Label
    Friend WithEvents cboMotorType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPulses As System.Windows.Forms.Label
    Friend WithEvents nudPulses As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOutputMode As System.Windows.Forms.Label
    Friend WithEvents cboOutputMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblSignal As System.Windows.Forms.Label
    Friend WithEvents txtSignal As System.Windows.Forms.TextBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnStopMotor As System.Windows.Forms.Button
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents lblDemand As System.Windows.Forms.Label
    Friend WithEvents pnlGraph As System.Windows.Forms.Panel
    Friend WithEvents txtComLog As ComPortLogControl.ComPortLogControl
End Class
