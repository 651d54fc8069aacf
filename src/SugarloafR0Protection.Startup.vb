' Calls RestoreSettings when the form loads, then refreshes the summary, and refreshes the summary
' again each time the selected tab changes.
Partial Public Class SugarloafR0Protection
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    Private Sub ProtectionForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Runs first so that the first UpdateSummary call comes after RestoreSettings has
        ' finished.
        RestoreSettings()
        UpdateSummary()
    End Sub

    Private Sub tbcProtection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcProtection.SelectedIndexChanged
        UpdateSummary()
    End Sub

#End Region

End Class
