' Part of the 3dstool stand-in: unpacks an ExeFS into a folder and packs the folder back.
Module ExeFs
    Sub Extract(o As Options)
        Dim b = File.ReadAllBytes(o.File)
        If b.Length < &H200 Then Throw New InvalidDataException(o.File & " is not an ExeFS file")
        Dim folder = o.Value("--exefs-dir")
        Directory.CreateDirectory(folder)
        If o.Value("--header") IsNot Nothing Then File.WriteAllBytes(o.Value("--header"), b.Take(&H200).ToArray())
        For i = 0 To 9
            If EntryName(b, i) = "" Then Continue For
            Dim offset = &H200L + BitConverter.ToUInt32(b, i * &H10 + 8), size = BitConverter.ToUInt32(b, i * &H10 + 12)
            If offset + size > b.Length Then Throw New InvalidDataException(EntryName(b, i) & " lies past the end of " & o.File)
            Using f = File.Create(Path.Combine(folder, FileName(b, i)))
                f.Write(b, CInt(offset), CInt(size))
            End Using
            o.Say("save: " & FileName(b, i))
        Next
    End Sub

    ''' <summary>Builds the ExeFS from the folder's files in the header's names and order, with new offsets, sizes and hashes.</summary>
    Sub Create(o As Options)
        Dim header = File.ReadAllBytes(o.Value("--header"))
        If header.Length < &H200 Then Throw New InvalidDataException(o.Value("--header") & " is not an ExeFS header")
        ReDim Preserve header(&H1FF)
        Using out As New MemoryStream()
            out.Write(header, 0, &H200)
            For i = 0 To 9
                If EntryName(header, i) = "" Then Continue For
                Dim data = File.ReadAllBytes(Path.Combine(o.Value("--exefs-dir"), FileName(header, i)))
                BitConverter.GetBytes(CUInt(out.Length - &H200)).CopyTo(header, i * &H10 + 8)
                BitConverter.GetBytes(data.Length).CopyTo(header, i * &H10 + 12)
                Ncch.Sha(data, 0, data.Length).CopyTo(header, &HC0 + (9 - i) * &H20)
                out.Write(data, 0, data.Length)
                Ncch.Pad(out)
                o.Say("load: " & FileName(header, i))
            Next
            out.Position = 0
            out.Write(header, 0, &H200)
            File.WriteAllBytes(o.File, out.ToArray())
        End Using
    End Sub

    Private Function EntryName(header As Byte(), i As Integer) As String
        Return Encoding.ASCII.GetString(header, i * &H10, 8).TrimEnd(Chr(0))
    End Function

    ''' <summary>The file of entry i in the folder: ".code" is code.bin, any other name N is N.bin.</summary>
    Private Function FileName(header As Byte(), i As Integer) As String
        Dim name = EntryName(header, i)
        Return If(name = ".code", "code", name) & ".bin"
    End Function
End Module
