''' <summary>
''' Design Tools tab of SaddlebackR1DeviceUC: tiles that open the SaddlebackR1 design forms.
''' </summary>
Public Class SaddlebackR1DesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
    End Sub

End Class
