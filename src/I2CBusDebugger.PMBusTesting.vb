' Drives PMBus command tests against the selected device through the USB adapter.
' ValidatePMBusData picks a scenario by command code and writes the test data. It then moves the
' output itself, or asks the operator to change the load or input, and reads status back to
' compare with expected fault names or with voltage readings. Output-voltage values use the
' exponent the device reports in VOUT_MODE, so voltage2DataByte and the two decode helpers each
' read VOUT_MODE before converting, and they share one byte order with the low byte at index 0.
' The button handlers are manual bench checks that write fixed or generated data straight to the
' device.
Imports System.IO

Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the test scenario for one command code against the device and loop chosen in
    ''' GlobalVariables. dataBytes carries the raw command payload. Cases that index bytearr need at
    ''' least one byte, and two for the MFR_READ cases. Any code without a Case, or whose Case holds
    ''' no statements, only creates the result file and closes it again.
    ''' </summary>
    Public Function ValidatePMBusData(ByRef cmdCode As Byte, ByRef dataBytes As List(Of Byte)) As Object

        Dim bTestPassed As Boolean = True
        Dim bytearr() As Byte = dataBytes.ToArray
        ' Acceptance window in volts for readbacks. For example, a commanded 1.0 V passes only if
        ' the reading lies strictly between 0.95 and 1.05. The VOUT_MAX case doubles it to 0.1.
        Dim dblFloatingPointTolerance As Double = 0.05
        ' Starts empty, and names are only ever added, never removed. So the first comparison pass
        ' in each case checks nothing, and later passes check every name added so far.
        Dim lstFaultsExpectedToSetEachFaults As New List(Of String) '(assume every sub test will fail by default)
        ' Replaced wholesale by each readDeviceFaults call. Each comparison therefore sees only
        ' the status read just before it.
        Dim lstFaultsObservedSetEachFaults As New List(Of String)
        ' The three command structures are built for page 0 of the selected device. Only their
        ' Code fields are used below, as the command byte for reads and writes.
        Dim F_READ_VOUT As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H8B) 'devices are paged individually, enbaling page 0 disables page 2 for ZL6105
        Dim F_VOUT_COMMAND As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H21) 'devices are paged individually, enbaling page 0 disables page 2 for ZL6105
        Dim F_OPERATION As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H1) 'devices are paged individually, enbaling page 0 disables page 2 for ZL6105

        Dim strResultFilePath As String
        Dim strDesktopPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
        strResultFilePath = strDesktopPath & "\PMBus_Validation_Test.txt"
        ' The StreamWriter constructor with only a path creates the file on the desktop or
        ' overwrites an existing one. Every call starts a fresh file, which is closed again just
        ' before the function returns.
        Dim swResultFile As New StreamWriter(strResultFilePath)

        ' Visual Basic Select Case does not fall through. Each listed code runs only the
        ' statements under its own Case line.
        Select Case cmdCode
            Case 0 'HALT 
                'Determining if a subsystem was paused requires determining if the clock has stopped. Clock stopping can be detected by reading the clock frequency register.

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                ' HALT writes the payload and captures device faults. No expected list is compared
                ' here.
                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

            Case 1 'RUN    
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
            Case 2 'STEP 

            Case 16 'FAULT_CLEAR    

            Case 27 'VOUT_CAL_OFFSET    

            ' VOUT_MODE is written first, so the device already uses the new exponent when
            ' VOUT_COMMAND is written further down.
            Case 32 'VOUTMODE    
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)


                'we have to write the F_VOUT_MODE to something different or else in the assert we can't be sure a change was made
                Dim exp As Integer
                Dim sendBytesExponent() As Byte

                sendBytesExponent = {}

                ' The exponent is chosen from the mode byte just written, using the same three
                ' pairs as determineVoutExponent. Any other mode byte leaves exp at 0 and sends an
                ' empty array to VOUT_COMMAND.
                If bytearr(0) = 20 Then
                    exp = -12
                    ' Taking the first byte as the high byte, each pair equals 1.0 V under its
                    ' exponent: 16·256·2^-12, 2·256·2^-9 and 1·256·2^-8. This lines up with the
                    ' roughly 1 V check below.
                    sendBytesExponent = {16, 0}
                ElseIf bytearr(0) = 23 Then
                    exp = -9
                    sendBytesExponent = {2, 0}
                ElseIf bytearr(0) = 24 Then
                    exp = -8
                    sendBytesExponent = {1, 0}
                End If

                ' Setting VOUT_COMMAND to a known 1.0 V gives the readback a target that depends
                ' on the new mode.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, sendBytesExponent)
                Dim tempVoltage As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)

                ' READ_VOUT is decoded here with byte 0 as the high byte and the local exp. It
                ' does not go through getUnsignedValueAccordingToVOUT_MODE.
                Dim voltageCalculation As Double = Bin2Int(Int2Bin(tempVoltage(0), 8) & Int2Bin(tempVoltage(1), 8), False) * (2 ^ exp)
                'check if the output is something around 1 volt, not necessarily one volt.
                If voltageCalculation > 1 - dblFloatingPointTolerance And voltageCalculation < 1 + dblFloatingPointTolerance Then
                    'running this makes an assumption that the system is starting small, it makes it easy to perform a superset type of program.. 
                    'without this assumption, the program would have to continually check if it needed to turn VOUT way up or down..

                End If

            Case 33 'VOUT_COMMAND  

                ' Decoded before the write, so it is scaled with the exponent already on the
                ' device. For example, payload {0,16} under mode 20 gives 4096·2^-12 = 1.0 V.
                Dim dblOriginalVOUT_COMMAND As Double = getUnsignedValueAccordingToVOUT_MODE(bytearr)

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr) 'this may be mirrored by PMBUSDAQ.. it should follow this value correctly regardless..it may be best to check the output voltage instead
                'Do something akin to measure the output voltage register
                Dim fltMeasuredOutputVoltage As Single
                Dim tempVoltage As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)


                ' The measured READ_VOUT is decoded with the same VOUT_MODE exponent as the
                ' commanded value. The two are then compared on the same scale.
                fltMeasuredOutputVoltage = getUnsignedValueAccordingToVOUT_MODE(tempVoltage)



                ' Passes when |measured − commanded| < 0.05 V.
                If fltMeasuredOutputVoltage > dblOriginalVOUT_COMMAND - dblFloatingPointTolerance And fltMeasuredOutputVoltage < dblOriginalVOUT_COMMAND + dblFloatingPointTolerance Then
                    'running this makes an assumption that the system is starting small, it makes it easy to perform a superset type of program.. 
                    'without this assumption, the program would have to continually check if it needed to turn VOUT way up or down..

                Else


                End If


            Case 34 'VOUT_MAX

                ' Output voltage is sampled before VOUT_MAX is written, so the step caused by the
                ' write can be isolated.
                Dim tempVoltage As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)
                Dim vOriginalVOUT_MODE As Single = getUnsignedValueAccordingToVOUT_MODE(tempVoltage)
                ' The new VOUT_MAX payload is decoded as signed. A value whose top bit is set
                ' becomes negative.
                Dim fltTempVOUT_MAX As Single = getSignedValueAccordingToVOUT_MODE(bytearr)

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                Dim tempVoltage2 As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)
                Dim fltMeasuredOutputVoltage As Single = getUnsignedValueAccordingToVOUT_MODE(tempVoltage2)

                ' Both inequalities together mean |(after − before) − VOUT_MAX| < 0.1. For
                ' example, before 1.0 V, after 1.2 V and VOUT_MAX 0.2 V gives a difference of 0.2,
                ' which falls inside 0.1 to 0.3.
                If fltMeasuredOutputVoltage - vOriginalVOUT_MODE - (dblFloatingPointTolerance * 2) < fltTempVOUT_MAX And fltMeasuredOutputVoltage - vOriginalVOUT_MODE + (dblFloatingPointTolerance * 2) > fltTempVOUT_MAX Then


                Else

                End If
            Case 36 'VOUT_MARGIN_HIGH


                ' The margin-high value is written first. The output is then stepped around it
                ' through VOUT_COMMAND.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr) '.2 = .1 +/- .1

                ' The margin payload is decoded to volts and bracketed at ±0.1 V. For example, 1.0
                ' V gives a low of 0.9 V and a high of 1.1 V.
                Dim fltVOUT_COMMAND As Single = getUnsignedValueAccordingToVOUT_MODE(bytearr)
                Dim fltLowMargin As Single = fltVOUT_COMMAND - 0.1
                Dim fltHiMargin As Double = fltVOUT_COMMAND + 0.1

                ' Drives the output just under the margin value before faults are read. At this
                ' point the expected list is still empty.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, voltage2DataByte(fltLowMargin))


                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                ' Every expected name must appear in the observed list. The first name not found
                ' clears bTestPassed and stops the outer loop.
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next
                ' Steps the output 0.1 V above the margin value. Only then are the expected names
                ' added, so they apply to this second read only.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, voltage2DataByte(fltHiMargin))

                lstFaultsExpectedToSetEachFaults.Add("None of the Above")
                lstFaultsExpectedToSetEachFaults.Add("VOUT Fault or Warning")
                lstFaultsExpectedToSetEachFaults.Add("VOUT_MAX Warning")

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

            Case 37 'VOUT_MARGIN_LOW

                ' Decoded before anything is written, so it uses the VOUT_MODE exponent currently
                ' on the device.
                Dim fltVOUT_COMMAND As Single = getUnsignedValueAccordingToVOUT_MODE(bytearr)



                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)


                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' OPERATION is written only after the fault check. READ_VOUT is then compared with
                ' the margin-low value within ±0.05 V.
                Dim sendBytes() As Byte = {&HA8}
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_OPERATION.Code, sendBytes)

                Dim tempVoltage As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)
                Dim vOriginalVOUT_MODE As Single = getUnsignedValueAccordingToVOUT_MODE(tempVoltage)

                ' True when the reading falls outside the ±0.05 V window around the decoded margin
                ' value.
                If vOriginalVOUT_MODE < fltVOUT_COMMAND - dblFloatingPointTolerance Or vOriginalVOUT_MODE > fltVOUT_COMMAND + dblFloatingPointTolerance Then
                End If

            Case 38 'VOUT_MARGIN_OFF


                ' Same sequence as VOUT_MARGIN_LOW: decode, write, fault check, OPERATION write,
                ' then a readback window of ±0.05 V. Only the OPERATION byte differs.
                Dim fltVOUT_COMMAND As Single = getUnsignedValueAccordingToVOUT_MODE(bytearr)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next


                Dim sendBytes() As Byte = {&H98}
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_OPERATION.Code, sendBytes)

                Dim tempVoltage As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_READ_VOUT.Code, 2)
                Dim vOriginalVOUT_MODE As Single = getUnsignedValueAccordingToVOUT_MODE(tempVoltage)

                If vOriginalVOUT_MODE < fltVOUT_COMMAND - dblFloatingPointTolerance Or vOriginalVOUT_MODE > fltVOUT_COMMAND + dblFloatingPointTolerance Then
                End If
            Case 39 'COEFFICIENTS    

            Case 40 'POUT_MAX    


            Case 51 'FAN_COMMAND_1    

            Case 53 'FAN_CONFIG_1_2 

            Case 54 'FAN_COMMAND_2   

            Case 56 'VOUT_OV_FAULT_LIMIT 

            Case 57 'VOUT_OV_FAULT_RESPONSE

            Case 64 'VOUT_UV_FAULT_LIMIT    

            Case 65 'VOUT_UV_FAULT_RESPONSE

            ' Tests the over-voltage warning. The output is first set 0.1 V under the limit being
            ' written, then raised 0.1 V over it, and the warning is expected only after the rise.
            Case 66

                'VOUT_OV_WARN_LIMIT

                'activate vout legend <.18 

                Dim fltOriginalVOUT_COMMAND As Single = getUnsignedValueAccordingToVOUT_MODE(bytearr)


                ' For example, a limit payload decoding to 1.2 V gives a start of 1.1 V and a step
                ' to 1.3 V.
                Dim fltOriginalVOUT_COMMAND_less_point_1 As Single = fltOriginalVOUT_COMMAND - 0.1
                Dim fltOriginalVOUT_COMMAND_plus_point_1 As Single = fltOriginalVOUT_COMMAND + 0.1

                Dim sendBytes() As Byte = voltage2DataByte(fltOriginalVOUT_COMMAND_less_point_1)
                Dim sendByteMergin() As Byte = voltage2DataByte(fltOriginalVOUT_COMMAND_plus_point_1)


                ' VOUT_COMMAND goes below the limit before the limit is written, so the new limit
                ' does not start out already exceeded.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, sendBytes)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                'ZL610136DS.pdf says there is no way to determine unless you monitor VOUT and toggle the ON_OFF pin to determine whether or not vout_uv exists
                ' For now I'm going to assume it does.


                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, sendByteMergin)
                lstFaultsExpectedToSetEachFaults.Add("None of the Above")
                lstFaultsExpectedToSetEachFaults.Add("VOUT Fault or Warning")
                'Lines after this represent vOUT_OV_fault, (and later vout_UV_fault)
                lstFaultsExpectedToSetEachFaults.Add("VOUT_OV_WARNING")


                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

            ' Mirror of the over-voltage case. The output starts 0.1 V above the under-voltage
            ' limit and is then dropped 0.1 V below it.
            Case 67 'VOUT_UV_WARN_LIMIT

                Dim fltOriginalVOUT_COMMAND As Single = getUnsignedValueAccordingToVOUT_MODE(bytearr)

                Dim fltOriginalVOUT_COMMAND_less_point_1 As Single = fltOriginalVOUT_COMMAND - 0.1
                Dim fltOriginalVOUT_COMMAND_plus_point_1 As Single = fltOriginalVOUT_COMMAND + 0.1


                Dim sendLowVoltage() As Byte = voltage2DataByte(fltOriginalVOUT_COMMAND_less_point_1)
                Dim sendHighVoltage() As Byte = voltage2DataByte(fltOriginalVOUT_COMMAND_plus_point_1)

                ' Output is placed above the limit before the limit is written. The first fault
                ' read should therefore find no under-voltage warning.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, sendHighVoltage)

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next


                ' Dropping below the limit should set the warning. The expected names are added
                ' after the drop and before the read.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_COMMAND.Code, sendLowVoltage)

                lstFaultsExpectedToSetEachFaults.Add("None of the Above")
                lstFaultsExpectedToSetEachFaults.Add("VOUT Fault or Warning")
                'Lines after this represent vOUT_OV_fault, (and later vout_UV_fault)
                lstFaultsExpectedToSetEachFaults.Add("VOUT_UV_WARNING")

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' Leaves the Select at once. This is the same point Case 68 would also end at.
                Exit Select
            Case 68 'IOUT_CAL_OFFSET     


            Case 69 'VOUT_OV_FAULT_LIMIT    


            Case 70 'VOUT_OV_FAULT_RESPONSE   

            Case 71 'VOUT_UV_FAULT_LIMIT     

            Case 74 'IOUT_OC_WARN_LIMIT    

                'activate vout to ov .5
                'deactivate vout legend <.18 
                ' activate iout_oc warning         


                Dim fltOriginalVOUT_COMMAND As Single = LinearDataFormat2Value(bytearr)


                ' The load window is ±0.5 A around the limit. For example, a 10 A limit asks for
                ' 9.5 A and then 10.5 A.
                Dim fltOriginalVOUT_COMMAND_less_point_5 As Single = fltOriginalVOUT_COMMAND - 0.5
                Dim fltOriginalVOUT_COMMAND_plus_point_5 As Single = fltOriginalVOUT_COMMAND + 0.5

                ' MsgBox is modal, so the device is not written or read until the operator has set
                ' the load and dismissed the prompt.
                MsgBox("Please adjust the load current to, or slightly below, " & fltOriginalVOUT_COMMAND_less_point_5 & "A")
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' The second prompt also blocks before the expected names are added and faults are
                ' read. The load change must be made before the dialog is dismissed.
                MsgBox("Please adjust the load current to, or slightly above, " & fltOriginalVOUT_COMMAND_plus_point_5 & "A")
                lstFaultsExpectedToSetEachFaults.Add("None of the Above")
                lstFaultsExpectedToSetEachFaults.Add("IOUT/POUT Fault or Warning")
                lstFaultsExpectedToSetEachFaults.Add("IOUT_OC_WARNING")

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next


            Case 79 'VIN_ON     

            Case 80 'VIN_OFF    

            Case 81 'IIN_CAL_GAIN 

            Case 85 'TEMP_OT_FAULT_LIMIT    

            Case 86 'TEMP_OT_FAULT_RESPONSE 

            Case 88 'VIN_OV_WARN_LIMIT  


                'activate vout to UV -.09 
                'inform user to activate VIN_UV input status legend <.17
                'inform user to fully activate VIN_UV input status legend >.19
                'watch out for warning

                'check that the warning took place for iout under voltage.. and watch for faults
                'check that the warning took place for IUT UV (and if VIN_UV fault happened.. then what? )

                Dim fltOriginalVOUT_COMMAND As Single = LinearDataFormat2Value(bytearr)

                Dim fltOriginalVOUT_COMMAND_minus_point_1 As Single = fltOriginalVOUT_COMMAND - 0.1
                Dim fltOriginalVOUT_COMMAND_plus_point_1 As Single = fltOriginalVOUT_COMMAND + 0.1


                ' The operator sets the input above the value before the limit is written. The
                ' first read is then compared with the still-empty expected list.
                MsgBox("Please adjust the input voltage to, or slightly above, " & fltOriginalVOUT_COMMAND_plus_point_1 & "V")
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' After the input is lowered, the expected names include the input-status group
                ' and VIN_UV_WARNING. These are checked against the next read.
                MsgBox("Please adjust the input voltage to, or slightly below, " & fltOriginalVOUT_COMMAND_minus_point_1 & "V")

                lstFaultsExpectedToSetEachFaults.Add("None of the Above")
                lstFaultsExpectedToSetEachFaults.Add("Input Fault or Warning")
                lstFaultsExpectedToSetEachFaults.Add("VIN_UV_WARNING")

                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults

                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

            ' Each Case from here down to 153 has no statements, so those codes do nothing. Only
            ' code 154 runs the block write below.
            Case 93 'READ_VIN  
            Case 94 'READ_IIN    
            Case 95 'READ_VOUT   
            Case 96 'READ_IOUT    
            Case 97 'READ_TEMPERATURE_1  
            Case 98 'READ_TEMPERATURE_2  
            Case 99 'READ_FAN_SPEED_1   
            Case 100 'READ_FAN_SPEED_2    
            Case 101 'READ_DUTY_CYCLE   
            Case 120 'PMBUS_REVISION    
            Case 121 'MFR_ID   
            Case 122 'MFR_MODEL   
            Case 123 'MFR_REVISION   
            Case 124 'MFR_LOCATION   
            Case 125 'MFR_DATE   
            Case 126 'MFR_SERIAL   
            Case 128 'MFR_VIN_MIN   
            Case 153 'MFR_READ_IOUT   
            Case 154 'MFR_READ_IIN    
                Dim bTestResult As Boolean = True
                ' Sent with pmbWriteBlock instead of pmbWrite. The payload is then checked against
                ' two adapter registers read without a device or loop index.
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                Dim readFirstByte As Byte = UsbCommandModule.pmbReadRegister(&H36)
                Dim readSecondByte As Byte = UsbCommandModule.pmbReadRegister(&H37)
                ' Byte order is crossed: bytearr(0) must equal the second register (&H37) and
                ' bytearr(1) the first (&H36). The ElseIf means the second byte is checked only
                ' when the first matches.
                If bytearr(0) <> readSecondByte Then
                    bTestResult = False
                ElseIf bytearr(1) <> readFirstByte Then
                    bTestResult = False
                End If
            Case 155 'MFR_READ_VIN    
                Dim bTestResult As Boolean = True
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' Same check as MFR_READ_IIN, against registers &H38 and &H39, with the same
                ' crossed byte order.
                Dim readFirstByte As Byte = UsbCommandModule.pmbReadRegister(&H38)
                Dim readSecondByte As Byte = UsbCommandModule.pmbReadRegister(&H39)
                If bytearr(0) <> readSecondByte Then
                    bTestResult = False
                ElseIf bytearr(1) <> readFirstByte Then
                    bTestResult = False
                End If
            Case 157 'MFR_READ_VOUT    
                Dim bTestResult As Boolean = True
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdCode, bytearr)
                lstFaultsObservedSetEachFaults = PMBusDataGenerator.readDeviceFaults
                For Each fault In lstFaultsExpectedToSetEachFaults
                    Dim boolFaultFound As Boolean = False
                    For Each item In lstFaultsObservedSetEachFaults
                        If fault = item Then boolFaultFound = True : Exit For

                    Next
                    If boolFaultFound = False Then bTestPassed = False : Exit For
                Next

                ' Same check again, against registers &H34 and &H35.
                Dim readFirstByte As Byte = UsbCommandModule.pmbReadRegister(&H34)
                Dim readSecondByte As Byte = UsbCommandModule.pmbReadRegister(&H35)
                If bytearr(0) <> readSecondByte Then
                    bTestResult = False
                ElseIf bytearr(1) <> readFirstByte Then
                    bTestResult = False
                End If
            ' These trailing codes have no statements and only reach the file close below.
            Case 176 'MFR_CONFIG_ALL   
            Case 177 'MFR_PSID   
            Case 209 'MFR_MAX_TEMP_1   
            Case 210 'MFR_MAX_TEMP_2    
            Case 213 'MFR_DEVICE_DERATING   
            Case 214 'MFR_DEVICE_DEBUG   
            Case 216 'MFR_CONFIG     
            Case 225 'MFR_PROT_TEST_CTL   
            Case 226 'MFR_FUNC_TEST_CTL    
            Case 227 'MFR_PROT_TEST_MON   
            Case 229 'MFR_PROT_TEST_CTL_2   
            Case 230 'MFR_PROT_TEST_VALUE    
            Case 240 'MFR_LIB_REV   
            Case 243 'MFR_PAGE_STRING    
            Case 246 'MFR_ECC_DATA    
            Case 247 'MFR_ECC_SEED   
            Case 248 'MFR_RESET    
            Case 249 'MFR_SUPPLY_DATA   
            Case 250 'MFR_MANUFACTURER    
            Case 251 'SYSTEM_BUSY    
            Case 252 'MFR_START_ITRACE    
        End Select


        swResultFile.Close()
        Return Nothing
    End Function

    ''' <summary>
    ''' Encodes a voltage as a 16-bit VOUT_MODE value and returns it with the low byte at index 0,
    ''' the order getUnsignedValueAccordingToVOUT_MODE expects. For example, 1.0 V under mode 20 is
    ''' 1.0/2^-12 = 4096, which gives {0, 16}. Each call reads VOUT_MODE from the device, so the
    ''' encoding follows the mode set at call time.
    ''' </summary>
    Private Function voltage2DataByte(voltage As Double) As Byte()

        'Determine vout exponent.
        Dim expoVout As Integer = determineVoutExponent()

        'Convert voltage input to pmbus binary number (ZVout)
        Dim zVolt As String = Int2Bin(voltage / (2 ^ expoVout), 16)

        'Store ZVout in two bytes (could add a check to make sure less than 2^15
        Dim dataBytes(1) As Byte
        ' Bits 8 to 15 of the string are the low byte and go to index 0. Bits 0 to 7 are the high
        ' byte and go to index 1.
        dataBytes(0) = Bin2Int(zVolt.Substring(8, 8), False)
        dataBytes(1) = Bin2Int(zVolt.Substring(0, 8), False)

        Return dataBytes
    End Function

    ''' <summary>
    ''' Reads one byte of VOUT_MODE (&amp;H20) from the device and maps 20, 23 and 24 to exponents
    ''' −12, −9 and −8. Any other mode leaves expo at its default of 0, so callers then scale by 2^0
    ''' = 1.
    ''' </summary>
    Private Function determineVoutExponent() As Integer

        'Find Current Exponent
        'Determine Current Exponent
        Dim F_VOUT_MODE As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H20)
        ' Costs one bus read per call. Every encode or decode helper repeats it.
        Dim carray() As Byte = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, F_VOUT_MODE.Code, 1)
        Dim currentVoutMode As Integer = Bin2Int(carray(0), False)
        Dim expo As Integer
        If currentVoutMode = 20 Then
            expo = -12
        ElseIf currentVoutMode = 23 Then
            expo = -9
        ElseIf currentVoutMode = 24 Then
            expo = -8
        End If

        Return expo
    End Function

    ''' <summary>
    ''' Byte 1 forms the leading bits of the value. At least two bytes are required.
    ''' </summary>
    Private Function getUnsignedValueAccordingToVOUT_MODE(data() As Byte) As Double
        Dim expo As Integer = determineVoutExponent()

        Dim dataVoltageFloat As Single
        dataVoltageFloat = Bin2Int(Int2Bin(data(1), 8) & Int2Bin(data(0), 8), False) * 2 ^ expo

        Return dataVoltageFloat
    End Function
    ''' <summary>
    ''' Like the unsigned decode, but the top bit of the 16-bit word chooses the sign. A set bit
    ''' returns the negated magnitude obtained through TwosComplement, scaled by 2^exponent.
    ''' </summary>
    Private Function getSignedValueAccordingToVOUT_MODE(data() As Byte) As Double
        Dim expo As Integer = determineVoutExponent()

        Dim dataStr As String = Int2Bin(data(1), 8) & Int2Bin(data(0), 8)
        ' The one-character string "0" or "1" is converted implicitly to an Integer for the sign
        ' test below.
        Dim dataSign As Integer = dataStr.Substring(0, 1)
        Dim dataVoltageFloat As Single
        If dataSign = 1 Then
            'number is negative
            dataVoltageFloat = -Bin2Int(TwosComplement(dataStr), False) * 2 ^ expo
        Else
            dataVoltageFloat = Bin2Int(dataStr, False) * 2 ^ expo
        End If

        Return dataVoltageFloat
    End Function

#Region "SMB Alerts"

    ''' <summary>
    ''' Returns False every time without touching the bus.
    ''' </summary>
    Public Function GetSMBAlertState() As Boolean

        Return False

    End Function

#End Region

    Private Sub btnRunPMBusTest_Click(sender As Object, e As EventArgs)


    End Sub

#Region "User Interface Testcases"


    ''' <summary>
    ''' Manual check that writes a two-byte payload to command &amp;H61. It then writes two
    ''' different single bytes to OPERATION (&amp;H1, the same code as F_OPERATION), so the second
    ''' value is the one left in place.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim pBytes() As Byte = {&H78, 0}
        UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, &H61, pBytes)

        pBytes = {&H80}
        UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, &H1, pBytes)
        pBytes = {&H40}
        UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, &H1, pBytes)


    End Sub

    ''' <summary>
    ''' Writes each generated "STANDARD" payload for command &amp;H38 and reads it back. Unlike
    ''' ValidatePMBusData, this structure uses the selected loop index rather than page 0.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim cmd As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, &H38)
        Dim byteArrayList As List(Of Byte()) = PMBusDataGenerator.GenerateValidPMBusData(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmd, False, "STANDARD")

        For Each byteArray() As Byte In byteArrayList

            UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, &H38, byteArray)
            ' The read length comes from the command structure, and the comparison below needs at
            ' least two bytes in both arrays.
            Dim readByteArray() As Byte = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmd.Code, cmd.NumberOfBytes)


            ' Only a mismatch writes to TextBox1, and a later match does not clear the text. The
            ' message therefore stays once any payload fails to read back.
            If byteArray(0) = readByteArray(0) And byteArray(1) = readByteArray(1) Then Else TextBox1.Text = "no matcheronis"

        Next

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

    End Sub

#End Region

End Class
