Imports System.Collections.Specialized

Namespace Global.ECM_Email

    ''' <summary>
    ''' An e-mail handed to the workstation's mail client through Simple MAPI: the client shows it
    ''' with the recipients and attached files filled in, and the user sends it from there.
    ''' </summary>
    Public Class MapiMailMessage

        ''' <summary>What became of the message: the Simple MAPI result of the send.</summary>
        Public Enum ResultCodes
            UserClickedSend = 0
            UserAbort = 1
            SimpleMapiFailure = 2
        End Enum

        Private ReadOnly m_Subject As String
        Private ReadOnly m_Body As String

        Public Sub New(ByVal subject As String, ByVal body As String)
            m_Subject = subject
            m_Body = body
        End Sub

        ''' <summary>The addresses the message goes to.</summary>
        Public ReadOnly Property Recipients As New StringCollection()

        ''' <summary>The full paths of the files to attach.</summary>
        Public ReadOnly Property Files As New StringCollection()

        ''' <summary>Hands the message to the mail client and waits until the user is done with it.</summary>
        Public Function ShowDialog() As ResultCodes
            Dim code As Integer = MapiMail.SimpleMapi.MAPISendMail(m_Subject, m_Body, Recipients.Cast(Of String)(), Files.Cast(Of String)())
            If code = ResultCodes.UserClickedSend OrElse code = ResultCodes.UserAbort Then Return CType(code, ResultCodes)
            Return ResultCodes.SimpleMapiFailure
        End Function

    End Class

End Namespace
