Imports System.IO

Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each WRITE_PROTECT value (0x80, 0x40, 0x20, then 0x00), tries one valid write to every
    ''' writable command of the loop and compares whether it took with isWRITE_PROTECTed. A write
    ''' that took is put back. One line per command: value, command, original, written, read back,
    ''' NACK position, protected, Pass/Fail.
    ''' </summary>
    Private Function WriteProtectCheck(ByVal deviceIndex As Integer, ByVal loopNumber As Integer) As List(Of String)
        ' Each entry is one finished CSV row without a line ending. Callers add the header and the
        ' line breaks themselves.
        Dim lines As New List(Of String)
        Dim rn As New Random()
        ' Starts as Nothing so that any family not matched below can be detected at the check
        ' after the Select.
        Dim psCommands() As stPMBusCommand = Nothing
        Select Case Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1"
                psCommands = EvsanorPMBusCommandSwitcher
            Case "Saddleback", "SaddlebackR1"
                psCommands = SaddlebackPMBusCommandSwitcher
            Case "SugarloafR0", "SugarloafR1"
                psCommands = SugarloafR0PMBusCommandSwitcher
            Case "Rangeley"
                psCommands = RangeleyPMBusCommandSwitcher
            Case "Manhattan"
                psCommands = ManhattanPMBusCommand
        End Select
        ' For an unrecognised family the list comes back empty, so callers show or save only their
        ' header line.
        If psCommands Is Nothing Then Return lines

        ' The values are written in this order, so 0x00 is the last WRITE_PROTECT value the device
        ' receives at the end of a call.
        For Each WriteProtectValue As Byte In New Byte() {&H80, &H40, &H20, &H0}
            pmbWrite(deviceIndex, loopNumber, cmdWRITE_PROTECT, New Byte() {WriteProtectValue})
            For Each Command As stPMBusCommand In psCommands
                ' WRITE_PROTECT itself is skipped because writing it here would change the
                ' protection level in the middle of a pass. Commands that are not "RW" or have no
                ' data bytes are skipped too.
                If Command.Type <> "RW" Or Command.NumberOfBytes = 0 Or Command.Code = cmdWRITE_PROTECT Then Continue For
                ' This read happens before the test write. It is the value that gets restored and
                ' the value that candidates are filtered against.
                Dim OriginalData() As Byte = pmbRead(deviceIndex, loopNumber, Command.Code, Command.NumberOfBytes)
                ' Only a value other than the present one shows whether the write took.
                Dim ValidData As List(Of Byte()) = PMBusDataGenerator.GenerateValidPMBusData(deviceIndex, loopNumber, Command, False, "STANDARD").
                    Where(Function(d) Not d.Take(Command.NumberOfBytes).SequenceEqual(OriginalData.Take(Command.NumberOfBytes))).ToList()
                ' If every valid candidate equals the present value, the command produces no row
                ' for this WRITE_PROTECT value.
                If ValidData.Count = 0 Then Continue For
                Dim WriteData() As Byte = ValidData(rn.Next(0, ValidData.Count))
                pmbWrite(deviceIndex, loopNumber, Command.Code, WriteData)
                ' Copied straight after the test write so that the logged NACK position belongs to
                ' that write.
                Dim Nack As Integer = NackPosition
                Dim NewData() As Byte = pmbRead(deviceIndex, loopNumber, Command.Code, Command.NumberOfBytes)
                Dim strOriginalData As String = "", strWriteData As String = "", strNewData As String = ""
                ' Bytes are prepended, so the last byte prints first: {&H34, &H12} gives "1234".
                ' WriteData and NewData need at least NumberOfBytes entries each.
                For i As Integer = 0 To Command.NumberOfBytes - 1
                    strOriginalData = Hex(OriginalData(i)).PadLeft(2, "0") & strOriginalData
                    strWriteData = Hex(WriteData(i)).PadLeft(2, "0") & strWriteData
                    strNewData = Hex(NewData(i)).PadLeft(2, "0") & strNewData
                Next
                ' Only the first NumberOfBytes bytes are compared, because the strings above are
                ' built from that many bytes.
                Dim Took As Boolean = (strNewData = strWriteData)
                Dim isProtected As Boolean = isWRITE_PROTECTed(WriteProtectValue, Command.Code)
                ' Restoring only writes that took keeps the original value in place for the next
                ' WRITE_PROTECT pass. The restore is sent while the current protection value is
                ' still active.
                If Took Then pmbWrite(deviceIndex, loopNumber, Command.Code, OriginalData)
                ' Pass means the outcome matched the expectation. A protected write that did not
                ' take (Took False, isProtected True) passes, and so does an unprotected write
                ' that took. Any other combination fails.
                lines.Add("0x" & Hex(WriteProtectValue).PadLeft(2, "0") & ",0x" & Hex(Command.Code).PadLeft(2, "0") & "," & loopNumber &
                          ",0x" & strOriginalData & ",0x" & strWriteData & ",0x" & strNewData & "," & Nack & "," & isProtected & "," &
                          If(Took = Not isProtected, "Pass", "Fail"))
            Next
        Next
        Return lines
    End Function

    Private Sub btnWriteProtection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteProtection.Click
        ' Assigning Text clears earlier output. Only the loop in SelectedLoopIndex is tested here.
        txtDebug.Text = "WriteProtect, CommandCode, LoopNumber, OriginalData, WriteData, NewData, NACKPosition, Protected, Pass/Fail" & vbCrLf
        For Each line As String In WriteProtectCheck(SelectedDeviceIndex, SelectedLoopIndex)
            txtDebug.AppendText(line & vbCrLf)
        Next
    End Sub

    Private Sub btnWRITE_PROTECT_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWRITE_PROTECT_Test.Click
        If Device.Count = 1 Then
            If Device(SelectedDeviceIndex).Family = "Evsanor" Then
                ' This constructor creates the file or overwrites it, so each run replaces the
                ' previous results.
                Dim SW As New StreamWriter(My.Computer.FileSystem.SpecialDirectories.Desktop & "\WRITE_PROTECT_Results.csv")
                SW.WriteLine("WriteProtect, CommandCode, LoopNumber, OriginalData, WriteData, NewData, NACKPosition, Protected, Pass/Fail")
                ' Every loop goes through all four WRITE_PROTECT values, so the rows are grouped
                ' by loop and then by value.
                For i As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1
                    For Each line As String In WriteProtectCheck(SelectedDeviceIndex, i)
                        SW.WriteLine(line)
                    Next
                Next
                ' Close flushes the buffered rows to disk.
                SW.Close()
                MsgBox("Finished Testing")
            Else
                MsgBox("The selected device must be AcadiaR1.")
            End If
        Else
            MsgBox("The selected device must be AcadiaR1.")
        End If
    End Sub

    ''' <summary>
    ''' Writes one valid value to every writable command of each loop through PAGE_PLUS_WRITE (page,
    ''' command, data), reads it back with a plain read of that loop, puts the original back and
    ''' reports each to PAGE_PLUS_WRITE_Results.csv on the desktop.
    ''' </summary>
    Private Sub btnPAGE_PLUS_WRITE_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPAGE_PLUS_WRITE_Test.Click
        If Device.Count = 1 Then
            If Device(SelectedDeviceIndex).Family = "Evsanor" Then
                Dim rn As New Random()
                Dim SW As New StreamWriter(My.Computer.FileSystem.SpecialDirectories.Desktop & "\PAGE_PLUS_WRITE_Results.csv")
                SW.WriteLine("CommandCode, LoopNumber, OriginalData, PPWData, NewData, Pass/Fail")

                ' The outer loop runs over commands and the inner loop over device loops, so rows
                ' are grouped by command.
                For Each PMBusCmd As stPMBusCommand In PMBusCommandList.EvsanorPMBusCommandSwitcher
                    ' Code 0x00 is excluded along with commands that are not "RW" or have no data
                    ' bytes.
                    If PMBusCmd.Type <> "RW" Or PMBusCmd.NumberOfBytes = 0 Or PMBusCmd.Code = &H0 Then Continue For
                    For i As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1
                        Dim ValidData As List(Of Byte()) = PMBusDataGenerator.GenerateValidPMBusData(SelectedDeviceIndex, i, PMBusCmd, False, "STANDARD")
                        ' A command with no valid candidates for this loop writes no row.
                        If ValidData.Count = 0 Then Continue For
                        ' The original value is kept for the restore that follows the readback.
                        Dim DataArray() As Byte = pmbRead(SelectedDeviceIndex, i, PMBusCmd.Code, PMBusCmd.NumberOfBytes)
                        Dim WriteData() As Byte = ValidData(rn.Next(0, ValidData.Count))

                        ' Block layout: page, then the command code, then the data bytes.
                        Dim PPWData As New List(Of Byte) From {CByte(i), PMBusCmd.Code}
                        ' Take trims a longer candidate so the block carries exactly NumberOfBytes
                        ' data bytes. For page 1, a two-byte command 0x21 gives {1, &H21, b0, b1}.
                        ' CByte throws when the loop index is above 255.
                        PPWData.AddRange(WriteData.Take(PMBusCmd.NumberOfBytes))
                        pmbWriteBlock(SelectedDeviceIndex, i, cmdPAGE_PLUS_WRITE, PPWData.ToArray())

                        ' A plain read of loop i shows whether the block write reached that page.
                        Dim NewData() As Byte = pmbRead(SelectedDeviceIndex, i, PMBusCmd.Code, PMBusCmd.NumberOfBytes)
                        Dim OriginalRead As String = "", PPWRead As String = "", NewRead As String = ""
                        For k As Integer = 0 To PMBusCmd.NumberOfBytes - 1
                            OriginalRead = Hex(DataArray(k)).PadLeft(2, "0") & OriginalRead
                            PPWRead = Hex(WriteData(k)).PadLeft(2, "0") & PPWRead
                            NewRead = Hex(NewData(k)).PadLeft(2, "0") & NewRead
                        Next
                        ' Unlike WriteProtectCheck, the original value is written back whether or
                        ' not the block write took.
                        pmbWrite(SelectedDeviceIndex, i, PMBusCmd.Code, DataArray)
                        ' Write leaves the row open, and the verdict below completes it.
                        SW.Write("0x" & Hex(PMBusCmd.Code).PadLeft(2, "0") & "," & i & ",0x" & OriginalRead & ",0x" & PPWRead & ",0x" & NewRead & ",")
                        ' Candidates are not filtered against the original value here, so a value
                        ' equal to the original also gives Pass.
                        If NewRead = PPWRead Then
                            SW.WriteLine("Pass")
                        Else
                            SW.WriteLine("Fail")
                        End If
                    Next
                Next

                SW.Close()
                MsgBox("Finished Testing")
            Else
                MsgBox("The selected device must be AcadiaR1.")
            End If
        Else
            MsgBox("The selected device must be AcadiaR1.")
        End If
    End Sub

End Class
