Public Class C80UC
    ''' <summary>
    ''' Holds one label per status bit, indexed by bit number; the UpdateUC setter fills it, so
    ''' btnRead_Click depends on that setter having run first.
    ''' </summary>
    Dim lblStatus(7) As Label

    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            ' Only the first byte of the array is used; the loops below take eight characters from
            ' this string, reading it most significant bit first.
            Dim binFault As String = Byte2Bin(value(0))
            Dim enableStatus(7) As Boolean

            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' The device family picks the bit-name table; a family not listed here keeps the
            ' labels' previous text and enabled state.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' The enable flags come from the same table as the label text, so each bit's
                    ' name and enabled state stay in step.
                    enableStatus = GenerateStatusEnable(MANHATTAN_STATUS_MFR_SPECIFIC)
                    For ii = 0 To lblStatus.Count - 1
                        lblStatus(ii).Text = "Bit " & ii & " : " & MANHATTAN_STATUS_MFR_SPECIFIC(ii)
                        lblStatus(ii).Enabled = enableStatus(ii)
                    Next
                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    enableStatus = GenerateStatusEnable(EVSANOR_STATUS_MFR_SPECIFIC)
                    For ii = 0 To lblStatus.Count - 1
                        lblStatus(ii).Text = "Bit " & ii & " : " & EVSANOR_STATUS_MFR_SPECIFIC(ii)
                        lblStatus(ii).Enabled = enableStatus(ii)
                    Next
                Case "Saddleback", "SaddlebackR1"
                    enableStatus = GenerateStatusEnable(SADDLEBACK_STATUS_MFR_SPECIFIC)
                    For ii = 0 To lblStatus.Count - 1
                        lblStatus(ii).Text = "Bit " & ii & " : " & SADDLEBACK_STATUS_MFR_SPECIFIC(ii)
                        lblStatus(ii).Enabled = enableStatus(ii)
                    Next
            End Select

            ' Character ii maps to bit 7 - ii: for example, a "1" at index 0 turns the bit 7 label
            ' red.
            For ii = 0 To lblStatus.Count - 1
                If binFault.Substring(ii, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - ii).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - ii).ForeColor = Color.Black
                End If
            Next

            ' Clears the read indicator, since these values were pushed in rather than read by the
            ' button.
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim rData As Byte
        Dim ii As Integer

        ' The PMBus address is doubled to form the byte address, e.g. 20h becomes 40h.
        Dim pmbusAddr As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing

        ' Reads register 80h; UsbError is checked afterwards to see whether the read succeeded.
        rData = pmbReadByte(pmbusAddr, &H80)

        ' Zero means success; only then are the label colors updated, and on failure they keep
        ' their previous state.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Dim binFault As String = Byte2Bin(rData)

            For ii = 0 To lblStatus.Count - 1
                If binFault.Substring(ii, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - ii).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - ii).ForeColor = Color.Black
                End If
            Next
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub CustomizeUC()
        AppendRegularText(txtHelp, "Phase faults can only be cleared by setting the clear_phase_faults bit (register EBh, bit 7) in I2C after the fault condition has disappeared.")

        txtHelp.ReadOnly = True
    End Sub
End Class
