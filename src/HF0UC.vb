' Reads and writes the hpSYSTEM_PWR_IN_LIMIT word on the selected loop and shows it as a number in
' nudValue. Reads split the word into a 5-bit exponent and an 11-bit mantissa and display
' 2^exponent * mantissa. UpdateUC does this silently, while btnRead_Click also shows an Ok or
' Close icon. btnWrite_Click writes the box value back with a zero exponent.
Option Strict On

Imports BelbeTia.MiscModule
Imports BelbeTia.UtilityModule
Imports BelbeTia.GlobalVariables
Imports BelbeTia.PmbCommandsModule
Imports BelbeTia.UsbCommandModule
Public Class HF0UC

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Protocol Handler"

    Public Sub UpdateUC()
        Dim data As Byte() = New Byte(1) {}
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim str As String

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(address, hpSYSTEM_PWR_IN_LIMIT)
        ' On a failed read the control returns quietly and leaves nudValue unchanged.
        If UsbError <> VI_SUCCESS Then Exit Sub

        ' The high byte comes first, so the first five characters are the top five bits of data(1)
        ' and the remaining eleven hold the rest of the word.
        str = Int2Bin(data(1), 8) & Int2Bin(data(0), 8)
        Dim exp, mantissa As Integer
        exp = Bin2Int(str.Substring(0, 5), False)
        mantissa = Bin2Int(str.Substring(5), False)
        ' For example, an exponent field of 3 and a mantissa of 10 give 2^3 * 10 = 80.
        SetValue(nudValue, CType(Math.Pow(2, exp) * mantissa, Single))

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data As Byte() = New Byte(1) {}
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim str As String

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(address, hpSYSTEM_PWR_IN_LIMIT)
        If UsbError <> VI_SUCCESS Then
            picRead.Image = My.Resources.Close
            Exit Sub
        End If

        str = Int2Bin(data(1), 8) & Int2Bin(data(0), 8)
        Dim exp, mantissa As Integer
        ' This decoding must stay in step with UpdateUC, which repeats the same steps.
        exp = Bin2Int(str.Substring(0, 5), False)
        mantissa = Bin2Int(str.Substring(5), False)

        SetValue(nudValue, CType(Math.Pow(2, exp) * mantissa, Single))
        picRead.Image = My.Resources.Ok

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim status As Integer
        ' Exponent 0, so the value is the mantissa; its 0 to 255 range fits the low byte.
        status = pmbWriteWord(address, SelectedLoopIndex, hpSYSTEM_PWR_IN_LIMIT, CByte(nudValue.Value), 0)
        ' Unlike the reads, success here comes from the status pmbWriteWord returns rather than
        ' from UsbError.
        If status <> VI_SUCCESS Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If

        picWrite.Image = My.Resources.Ok
    End Sub


    ''' <summary>
    ''' The help box is emptied, left blank and set to read-only.
    ''' </summary>
    Public Sub CustomizeUC()

        ' Customize help
        txtHelp.Clear()
        ' read only mode
        txtHelp.ReadOnly = True

    End Sub

#End Region


End Class
