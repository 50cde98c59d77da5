' Part of the 3dstool stand-in: splits an NCCH (cxi/cfa) into its parts and builds one from them.
Module Ncch
    ''' <summary>The parts after the exheader in layout order: option, offset field (size field + 4), in media units.</summary>
    Private ReadOnly Parts As (name As String, field As Integer)() = {("--plain", &H190), ("--logo", &H198), ("--exefs", &H1A0), ("--romfs", &H1B0)}
    ''' <summary>The hashed parts: offset field, hash region size field, hash field and the option that keeps the old hash.</summary>
    Private ReadOnly Hashed As (field As Integer, region As Integer, hash As Integer, keep As String)() = {(&H1A0, &H1A8, &H1C0, "--not-update-exefs-hash"), (&H1B0, &H1B8, &H1E0, "--not-update-romfs-hash")}

    Sub Extract(o As Options)
        Dim b = File.ReadAllBytes(o.File)
        If b.Length < &H200 OrElse Encoding.ASCII.GetString(b, &H100, 4) <> "NCCH" Then Throw New InvalidDataException(o.File & " is not an NCCH file")
        Save(o, "--header", b, 0, &H200)
        If BitConverter.ToUInt32(b, &H180) > 0 Then Save(o, "--exh", b, &H200, &H800)
        For Each p In Parts
            Save(o, p.name, b, BitConverter.ToUInt32(b, p.field) * &H200L, BitConverter.ToUInt32(b, p.field + 4) * &H200L)
        Next
    End Sub

    ''' <summary>Writes length bytes of b from offset to the file the option names, when it names one and the part is there.</summary>
    Private Sub Save(o As Options, name As String, b As Byte(), offset As Long, length As Long)
        Dim target = o.Value(name)
        If target Is Nothing OrElse length = 0 Then Return
        If offset + length > b.Length Then Throw New InvalidDataException(name.Substring(2) & " region lies past the end of " & o.File)
        Using f = File.Create(target)
            f.Write(b, CInt(offset), CInt(length))
        End Using
        o.Say("save: " & target)
    End Sub

    Sub Create(o As Options)
        If o.Value("--header") Is Nothing Then Throw New ArgumentException("no NCCH header given")
        Dim header = File.ReadAllBytes(o.Value("--header"))
        If header.Length < &H200 OrElse Encoding.ASCII.GetString(header, &H100, 4) <> "NCCH" Then Throw New InvalidDataException(o.Value("--header") & " is not an NCCH header")
        ReDim Preserve header(&H1FF)
        Using out As New MemoryStream()
            out.Write(header, 0, &H200)
            Dim exh = Load(o, "--exh")
            BitConverter.GetBytes(If(exh.Length > 0, &H400, 0)).CopyTo(header, &H180)
            Array.Copy(If(exh.Length > 0, Sha(exh, 0, Math.Min(exh.Length, &H400)), New Byte(31) {}), 0, header, &H160, 32)
            out.Write(exh, 0, exh.Length)
            Pad(out)
            For Each p In Parts
                Dim part = Load(o, p.name)
                BitConverter.GetBytes(CUInt(If(part.Length > 0, out.Length \ &H200, 0))).CopyTo(header, p.field)
                BitConverter.GetBytes((part.Length + &H1FF) \ &H200).CopyTo(header, p.field + 4)
                out.Write(part, 0, part.Length)
                Pad(out)
            Next
            For Each h In Hashed
                ' The hash region keeps the size the header gives it (one unit when none), within the part.
                Dim units = Math.Min(Math.Max(BitConverter.ToInt32(header, h.region), 1), BitConverter.ToInt32(header, h.field + 4))
                BitConverter.GetBytes(units).CopyTo(header, h.region)
                If units = 0 Then
                    Array.Clear(header, h.hash, 32)
                ElseIf o.Value(h.keep) Is Nothing Then
                    Sha(out.GetBuffer(), BitConverter.ToInt32(header, h.field) * &H200, units * &H200).CopyTo(header, h.hash)
                End If
            Next
            BitConverter.GetBytes(CUInt(out.Length \ &H200)).CopyTo(header, &H104)
            ' flags[7] bit 2 is NoCrypto: set for encryption None, cleared for Basic.
            header(&H18F) = If(o.Value("--not-encrypt") Is Nothing, header(&H18F) And Not 4, header(&H18F) Or 4)
            out.Position = 0
            out.Write(header, 0, &H200)
            File.WriteAllBytes(o.File, out.ToArray())
        End Using
        o.Say("create: " & o.File)
    End Sub

    ''' <summary>The bytes of the file the option names, or none when it names none.</summary>
    Private Function Load(o As Options, name As String) As Byte()
        If o.Value(name) Is Nothing Then Return New Byte() {}
        o.Say("load: " & o.Value(name))
        Return File.ReadAllBytes(o.Value(name))
    End Function

    Friend Function Sha(b As Byte(), offset As Integer, length As Integer) As Byte()
        Using s = Security.Cryptography.SHA256.Create()
            Return s.ComputeHash(b, offset, length)
        End Using
    End Function

    ''' <summary>Pads the stream with zeros to the next 0x200 boundary.</summary>
    Friend Sub Pad(s As Stream)
        s.SetLength((s.Length + &H1FF) And Not &H1FFL)
        s.Position = s.Length
    End Sub
End Module
