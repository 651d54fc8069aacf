''' <summary>
''' This is the Group Vout screen. It has one DeviceVoutUC row per device and a rolling 10 s chart
''' of each shown loop. Its buttons send the same command to every usable, checked loop through one
''' multiple read/write buffer.
''' </summary>
Public Class VoutForm

    Private ucVout() As DeviceVoutUC
    Private Point(,,) As Single
    Private VoutMax As Single
    Private DvidOn As Boolean = False
    Private DvidHigh As Boolean = False
    Private DvidDelay As Boolean = False

    Private Sub VoutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReDim ucVout(TotalDevice - 1)
        ' Each loop keeps 21 samples, with index 0 the oldest and 20 the newest, for up to four
        ' loops per device. At one sample per 500 ms tick they span the 0-10 s x-axis.
        ReDim Point(TotalDevice - 1, 3, 20)
        Dim strSeries As String

        Call AddVoutList()      'add the device user control into the form
        With Chart1.ChartAreas(0)
            .AxisX.Minimum = 0
            .AxisX.Maximum = 10
            .AxisX.Interval = 1
            .AxisY.Minimum = 0
            .AxisY.Maximum = 3
            .AxisY.Interval = 0.5
            .AxisX.Title = "Time (s)"
            .AxisY.Title = "Vout (V)"
        End With

        For i As Integer = 0 To TotalDevice - 1
            Select Case Device(i).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Manhattan"
                    For m As Integer = 0 To Device(i).NumberOfLoops - 1
                        ' Series names "D<device>L<loop>" must match the names built in
                        ' RedrawChecked and DrawSeries, and a loop without a series here makes
                        ' those lookups fail. Only the listed families get series, and only for
                        ' NumberOfLoops loops. The rest of the form assumes one loop for Manhattan
                        ' and two for the others.
                        strSeries = "D" & i.ToString & "L" & m.ToString
                        Chart1.Series.Add(strSeries)
                    Next
            End Select
        Next

        Call DrawGridlines()    'draw grid lines and prepare the format of data series that will be draws..
    End Sub

    Private Sub VoutForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If TotalDevice > 0 Then
            StatusStrip1.BackColor = Color.Orange
            tssMessage.Text = "Reading device PMBus registers. Please wait..."

            Call ReadingAllPMBusDevices()   'read all PMBus devices
            Call UpdateVoutList()   'update the Vout, margin high, margin low to the result from polling

            StatusStrip1.BackColor = Color.White
            tssMessage.Text = "Ready"
        End If
    End Sub

    Private Sub DrawGridlines()

        Dim DL As New DataTable     'draw grid lines
        Dim sName As String = "DL"
        Chart1.Series.Add(sName)
        With Chart1.ChartAreas(0)
            ' Math.Ceiling(2) is 2. This replaces the 3 set in Load until the first drawn series
            ' sets the top again.
            .AxisY.Maximum = Math.Ceiling(2)
        End With

        DL.Columns.Add("Time", GetType(System.Single))
        DL.Columns.Add("Vout", GetType(System.Single))
        ' These are 21 points at 0 V across 0-10 s, spaced like the loop samples and drawn as a
        ' white baseline. The name "DL" cannot clash with a loop series, since those always have
        ' digits after D.
        For j As Integer = 0 To 20
            DL.Rows.Add(j * 0.5, 0)
        Next
        With Chart1.Series("DL")        'format the series named "DL" that draws the grid line
            .Color = Color.White
            .ChartType = DataVisualization.Charting.SeriesChartType.Line    'set the chart to line type
            .Points.DataBind(DL.DefaultView, "Time", "Vout", Nothing)    'binding the x-axis as Time and y-axis as Vout
            .ChartType = DataVisualization.Charting.SeriesChartType.Line    'set the chart to line type
            .BorderWidth = 3        'set the line thickness
        End With
        Threading.Thread.Sleep(5)
    End Sub

    Private Sub AddVoutList()
        Dim VA As Integer = 23
        For a As Integer = 0 To TotalDevice - 1
            Dim newDeviceUC As New DeviceVoutUC(a)
            ' Rows stack downward from 23, below the header labels. Two-loop families advance by
            ' 43 and Manhattan by 23. Any other family advances by nothing, so the next row lands
            ' on top of it.
            newDeviceUC.Location = New System.Drawing.Point(0, VA * Yscale)
            ucVout(a) = newDeviceUC
            SplitContainer1.Panel1.Controls.Add(newDeviceUC)
            Select Case Device(a).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    VA = VA + (43 * Yscale)
                Case "Manhattan"
                    VA = VA + (23 * Yscale)
            End Select
        Next
    End Sub


    Private Sub UpdateVoutList()
        For i As Integer = 0 To TotalDevice - 1
            Select Case Device(i).Family
                Case "Manhattan"
                    ucVout(i).LoopVout(0).lblDevice.Text = Device(i).DeviceText
                    ucVout(i).LoopVout(0).lblLoop.Text = Device(i).LoopNumber(0).LoopText

                    ' Manhattan uses a fixed exponent of -8 instead of reading VOUT_MODE, which
                    ' gives steps of 1/256 V, about 3.9 mV.
                    Dim VoutExponent As Single = -8
                    ' Only a PMBusOK value of 2 makes a loop usable. Other loops are disabled
                    ' here, and plotting, colour changes and redraws all skip disabled rows.
                    If Device(i).LoopNumber(0).PMBusOK = 2 Then
                        Call UpdateRowItems(i, 0, VoutExponent)
                    Else
                        ucVout(i).LoopVout(0).Enabled = False
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        ucVout(i).LoopVout(l).lblDevice.Text = Device(i).DeviceText
                        ucVout(i).LoopVout(l).lblLoop.Text = Device(i).LoopNumber(l).LoopText

                        Dim VoutIndex As Integer = Command2Index(i, l, "VOUT_MODE")
                        Dim VoutExponetBin As String = Byte2Bin(Device(i).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                        ' With an eight-digit binary string, dropping the first three digits keeps
                        ' the low five bits of VOUT_MODE. PMBus linear mode reads these as a
                        ' two's-complement exponent, so 0x17 leaves 10111, which is -9.
                        VoutExponetBin = VoutExponetBin.Substring(3)
                        Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)

                        If Device(i).LoopNumber(l).PMBusOK = 2 Then
                            Call UpdateRowItems(i, l, VoutExponent)
                        Else
                            ucVout(i).LoopVout(l).Enabled = False
                        End If
                    Next
            End Select
        Next
    End Sub

    Private Sub UpdateRowItems(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        ' UpdateVoutList runs once, from Shown, so each usable loop's checkbox gets exactly one
        ' handler. Calling this again would attach a second one. Loops that are not usable get no
        ' handler at all.
        AddHandler ucVout(deviceNo).LoopVout(loopNo).chkShow.CheckedChanged, AddressOf RedrawChecked

        Dim Index As Integer = Command2Index(deviceNo, loopNo, "VOUT_COMMAND")
        ' Word registers are held with the low byte at position 1 and the high byte at position 2.
        ' For example, bytes 51 and 1 give 51 + 1*256 = 307, and at exponent -8 that is 307 * 2^-8
        ' = 1.199 V.
        Dim mantissa As Single = Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) + (Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) * 256)
        SetValue(ucVout(deviceNo).LoopVout(loopNo).nudVout, CSng(mantissa * (2 ^ exponent)))        'use VOUT_COMMAND

        Index = Command2Index(deviceNo, loopNo, "VOUT_MARGIN_HIGH")
        mantissa = Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) + (Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) * 256)
        SetValue(ucVout(deviceNo).LoopVout(loopNo).nudMarginHigh, CSng(mantissa * (2 ^ exponent)))

        Index = Command2Index(deviceNo, loopNo, "VOUT_MARGIN_LOW")
        mantissa = Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) + (Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) * 256)
        SetValue(ucVout(deviceNo).LoopVout(loopNo).nudMarginLow, CSng(mantissa * (2 ^ exponent)))
    End Sub

    Private Sub RedrawChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim input As CheckBox = CType(sender, CheckBox)
        ' The checkbox Tag must be a string whose first two characters are the device number and
        ' whose remainder is the loop number. For example, "0301" is device 3, loop 1. Device
        ' numbers above 99 do not fit this layout.
        Dim deviceNo As Integer = CInt(CType(input.Tag, String).Substring(0, 2))
        Dim loopNo As Integer = CInt(CType(input.Tag, String).Substring(2))

        If CBool(ucVout(deviceNo).LoopVout(loopNo).chkShow.Checked And ucVout(deviceNo).LoopVout(loopNo).Enabled) Then
            Call DrawSeries(deviceNo, loopNo)
        Else
            Dim sName As String = "D" & deviceNo.ToString & "L" & loopNo.ToString
            ' Only the chart points are cleared and the Point history is kept. Checking the box
            ' again resumes the trace with the old samples still shifting out.
            Chart1.Series(sName).Points.Clear()
        End If
    End Sub

    Private Sub RedrawSeries(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim input As NumericUpDown = CType(sender, NumericUpDown)
        Dim deviceNo As Integer = CInt(CType(input.Tag, String).Substring(0, 2))
        Dim loopNo As Integer = CInt(CType(input.Tag, String).Substring(2))

        If CBool(ucVout(deviceNo).LoopVout(loopNo).chkShow.Checked And ucVout(deviceNo).LoopVout(loopNo).Enabled) Then
            Call DrawSeries(deviceNo, loopNo)
        End If
    End Sub

    Private Sub chkShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAll.CheckedChanged
        ' Setting Checked raises CheckedChanged, so each usable loop draws or clears its trace
        ' through RedrawChecked as its box changes.
        If chkShowAll.Checked Then      'check all
            For a As Integer = 0 To TotalDevice - 1
                Select Case Device(a).Family
                    Case "Manhattan"
                        ucVout(a).LoopVout(0).chkShow.Checked = True
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                        For l As Integer = 0 To 1
                            ucVout(a).LoopVout(l).chkShow.Checked = True
                        Next
                End Select
            Next

        Else        'uncheck all
            For a As Integer = 0 To TotalDevice - 1
                Select Case Device(a).Family
                    Case "Manhattan"
                        ucVout(a).LoopVout(0).chkShow.Checked = False
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                        For l As Integer = 0 To 1
                            ucVout(a).LoopVout(l).chkShow.Checked = False
                        Next
                End Select
            Next
        End If
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Dim aRandom As New Random
        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If ucVout(a).LoopVout(0).Enabled Then
                        ' Random.Next excludes its upper bound, so each channel falls in 0-255.
                        ' Redrawing immediately shows the new colour without waiting for the next
                        ' tick.
                        ucVout(a).LoopVout(0).btnColor.BackColor = Color.FromArgb(aRandom.Next(0, 256), aRandom.Next(0, 256), aRandom.Next(0, 256))
                        If ucVout(a).LoopVout(0).chkShow.Checked Then
                            Call DrawSeries(a, 0)
                        End If
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If ucVout(a).LoopVout(l).Enabled Then
                            ucVout(a).LoopVout(l).btnColor.BackColor = Color.FromArgb(aRandom.Next(0, 256), aRandom.Next(0, 256), aRandom.Next(0, 256))
                            If ucVout(a).LoopVout(l).chkShow.Checked Then
                                Call DrawSeries(a, l)
                            End If
                        End If
                    Next
            End Select
        Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' VoutMax restarts at 1 on every tick and DrawSeries raises it to the highest plotted
        ' reading. The y-axis therefore shrinks again when outputs drop.
        VoutMax = 1     'Set the maximum y-axis value 
        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If ucVout(a).LoopVout(0).chkShow.Checked And ucVout(a).LoopVout(0).Enabled Then
                        Call DrawSeries(a, 0)
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If ucVout(a).LoopVout(l).chkShow.Checked And ucVout(a).LoopVout(l).Enabled Then
                            Call DrawSeries(a, l)
                        End If
                    Next
            End Select
        Next

        ' While DVID runs, the level changes on every second tick. The first tick only sets
        ' DvidDelay and the next one switches. At the 500 ms interval that is one switch per
        ' second, or a full high-low cycle every two seconds.
        If DvidOn Then
            If DvidDelay Then
                DvidDelay = False
                ' The first switch after DVID On goes to margin high because DvidHigh starts
                ' False. DVID Off resets neither DvidHigh nor DvidDelay, so a later DVID On
                ' resumes from where it stopped.
                If DvidHigh Then
                    DvidHigh = False
                    ' The margin register is rewritten from the numeric box before each switch, so
                    ' an edit made during DVID takes effect at the next switch. The register write
                    ' goes out as its own buffer before the OPERATION change.
                    Call SetMarginLow()
                    Call MarginLowOn()
                Else
                    DvidHigh = True
                    Call SetMarginHigh()
                    Call MarginHighOn()
                End If
            Else
                DvidDelay = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shifts the loop's 21-sample history and appends the current reading. It then rebinds all 21
    ''' points in the colour of the loop's row button.
    ''' </summary>
    Private Sub DrawSeries(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        Dim dt As New DataTable
        ' This plots the value already held in Device. No bus read happens here.
        Dim Votut As Single = Device(deviceNo).LoopNumber(loopNo)(2)

        If Votut > VoutMax Then
            VoutMax = Votut
        End If

        With Chart1.ChartAreas(0)
            ' A highest reading of 1.8 V gives Ceiling(2.3) = 3. With every reading at or below 1
            ' V the top is Ceiling(1.5) = 2.
            .AxisY.Maximum = Math.Ceiling(VoutMax + 0.5)    'update y-axis' max of charts
        End With

        dt.Columns.Add("Time", GetType(System.Single))
        dt.Columns.Add("Vout", GetType(System.Single))

        ' Each sample moves one place toward index 0, dropping the oldest, and the new reading
        ' goes in at index 20. X values run 0, 0.5 ... 10 s, so the newest point is always at the
        ' right edge.
        For c As Integer = 0 To 19
            Point(deviceNo, loopNo, c) = Point(deviceNo, loopNo, c + 1)
            dt.Rows.Add(c * 0.5, Point(deviceNo, loopNo, c))
        Next
        Point(deviceNo, loopNo, 20) = Votut
        dt.Rows.Add(20 * 0.5, Votut)
        Dim sName As String = "D" & deviceNo.ToString & "L" & loopNo.ToString

        With Chart1.Series(sName)                           'add data series into chart series
            .Color = ucVout(deviceNo).LoopVout(loopNo).btnColor.BackColor   'set the color of chartt
            .ChartType = DataVisualization.Charting.SeriesChartType.Line    'set the chart to line type
            .Points.DataBind(dt.DefaultView, "Time", "Vout", Nothing)       'binding the x-axis as Time and y-axis as Vout
            .ChartType = DataVisualization.Charting.SeriesChartType.Line    'set the chart to line type
            .BorderWidth = 3        'set the line thickness
        End With
        Threading.Thread.Sleep(5)
    End Sub

    Private Sub btnOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOn.Click
        Call OperationOn()
    End Sub


    ''' <summary>
    ''' Builds one buffer that turns on every usable, checked loop. DVID Off also calls this.
    ''' </summary>
    Private Sub OperationOn()
        MrwBufferIndex = 1     'Clear command index value before a new entry
        MrwNoCommand = 0     'Clear command (two bytes pairing) count before a new entry

        ' A loop is commanded only when it is usable and its Show box is checked. The Show
        ' checkboxes double as the selection for every command button.
        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Call AddOnCommand(a, 0)      'add the on command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Call AddOnCommand(a, l)      'add the on command into command buffer
                        End If
                    Next
            End Select
        Next
        ' With no loop usable and checked, the count is 0 and the buffer is still passed on. The
        ' count is one byte, so more than 255 entries (two per loop) make CByte throw.
        MrwCmdBuffer(0) = CByte((MrwNoCommand))      'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)     'write this buffer into the device
    End Sub

    Private Sub AddOnCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        Dim byteValue As Byte
        ' Each loop gets two entries. The first is a PAGE write (command 0) carrying the loop
        ' number, and the second is the OPERATION write, which therefore reaches the selected
        ' loop. The address byte is the 7-bit PMBus address shifted left, so 0x40 becomes 0x80.
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        ' In every entry this form builds, this byte equals the number of bytes that follow it in
        ' the entry: 2 for a byte write and 3 for a word write.
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        ' Command code 1 is OPERATION. 0x80 sets the on bit with the margin bits clear, so this
        ' also returns a margined loop to its VOUT_COMMAND level.
        MrwCmdBuffer(MrwBufferIndex) = CByte(1)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        byteValue = &H80
        MrwCmdBuffer(MrwBufferIndex) = byteValue
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub btnImmediateOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImmediateOff.Click
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Call AddOffCommand(a, 0)     'add the off command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Call AddOffCommand(a, l)     'add the off command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    Private Sub AddOffCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(1)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        ' OPERATION 0x00 clears both the on bit and the soft-off bit, which PMBus treats as an
        ' immediate off.
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub btnMarginHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarginHigh.Click
        ' The new margin value goes out in one buffer before the OPERATION change in a second
        ' buffer, so the loop moves to the updated level, not the one previously stored.
        Call SetMarginHigh()
        Call MarginHighOn()
    End Sub

    Private Sub btnMarginLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarginLow.Click
        Call SetMarginLow()
        Call MarginLowOn()
    End Sub

    Private Sub SetMarginHigh()
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Dim VoutIndex As Integer = Command2Index(a, 0, "VOUT_MODE")
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Dim VoutExponent As Single = -8
                        Call AddSetMarginHigh(a, 0, VoutExponent)      'add the margin high setting into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Dim VoutExponetBin As String = Byte2Bin(Device(a).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                            VoutExponetBin = VoutExponetBin.Substring(3)
                            Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)
                            Call AddSetMarginHigh(a, l, VoutExponent)      'add the margin high setting into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    ''' <summary>
    ''' Adds a PAGE entry and a VOUT_MARGIN_HIGH word write for one loop, and updates the local copy
    ''' of that register.
    ''' </summary>
    Private Sub AddSetMarginHigh(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        Dim Index As Integer
        Dim mantissa As Single
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        ' Linear encoding works as mantissa = volts / 2^exponent, rounded. At exponent -8, 1.2 V
        ' gives 307.2, rounded to 307. Mod 256 gives 51 and 307 \ 256 gives 1. The bytes are
        ' therefore 51 then 1, low byte first, which reads back as 307/256 = 1.199 V.
        mantissa = CSng(Math.Round(ucVout(deviceNo).LoopVout(loopNo).nudMarginHigh.Value / (2 ^ exponent)))
        Index = Command2Index(deviceNo, loopNo, "VOUT_MARGIN_HIGH")       'Set the V0used local at register
        ' The local copy is overwritten before the buffer is sent, so later reads of this buffer
        ' show the requested value whether or not the device accepted it.
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte((mantissa Mod 256))
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(mantissa \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        ' 37 is the PMBus VOUT_MARGIN_HIGH code. It is a word write, which is why the count byte
        ' above is 3.
        MrwCmdBuffer(MrwBufferIndex) = CByte(37)   'add VOUT_MARGIN_HIGH 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((mantissa Mod 256))    'add mantissa 
        MrwBufferIndex = MrwBufferIndex + 1
        ' A mantissa of 65536 or more (256 V at exponent -8) gives a high byte above 255, and
        ' CByte throws OverflowException.
        MrwCmdBuffer(MrwBufferIndex) = CByte(mantissa \ 256)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub MarginHighOn()
        MrwBufferIndex = 1     'Clear command index value before a new entry
        MrwNoCommand = 0     'Clear command (two bytes pairing) count before a new entry

        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Call AddMarginHighOn(a, 0)      'add the margin high command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Call AddMarginHighOn(a, l)      'add the margin high command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte((MrwNoCommand))      'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)     'write this buffer into the device
    End Sub

    Private Sub AddMarginHighOn(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(1)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        ' 0xA8 keeps the on bit, selects margin high and sets the fault response to act, following
        ' the PMBus OPERATION bit layout.
        MrwCmdBuffer(MrwBufferIndex) = &HA8     'add VOUT_MARGIN_HIGH
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub SetMarginLow()
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Dim VoutIndex As Integer = Command2Index(a, 0, "VOUT_MODE")
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Dim VoutExponent As Single = -8
                        Call AddSetMarginLow(a, 0, VoutExponent)      'add the margin low setting into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Dim VoutExponetBin As String = Byte2Bin(Device(a).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                            VoutExponetBin = VoutExponetBin.Substring(3)
                            Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)
                            Call AddSetMarginLow(a, l, VoutExponent)      'add the margin low setting into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    ''' <summary>
    ''' Adds a PAGE entry and a VOUT_MARGIN_LOW word write for one loop, and updates the local copy
    ''' of that register.
    ''' </summary>
    Private Sub AddSetMarginLow(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        Dim Index As Integer
        Dim Mantissa As Single
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        Mantissa = CSng(Math.Round(ucVout(deviceNo).LoopVout(loopNo).nudMarginLow.Value / (2 ^ exponent)))
        Index = Command2Index(deviceNo, loopNo, "VOUT_MARGIN_LOW")       'Set the V0used local at register
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte((Mantissa Mod 256))
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(Mantissa \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(38)  'add VOUT_MARGIN_LOW
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa Mod 256))    'add mantissa
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa \ 256))
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub MarginLowOn()
        MrwBufferIndex = 1     'Clear command index value before a new entry
        MrwNoCommand = 0     'Clear command (two bytes pairing) count before a new entry

        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Call AddMarginLowOn(a, 0)      'add the margin low command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Call AddMarginLowOn(a, l)      'add the margin low command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte((MrwNoCommand))      'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)     'write this buffer into the device
    End Sub

    Private Sub AddMarginLowOn(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(1)    'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        ' 0x98 keeps the on bit, selects margin low and sets the fault response to act.
        MrwCmdBuffer(MrwBufferIndex) = &H98     'add VOUT_MARGIN_LOW
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub btnSoftOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftOff.Click
        MrwBufferIndex = 1     'Clear command index value before a new entry
        MrwNoCommand = 0     'Clear command (two bytes pairing) count before a new entry

        For a As Integer = 0 To TotalDevice - 1
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Call AddSoftOffCommand(a, 0)      'add the off command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Call AddSoftOffCommand(a, l)      'add the off command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte((MrwNoCommand))      'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)     'write this buffer into the device
    End Sub

    Private Sub AddSoftOffCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = Command2Code(deviceNo, loopNo, "OPERATION")    'add command code
        MrwBufferIndex = MrwBufferIndex + 1
        ' 0x40 sets only the soft-off bit, so the loop turns off following its turn-off delay and
        ' fall settings.
        MrwCmdBuffer(MrwBufferIndex) = &H40       'add OPERATION value
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub btnSetVout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetVout.Click
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Dim VoutIndex As Integer = Command2Index(a, 0, "VOUT_MODE")
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Dim VoutExponent As Single = -8
                        Call AddSetVoutCommand(a, 0, VoutExponent)      'add the set Vout command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Dim VoutExponetBin As String = Byte2Bin(Device(a).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                            VoutExponetBin = VoutExponetBin.Substring(3)
                            Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)
                            Call AddSetVoutCommand(a, l, VoutExponent)      'add the set Vout command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    ''' <summary>
    ''' Adds a PAGE entry and a VOUT_COMMAND word write taken from the Vout box, and updates the
    ''' local copy of that register.
    ''' </summary>
    Private Sub AddSetVoutCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        Dim Index As Integer
        Dim Mantissa As Single
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        ' This uses the same encoding as the margin writes: volts / 2^exponent, low byte first. It
        ' is sent as VOUT_COMMAND (33).
        Mantissa = CSng(Math.Round(ucVout(deviceNo).LoopVout(loopNo).nudVout.Value / (2 ^ exponent)))
        Index = Command2Index(deviceNo, loopNo, "VOUT_COMMAND")       'Set the Vout local at register
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte((Mantissa Mod 256))
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(Mantissa \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(33)   'add VOUT_COMMNAD 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa Mod 256))    'add mantissa 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(Mantissa \ 256)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub btnDvidOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDvidOn.Click
        ' The other command buttons are disabled so that no manual command is mixed with the
        ' timer's margin switching.
        DvidOn = True
        btnSetVout.Enabled = False
        btnOn.Enabled = False
        btnSoftOff.Enabled = False
        btnImmediateOff.Enabled = False
        btnMarginHigh.Enabled = False
        btnMarginLow.Enabled = False
    End Sub

    Private Sub btnDvidOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDvidOff.Click
        DvidOn = False
        ' Sending OPERATION on (0x80) clears the margin bits and returns the selected loops to
        ' their VOUT_COMMAND level.
        Call OperationOn()
        btnSetVout.Enabled = True
        btnOn.Enabled = True
        btnSoftOff.Enabled = True
        btnImmediateOff.Enabled = True
        btnMarginHigh.Enabled = True
        btnMarginLow.Enabled = True
    End Sub

    Private Sub SetDvidHigh()
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Dim VoutIndex As Integer = Command2Index(a, 0, "VOUT_MODE")
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Dim VoutExponent As Single = -8
                        Call AddSetVoutHigh(a, 0, VoutExponent)      'add the set Vout command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Dim VoutExponetBin As String = Byte2Bin(Device(a).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                            VoutExponetBin = VoutExponetBin.Substring(3)
                            Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)
                            Call AddSetVoutHigh(a, l, VoutExponent)      'add the set Vout command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    Private Sub AddSetVoutHigh(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        Dim Index As Integer
        Dim Mantissa As Single
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        Mantissa = CSng(Math.Round(ucVout(deviceNo).LoopVout(loopNo).nudMarginHigh.Value / (2 ^ exponent)))
        Index = Command2Index(deviceNo, loopNo, "VOUT_COMMAND")       'Set the Vout local at register
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte((Mantissa Mod 256))
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(Mantissa \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(33)   'add VOUT_COMMNAD 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa Mod 256))    'add mantissa 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(Mantissa \ 256)
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

    Private Sub SetDvidLow()
        MrwBufferIndex = 1
        MrwNoCommand = 0
        For a As Integer = 0 To TotalDevice - 1
            Dim VoutIndex As Integer = Command2Index(a, 0, "VOUT_MODE")
            Select Case Device(a).Family
                Case "Manhattan"
                    If Device(a).LoopNumber(0).PMBusOK = 2 And ucVout(a).LoopVout(0).chkShow.Checked Then
                        Dim VoutExponent As Single = -8
                        Call AddSetVoutLow(a, 0, VoutExponent)      'add the set Vout command into command buffer
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    For l As Integer = 0 To 1
                        If Device(a).LoopNumber(l).PMBusOK = 2 And ucVout(a).LoopVout(l).chkShow.Checked Then
                            Dim VoutExponetBin As String = Byte2Bin(Device(a).LoopNumber(l).PMBusReadBuffer(VoutIndex, 1))
                            VoutExponetBin = VoutExponetBin.Substring(3)
                            Dim VoutExponent As Single = Sbin2Sng(VoutExponetBin)
                            Call AddSetVoutLow(a, l, VoutExponent)      'add the set Vout command into command buffer
                        End If
                    Next
            End Select
        Next
        MrwCmdBuffer(0) = CByte(MrwNoCommand)   'the first byte of command buffer is the no. of commands need to be done
        Call ExeMultipleReadWrite(0)            'write this buffer into the device
    End Sub

    Private Sub AddSetVoutLow(ByVal deviceNo As Integer, ByVal loopNo As Integer, ByVal exponent As Single)
        Dim Index As Integer
        Dim Mantissa As Single
        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(2)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(0)   'add command step: write two bytes of data
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(loopNo)     'add loop no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1

        Mantissa = CSng(Math.Round(ucVout(deviceNo).LoopVout(loopNo).nudMarginLow.Value / (2 ^ exponent)))
        Index = Command2Index(deviceNo, loopNo, "VOUT_COMMAND")       'Set the Vout local at register
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 1) = CByte((Mantissa Mod 256))
        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(Index, 2) = CByte(Mantissa \ 256)

        MrwCmdBuffer(MrwBufferIndex) = CByte(Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2)  'add SMBus no.
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(3)    'add delay steps
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte(33)   'add VOUT_COMMNAD 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa Mod 256))    'add mantissa 
        MrwBufferIndex = MrwBufferIndex + 1
        MrwCmdBuffer(MrwBufferIndex) = CByte((Mantissa \ 256))
        MrwBufferIndex = MrwBufferIndex + 1
        MrwNoCommand = MrwNoCommand + 1
    End Sub

End Class
