Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Globalization
Imports Microsoft.Win32


Partial Module UtilityModule
    '-------------------------------------------------------
    ' Create New Configuration file
    '-------------------------------------------------------
#Region "Config File"
    Public Sub SaveSaddlebackRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)
        Dim i As Integer
        Dim j As Integer
        Dim blockSize As Integer
        Dim x As Integer
        Dim y As Integer
        Dim Lines As String()
        Dim lineCount As Integer
        Dim j_1 As Integer
        Dim blockCount As Integer
        Dim addr, wd, ecc As String
        Dim CRCinput() As Byte
        Dim CRCbyteCount As Integer
        Dim regKey As RegistryKey
        Dim Obj As RegistryKey

        lineCount = 4000
        ReDim Lines(lineCount)

        lineCount = 0
        j_1 = 1
        ReDim CRCinput(4000)
        CRCbyteCount = 0

        If Environment.Is64BitOperatingSystem Then
            regKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        Else
            regKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
        End If

        Dim sw As StreamWriter
        sw = New StreamWriter(targetFile.FileName)
        Try

        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).ConfigFile = targetFile.FileName

        Dim passwordform As New SaddlebackRegMapPassword("User Password  0x")

        With passwordform
            addr = "0000"
            If .ShowDialog() = DialogResult.OK Then
                addr = .txtPassword.Text
            End If
            passwordform.Dispose()
        End With

        Dim dateformat As CultureInfo
        dateformat = CultureInfo.CreateSpecificCulture("en-us")

        If GlobalVariables.EnableCRC8 Then
            Lines(lineCount) = "//CRC8  : 0x"
            lineCount = lineCount + 1
        End If
        '-------------------------------------------------
        ' Write Config file header
        '-------------------------------------------------
        Lines(lineCount) = "//Config File Version : 2.0"
        lineCount = lineCount + 1
        Lines(lineCount) = "//Device Family : Saddleback"
        lineCount = lineCount + 1
        Lines(lineCount) = "//Created Date : " & Date.Now.ToString("G", dateformat)
        lineCount = lineCount + 1
        Lines(lineCount) = "//Created by : " & SystemInformation.UserName
        lineCount = lineCount + 1
        Obj = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")

        Lines(lineCount) = "//Company : " & If(Obj Is Nothing, "", Obj.GetValue("RegisteredOrganization", "").ToString)
        If Obj IsNot Nothing Then Obj.Close()
        regKey.Close()
        lineCount = lineCount + 1
        Dim PMBusData As String = ""

        If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
            For i = 0 To 3071
                If SaddlebackRegisterList.Saddleback.isOTP.Contains(i) Then
                    If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                        CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(2))
                        CRCbyteCount = CRCbyteCount + 1
                    ElseIf i = (SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1) Then
                        CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(0, 2))
                        CRCbyteCount = CRCbyteCount + 1
                    ElseIf (i >= SaddlebackRegisterList.Saddleback.L0_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L0_PMBusEnd) Or (i >= SaddlebackRegisterList.Saddleback.L1_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L1_PMBusEnd) Then
                        PMBusData = PMBusPackData(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer, "Saddleback", i, PMBusData)
                        If i = SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE.Address Then
                            ' check PMBusData.Length is divisible by 8
                            If PMBusData.Length Mod 8 <> 0 Then
                                PMBusData = PMBusData.PadLeft((PMBusData.Length \ 8) * 8 + 8, "0")
                            End If
                            While PMBusData.Length >= 8
                                Dim str As String = Bin2Hex(PMBusData.Substring((PMBusData.Length - 8), 8))
                                PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                CRCinput(CRCbyteCount) = Hex2Int(str)
                                CRCbyteCount = CRCbyteCount + 1
                            End While

                        End If
                    Else
                        CRCinput(CRCbyteCount) = Hex2Int(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i))
                        CRCbyteCount = CRCbyteCount + 1
                    End If
                End If

                If GlobalVariables.Board.Customer = "IXVEVO" Then
                    If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    Else
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    End If
                Else
                    If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    Else
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                    End If
                End If
                lineCount = lineCount + 1
            Next i
        Else
            For i = 0 To 3071
                If (i >= SaddlebackRegisterList.Saddleback.ComTrimStart And i <= SaddlebackRegisterList.Saddleback.ComTrimEnd) Or (i >= SaddlebackRegisterList.Saddleback.L0_TrimStart And i <= SaddlebackRegisterList.Saddleback.L0_TrimEnd) Or (i >= SaddlebackRegisterList.Saddleback.L1_TrimStart And i <= SaddlebackRegisterList.Saddleback.L1_TrimEnd) Then
                    ' Do nothing
                Else
                    If SaddlebackRegisterList.Saddleback.isOTP.Contains(i) Then
                        If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                            CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(2))
                            CRCbyteCount = CRCbyteCount + 1
                        ElseIf i = (SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1) Then
                            CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(0, 2))
                            CRCbyteCount = CRCbyteCount + 1
                        ElseIf (i >= SaddlebackRegisterList.Saddleback.L0_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L0_PMBusEnd) Or (i >= SaddlebackRegisterList.Saddleback.L1_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L1_PMBusEnd) Then
                            PMBusData = PMBusPackData(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer, "Saddleback", i, PMBusData)
                            If i = SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                ' check PMBusData.Length is divisible by 8
                                If PMBusData.Length Mod 8 <> 0 Then
                                    PMBusData = PMBusData.PadLeft((PMBusData.Length \ 8) * 8 + 8, "0")
                                End If
                                While PMBusData.Length >= 8
                                    Dim str As String = Bin2Hex(PMBusData.Substring((PMBusData.Length - 8), 8))
                                    PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                    CRCinput(CRCbyteCount) = Hex2Int(str)
                                    CRCbyteCount = CRCbyteCount + 1
                                End While

                            End If
                        Else
                            CRCinput(CRCbyteCount) = Hex2Int(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i))
                            CRCbyteCount = CRCbyteCount + 1
                        End If
                    End If

                    If GlobalVariables.Board.Customer = "IXVEVO" Then
                        If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        Else
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        End If
                    Else
                        If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        Else
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                        End If
                    End If
                    lineCount = lineCount + 1
                End If
            Next i
        End If

        If GlobalVariables.EnableCRC8 Then
            Lines(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(CRCinput, CRCbyteCount), 8)).PadLeft(2, "0")
        End If

        '-------------------------------------------------
        ' Write Config file info
        '-------------------------------------------------
        sw.WriteLine("//*********************************")
        sw.WriteLine("// Add comments here.")
        sw.WriteLine("// Do not edit any line below CRC32")
        sw.WriteLine("//*********************************")
        sw.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(Lines, lineCount)).PadLeft(8, "0"))
        For i = 0 To lineCount - 1
            sw.WriteLine(Lines(i))
        Next i

        Finally
            sw.Close()
        End Try

    End Sub
    Public Function LoadSaddlebackRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Dim Buffer(3071) As String
        Dim configSelector As New SaddlebackMicFileSelector
        Dim sr As StreamReader = Nothing
        Dim lineData As String
        Dim addr As Integer
        Dim ImageBuffer(15, 3071) As String
        Dim lineCount As Integer
        Dim curLineData As String
        Dim s_confcrc As String
        Dim s_calcrc As String
        Dim s_family As String = Nothing
        Dim imageLine(3200) As String
        Dim s_img_idx As String
        Dim s_img_name As String
        Dim s_img_byte As String
        Dim img_name(15) As String

        Try
            For i As Integer = 0 To 3071
                Buffer(i) = GlobalVariables.Device(deviceIndex).Buffer(i)
            Next i
            With targetFile
                If .FileName.Contains(".mic") Then

                    ' read the config file
                    sr = New StreamReader(.FileName)
                    '-------------------------------------------------
                    ' Read config file header
                    '-------------------------------------------------
                    lineData = sr.ReadLine

                    'read until crc32
                    While Not lineData.Contains("//CRC32 :")
                        lineData = sr.ReadLine
                    End While

                    s_confcrc = lineData.Substring(12)
                    lineData = sr.ReadLine

                    lineCount = 0
                    While Not lineData = "[End]"
                        imageLine(lineCount) = lineData
                        lineCount = lineCount + 1
                        lineData = sr.ReadLine
                    End While
                    imageLine(lineCount) = lineData
                    lineCount = lineCount + 1
                    s_calcrc = Hex(CalculateCRC32(imageLine, lineCount)).PadLeft(8, "0")
                    If Not s_confcrc = s_calcrc Then
                        MsgBox("Error: CRC32 verification failed.", vbCritical)
                        Return Nothing
                    End If

                    sr.DiscardBufferedData()
                    sr.BaseStream.Position = 0
                    lineData = sr.ReadLine

                    While Not lineData.Contains("//CRC32 :")
                        lineData = sr.ReadLine
                    End While

                    While lineData.Contains("//")
                        If lineData.Contains("Family") Then
                            s_family = lineData.Substring(18)
                        End If
                        lineData = sr.ReadLine
                    End While

                    If Not s_family = "Saddleback" Then
                        MsgBox("Error: This is not an Saddleback multi image configuration file.", vbOKOnly)
                        Return Nothing
                    End If
                    lineData = sr.ReadLine
                    lineData = sr.ReadLine

                    While Not (lineData.Contains("[Image"))
                        lineData = sr.ReadLine
                    End While

                    While Not lineData = "[End]"
                        s_img_idx = lineData.Substring(7, 2)
                        lineData = sr.ReadLine                               ' "Config name: "
                        s_img_name = lineData.Substring(14)
                        img_name(s_img_idx) = s_img_name
                        configSelector.cboConfigSelector.Items.Add(s_img_idx.ToString() + " " + s_img_name)

                        For lineCount = 0 To (768 / 4 - 1)
                            lineData = sr.ReadLine
                            For byteCount As Integer = 0 To 15
                                s_img_byte = lineData.Substring(byteCount * 3, 2)
                                ImageBuffer(s_img_idx, lineCount * 16 + byteCount) = s_img_byte
                            Next byteCount
                        Next lineCount
                        lineData = sr.ReadLine
                    End While

                    If configSelector.cboConfigSelector.Items.Count = 1 Then

                        addr = configSelector.SelectedMicIndex
                        For lineCount = 0 To 191
                            For byteCount As Integer = 0 To 7
                                Buffer((lineCount * 16) + (byteCount * 2)) = ImageBuffer(addr, lineCount * 16 + byteCount * 2)
                                Buffer((lineCount * 16) + (byteCount * 2) + 1) = ImageBuffer(addr, lineCount * 16 + byteCount * 2 + 1)
                            Next byteCount
                        Next lineCount
                    Else
                        If configSelector.ShowDialog() = DialogResult.OK Then
                            addr = configSelector.SelectedMicIndex
                            For lineCount = 0 To 191
                                For byteCount As Integer = 0 To 7
                                    Buffer((lineCount * 16) + (byteCount * 2)) = ImageBuffer(addr, lineCount * 16 + byteCount * 2)
                                    Buffer((lineCount * 16) + (byteCount * 2) + 1) = ImageBuffer(addr, lineCount * 16 + byteCount * 2 + 1)
                                Next byteCount
                            Next lineCount
                        End If
                    End If
                Else
                    sr = New StreamReader(.FileName)
                    lineData = sr.ReadLine
                    'Load Register Setting
                    'skip file header and start reading from data block
                    While lineData.Contains("//")
                        lineData = sr.ReadLine
                    End While
                    While Not lineData = "" 'read until an empty line is reached
                        addr = "&H" & lineData.Substring(0, lineData.IndexOf(" "))
                        If addr < 3072 Then
                            curLineData = lineData.Substring(lineData.IndexOf(" ") + 1, 2)
                            curLineData = curLineData.ToUpper
                            Buffer(addr) = curLineData
                        End If
                        lineData = sr.ReadLine
                    End While
                End If
            End With
        Catch ex As Exception
            MsgBox("The config file is corrupted!", vbCritical)
            Return Nothing
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            configSelector.Dispose()
        End Try
        Return Buffer
    End Function

    Public Sub SaveSaddlebackR1RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)
        Dim i As Integer
        Dim j As Integer
        Dim blockSize As Integer
        Dim x As Integer
        Dim y As Integer
        Dim Lines As String()
        Dim lineCount As Integer
        Dim j_1 As Integer
        Dim blockCount As Integer
        Dim addr, wd, ecc As String
        Dim CRCinput() As Byte
        Dim CRCbyteCount As Integer
        Dim organization As String

        Try
            Dim regKey As RegistryKey
            If Environment.Is64BitOperatingSystem Then
                regKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Else
                regKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
            End If
            Dim Obj As RegistryKey
            Obj = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
            organization = Obj.GetValue("RegisteredOrganization").ToString
            Obj.Close()
            regKey.Close()
        Catch ex As Exception
            organization = "Unknown Organization"
        End Try

        Dim sw As StreamWriter
        sw = New StreamWriter(targetFile.FileName)
        Try
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).ConfigFile = targetFile.FileName

        Dim passwordform As New SaddlebackR1RegMapPassword("User Password  0x")

        With passwordform
            Dim r As DialogResult = passwordform.ShowDialog()
            addr = "0000"
            If r = Windows.Forms.DialogResult.OK Then
                addr = .txtPassword.Text
            End If
            passwordform.Dispose()
        End With

        Dim dateformat As CultureInfo
        dateformat = CultureInfo.CreateSpecificCulture("en-us")

        lineCount = 4000
        ReDim Lines(lineCount)
        lineCount = 0
        j_1 = 1

        ReDim CRCinput(4000)
        CRCbyteCount = 0
        '-------------------------------------------------
        ' Write Config file header
        '-------------------------------------------------
        Lines(lineCount) = "//CRC8  : 0x"
        lineCount = lineCount + 1
        Lines(lineCount) = "//Config File Version : 2.0"
        lineCount = lineCount + 1
        Lines(lineCount) = "//Device Family : SaddlebackR1"
        lineCount = lineCount + 1
        Lines(lineCount) = "//Created Date : " & Date.Now.ToString("G", dateformat)
        lineCount = lineCount + 1
        Lines(lineCount) = "//Created by : " & SystemInformation.UserName
        lineCount = lineCount + 1
        Lines(lineCount) = "//Company : " & organization
        lineCount = lineCount + 1
        Dim PMBusData As String = ""
        Dim Str As String
        If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then

            For i = 0 To 3071
                If SaddlebackR1RegisterList.SaddlebackR1.isOTP.Contains(i) Then
                    If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                        CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(2))
                        CRCbyteCount = CRCbyteCount + 1
                    ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                        CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(0, 2))
                        CRCbyteCount = CRCbyteCount + 1
                    ElseIf (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusEnd) Then
                        PMBusData = PMBusPackData(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer, "SaddlebackR1", i, PMBusData)
                        If i = SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_RESET_TRANSITION_RATE.Address Then
                            ' check PMBusData.Length is divisible by 8
                            If PMBusData.Length Mod 8 <> 0 Then
                                PMBusData = PMBusData.PadLeft((PMBusData.Length \ 8) * 8 + 8, "0")
                            End If
                            While PMBusData.Length >= 8
                                Str = Bin2Hex(PMBusData.Substring((PMBusData.Length - 8), 8))
                                PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                CRCinput(CRCbyteCount) = Hex2Int(Str)
                                CRCbyteCount = CRCbyteCount + 1
                            End While

                        End If
                    Else
                        CRCinput(CRCbyteCount) = Hex2Int(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i))
                        CRCbyteCount = CRCbyteCount + 1
                    End If
                End If
                If GlobalVariables.Board.Customer = "IXVEVO" Then
                    If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    Else
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    End If
                Else
                    If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    Else
                        Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                    End If
                End If
                lineCount = lineCount + 1
            Next i
        Else
            For i = 0 To 3071
                If (i >= SaddlebackR1RegisterList.SaddlebackR1.ComTrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.ComTrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimEnd) Then
                    ' Do nothing
                Else
                    If SaddlebackR1RegisterList.SaddlebackR1.isOTP.Contains(i) Then
                        If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                            CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(2))
                            CRCbyteCount = CRCbyteCount + 1
                        ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                            CRCinput(CRCbyteCount) = Hex2Int(addr.Substring(0, 2))
                            CRCbyteCount = CRCbyteCount + 1
                        ElseIf (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusEnd) Then
                            PMBusData = PMBusPackData(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer, "SaddlebackR1", i, PMBusData)
                            If i = SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                ' check PMBusData.Length is divisible by 8
                                If PMBusData.Length Mod 8 <> 0 Then
                                    PMBusData = PMBusData.PadLeft((PMBusData.Length \ 8) * 8 + 8, "0")
                                End If
                                While PMBusData.Length >= 8
                                    Str = Bin2Hex(PMBusData.Substring((PMBusData.Length - 8), 8))
                                    PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                    CRCinput(CRCbyteCount) = Hex2Int(Str)
                                    CRCbyteCount = CRCbyteCount + 1
                                End While

                            End If
                        Else
                            CRCinput(CRCbyteCount) = Hex2Int(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i))
                            CRCbyteCount = CRCbyteCount + 1
                        End If
                    End If
                    If GlobalVariables.Board.Customer = "IXVEVO" Then
                        If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        Else
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        End If
                    Else
                        If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & addr.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        Else
                            Lines(lineCount) = Hex(i).PadLeft(4, "0") & " " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                        End If
                    End If
                    lineCount = lineCount + 1
                End If
            Next i
        End If
        Lines(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(CRCinput, CRCbyteCount), 8)).PadLeft(2, "0")

        sw.WriteLine("//*********************************")
        sw.WriteLine("// Add comments here.")
        sw.WriteLine("// Do not edit any line below CRC32")
        sw.WriteLine("//*********************************")
        sw.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(Lines, lineCount)).PadLeft(8, "0"))
        For i = 0 To lineCount - 1
            sw.WriteLine(Lines(i))
        Next i

        Finally
            sw.Close()
        End Try
    End Sub

#End Region


End Module
