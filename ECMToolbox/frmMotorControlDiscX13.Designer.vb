<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotorControlDiscX13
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMotorControlDiscX13))
        Me.cmLogMsgLevel = New System.Windows.Forms.ContextMenu()
        Me.mnuInfoOnly = New System.Windows.Forms.MenuItem()
        Me.mnuInfoAndComm = New System.Windows.Forms.MenuItem()
        Me.mnuInfoCommAndPolling = New System.Windows.Forms.MenuItem()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.txtSignal = New System.Windows.Forms.TextBox()
        Me.lblSignal = New System.Windows.Forms.Label()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnStopMotor = New System.Windows.Forms.Button()
        Me.gbRotDir = New System.Windows.Forms.GroupBox()
        Me.rbCW = New System.Windows.Forms.RadioButton()
        Me.rbCCW = New System.Windows.Forms.RadioButton()
        Me.gbRotDir.SuspendLayout()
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
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.Location = New System.Drawing.Point(160, 8)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(45, 22)
        Me.btnApply.TabIndex = 27
        Me.btnApply.Text = "Apply"
        '
        'txtSignal
        '
        Me.txtSignal.Location = New System.Drawing.Point(104, 8)
        Me.txtSignal.Name = "txtSignal"
        Me.txtSignal.Size = New System.Drawing.Size(53, 20)
        Me.txtSignal.TabIndex = 26
        Me.txtSignal.Text = "0"
        Me.txtSignal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSignal
        '
        Me.lblSignal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSignal.Location = New System.Drawing.Point(8, 8)
        Me.lblSignal.Name = "lblSignal"
        Me.lblSignal.Size = New System.Drawing.Size(92, 20)
        Me.lblSignal.TabIndex = 33
        Me.lblSignal.Text = "Torque Percent"
        Me.lblSignal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSend
        '
        Me.btnSend.BackColor = System.Drawing.SystemColors.Control
        Me.btnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSend.ForeColor = System.Drawing.Color.Black
        Me.btnSend.Image = CType(resources.GetObject("btnSend.Image"), System.Drawing.Image)
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(16, 84)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(89, 40)
        Me.btnSend.TabIndex = 28
        Me.btnSend.Text = "Start"
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'btnStopMotor
        '
        Me.btnStopMotor.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopMotor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopMotor.ForeColor = System.Drawing.Color.Black
        Me.btnStopMotor.Image = CType(resources.GetObject("btnStopMotor.Image"), System.Drawing.Image)
        Me.btnStopMotor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopMotor.Location = New System.Drawing.Point(116, 84)
        Me.btnStopMotor.Name = "btnStopMotor"
        Me.btnStopMotor.Size = New System.Drawing.Size(89, 40)
        Me.btnStopMotor.TabIndex = 29
        Me.btnStopMotor.Text = "Stop"
        Me.btnStopMotor.UseVisualStyleBackColor = False
        '
        'gbRotDir
        '
        Me.gbRotDir.Controls.Add(Me.rbCW)
        Me.gbRotDir.Controls.Add(Me.rbCCW)
        Me.gbRotDir.Location = New System.Drawing.Point(40, 36)
        Me.gbRotDir.Name = "gbRotDir"
        Me.gbRotDir.Size = New System.Drawing.Size(140, 47)
        Me.gbRotDir.TabIndex = 37
        Me.gbRotDir.TabStop = False
        Me.gbRotDir.Text = "Rotation Direction"
        '
        'rbCW
        '
        Me.rbCW.Location = New System.Drawing.Point(80, 20)
        Me.rbCW.Name = "rbCW"
        Me.rbCW.Size = New System.Drawing.Size(56, 20)
        Me.rbCW.TabIndex = 1
        Me.rbCW.Text = "CW"
        '
        'rbCCW
        '
        Me.rbCCW.Checked = True
        Me.rbCCW.Location = New System.Drawing.Point(16, 20)
        Me.rbCCW.Name = "rbCCW"
        Me.rbCCW.Size = New System.Drawing.Size(56, 20)
        Me.rbCCW.TabIndex = 0
        Me.rbCCW.TabStop = True
        Me.rbCCW.Text = "CCW"
        '
        'frmMotorControlDiscX13
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(235, 130)
        Me.Controls.Add(Me.gbRotDir)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.txtSignal)
        Me.Controls.Add(Me.lblSignal)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnStopMotor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMotorControlDiscX13"
        Me.Text = "Control endura Series Motor"
        Me.gbRotDir.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmLogMsgLevel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuInfoOnly As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoAndComm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfoCommAndPolling As System.Windows.Forms.MenuItem

    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents txtSignal As System.Windows.Forms.TextBox
    Friend WithEvents lblSignal As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnStopMotor As System.Windows.Forms.Button
    Friend WithEvents gbRotDir As System.Windows.Forms.GroupBox
    Friend WithEvents rbCCW As System.Windows.Forms.RadioButton
    Friend WithEvents rbCW As System.Windows.Forms.RadioButton
End Class
