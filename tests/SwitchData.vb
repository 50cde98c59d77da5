''' <summary>Builds small plaintext Switch files for the tests, on the layouts of STANDINS.md.</summary>
Public Module SwitchData
    Public Const TitleKey As String = "00112233445566778899AABBCCDDEEFF"
    Public Const ProgramId As Long = &H100ABCD12340000
    Public ReadOnly Hello As Byte() = Encoding.UTF8.GetBytes("Hello from the RomFS")
    Public ReadOnly Level As Byte() = Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 251)).ToArray()
    Public ReadOnly Code As Byte() = Encoding.UTF8.GetBytes("main code")

    Sub Put(target As Byte(), offset As Integer, value As Object)
        Dim bytes = If(TypeOf value Is String, Encoding.ASCII.GetBytes(CStr(value)), If(TypeOf value Is Byte(), CType(value, Byte()), BitConverter.GetBytes(value)))
        bytes.CopyTo(target, offset)
    End Sub

    ''' <summary>A PFS0 or HFS0 (magic) of the files; data offsets count from the end of the strings.</summary>
    Function Pack(magic As String, ParamArray files As (Name As String, Data As Byte())()) As Byte()
        Dim names = String.Concat(files.Select(Function(f) f.Name & vbNullChar))
        Using m As New MemoryStream(), w As New BinaryWriter(m)
            w.Write(Encoding.ASCII.GetBytes(magic)) : w.Write(files.Length) : w.Write(names.Length) : w.Write(0)
            Dim offset = 0L, nameAt = 0
            For Each f In files
                w.Write(offset) : w.Write(CLng(f.Data.Length)) : w.Write(nameAt)
                If magic = "HFS0" Then
                    ' Hashed size, reserved, SHA-256 of the hashed bytes.
                    Dim hashed = Math.Min(f.Data.Length, &H200)
                    w.Write(hashed) : w.Write(0L) : w.Write(Security.Cryptography.SHA256.Create().ComputeHash(f.Data, 0, hashed))
                Else
                    w.Write(0)
                End If
                offset += f.Data.Length : nameAt += f.Name.Length + 1
            Next
            w.Write(Encoding.ASCII.GetBytes(names))
            For Each f In files : w.Write(f.Data) : Next
            Return m.ToArray()
        End Using
    End Function

    ''' <summary>Writes a table entry's name: its size, then the UTF-8 bytes padded to 4.</summary>
    Sub WriteName(w As BinaryWriter, n As String)
        Dim b = Encoding.UTF8.GetBytes(n)
        w.Write(b.Length) : w.Write(b) : w.Write(New Byte((-b.Length And 3) - 1) {})
    End Sub

    Function Offsets(names As IEnumerable(Of String), fixed As Integer) As List(Of Integer)
        Dim at = 0
        Return names.Select(Function(n)
                                Dim here = at
                                at += fixed + (Encoding.UTF8.GetByteCount(n) + 3 And Not 3)
                                Return here
                            End Function).ToList()
    End Function

    ''' <summary>
    ''' A Switch RomFS of the files (a path holds at most one folder) with one hash bucket, so each
    ''' table's entries chain in order.
    ''' </summary>
    Function RomFs(ParamArray files As (Name As String, Data As Byte())()) As Byte()
        Dim dirs = {""}.Concat(files.Where(Function(f) f.Name.Contains("/")).Select(Function(f) f.Name.Split("/"c)(0))).Distinct().ToList()
        Dim dirOf = files.Select(Function(f) If(f.Name.Contains("/"), dirs.IndexOf(f.Name.Split("/"c)(0)), 0)).ToList()
        Dim leaves = files.Select(Function(f) f.Name.Split("/"c).Last()).ToList()
        Dim dirAt = Offsets(dirs, &H18), fileAt = Offsets(leaves, &H20)
        Dim at = Function(list As List(Of Integer), i As Integer) If(i >= 0 AndAlso i < list.Count, list(i), -1)
        Dim dirTable As New MemoryStream(), fileTable As New MemoryStream(), data As New MemoryStream()
        Dim w As New BinaryWriter(dirTable)
        For i = 0 To dirs.Count - 1
            ' Parent, next sibling, first child, first file, next in bucket.
            w.Write(0) : w.Write(If(i > 0, at(dirAt, i + 1), -1)) : w.Write(If(i = 0, at(dirAt, 1), -1))
            w.Write(at(fileAt, dirOf.IndexOf(i))) : w.Write(at(dirAt, i + 1)) : WriteName(w, dirs(i))
        Next
        w = New BinaryWriter(fileTable)
        For i = 0 To files.Length - 1
            ' Parent, next sibling, data offset and size, next in bucket.
            w.Write(dirAt(dirOf(i))) : w.Write(at(fileAt, dirOf.IndexOf(dirOf(i), i + 1))) : w.Write(data.Length) : w.Write(CLng(files(i).Data.Length))
            w.Write(at(fileAt, i + 1)) : WriteName(w, leaves(i))
            data.Write(files(i).Data, 0, files(i).Data.Length)
        Next
        ' Ten u64: header size; offset and size of the folder hash table, folder table, file hash
        ' table and file table (each bucket holds the first entry, at 0); file data offset.
        Dim parts = {New Byte(3) {}, dirTable.ToArray(), New Byte(3) {}, fileTable.ToArray()}
        Using m As New MemoryStream(), h As New BinaryWriter(m)
            Dim offset = &H50L
            h.Write(offset)
            For Each p In parts : h.Write(offset) : h.Write(CLng(p.Length)) : offset += p.Length : Next
            h.Write(offset)
            For Each p In parts : h.Write(p) : Next
            h.Write(data.ToArray())
            Return m.ToArray()
        End Using
    End Function

    ''' <summary>An NPDM: name, ACI0 (with the program id) and ACID.</summary>
    Function Npdm() As Byte()
        Dim n(&HFF) As Byte
        Put(n, 0, "META") : Put(n, &H20, "demo") : Put(n, &H70, &H80) : Put(n, &H74, &H40) : Put(n, &H78, &HC0) : Put(n, &H7C, &H40)
        Put(n, &H80, "ACI0") : Put(n, &H90, ProgramId) : Put(n, &HC0, "ACID")
        Return n
    End Function

    ''' <summary>The sections of a plaintext NCA: an ExeFS PFS0 and a RomFS.</summary>
    Function Sections() As Byte()()
        Return {Pack("PFS0", ("main", Code), ("main.npdm", Npdm())), RomFs(("hello.txt", Hello), ("data/level.bin", Level))}
    End Function

    ''' <summary>
    ''' A plaintext NCA: section 0 a PFS0, section 1 a RomFS, each at the start of its section and
    ''' padded to 0x200. encrypted leaves the header unreadable, as without keys.
    ''' </summary>
    Function Nca(Optional encrypted As Boolean = False) As Byte()
        Dim s = Sections()
        Dim b(&HC00 + s.Sum(Function(x) x.Length + &H1FF And Not &H1FF) - 1) As Byte
        Put(b, &H200, "NCA3") : Put(b, &H208, CLng(b.Length)) : Put(b, &H210, ProgramId)
        Dim start = &HC00
        For i = 0 To 1
            Put(b, &H240 + i * 16, start \ &H200) : Put(b, &H244 + i * 16, (start + s(i).Length + &H1FF) \ &H200)
            ' FS header: type (1 PFS0, 0 RomFS), no encryption, PFS0 or level-6 size.
            b(&H402 + i * &H200) = CByte(1 - i) : b(&H404 + i * &H200) = 1
            Put(b, &H400 + i * &H200 + If(i = 0, &H48, &H98), CLng(s(i).Length))
            Put(b, start, s(i))
            start += s(i).Length + &H1FF And Not &H1FF
        Next
        If encrypted Then Array.ForEach(Enumerable.Range(0, &HC00).ToArray(), Sub(i) b(i) = b(i) Xor CByte(&H5A))
        Return b
    End Function

    ''' <summary>The files of an NSP: a program NCA, a smaller one, a ticket holding TitleKey, a cert.</summary>
    Function NspFiles() As (Name As String, Data As Byte())()
        Dim tik(&H2BF) As Byte
        Put(tik, 0, New Byte() {0, 1, 0, 4}) : Put(tik, &H180, Enumerable.Range(0, 16).Select(Function(i) Convert.ToByte(TitleKey.Substring(i * 2, 2), 16)).ToArray())
        Return {("0a1b2c.nca", Nca()), ("3d4e5f.cnmt.nca", New Byte(&H3FF) {}), ("0100abcd12340000.tik", tik), ("0100abcd12340000.cert", New Byte(&HFF) {})}
    End Function

    ''' <summary>An XCI: header at 0x100, root HFS0 at 0x200 with update, normal and secure.</summary>
    Function Xci() As Byte()
        Dim parts = {("update", Pack("HFS0")), ("normal", Pack("HFS0", ("normal.nca", Hello))), ("secure", Pack("HFS0", NspFiles()))}
        Dim root = Pack("HFS0", parts)
        Dim x(&H1FF + root.Length) As Byte
        Put(x, &H100, "HEAD") : x(&H10D) = &HFA : Put(x, &H130, &H200L) : Put(x, &H138, CLng(root.Length - parts.Sum(Function(p) p.Item2.Length)))
        Put(x, &H200, root)
        Return x
    End Function
End Module
