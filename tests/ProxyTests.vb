Imports ECM_Objects

''' <summary>
''' Puts this class in the "EcmDevice" xUnit collection, whose tests run one after another rather
''' than alongside each other.
''' </summary>
<Collection("EcmDevice")>
Public Class ProxyTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random temporary folder, and Dispose deletes it with
    ''' everything under it.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Service As New FileOperationsService.Service(Path.Combine(m_Folder, "uploads"))
    Private ReadOnly m_App As New ECM_Application("")

    Public Sub New()
        ' The service is started with 0 and returns the port it listens on. The proxy's
        ' web-reference setting is pointed at that local address, so the FileOperationsProxy calls
        ' reach this service.
        ECM_Proxy.My.MySettings.Default("ECM_Proxy_FileOperationsWebReference_FileOperations") = "http://127.0.0.1:" & m_Service.Start(0) & "/production/FileOperations.asmx"
        m_App.Info.AppName = "FanCoil"
        m_App.Info.Customer = "ACME"
        Dim model As New ECM_Model_X13("") With {.MdlName = "P1", .OEMPartNumber = "PN-100"}
        model.EE.vEE(0) = &H5A
        m_App.Models.Add(model)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Service.Stop()
        Directory.Delete(m_Folder, True)
    End Sub

    <Fact>
    Public Sub ProgramDataFromTheServiceProgramsTheMotor()
        Dim appFile As String = Path.Combine(m_Folder, "FanCoil." & ECM_Application.AppFileType)
        ' The application is saved to a file because GetProgramDataFromWeb reads its models from
        ' this path.
        m_App.Save(appFile)
        Assert.True(New ECM_Proxy.FileOperationsProxy().LoadFile("Programmer", "acct", "pwd", "ACME", m_App))
        Using stand As New DeviceStandInTest()
            Dim mpi As New ProgrammingInterface.MotorProgrammingInterface() With {.ComPort = 1}
            Dim data As String = mpi.GetProgramDataFromWeb(appFile, "P1", "ACME")
            Assert.Contains("P1", data)
            ' Status_String becomes the assertion message if programming fails.
            Assert.True(mpi.ProgramMotor(data), mpi.Status_String)
            Assert.Equal(&H5A, stand.m_Device.Image(0))
        End Using
    End Sub
End Class
