Imports ECM_Objects

Public Class MotorProgrammingInterface
    ''' <summary>
    ''' Programming manager that owns the serial link to the motor; most public properties here read
    ''' and write straight through to it, so its port, serial number, option bits and status are
    ''' this class's state.
    ''' </summary>
    Private prgrm As ECM_ComPort_IO_Lib.ECMProgramMgr
    ''' <summary>
    ''' Web-service proxy built when the field initializes; GetProgramDataFromWeb downloads through
    ''' it, and DownloadTimeout and UseProduction store their settings on it.
    ''' </summary>
    Private m_ws As ECM_Proxy.FileOperationsProxy = New ECM_Proxy.FileOperationsProxy()
    ''' <summary>
    ''' Label holder with indices 0 to 3; PrintLabel reads slots 0 and 1, the fetch methods pass
    ''' slot 0 or the whole array to the data calls, and the constructor starts slots 0 and 1 as
    ''' empty strings.
    ''' </summary>
    Dim LabelDefinition(3) As String
    ''' <summary>
    ''' Seconds, not milliseconds; IsConnectionAvailable multiplies by 1000 on every call, so a
    ''' change applies to the next handshake.
    ''' </summary>
    Private _webTimeout As Double = 5 'web connection handshake timeout
    ''' <summary>
    ''' Seconds; the constructor and DownloadTimeout convert this to milliseconds for the proxy, so
    ''' 20 becomes 20000.
    ''' </summary>
    Private _downloadTimeout As Double = 20 'web connection timeout
    Private _fileDownloaded As Boolean = False

#Region " TEST TIMERS "
    ''' <summary>
    ''' Shared stopwatches belong to the type, not the instance, so two instances programming at
    ''' once reset and read the same timers.
    ''' </summary>
    Friend Shared ProgramMotorTime As New System.Diagnostics.Stopwatch
    Friend Shared TotalProgramTime As New System.Diagnostics.Stopwatch
    Friend Shared WebByteStreamTime As New System.Diagnostics.Stopwatch
    Friend Shared WebPresentTime As New System.Diagnostics.Stopwatch
    ''' <summary>
    ''' Built once when the shared fields initialize: four-digit year, then month and day padded to
    ''' two digits (month 3 becomes "03"), an underscore, the application title and ".log". A
    ''' process that keeps running past midnight keeps the day it started on. The timer file adds
    ''' "_Timer.csv" after the ".log".
    ''' </summary>
    Friend Shared TodaysFileName As String = Now.Year & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0") & "_" & My.Application.Info.Title & ".log"
#End Region

    ''' <summary>
    ''' Account name sent to the web service and also used as the plaintext for both hashes in
    ''' GetProgramDataFromWeb.
    ''' </summary>
    Private Const WS_Acct = "Programmer"
    ''' <summary>
    ''' Its UTF-8 bytes are the salt for the UniqueID hash, so that value depends on this constant
    ''' and WS_Acct alone, not on the OEM.
    ''' </summary>
    Private Const SLT2 As String = "SALT_PLACEHOLDER"
    ''' <summary>
    ''' Update builds its download address from this base, UPDATE_EXTENSION and the requested file
    ''' name, in that order.
    ''' </summary>
    Private Const CONNECTION_URL As String = "https://programmer.example/production/"
    Private Const UPDATE_EXTENSION As String = "bin/"

    ''' <summary>
    ''' Opens a new row in the timer CSV when logging is on. WebConnectionIsPresent and ProgramMotor
    ''' then append comma-terminated fields to that same row.
    ''' </summary>
    Public Sub New()
        prgrm = New ECM_ComPort_IO_Lib.ECMProgramMgr
        LabelDefinition(0) = String.Empty
        LabelDefinition(1) = String.Empty
        ' The And yields a nonzero integer only when the LogFile bit is set, and VB treats nonzero
        ' as True; the bits come from a manager just created, so this depends on that manager's
        ' starting options.
        If (prgrm.SetOptions And SetOptionTypes.LogFile) Then
            ' The row begins with a line break and a timestamp, which keeps each programming run
            ' on its own line of the CSV.
            System.IO.File.AppendAllText(IO.Path.Combine(LogFilePath, TodaysFileName & "_Timer.csv"), vbCrLf & Now.ToString & ", ")
        End If

        ' Any error from setting the proxy timeout is swallowed here, so construction still
        ' succeeds with the proxy's own timeout.
        Try
            m_ws.Timeout = (_downloadTimeout * 1000)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Single-bit flags combined in SetOptions (LogFile is bit 0, ForceWebUse is bit 7); each test
    ''' masks with And, so other bits may be set alongside without changing these checks.
    ''' </summary>
    Friend Enum SetOptionTypes
        LogFile = &H1
        ForceWebUse = &H80
    End Enum

    ''' <summary>
    ''' Backed by application settings, not by a field.
    ''' </summary>
    Public Property EnableSerialLogging() As Boolean
        Get
            Return My.MySettings.Default.LOG_SERIAL_TRAFFIC
        End Get
        Set(ByVal value As Boolean)
            ' Save runs on every set, so the choice persists to the user settings store at once
            ' and survives a restart.
            My.MySettings.Default.LOG_SERIAL_TRAFFIC = value
            My.MySettings.Default.Save()
        End Set
    End Property

    ''' <summary>
    ''' Total Elapsed connection time before we stop attempting to connect to the web programming service
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double - Defaults to 5 seconds</returns>
    ''' <remarks>Set to zero to skip the connection handshake</remarks>
    Public Property WebConnectionTimeout As Double
        Get
            Return _webTimeout
        End Get
        Set(value As Double)
            ' Only IsConnectionAvailable reads this value; unlike DownloadTimeout, nothing is
            ' pushed to the proxy. With zero the handshake loop never runs and reports no
            ' connection.
            _webTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' Total Elapsed time before we stop attempting to download program data from the web programming service
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double - Defaults to 20 seconds</returns>
    Public Property DownloadTimeout As Double
        Get
            Return _downloadTimeout
        End Get
        Set(value As Double)
            _downloadTimeout = value
            ' Keeps the proxy in step with the field, so 30 seconds becomes 30000 ms. No Try
            ' surrounds this, unlike the constructor, so an error from the proxy reaches the
            ' caller.
            Me.WebServiceProxy.Timeout = value * 1000
        End Set
    End Property

    ''' <summary>
    ''' Determine which web server to act as the SQL data load host
    ''' </summary>
    ''' <returns>TRUE if production environment is desired</returns>
    Public Property UseProduction As Boolean
        Get
            ' Stored only on the proxy; this class keeps no copy, so the proxy's default applies
            ' until this is set.
            Return m_ws.UploadToProduction
        End Get
        Set(value As Boolean)
            m_ws.UploadToProduction = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to the manager. AutoDetectCom returns a port number the caller can assign here.
    ''' </summary>
    Public Property ComPort() As Int16
        Get
            Return prgrm.ComPort
        End Get
        Set(ByVal Value As Int16)
            prgrm.ComPort = Value
        End Set
    End Property

    Public Property SerialNumber() As String
        Get
            Return prgrm.Serial_Number
        End Get
        Set(ByVal Value As String)
            prgrm.Serial_Number = Value
        End Set
    End Property

    ''' <summary>
    ''' Writing replaces every option bit at once. To turn on one flag and keep the others, combine
    ''' it with the current value using Or, e.g. current &amp;H01 Or &amp;H80 gives &amp;H81.
    ''' </summary>
    Public Property SetOptions() As Int32
        Get
            Return prgrm.SetOptions
        End Get
        Set(ByVal Value As Int32)
            prgrm.SetOptions = Value
        End Set
    End Property

    ''' <summary>
    ''' GetProgramDataFromLocal writes 2000 here when a line-file conversion returns nothing, and
    ''' sets Status_String to the conversion's message.
    ''' </summary>
    Public Property Status_Code() As Int16
        Get
            Return prgrm.Status_Code
        End Get
        Set(ByVal Value As Int16)
            prgrm.Status_Code = Value
        End Set
    End Property

    Public Property Status_String() As String
        Get
            Return prgrm.Status_String
        End Get
        Set(ByVal Value As String)
            prgrm.Status_String = Value
        End Set
    End Property

    Public Property RecoveryFilePath() As String
        Get
            Return prgrm.RecoveryPath
        End Get
        Set(ByVal Value As String)
            prgrm.RecoveryPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Directory of the executing assembly's first module, with a trailing backslash. Update writes
    ''' downloaded files into this same directory.
    ''' </summary>
    Public ReadOnly Property UpdatePath As String
        Get
            Return IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) & "\"
        End Get
    End Property

    ''' <summary>
    ''' Always runs the full handshake first, so a call can take up to WebConnectionTimeout even
    ''' when the result is then forced. With ForceWebUse set and checkForFile True, the result is
    ''' True whatever the handshake found. Otherwise the handshake result stands. For example, with
    ''' options &amp;H81, a failed handshake and checkForFile True, it returns True and logs "True,
    ''' True, n, ". With options &amp;H01 and the same failure it logs "False, False, n, ".
    ''' </summary>
    Private ReadOnly Property WebConnectionIsPresent(Optional ByVal checkForFile As Boolean = False) As Boolean
        Get
            Dim thisConnectionIsPresent As Boolean = False
            thisConnectionIsPresent = IsConnectionAvailable()

            If prgrm.SetOptions And SetOptionTypes.ForceWebUse Then
                If checkForFile Then
                    thisConnectionIsPresent = True

                    If prgrm.SetOptions And SetOptionTypes.LogFile Then
                        ' Appends three fields to the row the constructor opened: whether forcing
                        ' applied, the final result, and the elapsed milliseconds of the shared
                        ' WebPresentTime stopwatch.
                        System.IO.File.AppendAllText(IO.Path.Combine(LogFilePath, TodaysFileName & "_Timer.csv"), "True, " & thisConnectionIsPresent.ToString() & ", " & WebPresentTime.ElapsedMilliseconds.ToString() & ", ")
                    End If
                Else
                    If prgrm.SetOptions And SetOptionTypes.LogFile Then
                        System.IO.File.AppendAllText(IO.Path.Combine(LogFilePath, TodaysFileName & "_Timer.csv"), "False, " & thisConnectionIsPresent.ToString() & ", " & WebPresentTime.ElapsedMilliseconds.ToString() & ", ")
                    End If
                End If
            Else
                If prgrm.SetOptions And SetOptionTypes.LogFile Then
                    System.IO.File.AppendAllText(IO.Path.Combine(LogFilePath, TodaysFileName & "_Timer.csv"), "False, " & thisConnectionIsPresent.ToString() & ", " & WebPresentTime.ElapsedMilliseconds.ToString() & ", ")
                End If

            End If

            Return thisConnectionIsPresent
        End Get
    End Property


#Region " Web Connection Variables & Helper Methods "
    Private ReadOnly Property WebServiceProxy() As ECM_Proxy.FileOperationsProxy
        Get
            Return m_ws
        End Get
    End Property
    Private _logFilePath As String = Nothing
    ''' <summary>
    ''' Computed once and cached in _logFilePath. It starts as the common documents folder, then
    ''' becomes that folder plus the assembly's company name, and the subfolder is created if
    ''' missing. If reading the company attribute or creating the folder throws, the catch keeps the
    ''' common documents path, and that fallback is the value cached.
    ''' </summary>
    Private ReadOnly Property LogFilePath() As String
        Get
            If _logFilePath IsNot Nothing Then
                Return _logFilePath
            End If
            _logFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)

            Try
                Dim Company As System.Reflection.AssemblyCompanyAttribute = System.Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly(), GetType(System.Reflection.AssemblyCompanyAttribute))
                If Not IO.Directory.Exists(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Company.Company)) Then
                    IO.Directory.CreateDirectory(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Company.Company))
                    _logFilePath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Company.Company)
                End If
                ' Set again outside the If, so the company subfolder is used whether it already
                ' existed or was just created.
                _logFilePath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Company.Company)
            Catch ex As Exception

            End Try

            Return _logFilePath

        End Get
    End Property

    ''' <summary>
    ''' Downloads the named file from the update location and writes it beside the executing
    ''' assembly. FileMode.Create overwrites any file already there with that name.
    ''' </summary>
    Private Sub Update(ByVal dll As String)
        Try
            Using sResp As Net.HttpWebResponse = CType(CType(Net.WebRequest.Create(CONNECTION_URL & UPDATE_EXTENSION & dll), Net.HttpWebRequest).GetResponse, Net.HttpWebResponse)
                Dim sResponseStream As IO.Stream = sResp.GetResponseStream
                ' The buffer is sized from the response's declared ContentLength.
                Dim buffer As Byte() = New Byte(sResp.ContentLength) {}
                Dim sizeLeft As Integer = buffer.Length
                Dim bytesReadSoFar As Integer = 0
                Dim thisByteCount As Integer
                While sizeLeft > 0
                    ' Read may return fewer bytes than asked, so the loop advances the offset and
                    ' shrinks the request until the buffer is full or the stream ends. A zero-byte
                    ' read ends it, and only bytesReadSoFar bytes are written.
                    thisByteCount = sResponseStream.Read(buffer, bytesReadSoFar, sizeLeft)
                    If thisByteCount = 0 Then Exit While

                    bytesReadSoFar = bytesReadSoFar + thisByteCount
                    sizeLeft = sizeLeft - thisByteCount
                End While
                Dim localDLL As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) & "\"
                Using FL As IO.FileStream = New IO.FileStream(localDLL & dll, IO.FileMode.Create, IO.FileAccess.Write)
                    FL.Write(buffer, 0, bytesReadSoFar)
                    sResponseStream.Close()
                    FL.Close()
                End Using
            End Using
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so HTTP and file errors reach
            ' the caller unchanged.
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Searches through eePort locations for possible previous turn on and/or turn off programming code and restarts the process.  Old school IO Network recover mode.  May not be necessary with turn-on functionality present in the IO Network drive
    ''' </summary>
    ''' <param name="SerialNumber">Leave blank, since the method ignores the serial number anyway...</param>
    ''' <returns>TRUE if successful programmed</returns>
    Public Function RecoverCorruptedMotor(ByVal SerialNumber As String) As Boolean
        ' The result comes straight from the manager; this class adds no checks or logging.
        Return prgrm.RecoverMotor(SerialNumber)
    End Function

    ''' <returns>TRUE if motor is connected to the ECM board</returns>
    Public Function MotorIsConnected() As Boolean
        Return prgrm.MotorConnected()
    End Function

    ''' <summary>
    ''' Initiates the label print routine
    ''' </summary>
    ''' <param name="PrinterName">Empty string uses default printer</param>
    ''' <param name="preview">Set to TRUE to view before print to screen</param>
    ''' <param name="copies">1 default</param>
    Public Sub PrintLabel(ByVal PrinterName As String, Optional ByVal preview As Boolean = False, Optional ByVal copies As Integer = 1)
        ' Prints nothing when slot 0 is empty. A non-empty slot 1 selects the multi-label routine,
        ' which receives the whole LabelDefinition array rather than one decoded label.
        If LabelDefinition(0) <> String.Empty Then
            If LabelDefinition(1) = String.Empty Then 'it's just one label to print...
                Dim thisLabel As ECM_Objects.LabelInfo = New ECM_Objects.LabelInfo(True)
                ' Slot 0 holds an encoded definition; LabelInfo decodes it into the report
                ' definition and calculated values table that the printer is given.
                thisLabel.EncodedReportDefinition = LabelDefinition(0)
                Dim rp As RegalBeloit.Reports.ReportPrinter = New RegalBeloit.Reports.ReportPrinter
                rp.PrintReport(thisLabel.ReportDefinition, thisLabel.CalcValuesTable, preview, copies, PrinterName, False, False, True)
            Else
                Dim thisLabel As ECM_Objects.LabelInfo = New ECM_Objects.LabelInfo(True)
                Dim rp As RegalBeloit.Reports.ReportPrinter = New RegalBeloit.Reports.ReportPrinter
                rp.PrintReport_2P3(preview, LabelDefinition, copies, PrinterName, False)
            End If
        End If
    End Sub

    ''' <param name="myByteStream">the completed byte stream to program WITHOUT the custom dealer prefix</param>
    Public Function ProgramMotor(ByVal myByteStream As String) As Boolean
        ' Reset then Start, so the time covers only this call. If the manager throws, the
        ' stopwatch is left running and nothing is appended to the log.
        ProgramMotorTime.Reset()
        ProgramMotorTime.Start()

        Dim retVal As Boolean = prgrm.ProgramMotor(myByteStream)

        ProgramMotorTime.Stop()
        If prgrm.SetOptions And SetOptionTypes.LogFile Then
            ' Appends the programming time after the web fields, closing this run's CSV row.
            System.IO.File.AppendAllText(IO.Path.Combine(LogFilePath, TodaysFileName & "_Timer.csv"), ProgramMotorTime.ElapsedMilliseconds.ToString() & ", ")
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Fetch the program data from place (Web or local file) does not compute the byte stream
    ''' </summary>
    ''' <param name="FullFilePathAndName">The complete file and path location of the program and key</param>
    ''' <param name="ProgramName">The program model to look for from the location</param>
    ''' <param name="OEM">OEM Name for accounting purposes.  May be used to help filter out labels.</param>
    ''' <returns>empty string </returns>
    Public Function GetProgramDataFromWeb(ByVal FullFilePathAndName As String, ByVal ProgramName As String, ByVal OEM As String, Optional PlantFilter As String = "") As String
        ' Both branches return whatever string the web service sends back. Service errors are
        ' rethrown to the caller, not turned into an empty result.
        Dim retVal As String = String.Empty
        Dim Signature As String = String.Empty
        Dim UniqueID As String = String.Empty

        ' An empty path returns an empty string before any hashing or network call.
        If FullFilePathAndName = "" Then Return retVal

        ' Chooses the branch by whether the path text contains either application file extension
        ' anywhere, so a folder name holding that text also selects the database branch.
        If (FullFilePathAndName.Contains(ECM_Objects.ECM_Application.AppFileType) Or FullFilePathAndName.Contains(ECM_Objects.ECM_Application.AppLegacyFileType)) Then
            Dim DB As ECM_Objects.ECM_Application = New ECM_Objects.ECM_Application("")
            DB.Load(FullFilePathAndName, PlantFilter)
            For Each program As ECM_Objects.ECM_Model In DB.Models
                If program.MdlName = ProgramName Then Exit For
            Next

            ' Signature hashes "Programmer" plus the OEM, salted with the OEM's bytes. For OEM
            ' "AB", 12 plaintext bytes plus 2 salt bytes are hashed with MD5, and the 16-byte
            ' digest plus those 2 salt bytes give 18 bytes, which is 24 Base64 characters.
            Signature = ComputeHash(WS_Acct & OEM, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM))
            ' UniqueID is a SHA1 of the account name salted with SLT2: a 20-byte digest followed
            ' by the salt, Base64-encoded.
            UniqueID = ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(SLT2))

            Try
                ' The service identifies the database by its file name without folder or
                ' extension; for "C:\data\plant.ext" that is "plant".
                Dim idOfDB As String = IO.Path.GetFileNameWithoutExtension(FullFilePathAndName)
                retVal = Me.WebServiceProxy.GetProgramData_V2(WS_Acct, Signature, UniqueID, OEM, idOfDB, ProgramName, LabelDefinition(0), False, True)
                _fileDownloaded = True
            Catch ex As Exception
                Throw ex
            End Try
        Else 'this is a line file
            Signature = ComputeHash(WS_Acct & OEM, "MD5", System.Text.Encoding.UTF8.GetBytes(OEM))
            UniqueID = ComputeHash(WS_Acct, "SHA1", System.Text.Encoding.UTF8.GetBytes(SLT2))
            ' A line file is read into one string by the file utility and sent whole; the service
            ' then works from that content rather than a database id.
            Dim CustomerLine As String = ECM_Objects.FileUtility.File2Line(FullFilePathAndName, "")

            Try
                retVal = Me.WebServiceProxy.GetProgramDataFromLine(WS_Acct, Signature, UniqueID, OEM, CustomerLine, ProgramName, LabelDefinition)
                _fileDownloaded = True
            Catch ex As Exception
                Throw ex
            End Try
        End If

        _fileDownloaded = False
        Return retVal
    End Function

    ''' <summary>
    ''' Fetch the program data from place (Web or local file) does not compute the byte stream
    ''' </summary>
    ''' <param name="FullFilePathAndName">The complete file and path location of the program and key</param>
    ''' <param name="ProgramName">The program model to look for from the location</param>
    ''' <param name="OEM">Empty string uses default OEM within the file. Populates the customer letters of the program during the database coh=nversion</param>
    ''' <returns>empty string </returns>
    Public Function GetProgramDataFromLocal(ByVal FullFilePathAndName As String, ByVal ProgramName As String, ByVal OEM As String, Optional PlantFilter As String = "") As String
        ' Builds the program data locally, without contacting the web service. A database file
        ' yields the distributor file for the named model; any other file is treated as a line
        ' file.
        Dim retVal As String = String.Empty
        Dim DB As ECM_Objects.ECM_Application

        If FullFilePathAndName = "" Then Return retVal

        If (FullFilePathAndName.Contains(ECM_Objects.ECM_Application.AppFileType) Or FullFilePathAndName.Contains(ECM_Objects.ECM_Application.AppLegacyFileType)) Then
            DB = New ECM_Objects.ECM_Application("")
            DB.Load(FullFilePathAndName, PlantFilter)

            ' Every model is checked against the name with an exact match. A name that matches no
            ' model returns an empty string, and if several models match, the last one's result is
            ' returned.
            For Each thisProgram As ECM_Objects.ECM_Model In DB.Models
                If thisProgram.MdlName = ProgramName Then
                    Dim CrossProgramMemoryMapData() As String = Nothing
                    Dim CrossProgramBlackBoxData() As String = Nothing
                    ' Looks up which other product types the selected model can also program. Each
                    ' recognized type adds one entry to the header and black-box arrays and merges
                    ' into the shared mapping dictionary; types not handled by the Select are
                    ' skipped.
                    Dim crossPrograms() As ECM_Objects.UserMemory.ProductTypes = thisProgram.CrossProgrammingLookup(thisProgram.MotorProductType)
                    Dim CrossProgramMapping As New Dictionary(Of String, String)
                    Dim thisCrossProgramCount As Integer = 0
                    If Not crossPrograms Is Nothing Then
                        For Each mdl As ECM_Objects.UserMemory.ProductTypes In crossPrograms
                            Select Case mdl
                                Case ECM_Objects.UserMemory.ProductTypes.Franklin_Open_Loop_Control_Board_Pro_MPTL_Format, ECM_Objects.UserMemory.ProductTypes.MPT_Liquid_Primary_Open_Loop_Board_Pro
                                    Dim thisProg As ECM_Objects.ECM_Model_Endura_Pro = New ECM_Objects.ECM_Model_Endura_Pro("")
                                    ' Each case copies the selected model into the model class for
                                    ' that product type, so the extra header, mapping and
                                    ' black-box data follow that type's layout.
                                    thisProg.CopyProperties(thisProgram)
                                    ' GUIDAutoUpdateAllowed is False while the customer letters
                                    ' are written and ends at the value it had before; the same
                                    ' pattern repeats in each case and for the main program below.
                                    If thisProg.EE.GUIDAutoUpdateAllowed Then
                                        thisProg.EE.GUIDAutoUpdateAllowed = False

                                        thisProg.EE.CustomerLetters = OEM

                                        thisProg.EE.GUIDAutoUpdateAllowed = True
                                    Else
                                        thisProg.EE.CustomerLetters = OEM
                                    End If
                                    ' The arrays grow by one per recognized cross type and stay
                                    ' Nothing when none applies; DistributorFile_V2 receives them
                                    ' in either state.
                                    Array.Resize(CrossProgramMemoryMapData, thisCrossProgramCount + 1)
                                    Array.Resize(CrossProgramBlackBoxData, thisCrossProgramCount + 1)
                                    CrossProgramMemoryMapData(thisCrossProgramCount) = thisProg.AdditionalHeaderData_V2()
                                    ' The dictionary is passed in and replaced by the returned
                                    ' one, so each cross program's mapping builds on the earlier
                                    ' ones.
                                    CrossProgramMapping = thisProg.AdditionalMemoryMapData(CrossProgramMapping)
                                    CrossProgramBlackBoxData(thisCrossProgramCount) = thisProg.AdditionalBlakBoxData()
                                    thisCrossProgramCount = thisCrossProgramCount + 1
                                Case ECM_Objects.UserMemory.ProductTypes.MPT_Liquid_Primary_Closed_Loop_Board_Pro
                                    Dim thisProg As ECM_Objects.ECM_Model_Endura = New ECM_Objects.ECM_Model_Endura("")
                                    thisProg.CopyProperties(thisProgram)
                                    If thisProg.EE.GUIDAutoUpdateAllowed Then
                                        thisProg.EE.GUIDAutoUpdateAllowed = False

                                        thisProg.EE.CustomerLetters = OEM

                                        thisProg.EE.GUIDAutoUpdateAllowed = True
                                    Else
                                        thisProg.EE.CustomerLetters = OEM
                                    End If
                                    Array.Resize(CrossProgramMemoryMapData, thisCrossProgramCount + 1)
                                    Array.Resize(CrossProgramBlackBoxData, thisCrossProgramCount + 1)
                                    CrossProgramMemoryMapData(thisCrossProgramCount) = thisProg.AdditionalHeaderData_V2()
                                    CrossProgramMapping = thisProg.AdditionalMemoryMapData(CrossProgramMapping)
                                    CrossProgramBlackBoxData(thisCrossProgramCount) = thisProg.AdditionalBlakBoxData()
                                    thisCrossProgramCount = thisCrossProgramCount + 1
                                Case ECM_Objects.UserMemory.ProductTypes.MPT_Liquid_Secondary_Open_Loop_Board_Pro
                                    Dim thisProg As ECM_Objects.ECM_Model_Endura_Pro = New ECM_Objects.ECM_Model_Endura_Pro("")
                                    thisProg.CopyProperties(thisProgram)
                                    If thisProg.EE.GUIDAutoUpdateAllowed Then
                                        thisProg.EE.GUIDAutoUpdateAllowed = False

                                        thisProg.EE.CustomerLetters = OEM

                                        thisProg.EE.GUIDAutoUpdateAllowed = True
                                    Else
                                        thisProg.EE.CustomerLetters = OEM
                                    End If
                                    Array.Resize(CrossProgramMemoryMapData, thisCrossProgramCount + 1)
                                    Array.Resize(CrossProgramBlackBoxData, thisCrossProgramCount + 1)
                                    CrossProgramMemoryMapData(thisCrossProgramCount) = thisProg.AdditionalHeaderData_V2()
                                    CrossProgramMapping = thisProg.AdditionalMemoryMapData(CrossProgramMapping)
                                    CrossProgramBlackBoxData(thisCrossProgramCount) = thisProg.AdditionalBlakBoxData()
                                    thisCrossProgramCount = thisCrossProgramCount + 1
                                Case ECM_Objects.UserMemory.ProductTypes.MPT_Large_Single_Slope
                                    Dim thisProg As ECM_Objects.ECM_Model_MPT_28 = New ECM_Objects.ECM_Model_MPT_28("")
                                    thisProg.CopyProperties(thisProgram)
                                    If thisProg.EE.GUIDAutoUpdateAllowed Then
                                        thisProg.EE.GUIDAutoUpdateAllowed = False

                                        thisProg.EE.CustomerLetters = OEM

                                        thisProg.EE.GUIDAutoUpdateAllowed = True
                                    Else
                                        thisProg.EE.CustomerLetters = OEM
                                    End If
                                    Array.Resize(CrossProgramMemoryMapData, thisCrossProgramCount + 1)
                                    Array.Resize(CrossProgramBlackBoxData, thisCrossProgramCount + 1)
                                    CrossProgramMemoryMapData(thisCrossProgramCount) = thisProg.AdditionalHeaderData_V2()
                                    CrossProgramMapping = thisProg.AdditionalMemoryMapData(CrossProgramMapping)
                                    CrossProgramBlackBoxData(thisCrossProgramCount) = thisProg.AdditionalBlakBoxData()
                                    thisCrossProgramCount = thisCrossProgramCount + 1
                                Case ECM_Objects.UserMemory.ProductTypes.MPT_Large_Dual_Slope
                                    Dim thisProg As ECM_Objects.ECM_Model_MPT_29 = New ECM_Objects.ECM_Model_MPT_29("")
                                    thisProg.CopyProperties(thisProgram)
                                    If thisProg.EE.GUIDAutoUpdateAllowed Then
                                        thisProg.EE.GUIDAutoUpdateAllowed = False

                                        thisProg.EE.CustomerLetters = OEM

                                        thisProg.EE.GUIDAutoUpdateAllowed = True
                                    Else
                                        thisProg.EE.CustomerLetters = OEM
                                    End If
                                    Array.Resize(CrossProgramMemoryMapData, thisCrossProgramCount + 1)
                                    Array.Resize(CrossProgramBlackBoxData, thisCrossProgramCount + 1)
                                    CrossProgramMemoryMapData(thisCrossProgramCount) = thisProg.AdditionalHeaderData_V2()
                                    CrossProgramMapping = thisProg.AdditionalMemoryMapData(CrossProgramMapping)
                                    CrossProgramBlackBoxData(thisCrossProgramCount) = thisProg.AdditionalBlakBoxData()
                                    thisCrossProgramCount = thisCrossProgramCount + 1
                            End Select
                        Next
                    End If

                    If thisProgram.EE.GUIDAutoUpdateAllowed Then
                        thisProgram.EE.GUIDAutoUpdateAllowed = False

                        thisProgram.EE.CustomerLetters = OEM

                        thisProgram.EE.GUIDAutoUpdateAllowed = True
                    Else
                        thisProgram.EE.CustomerLetters = OEM
                    End If
                    ' Combines the main program, the OEM, label slot 0 and the collected
                    ' cross-program data into the returned string.
                    retVal = thisProgram.DistributorFile_V2(OEM, LabelDefinition(0), False, CrossProgramMemoryMapData, CrossProgramMapping, CrossProgramBlackBoxData)

                End If
            Next

        Else 'this is a line file
            Dim LineProgram As ECM_Objects.ECM_Model_X13 = New ECM_Objects.ECM_Model_X13("")
            Dim message As String = String.Empty
            OEM = FullFilePathAndName.Substring(FullFilePathAndName.LastIndexOf("."))
            retVal = LineProgram.DistributorFile2P3(FullFilePathAndName, OEM, LabelDefinition, message, False)

            ' An empty result marks failure: Status_Code and Status_String write through to the
            ' manager, with the message the converter filled in.
            If retVal = String.Empty Then
                Status_Code = 2000
                Status_String = message
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Repeatedly requests the fixed service page through the system default proxy with default
    ''' credentials, until one response arrives or _webTimeout seconds pass. There is no pause
    ''' between attempts, and a single blocked request can run past the deadline, because the clock
    ''' is only checked between attempts.
    ''' </summary>
    Private Function IsConnectionAvailable() As Boolean
        Dim WebConnectionWatch As Stopwatch = New Stopwatch()
        WebConnectionWatch.Reset()
        Dim resp As Boolean = False
        Dim Req As System.Net.WebRequest = System.Net.WebRequest.Create(New Uri("http://programmer.example/production/stringoperations.asmx"))
        Req.Proxy = System.Net.WebRequest.DefaultWebProxy()
        Req.Credentials = System.Net.CredentialCache.DefaultCredentials
        Req.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
        WebConnectionWatch.Start()

        While WebConnectionWatch.ElapsedMilliseconds < (_webTimeout * 1000)

            If resp Then    'move on if connection is good!
                Exit While
            Else            'try for the alloted web timeout duration
                Try
                    ' Closing the response at once frees the connection; only reaching the server
                    ' matters here.
                    Req.GetResponse.Close()
                    Req = Nothing
                    resp = True
                Catch ex As Exception
                    ' A fresh request is built after every failure, because a WebRequest object
                    ' cannot be sent a second time.
                    Req = System.Net.WebRequest.Create(New Uri("http://programmer.example/production/stringoperations.asmx"))
                    Req.Proxy = System.Net.WebRequest.DefaultWebProxy()
                    Req.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Req.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                    resp = False
                End Try
            End If
        End While

        WebConnectionWatch.Stop()
        Return resp
    End Function

    ''' <summary>
    ''' The port number comes from the manager; assign it to ComPort to use it.
    ''' </summary>
    Public Function AutoDetectCom() As Short
        Return prgrm.AutoDetectCom()
    End Function

    '''-----------------------------------------------------------------------------
    '''******************************************************************************
    '''
    ''' ComputeHash -
    '''
    ''' <summary>
    ''' Computed the hash value for the sentitive data
    ''' </summary>
    '''******************************************************************************
    '''-----------------------------------------------------------------------------
    Public Shared Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, ByVal saltBytes() As Byte) As String

        ' A null salt is rejected at once; an empty salt array is accepted and adds nothing to the
        ' input or the output.
        If (saltBytes Is Nothing) Then
            Throw New Exception("Hash calculation error.")
        End If

        ' Convert plain text into a byte array.
        Dim plainTextBytes() As Byte
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold plain text and salt.
        Dim plainTextWithSaltBytes(plainTextBytes.Length + saltBytes.Length - 1) As Byte

        ' Copy plain text bytes into resulting array.
        Dim i As Integer
        For i = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(i) = plainTextBytes(i)
        Next

        ' Append salt bytes to the resulting array.
        For i = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainTextBytes.Length + i) = saltBytes(i)
        Next

        ' Because we support multiple hashing algorithms, we must define
        ' hash object as a common (abstract) base class. We will specify the
        ' actual hashing algorithm class later during object creation.
        Dim hash As System.Security.Cryptography.HashAlgorithm

        ' Make sure hashing algorithm name is specified.
        If (hashAlgorithm Is Nothing) Then
            ' A null name becomes empty, which falls to Case Else and selects MD5.
            hashAlgorithm = ""
        End If

        ' Initialize appropriate hashing algorithm class.
        Select Case hashAlgorithm.ToUpper()
            Case "SHA1"
                hash = New System.Security.Cryptography.SHA1Managed()
            Case "SHA256"
                hash = New System.Security.Cryptography.SHA256Managed()
            Case "SHA384"
                hash = New System.Security.Cryptography.SHA384Managed()
            Case "SHA512"
                hash = New System.Security.Cryptography.SHA512Managed()
            Case Else
                hash = New System.Security.Cryptography.MD5CryptoServiceProvider()
        End Select

        ' Compute hash value of our plain text with appended salt.
        Dim hashBytes() As Byte
        ' The digest covers plaintext followed by salt. For a 3-byte text and a 2-byte salt, 5
        ' bytes are hashed.
        hashBytes = hash.ComputeHash(plainTextWithSaltBytes)

        ' Create array which will hold hash and original salt bytes.
        Dim hashWithSaltBytes(hashBytes.Length + saltBytes.Length - 1) As Byte

        ' Copy hash bytes into resulting array.
        For i = 0 To hashBytes.Length - 1
            hashWithSaltBytes(i) = hashBytes(i)
        Next

        ' Append salt bytes to the result.
        For i = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + i) = saltBytes(i)
        Next

        ' Convert result into a base64-encoded string.
        Dim hashValue As String
        ' The salt is appended after the digest, so a reader can split the decoded bytes by the
        ' algorithm's digest length (16 for MD5, 20 for SHA1) to recover it.
        hashValue = Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.
        Return hashValue
    End Function

End Class
