Imports System.IO
Imports Xunit

''' <summary>
''' Brother (IR35220 at 0x10) and Manhattan (IR38064 at 0x11) screens as their device controls open
''' them, against the adapter stand-in (stubs/adapter.ini).
''' </summary>
Public Class BrotherManhattanTests

    Private Shared Function Chip(address As Integer) As EmulatedChip
        Return EmulatedAdapter.Current.ChipAt(address)
    End Function

    Private Const Chips As String = "[adapter]" & vbLf & "serial = usb4bl1" & vbLf & "part = 3" & vbLf &
        "[chip]" & vbLf & "i2c = 0x10" & vbLf & "product_id = 'k'" & vbLf & "registers = 256" & vbLf &
        "[chip]" & vbLf & "i2c = 0x11" & vbLf & "pmbus = 0x51" & vbLf & "product_id = '4'" & vbLf & "registers = 256" & vbLf

    ''' <summary>Connects the stand-in adapter and makes partNumber the only, selected device.</summary>
    Private Shared Sub Connect(partNumber As String, address As Byte)
        Dim file = Path.Combine(Path.GetTempPath(), "brotherman-" & Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllText(file, Chips)
        Environment.SetEnvironmentVariable("BELBETIA_ADAPTER", file)
        UsbCommandModule.InitializeUsbTimer()
        WaitFor(Function() UsbOk)
        OnlineMode = True
        Device.Clear()
        Device.Add(New DeviceClass(partNumber) With {.i2cAddress = address, .i2cOK = 2})
        TotalDevice = 1
        SelectedDeviceIndex = 0
        Xscale = 1 : Yscale = 1   ' as MainForm sets them for a 96-dpi screen
    End Sub

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>The tab control the device control puts on tabName.</summary>
    Private Shared Function TabControlOf(Of T As Control)(deviceControl As Control, tabName As String) As T
        Dim tabs As TabControl = deviceControl.Controls.OfType(Of TabControl).First
        Return tabs.TabPages(tabName).Controls.OfType(Of T).First
    End Function

    ''' <summary>Shows control on a form, as MainForm shows it in its device panel.</summary>
    Private Shared Function Shown(Of T As Control)(control As T) As T
        Dim host As New Form With {.Size = New Size(760, 640)}
        host.Controls.Add(control)
        host.Show()
        Application.DoEvents()
        Return control
    End Function

    Private Shared Sub ApplyField(map As RegisterMapGridUC, field As String, value As Integer)
        map.chkExpandAll.Checked = True
        map.trvRegMap.SelectedNode = map.trvRegMap.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Name = field)
        map.txtFieldValue.Text = value.ToString
        map.btnApplyField.PerformClick()
    End Sub

    <Fact>
    Public Sub ManhattanRegisterMapWritesAFieldThatReadsBack()
        Connect("IR38064", &H11)
        Dim map = Shown(New ManhattanRegisterMapUC())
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
        ManhattanRegisterMapUC.SaveManhattanRegisterMap(0, New SaveFileDialog With {.FileName = file})
        Device(0).Buffer(&H49) = "00"
        Dim regs() As String = ManhattanRegisterMapUC.LoadManhattanRegisterMap(0, New OpenFileDialog With {.FileName = file})
        Assert.Equal("7B", regs(&H49))
    End Sub

    <Fact>
    Public Sub BrotherRegisterMapWritesAWordFieldThatReadsBack()
        Connect("IR35220", &H10)
        Dim map = Shown(New BrotherRegisterMapUC())
        ApplyField(map, "isenin_deglitch", 5)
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
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.OfType(Of BrotherRegMapPassword).ToList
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
        Assert.Equal("12", regs(BrotherRegisterList.Brother.USER_PASSWORD.Address + 1))
    End Sub

    <Fact>
    Public Sub BrotherDecoderShowsTheFieldText()
        Connect("IR35220", &H10)
        UpdateWordRegisterValue(0, BrotherRegisterList.Brother.ISENIN_DEGLITCH, 3)
        Using decoder As New BrotherRegMapDecoder
            decoder.Show()
            Application.DoEvents()
            Dim item = decoder.lvwCommonRegDecode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ISENIN Deglitch")
            Assert.Equal("400 ns", item.SubItems(2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrotherOffsetAdjustmentShowsTheTrimsItSaves()
        Connect("IR35220", &H10)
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
        Assert.Equal(2, GetWordRegisterValue(0, BrotherRegisterList.Brother.RSENSE_MOHMS))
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

End Class
