''' <summary>
''' User control that shows the sixteen bits of the PMBus STATUS_WORD (command &amp;H79) as labels.
''' Setting UpdateUC fills the label array, names and enables each label from the status table for
''' the selected device's family, and colours it from a two-byte value. btnRead_Click reads the word
''' from the selected loop's address and recolours the same labels. It relies on lblStatus already
''' being filled, so UpdateUC must be set at least once before a read.
''' </summary>
Public Class C79UC

    ''' <summary>
    ''' Index k holds the label for bit k of the word, so 0 to 7 are the low byte and 8 to 15 the
    ''' high byte.
    ''' </summary>
    Private lblStatus(15) As Label
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' High byte first, so the first character of the string maps to label 15 and the last
            ' to label 0.
            Dim read As String = Byte2Bin(value(1)) + Byte2Bin(value(0))
            Dim enabled(15) As Boolean

            'Setup the label array
            lblStatus(15) = lblBit15
            lblStatus(14) = lblBit14
            lblStatus(13) = lblBit13
            lblStatus(12) = lblBit12
            lblStatus(11) = lblBit11
            lblStatus(10) = lblBit10
            lblStatus(9) = lblBit9
            lblStatus(8) = lblBit8
            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            'Generate the appropriate status word
            Select Case Device(SelectedDeviceIndex).Family
                Case Is = "Manhattan"
                    enabled = GenerateStatusEnable(MANHATTAN_STATUS_WORD)
                    For i As Integer = 0 To lblStatus.Count - 1
                        ' Labels 8 to 15 are numbered within the high byte, so label 10 reads "Bit
                        ' 2".
                        If i > 7 Then
                            lblStatus(i).Text = "Bit " + CStr(i - 8) + " : " + MANHATTAN_STATUS_WORD(i)
                        Else
                            lblStatus(i).Text = "Bit " + CStr(i) + " : " + MANHATTAN_STATUS_WORD(i)
                        End If
                        ' Labels whose table entry GenerateStatusEnable marks false are greyed
                        ' out.
                        lblStatus(i).Enabled = enabled(i)
                    Next

                ' These families share one table; a family that matches no case keeps the previous
                ' texts and enabled states.
                Case Is = "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    enabled = GenerateStatusEnable(EVSANOR_STATUS_WORD)
                    For i As Integer = 0 To lblStatus.Count - 1
                        If i > 7 Then
                            lblStatus(i).Text = "Bit " + CStr(i - 8) + " : " + EVSANOR_STATUS_WORD(i)
                        Else
                            lblStatus(i).Text = "Bit " + CStr(i) + " : " + EVSANOR_STATUS_WORD(i)
                        End If
                        lblStatus(i).Enabled = enabled(i)
                    Next

                Case Is = "Saddleback", "SaddlebackR1"
                    enabled = GenerateStatusEnable(SADDLEBACK_STATUS_WORD)
                    For i As Integer = 0 To lblStatus.Count - 1
                        If i > 7 Then
                            lblStatus(i).Text = "Bit " + CStr(i - 8) + " : " + SADDLEBACK_STATUS_WORD(i)
                        Else
                            lblStatus(i).Text = "Bit " + CStr(i) + " : " + SADDLEBACK_STATUS_WORD(i)
                        End If
                        lblStatus(i).Enabled = enabled(i)
                    Next
            End Select

            ' Character j is shown on label 15 - j, so j = 0 colours bit 15 and j = 15 colours bit
            ' 0; set bits turn red.
            For j As Integer = 0 To lblStatus.Count - 1
                If read.Substring(j, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - j).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - j).ForeColor = Color.Black
                End If
            Next

            ' Clears any Ok or Close icon left by an earlier read.
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim read(1) As Byte
        ' Doubling shifts the address left one bit, so PMBusAddress &H40 becomes &H80.
        Dim address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2S

        ' Cleared first so a failed read never leaves an old Ok icon showing.
        picRead.Image = Nothing
        read = pmbReadWord(address, &H79)
        ' Labels are recoloured only when UsbError is zero; on failure they keep their last
        ' colours.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Dim message As String = Byte2Bin(read(1)) + Byte2Bin(read(0))
            For j As Integer = 0 To lblStatus.Count - 1
                If message.Substring(j, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - j).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - j).ForeColor = Color.Black
                End If
            Next
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C79UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Help text is loaded once when the control loads, and the box is then made read-only.
        AppendRegularText(txtHelp, "STATUS_WORD is a read only command that returns two bytes summarizing the device’s fault information in broad categories such as VOUT or INPUT. More detailed information can be found in the fault specific status registers.")
        txtHelp.ReadOnly = True
    End Sub
End Class
