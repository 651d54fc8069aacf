''' <summary>
''' Reads the four-byte peak-current register with block command &amp;HFC and shows the peak Iout
''' and the Vout captured at that moment. UpdateUC and the Read button handler build the same
''' address, read the block and fill both labels; only the button handler sets picRead to Ok or
''' Close from UsbError. Bytes 0 and 1 carry Iout in Linear-11 form and bytes 2 and 3 carry Vout.
''' The Load handler puts the register description into txtHelp and makes it read-only.
''' </summary>
Public Class DFCUC

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Public Sub UpdateUC()
    Dim Temp(3) As Byte
    Dim strOne, strTwo As String
    Dim PMBusAddress As Byte

    PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

    ' Clean up
    picRead.Image = Nothing

    ' Read Device
    Temp = pmbReadBlock(PMBusAddress, SelectedLoopIndex, &HFC, 4)

    If UsbError = False Then

      ' The low byte Temp(0) arrives first. The upper 5 bits are the signed Linear-11
      ' exponent and the lower 11 bits the signed mantissa.
      lblIoutPeak.Text = "Peak Iout : " & CStr(LinearDataFormat2Value(Temp)) & " A"

      ' Temp(3) goes first so the string runs from the most significant bit; with &H00 at index 2
      ' and &H06 at index 3 the raw value is 1536, and 1536 × 0.001953125 (the implied -9
      ' exponent) gives 3.000 V.
      strOne = Byte2Bin(Temp(3)) & Byte2Bin(Temp(2))
      strTwo = strOne
      lblVout.Text = "Vout : " & Format(Sbin2Sng(strTwo) * 0.001953125, "#0.000") & " V"

    End If

  End Sub

  Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
    Dim Temp(3) As Byte
    Dim strOne, strTwo As String
    Dim PMBusAddress As Byte

    PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

    ' Clean up
    picRead.Image = Nothing

    ' Read Device
    Temp = pmbReadBlock(PMBusAddress, SelectedLoopIndex, &HFC, 4)

    If UsbError = False Then

      picRead.Image = My.Resources.Ok

      lblIoutPeak.Text = "Peak Iout : " & CStr(LinearDataFormat2Value(Temp)) & " A"

      strOne = Byte2Bin(Temp(3)) & Byte2Bin(Temp(2))
      strTwo = strOne
      lblVout.Text = "Vout : " & Format(Sbin2Sng(strTwo) * 0.001953125, "#0.000") & " V"

    Else

      picRead.Image = My.Resources.Close

    End If

  End Sub

  Private Sub DF6UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    AppendRegularText(txtHelp, "Register stores the peak Iout current value in real-time.  For every update of this register, the corresponding output voltage, Vout, at that moment in time is stored.  The Iout value is in Linear-11 16-bit value.  The Vout value is in Linear-16 with implied -9 exponent.  A read of this register produces the Iout peak followed by the corresponding Vout value.  Total number of bytes returned is 5 (including the byte count byte of value 4). A read resets register to 0")
    txtHelp.ReadOnly = True
  End Sub
End Class
