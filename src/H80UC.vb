''' <summary>
''' Shows the eight bits of the PMBus STATUS_CML byte as labels, red for a set bit and black for a
''' clear one. Setting UpdateUC fills the lblStatus array and colours it. btnRead_Click reads the
''' register from the selected loop and recolours the same array. UpdateUC must run before a read,
''' because only it fills the array.
''' </summary>
Public Class H80UC

    Dim lblStatus(7) As System.Windows.Forms.Label

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property UpdateUC As Byte
        Set(value As Byte)
            Dim txtBin As String

            txtBin = Byte2Bin(value)

            ' The array is refilled on every set, so index n always holds the label for bit n.
            lblStatus(7) = lblBit7
            lblStatus(6) = lblBit6
            lblStatus(5) = lblBit5
            lblStatus(4) = lblBit4
            lblStatus(3) = lblBit3
            lblStatus(2) = lblBit2
            lblStatus(1) = lblBit1
            lblStatus(0) = lblBit0

            ' Character i maps to label 7 - i. If Byte2Bin gives "01000000", only lblBit6 turns
            ' red.
            For i = 0 To 7
                If txtBin.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else
                    lblStatus(7 - i).ForeColor = Color.Black
                End If
            Next

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As System.EventArgs) Handles btnRead.Click
        Dim PMBusAddress As Byte
        Dim bValue As Byte
        Dim txtBin As String

        ' Doubles the stored address. Stored addresses above 127 overflow CByte.
        PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing

        bValue = pmbReadByte(PMBusAddress, PMB_STATUS_CML)

        ' Labels keep their old colours when the read fails.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            txtBin = Byte2Bin(bValue)

            For i = 0 To 7
                If txtBin.Substring(i, 1) = "1" Then
                    lblStatus(7 - i).ForeColor = Color.Red
                Else
                    lblStatus(7 - i).ForeColor = Color.Black
                End If

            Next

        Else
            picRead.Image = My.Resources.Close
        End If


    End Sub

    Private Sub C78UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Assuming that the fault or warning condition that causes a STATUS_CML bit to be set disappears, the individual bit clearing mechanism can be used to clear that bit. For instance, if STATUS_CML is 40h, indicating that bit 6 (Invalid or Unsupported Data received) are set, writing 40h to STATUS_CML will clear bit 6.")

        txtHelp.ReadOnly = True
    End Sub
End Class
