Partial Class frmSelectApp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkDoNotShow As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblZALVOLOR As System.Windows.Forms.Label
    Friend WithEvents cboSelectApp As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents pbGEECM As System.Windows.Forms.PictureBox
    Friend WithEvents pbMarathon As System.Windows.Forms.PictureBox
    Friend WithEvents pbDordaren As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectApp))
        Me.chkDoNotShow = New System.Windows.Forms.CheckBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblZALVOLOR = New System.Windows.Forms.Label()
        Me.cboSelectApp = New System.Windows.Forms.ComboBox()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.pbGEECM = New System.Windows.Forms.PictureBox()
        Me.pbMarathon = New System.Windows.Forms.PictureBox()
        Me.pbDordaren = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.pbGEECM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMarathon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDordaren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkDoNotShow
        '
        Me.chkDoNotShow.Location = New System.Drawing.Point(497, 60)
        Me.chkDoNotShow.Name = "chkDoNotShow"
        Me.chkDoNotShow.Size = New System.Drawing.Size(116, 28)
        Me.chkDoNotShow.TabIndex = 3
        Me.chkDoNotShow.Text = "Stop showing this window at startup."
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.SteelBlue
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(622, 40)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "Please select an application from the list below."
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZALVOLOR
        '
        Me.lblZALVOLOR.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblZALVOLOR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZALVOLOR.Location = New System.Drawing.Point(0, 328)
        Me.lblZALVOLOR.Name = "lblZALVOLOR"
        Me.lblZALVOLOR.Size = New System.Drawing.Size(622, 16)
        Me.lblZALVOLOR.TabIndex = 6
        Me.lblZALVOLOR.Text = "ZalroLia Corporation"
        Me.lblZALVOLOR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSelectApp
        '
        Me.cboSelectApp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectApp.Items.AddRange(New Object() {"-Select-"})
        Me.cboSelectApp.Location = New System.Drawing.Point(185, 60)
        Me.cboSelectApp.Name = "cboSelectApp"
        Me.cboSelectApp.Size = New System.Drawing.Size(300, 21)
        Me.cboSelectApp.TabIndex = 7
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelect.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblSelect.Location = New System.Drawing.Point(9, 60)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(175, 16)
        Me.lblSelect.TabIndex = 8
        Me.lblSelect.Text = "Select application to open"
        '
        'pbGEECM
        '
        Me.pbGEECM.Image = CType(resources.GetObject("pbGEECM.Image"), System.Drawing.Image)
        Me.pbGEECM.Location = New System.Drawing.Point(4, 120)
        Me.pbGEECM.Name = "pbGEECM"
        Me.pbGEECM.Size = New System.Drawing.Size(300, 64)
        Me.pbGEECM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbGEECM.TabIndex = 12
        Me.pbGEECM.TabStop = False
        '
        'pbMarathon
        '
        Me.pbMarathon.Image = CType(resources.GetObject("pbMarathon.Image"), System.Drawing.Image)
        Me.pbMarathon.Location = New System.Drawing.Point(319, 120)
        Me.pbMarathon.Name = "pbMarathon"
        Me.pbMarathon.Size = New System.Drawing.Size(300, 63)
        Me.pbMarathon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbMarathon.TabIndex = 13
        Me.pbMarathon.TabStop = False
        '
        'pbDordaren
        '
        Me.pbDordaren.Image = CType(resources.GetObject("pbDordaren.Image"), System.Drawing.Image)
        Me.pbDordaren.Location = New System.Drawing.Point(294, 223)
        Me.pbDordaren.Name = "pbDordaren"
        Me.pbDordaren.Size = New System.Drawing.Size(300, 63)
        Me.pbDordaren.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDordaren.TabIndex = 14
        Me.pbDordaren.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(0, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(736, 12)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(28, 217)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(203, 75)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'frmSelectApp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(622, 344)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbDordaren)
        Me.Controls.Add(Me.pbGEECM)
        Me.Controls.Add(Me.pbMarathon)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.cboSelectApp)
        Me.Controls.Add(Me.lblZALVOLOR)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.chkDoNotShow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectApp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welcome to the ECM Toolbox!"
        CType(Me.pbGEECM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMarathon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDordaren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
