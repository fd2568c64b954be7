Partial Class Ctl_Configure_DiscreteSignal_FENVOVEL
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tapsgrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblNumTaps As System.Windows.Forms.Label
    Friend WithEvents cboNumTaps As System.Windows.Forms.ComboBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    Friend WithEvents ChartDemand As Controls_Configuration.Ctl_Chart_2D

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ctl_Configure_DiscreteSignal_FENVOVEL))
        Me.tapsgrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblNumTaps = New System.Windows.Forms.Label()
        Me.cboNumTaps = New System.Windows.Forms.ComboBox()
        Me.ChartDemand = New Controls_Configuration.Ctl_Chart_2D()
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tapsgrid
        '
        Me.tapsgrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.tapsgrid.ColumnInfo = resources.GetString("tapsgrid.ColumnInfo")
        Me.tapsgrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.tapsgrid.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tapsgrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.tapsgrid.Location = New System.Drawing.Point(8, 32)
        Me.tapsgrid.Name = "tapsgrid"
        Me.tapsgrid.Rows.Count = 4
        Me.tapsgrid.Rows.DefaultSize = 17
        Me.tapsgrid.Size = New System.Drawing.Size(376, 96)
        Me.tapsgrid.StyleInfo = resources.GetString("tapsgrid.StyleInfo")
        Me.tapsgrid.TabIndex = 8
        '
        'lblNumTaps
        '
        Me.lblNumTaps.Location = New System.Drawing.Point(8, 16)
        Me.lblNumTaps.Name = "lblNumTaps"
        Me.lblNumTaps.Size = New System.Drawing.Size(88, 14)
        Me.lblNumTaps.TabIndex = 68
        Me.lblNumTaps.Text = "Num. Speeds"
        '
        'cboNumTaps
        '
        Me.cboNumTaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumTaps.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cboNumTaps.Location = New System.Drawing.Point(104, 8)
        Me.cboNumTaps.Name = "cboNumTaps"
        Me.cboNumTaps.Size = New System.Drawing.Size(132, 21)
        Me.cboNumTaps.TabIndex = 67
        '
        'ChartDemand
        '
        Me.ChartDemand.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
        Me.ChartDemand.ControlPanelVisible = False
        Me.ChartDemand.Inverted = False
        Me.ChartDemand.LegendVisible = True
        Me.ChartDemand.Location = New System.Drawing.Point(392, 1)
        Me.ChartDemand.Name = "ChartDemand"
        Me.ChartDemand.Size = New System.Drawing.Size(315, 268)
        Me.ChartDemand.TabIndex = 69
        Me.ChartDemand.Title = "Demand"
        Me.ChartDemand.TitleVisible = False
        Me.ChartDemand.Use3D = False
        Me.ChartDemand.XAxisLabelRotation = 0
        Me.ChartDemand.XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.XAxisTitle = "Programmed Speed"
        Me.ChartDemand.YAxisLabelRotation = 0
        Me.ChartDemand.YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
        Me.ChartDemand.YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
        Me.ChartDemand.YAxisTitle = "Speed (RPM)"
        '
        'Ctl_Configure_DiscreteSignal_FENVOVEL
        '
        Me.Controls.Add(Me.ChartDemand)
        Me.Controls.Add(Me.lblNumTaps)
        Me.Controls.Add(Me.cboNumTaps)
        Me.Controls.Add(Me.tapsgrid)
        Me.Name = "Ctl_Configure_DiscreteSignal_FENVOVEL"
        Me.Size = New System.Drawing.Size(707, 274)
        CType(Me.tapsgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
