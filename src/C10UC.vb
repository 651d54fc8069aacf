''' <summary>
''' Reads and writes the one-byte setting for command code 10h of the selected device loop and shows
''' it as four radio buttons, where 00h, 20h, 40h and 80h each select one button. A value reaches
''' the buttons in one of two ways: btnRead reads the byte itself, or another caller sets the
''' UpdateUC property with data it has already received. Both paths decode the byte the same way and
''' clear both status icons. btnWrite turns the checked button back into a byte and writes it.
''' </summary>
Public Class C10UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal bytReceivedData As Byte())
            Dim ByteToHex As String

            ' Hex drops leading zeros, so 0 gives "0", and padding to two digits makes it match
            ' "00". A value such as 10h matches no case and leaves the current button checked.
            ByteToHex = Hex(bytReceivedData(0)).PadLeft(2, "0")


            Select Case ByteToHex

                Case "00"
                    radEnableWritesAll.Checked = True

                Case "20"
                    radEnableExcept4.Checked = True

                Case "40"
                    radEnableExcept2.Checked = True

                Case "80"
                    radEnableExcept1.Checked = True
            End Select

            'Reset the command status
            picRead.Image = Nothing
            picWrite.Image = Nothing


        End Set
    End Property


    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click

        Dim DeviceAddress As Byte
        Dim rxArray(0) As Byte
        Dim ByteToHex As String

        DeviceAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Reset the command status
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged by the shared UsbError value set during the read, not by the byte that
        ' is returned.
        rxArray(0) = pmbReadByte(DeviceAddress, &H10)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ByteToHex = Hex(rxArray(0)).PadLeft(2, "0")

            ' This is the same decoding as in UpdateUC; for example, a read of 40h gives "40" and
            ' checks radEnableExcept2.
            Select Case ByteToHex

                Case "00"
                    radEnableWritesAll.Checked = True

                Case "20"
                    radEnableExcept4.Checked = True

                Case "40"
                    radEnableExcept2.Checked = True

                Case "80"
                    radEnableExcept1.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If


    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim DeviceAddress As Byte
        Dim txByte As Byte
        Dim ErrorCode As Integer

        DeviceAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Reset the command status
        picRead.Image = Nothing
        picWrite.Image = Nothing

        If radEnableWritesAll.Checked = True Then
            txByte = &H0
        ElseIf radEnableExcept4.Checked = True Then
            txByte = &H20
        ElseIf radEnableExcept2.Checked = True Then
            txByte = &H40
        Else
            ' This branch sends 80h whenever none of the first three buttons is checked, including
            ' when no button is checked at all.
            txByte = &H80
        End If

        ErrorCode = pmbWriteByte(DeviceAddress, &H10, txByte)

        If ErrorCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C10UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Help file information
        AppendRegularText(txtHelp, "The WRITE_PROTECT command is used to prevent accidental changes to the PMBus settings. Commands can still have their settings read when WRITE protected. Does not protect against writing controller registers via the I2C bus. To prevent writing controller registers through the I2C bus, the I2C bus can be disabled by setting the I2C address to 0.")
        ' The help lines are appended in order after the opening paragraph, which has no line
        ' break of its own, so this line starts on the same line as that paragraph.
        AppendRegularText(txtHelp, "80h: Disable all writes except to the WRITE_PROTECT command" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "40h: Disable all writes except to the WRITE_PROTECT and OPERATION commands" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "20h: Disable all writes except to the WRITE_PROTECT command" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "00h: Disable all writes except to the WRITE_PROTECT command" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The default is 00h.")

        txtHelp.ReadOnly = True


    End Sub
End Class
