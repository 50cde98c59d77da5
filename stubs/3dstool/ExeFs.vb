' Part of the 3dstool stand-in: ExeFs (not written yet).
Module ExeFs
    Sub Extract(o As Options)
        Throw New NotSupportedException("ExeFs Extract is not supported yet")
    End Sub
    Sub Create(o As Options)
        Throw New NotSupportedException("ExeFs Create is not supported yet")
    End Sub
End Module
