''' <summary>
''' Test input for the NCCH jobs, made by hand on the layouts in shared/STANDINS.md: an NCCH with an
''' exheader, plain region, logo, an ExeFS holding .code, banner and icon, and a RomFS with nested
''' folders.
''' </summary>
Public Module NcchData
    ''' <summary>The RomFS files by path under the romfs folder.</summary>
    Public ReadOnly RomFsFiles As New Dictionary(Of String, String) From {{"a.txt", "alpha"}, {"sub/b.bin", "bravo"}, {"sub/b2.txt", "bravo two"}, {"sub/deep/c.dat", "charlie"}, {"sub2/d.txt", "delta"}}
    ''' <summary>code.bin decompressed.</summary>
    Public ReadOnly Code As Byte() = Encoding.ASCII.GetBytes("HEADXYZ" & String.Concat(Enumerable.Repeat("ABC", 6)))
    ''' <summary>
    ''' Code compressed by hand: "HEAD" kept as it is, then the stream, read from its end backwards:
    ''' flags 10 (three literals, a reference, literals), "C", "B", "A", 15 bytes from 3 back (C0 00),
    ''' "Z", "Y", "X"; 3 bytes padding; the footer: region 0x14 | footer 0x0B &lt;&lt; 24, size 25 - 24.
    ''' </summary>
    Public ReadOnly CodeBlz As Byte() = Hex("48454144 58595A 00C0 414243 10 FFFFFF 1400000B 01000000")
    Public ReadOnly ExeFsFiles As New Dictionary(Of String, Byte()) From {{".code", CodeBlz}, {"banner", Fill(&H300, 1)}, {"icon", Fill(&H36C0, 2)}}
    Public ReadOnly Exheader As Byte() = Fill(&H800, 3), Plain As Byte() = Fill(&H200, 4), Logo As Byte() = Fill(&H2000, 5)

    Public Function Hex(s As String) As Byte()
        s = s.Replace(" ", "")
        Return Enumerable.Range(0, s.Length \ 2).Select(Function(i) Convert.ToByte(s.Substring(i * 2, 2), 16)).ToArray()
    End Function

    Public Function Fill(length As Integer, seed As Integer) As Byte()
        Return Enumerable.Range(0, length).Select(Function(i) CByte((i * 7 + seed * 31 + i \ 251) And &HFF)).ToArray()
    End Function

    Private Sub Pad(s As Stream)
        s.SetLength((s.Length + &H1FF) And Not &H1FFL)
        s.Position = s.Length
    End Sub

    ''' <summary>
    ''' The NCCH: header, exheader region, plain region, logo, ExeFS and RomFS, each on a 0x200
    ''' boundary. Its hash fields hold EE bytes, which a rebuild that updates them replaces.
    ''' </summary>
    Public Function Ncch() As Byte()
        Dim header(&H1FF) As Byte
        Encoding.ASCII.GetBytes("NCCH").CopyTo(header, &H100)
        BitConverter.GetBytes(&H4000000012345L).CopyTo(header, &H118)
        BitConverter.GetBytes(&H400).CopyTo(header, &H180)
        For Each at In {&H160, &H1C0, &H1E0}
            Array.Copy(Enumerable.Repeat(CByte(&HEE), 32).ToArray(), 0, header, at, 32)
        Next
        Dim s As New MemoryStream()
        s.Write(header, 0, &H200)
        s.Write(Exheader, 0, &H800)
        For Each p In {(&H190, Plain), (&H198, Logo), (&H1A0, ExeFs()), (&H1B0, RomFs())}
            BitConverter.GetBytes(CInt(s.Length \ &H200)).CopyTo(header, p.Item1)
            BitConverter.GetBytes((p.Item2.Length + &H1FF) \ &H200).CopyTo(header, p.Item1 + 4)
            If p.Item1 >= &H1A0 Then BitConverter.GetBytes(1).CopyTo(header, p.Item1 + 8)
            s.Write(p.Item2, 0, p.Item2.Length)
            Pad(s)
        Next
        BitConverter.GetBytes(CInt(s.Length \ &H200)).CopyTo(header, &H104)
        s.Position = 0
        s.Write(header, 0, &H200)
        Return s.ToArray()
    End Function

    ''' <summary>The ExeFS: header with names, offsets, sizes and hashes, then each file on a 0x200 boundary.</summary>
    Public Function ExeFs() As Byte()
        Dim s As New MemoryStream()
        s.SetLength(&H200)
        s.Position = &H200
        Dim header(&H1FF) As Byte, i = 0
        For Each f In ExeFsFiles
            Encoding.ASCII.GetBytes(f.Key).CopyTo(header, i * &H10)
            BitConverter.GetBytes(CInt(s.Length - &H200)).CopyTo(header, i * &H10 + 8)
            BitConverter.GetBytes(f.Value.Length).CopyTo(header, i * &H10 + 12)
            Security.Cryptography.SHA256.Create().ComputeHash(f.Value).CopyTo(header, &HC0 + (9 - i) * &H20)
            s.Write(f.Value, 0, f.Value.Length)
            Pad(s)
            i += 1
        Next
        s.Position = 0
        s.Write(header, 0, &H200)
        Return s.ToArray()
    End Function

    ''' <summary>
    ''' The RomFS level-3 image of RomFsFiles: root holds a.txt and the folders sub (b.bin, b2.txt
    ''' and the folder deep with c.dat) and sub2 (d.txt). Each hash table has one bucket.
    ''' </summary>
    Public Function RomFs() As Byte()
        ' Directories: name, parent, next sibling, first child, first file; files in RomFsFiles
        ' order: parent, next sibling (indexes, -1 for none).
        Dim dirs = {("", 0, -1, 1, 0), ("sub", 0, 3, 2, 1), ("deep", 1, -1, -1, 3), ("sub2", 0, -1, -1, 4)}
        Dim files = {(0, -1), (1, 2), (1, -1), (2, -1), (3, -1)}
        Dim paths = RomFsFiles.Keys.ToArray()
        Dim dirAt = Offsets(dirs.Select(Function(d) d.Item1), &H18), fileAt = Offsets(paths.Select(Function(p) Path.GetFileName(p)), &H20)
        Dim dirMeta As New BinaryWriter(New MemoryStream()), fileMeta As New BinaryWriter(New MemoryStream()), data As New MemoryStream()
        For i = 0 To dirs.Length - 1
            Dim d = dirs(i)
            For Each v In {dirAt(d.Item2), Link(dirAt, d.Item3), Link(dirAt, d.Item4), Link(fileAt, d.Item5), Link(dirAt, i - 1)}
                dirMeta.Write(v)
            Next
            Name(dirMeta, d.Item1)
        Next
        For i = 0 To files.Length - 1
            data.SetLength((data.Length + 15) And Not 15L)
            data.Position = data.Length
            Dim content = Encoding.ASCII.GetBytes(RomFsFiles(paths(i)))
            fileMeta.Write(dirAt(files(i).Item1))
            fileMeta.Write(Link(fileAt, files(i).Item2))
            fileMeta.Write(data.Length)
            fileMeta.Write(CLng(content.Length))
            fileMeta.Write(Link(fileAt, i - 1))
            Name(fileMeta, Path.GetFileName(paths(i)))
            data.Write(content, 0, content.Length)
        Next
        Dim tables = {BitConverter.GetBytes(dirAt(dirs.Length - 1)), CType(dirMeta.BaseStream, MemoryStream).ToArray(), BitConverter.GetBytes(fileAt(files.Length - 1)), CType(fileMeta.BaseStream, MemoryStream).ToArray()}
        Dim image As New BinaryWriter(New MemoryStream())
        Dim at = &H28
        image.Write(at)
        For Each t In tables
            image.Write(at)
            image.Write(t.Length)
            at += t.Length
        Next
        image.Write((at + 15) And Not 15)
        For Each t In tables
            image.Write(t)
        Next
        image.Write(New Byte(((at + 15) And Not 15) - at - 1) {})
        image.Write(data.ToArray())
        Return CType(image.BaseStream, MemoryStream).ToArray()
    End Function

    ''' <summary>The metadata offset of each entry, whose fixed part is fixed bytes.</summary>
    Private Function Offsets(names As IEnumerable(Of String), fixed As Integer) As Integer()
        Dim result As New List(Of Integer), at = 0
        For Each n In names
            result.Add(at)
            at += fixed + ((n.Length * 2 + 3) And Not 3)
        Next
        Return result.ToArray()
    End Function

    Private Function Link(offsets As Integer(), i As Integer) As Integer
        Return If(i < 0, -1, offsets(i))
    End Function

    Private Sub Name(w As BinaryWriter, n As String)
        w.Write(n.Length * 2)
        w.Write(Encoding.Unicode.GetBytes(n))
        w.Write(New Byte(((-n.Length * 2) And 3) - 1) {})
    End Sub
End Module
