Imports System.Math

Public Class C4FUC

#Region "Variable Declarations"

#Region "Properties"

    '-----------------------------------------------------------------------
    'Property Name: UpdateUC
    'Input        : value -  Data word returned from the OT_FAULT_LIMIT command.

    'Processing   : Decodes the Linear Data format value, updates the track bar
    '               and its label, and sets the track bar range according to
    '               the selected device family.
    '               
    'Output       : None.
    '-----------------------------------------------------------------------
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            'Format data received in Linear Data Format for OT_FAULT_LIMIT

            Dim ExpBin As String
            Dim MantBin As String
            Dim Thresh As Single

            ' The device returns the low byte first, so value(1) is placed ahead of value(0) to
            ' build the word in bit order. For example, bytes 64h, 00h give the word 0064h.
            Dim _DataBin As String = (Byte2Bin(value(1)) + Byte2Bin(value(0)))

            ' Linear Data format keeps the exponent in the top 5 bits and the mantissa in the low
            ' 11 bits. The result is mantissa * 2^exponent, so exponent 0 with mantissa 100 gives
            ' 100 C.
            MantBin = _DataBin.Substring(5)
            ExpBin = _DataBin.Substring(0, 5)

            Thresh = (Sbin2Sng(MantBin) * 2 ^ (Sbin2Sng(ExpBin)))

            ' Only the upper bound is clamped here, and against the Maximum in effect before the
            ' family ranges below are applied.
            If Thresh > trkOvtpThresh.Maximum Then
                trkOvtpThresh.Value = trkOvtpThresh.Maximum
            Else
                ' CInt rounds halves to the nearest even number, so a fractional limit such as
                ' 100.5 (mantissa 201, exponent -1) shows as 100.
                trkOvtpThresh.Value = CInt(Thresh)
            End If


            lblOvtpThresh.Text = "OTP : " + trkOvtpThresh.Value.ToString + " " + ChrW(176) + "C"

            'Display Image As Blank
            picRead.Image = Nothing
            picWrite.Image = Nothing

            Dim regdata As Integer = 0


            ' Families not listed here, such as ManhattanSVID, keep whatever range the track bar
            ' already has.
            Select Case Device(SelectedDeviceIndex).Family

                Case "Manhattan"
                    trkOvtpThresh.Maximum = 255
                    trkOvtpThresh.Minimum = 0
                Case "Evsanor", "EvsanorR1"
                    ' Loop 0 uses the TSEN1 mode register and any other loop uses TSEN2.
                    If SelectedLoopIndex = 0 Then
                        regdata = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN1)
                    Else
                        regdata = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN2)
                    End If
                    ' A mode register value of 0 caps the slider at 134 C. Any other value allows
                    ' up to 158 C.
                    If regdata = 0 Then
                        trkOvtpThresh.Maximum = 134
                    Else
                        trkOvtpThresh.Maximum = 158
                    End If
                Case "Saddleback", "SaddlebackR1"
                    If SelectedLoopIndex = 0 Then
                        regdata = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1)
                    Else
                        regdata = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2)
                    End If
                    If regdata = 0 Then
                        trkOvtpThresh.Maximum = 134
                    Else
                        trkOvtpThresh.Maximum = 158
                    End If
                Case "SugarloafR0", "SugarloafR1"
                    trkOvtpThresh.Maximum = 255
            End Select

            If Thresh > trkOvtpThresh.Maximum Then
                trkOvtpThresh.Value = trkOvtpThresh.Maximum
            Else
                trkOvtpThresh.Value = CInt(Thresh)
            End If
            lblOvtpThresh.Text = "OTP : " + trkOvtpThresh.Value.ToString + " " + ChrW(176) + "C"

        End Set
    End Property

#End Region
#End Region

    '-----------------------------------------------------------------------
    'Function Name: btnRead_Click
    'Input        : sender - Control instance that has raised the event.
    '               e      - Any arguments passed by the control to this event.
    'Processing   : On a valid action by the user over this control, appropriate 
    '               Read requests are sent to the devices and the response for the 
    '               Read request is updated on the GUI
    'Output       : None
    '-----------------------------------------------------------------------
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim _DataWord As Byte() = New Byte(1) {}
        ' The 7-bit PMBus address is shifted left one bit to form the bus address byte. An address
        ' above 127 overflows the Byte and raises an exception.
        Dim SlaveAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim MantBin As String
        Dim ExpBin As String
        Dim DataBin As String
        Dim Thresh As Single
        Dim regdata As Integer = 0

        'Display Image As Blank
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read OT_FAULT_LIMIT command
        _DataWord = pmbReadWord(SlaveAddress, &H4F)

        ' Success is judged by the global UsbError left by pmbReadWord, not by the returned bytes.
        If (UsbError = 0) Then
            'Display Image As Check
            picRead.Image = My.Resources.Ok

            ' The decode is the same as in UpdateUC: high byte first, 5-bit exponent and 11-bit
            ' mantissa.
            DataBin = (Byte2Bin(_DataWord(1)) + Byte2Bin(_DataWord(0)))

            MantBin = DataBin.Substring(5)
            ExpBin = DataBin.Substring(0, 5)

            Thresh = (Sbin2Sng(MantBin) * 2 ^ (Sbin2Sng(ExpBin)))

            ' A reading below Minimum is raised to Minimum and the family range is left as it is.
            ' Only in-range readings refresh the range before Value is set.
            If Thresh < trkOvtpThresh.Minimum Then
                Thresh = trkOvtpThresh.Minimum
            Else
                Select Case Device(SelectedDeviceIndex).Family

                    Case "Manhattan"
                        trkOvtpThresh.Maximum = 255
                        trkOvtpThresh.Minimum = 0
                    Case "Evsanor", "EvsanorR1"
                        If SelectedLoopIndex = 0 Then
                            regdata = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN1)
                        Else
                            regdata = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.CNFG_TSEN_SEL_MODE_TSEN2)
                        End If
                        If regdata = 0 Then
                            trkOvtpThresh.Maximum = 134
                        Else
                            trkOvtpThresh.Maximum = 158
                        End If
                    Case "Saddleback", "SaddlebackR1"
                        If SelectedLoopIndex = 0 Then
                            regdata = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1)
                        Else
                            regdata = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2)
                        End If
                        If regdata = 0 Then
                            trkOvtpThresh.Maximum = 134
                        Else
                            trkOvtpThresh.Maximum = 158
                        End If
                    Case "SugarloafR0", "SugarloafR1"
                        trkOvtpThresh.Maximum = 255
                End Select


            End If

            If Thresh > trkOvtpThresh.Maximum Then
                Thresh = trkOvtpThresh.Maximum
            End If

            trkOvtpThresh.Value = CInt(Thresh)
            lblOvtpThresh.Text = "OTP : " + trkOvtpThresh.Value.ToString + " " + ChrW(176) + "C"
        Else
            'Display Image As Cross
            picRead.Image = My.Resources.Close
        End If

    End Sub

    '-----------------------------------------------------------------------
    'Function Name: btnWrite_Click
    'Input        : sender - Control instance that has raised the event.
    '               e      - Any arguments passed by the control to this event.
    'Processing   : On a valid action by the user over this control, appropriate 
    '               Write requests are sent to the devices and the response for the 
    '               Write request is updated on the GUI
    'Output       : None
    '-----------------------------------------------------------------------
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        Dim SlaveAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim ErrorTemp As Integer
        Dim VolTempHex As Integer
        Dim OvtpThreshLsb As Byte
        Dim OvtpThreshMsb As Byte
        Dim WarnLimit As Integer

        'Display Image As Blank
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read OT_WARN_LIMIT command
        Dim _DataWord As Byte() = pmbReadWord(SlaveAddress, &H51)

        If (UsbError <> 0) Then
            'Display Image As Cross
            picWrite.Image = My.Resources.Close
            Return
        End If

        ' Only the low byte of OT_WARN_LIMIT is used, so the warning limit is taken as whole
        ' degrees with exponent 0.
        WarnLimit = _DataWord(0)
        VolTempHex = trkOvtpThresh.Value

        ' The slider value is sent as the mantissa with exponent 0. For example, 150 gives LSB 96h
        ' and MSB 00h. Up to 255 the MSB is always 0.
        OvtpThreshLsb = (VolTempHex Mod 256)
        OvtpThreshMsb = (VolTempHex \ 256)

        ' The check runs before any write, so a limit below the warning limit never reaches the
        ' device.
        If (trkOvtpThresh.Value < WarnLimit) Then
            MsgBox("OT_FAULT_LIMIT should be greater than or equal to OT_WARN_LIMIT." + vbNewLine + "OT_WARN_LIMIT: " + WarnLimit.ToString + "°C")
            picWrite.Image = My.Resources.Close
            Return
        End If


        'Write OT_FAULT_LIMIT command
        ErrorTemp = pmbWriteWord(SlaveAddress, &H4F, OvtpThreshLsb, OvtpThreshMsb)

        ' pmbWriteWord returns 0 when the write was accepted.
        If (ErrorTemp = 0) Then
            'Display Image As Check
            picWrite.Image = My.Resources.Ok
        Else
            'Display Image As Cross
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    '-----------------------------------------------------------------------
    'Function Name: trkOvtpThresh_Scroll
    'Input        : sender - Control instance that has raised the event.
    '               e      - Any arguments passed by the control to this event.
    'Processing   : On a valid action by the user over this control, respective
    '               label is updated with updated value on the event of every
    '               individual scroll triggers of the track bar.
    'Output       : None
    '-----------------------------------------------------------------------
    Private Sub trkOvtpThresh_Scroll(sender As Object, e As EventArgs) Handles trkOvtpThresh.Scroll

        ' The label format must match the text set after Read and in UpdateUC.
        lblOvtpThresh.Text = "OTP : " + trkOvtpThresh.Value.ToString + " " + ChrW(176) + "C"

    End Sub

    '-----------------------------------------------------------------------
    'Function Name: CustomizeUC
    'Input        : None
    'Processing   : Initilizes the User control according to the selected product
    'Output       : None
    '-----------------------------------------------------------------------
    Public Sub CustomizeUC()
        ' CustomizeUC is called again on each device change, so the old help text is cleared first
        ' to stop it from piling up.
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, " The OT_FAULT_LIMIT command set the temperature, in degrees Celsius, of the device at which it should indicate an Overtemperature Fault. This command has two data bytes  formatted in the Linear Data format. Manhattan supports a resolution of 1 deg. C, for this command, implying that the data word must have an exponent of 0. ")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The OT_FAULT_LIMIT command sets the threshold, in degrees Celsius, for the Overtemperature Fault. The two data bytes are formatted in the 11 Bit Linear Data format, with ")
                AppendBoldText(txtHelp, "only a fixed exponent of 0 supported." + vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "The range is 0 to 255" + ChrW(176) + "C, with a resolution of 1" + ChrW(176) + "C.  Any attempt to set an exponent other than 0 or to set a fault threshold above 255" + ChrW(176) + "C will be rejected and result in an Invalid Data CML fault as follows: " + vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "•" + vbTab + "NACK the unsupported/invalid data bytes received before the next STOP condition, " + vbNewLine)
                AppendRegularText(txtHelp, "•" + vbTab + "Flush or ignore the received command code and any received data, " + vbNewLine)
                AppendRegularText(txtHelp, "•" + vbTab + "Set the CML bit in the STATUS_BYTE, " + vbNewLine)
                AppendRegularText(txtHelp, "•" + vbTab + "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register " + vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "•" + vbTab + "Notify the host by pulling down SALERT" + vbNewLine + vbNewLine)
            Case "ManhattanSVID" 'MH - SVID to PMBus Translation
                AppendRegularText(txtHelp, " The OT_FAULT_LIMIT command set the temperature, in degrees Celsius, of the device at which it should indicate an Overtemperature Fault. This command has two data bytes  formatted in the Linear Data format. Manhattan supports a resolution of 1 deg. C, for this command, implying that the data word must have an exponent of 0. ")
        End Select

        ' ReadOnly is set after the text is appended, so the help stays fixed for the user.
        txtHelp.ReadOnly = True
    End Sub

End Class
