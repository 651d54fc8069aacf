Imports System.Threading

''' <summary>
''' This is the calibration window for SaddlebackR1 boards. Automatic mode drives the VRTT load,
''' measures per-phase and per-loop current readings and writes gain and offset corrections. Manual
''' mode lays out per-phase gain and offset fields with W and R buttons.
''' </summary>
Public Class SaddlebackR1PhaseCurrentCalibration

    Dim deviceIndex As Integer


    ''' <summary>
    ''' This holds the manual-mode gain fields in phase order, 0 to 7.
    ''' </summary>
    Private lstListOfPhaseGainNuds As New List(Of NumericUpDown)
    ''' <summary>
    ''' Manual controls are built only on the first switch to manual mode; later switches only
    ''' change visibility.
    ''' </summary>
    Private manualControlsAlreadyLoaded As Boolean = False

    ''' <summary>
    ''' Set when a run turns telemetry updates off, so CleanupVRTT can turn them back on.
    ''' </summary>
    Private telemetryWasEnabled As Boolean = False
    Private boardStatusWasEnabled As Boolean = False

    ''' <summary>
    ''' The writer is opened at the start of each run and closed by CleanupVRTT or on connection
    ''' failure. Log writes to it, so Log must only run while it is open.
    ''' </summary>
    Private oWrite As System.IO.StreamWriter

    ''' <summary>
    ''' Loop indices are 0 and 1. The loop menu handlers keep OtherLoopNumber as the complement of
    ''' TargetLoopNumber.
    ''' </summary>
    Private TargetLoopNumber As Integer = CONST_LOOP_NO_1
    Private OtherLoopNumber As Integer = CONST_LOOP_NO_2

    Const CONST_LOOP_NO_1 As Integer = 0
    Const CONST_LOOP_NO_2 As Integer = 1


    Private Sub SaddlebackR1PhaseCurrentCalibration_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The device index is captured once when the form loads. Choosing another device in the
        ' main form afterwards does not retarget this window.
        deviceIndex = SelectedDeviceIndex

        SwitchViewAutomaticMode()


    End Sub


    Private Sub WriteButton_Click(sender As Object, e As EventArgs)
        ' Tag holds the phase index, 0 to 7, of the row whose button was pressed.
        MsgBox(sender.tag)
    End Sub

    Private Sub ReadButton_Click(sender As Object, e As EventArgs)
        MsgBox(sender.tag)
    End Sub


    ''' <summary>
    ''' When user presses the calibrate phase current button, this method will be executed. 
    ''' </summary>
    Private Sub btnCalibratePhaseCurrent_Click(sender As Object, e As EventArgs) Handles btnCalibratePhaseCurrent.Click

        ' -1 is the failure value from InitializeVRTT that is checked below.
        Dim VRTTConnectorIndex As Integer = -1

        ' Check that the device is a Saddleback device.
        If Not Device(deviceIndex).Family = "SaddlebackR1" Then
            MsgBox("This functionality is only available on SaddlebackR1 devices.")
            Exit Sub
        End If

        ' This resets the status colour, which an earlier failed run may have left red.
        tssMessage.ForeColor = Color.Black

        ' Begin writing to the log file.
        Dim strLogFilePath As String = (Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log")
        ' Opening the writer replaces the previous run's log at this path, which is the file
        ' btnOpenLogFile opens.
        oWrite = New System.IO.StreamWriter(strLogFilePath)

        ' Clear the log output.
        ClearLog()
        Log("Opening connection to VRTT Tool....")

        ' Open connection to the vrtt tool.
        VRTTConnectorIndex = InitializeVRTT(TargetLoopNumber)

        If VRTTConnectorIndex = -1 Then
            ' Communication with the tool failed.
            Log("Error while trying to connect to VRTT tool. Please check the log file located at """ & Application.StartupPath & "\OpenPower.log""")
            ' The load has not been touched yet, so only the writer needs closing here.
            oWrite.Close()

            Me.Cursor = Cursors.Arrow
            Exit Sub
        Else
            ' Communitcation with the tool succeeded.
            Log("Connection successful!")
            Log("")
            ' Set the pointer style to waiting.
            Me.Cursor = Cursors.WaitCursor

            ' Disable automatic updates so they don't cause any random commands to read/write data (a potential conflict). 
            If MainForm.tsmEnableTelemetryUpdate.Checked = True Then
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

            Dim intMaxPhasesToCalibrate As Integer = 0

            Log("Finding the maximum number of phases for Loop " & TargetLoopNumber & "...")

            ' Get the highest value in phase_active_max_trim and the user_data register
            If TargetLoopNumber = 0 Then
                ' The phase count may not exceed 2 raised to the width of the PHASE_ACTIVE_MAX
                ' field; a 3-bit field gives 8.
                Dim intMaxPhases As Integer = CInt(Math.Pow(2, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX.Length))

                ' Read phase_active_max that we trimmed at the factory
                ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM)

                ' Add 1 to the total number of phases that the Read Register command returns. 
                Dim intTrimPhaseMax As Integer = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM) + 1
                Log("Trim Max: " & intTrimPhaseMax)
                ' Read the user defined phase_active_max value
                ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX)

                ' Add 1 to the total number of phases that the Read Register command returns. 
                Dim intUserPhaseMax As Integer = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX) + 1
                Log("User Max: " & intUserPhaseMax)

                ' The max number of Phases that we need to tune is the lower of the two register values.
                If intUserPhaseMax < intTrimPhaseMax Then
                    ' User setting is lower, so use it.
                    intMaxPhasesToCalibrate = intUserPhaseMax
                Else ' intTrimPhaseMax <= intUserPhaseMax
                    ' Trimmed value is lower (or equal to, but wouldn't matter), so use that one.
                    intMaxPhasesToCalibrate = intTrimPhaseMax
                End If

                Log("Phase Max: " & intMaxPhasesToCalibrate)


                If (intMaxPhasesToCalibrate - 1) > intMaxPhases Then
                    CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                    Exit Sub
                End If
            Else
                Dim intMaxPhases As Integer = CInt(Math.Pow(2, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX.Length))

                ' Read phase_active_max that we trimmed at the factory
                ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM)

                Dim intTrimPhaseMax As Integer = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM) + 1
                Log("Trim Max: " & intTrimPhaseMax)

                ' Read the user defined phase_active_max value
                ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX)

                Dim intUserPhaseMax As Integer = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX) + 1
                Log("User Max: " & intUserPhaseMax)

                ' The max number of Phases that we need to tune is the lower of the two register values.
                If intUserPhaseMax < intTrimPhaseMax Then
                    ' User setting is lower, so use it.
                    intMaxPhasesToCalibrate = intUserPhaseMax
                Else ' intTrimPhaseMax <= intUserPhaseMax
                    ' Trimmed value is lower (or equal to, but wouldn't matter), so use that one.
                    intMaxPhasesToCalibrate = intTrimPhaseMax
                End If


                Log("Phase Max: " & intMaxPhasesToCalibrate)


                If (intMaxPhasesToCalibrate - 1) > intMaxPhases Then
                    CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                    Exit Sub
                End If
            End If

            Log("")

            Dim msgCommunicationStatus As Integer = 0

            ' Get the PMBus and I2C addresses.
            Dim pmbusAddress As Byte = Device(deviceIndex).LoopNumber(TargetLoopNumber).PMBusAddress * 2
            Dim i2cAddressByte As Byte = Device(deviceIndex).i2cAddress
            ' Read the values so that we can save them for error handling and set them back to 0 during tuning. 
            Dim intOriginalOperationValueTargetLoop As Byte = pmbReadByte(pmbusAddress, TargetLoopNumber, &H1)
            Dim intOriginalOnOffConfigValueTargetLoop As Byte = pmbReadByte(pmbusAddress, TargetLoopNumber, &H2)

            ' Read VOUT mode to get exponent
            Dim intVoutExponent As Integer = 0
            Dim regValue As Byte = pmbReadByte(pmbusAddress, TargetLoopNumber, &H20)
            Dim intVoutExponentInBinary As String = Int2Bin(regValue, 8)
            ' VOUT_MODE keeps its exponent as a signed value in the low five bits. Substring(3) of
            ' the eight-character binary drops the top three bits. For 0x17, "00010111" leaves
            ' "10111", which is -9.
            intVoutExponent = Bin2Int(intVoutExponentInBinary.Substring(3), True)

            ' Get Icc_max so that we know how high the currents should be. 
            ReadRegister(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, SaddlebackR1RegisterList.SaddlebackR1.L0_ICC_MAX, SaddlebackR1RegisterList.SaddlebackR1.L1_ICC_MAX))
            ' The targeted loop's icc_max sets the loop test currents and is shown in the
            ' confirmation box.
            Dim iccMax As Single = GetWordRegisterValue(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, SaddlebackR1RegisterList.SaddlebackR1.L0_ICC_MAX, SaddlebackR1RegisterList.SaddlebackR1.L1_ICC_MAX))

            ' Calculate the values we need for the load levels being produced by the IKEN tool. 
            Dim intCurrentInPercent As Integer = CInt(Math.Floor(iccMax * 0.1)) '⇐ 10% value for icc_max
            Dim intCurrentIn50Percent As Integer = CInt(Math.Floor(iccMax * 0.5))
            Dim intCurrentIn100Percent As Integer = CInt(Math.Floor(iccMax * 1))

            ' Loop test points are 10, 50 and 100 % of icc_max, each floored to whole amps. An
            ' icc_max of 100 gives 10, 50 and 100 A, and an icc_max of 75 gives 7, 37 and 75 A.
            ' The 10 % value is also the loop offset test point.
            Dim arrCurrentsToTest() As Integer = {intCurrentInPercent, intCurrentIn50Percent, intCurrentIn100Percent}

            Log("Read and record IOUT_OC_FAULT_LIMIT")

            ' PMBus command 0x46
            Dim originalOutputOcFaultLimit() As Byte = pmbReadWord(pmbusAddress, TargetLoopNumber, &H46)
            ' Index 1 is printed first here, as the high byte. The restore at the end of each pass
            ' writes index 0 and then index 1, matching pmbWriteWord's byte0, byte1 order.
            Dim originalOutputOcFaultLimitHex As String = Hex$(originalOutputOcFaultLimit(1)).PadLeft(2, "0") & Hex(originalOutputOcFaultLimit(0)).PadLeft(2, "0")
            Dim originalOutputOcFaultLimitReal As Single = LinearDataFormat2Value(originalOutputOcFaultLimit)


            Dim strTemp As String = C46UC_Utility.cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat("Saddleback", 42, 0)
            ' strTemp is a four-digit hex word with the high byte first. Its last two digits
            ' become byte0 (low) and its first two become byte1 (high), which is the order
            ' pmbWriteWord takes them. The "&H" prefix makes the string-to-Byte conversion read
            ' the digits as hex.
            Dim byte0 As Byte = "&H" & strTemp.Substring(2)
            Dim byte1 As Byte = "&H" & strTemp.Substring(0, 2)

            'Note: Don't change Iout_OC_warn limit or expect data to be in certain ranges, just double the current we set on Iout_OC fault
            ' Get Iout_OCW
            Log("Read and record IOUT_OC_WARN_LIMIT")

            Dim originalIoutOCWarnLimit As Single = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H4A))
            Dim readVoutValue As Single = 0
            ' READ_VOUT is decoded with the VOUT_MODE exponent read above, while READ_VIN uses the
            ' general linear format.
            readVoutValue = LinearDataFormat2Vout(pmbReadWord(pmbusAddress, TargetLoopNumber, &H8B), intVoutExponent, False)
            Dim readVinValue As Single = 0
            readVinValue = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H88))

            ' The suggested supply limit is output power over Vin with a 20 % margin, e.g. 1.0 V ×
            ' 100 A / 12 V × 1.2 = 10.00 A. DefaultButton2 makes No the default, so pressing Enter
            ' cancels the run.
            Dim frmResult As MsgBoxResult = MsgBox("Test is ready to begin. Please take a moment to verify that the following information match your settings and that all equipment is properly set. " & Environment.NewLine & _
                                     "If you do not, there is a chance that you will release the magic smoke from your device, causing catastrophic failure." & Environment.NewLine & Environment.NewLine & _
                                     "•PMBus Address = 0x" & Hex(pmbusAddress / 2).PadLeft(2, "0") & Environment.NewLine & _
                                     "•I2C Address = 0x" & Hex(i2cAddressByte).PadLeft(2, "0") & Environment.NewLine & _
                                     "•Vout should be up and regulating. READ_VOUT = " & Format(readVoutValue, "0.000 V") & Environment.NewLine & _
                                     "•Vin should be set to a valid value. READ_VIN = " & Format(readVinValue, "0.000 V") & Environment.NewLine & _
                                     "•icc_max should not be set higher than what your board and input current can handle (ex. 100 A). icc_max = " & Format(iccMax, "0 A") & Environment.NewLine & _
                                     "•Input power supply current limit should be set high enough to handle Vout * icc_max. Expected Current limit = " & Format((readVoutValue * iccMax) / readVinValue * 1.2, "0.00 A") _
                                     & Environment.NewLine & Environment.NewLine & _
                                     "Do these values match your settings?", _
                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Validate Parameter")


            ' Check if user selects No button then we will disable VRTT and exit.
            If frmResult = MsgBoxResult.No Then
                ' Nothing has been written to the device at this point, so cancelling only needs
                ' the load off and the log closed.
                CleanupVRTT("User cancelled tuning after initialization.")
                Exit Sub
            End If

            ' Set the Iout_OC fault limit to around 42 A. Command itself is PMBus command 0x46
            Log("Set IOUT_OC_FAULT_LIMIT to 42A")
            ' The fault limit is lowered only after the user has confirmed. The original word is
            ' written back at the end of every pass.
            pmbWriteWord(pmbusAddress, TargetLoopNumber, &H46, byte0, byte1)

            ' Set Active loop OPERATION to VRTT control, Operation command (PMBus 0x01)
            Log("Set Targeted Loop(" & TargetLoopNumber & ") OPERATION to OFF")
            pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H00")

            ' Set Active loop ON_OFF_CONFIG command to be controlled by OPERATION command, PMBus 0x02
            Log("Set Targeted Loop(" & TargetLoopNumber & ") ON_OFF_CONFIG to use OPERATION")
            ' From here on the loop is started and stopped only through OPERATION writes: 0x00 for
            ' off and 0x80 for on.
            pmbWriteByte(pmbusAddress, TargetLoopNumber, &H2, "&H1A")


            ' This code will shut down the other loop to prevent an overcurrent slot from forming.
            Log("Check if the other loop (Loop " & OtherLoopNumber & ") is regulating.")

            Dim readVoutValueOtherLoop As Single = 0
            readVoutValueOtherLoop = LinearDataFormat2Vout(pmbReadWord(pmbusAddress, OtherLoopNumber, &H8B), intVoutExponent, False)
            Log("Loop" & OtherLoopNumber & " Vout = " & readVoutValueOtherLoop & " V")

            ' The other loop is decoded with the target loop's VOUT exponent. Any positive reading
            ' counts as on, and a reading of exactly 0 leaves the other loop untouched.
            If readVoutValueOtherLoop > 0 Then
                ' The other loop is On, must be turned off. 
                Log("Other Loop is on. We need to shut it off.")

                Log("Set other Loop OPERATION to OFF")
                pmbWriteByte(pmbusAddress, OtherLoopNumber, &H1, "&H00")

                Log("Set other Loop ON_OFF_CONFIG to use OPERATION")
                pmbWriteByte(pmbusAddress, OtherLoopNumber, &H2, "&H1A")

                Log("Disable Trim Lock")
                ' IR_TRIM_LOCK is cleared only on this path, when the other loop was found
                ' regulating.
                WriteWordRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.IR_TRIM_LOCK, 0)
            End If


            ' Set to false, if valueBeingModified gets set to true, that means we want to tune again. 
            Dim tuneAgain As Boolean = False
            ' tuneCount caps the whole sequence at two passes. A second pass runs only when the
            ' first one wrote a correction.
            Dim tuneCount As Integer = 0

            ' Beginning of primary tuning loops.
            Do
                ' Reset the value of tuneagain to false
                tuneAgain = False

                ' The first pass set the original limit back before its loop tests, so a second
                ' pass raises it to 42 A again for its phase tests.
                If tuneCount > 0 Then
                    Log("Set IOUT_OC_FAULT_LIMIT to 42A")
                    pmbWriteWord(pmbusAddress, TargetLoopNumber, &H46, byte0, byte1)
                End If

                Log("Enable Phase Gating")
                ' Phase gating is enabled at the start of every pass and disabled near its end,
                ' before the loop-level measurements.
                msgCommunicationStatus = WriteWordRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PHASE_GATE, 1)

                If msgCommunicationStatus <> 0 Then
                    tssMessage.Text = "Write failure when writing to phase_gate. Error code: " & msgCommunicationStatus
                    ' Write to the logfile so that the developers can find out what happened in case the main program is not working.
                    Log("Error writing to Phase Gating")
                    Log("Error code: " & msgCommunicationStatus)
                    tssMessage.ForeColor = Color.Red
                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                    Exit Sub
                End If

                ' Go through all possible phases
                For phaseIndex As Integer = 0 To intMaxPhasesToCalibrate - 1
                    ' Had to define here because the loops below exit/initalize the variable more than once. 
                    Dim iSlope As Single


                    Log("") ' Empty line for separation between phase tuning.
                    Log("Tuning Phase: " & (phaseIndex + 1) & "| Run #" & tuneCount + 1)

                    'Set operation to Off 
                    pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H00")

                    ' Set L0_SELECT_PHASE to current phase
                    Dim arrSelectPhase() As stRegisterList = New stRegisterList() {SaddlebackR1RegisterList.SaddlebackR1.L0_SELECT_PHASE, SaddlebackR1RegisterList.SaddlebackR1.L1_SELECT_PHASE}
                    ' The select registers change while OPERATION is off, and the output is
                    ' switched back on (0x80) only after both point at phaseIndex. arrSelectPhase
                    ' is indexed by loop number: 0 picks L0_SELECT_PHASE and 1 picks
                    ' L1_SELECT_PHASE.
                    msgCommunicationStatus = WriteWordRegister(deviceIndex, arrSelectPhase(TargetLoopNumber), phaseIndex)
                    If msgCommunicationStatus <> 0 Then
                        tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & msgCommunicationStatus
                        Log("Error writing to L1 select_phase")
                        tssMessage.ForeColor = Color.Red
                        CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Set PX_SELECT register to current phase.
                    msgCommunicationStatus = WriteWordRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PX_SELECT, phaseIndex)

                    If msgCommunicationStatus <> 0 Then
                        Log("Error writing to L1 px_select")
                        tssMessage.Text = "Write failure when writing to px_select. Error code: " & msgCommunicationStatus
                        tssMessage.ForeColor = Color.Red
                        CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If
                    ' Sources one phase (one phase gate has to be on)
                    Log("Enabling Operation")
                    pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H80")

                    Dim avgPhaseCurrentReading(2) As Single
                    Dim arrIccStaticCurrentsSet(2) As Integer
                    Dim strSplitLoadOutput As String = ""
                    Dim strSplitLoadInput As String
                    Dim ullSplitLoadretVal As ULong
                    ' Get Slope (a) by taking a measurement in each load level. Set Operation to Off and On (or VRTT control) for each load level set point)

                    ' Keeps track of how many times the current slope has been tuned in one phase.
                    Dim IoutSlopeRecalibrateCounter As Integer = 0
                    Dim IoutSlopeDoTuning As Boolean = False
                    ' Get Slope value for current.
                    Do

                        '⇐ Get current measurement in 10%
                        For IoutSet As Integer = 0 To 2

                            Try
                                ' Phase slope test loads double at each step: 8, 16 and 32 A for
                                ' IoutSet 0, 1 and 2. The same values go into
                                ' arrIccStaticCurrentsSet as the X data of the fit.
                                strSplitLoadInput = "0 Write IccStatic " & 8 * 2 ^ IoutSet
                                Log("Set Current to " & 8 * 2 ^ IoutSet & " A")
                                arrIccStaticCurrentsSet(IoutSet) = 8 * 2 ^ IoutSet
                                ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                                If ullSplitLoadretVal <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                ' Turn on Ch1 load, to a preset power (Eg, 0.2 /1000 W)
                                strSplitLoadInput = "0 Write Load On"
                                Log("Turn on load")
                                ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                                If ullSplitLoadretVal <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                ' Wait for the load to ramp up
                                Log("Waiting for load to ramp up...")
                                ' This gives the load one second to settle before the filtered
                                ' phase current is read.
                                Thread.Sleep(1000)

                                ' Measure the phase current
                                Log("Read current")
                                msgCommunicationStatus = ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PX_FILT_I)

                                If msgCommunicationStatus <> 0 Then
                                    tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & msgCommunicationStatus
                                    Log("Error writing to L1 select_phase")
                                    tssMessage.ForeColor = Color.Red
                                    CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                avgPhaseCurrentReading(IoutSet) = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PX_FILT_I)

                                ' Turn off Ch1 Load
                                Log("Disable load")
                                strSplitLoadInput = "0 Write Load Off"
                                ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                                If ullSplitLoadretVal <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                ' Wait for the load to ramp down
                                Log("Waiting for load to ramp down...")
                                Thread.Sleep(1000)

                            Catch ex As Exception
                                CleanupVRTT("Error while calculating phase current slope readings. Aborting Phase Current Calibration.")
                                Exit Sub
                            End Try

                        Next

                        ' Turn off Ch1 Load.
                        strSplitLoadInput = "0 Write Load Off"
                        ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                        If ullSplitLoadretVal <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        ' Calculate RTI
                        iSlope = CalculateBestFitSlope(arrIccStaticCurrentsSet, avgPhaseCurrentReading)

                        ' The target slope is 1, meaning the reading equals the load current.
                        ' 0.0078 is treated as one gain step, so a slope of 0.995 is off by only
                        ' 0.005 and ends tuning for this phase.
                        Dim iSlopeCurrentDiff As Single = 1 - iSlope
                        Dim iSlopeDoTuning As Boolean = False

                        ' If the difference between TARGET and our CURRENT READING is GREATER than 1 bit (smallest increment on the setting) 
                        '  then we continue the tuning. Otherwise, stop tuning with a -OK- current slope.
                        If Math.Abs(iSlopeCurrentDiff) >= 0.0078 Then
                            ' Since a value must be changed, we set the variables so that a loop within this tuning process begins.
                            ' Also set the variable so that the loop tunes again after this whole tuning process is done.
                            ' We do not necessarily need to tune everything again because one phase relies on the tuning of the others
                            '  but accounting for that reliance and rewriting the code to allow every loop to tune once all tuning has
                            '  been complete is a non-trivial task that isn't worth implementing. 
                            ' 
                            ' Because the process of changing values SHOULD make the phase's current more accurate, 
                            '  we don't believe that adding a "tune the individual phase more than once if values are changing"
                            '  to be problematic. If we notice problems in the future, it might necessitate a rewrite of this module.
                            ' To rewrite, we would recommend the following: Change the tuneAgain value to true if any one phase is tuned.
                            tuneAgain = True

                            ' Set the phase slope so that the current on the load has a similar slope as the output current. 
                            ' We assume that the current slope directly traces to the register needing to be changed, so we have no math here. 

                            ' Setting: Bias= register secret is added to the variable used, then total number is adjusted to reach the target. Numbers
                            '          come from the error on the difference between targeted slope and real current slope and how much it
                            '          can change overall.

                            ' Setting: This  is the difference of the values that need to happen to change the current value in the program. 
                            '          To find the actual current value in RTI, you have to multiply this by .02 (and then add 1 to get the scale factor)
                            ' This changes the register scale value by the appropriate amount so that the output is the correct amount.

                            Dim phaseIsenseGainAddress() As stRegisterList
                            If TargetLoopNumber = CONST_LOOP_NO_1 Then
                                phaseIsenseGainAddress = New stRegisterList() {SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_1,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_2,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_3,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_4,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_5,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_6,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_7,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_8}
                            Else
                                ' For loop 2 the table runs from ISNS_USER_GAIN_PHASE_8 downwards,
                                ' so phaseIndex 0 maps to phase 8. It has four entries, for
                                ' phaseIndex 0 to 3.
                                phaseIsenseGainAddress = New stRegisterList() {SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_8,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_7,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_6,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.ISNS_USER_GAIN_PHASE_5}
                            End If

                            Dim currentPhaseGainRegSetting As Integer

                            ' Get the settting of the phase_gain register for the current phase. 
                            Log("Read Isense Gain registers")
                            ReadRegister(deviceIndex, phaseIsenseGainAddress(phaseIndex))
                            Dim regVal As Integer = GetWordRegisterValue(deviceIndex, phaseIsenseGainAddress(phaseIndex))

                            ' The raw field is reread as a signed number of the register's width.
                            ' The range check below treats it as six bits, so a raw 62 (111110)
                            ' reads as -2.
                            currentPhaseGainRegSetting = Bin2Int(Int2Bin(regVal, phaseIsenseGainAddress(phaseIndex).Length), True)

                            Dim currentPhaseGainSettingChange As Integer
                            ' Get the increments that we need to change the setting in the register
                            currentPhaseGainSettingChange = CInt((1 - iSlope) / 0.0078)

                            ' The step count is the slope error divided by 0.0078, rounded by CInt
                            ' to the nearest integer with ties going to even. A slope of 0.97
                            ' gives 0.03 / 0.0078 = 3.85, so 4 steps. A slope of 1.02 gives -2.56,
                            ' so -3 steps. The new setting must stay within -32 to 31 or the run
                            ' aborts.
                            Dim currentPhaseGainSettingNewSetting As Integer = currentPhaseGainRegSetting + currentPhaseGainSettingChange

                            ' Make sure that theRegister is not being told to accept a value higher/lower than possible. 
                            If (currentPhaseGainSettingNewSetting > 31) Or (currentPhaseGainSettingNewSetting < -32) Then
                                CleanupVRTT("Phase slope for Ø" & (phaseIndex + 1) & " is too far out of range:" & Environment.NewLine & _
                                            "Required Slope: " & currentPhaseGainSettingNewSetting & "|| " & _
                                            "Current Slope: " & currentPhaseGainRegSetting)
                                Exit Sub
                            End If

                            Dim newPhaseGainBinary As String = Int2Bin(currentPhaseGainSettingNewSetting, phaseIsenseGainAddress(phaseIndex).Length)

                            Log("Writing phase slope for Ø" & phaseIndex + 1 & " to " & newPhaseGainBinary)
                            ' The signed setting is written as it is. newPhaseGainBinary is only
                            ' used for the log line.
                            WriteWordRegister(deviceIndex, phaseIsenseGainAddress(phaseIndex), currentPhaseGainSettingNewSetting)

                            ' Note that we do need the loop. This loop differs from the output slope fixing loop because we are
                            '  now dealing with Concurrent Setting and Measure. So there is no previous reading that needs to be changed.
                            ' ⇐ Get current measurement in (10%. How much input voltage should be a good space indicator of how many volts to have)
                            ' Sets loop have happened, we manually change set values until we are in range
                            IoutSlopeDoTuning = True
                            ' Each write counts once. The loop re-measures until the slope is
                            ' within one step or three writes have been made for this phase.
                            IoutSlopeRecalibrateCounter += 1
                        Else
                            IoutSlopeDoTuning = False
                        End If


                        ' If the slope was actually changed and set, we recalibrate this slope to see if it is accurate. 
                        If IoutSlopeDoTuning = False Then
                            Log("Tuning is accurate. Completed on loop " & IoutSlopeRecalibrateCounter + 1)
                        End If


                        If IoutSlopeRecalibrateCounter = 3 Then
                            Log("Exiting loop because Phase Iout Slope Counter reached maximum(" & 3 & ")")
                        End If

                    Loop While IoutSlopeRecalibrateCounter < 3 And IoutSlopeDoTuning = True


                    Log("")
                    Log("Begin Phase IoutOffset Calibration")

                    ' Set Iout = 8A
                    strSplitLoadInput = "0 Write IccStatic 8"
                    Log("Set Current to 8A")
                    ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                    If ullSplitLoadretVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Turn ON the load.
                    strSplitLoadInput = "0 Write Load On"
                    Log("Turn on load")
                    ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                    If ullSplitLoadretVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp up...")
                    Thread.Sleep(1000)

                    ' Read the Phase Current
                    Log("Read current")
                    msgCommunicationStatus = ReadRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PX_FILT_I)

                    If msgCommunicationStatus <> 0 Then
                        tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & msgCommunicationStatus
                        Log("Error writing to L1 select_phase")
                        tssMessage.ForeColor = Color.Red
                        CleanupVRTT("Register communication failure. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Dim phaseCurrentReading As Integer = GetWordRegisterValue(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PX_FILT_I)

                    ' Turn off Ch1 Load
                    strSplitLoadInput = "0 Write Load Off"
                    Log("Turn load off")
                    ullSplitLoadretVal = GeneralAccess(strSplitLoadInput, strSplitLoadOutput, 127)
                    If ullSplitLoadretVal <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Wait for the load to ramp down
                    Log("Waiting for load to ramp down...")
                    Thread.Sleep(1000)

                    ' The offset target is the 8 A set on the load. One offset step is 0.25 A, so
                    ' a smaller error is left alone.
                    Dim difCurrentOffset As Single = 8 - phaseCurrentReading

                    ' If the difference between the TARGET and our CURRENT READING is GREATER than the smallest increment that
                    '  can be changed in the register in question, THEN we want to change its value.
                    If Math.Abs(difCurrentOffset) >= 0.25 Then
                        ' Same reasoning as the slope value. 
                        '  "Since a value must be changed, we set the variables so that a loop within this tuning process begins.
                        '      Also set the variable so that the loop tunes again after this whole tuning process is done.
                        '      We do not necessarily need to tune everything again because one phase relies on the tuning of the others
                        '      but accounting for that reliance and rewriting the code to allow every loop to tune once all tuning has
                        '      been complete is a non-trivial task that isn't worth implementing. 
                        ' 
                        '    Because the process of changing values SHOULD make the phase's current more accurate, 
                        '      we don't believe that adding a "tune the individual phase more than once if values are changing"
                        '      to be problematic. If we notice problems in the future, it might necessitate a rewrite of this module.
                        '     To rewrite, we would recommend the following: Change the tuneAgain value to true if any one phase is tuned."
                        tuneAgain = True

                        Dim phaseCurrentOffsetAddress() As stRegisterList

                        If TargetLoopNumber = CONST_LOOP_NO_1 Then
                            phaseCurrentOffsetAddress = New stRegisterList() {SaddlebackR1RegisterList.SaddlebackR1.PH1_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH2_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH3_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH4_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH5_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH6_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH7_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH8_CURRENT_OFFSET}
                        Else
                            phaseCurrentOffsetAddress = New stRegisterList() {SaddlebackR1RegisterList.SaddlebackR1.PH8_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH7_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH6_CURRENT_OFFSET,
                                                                              SaddlebackR1RegisterList.SaddlebackR1.PH5_CURRENT_OFFSET}
                        End If

                        Log("Getting phase current offset value")
                        msgCommunicationStatus = ReadRegister(deviceIndex, phaseCurrentOffsetAddress(phaseIndex))
                        Dim phaseCurrentOffsetSetting As Integer = GetWordRegisterValue(deviceIndex, phaseCurrentOffsetAddress(phaseIndex))

                        ' Convert the value to BINARY then to NUMBER.
                        Dim phaseCurrentOffsetSettingTwosComp As String = Int2Bin(phaseCurrentOffsetSetting, 6)
                        ' This is a six-bit signed read of the offset field: 0 to 31 stay
                        ' positive, and 32 to 63 become -32 to -1. At 0.25 A per step the field
                        ' spans -8 to 7.75 A.
                        Dim phaseCurrentOffsetSettingInt As Integer = Bin2Int(phaseCurrentOffsetSettingTwosComp, True)
                        ' Why is the value multiplied by 1/4?
                        ' Because phase_current_offset bits are worth 0.25 each. Ask silicon to see if we need to handle this differently. 
                        Dim phaseCurrentOffsetSettingInCurrent As Single = phaseCurrentOffsetSettingInt * 0.25

                        ' Figure out how much of a change there is between the current setting (as calculated above) and the change we are adding to the current setting. 
                        Dim phaseCurrentOffsetSettingNewSetting As Single = phaseCurrentOffsetSettingInCurrent + difCurrentOffset

                        ' Check that our new value is not too high or too low for the register.
                        If phaseCurrentOffsetSettingNewSetting > 7.75 Then
                            CleanupVRTT("Current Offset is higher than the maximum offset value: " & phaseCurrentOffsetSettingNewSetting)
                            Exit Sub
                        ElseIf phaseCurrentOffsetSettingNewSetting < -8 Then
                            CleanupVRTT("Current Offset is lower than the maximum offset value: " & phaseCurrentOffsetSettingNewSetting)
                            Exit Sub
                        End If

                        ' The new offset is held in amps and rounded to 0.25 A steps below. A
                        ' present setting of 0.5 A plus an error of 1.3 A gives 1.8, written as 7 steps.
                        Dim newPhaseCurrentOffsetSettingValueAsTwosComp As Integer

                        Log("Writing new phase current offset value: " & difCurrentOffset & " A")

                        ' If value is negative final command differs, then if positive. Final commands will not line up if they are not calculated differently. 
                        If phaseCurrentOffsetSettingNewSetting < 0 Then
                            ' This gives us the value in two's complement (adding 64 because that is the max positive value that a 6 bit number can have, plus 2^0)
                            newPhaseCurrentOffsetSettingValueAsTwosComp = CInt((phaseCurrentOffsetSettingNewSetting / 0.25) + 64)
                        Else
                            ' This converts amps to field steps: 2 A / 0.25 = 8. Negative values
                            ' are moved into six-bit two's complement by adding 64, so -2 A gives
                            ' -8 + 64 = 56, binary 111000.
                            newPhaseCurrentOffsetSettingValueAsTwosComp = CInt(phaseCurrentOffsetSettingNewSetting / 0.25)
                        End If

                        WriteWordRegister(deviceIndex, phaseCurrentOffsetAddress(phaseIndex), newPhaseCurrentOffsetSettingValueAsTwosComp)

                    End If

                Next

                'Set Operation off 
                Log("Disable Vout")
                ' At the end of a pass the output goes off, the original OC fault limit is
                ' restored and phase gating is disabled before the output comes back on. The loop
                ' slope and offset below are therefore measured with gating off and with the
                ' user's fault limit.
                pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H00")
                'Set Ioutoc limit back to original
                Log("Set IOUT_OC_FAULT_LIMIT back to original setting")
                pmbWriteWord(pmbusAddress, TargetLoopNumber, &H46, originalOutputOcFaultLimit(0), originalOutputOcFaultLimit(1))
                ' Disable PHASE_GATE so we can set it back to its original value later.
                'Disable Phase Gating
                Log("Disable phase gating")
                WriteWordRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PHASE_GATE, 0)

                ' Turn OPERATION back on
                Log("Set OPERATION to ON")
                pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H80")

                ' Begin Loop Iout slope calibration

                Log("")
                Log("Begin Loop Iout Slope calibration")

                ' Copied from loop Iin because it also requires 3 split load levels
                ' ⇐ Get current measurement in 10%. (MAKE SURE BOARD CAN HANDLE IT)

                Dim arrSplitLoadMeasurements(2) As Single
                ' Get the current at the three given loads
                For IoutSet As Integer = 0 To arrCurrentsToTest.Count - 1
                    Try
                        Dim strSplitLoadOutput2 As String = ""
                        Dim strSplitLoadInput2 As String
                        Dim ullSplitLoadretVal2 As ULong

                        ' Set Iout to the test point value
                        strSplitLoadInput2 = "0 Write IccStatic " & arrCurrentsToTest(IoutSet)
                        Log("Set Iout to " & arrCurrentsToTest(IoutSet) & " A")
                        ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                        If ullSplitLoadretVal2 <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        ' Turn on Ch1 load, to a preset power (Eg, 0.2 /1000 W)
                        strSplitLoadInput2 = "0 Write Load On"
                        Log("Turn on load")
                        ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                        If ullSplitLoadretVal2 <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        ' Wait for the load to ramp up
                        Log("Waiting for load to ramp up...")
                        Thread.Sleep(1000)

                        ' Measure the output current for the loop.
                        ' PMBus command 0x8C (READ_IOUT)
                        Log("Reading output current")
                        ' READ_IOUT (0x8C) is the current the loop reports, and the fit compares
                        ' it against the load's set current.
                        arrSplitLoadMeasurements(IoutSet) = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H8C))

                        ' Turn off Ch0 Load
                        strSplitLoadInput2 = "0 Write Load Off"
                        Log("Turn off load")
                        ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                        If ullSplitLoadretVal2 <> 0 Then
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

                ' X is the set load current and Y the READ_IOUT reading. A slope of 1 means the
                ' loop reports the load exactly.
                Dim iccSlope As Single = CalculateBestFitSlope(arrCurrentsToTest, arrSplitLoadMeasurements)
                Dim iccSlopeCurrentDiff As Single = 1 - iccSlope
                ' If the difference between the TARGET and our CURRENT READING is GREATER than the smallest increment that
                '  can be changed in the register in question, THEN we want to change its value.
                If Math.Abs(iccSlopeCurrentDiff) >= 0.0078 Then
                    ' Same reasoning as the slope value. 
                    '  "Since a value must be changed, we set the variables so that a loop within this tuning process begins.
                    '      Also set the variable so that the loop tunes again after this whole tuning process is done.
                    '      We do not necessarily need to tune everything again because one phase relies on the tuning of the others
                    '      but accounting for that reliance and rewriting the code to allow every loop to tune once all tuning has
                    '      been complete is a non-trivial task that isn't worth implementing. 
                    ' 
                    '    Because the process of changing values SHOULD make the phase's current more accurate, 
                    '      we don't believe that adding a "tune the individual phase more than once if values are changing"
                    '      to be problematic. If we notice problems in the future, it might necessitate a rewrite of this module.
                    '     To rewrite, we would recommend the following: Change the tuneAgain value to true if any one phase is tuned."
                    tuneAgain = True

                    ' Get a value from the register for loop1 that we are currently tuning (L1)
                    Log("Read loop slope value")
                    ' 0x38 is read back in linear format so the correction is applied on top of
                    ' the value already in the register.
                    Dim currentIccSlopeValue As Single = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H38))

                    ' Get the increment by which we need to change the value.
                    Dim iccDiff As Single = 1 - iccSlope
                    ' Generate the value that we want to attain in the IIN_SLOPE register
                    Dim targetedIccSlope As Single = currentIccSlopeValue + iccDiff
                    ' Get increments to add to the current value
                    Dim IccSlopeGainSetting As Integer = CInt(targetedIccSlope / 0.0078125)

                    ' Given the above, we attain our new setting by adding the difference (m above) to the original setting. 
                    If (IccSlopeGainSetting > 1023) Or (IccSlopeGainSetting < -1024) Then
                        CleanupVRTT("Loop slope for Loop 1 is too far out of range:" & Environment.NewLine & _
                                    "Required Slope: " & targetedIccSlope & "|| " & _
                                    "Current Slope: " & currentIccSlopeValue)
                        Exit Sub
                    End If

                    ' Change the target value to binary, add the exponent and then convert to hexadecimal. 
                    Dim newLoopSlope As String = Bin2Hex(Int2Bin(-7, 5) + Int2Bin(IccSlopeGainSetting, 11))
                    Log("Writing loop slope for Loop 1 to 0x" & newLoopSlope)
                    ' This builds a linear-format word with a five-bit exponent of -7 above an
                    ' 11-bit signed mantissa. One step is 2^-7 = 0.0078125, and the mantissa must
                    ' stay within -1024 to 1023. A target of 1.05 gives CInt(134.4) = 134, which
                    ' is stored as 1.046875. Exponent 11001 and mantissa 00010000110 form 0xC886,
                    ' which is written low byte 0x86 first, then high byte 0xC8.
                    byte0 = "&H" & newLoopSlope.Substring(2)
                    byte1 = "&H" & newLoopSlope.Substring(0, 2)

                    pmbWriteWord(pmbusAddress, TargetLoopNumber, &H38, byte0, byte1)
                End If

                Log("")
                Log("Begin Loop Iout Offset calibration")

                Dim IoutOfset10Percent As Single
                Try
                    Dim strSplitLoadOutput2 As String = ""
                    Dim strSplitLoadInput2 As String
                    Dim ullSplitLoadretVal2 As ULong
                    strSplitLoadInput2 = "0 Write IccStatic " & intCurrentInPercent

                    ' Set the current value to the 10% value that we selected earlier.
                    Log("Write loop Iout to " & intCurrentInPercent & " A")
                    ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                    If ullSplitLoadretVal2 <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Turn ON the load now.
                    strSplitLoadInput2 = "0 Write Load On"
                    Log("Turn on load")
                    ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                    If ullSplitLoadretVal2 <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' Wait for the load to ramp up
                    Log("Waiting for load to ramp up...")
                    Thread.Sleep(1000)

                    ' Read the output current.
                    Log("Read the current")
                    IoutOfset10Percent = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H8C))

                    ' Turn off Ch1 Load
                    strSplitLoadInput2 = "0 Write Load Off"
                    Log("Turn off load")
                    ullSplitLoadretVal2 = GeneralAccess(strSplitLoadInput2, strSplitLoadOutput2, 127)
                    If ullSplitLoadretVal2 <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp down...")
                    Thread.Sleep(1000)

                Catch ex As Exception
                    CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                    Exit Sub
                End Try


                ' Get difference between the set current and the measured current, in amps

                Dim IoutOffsetDiff As Single = intCurrentInPercent - IoutOfset10Percent

                ' The offset error is the 10 % test current minus READ_IOUT. One step of the
                ' offset word is 0.25 A, so a smaller error is left alone.
                If Math.Abs(IoutOffsetDiff) >= 0.25 Then
                    tuneAgain = True

                    ' Get the current value of the loop offset register for the loop we are tuning
                    Dim currentLoopIoutOffset As Single = LinearDataFormat2Value(pmbReadWord(pmbusAddress, TargetLoopNumber, &H39))

                    ' Get the value that we need
                    Dim targetedIoutOffset As Single = currentLoopIoutOffset + IoutOffsetDiff

                    If (targetedIoutOffset > 15.75) Or (targetedIoutOffset < -16) Then
                        CleanupVRTT("Required current cffset is out of range. Required value: " & targetedIoutOffset)
                        Exit Sub
                    End If

                    'Negative exponent
                    Dim loopIoutOffsetSetting As Integer = CInt(targetedIoutOffset / 0.25)

                    ' This word uses the same layout with an exponent of -2, so one step is 0.25
                    ' A. The code accepts targets from -16 to 15.75 A. A target of 1.3 A gives
                    ' CInt(5.2) = 5, which is stored as 1.25 A.
                    Dim neapodLoopOffset As String = Bin2Hex(Int2Bin(-2, 5) + Int2Bin(loopIoutOffsetSetting, 11))

                    Log("Writing new loop Iout offset to: " & targetedIoutOffset & " A")
                    byte0 = "&H" & neapodLoopOffset.Substring(2)
                    byte1 = "&H" & neapodLoopOffset.Substring(0, 2)
                    pmbWriteWord(pmbusAddress, TargetLoopNumber, &H39, byte0, byte1)
                End If

                tuneCount = tuneCount + 1

            Loop While tuneAgain = True And tuneCount < 2


            Log("Set OPERATION to OFF")
            pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, "&H00")

            Log("Disable phase gating")
            WriteWordRegister(deviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PHASE_GATE, 0)

            Log("Set OPERATION back to original value")
            ' OPERATION and ON_OFF_CONFIG go back to the bytes read before tuning.
            ' IOUT_OC_FAULT_LIMIT was already restored at the end of the last pass.
            pmbWriteByte(pmbusAddress, TargetLoopNumber, &H1, intOriginalOperationValueTargetLoop)

            Log("Set ON_OFF_CONFIG back to original value")
            pmbWriteByte(pmbusAddress, TargetLoopNumber, &H2, intOriginalOnOffConfigValueTargetLoop)

            Log("Debug: Iin tuning is currently not implemented. Please wait for a future release.")
            ' CleanupVRTT switches the load off, logs the final message and closes the log file,
            ' so nothing may be logged after it.
            CleanupVRTT("Phase Iout calibration completed successfully.")
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Calculates the best-fit slope of the given data points and returns it as a single value. 
    ''' </summary>
    ''' <param name="Xdata">The X data points.</param>
    ''' <param name="Ydata">The Y data points.</param>
    ''' <returns>The slope of the givens set of data points.</returns>
    Private Function CalculateBestFitSlope(Xdata() As Integer, Ydata() As Single) As Single
        ' Xdata sets the number of points, so Ydata needs at least as many entries. With empty
        ' arrays both means are 0/0, and the slope comes back NaN.
        Dim dataLength As Integer = Xdata.Length

        Dim sum_x As Integer = 0
        Dim sum_y As Single = 0
        Dim sum_xx As Integer = 0
        Dim sum_xy As Single = 0
        Dim x_bar As Single = 0
        Dim y_bar As Single = 0
        Dim slope As Single = 0

        For i = 0 To dataLength - 1
            sum_x += Xdata(i)
            sum_y += Ydata(i)
            sum_xx += Xdata(i) ^ 2
            sum_xy += Xdata(i) * Ydata(i)
        Next

        x_bar = sum_x / dataLength
        y_bar = sum_y / dataLength

        ' This is the least-squares slope: (Σxy − Σx·ȳ) / (Σx² − Σx·x̄). For X = 8, 16, 32 and Y =
        ' 7.92, 15.84, 31.68 (every reading 0.99 of the set value) the result is 0.99. If all X
        ' values are equal, the denominator is zero and the Single division gives NaN or infinity
        ' rather than an exception.
        slope = (sum_xy - (sum_x * y_bar)) / (sum_xx - (sum_x * x_bar))

        Return slope

    End Function


    ''' <summary>
    ''' Ends testing, ends file writing, and displays a message to the user. 
    ''' </summary>
    ''' <param name="message"></param>
    Public Sub CleanupVRTT(ByVal message As String)
        '' At the end of the run be sure to turn off the load for proper cleanup.
        Dim DR As String = ""
        Dim mypstrInputString As String = ""
        Dim strVRTTOutputs As String = ""

        '  ⇐ Diable load
        mypstrInputString = "0 Write Load Off"
        ' Load Off is sent before anything else. If it fails, the failure is logged in place of
        ' the caller's message.
        strVRTTOutputs = GeneralAccess(mypstrInputString, DR, 127)

        If strVRTTOutputs <> 0 Then
            Log("Unable to shut off load, VRTT communication failure.")
        Else
            Log(message)
        End If

        Me.Cursor = Cursors.Arrow

        If telemetryWasEnabled Then
            MainForm.tsmEnableTelemetryUpdate.Checked = True
            CheckBoardStatus = boardStatusWasEnabled
            telemetryWasEnabled = False
        End If

        ' After this, Log must not be called until a new run reopens the writer.
        oWrite.Close()
    End Sub


    ''' <summary>
    ''' Adds the given text to the log output and the log file.
    ''' </summary>
    ''' <param name="TextToLog">The text to be logged.</param>
    Private Sub Log(ByVal TextToLog As String)
        ' This writes to both the text box and the file, so oWrite must be open. Since WriteLine
        ' already ends the line, each file entry is followed by a blank line.
        txtCalibratePhaseCurrentsOutput.AppendText(TextToLog & Environment.NewLine)
        oWrite.WriteLine(TextToLog & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Clears the Log control
    ''' </summary>
    Private Sub ClearLog()
        ' This clears only the on-screen text; the file was already emptied when the writer was
        ' opened.
        txtCalibratePhaseCurrentsOutput.Text = ""
    End Sub


#Region "Loop Selection and other options"
    Private Sub mnuManualCalibrationMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManualCalibrationMode.Click

        ' This acts only on an actual switch, so repeated clicks do not rebuild or reshow the
        ' manual view.
        If Not mnuManualCalibrationMode.Checked Then
            mnuManualCalibrationMode.Checked = True
            mnuAutomaticCalibrationMode.Checked = False

            SwitchViewManualMode()
        End If

    End Sub
    Private Sub SwitchViewManualMode()
        Dim startXLocationForNudsAndLabels As Integer = 61
        Dim startYLocationForNudsAndLabels As Integer = 85
        Dim heightBetweenFields As Integer = 35
        Dim labelDistanceToLeftOfNud As Integer = 50

        If Not manualControlsAlreadyLoaded Then

            ' Eight rows are built, one per phase, regardless of the phase count read from the
            ' device during a run.
            For phaseIndex As Integer = 0 To 7 Step 1

                ' Create NUD for PHASE GAIN
                Dim phaseGainNud As New NumericUpDown
                phaseGainNud.Size = New Drawing.Size(57, 20)
                phaseGainNud.RightToLeft = RightToLeft.Yes
                phaseGainNud.TextAlign = HorizontalAlignment.Right

                ' The fields form two columns of four rows: phaseIndex \ 4 picks the column, 200
                ' px apart, and phaseIndex Mod 4 picks the row. With a 20 px field height each row
                ' takes 75 px, so phaseIndex 5 lands at (261, 160).
                phaseGainNud.Location = New Point(startXLocationForNudsAndLabels + (((phaseIndex \ 4) * 200)), startYLocationForNudsAndLabels + ((phaseGainNud.Height * 2) + heightBetweenFields) * (phaseIndex Mod 4))
                phaseGainNud.Name = "nudPhaseGain" & phaseIndex
                phaseGainNud.Visible = True

                lstListOfPhaseGainNuds.Add(phaseGainNud)

                ' Add them to the program
                Me.Controls.Add(phaseGainNud)

                ' Create Label for NUD
                Dim nudLabelPhaseGain As New Label()
                nudLabelPhaseGain.AutoSize = True
                nudLabelPhaseGain.Text = "Ø" & phaseIndex + 1 & " Gain"
                nudLabelPhaseGain.Location = New Point(phaseGainNud.Location.X - labelDistanceToLeftOfNud, phaseGainNud.Location.Y)

                Me.Controls.Add(nudLabelPhaseGain)

                ' Create NUD for PHASE OFFSET
                Dim phaseOffsetNud As New NumericUpDown
                phaseOffsetNud.Size = New Drawing.Size(57, 20)
                phaseOffsetNud.RightToLeft = RightToLeft.Yes
                phaseOffsetNud.TextAlign = HorizontalAlignment.Right
                ' The offset field sits one field height below the gain field of the same row.
                phaseOffsetNud.Location = New Point(startXLocationForNudsAndLabels + ((phaseIndex \ 4) * 200), startYLocationForNudsAndLabels + phaseGainNud.Height + ((phaseOffsetNud.Height * 2) + heightBetweenFields) * (phaseIndex Mod 4))
                phaseOffsetNud.Name = "nudPhaseOffset" & phaseIndex
                phaseOffsetNud.Visible = True

                ' Add them to the program
                Me.Controls.Add(phaseOffsetNud)


                ' Create Label for NUD
                Dim nudLabelPhaseOffset As New Label()
                nudLabelPhaseOffset.AutoSize = True
                nudLabelPhaseOffset.Text = "Ø" & phaseIndex + 1 & " Offset"
                nudLabelPhaseOffset.Location = New Point(phaseGainNud.Location.X - labelDistanceToLeftOfNud, phaseOffsetNud.Location.Y) ' Have to change x location of labelDistance

                Me.Controls.Add(nudLabelPhaseOffset)

                ' Create WRITE button
                Dim writeButtonXDistance As Integer = 10
                Dim writeButtonYDistance As Integer = 10


                Dim writeButton As New Button
                writeButton.Text = "W"
                ' The W and R buttons sit to the right of the gain field, 10 px below its top.
                writeButton.Location = New Point(phaseGainNud.Location.X + phaseGainNud.Size.Width + writeButtonXDistance, phaseGainNud.Location.Y + writeButtonYDistance)
                writeButton.Size = New Point(25, 25)
                ' Tag carries the phase index to the shared click handler.
                writeButton.Tag = phaseIndex
                Me.Controls.Add(writeButton)
                AddHandler writeButton.Click, AddressOf WriteButton_Click

                Dim readButtonXDistance As Integer = 7
                ' Create READ button
                Dim readButton As New Button
                readButton.Text = "R"
                readButton.Location = New Point(writeButton.Location.X + writeButton.Width + readButtonXDistance, phaseGainNud.Location.Y + writeButtonYDistance)
                readButton.Size = New Point(25, 25)
                readButton.Tag = phaseIndex
                Me.Controls.Add(readButton)
                AddHandler readButton.Click, AddressOf ReadButton_Click
            Next

            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False

            manualControlsAlreadyLoaded = True
        Else
            ' Returning to manual mode shows every control, then hides the two automatic-mode
            ' ones.
            For Each ctrl As Control In Me.Controls
                ctrl.Visible = True
            Next

            ' Make sure that the only controls shown are the manual stuff.
            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
        End If

    End Sub

    Private Sub mnuAutomaticCalibrationMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutomaticCalibrationMode.Click
        If Not mnuAutomaticCalibrationMode.Checked Then
            mnuAutomaticCalibrationMode.Checked = True
            mnuManualCalibrationMode.Checked = False
            SwitchViewAutomaticMode()
        End If
    End Sub
    Private Sub SwitchViewAutomaticMode()
        ' Hide all of the controls so that the new ones can be shown. 
        ' This also makes sure that the last set of controls would be shown, instead of just switching from one to the other.
        For Each ctrl As Control In Me.Controls
            ' Every control is hidden first, including the manual-mode fields, and then only the
            ' automatic set is shown again.
            ctrl.Visible = False
        Next
        btnCalibratePhaseCurrent.Visible = True
        mnuSaddlebackR1PhaseCurrentCalibration.Visible = True
        tssSaddlebackR1PhaseCurrentCalibration.Visible = True
        tssMessage.Visible = True
        txtCalibratePhaseCurrentsOutput.Visible = True
        btnOpenLogFile.Visible = True
    End Sub



    Private Sub btnOpenLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLogFile.Click
        If System.IO.File.Exists(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log") Then
            ' Process.Start opens the log with whatever program Windows associates with .log
            ' files.
            Process.Start(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log")
        Else
            MsgBox("This file does not exist. Please run Auto Tune first.")
        End If
    End Sub


    Private Sub mnuTuneTargetLoop1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTuneTargetLoop1.Click
        ' The loop numbers are set on every click, even when the item is already checked. The
        ' check marks are swapped only when it was not checked.
        TargetLoopNumber = 0
        OtherLoopNumber = 1
        If Not mnuTuneTargetLoop1.Checked Then
            mnuTuneTargetLoop1.Checked = True
            mnuTuneTargetLoop2.Checked = False
        End If
    End Sub
    Private Sub mnuTuneTargetLoop2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTuneTargetLoop2.Click
        TargetLoopNumber = 1
        OtherLoopNumber = 0
        If Not mnuTuneTargetLoop2.Checked Then
            mnuTuneTargetLoop1.Checked = False
            mnuTuneTargetLoop2.Checked = True
        End If
    End Sub

#End Region


End Class
