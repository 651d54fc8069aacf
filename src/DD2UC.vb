''' <summary>
''' Shows and sets which bus controls the output voltage of the selected device loop, through the
''' one-byte register at command code 0xD2. A read value of 1 checks the PMBus option, 2 checks
''' SVID, and anything else clears both. UpdateUC refreshes the choice without icons, the Read and
''' Write buttons also report success or failure with icons, and the load handler fills the
''' read-only help text.
''' </summary>
Public Class DD2UC
    Public Sub UpdateUC()
        Dim State As Byte
        ' Doubling the stored PMBus address shifts it left one bit, so 0x40 becomes 0x80; the
        ' stored value must stay at or below 127 or the conversion to Byte overflows.
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2S


        'Reset the control
        picRead.Image = Nothing
        ' Both icons are cleared first so an icon from an earlier press never sits beside a new
        ' result.
        picWrite.Image = Nothing


        'Read
        State = pmbReadByte(Address, &HD2)

        'Update the control
        If UsbError = 0 Then
            Select Case State
                Case 1
                    radPMBus.Checked = True
                Case 2
                    radSVID.Checked = True
                Case Else
                    ' Values other than 1 or 2 leave neither option checked.
                    radSVID.Checked = False
                    radPMBus.Checked = False
            End Select
        Else 'USB error
            ' On a USB error the setting is unknown, so both options are cleared.
            radSVID.Checked = False
            radPMBus.Checked = False
        End If
    End Sub
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim State As Byte
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2S

        'Reset the control
        picRead.Image = Nothing
        picWrite.Image = Nothing


        'Read
        State = pmbReadByte(Address, &HD2)

        'Update the control
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case State
                Case 1
                    radPMBus.Checked = True
                Case 2
                    radSVID.Checked = True
                Case Else
                    radSVID.Checked = False
                    radPMBus.Checked = False
            End Select
        Else 'USB error
            ' Unlike UpdateUC, a failed read here keeps the previous radio selection and only
            ' shows the error icon.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim State As Byte
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2S

        'Reset the control
        picRead.Image = Nothing
        picWrite.Image = Nothing


        ' The value written mirrors the read mapping, 1 for PMBus and 2 for SVID, so a later read
        ' reselects the same option.
        If radPMBus.Checked Then 'PMBus controls Vout
            State = 1
        ElseIf radSVID.Checked Then 'SVID bus controls Vout
            State = 2
        Else 'Exit
            MsgBox("Please select an option!")
            ' Nothing is written when neither option is chosen, and both icons stay cleared.
            Exit Sub
        End If

        'Write
        If pmbWriteByte(Address, &HD2, State) = 0 Then picWrite.Image = My.Resources.Ok Else picWrite.Image = My.Resources.Close
    End Sub

    Private Sub DD2UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, _
"This is an 8-bit register accessed using the SMBus protocols Write Byte or Read Byte.  At chip POR, this register defaults to 0x02 – SVID bus has control of Vout.   Writing 0x01 to this register enables PMBus control of VOUT.  With PMBus control, absolute VID is controlled by writing a VID word (16-bits) to VOUT_COMMAND (0x21). " & Environment.NewLine & Environment.NewLine)
        AppendRegularText(txtHelp, _
"SVID Bus behavior during PMBus control. The SVID bus continues to respond to SVID transactions from the CPU normally excepting that any SetVID command will not change Vout.  Instead, the controller asserts SVID ALERT# immediately after receiving the SetVID command and sets the VR_settled bit in Status1 (0x10).  Thus the VR controller will not cause the CPU to hang waiting for SVID ALERT# assertion due to a SetVID command." & Environment.NewLine & Environment.NewLine)
        AppendRegularText(txtHelp, _
"PMBus controlled Vout changes in Vout initiated by PMBus control will use slow slew rate – similar to SetVID Slow – as a means to mitigate overshoot and undershoot during the transition.")
        txtHelp.ReadOnly = True
    End Sub
End Class
