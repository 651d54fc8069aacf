Imports System.IO

''' <summary>
''' Register map of one device, shared by the families' *RegisterMapUC controls: the fields of the
''' family's register designer table in a tree, and Device(SelectedDeviceIndex).Buffer as a grid of
''' 16 bytes a row. A family class sets its table and overrides the device reads and writes.
''' Values that differ from the last synced copy are coloured.
''' </summary>
Public Class RegisterMapGridUC

    ''' <summary>Rows {section, group, title, field, address, offset, length, help}.</summary>
    Protected RegDesigner As String(,)
    ''' <summary>
    ''' Keeps a device's register bytes, a tree of named bit fields and a hex grid in step, and
    ''' colours grid bytes that differ from the copy last known to be on the device. A family
    ''' control calls SetRegisterTable from its constructor; that builds the grid rows, takes the
    ''' synced copy, fills the tree and paints the grid. Every edit goes into
    ''' Device(SelectedDeviceIndex).Buffer first and is then written through the overridable device
    ''' members, whose result 0 marks success and updates the synced copy. Loading and saving go
    ''' through LoadMap and SaveMap, by default LoadRegisterFile.
    ''' </summary>
    Protected AddressIsHex As Boolean
    ''' <summary>True where fields sit in 16-bit registers at even addresses.</summary>
    Protected WordRegisters As Boolean
    Protected MapSize As Integer = 256
    Protected FamilyName As String = ""
    Private syncedValues() As String
    Private selectedRow As Integer = -1

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The order matters: rows must exist before RefreshRegMap writes into cells, and the synced
    ''' copy is taken before the first paint so no byte starts out yellow. There is one row per 16
    ''' bytes, so a size of 3072 gives 192 rows labelled 0000 to 0BF0.
    ''' </summary>
    Protected Sub SetRegisterTable(ByVal table As String(,), ByVal addressHex As Boolean, ByVal wordWide As Boolean, ByVal size As Integer, ByVal family As String)
        RegDesigner = table
        AddressIsHex = addressHex
        WordRegisters = wordWide
        MapSize = size
        FamilyName = family
        dgvRegMap.Rows.Clear()
        For r As Integer = 0 To MapSize \ 16 - 1
            dgvRegMap.Rows.Add(Hex(r * 16).PadLeft(4, "0"c))
        Next
        SyncingRegisterValues()
        AddRegTreeNode()
        RefreshRegMap()
    End Sub

#Region "Members the device controls call"
    Public Sub RefreshRegMap()
        RefreshRegMapColor()
    End Sub

    ''' <summary>Shows Buffer and colours every byte that differs from the last synced copy.</summary>
    Public Sub RefreshRegMapColor()
        ' With no device there is no Buffer to show, and syncedValues may still be Nothing.
        If Device.Count = 0 Then Exit Sub
        For a As Integer = 0 To MapSize - 1
            ' Column 0 holds the row's address label, so byte 26 (&H1A) lands in row 1, column 11.
            Dim cell As DataGridViewCell = dgvRegMap.Item(a Mod 16 + 1, a \ 16)
            Dim value As String = Device(SelectedDeviceIndex).Buffer(a)
            cell.Value = value
            If syncedValues IsNot Nothing AndAlso syncedValues(a) <> value Then
                cell.Style.BackColor = Color.Yellow
            Else
                cell.Style.BackColor = Color.White
            End If
        Next
        ShowField()
    End Sub

    ''' <summary>Takes Buffer as the values the device holds, so none shows as changed.</summary>
    Public Sub SyncingRegisterValues()
        ' syncedValues stays Nothing when no device exists; RefreshRegMapColor then colours
        ' nothing.
        If Device.Count = 0 Then Exit Sub
        syncedValues = New String(MapSize - 1) {}
        For a As Integer = 0 To MapSize - 1
            syncedValues(a) = Device(SelectedDeviceIndex).Buffer(a)
        Next
    End Sub

    Public Sub AddRegTreeNode()
        trvRegMap.Nodes.Clear()
        If RegDesigner Is Nothing Then Exit Sub
        For i As Integer = 0 To RegDesigner.GetUpperBound(0)
            ' Rows that share a group name (column 1) are merged under one group node. Each leaf
            ' is keyed by field name, shows the title and carries its table row index in Tag;
            ' group nodes have no Tag.
            Dim groupName As String = RegDesigner(i, 1)
            Dim groupNode As TreeNode
            If trvRegMap.Nodes.ContainsKey(groupName) Then
                groupNode = trvRegMap.Nodes(groupName)
            Else
                groupNode = trvRegMap.Nodes.Add(groupName, groupName)
            End If
            groupNode.Nodes.Add(RegDesigner(i, 3), RegDesigner(i, 2)).Tag = i
        Next
    End Sub
#End Region

#Region "Fields"
    Protected Function FieldRegister(ByVal row As Integer) As stRegisterList
        Dim address As Integer
        ' Column 4 is parsed in the table's base, so "20" is address 20 when AddressIsHex is False
        ' and 32 when it is True.
        If AddressIsHex Then
            address = Convert.ToInt32(RegDesigner(row, 4), 16)
        Else
            address = CInt(RegDesigner(row, 4))
        End If
        Return New stRegisterList(RegDesigner(row, 3), address, CInt(RegDesigner(row, 5)), CInt(RegDesigner(row, 6)))
    End Function

    Private Sub ShowField()
        If selectedRow < 0 Or Device.Count = 0 Then Exit Sub
        Dim reg As stRegisterList = FieldRegister(selectedRow)
        ' The bit range is shown inclusive: offset 3 and length 4 give [3:6].
        lblField.Text = reg.Name & "  0x" & Hex(reg.Address).PadLeft(4, "0"c) & " [" & reg.Offset & ":" & (reg.Offset + reg.Length - 1) & "]"
        If WordRegisters Then
            txtFieldValue.Text = GetWordRegisterValue(SelectedDeviceIndex, reg).ToString
        Else
            txtFieldValue.Text = GetRegisterValue(SelectedDeviceIndex, reg).ToString
        End If
        txtHelp.Text = RegDesigner(selectedRow, 7)
    End Sub

    Private Sub trvRegMap_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvRegMap.AfterSelect
        ' Group nodes carry no Tag and select no field.
        If e.Node.Tag Is Nothing Then Exit Sub
        selectedRow = CInt(e.Node.Tag)
        ShowField()
    End Sub

    Private Sub btnApplyField_Click(sender As Object, e As EventArgs) Handles btnApplyField.Click
        Dim value As Integer
        If selectedRow < 0 OrElse Not Integer.TryParse(txtFieldValue.Text, value) Then Exit Sub
        Dim reg As stRegisterList = FieldRegister(selectedRow)
        ' A field of Length bits holds 0 to 2^Length - 1, so a 4-bit field accepts 0 to 15.
        If value < 0 Or value > 2 ^ reg.Length - 1 Then
            MsgBox("Enter a value from 0 to " & (2 ^ reg.Length - 1).ToString & ".")
            Exit Sub
        End If
        ' The new value is merged into Buffer at the field's bits before the register is written,
        ' so the grid and the device see the same bytes.
        If WordRegisters Then
            UpdateWordRegisterValue(SelectedDeviceIndex, reg, value)
        Else
            UpdateRegisterValue(reg, value)
        End If
        WriteAndShow(reg.Address)
    End Sub

    Private Sub chkExpandAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpandAll.CheckedChanged
        If chkExpandAll.Checked Then
            trvRegMap.ExpandAll()
        Else
            trvRegMap.CollapseAll()
        End If
    End Sub
#End Region

#Region "Grid"
    Private Sub dgvRegMap_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRegMap.CellEndEdit
        If e.ColumnIndex < 1 Then Exit Sub
        ' The address comes from the cell position, the inverse of the mapping in
        ' RefreshRegMapColor.
        Dim address As Integer = e.RowIndex * 16 + e.ColumnIndex - 1
        Dim text As String = CStr(dgvRegMap.Item(e.ColumnIndex, e.RowIndex).Value)
        Dim value As Integer
        ' At most two hex digits are accepted, so a value never exceeds one byte; "a" is stored as
        ' "0A". Any other text makes RefreshRegMapColor put the Buffer value back into the cell.
        If text IsNot Nothing AndAlso text.Length <= 2 AndAlso Integer.TryParse(text, Globalization.NumberStyles.HexNumber, Nothing, value) Then
            Device(SelectedDeviceIndex).Buffer(address) = Hex(value).PadLeft(2, "0"c)
            WriteAndShow(address)
        Else
            RefreshRegMapColor()
        End If
    End Sub

    ''' <summary>Writes the register that holds address and shows the result.</summary>
    Private Sub WriteAndShow(ByVal address As Integer)
        Dim result As Integer = WriteRegister(address)
        If result = 0 Then
            ' The device now holds the written bytes.
            Dim first As Integer = If(WordRegisters, address - address Mod 2, address)
            For a As Integer = first To If(WordRegisters, first + 1, first)
                syncedValues(a) = Device(SelectedDeviceIndex).Buffer(a)
            Next
        End If
        ShowStatus(result)
        RefreshRegMapColor()
    End Sub

    Private Sub ShowStatus(ByVal result As Integer)
        ' Results come from the family's device members: 0 is success, -1 and any other value
        ' select one of two hardware messages.
        Select Case result
            Case 0
                lblStatus.Text = "Ready"
                lblStatus.ForeColor = Color.Black
            Case -1
                lblStatus.Text = "Check USB cable connections"
                lblStatus.ForeColor = Color.Red
            Case Else
                lblStatus.Text = "Check device Vcc and i2c"
                lblStatus.ForeColor = Color.Red
        End Select
    End Sub
#End Region

#Region "Buttons"
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim result As Integer = ReadDevice()
        ShowStatus(result)
        ' Colours are computed before the synced copy is renewed, so after a successful read any
        ' byte the read changed still shows yellow until the next refresh.
        RefreshRegMapColor()
        If result = 0 Then SyncingRegisterValues()
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim result As Integer = WriteDevice()
        ShowStatus(result)
        ' The synced copy is renewed before painting, so after a successful write every byte shows
        ' white.
        If result = 0 Then SyncingRegisterValues()
        RefreshRegMapColor()
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "3-Column Config File (*.txt)|*.txt|All files (*.*)|*.*"
        If ofd.ShowDialog = DialogResult.OK Then
            Dim regs() As String = LoadMap(ofd)
            If regs IsNot Nothing Then
                ' Loaded values replace Buffer without renewing the synced copy, so bytes that
                ' differ from the device show yellow until they are written.
                For a As Integer = 0 To MapSize - 1
                    Device(SelectedDeviceIndex).Buffer(a) = regs(a)
                Next
                Device(SelectedDeviceIndex).ConfigFile = ofd.FileName
                RefreshRegMapColor()
            End If
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "txt"
        sfd.Filter = "3-Column Config File (*.txt)|*.txt|All files (*.*)|*.*"
        sfd.OverwritePrompt = True
        If sfd.ShowDialog = DialogResult.OK Then
            SaveMap(sfd)
        End If
    End Sub
#End Region

#Region "Family members"
    ''' <summary>
    ''' The defaults return 0, which ShowStatus and the callers treat as a successful device access.
    ''' </summary>
    Protected Overridable Function ReadDevice() As Integer
        Return 0
    End Function

    Protected Overridable Function WriteDevice() As Integer
        Return 0
    End Function

    Protected Overridable Function WriteRegister(ByVal address As Integer) As Integer
        Return 0
    End Function

    Protected Overridable Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadRegisterFile(SelectedDeviceIndex, fd, MapSize, FamilyName)
    End Function

    Protected Overridable Sub SaveMap(ByVal fd As FileDialog)
    End Sub
#End Region

    ''' <summary>
    ''' Reads a config file of lines "ADDR DATA [MASK]" after "//" comment lines. Where a
    ''' "//CRC32 : 0x" line is present, it covers every line after it. Registers the file does not
    ''' name keep the device's values. Returns Nothing when the file is refused.
    ''' </summary>
    Public Shared Function LoadRegisterFile(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog, ByVal size As Integer, ByVal family As String) As String()
        ' Takes the path from the dialog and parses it with the overload below.
        Return LoadRegisterFile(deviceIndex, targetFile.FileName, size, family)
    End Function

    Public Shared Function LoadRegisterFile(ByVal deviceIndex As Integer, ByVal fileName As String, ByVal size As Integer, ByVal family As String) As String()
        ' Starting from a copy of the device's Buffer is what lets registers the file does not
        ' name keep their current values.
        Dim regs As String() = New String(size - 1) {}
        For i As Integer = 0 To size - 1
            regs(i) = Device(deviceIndex).Buffer(i)
        Next
        Try
            Dim lines() As String = File.ReadAllLines(fileName)
            Dim crcLine As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("//CRC32 :"))
            If crcLine >= 0 Then
                ' Substring(12) skips the twelve characters of "//CRC32 : 0x" and keeps the hex
                ' digits. The checksum covers every non-empty line after the CRC line, and a
                ' stored value of 00000000 skips the check.
                Dim sCRC32 As String = lines(crcLine).Substring(12).Trim
                Dim covered() As String = lines.Skip(crcLine + 1).Where(Function(l) l <> "").ToArray
                If sCRC32 <> "00000000" And sCRC32 <> Hex(CalculateCRC32(covered, covered.Length)).PadLeft(8, "0"c) Then
                    MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                    Return Nothing
                End If
            End If
            For Each line As String In lines
                If line.StartsWith("//") Then
                    ' The family is the text after the first colon of any comment line mentioning
                    ' "Device Family". A mismatch refuses the whole file, even if data lines
                    ' before it have already been parsed.
                    If line.Contains("Device Family") AndAlso line.Substring(line.IndexOf(":") + 1).Trim <> family Then
                        MsgBox("Error: This is not a " & family & " configuration file.", MsgBoxStyle.OkOnly, Nothing)
                        Return Nothing
                    End If
                ElseIf line.Trim <> "" Then
                    ' Fields are split on single spaces. The address is read as hex, and only the
                    ' second field is used, so "1A f" stores "0F" at 26. Addresses at or past size
                    ' are ignored.
                    Dim parts() As String = line.Trim.Split(" "c)
                    Dim address As Integer = Convert.ToInt32(parts(0), 16)
                    If address < size Then regs(address) = parts(1).ToUpper.PadLeft(2, "0"c)
                End If
            Next
        Catch ex As Exception
            ' A malformed line, such as one with a single field or a non-hex address, throws and
            ' ends up here, so nothing from the file is returned.
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Return Nothing
        End Try
        Return regs
    End Function

End Class
