Imports System.Reflection
Imports Xunit

''' <summary>
''' The main window's jobs, driven through MainForm as the program creates it: the login, the Add
''' Device menu, delete and move, a board design saved and opened again, the board read from the
''' adapter stand-in and the status bar.
''' </summary>
Public Class MainFormTests

    Private Shared ReadOnly HiddenItems() As String = {"tsmBrother", "tsmEvsanor", "tsmSaddleback", "tsmSugarloaf",
        "tsmSugarloafR0", "tsmSugarloafR1", "tsmRangeley", "mnuI2C", "mnuIntelSVID", "tsmSvidSniffer", "mnuLANLETRA",
        "mnuPowerUser", "mnuAVSBus", "tsbSequencing", "tsbVout"}

    ''' <summary>
    ''' A new MainForm on an empty board, shown (its Load runs) as at the program's start.
    ''' </summary>
    Private Shared Function OpenMainForm(Optional adapterFile As String = Nothing) As MainForm
        ' Passing Nothing removes the variable, so a default call runs with no adapter file, and
        ' OpenMainForm then waits until UsbOk is False.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", adapterFile)
        ' GlobalVariables is shared by every test, so the board, status list, counters and
        ' selections are reset before each new window is built; otherwise devices left by an
        ' earlier test would show up in this one.
        GlobalVariables.Device.Clear()
        GlobalVariables.DeviceStatus.Clear()
        GlobalVariables.TotalDevice = 0
        GlobalVariables.SelectedDeviceIndex = 0
        GlobalVariables.SelectedLoopIndex = 0
        GlobalVariables.Board = New BoardClass()
        Dim frm As New MainForm
        ' Show raises Load, so menus, timers and the tree are set up as at program start before
        ' the caller touches them.
        frm.Show()
        ' The adapter poll notices within a second whether an adapter is there.
        WaitFor(Function() UsbCommandModule.UsbOk = (adapterFile IsNot Nothing), 3000)
        ' WaitFor does not fail when it times out, so a slow adapter poll can still leave UsbOk
        ' unsettled here; the adapter tests wait on UsbOk again themselves.
        Return frm
    End Function

    ''' <summary>
    ''' Clicks the IC Designer Login button and types the passcode into the login window it opens.
    ''' </summary>
    Friend Shared Sub Login(frm As MainForm, passcode As String)
        ' Windows Forms timer ticks run on the UI thread's message loop, so they can still fire
        ' while a dialog opened by the click runs its own loop.
        Dim typer As New Timer With {.Interval = 50}
        AddHandler typer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       Dim login As UserLevelForm = TryCast(f, UserLevelForm)
                                       If login IsNot Nothing Then
                                           ' Stopped before the window is answered so the same
                                           ' login window is never filled in twice; Exit For ends
                                           ' the scan of open forms.
                                           typer.Stop()
                                           login.txtPassword.Text = passcode
                                           login.btnOK.PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        ' Started before the click so that the login window is already being watched for when the
        ' click opens it.
        typer.Start()
        frm.tsbIRLogo.PerformClick()
        ' Disposed right after the click returns; a timer that never found a login window stops
        ' ticking here.
        typer.Dispose()
    End Sub

    ''' <summary>
    ''' Looks the item up by name as an instance property, public or not. A misspelt name makes
    ''' GetProperty return Nothing and the call throw. Available gives the item's own setting even
    ''' while its menu is closed, where Visible would report False.
    ''' </summary>
    Private Shared Function Shown(frm As MainForm, name As String) As Boolean
        Return CType(GetType(MainForm).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm), ToolStripItem).Available
    End Function

    ''' <summary>
    ''' Polls the condition and pumps window messages every 10 ms. It returns at once if the
    ''' condition already holds and returns silently on timeout, so each caller asserts the outcome
    ''' itself.
    ''' </summary>
    Friend Shared Sub WaitFor(condition As Func(Of Boolean), Optional milliseconds As Integer = 5000)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Texts of the device nodes directly under the node keyed "Board", in tree order; loop and
    ''' register nodes below them are not included.
    ''' </summary>
    Private Shared Function NodeTexts(frm As MainForm) As String()
        Return frm.trvDeviceMgr.Nodes("Board").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>
    ''' Answers the next file dialog the program opens with fileName, or presses Cancel when fileName
    ''' is Nothing. Dispose the timer it returns once the dialog is done.
    ''' </summary>
    Friend Shared Function AnswerFileDialog(fileName As String) As Timer
        ' Ticks every 200 ms until a form whose type name contains "DialogForm" is open, then
        ' stops, so it answers only one dialog. If no dialog appears it keeps ticking until the
        ' caller disposes it.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' LastOrDefault picks the most recently opened matching form when
                               ' more than one is open.
                               Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType.FullName.Contains("DialogForm"))
                               If dialog Is Nothing Then Exit Sub
                               t.Stop()
                               Dim all = Descendants(dialog)
                               If fileName Is Nothing Then
                                   ' First throws if the dialog has no Cancel button, which fails
                                   ' the test from inside the tick handler.
                                   all.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                               Else
                                   ' The only visible combo box in DropDown style is taken as the
                                   ' editable file-name box; the name typed there is what Save or
                                   ' Open then uses.
                                   all.OfType(Of ComboBox).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                   all.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                               End If
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Walks the control tree lazily, depth first: each child, then all of that child's
    ''' descendants, then the next child.
    ''' </summary>
    Friend Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    <Fact>
    Public Sub MenusStayHiddenUntilARightPasscode()
        Dim frm = OpenMainForm()
        Try
            ' The item name is passed as the assertion message, so a failure names the item that
            ' is wrong.
            Assert.All(HiddenItems, Sub(name) Assert.False(Shown(frm, name), name))

            Login(frm, "not a passcode")
            ' A wrong passcode leaves the level at "DESIGNER" and every listed item stays hidden.
            Assert.Equal("DESIGNER", GlobalVariables.Board.UserLevel)
            Assert.All(HiddenItems, Sub(name) Assert.False(Shown(frm, name), name))

            Login(frm, "mountain")
            Assert.Equal("ICDESIGN", GlobalVariables.Board.UserLevel)
            ' Only after the passcode is accepted, with the level "ICDESIGN", do all the hidden
            ' items become available.
            Assert.All(HiddenItems, Sub(name) Assert.True(Shown(frm, name), name))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddDeviceMenuAddsOnePartOfEachFamily()
        Dim frm = OpenMainForm()
        Try
            Login(frm, "MOUNTAIN")
            ' Nine items, one for each family in the assertion below, clicked in that order.
            Dim items = {frm.tsmIR35220, frm.tsmIR38060, frm.tsmIR35221, frm.tsmIR35221R1, frm.tsmIR35223, frm.tsmIR35219,
                         frm.tsmXDPE132G5A, frm.tsmXDPE132G5B, frm.tsmXDPE162C5}
            For Each item In items
                item.PerformClick()
            Next

            Assert.Equal(9, GlobalVariables.TotalDevice)
            ' Devices are appended in click order, so Family follows the click sequence one for
            ' one.
            Assert.Equal({"Brother", "Manhattan", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"},
                         GlobalVariables.Device.Select(Function(d) d.Family).ToArray())
            ' Each added device gets one status entry and one tree node, so the three counts stay
            ' equal.
            Assert.Equal(9, GlobalVariables.DeviceStatus.Count)
            Assert.Equal(9, frm.trvDeviceMgr.Nodes("Board").Nodes.Count)
            Assert.Equal("Register Map", frm.trvDeviceMgr.Nodes("Board").Nodes(0).Nodes(0).Text)
            ' The third device node has as many children as that device has loops.
            Assert.Equal(GlobalVariables.Device(2).NumberOfLoops, frm.trvDeviceMgr.Nodes("Board").Nodes(2).Nodes.Count)
            ' Device node text is "part::i2c x" followed by the device's address.
            Assert.StartsWith("IR38060::i2c x", NodeTexts(frm)(1))
            ' A trailing "*" in the title marks the design as changed since the last save.
            Assert.EndsWith("*", frm.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeviceMovesUpAndIsDeleted()
        Dim frm = OpenMainForm()
        Try
            frm.tsmIR38060.PerformClick()
            frm.tsmIR38064.PerformClick()
            ' Kept by reference so the move can be checked for identity rather than for equal
            ' contents.
            Dim second = GlobalVariables.Device(1)

            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(1)
            frm.tsmMoveDeviceUp.PerformClick()
            ' Assert.Same proves the move reorders the existing device objects instead of building
            ' copies.
            Assert.Same(second, GlobalVariables.Device(0))
            Assert.StartsWith("IR38064", NodeTexts(frm)(0))

            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(0)
            ' After the move, node 0 is the second part added, so deleting it must leave only the
            ' first part, with matching counts in TotalDevice, DeviceStatus and the tree.
            frm.tsmDeleteDevice.PerformClick()
            Assert.Equal(1, GlobalVariables.TotalDevice)
            Assert.Equal("IR38060", GlobalVariables.Device(0).PartNumber)
            Assert.Single(GlobalVariables.DeviceStatus)
            Assert.StartsWith("IR38060", Assert.Single(NodeTexts(frm)))
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DesignSavedAndOpenedAgainKeepsTheBoard()
        Dim frm = OpenMainForm()
        Dim file = Path.Combine(Path.GetTempPath(), "MainFormTests.pcd")
        Try
            Login(frm, "MOUNTAIN")
            frm.tsmIR38063.PerformClick()
            frm.tsmIR35221.PerformClick()
            frm.tsmXDPE162G5.PerformClick()
            ' The board name is taken from the tree node text, so setting it here is what the
            ' saved design must keep.
            frm.trvDeviceMgr.Nodes("Board").Text = "Demo board"
            GlobalVariables.Device(0).DeviceText = "Memory"
            GlobalVariables.Device(0).i2cAddress = &H21
            ' Register buffers hold two-digit hex strings; offset 10h on one device and BFFh on
            ' another check both a low and a high buffer slot.
            GlobalVariables.Device(0).Buffer(&H10) = "5A"
            GlobalVariables.Device(1).LoopNumber(1).LoopText = "Core"
            GlobalVariables.Device(1).LoopNumber(1).PMBusAddress = &H44
            GlobalVariables.Device(2).Buffer(&HBFF) = "A5"
            ' A snapshot of the device objects before the round trip, used to check that loading
            ' creates new ones.
            Dim saved = GlobalVariables.Device.ToArray()

            ' The private methods are called by reflection with a path, so no file dialog is
            ' involved.
            GetType(MainForm).GetMethod("SaveDesign", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {file})
            GetType(MainForm).GetMethod("LoadDesignFile", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {file})

            Assert.Equal(3, GlobalVariables.TotalDevice)
            Assert.Equal("Demo board", frm.trvDeviceMgr.Nodes("Board").Text)
            ' None of the objects held before the save remains in the list, so loading replaced
            ' the devices rather than keeping the old ones.
            Assert.All(saved, Sub(d) Assert.DoesNotContain(d, GlobalVariables.Device))
            Assert.Equal({"IR38063", "IR35221", "XDPE162G5"}, GlobalVariables.Device.Select(Function(d) d.PartNumber).ToArray())
            Assert.Equal("Memory", GlobalVariables.Device(0).DeviceText)
            Assert.Equal(CByte(&H21), GlobalVariables.Device(0).i2cAddress)
            Assert.Equal("5A", GlobalVariables.Device(0).Buffer(&H10))
            Assert.Equal("Core", GlobalVariables.Device(1).LoopNumber(1).LoopText)
            Assert.Equal(CByte(&H44), GlobalVariables.Device(1).LoopNumber(1).PMBusAddress)
            Assert.Equal("A5", GlobalVariables.Device(2).Buffer(&HBFF))
            ' The node text can be refreshed after LoadDesignFile returns, so the test waits up to
            ' 2 s before checking it.
            WaitFor(Function() NodeTexts(frm)(0) = "Memory::i2c x21", 2000)
            Assert.Equal("Memory::i2c x21", NodeTexts(frm)(0))
            ' A loop node's text is the loop's text, "::pmb x" and its PMBus address.
            Assert.Equal("Core::pmb x44", frm.trvDeviceMgr.Nodes("Board").Nodes(1).Nodes(1).Text)
        Finally
            frm.Close()
            ' The temp file is removed even when an assertion fails.
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub SaveDesignCancelledLeavesTheDesignUnsaved()
        Dim frm = OpenMainForm()
        ' Armed before the Save button is clicked so that Cancel is pressed in the dialog the
        ' click opens.
        Dim cancel = AnswerFileDialog(Nothing)
        Try
            frm.tsmIR38060.PerformClick()
            frm.tsbSaveDesign.PerformClick()
            ' Cancelling must not clear the unsaved "*" from the title.
            Assert.EndsWith("*", frm.Text)
        Finally
            cancel.Dispose()
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DesignOpenedTwiceThenSavedTwice()
        Dim frm = OpenMainForm()
        ' Four temp paths, MainFormTests1.pcd to MainFormTests4.pcd: the first two are saved
        ' directly and then opened, the last two are written through the Save dialog.
        Dim files = Enumerable.Range(1, 4).Select(Function(i) Path.Combine(Path.GetTempPath(), "MainFormTests" & i & ".pcd")).ToArray()
        Dim user As Timer = Nothing
        Try
            ' File.Delete does not throw for a missing file, so leftovers from an earlier run are
            ' cleared without checks.
            Array.ForEach(files, AddressOf IO.File.Delete)
            frm.tsmIR38060.PerformClick()
            For i = 0 To 1
                frm.trvDeviceMgr.Nodes("Board").Text = "Board " & i
                ' Each file gets its own board name ("Board 0", "Board 1"), so opening it can be
                ' told apart by the node text.
                GetType(MainForm).GetMethod("SaveDesign", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {files(i)})
            Next
            ' The title's "*" is removed so the window reads as saved before the Open dialogs are
            ' used.
            frm.Text = frm.Text.Replace("*", "")

            For i = 0 To 1
                ' A fresh timer per dialog; it is kept in user so that the Finally block can
                ' dispose the last one if an assertion fails mid-loop.
                user = AnswerFileDialog(files(i))
                frm.tsbOpenDesign.PerformClick()
                user.Dispose()
                Assert.Equal("Board " & i, frm.trvDeviceMgr.Nodes("Board").Text)
            Next
            For i = 2 To 3
                user = AnswerFileDialog(files(i))
                frm.tsbSaveDesign.PerformClick()
                user.Dispose()
                ' Passing the path as the message names the file that was not written.
                Assert.True(IO.File.Exists(files(i)), files(i))
            Next
        Finally
            ' Disposing a timer that was already disposed in the loop does nothing further.
            If user IsNot Nothing Then user.Dispose()
            frm.Close()
            Array.ForEach(files, AddressOf IO.File.Delete)
        End Try
    End Sub

    <Fact>
    Public Sub AutoPopulateWithNoAdapterShowsTheError()
        Dim frm = OpenMainForm()
        Try
            ' Set before the click, as the telemetry test also does. With no adapter file, UsbOk
            ' is False, so populating ends with the USB error in the status bar.
            GlobalVariables.DoNotShowScanOptionAgain = True
            frm.tsbPopulateDevice.PerformClick()
            Assert.Equal("Error: check USB connections", frm.tssMessage.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An adapter settings file with one IR38064 at i2c 0x11 (PMBus 0x51).
    ''' </summary>
    Private Shared Function AdapterFile() As String
        ' The same temp path is rewritten on every call, so each test gets the file with exactly
        ' this content.
        Dim file = Path.Combine(Path.GetTempPath(), "MainFormTests.ini")
        ' The adapter settings are in an [adapter] section and the one chip, with its i2c and
        ' PMBus addresses, in a [chip] section; lines end in vbLf.
        IO.File.WriteAllText(file, "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf & "revision = 1" & vbLf &
                             "version = 59.0" & vbLf & "bus_millivolts = 3300" & vbLf & "enable = 1" & vbLf & vbLf &
                             "[chip]" & vbLf & "name = IR38064" & vbLf & "i2c = 0x11" & vbLf & "pmbus = 0x51" & vbLf &
                             "product_id = '4'" & vbLf & "silicon = 0" & vbLf & "registers = 256" & vbLf)
        Return file
    End Function

    <Fact>
    Public Sub StatusBarShowsTheAdapterAfterATick()
        Dim frm = OpenMainForm(AdapterFile())
        Try
            ' The default 5 s wait; the assertion after it fails cleanly if the adapter never
            ' appears.
            WaitFor(Function() UsbCommandModule.UsbOk)
            Assert.True(UsbCommandModule.UsbOk)
            ' "HW : USBxxx" is the label's text before the adapter has been read, so the wait ends
            ' when the status bar first updates.
            WaitFor(Function() frm.tssHardware.Text <> "HW : USBxxx", 2000)

            Assert.Equal("HW : USB006B", frm.tssHardware.Text)
            ' bus_millivolts = 3300 shows as "3.3V" and enable = 1 as "EN H".
            Assert.Equal("3.3V", frm.tssBusVoltage.Text)
            Assert.Equal("EN H", frm.tssEnable.Text)
            Assert.Equal("100 KHz", frm.tssI2CSpeed.Text)
        Finally
            frm.Close()
            ' The variable is cleared so later tests start with no adapter file unless they set
            ' one.
            Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ReadBoardReadsTheDeviceFromTheAdapter()
        Dim frm = OpenMainForm(AdapterFile())
        Try
            WaitFor(Function() UsbCommandModule.UsbOk)
            frm.tsmIR38064.PerformClick()
            ' The device addresses are set to the chip's i2c 0x11 and PMBus 0x51 from AdapterFile;
            ' at any other address, Read Board would reach no chip.
            GlobalVariables.Device(0).i2cAddress = &H11
            GlobalVariables.Device(0).LoopNumber(0).PMBusAddress = &H51
            ' A value is placed in chip register 12h, so the read can be traced to the chip and
            ' not to a default.
            EmulatedAdapter.Current.ChipAt(&H11).Poke(&H12, &HA7)

            frm.tsbReadBoard.PerformClick()

            ' The byte read back is stored in the buffer as the hex string "A7".
            Assert.Equal("A7", GlobalVariables.Device(0).Buffer(&H12))
            Assert.Equal("Ready", frm.tssMessage.Text)
        Finally
            frm.Close()
            Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub StatusCardShowsWhatTheAdapterFileSaysTheChipMeasures()
        ' READ_VIN 12 V, READ_VOUT 1 V, READ_IOUT 5 A (LINEAR11, exponent -2), READ_TEMPERATURE_1 40 C
        Dim file = Path.Combine(Path.GetTempPath(), "MainFormTests-telemetry.ini")
        ' The page0 lines append chip register values to AdapterFile's text as LINEAR11 words:
        ' F030h has exponent bits 11110 (−2) and mantissa 30h (48), so 48/4 = 12 V; F014h gives
        ' 20/4 = 5 A; 0028h gives 40 × 2^0 = 40.
        IO.File.WriteAllText(file, IO.File.ReadAllText(AdapterFile()) & "page0 0x88 = 0xF030" & vbLf & "page0 0x8B = 0x0100" & vbLf &
                             "page0 0x8C = 0xF014" & vbLf & "page0 0x8D = 0x0028" & vbLf)
        Dim frm = OpenMainForm(file)
        Try
            GlobalVariables.DoNotShowScanOptionAgain = True
            ' Set along with DoNotShowScanOptionAgain before populating; the status card checked
            ' below gets its values after the populate.
            UsbCommandModule.CheckBoardStatus = True
            frm.tsbPopulateDevice.PerformClick()
            ' A function rather than a value, so each check reads the card as it is at that
            ' moment.
            Dim card = Function() GlobalVariables.DeviceStatus(0).LoopStatus(0)
            WaitFor(Function() card().lblTemp.Text = "40 C")
            ' The four labels are joined with "|" so a single comparison shows every value if any
            ' one is wrong.
            Assert.Equal("12.0 V|1.000 V|5.0 A|40 C", String.Join("|", card().lblVin.Text, card().lblVout.Text, card().lblIout.Text, card().lblTemp.Text))
        Finally
            frm.Close()
            Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ClearFaultsClearsTheFaultOfA256RegisterChip()
        Dim frm = OpenMainForm(AdapterFile())
        Try
            frm.tsmIR38064.PerformClick()
            GlobalVariables.Device(0).i2cAddress = &H11
            GlobalVariables.Device(0).LoopNumber(0).PMBusAddress = &H51
            Dim chip = EmulatedAdapter.Current.ChipAt(&H51)
            ' Writes 4 (bit 2) into STATUS_WORD on page 0 of the chip at the loop's PMBus address.
            chip.Poke(chip.Slot(0, cmdSTATUS_WORD), &H4)

            frm.tsbClearFault.PerformClick()

            Assert.Equal("Ready", frm.tssMessage.Text)
            ' After Clear Faults the same slot must read back as zero.
            Assert.Equal(0, CInt(chip.Peek(chip.Slot(0, cmdSTATUS_WORD))))
        Finally
            frm.Close()
            Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub FloatingStatusMenuWithNoNodeSelectedAfterADeviceIsDeleted()
        Dim frm = OpenMainForm()
        Try
            frm.tsmIR38060.PerformClick()
            frm.trvDeviceMgr.SelectedNode = frm.trvDeviceMgr.Nodes("Board").Nodes(0)
            frm.tsmDeleteDevice.PerformClick()
            ' With the only device deleted and no node selected, the menu click has no device or
            ' loop to refer to.
            frm.trvDeviceMgr.SelectedNode = Nothing

            frm.tsmShowFloatingStatus.PerformClick()

            ' The menu must still switch the floating status on in this state.
            Assert.True(GlobalVariables.ShowFloatingStatus)
        Finally
            ' Both the menu check and the shared flag are reset so later tests start with the
            ' floating status off.
            frm.tsmShowFloatingStatus.Checked = False
            GlobalVariables.ShowFloatingStatus = False
            frm.Close()
        End Try
    End Sub

End Class
