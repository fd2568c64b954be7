' Models a PWM-driven variable speed motor for a UserMemory59 program. It derives the off point,
' the on point and the full-demand point from the program's PWM settings, reports the motor state
' and target demand as text, and draws the demand curve on a WinForms or WPF chart. The Math
' Functions properties are recomputed from UserMem on every read. Whether the signal is inverted
' decides which end of the 0–100 duty cycle range carries full demand. PerformAnalysis sets
' _MotorRunning, which CurrentDemand and both ConfigureGraph overloads read, so the graphs show
' the state from the latest analysis.
Imports System.Drawing
Imports ECM_Objects
Public Class Analyzer59
    Inherits Analyzer

    Private Const DemandPrecision As Integer = 0

    ''' <summary>
    ''' Indexes into the chart series lists. They only match because each ConfigureGraph clears the
    ''' list and then adds the off, on and PWM series in exactly this order.
    ''' </summary>
    Private Const OffSeries As Integer = 0
    Private Const OnSeries As Integer = 1
    Private Const PWMStateSeries As Integer = 2

    ''' <summary>
    ''' Typed backing field, so model-specific members such as ProperDemand, DemandMax and
    ''' MotorOffAtZeroDC are reachable without casting.
    ''' </summary>
    Protected _pgm As UserMemory59

    ''' <summary>
    ''' Latched motor state. PerformVSpdAnalysis changes it only when the duty cycle crosses the on
    ''' or off point, so between the two points it keeps its last value. It stays False until the
    ''' first variable speed analysis runs.
    ''' </summary>
    Private _MotorRunning As Boolean = False

#Region "Constuctor"

    Protected Friend Sub New(ByVal pgm As UserMemory59, _
                             Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, _
                             Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

    Private _series1 As DataTable = Nothing

    Public Overrides Sub Configure()
    End Sub

    ''' <summary>
    ''' Exposes the typed field through the base type. The setter uses CType, so assigning memory of
    ''' another model throws InvalidCastException.
    ''' </summary>
    Public Overrides Property UserMem() As UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As UserMemory)
            _pgm = CType(value, UserMemory59)
        End Set
    End Property

#End Region


#Region "Math Functions"
    ''' <summary>
    ''' True when the PartialWindow demand setting is below the FullOn setting. The properties below
    ''' branch on it to mirror their duty-cycle arithmetic, so that full demand sits at 0% instead
    ''' of 100%.
    ''' </summary>
    Private ReadOnly Property IsInvertedSignal() As Boolean
        Get
            If UserMem.PWMDemand(UserMemory.PWMDemandLevel.PartialWindow) < UserMem.PWMDemand(UserMemory.PWMDemandLevel.FullOn) Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Demand at the full-demand end of the scale. Inverted mode takes the FullOn setting and
    ''' normal mode takes PartialWindow, each passed through ProperDemand.
    ''' </summary>
    Private ReadOnly Property MaxDemand() As Double
        Get
            If IsInvertedSignal = True Then
                Return _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.FullOn))
            Else
                Return _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.PartialWindow))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Duty cycle at which MaxDemand applies.
    ''' </summary>
    Private ReadOnly Property MaxDutyCycle() As Double
        Get
            If IsInvertedSignal = True Then
                Return 0.0R
            Else
                Return 100.0R
            End If
        End Get
    End Property

    Private ReadOnly Property TurnOffDemand() As Double
        Get
            If IsInvertedSignal = True Then
                ' Inverted mode passes the duty-cycle/demand pairs (0, MaxDemand) and (100, 0),
                ' plus TurnOffDutyCycle, to GetIntercetion.
                Return UserMemory.GetIntercetion(0.0R, MaxDemand, 100.0R, 0, TurnOffDutyCycle)
            Else
                ' Non-inverted mode passes the pairs (0, FullOff demand) and (MaxDutyCycle,
                ' MaxDemand), with both demands taken through ProperDemand.
                Return UserMemory.GetIntercetion(0.0R, _pgm.ProperDemand(UserMem.PWMDemand(UserMemory.PWMDemandLevel.FullOff)), MaxDutyCycle, MaxDemand, TurnOffDutyCycle)
            End If
        End Get
    End Property

    Private ReadOnly Property TurnOffDutyCycle() As Double
        Get
            If IsInvertedSignal = True Then
                ' The turn-off point is on a 0–255 scale. Dividing by 255 gives a fraction, and
                ' Ceiling rounds the percent up, so 128 gives 50.2 and then 51%. In inverted mode
                ' the fraction is taken from the top, so 128 gives 49.8 and then 50%.
                Return Math.Ceiling((1.0R - UserMem.PWMTurnOffPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOffPoint / 255 * 100)
            End If
        End Get
    End Property

    Private ReadOnly Property TurnOnDemand() As Double
        Get
            ' Passes the off point and the full-demand point as the two pairs, with
            ' TurnOnDutyCycle as the duty cycle to look up.
            Return UserMemory.GetIntercetion(TurnOffDutyCycle, TurnOffDemand, MaxDutyCycle, MaxDemand, TurnOnDutyCycle)
        End Get
    End Property

    Private ReadOnly Property TurnOnDutyCycle() As Double
        Get
            If IsInvertedSignal = True Then
                ' Uses the same 0–255 to percent scaling and upward rounding as TurnOffDutyCycle.
                Return Math.Ceiling((1.0R - UserMem.PWMTurnOnPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOnPoint / 255 * 100)
            End If
        End Get
    End Property

    Private ReadOnly Property CurrentDemand() As Double
        Get
            ' Returns zero whenever the latched state is stopped, even if PWMState lies on the
            ' demand line. Otherwise it returns the linear target at the present duty cycle.
            If _MotorRunning = False Then Return 0
            Return TargetDemandAtDutyCycle(PWMState)
        End Get
    End Property
#End Region 'Math Functions

#Region "PerformAnalysis"

    Public Overrides Sub PerformAnalysis()
        ' Both builders are replaced on every call, so text from an earlier analysis never carries
        ' over.
        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If

        AppendUserMemInfo(_sbSummary)
        _sbSummary.Append(UserMem.GetMotorInfo)

        ' The summary is filled before the power check, so with power off the motor info still
        ' appears while the analysis text stops here.
        If PowerOn = False Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If


        ' Variable speed is checked first, so when both modes are configured only the variable
        ' speed analysis runs.
        If IsVSpdConfigured = True Then
            PerformVSpdAnalysis()
            Exit Sub
        End If

        If IsTStatConfigured = True Then
            _sbAnalysis.AppendLine("Thermostat Mode")
            Exit Sub
        End If


        _sbAnalysis.AppendLine("Not configured to operate in Variable Speed Mode.")
    End Sub

    Private Sub PerformVSpdAnalysis()
        ' A program that stops the motor at 0% forces the stopped state at exactly zero duty
        ' cycle, ahead of the hysteresis below.
        If CType(UserMem, UserMemory59).MotorOffAtZeroDC = True And PWMState = 0.0R Then
            _MotorRunning = False
        Else
            ' The on and off thresholds differ, and between them neither branch fires, so
            ' _MotorRunning keeps its value from the previous call. In inverted mode lower duty
            ' cycles mean more demand, so the comparisons flip.
            If IsInvertedSignal = True Then
                If PWMState <= TurnOnDutyCycle Then
                    _MotorRunning = True
                ElseIf PWMState > TurnOffDutyCycle Then
                    _MotorRunning = False
                End If
            Else
                ' With on at 26% and off at 21%, a PWMState of 23 leaves the motor as it was, 26
                ' starts it and 20 stops it.
                If PWMState >= TurnOnDutyCycle Then
                    _MotorRunning = True
                ElseIf PWMState < TurnOffDutyCycle Then
                    _MotorRunning = False
                End If
            End If
        End If

        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _MotorRunning = True Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        Dim units As String = ""
        Dim regMode As String = ""
        ' Any other regulation mode leaves both strings empty, so the lines below print without a
        ' mode name or units.
        If UserMem.RegMode = UserMemory.RegulationMode.Airflow Then
            regMode = "Airflow"
            units = "ft^3/min"
        ElseIf UserMem.RegMode = UserMemory.RegulationMode.Torque Then
            regMode = "Torque"
            units = "oz-ft"
        End If
        ' Demand is rounded to whole units and the duty cycle to one decimal.
        _sbAnalysis.AppendLine("Target " & regMode & ": " & CurrentDemand.ToString("F0") & " " & units & " at " & PWMState.ToString("F1") & " Duty Cycle")

        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOffDemand, units, TurnOffDutyCycle))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOnDemand, units, TurnOnDutyCycle))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", MaxDemand, units))
    End Sub

#End Region 'PerformAnalysis

#Region "Win.Graphing.C1.Chart"
    ''' <summary>
    ''' Builds an area chart of demand against duty cycle. It shows a filled off band between the
    ''' off and on points, a filled on band out to full demand, and a red line at the present PWM
    ''' state.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)
        MyBase.ConfigureGraph(graph)
        With AnalysisGraph
            .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = False
            .TitleVisible = False
            .Use3D = False
            .ChartArea.AxisX.Visible = True
            .ChartArea.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"

            .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Inside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Inside

            If UserMem.RegMode = UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
            .ToolTip.Enabled = True
        End With

        With AnalysisGraph.ChartArea

            ' set the X Axis to show readable labels for always-numeric X values
            ' using ValueLabels collection 
            .AxisX.ValueLabels.Clear()
            .AxisX.AnnoVerticalText = True
            .AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
            ' The off and on points get named labels. Any decade label within 5% of either is
            ' dropped, so with off at 21 and on at 26 the 20 and 30 labels go but 10 stays.
            .AxisX.ValueLabels.Add(TurnOffDutyCycle, "OFF")
            .AxisX.ValueLabels.Add(TurnOnDutyCycle, "ON")
            For i As Integer = 0 To 100 Step 10
                If Math.Abs(i - TurnOffDutyCycle) > 5 AndAlso Math.Abs(i - TurnOnDutyCycle) > 5 Then
                    .AxisX.ValueLabels.Add(i, i.ToString)
                End If
            Next

            ' The Y axis is fixed at the model's DemandMax rather than following the data.
            .AxisY.Max = CType(UserMem, UserMemory59).DemandMax
            .AxisY.Min = 0.0R
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.UnitMajor = 10.0R
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.UnitMinor = 5
            .AxisY.Origin = 0.0R
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Inside
            .AxisX.Origin = 0.0R
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        ' The list is cleared before the power check, so with power off the chart shows axes only
        ' and no stale series.
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()

        If PowerOn = False Then Exit Sub


        Dim seriesOff As PointF()
        Dim seriesOn As PointF()
        ' Each series traces four corners from the axis up to the curve and back down, which the
        ' area chart fills as a band. In non-inverted mode, off spans the off to on duty cycles
        ' and on spans the on duty cycle to 100.
        If IsInvertedSignal = False Then
            seriesOff = New PointF() {New PointF(Convert.ToSingle(TurnOffDutyCycle), 0.0F), New PointF(Convert.ToSingle(TurnOffDutyCycle), Convert.ToSingle(TurnOffDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F)}
            seriesOn = New PointF() {New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F), New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)), New PointF(CSng(MaxDutyCycle), Convert.ToSingle(MaxDemand)), New PointF(CSng(MaxDutyCycle), 0.0F)}
        Else
            seriesOff = New PointF() {New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F), New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)), New PointF(Convert.ToSingle(TurnOffDutyCycle), Convert.ToSingle(TurnOffDemand)), New PointF(Convert.ToSingle(TurnOffDutyCycle), 0.0F)}
            ' In inverted mode the on band runs from the left edge to the on point. When the motor
            ' stops at 0%, the band starts at 1 so zero duty cycle is left unfilled.
            If CType(UserMem, UserMemory59).MotorOffAtZeroDC = False Then
                seriesOn = New PointF() {New PointF(0, 0.0F), New PointF(0, Convert.ToSingle(MaxDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F)}
            Else
                seriesOn = New PointF() {New PointF(1, 0.0F), New PointF(1, Convert.ToSingle(MaxDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)), New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F)}
            End If
        End If


        Dim seriesData2 As New C1.Win.C1Chart.ChartDataSeries
        Dim seriesData3 As New C1.Win.C1Chart.ChartDataSeries
        seriesData2.PointData.CopyDataIn(seriesOff)
        seriesData3.PointData.CopyDataIn(seriesOn)

        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(seriesData2)
        ' Indexing by constant relies on the Add order: off at 0, on at 1, PWM at 2.
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.Color1 = Drawing.Color.SteelBlue
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid ' Off
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).Label = "Off"

        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(seriesData3)
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.Color1 = Drawing.Color.RoyalBlue
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid ' On
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).Label = "On"

        ' PWM State
        Dim seriesData4 As New C1.Win.C1Chart.ChartDataSeries
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(seriesData4)
        With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
            .Label = "Current PWM"
            .FillStyle.Color1 = Drawing.Color.Red
            .FillStyle.OutlineColor = Drawing.Color.Red
            .FillStyle.OutlineThickness = 3
            ' Two points at the same X draw a vertical marker from the axis up to CurrentDemand.
            ' When the motor is stopped, CurrentDemand is 0 and the marker shrinks to a point.
            .PointData.Length = 2
            .X(0) = PWMState
            .Y(0) = 0.0R
            .X(1) = PWMState
            .Y(1) = CurrentDemand
        End With

    End Sub

#End Region 'Win.Graphing.C1.Chart


#Region "WPF.Graphing.C1.Chart"
    ''' <summary>
    ''' WPF counterpart of the WinForms chart. It uses the same point sets, bound through
    ''' ItemsSource lists and drawn as lines, with symbol colors set in place of fills.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)
        With WPFGraph
            .ChartType = C1.WPF.C1Chart.ChartType.Line
            .ControlPanelVisible = False
            .TitleVisible = False
            .ChartView.AxisX.Visible = True
            .ChartView.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .ChartView.AxisY.AnnoPosition = C1.WPF.C1Chart.AnnoPosition.Near

            If UserMem.RegMode = UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
        End With

        With WPFGraph.ChartView
            .AxisX.AnnoAngle = 90

            .AxisY.Max = CType(UserMem, UserMemory59).DemandMax
            .AxisY.Min = 0.0R
            ' Unlike the WinForms chart, the 10 and 5 major and minor units go on the Y axis, and
            ' the X axis gets no named OFF and ON labels.
            .AxisY.MajorUnit = 10.0R
            .AxisY.MinorUnit = 5
            .AxisY.Origin = 0.0R
            .AxisX.Origin = 0.0R
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        ' The data is cleared before the power check, so power off leaves an empty plot.
        WPFGraph.ChartData.Children.Clear()

        If PowerOn = False Then Exit Sub

        'Add the On/Off Points
        Dim seriesPointsOff As List(Of System.Drawing.PointF) = New List(Of System.Drawing.PointF)
        Dim seriesPointsOn As List(Of System.Drawing.PointF) = New List(Of System.Drawing.PointF)
        If IsInvertedSignal = False Then
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOffDutyCycle), 0.0F))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOffDutyCycle), Convert.ToSingle(TurnOffDemand)))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F))

            seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F))
            seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)))
            seriesPointsOn.Add(New PointF(CSng(MaxDutyCycle), Convert.ToSingle(MaxDemand)))
            seriesPointsOn.Add(New PointF(CSng(MaxDutyCycle), 0.0F))
        Else
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOffDutyCycle), Convert.ToSingle(TurnOffDemand)))
            seriesPointsOff.Add(New PointF(Convert.ToSingle(TurnOffDutyCycle), 0.0F))

            ' Uses the same 1% start as the WinForms chart when the motor stops at zero duty
            ' cycle.
            If CType(UserMem, UserMemory59).MotorOffAtZeroDC = False Then
                seriesPointsOn.Add(New PointF(0, 0.0F))
                seriesPointsOn.Add(New PointF(0, Convert.ToSingle(MaxDemand)))
                seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)))
                seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F))
            Else
                seriesPointsOn.Add(New PointF(1, 0.0F))
                seriesPointsOn.Add(New PointF(1, Convert.ToSingle(MaxDemand)))
                seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), Convert.ToSingle(TurnOnDemand)))
                seriesPointsOn.Add(New PointF(Convert.ToSingle(TurnOnDutyCycle), 0.0F))
            End If
        End If

        Dim seriesDataOff As New C1.WPF.C1Chart.XYDataSeries
        Dim seriesDataOn As New C1.WPF.C1Chart.XYDataSeries
        seriesDataOff.ItemsSource = seriesPointsOff
        seriesDataOn.ItemsSource = seriesPointsOn

        WPFGraph.ChartData.Children.Add(seriesDataOff)
        ' Children are indexed by the same constants, which line up only because off, on and PWM
        ' are added in that order after the clear.
        WPFGraph.ChartData.Children(OffSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.SteelBlue)
        WPFGraph.ChartData.Children(OffSeries).Label = "Off"

        WPFGraph.ChartData.Children.Add(seriesDataOn)
        WPFGraph.ChartData.Children(OnSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.RoyalBlue)
        WPFGraph.ChartData.Children(OnSeries).Label = "On"

        ' PWM State
        Dim seriesDataPWM As New C1.WPF.C1Chart.XYDataSeries
        WPFGraph.ChartData.Children.Add(seriesDataPWM)
        With WPFGraph.ChartData.Children(PWMStateSeries)
            .Label = "Current PWM"
            .SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
            .SymbolStroke = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
            .SymbolStrokeThickness = 3

            ' Vertical marker at PWMState, from 0 up to CurrentDemand.
            Dim seriesPoints As New List(Of System.Drawing.PointF)
            seriesPoints.Add(New PointF(CSng(PWMState), 0.0F))
            seriesPoints.Add(New PointF(CSng(PWMState), CSng(CurrentDemand)))
            .ItemsSource = seriesPoints
        End With

    End Sub

#End Region 'WPF.Graphing.C1.Chart

    ''' <summary>
    ''' Evaluates the straight line through (TurnOffDutyCycle, TurnOffDemand) and (MaxDutyCycle,
    ''' MaxDemand) at dutyCycle and rounds to a whole unit. With off at 20% and 400, and full at
    ''' 100% and 1200: m = 800/80 = 10 and b = 400 − 200 = 200, so 50% gives 700. In inverted mode
    ''' MaxDutyCycle is 0, so the slope turns negative when MaxDemand exceeds TurnOffDemand.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double
        Dim m As Double = (MaxDemand - TurnOffDemand) / (MaxDutyCycle - TurnOffDutyCycle)
        Dim b As Double = TurnOffDemand - m * TurnOffDutyCycle
        Return Math.Round(m * dutyCycle + b, 0)
    End Function

End Class
