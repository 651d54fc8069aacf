''' <summary>
''' User control that reads, shows and writes a device's switching frequency in kHz through PMBus
''' command &amp;H33 (FREQUENCY_SWITCH). The frequency travels as a two-byte word: the top five bits
''' are an exponent, the low eleven bits are a mantissa, and the value is mantissa × 2^exponent.
''' CustomizeUC must run first, because it sets the allowed range FswMin..FswMax and the help text
''' from the selected device family; until then both limits are 0. UpdateUC and btnRead_Click decode
''' a word into FswKHz and the nudVout box, and btnWrite_Click encodes the box value and sends it.
''' The ValueChanged handlers keep the warning label and the exponent radio buttons in step with the
''' box.
''' </summary>
Public Class C33UC

    '  PRIVATE VARIABLES
    '===================
    Private FswKHz As Integer
    Private FswMax As Integer
    Private FswMin As Integer
    ''' <summary>
    ''' Frequencies in kHz that btnWrite_Click refuses to send to Manhattan-family devices; they are
    ''' matched against the value decoded from the encoded bytes, not the raw box value.
    ''' </summary>
    Private ManhattanDisallowedFrequencies() As Integer = {400, 500, 600, 800, 1000}

    '  PUBLIC PROPERTIES
    '===================
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)

            Dim str, strManExp, strManMant As String

            'Merging the two bytes
            str = Byte2Bin(value(1)) & Byte2Bin(value(0))

            ' value(1) is the high byte and value(0) the low byte, so str holds the 16 bits most
            ' significant first; the last 11 characters are the mantissa and the first 5 the
            ' exponent.
            strManMant = str.Substring(5)
            strManExp = str.Substring(0, 5)

            ' Worked example: bytes {&H20, &H03} give 0000001100100000, exponent 0 and mantissa
            ' 800, so 800 kHz; bytes {&H96, &H08} give exponent 1 and mantissa 150, so 300 kHz.
            FswKHz = Bin2Int(strManMant, False) * (2 ^ Bin2Int(strManExp, False))

            SetValue(nudVout, FswKHz)

            ' Checks against the limits set by CustomizeUC; the text set here is replaced by the
            ' family-specific message further down.
            If FswKHz < FswMin Or FswKHz > FswMax Then
                lblWarning.Visible = True
                lblWarning.Text = "The range of switching frequency" & Chr(13) & Chr(10) & " is from " & FswMin & "KHz to " & FswMax & " KHz."
            Else
                lblWarning.Visible = False
            End If

            picRead.Image = Nothing
            picWrite.Image = Nothing

            'Set Exponent
            Select Case Bin2Int(strManExp, False)
                ' Only exponents 0 and 1 select a radio button; any other exponent leaves both
                ' buttons as they were.
                Case 0
                    radExp0.Checked = True
                Case 1
                    radExp1.Checked = True
            End Select

            ' Above 1023 kHz btnWrite_Click always encodes with exponent 1, so the exponent 0
            ' option is switched off; nothing in this block enables it again.
            If FswKHz > 1023 Then
                radExp0.Enabled = False
            End If

            If FswKHz < FswMin Or FswKHz > FswMax Then
                lblWarning.Visible = True

                ' This message uses fixed per-family ranges rather than FswMin/FswMax; every
                ' family other than Manhattan gets the 200 kHz to 2 MHz text.
                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Manhattan" Then
                    lblWarning.Text = "The range of switching frequency" & Chr(13) & Chr(10) & " is from 166KHz to 1500 KHz."
                Else
                    lblWarning.Text = "The range of switching frequency" & Chr(13) & Chr(10) & " is from 200KHz to 2MHz."
                End If
            Else
                lblWarning.Visible = False
            End If

        End Set
    End Property

    '  PUBLIC FUNCTIONS
    '===================
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    '  PRIVATE SUBROUTINES
    '===================
    Private Sub btnRead_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnRead.Click

        Dim PmbData(1) As Byte
        Dim str, strManMant, strManExp As String
        Dim Address As Byte

        ' The stored PMBus address is doubled, which shifts it left one bit, before it is passed
        ' to the read and write routines.
        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the switching frequency
        PmbData = pmbReadWord(Address, &H33)

        ' A UsbError of 0 marks a successful read; otherwise only the failure icon is shown and
        ' the box and buttons keep their values.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            'Reading the Mantissa (11 bits)/ Exponent (5 bits)
            str = Byte2Bin(PmbData(1)) & Byte2Bin(PmbData(0))


            ' Same decoding as UpdateUC: PmbData(1) is the high byte, the first 5 bits are the
            ' exponent and the rest the mantissa.
            strManMant = str.Substring(5)
            strManExp = str.Substring(0, 5)

            'EXP field is 5 bits and mantissa is 11 bits --> format DECIMAL
            FswKHz = Bin2Int(strManMant, False) * (2 ^ Bin2Int(strManExp, False))

            SetValue(nudVout, FswKHz)
            'Set Exponent
            Select Case Bin2Int(strManExp, False)
                Case 0
                    radExp0.Checked = True
                Case 1
                    radExp1.Checked = True
            End Select

            If FswKHz > 1023 Then
                radExp0.Enabled = False
            End If

            If nudVout.Value < FswMin Or nudVout.Value > FswMax Then
                lblWarning.Visible = True
                lblWarning.Text = "The range of switching frequency" & Chr(13) & Chr(10) & " is from " & FswMin & "KHz to " & FswMax & " KHz."
            Else
                lblWarning.Visible = False
            End If

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim Address As Byte
        Dim ManMant, ManExp As Byte
        Dim FswKHzSetted As Single
        Dim ret As Integer

        Address = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2


        ' ManExp is the high byte, with the exponent in its top five bits (8 means exponent 1)
        ' plus the mantissa's top three bits; ManMant is the low eight mantissa bits. Example:
        ' 1500 gives mantissa 750, ManExp = 8 + 2 = &H0A and ManMant = 238 (&HEE). An odd value
        ' loses its lowest bit, so 1501 is also sent as 1500.
        If nudVout.Value > 1023 Then
            ManExp = 8 + nudVout.Value \ 512
            ManMant = nudVout.Value \ 2 Mod 256
        Else
            ' With exponent 0 the mantissa is the value itself: 800 gives ManExp = 3 and ManMant =
            ' 32, the word &H0320.
            If radExp0.Checked = True Then
                ManExp = nudVout.Value \ 256
                ManMant = nudVout.Value Mod 256
            ElseIf radExp1.Checked = True Then
                ManExp = 8 + nudVout.Value \ 512
                ManMant = nudVout.Value \ 2 Mod 256
            End If
        End If


        Dim bLiteDataFormat() As Byte = {ManMant, ManExp}

        ' Decodes the bytes just built, so FswKHzSetted is the frequency actually sent, after any
        ' halving under exponent 1.
        FswKHzSetted = LinearDataFormat2Value(bLiteDataFormat)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Out-of-range values are refused before anything is written; the warning text for this
        ' case comes from the ValueChanged handler.
        If nudVout.Value < FswMin Or nudVout.Value > FswMax Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If

        ' The disallowed list is matched on the decoded value. For example, with exponent 1
        ' selected, entering 801 encodes mantissa 400, decodes to 800 and is refused.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Manhattan" And ManhattanDisallowedFrequencies.Contains(CInt(FswKHzSetted)) Then
            lblWarning.Visible = True
            lblWarning.Text = "Disallowed frequency. " & Chr(13) & Chr(10) & "Please enter another value."
            picWrite.Image = My.Resources.Close
        Else

            lblWarning.Visible = False

            ' Write to Device
            ret = pmbWriteWord(Address, &H33, ManMant, ManExp)

            ' pmbWriteWord takes the low byte, then the high byte; a return of 0 is treated as
            ' success.
            If ret = 0 Then
                picWrite.Image = My.Resources.Ok
            Else
                picWrite.Image = My.Resources.Close
            End If
        End If
    End Sub

    Private Sub C33MUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' nudVout_ValueChanged is subscribed here rather than with Handles. Each call to
        ' AddHandlers adds one more subscription, and the handler then runs once per subscription.
        AddHandlers()
    End Sub

    Public Sub AddHandlers()
        AddHandler nudVout.ValueChanged, AddressOf nudVout_ValueChanged
    End Sub

    ''' <summary>
    ''' Runs alongside nudVout_ValueChanged_1 on each change and keeps the range warning current
    ''' while the user edits.
    ''' </summary>
    Private Sub nudVout_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If nudVout.Value > FswMax Or nudVout.Value < FswMin Then
            lblWarning.Visible = True
            lblWarning.Text = "The range of switching frequency" & Chr(13) & Chr(10) & " is from " & FswMin & "KHz to " & FswMax & " KHz."
        Else
            lblWarning.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Sets FswMin/FswMax and the help text for the selected family. A family not listed keeps the
    ''' previous limits (0 and 0 before the first call) and is left with an empty help box.
    ''' </summary>
    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Manhattan limits in kHz, matching the range given in the help text below.
                FswMax = 1500
                FswMin = 166

                AppendRegularText(txtHelp, "The FREQUENCY_SWITCH command sets the switching frequency (in kHz). " & _
                                        "This command has two data bytes formatted in the 11 Bit Linear Data format " & _
                                        "with only exponents of 0 or 1 supported." & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "Any intermediate frequency commands not covered by the table are truncated down to " & _
                                        "the closest lower value. However, any attempts to set the frequency lower than 166.089 kHz " & _
                                        "will result in a switching frequency of 166.089 kHz. Any attempts to set the frequency higher than 1500 kHz will " & _
                                        "result in a switching frequency of 1500 kHz." & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "For example, a command of 00C2 will result in a switching frequency of 179.775 kHz, a command " & _
                                        "of 0321 will result in a switching frequency of 0320=800 kHz." & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, " Negative frequencies are not allowed. Any attempt to set an exponent " & _
                                        "that is not 0 or 1, or to set a negative frequency will result in an invalid data " & _
                                        "CML fault." & Chr(13) & Chr(10))
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Limits in kHz for the listed families, 200 kHz to 2 MHz as stated in their help
                ' text.
                FswMax = 2000
                FswMin = 200

                AppendRegularText(txtHelp, "The FREQUENCY_SWITCH command sets the switching frequency (in KHz). " & _
                                         "This command has two data bytes formatted in the 11 Bit Linear Data format " & _
                                         "with only exponents of 0 or 1 supported." & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "While the command will accept any positive value with an exponent of " & _
                                         "0 or 1, the frequency range is only from 200KHz to 2MHz. If FREQUENCY_SWITCH is set lower " & _
                                         "than 200KHz, the effective switching frequency will be 200KHz; likewise, if FREQUENCY_SWITCH " & _
                                         "is set higher than 2MHz, the effective switching frequency will be 2MHz." & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "Negative frequency settings are not allowed. Any attempt to set an " & _
                                        "exponent that is not 0 or 1, or to set a negative frequency will result in " & _
                                        "an Invalid Data CML fault as follows:" & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "•" & Chr(9) & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "•" & Chr(9) & "Flush or ignore the received command code and any received data,  " & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "•" & Chr(9) & "Set the CML bit in the STATUS_BYTE,  " & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "•" & Chr(9) & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & Chr(13) & Chr(10) & Chr(13) & Chr(10))

                AppendRegularText(txtHelp, "•" & Chr(9) & "Notify the host by pulling down SALERT " & Chr(13) & Chr(10) & Chr(13) & Chr(10))

        End Select

        txtHelp.ReadOnly = True
    End Sub


    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVout.LostFocus
        ' Controls(1) is the NumericUpDown's inner edit box. If the user cleared it, the box is
        ' set to 0, which lies below the lower limit of every listed family.
        If nudVout.Controls(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub

    Private Sub nudVout_ValueChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVout.ValueChanged


        ' Follows the encoding rule in btnWrite_Click: above 1023 only exponent 1 is allowed and
        ' is selected. At or below 1023, exponent 0 is enabled again but the current choice is
        ' kept.
        If nudVout.Value > 1023 Then
            radExp0.Enabled = False
            radExp1.Checked = True
        Else
            radExp0.Enabled = True
        End If
    End Sub
End Class
