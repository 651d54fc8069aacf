''' <summary>
''' A Windows form that logs readings from one selected device to a CSV file at a user-set interval,
''' until a countdown runs out or the user presses Stop. The log button's colour serves as the
''' on/off state: the click handler opens the file, writes the header and starts the timer. Each
''' timer tick counts down the hours/minutes/seconds controls and, every nudLogInterval ticks, calls
''' UpdateDataLogger. UpdateDataLogger reads the two peak currents and, if chkReadSvidIout is
''' ticked, an SVID register, then has WriteDataLogger append one row. The optional SVID columns
''' depend on the same checkbox in both header and rows.
''' </summary>
Public Class SaddlebackR1DataLogger

    ''' <summary>
    ''' Gates row writing in the tick handler; set only while a log file is open.
    ''' </summary>
    Private DataLoggingGo As Boolean = False
    Private oLogger As System.IO.StreamWriter
    ''' <summary>
    ''' Ticks since the last written row, reset to zero on start and after each row.
    ''' </summary>
    Private LogCounter As Integer
    ''' <summary>
    ''' Peak currents decoded by UpdateDataLogger and held here until WriteDataLogger writes them.
    ''' </summary>
    Private IoutPeakA As Single
    Private IoutPeakB As Single
    ''' <summary>
    ''' Folder of the previous log file, used as the dialog's starting folder on the next start.
    ''' </summary>
    Private LastLogDirectory As String = ""

#Region "Datalogger"

    Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click

        Dim LoggerDialog As New SaveFileDialog()
        Dim txtFilePath As String
        Dim txtDirectory As String
        Dim LoopCounter, LastBackslash As Integer
        Dim LogHeaderString As String

        ' YellowGreen means idle, so this branch starts logging; any other colour stops it and
        ' closes the file.
        If btnDataLog.BackColor = Color.YellowGreen Then
            ' Set logger filename & filter
            With LoggerDialog
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With
            ' Start logger
            If LoggerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                LogCounter = 0
                oLogger = New System.IO.StreamWriter(LoggerDialog.FileName)
                LogHeaderString = "Vin,Vout A,Iout A,Vout B,Iout B"
                If chkReadSvidIout.Checked Then
                    LogHeaderString &= ",SVID Iin,Iout Peak A,Iout Peak B"
                End If
                oLogger.WriteLine(LogHeaderString)

                'Determine lastbackslash index character
                txtFilePath = LoggerDialog.FileName
                ' Finds the last backslash by scanning the whole path, e.g. "C:\logs\run.csv"
                ' gives 8 and the folder "C:\logs". With no backslash it stays 1 and the folder
                ' becomes empty.
                LastBackslash = 1
                For LoopCounter = 1 To txtFilePath.Length
                    If Mid(txtFilePath, LoopCounter, 1) = "\" Then LastBackslash = LoopCounter
                Next LoopCounter

                txtDirectory = Mid(txtFilePath, 1, LastBackslash - 1)
                LastLogDirectory = txtDirectory

                LoggerDialog.Dispose()
                LoggerDialog = Nothing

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

    Private Sub TimerLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
        ' The timer is stopped on entry and restarted only if the countdown has not run out, so
        ' reaching zero leaves it stopped.
        TimerLogger.Stop()
        ' Data logger basic period of one second
        If DataLoggingGo Then
            LogCounter = LogCounter + 1
            ' With an interval of 5, a row is written on every fifth tick; an interval of 0 or 1
            ' writes on every tick.
            If LogCounter >= CInt(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If
        ' Countdown
        If nudDataLogS.Value = 0 Then
            ' Borrows like a clock: H=0, M=1, S=0 becomes M=0, S=59; all three at zero ends
            ' logging.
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
        Dim retVal As Int32
        Dim PMBusAddress As Byte
        Dim readBytes(2) As Byte
        Dim tmpString, tmpExp, tmpMant As String

        ' Only allow if OK to PMBus
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            tssMessage.Text = "Reading data..."

            ' New method, read Peak output currents
            PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2)
            ' The returned word is split with the high byte first: its first five bits are the
            ' exponent and the rest the mantissa, and the value is mantissa times two to that
            ' exponent, as in the PMBus linear format. Loop 0 uses page 0 and loop 1 page 1.
            readBytes = pmbPageReadWord(PMBusAddress, 0, &HF8)
            tmpString = Byte2Bin(readBytes(1)) & Byte2Bin(readBytes(0))
            tmpMant = tmpString.Substring(5)
            tmpExp = tmpString.Substring(0, 5)
            IoutPeakA = CSng(Sbin2Sng(tmpMant) * (2 ^ Sbin2Sng(tmpExp)))
            PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2)
            readBytes = pmbPageReadWord(PMBusAddress, 1, &HF8)
            tmpString = Byte2Bin(readBytes(1)) & Byte2Bin(readBytes(0))
            tmpMant = tmpString.Substring(5)
            tmpExp = tmpString.Substring(0, 5)
            IoutPeakB = CSng(Sbin2Sng(tmpMant) * (2 ^ Sbin2Sng(tmpExp)))
            If chkReadSvidIout.Checked Then
                ' retVal stays 0 unless the SVID read runs, so without the checkbox each reached
                ' call ends in a row being written.
                retVal += SvidGetReg(0, "19")
            End If

            If retVal = 0 Then
                WriteDataLogger()
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf retVal = -1 Then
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
        Dim strVin, strVoutA, strIoutA As String
        Dim strVoutB, strIoutB, strOut As String
        Dim BinString As String
        Dim intData As Int32
        strVin = Format(Device(SelectedDeviceIndex).LoopNumber(0)(0), "#0.0")
        strVoutA = Format(Device(SelectedDeviceIndex).LoopNumber(0)(2), "0.000")
        strIoutA = Format(Device(SelectedDeviceIndex).LoopNumber(0)(3), "##0.00")
        strVoutB = Format(Device(SelectedDeviceIndex).LoopNumber(1)(2), "0.000")
        strIoutB = Format(Device(SelectedDeviceIndex).LoopNumber(1)(3), "##0.00")
        strOut = strVin & "," & strVoutA & "," & strIoutA & "," & strVoutB & "," & strIoutB
        If chkReadSvidIout.Checked Then
            ' Builds one 8-bit value from characters 2 to 7 of byte 0's eight-character binary
            ' string followed by the first two characters of byte 1's, taken from the data that
            ' SvidGetReg read.
            BinString = Int2Bin(UsbCommandModule.FpgaRxData(0), 8).Substring(2, 6)
            intData = Bin2Int(BinString & Int2Bin(UsbCommandModule.FpgaRxData(1), 8).Substring(0, 2), False)
            strOut &= "," & intData.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If
        oLogger.WriteLine(strOut)
    End Sub
#End Region

    Private Sub SaddlebackR1DataLogger_Load(ByVal sender As Object, _
                                       ByVal e As EventArgs) Handles MyBase.Load
        ' Only the ICDESIGN user level can see the SVID checkbox, and so add the extra columns.
        If Board.UserLevel = "ICDESIGN" Then
            chkReadSvidIout.Visible = True
        End If
    End Sub

    Private Function SvidGetReg(ByVal svidAddress As Int32, ByVal svidRegister As String) As Int32
        Dim retVal As Int32

        Dim strAddress, strVerify, strCommand, strData As String
        strAddress = Int2Bin(svidAddress, 4)
        strVerify = "00111"
        strCommand = Hex2Bin(svidRegister, -1)
        ' The parity bit covers address, verify and command bits together, and is placed in the
        ' frame after the command bits.
        strData = CalcParity(strAddress & strVerify & strCommand)

        ' Generate a SVID Get Data frame Byte order is reversed => 0 is LSB
        FpgaTxFrame(0, 2) = CByte(Bin2Int("010" & strAddress & strVerify.Substring(0, 1), False))
        FpgaTxFrame(0, 1) = CByte(Bin2Int(strVerify.Substring(1, 4) & strCommand.Substring(0, 4), False))
        FpgaTxFrame(0, 0) = CByte(Bin2Int(strCommand.Substring(4, 4) & strData & "011", False))


        FpgaTxFrame(0, 3) = &H4
        FpgaTxFrame(0, 4) = 0
        FpgaTxFrame(0, 5) = 0
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = &H9C

        retVal = WriteFpgaFrame(1)

        ' The 5 ms pauses separate the frame write, the register writes and the read of the
        ' received data.
        System.Threading.Thread.Sleep(5)
        ' SVID Rx Byte Count
        retVal += WriteFpgaReg(14, 0)

        System.Threading.Thread.Sleep(5)
        ' New verify setting, but have to remember to reset it to 0 if read OK
        WriteFpgaReg(15, 0)
        retVal += WriteFpgaReg(10, 1)

        System.Threading.Thread.Sleep(5)
        retVal += ReadFpgaRxData()

        ' Only totals below -1 set the USB message here; a total of exactly -1 is reported by
        ' UpdateDataLogger.
        If retVal < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If
        ' One final update...
        tssMessage.BackColor = Color.White
        SvidGetReg = retVal

    End Function

    Private Function CalcParity(ByVal binString As String) As String
        Dim Length As Int32
        Dim counter, ones As Int32

        Length = binString.Length
        ones = 0
        ' Counts the "1" characters and returns "1" when the count is odd, so "1011" gives "1" and
        ' "1001" gives "0"; an empty string gives "0".
        For counter = 0 To Length - 1
            If binString.Substring(counter, 1) = "1" Then
                ones = ones + 1
            End If
        Next

        If ones Mod 2 = 1 Then
            CalcParity = "1"
        Else
            CalcParity = "0"
        End If

    End Function

End Class
