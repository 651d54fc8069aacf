' Provides a panel for the PMBus VOUT_COMMAND (0x21) value of the selected device loop, showing it
' in volts and reading or writing it over the bus. The value is an unsigned 16-bit mantissa scaled
' by 2 raised to an exponent. UpdateUC takes that exponent from the cached VOUT_MODE byte, or
' fixes it at -8 for Manhattan, and keeps it in a shared field. The Read and Write buttons reuse
' that field, so UpdateUC should run before them; until it does, the exponent is 0. CustomizeUC
' fills the help text per device family, and the two public conversion functions read VOUT_MODE
' afresh instead of using the field.
Imports System.Math

Public Class C21UC
    ''' <summary>
    ''' Exponent last set by UpdateUC and shared with the Read and Write handlers; families that
    ''' UpdateUC does not handle leave it unchanged.
    ''' </summary>
    Dim exponent As Single

    ''------------------------------------------------------------------------------------------------------------------------------------
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim VoutMode As String
            Dim VoutIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
            Dim Data As Integer = 0
            Dim i As Integer

            ' Assembles the bytes little-endian, first byte lowest: {0x80, 0x01} gives 128 + 1*256
            ' = 384.
            For i = 0 To value.Length - 1
                Data = CInt(Data + value(i) * (256 ^ i))
            Next

            Dim vout As Single = 0

            Select Case GlobalVariables.Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    VoutMode = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(VoutIndex, 1))
                    ' Drops the first three mode bits, leaving the five-bit two's-complement
                    ' exponent that PMBus keeps in VOUT_MODE bits 4:0; a mode byte of 0x17 leaves
                    ' 10111, which is -9.
                    VoutMode = VoutMode.Substring(3)
                    exponent = Sbin2Sng(VoutMode)
                    ' With exponent -8, Data 384 gives 384/256 = 1.5 V.
                    vout = CSng(Data * 2 ^ (exponent))
                Case "Manhattan"
                    exponent = -8
                    vout = CSng(Data * 2 ^ (exponent))

            End Select

            ' Only the displayed value is capped at 5 V; unlisted families leave vout at 0 and
            ' show 0.
            If vout > 5 Then
                SetValue(nudVoutCommand, 5)
            Else
                SetValue(nudVoutCommand, vout)
            End If

            ' Clears the status icons so a refresh does not show an earlier read or write result.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    ''------------------------------------------------------------------------------------------------------------------------------------
    ''Reads VOUT_COMMAND command.
    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        ' The stored 7-bit address is doubled to give the 8-bit address form passed to the bus
        ' calls.
        Dim PMBusAddressIn8bitsFormat As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        data = pmbReadWord(PMBusAddressIn8bitsFormat, &H21)

        ' Success is judged from the global UsbError left by the read, not from the returned
        ' bytes.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' The low byte comes first, so data(1) is the high byte.
            Dim Vout As Single = data(1) * 256 + data(0)
            ' Unlike UpdateUC, this path does not cap the shown value at 5 V.
            SetValue(nudVoutCommand, Vout * 2 ^ (exponent))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub
    ''------------------------------------------------------------------------------------------------------------------------------------
    ''Writes VOUT_COMMAND command.

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWrite.Click
        Dim Err As Integer
        Dim PMBusAddressIn8bitsFormat As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        'Before write the value we need to covert this value using the last read exponent
        Dim Vout As Single
        ' Math.Round rounds halves to even; with exponent -8, 1.2 V becomes 307.2 and rounds to
        ' 307.
        Vout = CSng(Round(CDbl(nudVoutCommand.Value) / (2 ^ (exponent))))
        ' 307 is split into low byte 307 Mod 256 = 51 and high byte 307 \ 256 = 1.
        Err = pmbWriteWord(PMBusAddressIn8bitsFormat, &H21, CByte(Vout Mod 256), Vout \ 256)

        ' Write status comes from the returned code rather than from UsbError.
        If Err = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C21UC_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AppendRegularText(txtHelp, "")
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        ' Only the listed families get help text; Manhattan and other families leave the box
        ' empty.
        Select Case GlobalVariables.Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                AppendRegularText(txtHelp, "This is a command that is used to set the output voltage when the Operation command is set to ON without margining. It has 2 data bytes in 16-bit linear format, the exponent determined by VOUT_MODE. Only supports VOUT_MODE with an exponent of -8, -9, or -12. The resolution with -8 is 3.906mV per LSB. With a -9 exponent the resolution is 1.953mV per LSB. With a -12 exponent the resolution is 0.244mV per LSB." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "During startup and shutdown the output voltage ramps up and ramps down to and from the voltage defined by VOUT_COMMAND in a time defined by TON_RISE and TOFF_FALL respectively. However, if this command is issued when the output is up and in steady state, the time to transition to the new commanded voltage is dictated by VOUT_TRANSITION_RATE." & vbCrLf & vbCrLf)
            Case "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "This is a command that is used to set the output voltage when the Operation command is set to ON without margining. It has 2 data bytes in 16-bit linear format, the exponent determined by VOUT_MODE. Supports VOUT_MODE with an exponent of -8, -9, -10, -11, or -12. The resolution with -8 is 3.906mV per LSB. With a -9 exponent the resolution is 1.953mV per LSB. With a -10 exponent the resolution is 0.976mV per LSB. With a -11 exponent the resolution is 0.488mV per LSB. With a -12 exponent the resolution is 0.244mV per LSB." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "During startup and shutdown the output voltage ramps up and ramps down to and from the voltage defined by VOUT_COMMAND in a time defined by TON_RISE and TOFF_FALL respectively. However, if this command is issued when the output is up and in steady state, the time to transition to the new commanded voltage is dictated by VOUT_TRANSITION_RATE." & vbCrLf & vbCrLf)
            Case Else
                Exit Select
        End Select

        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles nudVoutCommand.LostFocus
        ' If the typed text is cleared, the child control at index 1 has empty text, and the value
        ' is reset to 0 so the box is not left blank.
        If nudVoutCommand.Controls.Item(1).Text = "" Then SetValue(nudVoutCommand, 0)
    End Sub

    ''' <summary>
    ''' Converts a low/high byte pair to volts using the exponent read afresh from the cached
    ''' VOUT_MODE, without touching the shared exponent field; Rangeley, Manhattan and other
    ''' unlisted families return 0.
    ''' </summary>
    Public Function LinearDataFormat2Value(ByVal DataByteLow As Byte, ByVal DataByteHigh As Byte, ByVal DeviceFamily As String) As Single
        Dim Vout As Single = 0
        Dim Data As Integer = CInt(DataByteHigh * 256 + DataByteLow)
        Dim VoutMode As String
        Dim VoutIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
        Dim VoutExp As Integer = 0

        Select Case DeviceFamily
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"

                VoutMode = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(VoutIndex, 1))
                VoutMode = VoutMode.Substring(3)
                ' CInt keeps the whole-number exponent; with -9, Data 768 gives 768/512 = 1.5 V.
                VoutExp = CInt(Sbin2Sng(VoutMode))
                Vout = CSng(Data * 2 ^ VoutExp)
                ' Values over 5 V set the display to 5 as a side effect, but the unclamped value
                ' is still returned.
                If Vout > 5 Then
                    SetValue(nudVoutCommand, 5)
                End If
            Case Else
                Exit Select
        End Select

        LinearDataFormat2Value = Vout

    End Function

    ''' <summary>
    ''' Reverse of LinearDataFormat2Value for the same families; for any other family Data stays 0,
    ''' so both bytes come out as 0.
    ''' </summary>
    Public Function Value2LinearDataFormat(ByVal Voltage As Single, ByVal DeviceFamily As String) As Byte()
        Dim value(1) As Byte
        Dim Data As Integer
        Dim Exponent As Integer = 0
        Dim VoutMode As String
        Dim VoutIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
        Dim numLit As String

        Select Case DeviceFamily
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                VoutMode = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(VoutIndex, 1))
                VoutMode = VoutMode.Substring(3)
                Exponent = CInt(Sbin2Sng(VoutMode))
                ' CInt rounds to the nearest integer, halves to even; 1.5 V at exponent -8 gives
                ' 384.
                Data = CInt(Voltage / (2 ^ Exponent))
            Case Else
                Exit Select
        End Select

        numLit = Bin2Hex(Int2Bin(Data, 16))

        ' The substrings treat the hex text as four digits with the high byte first; 384 as 0180
        ' puts 0x80 in value(0) and 0x01 in value(1).
        value(0) = Convert.ToByte(numLit.Substring(2, 2), 16)
        value(1) = Convert.ToByte(numLit.Substring(0, 2), 16)

        Value2LinearDataFormat = value

    End Function


End Class
