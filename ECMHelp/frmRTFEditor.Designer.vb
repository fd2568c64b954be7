Partial Class frmRTFEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBold As System.Windows.Forms.Button
    Friend WithEvents btnItalics As System.Windows.Forms.Button
    Friend WithEvents btnUnderline As System.Windows.Forms.Button
    Friend WithEvents btnRightA As System.Windows.Forms.Button
    Friend WithEvents btnCenterA As System.Windows.Forms.Button
    Friend WithEvents btnLeftA As System.Windows.Forms.Button
    Friend WithEvents btnLink As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents Fonts As System.Windows.Forms.FontDialog
    Friend WithEvents Colors As System.Windows.Forms.ColorDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtRTF As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnBullet As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRTFEditor))
        Me.btnBold = New System.Windows.Forms.Button
        Me.btnItalics = New System.Windows.Forms.Button
        Me.btnUnderline = New System.Windows.Forms.Button
        Me.btnRightA = New System.Windows.Forms.Button
        Me.btnCenterA = New System.Windows.Forms.Button
        Me.btnLeftA = New System.Windows.Forms.Button
        Me.btnLink = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnBullet = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnColor = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Fonts = New System.Windows.Forms.FontDialog
        Me.Colors = New System.Windows.Forms.ColorDialog
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtRTF = New System.Windows.Forms.RichTextBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBold
        '
        Me.btnBold.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBold.Image = CType(resources.GetObject("btnBold.Image"), System.Drawing.Image)
        Me.btnBold.Location = New System.Drawing.Point(10, 3)
        Me.btnBold.Name = "btnBold"
        Me.btnBold.Size = New System.Drawing.Size(32, 32)
        Me.btnBold.TabIndex = 0
        Me.btnBold.TabStop = False
        '
        'btnItalics
        '
        Me.btnItalics.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnItalics.Image = CType(resources.GetObject("btnItalics.Image"), System.Drawing.Image)
        Me.btnItalics.Location = New System.Drawing.Point(45, 3)
        Me.btnItalics.Name = "btnItalics"
        Me.btnItalics.Size = New System.Drawing.Size(32, 32)
        Me.btnItalics.TabIndex = 1
        Me.btnItalics.TabStop = False
        '
        'btnUnderline
        '
        Me.btnUnderline.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUnderline.Image = CType(resources.GetObject("btnUnderline.Image"), System.Drawing.Image)
        Me.btnUnderline.Location = New System.Drawing.Point(81, 3)
        Me.btnUnderline.Name = "btnUnderline"
        Me.btnUnderline.Size = New System.Drawing.Size(32, 32)
        Me.btnUnderline.TabIndex = 2
        Me.btnUnderline.TabStop = False
        '
        'btnRightA
        '
        Me.btnRightA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRightA.Image = CType(resources.GetObject("btnRightA.Image"), System.Drawing.Image)
        Me.btnRightA.Location = New System.Drawing.Point(194, 3)
        Me.btnRightA.Name = "btnRightA"
        Me.btnRightA.Size = New System.Drawing.Size(32, 32)
        Me.btnRightA.TabIndex = 5
        Me.btnRightA.TabStop = False
        '
        'btnCenterA
        '
        Me.btnCenterA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCenterA.Image = CType(resources.GetObject("btnCenterA.Image"), System.Drawing.Image)
        Me.btnCenterA.Location = New System.Drawing.Point(158, 3)
        Me.btnCenterA.Name = "btnCenterA"
        Me.btnCenterA.Size = New System.Drawing.Size(32, 32)
        Me.btnCenterA.TabIndex = 4
        Me.btnCenterA.TabStop = False
        '
        'btnLeftA
        '
        Me.btnLeftA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLeftA.Image = CType(resources.GetObject("btnLeftA.Image"), System.Drawing.Image)
        Me.btnLeftA.Location = New System.Drawing.Point(122, 3)
        Me.btnLeftA.Name = "btnLeftA"
        Me.btnLeftA.Size = New System.Drawing.Size(32, 32)
        Me.btnLeftA.TabIndex = 3
        Me.btnLeftA.TabStop = False
        '
        'btnLink
        '
        Me.btnLink.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLink.Image = CType(resources.GetObject("btnLink.Image"), System.Drawing.Image)
        Me.btnLink.Location = New System.Drawing.Point(318, 3)
        Me.btnLink.Name = "btnLink"
        Me.btnLink.Size = New System.Drawing.Size(32, 32)
        Me.btnLink.TabIndex = 8
        Me.btnLink.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnBullet)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnFont)
        Me.Panel1.Controls.Add(Me.btnColor)
        Me.Panel1.Controls.Add(Me.btnBold)
        Me.Panel1.Controls.Add(Me.btnLeftA)
        Me.Panel1.Controls.Add(Me.btnItalics)
        Me.Panel1.Controls.Add(Me.btnCenterA)
        Me.Panel1.Controls.Add(Me.btnRightA)
        Me.Panel1.Controls.Add(Me.btnLink)
        Me.Panel1.Controls.Add(Me.btnUnderline)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 48)
        Me.Panel1.TabIndex = 1
        Me.Panel1.TabStop = True
        '
        'btnBullet
        '
        Me.btnBullet.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBullet.Image = CType(resources.GetObject("btnBullet.Image"), System.Drawing.Image)
        Me.btnBullet.Location = New System.Drawing.Point(236, 3)
        Me.btnBullet.Name = "btnBullet"
        Me.btnBullet.Size = New System.Drawing.Size(32, 32)
        Me.btnBullet.TabIndex = 6
        Me.btnBullet.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(419, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 32)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "Cancel"
        '
        'btnFont
        '
        Me.btnFont.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFont.Image = CType(resources.GetObject("btnFont.Image"), System.Drawing.Image)
        Me.btnFont.Location = New System.Drawing.Point(640, 8)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(32, 32)
        Me.btnFont.TabIndex = 14
        Me.btnFont.TabStop = False
        Me.btnFont.Visible = False
        '
        'btnColor
        '
        Me.btnColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnColor.Image = CType(resources.GetObject("btnColor.Image"), System.Drawing.Image)
        Me.btnColor.Location = New System.Drawing.Point(277, 3)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(32, 32)
        Me.btnColor.TabIndex = 7
        Me.btnColor.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Location = New System.Drawing.Point(363, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 32)
        Me.btnSave.TabIndex = 9
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtRTF)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(744, 462)
        Me.Panel2.TabIndex = 14
        '
        'txtRTF
        '
        Me.txtRTF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRTF.Location = New System.Drawing.Point(0, 0)
        Me.txtRTF.Name = "txtRTF"
        Me.txtRTF.Size = New System.Drawing.Size(744, 462)
        Me.txtRTF.TabIndex = 0
        Me.txtRTF.Text = ""
        '
        'frmRTFEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 510)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRTFEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Help Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
