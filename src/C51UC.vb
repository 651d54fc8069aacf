''' <summary>
''' A user control for a device's over-temperature warning threshold (PMBus command 0x51), which the
''' help text calls OT_WARN_LIMIT. UpdateUC decodes a two-byte register image into the trackbar and
''' then sets the trackbar range for the selected device family. The Read button fetches the live
''' value, and the Write button sends the trackbar value only if it does not exceed the limit read
''' from command 0x4F. All of them work on the globally selected device and loop, and CustomizeUC
''' fills the help box for that device's family.
''' </summary>
Public Class C51UC
    ''' <summary>
    ''' C51UC : OT_WARN_LIMIT
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' The high byte's bits come first, so the string runs from the most significant bit to
            ' the least.
            Dim fullString As String = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Dim expString As String = fullString.Substring(5)
            Dim mantString As String = fullString.Substring(0, 5)
            Dim Temp As Single
            ' The trailing part (everything after the first five characters) is scaled by 2 raised
            ' to the leading five characters. If each byte gives eight characters, this is an
            ' 11-bit value times 2 to a 5-bit power.
            Temp = Sbin2Sng(expString) * 2 ^ Sbin2Sng(mantString)

            ' This is checked against whatever Maximum the trackbar had before the family-specific
            ' range below is applied.
            If (Temp > trkOvtpThresh.Maximum) Then
                trkOvtpThresh.Value = trkOvtpThresh.Maximum
            Else
                trkOvtpThresh.Value = CInt(Temp)
            End If
            lblOvtpThresh.Text = "VR_HOT : " & trkOvtpThresh.Value.ToString & " " & ChrW(176) & "C"
            picRead.Image = Nothing
            picWrite.Image = Nothing

            ' The range is set after Value, so a WinForms TrackBar pulls Value down when the new
            ' Maximum is lower. For example, a value of 150 becomes 134 when the TRIMTEMP mode
            ' applies.
            Dim RegisterValue As Integer = 0
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    trkOvtpThresh.Maximum = 255
                    trkOvtpThresh.Minimum = 0
                Case "Evsanor", "EvsanorR1"
                    ' Loop 0 reads the TSEN1 mode register, and any other loop reads TSEN2. A
                    ' register value of 0 gives a ceiling of 134, and anything else gives 158.
                    If SelectedLoopIndex = 0 Then
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN1)
                    Else
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN2)
                    End If

                    If RegisterValue = 0 Then ' TRIMTEMP
                        trkOvtpThresh.Maximum = 134
                    Else
                        trkOvtpThresh.Maximum = 158
                    End If

                Case "Saddleback"
                    If SelectedLoopIndex = 0 Then
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1)
                    Else
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2)
                    End If

                    If RegisterValue = 0 Then ' TRIMTEMP
                        trkOvtpThresh.Maximum = 134
                    Else
                        trkOvtpThresh.Maximum = 158
                    End If
                Case "SaddlebackR1"
                    If SelectedLoopIndex = 0 Then
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1)
                    Else
                        RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2)
                    End If

                    If RegisterValue = 0 Then ' TRIMTEMP
                        trkOvtpThresh.Maximum = 134
                    Else
                        trkOvtpThresh.Maximum = 158
                    End If
                Case "SugarloafR0", "SugarloafR1"
                    trkOvtpThresh.Maximum = 255

            End Select
            ' The label is rebuilt so it shows Value as clamped by the new range.
            lblOvtpThresh.Text = "VR_HOT : " & trkOvtpThresh.Value.ToString & " " & ChrW(176) & "C"
        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim ReadBuffer(1) As Byte
        ' The stored address is doubled into the byte placed on the bus, so 0x40 becomes 0x80.
        ' Both buttons do this.
        Dim PMBusAddress As Byte = CByte((Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2))

        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' UsbError is a shared status that the bus call sets, so it must be checked right after
        ' the read.
        ReadBuffer = pmbReadWord(PMBusAddress, &H51)

        If UsbError = 0 Then
            Dim Ans As Integer
            picRead.Image = My.Resources.Ok
            ' Only the low byte is used, read as whole degrees, and it is clamped into the current
            ' range. For example, a reading of 200 with a maximum of 158 shows 158.
            Ans = CInt(ReadBuffer(0))
            If Ans < trkOvtpThresh.Minimum Then
                Ans = trkOvtpThresh.Minimum
            ElseIf Ans > trkOvtpThresh.Maximum Then
                Ans = trkOvtpThresh.Maximum
            End If
            trkOvtpThresh.Value = Ans
            lblOvtpThresh.Text = "VR_HOT : " & trkOvtpThresh.Value.ToString & " " & ChrW(176) & "C"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim Error_Renamed As Integer

        Dim PMBusAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        Dim OTWarnLimitToWrite As Integer

        ' The limit from command 0x4F is read fresh on every write. If that read fails, nothing is
        ' written.
        Dim OTFaultLimit As Integer = pmbReadWord(PMBusAddress, &H4F)(0)
        If UsbError <> 0 Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If
        ' An equal value is allowed. For example, a limit of 125 accepts 125 but rejects 130.
        If (OTFaultLimit < trkOvtpThresh.Value) Then
            MsgBox("OT_WARN_LIMIT should be less than or equal to OT_FAULT_LIMIT." & ControlChars.NewLine & "OT_FAULT_LIMIT :" & OTFaultLimit.ToString & ChrW(176) & "C")
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If
        OTWarnLimitToWrite = trkOvtpThresh.Value
        ' The value goes in the low byte and the high byte is 0, which matches the exponent-0
        ' format described in the help text.
        Error_Renamed = pmbWriteWord(PMBusAddress, &H51, CByte(OTWarnLimitToWrite), 0)

        If Error_Renamed = 0 Then
            picWrite.Image = My.Resources.Ok
            lblOvtpThresh.Text = "VR_HOT : " & trkOvtpThresh.Value.ToString & " " & ChrW(176) & "C"
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub trkOvtpThresh_Scroll(sender As System.Object, e As System.EventArgs) Handles trkOvtpThresh.Scroll
        lblOvtpThresh.Text = "VR_HOT : " & trkOvtpThresh.Value.ToString & " " & ChrW(176) & "C"
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        ' Families not listed here leave the help box empty. The box is made read-only in every
        ' case.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The OT_WARN_LIMIT command set the temperature, in degrees Celsius, of the device  " & _
                                           "at which it should indicate an Overtemperature Warning Alarm. This command has two data bytes formatted " & _
                                           "in the Linear Data format. Manhattan supports a resolution of 1 deg. C, for this command, implying that the " & _
                                           "data word must have an exponent of 0.")

            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The OT_WARN_LIMIT command sets the threshold, in degrees Celsius, for the Overtemperature Warning alarm. " & _
                                           "The two data bytes are formatted in the 11 Bit Linear Data format, with only a fixed exponent of 0 supported.")
                AppendRegularText(txtHelp, "The range is 0 to 255°C, with a resolution of 1°C.  ")
                AppendBoldText(txtHelp, "OT_WARN_LIMIT should be less than or equal to OT_FAULT_LIMIT.")
        End Select
        txtHelp.ReadOnly = True
    End Sub
End Class
