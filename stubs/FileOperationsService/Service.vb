' Stands in for the maker's FileOperations web service: an HTTP listener on 127.0.0.1 that takes
' the SOAP 1.1 calls of ECMProxy's production and development clients (document/literal, wrapped),
' answers each called web method from the folder of uploaded files, and replies in the namespace
' the call came in. Credentials (Purpose, SRA, SRD) are taken as given.
Imports System.Net
Imports System.Xml.Serialization

Public Class Service

    Private Shared ReadOnly SoapEnv As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ' The XML type namespace of ProgramMetadata on each service, as the clients' XmlType names it.
    Private Shared ReadOnly MetadataNamespace As New Dictionary(Of String, String) From {
        {"http://programmer.motorsvc.example/production/", "http://programmer.sample-vendor.example/production/"},
        {"http://programmer.example/development/", "http://programmer.services.example/development/"}}

    Public ReadOnly Uploads As Uploads
    Private m_Listener As HttpListener

    Public Sub New(ByVal folder As String)
        Uploads = New Uploads(folder)
    End Sub

    ''' <summary>Listens on http://127.0.0.1:port/ (0 picks a free port); returns the port.</summary>
    Public Function Start(ByVal port As Integer) As Integer
        If port = 0 Then
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        m_Listener = New HttpListener()
        m_Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        m_Listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
        Return port
    End Function

    Public Sub [Stop]()
        m_Listener.Close()
    End Sub

    Private Sub Serve()
        While m_Listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_Listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Reply(context)
        End While
    End Sub

    Private Sub Reply(ByVal context As HttpListenerContext)
        Dim body As XElement
        Dim status As Integer = 200
        Try
            Dim request As XElement = XDocument.Load(context.Request.InputStream).Root.Element(SoapEnv + "Body").Elements().First()
            body = New XElement(request.Name.Namespace + (request.Name.LocalName & "Response"))
            Answer(request, body)
        Catch ex As Exception
            status = 500
            body = New XElement(SoapEnv + "Fault", New XElement("faultcode", "soap:Server"), New XElement("faultstring", If(ex.InnerException, ex).Message))
        End Try
        Dim envelope As New XElement(SoapEnv + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SoapEnv.NamespaceName), New XElement(SoapEnv + "Body", body))
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>Runs the web method named by the request and adds its results to the response.</summary>
    Private Sub Answer(ByVal request As XElement, ByVal response As XElement)
        Dim ns As XNamespace = request.Name.Namespace
        Dim arg = Function(name As String) If(request.Element(ns + name) Is Nothing, String.Empty, request.Element(ns + name).Value)
        Dim num = Function(name As String) Integer.Parse(arg(name))
        Dim method As String = request.Name.LocalName
        Dim result = Sub(value As Object) response.Add(New XElement(ns + (method & "Result"), value))
        Dim out = Sub(name As String, value As Object) response.Add(New XElement(ns + name, value))
        Dim outList = Sub(table As DataTable) response.Add(ToXml(ns + "List", table))
        Dim lbl As String = String.Empty
        Dim lbls() As String = Nothing

        Select Case method
            Case "LoadFile"
                result(Uploads.Save(arg("OEM"), arg("AppName"), arg("App")))
            Case "GetFilesList"
                Dim names() As String = Uploads.FileNames(arg("OEM"))
                result(names.Length > 0)
                out("FileList", String.Join(";", names))
            Case "GetFilesByOEMCode"
                Dim typeNs As XNamespace = MetadataNamespace(ns.NamespaceName)
                result(From p In Uploads.Programs(arg("OEMCode"))
                       Select New XElement(ns + "ProgramMetadata",
                           New XElement(typeNs + "PMID", p.PMID), New XElement(typeNs + "OEMID", p.OEMID),
                           New XElement(typeNs + "PrtNbr", p.PartNumber), New XElement(typeNs + "FileName", p.AppName),
                           New XElement(typeNs + "PgmName", p.PgmName), New XElement(typeNs + "MPTID", p.MPTID),
                           New XElement(typeNs + "HorsePower", p.HP), New XElement(typeNs + "Volts", p.Volts),
                           New XElement(typeNs + "LastUpdateDate", p.LastUpdateDate)))
            Case "DeleteProgram"
                Uploads.Delete(arg("OEM"), arg("AppName"), arg("PgmName"))
            Case "GetProgramData", "GetProgramData_V2"
                result(Uploads.ProgramData(arg("OEM"), arg("App"), arg("Pgm"), lbl))
                out("Lbl", lbl)
            Case "GetProgramDataLegacy", "GetProgramDataFromLine"
                If method = "GetProgramDataLegacy" Then
                    result(Uploads.LineProgramData(arg("OEM"), Uploads.Read(arg("OEM"), arg("App")), lbls))
                Else
                    result(Uploads.LineProgramData(arg("OEM"), arg("App"), lbls))
                End If
                out("Lbl", From l In lbls Select New XElement(ns + "string", l))
            Case "GetOEMsList"
                outList(Table({"OEMID", "OEM", "CID"}, Uploads.OEMs.Select(Function(o, i) New Object() {i, o, o})))
            Case "GetPartsList"
                outList(Table({"PrtNbr"}, Uploads.Programs(Uploads.OEM(num("OEMID"))).Select(Function(p) p.PartNumber).Distinct().Select(Function(v) New Object() {v})))
            Case "GetPogramsMPTsList"
                outList(Table({"MPTID", "MPT"}, Uploads.Programs(Uploads.OEM(num("OEMID"))).Select(Function(p) p.MPTID).Distinct().Select(Function(v) New Object() {v, Uploads.MPTName(v)})))
            Case "GetVoltsList", "GetHPsList"
                Dim column As String = If(method = "GetVoltsList", "Volts", "HP")
                outList(Table({column}, Uploads.Programs(Uploads.OEM(num("OEMID"))).Where(Function(p) p.MPTID = num("MPTID")).
                    Select(Function(p) If(column = "Volts", p.Volts, p.HP)).Distinct().Select(Function(v) New Object() {v})))
            Case "GetAppsAndPgmsListByMPT", "GetAppsAndPgmsListByPartNumber", "GetAppsAndPgmsListByAppNamePgmName"
                Dim programs = Uploads.Programs(Uploads.OEM(num("OEMID")))
                If method.EndsWith("MPT") Then programs = programs.Where(Function(p) p.MPTID = num("MPTID"))
                If method.EndsWith("PartNumber") Then programs = programs.Where(Function(p) p.PartNumber = arg("PrtNbr"))
                If method.EndsWith("PgmName") Then programs = programs.Where(Function(p) p.AppName = arg("AppName") AndAlso p.PgmName = arg("PgmName"))
                outList(Table({"AppName", "PgmName"}, programs.Select(Function(p) New Object() {p.AppName, p.PgmName})))
            Case "GetProgramSummaryByAppName"
                Dim p As ProgramInfo = Uploads.Programs(arg("OEM")).First(Function(x) x.AppName = arg("AppName") AndAlso x.PgmName = arg("PgmName"))
                out("MotorVolts", p.Volts)
                out("MotorHP", p.HP)
                out("MotorProductType", Uploads.MPTName(p.MPTID))
                out("OEMPartNumber", p.PartNumber)
                out("PgmNotes", p.Notes)
            Case Else
                Throw New NotSupportedException("Web method " & method & " is not served here.")
        End Select
    End Sub

    Private Shared Function Table(ByVal columns() As String, ByVal rows As IEnumerable(Of Object())) As DataTable
        Dim t As New DataTable("Table")
        For Each c As String In columns
            t.Columns.Add(c, If(c = "OEMID" OrElse c = "MPTID", GetType(Integer), GetType(String)))
        Next
        For Each r As Object() In rows
            t.Rows.Add(r)
        Next
        Return t
    End Function

    ''' <summary>A DataSet holding the table, as XmlSerializer writes it (schema and diffgram).</summary>
    Private Shared Function ToXml(ByVal name As XName, ByVal table As DataTable) As XElement
        Dim ds As New DataSet("NewDataSet")
        ds.Tables.Add(table)
        Dim doc As New XDocument()
        Using w As Xml.XmlWriter = doc.CreateWriter()
            Dim root As New XmlRootAttribute(name.LocalName) With {.Namespace = name.NamespaceName}
            Call New XmlSerializer(GetType(DataSet), root).Serialize(w, ds)
        End Using
        Return doc.Root
    End Function

End Class
