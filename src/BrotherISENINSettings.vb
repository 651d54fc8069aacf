''' <summary>
''' Form that recommends values for the three ISENIN register fields (deglitch, high threshold, low
''' threshold) from the converter parameters entered on it, shows them in a list view, and on Apply
''' or Save stores them in the selected device's register buffer and writes the device. Input
''' changes copy the controls into the fields below, then recompute once Load has run.
''' CalculateRecommendedValues fills RecRegValueList, whose index i always belongs to RecRegList(i),
''' and GenerateRecommendedList and SaveSettingsToRegisterBuffer read both arrays in that same
''' order.
''' </summary>
Public Class BrotherISENINSettings
    Private RecRegList() As stRegisterList = {Brother.ISENIN_DEGLITCH, Brother.ISENIN_H_THRESH, Brother.ISENIN_L_THRESH}
    ''' <summary>
    ''' Three elements (upper bound 2): 0 deglitch, 1 high threshold, 2 low threshold.
    ''' </summary>
    Private RecRegValueList(2) As Integer

    Dim vinMin As Single
    Dim vinNom As Single
    Dim efficiency As Single
    Dim voutMax As Single
    Dim ioutMax As Single
    Dim phaseNum As Integer
    Dim redundancy As Integer
    Dim Fsw As Integer
    Dim iPhaseHighMargin As Single
    Dim outputInductance As Single

    Dim formLoaded As Boolean = False

    Private Sub BrotherISENIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        formLoaded = True
        RefreshData()
        CalculateRecommendedValues()
    End Sub

    Private Sub ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudEfficiency.ValueChanged, nudIoutMax.ValueChanged, _
            nudPhaseNum.ValueChanged, nudVinMax.ValueChanged, nudVinMin.ValueChanged, nudVoutMax.ValueChanged, cboRedundancy.SelectedIndexChanged

        ' Fields update on every change, but recalculation waits until Load has set formLoaded.
        RefreshData()
        If formLoaded Then
            CalculateRecommendedValues()
        End If
    End Sub

    Private Sub RefreshData()
        vinMin = Convert.ToSingle(nudVinMin.Value)
        ' Read from the maximum-input control and used as the highest input voltage in the ripple
        ' and on-time estimates.
        vinNom = Convert.ToSingle(nudVinMax.Value)
        ' A fraction, e.g. 85 gives 0.85.
        efficiency = Convert.ToSingle(nudEfficiency.Value / 100)
        voutMax = Convert.ToSingle(nudVoutMax.Value)
        ioutMax = Convert.ToSingle(nudIoutMax.Value)
        phaseNum = Convert.ToInt32(nudPhaseNum.Value)
        redundancy = cboRedundancy.SelectedItem
        vinMin = Convert.ToSingle(nudVinMin.Value)
        ' Control value times 1000, e.g. 500 gives 500000.
        Fsw = Convert.ToInt32(nudFsw.Value * 1000)
        ' Control value times 1e-9, e.g. 150 gives 1.5e-7.
        outputInductance = CSng(nudOutputInductance.Value * 10 ^ -9)
        iPhaseHighMargin = Convert.ToSingle(nudIPhaseHighMargin.Value)
    End Sub

    Private Sub CalculateRecommendedValues()
        ' Effective phase number
        Dim phase As Integer = phaseNum - redundancy
        ' Keeps the division below valid when redundancy equals or exceeds phaseNum.
        If phase < 1 Then phase = 1
        ' Leaves the previous recommendations displayed rather than dividing by zero.
        If vinNom <= 0 Or outputInductance <= 0 Or Fsw <= 0 Then Exit Sub

        ' Inductor ripple at the highest input voltage: (Vin - Vout) * D / (L * Fsw), D = Vout / Vin.
        Dim duty As Single = voutMax / vinNom
        ' Example: vinNom 12, voutMax 1.2, 150 nH, 500 kHz gives duty 0.1 and ripple 1.08 / 0.075
        ' = 14.4.
        Dim ripple As Single = (vinNom - voutMax) * duty / (outputInductance * Fsw)

        ' High threshold: peak phase current with margin, 5 mV/A, 25 mV base and 25 mV steps.
        Dim iPhaseHigh As Single = (ioutMax / phase + ripple / 2) * iPhaseHighMargin
        ' Example: ioutMax 100, 4 phases, margin 1.2 gives (25 + 7.2) * 1.2 = 38.64, (193.2 - 25)
        ' / 25 = 6.73, rounded to 7; results are clamped to 0..15.
        RecRegValueList(1) = CInt(Math.Max(0, Math.Min(15, (iPhaseHigh * 5 - 25) / 25)))

        ' Low threshold: negative ripple peak at no load with margin, -25 mV base and -5 mV steps.
        Dim iPhaseLow As Single = ripple / 2 * iPhaseHighMargin
        ' Same example: 7.2 * 1.2 = 8.64, (43.2 - 25) / 5 = 3.64, rounded to 4.
        RecRegValueList(2) = CInt(Math.Max(0, Math.Min(15, (iPhaseLow * 5 - 25) / 5)))

        ' Deglitch: the longest setting shorter than the on-time D / Fsw.
        Dim deglitchNs() As Integer = {0, 100, 200, 400, 800, 1000, 1200, 1400}
        ' Same example: 0.1 / 500000 * 1e9 = 200 ns, so only 0 and 100 qualify and index 1 is
        ' chosen; the comparison is strict.
        Dim onTimeNs As Single = duty / Fsw * 10 ^ 9
        RecRegValueList(0) = 0
        For i As Integer = 0 To deglitchNs.Length - 1
            ' The table ascends, so the last match is the longest setting.
            If deglitchNs(i) < onTimeNs Then RecRegValueList(0) = i
        Next

        GenerateRecommendedList()
    End Sub

    Private Sub GenerateRecommendedList()
        Dim item As ListViewItem

        lvwRecRegValues.Items.Clear()
        lvwRecRegValues.Columns(0).Width = 230
        lvwRecRegValues.Columns(1).Width = 113
        lvwRecRegValues.Columns(2).Width = 132
        lvwRecRegValues.Columns(3).Width = 146

        For i = 0 To RecRegList.Length - 1
            item = lvwRecRegValues.Items.Add(RecRegList(i).Name)
            ' Bit range is [15 - Offset : 16 - Offset - Length], e.g. Offset 0, Length 4 gives
            ' [15:12]; the address is padded to four hex digits.
            item.SubItems.Add("0x" + Hex(RecRegList(i).Address).PadLeft(4, "0") + " [" + (15 - RecRegList(i).Offset).ToString + ":" + (16 - RecRegList(i).Offset - RecRegList(i).Length).ToString + "]")
            item.SubItems.Add(RecRegValueList(i))
            item.SubItems.Add(DecodeRegisterValue("Brother", RecRegList(i).Name, RecRegValueList(i), Nothing))
        Next
    End Sub

    Private Sub SaveSettingsToRegisterBuffer()
        Dim i As Integer

        For i = 0 To RecRegList.Count - 1
            ' Values only reach the device through the later write.
            UpdateWordRegisterValue(SelectedDeviceIndex, RecRegList(i), RecRegValueList(i))
        Next
    End Sub

    Private Sub WriteToDevice()
        Dim result As Integer

        ' An orange status background skips the write; the end of this method resets it to white.
        If tssMessage.BackColor = Color.Orange Then
            Exit Sub
        End If

        ' Writes only when the device link is good (or forced) and the tool is online; otherwise
        ' an error message is shown and nothing is sent.
        If (Device(SelectedDeviceIndex).i2cOK Or ForceI2cPMBusOk) And OnlineMode Then
            result = i2cWriteBrotherDevice()
            Select Case result
                Case I2cFunctionResult.OK
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                Case I2cFunctionResult.UsbError
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red

                Case Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select

        Else
            Select Case result
                Case I2cFunctionResult.UsbError
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red

                Case Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select
        End If
        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveSettingsToRegisterBuffer()
        WriteToDevice()
        ' Save closes after writing, while Apply keeps the form open; Cancel closes without
        ' touching the buffer.
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettingsToRegisterBuffer()
        WriteToDevice()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
