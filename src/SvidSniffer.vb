Partial Public Class SVIDSniffer

End Class
