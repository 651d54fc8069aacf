Imports System.Reflection

''' <summary>
''' SVID, SVI2/SVI3 and AVS screens, each opened as MainForm opens it (New form, Show), against the
''' adapter stand-in (stubs/EmulatedAdapter.vb) set up as an SVID002 dongle.
''' </summary>
Public Class SvidTests

    ''' <summary>Points the stand-in at an SVID002 dongle reporting this serial, with SVID regulators at 3 (an 8-bit
    ''' port to its register map), 5 and 0xA, an AVS rail 1 and an SVI2 regulator (VDD 25 %, VDDNB 50 % current), and waits until the program's USB timer has found it.</summary>
    Private Shared Function Connect(ByVal serial As String) As EmulatedAdapter
        ' Each serial gets its own INI file in the temp folder, so tests that connect under
        ' different serials, such as "svidbl1" and "sniffer", do not share a configuration.
        Dim ini As String = Path.Combine(Path.GetTempPath(), "svidtests_" & serial & ".ini")
        File.WriteAllText(ini, "[adapter]" & vbLf & "serial = " & serial & vbLf & "part = 2" & vbLf & _
                          "[chip]" & vbLf & "name = XDPE162C5" & vbLf & "i2c = 0x18" & vbLf & "pmbus = 0x5E, 0x5F" & vbLf & _
                          "product_id = 0x8D" & vbLf & "silicon = 0" & vbLf & _
                          "[svid]" & vbLf & "address = 3" & vbLf & "port = 8" & vbLf & "map 0x42 = 0x66" & vbLf & _
                          "[svid]" & vbLf & "address = 5" & vbLf & "0x00 = 0x12" & vbLf & "map 0x0123 = 0xA5" & vbLf & _
                          "[svid]" & vbLf & "address = 0xA" & vbLf & "[avs]" & vbLf & "rail = 1" & vbLf & "0x0 = 0x0384" & vbLf & _
                          "[svi2]" & vbLf & "vdd_current = 25" & vbLf & "vddnb_current = 50" & vbLf)
        ' The environment variable has to point at the INI before the USB timer starts, because
        ' the connection is made from what that file describes.
        Environment.SetEnvironmentVariable(EmulatedAdapter.EnvironmentVariable, ini)
        UsbCommandModule.InitializeUsbTimer()
        Dim until As Date = Now.AddSeconds(15)
        ' Polls for up to 15 seconds until the program reports a working link whose device type
        ' equals the serial. Application.DoEvents lets the USB timer's Tick run on this thread
        ' during the wait.
        While Not (UsbCommandModule.UsbOk And UsbCommandModule.UsbDeviceType = serial) And Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' Fails the test if no working link came up within the 15-second window; a link under
        ' another serial ends the wait only by timeout.
        Assert.True(UsbCommandModule.UsbOk)
        ' Returns the adapter object the test can inspect afterwards, through its FpgaFrames,
        ' FpgaRegisters and AvsFrames.
        Return EmulatedAdapter.Current
    End Function

    ''' <summary>Answers the next file dialog the program opens with this path.</summary>
    Private Shared Sub AnswerFileDialog(ByVal fileName As String)
        ' Must be called before the click that opens the dialog. PerformClick does not return
        ' while a modal dialog is up, and this timer's ticks still run inside the dialog's message
        ' loop.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' Takes the most recently opened form whose type name contains
                               ' "DialogForm". Until one exists, each tick returns and the timer
                               ' keeps polling every 200 ms.
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType.FullName.Contains("DialogForm"))
                               If dialog Is Nothing Then Exit Sub
                               ' Stopping first means one call answers exactly one dialog; the
                               ' next dialog needs another call.
                               t.Stop()
                               ' The file name goes into the first visible editable combo box, the
                               ' dialog's name field. Then whichever button reads Save or Open is
                               ' clicked, so the same helper serves both saving and loading.
                               AllControls(dialog).OfType(Of ComboBox).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                               AllControls(dialog).OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first and lists each parent before its children. First then
    ''' finds controls nested in panels as well as top-level ones.
    ''' </summary>
    Private Shared Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function

    ''' <summary>
    ''' Fills the quick-entry fields of the frame list and commits one row. The address and command
    ''' go through NumericUpDown.Value, so they must lie within those controls' ranges.
    ''' </summary>
    Private Shared Sub AddMfFrame(ByVal frm As SvidMFEmulator, ByVal address As Integer, ByVal command As Integer, ByVal data As String)
        frm.nudStAddress.Value = address
        frm.nudStCommand.Value = command
        frm.txtStData.Text = data
        frm.btnStAdd.PerformClick()  ' Add
        frm.btnStAdd.PerformClick()  ' Save
    End Sub

    Private Shared Function Row(ByVal item As ListViewItem, ByVal lastColumn As Integer) As String
        ' Joins sub-items 0 through lastColumn with commas. For example, lastColumn 12 gives the
        ' 13 cells 0 to 12, and lastColumn 7 gives 8 cells.
        Return String.Join(",", Enumerable.Range(0, lastColumn + 1).Select(Function(i) item.SubItems(i).Text))
    End Function

    <Fact>
    Public Sub MfEmulatorFrameListIsSavedAndLoadedBack()
        Dim file As String = Path.Combine(Path.GetTempPath(), "svidtests_frames.csv")
        ' Deletes any earlier run's file, so the load can only succeed with what this test saved.
        IO.File.Delete(file)
        Dim frm As New SvidMFEmulator
        frm.Show()
        AddMfFrame(frm, 5, 1, "3A")
        AddMfFrame(frm, 10, 7, "0F")
        AnswerFileDialog(file)
        frm.btnStSave.PerformClick()

        ' A second, fresh form loads the file. The rows it shows therefore come only from the CSV
        ' and not from the first form's list.
        Dim frm2 As New SvidMFEmulator
        frm2.Show()
        AnswerFileDialog(file)
        frm2.btnStLoad.PerformClick()

        Assert.Equal(2, frm2.lvwSvidTool.Items.Count)
        For i As Integer = 0 To 1
            ' Compares the first 13 columns of each row between the saving form and the loading
            ' form.
            Assert.Equal(Row(frm.lvwSvidTool.Items(i), 12), Row(frm2.lvwSvidTool.Items(i), 12))
        Next
        frm.Close()
        frm2.Close()
    End Sub

    <Fact>
    Public Sub MfEmulatorRunSendsTheFramesAndShowsTheReplies()
        Dim adapter As EmulatedAdapter = Connect("svidbl1")
        ' Registers 12 and 13 are preset so they can be read back as the DVID timer: 16 + 1 × 256
        ' = 272 counts.
        adapter.FpgaRegisters(12) = 16
        adapter.FpgaRegisters(13) = 1
        Dim frm As New SvidMFEmulator
        frm.Show()
        AddMfFrame(frm, 5, 1, "3A")
        AddMfFrame(frm, 6, 7, "00")
        frm.btnStRun.PerformClick()

        ' "010" 0101 00001 00111010, parity 1, "011": sent as 4A 13 AB
        Assert.Equal(New Byte() {&HAB, &H13, &H4A}, adapter.FpgaFrames.Take(3).ToArray)
        ' Register 14 ends at one less than the number of frames sent: 1 here for two frames, 0
        ' for the single SVI2 row below, 5 for the six-frame register write. Register 10 is 1
        ' after every run in these tests.
        Assert.Equal(1, CInt(adapter.FpgaRegisters(14)))
        Assert.Equal(1, CInt(adapter.FpgaRegisters(10)))
        ' The regulator at 5 takes SetVID (ACK 10, no data, alert high); no regulator is at 6 (NAK 01).
        Dim item As ListViewItem = frm.lvwSvidTool.Items(0)
        ' Columns 13 to 15 of a row hold the reply: ack bits, returned data and alert level.
        Assert.Equal("10", item.SubItems(13).Text)
        Assert.Equal("0x00", item.SubItems(14).Text)
        Assert.Equal("H", item.SubItems(15).Text)
        Assert.Equal("01", frm.lvwSvidTool.Items(1).SubItems(13).Text)
        ' The DVID timer is registers 12 and 13 read back: 272 x 41.67 ns
        Assert.Equal("11.33 μs", frm.lblStDvidTime.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub SnifferCaptureLoadsIntoTheMfEmulator()
        Dim file As String = Path.Combine(Path.GetTempPath(), "svidtests_capture.csv")
        IO.File.Delete(file)
        ' This test runs under its own serial, so it gets a separate INI and adapter state.
        Connect("sniffer")
        Dim emulator As New SvidMFEmulator
        emulator.Show()
        ' The scan must run before the sniffer opens, so the captured traffic holds exactly the
        ' scan's frames.
        emulator.btnScanSvidBus.PerformClick()   ' puts 16 frames on the bus

        Dim sniffer As New SVIDSniffer
        sniffer.Show()
        ' Capture is pressed twice before the list is read. The count of 16 has to match the
        ' frames the scan put on the bus.
        sniffer.btnCapture.PerformClick()
        sniffer.btnCapture.PerformClick()
        Assert.Equal(16, sniffer.lvwSniffer.Items.Count)
        AnswerFileDialog(file)
        sniffer.btnSave.PerformClick()

        AnswerFileDialog(file)
        emulator.btnStLoad.PerformClick()
        ' The sniffer's CSV loads row for row into the emulator's frame list, so the two tools
        ' share one file layout.
        Assert.Equal(16, emulator.lvwSvidTool.Items.Count)
        ' Frame 11 of the scan: start 2, address A, GetReg (7), data 00, parity as computed, end 011
        Assert.Equal("11,1,2,A,7,00,E,3", Row(emulator.lvwSvidTool.Items(10), 7))
        emulator.Close()
        sniffer.Close()
    End Sub

    <Fact>
    Public Sub Svi2EmulatorRunSendsTheFrameList()
        Dim adapter As EmulatedAdapter = Connect("svidbl1")
        Dim frm As New LanletraSvi2Emulator
        frm.Show()
        ' Pressing the button twice adds a default row and then saves it. This mirrors AddMfFrame
        ' for the SVI2 list.
        frm.btnS2Add.PerformClick()
        frm.btnS2Add.PerformClick()
        frm.btnS2Run.PerformClick()
        Assert.Equal(1, frm.lvwLanletraSvi2.Items.Count)
        ' The row's SOF "11000" leads byte 2 and its delay of 10 fills byte 3.
        Assert.Equal(&B11000, CInt(adapter.FpgaFrames(2) >> 3))
        ' Byte 3 of the frame buffer carries the row's delay, and byte 2's top five bits carry the
        ' SOF pattern.
        Assert.Equal(10, CInt(adapter.FpgaFrames(3)))
        Assert.Equal(1, CInt(adapter.FpgaRegisters(10)))
        Assert.Equal(0, CInt(adapter.FpgaRegisters(14)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Svi3EmulatorSendsTheTransmitListAndFillsTheReceiveList()
        Dim adapter As EmulatedAdapter = Connect("svidbl1")
        Dim frm As New frmLanletraSvi3Emulator
        frm.Show()
        frm.btnAdd.PerformClick()
        frm.radCmdWrite.Checked = True
        frm.nudAddress.Value = 3
        frm.nudRegister.Value = &H12
        frm.nudData.Value = &H34
        frm.btnAdd.PerformClick()   ' Save
        frm.btnSend.PerformClick()

        ' SVI3 bit 0, address 0011, Write (100), register 12, data 34
        Assert.Equal(New Byte() {&H34, &H12, &H1C}, adapter.FpgaFrames.Take(3).ToArray)
        ' Byte 8 of the frame must hold the CRC8 of the first three frame bytes in transmit order.
        ' That order is the reverse of how they sit in FpgaFrames.
        Assert.Equal(UtilityModule.CRC8(New Byte() {&H1C, &H12, &H34}, 3), adapter.FpgaFrames(8))
        Dim reply As ListViewItem = frm.lvwReceive.Items(0)
        ' The receive list gets one row per reply. Column 1 names the command and column 3 holds
        ' the echoed data.
        Assert.Equal("Write", reply.SubItems(1).Text)
        Assert.Equal("0x34", reply.SubItems(3).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Svi2TelemetryShowsTheVoltagesOfTheVidsSent()
        Connect("svidbl1")
        Dim frm As New LanletraSvi2Emulator
        frm.Show()
        frm.chkS2QkVDD.Checked = True
        frm.chkS2QkVDDNB.Checked = True
        ' Both rails are checked, so this VID goes to VDD and VDDNB. The second send clears VDD
        ' first, so only VDDNB moves to the new VID.
        frm.txtS2QkVid.Text = "58"   ' 1.000 V to both
        frm.btnLanletraSVI2.PerformClick()
        frm.chkS2QkVDD.Checked = False
        frm.txtS2QkVid.Text = "18"   ' 1.400 V to VDDNB
        frm.btnLanletraSVI2.PerformClick()
        frm.chkS2Tfn.Checked = True

        ' the telemetry is read every 11th tick of its 500 ms timer
        Dim until As Date = Now.AddSeconds(15)
        ' Waits for the last label the telemetry fills. The VDDNB current equals the INI's
        ' vddnb_current of 50, so the other three labels are checked only after a full read.
        While frm.lblS2VddnbI.Text <> "50.0 %" And Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.Equal("1.000 V", frm.lblS2VddV.Text)
        Assert.Equal("25.0 %", frm.lblS2VddI.Text)
        Assert.Equal("1.400 V", frm.lblS2VddnbV.Text)
        Assert.Equal("50.0 %", frm.lblS2VddnbI.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Svi3LoopFieldWriteReadsBack()
        Connect("svidbl1")
        ' The loop page reads the selected device and loop from these globals. One device at I2C
        ' address 0x18 is installed and selected before the page is built.
        GlobalVariables.Device.Clear()
        Dim device As New DeviceClass("XDPE162C5")
        device.i2cAddress = &H18
        device.i2cOK = 2
        GlobalVariables.Device.Add(device)
        GlobalVariables.TotalDevice = 1
        GlobalVariables.SelectedDeviceIndex = 0
        GlobalVariables.SelectedLoopIndex = 2

        Dim host As New Form
        Dim loopPage As New SVI3LoopXUC
        host.Controls.Add(loopPage)
        host.Show()
        loopPage.PopulateSvi3RegisterListView()
        Dim list As ListView = loopPage.PanelSvi3ListView.Controls.OfType(Of ListView).First
        ' Picks the first register row whose access column reads "R/W", so that both the write and
        ' the read-back are allowed.
        Dim item As ListViewItem = list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = "R/W")
        item.Selected = True
        ' ListView has no PerformClick. Invoking the protected OnClick through reflection raises
        ' Click as a mouse click would, which loads the selected register into the access control.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})

        Dim access As SVI3RegisterAccessUC = loopPage.ucSvi3RegAccess
        Dim value As Decimal = 1
        access.nudRegValueSvi3Page.Value = value
        access.btnWriteToRegSvi3Page.PerformClick()

        ' Clears the device's cached buffer, so the value read next must come back from the
        ' adapter rather than from the cache.
        For i As Integer = 0 To device.Buffer.Length - 1
            device.Buffer(i) = "00"
        Next
        ' Setting the box to its Minimum before reading means the assertion cannot pass on the
        ' value left over from the write.
        access.nudRegValueSvi3Page.Value = access.nudRegValueSvi3Page.Minimum
        access.btnReadFromRegSvi3Page.PerformClick()
        Assert.Equal(value, access.nudRegValueSvi3Page.Value)
        host.Close()
    End Sub

    <Fact>
    Public Sub AvsEmulatorReadsBackWhatItWrote()
        Dim adapter As EmulatedAdapter = Connect("svidbl1")
        Dim frm As New AVSEmulator
        frm.Show()
        frm.cboAvsCmd.SelectedIndex = 0            ' Write and Commit
        frm.nudSelect.Value = 1
        frm.txtData.Text = "1234"
        frm.btnSend.PerformClick()
        ' 01 00 0 0000 0001 0001001000110100 + CRC-3
        Assert.Equal(frm.txtTxFrame.Text, Hex(BitConverter.ToUInt32(adapter.AvsFrames, 0)).PadLeft(8, "0"c))
        Assert.Equal("00", frm.lblAck.Text)

        frm.cboAvsCmd.SelectedIndex = 2            ' Read
        frm.txtData.Text = "0000"
        frm.btnSend.PerformClick()
        ' Reading rail 1 returns the 0x1234 just written with Write and Commit, not the INI's
        ' starting value for that register.
        Assert.Equal("0x1234", frm.lblRxData.Text)
        Assert.Equal("Good", frm.lblRxCrc.Text)

        frm.nudSelect.Value = 2                    ' no such rail
        frm.btnSend.PerformClick()
        ' Only rail 1 is defined in the INI, so selecting rail 2 makes the form show ack 11.
        Assert.Equal("11", frm.lblAck.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MfEmulatorScanListsTheRegulatorsAndGetRegReadsTheRegisterSet()
        Connect("svidbl1")
        Dim frm As New SvidMFEmulator
        frm.Show()
        frm.btnScanSvidBus.PerformClick()
        ' The scan lists the three SVID addresses from the INI in ascending order, each followed
        ' by CR LF.
        Assert.Equal("0x3" & vbCrLf & "0x5" & vbCrLf & "0xA" & vbCrLf, frm.txtScanSvidBus.Text)

        ' SetRegADR 21h, SetRegDAT 5Ah, then GetReg 21h
        frm.nudStQkAddress.Value = 5
        frm.nudStQkCmd.Value = 5
        frm.txtStQkData.Text = "21"
        frm.btnStSetCmd.PerformClick()
        frm.nudStQkCmd.Value = 6
        frm.txtStQkData.Text = "5A"
        frm.btnStSetCmd.PerformClick()
        frm.txtStQkReg.Text = "21"
        frm.btnStGetReg.PerformClick()
        ' GetReg 21h returns the 5Ah written through SetRegADR and SetRegDAT, so the quick
        ' commands reach the same register map.
        Assert.Equal("5A", frm.txtStQkRxData.Text)
        frm.txtStQkReg.Text = "00"
        frm.btnStGetReg.PerformClick()
        ' Register 0 still reads the INI's 0x12, so the write above touched only register 21h.
        Assert.Equal("12", frm.txtStQkRxData.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RegisterToolWritesAnSvidRegisterInSixFrames()
        Dim adapter As EmulatedAdapter = Connect("svidbl1")
        Dim frm As New SvidRegMapControls
        frm.Show()
        frm.txtByteAddress.Text = "12"
        frm.txtByteData.Text = "5A"
        frm.btnSvidWrite.PerformClick()

        ' Frames 1, 3 and 5 carry the register address high byte, low byte, then the data.
        Dim data = Function(frame As Integer) ((adapter.FpgaFrames(frame * 9 + 1) And &HF) << 4) Or (adapter.FpgaFrames(frame * 9) >> 4)
        Assert.Equal({&H0, &H12, &H5A}, {data(1), data(3), data(5)})
        Assert.Equal(5, CInt(adapter.FpgaRegisters(&HE)))
        Assert.Equal(1, CInt(adapter.FpgaRegisters(&HA)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RegisterToolReadsAndWritesTheRegulatorsRegisterMap()
        Connect("svidbl1")
        GlobalVariables.Device.Clear()
        GlobalVariables.Device.Add(New DeviceClass("XDPE162C5"))
        GlobalVariables.TotalDevice = 1
        GlobalVariables.SelectedDeviceIndex = 0
        Dim frm As New SvidRegMapControls
        frm.Show()
        Dim readWrite = Sub(svidAddress As Integer, register As String, before As String)
                            frm.nudSvidAddress.Value = svidAddress
                            frm.txtByteAddress.Text = register
                            frm.btnSvidRead.PerformClick()
                            Assert.Equal(before, frm.txtByteData.Text)
                            frm.txtByteData.Text = "3C"
                            frm.btnSvidWrite.PerformClick()
                            frm.txtByteData.Text = "00"
                            frm.btnSvidRead.PerformClick()
                            Assert.Equal("3C", frm.txtByteData.Text)
                            ' The device buffer is indexed by the register parsed as hex. "0123"
                            ' updates entry 291 and "0042" updates entry 66, so a write also
                            ' updates the program's cached copy.
                            Assert.Equal("3C", GlobalVariables.Device(0).Buffer(Convert.ToInt32(register, 16)))
                        End Sub
        ' Acadia (as the form opens): the 16-bit port of the regulator at 5; Comanche: the 8-bit one at 3
        readWrite(5, "0123", "A5")
        ' Index 0 switches the family to the 8-bit port, used for the regulator at address 3.
        frm.cboDeviceFamily.SelectedIndex = 0
        readWrite(3, "0042", "66")
        frm.Close()
    End Sub

    <Fact>
    Public Sub MfEmulatorGetRegTakesAOneDigitRegister()
        Connect("svidbl1")
        Dim frm As New SvidMFEmulator
        frm.Show()
        frm.nudStQkAddress.Value = 5
        ' A single hex digit must be taken as register 0 and return the same 12 as "00" does.
        frm.txtStQkReg.Text = "0"
        frm.btnStGetReg.PerformClick()
        Assert.Equal("12", frm.txtStQkRxData.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MfEmulatorLetsGoOfAFileItCouldNotLoad()
        Dim file As String = Path.Combine(Path.GetTempPath(), "svidtests_short.csv")
        ' A single row with only three fields, which the loader cannot turn into a frame.
        IO.File.WriteAllText(file, "1,2,3" & vbCrLf)
        Dim frm As New SvidMFEmulator
        frm.Show()
        ' Every 50 ms, closes any message box the failed load raises, so the load call does not
        ' stay blocked on it.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.GetType().Name = "MessageBoxForm" Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            AnswerFileDialog(file)
            frm.btnStLoad.PerformClick()
            ' Opening with FileShare.None throws if the form still holds the file open after the
            ' failed load. Reaching End Using is the test's pass condition.
            Using IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Finally
            ' Runs even when the check above throws, so the timer stops closing boxes and the form
            ' does not outlive the test.
            closer.Dispose()
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterToolRunTestCanBeClickedAgain()
        Dim frm As New SvidRegMapControls
        frm.Show()
        frm.txtDeviceAddress.Text = "4A"
        ' Runs without Connect, so the test relies on whatever connection state earlier tests left
        ' behind.
        frm.btnRunTest.PerformClick()
        ' After the run, the button must be enabled again so the test can be started a second
        ' time.
        Assert.True(frm.btnRunTest.Enabled)
        frm.Close()
    End Sub

End Class
