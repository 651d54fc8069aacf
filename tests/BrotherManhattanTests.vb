Imports System.IO
Imports Xunit

''' <summary>
''' Brother (IR35220 at 0x10) and Manhattan (IR38064 at 0x11) screens as their device controls open
''' them, against the adapter stand-in (a settings file written per test).
''' </summary>
Public Class BrotherManhattanTests

    ''' <summary>
    ''' The emulated chip answering at the address, found through the adapter's current instance.
    ''' </summary>
    Private Shared Function Chip(address As Integer) As EmulatedChip
        Return EmulatedAdapter.Current.ChipAt(address)
    End Function

    ''' <summary>
    ''' The chip at I2C 0x10 has no PMBus address and a command_register line. The chip at 0x11
    ''' answers PMBus 0x51. Both have 256 registers.
    ''' </summary>
    Private Const Chips As String = "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
        "[chip]" & vbLf & "i2c = 0x10" & vbLf & "product_id = 'k'" & vbLf & "registers = 256" & vbLf & "command_register = 0x94" & vbLf &
        "[chip]" & vbLf & "i2c = 0x11" & vbLf & "pmbus = 0x51" & vbLf & "product_id = '4'" & vbLf & "registers = 256" & vbLf

    ''' <summary>Connects the stand-in adapter and makes partNumber the only, selected device.</summary>
    Private Shared Sub Connect(partNumber As String, address As Byte)
        Dim file = Path.Combine(Path.GetTempPath(), "brotherman-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllText(file, Chips)
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        ' Opens the adapter through the USB timer and waits for UsbOk. The device record is then
        ' built directly with i2cOK 2, so no populate scan is needed.
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() UsbOk)
        OnlineMode = True
        Device.Clear()
        Device.Add(New DeviceClass(partNumber) With {.i2cAddress = address, .i2cOK = 2})
        TotalDevice = 1
        SelectedDeviceIndex = 0
        ' MainForm sets these when it loads.
        Xscale = 1 : Yscale = 1
        ' Runs on every connect, whichever part is selected.
        InitManhattanAddressDict()
    End Sub

    ''' <summary>A Brother field's value in the chip's memory.</summary>
    Private Shared Function ChipField(reg As stRegisterList) As Integer
        ' Turns chip memory into two-digit hex strings, the same form as the device buffer, so the
        ' field is decoded from the chip itself. For example, byte 5 becomes "05".
        Return GetWordRegisterValue(Chip(&H10).Memory.Select(Function(b) Hex(b).PadLeft(2, "0"c)).ToArray, reg)
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' Pumps messages every 10 ms for up to 10 s. The final Assert makes a timeout fail the
        ' test instead of returning quietly.
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>Clicks the tab tabName of a device control and returns the control on it.</summary>
    Private Shared Function TabControlOf(Of T As Control)(deviceControl As Control, tabName As String) As T
        ' Takes the first TabControl placed directly on the device control. DoEvents lets the
        ' newly selected page build its content before it is searched.
        Dim tabs As TabControl = deviceControl.Controls.OfType(Of TabControl).First
        tabs.SelectedTab = tabs.TabPages(tabName)
        Application.DoEvents()
        Return tabs.TabPages(tabName).Controls.OfType(Of T).First
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        ' Pre-order walk that yields the control itself, then each child's subtree in collection
        ' order.
        Return {c}.Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) Descendants(x)))
    End Function

    ''' <summary>Shows control on a form, as MainForm shows it in its device panel.</summary>
    Private Shared Function Shown(Of T As Control)(control As T) As T
        ' A throwaway host form of fixed size. DoEvents lets the control's load and layout run
        ' before the caller uses it.
        Dim host As New Form With {.Size = New Size(760, 640)}
        host.Controls.Add(control)
        host.Show()
        Application.DoEvents()
        Return control
    End Function

    Private Shared Sub ApplyField(map As RegisterMapGridUC, field As String, value As Integer)
        ' Expanding first lets the field's node be found. The search covers group nodes and their
        ' direct children, matches the node Name, and throws if no node has that name.
        map.chkExpandAll.Checked = True
        map.trvRegMap.SelectedNode = map.trvRegMap.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Name = field)
        map.txtFieldValue.Text = value.ToString
        map.btnApplyField.PerformClick()
    End Sub

    <Fact>
    Public Sub MainFormShowsTheDeviceControlsForTheirNodes()
        ' Offline: the devices are added from the menu; Brother's item needs the designer login.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() Not UsbOk)
        ' Clears devices and the board, so the tree holds only what the two menu clicks below add.
        Device.Clear() : TotalDevice = 0 : SelectedDeviceIndex = 0
        Board = New BoardClass()
        Dim frm As New MainForm
        frm.Show()
        Try
            frm.tsmIR38064.PerformClick()
            ' The timer stops itself and fills in the login dialog when one is visible. It is
            ' started before the logo click, so a modal window opened there is answered while the
            ' click waits.
            Dim login As New Timer With {.Interval = 50}
            AddHandler login.Tick, Sub()
                                       For Each f In Application.OpenForms.OfType(Of UserLevelForm).Where(Function(x) x.Visible).ToList
                                           login.Stop()
                                           f.txtPassword.Text = "MOUNTAIN"
                                           f.btnOK.PerformClick()
                                       Next
                                   End Sub
            login.Start()
            frm.tsbIRLogo.PerformClick()
            frm.tsmIR35220.PerformClick()
            ' A function rather than a list, so each call walks the form's current controls after
            ' the node change.
            Dim controls = Function() frm.Controls.Cast(Of Control).SelectMany(Function(c) Descendants(c))
            ' Node 0 is the IR38064 added first, and node 1 is the IR35220. Each selection must
            ' leave exactly one control of its kind on the form.
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(0)
            Application.DoEvents()
            Assert.Single(controls().OfType(Of ManhattanDeviceUC))
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(1)
            Application.DoEvents()
            Assert.Single(controls().OfType(Of BrotherDeviceUC))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ManhattanRegisterMapWritesAFieldThatReadsBack()
        Connect("IR38064", &H11)
        Dim map = TabControlOf(Of ManhattanRegisterMapUC)(Shown(New ManhattanDeviceUC()), "tabRegisterMap")
        ' Applying 0x5A to the field puts it in chip register 0x27. After the buffer is zeroed,
        ' Read brings back "5A", and the field box shows it in decimal as 90.
        ApplyField(map, "vout_trim_low", &H5A)
        Assert.Equal(&H5A, CInt(Chip(&H11).Memory(&H27)))
        Device(0).Buffer(&H27) = "00"
        map.btnRead.PerformClick()
        Assert.Equal("5A", Device(0).Buffer(&H27))
        Assert.Equal("90", map.txtFieldValue.Text)
    End Sub

    <Fact>
    Public Sub ManhattanConfigFileSavedLoadsBack()
        Connect("IR38064", &H11)
        Dim file As String = Path.GetTempFileName()
        Device(0).Buffer(&H49) = "7B"
        ' The buffer is changed after saving. A 7B at 0x49 must therefore come from the file, not
        ' the buffer.
        ManhattanRegisterMapUC.SaveManhattanRegisterMap(0, New SaveFileDialog With {.FileName = file})
        Device(0).Buffer(&H49) = "00"
        Dim regs() As String = ManhattanRegisterMapUC.LoadManhattanRegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("7B", regs(&H49))
    End Sub

    <Fact>
    Public Sub BrotherRegisterMapWritesAWordFieldThatReadsBack()
        Connect("IR35220", &H10)
        Dim map = TabControlOf(Of BrotherRegisterMapUC)(Shown(New BrotherDeviceUC()), "tabRegisterMap")
        ApplyField(map, "isenin_deglitch", 5)
        ' The word is built high byte first from 0x23 and 0x22. It must be non-zero and equal the
        ' chip's own two bytes in that order. After the buffer is cleared and read again, the
        ' field shows 5.
        Dim word As String = Device(0).Buffer(&H23) & Device(0).Buffer(&H22)
        Assert.NotEqual("0000", word)
        Assert.Equal(word, Hex(Chip(&H10).Memory(&H23)).PadLeft(2, "0"c) & Hex(Chip(&H10).Memory(&H22)).PadLeft(2, "0"c))
        Device(0).Buffer(&H22) = "00" : Device(0).Buffer(&H23) = "00"
        map.btnRead.PerformClick()
        Assert.Equal("5", map.txtFieldValue.Text)
    End Sub

    <Fact>
    Public Sub BrotherConfigFileSavedLoadsBack()
        Connect("IR35220", &H10)
        Dim file As String = Path.GetTempFileName()
        Device(0).Buffer(&H2C) = "A7"
        ' The save asks for the user password; the user types one and clicks OK.
        Dim user As New Timer With {.Interval = 50}
        ' Captures the password dialog's label, so the field named in it can be checked after the
        ' dialog has closed.
        Dim shown As String = Nothing
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.OfType(Of BrotherRegMapPassword).ToList
                                      shown = f.Label1.Text
                                      f.txtPassword.Text = "1234"
                                      f.btnOK.PerformClick()
                                  Next
                              End Sub
        user.Start()
        SaveBrotherR2RegisterMap(0, New SaveFileDialog With {.FileName = file})
        user.Stop()
        Device(0).Buffer(&H2C) = "00"
        Dim regs() As String = BrotherRegisterMapUC.LoadBrotherRegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("A7", regs(&H2C))
        ' USER_PASSWORD is a word, and its high byte at Address + 1 holds the first two digits
        ' typed into the dialog.
        Assert.Equal("12", regs(BrotherRegisterList.Brother.USER_PASSWORD.Address + 1))
        Assert.Contains("0x36 [15:0] - user_password", shown)
    End Sub

    <Fact>
    Public Sub BrotherDecoderShowsTheFieldText()
        Connect("IR35220", &H10)
        ' Sets the field in device 0's buffer. The decoder shows that field's text in the third
        ' column of its row.
        UpdateWordRegisterValue(0, BrotherRegisterList.Brother.ISENIN_DEGLITCH, 3)
        Using decoder As New BrotherRegMapDecoder
            decoder.Show()
            Application.DoEvents()
            Dim item = decoder.lvwCommonRegDecode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ISENIN Deglitch")
            Assert.Equal("400 ns", item.SubItems(2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ManhattanDecoderShowsTheLoopVoltagesIn5mVSteps()
        ' VID 1 is 0.25 V; the output offset counts 5 mV a code.
        Assert.Equal("0.25 V", DecodeRegisterValue("Manhattan", "loop_1_VoutMax", 1))
        Assert.Equal("50 mV", DecodeRegisterValue("Manhattan", "loop_1_vout_offset", 10))
    End Sub

    ''' <summary>Clicks every tile of a tab and returns the dialogs that opened, closing each as a user would.</summary>
    Private Shared Function OpenEveryTile(tab As Control) As List(Of String)
        ' Collects dialog type names in the order the clicks opened them. Because each click waits
        ' for its modal dialog, and the timer closes it, the list follows tile order.
        Dim opened As New List(Of String), seen As New HashSet(Of Form)
        Dim user As New Timer With {.Interval = 100}
        ' A tick during a screen's Load may see it again on the next tick: each screen counts once.
        AddHandler user.Tick, Sub()
                                  ' Only modal forms are closed. The device control's own host
                                  ' form stays open.
                                  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                      If seen.Add(f) Then opened.Add(f.GetType().Name)
                                      f.Close()
                                  Next
                              End Sub
        user.Start()
        ' PictureBox has no PerformClick, so the protected OnClick is invoked through reflection
        ' to raise the tile's Click handlers.
        Dim onClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' ToList takes a snapshot of the tiles before any click can change the tab's controls.
        For Each tile In tab.Controls.OfType(Of PictureBox).ToList
            onClick.Invoke(tile, {EventArgs.Empty})
        Next
        user.Stop()
        Return opened
    End Function

    <Fact>
    Public Sub BrotherDeviceControlOpensEveryBrotherScreen()
        Connect("IR35220", &H10)
        Dim control = Shown(New BrotherDeviceUC())
        ' Assert.Equal compares in order, so the tiles must open these screens in exactly this
        ' sequence.
        Assert.Equal({"BrotherDeviceSettings", "BrotherDeviceOperatingMode", "BrotherI2CAddressing", "BrotherISENINSettings", "BrotherOffsetAdjustment",
                      "BrotherRegMapDecoder", "BrotherComparator"},
                     OpenEveryTile(TabControlOf(Of BrotherDesignToolsUC)(control, "tabDesignTools")))
        Assert.Equal({"BrotherProgrammer", "BrotherMultipleConfigFileGenerator", "ListViewConfigComparator", "BrotherConfigurationChecker"},
                     OpenEveryTile(TabControlOf(Of BrotherUtilitiesUC)(control, "tabUtilities")))
    End Sub

    <Fact>
    Public Sub ManhattanDeviceControlOpensEveryManhattanScreen()
        Connect("IR38064", &H11)
        Dim control = Shown(New ManhattanDeviceUC())
        Assert.Equal({"ManhattanDesignWizardOld", "ManhattanPMBusWizard"}, OpenEveryTile(TabControlOf(Of ManhattanDesignToolsUC)(control, "tabDesignTools")))
        Assert.Equal({"ManhattanProgrammer", "ListViewConfigComparator", "ManhattanChecker", "manhattanDataLogger"},
                     OpenEveryTile(TabControlOf(Of ManhattanUtilitiesUC)(control, "tabUtilities")))
    End Sub

    <Fact>
    Public Sub BrotherComparatorPaintsTheWordThatDiffers()
        Connect("IR35220", &H10)
        Using form As New BrotherComparator
            form.Show()
            Application.DoEvents()
            ' The first side is read before 0x2C becomes 5A and the second side after. Compare
            ' must then paint only that word on the second side.
            Dim sides = form.Controls.OfType(Of BrotherComparatorUC).ToList
            sides(0).btnReadDevice.PerformClick()
            Device(0).Buffer(&H2C) = "5A"
            sides(1).btnReadDevice.PerformClick()
            form.btnCompare.PerformClick()
            ' 0x2C is word 6 of row 0x20.
            Assert.Equal(Color.Tomato, sides(1).dgvRegisterMap.Item(7, 2).Style.BackColor)
            Assert.Equal(Color.White, sides(1).dgvRegisterMap.Item(6, 2).Style.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub BrotherOffsetAdjustmentShowsTheTrimsItSaves()
        Connect("IR35220", &H10)
        ' The form loads the trim from the buffer into its box. Apply must write back the same 6
        ' with no change of scale.
        UpdateWordRegisterValue(0, BrotherRegisterList.Brother.CNFG_IOB_IOUT_TRIM, 6)
        Using form As New BrotherOffsetAdjustment
            form.Show()
            Assert.Equal(6D, form.nudIoutBufferOffset.Value)
            form.btnApply.PerformClick()
        End Using
        Assert.Equal(6, GetWordRegisterValue(0, BrotherRegisterList.Brother.CNFG_IOB_IOUT_TRIM))
    End Sub

    <Fact>
    Public Sub BrotherDeviceSettingsSavesTheSenseResistorInMilliohms()
        Connect("IR35220", &H10)
        Using form As New BrotherDeviceSettings
            form.Show()
            form.btnApply.PerformClick()
        End Using
        ' With the form's defaults untouched, Apply stores 2 in RSENSE_MOHMS.
        Assert.Equal(2, GetWordRegisterValue(0, BrotherRegisterList.Brother.RSENSE_MOHMS))
    End Sub

    <Fact>
    Public Sub BrotherDeviceSettingsTrimsTheOvpOffsetIn10mVSteps()
        Connect("IR35220", &H10)
        Using form As New BrotherDeviceSettings
            form.Show()
            form.nudVoutMax.Value = 1.2D
            form.btnApply.PerformClick()
        End Using
        ' 1.2 margin × 1.2 V is 0.24 V above the output: 24 steps of 10 mV.
        Assert.Equal(24, ChipField(BrotherRegisterList.Brother.VOUT_OV_THRESH))
    End Sub

    <Fact>
    Public Sub BrotherDeviceSettingsRecalculatesTheCurrentLimitWhenItsMarginChanges()
        Connect("IR35220", &H10)
        Using form As New BrotherDeviceSettings
            form.Show()
            form.nudRsense.Value = 200
            form.nudIinOCMargin.Value = 2.4D
            form.btnApply.PerformClick()
        End Using
        ' 86.5 A over 7 phases, times the 2.4 margin and 200 mOhm, rounds to 6; the trim is 6 + 1.
        Assert.Equal(7, GetWordRegisterValue(0, BrotherRegisterList.Brother.IIN_OC_THRESH))
    End Sub

    <Fact>
    Public Sub BrotherDeviceOperatingModeWritesTheChip()
        Connect("IR35220", &H10)
        Using form As New BrotherDeviceOperatingMode
            form.Show()
            form.radCoupledwithOther.Checked = True
            ' The chip field, not only the buffer, must read 1 after Apply.
            form.btnApply.PerformClick()
        End Using
        Assert.Equal(1, ChipField(BrotherRegisterList.Brother.ISENIN_FAULT_EN))
    End Sub

    <Fact>
    Public Sub BrotherConfigurationCheckerFixAllWritesTheChip()
        Connect("IR35220", &H10)
        Using form As New BrotherConfigurationChecker
            form.Show()
            ' Check must run first so that Fix All has findings to act on. The chip's field then
            ' reads 1.
            form.btnCheck.PerformClick()
            form.btnFixAll.PerformClick()
        End Using
        Assert.Equal(1, ChipField(BrotherRegisterList.Brother.NVM_PROGRAM_NEEDS_VDRV))
    End Sub

    <Fact>
    Public Sub BrotherISENINSettingsSavesTheCalculatedThresholds()
        Connect("IR35220", &H10)
        Using form As New BrotherISENINSettings
            form.Show()
            form.btnApply.PerformClick()
        End Using
        ' Defaults: 331 A over 7 phases plus half the ripple, 1.2 margin, 5 mV/A: 325 mV.
        Assert.Equal(12, GetWordRegisterValue(0, BrotherRegisterList.Brother.ISENIN_H_THRESH))
    End Sub

    <Fact>
    Public Sub ManhattanCheckerAcceptsAnOvFaultLimitWhoseLowByteCarries()
        Connect("IR38064", &H11)
        ' 0.832 V x 1.2 x 256 = 255.59, which rounds to 0x0100: high 01, low 00.
        Device(0).Buffer(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH.Address) = "01"
        Device(0).Buffer(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW.Address) = "00"
        Using form As New ManhattanChecker
            form.Show()
            form.nudVout.Value = 0.832D
            form.btnCheck.PerformClick()
            ' The checker must list no row for the low byte, so a limit whose low byte carried
            ' over to 00 passes.
            Assert.DoesNotContain("vout_ov_fault_limit_low", form.lvwChecker.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub ManhattanDesignWizardMovesTheChipToTheNewAddresses()
        Connect("IR38064", &H11)
        ' Clears devices and the board so the populate below finds only the two chips of the
        ' settings file.
        Device.Clear() : TotalDevice = 0 : Board = New BoardClass()
        DoNotShowScanOptionAgain = True
        CheckBoardStatus = True
        ' the wizard renames the nodes of the program's main window
        Dim frm = Global.BelbeTia.My.MyProject.Forms.MainForm
        frm.Show()
        Try
            frm.tsbPopulateDevice.PerformClick()
            WaitFor(Function() Device.All(Function(d) d.i2cOK = 2))
            ' The tree's children are in the same order as the device list, so the IR38064's list
            ' index picks its node.
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes(0).Nodes(Device.FindIndex(Function(d) d.PartNumber = "IR38064"))
            Application.DoEvents()
            ' Runs once, when the wizard is visible. It fills the input page, then the setup page
            ' with PMBus 62 and I2C 21, then clicks Next to finish.
            Dim user As New Timer With {.Interval = 50}
            AddHandler user.Tick, Sub()
                                      Dim wizard = Application.OpenForms.OfType(Of ManhattanDesignWizardOld).FirstOrDefault(Function(f) f.Visible)
                                      If wizard Is Nothing Then Exit Sub
                                      user.Stop()
                                      Dim inputs = Descendants(wizard).OfType(Of UserInputs).First
                                      inputs.txtVin.Text = "12.5" : inputs.txtVout.Text = "1.2" : inputs.txtIout.Text = "10"
                                      wizard.btnNext.PerformClick()
                                      Dim setup = Descendants(wizard).OfType(Of UserSetup).First
                                      setup.txtFsw.Text = "600" : setup.txtPMBusAddress.Text = "62" : setup.txtI2CAddress.Text = "21"
                                      wizard.btnNext.PerformClick()
                                      wizard.btnNext.PerformClick()
                                  End Sub
            user.Start()
            Dim tools = TabControlOf(Of ManhattanDesignToolsUC)(Descendants(frm).OfType(Of ManhattanDeviceUC).First, "tabDesignTools")
            Dim tile = tools.Controls.OfType(Of PictureBox).First(Function(p) p.Controls.OfType(Of Label).First.Text = "Design Wizard")
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tile, {EventArgs.Empty})
            user.Dispose()
            ' After the wizard, both new addresses resolve to the same chip object, which shows
            ' the chip was moved rather than copied.
            Assert.Same(Chip(&H21), Chip(&H62))

            frm.tsbPopulateDevice.PerformClick()
            Dim found = Device.First(Function(d) d.PartNumber = "IR38064")
            ' A fresh populate finds the IR38064 at I2C 0x21, with loop 0 at PMBus 0x62.
            Assert.Equal({&H21, &H62}, {CInt(found.i2cAddress), CInt(found.LoopNumber(0).PMBusAddress)})
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BrotherStatusCardShowsTheChipsValues()
        Connect("IR35220", &H10)
        With BrotherRegisterList.Brother
            ' The values are set in chip memory only. The status poll must carry them into the
            ' device: 160 must read as 5.0 (1/32 a code), while 45 comes through unscaled.
            Chip(&H10).SetField(.VCC_VALUE, 160)
            Chip(&H10).SetField(.TEMP_VALUE, 45)
        End With
        WaitFor(Function() Device(0).LoopNumber(0)(LOOPSTATUS_VCC) = 5.0F)
        Assert.Equal(45.0F, Device(0).LoopNumber(0)(LOOPSTATUS_TEMP))
    End Sub

    <Fact>
    Public Sub BrotherI2CAddressingMovesTheChipToTheAddressApplied()
        Connect("IR35220", &H10)
        ' Reads the whole device into the buffer first. The form then opens showing the current
        ' address, 16, which is 0x10.
        Assert.Equal(0, i2cReadBrotherDevice())
        Using form As New BrotherI2CAddressing
            form.Show()
            Assert.Equal(16D, form.nudI2CAddress.Value)
            form.nudI2CAddress.Value = &H1C
            form.btnApply.PerformClick()
        End Using
        ' The adapter's first chip now answers at 0x1C. The device record follows it, and a
        ' register read there returns 0.
        Assert.Same(Chip(&H1C), EmulatedAdapter.Current.Chips(0))
        Assert.Equal(&H1C, Device(0).i2cAddress)
        Assert.Equal(0, I2cReadRegister(&H21))
    End Sub

    <Fact>
    Public Sub BrotherProgrammerProgramsTheNextUserImage()
        Connect("IR35220", &H10)
        ' a failure's question (try the next image?) is answered No
        Dim user = ClosingModalWindows()
        Using form As New BrotherProgrammer
            form.Show()
            form.btnCheckMtpLeft.PerformClick()
            ' Checking the MTP shows 32 user images left. Programming one must report success and
            ' leave 31.
            Assert.Equal("32", form.lblUserLeft.Text)
            form.chkUser.Checked = True
            form.btnProgram.PerformClick()
            Assert.Contains("programming succeeded", form.txtLog.Text)
            Assert.Equal("31", form.lblUserLeft.Text)
        End Using
        user.Stop()
    End Sub

End Class
