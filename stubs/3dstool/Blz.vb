' Part of the 3dstool stand-in: Blz (not written yet).
Module Blz
    Sub Decompress(o As Options)
        Throw New NotSupportedException("Blz Decompress is not supported yet")
    End Sub
    Sub Compress(o As Options)
        Throw New NotSupportedException("Blz Compress is not supported yet")
    End Sub
End Module
