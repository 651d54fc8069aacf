Public Class C02UC

    ''' <summary>
    ''' Holds ON_OFF_CONFIG as an 8-character string of "0"/"1", with index 0 as bit 7 and index 7
    ''' as bit 0. setComboBox reads indices 3 to 7, so it must only run after this holds a full 8
    ''' characters.
    ''' </summary>
    Private OnOffConfigString As String = ""
    ''' <summary>
    ''' Each constant is one character, joined into OnOffConfigString. Bit 4 set to "0" means start
    ''' whenever power is present.
    ''' </summary>
    Private POWER_ON As String = "0"
    Private NOT_POWER_ON As String = "1"
    Private OPERATION_CONTROL As String = "1"
    Private NOT_OPEARTION_CONTROL As String = "0"
    Private ENABLE_PIN_CONTROL As String = "1"
    Private NOT_ENABLE__PIN_CONTROL As String = "0"
    Private PIN_ACTIVE_LOW As String = "0"
    Private PIN_ACTIVE_HIGH As String = "1"
    Private SOFT_OFF As String = "0"
    Private HARD_OFF As String = "1"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub comboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOnOffConfigSetting.SelectedIndexChanged
        ' Only indices 2 and 3 use the EN pin, so stop mode and pin polarity only matter for those
        ' settings.
        If cboOnOffConfigSetting.SelectedIndex = 2 Or cboOnOffConfigSetting.SelectedIndex = 3 Then
            cboStopMode.Enabled = True
            cboPinPolarity.Enabled = True
            ' Defaults to Soft Stop, because setOnOffConfigString appends bit 0 only when a stop
            ' mode is selected.
            If cboStopMode.SelectedIndex = -1 Then cboStopMode.SelectedIndex = 0
        Else
            cboStopMode.Enabled = False
            cboPinPolarity.Enabled = False
        End If
    End Sub

    '****************************************************************************************
    'Property: UpdateUC
    'Type: Byte
    'Description:    Set the on/off config byte and update the control 
    '                with its value.
    '****************************************************************************************
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())

            ' Only the first byte is used. The array must have at least one element.
            OnOffConfigString = Byte2Bin(value(0))
            setComboBox()

            ' Families not listed here leave the polarity box's visibility as it was.
            Select Case (GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    cboPinPolarity.Visible = True
                Case "Manhattan"
                    ' For these families setOnOffConfigString always writes bit 1 as active high,
                    ' so the box is hidden.
                    cboPinPolarity.Visible = False
            End Select

            'Clear the read/write indicator
            picRead.Image = Nothing
            ' Clears the icons so a result from the previous device or loop is not shown.
            picWrite.Image = Nothing

        End Set
    End Property

    '****************************************************************************************
    'Subroutine: btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    'Parameters: None
    'Description:    Read button has been pushed. Read the ON_OFF_CONFIG register
    '                of the selected loop.
    '****************************************************************************************
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Holds the 7-bit bus address doubled into its 8-bit form, e.g. 0x20 becomes 0x40.
        Dim Byte0PMBusAddress As Byte
        Dim OnOffConfigByteValue As Byte

        'Peripheral slave address
        Byte0PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear the read/write indicator
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'This read returns only one byte (ON_OFF_CONFIG command)
        OnOffConfigByteValue = pmbReadByte(Byte0PMBusAddress, &H2)

        'Was the read successful? If so show the contents of the on/off config
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            'Convert the hex value from the I2C into bin value to parse it 
            OnOffConfigString = Byte2Bin(OnOffConfigByteValue)
            ' The boxes change only on a successful read. A failed read leaves the earlier
            ' selections in place.
            setComboBox()

        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    '****************************************************************************************
    'Subroutine: btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    'Parameters: None
    'Description:    Write button has been pushed. Write the ON_OFF_CONFIG register
    '                of the selected loop.
    '****************************************************************************************
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Byte0PMBusAddress As Byte
        Dim OnOffConfigByteValue As Byte
        Dim iStatus As Integer
        Dim iWriteStatus As Integer

        'Peripheral slave address
        Byte0PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Clear the read/write icon
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Customize the OnOffConfigString to the UC
        setOnOffConfigString()

        'Change from binary to hexadecimal
        OnOffConfigByteValue = Bin2Byte(OnOffConfigString)

        ' SugarloafR0 needs its TRIM lock cleared and a password accepted before the ON_OFF_CONFIG
        ' write.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Then

            ' Remove TRIM register write protection
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, 0)
            iStatus = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)

            ' Test if password is correct. If not, try again once
            iStatus = i2cReadWord(SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT.Address)
            ' Sends the try-password only when the correct flag reads zero, so it is sent at most
            ' once per write.
            If GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT) = 0 Then
                UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, &HA55A)
                iStatus = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)
            End If

        End If

        'This write sends only one byte (ON_OFF_CONFIG command)
        iStatus = pmbWriteByte(Byte0PMBusAddress, &H2, OnOffConfigByteValue)
        iWriteStatus = iStatus

        ' Puts the lock back and resets the password try after the write, whatever the write
        ' returned.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Then

            ' Add TRIM register write protection
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, 1)
            iStatus = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)

            ' Reset password try.
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, 0)
            iStatus = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)

        End If

        'Was the write successful?
        If iStatus = 0 And iWriteStatus = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    '****************************************************************************************
    'Sub:        setOnOffConfigString
    'Parameters: None
    'Returns:    None
    '
    'Purpose:    This function takes the status of the comboBoxes and based on that it
    '            modified the class variable OnOffConfigString (in bin)
    '
    '****************************************************************************************

    Private Sub setOnOffConfigString()

        '-->Constant values
        OnOffConfigString = "000"

        '-->Setting bit 4:2
        ' cboOnOffConfigSetting has 4 entries corresponding to 4 configurations. 
        Select Case (cboOnOffConfigSetting.SelectedIndex.ToString)
            ' Worked example: index 2 with Active Low and Soft Stop gives "000" & "101" & "0" &
            ' "0" = "00010100", which is 0x14 when read MSB first.
            Case 0  'The device powers up and stars as soon as Vin and Vcc are available
                OnOffConfigString += POWER_ON & NOT_OPEARTION_CONTROL & NOT_ENABLE__PIN_CONTROL
            Case 1 'No_power ON, Respond to Operation on/off only
                OnOffConfigString += NOT_POWER_ON & OPERATION_CONTROL & NOT_ENABLE__PIN_CONTROL
            Case 2 'No_power ON, Respond to EN pin only
                OnOffConfigString += NOT_POWER_ON & NOT_OPEARTION_CONTROL & ENABLE_PIN_CONTROL
            Case 3 'No_power ON, Respond to Operation on/off AND EN pin
                OnOffConfigString += NOT_POWER_ON & OPERATION_CONTROL & ENABLE_PIN_CONTROL
        End Select


        '-->Setting bit 1
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Evsanor" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "EvsanorR1" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Saddleback" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SaddlebackR1" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR1" Or GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Rangeley" Then
            ' This family list is the same as the ones in UpdateUC and CustomizeUC. A family added
            ' to one list must be added to all three.
            Select Case (cboPinPolarity.SelectedIndex)
                Case 0
                    OnOffConfigString += PIN_ACTIVE_LOW
                Case 1
                    OnOffConfigString += PIN_ACTIVE_HIGH
            End Select
        Else
            OnOffConfigString += PIN_ACTIVE_HIGH
        End If

        '-->Setting bit 0
        Select Case (cboStopMode.SelectedIndex)
            ' Bit 0 is taken from cboStopMode even while that box is disabled, so settings 0 and 1
            ' write whatever stop mode is shown.
            Case 0
                OnOffConfigString += SOFT_OFF
            Case 1
                OnOffConfigString += HARD_OFF
        End Select

    End Sub

    '****************************************************************************************
    'Sub:        setComboBox
    'Parameters: None
    'Returns:    None
    '
    'Purpose:    This Sub takes the class variable OnOffConfigString, compares substrings
    '            of it with the pre-defined bit values and sets the comboBoxes accordingly
    '****************************************************************************************

    Private Sub setComboBox()
        '-->Setting bit 4:2
        If OnOffConfigString.Substring(3, 1) = POWER_ON Then
            ' When bit 4 is 0, the setting is 0 whatever bits 3 and 2 hold. Setting SelectedIndex
            ' raises comboBox1_SelectedIndexChanged, but only when the index really changes.
            cboOnOffConfigSetting.SelectedIndex = 0
            cboStopMode.Enabled = False
            cboPinPolarity.Enabled = False
        Else
            ' Both bits are tested first, so the single-bit tests below only see cases where
            ' exactly one of them is set.
            If OnOffConfigString.Substring(4, 2) = OPERATION_CONTROL & ENABLE_PIN_CONTROL Then
                cboOnOffConfigSetting.SelectedIndex = 3
                cboStopMode.Enabled = True
                cboPinPolarity.Enabled = True
            ElseIf OnOffConfigString.Substring(4, 1) = OPERATION_CONTROL Then
                cboOnOffConfigSetting.SelectedIndex = 1
                cboStopMode.Enabled = False
                cboPinPolarity.Enabled = False
            ElseIf OnOffConfigString.Substring(5, 1) = ENABLE_PIN_CONTROL Then
                cboOnOffConfigSetting.SelectedIndex = 2
                cboStopMode.Enabled = True
                cboPinPolarity.Enabled = True
            End If
        End If


        ' Index 6 is bit 1. It is loaded even for families where the polarity box is hidden.
        Select Case (OnOffConfigString.Substring(6, 1))
            Case PIN_ACTIVE_LOW
                cboPinPolarity.SelectedIndex = 0
            Case PIN_ACTIVE_HIGH
                cboPinPolarity.SelectedIndex = 1
        End Select

        ' Index 7 is bit 0. Running the comboBox1 handler earlier may have set Soft Stop, and this
        ' line overwrites that.
        Select Case (OnOffConfigString.Substring(7, 1))
            Case SOFT_OFF
                cboStopMode.SelectedIndex = 0
            Case HARD_OFF
                cboStopMode.SelectedIndex = 1
        End Select

    End Sub

    '****************************************************************************************
    'Sub: CustomizeUC
    'Parameters: None
    'Returns:    None
    '
    'Purpose:    Write a custom Help in the RichTextBox control
    '            for the selected device.
    '****************************************************************************************
    Public Sub CustomizeUC()
        'Clear help text
        txtHelp.Clear()

        ' Families not listed here, such as Manhattan, are left with an empty help box.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The bit layout described here matches the one built by setOnOffConfigString.
                AppendBoldText(txtHelp, "[7:5]")
                AppendRegularText(txtHelp, " - Reserved" & vbCrLf)
                AppendBoldText(txtHelp, "[4]")
                AppendRegularText(txtHelp, " - Sets the default to either operate any time power is present or for the on/off to be controlled by Enable pin and serial bus commands" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "0 : Power conversion will start anytime PVin and Vcc are up without needing the Enable pin to be active and without being commanded to do so by the Operation command. " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "1 : Power conversion does not start until commanded by the Enable pin and OPERATION command (as programmed in bits [3:0])." & vbCrLf + vbCrLf)
                AppendBoldText(txtHelp, "[3]")
                AppendRegularText(txtHelp, " - Controls how the unit responds to commands received via the serial bus " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "0 : The device ignores the on/off portion (bit[7]) of the OPERATION command from serial bus " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "1 To start, the device requires that that the on/off portion (bit[7]) of the OPERATION command is instructing the unit to run. Depending on bit [2], the device may also require the Enable pin to be asserted for the unit to start power conversion : " & vbCrLf + vbCrLf)
                AppendBoldText(txtHelp, "[2]")
                AppendRegularText(txtHelp, " - Controls how the unit responds to the Enable pin " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "0 : Device ignores the Enable pin (on/off controlled only the OPERATION command) " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "1 : Device requires the Enable pin to be asserted to start power conversion. Depending on bit [3], the OPERATION command may also be required to instruct the device to start before the output is energized. " & vbCrLf + vbCrLf)
                AppendBoldText(txtHelp, "[1]")
                AppendRegularText(txtHelp, " - Polarity of the Enable pin." & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "0 : Active low (Pull pin low to start the unit). " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "1 : Active high (Pull high to start the unit) " & vbCrLf + vbCrLf)
                AppendBoldText(txtHelp, "[0]")
                AppendRegularText(txtHelp, " - Enable pin action when commanding the unit to turn off " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "0 : Use the programmed turn off delay TOFF_DELAY and fall time TOFF_FALL " & vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "1 : Turn off the output and stop transferring energy to the output as fast as possible. " & vbCrLf + vbCrLf)
        End Select

        txtHelp.ReadOnly = True
    End Sub

End Class
