<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgActKey
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtLicenseNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtActKey As System.Windows.Forms.TextBox
    Friend WithEvents cmdReqAct As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lblZALVOLORUser As System.Windows.Forms.Label
    Friend WithEvents llblZALVOLORUserGetLicKey As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDesc2 As System.Windows.Forms.Label
    Friend WithEvents lblDesc3 As System.Windows.Forms.Label
    Friend WithEvents cmdCopyLicNumber As System.Windows.Forms.Button
    Friend WithEvents cmdPasteActKey As System.Windows.Forms.Button
    Friend WithEvents lblLicNo As System.Windows.Forms.Label
    Friend WithEvents lblActKey As System.Windows.Forms.Label
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents lblThankYouMsg As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgActKey))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtLicenseNumber = New System.Windows.Forms.TextBox()
        Me.txtActKey = New System.Windows.Forms.TextBox()
        Me.lblLicNo = New System.Windows.Forms.Label()
        Me.cmdReqAct = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblActKey = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.lblZALVOLORUser = New System.Windows.Forms.Label()
        Me.llblZALVOLORUserGetLicKey = New System.Windows.Forms.LinkLabel()
        Me.lblDesc2 = New System.Windows.Forms.Label()
        Me.lblDesc3 = New System.Windows.Forms.Label()
        Me.cmdCopyLicNumber = New System.Windows.Forms.Button()
        Me.cmdPasteActKey = New System.Windows.Forms.Button()
        Me.lblThankYouMsg = New System.Windows.Forms.Label()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(320, 276)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 36)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(392, 276)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 36)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLicenseNumber
        '
        Me.txtLicenseNumber.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseNumber.Location = New System.Drawing.Point(96, 212)
        Me.txtLicenseNumber.Name = "txtLicenseNumber"
        Me.txtLicenseNumber.ReadOnly = True
        Me.txtLicenseNumber.Size = New System.Drawing.Size(328, 20)
        Me.txtLicenseNumber.TabIndex = 2
        '
        'txtActKey
        '
        Me.txtActKey.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActKey.Location = New System.Drawing.Point(96, 236)
        Me.txtActKey.MaxLength = 70
        Me.txtActKey.Name = "txtActKey"
        Me.txtActKey.Size = New System.Drawing.Size(328, 20)
        Me.txtActKey.TabIndex = 3
        '
        'lblLicNo
        '
        Me.lblLicNo.Location = New System.Drawing.Point(4, 216)
        Me.lblLicNo.Name = "lblLicNo"
        Me.lblLicNo.Size = New System.Drawing.Size(88, 16)
        Me.lblLicNo.TabIndex = 4
        Me.lblLicNo.Text = "License Number"
        '
        'cmdReqAct
        '
        Me.cmdReqAct.Location = New System.Drawing.Point(224, 276)
        Me.cmdReqAct.Name = "cmdReqAct"
        Me.cmdReqAct.Size = New System.Drawing.Size(92, 36)
        Me.cmdReqAct.TabIndex = 5
        Me.cmdReqAct.Text = "Request Activation Key"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(464, 32)
        Me.lblHeader.TabIndex = 6
        Me.lblHeader.Text = "ECM Toolbox License Activation"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblActKey
        '
        Me.lblActKey.Location = New System.Drawing.Point(4, 240)
        Me.lblActKey.Name = "lblActKey"
        Me.lblActKey.Size = New System.Drawing.Size(88, 16)
        Me.lblActKey.TabIndex = 7
        Me.lblActKey.Text = "Activation Key"
        '
        'lblDesc
        '
        Me.lblDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(8, 36)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(448, 60)
        Me.lblDesc.TabIndex = 8
        Me.lblDesc.Text = resources.GetString("lblDesc.Text")
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZALVOLORUser
        '
        Me.lblZALVOLORUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZALVOLORUser.Location = New System.Drawing.Point(4, 268)
        Me.lblZALVOLORUser.Name = "lblZALVOLORUser"
        Me.lblZALVOLORUser.Size = New System.Drawing.Size(216, 28)
        Me.lblZALVOLORUser.TabIndex = 9
        Me.lblZALVOLORUser.Text = "You've got an ZALVOLOR License.  If you're connected to the intranet, you can"
        Me.lblZALVOLORUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblZALVOLORUser.Visible = False
        '
        'llblZALVOLORUserGetLicKey
        '
        Me.llblZALVOLORUserGetLicKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llblZALVOLORUserGetLicKey.Location = New System.Drawing.Point(4, 296)
        Me.llblZALVOLORUserGetLicKey.Name = "llblZALVOLORUserGetLicKey"
        Me.llblZALVOLORUserGetLicKey.Size = New System.Drawing.Size(216, 20)
        Me.llblZALVOLORUserGetLicKey.TabIndex = 10
        Me.llblZALVOLORUserGetLicKey.TabStop = True
        Me.llblZALVOLORUserGetLicKey.Text = "get your own activation key!"
        Me.llblZALVOLORUserGetLicKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.llblZALVOLORUserGetLicKey.Visible = False
        '
        'lblDesc2
        '
        Me.lblDesc2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc2.Location = New System.Drawing.Point(208, 104)
        Me.lblDesc2.Name = "lblDesc2"
        Me.lblDesc2.Size = New System.Drawing.Size(248, 64)
        Me.lblDesc2.TabIndex = 11
        Me.lblDesc2.Text = "The license number and activation key aren't easily typed.  We highly recommend using Copy and Paste if at all possible.  The buttons provided below will help with this."
        Me.lblDesc2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDesc3
        '
        Me.lblDesc3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc3.Location = New System.Drawing.Point(4, 104)
        Me.lblDesc3.Name = "lblDesc3"
        Me.lblDesc3.Size = New System.Drawing.Size(192, 64)
        Me.lblDesc3.TabIndex = 12
        Me.lblDesc3.Text = "If you change your computer hardware significantly you may need to re-activate your license.  We apologize for the inconvenience."
        Me.lblDesc3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCopyLicNumber
        '
        Me.cmdCopyLicNumber.Image = CType(resources.GetObject("cmdCopyLicNumber.Image"), System.Drawing.Image)
        Me.cmdCopyLicNumber.Location = New System.Drawing.Point(428, 212)
        Me.cmdCopyLicNumber.Name = "cmdCopyLicNumber"
        Me.cmdCopyLicNumber.Size = New System.Drawing.Size(28, 20)
        Me.cmdCopyLicNumber.TabIndex = 13
        '
        'cmdPasteActKey
        '
        Me.cmdPasteActKey.Image = CType(resources.GetObject("cmdPasteActKey.Image"), System.Drawing.Image)
        Me.cmdPasteActKey.Location = New System.Drawing.Point(428, 236)
        Me.cmdPasteActKey.Name = "cmdPasteActKey"
        Me.cmdPasteActKey.Size = New System.Drawing.Size(28, 20)
        Me.cmdPasteActKey.TabIndex = 14
        '
        'lblThankYouMsg
        '
        Me.lblThankYouMsg.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThankYouMsg.Location = New System.Drawing.Point(8, 180)
        Me.lblThankYouMsg.Name = "lblThankYouMsg"
        Me.lblThankYouMsg.Size = New System.Drawing.Size(448, 20)
        Me.lblThankYouMsg.TabIndex = 15
        Me.lblThankYouMsg.Text = "Thanks for using Northwind Motors ECM Products!"
        Me.lblThankYouMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWait
        '
        Me.lblWait.BackColor = System.Drawing.Color.Gold
        Me.lblWait.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.Location = New System.Drawing.Point(8, 180)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(448, 20)
        Me.lblWait.TabIndex = 16
        Me.lblWait.Text = "PLEASE WAIT... THIS COULD TAKE SEVERAL MOMENTS..."
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgActKey
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(464, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdPasteActKey)
        Me.Controls.Add(Me.cmdCopyLicNumber)
        Me.Controls.Add(Me.lblDesc3)
        Me.Controls.Add(Me.lblDesc2)
        Me.Controls.Add(Me.llblZALVOLORUserGetLicKey)
        Me.Controls.Add(Me.lblZALVOLORUser)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblActKey)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.cmdReqAct)
        Me.Controls.Add(Me.lblLicNo)
        Me.Controls.Add(Me.txtActKey)
        Me.Controls.Add(Me.txtLicenseNumber)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblThankYouMsg)
        Me.Controls.Add(Me.lblWait)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgActKey"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Northwind Motors Corp. Software Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
