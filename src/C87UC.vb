' Shows the average power per sample, computed from the device's accumulated energy and sample
' counters. The values come either from a bit string passed to UpdateUC or from a six-byte block
' read made by the Read button. Both paths share LastEnergyCountOut and LastSampleCountOut, so
' each average is measured from whichever path ran last.
Imports System.ComponentModel

Public Class C87UC

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Expects at least 48 bit characters: the energy low word at positions 0 to 15, the rollover
    ''' byte at 16 to 23, and the sample counter as three bytes at 24 to 47, joined in that order.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As String
        Set(ByVal value As String)
            Dim iNewSampleCount As Integer
            Dim iRawSampleCount As Integer
            Dim sgnNewEnergyCount As Single
            Dim sgnTmp As Single
            Dim iEnergyRollover As Integer

            iNewSampleCount = Bin2Int(value.Substring(24, 8) & value.Substring(32, 8) & value.Substring(40, 8), False)
            iRawSampleCount = iNewSampleCount

            If iNewSampleCount <> LastSampleCountOut Then

                ' A smaller counter means it wrapped. With last 100 and new 40, the span becomes
                ' MaxSampleCount minus 60, and zeroing the last count lets the division below use
                ' that span directly.
                If iNewSampleCount < LastSampleCountOut Then
                    iNewSampleCount = MaxSampleCount - LastSampleCountOut + iNewSampleCount
                    LastSampleCountOut = 0
                End If

                sgnTmp = Bin2Int(value.Substring(0, 16), False)
                iEnergyRollover = Bin2Int(value.Substring(16, 8), False)
                sgnNewEnergyCount = iEnergyRollover * MaxDirectFormatValue + sgnTmp

                sgnTmp = (sgnNewEnergyCount - LastEnergyCountOut) / (iNewSampleCount - LastSampleCountOut)
                LastEnergyCountOut = sgnNewEnergyCount
                ' The raw counter is kept, not the wrap-adjusted span, so the next comparison is
                ' against what the device reported.
                LastSampleCountOut = iRawSampleCount
                lblVout.Text = Format(sgnTmp, "0.000 W")

                picRead.Image = Nothing

            End If

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim bytBuffer(5) As Byte
        Dim iNewSampleCount As Integer
        Dim iRawSampleCount As Integer
        Dim sgnNewEnergyCount As Single
        Dim sgnTmp As Single
        Dim sgnEnergyRollover As Single
        Dim bytPMBus As Byte

        ' Multiplying by 2 shifts the PMBus address left one bit.
        bytPMBus = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing

        bytBuffer = pmbReadBlock(bytPMBus, SelectedLoopIndex, &H87, 6)

        If UsbError = 0 Then
            ' The sample counter arrives low byte first in bytes 3 to 5. Bytes 0 and 1 hold the
            ' energy word with the high byte second, and byte 2 holds the rollover count.
            iNewSampleCount = bytBuffer(5) * 65536 + bytBuffer(4) * 256 + bytBuffer(3)
            iRawSampleCount = iNewSampleCount

            If iNewSampleCount < LastSampleCountOut Then
                iNewSampleCount = MaxSampleCount - LastSampleCountOut + iNewSampleCount
                LastSampleCountOut = 0
            End If

            sgnTmp = Bin2Int(Byte2Bin(bytBuffer(1)) & Byte2Bin(bytBuffer(0)), False)
            sgnEnergyRollover = Bin2Int(Byte2Bin(bytBuffer(2)), False)
            sgnNewEnergyCount = sgnEnergyRollover * MaxDirectFormatValue + sgnTmp

            ' Energy difference over sample difference gives the average since the last read.
            ' Equal counts mean no new samples and would make the divisor zero.
            If iNewSampleCount <> LastSampleCountOut Then
                sgnTmp = (sgnNewEnergyCount - LastEnergyCountOut) / (iNewSampleCount - LastSampleCountOut)
                LastEnergyCountOut = sgnNewEnergyCount
                LastSampleCountOut = iRawSampleCount
                lblVout.Text = Format(sgnTmp, "0.000 W")
            End If

            ' Success is shown even when no new samples arrived and the label kept its old value.
            picRead.Image = My.Resources.Resources.Ok
        Else
            picRead.Image = My.Resources.Resources.Close
        End If
    End Sub

    Private Sub C87UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The READ_EOUT command returns data for the accumulated energy, in watts, delivered to the load by the VR." & _
                          "Please see the PMBus literature for more information.  ")
        txtHelp.ReadOnly = True
    End Sub
End Class
