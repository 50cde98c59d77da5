' Stand-in for ctrtool: the info it prints for each format, read from the file.
Module Info
    Sub Line(name As String, value As Object)
        Console.WriteLine((name & ":").PadRight(24) & value.ToString())
    End Sub

    Sub Ncsd(d As Byte())
        Line("Header", "NCSD")
        Line("Media size", "0x" & (U32(d, &H104) * &H200).ToString("X8"))
        Line("Media id", U64(d, &H108).ToString("X16"))
        For i = 0 To 7
            Dim off = U32(d, &H120 + i * 8), size = U32(d, &H124 + i * 8)
            If size <> 0 Then Console.WriteLine("Partition {0}: offset 0x{1:X8}, size 0x{2:X8}", i, off * &H200, size * &H200)
        Next
    End Sub

    Sub Ncch(d As Byte(), o As Long)
        Line("Header", "NCCH")
        Line("Content size", "0x" & (U32(d, o + &H104) * &H200).ToString("X8"))
        Line("Program id", U64(d, o + &H118).ToString("X16"))
        Line("Exheader size", "0x" & U32(d, o + &H180).ToString("X"))
        Line("Crypto", If((d(CInt(o) + &H18F) And 4) <> 0, "none", "encrypted"))
        For Each p In {("Plain region", &H190), ("Logo", &H198), ("ExeFS", &H1A0), ("RomFS", &H1B0)}
            If U32(d, o + p.Item2 + 4) <> 0 Then Line(p.Item1, String.Format("offset 0x{0:X8}, size 0x{1:X8}", U32(d, o + p.Item2) * &H200, U32(d, o + p.Item2 + 4) * &H200))
        Next
    End Sub

    Sub Firm(d As Byte())
        Line("Header", "FIRM")
        For i = 0 To 3
            Dim h = &H40 + i * &H30
            If U32(d, h + 8) <> 0 Then Console.WriteLine("Section {0}: offset 0x{1:X8}, address 0x{2:X8}, size 0x{3:X8}, copy method {4}, hash {5}", i, U32(d, h), U32(d, h + 4), U32(d, h + 8), U32(d, h + 12), Hex(d, h + 16, 32))
        Next
    End Sub

    Sub Cia(d As Byte())
        Dim c As New CiaFile(d)
        Line("Header", "CIA")
        Line("Type", U16(d, 4))
        Line("Version", U16(d, 6))
        Line("Certificate chain size", "0x" & U32(d, 8).ToString("X"))
        Line("Ticket size", "0x" & U32(d, &HC).ToString("X"))
        Line("TMD size", "0x" & U32(d, &H10).ToString("X"))
        Line("Meta size", "0x" & U32(d, &H14).ToString("X"))
        Line("Content size", "0x" & U64(d, &H18).ToString("X"))
        If U32(d, &HC) >= &H140 + &HA4 Then Line("Title id", BE(d, c.Ticket + &H140 + &H9C, 8).ToString("X16"))
        Line("Title version", BE(d, c.Tmd + &H140 + &H9C, 2))
        For Each r In c.Chunks
            Dim good = r.Offset >= 0 AndAlso r.Offset + r.Size <= d.Length AndAlso Sha(d, r.Offset, r.Size).SequenceEqual(r.Hash)
            Console.WriteLine("Content {0:X4}: id {1:X8}, type {2:X4}, size 0x{3:X}, hash {4} ({5})", r.Index, r.Id, r.Type, r.Size, BitConverter.ToString(r.Hash).Replace("-", ""), If(good, "GOOD", "FAIL"))
        Next
    End Sub

    ''' <summary>One line per file of the NCCH's RomFS (a level-3 image), with its path.</summary>
    Sub ListRomFs(d As Byte())
        Dim size = U32(d, &H1B4) * &H200
        If size = 0 Then Throw New Exception("no RomFS in this NCCH")
        ' The level-3 header is read right at the RomFS offset, with no IVFC header before it and
        ' no decryption, unlike the NCCH RomFS that ctrtool reads.
        Dim r = U32(d, &H1B0) * &H200
        Dim dirs = r + U32(d, r + 12), files = r + U32(d, r + 28)
        ListDir(d, dirs, files, 0, "")
    End Sub

    Private Function Name(d As Byte(), entry As Long, at As Integer) As String
        Return Encoding.Unicode.GetString(d, CInt(entry) + at + 4, CInt(U32(d, entry + at)))
    End Function

    Private Sub ListDir(d As Byte(), dirs As Long, files As Long, dir As Long, path As String)
        Dim f = U32(d, dirs + dir + 12)
        Do While f <> &HFFFFFFFFL
            Console.WriteLine(path & "/" & Name(d, files + f, &H1C))
            f = U32(d, files + f + 4)
        Loop
        Dim c = U32(d, dirs + dir + 8)
        Do While c <> &HFFFFFFFFL
            ListDir(d, dirs, files, c, path & "/" & Name(d, dirs + c, &H14))
            c = U32(d, dirs + c + 4)
        Loop
    End Sub
End Module
