''' <summary>
''' Shows and edits one PMBus setting, the input over-current warning limit, as a number on a
''' numeric up-down control. The value travels as a 16-bit word whose top five bits are an exponent
''' and low eleven bits a mantissa, so value = mantissa × 2^exponent. Values arrive either from
''' outside through UpdateUC or by the Read button, and leave by the Write button. Both buttons use
''' the selected device and loop in Device, and mark success or failure with the picRead and
''' picWrite images. CustomizeUC fills the help text for the selected device family.
''' </summary>
Public Class C5DUC

#Region "             GENERAL  "

Public WriteOnly Property UpdateUC As Byte()
    Set(value As Byte())

        Dim Exponent As String
        Dim Mantissa As String
        Dim S As String

        ' The high byte comes first, so the string's first five characters are the exponent bits
        ' and its last eleven are the mantissa bits.
        S = Byte2Bin(value(1)) & Byte2Bin(value(0))
        Mantissa = S.Substring(5)
        Exponent = S.Substring(0, 5)
        ' Here the mantissa is decoded as unsigned with Bin2Int, while the exponent is decoded as
        ' signed with Sbin2Sng.
        SetValue(nudIinOCWarnLimit, Bin2Int(Mantissa, False) * 2 ^ Sbin2Sng(Exponent))

        picRead.Image = Nothing
        picWrite.Image = Nothing

    End Set
End Property

#End Region

#Region "             READ  "

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim Command(1) As Byte
        ' Doubling shifts the stored address left one bit, giving the 8-bit form that pmbReadWord
        ' and pmbWriteWord take; it fits a Byte only while the stored address is below 128.
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Reset the read and write check boxes
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Command = pmbReadWord(Address, PMBUS_COMMAND_CODE.IIN_OC_WARN_LIMIT)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Resources.Ok

            Dim Mantissa As String
            Dim Exponent As String
            Dim S As String = Byte2Bin(Command(1)) & Byte2Bin(Command(0))
            Mantissa = S.Substring(5)
            Exponent = S.Substring(0, 5)
            ' Unlike UpdateUC, this path decodes the mantissa as signed with Sbin2Sng, the same
            ' way as the exponent.
            SetValue(nudIinOCWarnLimit, Sbin2Sng(Mantissa) * 2 ^ Sbin2Sng(Exponent))
        Else
            picRead.Image = My.Resources.Resources.Close
        End If
    End Sub

#End Region

#Region "             WRITE "

    Private Sub btnWrite_Click(sender As Object, ev As EventArgs) Handles btnWrite.Click

        Dim Mantissa As Byte
        Dim Exponent As Byte
        Dim N As Integer
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Reset the read and write check boxes
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim E As Single
        Dim M As Single

        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"

                ' The exponent is fixed at -1, so the mantissa counts half-amps. For example, 10.5
                ' A gives M = round(10.5 / 0.5) = 21, a low byte of 21, and high-byte mantissa
                ' bits of 21 \ 256 = 0.
                E = -1
                M = Math.Round(nudIinOCWarnLimit.Value / 2 ^ E)
                Mantissa = CByte(M Mod 256)
                ' The high byte is the five exponent bits followed by bits 8 to 10 of M.
                Exponent = Bin2Int(Int2Bin(E, 5) & Int2Bin(CLng(M) \ 256, 3), False) 'the \ is for integer division and must be done in a long variable

            ' For any other family, both bytes stay at their default of 0, and that word is still
            ' written.
            Case Else

        End Select

        N = pmbWriteWord(Address, PMBUS_COMMAND_CODE.IIN_OC_WARN_LIMIT, Mantissa, Exponent)
        ' A return of zero from pmbWriteWord is treated as success.
        If N = 0 Then picWrite.Image = My.Resources.Resources.Ok Else picWrite.Image = My.Resources.Resources.Close
    End Sub

#End Region

#Region "             HELP  "

    Private Sub C5DUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        ' Only these families get help text. For any other family, the box is left empty but is
        ' still made read-only.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The IIN_OC_WARN_LIMIT command sets the threshold for the input current over current warning." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "This command has two data bytes formatted in the 11 Bit Linear Data format. " & vbNewLine & vbNewLine)
                AppendBoldText(txtHelp, "Acadia supports only an exponent of -1. " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The range is 0 to 127.5A and the resolution is 0.5A." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "In response to the IIN_OC_WARN_LIMIT being exceeded, the device:" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Sets the INPUT bit is the upper byte of the STATUS_WORD," & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Sets the IIN_OC_WARNING bit in the STATUS_INPUT register, and" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Notify the host by pulling down SAlert" & vbNewLine & vbNewLine)

            Case Else
        End Select

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudIinOCWarnLimit.LostFocus
        ' Controls(1) is the up-down's edit box. If the user left it blank, the value is reset to
        ' 0 so the control shows a number again.
        If nudIinOCWarnLimit.Controls(1).Text = "" Then SetValue(nudIinOCWarnLimit, 0)
    End Sub

#End Region

End Class
