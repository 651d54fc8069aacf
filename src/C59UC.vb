Imports System.Math
Imports System.Numerics.BigInteger

Public Class C59UC

    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            ' value needs at least two bytes, with index 1 as the high byte.
            Dim ByteArray As String
            Dim Exp As Single
            Dim Fraction As Single

            'Concateno i byte in ordine inverso, così ottengo l'ordine normale (il primo è a sinistra)
            ByteArray = (Byte2Bin(value(1)) & Byte2Bin(value(0)))

            'Uso le istruzioni SubString per prendere separatamente le varie componenti del numero
            'riguardanti la frazione e l'esponente, seguendo le indicazioni del datasheet
            Fraction = Sbin2Sng(ByteArray.Substring(5))
            Exp = Sbin2Sng(ByteArray.Substring(0, 5))

            SetValue(nudVout, Fraction * (2 ^ Exp))

            'Cancello lo stato delle immagini
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

#Region "Read Functions"

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim ReadData(1) As Byte
        Dim Address As Byte
        Dim Exp As String
        Dim Fraction As String
        Dim ByteArray As String

        ' Doubling shifts the seven-bit address left one place, leaving bit 0 for the read/write
        ' flag.
        Address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Cancello lo stato delle immagini
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Leggo la word
        ReadData = pmbReadWord(Address, &H59)

        'Controllo eventuali errori
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            'Concateno i byte in ordine inverso, così ottengo l'ordine normale (il primo è a sinistra)
            ByteArray = (Byte2Bin(ReadData(1)) & Byte2Bin(ReadData(0)))

            'Uso le istruzioni SubString per prendere separatamente le varie componenti del numero
            'riguardanti la frazione e l'esponente, seguendo le indicazioni del datasheet
            Fraction = ByteArray.Substring(5)
            Exp = ByteArray.Substring(0, 5)

            ' The top five bits are the signed exponent and the other eleven the signed mantissa.
            ' For example, E0 C8 gives 200 * 2^-4 = 12.5.
            SetValue(nudVout, Sbin2Sng(Fraction) * (2 ^ Sbin2Sng(Exp)))

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

#End Region

#Region "Write Functions"

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim ErrorCode As Integer
        Dim Address As Byte
        Dim VoutVal As Single
        Dim byteLSB As Byte
        Dim byteMSB As Byte
        Dim Exp As Single

        Address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'Cancello lo stato delle immagini
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' The exponent is fixed at -4, so the limit is written in 1/16 V steps. The 11100 in the
        ' top bits of byteMSB is -4 in five-bit two's complement and must stay in step with this
        ' value. Example: 12.5 V gives 200, so byteLSB is 200 and byteMSB is 224.
        Exp = -4

        VoutVal = Round(nudVout.Value / (2 ^ Exp))

        byteLSB = (VoutVal Mod 256)
        ' The nudVout maximum of 16 gives at most 256, so the added part is 0 or 1 and fits in the
        ' three mantissa bits.
        byteMSB = Bin2Byte("11100000") + CByte(VoutVal \ 256)

        'Scrivo la word
        ErrorCode = pmbWriteWord(Address, &H59, byteLSB, byteMSB)

        'Controllo eventuali errori
        If ErrorCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

#End Region

    Private Sub C59UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As System.Object, e As System.EventArgs) Handles nudVout.LostFocus
        ' A cleared field is set to 0 instead of staying blank.
        If nudVout.Controls(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub

End Class
