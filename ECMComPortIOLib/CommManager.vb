Imports System.IO
Imports System.Net.Sockets
Imports LogClass = ComPortLogControl.ComPortLogControl.LogClass

''' <summary>
''' The serial link to the programming interface module (PI), which is also the test interface box
''' (TIB), and through it to the motor.
''' The PI takes letter commands: the letter, then its argument bytes; it answers with the letter,
''' a count and that many data bytes. The motor takes frames in three families:
'''   V1          1, command, count, data, sum low, sum high (additive 16-bit sum of all bytes before)
'''   V2          device, length, 2, address, command, data, check 1, check 2, 13 (Fletcher checks)
'''   ClimateTalk node, 1, command, count, data, check 1, check 2 (Fletcher checks)
''' and answers in the same family with the same command. 16-bit values go low byte first.
''' COMMADDRESS (host:port) sends all of it over TCP instead of the serial port COM&lt;PortNo&gt;.
''' </summary>
Partial Public Class CommManager

    ''' <summary>
    ''' OnStatus is raised only through Report, so it is silent while m_LogTraffic is False;
    ''' OnErrorStatus fires on every AddError regardless of logging.
    ''' </summary>
    Public Event OnStatus(ByVal sender As CommManager, ByVal logclass As LogClass, ByVal status As String)
    Public Event OnErrorStatus(ByVal sender As CommManager, ByVal errorstatus As String, ByVal outbuf() As Byte)

    ''' <summary>
    ''' Clockwise and Counterclockwise are aliases; SetRotation sends the numeric value as a single
    ''' data byte.
    ''' </summary>
    Public Enum RotDirs
        CCW = 0
        CW = 1
        Clockwise = CW
        Counterclockwise = CCW
    End Enum

    Public Enum MotorProtocols
        Unknown
        PWM
        Single_Wire
        Five_Wire
        Modbus
        ProgrammableHVAC
    End Enum

    ''' <summary>
    ''' StopStartMotorClimateTalk sends this value as the request's only data byte.
    ''' </summary>
    Public Enum RunStop
        [Stop] = 0
        RunSpeed1 = 1
    End Enum

    ''' <summary>
    ''' Readings fills it from one reply: Torque and ShaftWatts come in tenths, Temperature is
    ''' signed, and every field stays 0 when the motor does not answer.
    ''' </summary>
    Public Class MultipleReadings
        Public Speed As Double
        Public Torque As Double
        Public Volts As Double
        Public Temperature As Double
        Public InputWatts As Double
        Public ShaftWatts As Double
        Public CFM As Double
    End Class

    ''' <summary>
    ''' Family selectors for BuildFrame and Exchange; any value other than V1 or V2 is framed and
    ''' parsed as ClimateTalk.
    ''' </summary>
    Friend Const V1 As Integer = 1
    Friend Const V2 As Integer = 2
    Friend Const ClimateTalkProtocol As Integer = 3
    ''' <summary>
    ''' First byte of every ClimateTalk frame this class builds.
    ''' </summary>
    Private Const ClimateTalkNode As Byte = 16
    ''' <summary>
    ''' Read timeout in milliseconds; a Read that waits longer throws, and Receive turns that into a
    ''' failed reply.
    ''' </summary>
    Private Const ReplyTimeout As Integer = 500
    ''' <summary>
    ''' Largest byte count in one R or W module command; longer transfers are split into blocks of
    ''' this size.
    ''' </summary>
    Private Const MemoryBlock As Integer = 64

    ''' <summary>
    ''' Every instance with an open stream, so the shared Close can reach them all; the list itself
    ''' is the lock object.
    ''' </summary>
    Private Shared ReadOnly s_Open As New List(Of CommManager)
    Private Shared s_PortNames() As String
    ''' <summary>
    ''' Updated on each successful connection and each PortNo assignment; instances made with the
    ''' parameterless constructor start from it.
    ''' </summary>
    Private Shared s_LastPortNo As Integer = 1

    Private m_PortNo As Integer
    Private m_Port As IO.Ports.SerialPort
    Private m_Client As TcpClient
    ''' <summary>
    ''' Carries all traffic, either the serial port's BaseStream or the TCP stream; Nothing means
    ''' closed, and the next Send reopens it through OpenPort.
    ''' </summary>
    Private m_Stream As Stream
    Private m_Connected As Boolean
    ''' <summary>
    ''' Set by EnterPIPassthroughMode and cleared by every ClosePort.
    ''' </summary>
    Private m_Passthrough As Boolean
    Private m_TIBVersion As Integer
    ''' <summary>
    ''' Messages accumulate, separated by line feeds, until ClearErrorMessage; the probing methods
    ''' save and restore it so failed probes leave no trace.
    ''' </summary>
    Private m_ErrorMessage As String = ""
    ''' <summary>
    ''' Gate for OnStatus; many public methods set it from a logTraffic argument and force it back
    ''' to True afterwards.
    ''' </summary>
    Private m_LogTraffic As Boolean = True
    ''' <summary>
    ''' Starts empty so GetReply copies nothing before the first SendV2Command that waits for a
    ''' reply.
    ''' </summary>
    Private m_LastReply() As Byte = New Byte() {}
    ''' <summary>
    ''' Held from sending a request until its reply is read, so two threads cannot interleave frames
    ''' or take each other's replies.
    ''' </summary>
    Private ReadOnly m_Lock As New Object

    Public Sub New()
        m_PortNo = s_LastPortNo
    End Sub

    Public Sub New(ByVal portNo As Integer)
        m_PortNo = portNo
    End Sub

#Region " Connection "

    Public Property PortNo() As Integer
        Get
            Return m_PortNo
        End Get
        Set(ByVal value As Integer)
            ' A new number closes the current link so the next command opens the new port;
            ' assigning the same number keeps the link open.
            If value <> m_PortNo Then ClosePort()
            m_PortNo = value
            s_LastPortNo = value
        End Set
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            Return m_Connected
        End Get
    End Property

    Public ReadOnly Property PassthroughModeActive() As Boolean
        Get
            Return m_Passthrough
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    Public Sub ClearErrorMessage()
        m_ErrorMessage = ""
    End Sub

    ''' <summary>Names of the serial ports ("COM1" …). A device reached over TCP answers on any port number, so the last one used is listed too.</summary>
    Public Shared Function ComPorts(ByVal forceRefresh As Boolean) As String()
        If s_PortNames Is Nothing OrElse forceRefresh Then
            Dim names As New List(Of String)(IO.Ports.SerialPort.GetPortNames())
            ' Only with a TCP address configured: the last port number is added so it can be
            ' chosen even when no such serial port exists.
            If My.Settings.COMMADDRESS <> "" AndAlso Not names.Contains("COM" & s_LastPortNo) Then names.Add("COM" & s_LastPortNo)
            ' The list is cached, so later calls without forceRefresh return the same array.
            s_PortNames = names.ToArray()
        End If
        Return s_PortNames
    End Function

    ''' <summary>Closes every open port.</summary>
    Public Shared Sub Close()
        Dim open() As CommManager
        SyncLock s_Open
            ' A copy is taken because Disconnect, through ClosePort, removes the instance from
            ' s_Open, and removing from a list while enumerating it would throw.
            open = s_Open.ToArray()
        End SyncLock
        For Each cm As CommManager In open
            ' False means no P 0 is sent, so the module is not taken out of passthrough.
            cm.Disconnect(False)
        Next
    End Sub

    ''' <summary>
    ''' Opens the port and asks the module for its version. With allowAlternate, the other ports are
    ''' tried when the module does not answer on PortNo.
    ''' </summary>
    Public Sub ConnectToPI(ByVal allowAlternate As Boolean, Optional ByVal logTraffic As Boolean = True)
        m_LogTraffic = logTraffic
        ' Kept so a failed search can put the requested port back.
        Dim firstPort As Integer = m_PortNo
        Dim found As Boolean = TryPort(firstPort)
        If Not found AndAlso allowAlternate Then
            For Each name As String In ComPorts(True)
                Dim n As Integer
                ' Only names shaped "COMn" with a numeric tail are tried, the first port is
                ' skipped, and each TryPort closes the previous attempt's port.
                If name.StartsWith("COM") AndAlso Integer.TryParse(name.Substring(3), n) AndAlso n <> firstPort AndAlso TryPort(n) Then
                    ' Clears errors logged by the ports that failed before, since TestPort judges
                    ' success by an empty ErrorMessage.
                    m_ErrorMessage = ""
                    found = True
                    Exit For
                End If
            Next
        End If
        m_LogTraffic = True
        If Not found Then
            ' TryPort left m_PortNo on the last port tried; the requested one is restored.
            m_PortNo = firstPort
            AddError("The Programming Interface Module did not respond on COM" & firstPort & ".")
        End If
    End Sub

    Private Function TryPort(ByVal portNo As Integer) As Boolean
        ' Closing first makes PICommand's Send open the new port number instead of reusing the old
        ' stream.
        ClosePort()
        m_PortNo = portNo
        ' H asks the module for its version; the first data byte is kept as the TIB version.
        Dim reply() As Byte = PICommand("H"c)
        If reply Is Nothing OrElse reply.Length < 1 Then
            ClosePort()
            Return False
        End If
        m_TIBVersion = reply(0)
        m_Connected = True
        s_LastPortNo = portNo
        Report(LogClass.Information, "Connected to the Programming Interface Module on COM" & portNo & ".")
        Return True
    End Function

    ''' <summary>Opens the port and checks that the module answers.</summary>
    Public Function TestPort() As Boolean
        ' A link that was already open stays open; only one opened by this test is closed again.
        Dim wasConnected As Boolean = m_Connected
        ConnectToPI(False)
        If Not wasConnected Then Disconnect(False)
        ' Success means ErrorMessage is empty after the attempt, counting any message that was
        ' there before it.
        Return m_ErrorMessage = ""
    End Function

    Public Sub Disconnect(Optional ByVal exitPassthrough As Boolean = False)
        ' P 0 is sent only when asked, while in passthrough and with a stream open; otherwise the
        ' port is simply closed.
        If exitPassthrough AndAlso m_Passthrough AndAlso m_Stream IsNot Nothing Then PICommand("P"c, 0)
        ClosePort()
    End Sub

    ''' <summary>Hands the link through to the motor. With verifyMotor, fails when no motor answers the module.</summary>
    Public Function EnterPIPassthroughMode(ByVal logTraffic As Boolean, ByVal verifyMotor As Boolean) As Boolean
        m_LogTraffic = logTraffic
        ' P 1 asks the module to pass traffic through; with verifyMotor, a first reply byte of 0
        ' is taken as no motor.
        Dim reply() As Byte = PICommand("P"c, 1)
        m_LogTraffic = True
        If reply Is Nothing OrElse reply.Length < 1 Then
            AddError("Unable to enter passthrough mode.")
            Return False
        End If
        If verifyMotor AndAlso reply(0) = 0 Then
            AddError("No motor is connected to the Programming Interface Module.")
            Return False
        End If
        m_Passthrough = True
        Return True
    End Function

    Private Function OpenPort() As Boolean
        ' Reusing an open stream is what lets every Send open the port on demand.
        If m_Stream IsNot Nothing Then Return True
        Try
            ' An empty COMMADDRESS selects serial port COM<PortNo> at 9600 baud, 8 data bits, no
            ' parity, one stop bit; otherwise it is split at ":" into host and port, and a missing
            ' or non-numeric port throws into the Catch.
            Dim address As String = My.Settings.COMMADDRESS
            If address = "" Then
                m_Port = New IO.Ports.SerialPort("COM" & m_PortNo, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)
                m_Port.ReadTimeout = ReplyTimeout
                m_Port.Open()
                m_Stream = m_Port.BaseStream
            Else
                Dim hostPort() As String = address.Split(":"c)
                m_Client = New TcpClient(hostPort(0), Integer.Parse(hostPort(1)))
                m_Client.NoDelay = True
                m_Stream = m_Client.GetStream()
            End If
            ' The timeout is set on the stream so both transports give up on a read after the same
            ' time.
            m_Stream.ReadTimeout = ReplyTimeout
            SyncLock s_Open
                ' Registered only after the open succeeded, for the shared Close.
                s_Open.Add(Me)
            End SyncLock
            Return True
        Catch ex As Exception
            AddError("Unable to open COM" & m_PortNo & ": " & ex.Message)
            ' A partly opened port or client is torn down so the next call starts over.
            ClosePort()
            Return False
        End Try
    End Function

    Private Sub ClosePort()
        ' Removing an instance that is not listed does nothing, so this also runs when nothing is
        ' open.
        SyncLock s_Open
            s_Open.Remove(Me)
        End SyncLock
        Try
            If m_Stream IsNot Nothing Then m_Stream.Close()
            If m_Port IsNot Nothing Then m_Port.Close()
            If m_Client IsNot Nothing Then m_Client.Close()
        Catch ex As Exception
        End Try
        ' Close errors are ignored above, yet the fields are cleared in any case so the next
        ' OpenPort starts fresh.
        m_Stream = Nothing
        m_Port = Nothing
        m_Client = Nothing
        m_Connected = False
        m_Passthrough = False
    End Sub

#End Region

#Region " Transport "

    Private Sub AddError(ByVal message As String, Optional ByVal outbuf() As Byte = Nothing)
        ' Messages join with a line feed: "A" then "B" gives "A", LF, "B".
        If m_ErrorMessage <> "" Then m_ErrorMessage &= vbLf
        m_ErrorMessage &= message
        RaiseEvent OnErrorStatus(Me, message, outbuf)
    End Sub

    Private Sub Report(ByVal cls As LogClass, ByVal text As String)
        If m_LogTraffic Then RaiseEvent OnStatus(Me, cls, text)
    End Sub

    ''' <summary>Letter commands show as the letter and hex bytes ("N 2B FF"), frames as hex bytes.</summary>
    Friend Shared Function TrafficText(ByVal bytes() As Byte, ByVal isLetter As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To bytes.Length - 1
            If i > 0 Then sb.Append(" ")
            ' For {&H4E, &H2B, &HFF}, a letter command shows as "N 2B FF" and a frame as "4E 2B
            ' FF".
            If i = 0 AndAlso isLetter Then sb.Append(ChrW(bytes(0))) Else sb.Append(bytes(i).ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    Private Function Send(ByVal outbuf() As Byte, ByVal isLetter As Boolean) As Boolean
        If Not OpenPort() Then Return False
        Try
            ' A late reply to an earlier request must not be taken for this one's.
            If m_Client IsNot Nothing Then
                ' Over TCP, whatever is already waiting is read and dropped, 256 bytes at a time,
                ' until Available is 0; the serial port just discards its input buffer.
                Dim stale(255) As Byte
                While m_Client.Available > 0
                    m_Stream.Read(stale, 0, stale.Length)
                End While
            Else
                m_Port.DiscardInBuffer()
            End If
            m_Stream.Write(outbuf, 0, outbuf.Length)
            m_Stream.Flush()
        Catch ex As Exception
            AddError("Unable to write to COM" & m_PortNo & ": " & ex.Message, outbuf)
            Return False
        End Try
        ' Logged only after the write succeeded.
        Report(LogClass.Sent, TrafficText(outbuf, isLetter))
        Return True
    End Function

    Private Function Receive(ByVal count As Integer, ByVal outbuf() As Byte) As Byte()
        ' Read may return fewer bytes than asked, so it loops until count bytes have arrived;
        ' count 0 returns an empty array without reading.
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        Try
            While got < count
                Dim n As Integer = m_Stream.Read(buf, got, count - got)
                ' A zero-byte read means the peer closed, turned into an exception so it is
                ' reported like a timeout.
                If n <= 0 Then Throw New IOException("The connection was closed.")
                got += n
            End While
        Catch ex As Exception
            ' A timeout or closed link yields Nothing, and the error event carries the request
            ' that went unanswered.
            AddError("No reply on COM" & m_PortNo & ". " & ex.Message, outbuf)
            Return Nothing
        End Try
        Return buf
    End Function

    ''' <summary>Sends a letter command to the module; returns the reply's data bytes or Nothing.</summary>
    Friend Function PICommand(ByVal letter As Char, ParamArray args() As Byte) As Byte()
        ' One byte for the letter plus one per argument, e.g. R with three arguments makes four
        ' bytes.
        Dim outbuf(args.Length) As Byte
        outbuf(0) = CByte(AscW(letter))
        args.CopyTo(outbuf, 1)
        SyncLock m_Lock
            If Not Send(outbuf, True) Then Return Nothing
            ' The reply head is the echoed letter and the data count; a count of 0 skips the
            ' second read.
            Dim head() As Byte = Receive(2, outbuf)
            If head Is Nothing Then Return Nothing
            Dim data() As Byte = If(head(1) = 0, New Byte() {}, Receive(head(1), outbuf))
            If data Is Nothing Then Return Nothing
            ' Logged before the echo check, so a mismatched reply still shows in the traffic log.
            Report(LogClass.Received, TrafficText(head.Concat(data).ToArray(), True))
            If head(0) <> outbuf(0) Then
                AddError("Unexpected reply to the " & letter & " command.", outbuf)
                Return Nothing
            End If
            Return data
        End SyncLock
    End Function

    ''' <summary>The two check bytes of a V2 or ClimateTalk frame over frame(0 … count-1).</summary>
    Friend Shared Function FletcherCheck(ByVal frame() As Byte, ByVal count As Integer) As Byte()
        Dim chkA As Integer = 0
        Dim chkB As Integer = 0
        For i As Integer = 0 To count - 1
            ' Both running sums are kept modulo 255 over frame(0) … frame(count-1).
            chkA = (chkA + frame(i)) Mod 255
            chkB = (chkA + chkB) Mod 255
        Next
        ' Check bytes from the final sums; for frame {1, 2}, chkA ends at 3 and chkB at 4, so c1 =
        ' 255 - 7 = 248 and c2 = 255 - (3 + 248) = 4.
        Dim c1 As Integer = 255 - (chkA + chkB) Mod 255
        Dim c2 As Integer = 255 - (chkA + c1) Mod 255
        Return New Byte() {CByte(c1), CByte(c2)}
    End Function

    Friend Shared Function SumCheck(ByVal frame() As Byte, ByVal count As Integer) As Byte()
        Dim sum As Integer = 0
        For i As Integer = 0 To count - 1
            sum += frame(i)
        Next
        ' Low byte first: bytes summing to 300 give {44, 1}.
        Return New Byte() {CByte(sum Mod 256), CByte((sum \ 256) And 255)}
    End Function

    Friend Shared Function BuildFrame(ByVal family As Integer, ByVal device As Byte, ByVal address As Byte, ByVal command As Byte, ByVal data() As Byte) As Byte()
        Dim frame() As Byte
        Select Case family
            Case V1
                ' V1 example: command 5 with no data is {1, 5, 0} plus its sum {6, 0}. CByte
                ' throws if data is longer than 255 bytes, in every family.
                frame = New Byte() {1, command, CByte(data.Length)}.Concat(data).ToArray()
                Return frame.Concat(SumCheck(frame, frame.Length)).ToArray()
            Case V2
                ' The length byte counts the whole frame: five header bytes, the data, two checks
                ' and the closing 13, so two data bytes give 10.
                frame = New Byte() {device, CByte(data.Length + 8), 2, address, command}.Concat(data).ToArray()
                Return frame.Concat(FletcherCheck(frame, frame.Length)).Concat({CByte(13)}).ToArray()
            Case Else
                ' The checks cover node through data; no terminator follows.
                frame = New Byte() {ClimateTalkNode, 1, command, CByte(data.Length)}.Concat(data).ToArray()
                Return frame.Concat(FletcherCheck(frame, frame.Length)).ToArray()
        End Select
    End Function

    ''' <summary>Sends a motor frame and returns the data bytes of the motor's reply, or Nothing.</summary>
    Friend Function MotorCommand(ByVal family As Integer, ByVal address As Byte, ByVal command As Protocol_V2.t_commands, ParamArray data() As Byte) As Byte()
        ' Every MotorCommand addresses the MOTOR device; SendV2Command uses Exchange directly to
        ' reach other devices.
        Return Exchange(family, Protocol_V2.t_device_codes.MOTOR, address, CByte(command), data)
    End Function

    Private Function Exchange(ByVal family As Integer, ByVal device As Byte, ByVal address As Byte, ByVal command As Byte, ByVal data() As Byte) As Byte()
        Dim outbuf() As Byte = BuildFrame(family, device, address, command, data)
        SyncLock m_Lock
            If Not Send(outbuf, False) Then Return Nothing
            ' The header is read first to learn the length: V1 has 1, command, count; V2 has
            ' device, length; ClimateTalk has node, 1, command, count.
            Dim headSize As Integer = If(family = V1, 3, If(family = V2, 2, 4))
            Dim head() As Byte = Receive(headSize, outbuf)
            If head Is Nothing Then Return Nothing
            ' V2's length byte counts the whole frame, so length 10 leaves 8 to read; the other
            ' families add their two check bytes to the count byte, so count 2 leaves 4.
            Dim restSize As Integer = If(family = V2, head(1) - 2, head(headSize - 1) + 2)
            ' The rest must at least hold V2's address through terminator with no data (6 bytes)
            ' or the other families' two check bytes.
            If restSize < If(family = V2, 6, 2) Then
                AddError("Malformed reply.", outbuf)
                Return Nothing
            End If
            Dim rest() As Byte = Receive(restSize, outbuf)
            If rest Is Nothing Then Return Nothing
            Dim reply() As Byte = head.Concat(rest).ToArray()
            Report(LogClass.Received, TrafficText(reply, False))

            ' The body is everything before the check bytes, plus V2's closing 13 left out; the
            ' checks are recomputed over it and compared.
            Dim bodySize As Integer = reply.Length - If(family = V2, 3, 2)
            Dim check() As Byte = If(family = V1, SumCheck(reply, bodySize), FletcherCheck(reply, bodySize))
            ' The echoed command sits at index 4 in V2, 1 in V1 and 2 in ClimateTalk.
            Dim replyCommand As Byte = reply(If(family = V2, 4, If(family = V1, 1, 2)))
            If check(0) <> reply(bodySize) OrElse check(1) <> reply(bodySize + 1) Then
                AddError("Checksum error in the reply.", outbuf)
                Return Nothing
            End If
            If replyCommand <> command Then
                AddError("Unexpected reply to command " & command & ".", outbuf)
                Return Nothing
            End If
            ' Data starts after the header, index 5 for V2; a V2 reply of length 10 has bodySize 7
            ' and data bytes 5 and 6.
            Dim first As Integer = If(family = V2, 5, headSize)
            Return reply.Skip(first).Take(bodySize - first).ToArray()
        End SyncLock
    End Function

    Friend Shared Function Word(ByVal data() As Byte, ByVal index As Integer) As Integer
        If data Is Nothing OrElse data.Length < index + 2 Then Return 0
        ' Low byte first: {&H34, &H12} gives &H1234; a missing or too short array gives 0, the
        ' same as a real zero.
        Return data(index) + 256 * data(index + 1)
    End Function

    Friend Shared Function SignedWord(ByVal data() As Byte, ByVal index As Integer) As Integer
        Dim w As Integer = Word(data, index)
        ' Two's complement: 65535 becomes -1 and 32768 becomes -32768.
        Return If(w >= 32768, w - 65536, w)
    End Function

    Friend Shared Function WordBytes(ByVal value As Integer) As Byte()
        ' Only the low 16 bits are sent, low byte first; 300 gives {44, 1}.
        Return New Byte() {CByte(value And 255), CByte((value >> 8) And 255)}
    End Function

#End Region

#Region " Motor memory through the module "

    ''' <summary>Reads count bytes of the motor's memory from offset on, in blocks; Nothing on failure.</summary>
    Friend Function ReadMemory(ByVal offset As Integer, ByVal count As Integer) As Byte()
        Dim data As New List(Of Byte)
        While data.Count < count
            ' At most 64 bytes per R command; a count of 150 reads 64, 64 and 22 bytes at offset,
            ' offset + 64 and offset + 128. A count of 0 returns an empty array.
            Dim n As Integer = Math.Min(MemoryBlock, count - data.Count)
            Dim address() As Byte = WordBytes(offset + data.Count)
            Dim block() As Byte = PICommand("R"c, address(0), address(1), CByte(n))
            ' A short or missing block fails the whole read and the bytes already read are
            ' dropped.
            If block Is Nothing OrElse block.Length <> n Then
                AddError("Unable to read the motor's memory at " & (offset + data.Count) & ".")
                Return Nothing
            End If
            data.AddRange(block)
        End While
        Return data.ToArray()
    End Function

    ''' <summary>Writes data into the motor's memory from offset on, in blocks.</summary>
    Friend Function WriteMemory(ByVal offset As Integer, ByVal data() As Byte) As Boolean
        For start As Integer = 0 To data.Length - 1 Step MemoryBlock
            Dim n As Integer = Math.Min(MemoryBlock, data.Length - start)
            Dim address() As Byte = WordBytes(offset + start)
            ' R and W both take address low, address high and the byte count; W adds the n data
            ' bytes.
            Dim args() As Byte = New Byte() {address(0), address(1), CByte(n)}.Concat(data.Skip(start).Take(n)).ToArray()
            ' The W reply's data is not examined, and blocks written before a failure stay
            ' written.
            If PICommand("W"c, args) Is Nothing Then
                AddError("Unable to write the motor's memory at " & (offset + start) & ".")
                Return False
            End If
        Next
        Return True
    End Function

#End Region

#Region " Motor requests (V1, V2, ClimateTalk) "

    Friend Function Version(ByVal family As Integer, ByVal address As Byte) As Integer
        Dim d() As Byte = MotorCommand(family, address, Protocol_V2.t_commands.CMD_GET_VERSION)
        ' 0 means both "no answer" and version 0.
        Return If(d Is Nothing OrElse d.Length = 0, 0, d(0))
    End Function

    Friend Function WordRequest(ByVal family As Integer, ByVal address As Byte, ByVal command As Protocol_V2.t_commands, ParamArray data() As Byte) As Integer
        ' A missing or short reply reads as 0.
        Return Word(MotorCommand(family, address, command, data), 0)
    End Function

    Friend Function SerialNumber(ByVal family As Integer, ByVal address As Byte) As String
        Dim d() As Byte = MotorCommand(family, address, Protocol_V2.t_commands.CMD_GET_SERIAL_NUMBER)
        ' The reply is read as ASCII with NULs and spaces trimmed from both ends; no reply gives
        ' "".
        Return If(d Is Nothing, "", System.Text.Encoding.ASCII.GetString(d).Trim(ChrW(0), " "c))
    End Function

    Friend Function Readings(ByVal family As Integer, ByVal address As Byte) As MultipleReadings
        Dim d() As Byte = MotorCommand(family, address, Protocol_V2.t_commands.CMD_GET_READINGS)
        Dim mr As New MultipleReadings
        ' A failed request gives all-zero readings, not Nothing; Word also gives 0 for fields past
        ' the end of a short reply.
        If d Is Nothing Then Return mr
        mr.Speed = Word(d, 0)
        ' Tenths scaled down: a raw 255 becomes 25.5.
        mr.Torque = Word(d, 2) / 10.0R
        mr.Volts = Word(d, 4)
        mr.Temperature = SignedWord(d, 6)
        mr.InputWatts = Word(d, 8)
        mr.ShaftWatts = Word(d, 10) / 10.0R
        mr.CFM = Word(d, 12)
        Return mr
    End Function

    Friend Function Acknowledged(ByVal family As Integer, ByVal address As Byte, ByVal command As Protocol_V2.t_commands, ParamArray data() As Byte) As Boolean
        ' Success means a reply whose check and command matched; its data is ignored.
        Return MotorCommand(family, address, command, data) IsNot Nothing
    End Function

    ''' <summary>A genuine motor reports again the revision, serial number and type it was identified by.</summary>
    Friend Function IsRBCECMMotor(ByVal family As Integer, ByVal address As Byte, ByVal revision As String, ByVal serial As String, ByVal type As String) As Boolean
        ' An empty serial never matches; revision and type are compared as decimal text, so they
        ' must be passed like "12".
        If serial = "" Then Return False
        Return WordRequest(family, address, Protocol_V2.t_commands.CMD_GET_CONTROLLER_REVISION).ToString = revision AndAlso
               SerialNumber(family, address) = serial AndAlso
               WordRequest(family, address, Protocol_V2.t_commands.CMD_GET_CONTROLLER_TYPE).ToString = type
    End Function

    ''' <summary>The protocol version the motor answers with: V2 is tried first, then V1, then ClimateTalk.</summary>
    Public Function RequestCommunicationProtocolVersion(ByVal address As Byte) As Integer
        ' Failed probes add errors; the saved text is put back once a family answers and kept with
        ' the new errors when none does.
        Dim savedError As String = m_ErrorMessage
        For Each family As Integer In New Integer() {V2, V1, ClimateTalkProtocol}
            Dim v As Integer = Version(family, address)
            If v <> 0 Then
                m_ErrorMessage = savedError
                ' The version byte of the first family to answer is returned, not the family
                ' constant.
                Return v
            End If
        Next
        Return 0
    End Function

    Public Function RequestMotorProgramVersionV1() As Integer
        Return Version(V1, 0)
    End Function
    Public Function RequestMotorProgramVersionV2(ByVal address As Byte) As Integer
        Return Version(V2, address)
    End Function
    Public Function RequestMotorProgramVersionClimateTalk() As Integer
        Return Version(ClimateTalkProtocol, 0)
    End Function

    Public Function RequestControllerRevisionV1() As Integer
        Return WordRequest(V1, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_REVISION)
    End Function
    Public Function RequestControllerRevisionV2(ByVal address As Byte) As Integer
        Return WordRequest(V2, address, Protocol_V2.t_commands.CMD_GET_CONTROLLER_REVISION)
    End Function
    Public Function RequestControllerRevisionClimateTalk() As Integer
        Return WordRequest(ClimateTalkProtocol, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_REVISION)
    End Function

    Public Function RequestControllerTypeV1() As Integer
        Return WordRequest(V1, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_TYPE)
    End Function
    Public Function RequestControllerTypeClimateTalk() As Integer
        Return WordRequest(ClimateTalkProtocol, 0, Protocol_V2.t_commands.CMD_GET_CONTROLLER_TYPE)
    End Function

    Public Function RequestSerialNumberV1() As String
        Return SerialNumber(V1, 0)
    End Function
    Public Function RequestSerialNumberV2(ByVal address As Byte) As String
        Return SerialNumber(V2, address)
    End Function
    Public Function RequestSerialNumberClimateTalk() As String
        Return SerialNumber(ClimateTalkProtocol, 0)
    End Function

    Public Function RequestSpeedV1() As Integer
        Return WordRequest(V1, 0, Protocol_V2.t_commands.CMD_GET_SPEED)
    End Function
    Public Function RequestSpeedV2(ByVal address As Byte) As Integer
        Return WordRequest(V2, address, Protocol_V2.t_commands.CMD_GET_SPEED)
    End Function
    Public Function RequestSpeedClimateTalk() As Integer
        Return WordRequest(ClimateTalkProtocol, 0, Protocol_V2.t_commands.CMD_GET_SPEED)
    End Function

    ''' <summary>Torque in percent of full torque; the motor sends tenths of a percent.</summary>
    Public Function RequestTorqueV1() As Double
        ' Tenths of a percent scaled down: 455 becomes 45.5.
        Return WordRequest(V1, 0, Protocol_V2.t_commands.CMD_GET_TORQUE) / 10.0R
    End Function
    Public Function RequestTorqueV2(ByVal address As Byte) As Double
        Return WordRequest(V2, address, Protocol_V2.t_commands.CMD_GET_TORQUE) / 10.0R
    End Function

    Public Function RequestTemperatureV1() As Double
        ' A missing reply reads as 0 degrees.
        Return SignedWord(MotorCommand(V1, 0, Protocol_V2.t_commands.CMD_GET_TEMPERATURE), 0)
    End Function
    Public Function RequestTemperatureV2(ByVal address As Byte) As Double
        Return SignedWord(MotorCommand(V2, address, Protocol_V2.t_commands.CMD_GET_TEMPERATURE), 0)
    End Function

    Public Function RequestVoltageV1() As Double
        Return WordRequest(V1, 0, Protocol_V2.t_commands.CMD_GET_VOLTAGE)
    End Function
    Public Function RequestVoltageV2(ByVal address As Byte) As Double
        Return WordRequest(V2, address, Protocol_V2.t_commands.CMD_GET_VOLTAGE)
    End Function

    Public Function RequestMultReadingsV1() As MultipleReadings
        Return Readings(V1, 0)
    End Function
    Public Function RequestMultReadingsV2(ByVal address As Byte) As MultipleReadings
        Return Readings(V2, address)
    End Function
    Public Function RequestOptPointClimateTalk() As MultipleReadings
        Return Readings(ClimateTalkProtocol, 0)
    End Function

    Public Function StopMotorV1() As Boolean
        Return Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_STOP_MOTOR)
    End Function
    Public Function StopMotorV2(ByVal address As Byte) As Boolean
        Return Acknowledged(V2, address, Protocol_V2.t_commands.CMD_STOP_MOTOR)
    End Function
    Public Function StopStartMotorClimateTalk(ByVal runStop As RunStop) As Boolean
        ' The RunStop value is the only data byte: 0 stops, 1 runs at speed 1.
        Return Acknowledged(ClimateTalkProtocol, 0, Protocol_V2.t_commands.CMD_RUN_STOP, CByte(runStop))
    End Function

    Public Function IsRBCECMMotorV1(ByVal revision As String, ByVal serial As String, ByVal type As String) As Boolean
        Return IsRBCECMMotor(V1, 0, revision, serial, type)
    End Function
    Public Function IsRBCECMMotorV2(ByVal revision As String, ByVal serial As String, ByVal type As String, ByVal address As Byte) As Boolean
        Return IsRBCECMMotor(V2, address, revision, serial, type)
    End Function
    Public Function IsRBCECMMotorClimateTalk(ByVal revision As String, ByVal serial As String, ByVal type As String) As Boolean
        Return IsRBCECMMotor(ClimateTalkProtocol, 0, revision, serial, type)
    End Function

    ''' <summary>Asks addresses 1, 2, … until count motors have answered; each address gets up to tries requests.</summary>
    Public Function EnumerateMotorsV2(ByVal count As Short, ByVal tries As Integer) As MotorCollection
        Dim found As New MotorCollection
        Dim savedError As String = m_ErrorMessage
        ' Addresses 1 to 254 are asked, and a count of 0 ends the search before any request.
        For address As Integer = 1 To 254
            If found.Count >= count Then Exit For
            ' A tries value of 0 or less still makes one attempt per address.
            For attempt As Integer = 1 To Math.Max(1, tries)
                If Version(V2, CByte(address)) <> 0 Then
                    found.Add(New Motor With {.Address = CShort(address)})
                    Exit For
                End If
            Next
            ' Addresses are given out in order, so the first silent one ends the search.
            If found.Count < address Then Exit For
        Next
        ' Errors from the silent address that ended the search are discarded.
        m_ErrorMessage = savedError
        Return found
    End Function

    Public Function EnumerateMotorProfilesV2(ByVal address As Byte) As Short
        Dim d() As Byte = MotorCommand(V2, address, Protocol_V2.t_commands.CMD_GET_PROFILE_COUNT)
        ' The first data byte is the count; no reply gives 0.
        Return If(d Is Nothing OrElse d.Length = 0, 0S, CShort(d(0)))
    End Function

    ''' <summary>Sends a V2 frame to any device. With waitForReply the reply's data is kept for GetReply and, if reply is given, copied into it.</summary>
    Public Function SendV2Command(ByVal device As Protocol_V2.t_device_codes, ByVal address As Byte, ByVal command As Protocol_V2.t_commands,
                                  ByVal data() As Byte, ByVal dataLength As Integer, ByVal waitForReply As Boolean, ByVal reply() As Byte) As Boolean
        ' A Nothing data array sends no data bytes, and a dataLength beyond the array takes only
        ' what exists.
        Dim payload() As Byte = If(data Is Nothing, New Byte() {}, data.Take(dataLength).ToArray())
        If Not waitForReply Then
            SyncLock m_Lock
                ' Without a reply wait nothing is read and m_LastReply keeps its old value; the
                ' next Send drops any reply still waiting.
                Return Send(BuildFrame(V2, CByte(device), address, CByte(command), payload), False)
            End SyncLock
        End If
        Dim d() As Byte = Exchange(V2, CByte(device), address, CByte(command), payload)
        If d Is Nothing Then Return False
        ' Kept for later GetReply calls.
        m_LastReply = d
        ' At most reply.Length bytes are copied; the rest of the caller's array is left as it was.
        If reply IsNot Nothing Then Array.Copy(d, reply, Math.Min(d.Length, reply.Length))
        Return True
    End Function

    ''' <summary>Copies at most maxLength bytes of the last reply into buffer from startIndex on; returns the count.</summary>
    Public Function GetReply(ByVal buffer() As Byte, ByVal maxLength As Integer, ByVal startIndex As Integer) As Integer
        ' startIndex must lie within buffer; a 10-byte reply, maxLength 8, a 12-byte buffer and
        ' startIndex 6 copy min(10, min(8, 6)) = 6 bytes.
        Dim count As Integer = Math.Min(m_LastReply.Length, Math.Min(maxLength, buffer.Length - startIndex))
        Array.Copy(m_LastReply, 0, buffer, startIndex, count)
        Return count
    End Function

    ''' <summary>The motor's firmware text, asked in the protocol the motor answers to.</summary>
    Public Function ReadFirmwareVersion(ByRef firmware As String, ByVal logTraffic As Boolean) As Boolean
        m_LogTraffic = logTraffic
        ' The returned number is passed on as the frame family, where 1 selects V1, 2 V2 and other
        ' values ClimateTalk; 0 means no family answered and skips the request.
        Dim family As Integer = RequestCommunicationProtocolVersion(0)
        Dim d() As Byte = If(family = 0, Nothing, MotorCommand(family, 0, Protocol_V2.t_commands.CMD_GET_FIRMWARE))
        m_LogTraffic = True
        If d Is Nothing Then
            AddError("The motor did not report its firmware version.")
            Return False
        End If
        ' Only trailing NULs and spaces are trimmed here.
        firmware = System.Text.Encoding.ASCII.GetString(d).TrimEnd(ChrW(0), " "c)
        Return True
    End Function

    Public Function WriteSingleByteSecMem(ByVal offsetLow As Byte, ByVal offsetHigh As Byte) As Boolean
        ' Sent to V2 address 0 with the two offset bytes as data.
        Return Acknowledged(V2, 0, Protocol_V2.t_commands.CMD_WRITE_TEST_BYTE, offsetLow, offsetHigh)
    End Function

#End Region

#Region " Test mode (X13 and endura) "

    Public Function EnterX13TestMode(ByVal logTraffic As Boolean) As Boolean
        m_LogTraffic = logTraffic
        ' Test mode is switched on with data byte 1; DisableTestModeFlag sends 0 for the same
        ' command.
        Dim ok As Boolean = Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_TEST_MODE, 1)
        m_LogTraffic = True
        Return ok
    End Function

    Public Function DisableTestModeFlag() As Boolean
        Return Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_TEST_MODE, 0)
    End Function

    Public Function SetRotation(ByVal direction As RotDirs) As Boolean
        Return Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_SET_ROTATION, CByte(direction))
    End Function

    ''' <summary>Runs the motor at signal percent of full torque.</summary>
    Public Function Go(ByVal signal As Single, ByVal logTraffic As Boolean) As Boolean
        m_LogTraffic = logTraffic
        ' The percent times 10 goes as a 16-bit word, e.g. 37.5 becomes 375, or {119, 1}; the
        ' start command is sent only when the torque demand was acknowledged.
        Dim ok As Boolean = Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_SET_TORQUE_DEMAND, WordBytes(CInt(signal * 10))) AndAlso
                            Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_START_MOTOR)
        m_LogTraffic = True
        Return ok
    End Function

    Public Function RequestSpeed(ByRef speed As Single, ByVal logTraffic As Boolean) As Boolean
        m_LogTraffic = logTraffic
        Dim d() As Byte = MotorCommand(V1, 0, Protocol_V2.t_commands.CMD_GET_SPEED)
        m_LogTraffic = True
        If d Is Nothing Then Return False
        ' On failure speed is left unchanged.
        speed = Word(d, 0)
        Return True
    End Function

    Public Function StopMotor(ByVal logTraffic As Boolean) As Boolean
        m_LogTraffic = logTraffic
        Dim ok As Boolean = Acknowledged(V1, 0, Protocol_V2.t_commands.CMD_STOP_MOTOR)
        m_LogTraffic = True
        Return ok
    End Function

#End Region

#Region " Test interface box "

    ''' <summary>
    ''' Set by TryPort and ReportTIBVersion; 0 until the module first answers.
    ''' </summary>
    Public ReadOnly Property TIB_Version() As Integer
        Get
            Return m_TIBVersion
        End Get
    End Property

    ''' <summary>The module's firmware version, 0 when it does not answer.</summary>
    Public Function ReportTIBVersion() As Integer
        Dim d() As Byte = PICommand("H"c)
        If d Is Nothing OrElse d.Length = 0 Then Return 0
        ' The cached TIB_Version is refreshed with each successful request.
        m_TIBVersion = d(0)
        Return m_TIBVersion
    End Function

    Public Function ResetTIB() As Boolean
        Return PICommand("A"c) IsNot Nothing
    End Function

    Public Function Reset_Lowercase_t_Command() As Boolean
        Return PICommand("t"c) IsNot Nothing
    End Function

    Public Function TurnOnTIB24VacOutput() As Boolean
        Return PICommand("G"c, 1) IsNot Nothing
    End Function

    Public Function TurnOffTIB24VacOutput() As Boolean
        Return PICommand("G"c, 0) IsNot Nothing
    End Function

    ''' <summary>Line frequency (Hz) and amplitude of the 24 VAC output.</summary>
    Public Function TIB_Uppercase_N_Command(ByVal frequency As Byte, ByVal amplitude As Byte) As Boolean
        Return PICommand("N"c, frequency, amplitude) IsNot Nothing
    End Function

    ''' <summary>Opto outputs (thermostat lines) of groups 1 and 2; T 0,0 also ends the real-time feedback.</summary>
    Public Function TIB_Uppercase_T_Command(ByVal group1 As Byte, ByVal group2 As Byte) As Boolean
        Return PICommand("T"c, group1, group2) IsNot Nothing
    End Function

    ''' <summary>PWM duty cycle in whole percent (module version 20 and later); the module takes it in tenths.</summary>
    Public Function TIB_Uppercase_X_Command(ByVal dutyCycle As Int16) As Boolean
        ' Whole percent times 10 as a word, low byte first: 55 becomes 550, or {38, 2}.
        Return PICommand("X"c, WordBytes(dutyCycle * 10)) IsNot Nothing
    End Function

    ''' <summary>PWM duty cycle in whole percent (modules before version 20).</summary>
    Public Function TIB_Uppercase_Y_Command(ByVal dutyCycle As Int16) As Boolean
        ' Clamped into one byte: -5 sends 0 and 300 sends 255.
        Return PICommand("Y"c, CByte(Math.Max(0, Math.Min(255, CInt(dutyCycle))))) IsNot Nothing
    End Function

    ''' <summary>X13 outputs: line frequency and the three opto groups.</summary>
    Public Function TIB_Lowercase_e_Command(ByVal frequency As Byte, ByVal group1 As Byte, ByVal group2 As Byte, ByVal group3 As Byte) As Boolean
        Return PICommand("e"c, frequency, group1, group2, group3) IsNot Nothing
    End Function

    ''' <summary>The opto inputs the motor answers with: bytes 1 and 2 are groups 1 and 2.</summary>
    Public Function TIB_Lowercase_c_Command() As Byte()
        Return PICommand("c"c)
    End Function

    ''' <summary>Feedback: group 1 is byte 1 OR byte 3, group 2 byte 2; bytes 4-5 pulse speed, 6-7 airflow.</summary>
    Public Function TIB_Lowercase_f_Command() As Byte()
        Return PICommand("f"c)
    End Function

    Public Function TIBGetMotorRPM() As Double
        ' Bytes 4 and 5 of the f reply as a word; no reply gives 0.
        Return Word(PICommand("f"c), 4)
    End Function

    Public Function TIBGetMotorRPM_CFM() As Double()
        Dim d() As Byte = PICommand("f"c)
        ' {speed, airflow} from bytes 4-5 and 6-7; both are 0 without a reply.
        Return New Double() {Word(d, 4), Word(d, 6)}
    End Function

#End Region

End Class
