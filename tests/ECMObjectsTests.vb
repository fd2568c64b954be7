Imports ECM_Objects
Imports ECM_Objects.ZALVOLOR.Airflow

Public Class ECMObjectsTests

    ''' <summary>
    ''' Builds a path in the temp folder from a new GUID in "N" format (32 hex digits, no hyphens)
    ''' plus the given extension, so no two tests share a file; the file itself is not created here.
    ''' </summary>
    Private Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    <Fact>
    Public Sub ProgramSavedAndLoadedKeepsItsMemoryImage()
        Dim app As New ECM_Application
        app.Info.AppName = "Fan"
        app.Info.MotorProductType = UserMemory.ProductTypes.DECStar
        ' The model is created from the product type, and its settings are then set before it is
        ' added to the application, so the saved file holds these values.
        Dim mdl As ECM_Model = Globals.NewModel(UserMemory.ProductTypes.DECStar, "")
        mdl.MdlName = "Blower 1"
        mdl.EE.Demand(UserMemory.Tap.Tap2) = 812.5
        mdl.EE.OpMode = UserMemory.OperatingMode.ApplicationMode
        mdl.EE.Label.ReportDefinition = "<Report/>"
        app.Models.Add(mdl)
        ' The extension is the application file type with a leading dot, giving a name like
        ' "<guid>.<AppFileType>".
        Dim file As String = TempFile("." & ECM_Application.AppFileType)
        app.Save(file, "", "")

        ' Loading takes two steps: the info read from folder and file name comes first, and
        ' LoadApplication then builds the full application from that info.
        Dim info As ECM_Application_Info = New ECM_ModelFileCompiler().LoadApplicationInfo(Path.GetDirectoryName(file), Path.GetFileName(file), "")
        Dim back As ECM_Application = New ECM_ModelFileCompiler().LoadApplication(info, "")

        Dim m As ECM_Model = back.Models.Single()
        ' The loaded model's memory object must come back as the DECStar class, so the class is
        ' chosen from the saved product type.
        Assert.IsType(Of UserMemoryDECStar)(m.EE)
        Assert.Equal("Blower 1", info.ModelInfos.Single().MdlName)
        ' Comparing the whole vEE image covers every setting, not just the ones asserted below.
        Assert.Equal(mdl.EE.vEE, m.EE.vEE)
        Assert.Equal(812.5, m.EE.Demand(UserMemory.Tap.Tap2))
        Assert.Equal(UserMemory.ProductTypes.DECStar, m.MotorProductType)
        Assert.Equal("<Report/>", m.EE.Label.ReportDefinition)
    End Sub

    <Fact>
    Public Sub SettingIsWrittenInTheImageAndInTheHexFile()
        Dim ee As New UserMemoryX13("")
        ee.SlewOn(UserMemory.Tap.Tap3) = UserMemory.Slew_Rate.Fast
        ' The map gives the offset for a setting name and tap, and the word at that offset must
        ' hold the enum's integer value, so the setter writes straight into the image.
        Dim offset As Integer = ee.EEMap.OffsetOf("SlewOn", UserMemory.Tap.Tap3)
        Assert.Equal(CInt(UserMemory.Slew_Rate.Fast), ee.WordValueAt(offset))

        Dim file As String = TempFile(".s19")
        ' The image goes to a Motorola S-record file and is read into a fresh object, so the
        ' setting and the full vEE must survive the text format.
        ee.SaveToMotorolaHexFile(file)
        Dim back As New UserMemoryX13("")
        back.LoadFromMotorolaHexFile(file)
        Assert.Equal(UserMemory.Slew_Rate.Fast, back.SlewOn(UserMemory.Tap.Tap3))
        Assert.Equal(ee.vEE, back.vEE)
    End Sub

    <Fact>
    Public Sub HexRecordWithWrongChecksumIsRefused()
        Dim file As String = TempFile(".s19")
        IO.File.WriteAllLines(file, {"S1130000000102030405060708090A0B0C0D0E0F00"})
        ' The "Call New" form lets the constructor and load run inside the lambda, and the test
        ' expects the loader to refuse this record with InvalidDataException.
        Assert.Throws(Of InvalidDataException)(Sub() Call New UserMemory5P0("").LoadFromMotorolaHexFile(file))
    End Sub

    <Fact>
    Public Sub AirflowSessionSavedAndLoaded()
        ' CreateDirectory returns a DirectoryInfo, and FullName gives the new empty folder that
        ' the session manager writes into.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim s As New Session
        s.Info.Name = "Test blower"
        s.Info.CutbackSlope = SessionInfo.CutbackSlopeOptions.c07_to_the_tenth
        Dim st As New SessionStep With {.Name = "Step 1", .MaxAirFlow = 1200}
        st.OriginalPoints.Add(New Point With {.Speed = 900, .TorquePercent = 45, .ActualAirflow = 610, .Weight = Point.WeightOptions.High})
        st.OriginalConstants.A3 = 0.00012
        s.SessionSteps.Add(st)
        Dim fm As New SessionFileManager
        fm.Save(s, folder)

        ' GetSessionInfos returns an untyped ArrayList, so its first entry, the only session in
        ' the fresh folder, must be cast to SessionInfo before Load.
        Dim infos As ArrayList = fm.GetSessionInfos(folder)
        Dim back As Session = fm.Load(CType(infos(0), SessionInfo), folder)

        Assert.Equal("Test blower", back.Info.Name)
        Assert.Equal(SessionInfo.CutbackSlopeOptions.c07_to_the_tenth, back.Info.CutbackSlope)
        Dim p As Point = back.SessionSteps(0).OriginalPoints(0)
        ' The expected value is written as a Double so that it matches ActualAirflow's type in
        ' Assert.Equal.
        Assert.Equal(610.0, p.ActualAirflow)
        Assert.Equal(Point.WeightOptions.High, p.Weight)
        Assert.Equal(0.00012, back.SessionSteps(0).OriginalConstants.A3)
    End Sub

    <Fact>
    Public Sub OptimizationRefusesTooFewPoints()
        ' Only one measured point is given, too few for the fit.
        Dim input As New OptimizationInput With {.Points = New PointCollection From {New Point With {.Speed = 500, .TorquePercent = 30, .ActualAirflow = 200}},
            .MaxAirflow = 1000, .Constants = New AirflowConstants}
        Dim opt As New Optimization(input)
        ' A refused fit is reported by a False result and a non-empty ErrorMessage rather than by
        ' an exception.
        Assert.False(opt.Calculate(Optimization.CalculationModeOptions.CalculateBothConstants))
        Assert.NotEqual("", opt.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ProfileEditorWritesTheOffSlewAndKeepsTheEmergencyProfileOfANew5P0Program()
        Dim ee As New UserMemory5P0("")
        ' The editor control is disposed at the end of the Using block, after all the checks have
        ' run.
        Using ed As New Controls_Configuration.Ctl_Profile_Editor_5P0()
            ed.EE = ee
            ' ConfigurationTests.Find reaches the editor's private combo boxes by their control
            ' names.
            Dim sel = ConfigurationTests.Find(Of System.Windows.Forms.ComboBox)(ed, "_selProfileCmb")
            Dim off = ConfigurationTests.Find(Of System.Windows.Forms.ComboBox)(ed, "_srOffCmb")
            ' The last profile in the selector is picked, which the later check shows is the
            ' emergency profile.
            sel.SelectedIndex = sel.Items.Count - 1
            off.SelectedIndex = 1
            ' Choosing index 1 in the off combo must at once store s60 as the Induced slew rate in
            ' the program.
            Assert.Equal(UserMemory.Slew_Rate.s60, ee.SlewRate(Profile.Profile_Slew_Rate_Mode.Induced))
            ' Setting EE again makes the editor reload from the program, so the texts below show
            ' the stored values, not just the earlier selection.
            ed.EE = ee
            Assert.Equal("Emergency Profile(F)", sel.Text)
            Assert.Equal("60 Seconds", off.Text)
            ' The chart image must still be produced for the emergency profile of a new program.
            Assert.NotNull(ed.GetProfileChartImage())
        End Using
    End Sub

End Class
