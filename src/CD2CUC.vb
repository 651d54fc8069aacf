' A user control that packs four numeric inputs into a two-byte command and writes it over PMBus
' to command &HD2 at the selected device loop's address. It shows a success or failure image after
' each write. The voltage input's range and its volt label depend on the selected device's mode.
' The FormLoaded flag keeps the voltage handler idle until Load has filled the help text, and Load
' then runs that handler once if a device is present.
Option Explicit On

Public Class CD2CUC
    ''' <summary>
    ''' Set only at the end of Load, which opens the voltage handler's guard.
    ''' </summary>
    Dim FormLoaded As Boolean = False
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Try
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        Catch exc As Exception
            ' Any designer error is shown to the user, and construction still completes.
            MsgBox(exc)


        End Try


    End Sub

    Sub UpdateUC()

        ' Clears the result image so that a status from an earlier write is not left on screen.
        picWrite.Image = Nothing

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim Result As Integer
        'MerlinAddress has to be multiplied by 2 when writing via PMBUS.
        Dim TargetAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim ValueArray(1) As Byte

        picWrite.Image = Nothing

        ' The layout follows the help text: header 001, gamer bit, type bit, two scale bits, then
        ' bit 8 of the 9-bit VID. For example, mode 1, type 0, scale 2 and voltage 300 give 001 1
        ' 0 10 1, which is &H35.
        ValueArray(0) = Bin2Byte("001" & Int2Bin(nudGamerMode.Value, 1) & Int2Bin(nudGamerType.Value, 1) & Int2Bin(nudGamerLLscale.Value, 2) & Int2Bin(nudGamerVoltage.Value \ 256, 1))
        ' The low eight VID bits: for 300, this is 300 Mod 256 = 44.
        ValueArray(1) = nudGamerVoltage.Value Mod 256

        Result = pmbWriteWord(TargetAddress, &HD2, ValueArray(0), ValueArray(1))

        ' A zero return from the write is treated as success.
        If Result = 0 Then picWrite.Image = My.Resources.Ok Else picWrite.Image = My.Resources.Close

    End Sub

    Private Sub CD2CUC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AppendRegularText(txtHelp, "Byte1[7:5]: Header" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "Always set to 001b." & vbNewLine & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "Byte1[4]: Gamer On/Off" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "0 = Gamer Off. 1 = Gamer On." & vbNewLine & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "Byte1[3]: VID Follow/Override" & vbTab & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "0 = VID Override; the Gamer VID setting will override the current output voltage." & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "1 = VID Follow; the Gamer VID setting will be added on top of the current output voltage." & vbNewLine & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "Byte1[2:1]: Loadline Scaling" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "00b = 100% loadline scale" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "01b = 80% loadline scale" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "10b = 60% loadline scale" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "11b = 0% loadline scale" & vbNewLine & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "Byte1[0]+Byte2[7:0]: Gamer VID" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "Gamer VID is a 9 bit register." & vbNewLine & vbNewLine)

        txtHelp.ReadOnly = True
        FormLoaded = True
        ' The handler is called directly because no value change may occur at load. It needs a
        ' device present because it indexes the selected device.
        If TotalDevice > 0 Then nudGamerVoltage_ValueChanged(nudGamerVoltage, EventArgs.Empty)

    End Sub

    Private Sub nudGamerMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGamerMode.ValueChanged
        If nudGamerMode.Value = 0 Then
            lblGamerMode.Text = "Off"
        Else
            lblGamerMode.Text = "On"

        End If

    End Sub

    Private Sub nudGamerLLscale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGamerLLscale.ValueChanged
        ' The codes 0 to 3 match the loadline scaling table in the help text.
        Select Case nudGamerLLscale.Value
            Case 0
                lblGamerLLScale.Text = "100% Scale"
            Case 1
                lblGamerLLScale.Text = "80% Scale"
            Case 2
                lblGamerLLScale.Text = "60% Scale"
            Case 3
                lblGamerLLScale.Text = "0% Scale"
        End Select

    End Sub

    Private Sub nudGamerType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGamerType.ValueChanged

        If nudGamerType.Value = 0 Then
            lblGamerType.Text = "VID Override"
        Else
            lblGamerType.Text = "VID Follow"

        End If


    End Sub

    Private Sub nudGamerVoltage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGamerVoltage.ValueChanged

        Dim ScaleStep As Single

        ' Does nothing until Load has run; Load then calls it once, when a device is present, so
        ' the range and label match the device mode.
        If FormLoaded Then

            If Device(SelectedDeviceIndex).DeviceMode = "LANLETRA" Or Device(SelectedDeviceIndex).DeviceMode = "GPU" Then
                ScaleStep = 6.25 / 1000
                nudGamerVoltage.Maximum = 367
            Else
                ScaleStep = 5 / 1000
                nudGamerVoltage.Maximum = 459

            End If

            ' The label shows (value + 1) × step. For example, 159 in the 5 mV mode gives 0.800V.
            ' Both maximums reach the same top: 368 × 0.00625 and 460 × 0.005 both give 2.300V.
            lblGamerVoltage.Text = Format(Convert.ToSingle(nudGamerVoltage.Value + 1) * ScaleStep, "0.000") & "V"

        End If

    End Sub
End Class
