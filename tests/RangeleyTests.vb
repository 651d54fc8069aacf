Imports System.IO
Imports Xunit

''' <summary>
''' Rangeley (XDPE162C5 at 0x18) screens as RangeleyDeviceUC opens them, against the adapter
''' stand-in; then the rules those jobs rest on.
''' </summary>
Public Class RangeleyTests

    ''' <summary>
    ''' Text of the adapter description that Connect writes to a temporary file. It describes one
    ''' chip answering at I2C address 0x18 with PMBus addresses 0x5E and 0x5F, and those are the
    ''' addresses Connect gives Device(0) and its two loops.
    ''' </summary>
    Private Const Chips As String = "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
        "[chip]" & vbLf & "i2c = 0x18" & vbLf & "pmbus = 0x5E, 0x5F" & vbLf & "product_id = 0x8D" & vbLf & "command_register = 0xD4" & vbLf

    ''' <summary>
    ''' The register list whose fields the tests poke into the chip and read back with PokeField and
    ''' ChipField.
    ''' </summary>
    Private Shared ReadOnly R As RangeleyRegisterClass = RangeleyRegisterList.Rangeley

    ''' <summary>
    ''' Looks the chip at 0x18 up on EmulatedAdapter.Current on every call, so a helper called after
    ''' a fresh Connect reaches the chip of the adapter that is current at that moment.
    ''' </summary>
    Private Shared Function Chip() As EmulatedChip
        Return EmulatedAdapter.Current.ChipAt(&H18)
    End Function

    ''' <summary>
    ''' Connects the stand-in adapter with an XDPE162C5 whose loops have phases (loop 1: 4, loop 2:
    ''' 2), makes it the only, selected device with its addresses and reads it, as Auto Populate
    ''' and Read Board do.
    ''' </summary>
    Private Shared Sub Connect()
        ' A GUID in "N" format gives a new file name on each call, so no two connects share a
        ' description file.
        Dim file = Path.Combine(Path.GetTempPath(), "rangeley-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllText(file, Chips)
        ' The variable is set before InitializeUsbTimer runs. WaitFor then pumps messages for up
        ' to 10 s until UsbOk turns true, and the offline test clears the same variable and waits
        ' for UsbOk to turn false.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() UsbOk)
        OnlineMode = True
        ' Rebuilds the device list from scratch. Loop indexes 0 and 1 get the same PMBus addresses
        ' as the [chip] section, so reads addressed through the model reach the emulated chip.
        Device.Clear()
        Device.Add(New DeviceClass("XDPE162C5") With {.i2cAddress = &H18, .i2cOK = 2})
        Device(0).LoopNumber(0).PMBusAddress = &H5E
        Device(0).LoopNumber(1).PMBusAddress = &H5F
        ' The count and the selection are kept in step with the one-entry list, because the
        ' screens index Device through SelectedDeviceIndex.
        TotalDevice = 1
        SelectedDeviceIndex = 0
        ' MainForm sets the screen scale when it loads.
        Xscale = 1 : Yscale = 1
        ' These fields go into the chip's memory before i2cReadRangeleyDevice. The read then
        ' brings phase counts of 4 and 2 into the device buffer, and UpdatePhaseCount runs only
        ' after that read.
        PokeField(R.I2C_DEVICE_ADDR, &H18)
        PokeField(R.PMB_DEVICE_ADDR, &H5E)
        PokeField(R.LOOP_1_PHASE_ACTIVE_MAX, 4)
        PokeField(R.LOOP_2_PHASE_ACTIVE_MAX, 2)
        ' Every test treats a return of 0 from the read as success, and most tests that poke
        ' fields after Connect call the read again so the device buffer matches the chip.
        Assert.Equal(0, i2cReadRangeleyDevice())
        UpdatePhaseCount(0)
    End Sub

    ''' <summary>Sets a field in the chip's memory (through a scratch buffer).</summary>
    Private Shared Sub PokeField(reg As stRegisterList, value As Integer)
        ' Builds a 3072-entry image of the chip's memory as two-digit hex strings. For example,
        ' byte 10 becomes Hex "A", padded to "0A", which is the form UpdateWordRegisterValue
        ' edits.
        Dim image(3071) As String
        For i = 0 To 3071 : image(i) = Hex(Chip().Memory(i)).PadLeft(2, "0"c) : Next
        ' The device buffer is swapped for the scratch image, so UpdateWordRegisterValue edits the
        ' image and not the device's own map. The saved reference is put back at the end.
        Dim save = Device(0).Buffer
        Device(0).Buffer = image
        UpdateWordRegisterValue(0, reg, value)
        ' Only the two bytes at reg.Address and reg.Address + 1 are copied back into the chip. A
        ' field that reaches past those two bytes would have only part of its change written.
        Chip().Memory(reg.Address) = CByte("&H" & image(reg.Address))
        Chip().Memory(reg.Address + 1) = CByte("&H" & image(reg.Address + 1))
        ' Restoring the buffer leaves the device map unchanged, which is why callers follow a poke
        ' with i2cReadRangeleyDevice when the screens must see the new value.
        Device(0).Buffer = save
    End Sub

    ''' <summary>Both loops' READ_VIN 12 V, READ_VOUT 1 V (VOUT_MODE exponent -8) and READ_IOUT 25 A in the chip.</summary>
    Private Shared Sub Telemetry()
        ' For both loops this pokes only the bytes that the summary values need. READ_VOUT gets 1
        ' in its high byte, so the word is 256, and 256 × 2^-8 gives the 1 V that VOUT_MODE's
        ' exponent implies.
        For l = 0 To 1
            Chip().Poke(Chip().Slot(l, cmdREAD_VIN), 12)
            Chip().Poke(Chip().Slot(l, cmdVOUT_MODE), &H18)
            Chip().Poke(Chip().Slot(l, cmdREAD_VOUT) + 1, 1)
            Chip().Poke(Chip().Slot(l, cmdREAD_IOUT), 25)
        Next
    End Sub

    ''' <summary>A field's value in the chip's memory.</summary>
    Private Shared Function ChipField(reg As stRegisterList) As Integer
        ' Builds the same hex image as PokeField but reads it with GetWordRegisterValue. The
        ' assertions therefore check what actually reached the chip, not what sits in
        ' Device(0).Buffer.
        Dim image(3071) As String
        For i = 0 To 3071 : image(i) = Hex(Chip().Memory(i)).PadLeft(2, "0"c) : Next
        Return GetWordRegisterValue(image, reg)
    End Function

    ''' <summary>
    ''' Pumps the message queue every 10 ms for at most 10 s and then asserts the condition.
    ''' WinForms timers, such as the ones WhenOpen arms, tick only while this loop or a modal dialog
    ''' pumps messages.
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
    ''' Depth-first walk that yields each control and then all of its descendants, so nested labels,
    ''' list views and tiles can be found wherever the designer put them.
    ''' </summary>
    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>The device control MainForm shows for the selected Rangeley node, on a shown form.</summary>
    Private Shared Function DeviceControl() As RangeleyDeviceUC
        ' The control is placed on a shown 900×700 form so that its handles are created and its
        ' Load runs, and DoEvents lets those queued messages finish before the tests use it.
        Dim uc As New RangeleyDeviceUC
        Dim host As New Form With {.Size = New Size(900, 700)}
        host.Controls.Add(uc)
        host.Show()
        Application.DoEvents()
        Return uc
    End Function

    ''' <summary>Clicks the tab tabName and returns the control on it.</summary>
    Private Shared Function TabContent(Of T As Control)(uc As RangeleyDeviceUC, tabName As String) As T
        ' Selecting the page and pumping messages stands in for a user's tab click. First throws
        ' if the page holds no control of type T.
        uc.TabControl1.SelectedTab = uc.TabControl1.TabPages(tabName)
        Application.DoEvents()
        Return uc.TabControl1.TabPages(tabName).Controls.OfType(Of T).First
    End Function

    ''' <summary>
    ''' Clicks a tile of the Design Tools tab; user acts on the dialog of type T it opens, as a user
    ''' would, and closes it.
    ''' </summary>
    Private Shared Sub OpenDesignTool(Of T As Form)(uc As RangeleyDeviceUC, tile As String, user As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing)
        ' The handler is armed before the click. When the tile opens its dialog with ShowDialog,
        ' the click does not return until the dialog closes, and only the timer, ticking inside
        ' the modal loop, can act on the dialog.
        WhenOpen(user, ready)
        ClickTile(TabContent(Of RangeleyDesignToolsUC)(uc, "tabDesignTools"), tile)
    End Sub

    ''' <summary>Clicks the tile whose header reads header.</summary>
    Private Shared Sub ClickTile(tiles As Control, header As String)
        ' First throws unless a label reads exactly header. The protected OnClick is invoked by
        ' reflection to raise the label's Click event, since a Label offers no PerformClick.
        Dim label = Descendants(tiles).OfType(Of Label).First(Function(l) l.Text = header)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(label, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs user on the first shown form of type T (once ready says so, where given), once.</summary>
    Private Shared Sub WhenOpen(Of T As Form)(user As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing)
        ' Polls every 50 ms for a visible form of type T that also passes ready, when ready is
        ' given. Forms that are open but still loading are skipped until ready returns true.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim frm = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (ready Is Nothing OrElse ready(f)))
                                   If frm Is Nothing Then Exit Sub
                                   ' The timer stops before user runs. If user opens another modal
                                   ' dialog, further ticks then cannot hand the same form to user
                                   ' a second time.
                                   timer.Stop()
                                   user(frm)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks the tile of the Utilities tab whose header reads header.</summary>
    Private Shared Sub OpenUtility(uc As RangeleyDeviceUC, header As String)
        ClickTile(TabContent(Of RangeleyUtilitiesUC)(uc, "tabUtilities"), header)
    End Sub

    ''' <summary>Answers the password dialog of the config file save.</summary>
    Private Shared Sub SaveConfig(file As String, password As String)
        ' Armed before the save call because that call raises the password dialog. The
        ' SaveFileDialog object only carries the target path in FileName.
        WhenOpen(Of RangeleyRegMapPassword)(Sub(f)
                                                f.txtPassword.Text = password
                                                f.btnOK.PerformClick()
                                            End Sub)
        SaveRangeleyRegisterMap(0, New SaveFileDialog With {.FileName = file})
    End Sub

    ' ---- jobs ----

    <Fact>
    Public Sub MainFormShowsTheRangeleyDeviceControlForItsNode()
        ' Offline: the device is added from the menu.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() Not UsbOk)
        Device.Clear() : TotalDevice = 0 : SelectedDeviceIndex = 0
        ' A new BoardClass and an empty device list mean the tree holds only the device that the
        ' menu click below adds.
        Board = New BoardClass()
        Dim frm As New MainForm
        frm.Show()
        Try
            ' The designer login, as the user types it.
            WhenOpen(Of UserLevelForm)(Sub(f)
                                           f.txtPassword.Text = "MOUNTAIN"
                                           f.btnOK.PerformClick()
                                       End Sub)
            frm.tsbIRLogo.PerformClick()
            ' The menu click adds the XDPE162C5 device. Selecting the first node under "Board"
            ' makes MainForm show that device's control, and the assertion wants exactly one
            ' RangeleyDeviceUC in the form.
            frm.tsmXDPE162C5.PerformClick()
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(0)
            Application.DoEvents()
            Assert.Equal("Rangeley", Device(0).Family)
            Assert.Single(Descendants(frm).OfType(Of RangeleyDeviceUC))
        Finally
            ' Closing in Finally keeps this form from staying open into later tests even when an
            ' assertion fails.
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterMapTabWritesAFieldToTheChip()
        Connect()
        Dim map = TabContent(Of RangeleyRegisterMapUC)(DeviceControl(), "tabRegisterMap")
        ' Expanding all fills the groups. Among the second-level nodes named fc_p, the search
        ' keeps the first whose Tag is under 587 and whose designer row says "Loop0", so the edit
        ' lands in the field checked as L0_FC_P.
        map.chkExpandAll.Checked = True
        map.trvRegMap.SelectedNode = map.trvRegMap.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Name = "fc_p" AndAlso CInt(n.Tag) < 587 AndAlso RangeleyRegDesigner(CInt(n.Tag), 0) = "Loop0")
        map.txtFieldValue.Text = "21"
        ' Apply writes the field straight to the chip, since ChipField reads chip memory and
        ' nothing else writes it in between.
        map.btnApplyField.PerformClick()
        Assert.Equal(21, ChipField(R.L0_FC_P))
    End Sub

    <Fact>
    Public Sub AtaAppliesBothLoopsToTheChip()
        Connect()
        ' The first RangeleyATAUC on the form is the one the test calls loop 1, and its values are
        ' checked in the L0_ registers. Screen loop numbers start at 1, while register prefixes
        ' start at 0.
        OpenDesignTool(Of RangeleyATA)(DeviceControl(), "ATA",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of RangeleyATAUC).First
                loop1.nudFcExitErrTh.Value = 9
                loop1.nudFcEntryErrTh.Value = 3
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(9, ChipField(R.L0_FC_EXIT_ERR_TH))
        Assert.Equal(3, ChipField(R.L0_FC_ENTRY_ERR_TH))
    End Sub

    <Fact>
    Public Sub LoadlineWritesTheBandwidthsAndKeepsTheSenseInputs()
        Connect()
        OpenDesignTool(Of RangeleyLoadlineNTC)(DeviceControl(), "Loadline",
            Sub(f)
                ' The bandwidth goes to the chip, but the inductor value is kept only in the
                ' device model's LoopNumber(0).nudInductor, which is where the second assertion
                ' looks.
                Dim loop1 = f.Controls.OfType(Of RangeleyLoadlineNtcUC).First
                loop1.nudLoadstepBw.Value = 77
                loop1.nudInductor.Value = 150
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(77, ChipField(R.L0_LL_LS_BW))
        Assert.Equal(150, Device(0).LoopNumber(0).nudInductor)
    End Sub

    <Fact>
    Public Sub ProtectionShowsTheChipSettingsAndWritesChanges()
        Connect()
        ' Three protection fields are poked into the chip and read back, so the dialog opens
        ' showing them. The OT fault limit is asserted afterwards to be still 120.
        PokeField(R.L0_CMD_OT_FAULT_LIMIT, 120)
        PokeField(R.L0_CMD_OT_WARN_LIMIT, 100)
        PokeField(R.L0_CMD_IOUT_OC_FAULT_RESPONSE, 248)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim summary As String = Nothing
        OpenDesignTool(Of RangeleyProtection)(DeviceControl(), "Protection",
            Sub(f)
                ' The labels are captured before any change. The expected text "120 C|100 C|Hiccup
                ' forever" comes from the poked limits and response, and selecting index 1 turns
                ' the response field from 248 into 192.
                summary = f.lblL1OTP.Text & "|" & f.lblL1VRHOT.Text & "|" & f.lblL1OCPMode.Text
                f.cboLoop1OCPMode.SelectedIndex = 1
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal("120 C|100 C|Hiccup forever", summary)
        Assert.Equal(192, ChipField(R.L0_CMD_IOUT_OC_FAULT_RESPONSE))
        Assert.Equal(120, ChipField(R.L0_CMD_OT_FAULT_LIMIT))
    End Sub

    <Fact>
    Public Sub ProtectionWritesAFixedUvpLimitBelowTheOutputWithRelativeOvp()
        Connect()
        ' Telemetry puts READ_VOUT at 1 V, and the read brings it into the map, which the dialog's
        ' fixed limits are computed from.
        Telemetry()
        Assert.Equal(0, i2cReadRangeleyDevice())
        OpenDesignTool(Of RangeleyProtection)(DeviceControl(), "Protection",
            Sub(f)
                ' Relative OVP on, relative UVP off, and UVP threshold entry 1 give the fixed UVP
                ' case of the test's name. 0.9 V × 256 = 230.4 is stored as 230, read back as the
                ' low byte plus 256 times the high byte.
                f.cboLoop1ReltiveOVPThrEn.SelectedIndex = 1
                f.cboLoop1ReltiveUVPThrEn.SelectedIndex = 0
                f.cboLoop1UvpThreshold.SelectedIndex = 1
                f.btnOK.PerformClick()
            End Sub)
        ' 1 V - 2 * 50 mV = 0.9 V, in steps of 2^-8 V: 230.
        Assert.Equal(230, Chip().Peek(Chip().Slot(0, cmdVOUT_UV_FAULT_LIMIT)) + 256 * Chip().Peek(Chip().Slot(0, cmdVOUT_UV_FAULT_LIMIT) + 1))
    End Sub

    <Fact>
    Public Sub ProtectionWritesAFixedOvpLimitWhoseCountRoundsUpToTheNextByte()
        Connect()
        Telemetry()
        ' READ_VOUT is set to 230, which is 230/256 V, about 0.898 V.
        Chip().Poke(Chip().Slot(0, cmdREAD_VOUT), 230) : Chip().Poke(Chip().Slot(0, cmdREAD_VOUT) + 1, 0)
        Assert.Equal(0, i2cReadRangeleyDevice())
        OpenDesignTool(Of RangeleyProtection)(DeviceControl(), "Protection",
            Sub(f)
                f.cboLoop1ReltiveOVPThrEn.SelectedIndex = 0
                ' With the fixed OVP threshold, (230/256 V + 0.1 V) × 256 = 230 + 25.6 = 255.6,
                ' which rounds to 256. The low byte is then 0 and the high byte 1, so the sum in
                ' the assertion is 256 only if the carry reaches the high byte.
                f.cboLoop1OvpThreshold.SelectedIndex = 1
                f.btnOK.PerformClick()
            End Sub)
        ' 230/256 V + 2 * 50 mV, in steps of 2^-8 V: 255.6, which rounds to 256.
        Assert.Equal(256, Chip().Peek(Chip().Slot(0, cmdVOUT_OV_FAULT_LIMIT)) + 256 * Chip().Peek(Chip().Slot(0, cmdVOUT_OV_FAULT_LIMIT) + 1))
    End Sub

    <Fact>
    Public Sub PowerSavingShowsPhaseSheddingPerLoopAndWritesIt()
        Connect()
        ' The dialog takes Vin and Vout from the device model, not from the chip, so both loops
        ' are given 12 V in and 1 V out here.
        Device(0).LoopNumber(0).nudVin = 12 : Device(0).LoopNumber(0).nudVout = 1
        Device(0).LoopNumber(1).nudVin = 12 : Device(0).LoopNumber(1).nudVout = 1
        Dim shown As String = Nothing
        OpenDesignTool(Of RangeleyPowerSaving)(DeviceControl(), "Power Saving",
            Sub(f)
                ' With Connect's phase counts, loop 1 (4 phases) shows Phase4Delta but not
                ' Phase5Delta, and loop 2 (2 phases) shows Phase2Delta but not Phase3Delta, hence
                ' "True,False,True,False".
                shown = String.Join(",", New Boolean() {f.tkbLoop1Phase4Delta.Visible, f.tkbLoop1Phase5Delta.Visible, f.tkbLoop2Phase2Delta.Visible, f.tkbLoop2Phase3Delta.Visible}.Select(Function(b) b.ToString))
                f.tkbLoop1Phase1Thresh.Value = 5
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal("True,False,True,False", shown)
        Assert.Equal(5, ChipField(R.LOOP_1_PHASE1_THRESH))
    End Sub

    <Fact>
    Public Sub PidWritesTheLoopGains()
        Connect()
        ' The form is shown while its Load still reads the chip: wait for the loop controls.
        OpenDesignTool(Of RangeleyPID)(DeviceControl(), "PID",
            Sub(f)
                ' The ready function passed below holds the handler back until the loop controls
                ' exist, and LoopNumber 0 selects the loop whose gains live in the L0_ fields.
                f.Controls.OfType(Of RangeleyPIDUC).First(Function(u) u.LoopNumber = 0).nudKp.Value = 12
                f.btnOK.PerformClick()
            End Sub, Function(f) f.Controls.OfType(Of RangeleyPIDUC).Any())
        Assert.Equal(12, ChipField(R.L0_KP))
    End Sub

    <Fact>
    Public Sub PidPoleZeroKeepsThePoleCodesOfAFourPhaseLoop()
        Connect()
        OpenDesignTool(Of RangeleyPID)(DeviceControl(), "PID",
            Sub(f)
                Dim uc = f.Controls.OfType(Of RangeleyPIDUC).First(Function(u) u.LoopNumber = 0)
                uc.nudKp.Value = 20 : uc.nudKi.Value = 30 : uc.nudKd.Value = 20 : uc.nudKpole1.Value = 6 : uc.nudKpole2.Value = 6
                ' Invokes the protected OnClick of the pole-zero button by reflection, converting
                ' the entered pole and zero values to PID terms. The assertion wants the pole
                ' codes 6 and 6 unchanged after OK.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(uc.btnPoleZero2Pid, {EventArgs.Empty})
                f.btnOK.PerformClick()
            End Sub, Function(f) f.Controls.OfType(Of RangeleyPIDUC).Any())
        Assert.Equal({6, 6}, {ChipField(R.L0_KPOLE1), ChipField(R.L0_KPOLE2)})
    End Sub

    <Fact>
    Public Sub SystemSettingsWritesTheSwitchingFrequency()
        Connect()
        OpenDesignTool(Of RangeleySystemSettings)(DeviceControl(), "System Settings",
            Sub(f)
                ' A switching frequency of 600 on loop 1 is expected verbatim in
                ' L0_CMD_FREQUENCY_SWITCH.
                f.nudLoop1Fsw.Value = 600
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(600, ChipField(R.L0_CMD_FREQUENCY_SWITCH))
    End Sub

    <Fact>
    Public Sub SystemSettingsKeepsADisabledLoop1Disabled()
        Connect()
        ' DISABLE_OUTPUT is set to 1 and read into the map. Pressing OK without edits must write
        ' it back as 1, not re-enable the output.
        PokeField(R.DISABLE_OUTPUT, 1)
        Assert.Equal(0, i2cReadRangeleyDevice())
        OpenDesignTool(Of RangeleySystemSettings)(DeviceControl(), "System Settings", Sub(f) f.btnOK.PerformClick())
        Assert.Equal(1, ChipField(R.DISABLE_OUTPUT))
    End Sub

    <Fact>
    Public Sub DvidAdvancedKeepsTheDecaySettingsInTheMap()
        Connect()
        ' Because the window is modeless, OpenDesignTool returns before the handler has run. The
        ' flag and WaitFor keep the test pumping until OK has been pressed, and the check then
        ' reads the device map (device 0), not the chip.
        Dim closed As Boolean = False
        ' The decay settings window opens modeless.
        OpenDesignTool(Of RangeleyDVIDAdvanced)(DeviceControl(), "DVID Advanced",
            Sub(f)
                f.cboBoxL1AlwDecDown.SelectedIndex = 1
                f.btnOk.PerformClick()
                closed = True
            End Sub)
        WaitFor(Function() closed)
        Assert.Equal(1, GetWordRegisterValue(0, R.L0_ALWAYS_DECAY_DOWN))
    End Sub

    <Fact>
    Public Sub PackageConfigSettingsWritesThePinFunctions()
        Connect()
        ' PACKAGE_CONFIG is set to 0 first, so that the value 1 seen after the save can only come
        ' from selecting entry 1 of the pin list and pressing Save Settings.
        PokeField(R.PACKAGE_CONFIG, 0)
        Assert.Equal(0, i2cReadRangeleyDevice())
        OpenDesignTool(Of RangeleyPackageConfigSettings)(DeviceControl(), "Package Config Settings",
            Sub(f)
                f.cboPin50or44.SelectedIndex = 1
                f.btnSaveSettings.PerformClick()
            End Sub)
        Assert.Equal(1, ChipField(R.PACKAGE_CONFIG))
    End Sub

    <Fact>
    Public Sub ConfigurationCheckerFixesVrHotAboveOtp()
        Connect()
        ' The L1_ fields are loop 2. A VR_HOT warning of 125 above an OTP fault of 110 is what the
        ' checker flags, and Fix All is expected to bring the warning down to 110.
        PokeField(R.L1_CMD_OT_FAULT_LIMIT, 110)
        PokeField(R.L1_CMD_OT_WARN_LIMIT, 125)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim found As String() = Nothing
        WhenOpen(Of RangeleyConfigurationChecker)(Sub(f)
                                                      f.btnCheck.PerformClick()
                                                      ' Column 5 of each checker row holds the message
                                                      ' text that the assertion searches.
                                                      found = f.lvwChecker.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(5).Text).ToArray
                                                      f.btnFixAll.PerformClick()
                                                      f.Close()
                                                  End Sub)
        OpenUtility(DeviceControl(), "Configuration Checker")
        Assert.Contains("Loop 2 VR_HOT must not be above OTP", found)
        Assert.Equal(110, ChipField(R.L1_CMD_OT_WARN_LIMIT))
    End Sub

    <Fact>
    Public Sub MicFileOfTwoConfigsLoadsTheImageTheUserPicks()
        Connect()
        ' Two saves of the same map differ only at 0x430 ("11" and "22"), so the loaded value
        ' shows which image the selector picked.
        Dim first As String = Path.GetTempFileName(), second As String = Path.GetTempFileName()
        Device(0).Buffer(&H430) = "11" : SaveConfig(first, "1234")
        Device(0).Buffer(&H430) = "22" : SaveConfig(second, "1234")
        ' GetTempFileName creates an empty temp file, and appending ".mic" gives a new path next
        ' to it for the generated file.
        Dim mic As String = Path.GetTempFileName() & ".mic"
        WhenOpen(Of RangeleyMultipleConfigFileGenerator)(
            Sub(f)
                Dim rows = f.pnlConfigFiles.Controls.OfType(Of RangeleyConfigFileListUC).ToList
                LoadRow(rows(0), first) : LoadRow(rows(1), second)
                ' WriteMicFile is private and is called by reflection with the mic path and the
                ' first two rows, so the two images go into one file without a save dialog.
                f.GetType().GetMethod("WriteMicFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {mic, rows.Take(2).ToList})
                f.Close()
            End Sub)
        OpenUtility(DeviceControl(), "Mic File Generator")
        ' Armed only after OpenUtility returns, once the generator has closed. The selector then
        ' appears inside LoadRangeleyRegisterMap, where entry 1, the second config, should yield
        ' "22".
        WhenOpen(Of RangeleyMicFileSelector)(Sub(f)
                                                 f.cboConfigSelector.SelectedIndex = 1
                                                 f.btnOK.PerformClick()
                                             End Sub)
        Dim regs() As String = LoadRangeleyRegisterMap(0, New OpenFileDialog With {.FileName = mic})
        Assert.Equal("22", regs(&H430))
    End Sub

    ''' <summary>What a click on a config row does once the user has picked file.</summary>
    Private Shared Sub LoadRow(row As RangeleyConfigFileListUC, file As String)
        ' Skips lines that start with "//" and empty lines. Each remaining line is a hex address
        ' and a value separated by a space, so "430 22" stores "22" at index 1072 of the config
        ' slot named by the row's lblConfigFile.Tag.
        row.FileName = file
        For Each line In IO.File.ReadAllLines(file).Where(Function(l) Not l.StartsWith("//") AndAlso l <> "")
            RangeleyConfigData(CInt(row.lblConfigFile.Tag), Convert.ToInt32(line.Split(" "c)(0), 16)) = line.Split(" "c)(1)
        Next
    End Sub

    <Fact>
    Public Sub RegisterMapDecoderShowsEachLoopOnItsTab()
        Connect()
        ' L1_FC_P is loop 2's field, so 13 must appear beside "ATA P Term" on the loop 2 list, not
        ' on loop 1's.
        PokeField(R.L1_FC_P, 13)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim loop2 As String = Nothing
        WhenOpen(Of RangeleyRegMapDecoder)(Sub(f)
                                               loop2 = f.lvwLoop2RegDecode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ATA P Term").SubItems(1).Text
                                               f.Close()
                                           End Sub)
        OpenUtility(DeviceControl(), "Register Map Decoder")
        Assert.Equal("13", loop2)
    End Sub

    <Fact>
    Public Sub DeviceStatusOpensBesideTheOtherTiles()
        Connect()
        Dim uc = DeviceControl()
        OpenUtility(uc, "Device Status")
        ' The status window is found open and visible after OpenUtility returns, so the tile shows
        ' it modeless. The test closes it itself.
        Dim status = Application.OpenForms.OfType(Of RangeleyDeviceStatus).FirstOrDefault
        Assert.NotNull(status)
        Assert.True(status.Visible)
        status.Close()
    End Sub

    <Fact>
    Public Sub DeviceStatusKeepsPollingLoopsOfUnequalPhases()
        ' Connect gives loop 1 four phases and loop 2 two.
        Connect()
        ' Both loops must report PMBusOK = 2 before the status window starts polling.
        WaitFor(Function() Device(0).LoopNumber(0).PMBusOK = 2 AndAlso Device(0).LoopNumber(1).PMBusOK = 2)
        OpenUtility(DeviceControl(), "Device Status")
        Dim status = Application.OpenForms.OfType(Of RangeleyDeviceStatus).First
        ' Pumping for 1.2 s lets the status timer tick while loop 1 has four phases and loop 2
        ' two. Timer1 is still enabled only if no tick failed.
        Dim until As Date = Now.AddSeconds(1.2)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' A tick that fails leaves its timer stopped.
        Assert.True(status.Timer1.Enabled)
        status.Close()
    End Sub

    <Fact>
    Public Sub ProtectionSummaryShowsVinOffAsUvloAndVinOnAsStart()
        Connect()
        ' Per the test's name, the UVLO row shows VIN_OFF and the start row shows VIN_ON, expected
        ' as "8.000 V" and "10.000 V".
        PokeField(R.L0_CMD_VIN_ON, &HF028)
        PokeField(R.L0_CMD_VIN_OFF, &HF020)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim uvlo As String = Nothing, start As String = Nothing
        OpenDesignTool(Of RangeleyProtection)(DeviceControl(), "Protection",
            Sub(f)
                Dim labels = f.grpVinUVP.Controls.OfType(Of Label).ToList
                ' For a caption, returns the text of the other label on the same row, found by
                ' equal Top, so the values are read by layout rather than by control name. Cancel
                ' leaves the chip untouched.
                Dim beside = Function(caption As String) labels.First(Function(l) l.Top = labels.First(Function(c) c.Text = caption).Top AndAlso l.Text <> caption).Text
                uvlo = beside("L1 UVLO Threshold :")
                start = beside("L1 Start Threshold :")
                f.btnCancel.PerformClick()
            End Sub)
        Assert.Equal("8.000 V|10.000 V", uvlo & "|" & start)
    End Sub

    <Fact>
    Public Sub PackageConfigVauxsenShowsVauxInProtection()
        Connect()
        PokeField(R.PACKAGE_CONFIG, 0)
        Assert.Equal(0, i2cReadRangeleyDevice())
        ' The same device control serves both dialogs, so the VAUXSEN pin setting saved in the
        ' first must show as "Enabled" in the second.
        Dim uc = DeviceControl()
        OpenDesignTool(Of RangeleyPackageConfigSettings)(uc, "Package Config Settings",
            Sub(f)
                f.cboPin50or44.SelectedItem = "VAUXSEN"
                f.btnSaveSettings.PerformClick()
            End Sub)
        Dim vaux As String = Nothing
        OpenDesignTool(Of RangeleyProtection)(uc, "Protection",
            Sub(f)
                vaux = f.lblEnVaux.Text
                f.btnCancel.PerformClick()
            End Sub)
        Assert.Equal("Enabled", vaux)
    End Sub

    <Fact>
    Public Sub DeviceStatusShowsTheChipTelemetry()
        Connect()
        ' Loop 2 is raised to four phases and read in before the telemetry is poked.
        ' CheckBoardStatus is set before the status window opens.
        PokeField(R.LOOP_2_PHASE_ACTIVE_MAX, 4)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Telemetry()
        CheckBoardStatus = True
        OpenUtility(DeviceControl(), "Device Status")
        Dim status = Application.OpenForms.OfType(Of RangeleyDeviceStatus).First
        Try
            ' Waits until a poll has filled row 2 of the second grid with Vin. Rows already filled
            ' then hold Vout "1.000 V", and the first grid holds Iout "25.0 A".
            WaitFor(Function() "12.00 V".Equals(status.DataGridView2.Rows(2).Cells(1).Value))
            Assert.Equal("1.000 V", status.DataGridView2.Rows(0).Cells(1).Value)
            Assert.Equal("25.0 A", status.DataGridView1.Rows(0).Cells(1).Value)
        Finally
            status.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeviceStatusShowsVauxAndKeepsThePhaseActiveOfTheChip()
        Connect()
        PokeField(R.PACKAGE_CONFIG, 1)                      ' Vaux shown
        Chip().Poke(Chip().Slot(0, cmdMFR_READ_VAUX), &H80) ' MFR_READ_VAUX 0280h: 5 V
        Chip().Poke(Chip().Slot(0, cmdMFR_READ_VAUX) + 1, 2)
        ' The chip's loop 0 phase_active byte is set to 0F before the read. The assertion checks
        ' that polling leaves "0F" in the map instead of replacing it.
        Chip().Memory(R.L0_PHASE_ACTIVE.Address) = &HF
        Assert.Equal(0, i2cReadRangeleyDevice())
        CheckBoardStatus = True
        OpenUtility(DeviceControl(), "Device Status")
        Dim status = Application.OpenForms.OfType(Of RangeleyDeviceStatus).First
        Try
            ' Row 9 of the second grid shows Vaux only because PACKAGE_CONFIG was set to 1.
            WaitFor(Function() "5.00 V".Equals(status.DataGridView2.Rows(9).Cells(1).Value))
            Assert.Equal("0F", Device(0).Buffer(R.L0_PHASE_ACTIVE.Address))
        Finally
            status.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeviceStatusKeepsLoop2PhaseActiveForTheRegisterMapWrite()
        Connect()
        ' The byte at L0_PHASE_ACTIVE.Address + 0x400 is the one the test treats as loop 2's
        ' phase_active. It is set to 1 in the chip but not read into the map before the status
        ' window opens.
        Chip().Memory(R.L0_PHASE_ACTIVE.Address) = &H7
        Chip().Memory(R.L0_PHASE_ACTIVE.Address + &H400) = &H1
        Dim uc = DeviceControl()
        CheckBoardStatus = True
        OpenUtility(uc, "Device Status")
        Dim status = Application.OpenForms.OfType(Of RangeleyDeviceStatus).First
        Try
            ' each poll brings both loops' phase_active into the map
            WaitFor(Function() Device(0).Buffer(R.L0_PHASE_ACTIVE.Address) = "07")
            ' Both bytes reach the map through polling alone, since the test never calls
            ' i2cReadRangeleyDevice after setting them.
            Assert.Equal("01", Device(0).Buffer(R.L0_PHASE_ACTIVE.Address + &H400))
        Finally
            status.Close()
        End Try
        ' After the status window closes, the register map's Write sends the map to the chip, and
        ' loop 2's byte must still be 1 there.
        TabContent(Of RangeleyRegisterMapUC)(uc, "tabRegisterMap").btnWrite.PerformClick()
        Assert.Equal(1, CInt(Chip().Memory(R.L0_PHASE_ACTIVE.Address + &H400)))
    End Sub

    <Fact>
    Public Sub DataLoggerOfTheSecondDeviceLogsItsOwnChip()
        Connect()
        ' A first device on the board, at addresses no chip answers.
        Device.Insert(0, New DeviceClass("XDPE162C5") With {.i2cAddress = &H19})
        Device(0).LoopNumber(0).PMBusAddress = &H60
        Device(0).LoopNumber(1).PMBusAddress = &H61
        TotalDevice = 2
        SelectedDeviceIndex = 1
        Telemetry()
        Chip().Poke(Chip().Slot(0, &HF8), 40)   ' Iout peaks: 40 A and 20 A
        Chip().Poke(Chip().Slot(1, &HF8), 20)
        CheckBoardStatus = True
        ' A fixed file name, deleted first, so the rows read afterwards come only from this run.
        Dim csv = Path.Combine(Path.GetTempPath(), "rangeley-logger.csv")
        IO.File.Delete(csv)
        Dim peaks As Single() = Nothing
        OpenDesignTool(Of RangeleyDataLogger)(DeviceControl(), "Data Logger",
            Sub(logger)
                logger.nudLogInterval.Value = 3
                ' The object returned by AnswerFileDialog is disposed right after the click that
                ' needs the save-file answer.
                Dim save = MainFormTests.AnswerFileDialog(csv)
                logger.btnDataLog.PerformClick()
                save.Dispose()
                ' The 10 s run ends by itself and closes the file.
                Dim limit = Now.AddSeconds(20)
                ' Waits up to 20 s for the button to read "Start" again, which marks the end of
                ' the 10 s run.
                While logger.btnDataLog.Text <> "Start" AndAlso Now < limit
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While
                ' The peak fields are private and read by reflection. 40 and 20 are expected only
                ' if each loop's peak came from its own slot of the chip at 0x18.
                peaks = {"IoutPeakA", "IoutPeakB"}.Select(Function(f) CSng(GetType(RangeleyDataLogger).GetField(f, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(logger))).ToArray
                logger.Close()
            End Sub)
        Dim rows = IO.File.ReadAllLines(csv)
        IO.File.Delete(csv)
        ' Vin 12.0, then Vout 1.000 and Iout 25.00 for each loop, matching Telemetry. This can
        ' only come from the second device's chip.
        Assert.Contains("12.0,1.000,25.00,1.000,25.00", rows)
        Assert.Equal({40.0F, 20.0F}, peaks)
    End Sub

    ' ---- rules ----

    <Fact>
    Public Sub ProgrammerProgramsAUserImage()
        Connect()
        Dim log As String = Nothing
        WhenOpen(Of RangeleyProgrammer)(Sub(f)
                                            ' Checks the remaining MTP space, then programs the
                                            ' user image. The log is captured before the form
                                            ' closes, and the assertion expects &H41 in the chip's
                                            ' NVM_COMMAND byte.
                                            f.btnCheckMtpLeft.PerformClick()
                                            f.chkUser.Checked = True
                                            f.btnProgram.PerformClick()
                                            log = f.txtLog.Text
                                            f.Close()
                                        End Sub)
        OpenUtility(DeviceControl(), "Device Programmer")
        Assert.Contains("programming succeeded", log)
        Assert.Equal(&H41, CInt(Chip().Memory(R.NVM_COMMAND.Address)))
    End Sub

    <Fact>
    Public Sub AtaRestoreDefaultReturnsToTheValuesAtOpening()
        Connect()
        ' V_LIFT is 6 when the dialog opens. Changing it to 2 and pressing Restore Default must
        ' bring back 6, the value at opening, and Cancel writes nothing.
        PokeField(R.L0_V_LIFT, 6)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim restored As Decimal
        OpenDesignTool(Of RangeleyATA)(DeviceControl(), "ATA",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of RangeleyATAUC).First
                loop1.nudVLift.Value = 2
                f.btnRestoreDefault.PerformClick()
                restored = loop1.nudVLift.Value
                f.btnCancel.PerformClick()
            End Sub)
        Assert.Equal(6D, restored)
    End Sub

    <Fact>
    Public Sub SavedConfigFileCarriesThePasswordAndLoadsBack()
        Connect()
        Dim file As String = Path.GetTempFileName()
        ' The map holds "5C" at 0x436 when saved with password "ABCD" and is cleared afterwards.
        ' The loaded "5C" therefore comes from the file, and the password's first two characters,
        ' "AB", sit at USER_PASSWORD.Address + 1.
        Device(0).Buffer(&H436) = "5C"
        SaveConfig(file, "ABCD")
        Device(0).Buffer(&H436) = "00"
        Dim regs() As String = LoadRangeleyRegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("5C", regs(&H436))
        Assert.Equal("AB", regs(R.USER_PASSWORD.Address + 1))
    End Sub

    <Fact>
    Public Sub ConfigurationCheckerWantsVinUvAtLeast4p5V()
        Connect()
        ' Only VIN_ON is expected to be reported below 4.5 V, and VIN_OFF is asserted not to be.
        PokeField(R.L0_CMD_VIN_ON, &HF010)
        PokeField(R.L0_CMD_VIN_OFF, &HF012)
        Assert.Equal(0, i2cReadRangeleyDevice())
        Dim found As String() = Nothing
        WhenOpen(Of RangeleyConfigurationChecker)(Sub(f)
                                                      f.btnCheck.PerformClick()
                                                      found = f.lvwChecker.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(5).Text).ToArray
                                                      f.Close()
                                                  End Sub)
        OpenUtility(DeviceControl(), "Configuration Checker")
        Assert.Contains("Loop 1 VIN_ON must not be set below 4.5V", found)
        Assert.DoesNotContain("Loop 1 VIN_OFF must not be set below 4.5V", found)
    End Sub

    <Fact>
    Public Sub ComparatorDecodesTheSecondDeviceReadAsTheFirst()
        Connect()
        Dim rows As ListViewItem() = Nothing
        WhenOpen(Of ListViewConfigComparator)(Sub(f)
                                                  ' Both reads come from the one connected device, so
                                                  ' every row's decoded values in columns 3 and 5 must
                                                  ' match.
                                                  f.btnReadRegisters1.PerformClick()
                                                  f.btnReadRegisters2.PerformClick()
                                                  rows = Descendants(f).OfType(Of ListView).SelectMany(Function(l) l.Items.Cast(Of ListViewItem)).ToArray
                                                  f.Close()
                                              End Sub)
        OpenUtility(DeviceControl(), "Configuration Comparator")
        ' The rows are filled by the timer handler, so the test pumps until it has run before
        ' asserting.
        WaitFor(Function() rows IsNot Nothing)
        ' The same registers on both sides: each row's two meanings agree, PMBus rows too.
        Assert.NotEmpty(rows)
        Assert.All(rows, Sub(r) Assert.Equal(r.SubItems(3).Text, r.SubItems(5).Text))
    End Sub

    <Fact>
    Public Sub ConfigSaveThatCannotBeWrittenTellsTheUser()
        Connect()
        Dim told As Boolean = False
        ' A second 50 ms timer closes any form whose type name is MessageBoxForm and records that
        ' it appeared. It runs beside SaveConfig's timer and is disposed in Finally.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name = "MessageBoxForm" Then told = True : f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            ' A one-digit password has no low byte for USER_PASSWORD.
            SaveConfig(Path.GetTempFileName(), "1")
            Assert.True(told)
        Finally
            closer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SystemSettingsShowsTheVoltageOfALanletraLoop1BootCodeUnder252()
        Connect()
        ' DEVICE_PERSONALITY 1 is read in, and UpdateDeviceMode(0) runs before the dialog opens so
        ' the dialog uses that mode's boot-voltage scale.
        PokeField(R.DEVICE_PERSONALITY, 1)
        Assert.Equal(0, i2cReadRangeleyDevice())
        UpdateDeviceMode(0)
        Dim shown As String = Nothing
        OpenDesignTool(Of RangeleySystemSettings)(DeviceControl(), "System Settings",
            Sub(f)
                ' Code 250 is (250 - 128) * 2 = 244 steps, (248 - 244) * 6.25 mV above 0 V.
                f.nudLoop1Vboot.Value = 250
                ' The label is read right after the value changes. The stated steps give (248 −
                ' 244) × 6.25 mV = 25 mV, shown as "0.025 V".
                shown = f.lblLoop1Vboot.Text
                f.Close()
            End Sub)
        Assert.Equal("0.025 V", shown)
    End Sub

End Class
