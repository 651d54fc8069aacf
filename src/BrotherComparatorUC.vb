''' <summary>One side of BrotherComparator: a Brother config file or the device's registers.</summary>
Public Class BrotherComparatorUC
    Inherits RegisterComparatorUC

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return BrotherRegisterMapUC.LoadBrotherRegisterMap(SelectedDeviceIndex, fd)
    End Function

End Class
