Imports System.IO

Partial Module UtilityModule


#Region "File IO"

    Public Sub SaveSugarloafR1RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)
        Dim SimpleConfigFile As New SaveFileDialog
        Dim LineIndex(4000) As String
        Dim RegisterBuffer(Hex2Int("0FFF")) As Byte
        Dim lineIndex1 As Integer
        Dim TempString As String
        Dim byteCounter As Integer = 0
        Dim fsConfig As StreamWriter
        Dim regPassword As SugarloafR1RegMapPassword
        Dim userPassword As String
        Dim iFormatter As System.Globalization.CultureInfo
        Dim Org As String
        Try
            Dim l_oReg As Microsoft.Win32.RegistryKey
            If Environment.Is64BitOperatingSystem = True Then
                l_oReg = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
            Else
                l_oReg = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32)
            End If
            Using l_oReg
                Using l_oSub As Microsoft.Win32.RegistryKey = l_oReg.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                    Org = (l_oSub.GetValue("RegisteredOrganization")).ToString
                End Using
            End Using
        Catch ex As Exception
            Org = "Unknown Organization"
        End Try

        fsConfig = New StreamWriter(targetFile.FileName)
        Try
        lineIndex1 = 0
        Device(deviceIndex).ConfigFile = targetFile.FileName

        regPassword = New SugarloafR1RegMapPassword("User Password  0x")
        userPassword = "0000"
        If regPassword.ShowDialog() = DialogResult.OK Then
            userPassword = regPassword.txtPassword.Text
        End If
        regPassword.Dispose()

        iFormatter = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")

        LineIndex(lineIndex1) = "//CRC8  : 0x"
        lineIndex1 += 1
        LineIndex(lineIndex1) = "//Config File Version : 2.0"
        lineIndex1 += 1
        LineIndex(lineIndex1) = "//Device Family : SugarloafR1"
        lineIndex1 += 1
        LineIndex(lineIndex1) = "//Created Date : " & Date.Now.ToString("G", iFormatter)

        lineIndex1 += 1
        LineIndex(lineIndex1) = "//Created by : " & SystemInformation.UserName
        lineIndex1 += 1
        LineIndex(lineIndex1) = "//Company : " & Org & ""
        lineIndex1 += 1
        TempString = String.Empty
        If Board.UserLevel = "FAE" Or Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER" Then
            For i As Integer = &H0 To Hex2Int("0BFF") Step 1
                If SugarloafR1RegisterList.SugarloafR1.isOTP.Contains(i) Then
                    If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                        RegisterBuffer(byteCounter) = Hex2Int(userPassword.Substring(2))
                        byteCounter += 1
                    ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                        RegisterBuffer(byteCounter) = Hex2Int(userPassword.Substring(0, 2))
                        byteCounter += 1
                    ElseIf (i >= SugarloafR1RegisterList.SugarloafR1.L0_PMBusStart And i <= SugarloafR1RegisterList.SugarloafR1.L0_PMBusEnd) Or (i >= SugarloafR1RegisterList.SugarloafR1.L1_PMBusStart And i <= SugarloafR1RegisterList.SugarloafR1.L1_PMBusEnd) Then
                        TempString = PMBusPackData(Device(deviceIndex).Buffer, "SugarloafR1", i, TempString)
                        If i = SugarloafR1RegisterList.SugarloafR1.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SugarloafR1RegisterList.SugarloafR1.L1_CMD_RESET_TRANSITION_RATE.Address Then
                            If TempString.Length Mod 8 <> 0 Then
                                TempString = TempString.PadLeft(TempString.Length \ 8 * 8 + 8, "0")
                            End If
                            While Not TempString.Length < 8
                                Dim convert As String
                                convert = Bin2Hex(TempString.Substring(TempString.Length - 8, 8))
                                TempString = TempString.Substring(0, TempString.Length - 8)
                                RegisterBuffer(byteCounter) = Hex2Int(convert)
                                byteCounter += 1
                            End While
                        End If
                    Else
                        RegisterBuffer(byteCounter) = Hex2Int(Device(deviceIndex).Buffer(i))
                        byteCounter += 1
                    End If
                    If Board.Customer = "IXVEVO" Then
                        If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(0, 2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        Else
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & Device(deviceIndex).Buffer(i) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        End If
                    Else
                        If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(0, 2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        Else
                            LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & Device(deviceIndex).Buffer(i) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                        End If
                    End If
                    lineIndex1 += 1
                End If
            Next
        Else
            ' Discard Com and L0/L1 Trim registers
            For i As Integer = &H0 To Hex2Int("0BFF") Step 1
                If Not ((i >= SugarloafR1RegisterList.SugarloafR1.ComTrimStart And i <= SugarloafR1RegisterList.SugarloafR1.ComTrimEnd) Or (i >= SugarloafR1RegisterList.SugarloafR1.L0_TrimStart And i <= SugarloafR1RegisterList.SugarloafR1.L0_TrimEnd) Or (i >= SugarloafR1RegisterList.SugarloafR1.L1_TrimStart And i <= SugarloafR1RegisterList.SugarloafR1.L1_TrimEnd)) Then
                    If SugarloafR1RegisterList.SugarloafR1.isOTP.Contains(i) Then
                        If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                            RegisterBuffer(byteCounter) = Hex2Int(userPassword.Substring(2))
                            byteCounter += 1
                        ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                            RegisterBuffer(byteCounter) = Hex2Int(userPassword.Substring(0, 2))
                            byteCounter += 1
                        ElseIf (i >= SugarloafR1RegisterList.SugarloafR1.L0_PMBusStart And i <= SugarloafR1RegisterList.SugarloafR1.L0_PMBusEnd) Or (i >= SugarloafR1RegisterList.SugarloafR1.L1_PMBusStart And i <= SugarloafR1RegisterList.SugarloafR1.L1_PMBusEnd) Then
                            TempString = PMBusPackData(Device(deviceIndex).Buffer, "SugarloafR1", i, TempString)
                            If i = SugarloafR1RegisterList.SugarloafR1.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SugarloafR1RegisterList.SugarloafR1.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                If TempString.Length Mod 8 <> 0 Then
                                    TempString = TempString.PadLeft(TempString.Length \ 8 * 8 + 8, "0")
                                End If
                                While Not TempString.Length < 8
                                    Dim convert As String
                                    convert = Bin2Hex(TempString.Substring(TempString.Length - 8, 8))
                                    TempString = TempString.Substring(0, TempString.Length - 8)
                                    RegisterBuffer(byteCounter) = Hex2Int(convert)
                                    byteCounter += 1
                                End While
                            End If
                        Else
                            RegisterBuffer(byteCounter) = Hex2Int(Device(deviceIndex).Buffer(i))
                            byteCounter += 1
                        End If
                        If Board.Customer = "IXVEVO" Then
                            If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(0, 2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            Else
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & Device(deviceIndex).Buffer(i) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            End If
                        Else
                            If i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            ElseIf i = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & userPassword.Substring(0, 2) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            Else
                                LineIndex(lineIndex1) = Hex(i).PadLeft(4, "0") & " " & Device(deviceIndex).Buffer(i) & " " & SugarloafR1RegisterList.SugarloafR1.Mask(i)
                            End If
                        End If

                        lineIndex1 += 1

                    End If
                End If
            Next
        End If
        LineIndex(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(RegisterBuffer, byteCounter), 8)).PadLeft(2, "0")

        fsConfig.WriteLine("//*********************************")
        fsConfig.WriteLine("// Add comments here.")
        fsConfig.WriteLine("// Do not edit any line below CRC32")
        fsConfig.WriteLine("//*********************************")

        fsConfig.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(LineIndex, lineIndex1)).PadLeft(8, "0"))

        For i As Integer = 0 To lineIndex1 - 1 Step 1
            fsConfig.WriteLine(LineIndex(i))
        Next
        Finally
            fsConfig.Close()
        End Try
    End Sub

#End Region

    Public Function LoadRangeleyRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Dim ConfigFile As StreamReader
        Dim DeviceName As String
        Dim NewLine As String
        Dim AddressTemp As Integer
        Dim DataTemp As String
        Dim REGS As String() = New String(&HBFF) {}
        Dim FrmSelector As New RangeleyMicFileSelector
        Dim ImageTemp(15, &HBFF) As String
        Dim configIndex As Integer
        Dim sCRC32 As String
        Dim lineIndex(3200) As String
        Dim imageCounter As String
        Dim tempImage As String
        Dim tempValue As String
        Dim imageDescription(15) As String


        Try

            For i As Integer = 0 To 3071
                REGS(i) = Device(deviceIndex).Buffer(i)
            Next

            If targetFile.FileName.Contains(".mic") = True Then ' Multi image configuration file

                ConfigFile = New StreamReader(targetFile.FileName)
                NewLine = ConfigFile.ReadLine()
                While Not NewLine.Contains("//CRC32 :")
                    NewLine = ConfigFile.ReadLine
                End While
                sCRC32 = NewLine.Substring(12)
                NewLine = ConfigFile.ReadLine
                configIndex = 0
                While Not NewLine = "[End]"
                    lineIndex(configIndex) = NewLine
                    NewLine = ConfigFile.ReadLine
                    configIndex += 1
                End While
                lineIndex(configIndex) = NewLine
                configIndex += 1
                Dim calcCRC32 As String = Hex(CalculateCRC32(lineIndex, configIndex)).PadLeft(8, "0")
                If Not sCRC32 = calcCRC32 Then
                    MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ConfigFile.DiscardBufferedData()
                ConfigFile.BaseStream.Position = 0
                NewLine = ConfigFile.ReadLine

                While Not NewLine.Contains("//CRC32 :")
                    NewLine = ConfigFile.ReadLine
                End While
                While NewLine.Contains("//")
                    If NewLine.Contains("Device") Then
                        DeviceName = NewLine.Substring(NewLine.IndexOf(":") + 2, 8)

                    End If
                    NewLine = ConfigFile.ReadLine
                End While
                If DeviceName <> "Rangeley" Then
                    MsgBox("Error: This is not an Rangeley multi image configuration file.",
                            MsgBoxStyle.OkOnly, Nothing)
                    Exit Function
                End If
                NewLine = ConfigFile.ReadLine
                'skip line "[End]"
                NewLine = ConfigFile.ReadLine
                'skip additional line "// image config"
                While Not NewLine.Contains("[Image")
                    NewLine = ConfigFile.ReadLine
                End While
                While NewLine <> "[End]"
                    imageCounter = NewLine.Substring(7, 2)
                    NewLine = ConfigFile.ReadLine
                    tempImage = NewLine.Substring(14)
                    imageDescription(CInt(imageCounter)) = tempImage
                    FrmSelector.cboConfigSelector.Items.Add(imageCounter.ToString & " " & tempImage)

                    For j As Integer = 0 To 191
                        NewLine = ConfigFile.ReadLine
                        For k As Integer = 0 To 15
                            tempValue = NewLine.Substring(k * 3, 2)
                            ImageTemp(CInt(imageCounter), j * 16 + k) = tempValue
                        Next
                    Next
                    NewLine = ConfigFile.ReadLine
                End While

                If FrmSelector.cboConfigSelector.Items.Count = 1 Then
                    configIndex = FrmSelector.SelectedMicIndex
                    For i As Integer = 0 To 191
                        For j As Integer = 0 To 7
                            REGS(i * 16 + j * 2) = ImageTemp(configIndex, i * 16 + j * 2)
                            REGS(i * 16 + j * 2 + 1) = ImageTemp(configIndex, i * 16 + j * 2 + 1)
                        Next
                    Next
                Else
                    If FrmSelector.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        configIndex = FrmSelector.SelectedMicIndex
                        For i As Integer = 0 To 191
                            For j As Integer = 0 To 7
                                REGS(i * 16 + j * 2) = ImageTemp(configIndex, i * 16 + j * 2)
                                REGS(i * 16 + j * 2 + 1) = ImageTemp(configIndex, i * 16 + j * 2 + 1)
                            Next
                        Next
                    End If

                End If
            Else

                For i As Integer = &H0 To &HBFF
                    REGS(i) = Device(deviceIndex).Buffer(i)
                Next

                ConfigFile = New StreamReader(targetFile.FileName)

                NewLine = ConfigFile.ReadLine
                While NewLine IsNot Nothing
                    If NewLine.Contains("//CRC32") Then Exit While
                    NewLine = ConfigFile.ReadLine
                End While


                If NewLine IsNot Nothing Then
                    sCRC32 = NewLine.Substring(12)
                    NewLine = ConfigFile.ReadLine
                    configIndex = 0
                    While Not NewLine.Substring(0, 4) = "0BFF"
                        lineIndex(configIndex) = NewLine
                        NewLine = ConfigFile.ReadLine
                        configIndex += 1
                    End While
                    lineIndex(configIndex) = NewLine
                    configIndex += 1
                    Dim calcCRC32 As String = Hex(CalculateCRC32(lineIndex, configIndex)).PadLeft(8, "0")
                    If Not sCRC32 = calcCRC32 And Not sCRC32 = "00000000" Then
                        MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                        Exit Function
                    End If
                    ConfigFile.DiscardBufferedData()
                    ConfigFile.BaseStream.Position = 0
                    NewLine = ConfigFile.ReadLine

                    While NewLine.Contains("//") OrElse NewLine = ""
                        NewLine = ConfigFile.ReadLine
                    End While
                    While NewLine <> ""
                        tempValue = "&H" & NewLine.Substring(0, NewLine.IndexOf(" "))
                        AddressTemp = CInt(tempValue)

                        If AddressTemp < &HC00 Then
                            DataTemp = NewLine.Substring(NewLine.IndexOf(" ") + 1, 2).ToUpper
                            REGS(AddressTemp) = DataTemp
                        End If
                        NewLine = ConfigFile.ReadLine

                    End While
                Else
                    ConfigFile.DiscardBufferedData()
                    ConfigFile.BaseStream.Position = 0
                    NewLine = ConfigFile.ReadLine

                    While NewLine.Contains("//")
                        NewLine = ConfigFile.ReadLine
                    End While
                    While NewLine <> ""
                        tempValue = "&H" & NewLine.Substring(0, NewLine.IndexOf(" "))
                        AddressTemp = CInt(tempValue)

                        If AddressTemp < &HC00 Then
                            DataTemp = NewLine.Substring(NewLine.IndexOf(" ") + 1, 2).ToUpper
                            REGS(AddressTemp) = DataTemp
                        End If
                        NewLine = ConfigFile.ReadLine

                    End While
                End If
            End If
        Catch ex As Exception
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Exit Function
        Finally
            If ConfigFile IsNot Nothing Then ConfigFile.Close()
            FrmSelector.Dispose()
        End Try

        LoadRangeleyRegisterMap = REGS
    End Function

End Module
