''' <summary>Read/Write Register window of the Utilities tab: the SugarloafR0 register map in a form.</summary>
Public Class SugarloafR0RegMap

    Private Sub SugarloafR0RegMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RegMap As New SugarloafR0RegisterMapUC
        Me.Controls.Add(RegMap)
        RegMap.RefreshRegMap()
    End Sub

End Class
