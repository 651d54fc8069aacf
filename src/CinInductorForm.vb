' Sizes inductors and input capacitors for a multiphase buck-style regulator and lists the parts
' that qualify in two grids. On load, two in-memory part tables are built first, then the grids
' are laid out with blank rows. Button1 runs FindInductor and then FindCapacitor. Each of these
' reads the numeric inputs, writes computed scores into its table, sorts that table's default view
' and copies the top rows into its grid. NumberOfInductors is shared between FindInductor and
' AddDgvInductor, so the inductor grid is rebuilt with exactly as many rows as there are matching
' parts.
Partial Public Class CinInductorForm
    ''' <summary>
    ''' Holds the inductor catalog as strings. FindInductor overwrites columns 10 to 12 on every
    ''' run, so the table also carries the scores from the last calculation.
    ''' </summary>
    Dim InductorTable As DataTable
    ''' <summary>
    ''' Holds the capacitor catalog. FindCapacitor rewrites column 7 (Quantity) for every row on
    ''' each run.
    ''' </summary>
    Dim CapacitorTable As DataTable
    ''' <summary>
    ''' Runs the two searches independently. Neither result feeds the other, so their order only
    ''' affects which grid refreshes first.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Inductor
        FindInductor()
        ' Grids select a cell by default after being filled. Clearing the selection leaves no row
        ' highlighted as if it were preferred.
        dgvInductor.ClearSelection()

        'Capacitor
        FindCapacitor()
        dgvCapacitor.ClearSelection()


    End Sub


    ''' <summary>
    ''' Sets up the form. The order of these steps matters.
    ''' </summary>
    Private Sub InductorCinForm_Load(sender As Object, e As EventArgs) Handles Me.Load



        ' Both tables must exist before the grids are laid out, because AddDgvCapacitor takes its
        ' row count from CapacitorTable.Rows.Count and would fail on a table that is still
        ' Nothing.
        BuildInductorTable()
        BuildCapacitorTable()


        ' Setting the indexes raises the SelectedIndexChanged handlers, which set the initial
        ' picture and hide the shunt-resistor inputs.
        cboIsense.SelectedIndex = 0
        cboVinTopology.SelectedIndex = 0

        ' The first call uses the field's starting value of 10 for NumberOfInductors, so the
        ' inductor grid opens with 10 blank rows.
        AddDgvInductor()
        AddDgvCapacitor()

        ' Set last so that ValueChanged events raised while the form initializes do not update the
        ' phases label.
        FormLoaded = True

    End Sub

    ''' <summary>
    ''' Builds the inductor grid's seven columns and NumberOfInductors blank rows. FindInductor
    ''' clears the grid and calls this again, so the row count always equals the current match
    ''' count.
    ''' </summary>
    Private Sub AddDgvInductor()
        Dim Headers() As String = New String() {"P/N", "MFR", "Core", "L (nH)", "Isat", "Size (mm)", "Ical"}
        Dim Width() As Integer = New Integer() {145, 120, 100, 60, 50, 80, 50}


        ' The upper bound of 6 matches the seven entries in Headers and Width. Adding a column
        ' means changing all three together.
        For i As Integer = 0 To 6
            Dim column As New DataGridViewTextBoxColumn()
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.Width = Width(i)
            column.Name = "column" + i.ToString()
            dgvInductor.Columns.Add(column)
            column.HeaderText = Headers(i)
            column.HeaderCell.Style.Font = New Font("Arial", 10, FontStyle.Bold)
        Next

        ' After a search this is the number of parts that passed. At first load it is the field's
        ' starting value of 10.
        Dim NumofRows As Integer = NumberOfInductors

        ' Keeps at least one empty row, so the grid still shows a body when no inductor passes.
        If NumofRows = 0 Then NumofRows = 1

        For i As Integer = 0 To NumofRows - 1
            ' The value placed in the first cell here is replaced by an empty string in the next
            ' loop.
            dgvInductor.Rows.Add(Hex("0"))
            dgvInductor.Rows(i).Height = 20 * GlobalVariables.Yscale
        Next

        ' Centers every cell and blanks all seven cells of each row.
        For i As Integer = 0 To NumofRows - 1
            dgvInductor.Rows(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            For j As Integer = 0 To 6
                dgvInductor.Item(j, i).Value = ""
            Next

        Next


        dgvInductor.ClearSelection()

    End Sub

    ''' <summary>
    ''' Loads the inductor catalog into InductorTable. Column 3 is inductance in nH and column 5 is
    ''' the saturation current used as the pass limit. Columns 10 to 12 start as "999" and are
    ''' written by FindInductor.
    ''' </summary>
    Private Sub BuildInductorTable()

        Dim PartNumber(,) As String = New String(,) {{"FP1007R3-R23-R", "Cooper Bussmann", "Ferrite", "230", "0.00029", "40", "125", "10", "8", "8x10.4x7.5", "999", "999", "999"},
                      {"FP1007R3-R22-R", "Cooper Bussmann", "Ferrite", "215", "0.00029", "43", "125", "10", "8", "8x10.4x7.5", "999", "999", "999"},
                                        {"FP1007R3-R17-R", "Cooper Bussmann", "Ferrite", "170", "0.00029", "60", "125", "10", "8", "8x10.4x7.5", "999", "999", "999"},
                      {"FP1007R3-R15-R", "Cooper Bussmann", "Ferrite", "150", "0.00029", "70", "125", "10", "8", "8x10.4x7.5", "999", "999", "999"},
                      {"FP1007R3-R12-R", "Cooper Bussmann", "Ferrite", "120", "0.00029", "86", "125", "10", "8", "8x10.4x7.5", "999", "999", "999"},
                      {"FP1008-120-R", "Cooper Bussmann", "Ferrite", "114", "0.00017", "88", "125", "10", "5", "8x10.8x8", "999", "999", "999"},
                      {"FP1008-150-R", "Cooper Bussmann", "Ferrite", "144", "0.00017", "68", "125", "10", "5", "8x10.8x8", "999", "999", "999"},
                      {"FP1008-180-R", "Cooper Bussmann", "Ferrite", "180", "0.00017", "53", "125", "10", "5", "8x10.8x8", "999", "999", "999"},
                      {"FDUE1040D-R20M", "Toko", "Powdered Iron", "200", "0.00041", "46", "25", "20", "7", "10x11.5x3.7", "999", "999", "999"},
                      {"ETQP4LR18DG", "Panasonic", "Powdered Iron", "180", "0.00041", "42", "25", "20", "7", "10x11.7x4", "999", "999", "999"},
                      {"PIME104T-R22MS0R607", "Cyntec", "Powdered Iron", "220", "0.0006", "70", "25", "20", "7", "10x11x3.8", "999", "999", "999"},
                      {"MSS1038-102NLC", "Coilcraft", "Ferrite", "1000", "0.00600", "12.1", "25.0", "30", "10", "10x10x3.8", "999", "999", "999"},
                      {"MSS1038-152NLC", "Coilcraft", "Ferrite", "1500", "0.00810", "11.06", "25.0", "30", "10", "10x10x3.8", "999", "999", "999"},
                      {"MSS1038-252NLC", "Coilcraft", "Ferrite", "2500", "0.01000", "9.26", "25.0", "30", "10", "10x10x3.8", "999", "999", "999"},
                      {"MSS1038-382NLC", "Coilcraft", "Ferrite", "3800", "0.01300", "7.64", "25.0", "30", "10", "10x10x3.8", "999", "999", "999"},
                      {"MSS1038-522NLC", "Coilcraft", "Ferrite", "5200", "0.02200", "6.14", "25.0", "30", "10", "10x10x3.8", "999", "999", "999"},
                      {"XAL7030-161MEC", "Coilcraft", "Powdered Iron", "160", "0.00126", "60", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-301MEC", "Coilcraft", "Powdered Iron", "300", "0.00192", "41", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-601MEC", "Coilcraft", "Powdered Iron", "600", "0.00330", "36", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-102MEC", "Coilcraft", "Powdered Iron", "1000", "0.00500", "28", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-152MEC", "Coilcraft", "Powdered Iron", "1500", "0.00836", "23.5", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-222MEC", "Coilcraft", "Powdered Iron", "2200", "0.01507", "18", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-272MEC", "Coilcraft", "Powdered Iron", "2700", "0.01730", "12.8", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-332MEC", "Coilcraft", "Powdered Iron", "3300", "0.02145", "12.3", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-472MEC", "Coilcraft", "Powdered Iron", "4700", "0.02772", "12", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL7030-562MEC", "Coilcraft", "Powdered Iron", "5600", "0.03330", "11.5", "25", "20", "10", "7x7x3", "999", "999", "999"},
                      {"XAL1030-161MEC", "Coilcraft", "Powdered Iron", "160", "0.00121", "88", "25", "20", "10", "10x10x3", "999", "999", "999"},
                      {"XAL1030-301MEC", "Coilcraft", "Powdered Iron", "300", "0.00170", "68", "25", "20", "10", "10x10x3", "999", "999", "999"},
                      {"XAL1030-561MEC", "Coilcraft", "Powdered Iron", "560", "0.00275", "44", "25", "20", "10", "10x10x3", "999", "999", "999"},
                      {"XAL1030-102MEC", "Coilcraft", "Powdered Iron", "1000", "0.00495", "35", "25", "20", "10", "10x10x3", "999", "999", "999"},
                      {"SL37408A-R12KHF", "ITG", "Ferrite", "120", "0.00023", "87", "100", "10", "5", "9.4x8x10", "999", "999", "999"},
                      {"SL37408A-R15KHF", "ITG", "Ferrite", "150", "0.00023", "69", "100", "10", "5", "9.4x8x10", "999", "999", "999"},
                      {"SL37408A-R18KHF", "ITG", "Ferrite", "180", "0.00023", "58", "100", "10", "5", "9.4x8x10", "999", "999", "999"}}


        ' Every column is String, so numeric fields are parsed with CSng wherever they are used,
        ' and sorting compares text.
        InductorTable = New DataTable
        InductorTable.Columns.Add("PartNumber", GetType(String))
        InductorTable.Columns.Add("MFR", GetType(String))
        InductorTable.Columns.Add("Core", GetType(String))
        InductorTable.Columns.Add("Inductance", GetType(String))
        InductorTable.Columns.Add("DCR", GetType(String))
        InductorTable.Columns.Add("Isat", GetType(String))
        InductorTable.Columns.Add("Temperature", GetType(String))
        InductorTable.Columns.Add("IndTol", GetType(String))
        InductorTable.Columns.Add("DCRTol", GetType(String))
        InductorTable.Columns.Add("Size", GetType(String))
        InductorTable.Columns.Add("Variance", GetType(String))
        InductorTable.Columns.Add("AbsVariance", GetType(String))
        InductorTable.Columns.Add("PeakCurrent", GetType(String))


        ' Copies each catalog row in the array's order. The 13 values map one-to-one onto the 13
        ' columns above.
        For i As Integer = 0 To PartNumber.GetLength(0) - 1 'loop through  db array
            InductorTable.Rows.Add(PartNumber(i, 0), PartNumber(i, 1), PartNumber(i, 2), PartNumber(i, 3), PartNumber(i, 4), PartNumber(i, 5), PartNumber(i, 6), PartNumber(i, 7), PartNumber(i, 8), PartNumber(i, 9), PartNumber(i, 10), PartNumber(i, 11), PartNumber(i, 12))
        Next

    End Sub


    ''' <summary>
    ''' Tests every inductor against a current requirement built from the inputs and marks the ones
    ''' that pass. It then rebuilds the grid and fills it from the table view sorted by AbsVariance.
    ''' </summary>
    Private Sub FindInductor()
        ' Resets the count so that it reflects only this run. AddDgvInductor later uses it as the
        ' number of grid rows.
        NumberOfInductors = 0


        ' The Decimal result is rounded to the nearest Integer, with halves going to even: 136 /
        ' 30 = 4.53 gives 5. If Iout is less than half the per-phase current the rounded value
        ' is 0, so at least one phase is used.
        Dim TotalPhases As Integer = Math.Max(1, CInt(nudIout.Value / nudPerPhase.Value))

        '----Calculate Inductor----
        Dim Vinmax As Single = nudVin.Value * (1 + nudVinTOB.Value * 0.01)
        ' Adds a 20% margin to the output current. Example: Iout 100 gives Ipeak 120.
        Dim Ipeak As Single = nudIout.Value * 1.2
        ' Lowers the output voltage by the load-line drop at Ipeak, with the load line scaled by
        ' 0.001. Example: Vout 1.0 with a load line of 0.5 at 120 A gives 1.0 − 0.06 = 0.94.
        Dim Vout As Single = nudVout.Value - nudLoadLine.Value * 0.001 * Ipeak
        ' Multiplies the voltage ratio by the switching period at the low end of the frequency
        ' tolerance (Fsw in kHz × 1000), then divides by the efficiency fraction. Example: 0.94 /
        ' 12.6 with 500 kHz and 10% tolerance gives 0.0746 × 2.22e-6 = 1.66e-7; dividing by 0.9
        ' gives about 1.84e-7.
        Dim Dcyc As Single = Vout / Vinmax * (1 / (nudFsw.Value * 1000 * (1 - nudFswTol.Value * 0.01))) / (nudEfficiency.Value * 0.01)
        Dim VL As Single

        Dim L As Single
        Dim LuH As Single

        ' Splits the margined current evenly across the phases. Example: 120 A over 4 phases gives
        ' 30 A.
        Dim AvgCurrent As Single = Ipeak / TotalPhases
        Dim Iac As Single
        ' Takes the root-sum-square of the DCR tolerance fraction and four fixed terms, then
        ' scales by the per-phase current. Example: a 10% tolerance gives sqrt(0.01 + 0.000237) ≈
        ' 0.1012, so 30 A adds about 3.04.
        Dim ESR As Single = Math.Sqrt((nudDcrTol.Value * 0.01) ^ 2 + 0.0001 + 0.0001 + 0.000001 + 0.000036) * AvgCurrent
        Dim Requirement As Single
        Dim Iacpluspeak As Single


        ' The rows are tested in table order, but the order does not change which parts pass; the
        ' sort afterwards decides the display order.
        For i As Integer = 0 To InductorTable.Rows.Count - 1

            ' Resets the sort score for every row, so a part that passed in an earlier run but
            ' fails now sorts behind the parts that pass.
            InductorTable.Rows(i).Item(11) = "999"

            LuH = CSng(InductorTable.Rows(i).Item(3))

            ' Converts the catalog value from nH to henries.
            L = LuH * 10 ^ -9


            ' Divides the voltage across the inductor by the minimum inductance after tolerance,
            ' then multiplies by Dcyc. This uses the unadjusted nudVout. Example: (12.6 − 1.0) /
            ' (200e-9 × 0.8) × 1.84e-7 ≈ 13.3.
            VL = (Vinmax - nudVout.Value) / (L * (1 - nudInductorTol.Value * 0.01)) * Dcyc

            ' Takes half of that swing. The Requirement below adds both this value and VL / 2.
            Iac = (VL / 2)

            Dim VinDroop As Single
            ' Index 0 adds nothing, index 1 adds half of VL and index 2 adds an eighth of VL.
            ' These indexes match the three pictures chosen in
            ' cboVinTopology_SelectedIndexChanged.
            Select Case cboVinTopology.SelectedIndex
                Case 0
                    VinDroop = 0
                Case 1
                    VinDroop = VL / 2
                Case 2
                    VinDroop = VL / 8
            End Select

            ' Sums the per-phase terms. Example: 30 + 3.04 + 6.65 + 6.65 + 0 ≈ 46.3 A for the
            ' single-input topology.
            Requirement = AvgCurrent + ESR + VL / 2 + Iac + VinDroop

            ' Reads the catalog's Isat column, which is the limit the requirement must stay under.
            Iacpluspeak = CSng(InductorTable.Rows(i).Item(5))
            ' Both branches apply the same test and writes, so the outcome does not depend on
            ' whether an earlier row already passed.
            If NumberOfInductors = 0 Then

                If Iacpluspeak > Requirement Then

                    ' Stores the signed margin as a fraction of Isat. The value is negative
                    ' whenever the part passes. Example: requirement 46.3 against Isat 60 gives
                    ' −0.228.
                    InductorTable.Rows(i).Item(10) = ((Requirement - Iacpluspeak) / Iacpluspeak).ToString
                    ' Stores the margin in tenths of Isat, rounded and padded to three digits, for
                    ' the sort. Example: |−0.228 × 10| = 2.28 → "002". With a positive requirement
                    ' the value stays below 10, so a passing part is at most "010" and sorts ahead
                    ' of the "999" reset.
                    InductorTable.Rows(i).Item(11) = (Math.Round(Math.Abs((Requirement - Iacpluspeak) * 10 / Iacpluspeak))).ToString.PadLeft(3, "0")
                    InductorTable.Rows(i).Item(12) = Format(Requirement, "00.0")

                    NumberOfInductors = NumberOfInductors + 1

                End If

            Else
                If Iacpluspeak > Requirement Then

                    InductorTable.Rows(i).Item(10) = ((Requirement - Iacpluspeak) / Iacpluspeak).ToString
                    InductorTable.Rows(i).Item(11) = (Math.Round(Math.Abs((Requirement - Iacpluspeak) * 10 / Iacpluspeak))).ToString.PadLeft(3, "0")
                    InductorTable.Rows(i).Item(12) = Format(Requirement, "00.0")

                    NumberOfInductors = NumberOfInductors + 1

                End If

            End If


        Next

        ' Removes all rows and columns so that AddDgvInductor can rebuild the grid with
        ' NumberOfInductors rows.
        dgvInductor.Rows.Clear()
        dgvInductor.Columns.Clear()
        AddDgvInductor()
        ' DefaultView keeps its sort across runs. Sorting the view leaves the table's own row
        ' order unchanged.
        Dim view As DataView = InductorTable.DefaultView
        ' This is a text sort, and it works only because every score has the same three-digit
        ' width. Passing parts come first, ordered by smallest margin.
        view.Sort = "AbsVariance ASC"


        If NumberOfInductors = 0 Then
            lblInductor.Text = "No Inductor Found"
            lblInductor.ForeColor = Color.Red
        Else
            lblInductor.Text = "Recommended Inductors"
            lblInductor.ForeColor = Color.Blue
        End If


        ' Copies only the first NumberOfInductors rows of the view. These are exactly the passing
        ' parts, which matches the rows the grid was just given.
        For i As Integer = 0 To NumberOfInductors - 1

            dgvInductor.Item(0, i).Value = view.Item(i).Item(0)
            dgvInductor.Item(1, i).Value = view.Item(i).Item(1)
            dgvInductor.Item(2, i).Value = view.Item(i).Item(2)
            dgvInductor.Item(3, i).Value = view.Item(i).Item(3)
            ' The grid's Isat column shows catalog column 5 with an amps suffix. The DCR and
            ' temperature columns are not displayed.
            dgvInductor.Item(4, i).Value = view.Item(i).Item(5) & "A"
            dgvInductor.Item(5, i).Value = view.Item(i).Item(9)
            ' The Ical column shows the computed requirement stored in column 12, not a catalog
            ' value.
            dgvInductor.Item(6, i).Value = view.Item(i).Item(12) & "A"


        Next
    End Sub


    ''' <summary>
    ''' Builds the capacitor grid's six columns, with one blank row per catalog entry. FindCapacitor
    ''' later fills every one of these rows.
    ''' </summary>
    Private Sub AddDgvCapacitor()

        Dim Headers() As String = New String() {"P/N", "MFR", "Capacitance (uF)", "Quantity", "Size (mm)", "Package"}
        Dim Width() As Integer = New Integer() {120, 140, 100, 70, 73, 100}


        For i As Integer = 0 To 5
            Dim column As New DataGridViewTextBoxColumn()
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.Width = Width(i)
            column.Name = "column" + i.ToString()
            dgvCapacitor.Columns.Add(column)
            column.HeaderText = Headers(i)
            column.HeaderCell.Style.Font = New Font("Arial", 10, FontStyle.Bold)
        Next


        ' Unlike the inductor grid, the row count is fixed by the table size, because every
        ' capacitor is listed whatever its quantity.
        For i As Integer = 0 To CapacitorTable.Rows.Count - 1
            dgvCapacitor.Rows.Add(Hex("0"))
            dgvCapacitor.Rows(i).Height = 20 * GlobalVariables.Yscale
        Next


        For i As Integer = 0 To CapacitorTable.Rows.Count - 1
            dgvCapacitor.Rows(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            For j As Integer = 0 To 5
                dgvCapacitor.Item(j, i).Value = ""
            Next
        Next

        dgvCapacitor.ClearSelection()

    End Sub
    ''' <summary>
    ''' Loads the capacitor catalog. Column 2 is capacitance in μF, column 4 is the ripple-current
    ''' rating and column 7 is the quantity written by FindCapacitor.
    ''' </summary>
    Private Sub BuildCapacitorTable()

        '---Capacitor---

        Dim Capacitor(,) As String = New String(,) {{"16SEQP150M", "Sanyo", "150", "16", "3.02", "8x10", "Axial Thru-hole", "0"},
                                                    {"16SEQP180M", "Sanyo", "180", "16", "3.64", "12x8", "Axial Thru-hole", "0"},
                                                    {"16SEQP330M", "Sanyo", "330", "16", "4.72", "13x10", "Axial Thru-hole", "0"},
                                                    {"16SVPC39M", "Sanyo", "39", "16", "1.82", "5.9x5", "SMD", "0"},
                                                    {"16SVPC39MV", "Sanyo", "39", "16", "2.35", "5.9x5", "SMD", "0"},
                                                    {"16SVPC68M", "Sanyo", "68", "16", "2.2", "5.9x6.3", "SMD", "0"},
                                                    {"16SVPC68MV", "Sanyo", "68", "16", "2.44", "5.9x6.3", "SMD", "0"},
                                                    {"16SVPC100M", "Sanyo", "100", "16", "2.49", "5.9x6.3", "SMD", "0"},
                                                    {"16SVPC120M", "Sanyo", "120", "16", "2.9", "6.9x8", "SMD", "0"},
                                                    {"16SVPC150M", "Sanyo", "150", "16", "3.22", "6.9x8", "SMD", "0"},
                                                    {"16SVPC270M", "Sanyo", "270", "16", "4.07", "11.9x8", "SMD", "0"}}


        ' All columns are strings. FindCapacitor parses the capacitance and ripple columns with
        ' CSng.
        CapacitorTable = New DataTable
        CapacitorTable.Columns.Add("PartNumber", GetType(String))
        CapacitorTable.Columns.Add("MFR", GetType(String))
        CapacitorTable.Columns.Add("Capacitance", GetType(String))
        CapacitorTable.Columns.Add("Rated Voltage", GetType(String))
        CapacitorTable.Columns.Add("Ripple Current", GetType(String))
        CapacitorTable.Columns.Add("Size", GetType(String))
        CapacitorTable.Columns.Add("Package", GetType(String))
        CapacitorTable.Columns.Add("Quantity", GetType(String))

        For i As Integer = 0 To Capacitor.GetLength(0) - 1 'loop through  db array
            CapacitorTable.Rows.Add(Capacitor(i, 0), Capacitor(i, 1), Capacitor(i, 2), Capacitor(i, 3), Capacitor(i, 4), Capacitor(i, 5), Capacitor(i, 6), Capacitor(i, 7))
        Next

    End Sub


    ''' <summary>
    ''' Computes the required input capacitance and RMS current, sets each part's count to whichever
    ''' needs more parts, and lists all parts sorted by that count.
    ''' </summary>
    Private Sub FindCapacitor()

        ' Scales the output current by Vout over 85% of Vin. Example: 1 V / (12 × 0.85) × 100 A ≈
        ' 9.80 A.
        Dim Iinrms As Single = (nudVout.Value / (nudVin.Value * 0.85)) * (nudIout.Value)

        ' Converts the input inductance from nH to henries and the result to μF. Example: 1.21 ×
        ' 9.80² × 100e-9 / 0.5² × 1e6 ≈ 46.5 μF.
        Dim CinRequired As Single = (1.21 * (Iinrms ^ 2)) * nudInputInductance.Value * 10 ^ -9 / ((nudVinDroop.Value) ^ 2) * (10 ^ 6)

        ' Applies the same ratio to the load step and divides by √3. Example: 0.098 × 50 / 1.732 ≈
        ' 2.83 A.
        Dim Icin As Single = (nudVout.Value / (nudVin.Value * 0.85)) * (nudLoadStep.Value) / Math.Sqrt(3)

        ' The capacitance is shown unformatted, while the current is shown with two decimals.
        lblCapacitor.Text = "Recomended Input Capacitor for Cin = " & CinRequired.ToString & "μF and Irms = " & Format(Icin, "0.00") & "A"

        Dim RipCurrent As Single
        Dim CapUF As Single
        Dim QtyCin As Integer
        Dim QtyRip As Integer

        ' Rewrites the quantity for every row, so no result from an earlier run is left behind.
        For i As Integer = 0 To CapacitorTable.Rows.Count - 1

            CapUF = CSng(CapacitorTable.Rows(i).Item(2))
            ' Rounds up so that the summed capacitance reaches the requirement. Example: 46.5 / 39
            ' = 1.19 gives 2.
            QtyCin = Math.Ceiling(CinRequired / CapUF)
            RipCurrent = CSng(CapacitorTable.Rows(i).Item(4))
            ' Rounds up, like QtyCin. Example: 4.75 / 3.02 = 1.57
            ' gives 2.
            QtyRip = Math.Ceiling(Icin / RipCurrent)

            ' Keeps the larger count, so both the capacitance target and the ripple-current target
            ' are met.
            If QtyRip > QtyCin Then
                CapacitorTable.Rows(i).Item(7) = QtyRip.ToString.PadLeft(2, "0")
            Else
                CapacitorTable.Rows(i).Item(7) = QtyCin.ToString.PadLeft(2, "0")
            End If


        Next

        ' The view's sort persists on the table, so later runs reuse it.
        Dim view As DataView = CapacitorTable.DefaultView
        ' A text sort that matches numeric order because the counts are padded to two digits.
        view.Sort = "Quantity ASC"

        ' Fills every grid row. This relies on AddDgvCapacitor having created one row per table
        ' row.
        For i As Integer = 0 To CapacitorTable.Rows.Count - 1
            dgvCapacitor.Item(0, i).Value = view.Item(i).Item(0)
            dgvCapacitor.Item(1, i).Value = view.Item(i).Item(1)
            dgvCapacitor.Item(2, i).Value = view.Item(i).Item(2)
            ' CInt removes the zero padding that was added for sorting. Example: "04" is shown as
            ' "4".
            dgvCapacitor.Item(3, i).Value = CInt(view.Item(i).Item(7)).ToString
            dgvCapacitor.Item(4, i).Value = view.Item(i).Item(5)
            dgvCapacitor.Item(5, i).Value = view.Item(i).Item(6)
        Next

    End Sub


    ''' <summary>
    ''' Shows the shunt-resistor label and input only for the third sensing option (index 2).
    ''' </summary>
    Private Sub cboIsense_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboIsense.SelectedIndexChanged
        If cboIsense.SelectedIndex = 2 Then
            lblSensingR1.Visible = True
            lblSensingR2.Visible = True
            nudShuntResistor.Visible = True
        Else
            lblSensingR1.Visible = False
            lblSensingR2.Visible = False
            nudShuntResistor.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Swaps the diagram to match the topology index that FindInductor uses for the VinDroop term.
    ''' </summary>
    Private Sub cboVinTopology_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVinTopology.SelectedIndexChanged
        Select Case cboVinTopology.SelectedIndex
            Case 0
                PictureBox1.Image = My.Resources.SingleVin
            Case 1
                PictureBox1.Image = My.Resources.DualVinA
            Case 2
                PictureBox1.Image = My.Resources.DualVinB
        End Select
    End Sub
    ''' <summary>
    ''' Stays False until the end of the Load handler, which keeps RecommendedPhases from updating
    ''' during initialization.
    ''' </summary>
    Dim FormLoaded As Boolean = False

    ''' <summary>
    ''' Recomputes the suggested phase count whenever either input changes after load.
    ''' </summary>
    Private Sub RecommendedPhases(sender As Object, e As EventArgs) Handles nudPerPhase.ValueChanged, nudIout.ValueChanged
        If FormLoaded = True Then

            ' The Decimal quotient is rounded with halves going to even and, unlike FindInductor,
            ' is not raised to 1, so a small Iout can show 0. The per-phase value must be nonzero,
            ' because Decimal division by zero throws.
            lblRecommendedPhases.Text = "Recommended Phases : " & (Math.Round(nudIout.Value / nudPerPhase.Value).ToString)
        End If
    End Sub
    ''' <summary>
    ''' Starts at 10 so that the first grid layout has 10 rows. After each FindInductor run it holds
    ''' that run's match count, which sets the grid's row count.
    ''' </summary>
    Dim NumberOfInductors As Integer = 10
End Class
