Imports System.Runtime.CompilerServices

''' <summary>
''' The PMBus loop panel on the adapter stand-in's chips: a loop's commands read and written
''' through their panels, the status labels of continuous reading, and the table look-ups.
''' </summary>
Public Class PMBusTests

    ''' <summary>
    ''' Connects to the adapter stand-in, adds one device at its emulated chip, selects loop 0 and
    ''' opens the loop panel as MainForm does for a loop node.
    ''' </summary>
    Private Shared Function OpenLoop(partNumber As String, i2cAddress As Byte, pmbusAddress As Byte, ByRef host As Form, <CallerFilePath> Optional source As String = "") As PMBusLoopUC
        ' CallerFilePath fills source with this test file's path at build time, so the adapter
        ' file is found in the stubs folder beside the tests folder wherever the tests run.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Path.Combine(Path.GetDirectoryName(source), "..", "stubs", "adapter.ini"))
        ' Every emulated chip's memory is zeroed, so each test starts from zeros, whatever earlier
        ' tests wrote.
        EmulatedAdapter.Current.Chips.ForEach(Sub(c) Array.Clear(c.Memory, 0, c.Memory.Length))
        SI_Open(0, hUSBDevice)
        UsbOk = True
        InitializeUsbTimer()
        GlobalVariables.OnlineMode = True
        GlobalVariables.Xscale = 1
        GlobalVariables.Yscale = 1
        GlobalVariables.Device.Clear()
        Dim device As New DeviceClass(partNumber)
        device.i2cAddress = i2cAddress
        ' i2cOK and PMBusOK are set to 2 for the device and loop 0, as the tests here expect them
        ' to be before any panel reads.
        device.i2cOK = 2
        ' Only loop 0 gets an address here; tests that use loop 1 set its PMBusAddress themselves.
        device.LoopNumber(0).PMBusAddress = pmbusAddress
        device.LoopNumber(0).PMBusOK = 2
        GlobalVariables.Device.Add(device)
        GlobalVariables.TotalDevice = 1
        GlobalVariables.SelectedDeviceIndex = 0
        GlobalVariables.SelectedLoopIndex = 0

        ' The host is returned ByRef so each test can close it in Finally; closing a shown form
        ' disposes the panel inside it.
        host = New Form With {.Size = New Size(950, 620)}
        Dim loopPanel As New PMBusLoopUC
        host.Controls.Add(loopPanel)
        host.Show()
        ' The command list is loaded for the device's family, then adjusted, then used to fill the
        ' list and the status labels, in the order MainForm uses.
        loopPanel.ucPMBusCommand.LoadPMBusCommand(device.Family)
        loopPanel.ucPMBusCommand.AdjustCommand()
        loopPanel.PopulateCommand()
        loopPanel.AddStatusLabel()
        Return loopPanel
    End Function

    ''' <summary>Picks the command from the loop's list and returns the panel it shows.</summary>
    Private Shared Function Pick(Of T As Control)(loopPanel As PMBusLoopUC, command As String) As T
        ' Matches the command name in the second column; First throws if the family's list has no
        ' such command.
        Dim item = loopPanel.lvwCommands.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(1).Text = command)
        item.Selected = True
        ' Selecting the item is what shows its command panel; Single requires exactly one visible
        ' control of type T.
        Return loopPanel.ucPMBusCommand.Controls.OfType(Of T)().Single(Function(c) c.Visible)
    End Function

    Private Shared Function Chip(address As Integer) As EmulatedChip
        Return EmulatedAdapter.Current.ChipAt(address)
    End Function

    <Fact>
    Public Sub ByteAndWordWritesReportTheNackPosition()
        Dim host As Form = Nothing
        OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Try
            ' Addresses are 7-bit and are doubled to the 8-bit write address (5Ah × 2 = B4h); the
            ' two data bytes go low first, then high, and 0 means success.
            Assert.Equal(0, pmbWriteWord(CByte(&H5A * 2), cmdVOUT_UV_FAULT_LIMIT, &H34, &H12))
            ' The chip stores the word low byte first, so 34h + 256 × 12h = 1234h.
            Assert.Equal(&H1234, Chip(&H5A).Peek(Chip(&H5A).Slot(0, cmdVOUT_UV_FAULT_LIMIT)) + 256 * Chip(&H5A).Peek(Chip(&H5A).Slot(0, cmdVOUT_UV_FAULT_LIMIT) + 1))
            Assert.Equal(0, pmbWriteByte(CByte(&H5A * 2), cmdOT_FAULT_RESPONSE, &H80))
            ' No chip answers at 0x70.
            Assert.Equal(-2, pmbWriteWord(CByte(&H70 * 2), cmdVOUT_UV_FAULT_LIMIT, 1, 2))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ReadsAndWritesCommandsThroughTheirPanels()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' A byte: OT_FAULT_RESPONSE.
            Dim otResponse = Pick(Of C50UC)(loopPanel, "OT_FAULT_RESPONSE")
            ' Choosing shutdown writes 80h to OT_FAULT_RESPONSE, as checked below.
            otResponse.radShutdown.Checked = True
            otResponse.btnWrite.PerformClick()
            Assert.Equal(&H80, rail.Peek(rail.Slot(0, cmdOT_FAULT_RESPONSE)))
            ' Pixel (8, 8) of the write icon is green (0, 192, 0) after a successful write.
            Assert.Equal(Color.FromArgb(0, 192, 0).ToArgb, CType(otResponse.picWrite.Image, Bitmap).GetPixel(8, 8).ToArgb)
            ' No chip answers at 0x70: the red icon.
            GlobalVariables.Device(0).LoopNumber(0).PMBusAddress = &H70
            otResponse.btnWrite.PerformClick()
            Assert.Equal(Color.Red.ToArgb, CType(otResponse.picWrite.Image, Bitmap).GetPixel(8, 8).ToArgb)
            ' The address is restored before the read so it reaches the chip again.
            GlobalVariables.Device(0).LoopNumber(0).PMBusAddress = &H5A
            ' The chip value is set to 0 so the read must change the selected radio from Shutdown
            ' to Ignore.
            rail.Poke(rail.Slot(0, cmdOT_FAULT_RESPONSE), 0)
            otResponse.btnRead.PerformClick()
            Assert.True(otResponse.radIgnore.Checked)

            ' A word scaled by VOUT_MODE: exponent -9 (VOUT_MODE 17h), VOUT_OV_FAULT_LIMIT 1.5 V = 0300h.
            rail.Poke(rail.Slot(0, cmdVOUT_MODE), &H17)
            rail.Poke(rail.Slot(0, cmdVOUT_OV_FAULT_LIMIT), &H0)
            rail.Poke(rail.Slot(0, cmdVOUT_OV_FAULT_LIMIT) + 1, &H3)
            ' Read Once loads the loop's values, including VOUT_MODE, before the limit panel is
            ' picked, so the panel scales with exponent −9.
            loopPanel.btnReadOnce.PerformClick()
            Dim ovFault = Pick(Of C40UC)(loopPanel, "VOUT_OV_FAULT_LIMIT")
            Assert.Equal(1.5D, ovFault.nudVout.Value)
            ovFault.nudVout.Value = 1.25D
            ovFault.btnWrite.PerformClick()
            ' 1.25 V × 512 = 640 = 0280h.
            Assert.Equal(&H280, rail.Peek(rail.Slot(0, cmdVOUT_OV_FAULT_LIMIT)) + 256 * rail.Peek(rail.Slot(0, cmdVOUT_OV_FAULT_LIMIT) + 1))

            ' A LINEAR11 word: IOUT_OC_FAULT_LIMIT.
            Dim ocFault = Pick(Of C46UC)(loopPanel, "IOUT_OC_FAULT_LIMIT")
            ocFault.nudIoutOCFaultLimit.Value = 60
            ocFault.btnWrite.PerformClick()
            Dim word = rail.Peek(rail.Slot(0, cmdIOUT_OC_FAULT_LIMIT)) + 256 * rail.Peek(rail.Slot(0, cmdIOUT_OC_FAULT_LIMIT) + 1)
            ' The word is split back into low and high bytes and decoded, so the test does not
            ' depend on which exponent the panel chose for 60 A.
            Assert.Equal(60.0F, LinearDataFormat2Value(New Byte() {CByte(word And &HFF), CByte(word >> 8)}))

            ' A block: MFR_MODEL.
            Dim model = Pick(Of C9AUC)(loopPanel, "MFR_MODEL")
            model.txtMFRModel.Text = "1234"
            model.btnWrite.PerformClick()
            ' The box is cleared so the read, not the earlier typing, must put "1234" back.
            model.txtMFRModel.Text = ""
            model.btnRead.PerformClick()
            Assert.Equal("1234", model.txtMFRModel.Text)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FrequencySwitchPanelWritesAnOddFrequencyWithExponentOne()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' 1535 kHz goes out halved with exponent 1: mantissa 767 (02FFh), word 0AFFh.
            Dim fsw = Pick(Of C33UC)(loopPanel, "FREQUENCY_SWITCH")
            fsw.nudVout.Value = 1535
            fsw.btnWrite.PerformClick()
            ' 1535 / 2 = 767.5 is cut to mantissa 767 (02FFh), and exponent 1 in the top five bits
            ' adds 0800h, giving 0AFFh, so the odd half kHz is dropped.
            Assert.Equal(&HAFF, rail.Peek(rail.Slot(0, cmdFREQUENCY_SWITCH)) + 256 * rail.Peek(rail.Slot(0, cmdFREQUENCY_SWITCH) + 1))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DutyCyclePanelShowsAHighLowByte()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR35221", &H12, &H52, host)
        Dim rail = Chip(&H52)
        Try
            ' The low byte scaled as (255 + 3) / 400 = 64.5%.
            rail.Poke(rail.Slot(0, cmdREAD_DUTY_CYCLE), &HFF)
            Dim duty = Pick(Of C94UC)(loopPanel, "READ_DUTY_CYCLE")
            duty.btnRead.PerformClick()
            ' Format with the same pattern makes the expected text use the current culture's
            ' decimal separator.
            Assert.Equal(Format(0.645, "#0.0%"), duty.lblVout.Text)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ContinuousReadingRefreshesTheStatusLabels()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' Loop 0's reading flag is turned off for the test and turned on again in Finally.
            EnableLoopReadPMBus(0) = False
            ' The first click starts continuous reading: EnableReadPMBus is set and Read Once is
            ' disabled; the click in Finally stops it again.
            loopPanel.btnContinuous.PerformClick()
            Assert.True(UsbCommandModule.EnableReadPMBus)
            Assert.False(loopPanel.btnReadOnce.Enabled)

            ' OT_FAULT: STATUS_WORD bit 2 (TEMPERATURE), STATUS_TEMPERATURE bit 7; the USB timer
            ' reads the loop while the PMBus panel is the active one.
            rail.Poke(rail.Slot(0, cmdSTATUS_WORD), &H4)
            rail.Poke(rail.Slot(0, cmdSTATUS_TEMPERATURE), &H80)
            GlobalVariables.ActivePanel = "PMBus"
            Dim deadline = DateTime.Now.AddSeconds(6)
            ' The label is found by its text, which starts with the STATUS_WORD bit number.
            Dim temperature = loopPanel.pnlStatus.Controls.OfType(Of Label)().First(Function(l) l.Text = "2: TEMPERATURE")
            ' A busy loop that pumps messages for up to 6 s so the USB timer can read the chip and
            ' recolour the label.
            While temperature.BackColor <> Color.Red And DateTime.Now < deadline
                Application.DoEvents()
            End While
            Assert.Equal(Color.Red, temperature.BackColor)
        Finally
            loopPanel.btnContinuous.PerformClick()
            EnableLoopReadPMBus(0) = True
            ' ActivePanel is cleared so the USB timer in later tests does not read a PMBus panel
            ' that no longer exists.
            GlobalVariables.ActivePanel = ""
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StatusMfrSpecificReadsCommand80()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            Dim mfr = Pick(Of C80UC)(loopPanel, "STATUS_MFR_SPECIFIC")
            ' Bit 0 of STATUS_MFR_SPECIFIC is set, so the panel's bit 0 label must turn red on
            ' read.
            rail.Poke(rail.Slot(0, cmdSTATUS_MFR_SPECIFIC), &H1)
            mfr.btnRead.PerformClick()
            Assert.Equal(Color.Red, mfr.lblBit0.ForeColor)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TemperatureValleyReadsANegativeExponent()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' MFR_TEMP_VALLEY F832h in LINEAR11: 50 x 2^-1 = 25 C.
            Dim valley = Pick(Of CCCUC)(loopPanel, "MFR_TEMP_VALLEY")
            ' F832h: top five bits 11111 give exponent −1 and mantissa 032h is 50, low byte 32h
            ' stored first.
            rail.Poke(rail.Slot(0, cmdMFR_TEMP_VALLEY), &H32)
            rail.Poke(rail.Slot(0, cmdMFR_TEMP_VALLEY) + 1, &HF8)
            valley.btnRead.PerformClick()
            Assert.Equal(25D, valley.nudTempValley.Value)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub IoutValleyShowsACurrentAbove256A()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' MFR_IOUT_VALLEY 012Ch in LINEAR11: 300 x 2^0 = 300 A, within loop 1's 0 to 1023 A.
            Dim valley = Pick(Of CCBUC)(loopPanel, "MFR_IOUT_VALLEY")
            ' 012Ch: exponent bits are zero and the mantissa is 300; low byte 2Ch is stored first.
            rail.Poke(rail.Slot(0, cmdMFR_IOUT_VALLEY), &H2C)
            rail.Poke(rail.Slot(0, cmdMFR_IOUT_VALLEY) + 1, &H1)
            valley.btnRead.PerformClick()
            Assert.Equal(300D, valley.nudIoutValley.Value)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SvpPageTestReadsBackEachPage()
        Dim host As Form = Nothing
        OpenLoop("IR35221", &H12, &H52, host)
        ' Loop 1 gets its own PMBus address so the page test reaches a second chip.
        GlobalVariables.Device(0).LoopNumber(1).PMBusAddress = &H53
        Dim svp As New SvpPMBus
        Try
            svp.Show()
            ' The command is chosen by its list text, code then name.
            svp.cboPMBusCommands.SelectedIndex = svp.cboPMBusCommands.Items.IndexOf("00 PAGE")
            ' The valid-data box is ticked before the run, as in the other SVP tests.
            svp.chkValidData.Checked = True
            svp.btnRunPMBusTest.PerformClick()
            Assert.Contains("==== PAGE Loop 2", svp.txtTestResults.Text)
            Assert.DoesNotContain("write failed", svp.txtTestResults.Text)
            Assert.DoesNotContain("read failed", svp.txtTestResults.Text)
            ' The all-call VOUT_MODE goes through page 0: page 1 misses it, as its "Failure is expected" says.
            Assert.Contains("writing failed for loop 1.", svp.txtTestResults.Text)
            ' No failure line may mention loop 0.
            Assert.DoesNotContain("for loop 0.", svp.txtTestResults.Text)
        Finally
            svp.Close()
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ManhattanPanelWritesVoutScaleLoopToItsRegisters()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR38064", &H11, &H51, host)
        ' MainForm sets it when it loads.
        InitManhattanAddressDict()
        Try
            ' VOUT_SCALE_LOOP (29h) is kept at registers 48 and 49, high byte first; 1/2 is E804h.
            Dim scale = Pick(Of C29UC)(loopPanel, "VOUT_SCALE_LOOP")
            scale.rad0p5.Checked = True
            scale.btnWrite.PerformClick()
            ' E804h: exponent bits 11101 (−3) and mantissa 4 give 4 / 8 = 0.5; it is stored at
            ' register 48 then 49, high byte first, unlike the page slots above.
            Assert.Equal({&HE8, &H4}, {CInt(Chip(&H11).Memory(48)), CInt(Chip(&H11).Memory(49))})
            ' The radio is moved away before the read so the read must select 1/2 again.
            scale.rad1.Checked = True
            scale.btnRead.PerformClick()
            Assert.True(scale.rad0p5.Checked)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ManhattanFccmPanelReadsTheModeItWrote()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR38064", &H11, &H51, host)
        InitManhattanAddressDict()
        Dim rail = Chip(&H51)
        ' MFR_FCCM (D9h) is the fccm bit of register 20h; OpenLoop cleared the PMBus address the chip starts with beside it.
        rail.SetField(rail.PMBusField, &H51)
        Try
            ' MFR_FCCM is not among the basic commands.
            loopPanel.radAllCommands.Checked = True
            Dim panel = Pick(Of CD9UC)(loopPanel, "MFR_FCCM")
            panel.radAOT.Checked = True
            panel.btnWrite.PerformClick()
            panel.radFCCM.Checked = True
            ' The panel is moved to the other mode before each read, so the read alone sets the
            ' result.
            panel.btnRead.PerformClick()
            Assert.True(panel.radAOT.Checked)
            Assert.False(panel.radFCCM.Checked)
            panel.radFCCM.Checked = True
            panel.btnWrite.PerformClick()
            panel.radAOT.Checked = True
            panel.btnRead.PerformClick()
            Assert.True(panel.radFCCM.Checked)
            ' The mode writes change only their own bit; the address field in the same register
            ' stays 51h.
            Assert.Equal(&H51, rail.Field(rail.PMBusField))
        Finally
            ' Basic commands are selected again before closing.
            loopPanel.radBasicCommands.Checked = True
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FindsACommandInEachFamilyTable()
        Dim families = {"IR38064", "IR35221", "IR35223", "XDPE132G5A", "XDPE162C5"}
        GlobalVariables.Device.Clear()
        For Each partNumber In families
            ' Device index d follows the order of families, so CommandName2Index(d, …) looks in
            ' that family's table.
            GlobalVariables.Device.Add(New DeviceClass(partNumber))
        Next
        Dim tables = {ManhattanPMBusCommand, EvsanorPMBusCommandSwitcher, SaddlebackPMBusCommandSwitcher, SugarloafR0PMBusCommandSwitcher, RangeleyPMBusCommandSwitcher}
        For d = 0 To families.Length - 1
            Dim row = CommandName2Index(d, 0, "VOUT_COMMAND")
            ' The index returned must be the row of that command in the family's own table.
            Assert.Equal("VOUT_COMMAND", tables(d)(row).Command)
            ' VOUT_COMMAND is code 21h and code 01h is OPERATION in every one of the five
            ' families.
            Assert.Equal(CByte(&H21), Command2Code(d, 0, "VOUT_COMMAND"))
            Assert.Equal("OPERATION", Command2Structure(d, 0, &H1).Command)
        Next
    End Sub

    <Fact>
    Public Sub SmbalertMaskPanelReadsTheMasksWritten()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Try
            Dim panel = Pick(Of C1BUC)(loopPanel, "SMBALERT_MASK")
            For Each box In {panel.txtVoutMask, panel.txtIoutMask, panel.txtInputMask, panel.txtTemperatureMask, panel.txtCmlMask, panel.txtMfrMask}
                ' Every mask box gets a valid "00" first, so the only value tested is the one set
                ' next.
                box.Text = "00"
            Next
            panel.txtVoutMask.Text = "C0"
            panel.btnWrite.PerformClick()
            ' The box is cleared so the read must restore "C0".
            panel.txtVoutMask.Text = ""
            panel.btnRead.PerformClick()
            Assert.Equal("C0", panel.txtVoutMask.Text)
            ' An empty box stops the writes and shows the failure icon.
            panel.txtVoutMask.Text = ""
            panel.btnWrite.PerformClick()
            Assert.Equal(Color.Red.ToArgb, CType(panel.picWrite.Image, Bitmap).GetPixel(8, 8).ToArgb)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VoutTrimAboveTheLargestStepIsWrittenAsTheLargestStep()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("XDPE132G5A", &H16, &H5A, host)
        Dim rail = Chip(&H5A)
        Try
            ' Exponent -8 (VOUT_MODE 18h): the largest trim is 7FFFh, 32767 x 2^-8 = 127.996 V.
            rail.Poke(rail.Slot(0, cmdVOUT_MODE), &H18)
            ' Read Once loads the new VOUT_MODE into the loop before the trim panel is used.
            loopPanel.btnReadOnce.PerformClick()
            Dim trim = Pick(Of C22UC)(loopPanel, "VOUT_TRIM")
            trim.nudVoutTrim.SetValue(200)
            trim.btnWrite.PerformClick()
            ' 200 V is above 127.996 V, so the written value is held at 7FFFh.
            Assert.Equal(&H7FFF, rail.Peek(rail.Slot(0, cmdVOUT_TRIM)) + 256 * rail.Peek(rail.Slot(0, cmdVOUT_TRIM) + 1))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaddlebackDroopAtItsMaximumReadsBack()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR35223", &H14, &H56, host)
        Try
            ' 20 mOhm is 1024 steps of 5/256 mOhm: 0400h.
            Dim droop = Pick(Of C28UC)(loopPanel, "VOUT_DROOP")
            droop.nudVoutDroop.SetValue(20)
            droop.btnWrite.PerformClick()
            ' The value is set to 0 before the read so the read must bring back 20.
            droop.nudVoutDroop.SetValue(0)
            droop.btnRead.PerformClick()
            Assert.Equal(20D, droop.nudVoutDroop.Value)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ManhattanModelPanelReadsBackTheModelItWrote()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR38064", &H11, &H51, host)
        InitManhattanAddressDict()
        Try
            ' MFR_MODEL (9Ah) is a one-byte block on this family, not among the basic commands.
            loopPanel.radAllCommands.Checked = True
            Dim panel = Pick(Of C9AUC)(loopPanel, "MFR_MODEL")
            panel.txtMFRModel.Text = "5A"
            panel.btnWrite.PerformClick()
            ' The box is cleared so the read, not the typed text, must restore "5A".
            panel.txtMFRModel.Text = ""
            panel.btnRead.PerformClick()
            Assert.Equal("5A", panel.txtMFRModel.Text)
        Finally
            loopPanel.radBasicCommands.Checked = True
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SvpVoutMaxTestSetsTheOutputATenthOfAVoltAboveTheMaximum()
        Dim host As Form = Nothing
        OpenLoop("IR35221", &H12, &H52, host)
        ' Loop 1 gets its own PMBus address, as in the page test.
        GlobalVariables.Device(0).LoopNumber(1).PMBusAddress = &H53
        Dim rail = Chip(&H52)
        ' VOUT_MODE 18h: exponent -8, so 0.1 V is 25.6 steps.
        rail.Poke(rail.Slot(0, cmdVOUT_MODE), &H18)
        Dim svp As New SvpPMBus
        Try
            svp.Show()
            svp.cboPMBusCommands.SelectedIndex = svp.cboPMBusCommands.Items.IndexOf("24 VOUT_MAX")
            svp.chkValidData.Checked = True
            svp.btnRunPMBusTest.PerformClick()
            Dim word = Function(code As Integer) rail.Peek(rail.Slot(0, code)) + 256 * rail.Peek(rail.Slot(0, code) + 1)
            ' 0.1 V is 25.6 steps at exponent −8, so VOUT_COMMAND must lie 25 or 26 steps above
            ' VOUT_MAX, whichever way the 0.6 step is rounded.
            Assert.InRange(word(cmdVOUT_COMMAND) - word(cmdVOUT_MAX), 25, 26)
        Finally
            svp.Close()
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SvpWarnLimitTestsAskForTheLoadAndTheInputAroundTheLimit()
        Dim host As Form = Nothing
        OpenLoop("IR35221", &H12, &H52, host)
        GlobalVariables.Device(0).LoopNumber(1).PMBusAddress = &H53
        ' As loop 1 last read them, in LINEAR11: 30 A is 60 x 2^-1, and 7.5 V is 30 x 2^-2.
        Dim limits As New Dictionary(Of String, Byte()) From {{"4A IOUT_OC_WARN_LIMIT", {&H3C, &HF8}}, {"58 VIN_UV_WARN_LIMIT", {&H1E, &HF0}}}
        Dim asked As New List(Of String)
        Dim svp As New SvpPMBus
        ' The prompt texts are gathered in asked.
        Dim ok = EvsanorTests.Answer("OK", asked)
        Try
            svp.Show()
            svp.chkValidData.Checked = True
            For Each limit In limits
                ' Substring(3) drops the code and space from the list text, leaving the command
                ' name ("IOUT_OC_WARN_LIMIT") for the table look-up on device 0, loop 0.
                Dim row = CommandName2Index(0, 0, limit.Key.Substring(3))
                ' Column 1 of the read buffer row takes the low byte and column 2 the high byte.
                GlobalVariables.Device(0).LoopNumber(0).PMBusReadBuffer(row, 1) = limit.Value(0)
                GlobalVariables.Device(0).LoopNumber(0).PMBusReadBuffer(row, 2) = limit.Value(1)
                svp.cboPMBusCommands.SelectedIndex = svp.cboPMBusCommands.Items.IndexOf(limit.Key)
                svp.btnRunPMBusTest.PerformClick()
            Next
            ' The prompts are joined so one Contains searches every one; the load is asked for at
            ' 0.5 A above the 30 A limit and the input at 0.1 V below 7.5 V.
            Assert.Contains("load current to, or slightly above, 30.5A", String.Join("|", asked))
            Assert.Contains("input voltage to, or slightly below, 7.4V", String.Join("|", asked))
        Finally
            ' Stopped first so nothing is answered after the windows close.
            ok.Stop()
            svp.Close()
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ManhattanOcFaultLimitKeepsItsHalfAmpStep()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR38064", &H11, &H51, host)
        InitManhattanAddressDict()
        Try
            ' Manhattan's IOUT_OC_FAULT_LIMIT steps by 0.5 A: 117.5 A is mantissa 235 at exponent -1.
            Dim ocFault = Pick(Of C46UC)(loopPanel, "IOUT_OC_FAULT_LIMIT")
            ocFault.nudIoutOCFaultLimit.Value = 117.5D
            ' Checked before the write: the box keeps 117.5 instead of moving it to another step.
            Assert.Equal(117.5D, ocFault.nudIoutOCFaultLimit.Value)
            ocFault.btnWrite.PerformClick()
            ' The box is zeroed so the read must bring back 117.5.
            ocFault.nudIoutOCFaultLimit.Value = 0
            ocFault.btnRead.PerformClick()
            Assert.Equal(117.5D, ocFault.nudIoutOCFaultLimit.Value)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OcFaultLimitStepsBy2AAndShowsWriteAgainForASugarloaf()
        Dim host As Form = Nothing
        Dim loopPanel = OpenLoop("IR35221", &H12, &H52, host)
        Try
            Dim ocFault = Pick(Of C46UC)(loopPanel, "IOUT_OC_FAULT_LIMIT")
            ocFault.nudIoutOCFaultLimit.Value = 0
            ' One step up from 0 reaches 2 A, so this family steps by 2 A.
            ocFault.nudIoutOCFaultLimit.UpButton()
            Assert.Equal(2D, ocFault.nudIoutOCFaultLimit.Value)
            ' Loop index 2 of an Evsanor hides Write; a Sugarloaf chosen next can write again.
            SelectedLoopIndex = 2
            ocFault.CustomizeUC()
            Assert.False(ocFault.btnWrite.Visible)
            ' The device object is replaced outright, and CustomizeUC then sets Write's visibility
            ' from the new device and loop 0.
            Device(0) = New DeviceClass("XDPE132G5A")
            SelectedLoopIndex = 0
            ocFault.CustomizeUC()
            Assert.True(ocFault.btnWrite.Visible)
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SvidVoutOffsetLabelShowsTheVidVoltage()
        Dim panel As New HD5UC
        Try
            panel.CustomizeUC()
            ' VID 151 at 5 mV a step: (49 + 151) x 0.005 = 1 V.
            panel.nudVout.Value = 151
            Assert.Equal("1 V", panel.lblVout.Text)
        Finally
            ' The panel was never put on a form, so it is disposed directly.
            panel.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub IoutMaxAndPowerInLimitPanelsReadAndWriteTheDevice()
        Dim host As Form = Nothing
        OpenLoop("IR35221", &H12, &H52, host)
        Dim rail = Chip(&H52)
        Dim word = Function(code As Integer) rail.Peek(rail.Slot(0, code)) + 256 * rail.Peek(rail.Slot(0, code) + 1)
        Dim iout2Max As New HEAUC
        Dim powerInLimit As New HF0UC
        ' The panels are built directly, not through Pick, and placed on the host so they close
        ' with it.
        host.Controls.Add(iout2Max)
        host.Controls.Add(powerInLimit)
        Try
            ' MFR_IOUT2_MAX (EAh) 200 A.
            rail.Poke(rail.Slot(0, &HEA), 200)
            iout2Max.UpdateUC()
            Assert.Equal(200D, iout2Max.nudMfrIout2Max.Value)
            ' SYSTEM_PWR_IN_LIMIT (F0h) 0064h in LINEAR11: 100 x 2^0 = 100 W.
            rail.Poke(rail.Slot(0, &HF0), &H64)
            powerInLimit.UpdateUC()
            Assert.Equal(100D, powerInLimit.nudValue.Value)
            powerInLimit.nudValue.Value = 150
            powerInLimit.btnWrite.PerformClick()
            ' 150 W written at exponent 0 is word 0096h, 150.
            Assert.Equal(150, word(&HF0))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SviPmbusSelectPanelReadsBitZero()
        Dim host As Form = Nothing
        OpenLoop("IR35221", &H12, &H52, host)
        Dim rail = Chip(&H52)
        Dim selectPanel As New HE8UC
        host.Controls.Add(selectPanel)
        Try
            ' E8h bit 0: 1 selects PMBus, 0 SVI.
            rail.Poke(rail.Slot(0, &HE8), 1)
            selectPanel.UpdateUC()
            Assert.True(selectPanel.radPMBus.Checked)
            rail.Poke(rail.Slot(0, &HE8), 0)
            selectPanel.UpdateUC()
            Assert.True(selectPanel.radSVI.Checked)
        Finally
            host.Close()
        End Try
    End Sub

End Class
