''' <summary>
''' Dialog that preselects the combo box's first entry on load; OK stores the chosen index for the
''' read-only SelectedMicIndex and closes, so closing any other way leaves it 0.
''' </summary>
Public Class EvsanorMicFileSelector
    Private _selectedIndex As Integer
    Public ReadOnly Property SelectedMicIndex() As Integer
        Get
            Return _selectedIndex
        End Get
    End Property

    Private Sub BelvatoMicFileSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Needs at least one item in the combo box, because setting index 0 on an empty list
        ' throws.
        Me.cboConfigSelector.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _selectedIndex = Me.cboConfigSelector.SelectedIndex
        Me.Close()
    End Sub
End Class
