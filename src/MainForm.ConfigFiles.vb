' Loads, saves and reads the register map of the selected device, choosing the per-family routine
' from the device's Family string. Loading remembers the chosen path, stores the buffer the family
' loader returns and adjusts PMBus command exponents. When AutoWrite and OnlineMode are both set,
' it then writes that buffer to the device over I2C. Saving adjusts the exponents first and then
' hands a save dialog to the family saver. An orange back colour on tssMessage marks a write or
' read in progress, and a new request is ignored while that colour is set.
Imports System.IO
Imports BelbeTia.AD5624R_LDACConstants
Imports BelbeTia.ADT7411Constants
Imports BelbeTia.AlbacoreRegisterList.Albacore
Imports BelbeTia.BoardComponents
Imports BelbeTia.FormatConverter
Imports BelbeTia.ListViewItemComparer
Imports BelbeTia.OP_USB_REG
Imports BelbeTia.PmbusCoefficientListRev15
Imports BelbeTia.RangeleyRegisterList
Imports BelbeTia.SaddlebackR1RegisterList
Imports BelbeTia.SaddlebackRegisterList
Imports BelbeTia.SpeedSimulation
Imports BelbeTia.SpeedVoltage
Imports BelbeTia.SugarloafR1RegisterList
Imports BelbeTia.SugarloafRegisterList
Imports BelbeTia.TeakRegisterList
Imports BelbeTia.Trim


Partial Public Class MainForm
    Inherits Form

#Region " Variables "
#End Region

#Region " Load Configuration File "

    Private Sub LoadConfigFile()
        Dim OFD As New OpenFileDialog
        Dim ErrCode As Integer
        Dim ContinueCode As Integer
        Dim MultiImageFileName(3200) As String
        Dim FictusCfgFileNameAger As Integer
        Dim SugarloafCfgFileNameCPU As String
        Dim SugarloafCfgFileNameMem As String
        Dim SugarloafCfgFileNameFan As String
        Dim SugarloafCfgFileNameSysB As String
        Dim SugarloafCfgFileNameGpu As String
        Dim FileName(15) As String
        Dim lp As New EvsanorMicFileSelector
        Dim FileFilter(15, 3071) As String
        ' The family loader's return value replaces this array. A Nothing return stops the store,
        ' the exponent fix and the auto-write.
        Dim bufferLoadDesign(3071) As String
        With OFD
            .DefaultExt = "txt"
            .Filter = "3-Column Config File (*.txt)|*.txt|Multi-Image Config File(*.mic)|*.mic" & "|All Supported Files (*.txt; *.mic)|*.txt;*.mic|All Files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            ' The dialog also accepts a name that does not exist on disk. Handling that case is
            ' left to the family loader, which receives the dialog itself.
            .CheckFileExists = False
            If recentlyLoadedRegMap <> "" Then
                ' The last loaded path is split at its final backslash. For example,
                ' "C:\maps\a.txt" reopens in folder "C:\maps" with "a.txt" preselected.
                .InitialDirectory = recentlyLoadedRegMap.Substring(0, recentlyLoadedRegMap.LastIndexOf("\"))
                .FileName = recentlyLoadedRegMap.Substring(recentlyLoadedRegMap.LastIndexOf("\") + 1)
            End If
        End With
        ' Nothing changes unless the user confirms with OK. Cancelling leaves recentlyLoadedRegMap
        ' and the device's ConfigFile as they were.
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The path is recorded before the loader runs, so the next dialog opens there even if
            ' loading returns Nothing.
            recentlyLoadedRegMap = OFD.FileName
            Device(SelectedDeviceIndex).ConfigFile = OFD.FileName
            Select Case Device(SelectedDeviceIndex).Family
                Case "SugarloafR0"
                    bufferLoadDesign = LoadSugarloafR0RegisterMap(SelectedDeviceIndex, OFD)
                Case "SugarloafR1"
                    bufferLoadDesign = LoadSugarloafR1RegisterMap(SelectedDeviceIndex, OFD)
                Case "Saddleback"
                    bufferLoadDesign = LoadSaddlebackRegisterMap(SelectedDeviceIndex, OFD)
                Case "SaddlebackR1"
                    bufferLoadDesign = LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, OFD)
                Case "Rangeley"
                    bufferLoadDesign = LoadRangeleyRegisterMap(SelectedDeviceIndex, OFD)
            End Select
            ' The loaders take the dialog object itself rather than a file name, so it is disposed
            ' only after the family call returns.
            OFD.Dispose()
            OFD = Nothing
            If Not bufferLoadDesign Is Nothing Then
                Device(SelectedDeviceIndex).BufferLoadDesign = bufferLoadDesign
                ' Exponents are corrected on the newly stored buffer before any auto-write sends
                ' it to the device.
                FixPMBusCommandExponent(SelectedDeviceIndex)
                If AutoWrite And OnlineMode Then
                    ' If another operation already set the orange busy colour, the auto-write is
                    ' skipped silently and no message is shown.
                    If tssMessage.BackColor <> Color.Orange Then
                        tssMessage.BackColor = Color.Orange
                        tssMessage.Text = "Wait..."
                        ' Writing requires the device's i2cOK value to be exactly 2. Any other
                        ' value goes straight to the Vcc/i2c message.
                        If Device(SelectedDeviceIndex).i2cOK = 2 Then
                            Select Case Device(SelectedDeviceIndex).Family
                                Case "SugarloafR0"
                                    ErrCode = i2cWriteSugarloafR0Device()
                                Case "SugarloafR1"
                                    ErrCode = i2cWriteSugarloafR1Device()
                                Case "Saddleback"
                                    ErrCode = i2cWriteSaddlebackDevice()
                                Case "SaddlebackR1"
                                    ' SaddlebackR1 is written with the same routine as Saddleback,
                                    ' although reading uses a separate SaddlebackR1 routine.
                                    ErrCode = i2cWriteSaddlebackDevice()
                                Case "Rangeley"
                                    ErrCode = i2cWriteRangeleyDevice()
                            End Select
                            If Device(SelectedDeviceIndex).Family = "Rangeley" Then
                                Dim DeviceN As Integer
                                'Rangeley SVI-3 device
                                DeviceN = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.DEVICE_PERSONALITY)
                                If (DeviceN = 3) Or (DeviceN = 4) Or (DeviceN = 5) Then
                                    Dim NumOfLoop As Integer = 1
                                    Dim LoopID As Integer
                                    ' Personality 3 gives two loops, while 4 and 5 give one. For
                                    ' example, DeviceN = 3 runs LoopID 0 and 1 and adds nodes
                                    ' named "Loop0" and "Loop1".
                                    If DeviceN = 3 Then NumOfLoop = 2
                                    For LoopID = 0 To NumOfLoop - 1
                                        Dim fontDevice As New Font(trvDeviceMgr.Font, FontStyle.Regular)
                                        Dim treeNodeDevice As New TreeNode
                                        treeNodeDevice.NodeFont = fontDevice
                                        treeNodeDevice.Name = "Loop" & LoopID.ToString
                                        treeNodeDevice.Text = Device(SelectedDeviceIndex).LoopNumber(LoopID).LoopText & "::SVI3 "
                                        treeNodeDevice.ImageIndex = 0
                                        treeNodeDevice.SelectedImageIndex = 0
                                        treeNodeDevice.ToolTipText = "Blue : SVI3 Good" & vbCrLf & "Yellow : Wrong Device" & vbCrLf & _
                                                                    "Gray : No SVI3"
                                        ' Only direct children of the devNameforSVI3 node are
                                        ' searched. An existing node is removed only when both its
                                        ' name and its text match, so reloading the same map does
                                        ' not duplicate nodes.
                                        For Each oldNode As TreeNode In trvDeviceMgr.Nodes("Board").Nodes(devNameforSVI3).Nodes.Find(treeNodeDevice.Name, False)
                                            If oldNode.Text = treeNodeDevice.Text Then oldNode.Remove()
                                        Next
                                        trvDeviceMgr.Nodes("Board").Nodes(devNameforSVI3).Nodes.Add(treeNodeDevice)
                                    Next
                                End If
                            End If
                            ' ErrCode stays 0 when no write case matched, which reports Ready. A
                            ' value of -1 means a USB problem, and any other non-zero value a
                            ' device supply or I2C problem.
                            If ErrCode = 0 Then
                                tssMessage.Text = "Ready"
                                tssMessage.ForeColor = Color.Black
                            ElseIf ErrCode = -1 Then
                                tssMessage.Text = "Check USB cable connections"
                                tssMessage.ForeColor = Color.Red
                            Else
                                tssMessage.Text = "Check device Vcc and i2c"
                                tssMessage.ForeColor = Color.Red
                            End If
                        Else
                            tssMessage.Text = "Check device Vcc and i2c"
                            tssMessage.ForeColor = Color.Red
                        End If
                        ' Resetting the back colour to white clears the busy marker so later
                        ' writes and reads can run.
                        tssMessage.BackColor = Color.White
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region " Save Configuration File "

    ''' <summary>
    ''' The exponent fix runs before the dialog opens, so the stored register values change even if
    ''' the user cancels.
    ''' </summary>
    Private Sub SaveConfigFile()
        Dim SFD As New SaveFileDialog
        FixPMBusCommandExponent(SelectedDeviceIndex)
        With SFD
            .DefaultExt = "txt"
            .Filter = "3-Column Config File (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"
            ' The save dialog starts from the last loaded map, but saving does not update
            ' recentlyLoadedRegMap.
            If recentlyLoadedRegMap <> "" Then
                .InitialDirectory = recentlyLoadedRegMap.Substring(0, recentlyLoadedRegMap.LastIndexOf("\"))
                .FileName = recentlyLoadedRegMap.Substring(recentlyLoadedRegMap.LastIndexOf("\") + 1)
            End If
        End With
        If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "SugarloafR0"
                    SaveSugarloafR0RegisterMap(SelectedDeviceIndex, SFD)
                Case "SugarloafR1"
                    SaveSugarloafR1RegisterMap(SelectedDeviceIndex, SFD)
                Case "Saddleback"
                    SaveSaddlebackRegisterMap(SelectedDeviceIndex, SFD)
                Case "SaddlebackR1"
                    SaveSaddlebackR1RegisterMap(SelectedDeviceIndex, SFD)
                Case "Rangeley"
                    SaveRangeleyRegisterMap(SelectedDeviceIndex, SFD)
            End Select
        End If
    End Sub

#End Region

#Region " Read Device Registry "

    ''' <summary>
    ''' Reads the selected device's registers through the family read routine and reports the
    ''' outcome in tssMessage. ErrCode starts at 0, so an unmatched family is reported as Ready.
    ''' </summary>
    Private Sub ReadDeviceRegisters()
        Dim ErrCode As Integer = 0
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Reading..."
            ' A missing USB link gives -1. A device whose i2cOK is not 2 gives -2, unless
            ' ForceI2cPMBusOk allows the read anyway.
            If UsbOk Then
                If (Device(SelectedDeviceIndex).i2cOK = 2) Or ForceI2cPMBusOk Then
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "SugarloafR0"
                            ErrCode = i2cReadSugarloafR0Device()
                        Case "SugarloafR1"
                            ErrCode = i2cReadsugarloafR1Device()
                        Case "Saddleback"
                            ErrCode = i2cReadSaddlebackDevice()
                        Case "SaddlebackR1"
                            ErrCode = i2cReadSaddlebackR1Device()
                        Case "Rangeley"
                            ErrCode = i2cReadRangeleyDevice()
                    End Select
                Else
                    ErrCode = -2
                End If
            Else
                ErrCode = -1
            End If
            ' Every branch restores the white back colour, so the busy marker is always released
            ' after a read attempt. This differs from the load path, where a skipped write leaves
            ' the colour unchanged.
            If ErrCode = 0 Then
                tssMessage.BackColor = Color.White
                tssMessage.ForeColor = Color.Black
                tssMessage.Text = "Ready"
            ElseIf ErrCode = -1 Then
                tssMessage.BackColor = Color.White
                tssMessage.ForeColor = Color.Red
                tssMessage.Text = "Check USB cable connections"
            Else
                tssMessage.BackColor = Color.White
                tssMessage.ForeColor = Color.Red
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
            End If
        End If
    End Sub

#End Region

End Class
