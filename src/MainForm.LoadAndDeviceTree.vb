Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Start"
    ''' <summary>
    ''' Order matters here: the scale factors are set first because the loop controls below are
    ''' placed with them, and the panels must exist before the tree is built and the first timer
    ''' tick reads them.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every layout is scaled by these, from the screen's resolution against 96 dpi.
        Using g As Graphics = Me.CreateGraphics()
            ' For example, a 144 dpi screen gives Xscale 1.5, so the loop controls sit at
            ' CInt(4.5), which is 4, since CInt rounds halves to the even number.
            Xscale = g.DpiX / 96
            Yscale = g.DpiY / 96
        End Using

        InitializeUsbTimer()
        InitManhattanAddressDict()
        InitManhattanStatusMaskAddressDict()

        ' The right-hand side holds one panel per kind of node; only one is shown at a time.
        pnlBoardStatus = NewPanel()
        ' All four panels fill the same area of Panel2, so whichever one is shown covers the
        ' others.
        pnlDevice = NewPanel()
        pnlPMBus = NewPanel()
        pnlSVI3 = NewPanel()

        ' Each of the two loop controls is built once and then reused for every loop shown on its
        ' panel.
        PMBusLoop = New PMBusLoopUC
        PMBusLoop.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
        pnlPMBus.Controls.Add(PMBusLoop)

        SVI3Loop = New SVI3LoopXUC
        SVI3Loop.Location = New Point(CInt(3 * Xscale), CInt(3 * Yscale))
        pnlSVI3.Controls.Add(SVI3Loop)

        ' The loop controls were added while their panels were visible, so their Load has run.
        pnlDevice.Hide()
        pnlPMBus.Hide()
        pnlSVI3.Hide()

        ' Making the main form its Owner keeps the floating status window above the main form and
        ' minimizes it along with the form.
        FloatingStatus = New FloatingStatusForm
        FloatingStatus.Owner = Me

        pnlBoardStatus.Show()
        CurrentPanel = pnlBoardStatus
        ' ActivePanel names the visible panel as text, while CurrentPanel holds the panel itself;
        ' the two are always set together.
        ActivePanel = "Board Status"

        InitializeDevMgr()

        ' The same title is rebuilt in tsbNewDesign, and RedrawBoard later appends "*" to it to
        ' mark unsaved changes.
        If BetaVersion Then
            Me.Text = "#### Beta Still in Development #### BelbeTia Build " & My.Application.Info.Version.Build
        Else
            Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build
        End If
    End Sub

    ''' <summary>
    ''' Builds a white, scrolling panel docked to fill Panel2 and adds it there, so it is visible
    ''' until the caller hides it.
    ''' </summary>
    Private Function NewPanel() As Panel
        Dim pnl As New Panel
        pnl.Dock = DockStyle.Fill
        pnl.AutoScroll = True
        pnl.BackColor = Color.White
        SplitContainer1.Panel2.Controls.Add(pnl)
        Return pnl
    End Function
#End Region

#Region "Status"
    ''' <summary>
    ''' Runs on every tick to copy the polled USB, device and loop values into the status strip, the
    ''' tree and the status cards. It only reads the shared lists and never adds or removes devices.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim i, j As Integer

        If UsbOk Then
            tssUSB.Image = My.Resources.USB_Green
        Else
            tssUSB.Image = My.Resources.USB_Red
        End If
        tssHardware.Text = "HW : " & DonglePN & DongleRev
        tssFirmware.Text = "FW : ver " & CurrentMajorVersion
        tssBusVoltage.Text = BusVoltage
        tssEnable.Text = EnableLevel
        tssI2CSpeed.Text = I2CSpeed

        ' Until InitializeDevMgr has added the root node, only the status strip is updated.
        If trvDeviceMgr.Nodes.Count = 0 Then Exit Sub
        ' The root node is green with USB and gray without it.
        SetNodeImage(trvDeviceMgr.Nodes(0), If(UsbOk, 2, 0))

        ' This relies on the tree's device nodes being in the same order as Device. AddDevice,
        ' MoveDevice and tsmDeleteDevice_Click keep that order.
        For i = 0 To TotalDevice - 1
            Dim deviceNode As TreeNode = trvDeviceMgr.Nodes(0).Nodes(i)
            SetNodeText(deviceNode, Device(i).DeviceText & "::i2c x" & Hex(Device(i).i2cAddress).PadLeft(2, "0"c))
            SetNodeImage(deviceNode, StatusImage(Device(i).i2cOK))

            For j = 0 To Device(i).NumberOfLoops - 1
                Dim loopImage As Integer = StatusImage(Device(i).LoopNumber(j).PMBusOK)
                ' A loop that answers correctly but reports a status word is shown in red. For
                ' example, PMBusOK 2 with StatusWord &H0040 gives image 3.
                If loopImage = 2 And Device(i).LoopNumber(j).StatusWord <> 0 Then loopImage = 3

                ' Brother devices have a single "Register Map" child instead of loop nodes, so
                ' they are skipped. The Count check guards devices that have fewer child nodes
                ' than loops.
                If Device(i).Family <> "Brother" And j < deviceNode.Nodes.Count Then
                    ' A child whose text contains "SVI3" keeps its text and image; the tick never
                    ' overwrites them.
                    If Not deviceNode.Nodes(j).Text.Contains("SVI3") Then
                        SetNodeText(deviceNode.Nodes(j), Device(i).LoopNumber(j).LoopText & "::pmb x" & Hex(Device(i).LoopNumber(j).PMBusAddress).PadLeft(2, "0"c))
                        SetNodeImage(deviceNode.Nodes(j), loopImage)
                    End If
                End If

                ' The status card is filled only when one exists at the device's index.
                If i < DeviceStatus.Count Then
                    With DeviceStatus(i).LoopStatus(j)
                        .Vin = Format(Device(i).LoopNumber(j)(LOOPSTATUS_VIN), "0.0") & " V"
                        .Iin = Format(Device(i).LoopNumber(j)(LOOPSTATUS_IIN), "0.0") & " A"
                        .Vout = Format(Device(i).LoopNumber(j)(LOOPSTATUS_VOUT), "0.000") & " V"
                        .Iout = Format(Device(i).LoopNumber(j)(LOOPSTATUS_IOUT), "0.0") & " A"
                        .Temp = Format(Device(i).LoopNumber(j)(LOOPSTATUS_TEMP), "0") & " C"
                        .Vcc = Format(Device(i).LoopNumber(j)(LOOPSTATUS_VCC), "0.0") & " V"
                        ' The card's title colour follows the tree image: green for good, red for
                        ' a fault, yellow for the wrong device and dark gray otherwise.
                        Select Case loopImage
                            Case 2
                                .TitleColor = Color.LimeGreen
                            Case 3
                                .TitleColor = Color.Red
                            Case 1
                                .TitleColor = Color.Yellow
                            Case Else
                                .TitleColor = Color.DarkGray
                        End Select
                        .Fault = StatusWordText(Device(i).LoopNumber(j).StatusWord)
                        ' Bit 7 of the PMBus OPERATION value is the on/off bit. The power icon
                        ' shows on only for a green or red loop with that bit set, so Operation
                        ' &H80 on a gray loop still shows off.
                        If loopImage >= 2 And (Device(i).LoopNumber(j).Operation And &H80) = &H80 Then
                            .PowerImage = My.Resources.PowerOn
                        Else
                            .PowerImage = My.Resources.PowerOff
                        End If
                    End With
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Tree status image of an i2cOK or PMBusOK value: 0 gray (no answer), 1 yellow (wrong device),
    ''' 2 green (good).
    ''' </summary>
    Private Function StatusImage(ByVal okValue As Integer) As Integer
        ' Any value other than 1 or 2, such as 0, -1 or 3, maps to gray image 0.
        If okValue = 1 Or okValue = 2 Then Return okValue
        Return 0
    End Function

    ''' <summary>
    ''' Joins the STATUS_REG_WORD text of each set bit, from bit 0 upward, one per line. For
    ''' example, &amp;H0041 gives entry 0, a line break, then entry 6. A zero word gives an empty
    ''' string, and TrimEnd drops the last line break.
    ''' </summary>
    Private Function StatusWordText(ByVal statusWord As Integer) As String
        Dim text As String = ""
        For bit As Integer = 0 To 15
            ' STATUS_REG_WORD must hold at least 16 entries, indexed 0 to 15.
            If (statusWord And (1 << bit)) <> 0 Then text &= STATUS_REG_WORD(bit) & vbCrLf
        Next
        Return text.TrimEnd()
    End Function

    ''' <summary>
    ''' The text is assigned only when it differs, so repeated ticks do not reassign unchanged node
    ''' text.
    ''' </summary>
    Private Sub SetNodeText(ByVal node As TreeNode, ByVal text As String)
        If node.Text <> text Then node.Text = text
    End Sub

    ''' <summary>
    ''' Both indices are set together so the node keeps the same image when it is selected.
    ''' </summary>
    Private Sub SetNodeImage(ByVal node As TreeNode, ByVal index As Integer)
        If node.ImageIndex <> index Then
            node.ImageIndex = index
            node.SelectedImageIndex = index
        End If
    End Sub
#End Region

#Region "Board tree"
    ''' <summary>
    ''' Starts the tree with its root node "Board"; devices are added under it.
    ''' </summary>
    Private Sub InitializeDevMgr()
        ' The order of the images fixes the indices used everywhere: 0 gray, 1 yellow, 2 green, 3
        ' red and 4 blue. The list is built only once, because tsbNewDesign calls this again after
        ' clearing the nodes.
        If trvDeviceMgr.ImageList Is Nothing Then
            Dim images As New ImageList
            images.Images.Add(My.Resources.WhiteGray)
            images.Images.Add(My.Resources.WhiteYellow)
            images.Images.Add(My.Resources.WhiteGreen)
            images.Images.Add(My.Resources.WhiteRed)
            images.Images.Add(My.Resources.WhiteBlue)
            trvDeviceMgr.ImageList = images
        End If

        Dim boardNode As New TreeNode("Board")
        ' Every later lookup of the root goes through Nodes("Board"), so this name must not
        ' change.
        boardNode.Name = "Board"
        boardNode.ImageIndex = 0
        boardNode.SelectedImageIndex = 0
        boardNode.ToolTipText = "Green : USB Good" & vbCrLf & "Gray : No USB"
        trvDeviceMgr.Nodes.Add(boardNode)
        trvDeviceMgr.SelectedNode = boardNode
    End Sub

    ''' <summary>
    ''' Adds a device of the part number at the end of the board: its DeviceClass, its status card
    ''' and its tree node with one node per loop (Brother: its register map).
    ''' </summary>
    Private Sub AddDevice(ByVal partNumber As String)
        ' k is the count before the add, so the new device sits at index k in Device, in
        ' DeviceStatus and among the root's children.
        Dim k As Integer = TotalDevice

        Device.Add(New DeviceClass(partNumber))
        DeviceStatus.Add(New DeviceStatusUC(k))
        TotalDevice += 1

        Dim deviceNode As New TreeNode
        deviceNode.Name = "Device" & k.ToString
        ' Hex gives uppercase digits without a prefix, and padding makes two digits, so address 8
        ' reads "::i2c x08".
        deviceNode.Text = Device(k).DeviceText & "::i2c x" & Hex(Device(k).i2cAddress).PadLeft(2, "0"c)
        deviceNode.ImageIndex = 0
        deviceNode.SelectedImageIndex = 0
        deviceNode.ToolTipText = "Green : i2c Good" & vbCrLf & "Yellow : Wrong Device" & vbCrLf & "Gray : No i2c"

        If Device(k).Family = "Brother" Then
            Dim mapNode As New TreeNode("Register Map")
            mapNode.Name = "RegisterMap"
            ' Child nodes get a regular-style font, which trvDeviceMgr_DrawNode uses in place of
            ' the tree's own font.
            mapNode.NodeFont = New Font(trvDeviceMgr.Font, FontStyle.Regular)
            deviceNode.Nodes.Add(mapNode)
        Else
            For i As Integer = 0 To Device(k).NumberOfLoops - 1
                Dim loopNode As New TreeNode
                loopNode.NodeFont = New Font(trvDeviceMgr.Font, FontStyle.Regular)
                loopNode.Name = "Loop" & i.ToString
                loopNode.Text = Device(k).LoopNumber(i).LoopText & "::pmb x" & Hex(Device(k).LoopNumber(i).PMBusAddress).PadLeft(2, "0"c)
                loopNode.ImageIndex = 0
                loopNode.SelectedImageIndex = 0
                loopNode.ToolTipText = "Green : PMBus Good" & vbCrLf & "Red : Fault" & vbCrLf & "Yellow : Wrong Device" & vbCrLf & "Gray : No PMBus"
                deviceNode.Nodes.Add(loopNode)
            Next
        End If

        trvDeviceMgr.Nodes("Board").Nodes.Add(deviceNode)
    End Sub

    ''' <summary>
    ''' Sends CLEAR_FAULTS to every loop of every PMBus device on the board.
    ''' </summary>
    Private Sub clearFaults()
        ' SelectedDeviceIndex is set to each device in turn while its loops are written and is
        ' restored afterwards.
        Dim currentDevice As Integer = SelectedDeviceIndex
        Dim ErrCode As Integer = 0

        For i As Integer = 0 To TotalDevice - 1
            If Device(i).Family <> "Brother" Then
                SelectedDeviceIndex = i
                For j As Integer = 0 To Device(i).NumberOfLoops - 1
                    ' The 7-bit PMBus address is doubled into the 8-bit write form, so &H40
                    ' becomes &H80. An address above &H7F would overflow CByte. A failing loop
                    ' sets ErrCode but does not stop the writes to the remaining loops.
                    If pmbWriteCommand(CByte(Device(i).LoopNumber(j).PMBusAddress * 2), j, PMBusCommandConst.cmdCLEAR_FAULTS) <> 0 Then ErrCode = -1
                Next
            End If
        Next
        SelectedDeviceIndex = currentDevice

        If ErrCode = 0 Then
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        Else
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Shows the board status cards again after the board changed.
    ''' </summary>
    Private Sub RedrawBoard()
        ' Removing every "*" before appending one keeps exactly one unsaved-change mark in the
        ' title.
        Me.Text = Me.Text.Replace("*", "") & "*"
        ' Clearing the selection first makes setting the root a real change, so the tree raises
        ' its selection events even when the root was already selected.
        trvDeviceMgr.SelectedNode = Nothing
        trvDeviceMgr.SelectedNode = trvDeviceMgr.Nodes("Board")
        trvDeviceMgr.Nodes("Board").ExpandAll()
        ' With no devices left, the old status cards are removed and the board status panel is
        ' shown again.
        If TotalDevice = 0 Then
            pnlBoardStatus.Controls.Clear()
            CurrentPanel.Hide()
            pnlBoardStatus.Show()
            CurrentPanel = pnlBoardStatus
            ActivePanel = "Board Status"
        End If
    End Sub

    Private Sub trvDeviceMgr_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles trvDeviceMgr.DrawNode
        ' Draws only the node text, in its own font or the tree's font, and fills the bounds with
        ' the highlight colour when the node is selected.
        Dim nodeFont As Font = If(e.Node.NodeFont, trvDeviceMgr.Font)
        Dim textColor As Color = trvDeviceMgr.ForeColor
        If (e.State And TreeNodeStates.Selected) <> 0 Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            textColor = SystemColors.HighlightText
        End If
        TextRenderer.DrawText(e.Graphics, e.Node.Text, nodeFont, e.Bounds.Location, textColor)
    End Sub

    Private Sub trvDeviceMgr_MouseDown(sender As Object, e As MouseEventArgs) Handles trvDeviceMgr.MouseDown
        If e.Button = MouseButtons.Right Then
            ' A right click also selects the node under the pointer, so the context menu acts on
            ' that node. Level 0 is the board, 1 a device and 2 a loop or register map.
            Dim node As TreeNode = trvDeviceMgr.GetNodeAt(e.X, e.Y)
            If node IsNot Nothing Then
                trvDeviceMgr.SelectedNode = node
                tsmAddDevice.Enabled = (node.Level = 0)
                tsmDeleteDevice.Enabled = (node.Level = 1)
                tsmMoveDeviceUp.Enabled = (node.Level = 1) AndAlso node.Index > 0
                ' A device can move down only if it is not already the last of TotalDevice
                ' entries.
                tsmMoveDeviceDown.Enabled = (node.Level = 1) AndAlso node.Index < TotalDevice - 1
                ' Node.Parent.Index indexes Device because the device nodes follow Device's order.
                ' A Brother's register map node cannot be edited.
                tsmEditTextAddress.Enabled = Not (node.Level = 2 AndAlso Device(node.Parent.Index).Family = "Brother")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every item is enabled again on close, so the menu opened any other way starts with all items
    ''' enabled until MouseDown narrows them.
    ''' </summary>
    Private Sub cmsDevice_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles cmsDevice.Closing
        tsmAddDevice.Enabled = True
        tsmDeleteDevice.Enabled = True
        tsmMoveDeviceUp.Enabled = True
        tsmMoveDeviceDown.Enabled = True
        tsmEditTextAddress.Enabled = True
    End Sub

    Private Sub tsmAddPart_Click(sender As Object, e As EventArgs) Handles tsmIR35220.Click, tsmIR38060.Click, tsmIR38062.Click,
        tsmIR38063.Click, tsmIR38064.Click, tsmIR35221.Click, tsmIR35221R1.Click, tsmIR35219.Click, tsmIR35223.Click,
        tsmXDPE132G5A.Click, tsmXDPE132G5B.Click, tsmXDPE132G5C.Click, tsmXDPE132G5DorH.Click, tsmXDPE162C5.Click, tsmXDPE162G5.Click
        ' The menu item's name after "tsm" is the part number, but for the two that can't be names.
        Dim partNumber As String = CType(sender, ToolStripMenuItem).Name.Substring(3)
        ' The DorH item is mapped to the PN_XDPE132G5DORH constant.
        If sender Is tsmXDPE132G5DorH Then partNumber = PN_XDPE132G5DORH

        AddDevice(partNumber)
        RedrawBoard()
    End Sub

    Private Sub tsmDeleteDevice_Click(sender As Object, e As EventArgs) Handles tsmDeleteDevice.Click
        If trvDeviceMgr.SelectedNode Is Nothing OrElse trvDeviceMgr.SelectedNode.Level <> 1 Then Exit Sub
        Dim k As Integer = trvDeviceMgr.SelectedNode.Index

        ' The timer is stopped while the three lists shrink, so a tick never indexes an entry that
        ' has just been removed.
        StopUsbTimer()
        Device.RemoveAt(k)
        DeviceStatus.RemoveAt(k)
        TotalDevice -= 1
        trvDeviceMgr.Nodes("Board").Nodes.RemoveAt(k)
        ' The selection returns to the first device and loop because the old indices may no longer
        ' exist.
        SelectedDeviceIndex = 0
        SelectedLoopIndex = 0
        RedrawBoard()
        StartUsbTimer()
    End Sub

    Private Sub tsmMoveDeviceUp_Click(sender As Object, e As EventArgs) Handles tsmMoveDeviceUp.Click
        If trvDeviceMgr.SelectedNode Is Nothing OrElse trvDeviceMgr.SelectedNode.Level <> 1 Then Exit Sub
        MoveDevice(trvDeviceMgr.SelectedNode.Index, -1)
    End Sub

    Private Sub tsmMoveDeviceDown_Click(sender As Object, e As EventArgs) Handles tsmMoveDeviceDown.Click
        If trvDeviceMgr.SelectedNode Is Nothing OrElse trvDeviceMgr.SelectedNode.Level <> 1 Then Exit Sub
        MoveDevice(trvDeviceMgr.SelectedNode.Index, 1)
    End Sub

    ''' <summary>
    ''' Swaps device k with its neighbour k + direction in Device, DeviceStatus and the tree.
    ''' </summary>
    Private Sub MoveDevice(ByVal k As Integer, ByVal direction As Integer)
        ' For example, k = 0 with direction -1 gives other = -1, and nothing moves.
        Dim other As Integer = k + direction
        If other < 0 Or other > TotalDevice - 1 Then Exit Sub

        StopUsbTimer()
        Dim movedDevice As DeviceClass = Device(k)
        Device(k) = Device(other)
        Device(other) = movedDevice
        Dim movedStatus As DeviceStatusUC = DeviceStatus(k)
        DeviceStatus(k) = DeviceStatus(other)
        DeviceStatus(other) = movedStatus

        Dim deviceNodes As TreeNodeCollection = trvDeviceMgr.Nodes("Board").Nodes
        Dim movedNode As TreeNode = deviceNodes(k)
        ' Removing the node and inserting it at other swaps it with its neighbour. With k = 1 and
        ' direction 1, the node removed from index 1 goes back in at index 2, after the neighbour
        ' that shifted down to 1.
        deviceNodes.RemoveAt(k)
        deviceNodes.Insert(other, movedNode)
        SelectedDeviceIndex = other
        RedrawBoard()
        StartUsbTimer()
    End Sub

    Private Sub tsmEditTextAddress_Click(sender As Object, e As EventArgs) Handles tsmEditTextAddress.Click
        Dim node As TreeNode = trvDeviceMgr.SelectedNode
        If node Is Nothing Then Exit Sub

        If node.Level = 1 Then
            ' SelectedDeviceIndex is pointed at this device before the combined editor opens.
            SelectedDeviceIndex = node.Index
            Dim frmCombined As New CombinedAddressEditor
            If frmCombined.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Device(node.Index).i2cAddress = frmCombined.i2cAddress
                Device(node.Index).DeviceText = frmCombined.deviceText
                ' A Brother device takes only the i2c address and text from the editor, since it
                ' has no loops.
                If Device(node.Index).Family <> "Brother" Then
                    For i As Integer = 0 To Device(node.Index).NumberOfLoops - 1
                        Device(node.Index).LoopNumber(i).PMBusAddress = frmCombined.pmbusAddress(i)
                        Device(node.Index).LoopNumber(i).LoopText = frmCombined.loopText(i)
                    Next
                End If
                RedrawBoard()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frmCombined.Dispose()
        Else
            ' Level 0 edits only the root node's text. Level 2 edits the loop's text and PMBus
            ' address in Device, and the next timer tick copies them into the node.
            Dim frmText As New TextAddressEditor
            If node.Level = 0 Then
                frmText.NodeText = node.Text
            Else
                SelectedDeviceIndex = node.Parent.Index
                frmText.NodeText = Device(node.Parent.Index).LoopNumber(node.Index).LoopText
                frmText.PMBusAddress = Device(node.Parent.Index).LoopNumber(node.Index).PMBusAddress
                frmText.PMbusEnabled = True
            End If
            If frmText.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If node.Level = 0 Then
                    node.Text = frmText.NodeText
                Else
                    Device(node.Parent.Index).LoopNumber(node.Index).LoopText = frmText.NodeText
                    Device(node.Parent.Index).LoopNumber(node.Index).PMBusAddress = frmText.PMBusAddress
                End If
                RedrawBoard()
            End If
            frmText.Dispose()
        End If
    End Sub
#End Region

#Region "Toolbar"
    Private Sub tsbExpand_Click(sender As Object, e As EventArgs) Handles tsbExpand.Click
        ' TreeViewExpand records which way the button toggles next: collapse the root, or expand
        ' every level.
        If TreeViewExpand Then
            trvDeviceMgr.Nodes("Board").Collapse()
            TreeViewExpand = False
            tsbExpand.ToolTipText = "Expand tree view"
        Else
            trvDeviceMgr.Nodes("Board").ExpandAll()
            TreeViewExpand = True
            tsbExpand.ToolTipText = "Collapse tree view"
        End If
    End Sub

    Private Sub tsbNewDesign_Click(sender As Object, e As EventArgs) Handles tsbNewDesign.Click
        ' The user is asked only when the title carries the unsaved "*". Cancel leaves the board
        ' untouched. Yes saves through the save menu item and then continues with the reset.
        If Me.Text.Contains("*") Then
            Dim result As DialogResult = MessageBox.Show("Do you want to save the current board design first?", "", MessageBoxButtons.YesNoCancel)
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                tsmSaveDesign.PerformClick()
            End If
        End If

        ' The timer is stopped while every shared list and index is reset, and restarted once the
        ' tree and panels are rebuilt.
        StopUsbTimer()
        TotalDevice = 0
        CurrentRegMap = ""
        DeviceChange = False
        Device.Clear()
        DeviceStatus.Clear()
        SelectedDeviceIndex = 0
        SelectedLoopIndex = 0

        CurrentPanel.Hide()
        pnlDevice.Hide()
        pnlPMBus.Hide()
        pnlSVI3.Hide()
        FloatingStatus.Hide()
        ' The tree is cleared and then rebuilt with just the root node; the image list is kept.
        trvDeviceMgr.Nodes.Clear()
        InitializeDevMgr()

        pnlBoardStatus.Controls.Clear()
        pnlBoardStatus.Show()
        CurrentPanel = pnlBoardStatus
        ActivePanel = "Board Status"

        ' Rebuilding the title also drops the unsaved "*".
        If BetaVersion Then
            Me.Text = "#### Beta Still in Development #### BelbeTia Build " & My.Application.Info.Version.Build
        Else
            Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build
        End If
        StartUsbTimer()
    End Sub

    Private Sub tsbReadBoard_Click(sender As Object, e As EventArgs) Handles tsbReadBoard.Click
        ReadBoard()
        tssMessage.Text = "Ready"
    End Sub

    Private Sub tsbLinearFormat_Click(sender As Object, e As EventArgs) Handles tsbLinearFormat.Click
        ' The calculator window comes from LinearCalculatorForm.Instance instead of being created
        ' with New.
        frmLinearCalculator = LinearCalculatorForm.Instance
        frmLinearCalculator.Show()
        frmLinearCalculator.Focus()
    End Sub

    Private Sub tsbSequencing_Click(sender As Object, e As EventArgs) Handles tsbSequencing.Click
        ' An open window is reused; a new one is made only when none exists or the last one was
        ' closed and disposed. The same pattern is used by the three handlers below.
        If frmSequencing Is Nothing OrElse frmSequencing.IsDisposed Then
            frmSequencing = New SequencingForm
            frmSequencing.Show()
        End If
        frmSequencing.Focus()
    End Sub

    Private Sub tsbVout_Click(sender As Object, e As EventArgs) Handles tsbVout.Click
        If frmVout Is Nothing OrElse frmVout.IsDisposed Then
            frmVout = New VoutForm
            frmVout.Show()
        End If
        frmVout.Focus()
    End Sub

    Private Sub tsbLCRipple_Click(sender As Object, e As EventArgs) Handles tsbLCRipple.Click
        If frmInductorCin Is Nothing OrElse frmInductorCin.IsDisposed Then
            frmInductorCin = New CinInductorForm
            frmInductorCin.Show()
        End If
        frmInductorCin.Focus()
    End Sub

    Private Sub tsbI2CBus_Click(sender As Object, e As EventArgs) Handles tsbI2CBus.Click
        If frmI2CBus Is Nothing OrElse frmI2CBus.IsDisposed Then
            frmI2CBus = New i2cBusForm
            frmI2CBus.Show()
        End If
        frmI2CBus.Focus()
    End Sub

    Private Sub btnProgrammer_Click(sender As Object, e As EventArgs) Handles btnProgrammer.Click
        ' The programmer needs at least one device on the board.
        If TotalDevice = 0 Then
            MsgBox("Please add a device first", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The board polling stays off while the programmer is open.
        ProgrammerOn = True
        frmMDP = New MultiDeviceProgrammer
        ' ProgrammerOn stays True for the whole time the modal programmer is open.
        frmMDP.ShowDialog()
        ProgrammerOn = False
    End Sub

    Private Sub tsbIRLogo_Click(sender As Object, e As EventArgs) Handles tsbIRLogo.Click
        Dim frmLogin As New UserLevelForm
        ' The menus are refreshed only when the login dialog returns OK.
        If frmLogin.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShowUserLevelMenus()
        End If
        frmLogin.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the menus and Add Device families that the logged-in user level and customer allow.
    ''' </summary>
    Private Sub ShowUserLevelMenus()
        ' Every designer is also an engineer. For example, "FAE" makes engineer true and designer
        ' false, so the family menus, Sequencing, Vout and I2C show, while SVID, sniffer and
        ' power-user menus hide.
        Dim designer As Boolean = (Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER")
        Dim engineer As Boolean = designer Or Board.UserLevel = "FAE"

        tsmBrother.Visible = engineer
        tsmEvsanor.Visible = engineer
        tsmSaddleback.Visible = engineer
        tsmSugarloaf.Visible = engineer
        tsmSugarloafR0.Visible = engineer
        tsmSugarloafR1.Visible = engineer
        ' Some menus also show for a named customer at any user level, as with "LANLETRA" here and
        ' "AVS" below.
        tsmRangeley.Visible = engineer Or Board.Customer = "LANLETRA"
        tsbSequencing.Visible = engineer
        tsbVout.Visible = engineer
        mnuI2C.Visible = engineer
        mnuIntelSVID.Visible = designer
        tsmSvidSniffer.Visible = designer
        mnuLANLETRA.Visible = designer Or Board.Customer = "LANLETRA"
        mnuPowerUser.Visible = designer
        mnuAVSBus.Visible = designer Or Board.Customer = "AVS"
    End Sub
#End Region

End Class
