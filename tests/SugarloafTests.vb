Imports System.IO
Imports Xunit

''' <summary>
''' SugarloafR0 (XDPE132G5A at 0x16) and SugarloafR1 (XDPE132G5B at 0x17) screens as their device
''' controls open them, against the adapter stand-in; then the rules those jobs rest on.
''' </summary>
Public Class SugarloafTests

    ''' <summary>
    ''' INI-style description for the emulated adapter: one adapter section and two chip sections,
    ''' at I2C 0x16 and 0x17, each with two PMBus addresses. Connect gives the device's two loops
    ''' the same pairs (0x5A/0x5B and 0x5C/0x5D), so the two places must be changed together.
    ''' </summary>
    Private Const Chips As String = "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
        "[chip]" & vbLf & "i2c = 0x16" & vbLf & "pmbus = 0x5A, 0x5B" & vbLf & "product_id = '|'" & vbLf & "silicon = 0" & vbLf & "command_register = 0xD4" & vbLf &
        "[chip]" & vbLf & "i2c = 0x17" & vbLf & "pmbus = 0x5C, 0x5D" & vbLf & "product_id = '|'" & vbLf & "silicon = 1" & vbLf & "command_register = 0xD4" & vbLf

    ''' <summary>
    ''' Register tables of the two chips; their fields supply the addresses that PokeField,
    ''' ChipField and the assertions use.
    ''' </summary>
    Private Shared ReadOnly R0 As SugarloafR0RegisterClass = SugarloafR0RegisterList.SugarloafR0
    Private Shared ReadOnly R1 As SugarloafR1RegisterClass = SugarloafR1RegisterList.SugarloafR1
    ''' <summary>
    ''' Set by Connect and read by Chip, Read and DeviceControl, so every test must call Connect
    ''' first; a second Connect in the same test switches all of these helpers to the other chip.
    ''' </summary>
    Private Shared address As Integer

    Private Shared Function Chip() As EmulatedChip
        ' Calls ChipAt on every use, so it follows the adapter that the latest Connect started.
        Return EmulatedAdapter.Current.ChipAt(address)
    End Function

    ''' <summary>
    ''' Connects the stand-in adapter, makes the chip of partNumber (loop 1: 4 phases, loop 2: 2)
    ''' the only, selected device and reads it, as Read Board does.
    ''' </summary>
    Private Shared Sub Connect(partNumber As String)
        ' A new file name on each call keeps each connection's chip description apart from earlier
        ' ones; the environment variable is set before the adapter is started below.
        Dim file = Path.Combine(Path.GetTempPath(), "sugarloaf-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllText(file, Chips)
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        UsbCommandModule.InitializeUsbTimer()
        ' WaitFor fails the test if the adapter does not report ready within ten seconds.
        WaitFor(Function() UsbOk)
        OnlineMode = True
        address = If(partNumber = "XDPE132G5A", &H16, &H17)
        ' The device list is cut down to this single entry, and TotalDevice and
        ' SelectedDeviceIndex are kept in step with it.
        Device.Clear()
        Device.Add(New DeviceClass(partNumber) With {.i2cAddress = address, .i2cOK = 2})
        Device(0).LoopNumber(0).PMBusAddress = If(address = &H16, &H5A, &H5C)
        Device(0).LoopNumber(1).PMBusAddress = If(address = &H16, &H5B, &H5D)
        TotalDevice = 1
        SelectedDeviceIndex = 0
        ' MainForm sets the screen scale when it loads.
        Xscale = 1 : Yscale = 1
        ' The address and phase-count fields go into chip memory before the first Read, so the
        ' device read back has 4 phases on loop 1 and 2 on loop 2. PokeField works through
        ' Device(0), which is why this comes after the device list is built.
        PokeField(R0.I2C_DEVICE_ADDR, address)
        PokeField(R0.PMB_DEVICE_ADDR, Device(0).LoopNumber(0).PMBusAddress)
        PokeField(R0.LOOP_1_PHASE_ACTIVE_MAX, 4)
        PokeField(R0.LOOP_2_PHASE_ACTIVE_MAX, 2)
        ' Every test expects 0 from a successful read; UpdatePhaseCount then works on the values
        ' just read.
        Assert.Equal(0, Read())
        UpdatePhaseCount(0)
    End Sub

    Private Shared Function Read() As Integer
        ' Chooses the reader by the address Connect stored: 0x16 reads as the R0 part, and any
        ' other address as R1.
        Return If(address = &H16, i2cReadSugarloafR0Device(), i2cReadsugarloafR1Device())
    End Function

    ''' <summary>Sets a field in the chip's memory (through a scratch buffer).</summary>
    Private Shared Sub PokeField(reg As stRegisterList, value As Integer)
        ' Builds a text image of the chip's 3072 bytes in the two-digit hex form the device buffer
        ' holds; a byte of 10 becomes "A" and is padded to "0A".
        Dim image(3071) As String
        For i = 0 To 3071 : image(i) = Hex(Chip().Memory(i)).PadLeft(2, "0"c) : Next
        ' The device buffer is swapped for the image so that UpdateWordRegisterValue edits the
        ' image, and then restored so the device model is left as it was. A test that needs the
        ' model to see the new value has to Read again, as several do.
        Dim save = Device(0).Buffer
        Device(0).Buffer = image
        UpdateWordRegisterValue(0, reg, value)
        ' Only the byte at the field's address and the one after it are copied back to chip
        ' memory, so the field must lie within that word.
        Chip().Memory(reg.Address) = CByte("&H" & image(reg.Address))
        Chip().Memory(reg.Address + 1) = CByte("&H" & image(reg.Address + 1))
        Device(0).Buffer = save
    End Sub

    ''' <summary>A field's value in the chip's memory.</summary>
    Private Shared Function ChipField(reg As stRegisterList) As Integer
        Dim image(3071) As String
        For i = 0 To 3071 : image(i) = Hex(Chip().Memory(i)).PadLeft(2, "0"c) : Next
        ' Decodes the field from a text image of chip memory, in the same form PokeField and the
        ' device buffer use, so it reports what the chip holds rather than what the device model
        ' holds.
        Return GetWordRegisterValue(image, reg)
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' Polls every 10 ms for up to 10 seconds and pumps Windows messages in between, so UI
        ' timers and events can change the condition; the final assertion turns a timeout into a
        ' test failure.
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>The device control MainForm shows for the selected node, on a shown form.</summary>
    Private Shared Function DeviceControl() As UserControl
        ' Picks the control by the address Connect stored, places it on a visible 900x700 form and
        ' pumps messages so its load-time code has run before the test inspects it.
        Dim uc As UserControl = If(address = &H16, CType(New SugarloafR0DeviceUC, UserControl), New SugarloafR1DeviceUC)
        Dim host As New Form With {.Size = New Size(900, 700)}
        host.Controls.Add(uc)
        host.Show()
        Application.DoEvents()
        Return uc
    End Function

    ''' <summary>Clicks the tab tabName and returns the control on it.</summary>
    Private Shared Function TabContent(Of T As Control)(uc As UserControl, tabName As String) As T
        Dim tabs = uc.Controls.OfType(Of TabControl).First
        ' Tab pages are looked up by Name; messages are pumped after the selection so the page's
        ' controls are in place before the first control of type T on it is returned.
        tabs.SelectedTab = tabs.TabPages(tabName)
        Application.DoEvents()
        Return tabs.TabPages(tabName).Controls.OfType(Of T).First
    End Function

    ''' <summary>
    ''' Clicks the Design Tools tile named tile; user acts on the dialog of type T it opens, as a
    ''' user would, and closes it.
    ''' </summary>
    Private Shared Sub OpenDesignTool(Of T As Form)(uc As UserControl, tile As String, user As Action(Of T))
        Dim tools = TabContent(Of TileMenuUC)(uc, "tabDesignTools")
        ' The tile's caption is a Label inside one of the menu's PictureBoxes; First throws if no
        ' caption equals tile.
        Dim header = tools.Controls.OfType(Of PictureBox).SelectMany(Function(p) p.Controls.OfType(Of Label)).First(Function(l) l.Text = tile)
        ' The watcher starts before the click so it is already polling when the dialog appears,
        ' even while the click handler is still running; the private click handler is then called
        ' by reflection with the label as sender.
        WhenOpen(user)
        GetType(TileMenuUC).GetMethod("Tile_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tools, {header, EventArgs.Empty})
    End Sub

    ''' <summary>Runs user on the first shown form of type T, once.</summary>
    Private Shared Sub WhenOpen(Of T As Form)(user As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread, so user runs there, and only while
        ' messages are pumped by WaitFor, DoEvents or a dialog's own loop.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim frm = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                   If frm Is Nothing Then Exit Sub
                                   ' The timer stops before user runs because user may pump
                                   ' messages itself, by clicking OK or opening another dialog. A
                                   ' tick during that time would otherwise run user again on the
                                   ' same form.
                                   timer.Stop()
                                   user(frm)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks tile index of the Utilities tab.</summary>
    Private Shared Sub OpenUtility(uc As UserControl, index As Integer)
        Dim utilities As UserControl = TabContent(Of UserControl)(uc, "tabUtilities")
        ' Utility tiles are told apart by their Tag, which must convert to an Integer; the private
        ' click handler is invoked by reflection, as for the design tools.
        Dim tile = utilities.Controls.OfType(Of PictureBox).First(Function(p) CInt(p.Tag) = index)
        utilities.GetType().GetMethod("GUIpicBox_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(utilities, {tile, EventArgs.Empty})
    End Sub

    ''' <summary>Selects the register map field name of scope ("Common", "Loop0", "Loop1"), sets it and applies.</summary>
    Private Shared Sub ApplyField(map As RegisterMapGridUC, table As String(,), scope As String, name As String, value As String)
        ' Expanding all first makes every field show; nodes are then searched one level below the
        ' group nodes.
        map.chkExpandAll.Checked = True
        ' The same field name can appear in more than one scope. Each node's Tag is therefore used
        ' as a row index into table, whose column 0 holds the scope, so "fc_p" in "Loop0" is told
        ' apart from "fc_p" in "Loop1".
        map.trvRegMap.SelectedNode = map.trvRegMap.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Name = name AndAlso table(CInt(n.Tag), 0) = scope)
        map.txtFieldValue.Text = value
        map.btnApplyField.PerformClick()
    End Sub

    ' ---- jobs ----

    <Fact>
    Public Sub R0RegisterMapTabWritesAFieldToTheChip()
        ' Scope "Loop0" in the map corresponds to the register prefix L0_, so the value applied to
        ' fc_p there is checked in L0_FC_P.
        Connect("XDPE132G5A")
        Dim map = TabContent(Of SugarloafR0RegisterMapUC)(DeviceControl(), "tabRegisterMap")
        ApplyField(map, SugarloafR0RegDesigner, "Loop0", "fc_p", "21")
        Assert.Equal(21, ChipField(R0.L0_FC_P))
    End Sub

    ''' <summary>
    ''' The register map window is watched for before utility tile 2 is clicked, so it is filled,
    ''' applied and closed during the click; scope "Loop1" lands in the L1_ fields.
    ''' </summary>
    <Fact>
    Public Sub R1RegisterMapWindowWritesAFieldToTheChip()
        Connect("XDPE132G5B")
        WhenOpen(Of SugarloafR1RegMap)(Sub(f)
                                           ApplyField(f.Controls.OfType(Of SugarloafR1RegisterMapUC).First, SugarloafR1RegDesigner, "Loop1", "fc_d", "5")
                                           f.Close()
                                       End Sub)
        OpenUtility(DeviceControl(), 2)
        Assert.Equal(5, ChipField(R1.L1_FC_D))
    End Sub

    ''' <summary>
    ''' The tool's first panel belongs to loop 1, which the registers call L0; pressing OK must
    ''' write both thresholds to the chip.
    ''' </summary>
    <Fact>
    Public Sub R1AtaAppliesTheExitThresholdsToTheChip()
        Connect("XDPE132G5B")
        OpenDesignTool(Of SugarloafR1ATA)(DeviceControl(), "ATA",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of SugarloafR1ATAUC).First
                loop1.nudFcExitErrTh.Value = 9
                loop1.nudFcEntryErrTh.Value = 3
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(9, ChipField(R1.L0_FC_EXIT_ERR_TH))
        Assert.Equal(3, ChipField(R1.L0_FC_ENTRY_ERR_TH))
    End Sub

    ''' <summary>
    ''' The bandwidth is checked in chip memory, while the inductor value is expected in the loop
    ''' model of Device(0) rather than in a chip field.
    ''' </summary>
    <Fact>
    Public Sub R0LoadlineWritesTheBandwidthAndKeepsTheSenseInputs()
        Connect("XDPE132G5A")
        OpenDesignTool(Of SugarloafR0LoadlineNTC)(DeviceControl(), "Loadline/NTC",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of SugarloafR0LoadlineNtcUC).First
                loop1.nudLoadlineBW.Value = 17
                loop1.nudInductor.Value = 150
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(17, ChipField(R0.L0_LOADLINE_BW))
        Assert.Equal(150, Device(0).LoopNumber(0).nudInductor)
    End Sub

    <Fact>
    Public Sub R1ProtectionShowsTheChipSettingsAndWritesChanges()
        Connect("XDPE132G5B")
        ' The limits and the response are poked into chip memory and then read, so the tool opens
        ' on values that came from the chip: 120 and 100 appear as "120 C" and "100 C", and 248
        ' selects the third OCP mode entry.
        PokeField(R1.L0_CMD_OT_FAULT_LIMIT, 120)
        PokeField(R1.L0_CMD_OT_WARN_LIMIT, 100)
        PokeField(R1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 248)
        Assert.Equal(0, Read())
        Dim summary As String = Nothing
        OpenDesignTool(Of SugarloafR1Protection)(DeviceControl(), "Protection",
            Sub(f)
                summary = f.lblL1OTP.Text & "|" & f.lblL1VRHOT.Text & "|" & f.lblL1OCPMode.Text
                ' Choosing the second entry is expected to write 192 to the same response field,
                ' while the OT limit read at opening must come through the OK unchanged.
                f.cboLoop1OCPMode.SelectedIndex = 1
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal("120 C|100 C|" & New SugarloafR1Protection().cboLoop1OCPMode.Items(2).ToString, summary)
        Assert.Equal(192, ChipField(R1.L0_CMD_IOUT_OC_FAULT_RESPONSE))
        Assert.Equal(120, ChipField(R1.L0_CMD_OT_FAULT_LIMIT))
    End Sub

    <Fact>
    Public Sub R0PowerSavingShowsPhaseSheddingPerLoopAndWritesIt()
        Connect("XDPE132G5A")
        ' Input and output voltages are set in both loop models before the tool opens.
        Device(0).LoopNumber(0).nudVin = 12 : Device(0).LoopNumber(0).nudVout = 1
        Device(0).LoopNumber(1).nudVin = 12 : Device(0).LoopNumber(1).nudVout = 1
        Dim shown As String = Nothing
        OpenDesignTool(Of SugarloafR0PowerSaving)(DeviceControl(), "Power Saving",
            Sub(f)
                ' Phase controls up to a loop's phase count show, and the one above it is hidden.
                ' Loop 1 has 4 phases, so phase 4 shows and phase 5 does not; loop 2 has 2, so
                ' phase 2 shows and phase 3 does not.
                shown = String.Join(",", New Boolean() {f.tkbLoop1Phase4Delta.Visible, f.tkbLoop1Phase5Delta.Visible, f.tkbLoop2Phase2Delta.Visible, f.tkbLoop2Phase3Delta.Visible}.Select(Function(b) b.ToString))
                f.tkbLoop1Phase1Thresh.Value = 5
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal("True,False,True,False", shown)
        Assert.Equal(5, ChipField(R0.LOOP_1_PHASE1_THRESH))
    End Sub

    <Fact>
    Public Sub R1SystemSettingsWritesTheSwitchingFrequency()
        ' 600 is below 1024, so it is written as it stands with exponent 0 and the field reads
        ' 600.
        Connect("XDPE132G5B")
        OpenDesignTool(Of SugarloafR1SystemSettings)(DeviceControl(), "System Settings",
            Sub(f)
                f.nudLoop1Fsw.Value = 600
                f.btnOK.PerformClick()
            End Sub)
        Assert.Equal(600, ChipField(R1.L0_CMD_FREQUENCY_SWITCH))
    End Sub

    <Fact>
    Public Sub R0SystemSettingsHalvesAFrequencyAbove1023()
        Connect("XDPE132G5A")
        OpenDesignTool(Of SugarloafR0SystemSettings)(DeviceControl(), "System Settings",
            Sub(f)
                ' The value goes into the PMBus linear format, a 5-bit exponent above an 11-bit
                ' mantissa. 1500 is over 1023, so it is halved to 750 with exponent 1. Exponent 1
                ' shifted left 11 bits is 0x800, and 0x800 plus 750 (0x2EE) gives 0xAEE.
                f.nudLoop1Fsw.Value = 1500
                f.btnOK.PerformClick()
            End Sub)
        ' exponent 1, mantissa 750: 0x0AEE
        Assert.Equal(&HAEE, ChipField(R0.L0_CMD_FREQUENCY_SWITCH))
    End Sub

    <Fact>
    Public Sub SystemSettingsKeepADisabledLoop1Disabled()
        ' Pressing OK with no edits must write DISABLE_OUTPUT back as 1 on both chips; the second
        ' Connect replaces the device and switches all helpers to the 0x17 chip.
        Connect("XDPE132G5A")
        PokeField(R0.DISABLE_OUTPUT, 1)
        Assert.Equal(0, Read())
        OpenDesignTool(Of SugarloafR0SystemSettings)(DeviceControl(), "System Settings", Sub(f) f.btnOK.PerformClick())
        Assert.Equal(1, ChipField(R0.DISABLE_OUTPUT))
        Connect("XDPE132G5B")
        PokeField(R1.DISABLE_OUTPUT, 1)
        Assert.Equal(0, Read())
        OpenDesignTool(Of SugarloafR1SystemSettings)(DeviceControl(), "System Settings", Sub(f) f.btnOK.PerformClick())
        Assert.Equal(1, ChipField(R1.DISABLE_OUTPUT))
    End Sub

    <Fact>
    Public Sub R0PackageConfigSettingsWritesThePinFunctions()
        Connect("XDPE132G5A")
        ' PACKAGE_CONFIG is cleared first, so the 16 expected after saving comes only from the
        ' second choice for pin 21.
        PokeField(R0.PACKAGE_CONFIG, 0)
        Assert.Equal(0, Read())
        OpenDesignTool(Of SugarloafR0PackageConfigSettings)(DeviceControl(), "Package Config Settings",
            Sub(f)
                f.cboPin21.SelectedIndex = 1
                f.btnSaveSettings.PerformClick()
            End Sub)
        Assert.Equal(16, ChipField(R0.PACKAGE_CONFIG))
    End Sub

    <Fact>
    Public Sub R1ConfigurationCheckerListsAndFixesTickedItems()
        Connect("XDPE132G5B")
        ' ALLOW_MERGE is poked to 0 and read, so the checker lists allow_merge in the second
        ' config mode; ticking that row and pressing btnFix must write 1.
        PokeField(R1.ALLOW_MERGE, 0)
        Assert.Equal(0, Read())
        Dim found As String() = Nothing
        WhenOpen(Of SugarloafR1ConfigurationChecker)(
            Sub(f)
                f.cboSelectConfigMode.SelectedIndex = 1
                f.btnChecker.PerformClick()
                found = f.lvwWarningItems.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray
                ' First throws if allow_merge is missing from the list, so this step fails before
                ' the later Contains assertion would.
                f.lvwWarningItems.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "allow_merge").Checked = True
                f.btnFix.PerformClick()
                f.Close()
            End Sub)
        OpenUtility(DeviceControl(), 6)
        Assert.Contains("allow_merge", found)
        Assert.Equal(1, ChipField(R1.ALLOW_MERGE))
    End Sub

    <Fact>
    Public Sub R0RegisterMapDecoderShowsEachLoop()
        Connect("XDPE132G5A")
        ' L1_FC_P is a loop 2 register, so its value 13 is looked for in the decoder's loop 2
        ' list, which utility tile 5 opens.
        PokeField(R0.L1_FC_P, 13)
        Assert.Equal(0, Read())
        Dim text As String = Nothing
        WhenOpen(Of SugarloafR0RegMapDecoder)(Sub(f)
                                                  text = String.Join("|", f.lvwLoop2RegDecode.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
                                                  f.Close()
                                              End Sub)
        OpenUtility(DeviceControl(), 5)
        Assert.Contains("=13", text)
    End Sub

    <Fact>
    Public Sub R1ProgrammerProgramsAUserImage()
        Connect("XDPE132G5B")
        Dim log As String = Nothing
        WhenOpen(Of SugarloafR1Programmer)(Sub(f)
                                               ' The remaining write count is checked before
                                               ' programming; after a user image is programmed, the
                                               ' NVM command byte is expected to hold 0x41.
                                               f.btnCheckMtpLeft.PerformClick()
                                               f.chkUser.Checked = True
                                               f.btnProgram.PerformClick()
                                               log = f.txtLog.Text
                                               f.Close()
                                           End Sub)
        OpenUtility(DeviceControl(), 1)
        Assert.Contains("programming succeeded", log)
        Assert.Equal(&H41, CInt(Chip().Memory(R1.NVM_COMMAND.Address)))
    End Sub

    <Fact>
    Public Sub R1MicFileOfTwoConfigsLoadsTheImageTheUserPicks()
        Connect("XDPE132G5B")
        ' Each config file holds a comment line and one register line, address 430 in hex with
        ' value 11 or 22, so the two images differ only there.
        Dim first As String = Path.GetTempFileName(), second As String = Path.GetTempFileName()
        IO.File.WriteAllText(first, "// config" & vbCrLf & "430 11" & vbCrLf)
        IO.File.WriteAllText(second, "// config" & vbCrLf & "430 22" & vbCrLf)
        Dim mic As String = Path.GetTempFileName() & ".mic"
        WhenOpen(Of SugarloafR1MultipleConfigFileGenerator)(
            Sub(f)
                Dim rows = f.pnlConfigFiles.Controls.OfType(Of SugarloafR1ConfigFileListUC).ToList
                LoadRow(rows(0), first) : LoadRow(rows(1), second)
                ' WriteMicFile is private and is taken from the R0 generator type, so invoking it
                ' on this form requires the form to be of that type. The first two rows are passed
                ' as the configs to combine.
                GetType(SugarloafR0MultipleConfigFileGenerator).GetMethod("WriteMicFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {mic, rows.Take(2).Cast(Of UserControl).ToList})
                f.Close()
            End Sub)
        OpenUtility(DeviceControl(), 3)
        ' Loading the .mic file asks which config to use; index 1 picks the second file, so
        ' register 0x430 must read "22".
        WhenOpen(Of SugarloafR1MicFileSelector)(Sub(f)
                                                    f.cboConfigSelector.SelectedIndex = 1
                                                    f.btnOK.PerformClick()
                                                End Sub)
        Dim regs() As String = LoadSugarloafR1RegisterMap(0, New OpenFileDialog With {.FileName = mic})
        Assert.Equal("22", regs(&H430))
    End Sub

    ''' <summary>What a click on a config row does once the user has picked file.</summary>
    Private Shared Sub LoadRow(row As SugarloafR1ConfigFileListUC, file As String)
        ' Comment and empty lines are skipped; every other line is a hex address and a value
        ' separated by a space, stored under the config number held in the label's Tag. For "430
        ' 22", the text "22" goes to entry 0x430, which is 1072.
        row.FileName = file
        For Each line In IO.File.ReadAllLines(file).Where(Function(l) Not l.StartsWith("//") AndAlso l <> "")
            SugarloafR1ConfigData(CInt(row.lblConfigFile.Tag), Convert.ToInt32(line.Split(" "c)(0), 16)) = line.Split(" "c)(1)
        Next
    End Sub

    <Fact>
    Public Sub R0DeviceStatusOpensModeless()
        Connect("XDPE132G5A")
        ' Tile 0 has to open the status form without blocking, because the form is looked for only
        ' after the click returns; it is closed here since nothing else closes it.
        OpenUtility(DeviceControl(), 0)
        Dim status = Application.OpenForms.OfType(Of SugarloafR0DeviceStatus).FirstOrDefault
        Assert.NotNull(status)
        Assert.True(status.Visible)
        status.Close()
    End Sub

    <Fact>
    Public Sub R1SavedConfigFileCarriesThePasswordAndLoadsBack()
        Connect("XDPE132G5B")
        Dim file As String = Path.GetTempFileName()
        ' Byte 0x436 is set in the model before saving and cleared afterwards, so the "5C" found
        ' on loading can only have come from the file.
        Device(0).Buffer(&H436) = "5C"
        ' The password dialog is answered when it appears; the high byte of the entered hex text
        ' is expected in the byte after the USER_PASSWORD address.
        WhenOpen(Of SugarloafR1RegMapPassword)(Sub(f)
                                                   f.txtPassword.Text = "ABCD"
                                                   f.btnOK.PerformClick()
                                               End Sub)
        SaveSugarloafR1RegisterMap(0, New SaveFileDialog With {.FileName = file})
        Device(0).Buffer(&H436) = "00"
        Dim regs() As String = LoadSugarloafR1RegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("5C", regs(&H436))
        Assert.Equal("AB", regs(R1.USER_PASSWORD.Address + 1))
    End Sub


    ' ---- rules ----

    <Fact>
    Public Sub R0AtaRestoreDefaultReturnsToTheValuesAtOpening()
        Connect("XDPE132G5A")
        ' V_LIFT is poked to 6 and read, so after the control is changed to 2, restoring must
        ' bring back 6, the value at opening; Cancel then closes the tool.
        PokeField(R0.L0_V_LIFT, 6)
        Assert.Equal(0, Read())
        Dim restored As Decimal
        OpenDesignTool(Of SugarloafR0ATA)(DeviceControl(), "ATA",
            Sub(f)
                Dim loop1 = f.Controls.OfType(Of SugarloafR0ATAUC).First
                loop1.nudVLift.Value = 2
                f.btnRestoreDefault.PerformClick()
                restored = loop1.nudVLift.Value
                f.btnCancel.PerformClick()
            End Sub)
        Assert.Equal(6D, restored)
    End Sub

    <Fact>
    Public Sub R1ConfigurationCheckerFixLeavesUntickedWarnings()
        Connect("XDPE132G5B")
        ' The setup matches the test that repairs allow_merge, but no row is ticked, so pressing
        ' btnFix must leave ALLOW_MERGE at 0.
        PokeField(R1.ALLOW_MERGE, 0)
        Assert.Equal(0, Read())
        WhenOpen(Of SugarloafR1ConfigurationChecker)(
            Sub(f)
                f.cboSelectConfigMode.SelectedIndex = 1
                f.btnChecker.PerformClick()
                f.btnFix.PerformClick()
                f.Close()
            End Sub)
        OpenUtility(DeviceControl(), 6)
        Assert.Equal(0, ChipField(R1.ALLOW_MERGE))
    End Sub

    <Fact>
    Public Sub BoardStatusShowsTheLoopsChipEnables()
        Connect("XDPE132G5A")
        ' SetField writes chip memory directly and no Read follows. Value 2 has only the second
        ' bit set, so loop 2 (index 1) must become enabled and loop 1 must stay disabled once the
        ' model catches up while WaitFor pumps messages.
        Chip().SetField(R0.CHIP_ENABLES_EFF, 2)
        ' the board status gives "1"/"0", the device status "True"/"False"
        WaitFor(Function() {"1", "True"}.Contains(Device(0).LoopNumber(1).ChipEnable))
        Assert.Contains(Device(0).LoopNumber(0).ChipEnable, {"0", "False"})
    End Sub

    <Fact>
    Public Sub ProgrammerProgramsTheNextUserImage()
        Connect("XDPE132G5A")
        ' a failure's question (try the next image?) is answered No
        Dim user = ClosingModalWindows()
        Using form As New SugarloafR0Programmer
            form.Show()
            form.btnCheckMtpLeft.PerformClick()
            ' The count of user images left is read from the label after the check, and a
            ' successful program must lower it by exactly one.
            Dim left As Integer = CInt(form.lblUserLeft.Text)
            form.chkUser.Checked = True
            form.btnProgram.PerformClick()
            Assert.Equal(left - 1, CInt(form.lblUserLeft.Text))
        End Using
        ' The watcher from ClosingModalWindows is stopped only after the form is disposed, so it
        ' stays active through any question that programming raises.
        user.Stop()
    End Sub

    ''' <summary>
    ''' Opens the PID tool of the connected chip; user acts on loop 1's panel, then the tool is
    ''' cancelled. The panels are made in Load after the device is read, so user waits for them.
    ''' </summary>
    Private Shared Sub OnPidLoop1(Of TForm As Form, TPanel As UserControl)(user As Action(Of TPanel))
        ' act is declared first so the lambda can refer to itself. If the form is open but its
        ' panels are not built yet, act re-arms WhenOpen with itself and returns; a later tick
        ' then runs user once a panel exists.
        Dim act As Action(Of TForm) = Nothing
        act = Sub(f)
                  If Not f.Controls.OfType(Of TPanel).Any() Then WhenOpen(act) : Exit Sub
                  user(f.Controls.OfType(Of TPanel).First())
                  ' TForm is only known to be a Form, so the Cancel button is found by name,
                  ' searching nested controls.
                  CType(f.Controls.Find("btnCancel", True).First(), Button).PerformClick()
              End Sub
        ' TForm is inferred from act, so the tool watched for is the PID form type the caller
        ' names.
        OpenDesignTool(DeviceControl(), "PID", act)
    End Sub

    <Fact>
    Public Sub PidShowsNoCrossoverWhenTheGainStaysBelowZero()
        ' Kp 0: the loop gain stays below 0 dB over the whole plot
        Dim shown As New List(Of String)
        Connect("XDPE132G5A")
        ' Both chips must show "---" when the gain never crosses 0 dB; the Connect between them
        ' switches the helpers to the other chip.
        OnPidLoop1(Of SugarloafR0PID, SugarloafR0PIDUC)(Sub(uc) shown.Add(uc.txtCrossOverFreq.Text))
        Connect("XDPE132G5B")
        OnPidLoop1(Of SugarloafR1PID, SugarloafR1PIDUC)(Sub(uc) shown.Add(uc.txtCrossOverFreq.Text))
        Assert.Equal({"---", "---"}, shown)
    End Sub

    <Fact>
    Public Sub R1ProgrammerCnfgAloneDoesNotSayTheUserSectionIsFull()
        Connect("XDPE132G5B")
        Dim log As String = Nothing
        WhenOpen(Of SugarloafR1Programmer)(Sub(f)
                                               f.btnCheckMtpLeft.PerformClick()
                                               ' Only the configuration section is programmed, and
                                               ' the log must not carry the message about the user
                                               ' section running out of write locations.
                                               f.chkCnfg.Checked = True
                                               f.chkUser.Checked = False
                                               f.btnProgram.PerformClick()
                                               log = f.txtLog.Text
                                               f.Close()
                                           End Sub)
        OpenUtility(DeviceControl(), 1)
        Assert.Contains("programming succeeded", log)
        Assert.DoesNotContain("no more write locations", log)
    End Sub

    <Fact>
    Public Sub R1SystemSettingsWritesAnOddFrequencyAbove1023()
        Connect("XDPE132G5B")
        OpenDesignTool(Of SugarloafR1SystemSettings)(DeviceControl(), "System Settings",
            Sub(f)
                ' 1535 is halved to 767 and the remainder is dropped, so the field represents
                ' 1534: 0x800 for exponent 1 plus 767 (0x2FF) gives 0xAFF.
                f.nudLoop1Fsw.Value = 1535
                f.btnOK.PerformClick()
            End Sub)
        ' exponent 1, mantissa 767: 0x0AFF
        Assert.Equal(&HAFF, ChipField(R1.L0_CMD_FREQUENCY_SWITCH))
    End Sub

    <Fact>
    Public Sub R1ConfigurationCheckerHoldsToTheStatedRanges()
        Connect("XDPE132G5B")
        PokeField(R1.L0_CMD_VIN_OFF, 61464)     ' 6V
        PokeField(R1.L0_KD, 90)
        PokeField(R1.L0_CMD_VOUT_MODE, 20)      ' exponent -12
        Assert.Equal(0, Read())
        Dim found As New List(Of String)
        WhenOpen(Of SugarloafR1ConfigurationChecker)(
            Sub(f)
                ' Each listed name is prefixed with its mode, so a warning from mode 1 can be told
                ' apart from one in mode 3.
                For Each mode In {1, 3}
                    f.cboSelectConfigMode.SelectedIndex = mode
                    f.btnChecker.PerformClick()
                    found.AddRange(f.lvwWarningItems.Items.Cast(Of ListViewItem).Select(Function(i) mode & ":" & i.SubItems(1).Text))
                Next
                f.Close()
            End Sub)
        OpenUtility(DeviceControl(), 6)
        ' With these values, mode 1 must flag KD but not VIN_OFF, and mode 3 must not flag
        ' VOUT_MODE.
        Assert.DoesNotContain("1:" & R1.L0_CMD_VIN_OFF.Name, found)
        Assert.Contains("1:" & R1.L0_KD.Name, found)
        Assert.DoesNotContain("3:" & R1.L0_CMD_VOUT_MODE.Name, found)
    End Sub

    <Fact>
    Public Sub R1RegisterMapDecoderListsEveryLoop2RowAtTheDesignerLevel()
        ' The user level is saved and restored in Finally so that a failure here leaves later
        ' tests at their starting level; the login form raises the level before the decoder opens.
        Dim level = Board.UserLevel
        Try
            Using login As New UserLevelForm
                login.Show()
                login.txtPassword.Text = "mountain"
                login.btnOK.PerformClick()
            End Using
            Connect("XDPE132G5B")
            Dim rows As String() = Nothing
            WhenOpen(Of SugarloafR1RegMapDecoder)(Sub(f)
                                                      rows = f.lvwLoop2RegDecode.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                                                      f.Close()
                                                  End Sub)
            OpenUtility(DeviceControl(), 5)
            ' At the raised level, the loop 2 list is expected to end with the loop's I2C address
            ' row.
            Assert.Equal("L1_CMD_MFR_I2C_ADDRESS", rows.Last)
        Finally
            Board.UserLevel = level
        End Try
    End Sub

    <Fact>
    Public Sub R0LoadlineApplyLiesInsideTheForm()
        Connect("XDPE132G5A")
        Using f As New SugarloafR0LoadlineNTC
            f.Show()
            ' Bounds are given in the parent's coordinates, so the Apply button is compared
            ' directly with the form's client area.
            Assert.True(f.ClientRectangle.Contains(f.btnApply.Bounds))
        End Using
    End Sub

End Class
