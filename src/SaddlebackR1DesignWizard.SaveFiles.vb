Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save the setting of the selected loop to configuration file
    ''' </summary>
    ''' <returns>Return 0 if successful</returns>
    ''' <remarks></remarks>
    Private Function SaveFiles() As Integer
        'Save current setting of the selected loop into configuration file
        Const LINES As Integer = 4001
        Dim i As Integer
        Dim OutputFile As System.IO.StreamWriter = Nothing
        Dim Result As New DialogResult
        Dim pf As New SaveFileDialog
        Dim bufferCounter As Integer
        Dim lineString(LINES - 1) As String
        Dim lineCounter As Integer
        Dim saveFilesResult As Integer

        Dim arrayByte(LINES - 1) As Byte
        Dim byteCounter As Integer
        Dim loopNum As Integer
        byteCounter = 0
        Dim regKey As Microsoft.Win32.RegistryKey
        If Environment.Is64BitOperatingSystem Then
            regKey = Microsoft.Win32.RegistryKey.OpenBaseKey( _
                    Microsoft.Win32.RegistryHive.LocalMachine, _
                    Microsoft.Win32.RegistryView.Registry64)
        Else
            regKey = Microsoft.Win32.RegistryKey.OpenBaseKey( _
                    Microsoft.Win32.RegistryHive.LocalMachine, _
                    Microsoft.Win32.RegistryView.Registry32)
        End If

        Try
            Dim firmwareKey As Microsoft.Win32.RegistryKey

            With pf
                .DefaultExt = "txt"
                .Filter = "All Supported Files (*.txt; *.pcd)|*.txt;*.pcd|All Files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .Title = "Save File"
            End With
            'show the dialog
            Result = pf.ShowDialog

            'process the response
            If Result = Windows.Forms.DialogResult.OK Then
                If String.Equals(System.IO.Path.GetExtension(pf.FileName), ".pcd", StringComparison.OrdinalIgnoreCase) Then pf.FileName = System.IO.Path.ChangeExtension(pf.FileName, ".txt")
                DeviceInDesign.ConfigFile = pf.FileName

                'save register map first
                OutputFile = New System.IO.StreamWriter(pf.FileName)
                Dim regMapPassFrm As New SaddlebackR1RegMapPassword("User Password  0x")
                Dim userPassHex As String = "0000"
                If regMapPassFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    userPassHex = regMapPassFrm.txtPassword.Text
                End If
                regMapPassFrm.Dispose()

                Dim nullCultureInfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
                lineString(lineCounter) = "//CRC8  : 0x"
                lineCounter += 1
                lineString(lineCounter) = "//Config File Version : 2.0"
                lineCounter += 1
                lineString(lineCounter) = "//Device Family : SaddlebackR1"
                lineCounter += 1
                lineString(lineCounter) = "//Created Date : " & Date.Now.ToString("G", nullCultureInfo)
                lineCounter += 1
                lineString(lineCounter) = "//Created by : " & Windows.Forms.SystemInformation.UserName
                lineCounter += 1
                firmwareKey = regKey.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")

                lineString(lineCounter) = "//Company : " & firmwareKey.GetValue("RegisteredOrganization", "").ToString
                lineCounter += 1
                Dim hexString As String
                Dim byteString As String = ""
                If GlobalVariables.Board.UserLevel = "FAE" _
                Or GlobalVariables.Board.UserLevel = "ICDESIGN" _
                Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
                    For i = 0 To 3071
                        If SaddlebackR1RegisterList.SaddlebackR1.isOTP.Contains(i) Then
                            If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                arrayByte(byteCounter) = Hex2Int(userPassHex.Substring(2))
                                byteCounter += 1
                            ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                arrayByte(byteCounter) = Hex2Int(userPassHex.Substring(0, 2))
                                byteCounter += 1
                            ElseIf (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusEnd) Then 'OR L1 ()
                                '    'pack PMBus registers
                                '    'Function to create structure of register defined by PMBus Class
                                byteString = PMBusPackData(DeviceInDesign.Buffer, "SaddlebackR1", i, byteString)
                                '    'minimum length in PMBusCmd_TransitionRate is 8 bit.
                                '    'So if address is 0x10 (subinteger len =5), just use last 8 bits
                                If i = _
                                        SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_RESET_TRANSITION_RATE.Address _
                                Or i = _
                                SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_RESET_TRANSITION_RATE.Address Then

                                    If byteString.Length Mod 8 <> 0 Then
                                        byteString = byteString.PadLeft(CInt((Math.Truncate(byteString.Length / 8) * 8) + 8), CChar("0"))
                                    End If

                                    While byteString.Length >= 8
                                        hexString = Bin2Hex(byteString.Substring(byteString.Length - 8, 8))
                                        byteString = byteString.Substring(0, byteString.Length - 8)

                                        arrayByte(byteCounter) = Hex2Int(hexString)
                                        byteCounter += 1
                                    End While

                                End If


                            Else
                                arrayByte(byteCounter) = Hex2Int(DeviceInDesign.Buffer(i))
                                byteCounter += 1
                            End If
                        End If

                        If GlobalVariables.Board.Customer = "IXVEVO" Then
                            If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            Else
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            End If
                        Else
                            If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            Else
                                lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                            End If
                        End If
                        lineCounter += 1
                    Next i
                Else
                    For i = 0 To 3071
                        If Not (i >= SaddlebackR1RegisterList.SaddlebackR1.ComTrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.ComTrimEnd Or _
                                i >= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimEnd _
                         Or i >= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimEnd) Then
                            If SaddlebackR1RegisterList.SaddlebackR1.isOTP.Contains(i) Then
                                If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                    arrayByte(byteCounter) = Hex2Int(userPassHex.Substring(2))
                                    byteCounter += 1
                                ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                    arrayByte(byteCounter) = Hex2Int(userPassHex.Substring(0, 2))
                                    byteCounter += 1
                                ElseIf (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_PMBusEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_PMBusEnd) Then 'OR L1 ()
                                    '    'pack PMBus registers
                                    '    'Function to create structure of register defined by PMBus Class
                                    byteString = PMBusPackData(DeviceInDesign.Buffer, "SaddlebackR1", i, byteString)
                                    '    'minimum length in PMBusCmd_TransitionRate is 8 bit.
                                    '    'So if address is 0x10 (subinteger len =5), just use last 8 bits
                                    If i = _
                                            SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_RESET_TRANSITION_RATE.Address _
                                    Or i = _
                                    SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_RESET_TRANSITION_RATE.Address Then

                                        If byteString.Length Mod 8 <> 0 Then
                                            byteString = byteString.PadLeft(CInt((Math.Truncate(byteString.Length / 8) * 8) + 8), CChar("0"))
                                        End If

                                        While byteString.Length >= 8
                                            hexString = Bin2Hex(byteString.Substring(byteString.Length - 8, 8))
                                            byteString = byteString.Substring(0, byteString.Length - 8)

                                            arrayByte(byteCounter) = Hex2Int(hexString)
                                            byteCounter += 1
                                        End While

                                    End If


                                Else
                                    arrayByte(byteCounter) = Hex2Int(DeviceInDesign.Buffer(i))
                                    byteCounter += 1
                                End If
                            End If

                            If GlobalVariables.Board.Customer = "IXVEVO" Then
                                If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                Else
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                End If
                            Else
                                If i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address Then 'lower byte [64]
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                ElseIf i = SaddlebackR1RegisterList.SaddlebackR1.USER_PASSWORD.Address + 1 Then 'upper byte [65]
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & userPassHex.Substring(0, 2) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                Else
                                    lineString(lineCounter) = Hex(i).PadLeft(4, CChar("0")) & " " & DeviceInDesign.Buffer(i) & " " & SaddlebackR1RegisterList.SaddlebackR1.Mask(i)
                                End If
                            End If
                            lineCounter += 1
                        End If
                    Next i
                End If

                lineString(0) = "//CRC8  : 0x" & Bin2Hex(Int2Bin(CRC8(arrayByte, byteCounter), 8)).PadLeft(2, CChar("0"))
                OutputFile.WriteLine("//*********************************")
                OutputFile.WriteLine("// Add comments here.")
                OutputFile.WriteLine("// Do not edit any line below CRC32")
                OutputFile.WriteLine("//*********************************")
                OutputFile.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(lineString, lineCounter)).PadLeft(8, CChar("0")))

                For i = 0 To lineCounter - 1
                    OutputFile.WriteLine(lineString(i))
                Next i

                OutputFile.Close()

                'save design file
                OutputFile = New System.IO.StreamWriter(System.IO.Path.ChangeExtension(pf.FileName, ".pcd"))

                OutputFile.WriteLine("// BelbeTia Design File - Version 4", nullCultureInfo)
                OutputFile.WriteLine("// Culture " & Threading.Thread.CurrentThread.CurrentCulture.Name & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, nullCultureInfo)
                OutputFile.WriteLine("Board : " & DeviceInDesign.DeviceText, nullCultureInfo)

                For loopNum = 0 To GlobalVariables.TotalDevice - 1
                    ' The device being designed takes its own section, and every other device its own
                    ' settings.
                    Dim deviceToSave As DeviceClass = If(loopNum = SelectedDeviceIndex, DeviceInDesign, GlobalVariables.Device(loopNum))
                    OutputFile.WriteLine("//", nullCultureInfo)
                    OutputFile.WriteLine("// Device No. " & (loopNum + 1).ToString, nullCultureInfo)
                    OutputFile.WriteLine("//", nullCultureInfo)
                    OutputFile.WriteLine("// DeviceClass", nullCultureInfo)
                    Dim p As System.Type
                    p = GetType(DeviceClass)
                    Dim strings As New List(Of String)
                    Dim info As System.Reflection.PropertyInfo()
                    info = p.GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                    Dim varName As String
                    Dim varValue As Object
                    Dim pi As System.Reflection.PropertyInfo
                    For Each pi In info
                        varName = pi.Name
                        If strings.Contains(varName) = False Then
                            Select Case varName
                                Case "BufferLoadDesign"
                                Case "Buffer"
                                    Dim k As Integer
                                    Dim tempString As String
                                    Dim regCount As Integer

                                    regCount = 3072 \ 16

                                    OutputFile.WriteLine("Buffer:")

                                    For k = 0 To regCount - 1
                                        tempString = deviceToSave.Buffer(k * 16)
                                        For bufferCounter = 1 To 15
                                            tempString &= " " & deviceToSave.Buffer(k * 16 + bufferCounter)
                                        Next
                                        OutputFile.Write(tempString & vbCrLf, nullCultureInfo)
                                    Next

                                Case "i2cOK", "MuxedReadOnly", "PhaseCurrent", "UserMtpLeft", "MfrMtpLeft", "UserMtpPtr", _
                                "MfrMtpPtr", "MtpFlag", "MinMax", "maxPhaseConfig", "i2cTemp1", "i2cTemp2", "i2cVcc", _
                                "phaseFault", "i2cVdrv", "Vin", "Vaux", "Vaux2", "UserInputVin", "UserInputIoutMax", _
                                "LocalBuffer", "UserInputAddrOffset", "WizardError", "loadDefaultValues"

                                    'These variables are not saved

                                Case Else
                                    varValue = pi.GetValue(deviceToSave, Nothing)
                                    OutputFile.WriteLine(varName & ": " & If(varValue Is Nothing, "Nothing", varValue.ToString))
                            End Select
                            strings.Add(varName)

                        End If
                    Next

                    For i = 0 To deviceToSave.NumberOfLoops - 1
                        OutputFile.WriteLine("//", nullCultureInfo)
                        OutputFile.WriteLine("// LoopClass" & (i + 1), nullCultureInfo)
                        Dim p2 As System.Type
                        p2 = GetType(DeviceClass.LoopClass)
                        Dim info2 As System.Reflection.PropertyInfo()
                        info2 = p2.GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                        Dim varName2 As String
                        Dim varValue2 As Object
                        Dim ppi As System.Reflection.PropertyInfo
                        Dim outputString As String

                        For Each ppi In info2
                            varName2 = ppi.Name
                            Select Case varName2
                                Case "FailCode", "LoopState", "LoopStatus", "PMBusOK", "PMBusReadBuffer", "VoutMode", _
                                    "smbAlert", "ChipEnable", "SwitcherType"
                                    'These variables are not saved
                                Case "PresetPIDLoadDesign", "PresetATALoadDesign"
                                    'These variables are not to be saved
                                Case "PresetPIDs"
                                    OutputFile.WriteLine("PresetPIDs:")
                                    For j As Integer = 0 To 9
                                        outputString = deviceToSave.LoopNumber(i).PresetPIDs(j).Kp & " " & _
                                        deviceToSave.LoopNumber(i).PresetPIDs(j).Ki & " " & _
                                        deviceToSave.LoopNumber(i).PresetPIDs(j).Kd & " " & _
                                        deviceToSave.LoopNumber(i).PresetPIDs(j).Kpole1 & " " & _
                                        deviceToSave.LoopNumber(i).PresetPIDs(j).Kpole2
                                        OutputFile.Write(outputString & vbCrLf, nullCultureInfo)
                                    Next
                                Case "PresetATAs"
                                    OutputFile.WriteLine("PresetATAs:")
                                    For j As Integer = 0 To 9
                                        outputString = deviceToSave.LoopNumber(i).PresetATAs(j).P & " " & _
                                        deviceToSave.LoopNumber(i).PresetATAs(j).D & " " & _
                                        deviceToSave.LoopNumber(i).PresetATAs(j).Hth & " " & _
                                        deviceToSave.LoopNumber(i).PresetATAs(j).Lth & " " & _
                                        deviceToSave.LoopNumber(i).PresetATAs(j).Shape & " " & _
                                        deviceToSave.LoopNumber(i).PresetATAs(j).DiodeBrake
                                        OutputFile.Write(outputString & vbCrLf, nullCultureInfo)
                                    Next
                                Case Else
                                    varValue2 = ppi.GetValue(deviceToSave.LoopNumber(i), Nothing)
                                    OutputFile.WriteLine(varName2 & ": " & If(varValue2 Is Nothing, "Nothing", varValue2.ToString))
                            End Select
                        Next
                    Next

                Next loopNum
                OutputFile.Close()
            Else
                saveFilesResult = -1 'user didn't click 'save'
            End If
            pf.Dispose()
            pf = Nothing
        Catch ex As Exception
            If OutputFile IsNot Nothing Then OutputFile.Close()
            saveFilesResult = -1
        End Try
        Return saveFilesResult
    End Function

End Class
