''' <summary>
''' Reads one byte over PMBus for the currently selected device and loop, doubles it and shows it in
''' watts, alongside fixed help text. UpdateUC refreshes the label without a status icon, while
''' btnRead_Click does the same read and then sets an OK or Close icon from
''' UsbCommandModule.UsbError.
''' </summary>
Public Class HA3UC

	Public Sub New()
		' This call is required by the Windows Form Designer. 
		InitializeComponent()
        ' Add any initialization after the InitializeComponent() call. 
    End Sub

#Region "Methods"

    Public Sub UpdateUC()
        Dim value As Integer
        Dim reg As Byte
        ' The loop's PMBus address is doubled, a one-bit left shift, to form the address byte
        ' passed to the read.
        reg = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        ' Both status icons are cleared so an earlier result is not left showing.
        picRead.Image = Nothing 'Clear Image
        picWrite.Image = Nothing 'Clear Image

        ' The raw byte is scaled by 2 into watts, so a reading of 50 displays "100 W".
        value = UsbCommandModule.pmbReadByte(reg, UsbCommandModule.Regulator.ReadPinSVID) * 2


        lblVout.Text = value.ToString & " W"

    End Sub

    Public Sub CustomizeUC() 'Customize help text 

        'Help text formatting
        txtHelp.Clear()
        AppendRegularText(txtHelp, "This register reports the SVID 2Fh register (PWR_IN_ALERT# threshold).")
        txtHelp.ReadOnly = True

    End Sub

#End Region

#Region " Button Events "
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim value As Integer
        Dim reg As Byte
        reg = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing 'Clear Image
        picWrite.Image = Nothing 'Clear Image

        value = UsbCommandModule.pmbReadByte(reg, UsbCommandModule.Regulator.ReadPinSVID) * 2

        ' The label changes only on success, so a failed read keeps the previous value while the
        ' Close icon is shown.
        If UsbCommandModule.UsbError = UsbCommandModule.UsbErrorCode.Success Then
            picRead.Image = My.Resources.Ok
            lblVout.Text = value.ToString & " W"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

#End Region
End Class
