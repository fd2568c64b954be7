Imports System.Reflection
Imports System.Windows.Forms
Imports ECM_Objects
Imports ECM_Toolbox
Imports vbAccelerator.Components.ListBarControl

' frmMain's application, upload and window jobs, run through its menu handlers behind the licence checks.
Public Class MainFormJobTests

    ''' <summary>frmMain shown with the application/program licence of the ICE 59 (and of the products named) and a data folder of the test's own.</summary>
    Friend Shared Function NewShownMainForm(ByVal dataPath As String, ParamArray products() As String) As frmMain
        ' Licence names: the base application/program feature, its CR59_ICE product, and one
        ' "AllowApplicationAndProgramFunctions_" name for each product given.
        MainFormTests.NewApp({"AllowApplicationAndProgramFunctions", "AllowApplicationAndProgramFunctions_CR59_ICE"}.Concat(products.Select(Function(p) "AllowApplicationAndProgramFunctions_" & p)).ToArray())
        ' The shared customer-licence table is cleared before InitializeLicenseOptions runs on the
        ' new form, so no entry from an earlier test stays in it.
        ECM_Toolbox.Globals.dicCustomerLicense.Clear()
        Directory.CreateDirectory(dataPath)
        ECM_Toolbox.Globals.Settings.DATA_FILE_PATH = dataPath
        ' The compiler version setting takes the schema version of a new ECM_Application_Info.
        ECM_Toolbox.Globals.Settings.MODEL_COMPILER_VERSION = New ECM_Application_Info().SchemaVersion
        Dim f As frmMain = MainFormTests.NewMainForm()
        MainFormTests.Run(f, "InitializeLicenseOptions")
        f.MotorTypeDictionary = New MotorProductTypes()
        ' The list is loaded by a relative path, so it resolves against the current directory.
        f.MotorTypeDictionary.Load("MotorTypeList.xml")
        f.Show()
        Return f
    End Function

    ''' <summary>An ICE 59 application "Fan" with its current program "Pgm1", as File ▸ New leaves it (the product set on the compiler).</summary>
    Private Shared Function NewFanApp(ByVal dataPath As String) As ECM_Application
        Dim app As New ECM_Application(Path.Combine(dataPath, "Fan." & ECM_Application.AppFileType))
        app.Info.AppName = "Fan"
        ' MotorProductType is set on the compiler type itself, not on one instance, so it holds
        ' for any compiler until something sets it again.
        ECM_ModelFileCompiler.MotorProductType = UserMemory.ProductTypes.CR59
        Dim mdl As ECM_Model = ECM_Objects.Globals.NewModel(UserMemory.ProductTypes.CR59, "")
        mdl.MdlName = "Pgm1"
        ' The program is marked Current, and that status is kept when it is saved.
        mdl.PublicationStatus = ECM_Model.PubState.Current
        app.Models.Add(mdl)
        Return app
    End Function

    ''' <summary>Answers the modal dialogs as they come, one step each, from a WinForms timer (returned, so that steps left unused can be stopped).</summary>
    Friend Shared Function Answer(ByVal ParamArray steps() As Action(Of Form)) As Timer
        ' A WinForms timer ticks on the UI thread, so its handler runs inside whatever modal loop
        ' is open at the time.
        Dim t As New Timer With {.Interval = 200}
        Dim done As New List(Of Form)
        AddHandler t.Tick, Sub()
                               ' The last open form that is modal and visible is taken as the
                               ' dialog in front.
                               Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(o) o.Modal AndAlso o.Visible)
                               ' A dialog already in done is never answered twice, so a step that
                               ' leaves its dialog open does not run again on later ticks.
                               If dlg Is Nothing OrElse done.Contains(dlg) Then Return
                               done.Add(dlg)
                               ' The step index is the number of dialogs seen so far less one: the
                               ' first dialog runs steps(0), the second steps(1).
                               steps(done.Count - 1)(dlg)
                               ' After the last step the timer stops, so any further dialog is
                               ' left for the code under test.
                               If done.Count = steps.Length Then t.Stop()
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(dlg) dlg.DialogResult = result
    End Function

    ''' <summary>Picks an application in File ▸ Open's tree and presses OK.</summary>
    Private Shared Function PickApp(ByVal name As String) As Action(Of Form)
        Return Sub(dlg)
                   Dim tree As TreeView = ProgramTests.Ctl(Of TreeView)(dlg, "tvApps")
                   tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(r) r.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text = name)
                   ProgramTests.Ctl(Of Button)(dlg, "cmdOK").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub AProgramIsSavedAndOpensAgainAsSaved()
        ' This folder is neither cleared nor deleted, so files from an earlier run can remain in
        ' it.
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-save")
        Using f As frmMain = NewShownMainForm(dataPath)
            Dim app As ECM_Application = NewFanApp(dataPath)
            ' The program opens in a frmEditor, which becomes the active MDI child read next.
            MainFormTests.Run(f, "OpenModel", app, app.Models(0), False)
            Dim editor As frmEditor = CType(f.ActiveMdiChild, frmEditor)
            editor.Model.EE.ProgramExpectedVoltage(True, "") = "120 VAC"
            editor.Model.Notes = "Coil fan"
            ' The save writes the application file that OpenProgram reads back from
            ' app.Info.FileSpec.
            MainFormTests.Run(f, "mnuFileAppPgmSave_Click", f, EventArgs.Empty)

            ' File ▸ Open after its (WPF) dialog: the program's mode is mapped, then its editor opens.
            MainFormTests.Run(f, "OpenProgram", app.Info.FileSpec, "Pgm1")
            editor = CType(f.ActiveMdiChild, frmEditor)
            ' The CR59 ICE configuration screen is the first control of the Configure tab.
            Assert.IsType(Of Controls_Configuration.Customer_Configuration_CR59_ICE)(ProgramTests.Ctl(Of TabPage)(editor, "tabConfigure").Controls(0))
            ' The editor's caption is the application name and program name joined by " - ".
            Assert.Equal("Fan - Pgm1", editor.Text)
            Assert.Equal("Coil fan", editor.Model.Notes)
            Assert.Equal("120 VAC", editor.Model.EE.ProgramExpectedVoltage(True, ""))
        End Using
    End Sub

    <Fact>
    Public Sub AnApplicationIsCopiedAndTheOriginalDeleted()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-copy")
        ' The folder is cleared so the copy and the delete see only this test's files.
        If Directory.Exists(dataPath) Then Directory.Delete(dataPath, True)
        Using f As frmMain = NewShownMainForm(dataPath)
            Dim fan As ECM_Application = NewFanApp(dataPath)
            fan.Models(0).EE.ProgramExpectedVoltage(True, "") = "120 VAC"
            ' The program is saved straight through a compiler, without an editor, so File ▸
            ' Open's tree lists "Fan".
            Call New ECM_ModelFileCompiler().SaveModel(fan, fan.Models(0))

            Answer(PickApp("Fan"), Sub(dlg)
                                       ProgramTests.Ctl(Of TextBox)(dlg, "txtAppName").Text = "Fan Copy"
                                       ProgramTests.Ctl(Of Button)(dlg, "cmdOK").PerformClick()
                                   End Sub)
            MainFormTests.Run(f, "mnuFileAppPgmCopy_Click", f, EventArgs.Empty)
            ' The copy is loaded from the file named after the new name typed into txtAppName.
            Dim copy As New ECM_Application("")
            copy.Load(Path.Combine(dataPath, "Fan Copy." & ECM_Application.AppFileType), "")
            Assert.Equal("Pgm1", copy.Models.Single().MdlName)

            ' Delete: the first step picks "Fan", the second answers Yes to the dialog that
            ' follows, and the third answers OK to the next one.
            Answer(PickApp("Fan"), Reply(DialogResult.Yes), Reply(DialogResult.OK))
            MainFormTests.Run(f, "mnuFileAppPgmDelete_Click", f, EventArgs.Empty)
            Assert.False(File.Exists(Path.Combine(dataPath, "Fan." & ECM_Application.AppFileType)))
            Assert.True(File.Exists(copy.Info.FileSpec))
        End Using
    End Sub

    <Fact>
    Public Sub AProgramIsNotRenamedToTheNameOfAnother()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-rename")
        If Directory.Exists(dataPath) Then Directory.Delete(dataPath, True)
        Using f As frmMain = NewShownMainForm(dataPath)
            Dim fan As ECM_Application = NewFanApp(dataPath)
            ' Pgm1 is published and Pgm2 current; the file read back at the end has to hold both
            ' names unchanged.
            fan.Models(0).PublicationStatus = ECM_Model.PubState.Published
            Dim pgm2 As ECM_Model = ECM_Objects.Globals.NewModel(UserMemory.ProductTypes.CR59, "")
            pgm2.MdlName = "Pgm2"
            pgm2.PublicationStatus = ECM_Model.PubState.Current
            Call New ECM_ModelFileCompiler().SaveModel(fan, pgm2)

            ' In File ▸ Open's tree, the program's Edit (context menu) renames Pgm2 to Pgm1.
            Using Answer(Sub(dlg)
                             Dim tree As TreeView = ProgramTests.Ctl(Of TreeView)(dlg, "tvApps")
                             ' Pgm2 is a child of the "Fan" node, two levels below the tree's
                             ' roots.
                             tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(r) r.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text = "Fan").Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Pgm2")
                             ' A timer does not tick again while its own step runs, so the edit's dialogs get one of their own.
                             Using Answer(Sub(edit)
                                              ' Pgm1 is already taken in this application, so the
                                              ' rename should be refused. The part numbers are
                                              ' filled so the form has its other fields set.
                                              ProgramTests.Ctl(Of TextBox)(edit, "txtMtrPgmName").Text = "Pgm1"
                                              ProgramTests.Ctl(Of TextBox)(edit, "txtOEMPrtNbr").Text = "P100"
                                              ProgramTests.Ctl(Of TextBox)(edit, "txtRPNbr").Text = "R100"
                                              ProgramTests.Ctl(Of Button)(edit, "cmdOK").PerformClick()
                                          End Sub,
                                          Reply(DialogResult.OK))
                                 MainFormTests.Run(dlg, "cm1MdlEdit_OnClick", dlg, EventArgs.Empty)
                             End Using
                             ' File ▸ Open is cancelled after the edit, so nothing is deleted.
                             dlg.DialogResult = DialogResult.Cancel
                         End Sub)
                MainFormTests.Run(f, "mnuFileAppPgmDelete_Click", f, EventArgs.Empty)
            End Using
            Dim saved As New ECM_Application("")
            saved.Load(fan.Info.FileSpec, "")
            ' Both names are still there after the refused rename, sorted so their order in the
            ' file does not matter.
            Assert.Equal({"Pgm1", "Pgm2"}, saved.Models.Select(Function(m) m.MdlName).OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub UploadWithUnsavedWorkAsksToSaveAndStopsOnCancel()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-upload")
        Using f As frmMain = NewShownMainForm(dataPath)
            Dim app As ECM_Application = NewFanApp(dataPath)
            MainFormTests.Run(f, "OpenModel", app, app.Models(0), False)
            Dim asked As New List(Of String)
            ' Every dialog that appears is recorded and cancelled.
            Answer(Sub(dlg)
                       asked.Add(dlg.Text)
                       dlg.DialogResult = DialogResult.Cancel
                   End Sub)
            MainFormTests.Run(f, "mnuToolsDTBUpload_Click", f, EventArgs.Empty)
            ' Exactly one dialog was asked, the save prompt, and cancelling it stopped the upload.
            Assert.Equal({"Unsaved Changes"}, asked.ToArray())
            Assert.False(Application.OpenForms.OfType(Of dlgOpenUpload)().Any())
            ' Cancelling does not save the application either.
            Assert.False(File.Exists(app.Info.FileSpec))
        End Using
    End Sub

    <Fact>
    Public Sub TheReportOfAProgramShowsItsTextSettings()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-print")
        Using f As frmMain = NewShownMainForm(dataPath)
            Dim app As ECM_Application = NewFanApp(dataPath)
            app.Models(0).EE.ProgramExpectedVoltage(True, "") = "120 VAC"
            MainFormTests.Run(f, "OpenModel", app, app.Models(0), False)
            MainFormTests.Run(f, "mnuFilePrint_Click", f, EventArgs.Empty)
            Dim viewer As frmCrystalRptViewer = f.MdiChildren.OfType(Of frmCrystalRptViewer)().Single()
            ' The DataTable is taken from the data source of the report behind the viewer.
            Dim info As DataTable = CType(CType(ProgramTests.Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(viewer, "CrystalReportViewer1").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, DataTable)
            ' The report's table has a row whose Parameter is ProgramExpectedVoltage, and its
            ' Value has to carry the text set on the program.
            Assert.Equal("120 VAC", info.Select("Parameter = 'ProgramExpectedVoltage'").Single()("Value"))
        End Using
    End Sub

    <Fact>
    Public Sub A2P3ProgramIsImportedFromItsICM2FileAndSavedAsOne()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-import")
        If Directory.Exists(dataPath) Then Directory.Delete(dataPath, True)
        Using f As frmMain = NewShownMainForm(dataPath)
            ' The first commit's ICM2 format (frmMacros Import_Data): text lines 1-6 and 32-38, the others cells of rows A to H.
            Dim cells As New Dictionary(Of String, String) From {{"F42", "1"}, {"F31", "4"}, {"B26", "0.5"}, {"G53", "1200"}, {"G63", "1400"}, {"G66", "0.000234"}}
            Dim icm2 As String = Path.Combine(dataPath, "Coil.ICM")
            ' Here the text lines read "ECM 2.3 program", and each cell is followed by three
            ' spaces.
            File.WriteAllLines(icm2, Enumerable.Range(1, 98).Select(Function(row) If(row <= 6 OrElse (row >= 32 AndAlso row <= 38), "ECM 2.3 program",
                String.Concat("ABCDEFGH".Select(Function(col) If(cells.ContainsKey(col & row), cells(col & row), "0") & "   ")))))
            ' The application dialog takes its prefilled notes on OK (a refusal cancels the import).
            Answer(Sub(d) d.BeginInvoke(Sub()
                                             ProgramTests.Ctl(Of Button)(d, "cmdOK").PerformClick()
                                             If d.DialogResult <> DialogResult.OK Then d.DialogResult = DialogResult.Cancel
                                         End Sub), Reply(DialogResult.OK), Reply(DialogResult.OK))
            MainFormTests.Run(f, "Import2P3Pgm", icm2)
            Dim editor As frmEditor = CType(f.ActiveMdiChild, frmEditor)
            ' The same six settings are read from both the imported model and the reloaded legacy
            ' file, so the round trip compares like with like.
            Dim read = Function(ee As UserMemory) New Object() {ee.Rotation, ee.RegMode, ee.Horsepower, ee.MultHiLimitSpeed, ee.AirflowDemandMax, ee.DemandConstant_Airflow(UserMemory.ConstantLetter.Const_C)}
            Assert.Equal("Coil", editor.Model.MdlName)
            ' The model name comes from the file name "Coil.ICM". G66 is expected as a single
            ' widened to a double, so the value is held in single precision.
            Assert.Equal(New Object() {UserMemory.Rotation_Direction.CW, UserMemory.RegulationMode.Airflow, UserMemory.HP.OneHalf, 1200.0, 1400.0, CDbl(0.000234F)}, read(editor.Model.EE))

            ' File > Save legacy writes the ICM2 file the import reads.
            MainFormTests.Run(f, "mnuFileAppPgmSaveLegacy2P3_Click", f, EventArgs.Empty)
            Dim legacy As New ECM_Model_2P3("")
            ' The legacy file is the application's file path with "LEGACY" added. On failure the
            ' assertion shows ImportErrorMsg.
            Assert.True(legacy.ImportModel(editor.ECMApplication.Info.FileSpec & "LEGACY"), legacy.ImportErrorMsg)
            Assert.Equal(read(editor.Model.EE), read(legacy.EE))
        End Using
    End Sub

    <Fact>
    Public Sub WindowsAreTiledAndShortcutsSavedOnClose()
        Dim shortcuts As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-shortcuts.xml")
        ' The shortcut file is deleted so that only this test's save can create it.
        File.Delete(shortcuts)
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            MainFormTests.Run(f, "LoadFeatures")
            ' The private field is set by reflection so the shortcuts are written to the temp file
            ' rather than the program's own.
            GetType(frmMain).GetField("toolbarShortcutFilePath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, shortcuts)
            f.Show()
            Dim a As New Form With {.MdiParent = f}, b As New Form With {.MdiParent = f}
            a.Show()
            b.Show()
            MainFormTests.Run(f, "mnuWindowTileVertical_Click", f, EventArgs.Empty)
            ' After a vertical tile both windows share a top edge, and their widths add up to the
            ' MDI client's width.
            Assert.Equal(a.Top, b.Top)
            Assert.Equal(a.Width + b.Width, a.Parent.ClientSize.Width)
            MainFormTests.Run(f, "mnuWindowCascade_Click", f, EventArgs.Empty)
            ' A cascade offsets the windows, so their tops differ.
            Assert.NotEqual(a.Top, b.Top)

            Dim bar As ListBar = ProgramTests.Ctl(Of ListBar)(f, "vlbMainToolbar")
            ' The new shortcut has caption "Open Program" and key "OpenAPPgm", the values read
            ' back from the file below.
            bar.Groups("Shortcuts").Items.Add(New VSNetListBarItem("Open Program", 5, "", "", "OpenAPPgm"))
            ' The designer's Handles Me.Closing is joined by the constructor the test skips.
            MainFormTests.Run(f, "frmMain_Closing", f, New System.ComponentModel.CancelEventArgs())
        End Using

        ' A second form reads the file that the first form's closing handler wrote.
        Using f As frmMain = MainFormTests.NewMainForm()
            GetType(frmMain).GetField("toolbarShortcutFilePath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, shortcuts)
            MainFormTests.Run(f, "LoadToolbarShortcuts")
            ' Single fails the test unless exactly the one added shortcut was saved.
            Dim item As ListBarItem = ProgramTests.Ctl(Of ListBar)(f, "vlbMainToolbar").Groups("Shortcuts").Items.Cast(Of ListBarItem)().Single()
            Assert.Equal("Open Program", item.Caption)
            Assert.Equal("OpenAPPgm", item.Key)
        End Using
    End Sub

    <Fact>
    Public Sub FileNewShowsTheScreenOfEachLicensedProductThatSavesAndReopens()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "MainFormJobs-new")
        If Directory.Exists(dataPath) Then Directory.Delete(dataPath, True)
        ' Four more product licences are added to the ICE 59 licence for this test.
        Using f As frmMain = NewShownMainForm(dataPath, "CR142_ICE", "FENVOVEL", "MPT_28", "MPT_35")
            Dim allowed As Dictionary(Of UserMemory.ProductTypes, Boolean) = ECM_Toolbox.Globals.GetAllowApplicationAndProgramFunctions()
            ' Each tuple gives a product's friendly name, the configuration screen it must show,
            ' and the name of that screen's voltage combo box.
            For Each product In {("ICE 142", GetType(Controls_Configuration.Customer_Configuration_CR142_ICE), "cboPgmVolts"), ("FENVOVEL", GetType(Controls_Configuration.Customer_Configuration_FENVOVEL), "cboPgmVolts"),
                                 ("endura One", GetType(Controls_Configuration.Customer_Configuration_MPT_28), "cboPgmVolts"), ("Eon Lite", GetType(Controls_Configuration.Customer_Configuration_MPT_35), "_voltageCmb")}
                ' File ▸ New's choice: a product the licence table allows, typed as MotorTypeList.xml gives it; then a new current program of it.
                Dim type As UserMemory.ProductTypes = f.MotorTypeDictionary(ECM_Toolbox.Globals.dicCustomerLicense.Single(Function(l) allowed(l.Key) AndAlso l.Value.ProductFriendlyName = product.Item1).Key).Type
                Dim app As New ECM_Application(Path.Combine(dataPath, product.Item1 & "." & ECM_Application.AppFileType))
                app.Info.AppName = product.Item1
                app.Models.Add(ECM_Objects.Globals.NewModel(type, ""))
                app.Models(0).MdlName = "Pgm1"
                app.Models(0).PublicationStatus = ECM_Model.PubState.Current
                MainFormTests.Run(f, "OpenModel", app, app.Models(0), False)
                Dim editor As frmEditor = CType(f.ActiveMdiChild, frmEditor)
                Dim screen As Control = ProgramTests.Ctl(Of TabPage)(editor, "tabConfigure").Controls(0)
                Assert.IsType(product.Item2, screen)
                ' The voltage box is searched for by name inside the screen's nested controls.
                Dim volts As ComboBox = ConfigurationTests.Find(Of ComboBox)(screen, product.Item3)
                ' The first voltage choice must reach the model's ProgramExpectedVoltage at once.
                volts.SelectedIndex = 0
                Assert.Equal(volts.Text, editor.Model.EE.ProgramExpectedVoltage(True, ""))
                MainFormTests.Run(f, "mnuFileAppPgmSave_Click", f, EventArgs.Empty)
                ' File ▸ Open of the saved program: its editor shows the same screen and voltage.
                MainFormTests.Run(f, "OpenProgram", app.Info.FileSpec, "Pgm1")
                Dim again As frmEditor = CType(f.ActiveMdiChild, frmEditor)
                Assert.IsType(product.Item2, ProgramTests.Ctl(Of TabPage)(again, "tabConfigure").Controls(0))
                ' The reopened model keeps the product type chosen from the licence table.
                Assert.Equal(type, again.Model.MotorProductType)
                Assert.Equal(volts.Text, again.Model.EE.ProgramExpectedVoltage(True, ""))
                Assert.Equal(volts.Text, ConfigurationTests.Find(Of ComboBox)(again, product.Item3).Text)
                ' Both editors are disposed before the next product, so each product's editor is
                ' the active child when it is read.
                again.Dispose()
                editor.Dispose()
            Next
        End Using
    End Sub
End Class
