''' <summary>
''' Asked before Auto Populate scans the bus: OK skips the reserved addresses, Cancel scans them
''' too; "Don't show this again" keeps the choice for later scans.
''' </summary>
Public Class ScanBusOption

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ScanBusOption_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If chkDoNotShowAgain.Checked Then
            DoNotShowScanOptionAgain = True
        End If
    End Sub

End Class
