''' <summary>
''' Records measurements from the selected device into a CSV file during a countdown set by the
''' hour, minute and second controls. The start/stop button opens the file and writes the header,
''' then starts TimerLogger. Each tick steps the countdown down, and after every nudLogInterval
''' ticks UpdateDataLogger runs. UpdateDataLogger reads the peak output currents over PMBus, and
''' optionally an SVID register through the FPGA, then calls WriteDataLogger to append one row.
''' oLogger, LogCounter and the two peak values are shared across these handlers, and the button
''' colour marks whether logging is running.
''' </summary>
Public Class SugarloafR1DataLogger
    Dim DataLoggingGo As Boolean = False
    Dim oLogger As System.IO.StreamWriter
    ''' <summary>
    ''' Counts ticks since the last written row; it is reset when logging starts and after each row.
    ''' </summary>
    Dim LogCounter As Integer
    Dim IoutPeakA, IoutPeakB As Single
    ''' <summary>
    ''' Remembered so the next save dialog opens in the folder used last time.
    ''' </summary>
    Dim LastLogDirectory As String = ""

    Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
        Dim i, j As Integer
        Dim fd As New SaveFileDialog
        Dim strSamples As String

        ' The button colour doubles as the state: YellowGreen means stopped, so a click starts
        ' logging, and any other colour stops it.
        If btnDataLog.BackColor = System.Drawing.Color.YellowGreen Then ' this button turn green when it's time to start
            With fd
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With

            If fd.ShowDialog() = DialogResult.OK Then
                LogCounter = 0
                oLogger = New System.IO.StreamWriter(fd.FileName) ' open the logging file
                strSamples = "Vin,Vout A,Iout A,Vout B,Iout B"
                ' WriteDataLogger checks the same checkbox on every row, so the rows line up with
                ' this header only while the checkbox stays unchanged.
                If chkReadSvidIout.Checked = True Then
                    strSamples = strSamples + ",SVID Iin,Iout Peak A,Iout Peak B"
                End If
                oLogger.WriteLine(strSamples)

                ' Finds the last backslash, e.g. "C:\logs\a.csv" gives j = 8 and a directory of
                ' "C:\logs"; with no backslash, j stays 1 and the directory is empty.
                j = 1
                For i = 1 To fd.FileName.Length
                    If Mid(fd.FileName, i, 1) = "\" Then
                        j = i
                    End If
                Next
                LastLogDirectory = Mid(fd.FileName, 1, j - 1)

                fd.Dispose()
                fd = Nothing

                btnDataLog.BackColor = Color.DarkOrange
                btnDataLog.Text = "Stop"
                TimerLogger.Start()
                DataLoggingGo = True
            End If
        Else
            btnDataLog.BackColor = System.Drawing.Color.YellowGreen
            btnDataLog.Text = "Start"
            TimerLogger.Stop()
            DataLoggingGo = False
            oLogger.Close() ' close the logging file
        End If
    End Sub

    Private Sub TimerLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
        ' The timer is stopped on entry and restarted only while time remains, so reaching 0:00:00
        ' leaves it stopped.
        TimerLogger.Stop()
        If DataLoggingGo = True Then
            LogCounter = LogCounter + 1
            ' With an interval of 5, a row is written on every fifth tick; 0 or 1 writes on every
            ' tick.
            If LogCounter >= CInt(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If
        ' The countdown borrows like a clock, so 1:00:00 becomes 0:59:59 on the next tick; at
        ' 0:00:00 logging ends and the file is closed.
        If nudDataLogS.Value = 0 Then
            If nudDataLogM.Value = 0 Then
                If nudDataLogH.Value = 0 Then
                    btnDataLog.BackColor = System.Drawing.Color.YellowGreen
                    btnDataLog.Text = "Start"
                    DataLoggingGo = False
                    oLogger.Close() ' close the logging file
                Else
                    SetValue(nudDataLogH, CSng(nudDataLogH.Value - 1))
                    SetValue(nudDataLogM, 59)
                    SetValue(nudDataLogS, 59)
                    TimerLogger.Start()
                End If
            Else
                SetValue(nudDataLogM, CSng(nudDataLogM.Value - 1))
                SetValue(nudDataLogS, 59)
                TimerLogger.Start()
            End If
        Else
            SetValue(nudDataLogS, CSng(nudDataLogS.Value - 1))
            TimerLogger.Start()
        End If
    End Sub

    Private Sub UpdateDataLogger()
            Dim errCode As Integer
            Dim b(2) As Byte
            Dim tempString, tempString2 As String

            ' No reads are done unless i2cOK equals 2.
            If Device(SelectedDeviceIndex).i2cOK <> 2 Then GoTo Exit_Sub
            tssMessage.Text = "Reading data..."
            ' The PMBus address is doubled before the call, and page 0 with command 0xF8 returns a
            ' two-byte word.
            b = pmbPageReadWord(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2, 0, &HF8) ' peak Iout A
            ' The high byte goes first, and the 16-bit string splits into a 5-bit exponent and an
            ' 11-bit mantissa; e.g. an exponent read as -2 and a mantissa of 40 give 40 × 0.25 =
            ' 10.
            tempString = Byte2Bin(b(1)) & Byte2Bin(b(0))
            tempString2 = tempString.Substring(5)
            tempString = tempString.Substring(0, 5)
            IoutPeakA = Sbin2Sng(tempString2) * (2 ^ Sbin2Sng(tempString))

            b = pmbPageReadWord(Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2, 1, &HF8) ' Peak Iout B
            tempString = Byte2Bin(b(1)) & Byte2Bin(b(0))
            tempString2 = tempString.Substring(5)
            tempString = tempString.Substring(0, 5)
            IoutPeakB = Sbin2Sng(tempString2) * (2 ^ Sbin2Sng(tempString))

            If chkReadSvidIout.Checked = True Then ' read SVID Iin
                ' errCode reflects only the SVID read; it stays 0 when the checkbox is clear, so
                ' the PMBus reads never choose the status message.
                errCode = errCode + SvidGetReg(0, "19")
            End If

            If errCode = 0 Then
                'update data logger
                WriteDataLogger()
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = System.Drawing.Color.Black
            ElseIf errCode = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If

            tssMessage.BackColor = Color.White

Exit_Sub:
    End Sub

    Private Sub WriteDataLogger()
        Dim strLogger, strTemp, tempString As String
        Dim tempInt As Integer
        ' Fields 0, 2 and 3 of loop 0 and fields 2 and 3 of loop 1 follow the header order Vin,
        ' Vout A, Iout A, Vout B, Iout B.
        strLogger = Format(Device(SelectedDeviceIndex).LoopNumber(0)(0), "#0.0")
        strTemp = Format(Device(SelectedDeviceIndex).LoopNumber(0)(2), "0.000")
        tempString = Format(Device(SelectedDeviceIndex).LoopNumber(0)(3), "##0.00")
        strLogger = strLogger & "," & strTemp & "," & tempString
        strTemp = Format(Device(SelectedDeviceIndex).LoopNumber(1)(2), "0.000")
        tempString = Format(Device(SelectedDeviceIndex).LoopNumber(1)(3), "##0.00")
        strLogger = strLogger & "," & strTemp & "," & tempString
        If chkReadSvidIout.Checked = True Then
            ' The low six bits of the first received byte and the top two bits of the second form
            ' the value; e.g. 0x05 and 0x80 give "000101" & "10" = 22.
            tempString = Int2Bin(FpgaRxData(0), 8).Substring(2, 6) ' skip the first two bit
            tempInt = Bin2Int(tempString & Int2Bin(FpgaRxData(1), 8).Substring(0, 2), False) ' SVID 0x19 Iin
            strLogger = strLogger & "," & tempInt.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If
        oLogger.WriteLine(strLogger)
    End Sub

    Private Sub SaddlebackDataLogger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The SVID checkbox stays hidden unless the user level is "ICDESIGN".
        If Board.UserLevel = "ICDESIGN" Then
            chkReadSvidIout.Visible = True
        End If
    End Sub

    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim retValue As Integer
        ' A 4-bit address, the 5-bit instruction and the 8-bit register, plus parity over those 17
        ' bits, are packed into three bytes that begin with "010" and end with "011".
        Dim inputAddress = Int2Bin(svidAddress, 4)
        Dim inputInst = "00111"
        Dim inputReg = Hex2Bin(svidRegister, -1)
        Dim inputParity = CalcParity(inputAddress & inputInst & inputReg)
        FpgaTxFrame(0, 2) = Bin2Int("010" & inputAddress & inputInst.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(inputInst.Substring(1, 4) & inputReg.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(inputReg.Substring(4, 4) & inputParity & "011", False)
        FpgaTxFrame(0, 3) = 4
        FpgaTxFrame(0, 4) = 0
        FpgaTxFrame(0, 5) = 0
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = &H9C
        ' Return codes are summed; the write to register 15 is not counted, and each step waits 5
        ' ms before the next.
        retValue = WriteFpgaFrame(1)

        System.Threading.Thread.Sleep(5)
        retValue = retValue + WriteFpgaReg(14, &H0)
        System.Threading.Thread.Sleep(5)
        WriteFpgaReg(15, &H0)
        retValue = retValue + WriteFpgaReg(10, 1)
        System.Threading.Thread.Sleep(5)
        retValue = retValue + ReadFpgaRxData()

        ' Only totals below -1 set the USB message here; UpdateDataLogger sets the messages for -1
        ' and for other nonzero codes.
        If retValue < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If
        tssMessage.BackColor = Color.White
        Return retValue
    End Function

    ''' <summary>
    ''' Returns "1" for an odd count of ones, e.g. "1011" gives "1"; an empty string gives "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim i, j As Integer
        Dim binLen As Integer = binString.Length
        j = 0
        For i = 0 To binLen - 1
            If binString.Substring(i, 1) = "1" Then
                j = j + 1
            End If
        Next
        If (j Mod 2) = 1 Then
            Return "1"
        End If
        Return "0"
    End Function

End Class
