''' <summary>
''' Shows and edits one loop's output voltage scale factor, one of 1, 0.5, 0.25 or 0.125, by reading
''' and writing PMBus command &amp;H29 on the selected device and loop. The read button decodes the
''' returned word into a value and checks the matching option. The write button turns the checked
''' option into a mantissa and sends it with a fixed exponent of -3. UpdateUC sets the options from
''' an already-known mantissa byte. CustomizeUC fills the help text and hides unsupported options
''' for the selected device family. All the handlers clear the two status pictures first, so a stale
''' result never stays beside a new action.
''' </summary>
Public Class C29UC
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            ' Only the first byte is read, as the mantissa for the fixed exponent -3, so 8, 4, 2
            ' and 1 stand for 1, 0.5, 0.25 and 0.125. Any other byte leaves the options as they
            ' were.
            Select Case value(0)
                Case 8
                    rad1.Checked = True
                Case 4
                    rad0p5.Checked = True
                Case 2
                    rad0p25.Checked = True
                Case 1
                    rad0p125.Checked = True
                Case 3
                    ' do nothing for undefined values
            End Select
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    ' read output voltage scale factor
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim inByte() As Byte = {0, 0}
        Dim sngout As Single
        ' The device and loop are looked up again on each click, so a change of selection takes
        ' effect without reloading the control.
        Dim loopAddr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        inByte = UsbCommandModule.pmbReadWord(loopAddr, &H29)

        ' The high byte comes first, so the leading five characters are the Linear exponent and
        ' the remaining eleven are the mantissa.
        Dim SngBin As String = Byte2Bin(inByte(1)) & Byte2Bin(inByte(0))
        Dim ManStr As String = SngBin.Substring(5)
        Dim ExpStr As String = SngBin.Substring(0, 5)

        ' For example, a reply of E808h gives exponent -3 and mantissa 8, so the value is 8 * 2^-3
        ' = 1.
        sngout = CSng(Sbin2Sng(ManStr) * 2 ^ Sbin2Sng(ExpStr))


        ' The value is decoded before the error check, but it only reaches the options when the
        ' USB transfer reported no error.
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' This is an exact Single comparison, so a value other than these four checks no
            ' option and keeps the current one.
            Select Case sngout
                Case 1
                    rad1.Checked = True
                Case 0.5
                    rad0p5.Checked = True
                Case 0.25
                    rad0p25.Checked = True
                Case 0.125
                    rad0p125.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If


    End Sub

    ''' <summary>
    ''' Write output voltage scale factor.
    ''' </summary>
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim retVal As Integer
        Dim loopAddr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim byMantissa As Byte
        ' Select Case True takes the first checked option. If none is checked, byMantissa keeps
        ' its default of 0 and that is what gets written.
        Select Case True
            Case rad1.Checked = True
                byMantissa = 8
            Case rad0p5.Checked = True
                byMantissa = 4
            Case rad0p25.Checked = True
                byMantissa = 2
            Case rad0p125.Checked = True
                byMantissa = 1
        End Select
        ' 232 is E8h. Its top five bits encode -3, and its low three bits, the high bits of the
        ' mantissa, are zero, so a mantissa of 8 gives E808h = 1.
        Dim byExponent As Byte = 232 '  = -3, always -3 for this command

        retVal = UsbCommandModule.pmbWriteWord(loopAddr, &H29, byMantissa, byExponent)

        ' Unlike the read, success here is judged by the return value of the write call and not by
        ' UsbError.
        If retVal = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C29UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Must be called again after the selected device changes. For families not listed here, the
    ''' help is only cleared and the options keep their previous visibility.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()

        ' Customizing for saddleback
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Saddleback", "SaddlebackR1"

                ' The write button's visibility is not set for these families, so it keeps
                ' whatever state it already had.
                AppendRegularText(txtHelp, "Scale factor of 1 and 0.5 supported.")
                rad0p5.Visible = True
                rad0p25.Visible = False
                rad0p125.Visible = False


                ' Customizing for Manhattan
            Case "Manhattan"
                AppendRegularText(txtHelp, "This command has two data bytes formatted in the Linear Data format. The value is dimensionless." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The default value is 1. Only an exponent of -3 is supported. The default data, byte, therefore, is E808h." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Only 4 values are accepted as valid inputs: 1, ½, ¼ and 1/8." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The devices of the Manhattan platform offer the user the flexibility to set the output voltage with or without a resistive divider at the feedback and sense pins. The resistive divider reduces, or scales, the output voltage so that when the output voltage is correct, the value supplied to the control circuit is equal to the reference voltage. However, commands sent over the PMBus command the output voltage, not the reference voltage. Hence, if a resistive divider is used, one must make sure that the reference voltage VREF to the error amplifier is obtained by scaling down the output voltage command by the same amount." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "To allow PMBus devices to map between the commanded voltage (such as 4 V), and the voltage at the feedback pin (e.g. 4 V divided down to match a reference voltage of 0.5 V), the VOUT_SCALE_LOOP command is used." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "In general, if the output voltage, VOUT, is processed through a resistive divider which scales down it down by a factor KR, such that KR = Vref/Vout , for proper operation at the desired output voltage, therefore, VOUT_SCALE_LOOP must be set=KR." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Suppose, for example, the output voltage was 4 V and that the desired voltage at the feedback pin to the PMBus device is 0.5V. Then KR = Vref/Voutis calculated as  =1/8 and VOUT_SCALE_LOOP must be set to E808h=1/8" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Manhattan devices do not provide a separate VOUT_SCALE_MONITOR command for output voltage sensing for telemetry and output UV and OV protection. Therefore, when generating the value reported in response to the READ_VOUT command, the sensed value should be divided by the value of VOUT_SCALE_LOOP. For example, using the same resistor divider ratio as above (0.125, a voltage at the monitoring pin of 0.5 V would result in the value 4 being returned in response to a READ_VOUT command. Similarly in calculating the OV threshold for the output voltage, VOUT_SCALE_LOOP is used as the scale factor.")
                btnWrite.Visible = True
                rad0p5.Visible = True
                rad0p25.Visible = True
                rad0p125.Visible = True
        End Select

        ' Set after the help has been filled, so the user can read the text but cannot edit it.
        txtHelp.ReadOnly = True
    End Sub
End Class
