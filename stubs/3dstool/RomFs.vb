' Part of the 3dstool stand-in: unpacks a RomFS level-3 image into a folder tree and builds one from a tree.
Module RomFs
    Private Const None As UInteger = &HFFFFFFFFUI

    Sub Extract(o As Options)
        Dim b = File.ReadAllBytes(o.File)
        If b.Length < &H28 OrElse BitConverter.ToUInt32(b, 0) <> &H28 Then Throw New InvalidDataException(o.File & " is not a RomFS level-3 image")
        ExtractDir(o, b, 0, o.Value("--romfs-dir"))
    End Sub

    ''' <summary>Writes the files of the directory entry at offset into folder, then its child directories.</summary>
    Private Sub ExtractDir(o As Options, b As Byte(), offset As UInteger, folder As String)
        Dim dirs = BitConverter.ToUInt32(b, 12), files = BitConverter.ToUInt32(b, &H1C), data = BitConverter.ToUInt32(b, &H24)
        Directory.CreateDirectory(folder)
        o.Say("dir: " & folder)
        Dim f = BitConverter.ToUInt32(b, dirs + offset + 12)
        Do Until f = None
            Dim e = files + f
            Using s = File.Create(Path.Combine(folder, EntryName(b, e + &H1C)))
                s.Write(b, CInt(data + BitConverter.ToUInt64(b, e + 8)), CInt(BitConverter.ToUInt64(b, e + &H10)))
            End Using
            o.Say("save: " & EntryName(b, e + &H1C))
            f = BitConverter.ToUInt32(b, e + 4)
        Loop
        Dim d = BitConverter.ToUInt32(b, dirs + offset + 8)
        Do Until d = None
            ExtractDir(o, b, d, Path.Combine(folder, EntryName(b, dirs + d + &H14)))
            d = BitConverter.ToUInt32(b, dirs + d + 4)
        Loop
    End Sub

    ''' <summary>The UTF-16 name whose size field is at at.</summary>
    Private Function EntryName(b As Byte(), at As Long) As String
        Return Encoding.Unicode.GetString(b, CInt(at + 4), BitConverter.ToInt32(b, CInt(at)))
    End Function

    ''' <summary>One directory or file of the image: its path, name, parent directory index and metadata offset.</summary>
    Private Class Entry
        Public FullPath, Name As String
        Public Parent As Integer
        Public Offset As UInteger
    End Class

    Sub Create(o As Options)
        ' Beside the tool, whose path may reach it with backslashes.
        Dim ignoreFile = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\", "/")), "ignore_3dstool.txt")
        Dim ignored As New HashSet(Of String)(If(File.Exists(ignoreFile), File.ReadAllLines(ignoreFile).Select(Function(l) l.Trim()), {}), StringComparer.OrdinalIgnoreCase)
        Dim dirs As New List(Of Entry) From {New Entry With {.FullPath = o.Value("--romfs-dir"), .Name = "", .Parent = -1}}
        Dim files As New List(Of Entry)
        ' Breadth first, so each directory's children sit together, in name order.
        Dim i = 0
        Do While i < dirs.Count
            For Each list In {dirs, files}
                Dim found = If(list Is dirs, Directory.GetDirectories(dirs(i).FullPath), Directory.GetFiles(dirs(i).FullPath))
                For Each p In found.OrderBy(Function(n) n, StringComparer.Ordinal)
                    If Not ignored.Contains(Path.GetFileName(p)) Then list.Add(New Entry With {.FullPath = p, .Name = Path.GetFileName(p), .Parent = i})
                Next
            Next
            i += 1
        Loop
        Dim dirMeta = Meta(dirs, &H18), fileMeta = Meta(files, &H20)
        Dim dirHash = Buckets(dirs.Count), fileHash = Buckets(files.Count)
        For i = 0 To dirs.Count - 1
            Dim self = i
            Fill(dirMeta, dirs(i), dirs, dirHash, {NextOf(dirs, i), Link(dirs, dirs.FindIndex(Function(c) c.Parent = self)), Link(files, files.FindIndex(Function(c) c.Parent = self))})
        Next
        Using data As New MemoryStream()
            For i = 0 To files.Count - 1
                Dim content = File.ReadAllBytes(files(i).FullPath)
                data.SetLength((data.Length + 15) And Not 15L)
                BitConverter.GetBytes(data.Length).CopyTo(fileMeta, files(i).Offset + 8)
                BitConverter.GetBytes(CLng(content.Length)).CopyTo(fileMeta, files(i).Offset + &H10)
                data.Position = data.Length
                data.Write(content, 0, content.Length)
                Fill(fileMeta, files(i), dirs, fileHash, {NextOf(files, i)})
                o.Say("load: " & files(i).FullPath)
            Next
            Dim tables = {ToBytes(dirHash), dirMeta, ToBytes(fileHash), fileMeta}
            Using out As New BinaryWriter(File.Create(o.File))
                Dim at = &H28
                out.Write(at)
                For Each table In tables
                    out.Write(at)
                    out.Write(table.Length)
                    at += table.Length
                Next
                Dim dataOffset = (at + 15) And Not 15
                out.Write(dataOffset)
                For Each table In tables
                    out.Write(table)
                Next
                out.Write(New Byte(dataOffset - at - 1) {})
                out.Write(data.ToArray())
            End Using
        End Using
    End Sub

    ''' <summary>Gives each entry its offset in the metadata table and returns the table, fixed bytes before each name.</summary>
    Private Function Meta(entries As List(Of Entry), fixed As Integer) As Byte()
        Dim size = 0UI
        For Each e In entries
            e.Offset = size
            size += CUInt(fixed + ((e.Name.Length * 2 + 3) And Not 3))
        Next
        Return New Byte(CInt(size) - 1) {}
    End Function

    ''' <summary>
    ''' Writes an entry: its parent's offset, the links given (a directory's sibling, first child and
    ''' first file; a file's sibling), then after the data fields its hash bucket link, name size and name.
    ''' </summary>
    Private Sub Fill(table As Byte(), e As Entry, dirs As List(Of Entry), buckets As UInteger(), links As UInteger())
        Dim parent = If(e.Parent < 0, 0UI, dirs(e.Parent).Offset)
        BitConverter.GetBytes(parent).CopyTo(table, e.Offset)
        For k = 0 To links.Length - 1
            BitConverter.GetBytes(links(k)).CopyTo(table, e.Offset + 4 + 4 * k)
        Next
        Dim nameAt = e.Offset + If(links.Length = 1, &H1CUI, &H14UI)
        Dim h = parent Xor 123456789UI
        For Each c In e.Name
            h = ((h >> 5) Or (h << 27)) Xor CUInt(AscW(c))
        Next
        h = h Mod CUInt(buckets.Length)
        BitConverter.GetBytes(buckets(h)).CopyTo(table, nameAt - 4)
        buckets(h) = e.Offset
        BitConverter.GetBytes(e.Name.Length * 2).CopyTo(table, nameAt)
        Encoding.Unicode.GetBytes(e.Name).CopyTo(table, nameAt + 4)
    End Sub

    ''' <summary>The offset of the next entry with the same parent, or none.</summary>
    Private Function NextOf(entries As List(Of Entry), i As Integer) As UInteger
        Return Link(entries, If(i + 1 < entries.Count AndAlso entries(i + 1).Parent = entries(i).Parent, i + 1, -1))
    End Function

    Private Function Link(entries As List(Of Entry), i As Integer) As UInteger
        Return If(i < 0, None, entries(i).Offset)
    End Function

    ''' <summary>An empty hash table whose bucket count suits count entries.</summary>
    Private Function Buckets(count As Integer) As UInteger()
        Dim n = If(count < 3, 3, If(count < 19, count Or 1, count))
        Do While n >= 19 AndAlso {2, 3, 5, 7, 11, 13, 17}.Any(Function(p) n Mod p = 0)
            n += 1
        Loop
        Return Enumerable.Repeat(None, n).ToArray()
    End Function

    Private Function ToBytes(table As UInteger()) As Byte()
        Return table.SelectMany(Function(v) BitConverter.GetBytes(v)).ToArray()
    End Function
End Module
