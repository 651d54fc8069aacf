''' <summary>
''' The panel of one PMBus loop (MainForm's pnlPMBus): the command panel (ucPMBusCommand), the
''' loop's command list with the data last read, and the bits of its status registers. Read Once
''' reads every command of the loop; Continuous Update lets the USB timer keep reading them
''' (EnableReadPMBus, per loop in EnableLoopReadPMBus), and this panel's timer shows the buffer.
''' </summary>
Public Class PMBusLoopUC

    ''' <summary>
    ''' The status registers shown, in order, with their command names and label sets.
    ''' </summary>
    Private ReadOnly statusCommands() As String = {"STATUS_WORD", "STATUS_VOUT", "STATUS_IOUT", "STATUS_INPUT", "STATUS_TEMPERATURE", "STATUS_CML", "STATUS_MFR_SPECIFIC"}
    Private ReadOnly statusNames() As String = {CONST_WORD, CONST_VOUT, CONST_IOUT, CONST_INPUT, CONST_TEMPERATURE, CONST_CML, CONST_MFR_SPECIFIC}
    ''' <summary>
    ''' One label per bit of each status register (index as statusCommands), bit 0 first.
    ''' </summary>
    Private lblStatus(6)() As Label
    Private statusEnable(6)() As Boolean

    ''' <summary>
    ''' Fills the loop's command list: every command that holds data (not the send-byte ones), with
    ''' its data as last read and its meaning.
    ''' </summary>
    Public Sub PopulateCommand()
        lvwCommands.BeginUpdate()
        lvwCommands.Items.Clear()
        Dim table() As stPMBusCommand = PMBusCommandTable(SelectedDeviceIndex)
        For i As Integer = 0 To table.Length - 1
            If table(i).Type <> "W" Then
                Dim item As New ListViewItem(Hex(table(i).Code).PadLeft(2, "0"c))
                item.SubItems.Add(table(i).Command)
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.Tag = i
                lvwCommands.Items.Add(item)
            End If
        Next
        lvwCommands.EndUpdate()
        ' The Torritix commands are for that customer's paged families, as PMBusCommandUC shows
        ' their panels.
        btnTorritixCommands.Visible = (Board.Customer = "TORRITIX" Or Board.UserLevel = "ICDESIGN") And Device(SelectedDeviceIndex).Family <> "Manhattan"
        UpdateLoopData()
    End Sub

    ''' <summary>
    ''' Builds the status labels for the device's family: "Not Supported" bits are shown disabled.
    ''' </summary>
    Public Sub AddStatusLabel()
        Dim family As String = Device(SelectedDeviceIndex).Family
        Dim x As Integer = 3, y As Integer = 3
        pnlStatus.Controls.Clear()

        For r As Integer = 0 To statusCommands.Length - 1
            Dim texts() As String = DetermineStatusLabel(family, statusNames(r))
            If texts Is Nothing Then texts = New String() {}
            statusEnable(r) = GenerateStatusEnable(texts)
            lblStatus(r) = New Label(texts.Length - 1) {}

            ' Three columns: STATUS_WORD and STATUS_VOUT, then IOUT/INPUT/TEMPERATURE, then CML/MFR.
            If r = 2 Or r = 5 Then
                x += 205
                y = 3
            End If
            Dim header As New Label With {.Text = statusCommands(r), .Font = New Font(Font, FontStyle.Bold),
                                          .Location = New Point(x, y), .Size = New Size(200, 15)}
            pnlStatus.Controls.Add(header)
            y += 15

            For bit As Integer = 0 To texts.Length - 1
                lblStatus(r)(bit) = New Label With {.Text = bit.ToString() & ": " & texts(bit), .Location = New Point(x, y),
                                                    .Size = New Size(200, 16), .Enabled = statusEnable(r)(bit)}
                pnlStatus.Controls.Add(lblStatus(r)(bit))
                y += 16
            Next
            y += 4
        Next
        UpdateStatusLabels()
    End Sub

    Public Sub EnableTimer()
        tmrPMBusLoop.Start()
    End Sub

    Public Sub DisableTimer()
        tmrPMBusLoop.Stop()
    End Sub

    Private Sub tmrPMBusLoop_Tick(sender As Object, e As EventArgs) Handles tmrPMBusLoop.Tick
        UpdateLoopData()
    End Sub

    Private Sub UpdateLoopData()
        If Device.Count <= SelectedDeviceIndex Then Exit Sub
        Dim table() As stPMBusCommand = PMBusCommandTable(SelectedDeviceIndex)
        Dim loopData As DeviceClass.LoopClass = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex)

        For Each item As ListViewItem In lvwCommands.Items
            Dim i As Integer = CInt(item.Tag)
            If i >= table.Length OrElse table(i).Command = "SMBALERT_MASK" Then Continue For
            ' Blocks hold their byte count in column 1 and their data from column 2.
            Dim first As Integer = If(table(i).Type = "B", 2, 1)
            Dim data(Math.Max(table(i).NumberOfBytes - 1, 0)) As Byte
            Dim dataText As String = ""
            For j As Integer = 0 To table(i).NumberOfBytes - 1
                data(j) = loopData.PMBusReadBuffer(i, j + first)
                dataText = Hex(data(j)).PadLeft(2, "0"c) & dataText
            Next
            item.SubItems(2).Text = "0x" & dataText
            Try
                item.SubItems(3).Text = PMBusDecode(table(i).Code, data)
            Catch ex As Exception
                item.SubItems(3).Text = ""
            End Try
        Next
        UpdateStatusLabels()
    End Sub

    ''' <summary>
    ''' Shows the status bits of the loop's last read values.
    ''' </summary>
    Private Sub UpdateStatusLabels()
        Dim values(statusCommands.Length - 1) As Integer
        For r As Integer = 0 To statusCommands.Length - 1
            Dim i As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, statusCommands(r))
            If i >= 0 Then
                Dim loopData As DeviceClass.LoopClass = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex)
                values(r) = loopData.PMBusReadBuffer(i, 1)
                If r = 0 Then values(r) = values(r) Or (CInt(loopData.PMBusReadBuffer(i, 2)) << 8)
            End If
        Next
        ShowStatusBits(values)
    End Sub

    Private Sub ShowStatusBits(ByVal values() As Integer)
        For r As Integer = 0 To statusCommands.Length - 1
            If lblStatus(r) Is Nothing Then Continue For
            For bit As Integer = 0 To lblStatus(r).Length - 1
                If statusEnable(r)(bit) And ((values(r) >> bit) And 1) = 1 Then
                    lblStatus(r)(bit).BackColor = Color.Red
                    lblStatus(r)(bit).ForeColor = Color.White
                Else
                    lblStatus(r)(bit).BackColor = Color.Transparent
                    lblStatus(r)(bit).ForeColor = Color.Black
                End If
            Next
        Next
    End Sub

    Private Sub btnReadOnce_Click(sender As Object, e As EventArgs) Handles btnReadOnce.Click
        ReadPMBusCommand(SelectedDeviceIndex, SelectedLoopIndex)
        UpdateLoopData()
        EnableTimer()
    End Sub

    Private Sub btnContinuous_Click(sender As Object, e As EventArgs) Handles btnContinuous.Click
        EnableLoopReadPMBus(SelectedLoopIndex) = Not EnableLoopReadPMBus(SelectedLoopIndex)
        EnableReadPMBus = EnableLoopReadPMBus(SelectedLoopIndex)
        If EnableReadPMBus Then
            btnContinuous.Text = "Stop Updating"
            btnContinuous.BackColor = Color.Orange
            btnReadOnce.Enabled = False
            EnableTimer()
        Else
            btnContinuous.Text = "Continuous Update"
            btnContinuous.BackColor = Color.White
            btnReadOnce.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Manhattan lists either its basic commands or all of them.
    ''' </summary>
    Private Sub radCommands_CheckedChanged(sender As Object, e As EventArgs) Handles radBasicCommands.CheckedChanged, radAllCommands.CheckedChanged
        If Not CType(sender, RadioButton).Checked Or ShowBasicCommandOnly = radBasicCommands.Checked Then Exit Sub
        ShowBasicCommandOnly = radBasicCommands.Checked
        If ucPMBusCommand.btnSortCommand.Text = "A-Z" Then
            ucPMBusCommand.LoadPMBusCommandSorted(Device(SelectedDeviceIndex).Family)
        Else
            ucPMBusCommand.LoadPMBusCommand(Device(SelectedDeviceIndex).Family)
        End If
        ucPMBusCommand.AdjustCommand()
    End Sub

    Private Sub lvwCommands_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwCommands.SelectedIndexChanged
        If lvwCommands.SelectedItems.Count = 1 Then
            ucPMBusCommand.SetPMBusCommand(lvwCommands.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

    Private Sub btnConfigComparison_Click(sender As Object, e As EventArgs) Handles btnConfigComparison.Click
        Dim comparison As New PMBusConfigComparison
        comparison.Show()
    End Sub

    ''' <summary>
    ''' Shows status values typed in (e.g. from a log) on the status labels. The timer stops so they
    ''' stay until the next read.
    ''' </summary>
    Private Sub btnStatusDecode_Click(sender As Object, e As EventArgs) Handles btnStatusDecode.Click
        Using decode As New PMBusOfflineStatusDecode
            If decode.ShowDialog() = DialogResult.OK Then
                DisableTimer()
                ShowStatusBits(New Integer() {
                    Convert.ToInt32(decode.txtSTATUS_WORD_HIGH_BYTE.Text & decode.txtSTATUS_WORD_LOW_BYTE.Text, 16),
                    Convert.ToInt32(decode.txtSTATUS_VOUT.Text, 16), Convert.ToInt32(decode.txtSTATUS_IOUT.Text, 16),
                    Convert.ToInt32(decode.txtSTATUS_INPUT.Text, 16), Convert.ToInt32(decode.txtSTATUS_TEMPERATURE.Text, 16),
                    Convert.ToInt32(decode.txtSTATUS_CML.Text, 16), Convert.ToInt32(decode.txtSTATUS_MFR_SPECIFIC.Text, 16)})
            End If
        End Using
    End Sub

    Private Sub btnTorritixCommands_Click(sender As Object, e As EventArgs) Handles btnTorritixCommands.Click
        Dim torritixCommands As New TorritixPMBus
        torritixCommands.Show()
    End Sub

    Private Sub PMBusLoopUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        radBasicCommands.Checked = ShowBasicCommandOnly
        radAllCommands.Checked = Not ShowBasicCommandOnly
    End Sub
End Class
