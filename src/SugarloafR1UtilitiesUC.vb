''' <summary>
''' Builds seven clickable tiles when the control loads, one per device tool, and opens the matching
''' form when a tile is clicked. Each tile is a picture box with a coloured header label and a
''' read-only subtitle text box inside it. All three controls carry the tile's index in Tag, and the
''' hover and click handlers use it to find the tile's controls and its form. Hovering greys the
''' whole tile, and leaving restores the tile's colours. Clicking opens a tool form: the programmer
''' opens only when the selected device's i2c link is ready, and the status form opens without
''' blocking.
''' </summary>
Public Class SugarloafR1UtilitiesUC
    ''' <summary>
    ''' These three arrays are indexed by tile number and have twelve slots, but AddControls fills
    ''' only slots 0 to 6, so the other slots stay Nothing.
    ''' </summary>
    Private PicBox(11) As PictureBox
    Private IconHeader(11) As Label
    Private IconSubheader(11) As TextBox
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The tiles are created here, so PicBox, IconHeader and IconSubheader are filled only after
    ''' the control has loaded.
    ''' </summary>
    Private Sub DesignToolsUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddControls()
    End Sub

    Private Sub AddControls()
        ' Holds the header background for each tile index. GUIpicBox_MouseLeave keeps its own copy
        ' of this table, so a colour changed here and not there makes a header come back from a
        ' hover in a different colour.
        Dim colorbg As Color() = { _
      Color.FromArgb(Convert.ToInt32(CByte(251)), Convert.ToInt32(CByte(176)), Convert.ToInt32(CByte(65))), _
      Color.FromArgb(Convert.ToInt32(CByte(23)), Convert.ToInt32(CByte(93)), Convert.ToInt32(CByte(116))), _
      Color.FromArgb(Convert.ToInt32(CByte(0)), Convert.ToInt32(CByte(100)), Convert.ToInt32(CByte(50))), _
      Color.FromArgb(Convert.ToInt32(CByte(59)), Convert.ToInt32(CByte(123)), Convert.ToInt32(CByte(147))), _
      Color.FromArgb(Convert.ToInt32(CByte(88)), Convert.ToInt32(CByte(23)), Convert.ToInt32(CByte(109))), _
      Color.FromArgb(Convert.ToInt32(CByte(43)), Convert.ToInt32(CByte(56)), Convert.ToInt32(CByte(143))), _
      Color.FromArgb(Convert.ToInt32(CByte(196)), Convert.ToInt32(CByte(96)), Convert.ToInt32(CByte(1))), _
      Color.FromArgb(Convert.ToInt32(CByte(43)), Convert.ToInt32(CByte(56)), Convert.ToInt32(CByte(143))), _
      Color.FromArgb(Convert.ToInt32(CByte(239)), Convert.ToInt32(CByte(177)), Convert.ToInt32(CByte(54))), _
      Color.FromArgb(Convert.ToInt32(CByte(177)), Convert.ToInt32(CByte(35)), Convert.ToInt32(CByte(48))), _
      Color.FromArgb(Convert.ToInt32(CByte(64)), Convert.ToInt32(CByte(199)), Convert.ToInt32(CByte(234))), _
      Color.FromArgb(Convert.ToInt32(CByte(64)), Convert.ToInt32(CByte(199)), Convert.ToInt32(CByte(234)))}

        ' The images, headers and subheaders are parallel arrays read by the loop index, and their
        ' order must match the form array in GUIpicBox_Click.
        Dim IconsImage() As Image = {My.Resources.Resources.MeterRound, My.Resources.Resources.UTProgrammer, _
                                            My.Resources.Resources.RegisterMap, My.Resources.Resources.MicFile, My.Resources.Resources.UTcomparison, _
                                            My.Resources.Resources.UT_DTB, My.Resources.Resources.UTcheck}

        Dim IconHeaderStr() As String = {"Device Status", "Device Programmer", "Register Map", _
                                         "Mic File Generator", "Configuration Comparator", "Register Map Decoder", _
                                         "Configuration Checker"}
        Dim IconSubheaderStr() As String = {"Telemetry Data and Phase Current", "Program registers to MTPs", "Read/Write Register", _
                                           "Multiple Configuration File", "Compare config files", _
                                            "Register data and information", "Check configuration values"}
        ' The loop bound of 6 must match the seven entries in each parallel array, so adding a
        ' tile means extending every array and the form list.
        For i = 0 To 6
            Dim p As New PictureBox
            p.BorderStyle = BorderStyle.None
            ' Tiles 0 to 4 go in a left column and tiles 5 and 6 in a right one. Before scaling,
            ' tile 3 sits at (20, 280) and tile 6 at (370, 120).
            If i < 5 Then
                p.Location = New Point(20 * Xscale, (40 + i * 80) * Yscale)
            Else
                p.Location = New Point(370 * Xscale, (40 + (i - 5) * 80) * Yscale)
            End If

            p.Size = New Size(300 * Xscale, 51 * Yscale)
            ' Tag is the only link between a control and its tile, and every handler reads it back
            ' as the index.
            p.Tag = i
            p.Image = IconsImage(i)
            p.Name = "picBox" & i.ToString
            ' The same handlers are attached to the box, the label and the text box, because the
            ' children cover part of the box and would otherwise take the clicks and hovers.
            AddHandler p.Click, AddressOf GUIpicBox_Click
            AddHandler p.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler p.MouseLeave, AddressOf GUIpicBox_MouseLeave
            PicBox(i) = p
            Me.Controls.Add(p)

            Dim l As New Label
            ' AutoSize is off so the fixed size holds and the coloured band stays the same width
            ' whatever the header text is.
            l.AutoSize = False
            l.Size = New Size(240 * Xscale, 24 * Yscale)
            l.BackColor = colorbg(i)
            l.Anchor = AnchorStyles.None
            l.Font = New Font("Arial Narrow", 14 * Xscale, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            l.ForeColor = Color.White
            ' The label is a child of the picture box, so this position is relative to the tile
            ' and puts the label 60 units in from the tile's left edge.
            l.Location = New Point(60 * Xscale, 0)
            l.Text = IconHeaderStr(i)
            AddHandler l.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler l.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler l.Click, AddressOf GUIpicBox_Click
            l.Tag = i
            IconHeader(i) = l
            PicBox(i).Controls.Add(l)

            Dim t As New TextBox
            ' The text box is read-only, borderless and multiline, so a subtitle can wrap over the
            ' 38-unit height without looking like an input field.
            t.ReadOnly = True
            t.BorderStyle = BorderStyle.None
            t.BackColor = Color.White
            t.AutoSize = False
            t.Size = New Size(240 * Xscale, 38 * Yscale)
            t.WordWrap = True
            t.Multiline = True
            t.Anchor = AnchorStyles.None
            t.Font = New Font("Arial", 11 * Xscale, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            t.ForeColor = Color.Black
            t.Location = New Point(60 * Xscale, 30 * Yscale)
            t.Text = IconSubheaderStr(i)
            AddHandler t.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler t.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler t.Click, AddressOf GUIpicBox_Click
            t.Tag = i
            IconSubheader(i) = t
            PicBox(i).Controls.Add(t)

        Next
    End Sub

    Private Sub GUIpicBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tag is read late-bound, which works for the box, the label or the text box because all
        ' three hold the same index.
        Dim index As Integer = sender.tag
        PicBox(index).BackColor = Color.LightGray
        IconHeader(index).BackColor = Color.LightGray
        IconHeader(index).ForeColor = Color.Blue
        IconSubheader(index).BackColor = Color.LightGray
    End Sub
    Private Sub GUIpicBox_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = sender.tag
        Dim colorbg As Color() = { _
      Color.FromArgb(Convert.ToInt32(CByte(251)), Convert.ToInt32(CByte(176)), Convert.ToInt32(CByte(65))), _
      Color.FromArgb(Convert.ToInt32(CByte(23)), Convert.ToInt32(CByte(93)), Convert.ToInt32(CByte(116))), _
      Color.FromArgb(Convert.ToInt32(CByte(0)), Convert.ToInt32(CByte(100)), Convert.ToInt32(CByte(50))), _
      Color.FromArgb(Convert.ToInt32(CByte(59)), Convert.ToInt32(CByte(123)), Convert.ToInt32(CByte(147))), _
      Color.FromArgb(Convert.ToInt32(CByte(88)), Convert.ToInt32(CByte(23)), Convert.ToInt32(CByte(109))), _
      Color.FromArgb(Convert.ToInt32(CByte(43)), Convert.ToInt32(CByte(56)), Convert.ToInt32(CByte(143))), _
      Color.FromArgb(Convert.ToInt32(CByte(196)), Convert.ToInt32(CByte(96)), Convert.ToInt32(CByte(1))), _
      Color.FromArgb(Convert.ToInt32(CByte(43)), Convert.ToInt32(CByte(56)), Convert.ToInt32(CByte(143))), _
      Color.FromArgb(Convert.ToInt32(CByte(239)), Convert.ToInt32(CByte(177)), Convert.ToInt32(CByte(54))), _
      Color.FromArgb(Convert.ToInt32(CByte(177)), Convert.ToInt32(CByte(35)), Convert.ToInt32(CByte(48))), _
      Color.FromArgb(Convert.ToInt32(CByte(64)), Convert.ToInt32(CByte(199)), Convert.ToInt32(CByte(234)))}
        ' Restores the white tile, the header's own colour for this index and the white header
        ' text.
        PicBox(index).BackColor = Color.White
        IconHeader(index).BackColor = colorbg(index)
        IconHeader(index).ForeColor = Color.White
        IconSubheader(index).BackColor = Color.White

    End Sub

    Private Sub GUIpicBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = sender.tag
        ' The order follows the tile order; for example, index 4, "Configuration Comparator",
        ' opens ListViewConfigComparator.
        Dim ff() As Form = {SugarloafR1DeviceStatus, SugarloafR1Programmer, SugarloafR1RegMap, SugarloafR1MultipleConfigFileGenerator, ListViewConfigComparator, SugarloafR1RegMapDecoder, SugarloafR1ConfigurationChecker}
        If index = 1 Then
            ' The programmer tile opens only when the selected device's i2c state is Ready, and
            ' otherwise a message is shown.
            If Device(SelectedDeviceIndex).i2cOK = BelbeTia.i2cStates.Ready Then
                ' CheckBoardStatus is saved, turned off while the modal programmer is open, then
                ' set back to its earlier value.
                Dim ckbrdstatus As Boolean = CheckBoardStatus
                CheckBoardStatus = False
                Dim f As New Form
                f = ff(index)
                f.ShowDialog()
                f.Dispose()
                CheckBoardStatus = ckbrdstatus
            Else
                MsgBox("i2c connecton is not ready.")
            End If
        ElseIf index = 0 Then
            ' The status form is shown modeless and not disposed, so it can stay open while other
            ' tiles are used.
            Dim f As New Form
            f = ff(index)
            f.Show()
        Else
            ' Every other tool opens as a modal dialog and is disposed when it closes.
            Dim f As New Form
            f = ff(index)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub
End Class
