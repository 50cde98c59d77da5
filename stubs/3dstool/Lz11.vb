' Part of the 3dstool stand-in: Lz11 (not written yet).
Module Lz11
    Sub Decompress(o As Options)
        Throw New NotSupportedException("Lz11 Decompress is not supported yet")
    End Sub
    Sub Compress(o As Options)
        Throw New NotSupportedException("Lz11 Compress is not supported yet")
    End Sub
End Module
