Option Strict Off

Partial Public Class CommManager

    ''' <summary>
    ''' Sends a macro command (ZALVOLOR.MacroObjects.Command) as its CmdToByteArray frame. For each of
    ''' its command responses, the Receive-mode command of that name in macros (a MacroCollection)
    ''' takes the reply: Length bytes are read, each ReceiveValue byte definition gets the byte at its
    ''' Position, and that command's CmdToByteArray works its argument formulas out of them. The
    ''' arguments are reported as an Information line. False if the frame could not be built or sent
    ''' or a reply did not come.
    ''' </summary>
    Public Function SendCommand(ByVal command As Object, ByVal macros As Object) As Boolean
        Dim outbuf() As Byte
        Try
            outbuf = command.CmdToByteArray()
        Catch ex As Exception
            AddError("Unable to build command " & command.Name & ": " & ex.Message)
            Return False
        End Try

        SyncLock m_Lock
            If Not Send(outbuf, False) Then Return False
            For Each response As Object In command.CommandReponses
                Dim replyCommand As Object = FindCommand(macros, response.Name)
                If replyCommand Is Nothing Then Continue For
                Dim reply() As Byte = Receive(replyCommand.Length, outbuf)
                If reply Is Nothing Then Return False
                Report(Global.ComPortLogControl.ComPortLogControl.LogClass.Received, TrafficText(reply, False))
                For Each bDef As Object In replyCommand.ByteDefinintions
                    If bDef.ByteType.ToString() = "ReceiveValue" AndAlso bDef.Position < reply.Length Then
                        bDef.Value = reply(bDef.Position).ToString()
                    End If
                Next
                replyCommand.CmdToByteArray()
                Dim values As New List(Of String)
                For Each arg As Object In replyCommand.Arguments
                    values.Add(arg.Name & " = " & arg.Value)
                Next
                Report(Global.ComPortLogControl.ComPortLogControl.LogClass.Information, replyCommand.Name & ": " & String.Join(", ", values))
            Next
        End SyncLock
        Return True
    End Function

    Private Shared Function FindCommand(ByVal macros As Object, ByVal name As String) As Object
        If macros Is Nothing Then Return Nothing
        For Each m As Object In macros
            For Each c As Object In m.Commands
                If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
        Next
        Return Nothing
    End Function

End Class
