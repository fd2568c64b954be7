Namespace Global.ComPortLogControl

    ''' <summary>
    ''' Log of the serial traffic: one line per sent, received, status or information message.
    ''' The filters are Shared, so every log control on every form follows the same choices.
    ''' While paused, lines are held back; on resume they are written only if OutputQueue is set.
    ''' </summary>
    Public Class ComPortLogControl
        Inherits System.Windows.Forms.RichTextBox

        ''' <summary>
        ''' The class name is written into each line through ToString. Info and Status are never
        ''' filtered, since they fall to Case Else in Shown.
        ''' </summary>
        Public Enum LogClass
            Info
            Status
            Information
            Sent
            Received
        End Enum

        ''' <summary>The programming module's letter commands. None: the letter is taken from the line itself.</summary>
        Public Enum CommandType
            ''' <summary>
            ''' Each value is the character code of its letter, so Shown can cast a line's first
            ''' character straight to this enum. For example, a line starting with "R" gives 82,
            ''' which is R_Command.
            ''' </summary>
            None = 0
            A_Command = 65
            G_Command = 71
            H_Command = 72
            J_Command = 74
            N_Command = 78
            P_Command = 80
            R_Command = 82
            T_Command = 84
            W_Command = 87
            X_Command = 88
            Y_Command = 89
            c_Command = 99
            e_Command = 101
            f_Command = 102
            smallT_Command = 116
        End Enum

        ''' <summary>
        ''' When False, Log drops every message, and nothing is queued either.
        ''' </summary>
        Public Shared LogEnabled As Boolean = True
        ''' <summary>
        ''' Read at the moment logging resumes, not when a line was queued.
        ''' </summary>
        Public Shared OutputQueue As Boolean = False

        Public Shared Information As Boolean = True
        Public Shared Sent As Boolean = True
        Public Shared Received As Boolean = True

        ''' <summary>
        ''' Letter filters are consulted only for Sent and Received lines that have already passed
        ''' their own class switch.
        ''' </summary>
        Public Shared A_Command As Boolean = True
        Public Shared G_Command As Boolean = True
        Public Shared H_Command As Boolean = True
        Public Shared J_Command As Boolean = True
        Public Shared N_Command As Boolean = True
        Public Shared P_Command As Boolean = True
        Public Shared R_Command As Boolean = True
        Public Shared T_Command As Boolean = True
        Public Shared W_Command As Boolean = True
        Public Shared X_Command As Boolean = True
        Public Shared Y_Command As Boolean = True
        Public Shared c_Command As Boolean = True
        Public Shared e_Command As Boolean = True
        Public Shared f_Command As Boolean = True
        Public Shared smallT_Command As Boolean = True

        Private m_LogPaused As Boolean = False
        ''' <summary>
        ''' Belongs to this control only, unlike the Shared filters, and holds lines only while
        ''' paused.
        ''' </summary>
        Private ReadOnly m_Queue As New Queue(Of String)

        Public Property LogPaused() As Boolean
            Get
                Return m_LogPaused
            End Get
            Set(ByVal value As Boolean)
                m_LogPaused = value
                ' Resuming always empties the queue, so with OutputQueue False the held lines are
                ' discarded and a later pause starts from empty.
                If Not value Then
                    While m_Queue.Count > 0
                        Dim line As String = m_Queue.Dequeue()
                        If OutputQueue Then WriteLine(line)
                    End While
                End If
            End Set
        End Property

        Public Sub Log(ByVal MsgClass As LogClass, ByVal Msg As String, Optional ByVal Command As CommandType = CommandType.None)
            ' Filtering happens before queuing, so a held line has already passed the filters that
            ' were in force when it was logged.
            If Not LogEnabled OrElse Not Shown(MsgClass, Msg, Command) Then Exit Sub

            ' For example, a Sent "R01" logged at 14:03:07.250 becomes "14:03:07.250  Sent: R01".
            Dim line As String = Now.ToString("HH:mm:ss.fff") & "  " & MsgClass.ToString & ": " & Msg
            If m_LogPaused Then
                m_Queue.Enqueue(line)
            Else
                WriteLine(line)
            End If
        End Sub

        Private Shared Function Shown(ByVal MsgClass As LogClass, ByVal Msg As String, ByVal Command As CommandType) As Boolean
            Select Case MsgClass
                ' Information lines answer only to their own switch; the letter filters don't
                ' apply to them.
                Case LogClass.Information
                    Return Information
                Case LogClass.Sent
                    If Not Sent Then Return False
                Case LogClass.Received
                    If Not Received Then Return False
                Case Else
                    ' Info and Status are always shown.
                    Return True
            End Select

            ' Sent and received lines of a letter command also pass that letter's filter.
            If Command = CommandType.None AndAlso Not String.IsNullOrEmpty(Msg) Then Command = CType(AscW(Msg(0)), CommandType)
            Select Case Command
                Case CommandType.A_Command : Return A_Command
                Case CommandType.G_Command : Return G_Command
                Case CommandType.H_Command : Return H_Command
                Case CommandType.J_Command : Return J_Command
                Case CommandType.N_Command : Return N_Command
                Case CommandType.P_Command : Return P_Command
                Case CommandType.R_Command : Return R_Command
                Case CommandType.T_Command : Return T_Command
                Case CommandType.W_Command : Return W_Command
                Case CommandType.X_Command : Return X_Command
                Case CommandType.Y_Command : Return Y_Command
                Case CommandType.c_Command : Return c_Command
                Case CommandType.e_Command : Return e_Command
                Case CommandType.f_Command : Return f_Command
                Case CommandType.smallT_Command : Return smallT_Command
                Case Else : Return True
            End Select
        End Function

        Private Sub WriteLine(ByVal line As String)
            If InvokeRequired Then
                ' From another thread, the write is posted to the UI thread and this call returns
                ' at once. BeginInvoke requires the control's window handle to exist.
                BeginInvoke(New Action(Of String)(AddressOf WriteLine), line)
                Exit Sub
            End If
            AppendText(line & vbCrLf)
        End Sub

    End Class

End Namespace
