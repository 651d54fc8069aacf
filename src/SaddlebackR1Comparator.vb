''' <summary>
''' Places two register-map panels side by side and tints every differing cell tomato in both. Load
''' creates the panels at positions scaled by Xscale and Yscale. Compare walks a fixed 192-row by
''' 8-column grid.
''' </summary>
Public Class SaddlebackR1Comparator
    Dim f1 As SaddlebackR1ComparatorUC
    Dim f2 As SaddlebackR1ComparatorUC

    Private Sub AcadiaR1Comparator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New SaddlebackR1ComparatorUC
        f1.Location = New Point(12 * Xscale, 12 * Yscale)
        Me.Controls.Add(f1)

        f2 = New SaddlebackR1ComparatorUC
        ' The second panel sits 467 scaled units right of the first, on the same row.
        f2.Location = New Point(467 * Xscale, 12 * Yscale)
        Me.Controls.Add(f2)
    End Sub

    Private Sub btnCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompare.Click
        For row As Integer = 0 To 191
            For col As Integer = 0 To 7
                ' Column index is col + 1, so grid column 0 is never compared, and each compared
                ' cell must hold a value before ToString.
                Dim reg1 As String = f1.dgvRegisterMap.Item(col + 1, row).Value.ToString
                Dim reg2 As String = f2.dgvRegisterMap.Item(col + 1, row).Value.ToString
                ' Matching cells are left as they are, so earlier tints remain.
                If reg1 <> reg2 Then
                    f1.dgvRegisterMap.Item(col + 1, row).Style.BackColor = Color.Tomato
                    f2.dgvRegisterMap.Item(col + 1, row).Style.BackColor = Color.Tomato
                End If
            Next
        Next
    End Sub
End Class
