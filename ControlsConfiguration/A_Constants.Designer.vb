<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_Constants
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA4 As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantA2 As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantA3 As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantA1 As System.Windows.Forms.TextBox
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtConstantA4 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtConstantA2 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtConstantA3 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtConstantA1 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'txtConstantA4
        '
        Me.txtConstantA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantA4.Location = New System.Drawing.Point(116, 30)
        Me.txtConstantA4.Name = "txtConstantA4"
        Me.txtConstantA4.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantA4.TabIndex = 23
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(96, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "A4"
        '
        'txtConstantA2
        '
        Me.txtConstantA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantA2.Location = New System.Drawing.Point(116, 6)
        Me.txtConstantA2.Name = "txtConstantA2"
        Me.txtConstantA2.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantA2.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(96, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(20, 13)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "A2"
        '
        'txtConstantA3
        '
        Me.txtConstantA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantA3.Location = New System.Drawing.Point(16, 30)
        Me.txtConstantA3.Name = "txtConstantA3"
        Me.txtConstantA3.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantA3.TabIndex = 22
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(0, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 13)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "A3"
        '
        'txtConstantA1
        '
        Me.txtConstantA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantA1.Location = New System.Drawing.Point(16, 6)
        Me.txtConstantA1.Name = "txtConstantA1"
        Me.txtConstantA1.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantA1.TabIndex = 20
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(0, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "A1"
        '
        'A_Constants
        '
        Me.Controls.Add(Me.txtConstantA4)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtConstantA2)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtConstantA3)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtConstantA1)
        Me.Controls.Add(Me.Label18)
        Me.Name = "A_Constants"
        Me.Size = New System.Drawing.Size(200, 56)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
