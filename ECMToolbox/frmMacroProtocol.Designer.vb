<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacroProtocol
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMacroProtocol))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbProtocols = New System.Windows.Forms.ComboBox
        Me.btnNewProtocol = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtNewProtocol = New System.Windows.Forms.TextBox
        Me.rbNewProtocol = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnFileOpen = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.rbEditProtocol = New System.Windows.Forms.RadioButton
        Me.listCommands = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlBuildMsg = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtHelpText = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbMode = New System.Windows.Forms.ComboBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.txtLength = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCmdName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnDelArg = New System.Windows.Forms.Button
        Me.btnEditArg = New System.Windows.Forms.Button
        Me.btnAddArg = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.listArguments = New System.Windows.Forms.ListBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnAddResponse = New System.Windows.Forms.Button
        Me.btnEditReponse = New System.Windows.Forms.Button
        Me.btnDeleteResponse = New System.Windows.Forms.Button
        Me.listResponses = New System.Windows.Forms.ListBox
        Me.btnSaveCmd = New System.Windows.Forms.Button
        Me.btnUnfriendlyString = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlBytes = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnInsertByte = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnDeleteMsg = New System.Windows.Forms.Button
        Me.btnEditMsg = New System.Windows.Forms.Button
        Me.btnAddMsg = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlBuildMsg.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1129, 60)
        Me.Panel1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(12, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(311, 28)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Macro Protocol Creation Tool"
        '
        'cmbProtocols
        '
        Me.cmbProtocols.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProtocols.Location = New System.Drawing.Point(209, 66)
        Me.cmbProtocols.Name = "cmbProtocols"
        Me.cmbProtocols.Size = New System.Drawing.Size(201, 21)
        Me.cmbProtocols.TabIndex = 2
        '
        'btnNewProtocol
        '
        Me.btnNewProtocol.Image = CType(resources.GetObject("btnNewProtocol.Image"), System.Drawing.Image)
        Me.btnNewProtocol.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNewProtocol.Location = New System.Drawing.Point(572, 67)
        Me.btnNewProtocol.Name = "btnNewProtocol"
        Me.btnNewProtocol.Size = New System.Drawing.Size(68, 53)
        Me.btnNewProtocol.TabIndex = 5
        Me.btnNewProtocol.Text = "Ok"
        Me.btnNewProtocol.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNewProtocol)
        Me.GroupBox1.Controls.Add(Me.rbNewProtocol)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnFileOpen)
        Me.GroupBox1.Controls.Add(Me.txtFile)
        Me.GroupBox1.Controls.Add(Me.cmbProtocols)
        Me.GroupBox1.Controls.Add(Me.btnNewProtocol)
        Me.GroupBox1.Controls.Add(Me.rbEditProtocol)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(649, 147)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtNewProtocol
        '
        Me.txtNewProtocol.Enabled = False
        Me.txtNewProtocol.Location = New System.Drawing.Point(210, 105)
        Me.txtNewProtocol.Name = "txtNewProtocol"
        Me.txtNewProtocol.Size = New System.Drawing.Size(199, 20)
        Me.txtNewProtocol.TabIndex = 4
        Me.txtNewProtocol.Text = ""
        '
        'rbNewProtocol
        '
        Me.rbNewProtocol.Location = New System.Drawing.Point(103, 108)
        Me.rbNewProtocol.Name = "rbNewProtocol"
        Me.rbNewProtocol.Size = New System.Drawing.Size(95, 16)
        Me.rbNewProtocol.TabIndex = 3
        Me.rbNewProtocol.Text = "New Protocol"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 23)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Protocol Path:"
        '
        'btnFileOpen
        '
        Me.btnFileOpen.Location = New System.Drawing.Point(572, 20)
        Me.btnFileOpen.Name = "btnFileOpen"
        Me.btnFileOpen.Size = New System.Drawing.Size(68, 23)
        Me.btnFileOpen.TabIndex = 0
        Me.btnFileOpen.Text = "Open..."
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(102, 20)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(464, 20)
        Me.txtFile.TabIndex = 12
        Me.txtFile.TabStop = False
        Me.txtFile.Text = ""
        '
        'rbEditProtocol
        '
        Me.rbEditProtocol.Checked = True
        Me.rbEditProtocol.Location = New System.Drawing.Point(103, 66)
        Me.rbEditProtocol.Name = "rbEditProtocol"
        Me.rbEditProtocol.Size = New System.Drawing.Size(99, 23)
        Me.rbEditProtocol.TabIndex = 1
        Me.rbEditProtocol.TabStop = True
        Me.rbEditProtocol.Text = "Edit Protocol"
        '
        'listCommands
        '
        Me.listCommands.Enabled = False
        Me.listCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listCommands.ItemHeight = 16
        Me.listCommands.Location = New System.Drawing.Point(14, 260)
        Me.listCommands.Name = "listCommands"
        Me.listCommands.Size = New System.Drawing.Size(187, 436)
        Me.listCommands.TabIndex = 12
        Me.listCommands.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 242)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Command Listing"
        '
        'pnlBuildMsg
        '
        Me.pnlBuildMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBuildMsg.Controls.Add(Me.Panel3)
        Me.pnlBuildMsg.Controls.Add(Me.Label15)
        Me.pnlBuildMsg.Controls.Add(Me.pnlBottom)
        Me.pnlBuildMsg.Enabled = False
        Me.pnlBuildMsg.Location = New System.Drawing.Point(208, 259)
        Me.pnlBuildMsg.Name = "pnlBuildMsg"
        Me.pnlBuildMsg.Size = New System.Drawing.Size(914, 468)
        Me.pnlBuildMsg.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.btnDelArg)
        Me.Panel3.Controls.Add(Me.btnEditArg)
        Me.Panel3.Controls.Add(Me.btnAddArg)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.listArguments)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.btnAddResponse)
        Me.Panel3.Controls.Add(Me.btnEditReponse)
        Me.Panel3.Controls.Add(Me.btnDeleteResponse)
        Me.Panel3.Controls.Add(Me.listResponses)
        Me.Panel3.Controls.Add(Me.btnSaveCmd)
        Me.Panel3.Controls.Add(Me.btnUnfriendlyString)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(910, 217)
        Me.Panel3.TabIndex = 31
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtHelpText)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.cmbMode)
        Me.Panel2.Controls.Add(Me.cmbType)
        Me.Panel2.Controls.Add(Me.txtLength)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtCmdName)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(17, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(272, 158)
        Me.Panel2.TabIndex = 22
        '
        'txtHelpText
        '
        Me.txtHelpText.Location = New System.Drawing.Point(82, 126)
        Me.txtHelpText.Name = "txtHelpText"
        Me.txtHelpText.Size = New System.Drawing.Size(167, 20)
        Me.txtHelpText.TabIndex = 11
        Me.txtHelpText.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 17)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Help Text"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 17)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Mode"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 17)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Type"
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.Items.AddRange(New Object() {"Send", "Receive", "Generic"})
        Me.cmbMode.Location = New System.Drawing.Point(82, 66)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(168, 21)
        Me.cmbMode.TabIndex = 9
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Items.AddRange(New Object() {"Meta", "Protocol"})
        Me.cmbType.Location = New System.Drawing.Point(82, 38)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(168, 21)
        Me.cmbType.TabIndex = 8
        '
        'txtLength
        '
        Me.txtLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtLength.Location = New System.Drawing.Point(82, 96)
        Me.txtLength.Name = "txtLength"
        Me.txtLength.ReadOnly = True
        Me.txtLength.Size = New System.Drawing.Size(167, 20)
        Me.txtLength.TabIndex = 10
        Me.txtLength.TabStop = False
        Me.txtLength.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 17)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Length"
        '
        'txtCmdName
        '
        Me.txtCmdName.Location = New System.Drawing.Point(82, 12)
        Me.txtCmdName.Name = "txtCmdName"
        Me.txtCmdName.Size = New System.Drawing.Size(167, 20)
        Me.txtCmdName.TabIndex = 7
        Me.txtCmdName.Text = ""
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 17)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Name"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 17)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Command Data"
        '
        'btnDelArg
        '
        Me.btnDelArg.Image = CType(resources.GetObject("btnDelArg.Image"), System.Drawing.Image)
        Me.btnDelArg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelArg.Location = New System.Drawing.Point(457, 177)
        Me.btnDelArg.Name = "btnDelArg"
        Me.btnDelArg.Size = New System.Drawing.Size(61, 29)
        Me.btnDelArg.TabIndex = 20
        Me.btnDelArg.TabStop = False
        Me.btnDelArg.Text = "Delete"
        Me.btnDelArg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnEditArg
        '
        Me.btnEditArg.Image = CType(resources.GetObject("btnEditArg.Image"), System.Drawing.Image)
        Me.btnEditArg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditArg.Location = New System.Drawing.Point(410, 177)
        Me.btnEditArg.Name = "btnEditArg"
        Me.btnEditArg.Size = New System.Drawing.Size(48, 29)
        Me.btnEditArg.TabIndex = 19
        Me.btnEditArg.TabStop = False
        Me.btnEditArg.Text = "Edit"
        Me.btnEditArg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAddArg
        '
        Me.btnAddArg.Image = CType(resources.GetObject("btnAddArg.Image"), System.Drawing.Image)
        Me.btnAddArg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddArg.Location = New System.Drawing.Point(361, 177)
        Me.btnAddArg.Name = "btnAddArg"
        Me.btnAddArg.Size = New System.Drawing.Size(50, 29)
        Me.btnAddArg.TabIndex = 18
        Me.btnAddArg.Text = "Add"
        Me.btnAddArg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(321, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Arguments"
        '
        'listArguments
        '
        Me.listArguments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listArguments.Location = New System.Drawing.Point(324, 42)
        Me.listArguments.Name = "listArguments"
        Me.listArguments.Size = New System.Drawing.Size(194, 134)
        Me.listArguments.TabIndex = 16
        Me.listArguments.TabStop = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(530, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(141, 16)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Expected Responses"
        '
        'btnAddResponse
        '
        Me.btnAddResponse.Image = CType(resources.GetObject("btnAddResponse.Image"), System.Drawing.Image)
        Me.btnAddResponse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddResponse.Location = New System.Drawing.Point(568, 177)
        Me.btnAddResponse.Name = "btnAddResponse"
        Me.btnAddResponse.Size = New System.Drawing.Size(50, 29)
        Me.btnAddResponse.TabIndex = 28
        Me.btnAddResponse.TabStop = False
        Me.btnAddResponse.Text = "Add"
        Me.btnAddResponse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnEditReponse
        '
        Me.btnEditReponse.Image = CType(resources.GetObject("btnEditReponse.Image"), System.Drawing.Image)
        Me.btnEditReponse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditReponse.Location = New System.Drawing.Point(619, 177)
        Me.btnEditReponse.Name = "btnEditReponse"
        Me.btnEditReponse.Size = New System.Drawing.Size(48, 29)
        Me.btnEditReponse.TabIndex = 29
        Me.btnEditReponse.TabStop = False
        Me.btnEditReponse.Text = "Edit"
        Me.btnEditReponse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDeleteResponse
        '
        Me.btnDeleteResponse.Image = CType(resources.GetObject("btnDeleteResponse.Image"), System.Drawing.Image)
        Me.btnDeleteResponse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteResponse.Location = New System.Drawing.Point(666, 177)
        Me.btnDeleteResponse.Name = "btnDeleteResponse"
        Me.btnDeleteResponse.Size = New System.Drawing.Size(61, 29)
        Me.btnDeleteResponse.TabIndex = 30
        Me.btnDeleteResponse.TabStop = False
        Me.btnDeleteResponse.Text = "Delete"
        Me.btnDeleteResponse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listResponses
        '
        Me.listResponses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listResponses.Location = New System.Drawing.Point(533, 42)
        Me.listResponses.Name = "listResponses"
        Me.listResponses.Size = New System.Drawing.Size(194, 134)
        Me.listResponses.TabIndex = 26
        Me.listResponses.TabStop = False
        '
        'btnSaveCmd
        '
        Me.btnSaveCmd.Image = CType(resources.GetObject("btnSaveCmd.Image"), System.Drawing.Image)
        Me.btnSaveCmd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveCmd.Location = New System.Drawing.Point(762, 41)
        Me.btnSaveCmd.Name = "btnSaveCmd"
        Me.btnSaveCmd.Size = New System.Drawing.Size(114, 63)
        Me.btnSaveCmd.TabIndex = 24
        Me.btnSaveCmd.Text = "Save Command"
        Me.btnSaveCmd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnUnfriendlyString
        '
        Me.btnUnfriendlyString.Enabled = False
        Me.btnUnfriendlyString.Image = CType(resources.GetObject("btnUnfriendlyString.Image"), System.Drawing.Image)
        Me.btnUnfriendlyString.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUnfriendlyString.Location = New System.Drawing.Point(762, 113)
        Me.btnUnfriendlyString.Name = "btnUnfriendlyString"
        Me.btnUnfriendlyString.Size = New System.Drawing.Size(114, 63)
        Me.btnUnfriendlyString.TabIndex = 25
        Me.btnUnfriendlyString.TabStop = False
        Me.btnUnfriendlyString.Text = "Verify Command"
        Me.btnUnfriendlyString.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 258)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 17)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "Byte Definition"
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBottom.Controls.Add(Me.pnlBytes)
        Me.pnlBottom.Controls.Add(Me.Panel4)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 278)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(910, 186)
        Me.pnlBottom.TabIndex = 23
        '
        'pnlBytes
        '
        Me.pnlBytes.AutoScroll = True
        Me.pnlBytes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBytes.Location = New System.Drawing.Point(122, 0)
        Me.pnlBytes.Name = "pnlBytes"
        Me.pnlBytes.Size = New System.Drawing.Size(784, 182)
        Me.pnlBytes.TabIndex = 25
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnInsertByte)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(122, 182)
        Me.Panel4.TabIndex = 24
        '
        'btnInsertByte
        '
        Me.btnInsertByte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInsertByte.Image = CType(resources.GetObject("btnInsertByte.Image"), System.Drawing.Image)
        Me.btnInsertByte.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnInsertByte.Location = New System.Drawing.Point(9, 77)
        Me.btnInsertByte.Name = "btnInsertByte"
        Me.btnInsertByte.Size = New System.Drawing.Size(58, 54)
        Me.btnInsertByte.TabIndex = 24
        Me.btnInsertByte.Text = "Insert Byte"
        Me.btnInsertByte.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(9, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 54)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "Add Byte"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(45, 100)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 17)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Value:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(44, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 17)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Type:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(45, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 17)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Name:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDeleteMsg
        '
        Me.btnDeleteMsg.Enabled = False
        Me.btnDeleteMsg.Image = CType(resources.GetObject("btnDeleteMsg.Image"), System.Drawing.Image)
        Me.btnDeleteMsg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteMsg.Location = New System.Drawing.Point(140, 699)
        Me.btnDeleteMsg.Name = "btnDeleteMsg"
        Me.btnDeleteMsg.Size = New System.Drawing.Size(61, 29)
        Me.btnDeleteMsg.TabIndex = 23
        Me.btnDeleteMsg.TabStop = False
        Me.btnDeleteMsg.Text = "Delete"
        Me.btnDeleteMsg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnEditMsg
        '
        Me.btnEditMsg.Enabled = False
        Me.btnEditMsg.Image = CType(resources.GetObject("btnEditMsg.Image"), System.Drawing.Image)
        Me.btnEditMsg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditMsg.Location = New System.Drawing.Point(91, 699)
        Me.btnEditMsg.Name = "btnEditMsg"
        Me.btnEditMsg.Size = New System.Drawing.Size(48, 29)
        Me.btnEditMsg.TabIndex = 22
        Me.btnEditMsg.TabStop = False
        Me.btnEditMsg.Text = "Edit"
        Me.btnEditMsg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAddMsg
        '
        Me.btnAddMsg.Enabled = False
        Me.btnAddMsg.Image = CType(resources.GetObject("btnAddMsg.Image"), System.Drawing.Image)
        Me.btnAddMsg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddMsg.Location = New System.Drawing.Point(41, 698)
        Me.btnAddMsg.Name = "btnAddMsg"
        Me.btnAddMsg.Size = New System.Drawing.Size(50, 29)
        Me.btnAddMsg.TabIndex = 21
        Me.btnAddMsg.TabStop = False
        Me.btnAddMsg.Text = "Add"
        Me.btnAddMsg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCopy
        '
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.Location = New System.Drawing.Point(3, 699)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(37, 29)
        Me.btnCopy.TabIndex = 24
        Me.btnCopy.TabStop = False
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 17)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Open"
        '
        'frmMacroProtocol
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1129, 743)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnDeleteMsg)
        Me.Controls.Add(Me.btnEditMsg)
        Me.Controls.Add(Me.btnAddMsg)
        Me.Controls.Add(Me.pnlBuildMsg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.listCommands)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMacroProtocol"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Protocol Builder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlBuildMsg.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbProtocols As System.Windows.Forms.ComboBox
    Friend WithEvents btnNewProtocol As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnFileOpen As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents rbEditProtocol As System.Windows.Forms.RadioButton
    Friend WithEvents rbNewProtocol As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents listArguments As System.Windows.Forms.ListBox
    Friend WithEvents btnAddArg As System.Windows.Forms.Button
    Friend WithEvents btnEditArg As System.Windows.Forms.Button
    Friend WithEvents btnDelArg As System.Windows.Forms.Button
    Friend WithEvents pnlBuildMsg As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCmdName As System.Windows.Forms.TextBox
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNewProtocol As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteMsg As System.Windows.Forms.Button
    Friend WithEvents btnEditMsg As System.Windows.Forms.Button
    Friend WithEvents btnAddMsg As System.Windows.Forms.Button
    Friend WithEvents txtHelpText As System.Windows.Forms.TextBox
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents listCommands As System.Windows.Forms.ListBox
    Friend WithEvents btnSaveCmd As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteResponse As System.Windows.Forms.Button
    Friend WithEvents btnEditReponse As System.Windows.Forms.Button
    Friend WithEvents btnAddResponse As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents listResponses As System.Windows.Forms.ListBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents pnlBytes As Panel
    Friend WithEvents btnUnfriendlyString As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents btnInsertByte As Button
End Class
