' Stand-in for the outside 3dstool that MileTra drives (see ../shared/STANDINS.md).
' Its calls are not implemented yet: it prints its usage and exits 1.
Module Program
    Function Main(args As String()) As Integer
        Console.WriteLine("3dstool stand-in: usage: 3dstool <options> <file>")
        Return 1
    End Function
End Module
