Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' The tools MainForm opens (issue 7), opened as MainForm's toolbar handlers open them, against the
''' adapter stand-in with one IR38064 (Manhattan) chip: I2C 0x11, PMBus 0x51, OTP command at 0xB0.
''' </summary>
Public Class ToolsTests
    Implements IDisposable

    Private ReadOnly previousSettings As String = Environment.GetEnvironmentVariable("BELBETIA_ADAPTER")

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", previousSettings)
    End Sub

    Private Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until done() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' The board as Auto Populate leaves it: the stand-in's IR38064 with its loop answering.
    ''' </summary>
    Private Shared Sub StartBoard()
        Dim file As String = Path.Combine(Path.GetTempPath(), "tools-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllLines(file, {
            "[adapter]", "serial = usb4bl1", "part = 3", "revision = 1", "version = 59.0",
            "[chip]", "name = IR38064", "i2c = 0x11", "pmbus = 0x51", "product_id = '4'", "silicon = 0",
            "registers = 256", "command_register = 0xB0"})
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        Xscale = 1
        Yscale = 1
        UsbCommandModule.InitializeUsbTimer()
        Pump(Function() UsbOk)
        Assert.True(UsbOk)
        OnlineMode = True
        Device.Clear()
        Device.Add(New DeviceClass("IR38064"))
        Device(0).i2cAddress = &H11
        Device(0).DeviceText = "IR38064"
        Device(0).LoopNumber(0).PMBusAddress = &H51
        Device(0).LoopNumber(0).PMBusOK = 2
        TotalDevice = 1
        SelectedDeviceIndex = 0
    End Sub

    Private Shared Function Chip() As EmulatedChip
        Return EmulatedAdapter.Current.ChipAt(&H11)
    End Function

    ''' <summary>
    ''' Runs open (which shows T, modal or not), then body on the shown form, then closes it.
    ''' </summary>
    Private Shared Sub WithForm(Of T As Form)(ByVal open As Action, ByVal body As Action(Of T))
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                If f Is Nothing OrElse Not f.Visible Then Return
                timer.Stop()
                Try
                    body(f)
                Catch ex As Exception
                    failure = ex
                End Try
                f.Close()
                done = True
            End Sub
        timer.Start()
        Try
            open()
            Pump(Function() done, 60000)
        Finally
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.True(done, GetType(T).Name & " did not open")
    End Sub

    <Fact>
    Public Sub ProgrammerProgramsAndVerifiesTheUserSection()
        StartBoard()
        WithForm(Of MultiDeviceProgrammer)(
            Sub() Call New MultiDeviceProgrammer().ShowDialog(),
            Sub(f)
                Dim row As ProgrammingListUC = f.SplitContainer1.Panel1.Controls.OfType(Of ProgrammingListUC)().Single()
                ' The configuration file as the row loads it: one value per user register
                With ManhattanRegisterList.Manhattan
                    For a As Integer = .MtpUserStart To .MtpUserEnd
                        ConfigFile(0).Buffer(a) = Hex(a Xor &H5A).PadLeft(2, "0"c)
                    Next
                End With
                row.lblConfigFile.Text = "user.txt"
                row.chkUser.Checked = True
                f.btnProgram.PerformClick()

                Assert.Equal(Color.LightGreen, row.lblUserProgram.BackColor)
                Assert.Equal(Color.LightGreen, row.lblUserVerify.BackColor)
                Assert.Equal(CByte(&H72 Xor &H5A), Chip().Memory(&H72))
            End Sub)
    End Sub

    <Fact(Skip:="Mono's DataVisualization throws NotImplementedException in the form's Chart (InitializeComponent); un-skip once Charting has a working stand-in")>
    Public Sub SequencingWritesTheLoopTimesToTheChip()
        StartBoard()
        WithForm(Of SequencingForm)(
            Sub() Call New SequencingForm().Show(),
            Sub(f)
                Dim row As LoopSeqUC = f.SplitContainer1.Panel1.Controls.OfType(Of DeviceSeqUC)().Single().LoopSeq(0)
                row.nudTonDelay.Value = 7
                row.nudTonRise.Value = 3
                row.chkShow.Checked = True
                f.btnWrite.PerformClick()

                Assert.Equal(7, Chip().Peek(Chip().Slot(0, &H60)))
                Assert.Equal(3, Chip().Peek(Chip().Slot(0, &H61)))
            End Sub)
    End Sub

    <Fact(Skip:="Mono's DataVisualization throws NotImplementedException in the form's Chart (InitializeComponent); un-skip once Charting has a working stand-in")>
    Public Sub VoutSetsVoutCommandOnTheChip()
        StartBoard()
        WithForm(Of VoutForm)(
            Sub() Call New VoutForm().Show(),
            Sub(f)
                Dim row As LoopVoutUC = f.SplitContainer1.Panel1.Controls.OfType(Of DeviceVoutUC)().Single().LoopVout(0)
                row.nudVout.Value = 1.2D
                row.chkShow.Checked = True
                f.btnSetVout.PerformClick()

                ' 1.2 V at exponent -8 is 307 = &H133
                Assert.Equal(&H33, Chip().Peek(Chip().Slot(0, &H21)))
                Assert.Equal(&H1, Chip().Peek(Chip().Slot(0, &H21) + 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub BusScanListsTheStandInsAddresses()
        StartBoard()
        WithForm(Of i2cBusForm)(
            Sub() Call New i2cBusForm().Show(),
            Sub(f)
                f.chkSkipReserved.Checked = False
                f.btnScan.PerformClick()
                Assert.Equal({"0x11", "0x51"}, f.lstAddress.Items.Cast(Of String)().ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub Crc8CalculatorGivesThePecOfAFrame()
        WithForm(Of CRC8Check)(
            Sub() Call New CRC8Check().Show(),
            Sub(f)
                ' Write byte to 0x5A: address B4, OPERATION 01, data 80
                f.txtData.Text = "B4 01 80"
                f.btnCalculate.PerformClick()
                Assert.Equal("0xDD", f.lblCRC.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ComparatorShowsTheOneRegisterThatDiffers()
        StartBoard()
        WithForm(Of ListViewConfigComparator)(
            Sub() Call New ListViewConfigComparator().Show(),
            Sub(f)
                For a As Integer = 0 To 255
                    Device(0).Buffer(a) = "00"
                Next
                f.btnReadRegisters1.PerformClick()
                Device(0).Buffer(&H30) = "05"
                f.btnReadRegisters2.PerformClick()
                f.radShowDiff.Checked = True

                Dim rows As List(Of ListViewItem) = ListViews(f).SelectMany(Function(l) l.Items.Cast(Of ListViewItem)()).ToList()
                Assert.Single(rows)
                Assert.StartsWith("0x0030", rows(0).Text)
            End Sub)
    End Sub

    Private Shared Function ListViews(ByVal parent As Control) As List(Of ListView)
        Dim found As New List(Of ListView)
        For Each child As Control In parent.Controls
            If TypeOf child Is ListView Then found.Add(CType(child, ListView))
            found.AddRange(ListViews(child))
        Next
        Return found
    End Function

End Class
