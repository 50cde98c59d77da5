' Stand-in 3dstool part: applies an IPS patch to a file in place (the stand-in's own patch format).
Module Patch
    Sub Apply(o As Options)
        Dim p = IO.File.ReadAllBytes(o.Value("--patch-file"))
        If p.Length < 8 OrElse Encoding.ASCII.GetString(p, 0, 5) <> "PATCH" Then Throw New Exception("not an IPS patch: " & o.Value("--patch-file"))
        Dim d As New List(Of Byte)(IO.File.ReadAllBytes(o.File))
        Dim i = 5
        Do Until Encoding.ASCII.GetString(p, i, 3) = "EOF"
            Dim offset = CInt(p(i)) << 16 Or CInt(p(i + 1)) << 8 Or p(i + 2), size = CInt(p(i + 3)) << 8 Or p(i + 4)
            i += 5
            Dim data As Byte()
            If size = 0 Then
                ' A run: BE u16 length, then the byte repeated.
                size = CInt(p(i)) << 8 Or p(i + 1)
                data = Enumerable.Repeat(p(i + 2), size).ToArray()
                i += 3
            Else
                data = p.Skip(i).Take(size).ToArray()
                If data.Length < size Then Throw New Exception("IPS record at 0x" & Hex(offset) & " ends early")
                i += size
            End If
            If d.Count < offset + size Then d.AddRange(New Byte(offset + size - d.Count - 1) {})
            For k = 0 To size - 1
                d(offset + k) = data(k)
            Next
            o.Say("patch: 0x" & Hex(offset) & " size 0x" & Hex(size))
            If i + 3 > p.Length Then Throw New Exception("IPS patch has no EOF")
        Loop
        IO.File.WriteAllBytes(o.File, d.ToArray())
    End Sub
End Module
