<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Multiplier_Xterior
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
        Me.components = New System.ComponentModel.Container()
        Me._PIDGrp = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._feedbackCoeffDTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._feedbackCoeffITxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._feedbackCoeffPTxt = New System.Windows.Forms.TextBox()
        Me._PIDLbl = New System.Windows.Forms.Label()
        Me._PIDCmb = New System.Windows.Forms.ComboBox()
        Me._outChannelGrp = New System.Windows.Forms.GroupBox()
        Me._auxOutLbl = New System.Windows.Forms.Label()
        Me._auxOutCmb = New System.Windows.Forms.ComboBox()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._airFlowConstCtrl = New Controls_Configuration.A_Constants()
        Me._PIDGrp.SuspendLayout()
        Me._outChannelGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        '_PIDGrp
        '
        Me._PIDGrp.Controls.Add(Me.Label3)
        Me._PIDGrp.Controls.Add(Me._feedbackCoeffDTxt)
        Me._PIDGrp.Controls.Add(Me.Label2)
        Me._PIDGrp.Controls.Add(Me._feedbackCoeffITxt)
        Me._PIDGrp.Controls.Add(Me.Label1)
        Me._PIDGrp.Controls.Add(Me._feedbackCoeffPTxt)
        Me._PIDGrp.Controls.Add(Me._PIDLbl)
        Me._PIDGrp.Controls.Add(Me._PIDCmb)
        Me._PIDGrp.Location = New System.Drawing.Point(3, 3)
        Me._PIDGrp.Name = "_PIDGrp"
        Me._PIDGrp.Size = New System.Drawing.Size(294, 95)
        Me._PIDGrp.TabIndex = 1
        Me._PIDGrp.TabStop = False
        Me._PIDGrp.Text = "Feedback Coefficients"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(235, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "D"
        '
        '_feedbackCoeffDTxt
        '
        Me._feedbackCoeffDTxt.Location = New System.Drawing.Point(255, 61)
        Me._feedbackCoeffDTxt.MaxLength = 3
        Me._feedbackCoeffDTxt.Name = "_feedbackCoeffDTxt"
        Me._feedbackCoeffDTxt.ReadOnly = True
        Me._feedbackCoeffDTxt.Size = New System.Drawing.Size(30, 20)
        Me._feedbackCoeffDTxt.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(10, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "I"
        '
        '_feedbackCoeffITxt
        '
        Me._feedbackCoeffITxt.Location = New System.Drawing.Point(190, 61)
        Me._feedbackCoeffITxt.MaxLength = 3
        Me._feedbackCoeffITxt.Name = "_feedbackCoeffITxt"
        Me._feedbackCoeffITxt.ReadOnly = True
        Me._feedbackCoeffITxt.Size = New System.Drawing.Size(30, 20)
        Me._feedbackCoeffITxt.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(103, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "P"
        '
        '_feedbackCoeffPTxt
        '
        Me._feedbackCoeffPTxt.Location = New System.Drawing.Point(123, 61)
        Me._feedbackCoeffPTxt.MaxLength = 3
        Me._feedbackCoeffPTxt.Name = "_feedbackCoeffPTxt"
        Me._feedbackCoeffPTxt.ReadOnly = True
        Me._feedbackCoeffPTxt.Size = New System.Drawing.Size(30, 20)
        Me._feedbackCoeffPTxt.TabIndex = 5
        '
        '_PIDLbl
        '
        Me._PIDLbl.AutoSize = True
        Me._PIDLbl.Location = New System.Drawing.Point(10, 31)
        Me._PIDLbl.Name = "_PIDLbl"
        Me._PIDLbl.Size = New System.Drawing.Size(42, 13)
        Me._PIDLbl.TabIndex = 2
        Me._PIDLbl.Text = "Presets"
        '
        '_PIDCmb
        '
        Me._PIDCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._PIDCmb.FormattingEnabled = True
        Me._PIDCmb.Items.AddRange(New Object() {"Normal loads, standard response", "Light loads, slow response", "Heavier loads, fast response", "Custom"})
        Me._PIDCmb.Location = New System.Drawing.Point(103, 28)
        Me._PIDCmb.Name = "_PIDCmb"
        Me._PIDCmb.Size = New System.Drawing.Size(182, 21)
        Me._PIDCmb.TabIndex = 3
        '
        '_outChannelGrp
        '
        Me._outChannelGrp.Controls.Add(Me._auxOutLbl)
        Me._outChannelGrp.Controls.Add(Me._auxOutCmb)
        Me._outChannelGrp.Location = New System.Drawing.Point(3, 111)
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
        '_airFlowConstCtrl
        '
        Me._airFlowConstCtrl.Location = New System.Drawing.Point(303, 3)
        Me._airFlowConstCtrl.Name = "_airFlowConstCtrl"
        Me._airFlowConstCtrl.Size = New System.Drawing.Size(200, 56)
        Me._airFlowConstCtrl.Visible = False
        '
        'Ctl_Multiplier_Xterior
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._outChannelGrp)
        Me.Controls.Add(Me._PIDGrp)
        Me.Controls.Add(Me._airFlowConstCtrl)
        Me.Name = "Ctl_Multiplier_Xterior"
        Me.Size = New System.Drawing.Size(560, 274)
        Me._PIDGrp.ResumeLayout(False)
        Me._PIDGrp.PerformLayout()
        Me._outChannelGrp.ResumeLayout(False)
        Me._outChannelGrp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _PIDGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _outChannelGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _auxOutLbl As System.Windows.Forms.Label
    Friend WithEvents _auxOutCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _airFlowConstCtrl As Controls_Configuration.A_Constants
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents _PIDLbl As System.Windows.Forms.Label
    Friend WithEvents _PIDCmb As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _feedbackCoeffPTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents _feedbackCoeffDTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _feedbackCoeffITxt As System.Windows.Forms.TextBox

End Class
