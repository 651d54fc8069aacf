''' <summary>
''' Reads and writes one PMBus byte register (command code 56h, the input overvoltage fault
''' response) for the currently selected device and loop. The byte maps onto two radio buttons: 00h
''' is Ignore and 80h is Shutdown. The Read and Write handlers build the bus address the same way,
''' clear both status pictures, and then show Ok or Close depending on the USB result. UpdateUC lets
''' outside code push a new value into the radio buttons, and Load fills the read-only help box.
''' </summary>
Public Class C56UC

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Property to Update data on Data Changed Event
    ''' </summary>
    ''' <value>data to update</value>
    ''' <remarks></remarks>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            'Update data
            Select Case value(0)
                ' Only the first byte of the array is used. Any value other than 00h or 80h
                ' matches neither case, so the radio buttons keep their previous state.
                Case &H0
                    radIgnore.Checked = True
                Case &H80
                    radShutdown.Checked = True
            End Select

            'Clear Read/Write pictures
            picRead.Image = Nothing
            ' The pictures are cleared so the icons no longer suggest that the displayed value
            ' came from a Read or Write click.
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        ' Doubling shifts the 7-bit PMBus address into the 8-bit form passed to the bus call. For
        ' example, 40h becomes 80h.
        Dim Address As Byte = CType(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2, Byte)
        Dim byteRead As Byte

        'Clear Read/Write pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read VIN_OV_FAULT_RESPONSE Register
        byteRead = pmbReadByte(Address, &H56)

        'Process USB result
        If UsbError = 0 Then
            ' The result is judged by the shared UsbError value, which pmbReadByte does not
            ' return. The radio buttons are updated only when it is zero.
            picRead.Image = My.Resources.Ok

            'Update user form
            Select Case byteRead
                Case &H0
                    radIgnore.Checked = True
                Case &H80
                    radShutdown.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim Address As Byte = CType(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2, Byte)
        Dim UserSettings As Byte
        Dim result As Integer

        'Clear Read/Write pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Update Response Type
        If radIgnore.Checked Then
            ' If neither radio button is checked, UserSettings keeps its default of 0, so the
            ' Ignore value is written.
            UserSettings = &H0
        ElseIf radShutdown.Checked Then
            UserSettings = &H80
        End If

        'Write VIN_OV_FAULT_RESPONSE
        result = CInt(pmbWriteByte(Address, &H56, UserSettings))

        'Process USB result
        If result = 0 Then
            ' Unlike Read, Write judges success by the return value of pmbWriteByte, where zero
            ' means success.
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C56UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Load Help File
        AppendRegularText(txtHelp, "The VIN_OV_FAULT_RESPONSE command instructs the device on what action to take in response to an input overvoltage fault. This command has a single data byte." & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "The default response is to shutdown (80h).Irrespective of the response type, the device also:" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "   • Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbNewLine)
        AppendRegularText(txtHelp, "   • Set the INPUT bit in the upper byte of the STATUS_WORD," & vbNewLine)
        AppendRegularText(txtHelp, "   • Sets the VIN_OV_FAULT bit in the STATUS_INPUT register, and" & vbNewLine)
        AppendRegularText(txtHelp, "   • Notify the host by pulling down SAlert" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "Any attempt to command a response type other than those defined in the table above will be rejected and will result in an invalid data CML fault as follows:" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "   • NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbNewLine)
        AppendRegularText(txtHelp, "   • Flush or ignore the received command code and any received data, " & vbNewLine)
        AppendRegularText(txtHelp, "   • Set the CML bit in the STATUS_BYTE, " & vbNewLine)
        AppendRegularText(txtHelp, "   • Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register " & vbNewLine)
        AppendRegularText(txtHelp, "   • Notify the host by pulling down SAlert")

        'Text Box Read only
        txtHelp.ReadOnly = True

    End Sub
End Class
