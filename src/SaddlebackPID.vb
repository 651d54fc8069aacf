''' <summary>
''' Hosts two loop-tuning panels, one per control loop, and links them to the selected device's
''' stored settings and registers. On load, ReadDeviceSettings queues PMBus commands in the shared
''' MrwCmdBuffer, runs them as one batch, and decodes the returned words into
''' Device(SelectedDeviceIndex).LoopNumber. It then builds the two panels, and cboLoop switches
''' which one is visible. Apply and OK run SaveSettings to copy every panel control into the
''' device's per-loop fields, then UpdateRegister to stage the gain registers and, when i2cOK is 2,
''' write them to the device. The help window is kept as one reused instance.
''' </summary>
Public Class SaddlebackPID

    ''' <summary>
    ''' f1 is shown for combo index 0 and feeds the L0_ registers; f2 is shown for index 1 and feeds
    ''' the L1_ registers.
    ''' </summary>
    Private f1, f2 As SaddlebackPIDUC
    Private listSaddlebackPIDUC As New List(Of SaddlebackPIDUC)
    Private helpBodePlot1 As HelpBodePlot


    Private Sub PidGuiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills Device(SelectedDeviceIndex).LoopNumber before either panel is constructed.
        ReadDeviceSettings()

        f1 = New SaddlebackPIDUC(0)

        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New SaddlebackPIDUC(1)

        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index raises SelectedIndexChanged, so f1 and f2 must already exist here.
        ' Items.Clear just before it can leave the index at -1, which hides both panels until this
        ' line runs.
        cboLoop.SelectedIndex = 0

        ' SaveSettings iterates this list, so both panels must be added before Apply or OK can be
        ' used.
        listSaddlebackPIDUC.Add(f1)
        listSaddlebackPIDUC.Add(f2)

    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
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

    Private Sub ReadDeviceSettings()
        If Not UsbOk Then Exit Sub

        ' Batch layout: byte 0 holds the command count, so commands start at index 1, four bytes
        ' each.
        MrwNoReadByte = 0
        MrwBufferIndex = 1
        MrwNoCommand = 0

        ' For each loop a PAGE write comes before the two reads, so the reads target that loop's
        ' page. This order must be kept. Two loops times three commands gives MrwNoCommand = 6,
        ' and MrwBufferIndex ends at 1 + 6×4 = 25.
        For loop_no As Integer = 0 To 1
            AddWriteByte(loop_no, "PAGE", CByte(loop_no))
            AddReadWord(loop_no, "VOUT_DROOP")
            AddReadWord(loop_no, "FREQUENCY_SWITCH")
        Next loop_no

        MrwCmdBuffer(0) = CByte(MrwNoCommand)
        ExeMultipleReadWrite(0)


        ' Only the reads add to MrwNoReadByte, two bytes each, so each loop's results take four
        ' bytes. The code reads them from the start of MrwCmdBuffer, low byte first: loop 0 uses
        ' bytes 0–3 and loop 1 uses bytes 4–7.
        For loop_no As Integer = 0 To 1
            Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
            Device(SelectedDeviceIndex).LoopNumber(loop_no).VoutDroop = VoutDroop(MrwCmdBuffer(4 * loop_no), MrwCmdBuffer(4 * loop_no + 1))
            index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
            Device(SelectedDeviceIndex).LoopNumber(loop_no).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * loop_no + 2), MrwCmdBuffer(4 * loop_no + 3))
        Next loop_no

    End Sub

    Private Sub AddReadWord(ByVal loopNo As Integer, ByVal command As String)
        ' The device address is shifted left one bit and the low bit is set to 1 for a read, so
        ' address 0x40 becomes 0x81. The next bytes are 1, the command code, and 2, the number of
        ' bytes to read back.
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1
        MrwNoCommand += 1
        MrwNoReadByte += 2
    End Sub

    Private Sub AddWriteByte(ByVal loopNo As Integer, ByVal command As String, ByVal data As Byte)
        ' For a write the low address bit stays 0, so address 0x40 becomes 0x80. The next bytes
        ' are 2, the command code, and the data byte. MrwNoReadByte is left unchanged because no
        ' data comes back.
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex += 1
        MrwNoCommand += 1
    End Sub

    Private Function VoutDroop(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        ' High byte first, so with eight characters per byte the first five characters are the top
        ' five bits (the exponent) and the remaining eleven are the mantissa. For example, if
        ' Sbin2Sng gives 4 for the mantissa and 1 for the exponent, the result is 4 × 2^1 × 0.005
        ' / 256 = 0.00015625.
        Dim str1 As String = Byte2Bin(highByte) + Byte2Bin(lowByte)
        Dim mantissa As String = str1.Substring(5)
        Dim exponent As String = str1.Substring(0, 5)
        Dim ff As Single = CSng(Sbin2Sng(mantissa) * Math.Pow(2.0, Sbin2Sng(exponent)) * 0.005 / 256)
        Return ff
    End Function
    Private Function SwitchFrequecny(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        ' Uses the same five-bit exponent and eleven-bit mantissa split as VoutDroop, scaled by
        ' 1000. For example, a mantissa of 500 with exponent 0 gives 500000.
        Dim str1 As String = Byte2Bin(highByte) + Byte2Bin(lowByte)
        Dim mantissa As String = str1.Substring(5)
        Dim exponent As String = str1.Substring(0, 5)
        Dim ff As Single = CSng(Sbin2Sng(mantissa) * Math.Pow(2.0, Sbin2Sng(exponent)) * 1000)
        Return ff
    End Function
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Settings are stored before the registers are written, and the form closes only after the
        ' write attempt and status update.
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub SaveSettings()

        ' Each panel writes into the entry chosen by its own LoopNumber, so the list order does
        ' not matter. CInt on a Decimal rounds half to even (2.5 becomes 2). Fields that need
        ' fractions, such as the ESR, Rpcb, Vin and Vout values, are converted with CSng instead.
        For Each f As SaddlebackPIDUC In listSaddlebackPIDUC
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank1Cap = CInt(f.nudBank1Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank1ESR = CSng(f.nudBank1ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank1ESL = CInt(f.nudBank1ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank1Quantity = CInt(f.nudBank1Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank2Cap = CInt(f.nudBank2Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank2ESR = CSng(f.nudBank2ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank2ESL = CInt(f.nudBank2ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank2Quantity = CInt(f.nudBank2Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank3Cap = CInt(f.nudBank3Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank3ESR = CSng(f.nudBank3ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank3ESL = CInt(f.nudBank3ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank3Quantity = CInt(f.nudBank3Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank4Cap = CInt(f.nudBank4Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank4ESR = CSng(f.nudBank4ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank4ESL = CInt(f.nudBank4ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudBank4Quantity = CInt(f.nudBank4Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudLpcb = CInt(f.nudLpcb.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudRpcb = CSng(f.nudRpcb.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudVin = CSng(f.nudVin.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudVout = CSng(f.nudVout.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).cboHsMosfet = f.cboHsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).cboLsMosfet = f.cboLsMosfet.SelectedIndex


            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).chkPIDTuningOn = f.chkTuningOn.Checked

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudPoleZeroGain = CInt(f.nudPoleZeroGain.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudPole1 = CInt(f.nudPole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudPole2 = CInt(f.nudPole2.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudZero1 = CInt(f.nudZero1.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudZero2 = CInt(f.nudZero2.Value)

            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudKp = CInt(f.nudKp.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudKi = CInt(f.nudKi.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudKd = CInt(f.nudKd.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudKpole1 = CInt(f.nudKpole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber).nudKpole2 = CInt(f.nudKpole2.Value)

        Next


    End Sub

    Private Sub UpdateRegister()

        ' The orange status background works as a busy flag: a second Apply that arrives before it
        ' is reset to white does nothing.
        If Not tssMessage.BackColor = Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Registers are staged with the panel values, rounded by CInt, whatever the connection
            ' state. They are sent to the device only when i2cOK equals 2.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_KP, CInt(f1.nudKp.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_KI, CInt(f1.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_KD, CInt(f1.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_KPOLE1, CInt(f1.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_KPOLE2, CInt(f1.nudKpole2.Value))


            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_KP, CInt(f2.nudKp.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_KI, CInt(f2.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_KD, CInt(f2.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_KPOLE1, CInt(f2.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_KPOLE2, CInt(f2.nudKpole2.Value))


            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                Dim status As Integer = i2cWriteSaddlebackDevice()
                ' Status 0 means success and -1 points to USB. Any other value is reported as a
                ' power or I2C address problem.
                If status = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf status = -1 Then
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

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ' Keeps one help window. A closed window is disposed, so it is recreated; an open one is
        ' only brought to the front.
        If helpBodePlot1 Is Nothing Then
            helpBodePlot1 = New HelpBodePlot
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        ElseIf helpBodePlot1.IsDisposed Then
            helpBodePlot1 = New HelpBodePlot
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        Else
            helpBodePlot1.Focus()
        End If
    End Sub

End Class
