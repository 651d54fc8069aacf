' Two register-map panels are placed side by side, and Compare checks them cell by cell, tinting
' each cell that differs in both panels tomato.
Option Strict On
Option Explicit On
Option Infer Off

Public Class BrotherComparator
    Dim f1 As BrotherComparatorUC
    Dim f2 As BrotherComparatorUC

    Private Sub AcadiaR1Comparator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New BrotherComparatorUC
        ' Both panels share the same scaled top margin of 12, and the second panel sits 455 scaled
        ' units to the right of the first.
        f1.Location = New Point(CInt(12 * Xscale), CInt(12 * Yscale))
        Controls.Add(f1)

        f2 = New BrotherComparatorUC
        f2.Location = New Point(CInt(467 * Xscale), CInt(12 * Yscale))
        Controls.Add(f2)
    End Sub

    Private Sub btnCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompare.Click
        Dim i As Integer
        Dim c As Integer
        Dim s1 As String
        Dim s2 As String

        For c = 0 To 191
            For i = 0 To 7
                ' Column i+1 is read, so the loop covers grid columns 1 to 8 and never compares
                ' column 0, and cells are compared as text.
                s1 = f1.dgvRegisterMap.Item(i + 1, c).Value.ToString
                s2 = f2.dgvRegisterMap.Item(i + 1, c).Value.ToString

                If s1 <> s2 Then
                    f1.dgvRegisterMap.Item(i + 1, c).Style.BackColor = Color.Tomato
                    f2.dgvRegisterMap.Item(i + 1, c).Style.BackColor = Color.Tomato
                End If
            Next
        Next
    End Sub


End Class
