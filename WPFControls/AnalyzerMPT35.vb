' Models a variable-speed motor program as a torque-versus-duty-cycle curve, then reports and
' plots where the current PWM input falls on it. The turn-off and turn-on duty cycles come from
' stored 0–255 points. The demands come from the program's min and max PWM demand levels, and
' TargetDemandAtDutyCycle gives torque along the line from the off point to full on.
' PerformAnalysis writes the text summaries and updates the running flag with on/off hysteresis.
' The two ConfigureGraph overloads, for WinForms and WPF charts, draw an off band, an on band and
' a marker at the current duty cycle. CurrentDemand reads the running flag, so PerformAnalysis
' should run before a graph is built for the marker to reflect the latest state.
Imports System.Drawing

Public Class AnalyzerMPT35 : Inherits Analyzer

#Region "   Class Variables and Properties"

    Private Const DemandPrecision As Integer = 0   'Used to avoid displaying excessive precision

    ''' <summary>
    ''' These indices match the order in which both graph methods add series to a freshly cleared
    ''' list, so Item(OffSeries), Item(OnSeries) and Item(PWMStateSeries) address the series just
    ''' added.
    ''' </summary>
    Private Const OffSeries As Integer = 0         'C1 Chart Series index for Off Point Data
    Private Const OnSeries As Integer = 1          'C1 Chart Series index for On Point Data 
    Private Const PWMStateSeries As Integer = 2    'C1 Chart Series index for current PWM

    'Local Member
    Protected _pgm As ECM_Objects.UserMemory_MPT_35

    'Overloaded base instance with underlying type
    Public Overrides Property UserMem() As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As ECM_Objects.UserMemory)
            ' The setter narrows the base-typed value into the MPT-35 field. The getter returns
            ' the base type, so other members still cast UserMem to reach ProperDemand,
            ' MotorOffAtZeroDC and DemandMax.
            _pgm = value
        End Set
    End Property

    ''' <summary>
    ''' Persists between analyses: when the duty cycle lies between the off and on points,
    ''' PerformVSpdAnalysis leaves it unchanged, and power loss clears it.
    ''' </summary>
    Private _MotorRunning As Boolean = False                     'A flag to keep track of the motor state (on/off)

    Private ReadOnly Property MaxDemand() As Double
        Get
            ' The max-level PWM demand converted by ProperDemand; this is the height of the
            ' full-on point at 100% duty cycle.
            Return CType(UserMem, ECM_Objects.UserMemory_MPT_35).ProperDemand(UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Max))
        End Get
    End Property

    Private ReadOnly Property MaxDutyCycle() As Double
        Get
            Return 100     '100%
        End Get
    End Property

    Private ReadOnly Property TurnOffDemand() As Double
        Get
            ' Demand at the turn-off duty cycle, from GetIntercetion given the points (0,
            ' min-level demand) and (MaxDutyCycle, MaxDemand) with TurnOffDutyCycle as the
            ' position.
            Return ECM_Objects.UserMemory.GetIntercetion(0, _
                                                         CType(UserMem, ECM_Objects.UserMemory_MPT_35).ProperDemand(UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Min)), _
                                                         MaxDutyCycle, _
                                                         MaxDemand, _
                                                         TurnOffDutyCycle)
        End Get
    End Property

    Private ReadOnly Property TurnOffDutyCycle() As Double
        Get
            ' Scales the 0–255 stored point to percent and rounds up, e.g. 51 gives 20.0 → 20 and
            ' 64 gives 25.1 → 26.
            Return Math.Ceiling((UserMem.PWMTurnOffPoint / 255.0R) * 100)
        End Get
    End Property

    Private ReadOnly Property TurnOnDemand() As Double
        Get
            ' Uses the off point (TurnOffDutyCycle, TurnOffDemand) instead of the zero-duty point
            ' as the first end, with the full-on point as the second.
            Return ECM_Objects.UserMemory.GetIntercetion(TurnOffDutyCycle, _
                                                         TurnOffDemand, _
                                                         MaxDutyCycle, _
                                                         MaxDemand, _
                                                         TurnOnDutyCycle)
        End Get
    End Property

    Private ReadOnly Property TurnOnDutyCycle() As Double
        Get
            ' Because of the ceiling, a PWMState equal to this whole percentage already counts as
            ' on in PerformVSpdAnalysis.
            Return Math.Ceiling((UserMem.PWMTurnOnPoint / 255.0R) * 100)
        End Get
    End Property

    Private ReadOnly Property CurrentDemand() As Double
        Get
            ' A stopped motor reports zero torque, so the graph marker collapses onto the
            ' baseline.
            If _MotorRunning = False Then
                Return 0
            Else
                Return TargetDemandAtDutyCycle(PWMState)
            End If
        End Get
    End Property

#End Region


    Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemory_MPT_35, Optional appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

    Public Overrides Sub Configure()

    End Sub

    Public Overrides Sub PerformAnalysis()

        'Reset Results
        _sbSummary = New System.Text.StringBuilder
        ' Both builders are replaced on every call, so text from the previous analysis is
        ' discarded.
        _sbAnalysis = New System.Text.StringBuilder

        'Display Program Summary
        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            ' Nothing further can be computed without a program, since every duty-cycle and demand
            ' property reads UserMem.
            Exit Sub
        Else

            'PGM Info
            AppendUserMemInfo(_sbSummary)

            'Motor Info
            _sbSummary.Append(UserMem.GetMotorInfo)

        End If

        If PowerOn = False Then
            _sbAnalysis.AppendLine("Power is OFF")
            ' Losing power stops the motor.
            _MotorRunning = False
            ' Returning here skips the hysteresis update, so once power returns the motor stays
            ' stopped until PWMState reaches the turn-on point.
            Exit Sub
        End If

        PerformVSpdAnalysis()

    End Sub

    ''' <summary>
    ''' Perform Variable Speed Analysis
    ''' </summary>
    Private Sub PerformVSpdAnalysis()

        'If the DC is zero, and motor off at zero DC is selected
        If CType(UserMem, ECM_Objects.UserMemory_MPT_35).MotorOffAtZeroDC And PWMState = 0.0R Then
            ' Needed when TurnOffDutyCycle is 0: the `<` test below can then never be true, and
            ' only this branch stops the motor at zero duty cycle.
            _MotorRunning = False
        ElseIf PWMState >= TurnOnDutyCycle Then
            ' At or above the turn-on point the motor starts; this test runs before the off test.
            _MotorRunning = True
        ElseIf PWMState < TurnOffDutyCycle Then
            ' Below the turn-off point the motor stops. A value between the points (e.g. 23 with
            ' off 20 and on 26) matches no branch, so the previous state is kept.
            _MotorRunning = False

        End If

        'Show the current Mode
        _sbAnalysis.AppendLine("Variable Speed Mode")

        'Show the motor status (Running/Not Running)
        If _MotorRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        'Get the Demand & Units for the Demand Type (Current, Temperature, Torque)
        Dim demandUnits As String = ""
        Dim demandTypeName As String = ""
        ' The demand type is fixed to torque in oz-ft, matching the Y-axis title of both graphs.
        demandTypeName = "Torque"
        demandUnits = "oz-ft"

        'Show the Currently Demand at the current DC
        _sbAnalysis.AppendLine("Target " & demandTypeName & ": " & CurrentDemand.ToString("F0") & " " & demandUnits & " at " & PWMState.ToString("F1") & " Duty Cycle")

        'Display Points
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOffDemand, demandUnits, TurnOffDutyCycle))
        ' These values come from the same properties as the graph polygons, so the text and the
        ' chart agree.
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOnDemand, demandUnits, TurnOnDutyCycle))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", MaxDemand, demandUnits))


    End Sub

#Region "   Configure Graph - Win Forms "

    ''' <summary>
    ''' Construct the Analyzer Graph
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)

        'Call the base to setup common options
        MyBase.ConfigureGraph(graph)

        'Configure the Graph Type
        With AnalysisGraph
            ' An area chart fills each series polygon, which is why every point list starts and
            ' ends at zero demand.
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = False
            .TitleVisible = False
            .Use3D = False
            .ChartArea.AxisX.Visible = True
            .ChartArea.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.None
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTitle = "Torque"
            .ToolTip.Enabled = True
        End With

        'Configure the Graph Area
        With AnalysisGraph.ChartArea

            'Change Over Labels
            .AxisX.ValueLabels.Clear()
            .AxisX.AnnoVerticalText = True
            .AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            ' The OFF and ON labels sit at the computed duty cycles rather than at the decade
            ' ticks.
            .AxisX.ValueLabels.Add(TurnOffDutyCycle, "OFF")
            .AxisX.ValueLabels.Add(TurnOnDutyCycle, "ON")
            For p As Integer = 0 To 100 Step 10
                ' Decade labels within 5 points of either marker are dropped so they don't
                ' collide. For example, with off 20 and on 26, the labels 20 and 30 (|30−26| = 4)
                ' are dropped, and a gap of exactly 5 also drops a label.
                If (Math.Abs(p - TurnOffDutyCycle) > 5 AndAlso Math.Abs(p - TurnOnDutyCycle) > 5) Then
                    .AxisX.ValueLabels.Add(p, p.ToString)
                End If
            Next

            'Configure the Axis
            .AxisY.Max = CType(UserMem, ECM_Objects.UserMemory_MPT_35).DemandMax
            ' The Y scale uses DemandMax from the MPT-35 program, while the full-on point's height
            ' uses MaxDemand.
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.UnitMajor = 10
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.UnitMinor = 5
            .AxisY.Origin = 0
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = MaxDutyCycle

        End With

        'Clean Graph
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()

        'No values when Power is Off
        If PowerOn = False Then
            ' The axes and labels are already set up, so with power off the chart shows an empty
            ' frame.
            Exit Sub
        End If

        'Get Points
        Dim offValues() As PointF = {New PointF(TurnOffDutyCycle, 0), _
                                     New PointF(TurnOffDutyCycle, TurnOffDemand), _
                                     New PointF(TurnOnDutyCycle, TurnOnDemand), _
                                     New PointF(TurnOnDutyCycle, 0)}

        ' The off band runs from the turn-off to the turn-on duty cycle. The on band runs from the
        ' turn-on point up to full-on demand at 100%, and both then return to the baseline. The
        ' bands share the turn-on edge, so the two areas meet.
        Dim onValues() As PointF = {New PointF(TurnOnDutyCycle, 0), _
                                    New PointF(TurnOnDutyCycle, TurnOnDemand), _
                                    New PointF(MaxDutyCycle, MaxDemand), _
                                    New PointF(MaxDutyCycle, 0)}

        'Create Array Data and Chart Series
        Dim AV As New C1.Win.C1Chart.ChartDataSeries
        Dim CV As New C1.Win.C1Chart.ChartDataSeries

        'Add Points
        AV.PointData.CopyDataIn(offValues)
        CV.PointData.CopyDataIn(onValues)

        'Add the SEries
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(AV)
        ' Index 0 is valid because the list was cleared above and AV is the first series added.
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OffSeries).FillStyle.Color1 = Color.SteelBlue
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OffSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OffSeries).Label = "Off"
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(CV)
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OnSeries).FillStyle.Color1 = Color.RoyalBlue
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OnSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(OnSeries).Label = "On"

        'Add Symbol to current VSPD
        Dim PV As New C1.Win.C1Chart.ChartDataSeries
        ' As the third series added, PV takes index PWMStateSeries.
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(PV)

        'Series Properties
        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Item(PWMStateSeries)
            .Label = "Current PWM"
            .FillStyle.Color1 = Color.Red
            .FillStyle.OutlineColor = Color.Red
            .FillStyle.OutlineThickness = 3

            ' Two points at the same x draw a vertical bar from the baseline to the current
            ' torque; when stopped, both points sit at zero.
            .PointData.Length = 2                   '2 Points
            .X(0) = PWMState                        'The Current VSPD
            .Y(0) = 0.0R
            .X(1) = PWMState                        'The Current VSPD
            .Y(1) = CurrentDemand
        End With

    End Sub

#End Region

#Region "   Configure Graph - WPF"

    ''' <summary>
    ''' Construct the Analyzer Graph
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)

        'Call the base to setup common options
        MyBase.ConfigureGraph(graph)

        'Configure Graph Options
        With WPFGraph
            .ChartType = C1.WPF.C1Chart.ChartType.Scatter
            .ControlPanelVisible = False
            .TitleVisible = False
            .ChartView.AxisX.Visible = True
            .ChartView.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .ChartView.AxisY.AnnoPosition = C1.WPF.C1Chart.AnnoPosition.Far
            .YAxisTitle = "Torque"
        End With

        'Configure the Chart View
        With WPFGraph.ChartView
            ' A 90-degree angle turns the X annotations vertical, like AnnoVerticalText in the
            ' WinForms graph.
            .AxisX.AnnoAngle = 90.0R            'Vertical

            'Configure the Axis
            .AxisY.Max = CType(UserMem, ECM_Objects.UserMemory_MPT_35).DemandMax
            .AxisY.Min = 0
            .AxisY.MajorUnit = 10
            .AxisY.MinorUnit = 5
            .AxisY.Origin = 0
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = MaxDutyCycle
        End With


        'Clean Graph
        WPFGraph.ChartData.Children.Clear()

        'No values when Power is Off
        If PowerOn = False Then
            ' As in the WinForms graph, the axes stay configured but no series are added while
            ' power is off.
            Exit Sub
        End If

        'Get Points
        Dim offValues As New List(Of PointF)
        ' Same polygon points as the WinForms version, held in lists so they can be assigned as
        ' ItemsSource.
        offValues.Add(New PointF(TurnOffDutyCycle, 0))
        offValues.Add(New PointF(TurnOffDutyCycle, TurnOffDemand))
        offValues.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
        offValues.Add(New PointF(TurnOnDutyCycle, 0))

        Dim onValues As New List(Of PointF)
        onValues.Add(New PointF(TurnOnDutyCycle, 0))
        onValues.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
        onValues.Add(New PointF(MaxDutyCycle, MaxDemand))
        onValues.Add(New PointF(MaxDutyCycle, 0))

        'Add the ChartSeries to the chart

        'SERIES 0 - Off Region
        Dim AV As New C1.WPF.C1Chart.XYDataSeries
        AV.ItemsSource = offValues
        WPFGraph.ChartData.Children.Add(AV)
        ' Index 0 refers to AV because the children collection was cleared above and AV was added
        ' first.
        With WPFGraph.ChartData.Children.Item(OffSeries)
            .SymbolFill() = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.SteelBlue)
            .Label = "Off"
        End With

        'SERIES 1 - On Region
        Dim CV As New C1.WPF.C1Chart.XYDataSeries
        CV.ItemsSource = onValues
        WPFGraph.ChartData.Children.Add(CV)

        With WPFGraph.ChartData.Children.Item(OnSeries)
            .SymbolFill() = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.RoyalBlue)
            .Label = "On"
        End With

        'Series 2 - Current PWM
        Dim pwmSeries As New C1.WPF.C1Chart.XYDataSeries
        ' The series is added empty, then given its points through ItemsSource via index
        ' PWMStateSeries below.
        WPFGraph.ChartData.Children.Add(pwmSeries)

        'Points
        Dim pwmValues As New List(Of PointF)
        ' A vertical segment at the current duty cycle, from zero to the running torque.
        pwmValues.Add(New PointF(PWMState, 0))
        pwmValues.Add(New PointF(PWMState, CurrentDemand))

        'Series Properties
        With WPFGraph.ChartData.Children.Item(PWMStateSeries)
            .Label = "Current PWM"
            .SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
            .SymbolStroke() = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
            .SymbolStrokeThickness = 3
            'Items Source
            .ItemsSource = pwmValues
        End With

    End Sub

#End Region


#Region "   Analysis Functions "

    ''' <summary>
    ''' Evaluates the straight line through (TurnOffDutyCycle, TurnOffDemand) and (MaxDutyCycle,
    ''' MaxDemand) at dutyCycle. For example, off at 20% with demand 20 and max 100 gives m = 80/80
    ''' = 1 and intercept 0, so 50% yields 50. Inputs below the off point follow the same line.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double

        Dim m As Double = (MaxDemand - TurnOffDemand) / (MaxDutyCycle - TurnOffDutyCycle)
        Dim intercept As Double = TurnOffDemand - (m * (TurnOffDutyCycle))
        Dim vspd As Double = ((m * dutyCycle) + intercept)
        ' Math.Round with no mode rounds midpoints to even, so 42.5 gives 42 and 43.5 gives 44.
        Return Math.Round(vspd, 0)
    End Function

#End Region

End Class
