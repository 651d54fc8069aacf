''' <summary>
''' Reads and writes one 16-bit PMBus word, command &amp;HEE, for the selected device and loop,
''' shown in nudMfrIout6Max. Each action doubles the loop's PMBusAddress, clears both status
''' pictures and transfers the word. UsbError then decides whether the value is shown and which
''' status picture appears, and CustomizeUC sets the read-only help text.
''' </summary>
Public Class HEEUC

  Public Sub UpdateUC() 'reads the data from DIGI controllers.
    Dim pmbData(1) As Byte
    Dim tmpAddress As Byte

    tmpAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
    picRead.Image = Nothing : picWrite.Image = Nothing

    pmbData = pmbReadWord(tmpAddress, &HEE)
    If UsbError = 0 Then
      SetValue(nudMfrIout6Max, pmbData(1) * 256 + pmbData(0))
    End If
  End Sub

  Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
    Dim pmbData(1) As Byte
    Dim tmpAddress As Byte

    tmpAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

    ' Clearing both pictures first keeps an icon from an earlier attempt from showing beside this
    ' result.
    picRead.Image = Nothing : picWrite.Image = Nothing

    pmbData = pmbReadWord(tmpAddress, &HEE)

    If UsbError = 0 Then
      SetValue(nudMfrIout6Max, pmbData(1) * 256 + pmbData(0))
      picRead.Image = My.Resources.Ok
    Else
      picRead.Image = My.Resources.Close
    End If
  End Sub

  Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
    Dim tmpAddress As Byte

    tmpAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
    picRead.Image = Nothing : picWrite.Image = Nothing

    ' The low byte is sent before the high byte, the order the read path reassembles.
    pmbWriteWord(tmpAddress, SelectedLoopIndex, &HEE, Convert.ToByte(nudMfrIout6Max.Value) Mod 256, Convert.ToByte(nudMfrIout6Max.Value) \ 256)

    If UsbError = 0 Then
      picWrite.Image = My.Resources.Ok
    Else
      picWrite.Image = My.Resources.Close
    End If
  End Sub

  Public Sub CustomizeUC()
    txtHelp.Clear()
    AppendRegularText(txtHelp, "Sets or reads the IOUT6_MAX (peak current) capability of the VRD 6-phase configuration. ")
    txtHelp.ReadOnly = True
  End Sub
End Class
