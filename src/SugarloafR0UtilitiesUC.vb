''' <summary>
''' Builds a menu of six clickable tiles when the control loads, each a PictureBox holding a
''' coloured title Label and a read-only subtitle TextBox. The three arrays share one index, and
''' every tile part carries that index in its Tag, so the hover and click handlers can find the
''' matching parts and the form to open from the sender alone. Hovering turns a tile light gray;
''' leaving restores white and the tile's own title colour. Clicking opens one of six forms:
''' modeless for the first two, modal for the rest.
''' </summary>
Public Class SugarloafR0UtilitiesUC

    'private variables
    Private PicBox(11) As PictureBox
    Private IconHeader(11) As Label
    Private IconSubheader(11) As TextBox

    Private Sub DesignToolsUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Adding picBoxes to IconPanel dynamically in order to create collapsable menu
        AddControls()
    End Sub
    Private Sub AddControls()
        Dim colors() As Color = {Color.FromArgb(251, 176, 65), Color.FromArgb(23, 93, 116), Color.FromArgb(0, 100, 50), Color.FromArgb(59, 123, 147), Color.FromArgb(88, 23, 109), Color.FromArgb(43, 56, 143), Color.FromArgb(196, 96, 1), Color.FromArgb(43, 56, 143), Color.FromArgb(239, 177, 54), Color.FromArgb(177, 35, 48), Color.FromArgb(64, 199, 234), Color.FromArgb(64, 199, 234)}
        Dim imagefiles() As Image = {My.Resources.MeterRound, My.Resources.RegisterMap, My.Resources.UTProgrammer, My.Resources.MicFile, My.Resources.UTcomparison, My.Resources.UT_DTB}
        Dim Titles() As String = {"Device Status", "Register Map", "Device Programmer", "Mic File Generator", "Configuration Comparator", "Register Map Decoder"}
        Dim Subtitles() As String = {"Telemetry Data and Phase Current", "Read/Write Register", "Program registers to MTPs", "Multiple Configuration File", "Compare config files", "Register data and information"}
        For i As Integer = 0 To 5
            Dim PictureBoxNew As New PictureBox
            PictureBoxNew.BorderStyle = BorderStyle.None

            ' Tiles 0 to 4 stack in a left column 80 units apart, so tile 3 sits at y = (40 +
            ' 3*80) = 280 before scaling; tile 5 starts a second column at x 370, y 40.
            If i < 5 Then
                PictureBoxNew.Location = New Point(20 * Xscale, (40 + i * 80) * Yscale)
            Else
                PictureBoxNew.Location = New Point(370 * Xscale, (40 + (i - 5) * 80) * Yscale)
            End If

            PictureBoxNew.Size = New Size(300 * Xscale, 51 * Yscale)

            ' The handlers use this Tag as the index into PicBox, IconHeader, IconSubheader and
            ' the form list.
            PictureBoxNew.Tag = i
            PictureBoxNew.Image = imagefiles(i)
            PictureBoxNew.Name = "picBox" & i.ToString

            AddHandler PictureBoxNew.Click, AddressOf GUIpicBox_Click
            AddHandler PictureBoxNew.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler PictureBoxNew.MouseLeave, AddressOf GUIpicBox_MouseLeave

            PicBox(i) = PictureBoxNew
            Me.Controls.Add(PictureBoxNew)

            Dim LabelNew As New Label
            LabelNew.AutoSize = False
            LabelNew.Size = New Size(240 * Xscale, 24 * Yscale)
            ' Only the first six colours are used here, one per tile index.
            LabelNew.BackColor = colors(i)
            LabelNew.Anchor = AnchorStyles.None
            LabelNew.Font = New Font("Arial Narrow", 14 * Xscale, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            LabelNew.ForeColor = Color.White
            ' The Label is a child of the tile, so this location is relative to the PictureBox, 60
            ' units in from its left edge.
            LabelNew.Location = New Point(60 * Xscale, CInt(0))
            LabelNew.Text = Titles(i)

            ' The same handlers go on the children because moving the pointer from the tile onto a
            ' child raises MouseLeave on the tile; the child's MouseEnter then re-applies the
            ' highlight using the shared Tag.
            AddHandler LabelNew.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler LabelNew.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler LabelNew.Click, AddressOf GUIpicBox_Click
            LabelNew.Tag = i
            IconHeader(i) = LabelNew
            PicBox(i).Controls.Add(LabelNew)

            Dim subTitleLabel = New TextBox
            subTitleLabel.ReadOnly = True
            subTitleLabel.BorderStyle = BorderStyle.None
            subTitleLabel.BackColor = Color.White
            subTitleLabel.AutoSize = False
            subTitleLabel.Size = New Size(240 * Xscale, 38 * Yscale)
            subTitleLabel.WordWrap = True
            subTitleLabel.Multiline = True
            subTitleLabel.Anchor = AnchorStyles.None
            subTitleLabel.Font = New Font("Arial", 11 * Xscale, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            subTitleLabel.ForeColor = Color.Black
            subTitleLabel.Location = New Point(60 * Xscale, CInt(30 * Yscale))
            subTitleLabel.Text = Subtitles(i)

            AddHandler subTitleLabel.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler subTitleLabel.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler subTitleLabel.Click, AddressOf GUIpicBox_Click
            subTitleLabel.Tag = i
            IconSubheader(i) = subTitleLabel
            PicBox(i).Controls.Add(subTitleLabel)
        Next
    End Sub
    Private Sub GUIpicBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag is read late-bound from Object and converted to Integer, so any sender must carry a
        ' numeric Tag.
        Dim tagIndex As Integer = sender.tag

        PicBox(tagIndex).BackColor = Color.LightGray
        IconHeader(tagIndex).BackColor = Color.LightGray
        IconHeader(tagIndex).ForeColor = Color.Blue
        IconSubheader(tagIndex).BackColor = Color.LightGray

    End Sub
    Private Sub GUIpicBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tagIndex As Integer = sender.tag
        ' These entries repeat the first eleven colours from AddControls, so a tile's title
        ' returns to the colour it was given at load.
        Dim colors() As Color = {Color.FromArgb(251, 176, 65), Color.FromArgb(23, 93, 116), Color.FromArgb(0, 100, 50), Color.FromArgb(59, 123, 147), Color.FromArgb(88, 23, 109), Color.FromArgb(43, 56, 143), Color.FromArgb(196, 96, 1), Color.FromArgb(43, 56, 143), Color.FromArgb(239, 177, 54), Color.FromArgb(177, 35, 48), Color.FromArgb(64, 199, 234)}

        PicBox(tagIndex).BackColor = Color.White
        IconHeader(tagIndex).BackColor = colors(tagIndex)
        IconHeader(tagIndex).ForeColor = Color.White
        IconSubheader(tagIndex).BackColor = Color.White

    End Sub
    Private Sub GUIpicBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tagIndex As Integer = sender.tag
        ' Form slots follow the tile order set by Titles, so tile i opens vec(i).
        Dim vec(5) As Form
        vec(0) = SugarloafR0DeviceStatus
        vec(1) = SugarloafR0RegMap
        vec(2) = SugarloafR0Programmer
        vec(3) = SugarloafR0MultipleConfigFileGenerator
        vec(4) = ListViewConfigComparator
        vec(5) = SugarloafR0RegMapDecoder

        Dim selectedForm As New Form
        selectedForm = vec(tagIndex)

        ' Tiles 0 and 1 open with Show and leave the menu usable; tiles 2 to 5 use ShowDialog,
        ' which blocks this handler until that form closes.
        If tagIndex < 2 Then
            selectedForm.Show()
        Else
            selectedForm.ShowDialog()
        End If

    End Sub
End Class
