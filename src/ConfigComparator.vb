' Compares two register configurations for the selected device, each loaded from a file or copied
' from the device buffer, and lists them register by register with their decoded meanings. On load
' the form picks the family's register map and buffer size, builds a "Common" tab plus one tab per
' loop, each holding a list view, and records each column's share of the list width so resizes
' keep the proportions. Loading configuration 1 builds the shared compare sets (Common, Loop0,
' Loop1) with one data and meaning slot each. Configuration 2 then appends or overwrites a second
' slot, and its controls are enabled by configuration 1's first build. PerformComparison flags
' entries whose data strings differ, and GenerateCompareListView redraws every list, showing all
' rows or only differing ones.
Imports System.Math
Imports System.Windows.Forms

Public Class ConfigComparator

    ''' <summary>
    ''' One list view per tab, in tab order: index 0 is the Common tab, then one per loop.
    ''' GenerateCompareListView and PerformComparison pair list view i with deviceCompareSets(i), so
    ''' this order must match the set order.
    ''' </summary>
    Private WithEvents compareSummary As New List(Of FlickerFreeListView)
    'The column width will be changed dynamically when user resize or run the program on different screen resolution
    'This coefficient array is used to store width ratio compare to the windows size
    'When user change windows size, the column width will change accordingly
    Private WithEvents comparisonTab As New TabControl

    ''' <summary>
    ''' Appear in the initial data and meaning column headers; loadConfigDisplayName later replaces
    ''' those header texts from the display-name boxes.
    ''' </summary>
    Dim config1Name, config2Name As String
    ''' <summary>
    ''' Register data for each configuration as strings, one per byte address, which Getbuffervalue
    ''' turns into bits through Hex2Bin. The form load re-dimensions them per family: 3072 entries
    ''' for most families, 256 for Manhattan. The device-read buttons copy exactly Length entries,
    ''' so this size also sets how much of the device buffer is taken.
    ''' </summary>
    Dim config1Buffer(3071), config2Buffer(3071) As String
    ''' <summary>
    ''' Per-configuration flags, indexed by CONFIG_1_INDEX and CONFIG_2_INDEX: set when a file load
    ''' returned data or the device was read, cleared when a file loader returned Nothing.
    ''' </summary>
    Dim configLoaded(1) As Boolean
    ''' <summary>
    ''' Set once a configuration's values are in deviceCompareSets; from then on, later loads
    ''' overwrite that configuration's existing slot instead of building or appending.
    ''' </summary>
    Dim configAddedtoSets(1) As Boolean
    ''' <summary>
    ''' These indices also name the slot in each compare set's data and meaning lists: slot 0 holds
    ''' configuration 1, slot 1 holds configuration 2.
    ''' </summary>
    Dim CONFIG_1_INDEX As Integer = 0
    Dim CONFIG_2_INDEX As Integer = 1
    ''' <summary>
    ''' One width-to-list-width ratio per column, six columns in all, filled once on load and
    ''' applied on every tab switch or resize.
    ''' </summary>
    Dim columnWidthCoefficient(5) As Single
    ''' <summary>
    ''' Guards the resize and filter handlers until the ratios exist; the tab control can raise
    ''' SizeChanged while it is being set up, and with all-zero ratios every column would be set to
    ''' width 0.
    ''' </summary>
    Dim formLoaded As Boolean = False
    ''' <summary>
    ''' Three inner lists once built: 0 = Common registers, 1 = Loop0, 2 = Loop1, each in
    ''' register-map row order. Each entry holds a register's address label, name, and
    ''' per-configuration data and meaning.
    ''' </summary>
    Dim deviceCompareSets As New List(Of List(Of I2CConfigComapreSet))
    ''' <summary>
    ''' Register map rows; the *_INDEX constants below pick its columns. The loops take the row
    ''' count as Length / 8, so each row is read as eight columns. Families not matched on load keep
    ''' this Evsanor map.
    ''' </summary>
    Dim regMap(,) As String = EvsanorRegisterDesigner.EvsanorRegDesigner

    'Index for reference the index in regMap CSV file
    Private Const LOOPS_INDEX As Integer = 0
    Private Const FEATURE_INDEX As Integer = 1
    Private Const CUSTOMER_NAME_INDEX As Integer = 2
    Private Const REGISTER_NAME_INDEX As Integer = 3
    Private Const ADDRESS_INDEX As Integer = 4
    Private Const OFFSET_INDEX As Integer = 5
    Private Const LENGTH_INDEX As Integer = 6

    'Private functions
    Private Sub PMBusConfigComparison_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set register address to sub-set file accordingly (Either loading from file or from device)
        Select Case Device(SelectedDeviceIndex).Family
            ' Buffer sizes follow the family: 3072 entries for the paired-byte families, 256 for
            ' Manhattan. A family not listed keeps the Evsanor map and the 3072 entries from the
            ' field initializers.
            Case "Evsanor"
                regMap = EvsanorRegisterDesigner.EvsanorRegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            Case "EvsanorR1"
                regMap = EvsanorR1RegisterDesigner.EvsanorR1RegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            Case "Saddleback"
                regMap = SaddlebackRegisterDesigner.SaddlebackRegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            Case "SaddlebackR1"
                regMap = SaddlebackR1RegisterDesigner.SaddlebackR1RegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            Case "SugarloafR0"
                regMap = SugarloafR0RegisterDesigner.SugarloafR0RegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            Case "SugarloafR1"
                regMap = SugarloafR1RegisterDesigner.SugarloafR1RegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
            ' Manhattan gets its PMBus register map and a 256-entry buffer; Getbuffervalue reads
            ' one byte per register for it instead of a byte pair.
            Case "Manhattan"
                regMap = ManhattanRegisterDesigner.ManhattanPMBusReg
                ReDim config1Buffer(255)
                ReDim config2Buffer(255)
            Case "Rangeley"
                regMap = RangeleyRegisterDesigner.RangeleyRegDesigner
                ReDim config1Buffer(3071)
                ReDim config2Buffer(3071)
        End Select

        'Generate comparison tabs for each loop
        GenerateComparisonTab(Device(SelectedDeviceIndex).Family)

        'Display device info on LabelDevice
        lblDeviceInfo.Text = "Device: " & Device(SelectedDeviceIndex).DeviceText


        'Since VB property can not dynamic change the relative width
        'Manually change width to resize column header according to lv size
        '
        'Iniitail width ratio in designer:  
        '   Address: 140 / 1000    -> 0.14
        '   Register: 160 / 1000   -> 0.16
        '   Data: 150 / 1000       -> 0.15
        '   Meaning: 200 / 1000    -> 0.2
        For i As Integer = 0 To compareSummary.Count - 1
            ' Every list view is created 1000 pixels wide with the same column widths, so each
            ' pass writes the same ratios; for example Address 140 / 1000 gives 0.14 and Meaning
            ' 200 / 1000 gives 0.2.
            For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                columnWidthCoefficient(j) = compareSummary(i).Columns(j).Width / compareSummary(i).Size.Width
            Next
        Next
        ' Set only after the ratios are stored, so the resize handlers never apply zero ratios.
        formLoaded = True

        ' The path boxes only report where the data came from; LoadConfig and the device-read
        ' buttons fill them.
        txtConfigPath1.ReadOnly = True
        txtConfigPath2.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Builds the tab pages and one list view per page. Paired-byte families get a Common tab plus
    ''' one tab per loop, and the list-view loop runs 0 to NumberOfLoops inclusive so there is one
    ''' view per page; any other family gets only the Common tab with one view. Each view starts
    ''' 1000 by 450 with six fixed-width columns, whose ratios the form load reads.
    ''' </summary>
    Private Sub GenerateComparisonTab(ByVal family As String)
        comparisonTab.Location = New Point(14, 116)
        comparisonTab.Size = New Size(1008, 478)
        comparisonTab.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.Controls.Add(comparisonTab)
        comparisonTab.TabPages.Add("Common")
        Select Case family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                'Add comparisonTab
                For i As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1
                    ' Page text comes from each loop's LoopText, so the page at position i + 1
                    ' belongs to loop i.
                    comparisonTab.TabPages.Add(Device(SelectedDeviceIndex).LoopNumber(i).LoopText)
                Next
                'Add ListView
                For tabIndex As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops
                    Dim tempListView As New FlickerFreeListView
                    tempListView.Size = New Size(1000, 450)
                    tempListView.Columns.Add("Address", 140, HorizontalAlignment.Center)
                    tempListView.Columns.Add("Register Name", 160, HorizontalAlignment.Center)
                    tempListView.Columns.Add("Data (" & config1Name & ")", 150, HorizontalAlignment.Center)
                    tempListView.Columns.Add("Meaning (" & config1Name & ")", 200, HorizontalAlignment.Center)
                    tempListView.Columns.Add("Data (" & config2Name & ")", 150, HorizontalAlignment.Center)
                    tempListView.Columns.Add("Meaning (" & config2Name & ")", 200, HorizontalAlignment.Center)
                    tempListView.Location = New System.Drawing.Point(0, 0)
                    ' The tab index suffix keeps each list view's name distinct.
                    tempListView.Name = "lvwSummary" & tabIndex
                    tempListView.View = System.Windows.Forms.View.Details
                    tempListView.FullRowSelect = True
                    tempListView.GridLines = True
                    tempListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
                    tempListView.BackColor = Color.AliceBlue
                    compareSummary.Add(tempListView)
                    compareSummary(tabIndex).Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    ' Page tabIndex receives list view tabIndex, so index 0 lands on the Common
                    ' page.
                    comparisonTab.TabPages(tabIndex).Controls.Add(compareSummary(tabIndex))
                Next
            ' Every family outside the list above, Manhattan included, gets a single list view on
            ' the Common page, so only the Common compare set is shown.
            Case Else
                Dim tempListView As New FlickerFreeListView
                tempListView.Size = New Size(1000, 450)
                tempListView.Columns.Add("Address", 140, HorizontalAlignment.Center)
                tempListView.Columns.Add("Register Name", 160, HorizontalAlignment.Center)
                tempListView.Columns.Add("Data (" & config1Name & ")", 150, HorizontalAlignment.Center)
                tempListView.Columns.Add("Meaning (" & config1Name & ")", 200, HorizontalAlignment.Center)
                tempListView.Columns.Add("Data (" & config2Name & ")", 150, HorizontalAlignment.Center)
                tempListView.Columns.Add("Meaning (" & config2Name & ")", 200, HorizontalAlignment.Center)
                tempListView.Location = New System.Drawing.Point(0, 0)
                tempListView.Name = "lvwSummary"
                tempListView.View = System.Windows.Forms.View.Details
                tempListView.FullRowSelect = True
                tempListView.GridLines = True
                tempListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
                tempListView.BackColor = Color.AliceBlue
                compareSummary.Add(tempListView)
                compareSummary(0).Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                comparisonTab.TabPages(0).Controls.Add(compareSummary(0))
        End Select
    End Sub

    ''' <summary>
    ''' Re-applies the stored ratios to every list view; for example a view 1200 wide gives Address
    ''' 0.14 × 1200 = 168 pixels.
    ''' </summary>
    Private Sub comparisonTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comparisonTab.SelectedIndexChanged
        If formLoaded Then
            For i As Integer = 0 To compareSummary.Count - 1
                For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                    'The column width will be changed dynamically when user resize or run the program on different screen resolution
                    'This coefficient array is used to set width ratio compare to the windows size
                    compareSummary(i).Columns(j).Width = columnWidthCoefficient(j) * compareSummary(i).Size.Width
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rescaling as on a tab switch, run when the anchored tab control grows or shrinks with
    ''' the form.
    ''' </summary>
    Private Sub comparisonTab_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comparisonTab.SizeChanged
        If formLoaded Then
            For i As Integer = 0 To compareSummary.Count - 1
                For j As Integer = 0 To compareSummary(i).Columns.Count - 1
                    'The column width will be changed dynamically when user resize or run the program on different screen resolution
                    'This coefficient array is used to set width ratio compare to the windows size
                    compareSummary(i).Columns(j).Width = columnWidthCoefficient(j) * compareSummary(i).Size.Width
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Configuration 1 from file: sets are rebuilt and compared only if the load produced data,
    ''' while the lists are redrawn in any case.
    ''' </summary>
    Private Sub btnLoadConfig1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadConfig1.Click
        LoadConfig(CONFIG_1_INDEX, Device(SelectedDeviceIndex).Family)
        If configLoaded(CONFIG_1_INDEX) Then AddCompareSetsConfig1(Device(SelectedDeviceIndex).Family)
        If configLoaded(CONFIG_1_INDEX) Then PerformComparison()
        GenerateCompareListView()
    End Sub

    ''' <summary>
    ''' Configuration 2 from file. There is no loaded check here because AddCompareSetsConfig2 does
    ''' nothing unless configuration 2 is loaded, and PerformComparison runs only once both
    ''' configurations are in the sets. AddCompareSetsConfig1 enables this button after building the
    ''' sets.
    ''' </summary>
    Private Sub btnLoadConfig2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadConfig2.Click
        LoadConfig(CONFIG_2_INDEX, Device(SelectedDeviceIndex).Family)
        AddCompareSetsConfig2(Device(SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()
    End Sub

    ''' <summary>
    ''' Shows an open-file dialog and fills the chosen configuration's buffer with the family's
    ''' loader. If the loader returns Nothing, the previous path, display name and buffer come back
    ''' and the loaded flag is cleared; a cancelled dialog changes nothing. A family not listed
    ''' below leaves the buffer as it was.
    ''' </summary>
    Private Sub LoadConfig(ByVal configIndex As Integer, ByVal family As String)
        Dim configOFD As New OpenFileDialog
        Dim configPath As String = ""
        Dim configName As String = ""
        Dim previousBuffer() As String = Nothing
        With configOFD
            .DefaultExt = "txt"
            ' Filter index 1 selects the .txt entry first; the third entry shows both extensions
            ' together.
            .Filter = "3-Column Config File (*.txt)|*.txt|Multi-Image Config File(*.mic)|*.mic|All Supported Files (*.txt; *.mic)|*.txt;*.mic"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        'Restore previous configuration file path
        'This will protect misaction on load config (position 1) while the previous configuration (position 2) is later removed by user
        Select Case configIndex
            ' Saved before the dialog so a failed load can put them back.
            Case CONFIG_1_INDEX
                configPath = txtConfigPath1.Text
                configName = txtDisplayName1.Text
                ' previousBuffer refers to the current array, which is put back if the loader
                ' returns Nothing.
                previousBuffer = config1Buffer
            Case CONFIG_2_INDEX
                configPath = txtConfigPath2.Text
                configName = txtDisplayName2.Text
                previousBuffer = config2Buffer
        End Select

        ' Only an OK result loads; cancelling keeps every buffer, box and flag as they were.
        If configOFD.ShowDialog() = DialogResult.OK Then
            Select Case family
                Case "Evsanor"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            ' Each loader receives the device index and the dialog itself, and its
                            ' return value replaces this slot's buffer.
                            config1Buffer = EvsanorRegisterMapUC.LoadEvsanorRegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = EvsanorRegisterMapUC.LoadEvsanorRegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "EvsanorR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "Saddleback"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = UtilityModule.LoadSaddlebackRegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = UtilityModule.LoadSaddlebackRegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "SaddlebackR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = UtilityModule.LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = UtilityModule.LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "SugarloafR0"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = UtilityModule.LoadSugarloafR0RegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = UtilityModule.LoadSugarloafR0RegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "SugarloafR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = UtilityModule.LoadSugarloafR1RegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = UtilityModule.LoadSugarloafR1RegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "Manhattan"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = ManhattanRegisterMapUC.LoadManhattanRegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = ManhattanRegisterMapUC.LoadManhattanRegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
                Case "Rangeley"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = UtilityModule.LoadRangeleyRegisterMap(SelectedDeviceIndex, configOFD)
                        Case CONFIG_2_INDEX
                            config2Buffer = UtilityModule.LoadRangeleyRegisterMap(SelectedDeviceIndex, configOFD)
                    End Select
            End Select

            Select Case configIndex
                Case CONFIG_1_INDEX
                    ' A buffer that is not Nothing counts as a successful load.
                    If Not config1Buffer Is Nothing Then
                        txtConfigPath1.Text = configOFD.FileName
                        ' The display name is the file name between the last backslash and the
                        ' last dot; for "C:\cfg\boardA.txt" the start is 7 and the length 13 − 7 =
                        ' 6, giving "boardA". Setting it raises TextChanged, which renames the
                        ' headers.
                        txtDisplayName1.Text = configOFD.FileName.Substring(configOFD.FileName.LastIndexOf("\") + 1, configOFD.FileName.LastIndexOf(".") - (configOFD.FileName.LastIndexOf("\") + 1))
                        configLoaded(configIndex) = True
                    Else
                        ' Restores the pre-dialog state, so a failed load does not leave a new
                        ' path beside old data.
                        txtConfigPath1.Text = configPath
                        txtDisplayName1.Text = configName
                        config1Buffer = previousBuffer
                        configLoaded(configIndex) = False
                    End If
                Case CONFIG_2_INDEX
                    If Not config2Buffer Is Nothing Then
                        txtConfigPath2.Text = configOFD.FileName
                        txtDisplayName2.Text = configOFD.FileName.Substring(configOFD.FileName.LastIndexOf("\") + 1, configOFD.FileName.LastIndexOf(".") - (configOFD.FileName.LastIndexOf("\") + 1))
                        configLoaded(configIndex) = True
                    Else
                        txtConfigPath2.Text = configPath
                        txtDisplayName2.Text = configName
                        config2Buffer = previousBuffer
                        configLoaded(configIndex) = False
                    End If

            End Select
        End If


        ' The dialog is disposed whether or not a file was chosen.
        configOFD.Dispose()
        configOFD = Nothing
    End Sub

    ''' <summary>
    ''' Copies the device's current buffer into configuration 1, one entry per index up to this
    ''' buffer's length (3072 or 256 by family), then rebuilds, compares and redraws. The display
    ''' name is set last; its TextChanged handler renames the headers again, since
    ''' AddCompareSetsConfig1 ran before the name changed.
    ''' </summary>
    Private Sub btnReadDevice1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRegisters1.Click
        For index As Integer = 0 To config1Buffer.Length - 1
            config1Buffer(index) = Device(SelectedDeviceIndex).Buffer(index)
        Next
        configLoaded(CONFIG_1_INDEX) = True
        AddCompareSetsConfig1(Device(SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()
        txtConfigPath1.Text = "Read From Device"
        txtDisplayName1.Text = Device(SelectedDeviceIndex).DeviceText
    End Sub


    ''' <summary>
    ''' Same steps as btnReadDevice1_Click for configuration 2; AddCompareSetsConfig2 indexes into
    ''' the sets, so configuration 1's sets must already exist.
    ''' </summary>
    Private Sub btnReadDevice2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRegisters2.Click
        For index As Integer = 0 To config2Buffer.Length - 1
            config2Buffer(index) = Device(SelectedDeviceIndex).Buffer(index)
        Next
        configLoaded(CONFIG_2_INDEX) = True
        AddCompareSetsConfig2(Device(SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()
        txtConfigPath2.Text = "Read From Device"
        txtDisplayName2.Text = Device(SelectedDeviceIndex).DeviceText
    End Sub

    ''' <summary>
    ''' The first call builds the three compare sets from the register map with configuration 1 in
    ''' slot 0 and enables the configuration 2 controls; later calls overwrite slot 0 in place.
    ''' Nothing happens unless configuration 1 is loaded.
    ''' </summary>
    Private Sub AddCompareSetsConfig1(ByVal family As String)
        If configLoaded(CONFIG_1_INDEX) Then
            If Not configAddedtoSets(CONFIG_1_INDEX) Then
                ' Existing inner lists are emptied before the three new ones are appended.
                For i As Integer = 0 To deviceCompareSets.Count - 1
                    deviceCompareSets(i).Clear()
                Next
                Dim commonSet As New List(Of I2CConfigComapreSet)
                Dim loop0Set As New List(Of I2CConfigComapreSet)
                Dim loop1Set As New List(Of I2CConfigComapreSet)
                With regMap
                    ' The row count is Length / 8; a map of 800 elements gives rows 0 to 99.
                    For i As Integer = 0 To regMap.Length / 8 - 1
                        Dim tempSet As New I2CConfigComapreSet
                        Dim regDetail As stRegisterList
                        regDetail.Address = .GetValue(i, ADDRESS_INDEX)
                        regDetail.Name = .GetValue(i, REGISTER_NAME_INDEX)
                        regDetail.Offset = .GetValue(i, OFFSET_INDEX)
                        regDetail.Length = .GetValue(i, LENGTH_INDEX)

                        ' The label is the address as four hex digits plus a bit range, with
                        ' Offset counted from the top of a 16-bit word: high = 15 − Offset, low =
                        ' 16 − Offset − Length. For example Address 0x12, Offset 4, Length 8 gives
                        ' "0x0012 [11:4]".
                        tempSet.RegisterAddress = "0x" & Hex(regDetail.Address).PadLeft(4, "0") & " [" & (15 - (regDetail.Offset)).ToString & ":" & (16 - (regDetail.Offset) - (regDetail.Length)).ToString & "]"
                        ' Data is the extracted field in hex, padded to at least two digits (5
                        ' gives "0x05"; wider values are not cut). As the first Add, it becomes
                        ' slot 0, configuration 1.
                        tempSet.DataList.Add("0x" & Hex(Getbuffervalue(family, config1Buffer, regDetail)).PadLeft(2, "0"))
                        tempSet.MeaningList.Add(DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config1Buffer, regDetail), Nothing))
                        tempSet.RegisterName = .GetValue(i, CUSTOMER_NAME_INDEX)

                        ' Common rows go to set 0; Loop0 and Loop1 rows go to sets 1 and 2 unless
                        ' their feature is "PMBus"; any other row is left out.
                        ' AddCompareSetsConfig2 and the branch below repeat this exact test, so
                        ' their running indices stay aligned with the entries built here.
                        If .GetValue(i, LOOPS_INDEX) = "Common" Then
                            commonSet.Add(tempSet)
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop0" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            loop0Set.Add(tempSet)
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop1" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            loop1Set.Add(tempSet)
                        End If
                    Next
                End With
                deviceCompareSets.Add(commonSet)
                deviceCompareSets.Add(loop0Set)
                deviceCompareSets.Add(loop1Set)

                ' Configuration 2 can be loaded or read only once these sets exist, since its
                ' methods write into them.
                btnLoadConfig2.Enabled = True
                btnReadRegisters2.Enabled = True
                txtConfigPath2.Enabled = True
                txtDisplayName2.Enabled = True
                configAddedtoSets(CONFIG_1_INDEX) = True
            Else
                ' Counters walk each set in the same row order as the build, so entry n of a set
                ' matches the nth qualifying map row.
                Dim commonListIndex As Integer = 0
                Dim loop0ListIndex As Integer = 0
                Dim loop1ListIndex As Integer = 0


                With regMap
                    For i As Integer = 0 To regMap.Length / 8 - 1
                        Dim regDetail As stRegisterList
                        regDetail.Address = .GetValue(i, ADDRESS_INDEX)
                        regDetail.Name = .GetValue(i, REGISTER_NAME_INDEX)
                        regDetail.Offset = .GetValue(i, OFFSET_INDEX)
                        regDetail.Length = .GetValue(i, LENGTH_INDEX)

                        If .GetValue(i, LOOPS_INDEX) = "Common" Then
                            ' Overwrites slot 0 through the entry's default indexer, the slot that
                            ' held configuration 1's data since the build.
                            deviceCompareSets(0)(commonListIndex)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(0)(commonListIndex).MeaningList(0) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config1Buffer, regDetail), Nothing)
                            commonListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop0" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(1)(loop0ListIndex)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(1)(loop0ListIndex).MeaningList(0) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config1Buffer, regDetail), Nothing)
                            loop0ListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop1" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(2)(loop1ListIndex)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(2)(loop1ListIndex).MeaningList(0) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config1Buffer, regDetail), Nothing)
                            loop1ListIndex += 1
                        End If
                    Next
                End With
            End If
            ' Puts configuration 1's display name into columns 2 and 3 of every list view.
            loadConfigDisplayName(CONFIG_1_INDEX)
        End If
    End Sub

    ''' <summary>
    ''' The first call appends configuration 2's data and meaning to each existing entry, creating
    ''' slot 1; later calls overwrite slot 1. deviceCompareSets must already hold the three sets
    ''' built by AddCompareSetsConfig1 with the same row filter.
    ''' </summary>
    Private Sub AddCompareSetsConfig2(ByVal family As String)
        If configLoaded(CONFIG_2_INDEX) Then

            If Not configAddedtoSets(CONFIG_2_INDEX) Then
                Dim commonListIndex As Integer = 0
                Dim loop0ListIndex As Integer = 0
                Dim loop1ListIndex As Integer = 0

                With regMap
                    For i As Integer = 0 To regMap.Length / 8 - 1

                        'Construct register detail
                        Dim regDetail As stRegisterList
                        regDetail.Address = .GetValue(i, ADDRESS_INDEX)
                        regDetail.Name = .GetValue(i, REGISTER_NAME_INDEX)
                        regDetail.Offset = .GetValue(i, OFFSET_INDEX)
                        regDetail.Length = .GetValue(i, LENGTH_INDEX)

                        If .GetValue(i, LOOPS_INDEX) = "Common" Then

                            ' Add lands at slot 1 because the build already added configuration
                            ' 1's value at slot 0.
                            deviceCompareSets(0)(commonListIndex).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0"))
                            deviceCompareSets(0)(commonListIndex).MeaningList.Add(DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing))
                            commonListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop0" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(1)(loop0ListIndex).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0"))
                            deviceCompareSets(1)(loop0ListIndex).MeaningList.Add(DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing))
                            loop0ListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop1" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(2)(loop1ListIndex).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0"))
                            deviceCompareSets(2)(loop1ListIndex).MeaningList.Add(DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing))
                            loop1ListIndex += 1
                        End If
                    Next
                End With
                ' Later loads of configuration 2 take the overwrite branch below.
                configAddedtoSets(CONFIG_2_INDEX) = True
            Else
                Dim commonListIndex As Integer = 0
                Dim loop0ListIndex As Integer = 0
                Dim loop1ListIndex As Integer = 0


                With regMap
                    For i As Integer = 0 To regMap.Length / 8 - 1
                        Dim regDetail As stRegisterList
                        regDetail.Address = .GetValue(i, ADDRESS_INDEX)
                        regDetail.Name = .GetValue(i, REGISTER_NAME_INDEX)
                        regDetail.Offset = .GetValue(i, OFFSET_INDEX)
                        regDetail.Length = .GetValue(i, LENGTH_INDEX)

                        If .GetValue(i, LOOPS_INDEX) = "Common" Then
                            ' Overwrites slot 1 in place; entry count and order stay the same.
                            deviceCompareSets(0)(commonListIndex)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(0)(commonListIndex).MeaningList(1) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing)
                            commonListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop0" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(1)(loop0ListIndex)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(1)(loop0ListIndex).MeaningList(1) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing)
                            loop0ListIndex += 1
                        ElseIf .GetValue(i, LOOPS_INDEX) = "Loop1" And .GetValue(i, FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(2)(loop1ListIndex)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, regDetail)).PadLeft(2, "0")
                            deviceCompareSets(2)(loop1ListIndex).MeaningList(1) = DecodeRegisterValue(family, regDetail.Name, Getbuffervalue(family, config2Buffer, regDetail), Nothing)
                            loop1ListIndex += 1
                        End If
                    Next
                End With
            End If
            loadConfigDisplayName(CONFIG_2_INDEX)
        End If
        ' The differences option is shown after any configuration 2 attempt, whether or not it
        ' loaded.
        radShowDiff.Visible = True
    End Sub

    ''' <summary>
    ''' Extracts a register field as an integer. Paired-byte families read a 16-bit word: the
    ''' address is aligned down to even (0x13 becomes 0x12), the odd byte's bits come first, then
    ''' the even byte's, and Length bits are taken starting Offset from the left. With 0x12 holding
    ''' "34" and 0x13 holding "12", eight bits each, the word reads 0001001000110100 and Offset 4,
    ''' Length 8 gives 00100011 = 0x23. Other families take the bits of the single byte at Address.
    ''' </summary>
    Private Function Getbuffervalue(ByVal family As String, ByVal configBuffer() As String, ByVal register As stRegisterList) As Integer
        Dim tmpValue As Integer
        Select Case family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Dim tmpAddress As Integer = register.Address - register.Address Mod 2
                tmpValue = Bin2Int((Hex2Bin(configBuffer(tmpAddress + 1), -1) + Hex2Bin(configBuffer(tmpAddress), -1)).Substring(register.Offset, register.Length), False)
                Getbuffervalue = tmpValue
            Case Else
                tmpValue = Bin2Int(Hex2Bin(configBuffer(register.Address), -1).Substring(register.Offset, register.Length), False)
                Getbuffervalue = tmpValue
        End Select

    End Function

    ''' <summary>
    ''' Redraws every list view from its compare set, and does nothing until configuration 1 is
    ''' loaded. With radShowAll checked every entry is listed, and the configuration 2 columns
    ''' appear only once its values are in the sets; otherwise only entries flagged IsDifferent are
    ''' listed.
    ''' </summary>
    Private Sub GenerateCompareListView()
        If configLoaded(CONFIG_1_INDEX) Then
            If radShowAll.Checked Then
                For i As Integer = 0 To compareSummary.Count - 1
                    compareSummary(i).Items.Clear()
                    For Each entry As I2CConfigComapreSet In deviceCompareSets(i)
                        ' The address label fills the first column; sub-items follow the
                        ' six-column order: name, configuration 1 data and meaning, configuration
                        ' 2 data and meaning.
                        Dim tmpItem As ListViewItem = compareSummary(i).Items.Add(entry.RegisterAddress)
                        tmpItem.SubItems.Add(entry.RegisterName)
                        tmpItem.SubItems.Add(entry(CONFIG_1_INDEX))
                        tmpItem.SubItems.Add(entry.MeaningList(CONFIG_1_INDEX))

                        If configAddedtoSets(CONFIG_2_INDEX) Then
                            tmpItem.SubItems.Add(entry(CONFIG_2_INDEX))
                            tmpItem.SubItems.Add(entry.MeaningList(CONFIG_2_INDEX))
                            ' Differing rows are painted LightCoral across all cells; the rest get
                            ' the list's AliceBlue back colour.
                            If entry.IsDifferent Then
                                For subItemIndex As Integer = 0 To tmpItem.SubItems.Count - 1
                                    tmpItem.SubItems(subItemIndex).BackColor = Color.LightCoral
                                Next
                            Else
                                For subItemIndex As Integer = 0 To tmpItem.SubItems.Count - 1
                                    tmpItem.SubItems(subItemIndex).BackColor = Color.AliceBlue
                                Next
                            End If
                        End If
                    Next
                Next
            Else
                For i As Integer = 0 To compareSummary.Count - 1
                    compareSummary(i).Items.Clear()
                    For Each entry As I2CConfigComapreSet In deviceCompareSets(i)
                        ' IsDifferent is written only by PerformComparison in this form.
                        If entry.IsDifferent Then
                            Dim tmpItem As ListViewItem = compareSummary(i).Items.Add(entry.RegisterAddress)
                            tmpItem.SubItems.Add(entry.RegisterName)
                            tmpItem.SubItems.Add(entry(CONFIG_1_INDEX))
                            tmpItem.SubItems.Add(entry.MeaningList(CONFIG_1_INDEX))
                            tmpItem.SubItems.Add(entry(CONFIG_2_INDEX))
                            tmpItem.SubItems.Add(entry.MeaningList(CONFIG_2_INDEX))
                            For subItemIndex As Integer = 0 To tmpItem.SubItems.Count - 1
                                ' Every row in this view differs, so no highlight colour is used.
                                tmpItem.SubItems(subItemIndex).BackColor = Color.AliceBlue
                            Next
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks each entry different when its slot 0 and slot 1 data strings differ, for example
    ''' "0x05" against "0x07". Runs only after both configurations are in the sets, and only for the
    ''' sets that have a list view, compareSummary.Count of them.
    ''' </summary>
    Private Sub PerformComparison()
        If configAddedtoSets(CONFIG_1_INDEX) And configAddedtoSets(CONFIG_2_INDEX) Then
            For i As Integer = 0 To compareSummary.Count - 1
                For j As Integer = 0 To deviceCompareSets(i).Count - 1
                    ' Both sides use the same hex formatting, so equal field values give equal
                    ' text.
                    If deviceCompareSets(i)(j)(0) <> deviceCompareSets(i)(j)(1) Then
                        deviceCompareSets(i)(j).IsDifferent = True
                    Else
                        deviceCompareSets(i)(j).IsDifferent = False
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the display name into the data and meaning headers of every list view: columns 2 and
    ''' 3 for configuration 1, 4 and 5 for configuration 2.
    ''' </summary>
    Private Sub loadConfigDisplayName(ByVal configIndex As Integer)
        If configIndex = CONFIG_1_INDEX Then
            For i As Integer = 0 To compareSummary.Count - 1
                compareSummary(i).Columns(2).Text = "Data (" & txtDisplayName1.Text & ")"
                compareSummary(i).Columns(3).Text = "Meaning (" & txtDisplayName1.Text & ")"
            Next
        Else
            For i As Integer = 0 To compareSummary.Count - 1
                compareSummary(i).Columns(4).Text = "Data (" & txtDisplayName2.Text & ")"
                compareSummary(i).Columns(5).Text = "Meaning (" & txtDisplayName2.Text & ")"
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps the headers in step whether the user edits the name or a load or device read sets it.
    ''' </summary>
    Private Sub txtDisplayName1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName1.TextChanged
        loadConfigDisplayName(CONFIG_1_INDEX)
    End Sub

    Private Sub txtDisplayName2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName2.TextChanged
        loadConfigDisplayName(CONFIG_2_INDEX)
    End Sub

    ''' <summary>
    ''' GenerateCompareListView chooses its filter from radShowAll.Checked, so the lists are rebuilt
    ''' whenever that state changes.
    ''' </summary>
    Private Sub radShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radShowAll.CheckedChanged
        'Filter will be applied only after the form is built
        If formLoaded Then
            GenerateCompareListView()
        End If
    End Sub

End Class
