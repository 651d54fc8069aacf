''' <summary>
''' A user control that reads, shows and writes the two-byte word of PMBus command 0x55 for the
''' selected device and loop, shown in nudVinOVFaultLimit. UpdateUC and the Read button decode the
''' word the same way: the first five bits of the 16-bit string are the exponent, the remaining
''' eleven are the mantissa, and the shown value is mantissa times 2 to the exponent. The Write
''' button encodes the box value back into a word. CustomizeUC sets the range, step and help text
''' for the device family, and the exponent field is shared by decode and encode.
''' </summary>
Public Class C55UC
    ''' <summary>
    ''' Set by every decode, by CustomizeUC and by btnWrite_Click for the listed families; for any
    ''' other family a write reuses whatever exponent was last stored.
    ''' </summary>
    Private exponent As Single

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim mantissaBin As String
            Dim imaginari As String
            ' The high byte goes first so the exponent bits lead the string. For example, word
            ' F03C gives exponent -2 and mantissa 60, so the box shows 60 × 0.25 = 15, matching
            ' the help text.
            imaginari = Byte2Bin((value)(1)) & Byte2Bin(value(0))
            mantissaBin = imaginari.Substring(5)
            exponent = Sbin2Sng(imaginari.Substring(0, 5))

            SetValue(nudVinOVFaultLimit, Sbin2Sng(mantissaBin) * 2 ^ exponent)

            ' Clears the read and write status images so old results do not appear next to a value
            ' that was pushed in from outside.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim pmbAddress As Byte
        Dim rData(1) As Byte
        Dim imaginari As String
        Dim mantissaBin As String


        ' The stored PMBus address is doubled to form the address byte passed to pmbReadWord.
        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing
        rData = pmbReadWord(pmbAddress, &H55)


        ' Only a read with UsbError 0 is decoded; on failure the read image stays blank and the
        ' box keeps its old value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Resources.Ok

            imaginari = Byte2Bin(rData(1)) & Byte2Bin(rData(0))
            mantissaBin = imaginari.Substring(5)
            exponent = Sbin2Sng(imaginari.Substring(0, 5))

            SetValue(nudVinOVFaultLimit, Sbin2Sng(mantissaBin) * 2 ^ exponent)

        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Reply As Integer
        Dim pmbAddress, Value1, Value2 As Byte
        Dim mantissa, value As Single

        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        value = nudVinOVFaultLimit.Value


        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Manhattan rounds the value up to one of four supported limits with exponent -2, so 16
        ' becomes 20 and anything above 20 becomes 24.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                exponent = -2
                If (value <= 6.25) Then
                    value = 6.25
                ElseIf (value <= 15) Then
                    value = 15
                ElseIf (value <= 20) Then
                    value = 20
                Else : value = 24

                End If
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                exponent = -4
        End Select

        ' For example, Evsanor at 12.5 gives mantissa 12.5 / 0.0625 = 200 and word E0C8, and
        ' Manhattan at 15 gives mantissa 60 and word F03C. 256 + exponent × 8 places the negative
        ' exponent in the top five bits of the high byte, and mantissa \ 256 adds the mantissa's
        ' upper bits below it.
        mantissa = Math.Round(value / (2 ^ exponent))
        Value1 = mantissa Mod 256
        Value2 = CByte(256 + exponent * 8) + CByte(mantissa \ 256)
        Reply = pmbWriteWord(pmbAddress, &H55, Value1, Value2)


        ' A reply of 0 counts as success; any other value shows the Close image.
        If Reply = 0 Then
            picWrite.Image = My.Resources.Resources.Ok
        Else : picWrite.Image = My.Resources.Resources.Close
        End If
    End Sub

    Private Sub C55UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Call this after a device is selected. The listed families get a maximum of 64 − 0.0625 =
    ''' 63.9375 and a step of 0.0625. Manhattan gets a maximum of 24 with step 1, while the write
    ''' still snaps the value to its four supported limits.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                nudVinOVFaultLimit.Maximum = 24
                nudVinOVFaultLimit.DecimalPlaces = 2
                nudVinOVFaultLimit.Increment = 1

                AppendRegularText(txtHelp, "The VIN_OV_FAULT_LIMIT command sets the value of the input voltage PVin, in volts, that causes an input overvoltage fault.. This command has two data bytes    formatted in the Linear Data format. Manhattan supports a resolution of 0.25V for this command, implying that the data word must have an exponent of -2.")
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -2 or to set a negative threshold will be rejected and result in an invalid data CML fault as follows:" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, " Only 4 distinct values are supported as shown below, " & vbNewLine)
                AppendRegularText(txtHelp, "   F019 : 6.25V" & vbNewLine)
                AppendRegularText(txtHelp, "   F03C : 15V" & vbNewLine)
                AppendRegularText(txtHelp, "   F050 : 20V " & vbNewLine)
                AppendRegularText(txtHelp, "   F060 : 24V" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Any intermediate commands (still with 0.25V resolution or -2 exponent) are rounded up to nearest higher supported value. Thresholds higher than 24V are saturated at 24V.")


            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                exponent = -4
                nudVinOVFaultLimit.Maximum = 64 - (2 ^ exponent)
                nudVinOVFaultLimit.Increment = 2 ^ exponent
                AppendRegularText(txtHelp, "The VIN_OV_FAULT_LIMIT command sets the threshold for the input overvoltage fault. The two data bytes are formatted in the 11 Bit Linear Data format with only an exponent of -4 supported. The range is 0 to 63.9375V and the resolution is 0.0625V per bit.")

        End Select

        ' The help text is filled first and then locked from editing.
        txtHelp.ReadOnly = True
    End Sub

    ''' <summary>
    ''' If the text of the box's child control at index 1 is empty when focus leaves, the value is
    ''' reset to 0 through SetValue.
    ''' </summary>
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVinOVFaultLimit.LostFocus
        If nudVinOVFaultLimit.Controls(1).Text = "" Then
            SetValue(nudVinOVFaultLimit, 0)
        End If
    End Sub
End Class
