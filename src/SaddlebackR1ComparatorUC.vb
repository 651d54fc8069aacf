''' <summary>One side of SaddlebackR1Comparator: a SaddlebackR1 config file or the device's registers.</summary>
Public Class SaddlebackR1ComparatorUC
    Inherits RegisterComparatorUC

    Public Sub New()
        MyBase.New()
        MapSize = 3072
    End Sub

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, fd)
    End Function

End Class
