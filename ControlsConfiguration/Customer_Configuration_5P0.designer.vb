<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customer_Configuration_5P0
    Inherits CustomerConfigurationBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_5P0))
        Me._ctrl5P0Tbl = New System.Windows.Forms.TableLayoutPanel()
        Me._opModeLbl = New System.Windows.Forms.Label()
        Me._regModeCmb = New System.Windows.Forms.ComboBox()
        Me._voltageLbl = New System.Windows.Forms.Label()
        Me._regModeLbl = New System.Windows.Forms.Label()
        Me._horsePowerLbl = New System.Windows.Forms.Label()
        Me._rotationLbl = New System.Windows.Forms.Label()
        Me._voltageCmb = New System.Windows.Forms.ComboBox()
        Me._opModeCmb = New System.Windows.Forms.ComboBox()
        Me._horsePowerCmb = New System.Windows.Forms.ComboBox()
        Me._rotationCmb = New System.Windows.Forms.ComboBox()
        Me._demandControlGrp = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFieldSelectTaps = New System.Windows.Forms.Label()
        Me._defGLineLbl = New System.Windows.Forms.Label()
        Me._defOLineLbl = New System.Windows.Forms.Label()
        Me._forcedEMLbl = New System.Windows.Forms.Label()
        Me._altKMultipliersLbl = New System.Windows.Forms.Label()
        Me._vSpdSlewRateLbl = New System.Windows.Forms.Label()
        Me._altVSpdWLbl = New System.Windows.Forms.Label()
        Me._hpWithAuxHeatLbl = New System.Windows.Forms.Label()
        Me._instantOffLbl = New System.Windows.Forms.Label()
        Me._defGLineCmb = New System.Windows.Forms.ComboBox()
        Me._defOLineCmb = New System.Windows.Forms.ComboBox()
        Me._forcedEMCmb = New System.Windows.Forms.ComboBox()
        Me._altKMulitpliersCmb = New System.Windows.Forms.ComboBox()
        Me._vSpdSlewRateCmb = New System.Windows.Forms.ComboBox()
        Me._altVSpdWCmb = New System.Windows.Forms.ComboBox()
        Me._hpWithAuxHeatCmb = New System.Windows.Forms.ComboBox()
        Me._instantOffCmb = New System.Windows.Forms.ComboBox()
        Me.cmbFieldSelectTaps = New System.Windows.Forms.ComboBox()
        Me._srCoolLbl = New System.Windows.Forms.Label()
        Me._srCoolCmb = New System.Windows.Forms.ComboBox()
        Me.lblSignalFrequency = New System.Windows.Forms.Label()
        Me.cboSignalFrequency = New System.Windows.Forms.ComboBox()
        Me._tabsCtl = New System.Windows.Forms.TabControl()
        Me._tabTables = New System.Windows.Forms.TabPage()
        Me._table5P0Ctl = New Controls_Configuration.Ctl_Table_5P0()
        Me._tabPWM = New System.Windows.Forms.TabPage()
        Me._pwm5P0Ctl = New Controls_Configuration.Ctl_Configure_PWMSignal_5P0()
        Me._tabMult = New System.Windows.Forms.TabPage()
        Me._mult5P0Ctl = New Controls_Configuration.Ctl_Multiplier_5P0()
        Me._tabAdjFactors = New System.Windows.Forms.TabPage()
        Me._adjFactors5P0Ctl = New Controls_Configuration.Ctl_Adj_Factor_5P0()
        Me._tabProfiles = New System.Windows.Forms.TabPage()
        Me.profileEditor5P0Ctl = New Controls_Configuration.Ctl_Profile_Editor_5P0()
        Me._helpTxt = New System.Windows.Forms.TextBox()
        Me._toolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me._unitsGrp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me._unitsPctOpt = New System.Windows.Forms.RadioButton()
        Me._unitsEnglishOpt = New System.Windows.Forms.RadioButton()
        Me._unitsMetricOpt = New System.Windows.Forms.RadioButton()
        Me.lblMotorType = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._ctrl5P0Tbl.SuspendLayout()
        Me._demandControlGrp.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me._tabsCtl.SuspendLayout()
        Me._tabTables.SuspendLayout()
        Me._tabPWM.SuspendLayout()
        Me._tabMult.SuspendLayout()
        Me._tabAdjFactors.SuspendLayout()
        Me._tabProfiles.SuspendLayout()
        Me._unitsGrp.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_ctrl5P0Tbl
        '
        Me._ctrl5P0Tbl.ColumnCount = 2
        Me._ctrl5P0Tbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me._ctrl5P0Tbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 147.0!))
        Me._ctrl5P0Tbl.Controls.Add(Me._opModeLbl, 0, 0)
        Me._ctrl5P0Tbl.Controls.Add(Me._regModeCmb, 1, 5)
        Me._ctrl5P0Tbl.Controls.Add(Me._voltageLbl, 0, 1)
        Me._ctrl5P0Tbl.Controls.Add(Me._regModeLbl, 0, 5)
        Me._ctrl5P0Tbl.Controls.Add(Me._horsePowerLbl, 0, 2)
        Me._ctrl5P0Tbl.Controls.Add(Me._rotationLbl, 0, 4)
        Me._ctrl5P0Tbl.Controls.Add(Me._voltageCmb, 1, 1)
        Me._ctrl5P0Tbl.Controls.Add(Me._opModeCmb, 1, 0)
        Me._ctrl5P0Tbl.Controls.Add(Me._horsePowerCmb, 1, 2)
        Me._ctrl5P0Tbl.Controls.Add(Me._rotationCmb, 1, 4)
        Me._ctrl5P0Tbl.Location = New System.Drawing.Point(3, 3)
        Me._ctrl5P0Tbl.Name = "_ctrl5P0Tbl"
        Me._ctrl5P0Tbl.RowCount = 6
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._ctrl5P0Tbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me._ctrl5P0Tbl.Size = New System.Drawing.Size(243, 148)
        Me._ctrl5P0Tbl.TabIndex = 0
        '
        '_opModeLbl
        '
        Me._opModeLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._opModeLbl.AutoSize = True
        Me._opModeLbl.Location = New System.Drawing.Point(0, 6)
        Me._opModeLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._opModeLbl.Name = "_opModeLbl"
        Me._opModeLbl.Size = New System.Drawing.Size(83, 13)
        Me._opModeLbl.TabIndex = 0
        Me._opModeLbl.Text = "Operating Mode"
        '
        '_regModeCmb
        '
        Me._regModeCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._regModeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._regModeCmb.Items.AddRange(New Object() {"Torque", "Airflow"})
        Me._regModeCmb.Location = New System.Drawing.Point(99, 124)
        Me._regModeCmb.Name = "_regModeCmb"
        Me._regModeCmb.Size = New System.Drawing.Size(141, 21)
        Me._regModeCmb.TabIndex = 9
        Me._toolTips.SetToolTip(Me._regModeCmb, "ICM2 Flag#4 - Regulation Mode")
        '
        '_voltageLbl
        '
        Me._voltageLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._voltageLbl.AutoSize = True
        Me._voltageLbl.Location = New System.Drawing.Point(0, 32)
        Me._voltageLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._voltageLbl.Name = "_voltageLbl"
        Me._voltageLbl.Size = New System.Drawing.Size(43, 13)
        Me._voltageLbl.TabIndex = 2
        Me._voltageLbl.Text = "Voltage"
        '
        '_regModeLbl
        '
        Me._regModeLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._regModeLbl.AutoSize = True
        Me._regModeLbl.Location = New System.Drawing.Point(0, 128)
        Me._regModeLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._regModeLbl.Name = "_regModeLbl"
        Me._regModeLbl.Size = New System.Drawing.Size(88, 13)
        Me._regModeLbl.TabIndex = 8
        Me._regModeLbl.Text = "Regulation Mode"
        '
        '_horsePowerLbl
        '
        Me._horsePowerLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._horsePowerLbl.AutoSize = True
        Me._horsePowerLbl.Location = New System.Drawing.Point(0, 59)
        Me._horsePowerLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._horsePowerLbl.Name = "_horsePowerLbl"
        Me._horsePowerLbl.Size = New System.Drawing.Size(64, 13)
        Me._horsePowerLbl.TabIndex = 4
        Me._horsePowerLbl.Text = "Horsepower"
        '
        '_rotationLbl
        '
        Me._rotationLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._rotationLbl.AutoSize = True
        Me._rotationLbl.Location = New System.Drawing.Point(0, 101)
        Me._rotationLbl.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me._rotationLbl.Name = "_rotationLbl"
        Me._rotationLbl.Size = New System.Drawing.Size(92, 13)
        Me._rotationLbl.TabIndex = 6
        Me._rotationLbl.Text = "Rotation Direction"
        '
        '_voltageCmb
        '
        Me._voltageCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._voltageCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._voltageCmb.Items.AddRange(New Object() {"120v/240v", "120v/240v/277v"})
        Me._voltageCmb.Location = New System.Drawing.Point(99, 29)
        Me._voltageCmb.Name = "_voltageCmb"
        Me._voltageCmb.Size = New System.Drawing.Size(141, 21)
        Me._voltageCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._voltageCmb, "Voltage")
        '
        '_opModeCmb
        '
        Me._opModeCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._opModeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._opModeCmb.Items.AddRange(New Object() {"Thermostat-Controlled", "Variable Speed w/ Enable", "Autoswitch", "No Run", "Variable Speed w/o Enable"})
        Me._opModeCmb.Location = New System.Drawing.Point(99, 3)
        Me._opModeCmb.Name = "_opModeCmb"
        Me._opModeCmb.Size = New System.Drawing.Size(141, 21)
        Me._opModeCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._opModeCmb, "ICM2 Flag#9 - Operating Mode")
        '
        '_horsePowerCmb
        '
        Me._horsePowerCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._horsePowerCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._horsePowerCmb.Items.AddRange(New Object() {"1/3", "1/2", "3/4", "1"})
        Me._horsePowerCmb.Location = New System.Drawing.Point(99, 55)
        Me._horsePowerCmb.Name = "_horsePowerCmb"
        Me._horsePowerCmb.Size = New System.Drawing.Size(141, 21)
        Me._horsePowerCmb.TabIndex = 5
        Me._toolTips.SetToolTip(Me._horsePowerCmb, "Horsepower")
        '
        '_rotationCmb
        '
        Me._rotationCmb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._rotationCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._rotationCmb.Items.AddRange(New Object() {"CCW", "CW"})
        Me._rotationCmb.Location = New System.Drawing.Point(99, 98)
        Me._rotationCmb.Name = "_rotationCmb"
        Me._rotationCmb.Size = New System.Drawing.Size(141, 21)
        Me._rotationCmb.TabIndex = 7
        Me._toolTips.SetToolTip(Me._rotationCmb, "ICM2 Flag#16 - Rotation Direction")
        '
        '_demandControlGrp
        '
        Me._demandControlGrp.Controls.Add(Me.TableLayoutPanel1)
        Me._demandControlGrp.Location = New System.Drawing.Point(252, 9)
        Me._demandControlGrp.Name = "_demandControlGrp"
        Me._demandControlGrp.Size = New System.Drawing.Size(500, 175)
        Me._demandControlGrp.TabIndex = 1
        Me._demandControlGrp.TabStop = False
        Me._demandControlGrp.Text = "Demand Control"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 168.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblFieldSelectTaps, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me._defGLineLbl, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._defOLineLbl, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._forcedEMLbl, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._altKMultipliersLbl, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._vSpdSlewRateLbl, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._altVSpdWLbl, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._hpWithAuxHeatLbl, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._instantOffLbl, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._defGLineCmb, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._defOLineCmb, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._forcedEMCmb, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._altKMulitpliersCmb, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me._vSpdSlewRateCmb, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me._altVSpdWCmb, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me._hpWithAuxHeatCmb, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me._instantOffCmb, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFieldSelectTaps, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me._srCoolLbl, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me._srCoolCmb, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSignalFrequency, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cboSignalFrequency, 1, 5)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 14)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(488, 154)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblFieldSelectTaps
        '
        Me.lblFieldSelectTaps.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFieldSelectTaps.AutoSize = True
        Me.lblFieldSelectTaps.Location = New System.Drawing.Point(3, 110)
        Me.lblFieldSelectTaps.Name = "lblFieldSelectTaps"
        Me.lblFieldSelectTaps.Size = New System.Drawing.Size(89, 13)
        Me.lblFieldSelectTaps.TabIndex = 16
        Me.lblFieldSelectTaps.Text = "Field Select Taps"
        '
        '_defGLineLbl
        '
        Me._defGLineLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._defGLineLbl.AutoSize = True
        Me._defGLineLbl.Location = New System.Drawing.Point(3, 6)
        Me._defGLineLbl.Name = "_defGLineLbl"
        Me._defGLineLbl.Size = New System.Drawing.Size(85, 13)
        Me._defGLineLbl.TabIndex = 0
        Me._defGLineLbl.Text = "G Line Definition"
        '
        '_defOLineLbl
        '
        Me._defOLineLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._defOLineLbl.AutoSize = True
        Me._defOLineLbl.Location = New System.Drawing.Point(3, 32)
        Me._defOLineLbl.Name = "_defOLineLbl"
        Me._defOLineLbl.Size = New System.Drawing.Size(85, 13)
        Me._defOLineLbl.TabIndex = 2
        Me._defOLineLbl.Text = "O Line Definition"
        '
        '_forcedEMLbl
        '
        Me._forcedEMLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._forcedEMLbl.AutoSize = True
        Me._forcedEMLbl.Location = New System.Drawing.Point(3, 58)
        Me._forcedEMLbl.Name = "_forcedEMLbl"
        Me._forcedEMLbl.Size = New System.Drawing.Size(59, 13)
        Me._forcedEMLbl.TabIndex = 4
        Me._forcedEMLbl.Text = "Forced EM"
        '
        '_altKMultipliersLbl
        '
        Me._altKMultipliersLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._altKMultipliersLbl.AutoSize = True
        Me._altKMultipliersLbl.Location = New System.Drawing.Point(3, 84)
        Me._altKMultipliersLbl.Name = "_altKMultipliersLbl"
        Me._altKMultipliersLbl.Size = New System.Drawing.Size(58, 13)
        Me._altKMultipliersLbl.TabIndex = 6
        Me._altKMultipliersLbl.Text = "Use Alt K's"
        '
        '_vSpdSlewRateLbl
        '
        Me._vSpdSlewRateLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._vSpdSlewRateLbl.AutoSize = True
        Me._vSpdSlewRateLbl.Location = New System.Drawing.Point(192, 6)
        Me._vSpdSlewRateLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._vSpdSlewRateLbl.Name = "_vSpdSlewRateLbl"
        Me._vSpdSlewRateLbl.Size = New System.Drawing.Size(85, 13)
        Me._vSpdSlewRateLbl.TabIndex = 8
        Me._vSpdSlewRateLbl.Text = "VSpd Slew Rate"
        '
        '_altVSpdWLbl
        '
        Me._altVSpdWLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._altVSpdWLbl.AutoSize = True
        Me._altVSpdWLbl.Location = New System.Drawing.Point(192, 32)
        Me._altVSpdWLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._altVSpdWLbl.Name = "_altVSpdWLbl"
        Me._altVSpdWLbl.Size = New System.Drawing.Size(92, 13)
        Me._altVSpdWLbl.TabIndex = 10
        Me._altVSpdWLbl.Text = "Alternate VSpd W"
        '
        '_hpWithAuxHeatLbl
        '
        Me._hpWithAuxHeatLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._hpWithAuxHeatLbl.AutoSize = True
        Me._hpWithAuxHeatLbl.Location = New System.Drawing.Point(192, 58)
        Me._hpWithAuxHeatLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._hpWithAuxHeatLbl.Name = "_hpWithAuxHeatLbl"
        Me._hpWithAuxHeatLbl.Size = New System.Drawing.Size(119, 13)
        Me._hpWithAuxHeatLbl.TabIndex = 12
        Me._hpWithAuxHeatLbl.Text = "Heat Pump + Aux. Heat"
        '
        '_instantOffLbl
        '
        Me._instantOffLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._instantOffLbl.AutoSize = True
        Me._instantOffLbl.Location = New System.Drawing.Point(192, 84)
        Me._instantOffLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me._instantOffLbl.Name = "_instantOffLbl"
        Me._instantOffLbl.Size = New System.Drawing.Size(56, 13)
        Me._instantOffLbl.TabIndex = 14
        Me._instantOffLbl.Text = "Instant Off"
        '
        '_defGLineCmb
        '
        Me._defGLineCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._defGLineCmb.FormattingEnabled = True
        Me._defGLineCmb.Items.AddRange(New Object() {"Master", "Non-Master"})
        Me._defGLineCmb.Location = New System.Drawing.Point(105, 3)
        Me._defGLineCmb.Name = "_defGLineCmb"
        Me._defGLineCmb.Size = New System.Drawing.Size(81, 21)
        Me._defGLineCmb.TabIndex = 1
        Me._toolTips.SetToolTip(Me._defGLineCmb, "ICM2 Flag#11 - G Line Definition")
        '
        '_defOLineCmb
        '
        Me._defOLineCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._defOLineCmb.FormattingEnabled = True
        Me._defOLineCmb.Items.AddRange(New Object() {"Cool", "Heat Pump"})
        Me._defOLineCmb.Location = New System.Drawing.Point(105, 29)
        Me._defOLineCmb.Name = "_defOLineCmb"
        Me._defOLineCmb.Size = New System.Drawing.Size(81, 21)
        Me._defOLineCmb.TabIndex = 3
        Me._toolTips.SetToolTip(Me._defOLineCmb, "ICM2 Flag#18 - O Line Definition")
        '
        '_forcedEMCmb
        '
        Me._forcedEMCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._forcedEMCmb.FormattingEnabled = True
        Me._forcedEMCmb.Items.AddRange(New Object() {"No", "Yes"})
        Me._forcedEMCmb.Location = New System.Drawing.Point(105, 55)
        Me._forcedEMCmb.Name = "_forcedEMCmb"
        Me._forcedEMCmb.Size = New System.Drawing.Size(81, 21)
        Me._forcedEMCmb.TabIndex = 5
        Me._toolTips.SetToolTip(Me._forcedEMCmb, "ICM2 Flag#25 - Forced EM")
        '
        '_altKMulitpliersCmb
        '
        Me._altKMulitpliersCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._altKMulitpliersCmb.FormattingEnabled = True
        Me._altKMulitpliersCmb.Items.AddRange(New Object() {"No", "Yes"})
        Me._altKMulitpliersCmb.Location = New System.Drawing.Point(105, 81)
        Me._altKMulitpliersCmb.Name = "_altKMulitpliersCmb"
        Me._altKMulitpliersCmb.Size = New System.Drawing.Size(81, 21)
        Me._altKMulitpliersCmb.TabIndex = 7
        Me._toolTips.SetToolTip(Me._altKMulitpliersCmb, "ICM2 Flag#24 - Option to enable use of alternate K multipliers for K2SpdLo and KEm.")
        '
        '_vSpdSlewRateCmb
        '
        Me._vSpdSlewRateCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._vSpdSlewRateCmb.FormattingEnabled = True
        Me._vSpdSlewRateCmb.Items.AddRange(New Object() {"None", "Same as Cool"})
        Me._vSpdSlewRateCmb.Location = New System.Drawing.Point(320, 3)
        Me._vSpdSlewRateCmb.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me._vSpdSlewRateCmb.Name = "_vSpdSlewRateCmb"
        Me._vSpdSlewRateCmb.Size = New System.Drawing.Size(168, 21)
        Me._vSpdSlewRateCmb.TabIndex = 9
        Me._toolTips.SetToolTip(Me._vSpdSlewRateCmb, "ICM2 Flag#20 - VSpd Slew Rate")
        '
        '_altVSpdWCmb
        '
        Me._altVSpdWCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._altVSpdWCmb.FormattingEnabled = True
        Me._altVSpdWCmb.Items.AddRange(New Object() {"Normal (Min/Max)", "Heat Pump / Cool Delay", "Back"})
        Me._altVSpdWCmb.Location = New System.Drawing.Point(320, 29)
        Me._altVSpdWCmb.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me._altVSpdWCmb.Name = "_altVSpdWCmb"
        Me._altVSpdWCmb.Size = New System.Drawing.Size(168, 21)
        Me._altVSpdWCmb.TabIndex = 11
        Me._toolTips.SetToolTip(Me._altVSpdWCmb, "ICM2 Flag#12 - Alternate VSpd W")
        '
        '_hpWithAuxHeatCmb
        '
        Me._hpWithAuxHeatCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._hpWithAuxHeatCmb.FormattingEnabled = True
        Me._hpWithAuxHeatCmb.Items.AddRange(New Object() {"Use > of Back OR HP Tables", "Use Backup Table Only"})
        Me._hpWithAuxHeatCmb.Location = New System.Drawing.Point(320, 55)
        Me._hpWithAuxHeatCmb.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me._hpWithAuxHeatCmb.Name = "_hpWithAuxHeatCmb"
        Me._hpWithAuxHeatCmb.Size = New System.Drawing.Size(168, 21)
        Me._hpWithAuxHeatCmb.TabIndex = 13
        Me._toolTips.SetToolTip(Me._hpWithAuxHeatCmb, "ICM2 Flag#17 - Heat Pump with Auxiliary Heat")
        '
        '_instantOffCmb
        '
        Me._instantOffCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._instantOffCmb.FormattingEnabled = True
        Me._instantOffCmb.Items.AddRange(New Object() {"No", "Yes"})
        Me._instantOffCmb.Location = New System.Drawing.Point(320, 81)
        Me._instantOffCmb.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me._instantOffCmb.Name = "_instantOffCmb"
        Me._instantOffCmb.Size = New System.Drawing.Size(168, 21)
        Me._instantOffCmb.TabIndex = 15
        Me._toolTips.SetToolTip(Me._instantOffCmb, "ICM2 Flag#6 - Instant Off")
        '
        'cmbFieldSelectTaps
        '
        Me.cmbFieldSelectTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldSelectTaps.FormattingEnabled = True
        Me.cmbFieldSelectTaps.Items.AddRange(New Object() {"ICM2+", "ICM1"})
        Me.cmbFieldSelectTaps.Location = New System.Drawing.Point(105, 107)
        Me.cmbFieldSelectTaps.Name = "cmbFieldSelectTaps"
        Me.cmbFieldSelectTaps.Size = New System.Drawing.Size(81, 21)
        Me.cmbFieldSelectTaps.TabIndex = 17
        Me._toolTips.SetToolTip(Me.cmbFieldSelectTaps, "ICM2 Flag#10 - Option to enable use of alternate K multipliers for K2SpdLo and KEm.")
        '
        '_srCoolLbl
        '
        Me._srCoolLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me._srCoolLbl.AutoSize = True
        Me._srCoolLbl.Location = New System.Drawing.Point(192, 110)
        Me._srCoolLbl.Name = "_srCoolLbl"
        Me._srCoolLbl.Size = New System.Drawing.Size(110, 13)
        Me._srCoolLbl.TabIndex = 18
        Me._srCoolLbl.Text = "Cool Mode Slew Rate"
        '
        '_srCoolCmb
        '
        Me._srCoolCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._srCoolCmb.FormattingEnabled = True
        Me._srCoolCmb.Items.AddRange(New Object() {"0", "15", "30", "60"})
        Me._srCoolCmb.Location = New System.Drawing.Point(320, 107)
        Me._srCoolCmb.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me._srCoolCmb.Name = "_srCoolCmb"
        Me._srCoolCmb.Size = New System.Drawing.Size(168, 21)
        Me._srCoolCmb.TabIndex = 19
        '
        'lblSignalFrequency
        '
        Me.lblSignalFrequency.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSignalFrequency.AutoSize = True
        Me.lblSignalFrequency.Location = New System.Drawing.Point(3, 136)
        Me.lblSignalFrequency.Name = "lblSignalFrequency"
        Me.lblSignalFrequency.Size = New System.Drawing.Size(89, 13)
        Me.lblSignalFrequency.TabIndex = 20
        Me.lblSignalFrequency.Text = "Signal Frequency"
        '
        'cboSignalFrequency
        '
        Me.cboSignalFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSignalFrequency.FormattingEnabled = True
        Me.cboSignalFrequency.Items.AddRange(New Object() {"70 - 93 Hz", "70 - 110 Hz"})
        Me.cboSignalFrequency.Location = New System.Drawing.Point(105, 133)
        Me.cboSignalFrequency.Name = "cboSignalFrequency"
        Me.cboSignalFrequency.Size = New System.Drawing.Size(81, 21)
        Me.cboSignalFrequency.TabIndex = 21
        Me._toolTips.SetToolTip(Me.cboSignalFrequency, "A signal frequency of 70 - 110 Hz is the standard frequency range for 60 Hz systems.  " & vbCrLf & "Alternately, a signal frequency of 70 - 93 Hz is the standard frequency range for 50 Hz systems.")
        '
        '_tabsCtl
        '
        Me._tabsCtl.Controls.Add(Me._tabTables)
        Me._tabsCtl.Controls.Add(Me._tabPWM)
        Me._tabsCtl.Controls.Add(Me._tabMult)
        Me._tabsCtl.Controls.Add(Me._tabAdjFactors)
        Me._tabsCtl.Controls.Add(Me._tabProfiles)
        Me._tabsCtl.Location = New System.Drawing.Point(6, 224)
        Me._tabsCtl.Name = "_tabsCtl"
        Me._tabsCtl.SelectedIndex = 0
        Me._tabsCtl.Size = New System.Drawing.Size(1025, 469)
        Me._tabsCtl.TabIndex = 3
        '
        '_tabTables
        '
        Me._tabTables.Controls.Add(Me._table5P0Ctl)
        Me._tabTables.Location = New System.Drawing.Point(4, 22)
        Me._tabTables.Name = "_tabTables"
        Me._tabTables.Size = New System.Drawing.Size(1017, 443)
        Me._tabTables.TabIndex = 1
        Me._tabTables.Text = "Tables"
        Me._tabTables.UseVisualStyleBackColor = True
        '
        '_table5P0Ctl
        '
        Me._table5P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._table5P0Ctl.Location = New System.Drawing.Point(0, 0)
        Me._table5P0Ctl.Name = "_table5P0Ctl"
        Me._table5P0Ctl.Size = New System.Drawing.Size(1017, 443)
        Me._table5P0Ctl.TabIndex = 0
        '
        '_tabPWM
        '
        Me._tabPWM.Controls.Add(Me._pwm5P0Ctl)
        Me._tabPWM.Location = New System.Drawing.Point(4, 22)
        Me._tabPWM.Name = "_tabPWM"
        Me._tabPWM.Size = New System.Drawing.Size(1017, 443)
        Me._tabPWM.TabIndex = 4
        Me._tabPWM.Text = "PWM Signal"
        Me._tabPWM.UseVisualStyleBackColor = True
        '
        '_pwm5P0Ctl
        '
        Me._pwm5P0Ctl.App = Nothing
        Me._pwm5P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._pwm5P0Ctl.EE = Nothing
        Me._pwm5P0Ctl.Location = New System.Drawing.Point(0, 0)
        Me._pwm5P0Ctl.Name = "_pwm5P0Ctl"
        Me._pwm5P0Ctl.Size = New System.Drawing.Size(1017, 443)
        Me._pwm5P0Ctl.TabIndex = 0
        '
        '_tabMult
        '
        Me._tabMult.Controls.Add(Me._mult5P0Ctl)
        Me._tabMult.Location = New System.Drawing.Point(4, 22)
        Me._tabMult.Name = "_tabMult"
        Me._tabMult.Size = New System.Drawing.Size(1017, 443)
        Me._tabMult.TabIndex = 0
        Me._tabMult.Text = "Multipliers"
        Me._tabMult.UseVisualStyleBackColor = True
        '
        '_mult5P0Ctl
        '
        Me._mult5P0Ctl.App = Nothing
        Me._mult5P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._mult5P0Ctl.Location = New System.Drawing.Point(0, 0)
        Me._mult5P0Ctl.Name = "_mult5P0Ctl"
        Me._mult5P0Ctl.Size = New System.Drawing.Size(192, 74)
        Me._mult5P0Ctl.TabIndex = 0
        '
        '_tabAdjFactors
        '
        Me._tabAdjFactors.Controls.Add(Me._adjFactors5P0Ctl)
        Me._tabAdjFactors.Location = New System.Drawing.Point(4, 22)
        Me._tabAdjFactors.Name = "_tabAdjFactors"
        Me._tabAdjFactors.Size = New System.Drawing.Size(1017, 443)
        Me._tabAdjFactors.TabIndex = 2
        Me._tabAdjFactors.Text = "Adjust Factors"
        Me._tabAdjFactors.UseVisualStyleBackColor = True
        '
        '_adjFactors5P0Ctl
        '
        Me._adjFactors5P0Ctl.DemandUnits = ECM_Objects.UserMemory.UnitsType.English
        Me._adjFactors5P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._adjFactors5P0Ctl.EE = Nothing
        Me._adjFactors5P0Ctl.Location = New System.Drawing.Point(0, 0)
        Me._adjFactors5P0Ctl.Name = "_adjFactors5P0Ctl"
        Me._adjFactors5P0Ctl.Size = New System.Drawing.Size(1017, 443)
        Me._adjFactors5P0Ctl.TabIndex = 0
        '
        '_tabProfiles
        '
        Me._tabProfiles.Controls.Add(Me.profileEditor5P0Ctl)
        Me._tabProfiles.Location = New System.Drawing.Point(4, 22)
        Me._tabProfiles.Name = "_tabProfiles"
        Me._tabProfiles.Size = New System.Drawing.Size(1017, 443)
        Me._tabProfiles.TabIndex = 3
        Me._tabProfiles.Text = "Profiles"
        Me._tabProfiles.UseVisualStyleBackColor = True
        '
        'profileEditor5P0Ctl
        '
        Me.profileEditor5P0Ctl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.profileEditor5P0Ctl.Location = New System.Drawing.Point(0, 0)
        Me.profileEditor5P0Ctl.Name = "profileEditor5P0Ctl"
        Me.profileEditor5P0Ctl.Size = New System.Drawing.Size(1017, 443)
        Me.profileEditor5P0Ctl.TabIndex = 0
        '
        '_helpTxt
        '
        Me._helpTxt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._helpTxt.Location = New System.Drawing.Point(0, 695)
        Me._helpTxt.Multiline = True
        Me._helpTxt.Name = "_helpTxt"
        Me._helpTxt.ReadOnly = True
        Me._helpTxt.Size = New System.Drawing.Size(1034, 30)
        Me._helpTxt.TabIndex = 4
        Me._helpTxt.TabStop = False
        '
        '_unitsGrp
        '
        Me._unitsGrp.Controls.Add(Me.FlowLayoutPanel1)
        Me._unitsGrp.Location = New System.Drawing.Point(758, 9)
        Me._unitsGrp.Name = "_unitsGrp"
        Me._unitsGrp.Size = New System.Drawing.Size(222, 108)
        Me._unitsGrp.TabIndex = 2
        Me._unitsGrp.TabStop = False
        Me._unitsGrp.Text = "Demand Units"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsPctOpt)
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsEnglishOpt)
        Me.FlowLayoutPanel1.Controls.Add(Me._unitsMetricOpt)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(208, 83)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        '_unitsPctOpt
        '
        Me._unitsPctOpt.AutoSize = True
        Me._unitsPctOpt.Location = New System.Drawing.Point(3, 3)
        Me._unitsPctOpt.Name = "_unitsPctOpt"
        Me._unitsPctOpt.Size = New System.Drawing.Size(187, 17)
        Me._unitsPctOpt.TabIndex = 0
        Me._unitsPctOpt.Text = "Percent of Motor Max Demand (%)"
        Me._unitsPctOpt.UseVisualStyleBackColor = True
        '
        '_unitsEnglishOpt
        '
        Me._unitsEnglishOpt.AutoSize = True
        Me._unitsEnglishOpt.Checked = True
        Me._unitsEnglishOpt.Location = New System.Drawing.Point(3, 26)
        Me._unitsEnglishOpt.Name = "_unitsEnglishOpt"
        Me._unitsEnglishOpt.Size = New System.Drawing.Size(59, 17)
        Me._unitsEnglishOpt.TabIndex = 1
        Me._unitsEnglishOpt.TabStop = True
        Me._unitsEnglishOpt.Text = "English"
        Me._unitsEnglishOpt.UseVisualStyleBackColor = True
        '
        '_unitsMetricOpt
        '
        Me._unitsMetricOpt.AutoSize = True
        Me._unitsMetricOpt.Location = New System.Drawing.Point(3, 49)
        Me._unitsMetricOpt.Name = "_unitsMetricOpt"
        Me._unitsMetricOpt.Size = New System.Drawing.Size(54, 17)
        Me._unitsMetricOpt.TabIndex = 2
        Me._unitsMetricOpt.Text = "Metric"
        Me._unitsMetricOpt.UseVisualStyleBackColor = True
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(843, 205)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 32
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(831, 117)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_5P0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me._unitsGrp)
        Me.Controls.Add(Me._helpTxt)
        Me.Controls.Add(Me._tabsCtl)
        Me.Controls.Add(Me._demandControlGrp)
        Me.Controls.Add(Me._ctrl5P0Tbl)
        Me.Name = "Customer_Configuration_5P0"
        Me.Size = New System.Drawing.Size(1034, 725)
        Me._ctrl5P0Tbl.ResumeLayout(False)
        Me._ctrl5P0Tbl.PerformLayout()
        Me._demandControlGrp.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me._tabsCtl.ResumeLayout(False)
        Me._tabTables.ResumeLayout(False)
        Me._tabPWM.ResumeLayout(False)
        Me._tabMult.ResumeLayout(False)
        Me._tabAdjFactors.ResumeLayout(False)
        Me._tabProfiles.ResumeLayout(False)
        Me._unitsGrp.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _ctrl5P0Tbl As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _opModeLbl As System.Windows.Forms.Label
    Friend WithEvents _regModeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _voltageLbl As System.Windows.Forms.Label
    Friend WithEvents _regModeLbl As System.Windows.Forms.Label
    Friend WithEvents _horsePowerLbl As System.Windows.Forms.Label
    Friend WithEvents _rotationLbl As System.Windows.Forms.Label
    Friend WithEvents _voltageCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _opModeCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _horsePowerCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _rotationCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _demandControlGrp As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _defGLineLbl As System.Windows.Forms.Label
    Friend WithEvents _defOLineLbl As System.Windows.Forms.Label
    Friend WithEvents _forcedEMLbl As System.Windows.Forms.Label
    Friend WithEvents _altKMultipliersLbl As System.Windows.Forms.Label
    Friend WithEvents _vSpdSlewRateLbl As System.Windows.Forms.Label
    Friend WithEvents _altVSpdWLbl As System.Windows.Forms.Label
    Friend WithEvents _hpWithAuxHeatLbl As System.Windows.Forms.Label
    Friend WithEvents _instantOffLbl As System.Windows.Forms.Label
    Friend WithEvents _defGLineCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _defOLineCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _forcedEMCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _altKMulitpliersCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _vSpdSlewRateCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _altVSpdWCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _hpWithAuxHeatCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _instantOffCmb As System.Windows.Forms.ComboBox
    Friend WithEvents _tabsCtl As System.Windows.Forms.TabControl
    Friend WithEvents _tabTables As System.Windows.Forms.TabPage
    Friend WithEvents _table5P0Ctl As Controls_Configuration.Ctl_Table_5P0
    Friend WithEvents _tabMult As System.Windows.Forms.TabPage
    Friend WithEvents _mult5P0Ctl As Controls_Configuration.Ctl_Multiplier_5P0
    Friend WithEvents _tabAdjFactors As System.Windows.Forms.TabPage
    Friend WithEvents _adjFactors5P0Ctl As Controls_Configuration.Ctl_Adj_Factor_5P0
    Friend WithEvents _tabProfiles As System.Windows.Forms.TabPage
    Friend WithEvents _helpTxt As System.Windows.Forms.TextBox
    Friend WithEvents _toolTips As System.Windows.Forms.ToolTip
    Friend WithEvents _unitsGrp As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _unitsPctOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _unitsEnglishOpt As System.Windows.Forms.RadioButton
    Friend WithEvents _unitsMetricOpt As System.Windows.Forms.RadioButton
    Friend WithEvents lblFieldSelectTaps As System.Windows.Forms.Label
    Friend WithEvents cmbFieldSelectTaps As System.Windows.Forms.ComboBox
    Friend WithEvents _srCoolLbl As System.Windows.Forms.Label
    Friend WithEvents _srCoolCmb As System.Windows.Forms.ComboBox
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents profileEditor5P0Ctl As Controls_Configuration.Ctl_Profile_Editor_5P0
    Friend WithEvents lblSignalFrequency As System.Windows.Forms.Label
    Friend WithEvents cboSignalFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents _tabPWM As System.Windows.Forms.TabPage
    Friend WithEvents _pwm5P0Ctl As Controls_Configuration.Ctl_Configure_PWMSignal_5P0
End Class
