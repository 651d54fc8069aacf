Imports System.IO.Ports
Imports BelbeTia.GlobalVariables
Imports System.Threading

Partial Public Class SvidRegMapControls
    Inherits System.Windows.Forms.Form

    '************************   Proof Reread SVID Register   ****************************
    '**************************************************************************************
    Private Sub btnSvidRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvidRead.Click
        Dim FpgaStatus As Integer = 0, Data1 As String = ""
        ' Data is padded to two digits, so "A" becomes "0A". This is the form stored in the buffer
        ' and compared in Read All.
        txtByteData.Text = txtByteData.Text.ToUpper.PadLeft(2, "0")
        ' The address is padded to four digits because the frame builders take Substring(2, 2),
        ' the low byte. For example, "3A" becomes "003A" and "3A" is sent. Text shorter than four
        ' characters would throw there.
        txtByteAddress.Text = txtByteAddress.Text.ToUpper.PadLeft(4, "0")
        ' The orange back color of the status strip is the busy flag. While it is set, another
        ' click leaves at once without touching the bus, and it is cleared again at the end of
        ' this handler.
        If MainForm.tssMessage.BackColor = Color.Orange Then Exit Sub
        MainForm.tssMessage.BackColor = Color.Orange

        If UsbOk = True Then ' Check USB connection before attempting to communicate with USB SVID Board

            ' Index 0 or 1 uses the 8-bit routine. Any other index, including -1 when nothing is
            ' selected, goes to the 16-bit routine.
            If cboDeviceFamily.SelectedIndex = 0 Or cboDeviceFamily.SelectedIndex = 1 Then
                FpgaStatus = SvidReadReg8(txtByteAddress.Text)
                If FpgaStatus = 0 Then
                    Data1 = Int2Bin(FpgaRxData(4), 8)
                    ' This takes the low six bits of FpgaRxData(4) and the top two bits of
                    ' FpgaRxData(5) as one byte. For example, &H2B (00101011) and &H80 (10000000)
                    ' give "101011" & "10" = 10101110, or AE.
                    Data1 = Data1.Substring(2, 6) & Int2Bin(FpgaRxData(5), 8).Substring(0, 2)
                    txtByteData.Text = Bin2Hex(Data1)
                    'sascontrols regmap was updated with the supplied regaddress value
                    Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) = txtByteData.Text
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                Else
                    MainForm.tssMessage.Text = "Check USB"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
            Else
                FpgaStatus = SvidReadReg16(txtByteAddress.Text)
                If FpgaStatus = 0 Then
                    Data1 = Int2Bin(FpgaRxData(8), 8)
                    ' The 16-bit path reads the reply from FpgaRxData(8) and (9) instead of (4)
                    ' and (5), using the same six-plus-two bit split.
                    Data1 = Data1.Substring(2, 6) & Int2Bin(FpgaRxData(9), 8).Substring(0, 2)
                    txtByteData.Text = Bin2Hex(Data1)
                    'sascontrols regmap was updated with the supplied regaddress value
                    Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) = txtByteData.Text
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                Else
                    MainForm.tssMessage.Text = "Check USB"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
            End If
            If FpgaStatus = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            Else
                MainForm.tssMessage.Text = "Check USB"
                MainForm.tssMessage.ForeColor = Color.Red

            End If
        Else
            MsgBox("SVID OpenPower board is required")
        End If
        MainForm.tssMessage.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Like a read, a successful write updates Device(SelectedDeviceIndex).Buffer, so a later full
    ''' read compares against the written value.
    ''' </summary>
    Private Sub btnSvidWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvidWrite.Click
        Dim FpgaStatus As Integer = 0
        txtByteData.Text = txtByteData.Text.ToUpper.PadLeft(2, "0")
        txtByteAddress.Text = txtByteAddress.Text.ToUpper.PadLeft(4, "0")
        If MainForm.tssMessage.BackColor = Color.Orange Then Exit Sub
        MainForm.tssMessage.BackColor = Color.Orange
        If UsbOk = True Then ' Check USB connection before attempting to communicate with USB SVID Board

            If cboDeviceFamily.SelectedIndex = 0 Or cboDeviceFamily.SelectedIndex = 1 Then
                FpgaStatus = SvidWriteReg8(txtByteAddress.Text, txtByteData.Text)
                If FpgaStatus = 0 Then
                    If TotalDevice > 0 Then Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) = txtByteData.Text
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                Else
                    MainForm.tssMessage.Text = "Check USB"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
            Else
                FpgaStatus = SvidWriteReg16(txtByteAddress.Text, txtByteData.Text)
                If FpgaStatus = 0 Then
                    If TotalDevice > 0 Then Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) = txtByteData.Text
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                Else
                    MainForm.tssMessage.Text = "Check USB"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
            End If
        Else
            MsgBox("SVID OpenPower board is required")
        End If
        MainForm.tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnReadAllRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAllRegister.Click
        Dim ReadStatus As Integer = -2, Data1 As String = ""
        Dim filePath As String = FileIO.SpecialDirectories.Desktop & "\Mismatched_Registers.txt"
        ' The writer is created before the Try block and overwrites any earlier file of the same
        ' name.
        Dim file As New System.IO.StreamWriter(filePath)
        Try
            ' This uses the 8-bit read for addresses 0 to &HFF when an 8-bit family is selected,
            ' and the 16-bit read for addresses 0 to &HFFF otherwise. Each access sleeps 15 ms, so
            ' on the 16-bit path the sleeps alone hold the form for about 4096 x 15 = 61.4 s.
            Dim is8Bit As Boolean = cboDeviceFamily.SelectedIndex = 0 Or cboDeviceFamily.SelectedIndex = 1
            For i As Integer = 0 To If(is8Bit, 255, 4095)
                ' If the busy flag is already set, this address is skipped rather than retried, so
                ' it is neither read nor logged.
                If MainForm.tssMessage.BackColor = Color.Orange Then Continue For
                MainForm.tssMessage.BackColor = Color.Orange
                If UsbOk = True Then ' Check USB connection before attempting to communicate with USB SVID Board

                    If is8Bit Then
                        ReadStatus = SvidReadReg8(Bin2Hex(Int2Bin(i, 16)).ToString.PadLeft(4, "0"))
                    Else
                        ReadStatus = SvidReadReg16(Bin2Hex(Int2Bin(i, 16)).ToString.PadLeft(4, "0"))
                    End If
                    If ReadStatus = 0 Then
                        If is8Bit Then
                            Data1 = Int2Bin(FpgaRxData(4), 8)
                            Data1 = Data1.Substring(2, 6) & Int2Bin(FpgaRxData(5), 8).Substring(0, 2)
                        Else
                            Data1 = Int2Bin(FpgaRxData(8), 8)
                            Data1 = Data1.Substring(2, 6) & Int2Bin(FpgaRxData(9), 8).Substring(0, 2)
                        End If
                        txtByteData.Text = Bin2Hex(Data1)
                        txtByteAddress.Text = Bin2Hex(Int2Bin(i, 16)).ToString.PadLeft(4, "0")

                        ' This compares text, not numbers. Buffer entries must be in the same form
                        ' that Bin2Hex produces, or equal values are logged as mismatches. A line
                        ' is written only for a mismatch, so an empty file means no mismatches
                        ' were found.
                        If txtByteData.Text <> Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) Then : file.WriteLine("Register " & Hex(i).PadLeft(4, "0") & " value did not match! Expected: " & Device(SelectedDeviceIndex).Buffer(Hex2Int(txtByteAddress.Text)) & ". Received: " & txtByteData.Text) : End If

                        MainForm.tssMessage.Text = "Ready"
                        MainForm.tssMessage.ForeColor = Color.Black
                    Else
                        MainForm.tssMessage.Text = "Check USB"
                        MainForm.tssMessage.ForeColor = Color.Red
                    End If

                Else
                    ' Without the board this is shown once and the loop ends.
                    MsgBox("SVID OpenPower board is required")
                    MainForm.tssMessage.BackColor = Color.White
                    Exit For
                End If
                MainForm.tssMessage.BackColor = Color.White
            Next
            file.Close()
        Catch ex As Exception
            MainForm.tssMessage.BackColor = Color.White
            ' An exception ends the loop at the current address, and later registers are not
            ' checked. Lines already written are kept when the file is closed below.
            MainForm.tssMessage.Text = "Failure while reading SVID Registers"
            file.Close()
        End Try
    End Sub

    Private Sub btnWriteAllRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteAllRegister.Click

    End Sub

    Private Sub SVIDReadAllReg8()

    End Sub
    ''' <summary>
    ''' This builds three 24-bit frames: fixed data 00001111 to destination 00101, the low byte of
    ''' regAddress to 00110, then 00001101 to 00111. The returned value is the sum of all step
    ''' statuses, and callers treat 0 as success.
    ''' </summary>
    Private Function SvidReadReg8(regAddress As String) As Integer
        ' The first frame byte is "010", four address digits and one destination digit. It is
        ' exactly eight bits only if devAddress has four digits, that is an address from 0 to 15.
        Dim devAddress As String = Int2Bin(CInt(nudSvidAddress.Value), 4), DstRegAddress As String = "00101", RegData As String = "00001111"
        ' Parity covers the 4 address, 5 destination and 8 data bits, 17 in all. It does not cover
        ' the "010" prefix or the stop bits.
        Dim parity As String = CalcSvidParity(devAddress & DstRegAddress & RegData)

        ' The bytes are stored in reverse order. Index 2 holds the first byte sent and index 0 the
        ' last.
        FpgaTxFrame(0, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        FpgaTxFrame(0, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & RegData.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(RegData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(0, 3) = 3
        FpgaTxFrame(0, 4) = 0
        FpgaTxFrame(0, 5) = 0
        FpgaTxFrame(0, 8) = 2
        FpgaTxFrame(0, 7) = 1
        FpgaTxFrame(0, 6) = &H9D


        'bit[3..7] of the serial2 Configuration register [0x0E] sets the SerialNumberTX_X_Length to T = N+2
        DstRegAddress = "00110"
        ' The frame layout needs RegData to be eight binary digits, because Substring(4, 4) is
        ' taken from it below.
        RegData = Hex2Bin(regAddress.Substring(2, 2).ToUpper, -1)
        parity = CalcSvidParity(devAddress & DstRegAddress & RegData)
        '1st Byte ( form MSB to LSB)
        ' b[0:2]=9-11
        ' b[3:6]=Device address
        ' b[7:11]=Destination Register Address
        FpgaTxFrame(1, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        ' 2nd Byte
        ' b[12:15]= Data Bits Reg Addr
        ' b[16:19]= Data bits register data
        FpgaTxFrame(1, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & RegData.Substring(0, 4), False)
        ' 3rd Byte
        ' b[20:23] = Data bits for register data
        ' b[24] Parity 
        ' b[25:27] stopbits
        FpgaTxFrame(1, 0) = Bin2Int(RegData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(1, 3) = 3
        FpgaTxFrame(1, 4) = 0
        FpgaTxFrame(1, 5) = 0
        FpgaTxFrame(1, 8) = 2
        FpgaTxFrame(1, 7) = 1
        FpgaTxFrame(1, 6) = &H9D


        'bit[3..7] of the serial2 Configuration register [0x0E] sets the SerialNumberTX_X_Length to T = N+2
        DstRegAddress = "00111"
        RegData = "00001101"
        parity = CalcSvidParity(devAddress & DstRegAddress & RegData)
        '1st Byte ( form MSB to LSB)
        ' b[0:2]=9-11
        ' b[3:6]=Device address
        ' b[7:11]=Destination Register Address
        FpgaTxFrame(2, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        ' 2nd Byte
        ' b[12:15]= Data Bits Reg Addr
        ' b[16:19]= Data bits register data
        FpgaTxFrame(2, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & RegData.Substring(0, 4), False)
        ' 3rd Byte
        ' b[20:23] = Data bits for register data
        ' b[24] Parity 
        ' b[25:27] stopbits
        FpgaTxFrame(2, 0) = Bin2Int(RegData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(2, 3) = 3
        FpgaTxFrame(2, 4) = 0
        FpgaTxFrame(2, 5) = 0
        FpgaTxFrame(2, 8) = 2
        FpgaTxFrame(2, 7) = 1
        FpgaTxFrame(2, 6) = &H9D

        ' Writes all three frames of Tx data to the FPGA
        Dim statusOk As Integer = WriteFpgaFrame(3)
        Thread.Sleep(5)

        ' With every write to the SVID BUS it is a good idea to tell the FPGA to reset the RxData register.
        statusOk = WriteFpgaReg(14, 2) + statusOk
        Thread.Sleep(5)

        'The following WriteFpgaReg function shifts the 3 frames of data out on the Serial BUS.  Each frame can have up to 40 bits
        'of data which will all be sent out in a row, starting with frame 0, through frame 2.
        'A 20 bit idle period will be left between frames.
        statusOk = WriteFpgaReg(10, &H1) + statusOk
        Thread.Sleep(5)

        ' This fills FpgaRxData, which the caller decodes after a status of 0.
        statusOk = ReadFpgaRxData() + statusOk
        Return statusOk
    End Function

    ''' <summary>
    ''' This builds four frames: 00001111 to 00101, the low address byte to 00110, 00001110 to
    ''' 00101, then the data byte to 00110.
    ''' </summary>
    Private Function SvidWriteReg8(regAddress As String, regData As String) As Integer
        Dim devAddress As String = Int2Bin(CInt(nudSvidAddress.Value), 4), DstRegAddress As String = "00101", FrameData As String = "00001111"
        Dim parity As String = CalcSvidParity(devAddress & DstRegAddress & FrameData)
        FpgaTxFrame(0, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        FpgaTxFrame(0, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & FrameData.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(FrameData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(0, 3) = 4
        FpgaTxFrame(0, 4) = 0
        FpgaTxFrame(0, 5) = 0
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = 0
        FpgaTxFrame(0, 6) = &H9C

        'bit[3..7] of the serial2 Configuration register [0x0E] sets the SerialNumberTX_X_Length to T = N+2
        DstRegAddress = "00110"
        FrameData = Hex2Bin(regAddress.Substring(2, 2).ToUpper, -1)
        parity = CalcSvidParity(devAddress & DstRegAddress & FrameData)
        '1st Byte ( form MSB to LSB)
        ' b[0:2]=9-11
        ' b[3:6]=Device address
        ' b[7:11]=Destination Register Address
        FpgaTxFrame(1, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        ' 2nd Byte
        ' b[12:15]= Data Bits Reg Addr
        ' b[16:19]= Data bits register data
        FpgaTxFrame(1, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & FrameData.Substring(0, 4), False)
        ' 3rd Byte
        ' b[20:23] = Data bits for register data
        ' b[24] Parity 
        ' b[25:27] stopbits
        FpgaTxFrame(1, 0) = Bin2Int(FrameData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(1, 3) = 4
        FpgaTxFrame(1, 4) = 0
        FpgaTxFrame(1, 5) = 0
        FpgaTxFrame(1, 8) = 1
        FpgaTxFrame(1, 7) = 0
        FpgaTxFrame(1, 6) = &H9C


        'bit[3..7] of the serial2 Configuration register [0x0E] sets the SerialNumberTX_X_Length to T = N+2
        DstRegAddress = "00101"
        FrameData = "00001110"
        parity = CalcSvidParity(devAddress & DstRegAddress & FrameData)
        '1st Byte ( form MSB to LSB)
        ' b[0:2]=9-11
        ' b[3:6]=Device address
        ' b[7:11]=Destination Register Address
        FpgaTxFrame(2, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        ' 2nd Byte
        ' b[12:15]= Data Bits Reg Addr
        ' b[16:19]= Data bits register data
        FpgaTxFrame(2, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & FrameData.Substring(0, 4), False)
        ' 3rd Byte
        ' b[20:23] = Data bits for register data
        ' b[24] Parity 
        ' b[25:27] stopbits
        FpgaTxFrame(2, 0) = Bin2Int(FrameData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(2, 3) = 4
        FpgaTxFrame(2, 4) = 0
        FpgaTxFrame(2, 5) = 0
        FpgaTxFrame(2, 8) = 1
        FpgaTxFrame(2, 7) = 0
        FpgaTxFrame(2, 6) = &H9C

        'bit[3..7] of the serial2 Configuration register [0x0E] sets the SerialNumberTX_X_Length to T = N+2
        DstRegAddress = "00110"
        ' The caller pads regData to two hex digits, so "A" arrives as "0A" and gives eight bits
        ' here.
        FrameData = Hex2Bin(regData.ToUpper, -1)
        parity = CalcSvidParity(devAddress & DstRegAddress & FrameData)
        '1st Byte ( form MSB to LSB)
        ' b[0:2]=9-11
        ' b[3:6]=Device address
        ' b[7:11]=Destination Register Address
        FpgaTxFrame(3, 2) = Bin2Int("010" + devAddress + DstRegAddress.Substring(0, 1), False) 'Set stopbit low
        ' 2nd Byte
        ' b[12:15]= Data Bits Reg Addr
        ' b[16:19]= Data bits register data
        FpgaTxFrame(3, 1) = Bin2Int(DstRegAddress.Substring(1, 4) & FrameData.Substring(0, 4), False)
        ' 3rd Byte
        ' b[20:23] = Data bits for register data
        ' b[24] Parity 
        ' b[25:27] stopbits
        FpgaTxFrame(3, 0) = Bin2Int(FrameData.Substring(4, 4) & parity & "011", False)
        FpgaTxFrame(3, 3) = 4
        FpgaTxFrame(3, 4) = 0
        FpgaTxFrame(3, 5) = 0
        FpgaTxFrame(3, 8) = 1
        FpgaTxFrame(3, 7) = 0
        FpgaTxFrame(3, 6) = &H9C

        ' Writes all four frames of Tx data to the FPGA
        Dim statusOk As Integer = WriteFpgaFrame(4)
        Thread.Sleep(5)

        ' With every write to the SVID BUS it is a good idea to tell the FPGA to reset the RxData register.
        statusOk = WriteFpgaReg(14, 3) + statusOk
        Thread.Sleep(5)

        'The following WriteFpgaReg function shifts the 4 frames of data out on the Serial BUS.  Each frame can have up to 40 bits
        'of data which will all be sent out in a row, starting with frame 0, through frame 3.
        'A 20 bit idle period will be left between frames.
        statusOk = WriteFpgaReg(10, &H1) + statusOk
        Thread.Sleep(5)

        statusOk = ReadFpgaRxData() + statusOk
        Return statusOk
    End Function

End Class
