Partial Class RangeleyProtection
    Inherits System.Windows.Forms.Form

End Class
