' Part of the 3dstool stand-in: Patch (not written yet).
Module Patch
    Sub Apply(o As Options)
        Throw New NotSupportedException("Patch Apply is not supported yet")
    End Sub
End Module
