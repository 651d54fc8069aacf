''' <summary>
''' Reads one user image from the device's NVM and saves it as a text file, one hex byte per line.
''' Each of its 68 rows has its address written through PMB_USER_DATA_00. A read is then issued
''' through NVM_COMMAND, and FPGA_RW_2 and FPGA_RW_0 are read back.
''' Device(SelectedDeviceIndex).Buffer carries values in both directions: it is filled before each
''' pmbWriteRegister and inspected after each pmbReadRegister. Four bytes per row go into a 272-byte
''' array that is written out only after every row is read.
''' </summary>
Public Class NVMDebug

    Private Sub btnReadNVM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadNVM.Click

        Dim UserImage As Integer = nudUserImage.Value
        Dim RowOffset As Integer = 34
        Dim StartAddr As Integer = 0
        Dim Rows As Integer = 68
        Dim EndAddr As Integer = 0
        Dim UserImageHex As String = ""
        Dim FPGAValueAbbreviated As String = ""
        ' Images are 68 rows apart after a 34-row offset, so image 2 starts at 34 + 2*68 = 170 and
        ' ends at 237.
        StartAddr = RowOffset + (UserImage * Rows)
        EndAddr = StartAddr + Rows - 1
        ' Upper bound 271 gives 272 bytes, exactly 68 rows of 4 bytes.
        Dim NvmTest(271) As Byte

        For i = StartAddr To EndAddr
            If i = EndAddr Then
                MsgBox("hi")
            End If
            lblStatus.Text = "Reading Register: " & i - StartAddr + 1 & " / " & Rows 'Updates the Status text
            Application.DoEvents() 'Forces the form to update it's controls
            UserImageHex = Bin2Hex(Int2Bin(i, 16))
            Device(SelectedDeviceIndex).Buffer(EvsanorR1.PMB_USER_DATA_00.Address) = UserImageHex.Substring(2, 2) 'NVM Address MSB
            Device(SelectedDeviceIndex).Buffer(EvsanorR1.PMB_USER_DATA_00.Address + 1) = UserImageHex.Substring(0, 2) 'NVM Address LSB
            pmbWriteRegister(EvsanorR1.PMB_USER_DATA_00.Address)
            Device(SelectedDeviceIndex).Buffer(EvsanorR1.NVM_COMMAND.Address) = "03" 'Wription Address to NVM_COMMAND MSB
            Device(SelectedDeviceIndex).Buffer(EvsanorR1.NVM_COMMAND.Address + 1) = "00" 'Wription Address to NVM_COMMAND LSB, 00 is a Read
            pmbWriteRegister(EvsanorR1.NVM_COMMAND.Address)
            ' The 10 ms pause separates issuing the NVM read from reading its result registers.
            Threading.Thread.Sleep(10)
            pmbReadRegister(EvsanorR1.FPGA_RW_2.Address) 'Reads FPGA_RW_2
            pmbReadRegister(EvsanorR1.FPGA_RW_0.Address) 'Reads FPGA_RW_0
            FPGAValueAbbreviated = ""
            For j = 0 To 3
                FPGAValueAbbreviated = Device(SelectedDeviceIndex).Buffer(EvsanorR1.FPGA_RW_0.Address + j) & FPGAValueAbbreviated 'needs newest readback first, oldest last
                ' Row k's bytes land at k*4 to k*4+3, so the third row's second byte is index 9.
                NvmTest(((i - StartAddr) * 4) + j) = Bin2Int(Hex2Bin(Device(SelectedDeviceIndex).Buffer(EvsanorR1.FPGA_RW_0.Address + j), -1), False)
            Next

        Next

        Dim fileSave As New SaveFileDialog
        With fileSave
            .DefaultExt = "txt"
            .Filter = "wuteva (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"
        End With

        ' If the dialog is cancelled, the data read is discarded, but the status is still reset
        ' below.
        If fileSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim writer As New System.IO.StreamWriter(fileSave.FileName)
            For Each b In NvmTest
                writer.WriteLine(Bin2Hex(Int2Bin(b, 8)))
            Next
            writer.Close()
        End If


        lblStatus.Text = "Status: Idle" 'Updates the Status text
        Application.DoEvents() 'Forces the form to update it's controls
    End Sub
End Class
