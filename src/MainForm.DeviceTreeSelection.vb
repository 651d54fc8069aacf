' Responds to selections in the device tree by choosing which panel the main form shows and
' rebuilding that panel, and it also opens saved design files. The selection handler stops USB
' polling and the PMBus timer, works out the device index from how deep the selected node sits,
' and closes other windows when the device changes. It then builds the board status, device, SVI3,
' PMBus or register map view, and restarts USB polling at the end. Module-level state links these
' steps and the other views: SelectedDeviceIndex, SelectedLoopIndex, CurrentPanel, ActivePanel and
' offlineWarning. Opening a design first offers to save unsaved changes, which are marked by "*"
' in the title.
Imports System.IO
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.GuiUtility
Imports BelbeTia.GuiCommand
Imports BelbeTia.PMBusCommands
Imports BelbeTia.RangeleyRegisterList
Imports BelbeTia.SVI3Commands

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The node's depth selects the view. Level 0 is the board root, level 1 is a device, and level
    ''' 2 is a loop or SVI3 entry under a device.
    ''' </summary>
    Private Sub trvDeviceMgr_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvDeviceMgr.AfterSelect


        ' With no devices, a selection does nothing at all and no timer is stopped or started.
        If TotalDevice <> 0 Then
            StopUsbTimer()  'stop the timer before reading any value
            ' The PMBus timer is turned back on only in the PMBus branch, so every other view
            ' leaves it stopped.
            PMBusLoop.DisableTimer()

            Dim i, j As Integer
            ' The previous index is kept for the check below. Selecting the root leaves
            ' SelectedDeviceIndex unchanged, so it never closes windows.
            Dim currentDeviceIndex As Integer = SelectedDeviceIndex
            'check index to see if the change is occurring on the same device
            If trvDeviceMgr.SelectedNode.Level = 2 Then
                SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Parent.Index
            ElseIf trvDeviceMgr.SelectedNode.Level = 1 Then
                SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Index
            End If

            If currentDeviceIndex <> SelectedDeviceIndex Then
                'reset/remove all open windows upon switching between devices
                Try
                    ' The open forms are copied to a list first, because closing a form changes
                    ' Application.OpenForms and would break a loop run over it directly.
                    Dim formList As New List(Of Form)
                    For Each frm As Form In Application.OpenForms
                        formList.Add(frm)
                    Next

                    For Each frm As Form In formList
                        ' Forms are matched by Name, so only the main form and the floating status
                        ' form survive a device switch.
                        If frm.Name <> "MainForm" And frm.Name <> "FloatingStatusForm" Then
                            frm.Close()
                        End If
                    Next
                Catch ex As Exception
                    'do nothing
                End Try
            End If

            'Paint the corresponding panel.
            If trvDeviceMgr.SelectedNode.Level = 0 Then
                ActivePanel = "Board Status"
                CurrentPanel.Hide()
                ' Counting down keeps each index valid while disposing removes controls from the
                ' collection.
                For k As Integer = pnlBoardStatus.Controls.Count - 1 To 0 Step -1
                    pnlBoardStatus.Controls(k).Dispose()
                Next
                pnlBoardStatus.Controls.Clear()

                ' One status tile is created for each device and stored in DeviceStatus, which
                ' must hold at least TotalDevice entries.
                For i = 0 To TotalDevice - 1
                    'create user control
                    Dim newDeviceStatus As New DeviceStatusUC(i)
                    DeviceStatus(i) = newDeviceStatus

                    ' Tiles sit 155 scaled pixels apart. With Xscale and Yscale at 1, device 2 is
                    ' placed at x = 5 + 155*2 = 315, y = 5.
                    newDeviceStatus.Location = New Point(CInt(5 + 155 * i * Xscale), CInt(5 * Yscale))
                    ' The I2C address is shown as two hex digits. For example, address 10 gives
                    ' "0x0A".
                    DeviceStatus(i).lblTitle.Text = Device(i).DeviceText & "  0x" & Hex(Device(i).i2cAddress).PadLeft(2, "0"c)

                    For j = 0 To Device(i).NumberOfLoops - 1
                        ' Brother loops get no title or arrow, and their voltage and current
                        ' tooltips are relabelled.
                        If Device(i).Family <> "Brother" Then
                            DeviceStatus(i).LoopStatus(j).EnableArrow = True
                            DeviceStatus(i).LoopStatus(j).Title = Device(i).LoopNumber(j).LoopText
                        Else
                            DeviceStatus(i).LoopStatus(j).Title = ""
                            DeviceStatus(i).LoopStatus(j).EnableArrow = False

                            DeviceStatus(i).LoopStatus(j).VoutTooltip = "Vin P"
                            DeviceStatus(i).LoopStatus(j).IoutTooltip = "Vdrv"
                        End If
                    Next
                    pnlBoardStatus.Controls.Add(newDeviceStatus)
                Next

                DeviceChange = False
                pnlBoardStatus.Show()
                CurrentPanel = pnlBoardStatus
                FloatingStatus.Hide()

                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf trvDeviceMgr.SelectedNode.Level = 1 Then
                ActivePanel = "Design Tools"

                CurrentPanel.Hide()
                SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Index

                ' The old device control is dropped and a new one is built for the family. A
                ' family not listed here leaves the panel empty, but CurrentRegMap still takes its
                ' name.
                pnlDevice.Controls.Clear()
                If Device(SelectedDeviceIndex).Family = "Evsanor" Then
                    EvsanorDevice = New EvsanorDeviceUC()
                    EvsanorDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(EvsanorDevice)
                ElseIf Device(SelectedDeviceIndex).Family = "EvsanorR1" Then
                    EvsanorR1Device = New EvsanorR1DeviceUC()
                    EvsanorR1Device.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(EvsanorR1Device)
                ElseIf Device(SelectedDeviceIndex).Family = "Saddleback" Then
                    SaddlebackDevice = New SaddlebackDeviceUC()
                    SaddlebackDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(SaddlebackDevice)
                ElseIf Device(SelectedDeviceIndex).Family = "SaddlebackR1" Then
                    SaddlebackR1Device = New SaddlebackR1DeviceUC()
                    SaddlebackR1Device.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(SaddlebackR1Device)
                ElseIf Device(SelectedDeviceIndex).Family = "SugarloafR0" Then
                    SugarloafR0Device = New SugarloafR0DeviceUC()
                    SugarloafR0Device.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(SugarloafR0Device)
                ElseIf Device(SelectedDeviceIndex).Family = "SugarloafR1" Then
                    SugarloafR1Device = New SugarloafR1DeviceUC()
                    SugarloafR1Device.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(SugarloafR1Device)
                ElseIf Device(SelectedDeviceIndex).Family = "Rangeley" Then
                    RangeleyDevice = New RangeleyDeviceUC()
                    RangeleyDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(RangeleyDevice)
                ElseIf Device(SelectedDeviceIndex).Family = "Brother" Then
                    BrotherDevice = New BrotherDeviceUC()
                    BrotherDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(BrotherDevice)
                ElseIf Device(SelectedDeviceIndex).Family = "Manhattan" Then
                    ManhattanDevice = New ManhattanDeviceUC()
                    ManhattanDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                    pnlDevice.Controls.Add(ManhattanDevice)
                End If

                CurrentRegMap = Device(SelectedDeviceIndex).Family

                pnlDevice.Show()
                CurrentPanel = pnlDevice

                ' The floating status is pointed at the selected device and then shown or hidden
                ' according to the user option.
                FloatingStatus.AddDeviceStatus(SelectedDeviceIndex)
                If ShowFloatingStatus Then
                    FloatingStatus.Show()
                Else
                    FloatingStatus.Hide()
                End If

                ' An i2cOK value of 2 counts as ready. offlineWarning makes this warning appear
                ' only once, until something else clears the flag.
                If UsbOk And Device(SelectedDeviceIndex).i2cOK <> 2 And offlineWarning = False Then
                    MsgBox("I2C connection is not ready for this device. Please connect to the device. If you are attempting to run the GUI in offline mode, please DISCONNECT the dongle and add the device again to load preset values or Load config file now.")
                    offlineWarning = True
                End If

                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf Device(SelectedDeviceIndex).Family <> "Brother" Then
                ' The SVI3 view is chosen only by the node text containing "SVI3".
                If trvDeviceMgr.SelectedNode.Text.Contains("SVI3") Then
                    ActivePanel = "SVI3"
                    CurrentPanel.Hide()
                    ' The loop index is the node's position among its device's children.
                    SelectedLoopIndex = trvDeviceMgr.SelectedNode.Index
                    SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Parent.Index

                    SVI3Loop.PopulateSvi3RegisterListView()

                    pnlSVI3.Show()
                    CurrentPanel = pnlSVI3
                Else
                    ActivePanel = "PMBus"

                    CurrentPanel.Hide()
                    SelectedLoopIndex = trvDeviceMgr.SelectedNode.Index
                    SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Parent.Index

                    If Device(SelectedDeviceIndex).Family = "Rangeley" Then
                        ' The customer setting depends on the Rangeley DEVICE_PERSONALITY
                        ' register. Values above 2 select "LANLETRA", and every other family gets
                        ' an empty string.
                        Dim customer As Integer = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.DEVICE_PERSONALITY)
                        If customer > 2 Then
                            Board.Customer = "LANLETRA"
                        Else
                            Board.Customer = ""
                        End If
                    Else
                        Board.Customer = ""
                    End If

                    ' The sort button's current text decides which loader builds the command list
                    ' for the device family.
                    If (PMBusLoop.ucPMBusCommand.btnSortCommand.Text = "A-Z") Then
                        PMBusLoop.ucPMBusCommand.LoadPMBusCommandSorted(Device(trvDeviceMgr.SelectedNode.Parent.Index).Family)
                    Else
                        PMBusLoop.ucPMBusCommand.LoadPMBusCommand(Device(trvDeviceMgr.SelectedNode.Parent.Index).Family)
                    End If

                    ' The command list must be loaded before it is adjusted, copied into the loop
                    ' view and given status labels.
                    PMBusLoop.ucPMBusCommand.AdjustCommand()
                    PMBusLoop.PopulateCommand()
                    PMBusLoop.AddStatusLabel()

                    ' Each loop keeps its own continuous-read flag. The global EnableReadPMBus and
                    ' the button states are restored from the selected loop's flag.
                    If (EnableLoopReadPMBus(SelectedLoopIndex) = True) Then
                        EnableReadPMBus = True
                        PMBusLoop.btnContinuous.Text = "Stop Updating"
                        PMBusLoop.btnContinuous.BackColor = Color.Orange
                        PMBusLoop.btnReadOnce.Enabled = False
                    Else
                        EnableReadPMBus = False
                        PMBusLoop.btnContinuous.Text = "Continuous Update"
                        PMBusLoop.btnContinuous.BackColor = Color.White
                        PMBusLoop.btnReadOnce.Enabled = True
                    End If

                    ' The timer is started again after the loop's read state is set, so it runs
                    ' with the flag that belongs to this loop.
                    PMBusLoop.EnableTimer()

                    pnlPMBus.Show()

                    ' While telemetry update is off, this message appears every time a PMBus loop
                    ' is opened.
                    If Not CheckBoardStatus Then
                        MsgBox("Telemetry update is disabled, please refresh data by either selecting Enable Telemetry Update in the Options Menu or Click Read Once.")
                    End If

                    CurrentPanel = pnlPMBus
                    ' The basic and all command filters appear only for the Manhattan family.
                    If Device(trvDeviceMgr.SelectedNode.Parent.Index).Family = "Manhattan" Then
                        PMBusLoop.radBasicCommands.Visible = True
                        PMBusLoop.radAllCommands.Visible = True
                    Else
                        PMBusLoop.radBasicCommands.Visible = False
                        PMBusLoop.radAllCommands.Visible = False
                    End If

                    FloatingStatus.AddDeviceStatus(SelectedDeviceIndex)
                    If ShowFloatingStatus Then
                        FloatingStatus.Show()
                    Else
                        FloatingStatus.Hide()
                    End If

                    ' This warning also needs OnlineMode to be False, unlike the device view
                    ' warning.
                    If UsbOk And Device(SelectedDeviceIndex).i2cOK <> 2 And offlineWarning = False And OnlineMode = False Then
                        MsgBox("I2C connection is not ready for this device. Please connect the device OR if attend to run GUI offline, please DISCONNECT the dongle and add device again. If not, please ignore this warning.")
                        offlineWarning = True    'OnlineMode flag control, user may switch between online and offline mode
                    End If

                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                End If
            Else
                ' Brother loop nodes reuse the device control shown at level 1, so the register
                ' map appears for them instead of the PMBus view.
                ActivePanel = "Register Map"

                CurrentPanel.Hide()
                SelectedDeviceIndex = trvDeviceMgr.SelectedNode.Parent.Index

                pnlDevice.Controls.Clear()
                BrotherDevice = New BrotherDeviceUC()
                BrotherDevice.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
                pnlDevice.Controls.Add(BrotherDevice)

                CurrentRegMap = Device(SelectedDeviceIndex).Family

                pnlDevice.Show()
                CurrentPanel = pnlDevice

                FloatingStatus.AddDeviceStatus(SelectedDeviceIndex)
                If ShowFloatingStatus Then
                    FloatingStatus.Show()
                Else
                    FloatingStatus.Hide()
                End If

                If UsbOk And Device(SelectedDeviceIndex).i2cOK <> 2 And offlineWarning = False Then
                    MsgBox("I2C connection is not ready for this device. Please connect to the device. If you are attempting to run the GUI in offline mode, please DISCONNECT the dongle and add the device again to load preset values or Load config file now.")
                    offlineWarning = True
                End If

                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            End If

            ' USB polling restarts on every path once devices exist, whichever view was built.
            StartUsbTimer()
        End If
    End Sub

    ''' <summary>
    ''' Both the menu item and the toolbar button run this handler. A "*" in the title means there
    ''' are unsaved changes. Cancel stops the open, Yes saves through the save menu's click handler
    ''' and then carries on, and No discards the changes.
    ''' </summary>
    Private Sub tsmOpenDesign_Click(sender As Object, e As EventArgs) Handles tsmOpenDesign.Click, tsbOpenDesign.Click
        If Me.Text.Contains("*") Then
            Dim Result As DialogResult = MessageBox.Show("Do you want to save the current board design first?", "", MessageBoxButtons.YesNoCancel)
            If Result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf Result = Windows.Forms.DialogResult.Yes Then
                tsmSaveDesign.PerformClick()
            End If
            ' The unsaved marker is removed before loading, so the new design starts with a clean
            ' title.
            Me.Text = Me.Text.Replace("*", "")
        End If
        LoadSelectedDesign()
    End Sub

    ''' <summary>
    ''' The dialog opens at the last loaded design and sends the chosen file to LoadDesignFile.
    ''' </summary>
    Private Sub LoadSelectedDesign()
        Dim OpenDialog As New OpenFileDialog()

        With OpenDialog
            .DefaultExt = "pcd"
            .Filter = "OpenPower Design Files (*.pcd)|*.pcd|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            ' Because existence is not checked, a typed file name that does not exist still
            ' reaches LoadDesignFile.
            .CheckFileExists = False

            ' When a design was loaded before, the dialog starts in that folder with that file
            ' name already filled in.
            If recentlyLoadedRegMap <> "" Then
                .InitialDirectory = Path.GetDirectoryName(recentlyLoadedRegMap)
                .FileName = Path.GetFileName(recentlyLoadedRegMap)
            End If
        End With

        If OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The path is saved before loading, so the next dialog offers it again even if the
            ' load fails.
            recentlyLoadedRegMap = OpenDialog.FileName
            LoadDesignFile(OpenDialog.FileName)
            OpenDialog.Dispose()
            OpenDialog = Nothing
        End If
    End Sub

End Class
