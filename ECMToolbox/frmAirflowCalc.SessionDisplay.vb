' Copies a loaded airflow session into the form. UpdateUI fills the info fields, rebuilds the step
' list in the tree, loads the current step's constants, writes one grid row per stored point,
' shows the fit error and then refreshes the controls and the graph. The nameplate voltage and
' horsepower combos are chosen by turning the stored option into a display string and selecting it
' only if that string is in the list. For voltage, the string depends on the form's current
' product type. Order matters: the product type is selected before the voltage and horsepower, and
' each converter's MaxValue is set before values are converted with it.
Imports ECM_Objects
Imports ECM_Objects.UnitConverter
Imports ECM_Objects.ZALVOLOR

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    'various unit converters to handle conversions

    'used to hold the static pressure from the graph so it can be added and displayed in the grid

    'holds used to hold the serial number

    Private Sub UpdateUI()
        'Beginning point for updating the GUI with the session information
        If Not Session Is Nothing AndAlso Not Session.Info Is Nothing Then
            ' Set first because every torque value in the grid is stored as a percent of maximum,
            ' and the converter uses this value as its base when the points are converted below.
            _tqUnitConverter.MaxValue = MaxTorque
            Text = "Airflow Characterization Session: " & Session.Info.Name
            MotorPoint.Enabled = False

            'put shortcut to the session info so less typing
            With Session.Info
                txtBlowerChar.Text = .BlowerCharData
                txtBlowerID.Text = .BlowerID
                txtBlowerScroll.Text = .BlowerScrollDesc
                txtDescription.Text = .GeneralDescription
                txtName.Text = .Name
                txtOutletDuct.Text = .OutletDuctDims
                txtSerialNumber.Text = .SerialNumber
                txtSystemID.Text = .SystemID
                txtMotorModel.Text = .MotorModelNumber
                txtVoltage.Text = .Voltage
                txtWheel.Text = .WheelSize
                ' Sets the index straight from the stored value, so the combo items must be in the
                ' same order as the stored numbering; an index outside the list makes the ComboBox
                ' throw.
                cboRotation.SelectedIndex = .DirectionOfRotation
                cboCutbackSlope.SelectedIndex = .CutbackSlope

                ' The stored product type is used as a dictionary key, and the combo is given the
                ' matching type's Name, not the key.
                cboMotorProductType.SelectedItem = Globals.MainForm.MotorTypeDictionary(.MotorProductType).Name
                ' Set after the product type, whose change refills the version list.
                cboAlgoVer.Text = .AlgorithmVersion

                ' Must run after the product type is selected, because GetNameplateVoltageString
                ' switches on the form's MotorProductType member, not on the session's value.
                SetNameplateVoltage(.NameplateVoltage)
                SetHorsepower(.Horsepower)

                ' Uses the form's MotorProductType member (no leading dot), while the next line
                ' passes the session's stored product type.
                UpdateCutbackSpeed(MotorProductType)
                UpdateImage(.MotorProductType)
            End With
            ' Any exception while rebuilding the step list is caught and ignored, so a missing or
            ' malformed tree never stops the rest of the display from updating.
            Try
                Dim node As TreeNode
                node = FindTreeNode("Session Steps", tvSession.Nodes.Item(0))
                ' Clears the "Session Steps" children before adding them again, so calling
                ' UpdateUI repeatedly does not duplicate entries.
                node.Nodes.Clear()
                Dim stepIndex As Integer
                For Each step1 As Airflow.SessionStep In Session.SessionSteps
                    ' An unnamed step gets a default name from its zero-based position. The name
                    ' is written back into the step object, so it stays once shown. For example,
                    ' an unnamed third step gets GetDefaultStepName(2).
                    If step1.Name = "" Then
                        step1.Name = GetDefaultStepName(stepIndex)
                    End If
                    node.Nodes.Add(step1.Name)
                    stepIndex += 1
                Next
            Catch ex As Exception

            End Try
            ' The step is marked "(current)" only when it is the last step. With three steps,
            ' index 2 gets the suffix and index 0 or 1 does not. The index must be within the
            ' list, or the lookup below throws.
            If Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1 Then
                lblSessionStep.Text = "Step Name: " & Session.SessionSteps(Session.CurrentSessionStepIndex).Name & " (current)"
            Else
                lblSessionStep.Text = "Step Name: " & Session.SessionSteps(Session.CurrentSessionStepIndex).Name
            End If

            'Grab the constants from the current step
            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                ' Algorithm versions 2 and 3 use seven coefficients, A0 to A6, held in the "2"
                ' constant controls. Both the original and the calculated set of the current step
                ' are copied.
                ActiveConstants2.ConstantA0 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A0
                ActiveConstants2.ConstantA1 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A1
                ActiveConstants2.ConstantA2 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A2
                ActiveConstants2.ConstantA3 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A3
                ActiveConstants2.ConstantA4 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A4
                ActiveConstants2.ConstantA5 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A5
                ActiveConstants2.ConstantA6 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A6

                CalcConstants2.ConstantA0 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A0
                CalcConstants2.ConstantA1 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A1
                CalcConstants2.ConstantA2 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A2
                CalcConstants2.ConstantA3 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A3
                CalcConstants2.ConstantA4 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A4
                CalcConstants2.ConstantA5 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A5
                CalcConstants2.ConstantA6 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A6
            Else
                ' All other algorithm versions use only four coefficients, A1 to A4, held in the
                ' older pair of constant controls. A0, A5 and A6 are ignored here.
                ActiveConstants.ConstantA1 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A1
                ActiveConstants.ConstantA2 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A2
                ActiveConstants.ConstantA3 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A3
                ActiveConstants.ConstantA4 = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants.A4

                CalcConstants.ConstantA1 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A1
                CalcConstants.ConstantA2 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A2
                CalcConstants.ConstantA3 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A3
                CalcConstants.ConstantA4 = Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedConstants.A4
            End If

            ' The label text is always refreshed, but it is visible only when the step records a
            ' source it was copied from.
            lblCopyFrom.Text = "Copied from: " & Session.SessionSteps(Session.CurrentSessionStepIndex).CopyFrom
            If Session.SessionSteps(Session.CurrentSessionStepIndex).CopyFrom <> "" Then
                lblCopyFrom.Visible = True
            Else
                lblCopyFrom.Visible = False
            End If

            ' The step's maximum airflow is kept in the converter's reference units. It is
            ' converted to the chosen display units and rounded to a whole number ("F0").
            _afUnitConverter.MaxValue = Session.CurrentSessionStep.MaxAirFlow
            txtMaxAirflow.Text = _afUnitConverter.Convert(_afUnitConverter.MaxValue, _afUnitConverter.RefUnits, AirflowUnits).ToString("F0")
            lblMaxCFM.Text = String.Format("Max Airflow ({0}):", UnitString(AirflowUnits))
            ' The copy label and text box mirror the main maximum-airflow pair and are refreshed
            ' from them, so they must be set after them.
            _maxAirflowCopyLbl.Text = lblMaxCFM.Text
            _maxAirflowCopyTxt.Text = txtMaxAirflow.Text

            ' Display the cfm and torque values in the grid.
            Dim i As Integer = 1

            'Grab the points and populate the grid with the point info
            'Populate the grid with the data from the Session variable
            InitGrid()
            ' GridUpdating is True only while the rows below are written, and is cleared after the
            ' loop.
            GridUpdating = True
            ' Row 0 is not used for points, which is why the count target is points plus one and
            ' the loop index starts at 1. For example, five points grow the grid to at least six
            ' rows and fill rows 1 to 5. This loop only adds rows.
            While grdECMData.Rows.Count < Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalPoints.Count + 1
                grdECMData.Rows.Add()
            End While

            For Each dataPoint As Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalPoints
                ' Column layout used throughout: 1 enabled, 2 color, 3 static pressure, 4 torque,
                ' 5 objective airflow, 6 actual airflow, 7 speed, 8 input watts, 9 weight, 10
                ' error, 11 to 13 notes, 14 motor command.
                grdECMData.Item(i, 2) = GetKnownColor(dataPoint.Color_ARGB)
                ' Torque is stored as a percent of the maximum set earlier, and is converted into
                ' the user's selected torque unit.
                Dim TorqueValue As Double = _tqUnitConverter.Convert(dataPoint.TorquePercent, TorqueUnit.PercentMaxValue, TorqueUnits)
                ' Newton-meters show three decimals and every other unit shows two. For example,
                ' 0.1234 shows as "0.123" in Nm, while 7.5 in another unit shows as "7.50".
                If TorqueUnits = UnitConverter.UnitOfMeasure.NewtonMeters Then
                    grdECMData.Item(i, 4) = TorqueValue.ToString("F3")
                Else
                    grdECMData.Item(i, 4) = TorqueValue.ToString("##0.00")
                End If
                grdECMData.Item(i, 1) = dataPoint.Enabled
                ' Airflow is stored in CFM and converted to the display unit, then rounded to
                ' whole units, so 412.6 displays as "413".
                Dim cfmValue As Double = _afUnitConverter.Convert(dataPoint.ActualAirflow, AirflowUnit.CFM, AirflowUnits)

                grdECMData.Item(i, 6) = cfmValue.ToString("F0")
                cfmValue = _afUnitConverter.Convert(dataPoint.ObjectiveAirflow, AirflowUnit.CFM, AirflowUnits)
                grdECMData.Item(i, 5) = cfmValue.ToString("F0")
                grdECMData.Item(i, 3) = dataPoint.StaticPressure
                grdECMData.Item(i, 7) = dataPoint.Speed
                grdECMData.Item(i, 8) = dataPoint.InputWatts
                grdECMData.Item(i, 9) = dataPoint.Weight
                grdECMData.Item(i, 11) = dataPoint.Notes1
                grdECMData.Item(i, 12) = dataPoint.Notes2
                grdECMData.Item(i, 13) = dataPoint.Notes3

                ' For an enabled point, the error of its calculated point is preferred. A disabled
                ' point, or one without a calculated error, falls back to its own RegressionError.
                ' If neither exists, a dash is shown. Errors use three decimals.
                If dataPoint.Enabled AndAlso (Not dataPoint.CalculatedPoint Is Nothing AndAlso _
                    Not dataPoint.CalculatedPoint.RegressionError Is Nothing) Then
                    'display error 
                    grdECMData.Item(i, 10) = FormatNumber(dataPoint.CalculatedPoint.RegressionError.DisplayError, 3)
                ElseIf Not dataPoint.RegressionError Is Nothing Then
                    grdECMData.Item(i, 10) = FormatNumber(dataPoint.RegressionError.DisplayError, 3)
                Else
                    grdECMData.Item(i, 10) = "-"
                End If
                grdECMData.Item(i, 14) = dataPoint.MotorCommand
                ' Records the grid row on the point so that later code can find the row for this
                ' point.
                dataPoint.RowNum = i
                ' The strike-out style is assigned after the row color is set, and only to
                ' disabled points.
                SetRowColor(grdECMData.Rows(i))
                If Not dataPoint.Enabled Then
                    grdECMData.Rows(i).Style = grdECMData.Styles("StrikeOut")
                End If
                i += 1
            Next
            ' Cleared only after every point row has been written.
            GridUpdating = False

            'display goodness of fit error values
            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                ' Versions 2 and 3 show the step's error as a percentage with four decimals, so
                ' 0.5 appears as 50.0000 with a percent sign.
                lblError.Text = "Goodness of Fit:"
                txtCalcError.Text = Session.SessionSteps(Session.CurrentSessionStepIndex).StatErrorAmount.ToString("P4")
            Else
                ' Other versions show the same stored amount as a plain number with four decimals,
                ' so 0.5 appears as "0.5000".
                lblError.Text = "R2 Error:"
                txtCalcError.Text = Session.SessionSteps(Session.CurrentSessionStepIndex).StatErrorAmount.ToString("N4")
            End If

            ' Runs after the grid and the constants are filled, so the controls and the airflow
            ' curve use the values just loaded.
            UpdateControls()
            UpdateGraph() ' Update values on the airflow curve

            ' Only BigBlock sessions change the emulation label. For any other product type, its
            ' visibility is left as it was.
            If Session.Info.MotorProductType = UserMemory.ProductTypes.BigBlock Then
                'determine if big block 5p0 2P3 Emulation is on
                Dim mem As New UserMemory5P0("")
                ' A new UserMemory5P0 instance is created here, and its Emulate2P3Airflow flag
                ' alone decides whether the label shows.
                If mem.Emulate2P3Airflow Then
                    lbl2P3Emulation.Visible = True
                Else
                    lbl2P3Emulation.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the horsepower only if its display string is already in the combo. If it is not, the
    ''' current selection stays unchanged and no error is raised.
    ''' </summary>
    Private Sub SetHorsepower(ByVal hp As Airflow.SessionInfo.HorsepowerOptions)
        If cboHorsepower.Items.Contains(GetHorsepowerString(hp)) Then
            cboHorsepower.SelectedItem = GetHorsepowerString(hp)
        End If
    End Sub


    ''' <summary>
    ''' Works like SetHorsepower: an unmatched or empty voltage string leaves the combo's current
    ''' selection unchanged.
    ''' </summary>
    Private Sub SetNameplateVoltage(ByVal voltageOption As Airflow.SessionInfo.VoltageOptions)
        If cboNameplateVoltage.Items.Contains(GetNameplateVoltageString(voltageOption)) Then
            cboNameplateVoltage.SelectedItem = GetNameplateVoltageString(voltageOption)
        End If
    End Sub

    ''' <summary>
    ''' Turns a stored voltage option into the nameplate text for the form's current product type.
    ''' The same option can read differently per type; for example, v230 is "240" for BigBlock but
    ''' "208-230" for Viper. Any option a type does not list returns an empty string.
    ''' </summary>
    Private Function GetNameplateVoltageString(ByVal voltageOption As Airflow.SessionInfo.VoltageOptions) As String
        Select Case MotorProductType
            Case UserMemory.ProductTypes.SMD_1K, UserMemory.ProductTypes.ECMtr, UserMemory.ProductTypes.ECM3
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "240"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Else
                        Return ""
                End Select

            ' DECStar has no v230 entry. v115 covers a dual rating and returns "120/240".
            Case UserMemory.ProductTypes.DECStar
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120/240"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.BigBlock, UserMemory.ProductTypes.BigBlock_B22
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "240"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Else
                        Return ""
                End Select

            ' Viper and Falcon map the same three options to the same strings, including v460 to
            ' "460".
            Case UserMemory.ProductTypes.Viper
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "208-230"
                    Case Airflow.SessionInfo.VoltageOptions.v460
                        Return "460"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.Falcon
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "208-230"
                    Case Airflow.SessionInfo.VoltageOptions.v460
                        Return "460"
                    Case Else
                        Return ""
                End Select

            ' FalconHD, Invertor and VIT accept only v115 and v230. v277 and v460 return an empty
            ' string for these types.
            Case UserMemory.ProductTypes.FalconHD
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "208-230"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.Invertor
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "208-230"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.VIT
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "208-230"
                    Case Else
                        Return ""
                End Select

            ' LECM recognizes only v115, so any other stored option selects nothing.
            Case UserMemory.ProductTypes.LECM
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Else
                        Return ""
                End Select

            ' Both 2.3 product types list all four options, and v230 is shown as "230" rather than
            ' "240".
            Case UserMemory.ProductTypes.ECM_2P3, UserMemory.ProductTypes.ECM2P3_IPM
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "230"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Airflow.SessionInfo.VoltageOptions.v460
                        Return "460"
                    Case Else
                        Return ""
                End Select

            ' BC034 uses the v277 option for a combined "208-230/277" rating and has no v230
            ' entry.
            Case UserMemory.ProductTypes.BC034
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "208-230/277"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.ODP_1K  'ODP motor
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"  '5P5 and 1K should be 120
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "240"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"                        '4P3 can be 277
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.CM_3P, UserMemory.ProductTypes.VSP3
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "230"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.SMD_2K
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "240"
                    Case Else
                        Return ""
                End Select

            Case UserMemory.ProductTypes.ODP_2K
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "120"
                    Case Airflow.SessionInfo.VoltageOptions.v230
                        Return "240"
                    Case Else
                        Return ""
                End Select

            ' VSP5 reports v115 as a dual "115/230" rating. Its v230 option falls to the empty
            ' string.
            Case UserMemory.ProductTypes.VSP5
                Select Case voltageOption
                    Case Airflow.SessionInfo.VoltageOptions.v115
                        Return "115/230"
                    Case Airflow.SessionInfo.VoltageOptions.v277
                        Return "277"
                    Case Else
                        Return ""
                End Select

            ' A product type with no case here returns an empty string for every voltage.
            Case Else
                Return ""
        End Select
        Return ""
    End Function

End Class
