' Part of the hactool stand-in: plaintext NCAs, Switch RomFS and NPDM.
Module Formats
    ReadOnly ContentTypes As String() = {"Program", "Meta", "Control", "Manual", "Data", "PublicData"}

    ''' <summary>
    ''' Info on a plaintext NCA, and each present section's bytes to --section<n> and its PFS0 or
    ''' RomFS files to --section<n>dir.
    ''' </summary>
    Sub Nca()
        Dim present = Enumerable.Range(0, 4).Where(Function(s) Word(&H244 + s * 16) > Word(&H240 + s * 16)).ToList()
        If Text(&H200, 4) <> "NCA3" OrElse present.Any(Function(s) Data(&H404 + s * &H200) <> 1) Then
            Throw New Failure("Invalid NCA header! Are keys correct?")
        End If
        Info("NCA:", "Content Type: " & ContentTypes(Data(&H205)), "Content Size: 0x" & Hex(Number(&H208)),
             "Title ID: " & Number(&H210).ToString("X16"), "Rights ID: " & BitConverter.ToString(Data, &H230, 16).Replace("-", ""))
        If Value("--titlekey") IsNot Nothing Then Info("Titlekey: " & Value("--titlekey"))
        For Each s In present
            Dim start = Word(&H240 + s * 16) * &H200L
            Dim size = Word(&H244 + s * 16) * &H200L - start
            Dim header = &H400 + s * &H200
            Dim isPfs0 = Data(header + 2) = 1
            Info("Section " & s & ": " & If(isPfs0, "PFS0", "RomFS") & " at 0x" & Hex(start) & ", 0x" & Hex(size) & " bytes")
            If Value("--section" & s) IsNot Nothing Then Save(Value("--section" & s), start, size)
            If Value("--section" & s & "dir") IsNot Nothing Then
                ExtractTo(Value("--section" & s & "dir"), If(isPfs0, Container(start + Number(header + &H40), "PFS0"), RomFs(start + Number(header + &H90))))
            End If
        Next
    End Sub

    ''' <summary>The files of the Switch RomFS at start, with their paths from its root.</summary>
    Function RomFs(start As Long) As List(Of (Name As String, Offset As Long, Size As Long))
        If Number(start) <> &H50 Then Throw New InvalidDataException()
        Dim files As New List(Of (Name As String, Offset As Long, Size As Long))
        Walk(start + Number(start + &H18), start + Number(start + &H38), start + Number(start + &H48), 0, "", files)
        Return files
    End Function

    Sub Walk(dirs As Long, fileTable As Long, fileData As Long, dir As Integer, prefix As String, files As List(Of (Name As String, Offset As Long, Size As Long)))
        Dim f = Word(dirs + dir + 12)
        Do Until f = -1
            Dim e = fileTable + f
            files.Add((prefix & Text(e + &H20, Word(e + &H1C)), fileData + Number(e + 8), Number(e + &H10)))
            f = Word(e + 4)
        Loop
        Dim child = Word(dirs + dir + 8)
        Do Until child = -1
            Dim e = dirs + child
            Walk(dirs, fileTable, fileData, child, prefix & Text(e + &H18, Word(e + &H14)) & "/", files)
            child = Word(e + 4)
        Loop
    End Sub

    ''' <summary>Info on an NPDM, and its fields as JSON to --json.</summary>
    Sub Npdm()
        Dim aci0 = Word(&H70)
        If Text(0, 4) <> "META" OrElse Text(aci0, 4) <> "ACI0" Then Throw New InvalidDataException()
        Dim name = Text(&H20, &H10).TrimEnd(Chr(0))
        Dim id = "0x" & Number(aci0 + &H10).ToString("x16")
        Info("NPDM:", "Name: " & name, "Title ID: " & id, "ACI0: 0x" & Hex(aci0) & ", 0x" & Hex(Word(&H74)) & " bytes", "ACID: 0x" & Hex(Word(&H78)) & ", 0x" & Hex(Word(&H7C)) & " bytes")
        If Value("--json") IsNot Nothing Then
            ' The JSON holds only name and title_id, whereas hactool's NPDM JSON also carries the
            ' access-control fields.
            Data = Encoding.UTF8.GetBytes("{" & vbLf & "    ""name"": """ & name.Replace("\", "\\").Replace("""", "\""") & """," & vbLf & "    ""title_id"": """ & id & """" & vbLf & "}" & vbLf)
            Save(Value("--json"), 0, Data.Length)
        End If
    End Sub
End Module
