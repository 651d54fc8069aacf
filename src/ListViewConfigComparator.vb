' Compares two register configurations of the selected power device side by side in a tabbed grid.
' Each configuration is held as an array of hex byte strings filled from a file or from the device
' buffer. AddCompareSetsConfig1 walks the family's register map to build rows grouped by tab
' (Common plus each loop) with config 1's data and decoded meaning. AddCompareSetsConfig2 then
' appends or overwrites config 2's entries in those same rows, finding them by position. Every
' load or read handler runs the same order: fill the buffer, build the sets, PerformComparison to
' flag rows whose data differs, GenerateCompareListView to redraw, and then push both buffers to
' the map view if it is open. Column widths keep their load-time proportions as the tab resizes,
' and selected rows can be copied as tab-separated text.
Imports VB = Microsoft.VisualBasic

Public Class ListViewConfigComparator

    ' Summary Tab
    Private WithEvents compareSummary As New List(Of FlickerFreeListView)
    ''' <summary>
    ''' Built in code at load rather than placed on the form ahead of time; its SelectedIndexChanged
    ''' and SizeChanged events drive the column rescaling in AdjustTabSize.
    ''' </summary>
    Private WithEvents comparisonTab As New TabControl

    ' List of PMBus EEPROM buffers
    Private config1Name As String
    Private config2Name As String
    ''' <summary>
    ''' Each entry is one register byte as hex text, indexed by byte address. The bound 3 * 2 ^ 10 -
    ''' 1 = 3071 gives 3072 entries, and the load handler resizes both arrays for the family.
    ''' LoadConfig may replace either field with the array a loader returns, while the device read
    ''' copies into the existing array.
    ''' </summary>
    Private config1Buffer(3 * 2 ^ 10 - 1) As String
    Private config2Buffer(3 * 2 ^ 10 - 1) As String

    ''' <summary>
    ''' One flag per configuration, indexed by CONFIG_1_INDEX and CONFIG_2_INDEX. A flag is set when
    ''' a file loader returns a buffer or the device is read, and cleared when a file loader returns
    ''' Nothing. The build routines do nothing for a configuration whose flag is False.
    ''' </summary>
    Private configLoaded(1) As Boolean
    ''' <summary>
    ''' Records whether a configuration's column already exists in deviceCompareSets. When False,
    ''' the Add routines create rows (config 1) or append entries (config 2); when True, they
    ''' overwrite the existing entries in place. PerformComparison runs only once both flags are
    ''' True.
    ''' </summary>
    Private configAddedtoSets(1) As Boolean
    ''' <summary>
    ''' Positions into the two-element flag arrays and into each row's data and meaning lists, so
    ''' config 1 always sits at index 0 and config 2 at index 1.
    ''' </summary>
    Private CONFIG_1_INDEX As Integer = 0
    Private CONFIG_2_INDEX As Integer = 1

    ''' <summary>
    ''' Six ratios, one per list view column, each a column's width divided by its view's width at
    ''' load. The widths 140, 160, 150, 200, 150 and 200 over a 1000-wide view give 0.14, 0.16,
    ''' 0.15, 0.2, 0.15 and 0.2. These sum to 1, so the rescaled columns fill the view.
    ''' </summary>
    Private columnWidthCoefficient(5) As Single
    ''' <summary>
    ''' Keeps AdjustTabSize and the radio button handler idle until the ratios exist. Size events
    ''' raised while the tab control is being built would otherwise multiply every width by a zero
    ''' ratio and collapse the columns.
    ''' </summary>
    Private formLoaded As Boolean = False

    ''' <summary>
    ''' Rows grouped by tab: 0 is Common, 1 to 4 are Loop0 to Loop3, and 5 is LDO, each in map
    ''' order. Each row carries an address label, a display name, data and meaning entries for
    ''' config 1 at index 0 and config 2 at index 1, and the IsDifferent flag set by
    ''' PerformComparison.
    ''' </summary>
    Private deviceCompareSets As New List(Of List(Of I2CConfigComapreSet))


    ''' <summary>
    ''' Register map as a two-dimensional string table with one row per register field, read through
    ''' the column constants below. The load handler replaces it with the selected family's map
    ''' before anything indexes the buffers with it.
    ''' </summary>
    Private regMap(,) As String = EvsanorRegisterDesigner.EvsanorRegDesigner
    ' Register map Info
    Const LOOPS_INDEX = 0
    Const FEATURE_INDEX = 1
    Const CUSTOMER_NAME_INDEX = 2
    Const REGISTER_NAME_INDEX = 3
    Const ADDRESS_INDEX = 4
    Const OFFSET_INDEX = 5
    Const LENGTH_INDEX = 6


    ''' <summary>
    ''' Set when the map view window is first created. After that, every load or read pushes the new
    ''' buffers to the window through UpdateMapViewConfigs.
    ''' </summary>
    Public mapViewOpened As Boolean = False

    ''' <summary>
    ''' Picks the register map and buffer size for the selected device family, then builds the tabs
    ''' and records the column width ratios. Families not listed keep the Evsanor map and 3072-entry
    ''' buffers, and the map view button stays hidden.
    ''' </summary>
    Private Sub PMBusConfigComparison_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Map and buffer size must match the family, because every later routine indexes the
        ' buffers with addresses taken from this map. Brother and Manhattan use 256 entries (upper
        ' bound 2 ^ 8 - 1 = 255); the other listed families use 3072.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor"
                regMap = EvsanorRegisterDesigner.EvsanorRegDesigner
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "EvsanorR1"
                regMap = EvsanorR1RegisterDesigner.EvsanorR1RegDesigner
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "Saddleback"
                regMap = SaddlebackRegisterDesigner.SaddlebackRegDesigner
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "SaddlebackR1"
                regMap = SaddlebackR1RegisterDesigner.SaddlebackR1RegDesigner
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "Brother"
                regMap = BrotherRegisterDesigner.BrotherRegDesigner
                ReDim config1Buffer(2 ^ 8 - 1)
                ReDim config2Buffer(2 ^ 8 - 1)
                btnOpenMapView.Visible = True
            Case "Manhattan"
                regMap = ManhattanRegisterDesignerForComparator.ManhattanPMBusRegForComparator
                ReDim config1Buffer(2 ^ 8 - 1)
                ReDim config2Buffer(2 ^ 8 - 1)
                btnOpenMapView.Visible = True
            Case "SugarloafR0"
                regMap = SugarloafR0RegisterForComparator.SugarloafR0RegistersForComparator
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "SugarloafR1"
                regMap = SugarloafR1RegisterForComparator.SugarloafR1RegistersForComparator
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
            Case "Rangeley"
                regMap = RangeleyRegisterForComparator.RangeleyRegistersForComparator
                ReDim config1Buffer(3 * 2 ^ 10 - 1)
                ReDim config2Buffer(3 * 2 ^ 10 - 1)
                btnOpenMapView.Visible = True
        End Select

        ' initialize Tab
        GenerateComparisonTab(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)

        lblDeviceInfo.Text = "Device: " & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).DeviceText

        ' Every view is created with the same column widths, so each pass over x rewrites the same
        ' six ratios. For example, a 1000-wide view with a 140-wide Address column stores 0.14.
        For x As Integer = 0 To compareSummary.Count - 1
            For y As Integer = 0 To compareSummary(x).Columns.Count - 1
                columnWidthCoefficient(y) = CSng(compareSummary(x).Columns(y).Width / compareSummary(x).Size.Width)
            Next
        Next

        ' From here on, size, tab and radio button events recompute the column widths or redraw
        ' the list.
        formLoaded = True

        ' Only LoadConfig and the read buttons write the path boxes. LoadConfig also puts the
        ' saved text back after a failed load.
        txtConfigPath1.ReadOnly = True
        txtConfigPath2.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Adds the tab control to the form and adds a Common page. For the multi-loop families it also
    ''' adds one page per device loop, then places one list view on each page and appends it to
    ''' compareSummary. Any other family gets a single page and a single view, so only group 0 of
    ''' deviceCompareSets is shown.
    ''' </summary>
    Private Sub GenerateComparisonTab(ByVal family As String)

        comparisonTab.Controls.Clear()

        ' Fixed origin and size with all four anchors make the tab stretch with the form, which
        ' raises the SizeChanged event that rescales the columns.
        comparisonTab.Location = New Point(14, 116)
        comparisonTab.Size = New Size(1008, 478)
        comparisonTab.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.Controls.Add(comparisonTab)

        ' Page 0 is always Common, matching group 0 in deviceCompareSets and view 0 in
        ' compareSummary.
        comparisonTab.TabPages.Add("Common")

        Select Case family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' One page per device loop, titled with that loop's text. A device with three
                ' loops ends with four pages: Common, then the three loop titles.
                For loop_ctr As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    comparisonTab.TabPages.Add(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(loop_ctr).LoopText)
                Next

                ' Runs NumberOfLoops + 1 times, one view per page including Common, so view
                ' loop_ctr lands on page loop_ctr; three loops give views 0 to 3.
                ' deviceCompareSets holds six groups and is walked up to compareSummary.Count, so
                ' the index scheme covers at most five loops.
                For loop_ctr As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops
                    Dim new_item As New FlickerFreeListView
                    new_item.Size = New Size(1000, 450)

                    ' Widths sum to 1000, the view's width. The ratio array and
                    ' loadConfigDisplayName (columns 2 to 5) both refer to these six columns by
                    ' position.
                    new_item.Columns.Add("Address", 140, HorizontalAlignment.Center)
                    new_item.Columns.Add("Register Name", 160, HorizontalAlignment.Center)
                    new_item.Columns.Add("Data (" & config1Name & ")", 150, HorizontalAlignment.Center)
                    new_item.Columns.Add("Meaning (" & config1Name & ")", 200, HorizontalAlignment.Center)
                    new_item.Columns.Add("Data (" & config2Name & ")", 150, HorizontalAlignment.Center)
                    new_item.Columns.Add("Meaning (" & config2Name & ")", 200, HorizontalAlignment.Center)

                    new_item.Location = New Point(0, 0)
                    ' The name carries the view's index: lvwSummary0 for Common, lvwSummary1 for
                    ' the first loop page, and so on.
                    new_item.Name = "lvwSummary" & loop_ctr
                    new_item.View = View.Details
                    new_item.FullRowSelect = True
                    new_item.GridLines = True
                    new_item.HeaderStyle = ColumnHeaderStyle.Nonclickable
                    new_item.BackColor = Color.AliceBlue
                    ' MultiSelect together with the cmsCopy menu lets several rows be copied at
                    ' once by CopyToolStripMenuItem_Click.
                    new_item.MultiSelect = True
                    new_item.ContextMenuStrip = cmsCopy

                    compareSummary.Add(new_item)
                    compareSummary(loop_ctr).Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                    comparisonTab.TabPages(loop_ctr).Controls.Add(compareSummary(loop_ctr))
                Next


            Case Else

                ' Single-view layout for families without per-loop tabs. Its columns and style
                ' match the multi-loop views, so the shared ratios and header relabeling still
                ' apply.
                Dim new_item As New FlickerFreeListView
                new_item.Size = New Size(1000, 450)

                new_item.Columns.Add("Address", 140, HorizontalAlignment.Center)
                new_item.Columns.Add("Register Name", 160, HorizontalAlignment.Center)
                new_item.Columns.Add("Data (" & config1Name & ")", 150, HorizontalAlignment.Center)
                new_item.Columns.Add("Meaning (" & config1Name & ")", 200, HorizontalAlignment.Center)
                new_item.Columns.Add("Data (" & config2Name & ")", 150, HorizontalAlignment.Center)
                new_item.Columns.Add("Meaning (" & config2Name & ")", 200, HorizontalAlignment.Center)

                new_item.Location = New Point(0, 0)
                new_item.Name = "lvwSummary"
                new_item.View = View.Details
                new_item.FullRowSelect = True
                new_item.GridLines = True
                new_item.HeaderStyle = ColumnHeaderStyle.Nonclickable
                new_item.BackColor = Color.AliceBlue
                new_item.MultiSelect = True
                new_item.ContextMenuStrip = cmsCopy

                compareSummary.Add(new_item)
                compareSummary(0).Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                comparisonTab.TabPages(0).Controls.Add(compareSummary(0))


        End Select

    End Sub

    ''' <summary>
    ''' Tab switches and tab resizes both reapply the load-time ratios to every view, not only the
    ''' visible one.
    ''' </summary>
    Private Sub comparisonTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comparisonTab.SelectedIndexChanged
        AdjustTabSize()
    End Sub

    Private Sub comparisonTab_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comparisonTab.SizeChanged
        AdjustTabSize()
    End Sub

    ''' <summary>
    ''' Sets each column to its ratio times the view's current width, rounded by CInt. At width 1200
    ''' the Address column becomes CInt(0.14 * 1200) = 168 and each Meaning column 240. Before
    ''' formLoaded it does nothing, because the ratios are not yet set.
    ''' </summary>
    Private Sub AdjustTabSize()

        If formLoaded Then
            For x As Integer = 0 To compareSummary.Count - 1
                For y As Integer = 0 To compareSummary(x).Columns.Count - 1
                    compareSummary(x).Columns(y).Width = CInt(columnWidthCoefficient(y) * CSng(compareSummary(x).Size.Width))
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Order matters. LoadConfig fills the buffer and the flag, the sets are built from the buffer,
    ''' PerformComparison flags differing rows, and GenerateCompareListView draws using those flags.
    ''' A failed load clears the flag, so building, comparing and redrawing are all skipped. A
    ''' cancelled dialog leaves the flag as it was, so a config already loaded is rebuilt from its
    ''' unchanged buffer.
    ''' </summary>
    Private Sub btnLoadConfig1_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadConfig1.Click
        LoadConfig(CONFIG_1_INDEX, GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        If configLoaded(CONFIG_1_INDEX) Then AddCompareSetsConfig1(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        If configLoaded(CONFIG_1_INDEX) Then PerformComparison()
        GenerateCompareListView()

        ' Keeps the separate map view window showing the same two buffers as the grid.
        If mapViewOpened Then
            UpdateMapViewConfigs(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        End If
    End Sub

    ''' <summary>
    ''' Passes both buffer references to the map view for the listed families; for any other family
    ''' the window is left as it is.
    ''' </summary>
    Private Sub UpdateMapViewConfigs(ByVal family As String)
        Select Case family
            Case "SugarloafR0", "SugarloafR1", _
                 "Evsanor", "EvsanorR1", _
                 "Saddleback", "Rangeley", _
                 "Brother", "Manhattan", _
                 "SaddlebackR1"
                MapViewComparator.UpdateConfig(config1Buffer, config2Buffer)
        End Select

    End Sub

    ''' <summary>
    ''' These steps run even after a failed or cancelled load. AddCompareSetsConfig2 leaves the sets
    ''' alone when configLoaded(1) is False, and PerformComparison needs both columns in the sets,
    ''' so the redraw then shows whatever rows already exist.
    ''' </summary>
    Private Sub btnLoadConfig2_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadConfig2.Click
        LoadConfig(CONFIG_2_INDEX, GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        AddCompareSetsConfig2(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()

        If mapViewOpened Then
            UpdateMapViewConfigs(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        End If
    End Sub

    ''' <summary>
    ''' Shows a file dialog and reads the chosen file into the configIndex buffer through the
    ''' family's loader. A loader result of Nothing counts as failure: the buffer reference, path
    ''' text and display name saved before the dialog opened are restored. Cancelling the dialog
    ''' changes nothing.
    ''' </summary>
    Private Sub LoadConfig(ByVal configIndex As Integer, ByVal family As String)

        Dim openDialog = New OpenFileDialog()

        Dim failedConfigPath As String = ""
        Dim failedConfigName As String = ""
        ' These are references to the current arrays, not copies. The loaders' results are
        ' assigned to the fields rather than written into them, so putting these references back
        ' restores the previous buffer.
        Dim failedConfigBuffer1() As String = config1Buffer
        Dim failedConfigBuffer2() As String = config2Buffer

        Dim filter As String = ""

        ' File filter per family. The multi-loop families and Brother offer .txt and .mic files;
        ' Manhattan offers text files.
        Select Case family
            Case "Evsanor", "EvsanorR1", _
                 "Saddleback", "SaddlebackR1", _
                 "SugarloafR0", "SugarloafR1", _
                 "Brother", "Rangeley"
                filter = "3-Column Config File (*.txt)|*.txt|Multi-Image Config File(*.mic)|*.mic|All Supported Files (*.txt; *.mic)|*.txt;*.mic"
            Case "Manhattan", "ManhattanSVID"
                filter = "Text files (*.txt)|*.txt|ATE Config File (*.txt)|*.txt|All files (*.*)|*.*"

        End Select

        With openDialog
            .DefaultExt = "txt"
            .Filter = filter
            ' FilterIndex 1 preselects the first description and pattern pair. CheckFileExists
            ' False lets the dialog return a name that does not exist, and the loader receives
            ' that name unchanged.
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        ' Saved before the dialog opens so a failed load can restore these text boxes.
        Select Case configIndex
            Case CONFIG_1_INDEX
                failedConfigPath = txtConfigPath1.Text
                failedConfigName = txtDisplayName1.Text
            Case CONFIG_2_INDEX
                failedConfigPath = txtConfigPath2.Text
                failedConfigName = txtDisplayName2.Text
        End Select

        ' Only an OK result reaches the loaders. Each loader receives the dialog object itself,
        ' not just the chosen file name.
        If openDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Each loader returns a buffer array or Nothing, and the result replaces the field
            ' directly. The later decoding and UpdateMapViewConfigs therefore work on the returned
            ' array.
            Select Case family
                Case "Evsanor"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = EvsanorRegisterMapUC.LoadEvsanorRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = EvsanorRegisterMapUC.LoadEvsanorRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "EvsanorR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = EvsanorR1RegisterMapUC.LoadEvsanorR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "Saddleback"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = LoadSaddlebackRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = LoadSaddlebackRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "SaddlebackR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = LoadSaddlebackR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = LoadSaddlebackR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "Brother"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = BrotherRegisterMapUC.LoadBrotherRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = BrotherRegisterMapUC.LoadBrotherRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "Manhattan"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = ManhattanRegisterMapUC.LoadManhattanRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = ManhattanRegisterMapUC.LoadManhattanRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "SugarloafR0"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = LoadSugarloafR0RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = LoadSugarloafR0RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "SugarloafR1"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = LoadSugarloafR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = LoadSugarloafR1RegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
                Case "Rangeley"
                    Select Case configIndex
                        Case CONFIG_1_INDEX
                            config1Buffer = LoadRangeleyRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                        Case CONFIG_2_INDEX
                            config2Buffer = LoadRangeleyRegisterMap(GlobalVariables.SelectedDeviceIndex, openDialog)
                    End Select
            End Select

            ' On success the path box and display name are updated. Setting the display name also
            ' fires its TextChanged handler, which relabels that config's column headers.
            Select Case configIndex
                Case CONFIG_1_INDEX
                    If config1Buffer IsNot Nothing Then
                        txtConfigPath1.Text = openDialog.FileName
                        ' The display name is the file name without folder or extension. For
                        ' C:\cfg\boardA.txt the last backslash is at 6 and the last dot at 13, so
                        ' Substring(7, 6) gives boardA. A name whose last dot comes before the
                        ' last backslash, or that has no dot, gives a negative length, and
                        ' Substring throws.
                        txtDisplayName1.Text = openDialog.FileName.Substring(openDialog.FileName.LastIndexOf("\") + 1, openDialog.FileName.LastIndexOf(".") - (openDialog.FileName.LastIndexOf("\") + 1))
                        configLoaded(configIndex) = True
                    Else
                        ' Failure restores the previous array and text and marks this slot not
                        ' loaded, even if an earlier file for this slot had loaded successfully.
                        config1Buffer = failedConfigBuffer1
                        txtConfigPath1.Text = failedConfigPath
                        txtDisplayName1.Text = failedConfigName
                        configLoaded(configIndex) = False
                    End If

                Case CONFIG_2_INDEX
                    If config2Buffer IsNot Nothing Then
                        txtConfigPath2.Text = openDialog.FileName
                        txtDisplayName2.Text = openDialog.FileName.Substring(openDialog.FileName.LastIndexOf("\") + 1, openDialog.FileName.LastIndexOf(".") - (openDialog.FileName.LastIndexOf("\") + 1))
                        configLoaded(configIndex) = True
                    Else
                        config2Buffer = failedConfigBuffer2
                        txtConfigPath2.Text = failedConfigPath
                        txtDisplayName2.Text = failedConfigName
                        configLoaded(configIndex) = False
                    End If
            End Select


        End If
        ' The dialog is disposed on both the OK path and the cancel path.
        openDialog.Dispose()
        openDialog = Nothing
    End Sub

    ''' <summary>
    ''' Copies the device's current buffer entry by entry into config 1's existing array. The device
    ''' buffer must therefore hold at least as many entries as the array (3072 or 256 by family).
    ''' This path has no failure case, so the flag is set before the same build, compare and draw
    ''' sequence that follows a file load.
    ''' </summary>
    Private Sub btnReadDevice1_Click(sender As System.Object, e As System.EventArgs) Handles btnReadRegisters1.Click
        Dim buffer_length As Integer = config1Buffer.Length - 1
        For i As Integer = 0 To buffer_length
            config1Buffer(i) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i)
        Next
        configLoaded(CONFIG_1_INDEX) = True
        AddCompareSetsConfig1(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()

        ' A marker stands in the path box instead of a file path. The device text becomes the
        ' display name and, through TextChanged, the header label.
        txtConfigPath1.Text = "Read From Device"
        txtDisplayName1.Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).DeviceText

        If mapViewOpened Then
            UpdateMapViewConfigs(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        End If
    End Sub

    ''' <summary>
    ''' Same as the config 1 read, but for config 2. AddCompareSetsConfig2 needs config 1's rows to
    ''' already exist in deviceCompareSets.
    ''' </summary>
    Private Sub btnReadDevice2_Click(sender As System.Object, e As System.EventArgs) Handles btnReadRegisters2.Click
        Dim buffer_length As Integer = config2Buffer.Length - 1
        For i As Integer = 0 To buffer_length
            config2Buffer(i) = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(i)
        Next
        configLoaded(CONFIG_2_INDEX) = True
        AddCompareSetsConfig2(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        PerformComparison()
        GenerateCompareListView()

        txtConfigPath2.Text = "Read From Device"
        txtDisplayName2.Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).DeviceText

        If mapViewOpened Then
            UpdateMapViewConfigs(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        End If
    End Sub

    ''' <summary>
    ''' Builds or refreshes config 1's column in deviceCompareSets. The first call creates one row
    ''' per matching map row with config 1's data and meaning, enables the config 2 controls and
    ''' sets configAddedtoSets(0). Later calls walk the map again and overwrite index 0 of the
    ''' existing rows. Rows are found by a running counter per group, so the map must list the same
    ''' rows in the same order every time.
    ''' </summary>
    Private Sub AddCompareSetsConfig1(ByVal family As String)
        Dim registerInfo As stRegisterList
        Dim registerPMBDecode As stRegisterList

        If configLoaded(CONFIG_1_INDEX) Then
            If Not configAddedtoSets(CONFIG_1_INDEX) Then
                ' Clear list
                For i As Integer = 0 To deviceCompareSets.Count - 1
                    deviceCompareSets(i).Clear()
                Next

                ' Builds Register Maps
                Dim commonCompareSet As New List(Of I2CConfigComapreSet)
                Dim loop0CompareSet As New List(Of I2CConfigComapreSet)
                Dim loop1CompareSet As New List(Of I2CConfigComapreSet)
                Dim loop2CompareSet As New List(Of I2CConfigComapreSet)
                Dim loop3CompareSet As New List(Of I2CConfigComapreSet)
                Dim LDOCompareSet As New List(Of I2CConfigComapreSet)

                ' Length counts every cell, so dividing by 8 gives the row count when each map row
                ' has 8 columns. A 100-row map has 800 cells, so ctr runs 0 to 99.
                For ctr As Integer = 0 To regMap.Length / 8 - 1
                    ' For each loop set up a new set
                    Dim addLine As New I2CConfigComapreSet

                    ' Needs to be tailored for every single one.
                    Select Case family

                        ' Map text converts to the numeric address on assignment. For these
                        ' families the text converts as it stands. Manhattan maps hold bare hex
                        ' digits, so "&H" is prefixed first: "1A" becomes &H1A, which is 26.
                        Case "Evsanor", _
                             "EvsanorR1", _
                             "Saddleback", _
                             "SaddlebackR1", _
                             "SugarloafR0", _
                             "SugarloafR1", _
                             "Brother", _
                             "Rangeley"
                            registerInfo.Address = regMap(ctr, Me.ADDRESS_INDEX)

                        Case "Manhattan"

                            registerInfo.Address = "&H" & regMap(ctr, Me.ADDRESS_INDEX)

                    End Select


                    registerInfo.Name = regMap(ctr, Me.REGISTER_NAME_INDEX)
                    registerInfo.Offset = regMap(ctr, Me.OFFSET_INDEX)
                    registerInfo.Length = regMap(ctr, Me.LENGTH_INDEX)

                    ' Adding register addr
                    ' Needs to be tailored for every single one.
                    Select Case family
                        ' The address label is the four-digit hex address plus a bit range taken
                        ' from the offset and length. In the 16-bit families, offset 4 and length
                        ' 4 give [11:8] (15 - 4 and 16 - 4 - 4). Manhattan fields sit in single
                        ' bytes, so offset 2 and length 3 give [5:3]. Address 517 prints as
                        ' 0x0205.
                        Case "Manhattan"
                            addLine.RegisterAddress = "0x" & Hex(registerInfo.Address).PadLeft(4, "0") & " [" & (7 - registerInfo.Offset).ToString & ":" & (8 - registerInfo.Offset - registerInfo.Length).ToString & "]"
                        Case Else
                            addLine.RegisterAddress = "0x" & Hex(registerInfo.Address).PadLeft(4, "0") & " [" & (15 - registerInfo.Offset).ToString & ":" & (16 - registerInfo.Offset - registerInfo.Length).ToString & "]"
                    End Select


                    ' Adding register data
                    addLine.DataList.Add("0x" & Hex(Getbuffervalue(family, config1Buffer, registerInfo)).PadLeft(2, "0"))

                    ' Adding register meaning
                    Dim registerMeaning As String = ""
                    ' Rows tagged PMBus are decoded by PMBusDecode from a command code and
                    ' parameter bytes. Every other row goes through DecodeRegisterValue with the
                    ' field value and the whole buffer.
                    If regMap(ctr, Me.FEATURE_INDEX) = "PMBus" Then
                        Dim parameter(2) As Byte
                        Dim commandCode As Byte
                        Dim loopIndex As Integer = 0

                        ' Maps the row's group text to 0 to 4; a Common row keeps 0. The number
                        ' feeds the command code arithmetic below.
                        Select Case regMap(ctr, Me.LOOPS_INDEX)
                            Case "Loop0"
                                loopIndex = 0
                            Case "Loop1"
                                loopIndex = 1
                            Case "Loop2"
                                loopIndex = 2
                            Case "Loop3"
                                loopIndex = 3
                            Case "LDO"
                                loopIndex = 4
                        End Select

                        Select Case family
                            Case "SugarloafR0"
                                Select Case registerInfo.Name
                                    ' For the manufacturer and user data entries, a fixed command
                                    ' code is used and the bytes come from the matching PMB_
                                    ' entry's address. The next address goes to parameter(2) and
                                    ' the entry's own address to parameter(1). Prefixing "&H"
                                    ' turns the buffer's hex text into the Byte, so "3F" becomes
                                    ' 63.
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_ID.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_ID
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address)
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_MODEL.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_MODEL
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address)
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_REVISION.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_REV
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address)
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_DATE.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_DATE
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address)
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_00.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_00
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address)
                                    Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_01.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_01
                                        parameter(2) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address)
                                    Case Else
                                        ' Other PMBus rows derive the command code from the
                                        ' address. For Loop0 (loopIndex 0), address 1560 gives
                                        ' (1560 - 512 - 1024) / 2 = 12. The division yields a
                                        ' Double that is rounded when stored as a Byte, so 12.5
                                        ' becomes 12. A result outside 0 to 255 throws an
                                        ' overflow. The bytes go to parameter(1) (next address)
                                        ' and parameter(0) (this address).
                                        commandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                        parameter(1) = "&H" & config1Buffer(registerInfo.Address + 1)
                                        parameter(0) = "&H" & config1Buffer(registerInfo.Address)
                                End Select
                            ' Same selection as above, but the names and addresses come from the
                            ' SugarloafR1 register list.
                            Case "SugarloafR1"
                                Select Case registerInfo.Name
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_ID.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_ID
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address)
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_MODEL.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_MODEL
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address)
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_REVISION.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_REV
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address)
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_DATE.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_DATE
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address)
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_00.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_00
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address)
                                    Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_01.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_01
                                        parameter(2) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address)
                                    Case Else
                                        commandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                        parameter(1) = "&H" & config1Buffer(registerInfo.Address + 1)
                                        parameter(0) = "&H" & config1Buffer(registerInfo.Address)
                                End Select
                            ' Same selection again, using the Rangeley register list.
                            Case "Rangeley"
                                Select Case registerInfo.Name
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_ID.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_ID
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address)
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_MODEL.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_MODEL
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address)
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_REVISION.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_REV
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address)
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_DATE.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_DATE
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address)
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_00.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_00
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address)
                                    Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_01.Name
                                        commandCode = PMBusCommandCode.DEV_MFR_USER_01
                                        parameter(2) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address + 1)
                                        parameter(1) = "&H" & config1Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address)
                                    Case Else
                                        commandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                        parameter(1) = "&H" & config1Buffer(registerInfo.Address + 1)
                                        parameter(0) = "&H" & config1Buffer(registerInfo.Address)
                                End Select
                            ' Families without these named entries use only the address-derived
                            ' command code and the two bytes at and after the row's address.
                            Case Else
                                commandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                parameter(1) = "&H" & config1Buffer(registerInfo.Address + 1)
                                parameter(0) = "&H" & config1Buffer(registerInfo.Address)
                        End Select
                        ' PMBusDecode returns the meaning text shown in config 1's Meaning column.
                        registerMeaning = PMBusDecode(commandCode, parameter)
                    Else
                        Dim loopIndex As Integer = 0

                        ' Same group mapping as in the PMBus branch; here its only use is the
                        ' global loop index read by DecodeRegisterValue.
                        Select Case regMap(ctr, Me.LOOPS_INDEX)
                            Case "Loop0"
                                loopIndex = 0
                            Case "Loop1"
                                loopIndex = 1
                            Case "Loop2"
                                loopIndex = 2
                            Case "Loop3"
                                loopIndex = 3
                            Case "LDO"
                                loopIndex = 4
                        End Select

                        ' DecodeRegisterValue takes the loop from this shared global rather than
                        ' from a parameter, so the global is set before each call. It keeps the
                        ' last value after this routine returns.
                        GlobalVariables.SelectedLoopIndex = loopIndex
                        registerMeaning = DecodeRegisterValue(family, registerInfo.Name, Getbuffervalue(family, config1Buffer, registerInfo), config1Buffer)
                    End If

                    ' This is MeaningList's first entry, config 1's slot at index 0; DataList
                    ' received its first entry above.
                    addLine.MeaningList.Add(registerMeaning)

                    'Place Data into Columns
                    addLine.RegisterName = regMap(ctr, Me.CUSTOMER_NAME_INDEX)

                    ' Routes the row to its tab group by the map's group text.
                    If regMap(ctr, Me.LOOPS_INDEX) = "Common" Then
                        commonCompareSet.Add(addLine)
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop0" Then
                        loop0CompareSet.Add(addLine)
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop1" Then
                        loop1CompareSet.Add(addLine)
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop2" Then
                        loop2CompareSet.Add(addLine)
                    End If
                Next

                ' Appended in tab order, so deviceCompareSets(i) pairs with compareSummary(i) and
                ' tab page i.
                deviceCompareSets.Add(commonCompareSet)
                deviceCompareSets.Add(loop0CompareSet)
                deviceCompareSets.Add(loop1CompareSet)
                deviceCompareSets.Add(loop2CompareSet)
                deviceCompareSets.Add(loop3CompareSet)
                deviceCompareSets.Add(LDOCompareSet)

                ' The config 2 controls become usable only now, because AddCompareSetsConfig2
                ' writes into the rows just created.
                btnLoadConfig2.Enabled = True
                btnReadRegisters2.Enabled = True

                txtConfigPath2.Enabled = True
                txtDisplayName2.Enabled = True

                ' Later calls take the refresh branch below instead of creating rows again.
                configAddedtoSets(CONFIG_1_INDEX) = True
            Else

                ' Running counters give each row's position within its group. They advance in the
                ' same map order as the first build, so every write lands on the row that map
                ' entry created.
                Dim commonCtr As Integer = 0
                Dim loop0Ctr As Integer = 0
                Dim loop1Ctr As Integer = 0
                Dim loop2Ctr As Integer = 0
                Dim loop3Ctr As Integer = 0
                Dim ldoCtr As Integer = 0

                For ctr As Integer = 0 To regMap.Length / 8 - 1
                    ' Needs to be tailored for every single one.
                    Select Case family

                        Case "Evsanor", _
                             "EvsanorR1", _
                             "Saddleback", _
                             "SaddlebackR1", _
                             "SugarloafR0", _
                             "SugarloafR1", _
                             "Brother", _
                             "Rangeley"
                            registerPMBDecode.Address = regMap(ctr, Me.ADDRESS_INDEX)

                        Case "Manhattan"

                            registerPMBDecode.Address = "&H" & regMap(ctr, Me.ADDRESS_INDEX)

                    End Select

                    registerPMBDecode.Name = regMap(ctr, Me.REGISTER_NAME_INDEX)
                    registerPMBDecode.Offset = regMap(ctr, Me.OFFSET_INDEX)
                    registerPMBDecode.Length = regMap(ctr, Me.LENGTH_INDEX)

                    ' Decode Registers
                    If regMap(ctr, Me.LOOPS_INDEX) = "Common" Then
                        ' Overwrites data index 0 through the row's default indexed property, the
                        ' same entry the listing reads as arrayLine(CONFIG_1_INDEX).
                        ' MeaningList(0) takes the new meaning.
                        deviceCompareSets(0)(commonCtr)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, registerPMBDecode)).PadLeft(2, "0")
                        deviceCompareSets(0)(commonCtr).MeaningList(0) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config1Buffer, registerPMBDecode), config1Buffer)
                        commonCtr += 1
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop0" Then
                        ' Set before decoding, as in the first build, so DecodeRegisterValue sees
                        ' this row's loop.
                        GlobalVariables.SelectedLoopIndex = 0
                        deviceCompareSets(1)(loop0Ctr)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, registerPMBDecode)).PadLeft(2, "0")
                        deviceCompareSets(1)(loop0Ctr).MeaningList(0) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config1Buffer, registerPMBDecode), config1Buffer)
                        loop0Ctr += 1
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop1" Then
                        GlobalVariables.SelectedLoopIndex = 1
                        deviceCompareSets(2)(loop1Ctr)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, registerPMBDecode)).PadLeft(2, "0")
                        deviceCompareSets(2)(loop1Ctr).MeaningList(0) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config1Buffer, registerPMBDecode), config1Buffer)
                        loop1Ctr += 1
                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop2" Then
                        GlobalVariables.SelectedLoopIndex = 2
                        deviceCompareSets(3)(loop2Ctr)(0) = "0x" & Hex(Getbuffervalue(family, config1Buffer, registerPMBDecode)).PadLeft(2, "0")
                        deviceCompareSets(3)(loop2Ctr).MeaningList(0) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config1Buffer, registerPMBDecode), config1Buffer)
                        loop2Ctr += 1
                    End If
                Next
            End If

            ' Relabels columns 2 and 3 on every view with the current display name after each
            ' build or refresh.
            loadConfigDisplayName(CONFIG_1_INDEX)
        End If
    End Sub

    ''' <summary>
    ''' Builds or refreshes config 2's column. The first call appends a second data and meaning
    ''' entry to each row config 1 created, so every row ends with config 1 at index 0 and config 2
    ''' at index 1. Later calls overwrite index 1 in place. It must run after AddCompareSetsConfig1
    ''' has created the rows, because it finds them by the same running counters.
    ''' </summary>
    Private Sub AddCompareSetsConfig2(ByVal family As String)
        Dim registerInfo As stRegisterList
        Dim registerPMBDecode As stRegisterList
        Dim registerCommandCode As Byte
        Dim registerParameters() As Byte

        If configLoaded(CONFIG_2_INDEX) Then
            If Not configAddedtoSets(CONFIG_2_INDEX) Then
                ' One three-byte parameter array is shared by every row of this pass. Between
                ' rows, only the entries a branch writes change.
                registerParameters = New Byte(2) {}
                Dim commonCtr As Integer = 0
                Dim loop0Ctr As Integer = 0
                Dim loop1Ctr As Integer = 0
                Dim loop2Ctr As Integer = 0
                Dim loop3Ctr As Integer = 0
                Dim ldoCtr As Integer = 0

                For ctr As Integer = 0 To regMap.Length / 8 - 1
                    registerInfo.Name = regMap(ctr, Me.REGISTER_NAME_INDEX)
                    registerInfo.Offset = regMap(ctr, Me.OFFSET_INDEX)
                    registerInfo.Length = regMap(ctr, Me.LENGTH_INDEX)

                    ' For SugarloafR0, SugarloafR1 and Rangeley, PMBus rows also compute the
                    ' command code and parameter bytes here, before the routing below uses them.
                    ' The inner switch reads the selected device's family rather than the family
                    ' argument; every caller passes that same value.
                    Select Case family

                        Case "Evsanor", _
                             "EvsanorR1", _
                             "Saddleback", _
                             "SaddlebackR1", _
                             "Brother"
                            registerInfo.Address = regMap(ctr, Me.ADDRESS_INDEX)

                            ' Needs to be tailored for every single one.
                        Case "Manhattan"
                            registerInfo.Address = "&H" & regMap(ctr, Me.ADDRESS_INDEX)

                        Case "SugarloafR0", _
                             "SugarloafR1", _
                             "Rangeley"

                            registerInfo.Address = regMap(ctr, Me.ADDRESS_INDEX)

                            ' For PMbus function decode
                            If regMap(ctr, Me.FEATURE_INDEX) = "PMBus" Then
                                Dim loopIndex As Integer = 0

                                Select Case regMap(ctr, Me.LOOPS_INDEX)
                                    Case "Loop0"
                                        loopIndex = 0
                                    Case "Loop1"
                                        loopIndex = 1
                                    Case "Loop2"
                                        loopIndex = 2
                                    Case "Loop3"
                                        loopIndex = 3
                                    Case "LDO"
                                        loopIndex = 4
                                End Select

                                Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                                    Case "SugarloafR0"
                                        Select Case registerInfo.Name
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_ID.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_ID
                                                ' As in the config 1 build, named manufacturer and
                                                ' user entries use a fixed command code. The PMB_
                                                ' entry's next address fills index 2 and its own
                                                ' address fills index 1, this time read from
                                                ' config2Buffer.
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_MODEL.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_MODEL
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_REVISION.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_REV
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_DATE.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_DATE
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_00.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_00
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_01.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_01
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address)
                                            Case Else
                                                ' Address-derived command code, as in
                                                ' AddCompareSetsConfig1. For Loop1 (loopIndex 1),
                                                ' address 2584 gives (2584 - 512 - 2048) / 2 = 12.
                                                registerCommandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                registerParameters(1) = "&H" & config2Buffer(registerInfo.Address + 1)
                                                registerParameters(0) = "&H" & config2Buffer(registerInfo.Address)
                                        End Select
                                    Case "SugarloafR1"
                                        Select Case registerInfo.Name
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_ID.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_ID
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_MODEL.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_MODEL
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_REVISION.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_REV
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_DATE.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_DATE
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_00.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_00
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_01.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_01
                                                registerParameters(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address)
                                            Case Else
                                                registerCommandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                registerParameters(1) = "&H" & config2Buffer(registerInfo.Address + 1)
                                                registerParameters(0) = "&H" & config2Buffer(registerInfo.Address)
                                        End Select
                                    Case "Rangeley"
                                        Select Case registerInfo.Name
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_ID.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_ID
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_MODEL.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_MODEL
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_REVISION.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_REV
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_DATE.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_DATE
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_00.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_00
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_01.Name
                                                registerCommandCode = PMBusCommandCode.DEV_MFR_USER_01
                                                registerParameters(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address + 1)
                                                registerParameters(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address)
                                            Case Else
                                                registerCommandCode = (registerInfo.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                registerParameters(1) = "&H" & config2Buffer(registerInfo.Address + 1)
                                                registerParameters(0) = "&H" & config2Buffer(registerInfo.Address)
                                        End Select
                                End Select
                            End If

                    End Select

                    ' Decode Registers
                    If regMap(ctr, Me.LOOPS_INDEX) = "Common" Then
                        deviceCompareSets(0)(commonCtr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                        deviceCompareSets(0)(commonCtr).MeaningList.Add(DecodeRegisterValue(family, registerInfo.Name, Getbuffervalue(family, config2Buffer, registerInfo), config2Buffer))
                        commonCtr += 1

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop0" Then
                        GlobalVariables.SelectedLoopIndex = 0
                        ' Loop rows choose the decoder by the PMBus tag. The data column is
                        ' extracted the same way in both branches.
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(1)(loop0Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            deviceCompareSets(1)(loop0Ctr).MeaningList.Add(DecodeRegisterValue(family, registerInfo.Name, Getbuffervalue(family, config2Buffer, registerInfo), config2Buffer))
                            loop0Ctr += 1
                        Else
                            deviceCompareSets(1)(loop0Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            ' Uses the command code and parameters computed in the family switch
                            ' above for this row.
                            deviceCompareSets(1)(loop0Ctr).MeaningList.Add(PMBusDecode(registerCommandCode, registerParameters))
                            loop0Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop1" Then
                        GlobalVariables.SelectedLoopIndex = 1
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(2)(loop1Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            deviceCompareSets(2)(loop1Ctr).MeaningList.Add(DecodeRegisterValue(family, registerInfo.Name, Getbuffervalue(family, config2Buffer, registerInfo), config2Buffer))
                            loop1Ctr += 1
                        Else
                            deviceCompareSets(2)(loop1Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            deviceCompareSets(2)(loop1Ctr).MeaningList.Add(PMBusDecode(registerCommandCode, registerParameters))
                            loop1Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop2" Then
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(3)(loop2Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            deviceCompareSets(3)(loop2Ctr).MeaningList.Add(DecodeRegisterValue(family, registerInfo.Name, Getbuffervalue(family, config2Buffer, registerInfo), config2Buffer))
                            loop2Ctr += 1
                        Else
                            deviceCompareSets(3)(loop2Ctr).DataList.Add("0x" & Hex(Getbuffervalue(family, config2Buffer, registerInfo)).PadLeft(2, "0"))
                            deviceCompareSets(3)(loop2Ctr).MeaningList.Add(PMBusDecode(registerCommandCode, registerParameters))
                            loop2Ctr += 1
                        End If
                    End If
                Next

                ' From now on, config 2 loads take the overwrite branch below, and
                ' PerformComparison can run.
                configAddedtoSets(CONFIG_2_INDEX) = True
            Else

                ' Refresh pass: recomputes each row and overwrites index 1 of its data and
                ' meaning. Groups 4 and 5 receive the Loop3 and LDO rows.
                Dim paraByte(2) As Byte
                Dim cmdcode As Byte
                Dim commonCtr As Integer = 0
                Dim loop0Ctr As Integer = 0
                Dim loop1Ctr As Integer = 0
                Dim loop2Ctr As Integer = 0
                Dim loop3Ctr As Integer = 0
                Dim ldoCtr As Integer = 0

                For ctr As Integer = 0 To regMap.Length / 8 - 1

                    registerPMBDecode.Name = regMap(ctr, Me.REGISTER_NAME_INDEX)

                    Select Case family
                        Case "Evsanor", _
                             "EvsanorR1", _
                             "Saddleback", _
                             "SaddlebackR1", _
                             "Brother"
                            registerPMBDecode.Address = regMap(ctr, Me.ADDRESS_INDEX)

                        Case "Manhattan"
                            registerPMBDecode.Address = "&H" & regMap(ctr, Me.ADDRESS_INDEX)

                        Case "SugarloafR0", _
                             "SugarloafR1", _
                             "Rangeley"

                            registerPMBDecode.Address = regMap(ctr, Me.ADDRESS_INDEX)

                            ' For PMbus function decode
                            If regMap(ctr, Me.FEATURE_INDEX) = "PMBus" Then
                                Dim loopIndex As Integer = 0

                                Select Case regMap(ctr, Me.LOOPS_INDEX)
                                    Case "Loop0"
                                        loopIndex = 0
                                    Case "Loop1"
                                        loopIndex = 1
                                    Case "Loop2"
                                        loopIndex = 2
                                    Case "Loop3"
                                        loopIndex = 3
                                    Case "LDO"
                                        loopIndex = 4
                                End Select

                                Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                                    Case "SugarloafR0"
                                        Select Case registerPMBDecode.Name
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_ID.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_ID
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_ID.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_MODEL.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_MODEL
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_MODEL.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_REVISION.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_REV
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_MFR_DATE.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_DATE
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_DATE.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_00.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_00
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.Address)
                                            Case SugarloafR0RegisterList.SugarloafR0.L0_CMD_USER_DATA_01.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_01
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_01.Address)
                                            Case Else
                                                cmdcode = (registerPMBDecode.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                paraByte(1) = "&H" & config2Buffer(registerPMBDecode.Address + 1)
                                                paraByte(0) = "&H" & config2Buffer(registerPMBDecode.Address)
                                        End Select
                                    Case "SugarloafR1"
                                        Select Case registerPMBDecode.Name
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_ID.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_ID
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_ID.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_MODEL.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_MODEL
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_MODEL.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_REVISION.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_REV
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_MFR_DATE.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_DATE
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_MFR_DATE.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_00.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_00
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.Address)
                                            Case SugarloafR1RegisterList.SugarloafR1.L0_CMD_USER_DATA_01.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_01
                                                paraByte(2) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_01.Address)
                                            Case Else
                                                cmdcode = (registerPMBDecode.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                paraByte(1) = "&H" & config2Buffer(registerPMBDecode.Address + 1)
                                                paraByte(0) = "&H" & config2Buffer(registerPMBDecode.Address)
                                        End Select
                                    Case "Rangeley"
                                        Select Case registerPMBDecode.Name
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_ID.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_ID
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_ID.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_MODEL.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_MODEL
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_MODEL.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_REVISION.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_REV
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_MFR_DATE.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_DATE
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_DATE.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_00.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_00
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.Address)
                                            Case RangeleyRegisterList.Rangeley.L0_CMD_USER_DATA_01.Name
                                                cmdcode = PMBusCommandCode.DEV_MFR_USER_01
                                                paraByte(2) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address + 1)
                                                paraByte(1) = "&H" & config2Buffer(RangeleyRegisterList.Rangeley.PMB_USER_DATA_01.Address)
                                            Case Else
                                                cmdcode = (registerPMBDecode.Address - 512 - (loopIndex + 1) * 1024) / 2
                                                paraByte(1) = "&H" & config2Buffer(registerPMBDecode.Address + 1)
                                                paraByte(0) = "&H" & config2Buffer(registerPMBDecode.Address)
                                        End Select
                                End Select
                            End If

                    End Select

                    ' Offset and length are needed only by Getbuffervalue below. The PMBus block
                    ' above uses just the name and address.
                    registerPMBDecode.Offset = regMap(ctr, Me.OFFSET_INDEX)
                    registerPMBDecode.Length = regMap(ctr, Me.LENGTH_INDEX)

                    ' Decode Registers
                    If regMap(ctr, Me.LOOPS_INDEX) = "Common" Then
                        deviceCompareSets(0)(commonCtr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                        deviceCompareSets(0)(commonCtr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                        commonCtr += 1

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop0" Then
                        GlobalVariables.SelectedLoopIndex = 0
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(1)(loop0Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            deviceCompareSets(1)(loop0Ctr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                            loop0Ctr += 1
                        Else
                            ' Writes MeaningList(1) and data index 1; both entries must already
                            ' exist from the first pass.
                            deviceCompareSets(1)(loop0Ctr).MeaningList(1) = (PMBusDecode(cmdcode, paraByte))
                            deviceCompareSets(1)(loop0Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            loop0Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop1" Then
                        GlobalVariables.SelectedLoopIndex = 1
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(2)(loop1Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            deviceCompareSets(2)(loop1Ctr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                            loop1Ctr += 1
                        Else
                            deviceCompareSets(2)(loop1Ctr).MeaningList(1) = PMBusDecode(cmdcode, paraByte)
                            deviceCompareSets(2)(loop1Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            loop1Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop2" Then
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(3)(loop2Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            deviceCompareSets(3)(loop2Ctr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                            loop2Ctr += 1
                        Else
                            deviceCompareSets(3)(loop2Ctr).MeaningList(1) = PMBusDecode(cmdcode, paraByte)
                            deviceCompareSets(3)(loop2Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            loop2Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "Loop3" Then
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(4)(loop3Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            deviceCompareSets(4)(loop3Ctr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                            loop3Ctr += 1
                        Else
                            deviceCompareSets(4)(loop3Ctr).MeaningList(1) = PMBusDecode(cmdcode, paraByte)
                            deviceCompareSets(4)(loop3Ctr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            loop3Ctr += 1
                        End If

                    ElseIf regMap(ctr, Me.LOOPS_INDEX) = "LDO" Then
                        If regMap(ctr, Me.FEATURE_INDEX) <> "PMBus" Then
                            deviceCompareSets(5)(ldoCtr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            deviceCompareSets(5)(ldoCtr).MeaningList(1) = DecodeRegisterValue(family, registerPMBDecode.Name, Getbuffervalue(family, config2Buffer, registerPMBDecode), config2Buffer)
                            ldoCtr += 1
                        Else
                            deviceCompareSets(5)(ldoCtr).MeaningList(1) = PMBusDecode(cmdcode, paraByte)
                            deviceCompareSets(5)(ldoCtr)(1) = "0x" & Hex(Getbuffervalue(family, config2Buffer, registerPMBDecode)).PadLeft(2, "0")
                            ldoCtr += 1
                        End If
                    End If
                Next


            End If

            loadConfigDisplayName(CONFIG_2_INDEX)
        End If

        ' Shows the differences-only option once config 2 has been attempted, because that view
        ' reads index 1 of every listed row.
        Me.radShowDiff.Visible = True


    End Sub


    ''' <summary>
    ''' Returns a register field as an integer cut from the buffer's bit string. The 16-bit families
    ''' build a word from an even-aligned pair of entries. Manhattan, in the Case Else branch, reads
    ''' the single byte at Address. Offset + Length must fit inside the string, or Substring throws.
    ''' </summary>
    Private Function Getbuffervalue(ByVal family As String, ByVal configBuffer() As String, ByVal register As stRegisterList) As Integer

        Select Case family
            Case "Evsanor", _
                 "EvsanorR1", _
                 "Saddleback", _
                 "SaddlebackR1", _
                 "SugarloafR0", _
                 "SugarloafR1", _
                 "Brother", _
                 "Rangeley"
                Dim startAddress As Integer
                ' Clears the lowest address bit so both addresses of a pair read the same word:
                ' 517 - 1 = 516, and 516 - 0 = 516.
                startAddress = register.Address - register.Address Mod 2

                ' The string holds the higher entry's bits followed by the lower entry's. Offset
                ' therefore counts from the start of entry 517's bits when reading the pair 516
                ' and 517.
                Getbuffervalue = Bin2Int((Hex2Bin(configBuffer(startAddress + 1), -1) & Hex2Bin(configBuffer(startAddress), -1)).Substring(register.Offset, register.Length), False)
            Case Else
                Getbuffervalue = Bin2Int(Hex2Bin(configBuffer(register.Address), -1).Substring(register.Offset, register.Length), False)
        End Select

        Return Getbuffervalue

    End Function

    ''' <summary>
    ''' Refills every list view from deviceCompareSets, view i from group i, and does nothing until
    ''' config 1 is loaded. "Show all" lists every row; once config 2 is in the sets it adds config
    ''' 2's columns and colours differing rows. The other mode lists only rows flagged by
    ''' PerformComparison, always with config 2's columns.
    ''' </summary>
    Private Sub GenerateCompareListView()

        If configLoaded(CONFIG_1_INDEX) Then
            If radShowAll.Checked Then
                'Show all information from both config, listed by loop
                For i As Integer = 0 To compareSummary.Count - 1
                    'Clear previous Entities
                    compareSummary(i).Items.Clear()

                    ' Items are cleared first, so repeated calls rebuild the list rather than
                    ' append to it.
                    For Each arrayLine In deviceCompareSets(i)
                        Dim newItems As ListViewItem

                        'Place Address
                        newItems = compareSummary(i).Items.Add(arrayLine.RegisterAddress)

                        'Place Data into Columns
                        newItems.SubItems.Add(arrayLine.RegisterName)
                        ' Reads config 1's data through the row's default indexed property, then
                        ' its meaning.
                        newItems.SubItems.Add(arrayLine(Me.CONFIG_1_INDEX))
                        newItems.SubItems.Add(arrayLine.MeaningList(Me.CONFIG_1_INDEX))

                        ' Without config 2 in the sets, each item has four cells and the last two
                        ' columns stay empty.
                        If configAddedtoSets(CONFIG_2_INDEX) Then
                            newItems.SubItems.Add(arrayLine(Me.CONFIG_2_INDEX))
                            newItems.SubItems.Add(arrayLine.MeaningList(Me.CONFIG_2_INDEX))
                            ' If register was different, color it differently
                            If arrayLine.IsDifferent Then
                                ' SubItems includes the item's own text as cell 0, so this loop
                                ' covers all six cells.
                                For jj As Integer = 0 To newItems.SubItems.Count - 1
                                    newItems.SubItems(jj).BackColor = Color.LightCoral
                                Next
                            Else
                                For jj As Integer = 0 To newItems.SubItems.Count - 1
                                    newItems.SubItems(jj).BackColor = Color.AliceBlue
                                Next
                            End If
                        End If
                    Next
                Next

            Else
                'Show all differences
                'Show all information from both config, listed by loop
                For i As Integer = 0 To compareSummary.Count - 1
                    'Clear previous Entities
                    compareSummary(i).Items.Clear()

                    For Each arrayLine In deviceCompareSets(i)
                        ' IsDifferent comes from the last PerformComparison, which compares data
                        ' text only. Rows with equal data are hidden even if their meanings
                        ' differ.
                        If arrayLine.IsDifferent Then
                            Dim newItems As ListViewItem

                            'Place Address
                            newItems = compareSummary(i).Items.Add(arrayLine.RegisterAddress)

                            'Place Data into Columns
                            newItems.SubItems.Add(arrayLine.RegisterName)
                            newItems.SubItems.Add(arrayLine(Me.CONFIG_1_INDEX))
                            newItems.SubItems.Add(arrayLine.MeaningList(Me.CONFIG_1_INDEX))
                            newItems.SubItems.Add(arrayLine(Me.CONFIG_2_INDEX))
                            newItems.SubItems.Add(arrayLine.MeaningList(Me.CONFIG_2_INDEX))

                            For jj As Integer = 0 To newItems.SubItems.Count - 1
                                newItems.SubItems(jj).BackColor = Color.AliceBlue
                            Next

                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flags each row whose config 1 and config 2 data text differ, for example 0x05 against 0x07.
    ''' It runs only when both configurations are in the sets. It walks groups up to
    ''' compareSummary.Count, so deviceCompareSets must hold at least that many groups.
    ''' </summary>
    Private Sub PerformComparison()

        If configAddedtoSets(CONFIG_1_INDEX) And configAddedtoSets(CONFIG_2_INDEX) Then
            For loopIndex As Integer = 0 To compareSummary.Count - 1
                For commandIndex As Integer = 0 To deviceCompareSets(loopIndex).Count - 1
                    ' This is a string comparison of the formatted hex. Equal values format
                    ' identically, so they always compare equal.
                    If deviceCompareSets(loopIndex)(commandIndex)(0) <> deviceCompareSets(loopIndex)(commandIndex)(1) Then
                        deviceCompareSets(loopIndex)(commandIndex).IsDifferent = True
                    Else
                        deviceCompareSets(loopIndex)(commandIndex).IsDifferent = False
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the display name into the two header texts for that config on every view: columns 2
    ''' and 3 for config 1, columns 4 and 5 for config 2. Any index other than CONFIG_1_INDEX is
    ''' treated as config 2.
    ''' </summary>
    Private Sub loadConfigDisplayName(ByVal configIndex As Integer)
        If configIndex = CONFIG_1_INDEX Then
            For x As Integer = 0 To compareSummary.Count - 1
                compareSummary(x).Columns(2).Text = "Data (" & txtDisplayName1.Text & ")"
                compareSummary(x).Columns(3).Text = "Meaning (" & txtDisplayName1.Text & ")"
            Next
        Else
            For x As Integer = 0 To compareSummary.Count - 1
                compareSummary(x).Columns(4).Text = "Data (" & txtDisplayName2.Text & ")"
                compareSummary(x).Columns(5).Text = "Meaning (" & txtDisplayName2.Text & ")"
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fires on user edits and on changes made by LoadConfig and the read handlers, so the headers
    ''' track the text box.
    ''' </summary>
    Private Sub txtDisplayName1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDisplayName1.TextChanged
        loadConfigDisplayName(CONFIG_1_INDEX)
    End Sub

    Private Sub txtDisplayName2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDisplayName2.TextChanged
        loadConfigDisplayName(CONFIG_2_INDEX)
    End Sub

    ''' <summary>
    ''' Fires when radShowAll becomes checked or unchecked, so switching either mode redraws. The
    ''' formLoaded check skips changes made before the form finishes loading.
    ''' </summary>
    Private Sub radShowAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radShowAll.CheckedChanged
        If formLoaded Then
            GenerateCompareListView()
        End If
    End Sub

    ''' <summary>
    ''' The map view window, created on first use and created again after it has been closed and
    ''' disposed.
    ''' </summary>
    Private MapViewComparator As MapViewComparator

    ''' <summary>
    ''' Opens the map view with references to both buffers, or shows the existing one and pushes the
    ''' current buffers to it.
    ''' </summary>
    Private Sub btnOpenMapView_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenMapView.Click

        ' OrElse keeps IsDisposed from being read when no window exists yet.
        If MapViewComparator Is Nothing OrElse MapViewComparator.IsDisposed Then
            MapViewComparator = New MapViewComparator(config1Buffer, config2Buffer)
            MapViewComparator.Show()
            MapViewComparator.Focus()
            mapViewOpened = True

        Else
            MapViewComparator.Show()
            MapViewComparator.BringToFront()
            MapViewComparator.UpdateConfig(config1Buffer, config2Buffer)

        End If


    End Sub
    ' Copy all selected lines to clipboard
    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        ' Builds a header line, then one CRLF-prefixed line per selected row, with cells joined by
        ' tabs. For example: "Address<TAB>Register Name<TAB>…" followed by "0x0205 [11:8]<TAB>…".
        Dim textLine As String = ""

        ' The selected tab's index picks the view, relying on view i sitting on page i. With no
        ' rows selected, the clipboard is left untouched.
        If Me.compareSummary(comparisonTab.SelectedIndex).SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Clipboard.Clear()

        ' Header texts come from the view's columns, so they include the current display names.
        For currentColumn As Integer = 0 To Me.compareSummary(comparisonTab.SelectedIndex).Columns.Count - 1
            If currentColumn = 0 Then
                textLine = Me.compareSummary(comparisonTab.SelectedIndex).Columns(currentColumn).Text
            Else
                textLine &= vbTab & Me.compareSummary(comparisonTab.SelectedIndex).Columns(currentColumn).Text

            End If

        Next


        ' Cells are taken in column order: cell 0 is the item text, and the rest come from
        ' SubItems by column index.
        For Each SelectedItem As ListViewItem In Me.compareSummary(comparisonTab.SelectedIndex).SelectedItems
            For currentRegisterItem As Integer = 0 To Me.compareSummary(comparisonTab.SelectedIndex).Columns.Count - 1
                If currentRegisterItem = 0 Then
                    textLine &= vbCrLf & SelectedItem.Text
                Else
                    textLine &= vbTab & SelectedItem.SubItems(currentRegisterItem).Text
                End If

            Next

        Next

        ' Replaces the clipboard contents with the built text.
        Clipboard.SetText(textLine)

    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path resolves against the process's current directory. Any failure to
            ' start the file, including a missing file, ends in the message box.
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\Utilities\HF_UT_ConfigComparator.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

End Class
