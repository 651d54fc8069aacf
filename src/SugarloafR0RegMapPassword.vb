Public Class SugarloafR0RegMapPassword

    ''' <summary>
    ''' LabelString replaces the "User Password = 0x" prefix shown beside the text box.
    ''' </summary>
    Public Sub New(ByVal LabelString As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblPasswordString.Text = LabelString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult makes ShowDialog return OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
