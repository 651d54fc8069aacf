' Checks one device's stored register values against expected settings, lists each mismatch with a
' proposed value, and lets the user apply chosen proposals. A check click first turns the entered
' output voltage and switching frequency into byte codes, kept in the USER_ fields. CheckIR3806x
' then tests registers one by one through CheckRegisterValue and CheckRegisterRange, which append
' an entry to the shared ManhattanCheckerList and raise TotalCheckerList for each failure. The
' list view is rebuilt from that shared list, with each row numbered from 1 so the apply buttons
' can map a row back to its entry. Clicking a row toggles an X marker; the apply buttons store the
' proposed values and, when the device's i2cOK field is 2, push one block write and report its
' result in the status strip.
Imports System.Drawing.Color
Imports BelbeTia.GlobalVariables

''' <summary>
''' Holds the user-entered targets between the check click and the register comparison, and keeps
''' per-column width ratios so the result list can be resized proportionally.
''' </summary>
Public Class ManhattanChecker

    Private Mode As String

    ''' <summary>
    ''' Output voltage in volts, read from nudVout on each check. Every voltage-derived limit in
    ''' CheckIR3806x scales this value, so it must be set before that method runs.
    ''' </summary>
    Private USER_VOUT_VAL As Single
    ''' <summary>
    ''' High and low bytes of the voltage code in 1/256 V steps, set by btnCheck_Click. For 1.2 V
    ''' the code is 307, giving high 1 and low 51 (0x33); CheckIR3806x expects exactly these in
    ''' VOUT_HIGH and VOUT_LOW.
    ''' </summary>
    Private USER_VOUT_HIGH As Integer
    Private USER_VOUT_LOW As Integer
    ''' <summary>
    ''' Byte pair for the switching-frequency entry as encoded by btnCheck_Click; CheckIR3806x
    ''' expects them in FREQUENCY_SWITCH_HIGH and FREQUENCY_SWITCH_LOW. Until a check runs they hold
    ''' 0, and after one they keep the last encoding.
    ''' </summary>
    Private USER_FSW_HIGH As Integer
    Private USER_FSW_LOW As Integer


    ''' <summary>
    ''' Runs one full check. It resets the shared result count, encodes the frequency and voltage
    ''' into the byte fields, lets CheckIR3806x fill ManhattanCheckerList, and then rebuilds the
    ''' list view from scratch. The encoding has to come first, because CheckIR3806x reads those
    ''' fields directly rather than taking parameters.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        Dim i As Integer

        ' Resetting the count makes new results overwrite the shared list from slot 0. Older
        ' entries past the new count stay in memory, but they are never shown because both display
        ' loops stop at TotalCheckerList.
        TotalCheckerList = 0
        ' The selected combo item is converted to a whole number, which drives the choice of
        ' encoding below.
        Dim userFsw = CInt(cboFsw.SelectedItem)
        ' Entries above 1023 do not fit the plain split, so they are halved and 8 is added to the
        ' high byte as a marker. For 1200 the high byte is 8 + 1200 \ 512 = 10 (0x0A) and the low
        ' byte is 600 Mod 256 = 88 (0x58); in other words the halved 600 (0x258) with 8 added
        ' above.
        If userFsw > 1023 Then
            USER_FSW_HIGH = CByte(8 + userFsw \ 512)
            ' Here / is floating division, so an odd entry leaves a .5 that CByte rounds half to
            ' even. For 1201 the result is 600.5 Mod 256 = 88.5, which becomes 88; for 1203 it is
            ' 89.5, which becomes 90.
            USER_FSW_LOW = CByte((userFsw / 2) Mod 256)
        Else
            ' Up to 1023 the value is split straight into bytes. For 607 this gives high 2 and low
            ' 95 (0x5F), the same pair the fixed per-part tables below expect. The high byte here
            ' is at most 1023 \ 256 = 3.
            USER_FSW_HIGH = CByte(userFsw \ 256)
            USER_FSW_LOW = CByte(userFsw Mod 256)
        End If

        ' nudVout holds a Decimal, which is narrowed to Single here; all later voltage scaling
        ' starts from this Single.
        USER_VOUT_VAL = nudVout.Value
        Dim exponent As Integer = -8
        ' Dividing by 2^-8 multiplies by 256, so the code counts 1/256 V steps, and CInt rounds
        ' halves to even. For 1.2 V the product is 307.2, which becomes 307.
        Dim userVout = CInt(USER_VOUT_VAL / (2 ^ exponent)) 'This forced compatibility with library -8 exponent.

        ' Splits the code into two bytes: 307 gives 307 \ 256 = 1 and 307 Mod 256 = 51. CByte
        ' raises an overflow for any byte above 255, so a voltage of 256 V or more would fail on
        ' the high byte.
        USER_VOUT_HIGH = CByte(userVout \ 256)
        USER_VOUT_LOW = CByte(userVout Mod 256)

        ' Fills ManhattanCheckerList and TotalCheckerList with one entry per failed rule. It also
        ' writes a few registers directly, without adding rows.
        CheckIR3806x()

        ' Two colors for alternating row banding.
        Dim arrColorBand As Color() = {White, LightGray}
        Dim lvwLine, subItem1, subItem2 As String

        ' Clearing first keeps Items(i) aligned with ManhattanCheckerList(i) in the loop below,
        ' because each new row is appended at index i and then addressed by that index.
        lvwChecker.Items.Clear()
        For i = 0 To TotalCheckerList - 1
            ' The row text is the 1-based entry number. btnFixX_Click and btnFixAll_Click subtract
            ' 1 from it to find the list entry, so this text must stay a plain number.
            lvwLine = lvwChecker.Items.Add((i + 1).ToString).Text
            ' The register name comes from the descriptor stored in the entry by the check method.
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).Register.Name)
            subItem1 = Hex(ManhattanCheckerList(i).Register.Address)
            ' In the bit-range label, Offset counts from the most significant bit. Offset 0 with
            ' Length 8 gives [7:0]; Offset 2 with Length 3 gives [5:3].
            subItem2 = (7 - ManhattanCheckerList(i).Register.Offset).ToString
            ' The address is written as unpadded hex after an x, so a full byte at address 0x21
            ' shows as x21[7:0] and one at address 5 as x5[7:0].
            lvwChecker.Items(i).SubItems.Add("x" & subItem1 & "[" & subItem2 & ":" & (8 - ManhattanCheckerList(i).Register.Offset - ManhattanCheckerList(i).Register.Length).ToString & "]")
            ' Current and proposed values are the padded hex strings built by the check methods.
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).ValueHex.ToString)
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).NewValueHex.ToString)
            ' This is the reason text passed to the check call that produced the entry.
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).Explained)
            ' Column 6 holds the marker that the apply buttons read. The check methods in this
            ' form set Warning to an empty string, so every new row starts unmarked.
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).Warning)
            ' Row i is white when i is even and light gray when it is odd, so the first row (i =
            ' 0) is white, the second gray, and so on.
            lvwChecker.Items.Item(i).SubItems.Item(0).BackColor = arrColorBand(i Mod 2)
        Next

        ' The note label appears once a check has produced the list.
        lblNote.Visible = True

    End Sub

    ''' <summary>
    ''' Compares the selected device's stored registers with expectations, reading each one through
    ''' GetRegisterValue(SelectedDeviceIndex, ...). Fixed values go through CheckRegisterValue, and
    ''' bounded low bytes go through CheckRegisterRange, which proposes the range midpoint. Later
    ''' steps set a few registers outright, pick output scaling from the voltage, and apply address,
    ''' ordering and allowed-set rules. Each failing rule appends one row in call order, so the list
    ''' view follows the order of the calls here.
    ''' </summary>
    Private Sub CheckIR3806x()

        ' High bytes are held to one fixed value, while the paired low byte only has to fall
        ' inside a range. An out-of-range OT_FAULT_LIMIT_LOW is offered the midpoint (0 + 145) \ 2
        ' = 72 (0x48), not the 0x91 named in the reason text.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_HIGH, &H0, "Coerce to 00, high byte reserved.")  :   CheckRegisterRange(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW, 0, &H91, "Default Value 0x91 145 degC, Set above OTP Warn Threshold, 145 DegC Max.")
        ' The warning low byte is allowed the same 0 to 0x91 span as the fault limit. The order
        ' between the two is tested separately near the end of this method.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_HIGH, &H0, "Coerce to 00, high byte reserved.")  :     CheckRegisterRange(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, 0, &H91, "Default Value 0x7D 125 DegC, Set below OTP Fault Threshold, 125 DegC Max.")
        ' Current limits accept 0 to 100, which the reason text reads as 0-50A, so one step is
        ' half an amp. A value outside that span is offered 50 (0x32).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_HIGH, &HF8, "Coerce to F8, high byte reserved.")   :     CheckRegisterRange(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW, 0, 100, "Valid Range 0-50A, Set above OCP Warn Threshold.")
        ' The warning current low byte shares the 0 to 100 span. Its order against the fault limit
        ' is checked after all single-register rules.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_HIGH, &HF8, "Coerce to F8, high byte reserved.")    :      CheckRegisterRange(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, 0, 100, "Valid Range 0-50A, Set below OCP Fault Threshold.")
        ' VIN_UV_WARN_LIMIT_LOW spans 0 to 33, which is 0.5 V per step according to the text.
        ' Outside that span it is offered 16 (0x10).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_HIGH, &HF8, "Coerce to F8, high byte reserved.")  :     CheckRegisterRange(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_LOW, 0, 33, "Valid Range 0.0 - 16.5V in 0.5V steps, Default Value 0.5V 0x01.")
        ' The code is Vout x 1.2 x 256. Both bytes round the whole code first, then take \ 256
        ' and Mod 256. At 1.2 V the code is 368.64, which rounds to 369, giving high 1
        ' and low 113 (0x71).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH, CInt(Math.Round(1.2 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 120%.") : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW, CInt(Math.Round(1.2 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 120%.")
        ' Fault response codes on this and the following lines are exact expectations, so any
        ' value other than the one given is listed.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_RESPONSE, &H80, "Default Value, Shutdown.")
        ' Warning limit at 115 %. At 1.2 V the code is 1.15 x 1.2 x 256 = 353.28, which rounds to
        ' 353, giving high 1 and low 97 (0x61).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_HIGH, CInt(Math.Round(1.15 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 115%.")  : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_LOW, CInt(Math.Round(1.15 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 115%.")
        ' Fault limit at 80 %. At 1.2 V, 0.8 x 1.2 x 256 = 245.76 rounds to 246, giving high 0 and
        ' low 246 (0xF6), the same bytes some of the fixed per-part tables below expect.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_HIGH, CInt(Math.Round(0.8 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 80%.")  : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_LOW, CInt(Math.Round(0.8 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 80%.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_RESPONSE, &H0, "Default Value, Ignore.")
        ' Warning limit at 85 %. At 1.2 V, 0.85 x 1.2 x 256 = 261.12 rounds to 261, giving high 1
        ' and low 5.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_HIGH, CInt(Math.Round(0.85 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 85%.")  : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_LOW, CInt(Math.Round(0.85 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 85%.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FCCM, &H1, "Default Value (CCM)")
        ' The expected frequency bytes come from the fields set in btnCheck_Click. If this method
        ' ran without that encoding step, it would compare against zero or against the previous
        ' check's values.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_HIGH, USER_FSW_HIGH, "USER_FSW_VAL decoded into Manhattan Fsw settings codes.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_LOW, USER_FSW_LOW, "USER_FSW_VAL decoded into Manhattan Fsw settings codes.")
        ' These two delay selectors are expected to be 3 and 1 here, while the fixed per-part
        ' tables below expect 0 for both.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_DLY_SEL, &H3, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_DLY_SEL, &H1, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_HIGH, &HF8, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_LOW, &H0, "Default Value (0.00A Offset)")
        ' All five status masks are expected to be 0.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_CML_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_INPUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_IOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_TEMP_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_VOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_HIGH, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_LOW, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_HIGH, &H49, "The mfr id for the chip the default is R in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_LOW, &H52, "The mfr id for the chip the default is I in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_MODEL, &H0, "The mfr model if set to zero this is the product_id_otp.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_REVISION, &H0, "The mfr model if set to zero this is the IR revision.")
        ' The power-good thresholds reuse the 85 % and 80 % scalings of the undervoltage warning
        ' and fault. At 1.2 V they therefore expect 0x01/0x05 for on and 0x00/0xF6 for off.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_HIGH, CInt(Math.Round(0.85 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 85%.")  : CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_LOW, CInt(Math.Round(0.85 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 85%.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_HIGH, CInt(Math.Round(0.8 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 80%.") : CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_LOW, CInt(Math.Round(0.8 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 80%.")
        ' Timing fields hold their high bytes at 0 and bound their low bytes. The 0 to 127 range
        ' proposes 63 (0x3F). The 1 to 127 and 2 to 127 ranges on the next lines both propose 64
        ' (0x40), because 128 \ 2 and 129 \ 2 are both 64.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_HIGH, &H0, "Coerce to 00")  :  CheckRegisterRange(ManhattanRegisterList.Manhattan.TOFF_DELAY_LOW, 0, &H7F, "0 to 127mS options, Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_HIGH, &H0, "Coerce to 00")  :      CheckRegisterRange(ManhattanRegisterList.Manhattan.TOFF_FALL_LOW, 1, &H7F, "1 to 127mS options, Default Value (1mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_HIGH, &H0, "Coerce to 00")  :       CheckRegisterRange(ManhattanRegisterList.Manhattan.TON_DELAY_LOW, 0, &H7F, "0 to 127mS options, Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_HIGH, &H0, "Coerce to 00")  :      CheckRegisterRange(ManhattanRegisterList.Manhattan.TON_RISE_LOW, 2, &H7F, "2 to 127mS options, Default Value (2mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_HIGH, &H0, "Coerce to 00")  :       CheckRegisterRange(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_LOW, 0, &H7F, "0 to 127mS options, Default Value (0mS delay)")
        ' Input on and off low bytes span 0 to 0x21 (33); a value outside that span gets 16
        ' (0x10).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_HIGH, &HF8, "Coerce to F8")  :    CheckRegisterRange(ManhattanRegisterList.Manhattan.VIN_OFF_LOW, 0, &H21, "0 - 16.5V, 0.5V steps, Default Value (0.500V) 0x01.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_HIGH, &HF8, "Coerce to F8")  :    CheckRegisterRange(ManhattanRegisterList.Manhattan.VIN_ON_LOW, 0, &H21, "0 - 16.5V, 0.5V steps, Default Value (1.000V) 0x02.")
        ' Only the high byte is fixed here. The low byte is tested against an allowed set near the
        ' end of this method.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_HIGH, &HF0, "Coerce to F0")
        ' Expected output-voltage bytes come from btnCheck_Click, which rounds with CInt. The
        ' scaled limits in this method use Math.Round instead, and both round halves to even.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_HIGH, USER_VOUT_HIGH, "USER_VOUT_VAL decoded into Manhattan Vout settings codes.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_LOW, USER_VOUT_LOW, "USER_VOUT_VAL decoded into Manhattan Vout settings codes.")
        ' Margins at 105 % and 95 %. At 1.2 V, 322.56 rounds to 323 (0x01/0x43) and 291.84 rounds
        ' to 292 (0x01/0x24).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_HIGH, CInt(Math.Round(1.05 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 105%.")  : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_LOW, CInt(Math.Round(1.05 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 105%.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_HIGH, CInt(Math.Round(0.95 * USER_VOUT_VAL / 0.00390625) \ 256), "USER_VOUT_VAL decoded & scaled 95%.") : CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_LOW, CInt(Math.Round(0.95 * USER_VOUT_VAL / 0.00390625) Mod 256), "USER_VOUT_VAL decoded & scaled 95%.")
        ' Only the high byte of the scale-loop value is fixed here; its low byte depends on the
        ' output range chosen further down.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_HIGH, &HE8, "Coerce to E8")
        ' The transition rate is expected as the pair 0xE8/0x01, the same pair the per-part tables
        ' use.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_HIGH, &HE8, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_LOW, &H1, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_HIGH, &H0, "Default Value (0.0V Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_LOW, &H0, "Default Value (0.0V Offset)")
        ' These registers are set outright through UpdateRegisterValue rather than compared. They
        ' never appear as rows, so the user cannot review or decline them, and they change in the
        ' stored values whether or not any row is applied.
        UpdateRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_FILT_SEL, &H0)
        UpdateRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_FILT_SEL, &H0)

        ' The RDSON_TC value depends on the part number: IR38060 gets 0x19 and every other part
        ' gets 0x31, matching the constants in the fixed per-part tables below.
        Select Case Device(SelectedDeviceIndex).PartNumber
            Case "IR38060"
                UpdateRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H19)
            Case Else
                UpdateRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H31)
        End Select
        ' LOW_POWER_ON_ENABLE is forced to 0 in the same direct way, without a row.
        UpdateRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, &H0)
        ' Exactly one of the four branches below sets both values before they are used.
        Dim intVoutSL As Integer
        Dim sngVoutMax As Single
        ' Chooses the loop scaling from the output-voltage tier. Up to 2.555 V it uses 8 with a
        ' maximum of 2.555; up to 5.11 V it uses 4; up to 10.22 V it uses 2; anything above uses 1
        ' with a maximum of 20.44. A 1.2 V setting takes the first branch.
        If USER_VOUT_VAL <= 2.555 Then
            intVoutSL = 8
            sngVoutMax = 2.555
        ElseIf USER_VOUT_VAL <= 5.11 Then
            ' A 3.3 V or 5 V setting lands here, giving scaling 4 and a maximum of 5.11.
            intVoutSL = 4
            sngVoutMax = 5.11
        ElseIf USER_VOUT_VAL <= 10.22 Then
            intVoutSL = 2
            sngVoutMax = 10.22
        Else
            ' A 12 V setting passes all three bounds and lands here, giving scaling 1 and a
            ' maximum of 20.44.
            intVoutSL = 1
            sngVoutMax = 20.44
        End If
        ' The chosen scaling is an exact expectation. A device set to 1.2 V whose low byte is 4 is
        ' therefore listed with 0x08 proposed.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_LOW, intVoutSL, "1/8th, 1/4th, 1/2, 1x Scaling based on VOUT_MAX.  Default Value (1.0x Scaling) 0x08.")
        ' The maximum is converted to 1/256 V steps. For 2.555 the code is 654.08, rounded to 654,
        ' so the high byte is 2. The low byte on the next line takes the unrounded code Mod 256,
        ' 142.08, which CByte rounds to 142 (0x8E).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_HIGH, CByte(Math.Round(sngVoutMax / 0.00390625) \ 256), "Use 2.555V/5.11V/10.22V/20.44V for 1/0.5/0.25/0.125 scaling.")
        ' For 20.44 the code is 5232.64. The high byte uses the rounded 5233 \ 256 = 20 (0x14),
        ' and the low byte rounds 112.64 up to 113 (0x71).
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_LOW, CByte(sngVoutMax / 0.00390625 Mod 256), "Use 2.555V/5.11V/10.22V/20.44V for 1/0.5/0.25/0.125 scaling.")
        ' These are addresses inside the 0x0E to 0x77 window that are still rejected.
        Dim reservedAddress() As Integer = {&H28, &H37, &H61}

        ' An address below 14 (0x0E), above 119 (0x77) or in the reserved set is listed with 0x40
        ' proposed. Because 0x40 passes all three tests, a row is added whenever this guard is
        ' true. Or does not short-circuit, so the register is read three times. For example, 0x0D,
        ' 0x78 and 0x37 are listed, while 0x10 is accepted silently.
        If GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.PMBUS_ADDRESS) < 14 _
            Or GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.PMBUS_ADDRESS) > 119 _
            Or reservedAddress.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.PMBUS_ADDRESS)) _
        Then CheckRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, &H40, "Default Value (0x40, 7-bit hex), 0Eh->77h except reserved addresses:  28h, 37h, 0x61h.")


        ' The I2C address follows the same rule and is offered the same 0x40.
        If GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.I2C_ADDRESS) < 14 _
                Or GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.I2C_ADDRESS) > 119 _
                Or reservedAddress.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.I2C_ADDRESS)) _
            Then CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS, &H40, "Default Value (0x40, 7-bit hex), 0Eh->77h except reserved addresses:  28h, 37h, 0x61h.")


        ' Fault and warning temperature limits are compared only when both lie strictly between 0
        ' and 145. Such values have already passed the 0 to 0x91 range checks above, so this rule
        ' can never list the same register a second time.
        Dim highTempFault = GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW)
        Dim highTempWarn = GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW)
        If highTempFault > 0 And highTempFault < 145 And highTempWarn > 0 And highTempWarn < 145 Then
            ' A warning above the fault is pulled down to equal it. A fault of 100 with a warning
            ' of 120 lists OT_WARN_LIMIT_LOW as 78 with 64 proposed. Equal values are not listed.
            If highTempFault < highTempWarn Then CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW), "OT_WARN_LIMIT_LOW should be <= OT_FAULT_LIMIT_LOW")
        End If

        ' The same ordering rule applies to current limits, but only when both are strictly
        ' between 0 and 100. That span lies inside the 0 to 100 range checks, so again no register
        ' is listed twice.
        Dim OCFault = GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW)
        Dim OCWarn = GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW)
        If OCFault > 0 And OCFault < 100 And OCWarn > 0 And OCWarn < 100 Then
            ' A fault of 40 with a warning of 45 lists IOUT_OC_WARN_LIMIT_LOW as 2D with 28
            ' proposed.
            If OCFault < OCWarn Then CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW), "IOUT_OC_WARN_LIMIT_LOW should be <= IOUT_OC_FAULT_LIMIT_LOW")
        End If

        ' The registers below are accepted only if their current value is one of the listed codes;
        ' anything else is listed with the stated default. Each test reads the register once.
        Dim addValues1() As Integer = {&H80, &HB8}
        ' IOUT_OC_FAULT_RESPONSE accepts 0x80 or 0xB8, and any other value is offered 0xB8.
        If (addValues1.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE)) = False) Then _
                      CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE, &HB8, "Default Value (0xB8 8 cycles hiccup).")

        ' OT_FAULT_RESPONSE accepts 0xC0, 0x80 or 0; otherwise 0xC0 is proposed.
        Dim addValues2() As Integer = {&HC0, &H80, &H0}
        If addValues2.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE)) = False Then _
                                    CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE, &HC0, "Default Value (0xC0 Inhibit).")

        ' OPERATION accepts seven codes. A value such as 0x84 is listed with 0x80 proposed.
        Dim addValues3() As Integer = {&H0, &H40, &H80, &H94, &H98, &HA4, &HA8}
        If (addValues3.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OPERATION)) = False) Then _
                                            CheckRegisterValue(ManhattanRegisterList.Manhattan.OPERATION, &H80, "ON without margining 0x80 Default.")

        ' ON_OFF_CONFIG accepts six codes and proposes 0x1F for anything else.
        Dim addValues4() As Integer = {&H2, &H16, &H17, &H1A, &H1E, &H1F}
        If (addValues4.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.ON_OFF_CONFIG)) = False) Then _
                                            CheckRegisterValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG, &H1F, "Default 0x1F, use Operation AND EN pin for ON/OFF control, Hard-stop.")


        ' The input-overvoltage low byte must be one of four codes. Otherwise 0x60 is proposed,
        ' which the reason text ties to 24 V.
        Dim addValues5() As Integer = {&H19, &H3C, &H50, &H60}
        If addValues5.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW)) = False Then _
                                            CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW, &H60, "Default Value (24V) 0x60.")


        ' TON_MAX_FAULT_RESPONSE accepts 0 or 0x80 and proposes 0.
        Dim addValues6() As Integer = {&H0, &H80}
        If addValues6.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE)) = False Then _
                                            CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE, &H0, "Default Value (Ignore fault) 0x00.")

        ' VIN_OV_FAULT_RESPONSE accepts the same two codes as the previous rule but proposes 0x80
        ' instead of 0.
        Dim addValues7() As Integer = {&H0, &H80}
        If addValues7.Contains(GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE)) = False Then _
                                                CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE, &H80, "Default Value (Shutdown) 0x80.")

    End Sub

    ''' <summary>
    ''' Compares every register against a single fixed constant through CheckRegisterValue. It uses
    ''' no ranges, no allowed sets and no values taken from the form, and each mismatch adds a row
    ''' in call order. Its voltage constants are 1/256 V codes: VOUT 0x0134 is 308 steps, and 308 /
    ''' 256 = 1.203 V as labeled.
    ''' </summary>
    Private Sub CheckIR380606APOL()

        '   Check All with IR38060

        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_HIGH, &H0, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW, &H91, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE, &HC0, "Default Value (Inhibit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_HIGH, &H0, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, &H7D, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_HIGH, &HF8, "Default Value for IR38060 (9A)")
        ' The current-limit bytes are twice the amps in the labels, consistent with the half-amp
        ' steps of the 0 to 100 range in CheckIR3806x. Here 0x12 = 18 stands for 9 A, and three
        ' lines down 0x0F = 15 stands for 7.5 A.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW, &H12, "Default Value for IR38060 (9A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE, &HF8, "Default Value, Immediate off, then hiccup 20mS later.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_HIGH, &HF8, "Default Value for IR38060 (7.5A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, &HF, "Default Value for IR38060 (7.5A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_HIGH, &HF8, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_LOW, &H1, "Default Value (0.5V)")
        ' 0x0180 is 384 steps, and 384 / 256 = 1.5 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH, &H1, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW, &H80, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_RESPONSE, &H80, "Default Value, Shutdown.")
        ' 0x0161 is 353 steps, about 1.379 V; this is the same code CheckIR3806x derives as 115 %
        ' of 1.2 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_HIGH, &H1, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_LOW, &H61, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_HIGH, &H0, "Default Value (0.395V)")
        ' 0x65 is 101 steps, and 101 / 256 gives about 0.395 V as labeled. The other three tables
        ' expect 0xF6 here instead.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_LOW, &H65, "Default Value (0.395V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_RESPONSE, &H0, "Default Value, Ignore.")
        ' 0x0105 is 261 steps, about 1.020 V, matching the 85 % value derived for 1.2 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_HIGH, &H1, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_LOW, &H5, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FCCM, &H1, "Default Value (CCM)")
        ' 0x025F equals 607, the same bytes btnCheck_Click derives from a 607 entry.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_HIGH, &H2, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_LOW, &H5F, "Default Value (607kHz)")
        ' Both bus addresses are fixed expectations here, unlike the window-and-reserved test in
        ' CheckIR3806x.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, &H40, "Default Value (0x40, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS, &H10, "Default Value (0x10, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_FILT_SEL, &H0, "Default Value (use unfiltered SCL)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_FILT_SEL, &H0, "Default Value (use unfiltered SDA)")
        ' 0x19 is the value CheckIR3806x writes for IR38060.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H19, "Default value for Temperature coefficient for Rdson. ")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_HIGH, &HF8, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_LOW, &H0, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_CML_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_INPUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_IOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_TEMP_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_VOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_HIGH, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_LOW, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_HIGH, &H49, "The mfr id for the chip the default is R in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_LOW, &H52, "The mfr id for the chip the default is I in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_MODEL, &H0, "The mfr model if set to zero this is the product_id_otp.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_REVISION, &H0, "The mfr model if set to zero this is the IR revision.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OPERATION, &H80, "ON without margining (Default)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG, &H1F, "Default, use Operation AND EN pin for ON/OFF control, Hard-stop.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, &H0, "Required to be disabled to enable PMBus filtering…")
        ' Power-good on is 0x0113 = 275 steps, about 1.074 V. Power-good off, two lines down, is
        ' 0x0100 = 256 steps, exactly 1 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_HIGH, &H1, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_LOW, &H13, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_HIGH, &H1, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_LOW, &H0, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_HIGH, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_LOW, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE, &H0, "Default Value (Ignore fault)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_HIGH, &HF8, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_LOW, &H1, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_HIGH, &HF8, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_LOW, &H2, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_HIGH, &HF0, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW, &H60, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE, &H0, "Default Value (Ignore)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_HIGH, &H1, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_LOW, &H34, "Default Value (1.203V)")
        ' Margin high is 0x0142 = 322 steps, about 1.258 V. Margin low, two lines down, is 0x0123
        ' = 291 steps, about 1.137 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_HIGH, &H1, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_LOW, &H42, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_HIGH, &H1, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_LOW, &H23, "Default Value (1.137V)")
        ' VOUT_MAX 0x0600 is 1536 steps, or 6.0 V. This is a single fixed value, not one of the
        ' four tiers CheckIR3806x picks.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_HIGH, &H6, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_LOW, &H0, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_HIGH, &HE8, "Default Value (1.0x Scaling)")
        ' 0x08 is the scaling CheckIR3806x also expects for outputs up to 2.555 V.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_LOW, &H8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_HIGH, &HE8, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_LOW, &H1, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_HIGH, &H0, "Default Value (0.0V Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_LOW, &H0, "Default Value (0.0V Offset)")
    End Sub

    ''' <summary>
    ''' Runs the same fixed-table check as CheckIR380606APOL, in the same order. It differs in the
    ''' current limits (0x28 and 0x23, which are 20 A and 17.5 A in half-amp steps), in RDSON_TC of
    ''' 0x31, and in a VOUT_UV_FAULT_LIMIT_LOW of 0xF6.
    ''' </summary>
    Private Sub CheckIR3806215APOL()

        '   Check All with IR3806215

        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_HIGH, &H0, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW, &H91, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE, &HC0, "Default Value (Inhibit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_HIGH, &H0, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, &H7D, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_HIGH, &HF8, "Default Value for IR38062 (20A)")
        ' 0x28 = 40 half-amp steps, or 20 A.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW, &H28, "Default Value for IR38062 (20A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE, &HF8, "Default Value, Immediate off, then hiccup 20mS later.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_HIGH, &HF8, "Default Value for IR38062 (17.5A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, &H23, "Default Value for IR38062 (17.5A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_HIGH, &HF8, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_LOW, &H1, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH, &H1, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW, &H80, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_RESPONSE, &H80, "Default Value, Shutdown.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_HIGH, &H1, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_LOW, &H61, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_HIGH, &H0, "Default Value (0.961V)")
        ' 0xF6 is 246 steps, and 246 / 256 gives about 0.961 V as labeled.
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_LOW, &HF6, "Default Value (0.961V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_RESPONSE, &H0, "Default Value, Ignore.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_HIGH, &H1, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_LOW, &H5, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FCCM, &H1, "Default Value (CCM)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_HIGH, &H2, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_LOW, &H5F, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, &H40, "Default Value (0x40, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS, &H10, "Default Value (0x10, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_FILT_SEL, &H0, "Default Value (use unfiltered SCL)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_FILT_SEL, &H0, "Default Value (use unfiltered SDA)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H31, "Default value for Temperature coefficient for Rdson. ")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_HIGH, &HF8, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_LOW, &H0, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_CML_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_INPUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_IOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_TEMP_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_VOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_HIGH, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_LOW, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_HIGH, &H49, "The mfr id for the chip the default is R in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_LOW, &H52, "The mfr id for the chip the default is I in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_MODEL, &H0, "The mfr model if set to zero this is the product_id_otp.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_REVISION, &H0, "The mfr model if set to zero this is the IR revision.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OPERATION, &H80, "ON without margining (Default)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG, &H1F, "Default, use Operation AND EN pin for ON/OFF control, Hard-stop.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, &H0, "Required to be disabled to enable PMBus filtering…")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_HIGH, &H1, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_LOW, &H13, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_HIGH, &H1, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_LOW, &H0, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_HIGH, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_LOW, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE, &H0, "Default Value (Ignore fault)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_HIGH, &HF8, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_LOW, &H1, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_HIGH, &HF8, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_LOW, &H2, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_HIGH, &HF0, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW, &H60, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE, &H0, "Default Value (Ignore)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_HIGH, &H1, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_LOW, &H34, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_HIGH, &H1, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_LOW, &H42, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_HIGH, &H1, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_LOW, &H23, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_HIGH, &H6, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_LOW, &H0, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_HIGH, &HE8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_LOW, &H8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_HIGH, &HE8, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_LOW, &H1, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_HIGH, &H0, "Default Value (0.0V Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_LOW, &H0, "Default Value (0.0V Offset)")
    End Sub

    ''' <summary>
    ''' Runs the same table again. Here the current limits are 0x42 (66 half-amp steps, 33 A) and
    ''' 0x38 (56 steps, 28 A), while RDSON_TC and the 0xF6 undervoltage-fault byte match the
    ''' IR3806215 table.
    ''' </summary>
    Private Sub CheckIR3806325APOL()

        '  Check All with IR3806325

        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_HIGH, &H0, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW, &H91, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE, &HC0, "Default Value (Inhibit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_HIGH, &H0, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, &H7D, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_HIGH, &HF8, "Default Value for IR38063 (33A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW, &H42, "Default Value for IR38063 (33A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE, &HF8, "Default Value, Immediate off, then hiccup 20mS later.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_HIGH, &HF8, "Default Value for IR38063 (28A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, &H38, "Default Value for IR38063 (28A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_HIGH, &HF8, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_LOW, &H1, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH, &H1, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW, &H80, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_RESPONSE, &H80, "Default Value, Shutdown.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_HIGH, &H1, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_LOW, &H61, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_HIGH, &H0, "Default Value (0.961V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_LOW, &HF6, "Default Value (0.961V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_RESPONSE, &H0, "Default Value, Ignore.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_HIGH, &H1, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_LOW, &H5, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FCCM, &H1, "Default Value (CCM)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_HIGH, &H2, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_LOW, &H5F, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, &H40, "Default Value (0x40, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS, &H10, "Default Value (0x10, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_FILT_SEL, &H0, "Default Value (use unfiltered SCL)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_FILT_SEL, &H0, "Default Value (use unfiltered SDA)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H31, "Default value for Temperature coefficient for Rdson. ")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_HIGH, &HF8, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_LOW, &H0, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_CML_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_INPUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_IOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_TEMP_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_VOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_HIGH, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_LOW, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_HIGH, &H49, "The mfr id for the chip the default is R in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_LOW, &H52, "The mfr id for the chip the default is I in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_MODEL, &H0, "The mfr model if set to zero this is the product_id_otp.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_REVISION, &H0, "The mfr model if set to zero this is the IR revision.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OPERATION, &H80, "ON without margining (Default)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG, &H1F, "Default, use Operation AND EN pin for ON/OFF control, Hard-stop.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, &H0, "Required to be disabled to enable PMBus filtering…")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_HIGH, &H1, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_LOW, &H13, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_HIGH, &H1, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_LOW, &H0, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_HIGH, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_LOW, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE, &H0, "Default Value (Ignore fault)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_HIGH, &HF8, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_LOW, &H1, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_HIGH, &HF8, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_LOW, &H2, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_HIGH, &HF0, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW, &H60, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE, &H0, "Default Value (Ignore)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_HIGH, &H1, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_LOW, &H34, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_HIGH, &H1, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_LOW, &H42, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_HIGH, &H1, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_LOW, &H23, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_HIGH, &H6, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_LOW, &H0, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_HIGH, &HE8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_LOW, &H8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_HIGH, &HE8, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_LOW, &H1, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_HIGH, &H0, "Default Value (0.0V Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_LOW, &H0, "Default Value (0.0V Offset)")

    End Sub

    ''' <summary>
    ''' A fourth fixed table in the same order, with current limits 0x5C (92 half-amp steps, 46 A)
    ''' and 0x4E (78 steps, 39 A).
    ''' </summary>
    Private Sub CheckIR3806435APOL()

        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_HIGH, &H0, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_LIMIT_LOW, &H91, "Default Value (145 degC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_FAULT_RESPONSE, &HC0, "Default Value (Inhibit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_HIGH, &H0, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OT_WARN_LIMIT_LOW, &H7D, "Default Value (125 DegC)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_HIGH, &HF8, "Default Value for IR38064 (46A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_LIMIT_LOW, &H5C, "Default Value for IR38064 (46A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_FAULT_RESPONSE, &HF8, "Default Value, Immediate off, then hiccup 20mS later.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_HIGH, &HF8, "Default Value for IR38064 (39A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_OC_WARN_LIMIT_LOW, &H4E, "Default Value for IR38064 (39A)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_HIGH, &HF8, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_UV_WARN_LIMIT_LOW, &H1, "Default Value (0.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_HIGH, &H1, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_LIMIT_LOW, &H80, "Default Value (1.5V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_FAULT_RESPONSE, &H80, "Default Value, Shutdown.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_HIGH, &H1, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_OV_WARN_LIMIT_LOW, &H61, "Default Value (1.379V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_HIGH, &H0, "Default Value (0.961V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_LIMIT_LOW, &HF6, "Default Value (0.961V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_FAULT_RESPONSE, &H0, "Default Value, Ignore.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_HIGH, &H1, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_UV_WARN_LIMIT_LOW, &H5, "Default Value (1.020V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FCCM, &H1, "Default Value (CCM)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_HIGH, &H2, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.FREQUENCY_SWITCH_LOW, &H5F, "Default Value (607kHz)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, &H40, "Default Value (0x40, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS, &H10, "Default Value (0x10, 7-bit hex)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_DLY_SEL, &H0, "Default Value (Analog Delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SCL_FILT_SEL, &H0, "Default Value (use unfiltered SCL)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.I2C_SDA_FILT_SEL, &H0, "Default Value (use unfiltered SDA)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.RDSON_TC, &H31, "Default value for Temperature coefficient for Rdson. ")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_HIGH, &HF8, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.IOUT_CAL_OFFSET_LOW, &H0, "Default Value (0.00A Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_CML_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_INPUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_IOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_TEMP_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MASK_VOUT_STATUS, &H0, "Default - disable masking.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_HIGH, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_TPGDLY_LOW, &H0, "Default (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_HIGH, &H49, "The mfr id for the chip the default is R in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_ID_LOW, &H52, "The mfr id for the chip the default is I in ascii.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_MODEL, &H0, "The mfr model if set to zero this is the product_id_otp.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.MFR_REVISION, &H0, "The mfr model if set to zero this is the IR revision.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.OPERATION, &H80, "ON without margining (Default)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG, &H1F, "Default, use Operation AND EN pin for ON/OFF control, Hard-stop.")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, &H0, "Required to be disabled to enable PMBus filtering…")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_HIGH, &H1, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_ON_LOW, &H13, "Default Value (1.074V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_HIGH, &H1, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.POWER_GOOD_OFF_LOW, &H0, "Default Value (1V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TOFF_FALL_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_HIGH, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_DELAY_LOW, &H0, "Default Value (0mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_HIGH, &H0, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_RISE_LOW, &H6, "Default Value (6mS delay)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_HIGH, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_LIMIT_LOW, &H0, "Default Value (no limit)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.TON_MAX_FAULT_RESPONSE, &H0, "Default Value (Ignore fault)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_HIGH, &HF8, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OFF_LOW, &H1, "Default Value (0.500V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_HIGH, &HF8, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_ON_LOW, &H2, "Default Value (1.000V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_HIGH, &HF0, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_LIMIT_LOW, &H60, "Default Value (24V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VIN_OV_FAULT_RESPONSE, &H0, "Default Value (Ignore)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_HIGH, &H1, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_LOW, &H34, "Default Value (1.203V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_HIGH, &H1, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_HIGH_LOW, &H42, "Default Value (1.258V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_HIGH, &H1, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MARGIN_LOW_LOW, &H23, "Default Value (1.137V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_HIGH, &H6, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_MAX_LOW, &H0, "Default Value (6.0V)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_HIGH, &HE8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_SCALE_LOOP_LOW, &H8, "Default Value (1.0x Scaling)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_HIGH, &HE8, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRANSITION_RATE_LOW, &H1, "Default Value (0.125mV/uS Slew Rate)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_HIGH, &H0, "Default Value (0.0V Offset)")
        CheckRegisterValue(ManhattanRegisterList.Manhattan.VOUT_TRIM_LOW, &H0, "Default Value (0.0V Offset)")
    End Sub

    ''' <summary>
    ''' Applies only the rows the user marked with X. Each marked row's proposed value is stored
    ''' through UpdateRegisterValue; then, if i2cOK is 2, a single block write pushes the stored
    ''' registers and its result is reported. An orange status back color marks a run in progress,
    ''' and a click while it is orange does nothing.
    ''' </summary>
    Private Sub btnFixX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFixX.Click
        Dim index As Integer
        Dim returnValue As Integer
        If Not tssMessage.BackColor = Orange Then
            tssMessage.BackColor = Orange
            tssMessage.Text = "Wait..."
            For Each lvwItemIn As ListViewItem In lvwChecker.Items
                ' Column 6 is the marker column toggled by lvwChecker_click.
                If lvwItemIn.SubItems(6).Text = "X" Then
                    ' The row text is the 1-based entry number, so subtracting 1 gives the index
                    ' into ManhattanCheckerList. Because the index comes from the text and not
                    ' from the row position, it stays correct if rows are reordered. The
                    ' string-minus-integer expression is resolved to a number at run time.
                    index = CInt(lvwItemIn.Text - 1)
                    ' NewValueHex is the padded hex text built by the check methods, and Hex2Int
                    ' turns it back into the value that is stored.
                    UpdateRegisterValue(ManhattanCheckerList(index).Register, Hex2Int(ManhattanCheckerList(index).NewValueHex))
                End If
            Next lvwItemIn

            ' The block write is attempted only when the device's i2cOK field is 2. Otherwise the
            ' changes stay in the stored values and the status simply reads Ready.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                ' Result codes: 0 is success, -1 is reported as a USB connection problem, and any
                ' other value as a device power or i2c address problem.
                returnValue = i2cWriteBlockRegister(0, 256)
                If returnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf returnValue = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                ' ForeColor is not changed on this path, so it keeps whatever color the last write
                ' attempt set.
                tssMessage.Text = "Ready"
            End If

            ' Clearing the orange marker lets either apply button run again.
            tssMessage.BackColor = White
        End If

    End Sub

    ''' <summary>
    ''' Follows the same flow as btnFixX_Click, but stores every row whose marker is not W. Rows
    ''' built in this form carry only an empty marker or X, so each listed row is written.
    ''' </summary>
    Private Sub btnFixAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFixAll.Click
        Dim index As Integer
        Dim returnValue As Integer
        If Not tssMessage.BackColor = Orange Then
            tssMessage.BackColor = Orange
            tssMessage.Text = "Wait..."
            For Each lvwItemIn As ListViewItem In lvwChecker.Items
                ' Only a W marker excludes a row; rows with an empty marker and rows with X are
                ' both written.
                If Not lvwItemIn.SubItems(6).Text = "W" Then
                    index = CInt(lvwItemIn.Text - 1)
                    UpdateRegisterValue(ManhattanCheckerList(index).Register, Hex2Int(ManhattanCheckerList(index).NewValueHex))
                End If
            Next lvwItemIn

            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                returnValue = i2cWriteBlockRegister(0, 256)
                If returnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf returnValue = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                tssMessage.Text = "Ready"
            End If

            tssMessage.BackColor = White
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Dispose()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Clicking a row toggles its marker between empty and X. Only the first selected row changes,
    ''' and any other marker text is left as it is.
    ''' </summary>
    Private Sub lvwChecker_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwChecker.Click
        If lvwChecker.SelectedItems.Count > 0 Then
            With lvwChecker.SelectedItems.Item(0)
                If .SubItems.Item(6).Text = "X" Then
                    .SubItems.Item(6).Text = ""
                ElseIf .SubItems.Item(6).Text = "" Then
                    .SubItems.Item(6).Text = "X"
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Fills the list from whatever ManhattanCheckerList and TotalCheckerList hold when the form
    ''' loads. It runs no checks and leaves every marker empty. It does not clear the list first, so
    ''' Items(i) lines up with entry i only if the list view starts empty.
    ''' </summary>
    Private Sub ConfigurationChecker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim arrColorBand As Color() = {White, LightGray}
        Dim i As Integer
        Dim lvwLine, subItem1, subItem2 As String

        ' Nothing is added when TotalCheckerList is 0.
        For i = 0 To TotalCheckerList - 1
            lvwLine = lvwChecker.Items.Add((i + 1).ToString).Text
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).Register.Name)
            subItem1 = Hex(ManhattanCheckerList(i).Register.Address)
            subItem2 = (7 - ManhattanCheckerList(i).Register.Offset).ToString
            ' Uses the same x-address-and-bit-range label format as btnCheck_Click, with Offset
            ' counted from the most significant bit.
            lvwChecker.Items(i).SubItems.Add("x" & subItem1 & "[" & subItem2 & ":" & (8 - ManhattanCheckerList(i).Register.Offset - ManhattanCheckerList(i).Register.Length).ToString & "]")
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).ValueHex)
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).NewValueHex)
            lvwChecker.Items(i).SubItems.Add(ManhattanCheckerList(i).Explained)
            ' Unlike btnCheck_Click, the marker column is always set to empty here rather than
            ' taken from Warning.
            lvwChecker.Items(i).SubItems.Add("")
            lvwChecker.Items.Item(i).SubItems.Item(0).BackColor = arrColorBand(i Mod 2)
        Next

    End Sub

    ''' <summary>
    ''' Reads the register's stored value for the selected device. Only when it differs from
    ''' correctValue does it append an entry to the shared list at slot TotalCheckerList and raise
    ''' the count. The shared list must already have a slot at that index. A match adds nothing, and
    ''' checking the same register twice can list it twice.
    ''' </summary>
    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)
        Dim returnValue As Integer = 0
        Dim dummy As New stManhattanCheckerList
        returnValue = GetRegisterValue(SelectedDeviceIndex, register)
        If returnValue <> correctValue Then
            dummy.Register = register
            ' Hex text is padded to at least two digits: 5 becomes 05 and 0x1F stays 1F, while
            ' values above 0xFF keep all their digits.
            dummy.ValueHex = Hex(returnValue).PadLeft(2, "0"c)
            dummy.NewValueHex = Hex(correctValue).PadLeft(2, "0"c)
            dummy.Explained = reason
            ' Every entry starts with an empty marker, which lvwChecker_click can toggle to X.
            dummy.Warning = ""
            ' Writing the entry before incrementing keeps TotalCheckerList equal to the number of
            ' valid entries.
            GlobalVariables.ManhattanCheckerList(TotalCheckerList) = dummy
            TotalCheckerList += 1
        End If

    End Sub


    ''' <summary>
    ''' Accepts any value from min to max inclusive. Outside that range it proposes the integer
    ''' midpoint (min + max) \ 2, which rounds down: 0 and 0x91 give 72, and 2 and 127 give 64.
    ''' </summary>
    Private Sub CheckRegisterRange(ByVal register As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim returnValue As Integer = 0
        Dim dummy As New stManhattanCheckerList
        returnValue = GetRegisterValue(SelectedDeviceIndex, register)
        ' Both ends are inclusive. For 1 to 127, the values 1 and 127 pass, while 0 and 128 are
        ' listed.
        If returnValue < min Or returnValue > max Then
            dummy.Register = register
            dummy.ValueHex = Hex(returnValue).PadLeft(2, "0"c)
            dummy.NewValueHex = Hex((min + max) \ 2).PadLeft(2, "0"c)
            dummy.Explained = reason
            dummy.Warning = ""
            GlobalVariables.ManhattanCheckerList(TotalCheckerList) = dummy
            TotalCheckerList += 1
        End If

    End Sub

    ''' <summary>
    ''' A value passes if it equals value or lies within min to max; only a value that fails both
    ''' tests is listed. The proposal is then the range midpoint, not value. With value 0x80 and a
    ''' range of 0 to 0x10, both 0x80 and 0x05 pass, while 0x20 is listed with 8 proposed.
    ''' </summary>
    Private Sub CheckValueOrRange(ByVal register As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim returnValue As Integer = GetRegisterValue(SelectedDeviceIndex, register)
        Dim dummy As New stManhattanCheckerList
        If returnValue <> value And (returnValue < min Or returnValue > max) Then
            dummy.Register = register
            dummy.ValueHex = Hex(returnValue).PadLeft(2, "0"c)
            dummy.NewValueHex = Hex((min + max) \ 2).PadLeft(2, "0"c)
            dummy.Explained = reason
            dummy.Warning = ""
            GlobalVariables.ManhattanCheckerList(TotalCheckerList) = dummy
            TotalCheckerList += 1
        End If

    End Sub

    ''' <summary>
    ''' Holds one width ratio per list column, at indexes 0 to 6, recorded at load. The list must
    ''' have at most seven columns, or the load loop would run past the array.
    ''' </summary>
    Private columnWidthCoefficient(6) As Single

    ''' <summary>
    ''' Passes 0.5 to SetValue for nudVout and selects the 607 frequency item. A 0.5 V setting
    ''' encodes to 128 (0x00/0x80), and 607 encodes to 0x02/0x5F. It then records each column's
    ''' share of the list width for lvwChecker_SizeChanged.
    ''' </summary>
    Private Sub ManhattanChecker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetValue(Me.nudVout, 0.5)
        Me.cboFsw.SelectedItem = "607"

        For i = 0 To Me.lvwChecker.Columns.Count - 1
            ' For example, a 100-pixel column in a 700-pixel list stores about 0.1429.
            columnWidthCoefficient(i) = CSng(Me.lvwChecker.Columns(i).Width / Me.lvwChecker.Size.Width)
        Next
    End Sub

    Private Sub CheckModeChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rescales each column by its stored ratio when the list resizes. A zero first ratio means the
    ''' ratios have not been recorded yet, such as when a size change is raised before Load runs, so
    ''' the event is ignored. With a ratio of 0.1429 and a new width of 1050, the column becomes 150
    ''' pixels.
    ''' </summary>
    Private Sub lvwChecker_SizeChanged(sender As Object, e As EventArgs) Handles lvwChecker.SizeChanged
        If columnWidthCoefficient(0) = 0 Then Exit Sub
        For i = 0 To Me.lvwChecker.Columns.Count - 1
            ' CInt rounds the product to a whole pixel count, with halves going to the even
            ' number.
            Me.lvwChecker.Columns(i).Width = CInt(columnWidthCoefficient(i) * Me.lvwChecker.Size.Width)
        Next
    End Sub
End Class
