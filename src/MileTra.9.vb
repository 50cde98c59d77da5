Partial Public Class MileTra
End Class
Partial Class MileTra
    Inherits System.Windows.Forms.Form

End Class
