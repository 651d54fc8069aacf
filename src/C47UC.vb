''' <summary>
''' Reads and writes one byte at PMBus command 0x47 for the selected device loop, showing it as a
''' set of radio buttons. CustomizeUC sets the view for the chosen family: it shows the
''' constant-current option only for the Saddleback families and fills the read-only help text. The
''' read button and the UpdateUC setter turn the byte into a checked button with the same
''' family-based table, and the write button turns the checked button back into a byte. Status icons
''' show the result of the last read and write.
''' </summary>
Public Class C47UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only the first byte of the array is used, so the array must hold at least one element. A
    ''' byte that is not in the family's table leaves the current selection unchanged.
    ''' </summary>
    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())
            ' This table is repeated in btnRead_Click and btnWrite_Click, so all three must change
            ' together when a family or code is added.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1"
                    Select Case value(0)
                        Case &HC0  '0b11000000
                            radShutdown.Checked = True
                        Case &HF0  '0b11110000
                            radHC6Times.Checked = True
                        Case &HF8  '0b11111000
                            radHCForever.Checked = True
                    End Select
                Case "Saddleback", "SaddlebackR1"
                    Select Case value(0)
                        ' 0x00 is matched only for the Saddleback families because only they show
                        ' radConstantCurrentLimit.
                        Case &H0  '0b00000000
                            radConstantCurrentLimit.Checked = True
                        Case &HC0  '0b11000000
                            radShutdown.Checked = True
                        Case &HF0  '0b11110000
                            radHC6Times.Checked = True
                        Case &HF8  '0b11111000
                            radHCForever.Checked = True
                    End Select
            End Select
            ' Clears both status icons so they do not describe an earlier read or write.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        ' Doubling the stored address shifts it left one bit, so 0x20 becomes 0x40 before it is
        ' passed to the bus calls.
        Dim PmbAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim value As Byte
        picRead.Image = Nothing
        picWrite.Image = Nothing
        value = pmbReadByte(PmbAddress, &H47)
        ' Success is judged by UsbError, not by the returned byte. Ok is shown before decoding, so
        ' an unmatched byte still shows Ok and keeps the old selection.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1"
                    Select Case value
                        Case &HC0  '0b11000000
                            radShutdown.Checked = True
                        Case &HF0  '0b11110000
                            radHC6Times.Checked = True
                        Case &HF8  '0b11111000
                            radHCForever.Checked = True
                    End Select
                Case "Saddleback", "SaddlebackR1"
                    Select Case value
                        Case &H0  '0b00000000
                            radConstantCurrentLimit.Checked = True
                        Case &HC0  '0b11000000
                            radShutdown.Checked = True
                        Case &HF0  '0b11110000
                            radHC6Times.Checked = True
                        Case &HF8  '0b11111000
                            radHCForever.Checked = True
                    End Select
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim PmbAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim value As Byte
        Dim returnedValue As Integer
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1"
                ' Buttons are tested in order, and 0xF8 is the fallback: if neither radShutdown
                ' nor radHC6Times is checked, the value is 0xF8.
                If radShutdown.Checked Then
                    value = &HC0  '0b11000000
                ElseIf radHC6Times.Checked Then
                    value = &HF0  '0b11110000
                Else
                    value = &HF8  '0b11111000
                End If
            Case "Saddleback", "SaddlebackR1"
                ' Constant current is tested first, so 0x00 is sent whenever that button is
                ' checked.
                If radConstantCurrentLimit.Checked Then
                    value = &H0  '0b00000000
                Else
                    If radShutdown.Checked Then
                        value = &HC0  '0b11000000
                    ElseIf radHC6Times.Checked Then
                        value = &HF0  '0b11110000
                    Else
                        value = &HF8  '0b11111000
                    End If
                End If
        End Select

        returnedValue = pmbWriteByte(PmbAddress, &H47, value)
        ' A return of zero is treated as success, and any other value shows the Close icon.
        If returnedValue = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1"
                radConstantCurrentLimit.Visible = False
                AppendRegularText(txtHelp, "The IOUT_OC_FAULT_RESPONSE command determines the action taken in response to an output overcurrent fault. ")
            Case "Saddleback", "SaddlebackR1"
                radConstantCurrentLimit.Visible = True
                AppendRegularText(txtHelp, "The IOUT_OC_FAULT_RESPONSE command determines the action taken in response to an output overcurrent fault. ")
        End Select
        ' Set after appending the text so the user cannot edit the help.
        txtHelp.ReadOnly = True
    End Sub

End Class
