''' <summary>
''' Dialog that preselects the first combo-box entry and, on OK, stores the chosen index for callers
''' to read through SelectedMicIndex after it closes.
''' </summary>
Public Class SugarloafR1MicFileSelector

    Private _selectedIndex As Integer

    Public ReadOnly Property SelectedMicIndex() As Integer
        Get
            Return _selectedIndex
        End Get
    End Property

    Private Sub AcadiaMicFileSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboConfigSelector.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The index is captured only here, so if the form closes any other way, SelectedMicIndex
        ' stays at the Integer default of 0.
        _selectedIndex = cboConfigSelector.SelectedIndex
        Me.Close()
    End Sub

End Class
