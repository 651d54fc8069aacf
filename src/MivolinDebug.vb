''' <summary>
''' Reads pairs of bytes from a device at a chosen i2c address over USB, one reading per logger
''' tick, and lists them as a hex table. The Start button toggles logging by its colour: starting
''' pauses the USB timer and starts tmrLogger, and stopping dumps the rows and resumes the USB
''' timer. Each tick calls ReadTemperature, which fills row LogCounter of data, and then either ends
''' logging or counts down the hour, minute and second fields. Logging ends when either byte exceeds
''' its limit or the countdown reaches zero.
''' </summary>
Public Class MivolinDebug

    ''' <summary>
    ''' Each row is one reading: column 0 holds the low byte and column 1 the high byte.
    ''' </summary>
    Dim data(86400, 1) As Byte
    ''' <summary>
    ''' Index of the next row to fill, which is also the number of rows logged so far.
    ''' </summary>
    Dim LogCounter As Integer

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim i As Integer

        ' LightGray means idle, so the colour doubles as the running flag.
        If btnStart.BackColor = Color.LightGray Then
            btnStart.BackColor = Color.Orange
            btnStart.Text = "Stop"
            LogCounter = 0

            txtLogger.Text = "  No. Lo Hi" + vbCrLf
            StopUsbTimer()
            tmrLogger.Start()

        Else
            btnStart.BackColor = Color.LightGray
            btnStart.Text = "Start"
            tmrLogger.Stop()
            ' Rows are written as a zero-padded index and two-digit hex bytes, for example "00003
            ' 1A 0F".
            For i = 0 To LogCounter - 1
                txtLogger.Text = txtLogger.Text & Format(i, "00000") & " " & Hex(data(i, 0)).PadLeft(2, "0"c) & " " & Hex(data(i, 1)).PadLeft(2, "0"c) & vbCrLf
            Next
            StartUsbTimer()
        End If
    End Sub

    Private Sub tmrLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLogger.Tick
        Dim i As Integer
        ' The timer is restarted only on the countdown branches, so the threshold and
        ' end-of-countdown paths leave it stopped.
        tmrLogger.Stop()

        ReadTemperature()
        ' These show the row just read, before LogCounter moves past it.
        lblLowByte.Text = "0x" & Hex(data(LogCounter, 0)).PadLeft(2, "0"c)
        lblHighByte.Text = "0x" & Hex(data(LogCounter, 1)).PadLeft(2, "0"c)
        LogCounter += 1

        ' Either byte above its limit ends logging; for example, a low byte of 0x50 against a
        ' limit of 64 (0x40) stops it.
        If data(LogCounter - 1, 0) > nudLowByte.Value Or data(LogCounter - 1, 1) > nudHighByte.Value Then

            For i = 0 To LogCounter - 1
                txtLogger.Text = txtLogger.Text & Format(i, "00000") & " " & Hex(data(i, 0)).PadLeft(2, "0"c) & " " & Hex(data(i, 1)).PadLeft(2, "0"c) & vbCrLf
            Next

            btnStart.BackColor = Color.LightGray
            btnStart.Text = "Start"

            StartUsbTimer()
        Else
            ' The countdown borrows like a clock: 1:00:00 becomes 0:59:59, and 0:00:00 ends
            ' logging after this reading.
            If nudSecond.Value = 0 Then
                If nudMinute.Value = 0 Then
                    If nudHour.Value = 0 Then
                        For i = 0 To LogCounter - 1
                            txtLogger.Text = txtLogger.Text & Format(i, "00000") & " " & Hex(data(i, 0)).PadLeft(2, "0"c) & " " & Hex(data(i, 1)).PadLeft(2, "0"c) & vbCrLf
                        Next
                        btnStart.BackColor = Color.LightGray
                        btnStart.Text = "Start"
                        tmrLogger.Stop()

                        StartUsbTimer()
                    Else
                        SetValue(nudHour, CSng(nudHour.Value - 1))
                        SetValue(nudMinute, 59)
                        SetValue(nudSecond, 59)
                        tmrLogger.Start()
                    End If
                Else
                    SetValue(nudMinute, CSng(nudMinute.Value - 1))
                    SetValue(nudSecond, 59)
                    tmrLogger.Start()
                End If
            Else
                SetValue(nudSecond, CSng(nudSecond.Value - 1))
                tmrLogger.Start()
            End If

        End If
    End Sub

    Private Sub ReadTemperature()
        Dim UsbStatus As Integer
        Dim iolen As Integer
        Dim txbuffer As UInteger
        Dim rxbuffer As UInteger

        txbuffer = 0
        rxbuffer = 0

        UsbIOBuffer(0) = &H5

        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H5

        ' The address is doubled into the upper seven bits, so 0x48 becomes 0x90.
        UsbIOBuffer(3) = CByte(CByte(nudAddress.Value) * 2)
        UsbIOBuffer(4) = &H2

        UsbIOBuffer(5) = &H1
        UsbIOBuffer(6) = &H8D

        Try
            UsbError = 0
            iolen = 0
            Dim txcount As Integer = 7
            ' The seven request bytes go out, and the three-byte reply is read back into the same
            ' buffer, where bytes 1 and 2 become the stored pair.
            UsbStatus = SI_Write(hUSBDevice, UsbIOBuffer(0), txcount, iolen, 0)
            If iolen <> txcount Or UsbStatus <> 0 Then
                UsbError = -1
            End If

            ' Pauses 5 ms between the write and the read.
            Threading.Thread.Sleep(5)


            iolen = 0
            Dim rxcount As Integer = 3
            UsbStatus = SI_Read(hUSBDevice, UsbIOBuffer(0), rxcount, iolen, 0)
            If iolen <> rxcount Or UsbStatus <> 0 Then
                UsbError = -1        ' error
            End If
        Catch ex As Exception
            UsbError = -1
        End Try

        ' Only a clean write and full read store the reply, so on failure the row keeps whatever it held
        ' before.
        If UsbError = 0 Then
            data(LogCounter, 0) = UsbIOBuffer(1)
            data(LogCounter, 1) = UsbIOBuffer(2)
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf UsbStatus = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If


        tssMessage.BackColor = Color.White
        If UsbError = 0 Then tssMessage.Text = "Ready"


    End Sub

End Class
