''' <summary>
''' Shows the eight bits of the PMBus STATUS_CML register (command 7Eh) as labels, each named from a
''' per-family table and colored red when the bit is set. The UpdateUC setter uses only the first
''' byte of its array. It fills the shared lblStatus array, sets each label's text and enabled
''' state, colors the labels and clears the read indicator. btnRead_Click reads the register from
''' the selected loop's device and recolors the same labels, so UpdateUC must run first to fill
''' lblStatus. Load puts the bit-clearing help text in a read-only box.
''' </summary>
Public Class C7EUC

    ''' <summary>
    ''' Holds the eight bit labels, indexed by bit number, and is filled only in the UpdateUC
    ''' setter.
    ''' </summary>
    Private lblStatus(7) As Label

    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())
            Dim lStatus As String
            Dim bStatus(7) As Boolean

            lStatus = Byte2Bin(value(0))
            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' A family not listed here leaves the label text and Enabled state as they were.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    bStatus = GenerateStatusEnable(MANHATTAN_STATUS_CML)

                    For n = 0 To lblStatus.Count - 1
                        lblStatus(n).Text = "Bit " & n & " : " & MANHATTAN_STATUS_CML(n)
                        lblStatus(n).Enabled = bStatus(n)
                    Next

                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    bStatus = GenerateStatusEnable(EVSANOR_STATUS_CML)

                    For n = 0 To lblStatus.Count - 1
                        lblStatus(n).Text = "Bit " & n & " : " & EVSANOR_STATUS_CML(n)
                        lblStatus(n).Enabled = bStatus(n)
                    Next

                Case "Saddleback", "SaddlebackR1"
                    bStatus = GenerateStatusEnable(SADDLEBACK_STATUS_CML)

                    For n = 0 To lblStatus.Count - 1
                        lblStatus(n).Text = "Bit " & n & " : " & SADDLEBACK_STATUS_CML(n)
                        lblStatus(n).Enabled = bStatus(n)
                    Next
            End Select

            ' Character n of the binary string colors label Count-1-n, so character 0 is bit 7 and
            ' 40h turns only lblBit6 red; this assumes Byte2Bin puts the most significant bit
            ' first.
            For n = 0 To lblStatus.Count - 1
                If lStatus.Substring(n, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - n).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - n).ForeColor = Color.Black
                End If
            Next

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim address As Byte
        Dim value As Byte
        Dim lbit As String
        Dim bit As Integer

        ' Shifting the 7-bit PMBus address left by one gives the 8-bit bus address that
        ' pmbReadByte takes.
        address = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        value = pmbReadByte(address, &H7E)
        ' On a USB error the labels keep their previous colors and only the failure image changes.
        If UsbError <> 0 Then
            picRead.Image = My.Resources.Close

            Exit Sub
        Else
            picRead.Image = My.Resources.Ok
            lbit = Byte2Bin(value)

            For bit = 0 To lblStatus.Count - 1
                If lbit.Substring(bit, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - bit).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - bit).ForeColor = Color.Black
                End If
            Next
        End If
    End Sub

    Private Sub C78UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_CML bit to be set disappears, the individual bit clearing mechanism can be used to clear that bit. " & _
                       "For instance, if STATUS_CML is 40h, indicating that bit 6 (Invalid or Unsupported Data received) are set, writing 40h to STATUS_CML will clear bit 6.")
        txtHelp.ReadOnly = True

    End Sub

End Class
