''' <summary>
''' Builds recommended register settings for a power device from design inputs and writes them to
''' the device on request. Numeric inputs and the redundancy dropdown feed RefreshData, which copies
''' control values into fields and converts units. CalculateRecommendedValues then derives six
''' register codes and shows them through GenerateRecommendedList. RecRegList and RecRegValueList
''' are index-aligned, so the display and SaveSettingsToRegisterBuffer walk both arrays together.
''' Apply and Save stage the values into the selected device's register buffer before trying an I2C
''' write, and only Save closes the form.
''' </summary>
Public Class BrotherDeviceSettings
    ''' <summary>
    ''' The order of this array fixes which slot of RecRegValueList holds each register's value.
    ''' </summary>
    Dim RecRegList() As stRegisterList = {BrotherRegisterList.Brother.RSENSE_MOHMS, _
                                          BrotherRegisterList.Brother.IIN_OC_THRESH, _
                                          BrotherRegisterList.Brother.VOUT_OV_THRESH, _
                                          BrotherRegisterList.Brother.ORFET_THRESH_SEL, _
                                          BrotherRegisterList.Brother.ORFET_THRESH_HYST, _
                                          BrotherRegisterList.Brother.VDRV_RAMP_TIMEOUT}
    ''' <summary>
    ''' Six slots, indexes 0 to 5, one per RecRegList entry; the calculation replaces the whole
    ''' array each run.
    ''' </summary>
    Dim RecRegValueList(5) As Integer

    Dim vinMin As Single
    Dim vinNom As Single
    Dim efficiency As Single
    Dim voutMax As Single
    Dim ioutMax As Single
    Dim phaseNum As Integer
    Dim redundancy As Integer
    Dim rsense As Single
    Dim voutOVMargin As Single
    Dim oringFETRdson As Single
    Dim cgate As Single
    Dim ciss As Single
    Dim crss As Single
    Dim iinOCMargin As Single
    ''' <summary>
    ''' Stays False until Load, so ValueChanged events raised before then only refresh fields and
    ''' skip the calculation.
    ''' </summary>
    Dim formLoaded As Boolean = False

    Private Sub SaddlebackRedundantSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        formLoaded = True
        RefreshData()
        CalculateRecommendedValues()
    End Sub

    Private Sub ValueChanged(sender As Object, e As EventArgs) Handles _
        nudVinMin.ValueChanged, _
        nudVinNom.ValueChanged, _
        nudEfficiency.ValueChanged, _
        nudVoutMax.ValueChanged, _
        nudIoutMax.ValueChanged, _
        nudPhaseNum.ValueChanged, _
        nudRsense.ValueChanged, _
        nudVoutOVMargin.ValueChanged, _
        nudOringFETRdson.ValueChanged, _
        nudIinOCMargin.ValueChanged, _
        cboRedundancy.SelectedIndexChanged

        RefreshData()
        ' Calculate values when everything is loaded
        If formLoaded = True Then CalculateRecommendedValues()
    End Sub

    Private Sub RefreshData()
        vinMin = nudVinMin.Value
        vinNom = nudVinNom.Value
        ' Percent becomes a fraction and milliohms become ohms, e.g. 95 gives 0.95 and 2 gives
        ' 0.002.
        efficiency = nudEfficiency.Value / 100
        voutMax = nudVoutMax.Value
        ioutMax = nudIoutMax.Value
        phaseNum = nudPhaseNum.Value
        ' SelectedItem is converted implicitly to Integer, so the dropdown items must be numeric.
        redundancy = cboRedundancy.SelectedItem
        rsense = nudRsense.Value / 1000
        iinOCMargin = nudIinOCMargin.Value
        oringFETRdson = nudOringFETRdson.Value / 1000
        voutOVMargin = nudVoutOVMargin.Value
    End Sub

    Private Sub CalculateRecommendedValues()
        ' Recommended Values

        ' Effective Phase Number
        Dim phase As Integer

        For i = 0 To 1
            ' Effective phase count is installed phases minus redundant ones, e.g. 4 with
            ' redundancy 1 gives 3.
            phase = phaseNum - redundancy
        Next

        ' Variables
        Dim icellmax As Single
        Dim vrefOvp As Single
        Dim delvrefOvp As Single
        Dim delvrefOvpTrim As Integer
        Dim iccacthr As Single
        Dim iccacthrTrim As Integer
        Dim iccMin As Single
        Dim dsdrvacqrThr As Single
        Dim dsdrvacqrThrTrim As Integer
        Dim dsdrvrlsThr As Single
        Dim vdrvramptimeoutTrim As Integer
        Dim idrvstpcmd As Single

        ' Calculate maximum input current
        icellmax = (voutMax * ioutMax + voutMax * ioutMax) / (vinMin * efficiency)

        ' Calculate minimum current per phase per power supply (unit)
        iccMin = icellmax / phase

        ' Calculate current-limit ramp threshold: Imax for 100% duty cycle.
        iccacthr = iccMin * iinOCMargin

        ' Calculate iccacthr trim
        iccacthrTrim = (iccacthr * rsense) \ 1 + 1

        ' The trim is iccacthr*rsense rounded to a whole number, since \ converts Single operands
        ' to Long, plus one, capped at 15. Example: 12 V, 50 A, 48 V, 0.95 gives 1200/45.6 ≈ 26.3
        ' A; over 3 phases that is ≈ 8.77 A; times a margin of 1.2 it is ≈ 10.5 A; times 0.002 Ω
        ' it is ≈ 0.021, giving trim 1.
        If iccacthrTrim > 15 Then                                                        ' %%% MAX VALUE %%%
            iccacthrTrim = 15
        End If

        ' Calculate VrefOV
        vrefOvp = voutOVMargin * voutMax

        ' Calculate vrefOvtrim offset
        If voutMax > 2.5 Then
            ' Above 2.5 V the overvoltage offset is halved, e.g. 12 V with margin 1.1 gives (13.2
            ' - 12)/2 = 0.6 V.
            delvrefOvp = (vrefOvp - voutMax) / 2
        Else
            delvrefOvp = vrefOvp - voutMax
        End If

        ' Calculate vrefOvptrim
        If delvrefOvp < 0.1 Then                               ' offset 100mV
            ' Offsets under 0.1 V give code 0 and offsets over 0.63 V give 63; otherwise the code
            ' is the offset in 10 mV steps, e.g. 0.6 V gives 60.
            delvrefOvpTrim = 0                                 ' Hard coded value
        ElseIf delvrefOvp > 0.63 Then
            delvrefOvpTrim = 63                                ' %%% MAX VALUE %%%
        Else
            delvrefOvpTrim = delvrefOvp / 0.01                 ' Step of 10mV per trim, Offset=10mV(lowest step)
        End If

        ' Calculate reverse current threshold
        dsdrvacqrThr = 0.1 * ioutMax / phase

        ' Calculate ORFETDsDrvAcRThr trim
        If (dsdrvacqrThr * oringFETRdson / 0.00025) \ 1 + 1 > 63 Then              ' %%% MAX VALUE %%%
            ' Same formula as the Else branch, which uses the uncapped value. Example: 0.1*50/3 ≈
            ' 1.67 A times 0.001 Ω over 0.00025 is ≈ 6.7, which rounds to 7, plus one gives 8.
            dsdrvacqrThrTrim = 63
        Else
            dsdrvacqrThrTrim = (dsdrvacqrThr * oringFETRdson / 0.00025) \ 1 + 1
        End If

        dsdrvrlsThr = -dsdrvacqrThrTrim * 0.25 / oringFETRdson

        ' Calculate Driver Ramp timer
        idrvstpcmd = dsdrvacqrThr * 2
        ' Rdson in milliohms times twice the reverse threshold, rounded, plus one. Example: 1 *
        ' 3.33 ≈ 3.33, which rounds to 3, giving 4.
        vdrvramptimeoutTrim = (oringFETRdson * 1000 * idrvstpcmd) \ 1 + 1     ' Min: 1us, 1us per trim LSB, no offset

        ' In RecRegList order; rsense is held in ohms and the field is in mohms. No value is
        ' calculated for the hysteresis, so it keeps the device's.
        RecRegValueList = {CInt(rsense * 1000), iccacthrTrim, delvrefOvpTrim, dsdrvacqrThrTrim,
                           GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.ORFET_THRESH_HYST), vdrvramptimeoutTrim}
        ' Refreshes the list view with the values just computed.
        GenerateRecommendedList()
    End Sub

    Private Sub GenerateRecommendedList()
        lvwRecRegValues.Items.Clear()
        ' Column widths are reset on every refresh.
        lvwRecRegValues.Columns.Item(0).Width = 230
        lvwRecRegValues.Columns.Item(1).Width = 113
        lvwRecRegValues.Columns.Item(2).Width = 132
        lvwRecRegValues.Columns.Item(3).Width = 146

        Dim item As ListViewItem
        For i = 0 To RecRegList.Length - 1
            item = lvwRecRegValues.Items.Add(RecRegList(i).Name)
            ' Address as 4-digit hex, then the bit range with Offset counted from bit 15, e.g.
            ' Offset 4 and Length 6 give [11:6].
            item.SubItems.Add("0x" & Hex(RecRegList(i).Address).PadLeft(4, "0") & " [" & (15 - RecRegList(i).Offset).ToString & ":" & (16 - RecRegList(i).Offset - RecRegList(i).Length).ToString & "]")
            item.SubItems.Add(RecRegValueList(i))
            ' Adds the decoded text for the raw value, passing Nothing as the last argument.
            item.SubItems.Add(DecodeRegisterValue("Brother", RecRegList(i).Name, RecRegValueList(i), Nothing))
        Next i
    End Sub

    Private Sub SaveSettingsToRegisterBuffer()
        ' Save all values to registers
        For i = 0 To RecRegList.Count - 1
            ' Stages each value into the selected device's register buffer; the hysteresis entry
            ' writes back the value read from that buffer.
            UpdateWordRegisterValue(SelectedDeviceIndex, RecRegList(i), RecRegValueList(i))
        Next
    End Sub

    Private Sub WriteToDevice()
        Dim tempResult As Integer
        ' An orange status background skips the write and leaves the status untouched.
        If Not tssMessage.BackColor = Color.Orange Then
            If (Device(SelectedDeviceIndex).i2cOK Or ForceI2cPMBusOk) And OnlineMode Then
                ' A result of 0 means success, -1 points to USB, and any other value points to the
                ' device link.
                tempResult = i2cWriteBrotherDevice()
                Select Case tempResult
                    Case 0
                        tssMessage.Text = "Ready"
                        tssMessage.ForeColor = Color.Black
                    Case -1
                        tssMessage.Text = "Check USB cable connections"
                        tssMessage.ForeColor = Color.Red
                    Case Else
                        tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        tssMessage.ForeColor = Color.Red
                End Select
            Else
                ' When the device is not I2C-OK (and not forced) or the tool is offline,
                ' tempResult is still 0, so the Case Else message shows.
                Select Case tempResult
                    Case -1
                        tssMessage.Text = "Check USB cable connections"
                        tssMessage.ForeColor = Color.Red
                    Case Else
                        tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        tssMessage.ForeColor = Color.Red
                End Select
            End If
            ' Resets the background after every attempt.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveSettingsToRegisterBuffer()
        WriteToDevice()
        ' Closes whatever the write outcome was.
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        SaveSettingsToRegisterBuffer()
        ' Same as Save but keeps the form open.
        WriteToDevice()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
