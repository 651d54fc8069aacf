''' <summary>
''' A user control for one loop's output voltage: its setting controls are tagged with a
''' device-and-loop key, a button picks a display color, and changing either margin recomputes that
''' margin's label as a percentage of the output voltage.
''' </summary>
Public Class LoopVoutUC
    Public Sub New(ByVal deviceNo As Integer, ByVal loopNo As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkShow.Tag = deviceNo.ToString.PadLeft(2, "0") & loopNo.ToString
        nudVout.Tag = deviceNo.ToString.PadLeft(2, "0") & loopNo.ToString
        nudMarginHigh.Tag = deviceNo.ToString.PadLeft(2, "0") & loopNo.ToString
        nudMarginLow.Tag = deviceNo.ToString.PadLeft(2, "0") & loopNo.ToString
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Dim dlgColor As New ColorDialog
        dlgColor.Color = btnColor.BackColor
        If dlgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            btnColor.BackColor = dlgColor.Color
        End If
    End Sub

    Private Sub nudMarginHigh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMarginHigh.ValueChanged
        ' A zero output voltage would mean dividing by zero, so dashes are shown.
        If nudVout.Value = 0 Then
            lblMarginHigh.Text = "---"
        Else
            ' For example, Vout 1.20 and high 1.26 give 0.06 / 1.20, shown as "5.0%".
            lblMarginHigh.Text = Format((nudMarginHigh.Value - nudVout.Value) / nudVout.Value, "0.0%")
        End If
    End Sub

    Private Sub nudMarginLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMarginLow.ValueChanged
        If nudVout.Value = 0 Then
            lblMarginLow.Text = "---"
        Else
            lblMarginLow.Text = Format((nudMarginLow.Value - nudVout.Value) / nudVout.Value, "0.0%")
        End If
    End Sub

End Class
