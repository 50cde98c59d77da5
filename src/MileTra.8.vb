Partial Public Class MileTra
    Inherits System.Windows.Forms.Form

End Class
