''' <summary>
''' A dialog that titles itself with the selected device's part number, preselects its first
''' combo-box entry, and on OK records the chosen index for the caller to read after closing.
''' </summary>
Public Class RangeleyMicFileSelector
    ''' <summary>
    ''' Stays 0 unless OK is clicked, so closing any other way also reports the first entry.
    ''' </summary>
    Private _selectedIndex As Integer

    Public ReadOnly Property SelectedMicIndex As Integer
        Get
            Return _selectedIndex
        End Get
    End Property

    Private Sub AcadiaMicFileSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PartNumber.ToString & " Mic File Selector"
        ' Requires at least one combo-box item, since index 0 is out of range on an empty list.
        cboConfigSelector.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        _selectedIndex = cboConfigSelector.SelectedIndex
        Me.Close()
    End Sub
End Class
