Imports System.Runtime.CompilerServices

''' <summary>
''' Evsanor (IR35221 at 0x12) and EvsanorR1 (IR35221R1 at 0x13) screens as their device controls
''' open them, against the adapter stand-in's chips (stubs/adapter.ini).
''' </summary>
Public Class EvsanorTests

    ''' <summary>Connects the stand-in adapter, makes partNumber the only, selected device and reads it.</summary>
    Private Shared Function Connect(partNumber As String, address As Byte, <CallerFilePath> Optional source As String = "") As EmulatedChip
        ' CallerFilePath fills source with the path of this test file, so the adapter settings are
        ' found in stubs/adapter.ini beside the tests folder wherever the tests run. The variable
        ' is set before EmulatedAdapter.Current is read.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Path.Combine(Path.GetDirectoryName(source), "..", "stubs", "adapter.ini"))
        Dim chip As EmulatedChip = EmulatedAdapter.Current.ChipAt(address)
        ' Every chip register starts at zero, so a test sees only what it pokes. Poke and the
        ' single-byte READ_VIN and READ_IOUT writes in Telemetry rely on the untouched bits being
        ' zero.
        Array.Clear(chip.Memory, 0, chip.Memory.Length)
        ' The session is put online by hand: the handle is opened, UsbOk and OnlineMode are set,
        ' and the USB timer is started.
        SI_Open(0, hUSBDevice)
        UsbOk = True
        InitializeUsbTimer()
        OnlineMode = True
        Xscale = 1
        Yscale = 1
        Device.Clear()
        ' i2cOK = 2 is the state the MainForm test waits for after a scan, so the device counts as
        ' ready at once instead of waiting for a board poll.
        Dim dev As New DeviceClass(partNumber) With {.i2cAddress = address, .i2cOK = 2}
        ' Each loop talks PMBus at the address the emulated chip reports for that loop.
        dev.LoopNumber(0).PMBusAddress = chip.PMBusAddresses(0)
        dev.LoopNumber(1).PMBusAddress = chip.PMBusAddresses(1)
        Device.Add(dev)
        TotalDevice = 1
        SelectedDeviceIndex = 0
        Return chip
    End Function

    Private Shared Function Word(chip As EmulatedChip, register As stRegisterList) As Integer
        ' Register words are little-endian in chip memory: the low byte is at Address and the high
        ' byte at Address + 1. For example, 34 at Address and 12 at Address + 1 give &H1234.
        Dim value As Integer = chip.Memory(register.Address + 1) * 256 + chip.Memory(register.Address)
        ' Offset counts from the most significant bit, so the field is shifted down by 16 - Offset
        ' - Length and masked to Length bits. With Offset 2 and Length 6 the shift is 8 and the
        ' mask is 63, so &H1234 reads as &H12 And 63 = 18.
        Return (value >> (16 - register.Offset - register.Length)) And (2 ^ register.Length - 1)
    End Function

    Private Shared Sub Poke(chip As EmulatedChip, register As stRegisterList, value As Integer)
        ' This is the inverse of Word, using the same shift.
        Dim shift As Integer = 16 - register.Offset - register.Length
        Dim mask As Integer = (2 ^ register.Length - 1) << shift
        ' And binds looser than +, so the whole word is assembled before the field bits are
        ' cleared. Value must be non-negative and fit in Length bits, because it is shifted in
        ' without a mask.
        Dim w As Integer = (chip.Memory(register.Address + 1) * 256 + chip.Memory(register.Address) And Not mask) Or (value << shift)
        ' The word is split back into the little-endian byte order that Word reads.
        chip.Memory(register.Address) = CByte(w And &HFF)
        chip.Memory(register.Address + 1) = CByte(w >> 8)
    End Sub

    Private Shared Function Shown(Of T As Control)(control As T) As T
        ' A form is shown as it is. Any other control gets a fresh 760 x 640 host form, which
        ' stays open after the test.
        Dim host As Form = TryCast(control, Form)
        If host Is Nothing Then
            host = New Form With {.Size = New Size(760, 640)}
            host.Controls.Add(control)
        End If
        host.Show()
        ' Pumping messages once lets the Load and layout handlers run before the test reads or
        ' sets the controls.
        Application.DoEvents()
        Return control
    End Function

    ''' <summary>Answers the next message box with the button of the given text; asked gets the text of each box answered.</summary>
    Friend Shared Function Answer(buttonText As String, Optional asked As List(Of String) = Nothing) As Timer
        ' A WinForms timer still ticks while a modal message box runs its own message loop. That
        ' lets this handler answer boxes raised deep inside the code a test calls.
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name.Contains("MessageBox")).ToList
                                      ' The & is stripped because mnemonic markers are part of a
                                      ' button's Text. A box with no matching button is skipped
                                      ' and left open for a later tick or another Answer timer.
                                      Dim b = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = buttonText)
                                      If b Is Nothing Then Continue For
                                      ' The message text is read from the box's private
                                      ' msgbox_text field before the click closes it.
                                      asked?.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                      b.PerformClick()
                                  Next
                              End Sub
        user.Start()
        ' The caller owns the returned timer and must stop it, or it keeps answering boxes in
        ' later code.
        Return user
    End Function

    ''' <summary>The header texts of a tile tab's tiles.</summary>
    Private Shared Function Tiles(menu As TileMenuUC) As String()
        ' Each tile is a PictureBox whose first Label child is its header. First throws if a tile
        ' has no label.
        Return menu.Controls.OfType(Of PictureBox).Select(Function(p) p.Controls.OfType(Of Label).First.Text).ToArray
    End Function

    ''' <summary>Clicks the tile whose header reads header.</summary>
    Private Shared Sub ClickTile(menu As TileMenuUC, header As String)
        Dim label = menu.Controls.OfType(Of PictureBox).Select(Function(p) p.Controls.OfType(Of Label).First).First(Function(l) l.Text = header)
        ' Label has no PerformClick, so the protected OnClick is invoked through reflection to
        ' raise Click as a user's click would. First throws if no header matches.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(label, {EventArgs.Empty})
    End Sub

    ''' <summary>Both loops' READ_VIN and READ_IOUT (LINEAR11, exponent 0) and READ_VOUT (VOUT_MODE exponent -8).</summary>
    Private Shared Sub Telemetry(chip As EmulatedChip, vin As Integer, vout As Double, iout As Integer)
        For l = 0 To 1
            chip.Poke(chip.Slot(l, cmdREAD_VIN), CByte(vin))
            ' &H18 is -8 as a 5-bit two's-complement exponent, so READ_VOUT counts are in 1/256 V.
            chip.Poke(chip.Slot(l, cmdVOUT_MODE), &H18)
            ' With vout 1.5, the value is 384 = &H0180, so &H80 goes to the low byte and &H01 to
            ' the high byte. READ_VIN and READ_IOUT get only their low byte, which limits them to
            ' 0 to 255.
            chip.Poke(chip.Slot(l, cmdREAD_VOUT), CByte(CInt(vout * 256) And &HFF))
            chip.Poke(chip.Slot(l, cmdREAD_VOUT) + 1, CByte(CInt(vout * 256) >> 8))
            chip.Poke(chip.Slot(l, cmdREAD_IOUT), CByte(iout))
        Next
    End Sub

    Private Shared Function DevicePanel(frm As MainForm) As Panel
        ' pnlDevice is private to MainForm, so it is reached through reflection.
        Return CType(GetType(MainForm).GetField("pnlDevice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Panel)
    End Function

    Private Shared Function TabControlOf(Of T As Control)(deviceControl As Control, tabName As String) As T
        ' The page is looked up by its Name key. A missing page gives Nothing, and the next access
        ' throws.
        Return deviceControl.Controls.OfType(Of TabControl).First.TabPages(tabName).Controls.OfType(Of T).First
    End Function

    <Fact>
    Public Sub MainFormShowsTheDeviceControlOfEachFamilyWithEveryScreen()
        Connect("IR35221", &H12)
        ' Connect made the chips reachable. The device list and board are then emptied so that
        ' only the scan below fills them.
        Device.Clear() : TotalDevice = 0 : Board = New BoardClass()
        DoNotShowScanOptionAgain = True
        CheckBoardStatus = True
        Dim frm As New MainForm
        frm.Show()
        frm.tsbPopulateDevice.PerformClick()
        ' The board status poll marks the chips ready.
        Dim until As Date = Now.AddSeconds(10)
        ' This waits up to 10 s for every scanned device to reach state 2. An empty list ends the
        ' wait at once.
        While Device.Any(Function(d) d.i2cOK <> 2) AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Dim nodes = frm.trvDeviceMgr.Nodes(0).Nodes.Cast(Of TreeNode).ToList
        For Each part In {"IR35221", "IR35221R1"}
            ' The tree's child nodes are taken to be in the same order as Device, so a device's
            ' list index is also its node index.
            frm.trvDeviceMgr.SelectedNode = nodes(Device.FindIndex(Function(d) d.PartNumber = part))
            Application.DoEvents()
            Dim deviceControl As Control = DevicePanel(frm).Controls(0)
            Assert.IsType(If(part = "IR35221", GetType(EvsanorDeviceUC), GetType(EvsanorR1DeviceUC)), deviceControl)
            ' IsAssignableFrom accepts EvsanorRegisterMapUC or any type derived from it, so one
            ' check serves both parts.
            Assert.IsAssignableFrom(Of EvsanorRegisterMapUC)(TabControlOf(Of RegisterMapGridUC)(deviceControl, "tabRegisterMap"))
            Assert.Contains("Protection", Tiles(TabControlOf(Of TileMenuUC)(deviceControl, "tabDesignTools")))
            Assert.Contains("Security", Tiles(TabControlOf(Of TileMenuUC)(deviceControl, "tabUtilities")))
        Next
        ' After the loop the panel holds the IR35221R1 control, so this check is on the R1 design
        ' tools.
        Assert.Contains("System Settings", Tiles(TabControlOf(Of TileMenuUC)(DevicePanel(frm).Controls(0), "tabDesignTools")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RegisterMapWritesAFieldToTheChip()
        Dim chip = Connect("IR35221R1", &H13)
        Dim map = Shown(New EvsanorR1RegisterMapUC())
        map.chkExpandAll.Checked = True
        ' Field nodes sit one level below the group nodes and are found by Name. Expanding all
        ' first makes the whole tree available.
        map.trvRegMap.SelectedNode = map.trvRegMap.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Name = "fixed_ovp_thresh")
        map.txtFieldValue.Text = "2"
        map.btnApplyField.PerformClick()
        ' The value is read from chip memory, not the device buffer, so it proves the write
        ' reached the adapter.
        Assert.Equal(2, Word(chip, EvsanorR1.FIXED_OVP_THRESH))
    End Sub

    <Fact>
    Public Sub ConfigFileSavedWithPasswordLoadsBack()
        Connect("IR35221", &H12)
        Dim file As String = Path.GetTempFileName()
        ' A marker byte is put in the buffer that SaveMap writes out.
        Device(0).Buffer(&H434) = "A7"
        Dim user As New Timer With {.Interval = 50}
        ' The password dialog that SaveMap raises is filled with 1234 and confirmed on each tick
        ' while it is open.
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.OfType(Of EvsanorRegMapPassword).ToList
                                      f.txtPassword.Text = "1234"
                                      f.btnOK.PerformClick()
                                  Next
                              End Sub
        user.Start()
        Dim map = Shown(New EvsanorRegisterMapUC())
        map.GetType.GetMethod("SaveMap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(map, {New SaveFileDialog With {.FileName = file}})
        user.Stop()
        ' The buffer byte is cleared so that A7 can only come back from the file.
        Device(0).Buffer(&H434) = "00"
        Dim regs() As String = EvsanorRegisterMapUC.LoadEvsanorRegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("A7", regs(&H434))
        ' The high byte 12 of the entered 1234 is expected at Address + 1, which is the high-byte
        ' slot in the layout Word reads.
        Assert.Equal("12", regs(Evsanor.USER_PASSWORD.Address + 1))
        ' An R0 file is refused as an R1 map.
        Dim refuse = Answer("OK")
        Assert.Null(EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(0, New OpenFileDialog With {.FileName = file}))
        refuse.Stop()
    End Sub

    <Fact>
    Public Sub MultipleConfigFileImagePickedInTheMicSelectorLoads()
        Connect("IR35221R1", &H13)
        Dim form = Shown(New EvsanorMultipleConfigFileGenerator("EvsanorR1"))
        Dim rows = form.pnlConfigFiles.Controls.OfType(Of EvsanorR1ProgrammerListUC).ToList
        EvsanorR1ConfigData(0, &H22) = "01" : rows(0).FileName = "first.txt"
        EvsanorR1ConfigData(1, &H22) = "02" : rows(1).FileName = "second.txt"
        ' GetTempFileName also creates an empty file at its own path. Only the name with .mic
        ' added is written to.
        Dim mic As String = Path.GetTempFileName() & ".mic"
        ' WriteMicFile is private, so it is invoked through reflection with the first two rows as
        ' the images.
        form.GetType.GetMethod("WriteMicFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {mic, rows.Take(2).Cast(Of UserControl).ToList})
        ' The user picks the second image in the MIC file selector.
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.OfType(Of EvsanorR1MicFileSelector).ToList
                                      f.cboConfigSelector.SelectedIndex = 1
                                      f.btnOK.PerformClick()
                                  Next
                              End Sub
        user.Start()
        Dim regs() As String = EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(0, New OpenFileDialog With {.FileName = mic})
        user.Stop()
        ' The 02 proves the second image was read, not the first.
        Assert.Equal("02", regs(&H22))
    End Sub

    <Fact>
    Public Sub ComparatorMarksTheDifferingWords()
        Connect("IR35221", &H12)
        Dim form = Shown(New EvsanorComparator)
        Dim sides = form.Controls.OfType(Of EvsanorComparatorUC).ToArray
        ' There are 3072 bytes, all 00, so the only difference between the sides is the one set
        ' next.
        Dim regs = Enumerable.Repeat("00", 3072).ToArray
        sides(0).ShowMap(regs)
        regs(&H22) = "01"
        sides(1).ShowMap(regs)
        form.btnCompare.PerformClick()
        ' Cell (2, 2) is expected to show the word that holds &H22 in Tomato, and its neighbour
        ' (1, 2) in the same row to stay White.
        Assert.Equal(Color.Tomato, sides(0).dgvRegisterMap(2, 2).Style.BackColor)
        Assert.Equal(Color.White, sides(0).dgvRegisterMap(1, 2).Style.BackColor)
        ' A second compare colours only what differs now.
        regs(&H22) = "00"
        sides(1).ShowMap(regs)
        form.btnCompare.PerformClick()
        ' Once the maps agree again, the earlier Tomato is cleared, so each compare repaints from
        ' scratch.
        Assert.Equal(Color.White, sides(0).dgvRegisterMap(2, 2).Style.BackColor)
    End Sub

    <Fact>
    Public Sub AtaFormShowsAndWritesTheLoopSettings()
        Dim chip = Connect("IR35221R1", &H13)
        ' The field is set in the chip, and the device read then copies it into the buffer the
        ' form opens from.
        Poke(chip, EvsanorR1.L0_FC_HTH, 5)
        i2cReadEvsanorR1Device()
        Dim form = Shown(New EvsanorR1ATA)
        Dim loop1 = form.Controls.OfType(Of EvsanorR1ATAUC).First
        Assert.Equal(5D, loop1.nudFcHth.Value)
        loop1.nudFcP.Value = 3
        form.btnOK.PerformClick()
        Assert.Equal(3, Word(chip, EvsanorR1.L0_FC_P))
        ' HTH is still 5 after OK, so writing FC_P left the other fields of the word as they were.
        Assert.Equal(5, Word(chip, EvsanorR1.L0_FC_HTH))
    End Sub

    <Fact>
    Public Sub LoadlineFormShowsAndWritesTheLoopSettings()
        Dim chip = Connect("IR35221", &H12)
        Poke(chip, Evsanor.L1_TC_OFFSET, 6)
        i2cReadEvsanorDevice()
        Dim form = Shown(New EvsanorLoadlineNTC)
        Dim loops = form.Controls.OfType(Of EvsanorLoadlineNtcUC).ToArray
        ' loops(1) is the second loop, which matches the L1 field poked above.
        Assert.Equal(6D, loops(1).nudTcOffset.Value)
        loops(0).nudLoadlineBW.Value = 9
        form.btnApply.PerformClick()
        Assert.Equal(9, Word(chip, Evsanor.L0_LOADLINE_BW))
        Assert.Equal(6, Word(chip, Evsanor.L1_TC_OFFSET))
    End Sub

    <Fact>
    Public Sub OffsetFormWritesTheIoutOffsetAsLinear11()
        Dim chip = Connect("IR35221R1", &H13)
        Dim form = Shown(New EvsanorR1Offset)
        form.nudLoop1IoutOffset.Value = 1.5D
        form.btnOK.PerformClick()
        ' &HF006 has exponent bits 11110 (-2) and mantissa 6, and 6 x 2^-2 is 1.5.
        Assert.Equal(&HF006, chip.Memory(chip.Slot(0, cmdIOUT_CAL_OFFSET) + 1) * 256 + chip.Memory(chip.Slot(0, cmdIOUT_CAL_OFFSET)))
    End Sub

    <Fact>
    Public Sub ProtectionFormOpensWithTheDeviceValuesAndKeepsTheVinOvResponse()
        Dim chip = Connect("IR35221R1", &H13)
        Poke(chip, EvsanorR1.L0_CMD_OT_FAULT_LIMIT, 110)
        ' The bytes C0 and E0 make the word &HE0C0: exponent 11100 (-4) and mantissa &HC0 (192),
        ' so 192 / 16 is 12.
        chip.Memory(chip.Slot(0, cmdVIN_OV_FAULT_LIMIT)) = &HC0 : chip.Memory(chip.Slot(0, cmdVIN_OV_FAULT_LIMIT) + 1) = &HE0
        i2cReadEvsanorR1Device()
        Dim form = Shown(New EvsanorR1Protection)
        Assert.Equal(110, form.trkLoop1MaxTemp.Value)
        Assert.Equal("110 C", form.lblL1OTP.Text)
        form.cboVin1OVResponse.SelectedIndex = 1
        form.btnApply.PerformClick()
        ' Response index 1 is expected to write the byte &H80.
        Assert.Equal(&H80, CInt(chip.Memory(chip.Slot(0, cmdVIN_OV_FAULT_RESPONSE))))
        ' Applying the response must leave the limit word as it was read.
        Assert.Equal(&HE0C0, chip.Memory(chip.Slot(0, cmdVIN_OV_FAULT_LIMIT) + 1) * 256 + chip.Memory(chip.Slot(0, cmdVIN_OV_FAULT_LIMIT)))
        Assert.Equal(110, Word(chip, EvsanorR1.L0_CMD_OT_FAULT_LIMIT))
    End Sub

    <Fact>
    Public Sub ConfigurationCheckerProposesPowerGoodOnFromTheVoutCommand()
        Dim chip = Connect("IR35221", &H12)
        Poke(chip, Evsanor.L0_CMD_VOUT_MODE, &H18)
        ' At exponent -8, 284 counts is 1.109375 V.
        Poke(chip, Evsanor.L0_CMD_VOUT_COMMAND, 284)
        i2cReadEvsanorDevice()
        Dim form = Shown(New EvsanorConfigurationChecker)
        form.btnCheck.PerformClick()
        ' 0.9 * 284 counts is 255.6, which rounds to 256 (&H0100).
        Dim row = form.lvwChecker.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "POWER_GOOD_ON")
        ' The fifth column holds the proposed value in VOUT counts, and 256 counts is 1.0 V at
        ' that exponent.
        Assert.Equal("256", row.SubItems(4).Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub PidPresetSavesAndLoadsTheCompensator()
        Connect("IR35221R1", &H13)
        Dim form = Shown(New EvsanorR1PID)
        Dim pid = form.Controls.OfType(Of EvsanorR1PIDUC).First(Function(p) p.LoopNumber = 0)
        SetValue(pid.nudKp, 40)
        pid.btnSavePID.PerformClick()
        SetValue(pid.nudKp, 10)
        ' The Kp of 40 comes back from the saved preset over the 10 set in between.
        pid.btnLoadPID.PerformClick()
        Assert.Equal(40D, pid.nudKp.Value)
    End Sub

    <Fact>
    Public Sub PoleZeroToPidOnFivePhasesShowsTheKpCodeWithTheFivePhaseOffset()
        Dim chip = Connect("IR35221R1", &H13)
        ' Five phases on loop 1: the registers hold the count minus one.
        Poke(chip, EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX, 4)
        Poke(chip, EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM, 4)
        ' The device read happens before the form opens, so the form sees five phases.
        i2cReadEvsanorR1Device()
        Dim form = Shown(New EvsanorR1PID)
        Dim pid = form.Controls.OfType(Of EvsanorR1PIDUC).First(Function(p) p.LoopNumber = 0)
        ' 12 dB is Kp code 36; five phases show it as 36 + 5, which the decoder takes 5 off again.
        SetValue(pid.nudPoleZeroGain, 12)
        pid.btnPoleZero2Pid.PerformClick()
        Assert.Equal(41D, pid.nudKp.Value)
        ' The code is read back from the register buffer, where it is stored as 41 as well.
        Assert.Equal(41, GetWordRegisterValue(0, EvsanorR1.L0_KP))
    End Sub

    <Fact>
    Public Sub PhaseCurrentCalibrationOfAnR1DeviceDrivesTheLoad()
        Connect("IR35221R1", &H13)
        ' CheckBoardStatus is saved and put back after the run, so later tests see the same
        ' polling setting.
        Dim polling As Boolean = CheckBoardStatus
        Dim form = Shown(New EvsanorR1PhaseCurrentCalibration)
        ' The calibration's question is answered No, which ends the run with the cancel message
        ' checked below.
        Dim no = Answer("No")
        form.btnCalibratePhaseCurrent.PerformClick()
        no.Stop()
        CheckBoardStatus = polling
        Assert.Contains("Connection successful!", form.txtCalibratePhaseCurrentsOutput.Text)
        Assert.Contains("User cancelled", form.txtCalibratePhaseCurrentsOutput.Text)
        Dim response As String = ""
        ' GeneralAccess returns 0 with the load state in response. Off means the cancelled run
        ' left the load switched off.
        Assert.Equal(0UL, GeneralAccess("0 Read Load", response, 127))
        Assert.Equal("Off", response)
    End Sub

    <Fact>
    Public Sub PhaseCurrentCalibrationOfAnR1DeviceRunsItsSecondPassWithThe42ALimit()
        Dim chip = Connect("IR35221R1", &H13)
        Poke(chip, EvsanorR1.L0_ICC_MAX, 40)
        ' Loop 1's first phase reads 1 A high (offset code 4), so the first pass mends it and a second pass runs.
        Poke(chip, EvsanorR1.PH1_CURRENT_OFFSET, 4)
        Dim polling As Boolean = CheckBoardStatus
        Dim form = Shown(New EvsanorR1PhaseCurrentCalibration)
        ' IOUT_OC_FAULT_LIMIT of loop 1 each time 32 A is set on the phase
        Dim limits As New List(Of Integer)
        AddHandler form.txtCalibratePhaseCurrentsOutput.TextChanged,
            Sub()
                If form.txtCalibratePhaseCurrentsOutput.Text.EndsWith("Set Current to 32 A" & Environment.NewLine) Then
                    ' TextChanged fires on each appended line. The limit word is read from chip
                    ' memory just after a 32 A step is logged, low byte first.
                    limits.Add(chip.Peek(chip.Slot(0, &H46) + 1) * 256 + chip.Peek(chip.Slot(0, &H46)))
                End If
            End Sub
        Dim yes = Answer("Yes")
        form.btnCalibratePhaseCurrent.PerformClick()
        yes.Stop()
        CheckBoardStatus = polling
        Assert.Contains("Run #2", form.txtCalibratePhaseCurrentsOutput.Text)
        ' 42 A at exponent +1, the only exponent the part accepts: 21 x 2.
        Assert.Equal({&H815, &H815}, limits.ToArray)
    End Sub

    <Fact>
    Public Sub PhaseCurrentCalibrationWritesThePhaseGainAndOffsetItComputed()
        Dim chip = Connect("IR35221", &H12)
        Poke(chip, Evsanor.L0_ICC_MAX, 40)
        ' Loop 1's first phase reads 7/8 of its current (gain code -16) plus 1 A (offset code 4).
        Poke(chip, Evsanor.ISNS_USER_GAIN_PHASE_1, 48)
        Poke(chip, Evsanor.PH1_CURRENT_OFFSET, 4)
        Dim polling As Boolean = CheckBoardStatus
        Dim output As String = ""
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  ' The tile opens the calibration form from inside ClickTile, so
                                  ' this timer drives it. The timer stops first so the run starts
                                  ' only once.
                                  Dim form = Application.OpenForms.OfType(Of EvsanorPhaseCurrentCalibration).FirstOrDefault(Function(f) f.Visible)
                                  If form Is Nothing Then Exit Sub
                                  user.Stop()
                                  Dim yes = Answer("Yes")
                                  form.btnCalibratePhaseCurrent.PerformClick()
                                  yes.Stop()
                                  ' The output is copied before Close, because the form is no
                                  ' longer reachable once ClickTile returns.
                                  output = form.txtCalibratePhaseCurrentsOutput.Text
                                  form.Close()
                              End Sub
        user.Start()
        ClickTile(Shown(New EvsanorDesignToolsUC), "Phase Current Calibration")
        user.Dispose()
        CheckBoardStatus = polling
        Assert.Contains("completed successfully", output)
        ' Both codes return to 0, so the correction that was written cancels the injected gain and
        ' offset error.
        Assert.Equal(0, Word(chip, Evsanor.ISNS_USER_GAIN_PHASE_1))
        Assert.Equal(0, Word(chip, Evsanor.PH1_CURRENT_OFFSET))
    End Sub

    <Fact>
    Public Sub SecurityWritesTheProtectionAndRefusesLockForeverWithoutOverride()
        Dim chip = Connect("IR35221", &H12)
        Dim form = Shown(New EvsanorSecurity)
        form.radReadConfiguration.Checked = True
        ' Read-configuration protection is expected to store 1 in READ_PROTECT_SECTION.
        form.btnApply.PerformClick()
        Assert.Equal(1, Word(chip, Evsanor.READ_PROTECT_SECTION))
        form.radWriteLockForever.Checked = True
        Dim ok = Answer("OK")
        form.btnApply.PerformClick()
        ok.Stop()
        ' A write mode of 0 means the refused lock-forever request wrote nothing.
        Assert.Equal(0, Word(chip, Evsanor.WRITE_PROTECT_MODE))
    End Sub

    <Fact>
    Public Sub DataLoggerWritesTheTelemetryAsTheChipChangesIt()
        Dim chip = Connect("IR35221", &H12)
        Telemetry(chip, 12, 1, 25)
        ' Polling must be on so the device's loop status values follow the chip.
        CheckBoardStatus = True
        Dim csv = Path.Combine(Path.GetTempPath(), "evsanor-logger.csv")
        IO.File.Delete(csv)
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  Dim logger = Application.OpenForms.OfType(Of EvsanorDataLogger).FirstOrDefault(Function(f) f.Visible)
                                  If logger Is Nothing Then Exit Sub
                                  user.Stop()
                                  ' The remaining time is read from the minute and second
                                  ' counters.
                                  Dim secondsLeft = Function() logger.nudDataLogM.Value * 60 + logger.nudDataLogS.Value
                                  logger.nudLogInterval.Value = 3
                                  logger.nudDataLogM.Value = 1
                                  Dim save = MainFormTests.AnswerFileDialog(csv)
                                  logger.btnDataLog.PerformClick()
                                  save.Dispose()
                                  For Each vin In {12, 11}
                                      If vin = 11 Then Telemetry(chip, 11, 1.5, 30)
                                      ' The test waits until the polled VIN shows the new value.
                                      ' It then waits for the countdown to drop 4 s, which is more
                                      ' than one 3 s log interval, so at least one row holds these
                                      ' values.
                                      MainFormTests.WaitFor(Function() Device(0).LoopNumber(1)(LOOPSTATUS_VIN) = vin, 10000)
                                      Dim left = secondsLeft()
                                      MainFormTests.WaitFor(Function() secondsLeft() <= left - 4, 10000)
                                  Next
                                  ' The second click on the same button ends logging before the
                                  ' form closes.
                                  logger.btnDataLog.PerformClick()
                                  logger.Close()
                              End Sub
        user.Start()
        ClickTile(Shown(New EvsanorUtilitiesUC), "Data Logger")
        user.Dispose()
        Dim rows = IO.File.ReadAllLines(csv)
        IO.File.Delete(csv)
        ' The row holds VIN, then VOUT and IOUT for each of the two loops, which carry identical
        ' values.
        Assert.Contains("12.0,1.000,25.00,1.000,25.00", rows)
        Assert.Contains("11.0,1.500,30.00,1.500,30.00", rows)
    End Sub

    <Fact>
    Public Sub R1DecoderListsTheR1Registers()
        Connect("IR35221R1", &H13)
        Dim level As String = Board.UserLevel
        ' The user level is raised before the form is built and restored once the rows have been
        ' read.
        Board.UserLevel = "FAE"
        Dim form = Shown(New EvsanorR1RegMapDecoder)
        Dim rows = form.lvwLoop1RegDecode.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
        Board.UserLevel = level
        Assert.NotEmpty(rows)
        Assert.DoesNotContain("Enable Forced Off-time", rows)
    End Sub

End Class
