' Edits six demand profiles (A to F) held in a UserMemory5P0 object. A grid shows each profile's
' timed pre-run, short-run and off-delay steps, and combo boxes hold the heat-pump run modes, the
' field-select mode and the slew rates. A chart draws the selected profile's demand over time,
' with coloured stage bands. Assigning EE runs ReadFromEE, which copies stored values into the
' controls while _readingFromEE keeps the change handlers from writing them back, and then
' UpdateUserInterface redraws the chart and grid. Settings handlers work the other way round: they
' write the new value into EE and call UpdateUserInterface, while _EnableUIUpdates blocks nested
' redraws. Times and demands are stored as indexes into ProfileTimes and ProfileDemands, and
' import and export move profile records between EE and files.
Option Strict On
Option Explicit On
Imports ECM_Objects
Imports ECM_Objects.Profile
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' The EE property must be set before this user control shows any data; until then the update
''' routines and most change handlers return at once because EEIsSet is False.
''' </summary>
Public Class Ctl_Profile_Editor_5P0
    ''' <summary>
    ''' Combo-box item that pairs the text shown in _selProfileCmb with the Profile_Type it selects,
    ''' so OnSelProfileChanged can read the profile straight from SelectedItem.
    ''' </summary>
    Private Class ProfileSelection
        Private _name As String = String.Empty
        Private _profile As Profile_Type = Profile_Type.A

        Public Sub New(ByVal name As String, ByVal profile As Profile_Type)
            _name = name
            _profile = profile
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Profile() As Profile_Type
            Get
                Return _profile
            End Get
        End Property

        ''' <summary>
        ''' The combo box displays its items through ToString, so this is the visible label.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class
    ''' <summary>
    ''' Indexes of the two series in chart group 0, in the order CreateProfileDataSeries adds them:
    ''' the profile line first, then the red alert markers.
    ''' </summary>
    Private Enum SeriesG0 As Integer
        Profile = 0
        Alerts
    End Enum
    ''' <summary>
    ''' Indexes of the four legend-only bar series in chart group 1; First and PreRunZone both name
    ''' index 0, and Count (4) equals the number of zones.
    ''' </summary>
    Private Enum SeriesG1 As Integer
        First = 0
        PreRunZone = 0
        ShortRunZone
        FullZone
        OffDelayZone
        Count
    End Enum
    ''' <summary>
    ''' Index into the stageData list built by UpdateProfilesChart, in plotting order; First aliases
    ''' PreRun at 0, and the plotting loops stop at OffDelay, so Off and Count are never reached by
    ''' them.
    ''' </summary>
    Private Enum Stage As Integer
        First = 0
        PreRun = 0
        ShortRun
        Full
        OffDelay
        Off
        Count
    End Enum
    ''' <summary>
    ''' Index into the plot area's AlarmZones collection; the values must match the order in which
    ''' CreateRunZones adds the four zones.
    ''' </summary>
    Private Enum Zone As Integer
        PreRun = 0
        ShortRun
        Full
        OffDelay
    End Enum
    ''' <summary>
    ''' Grid column positions: column 0 holds the row headers, and the code treats a profile's
    ''' column as its Profile_Type value plus 1, with e.Col - 1 mapping back.
    ''' </summary>
    Private Enum GridCols As Integer
        Hdr = 0
        A
        B
        C
        D
        E
        F
        Footer
    End Enum
    ''' <summary>
    ''' Grid row positions; each profile column holds the mode, then the minutes and demand for
    ''' pre-run, short-run and off-delay, then the slew-rate text.
    ''' </summary>
    Private Enum GridRows As Integer
        Hdr = 0
        Mode
        PRMin
        PRPct
        SRMin
        SRPct
        OffDlyMin
        OffDlyPct
        SlewRate
        Footer
    End Enum

    ' Convert Time Index to Actual Value
    Public Shared ReadOnly ProfileTimes As Single() = {0.0F, 0.5F, 0.75F, 1.0F, 1.25F, 1.5F, 2.0F, _
            2.5F, 3.0F, 3.5F, 4.0F, 5.0F, 7.5F, 10.0F, 12.5F, 15.0F}

    ' Convert Demand Index to Actual Percent
    Public Shared ReadOnly ProfileDemands As Byte() = {6, 13, 19, 25, 31, 38, 44, 50, _
          56, 63, 69, 75, 82, 88, 94, 100}

    ' Form Controls
    Private ReadOnly TimeComboItems As String = "0.00|0.50|0.75|1.00|1.25|1.50|2.00|2.50|3.00|3.50|4.00|5.00|7.50|10.00|12.50|15.00"
    ''' <summary>
    ''' Slew times in seconds, indexed by a Slew_Rate value cast to Integer; GetProfileSlewRate
    ''' returns one of these and SetChartData divides it by 60 to get minutes.
    ''' </summary>
    Private ReadOnly SlewRates As Single() = {0.0F, 15.0F, 30.0F, 60.0F}
    Private ReadOnly ProfilePlotColor As Color = Color.Black
    Private ReadOnly AlertColor As Color = Color.Red
    ''' <summary>
    ''' The stage colours are shared by the grid styles, the zone bands and the legend bars, so all
    ''' three match.
    ''' </summary>
    Private ReadOnly PreRunColor As Color = Color.PaleTurquoise
    Private ReadOnly ShortRunColor As Color = Color.Thistle
    Private ReadOnly FullCapColor As Color = Color.PaleGreen
    Private ReadOnly OffDelayColor As Color = Color.BurlyWood
    ''' <summary>
    ''' Marker X value that GetStagePoint gives a stage whose run time is zero; a negative X keeps
    ''' the stage out of the maximum time in UpdateProfilesChart and makes SetChartData hide its
    ''' zone and plot nothing for it.
    ''' </summary>
    Private Const SkipStage As Single = -1.0F
    Private Const CopySelectedOnly As Boolean = True
    ''' <summary>
    ''' Tooltip for the red alert markers; the chart fills {#YVAL} with the point's Y value, which
    ''' SetAlertPoint sets to the requested demand.
    ''' </summary>
    Private ReadOnly AlertPointTooltip As String = "Demand Not Met" & vbCrLf & _
            "Run Demand = {#YVAL}%"

    ' Private Data
    Private m_EE As UserMemory5P0 = Nothing
    ''' <summary>
    ''' True while ReadFromEE is pushing EE values into controls. The change handlers check it and
    ''' return, so programmatic SelectedIndex changes are not written back to EE, and ReadFromEE
    ''' checks it so it cannot re-enter itself.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' Guard against nested redraws: UpdateUserInterface returns at once while this is False, and
    ''' ReadFromEE also clears it so selection changes made during a read do not redraw half-loaded
    ''' data.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    ''' <summary>
    ''' Profile whose column is highlighted in the grid and whose curve is charted; only the
    ''' SelectedIndexChanged handler of _selProfileCmb changes it.
    ''' </summary>
    Private _selectedProfile As Profile_Type = Profile_Type.A
    Private _zones As New List(Of AlarmZone)

    ' Public Interface
    Public Event HelpTextChanged(ByVal helpText As String)
    ''' <summary>
    ''' Setting EE loads all controls from the new object and then redraws; UpdateUserInterface runs
    ''' after ReadFromEE has restored _EnableUIUpdates, so the redraw uses the freshly read
    ''' selection. Assigning Nothing makes both calls return at once, and the controls keep their
    ''' old content.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As UserMemory5P0
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory5P0)
            m_EE = value

            ' Only Need to Read Values Changed
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (m_EE IsNot Nothing)
        End Get
    End Property
    Private Property SelectedProfile() As Profile_Type
        Get
            Return _selectedProfile
        End Get
        Set(ByVal value As Profile_Type)
            _selectedProfile = value
        End Set
    End Property
    ''' <summary>
    ''' Unit label for demand values, chosen from EE.DemandUnits and, for English or Metric units,
    ''' from EE.RegMode; for example, Metric with Standard regulation gives "Nm".
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            If EEIsSet = False Then
                Return String.Empty
            End If

            Select Case EE.DemandUnits
                Case UnitsType.Percent
                    Return "%"

                Case UnitsType.English
                    If EE.RegMode = RegulationMode.Standard Then
                        Return "oz-ft"
                    ElseIf EE.RegMode = RegulationMode.VSpd Then
                        Return "ft^3/min"
                    End If

                Case UnitsType.Metric
                    If EE.RegMode = RegulationMode.Standard Then
                        Return "Nm"
                    ElseIf EE.RegMode = RegulationMode.VSpd Then
                        Return "m^3/hr"
                    End If
            End Select
            ' Reached when EE's units or regulation mode match none of the cases above, which
            ' gives an empty unit label.
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' The chart and grid layout is built once here, before any EE is assigned, so the profile
    ''' tooltip starts without a unit; SetChartData replaces that tooltip on each redraw.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' One-Time Setup
        ConfigureProfileChart()
        ConfigureProfilesTable()
    End Sub
    ''' <summary>
    ''' Turns off the combos, groups, grid editing and the import and export buttons (Button1
    ''' imports and Button2 exports, per their Click handlers), leaving the display read-only.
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
    ''' Redraws the chart and restyles the grid for the current EE and SelectedProfile. It returns
    ''' at once when no EE is set, or when called from inside another redraw or from inside
    ''' ReadFromEE, since both of those clear _EnableUIUpdates.
    ''' </summary>
    Public Sub UpdateUserInterface()
        If EEIsSet = False OrElse _EnableUIUpdates = False Then Return

        ' Disable Updates (Routine is Recursive)
        _EnableUIUpdates = False

        'Disable AutoUpdateAllowed on EE
        Dim tmpAUA As Boolean
        If EE IsNot Nothing Then
            ' EE's GUIDAutoUpdateAllowed is held False during the redraw and restored in the
            ' Finally block, so an exception while drawing still puts it back and re-enables
            ' updates.
            tmpAUA = EE.GUIDAutoUpdateAllowed
            EE.GUIDAutoUpdateAllowed = False
        End If

        ' Update Chart and Table
        Try
            UpdateProfilesChart()
            UpdateProfilesTable()
        Finally
            ' Enable Updates
            _EnableUIUpdates = True

            'Restore AutoUpdateAllowed Property
            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = tmpAUA
            End If
        End Try
    End Sub

    ' Configure
    Private Sub ConfigureProfileChart()
        ' Sets the fixed look of the chart; the axis ranges given here are only starting values,
        ' because UpdateProfilesChart resets the Y axis and SetAxisX resets the X axis on every
        ' redraw.
        profileChart.SuspendLayout()

        With profileChart
            ' Set Defaults
            .ChartType = Chart2DTypeEnum.XYPlot
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False

            ' Set Axis Defaults
            .XAxisLabelRotation = 0
            .XAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .XAxisTickMajorStyle = TickMarksEnum.Outside
            .XAxisTickMinorStyle = TickMarksEnum.Outside
            .XAxisTitle = "Time (Minutes)"

            .YAxisLabelRotation = 0
            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside
            .YAxisTitle = "Demand (%)"

            ' Enable Tooltip Support
            .ToolTip.Enabled = True

            ' Y-Axis
            With .ChartArea
                ' Configure Y-Axis
                .AxisY.Max = 110.0F
                .AxisY.Min = 0.0F
                .AxisY.TickMajor = TickMarksEnum.Outside
                .AxisY.TickMinor = TickMarksEnum.Outside
                .AxisY.UnitMajor = 25.0F
                .AxisY.UnitMinor = 5.0F

                ' Disable Secondary Y-Axis
                .AxisY2.Visible = False

                ' Configure X-Axis
                .AxisX.Max = 115.0F
                .AxisX.Min = 0.0F
                .AxisX.TickMajor = TickMarksEnum.Outside
                .AxisX.TickMinor = TickMarksEnum.Outside
                .AxisX.UnitMajor = 20.0F
                .AxisX.UnitMinor = 5.0F

            End With

            ' Create Zone Objects
            CreateRunZones()

            ' Create Data Series Objects
            CreateProfileDataSeries()
            ' Group 0 holds the profile and alert series, and group 1 holds only legend entries
            ' for the zone colours.
            CreateZonesDataSeries()
        End With

        profileChart.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Colours the stage rows and gives the minute cells a drop-down of the sixteen allowed times;
    ''' UpdateProfilesTable later applies these named styles to the selected profile's column.
    ''' </summary>
    Private Sub ConfigureProfilesTable()
        ' Setup Styles
        With _profileTbl
            .Styles("PRTime").BackColor = PreRunColor
            ' TimeComboItems lists the ProfileTimes values in the same order with two decimals,
            ' which is the text SetProfileTime parses and ReadProfilesTableFromEE writes.
            .Styles("PRTime").ComboList = TimeComboItems
            .Styles("PRDemand").BackColor = PreRunColor
            .Styles("SRTime").BackColor = ShortRunColor
            .Styles("SRTime").ComboList = TimeComboItems
            .Styles("SRDemand").BackColor = ShortRunColor
            .Styles("OffDelayTime").BackColor = OffDelayColor
            .Styles("OffDelayTime").ComboList = TimeComboItems
            .Styles("OffDelayDemand").BackColor = OffDelayColor

            ' Setup Column Hdrs
            .Item(GridRows.Mode, GridCols.Hdr) = "Mode"
            .Item(GridRows.PRMin, GridCols.Hdr) = "Pre-Run Minutes"
            .Item(GridRows.PRPct, GridCols.Hdr) = "Pre-Run "        ' Inserting Spaces to make unique lines.
            .Item(GridRows.SRMin, GridCols.Hdr) = "Short-Run Minutes"
            .Item(GridRows.SRPct, GridCols.Hdr) = "Short-Run"
            .Item(GridRows.OffDlyMin, GridCols.Hdr) = "Off-Delay Minutes"
            .Item(GridRows.OffDlyPct, GridCols.Hdr) = "Off-Delay"
            .Item(GridRows.SlewRate, GridCols.Hdr) = "Slew Rate Seconds"

            ' RO
            .Rows(GridRows.Mode).AllowEditing = False
            ' The Mode and slew-rate rows are computed from other settings, so they are shown but
            ' not edited in the grid.
            .Rows(GridRows.Mode).Style = .Styles("Locked")
            .Rows(GridRows.SlewRate).AllowEditing = False
            .Rows(GridRows.SlewRate).Style = .Styles("Locked")

            ' Set Minutes Row Styles
            .Rows(GridRows.PRMin).Style = .Styles("Minutes")
            .Rows(GridRows.SRMin).Style = .Styles("Minutes")
            .Rows(GridRows.OffDlyMin).Style = .Styles("Minutes")

            ' Set Demand Row Styles
            .Rows(GridRows.PRPct).Style = .Styles("Demand")
            .Rows(GridRows.SRPct).Style = .Styles("Demand")
            .Rows(GridRows.OffDlyPct).Style = .Styles("Demand")

        End With
    End Sub
    ''' <summary>
    ''' Adds one shaded band per stage in Zone order, each spanning the plot's height; the X extents
    ''' set here are placeholders that ShowStageZone moves to each stage's real start and end times.
    ''' </summary>
    Private Sub CreateRunZones()
        Dim ptArea As PlotArea = profileChart.ChartArea.PlotArea

        With ptArea
            ' Add Zones
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()
            .AlarmZones.AddNewZone()

            ' Setup Pre-Run Zone
            .AlarmZones(CInt(Zone.PreRun)).BackColor = PreRunColor
            .AlarmZones(CInt(Zone.PreRun)).NearExtent = 0.0R
            .AlarmZones(CInt(Zone.PreRun)).FarExtent = 20.0R
            .AlarmZones(CInt(Zone.PreRun)).LowerExtent = 0.0R
            .AlarmZones(CInt(Zone.PreRun)).UpperExtent = 5000.0R
            .AlarmZones(CInt(Zone.PreRun)).Visible = True

            ' Setup Short-Run Zone
            .AlarmZones(CInt(Zone.ShortRun)).BackColor = ShortRunColor
            .AlarmZones(CInt(Zone.ShortRun)).NearExtent = 20.0R
            .AlarmZones(CInt(Zone.ShortRun)).FarExtent = 45.0R
            .AlarmZones(CInt(Zone.ShortRun)).LowerExtent = 0.0R
            .AlarmZones(CInt(Zone.ShortRun)).UpperExtent = 5000.0R
            .AlarmZones(CInt(Zone.ShortRun)).Visible = True

            ' Setup Full Zone
            .AlarmZones(CInt(Zone.Full)).BackColor = FullCapColor
            .AlarmZones(CInt(Zone.Full)).NearExtent = 45.0R
            .AlarmZones(CInt(Zone.Full)).FarExtent = 100.0R
            .AlarmZones(CInt(Zone.Full)).LowerExtent = 0.0R
            .AlarmZones(CInt(Zone.Full)).UpperExtent = 5000.0R
            .AlarmZones(CInt(Zone.Full)).Visible = True

            ' Setup Off-Delay Zone
            .AlarmZones(CInt(Zone.OffDelay)).BackColor = OffDelayColor
            .AlarmZones(CInt(Zone.OffDelay)).NearExtent = 100.0R
            .AlarmZones(CInt(Zone.OffDelay)).FarExtent = 115.0R
            .AlarmZones(CInt(Zone.OffDelay)).LowerExtent = 0.0R
            .AlarmZones(CInt(Zone.OffDelay)).UpperExtent = 5000.0R
            .AlarmZones(CInt(Zone.OffDelay)).Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds group 0 with two point styles and two series: the black profile line, and the red
    ''' alert markers, which start excluded and are shown only when SetAlertPoint adds a point.
    ''' </summary>
    Private Sub CreateProfileDataSeries()
        Dim ptProfile As ChartData = profileChart.ChartGroups.Group0.ChartData
        Dim ptPointStyle As PointStyle

        ' Clear Series
        ptProfile.SeriesList.RemoveAll()

        ' Profile Series Settings
        For index As Integer = 1 To 2
            ' Two point styles are made, at index 0 and 1; SetChartData points them at the
            ' full-capacity midpoint and at its shifted copy.
            ptPointStyle = ptProfile.PointStylesList.AddNewPointStyle()
            ptPointStyle.SymbolStyle.Shape = SymbolShapeEnum.HorizontalLine
            ptPointStyle.SymbolStyle.Color = ProfilePlotColor
            ptPointStyle.SymbolStyle.OutlineWidth = 2
            ptPointStyle.SymbolStyle.OutlineColor = FullCapColor
        Next
        ptProfile.SeriesList.AddNewSeries()
        ptProfile.SeriesList.AddNewSeries()

        ' Main Series
        With ptProfile.SeriesList(CInt(SeriesG0.Profile))
            .Display = SeriesDisplayEnum.Show
            .Label = "Profile"
            .LegendEntry = True
            .FitType = FitTypeEnum.Line
            .LineStyle.Color = ProfilePlotColor
            .SymbolStyle.Color = ProfilePlotColor
            .SymbolStyle.Shape = SymbolShapeEnum.Tri
            .PointData.Clear()

            ' Set TooltipText with Correct Units
            If EEIsSet = True AndAlso EE.DemandUnits = UnitsType.Percent Then
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL}%"
            Else
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL} " & DemandUnitsString
            End If
        End With

        ' Alerts Series
        With ptProfile.SeriesList(CInt(SeriesG0.Alerts))
            ' Starts excluded and without a legend entry until SetAlertPoint shows it.
            .Display = SeriesDisplayEnum.Exclude
            .Label = "Requested Demand"
            .LegendEntry = False
            .LineStyle.Pattern = LinePatternEnum.None
            .SymbolStyle.Color = AlertColor
            .SymbolStyle.Shape = SymbolShapeEnum.OpenInvertedTri
            .SymbolStyle.Size = 7
            .SymbolStyle.OutlineColor = AlertColor
            .SymbolStyle.OutlineWidth = 2
            .PointData.Clear()
            .TooltipText = AlertPointTooltip
        End With
    End Sub
    ''' <summary>
    ''' Group 1 is a bar chart whose series are set to Hide; they exist only to put the four zone
    ''' colours and names into the legend.
    ''' </summary>
    Private Sub CreateZonesDataSeries()
        With profileChart.ChartGroups.Group1
            .ChartType = Chart2DTypeEnum.Bar
            .Use3D = False

            With .ChartData
                .SeriesList.RemoveAll()

                ' Add Series
                For index As Integer = 0 To CInt(SeriesG1.OffDelayZone)
                    .SeriesList.AddNewSeries()
                    .SeriesList(index).Display = SeriesDisplayEnum.Hide
                    .SeriesList(index).LegendEntry = True
                Next

                ' Rename the Zones
                .SeriesList(CInt(SeriesG1.PreRunZone)).Label = "Pre-Run"
                .SeriesList(CInt(SeriesG1.PreRunZone)).FillStyle.Color1 = PreRunColor
                .SeriesList(CInt(SeriesG1.ShortRunZone)).Label = "Short-Run"
                .SeriesList(CInt(SeriesG1.ShortRunZone)).FillStyle.Color1 = ShortRunColor
                .SeriesList(CInt(SeriesG1.FullZone)).Label = "Full Capacity (Run Time Set By Thermostat)"
                .SeriesList(CInt(SeriesG1.FullZone)).FillStyle.Color1 = FullCapColor
                .SeriesList(CInt(SeriesG1.OffDelayZone)).Label = "Off-Delay"
                .SeriesList(CInt(SeriesG1.OffDelayZone)).FillStyle.Color1 = OffDelayColor
            End With
        End With
    End Sub

    ' Update
    Private Sub UpdateProfilesChart()
        ' Collects one point per stage for the selected profile, sizes the full-capacity stage
        ' from the others and rescales the Y axis to the unit range, then passes the points to
        ' SetChartData.
        profileChart.SuspendLayout()

        'Get Stages to Graph
        Dim stageData As New List(Of PointF)
        Dim maxStageTime As Single = 0.0F
        ' Stages are added in order, so stageData(CInt(i)) is the point just added and the list
        ' index matches the Stage value.
        For i As Stage = Stage.First To Stage.OffDelay
            ' Convert Percentages to Optimal Runs
            stageData.Add(GetStagePoint(i))
            ' At this point skipped stages carry X = -1 and the Full stage carries X = 0, so the
            ' maximum comes from the pre-run, short-run and off-delay times that are actually set.
            If stageData(CInt(i)).X >= 0.0F Then maxStageTime = Math.Max(maxStageTime, stageData(CInt(i)).X)
        Next i
        ' Full capacity lasts as long as the longest other stage, but at least 2 minutes; stage
        ' times of 1.0, 3.0 and 0.5 give a 3.0-minute full stage, while 0.5 alone gives 2.0.
        Dim fullCapTime As Single = GetUpdatedFullCapTime(maxStageTime)
        ' 100% demand expressed in the current units, used both as the full stage's height and to
        ' scale the Y axis.
        Dim fullCapDemand As Single = CSng(EE.ConvertDemand(100, UnitsType.Percent, EE.DemandUnits))
        stageData(CInt(Stage.Full)) = New PointF(fullCapTime, fullCapDemand)

        With profileChart
            ' Update Demand Labels
            .YAxisTitle = String.Format("Demand ({0})", DemandUnitsString)
            With .ChartArea
                ' Leaves 10% headroom above full capacity; for example, 100 gives a maximum of
                ' 110.
                .AxisY.Max = fullCapDemand * 1.1F
                ' Tick spacing grows with the range: 800 falls in the third band (major 50, minor
                ' 10). Above 5000 no band matches, and the previous spacing is kept.
                If fullCapDemand <= 20.0F Then
                    .AxisY.UnitMajor = 5.0F
                    .AxisY.UnitMinor = 1.0F
                ElseIf fullCapDemand <= 500.0F Then
                    .AxisY.UnitMajor = 25.0F
                    .AxisY.UnitMinor = 5.0F
                ElseIf fullCapDemand <= 1000.0F Then
                    .AxisY.UnitMajor = 50.0F
                    .AxisY.UnitMinor = 10.0F
                ElseIf fullCapDemand <= 3000.0F Then
                    .AxisY.UnitMajor = 500.0F
                    .AxisY.UnitMinor = 100.0F
                ElseIf fullCapDemand <= 5000.0F Then
                    .AxisY.UnitMajor = 1000.0F
                    .AxisY.UnitMinor = 200.0F
                End If
            End With

            ' Update Profile
            SetChartData(stageData)
        End With

        profileChart.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Rewrites the demand row headers and combo lists and resets the profile cells to Normal. It
    ''' then locks and blanks columns B to D when those profiles cannot be selected, and applies the
    ''' stage colours and drop-downs to the selected profile's column alone.
    ''' </summary>
    Private Sub UpdateProfilesTable()
        If EEIsSet = False Then Exit Sub

        With _profileTbl
            Dim cellStyle As CellStyle
            Dim cellRng As CellRange
            ' Grid demands are entered in percent whatever EE.DemandUnits says, so the unit in the
            ' header is fixed.
            Dim demandChar As String = "%"

            ' Update Demand Label
            .Item(GridRows.PRPct, GridCols.Hdr) = String.Format("Pre-Run ({0})", demandChar)
            .Item(GridRows.SRPct, GridCols.Hdr) = String.Format("Short-Run ({0})", demandChar)
            .Item(GridRows.OffDlyPct, GridCols.Hdr) = String.Format("Off-Delay ({0})", demandChar)

            ' Setup Combo List Strings
            Dim SRCombo As New StringBuilder
            Dim PRCombo As New StringBuilder
            ' Builds two '|'-separated lists from the sixteen ProfileDemands values; the pre-run
            ' list shows the lowest value as "No Run", while the short-run list keeps it as the
            ' number.
            For i As Integer = 0 To ProfileDemands.Count - 1
                Dim demand As Byte = ProfileDemands(i)

                If SRCombo.Length > 0 Then SRCombo.Append("|")
                If PRCombo.Length > 0 Then PRCombo.Append("|")

                ' The 6% entry is the table's lowest demand and is the one SetProfileDemand stores
                ' as index 1; the pre-run list names it "No Run".
                If demand = 6 Then
                    PRCombo.Append("No Run")

                Else
                    PRCombo.Append(EE.ConvertDemand(demand, UnitsType.Percent, UnitsType.Percent).ToString("F0"))
                End If

                SRCombo.Append(EE.ConvertDemand(demand, UnitsType.Percent, UnitsType.Percent).ToString("F0"))
            Next

            ' Reset Profile Cells
            cellStyle = .Styles("Normal")
            ' Covers rows PRMin to OffDlyPct in all six profile columns, clearing the previous
            ' selection's colours before the new column is styled.
            cellRng = .GetCellRange(GridRows.PRMin, GridCols.A, GridRows.OffDlyPct, GridCols.F)
            cellRng.Style = cellStyle

            ' Disable Unusable Profiles
            If (ProfilesSelectable = False) Then
                ' When profiles are not selectable, columns B to D are locked and emptied;
                ' OnBeforeRowColChange also keeps the cursor out of them, and SetProfileTime and
                ' SetProfileDemand ignore those profiles.
                cellRng = .GetCellRange(GridRows.PRMin, GridCols.B, GridRows.OffDlyPct, GridCols.D)
                cellRng.Style = .Styles("Locked")
                cellRng.Data = ""
            End If

            ' Setup Pre-Run Cells
            Dim selectedProfileCol As Integer = CInt(SelectedProfile) + 1
            ' Only the selected profile's column gets the stage styles; its column is
            ' SelectedProfile's value plus one, which skips the header column.
            cellStyle = .Styles("PRTime")
            cellRng = .GetCellRange(GridRows.PRMin, selectedProfileCol)
            cellRng.Style = cellStyle

            cellStyle = .Styles("PRDemand")
            ' Setting ComboList changes the shared named style, so every cell that uses "PRDemand"
            ' gets this list.
            cellStyle.ComboList = PRCombo.ToString
            cellRng = .GetCellRange(GridRows.PRPct, selectedProfileCol)
            cellRng.Style = cellStyle

            ' Setup Short-Run Cells
            cellStyle = .Styles("SRTime")
            cellRng = .GetCellRange(GridRows.SRMin, selectedProfileCol)
            cellRng.Style = cellStyle

            cellStyle = .Styles("SRDemand")
            cellStyle.ComboList = SRCombo.ToString
            cellRng = .GetCellRange(GridRows.SRPct, selectedProfileCol)
            cellRng.Style = cellStyle

            ' Setup Off-Delay Cells
            cellStyle = .Styles("OffDelayTime")
            cellRng = .GetCellRange(GridRows.OffDlyMin, selectedProfileCol)
            cellRng.Style = cellStyle

            cellStyle = .Styles("OffDelayDemand")
            ' Off-delay demand reuses the short-run list, so its lowest entry appears as the
            ' number 6 rather than "No Run".
            cellStyle.ComboList = SRCombo.ToString
            cellRng = .GetCellRange(GridRows.OffDlyPct, selectedProfileCol)
            cellRng.Style = cellStyle
        End With
    End Sub

    ' Helper Functions
    Private Function GetOffSlewRate(ByVal onSlewRate As Single) As Single
        ' Gives the off-delay slew time in minutes from the induced slew setting: Same_as_On
        ' reuses the on rate, s60 gives 1 minute, and any other value throws, which propagates out
        ' of SetChartData.
        Select Case EE.SlewRate(Profile_Slew_Rate_Mode.Induced)
            Case Slew_Rate.Same_as_On
                Return onSlewRate
            Case Slew_Rate.s60
                Return 1.0F
            Case Else
                Throw New InvalidEnumArgumentException
        End Select
    End Function
    ''' <summary>
    ''' A run stage is shown when its stored time index maps to more than 0 minutes; index 0 maps to
    ''' 0.0, so that stage is skipped.
    ''' </summary>
    Private Function IsRunStageShown(ByVal runState As Profile_Run) As Boolean
        Dim ret As Boolean = False

        If GetProfileRunTime(EE, SelectedProfile, runState) > 0.0F Then ret = True

        Return ret
    End Function
    ''' <summary>
    ''' Picks the point for a plotting stage. Pre-run, short-run and off-delay use the stored time
    ''' and demand, or the SkipStage marker when their time is zero; Full gets a placeholder that
    ''' UpdateProfilesChart replaces.
    ''' </summary>
    Private Function GetStagePoint(ByVal inStage As Stage) As PointF
        Dim pt As New PointF
        Select Case inStage
            Case Stage.First
                If IsRunStageShown(Profile_Run.First) Then
                    pt = GetStagePoint(Profile_Run.First)
                Else
                    pt.X = SkipStage
                End If

            Case Stage.ShortRun
                If IsRunStageShown(Profile_Run.Second) Then
                    pt = GetStagePoint(Profile_Run.Second)
                Else
                    pt.X = SkipStage
                End If

            Case Stage.OffDelay
                If IsRunStageShown(Profile_Run.OffDelay) Then
                    pt = GetStagePoint(Profile_Run.OffDelay)
                Else
                    pt.X = SkipStage
                End If

            ' X = 0 keeps Full out of the maximum stage time; UpdateProfilesChart overwrites this
            ' point with the computed duration and with 100% demand in the current units.
            Case Stage.Full
                pt.X = 0.0F
                pt.Y = 100.0F
        End Select

        Return pt
    End Function
    ''' <summary>
    ''' Reads one run stage: X is minutes from ProfileTimes, and Y is the demand in EE.DemandUnits
    ''' rather than percent, matching the chart's Y axis.
    ''' </summary>
    Private Function GetStagePoint(ByVal runStage As Profile_Run) As PointF
        Dim runPoint As New PointF
        runPoint.X = GetProfileRunTime(EE, SelectedProfile, runStage)
        runPoint.Y = CSng(GetProfileRunDemand(EE, SelectedProfile, runStage, False))
        Return runPoint
    End Function
    ''' <summary>
    ''' For example, 1.5 returns 2.0 and 4.0 returns 4.0.
    ''' </summary>
    Private Function GetUpdatedFullCapTime(ByVal maxStageTime As Single) As Single
        ' X Centroid can't be zero
        ' Set Min Time to be 2 min or largest value
        If maxStageTime < 2.0F Then
            Return 2.0F
        Else
            Return maxStageTime
        End If
    End Function
    ''' <summary>
    ''' Turns the stage points into the plotted curve. Starting from (0, 0), each stage ramps from
    ''' the previous demand toward its own; if the ramp outlasts the stage, the curve stops short
    ''' and a red alert marks the requested demand. Each drawn stage moves its coloured zone, and
    ''' the curve ends with a drop to zero over the off slew time.
    ''' </summary>
    Private Sub SetChartData(ByVal stageData As List(Of PointF))
        ' Setup For New Profile
        Dim slewRate As Single = Me.GetProfileSlewRate(SelectedProfile) / 60.0F ' Convert to Minutes
        ' Off slew time, used for ramps inside the off-delay stage and for the final drop to zero.
        Dim offSlewRate As Single = GetOffSlewRate(slewRate)
        Dim tmpSlew As Double
        Dim tmpTime As Single = 0.0F
        Dim tmpDemand As Single = 0.0F
        Dim tmpY As Single = 0.0F

        ' Clear Alerts
        With profileChart.ChartGroups.Group0.ChartData.SeriesList(CInt(SeriesG0.Alerts))
            ' Alerts from the previous profile are removed and the series is excluded again;
            ' SetAlertPoint shows it only if this profile needs it.
            .PointData.Clear()
            .Display = SeriesDisplayEnum.Exclude
            .LegendEntry = False
        End With

        ' Index of the midpoint added for the Full stage, which carries the two label point
        ' styles; it keeps its default of 0, the origin point, if the Full stage never reaches the
        ' branch that records it.
        Dim labelPointIndex As Integer

        ' Update Primary Group
        With profileChart.ChartGroups.Group0.ChartData.SeriesList(CInt(SeriesG0.Profile))
            .PointData.Clear()

            ' Always Start @ Zero
            .PointData.Add(New PointF(0.0F, 0.0F))

            ' Set TooltipText with Current Units
            If EEIsSet = True AndAlso EE.DemandUnits = UnitsType.Percent Then
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL}%"
            Else
                .TooltipText = "Time: {#XVAL} minutes, Demand: {#YVAL} " & DemandUnitsString
            End If

            ' Calculate Profile Values
            For stageIndex As Stage = Stage.First To Stage.OffDelay
                ' Points arrive in Stage order, so tmpTime holds the start time of the current
                ' stage.
                Dim runStage As PointF = stageData(CInt(stageIndex))

                ' A negative X is the SkipStage marker: nothing is plotted, the zone is hidden and
                ' tmpTime does not advance.
                If runStage.X < 0.0F Then
                    ' Skip If Time = SkipStage
                    HideStageZone(stageIndex)

                ElseIf runStage.Y > 0.0 Then
                    ' Pre/Short Run Step

                    ' Calculate Throttle Up Rate
                    If stageIndex = Stage.OffDelay Then
                        ' Ramps inside the off-delay stage use the off slew time instead of the on
                        ' slew time; CalculateSlewRate scales by the target demand, not by the
                        ' change from the current demand.
                        tmpSlew = CalculateSlewRate(runStage.Y, offSlewRate, EE.GetFullOutput())
                    Else
                        tmpSlew = CalculateSlewRate(runStage.Y, slewRate, EE.GetFullOutput())
                    End If

                    ' Calculate Demand
                    tmpY = CSng(CalculateDemand(tmpDemand, tmpSlew, runStage.Y, runStage.X))

                    ' Plot Profile Points
                    If tmpSlew > runStage.X Then
                        ' Ramp Up Point
                        .PointData.Add(New PointF(tmpTime + runStage.X, tmpY))
                        ' The ramp does not finish within the stage, so the curve ends at the
                        ' partial demand, and a red marker is placed at the stage end at the
                        ' demand that was asked for.
                        SetAlertPoint(New PointF(tmpTime + runStage.X, runStage.Y))
                        ' The next stage ramps from where this one actually ended, not from the
                        ' requested demand.
                        tmpDemand = tmpY

                    Else
                        ' Ramp Up Point
                        .PointData.Add(New PointF(CSng(tmpTime + tmpSlew), tmpY))

                        ' Ramp Down Points
                        If stageIndex = Stage.Full Then
                            ' Midpoint between the end of the ramp and the end of the stage: a
                            ' start of 1.0, a ramp of 0.5 and a run of 3.0 give (2.0 + 0.5 + 3.0)
                            ' / 2 = 2.75.
                            Dim halfTime As Single = CSng((tmpTime * 2.0F + tmpSlew + runStage.X) / 2.0)
                            ' PointData.Add returns the new point's index, and point style 0 is
                            ' bound to it so its symbol is drawn at the middle of the
                            ' full-capacity plateau.
                            labelPointIndex = .PointData.Add(New PointF(halfTime, tmpY))
                            ' Update Point Style for Permanent Labels
                            profileChart.ChartGroups(0).ChartData.PointStylesList(0).PointIndex = labelPointIndex
                        End If
                        ' End of the plateau: the demand holds flat until the stage's run time is
                        ' used up.
                        .PointData.Add(New PointF(tmpTime + runStage.X, tmpY))
                        tmpDemand = tmpY
                    End If

                    ' Show Stage Zone
                    ShowStageZone(stageIndex, tmpTime, tmpTime + runStage.X)

                    ' Increment Time
                    tmpTime += runStage.X

                Else
                    ' Off or Off-Delay Step
                    .PointData.Add(New PointF(tmpTime + runStage.X, tmpDemand))

                    ' Show Stage Zone
                    ShowStageZone(stageIndex, tmpTime, tmpTime + runStage.X)

                    ' Increment Time
                    tmpTime += runStage.X
                End If
            Next

            ' Last Point is Variable Due to Slew Rate
            tmpTime += offSlewRate
            ' The final drop to zero takes the off slew time after the last stage; stages ending
            ' at 8.0 minutes with a 1-minute off slew end the curve at 9.0.
            .PointData.Add(New PointF(tmpTime, 0.0F))
            ' A copy of the label point is shifted right by 0.5% of the total time, which is 0.045
            ' minutes for a 9.0-minute curve.
            Dim labelPoint As PointF = CType(.PointData(labelPointIndex), PointF)
            labelPoint.X += tmpTime * 0.005F
            ' Inserting the copy just after the original shifts later points by one, but point
            ' style 0 still refers to labelPointIndex, which lies before the insert; point style 1
            ' is bound to the copy.
            .PointData.Insert(labelPointIndex + 1, labelPoint)
            'Update Point Style for Permanent Labels
            profileChart.ChartGroups(0).ChartData.PointStylesList(1).PointIndex = labelPointIndex + 1

            ' Set Axis X
            SetAxisX(tmpTime)
        End With
    End Sub
    ''' <summary>
    ''' Adds one red marker and makes the alert series visible with a legend entry; SetChartData
    ''' hides it again at the start of each redraw.
    ''' </summary>
    Private Sub SetAlertPoint(ByVal point As PointF)
        With profileChart.ChartGroups.Group0.ChartData.SeriesList(CInt(SeriesG0.Alerts))
            .LegendEntry = True
            .Display = SeriesDisplayEnum.Show
            .PointData.Add(point)
        End With
    End Sub
    ''' <summary>
    ''' Maps a plotting stage to its zone, makes that zone visible and stretches it from timeStart
    ''' to timeStop minutes.
    ''' </summary>
    Private Sub ShowStageZone(ByVal inStage As Stage, ByVal timeStart As Single, ByVal timeStop As Single)
        Dim runZone As Zone

        With profileChart.ChartArea.PlotArea
            ' Determine Run Stage
            Select Case inStage
                Case Stage.First
                    runZone = Zone.PreRun
                Case Stage.ShortRun
                    runZone = Zone.ShortRun
                Case Stage.OffDelay
                    runZone = Zone.OffDelay
                Case Stage.Full
                    runZone = Zone.Full
            End Select

            ' Show Stage Zone
            .AlarmZones(CInt(runZone)).Visible = True
            .AlarmZones(CInt(runZone)).NearExtent = timeStart
            .AlarmZones(CInt(runZone)).FarExtent = timeStop
        End With
    End Sub
    ''' <summary>
    ''' Hides the zone of a skipped stage so that a band from the previous profile does not stay on
    ''' screen.
    ''' </summary>
    Private Sub HideStageZone(ByVal inStage As Stage)
        With profileChart.ChartArea.PlotArea
            Select Case inStage
                Case Stage.First
                    .AlarmZones(CInt(Zone.PreRun)).Visible = False

                Case Stage.ShortRun
                    .AlarmZones(CInt(Zone.ShortRun)).Visible = False

                Case Stage.Full
                    .AlarmZones(CInt(Zone.Full)).Visible = False

                Case Stage.OffDelay
                    .AlarmZones(CInt(Zone.OffDelay)).Visible = False
            End Select
        End With
    End Sub
    ''' <summary>
    ''' The X axis runs from 0 to the curve's end time, with a major tick every 2 minutes and a
    ''' minor tick every half minute.
    ''' </summary>
    Private Sub SetAxisX(ByVal timeTotal As Single)
        With profileChart.ChartArea.AxisX
            .Max = timeTotal
            .Min = 0
            .UnitMajor = 2.0F
            .UnitMinor = 0.5
        End With
    End Sub
    ''' <summary>
    ''' Profiles B to D are usable only when field-select taps are disabled and alternate-W mode is
    ''' not On; otherwise the profile combo lists A, E and F, and the grid locks B to D.
    ''' </summary>
    Private ReadOnly Property ProfilesSelectable() As Boolean
        Get
            Return (EE.FieldSelectTaps = Field_Select_Tap.Disabled AndAlso _
                EE.VSpdAlternateW <> Alternate_W_Mode.On)
        End Get
    End Property

    ' Events
    Private Sub OnSelProfileChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _selProfileCmb.SelectedIndexChanged
        ' The combo items are ProfileSelection objects from SetProfileSelectionOptions, and the
        ' redraw runs only when the profile really changes. During ReadFromEE the call to
        ' UpdateUserInterface returns at once, but SelectedProfile is still updated.
        Dim selProfile As ProfileSelection = CType(_selProfileCmb.SelectedItem, ProfileSelection)

        ' Only Update if Profile Changed
        If (selProfile.Profile <> SelectedProfile) Then
            SelectedProfile = selProfile.Profile
            UpdateUserInterface()
        End If
    End Sub
    ''' <summary>
    ''' Exports the selected profile alone; EE values are first copied into its profile record, so
    ''' the file holds what EE currently contains.
    ''' </summary>
    Private Sub OnExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            With _saveFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & CStr(Profile.ProfileFileType)
                .Title = "Save ECM Profile Data File"

                If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    Me.Cursor = Cursors.WaitCursor
                    ' Make Sure EE Data is Recorded in Profiles
                    EE.CopyEEToProfiles(SelectedProfile.ToString)
                    EE.Profiles(CInt(SelectedProfile)).SaveData(.FileName)
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Export Complete!", "ECM Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End With
        Catch ex As Exception
            ' The cursor is also reset here, because an exception skips the reset in the Try
            ' block.
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems exporting file." & vbCrLf & ex.ToString, "ECM Profile Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Imports into the selected profile only. If a file fails to load, the dialog opens again
    ''' until a load succeeds or the user cancels; on success the profile is copied into EE, the
    ''' grid is reread and the chart is redrawn.
    ''' </summary>
    Private Sub OnImportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            With _openFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & CStr(Profile.ProfileFileType)
                .Title = "Open ECM Profile Data File"

                While (.ShowDialog = Windows.Forms.DialogResult.OK)
                    Me.Cursor = Cursors.WaitCursor
                    Dim result As Boolean = EE.Profiles(CInt(SelectedProfile)).LoadData(.FileName)
                    Me.Cursor = Cursors.Default
                    If result = True Then
                        EE.CopyProfilesToEE(SelectedProfile.ToString)
                        ' Only the grid is reread here, whereas OnImportAllClick runs the full
                        ' ReadFromEE.
                        ReadProfilesTableFromEE()
                        UpdateUserInterface()
                        MessageBox.Show("Import Complete!", "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit While
                    Else
                        MessageBox.Show("Import Failed! File is not a valid Eon Profile File", "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End While
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems importing file." & vbCrLf & ex.ToString, "ECM Profile Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Exports all profiles to one file after copying the EE values into the profile records.
    ''' </summary>
    Private Sub OnExportAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _exportAllBtn.Click
        Try
            With _saveFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profile Data File|*" & CStr(Profile.ProfileFileType)
                .Title = "Save ECM Profiles Data File"

                If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    Me.Cursor = Cursors.WaitCursor
                    ' Make Sure EE Data is Recorded in Profiles
                    EE.CopyEEToProfiles()
                    EE.Profiles.SaveData(.FileName)
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Export Complete!", "ECM Profiles Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems exporting file." & vbCrLf & ex.ToString, "ECM Profiles Data File Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Imports every profile; on success EE is refreshed from the profiles, and ReadFromEE reloads
    ''' all controls, including the profile combo, before the redraw.
    ''' </summary>
    Private Sub OnImportAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _importAllBtn.Click
        Try
            With _openFileDialog
                .DefaultExt = Profile.ProfileFileType
                .Filter = "ECM Profiles Data File|*" & CStr(Profile.ProfileFileType)
                .Title = "Open ECM Profiles Data File"

                While (.ShowDialog = Windows.Forms.DialogResult.OK)
                    Me.Cursor = Cursors.WaitCursor
                    Dim result As Boolean = EE.Profiles.LoadData(.FileName)
                    Me.Cursor = Cursors.Default
                    If result = True Then
                        EE.CopyProfilesToEE()
                        ReadFromEE()
                        UpdateUserInterface()
                        MessageBox.Show("Import Complete!", "ECM Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit While
                    Else
                        MessageBox.Show("Import Failed! File is not a valid Eon Profile File", "ECM Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End While
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems importing file." & vbCrLf & ex.ToString, "ECM Profiles Data File Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking a grid column selects that profile through _selProfileCmb, whose handler then
    ''' redraws.
    ''' </summary>
    Private Sub OnTableSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles _profileTbl.AfterSelChange
        ' When all profiles are selectable, the combo index is the column minus one, so column 3
        ' gives index 2.
        Dim profileIndex As Integer = e.NewRange.c1 - 1

        ' Change Profile Selection on Column Change
        If (ProfilesSelectable = False) Then
            ' With B to D left out of the combo, it holds only A, E and F, so columns 1, 5 and 6
            ' map to indexes 0, 1 and 2.
            Select Case e.NewRange.c1
                Case 1
                    profileIndex = 0

                Case 5
                    profileIndex = 1

                Case 6
                    profileIndex = 2
            End Select
        End If

        _selProfileCmb.SelectedIndex = profileIndex
    End Sub
    ''' <summary>
    ''' Cancels moving the cursor onto a single cell in columns B to D while those profiles cannot
    ''' be selected, which also keeps OnTableSelChange from picking them.
    ''' </summary>
    Private Sub OnBeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles _profileTbl.BeforeRowColChange
        With e.NewRange
            If (.IsSingleCell) Then
                If (.LeftCol = GridCols.B OrElse _
                    .LeftCol = GridCols.C OrElse _
                    .LeftCol = GridCols.D) Then
                    If (ProfilesSelectable = False) Then
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Demand reached by the end of a stage. When the ramp is longer than the stage, it
    ''' interpolates linearly: ramping from 0 toward 50 with a 1.0-minute ramp and a 0.5-minute
    ''' stage gives 50 / 1.0 × 0.5 + 0 = 25. Otherwise the full requested demand is reached.
    ''' </summary>
    Private Function CalculateDemand(ByVal curDmnd As Double, ByVal slewRate As Double, ByVal runDmnd As Double, ByVal runTime As Double) As Double
        If (slewRate > runTime) Then
            Return (((runDmnd - curDmnd) / slewRate) * runTime + curDmnd)
        Else
            Return runDmnd
        End If
    End Function
    ''' <summary>
    ''' Ramp time in minutes toward desiredDmnd: the selected slew time scaled by desiredDmnd over
    ''' 75% of full output. Zero demand or zero slew gives 0, which plots as an instant step.
    ''' </summary>
    Private Function CalculateSlewRate(ByVal desiredDmnd As Double, ByVal slewRateSelected As Double, ByVal maxOutput As Double) As Double
        If (desiredDmnd = 0.0) OrElse (slewRateSelected = 0.0) Then
            Return 0.0 ' Keeps the Function from Returning NaN on failed calculation
        Else
            ' For example, a demand of 50, a slew of 0.5 minutes and a full output of 100 give 50
            ' × 0.5 / 75 ≈ 0.33 minutes.
            Return ((desiredDmnd * slewRateSelected) / (0.75 * maxOutput))
        End If
    End Function

    ' EE Reading Methods
    Private Sub ReadFromEE()
        ' Loads every control from EE. While it runs, both flags are set so that its own
        ' SelectedIndex changes neither write back to EE nor redraw; the callers redraw
        ' afterwards.
        If (EEIsSet = False) Or (_readingFromEE = True) Then Return
        Try
            ' Disable AutoUpdate
            Dim tmpAUA As Boolean = EE.GUIDAutoUpdateAllowed
            EE.GUIDAutoUpdateAllowed = False

            ' Flag (1) that Updates are Disabled and (2) we are currently "Reading From EE"
            _EnableUIUpdates = False
            _readingFromEE = True

            ' Read EE Values
            ReadHPProfilesFromEE()
            ReadFieldSelectFromEE()
            ReadSlewRatesFromEE()
            ReadProfilesTableFromEE()
            ' UpdateVisibility runs after ReadSlewRatesFromEE, so its "N/A" selection overrides
            ' the cool slew index just loaded while the handlers are still muted.
            SetProfileSelectionOptions()
            UpdateVisibility()

            ' Flag that we Read from EE
            _EnableUIUpdates = True
            _readingFromEE = False

            'Reenable AutoUpdate
            EE.GUIDAutoUpdateAllowed = tmpAUA
        Catch ex As Exception
            ' Any failure is rethrown as CustomerConfigException, with the original exception as
            ' the inner one.
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each combo's item order must match Profile_Heat_Pump_Run_Mode, because the enum value is
    ''' used directly as SelectedIndex here and cast back in the change handlers.
    ''' </summary>
    Private Sub ReadHPProfilesFromEE()
        _hpPreRunCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile_Run.First))
        _hpShortRunCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile_Run.Second))
        _hpOffDelayCmb.SelectedIndex = CInt(EE.ProfileHeatPumpRunMode(Profile_Run.OffDelay))
    End Sub
    ''' <summary>
    ''' Index 0 is Heat and index 1 is Cool_HP, the same mapping OnFieldSelectProfileChanged writes
    ''' back; any other mode leaves the selection as it was.
    ''' </summary>
    Private Sub ReadFieldSelectFromEE()
        With EE
            Select Case .ProfileSelectFieldMode
                Case Function_Mode.Cool_HP
                    _fieldSelectProfileCmb.SelectedIndex = 1

                Case Function_Mode.Heat
                    _fieldSelectProfileCmb.SelectedIndex = 0
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Each combo's items must be in Slew_Rate order, because the enum value becomes SelectedIndex
    ''' here and the handlers cast it back.
    ''' </summary>
    Private Sub ReadSlewRatesFromEE()
        With EE
            _srCoolCmb.SelectedIndex = CInt(.SlewRate(Profile_Slew_Rate_Mode.Cool))
            _srEmergencyCmb.SelectedIndex = CInt(.SlewRate(Profile_Slew_Rate_Mode.Emergency))
            _srHeatCmb.SelectedIndex = CInt(.SlewRate(Profile_Slew_Rate_Mode.Heat))
            _srHeatPumpCmb.SelectedIndex = CInt(.SlewRate(Profile_Slew_Rate_Mode.HeatPump))
            _srOffCmb.SelectedIndex = CInt(.SlewRate(Profile_Slew_Rate_Mode.Induced))
        End With
    End Sub
    ''' <summary>
    ''' Fills columns 1 to 6 with profiles A to F: mode text, minutes with two decimals, demand in
    ''' percent, and slew-rate text. Demand cells are left blank for stages whose time is zero.
    ''' </summary>
    Private Sub ReadProfilesTableFromEE()
        Dim runTime As Single = 0.0F
        Dim selCol As Integer = 1

        For profileIndex As Profile_Type = Profile_Type.A To Profile_Type.F
            ' Setup Mode
            _profileTbl.Item(GridRows.Mode, selCol) = GetProfileModeStr(profileIndex)

            ' Setup Pre-Run Profile Data
            runTime = GetProfileRunTime(EE, profileIndex, Profile_Run.First)
            ' F2 formatting gives strings such as "0.00" and "1.25"; _profileTbl_BeforeEdit and
            ' OnProfileTableCellChanged compare against "0.00" to detect a zero time.
            _profileTbl.Item(GridRows.PRMin, selCol) = runTime.ToString("F2")
            If runTime = 0.0 Then
                _profileTbl.Item(GridRows.PRPct, selCol) = ""
            Else
                _profileTbl.Item(GridRows.PRPct, selCol) = CStr(GetProfileRunDemandAsString(EE, profileIndex, Profile_Run.First, True))
            End If

            ' Setup Short-Run Profile Data
            runTime = GetProfileRunTime(EE, profileIndex, Profile_Run.Second)
            _profileTbl.Item(GridRows.SRMin, selCol) = runTime.ToString("F2")
            If runTime = 0.0 Then
                _profileTbl.Item(GridRows.SRPct, selCol) = ""
            Else
                _profileTbl.Item(GridRows.SRPct, selCol) = CStr(GetProfileRunDemandAsString(EE, profileIndex, Profile_Run.Second, True))
            End If

            ' Setup Off-Delay Profile Data
            runTime = GetProfileRunTime(EE, profileIndex, Profile_Run.OffDelay)
            _profileTbl.Item(GridRows.OffDlyMin, selCol) = runTime.ToString("F2")
            If runTime = 0.0 Then
                _profileTbl.Item(GridRows.OffDlyPct, selCol) = ""
            Else
                _profileTbl.Item(GridRows.OffDlyPct, selCol) = CStr(GetProfileRunDemandAsString(EE, profileIndex, Profile_Run.OffDelay, True))
            End If

            ' Setup Slew Rate
            _profileTbl.Item(GridRows.SlewRate, selCol) = GetProfileSlewRateStr(profileIndex)

            ' Next Column
            selCol += 1
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the profile combo with labels that follow the field-select mode, then restores the
    ''' previous choice. When B to D are not selectable the list is A, E, F, so E and F move to
    ''' indexes 1 and 2, and a previous B, C or D falls back to A.
    ''' </summary>
    Private Sub SetProfileSelectionOptions()
        Dim profileHeatPumpFormatString As String = "Cool / Heat Pump Profile({0})"
        Dim profileHeatFormatString As String = "Heat Profile({0})"
        Dim curProfile As Profile_Type = Me.SelectedProfile

        _selProfileCmb.Items.Clear()
        ' Swapping the format strings puts the heat label on A to D and the cool/heat-pump label
        ' on E when field select is Cool_HP, matching GetProfileMode.
        If EE.ProfileSelectFieldMode = Function_Mode.Cool_HP Then
            Dim tmp As String = profileHeatPumpFormatString
            profileHeatPumpFormatString = profileHeatFormatString
            profileHeatFormatString = tmp
        End If

        _selProfileCmb.Items.Add(New ProfileSelection(String.Format(profileHeatPumpFormatString, "A"), Profile_Type.A))
        ' B to D are listed only when selectable; with all six listed, a profile's combo index
        ' equals its Profile_Type value, which the restore below relies on.
        If ProfilesSelectable = True Then
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(profileHeatPumpFormatString, "B"), Profile_Type.B))
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(profileHeatPumpFormatString, "C"), Profile_Type.C))
            _selProfileCmb.Items.Add(New ProfileSelection(String.Format(profileHeatPumpFormatString, "D"), Profile_Type.D))
        End If
        _selProfileCmb.Items.Add(New ProfileSelection(String.Format(profileHeatFormatString, "E"), Profile_Type.E))
        _selProfileCmb.Items.Add(New ProfileSelection("Emergency Profile(F)", Profile_Type.F))

        ' Set Selected Index
        Select Case curProfile
            ' Setting SelectedIndex fires OnSelProfileChanged, which updates SelectedProfile from
            ' the chosen item.
            Case Profile_Type.A
                _selProfileCmb.SelectedIndex = 0

            Case Profile_Type.B, Profile_Type.C, Profile_Type.D
                If ProfilesSelectable = True Then
                    _selProfileCmb.SelectedIndex = CInt(curProfile)

                Else
                    _selProfileCmb.SelectedIndex = 0
                End If

            Case Profile_Type.E
                If ProfilesSelectable = True Then
                    _selProfileCmb.SelectedIndex = CInt(curProfile)

                Else
                    _selProfileCmb.SelectedIndex = 1
                End If

            Case Profile_Type.F
                If ProfilesSelectable = True Then
                    _selProfileCmb.SelectedIndex = CInt(curProfile)

                Else
                    _selProfileCmb.SelectedIndex = 2
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shows or hides the heat-pump and non-cool slew controls according to the operating mode. In
    ''' blower-only mode only the cool slew combo remains, and it is disabled with an "N/A" entry
    ''' when EE.VSpdSlewRateOn is False.
    ''' </summary>
    Private Sub UpdateVisibility()
        ' "N/A" is removed first so repeated reads do not add it twice and it does not stay in the
        ' list once it no longer applies.
        _srCoolCmb.Items.Remove("N/A")
        If EE.OpMode = OperatingMode.Blower_Only Then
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

            If EE.VSpdSlewRateOn = False Then
                _srCoolCmb.Items.Add("N/A")
                ' Selecting "N/A" fires OnSRCoolChanged, which returns without writing because
                ' ReadFromEE still has _readingFromEE set.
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

    ' Toolbox Helper Methods
    Public Shared Function GetProfileRunTime(ByVal E_E As UserMemory5P0, ByVal profile As Profile_Type, ByVal runState As Profile_Run) As Single
        ' The stored value is an index into ProfileTimes and must lie between 0 and 15; a stored 4
        ' gives 1.25 minutes.
        Return ProfileTimes(E_E.ProfileTime(profile, runState))
    End Function
    ''' <summary>
    ''' Stored demand indexes run from 1 to 16 into ProfileDemands, with 0 standing for 16: a stored
    ''' 8 gives ProfileDemands(7) = 50, and 0 gives 100. With UsePercents the value is returned in
    ''' percent instead of EE.DemandUnits.
    ''' </summary>
    Public Shared Function GetProfileRunDemand(ByVal E_E As UserMemory5P0, ByVal profile As Profile_Type, ByVal runState As Profile_Run, Optional ByVal UsePercents As Boolean = False) As Double
        Dim index As Short = E_E.ProfileDemand(profile, runState)
        If index = 0 Then index = 16
        Dim demand As Short = ProfileDemands(index - 1)
        If UsePercents = True Then
            Return E_E.ConvertDemand(demand, UnitsType.Percent, UnitsType.Percent)
        Else
            Return E_E.ConvertDemand(CDbl(demand), UnitsType.Percent, E_E.DemandUnits)
        End If
    End Function
    ''' <summary>
    ''' Grid text for a stage's demand: an exact 0 gives an empty string, and 6 gives "No Run", the
    ''' 6% entry that SetProfileDemand stores for "No Run"; any other value is shown as the number.
    ''' </summary>
    Public Shared Function GetProfileRunDemandAsString(ByVal E_E As UserMemory5P0, ByVal profile As Profile_Type, _
            ByVal runState As Profile_Run, Optional ByVal UsePercents As Boolean = False) As String
        Dim value As Double = GetProfileRunDemand(E_E, profile, runState, UsePercents)
        If value = 0.0R Then
            Return ""
        ElseIf value = 6.0R Then
            Return "No Run"
        Else
            Return value.ToString
        End If
    End Function

    ''' <summary>
    ''' Each profile slot's mode depends on field select: with Heat, A to D are Cool/HP and E is
    ''' Heat, and otherwise the two swap; F returns Emergency in every case.
    ''' </summary>
    Private Function GetProfileMode(ByVal profileType As Profile_Type) As Profile_Mode
        Select profileType
            Case Profile_Type.A
                If (EE.ProfileSelectFieldMode = Function_Mode.Heat) Then
                    Return Profile_Mode.Cool_HP
                Else
                    Return Profile_Mode.Heat
                End If

            Case Profile_Type.B, Profile_Type.C, Profile_Type.D
                If (EE.ProfileSelectFieldMode = Function_Mode.Heat) Then
                    Return Profile_Mode.Cool_HP
                Else
                    Return Profile_Mode.Heat
                End If

            Case Profile_Type.E
                If (EE.ProfileSelectFieldMode = Function_Mode.Heat) Then
                    Return Profile_Mode.Heat
                Else
                    Return Profile_Mode.Cool_HP
                End If

            Case Profile_Type.F
                Return Profile_Mode.Emergency

            Case Else
                Return Profile_Mode.Cool_HP
        End Select
    End Function
    ''' <summary>
    ''' B to D count as unused while profiles are not selectable; their Mode cell shows "N/A" and
    ''' their slew text is blank.
    ''' </summary>
    Private Function IsProfileUsed(ByVal profileType As Profile_Type) As Boolean
        If (ProfilesSelectable = False) AndAlso _
            (profileType = Profile_Type.B OrElse _
             profileType = Profile_Type.C OrElse _
             profileType = Profile_Type.D) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Mode text for the grid's Mode row; a mode not listed below gives an empty string.
    ''' </summary>
    Private Function GetProfileModeStr(ByVal profileType As Profile_Type) As String
        If (IsProfileUsed(profileType) = False) Then
            Return "N/A"
        End If
        Select Case GetProfileMode(profileType)
            Case Profile_Mode.Cool_HP
                Return "Cool/HP"

            Case Profile_Mode.Emergency
                Return "Emer"

            Case Profile_Mode.Heat
                Return "Heat"

        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Slew text for the grid's last row. Cool/HP profiles show the cool and heat-pump seconds,
    ''' such as "30/60"; heat and emergency profiles show a single value.
    ''' </summary>
    Private Function GetProfileSlewRateStr(ByVal profileType As Profile_Type) As String
        If (IsProfileUsed(profileType) = False) Then
            Return ""
        End If
        Dim ret As Slew_Rate = Slew_Rate.s0
        Select Case GetProfileMode(profileType)
            Case Profile_Mode.Cool_HP
                ret = EE.SlewRate(Profile_Slew_Rate_Mode.Cool) ' Slew Rate On
                Dim slewHP As Slew_Rate = EE.SlewRate(Profile_Slew_Rate_Mode.HeatPump)
                Return SlewRates(CInt(ret)).ToString("F0") & "/" & _
                        SlewRates(CInt(slewHP)).ToString("F0")

            Case Profile_Mode.Emergency
                ret = EE.SlewRate(Profile_Slew_Rate_Mode.Emergency)

            Case Profile_Mode.Heat
                ret = EE.SlewRate(Profile_Slew_Rate_Mode.Heat)

            Case Else
                Return ""
        End Select
        ' Uses the default ToString rather than F0, so 15.0 shows as "15".
        Return SlewRates(CInt(ret)).ToString
    End Function
    ''' <summary>
    ''' Slew time in seconds for the profile's mode; Cool/HP profiles use only the cool setting
    ''' here, not the heat-pump one.
    ''' </summary>
    Private Function GetProfileSlewRate(ByVal profileType As Profile_Type) As Single
        Select Case GetProfileMode(profileType)
            Case Profile_Mode.Cool_HP
                Return SlewRates(CInt(EE.SlewRate(Profile_Slew_Rate_Mode.Cool)))

            Case Profile_Mode.Emergency
                Return SlewRates(CInt(EE.SlewRate(Profile_Slew_Rate_Mode.Emergency)))

            Case Profile_Mode.Heat
                Return SlewRates(CInt(EE.SlewRate(Profile_Slew_Rate_Mode.Heat)))

            Case Else
                Return 0.0F
        End Select
    End Function

    ' GUI Events
    Private Sub OnPreRunChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpPreRunCmb.SelectedIndexChanged
        ' Each heat-pump run-mode combo writes its index into EE as a Profile_Heat_Pump_Run_Mode
        ' and redraws; the guard skips changes made by ReadFromEE.
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.ProfileHeatPumpRunMode(Profile_Run.First) = CType(_hpPreRunCmb.SelectedIndex, Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()
    End Sub
    Private Sub OnShortRunChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpShortRunCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.ProfileHeatPumpRunMode(Profile_Run.Second) = CType(_hpShortRunCmb.SelectedIndex, Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()

    End Sub
    Private Sub OnOffDelayChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpOffDelayCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.ProfileHeatPumpRunMode(Profile_Run.OffDelay) = CType(_hpOffDelayCmb.SelectedIndex, Profile_Heat_Pump_Run_Mode)
        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Changing the field mode swaps which profiles are heat and which are Cool/HP, so ReadFromEE
    ''' reloads the grid's mode and slew text and rebuilds the combo labels before the redraw.
    ''' </summary>
    Private Sub OnFieldSelectProfileChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _fieldSelectProfileCmb.SelectedIndexChanged
        If (EEIsSet = False) Or (_readingFromEE = True) Then Return

        Select Case _fieldSelectProfileCmb.SelectedIndex
            Case 0
                EE.ProfileSelectFieldMode = UserMemory.Function_Mode.Heat

            Case 1
                EE.ProfileSelectFieldMode = UserMemory.Function_Mode.Cool_HP
        End Select

        ' Call Read Method to Disable Updates for Move
        ReadFromEE()

        'Update Profile Names
        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Each slew-rate combo writes its index as a Slew_Rate, then rereads EE so the grid's
    ''' slew-rate row and control visibility follow, and redraws the chart with the new ramps.
    ''' </summary>
    Private Sub OnSRCoolChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srCoolCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.SlewRate(Profile_Slew_Rate_Mode.Cool) = CType(_srCoolCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub
    Private Sub OnSREmergencyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srEmergencyCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.SlewRate(Profile_Slew_Rate_Mode.Emergency) = CType(_srEmergencyCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub
    Private Sub OnSRHeatChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srHeatCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.SlewRate(Profile_Slew_Rate_Mode.Heat) = CType(_srHeatCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub
    Private Sub OnSRHeatPumpChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srHeatPumpCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.SlewRate(Profile_Slew_Rate_Mode.HeatPump) = CType(_srHeatPumpCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub
    Private Sub OnSROffChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srOffCmb.SelectedIndexChanged
        If (EEIsSet = False) OrElse (_readingFromEE = True) Then Return

        EE.SlewRate(Profile_Slew_Rate_Mode.Induced) = CType(_srOffCmb.SelectedIndex, UserMemory.Slew_Rate)
        ReadFromEE()
        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Header cells are ignored. A demand cell cannot be edited while its time cell reads "0.00",
    ''' because ReadProfilesTableFromEE leaves that demand blank and the stage is not plotted.
    ''' </summary>
    Private Sub _profileTbl_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _profileTbl.BeforeEdit
        If (e.Col = 0) OrElse (e.Row = 0) Then
            Exit Sub
        End If

        Select Case e.Row
            Case GridRows.PRPct  ' Pre-Run Demand - Percentages
                If (CStr(_profileTbl.Item(GridRows.PRMin, e.Col)) = "0.00") Then
                    ' Cancel Edit if Pre-Run Time is Zero
                    e.Cancel = True
                End If

            Case GridRows.SRPct  ' Short-Run Demand - Percentages
                If (CStr(_profileTbl.Item(GridRows.SRMin, e.Col)) = "0.00") Then
                    ' Cancel Edit if Short-Run Time is 0
                    e.Cancel = True
                End If

            Case GridRows.OffDlyPct ' Off-Delay Demand - Percentages
                If (CStr(_profileTbl.Item(GridRows.OffDlyMin, e.Col)) = "0.00") Then
                    ' Cancel Edit if Off-Delay Time is 0
                    e.Cancel = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Writes an edited grid cell back to EE: time rows go through SetProfileTime and demand rows
    ''' through SetProfileDemand, and then the chart is redrawn. The profile comes from the column,
    ''' so column 2 is the profile with value 1.
    ''' </summary>
    Private Sub OnProfileTableCellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _profileTbl.CellChanged
        If (EEIsSet = False Or _readingFromEE = True) OrElse (e.Col = 0 Or e.Row = 0) Then Return  ' Ignore Col 0 and Row 0

        ' Code Changes
        Dim profileType As Profile_Type = CType((e.Col - 1), Profile_Type)
        ' The cell text is used as it stands: time cells hold strings from TimeComboItems, and
        ' demand cells hold strings from the combo lists built in UpdateProfilesTable.
        Dim Value As String = _profileTbl.Item(e.Row, e.Col).ToString

        Select Case e.Row
            Case GridRows.PRMin     ' Pre-Run Time
                SetProfileTime(profileType, Profile_Run.First, Value)

                ' Update Demand if == Nothing
                If Value = "0.00" Then
                    ' A zero time clears the demand so the stage reads as unused.
                    _profileTbl.Item(GridRows.PRPct, e.Col) = ""
                ElseIf _profileTbl.Item(GridRows.PRPct, e.Col) Is "" Then
                    ' When a time becomes non-zero with no demand, a default is filled in: "No
                    ' Run" here and "6" for the other stages, each matching its combo's lowest
                    ' entry and each stored as index 1 by SetProfileDemand.
                    _profileTbl.Item(GridRows.PRPct, e.Col) = "No Run"
                End If

            Case GridRows.PRPct     ' Pre-Run Demand
                SetProfileDemand(profileType, Profile_Run.First, Value)

            Case GridRows.SRMin ' Short-Run Time
                SetProfileTime(profileType, Profile_Run.Second, Value)

                ' Update Demand if == Nothing
                If Value = "0.00" Then
                    _profileTbl.Item(GridRows.SRPct, e.Col) = ""
                ElseIf _profileTbl.Item(GridRows.SRPct, e.Col) Is "" Then
                    _profileTbl.Item(GridRows.SRPct, e.Col) = "6"   ' No Run
                End If

            Case GridRows.SRPct     ' Short-Run Demand
                SetProfileDemand(profileType, Profile_Run.Second, Value)

            Case GridRows.OffDlyMin ' Off-Delay Time
                SetProfileTime(profileType, Profile_Run.OffDelay, Value)

                ' Update Demand if == Nothing
                If Value = "0.00" Then
                    _profileTbl.Item(GridRows.OffDlyPct, e.Col) = ""
                ElseIf _profileTbl.Item(GridRows.OffDlyPct, e.Col) Is "" Then
                    _profileTbl.Item(GridRows.OffDlyPct, e.Col) = "6"   ' No Run
                End If

            Case GridRows.OffDlyPct ' Off-Delay Demand
                SetProfileDemand(profileType, Profile_Run.OffDelay, Value)
        End Select

        ' Updates Chart
        UpdateUserInterface()
    End Sub
    ''' <summary>
    ''' Same rule as IsProfileUsed: profiles B to D are rejected while ProfilesSelectable is False.
    ''' </summary>
    Private Function IsProfileSelectable(ByVal profType As Profile_Type) As Boolean
        If (ProfilesSelectable = False AndAlso profType >= Profile_Type.B AndAlso profType <= Profile_Type.D) Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Stores the smallest ProfileTimes index whose time is at least the entered value, so "1.25"
    ''' stores 4 and "1.1" rounds up to index 4 as well. Values above 15 match nothing and leave EE
    ''' unchanged.
    ''' </summary>
    Private Sub SetProfileTime(ByVal profileType As Profile_Type, ByVal profileRun As Profile_Run, ByVal value As String)
        If IsProfileSelectable(profileType) = False Then Exit Sub

        Dim timeValue As Single = Single.Parse(value)

        For baseValue As Integer = 0 To ProfileTimes.Count - 1
            If timeValue <= ProfileTimes(baseValue) Then
                EE.ProfileTime(profileType, profileRun) = CShort(baseValue)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stores the demand as an index from 1 to 16 into ProfileDemands, with 0 for the top entry; a
    ''' blank cell or "No Run" stores 1, the 6% entry.
    ''' </summary>
    Private Sub SetProfileDemand(ByVal profileType As Profile_Type, ByVal profileRun As Profile_Run, ByVal value As String)
        If IsProfileSelectable(profileType) = False Then Exit Sub

        If (value = "" OrElse value = "No Run") Then
            EE.ProfileDemand(profileType, profileRun) = 1 'No Run
            Exit Sub
        End If

        ' The entered percent picks the first table entry at or above it: "50" matches position 7
        ' (50) and stores 8, and "45" rounds up to the same entry.
        Dim demandValue As Double = EE.ConvertDemand(Integer.Parse(value), UnitsType.Percent, UnitsType.Percent)
        For baseValue As Integer = 0 To ProfileDemands.Count - 1
            If demandValue <= CDbl(ProfileDemands(baseValue)) Then
                ' The 100% entry at position 15 is stored as 0 rather than 16, and
                ' GetProfileRunDemand turns 0 back into 16. Values above 100 match nothing and
                ' leave EE unchanged.
                If (baseValue = 15) Then baseValue = -1
                EE.ProfileDemand(profileType, profileRun) = CShort(baseValue + 1)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' When one of these combos gains focus, its tooltip text is raised through HelpTextChanged.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            _fieldSelectProfileCmb.Enter, _hpPreRunCmb.Enter, _hpShortRunCmb.Enter, _
            _hpOffDelayCmb.Enter
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(CType(sender, System.Windows.Forms.Control)))
    End Sub
    ''' <summary>
    ''' Returns an image of the chart as currently drawn for the selected profile.
    ''' </summary>
    Public Function GetProfileChartImage() As System.Drawing.Image
        Return profileChart.Chart.GetImage()
    End Function

End Class
