''' <summary>
''' Hands the caller an OK dialog result when the finish button is clicked.
''' </summary>
Public Class EvsanorR1PhaseCurrentCalibrationPhaseInputCurrent

    Private Sub btnFinish_Click(sender As System.Object, _
                                e As System.EventArgs) Handles btnFinish.Click
        ' On a form opened with ShowDialog, this also closes the form.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
