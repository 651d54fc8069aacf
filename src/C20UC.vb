' Provides a panel for the PMBus VOUT_MODE command (code 20h) on the selected device loop, showing
' its linear exponent as one of five radio buttons. Read fetches the byte and checks the matching
' button. Write sends the byte for the checked button. UpdateUC sets the buttons from a byte the
' caller supplies. All three clear the two status icons first, and the two handlers then show Ok
' or Close from the USB result. CustomizeUC fills the help text and shows or hides exponent
' choices for the device family selected at the time it runs.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math

Public Class C20UC

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only the first byte is used, so an empty array throws. A byte outside 20–24 leaves the
    ''' buttons as they were, yet the status icons are still cleared.
    ''' </summary>
    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())

            ' Bytes 24 down to 20 stand for exponents -8 to -12; for example, 24 is 18h, which the
            ' help text lists as -8.
            Select Case value(0)
                Case 24
                    radMinus8.Checked = True
                Case 23
                    radMinus9.Checked = True
                Case 22
                    radMinus10.Checked = True
                Case 21
                    radMinus11.Checked = True
                Case 20
                    radMinus12.Checked = True
            End Select

            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim Value As Byte

        ' The stored 7-bit address is doubled, shifting it left one bit into the 8-bit form the
        ' read call takes; for example, 40h becomes 80h.
        Dim Address As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Value = UsbCommandModule.pmbReadByte(Address, &H20)
        ' On any USB error the radio buttons keep their old state and only the read icon changes.
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case Value
                Case 24
                    radMinus8.Checked = True
                Case 23
                    radMinus9.Checked = True
                Case 22
                    radMinus10.Checked = True
                Case 21
                    radMinus11.Checked = True
                Case 20
                    radMinus12.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim UsbError As Integer
        Dim Data As Byte

        Dim Address As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If no button is checked, Data keeps its default of 0 and 0 is the byte written.
        If radMinus8.Checked Then
            Data = 24
        ElseIf radMinus9.Checked Then
            Data = 23
        ElseIf radMinus10.Checked Then
            Data = 22
        ElseIf radMinus11.Checked Then
            Data = 21
        ElseIf radMinus12.Checked Then
            Data = 20
        End If

        ' Failure is reported through the returned code rather than an exception, so the write
        ' icon is the only feedback.
        UsbError = UsbCommandModule.pmbWriteByte(Address, &H20, Data)
        If UsbError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        ' Clearing first keeps help text from piling up when this runs more than once.
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The VOUT_MODE command sets or reads which of the three formats (LINEAR, VID, DIRECT) the device uses for output voltage related data. The data byte for the VOUT_MODE command is one byte that consists of a three bit Mode and a five bit Parameter." & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "The three bit Mode sets whether the device uses the Linear, VID or Direct modes for output voltage related commands. The five bit Parameter provides more information about the selected mode, such as which manufacturer’s VID codes are being used. Sending the VOUT_MODE command with the address set for writing sets the Mode and Parameter into the PMBus device, if it accepts changes to these values." & vbNewLine & vbNewLine)

        ' The -8 and -9 buttons are never changed here. For a family not listed, the -10 to -12
        ' buttons keep the visibility they had from the previous call, and no family-specific help
        ' is added.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1"
                AppendRegularText(txtHelp, "Evsanor only supports a 16 Bit Linear Format VOUT_MODE command with an exponent of -8 (18h), -9 (17h) or -12 (14h). The default value upon startup is -8." & vbNewLine & vbNewLine)
                radMinus10.Visible = False
                radMinus11.Visible = False
                radMinus12.Visible = True
            Case "Saddleback", "SaddlebackR1"
                AppendRegularText(txtHelp, "Saddleback only supports a 16 Bit Linear Format VOUT_MODE command with an exponent of -8 (18h), -9 (17h) or -12 (14h). The default value upon startup is -8." & vbNewLine & vbNewLine)
                radMinus10.Visible = False
                radMinus11.Visible = False
                radMinus12.Visible = True
            Case "Rangeley"
                radMinus10.Visible = True
                radMinus11.Visible = True
                radMinus12.Visible = True
                AppendRegularText(txtHelp, "Rangeley only supports a 16 Bit Linear Format VOUT_MODE command with an exponent of -8 (18h), -9 (17h), -10 (16h), -11 (15h) or -12 (14h). The default value upon startup is -8." & vbNewLine & vbNewLine)
            Case "SugarloafR0", "SugarloafR1"
                radMinus10.Visible = True
                radMinus11.Visible = True
                radMinus12.Visible = True
                AppendRegularText(txtHelp, "Sugarloaf only supports a 16 Bit Linear Format VOUT_MODE command with an exponent of -8 (18h), -9 (17h), -10 (16h), -11 (15h) or -12 (14h). The default value upon startup is -8." & vbNewLine & vbNewLine)
        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
