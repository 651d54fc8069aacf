''' <summary>
''' Lets a user read and write PMBus command 0x37 for the selected device and loop, which carries a
''' device count and an order number in its low byte. Read and Write show success or failure icons
''' and share the same address lookup. UpdateUC fills the two fields from a byte pair supplied
''' elsewhere. The load handler fills a read-only help box.
''' </summary>
Public Class C37UC

#Region "Write Modules"

    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            ' The high byte is placed first, so characters 8–15 are the low byte; these offsets
            ' assume each byte converts to eight characters. Value must hold at least two bytes.
            Dim Regstr As String = Byte2Bin(value(1)) + Byte2Bin(value(0))
            SetValue(nudDevice, Bin2Int(Regstr.Substring(8, 4)))
            SetValue(nudOrder, Bin2Int(Regstr.Substring(12, 4)))
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

#End Region

#Region "Read Modules"

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim Regstr As String = ""
        Dim ReadBytes(1) As Byte
        ' The stored address is doubled, shifting it left one bit before it is passed to the word
        ' read.
        Dim addr As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ReadBytes = pmbReadWord(addr, &H37)

        ' UsbError is checked instead of a return code. Only the low byte is decoded: its upper
        ' nibble is the device count and its lower nibble is the order.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Regstr = Byte2Bin(ReadBytes(0))
            SetValue(nudDevice, Bin2Int(Regstr.Substring(0, 4)))
            SetValue(nudOrder, Bin2Int(Regstr.Substring(4, 4)))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

#End Region

#Region "Write Modules"

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim addr As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Packs the device count into the upper nibble. For example, 3 devices and order 2 give
        ' 3*16+2 = 50 (0x32).
        Dim lbyte As Byte = (nudDevice.Value * 16) + nudOrder.Value
        Dim hbyte As Byte = 0

        If pmbWriteWord(addr, &H37, lbyte, hbyte) = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

#End Region


#Region "Other Modules"

    Private Sub C37UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Allows for multiple units to arrange their pulses out of phase to reduce ripple currents when paralleled on the same power bus. Follows the PMBus spec, however, the bit usr_sync_enable in the I2C registers  needs to be set to a 1 in order for the command to work, and the units should have their switching frequency clocks  synchronized. " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The INTERLEAVE command is in three parts – a Group Identification Number, the number of units in the group, and the order of the particular unit being programmed. " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "High byte : not used" & vbCrLf)

        AppendRegularText(txtHelp, "Low Byte[7:4] = Number of devices" & vbCrLf)
        AppendRegularText(txtHelp, "Low Byte[3:0] = Order number" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The general formula for calculating the delay time from the triggering edge of the Master Clock to the start of unit N’s on time is:" & vbCrLf)
        AppendRegularText(txtHelp, "Delay = Tsw * Order Number/Number of Devices" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "Tsw is the swtiching frequency period")

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudDevice_LostFocus1(sender As Object, e As System.EventArgs) Handles nudDevice.LostFocus
        ' The inner edit box can be blank even when Value is not. Writing 0 keeps the shown text
        ' and Value in step.
        If nudDevice.Controls(1).Text = "" Then
            SetValue(nudDevice, 0)
        End If
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As System.EventArgs) Handles nudOrder.LostFocus
        If nudOrder.Controls(1).Text = "" Then
            SetValue(nudOrder, 0)
        End If
    End Sub

#End Region
End Class
