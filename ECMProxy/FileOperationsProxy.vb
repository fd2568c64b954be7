''' <summary>
''' Routes each request for program files, program data and lookup lists to one of two web-service
''' clients, production or development, chosen by UploadToProduction at the moment of the call. Both
''' clients are built in the constructor, and the Timeout setter pushes its value to both of them.
''' Most methods pass their arguments straight through and return results either as the return value
''' or through ByRef parameters that the service fills. GetFilesByOEMCode alone reshapes a result,
''' copying the service's metadata records into ECM_Objects.ProgramMetadata items. Exceptions raised
''' by either client are rethrown to the caller.
''' </summary>
Public Class FileOperationsProxy
    ''' <summary>
    ''' Each instance has its own two clients, so a Timeout set through one proxy applies to its
    ''' calls alone.
    ''' </summary>
    Private ws As ECM_Proxy.FileOperationsWebReference.FileOperations
    Private ws_dev As ECM_Proxy.FileOperationsDevWebReference.FileOperations
    ''' <summary>
    ''' It defaults to production.
    ''' </summary>
    Private _uploadToProd As Boolean = True
    ''' <summary>
    ''' Every method reads this on each call rather than once at construction, so changing it
    ''' between two calls sends the second call to the other client.
    ''' </summary>
    Public Property UploadToProduction() As Boolean
        Get
            Return Me._uploadToProd
        End Get
        Set(ByVal value As Boolean)
            Me._uploadToProd = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the last value given to Timeout and is never read back from the clients, so Get
    ''' returns 0 until the setter has run, whatever the clients' own timeouts are.
    ''' </summary>
    Private _timeout As Integer
    Public Property Timeout() As Integer
        Get
            Return _timeout
        End Get
        Set(ByVal value As Integer)
            _timeout = value
            ' Both clients get the value, not only the one the flag currently selects, so a later
            ' change of UploadToProduction keeps the same timeout.
            ws.Timeout = value
            ws_dev.Timeout = value
        End Set
    End Property
    ''' <summary>
    ''' Both clients must exist before any call, because the Timeout setter writes to both of them
    ''' without checking for Nothing.
    ''' </summary>
    Public Sub New()
        ws = New ECM_Proxy.FileOperationsWebReference.FileOperations
        ws_dev = New ECM_Proxy.FileOperationsDevWebReference.FileOperations
    End Sub
    ''' <summary>
    ''' Takes the name and the App payload as ready-made strings; the Boolean result comes straight
    ''' from the service.
    ''' </summary>
    Public Function LoadFile(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal Appname As String, ByVal App As String) As Boolean
        Try
            If UploadToProduction Then
                Return ws.LoadFile(Purpose, SRA, SRD, OEM, Appname, App)
            Else
                Return ws_dev.LoadFile(Purpose, SRA, SRD, OEM, Appname, App)
            End If
        Catch ex As Exception
            ' Any client failure, such as a timeout or a service fault, leaves through this
            ' rethrow; nothing is logged or retried.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the two string arguments from App: App.Info.AppName fills the name position and the
    ''' result of App.GetXML fills the last one, matching the string overload above. A Nothing App
    ''' or App.Info raises NullReferenceException inside the Try, and that exception is rethrown.
    ''' </summary>
    Public Function LoadFile(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As ECM_Objects.ECM_Application) As Boolean
        Try
            If UploadToProduction Then
                ' GetXML is evaluated only in the branch that runs, so it happens once per call.
                Return ws.LoadFile(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""))
            Else
                Return ws_dev.LoadFile(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uploads App and fetches the data for Pgm in a single service call,
    ''' LoadFileAndGetProgramData, rather than a LoadFile followed by a lookup; Lbl is ByRef, so the
    ''' service's value replaces the caller's string.
    ''' </summary>
    Public Function GetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As ECM_Objects.ECM_Application, ByVal Pgm As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.LoadFileAndGetProgramData(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID)
            Else
                Return ws_dev.LoadFileAndGetProgramData(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks up a program already held by the service, by AppName and PgmName. VB picks this
    ''' overload when the fifth argument is a String and Lbl is a single String; passing a String
    ''' array for Lbl selects the overload that calls GetProgramDataLegacy.
    ''' </summary>
    Public Function GetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramData(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID)
            Else
                Return ws_dev.GetProgramData(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same upload-and-fetch as the App overload of GetProgramData, but calls the New service
    ''' method and also forwards bolGetNewByteStream, which defaults to False.
    ''' </summary>
    Public Function GetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As ECM_Objects.ECM_Application, ByVal Pgm As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.LoadFileAndGetProgramDataNew(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.LoadFileAndGetProgramDataNew(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lookup by name through GetProgramDataNew, forwarding both optional flags unchanged.
    ''' </summary>
    Public Function GetProgramDataNew(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramDataNew(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.GetProgramDataNew(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Upload-and-fetch through the service's _V1 method; arguments are built exactly as in
    ''' GetProgramDataNew.
    ''' </summary>
    Public Function GetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As ECM_Objects.ECM_Application, ByVal Pgm As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.LoadFileAndGetProgramData_V1(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.LoadFileAndGetProgramData_V1(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Name-based _V1 lookup; it differs from GetProgramDataNew only in the service method it
    ''' calls.
    ''' </summary>
    Public Function GetProgramData_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramData_V1(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.GetProgramData_V1(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Upload-and-fetch through the _V2 service method; App is converted the same way as in the
    ''' other App overloads.
    ''' </summary>
    Public Function GetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As ECM_Objects.ECM_Application, ByVal Pgm As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.LoadFileAndGetProgramData_V2(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.LoadFileAndGetProgramData_V2(Purpose, SRA, SRD, OEM, App.Info.AppName, App.GetXML(""), Pgm, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Name-based _V2 lookup, with the same parameters as the _V1 overload.
    ''' </summary>
    Public Function GetProgramData_V2(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef Lbl As String, Optional ByVal ChkCID As Boolean = False, Optional ByVal bolGetNewByteStream As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramData_V2(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            Else
                Return ws_dev.GetProgramData_V2(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID, bolGetNewByteStream)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Here App is a plain String and is passed through unchanged; this call has no ChkCID
    ''' argument.
    ''' </summary>
    Public Function GetProgramData2P3_V1(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal App As String, ByVal Pgm As String, ByRef Lbl As String) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramData2P3_V1(Purpose, SRA, SRD, OEM, App, Pgm, Lbl)
            Else
                Return ws_dev.GetProgramData2P3_V1(Purpose, SRA, SRD, OEM, App, Pgm, Lbl)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Because Lbl is a String array here, this overload is reached only when an array is passed;
    ''' it calls the service's GetProgramDataLegacy, which may write back into the array.
    ''' </summary>
    Public Function GetProgramData(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef Lbl() As String, Optional ByVal ChkCID As Boolean = False) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramDataLegacy(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID)
            Else
                Return ws_dev.GetProgramDataLegacy(Purpose, SRA, SRD, OEM, AppName, PgmName, Lbl, ChkCID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Selects the program by LineData instead of an application name; Lbl is again an array passed
    ''' ByRef.
    ''' </summary>
    Public Function GetProgramDataFromLine(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal LineData As String, ByVal PgmName As String, ByRef Lbl() As String) As String
        Try
            If UploadToProduction Then
                Return ws.GetProgramDataFromLine(Purpose, SRA, SRD, OEM, LineData, PgmName, Lbl)
            Else
                Return ws_dev.GetProgramDataFromLine(Purpose, SRA, SRD, OEM, LineData, PgmName, Lbl)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the service's Boolean and hands the list back through FileList as one String; this
    ''' method does not parse it.
    ''' </summary>
    Public Function GetFilesList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByRef FileList As String) As Boolean
        Try
            If UploadToProduction Then
                Return ws.GetFilesList(Purpose, SRA, SRD, OEM, FileList)
            Else
                Return ws_dev.GetFilesList(Purpose, SRA, SRD, OEM, FileList)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Converts the service's records into ECM_Objects.ProgramMetadata so that callers never depend
    ''' on either web-reference type.
    ''' </summary>
    Public Function GetFilesByOEMCode(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMCode As String) As List(Of ECM_Objects.ProgramMetadata)
        Try
            ' Starts empty, so an empty array from the service gives an empty list rather than
            ' Nothing.
            Dim _PMList As New List(Of ECM_Objects.ProgramMetadata)

            If (UploadToProduction) Then
                ' The production and development references generate distinct ProgramMetadata
                ' types, so each branch needs its own typed loop. If the service returns Nothing,
                ' For Each throws NullReferenceException, which is rethrown below.
                Dim PMList_cl As FileOperationsWebReference.ProgramMetadata() = ws.GetFilesByOEMCode(Purpose, SRA, SRD, OEMCode)
                For Each PM As FileOperationsWebReference.ProgramMetadata In PMList_cl
                    ' Nine fields are copied one by one; a field that exists only on the service
                    ' type is dropped unless it is copied here and in the development loop too.
                    Dim NewPM As ECM_Objects.ProgramMetadata = New ECM_Objects.ProgramMetadata()
                    NewPM.PMID = PM.PMID
                    NewPM.FileName = PM.FileName
                    NewPM.HorsePower = PM.HorsePower
                    NewPM.LastUpdateDate = PM.LastUpdateDate
                    NewPM.MPTID = PM.MPTID
                    NewPM.OEMID = PM.OEMID
                    NewPM.PgmName = PM.PgmName
                    NewPM.PrtNbr = PM.PrtNbr
                    NewPM.Volts = PM.Volts
                    ' The list keeps the order of the service's array.
                    _PMList.Add(NewPM)
                Next
            Else
                ' Must stay in step, field for field, with the production loop above.
                Dim PMList_cl As FileOperationsDevWebReference.ProgramMetadata() = ws_dev.GetFilesByOEMCode(Purpose, SRA, SRD, OEMCode)
                For Each PM As FileOperationsDevWebReference.ProgramMetadata In PMList_cl
                    Dim NewPM As ECM_Objects.ProgramMetadata = New ECM_Objects.ProgramMetadata()
                    NewPM.PMID = PM.PMID
                    NewPM.FileName = PM.FileName
                    NewPM.HorsePower = PM.HorsePower
                    NewPM.LastUpdateDate = PM.LastUpdateDate
                    NewPM.MPTID = PM.MPTID
                    NewPM.OEMID = PM.OEMID
                    NewPM.PgmName = PM.PgmName
                    NewPM.PrtNbr = PM.PrtNbr
                    NewPM.Volts = PM.Volts
                    _PMList.Add(NewPM)
                Next
            End If

            Return _PMList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns nothing, so success shows only as the absence of an exception.
    ''' </summary>
    Public Sub DeleteProgram(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String)
        Try
            If UploadToProduction Then
                ws.DeleteProgram(Purpose, SRA, SRD, OEM, AppName, PgmName)
            Else
                ws_dev.DeleteProgram(Purpose, SRA, SRD, OEM, AppName, PgmName)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' List is ByRef, so after the call the caller's variable refers to the DataSet the service
    ''' hands back.
    ''' </summary>
    Public Sub GetOEMsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetOEMsList(Purpose, SRA, SRD, List)
            Else
                ws_dev.GetOEMsList(Purpose, SRA, SRD, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Like GetOEMsList, it takes no filter beyond the three common arguments.
    ''' </summary>
    Public Sub GetMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetMPTsList(Purpose, SRA, SRD, List)
            Else
                ws_dev.GetMPTsList(Purpose, SRA, SRD, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by the numeric OEMID rather than the OEM string the file-level methods take.
    ''' </summary>
    Public Sub GetPogramsMPTsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetPogramsMPTsList(Purpose, SRA, SRD, OEMID, List)
            Else
                ws_dev.GetPogramsMPTsList(Purpose, SRA, SRD, OEMID, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A Sub, so its only result is whatever the service writes into the Lbl array.
    ''' </summary>
    Public Sub GetProgramDataByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal OEMPartNumber As String, ByRef Lbl() As String, Optional ByVal ChkCID As Boolean = False)
        Try
            If UploadToProduction Then
                ws.GetProgramDataByPartNumber(Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID)
            Else
                ws_dev.GetProgramDataByPartNumber(Purpose, SRA, SRD, OEM, OEMPartNumber, Lbl, ChkCID)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by numeric OEMID and fills List by reference.
    ''' </summary>
    Public Sub GetPartsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetPartsList(Purpose, SRA, SRD, OEMID, List)
            Else
                ws_dev.GetPartsList(Purpose, SRA, SRD, OEMID, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by both OEMID and MPTID.
    ''' </summary>
    Public Sub GetVoltsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetVoltsList(Purpose, SRA, SRD, OEMID, MPTID, List)
            Else
                ws_dev.GetVoltsList(Purpose, SRA, SRD, OEMID, MPTID, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Takes the same two filters as GetVoltsList and calls the service's GetHPsList.
    ''' </summary>
    Public Sub GetHPsList(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetHPsList(Purpose, SRA, SRD, OEMID, MPTID, List)
            Else
                ws_dev.GetHPsList(Purpose, SRA, SRD, OEMID, MPTID, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by OEMID and MPTID and returns applications and programs together in one DataSet.
    ''' </summary>
    Public Sub GetAppsAndPgmsListByMPT(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal MPTID As Integer, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetAppsAndPgmsListByMPT(Purpose, SRA, SRD, OEMID, MPTID, List)
            Else
                ws_dev.GetAppsAndPgmsListByMPT(Purpose, SRA, SRD, OEMID, MPTID, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by OEMID and a part-number string.
    ''' </summary>
    Public Sub GetAppsAndPgmsListByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal PrtNbr As String, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetAppsAndPgmsListByPartNumber(Purpose, SRA, SRD, OEMID, PrtNbr, List)
            Else
                ws_dev.GetAppsAndPgmsListByPartNumber(Purpose, SRA, SRD, OEMID, PrtNbr, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filters by OEMID plus the application and program names.
    ''' </summary>
    Public Sub GetAppsAndPgmsListByAppNamePgmName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEMID As Integer, ByVal AppName As String, ByVal PgmName As String, ByRef List As System.Data.DataSet)
        Try
            If UploadToProduction Then
                ws.GetAppsAndPgmsListByAppNamePgmName(Purpose, SRA, SRD, OEMID, AppName, PgmName, List)
            Else
                ws_dev.GetAppsAndPgmsListByAppNamePgmName(Purpose, SRA, SRD, OEMID, AppName, PgmName, List)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns nothing directly: the five ByRef strings carry the volts, horsepower, product type,
    ''' OEM part number and notes.
    ''' </summary>
    Public Sub GetProgramSummaryByAppName(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal AppName As String, ByVal PgmName As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef OEMPartNumber As String, ByRef PgmNotes As String)
        Try
            If UploadToProduction Then
                ws.GetProgramSummaryByAppName(Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes)
            Else
                ws_dev.GetProgramSummaryByAppName(Purpose, SRA, SRD, OEM, AppName, PgmName, MotorVolts, MotorHP, MotorProductType, OEMPartNumber, PgmNotes)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Has four ByRef outputs and no OEMPartNumber output, because the part number is already the
    ''' input PrtNbr.
    ''' </summary>
    Public Sub GetProgramSummaryByPartNumber(ByVal Purpose As String, ByVal SRA As String, ByVal SRD As String, ByVal OEM As String, ByVal PrtNbr As String, ByRef MotorVolts As String, ByRef MotorHP As String, ByRef MotorProductType As String, ByRef PgmNotes As String)
        Try
            If UploadToProduction Then
                ws.GetProgramSummaryByPartNumber(Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes)
            Else
                ws_dev.GetProgramSummaryByPartNumber(Purpose, SRA, SRD, OEM, PrtNbr, MotorVolts, MotorHP, MotorProductType, PgmNotes)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
