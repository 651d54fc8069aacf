Public Class SugarloafR1RegMapPassword
    Public Sub New(ByVal LabelString As String)

        ' This call is required by the designer.
        InitializeComponent()

        Me.lblPasswordString.Text = LabelString

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' This button is the only path that returns OK from ShowDialog. Closing the window returns
        ' Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
