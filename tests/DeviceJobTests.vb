Imports System.Reflection
Imports System.Windows.Forms
Imports ECM_Toolbox

' Each test with a new device stand-in, which the serial library is pointed at (ComPortTests, DeviceJobTests), or one
' test's own in a Using block; disposing it closes the port and stops the stand-in.
Public Class DeviceStandInTest
    Implements IDisposable

    ''' <summary>
    ''' Tests write this device's image bytes and motor settings and read its speed and torque
    ''' directly, while the program under test reaches the same device through the server.
    ''' </summary>
    Friend ReadOnly m_Device As New EcmDevice.Device()
    ''' <summary>
    ''' Field initialisers run in declaration order, so m_Device already exists when the server is
    ''' built over it.
    ''' </summary>
    Private ReadOnly m_Server As New EcmDevice.Server(m_Device)

    Public Sub New()
        ECM_ComPort_IO_Lib.My.MySettings.Default.COMMADDRESS = "127.0.0.1:" & m_Server.Start(0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The port is closed before the server stops, so the library does not keep a connection to
        ' a server that is gone.
        ECM_ComPort_IO_Lib.CommManager.Close()
        m_Server.Stop()
    End Sub
End Class

' frmMain's device jobs against the device stand-in, behind the licence checks (see MainFormTests).
<Collection("EcmDevice")>
Public Class DeviceJobTests
    Inherits DeviceStandInTest

    ''' <summary>Runs the job, answering OK to each modal dialog (up to nine); returns the message boxes' texts.</summary>
    Friend Shared Function Answering(ByVal job As Action) As List(Of String)
        Dim messages As New List(Of String)
        Dim ok As Action(Of Form) = Sub(f)
                                        ' Each answered form is checked for a private msgbox_text
                                        ' field. Only forms that have one add a text, so other
                                        ' dialogs are answered but not reported.
                                        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        If text IsNot Nothing Then messages.Add(CStr(text.GetValue(f)))
                                        If TypeOf f Is PrintPreviewDialog Then
                                            ' The preview's own print button: the document to the printer.
                                            Dim doc As Drawing.Printing.PrintDocument = CType(f, PrintPreviewDialog).Document
                                            ' StandardPrintController prints without the status
                                            ' dialog of the default controller, so no further
                                            ' window opens while the job runs.
                                            doc.PrintController = New Drawing.Printing.StandardPrintController()
                                            doc.Print()
                                        End If
                                        f.DialogResult = DialogResult.OK
                                    End Sub
        ' The nine handlers stay in force only inside the Using block, which ends when the job
        ' returns.
        Using MainFormJobTests.Answer(Enumerable.Repeat(ok, 9).ToArray())
            job()
        End Using
        Return messages
    End Function

    <Fact>
    Public Sub TheFirmwareVersionsShownAreTheDevicesOwn()
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            Dim shown As List(Of String) = Answering(Sub()
                                                         ' Both handlers run inside one Answering call, so
                                                         ' their two message texts come back in the order
                                                         ' they were shown.
                                                         MainFormTests.Run(f, "mnuToolsGetPIMFirmwareRev_Click", f, EventArgs.Empty)
                                                         MainFormTests.Run(f, "mnuToolsGetMotorFirmwareRev_Click", f, EventArgs.Empty)
                                                     End Sub)
            Assert.Equal(2, shown.Count)
            ' Each message ends with a line break followed by the version the device reports.
            Assert.EndsWith(vbCrLf & "24", shown(0))
            Assert.EndsWith(vbCrLf & "ECM 2.05", shown(1))
        End Using
    End Sub

    <Fact>
    Public Sub ACommandsSentAndReceivedLinesAppearInTheSerialLog()
        MainFormTests.NewApp().License.InternalUse = True
        Using f As frmMain = MainFormTests.NewMainForm()
            Dim log As ComPortLogControl.ComPortLogControl = ProgramTests.Ctl(Of ComPortLogControl.ComPortLogControl)(Globals.IOLog, "txtLog")
            ' The log control inside the IOLog window is handed to the application, so the
            ' exchange below is written into it.
            Globals.App.LogControl = log
            MainFormTests.Run(f, "mnuViewSerialLog_Click", f, EventArgs.Empty)
            Assert.True(Globals.IOLog.Visible)
            Answering(Sub() MainFormTests.Run(f, "mnuToolsGetPIMFirmwareRev_Click", f, EventArgs.Empty))
            ' The log must show both directions of the exchange: the H command sent and the
            ' device's reply.
            Assert.Contains("Sent: H", log.Text)
            Assert.Contains("Received: H 01 18", log.Text)
            f.ShowHideSerialLog(True)
        End Using
    End Sub

    ''' <summary>The device holds an X13 motor's BlaKBox data, serial number 7QX41K2, group AB1234.</summary>
    Private Sub LoadBlackBox()
        Dim diag As ECM_Objects.SecondaryUserMemory = ECM_Objects.Globals.NewSecondaryMemory(ECM_Objects.UserMemory.ProductTypes.X13, ECM_Objects.SecondaryUserMemory.ReadType.Diagnostic)
        diag.LastDataPointSlot = 3
        diag.SerialNumberAsBase36 = "7QX41K2"
        diag.Group(0) = "AB1234"
        ' Slot s gets speed 1000 + 100 × s, so slots 0 to 3 hold 1000, 1100, 1200 and 1300.
        For slot As Integer = 0 To 3 : diag.SpeedLastDataPoint(slot) = 1000 + 100 * slot : Next
        ' Every byte up to UserMemoryBytesToReadWrite goes into the device, which then serves this
        ' image to the diagnostic read.
        For i As Integer = 0 To diag.UserMemoryBytesToReadWrite - 1
            m_Device.Image(i) = diag.ByteValueAt(i)
        Next
    End Sub

    <Fact>
    Public Sub TheDiagnosticReportPrintsTheMotorsData()
        LoadBlackBox()
        ' The control reads its report definition beside the program, here the test host.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rptDiagnostic.xml"), Path.Combine(Application.StartupPath, "rptDiagnostic.xml"), True)
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            f.Show()
            ' Assert.Empty on the returned texts means no message box with text appeared while the
            ' report opened.
            Assert.Empty(Answering(Sub() MainFormTests.Run(f, "mnuToolsViewDiagnosticReport_Click", f, EventArgs.Empty)))
            Dim report As frmDiagnosticReport = f.MdiChildren.OfType(Of frmDiagnosticReport)().Single()
            Assert.Equal("7QX41K2", ProgramTests.Ctl(Of TextBox)(ProgramTests.Ctl(Of Control)(report, "ucCtl_Diagnostic"), "txtSerialNumber").Text)
            ' Speed (Last Recorded) is the newest point, slot LastDataPointSlot 3; History 3 the oldest.
            Dim ld As C1.Win.C1FlexGrid.C1FlexGrid = ProgramTests.Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(ProgramTests.Ctl(Of Control)(report, "ucCtl_Diagnostic"), "gLD")
            ' Each speed_n name is looked up in column 2 of the gLD grid, and its value is read
            ' from column 1, searching from row 1. The expected order runs 1300 down to 1000,
            ' matching slots 3, 2, 1 and 0.
            Assert.Equal({"1300", "1200", "1100", "1000"}, {"speed_0", "speed_1", "speed_2", "speed_3"}.Select(Function(n) CStr(ld(Enumerable.Range(1, ld.Rows.Count - 1).Single(Function(r) CStr(ld(r, 2)) = n), 1))).ToArray())
            ' The print runs inside Answering, so the preview's print button is pressed, and
            ' PrintedText captures what went to the printer.
            Dim text As String = PrintingTests.PrintedText(Sub() Assert.Empty(Answering(Sub() MainFormTests.Run(f, "mnuFilePrint_Click", f, EventArgs.Empty))))
            Assert.Contains("BlaKBox Diagnostic", text)
            Assert.Contains("7QX41K2", text)
            Assert.Contains("AB1234", text)
            ' A customer's report shows and prints the motor's totals.
            Assert.Contains("Powered Time", text)
            Assert.Contains("Max Bus Voltage Seen", text)
        End Using
    End Sub

    <Fact>
    Public Sub TheEnduraControllerStartsAndStopsTheMotor()
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            Dim log As ComPortLogControl.ComPortLogControl = ProgramTests.Ctl(Of ComPortLogControl.ComPortLogControl)(Globals.IOLog, "txtLog")
            Globals.App.LogControl = log
            f.Show()
            Answering(Sub() MainFormTests.Run(f, "mnuToolsControlDiscX13_Click", f, EventArgs.Empty))
            ' The controller opens as the only frmMotorControlDiscX13 among the MDI children;
            ' Single throws if there is none or more than one.
            Dim ctl As frmMotorControlDiscX13 = f.MdiChildren.OfType(Of frmMotorControlDiscX13)().Single()
            Assert.True(ProgramTests.Ctl(Of RadioButton)(ctl, "rbCCW").Checked)
            ProgramTests.Ctl(Of TextBox)(ctl, "txtSignal").Text = "40"
            Assert.Empty(Answering(Sub() MainFormTests.Run(ctl, "btnSend_Click", ctl, EventArgs.Empty)))
            ' A speed above zero shows that the send started the motor in the device.
            Assert.True(m_Device.Speed() > 0)
            ' The set-rotation frame ("R", one byte) carries the direction ticked.
            Assert.Contains("Sent: 01 52 01 " & CInt(ECM_ComPort_IO_Lib.CommManager.RotDirs.CCW).ToString("X2"), log.Text)
            Assert.Empty(Answering(Sub() MainFormTests.Run(ctl, "btnStopMotor_Click", ctl, EventArgs.Empty)))
            Assert.Equal(0.0, m_Device.Speed())
        End Using
    End Sub

    <Fact>
    Public Sub TheEnduraControllerRefusesANegativeTorque()
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            Answering(Sub() MainFormTests.Run(f, "mnuToolsControlDiscX13_Click", f, EventArgs.Empty))
            Dim ctl As frmMotorControlDiscX13 = f.MdiChildren.OfType(Of frmMotorControlDiscX13)().Single()
            ProgramTests.Ctl(Of TextBox)(ctl, "txtSignal").Text = "-40"
            ' A negative signal must raise exactly one message box whose text begins as asserted,
            ' and neither the device nor the application flag may then show a running motor.
            Dim shown As List(Of String) = Answering(Sub() MainFormTests.Run(ctl, "btnSend_Click", ctl, EventArgs.Empty))
            Assert.StartsWith("The value entered cannot be", shown.Single())
            Assert.Equal(0.0, m_Device.Speed())
            Assert.False(Globals.App.MotorIsRunningInX13Controller)
        End Using
    End Sub

    <Fact>
    Public Sub ThePWMControllerRunsTheMotorAtTheDutyCycleSent()
        MainFormTests.NewApp("AllowPWMFunctions_142R", "AllowPWMFunctions_X13")
        ' The customer licence table is cleared, and InitializeLicenseOptions is run again after
        ' the form exists. The expected product list is CR142R and X13, the two options given to
        ' NewApp, in that order.
        Globals.dicCustomerLicense.Clear()
        Using f As frmMain = MainFormTests.NewMainForm()
            MainFormTests.Run(f, "InitializeLicenseOptions")
            f.Show()
            Answering(Sub() MainFormTests.Run(f, "mnuToolsControlPWM_Click", f, EventArgs.Empty))
            Dim ctl As frmMotorControlPWM = f.MdiChildren.OfType(Of frmMotorControlPWM)().Single()
            Assert.Equal({ECM_Objects.UserMemory.ProductTypes.CR142R, ECM_Objects.UserMemory.ProductTypes.X13}, ProgramTests.Ctl(Of ComboBox)(ctl, "cboMotorType").Items.Cast(Of ECM_Objects.UserMemory.ProductTypes)().ToArray())
            ProgramTests.Ctl(Of ZALVOLOR.Graphing.MotorPerformanceGraph)(ctl, "mtrperfgraph").Graph.Running = True
            ProgramTests.Ctl(Of TextBox)(ctl, "txtSignal").Text = "40"
            Assert.Empty(Answering(Sub() MainFormTests.Run(ctl, "btnSend_Click", ctl, EventArgs.Empty)))
            Dim speed As Label = ProgramTests.Ctl(Of Label)(ctl, "lblSpeed")
            Dim until As Date = Now.AddSeconds(10)
            ' The speed label changes later, so messages are pumped until it reads the expected
            ' text or ten seconds pass; the assertion then reports whatever text the label ended
            ' with.
            While speed.Text <> "Speed: 520 RPM" AndAlso Now < until
                Application.DoEvents()
            End While
            ' 40 % of the stand-in's 1300 rpm.
            Assert.Equal("Speed: 520 RPM", speed.Text)
            MainFormTests.Run(ctl, "btnStopMotor_Click", ctl, EventArgs.Empty)
            Assert.Equal(0.0, m_Device.Speed())
        End Using
    End Sub

    <Fact>
    Public Sub TheMyZoneControllersGraphShowsTheMotorsSpeed()
        MacroFormTests.InstallProtocols()
        ' As frmMain's start sets an empty macro folder: the controller reads it for each command it sends.
        ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder("GroupsAndMacros")
        MainFormTests.NewApp("AllowEVRALIXSpaFunctions")
        Using f As frmMain = MainFormTests.NewMainForm()
            f.Show()
            MainFormTests.Run(f, "mnuToolsControlEVRALIXSpa_Click", f, EventArgs.Empty)
            Dim ctl As frmMotorControlSPA = f.MdiChildren.OfType(Of frmMotorControlSPA)().Single()
            ' One motor is declared and the list refreshed before index 1 of cboMotorControl is
            ' chosen for the profile below.
            ProgramTests.Ctl(Of TextBox)(ctl, "txtAvailableMotors").Text = "1"
            MainFormTests.Run(ctl, "btnRefresh_Click", ctl, EventArgs.Empty)
            ProgramTests.Ctl(Of ComboBox)(ctl, "cboMotorControl").SelectedIndex = 1
            Dim graph As ZALVOLOR.Graphing.MotorPerformanceGraph = ProgramTests.Ctl(Of ZALVOLOR.Graphing.MotorPerformanceGraph)(ctl, "mtrperfgraph")
            graph.Graph.Running = True
            ProgramTests.Ctl(Of ComboBox)(ctl, "cboProfiles").SelectedItem = "Steady Flow"
            Dim until As Date = Now.AddSeconds(10)
            ' Messages are pumped until both the speed and torque lines are above zero, or until
            ' ten seconds pass.
            While Not (graph.GraphLineSpeed.Value > 0 AndAlso graph.GraphLineTorque.Value > 0) AndAlso Now < until
                Application.DoEvents()
            End While
            ' The polls of motor 1 reach its graph (the speed is rolled up from the motor's half-speed reading).
            Assert.True(graph.GraphLineSpeed.Value > 0)
            ' The torque line must equal the device's own TorquePercent, compared as a Single.
            Assert.Equal(CSng(m_Device.TorquePercent()), graph.GraphLineTorque.Value)
            MainFormTests.Run(ctl, "btnStopAllMotors_Click", ctl, EventArgs.Empty)
        End Using
    End Sub

    <Fact>
    Public Sub StoppingOneMyZoneMotorLeavesTheOtherMarkedRunning()
        ' Two motors are set on the device before the controller opens, so the refresh below can
        ' list both.
        m_Device.MotorCount = 2
        MacroFormTests.InstallProtocols()
        ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder("GroupsAndMacros")
        MainFormTests.NewApp("AllowEVRALIXSpaFunctions")
        Using f As frmMain = MainFormTests.NewMainForm()
            f.Show()
            MainFormTests.Run(f, "mnuToolsControlEVRALIXSpa_Click", f, EventArgs.Empty)
            Dim ctl As frmMotorControlSPA = f.MdiChildren.OfType(Of frmMotorControlSPA)().Single()
            ProgramTests.Ctl(Of TextBox)(ctl, "txtAvailableMotors").Text = "2"
            MainFormTests.Run(ctl, "btnRefresh_Click", ctl, EventArgs.Empty)
            Dim motor As ComboBox = ProgramTests.Ctl(Of ComboBox)(ctl, "cboMotorControl")
            ' Each motor is selected in turn and started with Steady Flow. Index 1 is then
            ' selected again and stopped alone.
            For Each index As Integer In {1, 2}
                motor.SelectedIndex = index
                ProgramTests.Ctl(Of ComboBox)(ctl, "cboProfiles").SelectedItem = "Steady Flow"
            Next
            motor.SelectedIndex = 1
            MainFormTests.Run(ctl, "btnStopMotor_Click", ctl, EventArgs.Empty)
            ' Motor 2 still runs, so the other tools must still find the motor busy.
            Assert.True(Globals.App.MotorIsRunningInEVRALIXSpaController)
            MainFormTests.Run(ctl, "btnStopAllMotors_Click", ctl, EventArgs.Empty)
        End Using
    End Sub

    ''' <summary>
    ''' Runs a macro job as the editor's Send hands it to MotorController (each command 0.15 s after the one before, an mdelay
    ''' its seconds), its commands taken from the shipped V2 and meta protocols; returns the statuses up to the stop after
    ''' "All commands sent.", or after the run's while, when one is given.
    ''' </summary>
    Private Shared Function RunMacroJob(ByVal commands() As (Name As String, Value As String), Optional ByVal running As Action(Of MotorController) = Nothing) As List(Of String)
        MacroFormTests.InstallProtocols()
        ECM_Toolbox.My.MySettings.Default.MACRO_DATA_FILE_PATH = ECM_Objects.Globals.InitFolder("GroupsAndMacros")
        MainFormTests.NewApp()
        ' Protocol macros are read from ECM_Objects.Globals.DocumentPath after InstallProtocols
        ' has run.
        Dim protocols As ZALVOLOR.MacroObjects.MacroCollection = New ZALVOLOR.MacroObjects.MacroFileManager With {.ProtocolFilesPath = ECM_Objects.Globals.DocumentPath}.GetMacros(ZALVOLOR.MacroObjects.MacroFileManager.MacroTypeOptions.Protocol)
        Dim job As New Queue
        For Each c In commands
            ' Each command is the first one with that name in the V2 or meta macro, taken through
            ' Clone before its first argument and delay are set. First throws if no such command
            ' exists.
            Dim cmd As ZALVOLOR.MacroObjects.Command = CType(protocols.Cast(Of ZALVOLOR.MacroObjects.Macro)().Where(Function(m) m.Name = "V2" OrElse m.Name = "meta").SelectMany(Function(m) m.Commands.Cast(Of ZALVOLOR.MacroObjects.Command)()).First(Function(x) x.Name = c.Name).Clone, ZALVOLOR.MacroObjects.Command)
            cmd.Arguments(0).Value = c.Value
            ' For mdelay, the value becomes its delay in seconds; every other command waits 0.15 s
            ' after sending.
            cmd.DelayAfterSend = If(c.Name = "mdelay", CDbl(c.Value), 0.15)
            job.Enqueue(cmd)
        Next
        Dim statuses As New List(Of String)
        ' done is set by the "All commands sent." status or by OnCompletion, whichever comes
        ' first.
        Dim done As New Threading.ManualResetEvent(False)
        Dim mc As New MotorController With {.MotorProductType = ECM_Objects.UserMemory.ProductTypes.X13, .LicenseIsForInternalUse = True}
        AddHandler mc.OnStatus, Sub(sender, status)
                                    ' Statuses arrive from the controller's thread, so each add
                                    ' and the final copy are taken under the same lock.
                                    SyncLock statuses
                                        statuses.Add(status)
                                    End SyncLock
                                    If status = "All commands sent." Then done.Set()
                                End Sub
        AddHandler mc.OnCompletion, Sub(sender) done.Set()
        mc.JobQueue = job
        ' IsRunning is set before StartThread; the wait after StopMotor below checks it to decide
        ' whether a run is still going.
        mc.IsRunning = True
        mc.StartThread()
        ' Without a running action, the wait lasts until the job signals, at most 20 seconds. With
        ' one, the action runs while the job is live and there is no wait.
        If running Is Nothing Then done.WaitOne(20000) Else running(mc)
        ' The event is reset so the next wait is for the stop's completion and not for the earlier
        ' signal.
        done.Reset()
        mc.StopMotor = True
        If mc.IsRunning Then done.WaitOne(20000)
        SyncLock statuses
            ' A copy is returned, so statuses added later by the thread cannot change the caller's
            ' list.
            Return statuses.ToList()
        End SyncLock
    End Function

    <Fact>
    Public Sub AMacroRepeatedOnceSendsItsCommandsTwice()
        Dim statuses As List(Of String) = RunMacroJob({("SetTorque", "400"), ("mrepeat", "1"), ("SetTorque", "600")})
        ' mrepeat 1 runs the commands before it once more, so 400 is sent twice and 600 follows
        ' once.
        Assert.Equal({"SetTorque 400 sent.", "SetTorque 400 sent.", "SetTorque 600 sent."}, statuses.Where(Function(s) s.StartsWith("SetTorque")).ToArray())
    End Sub

    <Fact>
    Public Sub ARepeatOverAnEarlierRepeatRunsItsOwnCount()
        Dim statuses As List(Of String) = RunMacroJob({("SetTorque", "400"), ("mrepeat", "1"), ("SetTorque", "600"), ("mrepeat", "2")})
        ' 400 400 600 once, then twice more, each pass with the earlier repeat in it.
        Assert.Equal(Enumerable.Repeat({"SetTorque 400 sent.", "SetTorque 400 sent.", "SetTorque 600 sent."}, 3).SelectMany(Function(x) x).ToArray(), statuses.Where(Function(s) s.StartsWith("SetTorque")).ToArray())
    End Sub

    <Fact>
    Public Sub AnEndlessRepeatQueuesOnlyItsNextPassWhileItRuns()
        Dim waiting As Integer
        Dim statuses As List(Of String) = RunMacroJob({("SetTorque", "400"), ("mrepeat", "0")},
                                                      Sub(mc)
                                                          Threading.Thread.Sleep(2000)
                                                          ' tmpQ is private and is read through reflection
                                                          ' after two seconds of running; its count is the
                                                          ' number of commands waiting in that queue.
                                                          waiting = CType(GetType(MotorController).GetField("tmpQ", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mc), Queue).Count
                                                      End Sub)
        ' Sent over and over until stopped, with no more than the next pass waiting in memory.
        Assert.True(statuses.Where(Function(s) s.StartsWith("SetTorque")).Count() > 3)
        Assert.InRange(waiting, 0, 2)
    End Sub

    <Fact>
    Public Sub StoppingTheThreadDuringADelayEndsTheRunPromptly()
        Dim took As TimeSpan
        Dim statuses As List(Of String) = RunMacroJob({("SetTorque", "400"), ("mdelay", "60"), ("SetTorque", "600")},
                                                      Sub(mc)
                                                          ' After 1.5 s the job is inside the 60 s delay that
                                                          ' follows SetTorque 400. StopThread must return
                                                          ' within 5 s, and SetTorque 600 must never be sent.
                                                          Threading.Thread.Sleep(1500)
                                                          Dim watch As Stopwatch = Stopwatch.StartNew()
                                                          mc.StopThread()
                                                          took = watch.Elapsed
                                                      End Sub)
        Assert.InRange(took.TotalSeconds, 0, 5)
        Assert.Contains("SetTorque 400 sent.", statuses)
        Assert.DoesNotContain("SetTorque 600 sent.", statuses)
    End Sub

    <Fact>
    Public Sub AUVMotorPolledForTorqueReportsItsTorque()
        ' A control revision polled one value at a time.
        m_Device.PutWord(EcmDevice.Device.RevisionOffset, &H30)
        m_Device.Motor(1, CByte(AscW("G"c)), {})
        Dim statuses As List(Of String) = RunMacroJob({("SetTorque", "400")},
                                                      Sub(mc)
                                                          ' The product type and polling are switched while
                                                          ' the job runs; with ReportPollingStatusMessages on,
                                                          ' the torque reading comes back as a status.
                                                          mc.MotorProductType = ECM_Objects.UserMemory.ProductTypes.UV
                                                          mc.PollOrder = {"torque"}
                                                          mc.ReportPollingStatusMessages = True
                                                          mc.EnablePolling = True
                                                          Threading.Thread.Sleep(2000)
                                                      End Sub)
        Assert.Contains("Torque is 40.0%", statuses)
    End Sub

    <Fact>
    Public Sub TheDevelopmentUnitIsOfferedTheLicensedProducts()
        MainFormTests.NewApp("AllowVirtualDevelopmentFunctions_142R", "AllowVirtualDevelopmentFunctions_X13")
        Globals.dicCustomerLicense.Clear()
        Using f As frmMain = MainFormTests.NewMainForm()
            MainFormTests.Run(f, "InitializeLicenseOptions")
            Dim allowed As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean) = Globals.GetAllowVirtualDevUnit()
            ' Only the keys marked True count, and they must be CR142R and X13 in that order.
            Assert.Equal({ECM_Objects.UserMemory.ProductTypes.CR142R, ECM_Objects.UserMemory.ProductTypes.X13}, allowed.Keys.Where(Function(k) allowed(k)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TheEnduraControllerStartsNothingWithoutAMotor()
        m_Device.MotorPresent = False
        MainFormTests.NewApp()
        Using f As frmMain = MainFormTests.NewMainForm()
            Answering(Sub() MainFormTests.Run(f, "mnuToolsControlDiscX13_Click", f, EventArgs.Empty))
            Dim ctl As frmMotorControlDiscX13 = f.MdiChildren.OfType(Of frmMotorControlDiscX13)().Single()
            ProgramTests.Ctl(Of TextBox)(ctl, "txtSignal").Text = "40"
            Dim shown As List(Of String) = Answering(Sub() MainFormTests.Run(ctl, "btnSend_Click", ctl, EventArgs.Empty))
            Assert.StartsWith("Either there isn't a motor connected", shown.Single())
            ' With no motor present, the send must raise the not-connected message once and leave
            ' the X13 running flag off.
            Assert.False(Globals.App.MotorIsRunningInX13Controller)
        End Using
    End Sub

End Class
