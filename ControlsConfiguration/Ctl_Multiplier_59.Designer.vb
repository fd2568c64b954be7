<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Multiplier_59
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me._outChannelGrp = New System.Windows.Forms.GroupBox()
        Me._auxOutLbl = New System.Windows.Forms.Label()
        Me._auxOutCmb = New System.Windows.Forms.ComboBox()
        Me._constants5p0Grp = New System.Windows.Forms.GroupBox()
        Me._airFlowConstCtrl = New Controls_Configuration.A_Constants()
        Me._constantAirflowGrp = New System.Windows.Forms.GroupBox()
        Me._copyConstBtn = New System.Windows.Forms.Button()
        Me._pasteConstBtn = New System.Windows.Forms.Button()
        Me._maxAirflowLbl = New System.Windows.Forms.Label()
        Me._maxAirflowTxt = New System.Windows.Forms.TextBox()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._outChannelGrp.SuspendLayout()
        Me._constants5p0Grp.SuspendLayout()
        Me._constantAirflowGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        '_outChannelGrp
        '
        Me._outChannelGrp.Controls.Add(Me._auxOutLbl)
        Me._outChannelGrp.Controls.Add(Me._auxOutCmb)
        Me._outChannelGrp.Location = New System.Drawing.Point(3, 10)
        Me._outChannelGrp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me._outChannelGrp.Name = "_outChannelGrp"
        Me._outChannelGrp.Size = New System.Drawing.Size(294, 79)
        Me._outChannelGrp.TabIndex = 2
        Me._outChannelGrp.TabStop = False
        Me._outChannelGrp.Text = "Output Channel"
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
        '_auxOutCmb
        '
        Me._auxOutCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._auxOutCmb.FormattingEnabled = True
        Me._auxOutCmb.Items.AddRange(New Object() {"Off", "RPM Mode"})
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
        Me._constants5p0Grp.Text = "Modified 3.0 Airflow Constants"
        '
        '_airFlowConstCtrl
        '
        Me._airFlowConstCtrl.ConstantA1 = 0.0R
        Me._airFlowConstCtrl.ConstantA2 = 0.0R
        Me._airFlowConstCtrl.ConstantA3 = 0.0R
        Me._airFlowConstCtrl.ConstantA4 = 0.0R
        Me._airFlowConstCtrl.ctlEnabled = True
        Me._airFlowConstCtrl.Location = New System.Drawing.Point(6, 19)
        Me._airFlowConstCtrl.Name = "_airFlowConstCtrl"
        Me._airFlowConstCtrl.ProductType = ECM_Objects.UserMemory.ProductTypes.VS3
        Me._airFlowConstCtrl.Size = New System.Drawing.Size(200, 56)
        Me._airFlowConstCtrl.TabIndex = 1
        Me._airFlowConstCtrl.TabStop = False
        '
        '_constantAirflowGrp
        '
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
        Me._constantAirflowGrp.Text = "Modified ECM 59 Aireflow Constants"
        '
        '_copyConstBtn
        '
        Me._copyConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._copyConstBtn.Location = New System.Drawing.Point(7, 188)
        Me._copyConstBtn.Name = "_copyConstBtn"
        Me._copyConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._copyConstBtn.Size = New System.Drawing.Size(125, 23)
        Me._copyConstBtn.TabIndex = 11
        Me._copyConstBtn.Text = "Copy 59 Constants"
        Me._copyConstBtn.UseVisualStyleBackColor = True
        '
        '_pasteConstBtn
        '
        Me._pasteConstBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._pasteConstBtn.Location = New System.Drawing.Point(7, 217)
        Me._pasteConstBtn.Name = "_pasteConstBtn"
        Me._pasteConstBtn.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._pasteConstBtn.Size = New System.Drawing.Size(125, 23)
        Me._pasteConstBtn.TabIndex = 10
        Me._pasteConstBtn.Text = "Paste 59 Constants"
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
        Me._toolTips.SetToolTip(Me._maxAirflowTxt, "Maximum airflow for CFM mode." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any c" & _
                "hange in the Max Airflow will require new values for A1-A4.")
        '
        'Ctl_Multiplier_59
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._constantAirflowGrp)
        Me.Controls.Add(Me._outChannelGrp)
        Me.Name = "Ctl_Multiplier_59"
        Me.Size = New System.Drawing.Size(560, 274)
        Me._outChannelGrp.ResumeLayout(False)
        Me._outChannelGrp.PerformLayout()
        Me._constants5p0Grp.ResumeLayout(False)
        Me._constantAirflowGrp.ResumeLayout(False)
        Me._constantAirflowGrp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _outChannelGrp As GroupBox
    Friend WithEvents _auxOutLbl As Label
    Friend WithEvents _auxOutCmb As ComboBox
    Friend WithEvents _constants5p0Grp As GroupBox
    Friend WithEvents _airFlowConstCtrl As Controls_Configuration.A_Constants
    Friend WithEvents _constantAirflowGrp As GroupBox
    Friend WithEvents _maxAirflowTxt As TextBox
    Friend WithEvents _maxAirflowLbl As Label
    Friend WithEvents _copyConstBtn As Button
    Friend WithEvents _pasteConstBtn As Button
    Friend WithEvents _toolTips As ToolTip
End Class
