Imports System.Threading
Imports BelbeTia.GlobalVariables

Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

    Private Sub btnOPERATION_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOPERATION_Test.Click

        ' Opening the path this way replaces any earlier results file; if OPERATION_Test writes no
        ' rows, only the header remains.
        Dim oWrite As New System.IO.StreamWriter(My.Computer.FileSystem.SpecialDirectories.Desktop & "\OPERATION_Results.csv")
        Try
        oWrite.WriteLine("OPERATIONValue, LoopNumber, TargetVoltage, ActualVoltage, Pass/Fail, Reason")
        Dim OperationValue As Byte

        'off and on test cases
        For OperationValue = &H0 To &H80
            OPERATION_Test(OperationValue, oWrite)
        Next

        'margin low test cases
        For OperationValue = &H94 To &H9B
            OPERATION_Test(OperationValue, oWrite)
        Next

        'margin high test cases
        For OperationValue = &HA4 To &HAB
            OPERATION_Test(OperationValue, oWrite)
        Next

        Finally
            oWrite.Close()
        End Try

        MsgBox("Finished Testing")

    End Sub

    Private Sub OPERATION_Test(ByVal OperationValue As Byte, ByRef oWrite As System.IO.StreamWriter)
        'This routine will set the input command byte for Operation on a single loop
        'and evaluate if the output voltage matches the indicated margin
        If Device.Count = 1 Then
            ' Nothing is tested or logged unless exactly one device of this family is connected.
            If Device(SelectedDeviceIndex).Family = "Evsanor" Then 'only works if a single device is connected

                'For each loop on the device (starting at the first)
                For intLoopNumber = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1

                    'get the command structures for the given loop
                    Dim stVOUT_MODE = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H20)
                    Dim stVOUT_COMMAND = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H21)
                    Dim stVOUT_MARGIN_LOW = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H26)
                    Dim stVOUT_MARGIN_HIGH = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H25)
                    Dim stOPERATION = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H1)
                    Dim stON_OFF_CONFIG = Command2Structure(SelectedDeviceIndex, intLoopNumber, &H2)

                    ' Written once per loop before any OPERATION write, so every OPERATION value
                    ' below is tested with this config in place.
                    pmbWrite(SelectedDeviceIndex, intLoopNumber, stON_OFF_CONFIG.Code, {&H18})

                    'Get current VOUT_MODE as N (doesn't change)
                    Dim bytN = pmbRead(SelectedDeviceIndex, intLoopNumber, stVOUT_MODE.Code, stVOUT_MODE.NumberOfBytes)
                    ' The low five bits of VOUT_MODE hold the linear exponent N used to encode
                    ' every voltage written and read for this loop.
                    Dim N_VOUT_MODE As Integer = Bin2Int(Int2Bin(bytN(0), 8).Substring(3), True)

                    'Set the VOUT_COMMAND value to 1 (whatever as long as we meet the accuracy requirements)
                    Dim _bytVOUT_COMMAND(1) As Byte
                    Dim fltVoutCommand As Single = 1
                    ' Mantissa = volts / 2^N, rounded to Integer; for example, N = -9 gives 1 /
                    ' 2^-9 = 512 (0x0200).
                    Dim fltTrueBin1 As Integer = fltVoutCommand / (2L ^ N_VOUT_MODE)
                    Dim strFltBin1 As String = Int2Bin(fltTrueBin1, 16)
                    ' Substring(8) is the low byte and goes first, because PMBus words are sent
                    ' low byte first; for 512 this sends 0x00 then 0x02.
                    _bytVOUT_COMMAND(0) = Bin2Int(strFltBin1.Substring(8), False)
                    _bytVOUT_COMMAND(1) = Bin2Int(strFltBin1.Substring(0, 8), False)
                    pmbWrite(SelectedDeviceIndex, intLoopNumber, stVOUT_COMMAND.Code, _bytVOUT_COMMAND)

                    'Set the VOUT_MARGIN_LOW value
                    Dim _bytVOUT_MARGIN_LOW(1) As Byte
                    Dim fltActualMarginLow As Single = 0.9
                    ' With N = -9, 0.9 V gives 460.8, rounded to 461, so the programmed margin is
                    ' only as exact as one step of 2^N.
                    Dim fltTrueBin2 As Integer = fltActualMarginLow / (2L ^ N_VOUT_MODE)
                    Dim strFltBin2 As String = Int2Bin(fltTrueBin2, 16)
                    _bytVOUT_MARGIN_LOW(0) = Bin2Int(strFltBin2.Substring(8), False)
                    _bytVOUT_MARGIN_LOW(1) = Bin2Int(strFltBin2.Substring(0, 8), False)
                    pmbWrite(SelectedDeviceIndex, intLoopNumber, stVOUT_MARGIN_LOW.Code, _bytVOUT_MARGIN_LOW)

                    'Set the VOUT_MARGIN_HIGH value
                    Dim _bytVOUT_MARGIN_HIGH(1) As Byte
                    Dim fltActualMarginHigh As Single = 1.1
                    Dim fltTrueBin3 As Integer = fltActualMarginHigh / (2L ^ N_VOUT_MODE)
                    Dim strFltBin3 As String = Int2Bin(fltTrueBin3, 16)
                    _bytVOUT_MARGIN_HIGH(0) = Bin2Int(strFltBin3.Substring(8), False)
                    _bytVOUT_MARGIN_HIGH(1) = Bin2Int(strFltBin3.Substring(0, 8), False)
                    pmbWrite(SelectedDeviceIndex, intLoopNumber, stVOUT_MARGIN_HIGH.Code, _bytVOUT_MARGIN_HIGH)

                    'compare the input OPERATION value to it's byte structure (used twice)
                    Dim strOperation As String = Int2Bin(OperationValue, 8)

                    'Now that we have the OUTPUT limits for the loop, write the value for OPERATION
                    Dim initialOpCommand As Byte = 0  'Set to initial value for known faulting case
                    Dim intSelectedTargetVoltage As Single = 999
                    Dim intMaxAccuracyPercent As Single = 0

                    ' initialOpCommand sets the state the loop must reach first, and
                    ' intSelectedTargetVoltage is the voltage expected there;
                    ' intMaxAccuracyPercent is the voltage expected once OperationValue is
                    ' written.
                    If strOperation.Substring(0, 2) = "00" Then
                        initialOpCommand = &H80
                        intSelectedTargetVoltage = fltVoutCommand
                        ' A final target of 0.01 with the ±0.01 window accepts 0.00 to 0.02 V, so
                        ' these values must leave the output off.
                        intMaxAccuracyPercent = 0.01
                    ElseIf strOperation.Substring(0, 2) = "01" Then
                        initialOpCommand = &H80
                        intSelectedTargetVoltage = fltVoutCommand
                        intMaxAccuracyPercent = 0.01
                    ElseIf strOperation.Substring(0, 4) = "1000" Then
                        ' 0x80 starts from off at 0 V and must end at the VOUT_COMMAND voltage.
                        initialOpCommand = &H0
                        intSelectedTargetVoltage = 0
                        intMaxAccuracyPercent = fltVoutCommand

                    ElseIf strOperation.Substring(0, 6) = "100101" Then
                        ' Margin cases start from off at 0 V and must end at the programmed margin
                        ' voltage.
                        initialOpCommand = 0
                        intSelectedTargetVoltage = 0
                        intMaxAccuracyPercent = fltActualMarginLow

                    ElseIf strOperation.Substring(0, 6) = "100110" Then
                        initialOpCommand = 0
                        intSelectedTargetVoltage = 0
                        intMaxAccuracyPercent = fltActualMarginLow

                    ElseIf strOperation.Substring(0, 6) = "101001" Then
                        initialOpCommand = 0
                        intSelectedTargetVoltage = 0
                        intMaxAccuracyPercent = fltActualMarginHigh

                    ElseIf strOperation.Substring(0, 6) = "101010" Then
                        initialOpCommand = 0
                        intSelectedTargetVoltage = 0
                        intMaxAccuracyPercent = fltActualMarginHigh

                    Else 'Descriptor doesn't match any pattern that we support
                        oWrite.WriteLine("0x" & Hex(OperationValue).PadLeft(2, "0") & ",,,,Fail,Unknown OPERATION value. Test was not executed.")
                        ' Skips only this loop; the row has empty loop and voltage columns.
                        Continue For

                    End If

                    ' Puts the loop in a known starting state before the value under test is
                    ' applied.
                    pmbWrite(SelectedDeviceIndex, intLoopNumber, &H1, {initialOpCommand}) 'OPERATION

                    'Verify value is written
                    Dim byteReadOperation = pmbRead(SelectedDeviceIndex, intLoopNumber, &H1, stOPERATION.NumberOfBytes) 'OPERATION
                    Dim strReadOPERATION As String = ""
                    For x = 0 To stOPERATION.NumberOfBytes - 1
                        ' Each byte is prepended, so the string reads most significant byte first.
                        strReadOPERATION = Hex(byteReadOperation(x)).PadLeft(2, "0") & strReadOPERATION
                    Next

                    'Verify Output value

                    Thread.Sleep(5) 'give time to adjust
                    Dim byte_VOUT_READ() As Byte = pmbRead(SelectedDeviceIndex, intLoopNumber, &H8B, 2) 'READ_VOUT; we are using byte data for now. Later we will need to use data structure to read 2 bytes
                    Dim fltVoutRead As Single = LinearDataFormat2Vout(byte_VOUT_READ, N_VOUT_MODE, False)

                    'validate VOUT value
                    If fltVoutRead <= intSelectedTargetVoltage + 0.01F And fltVoutRead >= intSelectedTargetVoltage - 0.01F Then

                        'validate OPERATION value
                        If Hex2Int(strReadOPERATION) = initialOpCommand Then 'successfully changed the status

                            ' Only reached when the starting state was confirmed by both voltage
                            ' and OPERATION readback.
                            pmbWrite(SelectedDeviceIndex, intLoopNumber, stOPERATION.Code, {OperationValue})

                            'Verify value is written
                            Thread.Sleep(5) 'give time to adjust
                            byte_VOUT_READ = pmbRead(SelectedDeviceIndex, intLoopNumber, &H8B, 2) 'READ_VOUT; we are using byte data for now. Later we will need to use data structure to read 2 bytes
                            fltVoutRead = LinearDataFormat2Vout(byte_VOUT_READ, N_VOUT_MODE, False)

                            'validate VOUT value
                            If fltVoutRead <= intMaxAccuracyPercent + 0.01F And fltVoutRead >= intMaxAccuracyPercent - 0.01F Then 'successfully changed the status
                                oWrite.WriteLine("0x" & Hex(OperationValue).PadLeft(2, "0") & "," & CStr(intLoopNumber) & "," & CStr(intMaxAccuracyPercent) & "," & CStr(fltVoutRead) & ",Pass")

                            Else 'failed to change the output voltage due to the margin settings
                                oWrite.WriteLine("0x" & Hex(OperationValue).PadLeft(2, "0") & "," & CStr(intLoopNumber) & "," & CStr(intMaxAccuracyPercent) & "," & CStr(fltVoutRead) & ",Fail,Target output voltage is outside acceptable bounds. Expected: " & CStr(intMaxAccuracyPercent) & " V ; Actual: " & CStr(fltVoutRead) & " V.")

                            End If

                        Else 'Unable to write the value
                            oWrite.WriteLine("0x" & Hex(OperationValue).PadLeft(2, "0") & "," & CStr(intLoopNumber) & "," & CStr(intMaxAccuracyPercent) & "," & CStr(fltVoutRead) & ",Fail,OPERATION was not successfully written. Expected: 0x" & Hex(initialOpCommand).PadLeft(2, "0") & " ; Actual: 0x" & strReadOPERATION & ".")
                        End If

                    Else 'VOUT value was not initially valid
                        oWrite.WriteLine("0x" & Hex(OperationValue).PadLeft(2, "0") & "," & CStr(intLoopNumber) & "," & CStr(intMaxAccuracyPercent) & "," & CStr(fltVoutRead) & ",Fail,Initial output voltage is outside acceptable bounds. Expected: " & CStr(intSelectedTargetVoltage) & " V ; Actual: " & CStr(fltVoutRead) & " V.")
                    End If


                Next

            End If
        End If

    End Sub

    Private Sub btnTestAllPMBusCmds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MsgBox("This test has not yet been completed")
    End Sub
End Class
