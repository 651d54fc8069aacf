' Windows form that runs PMBus command checks against the selected device over USB and writes the
' results to a running text log. On load it fills the command list from the device's command
' table. The run buttons pass one command, or every command in table order, to RunValidDataTest.
' For each loop, that method asks PMBusDataGenerator for valid data and hands it to
' RockyR2SwitcherValidDataTest, which picks a check by command code: plain write and read-back,
' voltage readings compared against a tolerance window, or fault lists from
' PMBusDataGenerator.readDeviceFaults compared with expected names, some of them waiting on the
' operator through message boxes. The conversion routines turn bytes into volts and back using an
' exponent read from the device's command &H20 each time they run, so every conversion also costs
' a device read. Every PMBus call takes its device index from GlobalVariables.SelectedDeviceIndex.
Imports Ivi.Visa.Interop


Public Class SvpPMBus
    ''' <summary>
    ''' Value sent to command &amp;H20 through the all-call path in case &amp;H0 and expected back
    ''' from each loop's VOUT_MODE afterwards; determineVoutExponent maps this same value to an
    ''' exponent of -12.
    ''' </summary>
    Const CONST_VOUT_MODE_TEST As Byte = &H14S
    Const READ_ONLY As String = "R"
    Const WRITE_ONLY As String = "W"

    ''' <summary>
    ''' Each entry shows the code as at least two hex digits, a space and the name, so code &amp;H1
    ''' with name OPERATION gives "01 OPERATION". Items go in table order, which
    ''' btnRunPMBusTest_Click relies on when it indexes the table by SelectedIndex.
    ''' </summary>
    Private Sub SvpPMBus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The commands of the selected device's family, as its command table lists them.
        If GlobalVariables.SelectedDeviceIndex < GlobalVariables.Device.Count Then
            For Each command As GlobalVariables.stPMBusCommand In UtilityModule.PMBusCommandTable(GlobalVariables.SelectedDeviceIndex)
                cboPMBusCommands.Items.Add(Hex(command.Code).PadLeft(2, "0"c) & " " & command.Command)
            Next
        End If
        ' Selecting the first entry gives the run button a usable index; with no entries
        ' SelectedIndex stays -1.
        If cboPMBusCommands.Items.Count > 0 Then cboPMBusCommands.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Runs the chosen command on every loop; the combo's SelectedIndex is used directly as the
    ''' index into the device's command table.
    ''' </summary>
    Private Sub btnRunPMBusTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunPMBusTest.Click
        txtTestResults.Clear()
        Dim family As String = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
        RunValidDataTest(UtilityModule.PMBusCommandTable(GlobalVariables.SelectedDeviceIndex)(cboPMBusCommands.SelectedIndex))
    End Sub

    Private Sub btnTestAllTests_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestAllTests.Click
        ' The log is cleared once, then the results of every command are appended in table order.
        txtTestResults.Clear()
        For Each command As GlobalVariables.stPMBusCommand In UtilityModule.PMBusCommandTable(GlobalVariables.SelectedDeviceIndex)
            RunValidDataTest(command)
        Next
    End Sub

    ''' <summary>
    ''' The valid-data check of one command on each loop of the device, when Valid Data is ticked.
    ''' </summary>
    Private Sub RunValidDataTest(ByVal command As GlobalVariables.stPMBusCommand)
        ' When Valid Data is not ticked nothing runs, and the log stays as the caller cleared it.
        If Not chkValidData.Checked Then Exit Sub
        ' Loop indices run from 0 to NumberOfLoops - 1, with fresh generated data for each loop;
        ' every command goes to RockyR2SwitcherValidDataTest whatever the device family.
        For loopIndex As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            RockyR2SwitcherValidDataTest(loopIndex, command, PMBusDataGenerator.GenerateValidPMBusData(GlobalVariables.SelectedDeviceIndex, loopIndex, command, False, "STANDARD"))
        Next
    End Sub

    Private Sub AcadiaR1ValidDataTest(ByVal loopindex As Integer, ByVal command As GlobalVariables.stPMBusCommand, ByVal lstArrayByte As List(Of Byte()))
    End Sub


    ''' <summary>
    ''' Runs the check for one command on one loop, with the Select Case on the command code
    ''' choosing the steps. Cases &amp;H0 to &amp;H2 address loopIndex and log each write and read.
    ''' Later cases address GlobalVariables.SelectedLoopIndex, so calls for other loops repeat them
    ''' on that same loop, and they record outcomes in success and block_status rather than in the
    ''' log. Codes listed without a body, and codes not listed, log only the header.
    ''' </summary>
    Private Sub RockyR2SwitcherValidDataTest(ByVal loopIndex As Integer, ByVal command As GlobalVariables.stPMBusCommand, ByVal lstArrayByte As List(Of Byte()))
        Dim status As Integer
        Dim data, data_read As Byte()
        ' The cases that take one value use the last valid one (the value read last).
        Dim data_in As Byte() = lstArrayByte.LastOrDefault()
        ' Starts True and turns False only when an expected fault name is missing from a device
        ' fault read.
        Dim success As Boolean = True
        ' Half-width of the accepted window in volts: a 1 V target passes only for readings
        ' strictly between 0.95 and 1.05.
        Dim tolerance As Double = 0.05

        ' As New gives each of the two names its own empty list; the expected list grows within a
        ' case and starts empty again on each call.
        Dim lstExpectedFaults, lstAllExpectedFaults As New List(Of String)
        Dim lstActualFaults As List(Of String)
        Dim read_vout_struc, vout_cmd_struc, operation_struc As GlobalVariables.stPMBusCommand

        ' Entries for PMBus READ_VOUT (&H8B), VOUT_COMMAND (&H21) and OPERATION (&H01), looked up
        ' on loop 0; the cases below use only their Code fields.
        read_vout_struc = UtilityModule.Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H8B)
        vout_cmd_struc = UtilityModule.Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H21)
        operation_struc = UtilityModule.Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H1)


        ' Loops are numbered from 1 in the header, so loopIndex 0 shows as Loop 1.
        Log(vbNewLine & "==== " & command.Command & " Loop " & (loopIndex + 1).ToString() & " ==== ")

        Select Case command.Code
            ' Each entry is written to command &H0 of loopIndex and then checked; the byte value
            ' itself picks the branch and, in the read branch, the loop to read from.
            Case &H0
                Dim allCallAddress As Byte = &HFF
                Dim allCallTestData(0) As Byte

                For Each data In lstArrayByte
                    'inside this loop, this particular byte should be a 0 or 1. Anything else would be invalid
                    status = UsbCommandModule.pmbWriteFast(GlobalVariables.SelectedDeviceIndex, CByte(loopIndex), command.Code, data)
                    ' A nonzero status from pmbWriteFast is logged as a failed write, and the
                    ' steps below run either way.
                    If status <> 0 Then
                        Log("write failed : write data " & BitConverter.ToString(data) & " status = " & status.ToString())
                    Else
                        Log("write successful : write data" & BitConverter.ToString(data) & " status = " & status.ToString())
                    End If

                    ' After an &HFF entry, the test value goes to command &H20 at loop 0 instead
                    ' of a read-back.
                    If data(0) = allCallAddress Then
                        'Failure is expected
                        allCallTestData(0) = CONST_VOUT_MODE_TEST
                        status = UsbCommandModule.pmbWriteFast(GlobalVariables.SelectedDeviceIndex, 0, &H20, allCallTestData)
                    Else
                        'perform read test -- this is expected to pass
                        data_read = UsbCommandModule.pmbReadFast(GlobalVariables.SelectedDeviceIndex, CInt(data(0)), command.Code, 1)
                        ' SequenceEqual compares whole arrays, so the one-byte read can only match
                        ' a one-byte entry.
                        If Not data_read.SequenceEqual(data) Then
                            Log("read failed : read " & BitConverter.ToString(data_read) & " <> write " & BitConverter.ToString(data))
                        Else
                            Log("read successful : read " & BitConverter.ToString(data_read) & "= write" & BitConverter.ToString(data))
                        End If
                        ' VOUT_MODE is looked up by name for that loop. It holds
                        ' CONST_VOUT_MODE_TEST only if an earlier &HFF entry, or an earlier call,
                        ' stored it there, so the order of entries in lstArrayByte decides whether
                        ' this check can pass.
                        data_read = UsbCommandModule.pmbReadFast(GlobalVariables.SelectedDeviceIndex, CInt(data(0)), UtilityModule.Command2Code(GlobalVariables.SelectedDeviceIndex, data(0), "VOUT_MODE"), 1)
                        If data_read(0) <> CONST_VOUT_MODE_TEST Then
                            Log("     All call Address &HFF writing failed for loop " & CStr(data(0)) & ".")
                        End If
                    End If
                Next

            ' Write then one-byte read-back on loopIndex for every entry, with each outcome
            ' logged.
            Case &H1
                For Each data In lstArrayByte
                    status = UsbCommandModule.pmbWriteFast(GlobalVariables.SelectedDeviceIndex, CByte(loopIndex), command.Code, data)
                    If status <> 0 Then
                        Log("write failed : write data " & BitConverter.ToString(data) & " status = " & status.ToString())
                    Else
                        Log("write successful : write data" & BitConverter.ToString(data) & " status = " & status.ToString())
                    End If
                    data_read = UsbCommandModule.pmbReadFast(GlobalVariables.SelectedDeviceIndex, loopIndex, command.Code, 1)
                    If Not data_read.SequenceEqual(data) Then
                        Log("read failed : read " & BitConverter.ToString(data_read) & " <> write " & BitConverter.ToString(data))
                    Else
                        Log("read successful : read data" & BitConverter.ToString(data) & " status = " & status.ToString())
                    End If
                Next

            ' Same write and read-back steps as case &H1, under command &H2.
            Case &H2
                For Each data In lstArrayByte
                    status = UsbCommandModule.pmbWriteFast(GlobalVariables.SelectedDeviceIndex, CByte(loopIndex), command.Code, data)
                    If status <> 0 Then
                        Log("write failed : write data " & BitConverter.ToString(data) & " status = " & status.ToString())
                    Else
                        Log("write successful : write data " & BitConverter.ToString(data) & " status = " & status.ToString())
                    End If
                    data_read = UsbCommandModule.pmbReadFast(GlobalVariables.SelectedDeviceIndex, loopIndex, command.Code, 1)
                    If Not data_read.SequenceEqual(data) Then
                        Log("read failed : read " & BitConverter.ToString(data_read) & " <> write " & BitConverter.ToString(data))
                    Else
                        Log("read successful : read data " & BitConverter.ToString(data) & " status = " & status.ToString())
                    End If
                Next

            Case &H10
            Case &H1B

            Case &H20
                Dim exponent As Integer
                Dim one_volt_data As Byte()
                Dim vout_read As Byte()
                Dim vout_int As Double

                one_volt_data = New Byte() {}
                ' Only data_in(0), the last generated value, is used here. It picks the exponent
                ' and the raw word for 1 V: 2^12 = 4096 is &H1000, 2^9 = 512 is &H0200 and 2^8 =
                ' 256 is &H0100, listed here high byte first. Any other value leaves the array
                ' empty and the exponent 0.
                If data_in(0) = &H14 Then
                    exponent = -12
                    one_volt_data = New Byte() {&H10, &H0}
                ElseIf data_in(0) = &H17 Then
                    exponent = -9
                    one_volt_data = New Byte() {&H2, &H0}
                ElseIf data_in(0) = &H18 Then
                    exponent = -8
                    one_volt_data = New Byte() {&H1, &H0}
                End If

                ' The 1 V word goes to VOUT_COMMAND and READ_VOUT is read back; data_in itself is
                ' not written to the device in this case.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, one_volt_data)
                vout_read = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                ' vout_read(0) becomes the upper eight bits here. For example, {&H02, &H00} with
                ' exponent -9 gives 512 × 2^-9 = 1.0.
                vout_int = CDbl(UtilityModule.Bin2Int(UtilityModule.Int2Bin(vout_read(0), 8) & UtilityModule.Int2Bin(vout_read(1), 8), False) * (2 ^ exponent))

                If vout_int > 1 - tolerance And vout_int < 1 + tolerance Then
                Else
                End If

            Case &H21
                Dim value As Double
                Dim vout_read As Byte()
                Dim read_value As Single

                ' The expected volts come from data_in, scaled by an exponent read before the
                ' write; the read-back below is decoded with a second exponent read.
                value = getUnsignedValueAccordingToVOUT_MODE(data_in)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                vout_read = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                read_value = CSng(getUnsignedValueAccordingToVOUT_MODE(vout_read))

                ' Strict ±0.05 V window: a value of 1.2 accepts 1.16 but not 1.25.
                If read_value > value - tolerance And read_value < value + tolerance Then
                Else
                End If

            Case &H22
                ' Output is read before and after the trim write. The trim is decoded as signed
                ' and the readings as unsigned, and the trim is decoded before it is written.
                Dim vout_before As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                Dim before_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(vout_before))
                Dim trim_value As Single = CSng(getSignedValueAccordingToVOUT_MODE(data_in))
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                Dim vout_after As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                Dim after_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(vout_after))

                ' Passes when the output change differs from the trim by less than 0.1 V (twice
                ' tolerance); for example, before 1.00, after 1.04 and trim 0.05 differ by 0.01.
                If after_value - before_value - tolerance * 2 < trim_value And after_value - before_value + tolerance * 2 > trim_value Then
                Else
                End If

            Case &H24
                ' Writes the maximum, then sets the output 0.1 V under it, expecting no named
                ' faults, and 0.1 V over it, expecting three named faults. With max 1.5 V and
                ' exponent -9, 1.4 V becomes 716.8, rounded to 717 = &H02CD and sent as {&HCD,
                ' &H02}.
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                Dim max_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(data_in))
                Dim below_max As Single = CSng(max_value - 0.1)
                Dim above_max As Double = max_value + 0.1

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, voltage2DataByte(below_max))
                ' The scan below checks names only, so extra actual faults never fail it; at this
                ' point the expected list is still empty, so nothing is compared.
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    ' The first expected name missing from lstActualFaults sets success False and
                    ' ends the scan.
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, voltage2DataByte(above_max))
                ' Names are added only after the under-maximum check, so they apply to the
                ' over-maximum read alone.
                lstExpectedFaults.Add("None of the Above")
                lstExpectedFaults.Add("VOUT Fault or Warning")
                lstExpectedFaults.Add("VOUT_MAX Warning")
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

            Case &H25
                ' The expected output is data_in decoded before the write. After the fault check,
                ' OPERATION gets the byte named margin_high, and READ_VOUT must land within ±0.05
                ' V of the expected value.
                Dim expected_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(data_in))
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                Dim margin_high As Byte() = New Byte() {&HA8}
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), operation_struc.Code, margin_high)
                Dim vout_read As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                Dim read_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(vout_read))

                ' With an expected 1.10, readings of 1.04 and 1.16 fall outside the window, while
                ' 1.12 does not.
                If read_value < expected_value - tolerance Or read_value > expected_value + tolerance Then
                End If

            Case &H26
                ' Mirror of case &H25: the value goes to &H26, and the byte named margin_low goes
                ' to OPERATION.
                Dim expected_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(data_in))
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                Dim margin_low As Byte() = New Byte() {&H98}
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), operation_struc.Code, margin_low)
                Dim vout_read As Byte() = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, read_vout_struc.Code, 2)
                Dim read_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(vout_read))

                If read_value < expected_value - tolerance Or read_value > expected_value + tolerance Then
                End If

            Case &H27
            Case &H28
            Case &H33
            Case &H35
            Case &H36
            Case &H38
            Case &H39
            Case &H40
            Case &H41

            Case &H42
                ' The output is set 0.1 V below the limit before the limit is written, so the
                ' write happens with the output under it. The output then goes 0.1 V above, where
                ' VOUT_OV_WARNING and the two status names are expected.
                Dim limit_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(data_in))
                Dim below_limit As Single = CSng(limit_value - 0.1)
                Dim above_limit As Single = CSng(limit_value + 0.1)
                ' Both words are built before any write, each with its own exponent read, so both
                ' use the VOUT_MODE in force at this point.
                Dim below_data As Byte() = voltage2DataByte(below_limit)
                Dim above_data As Byte() = voltage2DataByte(above_limit)

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, below_data)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, above_data)
                lstExpectedFaults.Add("None of the Above")
                lstExpectedFaults.Add("VOUT Fault or Warning")
                lstExpectedFaults.Add("VOUT_OV_WARNING")
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

            Case &H43
                ' Reverse order of case &H42: the output starts above the limit, the limit is
                ' written, then the output drops below it and VOUT_UV_WARNING is expected.
                Dim limit_value As Single = CSng(getUnsignedValueAccordingToVOUT_MODE(data_in))
                Dim below_limit As Single = CSng(limit_value - 0.1)
                Dim above_limit As Single = CSng(limit_value + 0.1)
                Dim below_data As Byte() = voltage2DataByte(below_limit)
                Dim above_data As Byte() = voltage2DataByte(above_limit)

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, above_data)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), vout_cmd_struc.Code, below_data)
                lstExpectedFaults.Add("None of the Above")
                lstExpectedFaults.Add("VOUT Fault or Warning")
                lstExpectedFaults.Add("VOUT_UV_WARNING")
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

            Case &H44
            Case &H45
            Case &H46
            Case &H47

            Case &H4A
                ' The limit is decoded with LinearDataFormat2Value and the window is ±0.5 A, so a
                ' 10 A limit prompts for 9.5 A first, then 10.5 A.
                Dim limit_value As Single = LinearDataFormat2Value(data_in)
                Dim below_limit As Single = CSng(limit_value - 0.5)
                Dim above_limit As Single = CSng(limit_value + 0.5)

                ' MsgBox blocks until the operator clicks OK, so the limit write and the fault
                ' read follow the manual adjustment.
                MsgBox("Please adjust the load current to, or slightly below, " & CStr(below_limit) & "A", MsgBoxStyle.OkOnly)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                ' The limit is not written again; faults are read after the operator has raised
                ' the load past it.
                MsgBox("Please adjust the load current to, or slightly above, " & CStr(above_limit) & "A", MsgBoxStyle.OkOnly)
                lstExpectedFaults.Add("None of the Above")
                lstExpectedFaults.Add("IOUT/POUT Fault or Warning")
                lstExpectedFaults.Add("IOUT_OC_WARNING")
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

            Case &H4F
            Case &H50
            Case &H51
            Case &H55
            Case &H56

            Case &H58
                ' Input side with a ±0.1 V window: the operator sets the input above the limit,
                ' then below it, where VIN_UV_WARNING is expected. A 4.5 V limit prompts 4.6 V,
                ' then 4.4 V.
                Dim limit_value As Single = LinearDataFormat2Value(data_in)
                Dim below_limit As Single = CSng(limit_value - 0.1)
                Dim above_limit As Single = CSng(limit_value + 0.1)

                MsgBox("Please adjust the input voltage to, or slightly above, " & CStr(above_limit) & "V", MsgBoxStyle.OkOnly)
                UsbCommandModule.pmbWrite(GlobalVariables.SelectedDeviceIndex, CByte(GlobalVariables.SelectedLoopIndex), command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                MsgBox("Please adjust the input voltage to, or slightly below, " & CStr(below_limit) & "V", MsgBoxStyle.OkOnly)
                lstExpectedFaults.Add("None of the Above")
                lstExpectedFaults.Add("Input Fault or Warning")
                lstExpectedFaults.Add("VIN_UV_WARNING")
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

            Case &H5D
            Case &H5E
            Case &H5F
            Case &H60
            Case &H61
            Case &H62
            Case &H63
            Case &H64
            Case &H65
            Case &H78
            Case &H79
            Case &H7A
            Case &H7B
            Case &H7C
            Case &H7D
            Case &H7E
            Case &H80
            Case &H99

            Case &H9A
                Dim block_status As Boolean = True
                ' Block-writes data_in, checks faults, then reads a page and a command code from
                ' device registers 54 and 55 to compare with the bytes written.
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                'read those registers
                Dim page As Byte = CByte(UsbCommandModule.pmbReadRegister(54))
                Dim commandCode As Byte = CByte(UsbCommandModule.pmbReadRegister(55))

                'verify
                If data_in(0) <> commandCode Then
                    block_status = False
                ElseIf data_in(1) <> page Then
                    block_status = False
                End If

            Case &H9B
                Dim block_status As Boolean = True
                ' Same steps as case &H9A, reading registers 56 and 57.
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                'read those registers
                Dim page As Byte = CByte(UsbCommandModule.pmbReadRegister(56))
                Dim commandCode As Byte = CByte(UsbCommandModule.pmbReadRegister(57))

                'verify
                If data_in(0) <> commandCode Then
                    block_status = False
                ElseIf data_in(1) <> page Then
                    block_status = False
                End If

            Case &H9D
                Dim block_status As Boolean = True
                ' Same steps as case &H9A, reading registers 52 and 53.
                UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, command.Code, data_in)
                lstActualFaults = PMBusDataGenerator.readDeviceFaults()

                'verify that the last write did not cause an error
                For Each strExpectedFault As String In lstExpectedFaults
                    Dim isFound As Boolean = False
                    For Each strActualFault As String In lstActualFaults
                        If strExpectedFault = strActualFault Then
                            isFound = True
                            Exit For
                        End If
                    Next

                    If Not isFound Then
                        success = False
                        Exit For
                    End If
                Next

                'read those registers
                Dim page As Byte = CByte(UsbCommandModule.pmbReadRegister(52))
                Dim commandCode As Byte = CByte(UsbCommandModule.pmbReadRegister(53))

                'verify
                If data_in(0) <> commandCode Then
                    block_status = False
                ElseIf data_in(1) <> page Then
                    block_status = False
                End If

            Case &HB0
            Case &HB1
            Case &HD1
            Case &HD2
            Case &HD5
            Case &HD6
            Case &HD8
            Case &HE1
            Case &HE2
            Case &HE3
            Case &HE5
            Case &HE6
            Case &HF0
            Case &HF3
            Case &HF6
            Case &HF7
            Case &HF8
            Case &HF9
            Case &HFA
            Case &HFB
            Case &HFC
        End Select
    End Sub

    ''' <summary>
    ''' Appends one line to the results box; messages build up until txtTestResults is cleared.
    ''' </summary>
    Private Sub Log(ByVal TextToLog As String)
        txtTestResults.AppendText(TextToLog & System.Environment.NewLine)
    End Sub

    Private Sub ClearLog()
        txtTestResults.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the VISA resource GPIB0::4 with no lock and a 2000 ms open timeout. Both catch
    ''' branches show the same text, so a DataException looks the same as any other failure.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim GPIBDevice As FormattedIO488
            Dim GPIBAddress As ResourceManager
            GPIBAddress = New ResourceManager
            GPIBDevice = New FormattedIO488
            GPIBDevice.IO = GPIBAddress.Open("GPIB0::4", AccessMode.NO_LOCK, 2000)
        Catch ex As DataException
            MessageBox.Show("XantrexInit()" & vbCrLf & ex.Message)
        Catch ex As Exception
            MessageBox.Show("XantrexInit()" & vbCrLf & ex.Message)
        End Try
    End Sub

#Region "Conversion Routines"
    ''' <summary>
    ''' Scales volts by 2^-exponent and rounds with CInt, low byte first. With exponent -12, 1.25 V
    ''' gives 5120 = &amp;H1400, returned as {&amp;H00, &amp;H14}.
    ''' </summary>
    Private Function voltage2DataByte(ByVal voltage As Double) As Byte()
        Dim voutExp As Integer = determineVoutExponent()
        Dim strBinVoltage As String = Int2Bin(CInt(voltage / (2 ^ voutExp)), 16)
        Dim data(1) As Byte
        ' Substring(8, 8) is the low half and Substring(0, 8) the high half of the 16-character
        ' string.
        data(0) = CByte(Bin2Int(strBinVoltage.Substring(8, 8), False))
        data(1) = CByte(Bin2Int(strBinVoltage.Substring(0, 8), False))

        Return data
    End Function


    ''' <summary>
    ''' Reads one byte of command &amp;H20 from the selected loop and maps &amp;H14, &amp;H17 and
    ''' &amp;H18 to -12, -9 and -8. Any other byte returns 0, the default of new_value, so values
    ''' are then used unscaled.
    ''' </summary>
    Private Function determineVoutExponent() As Integer
        Dim data_struc As GlobalVariables.stPMBusCommand = Command2Structure(GlobalVariables.SelectedDeviceIndex, 0, &H20S)
        Dim result() As Byte = UsbCommandModule.pmbRead(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, data_struc.Code, 1)
        Dim value As Integer = result(0)
        Dim new_value As Integer
        If (value = &H14) Then
            new_value = -12
        ElseIf (value = &H17) Then
            new_value = -9
        ElseIf (value = &H18) Then
            new_value = -8
        End If
        Return new_value
    End Function


    ''' <summary>
    ''' Scales the 16-bit unsigned word by 2^exponent, so {&amp;H00, &amp;H02} with exponent -9 is
    ''' 512 × 2^-9 = 1.0; each call reads VOUT_MODE from the device again.
    ''' </summary>
    Private Function getUnsignedValueAccordingToVOUT_MODE(ByVal data() As Byte) As Double
        Dim VOUT_MODE As Integer = determineVoutExponent()
        ' data(1) bits come first in the combined string, so data(1) is the more significant part.
        ' CSng narrows the result to Single precision before it is returned as Double.
        Dim value As Single = CSng(Bin2Int(Int2Bin(data(1), 8) & Int2Bin(data(0), 8), False) * (2 ^ VOUT_MODE))

        Return value
    End Function


    ''' <summary>
    ''' Uses the same byte order as the unsigned version, but a set leading bit marks a negative
    ''' value, whose magnitude comes from TwosComplement of the string before scaling.
    ''' </summary>
    Private Function getSignedValueAccordingToVOUT_MODE(ByVal data() As Byte) As Double
        Dim VOUT_MODE As Integer = determineVoutExponent()
        Dim s As String = Int2Bin(data(1), 8) & Int2Bin(data(0), 8)
        ' CInt of the first character gives the sign: 1 takes the negative path, and anything else
        ' takes the direct one.
        Dim sign As Integer = CInt(s.Substring(0, 1))
        Dim value As Single

        If (sign = 1) Then
            value = CSng(-Bin2Int(TwosComplement(s), False) * (2 ^ VOUT_MODE))
        Else
            value = CSng(Bin2Int(s, False) * (2 ^ VOUT_MODE))
        End If

        Return value
    End Function

#End Region

    ''' <summary>
    ''' Reports False in every case.
    ''' </summary>
    Public Function GetSMBAlertState() As Boolean
        Return False
    End Function

End Class
