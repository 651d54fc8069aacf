''' <summary>
''' Reads PMBus command F6h from the selected device and loop and shows the result in volts.
''' UpdateUC and the Read button run the same read and conversion, but only the button sets the Ok
''' or Close icon. Load fills the read-only help box.
''' </summary>
Public Class DF6UC

    Public Sub UpdateUC()
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        ' Doubling shifts the stored address left one bit, leaving bit 0 clear for the address
        ' byte sent on the bus. The result must fit in a Byte.
        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF6)
        If UsbCommandModule.UsbError = 0 Then
            ' ReturnData(1) is the high byte and ReturnData(0) the low byte. The joined value is
            ' scaled by 2^-9, so raw 0C00h (3072) reads 6.000 V.
            lblVout.Text = Format(UtilityModule.Bin2Int(UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0)), False) * 0.001953125, "#0.000") & " V"
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF6)
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            lblVout.Text = Format(UtilityModule.Bin2Int(UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0)), False) * 0.001953125, "#0.000") & " V"
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub DF6UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UtilityModule.AppendRegularText(txtHelp, "Reports the peak output voltage value since the previous read. The peak value is cleared when this command is read.")
        UtilityModule.AppendRegularText(txtHelp, "This command always reports data in a 16-bit Linear Data Format, with an exponent of -9.")

        txtHelp.ReadOnly = True

    End Sub

End Class
