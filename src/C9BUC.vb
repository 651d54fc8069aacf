' A user control that reads, shows and writes a device revision value over PMBus for the currently
' selected device and loop, which it takes from the shared Device, SelectedDeviceIndex and
' SelectedLoopIndex state. The device family decides the width: the "Manhattan" family uses one
' byte (two hex digits), and the other listed families use two bytes (four hex digits). Reads go
' through pmbReadBlock with command 9Bh, and writes go through pmbWriteBlock with cmdMFR_REVISION.
' Each action shows an Ok or Close icon as its result. CustomizeUC fills the help text for the
' family, and UpdateUC lets outside code push freshly read bytes into the text box.
Imports System.Windows.Forms

Public Class C9BUC

    ''' <summary>
    ''' Each byte is put in front of the text built so far, so the last array element becomes the
    ''' most significant digits: {&amp;H34, &amp;H12} gives "1234". A family not listed keeps its
    ''' previous MaxLength.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())

            Dim strRead As String
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    txtMFRRev.MaxLength = 2
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    txtMFRRev.MaxLength = 4
            End Select

            ' Trasferisce i dati letti
            For intForIndex As Integer = 0 To value.Length - 1
                ' Converte esadcimale il valore letto per la Loop corrente
                ' Esegue il padding con 0 per formattare correttamente il valore esadecimale
                strRead = Hex(value(intForIndex)).PadLeft(2, "0"c) & strRead
            Next

            ' Both status icons are cleared afterwards, because the pushed value did not come from
            ' this control's own buttons.
            txtMFRRev.Text = strRead


            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim readByte() As Byte
        ' The PMBus address is doubled to get the 8-bit form; for example, 40h becomes 80h. The
        ' doubled value must still fit in a Byte.
        Dim pmbAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ReDim readByte(0)
                readByte = pmbReadBlock(pmbAddress, SelectedLoopIndex, &H9B, 1)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ReDim readByte(1)
                readByte = pmbReadBlock(pmbAddress, SelectedLoopIndex, &H9B, 2)


        End Select

        ' Success is judged from the shared UsbError value, not from anything pmbReadBlock returns
        ' here.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    txtMFRRev.Text = Hex(readByte(0)).PadLeft(2, "0"c)
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Byte 1 is the high part, so {&H34, &H12} is shown as "1234", the same order
                    ' UpdateUC uses.
                    txtMFRRev.Text = Hex(readByte(1)).PadLeft(2, "0"c) &
                                     Hex(readByte(0)).PadLeft(2, "0"c)
            End Select

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim writeByte() As Byte
        Dim pmbAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim errCode As Integer
        Dim cmdLenght As Byte = 1

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ReDim writeByte(0)
                ' Padding turns empty text into "00", which gives 0. Text that is not hex makes
                ' the CByte conversion throw.
                writeByte(0) = CByte("&H" & txtMFRRev.Text.PadLeft(2, "0"c))

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ReDim writeByte(1)
                ' The text is padded to four digits. The last two go into byte 0 and the first two
                ' into byte 1, so "5" becomes "0005" and then {&H05, &H00}.
                writeByte(0) = CByte("&H" & txtMFRRev.Text.PadLeft(4, "0"c).Substring(2, 2))
                writeByte(1) = CByte("&H" & txtMFRRev.Text.PadLeft(4, "0"c).Substring(0, 2))

        End Select

        errCode = pmbWriteBlock(SelectedDeviceIndex, SelectedLoopIndex, cmdMFR_REVISION, writeByte)

        ' A zero return from pmbWriteBlock counts as success.
        If errCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        btnWrite.Visible = True

        ' If the family is not listed, the help box stays empty, but the write button is still
        ' shown.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The MFR_REVISION command is used to either set or read the manufacturer’s revision number. " _
                      & "Each manufacturer uses the format of their choice for the revision number. " _
                      & "MFR_REVISION is typically set at the time of manufacture or if the device is updated to a later revision.")

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The MFR_REVISION command is used to either set or read the manufacturer’s revision number. " _
                      & "Each manufacturer uses the format of their choice for the revision number. " _
                      & "MFR_REVISION is typically set at the time of manufacture or if the device is updated to a later revision. " _
                      & "It returns the value written in the 8 LSB bits of the OTP register 0038h pmb_mfr_revision.")

        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
