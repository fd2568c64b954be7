' Keeps the airflow calculator form's controls in step with the session and the motor: it turns
' horsepower options into display text for each motor product type, swaps the motor image and
' label, and enables or disables buttons, grid columns and constant panels depending on whether
' the current session step is the first or the last. UpdateControls ends by calling
' UpdateStartStop, which calls UpdateFreezeControl when the motor is stopped, so one call
' refreshes all three. UpdateGraph rebuilds the graph for the current step and syncs point
' selection with the selected grid rows, holding ignoreSelectionChanges true while it does.
' ResetGrid clears the data cells while GridUpdating is set.
#Region " Imports "

Imports System.ComponentModel
Imports System.ComponentModel.TypeConverter
Imports ECM_Toolbox.Classes
Imports System.Text

Imports ECM_Objects
Imports ECM_Objects.UnitConverter
Imports ECM_Objects.UserMemory
Imports ECM_Objects.ZALVOLOR.Airflow


#End Region

Partial Public Class frmAirflowCalc
    Inherits Form


#Region " Private Methods "

    ''' <summary>
    ''' The label is picked by MotorProductType first and hp second, so one enum value can give
    ''' different text: Between_1_And_3 yields "1 (Up to 1200 RPM)" for BLDC_Commercial or ECM3 but
    ''' "1" for ECM1100. Any pairing not listed returns an empty string rather than throwing.
    ''' </summary>
    Private Function GetHorsepowerString(ByVal hp As ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions) As String

        Select Case MotorProductType
            ' This is the largest table; options that share a fraction are told apart by their RPM
            ' suffix, e.g. One_Half gives "1/2 (Up to 1200 RPM)" and One_Half_Above_1200_RPM gives
            ' "1/2 (Up to 1800 RPM)".
            Case ProductTypes.BLDC_Commercial, ProductTypes.ECM3  '-- 9 : BPM Brushless DC; 1/5, 1/4, 1/3
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Between_1_And_3 : Return "1 (Up to 1200 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Less_Than_1_4 : Return "1/15"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Fifth : Return "1/5"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Fifth_Special : Return "1/5 Special"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2 (Up to 1200 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half_Above_1200_RPM : Return "1/2 (Up to 1800 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Point_Eight : Return "1.8"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Quarter : Return "1/4"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Sixth : Return "1/6"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Special : Return "1 (Up to 1800 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Tenth : Return "1/10"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third : Return "1/3 (Up to 1200 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third_CE : Return "1/3 (Up to 1800 RPM - CE only)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third_Special : Return "1/3 (Up to 1800 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Other_Motor : Return "1/20"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4 (Up to 1200 RPM - Short Stack)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter_New : Return "3/4 (Up to 1800 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter_Long_Stack : Return "3/4 (Up to 1200 RPM - Long Stack)"
                    Case Else : Return ""
                End Select

            ' ECM1100 and ECM1200 share the four plain fractions, plus four options that carry
            ' both an RPM limit and a torque figure.
            Case ProductTypes.ECM1100, ProductTypes.ECM1200
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Between_1_And_3 : Return "1"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third : Return "1/3"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_1200 : Return "1 Up to 1200 RPM (75 Oz-Ft)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_2000 : Return "1 Up to 2000 RPM (40 Oz-Ft)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_3rd_2700 : Return "1/3 Up to 2700 RPM (11 Oz-Ft)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_4th_1050 : Return "3/4 Up to 1050 RPM (64 Oz-Ft)"
                    Case Else : Return ""
                End Select

            ' These four product types have no horsepower labels, so every hp value yields "".
            Case ProductTypes.X13_Commercial
                Return ""

            Case ProductTypes.ECM_PSC
                Return ""

            Case ProductTypes.GECM
                Return ""

            Case ProductTypes.SupplyBLDC
                Return ""

            Case ProductTypes.PSC
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Fifth : Return "1/15"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Tenth : Return "1/10"
                    Case Else : Return ""
                End Select

            Case ProductTypes.XP10
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Sixth : Return "1/6"
                    Case Else : Return ""
                End Select

            ' ECM/BK91, BK92/ECM13 and the Case Else branch hold identical four-entry tables but
            ' are separate branches, so editing one leaves the others unchanged.
            Case ProductTypes.ECM, ProductTypes.BK91
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Between_1_And_3 : Return "1"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third : Return "1/3"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4"
                    Case Else : Return ""
                End Select

            Case ProductTypes.XH11
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Less_Than_1_4 : Return "1/15"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Eighth : Return "1/8"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Eighth_Special : Return "1/8 (Up to 1800 RPM)"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Quarter : Return "1/4"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Quarter_Special : Return "1/4 (Up to 1800 RPM)"
                    Case Else : Return ""
                End Select

            Case ProductTypes.CD14
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4"
                    Case Else : Return ""
                End Select

            Case ProductTypes.BK92, ProductTypes.ECM13
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Between_1_And_3 : Return "1"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third : Return "1/3"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4"
                    Case Else : Return ""
                End Select

            Case ProductTypes.CD15
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Quarter : Return "1/4"
                    Case Else : Return ""
                End Select


            ' Any product type not matched above falls back to the four plain fractions.
            Case Else
                Select Case hp
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Between_1_And_3 : Return "1"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Half : Return "1/2"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.One_Third : Return "1/3"
                    Case ECM_Objects.ZALVOLOR.Airflow.SessionInfo.HorsepowerOptions.Three_Quarter : Return "3/4"
                    Case Else : Return ""
                End Select

        End Select

    End Function   'Function : GetHorsepowerString

    ''' <summary>
    ''' NoCommModule clears the label and picture; every other product type is looked up in the main
    ''' form's MotorTypeDictionary for its display name and image file name.
    ''' </summary>
    Private Sub UpdateImage(ByVal mpt As UserMemory.ProductTypes)

        ' The current image is kept so it can be disposed once the replacement is in place;
        ' Image.FromFile holds its file open until the image is disposed.
        Dim oldImage As System.Drawing.Image = PictureBox1.Image
        If mpt <> ProductTypes.NoCommModule Then
            lblMotorType.Text = Globals.MainForm.MotorTypeDictionary(mpt).Name
            ' The image is taken from the graphics subfolder when it exists there. Otherwise
            ' it is loaded straight from the startup folder, and Image.FromFile throws if it
            ' is in neither place.
            ' Path.Combine: Image.FromFile takes no backslash separators under Mono.
            If Not My.Computer.FileSystem.FileExists(System.IO.Path.Combine(Application.StartupPath, "graphics", Globals.MainForm.MotorTypeDictionary(mpt).ImageName)) Then
                PictureBox1.Image = System.Drawing.Image.FromFile(System.IO.Path.Combine(Application.StartupPath, Globals.MainForm.MotorTypeDictionary(mpt).ImageName))
            Else
                PictureBox1.Image = System.Drawing.Image.FromFile(System.IO.Path.Combine(Application.StartupPath, "graphics", Globals.MainForm.MotorTypeDictionary(mpt).ImageName))
            End If
        Else
            lblMotorType.Text = String.Empty
            PictureBox1.Image = Nothing
        End If
        ' FromFile returns a new Image on each call, so after a load, or after clearing to
        ' Nothing, the previous image is disposed here.
        If oldImage IsNot Nothing AndAlso oldImage IsNot PictureBox1.Image Then oldImage.Dispose()

    End Sub    'Sub : UpdateImage

    ''' <summary>
    ''' Both flags come from CurrentSessionStepIndex: with 3 steps, index 0 is first only and index
    ''' 2 is last only, and with a single step both are true, so the first-step and last-step
    ''' branches both apply.
    ''' </summary>
    Private Sub UpdateControls()

        Dim bLastStep As Boolean = False
        If Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1 Then
            bLastStep = True
        End If

        Dim bFirstStep As Boolean = False
        If Session.CurrentSessionStepIndex = 0 Then
            bFirstStep = True
        End If

        ' Active constants are never editable from here; the group is only shown on steps after
        ' the first.
        ActiveConstants.ctlEnabled = False
        If bFirstStep Then
            grpActiveConstants.Visible = False

            '-- don't allow auto-pressing of calc'd constants for first (or only) step
            _afCopyBtn.Visible = True
            _afPasteBtn.Visible = True

            ' On the first step the operating point field is entered as torque; on later steps it
            ' becomes a target airflow, with unit text taken from the current unit settings.
            cfnMtrOpPoint.LabelText = String.Format("Torque ({0})", UnitConverter.UnitString(TorqueUnits))

            cmdPreviousStep.Enabled = False
            ' Max airflow and algorithm version become editable only in a one-step session; on the
            ' first step of a longer session their enabled state is left as it was.
            If Session.SessionSteps.Count = 1 Then
                txtMaxAirflow.Enabled = True
                cboAlgoVer.Enabled = True
            End If
        Else
            grpActiveConstants.Visible = True
            _afCopyBtn.Visible = True
            _afPasteBtn.Visible = True
            cfnMtrOpPoint.LabelText = String.Format("Target Airflow ({0})", UnitConverter.UnitString(AirflowUnits))

            cmdPreviousStep.Enabled = True
            txtMaxAirflow.Enabled = False
            cboAlgoVer.Enabled = False
        End If


        If bLastStep Then
            cmdNextStep.Enabled = False
            cmdAutoFit.Enabled = True
            cmdRefresh.Enabled = True
            cfnMtrOpPoint.Enabled = True

            ' The operating point range is set on the last step only, after the field is enabled.
            SetMtrOpPointRange()

            cmdCaptureData.Enabled = True
            cmdStartStop.Enabled = True

            '-- enable Calc Pts tab
            cmdAnalyzePoints.Enabled = True

            ' The sum of calculated constants serves as the test for whether any were calculated:
            ' versions 2 and 3 add A0 to A6 from CalcConstants2, other versions add A1 to A4 from
            ' CalcConstants. A total of 0 disables the copy button and tints it invalid, so A1 =
            ' 2, A2 = -2 with the rest 0 also counts as not calculated.
            Dim dConstantTotal As Double = 0
            If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                dConstantTotal = CalcConstants2.ConstantA0 + CalcConstants2.ConstantA1 + CalcConstants2.ConstantA2 + CalcConstants2.ConstantA3 + CalcConstants2.ConstantA4 + CalcConstants2.ConstantA5 + CalcConstants2.ConstantA6
            Else
                dConstantTotal = CalcConstants.ConstantA1 + CalcConstants.ConstantA2 + CalcConstants.ConstantA3 + CalcConstants.ConstantA4
            End If
            CalcConstants.ctlEnabled = True
            CalcConstants2.ctlEnabled = True
            If dConstantTotal = 0 Then
                cmdCopyToActive.BackColor = InvalidCalcdConstantsButtonColor
                cmdCopyToActive.Enabled = False
            Else
                cmdCopyToActive.BackColor = ValidCalcdConstantsButtonColor
                cmdCopyToActive.Enabled = True
            End If

            '-- only let 'Actual Airflow', Speed, Torque% and Torque() columns be editable 
            '-- but let user select all cells if they want to delete multiple rows, 
            '-- even though 'cells selected from a non-editable column cannot be typed over'
            For Each col As C1.Win.C1FlexGrid.Column In grdECMData.Cols
                ' Every column is made editable first and the branch below then locks some; this
                ' order is needed, since reversing it would undo the restrictions.
                col.AllowEditing = True
            Next

            ' CFM_RPM mode is tested before the algorithm version, so a CFM_RPM step takes this
            ' branch even under version 3; column 4 is locked and column 5 shown and editable.
            If Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.CFM_RPM Then
                grdECMData.Cols(4).AllowEditing = False
                grdECMData.Cols(5).Visible = True
                grdECMData.Cols(5).AllowEditing = True

            ElseIf Session.Info.AlgorithmVersion = 3 Then

                ' Version 3 hides columns 1, 5 and 8 to 14, locks columns 2 to 4, and renames
                ' column 3 by writing its header cell (row 0) as "Restriction".
                grdECMData.Cols(1).AllowEditing = False
                grdECMData.Cols(1).Visible = False


                grdECMData.Cols(2).AllowEditing = False
                grdECMData(0, 3) = "Restriction"

                grdECMData.Cols(3).AllowEditing = False


                grdECMData.Cols(4).AllowEditing = False


                grdECMData.Cols(5).AllowEditing = False
                grdECMData.Cols(5).Visible = False


                grdECMData.Cols(8).AllowEditing = False
                grdECMData.Cols(8).Visible = False

                grdECMData.Cols(9).AllowEditing = False
                grdECMData.Cols(9).Visible = False

                grdECMData.Cols(10).AllowEditing = False
                grdECMData.Cols(10).Visible = False

                grdECMData.Cols(11).AllowEditing = False
                grdECMData.Cols(11).Visible = False

                grdECMData.Cols(12).AllowEditing = False
                grdECMData.Cols(12).Visible = False

                grdECMData.Cols(13).AllowEditing = False
                grdECMData.Cols(13).Visible = False

                grdECMData.Cols(14).AllowEditing = False
                grdECMData.Cols(14).Visible = False



                ' Column widths are refitted after hiding so the remaining visible columns size to
                ' their contents.
                grdECMData.AutoSizeCols()


            Else
                ' In other modes only column 5 is locked; its visibility is not changed here.
                grdECMData.Cols(5).AllowEditing = False

            End If


        Else
            ' On any step but the last, moving forward is allowed while every action that drives
            ' the motor, fits the curve or uses calculated constants is switched off.
            cmdNextStep.Enabled = True
            cmdAutoFit.Enabled = False
            cmdRefresh.Enabled = False
            ' Color.FromName("Control") restores the system control colour, removing the valid or
            ' invalid tint.
            cmdCopyToActive.BackColor = Drawing.Color.FromName("Control")
            cmdCopyToActive.Enabled = False


            CalcConstants.ctlEnabled = False
            CalcConstants2.ctlEnabled = False


            cfnMtrOpPoint.Enabled = False

            cmdCaptureData.Enabled = False
            cmdStartStop.Enabled = False

            cmdAnalyzePoints.Enabled = False

            '-- don't let user edit cells in any step but the last
            '-- but let user select all cells if they want to delete multiple rows, 
            '-- even though 'cells selected from a non-editable column cannot be typed over'
            For Each col As C1.Win.C1FlexGrid.Column In grdECMData.Cols
                ' Locking every column makes earlier steps read-only while still letting cells be
                ' selected.
                col.AllowEditing = False
            Next

        End If

        '-- enable/disable Edit | Paste button
        If Globals.App.Clipboard.IsEmpty Then
            ' Paste follows the application clipboard on each call: disabled when it is empty,
            ' enabled otherwise.
            _afPasteBtn.Enabled = False
        Else
            _afPasteBtn.Enabled = True
        End If


        If AirflowUnits = UnitOfMeasure.SI Then
            ' With SI airflow units the max airflow box is read-only; with any other unit it can
            ' be typed in.
            txtMaxAirflow.ReadOnly = True
        Else
            txtMaxAirflow.ReadOnly = False

        End If


        ' This runs last so its motor-state settings override the last-step branch, e.g. capture
        ' is disabled again when the motor is stopped.
        UpdateStartStop()

    End Sub    'Sub : UpdateControls

    ''' <summary>
    ''' The last-step flag is recomputed here rather than passed in, so this can be called on its
    ''' own when only the motor state changes.
    ''' </summary>
    Private Sub UpdateStartStop()

        Dim bLastStep As Boolean = False
        If Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1 Then
            bLastStep = True
        End If

        ' When stopped, capture is disabled, Start is allowed only on the last step, freeze mode
        ' is forced off, and any open performance monitor dialog is closed and released before the
        ' freeze button is refreshed.
        If MotorState = MotorStates.stopped Then
            cmdCaptureData.Enabled = False
            cmdStartStop.Text = "Start Motor"
            cmdStartStop.ImageIndex = 0
            cmdStartStop.Enabled = bLastStep
            cmdFreeze.Enabled = False
            blnFreezeMode = False
            If dlgPerfMon IsNot Nothing Then
                dlgPerfMon.Close()
                dlgPerfMon = Nothing
            End If
            UpdateFreezeControl()
        Else
            ' While running, Stop stays enabled whatever step is shown, and freezing is allowed in
            ' every operating mode except Torque_Setpoint.
            cmdStartStop.Enabled = True
            cmdStartStop.ImageIndex = 1
            cmdStartStop.Text = "Stop Motor"
            cmdFreeze.Enabled = Not (Session.CurrentSessionStep.OperatingMode = SessionStep.OperatingModeOptions.Torque_Setpoint)
        End If

    End Sub    'Sub : UpdateStartStop

    ''' <summary>
    ''' Button image and text follow blnFreezeMode (index 4 while frozen, 3 otherwise), and the
    ''' operating point field is locked while frozen.
    ''' </summary>
    Private Sub UpdateFreezeControl()

        If blnFreezeMode Then
            cmdFreeze.ImageIndex = 4
            cmdFreeze.Text = "Exit  Freeze Mode"
        Else
            cmdFreeze.ImageIndex = 3
            cmdFreeze.Text = "Enter Freeze Mode"
        End If
        cfnMtrOpPoint.Enabled = Not blnFreezeMode
    End Sub    'Sub : UpdateFreezeControl

    Private Sub UpdateGraph()

        ' Without a session there is nothing to draw; otherwise the graph is cleared and rebuilt
        ' in full on each call.
        If Session Is Nothing Then Exit Sub

        afgraph.TorqueUnits = TorqueUnits
        afgraph.MaxTorque = MaxTorque
        afgraph.AirflowUnits = AirflowUnits
        afgraph.MaxAirflow = Session.CurrentSessionStep.MaxAirFlow
        Dim toolTipTitle As String = String.Format("Airflow({0}): ", UnitConverter.UnitString(AirflowUnits))

        Dim tempAirflow As Single
        Dim PointToolTip As String

        afgraph.ClearGraph()

        ' Original points are drawn as circles with all three flags true and keyed by row number,
        ' with the key's flag marking them as original.
        For Each p As Point In Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalPoints
            Dim PtKey As New PointKey(p, CInt(p.RowNum), True)

            ' ActualAirflow is converted from English units to the display unit for the tooltip
            ' only; "##0.0" shows torque 7.04 as "7.0" and "F0" rounds airflow to a whole number.
            tempAirflow = _afUnitConverter.Convert(p.ActualAirflow, UnitOfMeasure.English, AirflowUnits)
            PointToolTip = "Original Point" & vbCrLf & "Torque(%): " & p.TorquePercent.ToString("##0.0") & "%" & vbCrLf & "Speed(RPM): " & p.Speed & vbCrLf & toolTipTitle & tempAirflow.ToString("F0")

            afgraph.AddPoint(PtKey, p, ZALVOLOR.Graphing.Point.StyleOptions.CirclePoint, True, True, True, PointToolTip)
        Next

        ' Calculated points use down triangles with all three flags false and a key flag of False.
        For Each p As Point In Session.SessionSteps(Session.CurrentSessionStepIndex).CalculatedPoints
            Dim PtKey2 As New PointKey(p, CInt(p.RowNum), False)

            tempAirflow = _afUnitConverter.Convert(p.ActualAirflow, UnitOfMeasure.English, AirflowUnits)
            PointToolTip = "Calculated Point" & vbCrLf & "Torque(%): " & p.TorquePercent.ToString("##0.0") & "%" & vbCrLf & "Speed: " & p.Speed & vbCrLf & toolTipTitle & tempAirflow.ToString("F0")
            afgraph.AddPoint(PtKey2, p, ZALVOLOR.Graphing.Point.StyleOptions.DownTrianglePoint, False, False, False, PointToolTip)
        Next

        '-- sync selected rows with selected points
        ignoreSelectionChanges = True
        ' The array starts as Nothing and grows one key at a time; points whose grid row lies
        ' within r1 to r2 are selected (r1 = 2, r2 = 4 selects rows 2, 3 and 4), and rows of all
        ' other points are deselected in the grid.
        Dim selectedPointKeys() As Object = Nothing
        For Each ptKey As PointKey In afgraph.AirflowPoints.Keys
            If ptKey.ListIndex >= grdECMData.Selection.r1 And ptKey.ListIndex <= grdECMData.Selection.r2 Then
                selectedPointKeys = ZALVOLOR.Graphing.Utility.AppendArray(selectedPointKeys, ptKey)
            Else
                grdECMData.Rows(ptKey.ListIndex).Selected = False
            End If
        Next
        afgraph.SetSelectedPoints(selectedPointKeys)

        ignoreSelectionChanges = False

        'Adding Motor OP Point
        If Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1 AndAlso MotorPoint.Enabled = True Then

            ' The motor operating point is added only on the last step while it is enabled, after
            ' the selection sync, so it never joins the selection. FlashMotorPoint flips on each
            ' call, so repeated redraws alternate outline and inline styles.
            If FlashMotorPoint Then
                afgraph.AddPoint(MotorPointKey, MotorPoint, ZALVOLOR.Graphing.Point.StyleOptions.MotorOpPointOutline, True, True, True, "")
            Else
                afgraph.AddPoint(MotorPointKey, MotorPoint, ZALVOLOR.Graphing.Point.StyleOptions.MotorOpPointInline, True, True, True, "")
            End If
            FlashMotorPoint = Not FlashMotorPoint

        End If


        ' The curve constants come from the current step's original constants, not the calculated
        ' ones.
        afgraph.AirflowConstants = Session.SessionSteps(Session.CurrentSessionStepIndex).OriginalConstants

        '-- add legend items
        afgraph.Legends.Clear()
        ' Legends are cleared before being added again, so entries do not pile up across calls;
        ' the motor point entry always uses the outline style.
        afgraph.Legends.Add(New ZALVOLOR.Graphing.Legend(ZALVOLOR.Graphing.Point.StyleOptions.CirclePoint, "Actual Data Points"))
        afgraph.Legends.Add(New ZALVOLOR.Graphing.Legend(ZALVOLOR.Graphing.Point.StyleOptions.DownTrianglePoint, "Calc'd Data Points"))
        afgraph.Legends.Add(New ZALVOLOR.Graphing.Legend(ZALVOLOR.Graphing.Point.StyleOptions.MotorOpPointOutline, "Motor Op. Point"))

    End Sub    'Sub : UpdateGraph

    ''' <summary>
    ''' Every data row from 1 onward (row 0 is the header) gets the Normal style, column 1 set to
    ''' True, and columns 2 to 14 cleared. Redraw is off during the loop, and GridUpdating stays set
    ''' for the whole pass.
    ''' </summary>
    Private Sub ResetGrid()

        GridUpdating = True
        Try

            If grdECMData IsNot Nothing AndAlso grdECMData.Rows IsNot Nothing Then
                grdECMData.Redraw = False


                For nRow As Integer = 1 To grdECMData.Rows.Count - 1
                    grdECMData.Rows(nRow).Style = grdECMData.Styles("Normal")
                    grdECMData(nRow, 2) = Nothing
                    grdECMData(nRow, 4) = Nothing
                    ' Column 1 is reset to True rather than cleared like the other columns.
                    grdECMData(nRow, 1) = True

                    grdECMData(nRow, 6) = Nothing
                    grdECMData(nRow, 5) = Nothing
                    grdECMData(nRow, 3) = Nothing
                    grdECMData(nRow, 7) = Nothing
                    grdECMData(nRow, 8) = Nothing
                    grdECMData(nRow, 9) = Nothing
                    grdECMData(nRow, 10) = Nothing
                    grdECMData(nRow, 14) = Nothing
                    grdECMData(nRow, 11) = Nothing
                    grdECMData(nRow, 12) = Nothing
                    grdECMData(nRow, 13) = Nothing

                Next nRow

                grdECMData.Redraw = True
            End If

        Catch ex As Exception
        End Try
        ' Any exception in the loop is caught and dropped, and GridUpdating is cleared after the
        ' Try whether or not one occurred.
        GridUpdating = False

    End Sub

#End Region

End Class     'Class : frmAirflowCalc
