<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customer_Configuration_CR59_Lorrovex
    Inherits Controls_Configuration.CustomerConfigurationBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D
    Public WithEvents lblMotorType As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblHP As System.Windows.Forms.Label
    Friend WithEvents cboHP As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    Friend WithEvents rbSpecPct As System.Windows.Forms.RadioButton
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPgmVolts As System.Windows.Forms.Label
    Friend WithEvents cboPgmVolts As System.Windows.Forms.ComboBox
    Friend WithEvents rbSpecSpeed As System.Windows.Forms.RadioButton
    Friend WithEvents gbSpeedPref As System.Windows.Forms.GroupBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents cboNumStages As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumStages As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customer_Configuration_CR59_Lorrovex))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblHP = New System.Windows.Forms.Label
        Me.cboHP = New System.Windows.Forms.ComboBox
        Me.lblNumTaps = New System.Windows.Forms.Label
        Me.cboNumTaps = New System.Windows.Forms.ComboBox
        Me.gbSpeedPref = New System.Windows.Forms.GroupBox
        Me.rbSpecPct = New System.Windows.Forms.RadioButton
        Me.rbSpecSpeed = New System.Windows.Forms.RadioButton
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboPgmVolts = New System.Windows.Forms.ComboBox
        Me.cboNumStages = New System.Windows.Forms.ComboBox
        Me.cboMode = New System.Windows.Forms.ComboBox
        Me.lblPgmVolts = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.lblNumStages = New System.Windows.Forms.Label
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D
        Me.lblMotorType = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSpeedPref.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(4, 128)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 4
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(340, 96)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 7
        '
        'lblHP
        '
        Me.lblHP.Location = New System.Drawing.Point(4, 92)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(96, 21)
        Me.lblHP.TabIndex = 8
        Me.lblHP.Text = "Horsepower"
        Me.lblHP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHP
        '
        Me.cboHP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHP.Items.AddRange(New Object() {"1/10", "1/15"})
        Me.cboHP.Location = New System.Drawing.Point(100, 92)
        Me.cboHP.Name = "cboHP"
        Me.cboHP.Size = New System.Drawing.Size(132, 21)
        Me.cboHP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboHP, "Select the Horsepower of this design.")
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(4, 68)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(80, 21)
        Me.lblNumTaps.TabIndex = 9
        Me.lblNumTaps.Text = "Num. Speeds"
        Me.lblNumTaps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"0", "1"})
        Me.cboNumTaps.Location = New System.Drawing.Point(100, 68)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(132, 21)
        Me.cboNumTaps.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboNumTaps, "Select the number of discrete speeds for the motor.")
        '
        'gbSpeedPref
        '
        Me.gbSpeedPref.Controls.Add(Me.rbSpecPct)
        Me.gbSpeedPref.Controls.Add(Me.rbSpecSpeed)
        Me.gbSpeedPref.Location = New System.Drawing.Point(346, 21)
        Me.gbSpeedPref.Name = "gbSpeedPref"
        Me.gbSpeedPref.Size = New System.Drawing.Size(140, 92)
        Me.gbSpeedPref.TabIndex = 7
        Me.gbSpeedPref.TabStop = False
        Me.gbSpeedPref.Text = "Speed Preference"
        '
        'rbSpecPct
        '
        Me.rbSpecPct.Location = New System.Drawing.Point(16, 48)
        Me.rbSpecPct.Name = "rbSpecPct"
        Me.rbSpecPct.Size = New System.Drawing.Size(108, 36)
        Me.rbSpecPct.TabIndex = 1
        Me.rbSpecPct.Text = "Specify Percent of Full Output"
        '
        'rbSpecSpeed
        '
        Me.rbSpecSpeed.Checked = True
        Me.rbSpecSpeed.Location = New System.Drawing.Point(16, 20)
        Me.rbSpecSpeed.Name = "rbSpecSpeed"
        Me.rbSpecSpeed.Size = New System.Drawing.Size(108, 20)
        Me.rbSpecSpeed.TabIndex = 0
        Me.rbSpecSpeed.TabStop = True
        Me.rbSpecSpeed.Text = "Specify Speed"
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHelp.Location = New System.Drawing.Point(0, 414)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(670, 173)
        Me.txtHelp.TabIndex = 22
        Me.txtHelp.TabStop = False
        '
        'cboPgmVolts
        '
        Me.cboPgmVolts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPgmVolts.Items.AddRange(New Object() {"115Vac", "208-230Vac"})
        Me.cboPgmVolts.Location = New System.Drawing.Point(100, 44)
        Me.cboPgmVolts.Name = "cboPgmVolts"
        Me.cboPgmVolts.Size = New System.Drawing.Size(132, 21)
        Me.cboPgmVolts.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboPgmVolts, "Select voltage of motors that will be used with this motor program.")
        '
        'cboNumStages
        '
        Me.cboNumStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumStages.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cboNumStages.Location = New System.Drawing.Point(100, 68)
        Me.cboNumStages.Name = "cboNumStages"
        Me.cboNumStages.Size = New System.Drawing.Size(132, 21)
        Me.cboNumStages.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.cboNumStages, "Select the number of discrete speeds for the motor.")
        Me.cboNumStages.Visible = False
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Items.AddRange(New Object() {"Discrete Speeds"})
        Me.cboMode.Location = New System.Drawing.Point(100, 8)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(132, 21)
        Me.cboMode.TabIndex = 25
        Me.cboMode.Visible = False
        '
        'lblPgmVolts
        '
        Me.lblPgmVolts.Location = New System.Drawing.Point(4, 44)
        Me.lblPgmVolts.Name = "lblPgmVolts"
        Me.lblPgmVolts.Size = New System.Drawing.Size(96, 21)
        Me.lblPgmVolts.TabIndex = 24
        Me.lblPgmVolts.Text = "Voltage (50-60Hz)"
        Me.lblPgmVolts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(4, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(96, 21)
        Me.lblMode.TabIndex = 26
        Me.lblMode.Text = "Mode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMode.Visible = False
        '
        'lblNumStages
        '
        Me.lblNumStages.Location = New System.Drawing.Point(4, 68)
        Me.lblNumStages.Name = "lblNumStages"
        Me.lblNumStages.Size = New System.Drawing.Size(96, 21)
        Me.lblNumStages.TabIndex = 28
        Me.lblNumStages.Text = "Num. Stages"
        Me.lblNumStages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNumStages.Visible = False
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(346, 128)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 29
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
        Me.ChartDemand.XAxisLabelRotation = 0
        Me.ChartDemand.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.InsideLabels
        Me.ChartDemand.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTitle = "Programmed Speed"
        Me.ChartDemand.YAxisLabelRotation = 0
        Me.ChartDemand.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.InsideLabels
        Me.ChartDemand.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTitle = "Speed (RPM)"
        '
        'lblMotorType
        '
        Me.lblMotorType.Location = New System.Drawing.Point(537, 104)
        Me.lblMotorType.Name = "lblMotorType"
        Me.lblMotorType.Size = New System.Drawing.Size(84, 16)
        Me.lblMotorType.TabIndex = 32
        Me.lblMotorType.Text = "Motor Type"
        Me.lblMotorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(525, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'Customer_Configuration_CR59_Lorrovex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.lblMotorType)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.lblNumStages)
        Me.Controls.Add(Me.cboNumStages)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.gbSpeedPref)
        Me.Controls.Add(Me.lblPgmVolts)
        Me.Controls.Add(Me.cboPgmVolts)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.lblNumTaps)
        Me.Controls.Add(Me.cboNumTaps)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.cboHP)
        Me.Controls.Add(Me.tapsgrid)
        Me.Name = "Customer_Configuration_CR59_Lorrovex"
        Me.Size = New System.Drawing.Size(670, 587)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSpeedPref.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
