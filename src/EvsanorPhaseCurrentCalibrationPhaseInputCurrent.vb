''' <summary>
''' Dialog that closes and returns OK to its ShowDialog caller when finished.
''' </summary>
Public Class EvsanorPhaseCurrentCalibrationPhaseInputCurrent

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' Setting DialogResult alone closes a modally shown form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
