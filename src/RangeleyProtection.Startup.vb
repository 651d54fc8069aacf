' On load, titles the form from the selected device's part number, then runs RestoreSettings
' before UpdateSummary; every tab switch calls UpdateSummary again.
Partial Public Class RangeleyProtection
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    Private Sub ProtectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString & " Protection"

        RestoreSettings()

        UpdateSummary()


    End Sub

    Private Sub tbcProtection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcProtection.SelectedIndexChanged

        ' The summary is rebuilt on each tab change, not only once at load.
        UpdateSummary()

    End Sub

#End Region

End Class
