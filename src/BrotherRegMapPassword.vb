Public Class BrotherRegMapPassword

    ''' <summary>
    ''' Replaces the whole designer label text, including its trailing 0x prefix.
    ''' </summary>
    Public Sub New(ByVal LabelString As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblPasswordString.Text = LabelString

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
