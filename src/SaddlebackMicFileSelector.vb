''' <summary>
''' The image selector the Saddleback register-map loader opens for a .mic file (UtilityModule):
''' the same window as SaddlebackR1MicFileSelector, titled for the IR35223.
''' </summary>
Public Class SaddlebackMicFileSelector
    Inherits SaddlebackR1MicFileSelector

    Public Sub New()
        MyBase.New()
        Me.Text = "IR35223 Mic File Selector"
    End Sub
End Class
