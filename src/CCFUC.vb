''' <summary>
''' User control for one PMBus word setting (command CF hex) on the selected loop of the selected
''' device, shown in nudTransitionRateReset. Reads, and values pushed in through UpdateUC, split the
''' 16-bit word into a signed 5-bit exponent and an 11-bit mantissa and display mantissa times two
''' to the exponent. Writes always encode with exponent -3, so the value is sent in 0.125 steps.
''' picRead and picWrite show the last outcome and are cleared before each operation. CustomizeUC
''' fills the read-only help text for the device families it recognises.
''' </summary>
Public Class CCFUC

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal UC As Byte())
            ' The high byte comes first, giving a 16-character bit string with the most
            ' significant bit first: the top 5 characters are the exponent and the remaining 11
            ' are the mantissa.
            Dim bin As String = Byte2Bin(UC(1)) + Byte2Bin(UC(0))
            Dim bin_m As String = bin.Substring(5)
            Dim bin_p As String = bin.Substring(0, 5)

            SetValue(nudTransitionRateReset, Bin2Int(bin_m) * 2 ^ Bin2Int(bin_p, True))

            picRead.Image = Nothing

        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data(0 To 1) As Byte
        ' The loop's PMBus address is shifted left one bit before being passed to the bus
        ' routines.
        Dim TargetAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(TargetAddress, &HCF)

        ' UsbError is the shared status left by pmbReadWord; the display is only updated when it
        ' is zero.
        If UsbError = 0 Then
            Dim bin As String = Byte2Bin(data(1)) + Byte2Bin(data(0))
            Dim bin_m As String = bin.Substring(5)
            Dim bin_p As String = bin.Substring(0, 5)

            SetValue(nudTransitionRateReset, Bin2Int(bin_m) * 2 ^ Bin2Int(bin_p, True))

            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim TargetAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim data As Integer
        Dim msb As Single, exp As Integer

        picRead.Image = Nothing
        picWrite.Image = Nothing

        exp = -3
        ' The value is divided by 2^-3, so it is scaled by 8 and rounded. For example, 1.5 becomes
        ' 12.
        msb = Math.Round(nudTransitionRateReset.Value / 2 ^ exp)

        ' 11101 is -3 as a 5-bit exponent, and it fills the top of the high byte. Mantissa bits 8
        ' to 10 are added below it. For example, 127.875 gives 1023, which is sent as low byte FF
        ' and high byte EB.
        data = pmbWriteWord(TargetAddress, &HCF, msb Mod &H100, Bin2Byte("11101000") + CByte(msb \ &H100))

        If data = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub
    Public Sub CustomizeUC()
        
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Returns or sets the transition rate that the voltage will slew at" & _
                                  " when an AVS Voltage Reset Command is received. Range is 0 to 127.875 mV/us." & _
                                  " Resolution is 0.125 mV/us.")                                
        End Select

        txtHelp.ReadOnly = True


    End Sub

End Class
