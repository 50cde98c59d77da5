' Stand-in for makerom: lays out an unsigned CIA (cert chain, ticket and signatures left zero).
Module Cia
    Const SigSize = &H140

    ''' <summary>The CIA of the contents (index, id, data) in the order given, with the title version.</summary>
    Function Build(ids As List(Of (Index As Integer, Id As Long)), datas As List(Of Byte()), version As Integer) As Byte()
        Dim titleId As Long = 0
        If datas(0).Length >= &H200 AndAlso Encoding.ASCII.GetString(datas(0), &H100, 4) = "NCCH" Then titleId = BitConverter.ToInt64(datas(0), &H118)
        Dim certs(&HA00 - 1) As Byte
        Dim ticket = Signed(&H210)
        PutBE(ticket, SigSize + &H9C, titleId, 8)
        PutBE(ticket, SigSize + &HA6, version, 2)
        Dim n = ids.Count
        Dim tmd = Signed(&HC4 + 64 * &H24 + n * &H30)
        PutBE(tmd, SigSize + &H4C, titleId, 8)
        PutBE(tmd, SigSize + &H9C, version, 2)
        PutBE(tmd, SigSize + &H9E, n, 2)
        Dim chunks = SigSize + &HC4 + 64 * &H24
        For i = 0 To n - 1
            Dim r = chunks + i * &H30
            PutBE(tmd, r, ids(i).Id, 4)
            PutBE(tmd, r + 4, ids(i).Index, 2)
            PutBE(tmd, r + 8, datas(i).Length, 8)
            Sha(datas(i), 0, datas(i).Length).CopyTo(tmd, r + 16)
        Next
        ' One content info record covers all chunk records; the header holds the records' hash.
        Dim info = SigSize + &HC4
        PutBE(tmd, info + 2, n, 2)
        Sha(tmd, chunks, n * &H30).CopyTo(tmd, info + 4)
        Sha(tmd, info, 64 * &H24).CopyTo(tmd, SigSize + &HA4)

        Dim header(&H2020 - 1) As Byte
        Dim total As Long = datas.Sum(Function(d) CLng(d.Length))
        BitConverter.GetBytes(&H2020).CopyTo(header, 0)
        BitConverter.GetBytes(certs.Length).CopyTo(header, 8)
        BitConverter.GetBytes(ticket.Length).CopyTo(header, &HC)
        BitConverter.GetBytes(tmd.Length).CopyTo(header, &H10)
        BitConverter.GetBytes(total).CopyTo(header, &H18)
        For Each c In ids
            header(&H20 + c.Index \ 8) = header(&H20 + c.Index \ 8) Or CByte(&H80 >> (c.Index Mod 8))
        Next
        Dim out As New IO.MemoryStream()
        For Each part In {header, certs, ticket, tmd}
            out.Write(part, 0, part.Length)
            out.SetLength(((out.Length + &H3F) \ &H40) * &H40)
            out.Position = out.Length
        Next
        For Each d In datas
            out.Write(d, 0, d.Length)
        Next
        out.SetLength(((out.Length + &H3F) \ &H40) * &H40)
        Return out.ToArray()
    End Function

    ''' <summary>A signed block of the given body size: signature type 0x10004, signature left zero.</summary>
    Function Signed(body As Integer) As Byte()
        Dim b(SigSize + body - 1) As Byte
        PutBE(b, 0, &H10004, 4)
        Return b
    End Function

    Sub PutBE(b As Byte(), o As Integer, v As Long, n As Integer)
        For i = n - 1 To 0 Step -1
            b(o + i) = CByte(v And &HFF)
            v >>= 8
        Next
    End Sub

    Function Sha(d As Byte(), o As Integer, n As Integer) As Byte()
        Using s = Security.Cryptography.SHA256.Create()
            Return s.ComputeHash(d, o, n)
        End Using
    End Function
End Module
