Option Explicit On
Imports System.IO
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports System.Math
Imports System.Threading

'====================================================================================================
'
' MainForm class.
'
' DESCRIPTIONS:
' =============
' This includes the main form and controls.
'
'====================================================================================================
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Description:  Callback of Main Menu Items.  Clicking the Item will call these functions"
    '-----------------------------------------------------------------------------------------------
    '  Name :  tsmAVSEmulator_Click
    '
    '  Purpose:  Call AVSBus Emulator form
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsmAVSEmulator_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles tsmAVSEmulator.Click

        ' The emulator opens without further checks only for these two user levels. Other users
        ' need the SVID002 dongle and a supported device that has been read.
        If (Board.UserLevel = "POWERUSER") Or (Board.UserLevel = "ICDESIGN") Then
            'Only POWERUSER and ICDESIGN can use this function because this is Lab only function
            '-----------------------------------------------
            '       Display AVSBus Emulator form
            'only open one form window for this instance.
            '------------------------------------------------
            If ((frmAVSBus Is Nothing) OrElse (frmAVSBus.IsDisposed)) Then
                'Update all PMBus registers
                ReadingAllPMBusDevices()
                'call AVSbus_emulator form
                frmAVSBus = New AVSEmulator
                frmAVSBus.Show()
                'Set the focus to the AVSBus Emulator form
                frmAVSBus.Focus()
            Else
                'Set the focus to the AVSBus Emulator form
                frmAVSBus.Focus()
            End If
        Else

            If (DonglePN = "SVID002") Then
                'If you have an AVSBus board and AVSBus Emulator 
                If (TotalDevice > 0) AndAlso (Device(SelectedDeviceIndex).i2cOK = 2) Then
                    'Update the new readback value
                    Dim retVal As Integer
                    If Device(SelectedDeviceIndex).Family = "Evsanor" Then
                        retVal = i2cReadEvsanorDevice()
                    ElseIf Device(SelectedDeviceIndex).Family = "EvsanorR1" Then
                        retVal = i2cReadEvsanorR1Device()
                    ElseIf Device(SelectedDeviceIndex).Family = "Saddleback" Then
                        retVal = i2cReadSaddlebackDevice()
                    ElseIf Device(SelectedDeviceIndex).Family = "SaddlebackR1" Then
                        retVal = i2cReadSaddlebackR1Device()
                    ElseIf Device(SelectedDeviceIndex).Family = "SugarloafR0" Then
                        retVal = i2cReadSugarloafR0Device()
                    ElseIf Device(SelectedDeviceIndex).Family = "SugarloafR1" Then
                        retVal = i2cReadsugarloafR1Device()
                    ElseIf Device(SelectedDeviceIndex).Family = "Rangeley" Then
                        retVal = i2cReadRangeleyDevice()
                    Else
                        ' A family not listed here gives -1 and ends at the connect message below
                        ' without a read.
                        retVal = -1 'Not supported device
                    End If

                    '---------------------------------------------------
                    '       Display Emulator form
                    'only open one form window for this instance.
                    '---------------------------------------------------
                    If (retVal = 0) Then

                        ' The product ID is compared as a two-character hex string. The Evsanor
                        ' register map address is used whatever the device family.
                        If (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "6A") _
                            Or (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "6C") _
                            Or (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "76") _
                            Or (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "7C") _
                            Or (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "8D") _
                            Or (Device(SelectedDeviceIndex).Buffer(EvsanorRegisterList.Evsanor.PRODUCT_ID.Address) = "8E") Then

                            'AVSBus Emulator
                            If ((frmAVSBus Is Nothing) OrElse (frmAVSBus.IsDisposed)) Then
                                'Update all PMBus registers
                                ReadingAllPMBusDevices()
                                'call AVSBus_emulator form
                                frmAVSBus = New AVSEmulator
                                frmAVSBus.Show()
                                'Set the focus to the AVSBus Emulator form
                                frmAVSBus.Focus()
                            Else
                                'Set the focus to the AVSBus Emulator form
                                frmAVSBus.Focus()
                            End If
                        Else
                            MsgBox("You need to connect to an Pelrebex AVSBus device.")
                        End If
                    Else
                        MsgBox("You need to connect to an Pelrebex AVSBus device.")
                    End If
                Else
                    MsgBox("You need to select to an Pelrebex AVSBus device.")
                End If
            Else
                MsgBox("You need an AVSBus emulator ")
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    '  Name :  tsbFirmwareUpgrade_Click
    '
    '  Purpose:  Update Dongle Firmware
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsbFirmwareUpgrade_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles tsbFirmwareUpgrade.Click
        Dim Download As New DownloadForm
        If MsgBox("Are you sure you want to update the firmware?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' The hex file must sit in the application folder and be named after the current
            ' dongle part number, so a different dongle needs its own file.
            DongleHexFile = Application.StartupPath & "\" & DonglePN & "_PowIRCenter.hex"

            'set the hex file number to download form
            Download.SetHexFile = DongleHexFile

            'Firmware file is existed
            If File.Exists(DongleHexFile) Then
                ' The download dialog runs only when the file exists; otherwise the user is told
                ' which file is missing.
                Download.ShowDialog()
            Else
                MsgBox(String.Concat(DonglePN, "_PowIRCenter.hex is missing"), MsgBoxStyle.Critical)
            End If
        End If
    End Sub
#End Region

#Region "Description:  TOP MENU TOOL BAR.  Clicking the Item will call these functions"
    '-----------------------------------------------------------------------------------------------
    '  Name :  tsbPopulateDevice_Click
    '
    '  Purpose:  Detect the board using I2C device.
    '             
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsbPopulateDevice_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles tsbPopulateDevice.Click

        ' i2cScanAddress (One Byte Read): set parameter Is DevList_Return
        ' ScanBuffer : is a global array variable that stores all i2c address result
        ' DoNotShowScanOptionAgain: Show ScanBusOption window to ask where to start scan device
        '   
        ' When All I2C  device are found, the ScanBuffer value will set to 1, otherwise, 0.

        Dim ScanResult(127) As ScanDevices
        Dim deviceCount As Integer = 0
        Dim ReservedArray() As Byte = {&H40, &H41, &H42, &H43, &H44, &H45, &H46, &H47, &H70, &H71, &H72, &H73, &H74, &H75, &H76, &H77}
        Dim retVal As Integer
        '  Check to see if the Tasks flow chart is done or not
        ' IF the runTaskFlow is enabled, RunTastFlowTimer is blocked.  It's opposite.
        Timer1.Enabled = False  'can not enable it later or your RunTaskFlowCtrltimer will not be blocked.

        'Check for multiple inits
        'If there's already an i2cScanInProgress skip the rest of this
        If tssMessage.BackColor = Color.Orange Then
            Exit Sub
        Else
            'Mark the scan in progress so we don't have multple DEVMAnager Inits
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = ""

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''' DO SCAN HERE ''''''''''''''''''''''''''
            Dim ScanOption = New ScanBusOption
            ' When the option dialog is suppressed, SkipReservedAddresses keeps whatever value it
            ' had from earlier.
            If DoNotShowScanOptionAgain = False Then        'Show ScanBusOption to ask user skip if possible
                ScanOption.ShowDialog()
                If ScanOption.DialogResult = Windows.Forms.DialogResult.OK Then
                    SkipReservedAddresses = True
                Else
                    SkipReservedAddresses = False
                End If
            End If

            'reset ScanBuffer and read it again.
            'for i2cScanAddress function, we pass Scanbuffer address (byRef), 
            'reference to UpdateScanBuffer function array

            'call UpdateScanBuffer does the I2CScan and returns the global array ScanBuffer(0 to 127) for found devices
            'this function also sets ScanModeActive to false
            retVal = I2cScanAddress(SkipReservedAddresses)

            'Check to see if UpdateScanBuffer returns an error (ie: usb is disconnected)
            'if retVal is Not 0 error was returned
            If retVal = -1 Then
                tssMessage.Text = "Error: check USB connections"
                tssMessage.ForeColor = Color.Red

            Else
                ' Need to display the populating the device on tree
                ' this piece of code should be done in the worst. For saddlebrook dongle,
                ' it takes more than 30 second to doing this when USB cable is un-plug.
                '------------------------------------------------------------------------
                'Use a loop to search ScanBuffer array for found i2c addresses. mPMBus represents our i2c address
                'this will fill out ScanResult array and deviceCount will reflect the number of devices found
                For mPMBus As Integer = 127 To 0 Step -1
                    ' The scan runs from 127 down to 0, so ScanResult, and then the device tree,
                    ' is ordered from the highest i2c address to the lowest. ScanResult has 128
                    ' slots, enough for every address.
                    If (ScanBuffer(mPMBus) = 1) And ValidPartNumber(mPMBus) Then
                        'keep track of how many devices were found
                        'we need to actually create a new instance of the object
                        ScanResult(deviceCount) = New ScanDevices   'we need to create instances of the object inside the array
                        ScanResult(deviceCount).i2cAddress = mPMBus 'set the address

                        'Now check the LoopAddress for valid info
                        'The logic here was slightly flawed as it would incorrectly clear i2cAddresses stored in the ScanBuffer.
                        'Modified to correct this issue.
                        'we also changed the logic to set ScanResults(devicecount).pmbAddress1 if a pmbus address was found in the ScanBuffer
                        'ScanBuffer is where firmware is storing pmbus addresses if it found a pmbus address
                        'It will not return the if our i2cAddress or pmbAddress1 is 0, we know to skip
                        'If pmbAddress1 does not = 0, we are guaranteed that the i2cAddress is not 0
                        If (ScanBuffer(256 + mPMBus)) Then
                            ' ScanBuffer holds several 128-entry sections for each address: 0-127
                            ' found flags, 128+ part ID, 256+ and 384+ the PMBus addresses, 512+
                            ' silicon version. A PMBus address that belongs to this device has its
                            ' found flag cleared, so it is not listed again as a separate device.
                            ' For example, i2c 0x60 with PMBus 0x40 zeroes ScanBuffer(0x40), and
                            ' the scan skips 0x40 later. The scan runs downward, so only addresses
                            ' below the current one can be skipped this way.
                            ScanBuffer(ScanBuffer(256 + mPMBus) Mod 128) = 0
                        End If
                        ' A zero entry means no second PMBus address, and the If skips it.
                        If (ScanBuffer(384 + mPMBus)) Then
                            ScanBuffer(ScanBuffer(384 + mPMBus) Mod 128) = 0
                        End If

                        ' Mod 128 keeps the value to a 7-bit address, so 0xC0 becomes 0x40; 0
                        ' still means no address was reported.
                        ScanResult(deviceCount).pmbAddress1 = CByte(ScanBuffer(256 + mPMBus) Mod 128)
                        ScanResult(deviceCount).pmbAddress2 = CByte(ScanBuffer(384 + mPMBus) Mod 128)

                        ScanResult(deviceCount).siliconVersion = ScanBuffer(512 + mPMBus)
                        ScanResult(deviceCount).PartNumber = IDtoPN(ScanBuffer(128 + mPMBus), ScanResult(deviceCount).siliconVersion)

                        Select Case ScanResult(deviceCount).PartNumber
                            Case "XDPE132G5A", "XDPE132G5B", "XDPE132G5C", "XDPE132G5D", "XDPE132G5H", "XDPE132G5D/H"
                                If ScanResult(deviceCount).siliconVersion = 0 Then
                                    ScanResult(deviceCount).PartNumber = "XDPE132G5A"
                                ElseIf ScanResult(deviceCount).siliconVersion = 1 Then
                                    ScanResult(deviceCount).PartNumber = "XDPE132G5B"

                                ElseIf ScanResult(deviceCount).siliconVersion = 2 Then
                                    ScanResult(deviceCount).PartNumber = "XDPE132G5C"
                                ElseIf ScanResult(deviceCount).siliconVersion = 3 Then
                                    '   Need to read the CNFG_GPR_0 register to find the Flavor
                                    Dim CnfgGpo As Integer = 1
                                    ' At silicon version 3 the flavor cannot be told from the ID
                                    ' alone, so it comes from a live register read. A result other
                                    ' than 1 or 2 gives the combined name.
                                    CnfgGpo = I2cReadReg(CByte(mPMBus), SugarloafR1RegisterList.SugarloafR1.CNFG_GPR_0.Address)
                                    Select Case CnfgGpo
                                        Case 1
                                            ScanResult(deviceCount).PartNumber = "XDPE132G5D"
                                        Case 2
                                            ScanResult(deviceCount).PartNumber = "XDPE132G5H"
                                        Case Else
                                            ScanResult(deviceCount).PartNumber = "XDPE132G5D/H"
                                    End Select

                                End If

                            ' These part numbers keep the name returned by IDtoPN unchanged.
                            Case "XDPE162C5", "XDPE162G5"


                            Case "IR35221"
                                If ScanResult(deviceCount).siliconVersion = 1 Then
                                    ScanResult(deviceCount).PartNumber = "IR35221R1"
                                End If

                            Case "IR35219"
                                If ScanResult(deviceCount).siliconVersion = 0 Then
                                    ScanResult(deviceCount).PartNumber = "IR35219R0"
                                End If
                            Case Else
                        End Select

                        ' Only addresses that pass the check above use a ScanResult slot, so
                        ' deviceCount is the number of valid devices.
                        deviceCount += 1
                    End If
                Next  '8 bits
                'Populate the device onto the form
                If (deviceCount > 0) Then
                    PopulateDevice(deviceCount, ScanResult)
                End If

                'Finish the Populate the board
                tssMessage.ForeColor = Color.Black
                ReadBoard()
                ' Report Status
                tssMessage.Text = "Ready"
            End If

            Timer1.Enabled = True

            tssMessage.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Reads all the register values to the RAM for all devices on board.
    ''' </summary>
    Private Sub ReadBoard()
        If TotalDevice > 0 Then
            trvDeviceMgr.SelectedNode = trvDeviceMgr.Nodes(0)
            ' The read routines take no device argument. SelectedDeviceIndex is moved to i
            ' before each call and stays on the last device when the loop ends.
            For i As Integer = 0 To TotalDevice - 1
                SelectedDeviceIndex = i
                ' Report progress to the Message bar
                tssMessage.Text = "Reading registers ... " & Format((i + 1) / TotalDevice, "0%")
                ' Families not listed here are not read. Read return values are ignored here.
                Select Case Device(i).Family
                    Case "Evsanor"
                        i2cReadEvsanorDevice()
                    Case "EvsanorR1"
                        i2cReadEvsanorR1Device()
                    Case "Saddleback"
                        i2cReadSaddlebackDevice()
                    Case "SaddlebackR1"
                        i2cReadSaddlebackR1Device()
                    Case "SugarloafR0"
                        i2cReadSugarloafR0Device()
                    Case "SugarloafR1"
                        i2cReadsugarloafR1Device()
                    Case "Rangeley"
                        i2cReadRangeleyDevice()
                    Case "Manhattan"
                        i2cReadAllRegister()
                    Case "Brother"
                        i2cReadBrotherDevice()
                End Select
            Next
        End If
    End Sub
#End Region

    '-----------------------------------------------------------------------------
    ' Name: PopulateDevice
    'Purpose: 
    'Wrapper function to simplify syncing back to scanned values
    'it will call the appropriate funcitons based on the family type
    '
    '------------------------------------------------------------------------------
    Private Sub PopulateDevice(ByVal i2cCount As Integer, ByVal scanDevice() As ScanDevices)
        Dim Tip As String
        Dim result As DialogResult
        Dim CountPMBSLave As Integer
        Dim k As Integer = 0
        'i2cCount is equal to the number of devices

        'Save design first
        '-----------------
        If Text.Contains("*") Then      'If the title is changed, we should save design
            result = MessageBox.Show("Do you want to save the current board design first?", "", MessageBoxButtons.YesNoCancel)
            If (result = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            ElseIf (result = Windows.Forms.DialogResult.Yes) Then
                tsmSaveDesign.PerformClick()
            Else
                'do nothing result = Windows.Forms.DialogResult.No
            End If
            If BetaVersion = True Then
                Me.Text = "#### Beta Still in Development #### BelbeTiaBuild " & My.Application.Info.Version.Build
            Else
                Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build
            End If
        End If

        ' Cleared so that changes made while the tree is rebuilt are not treated as user edits.
        RegisterModified = False    'we're starting updating the register and we don't want any eventHandler respond because it's auto by BuildDeviceMgr, not by user
        'Graphical Part of the Smart power manager
        '------------------------------------------

        CountPMBSLave = 0

        ' The USB timer is off while the Device list and status panels are rebuilt, and restarts
        ' only at the end of this method.
        StopUsbTimer()
        Try
            'clear all register data
            TotalDevice = 0
            'Instantly save all register data to the file by default, set CurrentRegMap to blank so it won't check for previous save status
            CurrentRegMap = ""
            DeviceChange = False        'set the device not changed
            Device.Clear()
            DeviceStatus.Clear()        'Delete all controls for UI

            'hide the UC that don't show up, then show it if it's clicked
            CurrentPanel = pnlBoardStatus
            pnlDevice.Hide()
            pnlPMBus.Hide()

            trvDeviceMgr.Nodes.Clear()
            'Build device management
            ' read the dongle to populate the customize board on tree and device status UC.
            InitializeDevMgr()

            'Add i2c Slave Address into Board Manager
            For k = 0 To i2cCount - 1
                AddDevice(scanDevice(k).PartNumber)
                Device(k).i2cAddress = scanDevice(k).i2cAddress
                Device(k).SiliconVersion = scanDevice(k).siliconVersion
                Select Case Device(k).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley", "Manhattan"      'Managhattan start supportiing
                        For i As Integer = 0 To Device(k).NumberOfLoops - 1
                            ' Every loop of the device gets the first PMBus address; the second
                            ' address is not used here.
                            Device(k).LoopNumber(i).PMBusAddress = scanDevice(k).pmbAddress1
                        Next
                    Case Else
                End Select
                ' The address is shown as two hex digits, e.g. 0x0A gives "::i2c x0A".
                trvDeviceMgr.Nodes(0).Nodes(k).Text = Device(k).DeviceText & "::i2c x" & Hex(Device(k).i2cAddress).PadLeft(2, "0")
                Select Case Device(k).Family
                    Case "Evsanor", "EvsanorR1", "Manhattan", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"      'Managhattan start supportiing
                        For i As Integer = 0 To Device(k).NumberOfLoops - 1
                            trvDeviceMgr.Nodes(0).Nodes(k).Nodes(i).Text = Device(k).LoopNumber(i).LoopText & "::pmb x" & Hex(Device(k).LoopNumber(i).PMBusAddress).PadLeft(2, "0")
                        Next
                    Case Else
                End Select
            Next
        Catch ex As Exception

        Finally

        End Try


        ' Set root node and expand that branch
        trvDeviceMgr.SelectedNode = trvDeviceMgr.Nodes.Item("Board")
        TreeViewExpand = True
        trvDeviceMgr.SelectedNode.ExpandAll()

        ' The old status controls are removed before new ones are added, so panels are not
        ' stacked.
        pnlBoardStatus.Controls.Clear()

        'Populate the deviceStatus control
        For k = 0 To TotalDevice - 1
            Dim DeviceSummaryStatus As New DeviceStatusUC(k)    'Create a new instace of the UC (User Control)
            DeviceStatus(k) = DeviceSummaryStatus               'Store the instance into the array
            ' Panels are placed 155 units apart, scaled by Xscale; e.g. k = 2 and Xscale = 1 gives
            ' X = 5 + 310 = 315.
            DeviceSummaryStatus.Location = New Point(5 + (151 + 3 + 1) * k * Xscale, 5 * Yscale)
            DeviceStatus(k).lblTitle.Text = Device(k).DeviceText & "  0x" & Hex(Device(k).i2cAddress).PadLeft(2, "0")
            For i As Integer = 0 To Device(k).NumberOfLoops - 1
                ' Panels for the "Brother" family have no title and no arrow, and their two
                ' tooltips are relabeled.
                If Device(k).Family <> "Brother" Then
                    DeviceStatus(k).LoopStatus(i).Title = Device(k).LoopNumber(i).LoopText
                    DeviceStatus(k).LoopStatus(i).EnableArrow = True
                Else
                    DeviceStatus(k).LoopStatus(i).Title = ""
                    DeviceStatus(k).LoopStatus(i).EnableArrow = False
                    DeviceStatus(k).LoopStatus(i).VoutTooltip = "Vin P"
                    DeviceStatus(k).LoopStatus(i).IoutTooltip = "Vdrv"
                End If

            Next
            pnlBoardStatus.Controls.Add(DeviceSummaryStatus)

        Next
        ' Set Toolbar and update title, reset current panel
        pnlBoardStatus.Show()
        CurrentPanel = pnlBoardStatus
        ' The board status panel is shown and recorded as active so that later panel switching
        ' starts from it.
        ActivePanel = "Board Status"

        'Restart the Usb Timer
        StartUsbTimer()

    End Sub

#Region "Description:  Debug.  Early version of debugging GUI output as well as sync up all devicces"
    '-----------------------------------------------------------------------------------------------
    '  Name : tsmMivolinDebug_Click
    '
    '  Purpose:  Debug Mivolin register Map
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsmMivolinDebug_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles tsmMivolinDebug.Click
        MivolinDebug.Show()

    End Sub

#End Region


#Region "Description:  Options.  Allows user to determine if user wants to create the configuration file as data entry"
    '-----------------------------------------------------------------------------------------------
    '  Name :  tsmAutoWritesConfigFile_Click
    '
    '  Purpose:  Clicking auto write config file.
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsmAutoWritesConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    '-----------------------------------------------------------------------------------------------
    '  Name :  tsmAutomaticallyWriteConfigFileAfterLoading_Click
    '
    '  Purpose:  Clicking auto write config file  
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub tsmAutomaticallyWriteConfigFileAfterLoading_Click(ByVal sender As System.Object, _
                                                                  ByVal e As System.EventArgs) _
                                                                  Handles tsmAutomaticallyWriteConfigFileAfterLoading.Click
        ' AutoWrite follows the menu check state after each click.
        If tsmAutomaticallyWriteConfigFileAfterLoading.Checked Then
            AutoWrite = True
        Else
            AutoWrite = False
        End If
    End Sub
#End Region


#Region "Description:  SVID  and SVID advance tool.  Clicking it will make the same situation"
    '-----------------------------------------------------------------------------------------------
    '  Name :  SVIDReadRegisterToolStripMenuItem_Click
    '
    '  Purpose:  Use SVID002 dongle to open the SVID register map.
    '  Inputs :  sender ,e as EventArgs
    '  Outputs:  None
    '-----------------------------------------------------------------------------------------------
    Private Sub SVIDReadRegisterToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                        ByVal e As System.EventArgs) Handles SVIDReadRegisterToolStripMenuItem.Click

        If (DonglePN = "SVID002") Then
            SvidRegMapControls.Show()
        Else

            MsgBox("You need an SVID002 dongle to use this feature.")
        End If

    End Sub

#End Region

#Region "Description:  Options.  Allows user to automatically upload the last design it had open"
    Private Sub tsmLoadPreviousDesignWhenGUIStarts_Click(ByVal sender As System.Object, _
                                                         ByVal e As System.EventArgs) _
                                                         Handles tsmLoadPreviousDesignWhenGUIStarts.Click
        If tsmLoadPreviousDesignWhenGUIStarts.Checked = True Then
            AutoLoadFormerDesign = True
        Else
            AutoLoadFormerDesign = False
        End If
    End Sub

    Private Sub tsmShowRegisterMapFirstWhenGUIStarts_Click(ByVal sender As System.Object, _
                                                           ByVal e As System.EventArgs) _
                                                           Handles tsmShowRegisterMapFirst.Click
        If tsmShowRegisterMapFirst.Checked = True Then
            ShowRegisterMapFirst = True
        Else
            ShowRegisterMapFirst = False
        End If

    End Sub

#End Region

End Class
