Partial Public Class K_Constants
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblConstantKi As System.Windows.Forms.Label
    Friend WithEvents lblConstantKd As System.Windows.Forms.Label
    Friend WithEvents lblConstantKp As System.Windows.Forms.Label
    Friend WithEvents txtConstantKi As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantKd As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantKp As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtConstantKi = New System.Windows.Forms.TextBox
        Me.lblConstantKi = New System.Windows.Forms.Label
        Me.txtConstantKd = New System.Windows.Forms.TextBox
        Me.lblConstantKd = New System.Windows.Forms.Label
        Me.txtConstantKp = New System.Windows.Forms.TextBox
        Me.lblConstantKp = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtConstantKi
        '
        Me.txtConstantKi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantKi.Location = New System.Drawing.Point(116, 6)
        Me.txtConstantKi.Name = "txtConstantki"
        Me.txtConstantKi.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantKi.TabIndex = 21
        Me.txtConstantKi.Text = ""
        '
        'lblConstantKi
        '
        Me.lblConstantKi.AutoSize = True
        Me.lblConstantKi.Location = New System.Drawing.Point(96, 8)
        Me.lblConstantKi.Name = "lblConstantKi"
        Me.lblConstantKi.Size = New System.Drawing.Size(18, 16)
        Me.lblConstantKi.TabIndex = 23
        Me.lblConstantKi.Text = "Ki"
        '
        'txtConstantKd
        '
        Me.txtConstantKd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantKd.Location = New System.Drawing.Point(16, 30)
        Me.txtConstantKd.Name = "txtConstantKd"
        Me.txtConstantKd.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantKd.TabIndex = 22
        Me.txtConstantKd.Text = ""
        '
        'lblConstantKd
        '
        Me.lblConstantKd.AutoSize = True
        Me.lblConstantKd.Location = New System.Drawing.Point(0, 32)
        Me.lblConstantKd.Name = "lblConstantKd"
        Me.lblConstantKd.Size = New System.Drawing.Size(18, 16)
        Me.lblConstantKd.TabIndex = 21
        Me.lblConstantKd.Text = "Kd"
        '
        'txtConstantKp
        '
        Me.txtConstantKp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConstantKp.Location = New System.Drawing.Point(16, 6)
        Me.txtConstantKp.Name = "txtConstantKp"
        Me.txtConstantKp.Size = New System.Drawing.Size(80, 21)
        Me.txtConstantKp.TabIndex = 20
        Me.txtConstantKp.Text = ""
        '
        'lblConstantKp
        '
        Me.lblConstantKp.AutoSize = True
        Me.lblConstantKp.Location = New System.Drawing.Point(0, 8)
        Me.lblConstantKp.Name = "lblConstantKp"
        Me.lblConstantKp.Size = New System.Drawing.Size(18, 16)
        Me.lblConstantKp.TabIndex = 19
        Me.lblConstantKp.Text = "Kp"
        '
        'K_Constants
        '
        Me.Controls.Add(Me.txtConstantKi)
        Me.Controls.Add(Me.lblConstantKi)
        Me.Controls.Add(Me.txtConstantKd)
        Me.Controls.Add(Me.lblConstantKd)
        Me.Controls.Add(Me.txtConstantKp)
        Me.Controls.Add(Me.lblConstantKp)
        Me.Name = "K_Constants"
        Me.Size = New System.Drawing.Size(200, 56)
        Me.ResumeLayout(False)

    End Sub

End Class
