Partial Public Class RangeleyProtection
    Inherits System.Windows.Forms.Form

End Class
