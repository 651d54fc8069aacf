''' <summary>
''' Dialog that preselects the first combo box entry on load and, when OK is clicked, stores the
''' chosen index for callers to read through SelectedMicIndex after it closes.
''' </summary>
Public Class SaddlebackR1MicFileSelector
    ''' <summary>
    ''' Stays at 0 if the dialog closes without OK, which is the same as choosing the first entry.
    ''' </summary>
    Dim _selectedIndex As Integer

    Public ReadOnly Property SelectedMicIndex() As Integer
        Get
            Return _selectedIndex
        End Get
    End Property

    Private Sub AcadiaMicFileSelector_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        cboConfigSelector.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        _selectedIndex = cboConfigSelector.SelectedIndex
        Me.Close()
    End Sub
End Class
