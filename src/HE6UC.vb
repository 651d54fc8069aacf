' Handles PMBus command E6h for the selected loop, shown in nudVout as a millivolt offset in the
' same way as command E5h. uvLimitOffset turns a read code into millivolts, and writes turn the
' spinner value back into a code. Both icons are cleared before each access.
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule


Public Class HE6UC
    ''' <summary>
    ''' Code byte 0 through 7 selects 50 through 400 mV; code 0 reads as 50 mV.
    ''' </summary>
    Dim uvLimitOffset() As Integer = {50, 100, 150, 200, 250, 300, 350, 400}

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub UpdateUC()
        Dim buf(1) As Byte
        Dim SlaveAddress As Byte

        ' The slave address is the stored PMBus address shifted left one bit.
        SlaveAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Clear Status Image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' UpdateUC repeats the read from btnRead_Click but shows no status icon. On failure it
        ' leaves the spinner untouched.
        buf = pmbReadWord(SlaveAddress, &HE6)
        If UsbError = 0 Then
            SetValue(nudVout, uvLimitOffset(buf(0)))
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim buf(1) As Byte
        Dim SlaveAddress As Byte

        SlaveAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Clear Status Image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        buf = pmbReadWord(SlaveAddress, &HE6)
        If UsbError = 0 Then
            ' Ok marks a read with UsbError 0; Close marks any other value.
            picRead.Image = My.Resources.Ok

            SetValue(nudVout, uvLimitOffset(buf(0)))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim SlaveAddress As Byte
        Dim UsbStatus As Integer

        SlaveAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Clear Status Image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' CByte rounds results that are not whole numbers, so 75 mV gives 0.5, which rounds to the
        ' even code 0. Whole steps map exactly: 400 mV gives code 7.
        UsbStatus = pmbWriteWord(SlaveAddress, &HE6, CByte(((CDec(nudVout.Value) - 50) / 50)), 0)

        If UsbStatus = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub


        ''' <summary>
        ''' Rebuilds the help text on each call and locks it read-only; Chr(13) &amp; Chr(10) ends
        ''' each line.
        ''' </summary>
        Public Sub CustomizeUC()

            txtHelp.Clear()
            AppendRegularText(txtHelp, "Sets the voltage offset below [VID - (VOUT_DROOP*Iout)] value" & Chr(13) & Chr(10))
            AppendRegularText(txtHelp, "● The resulting value in [VID - (VOUT_DROOP*Iout)] minus this offset voltage (50mV to 400mV with 50mV resolution) sets the VOUT_UV_FAULT_LIMIT." & Chr(13) & Chr(10))
            AppendRegularText(txtHelp, "● The two data bytes are formatted in Linear Data format.")
            txtHelp.ReadOnly = True
        End Sub

End Class
