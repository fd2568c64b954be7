Partial Class CFNumericControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlValue As System.Windows.Forms.Panel
    Friend WithEvents pnlCoarse As System.Windows.Forms.Panel
    Friend WithEvents lblCoarse As System.Windows.Forms.Label
    Friend WithEvents tbCoarse As System.Windows.Forms.TrackBar
    Friend WithEvents pnlFine As System.Windows.Forms.Panel
    Friend WithEvents lblFine As System.Windows.Forms.Label
    Friend WithEvents tbFine As System.Windows.Forms.TrackBar
    Friend WithEvents lblLabelText As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cmdApplyValue As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlValue = New System.Windows.Forms.Panel
        Me.cmdApplyValue = New System.Windows.Forms.Button
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.lblLabelText = New System.Windows.Forms.Label
        Me.pnlCoarse = New System.Windows.Forms.Panel
        Me.tbCoarse = New System.Windows.Forms.TrackBar
        Me.lblCoarse = New System.Windows.Forms.Label
        Me.pnlFine = New System.Windows.Forms.Panel
        Me.tbFine = New System.Windows.Forms.TrackBar
        Me.lblFine = New System.Windows.Forms.Label
        Me.pnlValue.SuspendLayout()
        Me.pnlCoarse.SuspendLayout()
        CType(Me.tbCoarse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFine.SuspendLayout()
        CType(Me.tbFine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlValue
        '
        Me.pnlValue.Controls.Add(Me.cmdApplyValue)
        Me.pnlValue.Controls.Add(Me.txtValue)
        Me.pnlValue.Controls.Add(Me.lblLabelText)
        Me.pnlValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValue.Location = New System.Drawing.Point(0, 0)
        Me.pnlValue.Name = "pnlValue"
        Me.pnlValue.Size = New System.Drawing.Size(168, 24)
        Me.pnlValue.TabIndex = 4
        '
        'cmdApplyValue
        '
        Me.cmdApplyValue.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdApplyValue.Enabled = False
        Me.cmdApplyValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplyValue.Location = New System.Drawing.Point(129, 0)
        Me.cmdApplyValue.Name = "cmdApplyValue"
        Me.cmdApplyValue.Size = New System.Drawing.Size(39, 24)
        Me.cmdApplyValue.TabIndex = 5
        Me.cmdApplyValue.Text = "Apply"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(79, 1)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(50, 20)
        Me.txtValue.TabIndex = 4
        Me.txtValue.Text = ""
        '
        'lblLabelText
        '
        Me.lblLabelText.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLabelText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelText.Location = New System.Drawing.Point(0, 0)
        Me.lblLabelText.Name = "lblLabelText"
        Me.lblLabelText.Size = New System.Drawing.Size(74, 24)
        Me.lblLabelText.TabIndex = 3
        Me.lblLabelText.Text = "Label"
        Me.lblLabelText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCoarse
        '
        Me.pnlCoarse.Controls.Add(Me.tbCoarse)
        Me.pnlCoarse.Controls.Add(Me.lblCoarse)
        Me.pnlCoarse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCoarse.Location = New System.Drawing.Point(0, 24)
        Me.pnlCoarse.Name = "pnlCoarse"
        Me.pnlCoarse.Size = New System.Drawing.Size(168, 32)
        Me.pnlCoarse.TabIndex = 7
        '
        'tbCoarse
        '
        Me.tbCoarse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbCoarse.LargeChange = 1
        Me.tbCoarse.Location = New System.Drawing.Point(40, 0)
        Me.tbCoarse.Maximum = 20
        Me.tbCoarse.Name = "tbCoarse"
        Me.tbCoarse.Size = New System.Drawing.Size(128, 32)
        Me.tbCoarse.TabIndex = 6
        '
        'lblCoarse
        '
        Me.lblCoarse.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCoarse.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoarse.Location = New System.Drawing.Point(0, 0)
        Me.lblCoarse.Name = "lblCoarse"
        Me.lblCoarse.Size = New System.Drawing.Size(40, 32)
        Me.lblCoarse.TabIndex = 7
        Me.lblCoarse.Text = "Coarse"
        Me.lblCoarse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFine
        '
        Me.pnlFine.Controls.Add(Me.tbFine)
        Me.pnlFine.Controls.Add(Me.lblFine)
        Me.pnlFine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFine.Location = New System.Drawing.Point(0, 56)
        Me.pnlFine.Name = "pnlFine"
        Me.pnlFine.Size = New System.Drawing.Size(168, 16)
        Me.pnlFine.TabIndex = 8
        '
        'tbFine
        '
        Me.tbFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbFine.LargeChange = 1
        Me.tbFine.Location = New System.Drawing.Point(40, 0)
        Me.tbFine.Minimum = -10
        Me.tbFine.Name = "tbFine"
        Me.tbFine.Size = New System.Drawing.Size(128, 16)
        Me.tbFine.TabIndex = 8
        Me.tbFine.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblFine
        '
        Me.lblFine.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFine.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFine.Location = New System.Drawing.Point(0, 0)
        Me.lblFine.Name = "lblFine"
        Me.lblFine.Size = New System.Drawing.Size(40, 16)
        Me.lblFine.TabIndex = 7
        Me.lblFine.Text = "Fine"
        Me.lblFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CFNumericControl
        '
        Me.Controls.Add(Me.pnlCoarse)
        Me.Controls.Add(Me.pnlValue)
        Me.Controls.Add(Me.pnlFine)
        Me.Name = "CFNumericControl"
        Me.Size = New System.Drawing.Size(168, 72)
        Me.pnlValue.ResumeLayout(False)
        Me.pnlCoarse.ResumeLayout(False)
        CType(Me.tbCoarse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFine.ResumeLayout(False)
        CType(Me.tbFine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
