' Edits PID and load-model settings for the two control loops of the selected device. On load it
' reads droop and switching frequency for both loops in one batched USB multiple read/write, then
' builds two RangeleyPIDUC panels (loop 0 and loop 1) in the same place, and cboLoop chooses which
' one is visible. Apply and OK copy every panel's fields into the shared
' Device(SelectedDeviceIndex).LoopNumber records, write the gain values into word registers, and
' push them over i2c when i2cOK is 2; OK then closes the form. The device table, selection indexes
' and Mrw* buffer and counters all come from the imported modules.
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule

Public Class RangeleyPID
    ''' <summary>
    ''' f1 is the loop 0 panel and f2 the loop 1 panel; cboLoop and UpdateRegister address them by
    ''' field, while SaveSettings walks listRangeleyPIDUC.
    ''' </summary>
    Dim f1 As RangeleyPIDUC
    Dim f2 As RangeleyPIDUC
    Dim listRangeleyPIDUC As New List(Of RangeleyPIDUC)
    Private helpBodePlot1 As HelpBodePlot

    Private Sub PidGuiForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before the panels are created, so droop and switching frequency are already stored
        ' in Device by the time the panels exist.
        ReadDeviceSettings()
        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString & " PID"

        f1 = New RangeleyPIDUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New RangeleyPIDUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index raises SelectedIndexChanged, which reapplies the same f1-shown,
        ' f2-hidden state set above.
        cboLoop.SelectedIndex = 0

        ' Both panels must be in this list, or SaveSettings will not copy their values into
        ' Device.
        listRangeleyPIDUC.Add(f1)
        listRangeleyPIDUC.Add(f2)
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any other index, such as -1 when nothing is selected, hides both panels.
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
    ''' Builds one batch of six commands, three per loop: a PAGE write, then two word reads. Only
    ''' the reads produce bytes, two each, little-endian. After execution, loop i's VOUT_DROOP sits
    ''' at buffer offsets 4i and 4i+1, and its FREQUENCY_SWITCH at 4i+2 and 4i+3. For loop 1 these
    ''' are offsets 4,5 and 6,7.
    ''' </summary>
    Private Sub ReadDeviceSettings()
        ' Without USB nothing is read, and the Device values stay as they were.
        If UsbOk = False Then Return

        ' Entries start at index 1 because index 0 is filled with the command count once every
        ' entry has been added.
        MrwNoReadByte = 0
        MrwBufferIndex = 1
        MrwNoCommand = 0

        For i As Integer = 0 To 1
            AddWriteByte(i, "PAGE", CByte(i)) 'Dummy command
            AddReadWord(i, "VOUT_DROOP")
            AddReadWord(i, "FREQUENCY_SWITCH")
        Next i
        ' MrwNoCommand is 6 here: two loops times one write and two reads.
        MrwCmdBuffer(0) = CByte(MrwNoCommand)
        ExeMultipleReadWrite(0)

        For i As Integer = 0 To 1
            CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
            Device(SelectedDeviceIndex).LoopNumber(i).VoutDroop = VoutDroop(MrwCmdBuffer(4 * i), MrwCmdBuffer(4 * i + 1))

            CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
            Device(SelectedDeviceIndex).LoopNumber(i).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * i + 2), MrwCmdBuffer(4 * i + 3))
        Next i
    End Sub

    ''' <summary>
    ''' Appends a 4-byte entry: the PMBus address shifted left with read bit 1, a byte 1, the
    ''' command code, and 2 meaning read word. Address &amp;H40, for example, gives &amp;H81. Each
    ''' call reserves two read bytes, which fixes the result offsets used in ReadDeviceSettings.
    ''' </summary>
    Private Sub AddReadWord(loopNo As Integer, command As String)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = &H2 'Read Word
        MrwBufferIndex += 1
        MrwNoCommand += 1
        MrwNoReadByte += 2 'A word has 2 bytes
    End Sub

    ''' <summary>
    ''' Appends a 4-byte entry with write bit 0 (address &amp;H40 gives &amp;H80), a byte 2, the
    ''' command code and the data byte. It counts a command but no read bytes, so result offsets are
    ''' unaffected.
    ''' </summary>
    Private Sub AddWriteByte(loopNo As Integer, command As String, data As Byte)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 0)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = &H2
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex += 1
        MrwNoCommand += 1
    End Sub

    ''' <summary>
    ''' Joins high then low byte into a 16-bit binary string. The top 5 bits form the exponent and
    ''' the low 11 the mantissa, each converted by Sbin2Sng, and the result is mantissa * 2^exponent
    ''' * 0.005 / 256. For example, word &amp;H0100 gives exponent 0 and mantissa 256, so 256 * 1 *
    ''' 0.005 / 256 = 0.005.
    ''' </summary>
    Private Function VoutDroop(lowByte As Byte, highByte As Byte) As Single
        Dim bin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim binMant As String = bin.Substring(5)
        Dim binExpo As String = bin.Substring(0, 5)
        Return CSng(Sbin2Sng(binMant) * Math.Pow(2, Sbin2Sng(binExpo)) * 0.005 / 256.0)
    End Function

    ''' <summary>
    ''' Uses the same 5-bit exponent and 11-bit mantissa split, scaled by 1000. For example, word
    ''' &amp;H0190 gives exponent 0 and mantissa 400, so the result is 400000.
    ''' </summary>
    Private Function SwitchFrequecny(lowByte As Byte, highByte As Byte) As Single
        Dim bin As String = Byte2Bin(highByte) & Byte2Bin(lowByte)
        Dim binMant As String = bin.Substring(5)
        Dim binExpo As String = bin.Substring(0, 5)
        Return CSng(Sbin2Sng(binMant) * Math.Pow(2, Sbin2Sng(binExpo)) * 1000)
    End Function

    ''' <summary>
    ''' Stores the panel values into Device before writing registers, then closes. Apply does the
    ''' same without closing, and Cancel closes without touching Device or registers.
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
    ''' Each panel writes into the loop record chosen by its own LoopNumber. Convert.ToInt32 on a
    ''' Decimal rounds to the nearest integer, with ties going to even, so fractional entries are
    ''' rounded and not truncated. Combo boxes store SelectedIndex, which is -1 when nothing is
    ''' selected.
    ''' </summary>
    Private Sub SaveSettings()
        For Each ctrl As RangeleyPIDUC In listRangeleyPIDUC
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank1Cap = Convert.ToInt32(ctrl.nudBank1Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank1ESR = Convert.ToSingle(ctrl.nudBank1ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank1ESL = Convert.ToInt32(ctrl.nudBank1ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank1Quantity = Convert.ToInt32(ctrl.nudBank1Quantity.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank2Cap = Convert.ToInt32(ctrl.nudBank2Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank2ESR = Convert.ToSingle(ctrl.nudBank2ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank2ESL = Convert.ToInt32(ctrl.nudBank2ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank2Quantity = Convert.ToInt32(ctrl.nudBank2Quantity.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank3Cap = Convert.ToInt32(ctrl.nudBank3Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank3ESR = Convert.ToSingle(ctrl.nudBank3ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank3ESL = Convert.ToInt32(ctrl.nudBank3ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank3Quantity = Convert.ToInt32(ctrl.nudBank3Quantity.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank4Cap = Convert.ToInt32(ctrl.nudBank4Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank4ESR = Convert.ToSingle(ctrl.nudBank4ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank4ESL = Convert.ToInt32(ctrl.nudBank4ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudBank4Quantity = Convert.ToInt32(ctrl.nudBank4Quantity.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudLpcb = Convert.ToInt32(ctrl.nudLpcb.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudRpcb = Convert.ToSingle(ctrl.nudRpcb.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudVin = Convert.ToSingle(ctrl.nudVin.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudVout = Convert.ToSingle(ctrl.nudVout.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).cboHsMosfet = ctrl.cboHsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).cboLsMosfet = ctrl.cboLsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudPoleZeroGain = Convert.ToInt32(ctrl.nudPoleZeroGain.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudPole1 = Convert.ToInt32(ctrl.nudPole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudPole2 = Convert.ToInt32(ctrl.nudPole2.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudZero1 = Convert.ToInt32(ctrl.nudZero1.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudZero2 = Convert.ToInt32(ctrl.nudZero2.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudKp = Convert.ToInt32(ctrl.nudKp.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudKi = Convert.ToInt32(ctrl.nudKi.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudKd = Convert.ToInt32(ctrl.nudKd.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudKpole1 = Convert.ToInt32(ctrl.nudKpole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(ctrl.LoopNumber).nudKpole2 = Convert.ToInt32(ctrl.nudKpole2.Value)
        Next
    End Sub

    Private Sub UpdateRegister()
        ' The orange status background acts as a busy flag: while it is set, a new call returns at
        ' once. It goes back to white only at the end of this method.
        If tssMessage.BackColor = Color.Orange Then Return
        tssMessage.BackColor = Color.Orange

        ' Registers are filled straight from the panel controls, not from the Device records: f1
        ' feeds the L0_ registers and f2 feeds the L1_ ones.
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KP, Convert.ToInt32(f1.nudKp.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KI, Convert.ToInt32(f1.nudKi.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KD, Convert.ToInt32(f1.nudKd.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE1, Convert.ToInt32(f1.nudKpole1.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE2, Convert.ToInt32(f1.nudKpole2.Value))

        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KP, Convert.ToInt32(f2.nudKp.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KI, Convert.ToInt32(f2.nudKi.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KD, Convert.ToInt32(f2.nudKd.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE1, Convert.ToInt32(f2.nudKpole1.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE2, Convert.ToInt32(f2.nudKpole2.Value))

        'Update to device via i2c
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            ' Reached only when i2cOK is 2; in every other case only the register values change
            ' and the status text is left as it was. A return of 0 means success, -1 a USB
            ' problem, and any other value a device-side problem.
            Dim err As Integer = UsbCommandModule.i2cWriteRangeleyDevice()
            If err = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf err = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        End If

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path is resolved against the process's current working directory. Any
            ' exception from Process.Start, not only a missing file, shows the same message.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_LoadModelPID.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub
End Class
