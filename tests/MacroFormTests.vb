Imports System.Windows.Forms
Imports ECM_Toolbox
Imports ZALVOLOR.MacroObjects
Imports vbAccelerator.Components.ListBarControl

' The group/macro editor and the protocol builder in frmMain, as its File ▸ Group/Macro menu opens
' them, behind the licence checks.
Public Class MacroFormTests
    ''' <summary>
    ''' Each call makes a new folder under the temp path with a GUID in its name, so no two tests
    ''' share macro or group files and none sees files an earlier run left behind. The folder is
    ''' never deleted here.
    ''' </summary>
    Private Shared Function Folder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "macros" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>frmMain shown with its group/macro features for one product, its motor types loaded and the macro folder set.</summary>
    Private Shared Function MainWithMacroFolder(ByVal dir As String) As frmMain
        ' rptMacro.xml and graphics/Motor.png are copied from the test assembly's folder into
        ' Application.StartupPath, creating the graphics subfolder first. A copy that is already
        ' there is kept, so repeated calls cost nothing and never overwrite it.
        For Each file As String In {"rptMacro.xml", Path.Combine("graphics", "Motor.png")}
            Dim target As String = Path.Combine(Application.StartupPath, file)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            If Not System.IO.File.Exists(target) Then System.IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), target)
        Next
        ' The licence names given are the group/macro feature and its _3_0 product, the one
        ' product the editor and protocol builder are then opened for.
        MainFormTests.NewApp("AllowGroupAndMacroFunctions", "AllowGroupAndMacroFunctions_3_0")
        ' The folder goes into the setting before the form is built and its features loaded, so
        ' the editor opened later lists the files of this folder.
        ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH = dir
        Dim f As frmMain = MainFormTests.NewMainForm()
        MainFormTests.Run(f, "LoadFeatures")
        ' MotorTypeDictionary is filled from MotorTypeList.xml beside the test assembly, by an
        ' absolute path, before the form is shown.
        f.MotorTypeDictionary = New ECM_Objects.MotorProductTypes()
        f.MotorTypeDictionary.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MotorTypeList.xml"))
        f.Show()
        Return f
    End Function

    ''' <summary>The editor as the Group/Macro Open menu item opens it, with one product licensed.</summary>
    Private Shared Function OpenEditor(ByVal f As frmMain) As frmMacros
        ' Single fails the test if the Open menu item leaves no frmMacros child, or more than one,
        ' under frmMain.
        MainFormTests.Run(f, "mnuFileGroupOpen_Click", f, EventArgs.Empty)
        Return f.MdiChildren.OfType(Of frmMacros)().Single()
    End Function

    ''' <summary>A macro "Fan Start" of one command and a group "Morning" naming it, as files in the folder.</summary>
    Private Shared Sub SeedFiles(ByVal dir As String)
        ' Both saves below write into dir through this one manager. The Default extension gives
        ' "Fan Start.ECM_Macro", and SaveGroup gives "Morning.ECM_Group", the names the rename
        ' tests expect.
        Dim fm As New MacroFileManager With {.UserFilesPath = dir}
        Dim m As New Macro With {.Name = "Fan Start", .Notes = "starts the fan"}
        ' One command of length 1 whose only byte is the constant 200, so CmdToByteArray of the
        ' saved macro must give {200} after any round trip.
        m.Commands.Add(New Command With {.Name = "SetSpeed", .Length = 1})
        m.Commands(0).ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 0, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Constant, .Value = "200"})
        fm.SaveMacro(m, MacroFileManager.ExtensionOptions.Default)
        Dim g As New Group With {.Name = "Morning"}
        ' The group refers to the macro only by its name, as a GroupMacroName, which is why
        ' renaming the macro must rewrite the group file too.
        g.Items.Add(New GroupMacroName With {.Name = "Fan Start"})
        fm.SaveGroup(g)
    End Sub

    ''' <summary>Runs the check on the editor opened on the seeded files (in a shown frmMain), its macro selected, and on the folder.</summary>
    Private Shared Sub OnTheSeededMacro(ByVal check As Action(Of frmMacros, String))
        ' The check receives the open editor and the seeded folder. The Using block disposes
        ' frmMain, and with it its MDI children, after the check returns or throws.
        Dim dir As String = Folder()
        SeedFiles(dir)
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim editor As frmMacros = OpenEditor(f)
            ' Index 0 is the seeded folder's only macro, "Fan Start", selected as a user would
            ' before pressing Edit or Delete.
            ProgramTests.Ctl(Of ListBox)(editor, "Listbox1").SelectedIndex = 0
            check(editor, dir)
        End Using
    End Sub

    ''' <summary>The protocol files shipped beside the program, in the documents folder the program reads them from.</summary>
    Friend Shared Sub InstallProtocols()
        ' Every *.ECM_Protocol file beside the test assembly is copied, overwriting any older
        ' copy. The name is joined to DocumentPath by plain concatenation, so DocumentPath has to
        ' end in a separator.
        For Each file As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.ECM_Protocol")
            System.IO.File.Copy(file, ECM_Objects.Globals.DocumentPath & Path.GetFileName(file), True)
        Next
    End Sub

    <Fact>
    Public Sub TheEditorOpensGroupAndMacroFilesAndSavesThemBack()
        Dim dir As String = Folder()
        SeedFiles(dir)
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim editor As frmMacros = OpenEditor(f)
            ' The editor lists exactly one macro, read from the seeded folder, and Single fails on
            ' none or more.
            Assert.Equal("Fan Start", ProgramTests.Ctl(Of ListBox)(editor, "Listbox1").Items.Cast(Of Macro)().Single().Name)
            ' The files are deleted while the editor holds its loaded copies, so whatever is read
            ' back below can only come from the save.
            For Each file As String In Directory.GetFiles(dir)
                System.IO.File.Delete(file)
            Next
            ' The list bar's Save, as the editor's activation enables it (frmMain's constructor, which
            ' joins its own events, is not run).
            MainFormTests.Run(f, "frmMain_MdiChildActivate", f, EventArgs.Empty)
            ' The Save menu item is enabled only after the activation handler has run for the
            ' editor, and the list bar's Save is the path under test.
            Assert.True(ProgramTests.Ctl(Of MenuItem)(f, "mnuFileGroupSave").Enabled)
            Dim bar As ListBar = ProgramTests.Ctl(Of ListBar)(f, "vlbMainToolbar")
            ' The click is raised with the SaveGMFile item of the "Grps/Macs" group and the left
            ' button, as the bar reports a user's click.
            MainFormTests.Run(f, "vlbMainToolbar_ItemClicked", bar, New ItemClickedEventArgs(bar.Groups("Grps/Macs").Items("SaveGMFile"), MouseButtons.Left))
            Dim fm As New MacroFileManager With {.UserFilesPath = dir}
            ' The rewritten group still names the macro, read back through a new manager that
            ' shares no state with the editor.
            Assert.Equal("Fan Start", CType(fm.GetGroups()(0).Items(0), GroupMacroName).Name)
            Dim m As Macro = fm.GetMacros(MacroFileManager.MacroTypeOptions.User)(0)
            ' The rewritten macro still builds to {200}, so its byte definitions survived the
            ' editor's save.
            Assert.Equal(New Byte() {200}, m.Commands(0).CmdToByteArray())
        End Using
    End Sub

    <Fact>
    Public Sub TheProtocolBuilderSavesAProtocolFileThatReadsBack()
        Dim dir As String = Folder()
        Using f As frmMain = MainWithMacroFolder(dir)
            ' As mnuFileGroupProtocol_Click opens it with one product licensed.
            Dim p As New frmMacroProtocol With {.MotorProductType = ECM_Objects.UserMemory.ProductTypes.Three_Point_Zero, .MdiParent = f}
            p.Show()
            ' The builder writes its protocol file to the folder typed here. The assertions read
            ' it back from dir.
            ProgramTests.Ctl(Of TextBox)(p, "txtFile").Text = dir
            ' With the new-protocol option chosen, btnNewProtocol_Click starts a protocol named by
            ' txtNewProtocol, "V9".
            ProgramTests.Ctl(Of RadioButton)(p, "rbNewProtocol").Checked = True
            ProgramTests.Ctl(Of TextBox)(p, "txtNewProtocol").Text = "V9"
            MainFormTests.Run(p, "btnNewProtocol_Click", p, EventArgs.Empty)
            ProgramTests.Ctl(Of TextBox)(p, "txtCmdName").Text = "SetSpeed"
            ProgramTests.Ctl(Of ComboBox)(p, "cmbType").Text = "Protocol"
            ProgramTests.Ctl(Of ComboBox)(p, "cmbMode").Text = "Send"
            ' Each press of Button1 adds one byte row to pnlBytes, and Last picks the row just
            ' added. Bytes therefore take the loop's order: 200 at position 0, then 7.
            For Each value As String In {"200", "7"}
                MainFormTests.Run(p, "Button1_Click", p, EventArgs.Empty)
                Dim b As Control = ProgramTests.Ctl(Of Panel)(p, "pnlBytes").Controls.Cast(Of Control)().Last()
                ProgramTests.Ctl(Of TextBox)(b, "txtByteName").Text = "B" & value
                ProgramTests.Ctl(Of ComboBox)(b, "cmbByteType").Text = "Constant"
                ProgramTests.Ctl(Of TextBox)(b, "txtByteValue").Text = value
            Next
            ' The assertions that follow expect a single protocol in the folder, named V9, whose
            ' one command SetSpeed builds to {200, 7}.
            MainFormTests.Run(p, "btnSaveCmd_Click", p, EventArgs.Empty)
            Dim saved As Macro = New MacroFileManager With {.ProtocolFilesPath = dir}.GetMacros(MacroFileManager.MacroTypeOptions.Protocol).Cast(Of Macro)().Single()
            Assert.Equal("V9", saved.Name)
            Assert.Equal("SetSpeed", saved.Commands(0).Name)
            Assert.Equal(New Byte() {200, 7}, saved.Commands(0).CmdToByteArray())
        End Using
    End Sub

    <Fact>
    Public Sub ANewProtocolStartedAfterEditingAnotherIsSavedOnItsOwnWithOneCommand()
        Dim dir As String = Folder()
        ' V8, with a command Ping of length 1, is written with the tfpf extension before the form
        ' opens, as a protocol already on disk.
        Dim old As New Macro With {.Name = "V8", .MacroType = Macro.MacroTypes.UserDefined}
        old.Commands.Add(New Command With {.Name = "Ping", .Length = 1})
        ' Call is needed because a New expression cannot start a statement on its own in Visual
        ' Basic.
        Call New MacroFileManager With {.ProtocolFilesPath = dir}.SaveMacro(old, MacroFileManager.ExtensionOptions.tfpf)
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim p As New frmMacroProtocol With {.MotorProductType = ECM_Objects.UserMemory.ProductTypes.Three_Point_Zero, .MdiParent = f}
            p.Show()
            ' As the folder button lists the folder's protocols.
            ProgramTests.Ctl(Of TextBox)(p, "txtFile").Text = dir
            ProgramTests.Ctl(Of ComboBox)(p, "cmbProtocols").DataSource = New MacroFileManager With {.ProtocolFilesPath = dir}.GetMacros(MacroFileManager.MacroTypeOptions.Protocol)
            ' V8 is opened for editing first, so the builder holds another protocol's state when
            ' V9 is started.
            ProgramTests.Ctl(Of RadioButton)(p, "rbEditProtocol").Checked = True
            MainFormTests.Run(p, "btnNewProtocol_Click", p, EventArgs.Empty)
            ProgramTests.Ctl(Of RadioButton)(p, "rbNewProtocol").Checked = True
            ProgramTests.Ctl(Of TextBox)(p, "txtNewProtocol").Text = "V9"
            MainFormTests.Run(p, "btnNewProtocol_Click", p, EventArgs.Empty)
            ProgramTests.Ctl(Of TextBox)(p, "txtCmdName").Text = "SetSpeed"
            ProgramTests.Ctl(Of ComboBox)(p, "cmbType").Text = "Protocol"
            ProgramTests.Ctl(Of ComboBox)(p, "cmbMode").Text = "Send"
            MainFormTests.Run(p, "Button1_Click", p, EventArgs.Empty)
            ' Single fails the test if any row from the V8 edit was left in pnlBytes. Only the one
            ' row just added may be there.
            Dim b As Control = ProgramTests.Ctl(Of Panel)(p, "pnlBytes").Controls.Cast(Of Control)().Single()
            ProgramTests.Ctl(Of TextBox)(b, "txtByteName").Text = "B200"
            ProgramTests.Ctl(Of ComboBox)(b, "cmbByteType").Text = "Constant"
            ProgramTests.Ctl(Of TextBox)(b, "txtByteValue").Text = "200"
            ' Saved twice, as a second press of Save Command does.
            MainFormTests.Run(p, "btnSaveCmd_Click", p, EventArgs.Empty)
            MainFormTests.Run(p, "btnSaveCmd_Click", p, EventArgs.Empty)
            Dim saved As List(Of Macro) = New MacroFileManager With {.ProtocolFilesPath = dir}.GetMacros(MacroFileManager.MacroTypeOptions.Protocol).Cast(Of Macro)().ToList()
            ' V8 must still hold only Ping. SetSpeed must not have been written into the protocol
            ' edited before.
            Assert.Equal({"Ping"}, saved.Single(Function(m) m.Name = "V8").Commands.Cast(Of Command)().Select(Function(c) c.Name).ToArray())
            ' V9 holds SetSpeed once, although Save Command was pressed twice.
            Assert.Equal({"SetSpeed"}, saved.Single(Function(m) m.Name = "V9").Commands.Cast(Of Command)().Select(Function(c) c.Name).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TheMacroListPrintsWithTheMacroName()
        Dim dir As String = Folder()
        SeedFiles(dir)
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim editor As frmMacros = OpenEditor(f)
            Dim groups As ListBox = ProgramTests.Ctl(Of ListBox)(editor, "listUserGroups")
            ' FindIndex returns -1 if "Morning" is missing, which would clear the selection and
            ' leave no macro to print.
            groups.SelectedIndex = groups.Items.Cast(Of Group)().ToList().FindIndex(Function(g) g.Name = "Morning")
            ' Index 0 is the first macro of the Morning group's list, "Fan Start".
            ProgramTests.Ctl(Of ListBox)(editor, "listUserMacros").SelectedIndex = 0
            ' PrintedText collects the text of what is printed while its action runs. The Answer
            ' timer handles the preview dialog that the Print menu shows modally.
            Dim text As String = PrintingTests.PrintedText(Sub()
                                                               ' The preview's print button: the shown document goes to the printer.
                                                               MainFormJobTests.Answer(Sub(d)
                                                                          Dim doc As Drawing.Printing.PrintDocument = CType(d, PrintPreviewDialog).Document
                                                                          ' The default controller of a PrintDocument shows a
                                                                          ' print status dialog. A StandardPrintController
                                                                          ' prints without it, so no extra modal form appears.
                                                                          doc.PrintController = New Drawing.Printing.StandardPrintController()
                                                                          doc.Print()
                                                                          ' Closing the preview ends its modal loop, so
                                                                          ' mnuFilePrint_Click can return.
                                                                          d.Close()
                                                                      End Sub)
                                                               MainFormTests.Run(f, "mnuFilePrint_Click", f, EventArgs.Empty)
                                                           End Sub)
            Assert.Contains("Fan Start", text)
        End Using
    End Sub

    <Fact>
    Public Sub RenamingAMacroCarriesTheNameIntoItsGroupAndFiles()
        OnTheSeededMacro(Sub(editor, dir)
                             ' The dialog that btnEdit1 opens gets the new name "Fan Go" and its
                             ' OK handler.
                             MainFormJobTests.Answer(Sub(d)
                                                         ProgramTests.Ctl(Of TextBox)(d, "txtName").Text = "Fan Go"
                                                         MainFormTests.Run(d, "btnOk_Click", d, EventArgs.Empty)
                                                     End Sub)
                             MainFormTests.Run(editor, "btnEdit1_Click", editor, EventArgs.Empty)
                             ' Sorted names show that the macro's file moved to the new name, with
                             ' no "Fan Start.ECM_Macro" left beside it, and that the group's file
                             ' kept its own name.
                             Assert.Equal(New String() {"Fan Go.ECM_Macro", "Morning.ECM_Group"}, Directory.GetFiles(dir).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
                             ' The group file now names "Fan Go", so the rename reached the group
                             ' that referred to the macro.
                             Assert.Equal("Fan Go", CType(New MacroFileManager With {.UserFilesPath = dir}.GetGroups()(0).Items(0), GroupMacroName).Name)
                         End Sub)
    End Sub

    <Fact>
    Public Sub RenamingAGroupWritesItUnderItsNewName()
        OnTheSeededMacro(Sub(editor, dir)
                             ' With the groups option chosen, Listbox1 lists Group objects, and
                             ' Edit then renames the selected group.
                             ProgramTests.Ctl(Of RadioButton)(editor, "rbGroups").Checked = True
                             Dim groups As ListBox = ProgramTests.Ctl(Of ListBox)(editor, "Listbox1")
                             ' The group is found by name rather than by index, so the order of
                             ' the list does not matter.
                             groups.SelectedIndex = groups.Items.Cast(Of Group)().ToList().FindIndex(Function(g) g.Name = "Morning")
                             MainFormJobTests.Answer(Sub(d)
                                                         ProgramTests.Ctl(Of TextBox)(d, "txtName").Text = "Evening"
                                                         MainFormTests.Run(d, "btnOk_Click", d, EventArgs.Empty)
                                                     End Sub)
                             MainFormTests.Run(editor, "btnEdit1_Click", editor, EventArgs.Empty)
                             ' Only one group file is left, under the new name, and the macro file
                             ' is untouched.
                             Assert.Equal(New String() {"Evening.ECM_Group", "Fan Start.ECM_Macro"}, Directory.GetFiles(dir).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
                             ' The renamed group still names "Fan Start", so its items were
                             ' written under the new name as they were.
                             Assert.Equal("Fan Start", CType(New MacroFileManager With {.UserFilesPath = dir}.GetGroups()(0).Items(0), GroupMacroName).Name)
                         End Sub)
    End Sub

    <Fact>
    Public Sub AMacroAGroupUsesIsNotDeleted()
        OnTheSeededMacro(Sub(editor, dir)
                             Dim refusal As String = Nothing
                             MainFormJobTests.Answer(Sub(d)
                                                         ' The caption of the message box is kept for the
                                                         ' assertion, and OK closes it.
                                                         refusal = d.Text
                                                         d.DialogResult = DialogResult.OK
                                                     End Sub)
                             MainFormTests.Run(editor, "btnDelete_Click", editor, EventArgs.Empty)
                             ' The refusal is recognised by the box's caption, "Macro In Use",
                             ' since Morning names the selected macro.
                             Assert.Equal("Macro In Use", refusal)
                             ' The macro stays in the list, and its file stays on disk.
                             Assert.Equal(1, ProgramTests.Ctl(Of ListBox)(editor, "Listbox1").Items.Count)
                             Assert.True(System.IO.File.Exists(Path.Combine(dir, "Fan Start.ECM_Macro")))
                         End Sub)
    End Sub
    <Fact>
    Public Sub AGroupMailedWithTheDefaultFolderReachesTheOutbox()
        Dim outbox As String = Folder()
        ' Mail goes to a temp outbox of its own, so the single message folder found below is this
        ' test's.
        MapiMail.My.MySettings.Default.OUTBOX_FOLDER = outbox
        ' A GUID-based name keeps these files apart from any the user's real folder already holds.
        Dim name As String = "Mail" & Guid.NewGuid.ToString("N")
        ' As frmMain's constructor sets an empty macro folder.
        ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder("GroupsAndMacros")
        ' UserFilesPath is joined to the file name by plain concatenation in the Finally block, so
        ' the folder InitFolder returns has to end in a separator.
        Dim fm As New MacroFileManager With {.UserFilesPath = ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH}
        fm.SaveMacro(New Macro With {.Name = name}, MacroFileManager.ExtensionOptions.Default)
        Dim g As New Group With {.Name = name}
        g.Items.Add(New GroupMacroName With {.Name = name})
        fm.SaveGroup(g)
        Try
            ' Only the _3_0 product licence name is given here.
            MainFormTests.NewApp("AllowGroupAndMacroFunctions_3_0")
            Using f As frmMain = MainFormTests.NewMainForm()
                ' An error box, if the send fails, is answered too; the timer stops with the job.
                Using MainFormJobTests.Answer(Sub(d)
                                                  Dim items As ListBox = ProgramTests.Ctl(Of ListBox)(d, "lstItems")
                                                  ' The group is picked by its unique name among the
                                                  ' listed Group items, and OK sends it.
                                                  items.SelectedItem = items.Items.Cast(Of Group)().Single(Function(x) x.Name = name)
                                                  MainFormTests.Run(d, "cmdOk_Click", d, EventArgs.Empty)
                                              End Sub, Sub(d) d.DialogResult = DialogResult.OK)
                    MainFormTests.Run(f, "mnuFileGroupMail_Click", f, EventArgs.Empty)
                End Using
            End Using
            ' Single fails the test unless the send made exactly one message folder in the outbox.
            Dim message As String = Directory.GetDirectories(outbox).Single()
            ' The message carries the group, the macro it names, and message.txt.
            Assert.Equal({name & ".ECM_Group", name & ".ECM_Macro", "message.txt"}, Directory.GetFiles(message).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray())
        Finally
            ' The user's own folder keeps no test files.
            System.IO.File.Delete(fm.UserFilesPath & name & ".ECM_Group")
            System.IO.File.Delete(fm.UserFilesPath & name & ".ECM_Macro")
        End Try
    End Sub
    <Fact>
    Public Sub AMacroOfTheShippedProtocolRunsTheMotorAtTheTorqueTypedInTheGrid()
        ' The shipped protocols must be in the documents folder for V2 to appear in cboProtocol.
        InstallProtocols()
        Dim dir As String = Folder()
        ' An empty macro "Run" is the only file in the folder, so index 0 below selects it.
        Call New MacroFileManager With {.UserFilesPath = dir}.SaveMacro(New Macro With {.Name = "Run"}, MacroFileManager.ExtensionOptions.Default)
        ' The stand is disposed only after the form. Its m_Device is read at the end for the
        ' torque it received.
        Using stand As New DeviceStandInTest()
            Using f As frmMain = MainWithMacroFolder(dir)
                Dim editor As frmMacros = OpenEditor(f)
                ProgramTests.Ctl(Of ListBox)(editor, "Listbox1").SelectedIndex = 0
                Dim protocols As ComboBox = ProgramTests.Ctl(Of ComboBox)(editor, "cboProtocol")
                protocols.SelectedItem = protocols.Items.Cast(Of Macro)().Single(Function(m) m.Name = "V2")
                Dim commands As ListBox = ProgramTests.Ctl(Of ListBox)(editor, "ListBox3")
                Dim grid As DataGridView = ProgramTests.Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(editor, "dbGridArgs")
                For Each name As String In {"SetTorque", "Start"}
                    ' Commands are added in the loop's order, SetTorque then Start, and the torque
                    ' has to be typed before its Add.
                    commands.SelectedItem = commands.Items.Cast(Of Command)().Single(Function(c) c.Name = name)
                    If name = "SetTorque" Then
                        ' 40.0 % typed over the default in the argument's cell.
                        grid.CurrentCell = grid.Rows(1).Cells(1)
                        grid.BeginEdit(True)
                        ' 400 is typed in tenths of a percent, the unit the wizard test gives for
                        ' SetTorque: 400 / 10 = 40.0 %, the value asserted on the stand.
                        grid.EditingControl.Text = "400"
                        grid.EndEdit()
                    End If
                    MainFormTests.Run(editor, "btnAdd_Click", editor, EventArgs.Empty)
                Next

                ' On the monitor tab: all macros, "Run", polling shown in the log, the graph running.
                ProgramTests.Ctl(Of TabControl)(editor, "tabMacros").SelectedIndex = 1
                Dim groups As ListBox = ProgramTests.Ctl(Of ListBox)(editor, "listUserGroups")
                groups.SelectedItem = groups.Items.Cast(Of Group)().Single(Function(g) g.Name = "[N/A]")
                ProgramTests.Ctl(Of ListBox)(editor, "listUserMacros").SelectedIndex = 0
                MainFormTests.Run(editor, "mnuInfoCommAndPolling_Click", editor, EventArgs.Empty)
                Dim graph As ZALVOLOR.Graphing.MotorPerformanceGraph = ProgramTests.Ctl(Of ZALVOLOR.Graphing.MotorPerformanceGraph)(editor, "mtrperfgraph")
                ' The graph is set running so that its lines take the polled speed and torque
                ' values.
                graph.Graph.Running = True
                MainFormTests.Run(editor, "btnSend_Click", editor, EventArgs.Empty)
                ' DoEvents pumps the message queue on this thread, so polling and graph updates
                ' run while the loop waits. The 20-second limit keeps the loop from waiting
                ' forever.
                Dim until As Date = Now.AddSeconds(20)
                ' Speed and torque are polled one after the other: both are waited for.
                While Now < until AndAlso Not (graph.GraphLineSpeed.Value > 0 AndAlso graph.GraphLineTorque.Value > 0)
                    Application.DoEvents()
                End While
                Assert.Equal(40.0, stand.m_Device.TorquePercent())
                ' The speed is compared at precision 0, so only its rounded value has to match the
                ' stand's.
                Assert.Equal(CSng(stand.m_Device.Speed()), graph.GraphLineSpeed.Value, 0)
                Assert.Equal(40.0F, graph.GraphLineTorque.Value)
                ' The motor is stopped before the form and the stand are disposed.
                MainFormTests.Run(editor, "btnStopMotor_Click", editor, EventArgs.Empty)
            End Using
        End Using
    End Sub
    <Fact>
    Public Sub TheWizardBuildsAMacroFromAnICM2File()
        InstallProtocols()
        Dim dir As String = Folder()
        ' An ICM2 sheet in torque mode (F31 5) of a ½ HP motor (B26), 21 Oz-ft on tap A (D77), a 30 s slew (H90):
        ' rows 1 to 6 and 32 to 38 are text lines, the other rows eight cells, each followed by a space.
        Dim cells As New Dictionary(Of String, String) From {{"B26", "0.5"}, {"F31", "5"}, {"D77", "21"}, {"H90", "30"}}
        Dim file As String = Path.Combine(dir, "Fan.ICM2")
        ' Rows 1 to 98: blank for rows 1–6 and 32–38, otherwise columns A to H, each given value
        ' or "0" followed by a space. Row 26, for example, reads "0 0.5 0 0 0 0 0 0 ".
        System.IO.File.WriteAllLines(file, Enumerable.Range(1, 98).Select(Function(row) If(row <= 6 OrElse (row >= 32 AndAlso row <= 38), "",
            String.Concat("ABCDEFGH".Select(Function(col) If(cells.ContainsKey(col & row), cells(col & row), "0") & " ")))))
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim ok As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.OK
            ' The steps answer the dialogs in the order they open. The second types the file path
            ' into the editable combo box and clicks Open, a later one renames the macro "Fan",
            ' and the others press OK or cmdOk.
            MainFormJobTests.Answer(ok,
                                    Sub(d)
                                        ' The file dialog is driven through its controls: the
                                        ' first drop-down combo box takes the path, and the button
                                        ' captioned "Open" confirms it.
                                        d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                        d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                    End Sub,
                                    ok, Sub(d) MainFormTests.Run(d, "cmdOk_Click", d, EventArgs.Empty), ok,
                                    Sub(d)
                                        ProgramTests.Ctl(Of TextBox)(d, "txtName").Text = "Fan"
                                        MainFormTests.Run(d, "btnOk_Click", d, EventArgs.Empty)
                                    End Sub, ok)
            MainFormTests.Run(f, "mnuFileGroupGenerate_Click", f, EventArgs.Empty)
            ' The wizard leaves a frmMacros child under frmMain, and the new macro is looked up by
            ' name in its list.
            Dim editor As frmMacros = f.MdiChildren.OfType(Of frmMacros)().Single()
            Dim made As Macro = ProgramTests.Ctl(Of ListBox)(editor, "Listbox1").Items.Cast(Of Macro)().Single(Function(m) m.Name = "Fan")
            ' The wizard's eight commands in their order. SetTorque is the fifth, index 4, whose
            ' first argument is checked next.
            Assert.Equal({"SetDirection", "SetCutbackSpeed", "SetCutbackSlope", "SetSlewRate", "SetTorque", "Start", "mdelay", "Stop"}, made.Commands.Cast(Of Command)().Select(Function(c) c.Name).ToArray())
            ' 21 of the ½ HP motor's full 42 Oz-ft: 50 % in tenths of a percent, as the device takes SetTorque.
            Assert.Equal(500.0, Convert.ToDouble(made.Commands(4).Arguments(0).Value))
        End Using
    End Sub
    <Fact>
    Public Sub TheWizardRefusesAOneHorsepowerSheetWhoseCutbackSlopeIsOutOfRange()
        InstallProtocols()
        Dim dir As String = Folder()
        ' As the sheet above, of a 1 HP motor (B26) whose cutback slope (G54) of 10 Oz-ft/RPM is over its 2.24 limit.
        Dim cells As New Dictionary(Of String, String) From {{"B26", "1"}, {"F31", "5"}, {"D77", "21"}, {"H90", "30"}, {"G54", "10"}}
        Dim file As String = Path.Combine(dir, "Fan.ICM2")
        ' The sheet is written as in the test above, with the same blank rows and the same space
        ' after each cell.
        System.IO.File.WriteAllLines(file, Enumerable.Range(1, 98).Select(Function(row) If(row <= 6 OrElse (row >= 32 AndAlso row <= 38), "",
            String.Concat("ABCDEFGH".Select(Function(col) If(cells.ContainsKey(col & row), cells(col & row), "0") & " ")))))
        Using f As frmMain = MainWithMacroFolder(dir)
            Dim ok As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.OK
            Dim refusal As String = Nothing
            ' Should the wizard go on, its name box is cancelled and its last message answered; the timer stops with the job.
            Using MainFormJobTests.Answer(ok,
                                          Sub(d)
                                              d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                              d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                          End Sub,
                                          ok, Sub(d) MainFormTests.Run(d, "cmdOk_Click", d, EventArgs.Empty), ok,
                                          Sub(d)
                                              ' The sixth dialog's caption is kept, and Cancel
                                              ' closes it, so the wizard stops there.
                                              refusal = d.Text
                                              d.DialogResult = DialogResult.Cancel
                                          End Sub, ok)
                MainFormTests.Run(f, "mnuFileGroupGenerate_Click", f, EventArgs.Empty)
            End Using
            ' The refusal is recognised by its caption, "Data Validation Error".
            Assert.Equal("Data Validation Error", refusal)
            ' The editor is still opened, but no macro was added to its list.
            Assert.Empty(ProgramTests.Ctl(Of ListBox)(f.MdiChildren.OfType(Of frmMacros)().Single(), "Listbox1").Items)
        End Using
    End Sub
End Class
