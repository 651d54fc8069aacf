' Shows, reads and writes a programmable power-good delay held in PMBus command D8h for the
' selected device and loop, as a value in the nudDelay box. The parent form pushes a two-byte word
' through UpdateUC, and btnRead fetches the same word over SMBus. Both decode it the same way and
' clamp it to the box's range. btnWrite sends the box value back as a plain low/high byte pair.
' CustomizeUC sets the help text and an upper limit per device family, so it must run before
' values are loaded for that limit to apply.
Imports System.Math

Public Class CD8UC
    'Function to receive byte array from parent form and update the user control
    WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            Dim data, N, Y As String
            ' The high byte's bits come first, so the first five characters become the exponent
            ' field Y and the remainder the mantissa N; the delay is N times two to the power Y.
            data = Byte2Bin(value(1)) + Byte2Bin(value(0))
            N = data.Substring(5)
            Y = data.Substring(0, 5)
            Dim Tmp As Integer = Bin2Int(N, False) * 2 ^ Bin2Int(Y, True)
            ' Clamping keeps SetValue within nudDelay's range, for example a decoded 12 becomes 10
            ' once CustomizeUC has set Maximum to 10.
            If Tmp < 0 Then
                Tmp = 0
            ElseIf Tmp > nudDelay.Maximum Then
                Tmp = nudDelay.Maximum
            End If
            SetValue(nudDelay, Tmp)
            ' Old read and write icons are cleared so they never describe a value that came from
            ' the parent form.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Res(1) As Byte
        Dim SMBusAddr As Byte
        ' Doubling shifts the stored PMBus address left one bit to form the SMBus address byte.
        SMBusAddr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Res = pmbReadWord(SMBusAddr, &HD8)
        ' The read result is judged by the shared UsbError status rather than by a return value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim data, N, Y As String
            ' Same decoding as UpdateUC.
            data = Byte2Bin(Res(1)) + Byte2Bin(Res(0))
            N = data.Substring(5)
            Y = data.Substring(0, 5)
            Dim Tmp As Integer = Bin2Int(N, False) * 2 ^ Bin2Int(Y, True)
            If Tmp < 0 Then
                Tmp = 0
            ElseIf Tmp > nudDelay.Maximum Then
                Tmp = nudDelay.Maximum
            End If
            SetValue(nudDelay, Tmp)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim TmpError As Integer
        Dim SMBusAddr As Byte
        'set the SMBus address for the selected device and loop
        SMBusAddr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' The value is sent as a plain integer, so for values below 2048 the high byte's top five
        ' bits, the exponent field, stay zero; 10 is sent as low byte 10 and high byte 0.
        Dim TotalDelay As Integer = nudDelay.Value
        Dim LowByte As Byte = TotalDelay Mod 256
        Dim HighByte As Byte = TotalDelay \ 256
        TmpError = pmbWriteWord(SMBusAddr, &HD8, LowByte, HighByte)
        If TmpError = 0 Then picWrite.Image = My.Resources.Ok Else picWrite.Image = My.Resources.Close
    End Sub
    Sub CustomizeUC() 'Subroutine to customize appearance of user control based on PMBus selection
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID"
                AppendRegularText(txtHelp, "This is a manufacturer specific command that allows a programmable delay from Vout exceeding the power good threshold to the assertion of the power good signal. " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "It has 2 data bytes in Linear Format as shown below. Manhattan supports a resolution of 1 ms, implying an exponent of 0. The maximum supported value is 10 ms. The default is 0000h, or 0 ms.")
                ' Other families keep whatever Maximum the control already has.
                nudDelay.Maximum = 10
            Case Else
        End Select
        txtHelp.ReadOnly = True
    End Sub
    Private Sub nudVout_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDelay.LostFocus
        ' The text box inside the NumericUpDown can be left empty while Value is unchanged, so an
        ' empty entry is reset to 0 on leaving the control.
        If nudDelay.Controls(1).Text = "" Then
            SetValue(nudDelay, 0)
        End If
    End Sub
End Class
