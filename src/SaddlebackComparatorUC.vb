''' <summary>One side of SaddlebackComparator: a Saddleback config file or the device's registers.</summary>
Public Class SaddlebackComparatorUC
    Inherits RegisterComparatorUC

    Public Sub New()
        MyBase.New()
        MapSize = 3072
    End Sub

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSaddlebackRegisterMap(SelectedDeviceIndex, fd)
    End Function

End Class
