''' <summary>
''' Lets the user read and set the PMBus POWER_MODE command (code 0x34) for the currently selected
''' device loop, showing the mode byte as four radio buttons: 0x00, 0x03, 0x04 and 0x05. The read
''' and write buttons build the bus address from the shared Device, SelectedDeviceIndex and
''' SelectedLoopIndex values, then call pmbReadByte or pmbWriteByte. Each result shows as an Ok or
''' Close image. UpdateUC sets the radios from a supplied byte array without touching the bus, and
''' CustomizeUC fills the help box.
''' </summary>
Public Class C34UC

    Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only the first element is used, so the array must hold at least one byte. A value other than
    ''' the four known codes leaves the radio selection unchanged. Both indicators are cleared
    ''' because the shown mode no longer comes from a read or write made here.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Select Case value(0)
                Case &H0 : radMaxEfficiency.Checked = True
                Case &H3 : radMaxPower.Checked = True
                Case &H4 : radPS1.Checked = True
                Case &H5 : radPS2.Checked = True
            End Select
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnRead.Click

        Dim PMBusAddress As Byte
        ' The stored PMBus address is doubled before use, so a stored 0x40 is passed as 0x80.
        Dim RWData As Byte

        ' Set PMBus Address
        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Reset Indicators
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged by the UsbError value after the call, not by the returned byte.
        RWData = pmbReadByte(PMBusAddress, &H34)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ' A byte outside the four codes still shows the Ok image but leaves the previous radio
            ' checked.
            Select Case RWData
                Case &H0 : radMaxEfficiency.Checked = True
                Case &H3 : radMaxPower.Checked = True
                Case &H4 : radPS1.Checked = True
                Case &H5 : radPS2.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim ErrorCode As Integer
        Dim PMBusAddress As Byte
        Dim RWData As Byte

        ' Set PMBus Address
        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Reset Indicators
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' The chain falls through to 0x05 whenever none of the first three radios is checked,
        ' including when no radio is checked at all.
        If radMaxEfficiency.Checked = True Then
            RWData = &H0
        ElseIf radMaxPower.Checked = True Then
            RWData = &H3
        ElseIf radPS1.Checked = True Then
            RWData = &H4
        Else
            RWData = &H5
        End If

        ' A zero return code means the write succeeded.
        ErrorCode = pmbWriteByte(PMBusAddress, &H34, RWData)

        ' Check for Errors
        If ErrorCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' The help box is cleared first, so repeated calls do not duplicate the text.
    ''' </summary>
    Public Sub CustomizeUC()

        ' Prepare Help Section
        txtHelp.Clear()

        AppendRegularText(txtHelp, "The POWER_MODE command is used to set or read the " & _
                                      "PMBus device power conversion mode of operation." & vbCrLf)
        AppendRegularText(txtHelp, "If a device supports PMBus, AVSBus, and " & _
                                      "POWER_MODE, the reister that stores the " & _
                                      "POWER_MODE setting is used by both the PMBus and " & _
                                      "AVSBus. The requirement is that only the source " & _
                                      "controlling the output voltage, PMBus or AVSBus, can " & _
                                      "change the POWER_MODE." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "0x00 = Max Efficiency => " & _
                                      " Enable Auto DE mode entry (phase shedding can " & _
                                      "be enable or disabled in I2C Regs)" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "0x03 = Max Power(PS0) => " & _
                                      " Disable Auto DE Mode (phase shedding can be " & _
                                      "enable or disabled in I2C Regs)" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "0x04 = PS1 Mode => " & _
                                      " Shed by command to minimum phases (1 or " & _
                                      "2 phases based on I2C reg)." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "0x05 = PS2 Mode => " & _
                                      " Shed by command to 1 phase DE mode." & vbCrLf)

    End Sub

End Class
