''' <summary>
''' A user control that shows and edits the one-byte PMBus OPERATION register of the selected device
''' and loop through a set of radio buttons. UpdateUC decodes a supplied byte into button state and
''' also sets which buttons are visible for the device family. btnRead_Click fetches the byte over
''' PMBus and decodes it the same way. btnWrite_Click encodes the checked button back into a byte
''' and writes it; for SugarloafR0 it wraps that write in a trim unlock and relock. CustomizeUC
''' fills a read-only help box with the family's bit table. Every path branches on the Family string
''' of GlobalVariables.Device(SelectedDeviceIndex), and a family not named in a Select leaves the
''' buttons and help untouched.
''' </summary>
Public Class C01UC

    ' CONSTANTS

    Private POWER_OFF As String = "0"
    ''' <summary>
    ''' Each pattern is compared with a substring of the 8-character binary string at a fixed
    ''' position: POWER_OFF with character 0, IMMEDIATE_OFF and POWER_DOWN_SEQUENCE with character
    ''' 1, ON_VOUT_COMMAND and AVS_TARGET_VOLTAGE with characters 2–3, UPDATE_WITH_AVS_TARGET with
    ''' character 6, and the margin patterns with characters 2–5.
    ''' </summary>
    Private IMMEDIATE_OFF As String = "0"
    Private POWER_DOWN_SEQUENCE As String = "1"
    Private ON_VOUT_COMMAND As String = "00"
    Private UPDATE_WITH_AVS_TARGET As String = "1"
    ''' <summary>
    ''' These match the bytes btnWrite_Click sends: &amp;H94 = 1001 0100 puts 0101 in characters
    ''' 2–5, &amp;H98 gives 0110, &amp;HA4 gives 1001 and &amp;HA8 gives 1010.
    ''' </summary>
    Private MARGIN_LOW_IGNORE_FAULTS As String = "0101"
    Private MARGIN_LOW_ACT_ON_FAULTS As String = "0110"
    Private MARGIN_HIGH_IGNORE_FAULTS As String = "1001"
    Private MARGIN_HIGH_ACT_ON_FAULTS As String = "1010"
    Private AVS_TARGET_VOLTAGE As String = "11"


    ''' <summary>
    ''' Only value(0) is used, so a null or empty array throws before any control changes. If the
    ''' byte matches no listed pattern, no Checked value is set and the previous selection stays on
    ''' screen.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim regValue As Integer = CInt(value(0))
            ' Show the current register value as 8 bits binary string
            Dim strBinaryValue As String = UtilityModule.Byte2Bin(CByte(regValue))

            ' Retrieve the value of register bits and show their radio buttons accordingly
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                ' This family group shares one layout: Power Down Sequence and the On/AVS buttons
                ' replace Soft Off and On, and Immediate Off moves to the top slot at (19, 8).
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    radPowerDownSeq.Visible = True
                    radOnNotUpdateAVS.Visible = True
                    radOnUpdateAVS.Visible = True
                    radAVSTargetVoltage.Visible = True
                    radSoftOff.Visible = False
                    radOn.Visible = False
                    radImmediateOff.Location = New System.Drawing.Point(19, 8)

                    ' A first character of 0 (bit 7 clear) is an off state, and the second
                    ' character picks the off mode. Otherwise the second character is not
                    ' examined, so a byte starting 11 decodes like one starting 10.
                    If (strBinaryValue.Substring(0, 1) = POWER_OFF) Then
                        Select Case strBinaryValue.Substring(1, 1)
                            Case IMMEDIATE_OFF
                                radImmediateOff.Checked = True
                            Case POWER_DOWN_SEQUENCE
                                radPowerDownSeq.Checked = True
                        End Select
                    Else
                       
                        ' Bits [5:4] = 00 is plain On, and character 6 (bit 1) tells whether VOUT
                        ' follows the AVS target. For example, &H82 = 1000 0010 checks
                        ' radOnUpdateAVS, while &H80 checks radOnNotUpdateAVS.
                        If strBinaryValue.Substring(2, 2) = ON_VOUT_COMMAND Then
                            If strBinaryValue.Substring(6, 1) = UPDATE_WITH_AVS_TARGET Then
                                radOnUpdateAVS.Checked = True
                            Else
                                radOnNotUpdateAVS.Checked = True
                            End If
                        End If
                        ' This runs regardless of the test above, but no margin pattern starts
                        ' with 00, so at most one of the two blocks checks a button.
                        Select Case strBinaryValue.Substring(2, 4)
                            Case MARGIN_LOW_IGNORE_FAULTS
                                radMarginLowIgnoreFault.Checked = True
                            Case MARGIN_LOW_ACT_ON_FAULTS
                                radMarginLowActOnFault.Checked = True
                            Case MARGIN_HIGH_IGNORE_FAULTS
                                radMarginHighIgnoreFault.Checked = True
                            Case MARGIN_HIGH_ACT_ON_FAULTS
                                radMarginHighActOnFault.Checked = True
                        End Select
                        ' Bits [5:4] = 11, as produced by &HB0 = 1011 0000, select AVS Target
                        ' Voltage whatever bits [3:0] hold.
                        If (strBinaryValue.Substring(2, 2) = AVS_TARGET_VOLTAGE) Then
                            radAVSTargetVoltage.Checked = True
                        End If
                    End If
                ' Manhattan shows Soft Off and On instead of the AVS and power-down buttons, and
                ' moves Immediate Off down to (19, 52).
                Case "Manhattan"
                    radPowerDownSeq.Visible = False
                    radOnNotUpdateAVS.Visible = False
                    radOnUpdateAVS.Visible = False
                    radAVSTargetVoltage.Visible = False
                    radSoftOff.Visible = True
                    radOn.Visible = True
                    radImmediateOff.Location = New System.Drawing.Point(19, 52)

                    ' Bits [7:6] --> Immediate Off, Soft Off
                    Select Case (UtilityModule.Byte2Bin(CByte(regValue))).Substring(0, 2)
                        Case "00"
                            radImmediateOff.Checked = True
                        Case "01"
                            radSoftOff.Checked = True
                        ' A leading 11 matches no case here and leaves the buttons as they were.
                        Case "10"
                            ' Bits [5:4]: On/Margin OFF
                            If (UtilityModule.Byte2Bin(CByte(regValue))).Substring(2, 2) = "00" Then
                                radOn.Checked = True
                                ' Bits [3:0]: Margin Low/High Ignore/Act On Fault
                            Else
                                ' Bits [5:2] must match one pattern exactly; for example 0111
                                ' checks nothing.
                                Select Case (UtilityModule.Byte2Bin(CByte(regValue))).Substring(2, 4)
                                    Case "0101"
                                        radMarginLowIgnoreFault.Checked = True
                                    Case "0110"
                                        radMarginLowActOnFault.Checked = True
                                    Case "1001"
                                        radMarginHighIgnoreFault.Checked = True
                                    Case "1010"
                                        radMarginHighActOnFault.Checked = True
                                End Select
                            End If
                    End Select
            End Select

            ' Reset of Read/Write pictureboxes
            picRead.Image = Nothing
            ' Both result icons are cleared so an Ok or Close from an earlier read or write is not
            ' left beside the newly loaded value.
            picWrite.Image = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Reads the OPERATION byte of the selected loop and checks the matching radio button. It uses
    ''' the same decoding as UpdateUC but leaves button visibility and positions as UpdateUC last
    ''' set them.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' The loop's PMBusAddress is doubled before it is passed to the USB routines, so 0x40
        ' becomes 0x80. An address above 127 makes CByte throw OverflowException.
        Dim Address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)
        Dim regValue As Byte

        ' PMBus Read Byte
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Command code 1 is the PMBus OPERATION command. Success is judged only by UsbError being
        ' 0 afterwards, and regValue is decoded only in that case.
        regValue = UsbCommandModule.pmbReadByte(Address, 1)
        If (UsbCommandModule.UsbError = 0) Then
            ' Successful read
            picRead.Image = My.Resources.Ok
            ' Show the current register value as 8 bits binary string
            Dim strBinaryValue As String = UtilityModule.Byte2Bin(regValue)

            ' Due to the similarity of the family register map, we can group them on the base of these radio buttons configuration 
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                ' This repeats the UpdateUC decoding for the same family group, so bit-pattern
                ' changes must be made in both places.
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Retrieve the value of register bits and show their radio buttons accordingly ()
                    If (strBinaryValue.Substring(0, 1) = POWER_OFF) Then
                        Select Case strBinaryValue.Substring(1, 1)
                            Case IMMEDIATE_OFF
                                radImmediateOff.Checked = True
                            Case POWER_DOWN_SEQUENCE
                                radPowerDownSeq.Checked = True
                        End Select
                    Else
                        If strBinaryValue.Substring(2, 2) = ON_VOUT_COMMAND Then
                            If strBinaryValue.Substring(6, 1) = UPDATE_WITH_AVS_TARGET Then
                                radOnUpdateAVS.Checked = True
                            Else
                                radOnNotUpdateAVS.Checked = True
                            End If
                        End If
                        Select Case strBinaryValue.Substring(2, 4)
                            Case MARGIN_LOW_IGNORE_FAULTS
                                radMarginLowIgnoreFault.Checked = True
                            Case MARGIN_LOW_ACT_ON_FAULTS
                                radMarginLowActOnFault.Checked = True
                            Case MARGIN_HIGH_IGNORE_FAULTS
                                radMarginHighIgnoreFault.Checked = True
                            Case MARGIN_HIGH_ACT_ON_FAULTS
                                radMarginHighActOnFault.Checked = True
                        End Select
                        If (strBinaryValue.Substring(2, 2) = AVS_TARGET_VOLTAGE) Then
                            radAVSTargetVoltage.Checked = True
                        End If
                    End If

                Case "Manhattan"
                    ' Bits [7:6] --> Immediate Off, Soft Off
                    Select Case (UtilityModule.Byte2Bin(regValue)).Substring(0, 2)
                        Case "00"
                            radImmediateOff.Checked = True
                        Case "01"
                            radSoftOff.Checked = True
                        Case "10"
                            ' Bits [5:4]: On/Margin OFF
                            If (UtilityModule.Byte2Bin(regValue)).Substring(2, 2) = "00" Then
                                radOn.Checked = True
                                ' Bits [3:0]: Margin Low/High Ignore/Act On Fault
                            Else
                                ' Bits [5:2] here are taken from UsbCommandModule.UsbIOBuffer(1),
                                ' while the bits [7:4] tested above come from regValue.
                                Select Case (UtilityModule.Byte2Bin(UsbCommandModule.UsbIOBuffer(1))).Substring(2, 4)
                                    Case "0101"
                                        radMarginLowIgnoreFault.Checked = True
                                    Case "0110"
                                        radMarginLowActOnFault.Checked = True
                                    Case "1001"
                                        radMarginHighIgnoreFault.Checked = True
                                    Case "1010"
                                        radMarginHighActOnFault.Checked = True
                                End Select
                            End If
                    End Select
            End Select
        Else
            ' Read failed
            picRead.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Encodes the checked radio button into an OPERATION byte and writes it to the selected loop.
    ''' The status of every bus call is ORed into getTrimLockStatus, so any nonzero result shows the
    ''' failure icon.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        ' The address is derived exactly as in btnRead_Click.
        Dim Address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)
        Dim getTrimLockStatus As Integer

        ' PMBus Write Byte
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Find Data to be written
        Dim byteData As Byte
        ' The first checked button in this order wins. If none is checked, byteData keeps its
        ' default 0, the Immediate Off value. Soft Off shares &H40 with Power Down Sequence, and
        ' On shares &H80 with On (not AVS); each pair is shown for a different family.
        If radImmediateOff.Checked = True Then
            byteData = &H0
        ElseIf radPowerDownSeq.Checked = True Then
            byteData = &H40
        ElseIf radOnNotUpdateAVS.Checked = True Then
            byteData = &H80
        ElseIf radSoftOff.Checked = True Then
            byteData = &H40
        ElseIf radOn.Checked = True Then
            byteData = &H80
        ElseIf radOnUpdateAVS.Checked = True Then
            byteData = &H82
        ElseIf radMarginLowIgnoreFault.Checked = True Then
            ' Margin bytes carry 10 in bits [7:6], the margin direction in [5:4] and the fault
            ' handling in [3:2]. For example, &HA8 = 10 10 10 00 is Margin High Act On Fault.
            byteData = &H94
        ElseIf radMarginLowActOnFault.Checked = True Then
            byteData = &H98
        ElseIf radMarginHighIgnoreFault.Checked = True Then
            byteData = &HA4
        ElseIf radMarginHighActOnFault.Checked = True Then
            byteData = &HA8
        ElseIf radAVSTargetVoltage.Checked = True Then
            byteData = &HB0
        End If

        ' Read Trim Lock status only for SugarloafR0
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Then
            ' Unlock Status Register
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, 0)
            ' UpdateWordRegisterValue stages the value first, and i2cWriteWord is then given only
            ' the register address, so the two calls must stay in this order. Here TRIM_LOCK is
            ' written as 0.
            getTrimLockStatus = UsbCommandModule.i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)
            ' TRIM_PASSWORD_CORRECT is read and its stored value checked. When it is 0 the try
            ' password is written; otherwise the password step is skipped.
            getTrimLockStatus = getTrimLockStatus Or UsbCommandModule.i2cReadWord(SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT.Address)
            If (UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT) = 0) Then
                UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, &HA55A)
                getTrimLockStatus = getTrimLockStatus Or UsbCommandModule.i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)
            End If
        End If

        ' The PMBus write is attempted whatever the unlock calls returned. For other families
        ' getTrimLockStatus still holds its initial 0, so only this call decides the shown result.
        getTrimLockStatus = getTrimLockStatus Or UsbCommandModule.pmbWriteByte(Address, 1, byteData)

        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Then
            ' Password Locking
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, 1)
            ' Relocking sets TRIM_LOCK back to 1 and clears TRIM_TRY_PASSWORD to 0, even after a
            ' failed write. These statuses count toward the shown result as well.
            getTrimLockStatus = getTrimLockStatus Or UsbCommandModule.i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, 0)
            getTrimLockStatus = getTrimLockStatus Or UsbCommandModule.i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)
        End If


        ' There is no read-back, so success only means every bus call returned 0.
        If getTrimLockStatus = 0 Then
            ' Successful write
            picWrite.Image = My.Resources.Ok
        Else
            ' Write failed
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the help text for the selected family and then makes the box read-only. For a
    ''' family not listed below, the box is left empty.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()
        ' Editing the help text per DCDC Family 
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "[7:6] [5:4] [3:2] [1:0]" & vbNewLine)
                AppendRegularText(txtHelp, " 00    XX     XX    XX   Immediate Off" & vbNewLine)
                AppendRegularText(txtHelp, " 01    XX     XX    XX   Power Down Sequence" & vbNewLine)
                AppendRegularText(txtHelp, " 10    00      XX    XX   On VOUT_COMMAND (Not updated with AVS Target)" & vbNewLine)
                ' The 1X in bits [1:0] corresponds to character 6 of the binary string tested in
                ' UpdateUC and btnRead_Click.
                AppendRegularText(txtHelp, " 10    00      XX    1X   On VOUT_COMMAND (Updated with AVS Target)" & vbNewLine)
                AppendRegularText(txtHelp, " 10    01      01    XX   Margin Low IF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    01      10    XX   Margin Low AOF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    10      01    XX   Margin High IF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    10      10    XX   Margin High AOF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    10      11    XX   AVS Target Voltage" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The OPERATION command, in conjunction with the Enable pin and as determined by the ON_OFF_CONFIG command, controls the operation of the device, turning it on or off, or setting the output voltage to the programmed MARGIN VOLTAGEs for the switchers. " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Settings for ON with 'Act on Fault' will treat an output voltage level that is above the overvoltage warning or fault limit while the output is margined high as a fault or warning and respond as programmed by the fault or warning fault response command. Additionally, if the output voltage level is below the undervoltage warning or fault limit while the output is margined low, it will be treated as a fault or warning and the response will be as determined by the setting of the undervoltage fault or warning reponse command. Settings for ON with 'Ignore Fault' will ignore undervoltage conditions while margined low, and ignore overvoltage conditions while margined high.")
                AppendRegularText(txtHelp, "Any value not shown in the table is an invalid command. Bits [1:0] are reserved. XX is 'don’t care'.")
            ' Manhattan's table has no AVS rows, matching the buttons UpdateUC shows for this
            ' family.
            Case "Manhattan"
                AppendRegularText(txtHelp, "[7:6] [5:4] [3:2] [1:0]" & vbNewLine)
                AppendRegularText(txtHelp, " 00    XX     XX    XX   Immediate Off" & vbNewLine)
                AppendRegularText(txtHelp, " 01    XX     XX    XX   Soft Off" & vbNewLine)
                AppendRegularText(txtHelp, " 10    00      XX    XX   On/Margin Off" & vbNewLine)
                AppendRegularText(txtHelp, " 10    01      01    XX   Margin Low IF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    01      10    XX   Margin Low AOF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    10      01    XX   Margin High IF" & vbNewLine)
                AppendRegularText(txtHelp, " 10    10      10    XX   Margin High AOF" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The OPERATION command, in conjunction with the Enable pin and as determined by the ON_OFF_CONFIG command, controls the operation of the device, turning it on or off, or setting the output voltage to the programmed MARGIN VOLTAGEs." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The device stays in the commanded operating mode until a subsequent OPERATION command or change in the state of the Enable pin instructs the device to change to another mode. " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Bits [7:6] determine how the device responds when commanded to turn the output off via the OPERATION command. If bits [7:6] are 00b, then the device turns off immediately and ignores any programmed turn-off delay and fall time. If bits [7:6] are 01b, the device powers down according to the programmed turn-off delay and fall time." & vbNewLine & vbNewLine)
        End Select
        txtHelp.ReadOnly = True
    End Sub
End Class
