''' <summary>
''' The Torritix system commands (the torritix codes of PMBusCommandConst), each shown on its D
''' panel, which reads the device itself. The designer partial builds the code box, command list and
''' sort button; "123" lists by code, "A-Z" by name.
''' </summary>
Public Class TorritixPMBusCommandUC

    ''' <summary>
    ''' Parallel arrays: entry i of the codes, names and panels describes one command, so adding or
    ''' removing a command must change all three at the same index.
    ''' </summary>
    Private ReadOnly commandCodes() As Integer = {torritixSVID_PMBUS_CONTROL, torritixREAD_VOUT_TELEMETRY, torritixPMBUS_SVID_VOUT_OFFSET,
        torritixVOUT_LOADLINE_DROOP, torritixPHASE_SHED_CONTROL, torritixVOUT_PEAK, torritixVOUT_VALLEY, torritixIOUT_PEAK,
        torritixSVID_IOUT_OFFSET, torritixSVID_PWR_IN_OFFSET, torritixPOWER_STAGE_VENDOR_ID, torritixPEAK_IOUT_WITH_VOUT}
    Private ReadOnly commandNames() As String = {"SVID_PMBUS_CONTROL", "READ_VOUT_TELEMETRY", "PMBUS_SVID_VOUT_OFFSET",
        "VOUT_LOADLINE_DROOP", "PHASE_SHED_CONTROL", "VOUT_PEAK", "VOUT_VALLEY", "IOUT_PEAK",
        "SVID_IOUT_OFFSET", "SVID_PWR_IN_OFFSET", "POWER_STAGE_VENDOR_ID", "PEAK_IOUT_WITH_VOUT"}
    Private ReadOnly commandPanels() As UserControl = {New DD2UC, New DD4UC, New DD5UC, New DD8UC, New DF3UC, New DF6UC,
        New DF7UC, New DF8UC, New DF9UC, New DFAUC, New DFBUC, New DFCUC}
    ''' <summary>
    ''' Index into the arrays above for each list entry, in list order.
    ''' </summary>
    Private ReadOnly listOrder As New List(Of Integer)
    Private currentControl As Control

    Private Sub TorritixPMBusCommandUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each panel As UserControl In commandPanels
            ' Every panel shares one location and starts hidden, so only the selected one is
            ' visible.
            panel.Location = New Point(CInt(10 * Xscale), CInt(55 * Yscale))
            Me.Controls.Add(panel)
            panel.Hide()
        Next
        ' Must be set before LoadCommands, because its selection change hides currentControl.
        currentControl = commandPanels(0)
        LoadCommands(False)
    End Sub

    Private Sub LoadCommands(ByVal sorted As Boolean)
        listOrder.Clear()
        listOrder.AddRange(Enumerable.Range(0, commandCodes.Length))
        ' Only listOrder is reordered, by ordinal name comparison, so the three arrays keep their
        ' order.
        If sorted Then listOrder.Sort(Function(a, b) String.CompareOrdinal(commandNames(a), commandNames(b)))
        btnSortCommand.Text = If(sorted, "A-Z", "123")

        cboPMBcommand.Items.Clear()
        For Each i As Integer In listOrder
            ' Codes are shown as hex padded to two digits, e.g. 5 would show as 05.
            cboPMBcommand.Items.Add(Hex(commandCodes(i)).PadLeft(2, "0"c) & " " & commandNames(i))
        Next
        ' Setting this raises SelectedIndexChanged, which shows the first entry's panel.
        cboPMBcommand.SelectedIndex = 0
    End Sub

    Private Sub cboPMBcommand_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPMBcommand.SelectedIndexChanged
        ' Clearing the items leaves no selection (-1), which must not be used to index listOrder.
        If cboPMBcommand.SelectedIndex < 0 Then Exit Sub
        Dim i As Integer = listOrder(cboPMBcommand.SelectedIndex)
        txtPMBcode.Text = Hex(commandCodes(i)).PadLeft(2, "0"c)
        currentControl.Hide()
        ' Late-bound as Object so UpdateUC can be called on any panel type; a panel without it
        ' fails only at run time.
        Dim panel As Object = commandPanels(i)
        panel.UpdateUC()
        currentControl = commandPanels(i)
        currentControl.Show()
    End Sub

    Private Sub btnSortCommand_Click(sender As Object, e As EventArgs) Handles btnSortCommand.Click
        ' Text "123" means the list is currently ordered by code, so a click switches to name
        ' order, and "A-Z" switches back.
        LoadCommands(btnSortCommand.Text = "123")
    End Sub
End Class
