' Drives a macro editor form in two modes chosen by rbGroups. In groups mode Listbox1 lists
' groups, ListBox2 the selected group's items (macro-name references and commands) and ListBox3
' every macro plus the meta commands. In macros mode Listbox1 lists macros, ListBox2 the selected
' macro's commands and ListBox3 the chosen protocol's factory-mode commands plus the meta
' commands. Selection handlers store the current choice in shared fields (SelectedGroup,
' SelectedMacro, SelectedCommand, SelectedGroupMacroName, SelectedProtocol), refill the dependent
' lists and then call UpdateControls to resync buttons and metadata boxes. Button handlers add,
' remove or reorder entries in SelectedGroup.Items or SelectedMacro.Commands, refill ListBox2 and
' reselect the affected entry, while edits go through a dialog and end in Save.
Partial Public Class frmMacros
  Inherits System.Windows.Forms.Form

#Region " User-Interface-Control Methods "


  ''' <summary>
  ''' Recomputes button and label state and the three metadata boxes from the current list
  ''' selections. Add depends on SelectedCommand, so event handlers set the selection fields before
  ''' calling this. Passing False skips rebinding the argument grid.
  ''' </summary>
  Private Sub UpdateControls(Optional ByVal ShouldBindArgsGrid As Boolean = True)

    Dim ItemsAreGroupMacroNames As Boolean = False
    ' True only in groups mode with a Command picked in ListBox3; Add then also demands a fully
    ' qualified SelectedCommand.
    If rbGroups.Checked And TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Command Then ItemsAreGroupMacroNames = True

    rbDecimal.Visible = True
    rbHex.Visible = True

    btnNew.Enabled = True
    btnCopy.Enabled = False
    btnDelete.Enabled = False
    ' Copy and Delete act on the Listbox1 selection, so both need one.
    If Listbox1.SelectedIndex > -1 Then
      btnCopy.Enabled = True
      btnDelete.Enabled = True
    End If

    ' The protocol chooser only feeds ListBox3 in macros mode, so it is hidden for groups.
    If rbGroups.Checked = True Then
      cboProtocol.Visible = False
      lblProtocol.Visible = False
    Else
      cboProtocol.Visible = True
      lblProtocol.Visible = True
    End If

    btnEdit1.Enabled = False
    If Listbox1.SelectedIndex >= 0 Then btnEdit1.Enabled = True

    btnEdit2.Enabled = False
    ' Only macro references can be edited from ListBox2, since EditGroupOrMacro accepts macros and
    ' groups but not commands.
    If ListBox2.SelectedIndex >= 0 AndAlso TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.GroupMacroName Then btnEdit2.Enabled = True

    btnUp.Enabled = False
    ' Index 0 has nothing above it, so Up needs index 1 or more.
    If ListBox2.SelectedIndex >= 1 Then
      btnUp.Enabled = True
    End If

    btnDown.Enabled = False
    ' Down needs an entry below: with 3 items, indices 0 and 1 qualify and index 2 does not.
    If ListBox2.SelectedIndex > -1 _
      And ListBox2.SelectedIndex < ListBox2.Items.Count - 1 Then
      btnDown.Enabled = True
    End If

    If ShouldBindArgsGrid = True Then BindArgsGrid()

    ' Metadata is shown as three lines: notes, editor and last-edit value.
    txtMeta1.Text = ""
    If TypeOf Listbox1.SelectedItem Is ZALVOLOR.MacroObjects.Group Then
      With DirectCast(Listbox1.SelectedItem, ZALVOLOR.MacroObjects.Group)
        txtMeta1.Text = .Notes & vbCrLf & .EditedBy & vbCrLf & .LastEdited
      End With

    ElseIf TypeOf Listbox1.SelectedItem Is ZALVOLOR.MacroObjects.Macro Then
      With DirectCast(Listbox1.SelectedItem, ZALVOLOR.MacroObjects.Macro)
        txtMeta1.Text = .Notes & vbCrLf & .EditedBy & vbCrLf & .LastEdited
      End With
    End If
    ' Resetting the caret keeps the box scrolled to its first line instead of leaving text
    ' selected.
    txtMeta1.SelectionStart = 0 : txtMeta1.SelectionLength = 0

    txtMeta2.Text = ""
    ' A group's macro reference holds only a name, so the full Macro is found by scanning Macros;
    ' the first name match is used.
    If TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.GroupMacroName Then
      Dim m As ZALVOLOR.MacroObjects.Macro = Nothing
      For Each m1 As ZALVOLOR.MacroObjects.Macro In Macros
        If m1.Name = DirectCast(ListBox2.SelectedItem, ZALVOLOR.MacroObjects.GroupMacroName).Name Then
          m = m1 : Exit For
        End If
      Next
      With m
        txtMeta2.Text = .Notes & vbCrLf & .EditedBy & vbCrLf & .LastEdited
      End With

    ElseIf TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
      With DirectCast(ListBox2.SelectedItem, ZALVOLOR.MacroObjects.Command)
        ' Commands show their protocol version and the numeric value of CommandType.
        txtMeta2.Text = "Protocol " & .ProtocolVersion & vbCrLf & CInt(.CommandType)
      End With
    End If
    txtMeta2.SelectionStart = 0 : txtMeta2.SelectionLength = 0


    txtMeta3.Text = ""
    If TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Macro Then
      With DirectCast(ListBox3.SelectedItem, ZALVOLOR.MacroObjects.Macro)
        txtMeta3.Text = .Notes & vbCrLf & .EditedBy & vbCrLf & .LastEdited
      End With

    ElseIf TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
      With DirectCast(ListBox3.SelectedItem, ZALVOLOR.MacroObjects.Command)
        txtMeta3.Text = "Protocol " & .ProtocolVersion & vbCrLf & CInt(.CommandType)
      End With
    End If
    txtMeta3.SelectionStart = 0 : txtMeta3.SelectionLength = 0

    ' Groups mode needs a group and a ListBox3 item, and a command must also be fully qualified
    ' while a macro needs nothing more. Macros mode always needs a fully qualified
    ' SelectedCommand.
    btnAdd.Enabled = False
    If rbGroups.Checked = True Then
      If Listbox1.SelectedIndex >= 0 And ListBox3.SelectedIndex >= 0 Then
        If ItemsAreGroupMacroNames = True Then
          If Not (SelectedCommand Is Nothing) AndAlso SelectedCommand.IsFullyQualified Then btnAdd.Enabled = True
        Else
          btnAdd.Enabled = True
        End If
      End If
    Else
      If Listbox1.SelectedIndex >= 0 AndAlso ListBox3.SelectedIndex >= 0 AndAlso Not (SelectedCommand Is Nothing) AndAlso SelectedCommand.IsFullyQualified Then btnAdd.Enabled = True
    End If

    ' Remove acts on a ListBox2 entry inside the Listbox1 parent, so both need a selection.
    btnRemove.Enabled = False
    If Listbox1.SelectedIndex >= 0 And ListBox2.SelectedIndex >= 0 Then btnRemove.Enabled = True

  End Sub

  ''' <summary>
  ''' Relabels and refills all lists for the current mode. ListBox2 is cleared because the refilled
  ''' Listbox1 has no selection, so no parent's items apply.
  ''' </summary>
  Private Sub SetUIMode()
    If rbGroups.Checked = True Then
      lblListbox1.Text = "Groups"
      lblListbox2.Text = "Macros"
      lblListbox3.Text = "All Macros"
      FillGroups()
      ListBox2.Items.Clear()
      FillAllMacros()

    Else
      lblListbox1.Text = "Macros"
      lblListbox2.Text = "Commands"
      lblListbox3.Text = "All Commands"
      FillMacros()
      ListBox2.Items.Clear()
      FillAllCommands()
    End If
  End Sub

  Private Sub FillGroups()
    If rbGroups.Checked = True Then
      Listbox1.Items.Clear()
      For Each item As ZALVOLOR.MacroObjects.Group In Groups
        Listbox1.Items.Add(item)
      Next
      ' Sorting orders entries by display text, so Listbox1 positions do not follow the order of
      ' Groups.
      Listbox1.Sorted = True
      Listbox1.TopIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Serves both modes: in groups mode it fills ListBox2 with the selected group's items in stored
  ''' order, and in macros mode it refills Listbox1 with all macros.
  ''' </summary>
  Private Sub FillMacros()
    If rbGroups.Checked = True Then
      ListBox2.Items.Clear()
      If Not (SelectedGroup Is Nothing) Then
        For Each item In SelectedGroup.Items
          ListBox2.Items.Add(item)
        Next
      End If
    Else
      Listbox1.Items.Clear()
      For Each item As ZALVOLOR.MacroObjects.Macro In Macros
        Listbox1.Items.Add(item)
      Next
      Listbox1.Sorted = True
      Listbox1.TopIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' ListBox3 mixes macros and meta commands and sorts them together, so one selection may be
  ''' either type.
  ''' </summary>
  Private Sub FillAllMacros()
    Dim item As ZALVOLOR.MacroObjects.Macro
    If rbGroups.Checked = True Then
      ListBox3.Items.Clear()
      For Each item In Macros
        ListBox3.Items.Add(item)
      Next
      For Each item2 As ZALVOLOR.MacroObjects.Command In MetaCommands.Commands
        ListBox3.Items.Add(item2)
      Next
      ListBox3.Sorted = True
      ListBox3.TopIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Fills ListBox2 with the selected macro's commands in stored order without sorting, so a
  ''' ListBox2 index equals the index in Commands; Up and Down rely on this.
  ''' </summary>
  Private Sub FillCommands()
    If rbGroups.Checked = False Then
      ListBox2.Items.Clear()
      If Listbox1.SelectedIndex >= 0 Then
        Dim TempCommand As ZALVOLOR.MacroObjects.Command
        For Each TempCommand In DirectCast(Listbox1.SelectedItem, ZALVOLOR.MacroObjects.Macro).Commands
          ' These display flags are set on the stored command objects themselves, with rbDecimal
          ' choosing decimal display over hex.
          TempCommand.AlwaysShowUnfriendly = True
          TempCommand.ShowUnfriendlyAsDecimal = rbDecimal.Checked
          ' A failure adding one command is reported and the loop continues with the remaining
          ' commands.
          Try
            ListBox2.Items.Add(TempCommand)
          Catch ex As Exception
            MsgBox("Exception: " & ex.Message)
          End Try
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' Only FactoryMode commands of the chosen protocol are offered, followed by the meta commands;
  ''' either source may be Nothing and is then skipped.
  ''' </summary>
  Private Sub FillAllCommands()
    If rbGroups.Checked = False Then
      ListBox3.Items.Clear()
      If Not (SelectedProtocol Is Nothing) Then
        For Each item1 As ZALVOLOR.MacroObjects.Command In SelectedProtocol.Commands
          If item1.CommandMode = ZALVOLOR.MacroObjects.Command.CommandModes.FactoryMode Then ListBox3.Items.Add(item1)
        Next
      End If

      If Not (MetaCommands Is Nothing) Then
        For Each item2 As ZALVOLOR.MacroObjects.Command In MetaCommands.Commands
          ListBox3.Items.Add(item2)
        Next
      End If

      ListBox3.Sorted = True
      ListBox3.TopIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Opens the edit dialog for a Group or Macro and does nothing for Nothing or any other type.
  ''' After the dialog it refills Listbox1 and ListBox2 and resyncs controls, since a rename can
  ''' change sort order.
  ''' </summary>
  Private Sub EditGroupOrMacro(ByVal ItemToEdit As Object)
    Dim BadNames As New ArrayList
    Dim GroupOrMacroName As String
    Dim GroupOrMacroEdit As New frmMacroGroupEdit

    If ItemToEdit Is Nothing Then Exit Sub

    If Not (TypeOf ItemToEdit Is ZALVOLOR.MacroObjects.Macro) And Not (TypeOf ItemToEdit Is ZALVOLOR.MacroObjects.Group) Then
      Exit Sub
    ElseIf TypeOf ItemToEdit Is ZALVOLOR.MacroObjects.Group Then
      ' The dialog receives the Group object itself, so edits apply directly to the entry held in
      ' Groups.
      GroupOrMacroEdit.GroupOrMacro = ItemToEdit
      GroupOrMacroName = GroupOrMacroEdit.GroupOrMacro.Name
      ' BadNames gets every other group's name; the item's own name is left out so keeping it is
      ' not treated as taken.
      For Each grp As ZALVOLOR.MacroObjects.Group In Groups
        If grp.Name <> GroupOrMacroName Then BadNames.Add(grp.Name)
      Next
      GroupOrMacroEdit.BadNames = BadNames
      GroupOrMacroEdit.ShowDialog()
      ' When the name changed, the file stored under the old name is deleted before Save runs.
      If GroupOrMacroEdit.GroupOrMacro.Name <> GroupOrMacroName Then
        With New ZALVOLOR.MacroObjects.MacroFileManager
          .UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH
          .DeleteGroupFile(GroupOrMacroName)
        End With
        Save()
      End If

    ElseIf TypeOf ItemToEdit Is ZALVOLOR.MacroObjects.Macro Then
      GroupOrMacroName = ItemToEdit.Name
      ' The dialog works on a clone, so the stored macro stays unchanged unless the result is OK.
      GroupOrMacroEdit.GroupOrMacro = ItemToEdit.Clone
      For Each m As ZALVOLOR.MacroObjects.Macro In Macros
        If m.Name <> GroupOrMacroName Then BadNames.Add(m.Name)
      Next
      GroupOrMacroEdit.BadNames = BadNames

      If GroupOrMacroEdit.ShowDialog = DialogResult.OK Then
        Dim Macro1 As ZALVOLOR.MacroObjects.Macro = GroupOrMacroEdit.GroupOrMacro
        Dim ndx As Integer = 0

        'Replace the existing entry in the MacroCollection
        For Each grp As ZALVOLOR.MacroObjects.Macro In Macros
          ' The clone replaces the entry found by its old name, at the position counted by ndx:
          ' the third macro gives ndx 2.
          If grp.Name = GroupOrMacroName Then
            Macros(ndx) = Macro1
            Exit For
          End If
          ndx += 1
        Next

        ' A rename is copied into every group's references so they still resolve to this macro by
        ' name.
        If GroupOrMacroName <> Macro1.Name Then
          'Update all groups with this macro name
          For Each grp As ZALVOLOR.MacroObjects.Group In Groups
            ' ndx restarts for each group because it indexes that group's Items.
            ndx = 0
            For Each grptem As Object In grp.Items
              If TypeOf grptem Is ZALVOLOR.MacroObjects.GroupMacroName AndAlso _
                  CType(grptem, ZALVOLOR.MacroObjects.GroupMacroName).Name = GroupOrMacroName Then
                ' The reference is renamed in place through its index in grp.Items.
                CType(grp.Items.Item(ndx), ZALVOLOR.MacroObjects.GroupMacroName).Name = Macro1.Name
              End If
              ndx += 1
            Next
          Next

          'Delete the old Macro XML file
          With New ZALVOLOR.MacroObjects.MacroFileManager
            .UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH
            .DeleteMacroFile(GroupOrMacroName)
          End With
        End If

        Save()
      End If

    End If

    'Make sure all UI stuff is up-to-date
    GroupOrMacroEdit.Close()
    ' The dialog is closed and disposed on every path that reaches this point, including a
    ' cancelled macro edit.
    GroupOrMacroEdit.Dispose()
    FillGroups()
    FillMacros()
    UpdateControls()

  End Sub
#End Region

#Region " Listbox & Control Events "

  Private Sub rbGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGroups.CheckedChanged
    ' Changing mode rebuilds every list and then the controls.
    SetUIMode()
    UpdateControls()
  End Sub

  Private Sub cboProtocol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProtocol.SelectedIndexChanged
    ' Protocol entries are Macro objects whose Commands feed ListBox3.
    SelectedProtocol = DirectCast(cboProtocol.SelectedItem, ZALVOLOR.MacroObjects.Macro)
    FillAllCommands()
    UpdateControls()
  End Sub

  ''' <summary>
  ''' With no selection only the controls are resynced; otherwise the chosen parent is stored and
  ''' ListBox2 is refilled with its children.
  ''' </summary>
  Private Sub Listbox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Listbox1.SelectedIndexChanged
    If Listbox1.SelectedIndex < 0 Then
      UpdateControls()
      Exit Sub
    End If

    If rbGroups.Checked = True Then
      SelectedGroup = DirectCast(Listbox1.SelectedItem, ZALVOLOR.MacroObjects.Group)
      FillMacros()

    Else
      SelectedMacro = DirectCast(Listbox1.SelectedItem, ZALVOLOR.MacroObjects.Macro)
      FillCommands()
    End If

    UpdateControls()

  End Sub

  Private Sub Listbox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Listbox1.DoubleClick
    ' Double-clicking a group or macro runs the same path as the first Edit button.
    If Listbox1.SelectedIndex > -1 AndAlso (TypeOf Listbox1.SelectedItem Is ZALVOLOR.MacroObjects.Group Or TypeOf Listbox1.SelectedItem Is ZALVOLOR.MacroObjects.Macro) Then
      btnEdit1_Click(Me, New EventArgs())
    End If
  End Sub


  Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
    txtHelpText.Text = ""
    ' Help text and the argument grid are cleared, leaving the grid with one row, before a new
    ' item is shown.
    dbGridArgs.Rows.Count = 1
    If ListBox2.SelectedIndex < 0 Then
      UpdateControls()
      Exit Sub
    Else
      ' Clearing ListBox3 keeps only one of ListBox2 and ListBox3 selected; its handler runs and
      ' returns early.
      ListBox3.SelectedIndex = -1
    End If

    If TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
      SelectedCommand = DirectCast(ListBox2.SelectedItem, ZALVOLOR.MacroObjects.Command)
    Else
      ' Any ListBox2 entry that is not a Command is taken as a macro reference.
      SelectedGroupMacroName = DirectCast(ListBox2.SelectedItem, ZALVOLOR.MacroObjects.GroupMacroName)
    End If
    UpdateControls()

  End Sub


  Private Sub ListBox2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
    If ListBox2.SelectedIndex > -1 AndAlso TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.GroupMacroName Then btnEdit2_Click(Me, New EventArgs())
  End Sub


  Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
    txtHelpText.Text = ""
    dbGridArgs.Rows.Count = 1
    If ListBox3.SelectedIndex < 0 Then
      UpdateControls()
      Exit Sub
    End If

    ' These messages only inform: the handler goes on to store the ListBox3 selection either way.
    If Listbox1.Items.Count < 1 Then
      Dim msg As String, ttl As String
      If rbGroups.Checked = True Then
        ttl = "Create a Group"
        msg = "No Group exists to which you could add the selected a macro or command.  Please consider clicking the 'New' button to create a Group."
      Else
        ttl = "Create a Macro"
        msg = "No Macro exists to which you could add the selected command.  Please consider clicking the 'New' button to create a Macro."
      End If
      MessageBox.Show(msg, ttl, MessageBoxButtons.OK, MessageBoxIcon.Information)

    ElseIf Listbox1.SelectedIndex < 0 Then
      Dim msg As String, ttl As String
      If rbGroups.Checked = True Then
        ttl = "Select a Group"
        msg = "You have selected a Macro or Command, but no Group is currently selected.  You cannot add a Macro or Command to a Group without identifying the Group.  Please consider selecting a Group."
      Else
        ttl = "Select a Macro"
        msg = "You have selected a Command, but no Macro is currently selected.  You cannot add a Command to a Macro without identifying the Macro.  Please consider selecting a Macro."
      End If
      MessageBox.Show(msg, ttl, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

    ' Clearing ListBox2 mirrors the ListBox2 handler, so the pending item is the one from
    ' ListBox3.
    ListBox2.SelectedIndex = -1

    If TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
      ' Clones are stored so later changes to SelectedCommand or SelectedMacro do not alter the
      ' catalogue entries in ListBox3.
      SelectedCommand = DirectCast(ListBox3.SelectedItem, ZALVOLOR.MacroObjects.Command).Clone
    ElseIf TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Macro Then
      SelectedMacro = DirectCast(ListBox3.SelectedItem, ZALVOLOR.MacroObjects.Macro).Clone
    End If
    UpdateControls()

  End Sub

  Private Sub ListBox3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.DoubleClick
    ' Double-click adds only when Add is currently enabled, reusing its checks.
    If Listbox1.SelectedIndex >= 0 And ListBox3.SelectedIndex >= 0 AndAlso btnAdd.Enabled Then btnAdd_Click(Me, New EventArgs())
  End Sub

#End Region

#Region " Button Click Event Handlers "

  ''' <summary>
  ''' Groups mode adds either a clone of the pending command or a new reference holding only the
  ''' macro's name; macros mode appends a command clone. The new object is then selected in ListBox2
  ''' and the macro data is marked dirty.
  ''' </summary>
  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    If rbGroups.Checked = True Then
      Dim selectedItem As Object
      If TypeOf ListBox3.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
        selectedItem = SelectedCommand.Clone
        selectedItem.AlwaysShowUnfriendly = True
        SelectedGroup.Items.Add(selectedItem)
      Else
        selectedItem = New ZALVOLOR.MacroObjects.GroupMacroName
        selectedItem.Name = SelectedMacro.Name
        SelectedGroup.Items.Add(selectedItem)
      End If
      ' Clearing ListBox3 before the refill keeps its handler from restoring the pending item as a
      ' selection.
      ListBox3.SelectedIndex = -1
      FillMacros()
      ' Selection is by object reference, which finds the newly added entry and fires the ListBox2
      ' handler.
      ListBox2.SelectedItem = selectedItem
      UpdateControls()

    Else
      ' The protocol text is written onto the pending command before cloning, so the copy carries
      ' it.
      SelectedCommand.ProtocolVersion = cboProtocol.Text
      Dim selectedItem As ZALVOLOR.MacroObjects.Command = SelectedCommand.Clone
      selectedItem.AlwaysShowUnfriendly = True
      SelectedMacro.Commands.Add(selectedItem)
      ListBox3.SelectedIndex = -1
      FillCommands()
      ListBox2.SelectedItem = selectedItem
      UpdateControls()
    End If
    Globals.DirtyFlagMacros = True
  End Sub

  Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
    ' The index is saved first because the refill resets the selection.
    Dim ndx As Integer = ListBox2.SelectedIndex
    If ndx < 0 Then Exit Sub
    If rbGroups.Checked = True Then
      If TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.Command Then
        ' SelectedCommand and SelectedGroupMacroName hold the objects taken from ListBox2, so
        ' removal works by reference.
        SelectedGroup.Items.Remove(SelectedCommand)
      Else
        SelectedGroup.Items.Remove(SelectedGroupMacroName)
      End If

      FillMacros()
      UpdateControls()
      If ListBox2.Items.Count = 0 Then Exit Sub
      ' The same index is reselected when it still exists, otherwise the last one: removing index
      ' 4 of 5 items leaves 4 and selects index 3.
      If ListBox2.Items.Count - 1 >= ndx Then
        ListBox2.SelectedIndex = ndx
      Else
        ListBox2.SelectedIndex = ListBox2.Items.Count - 1
      End If

    Else
      SelectedMacro.Commands.Remove(SelectedCommand)
      FillCommands()
      UpdateControls()
      If ListBox2.Items.Count = 0 Then Exit Sub
      If ListBox2.Items.Count - 1 >= ndx Then
        ListBox2.SelectedIndex = ndx
      Else
        ListBox2.SelectedIndex = ListBox2.Items.Count - 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' Swaps the selected entry with the one above in the underlying list, then refills and moves the
  ''' selection up: index 2 trades places with index 1 and index 1 ends up selected.
  ''' </summary>
  Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
    Dim ndx As Integer

    If rbGroups.Checked = True Then
      ndx = ListBox2.SelectedIndex
      If ndx - 1 > -1 Then
        Dim GroupItem1 = SelectedGroup.Items(ndx - 1)
        Dim GroupItem2 = SelectedGroup.Items(ndx)
        SelectedGroup.Items.Item(ndx - 1) = GroupItem2
        SelectedGroup.Items.Item(ndx) = GroupItem1
        FillMacros()
        ListBox2.SelectedIndex = ndx - 1
      End If

    Else
      ndx = ListBox2.SelectedIndex
      If ndx - 1 > -1 Then
        SelectedCommand = SelectedMacro.Commands(ndx)
        Dim cmd As ZALVOLOR.MacroObjects.Command = SelectedMacro.Commands(ndx - 1)
        SelectedMacro.Commands(ndx - 1) = SelectedCommand
        SelectedMacro.Commands(ndx) = cmd
        FillCommands()
        ListBox2.SelectedIndex = ndx - 1

      End If
    End If
  End Sub

  ''' <summary>
  ''' Swaps the selected entry with the one below in the same way: with 4 items, index 2 trades
  ''' places with index 3 and index 3 ends up selected.
  ''' </summary>
  Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
    Dim ndx As Integer = ListBox2.SelectedIndex
    If ndx < 0 Then Exit Sub

    If rbGroups.Checked = True Then
      If ndx + 1 <= ListBox2.Items.Count - 1 Then
        Dim GroupItem1 = SelectedGroup.Items(ndx)
        Dim GroupItem2 = SelectedGroup.Items(ndx + 1)
        SelectedGroup.Items.Item(ndx + 1) = GroupItem1
        SelectedGroup.Items.Item(ndx) = GroupItem2
        FillMacros()
        ListBox2.SelectedIndex = ndx + 1
      End If

    Else
      If ndx + 1 <= ListBox2.Items.Count - 1 Then
        SelectedCommand = SelectedMacro.Commands(ndx)
        Dim cmd As ZALVOLOR.MacroObjects.Command = SelectedMacro.Commands(ndx + 1)
        SelectedMacro.Commands(ndx + 1) = SelectedCommand
        SelectedMacro.Commands(ndx) = cmd
        FillCommands()
        ListBox2.SelectedIndex = ndx + 1

      End If
    End If

  End Sub

  ''' <summary>
  ''' The prior index is restored after the refill; because Listbox1 is sorted, a rename can put a
  ''' different item at that index.
  ''' </summary>
  Private Sub btnEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit1.Click
    If Listbox1.SelectedIndex < 0 Then Exit Sub
    Dim ndx As Integer = Listbox1.SelectedIndex
    EditGroupOrMacro(Listbox1.SelectedItem)
    ' The check covers a list that became shorter during the edit.
    If ndx < Listbox1.Items.Count Then Listbox1.SelectedIndex = ndx
  End Sub

  ''' <summary>
  ''' Resolves the selected reference to the full macro by name and edits it; if no macro has that
  ''' name, Macro1 stays Nothing and EditGroupOrMacro returns at once.
  ''' </summary>
  Private Sub btnEdit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit2.Click

    If ListBox2.SelectedIndex < 0 Or Not (TypeOf ListBox2.SelectedItem Is ZALVOLOR.MacroObjects.GroupMacroName) Then Exit Sub

    Dim ndx1 As Integer = Listbox1.SelectedIndex
    Dim ndx2 As Integer = ListBox2.SelectedIndex
    Dim Macro1 As ZALVOLOR.MacroObjects.Macro = Nothing
    For Each Macro2 As ZALVOLOR.MacroObjects.Macro In Macros
      If Macro2.Name = DirectCast(ListBox2.SelectedItem, ZALVOLOR.MacroObjects.GroupMacroName).Name Then
        Macro1 = Macro2
        Exit For
      End If
    Next
    EditGroupOrMacro(Macro1)
    If ndx1 < Listbox1.Items.Count Then Listbox1.SelectedIndex = ndx1
    ' Both list selections are restored by index only where the refilled lists still have that
    ' many items.
    If ndx2 < ListBox2.Items.Count Then ListBox2.SelectedIndex = ndx2
  End Sub

#End Region

End Class
