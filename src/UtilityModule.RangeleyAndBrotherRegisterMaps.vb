Imports System.IO

Partial Module UtilityModule


#Region "SaveRegisterMap"

    Public Sub SaveRangeleyRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)

        Dim k As Integer
        Dim RegString() As String = New String(4000) {}
        Dim RegLength As Integer = 0

        Dim L0StrPMBus As String
        Dim crcArray As Byte()
        Dim crcArraylength As Integer
        crcArray = New Byte(4000) {}
        crcArraylength = 0

        Dim OrganizationValue As String
        Try
            Dim LocalMachineKey As Microsoft.Win32.RegistryKey
            If Environment.Is64BitOperatingSystem Then
                LocalMachineKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
            Else
                LocalMachineKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32)
            End If
            Dim CurVerRegKey As Microsoft.Win32.RegistryKey
            CurVerRegKey = LocalMachineKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
            OrganizationValue = CurVerRegKey.GetValue("RegisteredOrganization").ToString()        'user computer settings
            CurVerRegKey.Close()
            LocalMachineKey.Close()

        Catch ex As Exception
            OrganizationValue = "Unknown Organization"
        End Try
        Try
            Using textOut As New StreamWriter(targetFile.FileName)
            GlobalVariables.Device(deviceIndex).ConfigFile = targetFile.FileName

            Dim inputdialog As New RangeleyRegMapPassword("User Password  0x")
            Dim OTPPassword As String
            OTPPassword = "0000"
            If inputdialog.ShowDialog = DialogResult.OK Then
                OTPPassword = inputdialog.txtPassword.Text
            End If
            inputdialog.Dispose()

            Dim format As System.Globalization.CultureInfo
            format = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")

            RegString(RegLength) = "//CRC8  : 0x"
            RegLength = RegLength + 1

            RegString(RegLength) = "//OpenPower GUI build : " & My.Application.Info.Version.Build
            RegLength = RegLength + 1
            RegString(RegLength) = "//Device : Rangeley " & GlobalVariables.Device(deviceIndex).PartNumber
            RegLength = RegLength + 1
            RegString(RegLength) = "//Created Date : " & System.DateTime.Now.ToString("G", format)
            RegLength = RegLength + 1
            RegString(RegLength) = "//Created by : " & System.Windows.Forms.SystemInformation.UserName
            RegLength = RegLength + 1
            RegString(RegLength) = "//Company : " & OrganizationValue
            RegLength = RegLength + 1


            Dim L0PM As String = ""
            If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then 'Output every bit
                For k = 0 To 3071 'all register should be filled with value for data migration
                    If RangeleyRegisterList.Rangeley.isOTP.Contains(k) Then
                        If (k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address) Then
                            crcArray(crcArraylength) = Hex2Int(OTPPassword.Substring(2))
                            crcArraylength = crcArraylength + 1
                        ElseIf (k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1) Then
                            crcArray(crcArraylength) = Hex2Int(OTPPassword.Substring(0, 2))
                            crcArraylength = crcArraylength + 1
                        Else
                            If (k >= RangeleyRegisterList.Rangeley.L0_PMBusStart And k <= RangeleyRegisterList.Rangeley.L0_PMBusEnd) Or (k >= RangeleyRegisterList.Rangeley.L1_PMBusStart And k <= RangeleyRegisterList.Rangeley.L1_PMBusEnd) Then
                                L0PM = PMBusPackData(GlobalVariables.Device(deviceIndex).Buffer, "Rangeley", k, L0PM)
                                If L0PM IsNot Nothing Then
                                    If (k = RangeleyRegisterList.Rangeley.L0_CMD_RESET_TRANSITION_RATE.Address Or k = RangeleyRegisterList.Rangeley.L1_CMD_RESET_TRANSITION_RATE.Address) Then
                                        If (L0PM.Length Mod 8 <> 0) Then
                                            L0PM = L0PM.PadLeft(L0PM.Length \ 8 * 8 + 8, "0")
                                        End If
                                        While (L0PM.Length >= 8)
                                            L0StrPMBus = Bin2Hex(L0PM.Substring(L0PM.Length - 8, 8))
                                            L0PM = L0PM.Substring(0, L0PM.Length - 8)
                                            crcArray(crcArraylength) = Hex2Int(L0StrPMBus)
                                            crcArraylength = crcArraylength + 1
                                        End While
                                    End If
                                End If
                            Else
                                crcArray(crcArraylength) = Hex2Int(GlobalVariables.Device(deviceIndex).Buffer(k))
                                crcArraylength = crcArraylength + 1
                            End If
                        End If
                    End If
                    If GlobalVariables.Board.Customer = "IXVEVO" Then
                        If k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        ElseIf k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1 Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        Else
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        End If
                    Else
                        If k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        ElseIf k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1 Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        Else
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        End If
                    End If
                    RegLength = RegLength + 1
                Next
            Else
                For k = 0 To 3071 'all register should be filled with value for data migration
                    If (k >= RangeleyRegisterList.Rangeley.ComTrimStart And k <= RangeleyRegisterList.Rangeley.ComTrimEnd) Or (k >= RangeleyRegisterList.Rangeley.L0_TrimStart And k <= RangeleyRegisterList.Rangeley.L0_TrimEnd) Or (k >= RangeleyRegisterList.Rangeley.L1_TrimStart And k <= RangeleyRegisterList.Rangeley.L1_TrimEnd) Then Continue For
                    If RangeleyRegisterList.Rangeley.isOTP.Contains(k) Then
                        If (k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address) Then
                            crcArray(crcArraylength) = Hex2Int(OTPPassword.Substring(2))
                            crcArraylength = crcArraylength + 1
                        ElseIf (k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1) Then
                            crcArray(crcArraylength) = Hex2Int(OTPPassword.Substring(0, 2))
                            crcArraylength = crcArraylength + 1
                        Else
                            If (k >= RangeleyRegisterList.Rangeley.L0_PMBusStart And k <= RangeleyRegisterList.Rangeley.L0_PMBusEnd) Or (k >= RangeleyRegisterList.Rangeley.L1_PMBusStart And k <= RangeleyRegisterList.Rangeley.L1_PMBusEnd) Then
                                L0PM = PMBusPackData(GlobalVariables.Device(deviceIndex).Buffer, "Rangeley", k, L0PM)
                                If L0PM IsNot Nothing Then
                                    If (k = RangeleyRegisterList.Rangeley.L0_CMD_RESET_TRANSITION_RATE.Address Or k = RangeleyRegisterList.Rangeley.L1_CMD_RESET_TRANSITION_RATE.Address) Then
                                        If (L0PM.Length Mod 8 <> 0) Then
                                            L0PM = L0PM.PadLeft(L0PM.Length \ 8 * 8 + 8, "0")
                                        End If
                                        While (L0PM.Length >= 8)
                                            L0StrPMBus = Bin2Hex(L0PM.Substring(L0PM.Length - 8, 8))
                                            L0PM = L0PM.Substring(0, L0PM.Length - 8)
                                            crcArray(crcArraylength) = Hex2Int(L0StrPMBus)
                                            crcArraylength = crcArraylength + 1
                                        End While
                                    End If
                                End If
                            Else
                                crcArray(crcArraylength) = Hex2Int(GlobalVariables.Device(deviceIndex).Buffer(k))
                                crcArraylength = crcArraylength + 1
                            End If
                        End If
                    End If
                    If GlobalVariables.Board.Customer = "IXVEVO" Then
                        If k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        ElseIf k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1 Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        Else
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        End If
                    Else
                        If k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        ElseIf k = RangeleyRegisterList.Rangeley.USER_PASSWORD.Address + 1 Then
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        Else
                            RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & RangeleyRegisterList.Rangeley.Mask(k)
                        End If
                    End If
                    RegLength = RegLength + 1
                Next
            End If
            RegString(0) = "//CRC8  : 0x" + Bin2Hex(Int2Bin(CRC8(crcArray, crcArraylength), 8)).PadLeft(2, "0")
            textOut.WriteLine("//*********************************")
            textOut.WriteLine("// Add comments here.")
            textOut.WriteLine("// Do not edit any line below CRC32")
            textOut.WriteLine("//*********************************")
            textOut.WriteLine("//CRC32 : 0x" + Hex(CalculateCRC32(RegString, RegLength)).PadLeft(8, "0"))
            For k = 0 To RegLength - 1
                textOut.WriteLine(RegString(k))
            Next k
            textOut.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error: The config file could not be saved. " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub SaveBrotherR2RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)

        Dim k As Integer
        Dim RegString() As String = New String(4000) {}
        Dim RegLength As Integer = 0

        Dim WarningMessage As String
        WarningMessage = ""

        If GetWordRegisterValue(deviceIndex, BrotherRegisterList.Brother.AUTO_LOW_POWER_EN) = 1 Then
            WarningMessage = "auto_low_power_en 0x0040[10:10] will be set to 0."
        End If

        Dim style As MsgBoxStyle
        style = MsgBoxStyle.OkCancel

        If WarningMessage <> "" Then
            WarningMessage = WarningMessage & vbCrLf & vbCrLf & "Please click Ok to proceed. Click Cancel will end the saving process."
            Dim Warningresult As Microsoft.VisualBasic.MsgBoxResult = MsgBox(WarningMessage, style)
            If Warningresult = MsgBoxResult.Ok Then
                UpdateWordRegisterValue(deviceIndex, BrotherRegisterList.Brother.AUTO_LOW_POWER_EN, 0)
            Else
                Exit Sub
            End If
        End If

        Dim LocalMachineKey As Microsoft.Win32.RegistryKey
        If Environment.Is64BitOperatingSystem Then
            LocalMachineKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
        Else
            LocalMachineKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32)
        End If

        Dim textOut As New StreamWriter(targetFile.FileName)
        Try
        GlobalVariables.Device(deviceIndex).ConfigFile = targetFile.FileName

        Dim inputdialog As New BrotherRegMapPassword("User Password  0x")
        Dim OTPPassword As String
        OTPPassword = "0000"
        If inputdialog.ShowDialog = DialogResult.OK Then
            OTPPassword = inputdialog.txtPassword.Text
        End If
        inputdialog.Dispose()

        Dim format As System.Globalization.CultureInfo
        format = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")

        RegString(RegLength) = "//Config File Version : 2.0"
        RegLength = RegLength + 1
        RegString(RegLength) = "//Device Family : Brother"
        RegLength = RegLength + 1
        RegString(RegLength) = "//Created Date : " & System.DateTime.Now.ToString("G", format)
        RegLength = RegLength + 1
        RegString(RegLength) = "//Created by : " & System.Windows.Forms.SystemInformation.UserName
        RegLength = RegLength + 1
        Dim CurVerRegKey As Microsoft.Win32.RegistryKey
        CurVerRegKey = LocalMachineKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        RegString(RegLength) = "//Company : " & CurVerRegKey.GetValue("RegisteredOrganization", "").ToString()        'user computer settings
        CurVerRegKey.Close()
        LocalMachineKey.Close()
        RegLength = RegLength + 1

        Dim crcArray As Byte()
        Dim crcArraylength As Integer
        crcArray = New Byte(BrotherRegisterList.Brother.isOTP.Count - 1) {}
        crcArraylength = 0

        If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then 'Output every bit
            For k = 0 To 255 'all register should be filled with value for data migration
                If k = BrotherRegisterList.Brother.USER_PASSWORD.Address Then
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & BrotherRegisterList.Brother.Mask(k)
                ElseIf k = BrotherRegisterList.Brother.USER_PASSWORD.Address + 1 Then
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & BrotherRegisterList.Brother.Mask(k)
                Else
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & BrotherRegisterList.Brother.Mask(k)
                End If
                If BrotherRegisterList.Brother.isOTP.Contains(k) Then
                    If (k = BrotherRegisterList.Brother.USER_PASSWORD.Address) Then
                        crcArray(crcArraylength) = "&H" & OTPPassword.Substring(2)
                        crcArraylength = crcArraylength + 1
                    ElseIf (k = BrotherRegisterList.Brother.USER_PASSWORD.Address + 1) Then
                        crcArray(crcArraylength) = "&H" & OTPPassword.Substring(0, 2)
                        crcArraylength = crcArraylength + 1
                    Else
                        crcArray(crcArraylength) = "&H" & GlobalVariables.Device(deviceIndex).Buffer(k)
                        crcArraylength = crcArraylength + 1
                    End If
                End If
                RegLength = RegLength + 1
            Next
        Else
            For k = 0 To 255 'all register should be filled with value for data migration
                If (k >= BrotherRegisterList.Brother.ComTrimStart And k <= BrotherRegisterList.Brother.ComTrimEnd) Then
                    Continue For
                End If
                If k = BrotherRegisterList.Brother.USER_PASSWORD.Address Then
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(2) & " " & BrotherRegisterList.Brother.Mask(k)
                ElseIf k = BrotherRegisterList.Brother.USER_PASSWORD.Address + 1 Then
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & OTPPassword.Substring(0, 2) & " " & BrotherRegisterList.Brother.Mask(k)
                Else
                    RegString(RegLength) = Hex(k).PadLeft(4, "0") & " " & GlobalVariables.Device(deviceIndex).Buffer(k) & " " & BrotherRegisterList.Brother.Mask(k)
                End If
                If BrotherRegisterList.Brother.isOTP.Contains(k) Then
                    If (k = BrotherRegisterList.Brother.USER_PASSWORD.Address) Then
                        crcArray(crcArraylength) = "&H" & OTPPassword.Substring(2)
                        crcArraylength = crcArraylength + 1
                    ElseIf (k = BrotherRegisterList.Brother.USER_PASSWORD.Address + 1) Then
                        crcArray(crcArraylength) = "&H" & OTPPassword.Substring(0, 2)
                        crcArraylength = crcArraylength + 1
                    Else
                        crcArray(crcArraylength) = "&H" & GlobalVariables.Device(deviceIndex).Buffer(k)
                        crcArraylength = crcArraylength + 1
                    End If
                End If
                RegLength = RegLength + 1
            Next
        End If



        textOut.WriteLine("//*********************************")
        textOut.WriteLine("// Add comments here.")
        textOut.WriteLine("// Do not edit any line below CRC32")
        textOut.WriteLine("//*********************************")

        textOut.WriteLine("//CRC8  : 0x" + Bin2Hex(Int2Bin(CRC8(crcArray, crcArraylength), 8)).PadLeft(2, "0"))
        textOut.WriteLine("//CRC32 : 0x" + Hex(CalculateCRC32(RegString, RegLength)).PadLeft(8, "0"))
        For k = 0 To RegLength - 1
            textOut.WriteLine(RegString(k))
        Next k
        Finally
            textOut.Close()
        End Try
        targetFile.Dispose()
        targetFile = Nothing
    End Sub

#End Region
End Module
