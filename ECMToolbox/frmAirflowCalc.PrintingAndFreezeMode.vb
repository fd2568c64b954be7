' Builds a print preview of the current airflow session, and switches the motor into and out of a
' freeze mode that holds either a constant speed or a constant torque. PrintSession loads a report
' layout from the application folder and fills its header fields from mSession.Info. It then turns
' every step's original and calculated points into rows of a DataTable and shows the rendered
' report in a modal preview. EnterFreezeMode averages the sampled speed and torque arrays into
' FMSpeed and FMTorque, tries the constant-speed command first and falls back to constant torque.
' It then opens a deviation plot scaled around whichever quantity is left free to vary.
' ExitFreezeMode clears the freeze flag, closes that plot and reapplies the operating point
' control's value.
Imports System.Threading
Imports ECM_Objects.UnitConverter
Imports ECM_ComPort_IO_Lib
Imports Controls_UIObjects.General.Dialogs
Imports ECM_Objects
Imports ECM_Objects.ZALVOLOR
Imports ZALVOLOR.Msg

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated fields "

#End Region

#Region "Declarations"

#End Region


#Region " Printing "

    ''' <summary>
    ''' Every exception, including a missing layout file or a failed render, is caught below and
    ''' shown in a message box with the cursor restored, so callers never see it.
    ''' </summary>
    Public Sub PrintSession()

        Try

            ' The layout path is resolved against the executable's folder. The file must contain a
            ' report named "Session" with header fields named as used below.
            Dim fName As String = System.IO.Path.Combine(Application.StartupPath, sessionFilename)
            ' The wait cursor is reset before the modal preview opens, or in the Catch block.
            Me.Cursor = Cursors.WaitCursor

            Dim rpt As New C1.C1Report.C1Report
            With rpt
                .Load(fName, "Session")

                .Sections.Header.Fields("txtSessionName").Text = mSession.Info.Name
                .Sections.Header.Fields("txtSessionNotes").Text = mSession.Info.GeneralDescription
                .Sections.Header.Fields("txtSerialNumber").Text = mSession.Info.SerialNumber
                .Sections.Header.Fields("txtSystemID").Text = mSession.Info.SystemID
                .Sections.Header.Fields("txtBlowerID").Text = mSession.Info.BlowerID
                .Sections.Header.Fields("txtOutletDuct").Text = mSession.Info.OutletDuctDims
                .Sections.Header.Fields("txtBlowerScroll").Text = mSession.Info.BlowerScrollDesc
                ' Rotation, horsepower and cutback slope are mapped from enum values to fixed
                ' text. A value matching no branch leaves that field with whatever text the layout
                ' itself defines.
                If mSession.Info.DirectionOfRotation = Airflow.SessionInfo.DirectionOfRotationOptions.CounterClockwise Then
                    .Sections.Header.Fields("txtRotation").Text = "CCW"
                ElseIf mSession.Info.DirectionOfRotation = Airflow.SessionInfo.DirectionOfRotationOptions.Clockwise Then
                    .Sections.Header.Fields("txtRotation").Text = "CW"
                End If
                .Sections.Header.Fields("txtWheel").Text = mSession.Info.WheelSize
                .Sections.Header.Fields("txtBlowerChars").Text = mSession.Info.BlowerCharData
                If mSession.Info.Horsepower = Airflow.SessionInfo.HorsepowerOptions.One Then
                    .Sections.Header.Fields("txtHorsePower").Text = "One"
                ElseIf mSession.Info.Horsepower = Airflow.SessionInfo.HorsepowerOptions.OneHalf Then
                    .Sections.Header.Fields("txtHorsePower").Text = "One Half"
                ElseIf mSession.Info.Horsepower = Airflow.SessionInfo.HorsepowerOptions.OneThird Then
                    .Sections.Header.Fields("txtHorsePower").Text = "One Third"
                ElseIf mSession.Info.Horsepower = Airflow.SessionInfo.HorsepowerOptions.ThreeQuarter Then
                    .Sections.Header.Fields("txtHorsePower").Text = "Three Quarters"
                End If
                .Sections.Header.Fields("txtVoltage").Text = mSession.Info.Voltage
                .Sections.Header.Fields("txtMotorModel").Text = mSession.Info.MotorModelNumber
                .Sections.Header.Fields("txtCutbackSpeed").Text = mSession.Info.CutbackSpeed
                ' The printed wording is set per enum member in this table. Go by these pairs
                ' rather than by the member names, and a newly added slope option needs its own
                ' branch here to be printed.
                If mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c12_to_the_tenth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Eight Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c07_to_the_tenth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Four Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d100_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One Hundred Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d13_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d17_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One point Eight Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d15_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One point Four Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d16_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One point Six Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d14_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One point Two Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c11_to_the_tenth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Six Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c03_to_the_tenth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c18_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two  Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c22_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two point Eight Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c20_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two point Four Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c21_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two point Six Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d19_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Two point Two Percent"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c00_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Five Hundredths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c01_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "One Tenth"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c02_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Fifteen Hundredths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c04_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Twenty Five Hundredths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c05_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Three Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c06_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Thirty Five Hundredths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c08_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Forty Five Hundredths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.d05_to_the_tenth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Five Tenths"
                ElseIf mSession.Info.CutbackSlope = Airflow.SessionInfo.CutbackSlopeOptions.c10_to_the_hundredth Then
                    .Sections.Header.Fields("txtCutbackSlope").Text = "Fifty Five Hundredths"
                End If

                ' Every column is typed String, so numbers such as the constants and airflows are
                ' stored as their text form when assigned. The column names are the ones the
                ' report's fields can refer to in the data source.
                Dim dt As New DataTable("Table1")
                Dim dc As DataColumn
                dc = New DataColumn("StepNumber", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("PointType", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("StepName", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OperatingMode", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("MaxAirflow", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("CalcA1", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("CalcA2", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("CalcA3", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("CalcA4", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OrigA1", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OrigA2", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OrigA3", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OrigA4", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("Static", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("OutputPercent", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("TargetAirflow", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("ActualAirflow", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("Speed", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("Watts", GetType(String))
                dt.Columns.Add(dc)
                dc = New DataColumn("Weight", GetType(String))
                dt.Columns.Add(dc)

                ' i is a 1-based step counter in the order of mSession.SessionSteps; it is what
                ' the report shows as the step number.
                Dim i As Integer = 0
                For Each sessionStep As Airflow.SessionStep In mSession.SessionSteps
                    i = i + 1
                    ' Pass 1 emits the original points and pass 2 the calculated points, so each
                    ' step's originals come first. For example, a step with 3 original and 4
                    ' calculated points yields 7 rows, all with the same step number, name, mode
                    ' and both sets of A1 to A4 constants.
                    For x As Integer = 1 To 2
                        Dim Points As Airflow.PointCollection
                        If x = 1 Then
                            Points = sessionStep.OriginalPoints
                        Else
                            Points = sessionStep.CalculatedPoints
                        End If
                        For Each pt As Airflow.Point In Points
                            Dim row As DataRow = dt.NewRow()
                            row.Item("StepNumber") = i
                            If x = 1 Then
                                row.Item("PointType") = "Original Points"
                            Else
                                row.Item("PointType") = "Calculated Points"
                            End If
                            row.Item("StepName") = sessionStep.Name
                            row.Item("OperatingMode") = sessionStep.OperatingMode
                            row.Item("MaxAirflow") = sessionStep.MaxAirFlow
                            row.Item("CalcA1") = sessionStep.CalculatedConstants.A1
                            row.Item("CalcA2") = sessionStep.CalculatedConstants.A2
                            row.Item("CalcA3") = sessionStep.CalculatedConstants.A3
                            row.Item("CalcA4") = sessionStep.CalculatedConstants.A4
                            row.Item("OrigA1") = sessionStep.OriginalConstants.A1
                            row.Item("OrigA2") = sessionStep.OriginalConstants.A2
                            row.Item("OrigA3") = sessionStep.OriginalConstants.A3
                            row.Item("OrigA4") = sessionStep.OriginalConstants.A4
                            ' Static pressure and torque percent are rounded to 3 decimal places,
                            ' so 0.12345 prints as 0.123. Airflow, speed and watts are stored
                            ' unrounded.
                            row.Item("Static") = Math.Round(pt.StaticPressure, 3)
                            row.Item("OutputPercent") = Math.Round(pt.TorquePercent, 3)
                            row.Item("TargetAirflow") = pt.ObjectiveAirflow
                            row.Item("ActualAirflow") = pt.ActualAirflow
                            row.Item("Speed") = pt.Speed
                            row.Item("Watts") = pt.InputWatts
                            ' Weight is printed as the name of its WeightOptions member rather
                            ' than as its number.
                            row.Item("Weight") = System.Enum.GetName(GetType(Airflow.Point.WeightOptions), pt.Weight)
                            dt.Rows.Add(row)
                        Next
                    Next
                Next
                ' The table is attached only after all rows exist; the report reads it when Render
                ' runs.
                .DataSource.Recordset = dt
            End With

            ' Rendering must happen before the document is handed to the preview, otherwise the
            ' dialog has no generated pages to show.
            rpt.Render()
            Using dlg As New PrintPreviewDialog
            dlg.ClientSize = New System.Drawing.Size(800, 600)
            dlg.Document = rpt.Document
            ' The cursor goes back to normal before ShowDialog, because that call blocks until the
            ' user closes the preview.
            Me.Cursor = Cursors.Default
            dlg.ShowDialog()
            End Using
            ' The report is released only after the preview has closed, since the dialog displays
            ' its document.
            rpt.Dispose()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

#End Region


#Region "Freeze Mode"

    ''' <summary>
    ''' Torque is always reported in foot-pounds, whatever the unit choice for airflow.
    ''' </summary>
    Private ReadOnly Property TorqueUnits() As UnitOfMeasure
        Get
            Return UnitOfMeasure.ftlb
        End Get
    End Property

    ''' <summary>
    ''' The airflow unit follows whichever demand option is checked: English gives cfm and metric
    ''' gives lps. If neither is checked an InvalidEnumArgumentException is thrown, so callers
    ''' depend on one of the two being set.
    ''' </summary>
    Private ReadOnly Property AirflowUnits() As UnitOfMeasure
        Get
            If _dmndEngOpt.Checked Then Return UnitOfMeasure.cfm
            If _dmndMetricOpt.Checked Then Return UnitOfMeasure.lps
            Throw New System.ComponentModel.InvalidEnumArgumentException()
        End Get
    End Property


#Region "Freeze Mode Methods"
    ''' <summary>
    ''' The constant-speed flag is set to True before anything is sent, and it stays True even when
    ''' no command goes out. Only SetFreezemodeConstantTorque clears it. The function returns False
    ''' when the setting for this motor type is off or the speed demand fails, and that result is
    ''' what makes EnterFreezeMode fall back to torque.
    ''' </summary>
    Private Function SetFreezeModeConstantSpeed() As Boolean
        Dim blnSuccess As Boolean = False
        blnFreezeModeConstantSpeed = True

        ' Periodic motor reads are halted and a 250 ms pause follows before the commands go out.
        ' The Finally block restarts the timer even when a command throws.
        ReadMotorTimer.Stop()
        System.Threading.Thread.Sleep(250)
        Try

        ' The product type chooses which setting gates the speed path. Known types other than
        ' ECMSRPM_BLDC use AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED, while Unknown and ECMSRPM_BLDC
        ' use the _5P0 setting. The ElseIf is the exact complement, so exactly one branch is
        ' tested.
        If (MotorProductType <> UserMemory.ProductTypes.Unknown) AndAlso (MotorProductType <> UserMemory.ProductTypes.ECMSRPM_BLDC) Then 'only allow FM for BLDC motors with product type not Unknown 
            If Globals.Settings.AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED Then
                ' The loop gains are written before the speed demand, so they are in place when
                ' the motor starts tracking FMSpeed.
                SetPIDValues()
                blnSuccess = MotorController.SetSpeedDemand(FMSpeed)
            End If
        ElseIf (MotorProductType = UserMemory.ProductTypes.Unknown OrElse MotorProductType = UserMemory.ProductTypes.ECMSRPM_BLDC) Then
            If Globals.Settings.AIRFLOW_FREEZE_MODE_USE_CONSTANT_SPEED_5P0 Then
                SetPIDValues()
                blnSuccess = MotorController.SetSpeedDemand(FMSpeed)
            End If
        End If
        Finally
        ReadMotorTimer.Start()
        End Try
        Return blnSuccess
    End Function

    ''' <summary>
    ''' The flag is cleared before the torque demand is sent, so EnterFreezeMode then plots speed as
    ''' the free quantity. The pause uses ReadDelay rather than the fixed 250 ms of the speed path.
    ''' </summary>
    Private Function SetFreezemodeConstantTorque() As Boolean
        blnFreezeModeConstantSpeed = False

        ReadMotorTimer.Stop()
        System.Threading.Thread.Sleep(ReadDelay)
        Dim blnSuccess As Boolean = MotorController.SetTorqueDemand(FMTorque)
        ReadMotorTimer.Start()

        Return blnSuccess
    End Function

    Private Sub SetPIDValues()
        Dim PropGain As String = Globals.Settings.CONSTANT_SPEED_P
        Dim IntegralGain As String = Globals.Settings.CONSTANT_SPEED_I
        Dim DerivativeGain As String = Globals.Settings.CONSTANT_SPEED_D

        If PropGain <> "" And IntegralGain <> "" And DerivativeGain <> "" Then
            MotorController.SetSpeedLoopConstants(CByte(PropGain), CByte(IntegralGain), CByte(DerivativeGain))
        End If
    End Sub

    ''' <summary>
    ''' blnFreezeMode is set before any work, so it is already True even when this returns False.
    ''' ErrorMessage is filled only when an exception occurs; if both demand commands merely fail,
    ''' the result is False with the message untouched.
    ''' </summary>
    Private Function EnterFreezeMode(ByRef ErrorMessage As String) As Boolean
        blnFreezeMode = True

        Try
            FMSpeed = 0 'Reset to zero
            FMTorque = 0 'Reset to zero

            Dim HighFMlimit As Integer
            Dim LowFMlimit As Integer

            'Compute Average Speed selected
            For i As Int16 = 0 To SpdArray.GetUpperBound(0) - 1
                ' The loop stops at GetUpperBound(0) - 1, so the last element is left out of the
                ' sum. The divisor, GetUpperBound(0), is the number of elements that were actually
                ' summed.
                FMSpeed = FMSpeed + SpdArray(i)
            Next
            ' For example, SpdArray holding 1000, 1010, 990, 1000, 1200 (bounds 0 to 4) sums the
            ' first four to 4000 and divides by 4, giving FMSpeed = 1000. The 1200 does not count.
            FMSpeed = FMSpeed / SpdArray.GetUpperBound(0) 'Compute Average Speed

            'Compute Average Torque value to be used in Freeze Mode
            For i As Int16 = 0 To TqArray.GetUpperBound(0) - 1
                FMTorque = FMTorque + TqArray(i)
            Next
            ' The torque average uses the same rule, leaving out the last TqArray element.
            FMTorque = FMTorque / TqArray.GetUpperBound(0) 'Compute Average Torque

            ' Constant speed is tried first; constant torque is only attempted when that returns
            ' False. Entry fails only if both fail.
            If SetFreezeModeConstantSpeed() = False Then
                If SetFreezemodeConstantTorque() = False Then
                    Return False
                End If
            End If

            ' An existing plot window is reused; ExitFreezeMode sets dlgPerfMon to Nothing, so the
            ' next entry creates a fresh one.
            If dlgPerfMon Is Nothing Then
                dlgPerfMon = New dlgFreezeModeDeviationPlot
            End If

            dlgPerfMon.Show()

            ' In constant speed, torque is free to vary, so the plot tracks torque percent in a
            ' band of plus or minus 10 clamped to 0 to 100. For example, FMTorque 95 gives 85 to
            ' 100. In constant torque, speed is plotted with a band of plus or minus 100 floored
            ' at 0, so FMSpeed 60 gives 0 to 160.
            If blnFreezeModeConstantSpeed Then
                HighFMlimit = FMTorque + 10
                If HighFMlimit > 100 Then HighFMlimit = 100
                LowFMlimit = FMTorque - 10
                If LowFMlimit < 0 Then LowFMlimit = 0
                dlgPerfMon.ModeSet = "Torque %"
                ' The graph starts from the averaged value held at entry, drawn on line V1.
                dlgPerfMon.UpdateGraph(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V1, FMTorque)
            Else
                HighFMlimit = FMSpeed + 100
                LowFMlimit = FMSpeed - 100

                If LowFMlimit < 0 Then LowFMlimit = 0

                dlgPerfMon.ModeSet = "Speed"
                dlgPerfMon.UpdateGraph(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V1, FMSpeed)
            End If

            ' V0 and V1 receive the same limits, so both lines are drawn on one scale.
            dlgPerfMon.SetGraphMaxValue(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V1, HighFMlimit)
            dlgPerfMon.SetGraphMaxValue(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V0, HighFMlimit)
            dlgPerfMon.SetGraphMinValue(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V1, LowFMlimit)
            dlgPerfMon.SetGraphMinValue(ZALVOLOR.Graphing.MotorPerformanceGraph.LineIndex.V0, LowFMlimit)

            Return True

        Catch ex As Exception
            ' ex.ToString carries the exception type and stack trace along with the message.
            ErrorMessage = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The flag is cleared and the plot closed and dropped first. The operating-point change
    ''' handler is then invoked with the control's current value, so the motor demand returns to the
    ''' user's setting.
    ''' </summary>
    Private Sub ExitFreezeMode()
        blnFreezeMode = False

        If dlgPerfMon IsNot Nothing Then
            dlgPerfMon.Close()
            dlgPerfMon = Nothing
        End If

        'RESET CONTROLS TO DEFAULT VALUE SET BY USER
        cfnMtrOpPoint_ValueChanged(cfnMtrOpPoint.Value)

    End Sub
#End Region


#End Region

End Class
