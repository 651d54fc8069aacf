''' <summary>
''' Lets the user view and edit the SMBALERT_MASK settings (command 27, 1Bh) of the selected device
''' loop, one hex byte per status register. C1BUC_Load puts six text boxes into txtMask, whose
''' indexes line up with the status command codes in MyMaskArray used by both button handlers.
''' Reading sends each status code and shows the mask byte returned; writing parses each box as hex
''' and sends it with its status code. UpdateUC fills the boxes from a byte array, and CustomizeUC
''' shows the MFR field for the listed families and loads the help text.
''' </summary>
Public Class C1BUC
    Private txtMask(5) As TextBox
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the boxes in order from index 0, each byte as two-digit uppercase hex (10 shows as
    ''' "0A"), and clears both status icons.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal SMBAVar() As Byte)
            Dim i As Integer
            For i = 0 To SMBAVar.Length - 1
                txtMask(i).Text = Hex(SMBAVar(i)).PadLeft(2, "0")
            Next
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Create variable
        Dim ReadData() As Byte
        Dim MyMask As Byte
        ' Status command codes 7Ah through 7Eh and then 80h, in the same order as the boxes in
        ' txtMask; index 0 is 7Ah, the STATUS_VOUT code named in the help text.
        Dim MyMaskArray() As Byte = {122, 123, 124, 125, 126, 128}
        Dim i As Integer
        ' Set below to the loop's PMBus address doubled, a one-bit left shift, so 40h becomes 80h.
        Dim PMBusAddress As Byte

        ' Get address of device
        PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        ' Clear read and write image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Read SMBA configuration
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            ' 1BH - SMBALERT_MASK
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                For i = 0 To 5
                    MyMask = MyMaskArray(i)
                    ' Block write-block read on command 27 with the payload {1, status code},
                    ' expecting 2 bytes back; byte 1 of the reply is the mask shown in the box.
                    ReadData = pmbBlockWriteBlockReadProcessCall(PMBusAddress, 27, New Byte() {1, MyMask}, 2)
                    ' UsbError is checked after each call and the icon is replaced on each pass,
                    ' so it ends showing the sixth read's result; a failed read leaves its box
                    ' unchanged.
                    If UsbError = 0 Then
                        picRead.Image = My.Resources.Ok
                        txtMask(i).Text = Hex(ReadData(1)).PadLeft(2, "0")
                    Else
                        picRead.Image = My.Resources.Close
                    End If
                Next
        End Select

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        ' Create variable
        Dim Resp As Integer
        Dim Value As Byte
        Dim PMBusAddress As Byte
        Dim i As Integer
        Dim MyMaskArray() As Byte = {122, 123, 124, 125, 126, 128}

        ' Get address of device
        PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        ' Clear read and write image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Write SMBA configuration
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            ' 1BH - SMBALERT_MASK
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                For i = 0 To 5
                    ' Text "C0" gives 192; empty or non-hex text stops the writes and shows the
                    ' failure icon.
                    Try
                        Value = CByte("&H" & txtMask(i).Text)
                    Catch ex As Exception
                        picWrite.Image = My.Resources.Close
                        Exit Sub
                    End Try
                    ' As the help text describes, the status code goes in the low byte and the
                    ' mask in the high byte; box 0 holding "C0" sends 7Ah with 192.
                    Resp = pmbWriteWord(PMBusAddress, GlobalVariables.SelectedLoopIndex, 27, MyMaskArray(i), Value)
                Next
        End Select

        ' Write complete, check error
        If Resp = 0 Then
            ' Resp holds the result of the sixth pmbWriteWord call.
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C1BUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This index order must match MyMaskArray in both handlers; box 5, the MFR mask, pairs
        ' with 80h.
        txtMask(0) = txtVoutMask
        txtMask(1) = txtIoutMask
        txtMask(2) = txtInputMask
        txtMask(3) = txtTemperatureMask
        txtMask(4) = txtCmlMask
        txtMask(5) = txtMfrMask
    End Sub

    Public Sub CustomizeUC()

        ' Check if GUI is customized to a supported family
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                ' The MFR mask field is made visible only for these families.
                lblMfrMask.Visible = True
                txtMfrMask.Visible = True
        End Select

        ' Load the information for the help
        AppendRegularText(txtHelp, "The SMBALERT_MASK command is used to mask warning or fault conditions from asserting the SALERT signal. The format used is to pass the command code for the status register which would indicate the fault intended to be masked, along with bit or bits in the status register which would be set in the case of a fault." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "For example, a VOUT_OV_WARN_LIMIT warning would set bit 6 in the STATUS_VOUT register. If we want to mask the SALERT when this occurs we would use the SMBALERT_MASK to set the command code for STATUS_VOUT (7Ah) and the bit for OV warn (40h). In this case, an overvoltage warning condition on VOUT would not assert the SALERT. However, an OV fault would. If we wish to mask both a fault and a warning on VOUT, we would send bits 7 and 6 (C0h). The bit maps for each warning or fault condition are found in the individual STATUS descriptions, commands 78h through 80h. The STATUS_X_COMMAND code is sent in the low byte, and the bits to be masked is sent with the high byte." & vbCrLf & vbCrLf)
        txtHelp.ReadOnly = True
    End Sub

End Class
