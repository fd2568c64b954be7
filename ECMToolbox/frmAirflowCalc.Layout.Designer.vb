Imports ECM_Toolbox.sendNetworldCommand

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAirflowCalc))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Information")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Session Steps")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Session", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlHelp = New System.Windows.Forms.Panel
        Me.HelpViewer1 = New ECMHelp.ZALVOLOR.Airflow.HelpViewer
        Me.pnlMotorControls = New System.Windows.Forms.Panel
        Me.lbl2P3Emulation = New System.Windows.Forms.Label
        Me.cmdFreeze = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cfnMtrOpPoint = New Controls_UIObjects.CFNumericControl
        Me.lblMotorType = New System.Windows.Forms.Label
        Me.grpActiveConstants = New System.Windows.Forms.GroupBox
        Me.ActiveConstants = New Controls_Configuration.A_Constants
        Me.ActiveConstants2 = New Controls_Configuration.A_Constants_CCFM2
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmdCaptureData = New System.Windows.Forms.Button
        Me.cmdStartStop = New System.Windows.Forms.Button
        Me.lblMotorControls = New System.Windows.Forms.Label
        Me._afPasteBtn = New System.Windows.Forms.Button
        Me._afCopyBtn = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlGraph = New System.Windows.Forms.Panel
        Me.ZALVOLORSplitter = New Controls_UIObjects.ZALVOLOR.Controls.ZALVOLORSplitter
        Me.pnlForTabs = New System.Windows.Forms.Panel
        Me.tabSession = New System.Windows.Forms.TabControl
        Me.SessionView = New System.Windows.Forms.TabPage
        Me.tvSession = New System.Windows.Forms.TreeView
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.SessionInfo = New System.Windows.Forms.TabPage
        Me.cboAlgoVer = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboHorsepower = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblReq2 = New System.Windows.Forms.Label
        Me.cboNameplateVoltage = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblReq4 = New System.Windows.Forms.Label
        Me.cboMotorProductType = New System.Windows.Forms.ComboBox
        Me.lblMotorProductType = New System.Windows.Forms.Label
        Me.cboCutbackSlope = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtCutbackSpeed = New System.Windows.Forms.TextBox
        Me.lblReq3 = New System.Windows.Forms.Label
        Me.lblReq1 = New System.Windows.Forms.Label
        Me.lblRequiredFields = New System.Windows.Forms.Label
        Me.btnKfix = New System.Windows.Forms.Button
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtMotorModel = New System.Windows.Forms.TextBox
        Me.txtBlowerID = New System.Windows.Forms.TextBox
        Me.txtVoltage = New System.Windows.Forms.TextBox
        Me.cboRotation = New System.Windows.Forms.ComboBox
        Me.txtSystemID = New System.Windows.Forms.TextBox
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOutletDuct = New System.Windows.Forms.TextBox
        Me.txtBlowerChar = New System.Windows.Forms.TextBox
        Me.txtWheel = New System.Windows.Forms.TextBox
        Me.txtBlowerScroll = New System.Windows.Forms.TextBox
        Me.GridData = New System.Windows.Forms.TabPage
        Me.PanelGrid = New System.Windows.Forms.Panel
        Me.grdECMData = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.PanelSessionInfo = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txtMaxAirflow = New System.Windows.Forms.TextBox
        Me.lblMaxCFM = New System.Windows.Forms.Label
        Me._demandUnitsGrp = New System.Windows.Forms.GroupBox
        Me._dmndMetricOpt = New System.Windows.Forms.RadioButton
        Me._dmndEngOpt = New System.Windows.Forms.RadioButton
        Me.lblSessionInfo = New System.Windows.Forms.Label
        Me.lblSessionStep = New System.Windows.Forms.Label
        Me.PanelCalcConstants = New System.Windows.Forms.Panel
        Me.cmdNextStep = New System.Windows.Forms.Button
        Me.cmdPreviousStep = New System.Windows.Forms.Button
        Me.grpCalcData = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me._maxAirflowCopyTxt = New System.Windows.Forms.TextBox
        Me._maxAirflowCopyLbl = New System.Windows.Forms.Label
        Me.CalcConstants = New Controls_Configuration.A_Constants
        Me.CalcConstants2 = New Controls_Configuration.A_Constants_CCFM2
        Me.cmdAnalyzePoints = New System.Windows.Forms.Button
        Me.cmdCopyToActive = New System.Windows.Forms.Button
        Me.cboOptMethod = New System.Windows.Forms.ComboBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.txtCalcError = New System.Windows.Forms.TextBox
        Me.lblError = New System.Windows.Forms.Label
        Me.cmdAutoFit = New System.Windows.Forms.Button
        Me.lblCopyFrom = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlHelp.SuspendLayout()
        Me.pnlMotorControls.SuspendLayout()
        Me.grpActiveConstants.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlForTabs.SuspendLayout()
        Me.tabSession.SuspendLayout()
        Me.SessionView.SuspendLayout()
        Me.SessionInfo.SuspendLayout()
        Me.GridData.SuspendLayout()
        Me.PanelGrid.SuspendLayout()
        CType(Me.grdECMData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSessionInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me._demandUnitsGrp.SuspendLayout()
        Me.PanelCalcConstants.SuspendLayout()
        Me.grpCalcData.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBottom.Controls.Add(Me.pnlHelp)
        Me.pnlBottom.Controls.Add(Me.pnlMotorControls)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HelpViewer1.SetHelpType(Me.pnlBottom, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 504)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(930, 225)
        Me.pnlBottom.TabIndex = 0
        '
        'pnlHelp
        '
        Me.pnlHelp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHelp.Controls.Add(Me.HelpViewer1)
        Me.pnlHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpViewer1.SetHelpType(Me.pnlHelp, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlHelp.Location = New System.Drawing.Point(500, 0)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(426, 221)
        Me.pnlHelp.TabIndex = 1
        '
        'HelpViewer1
        '
        Me.HelpViewer1.BackColor = System.Drawing.SystemColors.Window
        Me.HelpViewer1.CustomHelpPath = Nothing
        Me.HelpViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpViewer1.EditStandardHelp = True
        Me.HelpViewer1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.HelpViewer1.HelpBackground = System.Drawing.SystemColors.Window
        Me.HelpViewer1.Location = New System.Drawing.Point(0, 0)
        Me.HelpViewer1.Name = "HelpViewer1"
        Me.HelpViewer1.Size = New System.Drawing.Size(422, 217)
        Me.HelpViewer1.StandardHelpPath = Nothing
        Me.HelpViewer1.TabIndex = 0
        '
        'pnlMotorControls
        '
        Me.pnlMotorControls.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMotorControls.Controls.Add(Me.lbl2P3Emulation)
        Me.pnlMotorControls.Controls.Add(Me.cmdFreeze)
        Me.pnlMotorControls.Controls.Add(Me.cfnMtrOpPoint)
        Me.pnlMotorControls.Controls.Add(Me.lblMotorType)
        Me.pnlMotorControls.Controls.Add(Me.grpActiveConstants)
        Me.pnlMotorControls.Controls.Add(Me.PictureBox1)
        Me.pnlMotorControls.Controls.Add(Me.cmdCaptureData)
        Me.pnlMotorControls.Controls.Add(Me.cmdStartStop)
        Me.pnlMotorControls.Controls.Add(Me.lblMotorControls)
        Me.pnlMotorControls.Dock = System.Windows.Forms.DockStyle.Left
        Me.HelpViewer1.SetHelpType(Me.pnlMotorControls, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlMotorControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlMotorControls.Name = "pnlMotorControls"
        Me.pnlMotorControls.Size = New System.Drawing.Size(500, 221)
        Me.pnlMotorControls.TabIndex = 0
        '
        'lbl2P3Emulation
        '
        Me.lbl2P3Emulation.AutoSize = True
        Me.HelpViewer1.SetHelpType(Me.lbl2P3Emulation, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lbl2P3Emulation.Location = New System.Drawing.Point(162, 132)
        Me.lbl2P3Emulation.Name = "lbl2P3Emulation"
        Me.lbl2P3Emulation.Size = New System.Drawing.Size(71, 13)
        Me.lbl2P3Emulation.TabIndex = 8
        Me.lbl2P3Emulation.Text = "2.3 Emulation"
        Me.lbl2P3Emulation.Visible = False
        '
        'cmdFreeze
        '
        Me.cmdFreeze.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFreeze.Enabled = False
        Me.cmdFreeze.ForeColor = System.Drawing.Color.Black
        Me.HelpViewer1.SetHelpID(Me.cmdFreeze, "SessionStartMotorControl")
        Me.HelpViewer1.SetHelpType(Me.cmdFreeze, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdFreeze.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFreeze.ImageIndex = 3
        Me.cmdFreeze.ImageList = Me.ImageList1
        Me.cmdFreeze.Location = New System.Drawing.Point(368, 124)
        Me.cmdFreeze.Name = "cmdFreeze"
        Me.cmdFreeze.Size = New System.Drawing.Size(126, 30)
        Me.cmdFreeze.TabIndex = 7
        Me.cmdFreeze.Tag = "1"
        Me.cmdFreeze.Text = "Enter Freeze Mode"
        Me.cmdFreeze.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFreeze.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        '
        'cfnMtrOpPoint
        '
        Me.cfnMtrOpPoint.CurrentValue = 0
        Me.HelpViewer1.SetHelpID(Me.cfnMtrOpPoint, "SessionMtrOpPointControl")
        Me.HelpViewer1.SetHelpType(Me.cfnMtrOpPoint, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cfnMtrOpPoint.LabelText = "Lbl Txt Here"
        Me.cfnMtrOpPoint.Location = New System.Drawing.Point(162, 150)
        Me.cfnMtrOpPoint.MaxValue = 100
        Me.cfnMtrOpPoint.MinValue = 0
        Me.cfnMtrOpPoint.Name = "cfnMtrOpPoint"
        Me.cfnMtrOpPoint.NewValue = 0
        Me.cfnMtrOpPoint.Precision = 2
        Me.cfnMtrOpPoint.ReportingInterval = 750
        Me.cfnMtrOpPoint.Size = New System.Drawing.Size(172, 64)
        Me.cfnMtrOpPoint.TabIndex = 5
        Me.cfnMtrOpPoint.UpdateValueInEventHandler = False
        Me.cfnMtrOpPoint.Value = 0
        '
        'lblMotorType
        '
        Me.HelpViewer1.SetHelpType(Me.lblMotorType, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblMotorType.Location = New System.Drawing.Point(20, 132)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 6
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpActiveConstants
        '
        Me.grpActiveConstants.Controls.Add(Me.ActiveConstants)
        Me.grpActiveConstants.Controls.Add(Me.ActiveConstants2)
        Me.HelpViewer1.SetHelpType(Me.grpActiveConstants, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.grpActiveConstants.Location = New System.Drawing.Point(144, 3)
        Me.grpActiveConstants.Name = "grpActiveConstants"
        Me.grpActiveConstants.Size = New System.Drawing.Size(220, 121)
        Me.grpActiveConstants.TabIndex = 1
        Me.grpActiveConstants.TabStop = False
        Me.grpActiveConstants.Text = "Active Constants"
        '
        'ActiveConstants
        '
        Me.ActiveConstants.ConstantA1 = 2
        Me.ActiveConstants.ConstantA2 = 1
        Me.ActiveConstants.ConstantA3 = 0.001!
        Me.ActiveConstants.ConstantA4 = 1.99!
        Me.ActiveConstants.ctlEnabled = False
        Me.HelpViewer1.SetHelpID(Me.ActiveConstants, "SessionActiveConstantsControl")
        Me.HelpViewer1.SetHelpType(Me.ActiveConstants, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.ActiveConstants.Location = New System.Drawing.Point(12, 19)
        Me.ActiveConstants.Name = "ActiveConstants"
        Me.ActiveConstants.ProductType = ECM_Objects.UserMemory.ProductTypes.VSP
        Me.ActiveConstants.Size = New System.Drawing.Size(c_read_timeout, 52)
        Me.ActiveConstants.TabIndex = 0
        '
        'ActiveConstants2
        '
        Me.ActiveConstants2.ConstantA0 = 0
        Me.ActiveConstants2.ConstantA1 = 0
        Me.ActiveConstants2.ConstantA2 = 0
        Me.ActiveConstants2.ConstantA3 = 0
        Me.ActiveConstants2.ConstantA4 = 0
        Me.ActiveConstants2.ConstantA5 = 0
        Me.ActiveConstants2.ConstantA6 = 0
        Me.ActiveConstants2.ctlEnabled = False
        Me.HelpViewer1.SetHelpType(Me.ActiveConstants2, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.ActiveConstants2.Location = New System.Drawing.Point(12, 12)
        Me.ActiveConstants2.Name = "ActiveConstants2"
        Me.ActiveConstants2.Size = New System.Drawing.Size(c_read_timeout, 109)
        Me.ActiveConstants2.TabIndex = 0
        Me.ActiveConstants2.Visible = False
        '
        'PictureBox1
        '
        Me.HelpViewer1.SetHelpType(Me.PictureBox1, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'cmdCaptureData
        '
        Me.HelpViewer1.SetHelpID(Me.cmdCaptureData, "SessionCaptureDataControl")
        Me.HelpViewer1.SetHelpType(Me.cmdCaptureData, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdCaptureData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCaptureData.ImageIndex = 2
        Me.cmdCaptureData.ImageList = Me.ImageList1
        Me.cmdCaptureData.Location = New System.Drawing.Point(368, 60)
        Me.cmdCaptureData.Name = "cmdCaptureData"
        Me.cmdCaptureData.Size = New System.Drawing.Size(96, 30)
        Me.cmdCaptureData.TabIndex = 1
        Me.cmdCaptureData.Text = "Capture Data"
        Me.cmdCaptureData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdStartStop
        '
        Me.cmdStartStop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStartStop.ForeColor = System.Drawing.Color.Black
        Me.HelpViewer1.SetHelpID(Me.cmdStartStop, "SessionStartMotorControl")
        Me.HelpViewer1.SetHelpType(Me.cmdStartStop, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdStartStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStartStop.ImageIndex = 0
        Me.cmdStartStop.ImageList = Me.ImageList1
        Me.cmdStartStop.Location = New System.Drawing.Point(368, 92)
        Me.cmdStartStop.Name = "cmdStartStop"
        Me.cmdStartStop.Size = New System.Drawing.Size(96, 30)
        Me.cmdStartStop.TabIndex = 2
        Me.cmdStartStop.Tag = "1"
        Me.cmdStartStop.Text = "Start Motor"
        Me.cmdStartStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStartStop.UseVisualStyleBackColor = False
        '
        'lblMotorControls
        '
        Me.lblMotorControls.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblMotorControls, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblMotorControls.Location = New System.Drawing.Point(4, 12)
        Me.lblMotorControls.Name = "lblMotorControls"
        Me.lblMotorControls.Size = New System.Drawing.Size(120, 12)
        Me.lblMotorControls.TabIndex = 0
        Me.lblMotorControls.Text = "Motor Controls/Status"
        '
        '_afPasteBtn
        '
        Me._afPasteBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpViewer1.SetHelpType(Me._afPasteBtn, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._afPasteBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._afPasteBtn.Location = New System.Drawing.Point(366, 76)
        Me._afPasteBtn.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me._afPasteBtn.Name = "_afPasteBtn"
        Me._afPasteBtn.Size = New System.Drawing.Size(127, 30)
        Me._afPasteBtn.TabIndex = 9
        Me._afPasteBtn.Text = "Paste from Clipboard"
        Me._afPasteBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._afPasteBtn.UseVisualStyleBackColor = True
        '
        '_afCopyBtn
        '
        Me._afCopyBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpViewer1.SetHelpType(Me._afCopyBtn, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._afCopyBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._afCopyBtn.Location = New System.Drawing.Point(366, 43)
        Me._afCopyBtn.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me._afCopyBtn.Name = "_afCopyBtn"
        Me._afCopyBtn.Size = New System.Drawing.Size(127, 30)
        Me._afCopyBtn.TabIndex = 8
        Me._afCopyBtn.Text = "Copy to Clipboard"
        Me._afCopyBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._afCopyBtn.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlGraph)
        Me.pnlTop.Controls.Add(Me.ZALVOLORSplitter)
        Me.pnlTop.Controls.Add(Me.pnlForTabs)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpViewer1.SetHelpType(Me.pnlTop, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(930, 504)
        Me.pnlTop.TabIndex = 1
        '
        'pnlGraph
        '
        Me.pnlGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpViewer1.SetHelpType(Me.pnlGraph, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlGraph.Location = New System.Drawing.Point(537, 0)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(393, 504)
        Me.pnlGraph.TabIndex = 2
        '
        'ZALVOLORSplitter
        '
        Me.ZALVOLORSplitter.BackColor = System.Drawing.SystemColors.Control
        Me.ZALVOLORSplitter.BorderStyle3D = System.Windows.Forms.Border3DStyle.Adjust
        Me.ZALVOLORSplitter.ControlToHide = Me.pnlForTabs
        Me.ZALVOLORSplitter.ExpandParentForm = False
        Me.HelpViewer1.SetHelpType(Me.ZALVOLORSplitter, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.ZALVOLORSplitter.Location = New System.Drawing.Point(529, 0)
        Me.ZALVOLORSplitter.Name = "ZALVOLORSplitter"
        Me.ZALVOLORSplitter.TabIndex = 4
        Me.ZALVOLORSplitter.TabStop = False
        '
        'pnlForTabs
        '
        Me.pnlForTabs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlForTabs.Controls.Add(Me.tabSession)
        Me.pnlForTabs.Dock = System.Windows.Forms.DockStyle.Left
        Me.HelpViewer1.SetHelpType(Me.pnlForTabs, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.pnlForTabs.Location = New System.Drawing.Point(0, 0)
        Me.pnlForTabs.Name = "pnlForTabs"
        Me.pnlForTabs.Size = New System.Drawing.Size(529, 504)
        Me.pnlForTabs.TabIndex = 0
        '
        'tabSession
        '
        Me.tabSession.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tabSession.Controls.Add(Me.SessionView)
        Me.tabSession.Controls.Add(Me.SessionInfo)
        Me.tabSession.Controls.Add(Me.GridData)
        Me.tabSession.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSession.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.tabSession, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.tabSession.Location = New System.Drawing.Point(0, 0)
        Me.tabSession.Multiline = True
        Me.tabSession.Name = "tabSession"
        Me.tabSession.SelectedIndex = 0
        Me.tabSession.Size = New System.Drawing.Size(525, 500)
        Me.tabSession.TabIndex = 0
        '
        'SessionView
        '
        Me.SessionView.Controls.Add(Me.tvSession)
        Me.HelpViewer1.SetHelpType(Me.SessionView, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.SessionView.Location = New System.Drawing.Point(25, 4)
        Me.SessionView.Name = "SessionView"
        Me.SessionView.Size = New System.Drawing.Size(496, 492)
        Me.SessionView.TabIndex = 2
        Me.SessionView.Text = "Session View"
        '
        'tvSession
        '
        Me.tvSession.ContextMenu = Me.ContextMenu1
        Me.tvSession.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSession.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.tvSession, "SessionTreeviewControl")
        Me.HelpViewer1.SetHelpType(Me.tvSession, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.tvSession.Location = New System.Drawing.Point(0, 0)
        Me.tvSession.Name = "tvSession"
        TreeNode1.Name = ""
        TreeNode1.Text = "Information"
        TreeNode2.Name = ""
        TreeNode2.Text = "Session Steps"
        TreeNode3.Name = ""
        TreeNode3.Text = "Session"
        Me.tvSession.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.tvSession.Size = New System.Drawing.Size(496, 492)
        Me.tvSession.TabIndex = 1
        '
        'SessionInfo
        '
        Me.SessionInfo.Controls.Add(Me.cboAlgoVer)
        Me.SessionInfo.Controls.Add(Me.Label18)
        Me.SessionInfo.Controls.Add(Me.Label9)
        Me.SessionInfo.Controls.Add(Me.cboHorsepower)
        Me.SessionInfo.Controls.Add(Me.Label17)
        Me.SessionInfo.Controls.Add(Me.lblReq2)
        Me.SessionInfo.Controls.Add(Me.cboNameplateVoltage)
        Me.SessionInfo.Controls.Add(Me.Label16)
        Me.SessionInfo.Controls.Add(Me.lblReq4)
        Me.SessionInfo.Controls.Add(Me.cboMotorProductType)
        Me.SessionInfo.Controls.Add(Me.lblMotorProductType)
        Me.SessionInfo.Controls.Add(Me.cboCutbackSlope)
        Me.SessionInfo.Controls.Add(Me.Label13)
        Me.SessionInfo.Controls.Add(Me.Label15)
        Me.SessionInfo.Controls.Add(Me.txtCutbackSpeed)
        Me.SessionInfo.Controls.Add(Me.lblReq3)
        Me.SessionInfo.Controls.Add(Me.lblReq1)
        Me.SessionInfo.Controls.Add(Me.lblRequiredFields)
        Me.SessionInfo.Controls.Add(Me.btnKfix)
        Me.SessionInfo.Controls.Add(Me.txtDescription)
        Me.SessionInfo.Controls.Add(Me.Label14)
        Me.SessionInfo.Controls.Add(Me.txtMotorModel)
        Me.SessionInfo.Controls.Add(Me.txtBlowerID)
        Me.SessionInfo.Controls.Add(Me.txtVoltage)
        Me.SessionInfo.Controls.Add(Me.cboRotation)
        Me.SessionInfo.Controls.Add(Me.txtSystemID)
        Me.SessionInfo.Controls.Add(Me.txtSerialNumber)
        Me.SessionInfo.Controls.Add(Me.txtName)
        Me.SessionInfo.Controls.Add(Me.Label12)
        Me.SessionInfo.Controls.Add(Me.Label11)
        Me.SessionInfo.Controls.Add(Me.Label10)
        Me.SessionInfo.Controls.Add(Me.Label8)
        Me.SessionInfo.Controls.Add(Me.Label7)
        Me.SessionInfo.Controls.Add(Me.Label6)
        Me.SessionInfo.Controls.Add(Me.Label5)
        Me.SessionInfo.Controls.Add(Me.Label4)
        Me.SessionInfo.Controls.Add(Me.Label3)
        Me.SessionInfo.Controls.Add(Me.Label2)
        Me.SessionInfo.Controls.Add(Me.Label1)
        Me.SessionInfo.Controls.Add(Me.txtOutletDuct)
        Me.SessionInfo.Controls.Add(Me.txtBlowerChar)
        Me.SessionInfo.Controls.Add(Me.txtWheel)
        Me.SessionInfo.Controls.Add(Me.txtBlowerScroll)
        Me.HelpViewer1.SetHelpType(Me.SessionInfo, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.SessionInfo.Location = New System.Drawing.Point(25, 4)
        Me.SessionInfo.Name = "SessionInfo"
        Me.SessionInfo.Size = New System.Drawing.Size(496, 492)
        Me.SessionInfo.TabIndex = 0
        Me.SessionInfo.Text = "Session Info"
        '
        'cboAlgoVer
        '
        Me.cboAlgoVer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlgoVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cboAlgoVer, "SessionDirOfRotControl")
        Me.HelpViewer1.SetHelpType(Me.cboAlgoVer, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboAlgoVer.Items.AddRange(New Object() {"1"})
        Me.cboAlgoVer.Location = New System.Drawing.Point(180, 331)
        Me.cboAlgoVer.Name = "cboAlgoVer"
        Me.cboAlgoVer.Size = New System.Drawing.Size(192, 21)
        Me.cboAlgoVer.TabIndex = 43
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label18, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label18.Location = New System.Drawing.Point(44, 333)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(132, 16)
        Me.Label18.TabIndex = 44
        Me.Label18.Text = "Algorithm Version"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label9, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label9.Location = New System.Drawing.Point(44, 231)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Horsepower:"
        '
        'cboHorsepower
        '
        Me.cboHorsepower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHorsepower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cboHorsepower, "SessionHorsepowerControl")
        Me.HelpViewer1.SetHelpType(Me.cboHorsepower, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboHorsepower.Location = New System.Drawing.Point(180, 227)
        Me.cboHorsepower.Name = "cboHorsepower"
        Me.cboHorsepower.Size = New System.Drawing.Size(192, 21)
        Me.cboHorsepower.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label17, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label17.Location = New System.Drawing.Point(376, 210)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 12)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "*"
        '
        'lblReq2
        '
        Me.lblReq2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblReq2, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblReq2.Location = New System.Drawing.Point(376, 231)
        Me.lblReq2.Name = "lblReq2"
        Me.lblReq2.Size = New System.Drawing.Size(12, 12)
        Me.lblReq2.TabIndex = 31
        Me.lblReq2.Text = "*"
        '
        'cboNameplateVoltage
        '
        Me.cboNameplateVoltage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNameplateVoltage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cboNameplateVoltage, "SessionHorsepowerControl")
        Me.HelpViewer1.SetHelpType(Me.cboNameplateVoltage, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboNameplateVoltage.Location = New System.Drawing.Point(180, 207)
        Me.cboNameplateVoltage.Name = "cboNameplateVoltage"
        Me.cboNameplateVoltage.Size = New System.Drawing.Size(192, 21)
        Me.cboNameplateVoltage.TabIndex = 41
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label16, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label16.Location = New System.Drawing.Point(44, 210)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(132, 16)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Nameplate Voltage:"
        '
        'lblReq4
        '
        Me.lblReq4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblReq4, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblReq4.Location = New System.Drawing.Point(376, 169)
        Me.lblReq4.Name = "lblReq4"
        Me.lblReq4.Size = New System.Drawing.Size(12, 12)
        Me.lblReq4.TabIndex = 39
        Me.lblReq4.Text = "*"
        '
        'cboMotorProductType
        '
        Me.cboMotorProductType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotorProductType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.cboMotorProductType, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboMotorProductType.Location = New System.Drawing.Point(180, 166)
        Me.cboMotorProductType.Name = "cboMotorProductType"
        Me.cboMotorProductType.Size = New System.Drawing.Size(192, 21)
        Me.cboMotorProductType.TabIndex = 37
        '
        'lblMotorProductType
        '
        Me.lblMotorProductType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblMotorProductType, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblMotorProductType.Location = New System.Drawing.Point(44, 171)
        Me.lblMotorProductType.Name = "lblMotorProductType"
        Me.lblMotorProductType.Size = New System.Drawing.Size(132, 16)
        Me.lblMotorProductType.TabIndex = 38
        Me.lblMotorProductType.Text = "Motor Product Type:"
        '
        'cboCutbackSlope
        '
        Me.cboCutbackSlope.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCutbackSlope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cboCutbackSlope, "SessionCutbackSpeedSlopeControl")
        Me.HelpViewer1.SetHelpType(Me.cboCutbackSlope, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboCutbackSlope.Items.AddRange(New Object() {"0.05%", "0.10%", "0.15%", "0.2%", "0.25%", "0.30%", "0.35%", "0.4%", "0.45%", "0.50%", "0.55%", "0.6%", "0.8%", "1.0%", "1.2%", "1.4%", "1.6%", "1.8%", "2.0%", "2.2%", "2.4%", "2.6%", "2.8%", "100%"})
        Me.cboCutbackSlope.Location = New System.Drawing.Point(180, 290)
        Me.cboCutbackSlope.Name = "cboCutbackSlope"
        Me.cboCutbackSlope.Size = New System.Drawing.Size(192, 21)
        Me.cboCutbackSlope.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label13, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label13.Location = New System.Drawing.Point(44, 290)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 16)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Cutback Slope:"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label15, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label15.Location = New System.Drawing.Point(44, 270)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(132, 16)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Cutback Speed:"
        '
        'txtCutbackSpeed
        '
        Me.txtCutbackSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtCutbackSpeed, "SessionCutbackSpeedControl")
        Me.HelpViewer1.SetHelpType(Me.txtCutbackSpeed, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtCutbackSpeed.Location = New System.Drawing.Point(180, 270)
        Me.txtCutbackSpeed.Name = "txtCutbackSpeed"
        Me.txtCutbackSpeed.Size = New System.Drawing.Size(192, 20)
        Me.txtCutbackSpeed.TabIndex = 11
        Me.txtCutbackSpeed.Text = "1300"
        '
        'lblReq3
        '
        Me.lblReq3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblReq3, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblReq3.Location = New System.Drawing.Point(376, 252)
        Me.lblReq3.Name = "lblReq3"
        Me.lblReq3.Size = New System.Drawing.Size(12, 12)
        Me.lblReq3.TabIndex = 32
        Me.lblReq3.Text = "*"
        '
        'lblReq1
        '
        Me.lblReq1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblReq1, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblReq1.Location = New System.Drawing.Point(376, 10)
        Me.lblReq1.Name = "lblReq1"
        Me.lblReq1.Size = New System.Drawing.Size(12, 12)
        Me.lblReq1.TabIndex = 30
        Me.lblReq1.Text = "*"
        '
        'lblRequiredFields
        '
        Me.lblRequiredFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblRequiredFields, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblRequiredFields.Location = New System.Drawing.Point(164, 453)
        Me.lblRequiredFields.Name = "lblRequiredFields"
        Me.lblRequiredFields.Size = New System.Drawing.Size(136, 16)
        Me.lblRequiredFields.TabIndex = 29
        Me.lblRequiredFields.Text = "* indicates required fields"
        '
        'btnKfix
        '
        Me.btnKfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.btnKfix, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.btnKfix.Image = CType(resources.GetObject("btnKfix.Image"), System.Drawing.Image)
        Me.btnKfix.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKfix.Location = New System.Drawing.Point(372, 407)
        Me.btnKfix.Name = "btnKfix"
        Me.btnKfix.Size = New System.Drawing.Size(92, 32)
        Me.btnKfix.TabIndex = 28
        Me.btnKfix.Text = "Load KFix File"
        Me.btnKfix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKfix.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtDescription, "SessionDescControl")
        Me.HelpViewer1.SetHelpType(Me.txtDescription, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtDescription.Location = New System.Drawing.Point(44, 377)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(328, 62)
        Me.txtDescription.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label14, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label14.Location = New System.Drawing.Point(44, 359)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(132, 16)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Description:"
        '
        'txtMotorModel
        '
        Me.txtMotorModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtMotorModel, "SessionMotorModelNumControl")
        Me.HelpViewer1.SetHelpType(Me.txtMotorModel, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtMotorModel.Location = New System.Drawing.Point(180, 311)
        Me.txtMotorModel.Name = "txtMotorModel"
        Me.txtMotorModel.Size = New System.Drawing.Size(192, 20)
        Me.txtMotorModel.TabIndex = 13
        '
        'txtBlowerID
        '
        Me.txtBlowerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtBlowerID, "SessionBlowerIDControl")
        Me.HelpViewer1.SetHelpType(Me.txtBlowerID, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtBlowerID.Location = New System.Drawing.Point(180, 66)
        Me.txtBlowerID.Name = "txtBlowerID"
        Me.txtBlowerID.Size = New System.Drawing.Size(192, 20)
        Me.txtBlowerID.TabIndex = 3
        '
        'txtVoltage
        '
        Me.txtVoltage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtVoltage, "SessionVoltageControl")
        Me.HelpViewer1.SetHelpType(Me.txtVoltage, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtVoltage.Location = New System.Drawing.Point(180, 187)
        Me.txtVoltage.Name = "txtVoltage"
        Me.txtVoltage.Size = New System.Drawing.Size(192, 20)
        Me.txtVoltage.TabIndex = 9
        '
        'cboRotation
        '
        Me.cboRotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cboRotation, "SessionDirOfRotControl")
        Me.HelpViewer1.SetHelpType(Me.cboRotation, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboRotation.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboRotation.Location = New System.Drawing.Point(180, 249)
        Me.cboRotation.Name = "cboRotation"
        Me.cboRotation.Size = New System.Drawing.Size(192, 21)
        Me.cboRotation.TabIndex = 10
        '
        'txtSystemID
        '
        Me.txtSystemID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtSystemID, "SessionSystemIDControl")
        Me.HelpViewer1.SetHelpType(Me.txtSystemID, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtSystemID.Location = New System.Drawing.Point(180, 46)
        Me.txtSystemID.Name = "txtSystemID"
        Me.txtSystemID.Size = New System.Drawing.Size(192, 20)
        Me.txtSystemID.TabIndex = 2
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtSerialNumber, "SessionSerNumControl")
        Me.HelpViewer1.SetHelpType(Me.txtSerialNumber, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtSerialNumber.Location = New System.Drawing.Point(180, 26)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(192, 20)
        Me.txtSerialNumber.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtName, "SessionNameControl")
        Me.HelpViewer1.SetHelpType(Me.txtName, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtName.Location = New System.Drawing.Point(180, 6)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(192, 20)
        Me.txtName.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label12, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label12.Location = New System.Drawing.Point(44, 311)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(132, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Motor Model::"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label11, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label11.Location = New System.Drawing.Point(44, 251)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(132, 16)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Rotation:"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label10, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label10.Location = New System.Drawing.Point(44, 190)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Voltage:"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label8, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label8.Location = New System.Drawing.Point(44, 150)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Blower Characteristics:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label7, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label7.Location = New System.Drawing.Point(44, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Wheel:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label6, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label6.Location = New System.Drawing.Point(44, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Blower Scroll:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label5, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label5.Location = New System.Drawing.Point(44, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(132, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Outlet Duct Dimensions:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label4, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label4.Location = New System.Drawing.Point(44, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Blower ID:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label3, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label3.Location = New System.Drawing.Point(44, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "System ID:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label2, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label2.Location = New System.Drawing.Point(44, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Serial Number:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.Label1, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Label1.Location = New System.Drawing.Point(44, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Session Name:"
        '
        'txtOutletDuct
        '
        Me.txtOutletDuct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtOutletDuct, "SessionOutletDuctDimsControl")
        Me.HelpViewer1.SetHelpType(Me.txtOutletDuct, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtOutletDuct.Location = New System.Drawing.Point(180, 86)
        Me.txtOutletDuct.Name = "txtOutletDuct"
        Me.txtOutletDuct.Size = New System.Drawing.Size(192, 20)
        Me.txtOutletDuct.TabIndex = 4
        '
        'txtBlowerChar
        '
        Me.txtBlowerChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtBlowerChar, "SessionBlowerCharsControl")
        Me.HelpViewer1.SetHelpType(Me.txtBlowerChar, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtBlowerChar.Location = New System.Drawing.Point(180, 146)
        Me.txtBlowerChar.Name = "txtBlowerChar"
        Me.txtBlowerChar.Size = New System.Drawing.Size(192, 20)
        Me.txtBlowerChar.TabIndex = 7
        '
        'txtWheel
        '
        Me.txtWheel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtWheel, "SessionWheelDescControl")
        Me.HelpViewer1.SetHelpType(Me.txtWheel, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtWheel.Location = New System.Drawing.Point(180, 126)
        Me.txtWheel.Name = "txtWheel"
        Me.txtWheel.Size = New System.Drawing.Size(192, 20)
        Me.txtWheel.TabIndex = 6
        '
        'txtBlowerScroll
        '
        Me.txtBlowerScroll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtBlowerScroll, "SessionBlowerScrollControl")
        Me.HelpViewer1.SetHelpType(Me.txtBlowerScroll, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtBlowerScroll.Location = New System.Drawing.Point(180, 106)
        Me.txtBlowerScroll.Name = "txtBlowerScroll"
        Me.txtBlowerScroll.Size = New System.Drawing.Size(192, 20)
        Me.txtBlowerScroll.TabIndex = 5
        '
        'GridData
        '
        Me.GridData.Controls.Add(Me.PanelGrid)
        Me.GridData.Controls.Add(Me.PanelSessionInfo)
        Me.GridData.Controls.Add(Me.PanelCalcConstants)
        Me.HelpViewer1.SetHelpType(Me.GridData, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.GridData.Location = New System.Drawing.Point(25, 4)
        Me.GridData.Name = "GridData"
        Me.GridData.Size = New System.Drawing.Size(496, 492)
        Me.GridData.TabIndex = 1
        Me.GridData.Text = "Grid Data"
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.grdECMData)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpViewer1.SetHelpType(Me.PanelGrid, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.PanelGrid.Location = New System.Drawing.Point(0, 81)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Size = New System.Drawing.Size(496, 194)
        Me.PanelGrid.TabIndex = 10
        '
        'grdECMData
        '
        Me.grdECMData.AllowAddNew = True
        Me.grdECMData.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.grdECMData.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.grdECMData.ColumnInfo = resources.GetString("grdECMData.ColumnInfo")
        Me.grdECMData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdECMData.DragMode = C1.Win.C1FlexGrid.DragModeEnum.Automatic
        Me.grdECMData.DropMode = C1.Win.C1FlexGrid.DropModeEnum.Automatic
        Me.grdECMData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.grdECMData, "SessionDataGridControl")
        Me.HelpViewer1.SetHelpType(Me.grdECMData, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.grdECMData.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.grdECMData.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.grdECMData.Location = New System.Drawing.Point(0, 0)
        Me.grdECMData.Name = "grdECMData"
        Me.grdECMData.Rows.Count = 101
        Me.grdECMData.Rows.DefaultSize = 17
        Me.grdECMData.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.grdECMData.Size = New System.Drawing.Size(496, 194)
        Me.grdECMData.TabIndex = 1
        '
        'PanelSessionInfo
        '
        Me.PanelSessionInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelSessionInfo.Controls.Add(Me._demandUnitsGrp)
        Me.PanelSessionInfo.Controls.Add(Me.lblSessionInfo)
        Me.PanelSessionInfo.Controls.Add(Me.lblSessionStep)
        Me.PanelSessionInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.HelpViewer1.SetHelpType(Me.PanelSessionInfo, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.PanelSessionInfo.Location = New System.Drawing.Point(0, 0)
        Me.PanelSessionInfo.Name = "PanelSessionInfo"
        Me.PanelSessionInfo.Size = New System.Drawing.Size(496, 81)
        Me.PanelSessionInfo.TabIndex = 14
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaxAirflow, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaxCFM, 0, 0)
        Me.HelpViewer1.SetHelpType(Me.TableLayoutPanel1, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(133, 48)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(215, 27)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'txtMaxAirflow
        '
        Me.txtMaxAirflow.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtMaxAirflow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.txtMaxAirflow, "SessionMaxAirflowControl")
        Me.HelpViewer1.SetHelpType(Me.txtMaxAirflow, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtMaxAirflow.Location = New System.Drawing.Point(140, 3)
        Me.txtMaxAirflow.Name = "txtMaxAirflow"
        Me.txtMaxAirflow.Size = New System.Drawing.Size(72, 20)
        Me.txtMaxAirflow.TabIndex = 0
        '
        'lblMaxCFM
        '
        Me.lblMaxCFM.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMaxCFM.AutoSize = True
        Me.lblMaxCFM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblMaxCFM, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblMaxCFM.Location = New System.Drawing.Point(70, 7)
        Me.lblMaxCFM.Name = "lblMaxCFM"
        Me.lblMaxCFM.Size = New System.Drawing.Size(64, 13)
        Me.lblMaxCFM.TabIndex = 5
        Me.lblMaxCFM.Text = "Max Airflow:"
        '
        '_demandUnitsGrp
        '
        Me._demandUnitsGrp.Controls.Add(Me._dmndMetricOpt)
        Me._demandUnitsGrp.Controls.Add(Me._dmndEngOpt)
        Me._demandUnitsGrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpViewer1.SetHelpType(Me._demandUnitsGrp, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._demandUnitsGrp.Location = New System.Drawing.Point(354, 21)
        Me._demandUnitsGrp.Name = "_demandUnitsGrp"
        Me._demandUnitsGrp.Size = New System.Drawing.Size(139, 54)
        Me._demandUnitsGrp.TabIndex = 12
        Me._demandUnitsGrp.TabStop = False
        Me._demandUnitsGrp.Text = "Demand Units"
        '
        '_dmndMetricOpt
        '
        Me._dmndMetricOpt.AutoSize = True
        Me._dmndMetricOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpViewer1.SetHelpType(Me._dmndMetricOpt, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._dmndMetricOpt.Location = New System.Drawing.Point(6, 33)
        Me._dmndMetricOpt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me._dmndMetricOpt.Name = "_dmndMetricOpt"
        Me._dmndMetricOpt.Size = New System.Drawing.Size(81, 17)
        Me._dmndMetricOpt.TabIndex = 11
        Me._dmndMetricOpt.Text = "Metric Units"
        Me._dmndMetricOpt.UseVisualStyleBackColor = True
        '
        '_dmndEngOpt
        '
        Me._dmndEngOpt.AutoSize = True
        Me._dmndEngOpt.Checked = True
        Me._dmndEngOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpViewer1.SetHelpType(Me._dmndEngOpt, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._dmndEngOpt.Location = New System.Drawing.Point(6, 16)
        Me._dmndEngOpt.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me._dmndEngOpt.Name = "_dmndEngOpt"
        Me._dmndEngOpt.Size = New System.Drawing.Size(86, 17)
        Me._dmndEngOpt.TabIndex = 10
        Me._dmndEngOpt.TabStop = True
        Me._dmndEngOpt.Text = "English Units"
        Me._dmndEngOpt.UseVisualStyleBackColor = True
        '
        'lblSessionInfo
        '
        Me.lblSessionInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSessionInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblSessionInfo, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblSessionInfo.Location = New System.Drawing.Point(4, 4)
        Me.lblSessionInfo.Name = "lblSessionInfo"
        Me.lblSessionInfo.Size = New System.Drawing.Size(263, 16)
        Me.lblSessionInfo.TabIndex = 4
        Me.lblSessionInfo.Text = "(Session info appears here)"
        '
        'lblSessionStep
        '
        Me.lblSessionStep.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSessionStep.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSessionStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblSessionStep, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblSessionStep.Location = New System.Drawing.Point(4, 20)
        Me.lblSessionStep.Name = "lblSessionStep"
        Me.lblSessionStep.Size = New System.Drawing.Size(263, 16)
        Me.lblSessionStep.TabIndex = 8
        Me.lblSessionStep.Text = "(Step info appears here)"
        Me.lblSessionStep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelCalcConstants
        '
        Me.PanelCalcConstants.Controls.Add(Me._afPasteBtn)
        Me.PanelCalcConstants.Controls.Add(Me.cmdNextStep)
        Me.PanelCalcConstants.Controls.Add(Me._afCopyBtn)
        Me.PanelCalcConstants.Controls.Add(Me.cmdPreviousStep)
        Me.PanelCalcConstants.Controls.Add(Me.grpCalcData)
        Me.PanelCalcConstants.Controls.Add(Me.lblCopyFrom)
        Me.PanelCalcConstants.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HelpViewer1.SetHelpType(Me.PanelCalcConstants, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.PanelCalcConstants.Location = New System.Drawing.Point(0, 275)
        Me.PanelCalcConstants.Name = "PanelCalcConstants"
        Me.PanelCalcConstants.Size = New System.Drawing.Size(496, 217)
        Me.PanelCalcConstants.TabIndex = 11
        '
        'cmdNextStep
        '
        Me.cmdNextStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cmdNextStep, "SessionNextStepControl")
        Me.HelpViewer1.SetHelpType(Me.cmdNextStep, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdNextStep.Image = CType(resources.GetObject("cmdNextStep.Image"), System.Drawing.Image)
        Me.cmdNextStep.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNextStep.Location = New System.Drawing.Point(397, 141)
        Me.cmdNextStep.Name = "cmdNextStep"
        Me.cmdNextStep.Size = New System.Drawing.Size(96, 30)
        Me.cmdNextStep.TabIndex = 3
        Me.cmdNextStep.Text = "Next Step"
        '
        'cmdPreviousStep
        '
        Me.cmdPreviousStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cmdPreviousStep, "SessionPreviousStepControl")
        Me.HelpViewer1.SetHelpType(Me.cmdPreviousStep, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdPreviousStep.Image = CType(resources.GetObject("cmdPreviousStep.Image"), System.Drawing.Image)
        Me.cmdPreviousStep.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPreviousStep.Location = New System.Drawing.Point(397, 109)
        Me.cmdPreviousStep.Name = "cmdPreviousStep"
        Me.cmdPreviousStep.Size = New System.Drawing.Size(96, 30)
        Me.cmdPreviousStep.TabIndex = 2
        Me.cmdPreviousStep.Text = "Previous Step"
        Me.cmdPreviousStep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpCalcData
        '
        Me.grpCalcData.Controls.Add(Me.TableLayoutPanel2)
        Me.grpCalcData.Controls.Add(Me.CalcConstants)
        Me.grpCalcData.Controls.Add(Me.CalcConstants2)
        Me.grpCalcData.Controls.Add(Me.cmdAnalyzePoints)
        Me.grpCalcData.Controls.Add(Me.cmdCopyToActive)
        Me.grpCalcData.Controls.Add(Me.cboOptMethod)
        Me.grpCalcData.Controls.Add(Me.cmdRefresh)
        Me.grpCalcData.Controls.Add(Me.txtCalcError)
        Me.grpCalcData.Controls.Add(Me.lblError)
        Me.grpCalcData.Controls.Add(Me.cmdAutoFit)
        Me.grpCalcData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.grpCalcData, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.grpCalcData.Location = New System.Drawing.Point(3, 43)
        Me.grpCalcData.Name = "grpCalcData"
        Me.grpCalcData.Size = New System.Drawing.Size(360, 171)
        Me.grpCalcData.TabIndex = 1
        Me.grpCalcData.TabStop = False
        Me.grpCalcData.Text = "Calculated Constants"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me._maxAirflowCopyTxt, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me._maxAirflowCopyLbl, 0, 0)
        Me.HelpViewer1.SetHelpType(Me.TableLayoutPanel2, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(139, 8)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(215, 27)
        Me.TableLayoutPanel2.TabIndex = 17
        '
        '_maxAirflowCopyTxt
        '
        Me._maxAirflowCopyTxt.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me._maxAirflowCopyTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me._maxAirflowCopyTxt, "SessionMaxAirflowControl")
        Me.HelpViewer1.SetHelpType(Me._maxAirflowCopyTxt, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._maxAirflowCopyTxt.Location = New System.Drawing.Point(140, 3)
        Me._maxAirflowCopyTxt.Name = "_maxAirflowCopyTxt"
        Me._maxAirflowCopyTxt.ReadOnly = True
        Me._maxAirflowCopyTxt.Size = New System.Drawing.Size(72, 20)
        Me._maxAirflowCopyTxt.TabIndex = 0
        '
        '_maxAirflowCopyLbl
        '
        Me._maxAirflowCopyLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me._maxAirflowCopyLbl.AutoSize = True
        Me._maxAirflowCopyLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me._maxAirflowCopyLbl, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me._maxAirflowCopyLbl.Location = New System.Drawing.Point(70, 7)
        Me._maxAirflowCopyLbl.Name = "_maxAirflowCopyLbl"
        Me._maxAirflowCopyLbl.Size = New System.Drawing.Size(64, 13)
        Me._maxAirflowCopyLbl.TabIndex = 5
        Me._maxAirflowCopyLbl.Text = "Max Airflow:"
        '
        'CalcConstants
        '
        Me.CalcConstants.ConstantA1 = 2
        Me.CalcConstants.ConstantA2 = 1
        Me.CalcConstants.ConstantA3 = 0.001!
        Me.CalcConstants.ConstantA4 = 1.99!
        Me.CalcConstants.ctlEnabled = False
        Me.HelpViewer1.SetHelpID(Me.CalcConstants, "SessionCalcConstantsControl")
        Me.HelpViewer1.SetHelpType(Me.CalcConstants, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.CalcConstants.Location = New System.Drawing.Point(158, 37)
        Me.CalcConstants.Name = "CalcConstants"
        Me.CalcConstants.ProductType = ECM_Objects.UserMemory.ProductTypes.VSP
        Me.CalcConstants.Size = New System.Drawing.Size(196, 52)
        Me.CalcConstants.TabIndex = 15
        '
        'CalcConstants2
        '
        Me.CalcConstants2.ConstantA0 = 0
        Me.CalcConstants2.ConstantA1 = 0
        Me.CalcConstants2.ConstantA2 = 0
        Me.CalcConstants2.ConstantA3 = 0
        Me.CalcConstants2.ConstantA4 = 0
        Me.CalcConstants2.ConstantA5 = 0
        Me.CalcConstants2.ConstantA6 = 0
        Me.CalcConstants2.ctlEnabled = False
        Me.HelpViewer1.SetHelpType(Me.CalcConstants2, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.CalcConstants2.Location = New System.Drawing.Point(158, 41)
        Me.CalcConstants2.Name = "CalcConstants2"
        Me.CalcConstants2.Size = New System.Drawing.Size(196, 104)
        Me.CalcConstants2.TabIndex = 15
        Me.CalcConstants2.Visible = False
        '
        'cmdAnalyzePoints
        '
        Me.HelpViewer1.SetHelpID(Me.cmdAnalyzePoints, "SessionRefreshControl")
        Me.HelpViewer1.SetHelpType(Me.cmdAnalyzePoints, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdAnalyzePoints.Location = New System.Drawing.Point(78, 73)
        Me.cmdAnalyzePoints.Name = "cmdAnalyzePoints"
        Me.cmdAnalyzePoints.Size = New System.Drawing.Size(65, 30)
        Me.cmdAnalyzePoints.TabIndex = 16
        Me.cmdAnalyzePoints.Text = "Analyze Points"
        '
        'cmdCopyToActive
        '
        Me.cmdCopyToActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpID(Me.cmdCopyToActive, "SessionAcceptConstantsControl")
        Me.HelpViewer1.SetHelpType(Me.cmdCopyToActive, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdCopyToActive.Location = New System.Drawing.Point(10, 73)
        Me.cmdCopyToActive.Name = "cmdCopyToActive"
        Me.cmdCopyToActive.Size = New System.Drawing.Size(65, 30)
        Me.cmdCopyToActive.TabIndex = 2
        Me.cmdCopyToActive.Text = "Accept Constants"
        '
        'cboOptMethod
        '
        Me.cboOptMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpViewer1.SetHelpID(Me.cboOptMethod, "SessionAlgorithmSelectionControl")
        Me.HelpViewer1.SetHelpType(Me.cboOptMethod, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cboOptMethod.Items.AddRange(New Object() {"KFix", "LR"})
        Me.cboOptMethod.Location = New System.Drawing.Point(38, 105)
        Me.cboOptMethod.Name = "cboOptMethod"
        Me.cboOptMethod.Size = New System.Drawing.Size(80, 21)
        Me.cboOptMethod.TabIndex = 15
        Me.cboOptMethod.Visible = False
        '
        'cmdRefresh
        '
        Me.HelpViewer1.SetHelpID(Me.cmdRefresh, "SessionRefreshControl")
        Me.HelpViewer1.SetHelpType(Me.cmdRefresh, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdRefresh.Location = New System.Drawing.Point(78, 41)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(65, 30)
        Me.cmdRefresh.TabIndex = 1
        Me.cmdRefresh.Text = "Refresh"
        '
        'txtCalcError
        '
        Me.HelpViewer1.SetHelpID(Me.txtCalcError, "SessionCalcErrorControl")
        Me.HelpViewer1.SetHelpType(Me.txtCalcError, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.txtCalcError.Location = New System.Drawing.Point(252, 147)
        Me.txtCalcError.Name = "txtCalcError"
        Me.txtCalcError.ReadOnly = True
        Me.txtCalcError.Size = New System.Drawing.Size(102, 20)
        Me.txtCalcError.TabIndex = 12
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.HelpViewer1.SetHelpType(Me.lblError, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblError.Location = New System.Drawing.Point(162, 150)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(84, 13)
        Me.lblError.TabIndex = 11
        Me.lblError.Text = "Goodness of Fit:"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdAutoFit
        '
        Me.HelpViewer1.SetHelpID(Me.cmdAutoFit, "SessionAutofitControl")
        Me.HelpViewer1.SetHelpType(Me.cmdAutoFit, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.cmdAutoFit.Location = New System.Drawing.Point(10, 41)
        Me.cmdAutoFit.Name = "cmdAutoFit"
        Me.cmdAutoFit.Size = New System.Drawing.Size(65, 30)
        Me.cmdAutoFit.TabIndex = 0
        Me.cmdAutoFit.Text = "Calculate Constants"
        '
        'lblCopyFrom
        '
        Me.lblCopyFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCopyFrom.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCopyFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpViewer1.SetHelpType(Me.lblCopyFrom, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.lblCopyFrom.Location = New System.Drawing.Point(366, 4)
        Me.lblCopyFrom.Name = "lblCopyFrom"
        Me.lblCopyFrom.Size = New System.Drawing.Size(127, 36)
        Me.lblCopyFrom.TabIndex = 9
        Me.lblCopyFrom.Text = "(Step copy from info here)"
        Me.lblCopyFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmAirflowCalc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(930, 729)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpViewer1.SetHelpType(Me, ECMHelp.ZALVOLOR.Airflow.HelpTypes.Popup)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAirflowCalc"
        Me.ShowInTaskbar = False
        Me.Text = "Airflow Characterization Session"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlHelp.ResumeLayout(False)
        Me.pnlMotorControls.ResumeLayout(False)
        Me.pnlMotorControls.PerformLayout()
        Me.grpActiveConstants.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlForTabs.ResumeLayout(False)
        Me.tabSession.ResumeLayout(False)
        Me.SessionView.ResumeLayout(False)
        Me.SessionInfo.ResumeLayout(False)
        Me.SessionInfo.PerformLayout()
        Me.GridData.ResumeLayout(False)
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.grdECMData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSessionInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me._demandUnitsGrp.ResumeLayout(False)
        Me._demandUnitsGrp.PerformLayout()
        Me.PanelCalcConstants.ResumeLayout(False)
        Me.grpCalcData.ResumeLayout(False)
        Me.grpCalcData.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
