Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports System.Globalization
Imports System.Reflection
Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    Private Function SaveFiles() As Integer
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim configstrings(4000) As String
        Dim i As Integer
        Dim configLines As Integer = 0
        Dim configArrayLine As Integer = 1
        Dim configArray(4000) As Byte ' Hold the configuration for CRC8
        Dim configArrayIndex As Integer = 0
        Dim error_code As Integer = 0
        Const ConfigFileVersion As String = "2.0"
        Dim PMBusData As String
        Dim sw As StreamWriter = Nothing
        Dim file As StreamWriter = Nothing

        Dim reg As RegistryKey
        If Environment.Is64BitOperatingSystem = True Then
            reg = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        Else
            reg = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
        End If

        Try
            With SaveFileDialog1
                .DefaultExt = "txt"
                .Filter = "All Supported Files (*.txt; *.pcd)|*.txt;*.pcd|All Files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
            End With
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Dim ConfigFileName As String = SaveFileDialog1.FileName
                If ConfigFileName.EndsWith(".pcd", StringComparison.OrdinalIgnoreCase) Then
                    ConfigFileName = Path.ChangeExtension(ConfigFileName, ".txt")
                End If
                DeviceInDesign.ConfigFile = ConfigFileName
                sw = New StreamWriter(ConfigFileName) 'Create or open an existing file

                Dim DialogForm As New SaddlebackRegMapPassword("User Password  0x")
                Dim strValue As String = "0000"
                If DialogForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    strValue = DialogForm.txtPassword.Text
                End If
                DialogForm.Dispose()

                Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("en-us")

                configstrings(configLines) = ("//CRC8  : 0x")
                configLines += 1

                configstrings(configLines) = "//Config File Version : " & ConfigFileVersion
                configLines += 1
                configstrings(configLines) = "//Device Family : Saddleback"
                configLines += 1
                configstrings(configLines) = "//Created Date : " & System.DateTime.Now.ToString("G", ci)
                configLines += 1
                configstrings(configLines) = "//Created by : " & System.Windows.Forms.SystemInformation.UserName
                configLines += 1
                Dim Key As RegistryKey
                Key = reg.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                configstrings(configLines) = "//Company : " & Key.GetValue("RegisteredOrganization", "").ToString
                Key.Close()
                configLines += 1
                PMBusData = ""
                If GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
                    For i = 0 To 3071
                        If SaddlebackRegisterList.Saddleback.isOTP.Contains(i) Then 'if this is an OTP bit
                            If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then 'if this is the high password
                                configArray(configArrayIndex) = Hex2Int(strValue.Substring(2))
                                configArrayIndex += 1
                            ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then 'if this is the low password
                                configArray(configArrayIndex) = Hex2Int(strValue.Substring(0, 2))
                                configArrayIndex += 1
                            ElseIf i >= SaddlebackRegisterList.Saddleback.L0_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L0_PMBusEnd Or i >= SaddlebackRegisterList.Saddleback.L1_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L1_PMBusEnd Then
                                PMBusData = PMBusPackData(DeviceInDesign.Buffer, "Saddleback", i, PMBusData)
                                If i = SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                    Dim DummyData As String
                                    If PMBusData.Length Mod 8 <> 0 Then
                                        PMBusData = PMBusData.PadLeft(((PMBusData.Length \ 8) * 8) + 8, "0")
                                    End If
                                    While PMBusData.Length >= 8
                                        DummyData = Bin2Hex(PMBusData.Substring(PMBusData.Length - 8, 8))
                                        PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                        configArray(configArrayIndex) = Hex2Int(DummyData)
                                        configArrayIndex += 1
                                    End While
                                End If
                            Else
                                configArray(configArrayIndex) = Hex2Int(DeviceInDesign.Buffer(i))
                                configArrayIndex += 1
                            End If
                        End If
                        If GlobalVariables.Board.Customer = "IXVEVO" Then
                            If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            Else
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            End If
                        Else
                            If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            Else
                                configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                            End If
                        End If
                        configLines += 1
                    Next
                Else
                    For i = 0 To 3071
                        If Not (i >= SaddlebackRegisterList.Saddleback.ComTrimStart And i <= SaddlebackRegisterList.Saddleback.ComTrimEnd Or i >= SaddlebackRegisterList.Saddleback.L0_TrimStart And i <= SaddlebackRegisterList.Saddleback.L0_TrimEnd Or i >= SaddlebackRegisterList.Saddleback.L1_TrimStart And i <= SaddlebackRegisterList.Saddleback.L1_TrimEnd) Then
                            If SaddlebackRegisterList.Saddleback.isOTP.Contains(i) Then 'if this is an OTP bit
                                If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then 'if this is the high password
                                    configArray(configArrayIndex) = Hex2Int(strValue.Substring(2))
                                    configArrayIndex += 1
                                ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then 'if this is the low password
                                    configArray(configArrayIndex) = Hex2Int(strValue.Substring(0, 2))
                                    configArrayIndex += 1
                                ElseIf i >= SaddlebackRegisterList.Saddleback.L0_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L0_PMBusEnd Or i >= SaddlebackRegisterList.Saddleback.L1_PMBusStart And i <= SaddlebackRegisterList.Saddleback.L1_PMBusEnd Then
                                    PMBusData = PMBusPackData(DeviceInDesign.Buffer, "Saddleback", i, PMBusData)
                                    If i = SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE.Address Or i = SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE.Address Then
                                        Dim DummyData As String
                                        If PMBusData.Length Mod 8 <> 0 Then
                                            PMBusData = PMBusData.PadLeft(((PMBusData.Length \ 8) * 8) + 8, "0")
                                        End If
                                        While PMBusData.Length >= 8
                                            DummyData = Bin2Hex(PMBusData.Substring(PMBusData.Length - 8, 8))
                                            PMBusData = PMBusData.Substring(0, PMBusData.Length - 8)
                                            configArray(configArrayIndex) = Hex2Int(DummyData)
                                            configArrayIndex += 1
                                        End While
                                    End If
                                Else
                                    configArray(configArrayIndex) = Hex2Int(DeviceInDesign.Buffer(i))
                                    configArrayIndex += 1
                                End If
                            End If
                            If GlobalVariables.Board.Customer = "IXVEVO" Then
                                If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                Else
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                End If
                            Else
                                If i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address Then
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                ElseIf i = SaddlebackRegisterList.Saddleback.USER_PASSWORD.Address + 1 Then
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & strValue.Substring(0, 2) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                Else
                                    configstrings(configLines) = Hex(i).PadLeft(4, "0") & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackRegisterList.Saddleback.Mask(i)
                                End If
                            End If
                            configLines += 1
                        End If
                    Next
                End If
                configstrings(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(configArray, configArrayIndex), 8)).PadLeft(2, "0")
                sw.WriteLine("//*********************************")
                sw.WriteLine("// Add comments here.")
                sw.WriteLine("// Do not edit any line below CRC32")
                sw.WriteLine("//*********************************")

                sw.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(configstrings, configLines)).PadLeft(8, "0"))

                For i = 0 To configLines - 1
                    sw.WriteLine(configstrings(i))
                Next i

                sw.Close()

                file = New StreamWriter(ConfigFileName.Replace(".txt", ".pcd")) 'Create or open an existing file

                file.WriteLine("// BelbeTia Design File - Version 4", ci)
                file.WriteLine("// Culture " & System.Threading.Thread.CurrentThread.CurrentCulture.Name & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ci)

                file.WriteLine("Board : " & DeviceInDesign.DeviceText, ci)

                Dim Iteration As Integer
                For Iteration = 0 To GlobalVariables.TotalDevice - 1
                    ' The device being designed takes its own section, and every other device its own
                    ' settings.
                    Dim DeviceToSave As DeviceClass = If(Iteration = SelectedDeviceIndex, DeviceInDesign, GlobalVariables.Device(Iteration))
                    file.WriteLine("//", ci)
                    file.WriteLine("// Device No. " & (Iteration + 1).ToString, ci)
                    file.WriteLine("//", ci)

                    file.WriteLine("// DeviceClass", ci)
                    Dim Name As String
                    Dim variable As Object

                    Dim DeviceClassType As Type = GetType(DeviceClass)
                    Dim props As List(Of String) = New List(Of String)()
                    For Each propertyInfo In DeviceClassType.GetProperties(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                        Name = propertyInfo.Name

                        If Not props.Contains(Name) Then
                            Select Case Name
                                Case "BufferLoadDesign"
                                Case "Buffer"
                                    Dim i2cBufferAddr As Integer = &HC0
                                    file.WriteLine("Buffer:")
                                    For i = 0 To i2cBufferAddr - 1
                                        PMBusData = DeviceToSave.Buffer(i * 16)
                                        For j = 1 To 15
                                            PMBusData = String.Concat(PMBusData, " ", DeviceToSave.Buffer(i * 16 + j))
                                        Next
                                        file.Write(PMBusData & ControlChars.CrLf, ci)
                                    Next
                                Case "i2cOK" 'The i2cAddress arrays is too big for saving
                                Case "MuxedReadOnly"
                                Case "PhaseCurrent" 'This is a constant
                                Case "UserMtpLeft"
                                Case "MfrMtpLeft"
                                Case "UserMtpPtr"
                                Case "MfrMtpPtr"
                                Case "MtpFlag"
                                Case "MinMax"
                                Case "maxPhaseConfig"
                                Case "i2cTemp1"
                                Case "i2cTemp2"
                                Case "i2cVcc"
                                Case "phaseFault"
                                Case "i2cVdrv"
                                Case "Vin"
                                Case "Vaux"
                                Case "Vaux2"
                                Case "UserInputVin"
                                Case "UserInputIoutMax"
                                Case "LocalBuffer" 'local buffer is a duplicate of Buffer, so do not save it
                                Case "UserInputAddrOffset"
                                Case "WizardError" 'Do not save the instance variable in WizardError
                                Case "loadDefaultValues"
                                Case Else
                                    variable = propertyInfo.GetValue(DeviceToSave, Nothing)
                                    file.WriteLine(Name & ": " & If(variable Is Nothing, "Nothing", variable.ToString))
                            End Select
                            props.Add(Name)
                        End If
                    Next
                    For i = 0 To DeviceToSave.NumberOfLoops - 1
                        file.WriteLine("//", ci)
                        file.WriteLine("// LoopClass" & (i + 1), ci)
                        Dim LoopClassType As Type = GetType(DeviceClass.LoopClass)
                        For Each propertyInfo In LoopClassType.GetProperties(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            Name = propertyInfo.Name
                            Select Case Name
                                Case "FailCode" 'This is an readonly array
                                Case "LoopState" 'This is an readonly array
                                Case "LoopStatus" 'This is an readonly array
                                Case "PMBusOK"
                                Case "PMBusReadBuffer"
                                Case "VoutMode"
                                Case "smbAlert"
                                Case "ChipEnable"
                                Case "SwitcherType"
                                Case "PresetPIDLoadDesign"
                                Case "PresetPIDs"
                                    Dim k As Integer
                                    file.WriteLine("PresetPIDs:")
                                    For k = 0 To 9
                                        PMBusData = DeviceToSave.LoopNumber(i).PresetPIDs(k).Kp & " " & DeviceToSave.LoopNumber(i).PresetPIDs(k).Ki & " " & DeviceToSave.LoopNumber(i).PresetPIDs(k).Kd & " " & DeviceToSave.LoopNumber(i).PresetPIDs(k).Kpole1 & " " & DeviceToSave.LoopNumber(i).PresetPIDs(k).Kpole2
                                        file.Write(PMBusData & ControlChars.CrLf, ci)
                                    Next
                                Case "PresetATALoadDesign"
                                Case "PresetATAs"
                                    Dim k As Integer
                                    file.WriteLine("PresetATAs:")
                                    For k = 0 To 9
                                        PMBusData = DeviceToSave.LoopNumber(i).PresetATAs(k).P & " " & DeviceToSave.LoopNumber(i).PresetATAs(k).D & " " & DeviceToSave.LoopNumber(i).PresetATAs(k).Hth & " " & DeviceToSave.LoopNumber(i).PresetATAs(k).Lth & " " & DeviceToSave.LoopNumber(i).PresetATAs(k).Shape & " " & DeviceToSave.LoopNumber(i).PresetATAs(k).DiodeBrake
                                        file.Write(PMBusData & ControlChars.CrLf, ci)
                                    Next
                                Case Else
                                    variable = propertyInfo.GetValue(DeviceToSave.LoopNumber(i), Nothing)
                                    file.WriteLine(Name & ": " & If(variable Is Nothing, "Nothing", variable.ToString))
                            End Select
                        Next


                    Next

                Next

                file.Close()
            Else
                error_code = -1
            End If

            SaveFileDialog1.Dispose()
            SaveFileDialog1 = Nothing

        Catch ex As Exception
            error_code = -1
        Finally
            If sw IsNot Nothing Then sw.Close()
            If file IsNot Nothing Then file.Close()
            reg.Close()
        End Try

        Return error_code

    End Function

End Class
