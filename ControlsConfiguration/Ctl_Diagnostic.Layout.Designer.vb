<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Diagnostic))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnReset = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.g1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlEditor = New System.Windows.Forms.Panel()
        Me.lblMultiMotorStatus = New System.Windows.Forms.Label()
        Me.txtRecordNumber = New System.Windows.Forms.TextBox()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.grpGroupNumber = New System.Windows.Forms.GroupBox()
        Me.txtGroupNumber = New System.Windows.Forms.TextBox()
        Me.grpHP = New System.Windows.Forms.GroupBox()
        Me.txtHP = New System.Windows.Forms.TextBox()
        Me.grpFirmware = New System.Windows.Forms.GroupBox()
        Me.txtFirmware = New System.Windows.Forms.TextBox()
        Me.grpSerialNumber = New System.Windows.Forms.GroupBox()
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.ckbMultiMotor = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.pnlHelp = New System.Windows.Forms.Panel()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlTabPages = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFriendlyData = New System.Windows.Forms.TabPage()
        Me.grpAdditionalInfo = New System.Windows.Forms.GroupBox()
        Me.gAdditional = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.grpTotals = New System.Windows.Forms.GroupBox()
        Me.gTotals = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.grpLastDataPoint = New System.Windows.Forms.GroupBox()
        Me.gLD = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabRawData = New System.Windows.Forms.TabPage()
        Me.tabCharts = New System.Windows.Forms.TabPage()
        Me.TabControlCharts = New System.Windows.Forms.TabControl()
        Me.TabLDP = New System.Windows.Forms.TabPage()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.ChartLDPMain = New Controls_Configuration.Ctl_Chart_2D()
        Me.Splitter9 = New System.Windows.Forms.Splitter()
        Me.Splitter8 = New System.Windows.Forms.Splitter()
        Me.TabWatts = New System.Windows.Forms.TabPage()
        Me.ChartLDPWatts = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabSpeed = New System.Windows.Forms.TabPage()
        Me.ChartLDPSpeed = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabVolts = New System.Windows.Forms.TabPage()
        Me.ChartLDPVolts = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabTemp = New System.Windows.Forms.TabPage()
        Me.ChartLDPTemp = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabTorque = New System.Windows.Forms.TabPage()
        Me.ChartLDPTorque = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabRatios = New System.Windows.Forms.TabPage()
        Me.ChartRatiosTime = New Controls_Configuration.Ctl_Chart_2D()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        CType(Me.g1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEditor.SuspendLayout()
        Me.grpGroupNumber.SuspendLayout()
        Me.grpHP.SuspendLayout()
        Me.grpFirmware.SuspendLayout()
        Me.grpSerialNumber.SuspendLayout()
        Me.pnlHelp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlTabPages.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabFriendlyData.SuspendLayout()
        Me.grpAdditionalInfo.SuspendLayout()
        CType(Me.gAdditional, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotals.SuspendLayout()
        CType(Me.gTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLastDataPoint.SuspendLayout()
        CType(Me.gLD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRawData.SuspendLayout()
        Me.tabCharts.SuspendLayout()
        Me.TabControlCharts.SuspendLayout()
        Me.TabLDP.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.TabWatts.SuspendLayout()
        Me.TabSpeed.SuspendLayout()
        Me.TabVolts.SuspendLayout()
        Me.TabTemp.SuspendLayout()
        Me.TabTorque.SuspendLayout()
        Me.TabRatios.SuspendLayout()
        Me.SuspendLayout()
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
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.SystemColors.Control
        Me.btnReset.ForeColor = System.Drawing.Color.Red
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.ImageIndex = 4
        Me.btnReset.ImageList = Me.ImageList1
        Me.btnReset.Location = New System.Drawing.Point(512, 122)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(170, 23)
        Me.btnReset.TabIndex = 17
        Me.btnReset.Text = "Reset ALL to Factory Default"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnReset, "Clicking this button will reset all values in the motor's diagnostic module to fa" & _
        "ctory defaults.")
        Me.btnReset.UseVisualStyleBackColor = False
        Me.btnReset.Visible = False
        '
        'g1
        '
        Me.g1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.g1.AllowEditing = False
        Me.g1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.g1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.g1.ColumnInfo = resources.GetString("g1.ColumnInfo")
        Me.g1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.g1.ExtendLastCol = True
        Me.g1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.g1.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.g1.Location = New System.Drawing.Point(0, 0)
        Me.g1.Name = "g1"
        Me.g1.Rows.Count = 1
        Me.g1.Rows.DefaultSize = 20
        Me.g1.ShowErrors = True
        Me.HelpProvider1.SetShowHelp(Me.g1, True)
        Me.g1.Size = New System.Drawing.Size(746, 530)
        Me.g1.StyleInfo = resources.GetString("g1.StyleInfo")
        Me.g1.TabIndex = 2
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'pnlEditor
        '
        Me.pnlEditor.AutoScroll = True
        Me.pnlEditor.Controls.Add(Me.lblMultiMotorStatus)
        Me.pnlEditor.Controls.Add(Me.txtRecordNumber)
        Me.pnlEditor.Controls.Add(Me.btnPrev)
        Me.pnlEditor.Controls.Add(Me.btnNext)
        Me.pnlEditor.Controls.Add(Me.btnImport)
        Me.pnlEditor.Controls.Add(Me.grpGroupNumber)
        Me.pnlEditor.Controls.Add(Me.grpHP)
        Me.pnlEditor.Controls.Add(Me.grpFirmware)
        Me.pnlEditor.Controls.Add(Me.grpSerialNumber)
        Me.pnlEditor.Controls.Add(Me.ckbMultiMotor)
        Me.pnlEditor.Controls.Add(Me.btnReset)
        Me.pnlEditor.Controls.Add(Me.btnPrint)
        Me.pnlEditor.Controls.Add(Me.btnExport)
        Me.pnlEditor.Controls.Add(Me.btnRefresh)
        Me.pnlEditor.Controls.Add(Me.pnlHelp)
        Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEditor.Location = New System.Drawing.Point(0, 556)
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(754, 170)
        Me.pnlEditor.TabIndex = 2
        '
        'lblMultiMotorStatus
        '
        Me.lblMultiMotorStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMultiMotorStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMultiMotorStatus.Location = New System.Drawing.Point(154, 146)
        Me.lblMultiMotorStatus.Name = "lblMultiMotorStatus"
        Me.lblMultiMotorStatus.Size = New System.Drawing.Size(154, 18)
        Me.lblMultiMotorStatus.TabIndex = 27
        Me.lblMultiMotorStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMultiMotorStatus.Visible = False
        '
        'txtRecordNumber
        '
        Me.txtRecordNumber.Location = New System.Drawing.Point(332, 146)
        Me.txtRecordNumber.Name = "txtRecordNumber"
        Me.txtRecordNumber.ReadOnly = True
        Me.txtRecordNumber.Size = New System.Drawing.Size(64, 20)
        Me.txtRecordNumber.TabIndex = 26
        Me.txtRecordNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtRecordNumber.Visible = False
        '
        'btnPrev
        '
        Me.btnPrev.Image = CType(resources.GetObject("btnPrev.Image"), System.Drawing.Image)
        Me.btnPrev.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrev.Location = New System.Drawing.Point(310, 146)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(22, 18)
        Me.btnPrev.TabIndex = 25
        Me.btnPrev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrev.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNext.Location = New System.Drawing.Point(398, 146)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(22, 18)
        Me.btnNext.TabIndex = 24
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.Visible = False
        '
        'btnImport
        '
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.ImageIndex = 0
        Me.btnImport.ImageList = Me.ImageList1
        Me.btnImport.Location = New System.Drawing.Point(310, 122)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(110, 23)
        Me.btnImport.TabIndex = 23
        Me.btnImport.Text = "Import from CSV"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpGroupNumber
        '
        Me.grpGroupNumber.Controls.Add(Me.txtGroupNumber)
        Me.grpGroupNumber.Location = New System.Drawing.Point(316, 70)
        Me.grpGroupNumber.Name = "grpGroupNumber"
        Me.grpGroupNumber.Size = New System.Drawing.Size(73, 42)
        Me.grpGroupNumber.TabIndex = 22
        Me.grpGroupNumber.TabStop = False
        Me.grpGroupNumber.Text = "Group"
        '
        'txtGroupNumber
        '
        Me.txtGroupNumber.Location = New System.Drawing.Point(9, 18)
        Me.txtGroupNumber.Name = "txtGroupNumber"
        Me.txtGroupNumber.ReadOnly = True
        Me.txtGroupNumber.Size = New System.Drawing.Size(55, 20)
        Me.txtGroupNumber.TabIndex = 0
        '
        'grpHP
        '
        Me.grpHP.Controls.Add(Me.txtHP)
        Me.grpHP.Location = New System.Drawing.Point(502, 70)
        Me.grpHP.Name = "grpHP"
        Me.grpHP.Size = New System.Drawing.Size(86, 42)
        Me.grpHP.TabIndex = 21
        Me.grpHP.TabStop = False
        Me.grpHP.Text = "Horsepower"
        '
        'txtHP
        '
        Me.txtHP.Location = New System.Drawing.Point(8, 18)
        Me.txtHP.MaxLength = 6
        Me.txtHP.Name = "txtHP"
        Me.txtHP.ReadOnly = True
        Me.txtHP.Size = New System.Drawing.Size(72, 20)
        Me.txtHP.TabIndex = 0
        '
        'grpFirmware
        '
        Me.grpFirmware.Controls.Add(Me.txtFirmware)
        Me.grpFirmware.Location = New System.Drawing.Point(389, 70)
        Me.grpFirmware.Name = "grpFirmware"
        Me.grpFirmware.Size = New System.Drawing.Size(113, 42)
        Me.grpFirmware.TabIndex = 20
        Me.grpFirmware.TabStop = False
        Me.grpFirmware.Text = "Firmware Version"
        '
        'txtFirmware
        '
        Me.txtFirmware.Location = New System.Drawing.Point(8, 18)
        Me.txtFirmware.MaxLength = 6
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.ReadOnly = True
        Me.txtFirmware.Size = New System.Drawing.Size(98, 20)
        Me.txtFirmware.TabIndex = 0
        '
        'grpSerialNumber
        '
        Me.grpSerialNumber.Controls.Add(Me.txtSerialNumber)
        Me.grpSerialNumber.Location = New System.Drawing.Point(167, 70)
        Me.grpSerialNumber.Name = "grpSerialNumber"
        Me.grpSerialNumber.Size = New System.Drawing.Size(149, 42)
        Me.grpSerialNumber.TabIndex = 19
        Me.grpSerialNumber.TabStop = False
        Me.grpSerialNumber.Text = "Serial Number (base 36)"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Location = New System.Drawing.Point(9, 18)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtSerialNumber.TabIndex = 0
        '
        'ckbMultiMotor
        '
        Me.ckbMultiMotor.Location = New System.Drawing.Point(72, 146)
        Me.ckbMultiMotor.Name = "ckbMultiMotor"
        Me.ckbMultiMotor.Size = New System.Drawing.Size(80, 18)
        Me.ckbMultiMotor.TabIndex = 18
        Me.ckbMultiMotor.Text = "Multi-Motor"
        '
        'btnPrint
        '
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageIndex = 1
        Me.btnPrint.ImageList = Me.ImageList1
        Me.btnPrint.Location = New System.Drawing.Point(438, 122)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(56, 23)
        Me.btnPrint.TabIndex = 16
        Me.btnPrint.Text = "Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnExport
        '
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.Location = New System.Drawing.Point(194, 122)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(98, 23)
        Me.btnExport.TabIndex = 15
        Me.btnExport.Text = "Export to CSV"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRefresh
        '
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.ImageIndex = 2
        Me.btnRefresh.ImageList = Me.ImageList1
        Me.btnRefresh.Location = New System.Drawing.Point(72, 122)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(104, 23)
        Me.btnRefresh.TabIndex = 14
        Me.btnRefresh.Text = "Run Diagnostic"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlHelp
        '
        Me.pnlHelp.Controls.Add(Me.txtHelp)
        Me.pnlHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Size = New System.Drawing.Size(754, 60)
        Me.pnlHelp.TabIndex = 13
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHelp.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(0, 0)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(754, 60)
        Me.txtHelp.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlTabPages)
        Me.Panel1.Controls.Add(Me.pnlEditor)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(754, 726)
        Me.Panel1.TabIndex = 2
        '
        'pnlTabPages
        '
        Me.pnlTabPages.Controls.Add(Me.TabControl1)
        Me.pnlTabPages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabPages.Location = New System.Drawing.Point(0, 0)
        Me.pnlTabPages.Name = "pnlTabPages"
        Me.pnlTabPages.Size = New System.Drawing.Size(754, 556)
        Me.pnlTabPages.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFriendlyData)
        Me.TabControl1.Controls.Add(Me.tabRawData)
        Me.TabControl1.Controls.Add(Me.tabCharts)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(62, 18)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(754, 556)
        Me.TabControl1.TabIndex = 0
        '
        'tabFriendlyData
        '
        Me.tabFriendlyData.AutoScroll = True
        Me.tabFriendlyData.Controls.Add(Me.grpAdditionalInfo)
        Me.tabFriendlyData.Controls.Add(Me.Splitter4)
        Me.tabFriendlyData.Controls.Add(Me.grpTotals)
        Me.tabFriendlyData.Controls.Add(Me.Splitter3)
        Me.tabFriendlyData.Controls.Add(Me.grpLastDataPoint)
        Me.tabFriendlyData.Location = New System.Drawing.Point(4, 22)
        Me.tabFriendlyData.Name = "tabFriendlyData"
        Me.tabFriendlyData.Size = New System.Drawing.Size(746, 530)
        Me.tabFriendlyData.TabIndex = 0
        Me.tabFriendlyData.Text = "Diagnostic Information"
        '
        'grpAdditionalInfo
        '
        Me.grpAdditionalInfo.Controls.Add(Me.gAdditional)
        Me.grpAdditionalInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAdditionalInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAdditionalInfo.Location = New System.Drawing.Point(0, 371)
        Me.grpAdditionalInfo.Name = "grpAdditionalInfo"
        Me.grpAdditionalInfo.Size = New System.Drawing.Size(746, 159)
        Me.grpAdditionalInfo.TabIndex = 8
        Me.grpAdditionalInfo.TabStop = False
        Me.grpAdditionalInfo.Text = "Additional Information"
        '
        'gAdditional
        '
        Me.gAdditional.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.gAdditional.AllowEditing = False
        Me.gAdditional.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gAdditional.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gAdditional.ColumnInfo = resources.GetString("gAdditional.ColumnInfo")
        Me.gAdditional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gAdditional.ExtendLastCol = True
        Me.gAdditional.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.gAdditional.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gAdditional.Location = New System.Drawing.Point(3, 16)
        Me.gAdditional.Name = "gAdditional"
        Me.gAdditional.Rows.Count = 1
        Me.gAdditional.Rows.DefaultSize = 19
        Me.gAdditional.Size = New System.Drawing.Size(740, 140)
        Me.gAdditional.StyleInfo = resources.GetString("gAdditional.StyleInfo")
        Me.gAdditional.TabIndex = 0
        '
        'Splitter4
        '
        Me.Splitter4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter4.Location = New System.Drawing.Point(0, 368)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(746, 3)
        Me.Splitter4.TabIndex = 7
        Me.Splitter4.TabStop = False
        '
        'grpTotals
        '
        Me.grpTotals.Controls.Add(Me.gTotals)
        Me.grpTotals.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTotals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTotals.Location = New System.Drawing.Point(0, 123)
        Me.grpTotals.Name = "grpTotals"
        Me.grpTotals.Size = New System.Drawing.Size(746, 245)
        Me.grpTotals.TabIndex = 6
        Me.grpTotals.TabStop = False
        Me.grpTotals.Text = "Totals"
        '
        'gTotals
        '
        Me.gTotals.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.gTotals.AllowEditing = False
        Me.gTotals.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gTotals.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gTotals.ColumnInfo = resources.GetString("gTotals.ColumnInfo")
        Me.gTotals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gTotals.ExtendLastCol = True
        Me.gTotals.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.gTotals.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gTotals.Location = New System.Drawing.Point(3, 16)
        Me.gTotals.Name = "gTotals"
        Me.gTotals.Rows.Count = 1
        Me.gTotals.Rows.DefaultSize = 19
        Me.gTotals.Size = New System.Drawing.Size(740, 226)
        Me.gTotals.StyleInfo = resources.GetString("gTotals.StyleInfo")
        Me.gTotals.TabIndex = 1
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 120)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(746, 3)
        Me.Splitter3.TabIndex = 5
        Me.Splitter3.TabStop = False
        '
        'grpLastDataPoint
        '
        Me.grpLastDataPoint.Controls.Add(Me.gLD)
        Me.grpLastDataPoint.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpLastDataPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLastDataPoint.Location = New System.Drawing.Point(0, 0)
        Me.grpLastDataPoint.Name = "grpLastDataPoint"
        Me.grpLastDataPoint.Size = New System.Drawing.Size(746, 120)
        Me.grpLastDataPoint.TabIndex = 0
        Me.grpLastDataPoint.TabStop = False
        Me.grpLastDataPoint.Text = "Last Data Point"
        '
        'gLD
        '
        Me.gLD.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.gLD.AllowEditing = False
        Me.gLD.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.gLD.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gLD.ColumnInfo = resources.GetString("gLD.ColumnInfo")
        Me.gLD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gLD.ExtendLastCol = True
        Me.gLD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.gLD.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gLD.Location = New System.Drawing.Point(3, 16)
        Me.gLD.Name = "gLD"
        Me.gLD.Rows.Count = 1
        Me.gLD.Rows.DefaultSize = 19
        Me.gLD.Size = New System.Drawing.Size(740, 101)
        Me.gLD.StyleInfo = resources.GetString("gLD.StyleInfo")
        Me.gLD.TabIndex = 0
        '
        'tabRawData
        '
        Me.tabRawData.Controls.Add(Me.g1)
        Me.tabRawData.Location = New System.Drawing.Point(4, 22)
        Me.tabRawData.Name = "tabRawData"
        Me.tabRawData.Size = New System.Drawing.Size(746, 530)
        Me.tabRawData.TabIndex = 1
        Me.tabRawData.Text = "Raw Data"
        Me.tabRawData.Visible = False
        '
        'tabCharts
        '
        Me.tabCharts.Controls.Add(Me.TabControlCharts)
        Me.tabCharts.Location = New System.Drawing.Point(4, 22)
        Me.tabCharts.Name = "tabCharts"
        Me.tabCharts.Size = New System.Drawing.Size(746, 530)
        Me.tabCharts.TabIndex = 2
        Me.tabCharts.Text = "Charts"
        '
        'TabControlCharts
        '
        Me.TabControlCharts.Controls.Add(Me.TabLDP)
        Me.TabControlCharts.Controls.Add(Me.TabWatts)
        Me.TabControlCharts.Controls.Add(Me.TabSpeed)
        Me.TabControlCharts.Controls.Add(Me.TabVolts)
        Me.TabControlCharts.Controls.Add(Me.TabTemp)
        Me.TabControlCharts.Controls.Add(Me.TabTorque)
        Me.TabControlCharts.Controls.Add(Me.TabRatios)
        Me.TabControlCharts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlCharts.Location = New System.Drawing.Point(0, 0)
        Me.TabControlCharts.Name = "TabControlCharts"
        Me.TabControlCharts.SelectedIndex = 0
        Me.TabControlCharts.Size = New System.Drawing.Size(746, 530)
        Me.TabControlCharts.TabIndex = 0
        '
        'TabLDP
        '
        Me.TabLDP.Controls.Add(Me.Panel11)
        Me.TabLDP.Controls.Add(Me.Splitter9)
        Me.TabLDP.Controls.Add(Me.Splitter8)
        Me.TabLDP.Location = New System.Drawing.Point(4, 22)
        Me.TabLDP.Name = "TabLDP"
        Me.TabLDP.Size = New System.Drawing.Size(738, 504)
        Me.TabLDP.TabIndex = 3
        Me.TabLDP.Text = "Last Data Points"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.ChartLDPMain)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(735, 501)
        Me.Panel11.TabIndex = 4
        '
        'ChartLDPMain
        '
        Me.ChartLDPMain.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartLDPMain.ControlPanelVisible = False
        Me.ChartLDPMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPMain.Inverted = False
        Me.ChartLDPMain.LegendVisible = True
        Me.ChartLDPMain.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPMain.Name = "ChartLDPMain"
        Me.ChartLDPMain.Size = New System.Drawing.Size(735, 501)
        Me.ChartLDPMain.TabIndex = 2
        Me.ChartLDPMain.Title = "Last Data Point"
        Me.ChartLDPMain.TitleVisible = True
        Me.ChartLDPMain.Use3D = True
        Me.ChartLDPMain.XAxisLabelRotation = 0
        Me.ChartLDPMain.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPMain.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPMain.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPMain.XAxisTitle = "Axis X"
        Me.ChartLDPMain.YAxisLabelRotation = 0
        Me.ChartLDPMain.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPMain.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPMain.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPMain.YAxisTitle = "Axis Y"
        '
        'Splitter9
        '
        Me.Splitter9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter9.Location = New System.Drawing.Point(0, 501)
        Me.Splitter9.Name = "Splitter9"
        Me.Splitter9.Size = New System.Drawing.Size(735, 3)
        Me.Splitter9.TabIndex = 3
        Me.Splitter9.TabStop = False
        '
        'Splitter8
        '
        Me.Splitter8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter8.Location = New System.Drawing.Point(735, 0)
        Me.Splitter8.Name = "Splitter8"
        Me.Splitter8.Size = New System.Drawing.Size(3, 504)
        Me.Splitter8.TabIndex = 1
        Me.Splitter8.TabStop = False
        '
        'TabWatts
        '
        Me.TabWatts.Controls.Add(Me.ChartLDPWatts)
        Me.TabWatts.Location = New System.Drawing.Point(4, 22)
        Me.TabWatts.Name = "TabWatts"
        Me.TabWatts.Size = New System.Drawing.Size(738, 504)
        Me.TabWatts.TabIndex = 5
        Me.TabWatts.Text = "Watts"
        '
        'ChartLDPWatts
        '
        Me.ChartLDPWatts.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        Me.ChartLDPWatts.ControlPanelVisible = False
        Me.ChartLDPWatts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPWatts.Inverted = False
        Me.ChartLDPWatts.LegendVisible = True
        Me.ChartLDPWatts.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPWatts.Name = "ChartLDPWatts"
        Me.ChartLDPWatts.Size = New System.Drawing.Size(738, 504)
        Me.ChartLDPWatts.TabIndex = 3
        Me.ChartLDPWatts.Title = "Shaft Watts (% of max rated Shaft Power)"
        Me.ChartLDPWatts.TitleVisible = True
        Me.ChartLDPWatts.Use3D = True
        Me.ChartLDPWatts.XAxisLabelRotation = 0
        Me.ChartLDPWatts.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPWatts.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPWatts.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPWatts.XAxisTitle = "Axis X"
        Me.ChartLDPWatts.YAxisLabelRotation = 0
        Me.ChartLDPWatts.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPWatts.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPWatts.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPWatts.YAxisTitle = "Axis Y"
        '
        'TabSpeed
        '
        Me.TabSpeed.Controls.Add(Me.ChartLDPSpeed)
        Me.TabSpeed.Location = New System.Drawing.Point(4, 22)
        Me.TabSpeed.Name = "TabSpeed"
        Me.TabSpeed.Size = New System.Drawing.Size(738, 504)
        Me.TabSpeed.TabIndex = 6
        Me.TabSpeed.Text = "Speed"
        '
        'ChartLDPSpeed
        '
        Me.ChartLDPSpeed.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        Me.ChartLDPSpeed.ControlPanelVisible = False
        Me.ChartLDPSpeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPSpeed.Inverted = False
        Me.ChartLDPSpeed.LegendVisible = True
        Me.ChartLDPSpeed.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPSpeed.Name = "ChartLDPSpeed"
        Me.ChartLDPSpeed.Size = New System.Drawing.Size(738, 504)
        Me.ChartLDPSpeed.TabIndex = 3
        Me.ChartLDPSpeed.Title = "Speed (RPM)"
        Me.ChartLDPSpeed.TitleVisible = True
        Me.ChartLDPSpeed.Use3D = True
        Me.ChartLDPSpeed.XAxisLabelRotation = 0
        Me.ChartLDPSpeed.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPSpeed.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPSpeed.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPSpeed.XAxisTitle = "Axis X"
        Me.ChartLDPSpeed.YAxisLabelRotation = 0
        Me.ChartLDPSpeed.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPSpeed.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPSpeed.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPSpeed.YAxisTitle = "Axis Y"
        '
        'TabVolts
        '
        Me.TabVolts.Controls.Add(Me.ChartLDPVolts)
        Me.TabVolts.Location = New System.Drawing.Point(4, 22)
        Me.TabVolts.Name = "TabVolts"
        Me.TabVolts.Size = New System.Drawing.Size(738, 504)
        Me.TabVolts.TabIndex = 7
        Me.TabVolts.Text = "Voltage"
        '
        'ChartLDPVolts
        '
        Me.ChartLDPVolts.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        Me.ChartLDPVolts.ControlPanelVisible = False
        Me.ChartLDPVolts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPVolts.Inverted = False
        Me.ChartLDPVolts.LegendVisible = True
        Me.ChartLDPVolts.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPVolts.Name = "ChartLDPVolts"
        Me.ChartLDPVolts.Size = New System.Drawing.Size(738, 504)
        Me.ChartLDPVolts.TabIndex = 3
        Me.ChartLDPVolts.Title = "Bus Voltage (V)"
        Me.ChartLDPVolts.TitleVisible = True
        Me.ChartLDPVolts.Use3D = True
        Me.ChartLDPVolts.XAxisLabelRotation = 0
        Me.ChartLDPVolts.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPVolts.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPVolts.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPVolts.XAxisTitle = "Axis X"
        Me.ChartLDPVolts.YAxisLabelRotation = 0
        Me.ChartLDPVolts.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPVolts.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPVolts.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPVolts.YAxisTitle = "Axis Y"
        '
        'TabTemp
        '
        Me.TabTemp.Controls.Add(Me.ChartLDPTemp)
        Me.TabTemp.Location = New System.Drawing.Point(4, 22)
        Me.TabTemp.Name = "TabTemp"
        Me.TabTemp.Size = New System.Drawing.Size(738, 504)
        Me.TabTemp.TabIndex = 8
        Me.TabTemp.Text = "Temperature"
        '
        'ChartLDPTemp
        '
        Me.ChartLDPTemp.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        Me.ChartLDPTemp.ControlPanelVisible = False
        Me.ChartLDPTemp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPTemp.Inverted = False
        Me.ChartLDPTemp.LegendVisible = True
        Me.ChartLDPTemp.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPTemp.Name = "ChartLDPTemp"
        Me.ChartLDPTemp.Size = New System.Drawing.Size(738, 504)
        Me.ChartLDPTemp.TabIndex = 3
        Me.ChartLDPTemp.Title = "Module Temperature (ºC)"
        Me.ChartLDPTemp.TitleVisible = True
        Me.ChartLDPTemp.Use3D = False
        Me.ChartLDPTemp.XAxisLabelRotation = 0
        Me.ChartLDPTemp.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPTemp.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTemp.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPTemp.XAxisTitle = "Axis X"
        Me.ChartLDPTemp.YAxisLabelRotation = 0
        Me.ChartLDPTemp.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPTemp.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTemp.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTemp.YAxisTitle = "Axis Y"
        '
        'TabTorque
        '
        Me.TabTorque.Controls.Add(Me.ChartLDPTorque)
        Me.TabTorque.Location = New System.Drawing.Point(4, 22)
        Me.TabTorque.Name = "TabTorque"
        Me.TabTorque.Size = New System.Drawing.Size(738, 504)
        Me.TabTorque.TabIndex = 9
        Me.TabTorque.Text = "Torque"
        '
        'ChartLDPTorque
        '
        Me.ChartLDPTorque.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
        Me.ChartLDPTorque.ControlPanelVisible = False
        Me.ChartLDPTorque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartLDPTorque.Inverted = False
        Me.ChartLDPTorque.LegendVisible = True
        Me.ChartLDPTorque.Location = New System.Drawing.Point(0, 0)
        Me.ChartLDPTorque.Name = "ChartLDPTorque"
        Me.ChartLDPTorque.Size = New System.Drawing.Size(738, 504)
        Me.ChartLDPTorque.TabIndex = 3
        Me.ChartLDPTorque.Title = "Torque (%)"
        Me.ChartLDPTorque.TitleVisible = True
        Me.ChartLDPTorque.Use3D = True
        Me.ChartLDPTorque.XAxisLabelRotation = 0
        Me.ChartLDPTorque.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPTorque.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTorque.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartLDPTorque.XAxisTitle = "Axis X"
        Me.ChartLDPTorque.YAxisLabelRotation = 0
        Me.ChartLDPTorque.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartLDPTorque.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTorque.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartLDPTorque.YAxisTitle = "Axis Y"
        '
        'TabRatios
        '
        Me.TabRatios.Controls.Add(Me.ChartRatiosTime)
        Me.TabRatios.Location = New System.Drawing.Point(4, 22)
        Me.TabRatios.Name = "TabRatios"
        Me.TabRatios.Size = New System.Drawing.Size(738, 504)
        Me.TabRatios.TabIndex = 4
        Me.TabRatios.Text = "Ratios"
        '
        'ChartRatiosTime
        '
        Me.ChartRatiosTime.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartRatiosTime.ControlPanelVisible = False
        Me.ChartRatiosTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartRatiosTime.Inverted = False
        Me.ChartRatiosTime.LegendVisible = True
        Me.ChartRatiosTime.Location = New System.Drawing.Point(0, 0)
        Me.ChartRatiosTime.Name = "ChartRatiosTime"
        Me.ChartRatiosTime.Size = New System.Drawing.Size(738, 504)
        Me.ChartRatiosTime.TabIndex = 1
        Me.ChartRatiosTime.Title = "Time Ratios"
        Me.ChartRatiosTime.TitleVisible = True
        Me.ChartRatiosTime.Use3D = True
        Me.ChartRatiosTime.XAxisLabelRotation = 0
        Me.ChartRatiosTime.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartRatiosTime.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartRatiosTime.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
        Me.ChartRatiosTime.XAxisTitle = "Axis X"
        Me.ChartRatiosTime.YAxisLabelRotation = 0
        Me.ChartRatiosTime.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartRatiosTime.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartRatiosTime.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartRatiosTime.YAxisTitle = "Axis Y"
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(738, 504)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Last Data Points"
        '
        'Ctl_Diagnostic
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Ctl_Diagnostic"
        Me.Size = New System.Drawing.Size(754, 726)
        CType(Me.g1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEditor.ResumeLayout(False)
        Me.pnlEditor.PerformLayout()
        Me.grpGroupNumber.ResumeLayout(False)
        Me.grpGroupNumber.PerformLayout()
        Me.grpHP.ResumeLayout(False)
        Me.grpHP.PerformLayout()
        Me.grpFirmware.ResumeLayout(False)
        Me.grpFirmware.PerformLayout()
        Me.grpSerialNumber.ResumeLayout(False)
        Me.grpSerialNumber.PerformLayout()
        Me.pnlHelp.ResumeLayout(False)
        Me.pnlHelp.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnlTabPages.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabFriendlyData.ResumeLayout(False)
        Me.grpAdditionalInfo.ResumeLayout(False)
        CType(Me.gAdditional, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotals.ResumeLayout(False)
        CType(Me.gTotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLastDataPoint.ResumeLayout(False)
        CType(Me.gLD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRawData.ResumeLayout(False)
        Me.tabCharts.ResumeLayout(False)
        Me.TabControlCharts.ResumeLayout(False)
        Me.TabLDP.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.TabWatts.ResumeLayout(False)
        Me.TabSpeed.ResumeLayout(False)
        Me.TabVolts.ResumeLayout(False)
        Me.TabTemp.ResumeLayout(False)
        Me.TabTorque.ResumeLayout(False)
        Me.TabRatios.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    Friend WithEvents grpGroupNumber As System.Windows.Forms.GroupBox
    Friend WithEvents grpHP As System.Windows.Forms.GroupBox
    Friend WithEvents grpFirmware As System.Windows.Forms.GroupBox
    Friend WithEvents grpSerialNumber As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTabPages As System.Windows.Forms.Panel
    Friend WithEvents tabFriendlyData As System.Windows.Forms.TabPage
    Friend WithEvents grpAdditionalInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents grpTotals As System.Windows.Forms.GroupBox
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents grpLastDataPoint As System.Windows.Forms.GroupBox

End Class
