Partial Class Ctl_Chart_2D
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlControls As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chk3D As System.Windows.Forms.CheckBox
    Friend WithEvents lblChartType As System.Windows.Forms.Label
    Friend WithEvents cboChartType As System.Windows.Forms.ComboBox
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents Chart As C1.Win.C1Chart.C1Chart
    Friend WithEvents chkLegend As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkLegend = New System.Windows.Forms.CheckBox
        Me.chkInvert = New System.Windows.Forms.CheckBox
        Me.chk3D = New System.Windows.Forms.CheckBox
        Me.cboChartType = New System.Windows.Forms.ComboBox
        Me.lblChartType = New System.Windows.Forms.Label
        Me.Chart = New C1.Win.C1Chart.C1Chart
        Me.pnlControls.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.Panel1)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlControls.Location = New System.Drawing.Point(0, 296)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(432, 40)
        Me.pnlControls.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkLegend)
        Me.Panel1.Controls.Add(Me.chkInvert)
        Me.Panel1.Controls.Add(Me.chk3D)
        Me.Panel1.Controls.Add(Me.cboChartType)
        Me.Panel1.Controls.Add(Me.lblChartType)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 40)
        Me.Panel1.TabIndex = 19
        '
        'chkLegend
        '
        Me.chkLegend.Location = New System.Drawing.Point(324, 8)
        Me.chkLegend.Name = "chkLegend"
        Me.chkLegend.TabIndex = 18
        Me.chkLegend.Text = "Legend Visible"
        '
        'chkInvert
        '
        Me.chkInvert.Location = New System.Drawing.Point(236, 8)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.Size = New System.Drawing.Size(81, 24)
        Me.chkInvert.TabIndex = 16
        Me.chkInvert.Text = "Invert Axes"
        '
        'chk3D
        '
        Me.chk3D.Location = New System.Drawing.Point(180, 8)
        Me.chk3D.Name = "chk3D"
        Me.chk3D.Size = New System.Drawing.Size(44, 21)
        Me.chk3D.TabIndex = 14
        Me.chk3D.Text = "3D"
        '
        'cboChartType
        '
        Me.cboChartType.Items.AddRange(New Object() {"Area", "Bar", "Pie", "XYPlot"})
        Me.cboChartType.Location = New System.Drawing.Point(68, 8)
        Me.cboChartType.Name = "cboChartType"
        Me.cboChartType.Size = New System.Drawing.Size(104, 21)
        Me.cboChartType.TabIndex = 15
        '
        'lblChartType
        '
        Me.lblChartType.Location = New System.Drawing.Point(4, 8)
        Me.lblChartType.Name = "lblChartType"
        Me.lblChartType.Size = New System.Drawing.Size(64, 23)
        Me.lblChartType.TabIndex = 17
        Me.lblChartType.Text = "Chart Type"
        Me.lblChartType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Chart
        '
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Interaction.Enabled = True
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Name = "Chart"
        Me.Chart.PropBag = "<?xml version=""1.0""?><Chart2DPropBag Version=""1.0.20062.16128""><StyleCollection" & _
            "><NamedStyle Name=""PlotArea"" ParentName=""Area"" StyleData=""Border=None,Transpar" & _
            "ent,1;"" /><NamedStyle Name=""Legend"" ParentName=""Legend.default"" StyleData=""F" & _
            "ont=Arial Narrow, 6.75pt;AlignVert=Top;Rotation=Rotate0;Wrap=True;Border=Solid,T" & _
            "ransparent,1;AlignImage=Center;AlignHorz=Center;BackColor=Window;"" /><NamedStyl" & _
            "e Name=""Footer"" ParentName=""Control"" StyleData=""Border=None,Transparent,1;"" />" & _
            "<NamedStyle Name=""Area"" ParentName=""Area.default"" StyleData=""Border=Solid,Cont" & _
            "rolDark,1;BackColor=White;Rounding=10 10 10 10;"" /><NamedStyle Name=""Control"" " & _
            "ParentName=""Control.default"" StyleData=""Border=Solid,ControlDark,1;"" /><NamedS" & _
            "tyle Name=""LabelStyleDefault.default"" ParentName=""Control"" StyleData=""Border=" & _
            "None,Transparent,1;BackColor=Transparent;"" /><NamedStyle Name=""AxisY"" ParentNam" & _
            "e=""Area"" StyleData=""Font=Microsoft Sans Serif, 8.25pt;AlignVert=Center;AlignHo" & _
            "rz=Near;ForeColor=ControlDarkDark;Rotation=Rotate270;"" /><NamedStyle Name=""Axis" & _
            "X"" ParentName=""Area"" StyleData=""Font=Microsoft Sans Serif, 8.25pt;AlignVert=Bo" & _
            "ttom;AlignHorz=Center;ForeColor=ControlDarkDark;Rotation=Rotate0;"" /><NamedStyl" & _
            "e Name=""LabelStyleDefault"" ParentName=""LabelStyleDefault.default"" /><NamedStyle" & _
            " Name=""Legend.default"" ParentName=""Control"" StyleData=""Border=None,Transparent" & _
            ",1;Wrap=False;AlignVert=Top;"" /><NamedStyle Name=""Header"" ParentName=""Control"" " & _
            "StyleData=""Border=None,Transparent,1;BackColor=Window;"" /><NamedStyle Name=""Con" & _
            "trol.default"" ParentName="""" StyleData=""ForeColor=ControlText;Border=None,Trans" & _
            "parent,1;BackColor=Control;"" /><NamedStyle Name=""AxisY2"" ParentName=""Area"" Styl" & _
            "eData=""Rotation=Rotate90;AlignHorz=Far;AlignVert=Center;"" /><NamedStyle Name=""A" & _
            "rea.default"" ParentName=""Control"" StyleData=""Border=None,Transparent,1;AlignVer" & _
            "t=Top;"" /></StyleCollection><ChartGroupsCollection><ChartGroup Name=""Group1""><" & _
            "DataSerializer DefaultSet=""True""><DataSeriesCollection><DataSeriesSerializer><L" & _
            "ineStyle Color=""LightBlue"" /><SymbolStyle Color=""LightBlue"" OutlineColor=""DarkBl" & _
            "ue"" Shape=""Dot"" /><SeriesLabel>series 1</SeriesLabel><X>1;2;3;4;5</X><Y>8;12;10" & _
            ";12;15</Y><DataTypes>Single;Single;Double;Double;Double</DataTypes></DataSeriesS" & _
            "erializer></DataSeriesCollection></DataSerializer></ChartGroup><ChartGroup Name=" & _
            """Group2""><DataSerializer /></ChartGroup></ChartGroupsCollection><Header Compass" & _
            "=""North""><Text>Title</Text></Header><Footer Compass=""South"" Visible=""False"" /" & _
            "><Legend Compass=""South"" Visible=""True""><Text>Legend</Text></Legend><ChartAre" & _
            "a Depth=""45"" Rotation=""45"" Elevation=""45"" /><Axes><Axis Max=""5"" Min=""1"" UnitM" & _
            "ajor=""1"" UnitMinor=""1"" AutoMajor=""True"" AutoMinor=""False"" AutoMax=""True"" Auto" & _
            "Min=""True"" TickMinor=""None"" _onTop=""-1"" Compass=""South""><Text>Axis X</Text><G" & _
            "ridMajor Visible=""True"" Spacing=""1"" /></Axis><Axis Max=""16"" Min=""8"" UnitMajo" & _
            "r=""2"" UnitMinor=""1"" AutoMajor=""True"" AutoMinor=""True"" AutoMax=""True"" AutoMin" & _
            "=""True"" _onTop=""-1"" Compass=""West""><Text>Axis Y</Text><GridMajor Visible=""Tr" & _
            "ue"" Spacing=""2"" /></Axis><Axis Max=""0"" Min=""0"" UnitMajor=""0"" UnitMinor=""0"" A" & _
            "utoMajor=""True"" AutoMinor=""True"" AutoMax=""True"" AutoMin=""True"" Compass=""East""" & _
            " /></Axes></Chart2DPropBag>"
        Me.Chart.Size = New System.Drawing.Size(432, 296)
        Me.Chart.TabIndex = 1
        '
        'Ctl_Chart_2D
        '
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.pnlControls)
        Me.Name = "Ctl_Chart_2D"
        Me.Size = New System.Drawing.Size(432, 336)
        Me.pnlControls.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
