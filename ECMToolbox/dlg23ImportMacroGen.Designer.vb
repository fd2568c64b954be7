<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg23ImportMacroGen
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

    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblAdjustFactor As System.Windows.Forms.Label
    Friend WithEvents cboAdjustFactor As System.Windows.Forms.ComboBox
    Friend WithEvents lblDelayProfile As System.Windows.Forms.Label
    Friend WithEvents cboDelayProfile As System.Windows.Forms.ComboBox
    Friend WithEvents txtStage1Length As System.Windows.Forms.TextBox
    Friend WithEvents txtStage2Length As System.Windows.Forms.TextBox
    Friend WithEvents lblStage1Length As System.Windows.Forms.Label
    Friend WithEvents lblStage2Length As System.Windows.Forms.Label
    Friend WithEvents hp1 As System.Windows.Forms.HelpProvider
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents cboTstatMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblTstatMode As System.Windows.Forms.Label
    Friend WithEvents lblTap As System.Windows.Forms.Label
    Friend WithEvents cboTap As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg23ImportMacroGen))
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cboTstatMode = New System.Windows.Forms.ComboBox
        Me.lblTstatMode = New System.Windows.Forms.Label
        Me.lblTap = New System.Windows.Forms.Label
        Me.cboTap = New System.Windows.Forms.ComboBox
        Me.lblAdjustFactor = New System.Windows.Forms.Label
        Me.cboAdjustFactor = New System.Windows.Forms.ComboBox
        Me.lblDelayProfile = New System.Windows.Forms.Label
        Me.cboDelayProfile = New System.Windows.Forms.ComboBox
        Me.txtStage1Length = New System.Windows.Forms.TextBox
        Me.txtStage2Length = New System.Windows.Forms.TextBox
        Me.lblStage1Length = New System.Windows.Forms.Label
        Me.lblStage2Length = New System.Windows.Forms.Label
        Me.hp1 = New System.Windows.Forms.HelpProvider
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(196, 164)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(60, 36)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "Ok"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(260, 164)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 36)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTstatMode
        '
        Me.cboTstatMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hp1.SetHelpKeyword(Me.cboTstatMode, "TstatMode")
        Me.hp1.SetHelpString(Me.cboTstatMode, "Select thermostat mode.")
        Me.cboTstatMode.Location = New System.Drawing.Point(136, 12)
        Me.cboTstatMode.Name = "cboTstatMode"
        Me.hp1.SetShowHelp(Me.cboTstatMode, True)
        Me.cboTstatMode.Size = New System.Drawing.Size(184, 21)
        Me.cboTstatMode.TabIndex = 2
        '
        'lblTstatMode
        '
        Me.lblTstatMode.Location = New System.Drawing.Point(8, 16)
        Me.lblTstatMode.Name = "lblTstatMode"
        Me.lblTstatMode.Size = New System.Drawing.Size(116, 16)
        Me.lblTstatMode.TabIndex = 3
        Me.lblTstatMode.Text = "Thermostat Mode"
        '
        'lblTap
        '
        Me.lblTap.Location = New System.Drawing.Point(8, 40)
        Me.lblTap.Name = "lblTap"
        Me.lblTap.Size = New System.Drawing.Size(116, 16)
        Me.lblTap.TabIndex = 5
        Me.lblTap.Text = "Tap"
        '
        'cboTap
        '
        Me.cboTap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hp1.SetHelpKeyword(Me.cboTap, "CoolingTap")
        Me.hp1.SetHelpString(Me.cboTap, "Select airflow tap.")
        Me.cboTap.Location = New System.Drawing.Point(136, 36)
        Me.cboTap.Name = "cboTap"
        Me.hp1.SetShowHelp(Me.cboTap, True)
        Me.cboTap.Size = New System.Drawing.Size(184, 21)
        Me.cboTap.TabIndex = 4
        '
        'lblAdjustFactor
        '
        Me.lblAdjustFactor.Location = New System.Drawing.Point(8, 64)
        Me.lblAdjustFactor.Name = "lblAdjustFactor"
        Me.lblAdjustFactor.Size = New System.Drawing.Size(116, 16)
        Me.lblAdjustFactor.TabIndex = 7
        Me.lblAdjustFactor.Text = "Adjust Factor"
        '
        'cboAdjustFactor
        '
        Me.cboAdjustFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hp1.SetHelpKeyword(Me.cboAdjustFactor, "AdjustFactor")
        Me.hp1.SetHelpString(Me.cboAdjustFactor, "Select adjust factor.")
        Me.cboAdjustFactor.Location = New System.Drawing.Point(136, 60)
        Me.cboAdjustFactor.Name = "cboAdjustFactor"
        Me.hp1.SetShowHelp(Me.cboAdjustFactor, True)
        Me.cboAdjustFactor.Size = New System.Drawing.Size(184, 21)
        Me.cboAdjustFactor.TabIndex = 6
        '
        'lblDelayProfile
        '
        Me.lblDelayProfile.Location = New System.Drawing.Point(8, 88)
        Me.lblDelayProfile.Name = "lblDelayProfile"
        Me.lblDelayProfile.Size = New System.Drawing.Size(116, 16)
        Me.lblDelayProfile.TabIndex = 9
        Me.lblDelayProfile.Text = "Delay Profile"
        '
        'cboDelayProfile
        '
        Me.cboDelayProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hp1.SetHelpKeyword(Me.cboDelayProfile, "DelayProfile")
        Me.hp1.SetHelpString(Me.cboDelayProfile, "Select delay profile.")
        Me.cboDelayProfile.Location = New System.Drawing.Point(136, 84)
        Me.cboDelayProfile.Name = "cboDelayProfile"
        Me.hp1.SetShowHelp(Me.cboDelayProfile, True)
        Me.cboDelayProfile.Size = New System.Drawing.Size(184, 21)
        Me.cboDelayProfile.TabIndex = 8
        '
        'txtStage1Length
        '
        Me.hp1.SetHelpKeyword(Me.txtStage1Length, "Stage1Length")
        Me.hp1.SetHelpString(Me.txtStage1Length, "Enter length of stage 1 in seconds, not including PreRun, ShortRun, or Off Delay" & _
                "s.")
        Me.txtStage1Length.Location = New System.Drawing.Point(136, 108)
        Me.txtStage1Length.Name = "txtStage1Length"
        Me.hp1.SetShowHelp(Me.txtStage1Length, True)
        Me.txtStage1Length.Size = New System.Drawing.Size(184, 20)
        Me.txtStage1Length.TabIndex = 10
        '
        'txtStage2Length
        '
        Me.hp1.SetHelpKeyword(Me.txtStage2Length, "Stage2Length")
        Me.hp1.SetHelpString(Me.txtStage2Length, "Enter length of stage 2 in seconds, not including PreRun, ShortRun, or Off Delay" & _
                "s.")
        Me.txtStage2Length.Location = New System.Drawing.Point(136, 132)
        Me.txtStage2Length.Name = "txtStage2Length"
        Me.hp1.SetShowHelp(Me.txtStage2Length, True)
        Me.txtStage2Length.Size = New System.Drawing.Size(184, 20)
        Me.txtStage2Length.TabIndex = 11
        '
        'lblStage1Length
        '
        Me.lblStage1Length.Location = New System.Drawing.Point(8, 112)
        Me.lblStage1Length.Name = "lblStage1Length"
        Me.lblStage1Length.Size = New System.Drawing.Size(116, 16)
        Me.lblStage1Length.TabIndex = 12
        Me.lblStage1Length.Text = "Stage 1 Length"
        '
        'lblStage2Length
        '
        Me.lblStage2Length.Location = New System.Drawing.Point(8, 136)
        Me.lblStage2Length.Name = "lblStage2Length"
        Me.lblStage2Length.Size = New System.Drawing.Size(116, 16)
        Me.lblStage2Length.TabIndex = 13
        Me.lblStage2Length.Text = "Stage 2 Length"
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(4, 164)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(184, 36)
        Me.txtHelp.TabIndex = 14
        '
        'dlg23ImportMacroGen
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(326, 204)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.txtStage2Length)
        Me.Controls.Add(Me.txtStage1Length)
        Me.Controls.Add(Me.lblStage2Length)
        Me.Controls.Add(Me.lblStage1Length)
        Me.Controls.Add(Me.lblDelayProfile)
        Me.Controls.Add(Me.cboDelayProfile)
        Me.Controls.Add(Me.lblAdjustFactor)
        Me.Controls.Add(Me.cboAdjustFactor)
        Me.Controls.Add(Me.lblTap)
        Me.Controls.Add(Me.cboTap)
        Me.Controls.Add(Me.lblTstatMode)
        Me.Controls.Add(Me.cboTstatMode)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg23ImportMacroGen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Macro Generation User Interview"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
