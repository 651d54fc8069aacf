' Handles the form's load by restoring settings and then updating the summary, and updates the
' summary again whenever the protection tab selection changes.
Partial Public Class SaddlebackR1Protection
    Inherits System.Windows.Forms.Form

    Private Sub ProtectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RestoreSettings()
        UpdateSummary()
    End Sub

    Private Sub tbcProtection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcProtection.SelectedIndexChanged
        UpdateSummary()
    End Sub

End Class
