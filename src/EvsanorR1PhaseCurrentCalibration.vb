' Calibrates per-phase and whole-loop output current sensing on an EvsanorR1 device. It drives an
' electronic load through the VRTT tool, reads back the device's own current measurements and
' writes corrected gain and offset values. One click handler runs the whole sequence: it reads
' limits and PMBus settings, confirms the setup with the user and raises the overcurrent fault
' limit, then tunes each phase's gain and offset with phase gating on. It then tunes the loop's
' IOUT gain and offset, and repeats the whole pass once if anything changed. Progress goes to a
' text box and a log file through Log, and CleanupVRTT turns the load off, restores telemetry
' polling and closes that file on each explicit exit after the VRTT connection is made. The form
' also switches between this automatic view and a manual view of per-phase controls built at run
' time, and menu items choose which loop is tuned.
Imports System.IO
Imports System.Threading

Public Class EvsanorR1PhaseCurrentCalibration
    ''' <summary>
    ''' Copied once from SelectedDeviceIndex when the form loads, so every Device(...) lookup and
    ''' register call in a run addresses the device that was selected at that moment.
    ''' </summary>
    Dim deviceIndex As Integer
    ''' <summary>
    ''' Holds only the eight gain NumericUpDown controls built by SwitchViewManualMode; the offset
    ''' controls, labels and buttons are added to the form but not to this list.
    ''' </summary>
    Dim lstListOfPhaseGainNuds As New List(Of NumericUpDown)
    ''' <summary>
    ''' Guards SwitchViewManualMode so the dynamic controls are created only once; later switches
    ''' into manual mode only change visibility.
    ''' </summary>
    Dim manualControlsAlreadyLoaded As Boolean = False
    ''' <summary>
    ''' Set when a calibration run turns telemetry updates off, so CleanupVRTT turns them back on
    ''' only if this form was the one that disabled them.
    ''' </summary>
    Dim telemetryWasEnabled As Boolean = False
    ''' <summary>
    ''' Remembers CheckBoardStatus as it was before the run forced it to False; CleanupVRTT writes
    ''' it back.
    ''' </summary>
    Dim boardStatusWasEnabled As Boolean = False
    ''' <summary>
    ''' Log writer, created fresh at the start of each calibration run and closed by CleanupVRTT;
    ''' Log writes through it, so Log needs it open.
    ''' </summary>
    Dim oWrite As StreamWriter
    ''' <summary>
    ''' Zero-based index of the loop being tuned, passed to the pmb* calls and used to choose
    ''' loop-specific registers; it stays at the first loop until a loop menu item changes it.
    ''' </summary>
    Dim TargetLoopNumber As Integer = 0
    ''' <summary>
    ''' The loop not being tuned, kept opposite TargetLoopNumber by the two loop menu handlers; a
    ''' run switches it off if it is regulating.
    ''' </summary>
    Dim OtherLoopNumber As Integer = 1
    ''' <summary>
    ''' Index values for the two loops; comparing TargetLoopNumber with CONST_LOOP_NO_1 chooses
    ''' between the first-loop and second-loop registers throughout the run.
    ''' </summary>
    Const CONST_LOOP_NO_1 As Integer = 0
    Const CONST_LOOP_NO_2 As Integer = 1

    ''' <summary>
    ''' Basically the start of this form 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub EvsanorPhaseCurrentCalibration_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Captured here rather than read at each use, so the form stays bound to one device for
        ' its lifetime even if the global selection changes.
        deviceIndex = SelectedDeviceIndex

        ' Start in automatic mode; at this point no manual controls exist yet, so this only hides
        ' and re-shows the designer's controls.
        SwitchViewAutomaticMode()
    End Sub
    ''' <summary>
    ''' This is just here to make dynamically created buttons work. DO NOT MOVE
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub WriteButton_Click(sender As Object, e As EventArgs)
        ' Shows the phase index (0 to 7) stored in the clicked W button's Tag by
        ' SwitchViewManualMode; nothing is written to the device here.
        MsgBox(sender.tag)
    End Sub

    ''' <summary>
    ''' This is just here to make dynamically created buttons work. DO NOT MOVE
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ReadButton_Click(sender As Object, e As EventArgs)
        ' Same as WriteButton_Click: displays the Tag of the clicked R button and reads nothing
        ' from the device.
        MsgBox(sender.tag)
    End Sub

    ''' <summary>
    ''' Basically does 90% of this form's work. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCalibratePhaseCurrent_Click(sender As Object, e As EventArgs) Handles btnCalibratePhaseCurrent.Click
        Dim InitializeReturnValue As Integer = -1
        Dim WriteSuccess As Integer
        Dim LogPath As String

        'we do a little checking here
        If Device(deviceIndex).Family <> "EvsanorR1" Then
            ' Returns before the log file is opened and before any device access, so this exit
            ' needs no cleanup.
            MsgBox("This functionality is only available on Evsanor devices.")
            Exit Sub
        End If
        ' Resets the status colour, which the register-failure paths further down turn red.
        tssMessage.ForeColor = Color.Black

        ' Creating the StreamWriter with this path overwrites any earlier log;
        ' btnOpenLogFile_Click opens the same file.
        LogPath = Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log"
        oWrite = New StreamWriter(LogPath)
        ' Only the on-screen text needs clearing here, because the file was just recreated empty.
        ClearLog()

        Log("Opening connection to VRTT Tool....")
        ' The load is controlled through the VRTT tool for the whole run, so nothing is attempted
        ' on the device if this connection fails.
        InitializeReturnValue = InitializeVRTT(TargetLoopNumber)
        If InitializeReturnValue = -1 Then
            Log("Error while trying to connect to VRTT tool. Please check the log file located at """ & Application.StartupPath & "\OpenPower.log""")
            ' This exit closes the writer itself instead of calling CleanupVRTT, so no load-off
            ' command is sent; telemetry has not been touched yet, so there is nothing to restore.
            oWrite.Close()
            Cursor = Cursors.Arrow
            Exit Sub
        End If

        Log("Connection successful!")
        Log("")
        ' The wait cursor stays until CleanupVRTT sets the arrow back at the end or on an abort.
        Me.Cursor = Cursors.WaitCursor

        ' Both telemetry flags are saved before being cleared, so CleanupVRTT can restore exactly
        ' what was on before the run.
        If MainForm.tsmEnableTelemetryUpdate.Checked Then
            Log("Disabling automatic updates so they do not interfere with testing.")
            telemetryWasEnabled = True
            boardStatusWasEnabled = CheckBoardStatus
            MainForm.tsmEnableTelemetryUpdate.Checked = False
            CheckBoardStatus = False
            Log("")
        Else
            Log("Automatic Updates are already off.")
            Log("")
        End If

        Dim PhaseMax As Integer = 0
        Log("Finding the maximum number of phases for Loop " & TargetLoopNumber & "...")
        If TargetLoopNumber = CONST_LOOP_NO_1 Then
            ' Ceiling for the phase count is 2 raised to the register's Length, the same value
            ' used elsewhere as the bit count for Int2Bin; with a Length of 3 it is 8.
            Dim LOOP_1_PHASE_ACTIVE_MAX_HighestPossibleValue As Integer = 2 ^ EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX.Length

            ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
            ' Both registers store the phase count minus one, hence the +1, and the run tunes the
            ' smaller of the two counts. For example, a trim of 5 and a user value of 3 give
            ' counts 6 and 4, so PhaseMax is 4.
            Dim TrimMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM) + 1
            Log("Trim Max: " & TrimMax)

            ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX)
            Dim UserMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX) + 1
            Log("User Max: " & UserMax)

            If UserMax < TrimMax Then
                PhaseMax = UserMax
            Else
                PhaseMax = TrimMax
            End If
            Log("Phase Max: " & PhaseMax)

            ' PhaseMax - 1 is the raw register value again, compared with the ceiling computed
            ' above; the abort happens before any write to the device.
            If PhaseMax - 1 > LOOP_1_PHASE_ACTIVE_MAX_HighestPossibleValue Then
                CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                Exit Sub
            End If
        Else
            ' Same procedure as the first branch, using the second loop's PHASE_ACTIVE_MAX and
            ' PHASE_ACTIVE_MAX_TRIM registers.
            Dim LOOP_2_PHASE_ACTIVE_MAX_HighestPossibleValue As Integer = 2 ^ EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX.Length

            ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
            Dim TrimMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM) + 1
            Log("Trim Max: " & TrimMax)

            ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX)
            Dim UserMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX) + 1
            Log("User Max: " & UserMax)

            If UserMax < TrimMax Then
                PhaseMax = UserMax
            Else
                PhaseMax = TrimMax
            End If
            Log("Phase Max: " & PhaseMax)

            If PhaseMax - 1 > LOOP_2_PHASE_ACTIVE_MAX_HighestPossibleValue Then
                CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                Exit Sub
            End If
        End If

        Log("")

        ' Holds the return code of each checked WriteWordRegister or ReadRegister call; any
        ' nonzero value aborts the run through CleanupVRTT.
        WriteSuccess = 0

        ' The stored PMBus address is doubled before being passed to the pmb* calls; the
        ' confirmation dialog divides it by 2 again for display.
        Dim PMBus_Address As Byte = Device(deviceIndex).LoopNumber(TargetLoopNumber).PMBusAddress * 2
        Dim i2c_Address As Byte = Device(deviceIndex).i2cAddress

        ' OPERATION and ON_OFF_CONFIG are saved so they can be written back after the run; only
        ' the normal end of the run restores them, and the aborts leave them as last written.
        Dim LoopOrgOPS As Byte = pmbReadByte(PMBus_Address, TargetLoopNumber, &H1) 'op
        Dim LoopOrgOnOffConfig As Byte = pmbReadByte(PMBus_Address, TargetLoopNumber, &H2) 'onoff
        Dim VoutModeExponent As Integer = 0
        Dim VoutMode As Byte = pmbReadByte(PMBus_Address, TargetLoopNumber, &H20) 'voutmode
        Dim VoutMode_Bin As String = Int2Bin(VoutMode, 8)
        ' VOUT_MODE's low five bits hold the exponent for linear-format VOUT readings, and PMBus
        ' defines that field as two's complement. Cutting the 8-character binary string after
        ' three characters keeps those bits: 0x17 gives 00010111, then 10111, which is -9.
        VoutModeExponent = Bin2Int(VoutMode_Bin.Substring(3), True)

        ReadRegister(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, EvsanorR1RegisterList.EvsanorR1.L0_ICC_MAX, EvsanorR1RegisterList.EvsanorR1.L1_ICC_MAX))
        ' ICC_MAX of the tuned loop sets the three load levels for the loop slope test and appears
        ' in the confirmation dialog.
        Dim Icc_Max As Single = GetWordRegisterValue(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, EvsanorR1RegisterList.EvsanorR1.L0_ICC_MAX, EvsanorR1RegisterList.EvsanorR1.L1_ICC_MAX))

        ' Int truncates. With Icc_Max = 100 the points are 10, 50 and 100 A; with 35 they are 3,
        ' 17 and 35 A.
        Dim LowestIout As Integer = Int(Icc_Max * 0.1)
        Dim MiddleIout As Integer = Int(Icc_Max * 0.5)
        Dim HighestIout As Integer = Int(Icc_Max * 1.0)

        ' All three points feed the loop slope fit, while LowestIout alone is reused for the loop
        ' offset check.
        Dim IoutTuningPoints() As Integer = {LowestIout, MiddleIout, HighestIout}
        'step 1

        Dim StoreIoutLimit() As Byte
        Dim StoredIoutLimitHex As String
        Dim StoredIoutLimit As Single

        Log("Read and record IOUT_OC_FAULT_LIMIT")
        ' Byte 0 is the low byte and byte 1 the high byte. The raw pair is kept so the exact
        ' original word can be written back before the loop-level tests.
        StoreIoutLimit = pmbReadWord(PMBus_Address, TargetLoopNumber, &H46) 'iout_oc_fault_limit
        StoredIoutLimitHex = Hex(StoreIoutLimit(1)).PadLeft(2, "0") & _
                                       Hex(StoreIoutLimit(0)).PadLeft(2, "0")
        StoredIoutLimit = LinearDataFormat2Value(StoreIoutLimit)

        ' The returned string is four hex digits for 42 A. The first two digits become the high
        ' byte and the last two the low byte, matching the low-then-high order pmbWriteWord takes.
        Dim NewIoutLimitValue As String = cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat("Evsanor", 42, 0)
        Dim OrigIoutLimitLowByte As Byte = CByte("&H" & NewIoutLimitValue.Substring(2))
        Dim OrigIoutLimitHighByte As Byte = CByte("&H" & NewIoutLimitValue.Substring(0, 2))

        Log("Read and record IOUT_OC_WARN_LIMIT")
        Dim StoredIoutWarnLimit As Single = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H4A))

        Dim VoutOrg As Single = 0
        ' READ_VOUT uses the VOUT_MODE exponent found above. Both it and READ_VIN are used only
        ' for the confirmation dialog and the input current estimate.
        VoutOrg = LinearDataFormat2Vout(pmbReadWord(PMBus_Address, TargetLoopNumber, &H8B), VoutModeExponent, False)

        Dim Vin As Single = 0
        Vin = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H88))

        Dim buttonResponse As MsgBoxResult
        ' The expected input current is Vout × Icc_Max ÷ Vin with a 20% margin, for example 1.0 V
        ' × 100 A ÷ 12 V × 1.2 = 10.00 A. DefaultButton2 makes No the default, so pressing Enter
        ' cancels.
        buttonResponse = MsgBox(
            "Test is ready to begin. Please take a moment to verify that the following information match your settings and that all equipment is properly set. " _
            & Environment.NewLine &
            "If you do not, there is a chance that you will release the magic smoke from your device, causing catastrophic failure." _
            & Environment.NewLine & Environment.NewLine &
            "•PMBus Address = 0x" & Hex(PMBus_Address / 2).PadLeft(2, "0") & Environment.NewLine &
            "•I2C Address = 0x" & Hex(i2c_Address).PadLeft(2, "0") & Environment.NewLine &
            "•Vout should be up and regulating. READ_VOUT = " & Format(VoutOrg, "0.000 V") & Environment.NewLine &
            "•Vin should be set to a valid value. READ_VIN = " & Format(Vin, "0.000 V") & Environment.NewLine &
            "•icc_max should not be set higher than what your board and input current can handle (ex. 100 A). icc_max = " & Format(Icc_Max, "0 A") & Environment.NewLine &
            "•Input power supply current limit should be set high enough to handle Vout * icc_max. Expected Current limit = " & Format(VoutOrg * Icc_Max / Vin * 1.2, "0.00 A") & Environment.NewLine & Environment.NewLine &
            "Do these values match your settings?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Validate Parameter")

        ' Cancelling here happens before any write to the device, so only cleanup is needed.
        If buttonResponse = MsgBoxResult.No Then
            CleanupVRTT("User cancelled tuning after initialization.")
            Exit Sub
        End If

        Log("Set IOUT_OC_FAULT_LIMIT to 42A")
        ' The 42 A limit stays above the 8, 16 and 32 A single-phase loads used below. The
        ' original word is written back before the loop-level tests.
        pmbWriteWord(PMBus_Address, TargetLoopNumber, &H46, OrigIoutLimitLowByte, OrigIoutLimitHighByte)

        Log("Set Targeted Loop(" & TargetLoopNumber & ") OPERATION to OFF")
        ' OPERATION 0x00 turns the loop off, and ON_OFF_CONFIG 0x1A makes the loop follow
        ' OPERATION, so the later 0x80 writes switch it on and off.
        pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, "&H00")
        Log("Set Targeted Loop(" & TargetLoopNumber & ") ON_OFF_CONFIG to use OPERATION")
        pmbWriteByte(PMBus_Address, TargetLoopNumber, &H2, "&H1A")

        Log("Check if the other loop (Loop " & OtherLoopNumber & ") is regulating.")
        Dim VoutOtherLoop As Single = 0
        ' The other loop's reading is decoded with the tuned loop's VOUT_MODE exponent; any
        ' positive value counts as regulating.
        VoutOtherLoop = LinearDataFormat2Vout(pmbReadWord(PMBus_Address, OtherLoopNumber, &H8B), VoutModeExponent, False)
        Log("Loop" & OtherLoopNumber & " Vout = " & VoutOtherLoop & " V")

        If VoutOtherLoop > 0 Then
            Log("Other Loop is on. We need to shut it off.")
            Log("Set other Loop OPERATION to OFF")
            pmbWriteByte(PMBus_Address, OtherLoopNumber, &H1, "&H00")
            Log("Set other Loop ON_OFF_CONFIG to use OPERATION")
            pmbWriteByte(PMBus_Address, OtherLoopNumber, &H2, "&H1A")

            Log("Disable Trim Lock")
            ' Trim lock is cleared only when the other loop had to be shut off; otherwise it is
            ' left as found.
            WriteWordRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.TRIM_LOCK, 0)
        End If

        ' The whole tuning pass runs once, and runs again only if it wrote any correction, so the
        ' second pass measures the corrected values; NumberOfRuns caps it at two passes.
        Dim RetryTuning As Boolean = False
        Dim NumberOfRuns As Integer = 0
        Do
            RetryTuning = False
            ' The first pass wrote the original limit back before its loop tests, so a second
            ' pass raises it to 42 A again for its phase tests.
            If NumberOfRuns > 0 Then
                Log("Set IOUT_OC_FAULT_LIMIT to 42A")
                pmbWriteWord(PMBus_Address, TargetLoopNumber, &H46, OrigIoutLimitLowByte, OrigIoutLimitHighByte)
            End If
            Log("Enable Phase Gating")
            ' Phase gating stays on for the per-phase tests and is turned off again before the
            ' loop-level tests later in the same pass.
            WriteSuccess = WriteWordRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PHASE_GATE, 1)
            If WriteSuccess <> 0 Then
                tssMessage.Text = "Write failure when writing to phase_gate. Error code: " & WriteSuccess
                Log("Error writing to Phase Gating")
                Log("Error code: " & WriteSuccess)
                tssMessage.ForeColor = Color.Red
                CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                Exit Sub
            End If

            'step 2
            For PhaseNumber As Integer = 0 To PhaseMax - 1
                Log("")
                ' Each phase is tested alone: the output is turned off, the phase is selected for
                ' the loop and for the PX_ registers, and then the output is turned back on.
                Log("Tuning Phase: " & PhaseNumber + 1 & "| Run #" & NumberOfRuns + 1)
                'disable operation
                pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, "&H00")
                'set line 0 active to one phase
                Dim SelectPhaseRegs() As STRegisterList = {EvsanorR1RegisterList.EvsanorR1.L0_SELECT_PHASE, EvsanorR1RegisterList.EvsanorR1.L1_SELECT_PHASE}
                ' PhaseNumber is zero-based and indexes SelectPhaseRegs by the tuned loop.
                ' PX_SELECT is set to the same index before PX_FILT_I is read below.
                WriteSuccess = WriteWordRegister(deviceIndex, SelectPhaseRegs(TargetLoopNumber), PhaseNumber)
                If WriteSuccess <> 0 Then
                    tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & WriteSuccess
                    Log("Error writing to L1 select_phase")
                    tssMessage.ForeColor = Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                'set px_select to write to the phase selected above
                WriteSuccess = WriteWordRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PX_SELECT, PhaseNumber)
                If WriteSuccess <> 0 Then
                    Log("Error writing to L1 px_select")
                    tssMessage.Text = "Write failure when writing to px_select. Error code: " & WriteSuccess
                    tssMessage.ForeColor = Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                'enable operation
                Log("Enabling Operation")
                ' 0x80 turns the loop back on with only the selected phase active.
                pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, "&H80")

                ' Each attempt takes three readings at the currents stored in PhaseIoutSet; both
                ' arrays are overwritten on each repeat of the Do loop.
                Dim PhaseIoutMeasured(0 To 2) As Single
                Dim PhaseIoutSet(0 To 2) As Integer
                Dim CommandString As String
                Dim ReturnVal As ULong
                Dim CleanupString As String = ""
                Dim Successful As Integer
                ' Counts the gain corrections written for this phase; the Do loop ends when the
                ' fit is within one step or after three corrections.
                Dim PhaseIoutCounter As Integer = 0
                Dim PhaseIoutSlopeError As Boolean = False
                Dim i As Integer
                Do
                    For i = 0 To 2
                        Try
                            ' Load steps are 8 × 2^i, giving 8, 16 and 32 A.
                            CommandString = "0 Write IccStatic " & 8 * (2 ^ i)

                            Log("Set Current to " & (8 * (2 ^ i)) & " A")
                            PhaseIoutSet(i) = CInt(8 * (2 ^ i))
                            ' Any nonzero return from GeneralAccess aborts through CleanupVRTT,
                            ' which also tries to turn the load off.
                            ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                            If ReturnVal <> 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If
                            CommandString = "0 Write Load On"
                            Log("Turn on load")
                            ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                            If ReturnVal <> 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If

                            Log("Waiting for load to ramp up...")
                            ' One second lets the load settle before PX_FILT_I is sampled; the
                            ' matching delay after load-off lets the current fall before the next
                            ' step.
                            Thread.Sleep(1000)

                            Log("Read current")

                            ' As everywhere in this routine, the register is fetched with
                            ' ReadRegister first and its value then taken with
                            ' GetWordRegisterValue; a nonzero fetch result aborts.
                            WriteSuccess = ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PX_FILT_I)
                            If WriteSuccess <> 0 Then
                                tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & WriteSuccess
                                Log("Error writing to L1 select_phase")
                                tssMessage.ForeColor = Color.Red
                                CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If
                            PhaseIoutMeasured(i) = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PX_FILT_I)

                            Log("Disable load")
                            CommandString = "0 Write Load Off"
                            ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                            If ReturnVal <> 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If
                            Log("Waiting for load to ramp down...")
                            Thread.Sleep(1000)

                        Catch ex As Exception
                            ' Any exception during a step also aborts, and CleanupVRTT sends
                            ' load-off in case the load was left on.
                            CleanupVRTT("Error while calculating phase current slope readings. Aborting Phase Current Calibration.")
                            Exit Sub
                        End Try

                    Next
                    ' One more load-off after the three steps, so the load is off before the fit
                    ' and any register write.
                    CommandString = "0 Write Load Off"
                    ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                    If ReturnVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Set currents are X and readings are Y, so a perfectly scaled phase gives a
                    ' slope of 1. For example, readings of 8.2, 16.4 and 32.8 A give 1.025.
                    Dim PhaseIoutBestFitSlope As Single = CalculateBestFitSlope(PhaseIoutSet, PhaseIoutMeasured)

                    Dim PhaseIoutSlopeDifference As Single = 1 - PhaseIoutBestFitSlope
                    PhaseIoutSlopeError = False
                    ' 0.0078 is one gain step; the phase is adjusted only when the error reaches
                    ' at least one step.
                    If Math.Abs(PhaseIoutSlopeDifference) >= 0.0078 Then
                        RetryTuning = True
                        'first we write the slope. These registers represent gain of the internal ADC reading
                        'the current from the sense resistor.
                        Dim PhaseIoutSlopeRegisterList() As STRegisterList
                        If TargetLoopNumber = CONST_LOOP_NO_1 Then
                            PhaseIoutSlopeRegisterList = {EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_1,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_2,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_3,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_4,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_5,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_6,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_7,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_8}
                        Else
                            ' For the second loop the gain registers run downward from phase 8, so
                            ' PhaseNumber 0 maps to ISNS_USER_GAIN_PHASE_8. This list has four
                            ' entries, so PhaseNumber must stay below 4 for that loop.
                            PhaseIoutSlopeRegisterList = {EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_8,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_7,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_6,
                                                                   EvsanorR1RegisterList.EvsanorR1.ISNS_USER_GAIN_PHASE_5}
                        End If

                        Log("Read Isense Gain registers")
                        ReadRegister(deviceIndex, PhaseIoutSlopeRegisterList(PhaseNumber))
                        Dim CurrentISNS_User_Gain_Phase As Integer = GetWordRegisterValue(deviceIndex, PhaseIoutSlopeRegisterList(PhaseNumber))
                        ' The raw word goes through a binary string of the field's width and
                        ' Bin2Int with True, the same conversion used for the VOUT_MODE exponent,
                        ' giving the signed value that the range check below works on.
                        Dim CurrentISNS_User_Gain_PhaseNum As Integer = Bin2Int(Int2Bin(CurrentISNS_User_Gain_Phase, PhaseIoutSlopeRegisterList(PhaseNumber).Length), True)

                        'we need to figure out the slope offset between 
                        Dim NewRegisterAdjustmentSlope As Integer = CInt((1 - PhaseIoutBestFitSlope) / 0.0078) 'resolution. This value needs to be multiplied by 0.0078
                        Dim NewISNS_VALUE As Integer = CurrentISNS_User_Gain_PhaseNum + NewRegisterAdjustmentSlope
                        ' The corrected value must lie in −32 to 31; outside that the run aborts
                        ' without writing.
                        If NewISNS_VALUE > 31 Or NewISNS_VALUE < -32 Then
                            CleanupVRTT("Phase slope for Ø" & PhaseNumber + 1 & " is too far out of range:" & Environment.NewLine & "Required Slope: " & NewISNS_VALUE & "|| Current Slope: " & CurrentISNS_User_Gain_PhaseNum)
                            Exit Sub
                        End If
                        Dim NewISNS_ValueStr As String = Int2Bin(NewISNS_VALUE, PhaseIoutSlopeRegisterList(PhaseNumber).Length)
                        Log("Writing phase slope for Ø" & PhaseNumber + 1 & " to " & NewISNS_ValueStr)
                        WriteWordRegister(deviceIndex, PhaseIoutSlopeRegisterList(PhaseNumber), NewISNS_VALUE)
                        ' Setting this flag sends the Do loop round to measure the phase again
                        ' with the new gain.
                        PhaseIoutSlopeError = True
                        PhaseIoutCounter += 1
                    Else
                        PhaseIoutSlopeError = False
                    End If
                    If PhaseIoutSlopeError = False Then
                        Log("Tuning is accurate. Completed on loop " & PhaseIoutCounter + 1)
                    End If
                    ' At three corrections the loop exits even though the last correction has not
                    ' been measured.
                    If PhaseIoutCounter = 3 Then
                        Log("Exiting loop because Phase Iout Slope Counter reached maximum(" & 3 & ")")
                    End If

                Loop While PhaseIoutCounter < 3 And PhaseIoutSlopeError

                'now that we have the slope right, let's calculate the correct offset.

                'first get the 8 A reading with the load
                Log("")
                Log("Begin Phase IoutOffset Calibration")
                ' Offset is checked at a single 8 A point, after the gain loop has finished for
                ' this phase.
                CommandString = "0 Write IccStatic 8"

                Log("Set Current to 8A")
                ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                CommandString = "0 Write Load On"
                Log("Turn on load")
                ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Log("Waiting for load to ramp up...")
                Thread.Sleep(1000)

                Log("Read current")

                WriteSuccess = ReadRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PX_FILT_I)
                If WriteSuccess <> 0 Then
                    tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & WriteSuccess
                    Log("Error writing to L1 select_phase")
                    tssMessage.ForeColor = Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                ' The PX_FILT_I word is used directly as amps. IoutDifference is 8 minus that
                ' value, so a reading of 9 gives −1 A.
                Dim Iout8APxFiltI As Integer = GetWordRegisterValue(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PX_FILT_I)

                CommandString = "0 Write Load Off"
                Log("Turn load off")
                ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Log("Waiting for load to ramp down...")
                Thread.Sleep(1000)

                Dim IoutDifference As Single = 8 - Iout8APxFiltI
                ' 0.25 A is one offset step, so smaller errors are left alone.
                If Math.Abs(IoutDifference) >= 0.25 Then
                    'we'll only adjust offset if the number is more than one step
                    RetryTuning = True

                    ' Offset registers are indexed by PhaseNumber in the order PH1 to PH8 for both
                    ' loops, unlike the gain registers above.
                    Dim PhaseIoutOffsetRegList() As STRegisterList = {EvsanorR1RegisterList.EvsanorR1.PH1_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH2_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH3_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH4_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH5_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH6_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH7_CURRENT_OFFSET,
                            EvsanorR1RegisterList.EvsanorR1.PH8_CURRENT_OFFSET}

                    Log("Getting phase current offset value")
                    WriteSuccess = ReadRegister(deviceIndex, PhaseIoutOffsetRegList(PhaseNumber))

                    Dim CurrentRegValue As Integer = GetWordRegisterValue(deviceIndex, PhaseIoutOffsetRegList(PhaseNumber))
                    ' The offset field is read as six bits of two's complement in 0.25 A steps:
                    ' raw 62 gives 111110, which is −2, or −0.5 A.
                    Dim CurrentRegister_BinVal As String = Int2Bin(CurrentRegValue, 6)
                    Dim CurrentRegister_Int As Integer = Bin2Int(CurrentRegister_BinVal, True)
                    Dim CurrentOffsetValue As Single = CurrentRegister_Int * 0.25
                    ' The new offset in amps is the present offset plus the error, so −0.5 A plus
                    ' −1 A gives −1.5 A.
                    Dim ValueToWriteToRegisterInt As Single = CurrentOffsetValue + IoutDifference 'resolution. This value needs to be multiplied by 0.25*

                    ' The range −8 to 7.75 A is −32 to 31 quarter-amp steps, the full range of a
                    ' signed six-bit field.
                    If ValueToWriteToRegisterInt > 7.75 Then
                        CleanupVRTT("Current Offset is higher than the maximum offset value: " & ValueToWriteToRegisterInt)
                        Exit Sub
                    End If
                    If ValueToWriteToRegisterInt < -8 Then
                        CleanupVRTT("Current Offset is lower than the maximum offset value: " & ValueToWriteToRegisterInt)
                        Exit Sub
                    End If

                    Log("Writing new phase current offset value: " & IoutDifference & " A")
                    Dim ValueToWrite As Integer
                    ' Negative values are stored in six-bit two's complement by adding 64, so −1.5
                    ' A becomes −6 steps and then 58. Positive values are stored as the plain step
                    ' count, so 1.25 A becomes 5.
                    If ValueToWriteToRegisterInt < 0 Then
                        ValueToWrite = CInt((ValueToWriteToRegisterInt / 0.25) + 64)
                    Else
                        ValueToWrite = CInt(ValueToWriteToRegisterInt / 0.25)
                    End If
                    WriteWordRegister(deviceIndex, PhaseIoutOffsetRegList(PhaseNumber), ValueToWrite)

                Else
                    'no adjustment needed.
                End If
            Next

            'disable vout calibration
            Log("Disable Vout")
            ' The output is off while the fault limit and phase gating are put back, and it is
            ' switched on again for the loop-level tests.
            pmbWriteByte(PMBus_Address, TargetLoopNumber, 1, "&H00")

            Log("Set IOUT_OC_FAULT_LIMIT back to original setting")
            ' Writes back the exact two bytes read at the start, low byte first.
            pmbWriteWord(PMBus_Address, TargetLoopNumber, &H46, StoreIoutLimit(0), StoreIoutLimit(1))

            Log("Disable phase gating")
            WriteWordRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PHASE_GATE, 0)

            Log("Set OPERATION to ON")
            ' Back on with phase gating cleared for the loop-level measurements.
            pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, "&H80")

            'begin loop Iout slope calibration
            Log("")
            Log("Begin Loop Iout Slope calibration")
            Dim LoopIoutSlope(0 To 2) As Single
            ' READ_IOUT is taken at 10%, 50% and 100% of Icc_Max, using the same load-on, settle,
            ' read, load-off, settle cycle as the phase tests.
            For i = 0 To IoutTuningPoints.Count - 1
                Try
                    Dim CleanupString As String = ""
                    Dim CommandString As String = ""

                    CommandString = "0 Write IccStatic " & IoutTuningPoints(i)

                    Log("Set Iout to " & IoutTuningPoints(i) & " A")
                    Dim ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                    If ReturnVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    CommandString = "0 Write Load On"
                    Log("Turn on load")
                    ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                    If ReturnVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    Log("Waiting for load to ramp up...")
                    Thread.Sleep(1000)

                    Log("Reading output current")
                    ' Loop current comes from PMBus READ_IOUT here rather than PX_FILT_I, so this
                    ' checks the current the loop reports.
                    LoopIoutSlope(i) = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H8C))

                    CommandString = "0 Write Load Off"
                    Log("Turn off load")
                    ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                    If ReturnVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    Log("Waiting for load to ramp down...")
                    Thread.Sleep(1000)

                Catch ex As Exception
                    CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                    Exit Sub
                End Try
            Next

            ' Ideal readings equal the set points, which gives a slope of 1. Readings of 10.5,
            ' 52.5 and 105 A against 10, 50 and 100 A give 1.05.
            Dim BestFitSlope As Single = CalculateBestFitSlope(IoutTuningPoints, LoopIoutSlope)
            Dim SlopeDifference As Single = 1 - BestFitSlope
            If Math.Abs(SlopeDifference) >= 0.0078 Then
                'we'll only adjust slope if the number is more than one step
                RetryTuning = True

                Dim LowByte As Byte
                Dim HighByte As Byte
                Log("Read loop slope value")
                ' Register 0x38, PMBus IOUT_CAL_GAIN, is read in linear format and corrected by
                ' adding 1 − slope.
                Dim CurrentSlopeValue As Single = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H38))
                Dim Slope_Difference As Single = 1 - BestFitSlope

                Dim NewSlopeValue As Single = CurrentSlopeValue + Slope_Difference
                ' The new value is counted in 2^−7 = 0.0078125 steps, matching the −7 exponent
                ' written below. A present value of 1.0 with a slope of 1.05 gives 0.95, then
                ' 121.6, which CInt makes 122.
                Dim NewSlopeRegisterValue As Integer = CInt(NewSlopeValue / 0.0078125)

                ' An 11-bit signed mantissa holds −1024 to 1023; beyond that the run aborts
                ' without writing.
                If NewSlopeRegisterValue > 1023 Or NewSlopeRegisterValue < -1024 Then
                    CleanupVRTT("Loop slope for Loop 1 is too far out of range:" & Environment.NewLine & "Required Slope: " & NewSlopeValue & "|| Current Slope: " & CurrentSlopeValue)
                    Exit Sub
                End If
                ' Builds a PMBus linear word from a 5-bit exponent of −7 followed by the 11-bit
                ' mantissa. For 122 the parts are 11001 and 00001111010, giving 0xC87A.
                Dim NewSlopeHexStr As String = Bin2Hex(Int2Bin(-7, 5) & Int2Bin(NewSlopeRegisterValue, 11))
                Log("Writing loop slope for Loop 1 to 0x" & NewSlopeHexStr)
                ' The first two hex digits are the high byte and the last two the low byte, passed
                ' low-then-high to pmbWriteWord.
                LowByte = CByte("&H" & NewSlopeHexStr.Substring(2))
                HighByte = CByte("&H" & NewSlopeHexStr.Substring(0, 2))
                pmbWriteWord(PMBus_Address, TargetLoopNumber, &H38, LowByte, HighByte)
            Else
                'no adjustment needed
            End If

            'begin loop Iout offset calibration

            Log("")
            Log("Begin Loop Iout Offset calibration")

            ' Holds the READ_IOUT value taken at LowestIout, not at the 50% point.
            Dim LoopIout50Percent As Single
            Try
                Dim CleanupString As String = ""
                Dim CommandString As String = ""

                ' Offset is checked at LowestIout, the 10% point, with the same load cycle as
                ' above.
                CommandString = "0 Write IccStatic " & LowestIout
                Log("Write loop Iout to " & LowestIout & " A")

                Dim ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                CommandString = "0 Write Load On"
                Log("Turn on load")
                ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Log("Waiting for load to ramp up...")
                Thread.Sleep(1000)

                Log("Read the current")
                LoopIout50Percent = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H8C))

                CommandString = "0 Write Load Off"
                Log("Turn off load")
                ReturnVal = GeneralAccess(CommandString, CleanupString, 127)
                If ReturnVal <> 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Log("Waiting for load to ramp down...")
                Thread.Sleep(1000)

            Catch ex As Exception
                CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                Exit Sub
            End Try

            ' The error is set point minus reading; one 0.25 A step or more triggers a correction.
            If Math.Abs(LowestIout - LoopIout50Percent) >= 0.25 Then
                'we'll only adjust offset if the number is more than one step
                RetryTuning = True
                Dim LoopIoutOffset As Single = LowestIout - LoopIout50Percent
                Dim LowByte As Byte
                Dim HighByte As Byte
                ' Register 0x39, PMBus IOUT_CAL_OFFSET, is read in linear format, and the
                ' correction is added in amps.
                Dim CurrentRegisterValue As Single = LinearDataFormat2Value(pmbReadWord(PMBus_Address, TargetLoopNumber, &H39))
                Dim NewRegisterValue As Single = CurrentRegisterValue + LoopIoutOffset
                ' The range −16 to 15.75 A keeps the value within −64 to 63 quarter-amp steps.
                If NewRegisterValue > 15.75 Or NewRegisterValue < -16 Then
                    CleanupVRTT("Required current cffset is out of range. Required value: " & NewRegisterValue)
                    Exit Sub
                End If
                Dim NewRegisterValueInt As Integer = CInt(NewRegisterValue / 0.25)
                ' Uses the same linear encoding as the gain, but with exponent −2 for 0.25 A
                ' steps. For 1.5 A that is 6 steps, and 11110 followed by 00000000110 gives
                ' 0xF006.
                Dim PageNumberHexStr As String = Bin2Hex(Int2Bin(-2, 5) & Int2Bin(NewRegisterValueInt, 11))
                Log("Writing new loop Iout offset to: " & NewRegisterValue & " A")
                LowByte = CByte("&H" & PageNumberHexStr.Substring(2))
                HighByte = CByte("&H" & PageNumberHexStr.Substring(0, 2))
                pmbWriteWord(PMBus_Address, TargetLoopNumber, &H39, LowByte, HighByte)
            Else
                'no adjustment is needed 
            End If

            ' Counted after the pass, so the loop condition allows exactly one repeat.
            NumberOfRuns += 1
            'step 8
        Loop While (RetryTuning And NumberOfRuns < 2)

        'disable operation
        Log("Set OPERATION to OFF")
        ' The output goes off before phase gating is cleared. OPERATION and ON_OFF_CONFIG then get
        ' their pre-run values, so the final output state is whatever those originals select.
        pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, "&H00")

        Log("Disable phase gating")
        WriteWordRegister(deviceIndex, EvsanorR1RegisterList.EvsanorR1.PHASE_GATE, 0)

        Log("Set OPERATION back to original value")
        pmbWriteByte(PMBus_Address, TargetLoopNumber, &H1, LoopOrgOPS)
        Log("Set ON_OFF_CONFIG back to original value")
        pmbWriteByte(PMBus_Address, TargetLoopNumber, &H2, LoopOrgOnOffConfig)

        Log("Debug: Iin tuning is currently not implemented. Please wait for a future release.")

        ' Normal completion also goes through CleanupVRTT, which turns the load off, restores
        ' telemetry and closes the log. The success message is logged only if the load-off
        ' succeeds.
        CleanupVRTT("Phase Iout calibration completed successfully.")
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Returns the least-squares slope of Y on X. Ydata needs at least as many entries as Xdata. If
    ''' every X is equal the denominator is zero, and Single division yields NaN or infinity rather
    ''' than throwing; an empty Xdata gives NaN.
    ''' </summary>
    Private Function CalculateBestFitSlope(Xdata() As Integer, Ydata() As Single) As Single
        Dim count As Integer = Xdata.Length
        Dim SumX As Integer = 0
        Dim SumY As Single = 0
        Dim SumXsq As Integer = 0
        Dim SumXYsq As Single = 0
        Dim AverageXdata As Single = 0
        Dim AverageYdata As Single = 0
        Dim POPSlope As Single = 0

        For i As Integer = 0 To count - 1
            SumX += Xdata(i)
            SumY += Ydata(i)
            SumXsq += Xdata(i) ^ 2
            SumXYsq += Xdata(i) * Ydata(i)
        Next

        AverageXdata = SumX / count
        AverageYdata = SumY / count
        ' Equal to Σ(x−x̄)(y−ȳ) ÷ Σ(x−x̄)². For X of 8, 16, 32 and Y of 8.2, 16.4, 32.8: (1377.6 −
        ' 1071.47) ÷ (1344 − 1045.33) ≈ 306.13 ÷ 298.67 = 1.025.
        POPSlope = (SumXYsq - (SumX * AverageYdata)) / (SumXsq - (SumX * AverageXdata))


        Return POPSlope
    End Function

    ''' <summary>
    ''' Turns off the load, logs the message and closes the log file
    ''' </summary>
    ''' <param name="message"></param>
    Sub CleanupVRTT(ByVal message As String)
        Dim CommandString As String = ""
        Dim CleanupString As String = ""
        Dim Result As String = ""

        ' Load-off is sent first, so the load is commanded off whatever state the run stopped in.
        CommandString = "0 Write Load Off"

        ' The result is kept in a String and compared with 0. On failure the failure line is
        ' logged instead of the caller's message.
        Result = GeneralAccess(CommandString, CleanupString, 127)
        If Result <> 0 Then
            Log("Unable to shut off load, VRTT communication failure.")
        Else
            Log(message)
        End If
        Cursor = Cursors.Arrow
        ' Telemetry is restored only if this run turned it off, and the flag is cleared so a later
        ' cleanup does not restore it again.
        If telemetryWasEnabled Then
            MainForm.tsmEnableTelemetryUpdate.Checked = True
            CheckBoardStatus = boardStatusWasEnabled
            telemetryWasEnabled = False
        End If
        ' After this, Log has no open writer until the next calibration run creates one.
        oWrite.Close()
    End Sub
    ''' <summary>
    ''' Logs to our TextBox and to the log file
    ''' </summary>
    ''' <param name="TextToLog"></param>
    Private Sub Log(ByVal TextToLog As String)
        ' Each entry goes to both the text box and the file. WriteLine plus the added NewLine
        ' leaves a blank line after each entry in the file.
        txtCalibratePhaseCurrentsOutput.AppendText(TextToLog & Environment.NewLine)
        oWrite.WriteLine(TextToLog & Environment.NewLine)
    End Sub
    ''' <summary>
    ''' Clears our log
    ''' </summary>
    Private Sub ClearLog()
        txtCalibratePhaseCurrentsOutput.Text = ""
    End Sub

    ''' <summary>
    ''' This function is toggled when you switch to manual calibration mode.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub mnuManualCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuManualCalibrationMode.Click
        ' Acts only when manual mode is not already checked, so clicking the checked item again
        ' does nothing.
        If mnuManualCalibrationMode.Checked = False Then
            mnuManualCalibrationMode.Checked = True
            mnuAutomaticCalibrationMode.Checked = False
            SwitchViewManualMode()
        End If
    End Sub

    ''' <summary>
    ''' Switches our View to manual mode
    ''' </summary>
    Private Sub SwitchViewManualMode()
        ' Phases are laid out in two columns of four. Column i \ 4 moves right by 200 px, and row
        ' i Mod 4 moves down by two control heights plus 35 px.
        Dim PhaseControlStartLeft As Integer = 61
        Dim PhaseControlStartTop As Integer = 85
        Dim PhaseControlTopIncrement As Integer = 35
        Dim PhaseControlLeftIncrement As Integer = 50
        Dim PhaseControlColumns As Integer = 3

        If manualControlsAlreadyLoaded = False Then
            For i As Integer = 0 To 7
                Dim PhaseGainNud As New NumericUpDown
                PhaseGainNud.Size = New Size(57, 20)
                PhaseGainNud.RightToLeft = Windows.Forms.RightToLeft.Yes
                PhaseGainNud.TextAlign = HorizontalAlignment.Right
                ' Worked example for i = 5: column 1 and row 1, so X = 61 + 200 = 261, and with a
                ' control height of 20, Y = 85 + 75 = 160.
                PhaseGainNud.Location = New Point(PhaseControlStartLeft + (i \ 4) * (200),
                                                  PhaseControlStartTop + (PhaseGainNud.Height * 2 + PhaseControlTopIncrement) * (i Mod 4))

                PhaseGainNud.Name = "nudPhaseGain" & i
                PhaseGainNud.Visible = True
                lstListOfPhaseGainNuds.Add(PhaseGainNud)
                Me.Controls.Add(PhaseGainNud)

                Dim PhaseGainLabel As New Label()
                PhaseGainLabel.AutoSize = True
                PhaseGainLabel.Text = "Ø" & i + 1 & " Gain"
                ' Labels sit 50 px left of the gain control, on the same row as their own control.
                PhaseGainLabel.Location = New Point(PhaseGainNud.Location.X - PhaseControlLeftIncrement, PhaseGainNud.Location.Y)
                Me.Controls.Add(PhaseGainLabel)


                Dim PhaseOffsetNud As New NumericUpDown
                PhaseOffsetNud.Size = New Size(57, 20)
                PhaseOffsetNud.RightToLeft = Windows.Forms.RightToLeft.Yes
                PhaseOffsetNud.TextAlign = HorizontalAlignment.Right
                ' The offset control sits one control height below the gain control of the same
                ' phase.
                PhaseOffsetNud.Location = New Point(PhaseControlStartLeft + (i \ 4) * (200),
                                                     (PhaseControlStartTop + PhaseGainNud.Height) + (PhaseOffsetNud.Height * 2 + PhaseControlTopIncrement) * (i Mod 4))

                PhaseOffsetNud.Name = "nudPhaseGain" & i
                PhaseOffsetNud.Visible = True
                Me.Controls.Add(PhaseOffsetNud)

                Dim PhaseOffsetLabel As New Label()
                PhaseOffsetLabel.AutoSize = True
                PhaseOffsetLabel.Text = "Ø" & i + 1 & " Offset"
                PhaseOffsetLabel.Location = New Point(PhaseGainNud.Location.X - PhaseControlLeftIncrement, PhaseOffsetNud.Location.Y)
                Me.Controls.Add(PhaseOffsetLabel)

                Dim INTextBox_XOffset As Integer = 10
                Dim INTextBox_YOffset As Integer = 10
                Dim buttonWrite As New Button
                buttonWrite.Text = "W"
                ' The W button sits 10 px right of the gain control and 10 px below its top; the R
                ' button follows 7 px further right.
                buttonWrite.Location = New Point((PhaseGainNud.Location.X + PhaseGainNud.Size.Width + INTextBox_XOffset), (PhaseGainNud.Location.Y + INTextBox_YOffset))
                buttonWrite.Size = New Point(25, 25)
                ' The Tag is the zero-based phase index that the click handlers display.
                buttonWrite.tag = i
                Me.Controls.Add(buttonWrite)
                ' The handler is attached with AddHandler because these buttons do not exist at
                ' design time.
                AddHandler buttonWrite.Click, AddressOf WriteButton_Click

                Dim buttonWrite_XOffset As Integer = 7

                Dim buttonRead As New Button
                buttonRead.Text = "R"
                buttonRead.Location = New Point((buttonWrite.Location.X + buttonWrite.Width + buttonWrite_XOffset), PhaseGainNud.Location.Y + INTextBox_YOffset)
                buttonRead.Size = New Point(25, 25)
                buttonRead.tag = i
                Me.Controls.Add(buttonRead)
                AddHandler buttonRead.Click, AddressOf ReadButton_Click
            Next

            ' Hides the automatic-mode button and output box; the new controls were created
            ' visible.
            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
            manualControlsAlreadyLoaded = True
        Else
            ' Later switches make every control on the form visible, including the menus and
            ' status strip, then hide the two automatic-mode controls again.
            For Each ctrl As Control In Me.Controls
                ctrl.Visible = True
            Next
            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Function triggered when you switch to automatic calibration mode
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub mnuAutomaticCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuAutomaticCalibrationMode.Click
        ' Acts only when automatic mode is not already checked, mirroring
        ' mnuManualCalibrationMode_Click.
        If mnuAutomaticCalibrationMode.Checked = False Then
            mnuAutomaticCalibrationMode.Checked = True
            mnuManualCalibrationMode.Checked = False
            SwitchViewAutomaticMode()
        End If
    End Sub

    ''' <summary>
    ''' Switches the view back to Automatic calibration mode
    ''' </summary>
    Private Sub SwitchViewAutomaticMode()
        ' Hides every control on the form, including the manual-mode ones if they exist, then
        ' shows only those the automatic view needs.
        For Each ctrl As Control In Me.Controls
            ctrl.Visible = False
        Next

        btnCalibratePhaseCurrent.Visible = True
        mnuEvsanorPhaseCurrentCalibration.Visible = True
        tssEvsanorPhaseCurrentCalibration.Visible = True
        tssMessage.Visible = True
        txtCalibratePhaseCurrentsOutput.Visible = True
        btnOpenLogFile.Visible = True
    End Sub

    ''' <summary>
    ''' Opens the calibration log file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOpenLogFile_Click(sender As Object, e As EventArgs) Handles btnOpenLogFile.Click
        ' Uses the same path the calibration run writes to and passes the file path itself to
        ' Process.Start.
        If File.Exists(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log") = True Then
            Process.Start(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log")
        Else
            ' Shown when no calibration run has created the log yet.
            MsgBox("This file does not exist. Please run Auto Tune first.")
        End If
    End Sub

    ''' <summary>
    ''' Sets targetLoopNumber to #1
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub mnuTuneTargetLoop1_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop1.Click
        ' Only the loop indexes change here; the next calibration run reads them.
        TargetLoopNumber = CONST_LOOP_NO_1
        OtherLoopNumber = CONST_LOOP_NO_2
        ' TargetLoopNumber is set even when this item is already checked, while the check marks
        ' change only when it was unchecked.
        If mnuTuneTargetLoop1.Checked = False Then
            mnuTuneTargetLoop1.Checked = True
            mnuTuneTargetLoop2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sets targetLoopNumber to #2
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub mnuTuneTargetLoop2_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop2.Click
        ' Mirror of mnuTuneTargetLoop1_Click with the two loops swapped, keeping OtherLoopNumber
        ' opposite TargetLoopNumber.
        TargetLoopNumber = CONST_LOOP_NO_2
        OtherLoopNumber = CONST_LOOP_NO_1
        If mnuTuneTargetLoop2.Checked = False Then
            mnuTuneTargetLoop1.Checked = False
            mnuTuneTargetLoop2.Checked = True
        End If

    End Sub
End Class
