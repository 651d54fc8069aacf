' A password dialog that compares the entered text, upper-cased, against fixed entries and sets
' Board.UserLevel, Board.Customer or the EnableCRC8 flag from the first match. OK closes with
' DialogResult.OK whatever was entered, and Cancel closes with Cancel and changes nothing, so the
' caller checks DialogResult after the dialog closes.
Imports System.Windows.Forms
Imports System.ComponentModel



Public Class UserLevelForm
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The first match wins. Some branches set only Customer and leave UserLevel as it was, one
        ' sets a level and clears Customer to empty, and one only turns off EnableCRC8 and leaves
        ' both Board fields alone.
        If txtPassword.Text.ToUpper = "MOUNTAIN" Then
            Board.UserLevel = "ICDESIGN"
            Board.Customer = "STANDARD"
        ElseIf txtPassword.Text.ToUpper = "POWERUSER" Then
            Board.UserLevel = "POWERUSER"
            Board.Customer = "STANDARD"
        ElseIf txtPassword.Text.ToUpper = "AMDONLY" Then
            Board.Customer = "LANLETRA"
        ElseIf txtPassword.Text.ToUpper = "HPONLY" Then
            Board.Customer = "HP"
        ElseIf txtPassword.Text.ToUpper = "DELLONLY" Then
            Board.Customer = "TORRITIX"
        ElseIf txtPassword.Text.ToUpper = "1BRIVERIA1" Then
            Board.Customer = "BRIVERIA"
        ElseIf txtPassword.Text.ToUpper = "SONYONLY" Then
            Board.Customer = "SONY"
        ElseIf txtPassword.Text.ToUpper = "BRARAVIO" Then
            Board.Customer = "BRARAVIO"
        ElseIf txtPassword.Text.ToUpper = "FAE" Then
            Board.UserLevel = "FAE"
            Board.Customer = ""
        ElseIf txtPassword.Text.ToUpper = "AVS" Then
            Board.Customer = "AVS"
        ElseIf txtPassword.Text.ToUpper = "NOCRC8" Then
            EnableCRC8 = False
        Else
            ' Any text that matches no entry, including an empty box, falls back to the designer
            ' level with the standard customer.
            Board.UserLevel = "DESIGNER"
            Board.Customer = "STANDARD"
        End If


        ' Setting DialogResult before Close is what lets the caller of ShowDialog tell an accepted
        ' entry from a cancelled one.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
