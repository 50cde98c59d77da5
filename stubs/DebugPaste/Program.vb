' Stand-in for the DebugPaste helper, which pastes a debug log to a paste service (a server that
' is not rebuilt here). It prints the log it would send, the names and sizes of the files beside
' it, and exits.
Module Program
    Sub Main()
        ' MileTra names the helper with backslashes, which only Windows reads as separators.
        Dim folder As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
        Console.WriteLine("DebugPaste stand-in: log of " & folder)
        For Each f As String In Directory.GetFiles(folder).OrderBy(Function(n) n)
            Console.WriteLine(Path.GetFileName(f) & " " & New FileInfo(f).Length & " bytes")
        Next
    End Sub
End Module
