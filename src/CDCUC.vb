' Shows a current word from the selected device in amperes. The word comes from bytes pushed in
' through UpdateUC or from a PMBus read of command code &HDC on a Read click. Both paths decode
' the PMBus Linear format the same way: the 16 bits are split into a 5-bit exponent and an 11-bit
' mantissa, and the value is mantissa * 2^exponent. CustomizeUC writes help text for a fixed list
' of families and leaves the box empty for any other.
Imports System.Math
Public Class CDCUC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())

            Dim Iout_Exp, Iout_Int, Iout_DataRaw As String

            ' The high byte comes first, so the exponent takes the first five characters and the
            ' mantissa the remaining eleven. For example, exponent bits 11110 (-2) with mantissa
            ' 00000101000 (40) give 40 * 2^-2 = 10.00 A.
            Iout_DataRaw = Byte2Bin(value(1)) + Byte2Bin(value(0))
            Iout_Int = Iout_DataRaw.Substring(5)
            Iout_Exp = Iout_DataRaw.Substring(0, 5)
            lblVout.Text = Format((Sbin2Sng(Iout_Int)) * 2 ^ (Sbin2Sng(Iout_Exp)), "##0.00") & " A"
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim Data_Byte(1) As Byte
        ' Builds the 8-bit bus address by shifting the 7-bit PMBus address left one place, as in
        ' the other views.
        Dim A As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        Dim Iout_Exp, Iout_Int, Iout_DataRaw As String

        picRead.Image = Nothing
        Data_Byte = pmbReadWord(A, &HDC)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Iout_DataRaw = Byte2Bin(Data_Byte(1)) + Byte2Bin(Data_Byte(0))
            Iout_Int = Iout_DataRaw.Substring(5)
            Iout_Exp = Iout_DataRaw.Substring(0, 5)
            lblVout.Text = Format((Sbin2Sng(Iout_Int)) * 2 ^ (Sbin2Sng(Iout_Exp)), "##0.00") & " A"
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        Dim Msg1 As String

        'Clear all previous text from the box
        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                Msg1 = "This is a manufacturer specific command, which continuously records and reports the " & _
                "highest value of Read Iout. It has the same resolution as Read_Iout, i.e., 0.5A. It has two data " & _
                "bytes are formatted in the Linear Data format." & vbCrLf & vbCrLf
                AppendRegularText(txtHelp, Msg1)

                AppendRegularText(txtHelp, "This value is cleared every time it is read." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The implication of that is that if a new Vout peak is reached, a single read of MFR_IOUT_PEAK will return the correct value.")
            ' Families not listed get only the cleared, read-only box.
            Case Else
                'no such command
        End Select

        'Make text box read-only
        txtHelp.ReadOnly = True

    End Sub

End Class
