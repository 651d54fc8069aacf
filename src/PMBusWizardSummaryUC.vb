''' <summary>
''' Builds a read-only summary of the selected device's configuration and shows it in two ListViews,
''' lvwSummary1 and lvwSummary2. UpdateSummary walks the SummaryItem table row by row and fills
''' lvwDecodeItem with a label and a display text for each row. Rows that name a PMBus command are
''' decoded from the selected device's LocalBuffer through ManhattanAddressDict and PMBusDecode.
''' Other rows read UtilityModule.GetBufferValue or the user-entered device values directly. The
''' filled table is then split over the two lists by fixed row ranges, with header rows highlighted
''' and item rows striped.
''' </summary>
Public Class PMBusWizardSummaryUC

    Private currentRegister As stRegisterList
    Private currentCatagory As String = ""
    Private previousCatagory As String = ""

    ''' <summary>
    ''' Scratch table with one row per SummaryItem row: column 0 is the label and column 1 the
    ''' decoded text; its 51 rows leave room for the 41 rows of SummaryItem.
    ''' </summary>
    Private lvwDecodeItem(50, 1) As String   ' holds Item and Setting for ListView

    Private registerBuffer As Integer = 0
    Private localBuffer As Integer = 1

    ''' <summary>
    ''' Column 0 is "0" for a header or "1" for an item, column 1 is the label, and column 2 selects
    ''' the case in UpdateSummary ("pmb" falls to Case Else). For "pmb" rows, column 3 is the byte
    ''' count and column 4 is the command code in hex. Row positions matter because UpdateSummary
    ''' splits the list at row 22.
    ''' </summary>
    Dim SummaryItem(,) As String = {{"0", "General Settings", "", "", ""}, _
                                    {"1", "Actual PMBus Address", "PMBus", "", ""}, _
                                    {"1", "Actual I2C Address", "I2C", "", ""}, _
                                    {"1", "FCCM Mode", "FCCM", "", ""}, _
                                    {"1", "Vin Supply", "Vin", "", ""}, _
                                    {"1", "Iout Max", "Iout", "", ""}, _
                                    {"1", "Switch Frequency", "Fsw", "", ""}, _
                                    {"0", "Startup & Shutdown Conditions", "", "", ""}, _
                                    {"1", "Startup Conditions", "Startup", "", ""}, _
                                    {"1", "Enable Pin Polarity", "EN", "", ""}, _
                                    {"1", "Startup Delay", "pmb", "2", "60"}, _
                                    {"1", "Startup rise Time", "pmb", "2", "61"}, _
                                    {"1", "Shutdown Delay", "pmb", "2", "64"}, _
                                    {"1", "Shutdown Fall Time", "pmb", "2", "65"}, _
                                    {"1", "Enable Pin Behavior", "Shutdown", "", ""}, _
                                    {"0", "Output voltage Limits", "", "", ""}, _
                                    {"1", "Vout OV Fault Limit", "pmb", "2", "40"}, _
                                    {"1", "Vout OV Fault response", "pmb", "1", "41"}, _
                                    {"1", "Vout OV Warn Limit", "pmb", "2", "42"}, _
                                    {"1", "Vout UV Warn Limit", "pmb", "2", "43"}, _
                                    {"1", "Vout UV Fault Limit", "pmb", "2", "44"}, _
                                    {"1", "Vout UV Fault response", "pmb", "1", "45"}, _
                                    {"0", "Ouput Current Limits", "", "", ""}, _
                                    {"1", "Iout OC fault Limit", "pmb", "2", "46"}, _
                                    {"1", "Iout OC Fault response", "pmb", "1", "47"}, _
                                    {"1", "Iout OC Warn Limit", "pmb", "2", "4A"}, _
                                    {"0", "Temperature Limits", "", "", ""}, _
                                    {"1", "Temp OT Fault Limit", "pmb", "2", "4F"}, _
                                    {"1", "Temp OT Fault response", "pmb", "1", "50"}, _
                                    {"1", "Temp OT Warn Limit", "pmb", "2", "51"}, _
                                    {"0", "Input Voltage Limits", "", "", ""}, _
                                    {"1", "Vin OV Fault Limit", "pmb", "2", "55"}, _
                                    {"1", "Vin OV Fault Response", "pmb", "1", "56"}, _
                                    {"1", "Vin On Threshold", "pmb", "2", "35"}, _
                                    {"1", "Vin Off Threshold", "pmb", "2", "36"}, _
                                    {"0", "Vout Settings", "", "", ""}, _
                                    {"1", "Vout voltage", "pmb", "2", "21"}, _
                                    {"1", "Vout Scale Loop Factor", "pmb", "2", "29"}, _
                                    {"1", "Vout Margin High", "pmb", "2", "25"}, _
                                    {"1", "Vout Margin Low", "pmb", "2", "26"}, _
                                    {"1", "Vout Transition Rate", "pmb", "2", "27"}}

    ''' <summary>
    ''' UpdateSummary must run after InitializeComponent because it fills lvwSummary1 and
    ''' lvwSummary2, which the designer code creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UpdateSummary()
    End Sub

    ''' <summary>
    ''' Public so callers can rebuild both lists after the device buffers or the selected device
    ''' change; each call clears and refills everything.
    ''' </summary>
    Public Sub UpdateSummary()

        ' Every cell returns to Nothing, so a row the loop below does not reach, or a case that
        ' sets no text, shows no stale value from an earlier call.
        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)   ' clear table
        Dim pmbdata(1) As Byte    ' used to pass data to PMBusDecode function
        Dim DictIndex As Integer
        Dim startLVWindex As Integer = 0    ' used to break up lvwSummary1 and lvwSummary2
        Dim j As Integer = 0

        Try
            ' Row i of SummaryItem fills row i of lvwDecodeItem, so both tables keep the same
            ' index order.
            For i As Integer = 0 To SummaryItem.GetUpperBound(0)
                lvwDecodeItem(i, 0) = SummaryItem(i, 1)     ' decode item
                If SummaryItem(i, 0) = "0" Then ' 0 indicates this is a header
                    lvwDecodeItem(i, 1) = ""
                Else
                    Select Case SummaryItem(i, 2)
                        Case "PMBus"
                            ' The register value plus the user address offset is shown as at least
                            ' two hex digits, e.g. 5 + 0 gives "0x05", and &H10 + 3 gives "0x13".
                            lvwDecodeItem(i, 1) = "0x" & Hex(UtilityModule.GetBufferValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS) + GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).UserInputAddrOffset).ToString.PadLeft(2, "0"c)
                        Case "I2C"
                            lvwDecodeItem(i, 1) = "0x" & Hex(UtilityModule.GetBufferValue(ManhattanRegisterList.Manhattan.I2C_ADDRESS) + GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).UserInputAddrOffset).ToString.PadLeft(2, "0"c)
                        Case "FCCM"
                            If UtilityModule.GetBufferValue(ManhattanRegisterList.Manhattan.FCCM) = 0 Then
                                lvwDecodeItem(i, 1) = "Automatic PowerSave at Light Load"
                            Else
                                lvwDecodeItem(i, 1) = "Forced Continuous Conduction Mode"
                            End If
                        Case "Vin"
                            lvwDecodeItem(i, 1) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).UserInputVin.ToString & " V"
                        Case "Iout"
                            lvwDecodeItem(i, 1) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).UserInputIoutMax.ToString & " A"
                        Case "Fsw"
                            lvwDecodeItem(i, 1) = CStr(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).SwitchFrequency) & " KHz"
                        Case "Startup"
                            Dim b As String = ""
                            ' The index checks below read single characters of this Int2Bin
                            ' string; index 3 chooses power-present start versus a command-driven
                            ' start.
                            b = Int2Bin(UtilityModule.GetBufferValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG), 8)
                            If b.Substring(3, 1) = "0" Then
                                lvwDecodeItem(i, 1) = "Start when Power present"
                            Else
                                ' If index 3 is "1" but neither index 4 nor index 5 is "1", no
                                ' branch sets the text, and the row keeps its cleared value.
                                If (b.Substring(4, 1) = "1") And (b.Substring(5, 1) = "1") Then
                                    lvwDecodeItem(i, 1) = "Respond to Operation on/off AND EN pin"
                                ElseIf b.Substring(4, 1) = "1" Then
                                    lvwDecodeItem(i, 1) = "Respond to Operation on/off only"
                                ElseIf b.Substring(5, 1) = "1" Then
                                    lvwDecodeItem(i, 1) = "Respond to EN pin only"
                                End If
                            End If
                        ' Always shows "High"; no register is read for this row.
                        Case "EN"
                            lvwDecodeItem(i, 1) = "High"
                        Case "Shutdown"
                            ' Same ON_OFF_CONFIG string as the Startup row, but only index 7
                            ' decides the shutdown behaviour.
                            If (Int2Bin(UtilityModule.GetBufferValue(ManhattanRegisterList.Manhattan.ON_OFF_CONFIG), 8).Substring(7, 1)) = "0" Then
                                lvwDecodeItem(i, 1) = "Follow Shutdown Time"
                            Else
                                lvwDecodeItem(i, 1) = "Shutdown Immediately"
                            End If

                        Case Else
                            ' One-byte commands fill only pmbdata(0). Two-byte commands take
                            ' pmbdata(0) from the buffer entry after DictIndex and pmbdata(1) from
                            ' DictIndex itself. For example, entries "34" at DictIndex and "12" at
                            ' DictIndex+1 give {&H12, &H34}.
                            If SummaryItem(i, 3) = "1" Then
                                ' The hex code in column 4 is turned into a byte key, e.g. "4A"
                                ' becomes &H4A. The dictionary gives the matching LocalBuffer
                                ' index, and LocalBuffer holds hex text that CByte parses back to
                                ' a byte.
                                DictIndex = UsbCommandModule.ManhattanAddressDict.Item(CByte("&H" & SummaryItem(i, 4)))
                                pmbdata(0) = CByte("&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LocalBuffer(DictIndex))
                            Else
                                DictIndex = UsbCommandModule.ManhattanAddressDict.Item(CByte("&H" & SummaryItem(i, 4)))
                                pmbdata(0) = CByte("&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LocalBuffer(DictIndex + 1))
                                pmbdata(1) = CByte("&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LocalBuffer(DictIndex))
                            End If
                            ' PMBusDecode receives the same command code together with the raw
                            ' bytes and returns the text shown in the Setting column.
                            lvwDecodeItem(i, 1) = PMBusDecode(CByte("&H" & SummaryItem(i, 4)), pmbdata)
                    End Select
                End If
            Next   ' next table index
        Catch ex As Exception
        End Try

        ' populate lvwSummary lists
        Dim colors = {Color.White, Color.LightGray}
        Dim lvi As ListViewItem
        Dim count As Integer

        ' populate first column
        lvwSummary1.Items.Clear()
        ' Rows 0 to 21 fill the first list, from General Settings through Vout UV Fault response.
        ' Adding or removing a SummaryItem row shifts this split.
        For count = 0 To 21
            lvi = lvwSummary1.Items.Add(lvwDecodeItem(count, 0))
            lvi.SubItems.Add(lvwDecodeItem(count, 1))
            ' change background color
            If SummaryItem(count, 0) = "0" Then
                ' Headers get the same colour in both columns so the whole row reads as a section
                ' title.
                lvi.SubItems(0).BackColor = Color.YellowGreen
                lvi.SubItems(1).BackColor = Color.YellowGreen

            Else
                ' The stripe follows the absolute table index, so row 22 in the second list starts
                ' white because 22 Mod 2 is 0.
                lvi.SubItems(0).BackColor = colors(count Mod 2)
                lvi.SubItems(1).BackColor = colors(count Mod 2)
            End If
        Next

        ' populate second column
        lvwSummary2.Items.Clear()
        ' Rows 22 to 40 fill the second list, starting with the current-limits header. The upper
        ' end must match SummaryItem.GetUpperBound(0), or the indexing below fails.
        For count = 22 To 40
            lvi = lvwSummary2.Items.Add(lvwDecodeItem(count, 0))
            lvi.SubItems.Add(lvwDecodeItem(count, 1))
            ' change background color
            If SummaryItem(count, 0) = "0" Then
                lvi.SubItems(0).BackColor = Color.YellowGreen
                lvi.SubItems(1).BackColor = Color.YellowGreen

            Else
                ' Item rows alternate white and light grey by index parity, in the same way as the
                ' first list.
                lvi.SubItems(0).BackColor = colors(count Mod 2)
                lvi.SubItems(1).BackColor = colors(count Mod 2)
            End If
        Next


    End Sub

End Class
