''' <summary>
''' Shows the power stage vendor ID read from the selected device and loop, together with the ID-pin
''' voltage that each ID value stands for. UpdateUC and the Read button handler run the same steps:
''' build the address from the selected device and loop, clear both status pictures, read one byte
''' with command &amp;HFB, and map values 1 to 4 onto fixed label texts. Only the button handler
''' also sets picRead to Ok or Close from the global UsbError flag. The Load handler fills txtHelp
''' with a description of the ID mapping.
''' </summary>
Public Class DFBUC

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Public Sub UpdateUC()
    Dim VendorID As Byte
    Dim PMBusAddress As Byte

    ' Doubling the stored address shifts it up one bit, so &H40 becomes &H80; a stored address
    ' above 127 makes CByte raise an OverflowException.
    PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

    ' Clean up
    picRead.Image = Nothing
    picWrite.Image = Nothing

    VendorID = pmbReadByte(PMBusAddress, &HFB)

    ' When the read fails, the labels keep their earlier text, because there is no branch for the
    ' error case here.
    If UsbError = False Then

      Select Case VendorID

        Case 1
          lblVendorID.Text = "Vendor ID : 1"
          lblVoltage.Text = "Voltage on ID Pin : 0 V"

        Case 2
          lblVendorID.Text = "Vendor ID : 2"
          lblVoltage.Text = "Voltage on ID Pin : 1.2 V"

        Case 3
          lblVendorID.Text = "Vendor ID : 3"
          lblVoltage.Text = "Voltage on ID Pin : 2.1 V"

        Case 4
          lblVendorID.Text = "Vendor ID : 4"
          lblVoltage.Text = "Voltage on ID Pin : 3.3 V"

        ' Any other byte, including 0 or any value above 4, is shown as ID 0 with an undefined
        ' voltage.
        Case Else
          lblVendorID.Text = "Vendor ID : 0"
          lblVoltage.Text = "Voltage on ID Pin : Undefined"

      End Select

    End If

  End Sub

  Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
    Dim VendorID As Byte
    Dim PMBusAddress As Byte

    PMBusAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

    ' Clean up
    picRead.Image = Nothing
    picWrite.Image = Nothing

    VendorID = pmbReadByte(PMBusAddress, &HFB)

    If UsbError = False Then

      picRead.Image = My.Resources.Ok

      Select Case VendorID

        Case 1
          lblVendorID.Text = "Vendor ID : 1"
          lblVoltage.Text = "Voltage on ID Pin : 0 V"

        Case 2
          lblVendorID.Text = "Vendor ID : 2"
          lblVoltage.Text = "Voltage on ID Pin : 1.2 V"

        Case 3
          lblVendorID.Text = "Vendor ID : 3"
          lblVoltage.Text = "Voltage on ID Pin : 2.1 V"

        Case 4
          lblVendorID.Text = "Vendor ID : 4"
          lblVoltage.Text = "Voltage on ID Pin : 3.3 V"

        Case Else
          lblVendorID.Text = "Vendor ID : 0"
          lblVoltage.Text = "Voltage on ID Pin : Undefined"

      End Select

    Else

      picRead.Image = My.Resources.Close

    End If

  End Sub

  Private Sub DFBUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    AppendRegularText(txtHelp, "Integer value representing the installed power stage vendor ID as a function of the voltage detected on the ID pin at startup.  1 represents 0V, 2 represents 1.2V, 3 represents 2.1V, 4 represents 3.3V  - See latest Torritix 14G Pstage specification for official voltage levels.")
  End Sub
End Class
