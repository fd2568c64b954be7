' Stands in for the maker's FileOperations web service that ECMProxy's clients call.
' Usage: mono FileOperationsService.exe [port] [folder]
'   port    HTTP port on 127.0.0.1 (default 8731, the port of ECMProxy's URL settings)
'   folder  where uploaded files are kept (default: uploads beside the program)
Module Program

    Sub Main(ByVal args() As String)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "uploads"))
        Dim port As Integer = New Service(folder).Start(If(args.Length > 0, Integer.Parse(args(0)), 8731))
        Console.WriteLine("FileOperationsService listening on http://127.0.0.1:" & port & "/ serving " & folder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
