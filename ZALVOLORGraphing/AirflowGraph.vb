' Plots airflow measurement points on a graph control in one of several axis pairings, such as
' speed against torque, pressure against airflow, or efficiency against watts, and overlays
' optional reference lines on them. Each point is stored twice under one key: as an Airflow.Point
' (the data) in m_AirflowPoints and as a Graphing.Point (the drawn position) in the base Points
' collection. SetGraphPointsAndBounds recomputes every enabled point's drawn coordinates from its
' data, then sizes the axes from the largest coordinates and the range-step table. Overlay lines
' live in the base Lines collection under reserved key prefixes, and each kind has an
' Add/Remove/Set group plus an initialized flag. The Set routines force lines hidden for graph
' types where they do not apply, and toolbar buttons added on Load toggle the Show properties.
Imports System.Convert
Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Objects.ZALVOLOR
Imports ECM_Objects.ZALVOLOR.Airflow

Partial Public Class AirflowGraph
    Inherits GraphControl

#Region "Constant Declarations"

    ''' <summary>
    ''' The constant-airflow bands are keyed as this prefix plus the band percent (10 to 100).
    ''' SetCfmBands finds them with StartsWith, so no other line key may begin with this prefix.
    ''' </summary>
    Private Const CFM_CURVE_NAME As String = "__ConstantCfm_"
    Private Const MAXTORQUE_NAME As String = "__MaxTorqueLine"
    ''' <summary>
    ''' The two blower lines add "__lower" and "__upper" to this prefix, and SetBlowerCurveLines
    ''' finds them by the prefix.
    ''' </summary>
    Private Const BLOWER_CURVE_NAME As String = "__BlowerCurve"
    ''' <summary>
    ''' The breakdown line and four cutback-level keys share this prefix, and SetCutbackCurveLines
    ''' finds them with StartsWith.
    ''' </summary>
    Private Const CUTBACK_CURVE_NAME As String = "__CutbackCurve"

#End Region

#Region "Public Enumerations"

    ' How to handle specific types of graph format
    Public Enum GraphTypeOptions
        Manual = 0                'manually set graph scales
        TorqueToSpeed = 1         'show % torque on x-axis
        ActTorqueToSpeed = 2      'show ft-lb(or N-m) on x-axis
        ActAirflowToPressure = 3  'show airflow on x-axis
        SpeedToPressure = 4
        ActAirflowPerWattToPressure = 5
        WattsToActAirflowPressurePerWatt = 6
        ''' <summary>
        ''' ImbeddedSpeed has the same value (2) as ActTorqueToSpeed, so any Select Case on
        ''' GraphType treats the two names identically. The graph-type dropdown offers values 1 to 6
        ''' only; Manual can be set only through the property.
        ''' </summary>
        ImbeddedSpeed = ActTorqueToSpeed  'the airflow form's name: actual torque against the speed it runs at
    End Enum

#End Region

    ' Specifies axis range values for given axis length and tick marks for given
    ' tick mark range
    Private m_RangeSteps(,) As Single = {{1.0F, 0.1F}, _
                                        {2.0F, 0.5F}, _
                                        {5.0F, 1.0F}, _
                                        {10.0F, 1.0F}, _
                                        {20.0F, 2.0F}, _
                                        {50.0F, 5.0F}, _
                                        {100.0F, 10.0F}, _
                                        {200.0F, 20.0F}, _
                                        {300.0F, 50.0F}, _
                                        {400.0F, 50.0F}, _
                                        {500.0F, 100.0F}, _
                                        {800.0F, 200.0F}, _
                                        {1000.0F, 100.0F}, _
                                        {1200.0F, 100.0F}, _
                                        {1600.0F, 200.0F}, _
                                        {2000.0F, 200.0F}, _
                                        {2500.0F, 500.0F}, _
                                        {3000.0F, 500.0F}, _
                                        {5000.0F, 500.0F}, _
                                        {10000.0F, 1000.0F}}

    ''' <summary>
    ''' In Manual, SetGraphPointsAndBounds applies no preset axis values and leaves the points'
    ''' coordinates unchanged. ConfigureGraphType also sets no title or labels for this type.
    ''' </summary>
    Private m_GraphType As GraphTypeOptions = GraphTypeOptions.Manual
    ''' <summary>
    ''' Each initialized flag records whether that kind of overlay line is currently in Lines. The
    ''' Add routines set the flag and the Remove routines clear it, so a Set routine knows when it
    ''' must build the lines first.
    ''' </summary>
    Private m_CfmBandsInitialized As Boolean = False
    Private m_MaxTorqueInitialized As Boolean = False
    Private m_CutbackCurvesInitialized As Boolean = False
    Private m_BlowerCurvesInitialized As Boolean = False
    ''' <summary>
    ''' The Show flags hold what was requested. The lines themselves may still be hidden, because
    ''' the Set routines force visibility off for graph types the lines do not fit.
    ''' </summary>
    Private m_ShowCfmBands As Boolean = False
    Private m_ShowMaxTorque As Boolean = False
    Private m_ShowCutback As Boolean = False
    Private m_ShowBlowerCurves As Boolean = False
    ''' <summary>
    ''' The colours are read only when a line is built. Changing a colour property does not recolour
    ''' an existing line until that line is removed and added again. Blower lines are rebuilt on
    ''' every SetBlowerCurveLines call, so they pick up a new colour then.
    ''' </summary>
    Private m_CfmBandLineColor As Color = Color.DarkGray
    Private m_MaxTorqueLineColor As Color = Color.DarkRed
    Private m_BlowerCurveLineColor As Color = Color.DarkRed
    Private m_CutbackBreakdownLineColor As Color = Color.DarkRed
    Private m_CutbackTorqueCurveColor As System.Drawing.Color = Color.LightGray

    'contains constants for cfm band lines
    Private m_AirflowConstants As AirflowConstants

    ''' <summary>
    ''' MaxTorqueDisplay treats this value as lb-ft when it converts it to TorqueUnits.
    ''' </summary>
    Private m_MaxTorque As Single 'used for Torque to Torque% translation
    ''' <summary>
    ''' MaxAirflowDisplay treats this value as cfm when it converts it to AirflowUnits.
    ''' </summary>
    Private m_MaxAirflow As Single  'the Displayed max airflow value for the appropriate units
    ''' <summary>
    ''' Every key here also has a Graphing.Point in the base Points collection. SetSelectedPoints
    ''' and SetGraphPointsAndBounds look up Me.Points.Item(key) for each key found here.
    ''' </summary>
    Private m_AirflowPoints As New Hashtable 'keyed by point key; value is an Airflow.Point
    Private m_CutbackModel As AirflowGraphCutbackModel

    ''' <summary>
    ''' The MaxTorque and MaxAirflow setters copy their values into these converters' MaxValue.
    ''' </summary>
    Private _tqUnitConverter As UnitConverter
    Private _torqueUnits As UnitConverter.UnitOfMeasure = UnitConverter.UnitOfMeasure.lbft
    Private _afUnitConverter As UnitConverter
    Private _airflowUnits As UnitConverter.UnitOfMeasure = UnitConverter.UnitOfMeasure.cfm
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Both converters are built on the native units (lb-ft and cfm). All display conversions
        ' below convert from those units into the current TorqueUnits or AirflowUnits.
        _tqUnitConverter = New UnitConverter(UnitConverter.MeasurementType.Torque, UnitConverter.UnitOfMeasure.lbft)
        _afUnitConverter = New UnitConverter(UnitConverter.MeasurementType.Airflow, UnitConverter.UnitOfMeasure.cfm)
    End Sub

    ''' <summary>
    ''' These buttons are placed on the base toolbar by InsertAirflowToolButtons during Load, and
    ''' their clicks arrive through AirflowGraph_OnToolbarButtonClicked.
    ''' </summary>
    Protected WithEvents tbtnCfmBands As New ToolBarButton
    Protected WithEvents tbtnMaxTorque As New ToolBarButton
    Protected WithEvents tbtnCutback As New ToolBarButton
    Protected WithEvents tbtnBlowerCurves As New ToolBarButton
    Protected WithEvents tbtnSepAF1 As New ToolBarButton
    Protected WithEvents tbtnGraphType As New ToolBarButton

#Region "Public Properties"

    Public Property GraphType() As GraphTypeOptions
        Get
            Return m_GraphType
        End Get
        Set(ByVal Value As GraphTypeOptions)
            ' SetGraphType does nothing when the value is unchanged. RefreshGraph still runs, so
            ' assigning the same type only redraws.
            SetGraphType(Value)
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the requested flag, not the actual visibility; for a non-torque graph the
    ''' flag can be True while the bands stay hidden.
    ''' </summary>
    Public Property ShowConstantCfmBands() As Boolean
        Get
            Return m_ShowCfmBands
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is stored before SetCfmBands runs, so a later graph-type change via
            ' SetToolbarState sees the request even if the bands were forced hidden.
            m_ShowCfmBands = Value
            SetCfmBands(Value)
            RefreshGraph()
        End Set
    End Property

    Public Property ShowMaxTorque() As Boolean
        Get
            Return m_ShowMaxTorque
        End Get
        Set(ByVal Value As Boolean)
            m_ShowMaxTorque = Value
            SetMaxTorqueLine(Value)
            RefreshGraph()
        End Set
    End Property

    ''' <summary>
    ''' ShowCutback and ShowBlowerCurves follow the same pattern: the flag is stored first, then the
    ''' Set routine decides the actual visibility from the graph type.
    ''' </summary>
    Public Property ShowCutback() As Boolean
        Get
            Return m_ShowCutback
        End Get
        Set(ByVal Value As Boolean)
            m_ShowCutback = Value
            SetCutbackCurveLines(Value)
            RefreshGraph()
        End Set
    End Property

    Public Property ShowBlowerCurves() As Boolean
        Get
            Return m_ShowBlowerCurves
        End Get
        Set(ByVal Value As Boolean)
            m_ShowBlowerCurves = Value
            SetBlowerCurveLines(Value)
            RefreshGraph()
        End Set
    End Property

    Public Property AirflowConstants() As AirflowConstants
        Get
            Return m_AirflowConstants
        End Get
        Set(ByVal Value As AirflowConstants)
            m_AirflowConstants = Value
            ' If the bands already exist, they are removed and rebuilt by SetCfmBands, which also
            ' reapplies the current show flag. If they were never built, the next SetCfmBands call
            ' builds them.
            If m_CfmBandsInitialized Then
                m_CfmBandsInitialized = False
                SetCfmBands(m_ShowCfmBands)
            End If
            RefreshGraph()
        End Set
    End Property

    Public Property MaxTorque() As Single
        Get
            Return m_MaxTorque
        End Get
        Set(ByVal Value As Single)
            ' Only ActTorqueToSpeed refreshes here. That is the one type whose x coordinates and
            ' max-torque line are derived from MaxTorqueDisplay.
            m_MaxTorque = Value
            _tqUnitConverter.MaxValue = Value
            If Me.m_GraphType = GraphTypeOptions.ActTorqueToSpeed Then
                RefreshGraph()
            End If
        End Set
    End Property

    Public ReadOnly Property MaxTorqueDisplay() As Double
        Get
            'convert from native torque (lb-ft) to the current display units
            Return _tqUnitConverter.Convert(Me.MaxTorque, UnitConverter.UnitOfMeasure.lbft, Me.TorqueUnits)
        End Get
    End Property

    ''' <summary>
    ''' Changing the units does not refresh the graph or recompute coordinates. The new units take
    ''' effect the next time SetGraphPointsAndBounds, ConfigureGraphType or a line builder runs.
    ''' </summary>
    Public Property TorqueUnits() As UnitConverter.UnitOfMeasure
        Get
            Return _torqueUnits
        End Get
        Set(ByVal value As UnitConverter.UnitOfMeasure)
            If value <> _torqueUnits Then
                ' NA is mapped to lb-ft, so the torque converter is never asked to convert into
                ' NA.
                If value = UnitConverter.UnitOfMeasure.NA Then
                    _torqueUnits = UnitConverter.UnitOfMeasure.lbft
                Else
                    _torqueUnits = value
                End If
            End If
        End Set
    End Property

    Public Property MaxAirflow() As Single
        Get
            Return m_MaxAirflow
        End Get
        Set(ByVal Value As Single)
            ' The refresh happens only for the torque graph types, where measure-line text
            ' multiplies by MaxAirflowDisplay.
            m_MaxAirflow = Value
            _afUnitConverter.MaxValue = Value
            Select Case Me.GraphType
                Case GraphTypeOptions.TorqueToSpeed, GraphTypeOptions.ActTorqueToSpeed
                    RefreshGraph()
            End Select
        End Set
    End Property

    Public ReadOnly Property MaxAirflowDisplay() As Double
        Get
            Return _afUnitConverter.Convert(Me.MaxAirflow, UnitConverter.UnitOfMeasure.cfm, Me.AirflowUnits)
        End Get
    End Property

    Public Property AirflowUnits() As UnitConverter.UnitOfMeasure
        Get
            Return _airflowUnits
        End Get
        Set(ByVal value As UnitConverter.UnitOfMeasure)
            ' As with TorqueUnits, nothing is recomputed here. The x-axis presets, labels and
            ' coordinates follow the new units on the next SetGraphPointsAndBounds.
            If value <> _airflowUnits Then
                _airflowUnits = value
            End If
        End Set
    End Property

    Public Property CutbackModel() As AirflowGraphCutbackModel
        Get
            Return m_CutbackModel
        End Get
        Set(ByVal Value As AirflowGraphCutbackModel)
            ' The breakdown line copies BreakdownSpeed when AddCutbackCurveLines runs. Once that
            ' line exists, replacing the model does not move it until the cutback lines are
            ' removed and rebuilt.
            m_CutbackModel = Value
        End Set
    End Property

    'allows you to override default stepwise scales when setting bounds
    Public Property RangeSteps() As Single(,)
        Get
            Return m_RangeSteps
        End Get
        Set(ByVal Value As Single(,))
            ' Bounds are recomputed immediately with the new table. The lookups take the first row
            ' whose first column is at least the span, so rows must ascend by range.
            m_RangeSteps = Value
            SetGraphPointsAndBounds()
        End Set
    End Property

    'access to the array of all points (including inactive ones)
    Public ReadOnly Property AirflowPoints() As Hashtable
        Get
            ' This returns the internal Hashtable itself, so callers that add to it directly
            ' bypass AddPoint and get no matching graph point.
            Return m_AirflowPoints
        End Get
    End Property

    ''' <summary>
    ''' The colour properties below only store a value; see m_CfmBandLineColor for when it takes
    ''' effect.
    ''' </summary>
    Public Property CfmBandLineColor() As Color
        Get
            Return m_CfmBandLineColor
        End Get
        Set(ByVal Value As Color)
            m_CfmBandLineColor = Value
        End Set
    End Property

    Public Property MaxTorqueLineColor() As Color
        Get
            Return m_MaxTorqueLineColor
        End Get
        Set(ByVal Value As Color)
            m_MaxTorqueLineColor = Value
        End Set
    End Property

    Public Property BlowerCurveLineColor() As Color
        Get
            Return m_BlowerCurveLineColor
        End Get
        Set(ByVal Value As Color)
            m_BlowerCurveLineColor = Value
        End Set
    End Property

    Public Property CutbackBreakdownLineColor() As Color
        Get
            Return m_CutbackBreakdownLineColor
        End Get
        Set(ByVal Value As Color)
            m_CutbackBreakdownLineColor = Value
        End Set
    End Property

    Public Property CutbackTorqueCurveLineColor() As System.Drawing.Color
        Get
            Return m_CutbackTorqueCurveColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_CutbackTorqueCurveColor = Value
        End Set
    End Property


#End Region

#Region "Public Subs"

    ''' <summary>
    ''' The point itself is the key, so adding the same instance twice replaces the entry instead of
    ''' duplicating it.
    ''' </summary>
    Public Sub AddPoint(ByVal point As Airflow.Point, Optional ByVal style As Graphing.Point.StyleOptions = Graphing.Point.StyleOptions.Dot)
        AddPoint(point, point, style)
    End Sub

    ''' <summary>
    ''' Each point goes through the full AddPoint, so n points cause n bound recomputations and n
    ''' refreshes.
    ''' </summary>
    Public Sub AddPoint(ByVal points As Airflow.PointCollection, Optional ByVal style As Point.StyleOptions = Point.StyleOptions.Dot)

        For Each p As Airflow.Point In points
            AddPoint(p, p, style)
        Next
    End Sub

    Public Sub AddPoint(ByVal key As Object, ByVal point As Airflow.Point, Optional ByVal style As Point.StyleOptions = Point.StyleOptions.Dot, Optional ByVal allowDelete As Boolean = True, Optional ByVal allowEnableDisable As Boolean = True, Optional ByVal allowSetWeight As Boolean = True, Optional ByVal description As String = "")

        'if we already have a point keyed on this value, replace it
        Try

            ' An existing key is overwritten in place, and AddGraphPoint is still called with the
            ' same key for the new graph point.
            If m_AirflowPoints.ContainsKey(key) Then
                m_AirflowPoints.Item(key) = point
            Else
                m_AirflowPoints.Add(key, point)
            End If

        Catch ex As Exception
            ex.ToString()
        End Try

        ' The graph point starts at (0,0); SetGraphPointsAndBounds fills in its coordinates from
        ' the Airflow.Point according to GraphType. Enabled and Weight are copied once here and
        ' are not kept in sync afterwards.
        Dim p2 As New Graphing.Point(0, 0, point.Color, style)
        p2.Enabled = point.Enabled
        p2.Weight = point.Weight
        p2.AllowDelete = allowDelete
        p2.AllowEnableDisable = allowEnableDisable
        p2.AllowSetWeight = allowSetWeight
        p2.Description = description

        'add the graphing point that corresponds to this Airflow.Point
        AddGraphPoint(key, p2)

        'set the scales based on current graph type and the 
        'active points
        SetGraphPointsAndBounds()
        ' The refresh follows SetGraphPointsAndBounds so the new point is drawn at its computed
        ' position.
        RefreshGraph()

    End Sub

    Public Sub RemovePoint(ByVal points As Airflow.PointCollection)
        For Each p As Airflow.Point In points
            Me.RemovePoint(p)
        Next
    End Sub

    ''' <summary>
    ''' The lookup compares by reference (Is) across all keys. An instance not in the table leaves
    ''' key as Nothing, and nothing is removed.
    ''' </summary>
    Public Sub RemovePoint(ByVal point As Airflow.Point)
        Dim key As Object = Nothing
        For Each k As Object In Me.AirflowPoints.Keys
            If Me.AirflowPoints.Item(k) Is point Then
                key = k
                Exit For
            End If
        Next
        If key IsNot Nothing Then
            RemovePoint(key)
        End If
    End Sub

    ''' <summary>
    ''' Both the drawn point and its data are removed. Bounds are not recomputed here, so the axes
    ''' keep their current scale until the next AddPoint or graph-type change.
    ''' </summary>
    Public Sub RemovePoint(ByVal key As Object)
        RemoveGraphPoint(key)
        m_AirflowPoints.Remove(key)
    End Sub

    ''' <summary>
    ''' Each Show setter hides its lines, and the matching Remove call deletes them and clears the
    ''' initialized flag, so the next Set call rebuilds from scratch. Points are cleared last, after
    ''' the base clear.
    ''' </summary>
    Public Overloads Sub ClearGraph()
        ShowConstantCfmBands = False
        RemoveCfmBands()
        ShowMaxTorque = False
        RemoveMaxTorqueLine()
        ShowBlowerCurves = False
        RemoveBlowerCurveLines()
        ShowCutback = False
        RemoveCutbackCurveLines()
        MyBase.ClearGraph()
        m_AirflowPoints.Clear()
    End Sub

    'select the points whose keys are in the array, unselect other points
    Public Sub SetSelectedPoints(ByVal selectedPointKeys() As Object)
        ' A refresh happens only if at least one point's selection actually changed. A Nothing
        ' array deselects every point. For example, with keys a, b and c and an array holding b,
        ' only b ends up selected.
        Dim refresh As Boolean = False
        For Each key As Object In Me.AirflowPoints.Keys
            Dim selected As Boolean
            If selectedPointKeys Is Nothing Then
                selected = False
            Else
                ' Array.IndexOf matches by Equals, so string or numeric keys match by value, while
                ' object keys match by identity unless their type overrides Equals.
                selected = Array.IndexOf(selectedPointKeys, key) >= 0
            End If
            Dim p As Point = CType(Me.Points.Item(key), Point)
            If p.Selected <> selected Then
                p.Selected = selected
                refresh = True
            End If
        Next
        If refresh Then
            RefreshGraph()
        End If
    End Sub

#End Region

#Region "Eventhandlers - Controls"

    ''' <summary>
    ''' The scale-change and measure-line handlers are wired here. After the user rescales,
    ''' AdjustForScaleChanged tidies the axes, and new measure lines receive airflow text.
    ''' </summary>
    Private Sub AirflowGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler OnAfterScaleChanged, AddressOf AdjustForScaleChanged
        AddHandler OnMeasureLineCreated, AddressOf SetMeasureLineText
        InsertAirflowToolButtons()
    End Sub

    Private Sub InsertAirflowToolButtons()
        ' ndx is the image count before appending, so the airflow images take indexes ndx, ndx+1
        ' and so on. The ImageIndex values below assume AirflowImageList holds them in this order:
        ' bands, max torque, cutback, blower, graph type.
        Dim ndx As Integer = ImageList1.Images.Count 'start here when adding our images

        'add our images to the existing graphtool tool bar images and 
        'add new toolbarbuttons
        For Each b As Bitmap In AirflowImageList.Images
            ImageList1.Images.Add(b)
        Next

        'add the toolbar buttons for constant airfow bands
        tbtnCfmBands.ImageIndex = ndx
        tbtnCfmBands.ToolTipText = "Toggle Constant Airflow Lines"
        Me.m_ToolBar.Buttons.Add(tbtnCfmBands)

        'add the toolbar buttons for Max Torque line on the graph
        tbtnMaxTorque.ImageIndex = ndx + 1
        tbtnMaxTorque.ToolTipText = "Toggle Max Torque Line"
        Me.m_ToolBar.Buttons.Add(tbtnMaxTorque)

        ' The cutback button is disabled just after it is added. SetToolbarState later enables it
        ' for ActTorqueToSpeed, TorqueToSpeed and SpeedToPressure.
        tbtnCutback.ImageIndex = ndx + 2
        tbtnCutback.ToolTipText = "Toggle Speed Cutback Line"
        Me.m_ToolBar.Buttons.Add(tbtnCutback)

        'by default disable motor matching UI (makes customer care do extra 
        'configuration)
        tbtnCutback.Enabled = False

        tbtnBlowerCurves.ImageIndex = ndx + 3
        tbtnBlowerCurves.ToolTipText = "Toggle Blower Curves"
        Me.m_ToolBar.Buttons.Add(tbtnBlowerCurves)

        tbtnSepAF1.Style = ToolBarButtonStyle.Separator
        Me.m_ToolBar.Buttons.Add(tbtnSepAF1)

        ' The dropdown items are added in an order that must match the Index cases in
        ' tbtnGraphType_Click.
        tbtnGraphType.ImageIndex = ndx + 4
        tbtnGraphType.ToolTipText = "Set Graph Type"
        Me.m_ToolBar.Buttons.Add(tbtnGraphType)
        tbtnGraphType.Style = ToolBarButtonStyle.DropDownButton
        With tbtnGraphType
            .DropDownMenu = New ContextMenu()
            .DropDownMenu.MenuItems.Add("Speed x Torque(%)", New EventHandler(AddressOf tbtnGraphType_Click))
            .DropDownMenu.MenuItems.Add("Speed x Torque", New EventHandler(AddressOf tbtnGraphType_Click))
            .DropDownMenu.MenuItems.Add("Pressure x Airflow", New EventHandler(AddressOf tbtnGraphType_Click))
            .DropDownMenu.MenuItems.Add("Pressure x Speed", New EventHandler(AddressOf tbtnGraphType_Click))
            .DropDownMenu.MenuItems.Add("Pressure x Airflow per Watt", New EventHandler(AddressOf tbtnGraphType_Click))
            .DropDownMenu.MenuItems.Add("Airflow Pressure per Watt x Watts", New EventHandler(AddressOf tbtnGraphType_Click))
        End With

    End Sub

    ''' <summary>
    ''' The clicked item's position in the dropdown selects the type. Assigning GraphType runs
    ''' SetGraphType and then a refresh.
    ''' </summary>
    Private Sub tbtnGraphType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, MenuItem).Index
            Case 0
                Me.GraphType = GraphTypeOptions.TorqueToSpeed
            Case 1
                Me.GraphType = GraphTypeOptions.ActTorqueToSpeed
            Case 2
                Me.GraphType = GraphTypeOptions.ActAirflowToPressure
            Case 3
                Me.GraphType = GraphTypeOptions.SpeedToPressure
            Case 4
                Me.GraphType = GraphTypeOptions.ActAirflowPerWattToPressure
            Case 5
                Me.GraphType = GraphTypeOptions.WattsToActAirflowPressurePerWatt
        End Select
    End Sub

#End Region

    '================================================================================
    ' OVERRIDES
    '================================================================================
#Region "Overrides"

    'sets the scale bounds based on the current chart type
    Private Sub SetGraphPointsAndBounds()

        ' Both origins are reset to zero on every recomputation, so a user-set origin does not
        ' survive adding a point or changing type.
        XAxis.Origin = 0
        YAxis.Origin = 0
        'set default tick intervals...may change in case statements below
        XAxis.SubtickFreq = 5
        YAxis.SubtickFreq = 5

        ' These presets set the starting maxima and ticks. The final Maximum is always overwritten
        ' after the point scan, and a TickRange is overwritten whenever the span fits within the
        ' range-step table. The TickFreq values set for the two per-watt types are not touched
        ' again.
        Select Case Me.GraphType
            Case GraphTypeOptions.ActAirflowPerWattToPressure
                XAxis.Maximum = 1
                XAxis.TickFreq = 0.1
                YAxis.Maximum = 1.0
                YAxis.TickFreq = 10.0
            Case GraphTypeOptions.WattsToActAirflowPressurePerWatt
                XAxis.Maximum = 1
                XAxis.TickFreq = 0.1
                YAxis.Maximum = 1.0
                YAxis.TickFreq = 10.0
            Case GraphTypeOptions.ActAirflowToPressure
                If Me.AirflowUnits = UnitConverter.UnitOfMeasure.cfm Then
                    XAxis.Maximum = 2400
                    XAxis.TickRange = 200
                ElseIf Me.AirflowUnits = UnitConverter.UnitOfMeasure.lpm Then
                    XAxis.Maximum = 2400
                    XAxis.TickRange = 200
                ElseIf Me.AirflowUnits = UnitConverter.UnitOfMeasure.cmm Then
                    XAxis.Maximum = 100
                    XAxis.TickRange = 10
                End If
                YAxis.Maximum = 1.0
                YAxis.TickRange = 0.2
            Case GraphTypeOptions.ActTorqueToSpeed
                If Me.TorqueUnits = UnitConverter.UnitOfMeasure.lbft Then
                    XAxis.Maximum = 30
                    XAxis.TickRange = 3
                Else
                    XAxis.Maximum = 2
                    XAxis.TickRange = 0.2
                End If
                YAxis.Maximum = 1600
                YAxis.TickRange = 200
            Case GraphTypeOptions.SpeedToPressure
                XAxis.Maximum = 1600
                XAxis.TickRange = 200
                YAxis.Maximum = 1.0
                YAxis.TickRange = 0.2
            Case GraphTypeOptions.TorqueToSpeed
                XAxis.Maximum = 100
                XAxis.TickRange = 10
                YAxis.Maximum = 100
                YAxis.TickRange = 10
            Case GraphTypeOptions.Manual
        End Select

        ' These two variables hold the running largest x and y, starting from the base axis maxima
        ' and only ever growing through Math.Max.
        Dim minimumX As Double = XAxisMaximum
        Dim minimumY As Double = YAxisMaximum

        For Each key As Object In Me.AirflowPoints.Keys
            Dim o As Object = Me.AirflowPoints.Item(key)

            ' The check demands the exact type, so objects of any other type, including types
            ' derived from Airflow.Point, are skipped.
            If o.GetType Is GetType(Airflow.Point) Then
                Dim ap As Airflow.Point = CType(o, Airflow.Point)
                ' Disabled points keep their previous coordinates and do not affect the scale.
                If ap.Enabled Then
                    Dim gp As Point = CType(Me.Points.Item(key), Point)
                    Select Case GraphType
                        Case GraphTypeOptions.ActAirflowPerWattToPressure
                            ' Airflow is converted from cfm to the display units, then divided by
                            ' watts. For example, 1200 cfm at 400 W plots at x = 3. A zero wattage
                            ' plots at x = 0 instead of dividing by zero.
                            Dim afTmp As Double = Me._afUnitConverter.Convert(ap.ActualAirflow, UnitConverter.UnitOfMeasure.cfm, Me.AirflowUnits)
                            If ap.InputWatts <> 0 Then
                                gp.Coord.X = afTmp / ap.InputWatts
                            Else
                                gp.Coord.X = 0
                            End If
                            gp.Coord.Y = ap.StaticPressure
                        Case GraphTypeOptions.WattsToActAirflowPressurePerWatt
                            Dim afTmp As Double = Me._afUnitConverter.Convert(ap.ActualAirflow, UnitConverter.UnitOfMeasure.cfm, Me.AirflowUnits)
                            gp.Coord.X = ap.InputWatts
                            ' The y value is airflow times pressure per watt. For example, 1000
                            ' cfm at 0.5 pressure and 250 W gives y = 2. Zero or negative wattage
                            ' plots at 0.
                            If ap.InputWatts > 0 Then
                                gp.Coord.Y = afTmp * ap.StaticPressure / ap.InputWatts
                            Else
                                gp.Coord.Y = 0
                            End If
                        Case GraphTypeOptions.ActAirflowToPressure
                            gp.Coord.X = Me._afUnitConverter.Convert(ap.ActualAirflow, UnitConverter.UnitOfMeasure.cfm, Me.AirflowUnits)
                            gp.Coord.Y = ap.StaticPressure
                        Case GraphTypeOptions.ActTorqueToSpeed
                            ' The x value is the point's Torque scaled by the maximum torque in
                            ' display units. For example, 0.5 with MaxTorqueDisplay 20 gives 10.
                            gp.Coord.X = ap.Torque * Me.MaxTorqueDisplay
                            gp.Coord.Y = ap.Speed
                        Case GraphTypeOptions.SpeedToPressure
                            gp.Coord.X = ap.Speed
                            gp.Coord.Y = ap.StaticPressure
                        Case GraphTypeOptions.TorqueToSpeed
                            gp.Coord.X = ap.TorquePercent
                            gp.Coord.Y = ap.Speed
                    End Select

                    minimumX = Math.Max(minimumX, gp.Coord.X)
                    minimumY = Math.Max(minimumY, gp.Coord.Y)
                End If
            End If

        Next

        'determine the scales

        Dim rangeX As Double = minimumX - XAxis.Origin
        Dim rangeY As Double = minimumY - YAxis.Origin

        ' The lookup picks the first row whose range is at least the x span, then uses that row's
        ' range and tick. For example, a span of 1350 passes 1200 and stops at 1600 with ticks of
        ' 200. A span above the last row leaves the raw span and the preset tick.
        For n As Integer = 0 To RangeSteps.GetUpperBound(0)

            If rangeX <= RangeSteps(n, 0) Then
                rangeX = RangeSteps(n, 0)
                XAxis.TickRange = RangeSteps(n, 1)
                Exit For
            End If

        Next

        ' This compares minimumY rather than rangeY; the two are equal because YAxis.Origin was
        ' set to zero above. For example, a y span of 0.85 gives a maximum of 1.0 with ticks of
        ' 0.1.
        For n As Integer = 0 To RangeSteps.GetUpperBound(0)

            If minimumY <= RangeSteps(n, 0) Then
                rangeY = RangeSteps(n, 0)
                YAxis.TickRange = RangeSteps(n, 1)
                Exit For
            End If

        Next

        'set the max coordinates according to the range and the minimum 
        'values of the x and y coordinates
        XAxis.Maximum = XAxis.Origin + rangeX
        YAxis.Maximum = YAxis.Origin + rangeY

        ' Titles and labels are set last. For TorqueToSpeed this also pins the x axis to 0–100
        ' with ticks of 10, replacing the maximum computed above.
        ConfigureGraphType(Me.GraphType)

    End Sub

    'this is the functionality executed when the user manually adjusts the scales
    'NOTE: the base class' scale dialog does not enforce tick marking integrity,
    'meaning that a user can specify a beginning graph value, an end graph value, 
    'and a subtick frequency that does not evenly divide the graph range.  We'll
    'fix it here by resetting start to -0-, end to a nice round number, and
    'we'll allow the user-specified subtick value to keep whatever value was
    'assigned to the m_tickFreq value by the base class' scale-setting dialog
    Private Sub AdjustForScaleChanged()
        ' The ends are snapped to round values first. For example, an origin of 13.7 becomes 10
        ' and a maximum of 1234 becomes 1300.
        XAxis.Origin = GetFloor(XAxis.Origin)
        YAxis.Origin = GetFloor(YAxis.Origin)
        XAxis.Maximum = GetCeiling(XAxis.Maximum)
        YAxis.Maximum = GetCeiling(YAxis.Maximum)

        'set ticks for the new range
        Dim rangeX As Double = XAxis.Maximum - XAxis.Origin
        Dim rangeY As Double = YAxis.Maximum - YAxis.Origin

        ' Only TickRange is taken from the table here; the axis maxima keep the ceilings computed
        ' above. For example, a span of 1290 selects the 1600 row, giving ticks of 200.
        For n As Integer = 0 To RangeSteps.GetUpperBound(0)

            If rangeX <= RangeSteps(n, 0) Then
                rangeX = RangeSteps(n, 0)
                XAxis.TickRange = RangeSteps(n, 1)
                Exit For
            End If

        Next

        For n As Integer = 0 To RangeSteps.GetUpperBound(0)

            If rangeY <= RangeSteps(n, 0) Then
                rangeY = RangeSteps(n, 0)
                YAxis.TickRange = RangeSteps(n, 1)
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' The rounding step depends on magnitude: hundreds above 1000, tens above 10, whole units
    ''' otherwise. For example, 1234 becomes 1200, 57 becomes 50 and 7.8 becomes 7. A negative value
    ''' such as -2.5 floors to -3.
    ''' </summary>
    Private Function GetFloor(ByVal value As Double) As Double

        'for tick improvement, take 0-1000 throw out everything after 1st number
        'take number from 1000-1000 throw out everything after 2nd number
        If value > 1000 Then
            value = Math.Floor(value / 100) * 100
        ElseIf value > 10 Then
            value = Math.Floor(value / 10) * 10
        Else
            value = Math.Floor(value)
        End If

        Return value
    End Function

    ''' <summary>
    ''' This mirrors GetFloor but rounds up: 1234 becomes 1300, 57 becomes 60 and 7.2 becomes 8.
    ''' </summary>
    Private Function GetCeiling(ByVal value As Double) As Double

        'for tick improvement, take 0-1000 throw out everything after 1st number
        'take number from 1000-1000 throw out everything after 2nd number
        If value > 1000 Then
            value = Math.Ceiling(value / 100) * 100
        ElseIf value > 10 Then
            value = Math.Ceiling(value / 10) * 10
        Else
            value = Math.Ceiling(value)
        End If

        Return value
    End Function

    'calculates the changes in coords encompassed by the line
    Private Sub SetMeasureLineText(ByVal line As MeasureLine)

        ' The axis deltas are always written first. Airflow text is appended only when airflow
        ' constants exist and the graph is one of the two torque types.
        line.Text = GetMeasureLineText(line)
        If m_AirflowConstants Is Nothing Then Return

        'if airflow constants and max torque given, add text regarding delta airflow
        Select Case Me.GraphType
            ' Here x is already a torque percent, so the line's end points go straight to
            ' GetAirflow. The difference is shown times 100 as a percent. For example, 0.30 to
            ' 0.45 shows 15.00, and with MaxAirflowDisplay 2000 it also shows 300.00.
            Case GraphTypeOptions.TorqueToSpeed
                'determine line's airflow values, add text
                'compare to graphs where max airflow not given
                Dim startAirflow As Double = GetAirflow(line.StartPoint.X, line.StartPoint.Y)
                Dim endAirflow As Double = GetAirflow(line.EndPoint.X, line.EndPoint.Y)

                Dim dAirflow As Double = Math.Abs(endAirflow - startAirflow)

                Dim text As String = "Airflow(%) = " & _
                                        FormatNumber(100 * Math.Abs(endAirflow - startAirflow), 2) & _
                                        ControlChars.NewLine

                ' The absolute airflow line appears only when a positive maximum airflow is known.
                If Me.MaxAirflow > 0 Then
                    text &= String.Format("Airflow({0}) = {1}", _
                                          UnitConverter.UnitString(Me.AirflowUnits), _
                                          FormatNumber((Me.MaxAirflowDisplay * Math.Abs(endAirflow - startAirflow)), _
                                                       2))
                End If
                line.Text &= text

            Case GraphTypeOptions.ActTorqueToSpeed

                'determine line's airflow values, add text
                'compare to graphs where max airflow not given
                Dim startAirflow As Double = GetAirflow(100.0! * line.StartPoint.X / MaxTorqueDisplay, line.StartPoint.Y)
                Dim endAirflow As Double = GetAirflow(100.0! * line.EndPoint.X / MaxTorqueDisplay, line.EndPoint.Y)

                Dim dAirflow As Double = Math.Abs(endAirflow - startAirflow)

                Dim text As String = "Airflow(%) = " & _
                                        FormatNumber(100 * Math.Abs(endAirflow - startAirflow), 2) & _
                                        ControlChars.NewLine

                If Me.MaxAirflow > 0 Then
                    text &= String.Format("Airflow({0}) = {1}", UnitConverter.UnitString(Me.AirflowUnits), _
                                          FormatNumber((Me.MaxAirflowDisplay * Math.Abs(endAirflow - startAirflow)), _
                                                       2)
                                          )
                End If
                line.Text &= text
        End Select

    End Sub

    ''' <summary>
    ''' The X and Y deltas are absolute values, labelled with the current axis labels and formatted
    ''' to two decimals.
    ''' </summary>
    Private Function GetMeasureLineText(ByVal line As MeasureLine) As String
        Dim lineText As String = ""
        lineText &= Me.XAxis.Label & " = " & FormatNumber(Math.Abs(line.StartPoint.X - line.EndPoint.X), 2) & ControlChars.NewLine
        lineText &= Me.YAxis.Label & " = " & FormatNumber(Math.Abs(line.StartPoint.Y - line.EndPoint.Y), 2) & ControlChars.NewLine
        Return lineText
    End Function

    ''' <summary>
    ''' The four airflow constants are passed to the shared helper together with fixed remaining
    ''' arguments. SetMeasureLineText checks m_AirflowConstants for Nothing before calling this.
    ''' </summary>
    Private Function GetAirflow(ByVal torquePercent As Double, ByVal speed As Double) As Double
        'No Torque Airflow Constant
        Dim curveConstants As EcmMath.ZALVOLOR.Math.CurveConstants = New EcmMath.ZALVOLOR.Math.CurveConstants(Me.m_AirflowConstants.A1, _
                                                                                      Me.m_AirflowConstants.A2, _
                                                                                      Me.m_AirflowConstants.A3, _
                                                                                      Me.m_AirflowConstants.A4, _
                                                                                      0, False, False)
        Return EcmMath.ZALVOLOR.Math.AirflowHelper.TorqueSpeedToAirflow(speed, torquePercent, curveConstants)

    End Function

    ''' <summary>
    ''' Each overlay button is enabled only for the graph types its line supports. Turning off a
    ''' Show flag goes through its property setter, which hides the lines, resets the button's
    ''' pushed state and refreshes.
    ''' </summary>
    Private Sub SetToolbarState()
        Dim torqueGraph As Boolean = (Me.GraphType = GraphTypeOptions.TorqueToSpeed Or Me.GraphType = GraphTypeOptions.ActTorqueToSpeed)
        Dim maxTorqueLineEnabled As Boolean = (Me.GraphType = GraphTypeOptions.ActTorqueToSpeed)
        Dim cutbackEnabled As Boolean = (Me.GraphType = GraphTypeOptions.ActTorqueToSpeed Or Me.GraphType = GraphTypeOptions.TorqueToSpeed Or Me.GraphType = GraphTypeOptions.SpeedToPressure)
        Dim blowerCurveEnabled As Boolean = (Me.GraphType = GraphTypeOptions.TorqueToSpeed Or Me.GraphType = GraphTypeOptions.ActTorqueToSpeed)

        tbtnCfmBands.Enabled = torqueGraph
        'if the button is not enabled, but cfm bands are showing, turn them off
        If Not torqueGraph AndAlso Me.ShowConstantCfmBands Then
            'turn off cfm bands
            Me.ShowConstantCfmBands = False
        End If

        tbtnMaxTorque.Enabled = maxTorqueLineEnabled
        If Not maxTorqueLineEnabled AndAlso Me.ShowMaxTorque Then
            Me.ShowMaxTorque = False
        End If

        tbtnCutback.Enabled = cutbackEnabled
        If Not cutbackEnabled AndAlso Me.ShowCutback Then
            Me.ShowCutback = False
        End If

        tbtnBlowerCurves.Enabled = blowerCurveEnabled
        If Not blowerCurveEnabled AndAlso Me.ShowBlowerCurves Then
            Me.ShowBlowerCurves = False
        End If

    End Sub

    ''' <summary>
    ''' Titles and labels include the current unit strings, so they must be rebuilt after a units
    ''' change to stay in step.
    ''' </summary>
    Private Sub ConfigureGraphType(ByVal graphType As GraphTypeOptions)

        Select Case graphType
            Case GraphTypeOptions.ActAirflowPerWattToPressure
                'overview options
                Me.Title = "System Effectiveness (Pressure vs. Airflow/Watt)"
                XAxis.Label = String.Format("Effectiveness({0}/Watt)", ECM_Objects.UnitConverter.UnitString(Me.AirflowUnits))
                YAxis.Label = "Pressure"
            Case GraphTypeOptions.WattsToActAirflowPressurePerWatt
                Me.Title = "Air Moving Efficiency (Airflow*Pressure/Watt vs Watts)"
                XAxis.Label = "Watts"
                YAxis.Label = String.Format("Airflow*Pressure/Watt")
            Case GraphTypeOptions.ActAirflowToPressure
                'overview options
                Me.Title = "Static Pressure vs. Airflow"
                XAxis.Label = String.Format("Airflow ({0})", ECM_Objects.UnitConverter.UnitString(Me.AirflowUnits))
                YAxis.Label = "Pressure"
            Case GraphTypeOptions.ActTorqueToSpeed
                Me.Title = String.Format("Speed vs. Torque({0})", UnitConverter.UnitString(Me.TorqueUnits))
                XAxis.Label = String.Format("Torque({0})", UnitConverter.UnitString(Me.TorqueUnits))
                YAxis.Label = "Speed"
            Case GraphTypeOptions.SpeedToPressure
                Me.Title = "Static Pressure vs. Speed"
                XAxis.Label = "Speed"
                YAxis.Label = "Pressure"
            Case GraphTypeOptions.TorqueToSpeed
                'overview options
                Me.Title = "Speed vs. Torque(%)"
                XAxis.Label = "Torque(%)"
                YAxis.Label = "Speed"
                XAxis.Maximum = 100
                XAxis.TickRange = 10
            Case GraphTypeOptions.Manual
                '  nothing to do
        End Select
    End Sub

    'Exists separate from the property in case someone wants to set the graph
    'type w/o refreshing the graph
    Private Sub SetGraphType(ByVal graphType As GraphTypeOptions)
        ' The order matters. Measure lines drawn on the old axes are cleared, and the type is
        ' stored before SetGraphPointsAndBounds because that routine reads GraphType. Toolbar
        ' state then drops overlays the new type does not support. Blower lines are rebuilt
        ' because their coefficients depend on the type.
        If m_GraphType <> graphType Then
            'clear out any measurement lines
            ClearMeasureLines()
            m_GraphType = graphType
            SetGraphPointsAndBounds()
            SetToolbarState()
            'need blower curves updated each time scale changes; 
            'others don't change with scale
            SetBlowerCurveLines(Me.ShowBlowerCurves)
            ConfigureGraphType(graphType)
        End If
    End Sub

#End Region

#Region "cfm bands"

    ''' <summary>
    ''' Ten lines are built, for 10% through 100% in steps of 10. Each passes its percent to
    ''' ConstantCfmLine, which receives a y value and returns the x value for that band.
    ''' </summary>
    Private Sub AddCfmBands(Optional ByVal visible As Boolean = False)

        'if exists previously, delete 
        RemoveCfmBands()

        'add the bands by kvp
        For n As Integer = 10 To 100 Step 10
            Dim l As New Line(AddressOf ConstantCfmLine, n, m_CfmBandLineColor, Line.LineBuilderTypeOptions.ContinuousY)
            l.Visible = visible

            Dim key As String = CFM_CURVE_NAME + n.ToString()

            'add to lines collection
            Me.Lines.Add(key, l)
        Next

        m_CfmBandsInitialized = True

    End Sub

    Private Sub RemoveCfmBands()

        For n As Integer = 10 To 100 Step 10
            Dim key As String = CFM_CURVE_NAME + n.ToString()
            'remove from lines collection
            Me.Lines.Remove(key)
        Next

        m_CfmBandsInitialized = False

    End Sub

    ''' <summary>
    ''' The bands are forced hidden for non-torque graph types. On first use they are created
    ''' hidden, then every key with the band prefix gets the final visibility. The button's pushed
    ''' state reflects the actual visibility, not the request.
    ''' </summary>
    Private Sub SetCfmBands(ByVal visible As Boolean)

        If Me.GraphType <> GraphTypeOptions.TorqueToSpeed And Me.GraphType <> GraphTypeOptions.ActTorqueToSpeed Then
            visible = False
        End If

        If Not m_CfmBandsInitialized Then
            AddCfmBands(False)
        End If

        For Each key As Object In Lines.Keys
            If CStr(key).StartsWith(CFM_CURVE_NAME) Then
                CType(Lines.Item(key), Line).Visible = visible
            End If
        Next
        tbtnCfmBands.Pushed = visible
    End Sub

    ''' <summary>
    ''' The routine throws when no airflow constants are set, so SetCfmBands must not show bands
    ''' before AirflowConstants is assigned.
    ''' </summary>
    Public Function ConstantCfmLine(ByVal y As Single, ByVal percent As Object) As Single
        ' Conversion from cfm to torque percent got into ugly exponential functions
        ' instead, let's work it all backwards.  I'll be given torque percent, solve for cfm
        ' which, in the end, is all I use that equation for anyway

        If m_AirflowConstants Is Nothing Then Throw New NullReferenceException("Airflow constants not instantiated")

        Dim return_value As Double

        Dim A1 As Double = m_AirflowConstants.A1
        Dim A2 As Double = m_AirflowConstants.A2
        Dim A3 As Double = m_AirflowConstants.A3
        Dim A4 As Double = m_AirflowConstants.A4

        'y = cfm
        Dim speed As Single = y * 22.0F                 '22 = rpm / (0.2 * cfm)
        Dim torque_percent As Double = CType(percent, Double) * 655.35  '65535 = 100 % torque
        ' The band's percent is scaled so that 100 becomes 65535; for example, 50 becomes 32767.5.
        ' That value enters the formula with the speed derived from y.
        Dim cfm As Double = (A2 * speed) + (A3 * (speed ^ A4) * torque_percent ^ A1)

        ' The result is scaled back into the graph's x units. In ActTorqueToSpeed, a value of
        ' 32767.5 with MaxTorqueDisplay 20 gives 10; in TorqueToSpeed it gives 50. Any other type
        ' returns 0 because return_value keeps its default.
        If Me.GraphType = GraphTypeOptions.ActTorqueToSpeed Then
            return_value = MaxTorqueDisplay * cfm / 65535.0  'this will give torque_pc = percent * MAXTORQUE
        ElseIf Me.GraphType = GraphTypeOptions.TorqueToSpeed Then
            return_value = 100.0 * cfm / 65535.0
        End If

        Return Convert.ToSingle(return_value)
    End Function

#End Region

#Region "max torque"
    ''' <summary>
    ''' There is a single line whose builder returns MaxTorqueDisplay for every y, giving a vertical
    ''' line. Because the value is read when the line is drawn, it follows later changes to
    ''' MaxTorque or TorqueUnits.
    ''' </summary>
    Private Sub AddMaxTorqueLine(Optional ByVal visible As Boolean = False)

        'if exists previously, delete kvp 
        RemoveMaxTorqueLine()

        Dim l As New Line(AddressOf SpecifyMaxTorqueLine, Nothing, m_MaxTorqueLineColor, Line.LineBuilderTypeOptions.ContinuousY)
        l.Visible = visible

        Dim key As String = MAXTORQUE_NAME

        'add to lines collection
        Me.Lines.Add(key, l)

        m_MaxTorqueInitialized = True

    End Sub

    Private Sub RemoveMaxTorqueLine()

        Me.Lines.Remove(MAXTORQUE_NAME)

        m_MaxTorqueInitialized = False

    End Sub

    ''' <summary>
    ''' The line is shown only in ActTorqueToSpeed, matching the button rule in SetToolbarState.
    ''' </summary>
    Private Sub SetMaxTorqueLine(ByVal visible As Boolean)

        If Me.GraphType <> GraphTypeOptions.ActTorqueToSpeed Then
            visible = False
        End If

        'Add if not initialized
        If Not m_MaxTorqueInitialized Then
            AddMaxTorqueLine(False)
        End If

        For Each key As Object In Me.Lines.Keys
            If CStr(key) = MAXTORQUE_NAME Then
                CType(Me.Lines.Item(key), Line).Visible = visible
            End If
        Next
        tbtnMaxTorque.Pushed = visible
    End Sub

    Public Function SpecifyMaxTorqueLine(ByVal y As Single, ByVal data As Object) As Single
        Return Convert.ToSingle(Me.MaxTorqueDisplay)
    End Function

#End Region

#Region "blower curve lines"

    ''' <summary>
    ''' Each enabled point gives c = torque / speed², and the smallest and largest c become two
    ''' curves, torque = c·speed², that bound the points. For example, 40% at 800 rpm gives 6.25e-5.
    ''' </summary>
    Private Sub AddBlowerCurveLines(Optional ByVal visible As Boolean = False)

        'if exists previously, delete kvp 
        RemoveBlowerCurveLines()

        Dim minTorque As Double
        Dim maxTorque As Double

        'if no pts, don't draw polynomial (should throw argumentoutofrangeexception in flat line builder)
        If Me.AirflowPoints Is Nothing OrElse Me.AirflowPoints.Count = 0 Then
            Exit Sub
        End If

        'determine the minimum and maximum blower curve lines
        For Each pt As Airflow.Point In Me.AirflowPoints.Values
            If pt.Enabled Then
                Dim tq As Double
                If Me.GraphType = GraphTypeOptions.TorqueToSpeed Then
                    tq = pt.TorquePercent
                Else
                    ' For types other than TorqueToSpeed, the percent is converted into the
                    ' current torque units first, so c is expressed in the axis units actually
                    ' plotted.
                    tq = _tqUnitConverter.Convert(pt.TorquePercent, UnitConverter.UnitOfMeasure.TorquePercent, Me.TorqueUnits)
                End If
                Dim c As Double = tq / (pt.Speed ^ 2)
                'constant := torque/speed squared; 
                If minTorque = 0 And maxTorque = 0 Then
                    minTorque = c
                    maxTorque = c
                Else
                    minTorque = Math.Min(c, minTorque)
                    maxTorque = Math.Max(c, maxTorque)
                End If
            End If
        Next

        Dim key As String
        Dim l As Line

        key = BLOWER_CURVE_NAME & "__lower"
        l = New Line(AddressOf SpecifyBlowerCurveLine, minTorque, m_BlowerCurveLineColor, Line.LineBuilderTypeOptions.ContinuousY)
        l.Visible = visible
        Me.Lines.Add(key, l)

        key = BLOWER_CURVE_NAME & "__upper"
        l = New Line(AddressOf SpecifyBlowerCurveLine, maxTorque, m_BlowerCurveLineColor, Line.LineBuilderTypeOptions.ContinuousY)
        l.Visible = visible
        Me.Lines.Add(key, l)

        m_BlowerCurvesInitialized = True

    End Sub

    Private Sub RemoveBlowerCurveLines()

        Me.Lines.Remove(BLOWER_CURVE_NAME & "__upper")
        Me.Lines.Remove(BLOWER_CURVE_NAME & "__lower")

        m_BlowerCurvesInitialized = False

    End Sub

    ''' <summary>
    ''' Unlike the other overlays, these lines are rebuilt on every call, because their coefficients
    ''' depend on the current points and graph type.
    ''' </summary>
    Private Sub SetBlowerCurveLines(ByVal visible As Boolean)

        If Me.GraphType <> GraphTypeOptions.ActTorqueToSpeed And Me.GraphType <> GraphTypeOptions.TorqueToSpeed Then
            visible = False
        End If

        'remove from lines collection in order to re-calculate
        AddBlowerCurveLines(False)

        For Each key As Object In Me.Lines.Keys
            If CStr(key).StartsWith(BLOWER_CURVE_NAME) Then
                CType(Me.Lines.Item(key), Line).Visible = visible
            End If
        Next
        tbtnBlowerCurves.Pushed = visible
    End Sub

    ''' <summary>
    ''' The builder returns x = c·y². For example, c = 6.25e-5 at y = 1200 gives 90.
    ''' </summary>
    Public Function SpecifyBlowerCurveLine(ByVal y As Single, ByVal CValue As Object) As Single
        Return Convert.ToSingle(CSng(CValue) * (y ^ 2))
    End Function

#End Region

#Region "cutback lines"

    ''' <summary>
    ''' Only the breakdown line is built, as a horizontal line at BreakdownSpeed. Without a model
    ''' nothing is added and the flag stays False, so every SetCutbackCurveLines call tries again.
    ''' </summary>
    Private Sub AddCutbackCurveLines(Optional ByVal visible As Boolean = False)

        'if exists previously, delete kvp 
        RemoveCutbackCurveLines()

        Dim l As Line

        If Me.CutbackModel IsNot Nothing Then
            Dim key As String = CUTBACK_CURVE_NAME & "__breakdown"
            l = New Line(AddressOf SpecifyCutbackBreakdownLine, Me.CutbackModel.BreakdownSpeed, m_CutbackBreakdownLineColor, Line.LineBuilderTypeOptions.ContinuousX)
            l.Visible = visible
            Me.Lines.Add(key, l)

            m_CutbackCurvesInitialized = True
        End If

    End Sub

    Private Sub RemoveCutbackCurveLines()

        ' Removal also covers the four cutback-level keys, so any line stored under those names is
        ' cleared as well.
        Me.Lines.Remove(CUTBACK_CURVE_NAME & "__breakdown")

        'remove 100 line
        Me.Lines.Remove(CUTBACK_CURVE_NAME & "__cutback100")

        'remove 75 line
        Me.Lines.Remove(CUTBACK_CURVE_NAME & "__cutback75")

        'remove 50 line
        Me.Lines.Remove(CUTBACK_CURVE_NAME & "__cutback50")

        'remove 25 line
        Me.Lines.Remove(CUTBACK_CURVE_NAME & "__cutback25")

        m_CutbackCurvesInitialized = False

    End Sub

    ''' <summary>
    ''' The cutback lines are shown only for the two torque types, even though SetToolbarState also
    ''' enables the cutback button for SpeedToPressure.
    ''' </summary>
    Private Sub SetCutbackCurveLines(ByVal visible As Boolean)

        If Me.GraphType <> GraphTypeOptions.ActTorqueToSpeed And Me.GraphType <> GraphTypeOptions.TorqueToSpeed Then
            visible = False
        End If

        If Not m_CutbackCurvesInitialized Then
            AddCutbackCurveLines()
        End If

        For Each key As Object In Me.Lines.Keys
            If CStr(key).StartsWith(CUTBACK_CURVE_NAME) Then
                CType(Me.Lines.Item(key), Line).Visible = visible
            End If
        Next
        tbtnCutback.Pushed = visible
    End Sub

    ''' <summary>
    ''' The builder returns the stored speed for every x, which draws a horizontal line.
    ''' </summary>
    Public Function SpecifyCutbackBreakdownLine(ByVal x As Single, ByVal cutbackSpeed As Object) As Single
        Return CSng(cutbackSpeed)
    End Function

    ''' <summary>
    ''' The result is -1 when no model is set. In ActTorqueToSpeed the model's percent is scaled by
    ''' MaxTorque; for example, 50 with MaxTorque 20 gives 10.
    ''' </summary>
    Public Function SpecifyCutbackTorqueCurve(ByVal y As Single, torqueLevel As Object) As Single

        Dim ret_val As Single = -1

        If Me.CutbackModel IsNot Nothing Then
            ret_val = ToSingle(Me.CutbackModel.GetCutbackTorque(CType(torqueLevel, Single), y))
        End If

        If Me.GraphType = GraphTypeOptions.ActTorqueToSpeed Then
            ret_val = Me.MaxTorque * ret_val / 100.0F
        End If

        Return ret_val

    End Function

#End Region

#Region "Toolbar Eventhandlers"

    ''' <summary>
    ''' Each overlay button flips its Show property, whose setter applies graph-type rules, sets the
    ''' button's pushed state and refreshes. Base toolbar buttons fall through with no action here.
    ''' </summary>
    Private Sub AirflowGraph_OnToolbarButtonClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles MyBase.OnToolbarButtonClicked
        If e.Button Is tbtnCfmBands Then
            Me.ShowConstantCfmBands = Not Me.ShowConstantCfmBands
        ElseIf e.Button Is tbtnMaxTorque Then
            Me.ShowMaxTorque = Not Me.ShowMaxTorque
        ElseIf e.Button Is tbtnBlowerCurves Then
            Me.ShowBlowerCurves = Not Me.ShowBlowerCurves
        ElseIf e.Button Is tbtnCutback Then
            Me.ShowCutback = Not Me.ShowCutback
        End If

    End Sub

#End Region

End Class
