''' <summary>
''' Lets the user edit compensation settings for two control loops of the selected device. On load
''' it reads each loop's droop and switching frequency in one batched multi-read/write transaction,
''' when USB is up. It then builds one user control per loop and shows whichever loop the combo box
''' selects. Apply and OK copy both controls' values into the device's per-loop records, then write
''' five gain registers per loop over I2C and report the result in the status strip. The shared Mrw
''' globals must be reset before commands are queued, and the command count must be stored in slot 0
''' before the batch runs.
''' </summary>
Public Class SaddlebackR1PID
    Dim f1 As SaddlebackR1PIDUC
    Dim f2 As SaddlebackR1PIDUC
    ''' <summary>
    ''' Holds both loop controls so SaveSettings can handle them in one pass. It is filled after the
    ''' combo box is set up.
    ''' </summary>
    Dim listSaddlebackR1PIDUC As New List(Of SaddlebackR1PIDUC)
    Dim helpBodePlot1 As HelpBodePlot

    Private Sub PidGuiForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ReadDeviceSettings()

        ' Loop 1 uses index 0 and loop 2 uses index 1, matching the combo box indexes.
        f1 = New SaddlebackR1PIDUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon

        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon

        f1.Visible = True

        f2 = New SaddlebackR1PIDUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod

        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index raises SelectedIndexChanged, which shows f1 and hides f2.
        cboLoop.SelectedIndex = 0

        listSaddlebackR1PIDUC.Add(f1)
        listSaddlebackR1PIDUC.Add(f2)


    End Sub
    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any other index, such as -1 when nothing is selected, hides both loop controls.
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
    ''' For each loop it queues a PAGE write and then two word reads. Each read returns two bytes,
    ''' low byte first, so loop i's results sit at buffer slots 4i to 4i+3. Loop 1, for example,
    ''' uses slots 4 and 5 for droop and 6 and 7 for frequency.
    ''' </summary>
    Private Sub ReadDeviceSettings()

        If UsbOk = False Then
            Exit Sub
        End If
        Dim i As Integer
        Dim cmdIdx As Integer

        ' Slot 0 is kept for the command count, so queuing starts at index 1. The read-byte total
        ' starts at zero.
        MrwNoReadByte = 0
        MrwBufferIndex = 1
        MrwNoCommand = 0

        For i = 0 To 1
            AddWriteByte(i, "PAGE", CByte(i))
            AddReadWord(i, "VOUT_DROOP")
            AddReadWord(i, "FREQUENCY_SWITCH")

        Next i

        ' The count is written only after all commands are queued, because the queuing calls keep
        ' incrementing it.
        MrwCmdBuffer(0) = CByte(MrwNoCommand)

        ExeMultipleReadWrite(0)

        For i = 0 To 1 Step 1

            'VOUT_DROOP
            cmdIdx = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
            Device(SelectedDeviceIndex).LoopNumber(i).VoutDroop = VoutDroop(MrwCmdBuffer(4 * i), MrwCmdBuffer(4 * i + 1))

            'FREQUENCY_SWITCH
            cmdIdx = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
            Device(SelectedDeviceIndex).LoopNumber(i).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * i + 2), MrwCmdBuffer(4 * i + 3))

        Next

    End Sub
    ''' <summary>
    ''' Queues a four-byte entry: the address shifted left with the low bit set, 1, the command
    ''' code, and 2 for the bytes to read. An address of 64 gives 129, while an address above 127
    ''' overflows CByte.
    ''' </summary>
    Private Sub AddReadWord(loopNo As Integer, command As String)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex = MrwBufferIndex + 1

        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex = MrwBufferIndex + 1

        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex = MrwBufferIndex + 1

        ' Each read adds one command and two expected result bytes.
        MrwNoCommand = MrwNoCommand + 1
        MrwNoReadByte = MrwNoReadByte + 2

    End Sub
    ''' <summary>
    ''' Queues a write entry: the address shifted left with the low bit clear, 2 for the command and
    ''' data bytes, the command code, and the data. It adds no expected read bytes.
    ''' </summary>
    Private Sub AddWriteByte(loopNo As Integer, command As String, data As Byte)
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
    ''' The high byte comes first in the joined bit string. Its first five characters are the
    ''' exponent field and the rest the mantissa field, giving mantissa × 2^exponent × 0.005 / 256.
    ''' For example, a mantissa of 512 and an exponent of -1 give 256 × 0.005 / 256 = 0.005.
    ''' </summary>
    Private Function VoutDroop(lowByte As Byte, highByte As Byte) As Single
        Dim s1 As String
        Dim s2 As String

        s1 = Byte2Bin(highByte) + Byte2Bin(lowByte)

        s2 = s1.Substring(5)
        s1 = s1.Substring(0, 5)

        VoutDroop = CSng(Sbin2Sng(s2) * (2 ^ Sbin2Sng(s1)) * 0.005 / 256)

    End Function
    ''' <summary>
    ''' Uses the same field split as VoutDroop but scales by 1000. A mantissa of 400 and an exponent
    ''' of 0 give 400000.
    ''' </summary>
    Private Function SwitchFrequecny(lowByte As Byte, highByte As Byte) As Single
        Dim s1 As String
        Dim s2 As String

        s1 = Byte2Bin(highByte) + Byte2Bin(lowByte)

        s2 = s1.Substring(5)
        s1 = s1.Substring(0, 5)

        SwitchFrequecny = CSng(Sbin2Sng(s2) * (2 ^ Sbin2Sng(s1)) * 1000)
    End Function
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes without saving, so the Device records and registers keep their earlier values.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub
    ''' <summary>
    ''' Copies each control into the loop record picked by its LoopNumber. Convert.ToInt32 on a
    ''' Decimal rounds to the nearest integer with ties to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private Sub SaveSettings()
        For Each uc As SaddlebackR1PIDUC In listSaddlebackR1PIDUC
            With Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber)
                .nudBank1Cap = Convert.ToInt32(uc.nudBank1Cap.Value)
                .nudBank1ESR = Convert.ToSingle(uc.nudBank1ESR.Value)
                .nudBank1ESL = Convert.ToInt32(uc.nudBank1ESL.Value)
                .nudBank1Quantity = Convert.ToInt32(uc.nudBank1Quantity.Value)
                .nudBank2Cap = Convert.ToInt32(uc.nudBank2Cap.Value)
                .nudBank2ESR = Convert.ToSingle(uc.nudBank2ESR.Value)
                .nudBank2ESL = Convert.ToInt32(uc.nudBank2ESL.Value)
                .nudBank2Quantity = Convert.ToInt32(uc.nudBank2Quantity.Value)
                .nudBank3Cap = Convert.ToInt32(uc.nudBank3Cap.Value)
                .nudBank3ESR = Convert.ToSingle(uc.nudBank3ESR.Value)
                .nudBank3ESL = Convert.ToInt32(uc.nudBank3ESL.Value)
                .nudBank3Quantity = Convert.ToInt32(uc.nudBank3Quantity.Value)
                .nudBank4Cap = Convert.ToInt32(uc.nudBank4Cap.Value)
                .nudBank4ESR = Convert.ToSingle(uc.nudBank4ESR.Value)
                .nudBank4ESL = Convert.ToInt32(uc.nudBank4ESL.Value)
                .nudBank4Quantity = Convert.ToInt32(uc.nudBank4Quantity.Value)
                .nudLpcb = Convert.ToInt32(uc.nudLpcb.Value)
                .nudRpcb = Convert.ToSingle(uc.nudRpcb.Value)
                .nudVin = Convert.ToSingle(uc.nudVin.Value)
                .nudVout = Convert.ToSingle(uc.nudVout.Value)
                ' SelectedIndex is -1 when no MOSFET is chosen, and that value is stored as is.
                .cboHsMosfet = uc.cboHsMosfet.SelectedIndex
                .cboLsMosfet = uc.cboLsMosfet.SelectedIndex

                .chkPIDTuningOn = uc.chkTuningOn.Checked
                .nudPoleZeroGain = Convert.ToInt32(uc.nudPoleZeroGain.Value)
                .nudPole1 = Convert.ToInt32(uc.nudPole1.Value)
                .nudPole2 = Convert.ToInt32(uc.nudPole2.Value)
                .nudZero1 = Convert.ToInt32(uc.nudZero1.Value)
                .nudZero2 = Convert.ToInt32(uc.nudZero2.Value)

                .nudKp = Convert.ToInt32(uc.nudKp.Value)
                .nudKi = Convert.ToInt32(uc.nudKi.Value)
                .nudKd = Convert.ToInt32(uc.nudKd.Value)
                .nudKpole1 = Convert.ToInt32(uc.nudKpole1.Value)
                .nudKpole2 = Convert.ToInt32(uc.nudKpole2.Value)
            End With
        Next
    End Sub
    ''' <summary>
    ''' An orange status background works as a busy flag, so a second call while one is running
    ''' returns at once. Loop 0 registers come from f1 and loop 1 registers from f2.
    ''' </summary>
    Private Sub UpdateRegister()
        ' The flag is cleared to white only at the end of the method, so the early return depends
        ' on the method reaching that point.
        If tssMessage.BackColor = Color.Orange Then Exit Sub
        tssMessage.BackColor = Color.Orange

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KP, Convert.ToInt32(f1.nudKp.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KI, Convert.ToInt32(f1.nudKi.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KD, Convert.ToInt32(f1.nudKd.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE1, Convert.ToInt32(f1.nudKpole1.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE2, Convert.ToInt32(f1.nudKpole2.Value))

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KP, Convert.ToInt32(f2.nudKp.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KI, Convert.ToInt32(f2.nudKi.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KD, Convert.ToInt32(f2.nudKd.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE1, Convert.ToInt32(f2.nudKpole1.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE2, Convert.ToInt32(f2.nudKpole2.Value))

        ' The device is written only when i2cOK is 2. Otherwise the register values are updated
        ' locally and the message text stays unchanged.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            ' The return value 0 means success and -1 points to the USB link. Any other value
            ' points to device power or the I2C address.
            Select Case i2cWriteSaddlebackDevice()
                Case 0
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                Case -1
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Case Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select
        End If
        tssMessage.BackColor = Color.White

    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Keeps a single help window. It is recreated only after the user has closed it, which
        ' disposes it, and is otherwise just brought to the front.
        If helpBodePlot1 Is Nothing OrElse helpBodePlot1.IsDisposed Then
            helpBodePlot1 = New HelpBodePlot()
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        Else
            helpBodePlot1.Focus()
        End If
    End Sub

End Class
