''' <summary>
''' A user control that reads and writes the byte at PMBus command 0xD8 for the currently selected
''' device and loop, and shows it as five radio buttons. Register values 0 to 4 map to 0%, 25%, 50%,
''' 75% and 100%. UpdateUC refreshes the radios without showing a status icon. The Read and Write
''' buttons do the same transfer and then show an Ok or Close icon for the result. Every path first
''' clears both icons.
''' </summary>
Public Class DD8UC
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub UpdateUC()
        Dim DeviceAddress As Byte
        Dim Temp As Byte
        ' Doubling shifts the stored PMBus address left one bit, so 0x40 becomes 0x80, the form
        ' passed to pmbReadByte.
        DeviceAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Temp = pmbReadByte(DeviceAddress, &HD8)

        ' UsbError is the shared status left by the last transfer. On failure the radios keep
        ' their old state. A value outside 0 to 4 also leaves every radio unchanged.
        If UsbError = 0 Then
            Select Case Temp
                Case 0
                    rad0p.Checked = True
                Case 1
                    rad25p.Checked = True
                Case 2
                    rad50p.Checked = True
                Case 3
                    rad75p.Checked = True
                Case 4
                    rad100p.Checked = True
            End Select
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Temp As Byte
        Dim DeviceAddress As Byte
        DeviceAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Temp = pmbReadByte(DeviceAddress, &HD8)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case Temp
                Case 0
                    rad0p.Checked = True
                Case 1
                    rad25p.Checked = True
                Case 2
                    rad50p.Checked = True
                Case 3
                    rad75p.Checked = True
                Case 4
                    rad100p.Checked = True
            End Select
        Else
            ' The Close icon marks a failed read. The radios are not touched.
            picRead.Image = My.Resources.Close
        End If


    End Sub


    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim I As Integer
        Dim Temp As Byte
        Dim DeviceAddress As Byte
        DeviceAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If no radio is checked, Temp keeps its default of 0, so 0 is written.
        If rad0p.Checked Then
            Temp = 0
        ElseIf rad25p.Checked Then
            Temp = 1
        ElseIf rad50p.Checked Then
            Temp = 2
        ElseIf rad75p.Checked Then
            Temp = 3
        ElseIf rad100p.Checked Then
            Temp = 4
        End If

        I = pmbWriteByte(DeviceAddress, &HD8, Temp)
        ' A return of 0 from pmbWriteByte is shown as success. Any other value is shown as
        ' failure.
        If I = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub DD8UC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Sets the load line as percentage of the default one. For example if slope is 1 mohm =100%, 0.5 mohm=50% and 0 mohm=0%. This is an 8-bit register accessed using the SMBus protocols Write Byte or Read Byte. At chip Power-On-Reset, this register defaults to 0x00 – no load-line.   This register should also reset to 0x00 such that upon VR_EN going high, no load-line is applied as Vout ramps to the Vboot voltage.")
        ' The help text is for display only.
        txtHelp.ReadOnly = True

    End Sub
End Class
