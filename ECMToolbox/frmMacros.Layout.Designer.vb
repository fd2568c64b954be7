Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMacros))
        Me.tabMacros = New System.Windows.Forms.TabControl()
        Me.tabPerfMon = New System.Windows.Forms.TabPage()
        Me.pnlPerfGraph = New System.Windows.Forms.Panel()
        Me.GraphSplitter = New System.Windows.Forms.Splitter()
        Me.pnlGraphBottom = New System.Windows.Forms.Panel()
        Me.pnlSendRcv = New System.Windows.Forms.Panel()
        Me.txtComLog = New ComPortLogControl.ComPortLogControl()
        Me.pnlSendRcvOptions = New System.Windows.Forms.Panel()
        Me.pnlSendRcvOptionsRight = New System.Windows.Forms.Panel()
        Me.pnlSendRcvOptionsLeft = New System.Windows.Forms.Panel()
        Me.tbSendRcvOptions = New System.Windows.Forms.ToolBar()
        Me.tbLogWindowClear = New System.Windows.Forms.ToolBarButton()
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton()
        Me.tbCopyLogToClipboard = New System.Windows.Forms.ToolBarButton()
        Me.tbSaveLogToFile = New System.Windows.Forms.ToolBarButton()
        Me.tbLogToFile = New System.Windows.Forms.ToolBarButton()
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbLogMsgLevel = New System.Windows.Forms.ToolBarButton()
        Me.cmLogMsgLevel = New System.Windows.Forms.ContextMenu()
        Me.mnuInfoOnly = New System.Windows.Forms.MenuItem()
        Me.mnuInfoAndComm = New System.Windows.Forms.MenuItem()
        Me.mnuInfoCommAndPolling = New System.Windows.Forms.MenuItem()
        Me.ilToolbarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlSendRcvLabel = New System.Windows.Forms.Panel()
        Me.lblSendRcv = New System.Windows.Forms.Label()
        Me.ZALVOLORSplitter = New Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter()
        Me.pnlPerfLeft = New System.Windows.Forms.Panel()
        Me.pnlPerfCommands = New System.Windows.Forms.Panel()
        Me.listUserCommands = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlPerfSend = New System.Windows.Forms.Panel()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnStopMotor = New System.Windows.Forms.Button()
        Me.pnlPerfMacros = New System.Windows.Forms.Panel()
        Me.listUserMacros = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlPerfGroups = New System.Windows.Forms.Panel()
        Me.listUserGroups = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPerfMPT = New System.Windows.Forms.Panel()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabEditor = New System.Windows.Forms.TabPage()
        Me.pnlMain2 = New System.Windows.Forms.Panel()
        Me.pnlMain2Main = New System.Windows.Forms.Panel()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.lblListbox2 = New System.Windows.Forms.Label()
        Me.pnlMain2MainOptions = New System.Windows.Forms.Panel()
        Me.rbHex = New System.Windows.Forms.RadioButton()
        Me.rbDecimal = New System.Windows.Forms.RadioButton()
        Me.pnlMain2Meta = New System.Windows.Forms.Panel()
        Me.btnEdit2 = New System.Windows.Forms.Button()
        Me.txtMeta2 = New System.Windows.Forms.TextBox()
        Me.pnlMain2Buttons = New System.Windows.Forms.Panel()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.pnlMain3 = New System.Windows.Forms.Panel()
        Me.pnlMain3Main = New System.Windows.Forms.Panel()
        Me.dbGridArgs = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txtHelpText = New System.Windows.Forms.TextBox()
        Me.lblListArgs = New System.Windows.Forms.Label()
        Me.pnlMain3Buttons = New System.Windows.Forms.Panel()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.pnlMain3Top = New System.Windows.Forms.Panel()
        Me.pnlMain3Bottom = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.pnlMain4 = New System.Windows.Forms.Panel()
        Me.pnlMain4Main = New System.Windows.Forms.Panel()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.pnlMain4MainOptions = New System.Windows.Forms.Panel()
        Me.lblProtocol = New System.Windows.Forms.Label()
        Me.cboProtocol = New System.Windows.Forms.ComboBox()
        Me.lblListbox3 = New System.Windows.Forms.Label()
        Me.pnlMain4Meta = New System.Windows.Forms.Panel()
        Me.txtMeta3 = New System.Windows.Forms.TextBox()
        Me.pnlMain4Buttons = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlMain1 = New System.Windows.Forms.Panel()
        Me.pnlMain1Main = New System.Windows.Forms.Panel()
        Me.Listbox1 = New System.Windows.Forms.ListBox()
        Me.lblListbox1 = New System.Windows.Forms.Label()
        Me.pnlMain1Meta = New System.Windows.Forms.Panel()
        Me.btnEdit1 = New System.Windows.Forms.Button()
        Me.txtMeta1 = New System.Windows.Forms.TextBox()
        Me.pnlMain1Buttons = New System.Windows.Forms.Panel()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlMacroEditOptions = New System.Windows.Forms.Panel()
        Me.rbGroups = New System.Windows.Forms.RadioButton()
        Me.rbMacros = New System.Windows.Forms.RadioButton()
        Me.tabMacros.SuspendLayout()
        Me.tabPerfMon.SuspendLayout()
        Me.pnlPerfGraph.SuspendLayout()
        Me.pnlGraphBottom.SuspendLayout()
        Me.pnlSendRcv.SuspendLayout()
        Me.pnlSendRcvOptions.SuspendLayout()
        Me.pnlSendRcvOptionsLeft.SuspendLayout()
        Me.pnlSendRcvLabel.SuspendLayout()
        Me.pnlPerfLeft.SuspendLayout()
        Me.pnlPerfCommands.SuspendLayout()
        Me.pnlPerfSend.SuspendLayout()
        Me.pnlPerfMacros.SuspendLayout()
        Me.pnlPerfGroups.SuspendLayout()
        Me.pnlPerfMPT.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEditor.SuspendLayout()
        Me.pnlMain2.SuspendLayout()
        Me.pnlMain2Main.SuspendLayout()
        Me.pnlMain2MainOptions.SuspendLayout()
        Me.pnlMain2Meta.SuspendLayout()
        Me.pnlMain2Buttons.SuspendLayout()
        Me.pnlMain3.SuspendLayout()
        Me.pnlMain3Main.SuspendLayout()
        CType(Me.dbGridArgs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain3Buttons.SuspendLayout()
        Me.pnlMain3Bottom.SuspendLayout()
        Me.pnlMain4.SuspendLayout()
        Me.pnlMain4Main.SuspendLayout()
        Me.pnlMain4MainOptions.SuspendLayout()
        Me.pnlMain4Meta.SuspendLayout()
        Me.pnlMain1.SuspendLayout()
        Me.pnlMain1Main.SuspendLayout()
        Me.pnlMain1Meta.SuspendLayout()
        Me.pnlMain1Buttons.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMacroEditOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMacros
        '
        Me.tabMacros.Controls.Add(Me.tabPerfMon)
        Me.tabMacros.Controls.Add(Me.tabEditor)
        Me.tabMacros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMacros.Location = New System.Drawing.Point(0, 0)
        Me.tabMacros.Name = "tabMacros"
        Me.tabMacros.SelectedIndex = 0
        Me.tabMacros.Size = New System.Drawing.Size(836, 544)
        Me.tabMacros.TabIndex = 0
        '
        'tabPerfMon
        '
        Me.tabPerfMon.Controls.Add(Me.pnlPerfGraph)
        Me.tabPerfMon.Controls.Add(Me.pnlPerfLeft)
        Me.tabPerfMon.Location = New System.Drawing.Point(4, 22)
        Me.tabPerfMon.Name = "tabPerfMon"
        Me.tabPerfMon.Size = New System.Drawing.Size(828, 518)
        Me.tabPerfMon.TabIndex = 1
        Me.tabPerfMon.Tag = "Monitor"
        Me.tabPerfMon.Text = "Performance Monitor"
        '
        'pnlPerfGraph
        '
        Me.pnlPerfGraph.Controls.Add(Me.GraphSplitter)
        Me.pnlPerfGraph.Controls.Add(Me.pnlGraphBottom)
        Me.pnlPerfGraph.Controls.Add(Me.ZALVOLORSplitter)
        Me.pnlPerfGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPerfGraph.Location = New System.Drawing.Point(300, 0)
        Me.pnlPerfGraph.Name = "pnlPerfGraph"
        Me.pnlPerfGraph.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfGraph.Size = New System.Drawing.Size(528, 518)
        Me.pnlPerfGraph.TabIndex = 1
        '
        'GraphSplitter
        '
        Me.GraphSplitter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GraphSplitter.Location = New System.Drawing.Point(18, 360)
        Me.GraphSplitter.Name = "GraphSplitter"
        Me.GraphSplitter.Size = New System.Drawing.Size(508, 8)
        Me.GraphSplitter.TabIndex = 2
        Me.GraphSplitter.TabStop = False
        '
        'pnlGraphBottom
        '
        Me.pnlGraphBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGraphBottom.Controls.Add(Me.pnlSendRcv)
        Me.pnlGraphBottom.Controls.Add(Me.pnlSendRcvOptions)
        Me.pnlGraphBottom.Controls.Add(Me.pnlSendRcvLabel)
        Me.pnlGraphBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlGraphBottom.Location = New System.Drawing.Point(18, 368)
        Me.pnlGraphBottom.Name = "pnlGraphBottom"
        Me.pnlGraphBottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlGraphBottom.Size = New System.Drawing.Size(508, 148)
        Me.pnlGraphBottom.TabIndex = 1
        '
        'pnlSendRcv
        '
        Me.pnlSendRcv.Controls.Add(Me.txtComLog)
        Me.pnlSendRcv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSendRcv.Location = New System.Drawing.Point(2, 52)
        Me.pnlSendRcv.Name = "pnlSendRcv"
        Me.pnlSendRcv.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSendRcv.Size = New System.Drawing.Size(500, 90)
        Me.pnlSendRcv.TabIndex = 1
        '
        'txtComLog
        '
        Me.txtComLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComLog.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.txtComLog.HideSelection = False
        Me.txtComLog.Location = New System.Drawing.Point(2, 2)
        Me.txtComLog.LogPaused = False
        Me.txtComLog.Name = "txtComLog"
        Me.txtComLog.Size = New System.Drawing.Size(496, 86)
        Me.txtComLog.TabIndex = 5
        Me.txtComLog.Text = ""
        Me.txtComLog.WordWrap = False
        '
        'pnlSendRcvOptions
        '
        Me.pnlSendRcvOptions.Controls.Add(Me.pnlSendRcvOptionsRight)
        Me.pnlSendRcvOptions.Controls.Add(Me.pnlSendRcvOptionsLeft)
        Me.pnlSendRcvOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSendRcvOptions.Location = New System.Drawing.Point(2, 20)
        Me.pnlSendRcvOptions.Name = "pnlSendRcvOptions"
        Me.pnlSendRcvOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSendRcvOptions.Size = New System.Drawing.Size(500, 32)
        Me.pnlSendRcvOptions.TabIndex = 2
        '
        'pnlSendRcvOptionsRight
        '
        Me.pnlSendRcvOptionsRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSendRcvOptionsRight.Location = New System.Drawing.Point(160, 2)
        Me.pnlSendRcvOptionsRight.Name = "pnlSendRcvOptionsRight"
        Me.pnlSendRcvOptionsRight.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSendRcvOptionsRight.Size = New System.Drawing.Size(338, 28)
        Me.pnlSendRcvOptionsRight.TabIndex = 9
        '
        'pnlSendRcvOptionsLeft
        '
        Me.pnlSendRcvOptionsLeft.Controls.Add(Me.tbSendRcvOptions)
        Me.pnlSendRcvOptionsLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSendRcvOptionsLeft.Location = New System.Drawing.Point(2, 2)
        Me.pnlSendRcvOptionsLeft.Name = "pnlSendRcvOptionsLeft"
        Me.pnlSendRcvOptionsLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSendRcvOptionsLeft.Size = New System.Drawing.Size(158, 28)
        Me.pnlSendRcvOptionsLeft.TabIndex = 8
        '
        'tbSendRcvOptions
        '
        Me.tbSendRcvOptions.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbLogWindowClear, Me.tbSep1, Me.tbCopyLogToClipboard, Me.tbSaveLogToFile, Me.tbLogToFile, Me.tbSep2, Me.tbLogMsgLevel})
        Me.tbSendRcvOptions.ButtonSize = New System.Drawing.Size(23, 22)
        Me.tbSendRcvOptions.Divider = False
        Me.tbSendRcvOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSendRcvOptions.DropDownArrows = True
        Me.tbSendRcvOptions.ImageList = Me.ilToolbarImages
        Me.tbSendRcvOptions.Location = New System.Drawing.Point(2, 2)
        Me.tbSendRcvOptions.Name = "tbSendRcvOptions"
        Me.tbSendRcvOptions.ShowToolTips = True
        Me.tbSendRcvOptions.Size = New System.Drawing.Size(154, 26)
        Me.tbSendRcvOptions.TabIndex = 8
        '
        'tbLogWindowClear
        '
        Me.tbLogWindowClear.ImageIndex = 1
        Me.tbLogWindowClear.Name = "tbLogWindowClear"
        Me.tbLogWindowClear.ToolTipText = "Clear Log Window"
        '
        'tbSep1
        '
        Me.tbSep1.Name = "tbSep1"
        Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbCopyLogToClipboard
        '
        Me.tbCopyLogToClipboard.ImageIndex = 4
        Me.tbCopyLogToClipboard.Name = "tbCopyLogToClipboard"
        Me.tbCopyLogToClipboard.ToolTipText = "Copy log contents to clipboard"
        '
        'tbSaveLogToFile
        '
        Me.tbSaveLogToFile.ImageIndex = 5
        Me.tbSaveLogToFile.Name = "tbSaveLogToFile"
        Me.tbSaveLogToFile.ToolTipText = "Save log contents to file"
        '
        'tbLogToFile
        '
        Me.tbLogToFile.ImageIndex = 0
        Me.tbLogToFile.Name = "tbLogToFile"
        Me.tbLogToFile.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbLogToFile.ToolTipText = "Start/Stop realtime logging to file"
        '
        'tbSep2
        '
        Me.tbSep2.Name = "tbSep2"
        Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbLogMsgLevel
        '
        Me.tbLogMsgLevel.DropDownMenu = Me.cmLogMsgLevel
        Me.tbLogMsgLevel.ImageIndex = 2
        Me.tbLogMsgLevel.Name = "tbLogMsgLevel"
        Me.tbLogMsgLevel.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbLogMsgLevel.ToolTipText = "Set Log Message Level"
        '
        'cmLogMsgLevel
        '
        Me.cmLogMsgLevel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInfoOnly, Me.mnuInfoAndComm, Me.mnuInfoCommAndPolling})
        '
        'mnuInfoOnly
        '
        Me.mnuInfoOnly.Checked = True
        Me.mnuInfoOnly.Index = 0
        Me.mnuInfoOnly.Text = "Info Only"
        '
        'mnuInfoAndComm
        '
        Me.mnuInfoAndComm.Index = 1
        Me.mnuInfoAndComm.Text = "Info and Comm Traffic"
        '
        'mnuInfoCommAndPolling
        '
        Me.mnuInfoCommAndPolling.Index = 2
        Me.mnuInfoCommAndPolling.Text = "Info, Comm Traffic, and Polling"
        Me.mnuInfoCommAndPolling.Visible = False
        '
        'ilToolbarImages
        '
        Me.ilToolbarImages.ImageStream = CType(resources.GetObject("ilToolbarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilToolbarImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ilToolbarImages.Images.SetKeyName(0, "")
        Me.ilToolbarImages.Images.SetKeyName(1, "")
        Me.ilToolbarImages.Images.SetKeyName(2, "")
        Me.ilToolbarImages.Images.SetKeyName(3, "")
        Me.ilToolbarImages.Images.SetKeyName(4, "")
        Me.ilToolbarImages.Images.SetKeyName(5, "")
        '
        'pnlSendRcvLabel
        '
        Me.pnlSendRcvLabel.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSendRcvLabel.Controls.Add(Me.lblSendRcv)
        Me.pnlSendRcvLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSendRcvLabel.Location = New System.Drawing.Point(2, 2)
        Me.pnlSendRcvLabel.Name = "pnlSendRcvLabel"
        Me.pnlSendRcvLabel.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSendRcvLabel.Size = New System.Drawing.Size(500, 18)
        Me.pnlSendRcvLabel.TabIndex = 0
        '
        'lblSendRcv
        '
        Me.lblSendRcv.BackColor = System.Drawing.Color.Ivory
        Me.lblSendRcv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSendRcv.Location = New System.Drawing.Point(2, 2)
        Me.lblSendRcv.Name = "lblSendRcv"
        Me.lblSendRcv.Size = New System.Drawing.Size(496, 14)
        Me.lblSendRcv.TabIndex = 3
        Me.lblSendRcv.Text = "Send / Receive Monitor"
        '
        'ZALVOLORSplitter
        '
        Me.ZALVOLORSplitter.BackColor = System.Drawing.SystemColors.Control
        Me.ZALVOLORSplitter.BorderStyle3D = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.ZALVOLORSplitter.ControlToHide = Me.pnlPerfLeft
        Me.ZALVOLORSplitter.ExpandParentForm = False
        Me.ZALVOLORSplitter.Location = New System.Drawing.Point(2, 2)
        Me.ZALVOLORSplitter.Name = "ZALVOLORSplitter"
        Me.ZALVOLORSplitter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ZALVOLORSplitter.TabIndex = 0
        Me.ZALVOLORSplitter.TabStop = False
        '
        'pnlPerfLeft
        '
        Me.pnlPerfLeft.Controls.Add(Me.pnlPerfCommands)
        Me.pnlPerfLeft.Controls.Add(Me.pnlPerfSend)
        Me.pnlPerfLeft.Controls.Add(Me.pnlPerfMacros)
        Me.pnlPerfLeft.Controls.Add(Me.pnlPerfGroups)
        Me.pnlPerfLeft.Controls.Add(Me.pnlPerfMPT)
        Me.pnlPerfLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPerfLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlPerfLeft.Name = "pnlPerfLeft"
        Me.pnlPerfLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfLeft.Size = New System.Drawing.Size(300, 518)
        Me.pnlPerfLeft.TabIndex = 0
        '
        'pnlPerfCommands
        '
        Me.pnlPerfCommands.Controls.Add(Me.listUserCommands)
        Me.pnlPerfCommands.Controls.Add(Me.Label3)
        Me.pnlPerfCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPerfCommands.Location = New System.Drawing.Point(2, 399)
        Me.pnlPerfCommands.Name = "pnlPerfCommands"
        Me.pnlPerfCommands.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfCommands.Size = New System.Drawing.Size(296, 69)
        Me.pnlPerfCommands.TabIndex = 4
        '
        'listUserCommands
        '
        Me.listUserCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listUserCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listUserCommands.ItemHeight = 16
        Me.listUserCommands.Location = New System.Drawing.Point(2, 18)
        Me.listUserCommands.Name = "listUserCommands"
        Me.listUserCommands.Size = New System.Drawing.Size(292, 49)
        Me.listUserCommands.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Ivory
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(292, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Commands"
        '
        'pnlPerfSend
        '
        Me.pnlPerfSend.Controls.Add(Me.btnSend)
        Me.pnlPerfSend.Controls.Add(Me.btnStopMotor)
        Me.pnlPerfSend.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPerfSend.Location = New System.Drawing.Point(2, 468)
        Me.pnlPerfSend.Name = "pnlPerfSend"
        Me.pnlPerfSend.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfSend.Size = New System.Drawing.Size(296, 48)
        Me.pnlPerfSend.TabIndex = 6
        '
        'btnSend
        '
        Me.btnSend.BackColor = System.Drawing.SystemColors.Control
        Me.btnSend.Enabled = False
        Me.btnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSend.ForeColor = System.Drawing.Color.Black
        Me.btnSend.Image = CType(resources.GetObject("btnSend.Image"), System.Drawing.Image)
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(9, 4)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(136, 40)
        Me.btnSend.TabIndex = 0
        Me.btnSend.Text = "Send "
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'btnStopMotor
        '
        Me.btnStopMotor.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopMotor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStopMotor.ForeColor = System.Drawing.Color.Black
        Me.btnStopMotor.Image = CType(resources.GetObject("btnStopMotor.Image"), System.Drawing.Image)
        Me.btnStopMotor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopMotor.Location = New System.Drawing.Point(151, 4)
        Me.btnStopMotor.Name = "btnStopMotor"
        Me.btnStopMotor.Size = New System.Drawing.Size(136, 40)
        Me.btnStopMotor.TabIndex = 1
        Me.btnStopMotor.Text = "Stop"
        Me.btnStopMotor.UseVisualStyleBackColor = False
        '
        'pnlPerfMacros
        '
        Me.pnlPerfMacros.Controls.Add(Me.listUserMacros)
        Me.pnlPerfMacros.Controls.Add(Me.Label2)
        Me.pnlPerfMacros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerfMacros.Location = New System.Drawing.Point(2, 259)
        Me.pnlPerfMacros.Name = "pnlPerfMacros"
        Me.pnlPerfMacros.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfMacros.Size = New System.Drawing.Size(296, 140)
        Me.pnlPerfMacros.TabIndex = 2
        '
        'listUserMacros
        '
        Me.listUserMacros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listUserMacros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listUserMacros.ItemHeight = 16
        Me.listUserMacros.Location = New System.Drawing.Point(2, 22)
        Me.listUserMacros.Name = "listUserMacros"
        Me.listUserMacros.Size = New System.Drawing.Size(292, 116)
        Me.listUserMacros.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Ivory
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(292, 20)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Macros"
        '
        'pnlPerfGroups
        '
        Me.pnlPerfGroups.Controls.Add(Me.listUserGroups)
        Me.pnlPerfGroups.Controls.Add(Me.Label1)
        Me.pnlPerfGroups.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerfGroups.Location = New System.Drawing.Point(2, 121)
        Me.pnlPerfGroups.Name = "pnlPerfGroups"
        Me.pnlPerfGroups.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfGroups.Size = New System.Drawing.Size(296, 138)
        Me.pnlPerfGroups.TabIndex = 0
        '
        'listUserGroups
        '
        Me.listUserGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listUserGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listUserGroups.ItemHeight = 16
        Me.listUserGroups.Location = New System.Drawing.Point(2, 18)
        Me.listUserGroups.Name = "listUserGroups"
        Me.listUserGroups.Size = New System.Drawing.Size(292, 118)
        Me.listUserGroups.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Ivory
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(292, 16)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Groups"
        '
        'pnlPerfMPT
        '
        Me.pnlPerfMPT.Controls.Add(Me.lblMotorType)
        Me.pnlPerfMPT.Controls.Add(Me.PictureBox1)
        Me.pnlPerfMPT.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerfMPT.Location = New System.Drawing.Point(2, 2)
        Me.pnlPerfMPT.Name = "pnlPerfMPT"
        Me.pnlPerfMPT.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerfMPT.Size = New System.Drawing.Size(296, 119)
        Me.pnlPerfMPT.TabIndex = 0
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(105, 101)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 32
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(93, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'tabEditor
        '
        Me.tabEditor.Controls.Add(Me.pnlMain2)
        Me.tabEditor.Controls.Add(Me.Splitter2)
        Me.tabEditor.Controls.Add(Me.pnlMain3)
        Me.tabEditor.Controls.Add(Me.Splitter3)
        Me.tabEditor.Controls.Add(Me.pnlMain4)
        Me.tabEditor.Controls.Add(Me.Splitter1)
        Me.tabEditor.Controls.Add(Me.pnlMain1)
        Me.tabEditor.Controls.Add(Me.pnlTop)
        Me.tabEditor.Location = New System.Drawing.Point(4, 22)
        Me.tabEditor.Name = "tabEditor"
        Me.tabEditor.Size = New System.Drawing.Size(828, 518)
        Me.tabEditor.TabIndex = 0
        Me.tabEditor.Tag = "Editor"
        Me.tabEditor.Text = "Group/Macro Editor"
        '
        'pnlMain2
        '
        Me.pnlMain2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain2.Controls.Add(Me.pnlMain2Main)
        Me.pnlMain2.Controls.Add(Me.pnlMain2Meta)
        Me.pnlMain2.Controls.Add(Me.pnlMain2Buttons)
        Me.pnlMain2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain2.Location = New System.Drawing.Point(226, 24)
        Me.pnlMain2.Name = "pnlMain2"
        Me.pnlMain2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain2.Size = New System.Drawing.Size(216, 494)
        Me.pnlMain2.TabIndex = 3
        '
        'pnlMain2Main
        '
        Me.pnlMain2Main.Controls.Add(Me.ListBox2)
        Me.pnlMain2Main.Controls.Add(Me.lblListbox2)
        Me.pnlMain2Main.Controls.Add(Me.pnlMain2MainOptions)
        Me.pnlMain2Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain2Main.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain2Main.Name = "pnlMain2Main"
        Me.pnlMain2Main.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain2Main.Size = New System.Drawing.Size(210, 388)
        Me.pnlMain2Main.TabIndex = 2
        '
        'ListBox2
        '
        Me.ListBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.ItemHeight = 16
        Me.ListBox2.Location = New System.Drawing.Point(2, 18)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(206, 348)
        Me.ListBox2.TabIndex = 25
        '
        'lblListbox2
        '
        Me.lblListbox2.BackColor = System.Drawing.Color.Ivory
        Me.lblListbox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblListbox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListbox2.Location = New System.Drawing.Point(2, 2)
        Me.lblListbox2.Name = "lblListbox2"
        Me.lblListbox2.Size = New System.Drawing.Size(206, 16)
        Me.lblListbox2.TabIndex = 24
        Me.lblListbox2.Text = "Macros"
        '
        'pnlMain2MainOptions
        '
        Me.pnlMain2MainOptions.Controls.Add(Me.rbHex)
        Me.pnlMain2MainOptions.Controls.Add(Me.rbDecimal)
        Me.pnlMain2MainOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain2MainOptions.Location = New System.Drawing.Point(2, 366)
        Me.pnlMain2MainOptions.Name = "pnlMain2MainOptions"
        Me.pnlMain2MainOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain2MainOptions.Size = New System.Drawing.Size(206, 20)
        Me.pnlMain2MainOptions.TabIndex = 26
        '
        'rbHex
        '
        Me.rbHex.Checked = True
        Me.rbHex.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbHex.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbHex.Location = New System.Drawing.Point(102, 2)
        Me.rbHex.Name = "rbHex"
        Me.rbHex.Size = New System.Drawing.Size(40, 16)
        Me.rbHex.TabIndex = 0
        Me.rbHex.TabStop = True
        Me.rbHex.Text = "Hex"
        Me.rbHex.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'rbDecimal
        '
        Me.rbDecimal.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbDecimal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDecimal.Location = New System.Drawing.Point(142, 2)
        Me.rbDecimal.Name = "rbDecimal"
        Me.rbDecimal.Size = New System.Drawing.Size(62, 16)
        Me.rbDecimal.TabIndex = 1
        Me.rbDecimal.Text = "Decimal"
        Me.rbDecimal.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'pnlMain2Meta
        '
        Me.pnlMain2Meta.Controls.Add(Me.btnEdit2)
        Me.pnlMain2Meta.Controls.Add(Me.txtMeta2)
        Me.pnlMain2Meta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain2Meta.Location = New System.Drawing.Point(2, 390)
        Me.pnlMain2Meta.Name = "pnlMain2Meta"
        Me.pnlMain2Meta.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain2Meta.Size = New System.Drawing.Size(210, 64)
        Me.pnlMain2Meta.TabIndex = 1
        '
        'btnEdit2
        '
        Me.btnEdit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit2.Enabled = False
        Me.btnEdit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit2.Image = CType(resources.GetObject("btnEdit2.Image"), System.Drawing.Image)
        Me.btnEdit2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit2.Location = New System.Drawing.Point(160, 44)
        Me.btnEdit2.Name = "btnEdit2"
        Me.btnEdit2.Size = New System.Drawing.Size(47, 20)
        Me.btnEdit2.TabIndex = 35
        Me.btnEdit2.Text = "Edit"
        Me.btnEdit2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMeta2
        '
        Me.txtMeta2.BackColor = System.Drawing.SystemColors.Control
        Me.txtMeta2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMeta2.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMeta2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeta2.Location = New System.Drawing.Point(2, 2)
        Me.txtMeta2.Multiline = True
        Me.txtMeta2.Name = "txtMeta2"
        Me.txtMeta2.ReadOnly = True
        Me.txtMeta2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMeta2.Size = New System.Drawing.Size(206, 42)
        Me.txtMeta2.TabIndex = 34
        '
        'pnlMain2Buttons
        '
        Me.pnlMain2Buttons.Controls.Add(Me.btnUp)
        Me.pnlMain2Buttons.Controls.Add(Me.btnDown)
        Me.pnlMain2Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain2Buttons.Location = New System.Drawing.Point(2, 454)
        Me.pnlMain2Buttons.Name = "pnlMain2Buttons"
        Me.pnlMain2Buttons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain2Buttons.Size = New System.Drawing.Size(210, 36)
        Me.pnlMain2Buttons.TabIndex = 0
        '
        'btnUp
        '
        Me.btnUp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnUp.Enabled = False
        Me.btnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Location = New System.Drawing.Point(76, 2)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(64, 32)
        Me.btnUp.TabIndex = 40
        Me.btnUp.Text = "Up"
        '
        'btnDown
        '
        Me.btnDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDown.Enabled = False
        Me.btnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Location = New System.Drawing.Point(140, 2)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(68, 32)
        Me.btnDown.TabIndex = 41
        Me.btnDown.Text = "Down"
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter2.Location = New System.Drawing.Point(442, 24)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(6, 494)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        '
        'pnlMain3
        '
        Me.pnlMain3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain3.Controls.Add(Me.pnlMain3Main)
        Me.pnlMain3.Controls.Add(Me.pnlMain3Top)
        Me.pnlMain3.Controls.Add(Me.pnlMain3Bottom)
        Me.pnlMain3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlMain3.Location = New System.Drawing.Point(448, 24)
        Me.pnlMain3.Name = "pnlMain3"
        Me.pnlMain3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain3.Size = New System.Drawing.Size(186, 494)
        Me.pnlMain3.TabIndex = 4
        '
        'pnlMain3Main
        '
        Me.pnlMain3Main.Controls.Add(Me.dbGridArgs)
        Me.pnlMain3Main.Controls.Add(Me.txtHelpText)
        Me.pnlMain3Main.Controls.Add(Me.lblListArgs)
        Me.pnlMain3Main.Controls.Add(Me.pnlMain3Buttons)
        Me.pnlMain3Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain3Main.Location = New System.Drawing.Point(2, 50)
        Me.pnlMain3Main.Name = "pnlMain3Main"
        Me.pnlMain3Main.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain3Main.Size = New System.Drawing.Size(180, 288)
        Me.pnlMain3Main.TabIndex = 2
        '
        'dbGridArgs
        '
        Me.dbGridArgs.ColumnInfo = "2,0,0,0,0,85,Columns:0{Width:82;Name:""Name"";Caption:""Name"";AllowResizing:False;Al" & _
            "lowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:67;Name:""Value"";Caption:""Value"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.dbGridArgs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dbGridArgs.Location = New System.Drawing.Point(2, 18)
        Me.dbGridArgs.Name = "dbGridArgs"
        Me.dbGridArgs.Rows.Count = 1
        Me.dbGridArgs.Rows.DefaultSize = 17
        Me.dbGridArgs.Size = New System.Drawing.Size(176, 162)
        Me.dbGridArgs.StyleInfo = resources.GetString("dbGridArgs.StyleInfo")
        Me.dbGridArgs.TabIndex = 34
        '
        'txtHelpText
        '
        Me.txtHelpText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelpText.Location = New System.Drawing.Point(2, 180)
        Me.txtHelpText.Multiline = True
        Me.txtHelpText.Name = "txtHelpText"
        Me.txtHelpText.ReadOnly = True
        Me.txtHelpText.Size = New System.Drawing.Size(176, 50)
        Me.txtHelpText.TabIndex = 32
        '
        'lblListArgs
        '
        Me.lblListArgs.BackColor = System.Drawing.Color.Ivory
        Me.lblListArgs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblListArgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListArgs.Location = New System.Drawing.Point(2, 2)
        Me.lblListArgs.Name = "lblListArgs"
        Me.lblListArgs.Size = New System.Drawing.Size(176, 16)
        Me.lblListArgs.TabIndex = 30
        Me.lblListArgs.Text = "Arguments"
        '
        'pnlMain3Buttons
        '
        Me.pnlMain3Buttons.Controls.Add(Me.btnRemove)
        Me.pnlMain3Buttons.Controls.Add(Me.btnAdd)
        Me.pnlMain3Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain3Buttons.Location = New System.Drawing.Point(2, 230)
        Me.pnlMain3Buttons.Name = "pnlMain3Buttons"
        Me.pnlMain3Buttons.Padding = New System.Windows.Forms.Padding(30, 2, 30, 2)
        Me.pnlMain3Buttons.Size = New System.Drawing.Size(176, 56)
        Me.pnlMain3Buttons.TabIndex = 33
        '
        'btnRemove
        '
        Me.btnRemove.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnRemove.Enabled = False
        Me.btnRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.Location = New System.Drawing.Point(30, 30)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(116, 24)
        Me.btnRemove.TabIndex = 14
        Me.btnRemove.Text = "-- Remove -->"
        '
        'btnAdd
        '
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAdd.Enabled = False
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(30, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(116, 26)
        Me.btnAdd.TabIndex = 13
        Me.btnAdd.Text = "<--- Add ---"
        '
        'pnlMain3Top
        '
        Me.pnlMain3Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain3Top.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain3Top.Name = "pnlMain3Top"
        Me.pnlMain3Top.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain3Top.Size = New System.Drawing.Size(180, 48)
        Me.pnlMain3Top.TabIndex = 1
        '
        'pnlMain3Bottom
        '
        Me.pnlMain3Bottom.Controls.Add(Me.btnSave)
        Me.pnlMain3Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain3Bottom.Location = New System.Drawing.Point(2, 338)
        Me.pnlMain3Bottom.Name = "pnlMain3Bottom"
        Me.pnlMain3Bottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain3Bottom.Size = New System.Drawing.Size(180, 152)
        Me.pnlMain3Bottom.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(40, 92)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 28)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save Changes"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3.Location = New System.Drawing.Point(634, 24)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 494)
        Me.Splitter3.TabIndex = 8
        Me.Splitter3.TabStop = False
        '
        'pnlMain4
        '
        Me.pnlMain4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain4.Controls.Add(Me.pnlMain4Main)
        Me.pnlMain4.Controls.Add(Me.pnlMain4Meta)
        Me.pnlMain4.Controls.Add(Me.pnlMain4Buttons)
        Me.pnlMain4.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlMain4.Location = New System.Drawing.Point(640, 24)
        Me.pnlMain4.Name = "pnlMain4"
        Me.pnlMain4.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain4.Size = New System.Drawing.Size(188, 494)
        Me.pnlMain4.TabIndex = 5
        '
        'pnlMain4Main
        '
        Me.pnlMain4Main.Controls.Add(Me.ListBox3)
        Me.pnlMain4Main.Controls.Add(Me.pnlMain4MainOptions)
        Me.pnlMain4Main.Controls.Add(Me.lblListbox3)
        Me.pnlMain4Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain4Main.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain4Main.Name = "pnlMain4Main"
        Me.pnlMain4Main.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain4Main.Size = New System.Drawing.Size(182, 392)
        Me.pnlMain4Main.TabIndex = 2
        '
        'ListBox3
        '
        Me.ListBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox3.HorizontalScrollbar = True
        Me.ListBox3.ItemHeight = 16
        Me.ListBox3.Location = New System.Drawing.Point(2, 18)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(178, 348)
        Me.ListBox3.TabIndex = 26
        '
        'pnlMain4MainOptions
        '
        Me.pnlMain4MainOptions.Controls.Add(Me.lblProtocol)
        Me.pnlMain4MainOptions.Controls.Add(Me.cboProtocol)
        Me.pnlMain4MainOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain4MainOptions.Location = New System.Drawing.Point(2, 366)
        Me.pnlMain4MainOptions.Name = "pnlMain4MainOptions"
        Me.pnlMain4MainOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain4MainOptions.Size = New System.Drawing.Size(178, 24)
        Me.pnlMain4MainOptions.TabIndex = 27
        '
        'lblProtocol
        '
        Me.lblProtocol.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblProtocol.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProtocol.Location = New System.Drawing.Point(64, 2)
        Me.lblProtocol.Name = "lblProtocol"
        Me.lblProtocol.Size = New System.Drawing.Size(44, 20)
        Me.lblProtocol.TabIndex = 30
        Me.lblProtocol.Text = "Protocol"
        Me.lblProtocol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboProtocol
        '
        Me.cboProtocol.Dock = System.Windows.Forms.DockStyle.Right
        Me.cboProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtocol.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProtocol.Location = New System.Drawing.Point(108, 2)
        Me.cboProtocol.Name = "cboProtocol"
        Me.cboProtocol.Size = New System.Drawing.Size(68, 20)
        Me.cboProtocol.TabIndex = 31
        '
        'lblListbox3
        '
        Me.lblListbox3.BackColor = System.Drawing.Color.Ivory
        Me.lblListbox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblListbox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListbox3.Location = New System.Drawing.Point(2, 2)
        Me.lblListbox3.Name = "lblListbox3"
        Me.lblListbox3.Size = New System.Drawing.Size(178, 16)
        Me.lblListbox3.TabIndex = 25
        Me.lblListbox3.Text = "All Macros"
        '
        'pnlMain4Meta
        '
        Me.pnlMain4Meta.Controls.Add(Me.txtMeta3)
        Me.pnlMain4Meta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain4Meta.Location = New System.Drawing.Point(2, 394)
        Me.pnlMain4Meta.Name = "pnlMain4Meta"
        Me.pnlMain4Meta.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain4Meta.Size = New System.Drawing.Size(182, 60)
        Me.pnlMain4Meta.TabIndex = 1
        '
        'txtMeta3
        '
        Me.txtMeta3.BackColor = System.Drawing.SystemColors.Control
        Me.txtMeta3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMeta3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMeta3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeta3.Location = New System.Drawing.Point(2, 2)
        Me.txtMeta3.Multiline = True
        Me.txtMeta3.Name = "txtMeta3"
        Me.txtMeta3.ReadOnly = True
        Me.txtMeta3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMeta3.Size = New System.Drawing.Size(178, 56)
        Me.txtMeta3.TabIndex = 35
        '
        'pnlMain4Buttons
        '
        Me.pnlMain4Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain4Buttons.Location = New System.Drawing.Point(2, 454)
        Me.pnlMain4Buttons.Name = "pnlMain4Buttons"
        Me.pnlMain4Buttons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain4Buttons.Size = New System.Drawing.Size(182, 36)
        Me.pnlMain4Buttons.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(220, 24)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 494)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'pnlMain1
        '
        Me.pnlMain1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain1.Controls.Add(Me.pnlMain1Main)
        Me.pnlMain1.Controls.Add(Me.pnlMain1Meta)
        Me.pnlMain1.Controls.Add(Me.pnlMain1Buttons)
        Me.pnlMain1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMain1.Location = New System.Drawing.Point(0, 24)
        Me.pnlMain1.Name = "pnlMain1"
        Me.pnlMain1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain1.Size = New System.Drawing.Size(220, 494)
        Me.pnlMain1.TabIndex = 2
        '
        'pnlMain1Main
        '
        Me.pnlMain1Main.Controls.Add(Me.Listbox1)
        Me.pnlMain1Main.Controls.Add(Me.lblListbox1)
        Me.pnlMain1Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain1Main.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain1Main.Name = "pnlMain1Main"
        Me.pnlMain1Main.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain1Main.Size = New System.Drawing.Size(214, 388)
        Me.pnlMain1Main.TabIndex = 47
        '
        'Listbox1
        '
        Me.Listbox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Listbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Listbox1.HorizontalScrollbar = True
        Me.Listbox1.ItemHeight = 16
        Me.Listbox1.Location = New System.Drawing.Point(2, 18)
        Me.Listbox1.Name = "Listbox1"
        Me.Listbox1.Size = New System.Drawing.Size(210, 368)
        Me.Listbox1.TabIndex = 42
        '
        'lblListbox1
        '
        Me.lblListbox1.BackColor = System.Drawing.Color.Ivory
        Me.lblListbox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblListbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListbox1.Location = New System.Drawing.Point(2, 2)
        Me.lblListbox1.Name = "lblListbox1"
        Me.lblListbox1.Size = New System.Drawing.Size(210, 16)
        Me.lblListbox1.TabIndex = 41
        Me.lblListbox1.Text = "Groups"
        '
        'pnlMain1Meta
        '
        Me.pnlMain1Meta.Controls.Add(Me.btnEdit1)
        Me.pnlMain1Meta.Controls.Add(Me.txtMeta1)
        Me.pnlMain1Meta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain1Meta.Location = New System.Drawing.Point(2, 390)
        Me.pnlMain1Meta.Name = "pnlMain1Meta"
        Me.pnlMain1Meta.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain1Meta.Size = New System.Drawing.Size(214, 64)
        Me.pnlMain1Meta.TabIndex = 46
        '
        'btnEdit1
        '
        Me.btnEdit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit1.Enabled = False
        Me.btnEdit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit1.Image = CType(resources.GetObject("btnEdit1.Image"), System.Drawing.Image)
        Me.btnEdit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit1.Location = New System.Drawing.Point(168, 44)
        Me.btnEdit1.Name = "btnEdit1"
        Me.btnEdit1.Size = New System.Drawing.Size(44, 20)
        Me.btnEdit1.TabIndex = 46
        Me.btnEdit1.Text = "Edit"
        Me.btnEdit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMeta1
        '
        Me.txtMeta1.BackColor = System.Drawing.SystemColors.Control
        Me.txtMeta1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMeta1.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMeta1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeta1.Location = New System.Drawing.Point(2, 2)
        Me.txtMeta1.Multiline = True
        Me.txtMeta1.Name = "txtMeta1"
        Me.txtMeta1.ReadOnly = True
        Me.txtMeta1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMeta1.Size = New System.Drawing.Size(210, 42)
        Me.txtMeta1.TabIndex = 43
        '
        'pnlMain1Buttons
        '
        Me.pnlMain1Buttons.Controls.Add(Me.btnCopy)
        Me.pnlMain1Buttons.Controls.Add(Me.btnNew)
        Me.pnlMain1Buttons.Controls.Add(Me.btnDelete)
        Me.pnlMain1Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain1Buttons.Location = New System.Drawing.Point(2, 454)
        Me.pnlMain1Buttons.Name = "pnlMain1Buttons"
        Me.pnlMain1Buttons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain1Buttons.Size = New System.Drawing.Size(214, 36)
        Me.pnlMain1Buttons.TabIndex = 45
        '
        'btnCopy
        '
        Me.btnCopy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCopy.Enabled = False
        Me.btnCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Location = New System.Drawing.Point(56, 2)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(88, 32)
        Me.btnCopy.TabIndex = 46
        Me.btnCopy.Text = "Copy"
        '
        'btnNew
        '
        Me.btnNew.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.Location = New System.Drawing.Point(2, 2)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(54, 32)
        Me.btnNew.TabIndex = 45
        Me.btnNew.Text = "New"
        Me.btnNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDelete
        '
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDelete.Enabled = False
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(144, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 32)
        Me.btnDelete.TabIndex = 47
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlMacroEditOptions)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTop.Size = New System.Drawing.Size(828, 24)
        Me.pnlTop.TabIndex = 0
        '
        'pnlMacroEditOptions
        '
        Me.pnlMacroEditOptions.Controls.Add(Me.rbGroups)
        Me.pnlMacroEditOptions.Controls.Add(Me.rbMacros)
        Me.pnlMacroEditOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMacroEditOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMacroEditOptions.Location = New System.Drawing.Point(2, 2)
        Me.pnlMacroEditOptions.Name = "pnlMacroEditOptions"
        Me.pnlMacroEditOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMacroEditOptions.Size = New System.Drawing.Size(192, 20)
        Me.pnlMacroEditOptions.TabIndex = 1
        '
        'rbGroups
        '
        Me.rbGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbGroups.ForeColor = System.Drawing.Color.SeaGreen
        Me.rbGroups.Location = New System.Drawing.Point(4, 4)
        Me.rbGroups.Name = "rbGroups"
        Me.rbGroups.Size = New System.Drawing.Size(88, 16)
        Me.rbGroups.TabIndex = 2
        Me.rbGroups.Text = "Edit Groups"
        '
        'rbMacros
        '
        Me.rbMacros.Checked = True
        Me.rbMacros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMacros.ForeColor = System.Drawing.Color.SeaGreen
        Me.rbMacros.Location = New System.Drawing.Point(92, 4)
        Me.rbMacros.Name = "rbMacros"
        Me.rbMacros.Size = New System.Drawing.Size(88, 16)
        Me.rbMacros.TabIndex = 1
        Me.rbMacros.TabStop = True
        Me.rbMacros.Text = "Edit Macros"
        '
        'frmMacros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(836, 544)
        Me.Controls.Add(Me.tabMacros)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMacros"
        Me.Text = "Group/Macro Editor and Performance Monitor"
        Me.tabMacros.ResumeLayout(False)
        Me.tabPerfMon.ResumeLayout(False)
        Me.pnlPerfGraph.ResumeLayout(False)
        Me.pnlGraphBottom.ResumeLayout(False)
        Me.pnlSendRcv.ResumeLayout(False)
        Me.pnlSendRcvOptions.ResumeLayout(False)
        Me.pnlSendRcvOptionsLeft.ResumeLayout(False)
        Me.pnlSendRcvOptionsLeft.PerformLayout()
        Me.pnlSendRcvLabel.ResumeLayout(False)
        Me.pnlPerfLeft.ResumeLayout(False)
        Me.pnlPerfCommands.ResumeLayout(False)
        Me.pnlPerfSend.ResumeLayout(False)
        Me.pnlPerfMacros.ResumeLayout(False)
        Me.pnlPerfGroups.ResumeLayout(False)
        Me.pnlPerfMPT.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEditor.ResumeLayout(False)
        Me.pnlMain2.ResumeLayout(False)
        Me.pnlMain2Main.ResumeLayout(False)
        Me.pnlMain2MainOptions.ResumeLayout(False)
        Me.pnlMain2Meta.ResumeLayout(False)
        Me.pnlMain2Meta.PerformLayout()
        Me.pnlMain2Buttons.ResumeLayout(False)
        Me.pnlMain3.ResumeLayout(False)
        Me.pnlMain3Main.ResumeLayout(False)
        Me.pnlMain3Main.PerformLayout()
        CType(Me.dbGridArgs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain3Buttons.ResumeLayout(False)
        Me.pnlMain3Bottom.ResumeLayout(False)
        Me.pnlMain4.ResumeLayout(False)
        Me.pnlMain4Main.ResumeLayout(False)
        Me.pnlMain4MainOptions.ResumeLayout(False)
        Me.pnlMain4Meta.ResumeLayout(False)
        Me.pnlMain4Meta.PerformLayout()
        Me.pnlMain1.ResumeLayout(False)
        Me.pnlMain1Main.ResumeLayout(False)
        Me.pnlMain1Meta.ResumeLayout(False)
        Me.pnlMain1Meta.PerformLayout()
        Me.pnlMain1Buttons.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMacroEditOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
