' Stand-in 3dstool part: banner (CBMD) files, split into their CGFX blocks and CWAV and rebuilt.
Module Banner
    ''' <summary>Writes the CGFX block of each slot i to banner&lt;i&gt;.bcmdl and the CWAV to banner.bcwav.</summary>
    Sub Extract(o As Options)
        Dim d = IO.File.ReadAllBytes(o.File)
        If d.Length < &H88 OrElse Encoding.ASCII.GetString(d, 0, 4) <> "CBMD" Then Throw New Exception("not a banner file: " & o.File)
        Dim dir = o.Value("--banner-dir")
        IO.Directory.CreateDirectory(dir)
        ' Each block runs to the next one; the CWAV (slot 14) to the end.
        Dim offsets = Enumerable.Range(0, 15).Select(Function(i) CInt(BitConverter.ToUInt32(d, Slot(i)))).ToArray()
        For i = 0 To 14
            Dim start = offsets(i)
            If start = 0 Then Continue For
            Dim [end] = offsets.Where(Function(x) x > start).DefaultIfEmpty(d.Length).Min()
            Dim name = IO.Path.Combine(dir, If(i = 14, "banner.bcwav", "banner" & i & ".bcmdl"))
            IO.File.WriteAllBytes(name, d.Skip(start).Take([end] - start).ToArray())
            o.Say("save: " & name)
        Next
    End Sub

    ''' <summary>Builds a banner from banner&lt;i&gt;.bcmdl (i = 0..13, those present) and banner.bcwav.</summary>
    Sub Create(o As Options)
        Dim dir = o.Value("--banner-dir")
        If Not IO.File.Exists(IO.Path.Combine(dir, "banner.bcwav")) Then Throw New Exception("open " & IO.Path.Combine(dir, "banner.bcwav") & " failed")
        Dim header(&H87) As Byte, d As New List(Of Byte)
        Encoding.ASCII.GetBytes("CBMD").CopyTo(header, 0)
        For i = 0 To 14
            Dim name = IO.Path.Combine(dir, If(i = 14, "banner.bcwav", "banner" & i & ".bcmdl"))
            If Not IO.File.Exists(name) Then Continue For
            BitConverter.GetBytes(header.Length + d.Count).CopyTo(header, Slot(i))
            d.AddRange(IO.File.ReadAllBytes(name))
            o.Say("load: " & name)
        Next
        IO.File.WriteAllBytes(o.File, header.Concat(d).ToArray())
    End Sub

    ''' <summary>Where the offset of slot i is kept: the 14 CGFX slots from 0x08, the CWAV (14) at 0x84.</summary>
    Function Slot(i As Integer) As Integer
        Return If(i = 14, &H84, 8 + i * 4)
    End Function
End Module
