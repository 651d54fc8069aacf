Imports Xunit

''' <summary>
''' The rules the shared core rests on, through the program's own code: a LINEAR11 value read from
''' the register image, a signed field written into a word register, the SMBus PEC the i2c debugger
''' puts on a write, and the CRC-32 check of a multi-image register-map file.
''' </summary>
Public Class CoreTests
    Implements IDisposable

    Private ReadOnly previousSettings As String = Environment.GetEnvironmentVariable("BELBETIA_ADAPTER")

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", previousSettings)
    End Sub

    Private Shared Function NewDevice(partNumber As String) As DeviceClass
        GlobalVariables.Device.Clear()
        GlobalVariables.Device.Add(New DeviceClass(partNumber))
        GlobalVariables.SelectedDeviceIndex = 0
        Return GlobalVariables.Device(0)
    End Function

    <Fact>
    Public Sub Linear11ValueOfAManhattanCommandIsReadFromTheImage()
        Dim dev = NewDevice("IR38064")
        UsbCommandModule.InitManhattanAddressDict()

        ' IOUT_OC_FAULT_LIMIT (&H46) is kept at register 68, high byte first.
        dev.LocalBuffer(68) = "D3" : dev.LocalBuffer(69) = "20"   ' exponent -6, mantissa 800
        Assert.Equal(12.5F, UtilityModule.DecodeLinear11Value(cmdIOUT_OC_FAULT_LIMIT))
        dev.LocalBuffer(68) = "D7" : dev.LocalBuffer(69) = "F0"   ' exponent -6, mantissa -16
        Assert.Equal(-0.25F, UtilityModule.DecodeLinear11Value(cmdIOUT_OC_FAULT_LIMIT))
    End Sub

    <Fact>
    Public Sub NegativeValueInASignedFieldKeepsTheOtherBitsOfTheWord()
        Dim dev = NewDevice("IR35221")
        Dim field = EvsanorRegisterList.Evsanor.PH1_CURRENT_OFFSET   ' 6 bits in the high byte of &H4C
        dev.Buffer(&H4C) = "FF" : dev.Buffer(&H4D) = "FF"

        UsbCommandModule.UpdateWordRegisterValue(0, field, -3)

        Assert.Equal("FD", dev.Buffer(&H4D))
        Assert.Equal("FF", dev.Buffer(&H4C))
        Assert.Equal(61, UsbCommandModule.GetWordRegisterValue(0, field))
    End Sub

    <Fact>
    Public Sub DebuggerPutsTheSmbusPecOnAWrite()
        Dim settings = IO.Path.Combine(IO.Path.GetTempPath(), "CoreTests.ini")
        IO.File.WriteAllText(settings, "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
                             "[chip]" & vbLf & "i2c = 0x5A" & vbLf & "pmbus = 0x5A" & vbLf & "product_id = 'j'" & vbLf)
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", settings)
        UsbCommandModule.InitializeUsbTimer()
        Dim until = Now.AddSeconds(10)
        While Not UsbCommandModule.UsbOk AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While

        Dim frm As New I2CBusDebugger
        Try
            frm.Show()
            ' OPERATION (01) = 80h to address 5Ah: the PEC of B4 01 80 is DD (CRC-8, polynomial 07).
            frm.txtSlaveAddress.Text = "5A"
            frm.nudNoTxData.Value = 2
            frm.txtTxData1.Text = "01" : frm.txtTxData2.Text = "80"
            frm.chkEnablePEC.Checked = True
            frm.btnSendOnly.PerformClick()
            Assert.Equal("DD", frm.lblCorrectTxPEC.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A SaddlebackR1 .mic file with one image in which register &amp;H10 holds 5A; tamper changes
    ''' that value after the CRC-32 line was written.
    ''' </summary>
    Private Shared Function MicFile(tamper As Boolean) As String
        Dim body As New List(Of String) From {"//Device Family : SaddlebackR1", "", "", "", "[Image 00]", "//Image Name: Test"}
        For row As Integer = 0 To 191
            body.Add(String.Concat(Enumerable.Repeat(If(row = 1, "A5 ", "11 "), 16)))
        Next
        body(7) = "5A" & body(7).Substring(2)
        body.Add("[End]")
        Dim crc = Hex(UtilityModule.CalculateCRC32(body.ToArray(), body.Count)).PadLeft(8, "0"c)
        If tamper Then body(7) = "5B" & body(7).Substring(2)

        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "CoreTests.mic")
        IO.File.WriteAllLines(file, {"//CRC32 : 0x" & crc}.Concat(body))
        Return file
    End Function

    <Fact>
    Public Sub MicFileIsLoadedOnlyWhenItsCrc32Matches()
        NewDevice("IR35219")
        Dim boxes As Integer = 0
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name = "MessageBoxForm" Then boxes += 1 : f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            Dim image = UtilityModule.LoadSaddlebackR1RegisterMap(0, New OpenFileDialog With {.FileName = MicFile(False)})
            Assert.Equal("5A", image(&H10))
            Assert.Equal("A5", image(&H11))
            Assert.Equal("11", image(&H20))
            Assert.Equal(0, boxes)

            Assert.Null(UtilityModule.LoadSaddlebackR1RegisterMap(0, New OpenFileDialog With {.FileName = MicFile(True)}))
            Assert.Equal(1, boxes)
        Finally
            closer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PMBusDecodeReadsANegativeTemperatureExponentAndTheOutputRolloverByte()
        NewDevice("XDPE162C5")
        ' MFR temperature words F832h in LINEAR11: 50 x 2^-1 = 25 C.
        Assert.Equal("25 C", UtilityModule.PMBusDecode(cmdMFR_TEMP_PEAK, {&H32, &HF8}))
        Assert.Equal("25 C", UtilityModule.PMBusDecode(cmdMFR_TEMP_VALLEY, {&H32, &HF8}))
        ' Output energy: the rollover byte goes from 1 to 2 over 100 samples.
        UtilityModule.PMBusDecode(cmdREAD_EOUT, {6, 0, 0, 1, 100, 0, 0})
        Dim watts = Single.Parse(UtilityModule.PMBusDecode(cmdREAD_EOUT, {6, 0, 0, 2, 200, 0, 0}).Replace(" W", ""))
        Assert.InRange(watts, MaxDirectFormatValue / 100 * 0.99F, MaxDirectFormatValue / 100 * 1.01F)
    End Sub

    ''' <summary>
    ''' A text config file whose header comments hold a blank line before the CRC32 line is
    ''' checked and loaded, by each loader that searches for that line.
    ''' </summary>
    <Fact>
    Public Sub ConfigFileWithABlankLineBeforeItsCrc32IsLoaded()
        Dim body() As String = {"//Device Family : Test", "0010 5A FF", "0BFF 00 FF"}
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "CoreTests-blank.txt")
        IO.File.WriteAllLines(file, {"// Add comments here.", "", "//CRC32 : 0x" & Hex(UtilityModule.CalculateCRC32(body, body.Length)).PadLeft(8, "0"c)}.Concat(body))
        Dim loaders As New Dictionary(Of String, Func(Of Integer, FileDialog, String())) From {
            {"XDPE162C5", AddressOf UtilityModule.LoadRangeleyRegisterMap},
            {"XDPE132G5A", AddressOf UtilityModule.LoadSugarloafR0RegisterMap},
            {"XDPE132G5B", AddressOf UtilityModule.LoadSugarloafR1RegisterMap}}
        For Each entry In loaders
            NewDevice(entry.Key)
            Assert.Equal("5A", entry.Value(0, New OpenFileDialog With {.FileName = file})(&H10))
        Next
    End Sub

End Class
