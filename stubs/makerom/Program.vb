' Stand-in for the outside makerom that MileTra drives (see ../shared/STANDINS.md).
' Its calls are not implemented yet: it prints its usage and exits 1.
Module Program
    Function Main(args As String()) As Integer
        Console.WriteLine("makerom stand-in: usage: makerom <options> <file>")
        Return 1
    End Function
End Module
