' Edits protocol definitions, each a Macro holding Commands, and saves them to a folder that the
' user picks and that is remembered in the application's registry settings. The user picks a
' folder, then either starts a new protocol or chooses one loaded by the file manager. Selecting a
' command fills the editor through FillFields. Bytes are edited as ByteDefinition controls in
' pnlBytes, with ByteCtlArray as an ordered scratch list that RebuildByteCtls uses to recreate and
' renumber them. Save Command copies the fields, the argument and response lists and the byte
' controls back into a Command and writes the whole protocol to disk. SyncArgs runs after argument
' or byte changes so byte controls offer the current argument names.
Imports System.IO
Imports System.Xml.Serialization
Imports ZALVOLOR.MacroObjects

Public Class frmMacroProtocol
    ''' <summary>
    ''' The protocol being edited; it is Nothing after New Protocol until the first Save Command
    ''' creates it with the name typed in txtNewProtocol.
    ''' </summary>
    Public Protocol As Macro
    ''' <summary>
    ''' Command shown in the editor; it is set by FillFields or by the first save of a new command,
    ''' and in Edit mode it is updated in place rather than copied.
    ''' </summary>
    Public SelectedCommand As Command
    Public SelectedArgument As Argument
    Public selectedResponse As CommandResponse
    ''' <summary>
    ''' Kept for the form's lifetime because GetMacros also fills its protocol collection; the save
    ''' paths create their own fresh instances instead.
    ''' </summary>
    Dim fileManager As New MacroFileManager
    ''' <summary>
    ''' Decides whether Save Command appends a new Command to Protocol (Add) or writes into
    ''' SelectedCommand (Edit).
    ''' </summary>
    Enum CmdEditModes
        Add = 1
        Edit = 2
    End Enum

    Dim CmdEditMode As CmdEditModes = CmdEditModes.Add
    ''' <summary>
    ''' Ordered list of ByteDefinition controls, filled from pnlBytes by SaveCtlToByteArray before
    ''' an insert or delete and read back by RebuildByteCtls, which copies their text before
    ''' disposing them.
    ''' </summary>
    Dim ByteCtlArray As New ArrayList
    ''' <summary>
    ''' Product type filter that is read only by the Load handler when it lists protocols.
    ''' </summary>
    Dim ProdType As ECM_Objects.UserMemory.ProductTypes

    Public Property MotorProductType() As ECM_Objects.UserMemory.ProductTypes
        Get
            Return ProdType
        End Get
        Set(ByVal value As ECM_Objects.UserMemory.ProductTypes)
            ProdType = value
        End Set
    End Property
    ''' <summary>
    ''' Restores the last folder saved by btnFileOpen_Click_2; when no setting exists the empty
    ''' default skips loading and the form waits for a folder choice. The list here is filtered by
    ''' MotorProductType, whereas picking a folder lists all product types.
    ''' </summary>
    Private Sub frmMacroProtocol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'load the last used folder in
        Dim fo As String = GetSetting("ECM_Protocol", "Settings", "Path", "")
        If Trim(fo) <> "" Then
            Try
                txtFile.Text = fo
                ' First set the path, before you request the list of macros
                ' stored in it, as GetMacros, while it is returning a list 
                ' of Macro objects, it is also loading the Protocol Collection 
                ' with its protocol definitions ...
                fileManager.ProtocolFilesPath = txtFile.Text

                ' The combo is bound to the returned Macro objects, so its SelectedItem later
                ' casts straight to Macro.
                cmbProtocols.DataSource = fileManager.GetMacros(MacroFileManager.MacroTypeOptions.Protocol, MotorProductType)
                cmbProtocols.Focus()
            Catch ex As Exception
                ' Err.Description carries the caught exception's message; if GetMacros throws, the
                ' combo keeps its previous data source.
                MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    Private Sub btnFileOpen_Click_2(sender As Object, e As EventArgs) Handles btnFileOpen.Click
        Dim tfp As New FolderBrowserDialog

        'results from calling the showdialog method
        If tfp.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtFile.Text = tfp.SelectedPath
            Try
                ' First set the path, before you request the list of macros
                ' stored in it, as GetMacros, while it is returning a list 
                ' of Macro objects, it is also loading the Protocol Collection 
                ' with its protocol definitions ...
                fileManager.ProtocolFilesPath = txtFile.Text

                ' Lists protocols for every product type. The folder is saved to settings only
                ' after this succeeds, so a folder that throws while loading is not remembered for
                ' the next start.
                cmbProtocols.DataSource = fileManager.GetMacros(MacroFileManager.MacroTypeOptions.Protocol, ECM_Objects.UserMemory.ProductTypes.All)

                cmbProtocols.Focus()
                'save folder path
                SaveSetting("ECM_Protocol", "Settings", "Path", txtFile.Text)
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Starts an editing session: after the checks, it either loads the chosen protocol's commands
    ''' or clears Protocol so that the first Save Command creates a new one. The command editor
    ''' panel, list and buttons are enabled only here.
    ''' </summary>
    Private Sub btnNewProtocol_Click(sender As Object, e As EventArgs) Handles btnNewProtocol.Click
        'make sure we have a path selected.
        If Trim(txtFile.Text) = "" Then
            MsgBox("You must select a path before continuing.", MsgBoxStyle.Information)
            Exit Sub
        End If

        'make sure we have a name for the new protocol file.
        If rbNewProtocol.Checked = True And Trim(txtNewProtocol.Text) = "" Then
            MsgBox("You must enter a file name for the New Protocol.", MsgBoxStyle.Information)
            Exit Sub
        End If

        'make sure we have a protocol selected to edit.
        If rbEditProtocol.Checked = True And Trim(cmbProtocols.Text) = "" Then
            MsgBox("You must select a Protocol to edit from the list.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If rbEditProtocol.Checked = True Then
            ' Protocol refers to the same Macro object held in the combo's data source, not a
            ' copy.
            Protocol = DirectCast(cmbProtocols.SelectedItem, Macro)
            FillCommandList()
            ClearFields()
        Else
            ' With Protocol cleared, btnSaveCmd_Click creates a new Macro named from
            ' txtNewProtocol on the first save.
            Protocol = Nothing
            CmdEditMode = CmdEditModes.Add
            listCommands.Items.Clear()
            ClearFields()
        End If

        pnlBuildMsg.Enabled = True
        listCommands.Enabled = True
        btnAddMsg.Enabled = True
        btnDeleteMsg.Enabled = True
        btnEditMsg.Enabled = True

    End Sub

    Private Sub frmMacroProtocol_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the editor panel filling the width beside the command list; for example, a 1000
        ' pixel form with a 300 pixel list gives a 660 pixel panel.
        pnlBuildMsg.Width = Me.Width - listCommands.Width - 40
    End Sub

    ''' <summary>
    ''' Appends a byte: the panel's controls are first captured in ByteCtlArray, AddByteDef then
    ''' adds the new control to both, and InitByteDefinitions gives it the current Send, Receive or
    ''' Generic mode.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SaveCtlToByteArray()
        AddByteDef()
        InitByteDefinitions()
    End Sub

    ''' <summary>
    ''' Only one of the protocol combo and the new-name box is usable at a time, matching the
    ''' checked radio button.
    ''' </summary>
    Private Sub rbEditProtocol_CheckedChanged(sender As Object, e As EventArgs) Handles rbEditProtocol.CheckedChanged
        If rbEditProtocol.Checked = True Then
            cmbProtocols.Enabled = True
            txtNewProtocol.Enabled = False
        Else
            cmbProtocols.Enabled = False
            txtNewProtocol.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Switching to Add means the next Save Command appends a new Command instead of overwriting
    ''' SelectedCommand.
    ''' </summary>
    Private Sub btnAddMsg_Click(sender As Object, e As EventArgs) Handles btnAddMsg.Click
        '
        'Add Command
        '
        'clear fields
        ClearFields()
        'set flag
        CmdEditMode = CmdEditModes.Add
        'set focus
        txtCmdName.Focus()
        'Set the Length box as non-event driven
        txtLength.Text = ""
    End Sub

    ''' <summary>
    ''' Validates the editor, builds or updates a Command from it and writes the whole protocol to
    ''' txtFile's folder as a tfpf file. Byte definitions are read from the controls in pnlBytes, so
    ''' their order there decides the saved order.
    ''' </summary>
    Private Sub btnSaveCmd_Click(sender As Object, e As EventArgs) Handles btnSaveCmd.Click
        '
        'Save Command
        '
        'make sure we have what is needed to save the command.
        If Trim(txtCmdName.Text) = "" Then
            MsgBox("You must enter a Name to save command.", MsgBoxStyle.Exclamation)
            txtCmdName.Focus()
            Exit Sub
        End If

        If Trim(cmbType.Text) = "" Then
            MsgBox("You must enter a Type to save command.", MsgBoxStyle.Exclamation)
            cmbType.Focus()
            Exit Sub
        End If

        If Trim(cmbMode.Text) = "" Then
            MsgBox("You must enter a Mode to save command.", MsgBoxStyle.Exclamation)
            cmbMode.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtLength.Text) Then
            MsgBox("You must enter a numeric value for Length", MsgBoxStyle.Exclamation)
            txtLength.Focus()
            Exit Sub
        End If

        'does defined length = number of byte definitions
        If CDbl(txtLength.Text) > GetByteCtlCount() Then
            MsgBox("The length defined is greater that the byte definition.", MsgBoxStyle.Exclamation)
            txtLength.Focus()
            Exit Sub
        ElseIf CDbl(txtLength.Text) < GetByteCtlCount() Then
            MsgBox("The length defined is less that the byte definition.", MsgBoxStyle.Exclamation)
            txtLength.Focus()
            Exit Sub
        Else
            btnUnfriendlyString.Enabled = True
        End If

        ' Name, position and type must be filled for every byte; the value text is not checked
        ' here.
        If Not isValidByteDefs() Then
            MsgBox("You must fill in all Byte Definition fields.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A new protocol gets its Macro object only on its first successful command save, named
        ' from txtNewProtocol and typed UserDefined.
        If Protocol Is Nothing Then
            Protocol = New Macro
            Protocol.Name = txtNewProtocol.Text
            Protocol.MacroType = Macro.MacroTypes.UserDefined
        End If

        Dim cmd As New Command

        ' In Edit mode the fresh Command is dropped and SelectedCommand is changed in place, so it
        ' is not added to Protocol a second time.
        If CmdEditMode = CmdEditModes.Edit Then
            cmd = SelectedCommand
        End If

        cmd.Name = txtCmdName.Text
        cmd.Length = txtLength.Text
        cmd.HelpText = txtHelpText.Text

        ' Combo text other than the listed cases leaves the type as it was: the default for a new
        ' Command or the old value in Edit mode; the mode select below works the same way.
        Select Case cmbType.Text
            Case "Meta"
                cmd.CommandType = Command.CommandTypes.Meta
            Case "Protocol"
                cmd.CommandType = Command.CommandTypes.Normal
        End Select

        Select Case cmbMode.Text
            Case "Send"
                cmd.CommandMode = Command.CommandModes.Send
            Case "Receive"
                cmd.CommandMode = Command.CommandModes.Receive
            Case "Generic"
                cmd.CommandMode = Command.CommandModes.Generic
        End Select

        ' Arguments are replaced wholesale from the list box, which holds the Argument objects the
        ' argument dialog edited.
        cmd.Arguments.Clear()
        For i As Integer = 0 To listArguments.Items.Count - 1
            cmd.Arguments.Add(DirectCast(listArguments.Items(i), Argument))
            ' Index i is valid because each pass adds exactly one item after the Clear.
            If cmd.Arguments(i).CommandType = Argument.ArgumentTranslations.Value Then
                ' their is no way to associate a value with any name including the name of the 
                ' argument, so to make sure we do not have a value with any link to anything, make
                ' sure the Formula property is cleared
                cmd.Arguments(i).Formula = Nothing
            End If
        Next
        cmd.CommandReponses.Clear()
        ' Receive commands keep no responses, even if the response list still holds items; Send
        ' and Generic commands take them from the list.
        If cmbMode.Text <> "Receive" Then
            For i As Integer = 0 To listResponses.Items.Count - 1
                cmd.CommandReponses.Add(DirectCast(listResponses.Items(i), CommandResponse))
            Next
        End If
        cmd.ByteDefinintions.Clear()
        ' Children are visited in pnlBytes.Controls order, which after RebuildByteCtls matches
        ' position order 0, 1, 2 and so on.
        For Each ctl As Control In pnlBytes.Controls
            If TypeOf (ctl) Is ByteDefinition Then
                Dim bd As New ZALVOLOR.MacroObjects.ByteDefinition

                bd.ByteName = (DirectCast(ctl, ByteDefinition)).txtByteName.Text

                ' Type text is compared in lower case, so "Receive Value" from FillFields maps to
                ' ReceiveValue; text that matches no case leaves ByteType at its default.
                Select Case LCase((DirectCast(ctl, ByteDefinition)).cmbByteType.Text)
                    Case "constant"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Constant
                    Case "argument"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Argument
                    Case "formula"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Formula
                    Case "ignore"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Ignore
                    Case "receive value"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.ReceiveValue
                    Case "clv1"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CLV1
                    Case "chv1"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CHV1
                    Case "clfletcher"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CLFletcher
                    Case "chfletcher"
                        bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CHFletcher
                End Select

                ' Position comes from the control's own text, which AddByteDef, RebuildByteCtls
                ' and FillFields fill in.
                bd.Position = CInt((DirectCast(ctl, ByteDefinition)).txtBytePOS.Text)

                ' Argument bytes store the argument name chosen in cmbArgs; every other type
                ' stores the typed value text.
                If bd.ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Argument Then
                    bd.Value = (DirectCast(ctl, ByteDefinition)).cmbArgs.Text
                Else
                    bd.Value = (DirectCast(ctl, ByteDefinition)).txtByteValue.Text
                End If

                cmd.ByteDefinintions.Add(bd)
            End If
        Next
        ' PromptArgs stays off in the saved command; btnUnfriendlyString_Click turns it on only
        ' while building its hex preview.
        cmd.PromptArgs = False

        ' After the first save of a new command it becomes SelectedCommand and the mode switches
        ' to Edit, so pressing Save again updates it instead of adding a duplicate.
        If CmdEditMode = CmdEditModes.Add Then
            Protocol.Commands.Add(cmd)
            SelectedCommand = cmd
            CmdEditMode = CmdEditModes.Edit
        End If
        ' The list is rebuilt from Protocol.Commands, which also clears its current selection.
        FillCommandList()

        ' save the file
        Dim fm As New MacroFileManager
        Try
            fm.ProtocolFilesPath = txtFile.Text
            fm.SaveMacro(Protocol, MacroFileManager.ExtensionOptions.tfpf)
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Edit and double-click both reload the editor from the selected command; after ClearFields
    ''' empties it, FillFields does nothing when no command is selected.
    ''' </summary>
    Private Sub btnEditMsg_Click(sender As Object, e As EventArgs) Handles btnEditMsg.Click
        'Edit Command
        ClearFields()
        FillFields()
    End Sub

    Private Sub listCommands_DoubleClick(sender As Object, e As EventArgs) Handles listCommands.DoubleClick
        ClearFields()
        FillFields()
    End Sub

    ''' <summary>
    ''' The dialog gets a new Argument, the names of bytes typed Receive Value, and the mode from
    ''' cmbMode. The argument is listed only on OK, and SyncArgs then passes the new name list to
    ''' every byte control.
    ''' </summary>
    Private Sub btnAddArg_Click(sender As Object, e As EventArgs) Handles btnAddArg.Click
        Dim f As New frmMacroArgs
        Dim arg As New Argument  'create new argument

        f.Argument = arg
        f.Args = GetByteReceieveParams()

        Select Case cmbMode.Text
            Case "Send"
                f.Mode = Command.CommandModes.Send
            Case "Receive"
                f.Mode = Command.CommandModes.Receive
            Case "Generic"
                f.Mode = Command.CommandModes.Generic
        End Select

        'results from calling the showdialog method
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            listArguments.Items.Add(f.Argument)
        End If

        f.Close()
        f.Dispose()

        SyncArgs()

    End Sub

    ''' <summary>
    ''' Blank mode text leaves the dialog's Mode unset, as in the Add Argument handler.
    ''' </summary>
    Private Sub btnEditArg_Click(sender As Object, e As EventArgs) Handles btnEditArg.Click
        If listArguments.SelectedItems.Count > 0 Then
            SelectedArgument = DirectCast(listArguments.SelectedItem, Argument)
            Dim f As New frmMacroArgs
            f.Argument = SelectedArgument
            f.Args = GetByteReceieveParams()
            Select Case cmbMode.Text
                Case "Send"
                    f.Mode = Command.CommandModes.Send
                Case "Receive"
                    f.Mode = Command.CommandModes.Receive
                Case "Generic"
                    f.Mode = Command.CommandModes.Generic
            End Select
            'results from calling the showdialog method
            f.ShowDialog()
            f.Close()
            f.Dispose()
            ' In Edit mode this updates SelectedCommand. The dialog edits the Argument
            ' object in place and its result is not checked, so the command is updated from the
            ' list either way, before Save Command is pressed.
            If CmdEditMode = CmdEditModes.Edit Then
                SelectedCommand.Arguments.Clear()
                For i As Integer = 0 To listArguments.Items.Count - 1
                    SelectedCommand.Arguments.Add(DirectCast(listArguments.Items(i), Argument))
                Next
            End If

            ' Removing and re-adding the same objects makes the list box redraw their text, which
            ' the dialog may have changed.
            Dim items(listArguments.Items.Count - 1) As Object
            listArguments.Items.CopyTo(items, 0)
            listArguments.Items.Clear()
            For Each a As Object In items
                listArguments.Items.Add(a)
            Next

            SyncArgs()
        End If
    End Sub

    ''' <summary>
    ''' Entering the build panel refreshes each byte control's argument list, so the names match the
    ''' argument list box.
    ''' </summary>
    Private Sub pnlBuildMsg_Enter(sender As Object, e As EventArgs) Handles pnlBuildMsg.Enter
        SyncArgs()
    End Sub

    ''' <summary>
    ''' Removes the command only from the protocol in memory; the file changes on the next Save
    ''' Command.
    ''' </summary>
    Private Sub btnDeleteMsg_Click(sender As Object, e As EventArgs) Handles btnDeleteMsg.Click
        If listCommands.SelectedItems.Count > 0 Then
            Protocol.Commands.Remove(DirectCast(listCommands.SelectedItem, Command))
            FillCommandList()
            ClearFields()

        End If
    End Sub

    ''' <summary>
    ''' SyncArgs resends the remaining names so byte controls stop offering a removed argument.
    ''' </summary>
    Private Sub btnDelArg_Click(sender As Object, e As EventArgs) Handles btnDelArg.Click
        If listArguments.SelectedItems.Count > 0 Then
            listArguments.Items.Remove(listArguments.SelectedItem)
        End If
        SyncArgs()
    End Sub

    ''' <summary>
    ''' The dialog receives the protocol's whole command collection, so Protocol must already exist;
    ''' for a new protocol that happens only after its first Save Command.
    ''' </summary>
    Private Sub btnAddResponse_Click(sender As Object, e As EventArgs) Handles btnAddResponse.Click
        Dim f As New frmMacroResponses

        Dim response As New CommandResponse  'create new Response
        f.Commands = Protocol.Commands
        f.CommandResponse = response

        'results from calling the showdialog method
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            listResponses.Items.Add(f.CommandResponse)
        End If

        f.Close()
        f.Dispose()

    End Sub

    Private Sub btnEditReponse_Click(sender As Object, e As EventArgs) Handles btnEditReponse.Click
        If listResponses.SelectedItems.Count > 0 Then
            selectedResponse = DirectCast(listResponses.SelectedItem, CommandResponse)

            Dim f As New frmMacroResponses With {
                                                    .Commands = Protocol.Commands,
                                                    .CommandResponse = selectedResponse
                                                }

            'results from calling the showdialog method
            f.ShowDialog()

            f.Close()
            f.Dispose()
            ' In Edit mode, as with arguments, the command's responses are replaced
            ' from the list before Save Command is pressed.
            If CmdEditMode = CmdEditModes.Edit Then
                SelectedCommand.CommandReponses.Clear()
                For i As Integer = 0 To listResponses.Items.Count - 1
                    SelectedCommand.CommandReponses.Add(DirectCast(listResponses.Items(i), CommandResponse))
                Next
            End If

            ' Re-adding the same objects makes the list box redraw text the dialog may have
            ' changed.
            Dim items(listResponses.Items.Count - 1) As Object
            listResponses.Items.CopyTo(items, 0)
            listResponses.Items.Clear()
            For Each c As Object In items
                listResponses.Items.Add(c)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the list changes here; an edited command keeps the response until Save Command replaces
    ''' its responses from the list.
    ''' </summary>
    Private Sub btnDeleteResponse_Click(sender As Object, e As EventArgs) Handles btnDeleteResponse.Click
        If listResponses.SelectedItems.Count > 0 Then
            listResponses.Items.Remove(listResponses.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Handles a byte control's close request. The control with DeleteMe set is found by its index
    ''' in pnlBytes.Controls and removed at that same index from ByteCtlArray, which
    ''' SaveCtlToByteArray fills in the same order. Closing the second of four bytes removes index
    ''' 1, drops Length from 4 to 3 and rebuilds positions 0 to 2.
    ''' </summary>
    Private Sub ctl_CloseByte(sender As Object, e As EventArgs)
        'find the control we need to delete
        Dim i As Integer = 0
        For Each c As ByteDefinition In pnlBytes.Controls
            If c.DeleteMe = True Then
                SaveCtlToByteArray()
                ByteCtlArray.RemoveAt(i)
                ' Length is kept equal to the byte count that Save Command checks.
                txtLength.Text = CDbl(txtLength.Text) - 1
                RebuildByteCtls()
                InitByteDefinitions()
                Exit For
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' The command returned by Clone is added to the protocol in memory and written to disk only on
    ''' the next Save Command; a blank name from the input box becomes "New Command".
    ''' </summary>
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        If listCommands.SelectedItems.Count > 0 Then
            'get the current command
            Dim cmd As New Command
            ' make a copy
            cmd = CType(DirectCast(listCommands.SelectedItem, Command).Clone, Command)
            'ask for a new name
            Dim s As String
            s = InputBox("Enter new Command Name.", "New Command")
            If Trim(s) = "" Then
                cmd.Name = "New Command"
            Else
                cmd.Name = s
            End If

            Protocol.Commands.Add(cmd)

            FillCommandList()
            ' FindStringExact returns the first item whose text matches, or -1 when none does,
            ' which clears the selection so FillFields exits without loading.
            listCommands.SelectedIndex = listCommands.FindStringExact(cmd.Name)

            ClearFields()

            FillFields()
        End If
    End Sub

    ''' <summary>
    ''' Runs Save Command first, then renders SelectedCommand's UnfriendlyString twice, in hex with
    ''' argument prompts on and in decimal with them off, and shows the result. The Finally block
    ''' shows the dialog even when saving or rendering throws, while RemoveExpressionPrompts runs
    ''' only when rendering succeeds.
    ''' </summary>
    Private Sub btnUnfriendlyString_Click(sender As Object, e As EventArgs) Handles btnUnfriendlyString.Click
        Dim f As New frmViewText

        Try
            btnSaveCmd_Click(sender, e)

            SelectedCommand.PromptArgs = True
            SelectedCommand.ShowUnfriendlyAsDecimal = False

            f.UnfriendlyText = "Byte Values (Hex)" & ControlChars.NewLine
            f.UnfriendlyText = "==================================" & ControlChars.NewLine
            f.UnfriendlyText = SelectedCommand.UnfriendlyString & ControlChars.NewLine & ControlChars.NewLine

            SelectedCommand.PromptArgs = False
            SelectedCommand.ShowUnfriendlyAsDecimal = True

            f.UnfriendlyText = "Byte Values (Dec)" & ControlChars.NewLine
            f.UnfriendlyText = "==================================" & ControlChars.NewLine
            f.UnfriendlyText = SelectedCommand.UnfriendlyString

            ' Receive values are listed only for Receive commands that have at least one byte
            ' typed "Receive Value".
            If cmbMode.Text = "Receive" And IsReceiveValueByte() Then
                f.UnfriendlyText = ControlChars.NewLine & ControlChars.NewLine
                For Each a As Argument In SelectedCommand.Arguments
                    f.UnfriendlyText = "Receive Values" & ControlChars.NewLine
                    f.UnfriendlyText = "==================================" & ControlChars.NewLine
                    f.UnfriendlyText = a.Name & "  =  " & a.Value
                Next
            End If

            SelectedCommand.RemoveExpressionPrompts()
        Catch exOver As OverflowException
            ' Overflow gets its own message; any other error shows the exception's text.
            MessageBox.Show("An overflow has occured.  Please change the value being entered.", "Overflow", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
        Finally
            f.ShowDialog()
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Double-click reuses the Edit Argument handler, which does not use the sender.
    ''' </summary>
    Private Sub listArguments_DoubleClick(sender As Object, e As EventArgs) Handles listArguments.DoubleClick
        btnEditArg_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Passes the new mode to every byte control and enables response editing only for Send
    ''' commands.
    ''' </summary>
    Private Sub cmbMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMode.SelectedIndexChanged
        InitByteDefinitions()
        If cmbMode.Text = "Send" Then
            listResponses.Enabled = True
            btnAddResponse.Enabled = True
            btnDeleteResponse.Enabled = True
            btnEditReponse.Enabled = True
        Else
            listResponses.Enabled = False
            btnAddResponse.Enabled = False
            btnDeleteResponse.Enabled = False
            btnEditReponse.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The position from the dialog is used directly as the ArrayList insert index, so it must lie
    ''' between 0 and ByteCount; inserting at 0 among three bytes gives four, renumbered 0 to 3 by
    ''' RebuildByteCtls.
    ''' </summary>
    Private Sub btnInsertByte_Click(sender As Object, e As EventArgs) Handles btnInsertByte.Click
        ' this function will insert a byte into the byte 
        ' controls and will renumber the position of all the
        ' bytes
        Dim b As Integer

        SaveCtlToByteArray()
        Dim f As New frmInsBytePos
        f.ByteCount = ByteCtlArray.Count
        If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        b = f.BytePostion
        f.Close()

        ' The new control only carries blank fields into ByteCtlArray; RebuildByteCtls copies them
        ' into a fresh control and sets its own position, name and place.
        Dim ctl As New ByteDefinition
        ctl.Top = 10
        ctl.BorderStyle3D = Border3DStyle.RaisedOuter

        ' check to make sure we are dealing with a value
        If Not IsNumeric(txtLength.Text) Then
            txtLength.Text = 1
        Else
            txtLength.Text = CDbl(txtLength.Text) + 1
        End If

        ctl.txtBytePOS.Text = CDbl(txtLength.Text) - 1
        ctl.Name = "Byte" & ctl.txtBytePOS.Text
        ctl.Tag = "Byte" & ctl.txtBytePOS.Text
        ctl.Left = ctl.Width * GetByteCtlCount() + 20
        AddHandler ctl.CloseByte, AddressOf ctl_CloseByte

        ByteCtlArray.Insert(b, ctl)
        RebuildByteCtls()
        InitByteDefinitions()
        ctl.txtByteName.Focus()
        SyncArgs()
    End Sub

    Private Sub listCommands_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles listCommands.DragDrop

    End Sub

    Private Sub pnlBytes_Paint(sender As Object, e As PaintEventArgs) Handles pnlBytes.Paint

    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' Appends one byte control at the right end and raises Length by one, numbering the new byte
    ''' Length minus 1 so Length keeps matching the count. With Length 3, the new control gets
    ''' position 3 and Length becomes 4.
    ''' </summary>
    Private Sub AddByteDef()
        Dim ctl As New ByteDefinition
        ctl.Top = 10
        ctl.BorderStyle3D = Border3DStyle.RaisedOuter

        ' check to make sure we are dealing with a value
        If Not IsNumeric(txtLength.Text) Then
            txtLength.Text = 1
        Else
            txtLength.Text = CDbl(txtLength.Text) + 1
        End If

        ctl.txtBytePOS.Text = CDbl(txtLength.Text) - 1
        ctl.Name = "Byte" & ctl.txtBytePOS.Text
        ctl.Tag = "Byte" & ctl.txtBytePOS.Text
        ' Left is computed before the control is added, so the count equals the new byte's index:
        ' with three bytes present it lands at three widths plus 20.
        ctl.Left = ctl.Width * GetByteCtlCount() + 20
        AddHandler ctl.CloseByte, AddressOf ctl_CloseByte
        pnlBytes.Controls.Add(ctl)
        ' Adding it to ByteCtlArray too keeps the list in step with the panel for a later rebuild.
        ByteCtlArray.Add(ctl)
        ctl.txtByteName.Focus()
        SyncArgs()
    End Sub

    ''' <summary>
    ''' Recreates every byte control from ByteCtlArray in list order, renumbering names and
    ''' positions from 0 and laying them left to right, then disposes the old controls after their
    ''' text has been copied. Mode is not copied, so callers follow with InitByteDefinitions.
    ''' </summary>
    Private Sub RebuildByteCtls()
        ' Old controls are copied out before Clear so they can be disposed; Controls.Clear only
        ' detaches them.
        Dim oldCtls(pnlBytes.Controls.Count - 1) As Control
        pnlBytes.Controls.CopyTo(oldCtls, 0)
        pnlBytes.Controls.Clear()
        Dim i As Integer = 0
        For Each b As ByteDefinition In ByteCtlArray
            Dim ctl As New ByteDefinition
            ctl.Top = 10
            ctl.Left = ctl.Width * i + 20
            ctl.BorderStyle3D = Border3DStyle.RaisedOuter
            ctl.Name = "Byte" & CStr(i)
            ctl.txtByteName.Text = b.txtByteName.Text
            ctl.txtBytePOS.Text = CStr(i)
            ctl.cmbByteType.Text = b.cmbByteType.Text
            ctl.txtByteValue.Text = b.txtByteValue.Text
            ctl.cmbArgs.Text = b.cmbArgs.Text
            AddHandler ctl.CloseByte, AddressOf ctl_CloseByte
            pnlBytes.Controls.Add(ctl)
            i += 1
        Next
        For Each oc As Control In oldCtls
            oc.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Captures the panel's controls in their display order; each child must be a ByteDefinition,
    ''' as the For Each cast throws on any other control type.
    ''' </summary>
    Private Sub SaveCtlToByteArray()
        ByteCtlArray.Clear()
        For Each b As ByteDefinition In pnlBytes.Controls
            ByteCtlArray.Add(b)
        Next
    End Sub

    ''' <summary>
    ''' Counts all children of pnlBytes, which hold only byte controls in this form.
    ''' </summary>
    Private Function GetByteCtlCount() As Integer
        Return pnlBytes.Controls.Count
    End Function

    ''' <summary>
    ''' Disposes every byte control and empties ByteCtlArray, leaving an empty byte row for a new or
    ''' freshly loaded command.
    ''' </summary>
    Private Sub ClearByteDefinitions()
        Dim oldCtls(pnlBytes.Controls.Count - 1) As Control
        pnlBytes.Controls.CopyTo(oldCtls, 0)
        pnlBytes.Controls.Clear()
        For Each oc As Control In oldCtls
            oc.Dispose()
        Next
        ByteCtlArray.Clear()
        pnlBytes.Refresh()
    End Sub

    ''' <summary>
    ''' Sets each byte control's mode from cmbMode; any text other than Send or Receive, including
    ''' blank, gives Generic.
    ''' </summary>
    Private Sub InitByteDefinitions()
        Dim i As Integer = 0
        For Each b As ByteDefinition In pnlBytes.Controls
            If cmbMode.Text = "Send" Then
                b.Mode = ByteDefinition.CommandMode.Send
            ElseIf cmbMode.Text = "Receive" Then
                b.Mode = ByteDefinition.CommandMode.Receive
            Else
                b.Mode = ByteDefinition.CommandMode.Generic
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' True when any byte is typed "Receive Value"; this match is case-sensitive, unlike the
    ''' lower-case test in Save Command.
    ''' </summary>
    Private Function IsReceiveValueByte() As Boolean
        Dim result As Boolean = False
        For Each b As ByteDefinition In pnlBytes.Controls
            If b.cmbByteType.Text = "Receive Value" Then
                result = True
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Writes Protocol as a tfpf file to pfPath, or to the global document folder when none is
    ''' given; unlike Save Command it catches no errors, so they reach the caller.
    ''' </summary>
    Public Sub Save(Optional pfPath As String = "")
        Dim fm As New MacroFileManager
        If pfPath = "" Then
            pfPath = ECM_Objects.Globals.DocumentPath
        End If
        fm.ProtocolFilesPath = pfPath
        fm.SaveMacro(Protocol, MacroFileManager.ExtensionOptions.tfpf)
    End Sub
#Region " Helper Methods "

    ''' <summary>
    ''' Resets the editor, including removing all byte controls; Protocol, SelectedCommand and
    ''' CmdEditMode are left unchanged.
    ''' </summary>
    Public Sub ClearFields()
        txtCmdName.Text = ""
        cmbType.SelectedIndex = -1
        cmbMode.SelectedIndex = -1
        txtLength.Text = ""
        txtHelpText.Text = ""
        listArguments.Items.Clear()
        listResponses.Items.Clear()
        ClearByteDefinitions()
    End Sub

    ''' <summary>
    ''' Needs Protocol to be set; it runs after a protocol is chosen or its commands change.
    ''' </summary>
    Private Sub FillCommandList()
        listCommands.Items.Clear()
        For Each c As Command In Protocol.Commands
            listCommands.Items.Add(c)
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected command into the editor and switches to Edit mode, so the next save
    ''' updates that command. Byte controls are recreated in the command's saved order and show
    ''' their saved positions rather than being renumbered.
    ''' </summary>
    Private Sub FillFields()
        If listCommands.SelectedItem Is Nothing Then Exit Sub
        CmdEditMode = CmdEditModes.Edit

        btnUnfriendlyString.Enabled = True
        SelectedCommand = DirectCast(listCommands.SelectedItem, Command)
        txtCmdName.Text = SelectedCommand.Name

        Select Case SelectedCommand.CommandType
            Case Command.CommandTypes.Normal
                cmbType.Text = "Protocol"
            Case Command.CommandTypes.Meta
                cmbType.Text = "Meta"
        End Select

        Select Case SelectedCommand.CommandMode
            Case Command.CommandModes.Send
                cmbMode.Text = "Send"
            Case Command.CommandModes.Receive
                cmbMode.Text = "Receive"
            Case Command.CommandModes.Generic
                cmbMode.Text = "Generic"
        End Select

        ' Length is shown as stored, not recounted from the byte definitions.
        txtLength.Text = SelectedCommand.Length
        txtHelpText.Text = SelectedCommand.HelpText
        FillArguments()
        SyncArgs()
        FillResponses()

        ClearByteDefinitions()

        For Each b As ZALVOLOR.MacroObjects.ByteDefinition In SelectedCommand.ByteDefinintions
            Dim ctl As New ByteDefinition
            ctl.Top = 10
            ctl.Left = ctl.Width * GetByteCtlCount() + 20
            ctl.BorderStyle3D = Border3DStyle.RaisedOuter
            ctl.Name = "Byte" & ctl.txtBytePOS.Text
            AddHandler ctl.CloseByte, AddressOf ctl_CloseByte
            pnlBytes.Controls.Add(ctl)
            ByteCtlArray.Add(ctl)
            ctl.txtByteName.Text = b.ByteName
            ctl.txtBytePOS.Text = b.Position

            Select Case b.ByteType
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Constant
                    ctl.cmbByteType.Text = "Constant"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Argument
                    ctl.cmbByteType.Text = "Argument"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Formula
                    ctl.cmbByteType.Text = "Formula"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Ignore
                    ctl.cmbByteType.Text = "Ignore"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.ReceiveValue
                    ctl.cmbByteType.Text = "Receive Value"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CLV1
                    ctl.cmbByteType.Text = "CLV1"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CHV1
                    ctl.cmbByteType.Text = "CHV1"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CLFletcher
                    ctl.cmbByteType.Text = "CLFletcher"
                Case ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CHFletcher
                    ctl.cmbByteType.Text = "CHFletcher"
            End Select

            ' Value fills both the value box and the argument combo because the same field holds
            ' the argument name for Argument bytes.
            ctl.txtByteValue.Text = b.Value
            ctl.cmbArgs.Text = b.Value
        Next
        ' Mode is applied after all byte controls exist and cmbMode has been set from the command.
        InitByteDefinitions()
    End Sub

    Private Sub FillArguments()
        listArguments.Items.Clear()
        For Each a As Argument In SelectedCommand.Arguments
            listArguments.Items.Add(a)
        Next
    End Sub

    Private Sub FillResponses()
        listResponses.Items.Clear()
        For Each a As CommandResponse In SelectedCommand.CommandReponses
            listResponses.Items.Add(a)
        Next
    End Sub

    Private Function isValidByteDefs() As Boolean
        Dim w As Boolean = True
        For Each c As Control In pnlBytes.Controls
            If TypeOf (c) Is ByteDefinition Then
                If Trim((DirectCast(c, ByteDefinition)).txtByteName.Text) = "" Then w = False
                If Trim((DirectCast(c, ByteDefinition)).txtBytePOS.Text) = "" Then w = False
                If Trim((DirectCast(c, ByteDefinition)).cmbByteType.Text) = "" Then w = False
            End If
        Next
        Return w
    End Function

    ''' <summary>
    ''' Names each Receive Value byte "Byte" plus its trimmed position, so position 5 gives "Byte5";
    ''' the argument dialog receives these names.
    ''' </summary>
    Private Function GetByteReceieveParams() As NamedValueCollection
        Dim nvc As New NamedValueCollection
        For Each bc As ByteDefinition In pnlBytes.Controls
            If bc.cmbByteType.Text = "Receive Value" Then
                Dim nv As New NamedValue
                nv.Name = "Byte" & Trim(bc.txtBytePOS.Text)
                nvc.Add(nv)
            End If
        Next
        Return nvc
    End Function

    ''' <summary>
    ''' Builds one NamedValue per listed argument, each with Value 0, and hands the same collection
    ''' object to every byte control, so all of them share it.
    ''' </summary>
    Private Sub SyncArgs()
        Dim nvc As New NamedValueCollection
        Dim nv As NamedValue

        For i As Integer = 0 To listArguments.Items.Count - 1
            nv = New NamedValue
            nv.Name = (DirectCast(listArguments.Items(i), Argument).Name)
            nv.Value = 0
            nvc.Add(nv)
        Next

        ' send the param list to all byte defs.
        For Each bc As ByteDefinition In pnlBytes.Controls
            bc.Arguments = nvc
        Next
    End Sub
#End Region

End Class
