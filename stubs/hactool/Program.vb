' Stand-in for the outside hactool that MileTra drives (see ../shared/STANDINS.md for the layouts).
' It reads plaintext files only and decrypts nothing. It prints info unless -x is given, extracts
' what its output options name ("Saving <path>" per file), prints its usage banner for an input
' or type it does not handle, and "Failed to open <path>!" for a file it cannot read or write.
Module Program
    Const Banner As String = "hactool (c) SciresM."
    Public Data As Byte()
    Public Extracting As Boolean
    Public ReadOnly Values As New Dictionary(Of String, String)

    ''' <summary>A failure reported by its message alone.</summary>
    Class Failure
        Inherits Exception
        Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Function Main(args As String()) As Integer
        Dim inputs As New List(Of String)
        Dim i = 0
        Do While i < args.Length
            Dim a = args(i)
            If a = "-x" Then
                Extracting = True
            ElseIf a.StartsWith("--") AndAlso a.Contains("=") Then
                Values(a.Substring(0, a.IndexOf("="c))) = a.Substring(a.IndexOf("="c) + 1)
            ElseIf a.StartsWith("--") AndAlso i + 1 < args.Length Then
                i += 1
                Values(a) = args(i)
            Else
                inputs.Add(a)
            End If
            i += 1
        Loop
        Try
            ' One input file, as with the real tool; more or none get the usage.
            If inputs.Count <> 1 Then Throw New InvalidDataException()
            Dim input = inputs(0)
            Try
                Data = File.ReadAllBytes(input)
            Catch ex As Exception
                Throw New Failure("Failed to open " & input & "!")
            End Try
            Dim type = If(Value("--intype"), "nca")
            Select Case type
                Case "pfs0", "hfs0", "romfs"
                    Dim files = If(type = "romfs", RomFs(0), Container(0, type.ToUpper()))
                    List(type, files)
                    ExtractTo(Value("--outdir"), files)
                Case "xci"
                    If Text(&H100, 4) <> "HEAD" Then Throw New InvalidDataException()
                    Info("XCI:", "Card size: 0x" & Hex(Data(&H10D)), "Root HFS0 offset: 0x" & Hex(Number(&H130)), "Root HFS0 header size: 0x" & Hex(Number(&H138)))
                    For Each p In Container(Number(&H130), "HFS0")
                        Dim files = Container(p.Offset, "HFS0")
                        List(p.Name, files)
                        If Value("--outdir") IsNot Nothing Then ExtractTo(Path.Combine(Value("--outdir"), p.Name), files)
                    Next
                Case "nca" : Nca()
                Case "npdm" : Npdm()
                Case Else : Throw New InvalidDataException()
            End Select
            Return 0
        Catch ex As Failure
            Console.WriteLine(ex.Message)
        Catch ex As Exception
            Console.WriteLine(Banner)
            Console.WriteLine("Stand-in. Usage: hactool [-x] [--intype=nca|pfs0|xci|hfs0|romfs|npdm] [--outdir=dir] [--titlekey key] [--section<n>dir=dir] [--section<n>=file] [--json=file] <file>")
        End Try
        Return 1
    End Function

    ''' <summary>The value of an option, or Nothing when it was not given.</summary>
    Function Value(name As String) As String
        Dim v As String = Nothing
        Values.TryGetValue(name, v)
        Return v
    End Function

    Function Number(offset As Long) As Long
        Return BitConverter.ToInt64(Data, CInt(offset))
    End Function

    Function Word(offset As Long) As Integer
        Return BitConverter.ToInt32(Data, CInt(offset))
    End Function

    Function Text(offset As Long, length As Integer) As String
        Return Encoding.UTF8.GetString(Data, CInt(offset), length)
    End Function

    ''' <summary>Prints the lines of an info run.</summary>
    Sub Info(ParamArray lines As String())
        If Not Extracting Then Array.ForEach(lines, AddressOf Console.WriteLine)
    End Sub

    Sub List(kind As String, files As List(Of (Name As String, Offset As Long, Size As Long)))
        Info(kind & ": " & files.Count & " files")
        For Each f In files
            Info(kind & ":/" & f.Name & " (0x" & Hex(f.Size) & " bytes)")
        Next
    End Sub

    ''' <summary>
    ''' The files of the PFS0 or HFS0 at start: name, offset in the file and size. The data offsets
    ''' count from the end of the string table.
    ''' </summary>
    Function Container(start As Long, magic As String) As List(Of (Name As String, Offset As Long, Size As Long))
        If Text(start, 4) <> magic Then Throw New InvalidDataException()
        Dim entrySize = If(magic = "PFS0", &H18, &H40)
        Dim strings = start + &H10 + Word(start + 4) * entrySize
        Dim dataStart = strings + Word(start + 8)
        Dim files As New List(Of (Name As String, Offset As Long, Size As Long))
        For i = 0 To Word(start + 4) - 1
            Dim e = start + &H10 + i * entrySize
            Dim nameAt = CInt(strings + Word(e + &H10))
            files.Add((Text(nameAt, Array.IndexOf(Data, CByte(0), nameAt) - nameAt), dataStart + Number(e), Number(e + 8)))
        Next
        Return files
    End Function

    ''' <summary>Writes a file, or fails with "Failed to open".</summary>
    Sub Save(file As String, offset As Long, size As Long)
        Console.WriteLine("Saving " & file & "...")
        Try
            ' The folder is made from the path as the file system reads it, backslashes included.
            Directory.CreateDirectory(Path.GetDirectoryName(file.Replace("\"c, Path.DirectorySeparatorChar)))
            Using s As New FileStream(file, FileMode.Create)
                s.Write(Data, CInt(offset), CInt(size))
            End Using
        Catch ex As Exception
            Throw New Failure("Failed to open " & file & "!")
        End Try
    End Sub

    Sub ExtractTo(folder As String, files As List(Of (Name As String, Offset As Long, Size As Long)))
        If folder Is Nothing Then Return
        For Each f In files
            Save(Path.Combine(folder, f.Name), f.Offset, f.Size)
        Next
    End Sub
End Module
