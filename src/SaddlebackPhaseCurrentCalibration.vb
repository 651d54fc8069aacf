' Runs an automatic current-sense calibration on one loop of a Saddleback device. The device is
' reached over PMBus and register reads and writes, and an electronic load is driven through the
' VRTT tool using text commands sent to GeneralAccess. The calibrate button is the main path. It
' saves the loop settings, gates to one phase at a time to tune that phase's gain and offset, then
' tunes the whole loop's Iout gain and offset, and restores what it changed. Every exit goes
' through CleanupVRTT, which turns the load off, restores telemetry and closes the log writer that
' Log depends on. The menu handlers pick the target loop and switch between the automatic view and
' a manual grid of per-phase controls.
Imports System.Math
Imports System.Threading
Imports System.IO
Imports BelbeTia.SaddlebackRegisterList.Saddleback

Public Class SaddlebackPhaseCurrentCalibration
    ''' <summary>
    ''' Captured once when the form loads, so choosing a different device afterwards does not affect
    ''' this form.
    ''' </summary>
    Private deviceIndex As Integer
    Private lstListOfPhaseGainNuds As New List(Of NumericUpDown)
    ''' <summary>
    ''' Guards SwitchViewManualMode so the manual controls and their Click handlers are created only
    ''' once, however often the user switches modes.
    ''' </summary>
    Private manualControlsAlreadyLoaded As Boolean = False
    ''' <summary>
    ''' Set only when the run turned telemetry off, so CleanupVRTT restores telemetry only in that
    ''' case.
    ''' </summary>
    Private telemetryWasEnabled As Boolean = False
    Private boardStatusWasEnabled As Boolean = False
    ''' <summary>
    ''' Opened at the start of each run and closed by CleanupVRTT. Log writes to it, so it must be
    ''' open whenever Log is called.
    ''' </summary>
    Private oWrite As StreamWriter
    ''' <summary>
    ''' Both loop numbers are 0-based page indexes passed to every PMBus call. The defaults match
    ''' the Loop 1 menu choice, and the loop menu handlers keep the pair opposite.
    ''' </summary>
    Dim TargetLoopNumber As Integer = 0
    Dim OtherLoopNumber As Integer = 1

    Const CONST_LOOP_NO_1 As Integer = 0
    Const CONST_LOOP_NO_2 As Integer = 1

    Private Sub SaddlebackPhaseCurrentCalibration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reads the globally selected device index a single time; every register access below uses
        ' this copy.
        deviceIndex = SelectedDeviceIndex
        SwitchViewAutomaticMode()

    End Sub

    Private Sub WriteButton_Click(sender As Object, e As EventArgs)
        ' The Tag holds the 0–7 phase index set when the button was built, so this only shows
        ' which row was clicked.
        MsgBox(sender.tag)
    End Sub
    Private Sub ReadButton_Click(sender As Object, e As EventArgs)
        MsgBox(sender.tag)
    End Sub

    ''' <summary>
    ''' Control flow is strictly sequential. Any failure calls CleanupVRTT and then Exit Sub, so
    ''' steps after the failure point, including the final register restores, are skipped on that
    ''' path.
    ''' </summary>
    Private Sub btnCalibratePhaseCurrent_Click(sender As Object, e As EventArgs) Handles btnCalibratePhaseCurrent.Click
        Dim iSuccessMarker As Integer = -1

        'Error out if the device selected is not a Saddleback device.
        If Device(deviceIndex).Family <> "Saddleback" Then
            MsgBox("This functionality is only available on Saddleback devices.")
            Exit Sub
        End If

        tssMessage.ForeColor = System.Drawing.Color.Black
        Dim strLogFilename As String

        ' StreamWriter(path) overwrites the file, so each run replaces the previous log.
        ' btnOpenLogFile_Click opens the same path.
        strLogFilename = Application.StartupPath + "\" + "OpenPower_PhaseCurrentCalibration.log"
        oWrite = New StreamWriter(strLogFilename)
        ' Only the on-screen text box is cleared here; the file has already been truncated by the
        ' new writer.
        ClearLog()

        Log("Opening connection to VRTT Tool....")
        ' A return of -1 is the only value treated as failure. The writer is closed directly here
        ' because telemetry has not been touched yet and there is nothing else to restore.
        iSuccessMarker = IntelVRTTControl.InitializeVRTT(TargetLoopNumber)

        If iSuccessMarker = -1 Then
            Log("Error while trying to connect to VRTT tool. Please check the log file located at """ + Application.StartupPath + "\OpenPower.log""")
            oWrite.Close()
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If
        Log("Connection successful!")
        Log("")

        Me.Cursor = Cursors.WaitCursor

        'Check if the Saddleback located is connected to Telemetry.
        If MainForm.tsmEnableTelemetryUpdate.Checked Then
            'Shut off telemetry
            Log("Disabling automatic updates so they do not interfere with testing.")
            ' Both flags are stored before being overwritten so CleanupVRTT can put them back
            ' exactly as they were.
            telemetryWasEnabled = True
            boardStatusWasEnabled = CheckBoardStatus
            MainForm.tsmEnableTelemetryUpdate.Checked = False
            CheckBoardStatus = False
            Log("")
        Else
            Log("Automatic Updates are already off.")
            Log("")
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''                  Initialize PMBus communication                       ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim SadddleBack_Phase_Amount_Max As Integer = 0
        ' The usable phase count is the smaller of the trim maximum and the user maximum, each
        ' stored as count minus one. For example, trim 5 and user 3 give 6 and 4, so 4 phases are
        ' tuned.
        Log("Finding the maximum number of phases for Loop " & TargetLoopNumber & "...")

        If TargetLoopNumber = 0 Then
            'Find the usable number of Phases
            Dim Phase_Active_Max_Bits As Integer = 2 ^ (LOOP_1_PHASE_ACTIVE_MAX.Length)

            'Read ICCMaxTrim
            ReadRegister(deviceIndex, LOOP_1_PHASE_ACTIVE_MAX_TRIM)
            ' ReadRegister must come before GetWordRegisterValue, which returns the value fetched
            ' by that read.
            Dim PhaseMaxTrim As Integer = GetWordRegisterValue(deviceIndex, LOOP_1_PHASE_ACTIVE_MAX_TRIM) + 1
            Log("Trim Max: " & PhaseMaxTrim)

            'Read ICCMaxUser
            ReadRegister(deviceIndex, LOOP_1_PHASE_ACTIVE_MAX)
            Dim PhaseActiveMaxUser As Integer = GetWordRegisterValue(deviceIndex, LOOP_1_PHASE_ACTIVE_MAX) + 1
            Log("User Max: " & PhaseActiveMaxUser)

            'Calculate usable Phase max value
            If PhaseActiveMaxUser < PhaseMaxTrim Then
                SadddleBack_Phase_Amount_Max = PhaseActiveMaxUser
            Else
                SadddleBack_Phase_Amount_Max = PhaseMaxTrim
            End If
            Log("Phase Max: " & SadddleBack_Phase_Amount_Max)

            ' Aborts when the zero-based phase maximum exceeds the bound computed from the field
            ' width. Nothing has been written to the device yet at this point.
            If SadddleBack_Phase_Amount_Max - 1 > Phase_Active_Max_Bits Then
                CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                Exit Sub
            End If

        Else
            'Find the usable number of Phases
            Dim Phase_Active_Max_Bits As Integer = 2 ^ (LOOP_2_PHASE_ACTIVE_MAX.Length)

            'Read ICCMaxTrim
            ReadRegister(deviceIndex, LOOP_2_PHASE_ACTIVE_MAX_TRIM)
            Dim PhaseMaxTrim As Integer
            PhaseMaxTrim = GetWordRegisterValue(deviceIndex, LOOP_2_PHASE_ACTIVE_MAX_TRIM) + 1
            Log("Trim Max: " & PhaseMaxTrim)

            'Read ICCMaxUser
            ReadRegister(deviceIndex, LOOP_2_PHASE_ACTIVE_MAX)
            Dim PhaseActiveMaxUser As Integer = GetWordRegisterValue(deviceIndex, LOOP_2_PHASE_ACTIVE_MAX) + 1
            Log("User Max: " & PhaseActiveMaxUser)

            'Calculate usable Phase max value
            If PhaseActiveMaxUser < PhaseMaxTrim Then
                SadddleBack_Phase_Amount_Max = PhaseActiveMaxUser
            Else
                SadddleBack_Phase_Amount_Max = PhaseMaxTrim
            End If
            Log("Phase Max: " & SadddleBack_Phase_Amount_Max)

            If SadddleBack_Phase_Amount_Max - 1 > Phase_Active_Max_Bits Then
                CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                Exit Sub
            End If

        End If


        Log("")

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''                       Set up phase Gating                             ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim iSuccess As Integer = 0

        ' The configured address is doubled into the byte form passed to the pmb calls. CByte
        ' throws OverflowException if the doubled value is above 255. The confirmation box halves
        ' it again for display.
        Dim LoopPMBusAddress As Byte = CByte(Device(deviceIndex).LoopNumber(TargetLoopNumber).PMBusAddress * 2)
        Dim i2cAddress As Byte = Device(deviceIndex).i2cAddress

        '' Store values before we change them back.
        Dim LoopOperationRestoreValue As Byte = pmbReadByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION)
        Dim LoopOnConfigRestoreValue As Byte = pmbReadByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_ON_OFF_CONFIG)

        Dim VoutExponent As Integer = 0
        Dim VoutMode As Byte = pmbReadByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_VOUT_MODE)
        Dim VoutModeBinary As String = Int2Bin(VoutMode, 8)
        ' In the 8-character bit string, Substring(3) keeps the low five bits of VOUT_MODE, which
        ' hold the exponent. The True flag reads them as signed. For example, 0x17 gives bits
        ' 10111, a negative exponent. The same exponent is later used to convert READ_VOUT for
        ' both loops.
        VoutExponent = Bin2Int(VoutModeBinary.Substring(3), True)

        ReadRegister(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, L0_ICC_MAX, L1_ICC_MAX))
        ' ICC_MAX is chosen per loop with If(). It sets both the loop test currents and the
        ' figures shown in the confirmation box.
        Dim Loop_ICCMax As Single = CSng(GetWordRegisterValue(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, L0_ICC_MAX, L1_ICC_MAX)))

        ' The three loop-level test points are 10 %, 50 % and 100 % of ICC_MAX, rounded down. For
        ' example, ICC_MAX 100 gives {10, 50, 100}, and ICC_MAX 5 gives {0, 2, 5}.
        Dim arrTestingIoutList As Integer() = {Floor(Loop_ICCMax * 0.1), Floor(Loop_ICCMax * 0.5), Floor(Loop_ICCMax * 1.0)}


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''             Read and record IOUT_OC_FAULT_LIMIT                       ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Log("Read and record IOUT_OC_FAULT_LIMIT")

        Dim Loop_Iout_Oc_Fault_Limit() As Byte
        Loop_Iout_Oc_Fault_Limit = pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_OC_FAULT_LIMIT)

        Dim Loop_Iout_Oc_Fault_Limit_String As String
        Loop_Iout_Oc_Fault_Limit_String = Hex(Loop_Iout_Oc_Fault_Limit(1)).PadLeft(2, "0") & Hex(Loop_Iout_Oc_Fault_Limit(0)).PadLeft(2, "0")

        Dim Loop_Iout_Oc_Fault_Limit_Value As Single
        Loop_Iout_Oc_Fault_Limit_Value = LinearDataFormat2Value(Loop_Iout_Oc_Fault_Limit)

        Dim Loop_Iout_Oc_Fault_Limit_Calculated_String As String
        ' Builds the 42 A fault limit as a four-digit hex string. It is split into two byte
        ' strings, with the last two digits passed first to pmbWriteWord. That matches the restore
        ' at the end of the pass, which passes element 0 and then element 1.
        Loop_Iout_Oc_Fault_Limit_Calculated_String = cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat("Saddleback", 42, 0)

        Dim Loop_Phase_Iout_Oc_Fault_Limit_High_Byte As Byte = "&H" & Loop_Iout_Oc_Fault_Limit_Calculated_String.Substring(2)
        Dim Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte As Byte = "&H" & Loop_Iout_Oc_Fault_Limit_Calculated_String.Substring(0, 2)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''                Read and record IOUT_OC_WARN_LIMIT                     ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Log("Read and record IOUT_OC_WARN_LIMIT")

        Dim Loop_Iout_Oc_Warn_Limit As Single = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_OC_WARN_LIMIT))
        Dim Loop_Vout As Single = 0.0
        ' READ_VOUT is decoded with the exponent from VOUT_MODE, while READ_VIN and the limits go
        ' through the general linear decoder.
        Loop_Vout = LinearDataFormat2Vout(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_READ_VOUT), VoutExponent, False)

        Dim Loop_Vin As Single = 0.0
        Loop_Vin = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_READ_VIN))

        ' Put an inital check to see if everything is set up right SO THE DEVICE DOESSNT FRY IF PLUGGED IN WRONG
        Dim valInputCheck As MsgBoxResult
        ' DefaultButton2 makes No the default, so pressing Enter cancels. The suggested supply
        ' limit is Vout × ICC_MAX / Vin with 20 % margin. For example, 1.8 V × 100 A / 12 V × 1.2
        ' = 18 A.
        valInputCheck = MsgBox("Test is ready to begin. Please take a moment to verify that the following information match your settings and that all equipment is properly set. " & System.Environment.NewLine &
                        "If you do not, there is a chance that you will release the magic smoke from your device, causing catastrophic failure." & System.Environment.NewLine &
                        System.Environment.NewLine &
                        "•PMBus Address = 0x" & Hex(LoopPMBusAddress / 2).PadLeft(2, "0") & System.Environment.NewLine &
                        "•I2C Address = 0x" & Hex(i2cAddress).PadLeft(2, "0") & System.Environment.NewLine &
                        "•Vout should be up and regulating. READ_VOUT = " & Format(Loop_Vout, "0.000 V") & System.Environment.NewLine &
                        "•Vin should be set to a valid value. READ_VIN = " & Format(Loop_Vin, "0.000 V") & System.Environment.NewLine &
                        "•icc_max should not be set higher than what your board and input current can handle (ex. 100 A). icc_max = " & Format(Loop_ICCMax, "0 A") & System.Environment.NewLine &
                        "•Input power supply current limit should be set high enough to handle Vout * icc_max. Expected Current limit = " & Format(Loop_Vout * Loop_ICCMax / Loop_Vin * 1.2, "0.00 A") & System.Environment.NewLine &
                        System.Environment.NewLine &
                        "Do these values match your settings?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Validate Parameter")

        ' If there any issue with the input, abort the tuning.
        If valInputCheck = MsgBoxResult.No Then
            CleanupVRTT("User cancelled tuning after initialization.")
            Exit Sub
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''               Disable Loop, Enable Load,                              ''
        ''              Set IOUT_OC_FAULT_LIMIT                                  ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Log("Set IOUT_OC_FAULT_LIMIT to 42A")    'Need to be sure that there is no overcurrent fault anywhere in this program.
        ' This is the first write to the device. Every abort after this point leaves the raised
        ' limit and OPERATION changes in place, because CleanupVRTT restores only the load and
        ' telemetry.
        pmbWriteWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_OC_FAULT_LIMIT, Loop_Phase_Iout_Oc_Fault_Limit_High_Byte, Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte)

        Log("Set Targeted Loop(" & TargetLoopNumber & ") OPERATION to OFF")
        ' Writing &H00 to OPERATION keeps the loop off while the phase and gating registers are
        ' changed. Later, &H80 (bit 7 set) brings Vout back up.
        pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H00")

        Log("Set Targeted Loop(" & TargetLoopNumber & ") ON_OFF_CONFIG to use OPERATION")
        pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_ON_OFF_CONFIG, "&H1A")

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''                                                                       ''
        ''      Disable other VR if it is currently functioning.                 ''
        ''      We want to make sure the vout we read is from the                ''
        ''      device we are targeting in this script.                          ''
        ''                                                                       ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ' Check if there is another Loop is running
        Log("Check if the other loop (Loop " & OtherLoopNumber & ") is regulating.")
        Dim Loop_Vout_Other As Single = 0.0
        ' The other loop is read at the same address using its own page, and its value is
        ' converted with the target loop's VOUT_MODE exponent. Any reading above 0 V counts as
        ' regulating.
        Loop_Vout_Other = LinearDataFormat2Vout(pmbReadWord(LoopPMBusAddress, OtherLoopNumber, C_CMD_READ_VOUT), VoutExponent, False)

        Log("Loop" & OtherLoopNumber & " Vout = " & Loop_Vout_Other & " V")

        'If it is regulating, turn it off.
        If Loop_Vout_Other > 0.0 Then
            Log("Other Loop is on. We need to shut it off.")

            Log("Set other Loop OPERATION to OFF")
            pmbWriteByte(LoopPMBusAddress, OtherLoopNumber, C_CMD_OPERATION, "&H00")

            Log("Set other Loop ON_OFF_CONFIG to use OPERATION")
            pmbWriteByte(LoopPMBusAddress, OtherLoopNumber, C_CMD_ON_OFF_CONFIG, "&H1A")

            Log("Disable Trim Lock")
            ' Trim lock is cleared only when the other loop was found on. It is never set back
            ' anywhere in this class.
            WriteWordRegister(deviceIndex, IR_TRIM_LOCK, 0)

            ' If trap statement sends a fault, then fail the tuning and send a message to the user that there was an issue
            ' as Loops 1 and 2 should not be trying to regulate at the same time.

        End If

        ' This flag records whether any gain or offset was written during the current pass. If
        ' nothing was written, one pass is enough; otherwise a second pass re-measures, and the
        ' pass counter caps the outer loop at two passes.
        Dim bPhaseIoutSlopeCommandSent As Boolean = False
        Dim iTuneLoopCounter As Integer = 0

        Do
            bPhaseIoutSlopeCommandSent = False
            ' The first pass set the original limit back before its loop tests, so a second pass
            ' raises it to 42 A again for its phase tests.
            If iTuneLoopCounter > 0 Then
                Log("Set IOUT_OC_FAULT_LIMIT to 42A")
                pmbWriteWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_OC_FAULT_LIMIT, Loop_Phase_Iout_Oc_Fault_Limit_High_Byte, Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte)
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''                                                                       ''
            ''                 Enable Phase Gating                                   ''
            ''                                                                       ''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Log("Enable Phase Gating")
            'Need to write phase_gate = 1 via user register interface | access $26.1.02, write bit PHASE_GATE of W02 = 1
            iSuccess = WriteWordRegister(deviceIndex, PHASE_GATE, 1)
            If iSuccess Then
                tssMessage.Text = "Write failure when writing to " & "phase_gate." & " Error code: " & iSuccess
                Log("Error writing to Phase Gating")
                Log("Error code: " & iSuccess)
                tssMessage.ForeColor = System.Drawing.Color.Red
                CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                Exit Sub
            End If

            ' Each phase index is used directly as the phase selector for both the loop select
            ' register and PX_SELECT. The same index also picks the gain and offset register from
            ' the arrays below.
            For indexPhase As Integer = 0 To SadddleBack_Phase_Amount_Max - 1
                Log("")


                Log("Tuning Phase: " & indexPhase + 1 & "| Run #" & iTuneLoopCounter + 1)

                'Set loop OPERATION to BIT7 clear (to remain off).
                pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H00")


                ' The array is indexed by TargetLoopNumber, so loop 0 writes L0_SELECT_PHASE and
                ' loop 1 writes L1_SELECT_PHASE.
                Dim arrSelectPhase As stRegisterList() = {L0_SELECT_PHASE, L1_SELECT_PHASE}

                '' Need to write this to both SR47(Loop 1) & SR54(Loop 2), same modes. Was getting an error because it was using this L number to grab phases.
                iSuccess = WriteWordRegister(deviceIndex, arrSelectPhase(TargetLoopNumber), indexPhase)
                If iSuccess Then
                    tssMessage.Text = "Write failure when writing to " & "l0_select_phase." & " Error code: " & iSuccess
                    Log("Error writing to L1 select_phase")
                    tssMessage.ForeColor = System.Drawing.Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If


                ' PX_SELECT decides which phase PX_FILT_I reports, so it must be set before any
                ' current reading for this phase.
                iSuccess = WriteWordRegister(deviceIndex, PX_SELECT, indexPhase)
                If iSuccess Then
                    Log("Error writing to L1 px_select")
                    tssMessage.Text = "Write failure when writing to " & "px_select." & " Error code: " & iSuccess
                    tssMessage.ForeColor = System.Drawing.Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If


                'Set loop OPERATION to BIT7 set (this causes Vout to come up while load is off)
                Log("Enabling Operation")
                pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H80")

                ' 3 values of Requiredcurrent
                Dim bitFinalOutput(2) As Single
                ' The phase slope uses fixed load steps of 8, 16 and 32 A (8 × 2^i for i = 0..2),
                ' independent of ICC_MAX. The measured PX_FILT_I values go into bitFinalOutput at
                ' the same index.
                Dim iRequiredCurrent(2) As Integer


                Dim bitCombinedDesired As String = ""
                Dim indexCurrentList As Integer = 0
                Dim bitSlopeFail As Boolean = False

                ' Runs measure, fit and adjust until the slope is within tolerance or three gain
                ' writes have happened. After the third write the loop exits without measuring
                ' again; the next outer pass re-checks it.
                Do


                    For indexDesiredCurrent = 0 To 2
                        Try
                            ' Need to check for correct sign bit.
                            Dim bitDesiredCurrent As String = "0 Write IccStatic " & (8 * (2 ^ indexDesiredCurrent))
                            Dim RetVal As ULong
                            Log("Set Current to " & (8 * (2 ^ indexDesiredCurrent)) & " A")
                            iRequiredCurrent(indexDesiredCurrent) = 8 * (2 ^ indexDesiredCurrent)
                            RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                            If Not RetVal = 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If

                            bitDesiredCurrent = "0 Write Load On"
                            Log("Turn on load")
                            RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                            If Not RetVal = 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If

                            Log("Waiting for load to ramp up...")
                            ' The one-second waits let the load settle before PX_FILT_I is read,
                            ' and let it fall again before the next step.
                            Thread.Sleep(1000)

                            Log("Read current")
                            iSuccess = ReadRegister(deviceIndex, PX_FILT_I)
                            If iSuccess Then
                                tssMessage.Text = "Write failure when writing to " & "l0_select_phase." & " Error code: " & iSuccess
                                Log("Error writing to L1 select_phase")
                                tssMessage.ForeColor = System.Drawing.Color.Red
                                CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If
                            bitFinalOutput(indexDesiredCurrent) = GetWordRegisterValue(deviceIndex, PX_FILT_I)

                            Log("Disable load")
                            bitDesiredCurrent = "0 Write Load Off"
                            RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                            If Not RetVal = 0 Then
                                CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                Exit Sub
                            End If

                            Log("Waiting for load to ramp down...")
                            Thread.Sleep(1000)
                        Catch ex As Exception
                            CleanupVRTT("Error while calculating phase current slope readings. Aborting Phase Current Calibration.")
                            Exit Sub
                        End Try
                    Next


                    'Disable load to cleanup
                    Dim bitDesiredCurrentCleanup As String = "0 Write Load Off"
                    Dim RetValCleanup As ULong
                    ' The load is switched off a second time after the three points, so it is off
                    ' before any register is changed.
                    RetValCleanup = GeneralAccess(bitDesiredCurrentCleanup, bitCombinedDesired, &H7F)
                    If Not RetValCleanup = 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Dim dblSlopeCurrent As Single = CalculateBestFitSlope(iRequiredCurrent, bitFinalOutput)
                    ' The ideal slope of reading against load current is 1, so this is the
                    ' relative gain error. For example, a slope of 0.975 gives an error of 0.025.
                    Dim dblEquationResult As Single = 1 - dblSlopeCurrent
                    Dim bitSlopeNoChange As Boolean = False

                    ' Errors below 0.0078 are accepted with no write, and such a run ends the
                    ' retry loop as soon as bitSlopeFail is False.
                    If Abs(dblEquationResult) >= 0.0078 Then

                        bPhaseIoutSlopeCommandSent = True

                        Dim arrIsenseRegister As stRegisterList()

                        If TargetLoopNumber = 0 Then
                            arrIsenseRegister = {ISNS_USER_GAIN_PHASE_1,
                              ISNS_USER_GAIN_PHASE_2,
                              ISNS_USER_GAIN_PHASE_3,
                              ISNS_USER_GAIN_PHASE_4,
                              ISNS_USER_GAIN_PHASE_5,
                              ISNS_USER_GAIN_PHASE_6,
                              ISNS_USER_GAIN_PHASE_7,
                              ISNS_USER_GAIN_PHASE_8}

                        Else
                            ' Loop 2 maps phase index 0 to ISNS_USER_GAIN_PHASE_8 and counts down,
                            ' so its four entries cover indexes 0 to 3 only.
                            arrIsenseRegister = {ISNS_USER_GAIN_PHASE_8,
                               ISNS_USER_GAIN_PHASE_7,
                               ISNS_USER_GAIN_PHASE_6,
                               ISNS_USER_GAIN_PHASE_5}
                        End If

                        ' Converts the gain error into register steps of 0.0078, rounded by CInt
                        ' to the nearest integer with ties to even. For example, an error of 0.025
                        ' gives 3.2, so 3 steps.
                        Dim iPrecision As Integer = CInt((1 - dblSlopeCurrent) / 0.0078) ''Calculate required precision change from offset from slope.

                        Log("Read Isense Gain registers")

                        ReadRegister(deviceIndex, arrIsenseRegister(indexPhase))    ''     Write phase gain for targeted phase based on where the slope stands.
                        Dim iGainRaw As Integer = GetWordRegisterValue(deviceIndex, arrIsenseRegister(indexPhase))
                        ' The raw word is re-rendered at the field's bit length and read as
                        ' signed, so a field with its top bit set comes back negative. For
                        ' example, a 6-bit 111110 gives -2.
                        Dim iGainExistingValue As Integer = Bin2Int(Int2Bin(iGainRaw, arrIsenseRegister(indexPhase).Length), True)

                        Dim iGainNew As Integer = CInt(iGainExistingValue + iPrecision)
                        ' The allowed gain range is fixed at -32..31 regardless of the field
                        ' length. For example, an existing gain of 29 plus 3 steps gives 32, which
                        ' aborts before anything is written.
                        If iGainNew > 31 Or iGainNew < -32 Then
                            CleanupVRTT("Phase slope for Ø" & indexPhase + 1 & " is too far out of range:" & System.Environment.NewLine &
                                "Required Slope: " & iGainNew & "|| Current Slope: " & iGainExistingValue)
                            Exit Sub
                        End If

                        ' This bit string is used only for the log line; the register is written
                        ' with the integer iGainNew.
                        Dim iIsenseGainSlopeAdjust As String = Int2Bin(iGainNew, arrIsenseRegister(indexPhase).Length)

                        Log("Writing phase slope for Ø" & indexPhase + 1 & " to " & iIsenseGainSlopeAdjust)
                        WriteWordRegister(deviceIndex, arrIsenseRegister(indexPhase), iGainNew)

                        bitSlopeFail = True
                        ' This counts gain writes for this phase only, because it is declared
                        ' fresh each time through the phase loop. The retry loop ends when it
                        ' reaches 3.
                        indexCurrentList += 1   ' number of time we change the slope.

                    Else
                        bitSlopeFail = False

                    End If


                    If Not bitSlopeFail Then
                        Log("Tuning is accurate. Completed on loop " & indexCurrentList + 1)
                    End If

                    If indexCurrentList = 3 Then
                        Log("Exiting loop because Phase Iout Slope Counter reached maximum(" & 3 & ")")
                    End If

                    ' util the third time that we change the slope OR pass the point back will exit the loop
                    ' Exit Do if the load of the slope tuning is good.
                Loop Until indexCurrentList >= 3 Or Not bitSlopeFail

                Log("")
                Log("Begin Phase IoutOffset Calibration")

                'Phase Tune IccStatic 8A
                Dim bitConstCurrent As Integer = 8
                ' The offset check uses a single 8 A point. The reading is stored as an Integer,
                ' so the comparison works in whole amps of PX_FILT_I.
                Dim bitDesired As String = "0 Write IccStatic 8"
                Dim bitCombined As String = ""
                Dim RetVal2 As ULong

                Log("Set Current to 8A")
                RetVal2 = GeneralAccess(bitDesired, bitCombined, &H7F)
                If Not RetVal2 = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                bitDesired = "0 Write Load On"
                Log("Turn on load")
                RetVal2 = GeneralAccess(bitDesired, bitCombined, &H7F)
                If Not RetVal2 = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                Log("Waiting for load to ramp up...")
                Thread.Sleep(1000)

                Log("Read current")
                iSuccess = ReadRegister(deviceIndex, PX_FILT_I)
                If iSuccess Then
                    tssMessage.Text = "Write failure when writing to " & "l0_select_phase." & " Error code: " & iSuccess
                    Log("Error writing to L1 select_phase")
                    tssMessage.ForeColor = System.Drawing.Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Dim Iavg As Integer = GetWordRegisterValue(deviceIndex, PX_FILT_I)


                bitDesired = "0 Write Load Off"
                Log("Turn load off")
                RetVal2 = GeneralAccess(bitDesired, bitCombined, &H7F)
                If Not RetVal2 = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                Log("Waiting for load to ramp down...")
                Thread.Sleep(1000)

                ' the current necessary to be adjusted when they are not the same.

                Dim Iavg_Delta As Single = bitConstCurrent - Iavg
                ' The threshold is one offset step of 0.25 A. For example, a reading of 7 gives a
                ' delta of +1 A and triggers a write, while a delta of 0 does not.
                If Abs(Iavg_Delta) >= 0.5 / 2 Then ' Iout_offset is adjust at half of the Iout_offset

                    bPhaseIoutSlopeCommandSent = True

                    Dim currentOffsetRegister As stRegisterList() = {PH1_CURRENT_OFFSET,
                                               PH2_CURRENT_OFFSET,
                                               PH3_CURRENT_OFFSET,
                                               PH4_CURRENT_OFFSET,
                                               PH5_CURRENT_OFFSET,
                                               PH6_CURRENT_OFFSET,
                                               PH7_CURRENT_OFFSET,
                                               PH8_CURRENT_OFFSET}

                    Log("Getting phase current offset value")

                    iSuccess = ReadRegister(deviceIndex, currentOffsetRegister(indexPhase))
                    Dim iCurrentOffsetRaw As Integer = GetWordRegisterValue(deviceIndex, currentOffsetRegister(indexPhase))

                    ' The phase offset is treated as a 6-bit signed count of 0.25 A steps. For
                    ' example, raw 62 (111110) becomes -2, which is -0.5 A.
                    Dim iCurrentOffset_BinaryString As String = Int2Bin(iCurrentOffsetRaw, 6)
                    Dim iCurrentOffset_Integer As Integer = Bin2Int(iCurrentOffset_BinaryString, True)
                    Dim iCurrentOffset_Amps As Single = iCurrentOffset_Integer * (0.5 / 2) ' Iout_offset is adjust at half of the Iout_offset


                    ' Calculate new offset, then make sure it does not exceed range
                    Dim iCurrentOffset_Amps_New As Single = iCurrentOffset_Amps + Iavg_Delta
                    ' The 6-bit signed range is -32..31 steps, which is -8 A to 7.75 A.
                    ' Out-of-range results abort before the write.
                    If iCurrentOffset_Amps_New > 7.75 Then
                        CleanupVRTT("Current Offset is higher than the maximum offset value: " & iCurrentOffset_Amps_New)
                        Exit Sub

                    ElseIf iCurrentOffset_Amps_New < -8 Then
                        CleanupVRTT("Current Offset is lower than the maximum offset value: " & iCurrentOffset_Amps_New)
                        Exit Sub
                    End If


                    Log("Writing new phase current offset value: " & Iavg_Delta & " A")

                    ' Need to convert to sign bit when its negative
                    Dim iNbitRegister As Integer
                    If iCurrentOffset_Amps_New < 0 Then
                        ' Negative values are stored as 6-bit two's complement by adding 64. For
                        ' example, -1.5 A is -6 steps, and -6 + 64 = 58 (111010); 2.25 A is
                        ' written as 9.
                        iNbitRegister = CInt(iCurrentOffset_Amps_New / (0.5 / 2) + 64) ' in case of negative number, we need to shift by 64. Non-adjustable function for repeating.
                    Else
                        iNbitRegister = CInt(iCurrentOffset_Amps_New / (0.5 / 2))
                    End If


                    WriteWordRegister(deviceIndex, currentOffsetRegister(indexPhase), iNbitRegister)

                End If
            Next

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''                                                                       ''
            ''                          Disable Vout                                 ''
            ''                                                                       ''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Log("Disable Vout")
            ' The phase section ends in a fixed order. First Vout is switched off, then the
            ' original OC fault limit is restored, then phase gating is turned off, and finally
            ' OPERATION is set to &H80 so the whole loop regulates for the loop-level tests.
            pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H00")

            Log("Set IOUT_OC_FAULT_LIMIT back to original setting")
            ' Restores the exact bytes read at the start, in the same element order that
            ' pmbReadWord returned.
            pmbWriteWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_OC_FAULT_LIMIT, Loop_Iout_Oc_Fault_Limit(0), Loop_Iout_Oc_Fault_Limit(1))

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''                                                                       ''
            ''              Disable Phase Gating                                     ''
            ''                                                                       ''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Log("Disable phase gating")
            WriteWordRegister(deviceIndex, PHASE_GATE, 0)

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''                                                                       ''
            ''  Set the OPERATION back up for the next portion of the tune tool      ''
            ''                                                                       ''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Log("Set OPERATION to ON")
            pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H80")


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Log("")
            Log("Begin Loop Iout Slope calibration")

            Dim iastrLoopAverageOutputCurrent(2) As Single

            ' The loop slope is measured over the ICC_MAX-based test points using the loop's own
            ' READ_IOUT rather than the per-phase PX_FILT_I.
            For indexDesiredCurrent = 0 To arrTestingIoutList.Count - 1
                Try
                    Dim bitCombinedDesired As String = ""
                    Dim bitDesiredCurrent As String = "0 Write IccStatic " & arrTestingIoutList(indexDesiredCurrent)
                    Dim RetVal As ULong
                    Log("Set Iout to " & arrTestingIoutList(indexDesiredCurrent) & " A")
                    RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                    If Not RetVal = 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    bitDesiredCurrent = "0 Write Load On"
                    Log("Turn on load")
                    RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                    If Not RetVal = 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    Log("Waiting for load to ramp up...")
                    Thread.Sleep(1000)

                    Log("Reading output current")
                    iastrLoopAverageOutputCurrent(indexDesiredCurrent) = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_READ_IOUT))

                    bitDesiredCurrent = "0 Write Load Off"
                    Log("Turn off load")
                    RetVal = GeneralAccess(bitDesiredCurrent, bitCombinedDesired, &H7F)
                    If Not RetVal = 0 Then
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

            ' The fit is again compared with an ideal slope of 1 using the same 0.0078 tolerance
            ' as the phase gains.
            Dim dblIoutSlope As Single = CalculateBestFitSlope(arrTestingIoutList, iastrLoopAverageOutputCurrent)
            Dim dblIoutEquation As Single = 1.0F - dblIoutSlope

            If Abs(dblIoutEquation) >= 0.0078 Then
                bPhaseIoutSlopeCommandSent = True

                Log("Read loop slope value")
                ' This reads the existing IOUT_CAL_GAIN as a linear value; the correction is added
                ' to it rather than replacing it.
                Dim Iout_Slope_Existing_Value As Single = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_CAL_GAIN))
                Dim dblRequiredSlopeChange As Single = 1.0F - dblIoutSlope
                Dim dblIoutSlopeTrue As Single = Iout_Slope_Existing_Value + dblRequiredSlopeChange
                ' Encodes with the fixed exponent -7, so one step is 1/128. For example, an
                ' existing gain of 1.0 and a slope of 0.99 give 1.01, and 1.01 × 128 = 129.28,
                ' which rounds to 129.
                Dim iIoutSlope_NValue As Integer = CInt(dblIoutSlopeTrue / 0.0078125)
                ' The mantissa has 11 signed bits, so only -1024 to 1023 can be stored; anything
                ' outside aborts without writing.
                If iIoutSlope_NValue > 1023 Or iIoutSlope_NValue < -1024 Then
                    CleanupVRTT("Loop slope for Loop 1 is too far out of range:" & System.Environment.NewLine &
                    "Required Slope: " & dblIoutSlopeTrue & "|| Current Slope: " & Iout_Slope_Existing_Value)
                    Exit Sub
                End If
                ' Builds the linear word as a 5-bit exponent followed by an 11-bit mantissa. With
                ' -7 the exponent bits are 11001, and mantissa 129 gives 0xC881.
                Dim strIoutSlope_Endian As String = Bin2Hex(Int2Bin(-7, 5) + Int2Bin(iIoutSlope_NValue, 11))

                Log("Writing loop slope for Loop 1 to 0x" & strIoutSlope_Endian)
                ' The variable named High_Byte gets the last two hex digits, which is the
                ' low-order byte. This keeps the same argument order used for the fault-limit
                ' restore.
                Loop_Phase_Iout_Oc_Fault_Limit_High_Byte = "&H" & strIoutSlope_Endian.Substring(2)
                Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte = "&H" & strIoutSlope_Endian.Substring(0, 2)
                pmbWriteWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_IOUT_CAL_GAIN, Loop_Phase_Iout_Oc_Fault_Limit_High_Byte, Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte)
            End If

            Log("")
            Log("Begin Loop Iout Offset calibration")

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim dblCurrentAverage As Single
            Try
                Dim bitCombinedLoopIout As String = ""
                ' The loop offset is measured at the lowest test point, 10 % of ICC_MAX.
                Dim bitLoopTestingIout As String = "0 Write IccStatic " & arrTestingIoutList(0)
                Dim RetValLoop As ULong

                Log("Write loop Iout to " & arrTestingIoutList(0) & " A")
                RetValLoop = GeneralAccess(bitLoopTestingIout, bitCombinedLoopIout, &H7F)
                If Not RetValLoop = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                bitLoopTestingIout = "0 Write Load On"
                Log("Turn on load")
                RetValLoop = GeneralAccess(bitLoopTestingIout, bitCombinedLoopIout, &H7F)
                If Not RetValLoop = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If
                Log("Waiting for load to ramp up...")
                Thread.Sleep(1000)

                Log("Read the current")
                dblCurrentAverage = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, C_CMD_READ_IOUT))

                bitLoopTestingIout = "0 Write Load Off"
                Log("Turn off load")
                RetValLoop = GeneralAccess(bitLoopTestingIout, bitCombinedLoopIout, &H7F)
                If Not RetValLoop = 0 Then
                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                Log("Waiting for load to ramp down...")
                Thread.Sleep(1000)
            Catch ex As Exception
                CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                Exit Sub
            End Try

            Dim bitIoutOffset As Single = arrTestingIoutList(0) - dblCurrentAverage

            ' A mismatch of at least 0.25 A triggers an adjustment. For example, a target of 10 A
            ' with a reading of 9.6 A gives +0.4 A.
            If Abs(bitIoutOffset) >= 0.25 Then
                bPhaseIoutSlopeCommandSent = True

                ' Command &H39 is read in the general linear form, and the correction is added to
                ' its current value.
                Dim dblExistingOffset As Single = LinearDataFormat2Value(pmbReadWord(LoopPMBusAddress, TargetLoopNumber, &H39))
                Dim dblNewOffset As Single = dblExistingOffset + bitIoutOffset

                ' The accepted range is -16 A to 15.75 A, checked before encoding.
                If dblNewOffset > 15.75 Or dblNewOffset < -16 Then
                    CleanupVRTT("Required current cffset is out of range. Required value: " & dblNewOffset)
                    Exit Sub
                End If

                ' Encodes with exponent -2, which gives 0.25 A steps. For example, 0.4 A / 0.25 =
                ' 1.6, which rounds to 2 and is written as 0.5 A with exponent bits 11110.
                Dim iNvalue As Integer = CInt(dblNewOffset / 0.25)
                Dim strIoutOffset_Endian As String = Bin2Hex(Int2Bin(-2, 5) + Int2Bin(iNvalue, 11))

                Log("Writing new loop Iout offset to: " & dblNewOffset & " A")
                Loop_Phase_Iout_Oc_Fault_Limit_High_Byte = "&H" & strIoutOffset_Endian.Substring(2)
                Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte = "&H" & strIoutOffset_Endian.Substring(0, 2)
                pmbWriteWord(LoopPMBusAddress, TargetLoopNumber, &H39, Loop_Phase_Iout_Oc_Fault_Limit_High_Byte, Loop_Phase_Iout_Oc_Fault_Limit_Low_Byte)
            End If

            ' The pass counter is bumped after both loop-level steps, so the Loop Until test below
            ' sees the completed pass.
            iTuneLoopCounter += 1

        Loop Until bPhaseIoutSlopeCommandSent = False Or iTuneLoopCounter >= 2

        'Set OPERATION to BIT7 cleared to prevent Vout from coming up during the change of IOUT_OC_FAULT_LIMIT
        Log("Set OPERATION to OFF")
        ' After the last pass the loop is turned off and gating is cleared again, then the two
        ' values saved at the start are written back.
        pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, "&H00")

        Log("Disable phase gating")
        WriteWordRegister(deviceIndex, PHASE_GATE, 0)

        Log("Set OPERATION back to original value")
        pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_OPERATION, LoopOperationRestoreValue)

        Log("Set ON_OFF_CONFIG back to original value")
        pmbWriteByte(LoopPMBusAddress, TargetLoopNumber, C_CMD_ON_OFF_CONFIG, LoopOnConfigRestoreValue)


        Log("Debug: Iin tuning is currently not implemented. Please wait for a future release.")

        ' Cleanup also runs on success. It turns the load off, restores telemetry and closes the
        ' log, so nothing may be logged after this call.
        CleanupVRTT("Phase Iout calibration completed successfully.")

        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Least-squares slope of Y against X. Ydata must have at least as many entries as Xdata. If
    ''' every X value is the same, the denominator is zero and the result is not a finite number.
    ''' For example, X {8, 16, 32} with Y {7.8, 15.6, 31.2} gives 0.975.
    ''' </summary>
    Private Function CalculateBestFitSlope(Xdata() As Integer, Ydata() As Single) As Single
        'Xdata is expected to be Loop Current

        Dim Length As Integer = Xdata.Length

        Dim SumX As Integer = 0
        Dim SumY As Single = 0
        Dim SumXpow2 As Integer = 0
        Dim SumXandY As Single = 0

        Dim Xmean As Single = 0
        Dim Ymean As Single = 0
        Dim CalculatedSlope As Single = 0

        For X_index As Integer = 0 To Length - 1
            SumX = SumX + Xdata(X_index)
            SumY = SumY + Ydata(X_index)
            ' The squares and the sum of X are Integers, so they are exact for the small whole-amp
            ' test currents used here.
            SumXpow2 = SumXpow2 + (Xdata(X_index) ^ 2)
            SumXandY = SumXandY + (Xdata(X_index) * Ydata(X_index))
        Next

        Xmean = SumX / Length
        Ymean = SumY / Length

        ' Calcute Slope = (SumXY – SumX * SumY / n)/(SumX2 - (SumX^2)/n)
        CalculatedSlope = (SumXandY - SumX * Ymean) / (SumXpow2 - (SumX * Xmean))

        Return CalculatedSlope
    End Function

    ''' <summary>
    ''' This is the shared exit for every abort and for success. The message is logged only when the
    ''' load-off command succeeds; otherwise the communication failure is logged in its place.
    ''' </summary>
    Public Sub CleanupVRTT(ByVal message As String)
        Dim Desired As String = ""
        Dim Combined As String = ""

        Dim statusMessageCleanup As String = ""

        ' Set load back to original

        Desired = "0 Write Load Off"
        statusMessageCleanup = GeneralAccess(Desired, Combined, &H7F)
        If Not statusMessageCleanup = 0 Then
            Log("Unable to shut off load, VRTT communication failure.")
        Else
            Log(message)
        End If

        Me.Cursor = Cursors.Arrow

        ' The flag is cleared after restoring, so a second call in the same run does not restore
        ' telemetry twice.
        If telemetryWasEnabled Then
            MainForm.tsmEnableTelemetryUpdate.Checked = True
            CheckBoardStatus = boardStatusWasEnabled
            telemetryWasEnabled = False
        End If

        ' Closing the writer here means any Log call after CleanupVRTT would write to a closed
        ' stream.
        oWrite.Close()

    End Sub

    Private Sub Log(ByVal TextToLog As String)
        txtCalibratePhaseCurrentsOutput.AppendText(TextToLog & System.Environment.NewLine)
        ' WriteLine already ends the line, so the extra NewLine leaves a blank line after each
        ' entry in the file.
        oWrite.WriteLine(TextToLog & System.Environment.NewLine)
    End Sub

    Private Sub ClearLog()
        txtCalibratePhaseCurrentsOutput.Text = ""
    End Sub


    Private Sub mnuManualCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuManualCalibrationMode.Click
        ' Acts only when the item is not already checked, so clicking the active mode does
        ' nothing.
        If Not CBool(mnuManualCalibrationMode.Checked) Then
            mnuManualCalibrationMode.Checked = True
            mnuAutomaticCalibrationMode.Checked = False
            SwitchViewManualMode()
        End If
    End Sub

    Private Sub SwitchViewManualMode()
        'Adjust the X and Y offset values for the auto generated number fields in here...
        Dim startX As Integer = 61
        Dim startY As Integer = 85
        Dim numericUpDownHeight As Integer = 35
        Dim labelXOffset As Integer = 50
        Dim numberInColumn As Integer = 3

        ' The first switch builds the controls. Later switches only re-show every control, because
        ' SwitchViewAutomaticMode hides them all rather than removing them.
        If Not CBool(manualControlsAlreadyLoaded) Then


            For indexloop As Integer = 0 To 7
                Dim nudphaseGain As New NumericUpDown
                nudphaseGain.Size = New Size(57, 20)
                nudphaseGain.RightToLeft = RightToLeft.Yes
                nudphaseGain.TextAlign = HorizontalAlignment.Right
                ' Eight rows are laid out as two columns of four. The column is indexloop \ 4,
                ' with 200 px between columns, and the row spacing is twice the control height
                ' plus 35. For a height of 20, index 5 sits at (261, 160).
                nudphaseGain.Location = New Point(startX + (indexloop \ 4) * 200, startY + ((nudphaseGain.Height * 2) + numericUpDownHeight) * (indexloop Mod 4))
                nudphaseGain.Name = "nudPhaseGain" & indexloop
                nudphaseGain.Visible = True


                lstListOfPhaseGainNuds.Add(nudphaseGain)

                Me.Controls.Add(nudphaseGain)

                Dim lblphaseGain As New Label
                lblphaseGain.AutoSize = True
                lblphaseGain.Text = "Ø" & indexloop + 1 & " Gain"
                lblphaseGain.Location = New Point(nudphaseGain.Location.X - labelXOffset, nudphaseGain.Location.Y)
                Me.Controls.Add(lblphaseGain)

                ''''''''''''''''''''''''''''''''''''''''''''''
                Dim nudphaseOffset As New NumericUpDown
                nudphaseOffset.Size = New Size(57, 20)
                nudphaseOffset.RightToLeft = RightToLeft.Yes
                nudphaseOffset.TextAlign = HorizontalAlignment.Right
                ' The offset box sits one control height below its gain box in the same row slot.
                nudphaseOffset.Location = New Point(startX + (indexloop \ 4) * 200, startY + nudphaseGain.Height + ((nudphaseOffset.Height * 2) + numericUpDownHeight) * (indexloop Mod 4))
                nudphaseOffset.Name = "nudPhaseGain" & indexloop
                nudphaseOffset.Visible = True
                Me.Controls.Add(nudphaseOffset)

                Dim lblphaseOffset As New Label
                lblphaseOffset.AutoSize = True
                lblphaseOffset.Text = "Ø" & indexloop + 1 & " Offset"
                lblphaseOffset.Location = New Point(nudphaseGain.Location.X - labelXOffset, nudphaseOffset.Location.Y)
                Me.Controls.Add(lblphaseOffset)

                Dim buttonxOffset As Integer = 10
                Dim buttonyOffset As Integer = 10

                Dim btnWriteButton As New Button
                btnWriteButton.Text = "W"
                btnWriteButton.Location = New Point(nudphaseGain.Location.X + nudphaseGain.Size.Width + buttonxOffset, nudphaseGain.Location.Y + buttonyOffset)
                btnWriteButton.Size = New Point(25, 25)
                ' The Tag carries the phase index so the shared handlers can tell which row's
                ' button was pressed.
                btnWriteButton.Tag = indexloop
                Me.Controls.Add(btnWriteButton)
                AddHandler btnWriteButton.Click, AddressOf WriteButton_Click

                Dim xOffset As Integer = 7
                Dim btnReadButton As New Button
                btnReadButton.Text = "R"
                btnReadButton.Location = New Point(btnWriteButton.Location.X + btnWriteButton.Width + xOffset, nudphaseGain.Location.Y + buttonyOffset)
                btnReadButton.Size = New Point(25, 25)
                btnReadButton.Tag = indexloop
                Me.Controls.Add(btnReadButton)
                AddHandler btnReadButton.Click, AddressOf ReadButton_Click
            Next
            ' The calibrate button and output box are hidden because manual mode uses only the
            ' generated grid.
            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
            manualControlsAlreadyLoaded = True

        Else
            ' Re-shows every control on the form, including the generated grid that
            ' SwitchViewAutomaticMode hid.
            For Each ctl As Control In Me.Controls
                ctl.Visible = True
            Next

            'Changes the visibility of the other controls here
            btnCalibratePhaseCurrent.Visible = False

            txtCalibratePhaseCurrentsOutput.Visible = False
        End If
    End Sub

    Private Sub mnuAutomaticCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuAutomaticCalibrationMode.Click
        If Not CBool(mnuAutomaticCalibrationMode.Checked) Then
            mnuAutomaticCalibrationMode.Checked = True
            mnuManualCalibrationMode.Checked = False
            SwitchViewAutomaticMode()
        End If
    End Sub

    ''' <summary>
    ''' Hides every control, generated ones included, and then re-shows only the controls the
    ''' automatic run uses.
    ''' </summary>
    Private Sub SwitchViewAutomaticMode()
        'Changes the visibility of the other controls here
        For Each ctl As Control In Me.Controls
            ctl.Visible = False
        Next

        btnCalibratePhaseCurrent.Visible = True
        mnuSaddlebackPhaseCurrentCalibration.Visible = True
        tssSaddlebackPhaseCurrentCalibration.Visible = True
        tssMessage.Visible = True
        txtCalibratePhaseCurrentsOutput.Visible = True
        btnOpenLogFile.Visible = True
    End Sub

    ''' <summary>
    ''' The path matches the one the calibration run writes to, so this opens the log from the most
    ''' recent run.
    ''' </summary>
    Private Sub btnOpenLogFile_Click(sender As Object, e As EventArgs) Handles btnOpenLogFile.Click

        Dim strLogFilePath As String = Application.StartupPath & "\" & "OpenPower_PhaseCurrentCalibration.log"

        If File.Exists(strLogFilePath) Then
            Process.Start(strLogFilePath)
        Else
            MsgBox("This file does not exist. Please run Auto Tune first.")
        End If
    End Sub

    ''' <summary>
    ''' The loop numbers are set on every click, even when the item is already checked. The pair
    ''' always stays opposite, because the other-loop shutdown depends on OtherLoopNumber.
    ''' </summary>
    Private Sub mnuTuneTargetLoop1_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop1.Click
        TargetLoopNumber = 0
        OtherLoopNumber = 1

        If Not CBool(mnuTuneTargetLoop1.Checked) Then

            mnuTuneTargetLoop1.Checked = True
            mnuTuneTargetLoop2.Checked = False
        End If
    End Sub

    Private Sub mnuTuneTargetLoop2_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop2.Click
        TargetLoopNumber = 1
        OtherLoopNumber = 0

        If Not CBool(mnuTuneTargetLoop2.Checked) Then
            mnuTuneTargetLoop1.Checked = False
            mnuTuneTargetLoop2.Checked = True
        End If
    End Sub

End Class
