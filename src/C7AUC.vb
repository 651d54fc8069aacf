''' <summary>
''' Shows the eight bits of a PMBus STATUS_VOUT byte as labels, one per bit. The UpdateUC setter
''' binds the labels into lblStatus, names and enables them from the selected device family's table,
''' and colours them from a supplied byte. The Read button then reads the byte from the selected
''' loop and recolours the same labels, so the setter must have run first to fill lblStatus. Set
''' bits show red and clear bits black.
''' </summary>
Public Class C7AUC
    Dim lblStatus(7) As Label
#Region "Form Initialization"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Custom Properties and Events"
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Only the first byte of the array is used; any further bytes are ignored.
            Dim sDataBin As String = Byte2Bin(value(0))
            Dim bPresent(7) As Boolean

            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' A family not listed here leaves the labels' text and enabled state as they were, but
            ' the colouring below still runs.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    bPresent = GenerateStatusEnable(MANHATTAN_STATUS_VOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & MANHATTAN_STATUS_VOUT(i)
                        lblStatus(i).Enabled = bPresent(i)
                    Next
                Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    bPresent = GenerateStatusEnable(EVSANOR_STATUS_VOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & EVSANOR_STATUS_VOUT(i)
                        lblStatus(i).Enabled = bPresent(i)
                    Next
                Case "Saddleback", "SaddlebackR1"
                    bPresent = GenerateStatusEnable(SADDLEBACK_STATUS_VOUT)
                    For i = 0 To lblStatus.Count - 1
                        lblStatus(i).Text = "Bit " & i & " : " & SADDLEBACK_STATUS_VOUT(i)
                        lblStatus(i).Enabled = bPresent(i)
                    Next
            End Select

            ' Character i of the binary string is taken as bit 7 - i. For 30h (00110000),
            ' characters 2 and 3 are "1", so bits 5 and 4 turn red.
            For i = 0 To lblStatus.Count - 1
                If sDataBin.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else
                    lblStatus(7 - i).ForeColor = Color.Black
                End If
            Next

            ' Clears the read result image, because the bits shown now come from the supplied byte
            ' and not from a Read.
            picRead.Image = Nothing
        End Set
    End Property

#End Region

#Region "Read Button Handlers"

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim sDataBin As String
        Dim bData As Byte
        Dim bAddr As Byte

        ' Doubling shifts the 7-bit PMBus address into the 8-bit form the read call takes, so 40h
        ' becomes 80h.
        bAddr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        ' 7Ah is the PMBus STATUS_VOUT command code.
        bData = pmbReadByte(bAddr, &H7A)

        ' Success is judged by UsbError, not by bData. On failure the labels keep their previous
        ' colours and the Close image is shown.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            sDataBin = Byte2Bin(bData)
            For i = 0 To lblStatus.Count - 1
                If sDataBin.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else
                    lblStatus(7 - i).ForeColor = Color.Black
                End If
            Next
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
#End Region

#Region "Help support"

    Private Sub C78UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_VOUT bit to be set disappears, the individual bit clearing mechanism can be used to clear that bit. For instance, if STATUS_VOUT is 30h, indicating that bits 5 and 4 (VOUT_UV_WARNING as well as VOUT_UV_FAULT) are set, writing 30h to STATUS_VOUT will clear bits [5:4] if the fault and warning conditions no longer exist.")
        txtHelp.ReadOnly = True
    End Sub
#End Region

End Class
