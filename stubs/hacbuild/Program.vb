' Stand-in for the outside hacbuild that MileTra drives (see ../shared/STANDINS.md for the layouts).
' hacbuild -p<folder> -o<xci>: an XCI whose secure partition holds every file of the folder, with an
' empty update and normal partition and the header values of game_info_preset.ini beside it. It
' signs nothing; failures print "ERROR: <what>".
Module Program
    Const RootOffset As Integer = &HF000

    Function Main(args As String()) As Integer
        Dim folder = args.Where(Function(a) a.StartsWith("-p")).Select(Function(a) a.Substring(2)).FirstOrDefault()
        Dim output = args.Where(Function(a) a.StartsWith("-o")).Select(Function(a) a.Substring(2)).FirstOrDefault()
        Try
            If folder Is Nothing Or output Is Nothing Then Throw New ArgumentException("usage: hacbuild -p<folder> -o<xci>")
            ' The preset's "Name=hex byte" lines, from beside this program (its path may hold backslashes).
            Dim beside = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
            Dim preset = File.ReadAllLines(Path.Combine(beside, "game_info_preset.ini")).
                Where(Function(l) l.Contains("=") And Not l.StartsWith(";")).
                ToDictionary(Function(l) l.Split("="c)(0).Trim(), Function(l) Convert.ToByte(l.Split("="c)(1).Trim(), 16))
            Dim secure As New List(Of (Name As String, Data As Byte()))
            For Each f In Directory.GetFiles(folder).OrderBy(Function(n) n, StringComparer.Ordinal)
                Console.WriteLine("Adding " & Path.GetFileName(f))
                secure.Add((Path.GetFileName(f), File.ReadAllBytes(f)))
            Next
            Dim partitions As New List(Of (Name As String, Data As Byte())) From {
                ("update", Hfs0(New List(Of (Name As String, Data As Byte())))),
                ("normal", Hfs0(New List(Of (Name As String, Data As Byte())))),
                ("secure", Hfs0(secure))}
            Dim root = Hfs0(partitions)
            Dim header(RootOffset - 1) As Byte
            Encoding.ASCII.GetBytes("HEAD").CopyTo(header, &H100)
            header(&H10D) = preset("CardSize")
            header(&H10F) = preset("Flags")
            BitConverter.GetBytes(CLng(RootOffset)).CopyTo(header, &H130)
            BitConverter.GetBytes(CLng(root.Length - partitions.Sum(Function(p) p.Data.Length))).CopyTo(header, &H138)
            File.WriteAllBytes(output, header.Concat(root).ToArray())
            Console.WriteLine("Wrote " & output)
            Return 0
        Catch ex As Exception
            Console.WriteLine("ERROR: " & ex.Message)
            Return 1
        End Try
    End Function

    ''' <summary>An HFS0 of the files; each entry hashes up to the first 0x200 bytes of its file.</summary>
    Function Hfs0(files As List(Of (Name As String, Data As Byte()))) As Byte()
        Dim names = String.Concat(files.Select(Function(f) f.Name & vbNullChar))
        Using m As New MemoryStream(), w As New BinaryWriter(m)
            w.Write(Encoding.ASCII.GetBytes("HFS0"))
            w.Write(files.Count)
            w.Write(Encoding.UTF8.GetByteCount(names))
            w.Write(0)
            Dim offset = 0L
            Dim nameAt = 0
            For Each f In files
                Dim hashed = Math.Min(f.Data.Length, &H200)
                w.Write(offset)
                w.Write(CLng(f.Data.Length))
                w.Write(nameAt)
                w.Write(hashed)
                w.Write(0L)
                w.Write(Security.Cryptography.SHA256.Create().ComputeHash(f.Data, 0, hashed))
                offset += f.Data.Length
                nameAt += Encoding.UTF8.GetByteCount(f.Name) + 1
            Next
            w.Write(Encoding.UTF8.GetBytes(names))
            For Each f In files
                w.Write(f.Data)
            Next
            Return m.ToArray()
        End Using
    End Function
End Module
