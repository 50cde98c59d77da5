''' <summary>Small 3DS inputs for the tests, written byte by byte.</summary>
Module ThreeDsData
    ''' <summary>size bytes counting up from seed, so that every part differs.</summary>
    Function Bytes(size As Integer, seed As Integer) As Byte()
        Return Enumerable.Range(seed, size).Select(Function(i) CByte(i Mod 251)).ToArray()
    End Function

    ''' <summary>
    ''' An NCSD image: a 0x4000 header ("NCSD", image size, partition table) and the partitions
    ''' (index, content, a multiple of 0x200) placed one after another in the order given.
    ''' </summary>
    Function Cci(ParamArray parts As (index As Integer, data As Byte())()) As Byte()
        Dim header = Bytes(&H4000, 7), at = &H4000
        Array.Clear(header, &H120, &H40)
        Encoding.ASCII.GetBytes("NCSD").CopyTo(header, &H100)
        For Each p In parts
            BitConverter.GetBytes(at \ &H200).CopyTo(header, &H120 + p.index * 8)
            BitConverter.GetBytes(p.data.Length \ &H200).CopyTo(header, &H124 + p.index * 8)
            at += p.data.Length
        Next
        BitConverter.GetBytes(at \ &H200).CopyTo(header, &H104)
        Return header.Concat(parts.SelectMany(Function(p) p.data)).ToArray()
    End Function

    ''' <summary>The (offset, size) in bytes of each partition in an image's table.</summary>
    Function Table(image As Byte()) As (Long, Long)()
        Return Enumerable.Range(0, 8).Select(Function(i) (BitConverter.ToUInt32(image, &H120 + i * 8) * &H200L, BitConverter.ToUInt32(image, &H124 + i * 8) * &H200L)).ToArray()
    End Function

    ''' <summary>A CBMD banner holding a CGFX block in each slot given (14 = the CWAV).</summary>
    Function Banner(ParamArray blocks As (slot As Integer, data As Byte())()) As Byte()
        Dim header(&H87) As Byte, at = header.Length
        Encoding.ASCII.GetBytes("CBMD").CopyTo(header, 0)
        For Each x In blocks
            BitConverter.GetBytes(at).CopyTo(header, If(x.slot = 14, &H84, 8 + x.slot * 4))
            at += x.data.Length
        Next
        Return header.Concat(blocks.SelectMany(Function(x) x.data)).ToArray()
    End Function

    ''' <summary>A block starting with its magic (CGFX or CWAV).</summary>
    Function Block(magic As String, size As Integer, seed As Integer) As Byte()
        Return Encoding.ASCII.GetBytes(magic).Concat(Bytes(size - 4, seed)).ToArray()
    End Function

    ''' <summary>
    ''' An LZ11 stream made by hand, one back reference of each form: "ABC" literals, a 2-byte
    ''' reference (9 long, 3 back), a 3-byte one (0x20 long, 1 back), a 4-byte one (0x200 long,
    ''' 0x2C back) and the literal "Z".
    ''' </summary>
    ReadOnly Property Lz11 As Byte() = {&H11, &H2D, &H2, 0, &H1C, &H41, &H42, &H43, &H80, &H2, 0, &HF0, 0, &H10, &HE, &HF0, &H2B, &H5A}

    ''' <summary>What Lz11 holds decompressed.</summary>
    Function Lz11Plain() As Byte()
        Dim start = "ABCABCABCABC" & New String("C"c, 32)
        Return Encoding.ASCII.GetBytes(start & String.Concat(Enumerable.Repeat(start, 12)).Substring(0, 512) & "Z")
    End Function

    ''' <summary>An IPS patch: "xyz" at 2, then a run of five "r" at 0x10 (past the end of a short file).</summary>
    ReadOnly Property Ips As Byte() = {&H50, &H41, &H54, &H43, &H48, 0, 0, 2, 0, 3, &H78, &H79, &H7A, 0, 0, &H10, 0, 0, 0, 5, &H72, &H45, &H4F, &H46}
End Module
