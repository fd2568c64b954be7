Partial Class ByteDefinition
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtByteName As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlValue As System.Windows.Forms.Panel
    Friend WithEvents cmbByteType As System.Windows.Forms.ComboBox
    Friend WithEvents txtByteValue As System.Windows.Forms.TextBox
    Friend WithEvents pnlArg As System.Windows.Forms.Panel
    Friend WithEvents cmbArgs As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnFormula As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBytePOS As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ByteDefinition))
    Me.txtByteName = New System.Windows.Forms.TextBox()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.cmbByteType = New System.Windows.Forms.ComboBox()
    Me.pnlValue = New System.Windows.Forms.Panel()
    Me.btnFormula = New System.Windows.Forms.Button()
    Me.txtByteValue = New System.Windows.Forms.TextBox()
    Me.pnlArg = New System.Windows.Forms.Panel()
    Me.cmbArgs = New System.Windows.Forms.ComboBox()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.txtBytePOS = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.Panel1.SuspendLayout()
    Me.pnlValue.SuspendLayout()
    Me.pnlArg.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtByteName
    '
    Me.txtByteName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtByteName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtByteName.Location = New System.Drawing.Point(5, 24)
    Me.txtByteName.Name = "txtByteName"
    Me.txtByteName.Size = New System.Drawing.Size(114, 21)
    Me.txtByteName.TabIndex = 0
    Me.txtByteName.Text = ""
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.Honeydew
    Me.Panel1.Controls.Add(Me.cmbByteType)
    Me.Panel1.Location = New System.Drawing.Point(0, 48)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(123, 31)
    Me.Panel1.TabIndex = 1
    '
    'cmbByteType
    '
    Me.cmbByteType.BackColor = System.Drawing.Color.Honeydew
    Me.cmbByteType.Items.AddRange(New Object() {"Constant", "Argument", "Formula", "Ignore", "CLV1", "CHV1", "CLFletcher", "CHFletcher"})
    Me.cmbByteType.Location = New System.Drawing.Point(6, 5)
    Me.cmbByteType.Name = "cmbByteType"
    Me.cmbByteType.Size = New System.Drawing.Size(114, 21)
    Me.cmbByteType.TabIndex = 1
    '
    'pnlValue
    '
    Me.pnlValue.BackColor = System.Drawing.Color.White
    Me.pnlValue.Controls.Add(Me.btnFormula)
    Me.pnlValue.Controls.Add(Me.txtByteValue)
    Me.pnlValue.Location = New System.Drawing.Point(1, 80)
    Me.pnlValue.Name = "pnlValue"
    Me.pnlValue.Size = New System.Drawing.Size(122, 32)
    Me.pnlValue.TabIndex = 3
    '
    'btnFormula
    '
    Me.btnFormula.Location = New System.Drawing.Point(6, 6)
    Me.btnFormula.Name = "btnFormula"
    Me.btnFormula.Size = New System.Drawing.Size(111, 21)
    Me.btnFormula.TabIndex = 4
    Me.btnFormula.Text = "Formula"
    Me.btnFormula.Visible = False
    '
    'txtByteValue
    '
    Me.txtByteValue.BackColor = System.Drawing.Color.White
    Me.txtByteValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtByteValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtByteValue.Location = New System.Drawing.Point(5, 5)
    Me.txtByteValue.Name = "txtByteValue"
    Me.txtByteValue.Size = New System.Drawing.Size(111, 21)
    Me.txtByteValue.TabIndex = 3
    Me.txtByteValue.Text = ""
    '
    'pnlArg
    '
    Me.pnlArg.BackColor = System.Drawing.Color.White
    Me.pnlArg.Controls.Add(Me.cmbArgs)
    Me.pnlArg.Location = New System.Drawing.Point(2, 80)
    Me.pnlArg.Name = "pnlArg"
    Me.pnlArg.Size = New System.Drawing.Size(120, 31)
    Me.pnlArg.TabIndex = 5
    '
    'cmbArgs
    '
    Me.cmbArgs.BackColor = System.Drawing.Color.White
    Me.cmbArgs.Location = New System.Drawing.Point(7, 5)
    Me.cmbArgs.Name = "cmbArgs"
    Me.cmbArgs.Size = New System.Drawing.Size(109, 21)
    Me.cmbArgs.TabIndex = 3
    '
    'Panel3
    '
    Me.Panel3.BackColor = System.Drawing.Color.Black
    Me.Panel3.Controls.Add(Me.txtBytePOS)
    Me.Panel3.Controls.Add(Me.Label1)
    Me.Panel3.Controls.Add(Me.btnClose)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 0)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(124, 19)
    Me.Panel3.TabIndex = 8
    '
    'txtBytePOS
    '
    Me.txtBytePOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtBytePOS.ForeColor = System.Drawing.Color.White
    Me.txtBytePOS.Location = New System.Drawing.Point(46, 1)
    Me.txtBytePOS.Name = "txtBytePOS"
    Me.txtBytePOS.Size = New System.Drawing.Size(31, 17)
    Me.txtBytePOS.TabIndex = 4
    Me.txtBytePOS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label1
    '
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.White
    Me.Label1.Location = New System.Drawing.Point(4, 3)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(32, 15)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Byte:"
    '
    'btnClose
    '
    Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
    Me.btnClose.Location = New System.Drawing.Point(107, 2)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(15, 15)
    Me.btnClose.TabIndex = 0
    Me.btnClose.TabStop = False
    '
    'ByteDefinition
    '
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.Panel3)
    Me.Controls.Add(Me.txtByteName)
    Me.Controls.Add(Me.pnlValue)
    Me.Controls.Add(Me.pnlArg)
    Me.Controls.Add(Me.Panel1)
    Me.Name = "ByteDefinition"
    Me.Size = New System.Drawing.Size(124, 115)
    Me.Panel1.ResumeLayout(False)
    Me.pnlValue.ResumeLayout(False)
    Me.pnlArg.ResumeLayout(False)
    Me.Panel3.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
