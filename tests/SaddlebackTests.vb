Imports System.IO
Imports System.Runtime.CompilerServices
Imports Xunit

''' <summary>
''' Saddleback (IR35223 at 0x14) and SaddlebackR1 (IR35219 at 0x15) screens as their device controls
''' open them, against the adapter stand-in's chips (stubs/adapter.ini); then the rules those jobs rest on.
''' </summary>
Public Class SaddlebackTests

    ''' <summary>Connects the stand-in adapter, makes partNumber the only, selected device and reads it.</summary>
    Private Shared Function Connect(partNumber As String, address As Byte, <CallerFilePath> Optional source As String = "") As EmulatedChip
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Path.Combine(Path.GetDirectoryName(source), "..", "stubs", "adapter.ini"))
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() UsbOk)
        Dim chip As EmulatedChip = EmulatedAdapter.Current.ChipAt(address)
        ' Every chip register starts at zero for each test, so only values poked afterwards are
        ' non-zero; this also wipes the chip's own address fields.
        Array.Clear(chip.Memory, 0, chip.Memory.Length)
        OnlineMode = True
        Xscale = 1 : Yscale = 1
        Device.Clear()
        ' The device's I2C address and both loops' PMBus addresses are taken from the emulated
        ' chip, so reads and writes go to chip.Memory.
        Dim dev As New DeviceClass(partNumber) With {.i2cAddress = address, .i2cOK = 2}
        dev.LoopNumber(0).PMBusAddress = chip.PMBusAddresses(0)
        dev.LoopNumber(1).PMBusAddress = chip.PMBusAddresses(1)
        Device.Add(dev)
        ' Kept in step with the one-entry Device list.
        TotalDevice = 1
        SelectedDeviceIndex = 0
        Return chip
    End Function

    ''' <summary>
    ''' Reads a field straight from chip memory: the word is little-endian and Offset counts from
    ''' its top bit. For Offset 4 and Length 4, bytes &amp;H34 then &amp;H12 make &amp;H1234, which
    ''' shifts right by 8 to &amp;H12 and masks with 15 to 2.
    ''' </summary>
    Private Shared Function Word(chip As EmulatedChip, register As stRegisterList) As Integer
        Dim value As Integer = chip.Memory(register.Address + 1) * 256 + chip.Memory(register.Address)
        Return (value >> (16 - register.Offset - register.Length)) And (2 ^ register.Length - 1)
    End Function

    ''' <summary>
    ''' A read-modify-write of one field: its bits are cleared and value is ORed in at the same
    ''' shift Word uses, leaving the rest of the word as it was; value is not masked, so it must fit
    ''' in Length bits.
    ''' </summary>
    Private Shared Sub Poke(chip As EmulatedChip, register As stRegisterList, value As Integer)
        Dim shift As Integer = 16 - register.Offset - register.Length
        Dim mask As Integer = (2 ^ register.Length - 1) << shift
        Dim w As Integer = (chip.Memory(register.Address + 1) * 256 + chip.Memory(register.Address) And Not mask) Or (value << shift)
        ' Stored back low byte first, matching how Word reads it.
        chip.Memory(register.Address) = CByte(w And &HFF)
        chip.Memory(register.Address + 1) = CByte(w >> 8)
    End Sub

    ''' <summary>
    ''' Pumps the message loop while polling, so timers and form handlers keep running; after ten
    ''' seconds the final Assert fails the test instead of letting it hang.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' Depth-first, each control before its children; c itself is not included.
    ''' </summary>
    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>The device control MainForm shows for the selected node, on a shown form.</summary>
    Private Shared Function Shown(Of T As Control)(uc As T) As T
        ' Hosting the control in a shown form and pumping messages once lets its load handlers run
        ' before the test touches it; the host is left open.
        Dim host As New Form With {.Size = New Size(900, 700)}
        host.Controls.Add(uc)
        host.Show()
        Application.DoEvents()
        Return uc
    End Function

    ''' <summary>Clicks the tab tabName of the device control and the tile whose header reads tile.</summary>
    Private Shared Sub ClickTile(deviceControl As Control, tabName As String, tile As String)
        ' Uses the first TabControl found and selects the page by its name, not its caption.
        Dim tabs = Descendants(deviceControl).OfType(Of TabControl).First
        tabs.SelectedTab = tabs.TabPages(tabName)
        Application.DoEvents()
        ' First throws when no label on the page has exactly this text, which fails the test.
        Dim label = Descendants(tabs.TabPages(tabName)).OfType(Of Label).First(Function(l) l.Text = tile)
        ' Label has no PerformClick, so the protected OnClick is called by reflection to raise
        ' Click as a user's click would.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(label, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a tile; user acts on the dialog of type T it opens, as a user would, and closes it.</summary>
    Private Shared Sub Open(Of T As Form)(deviceControl As Control, tabName As String, tile As String, user As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing)
        ' The user's actions run from a timer Tick and not after ClickTile, so they still happen
        ' when the tile opens its dialog with ShowDialog and the click does not return until that
        ' dialog closes.
        Dim seen As Boolean = False
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim frm = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                   ' Keeps polling until a visible T exists and, when ready is
                                   ' given, ready says the dialog is filled in.
                                   If frm Is Nothing OrElse (ready IsNot Nothing AndAlso Not ready(frm)) Then Exit Sub
                                   ' Stopped before user runs, so a later tick cannot start the
                                   ' actions a second time.
                                   timer.Stop()
                                   seen = True
                                   Try
                                       user(frm)
                                   Finally
                                       ' Closing in Finally keeps a failed assertion from leaving
                                       ' the dialog open and the click blocked.
                                       If frm.Visible Then frm.Close()
                                   End Try
                               End Sub
        timer.Start()
        ClickTile(deviceControl, tabName, tile)
        ' seen stays False when no matching dialog appeared before the click returned, and the
        ' test then fails.
        timer.Stop()
        Assert.True(seen)
    End Sub

    ''' <summary>Answers the next message box with the button of the given text.</summary>
    Private Shared Function Answer(buttonText As String) As Timer
        ' Every 100 ms, clicks the matching button on each open form whose type name contains
        ' MessageBox, comparing with mnemonic ampersands removed; it answers every such box until
        ' the caller stops the returned timer.
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name.Contains("MessageBox")).ToList
                                      Dim b = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = buttonText)
                                      If b IsNot Nothing Then b.PerformClick()
                                  Next
                              End Sub
        user.Start()
        Return user
    End Function

    ' ---- jobs ----

    <Fact>
    Public Sub MainFormShowsTheDeviceControlOfEachFamily()
        ' With the adapter variable cleared the USB timer finds no adapter, so MainForm starts
        ' offline with an empty board.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() Not UsbOk)
        Device.Clear() : TotalDevice = 0 : SelectedDeviceIndex = 0
        Board = New BoardClass()
        Dim frm As New MainForm
        frm.Show()
        Try
            Dim login As New Timer With {.Interval = 50}
            ' Answers the UserLevelForm once, then stops itself.
            AddHandler login.Tick, Sub()
                                       For Each f In Application.OpenForms.OfType(Of UserLevelForm).ToList
                                           login.Stop()
                                           f.txtPassword.Text = "MOUNTAIN"
                                           f.btnOK.PerformClick()
                                       Next
                                   End Sub
            login.Start()
            ' The login timer is started before the logo click so the user level form it raises
            ' gets answered; each menu click adds one device, and the families check further down
            ' confirms they were added in this order.
            frm.tsbIRLogo.PerformClick()
            frm.tsmIR35223.PerformClick()
            frm.tsmIR35219.PerformClick()
            ' Selecting a board node replaces the shown device control with the one for that
            ' node's family.
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(0)
            Application.DoEvents()
            Assert.Single(Descendants(frm).OfType(Of SaddlebackDeviceUC))
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(1)
            Application.DoEvents()
            Assert.Equal({"Saddleback", "SaddlebackR1"}, Device.Select(Function(d) d.Family).ToArray)
            Assert.Single(Descendants(frm).OfType(Of SaddlebackR1DeviceUC))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AtaShowsAndWritesTheLoopSettings()
        ' Values are poked before the device read so they reach the device buffer the dialog opens
        ' with.
        Dim chip = Connect("IR35223", &H14)
        Poke(chip, Saddleback.L0_FC_HTH, 5)
        i2cReadSaddlebackDevice()
        Open(Of SaddlebackATA)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "ATA",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of SaddlebackATAUC).First
                Assert.Equal(5D, loop1.nudFcHth.Value)
                loop1.nudFcP.Value = 3
                f.btnOK.PerformClick()
            End Sub)
        ' nudFcP lands in L0_P_BOOST, while L0_FC_HTH keeps the poked 5, so the write leaves alone
        ' the fields it was not asked to change.
        Assert.Equal(3, Word(chip, Saddleback.L0_P_BOOST))
        Assert.Equal(5, Word(chip, Saddleback.L0_FC_HTH))
    End Sub

    <Fact>
    Public Sub LoadlineShowsAndWritesTheLoopSettings()
        Dim chip = Connect("IR35219", &H15)
        ' An L1 field, shown by the dialog's second loop control.
        Poke(chip, SaddlebackR1.L1_TC_OFFSET, 6)
        i2cReadSaddlebackR1Device()
        Open(Of SaddlebackR1LoadlineNTC)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "Loadline / NTC",
            Sub(f)
                Dim loops = f.Controls.OfType(Of SaddlebackR1LoadlineNtcUC).ToArray
                Assert.Equal(6D, loops(1).nudTcOffset.Value)
                loops(0).nudLoadlineBW.Value = 9
                f.btnApply.PerformClick()
            End Sub)
        ' The L0 bandwidth typed in the first control is written, and the L1 offset keeps its
        ' poked value.
        Assert.Equal(9, Word(chip, SaddlebackR1.L0_LOADLINE_BW))
        Assert.Equal(6, Word(chip, SaddlebackR1.L1_TC_OFFSET))
    End Sub

    <Fact>
    Public Sub ProtectionOpensWithTheDeviceValuesAndKeepsTheVinOvResponse()
        Dim chip = Connect("IR35223", &H14)
        Poke(chip, Saddleback.L0_CMD_OT_FAULT_LIMIT, 110)
        ' The raw VIN OV limit word &HE0C0 is set byte by byte, low byte first, so its exact bits
        ' can be compared after the apply.
        chip.Memory(Saddleback.L0_CMD_VIN_OV_FAULT_LIMIT.Address) = &HC0 : chip.Memory(Saddleback.L0_CMD_VIN_OV_FAULT_LIMIT.Address + 1) = &HE0
        i2cReadSaddlebackDevice()
        Open(Of SaddlebackProtection)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "Protection",
            Sub(f)
                Assert.Equal(110, f.trkLoop1MaxTemp.Value)
                Assert.Equal("110 C", f.lblL1OTP.Text)
                f.cboVin1OVResponse.SelectedIndex = 1
                f.btnApply.PerformClick()
            End Sub)
        ' Choosing the second response entry writes &H80 to the response field, while the limit
        ' word and the poked temperature limit stay unchanged.
        Assert.Equal(&H80, Word(chip, Saddleback.L0_CMD_VIN_OV_FAULT_RESPONSE))
        Assert.Equal(&HE0C0, chip.Memory(Saddleback.L0_CMD_VIN_OV_FAULT_LIMIT.Address + 1) * 256 + chip.Memory(Saddleback.L0_CMD_VIN_OV_FAULT_LIMIT.Address))
        Assert.Equal(110, Word(chip, Saddleback.L0_CMD_OT_FAULT_LIMIT))
    End Sub

    <Fact>
    Public Sub ProtectionWritesAFixedUvpBelowVoutWhenTheOvpIsRelative()
        Dim chip = Connect("IR35223", &H14)
        ' VOUT_MODE exponent -8 and READ_VOUT 1 V (256 steps) in loop 1.
        chip.Memory(&H600 + 2 * &H20) = &H18 : chip.Memory(&H600 + 2 * &H8B + 1) = 1
        i2cReadSaddlebackDevice()
        Open(Of SaddlebackProtection)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "Protection",
            Sub(f)
                ' Relative OVP on, relative UVP off and the first fixed UVP threshold: the
                ' combination under which the UVP limit is written as a fixed value below the read
                ' VOUT.
                f.cboLoop1ReltiveOVPThrEn.SelectedIndex = 1
                f.cboLoop1ReltiveUVPThrEn.SelectedIndex = 0
                f.cboLoop1UvpThreshold.SelectedIndex = 0
                f.btnApply.PerformClick()
            End Sub)
        ' 1 V - 0.05 V = 0.95 V, 243 steps of 1/256 V.
        Assert.Equal(243, chip.Memory(Saddleback.L0_CMD_VOUT_UV_FAULT_LIMIT.Address + 1) * 256 + chip.Memory(Saddleback.L0_CMD_VOUT_UV_FAULT_LIMIT.Address))
    End Sub

    <Fact>
    Public Sub PowerSavingOpensWithTheDeviceValuesAndWritesThem()
        Dim chip = Connect("IR35219", &H15)
        Poke(chip, SaddlebackR1.L0_LE_TH, 3)
        Poke(chip, SaddlebackR1.LOOP_1_PHASE1_THRESH, 4)
        i2cReadSaddlebackR1Device()
        Open(Of SaddlebackR1PowerSaving)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "Power Saving",
            Sub(f)
                ' The raw code 3 appears unchanged, while the phase threshold label shows the
                ' poked 4 converted to amperes.
                Assert.Equal(3D, f.nudLoop1LeTh.Value)
                Assert.Equal("8 A", f.lblLoop1Phase1Thresh.Text)
                f.chkLoop2AutoPsMode.Checked = True
                f.btnApply.PerformClick()
            End Sub)
        ' Ticking the loop 2 box writes 1 to the L1 auto mode field, and the poked L0 threshold
        ' survives the apply.
        Assert.Equal(1, Word(chip, SaddlebackR1.L1_AUTO_PS_MODE))
        Assert.Equal(3, Word(chip, SaddlebackR1.L0_LE_TH))
    End Sub

    <Fact>
    Public Sub SecurityWritesTheProtectionAndRefusesLockForeverWithoutOverride()
        Dim chip = Connect("IR35219", &H15)
        Open(Of SaddlebackR1Security)(Shown(New SaddlebackR1DeviceUC), "tabUtilities", "Security",
            Sub(f)
                ' The read-protect choice is applied first; the lock-forever apply then raises a
                ' message box, answered OK, and must leave the write protect mode at 0.
                f.radReadConfiguration.Checked = True
                f.btnApply.PerformClick()
                f.radWriteLockForever.Checked = True
                Dim ok = Answer("OK")
                f.btnApply.PerformClick()
                ok.Stop()
            End Sub)
        Assert.Equal(1, Word(chip, SaddlebackR1.READ_PROTECT_SECTION))
        Assert.Equal(0, Word(chip, SaddlebackR1.WRITE_PROTECT_MODE))
    End Sub

    <Fact>
    Public Sub PidTuningWritesKpole2()
        Dim chip = Connect("IR35223", &H14)
        i2cReadSaddlebackDevice()
        ' The ready check waits until both loops' PID controls exist, so First finds the control
        ' for loop 0.
        Open(Of SaddlebackPID)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "PID Tuning",
            Sub(f)
                Dim uc = f.Controls.OfType(Of SaddlebackPIDUC).First(Function(u) u.LoopNumber = 0)
                ' With tuning on, changing the code reaches the chip without any apply click.
                uc.chkTuningOn.Checked = True
                uc.nudKpole2.Value = 5
                Assert.EndsWith("KHz", uc.lblKpole2.Text)
            End Sub, Function(f) f.Controls.OfType(Of SaddlebackPIDUC).Count = 2)
        Assert.Equal(5, Word(chip, Saddleback.L0_KPOLE2))
    End Sub

    <Fact>
    Public Sub PidPoleZeroGivesBackTheCodes()
        Connect("IR35223", &H14)
        i2cReadSaddlebackDevice()
        Open(Of SaddlebackPID)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "PID Tuning",
            Sub(f)
                Dim uc = f.Controls.OfType(Of SaddlebackPIDUC).First(Function(u) u.LoopNumber = 0)
                Dim codes = {uc.nudKp, uc.nudKi, uc.nudKd, uc.nudKpole1, uc.nudKpole2}, boxes = {uc.nudPoleZeroGain, uc.nudZero1, uc.nudZero2, uc.nudPole1, uc.nudPole2}
                ' Sets known codes and records the pole and zero values derived from them, then
                ' scrambles the codes and types those values back, so the conversion must return
                ' the original codes.
                uc.nudKp.Value = 20 : uc.nudKi.Value = 30 : uc.nudKd.Value = 20 : uc.nudKpole1.Value = 6 : uc.nudKpole2.Value = 6
                Dim typed = boxes.Select(Function(b) b.Value).ToArray
                uc.nudKp.Value = 10 : uc.nudKi.Value = 10 : uc.nudKd.Value = 10 : uc.nudKpole1.Value = 2 : uc.nudKpole2.Value = 2
                For i = 0 To 4 : boxes(i).Value = typed(i) : Next
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(uc.btnPoleZero2Pid, {EventArgs.Empty})
                Assert.Equal({20D, 30D, 20D, 6D, 6D}, codes.Select(Function(c) c.Value))
            End Sub, Function(f) f.Controls.OfType(Of SaddlebackPIDUC).Count = 2)
    End Sub

    <Fact>
    Public Sub R1PidShowsPole2ByItsFormula()
        Connect("IR35219", &H15)
        i2cReadSaddlebackR1Device()
        Open(Of SaddlebackR1PID)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "PID Tuning",
            Sub(f)
                Dim uc = f.Controls.OfType(Of SaddlebackR1PIDUC).First(Function(u) u.LoopNumber = 0)
                uc.nudKpole2.Value = 10
                Assert.Equal("366.9 KHz", uc.lblKpole2.Text)
            End Sub, Function(f) f.Controls.OfType(Of SaddlebackR1PIDUC).Count = 2)
    End Sub

    <Fact>
    Public Sub R1PidPresetsTuningAndBodePlot()
        Dim chip = Connect("IR35219", &H15)
        i2cReadSaddlebackR1Device()
        Open(Of SaddlebackR1PID)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "PID Tuning",
            Sub(f)
                Dim uc = f.Controls.OfType(Of SaddlebackR1PIDUC).First(Function(u) u.LoopNumber = 0)
                ' Saving the preset at 20 and then loading it after changing to 30 must restore
                ' 20.
                uc.nudKp.Value = 20 : uc.btnSavePID.PerformClick()
                uc.nudKp.Value = 30 : uc.btnLoadPID.PerformClick()
                Assert.Equal(20D, uc.nudKp.Value)
                uc.chkTuningOn.Checked = True
                uc.nudKpole1.Value = 6
                ' The Bode plot must fill in a phase margin; the Kpole1 change made with tuning on
                ' reaches the chip.
                uc.btnBodePlot.PerformClick()
                Assert.NotEqual("", uc.txtPhaseMargin.Text)
            End Sub, Function(f) f.Controls.OfType(Of SaddlebackR1PIDUC).Count = 2)
        Assert.Equal(6, Word(chip, SaddlebackR1.L0_KPOLE1))
    End Sub

    <Fact>
    Public Sub DesignWizardWritesANewDesignToTheDevice()
        Dim chip = Connect("IR35219", &H15)
        i2cReadSaddlebackR1Device()
        ' The design window is used at a raised user level, which is restored in Finally whatever
        ' happens.
        Dim level As String = Board.UserLevel
        Board.UserLevel = "ICDESIGN"
        Try
            Dim uc = Shown(New SaddlebackR1DeviceUC)
            Descendants(uc).OfType(Of TabControl).First.SelectedTab = uc.tabDesignWindow
            Application.DoEvents()
            Dim w = uc.ucDesignWindow.Wizard
            w.btnStartNewDesign.PerformClick()
            ' Loop 2 gets no phases and loop 1 gets four, at 1.2 V and 600; the first Next must
            ' list the TSEN1 mode setting among the warnings.
            w.nudLoop2Phases.Value = 0 : w.nudLoop1Phases.Value = 4 : w.nudLoop1Vout.Value = 1.2D : w.nudLoop1Fsw.Value = 600
            w.btnNext.PerformClick()
            Assert.Contains(w.lvwWarningItems.Items.Cast(Of ListViewItem), Function(i) i.SubItems(1).Text = SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1.Name)
            ' Accepting every warning lets the second Next reach the page whose button writes to
            ' the connected device.
            w.chkWarningItemCheckAll.Checked = True
            w.btnNext.PerformClick()
            Assert.Equal("Write to Device", w.btnWriteToGUI.Text)
            w.btnWriteToGUI.PerformClick()
        Finally
            Board.UserLevel = level
        End Try
        ' Four phases read back as 3 in the phase field; 1.2 V becomes CInt(307.2) = 307 steps of
        ' 1/256 V in the little-endian VOUT word, and 600 is stored as is.
        Assert.Equal(3, Word(chip, SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX))
        Assert.Equal(1, Word(chip, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1))
        Assert.Equal(1, Word(chip, SaddlebackR1.VCC_UV_EN))
        Assert.Equal(CInt(1.2 * 256), chip.Memory(SaddlebackR1.L0_CMD_VOUT_COMMAND.Address + 1) * 256 + chip.Memory(SaddlebackR1.L0_CMD_VOUT_COMMAND.Address))
        Assert.Equal(600, chip.Memory(SaddlebackR1.L0_CMD_FREQUENCY_SWITCH.Address + 1) * 256 + chip.Memory(SaddlebackR1.L0_CMD_FREQUENCY_SWITCH.Address))
    End Sub

    <Fact>
    Public Sub DesignWizardLoadsBothLoopsOfAnExistingDesign()
        Dim chip = Connect("IR35219", &H15)
        i2cReadSaddlebackR1Device()
        Dim level As String = Board.UserLevel
        Board.UserLevel = "ICDESIGN"
        ' A design file in the temp folder, rewritten on each run.
        Dim file As String = Path.Combine(Path.GetTempPath(), "saddleback-existing-design.txt")
        Dim wizard = Function()
                         Dim uc = Shown(New SaddlebackR1DeviceUC)
                         Descendants(uc).OfType(Of TabControl).First.SelectedTab = uc.tabDesignWindow
                         Application.DoEvents()
                         Return uc.ucDesignWindow.Wizard
                     End Function
        Try
            Dim w = wizard()
            w.btnStartNewDesign.PerformClick()
            ' Droop, scale, switching frequency, current and inductance of both loops are set so
            ' that each must come back when the design is loaded.
            w.nudLoop1Phases.Value = 6 : w.nudLoop1VoutDroop.Value = 2 : w.nudLoop2Phases.Value = 2 : w.nudLoop2Vout.Value = 0.9D : w.radLoop2VoutScale0p5.Checked = True
            w.nudLoop2VoutDroop.Value = 1 : w.nudLoop2Fsw.Value = 500 : w.nudLoop2IoutMax.Value = 60 : w.nudLoop2LoutInd.Value = 150
            w.btnNext.PerformClick() : w.btnNext.PerformClick() : w.btnWriteToGUI.PerformClick()
            ' The written design sets this capacitance field to 11, which shows the write reached
            ' the chip before it is dumped.
            Assert.Equal(11, Word(chip, SaddlebackR1.L0_DVID_CAP_UP))
            ' Each buffer byte becomes a line holding its index as four hex digits, a space and
            ' the byte text; index 26 holding FF gives 001A FF.
            IO.File.WriteAllLines(file, Device(0).Buffer.Select(Function(b, i) Hex(i).PadLeft(4, "0"c) & " " & b))
            w = wizard()
            ' The file dialog opened by the existing-design button is answered with this file; the
            ' helper is stopped once the button returns.
            Dim pick = MainFormTests.AnswerFileDialog(file)
            w.btnStartFromExistingDesign.PerformClick()
            pick.Stop()
            ' Values that come back through register codes are rounded before they are compared
            ' with what was typed.
            Assert.Equal({6D, 2D, 2D, 0.9D, 1D, 500D, 60D, 150D}, {w.nudLoop1Phases.Value, Math.Round(w.nudLoop1VoutDroop.Value, 1), w.nudLoop2Phases.Value, Math.Round(w.nudLoop2Vout.Value, 1),
                                                               Math.Round(w.nudLoop2VoutDroop.Value, 1), w.nudLoop2Fsw.Value, w.nudLoop2IoutMax.Value, Math.Round(w.nudLoop2LoutInd.Value)})
            Assert.True(w.radLoop2VoutScale0p5.Checked)
        Finally
            Board.UserLevel = level
        End Try
    End Sub

    <Fact>
    Public Sub DesignWizardSavesEachDeviceOfTheBoardInItsDesignFile()
        Connect("IR35219", &H15)
        i2cReadSaddlebackR1Device()
        ' A second device, never read, is added after the first, so the saved file must hold both
        ' in board order.
        Device.Add(New DeviceClass("IR35223") With {.i2cAddress = &H14})
        TotalDevice = 2
        Dim file As String = Path.Combine(Path.GetTempPath(), "saddleback-board-design.txt")
        IO.File.Delete(file)
        Dim level As String = Board.UserLevel
        Board.UserLevel = "ICDESIGN"
        ' Answers the register map password form whenever it is open, until it is stopped in
        ' Finally.
        Dim password As New Timer With {.Interval = 100}
        AddHandler password.Tick, Sub()
                                      Dim f = Application.OpenForms.OfType(Of SaddlebackR1RegMapPassword).FirstOrDefault
                                      If f Is Nothing Then Exit Sub
                                      f.txtPassword.Text = "0000"
                                      f.btnOK.PerformClick()
                                  End Sub
        Try
            Dim uc = Shown(New SaddlebackR1DeviceUC)
            Descendants(uc).OfType(Of TabControl).First.SelectedTab = uc.tabDesignWindow
            Application.DoEvents()
            Dim w = uc.ucDesignWindow.Wizard
            w.btnStartNewDesign.PerformClick()
            w.btnNext.PerformClick()
            w.chkWarningItemCheckAll.Checked = True
            w.btnNext.PerformClick()
            Dim pick = MainFormTests.AnswerFileDialog(file)
            password.Start()
            w.btnNext.PerformClick()
            pick.Stop()
        Finally
            password.Stop()
            Board.UserLevel = level
        End Try
        ' The design is saved with a .pcd extension beside the chosen name; splitting on the
        ' device header leaves the text before the first device in element 0, so devices 1 and 2
        ' are elements 1 and 2.
        Dim sections = IO.File.ReadAllText(Path.ChangeExtension(file, ".pcd")).Split({"// Device No. "}, StringSplitOptions.None)
        Assert.Contains("PartNumber: IR35219", sections(1))
        Assert.Contains("PartNumber: IR35223", sections(2))
    End Sub

    <Fact>
    Public Sub DesignWizardsWriteALoadedDesignBackWithTheChipsDvidCapacitance()
        Dim file As String = Path.Combine(Path.GetTempPath(), "saddleback-dvid-design.txt")
        ' Loads file as an existing design, moves through two pages and writes it to the device;
        ' the dialog answerer is disposed as soon as the load returns.
        Dim loadNextWrite = Sub(loadExisting As Button, nextPage As Button, write As Button)
                                Dim pick = MainFormTests.AnswerFileDialog(file)
                                loadExisting.PerformClick()
                                pick.Dispose()
                                nextPage.PerformClick() : nextPage.PerformClick() : write.PerformClick()
                            End Sub
        Dim level As String = Board.UserLevel
        Board.UserLevel = "ICDESIGN"
        Try
            Dim r0 = Connect("IR35223", &H14)
            ' Both capacitance fields hold &H44 before the buffer is dumped, so the loaded design
            ' carries them and writing it back must leave them at &H44.
            Poke(r0, Saddleback.L0_DVID_CAP_UP, &H44) : Poke(r0, Saddleback.L0_DVID_CAP_DOWN, &H44)
            ' The chip's own addresses, which Connect cleared (the checker would put a default in their place).
            Poke(r0, Saddleback.I2C_DEVICE_ADDR, &H14) : Poke(r0, Saddleback.PMB_DEVICE_ADDR, &H56)
            i2cReadSaddlebackDevice()
            IO.File.WriteAllLines(file, Device(0).Buffer.Select(Function(b, i) Hex(i).PadLeft(4, "0"c) & " " & b))
            ' Answers No to the message box raised during the wizard run.
            Dim leave = Answer("No")
            Open(Of SaddlebackDesignWizard)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "Design Wizard", Sub(w) loadNextWrite(w.btnStartFromExistingDesign, w.btnNext, w.btnWriteToGUI))
            leave.Stop()
            Assert.Equal({&H44, &H44}, {Word(r0, Saddleback.L0_DVID_CAP_UP), Word(r0, Saddleback.L0_DVID_CAP_DOWN)})
            ' Connecting the other chip zeroes its memory and makes it the only device, so the
            ' second half runs with that family alone.
            Dim r1 = Connect("IR35219", &H15)
            Poke(r1, SaddlebackR1.L0_DVID_CAP_UP, &H44) : Poke(r1, SaddlebackR1.L0_DVID_CAP_DOWN, &H44)
            i2cReadSaddlebackR1Device()
            IO.File.WriteAllLines(file, Device(0).Buffer.Select(Function(b, i) Hex(i).PadLeft(4, "0"c) & " " & b))
            Dim uc = Shown(New SaddlebackR1DeviceUC)
            Descendants(uc).OfType(Of TabControl).First.SelectedTab = uc.tabDesignWindow
            Application.DoEvents()
            Dim r1Wizard = uc.ucDesignWindow.Wizard
            loadNextWrite(r1Wizard.btnStartFromExistingDesign, r1Wizard.btnNext, r1Wizard.btnWriteToGUI)
            Assert.Equal({&H44, &H44}, {Word(r1, SaddlebackR1.L0_DVID_CAP_UP), Word(r1, SaddlebackR1.L0_DVID_CAP_DOWN)})
        Finally
            Board.UserLevel = level
        End Try
    End Sub

    <Fact>
    Public Sub StandardDesignsComeFromTheirInputsThroughTheWizard()
        ' The standard design is an array of hex byte strings indexed by register address.
        Dim image = SaddlebackR1DesignWindowConfigFiles.SaddlebackIR3521910Plus0
        ' High byte 01 and low byte 00 make the word &H0100, which is 256 steps.
        Assert.Equal("01", image(SaddlebackR1.L0_CMD_VOUT_COMMAND.Address + 1))
        Assert.Equal("00", image(SaddlebackR1.L0_CMD_VOUT_COMMAND.Address))
        ' The two bytes are joined high first, shifted down by the field's position and masked
        ' with 15, the same extraction Word performs on chip memory.
        Assert.Equal(9, Convert.ToInt32(image(SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX.Address + 1) & image(SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX.Address), 16) >> (16 - SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX.Offset - SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX.Length) And 15)
    End Sub

    <Fact>
    Public Sub ComparatorMarksTheDifferingWords()
        Connect("IR35223", &H14)
        Open(Of SaddlebackComparator)(Shown(New SaddlebackDeviceUC), "tabUtilities", "Comparator",
            Sub(f)
                Dim sides = f.Controls.OfType(Of SaddlebackComparatorUC).ToArray
                ' Both sides show the same 3072 zero bytes, except &H22 on the right.
                Dim regs = Enumerable.Repeat("00", 3072).ToArray
                sides(0).ShowMap(regs)
                regs(&H22) = "01"
                sides(1).ShowMap(regs)
                f.btnCompare.PerformClick()
                ' Cell (2,2) is expected to hold the changed byte and turns Tomato; cell (1,2) in
                ' the same row matches and stays White.
                Assert.Equal(Color.Tomato, sides(0).dgvRegisterMap(2, 2).Style.BackColor)
                Assert.Equal(Color.White, sides(0).dgvRegisterMap(1, 2).Style.BackColor)
                ' A second compare colours only what differs now.
                regs(&H22) = "00"
                sides(1).ShowMap(regs)
                f.btnCompare.PerformClick()
                Assert.Equal(Color.White, sides(0).dgvRegisterMap(2, 2).Style.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub R1PhaseCurrentCalibrationWritesThePhaseGainAndOffsetItComputed()
        Dim chip = Connect("IR35219", &H15)
        Poke(chip, SaddlebackR1.L0_ICC_MAX, 40)
        ' Loop 1's first phase reads 7/8 of its current (gain code -16) plus 1 A (offset code 4).
        Poke(chip, SaddlebackR1.ISNS_USER_GAIN_PHASE_1, 48)
        Poke(chip, SaddlebackR1.PH1_CURRENT_OFFSET, 4)
        ' The menu item is reached through the default MainForm instance and ticked before the
        ' run.
        Dim telemetry = Global.BelbeTia.My.MyProject.Forms.MainForm.tsmEnableTelemetryUpdate
        telemetry.Checked = True
        ' CheckBoardStatus is saved here and restored after the dialog closes.
        Dim polling As Boolean = CheckBoardStatus
        Open(Of SaddlebackR1PhaseCurrentCalibration)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "Phase Current Calibration",
            Sub(f)
                ' Two answerers run at once, one for the Yes confirmation and one for the OK
                ' notice, and both are stopped when the click returns.
                Dim yes = Answer("Yes"), ok = Answer("OK")
                f.btnCalibratePhaseCurrent.PerformClick()
                yes.Stop() : ok.Stop()
                Assert.Contains("completed successfully", f.txtCalibratePhaseCurrentsOutput.Text)
            End Sub)
        CheckBoardStatus = polling
        ' After calibration the poked gain and offset errors are replaced, and both fields read 0.
        Assert.Equal(0, Word(chip, SaddlebackR1.ISNS_USER_GAIN_PHASE_1))
        Assert.Equal(0, Word(chip, SaddlebackR1.PH1_CURRENT_OFFSET))
        ' The run turned telemetry updates off and turns them back on when it ends.
        Assert.True(telemetry.Checked)
    End Sub

    <Fact>
    Public Sub DecoderListsTheRegistersAndHidesPMBusFromOtherUsers()
        Connect("IR35219", &H15)
        Dim level As String = Board.UserLevel
        Try
            ' The decoder opens once per user level; only the FAE level must list a PMBus row, and
            ' the level is restored in Finally.
            For Each user In {"FAE", "BASIC"}
                Board.UserLevel = user
                Open(Of SaddlebackR1RegMapDecoder)(Shown(New SaddlebackR1DeviceUC), "tabUtilities", "Register Map Decoder",
                    Sub(f)
                        Dim rows = f.lvwLoop1RegDecode.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
                        Assert.NotEmpty(rows)
                        Assert.Equal(user = "FAE", rows.Contains("PMBus"))
                    End Sub)
            Next
        Finally
            Board.UserLevel = level
        End Try
    End Sub

    <Fact>
    Public Sub R1PowerSavingLoop1OffTimeLeavesTheLoop2PhaseDeltas()
        Dim chip = Connect("IR35219", &H15)
        ' Phase 3 of loop 2 is poked and read so its track bar starts at 2; changing phase 4 and
        ' the loop 1 off time must leave it there, in the form and on the chip.
        Poke(chip, SaddlebackR1.LOOP_2_PHASE3_DELTA, 2)
        i2cReadSaddlebackR1Device()
        Open(Of SaddlebackR1PowerSaving)(Shown(New SaddlebackR1DeviceUC), "tabDesignTools", "Power Saving",
            Sub(f)
                f.tkbLoop2Phase4Delta.Value = 5
                f.nudLoop1OffTimeAdj.Value = 3
                Assert.Equal(2, f.tkbLoop2Phase3Delta.Value)
                f.btnApply.PerformClick()
            End Sub)
        Assert.Equal(2, Word(chip, SaddlebackR1.LOOP_2_PHASE3_DELTA))
        Assert.Equal(3, Word(chip, SaddlebackR1.L0_DE_OFF_TIME_ADJ))
    End Sub

    <Fact>
    Public Sub PhaseCurrentCalibrationTurnsTelemetryBackOnAfterTheRun()
        Dim chip = Connect("IR35223", &H14)
        Poke(chip, Saddleback.L0_ICC_MAX, 40)
        Dim polling As Boolean = CheckBoardStatus
        Dim telemetry = Global.BelbeTia.My.MyProject.Forms.MainForm.tsmEnableTelemetryUpdate
        telemetry.Checked = True
        ' Polling is forced on so that the run switching it off and back on can be checked; the
        ' earlier value is restored after the dialog.
        CheckBoardStatus = True
        Open(Of SaddlebackPhaseCurrentCalibration)(Shown(New SaddlebackDeviceUC), "tabDesignTools", "Phase Current Calibration",
            Sub(f)
                Dim yes = Answer("Yes"), ok = Answer("OK")
                f.btnCalibratePhaseCurrent.PerformClick()
                yes.Stop() : ok.Stop()
                Assert.Contains("Disabling automatic updates", f.txtCalibratePhaseCurrentsOutput.Text)
                Assert.Contains("completed successfully", f.txtCalibratePhaseCurrentsOutput.Text)
                Assert.True(telemetry.Checked)
                Assert.True(CheckBoardStatus)
                ' The first switch to manual mode hides the automatic mode's button and output.
                f.mnuManualCalibrationMode.PerformClick()
                Assert.False(f.btnCalibratePhaseCurrent.Visible)
                Assert.False(f.txtCalibratePhaseCurrentsOutput.Visible)
            End Sub)
        CheckBoardStatus = polling
    End Sub

    <Fact>
    Public Sub DataLoggerHeaderNamesTheColumnsOfItsRows()
        Connect("IR35223", &H14)
        Dim polling As Boolean = CheckBoardStatus
        ' Board status polling is off while logging, so the loop values set next are the ones
        ' recorded; it is restored in Finally.
        CheckBoardStatus = False
        ' Only loop 0 gets an input voltage, matching the single Vin column the header must
        ' contain.
        Device(0).LoopNumber(0)(INDX_Vin) = 12 : Device(0).LoopNumber(0)(INDX_Iout) = 5 : Device(0).LoopNumber(0)(INDX_Temp) = 40
        Device(0).LoopNumber(1)(INDX_Iout) = 3 : Device(0).LoopNumber(1)(INDX_Temp) = 35
        Dim file As String = Path.Combine(Path.GetTempPath(), "saddleback-data-log.csv")
        IO.File.Delete(file)
        Dim logger As New SaddlebackDataLogger
        Try
            logger.Show()
            logger.nudLogInterval.Value = 3 : logger.nudDataLogS.Value = 2
            Dim pick = MainFormTests.AnswerFileDialog(file)
            logger.btnDataLog.PerformClick()
            pick.Dispose()
            ' Logging has finished when the button reads Start again; WaitFor gives it up to ten
            ' seconds.
            WaitFor(Function() logger.btnDataLog.Text = "Start")
        Finally
            logger.Close()
            CheckBoardStatus = polling
        End Try
        ' Pairs each header name with the first data row's value, so each column's name and number
        ' format are checked together; loop 0 columns end in A and loop 1 columns in B.
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal({"Vin=12.0", "Iout A=5.000", "Temp A=40.00", "Iout B=3.000", "Temp B=35.00"},
                     lines(0).Split(","c).Zip(lines(1).Split(","c), Function(h, v) h & "=" & v).ToArray())
    End Sub

End Class
