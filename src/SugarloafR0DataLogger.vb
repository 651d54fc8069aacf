''' <summary>
''' Records CSV rows of loop voltages and currents while a countdown runs. The start/stop button
''' opens the file, writes the header and starts TimerLogger. Each tick counts down the hour, minute
''' and second spinners, and after every nudLogInterval ticks it calls UpdateDataLogger.
''' UpdateDataLogger reads the peak Iout words over PMBus, optionally reads an SVID register, and
''' then calls WriteDataLogger to append one row. The handlers share oLogger, LogCounter and
''' IoutPeakA/B, so the writer must be opened by the button before ticks can write to it.
''' </summary>
Public Class SugarloafR0DataLogger
    Private DataLoggingGo As Boolean = False
    Private oLogger As System.IO.StreamWriter
    Private LogCounter As Integer
    Private IoutPeakA As Single
    Private IoutPeakB As Single
    Private LastLogDirectory As String = ""

    Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
        Dim i, iFileNameLength As Integer
        Dim oSaveFileDialog As New SaveFileDialog
        Dim FileName As String

        ' The button colour is the run state: YellowGreen means idle, so a click starts logging,
        ' and any other colour means a click stops it.
        If btnDataLog.BackColor = Color.YellowGreen Then

            With oSaveFileDialog
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With

            If oSaveFileDialog.ShowDialog = DialogResult.OK Then

                ' Resetting here means the first row is written nudLogInterval ticks after start,
                ' not on the first tick.
                LogCounter = 0

                oLogger = New System.IO.StreamWriter(oSaveFileDialog.FileName)

                ' write CSV file header string
                FileName = "Vin,Vout A,Iout A,Vout B,Iout B"
                ' The extra columns are added under the same checkbox test that WriteDataLogger
                ' uses to append the matching values.
                If chkReadSvidIout.Checked Then
                    FileName &= ",SVID Iin,Iout Peak A,Iout Peak B"
                End If
                oLogger.WriteLine(FileName)

                ' Finds the last backslash, e.g. "C:\logs\a.csv" gives 8 and a directory of
                ' "C:\logs". With no backslash the value stays 1, so the directory becomes empty.
                iFileNameLength = 1
                For i = 1 To oSaveFileDialog.FileName.Length
                    If Mid(oSaveFileDialog.FileName, i, 1) = "\" Then
                        iFileNameLength = i
                    End If
                Next i
                LastLogDirectory = Mid(oSaveFileDialog.FileName, 1, iFileNameLength - 1)
                oSaveFileDialog.Dispose()
                oSaveFileDialog = Nothing

                btnDataLog.BackColor = Color.DarkOrange
                btnDataLog.Text = "Stop"
                TimerLogger.Start()
                DataLoggingGo = True
            End If
        Else
            btnDataLog.BackColor = Color.YellowGreen
            btnDataLog.Text = "Start"
            TimerLogger.Stop()
            DataLoggingGo = False
            ' Closing the writer flushes the buffered rows to the file.
            oLogger.Close()
        End If

    End Sub


    Private Sub TimerLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
        ' The timer is stopped first and restarted only by the countdown branches, so when the
        ' countdown reaches zero the timer stays stopped.
        TimerLogger.Stop()

        ' update data logger 
        If DataLoggingGo Then
            LogCounter += 1
            ' With an interval of 5, rows are written on ticks 5, 10, 15 and so on.
            If LogCounter >= CInt(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If

        ' data logging timer countdown
        If nudDataLogS.Value = 0 Then
            ' Borrows from the next unit when seconds reach zero, e.g. 1:00:00 becomes 0:59:59.
            If nudDataLogM.Value = 0 Then
                If nudDataLogH.Value = 0 Then
                    ' Shutdown when logging time = 0
                    btnDataLog.BackColor = Color.YellowGreen
                    btnDataLog.Text = "Start"
                    DataLoggingGo = False
                    ' When all three spinners are zero, the file is closed and the timer is not
                    ' restarted.
                    oLogger.Close()
                Else
                    SetValue(nudDataLogH, nudDataLogH.Value - 1)
                    SetValue(nudDataLogM, 59)
                    SetValue(nudDataLogS, 59)
                    TimerLogger.Start()
                End If
            Else
                SetValue(nudDataLogM, nudDataLogM.Value - 1)
                SetValue(nudDataLogS, 59)
                TimerLogger.Start()
            End If
        Else
            SetValue(nudDataLogS, nudDataLogS.Value - 1)
            TimerLogger.Start()
        End If

    End Sub

    Private Sub UpdateDataLogger()
        Dim iRet As Integer
        Dim I2cAddress As Byte
        Dim FpgaData(2) As Byte
        Dim IoutHeX, IoutHeXLSig, S3ExnSig, tmpFpgaDataBin As String
        ' Reads only happen when i2cOK equals 2; any other value skips the update silently.
        If Device(SelectedDeviceIndex).i2cOK <> 2 Then Exit Sub
        tssMessage.Text = "Reading data..."
        ' Read Peak Iout through PMBus method
        I2cAddress = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
        ' Reads the word at register 0xF8 on page 0. Byte 1 is placed first so the 16-character
        ' string runs high byte to low byte.
        FpgaData = pmbPageReadWord(I2cAddress, 0, &HF8S)
        tmpFpgaDataBin = Byte2Bin(FpgaData(1)) & Byte2Bin(FpgaData(0))
        ' The first 5 characters are treated as the exponent and the remaining 11 as the mantissa,
        ' as in PMBus Linear11, giving mantissa × 2^exponent.
        S3ExnSig = tmpFpgaDataBin.Substring(5)
        IoutHeXLSig = tmpFpgaDataBin.Substring(0, 5)
        IoutPeakA = Sbin2Sng(S3ExnSig) * 2 ^ Sbin2Sng(IoutHeXLSig)

        ' Repeats the same decode for loop 1, on page 1.
        I2cAddress = Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2
        FpgaData = pmbPageReadWord(I2cAddress, 1, &HF8S)
        tmpFpgaDataBin = Byte2Bin(FpgaData(1)) & Byte2Bin(FpgaData(0))
        S3ExnSig = tmpFpgaDataBin.Substring(5)
        IoutHeXLSig = tmpFpgaDataBin.Substring(0, 5)
        IoutPeakB = Sbin2Sng(S3ExnSig) * 2 ^ Sbin2Sng(IoutHeXLSig)

        ' iRet starts at 0, so when SVID is unchecked the row is always written.
        If chkReadSvidIout.Checked = True Then
            iRet += SvidGetReg(0, "19")
        End If

        If iRet = 0 Then
            WriteDataLogger()
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        Else
            ' A result of -1 is reported as a USB fault; any other nonzero sum is reported as a
            ' device fault.
            If iRet = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        End If
        tssMessage.BackColor = Color.White

    End Sub

    Private Sub WriteDataLogger()
        Dim Variable1, Variable2, Variable3, Variable4, Variable5 As String
        ' Vin is taken only from loop 0. Indexes 2 and 3 of each loop supply the Vout and Iout
        ' columns.
        Variable1 = Format(Device(SelectedDeviceIndex).LoopNumber(0)(0), "#0.0")
        Variable2 = Format(Device(SelectedDeviceIndex).LoopNumber(0)(2), "0.000")
        Variable3 = Format(Device(SelectedDeviceIndex).LoopNumber(0)(3), "##0.00")
        Variable4 = Format(Device(SelectedDeviceIndex).LoopNumber(1)(2), "0.000")
        Variable5 = Format(Device(SelectedDeviceIndex).LoopNumber(1)(3), "##0.00")


        Dim CSVString As String = Variable1 & "," & Variable2 & "," & Variable3 & "," & Variable4 & "," & Variable5
        Dim tmpFpgaDataBin As String
        Dim Iin As Integer

        If chkReadSvidIout.Checked = True Then
            ' Iin joins characters 2–7 of byte 0's 8-character string with characters 0–1 of byte
            ' 1's. For example, "00111111" and "11000000" give "11111111", which is 255.
            tmpFpgaDataBin = Int2Bin(FpgaRxData(0), 8).Substring(2, 6)
            Iin = Bin2Int(tmpFpgaDataBin & Int2Bin(FpgaRxData(1), 8).Substring(0, 2), False)
            CSVString &= "," & Iin.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If
        oLogger.WriteLine(CSVString)

    End Sub

    Private Sub SaddlebackDataLogger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' chkReadSvidIout is made visible only for the ICDESIGN user level.
        If Board.UserLevel = "ICDESIGN" Then
            chkReadSvidIout.Visible = True
        End If
    End Sub

    ' SVID read IO
    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim iRet As Integer
        Dim svidAddressBin, svidRegisterBin, SvidCommand, SvidParity As String

        ' The frame has a 4-bit address, the 5-bit command 00111, an 8-bit register and a parity
        ' bit, packed into three bytes with the 3-bit prefix 010 and suffix 011. For address 0 and
        ' register "19", the bytes are 0x40, 0x71 and 0x9B, with parity 1.
        svidAddressBin = Int2Bin(svidAddress, 4)
        SvidCommand = "00111"
        svidRegisterBin = Hex2Bin(svidRegister, -1)
        SvidParity = CalcParity(svidAddressBin & SvidCommand & svidRegisterBin)
        FpgaTxFrame(0, 2) = Bin2Int("010" & svidAddressBin & SvidCommand.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(SvidCommand.Substring(1, 4) & svidRegisterBin.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(svidRegisterBin.Substring(4, 4) & SvidParity & "011", False)

        FpgaTxFrame(0, 3) = 4   ' SVID
        FpgaTxFrame(0, 4) = 0   ' Loop 0
        FpgaTxFrame(0, 5) = 0   ' Index 0
        FpgaTxFrame(0, 8) = 1   ' de-trigger
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = &H9C

        ' iRet adds up the step results, though the write to register 15 is not included.
        iRet = WriteFpgaFrame(1)

        Threading.Thread.Sleep(5)
        iRet += WriteFpgaReg(14, 0)     ' set mux to MP3431
        Threading.Thread.Sleep(5)
        WriteFpgaReg(15, 0)            ' Power down Sugarloaf
        iRet += WriteFpgaReg(10, 1)     ' trigger SVID cycle
        Threading.Thread.Sleep(5)

        iRet += ReadFpgaRxData()

        ' Report error if error occured
        If iRet < -1 Then
            ' Only sums below -1 are flagged here; the caller reports the result again.
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If
        tssMessage.BackColor = Color.White

        Return iRet
    End Function

    ''' <summary>
    ''' Returns "1" when the string has an odd number of '1' characters, so the appended bit makes
    ''' the total even. For example, "1101" gives "1" and an empty string gives "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim binStringLength As Integer
        Dim oneCounter As Integer = 0
        Dim i As Integer

        binStringLength = binString.Length

        For i = 0 To binStringLength - 1
            If binString.Substring(i, 1) = "1" Then oneCounter += 1
        Next

        If oneCounter Mod 2 = 1 Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
End Class
