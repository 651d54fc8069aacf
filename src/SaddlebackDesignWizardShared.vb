''' <summary>
''' What the two Saddleback design wizards (SaddlebackDesignWizard, SaddlebackR1DesignWizard) share: the
''' configuration checker's register checks, the checker report and correction, and the design summary lists.
''' A wizard starts a check run with BeginChecks(its buffer reader); the checks collect into CheckErrors and
''' CheckWarnings.
''' </summary>
Friend Module SaddlebackDesignWizardShared

    Private checkRead As Func(Of stRegisterList, Integer)
    Public CheckErrors As New List(Of stCheckerList)
    Public CheckWarnings As New List(Of stCheckerList)

    ''' <summary>
    ''' Each check run gets new lists instead of clearing the old ones, so a list a caller kept from
    ''' an earlier run keeps its items. Every Check* sub reads registers through checkRead, so this
    ''' must be called before any check.
    ''' </summary>
    Public Sub BeginChecks(read As Func(Of stRegisterList, Integer))
        checkRead = read
        CheckErrors = New List(Of stCheckerList)
        CheckWarnings = New List(Of stCheckerList)
    End Sub

    ''' <summary>Lists the errors, and the warnings with a tick box each (ticked when checkAll is).</summary>
    Public Sub ShowCheckerReport(errors As List(Of stCheckerList), warnings As List(Of stCheckerList), lvwErrorItems As ListView, lvwWarningItems As ListView, checkAll As CheckBox)
        ' Error rows show the register name first, then the current value, the suggested value and
        ' the reason.
        lvwErrorItems.Items.Clear()
        For Each e In errors
            Dim item As ListViewItem = lvwErrorItems.Items.Add(e.Register.Name)
            item.SubItems.Add(e.Value.ToString)
            item.SubItems.Add(e.NewValue.ToString)
            item.SubItems.Add(e.Explained)
        Next
        ' Warning rows get an empty first column that holds the tick box, so their other columns
        ' sit one place to the right of the error rows.
        lvwWarningItems.CheckBoxes = True
        lvwWarningItems.Items.Clear()
        For Each w In warnings
            Dim item As ListViewItem = lvwWarningItems.Items.Add("")
            item.SubItems.Add(w.Register.Name)
            item.SubItems.Add(w.Value.ToString)
            item.SubItems.Add(w.NewValue.ToString)
            item.SubItems.Add(w.Explained)
            ' Each tick copies checkAll only at the moment the list is built. RunConfigCorrection
            ' later reads the ticks by row index, so the rows must stay in the same order as the
            ' warnings list.
            item.Checked = checkAll.Checked
        Next
    End Sub

    ''' <summary>Puts the suggested value of every error item and of every ticked warning item in the design.</summary>
    Public Sub RunConfigCorrection(errors As List(Of stCheckerList), warnings As List(Of stCheckerList), lvwWarningItems As ListView, update As Action(Of stRegisterList, Integer))
        ' Error items are applied without asking. Only warnings depend on the user's ticks.
        For Each e In errors
            update(e.Register, e.NewValue)
        Next
        ' Warnings are matched to list rows by position. The guard skips any warning that has no
        ' row, for example when the list view holds fewer rows than the warnings passed in.
        For i As Integer = 0 To warnings.Count - 1
            If i < lvwWarningItems.Items.Count AndAlso lvwWarningItems.Items(i).Checked Then update(warnings(i).Register, warnings(i).NewValue)
        Next
    End Sub

    ''' <summary>
    ''' A check passes only when the raw register value is strictly greater than regLowerLimit.
    ''' Example: with a limit of 10, a value of 10 fails and records suggestedValue as the new
    ''' value.
    ''' </summary>
    Public Sub CheckRegisterRangeGreater(register As stRegisterList, regLowerLimit As Integer, suggestedValue As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        'Get Register Value
        Dim registerValue As Integer
        registerValue = checkRead(register)

        ' The empty Then branch is the passing case.
        If registerValue > regLowerLimit Then
        Else
            Dim tmpSuggestedValue As Integer = suggestedValue

            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = tmpSuggestedValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            ' isError defaults to False, so a check reports a warning unless the caller marks it
            ' as an error.
            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If 'Register's Value within range?
    End Sub

    ''' <summary>
    ''' The check accepts either of the two values. On a mismatch it always suggests correctValue1.
    ''' Example: with correct values 0 and 2, a value of 1 records "0".
    ''' </summary>
    Public Sub CheckRegisterValues(register As stRegisterList, correctValue1 As Integer, correctValue2 As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        'Check if register value is the one of the correct values if it is different from the correct value 
        Dim registerValue As Integer = &H0
        registerValue = checkRead(register)
        If (registerValue <> correctValue1) And (registerValue <> correctValue2) Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = correctValue1.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If
    End Sub

    Public Sub CheckRegisterValue(register As stRegisterList, correctValue As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        Dim registerValue As Integer = &H0
        registerValue = checkRead(register)
        'Check if register value is equal to correctValue
        If registerValue <> correctValue Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = correctValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The bounds are inclusive, and a failing value is clamped to the nearer bound. Example: with
    ''' min 4 and max 10, a value of 12 records "10" and a value of 1 records "4".
    ''' </summary>
    Public Sub CheckRegisterRange(register As stRegisterList, min As Integer, max As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        'Check if the register value is within min and max
        Dim registerValue As Integer = &H0
        registerValue = checkRead(register)
        If registerValue < min Or registerValue > max Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString


            ' Inside this If the value is outside the range, so one of the first two branches
            ' always sets NewValue.
            If registerValue < min Then
                stItem.NewValue = min.ToString
            ElseIf registerValue > max Then
                stItem.NewValue = max.ToString
            Else
                'do nothing
            End If

            stItem.Explained = reason
            stItem.Warning = ""
            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The check passes when the register equals value or lies within min to max. The suggestion is
    ''' always the nearer bound, never value itself. Example: with value 0, min 4 and max 10, a
    ''' register of 0 passes, while 2 records "4".
    ''' </summary>
    Public Sub CheckValueOrRange(register As stRegisterList, value As Integer, min As Integer, max As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        Dim registerValue As Integer = &H0
        registerValue = checkRead(register)
        If (registerValue <> value) And (registerValue < min Or registerValue > max) Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString

            If registerValue < min Then
                stItem.NewValue = min.ToString
            ElseIf registerValue > max Then
                stItem.NewValue = max.ToString
            Else
                'do nothing
            End If

            stItem.Explained = reason
            stItem.Warning = ""
            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other checks, this one compares decoded Linear11 numbers rather than raw
    ''' integers. Both the register word and regUpperLimit are split into a 5-bit exponent and a
    ''' mantissa before they are compared.
    ''' </summary>
    Public Sub CheckRegisterRangeSmaller(register As stRegisterList, regUpperLimit As Integer, suggestedValue As Integer, Optional reason As String = "", Optional isError As Boolean = False)
        Dim buffStr As String
        Dim xponent As Integer
        Dim mantissa As Integer
        Dim buffDec As Single

        Dim regUpperLimitStr As String
        Dim xponent2 As Integer
        Dim mantissa2 As Integer
        Dim regUpperLimitDec As Single

        'Get Register Value
        Dim registerValue As Integer
        registerValue = checkRead(register)

        '--------------------------------------------------------------
        'Convert register to Linear11 floating point numeric value
        '--------------------------------------------------------------
        buffStr = Int2Bin(registerValue, -1)
        ' The first five characters of the binary string are read as the exponent with the True
        ' flag, and the rest as the mantissa with the False flag.
        xponent = Bin2Int(buffStr.Substring(0, 5), True)
        mantissa = Bin2Int(buffStr.Substring(5), False)
        ' VB's ^ operator works in Double, so a negative exponent gives a fraction. Example:
        ' exponent -2 and mantissa 40 give 40 * 0.25 = 10.
        buffDec = CType(mantissa * (2 ^ xponent), Single)

        '--------------------------------------------------------------
        'Convert regUpperLimit to Linear11 floating point numeric value
        '--------------------------------------------------------------
        regUpperLimitStr = Int2Bin(regUpperLimit, -1)
        xponent2 = Bin2Int(regUpperLimitStr.Substring(0, 5), True)
        mantissa2 = Bin2Int(regUpperLimitStr.Substring(5), False)
        regUpperLimitDec = CType(mantissa2 * (2 ^ xponent2), Single)

        ' The comparison is strict, so a decoded value equal to the limit fails. Because decoded
        ' values are compared, a word with a larger raw integer can still pass if its decoded
        ' number is smaller.
        If buffDec < regUpperLimitDec Then
        Else
            Dim tmpSuggestedValue As Integer = suggestedValue

            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            ' suggestedValue is stored exactly as passed, as a register word, and is not
            ' re-encoded here.
            stItem.NewValue = tmpSuggestedValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                CheckErrors.Add(stItem)
            Else                'isError=False --> warning
                CheckWarnings.Add(stItem)
            End If
        End If 'Register's Value within range?
    End Sub

    ''' <summary>
    ''' The sub walks the designer table row by row and builds one flat list. It inserts a header
    ''' row whenever the register type (column 1) differs from the previous row's type, then adds
    ''' the register's own row. Afterwards it sends each row to the Common, Loop 1 or Loop 2 view
    ''' according to the rail type in column 0.
    ''' </summary>
    Public Sub GenerateDesignSummaryList(regDesigner(,) As String, read As Func(Of stRegisterList, Integer), decode As Func(Of stRegisterList, String), decodePMBus As Func(Of stRegisterList, String), pmbusList() As String,
                                         lvwCommonRegDecode As ListView, lvwLoop1RegDecode As ListView, lvwLoop2RegDecode As ListView, nudLoop2Phases As NumericUpDown, tabRegList As TabControl, lblDesignSummaryLoop2Note As Label)

        ' The list has a fixed size of 1001 rows. An index error from filling it is swallowed by
        ' the empty Catch, which stops the walk; the rows gathered up to that point are still
        ' shown.
        Dim regDecodeList(1000, 3) As String
        Dim regDecodeListBuffer(500, 7) As String
        Dim tmpRegister As stRegisterList
        Dim regName1 As String = ""
        Dim regName2 As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim lsRegDecodeList As ListViewItem

        Array.Clear(regDecodeList, 0, regDecodeList.Length)
        i = 0
        j = 0

        Dim noRegInDesign As Integer = 0

        regDecodeListBuffer = regDesigner
        ' The table is taken to have eight columns, so its row count is the element count divided
        ' by 8. Example: 3200 elements give 400 rows.
        noRegInDesign = regDecodeListBuffer.Length / 8

        Try
            While i < noRegInDesign
                regName1 = regDecodeListBuffer(i, 1)
                If regName1 <> "PMBus" Then   ' The register is not PMBus type (e.g. OnChip, LUT, ...)
                    ' regName2 holds the previous row's type. Every run of equal types therefore
                    ' gets one header, and a type that comes back later gets another header.
                    If regName1 <> regName2 Then
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 1)                     'Reg Type
                        regDecodeList(j, 1) = ""                                            'Reg Value HEX (to be filled later)
                        regDecodeList(j, 2) = ""                                            'Reg Description (to be filled later)
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    tmpRegister = SetRegister(regDecodeListBuffer(i, 3), regDecodeListBuffer(i, 4), regDecodeListBuffer(i, 5), regDecodeListBuffer(i, 6))
                    regDecodeList(j, 0) = regDecodeListBuffer(i, 2)                         'Reg Full Name
                    ' The Integer from read is stored as decimal text. PMBus rows instead get
                    ' padded hex.
                    regDecodeList(j, 1) = read(tmpRegister)                       'Reg Value HEX 
                    regDecodeList(j, 2) = decode(tmpRegister)         'Reg Description DEC 
                    regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                         'Rail Type
                    regName2 = regName1
                    j = j + 1
                Else    'The register is PMBus type
                    If regName1 <> regName2 Then
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 1)                     'Reg Type
                        regDecodeList(j, 1) = ""                                            'Reg Value HEX (to be filled later)
                        regDecodeList(j, 2) = ""                                            'Reg Description (to be filled later)
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    ' A PMBus row appears only if its column-3 entry is in pmbusList. The type's
                    ' header is added even when no row of that type passes this test.
                    If pmbusList.Contains(regDecodeListBuffer(i, 3)) Then
                        tmpRegister = SetRegister(regDecodeListBuffer(i, 3), regDecodeListBuffer(i, 4), regDecodeListBuffer(i, 5), regDecodeListBuffer(i, 6))
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 2)                         'Reg Full Name
                        ' Example: a read of &H1A3 is shown as "0x01A3".
                        regDecodeList(j, 1) = "0x" & Hex(read(tmpRegister)).PadLeft(4, "0"c)    'Reg Value HEX               
                        regDecodeList(j, 2) = decodePMBus(tmpRegister)                 'Reg Description DEC
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    ' regName2 advances even for a PMBus row that was filtered out, so no second
                    ' header appears for the same type.
                    regName2 = regName1
                End If

                i = i + 1
            End While
        Catch ex As Exception

        End Try

        ' j now indexes the last filled row. If nothing was filled, j is -1 and the loop below
        ' does not run.
        j = j - 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        Dim alternatingColors() As Color = {Color.White, Color.LightGray}

        For i = 0 To j
            Select Case regDecodeList(i, 3)
                Case "Common"
                    lsRegDecodeList = lvwCommonRegDecode.Items.Add(regDecodeList(i, 0))
                Case "Loop0"
                    lsRegDecodeList = lvwLoop1RegDecode.Items.Add(regDecodeList(i, 0))
                ' Rail type "Loop1" goes to the Loop 2 view, and "Loop0" to the Loop 1 view.
                Case "Loop1"
                    If nudLoop2Phases.Value <> 0 Then
                        lsRegDecodeList = lvwLoop2RegDecode.Items.Add(regDecodeList(i, 0))
                    End If
            End Select

            lsRegDecodeList.SubItems.Add(regDecodeList(i, 1))
            lsRegDecodeList.SubItems.Add(regDecodeList(i, 2))

            ' Header rows are the ones with an empty value, and they are coloured YellowGreen.
            ' Other rows alternate colour by i Mod 2, which is the index in the combined list, so
            ' inside one view the alternation can repeat a colour.
            If regDecodeList(i, 1) = "" Then
                lsRegDecodeList.SubItems.Item(0).BackColor = Color.YellowGreen
                lsRegDecodeList.SubItems.Item(1).BackColor = Color.YellowGreen
                lsRegDecodeList.SubItems.Item(2).BackColor = Color.YellowGreen
            Else
                lsRegDecodeList.SubItems.Item(0).BackColor = alternatingColors(i Mod 2)
                lsRegDecodeList.SubItems.Item(1).BackColor = alternatingColors(i Mod 2)
                lsRegDecodeList.SubItems.Item(2).BackColor = alternatingColors(i Mod 2)
            End If


        Next

        If nudLoop2Phases.Value = 0 Then
            ' Tab page 2 shows Loop 2. With no loop-2 phases its caption becomes "N/A" and the
            ' note is shown.
            tabRegList.TabPages.Item(2).Text = "N/A"
            lblDesignSummaryLoop2Note.Visible = True
        Else
            tabRegList.TabPages.Item(2).Text = "Loop 2"
            lblDesignSummaryLoop2Note.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Before a design replaces the selected device, it takes over the device's identity (addresses, link
    ''' state, name), so the device can still be reached after Write to GUI/Device.
    ''' </summary>
    Public Sub KeepDeviceIdentity(design As DeviceClass, device As DeviceClass)
        ' When design and device are the same object there is nothing to copy.
        If design Is device Then Exit Sub
        design.i2cAddress = device.i2cAddress : design.i2cOK = device.i2cOK : design.DeviceText = device.DeviceText
        design.I2CAddressOffset = device.I2CAddressOffset : design.PMBusAddressOffset = device.PMBusAddressOffset : design.UserInputAddrOffset = device.UserInputAddrOffset
        ' Loop data is copied only up to the shorter of the two LoopNumber lists. Example: a
        ' design with two loops and a device with one copies loop 0 only, and the design's loop 1
        ' is left as it was.
        For i As Integer = 0 To Math.Min(design.LoopNumber.Count, device.LoopNumber.Count) - 1
            design.LoopNumber(i).PMBusAddress = device.LoopNumber(i).PMBusAddress : design.LoopNumber(i).PMBusOK = device.LoopNumber(i).PMBusOK
            design.LoopNumber(i).LoopText = device.LoopNumber(i).LoopText
        Next
    End Sub

End Module
