<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Multiplier_DEC_Star_EVRALIX
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me._torqueCutGrp = New System.Windows.Forms.GroupBox
        Me._torqueCutPnl = New System.Windows.Forms.TableLayoutPanel
        Me.Label4 = New System.Windows.Forms.Label
        Me._hiLimitSpeedLbl = New System.Windows.Forms.Label
        Me._hiLimitRateLbl = New System.Windows.Forms.Label
        Me._hiLimitSpeedTxt = New System.Windows.Forms.TextBox
        Me._hiLimitRateCmb = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me._outChannelGrp = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me._auxOutLbl = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._auxOutBlinkTxt = New System.Windows.Forms.TextBox
        Me._auxOutCmb = New System.Windows.Forms.ComboBox
        Me._constants5p0Grp = New System.Windows.Forms.GroupBox
        Me._airFlowConstCtrl = New Controls_Configuration.A_Constants
        Me._constantAirflowGrp = New System.Windows.Forms.GroupBox
        Me._copyConstBtn = New System.Windows.Forms.Button
        Me._pasteConstBtn = New System.Windows.Forms.Button
        Me._maxAirflowLbl = New System.Windows.Forms.Label
        Me._maxAirflowTxt = New System.Windows.Forms.TextBox
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblUnits = New System.Windows.Forms.Label
        Me._torqueCutGrp.SuspendLayout()
        Me._torqueCutPnl.SuspendLayout()
        Me._outChannelGrp.SuspendLayout()
        Me._constants5p0Grp.SuspendLayout()
        Me._constantAirflowGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        '_torqueCutGrp
        '
        Me._torqueCutGrp.Controls.Add(Me._torqueCutPnl)
        Me._torqueCutGrp.Location = New System.Drawing.Point(3, 3)
        Me._torqueCutGrp.Name = "_torqueCutGrp"
        Me._torqueCutGrp.Size = New System.Drawing.Size(294, 76)
        Me._torqueCutGrp.TabIndex = 1
        Me._torqueCutGrp.TabStop = False
        Me._torqueCutGrp.Text = "Torque Cutback"
        '
        '_torqueCutPnl
        '
        Me._torqueCutPnl.AutoSize = True
        Me._torqueCutPnl.ColumnCount = 3
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me._torqueCutPnl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._torqueCutPnl.Controls.Add(Me.Label4, 2, 1)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitSpeedLbl, 0, 0)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitRateLbl, 0, 1)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitSpeedTxt, 1, 0)
        Me._torqueCutPnl.Controls.Add(Me._hiLimitRateCmb, 1, 1)
        Me._torqueCutPnl.Controls.Add(Me.Label3, 2, 0)
        Me._torqueCutPnl.Location = New System.Drawing.Point(6, 19)
        Me._torqueCutPnl.Name = "_torqueCutPnl"
        Me._torqueCutPnl.RowCount = 2
        Me._torqueCutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me._torqueCutPnl.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me._torqueCutPnl.Size = New System.Drawing.Size(226, 53)
        Me._torqueCutPnl.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(161, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "oz-ft / RPM"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_hiLimitSpeedLbl
        '
        Me._hiLimitSpeedLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitSpeedLbl.AutoSize = True
        Me._hiLimitSpeedLbl.Location = New System.Drawing.Point(3, 6)
        Me._hiLimitSpeedLbl.Name = "_hiLimitSpeedLbl"
        Me._hiLimitSpeedLbl.Size = New System.Drawing.Size(72, 13)
        Me._hiLimitSpeedLbl.TabIndex = 0
        Me._hiLimitSpeedLbl.Text = "HiLimit Speed"
        '
        '_hiLimitRateLbl
        '
        Me._hiLimitRateLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitRateLbl.AutoSize = True
        Me._hiLimitRateLbl.Location = New System.Drawing.Point(3, 33)
        Me._hiLimitRateLbl.Name = "_hiLimitRateLbl"
        Me._hiLimitRateLbl.Size = New System.Drawing.Size(64, 13)
        Me._hiLimitRateLbl.TabIndex = 2
        Me._hiLimitRateLbl.Text = "HiLimit Rate"
        '
        '_hiLimitSpeedTxt
        '
        Me._hiLimitSpeedTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitSpeedTxt.Location = New System.Drawing.Point(81, 3)
        Me._hiLimitSpeedTxt.Name = "_hiLimitSpeedTxt"
        Me._hiLimitSpeedTxt.Size = New System.Drawing.Size(74, 20)
        Me._hiLimitSpeedTxt.TabIndex = 1
        Me._toolTips.SetToolTip(Me._hiLimitSpeedTxt, "RPM where torque limiting BEGINS")
        '
        '_hiLimitRateCmb
        '
        Me._hiLimitRateCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hiLimitRateCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hiLimitRateCmb.FormattingEnabled = True
        Me._hiLimitRateCmb.Location = New System.Drawing.Point(81, 29)
        Me._hiLimitRateCmb.Name = "_hiLimitRateCmb"
        Me._hiLimitRateCmb.Size = New System.Drawing.Size(74, 21)
        Me._hiLimitRateCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._hiLimitRateCmb, "Rate at which torque will be cut when HiLimit Speed is met.")
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(161, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "RPM"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_outChannelGrp
        '
        Me._outChannelGrp.Controls.Add(Me.Label2)
        Me._outChannelGrp.Controls.Add(Me._auxOutLbl)
        Me._outChannelGrp.Controls.Add(Me.Label1)
        Me._outChannelGrp.Controls.Add(Me._auxOutBlinkTxt)
        Me._outChannelGrp.Controls.Add(Me._auxOutCmb)
        Me._outChannelGrp.Location = New System.Drawing.Point(3, 92)
        Me._outChannelGrp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me._outChannelGrp.Name = "_outChannelGrp"
        Me._outChannelGrp.Size = New System.Drawing.Size(294, 79)
        Me._outChannelGrp.TabIndex = 2
        Me._outChannelGrp.TabStop = False
        Me._outChannelGrp.Text = "Output Channel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "per 100 Units"
        '
        '_auxOutLbl
        '
        Me._auxOutLbl.AutoSize = True
        Me._auxOutLbl.Location = New System.Drawing.Point(13, 22)
        Me._auxOutLbl.Name = "_auxOutLbl"
        Me._auxOutLbl.Size = New System.Drawing.Size(60, 13)
        Me._auxOutLbl.TabIndex = 0
        Me._auxOutLbl.Text = "Aux Output"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Blinks"
        '
        '_auxOutBlinkTxt
        '
        Me._auxOutBlinkTxt.Location = New System.Drawing.Point(106, 46)
        Me._auxOutBlinkTxt.Name = "_auxOutBlinkTxt"
        Me._auxOutBlinkTxt.Size = New System.Drawing.Size(52, 20)
        Me._auxOutBlinkTxt.TabIndex = 5
        '
        '_auxOutCmb
        '
        Me._auxOutCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._auxOutCmb.FormattingEnabled = True
        Me._auxOutCmb.Items.AddRange(New Object() {"Off", "RPM Mode", "3.0 Blink Mode", "New Blink Mode"})
        Me._auxOutCmb.Location = New System.Drawing.Point(106, 19)
        Me._auxOutCmb.Name = "_auxOutCmb"
        Me._auxOutCmb.Size = New System.Drawing.Size(182, 21)
        Me._auxOutCmb.TabIndex = 1
        '
        '_constants5p0Grp
        '
        Me._constants5p0Grp.Controls.Add(Me._airFlowConstCtrl)
        Me._constants5p0Grp.Location = New System.Drawing.Point(6, 89)
        Me._constants5p0Grp.Name = "_constants5p0Grp"
        Me._constants5p0Grp.Size = New System.Drawing.Size(217, 82)
        Me._constants5p0Grp.TabIndex = 7
        Me._constants5p0Grp.TabStop = False
        Me._constants5p0Grp.Text = "Airflow Constants"
        '
        '_airFlowConstCtrl
        '
        Me._airFlowConstCtrl.ConstantA1 = 0R
        Me._airFlowConstCtrl.ConstantA2 = 0R
        Me._airFlowConstCtrl.ConstantA3 = 0R
        Me._airFlowConstCtrl.ConstantA4 = 0R
        Me._airFlowConstCtrl.ctlEnabled = True
        Me._airFlowConstCtrl.Location = New System.Drawing.Point(6, 19)
        Me._airFlowConstCtrl.Name = "_airFlowConstCtrl"
        Me._airFlowConstCtrl.ProductType = Global.ECM_Objects.UserMemory.ProductTypes.No_Product_Type
        Me._airFlowConstCtrl.Size = New System.Drawing.Size(200, 56)
        Me._airFlowConstCtrl.TabIndex = 1
        Me._airFlowConstCtrl.TabStop = False
        '
        '_constantAirflowGrp
        '
        Me._constantAirflowGrp.Controls.Add(Me.lblUnits)
        Me._constantAirflowGrp.Controls.Add(Me._copyConstBtn)
        Me._constantAirflowGrp.Controls.Add(Me._pasteConstBtn)
        Me._constantAirflowGrp.Controls.Add(Me._maxAirflowLbl)
        Me._constantAirflowGrp.Controls.Add(Me._maxAirflowTxt)
        Me._constantAirflowGrp.Controls.Add(Me._constants5p0Grp)
        Me._constantAirflowGrp.Location = New System.Drawing.Point(303, 3)
        Me._constantAirflowGrp.Name = "_constantAirflowGrp"
        Me._constantAirflowGrp.Size = New System.Drawing.Size(233, 253)
        Me._constantAirflowGrp.TabIndex = 8
        Me._constantAirflowGrp.TabStop = False
        Me._constantAirflowGrp.Text = "Constant Airflow"
        '
        '_copyConstBtn
        '
        Me._copyConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._copyConstBtn.Location = New System.Drawing.Point(7, 188)
        Me._copyConstBtn.Name = "_copyConstBtn"
        Me._copyConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._copyConstBtn.Size = New System.Drawing.Size(100, 23)
        Me._copyConstBtn.TabIndex = 11
        Me._copyConstBtn.Text = "Copy Constants"
        Me._copyConstBtn.UseVisualStyleBackColor = True
        '
        '_pasteConstBtn
        '
        Me._pasteConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._pasteConstBtn.Location = New System.Drawing.Point(123, 188)
        Me._pasteConstBtn.Name = "_pasteConstBtn"
        Me._pasteConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._pasteConstBtn.Size = New System.Drawing.Size(100, 23)
        Me._pasteConstBtn.TabIndex = 10
        Me._pasteConstBtn.Text = "Paste Constants"
        Me._pasteConstBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._pasteConstBtn.UseVisualStyleBackColor = True
        '
        '_maxAirflowLbl
        '
        Me._maxAirflowLbl.AutoSize = True
        Me._maxAirflowLbl.Location = New System.Drawing.Point(9, 25)
        Me._maxAirflowLbl.Name = "_maxAirflowLbl"
        Me._maxAirflowLbl.Size = New System.Drawing.Size(61, 13)
        Me._maxAirflowLbl.TabIndex = 9
        Me._maxAirflowLbl.Text = "Max Airflow"
        '
        '_maxAirflowTxt
        '
        Me._maxAirflowTxt.Location = New System.Drawing.Point(76, 22)
        Me._maxAirflowTxt.Name = "_maxAirflowTxt"
        Me._maxAirflowTxt.Size = New System.Drawing.Size(56, 20)
        Me._maxAirflowTxt.TabIndex = 8
        Me._toolTips.SetToolTip(Me._maxAirflowTxt, "Maximum airflow for CFM mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any change in the Max Airflow will require new values for A1" & _
                "-A4.")
        '
        'lblUnits
        '
        Me.lblUnits.AutoSize = True
        Me.lblUnits.Location = New System.Drawing.Point(138, 29)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblUnits.TabIndex = 12
        Me.lblUnits.Text = "CFM"
        '
        'Ctl_Multiplier_DEC_Star_EVRALIX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._constantAirflowGrp)
        Me.Controls.Add(Me._outChannelGrp)
        Me.Controls.Add(Me._torqueCutGrp)
        Me.Name = "Ctl_Multiplier_DEC_Star_EVRALIX"
        Me.Size = New System.Drawing.Size(560, 274)
        Me._torqueCutGrp.ResumeLayout(False)
        Me._torqueCutGrp.PerformLayout()
        Me._torqueCutPnl.ResumeLayout(False)
        Me._torqueCutPnl.PerformLayout()
        Me._outChannelGrp.ResumeLayout(False)
        Me._outChannelGrp.PerformLayout()
        Me._constants5p0Grp.ResumeLayout(False)
        Me._constantAirflowGrp.ResumeLayout(False)
        Me._constantAirflowGrp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _torqueCutGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _torqueCutPnl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _hiLimitSpeedLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitRateLbl As System.Windows.Forms.Label
    Friend WithEvents _hiLimitSpeedTxt As System.Windows.Forms.TextBox
    Friend WithEvents _hiLimitRateCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _outChannelGrp As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _auxOutLbl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _auxOutBlinkTxt As System.Windows.Forms.TextBox
    Friend WithEvents _auxOutCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _constants5p0Grp As System.Windows.Forms.GroupBox
    Friend WithEvents _airFlowConstCtrl As Controls_Configuration.A_Constants
    Friend WithEvents _constantAirflowGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _maxAirflowTxt As System.Windows.Forms.TextBox
    Friend WithEvents _maxAirflowLbl As System.Windows.Forms.Label
    Friend WithEvents _copyConstBtn As System.Windows.Forms.Button
    Friend WithEvents _pasteConstBtn As System.Windows.Forms.Button
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblUnits As System.Windows.Forms.Label
End Class
