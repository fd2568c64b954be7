' Keeps the airflow form's grid selection, graph selection, session tree and step tab in step with
' one another. It also copies and pastes calculated demand constants through the application
' clipboard object, and it declares the helper types and enums the form uses. The tree handlers
' find a session step by comparing the node text with each step's Name. They then set
' Session.CurrentSessionStepIndex and call UpdateUI, so the tab shows that step. Copy, rename and
' make-current change Session.SessionSteps directly, and a later UpdateUI picks up the change.
Imports ECM_Objects.ZALVOLOR.Airflow

Partial Public Class frmAirflowCalc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every PointKey in afgraph.AirflowPoints and collects the keys whose ListIndex falls
    ''' within the grid selection r1..r2, both ends included. Grid rows of other keys with ListIndex
    ''' above 0 are deselected, while keys with ListIndex 0 or -1 are left alone. For example, with
    ''' rows 3 to 5 selected, a key at row 4 is collected and the row of a key at row 7 is cleared.
    ''' </summary>
    Private Sub grdECMData_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdECMData.SelChange
        Dim sSelected As String
        Dim selectedPoints() As Object
        ' While ignoreSelectionChanges is set, selection changes in the grid are not passed on to
        ' the graph.
        If Not ignoreSelectionChanges Then
            sSelected = "Selected rows: "
            selectedPoints = Nothing
            ' Redraw is turned off while rows are deselected one by one. It is set back after the
            ' Try block, so it comes back on even when the loop throws, since the exception is
            ' swallowed.
            grdECMData.Redraw = False
            Try
                For Each key As PointKey In afgraph.AirflowPoints.Keys
                    If key.ListIndex >= grdECMData.Selection.r1 And key.ListIndex <= grdECMData.Selection.r2 Then
                        selectedPoints = ZALVOLOR.Graphing.Utility.AppendArray(selectedPoints, key)
                        sSelected = sSelected & key.ListIndex.ToString() & ","
                    ElseIf key.ListIndex > 0 Then
                        grdECMData.Rows(key.ListIndex).Selected = False
                    End If
                Next
                ' If no key falls in the selected range, selectedPoints is still Nothing when it
                ' is passed here.
                afgraph.SetSelectedPoints(selectedPoints)
            Catch ex As Exception
            End Try
            grdECMData.Redraw = True
        End If
    End Sub

    Private Sub frmAirflowCalc_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ShowHelpTopicID(1007)
        hlpevent.Handled = True
    End Sub

    Private Sub ShowHelpTopicID(ByVal TopicId As Integer)
        ' The constant is cast to HelpNavigator so that TopicId is taken as a context id within
        ' ECM_Help.chm in the application's startup folder.
        Const HH_HELP_CONTEXT As Integer = 15
        Dim helpFile As String = System.IO.Path.Combine(Application.StartupPath, "ECM_Help.chm")
        Help.ShowHelp(Me, helpFile, CType(HH_HELP_CONTEXT, HelpNavigator), TopicId)
    End Sub

    ''' <summary>
    ''' Algorithm versions 2 and 3 store the seven constants A0 through A6 through DemandConstant2.
    ''' Every other version stores only A1 through A4 through DemandConstant. The clipboard is
    ''' cleared first, so nothing from an earlier copy is left behind.
    ''' </summary>
    Private Sub OnAFCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _afCopyBtn.Click
        Globals.App.Clipboard.Clear()
        If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A0) = Session.CurrentSessionStep.CalculatedConstants.A0
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A1) = Session.CurrentSessionStep.CalculatedConstants.A1
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A2) = Session.CurrentSessionStep.CalculatedConstants.A2
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A3) = Session.CurrentSessionStep.CalculatedConstants.A3
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A4) = Session.CurrentSessionStep.CalculatedConstants.A4
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A5) = Session.CurrentSessionStep.CalculatedConstants.A5
            Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A6) = Session.CurrentSessionStep.CalculatedConstants.A6
        Else
            Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A1) = Session.CurrentSessionStep.CalculatedConstants.A1
            Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A2) = Session.CurrentSessionStep.CalculatedConstants.A2
            Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A3) = Session.CurrentSessionStep.CalculatedConstants.A3
            Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A4) = Session.CurrentSessionStep.CalculatedConstants.A4
        End If
        ' CShort throws if MaxAirFlow is outside the Short range, and by then the constants have
        ' already been stored.
        Globals.App.Clipboard.AirFlowDemandMax = CShort(Session.CurrentSessionStep.MaxAirFlow)
        _afPasteBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' The branch is chosen by the algorithm version of the session open now, not the one that was
    ''' open when the values were copied. Clearing the clipboard after use means each copy can be
    ''' pasted only once. UpdateUI runs even when there was nothing to paste.
    ''' </summary>
    Private Sub OnAFPasteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _afPasteBtn.Click
        With Session.CurrentSessionStep
            If Not Globals.App.Clipboard.IsEmpty Then
                If Session.Info.AlgorithmVersion = 2 OrElse Session.Info.AlgorithmVersion = 3 Then
                    .CalculatedConstants.A0 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A0)
                    .CalculatedConstants.A1 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A1)
                    .CalculatedConstants.A2 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A2)
                    .CalculatedConstants.A3 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A3)
                    .CalculatedConstants.A4 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A4)
                    .CalculatedConstants.A5 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A5)
                    .CalculatedConstants.A6 = Globals.App.Clipboard.DemandConstant2(ECM_Objects.UserMemory.ConstantLetter.A6)
                Else
                    .CalculatedConstants.A1 = Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A1)
                    .CalculatedConstants.A2 = Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A2)
                    .CalculatedConstants.A3 = Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A3)
                    .CalculatedConstants.A4 = Globals.App.Clipboard.DemandConstant(ECM_Objects.UserMemory.ConstantLetter.A4)
                End If
                .MaxAirFlow = Globals.App.Clipboard.AirFlowDemandMax
                Globals.App.Clipboard.Clear()
            End If
        End With
        UpdateUI()
    End Sub

    ''' <summary>
    ''' "Information" opens tab 1. "Session Steps" makes the last step current and opens tab 2. A
    ''' child of "Session Steps" is looked up by name, so with steps "Initial", "Step 2" and "Step
    ''' 3", the node "Step 2" gives index 1.
    ''' </summary>
    Private Sub tvSession_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSession.DoubleClick
        Dim node As TreeNode = CType(sender, TreeView).SelectedNode
        If node IsNot Nothing Then
            tvSession.SelectedNode = node
            If tvSession.SelectedNode.Text = "Information" Then
                tabSession.SelectedTab = tabSession.TabPages(1)
            ElseIf tvSession.SelectedNode.Text = "Session Steps" Then
                Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1
                UpdateUI()
                tabSession.SelectedTab = tabSession.TabPages(2)
            ElseIf tvSession.SelectedNode.Parent IsNot Nothing AndAlso tvSession.SelectedNode.Parent.Text = "Session Steps" Then
                Dim stepIndex As Integer = 0
                For Each sessStep As SessionStep In Session.SessionSteps
                    If tvSession.SelectedNode.Text = sessStep.Name Then
                        Exit For
                    End If
                    stepIndex += 1
                Next
                Session.CurrentSessionStepIndex = stepIndex
                UpdateUI()
                tabSession.SelectedTab = tabSession.TabPages(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu is rebuilt on each popup for the node under the mouse. That node becomes
    ''' SelectedNode, which the cm1 handlers below read to know which step to act on.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ContextMenu1.MenuItems.Clear()
        Dim node As TreeNode = tvSession.GetNodeAt(tvSession.PointToClient(Control.MousePosition))
        If node IsNot Nothing Then
            tvSession.SelectedNode = node
            If tvSession.SelectedNode.Text = "Information" Then
                ContextMenu1.MenuItems.Add("View Info", AddressOf cm1ViewSessionInfo_OnClick)
            ElseIf tvSession.SelectedNode.Text = "Session Steps" Then
                ContextMenu1.MenuItems.Add("View Current Step", AddressOf cm1ViewCurrentStep_OnClick)
            ElseIf tvSession.SelectedNode.Parent IsNot Nothing AndAlso tvSession.SelectedNode.Parent.Text = "Session Steps" Then
                ' Copy is left off for the first step and Make Current for the last step. Both
                ' comparisons ignore case.
                If tvSession.SelectedNode.Text.ToLower() <> Session.SessionSteps(0).Name.ToLower() Then
                    ContextMenu1.MenuItems.Add("Copy", AddressOf cm1CopySelectedStep_OnClick)
                End If
                ContextMenu1.MenuItems.Add("Rename", AddressOf cm1RenameSelectedStep_OnClick)
                ContextMenu1.MenuItems.Add("View", AddressOf cm1ViewSelectedStep_OnClick)
                If tvSession.SelectedNode.Text.ToLower() <> Session.SessionSteps(Session.SessionSteps.Count - 1).Name.ToLower() Then
                    ContextMenu1.MenuItems.Add("Make Current", AddressOf cm1MakeSelectedStepCurrent_OnClick)
                End If
            End If
        End If
    End Sub

    Private Sub cm1ViewSessionInfo_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        tabSession.SelectedTab = tabSession.TabPages(1)
    End Sub

    Private Sub cm1ViewCurrentStep_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1
        UpdateUI()
        tabSession.SelectedTab = tabSession.TabPages(2)
    End Sub

    Private Sub cm1ViewSelectedStep_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stepIndex As Integer = 0
        For Each sessStep As SessionStep In Session.SessionSteps
            If tvSession.SelectedNode.Text = sessStep.Name Then
                Exit For
            End If
            stepIndex += 1
        Next
        ' When no name matches, stepIndex ends equal to Count, this check fails and nothing
        ' changes.
        If stepIndex <= Session.SessionSteps.Count - 1 Then
            Session.CurrentSessionStepIndex = stepIndex
            UpdateUI()
            tabSession.SelectedTab = tabSession.TabPages(2)
        End If
    End Sub

    ''' <summary>
    ''' The found flag is needed because, when there is no match, the loop variable still holds the
    ''' last step after the loop ends.
    ''' </summary>
    Private Sub cm1CopySelectedStep_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sessStep As SessionStep = Nothing
        Dim found As Boolean = False
        For Each sessStep In Session.SessionSteps
            If tvSession.SelectedNode.Text = sessStep.Name Then
                found = True
                Exit For
            End If
        Next
        If Not found Then
            MessageBox.Show("Unable to find step by the name " & tvSession.SelectedNode.Text & ".  Unable to copy.", "System Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The clone is named "Copy of " plus the source name, and CopyFrom records the source.
        ' Copying "Step 2" a second time is refused because "Copy of Step 2" already exists. A
        ' successful copy is appended and becomes the current step.
        Dim newStep As SessionStep = CType(sessStep.Clone(), SessionStep)
        newStep.Name = "Copy of " & sessStep.Name
        newStep.CopyFrom = sessStep.Name
        For Each existingStep As SessionStep In Session.SessionSteps
            If existingStep.Name = newStep.Name Then
                MessageBox.Show("A session step named " & existingStep.Name & " already exists.  Please rename that step and try again.", "Step Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Next
        Session.SessionSteps.Add(newStep)
        Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1
        UpdateUI()
    End Sub

    Private Sub cm1RenameSelectedStep_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sessStep As SessionStep = Nothing
        Dim found As Boolean = False
        For Each sessStep In Session.SessionSteps
            If tvSession.SelectedNode.Text = sessStep.Name Then
                found = True
                Exit For
            End If
        Next
        If Not found Then
            MessageBox.Show("Unable to find step by the name " & tvSession.SelectedNode.Text & ".  Unable to copy.", "System Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' InputBox returns an empty string on Cancel, so nothing is renamed in that case. The
        ' duplicate check compares names with case.
        Dim newName As String = InputBox("Please enter a new session step name.", "New Step Name")
        If newName <> "" Then
            For Each existingStep As SessionStep In Session.SessionSteps
                If existingStep.Name = newName Then
                    MessageBox.Show("A step by the name " & newName & " already exists.  Please enter a valid new name and try again.", "Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next
            sessStep.Name = newName
            ' After a rename, the last step becomes current no matter which step was renamed.
            Session.CurrentSessionStepIndex = Session.SessionSteps.Count - 1
            UpdateUI()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, every step after the selected one is removed, working from the end
    ''' backwards so that the indexes still to be visited do not shift. With five steps and index 1
    ''' selected, indexes 4, 3 and 2 are removed, leaving 0 and 1. The constants are then written to
    ''' the motor, and the grid's leave-cell and enter-cell handlers are run again.
    ''' </summary>
    Private Sub cm1MakeSelectedStepCurrent_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If MessageBox.Show("WARNING:  Making an older step current will delete all newer steps.  Do you want to continue?", "Are You Sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            Dim stepIndex As Integer = 0
            For Each sessStep As SessionStep In Session.SessionSteps
                If tvSession.SelectedNode.Text = sessStep.Name Then
                    Exit For
                End If
                stepIndex += 1
            Next
            If stepIndex <= Session.SessionSteps.Count - 1 Then
                For i As Integer = Session.SessionSteps.Count - 1 To stepIndex + 1 Step -1
                    Session.SessionSteps.Remove(Session.SessionSteps(i))
                Next
                Session.CurrentSessionStepIndex = stepIndex
                UpdateUI()
                WriteConstantsToMotor(sender, e)
                grdECMData_LeaveCell(sender, e)
                grdECMData_EnterCell(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Either demand-unit option changing simply redraws the form through UpdateUI.
    ''' </summary>
    Private Sub OnDemandUnitsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _dmndMetricOpt.CheckedChanged, _dmndEngOpt.CheckedChanged
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Pairs an airflow point with its grid row, where -1 means no row, and an IsOriginal flag.
    ''' Instances are the keys of afgraph.AirflowPoints, which the selection handler matches against
    ''' grid rows.
    ''' </summary>
    Private Class PointKey
        Public AirflowPoint As ECM_Objects.ZALVOLOR.Airflow.Point
        Public ListIndex As Integer = -1
        Public IsOriginal As Boolean = True

        Public Sub New(ByVal afPoint As ECM_Objects.ZALVOLOR.Airflow.Point, Optional ByVal pointIndex As Integer = -1, Optional ByVal originalPoint As Boolean = True)
            AirflowPoint = afPoint
            ListIndex = pointIndex
            IsOriginal = originalPoint
        End Sub
    End Class

    ''' <summary>
    ''' Because this is a class, every holder of the same instance sees the same InUse value.
    ''' </summary>
    Private Class readMotorTimerFlag
        Public InUse As Boolean = False
    End Class

    Private Enum CommStates As Integer
        NotActive = 0
        ReadyToSend = 1
        WaitForReply = 2
        WaitForTransmitterReady = 3
    End Enum

    ''' <summary>
    ''' StopMotor has the same value, 0, as running, so the two compare equal. Enum.ToString of 0
    ''' may return either name.
    ''' </summary>
    Private Enum MotorStates As Integer
        running = 0
        stopped = 1
        StopMotor = running  ' running: the start/stop button offers Stop Motor
    End Enum

    ''' <summary>
    ''' BitArray is a reference type, so a copy of this structure shares the same EnabledPts bits as
    ''' the original.
    ''' </summary>
    Private Structure PointEvalStruc
        Public EnabledPts As System.Collections.BitArray
        Public AmountBetter As Double
        Public Message As String
    End Structure

    ''' <summary>
    ''' info and stepsgrid match the tab indexes 1 and 2 that the tree handlers pass to TabPages.
    ''' </summary>
    Private Enum SessTabs As Integer
        sessview = 0
        info = 1
        stepsgrid = 2
    End Enum

    Private Structure TwoBestAlternativesStruc
        Public Alt1 As PointEvalStruc
        Public Alt2 As PointEvalStruc
    End Structure

    ''' <summary>
    ''' Numbering starts at 1, so column 0 has no member here.
    ''' </summary>
    Private Enum gridcols As Integer
        PointEnabled = 1
        color = 2
        staticpressure = 3
        torque = 4
        targetairflow = 5
        actualairflow = 6
        speed = 7
        watts = 8
        weight = 9
        calcerror = 10
        note1 = 11
        note2 = 12
        note3 = 13
        motorcommand = 14
    End Enum

End Class
