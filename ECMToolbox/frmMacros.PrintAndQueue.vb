' Prints the selected group, macro or command through a report, builds the command queue for the
' motor controller, writes the serial log, and loads and saves the editor's groups and macros.
' Print turns whatever is selected into a group, flattens it into one DataTable row per command,
' and hands that table to the report for preview. The LoadQueue overloads call each other with
' their clear and finish flags switched off so that one group can pile commands into tmpQ.
' BuildCmdQFromTmpQ then copies tmpQ into cmdQ with delays. Load reads the protocol macros, user
' macros and groups into the shared Macros and Groups collections that Print, LoadQueue and Save
' all use, and Closing stops the controller before it offers to save.
Imports System.IO
Imports System.ComponentModel

Imports ComPortLogControl.ComPortLogControl
Imports ZALVOLOR.Graphing
Imports ZALVOLOR.MacroObjects

Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

#Region "Fields"
#Region "Controls"
#End Region

    Private WithEvents mtrperfgraph As MotorPerformanceGraph
    'Makes the motor controller class object for the macro & group editors
    Private WithEvents mtrController As MotorController
#End Region

#Region "Properties"

    Public Property MotorProductType() As ECM_Objects.UserMemory.ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As ECM_Objects.UserMemory.ProductTypes)
            ProdType = value
        End Set
    End Property
#End Region

#Region "Public Sub Print"

    Public Sub Print()
        Dim counter1 As Integer = 1
        Dim counter2 As Integer = 1
        Dim myreport As C1.C1Report.C1Report
        Dim wrkTable As DataTable
        Dim wrkColumn As DataColumn


        ' The mode comes only from the caption on btnSend, so "Send Macro" selects the macro
        ' branch. Group is tested first, so a caption that contains both "group" and "macro"
        ' prints as a group.
        If btnSend.Text.ToLower.IndexOf("group") < 0 And _
            btnSend.Text.ToLower.IndexOf("macro") < 0 And _
            btnSend.Text.ToLower.IndexOf("command") < 0 Then
            MessageBox.Show("Nothing currently selected.  Please select a group, macro, or command on the *Performance Monitor* tab and try to print again.", "Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim wrkGroup As Group
            If btnSend.Text.ToLower.IndexOf("group") >= 0 Then
                'Print the selected group
                wrkGroup = SelectedGroup
                ' Exit Sub inside the Try skips the Catch, so the wait cursor has to be reset by
                ' hand before each early exit.
                If wrkGroup.Items.Count < 1 Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("The selected group contains no items.  Select a group with items and try again.", "Print Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            ElseIf btnSend.Text.ToLower.IndexOf("macro") >= 0 Then
                'Print the selected macro
                Dim wrkGroupMacroName As ZALVOLOR.MacroObjects.GroupMacroName
                ' A lone macro is wrapped in a throwaway group that holds only its name, so the
                ' single loop below handles all three modes. counter1 starts at 1 on every call,
                ' so the wrapper is always named "None (1)".
                wrkGroup = New ZALVOLOR.MacroObjects.Group
                wrkGroup.Name = "None (" & counter1 & ")"
                counter1 += 1
                wrkGroupMacroName = New GroupMacroName
                wrkGroupMacroName.Name = SelectedMacro.Name
                wrkGroup.Items.Add(wrkGroupMacroName)
                ' The empty check runs after the wrapper is built, but nothing has been loaded
                ' yet, so leaving here discards only the wrapper.
                If SelectedMacro.Commands.Count < 1 Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("The selected macro contains no commands.  Select a macro with commands and try again.", "Print Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            ElseIf btnSend.Text.ToLower.IndexOf("command") >= 0 Then
                'Print the selected command
                Dim wrkGroupMacroName As ZALVOLOR.MacroObjects.GroupMacroName
                wrkGroup = New ZALVOLOR.MacroObjects.Group
                wrkGroup.Name = "None (" & counter1 & ")"
                counter1 += 1
                wrkGroupMacroName = New GroupMacroName
                ' The placeholder name is meant to miss in the Macros lookup, which sends the loop
                ' to the branch that builds a macro around SelectedCommand.
                wrkGroupMacroName.Name = "temp"
                wrkGroup.Items.Add(wrkGroupMacroName)
            Else
                Exit Sub
            End If
            ' The report definition is loaded from the application folder. The eight column names
            ' must match the keys that AddRowToTable writes, or those writes throw.
            RptFile = Path.Combine(Application.StartupPath, macroFilename)
            myreport = New C1.C1Report.C1Report()
            myreport.Load(RptFile, "Main")
            wrkTable = New DataTable("Table1")
            wrkColumn = New DataColumn("GroupName", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("GroupNotes", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("MacroName", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("MacroNotes", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("CommandName", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("CommandProtocol", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("CommandBytesHex", GetType(String))
            wrkTable.Columns.Add(wrkColumn)
            wrkColumn = New DataColumn("CommandBytesDec", GetType(String))
            wrkTable.Columns.Add(wrkColumn)

            ' Each group item is either a macro reference, which is resolved by name to the first
            ' match in Macros, or a bare Command, which is shown under a made-up macro name. Other
            ' item types add no rows.
            For Each grpItem As Object In wrkGroup.Items
                Dim wrkMacro As Macro = Nothing
                If TypeOf grpItem Is GroupMacroName Then
                    Dim wrkGroupMacroName As GroupMacroName = grpItem
                    ' find the macro to print out
                    For Each m As Macro In Macros
                        If m.Name = wrkGroupMacroName.Name Then
                            wrkMacro = m
                            Exit For
                        End If
                    Next
                    ' Only command mode creates a macro when the name lookup misses. In group mode
                    ' an unresolved name adds no rows.
                    If wrkMacro Is Nothing And btnSend.Text.ToLower.IndexOf("command") >= 0 Then
                        wrkMacro = New Macro
                        wrkMacro.Name = "None (" & counter2 & ")"
                        counter2 += 1
                        wrkMacro.Commands.Add(SelectedCommand)
                    End If
                    ' print all commands in a macro
                    If wrkMacro IsNot Nothing Then
                        For Each c As Command In wrkMacro.Commands
                            AddRowToTable(wrkTable, wrkGroup, wrkMacro, c)
                        Next
                    End If
                ElseIf TypeOf grpItem Is Command Then
                    ' print single commands
                    Dim cmd As Command = grpItem
                    ' if its a command then create a macro
                    wrkMacro = New Macro
                    ' counter2 counts bare commands in the group, so two in a row are labeled
                    ' "None (1)" and "None (2)".
                    wrkMacro.Name = "None (" & counter2 & ")"
                    counter2 += 1
                    AddRowToTable(wrkTable, wrkGroup, wrkMacro, cmd)
                End If
            Next
            ' The finished table becomes the report's recordset. Render must run before Document
            ' is handed to the preview dialog.
            myreport.DataSource.Recordset = wrkTable
            myreport.Render()

            'create the preview dialog
            Dim PrintPreview As New PrintPreviewDialog
            PrintPreview.ClientSize = New System.Drawing.Size(800, 600)
            PrintPreview.Document = myreport.Document

            'show the preview dialog
            Me.Cursor = Cursors.Default
            PrintPreview.ShowDialog()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one report row for a command. Both byte columns come from UnfriendlyString: the hex
    ''' one uses the command's current display mode, and the decimal one forces decimal for a
    ''' moment.
    ''' </summary>
    Private Sub AddRowToTable(ByRef dt As DataTable, ByVal g As Group, ByVal m As Macro, ByVal c As Command)
        Dim wrkRow As DataRow = dt.NewRow()
        wrkRow.Item("GroupName") = g.Name
        wrkRow.Item("GroupNotes") = g.Notes
        wrkRow.Item("MacroName") = m.Name
        wrkRow.Item("MacroNotes") = m.Notes
        wrkRow.Item("CommandName") = c.FriendlyString()
        wrkRow.Item("CommandProtocol") = c.ProtocolVersion
        wrkRow.Item("CommandBytesHex") = c.UnfriendlyString()
        ' The flag is restored afterward so that printing does not change how the command shows
        ' elsewhere in the editor.
        Dim tmpShowUnfriendlyAsDecimal As Boolean = c.ShowUnfriendlyAsDecimal
        c.ShowUnfriendlyAsDecimal = True
        wrkRow.Item("CommandBytesDec") = c.UnfriendlyString()
        c.ShowUnfriendlyAsDecimal = tmpShowUnfriendlyAsDecimal
        dt.Rows.Add(wrkRow)
    End Sub

#End Region

#Region "Private Methods"

#Region "Group/Macro Editor Methods"

#Region "Log Comm To File Methods"

    ''' <summary>
    ''' Appends one comma-separated line holding the short date, the long time, the seconds since
    ''' the previous entry, a class label and the message. It does nothing while logging is off or
    ''' no stream is open.
    ''' </summary>
    Private Sub LogCommToFile(ByVal Msg As String, Optional ByVal LogClassType As LogClass = Nothing)

        'Exit if the file stream isn't initialized or the user has deselected logging comm to ComPort Log
        If Me.shouldLogCommToFile = False Then Exit Sub
        If Me.commLogStream Is Nothing Then Exit Sub

        'Determine what type of line to write out (indicator)
        Dim LogClassLabel As String = ""
        If Not IsNothing(LogClassType) Then
            ' A value that none of the cases match leaves the label empty rather than "n/a".
            Select Case LogClassType
                Case LogClass.Information
                    LogClassLabel = "Information"
                Case LogClass.Sent
                    LogClassLabel = "Sent"
                Case LogClass.Received
                    LogClassLabel = "Received"
            End Select
        Else
            LogClassLabel = "n/a"
        End If
        'write a log entry

        Dim wrkTime As DateTime = Now()
        Dim TimeDiff As String
        ' The sentinel means no entry has been written yet, so the first line gets "n/a". After
        ' that, entries at 10:00:05 and 10:00:08 give 3.
        If Me.lastLogFileEntryTime <> "#1/1/2000#" Then
            TimeDiff = CStr(DateDiff(DateInterval.Second, Me.lastLogFileEntryTime, wrkTime))
        Else
            TimeDiff = "n/a"
        End If
        commLogStream.WriteLine(wrkTime.ToShortDateString & "," & wrkTime.ToLongTimeString & "," & TimeDiff & "," & LogClassLabel & "," & Msg)
        ' The time is taken after the write, so the next difference is measured from this entry.
        Me.lastLogFileEntryTime = Now()

    End Sub

#End Region

    ''' <summary>
    ''' Busy-waits on the wall clock and pumps the message loop, which keeps the form responsive.
    ''' Other event handlers can therefore run while the delay is in progress. A call with 500 spins
    ''' until Now passes start plus 500 ms.
    ''' </summary>
    Private Sub Delay(ByVal milliseconds As Double)
        ' --- delays by # milliseconds
        Dim start As DateTime = Now
        Dim endTime As DateTime = start.AddMilliseconds(CDbl(milliseconds))
        Dim tempTime As DateTime = start
        Do While tempTime < endTime
            Application.DoEvents()
            tempTime = Now
        Loop
    End Sub

    ''' <summary>
    ''' Clears tmpQ once, then appends each macro's commands in group order and finishes by
    ''' rebuilding cmdQ. An empty group still rebuilds, which leaves cmdQ empty.
    ''' </summary>
    Private Sub LoadQueue(ByVal grp As Group)
        tmpQ.Clear()
        If grp.Items.Count < 1 Then
            BuildCmdQFromTmpQ()
            Exit Sub
        End If
        For Each objItem As Object In grp.Items
            If TypeOf objItem Is GroupMacroName Then
                Dim macname As GroupMacroName = objItem
                For Each m As Macro In Macros
                    ' Only the first macro with a matching name is queued. A name with no match
                    ' adds nothing.
                    If m.Name = macname.Name Then
                        LoadQueue(m, False, False)
                        Exit For
                    End If
                Next
            ElseIf TypeOf objItem Is Command Then
                Dim cmditem As Command = objItem
                ' Bare group commands are queued as they are, not cloned. The DelayAfterSend set
                ' later therefore lands on the object the group holds.
                tmpQ.Enqueue(cmditem)
            End If
        Next
        BuildCmdQFromTmpQ()
    End Sub

    ''' <summary>
    ''' Run from the group overload with both flags False, so the commands add onto the group's
    ''' batch. Called alone, it replaces tmpQ and rebuilds cmdQ.
    ''' </summary>
    Private Sub LoadQueue(ByVal mac As Macro, Optional ByVal ClearQueueFirst As Boolean = True, Optional ByVal FinishBuildingQueue As Boolean = True)
        If ClearQueueFirst Then
            tmpQ.Clear()
        End If
        If mac.Commands.Count < 1 Then
            If FinishBuildingQueue Then
                BuildCmdQFromTmpQ()
            End If
            Exit Sub
        End If
        For Each Cmd As Command In mac.Commands
            ' Each command goes through the single-command overload with clearing and finishing
            ' turned off, which makes it clone that command.
            LoadQueue(Cmd, False, False)
        Next
        If FinishBuildingQueue Then
            BuildCmdQFromTmpQ()
        End If
    End Sub

    Private Sub LoadQueue(ByVal Cmd As Command, Optional ByVal ClearQueueFirst As Boolean = True, Optional ByVal FinishBuildingQueue As Boolean = True)
        ' The clone keeps the delay set later off the command stored in the macro.
        Dim tmpCmd As Command = Cmd.Clone
        If ClearQueueFirst Then
            tmpQ.Clear()
        End If
        tmpQ.Enqueue(tmpCmd)
        If FinishBuildingQueue Then
            BuildCmdQFromTmpQ()
        End If
    End Sub

    ''' <summary>
    ''' Turns the batch in tmpQ into the queue MotorController runs. MotorController sends each command
    ''' DelayAfterSend seconds after the one before it and handles mwaitforstop and mrepeat itself, so
    ''' every command is queued with DefaultDelayBetweenCommands, except an mdelay, which sends nothing
    ''' and waits its argument. Example: selectpulseprofile at 0, mdelay at 0.15, executeprofilebuf at 7.15.
    ''' </summary>
    Private Sub BuildCmdQFromTmpQ()
        Dim cmd As Command

        ' cmdQ is rebuilt from scratch. tmpQ is left as it was, so the same batch can be rebuilt
        ' again.
        cmdQ.Clear()
        For Each cmd In tmpQ
            ' The name match ignores case. The mdelay's first argument value must convert to
            ' Double, or CType throws.
            If cmd.Name.ToLower = "mdelay" Then
                cmd.DelayAfterSend = CType(cmd.Arguments.Item(0).Value, Double)
            Else
                cmd.DelayAfterSend = DefaultDelayBetweenCommands
            End If
            cmdQ.Enqueue(cmd)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' One polling cycle of six reads. Speed and torque appear twice and temp and volts once, so
    ''' speed and torque are sampled twice as often.
    ''' </summary>
    Private Function GetPollOrder() As String()
        Return New String() {"speed", "torque", "temp", "speed", "torque", "volts"}
    End Function

    ''' <summary>
    ''' The report definition file that Print joins to the application's startup folder.
    ''' </summary>
    Private Const macroFilename As String = "rptMacro.xml"

#End Region

#Region "Save & Open Group Methods"

    ''' <summary>
    ''' Uses the same user and protocol paths that Load reads from, then clears the dirty flag so
    ''' that closing does not ask again.
    ''' </summary>
    Public Sub Save()
        Dim mfm As New MacroFileManager With {.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH, .ProtocolFilesPath = ECM_Objects.Globals.DocumentPath}
        mfm.SaveGroups(Groups)
        mfm.SaveMacros(Macros, MacroFileManager.ExtensionOptions.Default)
        Globals.DirtyFlagMacros = False
    End Sub

#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Maps the product type to an image file under a relative Graphics folder. Types with no case
    ''' keep the empty name, so Path.Combine returns just "Graphics".
    ''' </summary>
    Private Function GetFileName() As String
        Dim graphicsFolder As String = "Graphics"
        Dim rtnName As String = String.Empty
        Select Case ProdType
            Case ECM_Objects.UserMemory.ProductTypes.ThinkTank3
                rtnName = "ThinkTank 3.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.ice59VacumPump
                rtnName = "Ice 59.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.ECM142R
                rtnName = "ECM 142R.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.Ice142
                rtnName = "ICE 142.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.multipulse
                rtnName = "imPulse.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.thinkTank
                rtnName = "ThinkTank 59.jpg"
            Case ECM_Objects.UserMemory.ProductTypes.FENVOVEL
                rtnName = "FENVOVEL.jpg"

            Case ECM_Objects.UserMemory.ProductTypes.meta
            Case ECM_Objects.UserMemory.ProductTypes.LabTest59
            Case ECM_Objects.UserMemory.ProductTypes.X25
            Case ECM_Objects.UserMemory.ProductTypes.generic_254class
            Case ECM_Objects.UserMemory.ProductTypes.aspiratorPump
        End Select

        Return Path.Combine(graphicsFolder, rtnName)
    End Function

#End Region

#Region "Form Control Events"

    ''' <summary>
    ''' A motor already running elsewhere only raises warnings, and the form still loads. The dirty
    ''' flag is cleared before the lists are filled so that loading does not count as an edit.
    ''' </summary>
    Private Sub frmMacros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Globals.App.MotorIsRunningInAirflowSession Then
            System.Windows.Forms.MessageBox.Show("It appears that the connected motor is already running in an Airflow Session, and therefore it will not be able to run in the Group/Macro Editor." & ControlChars.CrLf & "Stop the running motor first before attempting to run it in the Editor.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        If Globals.App.MotorIsRunningInPWMController Then
            System.Windows.Forms.MessageBox.Show("It appears that the connected motor is already running in the PWM Motor Controller, and therefore it will not be able to run in the Group/Macro Editor." & ControlChars.CrLf & "Stop the running motor first before attempting to run it in the Editor.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        If Globals.App.MotorIsRunningInX13Controller Then
            System.Windows.Forms.MessageBox.Show("It appears that the connected motor is already running in the X13 Motor Controller, and therefore it will not be able to run in the Group/Macro Editor." & ControlChars.CrLf & "Stop the running motor first before attempting to run it in the Editor.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        If Globals.App.MotorIsRunningInEVRALIXSpaController Then
            System.Windows.Forms.MessageBox.Show("It appears that the connected motor is already running in the EVRALIX Spa Controller, and therefore it will not be able to run in the Group/Macro Editor." & ControlChars.CrLf & "Stop the running motor first before attempting to run it in the Editor.", "Motor is Running", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


        Globals.DirtyFlagMacros = False

        Me.mtrperfgraph = New MotorPerformanceGraph()
        Me.pnlPerfGraph.Controls.Add(Me.mtrperfgraph)
        Me.mtrperfgraph.BringToFront()
        Me.mtrperfgraph.Dock = DockStyle.Fill
        Me.mtrperfgraph.Enabled = True

        Dim mfm As New MacroFileManager
        mfm.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH
        mfm.ProtocolFilesPath = ECM_Objects.Globals.DocumentPath
        ' Protocol macros are filtered by product type. The one named "meta" (in any case) is kept
        ' apart as MetaCommands and is not offered in the protocol list.
        Dim wrkMacroProtocols As MacroCollection = mfm.GetMacros(MacroFileManager.MacroTypeOptions.Protocol, MotorProductType)
        cboProtocol.Items.Clear()
        For Each mp As Macro In wrkMacroProtocols
            If mp.Name.ToLower <> "meta" Then
                cboProtocol.Items.Add(mp)
            Else
                MetaCommands = mp
            End If
        Next
        If cboProtocol.Items.Count > 0 Then
            cboProtocol.SelectedIndex = 0
        End If
        ' The loop does not exit early, so the last protocol whose name contains "airkom" wins. If
        ' none does, the selection stays at index 0.
        For countr As Integer = 0 To cboProtocol.Items.Count - 1
            If (CType(cboProtocol.Items.Item(countr), ZALVOLOR.MacroObjects.Macro)).Name.ToLower.IndexOf("airkom") > -1 Then
                cboProtocol.SelectedIndex = countr
            End If
        Next

        If Globals.App.License.InternalUse Then
            Me.mnuInfoCommAndPolling.Visible = True
        End If

        ' The handler is called directly so that the form starts in the same state as if that menu
        ' item had been clicked.
        mnuInfoOnly_Click(Me, New System.EventArgs())


        lblMotorType.Text = Globals.MainForm.MotorTypeDictionary(ProdType).Name
        ' Looks in the graphics subfolder first and falls back to the startup folder. If the image
        ' is in neither place, FromFile throws and Load fails.
        If File.Exists(Path.Combine(Application.StartupPath, "graphics", Globals.MainForm.MotorTypeDictionary(ProdType).ImageName)) = False Then
            PictureBox1.Image = Image.FromFile(Path.Combine(Application.StartupPath, Globals.MainForm.MotorTypeDictionary(ProdType).ImageName))
        Else
            PictureBox1.Image = Image.FromFile(Path.Combine(Application.StartupPath, "graphics", Globals.MainForm.MotorTypeDictionary(ProdType).ImageName))
        End If

        Groups = mfm.GetGroups

        Macros = mfm.GetMacros(MacroFileManager.MacroTypeOptions.User, ECM_Objects.UserMemory.ProductTypes.ThinkTank3) ' purposely does not match any macro types because we open all macros here
        ' The lists are filled only after Groups and Macros are assigned, because the Fill methods
        ' read those collections.
        FillGroups()
        FillMacros()
        FillAllMacros()
        FillCommands()
        FillUserGroups()
        BindArgsGrid()
        UpdateControls(True)

    End Sub

    ''' <summary>
    ''' The controller thread is stopped first and the running flag cleared, so the flag no longer
    ''' reports the macro editor. The log is flushed before it is closed so buffered lines are kept.
    ''' </summary>
    Private Sub frmMacros_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles Me.Closing

        If mtrController Is Nothing = False Then
            mtrController.StopMotor = True
            mtrController.StopThread()
            mtrController = Nothing
            Globals.App.MotorIsRunningInMacroEditor = False
        End If
        'try to close the ComPort log file if it exists
        If Me.commLogStream Is Nothing = False Then
            Me.commLogStream.Flush()
            Me.commLogStream.Close()
            Me.commLogStream = Nothing
        End If

        'try to save, if neccessary
        If Globals.DirtyFlagMacros = True Then
            ' Answering No discards the changes. Closing is never cancelled here.
            Dim dr As DialogResult = MessageBox.Show("Would you like to save before closing?", "Save Changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dr = DialogResult.Yes Then
                Save()
            End If
        End If

    End Sub

    Private Sub tabMacros_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMacros.SelectedIndexChanged
        ' The tabs are told apart by their Tag strings. Leaving for Monitor resets the caption to
        ' plain "Send", which contains no mode word, so Print reports that nothing is selected
        ' until a new choice is made.
        If tabMacros.SelectedTab.Tag = "Editor" Then
            SetUIMode()
        ElseIf tabMacros.SelectedTab.Tag = "Monitor" Then
            FillUserGroups()
            listUserMacros.Items.Clear()
            listUserCommands.Items.Clear()
            btnSend.Text = "Send"
            btnSend.Enabled = False
        End If
    End Sub
#Region "Help Tag Methods"
    Private Sub frmMacros_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' --- Add Help-Tag by listening for the HelpRequested event on the form
        Me.ShowHelpTopicID(1008)
        hlpevent.Handled = True
    End Sub
    Private Sub ShowHelpTopicID(ByVal TopicId As Integer)
        ' --- Show the HTML Help Topic with Topic ID
        Const HH_HELP_CONTEXT As Integer = 15
        Dim helpfilename As String = Path.Combine(Application.StartupPath, "ECM_Help.chm")
        ' HelpNavigator is given the HTML Help context command value so that the topic opens by
        ' its numeric ID.
        Help.ShowHelp(Me, helpfilename, CType(HH_HELP_CONTEXT, HelpNavigator), TopicId)
    End Sub
#End Region


#Region "Button Binding Methods"

    ''' <summary>
    ''' Fills the argument grid for SelectedCommand. In Groups mode it does this only when the
    ''' highlighted item is a Command. With no highlighted item, the grid keeps its old rows and is
    ''' only refreshed.
    ''' </summary>
    Private Sub BindArgsGrid()
        Dim CurrentItem As Object = Nothing
        Dim Value As String = ""
        If ListBox2.SelectedIndex >= 0 Then
            CurrentItem = ListBox2.SelectedItem
        ElseIf ListBox3.SelectedIndex >= 0 Then
            CurrentItem = ListBox3.SelectedItem
        End If

        If CurrentItem IsNot Nothing AndAlso (Not rbGroups.Checked Or (rbGroups.Checked And TypeOf CurrentItem Is Command)) Then

            If SelectedCommand Is Nothing = False Then
                If SelectedCommand.Arguments Is Nothing = False Then

                    If SelectedCommand.Arguments.Count >= 1 Then
                        ' Setting the row count to 1 keeps just the header row. Arguments are then
                        ' inserted at row 1 from last to first, so for A, B, C the grid ends as A,
                        ' B, C.
                        dbGridArgs.Rows.Count = 1
                        Dim arg As Argument = SelectedCommand.Arguments(0)

                        Dim counter As Integer = SelectedCommand.Arguments.Count
                        While counter >= 1
                            arg = SelectedCommand.Arguments(counter - 1)
                            ' Enumerated arguments show the name whose value matches. If none
                            ' matches, the cell is left blank.
                            If arg.CommandType = Argument.ArgumentTranslations.Value Then
                                Value = arg.Value
                            Else
                                Value = ""
                                For Each e As ArgumentEnum In arg.ArgumentEnums
                                    If arg.Value = e.Value Then
                                        Value = e.Name
                                    End If
                                Next
                            End If
                            ' The tab separates the name column from the value column in the
                            ' inserted row.
                            dbGridArgs.AddItem((arg.Name & vbTab & Value), 1)
                            counter = counter - 1
                        End While
                        dbGridArgs.Enabled = True
                    Else
                        ' A command with no arguments gets an empty, disabled grid. A command
                        ' whose Arguments is Nothing leaves the grid untouched.
                        dbGridArgs.Rows.Count = 1
                        dbGridArgs.Enabled = False
                    End If
                End If
            End If

        End If

        dbGridArgs.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the flag list in pipe-separated form, so "On/Off" becomes "On|Off". If no grid row
    ''' is selected it returns an empty string.
    ''' </summary>
    Private Function parseFlagMakeCombo(ByVal flagvalues As String) As String
        ' --- load a string with all flag values for lookup
        Dim rtnthese As String = ""
        If dbGridArgs.RowSel > -1 Then
            rtnthese = flagvalues.Replace("/", "|")
        End If
        Return rtnthese
    End Function

#End Region

#End Region

End Class
