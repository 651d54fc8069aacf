''' <summary>
''' Utilities tab of SaddlebackDeviceUC: tiles that open the Saddleback utility forms.
''' </summary>
Public Class SaddlebackUtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New SaddlebackSecurity, True)
    End Sub

End Class
