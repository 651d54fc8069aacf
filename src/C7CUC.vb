''' <summary>
''' Shows the eight bits of the selected device's STATUS_INPUT byte as labels, one per bit, red when
''' set and black when clear. The UpdateUC setter puts the bit labels into lblStatus. It then names
''' and enables them from the table for the device family and colours them from the byte it is
''' given. btnRead_Click reads the byte again over PMBus with command 7Ch and recolours the same
''' labels, showing an OK or close image depending on UsbError. Since lblStatus is filled only in
''' the setter, the setter must run before the first read click.
''' </summary>
Public Class C7CUC

    ''' <summary>
    ''' Each index equals its bit number; the array stays empty until UpdateUC is set.
    ''' </summary>
    Private lblStatus(7) As Label
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            Dim InputString As String
            Dim DisableFlag(7) As Boolean

            ' Only the first byte is used, so an empty array throws here.
            InputString = Byte2Bin(value(0))

            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' For a family not listed, the labels keep their earlier text and enabled state, and
            ' only their colours change below.
            Select Case Device(SelectedDeviceIndex).Family

                Case "Manhattan"
                    ' Get which status bits are in use
                    DisableFlag = GenerateStatusEnable(MANHATTAN_STATUS_INPUT)
                    ' Populate the strings correctly
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_INPUT(i)
                        lblStatus(i).Enabled = DisableFlag(i)
                    Next
                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Get which status bits are in use
                    DisableFlag = GenerateStatusEnable(EVSANOR_STATUS_INPUT)
                    ' Populate the strings correctly
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & EVSANOR_STATUS_INPUT(i)
                        lblStatus(i).Enabled = DisableFlag(i)
                    Next

                Case "Saddleback", "SaddlebackR1"
                    ' Get which status bits are in use
                    DisableFlag = GenerateStatusEnable(SADDLEBACK_STATUS_INPUT)
                    ' Populate the strings correctly
                    For i As Integer = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & SADDLEBACK_STATUS_INPUT(i)
                        lblStatus(i).Enabled = DisableFlag(i)
                    Next
            End Select

            ' Decode status and set label forecolor
            For i As Integer = 0 To lblStatus.Count - 1
                If InputString.Substring(i, 1) = "1" Then
                    ' Character i drives label Count-1-i, so the first character of the string
                    ' sets bit 7 and the last sets bit 0.
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next

            ' Reset the LED
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        ' This holds the loop's address doubled, so 40h becomes 80h and bit 0 is left clear.
        Dim PMBusAddress As Byte
        Dim ReadByte As Byte

        ' Set the PMBus Address of the active loop in this Device
        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Reset the LED
        picRead.Image = Nothing

        ' Read the STATUS_INPUT byte from the device
        ReadByte = pmbReadByte(PMBusAddress, &H7C)

        ' If the read was successful update the picture
        If UsbError = 0 Then
            ' UsbError is set outside this class and is checked straight after pmbReadByte to
            ' judge that read.
            picRead.Image = My.Resources.Ok

            ' Update the UC
            Dim InputString As String
            InputString = Byte2Bin(ReadByte)

            ' This uses the same character-to-label mapping as the setter, and leaves label text
            ' and enabled state as the setter made them.
            For i As Integer = 0 To lblStatus.Count - 1
                If InputString.Substring(i, 1) = "1" Then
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
        ' The help text is added on load, and the box is then made read-only.
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_INPUT bit to be set disappears, the individual bit clearing mechanism can be used to clear that bit. For instance, if STATUS_INPUT is 28h, indicating that bits 5 and 3 (VIN_UV_WARNING as well as Unit off for Insufficient Input Voltage) are set, writing 28h to STATUS_INPUT will clear bits 7 and 5 if the fault and warning conditions no longer exist.")
        txtHelp.ReadOnly = True
    End Sub
End Class
