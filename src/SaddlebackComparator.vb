''' <summary>
''' Places two SaddlebackComparatorUC panels side by side when the form loads. Compare then walks
''' both register-map grids in step and paints each pair of cells whose text differs in tomato.
''' </summary>
Public Class SaddlebackComparator

    Private f1 As SaddlebackComparatorUC
    Private f2 As SaddlebackComparatorUC

    Private Sub AcadiaR1Comparator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New SaddlebackComparatorUC
        f1.Location = New System.Drawing.Point(CInt(12 * Xscale), CInt(12 * Yscale))
        Me.Controls.Add(f1)

        f2 = New SaddlebackComparatorUC
        ' The second panel starts 467 units right of the first, scaled by Xscale like the first
        ' panel's offset.
        f2.Location = New System.Drawing.Point(CInt(467 * Xscale), CInt(12 * Yscale))
        Me.Controls.Add(f2)

    End Sub

    Private Sub btnCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompare.Click

        Dim row As Integer
        Dim col As Integer
        Dim val1 As String
        Dim val2 As String
        ' Checks rows 0 to 191 and grid columns 1 to 8, so column 0 is never compared.
        For row = 0 To 191
            For col = 0 To 7

                val1 = f1.dgvRegisterMap(col + 1, row).Value.ToString
                val2 = f2.dgvRegisterMap(col + 1, row).Value.ToString

                If val1 <> val2 Then
                    f1.dgvRegisterMap(col + 1, row).Style.BackColor = Color.Tomato
                    f2.dgvRegisterMap(col + 1, row).Style.BackColor = Color.Tomato
                End If
            Next
        Next

    End Sub
End Class
