''' <summary>
''' Finishing sets the form's DialogResult to OK, which closes it when shown with ShowDialog.
''' </summary>
Public Class SaddlebackPhaseCurrentCalibrationPhaseInputCurrent
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
