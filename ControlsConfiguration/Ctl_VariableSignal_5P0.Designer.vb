<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_VariableSignal_5P0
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
        Me.lblSignalFrequency = New System.Windows.Forms.Label()
        Me.cboSignalFrequency = New System.Windows.Forms.ComboBox()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblSignalFrequency
        '
        Me.lblSignalFrequency.AutoSize = True
        Me.lblSignalFrequency.Location = New System.Drawing.Point(5, 7)
        Me.lblSignalFrequency.Name = "lblSignalFrequency"
        Me.lblSignalFrequency.Size = New System.Drawing.Size(89, 13)
        Me.lblSignalFrequency.TabIndex = 0
        Me.lblSignalFrequency.Text = "Signal Frequency"
        '
        'cboSignalFrequency
        '
        Me.cboSignalFrequency.FormattingEnabled = True
        Me.cboSignalFrequency.Items.AddRange(New Object() {"70 - 93 Hz", "70 - 110 Hz"})
        Me.cboSignalFrequency.Location = New System.Drawing.Point(100, 4)
        Me.cboSignalFrequency.Name = "cboSignalFrequency"
        Me.cboSignalFrequency.Size = New System.Drawing.Size(121, 21)
        Me.cboSignalFrequency.TabIndex = 1
        Me._toolTips.SetToolTip(Me.cboSignalFrequency, "A signal frequency of 70 - 110 Hz is the standard frequency range for 60 Hz syste" & _
        "ms.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alternately, a signal frequency of 70 - 93 Hz is the standard frequency" & _
        " range for 50 Hz systems.")
        '
        'Ctl_VariableSignal_5P0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboSignalFrequency)
        Me.Controls.Add(Me.lblSignalFrequency)
        Me.Name = "Ctl_VariableSignal_5P0"
        Me.Size = New System.Drawing.Size(266, 33)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSignalFrequency As System.Windows.Forms.Label
    Friend WithEvents cboSignalFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip

End Class
