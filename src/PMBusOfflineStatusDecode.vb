''' <summary>
''' Checks the dialog's text boxes with isHex on OK, closing with OK only when all of them pass.
''' </summary>
Public Class PMBusOfflineStatusDecode

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim good As Boolean = True
        ' Only direct children of the first control are checked; nested containers are not
        ' searched.
        For Each c As Control In Me.Controls(0).Controls '<TableLayoutPanel>
            If c.GetType.Name = "TextBox" Then
                Dim c_box As TextBox = c
                If isHex(c_box.Text) = False Then
                    c_box.BackColor = Color.Orange
                    good = False
                Else
                    ' Single characters are zero-padded, so "A" becomes "0A".
                    If c_box.Text.Length < 2 Then
                        c_box.Text = c_box.Text.PadLeft(2, "0")
                    End If
                    c_box.BackColor = Color.White
                End If
            End If
        Next
        ' If any box failed, the dialog stays open with those boxes orange.
        If good Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


End Class
