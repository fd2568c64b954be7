' Stands in for the Simple MAPI mail client (MAPISendMail of mapi32.dll), which this machine lacks.
' Instead of opening the client's compose window, it writes each message into its own folder in
' the outbox that the OUTBOX_FOLDER setting names: message.txt with the recipients, subject and
' body, and a copy of each attached file. Then it answers as the client does after Send.

''' <summary>Sends mail the way Simple MAPI does, into the outbox folder.</summary>
Public NotInheritable Class SimpleMapi

    ''' <summary>MAPISendMail's answer when the message was sent.</summary>
    Public Const SUCCESS_SUCCESS As Integer = 0

    Private Sub New()
    End Sub

    ''' <summary>The outbox folder the messages are written to.</summary>
    Public Shared ReadOnly Property OutboxFolder As String
        Get
            Dim folder As String = My.MySettings.Default.OUTBOX_FOLDER
            If folder = "" Then folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ECM Toolbox", "Outbox")
            Return folder
        End Get
    End Property

    ''' <summary>Writes the message and its attachments into a new folder of the outbox.</summary>
    Public Shared Function MAPISendMail(ByVal subject As String, ByVal body As String, ByVal recipients As IEnumerable(Of String), ByVal files As IEnumerable(Of String)) As Integer
        Dim text As New Text.StringBuilder()
        For Each recipient As String In recipients
            text.AppendLine("To: " & recipient)
        Next
        ' The attachments are read before the message's folder is made, so a missing file leaves no folder.
        Dim attachments As New Dictionary(Of String, Byte())
        For Each file As String In files
            attachments(Path.GetFileName(file)) = IO.File.ReadAllBytes(file)
            text.AppendLine("Attachment: " & Path.GetFileName(file))
        Next
        text.AppendLine("Subject: " & subject).AppendLine().Append(body)
        Dim folder As String = Path.Combine(OutboxFolder, Now.ToString("yyyyMMdd-HHmmss-") & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        For Each attachment As KeyValuePair(Of String, Byte()) In attachments
            IO.File.WriteAllBytes(Path.Combine(folder, attachment.Key), attachment.Value)
        Next
        IO.File.WriteAllText(Path.Combine(folder, "message.txt"), text.ToString())
        Return SUCCESS_SUCCESS
    End Function

End Class
