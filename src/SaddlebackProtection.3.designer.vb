Partial Class SaddlebackProtection
    Inherits System.Windows.Forms.Form

End Class
