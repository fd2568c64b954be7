<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotorControlSPA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMotorControlSPA))
        Me.cmLogMsgLevel = New System.Windows.Forms.ContextMenu()
        Me.mnuInfoOnly = New System.Windows.Forms.MenuItem()
        Me.mnuInfoAndComm = New System.Windows.Forms.MenuItem()
        Me.mnuInfoCommAndPolling = New System.Windows.Forms.MenuItem()
        Me.txtComLog = New ComPortLogControl.ComPortLogControl()
        Me.pnlPerfGraph = New System.Windows.Forms.Panel()
        Me.pnlGraph2 = New System.Windows.Forms.Panel()
        Me.splitg3 = New System.Windows.Forms.Splitter()
        Me.splitG1 = New System.Windows.Forms.Splitter()
        Me.pnlGraph3 = New System.Windows.Forms.Panel()
        Me.pnlGraph1 = New System.Windows.Forms.Panel()
        Me.splitGraphControls = New System.Windows.Forms.Splitter()
        Me.pnlMotorControls = New System.Windows.Forms.Panel()
        Me.cfnOffsetAdj = New Controls_UIObjects.CFNumericControl()
        Me.btnStopMotor = New System.Windows.Forms.Button()
        Me.btnStopAllMotors = New System.Windows.Forms.Button()
        Me.cfnTimeAdj = New Controls_UIObjects.CFNumericControl()
        Me.cfnFlowAdj = New Controls_UIObjects.CFNumericControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbMtr3 = New System.Windows.Forms.CheckBox()
        Me.cbMtr2 = New System.Windows.Forms.CheckBox()
        Me.cbMtr1 = New System.Windows.Forms.CheckBox()
        Me.txtAvailableMotors = New System.Windows.Forms.TextBox()
        Me.cboMotorControl = New System.Windows.Forms.ComboBox()
        Me.lblAvailableMotors = New System.Windows.Forms.Label()
        Me.lblMotorToControl = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblProfiles = New System.Windows.Forms.Label()
        Me.cboProfiles = New System.Windows.Forms.ComboBox()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.pnlPerfGraph.SuspendLayout()
        Me.pnlMotorControls.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.mnuInfoCommAndPolling.Visible = False
        '
        'txtComLog
        '
        Me.txtComLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtComLog.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.txtComLog.HideSelection = False
        Me.txtComLog.Location = New System.Drawing.Point(0, 29)
        Me.txtComLog.Name = "txtComLog"
        Me.txtComLog.Size = New System.Drawing.Size(896, 150)
        Me.txtComLog.TabIndex = 5
        Me.txtComLog.Text = ""
        Me.txtComLog.WordWrap = False
        '
        'pnlPerfGraph
        '
        Me.pnlPerfGraph.Controls.Add(Me.pnlGraph2)
        Me.pnlPerfGraph.Controls.Add(Me.splitg3)
        Me.pnlPerfGraph.Controls.Add(Me.splitG1)
        Me.pnlPerfGraph.Controls.Add(Me.pnlGraph3)
        Me.pnlPerfGraph.Controls.Add(Me.pnlGraph1)
        Me.pnlPerfGraph.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerfGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlPerfGraph.Name = "pnlPerfGraph"
        Me.pnlPerfGraph.Size = New System.Drawing.Size(900, 364)
        Me.pnlPerfGraph.TabIndex = 15
        '
        'pnlGraph2
        '
        Me.pnlGraph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph2.Location = New System.Drawing.Point(595, 0)
        Me.pnlGraph2.Name = "pnlGraph2"
        Me.pnlGraph2.Size = New System.Drawing.Size(166, 364)
        Me.pnlGraph2.TabIndex = 6
        '
        'splitg3
        '
        Me.splitg3.Dock = System.Windows.Forms.DockStyle.Right
        Me.splitg3.Location = New System.Drawing.Point(761, 0)
        Me.splitg3.Name = "splitg3"
        Me.splitg3.Size = New System.Drawing.Size(3, 364)
        Me.splitg3.TabIndex = 5
        Me.splitg3.TabStop = False
        '
        'splitG1
        '
        Me.splitG1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splitG1.Location = New System.Drawing.Point(592, 0)
        Me.splitG1.Name = "splitG1"
        Me.splitG1.Size = New System.Drawing.Size(3, 364)
        Me.splitG1.TabIndex = 4
        Me.splitG1.TabStop = False
        '
        'pnlGraph3
        '
        Me.pnlGraph3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGraph3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlGraph3.Location = New System.Drawing.Point(764, 0)
        Me.pnlGraph3.Name = "pnlGraph3"
        Me.pnlGraph3.Size = New System.Drawing.Size(136, 364)
        Me.pnlGraph3.TabIndex = 3
        '
        'pnlGraph1
        '
        Me.pnlGraph1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlGraph1.Location = New System.Drawing.Point(0, 0)
        Me.pnlGraph1.Name = "pnlGraph1"
        Me.pnlGraph1.Size = New System.Drawing.Size(592, 364)
        Me.pnlGraph1.TabIndex = 2
        '
        'splitGraphControls
        '
        Me.splitGraphControls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splitGraphControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.splitGraphControls.Location = New System.Drawing.Point(0, 364)
        Me.splitGraphControls.Name = "splitGraphControls"
        Me.splitGraphControls.Size = New System.Drawing.Size(900, 3)
        Me.splitGraphControls.TabIndex = 16
        Me.splitGraphControls.TabStop = False
        '
        'pnlMotorControls
        '
        Me.pnlMotorControls.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMotorControls.Controls.Add(Me.cfnOffsetAdj)
        Me.pnlMotorControls.Controls.Add(Me.btnStopMotor)
        Me.pnlMotorControls.Controls.Add(Me.btnStopAllMotors)
        Me.pnlMotorControls.Controls.Add(Me.cfnTimeAdj)
        Me.pnlMotorControls.Controls.Add(Me.cfnFlowAdj)
        Me.pnlMotorControls.Controls.Add(Me.GroupBox1)
        Me.pnlMotorControls.Controls.Add(Me.txtAvailableMotors)
        Me.pnlMotorControls.Controls.Add(Me.cboMotorControl)
        Me.pnlMotorControls.Controls.Add(Me.lblAvailableMotors)
        Me.pnlMotorControls.Controls.Add(Me.lblMotorToControl)
        Me.pnlMotorControls.Controls.Add(Me.btnRefresh)
        Me.pnlMotorControls.Controls.Add(Me.lblProfiles)
        Me.pnlMotorControls.Controls.Add(Me.cboProfiles)
        Me.pnlMotorControls.Controls.Add(Me.btnSend)
        Me.pnlMotorControls.Controls.Add(Me.txtComLog)
        Me.pnlMotorControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMotorControls.Location = New System.Drawing.Point(0, 367)
        Me.pnlMotorControls.Name = "pnlMotorControls"
        Me.pnlMotorControls.Size = New System.Drawing.Size(900, 183)
        Me.pnlMotorControls.TabIndex = 17
        '
        'cfnOffsetAdj
        '
        Me.cfnOffsetAdj.CurrentValue = 0.0R
        Me.cfnOffsetAdj.Enabled = False
        Me.cfnOffsetAdj.LabelText = "Offset Factor Adjustment"
        Me.cfnOffsetAdj.Location = New System.Drawing.Point(364, 99)
        Me.cfnOffsetAdj.MaxValue = 100.0R
        Me.cfnOffsetAdj.MinValue = 0.0R
        Me.cfnOffsetAdj.Name = "cfnOffsetAdj"
        Me.cfnOffsetAdj.NewValue = 0.0R
        Me.cfnOffsetAdj.Precision = 0
        Me.cfnOffsetAdj.ReportingInterval = 2000.0R
        Me.cfnOffsetAdj.Size = New System.Drawing.Size(168, 72)
        Me.cfnOffsetAdj.TabIndex = 30
        Me.cfnOffsetAdj.UpdateValueInEventHandler = False
        Me.cfnOffsetAdj.Value = 0.0R
        '
        'btnStopMotor
        '
        Me.btnStopMotor.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopMotor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopMotor.ForeColor = System.Drawing.Color.Black
        Me.btnStopMotor.Image = CType(resources.GetObject("btnStopMotor.Image"), System.Drawing.Image)
        Me.btnStopMotor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopMotor.Location = New System.Drawing.Point(96, 104)
        Me.btnStopMotor.Name = "btnStopMotor"
        Me.btnStopMotor.Size = New System.Drawing.Size(80, 40)
        Me.btnStopMotor.TabIndex = 4
        Me.btnStopMotor.Text = "Stop"
        Me.btnStopMotor.UseVisualStyleBackColor = False
        '
        'btnStopAllMotors
        '
        Me.btnStopAllMotors.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopAllMotors.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopAllMotors.ForeColor = System.Drawing.Color.Black
        Me.btnStopAllMotors.Image = CType(resources.GetObject("btnStopAllMotors.Image"), System.Drawing.Image)
        Me.btnStopAllMotors.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopAllMotors.Location = New System.Drawing.Point(184, 104)
        Me.btnStopAllMotors.Name = "btnStopAllMotors"
        Me.btnStopAllMotors.Size = New System.Drawing.Size(144, 40)
        Me.btnStopAllMotors.TabIndex = 29
        Me.btnStopAllMotors.Text = "Stop ALL motors"
        Me.btnStopAllMotors.UseVisualStyleBackColor = False
        '
        'cfnTimeAdj
        '
        Me.cfnTimeAdj.CurrentValue = 1.0R
        Me.cfnTimeAdj.Enabled = False
        Me.cfnTimeAdj.LabelText = "Time Adjustment"
        Me.cfnTimeAdj.Location = New System.Drawing.Point(540, 18)
        Me.cfnTimeAdj.MaxValue = 255.0R
        Me.cfnTimeAdj.MinValue = 1.0R
        Me.cfnTimeAdj.Name = "cfnTimeAdj"
        Me.cfnTimeAdj.NewValue = 1.0R
        Me.cfnTimeAdj.Precision = 0
        Me.cfnTimeAdj.ReportingInterval = 2000.0R
        Me.cfnTimeAdj.Size = New System.Drawing.Size(168, 72)
        Me.cfnTimeAdj.TabIndex = 28
        Me.cfnTimeAdj.UpdateValueInEventHandler = False
        Me.cfnTimeAdj.Value = 1.0R
        '
        'cfnFlowAdj
        '
        Me.cfnFlowAdj.CurrentValue = 100.0R
        Me.cfnFlowAdj.Enabled = False
        Me.cfnFlowAdj.LabelText = "Flow Adjustment"
        Me.cfnFlowAdj.Location = New System.Drawing.Point(364, 18)
        Me.cfnFlowAdj.MaxValue = 100.0R
        Me.cfnFlowAdj.MinValue = 0.0R
        Me.cfnFlowAdj.Name = "cfnFlowAdj"
        Me.cfnFlowAdj.NewValue = 100.0R
        Me.cfnFlowAdj.Precision = 0
        Me.cfnFlowAdj.ReportingInterval = 2000.0R
        Me.cfnFlowAdj.Size = New System.Drawing.Size(168, 72)
        Me.cfnFlowAdj.TabIndex = 27
        Me.cfnFlowAdj.UpdateValueInEventHandler = False
        Me.cfnFlowAdj.Value = 100.0R
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbMtr3)
        Me.GroupBox1.Controls.Add(Me.cbMtr2)
        Me.GroupBox1.Controls.Add(Me.cbMtr1)
        Me.GroupBox1.Location = New System.Drawing.Point(720, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 104)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Performance Monitor"
        '
        'cbMtr3
        '
        Me.cbMtr3.Location = New System.Drawing.Point(52, 74)
        Me.cbMtr3.Name = "cbMtr3"
        Me.cbMtr3.Size = New System.Drawing.Size(64, 24)
        Me.cbMtr3.TabIndex = 2
        Me.cbMtr3.Text = "Motor 3"
        Me.cbMtr3.Visible = False
        '
        'cbMtr2
        '
        Me.cbMtr2.Location = New System.Drawing.Point(52, 46)
        Me.cbMtr2.Name = "cbMtr2"
        Me.cbMtr2.Size = New System.Drawing.Size(64, 24)
        Me.cbMtr2.TabIndex = 1
        Me.cbMtr2.Text = "Motor 2"
        Me.cbMtr2.Visible = False
        '
        'cbMtr1
        '
        Me.cbMtr1.Checked = True
        Me.cbMtr1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbMtr1.Location = New System.Drawing.Point(52, 18)
        Me.cbMtr1.Name = "cbMtr1"
        Me.cbMtr1.Size = New System.Drawing.Size(64, 24)
        Me.cbMtr1.TabIndex = 0
        Me.cbMtr1.Text = "Motor 1"
        '
        'txtAvailableMotors
        '
        Me.txtAvailableMotors.Location = New System.Drawing.Point(112, 17)
        Me.txtAvailableMotors.Name = "txtAvailableMotors"
        Me.txtAvailableMotors.Size = New System.Drawing.Size(84, 20)
        Me.txtAvailableMotors.TabIndex = 25
        Me.txtAvailableMotors.Text = "1"
        Me.txtAvailableMotors.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboMotorControl
        '
        Me.cboMotorControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotorControl.Location = New System.Drawing.Point(112, 45)
        Me.cboMotorControl.Name = "cboMotorControl"
        Me.cboMotorControl.Size = New System.Drawing.Size(84, 21)
        Me.cboMotorControl.TabIndex = 24
        '
        'lblAvailableMotors
        '
        Me.lblAvailableMotors.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailableMotors.Location = New System.Drawing.Point(8, 7)
        Me.lblAvailableMotors.Name = "lblAvailableMotors"
        Me.lblAvailableMotors.Size = New System.Drawing.Size(108, 32)
        Me.lblAvailableMotors.TabIndex = 23
        Me.lblAvailableMotors.Text = "Number of Motors in Spa"
        Me.lblAvailableMotors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMotorToControl
        '
        Me.lblMotorToControl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotorToControl.Location = New System.Drawing.Point(8, 45)
        Me.lblMotorToControl.Name = "lblMotorToControl"
        Me.lblMotorToControl.Size = New System.Drawing.Size(108, 21)
        Me.lblMotorToControl.TabIndex = 22
        Me.lblMotorToControl.Text = "Motor To Control"
        Me.lblMotorToControl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.Black
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(200, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(76, 24)
        Me.btnRefresh.TabIndex = 21
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'lblProfiles
        '
        Me.lblProfiles.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfiles.Location = New System.Drawing.Point(8, 73)
        Me.lblProfiles.Name = "lblProfiles"
        Me.lblProfiles.Size = New System.Drawing.Size(104, 21)
        Me.lblProfiles.TabIndex = 20
        Me.lblProfiles.Text = "Operation Mode"
        Me.lblProfiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboProfiles
        '
        Me.cboProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfiles.Location = New System.Drawing.Point(112, 73)
        Me.cboProfiles.Name = "cboProfiles"
        Me.cboProfiles.Size = New System.Drawing.Size(172, 21)
        Me.cboProfiles.TabIndex = 19
        '
        'btnSend
        '
        Me.btnSend.BackColor = System.Drawing.SystemColors.Control
        Me.btnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSend.ForeColor = System.Drawing.Color.Black
        Me.btnSend.Image = CType(resources.GetObject("btnSend.Image"), System.Drawing.Image)
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(8, 104)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(80, 40)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Start"
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'frmMotorControlSPA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(900, 550)
        Me.Controls.Add(Me.pnlMotorControls)
        Me.Controls.Add(Me.splitGraphControls)
        Me.Controls.Add(Me.pnlPerfGraph)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMotorControlSPA"
        Me.Text = "MyZone Controller"
        Me.pnlPerfGraph.ResumeLayout(False)
        Me.pnlMotorControls.ResumeLayout(False)
        Me.pnlMotorControls.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtComLog As ComPortLogControl.ComPortLogControl
    Friend WithEvents cmLogMsgLevel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuInfoOnly As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoAndComm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoCommAndPolling As System.Windows.Forms.MenuItem
    Friend WithEvents pnlPerfGraph As System.Windows.Forms.Panel
    Friend WithEvents splitGraphControls As System.Windows.Forms.Splitter
    Friend WithEvents pnlMotorControls As System.Windows.Forms.Panel
    Friend WithEvents cfnTimeAdj As Controls_UIObjects.CFNumericControl
    Friend WithEvents cfnFlowAdj As Controls_UIObjects.CFNumericControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbMtr3 As System.Windows.Forms.CheckBox
    Friend WithEvents cbMtr2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbMtr1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAvailableMotors As System.Windows.Forms.TextBox
    Friend WithEvents cboMotorControl As System.Windows.Forms.ComboBox
    Friend WithEvents lblAvailableMotors As System.Windows.Forms.Label
    Friend WithEvents lblMotorToControl As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblProfiles As System.Windows.Forms.Label
    Friend WithEvents cboProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnStopMotor As System.Windows.Forms.Button
    Friend WithEvents pnlGraph1 As System.Windows.Forms.Panel
    Friend WithEvents pnlGraph3 As System.Windows.Forms.Panel
    Friend WithEvents splitG1 As System.Windows.Forms.Splitter
    Friend WithEvents splitg3 As System.Windows.Forms.Splitter
    Friend WithEvents pnlGraph2 As System.Windows.Forms.Panel
    Friend WithEvents btnStopAllMotors As System.Windows.Forms.Button
    Friend WithEvents cfnOffsetAdj As Controls_UIObjects.CFNumericControl
End Class
