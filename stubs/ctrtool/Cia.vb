' Stand-in for ctrtool: reading a CIA and writing its parts out.
''' <summary>The sections of a CIA and its TMD's chunk records, with where each content lies.</summary>
Class CiaFile
    Class Chunk
        Public Id, Offset, Size As Long
        Public Index, Type As Integer
        Public Hash As Byte()
    End Class
    Public Certs, Ticket, Tmd, Contents, Meta As Long
    Public ReadOnly Chunks As New List(Of Chunk)

    Sub New(d As Byte())
        Certs = Align(U32(d, 0), &H40)
        Ticket = Certs + Align(U32(d, 8), &H40)
        Tmd = Ticket + Align(U32(d, &HC), &H40)
        Contents = Tmd + Align(U32(d, &H10), &H40)
        Meta = Contents + Align(U64(d, &H18), &H40)
        Dim at = Contents
        For i = 0 To CInt(BE(d, Tmd + &H140 + &H9E, 2)) - 1
            Dim r = Tmd + &HB04 + i * &H30
            Dim c As New Chunk With {.Id = BE(d, r, 4), .Index = CInt(BE(d, r + 4, 2)), .Type = CInt(BE(d, r + 6, 2)), .Size = BE(d, r + 8, 8), .Hash = Slice(d, r + 16, 32), .Offset = -1}
            ' Only the contents whose bit is set in the index bitmap are in the file, in TMD order.
            If (d(&H20 + c.Index \ 8) And (&H80 >> (c.Index Mod 8))) <> 0 Then
                c.Offset = at
                at += c.Size
            End If
            Chunks.Add(c)
        Next
    End Sub
End Class

Module Cia
    ''' <summary>Writes the contents and each section asked for (paths relative to the working folder).</summary>
    Sub Extract(d As Byte(), opts As Dictionary(Of String, String))
        Dim c As New CiaFile(d)
        Dim parts = {("certs", c.Certs, &H8), ("tik", c.Ticket, &HC), ("tmd", c.Tmd, &H10), ("meta", c.Meta, &H14)}
        For Each p In parts
            If opts.ContainsKey(p.Item1) And U32(d, p.Item3) <> 0 Then Save(opts(p.Item1), Slice(d, p.Item2, U32(d, p.Item3)))
        Next
        If opts.ContainsKey("contents") Then
            For Each r In c.Chunks.Where(Function(x) x.Offset >= 0)
                Save(String.Format("{0}.{1:x4}.{2:x8}", opts("contents"), r.Index, r.Id), Slice(d, r.Offset, r.Size))
            Next
        End If
    End Sub

    Sub Save(name As String, data As Byte())
        Console.WriteLine("Saving " & name & "...")
        IO.File.WriteAllBytes(name, data)
    End Sub
End Module
