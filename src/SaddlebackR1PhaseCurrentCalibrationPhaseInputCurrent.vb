''' <summary>
''' Reports OK to the caller when the finish button is clicked.
''' </summary>
Public Class SaddlebackR1PhaseCurrentCalibrationPhaseInputCurrent

    Private Sub btnFinish_Click(sender As System.Object, e As System.EventArgs) Handles btnFinish.Click
        ' Setting this closes a form opened with ShowDialog, which then returns OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
