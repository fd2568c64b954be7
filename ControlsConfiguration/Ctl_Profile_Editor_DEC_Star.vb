' Edits and plots the run profiles stored in a UserMemoryDECStar object, using a user control that
' holds a chart, a grid of six profile columns and combo boxes for heat pump run modes, field
' select and slew rates. Assigning EE reads every setting into the controls under the
' _readingFromEE guard. UpdateUserInterface then redraws the chart and restyles the grid for the
' selected profile, with the EE's GUIDAutoUpdateAllowed flag held off while it runs. User edits
' flow the other way: grid cells and combos are converted to stored codes through the
' ProfileTimes, ProfileDemands and SlewRates tables, written to the EE, and the display is
' refreshed. The chart draws one line through the pre-run, short-run, full capacity and off-delay
' stages, ramping by slew rate and marking any demand a stage ends before reaching.
Imports ECM_Objects

Partial Public Class Ctl_Profile_Editor_DEC_Star
    ' Profile Times combo list must be in sync w/ values in PROFTIME enum order.
    Public Shared ReadOnly ProfileTimes() As Single = {0, 0.5F, 0.75F, 1, 1.25F, 1.5F, 2, 2.5F, 3, 3.5F, 4, 5, 7.5F, 10, 12.5F, 15}

    ' Demands are calculated using these constants to ensure precision, so these arrays are in PROFILEDEMAND enum order.
    Public Shared ReadOnly ProfileDemands() As Byte = {6, 13, 19, 25, 31, 38, 44, 50, 56, 63, 69, 75, 82, 88, 94, 100}

    ''' <summary>
    ''' Raised with the tool tip text of a heat pump run mode or field select combo when that combo
    ''' gains focus, so a host can show help for it.
    ''' </summary>
    Public Event HelpTextChanged(helpText As String)

    ''' <summary>
    ''' Drop-down list for every minutes cell. Each entry is a ProfileTimes value written with two
    ''' decimals, so SetProfileTime can parse a choice back to its exact index. The "0.00" entry is
    ''' the text that BeforeEdit and CellChanged test for a stage with no run time.
    ''' </summary>
    Private ReadOnly TimeComboItems As String = "0.00|0.50|0.75|1.00|1.25|1.50|2.00|2.50|3.00|3.50|4.00|5.00|7.50|10.00|12.50|15.00"
    ''' <summary>
    ''' Slew rate in seconds for each UserMemory.Slew_Rate code, indexed by the stored code. For
    ''' example, code 2 gives 30 seconds, which SetChartData turns into 0.5 minutes.
    ''' </summary>
    Private ReadOnly SlewRates() As Double = {0, 15, 30, 60}

    Private ReadOnly ProfilePlotColor As Color = Color.Black
    Private ReadOnly AlertColor As Color = Color.Red
    ''' <summary>
    ''' The four stage colors are shared by the chart's alarm zones, the legend bars of chart group
    ''' 1 and the grid cell styles, so each stage looks the same in all three places.
    ''' </summary>
    Private ReadOnly PreRunColor As Color = Color.PaleTurquoise
    Private ReadOnly ShortRunColor As Color = Color.Thistle
    Private ReadOnly FullCapColor As Color = Color.PaleGreen
    Private ReadOnly OffDelayColor As Color = Color.BurlyWood

    Private Const SkipStage As Single = -1
    Private Const CopySelectedOnly As Boolean = True

    ''' <summary>
    ''' Tooltip for the alert series; the chart fills {#YVAL} with the hovered point's Y, which is
    ''' the requested demand of that stage.
    ''' </summary>
    Private ReadOnly AlertPointTooltip As String = "Demand Not Met" & vbCrLf & "Run Demand = {#YVAL}%"

    ''' <summary>
    ''' Backing store for EE. Most methods read it without a null check, so only the entry points
    ''' guarded by EEIsSet may run before it is assigned.
    ''' </summary>
    Private m_EE As UserMemoryDECStar = Nothing
    ''' <summary>
    ''' True while ReadFromEE pushes EE values into the controls. The change handlers test it and
    ''' return, so loading a combo neither writes that value back to the EE nor starts a nested
    ''' read.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' Re-entrancy latch for UpdateUserInterface. ReadFromEE also clears it, so a redraw triggered
    ''' from inside either one is skipped.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True

    ''' <summary>
    ''' Profile being charted and highlighted. Cool is the default, and ReadProfilesTableFromEE
    ''' places it in grid column A.
    ''' </summary>
    Private _selectedProfile As Profile.Profile_Type = Profile.Profile_Type.Cool

    Private _zones As New List(Of C1.Win.C1Chart.AlarmZone)

    ''' <summary>
    ''' Set the EE object and read from the EE
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As UserMemoryDECStar
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemoryDECStar)
            ' Reading must come before the redraw. ReadFromEE fills the table and the profile
            ' combo that the two update methods then use, and it holds UI updates off while it
            ' runs.
            m_EE = value
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the EE is set
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not m_EE Is Nothing
        End Get
    End Property

    Private Property SelectedProfile() As Profile.Profile_Type
        Get
            Return _selectedProfile
        End Get
        Set(ByVal value As Profile.Profile_Type)
            _selectedProfile = value
        End Set
    End Property

    ''' <summary>
    ''' Unit text for the chart axis title and tooltips. Percent gives "%"; English and Metric
    ''' depend on the regulation mode, so Metric with CFM gives "m^3/hr".
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            If EEIsSet = False Then
                Return String.Empty
            End If

            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.Percent : Return "%"
                Case UserMemory.UnitsType.English
                    If EE.RegMode = UserMemory.RegulationMode.CFM Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.OZFT Then
                        Return "oz-ft"
                    End If
                Case UserMemory.UnitsType.Metric
                    If EE.RegMode = UserMemory.RegulationMode.CFM Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.OZFT Then
                        Return "Nm"
                    End If
            End Select

            ' Reached when no EE is set, or when English or Metric is paired with a regulation
            ' mode other than CFM or OZFT; callers then show no unit.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Chart and grid layout are built here, before any EE exists; no data is drawn until EE is
    ''' assigned.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ConfigureProfileChart()
        ConfigureProfilesTable()

    End Sub

    ''' <summary>
    ''' Puts the control in view-only mode by disabling every input and grid editing; nothing in
    ''' this class enables them again.
    ''' </summary>
    Public Sub DisableInteraction()
        _exportAllBtn.Enabled = False
        _fieldSelectProfileCmb.Enabled = False
        _heatPumpProfilesGrp.Enabled = False
        _hpOffDelayCmb.Enabled = False
        _hpPreRunCmb.Enabled = False
        _hpShortRunCmb.Enabled = False
        _importAllBtn.Enabled = False
        _profileTbl.AllowEditing = False
        _selProfileCmb.Enabled = False
        _slewRatesGrp.Enabled = False
        _srCoolCmb.Enabled = False
        _srEmergencyCmb.Enabled = False
        _srHeatCmb.Enabled = False
        _srHeatPumpCmb.Enabled = False
        _srOffCmb.Enabled = False
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Updates the chart and table data
    ''' </summary>
    Public Sub UpdateUserInterface()

        ' Skips the redraw when no EE is set, or when a redraw or ReadFromEE is already running,
        ' which stops change events raised during the redraw from recursing.
        If EEIsSet AndAlso _EnableUIUpdates Then
            _EnableUIUpdates = False

            '  stop sending of Data event while updating the UI
            Dim autoSend As Boolean
            ' The previous GUIDAutoUpdateAllowed value is saved so that the EE is left as the
            ' caller had it once the redraw ends.
            If EE IsNot Nothing Then
                autoSend = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            ' The chart is drawn before the table styles are set; both read SelectedProfile and
            ' EE, but neither uses the other's output.
            UpdateProfilesChart()
            UpdateProfilesTable()
            _EnableUIUpdates = True

            If EE IsNot Nothing Then
                'enable send data after UI update
                EE.GUIDAutoUpdateAllowed = autoSend
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets up the settings of the profile chart.
    ''' </summary>
    ''' <remarks>Does not set the chart data</remarks>
    Private Sub ConfigureProfileChart()

        ' Layout is suspended so that the many property changes below repaint once, at
        ' ResumeLayout.
        profileChart.SuspendLayout()

        With profileChart
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisLabelRotation = 0
            .XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
            .XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
            .XAxisTitle = "Time (Minutes)"
            .YAxisLabelRotation = 0
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Cross
            .YAxisTitle = "Demand (%)"

            .ToolTip.Enabled = True

            With .ChartArea

                ' These axis limits are only starting values. UpdateProfilesChart resets the Y
                ' scale from the full capacity demand, and SetAxisX resets the X scale from the
                ' total profile time.
                .AxisY.Max = 110
                .AxisY.Min = 0
                .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Cross
                .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Cross
                .AxisY.UnitMajor = 25
                .AxisY.UnitMinor = 5

                .AxisY2.Visible = False

                .AxisX.Max = 115
                .AxisX.Min = 0
                .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Cross
                .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Cross
                .AxisX.UnitMajor = 20
                .AxisX.UnitMinor = 5
            End With

            ' The four alarm zones, the two profile series and the group 1 legend series are
            ' created once here. Later updates only move, show or hide them and replace point
            ' data.
            CreateRunZones()
            CreateProfileDataSeries()
            CreateZonesDataSeries()
        End With

        profileChart.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Prepares the named grid styles and the fixed row headers. UpdateProfilesTable later decides
    ''' which profile column receives the colored styles.
    ''' </summary>
    Private Sub ConfigureProfilesTable()

        ' Plot color for MODE column data we are adding.
        _profileTbl.Styles("PRTime").BackColor = PreRunColor
        ' Only the time styles get a fixed combo list; the demand styles get theirs in
        ' UpdateProfilesTable, because those lists need the EE.
        _profileTbl.Styles("PRTime").ComboList = TimeComboItems

        _profileTbl.Styles("PRDemand").BackColor = PreRunColor

        _profileTbl.Styles("SRTime").BackColor = ShortRunColor
        _profileTbl.Styles("SRTime").ComboList = TimeComboItems

        _profileTbl.Styles("SRDemand").BackColor = ShortRunColor

        _profileTbl.Styles("OffDelayTime").BackColor = OffDelayColor
        _profileTbl.Styles("OffDelayTime").ComboList = TimeComboItems

        _profileTbl.Styles("OffDelayDemand").BackColor = OffDelayColor

        ' Row headers go in column 0. The three demand rows are renamed with their unit in
        ' UpdateProfilesTable.
        _profileTbl(GridRows.Mode, 0) = "Mode"
        _profileTbl(GridRows.PRMin, 0) = "Pre-Run Minutes"
        _profileTbl(GridRows.PRPct, 0) = "Pre-Run "
        _profileTbl(GridRows.SRMin, 0) = "Short-Run Minutes"
        _profileTbl(GridRows.SRPct, 0) = "Short-Run"
        _profileTbl(GridRows.OffDlyMin, 0) = "Off-Delay Minutes"
        _profileTbl(GridRows.OffDlyPct, 0) = "Off-Delay"
        _profileTbl(GridRows.SlewRate, 0) = "Slew Rate Seconds"

        ' Mode row is not editable.
        _profileTbl.Rows(GridRows.Mode).AllowEditing = False
        ' The mode and slew rate rows are computed from other settings in ReadProfilesTableFromEE,
        ' so they are display only.
        _profileTbl.Rows(GridRows.Mode).Style = _profileTbl.Styles("Locked")

        ' Slew rate row is not editable.
        _profileTbl.Rows(GridRows.SlewRate).AllowEditing = False
        _profileTbl.Rows(GridRows.SlewRate).Style = _profileTbl.Styles("Locked")

        ' Enable minute cells to display extra decimal places
        _profileTbl.Rows(GridRows.PRMin).Style = _profileTbl.Styles("Minutes")
        _profileTbl.Rows(GridRows.SRMin).Style = _profileTbl.Styles("Minutes")
        _profileTbl.Rows(GridRows.OffDlyMin).Style = _profileTbl.Styles("Minutes")

        ' Demand Cell
        _profileTbl.Rows(GridRows.PRPct).Style = _profileTbl.Styles("Demand")
        _profileTbl.Rows(GridRows.SRPct).Style = _profileTbl.Styles("Demand")
        _profileTbl.Rows(GridRows.OffDlyPct).Style = _profileTbl.Styles("Demand")

    End Sub

    ''' <summary>
    ''' Creates the importance zones for the plot
    ''' </summary>
    Private Sub CreateRunZones()
        ' Adds four alarm zones in Zone order, so AlarmZones(Zone.X) picks the band for that
        ' stage. The X extents are placeholder positions that ShowStageZone overwrites. The Y
        ' extent runs from 0 to 5000, so each band fills the plot height for demands up to that
        ' value.
        With profileChart.ChartArea.PlotArea
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()

            .AlarmZones(Zone.PreRun).BackColor = PreRunColor
            .AlarmZones(Zone.PreRun).NearExtent = 0
            .AlarmZones(Zone.PreRun).FarExtent = 20
            .AlarmZones(Zone.PreRun).LowerExtent = 0
            .AlarmZones(Zone.PreRun).UpperExtent = 5000
            .AlarmZones(Zone.PreRun).Visible = True

            .AlarmZones(Zone.ShortRun).BackColor = ShortRunColor
            .AlarmZones(Zone.ShortRun).NearExtent = 20
            .AlarmZones(Zone.ShortRun).FarExtent = 45
            .AlarmZones(Zone.ShortRun).LowerExtent = 0
            .AlarmZones(Zone.ShortRun).UpperExtent = 5000
            .AlarmZones(Zone.ShortRun).Visible = True

            .AlarmZones(Zone.Full).BackColor = FullCapColor
            .AlarmZones(Zone.Full).NearExtent = 45
            .AlarmZones(Zone.Full).FarExtent = 100
            .AlarmZones(Zone.Full).LowerExtent = 0
            .AlarmZones(Zone.Full).UpperExtent = 5000
            .AlarmZones(Zone.Full).Visible = True

            .AlarmZones(Zone.OffDelay).BackColor = OffDelayColor
            .AlarmZones(Zone.OffDelay).NearExtent = 100
            .AlarmZones(Zone.OffDelay).FarExtent = 115
            .AlarmZones(Zone.OffDelay).LowerExtent = 0
            .AlarmZones(Zone.OffDelay).UpperExtent = 5000
            .AlarmZones(Zone.OffDelay).Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Creates the series used for displaying the profile.
    ''' </summary>
    Private Sub CreateProfileDataSeries()

        ' Group 0 holds the two line series; SeriesG0 names their indices, Profile at 0 and Alerts
        ' at 1.
        With profileChart.ChartGroups.Group0.ChartData

            .SeriesList.RemoveAll()

            ' Set the color of all the point styles
            For zoneCtr As Integer = 1 To 2
                ' Two identical point styles are added. SetChartData attaches style 0 to the full
                ' capacity label point and style 1 to the shifted copy of it.
                With .PointStylesList.AddNewPointStyle()
                    .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.HorizontalLine
                    .SymbolStyle.Color = ProfilePlotColor
                    .SymbolStyle.OutlineWidth = 2 ' add a border
                    .SymbolStyle.OutlineColor = FullCapColor
                End With
            Next

            ' Add series data - create a series for the profile and other for the alerts
            .SeriesList.AddNewSeries()
            .SeriesList.AddNewSeries()

            ' chart profile
            With .SeriesList(0)
                .Display = C1.Win.C1Chart.SeriesDisplayEnum.Show
                .Label = "Profile"
                .LegendEntry = True
                .FitType = C1.Win.C1Chart.FitTypeEnum.Line
                .LineStyle.Color = ProfilePlotColor
                .SymbolStyle.Color = ProfilePlotColor
                .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Tri
                .PointData.Clear()
                ' At construction EE is not yet set, so this takes the unit branch with an empty
                ' unit. SetChartData sets the tooltip again on every redraw.
                If EEIsSet AndAlso EE.DemandUnits = UserMemory.UnitsType.Percent Then
                    .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL}%"
                Else
                    .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL} " & DemandUnitsString
                End If
            End With

            ' chart demand alert points
            With .SeriesList(1)
                ' Excluded from the plot and kept out of the legend until SetAlertPoint adds the
                ' first alert. SetChartData clears its points but leaves the display state that
                ' SetAlertPoint set.
                .Display = C1.Win.C1Chart.SeriesDisplayEnum.Exclude
                .Label = "Requested Demand"
                .LegendEntry = False
                .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
                .SymbolStyle.Color = AlertColor
                .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.OpenInvertedTri
                .SymbolStyle.Size = 7
                .SymbolStyle.OutlineColor = AlertColor
                .SymbolStyle.OutlineWidth = 2
                .PointData.Clear()
                .TooltipText = AlertPointTooltip
            End With
        End With
    End Sub

    ''' <summary>
    ''' Create the series used for displaying the zones.
    ''' </summary>
    Private Sub CreateZonesDataSeries()
        ' Group 1 is a bar chart whose series carry no data. They exist only so that the legend
        ' shows a colored entry for each stage zone.
        With profileChart.ChartGroups.Group1
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            .Use3D = False

            With .ChartData
                .SeriesList.RemoveAll()
                For zoneCtr As Integer = 0 To SeriesG1.Count - 1
                    .SeriesList.AddNewSeries()
                    ' Hide keeps the series out of the plot, while LegendEntry still lists it.
                    .SeriesList(zoneCtr).Display = C1.Win.C1Chart.SeriesDisplayEnum.Hide
                    .SeriesList(zoneCtr).LegendEntry = True
                Next

                .SeriesList(Zone.PreRun).Label = "Pre-Run"
                .SeriesList(Zone.PreRun).FillStyle.Color1 = PreRunColor

                .SeriesList(Zone.ShortRun).Label = "Short-Run"
                .SeriesList(Zone.ShortRun).FillStyle.Color1 = ShortRunColor

                .SeriesList(Zone.Full).Label = "Full Capacity (Run Time Set By Thermostat)"
                .SeriesList(Zone.Full).FillStyle.Color1 = FullCapColor

                .SeriesList(Zone.OffDelay).Label = "Off-Delay"
                .SeriesList(Zone.OffDelay).FillStyle.Color1 = OffDelayColor
            End With
        End With
    End Sub

    ''' <summary>
    ''' Updates the Profile Chart's content.
    ''' </summary>
    Private Sub UpdateProfilesChart()

        profileChart.SuspendLayout()


        ' Holds one point per Stage value from First to OffDelay, indexed by the Stage number. X
        ' is the stage length in minutes, or -1 when the stage has no run time; Y is its demand in
        ' display units.
        Dim stageData As New List(Of PointF)
        Dim fullCapTime As Single = 0

        ' Full is visited too. Its placeholder X of 0 never raises the maximum, and its point is
        ' replaced below.
        For curStage As Stage = Stage.First To Stage.OffDelay
            stageData.Add(GetStagePoint(curStage))
            If stageData(curStage).X >= 0 Then
                fullCapTime = Math.Max(fullCapTime, stageData(curStage).X)
            End If
        Next

        ' The full zone is always shown.
        fullCapTime = GetUpdatedFullCapTime(fullCapTime)

        ' calculate the full cap demand point
        Dim fullCapDemand As Double = EE.ConvertDemand(100, UserMemory.UnitsType.Percent, EE.DemandUnits)
        ' Full capacity lasts as long as the longest shown stage, and at least 2 minutes. With a 1
        ' minute pre-run and a 3 minute short run it lasts 3 minutes; with every stage at 1.5
        ' minutes or less it lasts 2. Its demand is 100 percent converted to the EE's display
        ' units.
        stageData(Zone.Full) = New PointF(fullCapTime, fullCapDemand)

        ' set the YAxisTitle
        profileChart.YAxisTitle = String.Format("Demand ({0})", DemandUnitsString)

        With profileChart.ChartArea

            ' set the Y axis bounds
            .AxisY.Max = fullCapDemand * 1.1F

            ' Tick spacing scales with the top demand. A top of 100 gives major ticks of 25 and
            ' minor ticks of 5, and a top of 800 gives 50 and 10. Above 5000 none of the branches
            ' apply, and the previous spacing remains.
            If fullCapDemand <= 20 Then
                ' 20 units or less
                .AxisY.UnitMajor = 5
                .AxisY.UnitMinor = 1
            ElseIf fullCapDemand <= 500 Then
                ' 500 units or less
                .AxisY.UnitMajor = 25
                .AxisY.UnitMinor = 5
            ElseIf fullCapDemand <= 1000 Then
                ' 1000 units or less
                .AxisY.UnitMajor = 50
                .AxisY.UnitMinor = 10
            ElseIf fullCapDemand <= 3000 Then
                ' 3000 units or less
                .AxisY.UnitMajor = 500
                .AxisY.UnitMinor = 100
            ElseIf fullCapDemand <= 5000 Then
                ' 5000 units or less
                .AxisY.UnitMajor = 1000
                .AxisY.UnitMinor = 200
            End If
        End With
        ' SetChartData draws the points and sets the X axis from the summed stage times.
        SetChartData(stageData)
        profileChart.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Update the dropdown menu options for the time code/demand percent cells
    ''' </summary>
    Private Sub UpdateProfilesTable()

        ' There is nothing to style until an EE exists, since the combo lists below come from
        ' EE.ConvertDemand.
        If Not EEIsSet Then Exit Sub

        Dim cs As C1.Win.C1FlexGrid.CellStyle
        Dim cr As C1.Win.C1FlexGrid.CellRange

        ' The demand rows are always labelled in percent, because ReadProfilesTableFromEE fills
        ' them with percent values whatever units the chart uses.
        Dim unitsStr = "%"

        _profileTbl(GridRows.PRPct, 0) = String.Format("Pre-Run ({0})", unitsStr)
        _profileTbl(GridRows.SRPct, 0) = String.Format("Short-Run ({0})", unitsStr)
        _profileTbl(GridRows.OffDlyPct, 0) = String.Format("Off-Delay ({0})", unitsStr)

        'Update the data source combos
        Dim sbSR As New System.Text.StringBuilder
        Dim sbPR As New System.Text.StringBuilder
        ' Builds two pipe-separated combo lists, with one entry per ProfileDemands value in code
        ' order. The pre-run list shows "No Run" in place of the 6 entry. Both lists pass each
        ' value through ConvertDemand with Percent as source and target, and format it without
        ' decimals.
        For demandNum As Integer = 0 To ProfileDemands.Count - 1
            Dim prdemandCode As Byte = ProfileDemands(demandNum)
            If sbSR.Length > 0 Then sbSR.Append("|")
            If sbPR.Length > 0 Then sbPR.Append("|")

            If prdemandCode = 6 Then
                sbPR.Append("No Run")
            Else
                sbPR.Append(EE.ConvertDemand(CDbl(prdemandCode), UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percent).ToString("F0"))
            End If

            sbSR.Append(EE.ConvertDemand(CDbl(prdemandCode), UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percent).ToString("F0"))
        Next

        ' Clear out the cells so they don't show in the wrong color
        cs = _profileTbl.Styles("Normal")
        ' Every data cell of the six profile columns is reset to Normal first, so stage colors
        ' from a previously selected column do not remain.
        cr = _profileTbl.GetCellRange(GridRows.PRMin, GridCols.A, GridRows.OffDlyPct, GridCols.F)
        cr.Style = cs

        ' Without field select profiles, columns B to D are locked and blanked, so only A, E and F
        ' show values.
        If Not ProfilesSelectable Then
            cr = _profileTbl.GetCellRange(GridRows.PRMin, GridCols.B, GridRows.OffDlyPct, GridCols.D)
            cr.Style = _profileTbl.Styles("Locked")
            cr.Data = ""
        End If

        'Load the cells with the data from the EE
        Dim profCol = CType(SelectedProfile + GridCols.A, GridCols)

        ' The selected profile's column is its Profile_Type value plus GridCols.A, the same
        ' mapping ReadProfilesTableFromEE uses. Only this column gets the colored styles that
        ' carry combo lists.
        cs = _profileTbl.Styles("PRTime")
        cr = _profileTbl.GetCellRange(GridRows.PRMin, profCol)
        cr.Style = cs

        cs = _profileTbl.Styles("PRDemand")
        ' A CellStyle is shared by every cell that uses it, so this list applies wherever PRDemand
        ' is set; after the reset above, that is only the selected column.
        cs.ComboList = sbPR.ToString
        cr = _profileTbl.GetCellRange(GridRows.PRPct, profCol)
        cr.Style = cs

        cs = _profileTbl.Styles("SRTime")
        cr = _profileTbl.GetCellRange(GridRows.SRMin, profCol)
        cr.Style = cs

        cs = _profileTbl.Styles("SRDemand")
        cs.ComboList = sbSR.ToString
        cr = _profileTbl.GetCellRange(GridRows.SRPct, profCol)
        cr.Style = cs

        cs = _profileTbl.Styles("OffDelayTime")
        cr = _profileTbl.GetCellRange(GridRows.OffDlyMin, profCol)
        cr.Style = cs

        cs = _profileTbl.Styles("OffDelayDemand")
        ' Off-delay demand reuses the short-run list, so it offers 6 where pre-run offers "No
        ' Run".
        cs.ComboList = sbSR.ToString
        cr = _profileTbl.GetCellRange(GridRows.OffDlyPct, profCol)
        cr.Style = cs

    End Sub

    ''' <summary>
    ''' Return the off slew rate
    ''' </summary>
    Private Function GetOffSlewRate(ByVal onSlewRate As Double) As Double
        ' Only Same and s60 (the "60 Seconds" item) are handled; any other stored code throws and stops the chart update.
        Select Case EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Off)
            Case UserMemory.Slew_Rate.Same : Return onSlewRate
            Case UserMemory.Slew_Rate.s60 : Return 1
            Case Else
                Throw New System.ComponentModel.InvalidEnumArgumentException
        End Select
    End Function

    ''' <summary>
    ''' Returns if that run stage should be shown
    ''' </summary>
    Private Function IsRunStageShown(ByVal runState As Profile.Profile_Run) As Boolean
        ' A stage is shown when its stored time code maps to more than 0 minutes; code 0 maps to
        ' ProfileTimes(0), which is 0.
        Dim ShowRunStage As Boolean = False
        If GetProfileRunTime(EE, SelectedProfile, runState) > 0 Then
            ShowRunStage = True
        End If
        Return ShowRunStage
    End Function

    ''' <summary>
    ''' Chart point for one Stage. The three timed stages read their minutes and demand from the EE,
    ''' or get X = -1 when their run time is zero. Full gets a placeholder that UpdateProfilesChart
    ''' replaces.
    ''' </summary>
    Private Function GetStagePoint(ByVal inStage As Stage) As PointF
        ' Nothing for a PointF is the zero point, so the -1 cases keep Y at 0.
        Dim defaultStage As PointF = Nothing
        With defaultStage
            Select Case inStage
                Case Stage.First
                    If IsRunStageShown(Profile.Profile_Run.PreRun) Then
                        defaultStage = GetStagePoint(Profile.Profile_Run.PreRun)
                    Else
                        .X = -1
                    End If

                Case Stage.ShortRun
                    If IsRunStageShown(Profile.Profile_Run.ShortRun) Then
                        defaultStage = GetStagePoint(Profile.Profile_Run.ShortRun)
                    Else
                        .X = -1
                    End If

                Case Stage.OffDelay
                    If IsRunStageShown(Profile.Profile_Run.OffDelay) Then
                        defaultStage = GetStagePoint(Profile.Profile_Run.OffDelay)
                    Else
                        .X = -1
                    End If

                Case Stage.Full
                    .X = 0
                    .Y = 100

            End Select
        End With
        Return defaultStage
    End Function

    ''' <summary>
    ''' Get a stage's point from the EE
    ''' </summary>
    Private Function GetStagePoint(ByVal runStage As Profile.Profile_Run) As PointF
        ' X comes from ProfileTimes by the stored time code, and Y from ProfileDemands in the EE's
        ' display units, both for SelectedProfile.
        Dim value As New PointF
        With value
            .X = GetProfileRunTime(EE, SelectedProfile, runStage)
            .Y = GetProfileRunDemand(EE, SelectedProfile, runStage)
        End With
        Return value
    End Function

    ''' <summary>
    ''' Get the time for the full capacity stage
    ''' </summary>
    Private Function GetUpdatedFullCapTime(ByVal maxStageTime As Single) As Single
        ' Keeps the full capacity band at least 2 minutes wide, so 0.75 becomes 2 while 3.5 stays
        ' 3.5.
        If maxStageTime < 2 Then
            Return 2
        Else
            Return maxStageTime
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the profile and alert series from the four stage points. timeStart adds up stage
    ''' lengths along X, and lastDemand carries the level reached by one stage into the next, so
    ''' each ramp starts where the previous one ended. The line ends with the off ramp to zero and a
    ''' pair of label points for full capacity, then the X axis is sized to the total time.
    ''' </summary>
    Private Sub SetChartData(ByVal stageData As List(Of PointF))

        ' Slew seconds are converted to minutes so they share the X axis with ProfileTimes; for
        ' example, 30 s gives 0.5. The s60 off rate of 1 returned by GetOffSlewRate is
        ' therefore one minute, matching the "60 Seconds" combo item.
        Dim slewRateOn As Double = GetProfileSlewRate(SelectedProfile) / 60.0
        ' The off rate depends on the on rate only when the stored off setting is Same.
        Dim slewRateOff As Double = GetOffSlewRate(slewRateOn)

        Dim slewRate As Double
        Dim timeStart As Single = 0
        Dim lastDemand As Single = 0
        Dim newDemand As Single = 0

        ' clear alert points
        profileChart.ChartGroups.Group0.ChartData.SeriesList(1).PointData.Clear()

        With profileChart.ChartGroups.Group0.ChartData.SeriesList(0)
            .PointData.Clear()
            ' Every profile starts at the origin, so the first shown stage ramps up from zero
            ' demand.
            .PointData.Add(New PointF(0, 0))

            If EEIsSet AndAlso EE.DemandUnits = UserMemory.UnitsType.Percent Then
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL}%"
            Else
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL} " & DemandUnitsString
            End If

            ' Index of the full capacity label point. It stays 0 when the Full stage adds no label
            ' point, for example when its ramp is longer than its time.
            Dim fullCapPoint As Integer
            For curStage As Stage = Stage.First To Stage.OffDelay
                Dim s As PointF = stageData(curStage)

                ' A negative X is GetStagePoint's marker for a stage with no run time; no points
                ' are added and timeStart does not advance.
                If s.X < 0 Then
                    ' Don't display zone when zone has no run time.
                    HideStageZone(curStage)

                ElseIf s.Y > 0 Then
                    ' Modified logic for handling ongoing runs, including Full Cap:

                    If curStage = Stage.OffDelay Then
                        ' Off-delay ramps at the off rate and every other stage at the on rate.
                        ' The result is a ramp length that is compared directly against the stage
                        ' minutes.
                        slewRate = CalculateSlewRate(s.Y, slewRateOff, EE.GetFullOutput)
                    Else
                        slewRate = CalculateSlewRate(s.Y, slewRateOn, EE.GetFullOutput)
                    End If

                    ' When the ramp is longer than the stage, this is the demand reached at the
                    ' stage's end; otherwise it is the stage demand itself.
                    newDemand = CalculateDemand(lastDemand, slewRate, s.Y, s.X)

                    ' Example: ramping from 0 toward 50, a 2 minute ramp in a 1 minute stage ends
                    ' the line at 25, and a red alert marks 50 at the end of the stage.
                    If slewRate > s.X Then
                        ' Slew Rate never reaches run demand, so add run demand/time point and alert point.
                        .PointData.Add(New PointF(timeStart + s.X, newDemand)) ' Keep line continuous
                        SetAlertPoint(New PointF(timeStart + s.X, s.Y))
                        lastDemand = newDemand

                    Else
                        ' Add appropriate slew line plap
                        .PointData.Add(New PointF(timeStart + slewRate, newDemand))

                        If curStage = Stage.Full Then
                            ' Add and save full cap point index for later use with data labels.
                            Dim fullCapLabelX As Single = (timeStart * 2 + slewRate + s.X) / 2
                            fullCapPoint = .PointData.Add(New PointF(fullCapLabelX, newDemand))
                            ' The index returned by Add is what the point style needs to find this
                            ' point.
                            profileChart.ChartGroups(0).ChartData.PointStylesList(0).PointIndex = fullCapPoint
                        End If

                        ' Add straight line plap
                        .PointData.Add(New PointF(timeStart + s.X, newDemand))
                        lastDemand = newDemand
                    End If

                    ' The zone band covers the whole stage, ramp included, from its start to its
                    ' start plus its minutes.
                    ShowStageZone(curStage, timeStart, timeStart + s.X)
                    timeStart += s.X
                Else
                    ' Stage not running right now, so assume zero demand and add just demand/time point.
                    .PointData.Add(New PointF(timeStart + s.X, lastDemand))
                    ShowStageZone(curStage, timeStart, timeStart + s.X)
                    timeStart += s.X
                End If
            Next

            ' Full Cap: Add 0 demand point at end of off delay
            timeStart += slewRateOff
            ' The final zero point sits one off ramp after the last stage: the on ramp in minutes
            ' when the off setting is Same, or one minute for s60.
            .PointData.Add(New PointF(timeStart, 0))

            ' Add full cap typical label centered at constant demand
            Dim almostExactly0 As PointF = CType(.PointData(fullCapPoint), PointF)
            ' A copy of the label point is shifted right by 0.5 percent of the total time, so with
            ' a 10 minute total the copy lands 0.05 minutes later.
            almostExactly0.X += timeStart * 0.005F
            .PointData.Insert(fullCapPoint + 1, almostExactly0)
            ' Inserting the copy shifts every later point by one. The copy at fullCapPoint + 1
            ' gets style 1, while style 0 stays on fullCapPoint.
            profileChart.ChartGroups(0).ChartData.PointStylesList(1).PointIndex = fullCapPoint + 1

            ' set the x axis
            SetAxisX(timeStart)

        End With

    End Sub

    ''' <summary>
    ''' Each call adds one alert point and makes the alert series visible, with a legend entry.
    ''' </summary>
    Private Sub SetAlertPoint(ByVal point As PointF)
        With profileChart.ChartGroups.Group0.ChartData.SeriesList(1)
            .LegendEntry = True
            .Display = C1.Win.C1Chart.SeriesDisplayEnum.Show
            .PointData.Add(point)
        End With
    End Sub

    ''' <summary>
    ''' Maps a stage to its alarm zone and moves that band to span timeStart to timeStop minutes,
    ''' showing it again if HideStageZone hid it earlier.
    ''' </summary>
    Private Sub ShowStageZone(ByVal inStage As Stage, ByVal timeStart As Single, ByVal timeStop As Single)
        With profileChart.ChartArea.PlotArea
            Dim zoneIdx As Zone
            Select Case inStage
                Case Stage.First : zoneIdx = Zone.PreRun
                Case Stage.ShortRun : zoneIdx = Zone.ShortRun
                Case Stage.OffDelay : zoneIdx = Zone.OffDelay
                Case Stage.Full : zoneIdx = Zone.Full
            End Select
            .AlarmZones(zoneIdx).Visible = True
            .AlarmZones(zoneIdx).NearExtent = timeStart
            .AlarmZones(zoneIdx).FarExtent = timeStop
        End With
    End Sub

    ''' <summary>
    ''' Hides the band of a stage that has no run time; its previous extents are left as they were.
    ''' </summary>
    Private Sub HideStageZone(ByVal inStage As Stage)
        With profileChart.ChartArea.PlotArea
            Select Case inStage
                Case Stage.First : .AlarmZones(Zone.PreRun).Visible = False
                Case Stage.ShortRun : .AlarmZones(Zone.ShortRun).Visible = False
                Case Stage.Full : .AlarmZones(Zone.Full).Visible = False
                Case Stage.OffDelay : .AlarmZones(Zone.OffDelay).Visible = False
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The X range runs from 0 to the total profile time, with major ticks every 2 minutes and
    ''' minor ticks every 0.5 minutes.
    ''' </summary>
    Private Sub SetAxisX(ByVal timeTotal As Single)
        With profileChart.ChartArea.AxisX
            .Max = timeTotal
            .Min = 0
            .UnitMajor = 2
            .UnitMinor = 0.5
        End With
    End Sub

    Private ReadOnly Property ProfilesSelectable() As Boolean
        Get
            ' All six profiles are editable only when field select taps are enabled and the
            ' alternate W mode is not Proportional; otherwise only A, E and F are offered.
            Return EE.FieldSelectTaps = UserMemory.Field_Select_Tap.EnableFieldSelectTaps AndAlso EE.VSpdAlternateW <> UserMemory.Alternate_W_Mode.Proportional
        End Get
    End Property

    Private Sub OnSelProfileChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _selProfileCmb.SelectedIndexChanged

        ' Items are ProfileSelection objects built in SetProfileSelectionOptions, so the cast
        ' gives the profile type directly.
        Dim selection As ProfileSelection = _selProfileCmb.SelectedItem

        ' Rebuilding the combo in SetProfileSelectionOptions raises this handler; the equality
        ' test avoids a redraw when the selection resolves to the current profile.
        If selection.Profile <> SelectedProfile Then
            SelectedProfile = selection.Profile
            UpdateUserInterface()
        End If
    End Sub

    ''' <summary>
    ''' Exports only the selected profile. Its EE settings are first copied into the matching
    ''' Profiles entry, and that entry is then written to the chosen file.
    ''' </summary>
    Private Sub OnExportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try

            With _saveFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & Profile.ProfileFileType
                .Title = "Save ECM DEC Star Profile Data File"

                ' Display the File Dialog
                Dim Result As DialogResult = .ShowDialog()

                ' OK button was pressed.
                If (Result = DialogResult.OK) Then
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    ' Get all settings from the EE and load them into the profile.
                    EE.CopyEEToProfiles(SelectedProfile.ToString)

                    ' save the settings to the file
                    EE.Profiles(SelectedProfile).SaveData(.FileName)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("Export Complete!", "ECM DEC Star Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End With
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show("Problems exporting file." & vbNewLine & ex.ToString, "ECM Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub OnImportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            With _openFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & Profile.ProfileFileType
                .Title = "Open ECM Profile Data File"

                ' Display the File Dialog until a valid file is imported or the user cancels
                While .ShowDialog() = DialogResult.OK

                    ' import all settings from the file and load into the EE.
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' Loads the chosen file into the selected profile's Profiles entry. A false
                    ' result shows an error and reopens the dialog; Cancel ends the loop without
                    ' changing the EE.
                    Dim importResults As Boolean = EE.Profiles(SelectedProfile).LoadData(.FileName)
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    If importResults Then
                        ' Only after a successful load is the profile copied into the EE. The
                        ' whole table is then reread, since it shows all six columns, and the
                        ' chart is redrawn.
                        EE.CopyProfilesToEE(SelectedProfile.ToString)
                        ReadProfilesTableFromEE()
                        UpdateUserInterface()
                        MessageBox.Show("Import Complete!", "ECM DEC Star Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit While
                    Else
                        MessageBox.Show("Import Failed! File is not a valid ECM DEC Star Profile File", "ECM DEC Star Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End While
            End With
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show("Problems importing file." & vbNewLine & ex.ToString, "ECM DEC Star Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the single-profile export, but it copies and saves every profile to one file.
    ''' </summary>
    Private Sub OnExportAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _exportAllBtn.Click
        Try
            With _saveFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & Profile.ProfileFileType
                .Title = "Save ECM DEC Star Profiles Data File"

                ' Display the File Dialog
                Dim Result As DialogResult = .ShowDialog()

                ' OK button was pressed.
                If (Result = DialogResult.OK) Then
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    ' Get all settings from the EE and load them into the profile.
                    EE.CopyEEToProfiles()

                    ' save the settings to the file
                    EE.Profiles.SaveData(.FileName)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("Export Complete!", "ECM DEC Star Profiles Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End With
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show("Problems exporting file." & vbNewLine & ex.ToString, "ECM Profiles Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub OnImportAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _importAllBtn.Click

        Try

            With _openFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profiles Data File|*" & Profile.ProfileFileType
                .Title = "Open ECM Profiles Data File"

                ' Display the File Dialog until a valid file is imported or the user cancels
                While .ShowDialog() = DialogResult.OK

                    ' import all settings from the file and load into the EE.
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' A valid file copies all profiles into the EE. The full ReadFromEE then runs,
                    ' rather than only the table read that the single import uses.
                    Dim importResults As Boolean = EE.Profiles.LoadData(.FileName)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    If importResults Then
                        EE.CopyProfilesToEE()

                        ReadFromEE()
                        UpdateUserInterface()
                        MessageBox.Show("Import Complete!", "ECM DEC Star Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit While
                    Else
                        MessageBox.Show("Import Failed! File is not a valid ECM DEC Star Profile File", "ECM DEC Star Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End While
            End With
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show("Problems importing file." & vbNewLine & ex.ToString, "ECM DEC Star Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '-------------- PROFILES TABLE

    Private Sub OnTableSelChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles _profileTbl.AfterSelChange

        ' Grid column 1 is profile A, so when all six profiles are listed the combo index is the
        ' column minus one.
        Dim col = e.NewRange.c1 - 1

        ' If user does not have access to all profiles, then map the selected
        ' column to the profile selection entries.
        If Not ProfilesSelectable Then
            ' With three combo items, columns 1, 5 and 6 map to items 0, 1 and 2.
            ' OnBeforeRowColChange keeps single-cell moves out of columns 2 to 4 in this mode.
            Select Case e.NewRange.c1
                Case 1
                    col = 0
                Case 5
                    col = 1
                Case 6
                    col = 2
            End Select
        End If

        ' Setting the index raises OnSelProfileChanged, which switches the chart and the
        ' highlighting to that profile.
        _selProfileCmb.SelectedIndex = col

    End Sub

    Private Sub OnBeforeRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles _profileTbl.BeforeRowColChange

        Dim cr As C1.Win.C1FlexGrid.CellRange = e.NewRange

        If cr.IsSingleCell Then
            cr = e.NewRange

            ' Columns 2 to 4 are profiles B to D; moving a single cell into them is cancelled when
            ' those profiles are not selectable.
            If cr.LeftCol = 2 Or cr.LeftCol = 3 Or cr.LeftCol = 4 Then
                If Not ProfilesSelectable Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calculates the current demand during the ongoing slew rate portion of a run time.
    ''' </summary>
    ''' <param name="curDmnd">Initial demand returned between a previous stage or false start and the present stage.
    ''' Equals the run demand for the previous run stage.</param>
    ''' <param name="slewRate">Slew rate used to reach run demand past false start time.</param>
    ''' <param name="runDmnd">Run demand for the initial demand which appears immediately after the slew rate portion of the run time (run demand from studio, in percent).</param>
    ''' <param name="runTime">Run time from studio.</param>
    ''' <returns>Returns the current demand (percent) at the present time of the run time.</returns>
    Private Function CalculateDemand(ByVal curDmnd As Single, ByVal slewRate As Single, ByVal runDmnd As Single, ByVal runTime As Single) As Single
        ' Linear interpolation along the ramp: runTime minutes into a ramp of slewRate minutes,
        ' the demand has covered runTime/slewRate of the gap. From 20 toward 60, a 4 minute ramp
        ' in a 1 minute stage gives 30.
        If slewRate > runTime Then
            CalculateDemand = (runDmnd - curDmnd) / slewRate * runTime + curDmnd
        Else
            Return runDmnd
        End If
    End Function

    ''' <summary>
    ''' Determines the total slew rate needed, in Seconds, to transition from the current demand to the demand of the current run time portion.
    ''' </summary>
    ''' <param name="desiredDmnd">Run demand in percent.</param>
    ''' <param name="slewRateSelected">Slew rate selected in Studio, in percent change per second.</param>
    ''' <returns>Slew rate necessary to transition from current demand to upcoming demand, in seconds.</returns>
    Private Function CalculateSlewRate(ByVal desiredDmnd As Double, ByVal slewRateSelected As Double, ByVal maxOutput As Double) As Double

        ' A zero target or a zero selected rate gives a zero-length ramp, so the stage jumps
        ' straight to its demand. Otherwise the length grows with the target: a target of 75, a
        ' selected rate of 0.5 and a full output of 100 give 75 × 0.5 / 75 = 0.5.
        If desiredDmnd = 0 OrElse slewRateSelected = 0 Then
            Return 0
        End If

        ' slewRate given in %/sec
        ' Slew rate is per 75% of max output

        Return desiredDmnd * slewRateSelected / (0.75 * maxOutput)
    End Function

    ''' <summary>
    ''' Reads data from the EE
    ''' </summary>
    ''' <remarks>Any control that are changed programatically in this function must have the 
    ''' SelectedIndexChanged event set to do nothing and set to ReadFromEE()</remarks>
    Private Sub ReadFromEE()

        ' Returns when no EE is set or a read is already running, since the combo changes made
        ' below can lead back here through the change handlers.
        If Not EEIsSet Or _readingFromEE Then Exit Sub

        Try
            '  stop sending of events while updating data
            EE.GUIDAutoUpdateAllowed = False
            ' All three flags are set before any control is touched, so the change handlers return
            ' and no redraw runs partway through.
            _EnableUIUpdates = False
            _readingFromEE = True

            ReadHPProfilesFromEE()
            ReadFieldSelectFromEE()
            ReadSlewRatesFromEE()

            ReadProfilesTableFromEE()

            ' Runs after the field select is read, because the combo labels and the number of
            ' items depend on ProfileSelectFieldMode and ProfilesSelectable.
            SetProfileSelectionOptions()

            'update the visibility
            UpdateVisibility()

            ' GUIDAutoUpdateAllowed is set to True here rather than restored to an earlier value.
            _EnableUIUpdates = True
            _readingFromEE = False
            'enable Data event after update complete
            EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            _EnableUIUpdates = True
            _readingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
            ' Flags are reset before rethrowing, so later reads and redraws are not locked out;
            ' the original exception is kept as the inner exception.
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Read the HP profiles settings from the EE
    ''' </summary>
    Private Sub ReadHPProfilesFromEE()
        ' Each combo index equals the stored run mode value; the change handlers cast the index
        ' back the same way.
        _hpPreRunCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile.Profile_Run.PreRun))
        _hpShortRunCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile.Profile_Run.ShortRun))
        _hpOffDelayCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile.Profile_Run.OffDelay))
    End Sub

    ''' <summary>
    ''' Read the Field Select profile settings from the EE
    ''' </summary>
    Private Sub ReadFieldSelectFromEE()
        ' Index 0 is heat and index 1 is cool, matching OnFieldSelectProfileChanged; any other
        ' mode leaves the combo as it was.
        Select Case EE.ProfileSelectFieldMode
            Case UserMemory.Function_Mode.CoolFnc : _fieldSelectProfileCmb.SelectedIndex = 1
            Case UserMemory.Function_Mode.HeatFnc : _fieldSelectProfileCmb.SelectedIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Read the Slew Rate settings from the EE
    ''' </summary>
    Private Sub ReadSlewRatesFromEE()
        ' Combo indices are the Slew_Rate codes, the same codes that index SlewRates.
        _srCoolCmb.SelectedIndex = CInt(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.On))
        _srEmergencyCmb.SelectedIndex = CInt(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Emergency))
        _srHeatCmb.SelectedIndex = CInt(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Heat))
        _srHeatPumpCmb.SelectedIndex = CInt(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.HeatPump))
        _srOffCmb.SelectedIndex = CInt(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Off))
    End Sub

    ''' <summary>
    ''' Read the profile table settings from the EE
    ''' </summary>
    Private Sub ReadProfilesTableFromEE()

        Dim runTime As Single = 0

        ' The column number minus GridCols.A is the Profile_Type value of that column.
        For profileCounter As Integer = GridCols.A To GridCols.F
            Dim profType As Profile.Profile_Type = CType(profileCounter - GridCols.A, Profile.Profile_Type)

            _profileTbl(GridRows.Mode, profileCounter) = GetProfileModeStr(profType)

            runTime = GetProfileRunTime(EE, profType, Profile.Profile_Run.PreRun)
            ' Times are written with two decimals to match TimeComboItems, so a zero time becomes
            ' "0.00", the text that BeforeEdit and CellChanged compare against.
            _profileTbl(GridRows.PRMin, profileCounter) = runTime.ToString("F2")

            ' A stage without run time shows an empty demand cell.
            If runTime = 0 Then
                _profileTbl(GridRows.PRPct, profileCounter) = ""
            Else
                _profileTbl(GridRows.PRPct, profileCounter) = GetProfileRunDemandAsString(EE, profType, Profile.Profile_Run.PreRun, True)
            End If

            runTime = GetProfileRunTime(EE, profType, Profile.Profile_Run.ShortRun)
            _profileTbl(GridRows.SRMin, profileCounter) = runTime.ToString("F2")

            If runTime = 0 Then
                _profileTbl(GridRows.SRPct, profileCounter) = ""
            Else
                _profileTbl(GridRows.SRPct, profileCounter) = GetProfileRunDemandAsString(EE, profType, Profile.Profile_Run.ShortRun, True)
            End If

            runTime = GetProfileRunTime(EE, profType, Profile.Profile_Run.OffDelay)
            _profileTbl(GridRows.OffDlyMin, profileCounter) = runTime.ToString("F2")

            If runTime = 0 Then
                _profileTbl(GridRows.OffDlyPct, profileCounter) = ""
            Else
                _profileTbl(GridRows.OffDlyPct, profileCounter) = GetProfileRunDemandAsString(EE, profType, Profile.Profile_Run.OffDelay, True)
            End If

            ' The slew rate row's text depends on the profile's mode, as worked out in
            ' GetProfileSlewRateStr.
            _profileTbl(GridRows.SlewRate, profileCounter) = GetProfileSlewRateStr(profType)
        Next
    End Sub

    ''' <summary>
    ''' Set the options that can be selected
    ''' </summary>
    Private Sub SetProfileSelectionOptions()
        ' The label templates take the profile letter. Under CoolFnc the two templates are
        ' swapped, so A to D read as heat and E as cool or heat pump.
        Dim coolHPText = "Cool / Heat Pump Profile({0})"
        Dim heatText As String = "Heat Profile({0})"
        Dim CurProf As Profile.Profile_Type = SelectedProfile

        ' Set Combo Options for Profiles
        _selProfileCmb.Items.Clear()

        If EE.ProfileSelectFieldMode = UserMemory.Function_Mode.CoolFnc Then
            Dim tmp As String = coolHPText
            coolHPText = heatText
            heatText = tmp
        End If

        ' Cool/Heat Pump
        _selProfileCmb.Items.Add(New ProfileSelection(String.Format(coolHPText, "A"), Profile.Profile_Type.Cool))

        ' B to D are listed only when they are selectable, which gives either six items or three.
        If ProfilesSelectable Then
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(coolHPText, "B"), Profile.Profile_Type.Op_B))
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(coolHPText, "C"), Profile.Profile_Type.Op_C))
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(coolHPText, "D"), Profile.Profile_Type.Op_D))
        End If

        ' Heat
        _selProfileCmb.Items.Add(New ProfileSelection(String.Format(heatText, "E"), Profile.Profile_Type.Heat))

        ' Emer
        _selProfileCmb.Items.Add(New ProfileSelection("Emergency Profile(F)", Profile.Profile_Type.Emer))

        ' Restores the selection after the list is rebuilt. With six items the index equals the
        ' Profile_Type value; with three, Cool is 0, Heat 1 and Emer 2, and B to D fall back to A.
        Select Case CurProf
            Case Profile.Profile_Type.Cool
                _selProfileCmb.SelectedIndex = 0

            Case Profile.Profile_Type.Op_B, Profile.Profile_Type.Op_C, Profile.Profile_Type.Op_D
                If ProfilesSelectable Then
                    _selProfileCmb.SelectedIndex = CurProf
                Else
                    _selProfileCmb.SelectedIndex = 0
                End If

            Case Profile.Profile_Type.Heat
                If ProfilesSelectable Then
                    _selProfileCmb.SelectedIndex = CurProf
                Else
                    _selProfileCmb.SelectedIndex = 1
                End If

            Case Profile.Profile_Type.Emer
                If ProfilesSelectable Then
                    _selProfileCmb.SelectedIndex = CurProf
                Else
                    _selProfileCmb.SelectedIndex = 2
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Update the visibility of some controls
    ''' </summary>
    Private Sub UpdateVisibility()
        ' The N/A item is removed first, so repeated reads never add it twice.
        _srCoolCmb.Items.Remove("N/A")
        ' In variable speed mode only the on slew rate combo stays visible, and the heat pump run
        ' mode group and layout panels are hidden.
        If EE.OpMode = UserMemory.OperatingMode.VSpd Then
            _heatPumpProfilesGrp.Visible = False
            TableLayoutPanel1.Visible = False
            TableLayoutPanel2.Visible = False

            _srEmergencyLbl.Visible = False
            _srEmergencyCmb.Visible = False
            _srHeatLbl.Visible = False
            _srHeatCmb.Visible = False
            _srHeatPumpLbl.Visible = False
            _srHeatPumpCmb.Visible = False
            _srOffLbl.Visible = False
            _srOffCmb.Visible = False

            ' When slew rate is off in variable speed mode, the on combo shows a disabled N/A
            ' item. This selection is made during ReadFromEE, so OnSRCoolChanged returns without
            ' writing it.
            If Not EE.VSpdSlewRateOn Then
                _srCoolCmb.Items.Add("N/A")
                _srCoolCmb.SelectedItem = "N/A"
                _srCoolCmb.Enabled = False
            Else
                _srCoolCmb.Enabled = True
            End If
        Else
            _heatPumpProfilesGrp.Visible = True
            TableLayoutPanel1.Visible = True
            TableLayoutPanel2.Visible = True

            _srEmergencyLbl.Visible = True
            _srEmergencyCmb.Visible = True
            _srHeatLbl.Visible = True
            _srHeatCmb.Visible = True
            _srHeatPumpLbl.Visible = True
            _srHeatPumpCmb.Visible = True
            _srOffLbl.Visible = True
            _srOffCmb.Visible = True

            _srCoolCmb.Enabled = True
        End If
    End Sub

    '---------------------------------- Profile Helper Functions

    Public Shared Function GetProfileRunTime(ByVal E_E As ECM_Objects.UserMemoryDECStar, ByVal profile As Profile.Profile_Type, ByVal runState As Profile.Profile_Run) As Single
        ' The EE stores a time code that indexes ProfileTimes, so code 2 is 0.75 minutes.
        Return ProfileTimes(E_E.ProfileTime(profile, runState))
    End Function

    Public Shared Function GetProfileRunDemand(E_E As ECM_Objects.UserMemoryDECStar, ByVal profile As Profile.Profile_Type, ByVal runState As Profile.Profile_Run, Optional ByVal UsePercents As Boolean = False) As Double
        ' Stored demand code n is ProfileDemands(n - 1), so code 1 is 6 and code 7 is 44. Code 0
        ' is read as the last entry, 100, which is also how SetProfileDemand stores 100.
        Dim demandCode As Short = E_E.ProfileDemand(profile, runState)
        If demandCode = 0 Then
            demandCode = 16
        End If

        Dim demand As Short = ProfileDemands(demandCode - 1)

        ' UsePercents converts into percent for the grid; otherwise the EE's display units are
        ' used for the chart.
        If UsePercents Then
            Return E_E.ConvertDemand(demand, UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percent)
        Else
            Return E_E.ConvertDemand(demand, UserMemory.UnitsType.Percent, E_E.DemandUnits)
        End If
    End Function

    Public Shared Function GetProfileRunDemandAsString(ByVal E_E As ECM_Objects.UserMemoryDECStar, ByVal profile As Profile.Profile_Type, ByVal runState As Profile.Profile_Run, Optional ByVal UsePercents As Boolean = False) As String
        Dim demand As Double = GetProfileRunDemand(E_E, profile, runState, UsePercents)
        ' A demand of zero becomes an empty cell; any other value uses the default Double
        ' formatting.
        If demand = 0 Then
            Return ""
        Else
            Return demand.ToString
        End If
    End Function

    ''' <summary>
    ''' Maps a profile to the mode whose slew rate and label it uses. A to D are cool under HeatFnc
    ''' and heat pump otherwise, E is the reverse, and F is emergency.
    ''' </summary>
    Private Function GetProfileMode(ByVal profileType As Profile.Profile_Type) As Profile.Profile_Mode
        Select Case profileType

            Case Profile.Profile_Type.Cool
                If EE.ProfileSelectFieldMode = UserMemory.Function_Mode.HeatFnc Then
                    Return Profile.Profile_Mode.Cool
                Else
                    Return Profile.Profile_Mode.Heat_Pump
                End If

            Case Profile.Profile_Type.Op_B, Profile.Profile_Type.Op_C, Profile.Profile_Type.Op_D
                If EE.ProfileSelectFieldMode = UserMemory.Function_Mode.HeatFnc Then
                    Return Profile.Profile_Mode.Cool
                Else
                    Return Profile.Profile_Mode.Heat_Pump
                End If

            Case Profile.Profile_Type.Heat
                If EE.ProfileSelectFieldMode = UserMemory.Function_Mode.HeatFnc Then
                    Return Profile.Profile_Mode.Heat_Pump
                Else
                    Return Profile.Profile_Mode.Cool
                End If

            Case Profile.Profile_Type.Emer
                Return Profile.Profile_Mode.Emergency

            Case Else
                Return Profile.Profile_Mode.Cool
        End Select
    End Function

    ''' <summary>
    ''' B to D count as unused when only three profiles are selectable; their mode row then reads
    ''' N/A and their slew rate cell is empty.
    ''' </summary>
    Private Function IsProfileUsed(ByVal profileType As Profile.Profile_Type) As Boolean
        If (Not ProfilesSelectable AndAlso _
                ((profileType = Profile.Profile_Type.Op_B) OrElse (profileType = Profile.Profile_Type.Op_C) OrElse (profileType = Profile.Profile_Type.Op_D))) Then
            Return False
        End If

        Return True

    End Function

    Private Function GetProfileModeStr(ByVal profileType As Profile.Profile_Type) As String

        If Not IsProfileUsed(profileType) Then
            Return "N/A"
        End If

        ' Mode labels are "Cool/HP" for Cool, "Heat" for Heat_Pump and "Emer" for Emergency.
        Select Case GetProfileMode(profileType)

            Case Profile.Profile_Mode.Cool : Return "Cool/HP"
            Case Profile.Profile_Mode.Emergency : Return "Emer"
            Case Profile.Profile_Mode.Heat_Pump : Return "Heat"
        End Select

        Return ""
    End Function

    Private Function GetProfileSlewRateStr(ByVal profileType As Profile.Profile_Type) As String

        If Not IsProfileUsed(profileType) Then
            Return ""
        End If

        Dim slewRate As UserMemory.Slew_Rate
        Dim profileMode As Profile.Profile_Mode = GetProfileMode(profileType)

        ' Cool mode shows the on and heat pump slew rates together, so codes 1 and 2 give "15/30".
        ' The other modes fall through to a single value below.
        Select Case profileMode
            Case Profile.Profile_Mode.Cool
                slewRate = EE.SlewRate(Profile.Profile_Slew_Rate_Mode.On)
                Dim StrSlew As String = SlewRates(slewRate).ToString("F0")
                slewRate = EE.SlewRate(Profile.Profile_Slew_Rate_Mode.HeatPump)
                Return StrSlew & "/" & SlewRates(slewRate).ToString("F0")

            Case Profile.Profile_Mode.Emergency
                slewRate = EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Emergency)

            Case Profile.Profile_Mode.Heat_Pump
                slewRate = EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Heat)

            Case Else
                Return ""

        End Select

        Return SlewRates(slewRate).ToString("F0")
    End Function

    ''' <summary>
    ''' Slew rate of the selected profile
    ''' </summary>
    Private Function GetProfileSlewRate(ByVal profileType As Profile.Profile_Type) As Double
        ' Returns seconds from SlewRates for the profile's mode; SetChartData divides this by 60.
        Select Case GetProfileMode(profileType)

            Case Profile.Profile_Mode.Cool
                Return SlewRates(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.On))

            Case Profile.Profile_Mode.Emergency
                Return SlewRates(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Emergency))

            Case Profile.Profile_Mode.Heat_Pump
                Return SlewRates(EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Heat))

            Case Else
                Return 0.0
        End Select
    End Function

    '-------------- WRITING CHANGES TO THE EE

    Private Sub OnPreRunChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpPreRunCmb.SelectedIndexChanged
        ' A run mode change affects only this setting, so the handler redraws without rereading
        ' the EE.
        If Not EEIsSet Or _readingFromEE Then Exit Sub
        EE.ProfileHeatPumpRunMode(Profile.Profile_Run.PreRun) = CType(_hpPreRunCmb.SelectedIndex, Profile.Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()
    End Sub

    Private Sub OnShortRunChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpShortRunCmb.SelectedIndexChanged
        If Not EEIsSet Or _readingFromEE Then Exit Sub
        EE.ProfileHeatPumpRunMode(Profile.Profile_Run.ShortRun) = CType(_hpShortRunCmb.SelectedIndex, Profile.Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()
    End Sub

    Private Sub OnOffDelayChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpOffDelayCmb.SelectedIndexChanged
        If Not EEIsSet Or _readingFromEE Then Exit Sub
        EE.ProfileHeatPumpRunMode(Profile.Profile_Run.OffDelay) = CType(_hpOffDelayCmb.SelectedIndex, Profile.Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()
    End Sub

    Private Sub OnFieldSelectProfileChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _fieldSelectProfileCmb.SelectedIndexChanged

        If Not EEIsSet Or _readingFromEE Then Exit Sub

        Select Case _fieldSelectProfileCmb.SelectedIndex
            Case 0
                EE.ProfileSelectFieldMode = UserMemory.Function_Mode.HeatFnc
            Case 1
                EE.ProfileSelectFieldMode = UserMemory.Function_Mode.CoolFnc
        End Select
        ' A field select change alters labels, modes and slew rate text throughout, so every
        ' control is reread before the redraw.
        ReadFromEE()
        UpdateUserInterface()

    End Sub

    Private Sub OnSRCoolChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srCoolCmb.SelectedIndexChanged

        If Not EEIsSet OrElse _readingFromEE Then Exit Sub
        ' The combo index is written as the Slew_Rate code; rereading refreshes the slew rate row
        ' of the table.
        EE.SlewRate(Profile.Profile_Slew_Rate_Mode.On) = CType(_srCoolCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub

    Private Sub OnSREmergencyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srEmergencyCmb.SelectedIndexChanged
        If Not EEIsSet OrElse _readingFromEE Then Exit Sub
        EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Emergency) = CType(_srEmergencyCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub

    Private Sub OnSRHeatChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srHeatCmb.SelectedIndexChanged
        If Not EEIsSet OrElse _readingFromEE Then Exit Sub
        EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Heat) = CType(_srHeatCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub

    Private Sub OnSRHeatPumpChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srHeatPumpCmb.SelectedIndexChanged
        If Not EEIsSet OrElse _readingFromEE Then Exit Sub
        EE.SlewRate(Profile.Profile_Slew_Rate_Mode.HeatPump) = CType(_srHeatPumpCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub

    Private Sub OnSROffChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srOffCmb.SelectedIndexChanged
        If Not EEIsSet OrElse _readingFromEE Then Exit Sub
        ' The combo index is stored as the Slew_Rate code. GetOffSlewRate accepts only Same and
        ' s60.
        EE.SlewRate(Profile.Profile_Slew_Rate_Mode.Off) = CType(_srOffCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub

    '------------------- PROFILES TABLE


    Private Sub _profileTbl_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _profileTbl.BeforeEdit

        'Cancel the demand edit if the run time of its stage is zero:
        If e.Col = GridCols.Hdr OrElse e.Row = GridRows.Hdr Then
            Exit Sub
        End If

        ' A demand cell cannot be edited while its stage's minutes cell reads "0.00". The text
        ' comparison works because ReadProfilesTableFromEE and TimeComboItems both use two
        ' decimals.
        Select Case e.Row
            Case GridRows.PRPct
                If _profileTbl(GridRows.PRMin, e.Col) = "0.00" Then
                    e.Cancel = True
                End If

            Case GridRows.SRPct
                If _profileTbl(GridRows.SRMin, e.Col) = "0.00" Then
                    e.Cancel = True
                End If

            Case GridRows.OffDlyPct
                If _profileTbl(GridRows.OffDlyMin, e.Col) = "0.00" Then
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes an edited grid cell back to the EE, then redraws. A time row also adjusts the
    ''' matching demand cell, which goes through this handler again and stores that demand.
    ''' </summary>
    Private Sub OnProfileTableCellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _profileTbl.CellChanged

        If Not EEIsSet Or _readingFromEE Then Exit Sub

        If e.Col = GridCols.Hdr Or e.Row = GridRows.Hdr Then Exit Sub

        ' The column minus GridCols.A gives the Profile_Type, matching ReadProfilesTableFromEE.
        Dim prof As Profile.Profile_Type = CType(e.Col - GridCols.A, Profile.Profile_Type)
        Dim value As String = _profileTbl(e.Row, e.Col).ToString()

        Select Case e.Row

            Case GridRows.PRMin
                SetProfileTime(prof, Profile.Profile_Run.PreRun, value)

                ' Zero minutes blanks the demand, which SetProfileDemand stores as code 1. A stage
                ' given time with an empty demand starts at "No Run", which is also code 1.
                If value = "0.00" Then
                    _profileTbl(GridRows.PRPct, e.Col) = ""

                ElseIf _profileTbl(GridRows.PRPct, e.Col) Is "" Then
                    _profileTbl(GridRows.PRPct, e.Col) = "No Run"
                End If

            Case GridRows.PRPct
                SetProfileDemand(prof, Profile.Profile_Run.PreRun, value)

            Case GridRows.SRMin
                SetProfileTime(prof, Profile.Profile_Run.ShortRun, value)

                If value = "0.00" Then
                    _profileTbl(GridRows.SRPct, e.Col) = ""

                ElseIf _profileTbl(GridRows.SRPct, e.Col) Is "" Then
                    ' Short-run and off-delay start at 6, the lowest ProfileDemands value, which
                    ' SetProfileDemand also stores as code 1.
                    _profileTbl(GridRows.SRPct, e.Col) = "6"
                End If

            Case GridRows.SRPct
                SetProfileDemand(prof, Profile.Profile_Run.ShortRun, value)

            Case GridRows.OffDlyMin
                SetProfileTime(prof, Profile.Profile_Run.OffDelay, value)

                If value = "0.00" Then
                    _profileTbl(GridRows.OffDlyPct, e.Col) = ""

                ElseIf _profileTbl(GridRows.OffDlyPct, e.Col) Is "" Then
                    _profileTbl(GridRows.OffDlyPct, e.Col) = "6"
                End If

            Case GridRows.OffDlyPct
                SetProfileDemand(prof, Profile.Profile_Run.OffDelay, value)
        End Select
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Same test as IsProfileUsed, written as a range check that relies on Op_B to Op_D being
    ''' consecutive Profile_Type values.
    ''' </summary>
    Private Function IsProfileSelectable(ByVal profType As Profile.Profile_Type) As Boolean
        If (Not ProfilesSelectable) AndAlso (profType >= Profile.Profile_Type.Op_B AndAlso profType <= Profile.Profile_Type.Op_D) Then
            Return False
        End If
        Return True
    End Function

    Private Sub SetProfileTime(ByVal profileType As Profile.Profile_Type, ByVal profileRun As Profile.Profile_Run, ByVal value As String)

        If Not IsProfileSelectable(profileType) Then Exit Sub

        ' Parses the grid text and stores the index of the first ProfileTimes entry not below it,
        ' rounding up, so 0.6 becomes index 2 (0.75). A value above 15 matches no entry and writes
        ' nothing.
        Dim runTimeValue = Single.Parse(value)
        For timeCounter As Integer = 0 To ProfileTimes.Count - 1
            If runTimeValue <= ProfileTimes(timeCounter) Then
                EE.ProfileTime(profileType, profileRun) = Convert.ToInt16(timeCounter)
                Return
            End If
        Next
    End Sub

    Private Sub SetProfileDemand(ByVal profileType As Profile.Profile_Type, ByVal profileRun As Profile.Profile_Run, ByVal value As String)

        If Not IsProfileSelectable(profileType) Then Exit Sub

        ' An empty cell and "No Run" both store code 1.
        If value = "" OrElse value = "No Run" Then
            EE.ProfileDemand(profileType, profileRun) = 1
            Return
        End If

        ' Integer.Parse expects the whole-number text that the demand combo lists contain.
        Dim demandValueAsPercent = CDbl(Integer.Parse(value))
        demandValueAsPercent = EE.ConvertDemand(demandValueAsPercent, UserMemory.UnitsType.Percent, UserMemory.UnitsType.Percent)

        For demandCounter As Integer = 0 To ProfileDemands.Count - 1
            If demandValueAsPercent <= ProfileDemands(demandCounter) Then
                ' Stores the code of the first ProfileDemands entry at or above the value, so 40
                ' rounds up to 44 at index 6 and stores code 7. The last entry, 100, is stored as
                ' code 0 rather than 16, and GetProfileRunDemand reads 0 back as 100.
                If demandCounter = 15 Then demandCounter = -1
                EE.ProfileDemand(profileType, profileRun) = Convert.ToInt16(demandCounter + 1)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpPreRunCmb.Enter, _hpShortRunCmb.Enter, _hpOffDelayCmb.Enter, _fieldSelectProfileCmb.Enter

        ' The help text is the tool tip already assigned to the control that gained focus.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(DirectCast(sender, Control)))
    End Sub

    ''' <summary>
    ''' Returns the chart image in the profile tab
    ''' </summary>
    ''' <returns>Image</returns>
    Public Function GetProfileChartImage() As Image

        ' Renders the current chart, zones and alerts included, to an image for callers outside
        ' the control.
        Return profileChart.Chart.GetImage()

    End Function

    ''' <summary>
    ''' Combo item that pairs a display label with its profile; ToString returns the label, which is
    ''' what the combo box shows.
    ''' </summary>
    Private Class ProfileSelection
        Private _name As String = String.Empty
        Private _profile As ECM_Objects.Profile.Profile_Type = ECM_Objects.Profile.Profile_Type.Cool

        Public Sub New(ByVal displayName As String, ByVal profileType As ECM_Objects.Profile.Profile_Type)
            _name = displayName
            _profile = profileType
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Profile() As ECM_Objects.Profile.Profile_Type
            Get
                Return _profile
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    ''' <summary>
    ''' Grid column numbers: 0 is the header column, and 1 to 6 hold profiles A to F, whose
    ''' Profile_Type is the column minus A.
    ''' </summary>
    Private Enum GridCols As Integer
        Hdr = 0
        A = 1
        B = 2
        C = 3
        D = 4
        E = 5
        F = 6
        Footer = 7
    End Enum

    ''' <summary>
    ''' Grid row numbers; each stage has a minutes row followed by its demand row.
    ''' </summary>
    Private Enum GridRows As Integer
        Hdr = 0
        Mode = 1
        PRMin = 2
        PRPct = 3
        SRMin = 4
        SRPct = 5
        OffDlyMin = 6
        OffDlyPct = 7
        SlewRate = 8
        Footer = 9
    End Enum

    ''' <summary>
    ''' Indices of the two group 0 series created in CreateProfileDataSeries.
    ''' </summary>
    Private Enum SeriesG0 As Integer
        Profile = 0
        Alerts = 1
    End Enum

    ''' <summary>
    ''' Group 1 legend series, one per zone; Count sizes the loop in CreateZonesDataSeries.
    ''' </summary>
    Private Enum SeriesG1 As Integer
        First = 0
        PreRunZone = 0
        ShortRunZone = 1
        FullZone = 2
        OffDelayZone = 3
        Count = 4
    End Enum

    ''' <summary>
    ''' Stage indexes stageData in UpdateProfilesChart and SetChartData. The loops run from First to
    ''' OffDelay, so Full is visited between ShortRun and OffDelay.
    ''' </summary>
    Private Enum Stage As Integer
        First = 0
        PreRun = 0
        ShortRun = 1
        Full = 2
        OffDelay = 3
        Off = 4
        Count = 5
    End Enum

    ''' <summary>
    ''' Alarm zone and group 1 series indices, in the order CreateRunZones adds the zones; the
    ''' values match Stage for the four charted stages.
    ''' </summary>
    Private Enum Zone As Integer
        PreRun = 0
        ShortRun = 1
        Full = 2
        OffDelay = 3
    End Enum

End Class
