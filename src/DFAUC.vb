''' <summary>
''' Reads and writes one signed byte at PMBus command FAh on the selected device loop and shows it
''' in nudVout. UpdateUC refreshes the value without status marks, btnRead_Click adds an ok or close
''' image in picRead, and btnWrite_Click sends the spinner value and reports in picWrite. The
''' address and the read and write steps match the F9h control, and only the command code and help
''' text differ.
''' </summary>
Public Class DFAUC

    Public Sub UpdateUC()

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbRecvData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read 
        pmbRecvData = pmbReadByte(loopAddress, &HFA)
        If UsbError = 0 Then

            ' Sign extends the raw byte, for example FFh (255) becomes 255 - 256 = -1, so negative
            ' offsets show as negative numbers.
            If pmbRecvData > &H7F Then pmbRecvData -= &H100     'Negative Vout

            'Set Value
            Call SetValue(nudVout, pmbRecvData)

        End If

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbRecvData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read 
        pmbRecvData = pmbReadByte(loopAddress, &HFA)
        ' A failed read leaves nudVout unchanged and only switches picRead to the close image.
        If UsbError = 0 Then

            'Show ok
            picRead.Image = My.Resources.Ok

            If pmbRecvData > &H7F Then pmbRecvData -= &H100     'Negative Vout

            'Set Value
            Call SetValue(nudVout, pmbRecvData)

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbSendData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Write 
        pmbSendData = Convert.ToInt32(nudVout.Value)
        ' Maps a negative offset back to its unsigned byte, for example -1 becomes 256 - 1 = 255
        ' (FFh).
        If pmbSendData < 0 Then pmbSendData = &H100 + pmbSendData      'Negative Vout

        Dim transferResult As Integer = pmbWriteByte(loopAddress, &HFA, pmbSendData)
        ' A non-zero transfer result is treated as a failure, and picWrite shows the close image.
        If transferResult = 0 Then
            'Show ok
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub


    Private Sub DFAUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AppendRegularText(txtHelp, "2s complement byte representing an offset to the Input Power value in SVID register 1Bh. This offset value is applied to the actual input power prior to scaling. Resolution is 1W.")

        'Global Settings
        txtHelp.ReadOnly = True

    End Sub

End Class
