''' <summary>
''' Reads and writes PMBus command D6h of the selected device loop as one byte, shown as two hex
''' digits. It also fills a help box that explains the command. UpdateUC takes a byte pushed in from
''' outside, while btnRead and btnWrite fetch or send the byte over the bus at the loop's PMBus
''' address. picRead and picWrite show an Ok or Close image for the latest operation. Each entry
''' point clears both images first, so a stale result never sits beside a new one.
''' </summary>
Public Class CD6UC

    ''' <summary>
    ''' Only Data(0) is used, so Data must hold at least one element. Hex gives uppercase digits
    ''' with no leading zero, so PadLeft turns 5 into "05".
    ''' </summary>
    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal Data As Byte())
            txtLow.Text = Hex(Data(0)).PadLeft(2, "0")

            ' Clear Indicators
            picRead.Image = Nothing
            picWrite.Image = Nothing

            ' The help text is rebuilt on every pushed update, so it follows the currently
            ' selected device family.
            UpdateDescription()
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        ' Doubling shifts the 7-bit PMBus address left into the 8-bit write form with the R/W bit
        ' at zero, so 40h becomes 80h. Any address up to 7Fh keeps the product within a Byte.
        Dim i2cAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim Data As Byte

        ' Clear Indicators
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged by the shared UsbError value rather than by the returned byte.
        Data = pmbReadByte(i2cAddress, &HD6)

        ' On failure the text box keeps its previous value, and only the indicator shows that the
        ' read did not succeed.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            txtLow.Text = Hex(Data).PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim intError As Integer
        Dim i2cAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Clear Indicators
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' The text must be one or two hex digits. MaxLength 2 keeps the value within a byte, and
        ' empty or non-hex text is not written; the write indicator shows failure instead.
        Dim Data As Byte
        ' As a worked case, "1F" parses to 31 and "ff" to 255. The invariant culture keeps parsing
        ' independent of the user's locale.
        If Not Byte.TryParse(txtLow.Text, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, Data) Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If
        ' Unlike the read path, the write checks the returned code, where zero means success.
        intError = pmbWriteByte(i2cAddress, &HD6, Data)

        If intError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub UpdateDescription()

        ' Register fields are given as offsets counted from the top bit of a 16-bit register, so
        ' the bit number shown is 15 minus the offset.
        Dim ConfigureBit As Integer = 15 ' Assume All PowerXR
        Dim Length = 7

        ' The box is cleared first so that repeated updates replace the text rather than add to
        ' it.
        txtHelp.Text = ""

        AppendRegularText(txtHelp, "This is a manufacturer specific command, the 7 LSBs of which allow the user to set the 7-bit I2C base address for the device. The device will then respond to I2C commands sent to this address, plus the address offset set by the offset setting resistor on the ADDR pin." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "For example, if MFR_I2C_ADDRESS=10h, and the resistor on the address pin sets an offset of +05h, the device will respond to commands sent to address 15h." & vbCrLf & vbCrLf)

        ' The two general paragraphs appear even with no device loaded. The family note below
        ' needs Device(SelectedDeviceIndex), so it is skipped when the list is empty.
        If Device.Count = 0 Then Exit Sub

        ' Prepare Errata if needed
        Select Case Device(SelectedDeviceIndex).Family
            ' Every listed family gets the same note, built from that family's own lock-bit and
            ' device-address field definitions.
            Case "Evsanor"
                With New EvsanorRegisterList.Evsanor
                    ' The address field's bit range runs from 15 minus its offset down through its
                    ' length. For example, an offset of 3 and a length of 7 give bits 12:6, and a
                    ' lock bit at offset 0 is shown as bit 15.
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "EvsanorR1"
                With New EvsanorR1RegisterList.EvsanorR1
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "Saddleback"
                With New SaddlebackRegisterList.Saddleback
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "SaddlebackR1"
                With SaddlebackR1RegisterList.SaddlebackR1
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "SugarloafR0"
                With SugarloafR0RegisterList.SugarloafR0
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "SugarloafR1"
                With SugarloafR1RegisterList.SugarloafR1
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            Case "Rangeley"
                With RangeleyRegisterList.Rangeley
                    AppendRegularText(txtHelp, "Note: The " & .I2C_PMB_ADDR_LOCK.Name.ToUpper & " bit (I2C register " & Hex(.I2C_PMB_ADDR_LOCK.Address).PadLeft(4, "0") & "h, bit " & ConfigureBit - .I2C_PMB_ADDR_LOCK.Offset & ") must be set to a 0 to unlock the " & .I2C_DEVICE_ADDR.Name.ToUpper & " register (I2C register " & Hex(.I2C_DEVICE_ADDR.Address).PadLeft(4, "0") & "h, bits " & ConfigureBit - .I2C_DEVICE_ADDR.Offset & ":" & ConfigureBit - .I2C_DEVICE_ADDR.Offset - .I2C_DEVICE_ADDR.Length + 1 & " before this command will take effect.")
                End With
            ' Families not listed get no note, leaving only the two general paragraphs.
            Case Else

        End Select

        ' This line runs only when a device exists; the early exit above leaves ReadOnly as it
        ' was.
        txtHelp.ReadOnly = True

    End Sub
End Class
