Partial Class dlgFileNew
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

    Friend WithEvents lblAppName As System.Windows.Forms.Label
    Friend WithEvents lblAppNotes As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblPgmName As System.Windows.Forms.Label
    Friend WithEvents txtAppName As System.Windows.Forms.TextBox
    Friend WithEvents txtAppNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtMtrPgmName As System.Windows.Forms.TextBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents lblMotorType As System.Windows.Forms.Label
    Friend WithEvents cboMotorType As System.Windows.Forms.ComboBox
    Friend WithEvents lblReq1 As System.Windows.Forms.Label
    Friend WithEvents lblMtrPgmNameReqd As System.Windows.Forms.Label
    Friend WithEvents lblRequiredFields As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgFileNew))
        Me.lblAppName = New System.Windows.Forms.Label()
        Me.lblAppNotes = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblPgmName = New System.Windows.Forms.Label()
        Me.txtAppName = New System.Windows.Forms.TextBox()
        Me.txtAppNotes = New System.Windows.Forms.TextBox()
        Me.txtMtrPgmName = New System.Windows.Forms.TextBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.cboMotorType = New System.Windows.Forms.ComboBox()
        Me.lblReq1 = New System.Windows.Forms.Label()
        Me.lblMtrPgmNameReqd = New System.Windows.Forms.Label()
        Me.lblRequiredFields = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblAppName
        '
        Me.lblAppName.Location = New System.Drawing.Point(16, 35)
        Me.lblAppName.Name = "lblAppName"
        Me.lblAppName.Size = New System.Drawing.Size(116, 16)
        Me.lblAppName.TabIndex = 0
        Me.lblAppName.Text = "Application Name"
        '
        'lblAppNotes
        '
        Me.lblAppNotes.Location = New System.Drawing.Point(16, 59)
        Me.lblAppNotes.Name = "lblAppNotes"
        Me.lblAppNotes.Size = New System.Drawing.Size(116, 16)
        Me.lblAppNotes.TabIndex = 1
        Me.lblAppNotes.Text = "Application Notes"
        '
        'cmdOK
        '
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(80, 204)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 40)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(156, 204)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 40)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPgmName
        '
        Me.lblPgmName.Location = New System.Drawing.Point(16, 172)
        Me.lblPgmName.Name = "lblPgmName"
        Me.lblPgmName.Size = New System.Drawing.Size(116, 16)
        Me.lblPgmName.TabIndex = 5
        Me.lblPgmName.Text = "Motor Program Name"
        '
        'txtAppName
        '
        Me.txtAppName.Location = New System.Drawing.Point(136, 31)
        Me.txtAppName.Name = "txtAppName"
        Me.txtAppName.Size = New System.Drawing.Size(140, 20)
        Me.txtAppName.TabIndex = 2
        '
        'txtAppNotes
        '
        Me.txtAppNotes.Location = New System.Drawing.Point(136, 55)
        Me.txtAppNotes.Multiline = True
        Me.txtAppNotes.Name = "txtAppNotes"
        Me.txtAppNotes.Size = New System.Drawing.Size(140, 84)
        Me.txtAppNotes.TabIndex = 3
        '
        'txtMtrPgmName
        '
        Me.txtMtrPgmName.Location = New System.Drawing.Point(136, 168)
        Me.txtMtrPgmName.Name = "txtMtrPgmName"
        Me.txtMtrPgmName.Size = New System.Drawing.Size(140, 20)
        Me.txtMtrPgmName.TabIndex = 5
        Me.txtMtrPgmName.Text = "My First Program"
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(136, 144)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(140, 20)
        Me.txtFilter.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Location = New System.Drawing.Point(16, 148)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(116, 16)
        Me.lblFilter.TabIndex = 10
        Me.lblFilter.Text = "Filter"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(16, 12)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(116, 16)
        Me.lblMotorType.TabIndex = 11
        Me.lblMotorType.Text = "Motor Type"
        '
        'cboMotorType
        '
        Me.cboMotorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotorType.Location = New System.Drawing.Point(136, 7)
        Me.cboMotorType.Name = "cboMotorType"
        Me.cboMotorType.Size = New System.Drawing.Size(140, 21)
        Me.cboMotorType.TabIndex = 1
        '
        'lblReq1
        '
        Me.lblReq1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq1.Location = New System.Drawing.Point(280, 31)
        Me.lblReq1.Name = "lblReq1"
        Me.lblReq1.Size = New System.Drawing.Size(12, 12)
        Me.lblReq1.TabIndex = 31
        Me.lblReq1.Text = "*"
        '
        'lblMtrPgmNameReqd
        '
        Me.lblMtrPgmNameReqd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMtrPgmNameReqd.Location = New System.Drawing.Point(280, 168)
        Me.lblMtrPgmNameReqd.Name = "lblMtrPgmNameReqd"
        Me.lblMtrPgmNameReqd.Size = New System.Drawing.Size(12, 12)
        Me.lblMtrPgmNameReqd.TabIndex = 32
        Me.lblMtrPgmNameReqd.Text = "*"
        '
        'lblRequiredFields
        '
        Me.lblRequiredFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequiredFields.Location = New System.Drawing.Point(81, 257)
        Me.lblRequiredFields.Name = "lblRequiredFields"
        Me.lblRequiredFields.Size = New System.Drawing.Size(136, 16)
        Me.lblRequiredFields.TabIndex = 33
        Me.lblRequiredFields.Text = "* indicates required fields"
        '
        'dlgFileNew
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(298, 284)
        Me.Controls.Add(Me.lblRequiredFields)
        Me.Controls.Add(Me.lblMtrPgmNameReqd)
        Me.Controls.Add(Me.lblReq1)
        Me.Controls.Add(Me.cboMotorType)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.txtFilter)
        Me.Controls.Add(Me.txtMtrPgmName)
        Me.Controls.Add(Me.txtAppNotes)
        Me.Controls.Add(Me.txtAppName)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.lblPgmName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblAppNotes)
        Me.Controls.Add(Me.lblAppName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFileNew"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        If bCheckSaveasClick Then
            Me.Text = "Save Program As"
        Else
            Me.Text = "New Application"
        End If
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
