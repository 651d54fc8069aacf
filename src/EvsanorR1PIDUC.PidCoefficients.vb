' Shows and edits the PID loop coefficients of the selected device on a WinForms user control, for
' loop 0 or loop 1 as chosen by _loopNumber. RestoreSettings copies the loop's register words and
' the saved per-loop power-stage values into the controls. It then derives the display values
' (switching frequency, loadline, loadline bandwidth, Kp/Ki/Kd in dB, filter poles in kHz). The
' Kp, Ki and Kd ValueChanged handlers write the edited value back into the register image,
' optionally push it over I2C, and recompute the Bode data. btnBodePlot's orange back colour
' serves as a shared busy flag that keeps these handlers from running inside one another.
Imports System
Imports System.IO.Directory
Imports System.Convert
Imports System.Drawing
Imports System.Drawing.Brush
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Math
Imports BelbeTia.EvsanorR1RegisterList

Partial Public Class EvsanorR1PIDUC
    Inherits UserControl


#Region "Restore Setting / Refresh"

    ''' <summary>
    ''' Reloads every control for the current loop from the register image and the
    ''' Device(SelectedDeviceIndex).LoopNumber record, so the display matches the stored state after
    ''' a device or loop change or a sync.
    ''' </summary>
    Private Sub RestoreSettings()

        ' ====== Refresh Number of phase for Vin to phase calculation
        UpdatePhaseCount(SelectedDeviceIndex)

        ' An exception anywhere in the block stops the reload part-way, leaving later controls
        ' with their previous values. The catch only resets both MOSFET combos to their first
        ' entry. A _loopNumber other than 0 or 1 changes nothing.
        Try
            ' The two branches are line-for-line mirrors that differ only in the L0_/L1_ registers
            ' and the LoopNumber(0)/LoopNumber(1) record, so any edit to one must be repeated in
            ' the other.
            If _loopNumber = 0 Then
                ' ======= Kp Setting
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KPOLE2))

                ' Fsw keeps the raw register word and is labelled in KHz unchanged, e.g. 500 is
                ' shown as "Fsw : 500 KHz".
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_FREQUENCY_SWITCH)

                ' "/" is floating division, so the droop word is scaled by 5/256 without
                ' truncation: a word of 128 gives 640 / 256 = 2.5, shown as "2.500 mΩ".
                loadline = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_VOUT_DROOP) * 5) / 256

                loadlineEn = True   ' V2.0.15

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"

                ' numberOfPhases must be set before CalculateKp below, which passes it to
                ' ModifyKp.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"

                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"

                ' The bandwidth field is stored offset by one in steps of 30 KHz: a word of 0
                ' gives 30 KHz and a word of 3 gives (3 + 1) * 30 = 120 KHz.
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_LOADLINE_BW) + 1) * 30  ' V2.0.15
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"

                If loadlineEn Then lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ" Else lblLoadline.Text = "Loadline : Disable"
                ' =================

                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(0).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(0).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(0).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(0).nudZero2)        ' V1.2.160
                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(0).chkPIDTuningOn

                ' ========== Power Stage ================
                SetValue(nudBank1Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1Cap)
                SetValue(nudBank1ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1ESR)
                SetValue(nudBank1ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1ESL)
                SetValue(nudBank1Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1Quantity)

                SetValue(nudBank2Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2Cap)
                SetValue(nudBank2ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2ESR)
                SetValue(nudBank2ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2ESL)
                SetValue(nudBank2Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2Quantity)

                SetValue(nudBank3Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3Cap)
                SetValue(nudBank3ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3ESR)
                SetValue(nudBank3ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3ESL)
                SetValue(nudBank3Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3Quantity)

                SetValue(nudBank4Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4Cap)
                SetValue(nudBank4ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4ESR)
                SetValue(nudBank4ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4ESL)
                SetValue(nudBank4Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4Quantity)

                SetValue(nudLpcb, Device(SelectedDeviceIndex).LoopNumber(0).nudLpcb)
                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(0).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(0).nudVin)
                SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(0).nudVout)

                Dim i As Integer
                ' Combo indices below mosfetCount are discrete MOSFET entries; higher indices
                ' relabel the field as PowIRstage. For example, with mosfetCount 5, index 6 shows
                ' "PowIRstage".
                i = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                ' A stored index outside the item list falls back to the first entry.
                If i < 0 OrElse i >= cboHsMosfet.Items.Count Then i = 0
                cboHsMosfet.SelectedIndex = i
                If i < mosfetCount Then lblHsMosfet.Text = "HS MOSFET" Else lblHsMosfet.Text = "PowIRstage"

                i = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                If i < 0 OrElse i >= cboLsMosfet.Items.Count Then i = 0
                cboLsMosfet.SelectedIndex = i
                If i < mosfetCount Then lblLsMosfet.Text = "LS MOSFET" Else lblLsMosfet.Text = "PowIRstage"

                ' The coefficient calculations read the numeric controls just filled above, so
                ' they must stay after the SetValue calls. 20·log10 turns the linear gain into dB,
                ' e.g. Kp = 5 gives 14.0 dB.
                CalculateKp()
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"

                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"

                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"

                CalculateKpole1()
                ' lpf1 and lpf2 are divided by 1000 for display in KHz.
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"

                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                ' Converts the stored inductance from nH to H and DCR from mΩ to Ω, e.g. 150 nH
                ' becomes 1.5E-07 H and 0.5 mΩ becomes 0.0005 Ω.
                L = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 1.0E-09
                DCR = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001


            ElseIf _loopNumber = 1 Then
                ' ======= Kp Setting
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KP))
                ' Loop 1 branch: the same sequence as loop 0, reading the L1_ registers and
                ' LoopNumber(1).
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KPOLE2))

                Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_FREQUENCY_SWITCH)

                loadline = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_VOUT_DROOP) * 5) / 256

                loadlineEn = True   ' V2.0.15

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"

                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"

                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"

                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_LOADLINE_BW) + 1) * 30 ' V2.0.15
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"

                If loadlineEn Then lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ" Else lblLoadline.Text = "Loadline : Disable"
                ' =================

                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(1).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(1).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(1).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(1).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(1).nudZero2)    ' V1.2.160
                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(1).chkPIDTuningOn

                ' ========== Power Stage ================
                SetValue(nudBank1Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1Cap)
                SetValue(nudBank1ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1ESR)
                SetValue(nudBank1ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1ESL)
                SetValue(nudBank1Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1Quantity)

                SetValue(nudBank2Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2Cap)
                SetValue(nudBank2ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2ESR)
                SetValue(nudBank2ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2ESL)
                SetValue(nudBank2Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2Quantity)

                SetValue(nudBank3Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3Cap)
                SetValue(nudBank3ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3ESR)
                SetValue(nudBank3ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3ESL)
                SetValue(nudBank3Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3Quantity)

                SetValue(nudBank4Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4Cap)
                SetValue(nudBank4ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4ESR)
                SetValue(nudBank4ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4ESL)
                SetValue(nudBank4Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4Quantity)

                SetValue(nudLpcb, Device(SelectedDeviceIndex).LoopNumber(1).nudLpcb)
                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(1).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(1).nudVin)
                SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(1).nudVout)

                Dim i As Integer
                i = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                If i < 0 OrElse i >= cboHsMosfet.Items.Count Then i = 0
                cboHsMosfet.SelectedIndex = i
                If i < mosfetCount Then lblHsMosfet.Text = "HS MOSFET" Else lblHsMosfet.Text = "PowIRstage"

                i = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                If i < 0 OrElse i >= cboLsMosfet.Items.Count Then i = 0
                cboLsMosfet.SelectedIndex = i
                If i < mosfetCount Then lblLsMosfet.Text = "LS MOSFET" Else lblLsMosfet.Text = "PowIRstage"

                CalculateKp()
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"

                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"

                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"

                CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"

                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                L = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 1.0E-09
                DCR = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
            End If

        Catch ex As Exception
            ' Fallback so both MOSFET combos still hold a valid selection after a failed reload.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
        End Try

    End Sub

    ''' <summary>
    ''' Re-reads the current register image into the controls, discarding any on-screen state not
    ''' yet stored.
    ''' </summary>
    Private Sub btnSyncReg_Click(sender As Object, e As EventArgs) Handles btnSyncReg.Click

        RestoreSettings()

    End Sub
#End Region


#Region "Plot Bode Graph"
    ''' <summary>
    ''' Bode data is recomputed on every click of the tab control, not only on a tab change, and
    ''' only the picture box of the visible tab is repainted. Other tabs do nothing.
    ''' </summary>
    Private Sub tbcPID_Click(sender As Object, e As EventArgs) Handles tbcPID.Click
        ' Assigns the Object sender directly to a TabControl, which relies on implicit conversion;
        ' a sender of another type would throw here.
        Dim myType As TabControl = sender
        Dim tbName As String

        tbName = myType.SelectedTab.Name

        If tbName = "tabBodePlot" Then
            CalculateBodePhaseGain()
            picBodePlot.Invalidate()
        ElseIf tbName = "tabOutputImpedance" Then
            CalculateBodePhaseGain()
            picZoutPlot.Invalidate()
        End If

    End Sub

#End Region


#Region "Kp"

    ' ====================  Refresh Setting   ==========================
    Private Sub nudKp_ValueChanged(sender As Object, e As EventArgs) Handles nudKp.ValueChanged
        ' Ignores changes made while the form is loading and any change raised while a coefficient
        ' update is already in progress, which is marked by the orange button.
        If Not formLoaded Then Exit Sub
        If btnBodePlot.BackColor = Color.Orange Then Exit Sub

        ' Marks the update as in progress, so that control changes made further down cannot
        ' re-enter this handler or the Ki/Kd handlers.
        btnBodePlot.BackColor = Color.Orange

        ' The dB label is computed straight from nudKp.Value, before the register image is
        ' updated.
        CalculateKp()
        lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"

        If _loopNumber = 0 Then
            ' Convert.ToInt32 on the Decimal value rounds to the nearest even integer at .5; the
            ' spinner normally holds whole register codes.
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KP, ToInt32(nudKp.Value))
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KP, ToInt32(nudKp.Value))
        End If

        CalculateGainZeroPole()

        ' The hardware is written only when live tuning is ticked and the device's i2cOK equals 2;
        ' otherwise only the register image changes. The checkbox turns orange for the duration of
        ' the write.
        If chkTuningOn.Checked = True Then
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                chkTuningOn.ForeColor = Color.Orange
                If _loopNumber = 0 Then
                    i2cWriteRegister(EvsanorR1.L0_KP.Address)
                Else
                    i2cWriteRegister(EvsanorR1.L1_KP.Address)
                End If

                chkTuningOn.ForeColor = Color.Black
            End If
        End If

        ' Resets the results to the -1 sentinel, so any result that CalculateBodePhaseGain does
        ' not assign is shown as "---" or "N/A" instead of a stale value.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()

        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            ' Crossover is held in Hz and shown in KHz, with Abs dropping any sign, e.g. 45000 is
            ' shown as "45.0".
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If

        ' Clears the busy marker so the next edit is handled.
        btnBodePlot.BackColor = Color.White

    End Sub

    ' ====================  Calculate Kp from Register   ==========================
    Private Sub CalculateKp()
        ' Decodes the 6-bit Kp code into a linear gain: a 4-bit exponent (BankNo) and a 2-bit
        ' mantissa Y, with gain (4 + Y) · 2^(BankNo − 9).
        Dim RegValue As Integer
        Dim RegBin, RegBin1, RegBin2 As String
        Dim BankNo, X, Y As Single

        ' ModifyKp adjusts the spinner code for the phase count before decoding, so numberOfPhases
        ' must already be current.
        RegValue = ModifyKp(ToInt32(nudKp.Value), numberOfPhases)

        RegBin = Int2Bin(RegValue, 6)

        ' Substring needs at least six characters from Int2Bin. With a six-digit binary string,
        ' code 37 ("100101") gives BankNo 9 and Y 1.
        RegBin1 = RegBin.Substring(0, 4)
        RegBin2 = RegBin.Substring(4, 2)

        BankNo = Bin2Int(RegBin1, False)
        Y = Bin2Int(RegBin2, False)
        X = 4 + Y

        ' Continuing the example: X = 5 and Kp = 5 · 2^0 = 5. Since X is 4 to 7 and BankNo is 0 to
        ' 15, Kp ranges from 4·2^-9 up to 7·2^6 = 448 and is never zero, so the Log10 in the
        ' callers stays finite.
        Kp = X * 2 ^ (BankNo - 9)
    End Sub

#End Region


#Region "Ki"

    ' ====================  Refresh Setting   ==========================
    Private Sub nudKi_ValueChanged(sender As Object, e As EventArgs) Handles nudKi.ValueChanged

        ' Same loading and busy guards as the Kp handler, with the same orange-button protocol.
        If Not formLoaded Then Exit Sub
        If btnBodePlot.BackColor = Color.Orange Then Exit Sub

        btnBodePlot.BackColor = Color.Orange

        CalculateKi()
        lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"

        If _loopNumber = 0 Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KI, ToInt32(nudKi.Value))
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KI, ToInt32(nudKi.Value))
        End If

        ' The Ki path has the same order as Kp: label, register image, gain/zero/pole
        ' recomputation, optional I2C write, then the Bode refresh.
        CalculateGainZeroPole()

        If chkTuningOn.Checked = True Then
            ' Unlike the Kp handler, the checkbox colour is left unchanged around this write.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(EvsanorR1.L0_KI.Address)
                Else
                    i2cWriteRegister(EvsanorR1.L1_KI.Address)
                End If
            End If
        End If

        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()

        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If

        btnBodePlot.BackColor = Color.White

    End Sub

    ' ====================  Calculate Ki from Register   ==========================
    Private Sub CalculateKi()
        ' Decodes the Ki code in the same 4-bit exponent / 2-bit mantissa format as Kp, but from
        ' the raw spinner code without any phase adjustment and with a much larger offset of −21.
        Dim RegValue As Integer
        Dim RegBin, RegBin1, RegBin2 As String
        Dim BankNo, X, Y As Single

        RegValue = ToInt32(nudKi.Value)

        RegBin = Int2Bin(RegValue, 6)

        RegBin1 = RegBin.Substring(0, 4)
        RegBin2 = RegBin.Substring(4, 2)

        BankNo = Bin2Int(RegBin1, False)
        Y = Bin2Int(RegBin2, False)
        X = 4 + Y

        ' Code 37 gives BankNo 9 and X 5, so ki = 5 · 2^-12 ≈ 0.00122, shown as -58.3 dB.
        ki = X * 2 ^ (BankNo - 21)
    End Sub

#End Region

#Region "Kd"

    ' ====================  Refresh Setting   ==========================
    Private Sub nudKd_ValueChanged(sender As Object, e As EventArgs) Handles nudKd.ValueChanged

        ' Same loading and busy guards as the Kp and Ki handlers.
        If formLoaded = False Then Exit Sub
        If btnBodePlot.BackColor = Color.Orange Then Exit Sub

        btnBodePlot.BackColor = Color.Orange

        ' CalculateKd is called before the register update, matching the order used for Kp and Ki.
        CalculateKd()
        lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"

        If _loopNumber = 0 Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KD, ToInt32(nudKd.Value))
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KD, ToInt32(nudKd.Value))
        End If

        CalculateGainZeroPole()

        ' Pushes the Kd register to the device only when live tuning is enabled and i2cOK equals
        ' 2.
        If chkTuningOn.Checked = True Then
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(EvsanorR1.L0_KD.Address)
                Else
                    i2cWriteRegister(EvsanorR1.L1_KD.Address)
                End If
            End If
        End If

        ' The Kd change resets the margins to the -1 sentinel and refreshes the plot and margin
        ' boxes, exactly as the Kp and Ki handlers do.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()

        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If

        ' Releases the busy marker for the next coefficient edit.
        btnBodePlot.BackColor = Color.White

    End Sub

#End Region

End Class
