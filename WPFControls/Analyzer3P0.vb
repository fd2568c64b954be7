' Analyzes a UserMemory3P0 program's variable speed behaviour from the current PWM duty cycle,
' reporting in text whether the motor runs and what demand it targets, and charting the on and off
' regions. Turn-on and turn-off duty cycles come from the program's 0–255 turn points and are
' mirrored when the signal is inverted. Demand follows a straight line from the turn-off point to
' the full-demand point. PerformVSpdAnalysis sets a running flag with hysteresis that
' CurrentDemand reads, so PerformAnalysis should run before either ConfigureGraph overload. Each
' overload adds its off, on and current-PWM series in a fixed order that the series index
' constants depend on.
Imports WPF_Graphing
Imports System.Drawing

Public Class Analyzer3P0 : Inherits Analyzer

#Region "Constants"

    ''' <summary>
    ''' Number of decimal places TargetDemandAtDutyCycle rounds to; 0 gives whole demand units.
    ''' </summary>
    Private Const DemandPrecision As Integer = 0
    ''' <summary>
    ''' Series indices; they hold only because each ConfigureGraph clears the series list and then
    ''' adds off, on and current PWM in that order.
    ''' </summary>
    Private Const OffSeries As Integer = 0
    Private Const OnSeries As Integer = 1
    Private Const PWMStateSeries As Integer = 2

#End Region 'Constants

#Region "Fields"

    ''' <summary>
    ''' Backing field of UserMem; the constructor hands pgm to the base instead of setting it here,
    ''' so it is filled only through the UserMem setter.
    ''' </summary>
    Protected _pgm As ECM_Objects.UserMemory3P0
    ''' <summary>
    ''' Result of the last PerformVSpdAnalysis, kept between calls because a duty cycle between the
    ''' on and off points leaves it unchanged. CurrentDemand reads it, so charts show zero demand
    ''' until an analysis has marked the motor running.
    ''' </summary>
    Private _MotorRunning As Boolean = False
    Private _series1 As System.Data.DataTable = Nothing

#End Region 'Fields

#Region "Constructors"

    Protected Friend Sub New(ByVal pgm As ECM_Objects.UserMemory3P0, Optional ByVal appInfo As ECM_Objects.ECM_Application_Info = Nothing, Optional ByVal pgmInfo As ECM_Objects.ECM_Model_Info = Nothing)

        MyBase.New(pgm, appInfo, pgmInfo)

    End Sub

#End Region 'Constructors

#Region "Properties"

    ''' <summary>
    ''' The getter exposes the typed field as the base UserMemory type; the setter narrows its value
    ''' into _pgm, so it must be a UserMemory3P0.
    ''' </summary>
    Public Overrides Property UserMem() As ECM_Objects.UserMemory
        Get
            Return _pgm
        End Get
        Protected Set(ByVal value As ECM_Objects.UserMemory)
            _pgm = value
        End Set
    End Property

#End Region  'Properties

#Region "Private Properties"

    ''' <summary>
    ''' Inverted means the raw demand stored for Full_Off is below the one stored for Max, so demand
    ''' rises as duty cycle falls and full demand sits at 0%.
    ''' </summary>
    Private ReadOnly Property IsInvertedSignal() As Boolean
        Get
            Dim res As Boolean = False
            If UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Full_Off) < UserMem.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Max) Then res = True
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Takes the larger of the two raw PWMDemand values (Max when inverted, Full_Off otherwise,
    ''' including when they are equal) and converts it with ProperDemand.
    ''' </summary>
    Private ReadOnly Property MaxDemand() As Double
        Get
            If IsInvertedSignal Then
                Return _pgm.ProperDemand(_pgm.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Max))
            Else
                Return _pgm.ProperDemand(_pgm.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Full_Off))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Duty cycle where MaxDemand applies: 0% for an inverted signal, 100% otherwise.
    ''' </summary>
    Private ReadOnly Property MaxDutyCycle() As Double
        Get
            If IsInvertedSignal Then
                Return 0
            Else
                Return 100
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches pass two points and the turn-off duty cycle to GetIntercetion: inverted uses
    ''' (0, MaxDemand) and (100, 0); otherwise (0, proper demand of the Max level) and (100,
    ''' MaxDemand).
    ''' </summary>
    Private ReadOnly Property TurnOffDemand() As Double
        Get
            If IsInvertedSignal Then
                Return ECM_Objects.UserMemory.GetIntercetion(0, MaxDemand, 100, 0, Me.TurnOffDutyCycle)
            Else
                Return ECM_Objects.UserMemory.GetIntercetion(0, _pgm.ProperDemand(_pgm.PWMDemand(ECM_Objects.UserMemory.PWMDemandLevel.Max)), MaxDutyCycle, MaxDemand, Me.TurnOffDutyCycle)
            End If
        End Get
    End Property

    ''' <summary>
    ''' PWMTurnOffPoint is on a 0–255 scale and becomes a percent rounded up, mirrored when
    ''' inverted. Example: 50 gives 50/255*100 = 19.6, so 20%; inverted gives (1 - 0.196)*100 =
    ''' 80.4, so 81%.
    ''' </summary>
    Private ReadOnly Property TurnOffDutyCycle() As Double
        Get
            If IsInvertedSignal Then
                Return Math.Ceiling((1 - UserMem.PWMTurnOffPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOffPoint / 255 * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evaluated on the same segment TargetDemandAtDutyCycle uses, from the turn-off point to
    ''' (MaxDutyCycle, MaxDemand).
    ''' </summary>
    Private ReadOnly Property TurnOnDemand() As Double
        Get
            Return ECM_Objects.UserMemory.GetIntercetion(TurnOffDutyCycle, TurnOffDemand, MaxDutyCycle, MaxDemand, Me.TurnOnDutyCycle)
        End Get
    End Property

    ''' <summary>
    ''' Same 0–255 to percent conversion and rounding up as TurnOffDutyCycle, applied to
    ''' PWMTurnOnPoint.
    ''' </summary>
    Private ReadOnly Property TurnOnDutyCycle() As Double
        Get
            If IsInvertedSignal Then
                Return Math.Ceiling((1 - UserMem.PWMTurnOnPoint / 255) * 100)
            Else
                Return Math.Ceiling(UserMem.PWMTurnOnPoint / 255 * 100)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Zero whenever the motor is stopped, so the current PWM marker collapses onto the axis;
    ''' otherwise the demand on the regulation line at PWMState.
    ''' </summary>
    Private ReadOnly Property CurrentDemand() As Double
        Get
            If _MotorRunning = False Then
                Return 0
            Else
                Return TargetDemandAtDutyCycle(Me.PWMState)
            End If
        End Get
    End Property

#End Region ' Private Properties 


#Region "Methods"

    Public Overrides Sub Configure()


    End Sub

    ''' <summary>
    ''' Both builders are recreated on each call, so earlier text is dropped. The summary gets
    ''' program and motor info before the power check, so it is filled even when power is off, while
    ''' the analysis text stops at the first state that rules out variable speed operation.
    ''' </summary>
    Public Overrides Sub PerformAnalysis()

        _sbSummary = New System.Text.StringBuilder
        _sbAnalysis = New System.Text.StringBuilder

        If UserMem Is Nothing Then
            _sbSummary.AppendLine("No Program Selected")
            _sbAnalysis.AppendLine("No Program Selected")
            Exit Sub
        Else
            AppendUserMemInfo(_sbSummary)
            _sbSummary.Append(UserMem.GetMotorInfo())
        End If

        If PowerOn = False Then
            _sbAnalysis.AppendLine("Power is OFF")
            Exit Sub
        End If

        ' Only variable speed mode gets detailed analysis; thermostat and unconfigured programs
        ' end with a one-line message.
        If IsVSpdConfigured Then
            PerformVSpdAnalysis()
        ElseIf IsTStatConfigured Then
            _sbAnalysis.AppendLine("Thermostat Mode")
            Exit Sub
        Else
            _sbAnalysis.AppendLine("Not configured to operate in Variable Speed Mode.")
            Exit Sub

        End If


    End Sub

    ''' <summary>
    ''' Sets _MotorRunning before writing any text, because CurrentDemand in the Target line depends
    ''' on it.
    ''' </summary>
    Private Sub PerformVSpdAnalysis()

        ' With MotorOffAtZeroDC set, a 0% duty cycle stops the motor whatever the signal polarity.
        If (_pgm.MotorOffAtZeroDC = True And Me.PWMState = 0) Then
            _MotorRunning = False
        ElseIf IsInvertedSignal Then
            ' Inverted case: at or below the on point the motor runs, above the off point it
            ' stops, and in between the previous state is kept. Example: with on at 70% and off at
            ' 80%, a PWM of 75% keeps whatever the last analysis found.
            If Me.PWMState <= TurnOnDutyCycle Then 'On region
                _MotorRunning = True
            ElseIf Me.PWMState > TurnOffDutyCycle Then 'Off region
                _MotorRunning = False
            End If
        Else
            ' Normal polarity mirrors this: at or above the on point it runs, below the off point
            ' it stops, and in between nothing changes. For example, with off at 20% and on at
            ' 30%, 25% keeps the prior state.
            If Me.PWMState >= TurnOnDutyCycle Then 'ON
                _MotorRunning = True
            ElseIf Me.PWMState < TurnOffDutyCycle Then 'OFF
                _MotorRunning = False
            End If

        End If

        _sbAnalysis.AppendLine("Variable Speed Mode")
        If _MotorRunning = True Then
            _sbAnalysis.AppendLine("Motor Running")
        Else
            _sbAnalysis.AppendLine("Motor Stopped")
        End If

        ' Any regulation mode other than airflow or torque leaves the legend and units empty.
        Dim units As String = ""
        Dim demandLegend As String = ""

        If Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
            demandLegend = "Airflow"
            units = "ft^3/min"
        ElseIf Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
            demandLegend = "Torque"
            units = "oz-ft"
        End If

        ' Demand is printed with no decimals, duty cycle with one and no percent sign.
        _sbAnalysis.AppendLine("Target " & demandLegend & ": " & Me.CurrentDemand.ToString("F0") & " " & units & " at " & Me.PWMState.ToString("F1") & " Duty Cycle")
        _sbAnalysis.AppendLine(String.Format("Off Point: {0:F0} {1} at {2:F1}% Duty Cycle", Me.TurnOffDemand, units, Me.TurnOffDutyCycle))
        _sbAnalysis.AppendLine(String.Format("On Point: {0:F0} {1} at {2:F1}% Duty Cycle", Me.TurnOnDemand, units, Me.TurnOnDutyCycle))
        _sbAnalysis.AppendLine(String.Format("Full On Demand: {0:F0} {1}", Me.MaxDemand, units))


    End Sub

    ''' <summary>
    ''' Fills AnalysisGraph after the base call: an area chart with duty cycle 0–100 on X and demand
    ''' from 0 to DemandMax on Y, plus three series when power is on.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As Controls_Configuration.Ctl_Chart_2D)

        MyBase.ConfigureGraph(graph)

        'General Chart Formatting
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


            If Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
            .ToolTip.Enabled = True

        End With

        'Axis Setup
        With AnalysisGraph.ChartArea

            'X-Axis is in %Duty Cycle
            .AxisX.ValueLabels.Clear()
            .AxisX.AnnoVerticalText = True
            ' ValueLabels annotation shows only the labels added below: OFF and ON at the switch
            ' points, then the multiples of ten.
            .AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

            'add point and label for switch points.
            .AxisX.ValueLabels.Add(TurnOffDutyCycle, "OFF")
            .AxisX.ValueLabels.Add(TurnOnDutyCycle, "ON")

            'add points labels every 10%DC
            For i As Integer = 0 To 100 Step 10
                'Then add all the equally spaced labels at increments of 10%DC
                'but only if it is not within 5% of an added point
                If Math.Abs(i - TurnOffDutyCycle) > 5 AndAlso Math.Abs(i - TurnOnDutyCycle) > 5 Then
                    ' A tens label is skipped within 5 points of either switch point, exactly 5
                    ' included, so labels do not overlap. With off at 23% and on at 32%, 20 and 30
                    ' are dropped and 40 (8 away) is kept.
                    .AxisX.ValueLabels.Add(i, i.ToString)
                End If

            Next

            'Y-Axis is demand
            .AxisY.Max = _pgm.DemandMax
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

        'Add the Series
        AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Clear()
        ' The list is cleared first, so with power off the chart is left empty.
        If PowerOn = True Then
            Dim offSideReg() As PointF
            Dim onSideReg() As PointF
            ' Each region is a four-point polygon closed down to zero demand. For a normal signal
            ' the off region lies between the off and on points, and the on region runs from the
            ' on point to 100%.
            If Me.IsInvertedSignal = False Then
                offSideReg = {New PointF(TurnOffDutyCycle, 0), New PointF(TurnOffDutyCycle, TurnOffDemand), _
                              New PointF(TurnOnDutyCycle, TurnOnDemand), New PointF(TurnOnDutyCycle, 0)}

                onSideReg = {New PointF(TurnOnDutyCycle, 0), New PointF(TurnOnDutyCycle, TurnOnDemand), _
                             New PointF(MaxDutyCycle, MaxDemand), New PointF(MaxDutyCycle, 0)}

            Else
                ' Inverted signal: the off region spans from the on point up to the off point, and
                ' the on region from 0% to the on point.
                offSideReg = {New PointF(TurnOnDutyCycle, 0), New PointF(TurnOnDutyCycle, TurnOnDemand), _
                              New PointF(TurnOffDutyCycle, TurnOffDemand), New PointF(TurnOffDutyCycle, 0)}

                If _pgm.MotorOffAtZeroDC = False Then
                    onSideReg = {New PointF(0, 0), New PointF(0, MaxDemand), _
                                 New PointF(TurnOnDutyCycle, TurnOnDemand), New PointF(TurnOnDutyCycle, 0)}
                Else
                    ' With MotorOffAtZeroDC the on region starts at 1%, because 0% stops the
                    ' motor.
                    onSideReg = {New PointF(1, 0), New PointF(1, MaxDemand), _
                                 New PointF(TurnOnDutyCycle, TurnOnDemand), New PointF(TurnOnDutyCycle, 0)}

                End If

            End If

            'Off Region Series
            Dim _offSeries As New C1.Win.C1Chart.ChartDataSeries
            'On Region Series
            Dim _onSeries As New C1.Win.C1Chart.ChartDataSeries

            _offSeries.PointData.CopyDataIn(offSideReg)
            _onSeries.PointData.CopyDataIn(onSideReg)


            ' Styles are applied by index right after each Add, so changing the add order would
            ' style the wrong series.
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(_offSeries)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.Color1 = Color.SteelBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OffSeries).Label = "Off"

            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(_onSeries)
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.Color1 = Color.RoyalBlue
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(OnSeries).Label = "On"

            'Current State Series
            Dim _PWMStateSeries As New C1.Win.C1Chart.ChartDataSeries
            AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList.Add(_PWMStateSeries)
            With AnalysisGraph.ChartGroups.Group0.ChartData.SeriesList(PWMStateSeries)
                .Label = "Current PWM"
                .FillStyle.Color1 = Color.Red
                .FillStyle.OutlineColor = Color.Red
                .FillStyle.OutlineThickness = 3
                ' Two points at PWMState draw a vertical line from zero up to CurrentDemand.
                .PointData.Length = 2
                .X(0) = Me.PWMState
                .Y(0) = 0
                .X(1) = Me.PWMState
                .Y(1) = Me.CurrentDemand
            End With
        End If

    End Sub

    ''' <summary>
    ''' WPF counterpart with the same axes, polygons and series order, but X labels are rotated
    ''' rather than placed at the switch points, and points are supplied through ItemsSource lists.
    ''' </summary>
    Public Overrides Sub ConfigureGraph(ByVal graph As WPF_Graphing.AnalysisGraph)

        MyBase.ConfigureGraph(graph)

        With WPFGraph
            .ChartType = C1.WPF.C1Chart.ChartType.Area
            .ControlPanelVisible = False
            .TitleVisible = False
            .ChartView.AxisX.Visible = True
            .ChartView.AxisY.Visible = True
            .XAxisTitle = "Duty Cycle"
            .ChartView.AxisY.AnnoPosition = C1.WPF.C1Chart.AnnoPosition.Near
            If Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
                .YAxisTitle = "Airflow"
            ElseIf Me.UserMem.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                .YAxisTitle = "Torque"
            End If
        End With

        Dim xyplot As C1.WPF.C1Chart.ChartView = WPFGraph.ChartView
        'Axis Setup
        With xyplot

            'X-Axis is in %Duty Cycle

            .AxisX.AnnoAngle = 90

            'Y-Axis is demand
            .AxisY.Max = _pgm.DemandMax
            .AxisY.Min = 0

            .AxisY.MajorUnit = 10

            .AxisY.MinorUnit = 5

            .AxisY.Origin = 0

            .AxisX.Origin = 0
            .AxisX.Min = 0
            .AxisX.Max = 100
        End With


        ' Cleared before adding so that Children(OffSeries), Children(OnSeries) and
        ' Children(PWMStateSeries) match the constants.
        WPFGraph.ChartData.Children.Clear()
        If PowerOn = True Then

            Dim offSideReg As New List(Of PointF)
            Dim onSideReg As New List(Of PointF)

            If IsInvertedSignal = False Then
                offSideReg.Add(New PointF(TurnOffDutyCycle, 0))
                offSideReg.Add(New PointF(TurnOffDutyCycle, TurnOffDemand))
                offSideReg.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
                offSideReg.Add(New PointF(TurnOnDutyCycle, 0))

                onSideReg.Add(New PointF(TurnOnDutyCycle, 0))
                onSideReg.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
                onSideReg.Add(New PointF(MaxDutyCycle, MaxDemand))
                onSideReg.Add(New PointF(MaxDutyCycle, 0))
            Else
                offSideReg.Add(New PointF(TurnOnDutyCycle, 0))
                offSideReg.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
                offSideReg.Add(New PointF(TurnOffDutyCycle, TurnOffDemand))
                offSideReg.Add(New PointF(TurnOffDutyCycle, 0))
                If _pgm.MotorOffAtZeroDC = False Then
                    onSideReg.Add(New PointF(0, 0))
                    onSideReg.Add(New PointF(0, MaxDemand))
                    onSideReg.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
                    onSideReg.Add(New PointF(TurnOnDutyCycle, 0))
                Else
                    onSideReg.Add(New PointF(1, 0))
                    onSideReg.Add(New PointF(1, MaxDemand))
                    onSideReg.Add(New PointF(TurnOnDutyCycle, TurnOnDemand))
                    onSideReg.Add(New PointF(TurnOnDutyCycle, 0))

                End If

            End If

            'Off Region Series
            Dim _offSeries As New C1.WPF.C1Chart.XYDataSeries
            'On Region Series
            Dim _onSeries As New C1.WPF.C1Chart.XYDataSeries


            _offSeries.ItemsSource = offSideReg
            _onSeries.ItemsSource = onSideReg

            WPFGraph.ChartData.Children.Add(_offSeries)
            WPFGraph.ChartData.Children(OffSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.SteelBlue)
            WPFGraph.ChartData.Children(OffSeries).Label = "Off"

            WPFGraph.ChartData.Children.Add(_onSeries)

            WPFGraph.ChartData.Children(OnSeries).SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.RoyalBlue)
            WPFGraph.ChartData.Children(OnSeries).Label = "On"

            'Current State Series
            Dim _PWMStateSeries As New C1.WPF.C1Chart.XYDataSeries
            WPFGraph.ChartData.Children.Add(_PWMStateSeries)
            With WPFGraph.ChartData.Children(PWMStateSeries)
                .Label = "Current PWM"
                .SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStroke = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red)
                .SymbolStrokeThickness = 3
            End With
            ' Same vertical current-PWM marker as the WinForms chart.
            Dim startstop As New List(Of PointF)
            startstop.Add(New PointF(PWMState, 0))
            startstop.Add(New PointF(PWMState, CurrentDemand))

            _PWMStateSeries.ItemsSource = startstop

        End If

    End Sub

    ''' <summary>
    ''' Straight line through (TurnOffDutyCycle, TurnOffDemand) and (MaxDutyCycle, MaxDemand), with
    ''' a negative slope for inverted signals. Example: off at 20% with 200 and max at 100% with
    ''' 1000 give m = 800/80 = 10 and b = 200 - 200 = 0, so 55% yields 550. If the off duty cycle
    ''' equals MaxDutyCycle, the Double division gives infinity or NaN.
    ''' </summary>
    Private Function TargetDemandAtDutyCycle(ByVal dutyCycle As Double) As Double

        Dim m As Double = (MaxDemand - TurnOffDemand) / (MaxDutyCycle - TurnOffDutyCycle)

        Dim b As Double = TurnOffDemand - m * TurnOffDutyCycle

        ' Math.Round in its default mode rounds halves to even, so 552.5 becomes 552.
        Return Math.Round((m * dutyCycle + b), DemandPrecision)

    End Function

#End Region ' Methods

End Class
