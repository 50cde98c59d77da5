' Stand-in 3dstool part: NCSD (3ds/cci) images, split into the header and partitions and rebuilt.
Module Cci
    ''' <summary>Writes what lies before the first partition to --header and each partition asked for to its file.</summary>
    Sub Extract(o As Options)
        Dim d = IO.File.ReadAllBytes(o.File)
        If d.Length < &H200 OrElse Encoding.ASCII.GetString(d, &H100, 4) <> "NCSD" Then Throw New Exception("not a NCSD file: " & o.File)
        Dim first = d.Length
        For i = 0 To 7
            If BitConverter.ToUInt32(d, &H124 + i * 8) <> 0 Then first = Math.Min(first, CInt(BitConverter.ToUInt32(d, &H120 + i * 8) * &H200))
        Next
        If o.Value("--header") IsNot Nothing Then
            IO.File.WriteAllBytes(o.Value("--header"), d.Take(first).ToArray())
            o.Say("save: " & o.Value("--header"))
        End If
        For Each p In o.Partitions
            Dim offset = CLng(BitConverter.ToUInt32(d, &H120 + p.Key * 8)) * &H200, size = CLng(BitConverter.ToUInt32(d, &H124 + p.Key * 8)) * &H200
            If size = 0 Then Throw New Exception("partition " & p.Key & " is not in " & o.File)
            If offset + size > d.Length Then Throw New Exception("partition " & p.Key & " runs past the end of " & o.File)
            IO.File.WriteAllBytes(p.Value, d.Skip(CInt(offset)).Take(CInt(size)).ToArray())
            o.Say("save: partition " & p.Key & " " & p.Value)
        Next
    End Sub

    ''' <summary>Builds a NCSD from --header and the partitions in the order given, each from a 0x200 boundary.</summary>
    Sub Create(o As Options)
        Dim headerFile = o.Value("--header")
        If headerFile Is Nothing OrElse Not IO.File.Exists(headerFile) Then Throw New Exception("open header file " & headerFile & " failed")
        Dim image As New List(Of Byte)(IO.File.ReadAllBytes(headerFile))
        If image.Count < &H200 Then Throw New Exception("header file " & headerFile & " is too short")
        Dim table(&H3F) As Byte
        For Each p In o.Partitions
            If Not IO.File.Exists(p.Value) Then Throw New Exception("open partition " & p.Key & " file " & p.Value & " failed")
            image.AddRange(New Byte(Align(image.Count) - image.Count - 1) {})
            Dim data = IO.File.ReadAllBytes(p.Value)
            BitConverter.GetBytes(image.Count \ &H200).CopyTo(table, p.Key * 8)
            BitConverter.GetBytes(Align(data.Length) \ &H200).CopyTo(table, p.Key * 8 + 4)
            image.AddRange(data)
            o.Say("load: partition " & p.Key & " " & p.Value)
        Next
        image.AddRange(New Byte(Align(image.Count) - image.Count - 1) {})
        Dim d = image.ToArray()
        BitConverter.GetBytes(d.Length \ &H200).CopyTo(d, &H104)
        table.CopyTo(d, &H120)
        IO.File.WriteAllBytes(o.File, d)
    End Sub

    Function Align(n As Integer) As Integer
        Return (n + &H1FF) And Not &H1FF
    End Function
End Module
