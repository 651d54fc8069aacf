' Compares two PMBus configurations side by side, with one tab per device loop. Each side comes
' either from an Excel workbook or from values already held in the selected device's read buffers.
' The loaders fill deviceCompareSets with one list of rows per loop, writing slot 0 for the first
' configuration and slot 1 for the second. PerformComparison then flags the rows whose data
' strings differ, and GenerateCompareListView redraws every tab from those flags. The first
' configuration has to exist before the second, because the first load builds the rows and every
' later load only overwrites them by position. Column widths follow the list view size through
' ratios captured when the form loads.
Imports Microsoft.Office.Interop
Public Class PMBusConfigComparison
    Dim config1Name As String
    Dim config2Name As String
    ''' <summary>
    ''' One-based Excel column numbers of the workbook layout: code, command name, hex data and
    ''' meaning sit in columns 1 to 4. DeviceValueToCompareSet shadows these with zero-based locals
    ''' for its own array.
    ''' </summary>
    Dim codeIndex As Integer = 1
    Dim nameIndex As Integer = 2
    Dim dataIndex As Integer = 3
    Dim meaningIndex As Integer = 4
    ''' <summary>
    ''' The outer index is the loop, which is also the tab index and the worksheet position minus
    ''' one. The inner list holds rows in sheet or read order. Each row carries two data and meaning
    ''' slots, so rows must line up by position between the two configurations for the comparison to
    ''' mean anything.
    ''' </summary>
    Dim deviceCompareSets As New List(Of List(Of PMBusComapreSet))
    ''' <summary>
    ''' Stays False until the width ratios exist, so resize, tab and radio handlers that fire while
    ''' controls are being built do nothing.
    ''' </summary>
    Dim formLoaded As Boolean = False
    Private WithEvents compareSummary As New List(Of FlickerFreeListView)
    Private WithEvents comparisonTab As New TabControl
    'Defines the first and second configuration for comparison
    Dim Config1Loaded As Boolean = False
    ''' <summary>
    ''' Config2Loaded decides whether columns 4 and 5 are filled and coloured, and whether reloading
    ''' the first configuration reruns the comparison.
    ''' </summary>
    Dim Config2Loaded As Boolean = False
    ''' <summary>
    ''' Slot numbers into each row's DataList and MeaningList: 0 for the first configuration, 1 for
    ''' the second.
    ''' </summary>
    Dim config1Index As Integer = 0
    Dim config2Index As Integer = 1
    ' list that stores coefficients to the tree widths, so all trees resize accordingly when the form is resized
    ' tree width opening size /  group width opening size 
    Dim columnWidthCoefficient As Single() = New Single(5) {}
    ' the command used by SMBALERT_MASK for interpreting results
    ' 6 commands for evsanor(r1 or r0)
    ' 5 commands for saddlebacks
    Dim smbAlertMask As Byte() = New Byte() {122, 123, 124, 125, 126, 128}
    ''' <summary>
    ''' Number of status sub-rows emitted under SMBALERT_MASK. SetSMBAlertMaskNumber sets it; for
    ''' families it does not list it stays at 0, which yields only the header row.
    ''' </summary>
    Dim NoSMBAlertMask As Integer = 0
    ''' <summary>
    ''' Command count and command table for the current device family, filled by SetPMBusList before
    ''' each loop is read.
    ''' </summary>
    Dim NoPMBusCommand As Integer
    Dim pmbusCommandSet() As GlobalVariables.stPMBusCommand
    ''' <summary>
    ''' Builds the tabs first so the list views exist, then stores each column's width as a fraction
    ''' of its list view's width. Every list view gets identical columns, so the ratios written by
    ''' the last loop serve for all of them.
    ''' </summary>
    Private Sub PMBusConfigComparison_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' generates the tab control, and the list view box for comparing differences in configurations
        GenerateComparisonTab()
        lblDeviceInfo.Text = "Device: " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).DeviceText

        ' Configure the column width storage
        ' Storing initial coefficients for the columns
        ' Resizing by percentage works better than storing opening column width on a loop
        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                ' Example: the Code column opens at 50 pixels in a 1000 pixel list view, giving
                ' 0.05. After a resize to 1400 pixels it becomes 70. The / operator yields a
                ' floating value here, so the fraction is not truncated.
                columnWidthCoefficient(j) = compareSummary(i).Columns(j).Width / compareSummary(i).Size.Width
            Next
        Next
        ' Set last so the resize and tab handlers only ever apply filled ratios.
        formLoaded = True
    End Sub
    ''' <summary>
    ''' Creates the anchored tab control, with one page per loop titled by the loop text and a
    ''' six-column details list view on each page. compareSummary(i) and TabPages(i) share the loop
    ''' index used by every other method.
    ''' </summary>
    Private Sub GenerateComparisonTab()
        comparisonTab.Location = New Point(14, 116)
        comparisonTab.Size = New Size(1008, 478)
        comparisonTab.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        Me.Controls.Add(comparisonTab)
        ' ----------------------------------------------------------------------------------------
        '   generating tabs for rendering ListView objects
        ' ----------------------------------------------------------------------------------------
        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            comparisonTab.TabPages.Add(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).LoopText)
        Next i

        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            ' creates flicker free listview
            Dim summary As New FlickerFreeListView
            summary.Size = New Size(1000, 450)

            ' ---------------------------------------------------------------------
            '   command ListView
            ' ---------------------------------------------------------------------
            summary.Columns.Add("Code", 50, HorizontalAlignment.Center)
            summary.Columns.Add("Command", 200, HorizontalAlignment.Center)
            ' Headers 2 to 5 are retitled with the display names once each configuration is
            ' loaded.
            summary.Columns.Add("Data (" & config1Name & ")", 175, HorizontalAlignment.Center)
            summary.Columns.Add("Meaning (" & config1Name & ")", 190, HorizontalAlignment.Center)
            summary.Columns.Add("Data (" & config2Name & ")", 175, HorizontalAlignment.Center)
            summary.Columns.Add("Meaning (" & config2Name & ")", 190, HorizontalAlignment.Center)
            summary.Location = New Point(0, 0)
            summary.Name = "lvwSummary" & i
            summary.View = View.Details
            summary.FullRowSelect = True
            summary.GridLines = True
            summary.HeaderStyle = ColumnHeaderStyle.Nonclickable
            summary.BackColor = Color.AliceBlue
            compareSummary.Add(summary)
            ' Anchoring to all four sides makes the list view grow with its tab page, which is
            ' what the stored ratios are applied against.
            compareSummary(i).Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            comparisonTab.TabPages(i).Controls.Add(compareSummary(i))

        Next i

    End Sub

    ''' <summary>
    ''' Reapplies the stored ratios to every list view when the tab changes, the same work the
    ''' SizeChanged handler does.
    ''' </summary>
    Private Sub comparisonTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comparisonTab.SelectedIndexChanged
        If (formLoaded) Then
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                    ' set tree width using opening coefficient
                    compareSummary(i).Columns(j).Width = columnWidthCoefficient(j) * compareSummary(i).Size.Width
                Next j
            Next i
        End If

    End Sub

    ' -----------------------------------------------------------------------
    '   Handles sizing of the treeview and group box width when resized
    ' -----------------------------------------------------------------------
    Private Sub comparisonTab_SizeChanged(sender As Object, e As EventArgs) Handles comparisonTab.SizeChanged
        ' The guard matters because setting the tab control's size while it is being built raises
        ' SizeChanged before Load has stored any ratios.
        If (formLoaded) Then
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                    ' set tree width using opening coefficient
                    compareSummary(i).Columns(j).Width = columnWidthCoefficient(j) * compareSummary(i).Size.Width
                Next j
            Next i
        End If
    End Sub

    ''' <summary>
    ''' The comparison is redone only when a second configuration exists. The view is redrawn only
    ''' when a first configuration is loaded, so cancelling the very first load leaves the view
    ''' untouched.
    ''' </summary>
    Private Sub btnLoadConfig1_Click(sender As Object, e As EventArgs) Handles btnLoadConfig1.Click

        LoadCompareSets1()
        If Config2Loaded Then
            PerformComparison()
        End If

        If Config1Loaded Then
            GenerateCompareListView()
        End If


    End Sub

    ' ------------------------------------------------------------------------------------------
    '   load the first configuration into the the comparison datastructure
    ' ------------------------------------------------------------------------------------------
    Private Sub LoadCompareSets1()
        ' Reads one worksheet per loop from row 2 down, stopping at the first row whose command
        ' name cell is empty. On the first load it creates the row lists; on a later load it
        ' overwrites slot 0 of the existing rows, with sheet row j going to index j-2. Cancelling
        ' the dialog changes nothing.
        Dim openLoadFileDialog As New OpenFileDialog
        Dim ExcelObj As Excel.Application = Nothing
        Dim RecipeBook As Excel.Workbook = Nothing

        Try
            With openLoadFileDialog
                .DefaultExt = "xlsx"
                .Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                .FilterIndex = 1
                .Title = "Load File"
            End With
            If openLoadFileDialog.ShowDialog() = DialogResult.OK Then
                ' --------------------------------------------------------------------------------------------
                '   initializing objects for reading excel document
                ' --------------------------------------------------------------------------------------------
                ExcelObj = New Excel.Application
                ' Excel is started and quit on every load. The Catch block closes the workbook and
                ' quits Excel whenever either of them was created.
                RecipeBook = ExcelObj.Workbooks.Open(openLoadFileDialog.FileName)

                txtConfigPath1.Text = openLoadFileDialog.FileName
                ' The display name is the file name between the last backslash and the last dot.
                ' For D:\cfg\boardA.xlsx the start is 7 and the length is 13-7=6, giving boardA.
                txtDisplayName1.Text = openLoadFileDialog.FileName.Substring(openLoadFileDialog.FileName.LastIndexOf("\") + 1, openLoadFileDialog.FileName.LastIndexOf(".") - (openLoadFileDialog.FileName.LastIndexOf("\") + 1))


                Dim dynamicWorkSheet As Excel.Worksheet
                Dim NoWorkSheet As Integer = RecipeBook.Worksheets.Count

                For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    Dim j As Integer = 2
                    ' Excel worksheets are numbered from 1, so loop i reads sheet i+1.
                    dynamicWorkSheet = DirectCast(RecipeBook.Worksheets.Item(i + 1), Excel.Worksheet)
                    ' --------------------------------------------------------------------------------------
                    '   reading recipe file information for each worksheet
                    ' --------------------------------------------------------------------------------------
                    If Config1Loaded = False Then

                        Dim PMBusCol As List(Of PMBusComapreSet) = New List(Of PMBusComapreSet)
                        ' A blank cell returns Nothing, which compares equal to an empty string in
                        ' Visual Basic, so the first blank name cell ends the sheet.
                        While (dynamicWorkSheet.Cells(j, nameIndex).value <> "")

                            Dim tempSet As New PMBusComapreSet
                            tempSet.CommandCode = dynamicWorkSheet.Cells(j, codeIndex).value
                            tempSet.CommandName = dynamicWorkSheet.Cells(j, nameIndex).value
                            ' Data gets the same 0x prefix that device values receive, so file and
                            ' device values compare as equal strings. Slot 1 is added empty so the
                            ' second configuration can overwrite it later by index.
                            tempSet.DataList.Add("0x" & dynamicWorkSheet.Cells(j, dataIndex).value)
                            tempSet.MeaningList.Add(dynamicWorkSheet.Cells(j, meaningIndex).value)
                            tempSet.DataList.Add("")
                            tempSet.MeaningList.Add("")

                            PMBusCol.Add(tempSet)
                            j = j + 1
                        End While

                        ' Lists are appended in loop order, so deviceCompareSets(i) matches tab i.
                        deviceCompareSets.Add(PMBusCol)

                    Else
                        While (dynamicWorkSheet.Cells(j, nameIndex).value <> "")

                            ' On a reload of the first configuration only slot 0 changes, and rows
                            ' are matched by position. The new sheet must therefore list its
                            ' commands in the same order as the rows already built.
                            deviceCompareSets(i)(j - 2)(0) = ("0x" & dynamicWorkSheet.Cells(j, dataIndex).value)
                            deviceCompareSets(i)(j - 2).MeaningList(0) = dynamicWorkSheet.Cells(j, meaningIndex).value
                            j = j + 1
                        End While
                    End If

                Next i

                ' --------------------------------------------------------------------------------------
                '   terminating excel project
                ' --------------------------------------------------------------------------------------
                RecipeBook.Close()
                ExcelObj.Quit()
                ' The flag is set only after every sheet has been read and Excel is closed. A
                ' failure part way through leaves the flag unchanged, which lets the Catch block
                ' discard a half-built first load.
                Config1Loaded = True
                ' On a first load the display name text was set while the flag was still False, so
                ' TextChanged skipped the rename and it is done here instead.
                For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    compareSummary(i).Columns(2).Text = "Data (" & txtDisplayName1.Text & ")"
                    compareSummary(i).Columns(3).Text = "Meaning (" & txtDisplayName1.Text & ")"
                Next i
                ' The second configuration writes into rows that exist only from this point on, so
                ' its buttons are enabled only now.
                btnLoadConfig2.Enabled = True
                btnReadDevice2.Enabled = True
                txtDisplayName2.Enabled = True
            End If

        Catch ex As Exception
            If RecipeBook IsNot Nothing Then RecipeBook.Close()
            If ExcelObj IsNot Nothing Then ExcelObj.Quit()
            ' Only a failed first load clears the lists. After an earlier success the existing
            ' rows are kept.
            If Config1Loaded = False Then deviceCompareSets.Clear()
            MsgBox("Invalid Config File!")
        End Try

    End Sub

    ''' <summary>
    ''' Comparison and redraw run even if the dialog is cancelled. Without a loaded second
    ''' configuration, the show-all view leaves columns 4 and 5 empty.
    ''' </summary>
    Private Sub btnLoadConfig2_Click(sender As Object, e As EventArgs) Handles btnLoadConfig2.Click
        LoadCompareSets2()
        PerformComparison()
        GenerateCompareListView()
    End Sub

    ' ------------------------------------------------------------------------------------------
    '   load the second configuration into the the comparison datastructure
    ' ------------------------------------------------------------------------------------------
    Private Sub LoadCompareSets2()
        ' Mirrors the first loader but never creates rows. Row j of sheet i+1 writes slot 1 of
        ' existing row j-2 in loop i.
        Dim openLoadFileDialog As New OpenFileDialog
        Dim ExcelObj As Excel.Application = Nothing
        Dim RecipeBook As Excel.Workbook = Nothing

        Try

            With openLoadFileDialog
                .DefaultExt = "xlsx"
                .Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                .FilterIndex = 1
                .Title = "Load File"
            End With
            If openLoadFileDialog.ShowDialog() = DialogResult.OK Then
                ' --------------------------------------------------------------------------------------------
                '   initializing objects for reading excel document
                ' --------------------------------------------------------------------------------------------
                ExcelObj = New Excel.Application
                RecipeBook = ExcelObj.Workbooks.Open(openLoadFileDialog.FileName)


                txtConfigPath2.Text = openLoadFileDialog.FileName
                ' Setting this text raises TextChanged, which renames columns 4 and 5 only if a
                ' second configuration had already been loaded earlier.
                txtDisplayName2.Text = openLoadFileDialog.FileName.Substring(openLoadFileDialog.FileName.LastIndexOf("\") + 1, openLoadFileDialog.FileName.LastIndexOf(".") - (openLoadFileDialog.FileName.LastIndexOf("\") + 1))


                Dim dynamicWorkSheet As Excel.Worksheet
                Dim NoWorkSheet As Integer = RecipeBook.Worksheets.Count

                For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    Dim j As Integer = 2
                    dynamicWorkSheet = DirectCast(RecipeBook.Worksheets.Item(i + 1), Excel.Worksheet)
                    ' --------------------------------------------------------------------------------------
                    '   reading recipe file information for each worksheet
                    ' --------------------------------------------------------------------------------------
                    While (dynamicWorkSheet.Cells(j, nameIndex).value <> "")
                        deviceCompareSets(i)(j - 2)(1) = ("0x" & dynamicWorkSheet.Cells(j, dataIndex).value)
                        deviceCompareSets(i)(j - 2).MeaningList(1) = dynamicWorkSheet.Cells(j, meaningIndex).value
                        j = j + 1
                    End While
                Next i

                ' --------------------------------------------------------------------------------------
                '   terminating excel project
                ' --------------------------------------------------------------------------------------
                RecipeBook.Close()
                ExcelObj.Quit()
                ' Columns 4 and 5 are renamed here for the first load. From now on, edits to the
                ' display name keep renaming them through TextChanged.
                Config2Loaded = True
                ' The difference filter becomes available once both sides exist.
                radShowDiff.Visible = True
                For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    compareSummary(i).Columns(4).Text = "Data (" & txtDisplayName2.Text & ")"
                    compareSummary(i).Columns(5).Text = "Meaning (" & txtDisplayName2.Text & ")"
                Next i

            End If

        Catch ex As Exception
            If RecipeBook IsNot Nothing Then RecipeBook.Close()
            If ExcelObj IsNot Nothing Then ExcelObj.Quit()
            MsgBox("Invalid Config File!")
        End Try

    End Sub

    ''' <summary>
    ''' Reading the device into the first slot creates the rows when no first configuration exists
    ''' yet; otherwise it overwrites slot 0.
    ''' </summary>
    Private Sub btnReadDevice1_Click(sender As Object, e As EventArgs) Handles btnReadDevice1.Click
        DeviceValueToCompareSet(config1Index)
        If Config2Loaded Then
            PerformComparison()
        End If
        GenerateCompareListView()

    End Sub

    ''' <summary>
    ''' Puts the device values into the second slot, and shows the difference filter just as a
    ''' second file load does.
    ''' </summary>
    Private Sub btnReadDevice2_Click(sender As Object, e As EventArgs) Handles btnReadDevice2.Click
        DeviceValueToCompareSet(config2Index)
        PerformComparison()
        GenerateCompareListView()
        radShowDiff.Visible = True

    End Sub

    ' --------------------------------------------------------------------------
    '   obtains value from a selected loop in the device and merges into the       2 sets of comprison data
    ' --------------------------------------------------------------------------
    Private Sub DeviceValueToCompareSet(ByVal configIndex As Integer)


#Region "Variable Declarations"

        ' Turns the already-read PMBus buffers of every loop into rows. Each readable command
        ' becomes a code, name, hex data and decoded meaning row, and SMBALERT_MASK expands into a
        ' header row plus one row per status byte. The rows then either start the comparison lists
        ' or overwrite slot configIndex of existing rows by position.
        Dim commandName As String
        Dim commandCode As String
        Dim commandDisplayText As String

        Dim commandData As String = ""

        ' Zero-based column positions into the PMBusData array, shadowing the one-based Excel
        ' columns of the class fields.
        Dim codeIndex As Integer = 0
        Dim nameIndex As Integer = 1
        Dim dataIndex As Integer = 2
        Dim meaningIndex As Integer = 3

        ' Names given to the SMBALERT_MASK sub-rows, in order. Only the first NoSMBAlertMask
        ' entries are used.
        Dim tempName() = {"STATUS_VOUT", "STATUS_IOUT", "STATUS_INPUT", "STATUS_TEMPERATURE", "STATUS_CML", "STATUS_MFR_SPECIFIC"}

#End Region

        'added to loop through and read all loops
        Dim commandCounter As Integer = 0

        ' Raw bytes of the current command, handed to PMBusDecode. Declared with upper bound 6, so
        ' it holds seven bytes.
        Dim temp(6) As Byte
        'sets the number of command under SMBALERT_MASK

        SetSMBAlertMaskNumber(GlobalVariables.SelectedDeviceIndex)


        commandCounter = 0
        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            ' Up to 501 rows of four strings for this loop. Rows left unfilled stay Nothing, which
            ' equals an empty string in Visual Basic comparisons and so ends the copy loops below.
            Dim PMBusData(500, 3) As String
            commandCounter = 0
            ' The table is chosen for each loop before its commands are walked, and NoPMBusCommand
            ' bounds the walk.
            SetPMBusList(GlobalVariables.SelectedDeviceIndex, i)

            For PMBusCounter = 0 To NoPMBusCommand - 1
                ' Commands of Type W produce no row.
                If pmbusCommandSet(PMBusCounter).Type <> "W" Then
                    ' The code is shown as two hex digits, so a code of 9 becomes 09.
                    commandCode = Hex(pmbusCommandSet(PMBusCounter).Code).PadLeft(2, "0"c)
                    commandName = pmbusCommandSet(PMBusCounter).Command
                    'checks to see if the command is smbalert then
                    If commandName = "SMBALERT_MASK" Then

                        ' The SMBALERT_MASK header row carries a name and code but empty data, so
                        ' in show-all mode it shows as blank data on both sides.
                        commandData = ""
                        commandDisplayText = ""

                        PMBusData(commandCounter, codeIndex) = commandCode
                        PMBusData(commandCounter, nameIndex) = commandName
                        PMBusData(commandCounter, dataIndex) = commandData
                        PMBusData(commandCounter, meaningIndex) = commandDisplayText
                        'Print to the command name and code
                        commandCounter += 1
                        For smbAlertCommandCount = 0 To NoSMBAlertMask - 1
                            commandCode = ""
                            commandName = tempName(smbAlertCommandCount)
                            ' Sub-row k reads buffer byte k*2+2, so six sub-rows use bytes 2, 4,
                            ' 6, 8, 10 and 12. Sub-rows have an empty command code and show their
                            ' raw hex as the meaning.
                            commandData = Hex(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusReadBuffer(PMBusCounter, smbAlertCommandCount * 2 + 2)).PadLeft(2, "0"c)
                            commandDisplayText = commandData
                            PMBusData(commandCounter, codeIndex) = commandCode
                            PMBusData(commandCounter, nameIndex) = commandName
                            PMBusData(commandCounter, dataIndex) = commandData
                            PMBusData(commandCounter, meaningIndex) = commandDisplayText
                            commandCounter += 1
                        Next

                        'Print the Numeric Commands in a word format
                    ElseIf pmbusCommandSet(PMBusCounter).Type = "B" Then
                        ' Data for Type B starts at buffer byte 2; data for every other readable
                        ' type starts at byte 1.
                        For digitCounter = 0 To pmbusCommandSet(PMBusCounter).NumberOfBytes - 1

                            ' Each byte is prepended, so the last byte read ends up leftmost.
                            ' Bytes 34h then 12h give 1234.
                            commandData = Hex(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusReadBuffer(PMBusCounter, digitCounter + 2)).PadLeft(2, "0"c) & commandData
                            temp(digitCounter) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusReadBuffer(PMBusCounter, digitCounter + 2)

                        Next
                        commandDisplayText = PMBusDecode(pmbusCommandSet(PMBusCounter).Code, temp)
                        PMBusData(commandCounter, codeIndex) = commandCode
                        PMBusData(commandCounter, nameIndex) = commandName
                        PMBusData(commandCounter, dataIndex) = commandData
                        PMBusData(commandCounter, meaningIndex) = commandDisplayText
                        commandCounter += 1

                    Else
                        For digitCounter = 0 To pmbusCommandSet(PMBusCounter).NumberOfBytes - 1
                            commandData = Hex(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusReadBuffer(PMBusCounter, digitCounter + 1)).PadLeft(2, "0"c) & commandData
                            temp(digitCounter) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusReadBuffer(PMBusCounter, digitCounter + 1)
                        Next

                        commandDisplayText = PMBusDecode(pmbusCommandSet(PMBusCounter).Code, temp)
                        PMBusData(commandCounter, codeIndex) = commandCode
                        PMBusData(commandCounter, nameIndex) = commandName
                        PMBusData(commandCounter, dataIndex) = commandData
                        PMBusData(commandCounter, meaningIndex) = commandDisplayText
                        commandCounter += 1

                    End If
                    ' Cleared after each command because the byte loops prepend to whatever
                    ' commandData already holds.
                    commandData = ""

                End If
            Next PMBusCounter
            commandCounter = 0
            ' With no first configuration yet, new rows are built with the device data in slot 0
            ' and an empty slot 1.
            If Config1Loaded = False Then
                Dim PMBusCol As List(Of PMBusComapreSet) = New List(Of PMBusComapreSet)

                While PMBusData(commandCounter, nameIndex) <> ""
                    Dim tempSet As New PMBusComapreSet
                    tempSet.CommandCode = PMBusData(commandCounter, codeIndex)
                    tempSet.CommandName = PMBusData(commandCounter, nameIndex)
                    tempSet.DataList.Add("0x" & PMBusData(commandCounter, dataIndex))
                    tempSet.MeaningList.Add(PMBusData(commandCounter, meaningIndex))
                    tempSet.DataList.Add("")
                    tempSet.MeaningList.Add("")
                    PMBusCol.Add(tempSet)
                    commandCounter = commandCounter + 1
                End While

                ' Appended in loop order so the list index matches the tab index.
                deviceCompareSets.Add(PMBusCol)
            Else
                ' Rows are matched by position. The Count check keeps extra device rows from
                ' indexing past the existing lists.
                While commandCounter < deviceCompareSets(i).Count AndAlso PMBusData(commandCounter, nameIndex) <> ""
                    ' --------------------------------------------------------------------------------------
                    deviceCompareSets(i)(commandCounter)(configIndex) = ("0x" & PMBusData(commandCounter, dataIndex))
                    deviceCompareSets(i)(commandCounter).MeaningList(configIndex) = PMBusData(commandCounter, meaningIndex)
                    commandCounter = commandCounter + 1
                End While

            End If
            Erase PMBusData

        Next i

        ' The flags are set before the display name texts, so the TextChanged handlers see them
        ' and rename the matching columns.
        If configIndex = config1Index Then
            Config1Loaded = True
            btnLoadConfig2.Enabled = True
            btnReadDevice2.Enabled = True
            txtDisplayName2.Enabled = True
            txtConfigPath1.Text = "Read From Device"
            txtDisplayName1.Text = "Current Device"

        Else
            Config2Loaded = True
            txtConfigPath2.Text = "Read From Device"
            txtDisplayName2.Text = "Current Device"

        End If

    End Sub


    ''' <summary>
    ''' Picks the command table and its count by device family. A family that is not listed keeps
    ''' whatever table was chosen before.
    ''' </summary>
    Private Sub SetPMBusList(ByVal deviceIndex As Integer, ByVal loopIndex As Integer)


        Select Case GlobalVariables.Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1"
                NoPMBusCommand = PMBusCommandList.NoEvsanorPMBusCommandSwitcher
                pmbusCommandSet = PMBusCommandList.EvsanorPMBusCommandSwitcher
            Case "Saddleback", "SaddlebackR1"
                NoPMBusCommand = PMBusCommandList.NoSaddlebackPMBusCommandSwitcher
                pmbusCommandSet = PMBusCommandList.SaddlebackPMBusCommandSwitcher
            Case "Manhattan"
                NoPMBusCommand = PMBusCommandList.NoManhattanPMBusCommand
                pmbusCommandSet = PMBusCommandList.ManhattanPMBusCommand
            Case "SugarloafR0", "SugarloafR1"
                NoPMBusCommand = PMBusCommandList.NoSugarloafR0PMBusCommandSwitcher
                pmbusCommandSet = PMBusCommandList.SugarloafR0PMBusCommandSwitcher
            Case "Rangeley"
                NoPMBusCommand = PMBusCommandList.numRangeleyPMBusCommands
                pmbusCommandSet = PMBusCommandList.RangeleyPMBusCommandSwitcher
        End Select
    End Sub

    ''' <summary>
    ''' Sets how many SMBALERT_MASK sub-rows are emitted: 6 or 5 depending on family, and unchanged
    ''' for other families.
    ''' </summary>
    Private Sub SetSMBAlertMaskNumber(ByVal deviceIndex As Integer)


        Select Case GlobalVariables.Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Manhattan", "SugarloafR0", "SugarloafR1", "Rangeley"
                NoSMBAlertMask = 6
            Case "Saddleback", "SaddlebackR1"
                NoSMBAlertMask = 5
        End Select
    End Sub


    ' -----------------------------------------
    ' populates the compare tree view
    ' -----------------------------------------
    Private Sub GenerateCompareListView()

        ' Show-all mode lists every row. Columns 4 and 5 and the colouring appear only once a
        ' second configuration exists, with differing rows in LightCoral and matching rows in
        ' AliceBlue.
        If radShowAll.Checked Then
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1

                compareSummary(i).Items.Clear()
                For Each command As PMBusComapreSet In deviceCompareSets(i)
                    ' -------------------------------------------------------------------------------
                    '   populating event and meaning fields
                    ' -------------------------------------------------------------------------------

                    Dim tempListViewItem As ListViewItem = compareSummary(i).Items.Add(command.CommandCode)
                    tempListViewItem.SubItems.Add(command.CommandName)
                    tempListViewItem.SubItems.Add(command.Data(config1Index))
                    tempListViewItem.SubItems.Add(command.MeaningList(config1Index))

                    If Config2Loaded = True Then
                        tempListViewItem.SubItems.Add(command.Data(config2Index))
                        tempListViewItem.SubItems.Add(command.MeaningList(config2Index))
                        ' If the data is differs highlight line by red color, else highlight in blue
                        If command.IsDifferent = True Then
                            For j As Integer = 0 To tempListViewItem.SubItems.Count - 1
                                tempListViewItem.SubItems(j).BackColor = Color.LightCoral
                            Next
                        Else
                            For j As Integer = 0 To tempListViewItem.SubItems.Count - 1
                                tempListViewItem.SubItems(j).BackColor = Color.AliceBlue
                            Next

                        End If

                    End If
                Next
            Next

        Else
            ' Difference mode lists only rows flagged by the last PerformComparison, all in
            ' AliceBlue. Each loader click reruns that comparison once both slots are filled.
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                compareSummary(i).Items.Clear()
                For Each command As PMBusComapreSet In deviceCompareSets(i)
                    If command.IsDifferent = True Then
                        Dim tempListViewItem As ListViewItem = compareSummary(i).Items.Add(command.CommandCode)
                        tempListViewItem.SubItems.Add(command.CommandName)
                        tempListViewItem.SubItems.Add(command.Data(config1Index))
                        tempListViewItem.SubItems.Add(command.MeaningList(config1Index))
                        tempListViewItem.SubItems.Add(command.Data(config2Index))
                        tempListViewItem.SubItems.Add(command.MeaningList(config2Index))

                        For j As Integer = 0 To tempListViewItem.SubItems.Count - 1
                            tempListViewItem.SubItems(j).BackColor = Color.AliceBlue
                        Next

                    End If
                Next
            Next
        End If


    End Sub

    ' --------------------------------------------------------------------------------
    '   perform bit by bit comparison for the two set of procedures
    ' --------------------------------------------------------------------------------
    Private Sub PerformComparison()
        ' A row counts as different when its slot 0 and slot 1 data strings are unequal; meanings
        ' are not compared. For example, 0x0A against 0x0B sets IsDifferent, while 0x0A against
        ' 0x0A clears it.
        For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
            For j As Integer = 0 To deviceCompareSets(i).Count - 1
                If deviceCompareSets(i)(j)(config1Index) = deviceCompareSets(i)(j)(config2Index) Then
                    deviceCompareSets(i)(j).IsDifferent = False
                Else
                    deviceCompareSets(i)(j).IsDifferent = True
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Redraws in the selected mode whenever this radio's state flips either way. The guard skips
    ''' events raised while the form is still loading.
    ''' </summary>
    Private Sub radShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles radShowAll.CheckedChanged
        If formLoaded Then
            GenerateCompareListView()
        End If
    End Sub

    ''' <summary>
    ''' Keeps columns 2 and 3 titled with the first configuration's display name, but only once that
    ''' configuration is loaded.
    ''' </summary>
    Private Sub txtDisplayName1_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName1.TextChanged
        If Config1Loaded = True Then
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                compareSummary(i).Columns(2).Text = "Data (" & txtDisplayName1.Text & ")"
                compareSummary(i).Columns(3).Text = "Meaning (" & txtDisplayName1.Text & ")"
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Keeps columns 4 and 5 titled with the second configuration's display name, but only once
    ''' that configuration is loaded.
    ''' </summary>
    Private Sub txtDisplayName2_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName2.TextChanged
        If Config2Loaded = True Then
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                compareSummary(i).Columns(4).Text = "Data (" & txtDisplayName2.Text & ")"
                compareSummary(i).Columns(5).Text = "Meaning (" & txtDisplayName2.Text & ")"
            Next i
        End If
    End Sub
End Class
