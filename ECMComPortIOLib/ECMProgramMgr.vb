Imports System.IO
Imports ProductTypes = ECM_Objects.UserMemory.ProductTypes

''' <summary>
''' Programs a motor with a byte stream (hexadecimal text, two digits a byte, written from offset 0)
''' through the programming interface module on ComPort. While a stream is being written it is kept
''' in RecoveryPath as &lt;serial&gt;.rec, so an interrupted programming can be finished by RecoverMotor.
''' Status_Code: 0 done, 100 no module, 110 no motor, 200 stream not valid, 330 write interrupted and
''' 120 read-back differs (both leave the recovery file), 400 nothing to recover.
''' </summary>
Public Class ECMProgramMgr

    Public Property ComPort As Int16 = 1
    Public Property Serial_Number As String = ""
    Public Property SetOptions As Int32
    Public Property Status_Code As Int16
    Public Property Status_String As String = ""
    Public Property RecoveryPath As String = ""

    Private Function SetStatus(ByVal code As Int16, ByVal text As String) As Boolean
        Status_Code = code
        Status_String = text
        Return code = 0
    End Function

    Private Function Connect() As CommManager
        Dim cm As New CommManager(ComPort)
        cm.ConnectToPI(False, False)
        If cm.Connected Then Return cm
        SetStatus(100, "The Programming Interface Module did not respond on COM" & ComPort & ".")
        Return Nothing
    End Function

    ''' <summary>The first port the module answers on; -1 if none.</summary>
    Public Function AutoDetectCom() As Short
        For Each name As String In CommManager.ComPorts(True)
            Dim n As Short
            If name.StartsWith("COM") AndAlso Short.TryParse(name.Substring(3), n) Then
                Dim cm As New CommManager(n)
                cm.ConnectToPI(False, False)
                If cm.Connected Then
                    cm.Disconnect(False)
                    ComPort = n
                    Return n
                End If
            End If
        Next
        Return -1
    End Function

    Public Function MotorConnected() As Boolean
        Dim cm As CommManager = Connect()
        If cm Is Nothing Then Return False
        Dim found As ProductTypes
        cm.DetermineMPT(found, 0, 0, False)
        cm.Disconnect(False)
        Return found <> ProductTypes.UnknownProductType
    End Function

    Public Function ProgramMotor(ByVal byteStream As String) As Boolean
        Dim hex As String = If(byteStream.TrimStart().StartsWith(";"), SRecordData(byteStream), New String(byteStream.Where(Function(c) Not Char.IsWhiteSpace(c)).ToArray()))
        If hex.Length = 0 OrElse hex.Length Mod 2 <> 0 OrElse Not hex.All(AddressOf Uri.IsHexDigit) Then
            Return SetStatus(200, "The program data is not a valid byte stream.")
        End If
        Dim data(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = Convert.ToByte(hex.Substring(2 * i, 2), 16)
        Next

        Dim cm As CommManager = Connect()
        If cm Is Nothing Then Return False
        Try
            Dim found As ProductTypes
            cm.DetermineMPT(found, 0, 0, False)
            If found = ProductTypes.UnknownProductType Then Return SetStatus(110, "No motor is connected.")
            Dim family As Integer = cm.RequestCommunicationProtocolVersion(0)
            Serial_Number = If(family = 0, "", cm.SerialNumber(family, 0))

            Dim recoveryFile As String = ""
            If RecoveryPath <> "" Then
                Directory.CreateDirectory(RecoveryPath)
                recoveryFile = Path.Combine(RecoveryPath, If(Serial_Number = "", "motor", Serial_Number) & ".rec")
                File.WriteAllText(recoveryFile, hex)
            End If

            If Not cm.WriteMemory(0, data) Then Return SetStatus(330, "Programming was interrupted. " & cm.ErrorMessage)
            Dim readBack() As Byte = cm.ReadMemory(0, data.Length)
            If readBack Is Nothing OrElse Not readBack.SequenceEqual(data) Then
                Return SetStatus(120, "The motor's memory does not read back as programmed. " & cm.ErrorMessage)
            End If
            If recoveryFile <> "" Then File.Delete(recoveryFile)
            Return SetStatus(0, "Motor programmed.")
        Finally
            cm.Disconnect(False)
        End Try
    End Function

    ''' <summary>
    ''' The program data of an application file (";" header lines, then S1 records) as the bytes of
    ''' its image in hex pairs; a cross program after ";CROSS" is another motor's and is left out.
    ''' </summary>
    Private Shared Function SRecordData(ByVal distributorFile As String) As String
        Dim image As New SortedDictionary(Of Integer, String)
        For Each line As String In distributorFile.Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If line.StartsWith(";CROSS") Then Exit For
            If Not line.StartsWith("S1") OrElse line.Length < 10 Then Continue For
            Dim count As Integer = Convert.ToInt32(line.Substring(2, 2), 16)
            image(Convert.ToInt32(line.Substring(4, 4), 16)) = line.Substring(8, 2 * (count - 3))
        Next
        Return String.Concat(image.Values)
    End Function

    ''' <summary>Writes again the stream of the latest interrupted programming in RecoveryPath.</summary>
    Public Function RecoverMotor(ByVal serialNumber As String) As Boolean
        Dim files() As FileInfo = If(RecoveryPath <> "" AndAlso Directory.Exists(RecoveryPath),
                                     New DirectoryInfo(RecoveryPath).GetFiles("*.rec"), New FileInfo() {})
        If files.Length = 0 Then Return SetStatus(400, "No interrupted programming to recover.")
        Return ProgramMotor(File.ReadAllText(files.OrderBy(Function(f) f.LastWriteTime).Last().FullName))
    End Function

End Class
