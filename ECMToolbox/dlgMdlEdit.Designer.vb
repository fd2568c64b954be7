Partial Class dlgMdlEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtMtrPgmName As System.Windows.Forms.TextBox
    Friend WithEvents cboPubStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblReq1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOEMPrtNbr As System.Windows.Forms.TextBox
    Friend WithEvents txtRPNbr As System.Windows.Forms.TextBox
    Friend WithEvents lblOEMPrtNbr As System.Windows.Forms.Label
    Friend WithEvents lblRPNbr As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgMdlEdit))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtMtrPgmName = New System.Windows.Forms.TextBox()
        Me.cboPubStatus = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblReq1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOEMPrtNbr = New System.Windows.Forms.TextBox()
        Me.lblOEMPrtNbr = New System.Windows.Forms.Label()
        Me.lblRPNbr = New System.Windows.Forms.Label()
        Me.txtRPNbr = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(157, 225)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 40)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(65, 225)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 40)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(68, 16)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "Name"
        '
        'txtMtrPgmName
        '
        Me.txtMtrPgmName.Location = New System.Drawing.Point(120, 8)
        Me.txtMtrPgmName.Name = "txtMtrPgmName"
        Me.txtMtrPgmName.Size = New System.Drawing.Size(164, 20)
        Me.txtMtrPgmName.TabIndex = 0
        Me.txtMtrPgmName.Text = "My Next Program"
        '
        'cboPubStatus
        '
        Me.cboPubStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPubStatus.Items.AddRange(New Object() {"Current", "Published", "Deleted"})
        Me.cboPubStatus.Location = New System.Drawing.Point(120, 74)
        Me.cboPubStatus.Name = "cboPubStatus"
        Me.cboPubStatus.Size = New System.Drawing.Size(164, 21)
        Me.cboPubStatus.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 78)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(68, 16)
        Me.lblStatus.TabIndex = 10
        Me.lblStatus.Text = "Status"
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(120, 100)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(164, 108)
        Me.txtNotes.TabIndex = 3
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(12, 104)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(68, 16)
        Me.lblNotes.TabIndex = 11
        Me.lblNotes.Text = "Notes"
        '
        'lblReq1
        '
        Me.lblReq1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReq1.Location = New System.Drawing.Point(284, 12)
        Me.lblReq1.Name = "lblReq1"
        Me.lblReq1.Size = New System.Drawing.Size(12, 12)
        Me.lblReq1.TabIndex = 32
        Me.lblReq1.Text = "*"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(284, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 12)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "*"
        '
        'txtOEMPrtNbr
        '
        Me.txtOEMPrtNbr.Location = New System.Drawing.Point(120, 30)
        Me.txtOEMPrtNbr.Name = "txtOEMPrtNbr"
        Me.txtOEMPrtNbr.Size = New System.Drawing.Size(164, 20)
        Me.txtOEMPrtNbr.TabIndex = 1
        '
        'lblOEMPrtNbr
        '
        Me.lblOEMPrtNbr.Location = New System.Drawing.Point(12, 34)
        Me.lblOEMPrtNbr.Name = "lblOEMPrtNbr"
        Me.lblOEMPrtNbr.Size = New System.Drawing.Size(68, 16)
        Me.lblOEMPrtNbr.TabIndex = 34
        Me.lblOEMPrtNbr.Text = "Part Number"
        '
        'lblRPNbr
        '
        Me.lblRPNbr.AutoSize = True
        Me.lblRPNbr.Location = New System.Drawing.Point(12, 56)
        Me.lblRPNbr.Name = "lblRPNbr"
        Me.lblRPNbr.Size = New System.Drawing.Size(97, 13)
        Me.lblRPNbr.TabIndex = 36
        Me.lblRPNbr.Text = "Contoso Part Number"
        '
        'txtRPNbr
        '
        Me.txtRPNbr.Location = New System.Drawing.Point(120, 52)
        Me.txtRPNbr.Name = "txtRPNbr"
        Me.txtRPNbr.Size = New System.Drawing.Size(164, 20)
        Me.txtRPNbr.TabIndex = 37
        '
        'dlgMdlEdit
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(303, 279)
        Me.Controls.Add(Me.txtRPNbr)
        Me.Controls.Add(Me.lblRPNbr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOEMPrtNbr)
        Me.Controls.Add(Me.lblOEMPrtNbr)
        Me.Controls.Add(Me.lblReq1)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cboPubStatus)
        Me.Controls.Add(Me.txtMtrPgmName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMdlEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Motor Program Edit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
