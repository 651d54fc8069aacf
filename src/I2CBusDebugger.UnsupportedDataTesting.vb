' Runs a negative test of one attached device over the bus: for every loop and for the writable
' commands in the device's command table, it writes a value that GenerateInvalidPMBusData lists as
' invalid and logs how the device responds. The click handler first checks that exactly one device
' is present and that its family is "Evsanor". It then opens a CSV file on the desktop and writes
' one row per tested command. Each test reads the original value and writes the chosen value with
' pmbWrite or pmbWriteBlock. It then checks the form's NackPosition value and reads the registers
' at 0x79 and 0x7E to decide Pass or Fail.
Imports System.IO

Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only with exactly one device of family "Evsanor". For each loop and each writable
    ''' command, it writes one randomly chosen invalid value, reads back the data and both status
    ''' registers, and appends one CSV row.
    ''' </summary>
    Private Sub btnUnsupportedData_Test_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnsupportedData_Test.Click

        ' Zero devices or more than one both end here with the message at the bottom, and no file
        ' is created.
        If (Device.Count = 1) Then
            ' SelectedDeviceIndex picks the device from the collection, so it must point at that
            ' single entry.
            If (Device(SelectedDeviceIndex).Family = "Evsanor") Then

                ' One time-seeded Random serves every random pick in the run, so repeated runs
                ' normally choose different invalid values.
                Dim rn As New Random()
                Dim strExpectedStatusWordValue As String = "43"
                ' The expected status values are hex strings compared as text. The 0x79 value is
                ' two bytes, so it is four characters; the 0x7E value is one byte, so it is two
                ' characters.
                Dim strExpectedCMLValue As String = "0843"
                Dim strExpectedMFRStatusValue As String = "40"

                ' This StreamWriter constructor overwrites any existing file of that name. It runs
                ' before the Try, so a failure to open the file throws without reaching the
                ' Finally.
                Dim resultsFileStream As New StreamWriter(My.Computer.FileSystem.SpecialDirectories.Desktop + "\Unsupported_Data_Results.csv")
                Try
                ' The header has nine columns, and every row below fills exactly nine fields,
                ' empty ones included.
                resultsFileStream.WriteLine("CommandCode, LoopNumber, OriginalData, WriteData, NewData, NACKPosition, STATUS_WORD_Value, STATUS_CML_Value, Pass/Fail")

                ' LoopNumber is passed to every read and write. With NumberOfLoops of zero, the
                ' file holds only the header.
                For LoopNumber = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1

                    ' psCommands is set only for "Evsanor". The family check above is what keeps
                    ' it from being Nothing here.
                    Dim psCommands() As stPMBusCommand
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "Evsanor"
                            psCommands = EvsanorPMBusCommandSwitcher
                    End Select

                    For Each Command As stPMBusCommand In psCommands
                        ' Commands 0x12, 0x15 and 0x16 are not tested, but they still get the 0x03
                        ' write at the end of the loop body.
                        If Command.Code = &H12 Or Command.Code = &H15 Or Command.Code = &H16 Then
                        Else
                            ' Only "W", "RW" and "B" do any testing. Any other type, including
                            ' "P", goes straight to the trailing 0x03 write.
                            Select Case Command.Type
                                Case "W", "RW"

                                    Dim OriginalData() As Byte
                                    Dim WriteData() As Byte
                                    Dim NewData() As Byte

                                    If (Command.NumberOfBytes > 0) Then
                                        ' The value is read before the write so the read-back can
                                        ' be compared against it later.
                                        OriginalData = pmbRead(SelectedDeviceIndex, LoopNumber, Command.Code, Command.NumberOfBytes)
                                        Dim ListOfInvalidData As List(Of Byte()) = GenerateInvalidPMBusData(SelectedDeviceIndex, LoopNumber, Command, False, "STANDARD")
                                        ' The empty-list check matters because rn.Next(0, 0)
                                        ' returns 0, and indexing an empty list at 0 would throw.
                                        If (ListOfInvalidData.Count = 0) Then
                                            ' The row is written as: code, loop, "No Invalid
                                            ' Data", then six empty fields ending in Pass, giving
                                            ' nine fields. Hex gives no padding here, so code 0x05
                                            ' appears as "5".
                                            resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",No Invalid Data,,,,,,Pass")
                                            ' Continue For moves to the next command and skips the
                                            ' trailing 0x03 write for this one.
                                            Continue For
                                        End If
                                        ' rn.Next(0, Count) returns 0 through Count-1, so every
                                        ' listed invalid value can be chosen.
                                        WriteData = ListOfInvalidData(rn.Next(0, ListOfInvalidData.Count))
                                    ElseIf (Command.Code = &H3) Then
                                        resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",No Invalid Data,,,,,,Pass")
                                        Continue For
                                    End If

                                    pmbWrite(SelectedDeviceIndex, LoopNumber, Command.Code, WriteData)

                                    ' A nonzero NackPosition after the write leads to the full
                                    ' Pass/Fail check.
                                    If (NackPosition <> 0) Then
                                        If (Command.NumberOfBytes > 0) Then
                                            NewData = pmbRead(SelectedDeviceIndex, LoopNumber, Command.Code, Command.NumberOfBytes)
                                        End If
                                        ' The 0x79 register is read as two bytes and the 0x7E
                                        ' register as one byte. Each byte is turned into a string
                                        ' with Int2Bin followed by Bin2Hex.
                                        Dim ab_STATUS_CML() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H79, 2)
                                        ' The byte at index 1 is placed before the byte at index
                                        ' 0, so the string reads most significant byte first.
                                        Dim strSTATUS_CMLValue As String = Bin2Hex(Int2Bin(ab_STATUS_CML(1), 8)) + Bin2Hex(Int2Bin(ab_STATUS_CML(0), 8))
                                        Dim ab_STATUS_WORD() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H7E, 1)
                                        Dim strSTATUS_WORDValue As String = Bin2Hex(Int2Bin(ab_STATUS_WORD(0), 8))
                                        Dim strOriginalData As String = ""
                                        Dim strWriteData As String = ""
                                        Dim strNewData As String = ""
                                        ' Each byte is prepended, so the last array element comes
                                        ' first. For example, {&H3C, &H01} becomes "013C", with
                                        ' PadLeft turning 1 into "01".
                                        For ByteArrayLocation = 0 To Command.NumberOfBytes - 1
                                            strOriginalData = Hex(OriginalData(ByteArrayLocation)).PadLeft(2, "0") + strOriginalData
                                            strWriteData = Hex(WriteData(ByteArrayLocation)).PadLeft(2, "0") + strWriteData
                                            strNewData = Hex(NewData(ByteArrayLocation)).PadLeft(2, "0") + strNewData
                                        Next
                                        ' All three conditions must hold for Pass: the read-back
                                        ' equals the original, the 0x79 string equals "0843", and
                                        ' the 0x7E string equals "40". With VB's And, all three
                                        ' comparisons are evaluated.
                                        If ((strNewData = strOriginalData) And (strSTATUS_CMLValue = strExpectedCMLValue) And (strSTATUS_WORDValue = strExpectedMFRStatusValue)) Then
                                            resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Pass")
                                        Else
                                            resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Fail")
                                        End If
                                    Else
                                        ' This branch, where NackPosition is zero, gathers the
                                        ' same data as the nonzero branch.
                                        If (Command.NumberOfBytes > 0) Then
                                            NewData = pmbRead(SelectedDeviceIndex, LoopNumber, Command.Code, Command.NumberOfBytes)
                                        End If
                                        Dim ab_STATUS_CML() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H79, 2)
                                        Dim strSTATUS_CMLValue As String = Bin2Hex(Int2Bin(ab_STATUS_CML(1), 8)) + Bin2Hex(Int2Bin(ab_STATUS_CML(0), 8))
                                        Dim ab_STATUS_WORD() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H7E, 1)
                                        Dim strSTATUS_WORDValue As String = Bin2Hex(Int2Bin(ab_STATUS_WORD(0), 8))
                                        Dim strOriginalData As String = ""
                                        Dim strWriteData As String = ""
                                        Dim strNewData As String = ""
                                        For ByteArrayLocation = 0 To Command.NumberOfBytes - 1
                                            strOriginalData = Hex(OriginalData(ByteArrayLocation)).PadLeft(2, "0") + strOriginalData
                                            strWriteData = Hex(WriteData(ByteArrayLocation)).PadLeft(2, "0") + strWriteData
                                            strNewData = Hex(NewData(ByteArrayLocation)).PadLeft(2, "0") + strNewData
                                        Next
                                        ' When NackPosition is zero, the row is always marked
                                        ' Fail, whatever the read-back and status values are.
                                        resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Fail")
                                    End If
                                    ' Exit Select jumps to the trailing 0x03 write.
                                    Exit Select 'End of Set WORD functionality
                                Case "B"
                                    If (Command.Code = &H5) Then 'This is the MFR_ADDRESS command, writing here changes the LOOP NUMBER and requires different reading methods
                                        Dim OriginalData() As Byte
                                        Dim OriginalMFR_ADDRESSData() As Byte
                                        Dim ValidMFR_ADDRESSCommand As stPMBusCommand
                                        Dim ListOfInvalidData As List(Of Byte())
                                        Do
                                            ' A random command is picked from the whole table, and
                                            ' the loop repeats until one yields at least one
                                            ' invalid value. The loop therefore ends only if some
                                            ' command in psCommands can produce invalid data.
                                            ValidMFR_ADDRESSCommand = psCommands(rn.Next(0, psCommands.Length))
                                            ListOfInvalidData = GenerateInvalidPMBusData(SelectedDeviceIndex, LoopNumber, ValidMFR_ADDRESSCommand, False, "STANDARD")
                                        Loop Until (ListOfInvalidData.Count > 0)
                                        OriginalData = pmbRead(SelectedDeviceIndex, LoopNumber, ValidMFR_ADDRESSCommand.Code, ValidMFR_ADDRESSCommand.NumberOfBytes)
                                        ' A new invalid-data list is generated for the chosen
                                        ' command, and one entry from it is picked at random.
                                        Dim ListOfInvalidMFR_ADDRESSData As List(Of Byte()) = GenerateInvalidPMBusData(SelectedDeviceIndex, LoopNumber, ValidMFR_ADDRESSCommand, False, "STANDARD")
                                        OriginalMFR_ADDRESSData = ListOfInvalidMFR_ADDRESSData(rn.Next(0, ListOfInvalidMFR_ADDRESSData.Count))

                                        ' The block payload starts with the loop number and the
                                        ' chosen command's code, followed by the invalid bytes
                                        ' added one at a time through Add. CByte throws an
                                        ' OverflowException if LoopNumber is above 255.
                                        Dim WriteData As Byte() = {CByte(LoopNumber), ValidMFR_ADDRESSCommand.Code}
                                        For Each b As Byte In OriginalMFR_ADDRESSData
                                            Add(WriteData, b)
                                        Next

                                        ' The payload goes out as one block write under
                                        ' cmdPAGE_PLUS_WRITE, not as a write to command 0x05
                                        ' itself.
                                        pmbWriteBlock(SelectedDeviceIndex, LoopNumber, cmdPAGE_PLUS_WRITE, WriteData)

                                        ' The read-back uses the chosen command's code and length,
                                        ' so the comparison is against that command's original
                                        ' value.
                                        If (NackPosition <> 0) Then
                                            Dim NewData() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, ValidMFR_ADDRESSCommand.Code, ValidMFR_ADDRESSCommand.NumberOfBytes)
                                            Dim ab_STATUS_CML() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H79, 2)
                                            Dim strSTATUS_CMLValue As String = Bin2Hex(Int2Bin(ab_STATUS_CML(1), 8)) + Bin2Hex(Int2Bin(ab_STATUS_CML(0), 8))
                                            Dim ab_STATUS_WORD() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H7E, 1)
                                            Dim strSTATUS_WORDValue As String = Bin2Hex(Int2Bin(ab_STATUS_WORD(0), 8))
                                            Dim strOriginalData As String = ""
                                            Dim strWriteData As String = ""
                                            Dim strNewData As String = ""
                                            ' The hex strings use the chosen command's byte count.
                                            ' The WriteData column shows only the invalid bytes,
                                            ' without the loop and code prefix.
                                            For ByteArrayLocation = 0 To ValidMFR_ADDRESSCommand.NumberOfBytes - 1
                                                strOriginalData = Hex(OriginalData(ByteArrayLocation)).PadLeft(2, "0") + strOriginalData
                                                strWriteData = Hex(OriginalMFR_ADDRESSData(ByteArrayLocation)).PadLeft(2, "0") + strWriteData
                                                strNewData = Hex(NewData(ByteArrayLocation)).PadLeft(2, "0") + strNewData
                                            Next
                                            If ((strNewData = strOriginalData) And (strSTATUS_CMLValue = strExpectedCMLValue) And (strSTATUS_WORDValue = strExpectedMFRStatusValue)) Then
                                                resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Pass")
                                            Else
                                                resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Fail")
                                            End If
                                        Else
                                            ' In this branch the read-back is a block read of
                                            ' command 0x05 itself, using its own byte count.
                                            Dim NewData() As Byte
                                            If (Command.NumberOfBytes > 0) Then
                                                NewData = pmbReadBlock(SelectedDeviceIndex, LoopNumber, Command.Code, Command.NumberOfBytes)
                                            End If
                                            Dim ab_STATUS_CML() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H79, 2)
                                            Dim strSTATUS_CMLValue As String = Bin2Hex(Int2Bin(ab_STATUS_CML(1), 8)) + Bin2Hex(Int2Bin(ab_STATUS_CML(0), 8))
                                            Dim ab_STATUS_WORD() As Byte = pmbRead(SelectedDeviceIndex, LoopNumber, &H7E, 1)
                                            Dim strSTATUS_WORDValue As String = Bin2Hex(Int2Bin(ab_STATUS_WORD(0), 8))
                                            Dim strOriginalData As String = ""
                                            Dim strWriteData As String = ""
                                            Dim strNewData As String = ""
                                            For ByteArrayLocation = 0 To Command.NumberOfBytes - 1
                                                strOriginalData = Hex(OriginalData(ByteArrayLocation)).PadLeft(2, "0") + strOriginalData
                                                strWriteData = Hex(OriginalMFR_ADDRESSData(ByteArrayLocation)).PadLeft(2, "0") + strWriteData
                                                strNewData = Hex(NewData(ByteArrayLocation)).PadLeft(2, "0") + strNewData
                                            Next
                                            ' As in the word case, a zero NackPosition is always
                                            ' logged as Fail.
                                            resultsFileStream.WriteLine(Hex(Command.Code) + "," + CStr(LoopNumber) + ",0x" + strOriginalData + ",0x" + strWriteData + ",0x" + strNewData + "," + CStr(NackPosition) + ",0x" + strSTATUS_CMLValue + ",0x" + strSTATUS_WORDValue + ",Fail")
                                        End If

                                    Else

                                    End If
                                ' "P" commands perform no test.
                                Case "P"
                            End Select
                        End If
                        ' Command 0x03 is written with an empty payload after each command that
                        ' did not reach a Continue For, whatever its code or type.
                        pmbWrite(SelectedDeviceIndex, LoopNumber, &H3, New Byte() {})
                    Next
                Next
                Finally
                ' Close flushes the rows to disk. It is also reached when a call above throws.
                resultsFileStream.Close()
                End Try
                ' The message appears only when the whole run completes; an exception skips it
                ' after the file is closed.
                MsgBox("Finished Testing")
            Else
                ' The message appears when the single device's family is anything other than
                ' "Evsanor".
                MsgBox("The selected device is not supported.")
            End If
        Else
            MsgBox("There must only be 1 device in the Device Tree.")
        End If

    End Sub

End Class
