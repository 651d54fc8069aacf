' Places two register-map panels side by side and, on Compare, paints each cell whose text differs
' between them tomato in both grids.
Imports System.Windows.Forms
Public Class EvsanorComparator
    ''' <summary>
    ''' Set in Load; the Compare handler assumes both panels exist.
    ''' </summary>
    Dim f1, f2 As EvsanorComparatorUC
    Private Sub AcadiaR1Comparator_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        f1 = New EvsanorComparatorUC
        f1.Location = New Point(CInt(12 * Xscale), CInt(12 * Yscale))
        Me.Controls.Add(f1)

        f2 = New EvsanorComparatorUC
        ' Offset 455 scaled units right of the first panel, at the same height.
        f2.Location = New Point(CInt(467 * Xscale), CInt(12 * Yscale))
        Me.Controls.Add(f2)
    End Sub

    Private Sub btnCompare_Click(sender As System.Object, e As System.EventArgs) Handles btnCompare.Click
        ' Compares rows 0 to 191 in grid columns 1 to 8; col + 1 skips column 0.
        For row As Integer = 0 To 191
            For col As Integer = 0 To 7
                Dim val1 As String = f1.dgvRegisterMap(col + 1, row).Value.ToString
                Dim val2 As String = f2.dgvRegisterMap(col + 1, row).Value.ToString
                If val1 <> val2 Then
                    f1.dgvRegisterMap(col + 1, row).Style.BackColor = Drawing.Color.Tomato
                    f2.dgvRegisterMap(col + 1, row).Style.BackColor = Drawing.Color.Tomato
                End If
            Next
        Next
    End Sub
End Class
