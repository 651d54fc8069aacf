' Shows a voltage word read from the selected device as volts. The word comes either from bytes
' pushed in through UpdateUC or from a PMBus read of command code &HDB when Read is clicked. Both
' paths join the two bytes low byte first and scale the result by 2^exponent. The exponent field
' is shared by both paths and is set to -8 for the Manhattan families. CustomizeUC fills the
' read-only help box for those same families.
Imports System.Math
Public Class CDBUC

    ''' <summary>
    ''' Both UpdateUC and btnRead_Click read this field, but it is only assigned for Manhattan
    ''' families; for any other family it keeps its last value, which is 0 until one of them sets
    ''' it.
    ''' </summary>
    Dim exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())

            Dim Integer_Value As Integer = 0
            Dim i As Integer
            Dim Data_Byte As Single
            Dim Data_Bin As String

            ' Bytes are little-endian, so byte i is weighted by 256^i. For example, {&H00, &H05}
            ' gives 5*256 = 1280, and 1280 * 2^-8 = 5.000 V.
            For i = 0 To value.Length - 1
                Integer_Value = Integer_Value + value(i) * 256 ^ i
            Next

            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan", "ManhattanSVID"
                    ' Exponent is fixed at -8
                    exponent = -8
            End Select
            Data_Byte = Integer_Value * 2 ^ exponent
            lblVout.Text = Format(Data_Byte, "#0.000") & " V"

            ' Clears the status image because this value did not come from a Read click.
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Data_Byte(1) As Byte
        ' Shifts the 7-bit PMBus address left one place to form the 8-bit bus address.
        Dim A As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim Vout_Exp, Vout_Int, Vout_DataRaw As String

        picRead.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID"
                exponent = -8
                Data_Byte = pmbReadWord(A, &HDB)
        End Select

        ' Zero means the read succeeded; the Ok or Close image reports the outcome to the user.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Vout_DataRaw = Data_Byte(1) * 256 + Data_Byte(0)

            lblVout.Text = Format((Vout_DataRaw) * 2 ^ exponent, "#0.000") & " V"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub CDBUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Sub CustomizeUC()
        Dim Msg1 As String

        'Clear all previous text from the box
        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID"
                Msg1 = "This is a manufacturer specific command, that continuously records and reports the " & _
                "highest value of Read Vout. It has the same resolution as Read_Vout, i.e., 1/256 V. It has two data bytes are formatted in the " & _
                "Linear Data format, 16 bit unsigned binary with the exponent fixed at -8." & vbCrLf & vbCrLf

                AppendRegularText(txtHelp, Msg1)

                AppendRegularText(txtHelp, "This value is cleared every time it is read." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The implication of that is that if a new Vout peak is reached, a single read of MFR_VOUT_PEAK will return the correct value. ")
        End Select

        'Make text box read-only
        txtHelp.ReadOnly = True

    End Sub

End Class
