' When the form loads it restores saved settings and then refreshes the summary, and it refreshes
' the summary again whenever the selected tab of tbcProtection changes.
Partial Public Class SugarloafR1Protection
    Inherits System.Windows.Forms.Form

    Private Sub ProtectionForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Settings are restored before UpdateSummary runs, so the first summary is built after the
        ' restore.
        RestoreSettings()
        UpdateSummary()
    End Sub

    Private Sub tbcProtection_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tbcProtection.SelectedIndexChanged
        UpdateSummary()
    End Sub
End Class
