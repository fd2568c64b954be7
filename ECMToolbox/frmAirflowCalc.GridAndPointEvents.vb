Imports ZALVOLOR.Graphing

Imports C1.Win.C1FlexGrid

Imports ECM_Objects.ZALVOLOR.Airflow


Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

#Region " MEMBER VARIABLES "

#End Region

#Region " PROPERTIES "


#End Region

#Region " EVENT HANDLERS "

    Private Sub cmdCopyToActive_Click(sender As Object, e As EventArgs) _
    Handles cmdCopyToActive.Click

        ' OrElse keeps non-numeric text from reaching the comparison. The comparison converts the
        ' text to a number.
        If Not IsNumeric(txtMaxAirflow.Text) OrElse txtMaxAirflow.Text <= 0 Then
            MsgBox("The Max Airflow value is invalid.  Please provide a valid value.", _
                MsgBoxStyle.Critical, _
                "Max Airflow Error")
            Return
        End If

        ' Validate the active constants
        Dim calc As Controls_Configuration.A_Constants = CalcConstants
        ' Algorithm versions 2 and 3 use the seven-constant control (A0 to A6). Every other
        ' version uses the four-constant control (A1 to A4). The copy and reset steps below follow
        ' the same split.
        If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
            If Not CheckMotorConstants(CalcConstants2.ConstantA0, CalcConstants2.ConstantA1, CalcConstants2.ConstantA2, CalcConstants2.ConstantA3, CalcConstants2.ConstantA4, CalcConstants2.ConstantA5, CalcConstants2.ConstantA6) Then
                MessageBox.Show("The Active Constants are invalid.  Please provide valid values and try again.", "Active Constants Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        Else
            If Not CheckMotorConstants(calc.ConstantA1, calc.ConstantA2, calc.ConstantA3, calc.ConstantA4) Then
                MessageBox.Show("The Active Constants are invalid.  Please provide valid values and try again.", "Active Constants Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        End If
        calc = Nothing


        If MsgBox("If you continue, the calculated constants will become the active constants and a new step will be started." & _
                    vbLf & "Do you want to continue?", MsgBoxStyle.YesNo, "Create a new step?") = MsgBoxResult.Yes Then

            ' This save stores the grid into the current step before the index moves to the new
            ' step. The second save further down then stores the grid into the new step.
            SaveDataToObjModel()

            ' Create a new session step
            Dim session_step As New ECM_Objects.ZALVOLOR.Airflow.SessionStep
            session_step.Name = GetDefaultStepName(Session.SessionSteps.Count)
            Session.SessionSteps.Add(session_step)
            ' After this line, CurrentSessionStep is the step just added. Count - 2 on the next
            ' line is the step before it, so at least one step must exist before the Add.
            Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1
            Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.AirflowMode
            Session.CurrentSessionStep.MaxAirFlow = Session.SessionSteps(Session.SessionSteps.Count - 2).MaxAirFlow
            Session.CurrentSessionStep.StatErrorAmount = 100 ' Reset error to 100% by default

            ' Copy any data common to both steps
            If Session.SessionSteps.Count = 2 Then
                ' A count of 2 means the new step is the second one, so it takes its data from the
                ' first step's torque data. Any later step copies the airflow data of the step
                ' before it.
                CopyTorqueDataToAirflow()
            Else
                CopyAirflowDataToNextStep()
            End If

            ' Set Active Calculated Constants (MA, CFM, etc)
            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                txtCalcError.Text = "0"
                ActiveConstants2.ConstantA0 = CalcConstants2.ConstantA0
                ActiveConstants2.ConstantA1 = CalcConstants2.ConstantA1
                ActiveConstants2.ConstantA2 = CalcConstants2.ConstantA2
                ActiveConstants2.ConstantA3 = CalcConstants2.ConstantA3
                ActiveConstants2.ConstantA4 = CalcConstants2.ConstantA4
                ActiveConstants2.ConstantA5 = CalcConstants2.ConstantA5
                ActiveConstants2.ConstantA6 = CalcConstants2.ConstantA6

                ' The calculated constants are zeroed once copied, so the new step starts with no
                ' calculated result.
                CalcConstants2.ConstantA0 = 0
                CalcConstants2.ConstantA1 = 0
                CalcConstants2.ConstantA2 = 0
                CalcConstants2.ConstantA3 = 0
                CalcConstants2.ConstantA4 = 0
                CalcConstants2.ConstantA5 = 0
                CalcConstants2.ConstantA6 = 0
            Else
                txtCalcError.Text = "100"
                ActiveConstants.ConstantA1 = CalcConstants.ConstantA1
                ActiveConstants.ConstantA2 = CalcConstants.ConstantA2
                ActiveConstants.ConstantA3 = CalcConstants.ConstantA3
                ActiveConstants.ConstantA4 = CalcConstants.ConstantA4

                ' Reset Calculated Constants (ie MA, CFM, watts, etc..)
                CalcConstants.ConstantA1 = 0
                CalcConstants.ConstantA2 = 0
                CalcConstants.ConstantA3 = 0
                CalcConstants.ConstantA4 = 0
            End If

            ' Update operating mode control
            SetMtrOpPointRange()

            ' Write calculated constants to the motor
            WriteConstantsToMotor(sender, e)

            SaveDataToObjModel()

            UpdateUI()

            ' Leaving and re-entering the current cell reapplies the border and highlight styles
            ' after UpdateUI has refreshed the grid.
            grdECMData_LeaveCell(sender, e)
            grdECMData_EnterCell(sender, e)

            DirtyFlagAirFlow = True
        End If

    End Sub

    Private Sub cmdPreviousStep_Click(sender As Object, e As EventArgs) _
    Handles cmdPreviousStep.Click

        ' The index stays at or above 0. UpdateUI runs even when the index did not change.
        If Session.CurrentSessionStepIndex - 1 >= 0 Then
            Session.CurrentSessionStepIndex -= 1
        End If

        UpdateUI()

    End Sub

    Private Sub cmdNextStep_Click(sender As Object, e As EventArgs) _
    Handles cmdNextStep.Click

        ' The index stays at or below the last step, Count - 1.
        If Session.CurrentSessionStepIndex + 1 <= Session.SessionSteps.Count - 1 Then
            Session.CurrentSessionStepIndex += 1
        End If

        UpdateUI()

    End Sub

    Private Sub grdECMData_AfterAddRow(sender As Object, e As RowColEventArgs) _
    Handles grdECMData.AfterAddRow

        DirtyFlagAirFlow = True

        InitializeRowNumbering()

        SaveDataToObjModel()

        UpdateUI()

    End Sub

    Private Sub grdECMData_AfterDeleteRow(sender As Object, e As RowColEventArgs) _
    Handles grdECMData.AfterDeleteRow

        ' Row 0 is the fixed header, so 101 rows give 100 data rows.
        If grdECMData.Rows.Count < 100 Then
            grdECMData.Rows.Count = 101 ' Minimum number of rows = 100
        End If

        DirtyFlagAirFlow = True

        InitializeRowNumbering()

        SaveDataToObjModel()

        UpdateUI()

    End Sub

    Private Sub grdECMData_AfterDragRow(sender As Object, e As DragRowColEventArgs) _
    Handles grdECMData.AfterDragRow

        DirtyFlagAirFlow = True

        ' Row captions still hold the numbering from before the drag. Each calculated point finds
        ' its row by the old caption and takes that row's new index as its RowNum.
        For Each pt As ECM_Objects.ZALVOLOR.Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
            For i As Integer = 1 To grdECMData.Rows.Count - 1
                If pt.RowNum = grdECMData.Rows(i).Caption Then
                    ' A row dragged past the last original point is clamped to it. For example,
                    ' with 5 original points, a point whose row ends up at row 8 gets RowNum "5".
                    If i > Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalPoints.Count Then
                        pt.RowNum = CStr(Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalPoints.Count)
                        Exit For
                    Else
                        pt.RowNum = CStr(i)
                        Exit For
                    End If
                End If
            Next
        Next

        SaveDataToObjModel()

        UpdateUI()

    End Sub

    Private Sub grdECMData_BeforeEdit(sender As Object, e As RowColEventArgs) _
    Handles grdECMData.BeforeEdit

        ' Column 1 is the Enabled check column. On a disabled row, only that column can be edited.
        If grdECMData(e.Row, 1) = False And Not (e.Col = 1) Then
            e.Cancel = True
        End If

    End Sub

    Private Sub CalcConstants_ValueChanged() _
    Handles CalcConstants.ValueChanged

        SaveDataToObjModel()

        UpdateUI()

    End Sub

    Private Sub frmAirFlowCalc_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles Me.Closing

        StopMotor()

        ' This waits at most 1000 ms for the stop to finish, checking every c_read_timeout (200
        ' ms), so it makes about five checks. The close goes on even if the motor is still
        ' stopping.
        Dim time_out As Date = Now.AddMilliseconds(1000)
        While m_StoppingMotor = True And Now < time_out
            Threading.Thread.Sleep(c_read_timeout)
        End While

        If DirtyFlagAirFlow Then
            If MessageBox.Show("Would you like to save before closing?", "Save Changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' A failed save cancels the close so the data stays open. Answering No closes
                ' without saving.
                If Not Save(Globals.Settings.AIRFLOW_DATA_FILE_PATH) Then
                    e.Cancel = True
                End If
            End If
        End If

        ' Close perf mon dlg if it is open
        If dlgPerfMon IsNot Nothing Then
            dlgPerfMon.Close()
            dlgPerfMon = Nothing
        End If

    End Sub

    Private Sub grdECMData_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles grdECMData.KeyDown

        ' Use these default commands

        If e.Control Then
            Select Case e.KeyCode
                Case Keys.C, Keys.Insert
                    ' The True argument keeps the copied data on the clipboard after the
                    ' application exits.
                    Clipboard.SetDataObject(grdECMData.Clip, True)

                Case Keys.X
                    Clipboard.SetDataObject(grdECMData.Clip)
                    With grdECMData.Selection
                        .Data = Nothing
                    End With
                    If grdECMData.Rows.Count < 100 Then
                        grdECMData.Rows.Count = 101 ' Min number of rows = 100
                    End If
                    SaveDataToObjModel()
                    UpdateUI()
                    DirtyFlagAirFlow = True

                Case Keys.V
                    Dim obj As IDataObject = Clipboard.GetDataObject
                    If obj.GetDataPresent(Type.GetType("System.String")) Then
                        ' The selection is stretched from the current cell to the bottom-right
                        ' corner so that multi-row, multi-column clipboard text can fill in from
                        ' the current cell. The next line then shrinks the selection back to that
                        ' one cell.
                        grdECMData.Select(grdECMData.Row, grdECMData.Col, grdECMData.Rows.Count - 1, grdECMData.Cols.Count - 1, False)
                        grdECMData.Clip = obj.GetData(Type.GetType("System.String"))
                        grdECMData.Select(grdECMData.Row, grdECMData.Col, False)
                        SaveDataToObjModel()
                        UpdateUI()
                        DirtyFlagAirFlow = True
                    End If

            End Select
        End If

        ' ================================================
        ' Extend the "Delete" command
        ' "delete" from any of the "cfm_ma" cells will invalidate the operating modes parameter
        ' Will need to remove all of the calculations.
        ' Will need to copy form airflow mode into temp memberspace.
        ' ===============================================

        If e.KeyCode = Keys.Delete Then
            Clipboard.SetDataObject(grdECMData.Clip)
            Dim selection As CellRange = grdECMData.Selection
            With selection

                ' If selection is for single row
                ' remove corresponding calc point from session step
                ' then renumber calc points below the deleted row
                If .r1 = .r2 AndAlso .c1 = 1 AndAlso .c2 = grdECMData.Cols.Count - 1 Then
                    If Not Session.CurrentSessionStep.CalculatedPoints Is Nothing Then
                        For Each pt As ECM_Objects.ZALVOLOR.Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
                            If CDbl(pt.RowNum) = grdECMData.Row Then
                                ' Delete the calc point
                                Session.CurrentSessionStep.CalculatedPoints.Remove(pt)
                                ' Remove point from graph
                                afgraph.RemovePoint(pt)
                                ' The loop stops right after Remove so that it does not keep going
                                ' over the collection it just changed.
                                Exit For
                            End If
                        Next

                        ' Renumber the remaining calc points
                        For Each pt As ECM_Objects.ZALVOLOR.Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
                            ' If the pt number is according to our deleted row number
                            ' reduce the point number by one
                            If CDbl(pt.RowNum) >= .r1 Then
                                pt.RowNum = CDbl(pt.RowNum) - 1
                            End If
                        Next
                    End If
                End If

                .Data = Nothing ' Delete selected content
                If grdECMData.Rows.Count < 100 Then
                    grdECMData.Rows.Count = 101 ' Min number of rows = 100
                End If
                SaveDataToObjModel()
                UpdateUI()
                DirtyFlagAirFlow = True
            End With

            ' Ignore Left key when user is on the "Enabled" column
        ElseIf e.KeyCode = Keys.Left AndAlso grdECMData.Cols(grdECMData.Col - 1).AllowEditing = False Then
            e.Handled = True
            grdECMData.Col = grdECMData.Col - 2
        End If

    End Sub

    Private Sub grdECMData_DoubleClick(sender As Object, e As EventArgs) _
    Handles grdECMData.DoubleClick

        ' When user double clicks the MA or CFM point 
        ' - Set the Motor Operating Point.
        ' - Only do this when motor is running.


        If Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1 _
        AndAlso (cmdStartStop.Text = "Stop Motor" _
        And grdECMData(grdECMData.Row, 1) = True) Then

            ' Motor adjustment mode takes its operating point from column 4. Airflow mode takes it
            ' from column 5. Only values above zero are used.
            If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.MotorAdjustmentMode Then
                If grdECMData(grdECMData.Row, 4) > 0 Then 'maHigh
                    cfnMtrOpPoint.Value = grdECMData(grdECMData.Row, 4) 'maHigh
                End If

            Else
                'Motor operating Mode is AirFlowMode
                If grdECMData(grdECMData.Row, 5) > 0 Then 'cfm
                    cfnMtrOpPoint.Value = grdECMData(grdECMData.Row, 5) 'cfm
                End If
            End If

        End If

    End Sub

    Private Sub grdECMData_Click(sender As Object, e As EventArgs) _
    Handles grdECMData.Click

        ' If user clicks on a CFM or MA point
        ' that does not have a value, set it to zero.

        If grdECMData(grdECMData.Row, grdECMData.Col) IsNot Nothing _
        AndAlso grdECMData(grdECMData.Row, grdECMData.Col).ToString = "" _
        AndAlso ((grdECMData.Col = 4) Or (grdECMData.Col = 5) Or (grdECMData.Col = 6) Or (grdECMData.Col = 7) Or (grdECMData.Col = 3)) Then
            grdECMData(grdECMData.Row, grdECMData.Col) = 0
        End If

    End Sub

    Private Sub grdECMData_EnterCell(sender As Object, e As EventArgs) _
    Handles grdECMData.EnterCell

        ' Disallow entering data in columns with AllowEditing = False
        ' Q: What is AllowEditing for Column 1?
        ' A: Enabled

        If (Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1) _
        AndAlso (grdECMData.Col + 1 < grdECMData.Cols.Count) _
        AndAlso grdECMData.Cols(grdECMData.Col).AllowEditing = False Then
            grdECMData.Col += 1
        End If

        ' ==================================================================
        ' add border for the 'cfm', 'ma', 'stat p' cells 
        ' when the motor starts, visible should set to true
        ' =================================================================
        If MotorState = MotorStates.Running Then
            ' Each named style is created once on first use and reused after that.
            Dim myBorder As CellStyle = grdECMData.Styles("MyBorder")
            If myBorder Is Nothing Then
                myBorder = grdECMData.Styles.Add("MyBorder")
                myBorder.Border.Style = BorderStyleEnum.Fillet
                myBorder.Border.Width = 1
            End If

            With grdECMData.GetCellRange(grdECMData.Row, 7) ' stat p
                .Style = myBorder
            End With

            With grdECMData.GetCellRange(grdECMData.Row, 4) ' cfm/ma
                .Style = myBorder
            End With

        End If
        ' ==================================================================
        ' add highlight for cell with focus
        ' =================================================================
        Dim mySelect As CellStyle = grdECMData.Styles("MySelect")
        If mySelect Is Nothing Then
            mySelect = grdECMData.Styles.Add("MySelect")
            mySelect.BackColor = Color.Yellow
        End If

        ' Column 1 gets no highlight.
        If grdECMData.Col <> 1 Then 'not have background for check colum cells
            With grdECMData.GetCellRange(grdECMData.Row, grdECMData.Col) 'add selection fro  B to L
                .Style = mySelect
            End With
        End If

    End Sub

    Private Sub grdECMData_LeaveCell(sender As Object, e As EventArgs) _
    Handles grdECMData.LeaveCell

        'remove selection for row
        With grdECMData.GetCellRange(grdECMData.Row, 7)
            .Style = Nothing
        End With

        With grdECMData.GetCellRange(grdECMData.Row, 4)
            .Style = Nothing
        End With

        With grdECMData.GetCellRange(grdECMData.Row, grdECMData.Col)
            .Style = Nothing
        End With

    End Sub

    Private Sub grdECMData_ChangeEdit(sender As Object, e As EventArgs) _
    Handles grdECMData.ChangeEdit

        DirtyFlagAirFlow = True

    End Sub

    Private Sub grdECMData_CellChanged(sender As Object, e As RowColEventArgs) _
    Handles grdECMData.CellChanged

        ' Note: If you modify this event handler, please 
        ' note that grids automatically cause this event to
        ' occur whenever you add rows, remove rows, reorder the
        ' the rows, etc.

        If Not GridUpdating AndAlso grdECMData.Col = 1 Then
            DirtyFlagAirFlow = True
        End If

    End Sub

#End Region ' EVENT HANDLERS


#Region " POINT EVENT HANDLERS "
    Private Sub afgraph_OnPointEnabledChanged(key As Object, enabled As Boolean) _
    Handles afgraph.OnPointEnabledChanged

        ' Note: We are using "object" as opposed to "PointKey", as defined
        '       in frmAirflow.vb, because of a "COM Visible" error that prevents
        '       access to the user-defined object (PointKey) from an outside
        '       assembly (ZALVOLORGraphing.DLL).
        Dim pt As PointKey = CType(key, PointKey)
        pt.AirflowPoint.Enabled = enabled
        ' ListIndex is used directly as the grid row. Row 0 is the header.
        grdECMData(pt.ListIndex, 1) = enabled
        ' Set row color based on "Enabled"
        If enabled Then
            ' The style is cleared first so the strike-out does not remain under the row color.
            grdECMData.Rows(pt.ListIndex).Style = Nothing
            SetRowColor(grdECMData.Rows(pt.ListIndex))
        Else
            grdECMData.Rows(pt.ListIndex).Style = grdECMData.Styles("StrikeOut")
        End If

    End Sub

    Private Sub afgraph_OnPointWeightChanged(key As Object, weight As ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions) _
    Handles afgraph.OnPointWeightChange

        ' Note: We are using "object" as opposed to "PointKey", as defined
        '       in frmAirflow.vb, because of a "COM Visible" error that prevents
        '       access to the user-defined object (PointKey) from an outside
        '       assembly (ZALVOLORGraphing.DLL).
        Dim pt As PointKey = CType(key, PointKey)
        pt.AirflowPoint.Weight = weight
        ' Column 9 holds the point weight.
        grdECMData(pt.ListIndex, 9) = weight

    End Sub

    Private Sub afgraph_OnPointsSelectedChanged(selectedPointKeys() As Object) _
    Handles afgraph.OnPointsSelectedChanged

        ' Note: We are using "object" as opposed to "PointKey", as defined
        '       in frmAirflow.vb, because of a "COM Visible" error that prevents
        '       access to the user-defined object (PointKey) from an outside
        '       assembly (ZALVOLORGraphing.DLL).
        ignoreSelectionChanges = True
        Try

            If Not grdECMData Is Nothing AndAlso Not grdECMData.Rows Is Nothing Then
                grdECMData.Redraw = False
                For i As Integer = 1 To grdECMData.Rows.Count - 1
                    grdECMData.Rows(i).Selected = False
                Next

                For i As Integer = 1 To grdECMData.Rows.Count - 1
                    If Not selectedPointKeys Is Nothing Then
                        For Each key As Object In selectedPointKeys
                            Dim pt As PointKey = CType(key, PointKey)
                            If pt.ListIndex = i Then
                                grdECMData.Rows(i).Selected = True
                                ' Row is set for each match, so the last selected row in grid
                                ' order ends up as the current row.
                                grdECMData.Row = i
                                Exit For
                            End If
                        Next
                    End If
                Next
                grdECMData.Redraw = True
            End If

        Catch ex As Exception
        End Try
        grdECMData.Focus()
        ignoreSelectionChanges = False

    End Sub


    Private Sub afgraph_OnPointRequestDelete(deletePointKeys() As Object) _
    Handles afgraph.OnPointRequestDelete

        ' Note: We are using "object" as opposed to "PointKey", as defined
        '       in frmAirflow.vb, because of a "COM Visible" error that prevents
        '       access to the user-defined object (PointKey) from an outside
        '       assembly (ZALVOLORGraphing.DLL).
        If MessageBox.Show("Delete the " & deletePointKeys.Length & " selected points?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Delete all of the points in deletePoints
            For Each key As Object In deletePointKeys
                Dim pt As PointKey = CType(key, PointKey)
                ' Keys with no matching original point are skipped. The grid row is index + 1
                ' because row 0 is the header.
                Dim index As Integer = Session.CurrentSessionStep.OriginalPoints.IndexOf(pt.AirflowPoint)
                If index > -1 Then
                    Dim airflowPt As ECM_Objects.ZALVOLOR.Airflow.Point = Session.CurrentSessionStep.OriginalPoints(index)
                    If Not Session.CurrentSessionStep.CalculatedPoints Is Nothing Then
                        For Each calcPt As ECM_Objects.ZALVOLOR.Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
                            ' The calculated point that shares the deleted point's RowNum is
                            ' removed together with it.
                            If airflowPt.RowNum = calcPt.RowNum Then
                                Session.CurrentSessionStep.CalculatedPoints.Remove(calcPt)
                                afgraph.RemovePoint(calcPt)
                                Exit For
                            End If
                        Next
                    End If

                    'Remove User Entered point which was dragged into the calculated airflow region
                    Session.CurrentSessionStep.OriginalPoints.Remove(airflowPt)

                    ' Delete point from internal and display
                    afgraph.RemovePoint(airflowPt)
                    grdECMData.RemoveItem(index + 1)
                End If
            Next

            ' Renumber calculated points row number after deletion of AirflowPoint
            For Each pt As ECM_Objects.ZALVOLOR.Airflow.Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
                ' RemoveItem leaves the remaining captions unchanged, so each calculated point
                ' finds its old caption's new position. For example, after row 3 is deleted,
                ' RowNum "5" is found at row 4 and becomes "4".
                For i As Integer = 1 To grdECMData.Rows.Count - 1
                    If pt.RowNum = grdECMData.Rows(i).Caption Then
                        pt.RowNum = CStr(i)
                        Exit For
                    End If
                Next
            Next

            SaveDataToObjModel()
            UpdateUI()

        End If

    End Sub

#End Region ' POINT EVENT HANDLERS


End Class
