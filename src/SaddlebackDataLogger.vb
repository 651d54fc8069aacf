''' <summary>
''' Records a CSV log of the selected device's input voltage and each loop's output current and
''' temperature, optionally adding an SVID register value and two peak output currents. The
''' start/stop button opens the file, writes the header and uses its own back colour as the
''' idle/running flag. Each TimerLogger tick counts the H:M:S spinners down and, every
''' nudLogInterval ticks, calls UpdateDataLogger. That method reads both peak currents over PMBus,
''' optionally queries SVID through the FPGA via SvidGetReg, and on success has WriteDataLogger
''' append one row. oLogger, LogCounter and the IoutPeak fields are shared across these calls, and
''' the file closes when the countdown reaches zero or Stop is pressed.
''' </summary>
Public Class SaddlebackDataLogger
    Private DataLoggingGo As Boolean = False
    Private oLogger As System.IO.StreamWriter
    ''' <summary>
    ''' Counts timer ticks since the last written row and is reset to zero whenever a row is due or
    ''' a new log starts.
    ''' </summary>
    Private LogCounter As Integer
    Private IoutPeakA As Single
    Private IoutPeakB As Single
    ''' <summary>
    ''' Kept for the life of the form, so each new save dialog opens in the folder of the previous
    ''' log.
    ''' </summary>
    Private LastLogDirectory As String = ""


    Private Sub btnDataLog_Click(sender As Object, e As EventArgs) Handles btnDataLog.Click
        Dim strFn As String
        Dim i, j As Integer

        Dim sdlgFileSave As SaveFileDialog = New SaveFileDialog

        ' YellowGreen marks the idle state; any other colour is treated as running, so this branch
        ' either starts a new log or stops the current one.
        If btnDataLog.BackColor = Color.YellowGreen Then

            With sdlgFileSave
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With


            If sdlgFileSave.ShowDialog = DialogResult.OK Then
                LogCounter = 0
                oLogger = New System.IO.StreamWriter(sdlgFileSave.FileName)

                strFn = "Vin,Iout A,Temp A,Iout B,Temp B"
                If chkReadSvidIout.Checked Then
                    strFn &= ",SVID Iin,Iout Peak A,Iout Peak B"
                End If
                oLogger.WriteLine(strFn)

                ' strip out the file name and save it as the data logging directory
                j = 1
                For i = 1 To sdlgFileSave.FileName.Length
                    If Mid(sdlgFileSave.FileName, i, 1) = "\" Then j = i
                Next
                LastLogDirectory = Mid(sdlgFileSave.FileName, 1, j - 1)
                sdlgFileSave.Dispose()
                sdlgFileSave = Nothing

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
            oLogger.Close()
        End If
     
    End Sub


    Private Sub TimerLogger_Tick(sender As Object, e As EventArgs) Handles TimerLogger.Tick
        ' The timer is stopped for the whole tick and restarted only on the countdown paths, so
        ' reaching 0:0:0 leaves it stopped.
        TimerLogger.Stop()
        If DataLoggingGo Then
            LogCounter += 1
            ' With an interval of 0 or 1 a row is due on every tick, because the test is >= rather
            ' than =.
            If LogCounter >= Convert.ToInt32(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If

        ' Borrows like a clock: at 0:01:00 the next tick gives 0:00:59, and at 1:00:00 it gives
        ' 0:59:59.
        If nudDataLogS.Value = 0 Then
            If nudDataLogM.Value = 0 Then
                If nudDataLogH.Value = 0 Then
                    btnDataLog.BackColor = Color.YellowGreen
                    btnDataLog.Text = "Start"
                    DataLoggingGo = False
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
        Dim iData As Integer
        Dim address As Byte
        Dim pmDataIin(2) As Byte

        ' Nothing is read or written, and the status text is left as it was, unless i2cOK equals
        ' 2.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then ' if PMBus communication works then continue reading all data
            tssMessage.Text = "Reading data..."

            'Read Iout PK A
            address = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
            pmDataIin = pmbPageReadWord(address, 0, &HF8)
            Dim intOut, intIn As String
            ' The high byte's bits come first; the first five characters are taken as the exponent
            ' and the rest as the mantissa, so a mantissa of 100 with an exponent of -2 gives 100
            ' × 2^-2 = 25.
            Dim binWord As String = Byte2Bin(pmDataIin(1)) + Byte2Bin(pmDataIin(0))
            intIn = binWord.Substring(5)
            intOut = binWord.Substring(0, 5)
            IoutPeakA = Sbin2Sng(intIn) * 2 ^ Sbin2Sng(intOut)

            'Read Iout PK B
            address = Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2
            pmDataIin = pmbPageReadWord(address, 1, &HF8)
            binWord = Byte2Bin(pmDataIin(1)) + Byte2Bin(pmDataIin(0))
            intIn = binWord.Substring(5)
            intOut = binWord.Substring(0, 5)
            IoutPeakB = Sbin2Sng(intIn) * 2 ^ Sbin2Sng(intOut)

            If chkReadSvidIout.Checked Then
                ' The SVID status sum is the only value that can make iData nonzero; the PMBus
                ' reads above do not change it.
                iData += SvidGetReg(0, "19")
            End If

            ' A row is written only when every step reported 0; -1 points at the USB link and any
            ' other value at the device side.
            If iData = 0 Then
                WriteDataLogger()
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf iData = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If


            tssMessage.BackColor = Color.White

        End If
    End Sub

    Private Sub WriteDataLogger()
        ' These voltage, current and temperature values come from what is already stored in
        ' Device(SelectedDeviceIndex); only the two peak currents are refreshed in
        ' UpdateDataLogger.
        Dim strVin As String = Format(Device(SelectedDeviceIndex).LoopNumber(0)(INDX_Vin), "#0.0")
        Dim strIoutA As String = Format(Device(SelectedDeviceIndex).LoopNumber(0)(INDX_Iout), "0.000")
        Dim strTempA As String = Format(Device(SelectedDeviceIndex).LoopNumber(0)(INDX_Temp), "##0.00")
        Dim strIoutB As String = Format(Device(SelectedDeviceIndex).LoopNumber(1)(INDX_Iout), "0.000")
        Dim strTempB As String = Format(Device(SelectedDeviceIndex).LoopNumber(1)(INDX_Temp), "##0.00")
        Dim strData As String = strVin & "," & strIoutA & "," & strTempA & "," & strIoutB & "," & strTempB
        Dim s As String
        Dim iTmp As Integer

        If chkReadSvidIout.Checked Then
            ' The SVID value takes the low six bits of the first received byte followed by the top
            ' two bits of the second: bytes 00101101 and 11000000 give 10110111.
            s = (Int2Bin(FpgaRxData(0), 8)).Substring(2, 6)
            iTmp = Bin2Int(s & (Int2Bin(FpgaRxData(1), 8)).Substring(0, 2), False)
            strData &= "," & iTmp.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If
       
        oLogger.WriteLine(strData)
        
    End Sub


    Private Sub SaddlebackDataLogger_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' For other user levels the checkbox's visibility is left unchanged.
        If Board.UserLevel = "ICDESIGN" Then
            chkReadSvidIout.Visible = True
        End If
    End Sub

    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim iData As Integer
        Dim StringPayload As String

        ' The request frame is packed into three bytes, high to low: "010", the 4-bit address and
        ' the first command bit; then four command bits and four register bits; then four register
        ' bits, the parity bit and "011".
        StringPayload = Int2Bin(svidAddress, 4) ' svidAddress is Int, binAddress is 4 bits string
        Dim binCommandCode As String = "00111"
        Dim hexRegisterAddress As String = svidRegister
        Dim binRegisterAddress As String = Hex2Bin(hexRegisterAddress, -1)
        ' Parity covers the address, command and register bits but not the "010" prefix or the
        ' trailing "011".
        Dim binParityBit As String = CalcParity(StringPayload & binCommandCode & binRegisterAddress)

        FpgaTxFrame(0, 2) = Bin2Int("010" & StringPayload & binCommandCode.Substring(0, 1), False) 'SVID HDR 01 and Address 4 bit and Command Code first bit
        FpgaTxFrame(0, 1) = Bin2Int(binCommandCode.Substring(1, 4) & binRegisterAddress.Substring(0, 4), False) 'Command Code last 4 bit, and register address first 4 bit
        FpgaTxFrame(0, 0) = Bin2Int(binRegisterAddress.Substring(4, 4) & binParityBit & "011", False) ' register address last 4 bit, parity bit, 011 for no ack and svid off time
        FpgaTxFrame(0, 3) = 4
        FpgaTxFrame(0, 4) = 0 'Ack length LSB
        FpgaTxFrame(0, 5) = 0 'Ack length MSB
        FpgaTxFrame(0, 8) = 1   '# of stop bits, Currently transmitting 1 data bit
        FpgaTxFrame(0, 7) = 0   ' # of start bits
        FpgaTxFrame(0, 6) = &H9C '1001 1100, LSB to MSB transmits clock, D, clock, D
        ' Status codes from each FPGA step are summed, so any nonzero code in any step makes the
        ' whole result nonzero.
        iData = WriteFpgaFrame(1)

        System.Threading.Thread.Sleep(5)

        iData += WriteFpgaReg(&HE, 0) 'Clear the shift registers and stop the clock
        System.Threading.Thread.Sleep(5)

        WriteFpgaReg(&HF, 0)

        'To write 1st byte of the Fpga Tx Frame to address 0x0A and execute a 3 byte data transmission
        iData += WriteFpgaReg(&HA, 1)

        System.Threading.Thread.Sleep(5)
        iData += ReadFpgaRxData() ' to read 0x00-0x07. Doesn't have to be just 0x00-0x07. Up to FPGA max. 

        ' Only sums below -1 show the USB message here; the caller still decides the final message
        ' from the returned sum.
        If iData < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If

        tssMessage.BackColor = Color.White

        Return iData 'iData = 0 means SVID data is correct
    End Function
    ''' <summary>
    ''' Returns "1" when the string holds an odd number of 1 characters, so the ones plus the parity
    ''' bit total an even count, e.g. "10110" gives "1" and "1001" gives "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim I As Integer
        Dim AccData As Integer
        Dim StringLen As Integer
        StringLen = binString.Length
        AccData = 0
        For I = 0 To (StringLen - 1)
            If binString.Substring(I, 1) = "1" Then
                AccData = AccData + 1
            End If
        Next

        If (AccData Mod 2) = 1 Then
            Return ("1")
        Else
            Return ("0")
        End If

    End Function
End Class
