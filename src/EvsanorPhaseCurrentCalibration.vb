''' <summary>
''' Runs an automated current-sense calibration for one loop of an Evsanor device, and also offers a
''' manual view of per-phase boxes. The calibrate button opens a fresh log and connects to the VRTT
''' tool. It then pauses telemetry, saves the loop's PMBus settings and, if the other loop is
''' regulating, switches that loop off. It tunes each phase's gain and offset and then the loop's
''' IOUT gain and offset against a DC load, for at most two passes. Every abort after connecting,
''' and the normal end, goes through CleanupVRTT, which turns the load off, restores telemetry and
''' closes the log, so nothing may be logged after it. TargetLoopNumber and OtherLoopNumber are set
''' as a pair by the loop menu items and choose every loop-specific register and PMBus call.
''' </summary>
Public Class EvsanorPhaseCurrentCalibration

#Region "Global Variables"
#End Region

    ''' <summary>
    ''' Captured once when the form loads, and used by every register access in the calibration, so
    ''' changing the selected device later does not redirect this form.
    ''' </summary>
    Private deviceIndex As Integer
    ''' <summary>
    ''' Holds only the first box of each phase pair, the gain box, created in manual mode; the
    ''' offset boxes are added to the form but not to this list.
    ''' </summary>
    Private lstListOfPhaseGainNuds As New List(Of NumericUpDown)
    ' <summary>
    ' Stores whether or not manual controls were loaded in (to avoid duplicate controls)
    ' </summary>
    Private manualControlsAlreadyLoaded As Boolean = False
    ''' <summary>
    ''' Set when the run turns telemetry off, and read by CleanupVRTT to turn it back on;
    ''' CleanupVRTT clears it, so a later cleanup cannot re-enable telemetry a second time.
    ''' </summary>
    Private telemetryWasEnabled As Boolean = False
    ''' <summary>
    ''' The board-status polling flag as it was before the run, put back by CleanupVRTT together
    ''' with telemetry.
    ''' </summary>
    Private boardStatusWasEnabled As Boolean = False

    ''' <summary>
    ''' Opened at the start of each calibration and closed by CleanupVRTT or by the
    ''' connection-failure path; Log writes to it, so it must be open whenever Log runs.
    ''' </summary>
    Private oWrite As System.IO.StreamWriter

    ''' <summary>
    ''' Always one of each constant, set together by the loop menu items; they index the per-loop
    ''' register arrays and are passed as the loop argument to every pmbRead and pmbWrite call.
    ''' </summary>
    Private TargetLoopNumber As Integer = CONST_LOOP_NO_1
    Private OtherLoopNumber As Integer = CONST_LOOP_NO_2

    ''' <summary>
    ''' Loop indices as the register arrays use them: 0 selects the first loop's registers and 1 the
    ''' second's.
    ''' </summary>
    Const CONST_LOOP_NO_1 As Integer = 0
    Const CONST_LOOP_NO_2 As Integer = 1

#Region "Form Functions"

    Private Sub EvsanorPhaseCurrentCalibration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' deviceIndex is read here once; the form then starts in automatic mode.
        deviceIndex = SelectedDeviceIndex

        SwitchViewAutomaticMode()

    End Sub

    ''' <summary>
    ''' Attached to the W and R buttons built in manual mode; each one only shows the button's Tag,
    ''' which holds the zero-based phase index.
    ''' </summary>
    Private Sub WriteButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        MsgBox(sender.tag)
    End Sub

    Private Sub ReadButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        MsgBox(sender.tag)
    End Sub

    ''' <summary>
    ''' Handles the click event of the button to start calibrate the current. Makes sure that the VRTT is running
    ''' and can connect and control the power supply.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCalibratePhaseCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibratePhaseCurrent.Click
        ' Stays -1 only if InitializeVRTT reports failure, which is the abort signal tested below.
        Dim returnValue As Integer = -1

        ' The family check runs before the log is opened, so refusing a non-Evsanor device leaves
        ' the previous log file untouched.
        If Device.Item(deviceIndex).Family <> "Evsanor" Then
            MsgBox("This functionality is only available on Evsanor devices.")
            Exit Sub
        End If

        tssMessage.ForeColor = Drawing.Color.Black

        Dim EventLogLocation As String = Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log"
        ' A StreamWriter given a path overwrites any earlier file, so the log holds only the
        ' current run.
        oWrite = New System.IO.StreamWriter(EventLogLocation)

        ' Clears only the on-screen box; the file is already empty because the writer has just
        ' overwritten it.
        ClearLog()

        Log("Opening connection to VRTT Tool....")
        returnValue = InitializeVRTT(TargetLoopNumber)
        ' On connection failure the writer is closed directly rather than through CleanupVRTT,
        ' because telemetry has not been changed yet and this run has not switched the load on.
        If (returnValue = -1) Then
            Log("Error while trying to connect to VRTT tool. Please check the log file located at """ & Application.StartupPath & "\OpenPower.log""")

            oWrite.Close()
            Me.Cursor = Cursors.Arrow
            Exit Sub
        Else
            Log("Connection successful!")
            Log("")
            Me.Cursor = Cursors.WaitCursor


            ' Telemetry and board-status polling are paused only if telemetry was on; the previous
            ' board-status flag is saved first, so CleanupVRTT can restore exactly what it found.
            If MainForm.tsmEnableTelemetryUpdate.Checked Then
                Log("Disabling automatic updates so they do not interfere with testing.")
                telemetryWasEnabled = True
                boardStatusWasEnabled = UsbCommandModule.CheckBoardStatus
                MainForm.tsmEnableTelemetryUpdate.Checked = False
                UsbCommandModule.CheckBoardStatus = False
                Log("")
            Else
                Log("Automatic Updates are already off.")
                Log("")
            End If


            Dim PhaseCount As Integer = 0
            Log("Finding the maximum number of phases for Loop " & TargetLoopNumber & "...")

            ' The phase count is the smaller of the trim and user PHASE_ACTIVE_MAX values, each
            ' stored as count minus one. Example: a trim register of 3 and a user register of 5
            ' give 4 and 6, so PhaseCount is 4 and phases 0 to 3 are tuned.
            If TargetLoopNumber = 0 Then
                ' 2 raised to the register field width, so a 3-bit field gives 8; the run aborts
                ' if PhaseCount - 1 is above this.
                Dim PhaseActiveMaxLimit As Integer = 2 ^ EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX.Length
                ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
                Dim TrimPhaseMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX_TRIM) + 1
                Log("Trim Max: " & TrimPhaseMax)
                ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX)
                Dim UserPhaseMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX) + 1
                Log("User Max: " & UserPhaseMax)
                If UserPhaseMax < TrimPhaseMax Then
                    PhaseCount = UserPhaseMax
                Else
                    PhaseCount = TrimPhaseMax
                End If
                Log("Phase Max: " & PhaseCount)
                ' The abort comes before anything is written to the device, so only the load and
                ' telemetry need undoing.
                If PhaseCount - 1 > PhaseActiveMaxLimit Then
                    CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                    Exit Sub
                End If
            Else
                ' Same selection as above, using the second loop's registers.
                Dim PhaseActiveMaxLimit As Integer = 2 ^ EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX.Length
                ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
                Dim TrimPhaseMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX_TRIM) + 1
                Log("Trim Max: " & TrimPhaseMax)
                ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX)
                Dim UserPhaseMax As Integer = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX) + 1
                Log("User Max: " & UserPhaseMax)
                If UserPhaseMax < TrimPhaseMax Then
                    PhaseCount = UserPhaseMax
                Else
                    PhaseCount = TrimPhaseMax
                End If
                Log("Phase Max: " & PhaseCount)
                If PhaseCount - 1 > PhaseActiveMaxLimit Then
                    CleanupVRTT("Phase Max is higher than the possible highest value for Phase_Active_Max. Aborting run.")
                    Exit Sub
                End If
            End If

            Log("")

            Dim returnWriteError As Integer = 0
            Dim OriginalL1Operation As Byte = 0
            Dim OriginalL1OnOffConfig As Byte = 0

            Dim PMBusAddress As Byte
            Dim i2cAddress As Byte
            ' The stored PMBus address is doubled before use; the confirmation dialog divides it
            ' by 2 again to show it in its stored form.
            PMBusAddress = Device.Item(deviceIndex).LoopNumber(TargetLoopNumber).PMBusAddress * 2
            i2cAddress = Device.Item(deviceIndex).i2cAddress

            'READ LOOP1 'S OPERATION AND ONOFFCONTROL VALUE
            OriginalL1Operation = pmbReadByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION)
            ' The original OPERATION and ON_OFF_CONFIG values are kept so the end of the run can
            ' write them back.
            OriginalL1OnOffConfig = pmbReadByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG)


            'READ LOOP1 OF READ/VOUT FORMAT EXPONENT (N)
            Dim FormatExponent As Integer = 0
            ' The READ_VOUT exponent is the low five bits of VOUT_MODE, read as a signed number.
            ' The byte is rendered as 8 binary digits and Substring(3) keeps the last five: 0x17
            ' gives 10111, which is -9.
            Dim OriginalL1VoutMode As Byte = pmbReadByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_VOUT_MODE)
            Dim L1VoutModeBinary As String = Int2Bin(OriginalL1VoutMode, 8)
            FormatExponent = Bin2Int(L1VoutModeBinary.Substring(3), True)


            Dim IccStaticSlope As Integer() = Nothing

            ReadRegister(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, EvsanorRegisterList.Evsanor.L0_ICC_MAX, EvsanorRegisterList.Evsanor.L1_ICC_MAX))
            Dim ICC_MAX As Single = GetWordRegisterValue(deviceIndex, If(TargetLoopNumber = CONST_LOOP_NO_1, EvsanorRegisterList.Evsanor.L0_ICC_MAX, EvsanorRegisterList.Evsanor.L1_ICC_MAX))
            ' Loop test currents are floors of 10 %, 50 % and 100 % of ICC_MAX, so an ICC_MAX of
            ' 100 gives 10, 50 and 100 A; the first value is also the single load for the loop
            ' offset step.
            Dim IccOneThirdLoad As Integer = Math.Floor(ICC_MAX * 0.1)
            Dim IccTwoThirdsLoad As Integer = Math.Floor(ICC_MAX * 0.5)
            Dim IccFullLoad As Integer = Math.Floor(ICC_MAX * 1.0)


            ' These are the X values for the loop-level gain fit further down.
            IccStaticSlope = {IccOneThirdLoad, IccTwoThirdsLoad, IccFullLoad}


            'PRESTORE IOUT_OC_FAULT_LIMIT
            'IMPORTANT Memory
            Log("Read and record IOUT_OC_FAULT_LIMIT")
            ' The original word is kept with index 0 as the low byte and index 1 as the high byte;
            ' it is written back at the end of each pass, before the loop-level tests.
            Dim OriginalL1IoutOcFaultLimit() As Byte = pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_OC_FAULT_LIMIT)
            Dim OriginalL1IoutOcFaultLimitHex As String = Hex(OriginalL1IoutOcFaultLimit(1)).PadLeft(2, "0") & Hex(OriginalL1IoutOcFaultLimit(0)).PadLeft(2, "0")
            Dim OriginalL1IoutOcFaultLimitValue As Single = LinearDataFormat2Value(OriginalL1IoutOcFaultLimit)
            ' The helper returns the 42 A limit as a four-hex-digit string, high byte first.
            Dim IoutOCFaultLimitBin As String = cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat("Evsanor", 42, 0)
            Dim IoutOCFaultLimitByteHigh As Byte
            Dim IoutOCFaultLimitByteLow As Byte
            ' The last two hex digits become the low byte and the first two the high byte, each
            ' converted from an &H literal string.
            IoutOCFaultLimitByteLow = "&H" & IoutOCFaultLimitBin.Substring(2)
            IoutOCFaultLimitByteHigh = "&H" & IoutOCFaultLimitBin.Substring(0, 2)

            'PRESTORE IOUT_OC_WARN_LIMIT
            Log("Read and record IOUT_OC_WARN_LIMIT")
            Dim IoutOcWarnLimit As Single
            IoutOcWarnLimit = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_OC_WARN_LIMIT))


            Dim ReadVout As Single = 0
            ' READ_VOUT is decoded with the VOUT_MODE exponent, and READ_VIN with the linear
            ' format's own exponent; both only feed the confirmation dialog.
            ReadVout = LinearDataFormat2Vout(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_READ_VOUT), FormatExponent, False)

            Dim ReadVin As Single = 0
            ReadVin = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_READ_VIN))

            Dim ValidateParameterButtonChosen As Microsoft.VisualBasic.MsgBoxStyle
            ' Yes/No with the second button as default, so pressing Enter answers No and cancels.
            ValidateParameterButtonChosen = MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
            ' The suggested supply limit is output power over Vin with a 20 % margin: Vout 1.0 V,
            ' icc_max 100 A and Vin 12 V give 1.0 × 100 / 12 × 1.2 = 10.00 A.
            Dim msg As MsgBoxResult = MsgBox("Test is ready to begin. Please take a moment to verify that the following information match your settings and that all equipment is properly set. " & Environment.NewLine _
                                            & "If you do not, there is a chance that you will release the magic smoke from your device, causing catastrophic failure." & Environment.NewLine & Environment.NewLine _
                                            & "•PMBus Address = 0x" & Hex(PMBusAddress / 2).PadLeft(2, "0") & Environment.NewLine _
                                            & "•I2C Address = 0x" & Hex(i2cAddress).PadLeft(2, "0") & Environment.NewLine _
                                            & "•Vout should be up and regulating. READ_VOUT = " & Format(ReadVout, "0.000 V") & Environment.NewLine _
                                            & "•Vin should be set to a valid value. READ_VIN = " & Format(ReadVin, "0.000 V") & Environment.NewLine _
                                            & "•icc_max should not be set higher than what your board and input current can handle (ex. 100 A). icc_max = " & Format(ICC_MAX, "0 A") & Environment.NewLine _
                                            & "•Input power supply current limit should be set high enough to handle Vout * icc_max. Expected Current limit = " & Format(ReadVout * ICC_MAX / ReadVin * 1.2, "0.00 A") & Environment.NewLine & Environment.NewLine _
                                            & "Do these values match your settings?", ValidateParameterButtonChosen, "Validate Parameter")


            ' Cancelling here happens before any device write, so the device keeps all its
            ' settings.
            If msg = MsgBoxResult.No Then
                CleanupVRTT("User cancelled tuning after initialization.")
                Exit Sub
            End If

            'SET IOUT_OC_FAULT_LIMIT TO 42A
            Log("Set IOUT_OC_FAULT_LIMIT to 42A")
            ' The fault limit is raised before any phase is loaded.
            pmbWriteWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_OC_FAULT_LIMIT, IoutOCFaultLimitByteLow, IoutOCFaultLimitByteHigh)

            'SET LOOP 1 OPERATION TO OFF
            Log("Set Targeted Loop(" & TargetLoopNumber & ") OPERATION to OFF")
            ' The loop is switched off through OPERATION first; then, per the log text,
            ' ON_OFF_CONFIG is set so that OPERATION controls it. The later &H80 and &H00 writes
            ' to OPERATION rely on this.
            pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H00")


            'SET LOOP 1 ON_OFF_CONFIG TO USE OPERATION
            Log("Set Targeted Loop(" & TargetLoopNumber & ") ON_OFF_CONFIG to use OPERATION")
            pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG, "&H1A")

            Log("Check if the other loop (Loop " & OtherLoopNumber & ") is regulating.")
            Dim OtherLoopVoltageOut As Single = 0
            ' The other loop counts as on if its READ_VOUT decodes above zero; the same value
            ' decides at the end whether its saved settings are written back.
            OtherLoopVoltageOut = LinearDataFormat2Vout(pmbReadWord(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_READ_VOUT), FormatExponent, False)

            Log("Loop" & OtherLoopNumber & " Vout = " & OtherLoopVoltageOut & " V")

            Dim OriginalOtherOperation As Byte = 0
            Dim OriginalOtherOnOffConfig As Byte = 0
            ' Only a regulating other loop has its settings saved and changed, and trim lock is
            ' disabled only in this branch.
            If OtherLoopVoltageOut > 0 Then
                Log("Other Loop is on. We need to shut it off.")
                OriginalOtherOperation = pmbReadByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_OPERATION)
                OriginalOtherOnOffConfig = pmbReadByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG)

                'SET OTHER LOOP OPERATION TO OFF
                Log("Set other Loop OPERATION to OFF")
                pmbWriteByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_OPERATION, "&H00")


                'SET OTHER LOOP ON_OFF_CONFIG TO USE OPERATION
                Log("Set other Loop ON_OFF_CONFIG to use OPERATION")
                pmbWriteByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG, "&H1A")

                'DISABLE TRIM LOCK
                Log("Disable Trim Lock")
                WriteWordRegister(deviceIndex, EvsanorRegisterList.Evsanor.IR_TRIM_LOCK, 0)
            End If

            ' Any gain or offset write during a pass sets ValueChangedFlag. A second pass runs
            ' only if the first pass changed something, and RunCount caps the run at two passes.
            Dim ValueChangedFlag As Boolean = False
            Dim RunCount As Integer = 0


            Do

                ' Cleared at the start of each pass, so the loop condition reflects only the
                ' writes of the latest pass.
                ValueChangedFlag = False

                ' The first pass set the original limit back before its loop tests, so a second
                ' pass raises it to 42 A again for its phase tests.
                If RunCount > 0 Then
                    Log("Set IOUT_OC_FAULT_LIMIT to 42A")
                    pmbWriteWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_OC_FAULT_LIMIT, IoutOCFaultLimitByteLow, IoutOCFaultLimitByteHigh)
                End If

                'ENABLE PHASE GATING
                Log("Enable Phase Gating")
                ' Phase gating is on for the per-phase tests and is switched off again before the
                ' loop-level tests in every pass.
                returnWriteError = WriteWordRegister(deviceIndex, EvsanorRegisterList.Evsanor.PHASE_GATE, 1)

                If returnWriteError <> 0 Then
                    tssMessage.Text = "Write failure when writing to phase_gate. Error code: " & returnWriteError
                    Log("Error writing to Phase Gating")
                    Log("Error code: " & returnWriteError)
                    tssMessage.ForeColor = Drawing.Color.Red
                    CleanupVRTT("Register access failed. Aborting Phase Current Calibration.")
                    Exit Sub
                End If


                ' For each phase the code switches the loop off, selects the phase in the loop's
                ' select register and in PX_SELECT, and switches the loop on. It then fits the
                ' gain and corrects the offset from PX_FILT_I readings.
                For PhaseNum = 0 To PhaseCount - 1
                    Log("")
                    Log("Tuning Phase: " & (PhaseNum + 1) & "| Run #" & RunCount + 1)

                    'SET LOOP 1 OPERATION TO OFF
                    pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H00")

                    'WRITE L1_SELECT_PHASE
                    Dim RegisterSelectPhase() As stRegisterList
                    ' Indexed by TargetLoopNumber, so loop 0 writes L0_SELECT_PHASE and loop 1
                    ' writes L1_SELECT_PHASE.
                    RegisterSelectPhase = {EvsanorRegisterList.Evsanor.L0_SELECT_PHASE, EvsanorRegisterList.Evsanor.L1_SELECT_PHASE}

                    returnWriteError = WriteWordRegister(deviceIndex, RegisterSelectPhase(TargetLoopNumber), PhaseNum)
                    If returnWriteError <> 0 Then
                        tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & returnWriteError
                        Log("Error writing to L1 select_phase")
                        tssMessage.ForeColor = Drawing.Color.Red
                        CleanupVRTT("Register access failed. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If


                    'WRITE PX_SELECT
                    returnWriteError = WriteWordRegister(deviceIndex, EvsanorRegisterList.Evsanor.PX_SELECT, PhaseNum)
                    If returnWriteError <> 0 Then
                        Log("Error writing to L1 px_select")
                        tssMessage.Text = "Write failure when writing to px_select. Error code: " & returnWriteError
                        tssMessage.ForeColor = Drawing.Color.Red
                        CleanupVRTT("Register access failed. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If


                    ' ENABLE LOOP 1 OPERATION
                    Log("Enabling Operation")
                    pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H80")

                    ' Three points per phase: X is the commanded load current and Y is the
                    ' PX_FILT_I reading taken at that load.
                    Dim I0_static_reading(2) As Single
                    Dim IccStaticCurrent(2) As Integer

                    Dim ChangedMessage As String = ""
                    ' Counts the gain writes made for this phase; the retry loop stops after three
                    ' writes or once the slope is within tolerance.
                    Dim LoopRUN As Integer = 0

                    Dim OutOfTolerance As Boolean = False
                    Do


                        For I0_cycle = 0 To 2
                            Try
                                ' The load set point doubles each cycle, 8 × 2^0, 2^1 and 2^2,
                                ' giving 8, 16 and 32 A.
                                Dim strValueICC_STATIC As String = "0 Write IccStatic " & 8 * (2 ^ I0_cycle) 'Use DC load for IccStatic writes
                                Log("Set Current to " & 8 * (2 ^ I0_cycle) & " A")
                                IccStaticCurrent(I0_cycle) = 8 * (2 ^ I0_cycle)
                                ' GeneralAccess must return 0; any other value is treated as lost
                                ' communication and aborts the run through CleanupVRTT.
                                Dim returnValueICC As ULong = GeneralAccess(strValueICC_STATIC, ChangedMessage, 127)
                                If returnValueICC <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                strValueICC_STATIC = "0 Write Load On"

                                Log("Turn on load")
                                returnValueICC = GeneralAccess(strValueICC_STATIC, ChangedMessage, 127)

                                If returnValueICC <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                Log("Waiting for load to ramp up...")

                                ' One second for the load to settle before the reading; the
                                ' matching pause after switching the load off comes before the
                                ' next set point.
                                System.Threading.Thread.Sleep(1000)

                                Log("Read current")

                                'READ LOOP1 'S PX PHASE CURRENT IN AMPERES AT ADC OUTPUT
                                returnWriteError = ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.PX_FILT_I)
                                If returnWriteError <> 0 Then
                                    tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & returnWriteError
                                    Log("Error writing to L1 select_phase")
                                    tssMessage.ForeColor = Drawing.Color.Red
                                    CleanupVRTT("Register access failed. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                I0_static_reading(I0_cycle) = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.PX_FILT_I)

                                Log("Disable load")

                                strValueICC_STATIC = "0 Write Load Off"
                                returnValueICC = GeneralAccess(strValueICC_STATIC, ChangedMessage, 127)
                                If returnValueICC <> 0 Then
                                    CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                                    Exit Sub
                                End If

                                Log("Waiting for load to ramp down...")
                                System.Threading.Thread.Sleep(1000)

                            Catch ex As Exception
                                ' An exception in any one cycle aborts the whole run rather than
                                ' skipping that point.
                                CleanupVRTT("Error while calculating phase current slope readings. Aborting Phase Current Calibration.")
                                Exit Sub
                            End Try
                        Next

                        ' The load is forced off once more after the three cycles, although each
                        ' cycle already switched it off.
                        Dim strValue As String = "0 Write Load Off"
                        Dim returnValueLDOS As ULong = GeneralAccess(strValue, ChangedMessage, 127)
                        If returnValueLDOS <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If


                        ' An ideal sensor reads the commanded current, which is a slope of 1. The
                        ' error 1 - slope is compared with 0.0078, the same step size the
                        ' correction below divides by.
                        Dim phaseIccSlope As Single = CalculateBestFitSlope(IccStaticCurrent, I0_static_reading)
                        Dim iccnSlopeRound As Single = 1 - phaseIccSlope
                        Dim PhaseSlopeChangeNeeded As Boolean = False

                        If Math.Abs(iccnSlopeRound) >= 0.0078 Then
                            ValueChangedFlag = True

                            Dim PhaseIccGainRegisterList() As stRegisterList
                            ' Loop 0 maps phases 1 to 8 in order. Loop 1 has four entries, phases
                            ' 8 down to 5, so its PhaseNum 0 reaches phase 8's register.
                            If TargetLoopNumber = 0 Then
                                PhaseIccGainRegisterList = {EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_1, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_2, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_3, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_4, _
                                                                   EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_5, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_6, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_7, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_8}
                            Else
                                PhaseIccGainRegisterList = {EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_8, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_7, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_6, EvsanorRegisterList.Evsanor.ISNS_USER_GAIN_PHASE_5}
                            End If


                            Log("Read Isense Gain registers")
                            ReadRegister(deviceIndex, PhaseIccGainRegisterList(PhaseNum))
                            Dim NewPhaseSlopeValueHex As Integer = GetWordRegisterValue(deviceIndex, PhaseIccGainRegisterList(PhaseNum))
                            ' The raw word is rendered to the field's width and read back as
                            ' signed; with a 6-bit field, 62 becomes 111110, which is -2.
                            Dim CurrentPhaseSlopeValue As Integer = Bin2Int(Int2Bin(NewPhaseSlopeValueHex, PhaseIccGainRegisterList(PhaseNum).Length), True)

                            Dim PhaseSlopeChangeFactor As Integer
                            ' Assigning to Integer rounds to the nearest value: a slope of 0.98
                            ' gives 0.02 / 0.0078 = 2.56, which rounds to 3, so a current value of
                            ' -2 becomes 1. A slope above 1 gives a negative step.
                            PhaseSlopeChangeFactor = (1 - phaseIccSlope) / 0.0078
                            Dim RequiredNewSlopeValue As Integer = CurrentPhaseSlopeValue + PhaseSlopeChangeFactor

                            ' -32 to 31 is the span of a 6-bit signed field; outside it the run
                            ' aborts without writing.
                            If RequiredNewSlopeValue > 31 Or RequiredNewSlopeValue < -32 Then
                                CleanupVRTT("Phase slope for Ø" & (PhaseNum + 1) & " is too far out of range:" & Environment.NewLine _
                                            & "Required Slope: " & RequiredNewSlopeValue & "|| Current Slope: " & CurrentPhaseSlopeValue)

                                Exit Sub
                            End If

                            Dim NewPhaseSlopeValueBinary As String
                            ' The binary form is only logged; the register write below takes the
                            ' signed integer.
                            NewPhaseSlopeValueBinary = Int2Bin(RequiredNewSlopeValue, PhaseIccGainRegisterList(PhaseNum).Length)

                            Log("Writing phase slope for Ø" & (PhaseNum + 1) & " to " & NewPhaseSlopeValueBinary)
                            WriteWordRegister(deviceIndex, PhaseIccGainRegisterList(PhaseNum), RequiredNewSlopeValue)

                            ' Marking the phase out of tolerance forces a new three-point
                            ' measurement with the new gain, up to three writes in all.
                            OutOfTolerance = True
                            LoopRUN = LoopRUN + 1

                        Else
                            OutOfTolerance = False
                        End If

                        If OutOfTolerance = False Then
                            Log("Tuning is accurate. Completed on loop " & LoopRUN + 1)
                        End If

                        ' When the third write is reached the loop ends, so that last value is not
                        ' measured again in this pass.
                        If LoopRUN = 3 Then
                            Log("Exiting loop because Phase Iout Slope Counter reached maximum(" & 3 & ")")

                        End If
                    Loop While LoopRUN < 3 And OutOfTolerance = True


                    Log("")
                    Log("Begin Phase IoutOffset Calibration")

                    ' The offset is checked at a single 8 A point, after this phase's gain has
                    ' been tuned.
                    Dim strValueOffset As String = "0 Write IccStatic 8" 'Use DC load for 8A for IccStatic Logs
                    Log("Set Current to 8A")
                    Dim returnValueOffset As ULong = GeneralAccess(strValueOffset, ChangedMessage, 127)
                    If returnValueOffset <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If



                    strValueOffset = "0 Write Load On"
                    Log("Turn on load")
                    returnValueOffset = GeneralAccess(strValueOffset, ChangedMessage, 127)

                    If returnValueOffset <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp up...")

                    System.Threading.Thread.Sleep(1000)

                    Log("Read current")


                    'READ LOOP1 'S PX PHASE CURRENT IN AMPERES AT ADC OUTPUT
                    returnWriteError = ReadRegister(deviceIndex, EvsanorRegisterList.Evsanor.PX_FILT_I)
                    If returnWriteError <> 0 Then
                        tssMessage.Text = "Write failure when writing to l0_select_phase. Error code: " & returnWriteError
                        Log("Error writing to L1 select_phase")
                        tssMessage.ForeColor = Drawing.Color.Red
                        CleanupVRTT("Register access failed. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    ' The reading is held as an Integer, so the discrepancy below is a whole
                    ' number of amps, and any nonzero difference passes the 0.25 A test.
                    Dim Currentreading As Integer = GetWordRegisterValue(deviceIndex, EvsanorRegisterList.Evsanor.PX_FILT_I)

                    strValueOffset = "0 Write Load Off"
                    Log("Turn load off")

                    returnValueOffset = GeneralAccess(strValueOffset, ChangedMessage, 127)
                    If returnValueOffset <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp down...")

                    System.Threading.Thread.Sleep(1000)

                    ' Example: a reading of 7 gives a discrepancy of 1 A.
                    Dim discrepancy As Single = 8 - Currentreading
                    If Math.Abs(discrepancy) >= 0.25 Then
                        ValueChangedFlag = True

                        ' Same ordering as the gain registers: loop 0 uses the PH1 to PH8 offsets,
                        ' and loop 1 has four entries, PH8 down to PH5.
                        Dim RegisterPhaseCurrentOffset() As stRegisterList = {EvsanorRegisterList.Evsanor.PH1_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH2_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH3_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH4_CURRENT_OFFSET, _
                                                                              EvsanorRegisterList.Evsanor.PH5_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH6_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH7_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH8_CURRENT_OFFSET}
                        If TargetLoopNumber <> 0 Then
                            RegisterPhaseCurrentOffset = {EvsanorRegisterList.Evsanor.PH8_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH7_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH6_CURRENT_OFFSET, EvsanorRegisterList.Evsanor.PH5_CURRENT_OFFSET}
                        End If
                        Log("Getting phase current offset value")
                        returnWriteError = ReadRegister(deviceIndex, RegisterPhaseCurrentOffset(PhaseNum))

                        Dim CurrentPhaseOffsetValueHex As Integer = GetWordRegisterValue(deviceIndex, RegisterPhaseCurrentOffset(PhaseNum))
                        ' The offset register is a 6-bit signed count of 0.25 A steps: 62 is
                        ' 111110, which is -2, or -0.5 A.
                        Dim CurrentPhaseOffsetValueBinary As String = Int2Bin(CurrentPhaseOffsetValueHex, 6)
                        Dim CurrentPhaseOffsetValueInteger As Integer = Bin2Int(CurrentPhaseOffsetValueBinary, True)
                        Dim CurrentPhaseOffsetValueDecimal As Single = CurrentPhaseOffsetValueInteger * 0.25

                        Dim RequiredNewOffsetValue As Single
                        ' Example: a stored -0.5 A plus a discrepancy of 1 gives 0.5 A.
                        RequiredNewOffsetValue = CurrentPhaseOffsetValueDecimal + discrepancy
                        ' The limits 7.75 and -8 are 31 and -32 steps of 0.25 A, the span of the
                        ' 6-bit field.
                        If RequiredNewOffsetValue > 7.75 Then
                            CleanupVRTT("Current Offset is higher than the maximum offset value: " & RequiredNewOffsetValue)
                            Exit Sub
                        End If

                        If RequiredNewOffsetValue < -8 Then
                            CleanupVRTT("Current Offset is lower than the maximum offset value: " & RequiredNewOffsetValue)
                            Exit Sub
                        End If

                        Dim RequiredNewOffsetValueBinary As Integer
                        Log("Writing new phase current offset value: " & discrepancy & " A")
                        ' Negative values are written as 6-bit two's complement by adding 64: -1.5
                        ' A is -6 steps and is written as 58, while 0.5 A is written as 2.
                        If RequiredNewOffsetValue < 0 Then ' 0 and above OK
                            RequiredNewOffsetValueBinary = RequiredNewOffsetValue / 0.25 + 64
                        Else
                            RequiredNewOffsetValueBinary = RequiredNewOffsetValue / 0.25
                        End If
                        WriteWordRegister(deviceIndex, RegisterPhaseCurrentOffset(PhaseNum), RequiredNewOffsetValueBinary)


                    End If

                Next

                'SET LOOP 1 OPERATION TO OFF
                Log("Disable Vout")
                ' When the phase tests end, the loop is switched off, the saved fault limit is
                ' restored and phase gating is cleared. The loop is then switched back on, so the
                ' loop-level tests run with gating off and the original limit.
                pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H00")

                'GET LOOP 1 IOUT_OC_FAULT_LIMIT BACK TO ORIGINAL VALUE
                Log("Set IOUT_OC_FAULT_LIMIT back to original setting")
                ' The saved bytes are passed low first, index 0, then high, index 1, in the same
                ' order pmbWriteWord takes the 42 A bytes.
                pmbWriteWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_OC_FAULT_LIMIT, OriginalL1IoutOcFaultLimit(0), OriginalL1IoutOcFaultLimit(1))

                Log("Disable phase gating")
                WriteWordRegister(deviceIndex, EvsanorRegisterList.Evsanor.PHASE_GATE, 0)

                Log("Set OPERATION to ON")
                pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H80")

                Log("")
                Log("Begin Loop Iout Slope calibration")

                Dim I0_static_reading_Loop(2) As Single

                ' The last index, 2, for the three entries of IccStaticSlope.
                Dim numberOfReads As Integer = IccStaticSlope.Count - 1

                Dim ReadValue As UInt64

                For iCount As Integer = 0 To numberOfReads
                    Try
                        Dim strChangeMessage As String = ""
                        Dim strValue As String = "0 Write IccStatic " & IccStaticSlope(iCount)
                        Log("Set Iout to " & IccStaticSlope(iCount) & " A")
                        ReadValue = GeneralAccess(strValue, strChangeMessage, 127) 'Use DC load for Loop Iout Slope Log

                        If ReadValue <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        strValue = "0 Write Load On"
                        Log("Turn on load")
                        ReadValue = GeneralAccess(strValue, strChangeMessage, 127)

                        If ReadValue <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        Log("Waiting for load to ramp up...")
                        System.Threading.Thread.Sleep(1000)

                        Log("Reading output current")
                        ' For the loop fit, Y is the device's own READ_IOUT, not PX_FILT_I as in
                        ' the phase tests.
                        I0_static_reading_Loop(iCount) = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_READ_IOUT))

                        strValue = "0 Write Load Off"
                        Log("Turn off load")
                        ReadValue = GeneralAccess(strValue, strChangeMessage, 127)

                        If ReadValue <> 0 Then
                            CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                            Exit Sub
                        End If

                        Log("Waiting for load to ramp down...")
                        System.Threading.Thread.Sleep(1000)

                    Catch ex As Exception
                        CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                        Exit Sub
                    End Try

                Next

                ' Example: X values of 10, 50 and 100 with readings of 9.9, 49.5 and 99 give a
                ' slope of 0.99, and its error of 0.01 is above tolerance.
                Dim slope As Single = CalculateBestFitSlope(IccStaticSlope, I0_static_reading_Loop)
                Dim slopeRound As Single = 1 - slope

                If Math.Abs(slopeRound) >= 0.0078 Then
                    ValueChangedFlag = True

                    Log("Read loop slope value")
                    ' The correction is added to the gain the device already holds, so repeated
                    ' passes refine it rather than replace it.
                    Dim CurrentLoopSlope As Single = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_CAL_GAIN))
                    Dim LoopSlop As Single = 1 - (slope)
                    Dim requireLoopSlope As Single = CurrentLoopSlope + LoopSlop
                    ' Integer conversion rounds to a count of 2^-7: a gain of 1.0 plus 0.01 gives
                    ' 1.01 / 0.0078125 = 129.28, which is written as 129.
                    Dim requireLoopSlopeInBytes As Integer = requireLoopSlope / 0.0078125
                    ' -1024 to 1023 is the range of an 11-bit signed mantissa.
                    If requireLoopSlopeInBytes > 1023 Or requireLoopSlopeInBytes < -1024 Then
                        CleanupVRTT("Loop slope for Loop 1 is too far out of range:" & Environment.NewLine & "Required Slope: " & requireLoopSlope & "|| Current Slope: " & CurrentLoopSlope)

                        Exit Sub
                    End If

                    Dim requireLoopSlopeBin As String
                    ' A 5-bit exponent field built from -7 is followed by the 11-bit mantissa, the
                    ' PMBus linear layout, so the device value is mantissa × 2^-7.
                    requireLoopSlopeBin = Int2Bin(-7, 5) & Int2Bin(requireLoopSlopeInBytes, 11)
                    Dim formattedLoopSlope As String = Bin2Hex(requireLoopSlopeBin)

                    Log("Writing loop slope for Loop 1 to 0x" & formattedLoopSlope)

                    ' The hex string is high byte first and is split into low and high bytes for
                    ' pmbWriteWord.
                    IoutOCFaultLimitByteLow = "&H" & formattedLoopSlope.Substring(2)
                    IoutOCFaultLimitByteHigh = "&H" & formattedLoopSlope.Substring(0, 2)
                    pmbWriteWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_CAL_GAIN, IoutOCFaultLimitByteLow, IoutOCFaultLimitByteHigh)
                Else
                End If

                Log("")
                Log("Begin Loop Iout Offset calibration")

                Dim I0_static_reading_Loop_final As Single

                Try
                    Dim strChangeMessage As String = ""
                    ' The offset is measured at a single point, the 10 %-of-ICC_MAX load.
                    Dim strValue As String = "0 Write IccStatic " & IccOneThirdLoad
                    Log("Write loop Iout to " & IccOneThirdLoad & " A")
                    ReadValue = GeneralAccess(strValue, strChangeMessage, 127) 'Use DC load for Loop Iout Log

                    If ReadValue <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    strValue = "0 Write Load On"
                    Log("Turn on load")
                    ReadValue = GeneralAccess(strValue, strChangeMessage, 127)
                    If ReadValue <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp up...")
                    System.Threading.Thread.Sleep(1000)

                    Log("Read the current")
                    I0_static_reading_Loop_final = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_READ_IOUT))

                    strValue = "0 Write Load Off"
                    Log("Turn off load")
                    ReadValue = GeneralAccess(strValue, strChangeMessage, 127)
                    If ReadValue <> 0 Then
                        CleanupVRTT("Communication with VRTT lost. Aborting Phase Current Calibration.")
                        Exit Sub
                    End If

                    Log("Waiting for load to ramp down...")
                    System.Threading.Thread.Sleep(1000)

                Catch ex As Exception
                    CleanupVRTT("Error while reading current for Loop Iout slope calculation. Aborting Phase Current Calibration.")
                    Exit Sub
                End Try

                ' The tolerance is 0.25 A, one offset step.
                If Math.Abs(IccOneThirdLoad - I0_static_reading_Loop_final) >= 0.25 Then
                    ValueChangedFlag = True

                    ' Example: 10 A commanded with a READ_IOUT of 9.6 gives +0.4 A, which is added
                    ' to the present IOUT_CAL_OFFSET.
                    Dim ICCnPhaseOffset As Single = IccOneThirdLoad - I0_static_reading_Loop_final 'TO FIND LOOP OFFSET
                    Dim CurrentLoopOffsetValueDecimal As Single

                    CurrentLoopOffsetValueDecimal = LinearDataFormat2Value(pmbReadWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_CAL_OFFSET))


                    Dim RequiredNewOffsetValue As Single = CurrentLoopOffsetValueDecimal + ICCnPhaseOffset

                    ' -16 to 15.75 is -64 to 63 steps of 0.25 A.
                    If RequiredNewOffsetValue > 15.75 Or RequiredNewOffsetValue < -16 Then
                        CleanupVRTT("Required current cffset is out of range. Required value: " & RequiredNewOffsetValue)
                        Exit Sub
                    End If

                    ' Rounded to quarter-amp counts and written with exponent -2, so the device
                    ' value is count × 0.25: a required 0.4 A is 1.6 counts, rounded to 2, or 0.5
                    ' A.
                    Dim RequiredNewOffsetValueBinary As Integer = RequiredNewOffsetValue / 0.25
                    Dim formattedOffset As String
                    formattedOffset = Bin2Hex(Int2Bin(-2, 5) & Int2Bin(RequiredNewOffsetValueBinary, 11))
                    Log("Writing new loop Iout offset to: " & RequiredNewOffsetValue & " A")


                    IoutOCFaultLimitByteLow = "&H" & formattedOffset.Substring(2)
                    IoutOCFaultLimitByteHigh = "&H" & formattedOffset.Substring(0, 2)


                    pmbWriteWord(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_IOUT_CAL_OFFSET, IoutOCFaultLimitByteLow, IoutOCFaultLimitByteHigh)
                Else


                End If

                ' Counted after every pass; together with ValueChangedFlag this ends the loop
                ' after two passes at most.
                RunCount = RunCount + 1

            Loop While ValueChangedFlag = True And RunCount < 2


            ' The loop is switched off and gating cleared before the saved OPERATION is written,
            ' so it ends in the state read at the start.
            Log("Set OPERATION to OFF")
            pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, "&H00")

            Log("Disable phase gating")
            WriteWordRegister(deviceIndex, EvsanorRegisterList.Evsanor.PHASE_GATE, 0)


            ' The target loop's OPERATION and ON_OFF_CONFIG are put back to the values read at the
            ' start, and the other loop's as well if it was shut off.
            Log("Set OPERATION back to original value")
            pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_OPERATION, OriginalL1Operation)

            Log("Set ON_OFF_CONFIG back to original value")
            pmbWriteByte(PMBusAddress, TargetLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG, OriginalL1OnOffConfig)

            If OtherLoopVoltageOut > 0 Then
                Log("Set other Loop OPERATION and ON_OFF_CONFIG back to original values")
                pmbWriteByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_OPERATION, OriginalOtherOperation)
                pmbWriteByte(PMBusAddress, OtherLoopNumber, pmbusCmd.CMD_ON_OFF_CONFIG, OriginalOtherOnOffConfig)
            End If

            Log("Debug: Iin tuning is currently not implemented. Please wait for a future release.")

            ' CleanupVRTT also switches the load off and closes the log, so it must be the last
            ' step that logs.
            CleanupVRTT("Phase Iout calibration completed successfully.")
            Me.Cursor = Cursors.Arrow

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Least-squares slope of Y on X, computed as (ΣXY - ΣX·meanY) / (ΣX² - ΣX·meanX). Example: X
    ''' of 8, 16 and 32 with Y equal to X gives 298.67 / 298.67 = 1. Empty input, or X values that
    ''' are all equal, makes the denominator zero, and the division returns NaN or infinity rather
    ''' than throwing. Ydata must be at least as long as Xdata.
    ''' </summary>
    Private Function CalculateBestFitSlope(ByVal Xdata() As Integer, ByVal Ydata() As Single) As Single
        Dim i As Integer
        Dim numbervalues As Integer
        numbervalues = Xdata.Length

        Dim sumXi As Integer = 0
        Dim sumYi As Single = 0
        Dim sumXi2 As Integer = 0
        Dim sumXiYi As Single = 0
        Dim meanX As Single = 0
        Dim meanY As Single = 0
        Dim slope As Single = 0

        For i = 0 To numbervalues - 1
            sumXi = sumXi + Xdata(i)
            sumYi = sumYi + Ydata(i)
            sumXi2 = CInt(sumXi2 + Xdata(i) ^ 2)
            sumXiYi = sumXiYi + Xdata(i) * Ydata(i)

        Next

        meanX = sumXi / numbervalues
        meanY = sumYi / numbervalues


        'SLOPE CALCULATION
        slope = (sumXiYi - sumXi * meanY) / (sumXi2 - sumXi * meanX)
        Return slope

    End Function

    ''' <summary>
    ''' Turns off the load of the VRTT, logs the given message and closes the log file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CleanupVRTT(ByVal message As String)
        ' Shared exit for success and every abort after connecting. It switches the load off,
        ' restores the cursor, restores telemetry if this run paused it, and closes the log;
        ' calling Log afterwards would write to a closed writer.
        Dim strValue As String = ""
        Dim ChangedMessage As String = ""
        Dim returnValue As String
        returnValue = ""


        strValue = "0 Write Load Off"
        returnValue = GeneralAccess(strValue, ChangedMessage, 127)
        ' If the load cannot be switched off, the caller's message is not logged; only the failure
        ' text is.
        If returnValue = 0 Then
            Log(message)
        Else
            Log("Unable to shut off load, VRTT communication failure.")
        End If

        Me.Cursor = Cursors.Arrow

        ' Cleared after restoring, so another cleanup call cannot re-enable telemetry a second
        ' time.
        If telemetryWasEnabled Then
            MainForm.tsmEnableTelemetryUpdate.Checked = True
            UsbCommandModule.CheckBoardStatus = boardStatusWasEnabled
            telemetryWasEnabled = False
        End If

        oWrite.Close()

    End Sub

#Region "Logging/Troubleshooting"
    ''' <summary>
    ''' Writes to both the on-screen box and the file. WriteLine plus the added NewLine leaves a
    ''' blank line after each entry in the file, and the writer must be open.
    ''' </summary>
    Private Sub Log(ByVal TextToLog As String)
        txtCalibratePhaseCurrentsOutput.AppendText(TextToLog & Environment.NewLine)
        oWrite.WriteLine(TextToLog & Environment.NewLine)
    End Sub

    Private Sub ClearLog()
        txtCalibratePhaseCurrentsOutput.Text = ""
    End Sub
#End Region

#Region "Use Manual/Automatic mode"

    Private Sub mnuManualCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuManualCalibrationMode.Click
        ' Acts only when manual mode is not already checked, so repeated clicks neither rebuild
        ' nor re-show the controls.
        If mnuManualCalibrationMode.Checked = False Then
            mnuManualCalibrationMode.Checked = True
            mnuAutomaticCalibrationMode.Checked = False

            SwitchViewManualMode()
        End If
    End Sub

    ''' <summary>
    ''' Builds eight phase rows on first use and afterwards only shows them again. Each row stacks a
    ''' gain box above an offset box, with labels 50 px to their left and W and R buttons to the
    ''' right of the gain box, in two columns of four.
    ''' </summary>
    Private Sub SwitchViewManualMode()


        ' INITIAL COORDINATES FOR CONTROLS
        Dim controlPosition_X As Integer = 61
        Dim controlPosition_Y As Integer = 85

        Dim SPACING_BETWEEN_CONTROL_Y As Integer = 35
        Dim SPACING_BETWEEN_CONTROL_X As Integer = 50

        Dim MAX_NUM_PHASES As Integer = 3

        ' Add phase channel labels if it doesn't already exist
        If manualControlsAlreadyLoaded = False Then

            ' The column is i \ 4, which shifts x by 200, and the row is i Mod 4, which shifts y
            ' by two box heights plus 35. With a box height of 20, i = 5 lands at x 261 and y 85 +
            ' 75 = 160.
            For i As Integer = 0 To 7

                Dim newNUD As New NumericUpDown
                newNUD.Size = New Size(57, 20)
                newNUD.RightToLeft = RightToLeft.Yes
                newNUD.TextAlign = HorizontalAlignment.Right

                newNUD.Location = New Point(controlPosition_X + (i \ 4) * 200, controlPosition_Y + ((newNUD.Height * 2) + SPACING_BETWEEN_CONTROL_Y) * (i Mod 4))
                newNUD.Name = "nudPhaseGain" & i
                newNUD.Visible = True
                lstListOfPhaseGainNuds.Add(newNUD)
                Me.Controls.Add(newNUD)

                Dim label As New Label
                label.AutoSize = True
                label.Text = "Ø" & (1 + i) & " Gain"
                label.Location = New Point(newNUD.Location.X - SPACING_BETWEEN_CONTROL_X, newNUD.Location.Y)
                Me.Controls.Add(label)

                Dim nud2 As New NumericUpDown
                nud2.Size = New Size(57, 20)
                nud2.RightToLeft = RightToLeft.Yes
                nud2.TextAlign = HorizontalAlignment.Right

                ' The offset box sits one box height below the gain box of the same row.
                nud2.Location = New Point(controlPosition_X + (i \ 4) * 200, controlPosition_Y + newNUD.Height + ((nud2.Height * 2) + SPACING_BETWEEN_CONTROL_Y) * (i Mod 4))
                nud2.Name = "nudPhaseGain" & i
                nud2.Visible = True
                Me.Controls.Add(nud2)

                Dim label2 As New Label
                label2.AutoSize = True
                label2.Text = "Ø" & (1 + i) & " Offset"
                label2.Location = New Point(newNUD.Location.X - SPACING_BETWEEN_CONTROL_X, nud2.Location.Y)
                Me.Controls.Add(label2)

                ' Add buttons to both write and read the phase channel

                Dim horizontalPadding As Integer = 10
                Dim verticalPadding As Integer = 10

                ' Add write button
                Dim writeButton As New Button
                writeButton.Text = "W"
                writeButton.Location = New Point(newNUD.Location.X + newNUD.Size.Width + horizontalPadding, newNUD.Location.Y + verticalPadding)
                writeButton.Size = New Point(25, 25)
                ' The Tag holds the zero-based phase index that the click handlers read.
                writeButton.Tag = i
                Me.Controls.Add(writeButton)
                AddHandler writeButton.Click, AddressOf WriteButton_Click

                ' Add read button
                Dim gapBetweenButtons As Integer = 7
                Dim readButton As New Button
                readButton.Text = "R"
                readButton.Location = New Point(writeButton.Location.X + writeButton.Width + gapBetweenButtons, newNUD.Location.Y + verticalPadding)
                readButton.Size = New Point(25, 25)
                readButton.Tag = i
                Me.Controls.Add(readButton)
                AddHandler readButton.Click, AddressOf ReadButton_Click

            Next

            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
            ' Set only after every control has been added, so returning to manual mode shows the
            ' existing controls instead of adding duplicates.
            manualControlsAlreadyLoaded = True
        Else
            ' make all controls visible if they are already intiailized
            For Each ctrl As Control In Me.Controls
                ctrl.Visible = True
            Next

            btnCalibratePhaseCurrent.Visible = False
            txtCalibratePhaseCurrentsOutput.Visible = False
        End If
    End Sub

    Private Sub mnuAutomaticCalibrationMode_Click(sender As Object, e As EventArgs) Handles mnuAutomaticCalibrationMode.Click
        ' Mirrors the manual-mode handler: nothing happens if automatic mode is already checked.
        If mnuAutomaticCalibrationMode.Checked = False Then
            mnuAutomaticCalibrationMode.Checked = True
            mnuManualCalibrationMode.Checked = False

            SwitchViewAutomaticMode()
        End If
    End Sub

    Private Sub SwitchViewAutomaticMode()
        ' Hides everything, including any manual-mode controls, then shows only the automatic set;
        ' the manual controls stay on the form for reuse.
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

    Private Sub btnOpenLogFile_Click(sender As Object, e As EventArgs) Handles btnOpenLogFile.Click

        ' Opens the last run's log with the system's default program; the file exists only after a
        ' calibration has been started.
        If System.IO.File.Exists(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log") Then
            Process.Start(Application.StartupPath & "\OpenPower_PhaseCurrentCalibration.log")
        Else
            MsgBox("This file does not exist. Please run Auto Tune first.")
        End If

    End Sub

#End Region

    Private Sub mnuTuneTargetLoop1_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop1.Click
        ' Both loop numbers are set on every click and only the check marks are guarded, so the
        ' pair stays consistent even on a repeated click.
        TargetLoopNumber = CONST_LOOP_NO_1 : OtherLoopNumber = CONST_LOOP_NO_2
        If mnuTuneTargetLoop1.Checked = False Then
            mnuTuneTargetLoop1.Checked = True
            mnuTuneTargetLoop2.Checked = False
        End If
    End Sub

    Private Sub mnuTuneTargetLoop2_Click(sender As Object, e As EventArgs) Handles mnuTuneTargetLoop2.Click
        ' Same as above, with the second loop as the target and the first as the other loop.
        TargetLoopNumber = CONST_LOOP_NO_2 : OtherLoopNumber = CONST_LOOP_NO_1
        If mnuTuneTargetLoop2.Checked = False Then
            mnuTuneTargetLoop1.Checked = False
            mnuTuneTargetLoop2.Checked = True
        End If
    End Sub
End Class
