' Converts per-tap demand settings between the grid, device memory (EE) and two charts on the
' customer configuration screen. WriteTorquesToEE turns each active tap's percentage in grid
' column 6 into a 0–255 demand stored in EE. It then writes back the rounded percentage and the
' matching torque in column 5, setting the shared ThisHP from the horsepower combo along the way.
' ConfigureChart uses ThisHP to size the torque axis, so that axis reflects the horsepower last
' seen by WriteTorquesToEE. UpdateChart calls ConfigureChart first, then fills either the bar
' chart from grid columns 5 or 6 or the duty-cycle area chart from the text boxes, depending on
' the mode combo. GetSlewTime supplies the value that SetDefaultSlews places in grid columns 1 and
' 2 before it calls WriteSlewsToEE.
Imports ECM_Objects
Imports ECM_Toolbox_Application.App
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.ComponentModel
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid

Partial Public Class Customer_Configuration_Endura_Pro
    Inherits CustomerConfigurationBase

#Region "Gloval Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Maps each slew-rate setting to a fixed Single value, rising from 3.8 for Slow through
    ''' Sr1..Sr14 to 191.7 for Fast. Any value outside these sixteen members throws
    ''' InvalidEnumArgumentException, so callers passing an integer cast to the enum must stay
    ''' within its members.
    ''' </summary>
    Private Function GetSlewTime(ByVal SlewRate As UserMemory.Slew_Rate) As Single
        Select Case SlewRate
            Case UserMemory.Slew_Rate.Slow : Return 3.8
            Case UserMemory.Slew_Rate.Sr1 : Return 13
            Case UserMemory.Slew_Rate.Sr2 : Return 25.9
            Case UserMemory.Slew_Rate.Sr3 : Return 35.5
            Case UserMemory.Slew_Rate.Sr4 : Return 45.6
            Case UserMemory.Slew_Rate.Sr5 : Return 53.2
            Case UserMemory.Slew_Rate.Sr6 : Return 59.9
            Case UserMemory.Slew_Rate.Sr7 : Return 68.5
            Case UserMemory.Slew_Rate.Sr8 : Return 79.9
            Case UserMemory.Slew_Rate.Sr9 : Return 87.1
            Case UserMemory.Slew_Rate.Sr10 : Return 95.8
            Case UserMemory.Slew_Rate.Sr11 : Return 106.5
            Case UserMemory.Slew_Rate.Sr12 : Return 119.8
            Case UserMemory.Slew_Rate.Sr13 : Return 136.9
            Case UserMemory.Slew_Rate.Sr14 : Return 159.7
            Case UserMemory.Slew_Rate.Fast : Return 191.7
            Case Else : Throw New InvalidEnumArgumentException()
        End Select
    End Function
    ''' <summary>
    ''' Puts the Slow value (3.8) into grid columns 1 and 2 for tap rows 1 through 5, and shows it
    ''' as "3.80" in both slew text boxes. WriteSlewsToEE is called once, after all five rows are
    ''' set.
    ''' </summary>
    Private Sub SetDefaultSlews()
        For i As Integer = 1 To 5
            tapsgrid.Item(1, i) = GetSlewTime(UserMemory.Slew_Rate.Slow)
            txtOnSlew.Text = Format(GetSlewTime(UserMemory.Slew_Rate.Slow), "0.00")
            tapsgrid.Item(2, i) = GetSlewTime(UserMemory.Slew_Rate.Slow)
            txtOffSlew.Text = Format(GetSlewTime(UserMemory.Slew_Rate.Slow), "0.00")
        Next
        WriteSlewsToEE()
    End Sub

    ''' <summary>
    ''' Stores each tap's demand percentage into EE as a 0–255 value, then refreshes grid columns 5
    ''' and 6 from what was stored.
    ''' </summary>
    Private Sub WriteTorquesToEE()
        Dim Tap As UserMemory.Tap
        Dim actualnumtaps As Integer

        ' If the tap-count combo text is not numeric, actualnumtaps stays 0 and is passed to
        ' EE.TapActive as 0.
        If IsNumeric(Me.cboNumTaps.Text) = True Then
            actualnumtaps = CInt(Me.cboNumTaps.Text)
        End If

        ' Returns without touching EE or the grid while ReadingFromEE is True; the tap count read
        ' above goes unused in that case.
        If ReadingFromEE = True Then Exit Sub

        ' Each index 1..5 is mapped to a Tap member for EE.Demand, while TapActive receives the
        ' plain index cast to the enum.
        For index As Integer = 1 To 5
            Select Case index
                Case 1 : Tap = UserMemory.Tap.Tap_1
                Case 2 : Tap = UserMemory.Tap.Tap_2
                Case 3 : Tap = UserMemory.Tap.Tap_3
                Case 4 : Tap = UserMemory.Tap.Tap_4
                Case 5 : Tap = UserMemory.Tap.Tap_5
            End Select

            ' Inactive taps, and active taps whose column 6 is not numeric, get a demand of 0
            ' stored.
            If EE.TapActive(CType(index, UserMemory.Tap), actualnumtaps) = UserMemory.TapState.Active Then
                If IsNumeric(tapsgrid.Item(6, index)) = True Then
                    Dim demand As Single = CSng(tapsgrid.Item(6, index))
                    ' Scales percent to the 0–255 range. Convert.ToInt16 rounds to nearest with
                    ' ties to even, so 50% gives 127.5, which is stored as 128. Nothing here
                    ' limits the input to 0–100, so 150% stores 383. A result outside the Int16
                    ' range throws OverflowException.
                    EE.Demand(Tap) = Convert.ToInt16(demand / 100 * 255)

                    ' ThisHP is class-level and is also read by ConfigureChart for the torque
                    ' axis. Text not in this list gives HP.Unknown. ThisHP only changes when at
                    ' least one active tap has a numeric demand.
                    Select Case Me.cboHP.Text
                        Case "1 (Up to 1200 RPM)" : ThisHP = UserMemory.HP.hp_1
                        Case "3/4 (Up to 1200 RPM)" : ThisHP = UserMemory.HP.hpPoint75
                        Case "1/2 (Up to 1200 RPM)" : ThisHP = UserMemory.HP.hpPoint5
                        Case "1/3 (Up to 1200 RPM)" : ThisHP = UserMemory.HP.hpPoint3
                        Case "1/2 (Up to 1800 RPM)" : ThisHP = UserMemory.HP.hpPoint5_1800
                        Case "1/3 (Up to 1800 RPM)" : ThisHP = UserMemory.HP.hpPoint3_1800
                        Case Else : ThisHP = UserMemory.HP.Unknown
                    End Select

                    ' Torque is the stored fraction of 255 times the full output torque for this
                    ' horsepower and motor product type.
                    tapsgrid.Item(5, index) = Format(((EE.Demand(Tap) / 255) * App.GetFullOutputTorque(ThisHP, EE.MotorProductType)), "0.00")
                    ' Column 6 is rewritten from the stored value, so the shown percentage snaps
                    ' to steps of 100/255. For example, entering 50 stores 128, and 128/255*100 =
                    ' 50.196 is shown as "50.20".
                    tapsgrid.Item(6, index) = Format(((EE.Demand(Tap) / 255) * 100), "0.00")
                Else
                    EE.Demand(Tap) = 0
                End If
            Else
                EE.Demand(Tap) = 0
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies the same legend and axis setup to ChartDemand (bars, "Programmed Speed") and
    ''' Ctl_Chart_2D1 (area, "Duty Cycle"). Each Y axis runs from 0 to either full output torque or
    ''' 100, depending on rbSpecTq. Both series lists are emptied, so data must be bound again
    ''' afterwards. SuspendLayout and ResumeLayout bracket each chart's changes.
    ''' </summary>
    Private Sub ConfigureChart()
        'Chart As Demand
        Me.ChartDemand.SuspendLayout()
        With Me.ChartDemand
            .ChartType = Chart2DTypeEnum.Bar
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Programmed Speed"
            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside
            If Me.rbSpecTq.Checked = True Then
                .YAxisTitle = "Torque (oz-ft)"
            Else
                .YAxisTitle = "% of Full Output (%)"
            End If
            .ToolTip.Enabled = True

        End With

        With Me.ChartDemand.ChartArea
            If Me.rbSpecTq.Checked = True Then
                ' Uses ThisHP as last set by WriteTorquesToEE; until that has run, whatever ThisHP
                ' holds decides the scale.
                .AxisY.Max = App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
            Else
                .AxisY.Max = 100
            End If
            .AxisY.Min = 0
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.UnitMajor = 10
            .AxisY.UnitMinor = 5

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0

        End With
        ' Emptying the series here is what lets UpdateChart start each redraw from no series.
        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        Me.ChartDemand.ResumeLayout()


        'Chart as Pressure transfer function
        Me.Ctl_Chart_2D1.SuspendLayout()
        With Me.Ctl_Chart_2D1
            .ChartType = Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside
            If Me.rbSpecTq.Checked = True Then
                .YAxisTitle = "Torque (oz-ft)"
            Else
                .YAxisTitle = "% of Full Output (%)"
            End If
            .ToolTip.Enabled = True

        End With

        With Me.Ctl_Chart_2D1.ChartArea
            If Me.rbSpecTq.Checked = True Then
                .AxisY.Max = App.GetFullOutputTorque(ThisHP, EE.MotorProductType)
            Else
                .AxisY.Max = 100
            End If

            .AxisY.Min = 0
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.UnitMajor = 10
            .AxisY.UnitMinor = 5

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.UnitMajor = 0.5
            .AxisX.UnitMinor = 0

        End With
        ' The area chart is cleared as well, so a mode other than "Variable Speed" leaves it
        ' empty.
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        Me.Ctl_Chart_2D1.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Redraws after ConfigureChart resets both charts. For "Discrete Speeds" it builds a DataTable
    ''' and binds bar series. For "Variable Speed" it draws two filled areas on Ctl_Chart_2D1. Any
    ''' other mode text leaves both charts as ConfigureChart left them.
    ''' </summary>
    Private Sub UpdateChart()
        Dim dt1 As New DataTable("DemandsSpecified")

        Dim RowCounter As Short
        ' With VB upper-bound sizing this has numtaps+1 slots. Slot 0 holds the row label, and
        ' slots 1..numtaps line up with the tap columns that follow "Demand".
        Dim RowArray(numtaps) As Object

        ConfigureChart()

        Select Case Me.cboMode.Text
            Case "Discrete Speeds"

                dt1.Columns.Add("Demand", Type.GetType("System.String"))

                ' When the input type is DC, the third tap column is named "Tap 4 or 5" instead of
                ' "Tap 3"; the BindSeries call below uses the same name.
                For i As Short = 1 To numtaps
                    If i <> 3 Then
                        dt1.Columns.Add("Tap " & i, Type.GetType("System.String"))
                    Else
                        If Me.cboInputType.Text <> "DC" Then
                            dt1.Columns.Add("Tap " & i, Type.GetType("System.String"))
                        Else
                            dt1.Columns.Add("Tap 4 or 5", Type.GetType("System.String"))
                        End If
                    End If

                Next

                ' Torque mode reads grid column 5; percentage mode, in the Else branch, reads
                ' column 6.
                If Me.rbSpecTq.Checked = True Then
                    For RowCounter = 1 To numtaps
                        ' Each row is blanked and then gets only its label and the value in its
                        ' own column, so the table is diagonal: for example, row 2 has a value
                        ' only under "Tap 2".
                        For i As Short = 0 To RowArray.Length - 1
                            'this sets the RowArray to blank string.
                            RowArray(i) = ""
                        Next

                        If Me.cboInputType.Text <> "DC" Then

                            RowArray(0) = "Tap " & RowCounter
                            If RowCounter = 1 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 1)
                            ElseIf RowCounter = 2 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 2)
                            ElseIf RowCounter = 3 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 3)
                            ElseIf RowCounter = 4 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 4)
                            ElseIf RowCounter = 5 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 5)
                            End If
                        Else
                            ' In DC mode only three rows get content. Row 2 is labelled "Tap 2 or
                            ' 3", and row 3 takes grid row 4 into the "Tap 4 or 5" column. That
                            ' label drops "or 5" when the output type is "T4 Out, T5 12v". Any
                            ' rows 4 and 5 are added with every cell blank.
                            If RowCounter = 1 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 1)
                                RowArray(0) = "Tap 1"
                            ElseIf RowCounter = 2 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 2)
                                RowArray(0) = "Tap 2 or 3"
                            ElseIf RowCounter = 3 Then
                                RowArray(RowCounter) = tapsgrid.Item(5, 4)
                                If Me.cboOutputType.Text <> "T4 Out, T5 12v" Then
                                    RowArray(0) = "Tap 4 or 5"
                                Else
                                    RowArray(0) = "Tap 4"
                                End If

                            End If
                        End If

                        dt1.Rows().Add(RowArray)
                    Next
                Else
                    ' Same row layout as the torque branch, but it reads percentages from grid
                    ' column 6.
                    For RowCounter = 1 To numtaps
                        For i As Short = 0 To RowArray.Length - 1
                            'this sets the RowArray to blank string.
                            RowArray(i) = ""
                        Next

                        If Me.cboInputType.Text <> "DC" Then

                            RowArray(0) = "Tap " & RowCounter
                            If RowCounter = 1 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 1)
                            ElseIf RowCounter = 2 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 2)
                            ElseIf RowCounter = 3 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 3)
                            ElseIf RowCounter = 4 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 4)
                            ElseIf RowCounter = 5 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 5)
                            End If
                        Else
                            If RowCounter = 1 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 1)
                                RowArray(0) = "Tap 1"
                            ElseIf RowCounter = 2 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 2)
                                RowArray(0) = "Tap 2 or 3"
                            ElseIf RowCounter = 3 Then
                                RowArray(RowCounter) = tapsgrid.Item(6, 4)
                                If Me.cboOutputType.Text <> "T4 Out, T5 12v" Then
                                    RowArray(0) = "Tap 4 or 5"
                                Else
                                    RowArray(0) = "Tap 4"
                                End If

                            End If
                        End If

                        dt1.Rows().Add(RowArray)
                    Next
                End If

                Dim dv As System.Data.DataView = dt1.DefaultView

                ' Series indexes match the tap columns. Only this first binding also names the
                ' "Demand" column, and the others pass just a column name and colour.
                ChartDemand.BindSeries(0, dv, "Tap 1", "Demand", Drawing.Color.DodgerBlue, 0)
                If numtaps >= 2 Then
                    ChartDemand.BindSeries(1, dv, "Tap 2", Drawing.Color.DarkViolet)
                End If
                ' The third series binds to whichever name the third column was given above, "Tap
                ' 3" or "Tap 4 or 5".
                If numtaps >= 3 Then
                    If Me.cboInputType.Text <> "DC" Then
                        ChartDemand.BindSeries(2, dv, "Tap 3", Drawing.Color.DarkGoldenrod)
                    Else
                        ChartDemand.BindSeries(2, dv, "Tap 4 or 5", Drawing.Color.DarkGoldenrod)
                    End If
                End If
                If numtaps >= 4 Then
                    ChartDemand.BindSeries(3, dv, "Tap 4", Drawing.Color.DarkCyan)
                End If
                If numtaps = 5 Then
                    ChartDemand.BindSeries(4, dv, "Tap 5", Drawing.Color.DarkOliveGreen)
                End If
                ' Leaving here keeps the Discrete Speeds path out of the duty-cycle drawing below.
                Exit Sub

            ' This empty case lets "Variable Speed" drop out of the Select and continue to the
            ' area chart code.
            Case "Variable Speed"
            Case Else : Exit Sub
        End Select

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        With Me.Ctl_Chart_2D1
            .ChartType = Chart2DTypeEnum.Area
            .ControlPanelVisible = False
            .LegendVisible = True
            .TitleVisible = False
            .Use3D = False
            .XAxisTitle = "Duty Cycle"
            .YAxisLabelsStyle = TickLabelsEnum.NextToAxis
            .YAxisTickMajorStyle = TickMarksEnum.Outside
            .YAxisTickMinorStyle = TickMarksEnum.Outside
            If Me.rbSpecTq.Checked = True Then
                .YAxisTitle = "Torque (oz-ft)"
            Else
                .YAxisTitle = "% of Full Output (%)"
            End If
            .ToolTip.Enabled = True

        End With

        ' Sets the axis for the area chart again, now sized from EE1 instead of full output
        ' torque.
        With Me.Ctl_Chart_2D1.ChartArea
            'Determine max axis Value 
            If Me.rbSpecTq.Checked = True Then

                ' Pressure regulation uses DemandMax, and Flow uses AirflowDemandMax, each
                ' converted from Normal units to EE1.DemandUnits. Under any other regulation mode,
                ' the torque maximum set by ConfigureChart stays.
                If EE1.RegMode = UserMemory.RegulationMode.Pressure Then
                    .AxisY.Max = EE1.ConvertDemand(EE1.DemandMax, UserMemory.UnitsType.Normal, EE1.DemandUnits)
                ElseIf EE1.RegMode = UserMemory.RegulationMode.Flow Then
                    .AxisY.Max = EE1.ConvertDemand(EE1.AirflowDemandMax, UserMemory.UnitsType.Normal, EE1.DemandUnits)
                End If
            Else
                .AxisY.Max = 100
            End If

            .AxisY.Min = 0
            .AxisY.TickMajor = TickMarksEnum.Outside
            .AxisY.TickMinor = TickMarksEnum.Outside
            .AxisY.Origin = 0

            .AxisY2.Visible = False

            .AxisX.TickMajor = TickMarksEnum.Outside
            .AxisX.TickMinor = TickMarksEnum.Outside
            .AxisX.Origin = 0
            .AxisX.Min = 0
            ' The X axis is fixed at 0 to 100 duty cycle.
            .AxisX.Max = 100

        End With
        ' Emptying the list makes the two series added below land at indexes 0 and 1, which the
        ' styling lines rely on.
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList.Clear()


        ' Builds the Off area as a four-corner shape: up at MinDC to MinDemand, across to OnDemand
        ' at OnDC, then down to zero. For example, MinDC 10, MinDemand 20, OnDC 30 and OnDemand 40
        ' give (10,0), (10,20), (30,40) and (30,0). Convert.ToSingle throws FormatException if a
        ' box holds non-numeric text.
        Dim DC_Off_X_Data() As PointF = { _
            New PointF(Convert.ToSingle(txtMinDC.Text), 0), _
            New PointF(Convert.ToSingle(txtMinDC.Text), Convert.ToSingle(txtMinDemand.Text)), _
            New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
            New PointF(Convert.ToSingle(txtOnDC.Text), 0) _
        }

        ' The On area starts on the same OnDC edge and runs to MaxDutyCycle at MaxDemand, so the
        ' two areas meet at OnDC.
        Dim DC_On_X_Data() As PointF = { _
            New PointF(Convert.ToSingle(txtOnDC.Text), 0), _
            New PointF(Convert.ToSingle(txtOnDC.Text), Convert.ToSingle(txtOnDemand.Text)), _
            New PointF(CSng(MaxDutyCycle), Convert.ToSingle(txtMaxDemand.Text)), _
            New PointF(CSng(MaxDutyCycle), 0) _
        }

        'Set series object.
        Dim SDC_Off_Object As New C1.Win.C1Chart.ChartDataSeries
        Dim SDC_On_Object As New C1.Win.C1Chart.ChartDataSeries

        'Edit values of series,points and axis range. Adding the X and Y values to the series
        SDC_Off_Object.PointData.CopyDataIn(DC_Off_X_Data)
        SDC_On_Object.PointData.CopyDataIn(DC_On_X_Data)

        'Adding seria to the chart
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList.Add(SDC_Off_Object)
        ' Index 0 is the Off series added just above.
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.Color1 = System.Drawing.Color.SteelBlue
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(0).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(0).Label = "Off"

        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList.Add(SDC_On_Object)
        ' Index 1 is the On series, shaded darker than Off.
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.Color1 = System.Drawing.Color.RoyalBlue
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(1).FillStyle.FillType = C1.Win.C1Chart.FillTypeEnum.Solid
        Me.Ctl_Chart_2D1.ChartGroups.Group0.ChartData.SeriesList(1).Label = "On"

    End Sub

#End Region

End Class
