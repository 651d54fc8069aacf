' Reads and writes PMBus command E5h on the selected device loop and shows the value in nudVout as
' a millivolt offset. The offset travels as one code byte: reads look it up in ovLimitOffset, and
' writes derive it from the spinner. Each action first clears both status icons, so only the
' latest result is shown.
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule

Public Class HE5UC
    ''' <summary>
    ''' Index is the code byte: codes 0 through 7 map to 50 through 400 mV in 50 mV steps, so code 3
    ''' reads as 200 mV.
    ''' </summary>
    Dim ovLimitOffset() As Integer = {50, 100, 150, 200, 250, 300, 350, 400}

    Public Sub New()
        InitializeComponent()
    End Sub


    Public Sub UpdateUC()
        Dim buf(1) As Byte
        Dim SlaveAddress As Byte

        ' Doubling shifts the stored PMBus address left one bit to form the slave address handed
        ' to the USB routines.
        SlaveAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Clear Status Image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        buf = pmbReadWord(SlaveAddress, &HE5)
        ' The spinner changes only when UsbError is 0; on failure it keeps its old value and no
        ' icon is shown.
        If UsbError = 0 Then
            SetValue(nudVout, ovLimitOffset(buf(0)))
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim buf(1) As Byte
        Dim SlaveAddress As Byte

        SlaveAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Clear Status Image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        buf = pmbReadWord(SlaveAddress, &HE5)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ' Only the first returned byte is used as the code.
            SetValue(nudVout, ovLimitOffset(buf(0)))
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

        ' This inverts the table: 200 mV gives (200 - 50) / 50 = 3. The second data byte is always
        ' sent as 0.
        UsbStatus = pmbWriteWord(SlaveAddress, &HE5, CByte(((CDec(nudVout.Value) - 50) / 50)), 0)

        If UsbStatus = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub


    Public Sub CustomizeUC()

        txtHelp.Clear()
        AppendRegularText(txtHelp, "Sets the voltage offset above present VID value." & Chr(13) & Chr(10))
        AppendRegularText(txtHelp, "● This offset voltage (50mV to 400mV with 50mV resolution) plus VID value sets the VOUT_OV_FAULT_LIMITand includes VOUT_MAX." & Chr(13) & Chr(10))
        AppendRegularText(txtHelp, "● The two data bytes are formatted in Linear Data format.")
        txtHelp.ReadOnly = True

    End Sub

End Class
