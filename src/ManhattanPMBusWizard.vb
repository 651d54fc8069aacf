''' <summary>
''' Holds the two Manhattan PMBus wizard pages: PMBusWizardBasicUC (settings and their warnings,
''' read from the device) and PMBusWizardSummaryUC (the decoded settings). Next shows the summary,
''' Back the settings again.
''' </summary>
Public Class ManhattanPMBusWizard

    Private ucBasic As PMBusWizardBasicUC
    Private ucSummary As PMBusWizardSummaryUC

    Private Sub ManhattanPMBusWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ucBasic = New PMBusWizardBasicUC()
        pnlPage.Controls.Add(ucBasic)
        btnBack.Enabled = False
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If ucSummary Is Nothing Then
            ucSummary = New PMBusWizardSummaryUC()
            pnlPage.Controls.Add(ucSummary)
        Else
            ucSummary.UpdateSummary()
        End If
        ucBasic.Hide()
        ucSummary.Show()
        btnBack.Enabled = True
        btnNext.Enabled = False
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ucSummary.Hide()
        ucBasic.Show()
        btnBack.Enabled = False
        btnNext.Enabled = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
