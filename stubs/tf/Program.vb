' Stand-in for the tf helper that MileTra writes at start and nothing runs: it prints its usage
' and exits.
Module Program
    Sub Main()
        Console.WriteLine("tf stand-in: usage: tf <file>")
    End Sub
End Module
