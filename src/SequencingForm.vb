''' <summary>
''' Group Sequencing: one DeviceSeqUC row per device with the TON_DELAY, TON_RISE, TOFF_DELAY and
''' TOFF_FALL of each loop, and a chart of the resulting turn-on and turn-off of the shown loops.
''' The buttons send to every usable, checked loop through one multiple read/write buffer, as the
''' Group Vout screen does.
''' </summary>
Public Class SequencingForm

    ''' <summary>
    ''' Holds one DeviceSeqUC per device, indexed like Device(). It is sized in Load and filled by
    ''' AddSeqList, and every other method walks its LoopSeq rows, skipping devices whose LoopSeq is
    ''' Nothing.
    ''' </summary>
    Private ucSeq() As DeviceSeqUC

    ' The turn-off command is drawn this long after the last loop is up
    Private Const OFF_GAP As Single = 10

    Private Sub SequencingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must come before AddSeqList, which stores into the array. With no devices, ReDim
        ' ucSeq(-1) gives an empty array and every loop below does nothing.
        ReDim ucSeq(TotalDevice - 1)

        Call AddSeqList()
        ' Y runs from 0 to 110, so the level of 100 that a fully-up loop reaches stays below the
        ' top edge. X sets no maximum and follows the data.
        With Chart1.ChartAreas(0)
            .AxisX.Minimum = 0
            .AxisY.Minimum = 0
            .AxisY.Maximum = 110
            .AxisY.Interval = 25
        End With

        For i As Integer = 0 To TotalDevice - 1
            If ucSeq(i).LoopSeq IsNot Nothing Then
                For m As Integer = 0 To ucSeq(i).LoopSeq.Length - 1
                    ' The series name joins device and loop, e.g. D1L0 for device 1, loop 0.
                    ' RedrawChart looks series up by the same name, so both places must build it
                    ' alike. Disabled rows get a series too, which stays empty.
                    Chart1.Series.Add("D" & i.ToString & "L" & m.ToString)
                    With Chart1.Series("D" & i.ToString & "L" & m.ToString)
                        .ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .BorderWidth = 3
                    End With
                Next
            End If
        Next
    End Sub

    Private Sub SequencingForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The status turns orange during the read and white afterwards. UpdateSeqList needs the
        ' read buffers filled by ReadingAllPMBusDevices first.
        If TotalDevice > 0 Then
            StatusStrip1.BackColor = Color.Orange
            tssMessage.Text = "Reading device PMBus registers. Please wait..."

            Call ReadingAllPMBusDevices()   'read all PMBus devices
            Call UpdateSeqList()            'show the sequencing registers read

            StatusStrip1.BackColor = Color.White
            tssMessage.Text = "Ready"
        End If
    End Sub

    Private Sub AddSeqList()
        ' Rows stack down from 23. Each device with loops moves y on by (20 per loop + 3) ×
        ' Yscale, e.g. a two-loop device adds 43 × Yscale.
        Dim y As Integer = 23
        For a As Integer = 0 To TotalDevice - 1
            Dim newDeviceUC As New DeviceSeqUC(a)
            newDeviceUC.Location = New System.Drawing.Point(0, y * Yscale)
            ucSeq(a) = newDeviceUC
            SplitContainer1.Panel1.Controls.Add(newDeviceUC)
            If newDeviceUC.LoopSeq IsNot Nothing Then
                y = y + (20 * newDeviceUC.LoopSeq.Length + 3) * Yscale
            End If
        Next
    End Sub

    Private Sub UpdateSeqList()
        For i As Integer = 0 To TotalDevice - 1
            If ucSeq(i).LoopSeq Is Nothing Then Continue For
            For l As Integer = 0 To ucSeq(i).LoopSeq.Length - 1
                Dim row As LoopSeqUC = ucSeq(i).LoopSeq(l)
                ' Labels are set on every row, usable or not.
                row.lblDevice.Text = Device(i).DeviceText
                row.lblLoop.Text = Device(i).LoopNumber(l).LoopText

                ' Only a PMBusOK value of 2 makes a loop usable
                If Device(i).LoopNumber(l).PMBusOK = 2 Then
                    ' The handlers are attached only after these four values are set, so filling
                    ' them does not redraw the chart. The chart stays empty until the first change
                    ' on a usable row.
                    SetValue(row.nudTonDelay, ReadTime(i, l, "TON_DELAY"))
                    SetValue(row.nudTonRise, ReadTime(i, l, "TON_RISE"))
                    SetValue(row.nudToffDelay, ReadTime(i, l, "TOFF_DELAY"))
                    SetValue(row.nudToffFall, ReadTime(i, l, "TOFF_FALL"))
                    AddHandler row.chkShow.CheckedChanged, AddressOf RedrawChart
                    AddHandler row.nudTonDelay.ValueChanged, AddressOf RedrawChart
                    AddHandler row.nudTonRise.ValueChanged, AddressOf RedrawChart
                    AddHandler row.nudToffDelay.ValueChanged, AddressOf RedrawChart
                    AddHandler row.nudToffFall.ValueChanged, AddressOf RedrawChart
                Else
                    ' A disabled row gets no handlers and its values stay at the control defaults.
                    ' RedrawChart and btnColor skip it by its Enabled state.
                    row.Enabled = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A sequencing register of the loop (Linear11, ms) from the PMBus read buffer.
    ''' </summary>
    Private Function ReadTime(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal command As String) As Single
        Dim Index As Integer = Command2Index(deviceNo, loopNo, command)
        ' Byte 1 of the command's buffer row is the low byte and byte 2 the high byte of the word.
        Dim word As Integer = Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) + Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) * 256
        ' Top five bits: two's-complement exponent; low eleven bits: two's-complement mantissa
        Dim exponent As Integer = word \ 2048
        If exponent > 15 Then exponent = exponent - 32
        Dim mantissa As Integer = word And &H7FF
        If mantissa > 1023 Then mantissa = mantissa - 2048
        ' Example: word &HE02A gives exponent 28 → -4 and mantissa 42, so 42 / 16 = 2.625 ms.
        ' Times written by AddTimeCommand use exponent 0, so they read back as whole ms.
        Return CSng(mantissa * (2 ^ exponent))
    End Function

    Private Sub RedrawChart(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' There are two passes: the first finds the one turn-off time shared by all shown loops,
        ' and the second draws each loop against it.
        Dim offTime As Single = 0

        ' Turn-off starts after the slowest shown loop has come up
        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For Each row As LoopSeqUC In ucSeq(a).LoopSeq
                If row.Enabled And row.chkShow.Checked Then
                    offTime = Math.Max(offTime, CSng(row.nudTonDelay.Value + row.nudTonRise.Value))
                End If
            Next
        Next
        ' Example: shown loops with delay + rise of 5 + 3 and 2 + 10 give offTime 12 + 10 = 22.
        offTime = offTime + OFF_GAP

        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For l As Integer = 0 To ucSeq(a).LoopSeq.Length - 1
                Dim row As LoopSeqUC = ucSeq(a).LoopSeq(l)
                With Chart1.Series("D" & a.ToString & "L" & l.ToString)
                    ' Every series is cleared, so hidden or disabled loops disappear from the
                    ' chart.
                    .Points.Clear()
                    If row.Enabled And row.chkShow.Checked Then
                        .Color = row.btnColor.BackColor
                        ' Five points: off until TON_DELAY, a ramp to 100 over TON_RISE, level
                        ' until offTime + TOFF_DELAY, then down to 0 over TOFF_FALL. With delay 5,
                        ' rise 3, offTime 22, off delay 4 and fall 6 the points are (0,0), (5,0),
                        ' (8,100), (26,100), (32,0).
                        .Points.AddXY(0, 0)
                        .Points.AddXY(row.nudTonDelay.Value, 0)
                        .Points.AddXY(row.nudTonDelay.Value + row.nudTonRise.Value, 100)
                        .Points.AddXY(offTime + row.nudToffDelay.Value, 100)
                        .Points.AddXY(offTime + row.nudToffDelay.Value + row.nudToffFall.Value, 0)
                    End If
                End With
            Next
        Next
    End Sub

    Private Sub chkShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAll.CheckedChanged
        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For Each row As LoopSeqUC In ucSeq(a).LoopSeq
                ' Disabled rows are set too. Each usable row whose box actually changes fires its
                ' own redraw.
                row.chkShow.Checked = chkShowAll.Checked
            Next
        Next
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        ' One Random serves the whole loop, so each enabled row draws its own colour. Disabled
        ' rows keep theirs, and the closing redraw applies the new colours.
        Dim aRandom As New Random
        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For Each row As LoopSeqUC In ucSeq(a).LoopSeq
                If row.Enabled Then
                    row.btnColor.BackColor = Color.FromArgb(aRandom.Next(0, 256), aRandom.Next(0, 256), aRandom.Next(0, 256))
                End If
            Next
        Next
        RedrawChart(sender, e)
    End Sub

    ''' <summary>
    ''' Writes the four sequencing registers of every usable, checked loop.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        ' The shared buffer is rebuilt from the start. Byte 0 is reserved for the command count,
        ' and AddPageCommand and AddTimeCommand append from index 1, advancing both counters.
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For l As Integer = 0 To ucSeq(a).LoopSeq.Length - 1
                Dim row As LoopSeqUC = ucSeq(a).LoopSeq(l)
                ' The PAGE entry must precede the four writes so they reach this loop. The test is
                ' the same as in SendOperation: a usable loop whose Show box is checked.
                If Device(a).LoopNumber(l).PMBusOK = 2 And row.chkShow.Checked Then
                    Call AddPageCommand(a, l)
                    Call AddTimeCommand(a, l, "TON_DELAY", row.nudTonDelay.Value)
                    Call AddTimeCommand(a, l, "TON_RISE", row.nudTonRise.Value)
                    Call AddTimeCommand(a, l, "TOFF_DELAY", row.nudToffDelay.Value)
                    Call AddTimeCommand(a, l, "TOFF_FALL", row.nudToffFall.Value)
                End If
            Next
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    Private Sub btnOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOn.Click
        Call SendOperation(&H80)    'on, margins off
    End Sub

    Private Sub btnSoftOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftOff.Click
        Call SendOperation(&H40)    'off following TOFF_DELAY and TOFF_FALL
    End Sub

    ''' <summary>
    ''' Each selected loop gets a PAGE entry, then OPERATION with one data byte. An entry is the
    ''' address byte, a count of the bytes that follow (2: command code and data), the command code
    ''' and the data.
    ''' </summary>
    Private Sub SendOperation(ByVal operation As Byte)
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            If ucSeq(a).LoopSeq Is Nothing Then Continue For
            For l As Integer = 0 To ucSeq(a).LoopSeq.Length - 1
                If Device(a).LoopNumber(l).PMBusOK = 2 And ucSeq(a).LoopSeq(l).chkShow.Checked Then
                    Call AddPageCommand(a, l)
                    ' PMBusAddress × 2 is the address shifted left one bit. CByte throws
                    ' OverflowException for addresses above 127.
                    MrwCmdBuffer(MrwBufferIndex) = CByte(Device(a).LoopNumber(l).PMBusAddress * 2)  'add SMBus no.
                    MrwBufferIndex = MrwBufferIndex + 1
                    MrwCmdBuffer(MrwBufferIndex) = CByte(2)
                    MrwBufferIndex = MrwBufferIndex + 1
                    MrwCmdBuffer(MrwBufferIndex) = Command2Code(a, l, "OPERATION")     'add command code
                    MrwBufferIndex = MrwBufferIndex + 1
                    MrwCmdBuffer(MrwBufferIndex) = operation
                    MrwBufferIndex = MrwBufferIndex + 1
                    MrwNoCommand = MrwNoCommand + 1
                End If
            Next
        Next
        ' With no loop selected, the count written is 0.
        MrwCmdBuffer(0) = CByte(MrwNoCommand)
        Call ExeMultipleReadWrite(0)
    End Sub

    ''' <summary>
    ''' PAGE (command 0) entry selecting the loop, as the Group Vout screen adds before each command.
    ''' </summary>
    Private Sub AddPageCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        ' The entry has the same layout as in SendOperation, and its data byte is the loop number,
        ' so loop l selects page l.
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = cmdPAGE
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)    'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    ''' <summary>
    ''' Word write of a time in ms (Linear11 with exponent 0), low byte first, and the local copy.
    ''' </summary>
    Private Sub AddTimeCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal command As String, ByVal value As Decimal)
        ' Keeping the low 11 bits is Linear11 with exponent 0: 250 ms gives &H00FA, and values
        ' above 2047 wrap, e.g. 2050 gives 2.
        Dim word As Integer = CInt(value) And &H7FF
        Dim Index As Integer = Command2Index(deviceNo, loopNo, command)
        ' The read buffer is updated too, so ReadTime returns the written value without reading
        ' the device again.
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte(word Mod 256)
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(word \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        ' Here 3 counts the command code and the two data bytes that follow it.
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(deviceNo, loopNo, command)    'add command code
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(word Mod 256)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(word \ 256)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

End Class
