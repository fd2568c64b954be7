Imports ECM_ComPort_IO_Lib
Imports LogControl = ComPortLogControl.ComPortLogControl

<Collection("EcmDevice")>
Public Class ComPortTests
    Inherits DeviceStandInTest

    <Fact>
    Public Sub MemoryWrittenToTheMotorReadsBack()
        Dim cm As New CommManager(1)
        cm.ConnectToPI(True, False)
        Dim written As New ECM_Objects.UserMemory()
        For i As Integer = 0 To written.UserMemoryBytesToReadWrite - 1
            ' i Mod 251 makes a pattern that does not repeat every 256 bytes, so a shifted byte
            ' shows up; byte 250 holds 250 and byte 251 holds 0.
            written.ByteValueAt(i) = CByte(i Mod 251)
        Next
        Assert.True(cm.WriteUserMemory(written, 0, 0, written.UserMemoryBytesToReadWrite), cm.ErrorMessage)
        Dim read As New ECM_Objects.UserMemory()
        Assert.True(cm.ReadUserMemory(read), cm.ErrorMessage)
        Assert.Equal(written.vEE, read.vEE)
        ' The device's own image holds the written bytes, not only the copy read back.
        Assert.Equal(CByte(250), m_Device.Image(250))
    End Sub

    <Fact>
    Public Sub TheVirtualDevBoxReadsTheConnectedMotorsConfiguration()
        ' A byte set in the device image beforehand must come back in the memory read through
        ' MotorConfig.
        m_Device.Image(3) = 77
        Dim mpt As ECM_Objects.UserMemory.ProductTypes = ECM_Objects.UserMemory.ProductTypes.UnknownProductType
        Dim memory As ECM_Objects.UserMemory = New MotorConfig(New CommManager(1)).ReadFromMotor(mpt)
        ' The product type comes back through the ByRef argument as X13.
        Assert.Equal(ECM_Objects.UserMemory.ProductTypes.X13, mpt)
        Assert.Equal(CByte(77), memory.ByteValueAt(3))
    End Sub

    <Fact>
    Public Sub AV2FrameCarriesTheFletcherCheckBytesOfTheMacroImport()
        Dim sent As New List(Of String)
        Dim cm As New CommManager(1)
        ' Only Sent lines are kept, so the last one is the frame just sent.
        AddHandler cm.OnStatus, Sub(s, cls, text) If cls = LogControl.LogClass.Sent Then sent.Add(text)
        cm.ConnectToPI(False)
        ' 97, 8, 2, 0, "s": running sums end at A = 222, B = 128, so the checks are 160 and 128.
        Assert.Equal(0, cm.RequestSpeedV2(0))
        ' A0 and 80 are the checks 160 and 128 in hex, and 0D is the closing 13.
        Assert.Equal("61 08 02 00 73 A0 80 0D", sent.Last())
        Assert.Equal("", cm.ErrorMessage)
    End Sub

    <Fact>
    Public Sub AMacroCommandsReplyIsParsedByItsResponseCommand()
        ' The reply formula Byte5+Byte6*256 turns the 88 and 2 given for K into 88 + 2 × 256 = 600
        ' below.
        m_Device.Motor(0, AscW("K"c), {88, 2})
        m_Device.Motor(0, AscW("G"c), {})
        ' The request as a V2 protocol macro: 97, 8, 2, address 0, "s", Fletcher low and high, 13.
        Dim request As New ZALVOLOR.MacroObjects.Command With {.Name = "RequestSpeed", .Length = 8}
        Dim values() As Integer = {97, 8, 2, 0, 115}
        For i As Integer = 0 To 4
            request.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = i, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Constant, .Value = values(i).ToString()})
        Next
        ' Positions 5 and 6 are filled with the Fletcher checks over the bytes before them.
        request.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 5, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CLFletcher})
        request.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 6, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.CHFletcher})
        request.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 7, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.Constant, .Value = "13"})
        ' The request names its response, SpeedReply, which is matched by name against the
        ' commands in the macro collection.
        request.CommandReponses.Add(New ZALVOLOR.MacroObjects.CommandResponse With {.Name = "SpeedReply"})

        ' This is a ten-byte receive command. Its bytes 5 and 6 are taken from the reply and
        ' combined by the Speed formula.
        Dim reply As New ZALVOLOR.MacroObjects.Command With {.Name = "SpeedReply", .Length = 10, .CommandMode = ZALVOLOR.MacroObjects.Command.CommandModes.Receive}
        reply.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 5, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.ReceiveValue})
        reply.ByteDefinintions.Add(New ZALVOLOR.MacroObjects.ByteDefinition With {.Position = 6, .ByteType = ZALVOLOR.MacroObjects.ByteDefinition.ByteTypes.ReceiveValue})
        reply.Arguments.Add(New ZALVOLOR.MacroObjects.Argument With {.Name = "Speed", .Formula = "Byte5+Byte6*256"})
        Dim protocol As New ZALVOLOR.MacroObjects.Macro With {.Name = "V2"}
        protocol.Commands.Add(reply)
        Dim macros As New ZALVOLOR.MacroObjects.MacroCollection
        macros.Add(protocol)

        Dim info As New List(Of String)
        Dim cm As New CommManager(1)
        AddHandler cm.OnStatus, Sub(s, cls, text) If cls = LogControl.LogClass.Information Then info.Add(text)
        Assert.True(cm.SendCommand(request, macros), cm.ErrorMessage)
        Assert.Equal("600", reply.Arguments(0).Value)
        ' Each parsed argument is logged as Information, as reply name, argument name and value.
        Assert.Equal("SpeedReply: Speed = 600", info.Last())
    End Sub

    <Fact>
    Public Sub PassthroughFailsWhenNoMotorAnswers()
        m_Device.MotorPresent = False
        Dim cm As New CommManager(1)
        cm.ConnectToPI(False)
        ' With no motor, passthrough is refused, the active flag stays off and the error message
        ' names the missing motor.
        Assert.False(cm.EnterPIPassthroughMode(True, True))
        Assert.False(cm.PassthroughModeActive)
        Assert.Contains("No motor", cm.ErrorMessage)
    End Sub

    <Fact>
    Public Sub AnAirflowDemandTurnsTheMotorUntilItIsStopped()
        Dim cm As New CommManager(1)
        ' An unknown product type still gives a MotorControlTM that reports X13 and the five-wire
        ' protocol.
        Dim mc As MotorControl = MotorControl.CreateInstance(cm, ECM_Objects.UserMemory.ProductTypes.UnknownProductType)
        Assert.IsType(Of MotorControlTM)(mc)
        Assert.Equal(ECM_Objects.UserMemory.ProductTypes.X13, mc.MotorProductType)
        Assert.Equal(CommManager.MotorProtocols.Five_Wire, mc.Protocol)
        ' A demand of 500 above the 400 maximum is still accepted.
        Assert.True(mc.SetMaxAirFlow(400))
        Assert.True(mc.SetAirFlowDemand(500))
        Assert.True(mc.StartMotor())
        ' Speed and airflow readings are positive while running, and speed is 0 after the stop.
        Assert.True(mc.RequestSpeed() > 0)
        Assert.True(mc.RequestMultReadings().CFM > 0)
        Assert.True(mc.StopMotor())
        Assert.Equal(0, mc.RequestSpeed())
    End Sub

    <Fact>
    Public Sub ProgrammingWritesTheStreamAndReadsItBack()
        Dim pm As New ECMProgramMgr With {.ComPort = 1}
        ' The hex stream is read two digits per byte, skipping the space, giving 10, 11, 12 and 13
        ' at the start of the image.
        Assert.True(pm.ProgramMotor("0A0B 0C0D"), pm.Status_String)
        Assert.Equal(New Byte() {10, 11, 12, 13}, m_Device.Image.Take(4).ToArray())
        Assert.Equal("SN0000000001", pm.Serial_Number)
        ' An odd number of digits is refused with status code 200.
        Assert.False(pm.ProgramMotor("0A0"))
        Assert.Equal(200S, pm.Status_Code)
    End Sub

    <Fact>
    Public Sub TheLogFiltersSentLinesByCommandLetter()
        Using log As New LogControl()
            ' X_Command is shared, so Finally sets it back to True to leave other tests
            ' unaffected. While it is False, Sent lines starting with X are not logged.
            LogControl.X_Command = False
            Try
                log.Log(LogControl.LogClass.Sent, "X 01 00")
                log.Log(LogControl.LogClass.Received, "H 01 18")
            Finally
                LogControl.X_Command = True
            End Try
            Assert.DoesNotContain("X 01 00", log.Text)
            ' Received lines are logged with a "Received: " prefix.
            Assert.Contains("Received: H 01 18", log.Text)
        End Using
    End Sub
End Class
