''' <summary>
''' Logs readings from the selected device to a CSV file on a countdown timer. The Start/Stop button
''' opens a save dialog, writes a header row and starts TimerLogger. Each tick counts the hour,
''' minute and second controls down, and every nudLogInterval ticks it reads the peak output current
''' of both loops over PMBus, and optionally an SVID register, before appending one row. The button
''' colour holds the started or stopped state. Logging ends when the countdown reaches zero or Stop
''' is clicked, and either way the writer is closed.
''' </summary>
Public Class EvsanorDataLogger
    Dim DataLoggingGo As Boolean = False
    Dim oLogger As System.IO.StreamWriter
    ''' <summary>
    ''' Ticks since the last row was written; reset to zero when logging starts.
    ''' </summary>
    Dim LogCounter As Integer
    Dim IoutPeakA As Single
    Dim IoutPeakB As Single
    Dim LastLogDirectory As String = ""

    Private Sub btnDataLog_Click(sender As Object, e As EventArgs) Handles btnDataLog.Click
        Dim OpenFileDialog2 As SaveFileDialog = New SaveFileDialog

        Dim LogHeader As String
        Dim i, SplitPosition As Integer

        ' YellowGreen means idle, so this branch starts logging; any other colour stops it.
        If btnDataLog.BackColor = Color.YellowGreen Then
            With OpenFileDialog2
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With

            If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then

                LogCounter = 0
                oLogger = New System.IO.StreamWriter(OpenFileDialog2.FileName)
                'Populate Header CSV data
                LogHeader = "Vin,Vout A,Iout A,Vout B,Iout B"
                If chkReadSvidIout.Checked Then LogHeader += ",SVID Iin,Iout Peak A,Iout Peak B"

                oLogger.WriteLine(LogHeader)
                ' Finds the last backslash in the path, so "C:\logs\run.csv" gives 8 and "C:\logs"
                ' is remembered. With no backslash, SplitPosition stays 1 and the directory
                ' becomes empty.
                SplitPosition = 1
                For i = 1 To OpenFileDialog2.FileName.Length
                    If Mid(OpenFileDialog2.FileName, i, 1) = "\" Then SplitPosition = i
                Next
                LastLogDirectory = Mid(OpenFileDialog2.FileName, 1, SplitPosition - 1)
                OpenFileDialog2.Dispose()
                OpenFileDialog2 = Nothing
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
            ' Closing the writer flushes any rows still buffered to the file.
            oLogger.Close()
        End If
    End Sub


    Private Sub TimerLogger_Tick(sender As Object, e As EventArgs) Handles TimerLogger.Tick
        ' The timer is stopped during the slow device reads and restarted only if the countdown
        ' continues, so ticks never overlap.
        TimerLogger.Stop()

        If DataLoggingGo = True Then
            LogCounter += 1
            ' With an interval of 5, a row is written on every fifth tick; 0 or 1 writes on every
            ' tick.
            If LogCounter >= CInt(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If

        ' Counts down with borrowing, so 1:00:00 becomes 0:59:59 and 0:01:00 becomes 0:00:59.
        If nudDataLogS.Value = 0 Then
            If nudDataLogM.Value = 0 Then
                If nudDataLogH.Value = 0 Then
                    btnDataLog.BackColor = Color.YellowGreen
                    btnDataLog.Text = "Start"
                    DataLoggingGo = False
                    ' At 0:00:00 the timer is not restarted, which ends logging. A countdown
                    ' already at zero when Start is pressed ends it on the first tick.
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

    'Update data logger
    Private Sub UpdateDataLogger()
        Dim NoResponse As Integer
        Dim DataBytes(2) As Byte
        Dim i2cAddress As Byte

        'Update data only if USB communication / I2C is OK
        If Device(SelectedDeviceIndex).i2cOK <> 2 Then Exit Sub

        tssMessage.Text = "Reading data..."

        'Read Iout Peak for loop A
        i2cAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2)
        DataBytes = pmbPageReadWord(i2cAddress, 0, &HF8)
        Dim Mantissa, Exponent, TempString As String

        ' The high byte comes first, so the top 5 binary digits are the exponent and the low 11
        ' are the mantissa. Both go through Sbin2Sng, and the current is mantissa times 2 to the
        ' exponent: 40 and -2 give 10.
        TempString = Byte2Bin(DataBytes(1)) + Byte2Bin(DataBytes(0))
        Mantissa = TempString.Substring(5)
        Exponent = TempString.Substring(0, 5)
        IoutPeakA = CSng(Sbin2Sng(Mantissa) * 2 ^ Sbin2Sng(Exponent))

        'Read Iout Peak for loop B
        i2cAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2)
        ' Same peak-current read as above, using page 1 at loop B's address.
        DataBytes = pmbPageReadWord(i2cAddress, 1, &HF8)
        TempString = Byte2Bin(DataBytes(1)) + Byte2Bin(DataBytes(0))
        Mantissa = TempString.Substring(5)
        Exponent = TempString.Substring(0, 5)
        IoutPeakB = CSng(Sbin2Sng(Mantissa) * 2 ^ Sbin2Sng(Exponent))

        ' Only the SVID read adds to NoResponse, so the PMBus reads above never block the row.
        If chkReadSvidIout.Checked Then NoResponse += SvidGetReg(0, "19")

        If NoResponse = 0 Then
            WriteDataLogger()
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf NoResponse = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If
        tssMessage.BackColor = Color.White
    End Sub


    'Write data logger
    Private Sub WriteDataLogger()

        Dim LogDataString As String
        Dim SviData1, SviData2 As String
        Dim tempInt As Integer

        ' Columns follow the header order, and Vin is taken from loop A only.
        LogDataString = Format(Device(SelectedDeviceIndex).LoopNumber(0).Vin, "#0.0")
        LogDataString += "," + Format(Device(SelectedDeviceIndex).LoopNumber(0).Vout, "0.000")
        LogDataString += "," + Format(Device(SelectedDeviceIndex).LoopNumber(0).Iout, "##0.00")
        LogDataString += "," + Format(Device(SelectedDeviceIndex).LoopNumber(1).Vout, "0.000")
        LogDataString += "," + Format(Device(SelectedDeviceIndex).LoopNumber(1).Iout, "##0.00")


        If chkReadSvidIout.Checked Then
            'Convert SVID Iout data to integer
            SviData1 = Int2Bin(FpgaRxData(0), 8).Substring(2, 6)
            SviData2 = Int2Bin(FpgaRxData(1), 8).Substring(0, 2)
            tempInt = Bin2Int(SviData1 + SviData2, False)
            LogDataString += "," + tempInt.ToString
            LogDataString += "," + IoutPeakA.ToString
            LogDataString += "," + IoutPeakB.ToString
        End If
        oLogger.WriteLine(LogDataString)

    End Sub
    Private Sub EvsanorDataLogger_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The SVID option is shown only at this user level.
        If Board.UserLevel = "ICDESIGN" Then chkReadSvidIout.Visible = True
    End Sub

    'Read SVI register
    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim TempString As String
        Dim svidParity As String
        Dim TxTemp As String

        ' The result is the sum of the FPGA call return codes; the caller treats 0 as success and
        ' -1 as a USB fault.
        SvidGetReg = 0
        TempString = Int2Bin(svidAddress, 4)
        TxTemp = Hex2Bin(svidRegister, -1)
        svidParity = CalcParity(TempString + "00111" + TxTemp)
        ' Packs 24 bits across three bytes, most significant in index 2: "010", four address bits
        ' and one fixed bit, then four fixed bits and the high register nibble, then the low
        ' nibble, parity and "011".
        FpgaTxFrame(0, 2) = Bin2Int("010" + TempString + "00111".Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int("00111".Substring(1, 4) + TxTemp.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(TxTemp.Substring(4, 4) + svidParity + "011", False)
        FpgaTxFrame(0, 3) = &H4
        FpgaTxFrame(0, 4) = &H0
        FpgaTxFrame(0, 5) = &H0
        FpgaTxFrame(0, 8) = &H1 'default SVID 

        'Start SVID Com
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = &H9C

        SvidGetReg += WriteFpgaFrame(1)

        Threading.Thread.Sleep(5)
        SvidGetReg += WriteFpgaReg(&HE, 0)

        Threading.Thread.Sleep(5)
        ' This call's return value is not added to the status.
        WriteFpgaReg(&HF, 0)
        SvidGetReg += WriteFpgaReg(&HA, 1)

        'Read FPGA status register and get ADC data
        Threading.Thread.Sleep(5)
        SvidGetReg += ReadFpgaRxData()

        ' The caller sets its own message from this result afterwards, which replaces this text.
        If SvidGetReg < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = System.Drawing.Color.Red
        End If

        tssMessage.BackColor = System.Drawing.Color.White

    End Function

    ''' <summary>
    ''' Returns "1" when the count of "1" characters is odd, for example "1011" gives "1"; an empty
    ''' string gives "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim strLength As Integer
        Dim i, bit1sum As Integer
        strLength = binString.Length
        bit1sum = 0
        For i = 0 To strLength - 1
            If binString.Substring(i, 1) = "1" Then bit1sum += 1
        Next
        If bit1sum Mod 2 = 1 Then Return "1" Else Return "0"
    End Function
End Class
