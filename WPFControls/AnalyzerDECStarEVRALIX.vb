' Models how a variable-speed motor's PWM duty cycle maps to an airflow or torque demand, using
' settings read from user memory. It reports the motor state and the off, on and full-demand
' points as text, and draws the same curve on either a WinForms or a WPF chart. The on and off
' points are 0–255 settings scaled to whole percents, and their demands are placed on straight
' lines toward MaxDemand. An inverted signal mirrors every duty-cycle reading. PerformAnalysis
' must run before either ConfigureGraph, because only it sets _MotorRunning, and the red
' current-PWM marker reads that through CurrentDemand.
Imports System.Drawing
Imports System.Text
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Objects.UserMemory5P0

Public Class AnalyzerDECStarEVRALIX
    Inherits Analyzer
    Private Const DemandPrecision As Integer = 0
    ''' <summary>
    ''' These are indexes into the chart's series list. They hold only because each ConfigureGraph
    ''' clears the list and then adds the off, on and current-PWM series in exactly this order.
    ''' </summary>
    Private Const OffSeries As Integer = 0
    Private Const OnSeries As Integer = 1
    Private Const PWMStateSeries As Integer = 2
    ''' <summary>
    ''' Typed storage behind UserMem, shadowing the base field so the getter returns this model's
    ''' memory. The setter assigns a base-typed value into it, so anything set must be a
    ''' UserMemoryDECStarEVRALIX.
    ''' </summary>
    Protected Shadows _pgm As UserMemoryDECStarEVRALIX
    Overrides Property UserMem As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(value As ECM_Objects.UserMemory)
            _pgm = value
        End Set
    End Property

    ''' <summary>
    ''' The signal counts as inverted only when the raw OffAtInvertedMaxDemand value is strictly
    ''' below OnAtMaxDemand; equal values count as normal. Inversion puts maximum demand at 0% duty
    ''' instead of 100%.
    ''' </summary>
    Private ReadOnly Property IsInvertedSignal As Boolean
        Get
            Dim result = False
            If UserMem.PWMDemand(PWMDemandLevel.OffAtInvertedMaxDemand) < UserMem.PWMDemand(PWMDemandLevel.OnAtMaxDemand) Then
                result = True
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Both branches take the larger of the two raw PWMDemand values and convert it with
    ''' ProperDemand. When inverted, Off is below On, so On is taken; otherwise Off is at least On,
    ''' so Off is taken.
    ''' </summary>
    Private ReadOnly Property MaxDemand As Double
        Get
            If IsInvertedSignal Then
                Return DirectCast(UserMem, UserMemoryDECStarEVRALIX).ProperDemand(UserMem.PWMDemand(PWMDemandLevel.OnAtMaxDemand))
            Else
                Return DirectCast(UserMem, UserMemoryDECStarEVRALIX).ProperDemand(UserMem.PWMDemand(PWMDemandLevel.OffAtInvertedMaxDemand))
            End If
        End Get
    End Property

    ''' <summary>
    ''' The duty cycle at which MaxDemand is reached. It also forms the far edge of the "On" area in
    ''' both graphs.
    ''' </summary>
    Private ReadOnly Property MaxDutyCycle As Double
        Get
            If IsInvertedSignal Then
                Return 0
            Else
                Return 100
            End If
        End Get
    End Property

    ''' <summary>
    ''' For an inverted signal, GetIntercetion gets the pairs (0, MaxDemand) and (100, 0) plus the
    ''' turn-off duty cycle. For a normal signal, it gets (0, demand of OnAtMaxDemand) and
    ''' (MaxDutyCycle, MaxDemand). TurnOnDemand and TargetDemandAtDutyCycle both build on this
    ''' value.
    ''' </summary>
    Private ReadOnly Property TurnOffDemand As Double
        Get
            If IsInvertedSignal Then
                Return (GetIntercetion(0, MaxDemand, 100, 0, TurnOffDutyCycle))

            Else
                Return (GetIntercetion(0, DirectCast(UserMem, UserMemoryDECStarEVRALIX).ProperDemand(UserMem.PWMDemand(PWMDemandLevel.OnAtMaxDemand)), MaxDutyCycle, MaxDemand, TurnOffDutyCycle))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Scales the 0–255 turn-off point to a whole percent, rounding up; an inverted signal mirrors
    ''' it. For example, point 128 gives 128/255*100 = 50.2, so the ceiling is 51; inverted, (1 −
    ''' 0.502)*100 = 49.8 gives 50.
    ''' </summary>
    Private ReadOnly Property TurnOffDutyCycle As Double
        Get
            If IsInvertedSignal Then
                Return Math.Ceiling((1 - UserMem.PWMTurnOffPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOffPoint / 255 * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks up the turn-on duty cycle between the off point (TurnOffDutyCycle, TurnOffDemand) and
    ''' the full point (MaxDutyCycle, MaxDemand). The on point therefore lies on the same line that
    ''' TargetDemandAtDutyCycle evaluates.
    ''' </summary>
    Private ReadOnly Property TurnOnDemand As Double
        Get
            Return GetIntercetion(TurnOffDutyCycle, TurnOffDemand, MaxDutyCycle, MaxDemand, TurnOnDutyCycle)
        End Get
    End Property

    ''' <summary>
    ''' Applies the same scaling, mirroring and rounding up as TurnOffDutyCycle, but to
    ''' PWMTurnOnPoint.
    ''' </summary>
    Private ReadOnly Property TurnOnDutyCycle As Double
        Get
            If IsInvertedSignal Then
                Return Math.Ceiling((1 - UserMem.PWMTurnOnPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOnPoint / 255 * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Keeps its value between PerformVSpdAnalysis calls, which change it only when the duty cycle
    ''' is outside the band between the on and off points. It starts as stopped.
    ''' </summary>
    Private _MotorRunning As Boolean = False

    Private _series1 As DataTable = Nothing
    ''' <summary>
    ''' Reads _MotorRunning, so it reflects the last PerformVSpdAnalysis. A graph built before any
    ''' analysis draws the marker at zero height.
    ''' </summary>
    Private ReadOnly Property CurrentDemand As Double
        Get
            If Not _MotorRunning Then
                Return 0.0
            Else
                Return TargetDemandAtDutyCycle(PWMState)
            End If
        End Get
    End Property


    Protected Friend Sub New(pgm As UserMemoryDECStarEVRALIX, Optional appInfo As ECM_Application_Info = Nothing, Optional pgmInfo As ECM_Model_Info = Nothing)
        MyBase.New(pgm, appInfo, pgmInfo)
    End Sub

    Public Overrides Sub Configure()
    End Sub



    ''' <summary>
    ''' Rebuilds both text buffers from scratch on each call. The checks run in order: missing
    ''' memory, then power, then mode. The summary is filled before the power check, so motor info
    ''' appears even when power is off.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()
        _sbSummary = New StringBuilder
        _sbAnalysis = New StringBuilder

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        End If

        AppendUserMemInfo(_sbSummary)

        _sbSummary.Append(UserMem.GetMotorInfo)

        If Not PowerOn Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        ' Variable speed wins when both modes report configured. Only this branch updates
        ' _MotorRunning; the thermostat and unconfigured paths leave the previous state.
        If IsVSpdConfigured Then
            PerformVSpdAnalysis()
        ElseIf IsTStatConfigured Then
            _sbAnalysis.AppendLine("Thermostat Mode")
        Else
            _sbAnalysis.AppendLine("Not configured to operate in Variable Speed Mode.")
        End If
    End Sub

    Private Sub PerformVSpdAnalysis()

        ' VB's And does not short-circuit, so both sides are evaluated. When the memory stops the
        ' motor at zero duty, exactly 0% forces it stopped regardless of the thresholds.
        If DirectCast(UserMem, UserMemory5P0).MotorOffAtZeroDC And PWMState = 0 Then
            _MotorRunning = False
        Else
            ' Between the two thresholds neither branch fires, so the previous state holds. For a
            ' normal signal with on at 30% and off at 20%, at 25% a running motor keeps running
            ' and a stopped one stays stopped; 30% or more starts it, and below 20% stops it.
            ' Inverted signals test the opposite directions, because demand rises as duty falls.
            If IsInvertedSignal Then
                If PWMState <= TurnOnDutyCycle Then
                    _MotorRunning = True
                ElseIf PWMState > TurnOffDutyCycle Then
                    _MotorRunning = False
                End If
            Else
                If PWMState >= TurnOnDutyCycle Then
                    _MotorRunning = True
                ElseIf PWMState < TurnOffDutyCycle Then
                    _MotorRunning = False
                End If
            End If
        End If

        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _MotorRunning Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        ' A regulation mode other than airflow or torque leaves both the label and the units empty
        ' in the lines below.
        Dim units As String = ""
        Dim regType As String = ""
        If UserMem.RegMode = RegulationMode.Airflow Then
            regType = "Airflow"
            units = "ft^3/min"
        ElseIf UserMem.RegMode = RegulationMode.Torque Then
            regType = "Torque"
            units = "oz-ft"
        End If

        _sbAnalysis.AppendLine("Target " & regType & ": " & CurrentDemand.ToString("F0") & " " & units & " at " & PWMState.ToString("F1") & " Duty Cycle")
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOffDemand, units, TurnOffDutyCycle))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", TurnOnDemand, units, TurnOnDutyCycle))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", MaxDemand, units))
    End Sub


    ''' <summary>
    ''' Rebuilds the WinForms chart: axis setup, then custom X labels, then three filled series. The
    ''' marker height comes from the last PerformAnalysis.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(graph As Controls_Configuration.Ctl_Chart_2D)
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
            .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
            .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside

            If UserMem.RegMode = RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If

            .ToolTip.Enabled = True
        End With

        With AnalysisGraph.ChartArea
            Dim dutyCycle As Integer

            .AxisX.ValueLabels.Clear()
            .AxisX.AnnoVerticalText = True


            .AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

            .AxisX.ValueLabels.Add(Me.TurnOffDutyCycle, "OFF")
            .AxisX.ValueLabels.Add(Me.TurnOnDutyCycle, "ON")


            ' Skips any 10% grid label within 5 points of the OFF or ON label so texts do not
            ' overlap. With off at 20 and on at 26, labels 20 and 30 are dropped (0 and 4 away)
            ' while 10 and 40 are kept. A tick exactly 5 away is also dropped, since the test is
            ' strictly greater.
            For dutyCycle = 0 To 100 Step 10
                If (Math.Abs(dutyCycle - Me.TurnOffDutyCycle) > 5 AndAlso Math.Abs(dutyCycle - Me.TurnOnDutyCycle) > 5) Then
                    .AxisX.ValueLabels.Add(dutyCycle, dutyCycle.ToString())
                End If
            Next

            'the labels can be anything I want them to be


            .AxisY.Max = CDbl(DirectCast(UserMem, UserMemory5P0).DemandMax)
            ' The Y range runs from zero to DemandMax, which requires the memory to be a
            ' UserMemory5P0.
            .AxisY.Min = 0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 10
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMinor = 5
            .AxisY.Origin = 0
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With

        ' Clearing first makes indexes 0, 1 and 2 match the order of the Adds below.
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()

        ' With power off, no series are added and the chart stays empty.
        If PowerOn Then
            Dim signal1 As PointF()
            Dim signal2 As PointF()

            ' Each array outlines a closed area: up a vertical edge, along the demand line, then
            ' back down to zero. On a normal signal, the Off area spans from the off duty cycle to
            ' the on duty cycle, and the On area spans from the on duty cycle to 100%.
            If Not IsInvertedSignal Then
                signal1 = New PointF() {New PointF(CSng(TurnOffDutyCycle), 0), New PointF(CSng(TurnOffDutyCycle), CSng(TurnOffDemand)), New PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)), New PointF(CSng(TurnOnDutyCycle), 0)}
                signal2 = New PointF() {New PointF(CSng(TurnOnDutyCycle), 0), New PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)), New PointF(CSng(MaxDutyCycle), CSng(MaxDemand)), New PointF(CSng(MaxDutyCycle), 0)}
            Else
                ' Inverted signals mirror the areas. The Off area spans from the on duty cycle to
                ' the off duty cycle, and the On area runs from the left edge at MaxDemand down
                ' the line to the on point.
                signal1 = New PointF() {New PointF(CSng(TurnOnDutyCycle), 0), New PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)), New PointF(CSng(TurnOffDutyCycle), CSng(TurnOffDemand)), New PointF(CSng(TurnOffDutyCycle), 0)}
                ' When zero duty stops the motor, the On area starts at 1% instead of 0%, so 0% is
                ' left unfilled.
                If Not DirectCast(UserMem, UserMemory5P0).MotorOffAtZeroDC Then
                    signal2 = New PointF() {New PointF(CSng(0), CSng(0)), New PointF(CSng(0), CSng(MaxDemand)), New PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)), New PointF(CSng(TurnOnDutyCycle), CSng(0))}
                Else
                    signal2 = New PointF() {New PointF(CSng(1), CSng(0)), New PointF(CSng(1), CSng(MaxDemand)), New PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)), New PointF(CSng(TurnOnDutyCycle), CSng(0))}
                End If
            End If
            Dim s1 As New C1.Win.C1Chart.ChartDataSeries
            Dim s2 As New C1.Win.C1Chart.ChartDataSeries
            s1.PointData.CopyDataIn(signal1)
            s2.PointData.CopyDataIn(signal2)

            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s1)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.Color1 = Drawing.Color.SteelBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).Label = "Off"


            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s2)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.Color1 = Drawing.Color.RoyalBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).Label = "On"

            Dim s3 As New C1.Win.C1Chart.ChartDataSeries
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(s3)

            ' Draws a red two-point vertical line at the current duty cycle, from zero up to
            ' CurrentDemand; it is flat at zero when the motor is stopped.
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
                .Label = "Current PWM"

                .FillStyle.Color1 = Drawing.Color.Red
                .FillStyle.OutlineColor = Drawing.Color.Red
                .FillStyle.OutlineThickness = 3
                .PointData.Length = 2
                .X(0) = PWMState
                .Y(0) = 0.0
                .X(1) = PWMState
                .Y(1) = CurrentDemand
            End With
        End If
    End Sub


    ''' <summary>
    ''' WPF version of the graph, with the same area outlines built as point lists. It rotates the X
    ''' labels 90 degrees and adds no custom OFF/ON labels.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(graph As WPF_Graphing.AnalysisGraph)
        MyBase.ConfigureGraph(graph)
        With WPFGraph
            .ChartType = C1.WPF.C1Chart.ChartType.Area
            .ControlPanelVisible = False
            .TitleVisible = False
            .ChartView.AxisX.Visible = True
            .ChartView.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .ChartView.AxisY.AnnoPosition = C1.WPF.C1Chart.AnnoPosition.Near

            If UserMem.RegMode = RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf UserMem.RegMode = RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If

        End With
        With WPFGraph.ChartView
            .AxisX.AnnoAngle = 90
            .AxisY.Max = CDbl(DirectCast(UserMem, UserMemory5P0).DemandMax)
            .AxisY.Min = 0
            .AxisY.MajorUnit = 10
            .AxisY.MinorUnit = 5
            .AxisY.Origin = 0
            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With
        ' Clearing the children keeps OffSeries, OnSeries and PWMStateSeries aligned with the Add
        ' order below.
        WPFGraph.ChartData.Children.Clear()
        If PowerOn Then
            Dim signalData1 As New List(Of System.Drawing.PointF)
            Dim signalData2 As New List(Of System.Drawing.PointF)
            If Not IsInvertedSignal Then
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOffDutyCycle), CSng(0)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOffDutyCycle), CSng(TurnOffDemand)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(0)))
                signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(0)))
                signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)))
                signalData2.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), CSng(MaxDemand)))
                signalData2.Add(New System.Drawing.PointF(CSng(MaxDutyCycle), CSng(0)))
            Else
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(0)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOffDutyCycle), CSng(TurnOffDemand)))
                signalData1.Add(New System.Drawing.PointF(CSng(TurnOffDutyCycle), CSng(0)))

                ' Same 1% start as the WinForms chart when zero duty stops the motor.
                If Not DirectCast(UserMem, UserMemory5P0).MotorOffAtZeroDC Then
                    signalData2.Add(New System.Drawing.PointF(CSng(0), CSng(0)))
                    signalData2.Add(New System.Drawing.PointF(CSng(0), CSng(MaxDemand)))
                    signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)))
                    signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(0)))
                Else
                    signalData2.Add(New System.Drawing.PointF(CSng(1), CSng(0)))
                    signalData2.Add(New System.Drawing.PointF(CSng(1), CSng(MaxDemand)))
                    signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(TurnOnDemand)))
                    signalData2.Add(New System.Drawing.PointF(CSng(TurnOnDutyCycle), CSng(0)))
                End If
            End If
            Dim s1 As New C1.WPF.C1Chart.XYDataSeries
            Dim s2 As New C1.WPF.C1Chart.XYDataSeries
            s1.ItemsSource = signalData1
            s2.ItemsSource = signalData2
            WPFGraph.ChartData.Children.Add(s1)
            WPFGraph.ChartData.Children(OffSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.SteelBlue)
            WPFGraph.ChartData.Children(OffSeries).Label = "Off"
            WPFGraph.ChartData.Children.Add(s2)
            WPFGraph.ChartData.Children(OnSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.RoyalBlue)
            WPFGraph.ChartData.Children(OnSeries).Label = "On"
            Dim s3 As New C1.WPF.C1Chart.XYDataSeries
            WPFGraph.ChartData.Children.Add(s3)
            With WPFGraph.ChartData.Children(PWMStateSeries)
                .Label = "Current PWM"
                .SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStroke = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStrokeThickness = 3
                Dim data As New List(Of System.Drawing.PointF)
                data.Add(New System.Drawing.PointF(CSng(PWMState), CSng(0)))
                data.Add(New System.Drawing.PointF(CSng(PWMState), CSng(CurrentDemand)))
                .ItemsSource = data
            End With
        End If
    End Sub


    ''' <summary>
    ''' Returns the demand on the straight line through the off point and the full point, rounded to
    ''' a whole number. For example, with off at 20% and demand 200, and full at 100% and demand
    ''' 1000: m = 800/80 = 10 and B = 200 − 10·20 = 0, so 50% gives 500. Duty cycles outside that
    ''' span are extrapolated along the same line. If TurnOffDutyCycle equals MaxDutyCycle, the
    ''' Double division gives Infinity or NaN rather than an exception.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(dutyCycle As Double) As Double
        Dim m As Double
        Dim B As Double

        ' Calculate Slope (for demand to duty cycle
        m = (MaxDemand - TurnOffDemand) / (MaxDutyCycle - TurnOffDutyCycle)
        ' y1 = M x1 + B
        ' ==> y1 = (slope * x1) + B
        ' ==> b = y1 - (M x1)
        ' ==> b = y1 - (m*x1)
        B = TurnOffDemand - (m * TurnOffDutyCycle)

        'Now solve for y
        ' y   = Mx + B
        'Demand = (slope * x) + b

        Return Math.Round((m * dutyCycle) + B, 0)
    End Function
End Class
