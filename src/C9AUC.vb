' A user control that reads and writes a device loop's MFR_MODEL value and shows it as hex digits
' in txtMFRModel. The device family sets the width: one byte for Manhattan and two for the other
' listed families. The read and write buttons clear both status icons, move the bytes, then show
' Ok or Close. UpdateUC shows bytes supplied by the caller, and CustomizeUC fills the
' family-specific help text.
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule

Public Class C9AUC
   Public WriteOnly Property UpdateUC() As Byte()
      Set(value As Byte())
         Dim txtTemp As String = ""

         ' MaxLength allows two hex digits per byte: 2 for one byte, 4 for two bytes.
         Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
               txtMFRModel.MaxLength = 2
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
               txtMFRModel.MaxLength = 4
         End Select

         For i As Integer = 0 To value.Length - 1 Step 1
            ' Each byte is prepended, so the last element ends up leftmost. For example, {&H34,
            ' &H12} becomes "1234", and Hex(&H5) is padded to "05".
            txtTemp = Hex(value(i)).PadLeft(2, "0") & txtTemp         ' Push bytes in the array
         Next i
         txtMFRModel.Text = txtTemp

         ' Both status icons are cleared because the shown value no longer comes from a button
         ' read or write.
         picRead.Image = Nothing
         picWrite.Image = Nothing
      End Set
   End Property
   Public Sub New()
      ' This call is required by the designer.
      InitializeComponent()
      ' Add any initialization after the InitializeComponent() call.
   End Sub
   Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
      Dim tempByteArray() As Byte
      ' The 7-bit PMBus address is shifted left one bit to form the bus address byte, so &H40
      ' becomes &H80.
      Dim writeByte As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

      picRead.Image = Nothing
      picWrite.Image = Nothing

      Select Case Device(SelectedDeviceIndex).Family

         Case "Manhattan"
            ' The ReDim size is replaced by whatever array pmbReadBlock returns for command &H9A.
            ReDim tempByteArray(0)
            tempByteArray = pmbReadBlock(writeByte, SelectedLoopIndex, &H9A, 1)
         Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
            ReDim tempByteArray(1)
            tempByteArray = pmbReadBlock(writeByte, SelectedLoopIndex, &H9A, 2)
      End Select

      ' The global UsbError, left by the read, is 0 on success.
      If UsbError = 0 Then
         picRead.Image = My.Resources.Resources.Ok

         Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
               txtMFRModel.Text = Hex(tempByteArray(0)).PadLeft(2, "0")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
               ' Index 1 is printed first, so a read of {&H34, &H12} shows "1234", the same order
               ' UpdateUC uses.
               txtMFRModel.Text = Hex(tempByteArray(1)).PadLeft(2, "0") & Hex(tempByteArray(0)).PadLeft(2, "0")
         End Select

      Else
         picRead.Image = My.Resources.Resources.Close
      End If


   End Sub
   Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
      Dim writeError As Integer
      Dim tempByteArray() As Byte
      Dim writeByte As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

      picRead.Image = Nothing
      picWrite.Image = Nothing

      Select Case Device(SelectedDeviceIndex).Family
         Case "Manhattan"
            ReDim tempByteArray(0)
            ' The text is parsed as a hex literal, and CByte throws on non-hex characters.
            tempByteArray(0) = CByte("&H" & txtMFRModel.Text.PadLeft(2, "0"))
         Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
            ReDim tempByteArray(1)
            ' The text is padded to four digits and its last two digits become the low byte at
            ' index 0. For example, "5" becomes "0005", which gives {&H05, &H00}.
            tempByteArray(0) = CByte("&H" & txtMFRModel.Text.PadLeft(4, "0").Substring(2, 2))
            tempByteArray(1) = CByte("&H" & txtMFRModel.Text.PadLeft(4, "0").Substring(0, 2))
      End Select

      ' Unlike the read, this call takes the device index rather than the shifted bus address.
      writeError = pmbWriteBlock(SelectedDeviceIndex, SelectedLoopIndex, cmdMFR_MODEL, tempByteArray)

      If writeError = 0 Then
         picWrite.Image = My.Resources.Resources.Ok
      Else
         picWrite.Image = My.Resources.Resources.Close
      End If
   End Sub

   Public Sub CustomizeUC()


      txtHelp.Clear()

      ' Default - Visible at various pages
      btnWrite.Visible = True

      ' Customize controls here
      Select Case Device(SelectedDeviceIndex).Family
         Case "Manhattan"
            AppendRegularText(txtHelp, "The MFR_MODEL command is used to either set or read the manufacturer’s model number. MFR_MODEL is typically set once, at the time of manufacture.")
         Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
            AppendRegularText(txtHelp, "The MFR_MODEL command is used to either set or read the manufacturer’s modelnumber. MFR_MODEL is typically set once, at the time of manufacture. Can also be set to a USER value by writing to the OTP register 0036h pmb_mfr_model.")
      End Select
      ' The box is made read-only after the help text has been appended.
      txtHelp.ReadOnly = True

   End Sub
End Class
