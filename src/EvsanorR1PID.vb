''' <summary>
''' A two-loop PID settings form that shows one EvsanorR1PIDUC panel at a time (loop 0 or loop 1),
''' chosen through a combo box. On load it reads droop and switching frequency for both loops in one
''' batched transaction and stores them in the Device model. That batch is built with the shared Mrw
''' variables, so the counters must be reset before AddWriteByte/AddReadWord are called and the
''' command count stored in slot 0 before ExeMultipleReadWrite runs. Apply and OK copy both panels'
''' values into the matching loop records, then stage the PID coefficients as register values and
''' write them over I2C; OK also closes the form.
''' </summary>
Public Class EvsanorR1PID
    Dim f1 As EvsanorR1PIDUC
    Dim f2 As EvsanorR1PIDUC
    ''' <summary>
    ''' SaveSettings walks this list, so each panel is added only after it has been built; the order
    ''' is f1 (loop 0) then f2 (loop 1).
    ''' </summary>
    Dim listEvsanorR1PIDUC As List(Of EvsanorR1PIDUC) = New List(Of EvsanorR1PIDUC)
    Dim helpBodePlot1 As HelpBodePlot

   
    Private Sub PidGuiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Device values are read before either panel is constructed.
        ReadDeviceSettings()
        f1 = New EvsanorR1PIDUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorR1PIDUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index raises SelectedIndexChanged, so f1 ends up visible and f2 hidden
        ' before the panels are added to the list.
        cboLoop.SelectedIndex = 0

        listEvsanorR1PIDUC.Add(f1)
        listEvsanorR1PIDUC.Add(f2)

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

    
    ''' <summary>
    ''' Without a working USB link nothing is read, and the loop records keep their previous droop
    ''' and frequency values.
    ''' </summary>
    Private Sub ReadDeviceSettings()
        If UsbOk Then
            MrwNoReadByte = 0
            MrwBufferIndex = 1
            MrwNoCommand = 0
            Dim i As Integer
            ' Each loop adds one PAGE write and two word reads, giving 6 commands and 8 read bytes
            ' for the two loops.
            For i = 0 To 1
                ' Writing PAGE with the loop number selects that loop, so the two reads that
                ' follow return that loop's values.
                AddWriteByte(i, "PAGE", CByte(i))
                AddReadWord(i, "VOUT_DROOP")
                AddReadWord(i, "FREQUENCY_SWITCH")
            Next
            ' Slot 0 was skipped when MrwBufferIndex started at 1, and it now receives the command
            ' count, here 6.
            MrwCmdBuffer(0) = CByte(MrwNoCommand)
            ExeMultipleReadWrite(0)

            Dim tmpIndex As Integer
            For i = 0 To 1
                tmpIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
                ' The read bytes are taken back from MrwCmdBuffer four per loop, low byte first:
                ' for loop 1, bytes 4 and 5 give droop and bytes 6 and 7 give frequency.
                Device(SelectedDeviceIndex).LoopNumber(i).VoutDroop = VoutDroop(MrwCmdBuffer(4 * i), MrwCmdBuffer(4 * i + 1))
                tmpIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
                Device(SelectedDeviceIndex).LoopNumber(i).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * i + 2), MrwCmdBuffer(4 * i + 3))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends four bytes: the PMBus address shifted left with the low bit set (I2C read), then 1,
    ''' the command code, and 2, which matches the two bytes added to MrwNoReadByte.
    ''' </summary>
    Private Sub AddReadWord(ByVal loopNo As Integer, ByVal command As String)
        MrwCmdBuffer(MrwBufferIndex) = 2 * Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress + 1
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
        MrwNoReadByte = MrwNoReadByte + 2
    End Sub

    ''' <summary>
    ''' Appends four bytes: the address shifted left with the low bit clear (I2C write), then 2, the
    ''' command code and the data byte; no read bytes are counted.
    ''' </summary>
    Private Sub AddWriteByte(ByVal loopNo As Integer, ByVal command As String, ByVal data As Byte)
        MrwCmdBuffer(MrwBufferIndex) = 2 * Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Function VoutDroop(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        ' The high byte's bits come first, so the first five characters are the top five bits of
        ' the word and serve as the exponent, while the remaining eleven are the mantissa, as in
        ' the PMBus linear format.
        Dim tmpBin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim mantissa As String = tmpBin.Substring(5)
        Dim exponent As String = tmpBin.Substring(0, 5)
        ' The value is mantissa × 2^exponent, scaled by 0.005/256.
        Return Sbin2Sng(mantissa) * 2 ^ Sbin2Sng(exponent) * 0.005 / 256
    End Function


    Private Function SwitchFrequecny(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim tmpBin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim mantissa As String = tmpBin.Substring(5)
        Dim exponent As String = tmpBin.Substring(0, 5)
        ' Same split as VoutDroop, scaled by 1000: for example, a mantissa converting to 500 with
        ' exponent 0 gives 500 × 1 × 1000 = 500000.
        Return Sbin2Sng(mantissa) * 2 ^ Sbin2Sng(exponent) * 1000
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Settings are saved before the register write, so the loop records hold the panel values
        ' even when the I2C write fails.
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

    Private Sub SaveSettings()
        For Each f As EvsanorR1PIDUC In listEvsanorR1PIDUC
            ' The panel's own LoopNumber picks the loop record, so each panel writes only to its
            ' own loop.
            With Device(SelectedDeviceIndex).LoopNumber(f.LoopNumber)
                .nudBank1Cap = f.nudBank1Cap.Value
                .nudBank1ESR = f.nudBank1ESR.Value
                .nudBank1ESL = f.nudBank1ESL.Value
                .nudBank1Quantity = f.nudBank1Quantity.Value
                .nudBank2Cap = f.nudBank2Cap.Value
                .nudBank2ESR = f.nudBank2ESR.Value
                .nudBank2ESL = f.nudBank2ESL.Value
                .nudBank2Quantity = f.nudBank2Quantity.Value
                .nudBank3Cap = f.nudBank3Cap.Value
                .nudBank3ESR = f.nudBank3ESR.Value
                .nudBank3ESL = f.nudBank3ESL.Value
                .nudBank3Quantity = f.nudBank3Quantity.Value
                .nudBank4Cap = f.nudBank4Cap.Value
                .nudBank4ESR = f.nudBank4ESR.Value
                .nudBank4ESL = f.nudBank4ESL.Value
                .nudBank4Quantity = f.nudBank4Quantity.Value
                .nudLpcb = f.nudLpcb.Value
                .nudRpcb = f.nudRpcb.Value
                .nudVin = f.nudVin.Value
                .nudVout = f.nudVout.Value
                .cboHsMosfet = f.cboHsMosfet.SelectedIndex
                .cboLsMosfet = f.cboLsMosfet.SelectedIndex
                .chkPIDTuningOn = f.chkTuningOn.Checked
                .nudPoleZeroGain = f.nudPoleZeroGain.Value
                .nudPole1 = f.nudPole1.Value
                .nudPole2 = f.nudPole2.Value
                .nudZero1 = f.nudZero1.Value
                .nudZero2 = f.nudZero2.Value
                .nudKp = f.nudKp.Value
                .nudKi = f.nudKi.Value
                .nudKd = f.nudKd.Value
                .nudKpole1 = f.nudKpole1.Value
                .nudKpole2 = f.nudKpole2.Value
            End With
        Next

    End Sub

    Private Sub UpdateRegister()
        ' An orange status background marks a write in progress; a second call while it is orange
        ' does nothing. The background is set back to white at the end.
        If Not tssMessage.BackColor = Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' The register mapping is fixed rather than list-driven: L0 registers take f1's values
            ' and L1 registers take f2's.
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_KP, f1.nudKp.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_KI, f1.nudKi.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_KD, f1.nudKd.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_KPOLE1, f1.nudKpole1.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_KPOLE2, f1.nudKpole2.Value)


            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_KP, f2.nudKp.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_KI, f2.nudKi.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_KD, f2.nudKd.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_KPOLE1, f2.nudKpole1.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_KPOLE2, f2.nudKpole2.Value)

            ' Unless i2cOK equals 2, the registers are updated only in memory and the status text
            ' is left unchanged.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                Dim errCode As Integer = i2cWriteEvsanorDevice()
                ' A result of 0 means success, -1 points to the USB link, and any other value
                ' points to the device supply or its I2C address.
                If errCode = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf errCode = -1 Then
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
        ' Only one help window is kept: a new one is created only when none exists yet or the
        ' previous one was closed and disposed; otherwise the open one gets focus.
        If helpBodePlot1 Is Nothing OrElse helpBodePlot1.IsDisposed Then
            helpBodePlot1 = New HelpBodePlot
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        Else
            helpBodePlot1.Focus()
        End If
    End Sub
End Class
