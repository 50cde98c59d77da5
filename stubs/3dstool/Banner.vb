' Part of the 3dstool stand-in: Banner (not written yet).
Module Banner
    Sub Extract(o As Options)
        Throw New NotSupportedException("Banner Extract is not supported yet")
    End Sub
    Sub Create(o As Options)
        Throw New NotSupportedException("Banner Create is not supported yet")
    End Sub
End Module
