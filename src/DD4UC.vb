' Reads the output voltage of the selected device loop from the two-byte register at command code
' 0xD4 and shows it in volts. UpdateUC refreshes silently, while the Read button also shows a
' success or error icon.
Imports System.Math
Public Class DD4UC
    Public Sub UpdateUC()
        Dim VoutWord(1) As Byte
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2S

        'Reset the control
        picRead.Image = Nothing

        'Read
        VoutWord = pmbReadWord(Address, &HD4)

        'Update the control
        Dim Volatge As Single = (VoutWord(1) * 256) + VoutWord(0)
        If UsbError = 0 Then
            ' Byte 1 is the high byte, so the raw value is high*256+low; scaling by 2^-9 divides
            ' by 512, so bytes 0x00,0x02 give 512 and show 1.000 V.
            lblVout.Text = Format(Volatge * (2 ^ -9), "#0.000") & " V"
        End If
    End Sub
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim VoutWord(1) As Byte
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2S

        'Reset the control
        picRead.Image = Nothing

        'Read
        VoutWord = pmbReadWord(Address, &HD4)

        'Update the control
        Dim Volatge As Single = (VoutWord(1) * 256) + VoutWord(0)
        ' On a read error the label keeps its last value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            lblVout.Text = Format(Volatge * (2 ^ -9), "#0.000") & " V"
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C88UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, _
"Returns READ_VOUT value in unsigned Linear-16 data format, fixed exponent n= -9. Units are Volts. VOUT_MODE needs to be set to -9 exponent.")

        txtHelp.ReadOnly = True
    End Sub
End Class
