' Part of the 3dstool stand-in: RomFs (not written yet).
Module RomFs
    Sub Extract(o As Options)
        Throw New NotSupportedException("RomFs Extract is not supported yet")
    End Sub
    Sub Create(o As Options)
        Throw New NotSupportedException("RomFs Create is not supported yet")
    End Sub
End Module
