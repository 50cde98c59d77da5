' Part of the 3dstool stand-in: Cci (not written yet).
Module Cci
    Sub Extract(o As Options)
        Throw New NotSupportedException("Cci Extract is not supported yet")
    End Sub
    Sub Create(o As Options)
        Throw New NotSupportedException("Cci Create is not supported yet")
    End Sub
End Module
