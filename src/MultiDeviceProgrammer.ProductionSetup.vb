Imports System.IO

Partial Public Class MultiDeviceProgrammer
    Inherits System.Windows.Forms.Form

    Private lastProductionDirectory As String = ""

#Region "START-UP"
    Private Sub MultiDeviceProgrammer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be sized before AddDeviceProgram fills one entry per device.
        ReDim ucProgrammingList(TotalDevice - 1)            ' Array of the programming list

        AddDeviceProgram()

        For i As Integer = 0 To TotalDevice - 1
            If ConfigFile(i) IsNot Nothing Then
                ConfigFile(i).Dispose()
            End If
            ConfigFile(i) = New DeviceClass(Device(i).PartNumber)
        Next
    End Sub

    Private Sub Me_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        For i As Integer = 0 To (TotalDevice - 1)
            ' Entries may never have been created, so each one is checked before it is disposed.
            If ConfigFile(i) IsNot Nothing Then
                ConfigFile(i).Dispose()
                ConfigFile(i) = Nothing
            End If
        Next
    End Sub

    Private Sub AddDeviceProgram()
        Dim y As Integer = 23

        ' Add a new page for each device in the project
        For i As Integer = 0 To TotalDevice - 1
            ucProgrammingList(i) = New ProgrammingListUC
            ucProgrammingList(i).Location = New Point(2 * Xscale, y * Yscale)       ' Initial location
            ' The tag links the label back to its device index.
            ucProgrammingList(i).lblConfigFile.Tag = i                              ' Configuration file identifier
            SplitContainer1.Panel1.Controls.Add(ucProgrammingList(i))
            y = y + (23 * Yscale)

            ' Update activatable components
            ucProgrammingList(i).lblDevice.Text = Device(i).DeviceText
            ' Always two digits, e.g. 0x0A becomes "0A".
            ucProgrammingList(i).lblAddress.Text = Hex(Device(i).i2cAddress).PadLeft(2, "0")                        ' I2C address
            ucProgrammingList(i).Enabled = True
            ucProgrammingList(i).lblAddress.BackColor = Drawing.Color.Cyan

            ' Show or hide Checkbox to select MFR Page based on family of product
            Select Case Device(i).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Brother", "SugarloafR0", "SugarloafR1"
                    ucProgrammingList(i).chkMfr.Visible = True
                Case "Manhattan"
                    ' For Manhattan, chkMfr is hidden only at these user levels; otherwise its
                    ' visibility is left as it is. Families not listed are also left unchanged.
                    If (Board.UserLevel = "ICDESIGN") Or (Board.UserLevel = "POWERUSER") Or (Board.UserLevel = "FAE") Then
                        ucProgrammingList(i).chkMfr.Visible = False
                    End If
            End Select

            ' Associate device to programming list
            ConfigFile(i) = New DeviceClass(Device(i).PartNumber)
        Next

        ' The trim column and its master box are shown only for this customer, and only when there
        ' is at least one device.
        If Board.Customer = "IXVEVO" And TotalDevice > 0 Then
            chkTrimAll.Visible = True

            ' Add trim checkbox for IXVEVO projects
            For i As Integer = 0 To TotalDevice - 1
                ucProgrammingList(i).chkTrim.Visible = True
            Next
        End If

    End Sub
#End Region

#Region "LOAD & SAVE"
    Private Sub btnLoadProduction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadProduction.Click
        Dim index As Integer
        Dim buf As Integer
        Dim byteCount As Integer
        Dim fileContent(3000) As String
        Dim totalLines As Integer = 0
        Dim partNumber As String
        Dim deviceName As String
        Dim fileCRC As String
        Dim calculatedCRC As String     ' Stores the CRC when loading a DC file
        Dim openFileDialog1 As New OpenFileDialog   ' Opens a dialog box
        Dim ConfigFileStream As StreamReader    ' Opens a text file to read

        Dim s As String

        ' Open dialog window
        With openFileDialog1
            .DefaultExt = "pdc"     ' Sets the default extension string
            .Filter = "Production files (*.pdc)|*.pdc|All files (*.*)|*.*" ' Sets the file format filters
            .FilterIndex = 1        ' Sets the initial selected format filter
            .Title = "Open File"    ' Sets the string containing the dialog title
            .CheckFileExists = True ' Displays a warning  if  the  user  specifies a non-existent file
            .InitialDirectory = lastProductionDirectory
        End With

        ' Wait for the user to select a file
        If openFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Change the title form with the recent open file
            Me.Text = openFileDialog1.FileName

            ' Open the selected file to read.
            ConfigFileStream = New StreamReader(openFileDialog1.FileName)

            ' Scroll the file trough the Headers
            s = ConfigFileStream.ReadLine

            ' Every leading line containing "//" counts as a header. The headers (version, date,
            ' CRC) are not part of the CRC, so only the device lines and "[End]" are checked, the
            ' same lines the save routine hashes.
            While s IsNot Nothing AndAlso s.Contains("//")
                If s.Contains("CRC32") Then
                    ' Skips the 14 characters of "//CRC32   : 0x" and keeps the 8 hex digits. With
                    ' no CRC32 header line fileCRC stays empty, and the check below then reports
                    ' the file as corrupted.
                    fileCRC = s.Substring(14)  ' Keeps the stored CRC
                End If
                s = ConfigFileStream.ReadLine
            End While

            ' Any parse failure lands in the Catch and is reported as corrupted: a short line, a
            ' non-numeric device number, or a device number above TotalDevice - 1.
            Try
                ' Evaluate all the devices
                Do Until s = "[End]"
                    ' Keeps a copy of the tag [Device XX]
                    fileContent(totalLines) = s
                    ' fileContent holds 3001 lines. An MFR-family device takes 196 lines (4 tag
                    ' lines plus 192 hex lines) and any other device takes 20, plus one line for
                    ' "[End]".
                    totalLines = totalLines + 1

                    ' Evaluates the device is part of the project
                    index = s.Substring(8, 2)     ' consider [Device XX]

                    ' Keeps a copy of the family in a fileContent 
                    s = ConfigFileStream.ReadLine
                    fileContent(totalLines) = s
                    totalLines = totalLines + 1
                    ' Skips "Family : " (9 characters). This value, not the project's family,
                    ' decides below how many hex lines follow.
                    deviceName = s.Substring(9)

                    ' Load Part Number and evaluates it with the programming list
                    s = ConfigFileStream.ReadLine
                    fileContent(totalLines) = s
                    totalLines = totalLines + 1
                    ' Skips "Part Number : " (14 characters).
                    partNumber = s.Substring(14)

                    ' The device number read from the file indexes the project's devices directly.
                    ' Devices read before a mismatch keep the data already loaded, and devices
                    ' missing from the file keep their current buffers.
                    If ConfigFile(index).PartNumber <> partNumber Then
                        ' The Device and the part number doesn't match
                        MsgBox("Device " & index.ToString & " part number doesn't match configuration file", vbCritical)
                        ConfigFileStream.Close()
                        Exit Sub
                    End If

                    ' Load the chosen device in the programming list
                    s = ConfigFileStream.ReadLine
                    fileContent(totalLines) = s
                    totalLines = totalLines + 1

                    ' Evaluates the chosen device is the same in the configuration file
                    ucProgrammingList(index).lblConfigFile.Text = s.Substring(14)

                    ' Update color in the lblConfigFile
                    If s.Substring(14) = "Click to select a config file" Then
                        ucProgrammingList(index).lblConfigFile.ForeColor = Color.Blue
                    Else
                        ucProgrammingList(index).lblConfigFile.ForeColor = Color.Black
                    End If

                    ' Evaluate the device
                    Select Case deviceName
                        ' This list must match the one in the save routine, or the line counts go
                        ' out of step. Brother is not in it, so it is read as 16 lines.
                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                            ' Load the MFR Page in the programming list
                            For i As Integer = 0 To 191
                                s = ConfigFileStream.ReadLine
                                fileContent(totalLines) = s
                                totalLines = totalLines + 1
                                For buf = 0 To 15
                                    ' Each line holds 16 two-character hex bytes separated by
                                    ' single spaces, so byte n starts at n*3; byte 15 starts at
                                    ' 45. MFR families fill 192*16 = 3072 buffer bytes, the others
                                    ' 256.
                                    ConfigFile(index).Buffer(i * 16 + buf) = s.Substring(buf * 3, 2)
                                Next
                            Next
                        Case Else
                            For i As Integer = 0 To 15
                                s = ConfigFileStream.ReadLine
                                fileContent(totalLines) = s
                                totalLines = totalLines + 1
                                For buf = 0 To 15
                                    ConfigFile(index).Buffer(i * 16 + buf) = s.Substring(buf * 3, 2)
                                Next
                            Next
                    End Select

                    ' Next device tag
                    s = ConfigFileStream.ReadLine
                Loop

                ' Keeps a copy of the end tag
                fileContent(totalLines) = s
                totalLines = totalLines + 1

                'Calculates CRC
                calculatedCRC = Hex(CalculateCRC32(fileContent, totalLines)).PadLeft(8, "0")
                ' The buffers are already loaded when this check runs; a mismatch only shows a
                ' message. The comparison is case-sensitive against Hex's uppercase digits.
                If fileCRC <> calculatedCRC Then
                    MsgBox("The config file is corrupted!", vbCritical)
                End If
            Catch ex As Exception
                MsgBox("The config file is corrupted!", vbCritical)
            Finally
                ' Close the file when finish reading
                ConfigFileStream.Close()
            End Try

            Me.Text = "Production File - " & openFileDialog1.FileName

            ' change initial directory in order to next time this dialog shows
            ' the default directory with the config file previously chosen
            byteCount = 1

            For index = 1 To openFileDialog1.FileName.Length
                If Mid(openFileDialog1.FileName, index, 1) = "\" Then
                    byteCount = index
                End If
            Next
            lastProductionDirectory = Mid(openFileDialog1.FileName, 1, byteCount - 1)
        End If

        openFileDialog1.Dispose()
        openFileDialog1 = Nothing
    End Sub

    Private Sub btnSaveProduction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProduction.Click
        Dim index As Integer
        Dim buf As Integer
        Dim byteCount As Integer
        Dim fileContent(3000) As String
        Dim totalLines As Integer = 0
        Dim fileCRC As String
        Dim saveFileDialog1 As New SaveFileDialog           ' Opens a dialog box
        Dim ConfigFileStream As StreamWriter                ' Opens the text file to write

        Dim s As String

        ' Open dialog
        With saveFileDialog1
            .DefaultExt = "pdc"     ' Sets the default extension string.
            .Filter = "Production files (*.pdc)|*.pdc|All files (*.*)|*.*" ' Sets the file format filters
            .FilterIndex = 1        ' Sets the initial selected format filter
            .OverwritePrompt = True ' Prompts if the user want to overwrite a same name file
            .Title = "Save File"    ' Sets the string containing the dialog title.
            .InitialDirectory = lastProductionDirectory
        End With

        ' Wait for the user to select a file
        If saveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Open the selected file to write
            ConfigFileStream = New StreamWriter(saveFileDialog1.FileName)

            ' Change the title form with the recent open file
            Me.Text = "Production File - " & saveFileDialog1.FileName.Substring(saveFileDialog1.FileName.LastIndexOf("\") + 1)

            ' Go device by device
            For index = 0 To (TotalDevice - 1)

                ' Save the Device number
                fileContent(totalLines) = "[Device " & index.ToString.PadLeft(2, "0") & "]"
                totalLines = totalLines + 1

                ' Save the Family
                fileContent(totalLines) = "Family : " & ConfigFile(index).Family
                totalLines = totalLines + 1

                ' Save the Part Number                    
                fileContent(totalLines) = "Part Number : " & ConfigFile(index).PartNumber
                totalLines = totalLines + 1

                ' Save the Configuration File
                fileContent(totalLines) = "Config File : " & ucProgrammingList(index).lblConfigFile.Text
                totalLines = totalLines + 1

                ' Save the Hex buffer
                '---------------------
                Select Case ConfigFile(index).Family
                    ' Must match the family list in the load routine: 192 hex lines for these
                    ' families and 16 for all others.
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                        For i As Integer = 0 To 191
                            ' One index to add the HEX bytes 
                            s = ConfigFile(index).Buffer(i * 16)
                            ' The rest of the HEX bytes are added at the end with "s = s & ... 
                            ' until the read of all the 16 bytes of the string 
                            For buf = 1 To 15
                                ' Single-space separators keep byte n at offset n*3, which the
                                ' load routine depends on.
                                s = s & " " & (ConfigFile(index).Buffer(i * 16 + buf))
                            Next
                            ' The Hex string is finally saved  
                            fileContent(totalLines) = s
                            totalLines = totalLines + 1
                        Next
                    Case Else
                        For i As Integer = 0 To 15
                            s = ConfigFile(index).Buffer(i * 16)
                            ' The rest of the HEX bytes are added at the end with "s = s & ... 
                            ' until the read of all the 16 bytes of the string 
                            For buf = 1 To 15
                                s = s & " " & (ConfigFile(index).Buffer(i * 16 + buf))
                            Next
                            ' The Hex string is finally saved  
                            fileContent(totalLines) = s
                            totalLines = totalLines + 1

                        Next
                End Select

            Next

            ' Add the end tag 
            fileContent(totalLines) = "[End]"
            totalLines = totalLines + 1

            ' Calculates CRC
            ConfigFileStream.WriteLine("//Version : " & "1.1")  'File Version
            ConfigFileStream.WriteLine("//Date : " & DateTime.Now.ToString)     ' File date
            ' Padded to 8 digits the same way as on load, e.g. 0x1A2B becomes "00001A2B", so the
            ' string comparison matches.
            fileCRC = Hex(CalculateCRC32(fileContent, totalLines)).PadLeft(8, "0")    ' File CRC
            ConfigFileStream.WriteLine("//CRC32   : 0x" & fileCRC)

            'Save the buffer data
            For i As Integer = 0 To totalLines - 1
                ConfigFileStream.WriteLine(fileContent(i))
            Next

            ' Close the file
            ConfigFileStream.Close()

            ' change initial directory in order to next time this dialog shows
            ' the default directory with the config file previously chosen
            byteCount = 1

            ' Change the initial directory for the next open/save 
            For index = 1 To saveFileDialog1.FileName.Length
                If Mid(saveFileDialog1.FileName, index, 1) = "\" Then
                    byteCount = index
                End If
            Next
            lastProductionDirectory = Mid(saveFileDialog1.FileName, 1, byteCount - 1)
        End If

        ' Destruct
        saveFileDialog1.Dispose()
        saveFileDialog1 = Nothing
    End Sub
#End Region

#Region "CHECK BOXS"
    Private Sub chkTrimAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrimAll.CheckedChanged
        If chkTrimAll.Checked Then
            For i As Integer = 0 To TotalDevice - 1
                If ucProgrammingList(i).chkTrim.Enabled = True Then
                    ucProgrammingList(i).chkTrim.Checked = True

                    ' Per noConfigFile, True means the device has no configuration file chosen.
                    noConfigFile = ucProgrammingList(i).checkConfigFile
                    ' Go back to unchecked
                    If noConfigFile Then
                        ' Unchecking the master raises CheckedChanged again, and its Else branch
                        ' clears every device's box, including the one just ticked. Devices after
                        ' this one are not visited.
                        chkTrimAll.Checked = False
                        Exit Sub
                    End If

                End If
            Next
        Else
            For i As Integer = 0 To TotalDevice - 1
                ' Disabled devices are skipped when ticking, but all devices are cleared here.
                ucProgrammingList(i).chkTrim.Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Bound to CheckedChanged, so it also runs when the box is changed from code, as in the
    ''' rollback below.
    ''' </summary>
    Private Sub chkUserAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserAll.CheckedChanged
        If chkUserAll.Checked Then
            For i As Integer = 0 To TotalDevice - 1
                If ucProgrammingList(i).chkUser.Enabled = True Then
                    ucProgrammingList(i).chkUser.Checked = True

                    noConfigFile = ucProgrammingList(i).checkConfigFile
                    ' Go back to unchecked
                    If noConfigFile Then
                        ' Raises this handler again, which clears every device's User box.
                        chkUserAll.Checked = False
                        Exit Sub
                    End If

                End If
            Next
        Else
            For i As Integer = 0 To TotalDevice - 1
                ucProgrammingList(i).chkUser.Checked = False
            Next
        End If
    End Sub

    Private Sub chkMfrAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMfrAll.CheckedChanged
        If chkMfrAll.Checked Then
            For i As Integer = 0 To TotalDevice - 1
                If ucProgrammingList(i).chkMfr.Enabled = True Then
                    ucProgrammingList(i).chkMfr.Checked = True

                    noConfigFile = ucProgrammingList(i).checkConfigFile
                    ' Go back to unchecked
                    If noConfigFile Then
                        ' Raises this handler again, which clears every device's MFR box.
                        chkMfrAll.Checked = False
                        Exit Sub
                    End If

                End If
            Next
        Else
            For i As Integer = 0 To TotalDevice - 1
                ucProgrammingList(i).chkMfr.Checked = False
            Next
        End If
    End Sub
#End Region

#Region "REGISTER BANK"
    Private Sub btnCheckMtpLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckMtpLeft.Click
        Dim i As Integer
        Dim index As Integer

        ' The orange status colour doubles as a busy flag: a click while it is orange does
        ' nothing.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            ' Insert timestamp in the execution log
            txtLog.AppendText("=== Check MTP left " + DateTime.Now.ToString() + " ===" + vbCrLf)

            For i = 0 To TotalDevice - 1
                ' Write the device number being checked
                txtLog.AppendText("Device " & (i + 1).ToString & vbCrLf)

                ' Read registers
                Select Case Device(i).Family
                    Case "Evsanor", "EvsanorR1"
                        index = ReadEvsanorDevice(i)
                    Case "Saddleback", "SaddlebackR1"
                        index = ReadSaddlebackDevice(i)
                    Case "Brother"
                        index = ReadBrotherDevice(i)
                    Case "SugarloafR0", "SugarloafR1"
                        index = ReadSugarloafDevice(i)
                    Case Else
                        index = DeviceReadAllRegister(i)
                End Select

                ' Check and update record with registers
                If index = 0 Then
                    CheckMTPLeft(i)
                Else
                    ' Write devices registerBank in the execution log
                    txtLog.AppendText("   error : reading registers" & vbCrLf)
                End If
            Next

            ' Write devices registerBank in the execution log
            txtLog.AppendText("   Done." & vbCrLf)
            txtLog.AppendText(vbCrLf)

            ' Clears the busy flag so the next click is accepted.
            tssMessage.BackColor = Color.White
        End If
    End Sub
#End Region

End Class
