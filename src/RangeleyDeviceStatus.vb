#Region "========================== IMPORT NAMESPACES =========================="

Imports System.Windows.Forms.DataVisualization.Charting

#End Region '========================= IMPORT NAMESPACES ==========================

''' <summary>
''' While open, the form raises UsbCommandModule.CheckDeviceStatus on Load and lowers it on
''' FormClosing. It redraws the three grids every 500 ms while both loops report PMBusOK = 2.
''' </summary>
Public Class RangeleyDeviceStatus

#Region "========================== VARIABLES =========================" '**

    ' Define variables
    Dim lvwCurrent As FlickerFreeListView
    Dim lvwPhaseFault As FlickerFreeListView
    Dim lvwVoltage As FlickerFreeListView
    Dim lvwFault As FlickerFreeListView
    Dim table As New DataTable("Table")
    ''' <summary>
    ''' This is the larger of the two PHASE_ACTIVE_MAX readbacks, set once when the form loads. It
    ''' fixes the number of phase rows, so a later register change never adds rows.
    ''' </summary>
    Dim currentMaxNumOfActivePhases As Integer = 0
    ''' <summary>
    ''' Set once in AddlvwCurrent, these flags decide which loop columns UpdateCurrent and
    ''' UpdateVoltage write to.
    ''' </summary>
    Dim bIsLoop1PhaseColumnExists As Boolean = False
    Dim bIsLoop2PhaseColumnExists As Boolean = False
    ''' <summary>
    ''' There is one display string per phase slot, 0 to 15, refilled on each tick by
    ''' UpdateCurrentPhaseValue.
    ''' </summary>
    Dim iPhase(15) As String

#End Region '========================= VARIABLES =========================

#Region "========================= EVENT HANDLERS =========================" '**

    ' ------------------------ User Called Functions ------------------------
    Private Sub EvsanorDeviceStatus_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Display the form name in the top blue bar with the HW part number
        ' as indexed from the SelectedDeviceIndex.
        Me.Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PartNumber.ToString + " Device Status"

        ' Create the ListView Frames
        AddlvwCurrent()
        AddlvwVoltage()
        AddlvwFault()

        ' Visually select the PCI_SELECT in dropdown
        cboSelectPhaseInfo.SelectedIndex = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PCI_SELECT)

        ' Disable polling until the user Leaves the page.
        UsbCommandModule.CheckDeviceStatus = UsbCommandModule.CheckDeviceStatus + 1

        ' Turn the polling timer on
        Timer1.Enabled = True

        'Increase the window size based on datagridview1
        If DataGridView1.Height > DataGridView2.Height Then
            ' This is the grid height plus the three label heights plus a 110-pixel margin. For
            ' example, 204 + 13 + 13 + 13 + 110 = 353.
            Me.Height = DataGridView1.Height + lblL1CurMaxActivePhases.Height + lblL2CurMaxActivePhases.Height + Label1.Height + 110
        ElseIf DataGridView2.Height > DataGridView1.Height Then
            Me.Height = DataGridView2.Height + lblL1CurMaxActivePhases.Height + lblL2CurMaxActivePhases.Height + Label1.Height + 110
        End If
        ' The help button sits 110 pixels to the right of the combined width of the first two
        ' grids.
        Dim posX As Integer = DataGridView1.Width + DataGridView2.Width + 110

        ' Position the help button
        btnHelp.Location = New Point(posX, Me.Height)
    End Sub

    ''' <summary>
    ''' This must undo the increment made in Load exactly once, otherwise CheckDeviceStatus stays
    ''' raised after the form is gone.
    ''' </summary>
    Private Sub RangeleyDeviceStatusLeave(sender As Object, e As EventArgs) Handles Me.FormClosing
        ' Re-enable polling when the user leaves the page.
        UsbCommandModule.CheckDeviceStatus = UsbCommandModule.CheckDeviceStatus - 1
    End Sub

    '---------------- Timer1_Tick & Related Local Functions----------------
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stop the status update timer
        Timer1.Stop()

        ' Only Update status if both regulators are running.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).PMBusOK = 2 And
           GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).PMBusOK = 2 Then

            ' Update latest current, voltage, and fault value in lvw
            UpdateCurrent()
            UpdateVoltage()
            UpdateFault()
        End If

        ' Enable the status update timer
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' These are public so that code outside the form can pause and resume polling.
    ''' </summary>
    Public Sub StopTimer1()
        Timer1.Stop()
    End Sub

    Public Sub StartTimer1()
        Timer1.Start()
    End Sub

    Private Sub AddlvwCurrent()
        Dim lvwCurrent As New FlickerFreeListView
        Dim bIsOneLoopSingleColumn As Boolean = False

        ' Get number of current active phases 
        Dim iCurrentActivePhasesLoop1 As Integer = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE_ACTIVE_MAX)
        Dim iCurrentActivePhasesLoop2 As Integer = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE_ACTIVE_MAX)

        ' Update the text box with readback from PHASE_ACTIVE_MAX register of each loop
        txtBoxL1CurMaxActivePhases.Text = CStr(iCurrentActivePhasesLoop1)
        txtBoxL2CurMaxActivePhases.Text = CStr(iCurrentActivePhasesLoop2)

        'Add column for datagridview1
        DataGridView1.ColumnCount = 3
        'Autosize the datagridview1
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        'Name the columns
        DataGridView1.Columns(0).Name = "Register"
        ' Check if any of the loop has current related ActivePhases.
        If iCurrentActivePhasesLoop1 >= 1 And iCurrentActivePhasesLoop2 < 1 Then
            ' A loop gets a column when its count is at least 1 and the other loop's is below 1.
            ' If both counts are below 1, the Else branch shows both columns with only the Iout
            ' row.
            DataGridView1.Columns(1).Name = "Loop 1"
            bIsLoop1PhaseColumnExists = True
            ' Do not display "Loop 2" column.
            DataGridView1.Columns(2).Visible = False
            bIsOneLoopSingleColumn = True ' for adjusting the width of listview
        ElseIf iCurrentActivePhasesLoop2 >= 1 And iCurrentActivePhasesLoop1 < 1 Then
            DataGridView1.Columns(2).Name = "Loop 2"
            bIsLoop2PhaseColumnExists = True
            ' Do not display "Loop 1" column.
            DataGridView1.Columns(1).Visible = False
            bIsOneLoopSingleColumn = True ' for adjusting the width of listview
        Else
            DataGridView1.Columns(1).Name = "Loop 1"
            DataGridView1.Columns(2).Name = "Loop 2"
            bIsLoop1PhaseColumnExists = True
            bIsLoop2PhaseColumnExists = True
            ' Make sure the default setting in designer is matched with regards to the displayed columns.
            DataGridView1.Columns(1).Visible = True
            DataGridView1.Columns(2).Visible = True
        End If

        Dim datagridviewHeight As Integer = DataGridView1.ColumnHeadersHeight
        Dim datagridviewColWidth As Integer = DataGridView1.RowHeadersWidth

        ' Add items to the listboxview
        If bIsLoop1PhaseColumnExists And bIsLoop2PhaseColumnExists Then
            ' When fewer values than columns are given, the remaining cell stays empty.
            DataGridView1.Rows.Add(New Object() {"Iout", "", ""})
        Else ' Only one loop has current phase
            DataGridView1.Rows.Add(New Object() {"Iout", ""})
        End If

        ' Get current loop with max number of active phase
        If iCurrentActivePhasesLoop1 > iCurrentActivePhasesLoop2 Then
            ' For example, counts of 6 and 2 give 6 phase rows, and the shorter loop's extra cells
            ' stay blank.
            currentMaxNumOfActivePhases = iCurrentActivePhasesLoop1
        Else
            currentMaxNumOfActivePhases = iCurrentActivePhasesLoop2
        End If

        For i As Integer = 0 To currentMaxNumOfActivePhases - 1
            If bIsLoop1PhaseColumnExists And bIsLoop2PhaseColumnExists Then
                ' Row 0 is Iout, so phase i sits at row i + 1, and UpdateCurrent relies on that
                ' offset.
                DataGridView1.Rows.Add(New Object() {"Ø" + (i + 1).ToString, "", ""})
            Else ' Only one loop has current phase
                DataGridView1.Rows.Add(New Object() {"Ø" + (i + 1).ToString, ""})
            End If

        Next

        ' Set the DataGridView height
        For Each datagridviewRowHgt As DataGridViewRow In DataGridView1.Rows
            ' The designer turns scrollbars off, so the grid is sized to fit every row. Each row
            ' adds its height plus 1 pixel for the grid line.
            datagridviewHeight = datagridviewHeight + datagridviewRowHgt.Height + 1
        Next
        DataGridView1.Height = datagridviewHeight

        ' Add column widths
        For Each datagridviewColWidt As DataGridViewColumn In DataGridView1.Columns
            datagridviewColWidth = datagridviewColWidth + datagridviewColWidt.Width + 1
        Next

        ' Adjust the datagridview with based on the number of visible column.
        If bIsOneLoopSingleColumn Then
            ' The Columns loop also counts the hidden column, so one column width plus its 1-pixel
            ' line is taken back off.
            datagridviewColWidth = datagridviewColWidth - (DataGridView1.Columns(1).Width + 1)
        End If

        ' Set the ListView width
        DataGridView1.Width = datagridviewColWidth

    End Sub

    '----------------------------- AddlvwVoltage() -----------------------------
    Private Sub AddlvwVoltage()
        ' Declare variables
        Dim datagridviewvWidth As Integer = DataGridView2.RowHeadersWidth

        'Add new columns for the DataGridView2
        DataGridView2.ColumnCount = 2
        DataGridView2.Columns(0).Name = "Register"
        DataGridView2.Columns(1).Name = "Value"
        ' The rows added below fix the indexes UpdateVoltage writes to: 0 and 1 are Vout, 2 is
        ' Vin, 3 is Vcc, 4 and 5 are temperatures, 6 is OffsetAddr, 7 and 8 are chip enables, and
        ' 9 is Vaux.
        DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        ' Add default items in listview
        DataGridView2.Rows.Add(New Object() {"Vout Loop 1", "0 V"})
        DataGridView2.Rows.Add(New Object() {"Vout Loop 2", "0 V"})
        DataGridView2.Rows.Add(New Object() {"Vin", "0 V"})
        DataGridView2.Rows.Add(New Object() {"Vcc", "0 V"})
        DataGridView2.Rows.Add(New Object() {"Temp 1", "25° C"})
        DataGridView2.Rows.Add(New Object() {"Temp 2", "25° C"})
        DataGridView2.Rows.Add(New Object() {"OffsetAddr", "0"})
        DataGridView2.Rows.Add(New Object() {"Chip Enable 1", "Disable"})
        DataGridView2.Rows.Add(New Object() {"Chip Enable 2", "Disable"})
        DataGridView2.Rows.Add(New Object() {"Vaux", "0 V"})

        ' Set the ListView height
        Dim dgvHeight As Integer = DataGridView2.ColumnHeadersHeight
        For Each datagridview1RowHeight As DataGridViewRow In DataGridView2.Rows
            dgvHeight = dgvHeight + datagridview1RowHeight.Height + 1
        Next
        DataGridView2.Height = dgvHeight

        ' Set the ListView width
        For Each datagridview1ColumnWidth As DataGridViewColumn In DataGridView2.Columns
            datagridviewvWidth = datagridviewvWidth + datagridview1ColumnWidth.Width + 1

        Next
        DataGridView2.Width = datagridviewvWidth
    End Sub

    ''' <summary>
    ''' The row order here must match the rows UpdateFault colours: OTP through Vcc follow FailCode
    ''' bits 128 down to 4, and SAlert is row 6.
    ''' </summary>
    Private Sub AddlvwFault()
        'Add columns for the datagridview3
        DataGridView3.ColumnCount = 3
        'Name the datagridview3 columns
        DataGridView3.Columns(0).Name = "Fault"
        DataGridView3.Columns(1).Name = "Loop 1"
        DataGridView3.Columns(2).Name = "Loop 2"
        DataGridView3.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        'Add rows for the datagridview3
        DataGridView3.Rows.Add(New Object() {"OTP", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"OCP", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"OVP", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"UVP", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"Vin", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"Vcc", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White
        DataGridView3.Rows.Add(New Object() {"SAlert", "", ""})
        DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.White
        DataGridView3.Rows(0).Cells(2).Style.BackColor = Color.White

        'Set datagridview3 size
        Dim datagridview3Height As Integer = DataGridView3.ColumnHeadersHeight
        For Each datagridview3RowHgt As DataGridViewRow In DataGridView3.Rows
            datagridview3Height = datagridview3Height + datagridview3RowHgt.Height + 1
        Next
        DataGridView3.Height = datagridview3Height

        Dim datagridview3Width As Integer = DataGridView3.RowHeadersWidth
        For Each datagridview3ColWidt As DataGridViewColumn In DataGridView3.Columns
            datagridview3Width = datagridview3Width + datagridview3ColWidt.Width + 1
        Next
        DataGridView3.Width = datagridview3Width
    End Sub

    '----------------------------- UpdateCurrent() -----------------------------
    Private Sub UpdateCurrent()
        ' Local variables
        Dim iCurrentActivePhasesLoop1 As Integer = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE_ACTIVE_MAX)
        Dim iCurrentActivePhasesLoop2 As Integer = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE_ACTIVE_MAX)
        ' These are 16-character binary strings. For phase i of a loop with N active phases, the
        ' character at position N - 1 - i is read, so with N = 6, phase 0 reads character 5 and
        ' phase 5 reads character 0.
        Dim sPhaseFault As String = UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).phaseFault(0), 16)
        Dim sIPhaseActiveMaxLoop1 As String = UtilityModule.Int2Bin(iCurrentActivePhasesLoop1, 16)
        Dim sIPhaseActiveMaxLoop2 As String = UtilityModule.Int2Bin(iCurrentActivePhasesLoop2, 16)

        ' Refresh phase count and assume maximum current of 254
        UtilityModule.UpdatePhaseCount(GlobalVariables.SelectedDeviceIndex)

        ' Initialize varables
        Dim iIoutLoop1 As Single = 0
        Dim iIoutLoop2 As Single = 0

        Dim grossPhases As Integer

        ' Get device's current phase max value. Do not include results that exceed 254.
        For iPhaseCount As Integer = 0 To currentMaxNumOfActivePhases - 1
            ' Any phase reading above 254 is written back as 0 in the shared device data, so other
            ' readers also see 0. Only the first currentMaxNumOfActivePhases entries are checked,
            ' but all 16 are decoded.
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(iPhaseCount) > 254 Then
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(iPhaseCount) = 0
            End If
        Next

        ' If both loop 1 and loop 2 has active phases,
        ' If only loop 1 or loop 2 has phase, but not both, update accordingly.
        If bIsLoop1PhaseColumnExists And bIsLoop2PhaseColumnExists Then
            ' Update Loop 1 and Loop 2 Iout and other related data.
            iIoutLoop1 = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).Iout
            ' The "##0.0" format always keeps one decimal, so 12.345 shows "12.3 A" and 0 shows
            ' "0.0 A".
            DataGridView1.Rows(0).Cells(1).Value = Format(iIoutLoop1, "##0.0") + " A"
            iIoutLoop2 = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).Iout
            DataGridView1.Rows(0).Cells(2).Value = Format(iIoutLoop2, "##0.0") + " A"
        Else
            If bIsLoop1PhaseColumnExists Then ' Update Loop 1 value
                ' Update Loop 1
                iIoutLoop1 = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).Iout
                DataGridView1.Rows(0).Cells(1).Value = Format(iIoutLoop1, "##0.0") + " A"
            ElseIf bIsLoop2PhaseColumnExists Then ' Update Loop 2 value
                ' Update Loop 2
                iIoutLoop2 = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).Iout
                DataGridView1.Rows(0).Cells(2).Value = Format(iIoutLoop2, "##0.0") + " A"
            End If
        End If

        ' Update the table to display the latest current phase values:
        UpdateCurrentPhaseValue()

        ' Initialize the current to zero
        grossPhases = 0

        ' Add correct current information
        For iPhaseCount As Integer = 0 To currentMaxNumOfActivePhases - 1
            ' Update the device current status if device is ON
            If bIsLoop1PhaseColumnExists And iPhaseCount < iCurrentActivePhasesLoop1 Then
                ''16-R1D Active phases LOOP 1
                ' Update loop 1 values

                'If SELECT_PHASE register has failed *not set to 0*,  Iout reports as 0 
                ' the contents within SELECT_PHASE register are invalid. 
                If iIoutLoop1 = 0 And sIPhaseActiveMaxLoop1.Substring(iCurrentActivePhasesLoop1 - 1 - iPhaseCount, 1) = "1" Then

                    ' When the loop's Iout is exactly 0, an active phase shows "0.0 A" rather than
                    ' the decoded iPhase text.
                    DataGridView1.Rows(1 + iPhaseCount).Cells(1).Value = "0.0 A"
                ElseIf sIPhaseActiveMaxLoop1.Substring(iCurrentActivePhasesLoop1 - 1 - iPhaseCount, 1) = "1" Then
                    DataGridView1.Rows(1 + iPhaseCount).Cells(1).Value = iPhase(iPhaseCount)
                Else
                    DataGridView1.Rows(1 + iPhaseCount).Cells(1).Value = ""
                End If

                ' Comparing a one-character string with the number 1 relies on Option Strict Off,
                ' which converts "0" or "1" to a number first.
                If sPhaseFault.Substring(iCurrentActivePhasesLoop1 - 1 - iPhaseCount, 1) = 1 Then
                    ' Set the background color as red for the problematic phase
                    DataGridView1.Rows(iPhaseCount + 1).Cells(1).Style.BackColor = Color.Red
                Else
                    ' The colour is set on every tick, so a cell goes back to white once its fault
                    ' bit clears.
                    DataGridView1.Rows(iPhaseCount + 1).Cells(1).Style.BackColor = Color.White
                End If

            End If

            If bIsLoop2PhaseColumnExists And iPhaseCount < iCurrentActivePhasesLoop2 Then
                '16-R1D Active phases loop2
                ' Update Loop 2 values if there is no fault

                If iIoutLoop2 = 0 And sIPhaseActiveMaxLoop2.Substring(iCurrentActivePhasesLoop2 - 1 - iPhaseCount, 1) = "1" Then
                    DataGridView1.Rows(iPhaseCount + 1).Cells(2).Value = "0.0 A"
                ElseIf sIPhaseActiveMaxLoop2.Substring(iCurrentActivePhasesLoop2 - 1 - iPhaseCount, 1) = "1" Then
                    ' Loop 2 reads the 16-slot iPhase array from the top. Ø1 shows iPhase(15), Ø2
                    ' shows iPhase(14), and so on, while loop 1 uses iPhase(i) from the bottom.
                    DataGridView1.Rows(1 + iPhaseCount).Cells(2).Value = iPhase(15 - iPhaseCount)
                Else
                    DataGridView1.Rows(1 + iPhaseCount).Cells(2).Value = ""
                End If

                '16-R1D Active phases LOOP 2.
                ' Update loop 2 faults
                If iPhaseCount < iCurrentActivePhasesLoop2 Then
                    If sPhaseFault.Substring(iCurrentActivePhasesLoop2 - 1 - iPhaseCount, 1) = 1 Then
                        DataGridView1.Rows(1 + iPhaseCount).Cells(2).Style.BackColor = Color.Red
                    Else
                        DataGridView1.Rows(1 + iPhaseCount).Cells(2).Style.BackColor = Color.White
                    End If
                End If
            End If

        Next

    End Sub

    '------------------------ UpdateCurrentPhaseValue() ------------------------
    Private Sub UpdateCurrentPhaseValue()
        ' Update the latest information on current phase
        Select Case cboSelectPhaseInfo.SelectedIndex
            ' The Case numbers are the dropdown item positions, and those are also the values
            ' stored in PCI_SELECT. Reordering the items in the designer changes what each
            ' register value means.
            Case 0
                'Raw ADC output. Bits [6:0]
                For i As Integer = 0 To 15
                    ' The value becomes a 7-character binary string and is read back unsigned, so
                    ' this column shows a code count rather than amperes.
                    iPhase(i) = UtilityModule.Bin2Int(UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(i), 7), False).ToString
                Next

            Case 1
                ' 0A reference code, without leading 1. Q = 1/2 ADC code. Bits [6:0]
                For i As Integer = 0 To 15
                    iPhase(i) = UtilityModule.Bin2Int(UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(i), 7), False).ToString
                Next

            Case 2
                'Unfiltered, signed 2's complement phase current. Q = 1/8 A.
                'The true MSB is bit [10], bits [10:8] are sign extension bits. [s8.3]. Bits [10:0]
                For i As Integer = 0 To 15
                    Dim b As String = UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(i), 11)
                    ' The 11 bits are read as signed and divided by 8 because one step is 1/8 A.
                    ' For example, raw 20 shows "2.5 A", and raw 2040 ("11111111000") is -8, which
                    ' shows "-1.0 A".
                    iPhase(i) = Format(UtilityModule.Bin2Int(b, True) / 8, "##0.0") + " A"
                Next

            Case 3
                ' Filtered signed 2's complement phase current. Q = 1A
                For i As Integer = 0 To 15
                    Dim c As String = UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(i), 8)
                    ' Eight bits are read as signed with one step equal to 1 A. For example, raw
                    ' 100 shows "100.0 A" and raw 255 shows "-1.0 A".
                    iPhase(i) = Format(UtilityModule.Bin2Int(c, True), "##0.0") + " A"
                Next

            Case 4
                'Signed 2's complement lspb adj_cnt. bits [10:2]. Q= 20.83 ns/64
                Dim d As String
                For i As Integer = 0 To 15
                    ' The 11-character string is taken most significant bit first, so its first
                    ' nine characters are bits [10:2] and the two low bits are dropped. For
                    ' example, a raw 2044 gives "11111111100", then "111111111", which is -1, and
                    ' -1 × 20.83 / 64 shows as "-0.33 ns".
                    d = UtilityModule.Int2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PhaseCurrent(i), 11).Substring(0, 9)
                    iPhase(i) = Format((UtilityModule.Bin2Int(d, True) * 20.83 / 64), "##0.00") + " ns"
                Next

        End Select

    End Sub

    ''' <summary>
    ''' A Vout row whose loop has no phase column is never written and keeps its "0 V" placeholder.
    ''' </summary>
    Private Sub UpdateVoltage()

        ' Update voltage column
        If bIsLoop1PhaseColumnExists And bIsLoop2PhaseColumnExists Then
            ' Update loop 1 voltage
            DataGridView2.Rows(0).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).Vout, "0.000") + " V"
            ' Update loop 2 voltage
            DataGridView2.Rows(1).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).Vout, "0.000") + " V"
        Else
            If bIsLoop1PhaseColumnExists Then
                ' Update loop 1 voltage
                DataGridView2.Rows(0).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).Vout, "0.000") + " V"
            ElseIf bIsLoop2PhaseColumnExists Then
                ' Update loop 2 voltage
                DataGridView2.Rows(1).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).Vout, "0.000") + " V"
            End If
        End If

        ' Vin and Vcc keep two decimals, and the temperatures are rounded to whole degrees, so
        ' 45.6 shows "46° C".
        DataGridView2.Rows(2).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).Vin, "#0.00") + " V"
        DataGridView2.Rows(3).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cVcc, "0.00") + " V"
        DataGridView2.Rows(4).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cTemp1, "##0") + "° C"
        DataGridView2.Rows(5).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cTemp2, "##0") + "° C"
        'Update the OffsetAddr, Display the OffsetAddr at location specified by OFFSET_DEVICE_ADDRESS bit3:2 of PACKAGE_CONFIG register
        DataGridView2.Rows(6).Cells(1).Value = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cSaddr.ToString()

        ' Update the chip enable information
        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).ChipEnable Then
                ' The enable rows are 7 + loop index, so only loops 0 and 1 have rows. A third
                ' loop would overwrite the Vaux row in row 9.
                DataGridView2.Rows(7 + i).Cells(1).Value = "Enable"
            Else
                DataGridView2.Rows(7 + i).Cells(1).Value = "Disable"
            End If
        Next

        'Update the row 9 (Vaux) based on Bits 2:3 of the PACKAGE_CONFIG register
        Dim packet_Config As Integer = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PACKAGE_CONFIG)
        ' Only the last two characters of a 5-character binary string are kept. For example,
        ' PACKAGE_CONFIG 13 gives "01101", then "01", which is 1, so Vaux is shown. A value of 6
        ' gives "00110", then "10", which is 2, so the row shows "Vaux Disabled".
        Dim checkVauxBin As String = Int2Bin(packet_Config, 5)
        Dim checkVauxVal As String = checkVauxBin.Substring(3, 2)
        Dim checkVauxDec As Integer = Bin2Int(checkVauxVal, False)
        'If bits 2:3 is set to 1, Vaux is enabled
        If checkVauxDec = 1 Then
            DataGridView2.Rows(9).Cells(1).Value = Format(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Vaux, "0.00") + " V"
        Else
            DataGridView2.Rows(9).Cells(1).Value = ("Vaux Disabled")

        End If

    End Sub

    Private Sub UpdateFault()
        ' Note: MFR_STATUS register bits 7:4 for XDPE132G5C are either RESERVED or set to ZERO
        ' Bits 3:0 are "OFFSET FAULT STATUS" and are NOT used in Rangeley.

        ' OTP condition
        For i As Integer = 0 To 1
            ' Bit masks 128, 64, 32, 16, 8 and 4 map to rows 0 to 5 in the order AddlvwFault adds
            ' them. CByte raises an overflow error for any FailCode outside 0 to 255.
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 128) > 0 Then
                DataGridView3.Rows(0).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(0).Cells(1 + i).Style.BackColor = Color.White
            End If
        Next

        ' OCP condition
        For i As Integer = 0 To 1
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 64) > 0 Then
                DataGridView3.Rows(1).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(1).Cells(1 + i).Style.BackColor = Color.White
            End If
        Next

        ' OVP condition
        For i As Integer = 0 To 1
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 32) > 0 Then
                DataGridView3.Rows(2).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(2).Cells(1 + i).Style.BackColor = Color.White
            End If
        Next

        ' UVP condition
        For i As Integer = 0 To 1
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 16) > 0 Then
                DataGridView3.Rows(3).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(3).Cells(1 + i).Style.BackColor = Color.White
            End If
            ' Update repaints the grid straight away instead of waiting for the next paint
            ' message.
            DataGridView3.Update()
        Next

        ' Vin condition
        For i As Integer = 0 To 1
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 8) > 0 Then
                DataGridView3.Rows(4).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(4).Cells(1 + i).Style.BackColor = Color.White
            End If
            DataGridView3.Update()
        Next

        ' Vcc condition
        For i As Integer = 0 To 1
            If (CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).FailCode) And 4) > 0 Then
                DataGridView3.Rows(5).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(5).Cells(1 + i).Style.BackColor = Color.White
            End If

        Next

        ' Set SMBAlert
        For i As Integer = 0 To 1
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).smbAlert Then
                DataGridView3.Rows(6).Cells(1 + i).Style.BackColor = Color.Coral
            Else
                DataGridView3.Rows(6).Cells(1 + i).Style.BackColor = Color.White
            End If
            DataGridView3.Update()
        Next
    End Sub

    ''' <summary>
    ''' This also fires when Load copies PCI_SELECT into SelectedIndex, so opening the form writes
    ''' that same value back once. The item index is the register value, so only 0 to 4 can be sent.
    ''' </summary>
    Private Sub cboSelectPhaseInfo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSelectPhaseInfo.SelectedIndexChanged
        ' Update PCI_SELECT register to the value in the dropdown
        ' Command that is valid only for the PCI_SELECT register
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex,
                                                   RangeleyRegisterList.Rangeley.PCI_SELECT,
                                                   cboSelectPhaseInfo.SelectedIndex)

        ' Write to the PCI_SELECT register in the EEPROM immediately
        UsbCommandModule.i2cWriteWord(RangeleyRegisterList.Rangeley.PCI_SELECT.Address)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The relative path is resolved against the current working directory. Any failure to
            ' open the file shows the same message.
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\Utilities\HF_UT_DeviceStatus.pdf")

        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

#End Region '========================= EVENT HANDLERS ==========================

End Class
