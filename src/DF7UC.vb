''' <summary>
''' Reads PMBus command F7h for the selected device and loop and shows the value as volts with three
''' decimals. UpdateUC refreshes only the label. The Read button handler does the same read and also
''' shows an Ok or Close icon. Load writes the help text and locks the box.
''' </summary>
Public Class DF7UC

    Public Sub UpdateUC()
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF7)
        ' UsbError is the shared status of the last USB call, so it is checked straight after
        ' pmbReadWord. On failure UpdateUC leaves the previous voltage text in place.
        If UsbCommandModule.UsbError = 0 Then
            lblVout.Text = Format(UtilityModule.Bin2Int(UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0)), False) * 0.001953125, "#0.000") & " V"
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ReturnData(1) As Byte
        Dim Address As Byte

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear read picture
        picRead.Image = Nothing

        ReturnData = UsbCommandModule.pmbReadWord(Address, &HF7)
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' The multiplier is 2^-9. For example, 0A00h (2560) is shown as 5.000 V.
            lblVout.Text = Format(UtilityModule.Bin2Int(UtilityModule.Byte2Bin(ReturnData(1)) & UtilityModule.Byte2Bin(ReturnData(0)), False) * 0.001953125, "#0.000") & " V"
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub DF7UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UtilityModule.AppendRegularText(txtHelp, "Reports the minimum output voltage value since the previous read. The valley value is cleared when this command is read.")

        txtHelp.ReadOnly = True
    End Sub
End Class
