Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' The tools MainForm opens, each reached from MainForm against the adapter stand-in
''' with one IR38064 (Manhattan) chip: I2C 0x11, PMBus 0x51.
''' </summary>
Public Class ToolsTests
    Implements IDisposable

    Private Shared ReadOnly AdapterFile As String = WriteAdapterFile()
    ''' <summary>
    ''' xUnit creates a new instance for each test, so this holds the variable's value from before
    ''' that test, and Dispose restores it after StartBoard has pointed it at a test file.
    ''' </summary>
    Private ReadOnly previousSettings As String = Environment.GetEnvironmentVariable("BELBETIA_ADAPTER")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' If the variable was unset, previousSettings is Nothing, and passing Nothing removes the
        ' variable again.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", previousSettings)
    End Sub

    ''' <summary>
    ''' Each call writes a new temp file named with a GUID in "N" form (32 hex digits, no dashes),
    ''' so no two tests share a file. The base lines always describe the adapter and the chip at I2C
    ''' 0x11, and any moreChips lines, such as a second "[chip]" section, come after them.
    ''' </summary>
    Private Shared Function WriteAdapterFile(ParamArray moreChips() As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "tools-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllLines(path, {
            "[adapter]", "serial = usb4bl1", "part = 3", "revision = 1", "version = 59.0",
            "[chip]", "name = IR38064", "i2c = 0x11", "pmbus = 0x51", "product_id = '4'", "silicon = 0", "registers = 256", "command_register = 0xB0"}.Concat(moreChips))
        Return path
    End Function

    ''' <summary>
    ''' Runs the UI message loop while waiting, because the forms and WithForm's WinForms timer only
    ''' make progress through DoEvents. It returns when done() is true or after ms milliseconds, and
    ''' it does not fail on a timeout, so callers assert afterwards. With the 5 ms sleep, the
    ''' default 10000 ms allows at most about 2000 checks.
    ''' </summary>
    Private Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' done() is tested before the time, so a condition that is already true returns without
        ' pumping at all.
        Do Until done() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' The program's window with the stand-in's chip populated (Auto Populate, scan option not
    ''' asked: the user's "don't show again").
    ''' </summary>
    Private Shared Function StartBoard(Optional ByVal file As String = Nothing, Optional ByVal devices As Integer = 1) As MainForm
        ' If(file, AdapterFile) falls back to the shared single-chip file when the caller passes
        ' no file.
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", If(file, AdapterFile))
        ' The device list, statuses and count are program-wide globals left over from the previous
        ' test, so they are emptied before a new window is made.
        GlobalVariables.Device.Clear()
        GlobalVariables.DeviceStatus.Clear()
        GlobalVariables.TotalDevice = 0
        DoNotShowScanOptionAgain = True
        SkipReservedAddresses = False
        Dim main As New MainForm()
        main.Show()
        ' The populate click below is made only after UsbOk turns true, or after the 10 s default
        ' has passed.
        Pump(Function() UsbOk)
        main.tsbPopulateDevice.PerformClick()
        ' Waits until the expected number of devices is listed and loop 0 of the first device has
        ' PMBusOK = 2. The two-chip tests pass devices = 2.
        Pump(Function() TotalDevice = devices AndAlso Device(0).LoopNumber(0).PMBusOK = 2)
        Return main
    End Function

    Private Shared Function Chip() As EmulatedChip
        ' &H11 is the I2C address of the chip in the base adapter file. Tests that add a second
        ' chip call ChipAt with its address (0x16, 0x10) directly.
        Return EmulatedAdapter.Current.ChipAt(&H11)
    End Function

    ''' <summary>
    ''' Logs in at the IC designer level through the login dialog, as a user would.
    ''' </summary>
    Private Shared Sub Login(ByVal main As MainForm)
        WithForm(Of UserLevelForm)(Sub() main.tsbIRLogo.PerformClick(),
                                   Sub(f)
                                       f.txtPassword.Text = "mountain"
                                       f.btnOK.PerformClick()
                                   End Sub)
    End Sub

    ''' <summary>
    ''' Runs open (a click that shows T, modal or not), then body on the shown form, then closes it.
    ''' </summary>
    Private Shared Sub WithForm(Of T As Form)(ByVal open As Action, ByVal body As Action(Of T))
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        ' A WinForms timer raises Tick on the UI thread, during Pump's DoEvents or a modal
        ' dialog's own loop, so body can work on the form's controls directly.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                ' Until the form exists and is visible, each 50 ms tick returns and the search
                ' runs again on the next tick.
                If f Is Nothing OrElse Not f.Visible Then Return
                ' Stopped before body runs, so no further tick can start while body's clicks pump
                ' messages.
                timer.Stop()
                Try
                    body(f)
                Catch ex As Exception
                    ' Kept rather than thrown, because an exception from a Tick handler would
                    ' reach the message loop instead of the test. It is rethrown after Pump.
                    failure = ex
                End Try
                ' body may already have closed the form. Closing a modal form ends its ShowDialog
                ' and lets open() return.
                If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                done = True
            End Sub
        timer.Start()
        ' For a modal form, this call returns only after the form has closed, which is why the
        ' timer is started before it.
        open()
        Pump(Function() done, 60000)
        timer.Dispose()
        ' The wrapper keeps the original exception as its InnerException.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        ' If the form never showed within 60 s, done is still false here and the test fails with
        ' the form's name.
        Assert.True(done, GetType(T).Name & " did not open")
    End Sub

    <Fact>
    Public Sub ProgrammerProgramsAndVerifiesTheUserSection()
        Dim main As MainForm = StartBoard()
        WithForm(Of MultiDeviceProgrammer)(
            Sub() main.btnProgrammer.PerformClick(),
            Sub(f)
                Dim row As ProgrammingListUC = f.SplitContainer1.Panel1.Controls.OfType(Of ProgrammingListUC)().Single()
                ' The configuration file as the row loads it: "addr value" pairs
                With ManhattanRegisterList.Manhattan
                    For a As Integer = .MtpUserStart To .MtpUserEnd
                        ' Each user-section address gets its own low byte XOR 0x5A as two hex
                        ' digits. For example, 0x72 XOR 0x5A = 0x28, stored as "28", which is the
                        ' byte checked at the end.
                        ConfigFile(0).Buffer(a) = Hex(a Xor &H5A).PadLeft(2, "0"c)
                    Next
                    ' the chip's own addresses stay, so it still answers where the board has it
                    ConfigFile(0).Buffer(.PMBUS_ADDRESS.Address) = "51"
                    ConfigFile(0).Buffer(.I2C_ADDRESS.Address) = "11"
                End With
                row.lblConfigFile.Text = "user.txt"
                row.chkUser.Checked = True
                f.btnProgram.PerformClick()

                ' These asserts follow the click directly, so programming and verifying must
                ' finish inside PerformClick.
                Assert.Equal(Color.LightGreen, row.lblUserProgram.BackColor)
                Assert.Equal(Color.LightGreen, row.lblUserVerify.BackColor)
                Assert.Equal(CByte(&H72 Xor &H5A), Chip().Memory(&H72))
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub CheckMtpLeftReadsEachRowsChip()
        ' A second chip at I2C 0x16 with two PMBus addresses, so two devices are expected.
        Dim main As MainForm = StartBoard(WriteAdapterFile("[chip]", "i2c = 0x16", "pmbus = 0x5A, 0x5B", "product_id = '|'", "silicon = 0", "command_register = 0xD4"), 2)
        Dim sugarloaf As Integer = Device.FindIndex(Function(d) d.Family = "SugarloafR0")
        ' Selects whichever device is not the Sugarloaf one (1 − 0 = 1, 1 − 1 = 0), so the check
        ' must read the 0x16 chip for its own row rather than for the selected device.
        SelectedDeviceIndex = 1 - sugarloaf
        ' NVM_PTR_CNFG (0x84, bits 14:10) = 00100b: two MFR images left above the used one
        EmulatedAdapter.Current.ChipAt(&H16).Memory(&H85) = &H10
        WithForm(Of MultiDeviceProgrammer)(
            Sub() main.btnProgrammer.PerformClick(),
            Sub(f)
                f.btnCheckMtpLeft.PerformClick()
                ' Rows are told apart by lblAddress, which holds the I2C address as bare hex.
                Dim row As ProgrammingListUC = f.SplitContainer1.Panel1.Controls.OfType(Of ProgrammingListUC)().Single(Function(r) r.lblAddress.Text = "16")
                Assert.Equal("2", row.lblMfrMtpLeft.Text)
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub ProgrammerCountsAndProgramsABrotherRow()
        Dim main As MainForm = StartBoard(WriteAdapterFile("[chip]", "i2c = 0x10", "product_id = 'k'", "silicon = 0", "registers = 256", "command_register = 0x94"), 2)
        ' The index is looked up by family because the tests do not assume the order in which the
        ' two chips are listed.
        Dim brother As Integer = Device.FindIndex(Function(d) d.Family = "Brother")
        WithForm(Of MultiDeviceProgrammer)(
            Sub() main.btnProgrammer.PerformClick(),
            Sub(f)
                Dim row As ProgrammingListUC = f.SplitContainer1.Panel1.Controls.OfType(Of ProgrammingListUC)().Single(Function(r) r.lblAddress.Text = "10")
                f.btnCheckMtpLeft.PerformClick()
                Assert.Equal("32", row.lblUserMtpLeft.Text)

                ' The configuration file: the chip's map as read, with another VOUT_OV/IIN_OC word
                For a As Integer = 0 To 255
                    ' Copying the map that was read makes 0x24 the only byte that differs from the
                    ' chip, so the user count is expected to drop by exactly one, from 32 to 31.
                    ConfigFile(brother).Buffer(a) = Device(brother).Buffer(a)
                Next
                ConfigFile(brother).Buffer(&H24) = "5A"
                row.lblConfigFile.Text = "brother.txt"
                row.chkUser.Checked = True
                f.btnProgram.PerformClick()

                Assert.Equal("31", row.lblUserMtpLeft.Text)
                Assert.Equal(Color.LightGreen, row.lblUserProgram.BackColor)
                Assert.Equal(Color.LightGreen, row.lblUserVerify.BackColor)
                Assert.Equal(CByte(&H5A), EmulatedAdapter.Current.ChipAt(&H10).Memory(&H24))
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub SequencingWritesTheLoopTimesToTheChip()
        Dim main As MainForm = StartBoard()
        Login(main)
        WithForm(Of SequencingForm)(
            Sub() main.tsbSequencing.PerformClick(),
            Sub(f)
                Dim row As LoopSeqUC = f.SplitContainer1.Panel1.Controls.OfType(Of DeviceSeqUC)().Single().LoopSeq(0)
                row.nudTonDelay.Value = 7
                row.nudTonRise.Value = 3
                row.chkShow.Checked = True
                f.btnWrite.PerformClick()

                ' The third argument selects the byte within the two-byte word (the Vout test
                ' reads 0 and 1), so 7 and 3 are checked as low bytes.
                Assert.Equal(7, Chip().Peek(Chip().CommandIndex(0, cmdTON_DELAY, 0, 2)))
                Assert.Equal(3, Chip().Peek(Chip().CommandIndex(0, cmdTON_RISE, 0, 2)))
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub VoutSetsVoutCommandOnTheChip()
        Dim main As MainForm = StartBoard()
        Login(main)
        WithForm(Of VoutForm)(
            Sub() main.tsbVout.PerformClick(),
            Sub(f)
                Dim row As LoopVoutUC = f.SplitContainer1.Panel1.Controls.OfType(Of DeviceVoutUC)().Single().LoopVout(0)
                row.nudVout.Value = 0.999D
                row.chkShow.Checked = True
                f.btnSetVout.PerformClick()

                ' 0.999 V at exponent -8: 255.744, rounded to 256 = &H100
                Assert.Equal(CByte(&H0), Chip().Peek(Chip().CommandIndex(0, cmdVOUT_COMMAND, 0, 2)))
                ' The word is stored low byte first: 0x0100 is 0x00 at byte 0 and 0x01 at byte 1.
                Assert.Equal(CByte(&H1), Chip().Peek(Chip().CommandIndex(0, cmdVOUT_COMMAND, 1, 2)))
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub BusScanListsTheStandInsAddresses()
        Dim main As MainForm = StartBoard()
        WithForm(Of i2cBusForm)(
            Sub() main.tsbI2CBus.PerformClick(),
            Sub(f)
                f.chkSkipReserved.Checked = False
                f.btnScan.PerformClick()
                Assert.Equal({"0x11", "0x51"}, f.lstAddress.Items.Cast(Of String)().ToArray())
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub Crc8CalculatorGivesThePecOfAFrame()
        Dim main As MainForm = StartBoard()
        WithForm(Of CRC8Check)(
            Sub() main.tsbCRC8Calculator.PerformClick(),
            Sub(f)
                ' Write byte to 0x5A: address B4, OPERATION 01, data 80
                f.txtData.Text = "B4 01 80"
                f.btnCalculate.PerformClick()
                ' The result is expected as "0x" followed by two uppercase hex digits.
                Assert.Equal("0xDD", f.lblCRC.Text)
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub LcRippleFindsAnInductorForASinglePhaseDesign()
        Dim main As MainForm = StartBoard()
        WithForm(Of CinInductorForm)(
            Sub() main.tsbLCRipple.PerformClick(),
            Sub(f)
                ' 10 A at 30 A per phase is one phase.
                f.nudIout.Value = 10
                ' The label text and the grid's seven columns are checked right after the click,
                ' so the search finishes within PerformClick.
                f.Button1.PerformClick()
                Assert.Equal("Recommended Inductors", f.lblInductor.Text)
                Assert.Equal(7, f.dgvInductor.Columns.Count)
            End Sub)
        main.Close()
    End Sub

    <Fact>
    Public Sub ComparatorShowsTheOneRegisterThatDiffers()
        Dim main As MainForm = StartBoard()
        ' The test edits Device(0).Buffer between the two reads and expects the difference to
        ' show, so the comparator must take its registers from this index.
        SelectedDeviceIndex = 0
        WithForm(Of ListViewConfigComparator)(
            Sub() Call New ListViewConfigComparator().Show(),
            Sub(f)
                ' All 256 bytes are zeroed before the first read, and only 0x30 changes before the
                ' second, so exactly one row may differ.
                For a As Integer = 0 To 255
                    Device(0).Buffer(a) = "00"
                Next
                f.btnReadRegisters1.PerformClick()
                Device(0).Buffer(&H30) = "05"
                f.btnReadRegisters2.PerformClick()
                f.radShowDiff.Checked = True

                ' Items from every ListView anywhere in the form are gathered, so the assert does
                ' not depend on which list or container holds the differing rows.
                Dim rows As List(Of ListViewItem) = ListViews(f).SelectMany(Function(l) l.Items.Cast(Of ListViewItem)()).ToList()
                Assert.Single(rows)
                Assert.StartsWith("0x0030", rows(0).Text)
            End Sub)
        main.Close()
    End Sub

    ''' <summary>
    ''' Searches depth first through all nested controls, not counting parent itself.
    ''' </summary>
    Private Shared Function ListViews(ByVal parent As Control) As List(Of ListView)
        Dim found As New List(Of ListView)
        For Each child As Control In parent.Controls
            If TypeOf child Is ListView Then found.Add(CType(child, ListView))
            found.AddRange(ListViews(child))
        Next
        Return found
    End Function

    <Fact>
    Public Sub VoutDecodesEachLoopWithItsOwnVoutMode()
        ' IR35221: VOUT_COMMAND 0200h is 1 V at loop 2's exponent -9 (VOUT_MODE 17h), 2 V at loop 1's -8.
        Dim main As MainForm = StartBoard(WriteAdapterFile("[chip]", "i2c = 0x12", "pmbus = 0x52, 0x53", "product_id = 'j'", "silicon = 0", "command_register = 0x84",
                                                           "page0 0x20 = 0x18", "page0 0x21 = 0x0100", "page1 0x20 = 0x17", "page1 0x21 = 0x0200"), 2)
        Login(main)
        ' Found by family, because the row order below is taken to follow the order of Device.
        Dim evsanor As Integer = Device.FindIndex(Function(d) d.Family = "Evsanor")
        ' The next line runs right after this click, so the form here is shown without blocking,
        ' and it is then found through OpenForms.
        main.tsbVout.PerformClick()
        Dim f As VoutForm = Application.OpenForms.OfType(Of VoutForm)().Single()
        Try
            ' The values are read only after the status shows "Ready", or after 10 s.
            Pump(Function() f.tssMessage.Text = "Ready")
            Dim row As DeviceVoutUC = f.SplitContainer1.Panel1.Controls.OfType(Of DeviceVoutUC)().ElementAt(evsanor)
            ' Loop 0: 0x0100 = 256 at exponent -8 is 256/256 = 1 V. Loop 1: 0x0200 = 512 at -9 is
            ' 512/512 = 1 V.
            Assert.Equal(1D, row.LoopVout(0).nudVout.Value)
            Assert.Equal(1D, row.LoopVout(1).nudVout.Value)
        Finally
            ' Closed in Finally, so a failed assert leaves no VoutForm or MainForm open for the
            ' following tests to find in OpenForms.
            f.Close()
            main.Close()
        End Try
    End Sub

End Class
