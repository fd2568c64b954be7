Imports ZALVOLOR.MacroObjects

Public Class MacroObjectsTests

    ''' <summary>
    ''' Six bytes: constant 200, the Speed argument 100, a V1 checksum low and high pair, the
    ''' formula Speed*2 and a Fletcher byte. Byte 1 names the argument as "speed" in lower case, yet
    ''' the test expects Speed's value.
    ''' </summary>
    Private Shared Function Frame() As Command
        Dim cmd As New Command With {.Name = "SetSpeed", .Length = 6}
        cmd.Arguments.Add(New Argument With {.Name = "Speed", .Value = "100"})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 0, .ByteType = ByteDefinition.ByteTypes.Constant, .Value = "200"})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 1, .ByteType = ByteDefinition.ByteTypes.Argument, .Value = "speed"})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 2, .ByteType = ByteDefinition.ByteTypes.CheckSumV1Low})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 3, .ByteType = ByteDefinition.ByteTypes.CHV1})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 4, .ByteType = ByteDefinition.ByteTypes.Formula, .Value = "Speed*2"})
        cmd.ByteDefinintions.Add(New ByteDefinition With {.Position = 5, .ByteType = ByteDefinition.ByteTypes.CLFletcher})
        Return cmd
    End Function

    <Fact>
    Public Sub TheFrameCarriesItsBytesAndChecksums()
        ' 200 + 100 = 300: V1 low 44, high 1, both over bytes 0..1; the Fletcher byte sums the same range.
        Dim cmd = Frame()
        ' Worked through: 300 = 1 × 256 + 44 gives the V1 pair, and the formula gives 100 × 2 =
        ' 200.
        Assert.Equal(New Byte() {200, 100, 44, 1, 200, cmd.ChecksumFletcherLow(New Byte() {200, 100}, 1)}, cmd.CmdToByteArray())
        ' UnfriendlyString gives the same bytes as two-digit hex joined by commas: 200 is C8, 100
        ' is 64, 44 is 2C.
        Assert.Equal("C8,64,2C,01,C8," & cmd.ChecksumFletcherLow(New Byte() {200, 100}, 1).ToString("X2"), cmd.UnfriendlyString())
        ' Appending Fletcher's two check bytes brings both running sums to zero.
        Dim lo = cmd.ChecksumFletcherLow(New Byte() {1, 2}, 1), hi = cmd.ChecksumFletcherHigh(New Byte() {1, 2}, 1)
        Assert.Equal(New Byte() {248, 4}, New Byte() {lo, hi})
    End Sub

    <Fact>
    Public Sub AnArgumentThatIsNoByteFailsTheBuild()
        Dim cmd = Frame()
        ' 300 is over the byte range of 0 to 255, so building the frame has to throw rather than
        ' wrap the value.
        cmd.Arguments(0).Value = "300"
        Assert.Throws(Of OverflowException)(Function() cmd.CmdToByteArray())
    End Sub

    <Fact>
    Public Sub AProtocolSavedToFileLoadsBackAndBuildsTheSameFrame()
        Dim dir = Path.Combine(Path.GetTempPath(), "macros" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Dim protocol As New Macro With {.Name = "V2.1", .MacroType = Macro.MacroTypes.UserDefined}
            protocol.Commands.Add(Frame())
            ' Protocol and user files share one folder, so the user list that comes back empty
            ' below shows that a protocol file is not read as a user macro.
            Dim fm As New MacroFileManager With {.ProtocolFilesPath = dir, .UserFilesPath = dir}
            ' The tfpf extension makes the file one that GetMacros reads back under the
            ' International option.
            fm.SaveMacro(protocol, MacroFileManager.ExtensionOptions.tfpf)
            Dim loaded = fm.GetMacros(MacroFileManager.MacroTypeOptions.International)
            Assert.Equal(1, loaded.Count)
            Dim cmd = loaded(0).Commands(0)
            ' The test expects ProtocolVersion "V2" for a protocol named "V2.1".
            Assert.Equal("V2", cmd.ProtocolVersion)
            ' Position 2 was written as CheckSumV1Low, and the test expects it to read back as
            ' CLV1.
            Assert.Equal(ByteDefinition.ByteTypes.CLV1, cmd.ByteDefinintions(2).ByteType)
            Assert.Equal(Frame().CmdToByteArray(), cmd.CmdToByteArray())
            Assert.Equal(0, fm.GetMacros(MacroFileManager.MacroTypeOptions.User).Count)
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AGroupSavedIntoAMissingFolderFailsItsSave()
        ' The folder is named but never created, so the save must fail with an IOException or a
        ' subclass of it.
        Dim fm As New MacroFileManager With {.UserFilesPath = Path.Combine(Path.GetTempPath(), "macros" & Guid.NewGuid.ToString("N"))}
        Assert.ThrowsAny(Of IOException)(Sub() fm.SaveGroup(New Group With {.Name = "Morning"}))
    End Sub

    <Fact>
    Public Sub TheShippedBlowerConstantsFrameCarriesA3AsItsFormulaReads()
        ' A3 = 0.5: LN(1/A3)/LN(2)/2*4096 is read from left to right, 1 / 2 * 4096 = 2048 = &H0800.
        Dim v2 = New MacroFileManager With {.ProtocolFilesPath = AppDomain.CurrentDomain.BaseDirectory}.GetMacros(MacroFileManager.MacroTypeOptions.Protocol).Cast(Of Macro)().Single(Function(m) m.Name = "V2")
        Dim cmd = v2.Commands.Cast(Of Command)().Single(Function(c) c.Name = "SetBlowerConstants")
        ' Bytes 7 and 8 carry A3's value high byte first: 2048 = 8 × 256 + 0.
        Assert.Equal(New Byte() {8, 0}, cmd.CmdToByteArray().Skip(7).Take(2).ToArray())
    End Sub
End Class
