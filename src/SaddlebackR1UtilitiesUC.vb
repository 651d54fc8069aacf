''' <summary>
''' Utilities tab of SaddlebackR1DeviceUC: tiles that open the SaddlebackR1 utility forms.
''' </summary>
Public Class SaddlebackR1UtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New SaddlebackR1Security, True)
    End Sub

End Class
