''' <summary>
''' Reads and writes a signed gain value held in the 16-bit word of PMBus command &amp;H38 for the
''' selected device and loop. The word holds a 5-bit exponent in its top bits and an 11-bit mantissa
''' below it, and the value is the mantissa times two to the exponent. btnRead and the UpdateUC
''' setter decode the word into nudVout, adding 1 for Saddleback families and scaling by 100 for the
''' others. btnWrite encodes nudVout back with a fixed exponent of -7. CustomizeUC sets nudVout's
''' step and range so each value maps to one mantissa.
''' </summary>
Public Class C38UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())

            Dim ExpoStr, MantStr As String
            Dim expo, manti As Single

            Select Case Device(SelectedDeviceIndex).Family

                Case "Saddleback", "SaddlebackR1"

                    ' The high byte comes first, so the string reads most significant bit first:
                    ' the first five characters are the exponent and the last eleven are the
                    ' mantissa.
                    ExpoStr = Byte2Bin(value(1)) & Byte2Bin(value(0))
                    MantStr = ExpoStr.Substring(5)
                    ExpoStr = ExpoStr.Substring(0, 5)
                    ' expo receives the 11-bit mantissa and manti the 5-bit exponent, so the
                    ' product below is mantissa times two to the exponent.
                    expo = Sbin2Sng(MantStr)
                    manti = Sbin2Sng(ExpoStr)

                    ' Saddleback stores the gain minus 1; for example, mantissa 31 with exponent
                    ' -7 gives 31/128 + 1 = 1.2421875.
                    SetValue(nudVout, (expo * 2 ^ manti) + 1)

                Case Else

                    ExpoStr = Byte2Bin(value(1)) & Byte2Bin(value(0))
                    MantStr = ExpoStr.Substring(5)
                    ExpoStr = ExpoStr.Substring(0, 5)
                    expo = Sbin2Sng(MantStr)
                    manti = Sbin2Sng(ExpoStr)

                    ' Other families show the fraction as a percent: mantissa -32 with exponent -7
                    ' gives -0.25 * 100 = -25.
                    SetValue(nudVout, (expo * 2 ^ manti) * 100)

            End Select

            ' Both status icons are cleared so an earlier read or write result is not left showing
            ' beside the new value.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click


        Dim Val(1) As Byte
        ' The address is doubled, which shifts it left one bit into the byte sent on the bus;
        ' CByte raises an overflow error if the result exceeds 255.
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        '==================================================================
        'Local Variables
        Val = pmbReadWord(address, &H38)
        Dim ExpoStr, MantStr As String
        Dim expo, manti As Single

        If UsbError = 0 Then
        Select Case Device(SelectedDeviceIndex).Family

            Case "Saddleback", "SaddlebackR1"

                ExpoStr = Byte2Bin(Val(1)) & Byte2Bin(Val(0))
                MantStr = ExpoStr.Substring(5)
                ExpoStr = ExpoStr.Substring(0, 5)
                expo = Sbin2Sng(MantStr)
                manti = Sbin2Sng(ExpoStr)

                SetValue(nudVout, (expo * 2 ^ manti) + 1)

            Case Else

                ExpoStr = Byte2Bin(Val(1)) & Byte2Bin(Val(0))
                MantStr = ExpoStr.Substring(5)
                ExpoStr = ExpoStr.Substring(0, 5)
                expo = Sbin2Sng(MantStr)
                manti = Sbin2Sng(ExpoStr)

                SetValue(nudVout, (expo * 2 ^ manti) * 100)

        End Select
        End If


        ' The value is decoded only when the read succeeded, so a failed read keeps the shown
        ' setting.
        If UsbError = 0 Then    'USB successful
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub


    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        Dim err As Integer
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        '=============================================================
        'Local Variables

        'Outgoing from EVkit
        Dim decval As Single            ' decode value from EVkit
        ' Every write uses exponent -7, so one mantissa step is 1/128 = 0.0078125, or 0.78125 when
        ' shown as a percent, matching the increments set in CustomizeUC.
        Dim padval As Single = -7       'pad value for calculating

        Dim savebytehigh, savebytelow As Byte             ' Break value into 2 bytes

        Select Case Device(SelectedDeviceIndex).Family

            Case "Saddleback", "SaddlebackR1"

                ' The +1 offset is removed before scaling; for example, 1.2421875 gives 0.2421875
                ' * 128 = 31, which then passes through the 11-bit Int2Bin/Bin2Int helpers.
                decval = Bin2Int(Int2Bin((nudVout.Value - 1) / 2 ^ padval, 11), True)

            Case Else

                ' Dividing by 2^-7 multiplies by 128; for example, -25 % gives -0.25 * 128 = -32.
                decval = CSng(Math.Round((nudVout.Value / 100) / 2 ^ padval))

        End Select


        ' Negative mantissas become 11-bit two's complement, so -32 becomes 2016.
        If decval < 0 Then
            decval = 2048 + decval
        End If

        ' 2016 splits into a low byte of 224 and a high part of 7.
        savebytelow = decval Mod 256
        ' 11001000 is 200, and its top five bits, 11001, are the exponent -7 in two's complement.
        ' Because decval is below 2048, decval \ 256 is at most 7 and fits in the low three bits;
        ' in the example the high byte is 207.
        savebytehigh = Bin2Byte("11001000") + CByte(decval \ 256)

        err = pmbWriteWord(address, &H38, savebytelow, savebytehigh)

        If err = 0 Then 'no errors
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVout.LostFocus

        ' If the up-down control's text part is left empty, its value is reset to 0 when focus
        ' leaves.
        If nudVout.Controls(1).Text = "" Then
            SetValue(nudVout, 0)
        End If

    End Sub

    ''' <summary>
    ''' Families not listed here keep whatever step, range and unit label were set before.
    ''' </summary>
    Public Sub CustomizeUC()

        txtHelp.Clear()

        Dim Family As String = Device(SelectedDeviceIndex).Family

        Select Case Family

            Case "Saddleback", "SaddlebackR1"

                AppendRegularText(txtHelp, "The IOUT_CAL_GAIN command sets the ratio of the sensed current to the voltage presented to the current sense pins. Increment = 0.78125." & vbNewLine & vbNewLine)

                nudVout.Increment = 0.0078125
                nudVout.DecimalPlaces = 4
                lblUnit.Visible = False
                ' The range 0.75 to 1.2421875 is 1 plus mantissas -32 to 31 at exponent -7.
                nudVout.Maximum = 1.2421875
                nudVout.Minimum = 0.75

            Case "SugarloafR0", "SugarloafR1"

                AppendRegularText(txtHelp, "The IOUT_CAL_GAIN command sets the ratio of the sensed current to the voltage presented to the current sense pins. Its value is in %. The range is -25 % to 24.21875 %. The resolution is 0.78125 %" & vbNewLine & vbNewLine)

                nudVout.Increment = 0.78125
                nudVout.DecimalPlaces = 4
                lblUnit.Visible = True
                ' 31 and -32 steps give 24.21875 and -25, the same mantissa range of -32 to 31.
                nudVout.Maximum = 31 * nudVout.Increment
                nudVout.Minimum = -32 * nudVout.Increment

            Case "Evsanor", "EvsanorR1", "Rangeley"

                AppendRegularText(txtHelp, "The IOUT_CAL_GAIN command sets the ratio of the sensed current to the voltage presented to the current sense pins. Its value is in %. The range is -25 % to 24.21875 %. The resolution is 0.78125 %" & vbNewLine & vbNewLine)

                nudVout.Increment = 0.78125
                nudVout.DecimalPlaces = 3
                lblUnit.Visible = True
                nudVout.Maximum = 31 * nudVout.Increment
                nudVout.Minimum = -32 * nudVout.Increment

        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
