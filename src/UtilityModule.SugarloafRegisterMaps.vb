Imports System.IO
Imports System.Globalization
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Win32

Partial Module UtilityModule

#Region "Sugarloaf R0"

    Public Sub SaveSugarloafR0RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)
        Dim MapFile As New SaveFileDialog
        Dim i As Integer
        Dim line(4000) As String
        Dim index As Integer = 0
        Dim LineNumber As Integer = 1
        Dim NB As Integer
        Dim ExtLineCount As Integer
        Dim FileHexContents(4000) As Byte
        Dim HexContents As String
        Dim LineHeader As String
        Dim LineHexTmp As String
        Dim LineBytes As Byte
        Dim LineCk4 As Byte
        Dim ZeroCount As Integer
        Dim FileHexCount As Integer = 0
        Dim RegL0 As RegistryKey
        Dim RegL1 As RegistryKey
        Dim RegVal As RegistryKey

        If Environment.Is64BitOperatingSystem = True Then
            RegL0 = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        Else
            RegL0 = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
        End If

        Dim MapFileStream As New StreamWriter(targetFile.FileName)
        Try

        GlobalVariables.Device(deviceIndex).ConfigFile = targetFile.FileName
        Dim frmPassword As New SugarloafR0RegMapPassword("User Password  0x")

        Dim UserPassword As String = "0000"
        If frmPassword.ShowDialog = DialogResult.OK Then
            UserPassword = frmPassword.txtPassword.Text
        End If
        frmPassword.Dispose()

        Dim CI As System.Globalization.CultureInfo
        CI = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")

        'Add file header
        line(index) = "//CRC8  : 0x"
        index = index + 1
        line(index) = "//Config File Version : 2.0"
        index = index + 1
        line(index) = "//Device Family : SugarloafR0"
        index = index + 1
        line(index) = "//Created Date : " & DateTime.Now.ToString("G", CI)
        index = index + 1
        line(index) = "//Created by : " & SystemInformation.UserName
        index = index + 1
        RegVal = RegL0.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        line(index) = "//Company : " & RegVal.GetValue("RegisteredOrganization", "").ToString()
        index = index + 1


        Dim HexStr As String = ""
        If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
            For idx = 0 To 3071
                If SugarloafR0RegisterList.SugarloafR0.isOTP.Contains(idx) Then
                    If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                        FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(2)), Byte)
                        FileHexCount = FileHexCount + 1
                    ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                        FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(0, 2)), Byte)
                        FileHexCount = FileHexCount + 1
                    ElseIf (idx >= SugarloafR0RegisterList.SugarloafR0.L0_PMBusStart And idx <= SugarloafR0RegisterList.SugarloafR0.L0_PMBusEnd) Or (idx >= SugarloafR0RegisterList.SugarloafR0.L1_PMBusStart And idx <= SugarloafR0RegisterList.SugarloafR0.L1_PMBusEnd) Then 'PMBus Registers
                        HexStr = PMBusPackData(GlobalVariables.Device(deviceIndex).Buffer, "SugarloafR0", idx, HexStr)
                        If idx = SugarloafR0RegisterList.SugarloafR0.L0_CMD_RESET_TRANSITION_RATE.Address Or idx = SugarloafR0RegisterList.SugarloafR0.L1_CMD_RESET_TRANSITION_RATE.Address Then
                            If (HexStr.Length Mod 8) <> 0 Then
                                Dim NewLen As Integer = HexStr.Length \ 8 * 8 + 8
                                HexStr = HexStr.PadLeft(NewLen, "0")
                            End If

                            While HexStr.Length >= 8
                                'Create file hex data
                                Dim str8bit As String = Bin2Hex(HexStr.Substring(HexStr.Length - 8, 8))
                                HexStr = HexStr.Substring(0, HexStr.Length - 8)
                                FileHexContents(FileHexCount) = Hex2Int(str8bit)
                                FileHexCount = FileHexCount + 1
                            End While
                        End If
                    Else
                        FileHexContents(FileHexCount) = CType(Hex2Int(GlobalVariables.Device(deviceIndex).Buffer(idx)), Byte)
                        FileHexCount = FileHexCount + 1
                    End If
                End If


                If GlobalVariables.Board.Customer = "IXVEVO" Then
                    If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(0, 2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    Else
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(idx) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    End If
                Else
                    If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(0, 2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    Else
                        line(index) = Hex(idx).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(idx) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                    End If
                End If
                index = index + 1
            Next
        Else
            For idx = 0 To 3071
                If Not ((idx >= SugarloafR0RegisterList.SugarloafR0.ComTrimStart And idx <= SugarloafR0RegisterList.SugarloafR0.ComTrimEnd) Or (idx >= SugarloafR0RegisterList.SugarloafR0.L0_TrimStart And idx <= SugarloafR0RegisterList.SugarloafR0.L0_TrimEnd) Or (idx >= SugarloafR0RegisterList.SugarloafR0.L1_TrimStart And idx <= SugarloafR0RegisterList.SugarloafR0.L1_TrimEnd)) Then
                    If SugarloafR0RegisterList.SugarloafR0.isOTP.Contains(idx) Then
                        If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                            FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(2)), Byte)
                            FileHexCount = FileHexCount + 1
                        ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                            FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(0, 2)), Byte)
                            FileHexCount = FileHexCount + 1
                        ElseIf (idx >= SugarloafR0RegisterList.SugarloafR0.L0_PMBusStart And idx <= SugarloafR0RegisterList.SugarloafR0.L0_PMBusEnd) Or (idx >= SugarloafR0RegisterList.SugarloafR0.L1_PMBusStart And idx <= SugarloafR0RegisterList.SugarloafR0.L1_PMBusEnd) Then 'PMBus Registers
                            HexStr = PMBusPackData(GlobalVariables.Device(deviceIndex).Buffer, "SugarloafR0", idx, HexStr)
                            If idx = SugarloafR0RegisterList.SugarloafR0.L0_CMD_RESET_TRANSITION_RATE.Address Or idx = SugarloafR0RegisterList.SugarloafR0.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                If (HexStr.Length Mod 8) <> 0 Then
                                    Dim NewLen As Integer = HexStr.Length \ 8 * 8 + 8
                                    HexStr = HexStr.PadLeft(NewLen, "0")
                                End If

                                While HexStr.Length >= 8
                                    'Create file hex data
                                    Dim str8bit As String = Bin2Hex(HexStr.Substring(HexStr.Length - 8, 8))
                                    HexStr = HexStr.Substring(0, HexStr.Length - 8)
                                    FileHexContents(FileHexCount) = Hex2Int(str8bit)
                                    FileHexCount = FileHexCount + 1
                                End While
                            End If
                        Else
                            FileHexContents(FileHexCount) = CType(Hex2Int(GlobalVariables.Device(deviceIndex).Buffer(idx)), Byte)
                            FileHexCount = FileHexCount + 1
                        End If
                    End If


                    If GlobalVariables.Board.Customer = "IXVEVO" Then
                        If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(0, 2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        Else
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(idx) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        End If
                    Else
                        If idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address Then
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        ElseIf idx = SugarloafR0RegisterList.SugarloafR0.USER_PASSWORD.Address + 1 Then
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & UserPassword.Substring(0, 2) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        Else
                            line(index) = Hex(idx).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(idx) & " " & SugarloafR0RegisterList.SugarloafR0.Mask(idx)
                        End If
                    End If
                    index = index + 1
                End If
            Next
        End If

        line(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(FileHexContents, FileHexCount), 8)).PadLeft(2, "0")

        MapFileStream.WriteLine("//*********************************")
        MapFileStream.WriteLine("// Add comments here.")
        MapFileStream.WriteLine("// Do not edit any line below CRC32")
        MapFileStream.WriteLine("//*********************************")

        MapFileStream.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(line, index)).PadLeft(8, "0"))

        For idx = 0 To index - 1
            MapFileStream.WriteLine(line(idx))
        Next

        Finally
            MapFileStream.Close()
            If RegVal IsNot Nothing Then
                RegVal.Close()
            End If
            RegL0.Close()
        End Try
    End Sub

#End Region

#Region "Sugarloaf R1"


    Function LoadSugarloafR1RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Dim FileHexContents(3071) As String
        Dim MapFileStream As StreamReader
        Dim MapFileContent As String
        Dim RegHex As String
        Dim RegIdx As Integer
        Dim Family As String

        Dim EvsanorSelector As New SugarloafR1MicFileSelector
        Dim MapFileMultiContent(15, 3071) As String
        Dim MultiImageIndex As Integer
        Dim MultiImageCRC32 As String
        Dim MicFileContent(3200) As String
        Dim MapFileMultiIndex As String
        Dim MapFileMultiLine As String
        Dim MapFileMultiRegVal As String
        Dim ImageName(15) As String

        Try
            For idx = 0 To 3071
                FileHexContents(idx) = GlobalVariables.Device(deviceIndex).Buffer(idx)
            Next

            If targetFile.FileName.Contains(".mic") Then
                MapFileStream = New StreamReader(targetFile.FileName)
                MapFileContent = MapFileStream.ReadLine

                While Not MapFileContent.Contains("//CRC32 :")
                    MapFileContent = MapFileStream.ReadLine
                End While

                'CRC32 check
                MultiImageCRC32 = MapFileContent.Substring(12)
                MapFileContent = MapFileStream.ReadLine
                MultiImageIndex = 0
                Do Until MapFileContent = "[End]"
                    MicFileContent(MultiImageIndex) = MapFileContent
                    MapFileContent = MapFileStream.ReadLine
                    MultiImageIndex += 1
                Loop
                MicFileContent(MultiImageIndex) = MapFileContent
                MultiImageIndex += 1
                Dim crc = Hex(CalculateCRC32(MicFileContent, MultiImageIndex)).PadLeft(8, "0")
                If MultiImageCRC32 <> crc Then
                    MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                MapFileStream.DiscardBufferedData()
                MapFileStream.BaseStream.Position = 0

                MapFileContent = MapFileStream.ReadLine
                While Not MapFileContent.Contains("//CRC32 :")
                    MapFileContent = MapFileStream.ReadLine
                End While
                While MapFileContent.Contains("//")
                    If MapFileContent.Contains("Family") Then
                        Family = MapFileContent.Substring(18)
                    End If
                    MapFileContent = MapFileStream.ReadLine
                End While
                If Family <> "SugarloafR1" Then
                    MsgBox("Error: This is not an SugarloafR1 multi image configuration file.")
                    Exit Function
                End If
                MapFileContent = MapFileStream.ReadLine()

                MapFileContent = MapFileStream.ReadLine()
                While Not MapFileContent.Contains("[Image")
                    MapFileContent = MapFileStream.ReadLine
                End While
                While MapFileContent <> "[End]"
                    MapFileMultiIndex = MapFileContent.Substring(7, 2)
                    MapFileContent = MapFileStream.ReadLine
                    MapFileMultiLine = MapFileContent.Substring(14)
                    ImageName(MapFileMultiIndex) = MapFileMultiLine
                    EvsanorSelector.cboConfigSelector.Items.Add(MapFileMultiIndex.ToString & " " & MapFileMultiLine)
                    For idx = 0 To 191
                        MapFileContent = MapFileStream.ReadLine
                        For idx1 = 0 To 15
                            MapFileMultiRegVal = MapFileContent.Substring(idx1 * 3, 2)
                            MapFileMultiContent(MapFileMultiIndex, idx * 16 + idx1) = MapFileMultiRegVal
                        Next
                    Next
                    MapFileContent = MapFileStream.ReadLine
                End While
                If EvsanorSelector.cboConfigSelector.Items.Count = 1 Then
                    MultiImageIndex = EvsanorSelector.SelectedMicIndex
                    For idx = 0 To 191
                        For idx1 = 0 To 7

                            FileHexContents(idx * 16 + idx1 * 2) = MapFileMultiContent(MultiImageIndex, idx * 16 + idx1 * 2)
                            FileHexContents(idx * 16 + idx1 * 2 + 1) = MapFileMultiContent(MultiImageIndex, idx * 16 + idx1 * 2 + 1)


                        Next
                    Next
                ElseIf EvsanorSelector.ShowDialog = DialogResult.OK Then
                    MultiImageIndex = EvsanorSelector.SelectedMicIndex
                    For idx = 0 To 191
                        For idx1 = 0 To 7

                            FileHexContents(idx * 16 + idx1 * 2) = MapFileMultiContent(MultiImageIndex, idx * 16 + idx1 * 2)
                            FileHexContents(idx * 16 + idx1 * 2 + 1) = MapFileMultiContent(MultiImageIndex, idx * 16 + idx1 * 2 + 1)

                        Next
                    Next
                End If


            Else
                For idx = 0 To 3071
                    FileHexContents(idx) = GlobalVariables.Device(deviceIndex).Buffer(idx)
                Next

                MapFileStream = New StreamReader(targetFile.FileName)

                MapFileContent = MapFileStream.ReadLine
                Do Until MapFileContent Is Nothing
                    If MapFileContent.Contains("//CRC32") Then
                        Exit Do
                    Else
                        MapFileContent = MapFileStream.ReadLine
                    End If
                Loop

                If MapFileContent IsNot Nothing Then

                    'CRC32 check
                    MultiImageCRC32 = MapFileContent.Substring(12)
                    MapFileContent = MapFileStream.ReadLine
                    MultiImageIndex = 0
                    Do Until MapFileContent.Substring(0, 4) = "0BFF"
                        MicFileContent(MultiImageIndex) = MapFileContent
                        MapFileContent = MapFileStream.ReadLine
                        MultiImageIndex += 1
                    Loop
                    MicFileContent(MultiImageIndex) = MapFileContent
                    MultiImageIndex += 1
                    Dim crc = Hex(CalculateCRC32(MicFileContent, MultiImageIndex)).PadLeft(8, "0")
                    If MultiImageCRC32 <> crc And MultiImageCRC32 <> "00000000" Then
                        MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                        Exit Function
                    End If
                    MapFileStream.DiscardBufferedData()
                    MapFileStream.BaseStream.Position = 0

                    MapFileContent = MapFileStream.ReadLine
                    While MapFileContent.Contains("//") OrElse MapFileContent = ""
                        MapFileContent = MapFileStream.ReadLine
                    End While
                    While MapFileContent <> ""
                        RegIdx = CType("&H" & MapFileContent.Substring(0, MapFileContent.IndexOf(" ")), Integer)
                        If RegIdx < 3072 Then
                            RegHex = MapFileContent.Substring(MapFileContent.IndexOf(" ") + 1, 2).ToUpper
                            FileHexContents(RegIdx) = RegHex
                        End If
                        MapFileContent = MapFileStream.ReadLine
                    End While
                Else

                    MapFileStream.DiscardBufferedData()
                    MapFileStream.BaseStream.Position = 0

                    MapFileContent = MapFileStream.ReadLine
                    While MapFileContent.Contains("//")
                        MapFileContent = MapFileStream.ReadLine
                    End While
                    While MapFileContent <> ""
                        RegIdx = CType("&H" & MapFileContent.Substring(0, MapFileContent.IndexOf(" ")), Integer)
                        If RegIdx < 3072 Then
                            RegHex = MapFileContent.Substring(MapFileContent.IndexOf(" ") + 1, 2).ToUpper
                            FileHexContents(RegIdx) = RegHex
                        End If
                        MapFileContent = MapFileStream.ReadLine
                    End While
                End If
            End If
        Catch ex As Exception
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Return Nothing
        Finally
            If MapFileStream IsNot Nothing Then
                MapFileStream.Close()
            End If
            EvsanorSelector.Dispose()
        End Try
        Return FileHexContents
    End Function

    Function SaveSugarloafR1HexFile(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Dim MapFile As New SaveFileDialog
        Dim i As Integer
        Dim line(4000) As String
        Dim index As Integer = 0
        Dim LineNumber As Integer = 1
        Dim NB As Integer
        Dim ExtLineCount As Integer
        Dim FileHexContents(4000) As Byte
        Dim HexContents As String
        Dim LineHeader As String
        Dim LineHexTmp As String
        Dim LineBytes As Byte
        Dim LineCk4 As Byte
        Dim ZeroCount As Integer
        Dim FileHexCount As Integer = 0
        Dim RegL0 As RegistryKey
        Dim RegL1 As RegistryKey
        Dim RegVal As RegistryKey

        If Environment.Is64BitOperatingSystem = True Then
            RegL0 = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        Else
            RegL0 = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
        End If

        Dim MapFileStream As New StreamWriter(targetFile.FileName)
        Try

        GlobalVariables.Device(deviceIndex).ConfigFile = targetFile.FileName
        Dim UserPassword As String = "0000"

        Dim HexStr As String = ""
        For idx = 0 To 3071
            If Not ((idx >= SugarloafR1RegisterList.SugarloafR1.ComTrimStart And idx <= SugarloafR1RegisterList.SugarloafR1.ComTrimEnd) Or (idx >= SugarloafR1RegisterList.SugarloafR1.L0_TrimStart And idx <= SugarloafR1RegisterList.SugarloafR1.L0_TrimEnd) Or (idx >= SugarloafR1RegisterList.SugarloafR1.L1_TrimStart And idx <= SugarloafR1RegisterList.SugarloafR1.L1_TrimEnd)) Then
                If SugarloafR1RegisterList.SugarloafR1.isOTP.Contains(idx) Then
                    If idx = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address Then
                        FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(2)), Byte)
                        FileHexCount = FileHexCount + 1
                    ElseIf idx = SugarloafR1RegisterList.SugarloafR1.USER_PASSWORD.Address + 1 Then
                        FileHexContents(FileHexCount) = CType(Hex2Int(UserPassword.Substring(0, 2)), Byte)
                        FileHexCount = FileHexCount + 1
                    ElseIf (idx >= SugarloafR1RegisterList.SugarloafR1.L0_PMBusStart And idx <= SugarloafR1RegisterList.SugarloafR1.L0_PMBusEnd) Or (idx >= SugarloafR1RegisterList.SugarloafR1.L1_PMBusStart And idx <= SugarloafR1RegisterList.SugarloafR1.L1_PMBusEnd) Then 'PMBus Registers
                        HexStr = PMBusPackData(GlobalVariables.Device(deviceIndex).Buffer, "SugarloafR1", idx, HexStr)
                        If idx = SugarloafR1RegisterList.SugarloafR1.L0_CMD_RESET_TRANSITION_RATE.Address Or idx = SugarloafR1RegisterList.SugarloafR1.L1_CMD_RESET_TRANSITION_RATE.Address Then
                            If (HexStr.Length Mod 8) <> 0 Then
                                Dim NewLen As Integer = HexStr.Length \ 8 * 8 + 8
                                HexStr = HexStr.PadLeft(NewLen, "0")
                            End If

                            While HexStr.Length >= 8
                                'Create file hex data
                                Dim str8bit As String = Bin2Hex(HexStr.Substring(HexStr.Length - 8, 8))
                                HexStr = HexStr.Substring(0, HexStr.Length - 8)
                                FileHexContents(FileHexCount) = Hex2Int(str8bit)
                                FileHexCount = FileHexCount + 1
                            End While
                        End If
                    Else
                        FileHexContents(FileHexCount) = CType(Hex2Int(GlobalVariables.Device(deviceIndex).Buffer(idx)), Byte)
                        FileHexCount = FileHexCount + 1
                    End If
                End If
                index = index + 1
            End If
        Next

        ExtLineCount = 3072
        LineNumber = 0
        Dim LineHexStr As String
        Dim LineLen As Integer
        Dim i2 As Integer
        Dim LineBytes2 As Integer
        'Header login
        LineHexStr = ":0100E60016"
        LineLen = 3
        LineHexStr = LineHexStr & Hex(LineLen).PadLeft(2, "0")
        MapFileStream.WriteLine(LineHexStr)

        For idx = ExtLineCount To 1 Step -16
            LineBytes2 = 0
            LineHexStr = ":10" & Hex(LineNumber).PadLeft(4, "0") & "00"

            'Line length
            LineLen = 16
            For i2 = 0 To 3
                LineBytes2 = LineBytes2 + CInt("&H" & LineHexStr.Substring(i2 * 2 + 1, 2))
            Next
            'Line hex data and checksum
            For i2 = 0 To 15
                LineHexStr = LineHexStr & GlobalVariables.Device(deviceIndex).Buffer(LineNumber + i2)
                LineBytes2 = LineBytes2 + CInt("&H" & GlobalVariables.Device(deviceIndex).Buffer(LineNumber + i2))
            Next
            'Checksum
            LineBytes2 = ((LineBytes2 Xor &HFF) + 1) Mod 256
            LineHexStr = LineHexStr & Hex(LineBytes2).PadLeft(2, "0")
            MapFileStream.WriteLine(LineHexStr)
            LineNumber = LineNumber + 16
        Next

        'Write CRC
        LineHexStr = ":0100A600" & Hex(CRC8(FileHexContents, FileHexCount)).PadLeft(2, "0")
        'checksum = 0xA7 + CRC
        LineBytes2 = ((&HA7 + CRC8(FileHexContents, FileHexCount)) Xor &HFF) + 1
        LineBytes2 = LineBytes2 Mod 256
        LineHexStr = LineHexStr & Hex(LineBytes2).PadLeft(2, "0")
        MapFileStream.WriteLine(LineHexStr)

        'Write last line
        MapFileStream.WriteLine(":00000001FF")
        Finally
            MapFileStream.Close()
            RegL0.Close()
        End Try
    End Function


#End Region


End Module
