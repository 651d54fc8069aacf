''' <summary>
''' Reads, shows and writes PMBus command 0x65, the turn-off fall time, for the selected device
''' loop. The read handler and the UpdateUC setter both decode a two-byte linear word into
''' nudToffFall. The write handler encodes that control's value back into a low and a high byte,
''' according to the device family. CustomizeUC sets the control's range, step and help text per
''' family, and the write encoding relies on those steps. Every read or write first clears the
''' picRead and picWrite status images, then sets one of them to show the result.
''' </summary>
Public Class C65UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Expects at least two bytes, low byte first, and decodes them as the read button does without
    ''' touching the bus; it clears both status images because the shown value did not come from a
    ''' read or write here.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal Value As Byte())
            Dim exponent, mantissa As String
            ' The high byte goes first so the string reads as one 16-bit word: the top five bits
            ' are the exponent, the low eleven are the mantissa, and the value is mantissa times
            ' two to the exponent.
            Dim mybin As String = Byte2Bin(Value(1)) & Byte2Bin(Value(0))
            mantissa = mybin.Substring(5)
            exponent = mybin.Substring(0, 5)
            SetValue(nudToffFall, Sbin2Sng(mantissa) * 2 ^ Sbin2Sng(exponent))
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim inData(1) As Byte
        Dim PMBusAddress As Byte

        ' Doubling shifts the 7-bit address left by one bit, the form passed to the bus routines.
        PMBusAddress = 2 * Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress

        picRead.Image = Nothing
        picWrite.Image = Nothing

        inData = pmbReadWord(PMBusAddress, &H65)
        ' UsbError is zero when the read succeeded; on failure the control keeps its previous
        ' value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim exponent, mantissa As String
            ' Same decoding as UpdateUC. For example, bytes 0x7F and 0xF0 give exponent bits 11110
            ' and mantissa 127.
            Dim mybin As String = Byte2Bin(inData(1)) & Byte2Bin(inData(0))
            mantissa = mybin.Substring(5)
            exponent = mybin.Substring(0, 5)
            SetValue(nudToffFall, Sbin2Sng(mantissa) * 2 ^ Sbin2Sng(exponent))

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim lsb, msb As Byte
        Dim writeResult As Integer
        Dim PMBusAddress As Byte

        PMBusAddress = 2 * Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim regValue As Integer

        ' For a family not listed here, lsb and msb stay zero, so a zero word is sent.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' With exponent 0, whole milliseconds go straight into the mantissa; for example,
                ' 100 gives lsb 100 and msb 0.
                regValue = nudToffFall.Value
                lsb = regValue Mod 256
                msb = Bin2Byte("00000000") + CByte(regValue \ 256)

            Case "EvsanorR1", "SaddlebackR1", "SugarloafR1", "Rangeley", "Evsanor", "Saddleback", "SugarloafR0"
                ' The mantissa counts quarter milliseconds: 31.75 gives 127, so lsb is 127 and msb
                ' is 0xF0, whose top five bits 11110 carry the exponent. The 0.25 step keeps the
                ' division whole, and with a maximum of 127, regValue \ 256 stays zero.
                regValue = nudToffFall.Value / 0.25
                lsb = regValue Mod 256
                msb = Bin2Byte("11110000") + CByte(regValue \ 256)

        End Select

        writeResult = pmbWriteWord(PMBusAddress, &H65, lsb, msb)
        If writeResult = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' Should run when the selected device changes; families not listed keep the control's earlier
    ''' settings and get an empty help box.
    ''' </summary>
    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family

            Case "Manhattan"

                nudToffFall.Maximum = 127
                nudToffFall.Increment = 1
                nudToffFall.DecimalPlaces = 0

                AppendRegularText(txtHelp, "The TOFF_FALL sets the time, in milliseconds, in which the reference " & _
                                           "voltage ramps down to zero (If a soft off is allowed by the " & _
                                           "configuration of the ON_OFF_CONFIG command). This time starts " & _
                                           "from the end of the turn-off delay time." & vbCrLf)

                AppendRegularText(txtHelp, " It has 2 data bytes in Linear Format as shown below. " & _
                                           "Manhattan supports a resolution of 1 ms, implying an exponent " & _
                                           "of 0. The maximum supported value is 127 ms." & vbCrLf)

                AppendRegularText(txtHelp, "Any attempt to set an exponent other than 0 or to set the " & _
                                           "delay more than 127 ms or to a negative value will be " & _
                                           "rejected and result in an invalid data CML fault.")

            Case "EvsanorR1", "SaddlebackR1", "SugarloafR1", "Rangeley", "Evsanor", "Saddleback", "SugarloafR0"

                nudToffFall.Maximum = 31.75
                nudToffFall.Increment = 0.25
                nudToffFall.DecimalPlaces = 2

                AppendRegularText(txtHelp, "The TOFF_FALL sets the fall time, in milliseconds, for the " & _
                                           "reference voltage to reach zero when a stop command is " & _
                                           "issued with the ON_OFF_CONFIG programmed for soft off. " & _
                                           "This time starts from the end of the turn-off delay time. " & _
                                           "It has 2 data bytes in 11 Bit Linear Format with only an " & _
                                           "exponent of -2 supported. The range is 0 to 31.75 mS, " & _
                                           "and the resolution is 0.25mS." & vbCrLf & vbCrLf)

                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -2 or to set the " & _
                                           "rise time to more than 31.75 mS or to a negative value " & _
                                           "will be rejected and result in an invalid data CML fault.")

        End Select

        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudToffFall.LostFocus
        ' Controls(1) is the edit box inside the spin control; if the user leaves it blank, the
        ' value is reset to 0 so the text and the value agree.
        If nudToffFall.Controls(1).Text = "" Then
            SetValue(nudToffFall, 0)
        End If
    End Sub
End Class
