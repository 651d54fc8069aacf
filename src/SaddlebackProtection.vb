' On load, the form restores its settings and then builds the summary; it rebuilds the summary
' whenever the selected tab changes.
Partial Public Class SaddlebackProtection
	Inherits System.Windows.Forms.Form

	Private Sub ProtectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		RestoreSettings()
		UpdateSummary()
	End Sub

    Private Sub tbcProtection_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcProtection.SelectedIndexChanged
        UpdateSummary()
    End Sub

End Class
