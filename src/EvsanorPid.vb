''' <summary>
''' A settings form for the two loops of one device. Each loop is shown on its own EvsanorPIDUC
''' control: f1 is loop 0, f2 is loop 1, and cboLoop chooses which one is visible. On load, when USB
''' is up, it sends one batched request through the shared Mrw buffer globals to read VOUT_DROOP and
''' FREQUENCY_SWITCH for both loops. The decoded values go into
''' Device(SelectedDeviceIndex).LoopNumber. OK and Apply copy every control's values into those same
''' loop records, write the gain registers from f1 and f2, and push them to the device when its I2C
''' state allows.
''' </summary>
Public Class EvsanorPID
    Dim f1 As EvsanorPIDUC
    Dim f2 As EvsanorPIDUC

    ''' <summary>
    ''' Holds f1 and f2 in loop order so SaveSettings can treat both loops the same way, keying each
    ''' by the control's own LoopNumber.
    ''' </summary>
    Dim listEvsanorPIDUC As New List(Of EvsanorPIDUC)

    Private Sub PidGuiForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before either control is created, so the droop and frequency fields in the loop
        ' records are filled first.
        ReadDeviceSettings()

        ' add the custom user control to the Form
        f1 = New EvsanorPIDUC(0)
        Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorPIDUC(1)
        Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        ' Hidden at start because the combo box is set to index 0 below, which shows only loop 0.
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index raises SelectedIndexChanged, which applies the same visibility as
        ' above.
        cboLoop.SelectedIndex = 0

        listEvsanorPIDUC.Add(f1)
        listEvsanorPIDUC.Add(f2)
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any index other than 0 or 1, such as -1 when nothing is selected, hides both controls.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        ElseIf cboLoop.SelectedIndex = 1 Then
            f1.Visible = False
            f2.Visible = True
        Else
            f1.Visible = False
            f2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when UsbOk is false, and the loop records then keep whatever values they had.
    ''' Otherwise it queues six commands: for each loop, a PAGE write of the loop number and then
    ''' two word reads.
    ''' </summary>
    Private Sub ReadDeviceSettings()
        If UsbOk = True Then
            ' Byte 0 of MrwCmdBuffer is kept for the command count, so commands are appended from
            ' index 1. The count is written only after all of them are queued.
            MrwNoReadByte = 0
            MrwBufferIndex = 1
            MrwNoCommand = 0
            For nLoop = 0 To 1
                AddWriteByte(nLoop, "PAGE", CByte(nLoop))
                AddReadWord(nLoop, "VOUT_DROOP")
                AddReadWord(nLoop, "FREQUENCY_SWITCH")
            Next
            MrwCmdBuffer(0) = CByte(MrwNoCommand)
            ExeMultipleReadWrite(0)
            ' Only the four word reads add to MrwNoReadByte, so the code reads 8 returned bytes
            ' from the start of MrwCmdBuffer. Loop n's VOUT_DROOP is at 4n and 4n+1, and its
            ' FREQUENCY_SWITCH is at 4n+2 and 4n+3, low byte first.
            For nLoop = 0 To 1
                Dim cmdIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
                'Vout_droop  = CommandData * 2^exp * 0.005/256
                Device(SelectedDeviceIndex).LoopNumber(nLoop).VoutDroop = VoutDroop(MrwCmdBuffer(4 * nLoop), MrwCmdBuffer(4 * nLoop + 1))

                cmdIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
                ' *1000 becase FrequenceSwitch unit is kHz
                Device(SelectedDeviceIndex).LoopNumber(nLoop).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * nLoop + 2), MrwCmdBuffer(4 * nLoop + 3))
            Next
        End If
    End Sub


    ''' <summary>
    ''' Appends one 4-byte record and advances MrwBufferIndex past it. The first byte is the loop's
    ''' bus address shifted left with the low bit set; for example, address 0x40 gives 0x81. The
    ''' second byte is 1, then comes the command code, then 2, the number of bytes that
    ''' MrwNoReadByte grows by. An address above 127 makes CByte throw an OverflowException.
    ''' </summary>
    Private Sub AddReadWord(ByVal loopNo As Integer, ByVal command As String)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex = MrwBufferIndex + 1
        ' The code is looked up for SelectedLoopIndex, not for loopNo.
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
        MrwNoReadByte = MrwNoReadByte + 2
    End Sub

    ''' <summary>
    ''' Same 4-byte layout as AddReadWord, but the address low bit is clear, the second byte is 2
    ''' and the last byte is the data. No read bytes are counted.
    ''' </summary>
    Private Sub AddWriteByte(ByVal loopNo As Integer, ByVal command As String, ByVal data As Byte)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    ''' <summary>
    ''' Joins the bytes high then low into a 16-character bit string. The top 5 bits become the
    ''' exponent and the remaining 11 the mantissa. For example, high 0xE8 and low 0x10 give
    ''' exponent "11101" and mantissa "00000010000", and the result is Sbin2Sng(mantissa) *
    ''' 2^Sbin2Sng(exponent) * 0.005 / 256.
    ''' </summary>
    Private Function VoutDroop(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim regBin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim mantissa As String = regBin.Substring(5)
        Dim exp As String = regBin.Substring(0, 5)
        Return CSng(Sbin2Sng(mantissa) * (2 ^ Sbin2Sng(exp)) * 0.005 / 256)
    End Function
    ''' <summary>
    ''' Uses the same 5-bit exponent and 11-bit mantissa split as VoutDroop, but scales the result
    ''' by 1000 instead.
    ''' </summary>
    Private Function SwitchFrequecny(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim regBin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim mantissa As String = regBin.Substring(5)
        Dim exp As String = regBin.Substring(0, 5)
        Return CSng(Sbin2Sng(mantissa) * (2 ^ Sbin2Sng(exp)) * 1000)
    End Function



    ''' <summary>
    ''' Saves the values into the loop records before writing registers, then closes. Apply does the
    ''' same but leaves the form open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' Copies every field for each control in listEvsanorPIDUC, overwriting the record for that
    ''' control's loop. The MOSFET choices are stored as SelectedIndex, which is -1 when nothing is
    ''' chosen.
    ''' </summary>
    Private Sub SaveSettings()
        For Each theerror As EvsanorPIDUC In listEvsanorPIDUC
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank1Cap = theerror.nudBank1Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank1ESR = theerror.nudBank1ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank1ESL = theerror.nudBank1ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank1Quantity = theerror.nudBank1Quantity.Value

            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank2Cap = theerror.nudBank2Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank2ESR = theerror.nudBank2ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank2ESL = theerror.nudBank2ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank2Quantity = theerror.nudBank2Quantity.Value

            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank3Cap = theerror.nudBank3Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank3ESR = theerror.nudBank3ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank3ESL = theerror.nudBank3ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank3Quantity = theerror.nudBank3Quantity.Value

            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank4Cap = theerror.nudBank4Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank4ESR = theerror.nudBank4ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank4ESL = theerror.nudBank4ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudBank4Quantity = theerror.nudBank4Quantity.Value

            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudLpcb = theerror.nudLpcb.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudRpcb = theerror.nudRpcb.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudVin = theerror.nudVin.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudVout = theerror.nudVout.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).cboHsMosfet = theerror.cboHsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).cboLsMosfet = theerror.cboLsMosfet.SelectedIndex

            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).chkPIDTuningOn = theerror.chkTuningOn.Checked
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudPoleZeroGain = theerror.nudPoleZeroGain.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudPole1 = theerror.nudPole1.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudPole2 = theerror.nudPole2.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudZero1 = theerror.nudZero1.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudZero2 = theerror.nudZero2.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudKp = theerror.nudKp.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudKi = theerror.nudKi.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudKd = theerror.nudKd.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudKpole1 = theerror.nudKpole1.Value
            Device(SelectedDeviceIndex).LoopNumber(theerror.LoopNumber).nudKpole2 = theerror.nudKpole2.Value
        Next
    End Sub

    ''' <summary>
    ''' An orange status background marks a write in progress. A call made while it is orange does
    ''' nothing, and the colour is set back to white at the end.
    ''' </summary>
    Private Sub UpdateRegister()
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Register values come straight from the controls, not from the loop records: f1 feeds
            ' the L0 registers and f2 feeds the L1 registers.
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KP, f1.nudKp.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KI, f1.nudKi.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KD, f1.nudKd.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE1, f1.nudKpole1.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE2, f1.nudKpole2.Value)

            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KP, f2.nudKp.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KI, f2.nudKi.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KD, f2.nudKd.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE1, f2.nudKpole1.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE2, f2.nudKpole2.Value)

            ' The device is written only when i2cOK equals 2; otherwise the register values are
            ' only updated on the program side and the status text is left unchanged.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                Dim ret As Integer = i2cWriteEvsanorDevice()
                If ret = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf ret = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            End If
            tssMessage.BackColor = Color.White
        End If
    End Sub


    ''' <summary>
    ''' Keeps at most one help window open at a time.
    ''' </summary>
    Dim helpBodePlot1 As HelpBodePlot
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' A closed window is disposed, so it is built again; one that is still open just gets
        ' focus.
        If helpBodePlot1 Is Nothing OrElse helpBodePlot1.IsDisposed Then
            helpBodePlot1 = New HelpBodePlot()
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        Else
            helpBodePlot1.Focus()
        End If
    End Sub


End Class
