''' <summary>
''' Shows the eight bits of a PMBus status byte as labels, red when set and black when clear. The
''' byte comes either from the UpdateUC setter or from the Read button, which reads register 80h of
''' the selected device and loop and shows an ok or close image based on UsbError. The label array
''' is filled only inside UpdateUC, so it must be set before Read is clicked.
''' </summary>
Public Class D80UC
    ''' <summary>
    ''' Indexed by bit number, so lblStatus(0) holds the least significant bit.
    ''' </summary>
    Private lblStatus(7) As Label

    Public WriteOnly Property UpdateUC() As Byte
        Set(ByVal value As Byte)
            Dim tmp As String

            tmp = Byte2Bin(value)

            ' Assign Labels to Status Array
            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' Character i of the binary string drives bit 7 - i, e.g. for 40h character 1 is "1",
            ' so lblBit6 turns red.
            For i = 0 To 7
                If tmp.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else : lblStatus(7 - i).ForeColor = Color.Black
                End If
            Next

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim PMBdeviceAdr, ePageReg, tmp As Byte
        Dim i As Integer

        ' Doubling shifts the address left one bit, e.g. 2Ah becomes 54h.
        PMBdeviceAdr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        ePageReg = &H80 ' STATUS_MFR_SPECIFIC

        picRead.Image = Nothing

        tmp = pmbReadByte(PMBdeviceAdr, ePageReg)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ' Update UC

            Dim status As String
            status = Byte2Bin(tmp)

            For i = 0 To 7
                If status.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else : lblStatus(7 - i).ForeColor = Color.Black
                End If
            Next

        Else : picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C78UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_CML bit to be " & _
                          "set disappears, the individual bit clearing mechanism can be used to clear that bit. For " & _
                          "instance, if STATUS_CML is 40h, indicating that bit 6 (Invalid or Unsupported Data received) " & _
                          "are set, writing 40h to STATUS_CML will clear bit 6.")
        txtHelp.ReadOnly = True
    End Sub
End Class
