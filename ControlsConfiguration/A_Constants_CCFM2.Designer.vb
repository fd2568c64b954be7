<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_Constants_CCFM2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtConstantA0 = New System.Windows.Forms.TextBox()
        Me.txtConstantA1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConstantA2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtConstantA3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtConstantA4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtConstantA5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtConstantA6 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtOldConstantA6 = New System.Windows.Forms.TextBox()
        Me.txtOldConstantA0 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtOldConstantA5 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOldConstantA1 = New System.Windows.Forms.TextBox()
        Me.txtOldConstantA4 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOldConstantA2 = New System.Windows.Forms.TextBox()
        Me.txtOldConstantA3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "A0"
        '
        'txtConstantA0
        '
        Me.txtConstantA0.Location = New System.Drawing.Point(36, 24)
        Me.txtConstantA0.Name = "txtConstantA0"
        Me.txtConstantA0.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA0.TabIndex = 1
        '
        'txtConstantA1
        '
        Me.txtConstantA1.Location = New System.Drawing.Point(135, 24)
        Me.txtConstantA1.Name = "txtConstantA1"
        Me.txtConstantA1.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(109, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "A1"
        '
        'txtConstantA2
        '
        Me.txtConstantA2.Location = New System.Drawing.Point(36, 50)
        Me.txtConstantA2.Name = "txtConstantA2"
        Me.txtConstantA2.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "A2"
        '
        'txtConstantA3
        '
        Me.txtConstantA3.Location = New System.Drawing.Point(135, 50)
        Me.txtConstantA3.Name = "txtConstantA3"
        Me.txtConstantA3.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA3.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(109, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "A3"
        '
        'txtConstantA4
        '
        Me.txtConstantA4.Location = New System.Drawing.Point(36, 76)
        Me.txtConstantA4.Name = "txtConstantA4"
        Me.txtConstantA4.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA4.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "A4"
        '
        'txtConstantA5
        '
        Me.txtConstantA5.Location = New System.Drawing.Point(135, 76)
        Me.txtConstantA5.Name = "txtConstantA5"
        Me.txtConstantA5.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA5.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(109, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "A5"
        '
        'txtConstantA6
        '
        Me.txtConstantA6.Location = New System.Drawing.Point(36, 102)
        Me.txtConstantA6.Name = "txtConstantA6"
        Me.txtConstantA6.Size = New System.Drawing.Size(67, 20)
        Me.txtConstantA6.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "A6"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA6)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA0)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA5)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA1)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA4)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA2)
        Me.GroupBox1.Controls.Add(Me.txtOldConstantA3)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(216, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(207, 124)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pre-6.14.0 Display"
        '
        'txtOldConstantA6
        '
        Me.txtOldConstantA6.Location = New System.Drawing.Point(34, 97)
        Me.txtOldConstantA6.Name = "txtOldConstantA6"
        Me.txtOldConstantA6.ReadOnly = True
        Me.txtOldConstantA6.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA6.TabIndex = 28
        '
        'txtOldConstantA0
        '
        Me.txtOldConstantA0.Location = New System.Drawing.Point(34, 19)
        Me.txtOldConstantA0.Name = "txtOldConstantA0"
        Me.txtOldConstantA0.ReadOnly = True
        Me.txtOldConstantA0.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA0.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "A6"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "A0"
        '
        'txtOldConstantA5
        '
        Me.txtOldConstantA5.Location = New System.Drawing.Point(133, 71)
        Me.txtOldConstantA5.Name = "txtOldConstantA5"
        Me.txtOldConstantA5.ReadOnly = True
        Me.txtOldConstantA5.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA5.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(107, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "A1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(107, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "A5"
        '
        'txtOldConstantA1
        '
        Me.txtOldConstantA1.Location = New System.Drawing.Point(133, 19)
        Me.txtOldConstantA1.Name = "txtOldConstantA1"
        Me.txtOldConstantA1.ReadOnly = True
        Me.txtOldConstantA1.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA1.TabIndex = 18
        '
        'txtOldConstantA4
        '
        Me.txtOldConstantA4.Location = New System.Drawing.Point(34, 71)
        Me.txtOldConstantA4.Name = "txtOldConstantA4"
        Me.txtOldConstantA4.ReadOnly = True
        Me.txtOldConstantA4.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA4.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "A2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "A4"
        '
        'txtOldConstantA2
        '
        Me.txtOldConstantA2.Location = New System.Drawing.Point(34, 45)
        Me.txtOldConstantA2.Name = "txtOldConstantA2"
        Me.txtOldConstantA2.ReadOnly = True
        Me.txtOldConstantA2.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA2.TabIndex = 20
        '
        'txtOldConstantA3
        '
        Me.txtOldConstantA3.Location = New System.Drawing.Point(133, 45)
        Me.txtOldConstantA3.Name = "txtOldConstantA3"
        Me.txtOldConstantA3.ReadOnly = True
        Me.txtOldConstantA3.Size = New System.Drawing.Size(67, 20)
        Me.txtOldConstantA3.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(107, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "A3"
        '
        'A_Constants_CCFM2
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtConstantA6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtConstantA5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtConstantA4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtConstantA3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtConstantA2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtConstantA1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtConstantA0)
        Me.Controls.Add(Me.Label1)
        Me.Name = "A_Constants_CCFM2"
        Me.Size = New System.Drawing.Size(425, 131)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA0 As System.Windows.Forms.TextBox
    Friend WithEvents txtConstantA1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtConstantA6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOldConstantA6 As System.Windows.Forms.TextBox
    Friend WithEvents txtOldConstantA0 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtOldConstantA5 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOldConstantA1 As System.Windows.Forms.TextBox
    Friend WithEvents txtOldConstantA4 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOldConstantA2 As System.Windows.Forms.TextBox
    Friend WithEvents txtOldConstantA3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip

End Class
