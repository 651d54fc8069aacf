''' <summary>
''' Shows the eight bits of a single status byte as labels, colouring set bits red and clear bits
''' black. The UpdateUC setter fills the label array, chooses each label's text and enabled state
''' from a table picked by the selected device's family, and paints the bits of the first byte it is
''' given. The Read button reads a fresh byte from the selected loop over PMBus and repaints the
''' same labels. The Read button depends on the label array that only the setter fills, so UpdateUC
''' must be set at least once before a read.
''' </summary>
Public Class C7BUC
    Private lblStatus(7) As Label

    Public Sub New()

        MyBase.New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim i As Integer
            Dim str As String = Byte2Bin(value(0))
            Dim enableFlag(7) As Boolean

            ' Index n holds the label for bit n.
            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' A family not listed here leaves the label texts and enabled states as they were.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    enableFlag = GenerateStatusEnable(MANHATTAN_STATUS_IOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_IOUT(i)
                        lblStatus(i).Enabled = enableFlag(i)
                    Next
                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    enableFlag = GenerateStatusEnable(EVSANOR_STATUS_IOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & EVSANOR_STATUS_IOUT(i)
                        lblStatus(i).Enabled = enableFlag(i)
                    Next
                Case "Saddleback", "SaddlebackR1"
                    enableFlag = GenerateStatusEnable(SADDLEBACK_STATUS_IOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & SADDLEBACK_STATUS_IOUT(i)
                        lblStatus(i).Enabled = enableFlag(i)
                    Next
            End Select
            ' String character i colours label 7-i, so the first character drives bit 7; for
            ' example "10100000" turns labels 7 and 5 red.
            For i = 0 To lblStatus.Count - 1
                If str.Substring(i, 1) = "1" Then
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Red
                Else
                    lblStatus(lblStatus.Count - 1 - i).ForeColor = Color.Black
                End If
            Next
            ' Clears the previous read result so that it does not appear next to data that came
            ' from somewhere else.
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim status As Byte
        ' Doubling shifts the PMBus address one bit to the left.
        Dim devAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        status = pmbReadByte(devAddress, &H7B)

        ' A non-zero UsbError leaves the label colours unchanged and shows only the failure image.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim str As String = Byte2Bin(status)
            For i As Integer = 0 To lblStatus.Count - 1
                If str.Substring(i, 1) = "1" Then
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
        AppendRegularText(txtHelp,
    "Assuming that the fault or warning condition that causes a STATUS_IOUT bit to be set disappears, " &
    "the individual bit clearing mechanism can be used to clear that bit. For instance, if STATUS_IOUT " &
    "is A0h, indicating that bits 7 and 5 (IOUT_OC_FAULT as well as IOUT_OC_WARNING) are set, writing " &
    "A0h to STATUS_IOUT will clear bits 7 and 5 if the fault and warning conditions no longer exist.")

        txtHelp.ReadOnly = True
    End Sub
End Class
