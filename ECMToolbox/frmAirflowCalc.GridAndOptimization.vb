' Sets up the airflow data grid, copies its rows into the current session step, and fits motor
' constants to those points. InitGrid prepares the grid's styles, combo lists and unit-bearing
' headers. SaveDataToObjModel rebuilds the step's OriginalPoints, constants and max airflow from
' the grid and text boxes. AnalyzeDataPoints and RunOpt then check those stored inputs and hand
' them to RunOptimization, which writes CalculatedPoints, CalculatedConstants and StatErrorAmount
' back to the step. The fit reads only what was last saved, so grid edits reach it only after
' SaveDataToObjModel runs. The shared GridUpdating flag is True while code writes the grid, and
' SaveDataToObjModel does nothing while it is set.
Imports ECM_Toolbox_Exception_Lib
Imports System.Windows.Forms
Imports ECM_Objects.ZALVOLOR.Spreadsheet_Objects.ExcelFiles
Imports C1.Win.C1FlexGrid
Imports ECM_Objects
Imports ECM_Objects.ZALVOLOR.Airflow

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    ' ''Indicator to show whether or not the grid is being updated programatically

    ' ''Indicates if the testrun was started from manual mode or from testplan

    ' ''Configures options for the entire form/grid
    Private Sub InitGrid()
        '**************************************************
        '*Purpose: Configures grid for data entry
        '*Inputs:  none
        '*Outputs: none
        '**************************************************

        ResetGrid()

        ' ''Set the GridUpdating Flag
        GridUpdating = True

        ' ''These lines set properties for the grid
        InitializeRowNumbering()


        ' ''Add custom styles
        Dim cs As CellStyle
        ' Named row-color styles are registered once here so other code can apply them to a row by
        ' name; each pairs a color word with a light background shade.
        cs = grdECMData.Styles.Add("RowColorRed")
        cs.BackColor = Color.LightCoral
        cs = grdECMData.Styles.Add("RowColorBlue")
        cs.BackColor = Color.PowderBlue
        cs = grdECMData.Styles.Add("RowColorBrown")
        cs.BackColor = Color.Tan
        cs = grdECMData.Styles.Add("RowColorGray")
        cs.BackColor = Color.LightGray
        cs = grdECMData.Styles.Add("RowColorGreen")
        cs.BackColor = Color.LightGreen
        cs = grdECMData.Styles.Add("RowColorOrange")
        cs.BackColor = Color.LightSalmon
        cs = grdECMData.Styles.Add("RowColorPurple")
        cs.BackColor = Color.Thistle
        cs = grdECMData.Styles.Add("RowColorYellow")
        cs.BackColor = Color.LemonChiffon
        cs = grdECMData.Styles.Add("RowColorWhite")
        cs.BackColor = Color.White

        cs = grdECMData.Styles.Add("StrikeOut")
        ' Builds a new font that keeps the current style font's name and size but adds strikeout,
        ' because a font's style cannot be changed in place.
        cs.Font = New Font(cs.Font.Name, cs.Font.Size, FontStyle.Strikeout)

        ' ''Add combolist to grid columns
        grdECMData.Cols(2).ComboList = "Black|Blue|Brown|Gray|Green|Red|Orange|Purple|Yellow"
        ' These weight words match what SaveDataToObjModel reads from column 9, where "high" and
        ' "low" are matched case-insensitively and any other text counts as Normal.
        grdECMData.Cols(9).ComboList = "High|Normal|Low"

        ' Row 0 is the header row; columns 4, 5 and 6 are the torque, target airflow and actual
        ' airflow cells that SaveDataToObjModel parses in these same display units.
        grdECMData(0, 4) = String.Format("Torque({0})", UnitConverter.UnitString(TorqueUnits))
        grdECMData(0, 5) = String.Format("TargetAirFlow({0})", UnitConverter.UnitString(AirflowUnits))
        grdECMData(0, 6) = String.Format("Airflow({0})", UnitConverter.UnitString(AirflowUnits))

        ' ''Set the GridUpdating Flag
        GridUpdating = False
    End Sub


    ' ''Automatically numbers the rows
    Private Sub InitializeRowNumbering()
        ' Row 0 holds headers, so data rows are captioned 1 through Rows.Count - 1; with 5 rows in
        ' total the captions run 1 to 4.
        Dim i As Integer
        Dim s As String
        Dim bln As Boolean

        ' ''Get the current GridUpdating Flag
        bln = GridUpdating

        ' The caller's GridUpdating value is saved and put back afterwards, so a call from
        ' InitGrid, which has already set the flag True, leaves it True.
        Try
            ' ''Set the GridUpdating Flag
            GridUpdating = True

            ' ''Add the Row captions
            For i = 1 To grdECMData.Rows.Count - 1
                ' The Integer is converted implicitly to its text form for the caption.
                s = i
                grdECMData.Rows(i).Caption = s
            Next
        Catch ex As Exception
            ' ''Log Errors
        End Try

        ' ''Set the GridUpdating Flag
        GridUpdating = bln
    End Sub


    ''' <summary>
    ''' Sets the operating-point control's limits from the converter's maximum, which is held in
    ''' reference units and converted to the units the form displays.
    ''' </summary>
    Private Sub SetMtrOpPointRange()
        Dim TempValue As Double

        ' ''Get the temp value
        TempValue = cfnMtrOpPoint.Value

        ' ''Limit the total user counts
        cfnMtrOpPoint.MinValue = 0
        ' Airflow mode limits the control by the airflow converter; every other mode uses the
        ' torque converter.
        If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.Airflow Then
            cfnMtrOpPoint.MaxValue = _afUnitConverter.Convert(_afUnitConverter.MaxValue, _afUnitConverter.RefUnits, AirflowUnits)
        Else
            cfnMtrOpPoint.MaxValue = _tqUnitConverter.Convert(_tqUnitConverter.MaxValue, _tqUnitConverter.RefUnits, TorqueUnits)
        End If

        ' ''Keep the current value if it is within the new range
        If TempValue <= cfnMtrOpPoint.MaxValue And TempValue >= cfnMtrOpPoint.MinValue Then
            ' A value inside the new limits is kept; with limits 0 to 400, a value of 350 stays.
            cfnMtrOpPoint.Value = TempValue
        Else
            ' A value outside the new limits is reset to zero; with a maximum of 400, a value of
            ' 500 becomes 0.
            cfnMtrOpPoint.Value = 0
        End If
    End Sub

    ' ''Save the density and RPM information to the object model
    Private Sub SaveDataToObjModel()
        ' Rebuilds the step's point list from every grid row, then copies the constants and max
        ' airflow from the form controls.
        Dim i As Integer
        Dim blnOk As Double
        Dim sngTq As Double
        Dim sngAF As Double
        Dim sngTtlAF As Double
        Dim sngTempPress As Double
        Dim sngRef As Double
        Dim sngSpeed As Double
        Dim sngVar As Double
        Dim strVar As String
        Dim wt As Point.WeightOptions
        Dim err As Single
        Dim intCount As Integer

        ' ''Verify that a session exists
        If Not GridUpdating AndAlso
            Not Session Is Nothing AndAlso
            Not Session.CurrentSessionStep Is Nothing AndAlso
            Not Session.CurrentSessionStep.OriginalPoints Is Nothing AndAlso
            Not Session.CurrentSessionStep.OriginalConstants Is Nothing AndAlso
            Not Session.CurrentSessionStep.CalculatedConstants Is Nothing Then
            '************************************
            Try
                ' ''Intialize the Count
                intCount = 1

                ' ''Clear the existing object model
                Session.CurrentSessionStep.OriginalPoints.Clear()

                ' ''Read each row in the grid
                For i = 1 To grdECMData.Rows.Count - 1
                    ' ''Initialize the temperature and pressure values
                    sngTempPress = 0
                    ' Each accumulator is cleared for each row, so an empty or unparsable cell
                    ' yields zero instead of the previous row's value.
                    sngTq = 0
                    sngAF = 0
                    sngTtlAF = 0
                    sngRef = 0
                    sngSpeed = 0
                    sngVar = 0
                    ' ''Ignore blank rows
                    If (IsNumeric(grdECMData(i, 4))) Or (IsNumeric(grdECMData(i, 5))) Or (IsNumeric(grdECMData(i, 7))) Or (IsNumeric(grdECMData(i, 6))) Or (IsNumeric(grdECMData(i, 8))) Or (IsNumeric(grdECMData(i, 3))) Then
                        ' Val reads leading digits and returns 0 for text that does not start with
                        ' a number, so "1200 rpm" gives 1200 and "abc" gives 0.
                        Try
                            ' ''Attempt to pass the data
                            sngSpeed = Val(grdECMData(i, 7))
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' Double.Parse throws on a blank or non-numeric cell; the catch then
                        ' leaves the torque at zero. A parsed value is converted from the
                        ' displayed torque units to newton-metres.
                        Try
                            ' ''Attempt to pass the data
                            sngRef = Double.Parse(grdECMData(i, 4))
                            ' Torque is always stored as a percent of maximum, whatever unit the grid shows.
                            sngTq = _tqUnitConverter.Convert(sngRef, TorqueUnits, UnitConverter.UnitOfMeasure.N_m)
                        Catch ex As Exception
                            ' ''Log the error
                        End Try
                        ' Column 8 is stored below as the point's input watts.
                        Try
                            ' ''Attempt to pass the data
                            sngVar = Val(grdECMData(i, 8))
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' A missing cell becomes empty text and so falls to the Normal weight.
                        Try
                            ' ''Attempt to pass the data
                            strVar = Convert.ToString(grdECMData(i, 9)).ToLower()

                            Select Case strVar
                                Case "high"
                                    wt = ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.High
                                Case "low"
                                    wt = ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Low
                                Case Else
                                    wt = ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Normal
                            End Select
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' Column 5 is the target airflow; it is converted from the displayed
                        ' airflow units to litres per second.
                        Try
                            ' ''Attempt to pass the data
                            sngRef = Double.Parse(grdECMData(i, 5))
                            ' Airflows are always stored in CFM, whatever unit the grid shows.
                            sngTtlAF = _afUnitConverter.Convert(sngRef, AirflowUnits, UnitConverter.UnitOfMeasure.L_s)
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' Column 6 is the measured airflow, converted to litres per second in the
                        ' same way as the target.
                        Try
                            ' ''Attempt to pass the data
                            sngRef = Double.Parse(grdECMData(i, 6))
                            sngAF = _afUnitConverter.Convert(sngRef, AirflowUnits, UnitConverter.UnitOfMeasure.L_s)
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' Column 3 becomes the point's static pressure.
                        Try
                            ' ''Attempt to pass the data
                            sngTempPress = Val(grdECMData(i, 3))
                        Catch ex As Exception
                            ' ''Log the error
                        End Try

                        ' Column 10 holds the regression error carried into the point's
                        ' PointRegressionError.
                        Try
                            ' ''Attempt to pass the data
                            err = CType(Val(grdECMData(i, 10)), Single)
                        Catch ex As Exception
                            ' ''Log the error
                        End Try
                    End If

                    ' ''Ignore blank and incomplete rows
                    If (CSng(sngTq + sngSpeed + sngAF + sngTtlAF + sngTempPress + sngVar) > 0) Or Not (grdECMData(i, 2) Is Nothing) Then
                        ' ''Create the new density object model
                        Dim p As Point = New Point()

                        ' ''Populate the data

                        With p
                            ' A row reaches this point when its numeric values sum to more than
                            ' zero or its color cell is set; a row holding only a static pressure
                            ' of -0.5 and no color sums to -0.5 and is dropped.
                            If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.Torque Then
                                .TorquePercent = sngTq
                            Else
                                .TorquePercent = sngTq
                            End If
                            ' Column 1 is converted implicitly to the point's Enabled flag.
                            .Enabled = grdECMData(i, 1)
                            .ActualAirflow = sngAF
                            .ObjectiveAirflow = sngTtlAF
                            .StaticPressure = sngTempPress
                            .Speed = sngSpeed
                            .InputWatts = sngVar
                            .Weight = wt
                            ' Only the third value comes from the grid; the first two are passed
                            ' as zero.
                            .RegressionError = New ECM_Objects.ZALVOLOR.Airflow.PointRegressionError(0, 0, err)
                            .Notes1 = grdECMData(i, 11)
                            .Notes2 = grdECMData(i, 12)
                            .Notes3 = grdECMData(i, 13)
                            ' A row with no color cell is drawn in black.
                            If grdECMData(i, 2) Is Nothing Then
                                .Color = Drawing.Color.Black
                            Else
                                ' The color is looked up by its name, such as "Blue" from the
                                ' column 2 combo list.
                                .Color = System.Drawing.Color.FromName(grdECMData(i, 2))
                            End If

                            ' Columns 11 to 14 are copied to the notes and motor command without
                            ' parsing.
                            .MotorCommand = grdECMData(i, 14)
                            ' RowNum counts kept rows only, so if grid rows 1, 2 and 4 hold data,
                            ' their points get RowNum 1, 2 and 3.
                            .RowNum = intCount
                        End With

                        ' ''Update the RPM count
                        Session.CurrentSessionStep.OriginalPoints.Add(p)

                        ' The counter advances only when a point is added, which keeps RowNum free
                        ' of gaps.
                        intCount += 1
                        ' ''End if for additions to the object model
                    End If

                    ' ''End of For Loop
                Next

                ' Algorithm versions 2 and 3 copy seven constants, A0 to A6, from the second
                ' constant sets. Every other version copies only A1 to A4 and also takes the error
                ' amount from the text box.
                If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then 'Air Temp Comp Method
                    Session.CurrentSessionStep.OriginalConstants.A0 = ActiveConstants2.ConstantA0
                    Session.CurrentSessionStep.OriginalConstants.A1 = ActiveConstants2.ConstantA1
                    Session.CurrentSessionStep.OriginalConstants.A2 = ActiveConstants2.ConstantA2
                    Session.CurrentSessionStep.OriginalConstants.A3 = ActiveConstants2.ConstantA3
                    Session.CurrentSessionStep.OriginalConstants.A4 = ActiveConstants2.ConstantA4
                    Session.CurrentSessionStep.OriginalConstants.A5 = ActiveConstants2.ConstantA5
                    Session.CurrentSessionStep.OriginalConstants.A6 = ActiveConstants2.ConstantA6
                    Session.CurrentSessionStep.CalculatedConstants.A0 = CalcConstants2.ConstantA0
                    Session.CurrentSessionStep.CalculatedConstants.A1 = CalcConstants2.ConstantA1
                    Session.CurrentSessionStep.CalculatedConstants.A2 = CalcConstants2.ConstantA2
                    Session.CurrentSessionStep.CalculatedConstants.A3 = CalcConstants2.ConstantA3
                    Session.CurrentSessionStep.CalculatedConstants.A4 = CalcConstants2.ConstantA4
                    Session.CurrentSessionStep.CalculatedConstants.A5 = CalcConstants2.ConstantA5
                    Session.CurrentSessionStep.CalculatedConstants.A6 = CalcConstants2.ConstantA6
                Else
                    Session.CurrentSessionStep.OriginalConstants.A1 = ActiveConstants.ConstantA1
                    Session.CurrentSessionStep.OriginalConstants.A2 = ActiveConstants.ConstantA2
                    Session.CurrentSessionStep.OriginalConstants.A3 = ActiveConstants.ConstantA3
                    Session.CurrentSessionStep.OriginalConstants.A4 = ActiveConstants.ConstantA4
                    Session.CurrentSessionStep.CalculatedConstants.A1 = CalcConstants.ConstantA1
                    Session.CurrentSessionStep.CalculatedConstants.A2 = CalcConstants.ConstantA2
                    Session.CurrentSessionStep.CalculatedConstants.A3 = CalcConstants.ConstantA3
                    Session.CurrentSessionStep.CalculatedConstants.A4 = CalcConstants.ConstantA4
                    ' A numeric text box value is stored as the error amount; anything else stores
                    ' 100.
                    If IsNumeric(Me.txtCalcError.Text) Then
                        Session.CurrentSessionStep.StatErrorAmount = CType(Me.txtCalcError.Text, Double)
                    Else
                        Session.CurrentSessionStep.StatErrorAmount = 100.0 'this guarantees an insignificant error that may force a recalc initially
                    End If
                End If

                ' ''Save the Max Airflow

                If Not Double.TryParse(Me.txtMaxAirflow.Text, blnOk) Then blnOk = 0
                ' The text is parsed in display units and converted to the converter's reference
                ' units; unparsable text stores 0, which InputsReadyForMathOptimization later
                ' rejects.
                _afUnitConverter.MaxValue = _afUnitConverter.Convert(blnOk, AirflowUnits, _afUnitConverter.RefUnits)

                ' The step keeps the same reference-unit maximum that the converter now holds.
                Session.CurrentSessionStep.MaxAirFlow = _afUnitConverter.MaxValue

            Catch ex As Exception
                ' ''Report the error
                MessageBox.Show("An unexpected error occurred.  Details follow:" & ControlChars.NewLine & ControlChars.NewLine & ex.ToString, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Dividing by 2^15 and comparing with Half.MaxValue (65504) checks each constant's scaled
    ''' size; 2,147,483,648 / 32,768 = 65,536 exceeds 65,504, so it fails.
    ''' </summary>
    Private Function CheckMotorConstants(ParamArray Constants As Double()) As Boolean
        For Each val As Double In Constants
            ' The first constant out of range ends the check with False; no constants at all
            ' return True.
            If Math.Abs(val / Math.Pow(2, 15)) > Half.MaxValue Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns False after telling the user why, or True when the stored points may go to the fit.
    ''' </summary>
    Private Function InputsReadyForMathOptimization() As Boolean
        ' ''Validate max airflow value
        If IsNumeric(Session.CurrentSessionStep.MaxAirFlow) = False OrElse Session.CurrentSessionStep.MaxAirFlow = 0 Then
            ' A max airflow of zero, which SaveDataToObjModel stores when the text box does not
            ' parse, stops the calculation.
            MessageBox.Show("Please provide a valid max airflow and try again.", "Max Airflow Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            InputsReadyForMathOptimization = False
            Return InputsReadyForMathOptimization
        End If

        'Ensure user wants to calculate with fewer than required techincally data points.
        If Session.CurrentSessionStep.OriginalPoints.Count < 9 Then
            ' This first warning counts all points, disabled ones included; answering No cancels,
            ' and Yes continues to the per-point checks.
            If MessageBox.Show("Accurate calculation of airflow constants requires at least 9 data points." & ControlChars.NewLine & ControlChars.NewLine & "These data points should be as widely distributed throughout the applicable static pressures and airflows as possible." & ControlChars.NewLine & ControlChars.NewLine & "There are less than 9 points. Do you want to calculate the airflow constants?", "Data Points Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Return False
            End If
        End If
        ' The counter tallies enabled points only, for the second warning below.
        Dim intCount As Integer = 0
        ' ''Verify that the appropriate airflow and temperature data are present
        For Each pnt As Point In Session.CurrentSessionStep.OriginalPoints
            ' Disabled points are neither counted nor checked for zero values.
            If pnt.Enabled Then
                intCount += 1
                ' Any enabled point with zero speed or zero measured airflow stops the run at
                ' once, before later points are checked.
                If (pnt.Speed = 0) Or (pnt.ActualAirflow = 0) Then
                    MsgBox("An Airflow or Speed value is zero." & vbCrLf & "Calculations cannot be completed.", MsgBoxStyle.Exclamation, "Data is missing")
                    InputsReadyForMathOptimization = False
                    Return InputsReadyForMathOptimization
                End If
            End If
        Next
        ' This warning appears only when the first did not, such as 10 points with 2 disabled: 10
        ' passes the total check, but 8 enabled points are too few.
        If intCount < 9 AndAlso Session.CurrentSessionStep.OriginalPoints.Count >= 9 Then
            If MessageBox.Show("Accurate calculation of airflow constants requires at least 9 data points." & ControlChars.NewLine & ControlChars.NewLine & "These data points should be as widely distributed throughout the applicable static pressures and airflows as possible." & ControlChars.NewLine & ControlChars.NewLine & "There are less than 9 points. Do you want to calculate the airflow constants?", "Data Points Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fits both constant sets to the step's measured points; the fit gives each point its
    ''' calculated counterpart and regression error, which the grid then shows.
    ''' </summary>
    Private Sub AnalyzeDataPoints(ByVal DisplayWarnings As Boolean)
        ' Both constant sets are fitted, the inputs are always validated first, and the caller's
        ' choice decides whether fit warnings are shown.
        RunOpt(Optimization.CalculationModeOptions.CalculateBothConstants, True, DisplayWarnings)
    End Sub

    Private Sub RunOpt(Mode As Optimization.CalculationModeOptions, Optional ValidatePoints As Boolean = True, Optional ByRef DisplayWarnings As Boolean = True)
        ' When validation fails, blnRunManual is cleared and no optimization runs.
        If ValidatePoints AndAlso Not InputsReadyForMathOptimization() Then blnRunManual = False : Exit Sub

        ' Index 0 selects non-linear regression; any other index, including -1 when nothing is
        ' selected, selects Powell.
        Dim i As Integer = cboOptMethod.SelectedIndex
        Dim method As Optimization.SolutionMethodOptions
        If i = 0 Then
            method = Optimization.SolutionMethodOptions.NonLinearRegression
        Else
            method = Optimization.SolutionMethodOptions.Powell
        End If
        ' DisplayWarnings is passed on by reference, so a change RunOptimization makes reaches
        ' this method's caller.
        RunOptimization(method, Mode, DisplayWarnings)
    End Sub

    ''' <summary>
    ''' Holds the input built by the most recent RunOptimization call.
    ''' </summary>
    Private f As OptimizationInput

    ''' <summary>
    ''' Fits constants to the step's stored points and, on success, writes the calculated points,
    ''' constants and error amount back to the step.
    ''' </summary>
    Private Sub RunOptimization(Method As Optimization.SolutionMethodOptions, Optional Mode As Optimization.CalculationModeOptions = Optimization.CalculationModeOptions.CalculateBothConstants, Optional ByRef DisplayWarnings As Boolean = True)
        Dim input As New OptimizationInput()

        'Can assign knowns from the current sess step to the calc input
        input.Points = Session.CurrentSessionStep.OriginalPoints
        ' The input takes the step's point list and maximum airflow as last saved, not the grid's
        ' current contents.
        input.MaxAirflow = Session.CurrentSessionStep.MaxAirFlow

        ' Only the A0-A2-A4 mode also passes the step's calculated constants; every mode passes
        ' the original constants.
        If Mode = Optimization.CalculationModeOptions.CalculateA0A2A4 Then
            input.CalcConstants = Session.CurrentSessionStep.CalculatedConstants
            input.Constants = Session.CurrentSessionStep.OriginalConstants
        Else
            input.Constants = Session.CurrentSessionStep.OriginalConstants
        End If

        ' Airflow operating mode sets the points type to Torque, and every other mode sets it to
        ' Airflow.
        If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.Airflow Then
            input.PointsType = OptimizationInput.PointsTypeOptions.Torque
        Else
            input.PointsType = OptimizationInput.PointsTypeOptions.Airflow
        End If

        ' The new input is kept in the field f before the calculation runs.
        f = input

        ' ''Initialize the optimization constants calculation with the required information
        Dim objOptimization As New Optimization(input) With {
            .SolutionMethod = Method
        }
        ' Non-linear regression is judged by percent error and Powell by R2 error; the label text
        ' changes to match.
        If Method = Optimization.SolutionMethodOptions.NonLinearRegression Then
            objOptimization.BestFitMethod = Optimization.BestFitOptions.PercentError
            lblError.Text = "% Error:"
        Else
            ' Both branches set R2 fitting and differ only in label text, which shows "Goodness of
            ' Fit:" for algorithm versions 2 and 3.
            If (Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3) Then 'Air Temp Comp Method
                objOptimization.BestFitMethod = Optimization.BestFitOptions.R2Error
                lblError.Text = "Goodness of Fit:"
            Else
                objOptimization.BestFitMethod = Optimization.BestFitOptions.R2Error
                lblError.Text = "R2 Error:"
            End If
        End If

        ' ''Check for warning messages
        If objOptimization.Calculate(Mode) Then
            ' ''Check for warning messages
            If objOptimization.WarningMessage = "" Then
                ' ''Do nothing.  No warnings to report
            Else
                ' After the user answers a warning, DisplayWarnings becomes False so a caller
                ' passing its own variable will not prompt again. A No answer also returns before
                ' any results are stored.
                If DisplayWarnings Then
                    If MessageBox.Show(objOptimization.WarningMessage & ControlChars.NewLine & ControlChars.NewLine & "Continue anyways? (Yes/No)", "ECM Toolbox - Airflow Characterization - Constants Calculation Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        blnRunManual = False
                        DisplayWarnings = False
                        Exit Sub
                    Else
                        ' A Yes answer sets blnRunManual, just as the no-prompt path below does.
                        blnRunManual = True
                        DisplayWarnings = False
                    End If
                Else
                    ' With warnings suppressed, the results are accepted without asking.
                    blnRunManual = True
                End If
            End If
            ' ''Load the Calculated Points
            Session.CurrentSessionStep.CalculatedPoints = objOptimization.Output.Points
            ' ''Load the Calculated Constants
            Session.CurrentSessionStep.CalculatedConstants.A1 = CType(objOptimization.Output.Constants.A1.ToString("N3"), Double)
            ' Each constant is rounded by formatting to text and reading it back; "N3" keeps three
            ' decimals, so 1.23456 becomes 1.235. Only A1 to A4 are written here.
            Session.CurrentSessionStep.CalculatedConstants.A2 = CType(objOptimization.Output.Constants.A2.ToString("N3"), Double)
            ' "E4" keeps five significant digits in exponent form, so 0.000123456789 becomes
            ' 0.00012346.
            Session.CurrentSessionStep.CalculatedConstants.A3 = CType(objOptimization.Output.Constants.A3.ToString("E4"), Double)
            Session.CurrentSessionStep.CalculatedConstants.A4 = CType(objOptimization.Output.Constants.A4.ToString("N3"), Double)

            If objOptimization.BestFitMethod = Optimization.BestFitOptions.PercentError Then
                ' The stored error amount comes from the same measure that chose the best fit.
                Session.CurrentSessionStep.StatErrorAmount = objOptimization.Output.PercentErrorAmount
            Else
                Session.CurrentSessionStep.StatErrorAmount = objOptimization.Output.R2ErrorAmount
            End If
        Else
            ' On a failed calculation the optimizer's own message is shown and the step's results
            ' are left unchanged.
            MessageBox.Show(objOptimization.ErrorMessage, "ECM Toolbox - Airflow Characterization - Constants Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub

End Class
