''' <summary>
''' User control for the PMBus byte at command code 0x63 (the Ton_Max fault response) on the
''' currently selected device and loop. The Read and Write buttons shift the loop's PMBus address
''' into the bus address and then transfer one byte. That byte is mapped to two radio buttons: 0 to
''' Ignore and 128 (0x80) to Shutdown. Each transfer first clears the two status pictures, then
''' shows an Ok or Close image for success or failure.
''' </summary>
Public Class C63UC

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only value(0) is used, so the array needs at least one byte; any value other than 0 or 128
    ''' leaves both radios as they were.
    ''' </summary>
    WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())

            Select Case value(0)

                Case 0
                    radIgnore.Checked = True

                Case 128
                    radShutdown.Checked = True


            End Select

            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim IicAddress As Byte
        Dim controlByte As Byte

        ' The PMBus address is doubled into the bus address, so for example 0x40 becomes 0x80.
        IicAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        controlByte = pmbReadByte(IicAddress, &H63)

        ' Read success is judged from the shared UsbError value, not from a return code.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ' Any byte other than 0 or 128 is still shown as Ok but changes neither radio.
            Select Case controlByte
                Case 0
                    radIgnore.Checked = True

                Case 128
                    radShutdown.Checked = True

            End Select

        Else
            picRead.Image = My.Resources.Close

        End If


    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim IicAddress As Byte
        Dim resp As Integer
        Dim controlByte As Byte

        IicAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If neither radio is checked, controlByte keeps its default of 0, so Ignore is written.
        If radIgnore.Checked Then
            controlByte = 0

        ElseIf radShutdown.Checked Then
            controlByte = 128

        End If


        resp = pmbWriteByte(IicAddress, &H63, controlByte)

        ' pmbWriteByte returns 0 on success; any other value shows the Close image.
        If resp = 0 Then
            picWrite.Image = My.Resources.Ok

        Else
            picWrite.Image = My.Resources.Close

        End If

    End Sub

    Private Sub C56UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AppendRegularText(txtHelp, "This command controls how the device responds to a Ton_Max fault. The device only supports two types of responses to a Ton_Max fault." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "00 : Ignore" & vbCrLf)
        AppendRegularText(txtHelp, "80 : Shutdown")

        txtHelp.ReadOnly = True

    End Sub

  End Class
