Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports ECM_Toolbox
Imports ECMToolbox.Tests.MainFormTests
Imports ECMToolbox.Tests.ProgramTests

' The airflow characterization session as frmMain opens it (File ▸ Airflow), behind the licence checks.
<Collection("EcmDevice")>
Public Class AirflowFormTests
    ''' <summary>The main window shown with the airflow licence flags, and a new session opened by File ▸ Airflow ▸ New.</summary>
    Friend Shared Function NewSession(ByVal name As String, ParamArray flags() As String) As frmMain
        ' Both base airflow licence flags are always set, and the test's own flags are appended
        ' after them.
        NewApp({"AllowAirflowFunctions", "AllowAirflowFunctions_DEC_Star"}.Concat(flags).ToArray())
        Dim f As frmMain = NewMainForm()
        f.Size = New Drawing.Size(1600, 1200)
        ' The report definition and the motor image are read beside the program (the test host's folder).
        For Each file As String In {"rptSession.xml", Path.Combine("graphics", "Motor.png")}
            ' The copy is made with overwrite on, so a later test in the same run does not fail on
            ' a file already there.
            IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file), Path.Combine(Application.StartupPath, file), True)
        Next
        f.MotorTypeDictionary = New ECM_Objects.MotorProductTypes()
        f.MotorTypeDictionary.Load("MotorTypeList.xml")
        ' Each session gets a new folder under the temporary path, named by a new GUID. The open
        ' list later holds only what this test saved, so index 0 is its own session.
        Globals.Settings.AIRFLOW_DATA_FILE_PATH = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "AirflowFormTests", Guid.NewGuid().ToString())).FullName
        f.Show()
        ' File ▸ Airflow ▸ New runs with the main form as sender and leaves the new session as the
        ' active MDI child.
        Run(f, "mnuFileAirflowNew_Click", f, EventArgs.Empty)
        Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
        Ctl(Of TextBox)(af, "txtName").Text = name
        ' Setting Text raises no validation without a focus change, so the Validated handler is
        ' run directly to take the name into the session.
        Run(af, "txtName_Validated", af, EventArgs.Empty)
        Return f
    End Function

    ''' <summary>A DEC Star, a 5.0 ("stdX13 5 0", ECMtr's voltages and horsepower) or a 3.0 ("stdX13 3 0", ECM3's, with version 1 only) session's nameplate voltage, horsepower and algorithm version come back as chosen; it saves again (a refusal's box is answered, so the save fails instead of hanging).</summary>
    <Theory>
    <InlineData("DEC Star", "277", "3/4", "2", "AllowCCFM2_DEC_Star")>
    <InlineData("stdX13 5 0", "240", "1/2", "2", "AllowAirflowFunctions_5_0", "AllowCCFM2_5_0")>
    <InlineData("stdX13 3 0", "240", "1/2 (Up to 1200 RPM)", "1", "AllowAirflowFunctions_3_0")>
    Public Sub ASessionIsSavedAndOpenedAgainWithItsNameplate(ByVal product As String, ByVal voltage As String, ByVal horsepower As String, ByVal version As String, ByVal ParamArray flags() As String)
        Using f As frmMain = NewSession("Blower 7", flags)
            Dim names As String() = {"cboMotorProductType", "cboNameplateVoltage", "cboHorsepower", "cboAlgoVer"}
            Dim chosen As String() = {product, voltage, horsepower, version}
            ' The four combo boxes get the product, voltage, horsepower and algorithm version, in
            ' that order.
            For i As Integer = 0 To 3
                Ctl(Of ComboBox)(CType(f.ActiveMdiChild, frmAirflowCalc), names(i)).SelectedItem = chosen(i)
            Next
            ' Any box the save raises is answered OK while this block lasts.
            Using MainFormJobTests.Answer(Sub(d) d.DialogResult = DialogResult.OK)
                Run(f, "mnuFileAirflowSave_Click", f, EventArgs.Empty)
            End Using
            ' The file is named after the session with the .ECM_AFSession extension, in the folder
            ' made by NewSession.
            Assert.True(File.Exists(Path.Combine(Globals.Settings.AIRFLOW_DATA_FILE_PATH, "Blower 7.ECM_AFSession")))
            Using MainFormJobTests.Answer(Sub(d)
                                              ' The open dialog lists this test's folder, where
                                              ' the only session is the one just saved.
                                              Ctl(Of ListBox)(d, "lstSessions").SelectedIndex = 0
                                              Ctl(Of Button)(d, "cmdOk").PerformClick()
                                          End Sub)
                Run(f, "mnuFileAirflowOpen_Click", f, EventArgs.Empty)
            End Using
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            ' The saved session stays open, and the one read back is a second MDI child, now the
            ' active one.
            Assert.Equal(2, f.MdiChildren.Length)
            Assert.Equal("Blower 7", af.Session.Info.Name)
            ' The reopened combos must show the same four texts, in the same order as chosen.
            Assert.Equal(chosen, names.Select(Function(c) Ctl(Of ComboBox)(af, c).Text).ToArray())
            Using MainFormJobTests.Answer(Sub(d) d.DialogResult = DialogResult.OK)
                ' The reopened session must save again to the same folder.
                Assert.True(af.Save(Globals.Settings.AIRFLOW_DATA_FILE_PATH))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AnInvalidMaximumAirflowIsRefused()
        Using f As frmMain = NewSession("Blower 8")
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            Dim txt As TextBox = Ctl(Of TextBox)(af, "txtMaxAirflow")
            Dim e As New CancelEventArgs()
            ' At 40000 cfm, validation cancels and the error provider shows the message; at 1200,
            ' validation passes and the message is cleared.
            txt.Text = "40000"
            Run(af, "txtMaxAirflow_Validating", txt, e)
            Assert.True(e.Cancel)
            Assert.Equal("The Max Airflow value is invalid.  Please provide a valid value.", Ctl(Of ErrorProvider)(af, "ErrorProvider1").GetError(txt))
            ' A fresh argument is needed, since the previous one still has Cancel set.
            e = New CancelEventArgs()
            txt.Text = "1200"
            Run(af, "txtMaxAirflow_Validating", txt, e)
            Assert.False(e.Cancel)
            Assert.Equal("", Ctl(Of ErrorProvider)(af, "ErrorProvider1").GetError(txt))
        End Using
    End Sub

    ''' <summary>Version 2 constants typed beyond what the motor holds are refused before they become active (and go to the motor).</summary>
    <Fact>
    Public Sub InvalidCalculatedConstantsAreNotMadeActive()
        Using f As frmMain = NewSession("Blower 14", "AllowCCFM2_DEC_Star")
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            Ctl(Of ComboBox)(af, "cboMotorProductType").SelectedItem = "DEC Star"
            Ctl(Of ComboBox)(af, "cboAlgoVer").SelectedItem = "2"
            Ctl(Of TextBox)(af, "txtMaxAirflow").Text = "1200"
            ' An A0 of 1E10 is beyond what the motor holds for version 2.
            Ctl(Of Controls_Configuration.A_Constants_CCFM2)(af, "CalcConstants2").ConstantA0 = 10000000000.0
            Dim asked As New List(Of String)
            ' Every box shown is recorded by its title and answered No.
            MainFormJobTests.Answer(Sub(d)
                                        asked.Add(d.Text)
                                        d.DialogResult = DialogResult.No
                                    End Sub)
            Run(af, "cmdCopyToActive_Click", af, EventArgs.Empty)
            ' Exactly one box, the active constants error, is shown.
            Assert.Equal({"Active Constants Error"}, asked.ToArray())
            ' No new step is made, unlike the accepted copy in the fit test, which leaves two.
            Assert.Equal(1, af.Session.SessionSteps.Count)
        End Using
    End Sub

    ''' <summary>A point whose weight cell is left empty is weighted Normal, also below a point weighted High.</summary>
    <Fact>
    Public Sub APointWithoutAWeightIsNormal()
        Using f As frmMain = NewSession("Blower 15")
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(af, "grdECMData")
            ' Row 1 is the first data row, with speed in column 7 and weight in column 9. Row 1
            ' gets High, and row 2 a speed with an empty weight cell.
            grid(1, 7) = "1000" : grid(1, 9) = "High"
            grid(2, 7) = "1100"
            ' Grid rows are read into OriginalPoints in order, row 1 as point 0 and row 2 as point
            ' 1.
            Run(af, "SaveDataToObjModel")
            Assert.Equal(ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.High, af.Session.CurrentSessionStep.OriginalPoints(0).Weight)
            Assert.Equal(ECM_Objects.ZALVOLOR.Airflow.Point.WeightOptions.Normal, af.Session.CurrentSessionStep.OriginalPoints(1).Weight)
        End Using
    End Sub

    <Fact>
    Public Sub TheGridShowsATypedPoint()
        Using f As frmMain = NewSession("Blower 10")
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(CType(f.ActiveMdiChild, frmAirflowCalc), "grdECMData")
            grid(1, 7) = "1000"
            ' This is the display rectangle of the cell just typed in.
            Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(7, 1, False)
            Using bmp As New Drawing.Bitmap(grid.Width, grid.Height)
                grid.DrawToBitmap(bmp, New Drawing.Rectangle(Drawing.Point.Empty, grid.Size))
                Dim ink As Integer = 0
                ' Pixels darker than half brightness are counted inside the cell, two pixels in
                ' from each edge so the grid lines are left out; more than ten means text was
                ' drawn.
                For x As Integer = cell.Left + 2 To cell.Right - 2
                    For y As Integer = cell.Top + 2 To cell.Bottom - 2
                        If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then ink += 1
                    Next
                Next
                Assert.True(ink > 10, "no text drawn in the speed cell")
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ASessionPrintsWithItsPoints()
        Using f As frmMain = NewSession("Blower 9")
            ' A captured point (speed 1234 rpm, 567 W) as the capture leaves it in the grid and the session.
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(af, "grdECMData")
            ' Row 1 gets 0.3 and 50 in columns 3 and 4, speed 1234 in column 7 and 567 watts in
            ' column 8, and is then read into the session.
            grid(1, 3) = "0.3" : grid(1, 4) = "50" : grid(1, 7) = "1234" : grid(1, 8) = "567"
            Run(af, "SaveDataToObjModel")
            Dim text As String = PrintingTests.PrintedText(
                Sub()
                    ' The print command shows a modal preview, so a 200 ms timer, ticking on the
                    ' preview's message loop, finds the preview and prints it. The timer stops at
                    ' the first preview found, so the document prints once.
                    Dim t As New Timer With {.Interval = 200}
                    AddHandler t.Tick, Sub()
                                           For Each preview As PrintPreviewDialog In Application.OpenForms.OfType(Of PrintPreviewDialog)().ToList()
                                               t.Stop()
                                               ' As the preview's print button: its document to the printer (Mono's preview leaves its own controller set).
                                               preview.Document.PrintController = New Drawing.Printing.StandardPrintController()
                                               ' Printing and then closing the preview lets
                                               ' mnuFilePrint_Click return inside PrintedText.
                                               preview.Document.Print()
                                               preview.Close()
                                           Next
                                       End Sub
                    t.Start()
                    Run(f, "mnuFilePrint_Click", f, EventArgs.Empty)
                End Sub)
            Assert.Contains("Blower 9", text)
            ' The column titles and both values of the typed point must appear in the printed
            ' text.
            For Each printed As String In {"Static", "Speed", "Watts", "1234", "567"}
                Assert.Contains(printed, text)
            Next
        End Using
    End Sub

    ''' <summary>A DEC Star session (cutback slope 0.30 %) run against the device stand-in holding a DEC Star image.</summary>
    Private Shared Sub WithDecStarMotor(ByVal name As String, ByVal job As Action(Of frmAirflowCalc, EcmDevice.Device))
        Using stand As New DeviceStandInTest()
            ' The test device's memory reports a DEC Star product type at its product type offset,
            ' matching the product chosen in the session.
            stand.m_Device.PutWord(EcmDevice.Device.ProductTypeOffset, ECM_Objects.UserMemory.ProductTypes.DECStar)
            Using f As frmMain = NewSession(name)
                Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
                Ctl(Of ComboBox)(af, "cboMotorProductType").SelectedItem = "DEC Star"
                Ctl(Of ComboBox)(af, "cboCutbackSlope").SelectedIndex = 5 ' 0.30%
                job(af, stand.m_Device)
            End Using
        End Using
    End Sub

    ''' <summary>What the device stand-in was told last (m_Mode, m_TorqueTenths).</summary>
    Private Shared Function DeviceState(ByVal dev As EcmDevice.Device, ByVal field As String) As Object
        ' This reads a private instance field of the device by name through reflection.
        Return GetType(EcmDevice.Device).GetField(field, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dev)
    End Function

    ''' <summary>A DEC Star session's motor started against the device stand-in: the chosen slope and, in the pre-airflow step, a torque demand.</summary>
    <Fact>
    Public Sub TheMotorStartsAtTheChosenSlopeWithATorqueDemand()
        WithDecStarMotor("Blower 10",
            Sub(af, dev)
                ' The IO log's txtLog becomes the app's log control, so the frames sent while
                ' starting appear in its text.
                Dim log As ComPortLogControl.ComPortLogControl = Ctl(Of ComPortLogControl.ComPortLogControl)(Globals.IOLog, "txtLog")
                Globals.App.LogControl = log
                ' One point at 50 % torque, put into the grid by UpdateUI, is the demand used when
                ' the motor starts.
                af.Session.CurrentSessionStep.OriginalPoints.Add(New ECM_Objects.ZALVOLOR.Airflow.Point With {.TorquePercent = 50})
                Run(af, "UpdateUI")
                Assert.Empty(DeviceJobTests.Answering(Sub() Run(af, "cmdStartStop_Click", af, EventArgs.Empty)))
                ' The device was put in torque mode, 'T'.
                Assert.Equal("T"c, DeviceState(dev, "m_Mode"))
                Assert.Equal(500, DeviceState(dev, "m_TorqueTenths")) ' the grid's 50 %
                ' The V2 cutback-slope frame (command 50h, one byte) carries the slope chosen.
                Assert.Contains("Sent: 61 09 02 00 50 " & CInt(ECM_ComPort_IO_Lib.UserVariable.PercentCutBackSlope._CutBackSlope_004_003ms1).ToString("X2"), log.Text)
                ' The picture box has an image after the start.
                Assert.NotNull(Ctl(Of PictureBox)(af, "PictureBox1").Image)
                Run(af, "StopMotor")
            End Sub)
    End Sub

    ''' <summary>A CCFM step whose target airflow is typed with a fraction starts the motor in airflow mode.</summary>
    <Fact>
    Public Sub AFractionalTargetAirflowStartsTheMotor()
        WithDecStarMotor("Blower 16",
            Sub(af, dev)
                ' A CCFM step with a maximum airflow of 1200 and nonzero constants is set up, so
                ' the motor can be started in airflow mode.
                af.Session.CurrentSessionStep.OriginalPoints.Add(New ECM_Objects.ZALVOLOR.Airflow.Point With {.ObjectiveAirflow = 600})
                af.Session.CurrentSessionStep.OperatingMode = ECM_Objects.ZALVOLOR.Airflow.SessionStep.OperatingModeOptions.CCFM
                af.Session.CurrentSessionStep.MaxAirFlow = 1200
                af.Session.CurrentSessionStep.OriginalConstants = New ECM_Objects.ZALVOLOR.Airflow.AirflowConstants With {.A1 = 1.2, .A2 = 0.3, .A3 = 0.0002, .A4 = 1}
                Run(af, "UpdateUI")
                Ctl(Of TextBox)(af, "txtMaxAirflow").Text = "1200"
                ' Column 5 of row 1 holds the target airflow, here typed with a fraction.
                Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(af, "grdECMData")(1, 5) = "600.5"
                Assert.Empty(DeviceJobTests.Answering(Sub() Run(af, "cmdStartStop_Click", af, EventArgs.Empty)))
                ' The device runs in airflow mode, 'A', with a whole-number demand of 600 for the
                ' typed 600.5.
                Assert.Equal("A"c, DeviceState(dev, "m_Mode"))
                Assert.Equal(600, DeviceState(dev, "m_Airflow"))
                Run(af, "StopMotor")
            End Sub)
    End Sub

    ''' <summary>Points as the torque step measures them: torque in percent, speed, and an airflow within 2 % of A1..A4 = 1.2, 0.3, 2E-4, 1.</summary>
    Private Shared Sub AddPoints(ByVal af As frmAirflowCalc)
        For t As Integer = 10 To 90 Step 10
            ' Speed rises with the square root of torque: t = 10 gives round(1300 × 0.316) = 411,
            ' and t = 90 gives 1233.
            Dim s As Double = Math.Round(1300 * Math.Sqrt(t / 100))
            ' Torque percent is scaled to 0..65535 by 655.35, and the result back to cfm by 2500 /
            ' 65535. Points at multiples of 20 get +2 % and the others −2 %. For t = 10: 0.3 × 411
            ' + 0.0002 × 411 × 6553.5^1.2 is about 3247; times 2500 / 65535 that is about 123.9,
            ' and times 0.98 it rounds to 121.
            Dim cfm As Double = Math.Round((0.3 * s + 0.0002 * s * (t * 655.35) ^ 1.2) / 65535 * 2500 * If(t Mod 20 = 0, 1.02, 0.98))
            af.Session.CurrentSessionStep.OriginalPoints.Add(New ECM_Objects.ZALVOLOR.Airflow.Point With {.TorquePercent = t, .Speed = s, .ActualAirflow = cfm, .ObjectiveAirflow = cfm})
        Next
        ' The maximum airflow matches the 2500 used to scale the airflows.
        af.Session.CurrentSessionStep.MaxAirFlow = 2500
        Run(af, "UpdateUI")
    End Sub

    <Fact>
    Public Sub TheGraphsTorqueAxisFitsThePoints()
        Using f As frmMain = NewSession("Blower 12")
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            AddPoints(af)
            Dim graph As ZALVOLOR.Graphing.AirflowGraph = Ctl(Of ZALVOLOR.Graphing.AirflowGraph)(af, "afgraph")
            ' Torques run to 90 %, so the torque axis must end between 90 and 100.
            Assert.InRange(graph.XAxis.Maximum, 90, 100)
            Assert.Equal("Torque(%)", graph.XAxis.Label)
        End Using
    End Sub

    ''' <summary>The torque step's fit accepted: a new airflow step whose constants the motor keeps and runs by.</summary>
    <Fact>
    Public Sub TheFittedConstantsAreAcceptedAndWrittenToTheMotor()
        WithDecStarMotor("Blower 13",
            Sub(af, dev)
                AddPoints(af)
                ' The motor is started and stopped with the points in the grid before the fit.
                Assert.Empty(DeviceJobTests.Answering(Sub() Run(af, "cmdStartStop_Click", af, EventArgs.Empty)))
                Run(af, "StopMotor")
                ' The auto-fit fills the CalcConstants control with A1 to A4.
                Run(af, "cmdAutoFit_Click", af, EventArgs.Empty)
                Dim calc As Controls_Configuration.A_Constants = Ctl(Of Controls_Configuration.A_Constants)(af, "CalcConstants")
                Dim a() As Double = {calc.ConstantA1, calc.ConstantA2, calc.ConstantA3, calc.ConstantA4}
                ' The points lie within 2 % of A1..A4 = 1.2, 0.3, 2E-4 and 1, so each fitted
                ' constant need only land in a wide range around its value.
                Assert.InRange(a(0), 1, 2) : Assert.InRange(a(1), 0, 1) : Assert.InRange(a(2), 0.000000000234, 0.001) : Assert.InRange(a(3), 0, 2)
                ' The first box is answered Yes and the second OK. The returned timer is stopped
                ' once the copy is done, so it answers no later box.
                Dim t As Timer = MainFormJobTests.Answer(Sub(dlg) dlg.DialogResult = DialogResult.Yes, Sub(dlg) dlg.DialogResult = DialogResult.OK)
                Run(af, "cmdCopyToActive_Click", af, EventArgs.Empty)
                t.Stop()
                ' Accepting adds a new airflow step after the torque step.
                Assert.Equal(2, af.Session.SessionSteps.Count)
                ' The V2 packet carries A1, A2 and A4 in 1/255 steps and A3 as a power of two.
                For i As Integer = 0 To 3
                    ' Each constant read back from the device must be within 1 % plus 0.008. This
                    ' allows for the 1/255 steps and the power-of-two form of the packet.
                    Assert.InRange(dev.Constants(i), a(i) * 0.99 - 0.008, a(i) * 1.01 + 0.008)
                Next
                ' After the write, the motor runs in airflow mode.
                Assert.Equal("A"c, DeviceState(dev, "m_Mode"))
                Run(af, "TimerStopMotor") ' the polling the write restarted, stopped with the motor
            End Sub)
    End Sub

    <Fact>
    Public Sub AnAirflowKeepsItsValueThroughTheGridAndBack()
        Using f As frmMain = NewSession("Blower 11")
            Dim af As frmAirflowCalc = CType(f.ActiveMdiChild, frmAirflowCalc)
            ' A point of 484 cfm at 900 rpm goes through two rounds of grid display and read-back
            ' and must come back to six decimals.
            af.Session.CurrentSessionStep.OriginalPoints.Add(New ECM_Objects.ZALVOLOR.Airflow.Point With {.ActualAirflow = 484, .ObjectiveAirflow = 484, .Speed = 900})
            For i As Integer = 1 To 2
                Run(af, "UpdateUI")
                Run(af, "SaveDataToObjModel")
            Next
            Assert.Equal(484, af.Session.CurrentSessionStep.OriginalPoints(0).ActualAirflow, 6)
            Assert.Equal(484, af.Session.CurrentSessionStep.OriginalPoints(0).ObjectiveAirflow, 6)
        End Using
    End Sub
End Class
