''' <summary>
''' One register map of the Map View comparator: column 0 holds the row address, the others the
''' register words (16-bit, 8 per row) of the 3072-byte families or the bytes (16 per row) of the
''' 256-byte families.
''' </summary>
Public Class MapViewComparatorUC

    Private ColumnCount As Integer

    Public Sub New(ByVal family As String)
        InitializeComponent()

        Select Case family
            Case "Manhattan", "Brother"
                ColumnCount = 16
            Case Else
                ColumnCount = 8
        End Select

        dgvRegisterMap.Columns.Add("colAddress", "Address")
        dgvRegisterMap.Columns(0).Width = 50
        For j As Integer = 0 To ColumnCount - 1
            If ColumnCount = 16 Then
                dgvRegisterMap.Columns.Add("col" & j.ToString, Hex(j))
                dgvRegisterMap.Columns(j + 1).Width = 27
            Else
                dgvRegisterMap.Columns.Add("col" & j.ToString, Hex(2 * j).PadLeft(2, "0"c))
                dgvRegisterMap.Columns(j + 1).Width = 54
            End If
            dgvRegisterMap.Columns(j + 1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        dgvRegisterMap.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    ''' <summary>
    ''' Shows buffer (two hex characters per byte) in the grid.
    ''' </summary>
    Public Sub loadConfig(ByVal family As String, ByVal buffer() As String)
        Dim rows As Integer = buffer.Length \ 16

        dgvRegisterMap.Rows.Clear()
        For i As Integer = 0 To rows - 1
            Dim cells(ColumnCount) As Object
            cells(0) = "0x" & Hex(i * 16).PadLeft(3, "0"c)
            For j As Integer = 0 To ColumnCount - 1
                If ColumnCount = 16 Then
                    cells(j + 1) = buffer(i * 16 + j)
                Else
                    ' Word registers show the high byte first
                    cells(j + 1) = buffer(i * 16 + 2 * j + 1) & buffer(i * 16 + 2 * j)
                End If
            Next
            dgvRegisterMap.Rows.Add(cells)
        Next
    End Sub

End Class
