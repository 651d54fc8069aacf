' Shows a temperature word from the selected device in whole degrees Celsius. The word comes from
' bytes pushed in through UpdateUC or from a PMBus read of command code &HDD on a Read click. Both
' paths decode it in PMBus Linear format as an 11-bit mantissa times 2 raised to a 5-bit exponent.
' Help text is written once when the control loads, with no family check.
Imports System.Math
Public Class CDDUC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())

            Dim Data_Exp, Data_Int, Data_Raw As String

            ' The first five characters hold the exponent and the rest hold the mantissa. For
            ' example, exponent 00000 with mantissa 00001010101 (85) gives 85°C.
            Data_Raw = Byte2Bin(value(1)) + Byte2Bin(value(0))
            Data_Int = Data_Raw.Substring(5)
            Data_Exp = Data_Raw.Substring(0, 5)
            ' The "##0" format rounds the result to whole degrees.
            lblVout.Text = Format((Sbin2Sng(Data_Int)) * 2 ^ (Sbin2Sng(Data_Exp)), "##0") & "°C"
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Data_Byte(1) As Byte
        Dim A As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        Dim Data_Exp, Data_Int, Data_Raw As String

        picRead.Image = Nothing
        Data_Byte = pmbReadWord(A, &HDD)
        ' Zero means success; the Ok or Close image shows the outcome.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Data_Raw = Byte2Bin(Data_Byte(1)) + Byte2Bin(Data_Byte(0))
            Data_Int = Data_Raw.Substring(5)
            Data_Exp = Data_Raw.Substring(0, 5)
            lblVout.Text = Format((Sbin2Sng(Data_Int)) * 2 ^ (Sbin2Sng(Data_Exp)), "##0") & "°C"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other views, help is filled on Load and the box is not cleared first.
    ''' </summary>
    Private Sub CDDUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Msg1 As String

        Msg1 = "This is a manufacturer specific command, which continuously records and reports the " & _
        "highest value of Read_Temperature_1. It has the same resolution as Read_Temperature_1, i.e., 1C. It has 2 data bytes are formatted in " & _
        "the Linear Data format." & vbCrLf & vbCrLf

        AppendRegularText(txtHelp, Msg1)

        AppendRegularText(txtHelp, "This value is cleared every time it is read." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The implication of that is that if a new Vout peak is reached, a single read of MFR_TEMPERATURE_PEAK will return the correct value. ")

        'Make text box read-only
        txtHelp.ReadOnly = True

    End Sub

End Class
