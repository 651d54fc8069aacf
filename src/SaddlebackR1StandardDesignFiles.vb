''' <summary>
''' Each of three buttons stores its own index, 0 to 2, in selectedStdFileIndex and closes the form,
''' for the caller to read afterward.
''' </summary>
Public Class SaddlebackR1StandardDesignFiles
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Stays -1 if the form closes without a button click.
    ''' </summary>
    Public selectedStdFileIndex As Integer = -1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3Plus0Config.Click
        selectedStdFileIndex = 0
        Me.Close()
    End Sub

    Private Sub btn8Plus2Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8Plus2Config.Click
        selectedStdFileIndex = 1
        Me.Close()
    End Sub

    Private Sub btn10Plus0Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn10Plus0Config.Click
        selectedStdFileIndex = 2
        Me.Close()
    End Sub
End Class
