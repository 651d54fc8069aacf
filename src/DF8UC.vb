''' <summary>
''' Reads PMBus command F8h for the selected device and loop and decodes the word as an exponent
''' plus mantissa to show amperes. UpdateUC and the Read button share this decoding, and the button
''' also shows a success or failure icon. Load fills the read-only help text.
''' </summary>
Public Class DF8UC

    Public Sub UpdateUC()
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF8)
        If UsbCommandModule.UsbError = 0 Then
            'Mantemos negative y, if it happens (Pag. 18, 5.3.1, Elderen 400 and 600)
            Dim Final As String
            Dim Mantis As String
            Dim Exponent As String
            Final = UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0))
            ' With eight characters per byte, the last eleven characters of the 16-bit string are
            ' the mantissa.
            Mantis = Final.Substring(5)
            Exponent = Final.Substring(0, 5)
            Dim ExpValue As Integer = Convert.ToInt32(Exponent, 2)
            ' The five exponent bits are two's complement. Values 16 to 31 become -16 to -1. For
            ' example, D280h gives exponent 11010 (26 − 32 = -6) and mantissa 640, so 640 × 2^-6
            ' shows as 10 A.
            If ExpValue > 15 Then ExpValue -= 32
            ' ToString applies no rounding, so fractional results keep every digit the Double
            ' produces.
            lblIoutPeak.Text = (UtilityModule.Bin2Int(Mantis, False) * (2 ^ ExpValue)).ToString & " A"
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF8)
        If UsbCommandModule.UsbError = 0 Then
            ' This branch runs the same decoding as UpdateUC, but first sets the Ok icon so a
            ' successful read is visible to the user.
            picRead.Image = My.Resources.Ok
            'Mantemos negative y, if it happens (Pag. 18, 5.3.1, Elderen 400 and 600)
            Dim Final As String
            Dim Mantis As String
            Dim Exponent As String
            Final = UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0))
            Mantis = Final.Substring(5)
            Exponent = Final.Substring(0, 5)
            Dim ExpValue As Integer = Convert.ToInt32(Exponent, 2)
            If ExpValue > 15 Then ExpValue -= 32
            lblIoutPeak.Text = (UtilityModule.Bin2Int(Mantis, False) * (2 ^ ExpValue)).ToString & " A"
        Else
            ' The Close icon marks a failed read, and lblIoutPeak keeps its earlier value.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub DF8UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UtilityModule.AppendRegularText(txtHelp, "Reports the peak output current value since the previous read. The peak value is cleared when this command is read.")

        txtHelp.ReadOnly = True
    End Sub
End Class
