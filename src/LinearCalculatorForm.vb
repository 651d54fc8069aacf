''' <summary>
''' Converts between real numbers and a 16-bit linear encoding, which holds a 5-bit signed exponent
''' and an 11-bit signed mantissa, and between a voltage and a command word scaled by a separate
''' mode exponent. Button handlers move values between the text boxes, the spinners and the hex byte
''' boxes through shared binary and hex helpers. When the exponent spinner changes, its handler
''' compares the new value with previousExp and rescales the mantissa. Instance keeps one form until
''' it closes.
''' </summary>
Public Class LinearCalculatorForm

    Private Shared anInstance As LinearCalculatorForm
    Private FormLoaded As Boolean
    Private previousExp As Single


    Public Shared ReadOnly Property Instance() As LinearCalculatorForm
        Get
            If anInstance Is Nothing Then
                anInstance = New LinearCalculatorForm
            End If

            Return anInstance

        End Get
    End Property

    Private Sub RentalsForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the shared field makes the next Instance call build a new form instead of
        ' returning the closed one.
        anInstance = Nothing
    End Sub

    Private Sub Form1_shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        FormLoaded = True
    End Sub

    Private Sub btnValueToLinear_Click(sender As Object, e As EventArgs) Handles btnValueToLinear.Click

        Dim value As Single
        ' Non-numeric text leaves every control unchanged.
        If Not Single.TryParse(txtValue.Text, value) Then Exit Sub
        ' The mantissa is value divided by 2^exponent, rounded half to even: 10 with exponent 2
        ' gives 2.5, which is stored as 2.
        Dim mantissaVal As Single = Math.Round((value / (2 ^ (Convert.ToDouble(nudExponent.Value)))), 0)

        If mantissaVal > Convert.ToSingle(nudMantissa.Maximum) Or mantissaVal < Convert.ToSingle(nudMantissa.Minimum) Then
            MsgBox("Mantissa is out of range. Increase exponent value", MsgBoxStyle.Critical)
            Exit Sub
        End If
        SetValue(nudMantissa, Math.Round((value / (2 ^ (Convert.ToDouble(nudExponent.Value)))), 0))
        ' Shows the value the rounded pair really encodes: mantissa 2 with exponent 2 reads 8, not
        ' 10.
        lblExactValue.Text = "Exact Value:" & (Convert.ToDouble(nudMantissa.Value) * (2 ^ Convert.ToDouble(nudExponent.Value))).ToString
    End Sub


    Private Sub btnByteToLinear_Click(sender As Object, e As EventArgs) Handles btnByteToLinear.Click

        Dim linear As String

        ' Each byte box is padded to two characters and high is joined before low, so the exponent
        ' comes from the first five characters and the mantissa from the next eleven.
        linear = Hex2Bin(txtHighByte.Text.PadLeft(2, "0"c), -1) & Hex2Bin(txtLowByte.Text.PadLeft(2, "0"c), -1)
        SetValue(nudExponent, Sbin2Sng(linear.Substring(0, 5)))
        SetValue(nudMantissa, Sbin2Sng(linear.Substring(5, 11)))

    End Sub

    Private Sub btnLinearToValue_Click(sender As Object, e As EventArgs) Handles btnLinearToValue.Click

        Dim ExpStr As String
        Dim MantStr As String

        ' A negative exponent becomes 5-bit two's complement by adding 32: -3 becomes 29, which is
        ' 11101.
        If nudExponent.Value < 0 Then
            ExpStr = Int2Bin(nudExponent.Value + 32, 5)
        Else
            ExpStr = Int2Bin(CInt(nudExponent.Value), 5)
        End If
        ' A negative mantissa becomes 11-bit two's complement by adding 2048: -5 becomes 2043.
        If nudMantissa.Value < 0 Then
            MantStr = Int2Bin(Convert.ToInt32(nudMantissa.Value + 2048), 11)
        Else
            MantStr = Int2Bin(Convert.ToInt32(nudMantissa.Value), 11)
        End If

        txtValue.Text = Format(nudMantissa.Value * (2 ^ (Convert.ToDouble(nudExponent.Value))), "##0.0##")
    End Sub

    Private Sub btnLinearToByte_Click(sender As Object, e As EventArgs) Handles btnLinearToByte.Click

        Dim ExpStr As String
        Dim MantStr As String
        Dim LinearString As String

        If nudExponent.Value < 0 Then
            ExpStr = Int2Bin(nudExponent.Value + 32, 5)
        Else
            ExpStr = Int2Bin(CInt(nudExponent.Value), 5)
        End If
        If nudMantissa.Value < 0 Then
            MantStr = Int2Bin((nudMantissa.Value + 2048), 11)
        Else
            MantStr = Int2Bin(nudMantissa.Value, 11)
        End If

        ' The exponent bits come first: exponent -3 and mantissa 40 give 11101 00000101000, split
        ' into 11101000 for the high byte and 00101000 for the low byte.
        LinearString = ExpStr & MantStr
        txtHighByte.Text = Bin2Hex(LinearString.Substring(0, 8))
        txtLowByte.Text = Bin2Hex(LinearString.Substring(8, 8))

    End Sub

    Private Sub nudVoutModeExp_ValueChanged(sender As Object, e As EventArgs) Handles nudVoutModeExp.ValueChanged

        Dim vout_command As Integer
        Dim vout_mode As String

        ' ValueChanged can fire while the form is still being built, so the label update waits
        ' until Shown.
        If FormLoaded Then
            vout_command = Bin2Int(Hex2Bin(txtVoutCommandHigh.Text, -1) & Hex2Bin(txtVoutCommandLow.Text, -1), False)
            ' Three zero bits before the five exponent bits make an eight-bit mode byte, shown as
            ' two four-bit groups.
            vout_mode = "000" & Sng2Bin(nudVoutModeExp.Value, 5)
            lblVoutMode.Text = vout_mode.Substring(0, 4) & " " & vout_mode.Substring(4, 4)
        End If

    End Sub

    Private Sub btnByte2Vout_Click(sender As Object, e As EventArgs) Handles btnByte2Vout.Click

        Dim vout_command As String

        vout_command = Hex2Bin(txtVoutCommandHigh.Text.PadLeft(2, "0"c), -1) & Hex2Bin(txtVoutCommandLow.Text.PadLeft(2, "0"c), -1)
        lblVoutCommand.Text = vout_command.Substring(0, 4) & " " & vout_command.Substring(4, 4) & " " & vout_command.Substring(8, 4) & " " & vout_command.Substring(12, 4)

        Dim num As Integer = Bin2Int(vout_command, False)
        ' Volts are the command count times 2^mode exponent: 6144 with exponent -12 gives 1.5.
        SetValue(nudVout, num * (2 ^ Convert.ToDouble(nudVoutModeExp.Value)))
        lblActualVout.Text = Format(nudVout.Value, "0.000") & " V"

    End Sub

    Private Sub btnVout2Byte_Click(sender As Object, e As EventArgs) Handles btnVout2Byte.Click

        Dim Num As Integer

        ' Assigning the quotient to an Integer rounds it to whole steps of 2^exponent.
        Num = nudVout.Value / (2 ^ Convert.ToDouble(nudVoutModeExp.Value))
        ' 6144 splits into 6144 \ 256 = 24 (hex 18) and 6144 Mod 256 = 0 (hex 00), each padded to
        ' two digits.
        txtVoutCommandHigh.Text = Hex(Num \ 256).PadLeft(2, "0"c)
        txtVoutCommandLow.Text = Hex(CInt(Num Mod 256)).PadLeft(2, "0"c)

        Dim volts As Single
        ' Recomputed from the rounded count, so the label shows the voltage actually encoded.
        volts = (Num * (2 ^ Convert.ToDouble(nudVoutModeExp.Value)))
        lblActualVout.Text = Format(volts, "0.000") & " V"
    End Sub

    Private Sub nudExponent_ValueChanged(sender As Object, e As EventArgs) Handles nudExponent.ValueChanged
        Dim mantissa As Integer
        Dim val As Single
        Single.TryParse(txtValue.Text, val)
        Dim sngexp As Single = Convert.ToSingle(nudExponent.Value)

        ' A higher exponent halves the mantissa once so the value stays about the same, and the
        ' Integer assignment rounds the result: 5 becomes 2.
        If sngexp > previousExp Then
            mantissa = nudMantissa.Value / 2
            If mantissa < nudMantissa.Minimum Then
                MsgBox("Mantissa is out of range. Decrease exponent value", MsgBoxStyle.Critical)
                ' On underflow the exponent steps back by one and the mantissa stays as it was.
                SetValue(nudExponent, Convert.ToSingle(nudExponent.Value - 1))
            Else
                SetValue(nudMantissa, mantissa)
            End If
        ElseIf sngexp < previousExp Then
            ' A zero mantissa stays zero when doubled, so it is recomputed from the typed value at
            ' the new exponent.
            If nudMantissa.Value = 0 Then
                mantissa = Math.Round((val / (2 ^ (Convert.ToDouble(nudExponent.Value)))), 0)
            Else
                mantissa = nudMantissa.Value * 2
            End If
            If mantissa > nudMantissa.Maximum Then
                MsgBox("Mantissa is out of range. Increase exponent value", MsgBoxStyle.Critical)
                SetValue(nudExponent, Convert.ToSingle(nudExponent.Value + 1))
            Else
                SetValue(nudMantissa, mantissa)
            End If
        Else
            'nothing changed
        End If

        lblExactValue.Text = "Exact Value: " & (Convert.ToDouble(nudMantissa.Value) * (2 ^ Convert.ToDouble(nudExponent.Value))).ToString
        ' Read after any step-back, so the next comparison starts from the exponent actually
        ' shown.
        previousExp = Convert.ToSingle(nudExponent.Value)
    End Sub

End Class
