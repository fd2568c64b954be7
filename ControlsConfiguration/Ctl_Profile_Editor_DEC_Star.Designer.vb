<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ctl_Profile_Editor_DEC_Star
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Profile_Editor_DEC_Star))
        Me._heatPumpProfilesGrp = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me._hpPreRunLbl = New System.Windows.Forms.Label()
        Me._hpShortRunLbl = New System.Windows.Forms.Label()
        Me._hpOffDelayLbl = New System.Windows.Forms.Label()
        Me._hpPreRunCmb = New System.Windows.Forms.ComboBox()
        Me._hpShortRunCmb = New System.Windows.Forms.ComboBox()
        Me._hpOffDelayCmb = New System.Windows.Forms.ComboBox()
        Me._slewRatesGrp = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me._srCoolLbl = New System.Windows.Forms.Label()
        Me._srEmergencyLbl = New System.Windows.Forms.Label()
        Me._srHeatLbl = New System.Windows.Forms.Label()
        Me._srHeatPumpLbl = New System.Windows.Forms.Label()
        Me._srOffLbl = New System.Windows.Forms.Label()
        Me._srCoolCmb = New System.Windows.Forms.ComboBox()
        Me._srEmergencyCmb = New System.Windows.Forms.ComboBox()
        Me._srHeatCmb = New System.Windows.Forms.ComboBox()
        Me._srHeatPumpCmb = New System.Windows.Forms.ComboBox()
        Me._srOffCmb = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me._fieldSelectProfileLbl = New System.Windows.Forms.Label()
        Me._fieldSelectProfileCmb = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me._selProfileLbl = New System.Windows.Forms.Label()
        Me._selProfileCmb = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me._profileTbl = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.profileChart = New Controls_Configuration.Ctl_Chart_2D()
        Me.Button1 = New System.Windows.Forms.Button()
        Me._importAllBtn = New System.Windows.Forms.Button()
        Me._exportAllBtn = New System.Windows.Forms.Button()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me._openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me._heatPumpProfilesGrp.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me._slewRatesGrp.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me._profileTbl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_heatPumpProfilesGrp
        '
        Me._heatPumpProfilesGrp.Controls.Add(Me.TableLayoutPanel3)
        Me._heatPumpProfilesGrp.Location = New System.Drawing.Point(3, 3)
        Me._heatPumpProfilesGrp.Name = "_heatPumpProfilesGrp"
        Me._heatPumpProfilesGrp.Size = New System.Drawing.Size(200, 103)
        Me._heatPumpProfilesGrp.TabIndex = 0
        Me._heatPumpProfilesGrp.TabStop = False
        Me._heatPumpProfilesGrp.Text = "Heat Pump Profiles"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 114.0!))
        Me.TableLayoutPanel3.Controls.Add(Me._hpPreRunLbl, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me._hpShortRunLbl, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me._hpOffDelayLbl, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me._hpPreRunCmb, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me._hpShortRunCmb, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me._hpOffDelayCmb, 1, 2)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(188, 81)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        '_hpPreRunLbl
        '
        Me._hpPreRunLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpPreRunLbl.AutoSize = True
        Me._hpPreRunLbl.Location = New System.Drawing.Point(3, 6)
        Me._hpPreRunLbl.Name = "_hpPreRunLbl"
        Me._hpPreRunLbl.Size = New System.Drawing.Size(46, 13)
        Me._hpPreRunLbl.TabIndex = 0
        Me._hpPreRunLbl.Text = "Pre-Run"
        '
        '_hpShortRunLbl
        '
        Me._hpShortRunLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpShortRunLbl.AutoSize = True
        Me._hpShortRunLbl.Location = New System.Drawing.Point(3, 33)
        Me._hpShortRunLbl.Name = "_hpShortRunLbl"
        Me._hpShortRunLbl.Size = New System.Drawing.Size(55, 13)
        Me._hpShortRunLbl.TabIndex = 2
        Me._hpShortRunLbl.Text = "Short-Run"
        '
        '_hpOffDelayLbl
        '
        Me._hpOffDelayLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpOffDelayLbl.AutoSize = True
        Me._hpOffDelayLbl.Location = New System.Drawing.Point(3, 60)
        Me._hpOffDelayLbl.Name = "_hpOffDelayLbl"
        Me._hpOffDelayLbl.Size = New System.Drawing.Size(51, 13)
        Me._hpOffDelayLbl.TabIndex = 4
        Me._hpOffDelayLbl.Text = "Off-Delay"
        '
        '_hpPreRunCmb
        '
        Me._hpPreRunCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpPreRunCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hpPreRunCmb.FormattingEnabled = True
        Me._hpPreRunCmb.Items.AddRange(New Object() {"Same as Cool", "Skip"})
        Me._hpPreRunCmb.Location = New System.Drawing.Point(77, 3)
        Me._hpPreRunCmb.Name = "_hpPreRunCmb"
        Me._hpPreRunCmb.Size = New System.Drawing.Size(108, 21)
        Me._hpPreRunCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._hpPreRunCmb, "ICM2 Flag#13 - Heat Pump Profiles - Pre-Run")
        '
        '_hpShortRunCmb
        '
        Me._hpShortRunCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpShortRunCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hpShortRunCmb.FormattingEnabled = True
        Me._hpShortRunCmb.Items.AddRange(New Object() {"Same as Cool", "Skip"})
        Me._hpShortRunCmb.Location = New System.Drawing.Point(77, 29)
        Me._hpShortRunCmb.Name = "_hpShortRunCmb"
        Me._hpShortRunCmb.Size = New System.Drawing.Size(108, 21)
        Me._hpShortRunCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._hpShortRunCmb, "ICM2 Flag#14 - Heat Pump Profiles - Short Run")
        '
        '_hpOffDelayCmb
        '
        Me._hpOffDelayCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpOffDelayCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hpOffDelayCmb.FormattingEnabled = True
        Me._hpOffDelayCmb.Items.AddRange(New Object() {"Same as Cool", "Skip"})
        Me._hpOffDelayCmb.Location = New System.Drawing.Point(77, 56)
        Me._hpOffDelayCmb.Name = "_hpOffDelayCmb"
        Me._hpOffDelayCmb.Size = New System.Drawing.Size(108, 21)
        Me._hpOffDelayCmb.TabIndex = 5
        Me._toolTips.SetToolTip(Me._hpOffDelayCmb, "ICM2 Flag#15 - Heat Pump Profiles - Off-Delay")
        '
        '_slewRatesGrp
        '
        Me._slewRatesGrp.Controls.Add(Me.TableLayoutPanel4)
        Me._slewRatesGrp.Location = New System.Drawing.Point(3, 146)
        Me._slewRatesGrp.Name = "_slewRatesGrp"
        Me._slewRatesGrp.Size = New System.Drawing.Size(200, 156)
        Me._slewRatesGrp.TabIndex = 2
        Me._slewRatesGrp.TabStop = False
        Me._slewRatesGrp.Text = "Slew Rates"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel4.Controls.Add(Me._srCoolLbl, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me._srEmergencyLbl, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me._srHeatLbl, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me._srHeatPumpLbl, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me._srOffLbl, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me._srCoolCmb, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me._srEmergencyCmb, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me._srHeatCmb, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me._srHeatPumpCmb, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me._srOffCmb, 1, 4)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(188, 132)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        '_srCoolLbl
        '
        Me._srCoolLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srCoolLbl.AutoSize = True
        Me._srCoolLbl.Location = New System.Drawing.Point(3, 6)
        Me._srCoolLbl.Name = "_srCoolLbl"
        Me._srCoolLbl.Size = New System.Drawing.Size(28, 13)
        Me._srCoolLbl.TabIndex = 0
        Me._srCoolLbl.Text = "Cool"
        '
        '_srEmergencyLbl
        '
        Me._srEmergencyLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srEmergencyLbl.AutoSize = True
        Me._srEmergencyLbl.Location = New System.Drawing.Point(3, 32)
        Me._srEmergencyLbl.Name = "_srEmergencyLbl"
        Me._srEmergencyLbl.Size = New System.Drawing.Size(60, 13)
        Me._srEmergencyLbl.TabIndex = 2
        Me._srEmergencyLbl.Text = "Emergency"
        '
        '_srHeatLbl
        '
        Me._srHeatLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srHeatLbl.AutoSize = True
        Me._srHeatLbl.Location = New System.Drawing.Point(3, 58)
        Me._srHeatLbl.Name = "_srHeatLbl"
        Me._srHeatLbl.Size = New System.Drawing.Size(30, 13)
        Me._srHeatLbl.TabIndex = 4
        Me._srHeatLbl.Text = "Heat"
        '
        '_srHeatPumpLbl
        '
        Me._srHeatPumpLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srHeatPumpLbl.AutoSize = True
        Me._srHeatPumpLbl.Location = New System.Drawing.Point(3, 84)
        Me._srHeatPumpLbl.Name = "_srHeatPumpLbl"
        Me._srHeatPumpLbl.Size = New System.Drawing.Size(60, 13)
        Me._srHeatPumpLbl.TabIndex = 6
        Me._srHeatPumpLbl.Text = "Heat Pump"
        '
        '_srOffLbl
        '
        Me._srOffLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srOffLbl.AutoSize = True
        Me._srOffLbl.Location = New System.Drawing.Point(3, 111)
        Me._srOffLbl.Name = "_srOffLbl"
        Me._srOffLbl.Size = New System.Drawing.Size(21, 13)
        Me._srOffLbl.TabIndex = 8
        Me._srOffLbl.Text = "Off"
        '
        '_srCoolCmb
        '
        Me._srCoolCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srCoolCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srCoolCmb.FormattingEnabled = True
        Me._srCoolCmb.Items.AddRange(New Object() {"0", "15", "30", "60"})
        Me._srCoolCmb.Location = New System.Drawing.Point(89, 3)
        Me._srCoolCmb.Name = "_srCoolCmb"
        Me._srCoolCmb.Size = New System.Drawing.Size(96, 21)
        Me._srCoolCmb.TabIndex = 1
        '
        '_srEmergencyCmb
        '
        Me._srEmergencyCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srEmergencyCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srEmergencyCmb.FormattingEnabled = True
        Me._srEmergencyCmb.Items.AddRange(New Object() {"0", "15", "30", "60"})
        Me._srEmergencyCmb.Location = New System.Drawing.Point(89, 29)
        Me._srEmergencyCmb.Name = "_srEmergencyCmb"
        Me._srEmergencyCmb.Size = New System.Drawing.Size(96, 21)
        Me._srEmergencyCmb.TabIndex = 3
        '
        '_srHeatCmb
        '
        Me._srHeatCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srHeatCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srHeatCmb.FormattingEnabled = True
        Me._srHeatCmb.Items.AddRange(New Object() {"0", "15", "30", "60"})
        Me._srHeatCmb.Location = New System.Drawing.Point(89, 55)
        Me._srHeatCmb.Name = "_srHeatCmb"
        Me._srHeatCmb.Size = New System.Drawing.Size(96, 21)
        Me._srHeatCmb.TabIndex = 5
        '
        '_srHeatPumpCmb
        '
        Me._srHeatPumpCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srHeatPumpCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srHeatPumpCmb.FormattingEnabled = True
        Me._srHeatPumpCmb.Items.AddRange(New Object() {"0", "15", "30", "60"})
        Me._srHeatPumpCmb.Location = New System.Drawing.Point(89, 81)
        Me._srHeatPumpCmb.Name = "_srHeatPumpCmb"
        Me._srHeatPumpCmb.Size = New System.Drawing.Size(96, 21)
        Me._srHeatPumpCmb.TabIndex = 7
        '
        '_srOffCmb
        '
        Me._srOffCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srOffCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srOffCmb.FormattingEnabled = True
        Me._srOffCmb.Items.AddRange(New Object() {"Same as On", "60 Seconds"})
        Me._srOffCmb.Location = New System.Drawing.Point(89, 107)
        Me._srOffCmb.Name = "_srOffCmb"
        Me._srOffCmb.Size = New System.Drawing.Size(96, 21)
        Me._srOffCmb.TabIndex = 9
        Me._toolTips.SetToolTip(Me._srOffCmb, "ICM2 Flag#23")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel2.Controls.Add(Me._fieldSelectProfileLbl, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me._fieldSelectProfileCmb, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(9, 112)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(194, 28)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        '_fieldSelectProfileLbl
        '
        Me._fieldSelectProfileLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._fieldSelectProfileLbl.AutoSize = True
        Me._fieldSelectProfileLbl.Location = New System.Drawing.Point(3, 7)
        Me._fieldSelectProfileLbl.Name = "_fieldSelectProfileLbl"
        Me._fieldSelectProfileLbl.Size = New System.Drawing.Size(94, 13)
        Me._fieldSelectProfileLbl.TabIndex = 0
        Me._fieldSelectProfileLbl.Text = "Field Select Profile"
        '
        '_fieldSelectProfileCmb
        '
        Me._fieldSelectProfileCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._fieldSelectProfileCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._fieldSelectProfileCmb.FormattingEnabled = True
        Me._fieldSelectProfileCmb.Items.AddRange(New Object() {"Cool", "Heat"})
        Me._fieldSelectProfileCmb.Location = New System.Drawing.Point(119, 3)
        Me._fieldSelectProfileCmb.Name = "_fieldSelectProfileCmb"
        Me._fieldSelectProfileCmb.Size = New System.Drawing.Size(70, 21)
        Me._fieldSelectProfileCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._fieldSelectProfileCmb, "ICM2 Flag#22 - Field Select Profile")
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FlowLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 3)
        Me.FlowLayoutPanel1.Controls.Add(Me._selProfileLbl)
        Me.FlowLayoutPanel1.Controls.Add(Me._selProfileCmb)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(291, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(215, 27)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        '_selProfileLbl
        '
        Me._selProfileLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._selProfileLbl.AutoSize = True
        Me._selProfileLbl.Location = New System.Drawing.Point(3, 7)
        Me._selProfileLbl.Name = "_selProfileLbl"
        Me._selProfileLbl.Size = New System.Drawing.Size(36, 13)
        Me._selProfileLbl.TabIndex = 0
        Me._selProfileLbl.Text = "Profile"
        '
        '_selProfileCmb
        '
        Me._selProfileCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._selProfileCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._selProfileCmb.FormattingEnabled = True
        Me._selProfileCmb.Location = New System.Drawing.Point(45, 3)
        Me._selProfileCmb.Name = "_selProfileCmb"
        Me._selProfileCmb.Size = New System.Drawing.Size(167, 21)
        Me._selProfileCmb.TabIndex = 1
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me._heatPumpProfilesGrp)
        Me.FlowLayoutPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.FlowLayoutPanel2.Controls.Add(Me._slewRatesGrp)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(206, 305)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 565.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 118.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._profileTbl, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.profileChart, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._importAllBtn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._exportAllBtn, 2, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(215, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 233.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 169.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(798, 432)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        '_profileTbl
        '
        Me._profileTbl.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me._profileTbl.AllowMergingFixed = C1.Win.C1FlexGrid.AllowMergingEnum.None
        Me._profileTbl.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me._profileTbl.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me._profileTbl.ColumnInfo = resources.GetString("_profileTbl.ColumnInfo")
        Me._profileTbl.Location = New System.Drawing.Point(3, 271)
        Me._profileTbl.Name = "_profileTbl"
        Me._profileTbl.Rows.Count = 9
        Me._profileTbl.Rows.DefaultSize = 17
        Me.TableLayoutPanel1.SetRowSpan(Me._profileTbl, 2)
        Me._profileTbl.Size = New System.Drawing.Size(555, 157)
        Me._profileTbl.StyleInfo = resources.GetString("_profileTbl.StyleInfo")
        Me._profileTbl.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(689, 271)
        Me.Button2.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 27)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Export Profile"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'profileChart
        '
        Me.profileChart.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.profileChart.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        Me.TableLayoutPanel1.SetColumnSpan(Me.profileChart, 3)
        Me.profileChart.ControlPanelVisible = False
        Me.profileChart.Inverted = False
        Me.profileChart.LegendVisible = True
        Me.profileChart.Location = New System.Drawing.Point(3, 38)
        Me.profileChart.Name = "profileChart"
        Me.profileChart.Size = New System.Drawing.Size(792, 227)
        Me.profileChart.TabIndex = 1
        Me.profileChart.Title = "Title"
        Me.profileChart.TitleVisible = False
        Me.profileChart.Use3D = False
        Me.profileChart.XAxisLabelRotation = 0
        Me.profileChart.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.profileChart.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
        Me.profileChart.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
        Me.profileChart.XAxisTitle = "Time (Seconds)"
        Me.profileChart.YAxisLabelRotation = 0
        Me.profileChart.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.profileChart.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
        Me.profileChart.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
        Me.profileChart.YAxisTitle = "Demand (%)"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(577, 271)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 27)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Import Profile"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        '_importAllBtn
        '
        Me._importAllBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._importAllBtn.Location = New System.Drawing.Point(577, 307)
        Me._importAllBtn.Margin = New System.Windows.Forms.Padding(3, 6, 6, 3)
        Me._importAllBtn.Name = "_importAllBtn"
        Me._importAllBtn.Size = New System.Drawing.Size(100, 27)
        Me._importAllBtn.TabIndex = 5
        Me._importAllBtn.Text = "Import All"
        Me._importAllBtn.UseVisualStyleBackColor = True
        '
        '_exportAllBtn
        '
        Me._exportAllBtn.Location = New System.Drawing.Point(689, 307)
        Me._exportAllBtn.Margin = New System.Windows.Forms.Padding(6, 6, 3, 3)
        Me._exportAllBtn.Name = "_exportAllBtn"
        Me._exportAllBtn.Size = New System.Drawing.Size(100, 27)
        Me._exportAllBtn.TabIndex = 6
        Me._exportAllBtn.Text = "Export All"
        Me._exportAllBtn.UseVisualStyleBackColor = True
        '
        '_openFileDialog
        '
        Me._openFileDialog.FileName = "OpenFileDialog1"
        '
        'Ctl_Profile_Editor_DEC_Star
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Name = "Ctl_Profile_Editor_DEC_Star"
        Me.Size = New System.Drawing.Size(1142, 714)
        Me._heatPumpProfilesGrp.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me._slewRatesGrp.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me._profileTbl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _heatPumpProfilesGrp As System.Windows.Forms.GroupBox
    Friend WithEvents _slewRatesGrp As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _hpPreRunLbl As System.Windows.Forms.Label
    Friend WithEvents _hpShortRunLbl As System.Windows.Forms.Label
    Friend WithEvents _hpOffDelayLbl As System.Windows.Forms.Label
    Friend WithEvents _hpPreRunCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _hpShortRunCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _hpOffDelayCmb As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _srCoolLbl As System.Windows.Forms.Label
    Friend WithEvents _srEmergencyLbl As System.Windows.Forms.Label
    Friend WithEvents _srHeatLbl As System.Windows.Forms.Label
    Friend WithEvents _srHeatPumpLbl As System.Windows.Forms.Label
    Friend WithEvents _srOffLbl As System.Windows.Forms.Label
    Friend WithEvents _srCoolCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _srEmergencyCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _srHeatCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _srHeatPumpCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _srOffCmb As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _fieldSelectProfileLbl As System.Windows.Forms.Label
    Friend WithEvents _fieldSelectProfileCmb As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _selProfileLbl As System.Windows.Forms.Label
    Friend WithEvents _selProfileCmb As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _profileTbl As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _importAllBtn As System.Windows.Forms.Button
    Friend WithEvents _exportAllBtn As System.Windows.Forms.Button
    Public WithEvents profileChart As Controls_Configuration.Ctl_Chart_2D

End Class
