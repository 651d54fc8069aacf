' Shows one PMBus status byte, read with command 7Dh (STATUS_TEMPERATURE), as eight bit labels
' that turn red when their bit is set. Setting UpdateUC fills lblStatus, then names and enables
' each label from the shared MANHATTAN_STATUS_TEMP table and colours it from the first byte given.
' The Read button reads the byte again from the selected device and loop and colours the same
' labels. The button uses lblStatus as UpdateUC filled it, so UpdateUC must be set before a read.
Imports BelbeTia.PMBusStatusModule

Public Class C7DUC
    ''' <summary>
    ''' Index equals bit number, so lblStatus(7) holds the most significant bit.
    ''' </summary>
    Private lblStatus(7) As Label

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal Value As Byte())
            ' Only the first byte of Value is used; any further bytes are ignored.
            Dim Value1 As String = Byte2Bin(Value(0))
            Dim uiStatus(7) As Boolean

            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' Every listed family uses the same table; a family not listed keeps the previous
            ' label text and enabled state.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    uiStatus = GenerateStatusEnable(MANHATTAN_STATUS_TEMP)
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_TEMP(i)
                        lblStatus(i).Enabled = uiStatus(i)
                    Next
                Case "Manhattan"
                    uiStatus = GenerateStatusEnable(MANHATTAN_STATUS_TEMP)
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_TEMP(i)
                        lblStatus(i).Enabled = uiStatus(i)
                    Next
                Case "Saddleback", "SaddlebackR1"
                    uiStatus = GenerateStatusEnable(MANHATTAN_STATUS_TEMP)
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_TEMP(i)
                        lblStatus(i).Enabled = uiStatus(i)
                    Next
            End Select

            ' update sub status field
            For i As Integer = 0 To lblStatus.Count - 1
                ' Character i of the binary string is treated as bit 7 - i; if C0h gives
                ' "11000000", labels 7 and 6 turn red and the rest black.
                If Value1.Substring(i, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next

            ' Clears the last read result icon, since the shown bits now come from the caller.
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim ioStatus As Byte
        Dim pmAddress As Byte
        Dim uiStatus As String

        ' Doubling shifts the 7-bit address left one place, giving the 8-bit form with the lowest
        ' bit clear.
        pmAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing

        ioStatus = pmbReadByte(pmAddress, &H7D)
        ' A zero UsbError counts as a successful read; otherwise the labels keep their colours and
        ' only the failure icon shows.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            uiStatus = Byte2Bin(ioStatus)

            For i As Integer = 0 To lblStatus.Count - 1
                If uiStatus.Substring(i, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C78UC_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_TEMPERATURE bit to be set disappears, the individual bit clearing mechanism can be used to clear that bit. For instance, if STATUS_TEMPERATURE is C0h, indicating that bits 7 and 6 (OT_FAULT as well as OT_WARNING) are set, writing C0h to STATUS_TEMPERATURE will clear bits 7 and 6 if the fault and warning conditions no ")
        ' Set read-only so the help text cannot be edited.
        txtHelp.ReadOnly = True
    End Sub
End Class
