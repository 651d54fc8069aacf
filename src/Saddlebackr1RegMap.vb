''' <summary>
''' On load, builds a register map control, adds it to the form, then refreshes its contents.
''' </summary>
Public Class Saddlebackr1RegMap

    Private Sub Saddlebackr1RegMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RegMap As New SaddlebackR1RegisterMapUC
        Me.Controls.Add(RegMap)
        RegMap.RefreshRegMap()
    End Sub


End Class
