''' <summary>
''' The toolbox's log: one line a message, appended to ECM_Toolbox.log in the program's Logs folder.
''' </summary>
Public Class Log

    Public Const FileName As String = "ECM_Toolbox.log"

    ''' <summary>The Logs folder among the user's toolbox files (ECM_Objects.Globals.InitFolder("Logs")).</summary>
    Public Shared ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ECM Toolbox", "Logs")

    Private Shared ReadOnly s_Lock As New Object

    ''' <summary>Writes an information line under <paramref name="category"/>.</summary>
    Public Shared Sub Info(ByVal message As String, ByVal category As String)
        Dim line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} INFO [{1}] {2}", Now, category, message)
        SyncLock s_Lock
            Directory.CreateDirectory(Folder)
            File.AppendAllText(Path.Combine(Folder, FileName), line & Environment.NewLine)
        End SyncLock
    End Sub

End Class
