''' <summary>
''' Panel that lists the bus commands for the selected device family in numeric or alphabetical
''' order. It shows the settings panel for the chosen command, filled from the device's last read
''' buffer.
''' </summary>
Public Class PMBusCommandUC

    ''' <summary>
    ''' The one panel currently shown below the command box. Every selection change hides it and
    ''' replaces it.
    ''' </summary>
    Dim currentControl As Control
    ''' <summary>
    ''' Holds one entry per combo box item in the same order. SelectedIndex on cboPMBcommand is used
    ''' directly as an index into this list, so both must always be cleared and filled together.
    ''' </summary>
    Dim PMBcommand As New List(Of stPMBusCommand)

    ' Status
    Dim lblStatusInput(7) As Label
    ''' <summary>
    ''' Like lblStatusInput, each status array declared with an upper bound of 7 holds eight Label
    ''' slots, indexes 0 through 7, because a Visual Basic array bound is the last index rather than
    ''' the length. Each slot starts as Nothing until a Label is stored in it, so code that reads a
    ''' slot must cope with Nothing until then.
    ''' </summary>
    Dim lblStatusIout(7) As Label
    Dim lblStatusVout(7) As Label
    ''' <summary>
    ''' The bound of 16 gives seventeen slots, indexes 0 through 16, more than twice the eight slots
    ''' of the neighbouring status arrays; a loop written for those arrays would stop at index 7 and
    ''' miss the rest of this one.
    ''' </summary>
    Dim lblStatusWord(16) As Label
    Dim lblStatusTemp(7) As Label
    Dim lblStatusCML(7) As Label
    Dim lblStatusMFR(7) As Label

    ' Declaration
    Dim pmbC00 As New C00UC
    ''' <summary>
    ''' Every panel field is created by its New initialiser when this control is constructed, before
    ''' the Load event fires. The Load handler, AddUserControls, AdjustCommand and the selection
    ''' handler can therefore use these fields without testing for Nothing. Field names pair with
    ''' the two-character codes in the selection handler, so pmbC21 is the panel shown for Case
    ''' "21".
    ''' </summary>
    Dim pmbC01 As New C01UC
    Dim pmbC02 As New C02UC
    Dim pmbC03 As New C03UC
    Dim pmbC10 As New C10UC
    Dim pmbC12 As New C12UC
    Dim pmbC15 As New C15UC
    Dim pmbC16 As New C16UC
    Dim pmbC19 As New C19UC
    Dim pmbC1B As New C1BUC
    Dim pmbC20 As New C20UC
    Dim pmbC21 As New C21UC
    Dim pmbC22 As New C22UC
    Dim pmbC24 As New C24UC
    Dim pmbC25 As New C25UC
    Dim pmbC26 As New C26UC
    Dim pmbC27 As New C27UC
    Dim pmbC28 As New C28UC
    Dim pmbC29 As New C29UC
    Dim pmbC2B As New C2BUC
    Dim pmbC33 As New C33UC
    Dim pmbC34 As New C34UC
    Dim pmbC35 As New C35UC
    Dim pmbC36 As New C36UC
    Dim pmbC37 As New C37UC
    Dim pmbC38 As New C38UC
    Dim pmbC39 As New C39UC
    Dim pmbC40 As New C40UC
    ''' <summary>
    ''' The M variants for codes 40, 44 and 47 sit beside the standard panels and are placed at the
    ''' same screen point. The selection handler picks between the standard and M panel by device
    ''' family, and for any one selection it shows at most one of the pair.
    ''' </summary>
    Dim pmbC40M As New C40MUC
    Dim pmbC41 As New C41UC
    Dim pmbC42 As New C42UC
    Dim pmbC43 As New C43UC
    Dim pmbC44 As New C44UC
    Dim pmbC44M As New C44MUC
    Dim pmbC45 As New C45UC
    Dim pmbC46 As New C46UC
    Dim pmbC47 As New C47UC
    Dim pmbC47M As New C47MUC
    Dim pmbC4A As New C4AUC
    Dim pmbC4F As New C4FUC
    Dim pmbC50 As New C50UC
    Dim pmbC51 As New C51UC
    Dim pmbC55 As New C55UC
    Dim pmbC56 As New C56UC
    Dim pmbC58 As New C58UC
    Dim pmbC59 As New C59UC
    Dim pmbC5D As New C5DUC
    Dim pmbC5E As New C5EUC
    Dim pmbC5F As New C5FUC
    Dim pmbC60 As New C60UC
    Dim pmbC61 As New C61UC
    Dim pmbC62 As New C62UC
    Dim pmbC63 As New C63UC
    Dim pmbC64 As New C64UC
    Dim pmbC65 As New C65UC
    Dim pmbC6A As New C6AUC
    Dim pmbC6B As New C6BUC
    Dim pmbC78 As New C78UC
    Dim pmbC79 As New C79UC
    Dim pmbC7A As New C7AUC
    Dim pmbC7B As New C7BUC
    Dim pmbC7C As New C7CUC
    Dim pmbC7D As New C7DUC
    Dim pmbC7E As New C7EUC
    Dim pmbC80 As New C80UC
    Dim pmbC86 As New C86UC
    Dim pmbC87 As New C87UC
    Dim pmbC88 As New C88UC
    Dim pmbC89 As New C89UC
    Dim pmbC8B As New C8BUC
    Dim pmbC8C As New C8CUC
    Dim pmbC8D As New C8DUC
    Dim pmbC8E As New C8EUC
    Dim pmbC94 As New C94UC
    Dim pmbC96 As New C96UC
    Dim pmbC97 As New C97UC
    Dim pmbC98 As New C98UC
    Dim pmbC99 As New C99UC
    Dim pmbC9A As New C9AUC
    Dim pmbC9B As New C9BUC
    Dim pmbC9D As New C9DUC
    Dim pmbCAD As New CADUC
    Dim pmbCAE As New CAEUC
    Dim pmbCB0 As New CB0UC
    Dim pmbCB1 As New CB1UC
    Dim pmbCC4 As New CC4UC
    Dim pmbCC5 As New CC5UC
    Dim pmbCC6 As New CC6UC
    Dim pmbCC7 As New CC7UC
    Dim pmbCC8 As New CC8UC
    Dim pmbCC9 As New CC9UC
    Dim pmbCCA As New CCAUC
    Dim pmbCCB As New CCBUC
    Dim pmbCCC As New CCCUC
    Dim pmbCCD As New CCDUC
    Dim pmbCCE As New CCEUC
    Dim pmbCCF As New CCFUC
    Dim pmbCD3 As New CD3UC
    Dim pmbCD6 As New CD6UC
    Dim pmbCD7 As New CD7UC
    Dim pmbCD8 As New CD8UC
    Dim pmbCD9 As New CD9UC
    Dim pmbCDB As New CDBUC
    Dim pmbCDC As New CDCUC
    Dim pmbCDD As New CDDUC

    ''' <summary>
    ''' These five panels are positioned, added to Controls and hidden by AddUserControls in the
    ''' same way as every other panel field.
    ''' </summary>
    Dim pmbCD2C As New CD2CUC
    Dim pmbCD8C As New CD8CUC
    Dim pmbCD9C As New CD9CUC
    Dim pmbCDAC As New CDACUC
    Dim pmbCDBC As New CDBCUC

    ''' <summary>
    ''' The DD and DF panels serve codes D2, D4, D5, D8 and F3 through FC. Every place the selection
    ''' handler shows one, it refreshes it with a parameterless UpdateUC call instead of assigning
    ''' readbuf, so bytes copied from the read buffer never reach them.
    ''' </summary>
    Dim pmbDD2 As New DD2UC
    Dim pmbDD4 As New DD4UC
    Dim pmbDD5 As New DD5UC
    Dim pmbDD8 As New DD8UC
    Dim pmbDF3 As New DF3UC
    Dim pmbDF6 As New DF6UC
    Dim pmbDF7 As New DF7UC
    Dim pmbDF8 As New DF8UC
    Dim pmbDF9 As New DF9UC
    Dim pmbDFA As New DFAUC
    Dim pmbDFB As New DFBUC
    Dim pmbDFC As New DFCUC

    Dim pmbH80 As New H80UC

    ''' <summary>
    ''' The H panels serve codes A3 to A5, D1, D5 and E0 through F0. Like the DD and DF panels, each
    ''' is refreshed with UpdateUC called without an argument, so these panels do not receive
    ''' readbuf.
    ''' </summary>
    Dim pmbHA3 As New HA3UC
    Dim pmbHA4 As New HA4UC
    Dim pmbHA5 As New HA5UC
    Dim pmbHD1 As New HD1UC
    Dim pmbHD5 As New HD5UC
    Dim pmbHE0 As New HE0UC
    Dim pmbHE1 As New HE1UC
    Dim pmbHE2 As New HE2UC
    Dim pmbHE3 As New HE3UC
    Dim pmbHE4 As New HE4UC
    Dim pmbHE5 As New HE5UC
    Dim pmbHE6 As New HE6UC
    Dim pmbHE7 As New HE7UC
    Dim pmbHE8 As New HE8UC
    Dim pmbHE9 As New HE9UC
    Dim pmbHEA As New HEAUC
    Dim pmbHEB As New HEBUC
    Dim pmbHEC As New HECUC
    Dim pmbHED As New HEDUC
    Dim pmbHEE As New HEEUC
    Dim pmbHEF As New HEFUC
    Dim pmbHF0 As New HF0UC

    ''' <summary>
    ''' Fills the command list in numeric order for the named family. An unrecognised name leaves
    ''' the list empty and selects nothing. When items exist, index 0 is selected, which raises
    ''' SelectedIndexChanged and shows that command's panel at once.
    ''' </summary>
    Public Sub LoadPMBusCommand(ByVal deviceName As String)
        Dim index As Integer = 0
        ' Used as a scratch record: its four fields are overwritten for every row of the fixed
        ' table and then added to PMBcommand.
        Dim stPMBcommand As stPMBusCommand

        Dim commandstr As String
        ' Each row holds four text columns: the code as two hex digits, the command name, an
        ' access type and the data length in bytes written in hex. Both numeric columns are parsed
        ' with the &H prefix, so a value that is not valid hex makes CByte or CInt throw while the
        ' basic Manhattan list is being built, partway through filling the combo box.
        Dim basicPMBcommand(,) As String = { _
            {"01", "OPERATION", "RW", "1"}, _
            {"02", "ON_OFF_CONFIG", "RW", "1"}, _
            {"21", "VOUT_COMMAND", "RW", "2"}, _
            {"24", "VOUT_MAX", "RW", "2"}, _
            {"27", "VOUT_TRANSITION_RATE", "RW", "2"}, _
            {"29", "VOUT_SCALE_LOOP", "RW", "2"}, _
            {"33", "FREQUENCY_SWITCH", "RW", "2"}, _
            {"35", "VIN_ON", "RW", "2"}, _
            {"36", "VIN_OFF", "RW", "2"}, _
            {"40", "VOUT_OV_FAULT_LIMIT", "RW", "2"}, _
            {"46", "IOUT_OC_FAULT_LIMIT", "RW", "2"}, _
            {"4F", "OT_FAULT_LIMIT", "RW", "2"}}

        ' Clear the command box and list
        cboPMBcommand.Items.Clear()
        ' Clearing both lists together keeps the combo index and the list index in step.
        PMBcommand.Clear()

        ' Perpare text that will be assigned to Sort Command button
        btnSortCommand.Text = "123"

        ' The family name picks which global command array and which count are used. Only the
        ' names listed in the Cases fill the list; any other name, including ManhattanSVID, which
        ' the selection handler does branch on, matches no Case, so both lists stay empty and
        ' nothing is selected.
        Select Case deviceName
            Case "Evsanor", "EvsanorR1"
                ' The loop bound comes from a separate count variable, not from the array itself.
                ' The count must never exceed the array length, or the loop indexes past its end.
                For i = 0 To noEvsanorPMBusCommandSwitcher - 1
                    ' Command 1...n
                    commandstr = Hex(EvsanorPMBusCommandSwitcher(i).Code).PadLeft(2, "0")
                    ' The item text is the code, one space, then the name. The selection handler
                    ' tests this whole text for a hyphen, so a command whose name contained "-"
                    ' would still be listed but selecting it would never change the panel or the
                    ' code box.
                    cboPMBcommand.Items.Add(commandstr & " " & EvsanorPMBusCommandSwitcher(i).Command)
                    ' Adding to PMBcommand straight after Items.Add keeps entry i of the list at
                    ' combo index i. The selection handler and SetPMBusCommand both rely on that,
                    ' indexing PMBcommand with SelectedIndex and selecting by list position.
                    PMBcommand.Add(EvsanorPMBusCommandSwitcher(i))
                Next

            ' Manhattan is the only family that reads ShowBasicCommandOnly, in this method and in
            ' LoadPMBusCommandSorted alike; every other family always lists its full array.
            Case "Manhattan"

                ' When ShowBasicCommandOnly is set, this family lists only the fixed 12-entry
                ' table above instead of its full command array.
                If ShowBasicCommandOnly Then

                    ' Command 1...n
                    For i = 0 To basicPMBcommand.GetUpperBound(0)
                        ' The displayed code is the table text as written, so entries must use two
                        ' uppercase hex digits to match the form produced by Hex and PadLeft
                        ' elsewhere.
                        cboPMBcommand.Items.Add(basicPMBcommand(i, 0) & " " & basicPMBcommand(i, 1))

                        ' The code column is parsed as hex, so "4F" becomes 79 and "21" becomes
                        ' 33.
                        stPMBcommand.Code = CByte("&H" & basicPMBcommand(i, 0))
                        ' The Command text is the key that the selection handler passes to
                        ' CommandName2Index and the value SetPMBusCommand compares against, so
                        ' renaming a row here changes both lookups at once.
                        stPMBcommand.Command = basicPMBcommand(i, 1)
                        ' Every row in this table has type "RW". The selection handler treats only
                        ' type "B" differently, so when it copies bytes for these entries it
                        ' starts at column 1: a two-byte row such as VOUT_COMMAND takes columns 1
                        ' and 2 of its read buffer row.
                        stPMBcommand.Type = basicPMBcommand(i, 2)
                        ' The byte-count column is also parsed as hex, so "2" is 2 but a value
                        ' written as "10" would mean 16 bytes.
                        stPMBcommand.NumberOfBytes = CInt("&H" & basicPMBcommand(i, 3))

                        PMBcommand.Add(stPMBcommand)

                    Next
                Else

                    ' Command 1...n
                    For i = 0 To noManhattanPMBusCommand - 1
                        ' noManhattanPMBusCommand bounds this loop and the sorted loop in
                        ' LoadPMBusCommandSorted alike, so ManhattanPMBusCommand and
                        ' ManhattanPMBusCommandSorted must each hold at least that many entries.
                        commandstr = Hex(ManhattanPMBusCommand(i).Code).PadLeft(2, "0")
                        cboPMBcommand.Items.Add(commandstr & " " & ManhattanPMBusCommand(i).Command)
                        PMBcommand.Add(ManhattanPMBusCommand(i))
                    Next

                End If

            ' Both Saddleback names share one array and one count, so the two revisions show the
            ' same list in the same order.
            Case "Saddleback", "SaddlebackR1"
                For i = 0 To noSaddlebackPMBusCommandSwitcher - 1
                    ' Command 1...n
                    commandstr = Hex(SaddlebackPMBusCommandSwitcher(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & SaddlebackPMBusCommandSwitcher(i).Command)
                    PMBcommand.Add(SaddlebackPMBusCommandSwitcher(i))
                Next
            ' SugarloafR1 reads the R0 array and the R0 count, so both revisions list the same
            ' commands, and the R0 count must fit that single array.
            Case "SugarloafR0", "SugarloafR1"
                For i = 0 To noSugarloafR0PMBusCommandSwitcher - 1
                    ' Command 1...n
                    commandstr = Hex(SugarloafR0PMBusCommandSwitcher(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & SugarloafR0PMBusCommandSwitcher(i).Command)
                    PMBcommand.Add(SugarloafR0PMBusCommandSwitcher(i))
                Next

            ' Rangeley takes its bound from numRangeleyPMBusCommands; as with the other families,
            ' the loop runs from 0 to that count minus one, and a count of 0 adds nothing.
            Case "Rangeley"
                ' Default load NO reorder PMBus Command 
                For i = 0 To numRangeleyPMBusCommands - 1
                    ' Command 1...n
                    commandstr = Hex(RangeleyPMBusCommandSwitcher(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & RangeleyPMBusCommandSwitcher(i).Command)
                    PMBcommand.Add(RangeleyPMBusCommandSwitcher(i))
                Next


        End Select

        ' After Items.Clear the selection is -1, so setting 0 always counts as a change and raises
        ' SelectedIndexChanged.
        If cboPMBcommand.Items.Count > 0 Then cboPMBcommand.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Selects the first command whose name matches exactly, including case. With duplicate names,
    ''' the first wins. If no name matches, the current selection and panel are left unchanged. The
    ''' panel refreshes only when the index actually changes, because only then is
    ''' SelectedIndexChanged raised.
    ''' </summary>
    Public Sub SetPMBusCommand(ByVal command As String)
        ' index counts the entries already passed. Because PMBcommand and the combo items are
        ' filled in the same order, the position reached here is also the combo index to select.
        Dim index As Integer = 0

        ' The search runs over PMBcommand rather than the combo text, so it matches the bare name
        ' and ignores the code prefix shown in the box. With an empty list, as after an
        ' unrecognised family, the loop body never runs and nothing changes.
        For Each cmd As stPMBusCommand In PMBcommand


            ' The whole name must match, so a partial name such as "VOUT" selects nothing, and a
            ' name that includes the code prefix, such as "21 VOUT_COMMAND", selects nothing
            ' either.
            If cmd.Command = command Then

                Dim xyz = cboPMBcommand.Items.Count

                ' Setting the index raises SelectedIndexChanged, which redraws the panel for the
                ' new command.
                cboPMBcommand.SelectedIndex = index

                ' Leaving the loop here stops the count at the first match, so later entries with
                ' the same name are never reached.
                Exit For
            End If
            index = index + 1
        Next

    End Sub

    ''' <summary>
    ''' Fills the command list in alphabetical order for the named family. It follows the same rules
    ''' as LoadPMBusCommand: an unknown name gives an empty list, otherwise the first item is
    ''' selected and its panel shown.
    ''' </summary>
    Public Sub LoadPMBusCommandSorted(ByVal deviceName As String)
        Dim index As Integer = 0
        Dim stPMBcommand As stPMBusCommand

        Dim commandstr As String
        ' The same 12 entries as the numeric table in LoadPMBusCommand, ordered by name. Both
        ' tables must be kept in step when an entry is added or changed.
        Dim basicPMBcommand(,) As String = { _
            {"33", "FREQUENCY_SWITCH", "RW", "2"}, _
            {"46", "IOUT_OC_FAULT_LIMIT", "RW", "2"}, _
            {"02", "ON_OFF_CONFIG", "RW", "1"}, _
            {"01", "OPERATION", "RW", "1"}, _
            {"4F", "OT_FAULT_LIMIT", "RW", "2"}, _
            {"36", "VIN_OFF", "RW", "2"}, _
            {"35", "VIN_ON", "RW", "2"}, _
            {"21", "VOUT_COMMAND", "RW", "2"}, _
            {"24", "VOUT_MAX", "RW", "2"}, _
            {"40", "VOUT_OV_FAULT_LIMIT", "RW", "2"}, _
            {"29", "VOUT_SCALE_LOOP", "RW", "2"}, _
            {"27", "VOUT_TRANSITION_RATE", "RW", "2"}}

        ' Same pairing rule as in LoadPMBusCommand: this list and cboPMBcommand.Items must grow in
        ' lockstep.
        PMBcommand.Clear()

        ' Clear the command box and load the command list
        cboPMBcommand.Items.Clear()

        ' Perpare text that will be assigned to Sort Command button
        btnSortCommand.Text = "A-Z"

        ' The family Cases mirror LoadPMBusCommand. Every family except the basic Manhattan list
        ' reads a separate ...Sorted array but keeps the count variable of its unsorted array.
        Select Case deviceName
            Case "Evsanor", "EvsanorR1"

                ' Command 1...n
                For i = 0 To noEvsanorPMBusCommandSwitcher - 1
                    ' The loop bound is noEvsanorPMBusCommandSwitcher, the unsorted count, so
                    ' EvsanorPMBusCommandSwitcherSorted must hold at least that many entries or
                    ' the loop runs past its end.
                    commandstr = Hex(EvsanorPMBusCommandSwitcherSorted(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & EvsanorPMBusCommandSwitcherSorted(i).Command)
                    PMBcommand.Add(EvsanorPMBusCommandSwitcherSorted(i))
                Next

            Case "Manhattan"

                ' This branch needs no separate sorted array, because the local table above is
                ' already written in name order.
                If ShowBasicCommandOnly Then
                    ' Command 1...n
                    For i = 0 To basicPMBcommand.GetUpperBound(0)
                        cboPMBcommand.Items.Add(basicPMBcommand(i, 0) & " " & basicPMBcommand(i, 1))

                        ' The parsing matches the numeric table: "02" gives code 2 and "4F" gives
                        ' 79. Both tables list the same twelve codes, so either order yields the
                        ' same set of PMBcommand entries, only arranged differently.
                        stPMBcommand.Code = CByte("&H" & basicPMBcommand(i, 0))
                        stPMBcommand.Command = basicPMBcommand(i, 1)
                        stPMBcommand.Type = basicPMBcommand(i, 2)
                        ' A byte-count text of "1" gives 1, so OPERATION and ON_OFF_CONFIG get a
                        ' one-byte readbuf in the selection handler, while the other ten entries
                        ' get two bytes.
                        stPMBcommand.NumberOfBytes = CInt("&H" & basicPMBcommand(i, 3))

                        PMBcommand.Add(stPMBcommand)

                    Next

                Else

                    ' Command 1...n
                    For i = 0 To noManhattanPMBusCommand - 1
                        ' The Manhattan sorted array is paired with the same count as the numeric
                        ' array, so both arrays must hold the same number of entries for the two
                        ' orders to list the same commands.
                        commandstr = Hex(ManhattanPMBusCommandSorted(i).Code).PadLeft(2, "0")
                        cboPMBcommand.Items.Add(commandstr & " " & ManhattanPMBusCommandSorted(i).Command)
                        PMBcommand.Add(ManhattanPMBusCommandSorted(i))
                    Next

                End If

            Case "Saddleback", "SaddlebackR1"
                ' Command 1...n
                For i = 0 To noSaddlebackPMBusCommandSwitcher - 1
                    ' As in the numeric loader, the Saddleback revisions share one sorted array
                    ' and one count.
                    commandstr = Hex(SaddlebackPMBusCommandSwitcherSorted(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & SaddlebackPMBusCommandSwitcherSorted(i).Command)
                    PMBcommand.Add(SaddlebackPMBusCommandSwitcherSorted(i))
                Next

            Case "SugarloafR0", "SugarloafR1"
                For i = 0 To noSugarloafR0PMBusCommandSwitcher - 1
                    ' Both Sugarloaf names read the R0 sorted array here too, so switching order
                    ' never changes which commands a Sugarloaf device lists.
                    commandstr = Hex(SugarloafR0PMBusCommandSwitcherSorted(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & SugarloafR0PMBusCommandSwitcherSorted(i).Command)
                    PMBcommand.Add(SugarloafR0PMBusCommandSwitcherSorted(i))
                Next

            Case "Rangeley"

                ' Rangeley pairs RangeleyPMBusCommandSwitcherSorted with numRangeleyPMBusCommands,
                ' the same count the numeric loader uses.
                For i = 0 To numRangeleyPMBusCommands - 1
                    commandstr = Hex(RangeleyPMBusCommandSwitcherSorted(i).Code).PadLeft(2, "0")
                    cboPMBcommand.Items.Add(commandstr & " " & RangeleyPMBusCommandSwitcherSorted(i).Command)
                    PMBcommand.Add(RangeleyPMBusCommandSwitcherSorted(i))
                Next

            ' An unmatched family lands here and adds nothing, so both lists stay empty and the
            ' check below skips the selection.
            Case Else

        End Select

        ' With an empty list no index is set and SelectedIndexChanged does not fire, so the panel
        ' that was showing before the reload stays on screen.
        If cboPMBcommand.Items.Count > 0 Then cboPMBcommand.SelectedIndex = 0
    End Sub


    Private Sub PMBusCommandUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The panels are placed here rather than when the fields are created, so Xscale and Yscale
        ' are read at the moment Load fires.
        Call AddUserControls()
        ' currentControl must point at a real panel before the first SelectedIndexChanged, because
        ' every Case starts with currentControl.Hide(). LoadPMBusCommand and
        ' LoadPMBusCommandSorted select index 0, which raises that event. They therefore have to
        ' run only after this Load handler has added the panels and set this field.
        currentControl = pmbC01
    End Sub

    ''' <summary>
    ''' Calls CustomizeUC on a fixed subset of the panels. Panels not named here are never
    ''' customised by this method.
    ''' </summary>
    Public Sub AdjustCommand()
        ' Each call acts on a panel that already exists, because every field is created at
        ' construction. This method does not touch the combo box, PMBcommand or currentControl.
        pmbC00.CustomizeUC()
        pmbC01.CustomizeUC()
        pmbC02.CustomizeUC()

        ' C03 and C10 are skipped; the list goes from C02 straight to C12.
        pmbC12.CustomizeUC()

        pmbC15.CustomizeUC()
        pmbC16.CustomizeUC()

        pmbC1B.CustomizeUC()

        pmbC20.CustomizeUC()
        pmbC21.CustomizeUC()
        pmbC22.CustomizeUC()

        pmbC25.CustomizeUC()
        pmbC26.CustomizeUC()
        pmbC27.CustomizeUC()
        pmbC28.CustomizeUC()
        pmbC29.CustomizeUC()

        pmbC2B.CustomizeUC()

        pmbC33.CustomizeUC()
        pmbC34.CustomizeUC()
        pmbC35.CustomizeUC()
        pmbC36.CustomizeUC()

        pmbC38.CustomizeUC()
        pmbC39.CustomizeUC()
        ' Only the standard 40, 44 and 47 panels are customised; the M variants shown for the
        ' Manhattan families are not called here.
        pmbC40.CustomizeUC()
        pmbC41.CustomizeUC()
        pmbC42.CustomizeUC()
        pmbC43.CustomizeUC()
        pmbC44.CustomizeUC()
        pmbC45.CustomizeUC()
        pmbC46.CustomizeUC()
        pmbC47.CustomizeUC()

        pmbC4A.CustomizeUC()
        pmbC4F.CustomizeUC()
        pmbC50.CustomizeUC()
        pmbC51.CustomizeUC()
        pmbC55.CustomizeUC()
        pmbC58.CustomizeUC()
        pmbC5D.CustomizeUC()
        pmbC5E.CustomizeUC()
        pmbC5F.CustomizeUC()
        pmbC60.CustomizeUC()
        pmbC61.CustomizeUC()
        pmbC62.CustomizeUC()
        pmbC64.CustomizeUC()
        pmbC65.CustomizeUC()

        pmbC6A.CustomizeUC()
        pmbC6B.CustomizeUC()

        ' No panel between C6B and C89 is called, so the panels for codes 78 through 80 and 88 are
        ' skipped, as are C86 and C87.
        pmbC89.CustomizeUC()
        pmbC8B.CustomizeUC()
        pmbC8C.CustomizeUC()

        pmbC94.CustomizeUC()

        pmbC96.CustomizeUC()
        pmbC97.CustomizeUC()

        pmbC9A.CustomizeUC()
        pmbC9B.CustomizeUC()

        pmbCB0.CustomizeUC()
        pmbCB1.CustomizeUC()

        pmbCC4.CustomizeUC()
        pmbCC5.CustomizeUC()
        pmbCC6.CustomizeUC()
        pmbCC7.CustomizeUC()
        pmbCC8.CustomizeUC()
        pmbCC9.CustomizeUC()
        pmbCCA.CustomizeUC()
        pmbCCB.CustomizeUC()
        pmbCCC.CustomizeUC()
        pmbCCD.CustomizeUC()
        pmbCCE.CustomizeUC()
        pmbCCF.CustomizeUC()

        ' Of the D-range C panels only CD8, CDB and CDC are called; CD3, CD6, CD7, CD9, CDD and
        ' the five C-suffixed D panels are not, nor is any DD or DF panel.
        pmbCD8.CustomizeUC()
        pmbCDB.CustomizeUC()
        pmbCDC.CustomizeUC()

        ' Among the H panels, HD1, HA3 to HA5 and HE1 through HF0 are called, but HE0 and HD5 are
        ' not.
        pmbHD1.CustomizeUC()

        pmbHA3.CustomizeUC()
        pmbHA4.CustomizeUC()
        pmbHA5.CustomizeUC()

        pmbHE1.CustomizeUC()
        pmbHE2.CustomizeUC()
        pmbHE3.CustomizeUC()
        pmbHE4.CustomizeUC()
        pmbHE5.CustomizeUC()
        pmbHE6.CustomizeUC()
        pmbHE7.CustomizeUC()
        pmbHE8.CustomizeUC()
        pmbHE9.CustomizeUC()
        pmbHEA.CustomizeUC()
        pmbHEB.CustomizeUC()
        pmbHEC.CustomizeUC()
        pmbHED.CustomizeUC()
        pmbHEE.CustomizeUC()
        pmbHEF.CustomizeUC()
        pmbHF0.CustomizeUC()
    End Sub

    ''' <summary>
    ''' Creates every command panel once, at the same spot, and hidden. Selection changes then only
    ''' swap visibility and never add controls. Location scales with Xscale and Yscale; with both at
    ''' 2, for example, each panel lands at (20, 110).
    ''' </summary>
    Private Sub AddUserControls()

        ' Adjust PMBus controls
        ' User Control for PMBus Operation Command

        pmbC00.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        ' The panel must be in Controls before its Show in SelectedIndexChanged can make it appear
        ' inside this control.
        Me.Controls.Add(pmbC00)
        ' Hiding straight after adding keeps every panel out of sight until the selection handler
        ' shows one, so the first panel seen is the one for the command selected first.
        pmbC00.Hide()

        ' Every panel gets the same Location, so they stack on one another and visibility alone
        ' decides which one the user sees.
        pmbC01.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC01)
        pmbC01.Hide()

        pmbC02.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC02)
        pmbC02.Hide()

        pmbC03.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC03)
        pmbC03.Hide()

        pmbC10.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC10)
        pmbC10.Hide()

        pmbC12.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC12)
        pmbC12.Hide()

        pmbC15.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC15)
        pmbC15.Hide()

        pmbC16.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC16)
        pmbC16.Hide()

        pmbC19.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC19)
        pmbC19.Hide()

        pmbC1B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC1B)
        pmbC1B.Hide()

        pmbC20.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC20)
        pmbC20.Hide()

        pmbC21.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC21)
        pmbC21.Hide()

        pmbC22.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC22)
        pmbC22.Hide()

        pmbC24.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC24)
        pmbC24.Hide()

        pmbC25.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC25)
        pmbC25.Hide()

        pmbC26.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC26)
        pmbC26.Hide()

        pmbC27.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC27)
        pmbC27.Hide()

        pmbC28.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC28)
        pmbC28.Hide()

        pmbC29.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC29)
        pmbC29.Hide()

        pmbC2B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC2B)
        pmbC2B.Hide()

        pmbC33.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC33)
        pmbC33.Hide()

        pmbC34.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC34)
        pmbC34.Hide()

        pmbC35.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC35)
        pmbC35.Hide()

        pmbC36.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC36)
        pmbC36.Hide()

        pmbC37.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC37)
        pmbC37.Hide()

        pmbC38.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC38)
        pmbC38.Hide()

        pmbC39.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC39)
        pmbC39.Hide()

        pmbC40.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC40)
        pmbC40.Hide()

        ' The M variant goes at the same point as pmbC40, so switching between them for different
        ' families needs no repositioning.
        pmbC40M.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC40M)
        pmbC40M.Hide()

        pmbC41.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC41)
        pmbC41.Hide()

        pmbC42.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC42)
        pmbC42.Hide()

        pmbC43.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC43)
        pmbC43.Hide()

        pmbC44.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC44)
        pmbC44.Hide()

        pmbC44M.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC44M)
        pmbC44M.Hide()

        pmbC45.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC45)
        pmbC45.Hide()

        pmbC46.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC46)
        pmbC46.Hide()

        pmbC47.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC47)
        pmbC47.Hide()

        pmbC47M.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC47M)
        pmbC47M.Hide()

        pmbC4A.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC4A)
        pmbC4A.Hide()

        pmbC4F.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC4F)
        pmbC4F.Hide()

        pmbC50.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC50)
        pmbC50.Hide()

        pmbC51.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC51)
        pmbC51.Hide()

        pmbC55.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC55)
        pmbC55.Hide()

        pmbC56.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC56)
        pmbC56.Hide()

        pmbC58.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC58)
        pmbC58.Hide()

        pmbC59.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC59)
        pmbC59.Hide()

        pmbC5D.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC5D)
        pmbC5D.Hide()

        pmbC5E.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC5E)
        pmbC5E.Hide()

        pmbC5F.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC5F)
        pmbC5F.Hide()

        pmbC60.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC60)
        pmbC60.Hide()

        pmbC61.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC61)
        pmbC61.Hide()

        pmbC62.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC62)
        pmbC62.Hide()

        pmbC63.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC63)
        pmbC63.Hide()

        pmbC64.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC64)
        pmbC64.Hide()

        pmbC65.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC65)
        pmbC65.Hide()

        pmbC6A.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC6A)
        pmbC6A.Hide()

        pmbC6B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC6B)
        pmbC6B.Hide()

        pmbC78.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC78)
        pmbC78.Hide()

        pmbC79.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC79)
        pmbC79.Hide()

        pmbC7A.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC7A)
        pmbC7A.Hide()

        pmbC7B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC7B)
        pmbC7B.Hide()

        pmbC7C.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC7C)
        pmbC7C.Hide()

        pmbC7D.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC7D)
        pmbC7D.Hide()

        pmbC7E.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC7E)
        pmbC7E.Hide()

        pmbC80.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC80)
        pmbC80.Hide()

        pmbC86.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC86)
        pmbC86.Hide()

        pmbC87.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC87)
        pmbC87.Hide()

        pmbC88.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC88)
        pmbC88.Hide()

        pmbC89.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC89)
        pmbC89.Hide()

        pmbC8B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC8B)
        pmbC8B.Hide()

        pmbC8C.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC8C)
        pmbC8C.Hide()

        pmbC8D.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC8D)
        pmbC8D.Hide()

        pmbC8E.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC8E)
        pmbC8E.Hide()

        pmbC94.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC94)
        pmbC94.Hide()

        pmbC96.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC96)
        pmbC96.Hide()

        pmbC97.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC97)
        pmbC97.Hide()

        pmbC98.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC98)
        pmbC98.Hide()

        pmbC99.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC99)
        pmbC99.Hide()

        pmbC9A.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC9A)
        pmbC9A.Hide()

        pmbC9B.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC9B)
        pmbC9B.Hide()

        pmbC9D.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbC9D)
        pmbC9D.Hide()

        pmbCAD.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCAD)
        pmbCAD.Hide()

        pmbCAE.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCAE)
        pmbCAE.Hide()

        pmbCB0.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCB0)
        pmbCB0.Hide()

        pmbCB1.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCB1)
        pmbCB1.Hide()

        pmbCC4.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC4)
        pmbCC4.Hide()

        pmbCC5.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC5)
        pmbCC5.Hide()

        pmbCC6.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC6)
        pmbCC6.Hide()

        pmbCC7.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC7)
        pmbCC7.Hide()

        pmbCC8.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC8)
        pmbCC8.Hide()

        pmbCC9.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCC9)
        pmbCC9.Hide()

        pmbCCA.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCA)
        pmbCCA.Hide()

        pmbCCB.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCB)
        pmbCCB.Hide()

        pmbCCC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCC)
        pmbCCC.Hide()

        pmbCCD.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCD)
        pmbCCD.Hide()

        pmbCCE.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCE)
        pmbCCE.Hide()

        pmbCCF.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCCF)
        pmbCCF.Hide()

        pmbCD3.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD3)
        pmbCD3.Hide()

        pmbCD6.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD6)
        pmbCD6.Hide()

        pmbCD7.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD7)
        pmbCD7.Hide()

        pmbCD8.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD8)
        pmbCD8.Hide()

        pmbCD9.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD9)
        pmbCD9.Hide()

        pmbCDB.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCDB)
        pmbCDB.Hide()

        pmbCDC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCDC)
        pmbCDC.Hide()

        pmbCDD.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCDD)
        pmbCDD.Hide()

        pmbCD2C.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD2C)
        pmbCD2C.Hide()

        pmbCD8C.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD8C)
        pmbCD8C.Hide()

        pmbCD9C.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCD9C)
        pmbCD9C.Hide()

        pmbCDAC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCDAC)
        pmbCDAC.Hide()

        pmbCDBC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbCDBC)
        pmbCDBC.Hide()

        ' DD2-DD8
        pmbDD2.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        ' The DD panels are placed like the rest. DD2 and DD4 show whenever their code is
        ' selected, while DD5 and DD8 show only when the D5 and D8 cases in the selection handler
        ' pass their family, user-level and name checks.
        Me.Controls.Add(pmbDD2)
        pmbDD2.Hide()

        pmbDD4.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDD4)
        pmbDD4.Hide()

        pmbDD5.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDD5)
        pmbDD5.Hide()

        pmbDD8.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDD8)
        pmbDD8.Hide()

        ' DF3-DFC
        pmbDF3.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDF3)
        pmbDF3.Hide()

        pmbDF6.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDF6)
        pmbDF6.Hide()

        pmbDF7.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDF7)
        pmbDF7.Hide()

        pmbDF8.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDF8)
        pmbDF8.Hide()

        pmbDF9.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDF9)
        pmbDF9.Hide()

        pmbDFA.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDFA)
        pmbDFA.Hide()

        pmbDFB.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDFB)
        pmbDFB.Hide()

        pmbDFC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbDFC)
        pmbDFC.Hide()

        ' Status Command ( MFR Specific Command)
        pmbHA3.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        ' The A3 to A5 panels are placed here rather than among the C panels above; the order of
        ' the Add calls does not matter, because all panels share one point and only one is
        ' visible.
        Me.Controls.Add(pmbHA3)
        pmbHA3.Hide()

        pmbHA4.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHA4)
        pmbHA4.Hide()

        pmbHA5.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHA5)
        pmbHA5.Hide()

        '-- Set Command
        pmbHD1.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        ' HD1 and HD5 join the E0 to F0 panels below as the H panels that are refreshed without
        ' readbuf.
        Me.Controls.Add(pmbHD1)
        pmbHD1.Hide()

        pmbHD5.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHD5)
        pmbHD5.Hide()

        pmbHE0.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE0)
        pmbHE0.Hide()

        pmbHE1.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE1)
        pmbHE1.Hide()

        pmbHE2.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE2)
        pmbHE2.Hide()

        pmbHE3.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE3)
        pmbHE3.Hide()

        pmbHE4.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE4)
        pmbHE4.Hide()

        pmbHE5.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE5)
        pmbHE5.Hide()

        pmbHE6.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE6)
        pmbHE6.Hide()

        pmbHE7.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE7)
        pmbHE7.Hide()

        pmbHE8.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE8)
        pmbHE8.Hide()

        pmbHE9.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHE9)
        pmbHE9.Hide()

        pmbHEA.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHEA)
        pmbHEA.Hide()

        pmbHEB.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHEB)
        pmbHEB.Hide()

        pmbHEC.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHEC)
        pmbHEC.Hide()

        pmbHED.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHED)
        pmbHED.Hide()

        pmbHEE.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHEE)
        pmbHEE.Hide()

        pmbHEF.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHEF)
        pmbHEF.Hide()

        pmbHF0.Location = New System.Drawing.Point(10 * Xscale, 55 * Yscale)
        Me.Controls.Add(pmbHF0)
        pmbHF0.Hide()


    End Sub

    ''' <summary>
    ''' Runs on every selection change, whether it comes from the user, from SetPMBusCommand or from
    ''' a load method selecting index 0. It reads the chosen PMBcommand entry, copies that command's
    ''' bytes from the selected device and loop's read buffer, then hides the current panel and
    ''' shows the one whose Case matches the command's code.
    ''' </summary>
    Private Sub cboPMBcommand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPMBcommand.SelectedIndexChanged
        ' i drives the 1B re-read, j drives the standard copy and idx holds the read buffer row;
        ' all three belong to the whole handler.
        Dim i As Integer
        Dim idx As Integer
        Dim j As Integer
        ' readbuf is allocated again on every call, so a panel given readbuf never receives bytes
        ' left over from an earlier selection.
        Dim readbuf As Byte()


        ' Any item whose text contains a hyphen is treated as a non-command entry. The handler
        ' returns before touching the code box or the panels, so the previous panel stays on
        ' screen.
        If cboPMBcommand.SelectedItem.ToString.Contains("-") Then Exit Sub

        ' Select PMB Command code and encoded name 
        txtPMBcode.Text = Hex(PMBcommand(cboPMBcommand.SelectedIndex).Code).PadLeft(2, "0")

        ' idx is the row of this command in PMBusReadBuffer for the selected device and loop. The
        ' lookup is by command name, not by code, so two commands sharing a code still get their
        ' own rows.
        idx = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, PMBcommand(cboPMBcommand.SelectedIndex).Command)

        ' The With target is evaluated once on entry. The members read inside it belong to the
        ' entry at the selected index, and nothing in the handler changes that index while it
        ' runs.
        With PMBcommand(cboPMBcommand.SelectedIndex)

            ' NumberOfBytes sets the buffer length. A value of 0 gives an empty array, because
            ' ReDim readbuf(-1) is legal and yields zero elements.
            ReDim readbuf(.NumberOfBytes - 1)

            If .Command = "SMBALERT_MASK" Then
                ' SMBALERT_MASK always gets a 6-byte buffer, whatever its NumberOfBytes says. The
                ' copy loop below still runs over NumberOfBytes entries, so only that many leading
                ' bytes are filled and the rest stay zero.
                ReDim readbuf(6 - 1)
            End If

            ' Only commands accepted by isStandardPMBusCommand copy bytes from the read buffer.
            ' For any other command, readbuf stays as the zero-filled array that ReDim created,
            ' and that is what is handed to the panel.
            If isStandardPMBusCommand(SelectedDeviceIndex, SelectedLoopIndex, PMBcommand(cboPMBcommand.SelectedIndex)) Then
                ' For types other than "B" the loop reads up to column NumberOfBytes, and for type
                ' "B" up to column NumberOfBytes plus 1. Row idx and those columns must therefore
                ' lie inside PMBusReadBuffer for the selected device and loop.
                For j = 0 To .NumberOfBytes - 1
                    ' The read buffer row for a command is not aligned the same way for every
                    ' type. For type "B" the data bytes start at column 2, and for all other types
                    ' at column 1. For example, a 2-byte command of type "B" copies columns 2 and
                    ' 3, and any other 2-byte command copies columns 1 and 2.
                    If .Type = "B" Then
                        ' read buffer location + 2
                        readbuf(j) = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(idx, j + 2)
                    Else
                        ' read buffer location + 1
                        readbuf(j) = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(idx, j + 1)
                    End If
                Next
            End If

            ' A command appears on screen only if three things exist: a panel field, a block in
            ' AddUserControls, and a Case here. Codes with no Case, or with an empty Case, leave
            ' the previously shown panel visible.
            Select Case txtPMBcode.Text
                ' The Case labels are compared with txtPMBcode.Text, which is built with Hex and
                ' PadLeft. A label must therefore be two uppercase hex digits: "1B" matches, while
                ' "1b" or "B" never will.
                Case "00"
                    ' Each Case hides the old panel before switching, so at most one panel is
                    ' visible at a time. All panels sit at the same location, so two visible at
                    ' once would overlap.
                    currentControl.Hide()
                    ' The bytes are assigned before Show so the panel appears already filled. The
                    ' cases that call UpdateUC() with no argument receive nothing from readbuf.
                    pmbC00.UpdateUC = readbuf
                    ' Recording the new panel before Show means the next selection hides this one,
                    ' which keeps only one panel visible at a time.
                    currentControl = pmbC00
                    pmbC00.Show()
                ' pmbC01 is also the panel the Load handler stores in currentControl, so the first
                ' Hide of any session acts on pmbC01 even if it was never shown.
                Case "01"
                    currentControl.Hide()
                    pmbC01.UpdateUC = readbuf
                    currentControl = pmbC01
                    pmbC01.Show()

                Case "02"
                    currentControl.Hide()
                    pmbC02.UpdateUC = readbuf
                    currentControl = pmbC02
                    pmbC02.Show()

                Case "03"
                    currentControl.Hide()
                    pmbC03.UpdateUC()
                    currentControl = pmbC03
                    pmbC03.Show()

                Case "10"
                    currentControl.Hide()
                    pmbC10.UpdateUC = readbuf
                    currentControl = pmbC10
                    pmbC10.Show()

                ' Codes 12, 15 and 16 refresh without readbuf, while 10 and 19 on either side of
                ' them are given readbuf.
                Case "12"
                    currentControl.Hide()
                    pmbC12.UpdateUC()
                    currentControl = pmbC12
                    pmbC12.Show()

                Case "15"
                    currentControl.Hide()
                    pmbC15.UpdateUC()
                    currentControl = pmbC15
                    pmbC15.Show()

                Case "16"
                    currentControl.Hide()
                    pmbC16.UpdateUC()
                    currentControl = pmbC16
                    pmbC16.Show()

                Case "19"
                    currentControl.Hide()
                    pmbC19.UpdateUC = readbuf
                    currentControl = pmbC19
                    pmbC19.Show()

                Case "1B"
                    currentControl.Hide()

                    ' The stride is chosen from the Family of Device(SelectedDeviceIndex), the
                    ' device selected when the event fires.
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "SugarloafR0", "SugarloafR1", "Rangeley"

                            ' The loop bound is readbuf.Length, which is NumberOfBytes unless the
                            ' entry is named SMBALERT_MASK, in which case it is 6. With six
                            ' entries, readbuf(5) comes from column 12 at a stride of 2 and from
                            ' column 17 at a stride of 3, so the read buffer row must reach that
                            ' far.
                            For i = 0 To readbuf.Length - 1
                                ' Code 1B reads its bytes at a family-dependent stride rather than
                                ' contiguously. For the three families listed, readbuf index i
                                ' comes from column i*2+2, so indexes 0, 1, 2 read columns 2, 4,
                                ' 6. For every other family it comes from column i*3+2, so the
                                ' same indexes read columns 2, 5, 8. This overwrites whatever the
                                ' standard copy above put into readbuf.
                                readbuf(i) = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(idx, i * 2 + 2)
                            Next

                        Case Else
                            For i = 0 To readbuf.Length - 1
                                ' Manhattan, ManhattanSVID, Evsanor and Saddleback devices, and
                                ' any family not named in the Case above, all take this stride of
                                ' 3.
                                readbuf(i) = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(idx, i * 3 + 2)
                            Next
                    End Select

                    ' Code 1B passes the refilled readbuf to its panel before switching the
                    ' current panel.
                    pmbC1B.UpdateUC = readbuf
                    currentControl = pmbC1B
                    pmbC1B.Show()

                ' From 20 through 39 every code follows the same pattern: hide the current panel,
                ' hand over readbuf, record the new panel, then show it.
                Case "20"
                    currentControl.Hide()
                    pmbC20.UpdateUC = readbuf
                    currentControl = pmbC20
                    pmbC20.Show()
                Case "21"
                    currentControl.Hide()
                    pmbC21.UpdateUC = readbuf
                    currentControl = pmbC21
                    pmbC21.Show()
                Case "22"
                    currentControl.Hide()
                    pmbC22.UpdateUC = readbuf
                    currentControl = pmbC22
                    pmbC22.Show()
                Case "24"
                    currentControl.Hide()
                    pmbC24.UpdateUC = readbuf
                    currentControl = pmbC24
                    pmbC24.Show()
                Case "25"
                    currentControl.Hide()
                    pmbC25.UpdateUC = readbuf
                    currentControl = pmbC25
                    pmbC25.Show()
                Case "26"
                    currentControl.Hide()
                    pmbC26.UpdateUC = readbuf
                    currentControl = pmbC26
                    pmbC26.Show()
                Case "27"
                    currentControl.Hide()
                    pmbC27.UpdateUC = readbuf
                    currentControl = pmbC27
                    pmbC27.Show()
                Case "28"
                    currentControl.Hide()
                    pmbC28.UpdateUC = readbuf
                    currentControl = pmbC28
                    pmbC28.Show()
                Case "29"
                    currentControl.Hide()
                    pmbC29.UpdateUC = readbuf
                    currentControl = pmbC29
                    pmbC29.Show()
                Case "2B"
                    currentControl.Hide()
                    pmbC2B.UpdateUC = readbuf
                    currentControl = pmbC2B
                    pmbC2B.Show()
                Case "33"
                    currentControl.Hide()
                    pmbC33.UpdateUC = readbuf
                    currentControl = pmbC33
                    pmbC33.Show()
                Case "34"
                    currentControl.Hide()
                    pmbC34.UpdateUC = readbuf
                    currentControl = pmbC34
                    pmbC34.Show()
                Case "35"
                    currentControl.Hide()
                    pmbC35.UpdateUC = readbuf
                    currentControl = pmbC35
                    pmbC35.Show()
                Case "36"
                    currentControl.Hide()
                    pmbC36.UpdateUC = readbuf
                    currentControl = pmbC36
                    pmbC36.Show()
                Case "37"
                    currentControl.Hide()
                    pmbC37.UpdateUC = readbuf
                    currentControl = pmbC37
                    pmbC37.Show()
                Case "38"
                    currentControl.Hide()
                    pmbC38.UpdateUC = readbuf
                    currentControl = pmbC38
                    pmbC38.Show()
                Case "39"
                    currentControl.Hide()
                    pmbC39.UpdateUC = readbuf
                    currentControl = pmbC39
                    pmbC39.Show()
                Case "40"
                    currentControl.Hide()
                    ' Codes 40, 44 and 47 have two panels each: the M variant for the two
                    ' Manhattan family names and the standard one for the other listed families.
                    ' The current panel is already hidden at this point. A family added later must
                    ' go into one of these lists, or no panel is shown for these codes.
                    Select Case Device(SelectedDeviceIndex).Family
                        ' Manhattan and ManhattanSVID run identical bodies and both reach pmbC40M
                        ' with the same readbuf.
                        Case "Manhattan"
                            pmbC40M.UpdateUC = readbuf
                            currentControl = pmbC40M
                            pmbC40M.Show()

                        Case "ManhattanSVID"
                            pmbC40M.UpdateUC = readbuf
                            currentControl = pmbC40M
                            pmbC40M.Show()

                        ' A family in neither list leaves the area blank, because the old panel
                        ' was hidden above, while currentControl still names that hidden panel
                        ' until the next selection hides it again.
                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                            pmbC40.UpdateUC = readbuf
                            currentControl = pmbC40
                            pmbC40.Show()
                    End Select

                Case "41"
                    currentControl.Hide()
                    pmbC41.UpdateUC = readbuf
                    currentControl = pmbC41
                    pmbC41.Show()
                Case "42"
                    currentControl.Hide()
                    pmbC42.UpdateUC = readbuf
                    currentControl = pmbC42
                    pmbC42.Show()
                Case "43"
                    currentControl.Hide()
                    pmbC43.UpdateUC = readbuf
                    currentControl = pmbC43
                    pmbC43.Show()
                Case "44"
                    currentControl.Hide()
                    ' The family split for code 44 uses the same lists as code 40, so a device
                    ' shows either both M panels or both standard panels.
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "Manhattan"
                            pmbC44M.UpdateUC = readbuf
                            currentControl = pmbC44M
                            pmbC44M.Show()

                        Case "ManhattanSVID"
                            pmbC44M.UpdateUC = readbuf
                            currentControl = pmbC44M
                            pmbC44M.Show()

                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                            pmbC44.UpdateUC = readbuf
                            currentControl = pmbC44
                            pmbC44.Show()
                    End Select

                Case "45"
                    currentControl.Hide()
                    pmbC45.UpdateUC = readbuf
                    currentControl = pmbC45
                    pmbC45.Show()
                Case "46"
                    currentControl.Hide()
                    pmbC46.UpdateUC = readbuf
                    currentControl = pmbC46
                    pmbC46.Show()
                Case "47"
                    currentControl.Hide()
                    ' Code 47 repeats the split of codes 40 and 44 with the same family lists.
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "Manhattan"
                            pmbC47M.UpdateUC = readbuf
                            currentControl = pmbC47M
                            pmbC47M.Show()
                        Case "ManhattanSVID"
                            pmbC47M.UpdateUC = readbuf
                            currentControl = pmbC47M
                            pmbC47M.Show()
                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                            pmbC47.UpdateUC = readbuf
                            currentControl = pmbC47
                            pmbC47.Show()
                    End Select

                ' Codes 4A through 6B go back to the plain pattern, each passing readbuf to a
                ' single panel whatever the family.
                Case "4A"
                    currentControl.Hide()
                    pmbC4A.UpdateUC = readbuf
                    currentControl = pmbC4A
                    pmbC4A.Show()
                Case "4F"
                    currentControl.Hide()
                    pmbC4F.UpdateUC = readbuf
                    currentControl = pmbC4F
                    pmbC4F.Show()
                Case "50"
                    currentControl.Hide()
                    pmbC50.UpdateUC = readbuf
                    currentControl = pmbC50
                    pmbC50.Show()
                Case "51"
                    currentControl.Hide()
                    pmbC51.UpdateUC = readbuf
                    currentControl = pmbC51
                    pmbC51.Show()
                Case "55"
                    currentControl.Hide()
                    pmbC55.UpdateUC = readbuf
                    currentControl = pmbC55
                    pmbC55.Show()
                Case "56"
                    currentControl.Hide()
                    pmbC56.UpdateUC = readbuf
                    currentControl = pmbC56
                    pmbC56.Show()
                Case "58"
                    currentControl.Hide()
                    pmbC58.UpdateUC = readbuf
                    currentControl = pmbC58
                    pmbC58.Show()
                Case "59"
                    currentControl.Hide()
                    pmbC59.UpdateUC = readbuf
                    currentControl = pmbC59
                    pmbC59.Show()
                Case "5D"
                    currentControl.Hide()
                    pmbC5D.UpdateUC = readbuf
                    currentControl = pmbC5D
                    pmbC5D.Show()
                Case "5E"
                    currentControl.Hide()
                    pmbC5E.UpdateUC = readbuf
                    currentControl = pmbC5E
                    pmbC5E.Show()
                Case "5F"
                    currentControl.Hide()
                    pmbC5F.UpdateUC = readbuf
                    currentControl = pmbC5F
                    pmbC5F.Show()
                Case "60"
                    currentControl.Hide()
                    pmbC60.UpdateUC = readbuf
                    currentControl = pmbC60
                    pmbC60.Show()
                Case "61"
                    currentControl.Hide()
                    pmbC61.UpdateUC = readbuf
                    currentControl = pmbC61
                    pmbC61.Show()
                Case "62"
                    currentControl.Hide()
                    pmbC62.UpdateUC = readbuf
                    currentControl = pmbC62
                    pmbC62.Show()
                Case "63"
                    currentControl.Hide()
                    pmbC63.UpdateUC = readbuf
                    currentControl = pmbC63
                    pmbC63.Show()
                Case "64"
                    currentControl.Hide()
                    pmbC64.UpdateUC = readbuf
                    currentControl = pmbC64
                    pmbC64.Show()
                Case "65"
                    currentControl.Hide()
                    pmbC65.UpdateUC = readbuf
                    currentControl = pmbC65
                    pmbC65.Show()

                Case "6A"
                    currentControl.Hide()
                    pmbC6A.UpdateUC = readbuf
                    currentControl = pmbC6A
                    pmbC6A.Show()
                Case "6B"
                    currentControl.Hide()
                    pmbC6B.UpdateUC = readbuf
                    currentControl = pmbC6B
                    pmbC6B.Show()

                ' Status Command (PMBus 1.2)
                Case "78"
                    ' The status panels for 78 through 80 take readbuf, so their content depends
                    ' on isStandardPMBusCommand having allowed the copy; otherwise they receive
                    ' zeros.
                    currentControl.Hide()
                    pmbC78.UpdateUC = readbuf
                    currentControl = pmbC78
                    pmbC78.Show()
                Case "79"
                    currentControl.Hide()
                    pmbC79.UpdateUC = readbuf
                    currentControl = pmbC79
                    pmbC79.Show()

                Case "7A"
                    currentControl.Hide()
                    pmbC7A.UpdateUC = readbuf
                    currentControl = pmbC7A
                    pmbC7A.Show()
                Case "7B"
                    currentControl.Hide()
                    pmbC7B.UpdateUC = readbuf
                    currentControl = pmbC7B
                    pmbC7B.Show()
                Case "7C"
                    currentControl.Hide()
                    pmbC7C.UpdateUC = readbuf
                    currentControl = pmbC7C
                    pmbC7C.Show()
                Case "7D"
                    currentControl.Hide()
                    pmbC7D.UpdateUC = readbuf
                    currentControl = pmbC7D
                    pmbC7D.Show()
                Case "7E"
                    currentControl.Hide()
                    pmbC7E.UpdateUC = readbuf
                    currentControl = pmbC7E
                    pmbC7E.Show()
                Case "80"
                    currentControl.Hide()
                    pmbC80.UpdateUC = readbuf
                    currentControl = pmbC80
                    pmbC80.Show()
                ' A Visual Basic Case never falls through, so the empty cases for 86 and 87 end
                ' the Select and do not reach the body for 88 below.
                Case "86"
                Case "87"
                Case "88"
                    currentControl.Hide()
                    pmbC88.UpdateUC = readbuf
                    currentControl = pmbC88
                    pmbC88.Show()
                Case "89"
                    currentControl.Hide()
                    pmbC89.UpdateUC = readbuf
                    currentControl = pmbC89
                    pmbC89.Show()
                Case "8B"
                    currentControl.Hide()
                    pmbC8B.UpdateUC = readbuf
                    currentControl = pmbC8B
                    pmbC8B.Show()
                Case "8C"
                    currentControl.Hide()
                    pmbC8C.UpdateUC = readbuf
                    currentControl = pmbC8C
                    pmbC8C.Show()
                Case "8D"
                    currentControl.Hide()
                    pmbC8D.UpdateUC = readbuf
                    currentControl = pmbC8D
                    pmbC8D.Show()
                Case "8E"
                    currentControl.Hide()
                    pmbC8E.UpdateUC = readbuf
                    currentControl = pmbC8E
                    pmbC8E.Show()
                Case "94"
                    currentControl.Hide()
                    pmbC94.UpdateUC = readbuf
                    currentControl = pmbC94
                    pmbC94.Show()
                Case "96"
                    currentControl.Hide()
                    pmbC96.UpdateUC = readbuf
                    currentControl = pmbC96
                    pmbC96.Show()
                Case "97"
                    currentControl.Hide()
                    pmbC97.UpdateUC = readbuf
                    currentControl = pmbC97
                    pmbC97.Show()
                Case "98"
                    currentControl.Hide()
                    pmbC98.UpdateUC = readbuf
                    currentControl = pmbC98
                    pmbC98.Show()
                Case "99"
                    currentControl.Hide()
                    pmbC99.UpdateUC = readbuf
                    currentControl = pmbC99
                    pmbC99.Show()

                Case "9A"
                    currentControl.Hide()
                    pmbC9A.UpdateUC = readbuf
                    currentControl = pmbC9A
                    pmbC9A.Show()

                Case "9B"
                    currentControl.Hide()
                    pmbC9B.UpdateUC = readbuf
                    currentControl = pmbC9B
                    pmbC9B.Show()

                Case "9D"
                    currentControl.Hide()
                    pmbC9D.UpdateUC = readbuf
                    currentControl = pmbC9D
                    pmbC9D.Show()

                    ' MFR Specific Command
                Case "A3"
                    currentControl.Hide()
                    ' The A3 to A5 panels are refreshed with a parameterless UpdateUC, so they
                    ' ignore readbuf even when isStandardPMBusCommand allowed a copy.
                    pmbHA3.UpdateUC()
                    currentControl = pmbHA3
                    pmbHA3.Show()

                Case "A4"

                    currentControl.Hide()
                    pmbHA4.UpdateUC()
                    currentControl = pmbHA4
                    pmbHA4.Show()

                Case "A5"
                    currentControl.Hide()
                    pmbHA5.UpdateUC()
                    currentControl = pmbHA5
                    pmbHA5.Show()

                Case "AD"
                    ' AD and AE sit in the same range but still take readbuf, unlike the A3 to A5
                    ' panels just above.
                    currentControl.Hide()
                    pmbCAD.UpdateUC = readbuf
                    currentControl = pmbCAD
                    pmbCAD.Show()

                Case "AE"
                    currentControl.Hide()
                    pmbCAE.UpdateUC = readbuf
                    currentControl = pmbCAE
                    pmbCAE.Show()

                Case "B0"
                    currentControl.Hide()
                    pmbCB0.UpdateUC = readbuf
                    currentControl = pmbCB0
                    pmbCB0.Show()

                Case "B1"
                    currentControl.Hide()
                    pmbCB1.UpdateUC = readbuf
                    currentControl = pmbCB1
                    pmbCB1.Show()

                Case "C4"
                    ' Codes C4 through CF each pass readbuf to a matching CC panel; the
                    ' NumberOfBytes of the selected entry decides how many bytes they receive.
                    currentControl.Hide()
                    pmbCC4.UpdateUC = readbuf
                    currentControl = pmbCC4
                    pmbCC4.Show()

                Case "C5"
                    currentControl.Hide()
                    pmbCC5.UpdateUC = readbuf
                    currentControl = pmbCC5
                    pmbCC5.Show()

                Case "C6"
                    currentControl.Hide()
                    pmbCC6.UpdateUC = readbuf
                    currentControl = pmbCC6
                    pmbCC6.Show()

                Case "C7"
                    currentControl.Hide()
                    pmbCC7.UpdateUC = readbuf
                    currentControl = pmbCC7
                    pmbCC7.Show()

                Case "C8"
                    currentControl.Hide()
                    pmbCC8.UpdateUC = readbuf
                    currentControl = pmbCC8
                    pmbCC8.Show()

                Case "C9"
                    currentControl.Hide()
                    pmbCC9.UpdateUC = readbuf
                    currentControl = pmbCC9
                    pmbCC9.Show()

                Case "CA"
                    currentControl.Hide()
                    pmbCCA.UpdateUC = readbuf
                    currentControl = pmbCCA
                    pmbCCA.Show()

                Case "CB"
                    currentControl.Hide()
                    pmbCCB.UpdateUC = readbuf
                    currentControl = pmbCCB
                    pmbCCB.Show()

                Case "CC"
                    currentControl.Hide()
                    pmbCCC.UpdateUC = readbuf
                    currentControl = pmbCCC
                    pmbCCC.Show()

                Case "CD"
                    currentControl.Hide()
                    pmbCCD.UpdateUC = readbuf
                    currentControl = pmbCCD
                    pmbCCD.Show()

                Case "CE"
                    currentControl.Hide()
                    pmbCCE.UpdateUC = readbuf
                    currentControl = pmbCCE
                    pmbCCE.Show()

                Case "CF"
                    currentControl.Hide()
                    pmbCCF.UpdateUC = readbuf
                    currentControl = pmbCCF
                    pmbCCF.Show()

                Case "D1"
                    ' D1 uses the H panel with a parameterless refresh, while D3, D6, D7 and D9
                    ' around it use C panels fed from readbuf.
                    currentControl.Hide()
                    pmbHD1.UpdateUC()
                    currentControl = pmbHD1
                    pmbHD1.Show()

                Case "D2"
                    currentControl.Hide()
                    pmbDD2.UpdateUC()
                    currentControl = pmbDD2
                    pmbDD2.Show()
                Case "D3"
                    ' D3 passes readbuf even though the D2 and D4 panels on either side refresh
                    ' without it.
                    currentControl.Hide()
                    pmbCD3.UpdateUC = readbuf
                    currentControl = pmbCD3
                    pmbCD3.Show()

                Case "D4"
                    currentControl.Hide()
                    pmbDD4.UpdateUC()
                    currentControl = pmbDD4
                    pmbDD4.Show()

                Case "D5"
                    currentControl.Hide()
                    ' Code D5 maps to two different panels. The choice depends on the command name
                    ' and on Board.Customer or Board.UserLevel, so the same code can show either
                    ' panel. If neither condition matches, no new panel is shown.
                    If (Board.Customer = "TORRITIX" Or Board.UserLevel = "ICDESIGN") And _
                        PMBcommand(cboPMBcommand.SelectedIndex).Command = "PMBUS_SVID_OFFSET" Then
                        ' Because Hide has already run, a D5 entry that meets neither condition
                        ' leaves the area blank while currentControl keeps naming the hidden
                        ' panel.
                        pmbDD5.UpdateUC()
                        currentControl = pmbDD5
                        pmbDD5.Show()
                    ElseIf (Board.Customer = "IXVEVO" Or Board.UserLevel = "ICDESIGN") And _
                        PMBcommand(cboPMBcommand.SelectedIndex).Command = "PMBUS_SVID_VOUT_OFFSET" Then
                        ' When UserLevel is ICDESIGN both customer tests pass, so the command name
                        ' alone decides: PMBUS_SVID_OFFSET shows pmbDD5 and PMBUS_SVID_VOUT_OFFSET
                        ' shows pmbHD5.
                        pmbHD5.UpdateUC()
                        currentControl = pmbHD5
                        pmbHD5.Show()
                    End If

                Case "D6"
                    currentControl.Hide()
                    pmbCD6.UpdateUC = readbuf
                    currentControl = pmbCD6
                    pmbCD6.Show()

                Case "D7"
                    currentControl.Hide()
                    pmbCD7.UpdateUC = readbuf
                    currentControl = pmbCD7
                    pmbCD7.Show()

                Case "D8"
                    ' For the listed families, code D8 shows its panel only for the named customer
                    ' or user level. The Hide call sits inside that condition, so in every other
                    ' case the previous panel remains visible. All other families get the
                    ' readbuf-driven D8 panel unconditionally.
                    Select Case Device(SelectedDeviceIndex).Family
                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                            ' Or evaluates both comparisons here, and either one being true is
                            ' enough to switch to pmbDD8.
                            If Board.Customer = "TORRITIX" Or Board.UserLevel = "ICDESIGN" Then
                                currentControl.Hide()
                                pmbDD8.UpdateUC()
                                currentControl = pmbDD8
                                pmbDD8.Show()
                            End If
                        ' This branch covers Manhattan, ManhattanSVID and any family not listed
                        ' above. It always hides the old panel and shows pmbCD8 with readbuf.
                        Case Else
                            currentControl.Hide()
                            pmbCD8.UpdateUC = readbuf
                            currentControl = pmbCD8
                            pmbCD8.Show()
                    End Select

                Case "D9"
                    currentControl.Hide()
                    pmbCD9.UpdateUC = readbuf
                    currentControl = pmbCD9
                    pmbCD9.Show()
                ' Like 86 and 87, DA is an empty case and does not fall into the DB body that
                ' follows.
                Case "DA"

                ' PMBus 1.2 Standard Command
                Case "DB"
                    ' DB, DC and DD each pass readbuf to their C panel, whatever the device family
                    ' or user level.
                    currentControl.Hide()
                    pmbCDB.UpdateUC = readbuf
                    currentControl = pmbCDB
                    pmbCDB.Show()
                Case "DC"
                    currentControl.Hide()
                    pmbCDC.UpdateUC = readbuf
                    currentControl = pmbCDC
                    pmbCDC.Show()

                Case "DD"
                    currentControl.Hide()
                    pmbCDD.UpdateUC = readbuf
                    currentControl = pmbCDD
                    pmbCDD.Show()

                Case "E0"
                    ' E0 through F0 all use the parameterless refresh, so nothing copied into
                    ' readbuf reaches these panels.
                    currentControl.Hide()
                    pmbHE0.UpdateUC()
                    currentControl = pmbHE0
                    pmbHE0.Show()

                Case "E1"
                    currentControl.Hide()
                    pmbHE1.UpdateUC()
                    currentControl = pmbHE1
                    pmbHE1.Show()

                Case "E2"
                    currentControl.Hide()
                    pmbHE2.UpdateUC()
                    currentControl = pmbHE2
                    pmbHE2.Show()

                Case "E3"
                    currentControl.Hide()
                    pmbHE3.UpdateUC()
                    currentControl = pmbHE3
                    pmbHE3.Show()

                Case "E4"
                    currentControl.Hide()
                    pmbHE4.UpdateUC()
                    currentControl = pmbHE4
                    pmbHE4.Show()

                Case "E5"
                    currentControl.Hide()
                    pmbHE5.UpdateUC()
                    currentControl = pmbHE5
                    pmbHE5.Show()

                Case "E6"
                    currentControl.Hide()
                    pmbHE6.UpdateUC()
                    currentControl = pmbHE6
                    pmbHE6.Show()

                Case "E7"
                    currentControl.Hide()
                    pmbHE7.UpdateUC()
                    currentControl = pmbHE7
                    pmbHE7.Show()

                Case "E8"
                    currentControl.Hide()
                    pmbHE8.UpdateUC()
                    currentControl = pmbHE8
                    pmbHE8.Show()

                Case "E9"
                    currentControl.Hide()
                    pmbHE9.UpdateUC()
                    currentControl = pmbHE9
                    pmbHE9.Show()

                Case "EA"
                    currentControl.Hide()
                    pmbHEA.UpdateUC()
                    currentControl = pmbHEA
                    pmbHEA.Show()

                Case "EB"
                    currentControl.Hide()
                    pmbHEB.UpdateUC()
                    currentControl = pmbHEB
                    pmbHEB.Show()

                Case "EC"
                    currentControl.Hide()
                    pmbHEC.UpdateUC()
                    currentControl = pmbHEC
                    pmbHEC.Show()

                Case "ED"
                    currentControl.Hide()
                    pmbHED.UpdateUC()
                    currentControl = pmbHED
                    pmbHED.Show()

                Case "EE"
                    currentControl.Hide()
                    pmbHEE.UpdateUC()
                    currentControl = pmbHEE
                    pmbHEE.Show()

                Case "EF"
                    currentControl.Hide()
                    pmbHEF.UpdateUC()
                    currentControl = pmbHEF
                    pmbHEF.Show()

                Case "F0"
                    currentControl.Hide()
                    pmbHF0.UpdateUC()
                    currentControl = pmbHF0
                    pmbHF0.Show()

                ' Vmax
                Case "F3"
                    ' F3 through FC show the DF panels, again without readbuf; codes F4 and F5
                    ' have no Case.
                    currentControl.Hide()
                    pmbDF3.UpdateUC()
                    currentControl = pmbDF3
                    pmbDF3.Show()

                Case "F6"
                    currentControl.Hide()
                    pmbDF6.UpdateUC()
                    currentControl = pmbDF6
                    pmbDF6.Show()

                Case "F7"
                    currentControl.Hide()
                    pmbDF7.UpdateUC()
                    currentControl = pmbDF7
                    pmbDF7.Show()

                Case "F8"
                    currentControl.Hide()
                    pmbDF8.UpdateUC()
                    currentControl = pmbDF8
                    pmbDF8.Show()

                Case "F9"
                    currentControl.Hide()
                    pmbDF9.UpdateUC()
                    currentControl = pmbDF9
                    pmbDF9.Show()

                Case "FA"
                    currentControl.Hide()
                    pmbDFA.UpdateUC()
                    currentControl = pmbDFA
                    pmbDFA.Show()

                Case "FB"
                    currentControl.Hide()
                    pmbDFB.UpdateUC()
                    currentControl = pmbDFB
                    pmbDFB.Show()

                Case "FC"
                    currentControl.Hide()
                    pmbDFC.UpdateUC()
                    currentControl = pmbDFC
                    pmbDFC.Show()

                ' FD, FE and FF end the Select with no action, the same outcome as a code that has
                ' no Case at all.
                Case "FD"
                Case "FE"
                Case "FF"
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Toggles between the two orders for the currently selected device's family. Each load sets
    ''' the button text itself and reselects the first item.
    ''' </summary>
    Private Sub btnSortCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortCommand.Click
        ' The button text doubles as the order flag. "123" means the numeric list is showing, so a
        ' click loads the name-ordered list; any other text loads the numeric list.
        If btnSortCommand.Text = "123" Then
            ' load sorted PMBus command
            btnSortCommand.Text = "A-Z"
            ' The list is rebuilt from the currently selected device's family, so switching order
            ' also resets the selection to the first command.
            LoadPMBusCommandSorted(Device(SelectedDeviceIndex).Family)
        Else

            ' load standard PMBus command
            btnSortCommand.Text = "123"
            ' LoadPMBusCommand sets the text to "123" itself, so the assignment just above leaves
            ' the same result either way.
            LoadPMBusCommand(Device(SelectedDeviceIndex).Family)

        End If

    End Sub
End Class
