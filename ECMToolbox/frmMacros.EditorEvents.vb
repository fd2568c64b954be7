' Event handlers for the macro editor form: creating, copying and deleting groups and macros,
' editing command arguments in the grid, browsing groups, macros and commands on the user tab,
' starting and stopping the motor, and managing the communications log. Most actions edit the
' shared Groups and Macros collections, set DirtyFlagMacros and then rebuild the lists with the
' Fill methods before calling UpdateControls. Run and stop both read the Globals.App running
' flags, and only one module may drive the motor at a time. A send builds cmdQ through LoadQueue
' and hands a clone of it to mtrController, which polls the motor and feeds the graph lines that
' OnGraphLoaded caches.
Imports ZALVOLOR.MacroObjects
Imports ZALVOLOR.Graphing
Imports ECM_ComPort_IO_Lib
Imports C1.Win.C1FlexGrid
Imports ECM_Objects
Imports ECM_Toolbox.ZALVOLOR.UI_Object_Library
Imports ECM_Toolbox.ZALVOLOR.Reports
Imports ECM_Toolbox.ZALVOLOR.Utility_Library
Imports System.IO
Imports ZALVOLOR


Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

#Region "Events"

#Region "Form Buttons"

#Region "Groups and Macros Buttons"

    ''' <summary>
    ''' Builds a group or macro with a default name and lets frmMacroGroupEdit change it. The item
    ''' is added to the list only when the dialog returns OK. The radio button decides which
    ''' collection is edited.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Try

            If rbGroups.Checked Then
                Dim NewGroup As New Group
                Dim WarningMessage As String
                Dim TheNewGroup As frmMacroGroupEdit

                ''Build new item

                NewGroup.Name = "New Group"

                ''Launch form dialog to edit item
                TheNewGroup = New frmMacroGroupEdit
                ' The edit form works on this object directly, so on OK the same instance, with
                ' the name the user chose, is read back from GroupOrMacro.
                TheNewGroup.GroupOrMacro = NewGroup
                ' Every existing group name goes into BadNames so the edit form can reject a
                ' duplicate. For example, with groups A and B, a new group named A is refused and
                ' only a name outside {A, B} can be saved.
                Dim BadNames As New ArrayList
                For Each G As Group In Groups
                    BadNames.Add(G.Name)
                Next
                TheNewGroup.BadNames = BadNames

                ' The new group is stored only when the dialog returns OK; on cancel it is dropped
                ' and the lists stay as they were.
                If TheNewGroup.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ''User clicked save and new name was valid in edit form
                    DirtyFlagMacros = True

                    WarningMessage = CType(TheNewGroup.GroupOrMacro, Group).Name
                    ''Save new item and update list
                    Groups.Add(CType(TheNewGroup.GroupOrMacro, Group))
                    ' The list is rebuilt before the new object is selected, because SelectedItem
                    ' can only match an item already in the list.
                    FillGroups()
                    Listbox1.SelectedItem = TheNewGroup.GroupOrMacro
                End If
                ' The dialog is closed and disposed on both paths, whether or not the user saved.
                TheNewGroup.Close()
                TheNewGroup.Dispose()

            Else
                Dim NewMacro As New Macro
                Dim WarningMessage As String
                Dim TheNewMacro As frmMacroGroupEdit

                ''Build new item

                NewMacro.Name = "New Macro"

                ''Launch form dialog to edit item
                TheNewMacro = New frmMacroGroupEdit
                TheNewMacro.GroupOrMacro = NewMacro
                ' Macro names are checked for uniqueness against the macro collection only, not
                ' against group names.
                Dim BadNames As New ArrayList
                For Each GM As Macro In Macros
                    BadNames.Add(GM.Name)
                Next
                TheNewMacro.BadNames = BadNames

                If TheNewMacro.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ''User clicked save and new name was valid in edit form
                    DirtyFlagMacros = True

                    WarningMessage = CType(TheNewMacro.GroupOrMacro, Macro).Name
                    ''Save new item and update list
                    Macros.Add(CType(TheNewMacro.GroupOrMacro, Macro))
                    FillMacros()
                    Listbox1.SelectedItem = TheNewMacro.GroupOrMacro
                End If
                TheNewMacro.Close()
                TheNewMacro.Dispose()
            End If
            ' Runs after either branch so the button states follow the new selection, even when
            ' the dialog was cancelled.
            UpdateControls(True)
        Catch ex As Exception
            ' Any exception from the dialog or the list refresh ends up here as a message box, and
            ' the collections keep whatever state they reached before the failure.
            MsgBox("An unexpected error has occurred.  Please report this problem to ZalroLia Corporation.  " & _
                   "Details follow:" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Unexpected Error")
        End Try
    End Sub 'btnNew_Click

    ''' <summary>
    ''' Adds a duplicate of the selected group or macro: the item is cloned, given the default name,
    ''' and passed through the same edit dialog and duplicate-name check as a new item. A selection
    ''' in Listbox1 is required.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If rbGroups.Checked Then

            Dim CopyGroup As Group
            Dim TheNewGroup As frmMacroGroupEdit
            ' The clone keeps the source group's contents; only the name is reset, so the user
            ' must choose a name that is not already in use.
            CopyGroup = CType(CType(Listbox1.SelectedItem, Group).Clone, Group)
            ''Build new item

            CopyGroup.Name = "New Group"

            ''Launch form dialog to edit item
            TheNewGroup = New frmMacroGroupEdit
            TheNewGroup.GroupOrMacro = CopyGroup
            Dim BadNames As New ArrayList
            For Each G As Group In Groups
                BadNames.Add(G.Name)
            Next

            TheNewGroup.BadNames = BadNames

            If TheNewGroup.ShowDialog = Windows.Forms.DialogResult.OK Then
                ''User clicked save and new name was valid in edit form
                DirtyFlagMacros = True
                ' The clone is appended only on OK, so cancelling leaves the original and the
                ' collection as they were.
                Groups.Add(CType(TheNewGroup.GroupOrMacro, Group))
                FillGroups()
                UpdateControls(True)
            End If
        Else
            Dim CopyMacro As Macro
            Dim TheNewMacro As frmMacroGroupEdit

            ' The copied macro carries the source's commands; because BadNames holds every macro
            ' name, the default name must be changed if a macro with that name already exists.
            CopyMacro = CType(CType(Listbox1.SelectedItem, Macro).Clone, Macro)

            CopyMacro.Name = "New Macro"

            ''Launch form dialog to edit item
            TheNewMacro = New frmMacroGroupEdit
            TheNewMacro.GroupOrMacro = CopyMacro
            Dim BadNames As New ArrayList
            For Each GM As Macro In Macros
                BadNames.Add(GM.Name)
            Next

            TheNewMacro.BadNames = BadNames

            If TheNewMacro.ShowDialog = Windows.Forms.DialogResult.OK Then
                ''User clicked save and new name was valid in edit form
                DirtyFlagMacros = True
                Macros.Add(CType(TheNewMacro.GroupOrMacro, Macro))
                FillMacros()
                UpdateControls(True)
            End If
        End If
    End Sub 'btnCopy_Click

    ''' <summary>
    ''' Removes the selected group or macro from its collection and deletes its file through
    ''' MacroFileManager after the user confirms. A macro is refused while any group still refers to
    ''' it by name.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If rbGroups.Checked Then
            Dim gp As Group

            gp = CType(Listbox1.SelectedItem, Group)
            If MessageBox.Show("Are you sure you want to delete group " & gp.Name & "?", "Group Delete Confirmation", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                DirtyFlagMacros = True
                Groups.Remove(gp)

                ' The file is removed at once under the group's name, apart from the in-memory
                ' change that is flagged by DirtyFlagMacros.
                Call (New MacroFileManager With {.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH}).DeleteGroupFile(gp.Name)
                FillGroups()
                UpdateControls(True)
            End If
        Else
            Dim GM As Macro
            Dim str As String
            GM = CType(Listbox1.SelectedItem, Macro)
            str = ""

            'need to search groups to make sure macro is not in use in any group
            For Each GP As Group In Groups
                For Each GPM As Object In GP.Items
                    If (TypeOf (GPM) Is GroupMacroName) Then
                        If CType(GPM, GroupMacroName).Name = GM.Name Then

                            ' Each matching group is added with a trailing ", ". A group that
                            ' refers to the macro twice is therefore listed twice.
                            str = str & GP.Name & ", "
                        End If
                    End If
                Next
            Next

            ' A non-empty list means the macro is in use. Cutting off the last two characters
            ' turns "Fans, Test, " into "Fans, Test" for the message.
            If str <> "" Then
                'this macro cannot be deleted
                str = str.Substring(0, str.Length - 2)
                MessageBox.Show("A macro cannot be deleted if it is used in any group.  This macro is used in the" & _
                                " following group(s):" & vbNewLine & vbNewLine & str & "." & vbNewLine & vbNewLine & _
                                "Please remove this macro from all groups and try again.", "Macro In Use", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If MessageBox.Show("Are you sure you want to delete macro " & GM.Name & "?", "Macro Delete Confirmation", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                DirtyFlagMacros = True
                Macros.Remove(GM)
                ' The deleted macro's file is removed under the same name that was used for the
                ' reference check above.
                Call (New MacroFileManager With {.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH}).DeleteMacroFile(GM.Name)

                FillMacros()
                UpdateControls(True)
            End If

        End If
    End Sub 'btnDelete_Click

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub 'btnSave_Click

#End Region

#Region "Hex/Decimal Radio Buttons"

    ''' <summary>
    ''' Fires both when rbHex becomes checked and when it is cleared, so the command list is redrawn
    ''' in the newly chosen number base either way.
    ''' </summary>
    Private Sub rbHex_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbHex.CheckedChanged
        FillCommands()
    End Sub 'rbHex_CheckedChanged

#End Region


#End Region

#Region "Argument Grid"

    ''' <summary>
    ''' Shows the help text of the argument whose name matches column 0 of the selected row; with no
    ''' row selected, only the controls are refreshed.
    ''' </summary>
    Private Sub dbGridArgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dbGridArgs.Click
        If dbGridArgs.RowSel > -1 Then
            For Each arg As Argument In SelectedCommand.Arguments
                ' Arguments are matched to grid rows by name, so argument names within one command
                ' need to be unique for the right help text to appear.
                If arg.Name = dbGridArgs(dbGridArgs.RowSel, 0) Then
                    txtHelpText.Text = arg.HelpText
                End If
            Next

        End If
        UpdateControls(False)
    End Sub

    ''' <summary>
    ''' Sets up the value cell before editing: user-value arguments get free text, and enumerated
    ''' arguments get a drop-down built from their enum names.
    ''' </summary>
    Private Sub dbGridArgs_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles dbGridArgs.BeforeEdit
        Try
            If dbGridArgs.RowSel > -1 Then
                For Each arg As Argument In SelectedCommand.Arguments
                    If arg.Name = dbGridArgs(dbGridArgs.RowSel, 0) Then
                        If arg.CommandType = Argument.ArgumentTranslations.UserValue Then
                            ' An empty ComboList makes column 1 a plain text cell for a typed
                            ' value.
                            dbGridArgs.Cols(1).ComboList = ""
                        Else
                            Dim ComboItems As String = String.Empty
                            For Each item As ArgumentEnum In arg.ArgumentEnums
                                ' Names are joined with a trailing bar; enums "Low" and "High"
                                ' give "Low|High|", which parseFlagMakeCombo turns into the list
                                ' for column 1.
                                ComboItems &= item.Name & "|"
                            Next

                            dbGridArgs.Cols(1).ComboList = parseFlagMakeCombo(ComboItems)
                        End If

                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)

            ' Cancelling keeps the cell from opening with a combo list that may be stale or half
            ' built after the error.
            e.Cancel = True
        End Try
    End Sub

    Private Sub dbGridArgs_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles dbGridArgs.AfterEdit
        ' The edited cell goes back into its argument; an enum's name is stored as its value.
        For Each arg As Argument In SelectedCommand.Arguments
            ' This uses e.Row, the row that was edited, rather than RowSel.
            If arg.Name = dbGridArgs(e.Row, 0) Then
                arg.Value = dbGridArgs(e.Row, 1)
                ' With an enum named "Fast" whose value is "3", picking "Fast" in the grid stores
                ' "3" in arg.Value.
                For Each item As ArgumentEnum In arg.ArgumentEnums
                    If item.Name = arg.Value Then arg.Value = item.Value
                Next
            End If
        Next
        UpdateControls(False)
    End Sub

    ''' <summary>
    ''' Enter in the grid acts as the Add button, but only when that button is enabled, so the state
    ''' UpdateControls sets also gates the keyboard.
    ''' </summary>
    Private Sub dbGridArgs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dbGridArgs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.btnAdd.Enabled Then
                Me.btnAdd_Click(Me, New EventArgs)
            End If
        End If
    End Sub

#End Region

#Region "Communications Log"

    ''' <summary>
    ''' Writes a message to the on-screen log, filtered by the chosen menu mode, and always passes
    ''' it on to LogCommToFile.
    ''' </summary>
    Private Sub UpdateCommLog(ByVal Type As ComPortLogControl.ComPortLogControl.LogClass, _
                              ByVal Msg As String)
        ' blnShowSendRcvInLog is set by the log context menu handlers below.
        If blnShowSendRcvInLog Then
            'do not care about the type of message
            txtComLog.Log(Type, Msg, CType(0, ComPortLogControl.ComPortLogControl.CommandType))

        Else
            'The user has selected not to see any send / rcv data in the log
            Select Case Type
                ' With send/receive hidden, only Info entries reach the screen; all other classes
                ' are dropped from the display.
                Case ComPortLogControl.ComPortLogControl.LogClass.Info
                    txtComLog.Log(Type, Msg, CType(0, ComPortLogControl.ComPortLogControl.CommandType))
                Case Else
                    'do nothing, no need to update the log
            End Select

        End If

        ''Log in file if shouldLogCommToFile is set.
        LogCommToFile(Msg, Type)


    End Sub

#End Region

#Region "User Tab"

#Region "Fill Lists"
    ''' <summary>
    ''' Fills the user-tab group list with every group plus a placeholder named TheNoGroupName,
    ''' which stands for "all macros".
    ''' </summary>
    Private Sub FillUserGroups()
        listUserGroups.Items.Clear()

        ' The placeholder is a fresh Group that is never added to Groups, so it cannot be saved or
        ' sent.
        Dim gtemp As New Group
        gtemp.Name = TheNoGroupName
        listUserGroups.Items.Add(gtemp)

        For Each g As Group In Groups
            listUserGroups.Items.Add(g)
        Next
        ' Sorting places the placeholder among the real groups by its display text instead of
        ' keeping it first; TopIndex scrolls the list back to the top.
        listUserGroups.Sorted = True
        listUserGroups.TopIndex = 0
    End Sub

    ''' <summary>
    ''' Lists what the selected group holds: all macros for the placeholder, or else each entry of
    ''' the group in order, with macro references resolved to Macro objects and commands added as
    ''' they are.
    ''' </summary>
    Private Sub FillUserMacros()
        Dim x As Object
        listUserMacros.Items.Clear()
        If SelectedGroup Is Nothing Then Exit Sub
        If SelectedGroup.Name = TheNoGroupName Then
            For Each m As Macro In Macros
                listUserMacros.Items.Add(m)
            Next
        Else
            ' x is typed as Object, so x.Name is resolved at run time.
            For Each x In SelectedGroup.Items
                If TypeOf (x) Is GroupMacroName Then
                    For Each m As Macro In Macros
                        ' The reference is resolved by name; a name with no matching macro adds
                        ' nothing, and a match is added once for each macro with that name.
                        If m.Name = x.Name Then
                            listUserMacros.Items.Add(m)
                        End If
                    Next
                    Continue For
                End If
                ' Commands stored directly in a group are shown beside the macros, and selecting
                ' one disables Send in listUserMacros_SelectedIndexChanged.
                If TypeOf (x) Is Command Then
                    listUserMacros.Items.Add(x)
                    Continue For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lists the commands of SelectedMacro, but only while a Macro, not a bare command, is selected
    ''' in the macro list.
    ''' </summary>
    Private Sub FillUserCommands()
        listUserCommands.Items.Clear()
        If (listUserMacros.SelectedIndex < 0) Then Exit Sub
        If (SelectedMacro Is Nothing) Then Exit Sub

        If listUserMacros.SelectedItem Is Nothing Then Exit Sub

        ' SelectedMacro keeps its previous value when a command is selected, so this type check
        ' stops that older macro's commands from being shown.
        If TypeOf (listUserMacros.SelectedItem) Is Macro Then
            For Each c As Command In SelectedMacro.Commands
                listUserCommands.Items.Add(c)
            Next
        End If
    End Sub
#End Region

#Region "List selection events"
    ''' <summary>
    ''' Choosing a group makes Send act on the whole group, and the macro and command lists below it
    ''' are then rebuilt in order.
    ''' </summary>
    Private Sub listUserGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listUserGroups.SelectedIndexChanged
        If listUserGroups.SelectedIndex > -1 Then
            SelectedGroup = CType(listUserGroups.SelectedItem, Group)

            btnSend.Text = "Send Group"
            ' The placeholder group has no items of its own to queue, so it cannot be sent.
            If SelectedGroup.Name = TheNoGroupName Then
                btnSend.Enabled = False
            Else
                btnSend.Enabled = True
            End If
        End If
        ' Both fills run even when nothing is selected, which clears the dependent lists.
        FillUserMacros()
        FillUserCommands()
    End Sub

    ''' <summary>
    ''' Choosing a macro switches Send to macro mode; a command that sits directly in a group
    ''' disables Send here.
    ''' </summary>
    Private Sub listUserMacros_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listUserMacros.SelectedIndexChanged
        If listUserMacros.SelectedItems.Count > 0 And listUserMacros.SelectedIndex > -1 Then
            btnSend.Text = "Send Macro"
            If TypeOf (listUserMacros.SelectedItem) Is Macro Then
                SelectedMacro = CType(listUserMacros.SelectedItem, Macro)
                btnSend.Enabled = True
            Else
                btnSend.Enabled = False
            End If
        End If
        FillUserCommands()
    End Sub

    ''' <summary>
    ''' Choosing a command switches Send to command mode; a Receive command cannot be sent.
    ''' </summary>
    Private Sub listUserCommands_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listUserCommands.SelectedIndexChanged
        If listUserCommands.SelectedItems.Count > 0 And listUserCommands.SelectedIndex > -1 Then
            SelectedCommand = CType(listUserCommands.SelectedItem, Command)
            btnSend.Text = "Send Command"
            If SelectedCommand.CommandType = Command.CommandTypes.Receive Then
                btnSend.Enabled = False
            Else
                'see if motor is running in controller
                If mtrController Is Nothing Then
                    btnSend.Enabled = True
                End If

            End If
        End If
    End Sub
#End Region

#End Region

#Region "Performance Graph"

    ''' <summary>
    ''' Caches the graph's line objects in the form's fields once the graph has loaded, then adjusts
    ''' labels, ranges and visibility for the connected product type.
    ''' </summary>
    Private Sub perfgraph_OnGraphLoaded(ByVal sender As MotorPerformanceGraph) Handles mtrperfgraph.OnGraphLoaded

        ' The field names follow the line indices used here: 0 speed, 1 torque, 2 cfm, 3 watts, 4
        ' temperature, 5 volts, 6 efficiency. btnStopMotor_Click zeros these same fields.
        gtorque = mtrperfgraph.Graph.Lines(1) ''True For EC motor
        gspeed = mtrperfgraph.Graph.Lines(0) ''True for EC motor
        gcfm = mtrperfgraph.Graph.Lines(2)
        gefficiency = mtrperfgraph.Graph.Lines(6)
        gwatts = mtrperfgraph.Graph.Lines(3)
        gtemp = mtrperfgraph.Graph.Lines(4)
        gvolts = mtrperfgraph.Graph.Lines(5)


        ' For this product type the torque, watts, temperature and volts lines are relabelled, the
        ' last three use a 0 to 100 range, and the efficiency line is removed.
        If MotorProductType = UserMemory.ProductTypes.Roadfan Then
            gtorque.Label = "Speed (%)"
            gwatts.Label = "Input Watts"
            gtemp.Label = "Shaft Watts"
            gvolts.Label = "Efficiency (%)"
            gwatts.Minimum = 0
            gwatts.Maximum = 100
            gtemp.Minimum = 0
            gtemp.Maximum = 100
            gvolts.Minimum = 0
            gvolts.Maximum = 100
            mtrperfgraph.RemoveLine(mtrperfgraph.GraphLineEfficiency)
        ElseIf MotorProductType = UserMemory.ProductTypes.SPA Then
            mtrperfgraph.Graph.Lines(4).Enabled = False
            mtrperfgraph.Graph.Lines(3).Enabled = False
            mtrperfgraph.Graph.Lines(6).Enabled = False
            mtrperfgraph.Graph.Lines(3).Minimum = 0
            mtrperfgraph.Graph.Lines(3).Maximum = 1200
        ElseIf MotorProductType = UserMemory.ProductTypes.X13 Then
            mtrperfgraph.Graph.Lines(4).Enabled = False
            mtrperfgraph.Graph.Lines(6).Enabled = False
        End If

        ' Speed is selected last, after any line may have been removed, so it becomes the active
        ' line.
        mtrperfgraph.Graph.SelectedLine = gspeed

    End Sub


#Region "Run / Stop Mtr"
#Region "Run"
    ''' <summary>
    ''' Starts the motor from the user tab. It queues the selected macro, group or command, passes a
    ''' clone of cmdQ to mtrController and starts its thread. It refuses to start while any other
    ''' module has the motor running.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' Each flag belongs to another module that may be driving the same motor, and a start goes
        ' ahead only when all four are False.
        If Not Globals.App.MotorIsRunningInAirflowSession And Not Globals.App.MotorIsRunningInPWMController _
              And Not Globals.App.MotorIsRunningInEVRALIXSpaController And Not Globals.App.MotorIsRunningInX13Controller Then

            ' Send stays disabled until btnStopMotor_Click turns it back on.
            btnSend.Enabled = False

            'only make the settings change here, do not invoke the graph controls

            If mtrperfgraph.Graph.Running And Not mtrperfgraph.GraphLineEfficiency.Visible _
            And Not mtrperfgraph.GraphLineSpeed.Visible And Not mtrperfgraph.GraphLineTemperature.Visible _
            And Not mtrperfgraph.GraphLineTorque.Visible And Not mtrperfgraph.GraphLineVoltage.Visible _
            And Not mtrperfgraph.GraphLineWatts.Visible Then
                ' With polling on but every line hidden, no data would appear, so torque and speed
                ' are made visible again.
                mtrperfgraph.GraphLineTorque.Visible = True
                mtrperfgraph.GraphLineSpeed.Visible = True
                mtrperfgraph.Graph.SelectedLine = gspeed
            End If

            ' The button text set by the list handlers chooses what to queue; "macro" is tested
            ' first, so "Send Macro" never falls through to the group or command branch.
            If btnSend.Text.ToLower.IndexOf("macro") >= 0 Then
                'if this queue was called from the macros tab, then use macro name as job name, 
                'if from a sequence then sequence will change the job name to be sequence name
                LoadQueue(SelectedMacro, True, True)
            ElseIf btnSend.Text.ToLower.IndexOf("group") >= 0 Then
                LoadQueue(SelectedGroup)
            Else
                LoadQueue(SelectedCommand, True, True)
            End If

            ' The controller is created on the first send and reused after that, so settings given
            ' to it later go to the same object.
            If (mtrController Is Nothing) Then
                'try to make the motor controller
                mtrController = New MotorController
            End If


            With mtrController
                .MotorProductType = MotorProductType
                ' The controller gets its own copy of the queue, so it can use up jobs without
                ' changing cmdQ.
                .JobQueue = CType(cmdQ.Clone, Queue)
                .PollOrder = GetPollOrder()
                ' Polling follows the graph's run state; perfgraph_OnRunStateChanged keeps the two
                ' in step afterwards.
                .EnablePolling = mtrperfgraph.Graph.Running
                .ReportPollingStatusMessages = mnuInfoCommAndPolling.Checked
                .IsRunning = True
                .LicenseIsForInternalUse = Globals.App.License.InternalUse
                ' All properties are set before StartThread so the thread starts with the current
                ' queue and settings.
                .StartThread()
            End With

            ' Other modules read this flag to refuse their own start while the macro editor drives
            ' the motor.
            Globals.App.MotorIsRunningInMacroEditor = True

        Else
            ''Don't allow motor to start if it is already running in pwm mtr controller

            If Globals.App.MotorIsRunningInPWMController Then
                MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in X13 HPC mtr controller

            If Globals.App.MotorIsRunningInX13Controller Then
                MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in an airflow testing session page
            If Globals.App.MotorIsRunningInAirflowSession Then
                MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in evralix spa mtr controller
            If Globals.App.MotorIsRunningInEVRALIXSpaController Then
                MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub 'btnSend_Click
#End Region

#Region "Stop"
    ''' <summary>
    ''' Stops the motor through the controller when one exists, or else sends a direct stop command.
    ''' It then zeros the graph readouts and clears the macro editor's running flag.
    ''' </summary>
    Private Sub btnStopMotor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopMotor.Click

        If Not Globals.App.MotorIsRunningInAirflowSession And Not Globals.App.MotorIsRunningInPWMController _
          And Not Globals.App.MotorIsRunningInEVRALIXSpaController And Not Globals.App.MotorIsRunningInX13Controller Then
            UpdateCommLog(ComPortLogControl.ComPortLogControl.LogClass.Info, "Stop requested.")


            'only make the settings change here, do not invoke the graph controls
            If (mtrController IsNot Nothing) Then
                'the controller is running, just set a flag
                mtrController.StopMotor = True

                mtrController.JobQueue.Clear()
                mtrController.EnablePolling = False
            Else
                ' Without a controller, the stop command is chosen by protocol version: 1 uses
                ' StopMotorV1, 3 uses StopStartMotorClimateTalk, and 2 or any other value, such as
                ' 4, uses StopMotorV2.
                Select Case Globals.App.ComPort.RequestCommunicationProtocolVersion(0)
                    Case 1
                        Globals.App.ComPort.StopMotorV1()
                    Case 2
                        Globals.App.ComPort.StopMotorV2(0)
                    Case 3
                        Globals.App.ComPort.StopStartMotorClimateTalk(CommManager.RunStop.Stop)
                    Case Else
                        Globals.App.ComPort.StopMotorV2(0)
                End Select
            End If

            ' Zeroing every cached line keeps the last readings from staying on screen after the
            ' stop. These fields must have been set by perfgraph_OnGraphLoaded.
            gtorque.Value = 0
            gspeed.Value = 0
            gcfm.Value = 0
            gefficiency.Value = 0
            gwatts.Value = 0
            gtemp.Value = 0
            gvolts.Value = 0
            Globals.App.MotorIsRunningInMacroEditor = False
            btnSend.Enabled = True
        Else
            ''Don't allow motor to start if it is already running in pwm mtr controller

            If Globals.App.MotorIsRunningInPWMController Then
                MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in X13 HPC mtr controller

            If Globals.App.MotorIsRunningInX13Controller Then
                MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in an airflow testing session page
            If Globals.App.MotorIsRunningInAirflowSession Then
                MessageBox.Show("It appears that the connected motor is already running in an Airflow Session." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ''Don't allow motor to start if it is already running in evralix spa mtr controller
            If Globals.App.MotorIsRunningInEVRALIXSpaController Then
                MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller." & vbNewLine & "Stop the running motor first, and then attempt this again.", "Can't Start Motor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub 'btnStopMotor_Click
#End Region

#End Region

    ''' <summary>
    ''' Keeps controller polling in step with the graph's run button and withdraws the polling log
    ''' option while the graph is stopped.
    ''' </summary>
    Private Sub perfgraph_OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean) Handles mtrperfgraph.OnRunStateChanged

        If Not (mtrController Is Nothing) Then
            mtrController.EnablePolling = running
        End If

        ' When the graph stops while the polling log mode is checked, the log falls back to
        ' info-and-comm mode before that menu item is disabled.
        If Me.mnuInfoCommAndPolling.Checked And running = False Then
            Me.mnuInfoAndComm_Click(Me, New EventArgs)
        End If

        ''If not running then disable the polling option
        mnuInfoCommAndPolling.Enabled = running
    End Sub
#End Region

#Region "Communication Log Context Menu Events"
    ''' <summary>
    ''' The three log menu handlers act as one radio group: each checks its own item, clears the
    ''' other two, and sets both the on-screen filter and the controller's polling messages.
    ''' </summary>
    Private Sub mnuInfoOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfoOnly.Click
        ''When in run time mode, just show information
        Me.mnuInfoOnly.Checked = True
        Me.mnuInfoAndComm.Checked = False
        Me.mnuInfoCommAndPolling.Checked = False
        ''Enable Polling is synched with the run button and will always match.

        blnShowSendRcvInLog = False

        If mtrController IsNot Nothing Then
            mtrController.ReportPollingStatusMessages = False
        End If
    End Sub

    ''' <summary>
    ''' Send/receive traffic is shown, but the controller's polling status messages are not.
    ''' </summary>
    Private Sub mnuInfoAndComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfoAndComm.Click
        Me.mnuInfoOnly.Checked = False
        Me.mnuInfoAndComm.Checked = True
        Me.mnuInfoCommAndPolling.Checked = False

        blnShowSendRcvInLog = True
        If mtrController IsNot Nothing Then
            mtrController.ReportPollingStatusMessages = False
        End If
    End Sub

    ''' <summary>
    ''' This is the only mode that turns on the controller's polling status messages; it can be
    ''' chosen only while the graph is running.
    ''' </summary>
    Private Sub mnuInfoCommAndPolling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfoCommAndPolling.Click
        Me.mnuInfoOnly.Checked = False
        Me.mnuInfoAndComm.Checked = False
        Me.mnuInfoCommAndPolling.Checked = True

        blnShowSendRcvInLog = True

        If mtrController IsNot Nothing Then
            mtrController.ReportPollingStatusMessages = True
        End If
    End Sub

#End Region

#Region "Real Time Save Log Toolbar"

    ''' <summary>
    ''' Handles the log toolbar by matching words in the button's tooltip; the checks run in order,
    ''' so the first word found decides the action.
    ''' </summary>
    Private Sub tbSendRcvOptions_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbSendRcvOptions.ButtonClick
        If e.Button.ToolTipText.ToLower.IndexOf("clear") >= 0 Then
            txtComLog.Text = ""
        ElseIf e.Button.ToolTipText.ToLower.IndexOf("clipboard") >= 0 Then
            Clipboard.SetDataObject(txtComLog.Text)
        ElseIf e.Button.ToolTipText.ToLower.IndexOf("save log contents") >= 0 Then

            'allow user to see what is in the working log and if they want to save it to file
            Dim sdlg As New SaveFileDialog
            ' The suggested file sits in the log folder under the user's documents path; the file
            ' need not exist yet, but its folder must.
            sdlg.FileName = IO.Path.Combine(ECM_Objects.Globals.DocumentPath, logPath, commLogFilename)
            sdlg.Filter = "Log files (*.log)|*.log"
            sdlg.Title = "Select Communications Log File"
            sdlg.CheckFileExists = False
            sdlg.CheckPathExists = True

            If sdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim file As New IO.FileInfo(sdlg.FileName)
                Dim saveStream As IO.StreamWriter
                ' An existing file is appended to, so earlier saves are kept and each block starts
                ' with its own timestamp line.
                If Not file.Exists Then
                    saveStream = file.CreateText
                Else
                    saveStream = file.AppendText
                End If

                saveStream.WriteLine("Entries below saved at " & Now.ToShortDateString & " " & Now.ToLongTimeString & ".")
                saveStream.Write(txtComLog.Text)

                ' A one-off save uses its own stream and closes it at once, leaving any
                ' real-time logging stream untouched.
                saveStream.Flush()
                saveStream.Close()
                saveStream = Nothing
            End If

        ElseIf e.Button.ToolTipText.ToLower.IndexOf("realtime") >= 0 Then
            ' A pushed button starts real-time logging into commLogStream, which stays open after
            ' this handler returns; releasing the button flushes and closes that stream.
            If e.Button.Pushed Then
                'User is turning on real time snapshot


                'Get the path to save file in
                Dim sdlg As New SaveFileDialog
                sdlg.FileName = IO.Path.Combine(ECM_Objects.Globals.DocumentPath, logPath, commLogFilename)
                sdlg.Filter = "Log files (*.log)|*.log"
                sdlg.Title = "Select Communications Log File"
                sdlg.CheckFileExists = False
                sdlg.CheckPathExists = True

                If sdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim file As New IO.FileInfo(sdlg.FileName)
                    If Not file.Exists Then
                        ' The stream is kept in a field so that LogCommToFile, reached through
                        ' UpdateCommLog, can write each new entry while shouldLogCommToFile is
                        ' True.
                        commLogStream = file.CreateText
                    Else
                        commLogStream = file.AppendText
                    End If
                    commLogStream.WriteLine("Logging started at " & Now.ToShortDateString & " " & Now.ToLongTimeString & ".")
                    shouldLogCommToFile = True
                Else
                    ' Cancelling the dialog releases the button again, so its pushed state matches
                    ' that no file is being written.
                    e.Button.Pushed = False
                    shouldLogCommToFile = False
                End If

            Else
                'User is turning off real time snapshot, close the file
                If commLogStream IsNot Nothing Then
                    ' Flushing before closing writes out any buffered log entries; the Nothing
                    ' check covers a release when no stream was ever opened.
                    commLogStream.Flush()
                    commLogStream.Close()
                    commLogStream = Nothing
                End If
                shouldLogCommToFile = False
            End If
        End If
    End Sub
#End Region

#End Region

End Class
