Public Class SaddlebackR1RegMapPassword
    ''' <summary>
    ''' LabelString replaces the designer's "User Password =  0x" text beside the four-character
    ''' box.
    ''' </summary>
    Public Sub New(ByVal LabelString As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblPasswordString.Text = LabelString

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
