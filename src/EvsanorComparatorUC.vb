''' <summary>One side of EvsanorComparator: an Evsanor config file or the device's registers.</summary>
Public Class EvsanorComparatorUC
    Inherits RegisterComparatorUC

    Public Sub New()
        MyBase.New()
        MapSize = 3072
    End Sub

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return EvsanorRegisterMapUC.LoadEvsanorRegisterMap(SelectedDeviceIndex, fd)
    End Function

End Class
