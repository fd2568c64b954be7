Imports System.Diagnostics
Imports System.Threading
Imports System.Windows.Forms
Imports ECM_Objects
Imports ECM_Toolbox
Imports ZALVOLOR.Graphing

' Mono loads its printer list on first use without a lock, and forms share one UI state: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The print jobs go to the local CUPS queue "PDF" (see .ci/run), which writes each job as a PDF
' file into $HOME/PDF.
Public Class PrintingTests
    Friend Shared ReadOnly Property PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>Runs the print job and returns the text of the PDF it leaves in the queue's folder.</summary>
    Friend Shared Function PrintedText(ByVal printJob As Action) As String
        Dim before As New HashSet(Of String)(If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), New String() {}))
        printJob()
        Dim deadline As DateTime = Now.AddSeconds(30)
        Do
            Dim added As String = If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf").FirstOrDefault(Function(f) Not before.Contains(f)), Nothing)
            If added IsNot Nothing AndAlso New FileInfo(added).Length > 0 Then
                Thread.Sleep(500)
                Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & added & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Dim text As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    Return text
                End Using
            End If
            Assert.True(Now < deadline, "no PDF came out of the print queue")
            Thread.Sleep(250)
        Loop
    End Function

    ''' <summary>
    ''' The reports look up their images under the entry assembly's name, which the program has and the test host
    ''' has not: an empty program is run once in the test domain to be its entry assembly.
    ''' </summary>
    Friend Shared Sub RunAsAProgram()
        If Reflection.Assembly.GetEntryAssembly() IsNot Nothing Then Return
        Dim name As New Reflection.AssemblyName("ECMToolbox.Tests.Entry")
        Dim asm = AppDomain.CurrentDomain.DefineDynamicAssembly(name, Reflection.Emit.AssemblyBuilderAccess.Save, Path.GetTempPath())
        Dim main = asm.DefineDynamicModule(name.Name, name.Name & ".exe").DefineType("Entry").DefineMethod("Main", Reflection.MethodAttributes.Static Or Reflection.MethodAttributes.Public)
        main.GetILGenerator().Emit(Reflection.Emit.OpCodes.Ret)
        CType(main.DeclaringType, Reflection.Emit.TypeBuilder).CreateType()
        asm.SetEntryPoint(main)
        asm.Save(name.Name & ".exe")
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(Path.GetTempPath(), name.Name & ".exe"))
    End Sub

    <Fact>
    Public Sub AGraphPrintsWithItsTitleAndLegend()
        Using graph As New AirflowGraph With {.Title = "Blower 42 Characterization", .Size = New Drawing.Size(600, 400)}
            graph.Legends.Add(New Legend(Point.StyleOptions.CirclePoint, "Actual Data Points"))
            Dim text As String = PrintedText(Sub()
                                                 MainFormJobTests.Answer(Sub(d) d.DialogResult = DialogResult.OK)
                                                 graph.PrintDocument(False)
                                             End Sub)
            Assert.Contains("Blower 42 Characterization", text)
            Assert.Contains("Actual Data Points", text)
        End Using
    End Sub

    <Fact>
    Public Sub AnEnduraProProgramPrintsItsTapCountAndDelays()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "Printing-enduraPro")
        Using f As frmMain = MainFormJobTests.NewShownMainForm(dataPath)
            Dim app As New ECM_Application(Path.Combine(dataPath, "Pump." & ECM_Application.AppFileType))
            Dim mdl As ECM_Model = ECM_Objects.Globals.NewModel(UserMemory.ProductTypes.Endura_Pro, "")
            app.Models.Add(mdl)
            ' As the screen stores 3 taps of 1/2 HP, a Max. Off Delay of 480 s and tap 1 at 50 % with delays on 13 s (code 1), off 30 s (code 6).
            Dim ee As UserMemory = mdl.EE, tap1 As UserMemory.Tap = UserMemory.Tap.Tap1
            ee.Taps = 3 : ee.Horsepower = UserMemory.HP.Half_TwelveHundred : ee.MaxOffDelay = 64 : ee.Demand(tap1) = 128 : ee.OnDelay(tap1) = 1 : ee.OffDelay(tap1) = 6
            ee.ProgramExpectedVoltage(True, "") = "120 VAC"
            MainFormTests.Run(f, "OpenModel", app, mdl, False)
            RunAsAProgram()
            MainFormTests.Run(f, "mnuFilePrint_Click", f, EventArgs.Empty)
            Dim viewer As Control = ProgramTests.Ctl(Of Control)(f.MdiChildren.OfType(Of frmCrystalRptViewer)().Single(), "CrystalReportViewer1")
            Dim rpt = CType(CType(viewer, CrystalDecisions.Windows.Forms.CrystalReportViewer).ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Dim row As Data.DataRow = CType(rpt.DataSource, Data.DataSet).Tables("ConfigFields").Rows(0)
            Assert.Equal(New Object() {"3", "1/2 (Up to 1200 RPM)", "20.08", "13", "30"}, {row("txtTapCount"), row("txtHorsepower"), row("txtTorque1"), row("txtOnDelay1"), row("txtDelay1")})
            ' The viewer shows the data set's values.
            Using page As New Drawing.Printing.PrintDocument
                AddHandler page.PrintPage, Sub(s, e) MainFormTests.Run(viewer, "OnPaint", New PaintEventArgs(e.Graphics, e.PageBounds))
                Assert.Contains("120 VAC", PrintedText(AddressOf page.Print))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AnEnduraOneProgramPrintsTheInputTypeItsScreenChose()
        Dim dataPath As String = Path.Combine(Path.GetTempPath(), "Printing-enduraOne")
        Using f As frmMain = MainFormJobTests.NewShownMainForm(dataPath)
            Dim app As New ECM_Application(Path.Combine(dataPath, "Pump." & ECM_Application.AppFileType))
            app.Models.Add(ECM_Objects.Globals.NewModel(UserMemory.ProductTypes.EnduraOne, ""))
            MainFormTests.Run(f, "OpenModel", app, app.Models(0), False)
            ConfigurationTests.Find(Of ComboBox)(f.MdiChildren.Single(), "cboInputType").Text = "DC"
            RunAsAProgram()
            MainFormTests.Run(f, "mnuFilePrint_Click", f, EventArgs.Empty)
            Dim viewer = CType(ProgramTests.Ctl(Of Control)(f.MdiChildren.OfType(Of frmCrystalRptViewer)().Single(), "CrystalReportViewer1"), CrystalDecisions.Windows.Forms.CrystalReportViewer)
            Dim row As Data.DataRow = CType(CType(viewer.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource, Data.DataSet).Tables("ConfigFields").Rows(0)
            Assert.Equal(New Object() {"DC", "Tap 2 or 3"}, {row("txtInputType"), row("lblTap2")})
        End Using
    End Sub
End Class
