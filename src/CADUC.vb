' Reads the one-byte value at PMBus command &HAD for the selected device and loop and shows it as
' two hex digits, with no write path. Both the read button and the UpdateUC setter fill txtLow and
' clear the status image, and only the read sets it again.
Imports System.IO.Ports

Public Class CADUC

    WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            txtLow.Text = Hex(value(0)).PadLeft(2, "0")
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim RetValue As Byte
        ' The address is doubled here as well, the same way the MFR_DATE control does it.
        Dim uiDeviceAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        RetValue = UsbCommandModule.pmbReadBlock1(uiDeviceAddress, &HAD)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Hex gives one digit for values below 16, so &H7 is padded to "07".
            txtLow.Text = Hex(RetValue).PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C9AUC_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The IC_DEVICE_ID command is used to read the part number of the device controller IC. IC_DEVICE_ID is typically only set once, at the time of manufacture, and is read only.")
        txtHelp.ReadOnly = True
    End Sub

End Class
