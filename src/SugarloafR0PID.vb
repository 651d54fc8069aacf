''' <summary>
''' Hosts two copies of the PID user control, one for each regulator loop, and shows only the one
''' picked in cboLoop. On load it first reads droop and switching frequency for both loops from the
''' device in one batched transfer. That transfer is built in the shared buffer MrwCmdBuffer through
''' the counters MrwBufferIndex, MrwNoCommand and MrwNoReadByte. Apply and OK copy every control
''' value into the Device loop settings, then write the PID gain registers and send them over i2c;
''' OK also closes the form. Help opens one help window and reuses it while it is still open.
''' </summary>
Public Class SugarloafR0PID
#Region "--- Declaration ------------------------------------------------------------------------"
#Region "Data Table Declarations"
    ''' <summary>
    ''' Built with loop argument 0; UpdateRegister writes its gains to the L0 registers.
    ''' </summary>
    Private f1 As SugarloafR0PIDUC
    ''' <summary>
    ''' Built with loop argument 1; UpdateRegister writes its gains to the L1 registers.
    ''' </summary>
    Private f2 As SugarloafR0PIDUC

    ' Saving multiple SugarloafR0 UC's in one list.
    Private listSugarloafR0PIDUC As New List(Of SugarloafR0PIDUC)
    ''' <summary>
    ''' Kept so that repeated Help clicks focus the existing window instead of opening more.
    ''' </summary>
    Private helpBodePlot1 As HelpBodePlot
#End Region
#End Region
#Region "--- Code -------------------------------------------------------------------------------"
#Region "Form Load"
    Private Sub PidGuiForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Device reads come first, so the Device loop data already hold hardware values when the
        ' controls are constructed.
        ReadDeviceSettings()
        ' Open instance of SugarloafR0PID User Control
        f1 = New SugarloafR0PIDUC(0)
        Me.Controls.Add(f1)

        ' Set GUI background color to default color (LemonChiffon)
        f1.BackColor = Color.LemonChiffon
        f1.tabBodePlot.BackColor = Color.LemonChiffon
        f1.tabLoadModel.BackColor = Color.LemonChiffon
        f1.Visible = True

        ' Open instance of SugarloafR0PID User Control
        f2 = New SugarloafR0PIDUC(1)
        Me.Controls.Add(f2)

        ' Set GUI background color to default color (PaleGoldenrod)
        f2.BackColor = Color.PaleGoldenrod
        f2.tabBodePlot.BackColor = Color.PaleGoldenrod
        f2.tabLoadModel.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        ' Create Combo box for loop selection
        AddHandler cboLoop.SelectedIndexChanged, AddressOf Me.cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        cboLoop.Items.Add("Loop 2")
        ' Setting the index fires the selection handler, which sets f1 and f2 visibility; both
        ' must already exist here or the handler would hit Nothing.
        cboLoop.SelectedIndex = 0

        ' Adding User COntrols to List
        listSugarloafR0PIDUC.Add(f1)
        listSugarloafR0PIDUC.Add(f2)
    End Sub
#End Region
#Region "Loop Selector"
    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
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
#End Region
#Region "Read Device Settings"
    ''' <summary>
    ''' Does nothing unless UsbOk, which leaves the Device loop values untouched.
    ''' </summary>
    Private Sub ReadDeviceSettings()
        If UsbOk = True Then
            ' Reset Multiple Read Write byte Settings
            MrwNoReadByte = 0
            MrwBufferIndex = 1
            MrwNoCommand = 0
            ' Initialize parameters for reading and writing from device
            For loopNo As Integer = 0 To 1
                AddWriteByte(loopNo, "PAGE", loopNo)

                AddReadWord(loopNo, "VOUT_DROOP")
                AddReadWord(loopNo, "FREQUENCY_SWITCH")
            Next

            ' Write total number of command to the command buffer
            MrwCmdBuffer(0) = MrwNoCommand

            ' Multiple write and read from USB/i2c device
            ExeMultipleReadWrite(0)

            ' Update loop settings with data read from device
            For loopNo As Integer = 0 To 1
                Dim index As Integer
                index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_DROOP")
                Device(SelectedDeviceIndex).LoopNumber(loopNo).VoutDroop = VoutDroop(MrwCmdBuffer(4 * loopNo), MrwCmdBuffer(4 * loopNo + 1))
                index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "FREQUENCY_SWITCH")
                Device(SelectedDeviceIndex).LoopNumber(loopNo).SwitchFrequency = SwitchFrequecny(MrwCmdBuffer(4 * loopNo + 2), MrwCmdBuffer(4 * loopNo + 3))
            Next
        End If
    End Sub
#Region "Adding Commands to multiple read/write"
    ''' <summary>
    ''' Appends four entries: read address, write length, command code and read length. Callers must
    ''' have reset MrwBufferIndex first, because it only ever advances here.
    ''' </summary>
    Private Sub AddReadWord(ByVal loopNo As Integer, ByVal command As String)
        ' SA with R
        MrwCmdBuffer(MrwBufferIndex) = Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2 + 1
        MrwBufferIndex += 1

        ' Write command length
        MrwCmdBuffer(MrwBufferIndex) = 1
        MrwBufferIndex += 1

        ' Enter Command Code
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1

        ' Read Data length
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1

        ' Increment total number of command, read byte
        MrwNoCommand += 1
        MrwNoReadByte += 2
    End Sub

    ''' <summary>
    ''' Appends four entries, like AddReadWord, but adds nothing to MrwNoReadByte because no data
    ''' comes back.
    ''' </summary>
    Private Sub AddWriteByte(ByVal loopNo As Integer, ByVal command As String, ByVal data As Byte)
        ' SA with W
        MrwCmdBuffer(MrwBufferIndex) = Device(SelectedDeviceIndex).LoopNumber(loopNo).PMBusAddress * 2
        MrwBufferIndex += 1

        ' Write command length
        MrwCmdBuffer(MrwBufferIndex) = 2
        MrwBufferIndex += 1

        ' Enter Command Code
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(SelectedDeviceIndex, SelectedLoopIndex, command)
        MrwBufferIndex += 1

        ' Data
        MrwCmdBuffer(MrwBufferIndex) = data
        MrwBufferIndex += 1

        ' Increment total number of command
        MrwNoCommand += 1
    End Sub
#End Region
    ''' <summary>
    ''' Joins the bytes high then low into a 16-character bit string, assuming Byte2Bin gives 8
    ''' characters per byte. The top 5 bits are the exponent and the other 11 the mantissa, and the
    ''' value is mantissa × 2^exponent (the PMBus LINEAR11 layout).
    ''' </summary>
    Private Function VoutDroop(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim bin As String
        Dim high5Bit As String
        Dim temp As String
        Dim droop As Double

        bin = Byte2Bin(highByte) & Byte2Bin(lowByte)
        high5Bit = bin.Substring(0, 5)
        temp = bin.Substring(5)

        droop = Sbin2Sng(temp) * 2 ^ Sbin2Sng(high5Bit)

        ' Scales the decoded value by 0.005/256, so a decoded 256 gives 0.005. The Double result
        ' is narrowed to Single on return.
        droop = droop * 0.005 / 256

        Return droop
    End Function
    ''' <summary>
    ''' Uses the same 5-bit exponent and 11-bit mantissa decode as VoutDroop, with no droop scaling.
    ''' </summary>
    Private Function SwitchFrequecny(ByVal lowByte As Byte, ByVal highByte As Byte) As Single
        Dim bin As String
        Dim high5Bit As String
        Dim temp As String

        bin = Byte2Bin(highByte) & Byte2Bin(lowByte)
        high5Bit = bin.Substring(0, 5)
        temp = bin.Substring(5)

        Dim swFrequency As Double = Sbin2Sng(temp) * 2 ^ Sbin2Sng(high5Bit)

        ' A decoded value of 400 is returned as 400000.
        Return swFrequency * 1000
    End Function
#End Region
#Region "Button OK"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Same steps as Apply, then closes the form.
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub
#End Region
#Region "Button Cancel"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region
#Region "Button Apply"
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub
#End Region
#Region "Save settings"
    ''' <summary>
    ''' Each control writes into the loop slot named by its own LoopNumber on the selected device.
    ''' The MOSFET combo boxes store SelectedIndex, which is -1 when nothing is selected.
    ''' </summary>
    Private Sub SaveSettings()
        For Each uc As SugarloafR0PIDUC In listSugarloafR0PIDUC
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank1Cap = uc.nudBank1Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank1ESR = uc.nudBank1ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank1ESL = uc.nudBank1ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank1Quantity = uc.nudBank1Quantity.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank2Cap = uc.nudBank2Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank2ESR = uc.nudBank2ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank2ESL = uc.nudBank2ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank2Quantity = uc.nudBank2Quantity.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank3Cap = uc.nudBank3Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank3ESR = uc.nudBank3ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank3ESL = uc.nudBank3ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank3Quantity = uc.nudBank3Quantity.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank4Cap = uc.nudBank4Cap.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank4ESR = uc.nudBank4ESR.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank4ESL = uc.nudBank4ESL.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudBank4Quantity = uc.nudBank4Quantity.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudLpcb = uc.nudLpcb.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudRpcb = uc.nudRpcb.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudVin = uc.nudVin.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudVout = uc.nudVout.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).cboHsMosfet = uc.cboHsMosfet.SelectedIndex
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).cboLsMosfet = uc.cboLsMosfet.SelectedIndex

            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).chkPIDTuningOn = uc.chkTuningOn.Checked

            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudPoleZeroGain = uc.nudPoleZeroGain.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudPole1 = uc.nudPole1.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudPole2 = uc.nudPole2.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudZero1 = uc.nudZero1.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudZero2 = uc.nudZero2.Value

            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudKp = uc.nudKp.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudKi = uc.nudKi.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudKd = uc.nudKd.Value

            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudKpole1 = uc.nudKpole1.Value
            Device(SelectedDeviceIndex).LoopNumber(uc.LoopNumber).nudKpole2 = uc.nudKpole2.Value
        Next
    End Sub
#End Region
#Region "UpdateRegister"
    Private Sub UpdateRegister()
        ' The orange status background marks a write in progress, so a second call during it
        ' returns without doing anything. It is reset to white at the end.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Loop 0
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KP, CInt(f1.nudKp.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KI, CInt(f1.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KD, CInt(f1.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE1, CInt(f1.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE2, CInt(f1.nudKpole2.Value))

            ' Loop 1
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KP, CInt(f2.nudKp.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KI, CInt(f2.nudKi.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KD, CInt(f2.nudKd.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE1, CInt(f2.nudKpole1.Value))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE2, CInt(f2.nudKpole2.Value))

            ' The i2c write is attempted only when i2cOK equals 2; otherwise the status text is
            ' left unchanged.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                Dim I2cOperationStatus As Integer = i2cWriteSugarloafR0Device()
                ' Update GUI
                If I2cOperationStatus = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf I2cOperationStatus = -1 Then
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
#End Region
#Region "Help"
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' A closed form is disposed, so the window is recreated after the user closes it, or on
        ' the first click.
        If (helpBodePlot1 Is Nothing OrElse helpBodePlot1.IsDisposed) Then
            helpBodePlot1 = New HelpBodePlot()
            helpBodePlot1.Show()
            helpBodePlot1.Focus()
        Else
            helpBodePlot1.Focus()
        End If
    End Sub

#End Region
#End Region

End Class
