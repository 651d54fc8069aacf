''' <summary>
''' Register F3 panel: all three handlers use one 8-character layout from Byte2Bin. It is the mode
''' character, then the shedding character, then three characters shown in lblNumberOfPhases, then
''' three for the manual count.
''' </summary>
Public Class DF3UC

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Silent refresh: no status icon is set, and on a failed read the controls keep what they
    ''' showed before.
    ''' </summary>
    Public Sub UpdateUC()
        Dim command As Byte
        Dim pmb_addr As Byte

        ' The loop's 7-bit PMBus address is doubled into its 8-bit bus form, e.g. 0x40 becomes
        ' 0x80.
        pmb_addr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Make sure no icons appear before reading start
        'and that read and/or write was successful
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Calling a Read Command
        command = pmbReadByte(pmb_addr, &HF3)
        ' Command Was Successffull
        If UsbError = 0 Then
            ' Character 0 picks the phase-count radio and character 1 the shedding radio.
            ' Characters 2-4 and 5-7 are each read as a 3-bit count.
            Dim bin_data As String = Byte2Bin(command)

            'Phase Count Control Option
            If bin_data.Substring(0, 1) = 0 Then
                radPhaseCountConfig.Checked = True
            ElseIf bin_data.Substring(0, 1) = 1 Then
                radPhaseCountManual.Checked = True
            End If

            'Phase Shedding Control
            If bin_data.Substring(1, 1) = 0 Then
                radPhaseShedAutomatic.Checked = True
            ElseIf bin_data.Substring(1, 1) = 1 Then
                radPhaseShedStatic.Checked = True
            End If

            'Number Of Phases Active
            lblNumberOfPhases.Text = Bin2Int(bin_data.Substring(2, 3), False)

            'Phase Count Manual
            SetValue(nudPhaseCountManual, Bin2Int(bin_data.Substring(5, 3), False))

        End If
    End Sub

    ''' <summary>
    ''' Same decoding as UpdateUC, plus an icon showing whether the read succeeded.
    ''' </summary>
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim command As Byte                                                 'response from pmbReadByte
        Dim pmb_addr As Byte                                                'PMBus address of selected loop

        pmb_addr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Make sure no icons appear before reading start
        'and that read and/or write was successful
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Calling a Read Command
        command = pmbReadByte(pmb_addr, &HF3)
        ' Check Result
        If UsbError = 0 Then
            'show feed back that read was successful
            picRead.Image = My.Resources.Ok

            Dim bin_data As String = Byte2Bin(command)

            'Phase Count Control Option
            If bin_data.Substring(0, 1) = 0 Then
                radPhaseCountConfig.Checked = True
            ElseIf bin_data.Substring(0, 1) = 1 Then
                radPhaseCountManual.Checked = True
            End If

            'Phase Shedding Control
            If bin_data.Substring(1, 1) = 0 Then
                radPhaseShedAutomatic.Checked = True
            ElseIf bin_data.Substring(1, 1) = 1 Then
                radPhaseShedStatic.Checked = True
            End If

            'Number Of Phases Active
            lblNumberOfPhases.Text = Bin2Int(bin_data.Substring(2, 3), False)

            'Phase Count Manual
            SetValue(nudPhaseCountManual, Bin2Int(bin_data.Substring(5, 3), False))
        Else
            'Show read unsuccessful
            picRead.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Builds the byte from the controls and writes it without reading it back, so only the write
    ''' icon reports the result.
    ''' </summary>
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim usb_error As Integer
        Dim pmb_addr As Byte                                            'PMBus address of selected loop
        Dim write_data As Byte                                          'value to write to PMBus
        ' Must reach 8 characters in the order the read handlers parse. That relies on one radio
        ' in each group being checked, as the designer sets them. E.g. config, automatic and a
        ' manual count of 5 give "00" & "000" & "101".
        Dim wr_bin_command As String = ""                               'write command in binary format confirming output

        pmb_addr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Make sure no icons appear before reading start
        'and that read and/or write was successful
        picRead.Image = Nothing
        ' Clearing the read icon too keeps an earlier read result from being taken for this write.
        picWrite.Image = Nothing

        ' Phase Count Control Option
        If radPhaseCountConfig.Checked = True Then
            wr_bin_command = "0"
        ElseIf radPhaseCountManual.Checked = True Then
            wr_bin_command = "1"
        End If

        ' Phase Shedding Control
        If radPhaseShedAutomatic.Checked = True Then
            wr_bin_command = wr_bin_command & "0"
        ElseIf radPhaseShedStatic.Checked = True Then
            wr_bin_command = wr_bin_command & "1"
        End If

        ' We don't write anything to phases active
        wr_bin_command = wr_bin_command & "000"

        ' Write the value for number of phases manual
        wr_bin_command = wr_bin_command & Int2Bin(nudPhaseCountManual.Value, 3)

        ' Prepare the value to write and convert to byte type
        write_data = Bin2Byte(wr_bin_command)

        ' Calling a Write Command
        usb_error = pmbWriteByte(pmb_addr, &HF3, write_data)
        'Check Result Of Write
        If usb_error = 0 Then
            'show feed back that write was successful
            picWrite.Image = My.Resources.Ok
        Else
            'show feed back that write was unsuccessful
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Private Sub DD8UC_Load(sender As Object, e As EventArgs) Handles Me.Load
        AppendRegularText(txtHelp, "Manual phase shedding can be performed by using MFR_SPECIFIC_35.  By changing the value of phase_count_active, the operating number of phase(s) in power state 0 mode can be changed on the fly while the VR is regulating." & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "[7:6] = 00 : Active phase count is set autonomously (default)" & vbNewLine)
        AppendRegularText(txtHelp, "[7:6] = 01 : Active phase count is set manually.  " & vbNewLine)
        AppendRegularText(txtHelp, "[7:6] = 10 : Active phase count is set manually but with transient protection. Controller may autonomously add phases up to the Phase_count_available (bits 5:3) in order to cover transients. The controller should return to the Phase_count_active (bits 2:0) quantity upon a return of  steady state loading." & vbNewLine)
        AppendRegularText(txtHelp, "[7:6] = 11 : Reserved" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "[5:3] : Indicates the total number of available phases supported by the VR implementation (default to highest # populated)" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "[2:0] : Manually controls the number of active phases (default to highest # populated). Active phases is N+1.")
        ' Read-only so the user cannot edit the help text.
        txtHelp.ReadOnly = True
    End Sub
End Class
