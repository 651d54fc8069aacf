''' <summary>
''' PEC calculator: the CRC-8 of the bytes typed in hex, as the PMBus packet error code is
''' computed over address, command and data.
''' </summary>
Public Class CRC8Check

    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        Dim parts() As String = txtData.Text.Split(New Char() {" "c, ","c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
        Dim data(parts.Length) As Byte

        Try
            For i As Integer = 0 To parts.Length - 1
                data(i) = CByte("&H" & parts(i).Replace("0x", "").Replace("0X", ""))
            Next
        Catch ex As Exception
            lblCRC.Text = "---"
            MsgBox("Type the bytes in hex, separated by spaces (e.g. 80 21 3A 01).", vbInformation)
            Return
        End Try

        lblCRC.Text = "0x" & Hex(CRC8(data, parts.Length)).PadLeft(2, "0")
    End Sub

End Class
