''' <summary>Small 3DS files for the ctrtool and makerom jobs, laid out as in STANDINS.md.</summary>
Public Module CiaData
    Sub Put(b As Byte(), at As Integer, value As Long, Optional size As Integer = 4, Optional bigEndian As Boolean = False)
        For i = 0 To size - 1
            b(If(bigEndian, at + size - 1 - i, at + i)) = CByte((value >> (8 * i)) And &HFF)
        Next
    End Sub

    Function Filled(size As Integer, value As Byte) As Byte()
        Return Enumerable.Repeat(value, size).ToArray()
    End Function

    ''' <summary>Writes the parts one after another, each starting on a 0x40 boundary.</summary>
    Function Join(parts As IEnumerable(Of Byte())) As Byte()
        Dim s As New MemoryStream()
        For Each p In parts
            s.Position = ((s.Length + &H3F) \ &H40) * &H40
            s.Write(p, 0, p.Length)
        Next
        Return s.ToArray()
    End Function

    ''' <summary>The parts of a CIA holding contents with ids 0x100 and 0x200 at indexes 0 and 1, and a meta section.</summary>
    Function CiaParts() As (Certs As Byte(), Ticket As Byte(), Tmd As Byte(), Contents As Byte()(), Meta As Byte())
        Dim contents = {Filled(&H300, 1), Filled(&H50, 2)}
        Dim tmd = Filled(&H140 + &HC4 + 64 * &H24 + 2 * &H30, 0)
        Put(tmd, &H140 + &H9E, 2, 2, True)
        For i = 0 To 1
            Dim r = &H140 + &HC4 + 64 * &H24 + i * &H30
            Put(tmd, r, (i + 1) * &H100, 4, True)
            Put(tmd, r + 4, i, 2, True)
            Put(tmd, r + 8, contents(i).Length, 8, True)
        Next
        Return (Filled(&HA00, 7), Filled(&H350, 8), tmd, contents, Filled(&H3AC0, 9))
    End Function

    Function Cia() As Byte()
        Dim p = CiaParts()
        Dim header = Filled(&H2020, 0)
        Put(header, 0, &H2020)
        Put(header, 8, p.Certs.Length)
        Put(header, &HC, p.Ticket.Length)
        Put(header, &H10, p.Tmd.Length)
        Put(header, &H14, p.Meta.Length)
        Put(header, &H18, p.Contents(0).Length + p.Contents(1).Length, 8)
        header(&H20) = &HC0
        Return Join({header, p.Certs, p.Ticket, p.Tmd, p.Contents(0).Concat(p.Contents(1)).ToArray(), p.Meta})
    End Function

    ''' <summary>An NCSD with one media unit in each of partitions 0 and 1.</summary>
    Function Ncsd() As Byte()
        Dim b = Filled(&H4400, 0)
        Encoding.ASCII.GetBytes("NCSD").CopyTo(b, &H100)
        Put(b, &H104, &H22)
        Put(b, &H120, &H20) : Put(b, &H124, 1)
        Put(b, &H128, &H21) : Put(b, &H12C, 1)
        Return b
    End Function

    ''' <summary>A FIRM with sections 0 and 2 (of bytes 5 and 6), section 1 absent.</summary>
    Function Firm() As Byte()
        Dim b = Filled(&H300, 0)
        Encoding.ASCII.GetBytes("FIRM").CopyTo(b, 0)
        For Each s In {(0, &H200, &H8006000L, 5), (2, &H280, &H1FF00000L, 6)}
            Put(b, &H40 + s.Item1 * &H30, s.Item2)
            Put(b, &H44 + s.Item1 * &H30, s.Item3)
            Put(b, &H48 + s.Item1 * &H30, &H80)
            Filled(&H80, CByte(s.Item4)).CopyTo(b, s.Item2)
        Next
        Return b
    End Function
End Module
