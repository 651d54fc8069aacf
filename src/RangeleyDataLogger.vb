''' <summary>
''' Records periodic snapshots of a device's two-loop voltage and current readings into a CSV file
''' for a countdown set in hour, minute and second spinners. The start/stop button opens the file
''' and writes the header. A timer then ticks down the spinners and calls UpdateDataLogger every
''' nudLogInterval ticks. UpdateDataLogger reads the peak currents, optionally queries the SVID bus,
''' and hands off to WriteDataLogger for the row. The writer, tick counter and peak currents are
''' shared fields, so the button must open the file before any tick writes to it.
''' </summary>
Public Class RangeleyDataLogger

    ''' <summary>
    ''' Gates whether ticks count toward rows; set true only after the file is open.
    ''' </summary>
    Dim DataLoggingGo As Boolean = False

    Dim oLogger As System.IO.StreamWriter  'text file path
    ''' <summary>
    ''' Ticks since the last row; reset to 0 at start and after each row.
    ''' </summary>
    Dim LogCounter As Integer    'logging time counter

    ''' <summary>
    ''' Filled by UpdateDataLogger and read by WriteDataLogger in the same snapshot.
    ''' </summary>
    Dim IoutPeakA, IoutPeakB As Single
    Dim LastLogDirectory As String = ""

    Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
        Dim SavePath As New SaveFileDialog
        Dim LastSlash As Integer
        ''This function must run first since it creates the output file for the data logger
        If btnDataLog.BackColor = Color.YellowGreen Then
            ' Button colour is the state flag: YellowGreen means idle, so this branch starts a
            ' run.
            With SavePath
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
                .InitialDirectory = LastLogDirectory
            End With

            If SavePath.ShowDialog() = DialogResult.OK Then

                LogCounter = 0

                oLogger = New System.IO.StreamWriter(SavePath.FileName)

                ' Column order must match the row built in WriteDataLogger; that method rereads
                ' the checkbox for each row, so rows match this header only while it keeps its
                ' value from start.
                Dim s As String = "Vin,Vout A,Iout A,Vout B,Iout B"
                If chkReadSvidIout.Checked Then s &= ",SVID Iin,Iout Peak A,Iout Peak B"

                oLogger.WriteLine(s)

                ' Finds the last backslash (Mid is 1-based), e.g. "C:\logs\run.csv" gives 8 and
                ' directory "C:\logs"; with no backslash it stays 1 and yields "".
                LastSlash = 1

                For j As Integer = 1 To SavePath.FileName.Length
                    If Mid(SavePath.FileName, j, 1) = "\" Then LastSlash = j
                Next
                LastLogDirectory = Mid(SavePath.FileName, 1, LastSlash - 1)
                SavePath.Dispose()
                SavePath = Nothing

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

    Private Sub TimerLogger_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
        ' Stopped while the tick is handled and restarted only where the countdown continues, so
        ' reaching zero leaves it stopped.
        TimerLogger.Stop()
        If DataLoggingGo = True Then
            LogCounter += 1
            ' With an interval of 5, rows are written on ticks 5, 10, 15 and so on.
            If LogCounter >= CInt(nudLogInterval.Value) Then
                LogCounter = 0
                UpdateDataLogger()
            End If

        End If
        ' Countdown with borrow, e.g. 1:00:00 becomes 0:59:59; at 0:00:00 logging ends and the
        ' file is closed.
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
        'This function takes a snapshot of real-time monitoring data and adds it to a separate file
        Dim ReadErr As Integer
        Dim RxData(2) As Byte
        Dim DeviceAddress As Byte


        ' Only reads when i2cOK is 2; otherwise the tick writes no row.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            tssMessage.Text = "Reading data..."
            ' Doubling shifts the PMBus address left one bit to form the 8-bit bus address.
            DeviceAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2)

            ' Low byte is RxData(0), so the high byte goes first to make a 16-bit bit string.
            RxData = pmbPageReadWord(DeviceAddress, 0, CByte(&HF8))  'Iout1
            Dim s1 As String = Byte2Bin(RxData(1)) & Byte2Bin(RxData(0))
            Dim s1e, s1m As String
            ' The top 5 bits are the exponent and the lower 11 the mantissa, combined as mantissa
            ' times 2^exponent, e.g. 00001 and 00000001010 give 10 × 2 = 20.
            s1e = s1.Substring(5)
            s1m = s1.Substring(0, 5)
            IoutPeakA = CSng(Sbin2Sng(s1e) * 2 ^ Sbin2Sng(s1m))

            DeviceAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress * 2)
            RxData = pmbPageReadWord(DeviceAddress, 1, CByte(&HF8))  'Iout2
            s1 = Byte2Bin(RxData(1)) & Byte2Bin(RxData(0))
            s1e = s1.Substring(5)
            s1m = s1.Substring(0, 5)
            IoutPeakB = CSng(Sbin2Sng(s1e) * 2 ^ Sbin2Sng(s1m))


            ' ReadErr starts at 0 and only the SVID read adds to it, so with the box unchecked
            ' every snapshot is written; -1 means a USB fault, other non-zero values a device
            ' fault.
            If chkReadSvidIout.Checked Then ReadErr += SvidGetReg(0, "19")
            If ReadErr = 0 Then
                WriteDataLogger()

                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            Else
                If ReadErr = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            End If
            tssMessage.BackColor = Color.White

            If ReadErr = 0 Then tssMessage.Text = "Ready"
        End If
    End Sub

    Private Sub WriteDataLogger()
        Dim xVin, xVoutA, xVoutB, xIoutA, xIoutB As String
        Dim SVIDAddr As String
        Dim SVIDPowInt As Integer
        ' Values come from stored OnState data rather than this read, e.g. Vin 12.04 is written as
        ' "12.0".
        xVin = Format(Device(SelectedDeviceIndex).LoopNumber(0).OnState.Vin, "#0.0")
        xVoutA = Format(Device(SelectedDeviceIndex).LoopNumber(0).OnState.Vout, "0.000")
        xIoutA = Format(Device(SelectedDeviceIndex).LoopNumber(0).OnState.Iout, "##0.00")
        xVoutB = Format(Device(SelectedDeviceIndex).LoopNumber(1).OnState.Vout, "0.000")
        xIoutB = Format(Device(SelectedDeviceIndex).LoopNumber(1).OnState.Iout, "##0.00")
        Dim xRow As String = xVin & "," & xVoutA & "," & xIoutA & "," & xVoutB & "," & xIoutB
        If chkReadSvidIout.Checked Then
            ' Joins bits 2–7 of the first reply byte with the top 2 bits of the second, e.g. 0x15
            ' and 0x80 give 01010110, which is 86.
            SVIDAddr = Int2Bin(FpgaRxData(0), 8).Substring(2, 6)
            SVIDPowInt = Bin2Int(SVIDAddr & Int2Bin(FpgaRxData(1), 8).Substring(0, 2))
            xRow &= "," & SVIDPowInt.ToString & "," & IoutPeakA.ToString & "," & IoutPeakB.ToString
        End If
        oLogger.WriteLine(xRow)
    End Sub

    Private Sub SaddlebackDataLogger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The SVID checkbox is made visible here only for this user level.
        If Board.UserLevel = "ICDESIGN" Then chkReadSvidIout.Visible = True
    End Sub

    ''' <summary>
    ''' Packs a 4-bit address, 5-bit command, 8-bit register and parity bit between "010" and "011"
    ''' markers into three bytes, starts the bus, then reads the reply into FpgaRxData; status codes
    ''' are summed and returned.
    ''' </summary>
    Private Function SvidGetReg(ByVal svidAddress As Integer, ByVal svidRegister As String) As Integer
        Dim i As Integer
        Dim xAddress, xCommand, xRegister, xParity As String
        xAddress = Int2Bin(svidAddress, 4)
        xCommand = "00111" 'Get Voltage Regulator Measurement
        xRegister = Hex2Bin(svidRegister, -1)
        xParity = CalcParity(xAddress & xCommand & xRegister)
        FpgaTxFrame(0, 2) = CByte(Bin2Int("010" & xAddress & xCommand.Substring(0, 1), False))
        FpgaTxFrame(0, 1) = CByte(Bin2Int(xCommand.Substring(1, 4) & xRegister.Substring(0, 4), False))
        FpgaTxFrame(0, 0) = CByte(Bin2Int(xRegister.Substring(4, 4) & xParity & "011", False))
        FpgaTxFrame(0, 3) = &H4
        FpgaTxFrame(0, 4) = &H0
        FpgaTxFrame(0, 5) = &H0
        FpgaTxFrame(0, 8) = &H1
        FpgaTxFrame(0, 7) = &H0
        FpgaTxFrame(0, 6) = &H9C    'disable parity bit testing
        i = WriteFpgaFrame(1) 'APPLY TX FRAME CHANGES
        Threading.Thread.Sleep(5)
        i += WriteFpgaReg(&HE, &H0)  'END OF DATA TX1
        Threading.Thread.Sleep(5)

        WriteFpgaReg(&HF, &H0)
        i += WriteFpgaReg(&HA, &H1) 'Start SVID bus
        Threading.Thread.Sleep(5)
        i += ReadFpgaRxData()
        If i < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If
        tssMessage.BackColor = Color.White
        Return i
    End Function

    ''' <summary>
    ''' Returns "1" when the count of '1' characters is odd, so data plus parity has an even count,
    ''' e.g. "1011" gives "1".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim n As Integer = binString.Length
        Dim c As Integer = 0
        For i As Integer = 0 To n - 1
            If binString.Substring(i, 1) = "1" Then c += 1
        Next
        If c Mod 2 = 1 Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

End Class
