''' <summary>
''' One side of a family's register comparator form: a register map as 192 rows of eight 16-bit
''' words (column 0 the row's address), loaded from a config file or from the device. A family
''' class sets MapSize and overrides LoadMap; rows past the map show "----".
''' </summary>
Public Class RegisterComparatorUC

    Protected MapSize As Integer = 256

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        For r As Integer = 0 To 191
            dgvRegisterMap.Rows.Add(Hex(r * 16).PadLeft(4, "0"c))
        Next
        ShowMap(Nothing)
    End Sub

    ''' <summary>Shows regs (hex bytes, low byte first) or "----" where it holds none, and clears the last
    ''' compare's colours on both sides of the form.</summary>
    Public Sub ShowMap(ByVal regs() As String)
        Dim sides As RegisterComparatorUC() = If(Parent Is Nothing, {Me}, Parent.Controls.OfType(Of RegisterComparatorUC).ToArray)
        For r As Integer = 0 To 191
            For i As Integer = 0 To 7
                Dim address As Integer = r * 16 + i * 2
                Dim cell As DataGridViewCell = dgvRegisterMap.Item(i + 1, r)
                If regs IsNot Nothing AndAlso address + 1 < regs.Length AndAlso address + 1 < MapSize Then
                    cell.Value = regs(address + 1) & regs(address)
                Else
                    cell.Value = "----"
                End If
                For Each side As RegisterComparatorUC In sides
                    side.dgvRegisterMap.Item(i + 1, r).Style.BackColor = Color.White
                Next
            Next
        Next
    End Sub

    Protected Overridable Function LoadMap(ByVal fd As FileDialog) As String()
        Return Nothing
    End Function

    Private Sub btnLoadFile_Click(sender As Object, e As EventArgs) Handles btnLoadFile.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "3-Column Config File (*.txt)|*.txt|All files (*.*)|*.*"
        If ofd.ShowDialog = DialogResult.OK Then
            Dim regs() As String = LoadMap(ofd)
            If regs IsNot Nothing Then
                ShowMap(regs)
                lblSource.Text = IO.Path.GetFileName(ofd.FileName)
            End If
        End If
    End Sub

    Private Sub btnReadDevice_Click(sender As Object, e As EventArgs) Handles btnReadDevice.Click
        ShowMap(Device(SelectedDeviceIndex).Buffer.ToArray)
        lblSource.Text = "Device"
    End Sub

End Class
