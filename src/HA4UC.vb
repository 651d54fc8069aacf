''' <summary>
''' Reads a 16-bit word from PMBus command 0xA4 of the selected device loop and shows it in volts,
''' scaled by 2 to the power -9. UpdateUC does this without status icons for refreshes. The Read
''' button does the same and also shows a success or failure icon, and CustomizeUC fills the
''' read-only help text.
''' </summary>
Public Class HA4UC
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Public Sub UpdateUC()

        Dim bytBuffer(1) As Byte
        Dim bytPMBus As Byte

        bytPMBus = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        bytBuffer = pmbReadWord(bytPMBus, &HA4)
        If UsbError = 0 Then
            Dim Binary As String
            Dim int1 As Integer
            ' The high byte goes first, so the bit string reads most significant bit first. A raw
            ' value of 512 becomes 512 times 2^-9, shown as 1.000 V.
            Binary = Byte2Bin(bytBuffer(1)) & Byte2Bin(bytBuffer(0))
            int1 = -9
            lblVout.Text = Format(Sbin2Sng(Binary) * 2 ^ int1, "0.000") + " V"
        End If

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim bytBuffer(1) As Byte
        Dim bytPMBus As Byte

        bytPMBus = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        bytBuffer = pmbReadWord(bytPMBus, &HA4)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim Binary As String
            Dim int1 As Integer
            Binary = Byte2Bin(bytBuffer(1)) & Byte2Bin(bytBuffer(0))
            int1 = -9
            lblVout.Text = Format(Sbin2Sng(Binary) * 2 ^ int1, "0.000") + " V"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        AppendRegularText(txtHelp, "Will store the MIN. VccIN VOUT values based on the last SVID setting prior to system power down. Linear format. Re-set on VID change,")

        txtHelp.ReadOnly = True

    End Sub


End Class
