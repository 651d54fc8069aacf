Public Class SugarloafR1PID
    Dim f1 As SugarloafR1PIDUC
    Dim f2 As SugarloafR1PIDUC
    ''' <summary>
    ''' SaveSettings walks this list; it is filled only after both panels are created.
    ''' </summary>
    Dim listSugarloafR1PIDUC As New List(Of SugarloafR1PIDUC)
    Dim helpBodePlot1 As HelpBodePlot


    ''' <summary>
    ''' ReadDeviceSettings runs before the panels are built, so the droop and frequency read from
    ''' the board are already in Device when each SugarloafR1PIDUC is created.
    ''' </summary>
    Private Sub PidGuiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'call each 2 loop, read out updated values from device
        ReadDeviceSettings()


        ' The argument 0 or 1 is the loop index; UpdateRegister pairs f1 with the L0 registers and
        ' f2 with L1.
        f1 = New SugarloafR1PIDUC(0) ' I can pass something to the constructor if I want
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        'I will need to load the other UserControl programatically too as I need to reuse it for each loop
        f2 = New SugarloafR1PIDUC(1) ' I can pass something to the constructor if I want
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        'This ComboBox will let me navigate the loops
        AddHandler cboLoop.SelectedIndexChanged, AddressOf Me.cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")


        ' Setting the index raises SelectedIndexChanged, so f1 and f2 must already exist here.
        cboLoop.SelectedIndex = 0 'Points to the first unit in the list

        ' This List will help saving user changes. It's easier to manipulate data in a list
        listSugarloafR1PIDUC.Add(f1)
        listSugarloafR1PIDUC.Add(f2)


    End Sub 'PidGuiForm_Load

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' A SelectedIndex of -1 falls to the last branch and hides both panels.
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

        ' Without USB nothing is read, and the stored droop and frequency stay as they were.
        If UsbOk Then
            ' Initialize global variables
            MrwNoReadByte = 0
            ' Slot 0 is reserved for the command count, which is stored after all commands are
            ' queued, so the first command goes in slot 1.
            MrwBufferIndex = 1
            MrwNoCommand = 0

            ' The PAGE write must be queued before each loop's reads so they address that loop's
            ' page. Each command takes four slots, so the two loops fill slots 1 to 24.
            For loopNumber = 0 To 1


                '********** Page Select (0x00) Command **********
                'update command buffer for each pmbus command read
                AddWriteByte(loopNumber, "PAGE", loopNumber)


                AddReadWord(loopNumber, "VOUT_DROOP")
                AddReadWord(loopNumber, "FREQUENCY_SWITCH")

            Next loopNumber

            ' Create sequence of commands in buffer and initiate write/read operation with the board
            MrwCmdBuffer(0) = MrwNoCommand

            ' Initiate read operation: this USB call reads the entire array
            ExeMultipleReadWrite(0)


            ' Parse command results: process the read buffer, convert and update screen
            For loopNumber = 0 To 1


                ' Read VOUT_DROOP: byte 0-1 ; Sng16
                Dim loopNo As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
                ' Responses land from index 0 in command order, two bytes per read word and none
                ' for the PAGE writes. Loop n therefore occupies bytes 4n to 4n+3, so loop 1 droop
                ' is in bytes 4-5 and its frequency in bytes 6-7. Adding or reordering AddReadWord
                ' calls shifts these offsets.
                Device(SelectedDeviceIndex).LoopNumber(loopNumber).VoutDroop = VoutDroop(MrwCmdBuffer(4 * loopNumber), MrwCmdBuffer(4 * loopNumber + 1))

                ' Read FREQUENCY_SWITCH: byte 2-3 ; Sng11
                loopNo = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
                Device(SelectedDeviceIndex).LoopNumber(loopNumber).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * loopNumber + 2), MrwCmdBuffer(4 * loopNumber + 3))


            Next loopNumber

        End If

    End Sub

    Private Sub AddReadWord(ByVal loopNo As Integer, ByVal command As String)
        ' The 7-bit PMBus address shifted left with the low bit set gives the I2C read address;
        ' address 0x40 becomes 0x81.
        MrwCmdBuffer(MrwBufferIndex) = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1
        MrwBufferIndex += 1

        ' Number of char to read: 2
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex += 1

        ' Pass PMBus command
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1

        ' Number of byte returned: 2
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1

        ' Increase number of total commands and response byten
        MrwNoCommand += 1
        ' Only reads add to MrwNoReadByte. AddWriteByte adds none, which keeps the response
        ' offsets in ReadDeviceSettings at four bytes per loop.
        MrwNoReadByte += 2
    End Sub

    Private Sub AddWriteByte(ByVal loopNo As Integer, ByVal command As String, ByVal data As Byte)
        ' Shifting left with the low bit clear gives the I2C write address; 0x40 becomes 0x80.
        MrwCmdBuffer(MrwBufferIndex) = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 'will always be w
        MrwBufferIndex += 1

        ' Number of char to read: 2
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1

        ' Pass PMBus command
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1

        'write the data
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex += 1

        ' Increase number of total commands and response bytes
        MrwNoCommand += 1

    End Sub


    '********** Read 2-Byte response ***************

    ' VOUT_DROOP: byte 0-1 ; Sng16
    Private Function VoutDroop(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim binStr As String
        Dim mantissaStr As String
        Dim exponentStr As String

        ' Convert to 10-bit 2's complement
        binStr = Byte2Bin(highByte) & Byte2Bin(lowByte)
        ' The Substring offsets assume Byte2Bin returns exactly eight characters per byte, so
        ' binStr has 16. The top five bits are the exponent and the low eleven are the mantissa.
        ' Example: high 0x01, low 0x00 gives exponent 0 and mantissa 256, so 256 * 1 * 0.005 / 256
        ' = 0.005.
        mantissaStr = binStr.Substring(5)
        exponentStr = binStr.Substring(0, 5)

        ' Return value = 0.005 * 2^Exponent (5-bit) * Mantissa (11-bit)
        Return Sbin2Sng(mantissaStr) * (2 ^ Sbin2Sng(exponentStr)) * 0.005 / 256
    End Function

    'FREQUENCY_SWITCH: byte 2-3 ; Sng11
    Private Function SwitchFrequecny(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim binStr As String
        Dim mantissaStr As String
        Dim exponentStr As String

        ' Convert to 10-bit 2's complement
        binStr = Byte2Bin(highByte) & Byte2Bin(lowByte)
        ' Example: high 0x01, low 0x90 gives exponent 0 and mantissa 400, returned as 400 * 1 *
        ' 1000 = 400000.
        mantissaStr = binStr.Substring(5)
        exponentStr = binStr.Substring(0, 5)

        ' Return value = 1000 * 2^Exponent (5-bit) * Mantissa (11-bit)
        Return Sbin2Sng(mantissaStr) * (2 ^ Sbin2Sng(exponentStr)) * 1000
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        ' OK saves and writes before closing. Cancel closes without saving, so edits made since
        ' the last Apply are lost.
        Me.Close()

    End Sub 'btnOk_Click

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub 'btnCancel_Click

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        SaveSettings()
        UpdateRegister()


    End Sub 'btnApply_Click

    Private Sub SaveSettings()

        For Each s In listSugarloafR1PIDUC

            ' Each panel is saved to the loop slot given by its own LoopNumber, so list order does
            ' not matter. Convert.ToInt32 rounds decimal values to the nearest integer, with ties
            ' going to even.
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank1Cap = Convert.ToInt32(s.nudBank1Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank1ESR = Convert.ToSingle(s.nudBank1ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank1ESL = Convert.ToInt32(s.nudBank1ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank1Quantity = Convert.ToInt32(s.nudBank1Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank2Cap = Convert.ToInt32(s.nudBank2Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank2ESR = Convert.ToSingle(s.nudBank2ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank2ESL = Convert.ToInt32(s.nudBank2ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank2Quantity = Convert.ToInt32(s.nudBank2Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank3Cap = Convert.ToInt32(s.nudBank3Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank3ESR = Convert.ToSingle(s.nudBank3ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank3ESL = Convert.ToInt32(s.nudBank3ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank3Quantity = Convert.ToInt32(s.nudBank3Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank4Cap = Convert.ToInt32(s.nudBank4Cap.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank4ESR = Convert.ToSingle(s.nudBank4ESR.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank4ESL = Convert.ToInt32(s.nudBank4ESL.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudBank4Quantity = Convert.ToInt32(s.nudBank4Quantity.Value)

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudLpcb = Convert.ToInt32(s.nudLpcb.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudRpcb = Convert.ToSingle(s.nudRpcb.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudVin = Convert.ToSingle(s.nudVin.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudVout = Convert.ToSingle(s.nudVout.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).cboHsMosfet = s.cboHsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).cboLsMosfet = s.cboLsMosfet.SelectedIndex

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).chkPIDTuningOn = s.chkTuningOn.Checked

            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudPoleZeroGain = Convert.ToInt32(s.nudPoleZeroGain.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudPole1 = Convert.ToInt32(s.nudPole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudPole2 = Convert.ToInt32(s.nudPole2.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudZero1 = Convert.ToInt32(s.nudZero1.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudZero2 = Convert.ToInt32(s.nudZero2.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudKp = Convert.ToInt32(s.nudKp.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudKi = Convert.ToInt32(s.nudKi.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudKd = Convert.ToInt32(s.nudKd.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudKpole1 = Convert.ToInt32(s.nudKpole1.Value)
            Device(SelectedDeviceIndex).LoopNumber(s.LoopNumber).nudKpole2 = Convert.ToInt32(s.nudKpole2.Value)

        Next


    End Sub

    Private Sub UpdateRegister()

        'If the buttons are clicked again of button by default, by accident for the same set of values, we won't go through this again.
        If tssMessage.BackColor <> Color.Orange Then
            ' Orange marks a write in progress; while it shows, repeated OK or Apply calls skip
            ' the whole update. It has to be set back to white at the end, or every later call is
            ' skipped.
            tssMessage.BackColor = Color.Orange
            ' Be careful!!!! Set Int32 and not Sng as the PMBus numbers
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KP, Convert.ToInt32(f1.nudKp.Value))
            ' All ten register values are updated before any device write is attempted.
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KI, Convert.ToInt32(f1.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KD, Convert.ToInt32(f1.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, Convert.ToInt32(f1.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, Convert.ToInt32(f1.nudKpole2.Value))

            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KP, Convert.ToInt32(f2.nudKp.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KI, Convert.ToInt32(f2.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KD, Convert.ToInt32(f2.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1, Convert.ToInt32(f2.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2, Convert.ToInt32(f2.nudKpole2.Value))


            ' USB call iff the user clicks apply and a board is plugged in
            If Device(SelectedDeviceIndex).i2cOK = 2 Then

                ' The device is written only when i2cOK is 2. Otherwise only the register values
                ' change and the status text is left as it was.
                Dim rtnCode As Integer = 0
                rtnCode = i2cWriteSugarloafR1Device()

                If rtnCode = 0 Then
                    ' Return value = 0 => operation completed successfully
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black

                ElseIf rtnCode = -1 Then
                    ' Return value =-1 => USB communication error: board reset
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red

                Else
                    ' Return value > 0 => PMBus communication error: PMBus address does not exist
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If

            End If

            tssMessage.BackColor = Color.White

        End If


    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path resolves against the current working directory, and any failure to
            ' open is reported as a missing file.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_LoadModelPID.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try

    End Sub
End Class
