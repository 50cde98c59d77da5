' Part of the 3dstool stand-in: Ncch (not written yet).
Module Ncch
    Sub Extract(o As Options)
        Throw New NotSupportedException("Ncch Extract is not supported yet")
    End Sub
    Sub Create(o As Options)
        Throw New NotSupportedException("Ncch Create is not supported yet")
    End Sub
End Module
