' Stand-in for ctrtool: writing a FIRM's sections out.
Module Firm
    ''' <summary>Writes each section of non-zero size into dir as firm_&lt;index&gt;_&lt;load address&gt;.bin.</summary>
    Sub Extract(d As Byte(), dir As String)
        IO.Directory.CreateDirectory(dir)
        For i = 0 To 3
            Dim h = &H40 + i * &H30
            If U32(d, h + 8) <> 0 Then Cia.Save(IO.Path.Combine(dir, String.Format("firm_{0}_{1:X8}.bin", i, U32(d, h + 4))), Slice(d, U32(d, h), U32(d, h + 8)))
        Next
    End Sub
End Module
