' Logs readings from an Evsanor device to a CSV file, one row every set number of timer ticks,
' until an hours/minutes/seconds countdown runs out. The start button opens the file and writes
' the header. After that the timer drives everything: each tick counts toward the logging
' interval, and when the count is reached UpdateDataLogger runs. It reads both loops' peak output
' current over PMBus, and optionally an SVID register through the FPGA, then calls WriteDataLogger
' to append the row. The StreamWriter is shared by the button, timer and writer, so it must be
' opened before the timer is started.
Imports System.IO

Public Class EvsanorR1DataLogger
    ''' <summary>
    ''' Set true only after the file is open, so the tick never writes to a writer that has not been
    ''' created.
    ''' </summary>
    Dim DataLoggingGo As Boolean = False
    Dim oLogger As StreamWriter
    ''' <summary>
    ''' Ticks since the last written row, reset to zero on each start and after each row.
    ''' </summary>
    Dim LogCounter As Integer
    ''' <summary>
    ''' Latest peak currents from UpdateDataLogger, written out by WriteDataLogger only when the
    ''' SVID checkbox is ticked.
    ''' </summary>
    Dim IoutPeakA As Single
    Dim IoutPeakB As Single
    ''' <summary>
    ''' Starts empty, so the first dialog opens at its default folder; later it holds the folder of
    ''' the last chosen file.
    ''' </summary>
    Dim LastLogDirectory As String = ""


    ''' <summary>
    ''' The button's colour is the logging state: YellowGreen means idle and starts a log, and any
    ''' other colour stops it.
    ''' </summary>
    Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
        ' Pick a file and open it. Create empty file if not yet existed
        Dim myFileName As String
        Dim mySlash As Integer
        Dim n As Integer
        Dim myOverWrite As DialogResult
        Dim myHeaderStr As String
        Dim SaveFileDialog1 As New SaveFileDialog

        'activate the data log button

        If btnDataLog.BackColor = Color.YellowGreen Then

            'attempt to open the file.
            With SaveFileDialog1
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With

            ' Launch the browse dialog
            myOverWrite = SaveFileDialog1.ShowDialog
            ' If the user presses cancel there is nothing more to do
            If myOverWrite = Windows.Forms.DialogResult.OK Then

                'start the logging
                LogCounter = 0 'reset counter
                ' A new StreamWriter on an existing path replaces the file, which is why the
                ' dialog asks before overwriting.
                oLogger = New StreamWriter(SaveFileDialog1.FileName)
                ' These columns must stay in the same order as the row built in WriteDataLogger.
                ' The checkbox is read again for every row, so changing it mid-log gives rows
                ' whose width differs from the header.
                myHeaderStr = "Vin,Vout A,Iout A,Vout B,Iout B"
                If chkReadSvidIout.Checked Then
                    myHeaderStr = myHeaderStr & ",SVID Iin,Iout Peak A,Iout Peak B"
                End If

                oLogger.WriteLine(myHeaderStr)

                'get the file path minus file name and set it as the initial directory
                'so next time use the browse dialog will starts from previously specified path
                'get "\" position from the right
                mySlash = 1
                ' Keeps the position of the last backslash. For "C:\logs\run.csv" that is 8, so
                ' the directory becomes "C:\logs"; with no backslash mySlash stays 1 and the
                ' directory is empty.
                For n = 1 To SaveFileDialog1.FileName.Length
                    If Mid(SaveFileDialog1.FileName, n, 1) = "\" Then
                        mySlash = n
                    End If
                Next
                LastLogDirectory = Mid(SaveFileDialog1.FileName, 1, mySlash - 1)
                SaveFileDialog1.Dispose()
                SaveFileDialog1 = Nothing

                ' Changing the colour makes the next click take the stop branch.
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
            ' Closing flushes the buffered rows to disk.
            oLogger.Close()
        End If

    End Sub

    ''' <summary>
    ''' The timer is stopped on entry and restarted only while time remains, so a slow PMBus read
    ''' cannot overlap the next tick.
    ''' </summary>
    Private Sub TimerLogger_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
        'PMbus command and parse data
        TimerLogger.Stop()
        If DataLoggingGo Then
            LogCounter = LogCounter + 1
            ' With an interval of 5, a row is written on every fifth tick; values of 0 or 1 log on
            ' every tick.
            If Not LogCounter < Convert.ToInt32(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If
        End If

        ' Counts down one second per tick, borrowing from minutes and then hours. At 0:0:0 the log
        ' ends and the timer is left stopped.
        If nudDataLogS.Value = 0 Then
            If nudDataLogM.Value = 0 Then
                If nudDataLogH.Value = 0 Then
                    btnDataLog.BackColor = Color.YellowGreen
                    btnDataLog.Text = "Start"
                    DataLoggingGo = False
                    oLogger.Close()
                Else
                    'reduce Hour by 1, reset M and S to 59
                    SetValue(nudDataLogH, nudDataLogH.Value - 1)
                    ' For example, 1:00:00 becomes 0:59:59 on the next tick.
                    SetValue(nudDataLogM, 59)
                    SetValue(nudDataLogS, 59)
                    'resume the timer
                    TimerLogger.Start()
                End If
            Else
                'reduce Minute by 1 and reset S to 59
                SetValue(nudDataLogM, nudDataLogM.Value - 1)
                SetValue(nudDataLogS, 59)
                'resume the timer
                TimerLogger.Start()
            End If
        Else
            SetValue(nudDataLogS, nudDataLogS.Value - 1)
            TimerLogger.Start()
        End If

    End Sub
    Private Sub UpdateDataLogger()
        Dim myDataBytes(2) As Byte
        Dim i2cAddress As Byte
        Dim myIn As Integer
        Dim myString As String
        Dim Parity As String
        Dim Payload As String

        '=========================
        'checking for the presence of the Evsanor
        '=========================
        If Device(SelectedDeviceIndex).i2cOK <> 2 Then
            ' Skips both the read and the row on this tick unless the device's i2cOK is 2.
            Exit Sub
        End If

        'set msg
        tssMessage.Text = "Reading data..."

        'i2C address of loop A
        i2cAddress = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2

        'get Iout peak of loop A
        myDataBytes = pmbPageReadWord(i2cAddress, 0, &HF8)
        ' Builds the 16-bit word, high byte first. The low 11 bits become the value and the top 5
        ' bits (held in Parity) become the power of two that scales it.
        myString = Byte2Bin(myDataBytes(1)) & Byte2Bin(myDataBytes(0))
        Payload = myString.Substring(5)
        Parity = myString.Substring(0, 5)
        IoutPeakA = Sbin2Sng(Payload) * 2 ^ Sbin2Sng(Parity)

        'i2C address of loop B
        i2cAddress = Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2

        'get Iout peak of loop B
        myDataBytes = pmbPageReadWord(i2cAddress, 1, &HF8)
        myString = Byte2Bin(myDataBytes(1)) & Byte2Bin(myDataBytes(0))
        Payload = myString.Substring(5)
        Parity = myString.Substring(0, 5)
        IoutPeakB = Sbin2Sng(Payload) * 2 ^ Sbin2Sng(Parity)

        ' Get Iin 
        If chkReadSvidIout.Checked Then
            ' myIn starts at 0, so with the checkbox cleared every successful read writes a row.
            myIn = myIn + SvidGetReg(0, "19")
        End If

        ' 0 means all FPGA steps succeeded and -1 means no USB link. Any other sum is treated as a
        ' lost device connection, and no row is written.
        If myIn = 0 Then
            'write data to data logger file
            WriteDataLogger()
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf myIn = -1 Then
            'not connected
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            'loss of connection with the device
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If

        tssMessage.BackColor = Color.White

    End Sub
    Private Sub WriteDataLogger()
        Dim Vin As String
        Dim ioutA As String
        Dim VoutA As String
        Dim ioutB As String
        Dim VoutB As String

        ' These values are read from the Device state already held in memory; this method does not
        ' refresh them.
        Vin = Format(Device(SelectedDeviceIndex).LoopNumber(0).VIN, "#0.0")
        VoutA = Format(Device(SelectedDeviceIndex).LoopNumber(0).Vout, "0.000")
        ioutA = Format(Device(SelectedDeviceIndex).LoopNumber(0).Iout, "##0.00")
        VoutB = Format(Device(SelectedDeviceIndex).LoopNumber(1).Vout, "0.000")
        ioutB = Format(Device(SelectedDeviceIndex).LoopNumber(1).Iout, "##0.00")

        Dim TempString As String = Vin & "," & VoutA & "," & ioutA & "," & VoutB & "," & ioutB & ""
        If chkReadSvidIout.Checked Then
            Dim tmpBin As String
            Dim tmpInt As Integer
            ' Relies on FpgaRxData left by ReadFpgaRxData in the same update. Characters 2–7 of
            ' byte 0 are joined with characters 0–1 of byte 1 to form the 8-bit SVID value.
            tmpBin = Int2Bin(FpgaRxData(0), 8).Substring(2, 6)
            tmpInt = Bin2Int(tmpBin & Int2Bin(FpgaRxData(1), 8).Substring(0, 2))
            TempString = TempString & "," & tmpInt.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If

        oLogger.WriteLine(TempString)
    End Sub

    ''' <summary>
    ''' The SVID checkbox is shown only for the ICDESIGN user level.
    ''' </summary>
    Private Sub EvsanorDataLogger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Board.UserLevel = "ICDESIGN" Then
            chkReadSvidIout.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a 24-bit SVID read frame into FpgaTxFrame, sends it, triggers the FPGA and reads the
    ''' reply. It returns the sum of the status codes, where 0 means every counted step succeeded.
    ''' </summary>
    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim rtnString As Integer
        Dim bitAddress As String
        Dim bitCommand As String
        Dim bitRegister As String
        Dim bitParity As String

        bitAddress = Int2Bin(svidAddress, 4)
        bitCommand = "00111"
        bitRegister = Hex2Bin(svidRegister, -1)
        ' Parity covers the 4 address bits, 5 command bits and 8 register bits. svidRegister must
        ' convert to at least 8 binary digits, or the Substring calls below throw.
        bitParity = CalcParity(bitAddress & bitCommand & bitRegister)

        ' The frame is packed into three bytes, most significant in slot 2: "010" plus address
        ' plus command bit 0, then command bits 1–4 plus register bits 0–3, then register bits 4–7
        ' plus parity plus "011".
        FpgaTxFrame(0, 2) = Bin2Int("010" & bitAddress & bitCommand.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(bitCommand.Substring(1, 4) & bitRegister.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(bitRegister.Substring(4, 4) & bitParity & "011", False)
        FpgaTxFrame(0, 3) = 4
        FpgaTxFrame(0, 4) = 0
        FpgaTxFrame(0, 5) = 0
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = 156

        ' The 5 ms sleeps give the FPGA time between writing the frame, setting registers and
        ' reading back the data.
        rtnString = WriteFpgaFrame(1)
        System.Threading.Thread.Sleep(5)
        rtnString = rtnString + WriteFpgaReg(14, 0)
        System.Threading.Thread.Sleep(5)
        WriteFpgaReg(15, 0)
        rtnString = rtnString + WriteFpgaReg(10, 1)
        'wait for 5 mS
        System.Threading.Thread.Sleep(5)
        rtnString = rtnString + ReadFpgaRxData()

        ' Codes add up, so two -1 failures give -2 and show the USB message here.
        If rtnString < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If

        tssMessage.BackColor = Color.White

        Return rtnString
    End Function
    ''' <summary>
    ''' Returns "1" when the string holds an odd number of 1s, so the bits plus parity always
    ''' contain an even count. For example, "1011" gives "1" and an empty string gives "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim L As Integer
        Dim Index As Integer
        Dim ParityCount As Integer

        L = binString.Length
        ParityCount = 0

        For Index = 0 To L - 1
            If binString.Substring(Index, 1) = "1" Then
                ParityCount = ParityCount + 1
            End If
        Next

        If ParityCount Mod 2 = 1 Then
            Return "1"
        End If

        Return "0"

    End Function

End Class
