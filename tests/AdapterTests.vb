''' <summary>
''' The program's bus calls (UsbCommandModule) against the adapter stand-in, pointed at a settings file
''' written to a temp dir.
''' </summary>
Public Class AdapterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test and disposes it afterwards, so these
    ''' three values are captured before every test body runs and restored by Dispose after it.
    ''' </summary>
    Private ReadOnly previousSettings As String = Environment.GetEnvironmentVariable("BELBETIA_ADAPTER")
    Private ReadOnly previousOnlineMode As Boolean = GlobalVariables.OnlineMode
    Private ReadOnly previousShowScanOption As Boolean = GlobalVariables.DoNotShowScanOptionAgain

    ''' <summary>
    ''' Puts back the settings path and the two flags that Connect and the tests change, so that a
    ''' later test starts from the state this one found.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", previousSettings)
        GlobalVariables.OnlineMode = previousOnlineMode
        GlobalVariables.DoNotShowScanOptionAgain = previousShowScanOption
    End Sub

    ''' <summary>
    ''' One adapter section and one chip that answers at I2C 0x12 and PMBus 0x52. Tests append more
    ''' [chip] sections to this text or Replace its pmbus line, so it must keep ending in vbLf.
    ''' </summary>
    Private Const OneChip As String = "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
                                      "[chip]" & vbLf & "i2c = 0x12" & vbLf & "pmbus = 0x52" & vbLf & "product_id = 'j'" & vbLf

    ''' <summary>Points the stand-in at the settings, starts the program's USB timer and waits until it has opened the adapter.</summary>
    Private Shared Sub Connect(settings As String)
        ' A GUID in "N" form gives each call its own file, so repeated or overlapping tests never
        ' read each other's settings.
        Dim file = Path.Combine(Path.GetTempPath(), "adapter-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllText(file, settings)
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        ' A board left by another test class would be polled by the USB timer.
        GlobalVariables.Device.Clear()
        GlobalVariables.DeviceStatus.Clear()
        GlobalVariables.TotalDevice = 0
        ' The USB timer opens the adapter that the variable names. Its ticks need the message
        ' loop, so the wait below pumps DoEvents every 10 ms for up to 10 s until UsbOk turns
        ' true.
        UsbCommandModule.InitializeUsbTimer()
        Dim until = Now.AddSeconds(10)
        While Not UsbCommandModule.UsbOk AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' Fails here rather than later if the adapter never opened. OnlineMode is set only after
        ' this check succeeds.
        Assert.True(UsbCommandModule.UsbOk)
        GlobalVariables.OnlineMode = True
    End Sub

    ''' <summary>
    ''' Skips the populate scan. The list becomes exactly one DeviceClass at the given address, and
    ''' it is selected as index 0.
    ''' </summary>
    Private Shared Sub SelectDevice(partNumber As String, i2cAddress As Byte)
        GlobalVariables.Device.Clear()
        GlobalVariables.Device.Add(New DeviceClass(partNumber))
        GlobalVariables.Device(0).i2cAddress = i2cAddress
        GlobalVariables.TotalDevice = 1
        GlobalVariables.SelectedDeviceIndex = 0
    End Sub

    <Fact>
    Public Sub ByteAndWordWrittenAreReadBack()
        ' The device buffer holds two-digit hex strings indexed by register. Each step writes from
        ' the buffer to the chip, zeroes the buffer, and reads back to prove a real round trip. A
        ' return of 0 means success.
        Connect(OneChip)
        SelectDevice("IR35221", &H12)
        Dim image = GlobalVariables.Device(0).Buffer

        image(&H421) = "A5"
        Assert.Equal(0, UsbCommandModule.i2cWriteRegister(&H421))
        image(&H421) = "00"
        Assert.Equal(0, UsbCommandModule.I2cReadRegister(&H421))
        Assert.Equal("A5", image(&H421))

        image(&H530) = "34" : image(&H531) = "12"
        Assert.Equal(0, UsbCommandModule.i2cWriteWord(&H530))
        image(&H530) = "00" : image(&H531) = "00"
        Assert.Equal(0, UsbCommandModule.i2cReadWord(&H530))
        ' The low byte sits at 0x530 and the high byte at 0x531. Joining high then low gives
        ' "1234", which shows that both transfers keep the byte order.
        Assert.Equal("1234", image(&H531) & image(&H530))
    End Sub

    <Fact>
    Public Sub AutoPopulateFindsExactlyTheChipsOfTheSettingsFile()
        Connect(OneChip &
                "[chip]" & vbLf & "i2c = 0x13" & vbLf & "pmbus = 0x54" & vbLf & "product_id = 'j'" & vbLf & "silicon = 1" & vbLf &
                "[chip]" & vbLf & "i2c = 0x31" & vbLf & "pmbus = 0x61" & vbLf & "product_id = '4'" & vbLf & "registers = 256" & vbLf)
        GlobalVariables.DoNotShowScanOptionAgain = True
        Dim main As New MainForm
        main.Show()

        main.tsbPopulateDevice.PerformClick()

        ' Hex gives no leading zero, so each entry is the part number followed by the address as
        ' "12", "13" or "31".
        Dim found = GlobalVariables.Device.Select(Function(d) d.PartNumber & " " & Hex(d.i2cAddress))
        Assert.Equal({"IR38064 31", "IR35221R1 13", "IR35221 12"}, found.ToArray())
        main.Close()
    End Sub

    ''' <summary>
    ''' The box a user finds in the row of the caption row: under the caption column, or else the
    ''' first to its right.
    ''' </summary>
    Private Shared Function Box(form As Control, row As String, Optional column As String = Nothing) As Control
        ' Depth-first search from the form, stopping at the first Label whose text is the row
        ' caption. If no such label exists, the stack runs empty and Pop throws.
        Dim pending As New Stack(Of Control)({form})
        Dim rowLabel As Label = Nothing
        While rowLabel Is Nothing
            Dim c = pending.Pop()
            If TypeOf c Is Label AndAlso c.Text = row Then rowLabel = CType(c, Label)
            For Each child As Control In c.Controls : pending.Push(child) : Next
        End While
        ' A box is in the row when it is a non-Label sibling of the caption, at most 4 px above or
        ' below it, and to its right.
        Dim inRow = rowLabel.Parent.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label AndAlso Math.Abs(c.Top - rowLabel.Top) <= 4 AndAlso c.Left > rowLabel.Left)
        If column Is Nothing Then Return inRow.OrderBy(Function(c) c.Left).First()
        ' Single requires exactly one column caption with that text among the row label's
        ' siblings, and exactly one box within 4 px of its left edge. Otherwise the helper throws.
        Dim columnLabel = rowLabel.Parent.Controls.OfType(Of Label).Single(Function(l) l.Text = column)
        Return inRow.Single(Function(c) Math.Abs(c.Left - columnLabel.Left) <= 4)
    End Function

    <Fact>
    Public Sub DebuggerReadsBackWhatItWroteInTheBoxesItsCaptionsName()
        Connect(OneChip)
        Dim debugger As New I2CBusDebugger
        debugger.Show()
        ' The debugger sends 10 then 77 to slave 0x12. The read then uses a Tx count of 1, so only
        ' the 10 still in Tx box 1 goes out before one byte is read back into Rx box 1.
        Box(debugger, "Slave Address").Text = "12"
        CType(Box(debugger, "Tx data", "Count"), NumericUpDown).Value = 2
        Box(debugger, "Tx data", "1").Text = "10"
        Box(debugger, "Tx data", "2").Text = "77"
        debugger.btnSendOnly.PerformClick()

        CType(Box(debugger, "Tx data", "Count"), NumericUpDown).Value = 1
        CType(Box(debugger, "Rx data", "Count"), NumericUpDown).Value = 1
        debugger.btnRead.PerformClick()

        Assert.Equal("77", Box(debugger, "Rx data", "1").Text)
        debugger.Close()
    End Sub

    <Fact>
    Public Sub DebuggerGroupCommandSendsTheFirstAddedCommand()
        Connect(OneChip)
        Dim debugger As New I2CBusDebugger
        debugger.Show()
        Try
            ' Each group entry is filled in and then added with btnGroupCmdAdd. The send must put
            ' the low byte 0x34 then the high byte 0x12 into command 0x21's page-0 slot of PMBus
            ' chip 0x52.
            debugger.TabControl1.SelectedTab = debugger.tabGroupCommand
            debugger.btnGroupCmdAdd.PerformClick()
            debugger.txtGroupCmdAddress.Text = "52"
            debugger.txtGroupCmdCommand.Text = "21"
            debugger.txtGroupCmdLowByte.Text = "34"
            debugger.txtGroupCmdHighByte.Text = "12"
            debugger.nudGroupCmdNoByte.Value = 2
            debugger.btnGroupCmdAdd.PerformClick()
            debugger.btnGroupCmdSend.PerformClick()

            Dim chip = EmulatedAdapter.Current.ChipAt(&H52)
            Assert.Equal(CByte(&H34), chip.Peek(chip.Slot(0, &H21)))
            Assert.Equal(CByte(&H12), chip.Peek(chip.Slot(0, &H21) + 1))
        Finally
            debugger.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DebuggerGroupCommandWithPecSendsOneDataByteAndItsPec()
        Connect(OneChip)
        Dim debugger As New I2CBusDebugger
        debugger.Show()
        Try
            debugger.TabControl1.SelectedTab = debugger.tabGroupCommand
            ' The byte count is 1, so the high byte 00 is never sent. The second byte of the slot
            ' therefore holds the PEC. A4 in that PEC is address 0x52 shifted left one bit with
            ' the write bit clear.
            debugger.btnGroupCmdAdd.PerformClick()
            debugger.txtGroupCmdAddress.Text = "52"
            debugger.txtGroupCmdCommand.Text = "21"
            debugger.txtGroupCmdLowByte.Text = "34"
            debugger.txtGroupCmdHighByte.Text = "00"
            debugger.nudGroupCmdNoByte.Value = 1
            debugger.btnGroupCmdAdd.PerformClick()
            debugger.chkGroupCmdPEC.Checked = True
            debugger.btnGroupCmdSend.PerformClick()

            ' The PEC of A4 21 34 is D4; it follows the data byte.
            Dim chip = EmulatedAdapter.Current.ChipAt(&H52)
            Assert.Equal(CByte(&H34), chip.Peek(chip.Slot(0, &H21)))
            Assert.Equal(CByte(&HD4), chip.Peek(chip.Slot(0, &H21) + 1))
        Finally
            debugger.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DebuggerWritesAndReadsARegisterRangeEndingAt255()
        Connect(OneChip)
        Dim debugger As New I2CBusDebugger
        debugger.Show()
        Try
            debugger.TabControl1.SelectedTab = debugger.TabPage1
            ' Slave range 0x12 to 0x12 with registers FE to FF, filled with the fixed byte 5A. A
            ' white status strip means no error was shown, both after the write and after the
            ' block read.
            debugger.nudFromSlaveAddress.Value = &H12
            debugger.nudToSlaveAddress.Value = &H12
            debugger.nudToRegisterAddress.Value = &HFF
            debugger.nudFromRegisterAddress.Value = &HFE
            debugger.nudFixedData.Value = &H5A
            debugger.btnWritePattern.PerformClick()
            Assert.Equal(CByte(&H5A), EmulatedAdapter.Current.ChipAt(&H12).Peek(&HFE))
            Assert.Equal(Color.White, debugger.tssMessage.BackColor)

            debugger.btnReadEEPROM.PerformClick()
            ' The block dump must contain a line labelled with register FF, so the last register
            ' of the range is read as well as written.
            Assert.Contains("FF:", debugger.txtReadBlock.Text)
            Assert.Equal(Color.White, debugger.tssMessage.BackColor)
        Finally
            debugger.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DebuggerPagePlusReadTestReadsTheBlockCommands()
        ' The same chip answers a second PMBus address, 0x53.
        Connect(OneChip.Replace("pmbus = 0x52", "pmbus = 0x52, 0x53"))
        ' The results file goes to the user's desktop; Mono takes it from XDG_DESKTOP_DIR.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.GetTempPath())
        GlobalVariables.DoNotShowScanOptionAgain = True
        Dim main As New MainForm
        main.Show()
        main.tsbPopulateDevice.PerformClick()
        GlobalVariables.SelectedDeviceIndex = 0
        MainFormTests.Login(main, "MOUNTAIN")
        main.tsbI2cDebugger.PerformClick()
        Dim debugger = Application.OpenForms.OfType(Of I2CBusDebugger)().Single()
        ' The clicks run on this thread, and a modal message box would block them. This timer
        ' closes any MessageBoxForm every 50 ms, matching the form by type name.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name = "MessageBoxForm" Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            Dim chip = EmulatedAdapter.Current.ChipAt(&H52)
            ' Puts 4A into the first four bytes of command 0x99's page-1 slot. The block read for
            ' that command then has known data to compare with.
            For i = 0 To 3
                chip.Poke(chip.Slot(1, &H99) + i, &H4A)
            Next
            debugger.TabControl1.SelectedTab = debugger.TabPage2
            debugger.btnPAGE_PLUS_READ_Test.PerformClick()
            Dim results = IO.File.ReadAllLines(My.Computer.FileSystem.SpecialDirectories.Desktop & "\PAGE_PLUS_READ_Results.csv")
            ' The results file must hold a row for command 0x99 on page 1 that shows 0x4A twice
            ' and Pass.
            Assert.Contains("0x99,1,0x4A,0x4A,Pass", results)
        Finally
            closer.Dispose()
            debugger.Close()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DebuggerWriteProtectionOfAManhattanLoopListsItsCommands()
        Connect("[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
                "[chip]" & vbLf & "i2c = 0x11" & vbLf & "pmbus = 0x51" & vbLf & "product_id = '4'" & vbLf & "registers = 256" & vbLf)
        Dim chip = EmulatedAdapter.Current.ChipAt(&H51)
        ' The chip gets its state before MainForm exists, so the first scan and status poll
        ' already see it.
        chip.Poke(chip.CommandIndex(0, &H1, 0, 1), &H80)     ' OPERATION: on
        GlobalVariables.DoNotShowScanOptionAgain = True
        UsbCommandModule.CheckBoardStatus = True
        Dim main As New MainForm
        main.Show()
        main.tsbPopulateDevice.PerformClick()
        ' Waits until the status check marks the device with i2cOK 2. The tree and the loop node
        ' are not used before then.
        MainFormTests.WaitFor(Function() GlobalVariables.Device(0).i2cOK = 2)
        main.trvDeviceMgr.SelectedNode = main.trvDeviceMgr.Nodes("Board").Nodes(0).Nodes(0)    ' the loop
        MainFormTests.Login(main, "MOUNTAIN")    ' the i2c menu shows from the FAE level up
        main.tsbI2cDebugger.PerformClick()
        Dim debugger = Application.OpenForms.OfType(Of I2CBusDebugger)().Single()
        Try
            debugger.TabControl1.SelectedTab = debugger.TabPage3    ' Debug
            debugger.btnWriteProtection.PerformClick()
            Dim rows = debugger.txtDebug.Lines.Where(Function(l) l <> "").ToArray()
            Assert.Contains(rows, Function(r) r.StartsWith("0x80,0x01,0,0x80,"))    ' WRITE_PROTECT 0x80, OPERATION, loop 0, as read
            ' The last non-blank row of the listing starts with value 0x00.
            Assert.StartsWith("0x00,", rows.Last)
        Finally
            debugger.Close()
            main.Close()
            GlobalVariables.ActivePanel = ""    ' else the USB timer goes on reading the loop after the next test clears the board
        End Try
    End Sub

    <Fact>
    Public Sub AbsentAddressTakesTheNackPath()
        Connect(OneChip)
        SelectDevice("IR35221", &H13)

        ' No chip answers at 0x13. The read returns -2, and the same code is left in UsbError.
        Assert.Equal(-2, UsbCommandModule.I2cReadRegister(&H421))
        Assert.Equal(-2, UsbCommandModule.UsbError)
    End Sub

    ''' <summary>An Intel HEX data record of bytes at address.</summary>
    Private Shared Function HexRecord(address As Integer, ParamArray bytes As Byte()) As String
        ' A data record is the byte count, the address high and low, record type 0, then the data.
        ' The last byte is the checksum.
        Dim record = New Byte() {CByte(bytes.Length), CByte(address >> 8), CByte(address And &HFF), 0}.Concat(bytes).ToList()
        ' Two's complement of the byte sum. For HexRecord(&H1600, &H9A), the sum of 01 16 00 00 9A
        ' is 177, so 256 - 177 = 79 gives ":011600009A4F". The outer Mod turns a sum that is a
        ' multiple of 256 into 0 rather than 256.
        record.Add(CByte((256 - record.Sum(Function(b) CInt(b)) Mod 256) Mod 256))
        Return ":" & String.Concat(record.Select(Function(b) b.ToString("X2")))
    End Function

    ''' <summary>Runs the firmware download of hexFile as the toolbar's Update Firmware does and returns its progress text.</summary>
    Private Shared Function Download(hexFile As String) As String
        Dim until = Now.AddSeconds(10)
        ' A previous download may have left the adapter in bootloader mode or reopening. This
        ' waits up to 10 s for it to be back and open.
        While (UsbCommandModule.BootloaderMode OrElse Not UsbCommandModule.UsbOk) AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Using form As New DownloadForm With {.SetHexFile = hexFile}
            form.Show()
            until = Now.AddSeconds(30)
            ' Polls up to 30 s for Exit to become enabled. The label text is returned whether or
            ' not that happens, so the caller's assertion reports what the form last showed.
            While Not form.btnExit.Enabled AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            Return form.lblProgress.Text
        End Using
    End Function

    <Fact>
    Public Sub FirmwareDownloadWritesTheImageAndRefusesOneOverTheSignature()
        Connect(OneChip)
        Dim adapter = EmulatedAdapter.Current
        ' the failure's message box is closed as a user would
        Dim user = ClosingModalWindows()
        Dim hexFile = Path.Combine(Path.GetTempPath(), "firmware-" & Guid.NewGuid().ToString("N") & ".hex")
        ' page 10 (1400h) onwards, then the end record
        IO.File.WriteAllLines(hexFile, {HexRecord(&H1400, &H12, &H34, &H56, &H78), HexRecord(&H1600, &H9A), ":00000001FF"})
        ' Page 10 starts at 1400h, so the first record's four bytes must appear there in the
        ' adapter's flash.
        Assert.Equal("Firmware update completed. Click Exit to quit.", Download(hexFile))
        Assert.Equal({&H12, &H34, &H56, &H78}, adapter.Flash.Skip(&H1400).Take(4).Select(Function(b) CInt(b)).ToArray())
        ' The serial string survives the update.
        Assert.Equal("usb4bl1", adapter.Serial)

        ' an image over the signature word at the end of page 124
        IO.File.WriteAllLines(hexFile, {HexRecord(&HF9FE, 1, 2), ":00000001FF"})
        ' The refused image leaves the progress label at its starting text and the serial
        ' unchanged.
        Assert.Equal("Updating the dongle firmware...", Download(hexFile))
        Assert.Equal("usb4bl1", adapter.Serial)
        user.Stop()
    End Sub

    <Fact>
    Public Sub WholeDeviceWriteReachesTheLastRegistersOfItsThirdPage()
        Connect(OneChip)
        SelectDevice("IR35221", &H12)
        ' Fills the device buffer from the chip first, so the whole-device write sends the chip's
        ' own contents except the two bytes changed below.
        Assert.Equal(0, UsbCommandModule.i2cReadEvsanorDevice())
        Dim image = GlobalVariables.Device(0).Buffer
        ' Page 6 is the third page of the first request; FDh and FEh are the last registers it sends.
        image(&H6FD) = "5A" : image(&H6FE) = "A5"
        Assert.Equal(0, UsbCommandModule.i2cWriteAcadiaDevice())
        Dim chip = EmulatedAdapter.Current.ChipAt(&H12)
        Assert.Equal({&H5A, &HA5}, {CInt(chip.Memory(&H6FD)), CInt(chip.Memory(&H6FE))})
    End Sub

    <Fact>
    Public Sub DeviceStatusOfAnEvsanorDecodesItsSecondLoop()
        ' loop 2's READ_VIN is 12 V (LINEAR11 0xF030); its block ends the 47-byte reply
        Connect(OneChip & "page1 0x88 = 0xF030" & vbLf)
        SelectDevice("IR35221", &H12)
        ' Gives the selected device loop 0's PMBus address before the status read runs.
        GlobalVariables.Device(0).LoopNumber(0).PMBusAddress = &H52
        ' GetDeviceStatus is private and shared, so it is reached through reflection with no
        ' instance and no arguments.
        GetType(UsbCommandModule).GetMethod("GetDeviceStatus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
        Assert.Equal(0, UsbCommandModule.UsbError)
        ' LoopNumber(1) is loop 2. In Linear11, 0xF030 has exponent 0x1E, which is -2, and
        ' mantissa 48, so 48 × 0.25 = 12.
        Assert.Equal(12.0F, CSng(GlobalVariables.Device(0).LoopNumber(1)(0)))
    End Sub

    <Fact>
    Public Sub AutoPopulateNamesASiliconThreeChipByItsConfigRegister()
        ' CNFG_GPR_0 (register 0) of a silicon 3 chip tells the D (1) from the H (2) flavour.
        Connect("[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
                "[chip]" & vbLf & "i2c = 0x17" & vbLf & "pmbus = 0x5C, 0x5D" & vbLf & "product_id = '|'" & vbLf & "silicon = 3" & vbLf & "0x000 = 0x0002" & vbLf)
        GlobalVariables.DoNotShowScanOptionAgain = True
        Dim main As New MainForm
        main.Show()

        main.tsbPopulateDevice.PerformClick()

        ' The chip's register 0 is preset to 2, so populate must name exactly one device, as the H
        ' part.
        Assert.Equal({"XDPE132G5H"}, GlobalVariables.Device.Select(Function(d) d.PartNumber).ToArray())
        main.Close()
    End Sub

End Class
