''' <summary>Read/Write Register window of the Utilities tab: the SugarloafR1 register map in a form.</summary>
Public Class SugarloafR1RegMap

    Private Sub SugarloafR1RegMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RegMap As New SugarloafR1RegisterMapUC
        Me.Controls.Add(RegMap)
        RegMap.RefreshRegMap()
    End Sub

End Class
