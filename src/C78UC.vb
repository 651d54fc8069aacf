''' <summary>
''' Shows the eight bits of a PMBus status byte as labels, coloring each set bit red and each clear
''' bit black. Setting UpdateUC with a byte array fills the label array and picks bit names and
''' enabled flags by the selected device's family. It then colors the labels from the array's first
''' byte. The Read button reads command &amp;H78 from the selected loop's address and recolors the
''' same labels. The label array is only filled inside UpdateUC, so that property must be set before
''' Read is clicked.
''' </summary>
Public Class C78UC
    Dim lblStatus(7) As Label

    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            Dim tempBin = Byte2Bin(value(0))
            Dim StatusEnable(7) As Boolean
            ' The label array is refilled on every set, with each index equal to its bit number.
            lblStatus(7) = lblBit7 : lblStatus(6) = lblBit6 : lblStatus(5) = lblBit5 : lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3 : lblStatus(2) = lblBit2 : lblStatus(1) = lblBit1 : lblStatus(0) = lblBit0

            ' A family not listed here leaves label texts and enabled states as they were, and
            ' only the colors below change.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    StatusEnable = GenerateStatusEnable(MANHATTAN_STATUS_BYTE)

                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_BYTE(i)
                        lblStatus(i).Enabled = StatusEnable(i)
                    Next

                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    StatusEnable = GenerateStatusEnable(EVSANOR_STATUS_BYTE)

                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & EVSANOR_STATUS_BYTE(i)
                        lblStatus(i).Enabled = StatusEnable(i)
                    Next

                Case "Saddleback", "SaddlebackR1"
                    StatusEnable = GenerateStatusEnable(SADDLEBACK_STATUS_BYTE)

                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & SADDLEBACK_STATUS_BYTE(i)
                        lblStatus(i).Enabled = StatusEnable(i)
                    Next
            End Select

            ' Character i of the binary string colors label 7 - i, so the first character drives
            ' Bit 7; for "10000001", Bit 7 and Bit 0 turn red.
            For i As Integer = 0 To lblStatus.Count - 1
                If tempBin.Substring(i, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next

            ' Clears the last read result icon, since the shown bits now come from the passed
            ' array rather than a Read.
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim tempData As Byte
        Dim tempBin As String
        ' Doubling the loop's address shifts it left one bit, so &H40 becomes &H80.
        Dim tempAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        tempData = pmbReadByte(tempAddress, &H78)

        ' A nonzero UsbError shows the Close icon and leaves the previous colors untouched.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            tempBin = Byte2Bin(tempData)

            For i As Integer = 0 To lblStatus.Count - 1
                If tempBin.Substring(i, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C78UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "The STATUS_BYTE command returns one byte of information with a summary of the most critical faults.")

        txtHelp.ReadOnly = True
    End Sub
End Class
