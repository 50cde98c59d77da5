' Stand-in for the DebugPaste helper, which pastes a debug log to a paste service (a server that
' is not rebuilt here). It prints the log it would send, the names and sizes of the files beside
' it, and exits.
Module Program
    Sub Main()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Console.WriteLine("DebugPaste stand-in: log of " & folder)
        For Each f As String In Directory.GetFiles(folder).OrderBy(Function(n) n)
            Console.WriteLine(Path.GetFileName(f) & " " & New FileInfo(f).Length & " bytes")
        Next
    End Sub
End Module
