Imports System.Windows.Forms
Imports Controls_Configuration
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib

Public Class ConfigurationTests

    ''' <summary>The program's settings as ECMApplication reads them; the port is never opened here.</summary>
    Private Class TestSettings
        Inherits System.Configuration.ApplicationSettingsBase
        ''' <summary>
        ''' With this attribute pair, ApplicationSettingsBase answers "1" for COMMPORT when nothing
        ''' has been stored, so the setting can be read without any saved user value.
        ''' </summary>
        <System.Configuration.UserScopedSetting(), System.Configuration.DefaultSettingValue("1")>
        Public Property COMMPORT As Integer
            Get
                ' The base indexer returns Object, and CInt turns it back into the Integer the
                ' property declares; the indexer throws if the name does not match a declared
                ' setting.
                Return CInt(Me("COMMPORT"))
            End Get
            Set(value As Integer)
                Me("COMMPORT") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Builds whatever configuration control the factory picks for a product type. The settings
    ''' object is replaced before the ECMApplication is built. The product type is written into the
    ''' image before the call because the factory receives only the image, a new application and
    ''' Nothing.
    ''' </summary>
    Private Shared Function Screen(ee As UserMemory, pt As UserMemory.ProductTypes) As CustomerConfigurationBase
        ECM_Toolbox_Application.ECMApplication.Settings = New TestSettings()
        ee.MotorProductType = pt
        Return CustomerConfigurationBase.CreateConfigurationControl(ee, New ECM_Toolbox_Application.ECMApplication(), Nothing)
    End Function

    <Fact>
    Public Sub TheFactoryBuildsTheX13ScreenThatWritesTheRotationToEveryTap()
        Dim ee As New UserMemoryX13("")
        ' Only tap SpeedSet1 is set to CW before loading, and the combo shows that tap's rotation.
        ' After one edit, taps SpeedSet1, SpeedSet3 and SpeedSet5 must all read CCW, so the
        ' screen's one rotation choice is written to each of these taps.
        ee.Rotation(UserMemory.Tap.SpeedSet1) = UserMemory.Rotation_Direction.CW
        Using ctl = Screen(ee, UserMemory.ProductTypes.Explorer_i13)
            Assert.IsType(Of Customer_Configuration_X13)(ctl)
            Dim rot = Find(Of ComboBox)(ctl, "cboRotDir")
            Assert.Equal("CW", rot.Text)
            ' Setting Text on a control that was never shown is enough here. The image is checked
            ' right after, with no focus or leave step in between.
            rot.Text = "CCW"
            For Each tap In {UserMemory.Tap.SpeedSet1, UserMemory.Tap.SpeedSet3, UserMemory.Tap.SpeedSet5}
                Assert.Equal(UserMemory.Rotation_Direction.CCW, ee.Rotation(tap))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheFactoryBuildsTheCR59IceScreenThatWritesTheHorsepower()
        Dim ee As New UserMemoryCR59ICE("")
        ee.Horsepower = UserMemory.HP.UnavHP10
        Using ctl = Screen(ee, UserMemory.ProductTypes.CR59_ICE)
            ' By these assertions UnavHP10 is shown as "1/10" and the "1/15" entry maps to
            ' CR34_0_045, so the combo texts and the enum names do not line up by name.
            Dim hp = Find(Of ComboBox)(ctl, "cboHP")
            Assert.Equal("1/10", hp.Text)
            hp.Text = "1/15"
            Assert.Equal(UserMemory.HP.CR34_0_045, ee.Horsepower)
        End Using
    End Sub

    <Fact>
    Public Sub TheSpaScreenKeepsTheHorsepowerOfTheImageItLoads()
        Dim ee As New UserMemorySpa("")
        ee.Horsepower = UserMemory.HP.HALF_G_B
        ' The GUID is read before the screen exists. The two checks after construction show that
        ' loading the image into this screen changes neither its horsepower nor its GUID_ee.
        Dim id As Guid = ee.GUID_ee
        Using ctl = Screen(ee, UserMemory.ProductTypes.SPa)
            Assert.Equal(UserMemory.HP.HALF_G_B, ee.Horsepower)
            Assert.Equal(id, ee.GUID_ee)
        End Using
    End Sub

    <Fact>
    Public Sub TheCR59IceTap2RotationChosenInTheGridIsStored()
        ' Every test here that builds a frmEditor calls MainFormTests.NewApp before it.
        MainFormTests.NewApp()
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.CR59_ICE)
            f.Show()
            ' The fixed row and column indexes used below assume this mode and two taps.
            Find(Of ComboBox)(f, "cboMode").Text = "Discrete Speeds"
            Find(Of ComboBox)(f, "cboNumTaps").Text = "2"
            ' The user picks CW in the Rot. Dir. cell of the Tap 2 column and leaves it.
            Dim grid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(f, "tapsgrid")
            Dim view As DataGridView = grid
            ' Per the comment above, row 3, column 3 is the Tap 2 rotation cell; BeginEdit(True)
            ' opens its editor, which the cast below requires to be a ComboBox.
            view.CurrentCell = view.Rows(3).Cells(3)
            view.BeginEdit(True)
            DirectCast(grid.Editor, ComboBox).SelectedItem = "CW"
            ' Moving the focus away and pumping messages lets the grid end the edit before the
            ' image is read; CType(2, Tap) names the second tap.
            Find(Of ComboBox)(f, "cboNumTaps").Focus()
            Application.DoEvents()
            Assert.Equal(UserMemory.Rotation_Direction.CW, f.Model.EE.Rotation(CType(2, UserMemory.Tap)))
        End Using
    End Sub

    ''' <summary>
    ''' Controls.Find with True searches all descendants, and the first match is taken. A missing
    ''' name throws IndexOutOfRangeException, and a control of another type throws
    ''' InvalidCastException, so a renamed control fails the test at once.
    ''' </summary>
    Friend Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        Return DirectCast(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Types into a control of a shown form as a user does: it takes the focus, gets the text, and the focus leaves it.</summary>
    Private Shared Sub TypeInto(ctl As Control, text As String, leaveTo As Control)
        ' Control.Focus has no effect on a control that is not visible, which is why the tests
        ' that call this put their panel on a shown Form. DoEvents after each focus change lets
        ' the focus events run, so the text is set while the control has the focus and is handled
        ' again when the focus leaves.
        ctl.Focus()
        Application.DoEvents()
        ctl.Text = text
        leaveTo.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>The program's editor again, on the program as it comes back from its saved application file.</summary>
    Private Shared Function Reopened(mdl As ECM_Model) As ECM_Toolbox.frmEditor
        ' Round-trips one model through the file format. The file gets a unique name in the temp
        ' folder with the application file extension and is saved with empty strings for the other
        ' two arguments. It is then loaded back in two steps: first its info, then the application
        ' from that info.
        Dim app As New ECM_Application
        app.Models.Add(mdl)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & ECM_Application.AppFileType)
        app.Save(file, "", "")
        Dim info As ECM_Application_Info = New ECM_ModelFileCompiler().LoadApplicationInfo(Path.GetDirectoryName(file), Path.GetFileName(file), "")
        Dim back As ECM_Application = New ECM_ModelFileCompiler().LoadApplication(info, "")
        ' Single throws unless exactly one model came back; the form is shown before it is
        ' returned, as the other editor tests do before reading controls.
        Dim f As New ECM_Toolbox.frmEditor(back, back.Models.Single(), False)
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub TheCR59IceUpperSpeedAndRotationTypedComeBackFromTheSavedFile()
        MainFormTests.NewApp()
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.CR59_ICE)
            f.Show()
            Find(Of ComboBox)(f, "cboMode").Text = "Variable Speed"
            ' The speed is typed and left as a user would do it. The typed 1500 must reach the
            ' High demand level as 150.0, a factor of ten between the box and the image.
            TypeInto(Find(Of TextBox)(f, "txtUBSpeed1"), "1500", Find(Of ComboBox)(f, "cboRotDir1"))
            Find(Of ComboBox)(f, "cboRotDir1").Text = "CCW"
            Dim ee = f.Model.EE
            Assert.Equal(150.0, ee.PWMDemand(UserMemory.PWMDemandLevel.High))
            Assert.Equal(UserMemory.Rotation_Direction.CCW, CType(ee.PWMRotation, UserMemory.Rotation_Direction))
            ' The reopened editor must show the typed values, which proves they survive the save
            ' and load and not only the image in memory.
            Using again = Reopened(f.Model)
                Assert.Equal("1500", Find(Of TextBox)(again, "txtUBSpeed1").Text)
                Assert.Equal("CCW", Find(Of ComboBox)(again, "cboRotDir1").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheEnduraProChoicesComeBackFromTheSavedFile()
        MainFormTests.NewApp("ExpandedConfigureGridAllowed")
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.EndurA_Pro)
            f.Show()
            Find(Of ComboBox)(f, "cboNumTaps").Text = "3"
            ' chosen and combos are paired by index. The loop writes chosen(i) into combos(i), and
            ' the final check reads the same three combos, in the same order, from the reopened
            ' editor.
            Dim chosen = {"3/4 (Up to 1200 RPM)", "DC", "None"}, combos = {"cboHP", "cboInputType", "cboOutputType"}
            For i = 0 To 2 : Find(Of ComboBox)(f, combos(i)).Text = chosen(i) : Next
            ' The three taps chosen in the combo must already be in the image before it is saved.
            Assert.Equal(3, f.Model.EE.Taps)
            Using again = Reopened(f.Model)
                Assert.Equal("3", Find(Of ComboBox)(again, "cboNumTaps").Text)
                Assert.Equal(chosen, combos.Select(Function(c) Find(Of ComboBox)(again, c).Text))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ThePwmPanelShowsTheImageAndWritesEditsBack()
        Dim ee As New UserMemory59("")
        ' The assertions in this test fix the panel's scale. A stored 51 is shown as "20.00", and
        ' a typed 40 becomes 102, which is 2.55 counts per percent shown with two decimals.
        ee.PWMTurnOffPoint = 51
        ee.PWMTurnOnPoint = 64
        ee.PWMRotation = UserMemory.Rotation_Direction.CW
        Using panel As New Ctl_Configure_PWMSignal_59()
            panel.EE = ee
            Assert.Same(ee, panel.EE)
            Assert.Equal("20.00", Find(Of TextBox)(panel, "txtMinDC").Text)
            Assert.Equal("CW", Find(Of ComboBox)(panel, "cboRotDir1").Text)

            Find(Of TextBox)(panel, "txtOnDC").Text = "40"
            ' The duty-cycle box is written through an explicit StoreValues call, while the
            ' rotation combo below is checked right after its change with no such call.
            panel.StoreValues()
            Assert.Equal(102.0, ee.PWMTurnOnPoint)
            Find(Of ComboBox)(panel, "cboRotDir1").Text = "CCW"
            Assert.Equal(UserMemory.Rotation_Direction.CCW, CType(ee.PWMRotation, UserMemory.Rotation_Direction))
        End Using
    End Sub

    <Fact>
    Public Sub ThePwmPanelShowsANormalImageAfterAnInvertedOneAsNormal()
        Dim inverted As New UserMemoryXterior("")
        ' MinDemand above MaxDemand (200 over 50) is the inverted image of the test name. The
        ' normal image has them the other way round, with its own turn-off and turn-on points.
        inverted.PWMDemand(UserMemory.PWMDemandLevel.MinDemand) = 200
        inverted.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand) = 50
        Dim normal As New UserMemoryXterior("")
        normal.PWMDemand(UserMemory.PWMDemandLevel.MinDemand) = 50
        normal.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand) = 200
        normal.PWMTurnOffPoint = 38
        normal.PWMTurnOnPoint = 51
        ' fresh only ever sees the normal image, so its boxes are the reference. panel sees the
        ' inverted image first, and each of its boxes must then match fresh, so nothing from the
        ' inverted load may remain.
        Using fresh As New Ctl_Configure_PWMSignal(), panel As New Ctl_Configure_PWMSignal()
            fresh.EE = normal
            panel.EE = inverted
            panel.EE = normal
            Assert.False(Find(Of CheckBox)(panel, "chkInvertedSignal").Checked)
            For Each box In {"txtMinDC", "txtOnDC", "txtMinSpeed", "txtMaxSpeed"}
                Assert.Equal(Find(Of TextBox)(fresh, box).Text, Find(Of TextBox)(panel, box).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheCR142LorrovexPanelKeepsATypedMaxSpeedAboveTheMin()
        Dim ee As New UserMemoryCR142Lorrovex("")
        ' With a lower bound of 75, shown as "1000", a typed upper bound of 500 falls below it.
        ' Whatever the panel does, the image must not end with the lower bound above the upper
        ' one.
        ee.PWMTurnOffPoint = 51
        ee.PWMDemand(UserMemory.PWMDemandLevel.SpeedRangeLowerBound) = 75
        ee.PWMDemand(UserMemory.PWMDemandLevel.SpeedRangeUpperBound) = 200
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_CR142_Lorrovex()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            Assert.Equal("1000", Find(Of TextBox)(panel, "txtLBSpeed").Text)
            ' The refusal's message box appears while the text is typed and left, so the typing
            ' runs inside Answering; otherwise the test would stop at the modal dialog.
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(panel, "txtUBSpeed"), "500", Find(Of TextBox)(panel, "txtLBSpeed")))
            Assert.True(ee.PWMDemand(UserMemory.PWMDemandLevel.SpeedRangeLowerBound) <= ee.PWMDemand(UserMemory.PWMDemandLevel.SpeedRangeUpperBound))
        End Using
    End Sub

    <Fact>
    Public Sub TheDecStarEvralixPanelKeepsItsRescueDefaultWhenATooLargeOneIsTyped()
        Dim ee As New UserMemoryDECStarEVRALIX("")
        ' RescueMode is on before the image is loaded, so the text read from the box after loading
        ' is what must come back after 40000 is refused.
        ee.RescueMode = True
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_DEC_Star_EVRALIX()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            Dim box = Find(Of TextBox)(panel, "txtDefaultDmd")
            Dim shown As String = box.Text
            DeviceJobTests.Answering(Sub() TypeInto(box, "40000", Find(Of TextBox)(panel, "txtMaxDemand")))
            Assert.Equal(shown, box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheMpt35PanelRefusesAnOnDutyCycleAbove100()
        Dim ee As New UserMemory_MPT_35("")
        ee.PWMTurnOnPoint = 51
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_MPT_35()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            ' 150 is past the 100 ceiling in the test name; the refused entry must leave the
            ' stored on point at its loaded 51.
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(panel, "txtOnDC"), "150", Find(Of TextBox)(panel, "txtMaxDemand")))
            Assert.Equal(51.0, ee.PWMTurnOnPoint)
        End Using
    End Sub

    ''' <summary>A DEC Star image with an inverted signal: max demand in the Low level, min demand in the High one.</summary>
    Private Shared Function InvertedDecStar() As UserMemoryDECStar
        Dim ee As New UserMemoryDECStar("")
        ' Low holds the larger demand (200) and High the smaller (50), the inverted order. The
        ' refusal tests below check that the two points set here survive a bad entry.
        ee.PWMDemand(UserMemory.PWMDemandLevel.Low) = 200
        ee.PWMDemand(UserMemory.PWMDemandLevel.High) = 50
        ee.PWMTurnOffPoint = 51
        ee.PWMTurnOnPoint = 102
        Return ee
    End Function

    <Fact>
    Public Sub TheDecStarPanelShowsANormalImageAfterAnInvertedOneAsNormal()
        Dim normal As New UserMemoryDECStar("")
        normal.PWMDemand(UserMemory.PWMDemandLevel.Low) = 50
        normal.PWMDemand(UserMemory.PWMDemandLevel.High) = 200
        normal.PWMTurnOffPoint = 38
        normal.PWMTurnOnPoint = 51
        Using fresh As New Ctl_Configure_PWMSignal_DEC_Star(), panel As New Ctl_Configure_PWMSignal_DEC_Star()
            fresh.EE = normal
            ' The checkbox must be ticked for the inverted image and cleared for the normal one,
            ' and the four boxes must then match a panel that only ever saw the normal image.
            panel.EE = InvertedDecStar()
            Assert.True(Find(Of CheckBox)(panel, "chkInvertedSignal").Checked)
            panel.EE = normal
            Assert.False(Find(Of CheckBox)(panel, "chkInvertedSignal").Checked)
            For Each box In {"txtMinDC", "txtOnDC", "txtMinDemand", "txtMaxDemand"}
                Assert.Equal(Find(Of TextBox)(fresh, box).Text, Find(Of TextBox)(panel, box).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheDecStarPanelRefusesAnInvertedMinDutyCycleAbove100()
        ' Each refusal test loads the inverted image into a panel on a shown form, types an
        ' out-of-range value and leaves the box. The stored point must keep the value
        ' InvertedDecStar gave it.
        Dim ee = InvertedDecStar()
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_DEC_Star()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(panel, "txtMinDC"), "150", Find(Of TextBox)(panel, "txtMaxDemand")))
            Assert.Equal(51.0, ee.PWMTurnOffPoint)
        End Using
    End Sub

    <Fact>
    Public Sub TheDecStarPanelRefusesAnInvertedOnDutyCycleBelow0()
        Dim ee = InvertedDecStar()
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_DEC_Star()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(panel, "txtOnDC"), "-10", Find(Of TextBox)(panel, "txtMaxDemand")))
            Assert.Equal(102.0, ee.PWMTurnOnPoint)
        End Using
    End Sub

    <Fact>
    Public Sub TheDecStarEvralixPanelRefusesAnInvertedMinDutyCycleAbove100()
        Dim ee As New UserMemoryDECStarEVRALIX("")
        ' This image is put into airflow regulation with a maximum of 1000. Unlike the DEC Star
        ' helper, it carries its inverted demands in the MinDemand and MaxDemand levels.
        ee.RegMode = UserMemory.RegulationMode.Airflow_CFM
        ee.AirflowDemandMax = 1000
        ee.PWMDemand(UserMemory.PWMDemandLevel.MinDemand) = 200
        ee.PWMDemand(UserMemory.PWMDemandLevel.MaxDemand) = 50
        ee.PWMTurnOffPoint = 51
        ee.PWMTurnOnPoint = 102
        Using host As New Form(), panel As New Ctl_Configure_PWMSignal_DEC_Star_EVRALIX()
            host.Controls.Add(panel)
            host.Show()
            panel.EE = ee
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(panel, "txtMinDC"), "150", Find(Of TextBox)(panel, "txtMaxDemand")))
            Assert.Equal(51.0, ee.PWMTurnOffPoint)
        End Using
    End Sub

    <Fact>
    Public Sub TheXteriorMultiplierPanelCanBeDisabled()
        Using panel As New Ctl_Multiplier_Xterior()
            ' No image is assigned; DisableInteraction alone must turn off the aux output combo.
            panel.DisableInteraction()
            Assert.False(Find(Of ComboBox)(panel, "_auxOutCmb").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheCcfm2ConstantsStoreAClearedBoxAsZero()
        Using host As New Form(), consts As New A_Constants_CCFM2()
            host.Controls.Add(consts)
            host.Show()
            ' The nonzero start of 32768 makes the cleared box observable, since the value reads 0
            ' afterwards only if zero was written.
            consts.ConstantA0 = 32768.0
            TypeInto(Find(Of TextBox)(consts, "txtConstantA0"), "", Find(Of TextBox)(consts, "txtConstantA1"))
            Assert.Equal(0.0, consts.ConstantA0)
        End Using
    End Sub

    <Fact>
    Public Sub TheGainConstantsKeepTheirGainWhenANegativeOneIsRefused()
        Using host As New Form(), gains As New K_Constants()
            host.Controls.Add(gains)
            host.Show()
            ' The gain is set through the property before typing, and the refused -5 must leave it
            ' at 10.
            gains.ConstantKp = 10
            DeviceJobTests.Answering(Sub() TypeInto(Find(Of TextBox)(gains, "txtConstantKp"), "-5", Find(Of TextBox)(gains, "txtConstantKi")))
            Assert.Equal(10.0, gains.ConstantKp)
        End Using
    End Sub

    <Fact>
    Public Sub TheMultiplierPanelWritesTheAuxOutputAndRejectsAnUnknownOne()
        Dim ee As New UserMemory59("")
        ee.OutputState = UserMemory.Output_Mode.Dual_MODE
        Using panel As New Ctl_Multiplier_59()
            panel.EE = ee
            Dim aux = Find(Of ComboBox)(panel, "_auxOutCmb")
            ' Dual_MODE loads as combo index 1, and choosing index 0 writes RPM_Mode, which ties
            ' the combo's order to these two modes.
            Assert.Equal(1, aux.SelectedIndex)
            aux.SelectedIndex = 0
            Assert.Equal(UserMemory.Output_Mode.RPM_Mode, ee.OutputState)
        End Using

        Dim bad As New UserMemory59("")
        bad.OutputState = UserMemory.Output_Mode.Legacy_Blink
        Using panel As New Ctl_Multiplier_59()
            ' An output state the combo has no entry for makes the EE setter throw
            ' CustomerConfigException, with an ArgumentOutOfRangeException as its inner exception.
            Dim ex = Assert.Throws(Of CustomerConfigException)(Sub() panel.EE = bad)
            Assert.IsType(Of ArgumentOutOfRangeException)(ex.InnerException)
        End Using
    End Sub
    <Fact>
    Public Sub TheDiagnosticControlDecodesTheBlackBoxReadFromTheMotor()
        ' The Using block gives this one test its own device server. The constructor points the
        ' serial library at the server, and disposing the object closes the port and stops the
        ' server.
        Using stand As New DeviceStandInTest()
            Dim box = ECM_Objects.Globals.NewSecondaryMemory(CType(229, UserMemory.ProductTypes), SecondaryUserMemory.ReadType.Diagnostic)
            box.TotalGoodStarts = 1234
            box.TotalStallEvents = 7
            box.Group("") = "G42"
            box.LastDataPointSlot = 1
            ' Every byte of the built image, up to UserMemoryBytesToReadWrite, is copied into the
            ' device, so ReadData can fetch these totals through the serial library.
            For i As Integer = 0 To box.UserMemoryBytesToReadWrite - 1
                stand.m_Device.Image(i) = box.ByteValueAt(i)
            Next
            Using diag As New Ctl_Diagnostic()
                Dim args As Object() = {""}
                ' ReadData is private, so it is reached through reflection. args(0) is passed as
                ' the assertion message, so any text the call leaves there explains a False
                ' result.
                Dim read = GetType(Ctl_Diagnostic).GetMethod("ReadData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Assert.True(CBool(read.Invoke(diag, args)), CStr(args(0)))
                Assert.Equal(1234.0, diag.EE.TotalGoodStarts)
                ' UpdateUI is also run through reflection, so the totals grid is filled from the
                ' image just read without the control ever being shown.
                GetType(Ctl_Diagnostic).GetMethod("UpdateUI", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(diag, Nothing)
                Dim totals = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(diag, "gTotals")
                ' Rows are read from row 1 onward. Each row maps its column 0 label to its column
                ' 1 value, and ToDictionary throws if two rows share a label.
                Dim shown = Enumerable.Range(1, totals.Rows.Count - 1).ToDictionary(Function(r) CStr(totals(r, 0)), Function(r) CStr(totals(r, 1)))
                Assert.Equal("1234", shown("Good Starts"))
                Assert.Equal("7", shown("Stall Events"))
            End Using
        End Using
    End Sub

    ''' <summary>A black box with a point in each of its four slots, the newest in slot 3.</summary>
    Private Shared Function HistoryBox() As SecondaryUserMemory
        Dim box = ECM_Objects.Globals.NewSecondaryMemory(CType(229, UserMemory.ProductTypes), SecondaryUserMemory.ReadType.Diagnostic)
        box.Group("") = "G42"
        box.LastDataPointSlot = 3
        For slot As Integer = 0 To 3
            ' Slot s gets 20 + 10 × s, so slots 0 to 3 hold 20, 30, 40 and 50, and
            ' LastDataPointSlot 3 makes 50 the newest.
            box.ShaftWattsLastDataPoint(CType(slot, SecondaryUserMemory.DataPointSlots)) = 20 + 10 * slot
        Next
        Return box
    End Function

    ''' <summary>Runs a private method of the diagnostic control, picked by its parameter types.</summary>
    Private Shared Sub RunDiagnostic(diag As Ctl_Diagnostic, name As String, ParamArray args As Object())
        ' The overload is picked by the runtime types of args, so ExportData is matched as
        ' (String, Boolean) and ImportData as (String). An argument of Nothing would make GetType
        ' throw.
        GetType(Ctl_Diagnostic).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(diag, args)
    End Sub

    <Fact>
    Public Sub TheDiagnosticExportWritesEachHistoryPointFromItsOwnSlot()
        ' GetTempFileName creates an empty file with a unique name, which the export then
        ' overwrites.
        Dim file As String = Path.GetTempFileName()
        Using diag As New Ctl_Diagnostic()
            diag.EE = HistoryBox()
            RunDiagnostic(diag, "ExportData", file, False)
        End Using
        Dim lines = IO.File.ReadAllLines(file)
        Dim header = lines(0).Split(","c), values = lines(1).Split(","c)
        Assert.Equal({"50", "40", "30", "20"}, {"Last Recorded", "History 1", "History 2", "History 3"}.Select(Function(h) values(Array.FindIndex(header, Function(c) c.StartsWith("LD-Shaft Watts") AndAlso c.EndsWith("(" & h & ")")))))
    End Sub

    <Fact>
    Public Sub TheDiagnosticImportReadsBackItsOwnExport()
        Dim file As String = Path.GetTempFileName()
        Using diag As New Ctl_Diagnostic()
            diag.EE = HistoryBox()
            RunDiagnostic(diag, "ExportData", file, False)
        End Using
        Using diag As New Ctl_Diagnostic()
            ' A new control with no image imports the file. Slot2 must read 40, the value
            ' HistoryBox put in slot 2, so each point goes back into its own slot.
            RunDiagnostic(diag, "ImportData", file)
            Assert.Equal(40.0, CDbl(diag.EE.ShaftWattsLastDataPoint(SecondaryUserMemory.DataPointSlots.Slot2)))
        End Using
    End Sub

    <Fact>
    Public Sub TheDecStarScreenWritesTheFieldAndTestModesItsAnalyzerReads()
        MainFormTests.NewApp()
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.DEC_Star)
            Dim ee = DirectCast(f.Model.EE, UserMemoryDECStar)
            Dim field = Find(Of ComboBox)(f, "_fieldSelectProfileCmb")
            ' A new program opens with the field profile on Heat; the form is never shown, and the
            ' combos below write into the image as their Text changes.
            Assert.Equal("Heat", field.Text)
            field.Text = "Cool"
            ' AnalyzerDECStar sends W calls to the heat profile on field mode 1.
            Assert.Equal(1, CInt(ee.ProfileSelectFieldMode))
            Find(Of ComboBox)(f, "_testModeCmb").Text = "Freeze"
            ' By these assertions, "Freeze" maps to Torque68 and "60 Seconds" maps to s60 in the
            ' Off slew-rate entry.
            Assert.Equal(UserMemory.Test_Mode.Torque68, ee.TestMode)
            Find(Of ComboBox)(f, "_srOffCmb").Text = "60 Seconds"
            Assert.Equal(UserMemory.Slew_Rate.s60, ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Off))
        End Using
    End Sub

    <Fact>
    Public Sub TheProfileEditorsKeepTheirProfileWhenShown()
        MainFormTests.NewApp()
        For Each pt In {UserMemory.ProductTypes.DEC_Star, UserMemory.ProductTypes.Commander}
            Using f As New ECM_Toolbox.frmEditor(pt)
                f.Show()
                ' After Show, each of the two profile editors must still have a profile selected;
                ' -1 would mean the selection was lost as the form appeared.
                Assert.NotEqual(-1, Find(Of ComboBox)(f, "_selProfileCmb").SelectedIndex)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub TheEditorOpensTheScreenOfEveryProductOnANewProgram()
        MainFormTests.NewApp()
        For Each pt In {UserMemory.ProductTypes.Explorer_i13, UserMemory.ProductTypes.Explorer_i13_HV, UserMemory.ProductTypes.CR59_ICE,
                        UserMemory.ProductTypes.CR59_Lorrovex, UserMemory.ProductTypes.CRD3, UserMemory.ProductTypes.CRD, UserMemory.ProductTypes.Commander,
                        UserMemory.ProductTypes.DEC_Star, UserMemory.ProductTypes.Explorer_i10, UserMemory.ProductTypes.CR142_GAS,
                        UserMemory.ProductTypes.CR142_Arctic, UserMemory.ProductTypes.Explorer_i20, UserMemory.ProductTypes.SPa,
                        UserMemory.ProductTypes.Endura, UserMemory.ProductTypes.EndurA_Pro, UserMemory.ProductTypes.MPT_28,
                        UserMemory.ProductTypes.SyMAX_i56, UserMemory.ProductTypes.DEC_Star_EVRALIX, UserMemory.ProductTypes.MPT_35,
                        UserMemory.ProductTypes.CR59, UserMemory.ProductTypes.Edge}
            Using editor As New ECM_Toolbox.frmEditor(pt)
                ' pt.ToString() is the failure message, so a failing run names the product whose
                ' configure tab holds no CustomerConfigurationBase.
                Assert.True(ProgramTests.Ctl(Of TabPage)(editor, "tabConfigure").Controls.OfType(Of CustomerConfigurationBase)().Any(), pt.ToString())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub TheSyMAXi56ScreenShowsAgainTheSpeedReportItWrote()
        Dim ee As New UserMemorySyMAXi56("")
        Using ctl = Screen(ee, UserMemory.ProductTypes.SyMAX_i56)
            Dim report = ProgramTests.Ctl(Of ComboBox)(ctl, "cboReportSpeedOutput")
            report.SelectedIndex = 1
            ' Index 1 is chosen first. Assigning the same image again reloads the screen from it,
            ' and the combo must then read RPM.
            ctl.EE = ee
            Assert.Equal("RPM", report.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheSyMAXi56ScreenShowsAgainTheModeAndSignalItWrote()
        MainFormTests.NewApp("AllowApplicationAndProgramFunctions_SyMAX_i56", "AllowProgramVSpd_SyMAX_i56")
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.SyMAX_i56)
            ' Each pair is a mode and a signal type; an empty signal type means that combo is
            ' neither set nor checked.
            For Each choice In {({"Discrete Speed", ""}), ({"Variable Speed", "0-10Vdc"}), ({"Variable Speed", "4-20mA (0-5V)"})}
                Find(Of ComboBox)(f, "cboMode").Text = choice(0)
                If choice(1) <> "" Then Find(Of ComboBox)(f, "cboSignalType").Text = choice(1)
                ' The second editor gets a new ECM_Application but shares f.Model, so it must show
                ' what the first editor wrote for each pair.
                Using again As New ECM_Toolbox.frmEditor(New ECM_Application(""), f.Model, False)
                    Assert.Equal(choice(0), Find(Of ComboBox)(again, "cboMode").Text)
                    If choice(1) <> "" Then Assert.Equal(choice(1), Find(Of ComboBox)(again, "cboSignalType").Text)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>An Explorer i20 speed gain typed beyond the Integer range is refused with the range message, and the stored gain stays.</summary>
    <Fact>
    Public Sub TheExplorerI20RefusesAGainBeyondItsRange()
        MainFormTests.NewApp()
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.Explorer_i20)
            f.Show()
            Find(Of ComboBox)(f, "cboRegulationMode").Text = "Speed"
            Dim gains = Find(Of Control)(f, "FBckConstants")
            Dim kp = Find(Of TextBox)(gains, "txtConstantKp")
            ' The timer presses OK on the range dialog while TypeInto pumps messages; stopping it
            ' afterwards keeps it from answering any later dialog.
            Dim t As Timer = MainFormJobTests.Answer(Sub(d) d.DialogResult = DialogResult.OK)
            ' 99999999999 is past Integer.MaxValue, 2147483647.
            TypeInto(kp, "99999999999", Find(Of TextBox)(gains, "txtConstantKi"))
            t.Stop()
            ' The new program's KP reads 0.0 here and must still be 0.0 after the refusal.
            Assert.Equal(0.0, DirectCast(f.Model.EE, UserMemoryFENVOVEL).FeedbackConstant(UserMemory.FeedbackConstantLetter.KP))
        End Using
    End Sub

    ''' <summary>An Explorer i20 power constant typed and then cleared is written to the program as 0.</summary>
    <Fact>
    Public Sub TheExplorerI20WritesAClearedPowerConstantAsZero()
        MainFormTests.NewApp()
        Using f As New ECM_Toolbox.frmEditor(UserMemory.ProductTypes.Explorer_i20)
            f.Show()
            Find(Of ComboBox)(f, "cboRegulationMode").Text = "Power"
            Dim constants = Find(Of Control)(f, "PwrConstants")
            Dim a1 = Find(Of TextBox)(constants, "txtConstantA1")
            Dim ee = DirectCast(f.Model.EE, UserMemoryFENVOVEL)
            ' Typing 2 first puts a nonzero value in A1, so the 0.0 read after the box is cleared
            ' proves the clear was written.
            TypeInto(a1, "2", Find(Of TextBox)(constants, "txtConstantA2"))
            Assert.Equal(2.0, ee.DemandConstant_Power(UserMemory.ConstantLetter.A1))
            TypeInto(a1, "", Find(Of TextBox)(constants, "txtConstantA2"))
            Assert.Equal(0.0, ee.DemandConstant_Power(UserMemory.ConstantLetter.A1))
        End Using
    End Sub

    <Fact>
    Public Sub TheCRD3ScreenStoresTheShortStackAt277vAsLowSpeed()
        Dim ee As New UserMemory3P0("")
        Using ctl = Screen(ee, UserMemory.ProductTypes.CRD3)
            ' The voltage is set before the horsepower; with 277v, the short-stack choice must
            ' also set the speed range to Low.
            Find(Of ComboBox)(ctl, "_voltageCmb").Text = "277v"
            Find(Of ComboBox)(ctl, "_horsePowerCmb").Text = "3/4 (Up to 1200 RPM - Short Stack)"
            Assert.Equal(UserMemory.HP.ThreeQuarterShortStack, ee.Horsepower)
            Assert.Equal(UserMemory.Speed_Range.Low, ee.SpeedRange)
        End Using
    End Sub

    <Fact>
    Public Sub TheExplorerI10ScreenLetsCustomPidCoefficientsBeEdited()
        Dim ee As New UserMemoryXterior("")
        ee.OutputState = UserMemory.Output_Mode.MotorSpeed
        ee.FeedbackCoeffP = 40
        ee.FeedbackCoeffI = 50
        ee.FeedbackCoeffD = 60
        ' With these three coefficients, the PID combo must read Custom and the P box must be
        ' editable.
        Using ctl = Screen(ee, UserMemory.ProductTypes.Explorer_i10)
            Assert.Equal("Custom", Find(Of ComboBox)(ctl, "_PIDCmb").Text)
            Assert.False(Find(Of TextBox)(ctl, "_feedbackCoeffPTxt").ReadOnly)
        End Using
    End Sub

    <Fact>
    Public Sub TheMultiplierPanelLoadsTheNextImageAfterRejectingOne()
        Dim bad As New UserMemory59("")
        bad.OutputState = UserMemory.Output_Mode.Legacy_Blink
        Dim good As New UserMemory59("")
        good.OutputState = UserMemory.Output_Mode.Dual_MODE
        Using panel As New Ctl_Multiplier_59()
            ' The rejected image must leave the panel able to load the next one; the good image
            ' then shows at index 1, as in the earlier multiplier test.
            Assert.Throws(Of CustomerConfigException)(Sub() panel.EE = bad)
            panel.EE = good
            Assert.Equal(1, Find(Of ComboBox)(panel, "_auxOutCmb").SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub TheLabEditorStoresBothCharactersTypedInAWordsAsciiCell()
        Dim ee As New UserMemoryX13("")
        Using f As New Form(), lab As New Lab_Configuration()
            f.Controls.Add(lab)
            f.Show()
            ' ASCII display is chosen before the image is loaded, so the grid is filled in that
            ' mode.
            Find(Of RadioButton)(lab, "rbAscii").Checked = True
            lab.EE = ee
            Dim grid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(lab, "g1")
            Dim view As DataGridView = grid
            ' The row is found by its name in column 1, searching from row 1; Single throws unless
            ' exactly one row matches.
            Dim r As Integer = Enumerable.Range(1, grid.Rows.Count - 1).Single(Function(i) CStr(grid(i, 1)) = "ControlPowerSource")
            view.CurrentCell = view.Rows(r).Cells(4)
            view.BeginEdit(True)
            view.EditingControl.Text = "AB"
            view.EndEdit()
            ' Column 4 takes the typed text and column 3 shows the stored word. In ASCII, A is 41
            ' and B is 42 in hexadecimal, so 4142 holds both characters.
            Assert.Equal("4142", CStr(grid(r, 3)))
        End Using
    End Sub
End Class
