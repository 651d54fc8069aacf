Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl

    Private Sub CalculateKpole1()

        Dim kpole1IntOrg As Integer
        Dim tempstring As String
        Dim kpole1Mantissa As Single
        Dim kpole1Exp As Single
        Dim lpf1Times2T As Single

        kpole1IntOrg = ModifyKpoles(CInt(nudKpole1.Value), numberOfPhases)
        tempstring = Int2Bin(kpole1IntOrg, 4)
        kpole1Exp = Math.Floor(kpole1IntOrg / 4)
        kpole1Mantissa = kpole1IntOrg Mod 4
        ' The phase-adjusted code splits into exponent = code \ 4 and mantissa = code Mod 4. For
        ' example, nudKpole1 = 0 with one phase gives 4·2^-9 = 0.0078125, and lpf1 =
        ' 0.0078125·48,000,000 / (π·√3.96869) ≈ 59.9 kHz.
        lpf1Times2T = (4 + kpole1Mantissa) * 2 ^ (kpole1Exp - 9)
        ' The square root is real only while lpf1Times2T stays below about 0.828, the positive
        ' root of 4 − 4x − x².
        lpf1 = (lpf1Times2T * 48000000) / (Math.PI * ((4 - 4 * lpf1Times2T - lpf1Times2T ^ 2) ^ 0.5))

    End Sub

    Private Sub nudKpole2_ValueChanged(sender As Object, e As System.EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded Then
            CalculateKpole2() ' calculate lpf2 value given the value of Kpole2 and number of phases
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") + " KHz"

            ' ************************* send new parameters to uC and update lower/upper bounds
            CalculateGainZeroPole()         '--- update bounds
            If chkTuningOn.Checked Then        '--- controller runs only if automatic tuning is checked
                ' Loop 0 writes L0_KPOLE2. Any other _loopNumber writes L1_KPOLE2.
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE2, nudKpole2.Value)   '--- send to I2C or SPI bus
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE2, nudKpole2.Value)   '--- send to I2C or SPI bus
                End If

                ' Only when i2cOK equals 2 is the register also written by address and the check
                ' box turned orange.
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L0_KPOLE2.Address)
                    Else
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L1_KPOLE2.Address)
                    End If
                End If
            End If

            ' The margins are reset to -1 so that a phase or gain margin not found in this pass
            ' shows as N/A, not the previous plot's value.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()

        End If

    End Sub

    Private Sub CalculateKpole2()

        Dim kpole2IntOrg As Integer
        Dim tempstring As String
        Dim kpole2Mantissa As Single
        Dim kpole2Exp As Single
        Dim lpf2Times2T As Single

        kpole2IntOrg = ModifyKpoles(CInt(nudKpole2.Value), numberOfPhases)
        tempstring = Int2Bin(kpole2IntOrg, 4)
        kpole2Exp = Math.Floor(kpole2IntOrg / 4)
        kpole2Mantissa = kpole2IntOrg Mod 4
        ' Kpole2 uses exponent offset −8 and 24,000,000, so the same code gives twice the
        ' lpf1Times2T of Kpole1. Code 0 gives 0.015625 and lpf2 ≈ 60.2 kHz. The square-root limit
        ' of about 0.828 applies here too.
        lpf2Times2T = (4 + kpole2Mantissa) * 2 ^ (kpole2Exp - 8)
        lpf2 = (lpf2Times2T * 24000000) / (Math.PI * ((4 - 4 * lpf2Times2T - lpf2Times2T ^ 2) ^ 0.5))

    End Sub

    ''' <summary>
    ''' This subtracts a per-phase-count offset and clamps at 0, and ScaleUpKp adds the same table
    ''' back, so the two tables must stay identical. For example, with 4 phases nudKp 40 becomes
    ''' code 24, and ScaleUpKp(24) = 40. A phase count outside 1 to 16 gets no offset.
    ''' </summary>
    Private Function ModifyKp(ByVal nudKpValue As Integer, ByVal numberOfPhases As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                nudKpValue = nudKpValue
            Case 2
                nudKpValue -= 8
            Case 3
                nudKpValue -= 13
            Case 4
                nudKpValue -= 16
            Case 5
                nudKpValue -= 19
            Case 6
                nudKpValue -= 21
            Case 7
                nudKpValue -= 22
            Case 8
                nudKpValue -= 24
            Case 9
                nudKpValue -= 25
            Case 10
                nudKpValue -= 27
            Case 11
                nudKpValue -= 28
            Case 12
                nudKpValue -= 29
            Case 13
                nudKpValue -= 30
            Case 14
                nudKpValue -= 30
            Case 15
                nudKpValue -= 31
            Case 16
                nudKpValue -= 32
        End Select

        If nudKpValue < 0 Then
            nudKpValue = 0
        End If

        Return nudKpValue

    End Function

    ''' <summary>
    ''' This uses the same scheme with the Kd table and is paired with ScaleUpKd. The clamp breaks
    ''' the round trip: with 2 phases nudKd 10 becomes 0, and ScaleUpKd(0) gives 16.
    ''' </summary>
    Private Function ModifyKd(ByVal nudKdValue As Integer, ByVal numberOfPhases As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                nudKdValue = nudKdValue
            Case 2
                nudKdValue -= 16
            Case 3
                nudKdValue -= 25
            Case 4
                nudKdValue -= 32
            Case 5
                nudKdValue -= 37
            Case 6
                nudKdValue -= 41
            Case 7
                nudKdValue -= 45
            Case 8
                nudKdValue -= 48
            Case 9
                nudKdValue -= 51
            Case 10
                nudKdValue -= 53
            Case 11
                nudKdValue -= 55
            Case 12
                nudKdValue -= 57
            Case 13
                nudKdValue -= 59
            Case 14
                nudKdValue -= 61
            Case 15
                nudKdValue -= 63
            Case 16
                nudKdValue -= 64
        End Select

        If nudKdValue < 0 Then
            nudKdValue = 0
        End If

        Return nudKdValue

    End Function

    ''' <summary>
    ''' Unlike ModifyKp and ModifyKd, this adds the offset. Phase counts of 8 and above all get +6,
    ''' and 0 or less gets none. It uses the same table as ScaleUpKpole but does not cap at 15, so
    ''' the decoded code can exceed 15.
    ''' </summary>
    Private Function ModifyKpoles(ByVal nudKpolesValue As Integer, ByVal numberOfPhases As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                nudKpolesValue = nudKpolesValue
            Case 2
                nudKpolesValue += 2
            Case 3
                nudKpolesValue += 3
            Case 4
                nudKpolesValue += 4
            Case 5
                nudKpolesValue += 4
            Case 6
                nudKpolesValue += 5
            Case 7
                nudKpolesValue += 5
            Case Is >= 8
                nudKpolesValue += 6
        End Select

        Return nudKpolesValue

    End Function

    Private Sub btnPoleZero2Pid_Click(sender As System.Object, e As System.EventArgs) Handles btnPoleZero2Pid.Click
        Try
            ' Kp must be set first because PoleZero2Ki and PoleZero2Kd decode the Kp code from
            ' nudKp. If these lines were reordered, Ki and Kd would be sized from the previous Kp.
            SetValue(nudKp, ScaleUpKp(PoleZero2Kp()))
            SetValue(nudKi, PoleZero2Ki())
            SetValue(nudKd, ScaleUpKd(PoleZero2Kd()))
            SetValue(nudKpole1, PoleZero2Kpole1() - ModifyKpoles(0, numberOfPhases))
            SetValue(nudKpole2, PoleZero2Kpole2() - ModifyKpoles(0, numberOfPhases))

            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Pole/Zero to PID")
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
        End Try

    End Sub

    Private Sub CalculateGainZeroPole()

        Pid2Gain()
        Pid2Zero()
        Pid2Pole1()
        Pid2Pole2()

    End Sub

    ''' <summary>
    ''' This searches all 128 7-bit codes for the Kp value nearest 10^(dB/20). The strict &lt; keeps
    ''' the lowest code on a tie. For example, 0 dB asks for 1.0, which is met exactly by exponent
    ''' 5, mantissa 0 (16·2^-4).
    ''' </summary>
    Private Function PoleZero2Kp() As Integer

        Dim AOLOverKP As Single
        Dim kpmantissa As Single
        Dim kpexp As Single
        Dim tempstring As String
        Dim kpValue As Single
        Dim i As Integer
        Dim difference As Single
        Dim minimumDifference As Single
        Dim index As Single

        index = 0

        'set this value higher to increase PLL BW
        'get AOLSetting / KPValue
        AOLOverKP = 10 ^ (nudPoleZeroGain.Value / 20)

        For i = 0 To 127
            'Closest value
            tempstring = Int2Bin(i, 7)
            kpexp = Bin2Int(tempstring.Substring(0, 4), False)
            kpmantissa = Bin2Int(tempstring.Substring(4, 3), False)
            ' The first four characters are the exponent and the last three the mantissa. Code 0
            ' decodes to 16·2^-9 = 0.03125 and code 127 to 23·2^6 = 1472, which bounds the gains
            ' this search can reach.
            kpValue = (16 + kpmantissa) * (2 ^ (kpexp - 9))

            difference = Math.Abs(kpValue - AOLOverKP)

            If i = 0 Then minimumDifference = difference
            If difference < minimumDifference Then
                minimumDifference = difference
                index = i
            End If


        Next

        Return index

    End Function

    Private Function PoleZero2Ki() As Integer

        Dim i As Integer
        Dim TI As Single
        Dim AOLOverKI As Single
        Dim tempstring As String
        Dim kimantissa As Single
        Dim kiexp As Single
        Dim kiValue As Single
        Dim a1 As Single
        Dim z1 As Single
        Dim z2 As Single
        Dim Kp As Single
        Dim kpexp As Single
        Dim kpmantissa As Single
        Dim difference As Single
        Dim minimumDifference As Single
        Dim index As Single
        Dim wcoActual As Single

        index = 0
        TI = 1 / 48000000
        z1 = nudZero1.Value * 1000
        z2 = nudZero2.Value * 1000
        a1 = 1 / (z1 * z2)
        ' Kp is decoded from the current nudKp through ModifyKp, not from a freshly searched code.
        Dim tempkp As String = Int2Bin(ModifyKp(nudKp.Value, numberOfPhases), 7)
        kpexp = Bin2Int(tempkp.Substring(0, 4), False)
        kpmantissa = Bin2Int(tempkp.Substring(4, 3), False)
        Kp = (16 + kpmantissa) * (2 ^ (kpexp - 9))

        Dim b1 As Single = (-a1 * (z1 + z2))
        ' Expanding a1 and b1 gives (z1 + z2) / (z1·z2·2π·Kp).
        wcoActual = -b1 / (Kp * 2 * Math.PI)

        AOLOverKI = TI / wcoActual

        For i = 0 To 127
            'Closest value
            tempstring = Int2Bin(i, 7)
            kiexp = Bin2Int(tempstring.Substring(0, 4), False)
            kimantissa = Bin2Int(tempstring.Substring(4, 3), False)
            ' Ki codes use exponent offset −19, so code 0 is 16·2^-19 ≈ 3.05e-5.
            kiValue = (16 + kimantissa) * (2 ^ (kiexp - 19))

            difference = Math.Abs(kiValue - AOLOverKI)

            If i = 0 Then minimumDifference = difference
            If difference < minimumDifference Then
                minimumDifference = difference
                index = i
            End If
        Next

        Return index

    End Function

    Private Function PoleZero2Kd() As Integer

        Dim i As Integer
        Dim TI As Single
        Dim AOLOverKD As Single
        Dim tempstring As String
        Dim kdmantissa As Single
        Dim kdexp As Single
        Dim Kd As Single
        Dim a1 As Single
        Dim z1 As Single
        Dim z2 As Single
        Dim Kp As Single
        Dim kpexp As Single
        Dim kpmantissa As Single
        Dim difference As Single
        Dim index As Single
        Dim minimumDifference As Single
        Dim b1 As Single
        Dim wcoActual As Single

        index = 0
        TI = 1 / 48000000
        z1 = nudZero1.Value * 1000
        z2 = nudZero2.Value * 1000
        a1 = 1 / (z1 * z2)

        Dim tempkp As String = Int2Bin(ModifyKp(nudKp.Value, numberOfPhases), 7)

        kpexp = Bin2Int(tempkp.Substring(0, 4), False)
        kpmantissa = Bin2Int(tempkp.Substring(4, 3), False)
        Kp = (16 + kpmantissa) * (2 ^ (kpexp - 9))

        b1 = (-a1 * (z1 + z2))
        ' This reduces to Kp / (2π·(z1 + z2)), and AOLOverKD is that value times 48,000,000.
        wcoActual = -a1 * Kp / (2 * Math.PI * b1)

        AOLOverKD = wcoActual / TI

        For i = 0 To 127
            'Closest value
            tempstring = Int2Bin(i, 7)
            kdexp = Bin2Int(tempstring.Substring(0, 4), False)
            kdmantissa = Bin2Int(tempstring.Substring(4, 3), False)
            ' Kd codes use offset −4, so code 0 is 1.0 and code 127 is 23·2^11 = 47,104.
            Kd = (16 + kdmantissa) * (2 ^ (kdexp - 4))

            difference = Math.Abs(Kd - AOLOverKD)

            If i = 0 Then minimumDifference = difference
            If difference < minimumDifference Then
                minimumDifference = difference
                index = i
            End If
        Next

        Return index

    End Function

    Private Function PoleZero2Kpole1() As Integer

        Dim wp As Single
        Dim i As Integer
        Dim p1 As Single
        Dim p2 As Single
        Dim omega1Times2T As Single
        Dim tempstring As String
        Dim omega1Mantissa As Single
        Dim omega1Exp As Single
        Dim omega1Actual As Single
        Dim difference As Single
        Dim index As Single
        Dim minimumDifference As Single
        Dim B0 As Single

        index = 0

        wp = nudPole1.Value * 1000
        ' B0, p1 and p2 are the coefficients of the CalculateKpole1 formula solved for
        ' lpf1Times2T: (48,000,000² + π²·wp²)·x² + 4π²·wp²·x − 4π²·wp² = 0. Because p2 = −p1 the
        ' discriminant is never negative, and the + root is the positive one. wp = 0 gives x = 0,
        ' which selects code 0.
        B0 = (2304000000000000.0# + 9.8696044010893586 * wp * wp)
        p1 = 39.478417604357432 * wp * wp
        p2 = -1 * p1
        omega1Actual = (-1 * p1 + Math.Sqrt(p1 * p1 - 4 * B0 * p2)) / (2 * B0)

        For i = 0 To 15
            'find closest value to the actual omega that we need to implement
            tempstring = Int2Bin(i, 4)
            omega1Exp = Bin2Int(tempstring.Substring(0, 2), False)
            omega1Mantissa = Bin2Int(tempstring.Substring(2, 2), False)
            ' The four-bit code has two exponent bits and two mantissa bits, the same split
            ' CalculateKpole1 gets from \ 4 and Mod 4. The range is 4·2^-9 ≈ 0.0078 to 7·2^-6 ≈
            ' 0.109.
            omega1Times2T = (4 + omega1Mantissa) * (2 ^ (omega1Exp - 9))

            difference = Math.Abs(omega1Times2T - omega1Actual)

            If i = 0 Then minimumDifference = difference
            If difference < minimumDifference Then
                minimumDifference = difference
                index = i
            End If
        Next
        Return index

    End Function

    Private Function PoleZero2Kpole2() As Integer

        Dim wp As Single
        Dim i As Integer
        Dim p1 As Single
        Dim p2 As Single
        Dim omega3Times2T As Single
        Dim tempstring As String
        Dim omega3Mantissa As Single
        Dim omega3Exp As Single
        Dim difference As Single
        Dim index As Single
        Dim minimumDifference As Single
        Dim omega3Actual As Single
        Dim B0 As Single

        index = 0

        wp = nudPole2.Value * 1000
        ' This is the same quadratic as PoleZero2Kpole1 with 24,000,000² in place of 48,000,000²,
        ' matching the sample rate in CalculateKpole2.
        B0 = (576000000000000.0# + 9.8696044010893586 * wp * wp)
        p1 = 39.478417604357432 * wp * wp
        p2 = -1 * p1
        omega3Actual = (-1 * p1 + Math.Sqrt(p1 * p1 - 4 * B0 * p2)) / (2 * B0)

        For i = 0 To 15
            'find closest value to the actual omega that we need to implement
            tempstring = Int2Bin(i, 4)
            omega3Exp = Bin2Int(tempstring.Substring(0, 2), False)
            omega3Mantissa = Bin2Int(tempstring.Substring(2, 2), False)
            ' With offset −8 the range is 0.015625 to 7·2^-5 ≈ 0.219.
            omega3Times2T = (4 + omega3Mantissa) * (2 ^ (omega3Exp - 8))

            difference = Math.Abs(omega3Times2T - omega3Actual)

            If i = 0 Then minimumDifference = difference
            If difference < minimumDifference Then
                minimumDifference = difference
                index = i
            End If
        Next
        Return index

    End Function

    Private Function ScaleUpKp(ByVal value As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value += 8
            Case 3
                value += 13
            Case 4
                value += 16
            Case 5
                value += 19
            Case 6
                value += 21
            Case 7
                value += 22
            Case 8
                value += 24
            Case 9
                value += 25
            Case 10
                value += 27
            Case 11
                value += 28
            Case 12
                value += 29
            Case 13
                value += 30
            Case 14
                value += 30
            Case 15
                value += 31
            Case 16
                value += 32
        End Select

        Return value

    End Function

    Private Function ScaleUpKd(ByVal value As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value += 16
            Case 3
                value += 25
            Case 4
                value += 32
            Case 5
                value += 37
            Case 6
                value += 41
            Case 7
                value += 45
            Case 8
                value += 48
            Case 9
                value += 51
            Case 10
                value += 53
            Case 11
                value += 55
            Case 12
                value += 57
            Case 13
                value += 59
            Case 14
                value += 61
            Case 15
                value += 63
            Case 16
                value += 64
        End Select

        Return value

    End Function

    Private Function ScaleUpKpole(ByVal value As Integer) As Integer

        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value += 2
            Case 3
                value += 3
            Case 4
                value += 4
            Case 5
                value += 4
            Case 6
                value += 5
            Case 7
                value += 5
            Case Is >= 8
                value += 6
        End Select

        If value > 15 Then Return 15 Else Return value

    End Function

    Private Sub Pid2Gain()

        Dim Kp As Single
        Dim KpMantissa As Single
        Dim KpExp As Single
        Dim outputstring As String
        Dim tempKp As Integer

        tempKp = ModifyKp(nudKp.Value, numberOfPhases)
        outputstring = Int2Bin(tempKp, 7)
        KpExp = Bin2Int(outputstring.Substring(0, 4), False)
        KpMantissa = Bin2Int(outputstring.Substring(4, 3), False)
        ' This is the inverse of PoleZero2Kp. The decoded gain is shown in dB rounded to a whole
        ' number, so Kp = 1 shows as 0 dB.
        Kp = (16 + KpMantissa) * (2 ^ (KpExp - 9))
        'ignore the Z part for now.
        SetValue(nudPoleZeroGain, Math.Round(20 * (Math.Log10(Kp))))
    End Sub

    Private Sub Pid2Zero()

        Try
            Dim Ti As Single
            Dim Tz1n As Single
            Dim Tzn As Single
            Dim Tz1 As Single
            Dim Tz2 As Single

            Ti = 1 / 48000000                ' Sample Period
            Tz1n = Ti / ki
            Tzn = Kd / 12000000.0            ' Normalized Z0
            ' Tz1 and Tz2 are the roots of a·t² + b·t + 1 = 0, and with a > 0 Tz1 is the smaller.
            ' This step reads the Kp, ki and Kd fields, not the numeric boxes. Any exception is
            ' swallowed, leaving the remaining zero fields unchanged.
            Dim a As Single = 4 * Math.PI ^ 2 * Tzn * Tz1n
            Dim b As Single = -Kp * Tz1n * 2 * Math.PI
            Dim c As Single = 1
            Tz1 = (-b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)
            Tz2 = (-b + Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)

            SetValue(nudZero1, Tz1 / 1000)
            SetValue(nudZero2, Tz2 / 1000)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Pid2Pole1()

        Dim wp1 As Single
        Dim sampleRate As Single
        Dim Tp1times2T As Single
        Dim tempKpole1 As Integer

        tempKpole1 = ModifyKpoles(nudKpole1.Value, numberOfPhases)
        Dim omega1ExpInt As Single = Math.Floor(tempKpole1 / 4)
        Dim omega1MantissaInt As Single = tempKpole1 Mod 4
        Tp1times2T = (4 + omega1MantissaInt) * 2 ^ (omega1ExpInt - 9)
        sampleRate = 48000000
        ' This is the same formula as CalculateKpole1, with the result shown in kHz.
        wp1 = Tp1times2T * sampleRate / (Math.PI * Math.Sqrt(4 - 4 * Tp1times2T - Tp1times2T * Tp1times2T))

        Try
            SetValue(nudPole1, wp1 / 1000)
        Catch ex As Exception
            ' Did not find the correct value, change to default:
            SetValue(nudPole1, 1)
        End Try

    End Sub

    Private Sub Pid2Pole2()

        Dim wp2 As Single
        Dim sampleRate As Single
        Dim Tp2times2T As Single
        Dim omega3ExpInt As Single
        Dim omega3MantissaInt As Single

        Dim tempKpole2 As Integer = ModifyKpoles(nudKpole2.Value, numberOfPhases)
        omega3ExpInt = Math.Floor(tempKpole2 / 4)
        omega3MantissaInt = tempKpole2 Mod 4
        Tp2times2T = (4 + omega3MantissaInt) * 2 ^ (omega3ExpInt - 8)
        sampleRate = 24000000
        wp2 = Tp2times2T * sampleRate / (Math.PI * Math.Sqrt(4 - 4 * Tp2times2T - Tp2times2T * Tp2times2T))

        Try
            ' nudPole2 is rounded to whole kHz, while nudPole1 keeps its fraction.
            SetValue(nudPole2, Math.Round(wp2 / 1000))
        Catch ex As Exception
            'Did not find the correct value, Change to default:
            SetValue(nudPole2, 1)
        End Try

    End Sub

#Region "Bode plot calculations"

    Private Sub btnBodePlot_Click(sender As System.Object, e As System.EventArgs) Handles btnBodePlot.Click
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
    End Sub

    Private Sub CalculateBodePhaseGain()     '--- draw Bode plot

        Dim wcoPhaseGain As stBode

        Try

            '--- draw 400-points Bode plot from 1Khz to 1Mhz
            Dim lastGain As Single = 1      '--- we will check if the last gain has the opposite sign, meaning we have crossed the 0 axis. Used to find wCO
            Dim lastPhase As Single = 1     '--- we will check if the last Phase has the opposite sign, meaning we have crossed the 0 axis. Used to find wPM0
            Dim foundGainMargin As Boolean = False     '--- found gain margin

            Dim wcoResult As Single
            Dim wcoStart As Integer = 1000      'Integer to avoid increments of less than 1 Hz
            Dim wcoEnd As Integer = 1000000     'Integer to avoid increments of less than 1 Hz
            Dim numberOfPoints As Integer = 400  'user defined
            ' The loops run 0 To numberOfPoints, which is 401 samples. bodePhase and bodeGain must
            ' hold at least that many entries. Otherwise the index error is swallowed by the
            ' Catch, and the chart and text boxes keep their old contents.
            Dim wco(numberOfPoints) As Single    '(Phase and magnitude might have 1 extra point)
            Dim fco(numberOfPoints) As Single    '(Phase and magnitude might have 1 extra point)
            Dim WcoTimes2T(numberOfPoints) As Single    '(Phase and magnitude might have 1 extra point)
            ' The logs are stored as Integer, so wcoStart and wcoEnd must stay powers of ten with
            ' a power-of-ten ratio. Other values would be rounded.
            Dim logWcoStart As Integer = Math.Log10(wcoStart)    '--- Bode plot is a Log scale answer
            Dim logWcoRange As Integer = Math.Log10(wcoEnd / wcoStart)  '--- Log of range

            Dim zcoMax(400) As System.Numerics.Complex  '--- ZCO: Complex value containing magnitude, phase and real and imaginary parts

            For i As Integer = 0 To numberOfPoints
                ' The grid is log-spaced. With start 3 and range 3, i = 200 gives 10^4.5 ≈ 31,623
                ' Hz, and neighbouring points differ by a factor of 10^(3/400) ≈ 1.0174.
                wco(i) = 10 ^ (logWcoStart + i * (logWcoRange / numberOfPoints)) '--- step for wco
                fco(i) = wco(i) / 1000 '--- x-axis in kHz
                WcoTimes2T(i) = 2 * Math.PI * wco(i)   '--- angular frequency
            Next

            bodeCrossoverFreq = -1  '--- -1 until the crossover frequency is found
            ZoutMax = 0
            ZoutOLMax = 0
            For i As Integer = 0 To numberOfPoints
                '--- phase first, find crossing point of the x-axis
                wcoPhaseGain = CalculateWcoPhaseGain(WcoTimes2T(i))  '--- calculate gain and phase of H(z)
                bodePhase(i) = wcoPhaseGain.Phase       '--- store phase
                bodeGain(i) = wcoPhaseGain.Gain         '--- store gain

                ' Only the first gain sign change is refined, because bodeCrossoverFreq is no longer -1
                ' after it. The i > 0 test keeps the seeded lastGain from counting as a crossing.
                If bodeGain(i) * lastGain < 0 And i > 0 And bodeCrossoverFreq = -1 Then      ' does it change sign from last cycle
                    wcoResult = FindCrossoverFreq(WcoTimes2T(i - 1), WcoTimes2T(i))
                    ' FindCrossoverFreq works in angular frequency, so dividing by 2π gives Hz.
                    ' The phase margin is evaluated at the angular value.
                    bodeCrossoverFreq = wcoResult / (2 * Math.PI)
                    '--- Once that we findout Wco, we find the phase margin. We can simply do this by evaluating the function at the result
                    bodePhaseMargin = Math.Abs(CalculateWcoPhaseGain(wcoResult).Phase)
                End If

                lastGain = bodeGain(i)

                ' Only the first phase sign change sets the gain margin, since foundGainMargin
                ' blocks later ones.
                If bodePhase(i) * lastPhase < 0 And foundGainMargin = False And i > 0 Then      '--- find WCO @ PM0 and evaluate loop gain at that frequency
                    wcoResult = FindWcoAtPM0(WcoTimes2T(i - 1), WcoTimes2T(i))
                    bodeGainMargin = CalculateWcoPhaseGain(wcoResult).Gain
                    foundGainMargin = True
                End If

                lastPhase = bodePhase(i)
            Next

            '--- Bode plot
            chtBodePlot.Series(0).Points.DataBindXY(fco, bodeGain)
            chtBodePlot.Series(1).Points.DataBindXY(fco, bodePhase)

            '--- Bode information
            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If

            If bodePhaseMargin = -1 Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
            End If

            If bodeGainMargin = -1 Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Function FindCrossoverFreq(ByVal wLower As Single, ByVal wUpper As Single) As Single

        'used the fact that a system gain must be monotonic between these 2 points.
        Dim i As Integer
        Dim wDelta As Single        '--- X: result of wLower - wUpper divided in number of points
        Dim zcoGain As Single         '--- gain at LOS
        Dim lastGain As Single      '--- gain at LOS when evaluating last point
        Dim resultingW As Single    '--- result of: 2* Pi *  f

        '--- Find which point in the Bode plot the gain (Y value) changes sign
        wDelta = (wUpper - wLower) * 0.1          '--- w-axis step (10 points)
        ' Starting one step below wLower makes the first pass evaluate wLower itself, so eleven
        ' samples cover wLower to wUpper in tenths. With no sign change the result is wUpper. The
        ' result is the first sample past the crossing, so near 10 kHz the error is at most about
        ' 17 Hz against a grid step of about 174 Hz.
        resultingW = wLower - wDelta
        ' Because lastGain is seeded at 1, a negative gain at wLower ends the loop on the first
        ' pass and returns wLower. Only a crossing from positive to negative gain is refined.
        lastGain = 1             '--- Any value > 0 but not too big (saturation), in order to make a comparison 
        For i = 0 To 10
            resultingW = resultingW + wDelta     '--- x-axis value
            zcoGain = CalculateWcoPhaseGain(resultingW).Gain        '--- Gain at X

            '--- Search on the x-axis (value of X0) where y-axis value changes sign
            If zcoGain * lastGain < 0 Then
                '--- sign change. 0 point is (wcoLower+i*wDelta, 0) 
                Exit For
            End If
            lastGain = zcoGain
        Next

        Return resultingW

    End Function

    Private Function FindWcoAtPM0(ByVal wLower As Single, ByVal wUpper As Single) As Single

        '--- like above but we find the crossover of PM = 0
        Dim i As Integer
        Dim wDelta As Single           '--- W delta
        Dim zcoPhase As Single         '--- Phase at the current point
        Dim lastPhase As Single     '--- phase @ lastPoint
        Dim resultingWco As Single    '--- result of: 2* Pi *  f

        '--- Find which point in the Bode plot the phase (Y value) changes sign
        wDelta = (wUpper - wLower) * 0.1          '--- x-axis step
        resultingWco = wLower - wDelta
        ' Because lastPhase is seeded at 1, a negative phase at wLower returns wLower at once.
        ' Only a crossing from positive to negative phase is refined.
        lastPhase = 1             '--- Any value but 0
        '--- Loop 10 times breaking in between the 2 points where y changes sign from the phase plot
        For i = 0 To 10
            resultingWco = resultingWco + wDelta     '--- x-axis value

            '--- Search on the x-axis (value of X0) where y-axis value changes sign
            zcoPhase = CalculateWcoPhaseGain(resultingWco).Phase       '--- Phase at X-axis value resultingWco
            If zcoPhase * lastPhase < 0 Then
                '--- sign change. 0 point is (wcoLower+i*wDelta, 0) 
                Exit For
            End If
            lastPhase = zcoPhase
        Next

        Return resultingWco

    End Function

#End Region

End Class
