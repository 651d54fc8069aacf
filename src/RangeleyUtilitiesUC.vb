' Builds a launcher panel of six clickable tiles when the control loads. Each tile is a bordered
' picture box holding a colored title label and a read-only description box, laid out in two
' columns. All three controls of a tile carry the tile's index in Tag, so the shared hover and
' click handlers use that index to find the tile's entries in the three arrays and recolor the
' tile or open its form. Clicking opens Device Status without blocking and the other tools as
' modal dialogs. The Programmer tile also requires the selected device's i2c state to be 2, and it
' pauses CheckBoardStatus while the dialog is open.
Imports System.Windows.Forms

Public Class RangeleyUtilitiesUC

    ''' <summary>
    ''' These arrays are indexed by the Tag value of the tile controls. AddControls fills only
    ''' indices 0 to 5, so the remaining slots stay Nothing.
    ''' </summary>
    Dim PicBox(11) As PictureBox
    Dim IconHeader(11) As Label
    Dim IconSubheader(11) As TextBox

    Private Sub DesignToolsUC_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call AddControls()
    End Sub
    Private Sub AddControls()
        Dim PicBoxIndex As Integer
        ' Header colors by tile index, for example tile 3 gets (59,123,147). The MouseLeave
        ' handler keeps its own copy, and the first six entries of both must match so a header
        ' returns to its starting color.
        Dim PicBoxColor() As Color = {Color.FromArgb(251, 176, 65), Color.FromArgb(23, 93, 116), Color.FromArgb(0, 100, 50), Color.FromArgb(59, 123, 147), Color.FromArgb(88, 23, 109), Color.FromArgb(43, 56, 143), Color.FromArgb(196, 96, 1), Color.FromArgb(43, 56, 143), Color.FromArgb(239, 177, 54), Color.FromArgb(177, 35, 48), Color.FromArgb(64, 199, 234), Color.FromArgb(64, 199, 234)}
        ' The image, header and subheader arrays are parallel and hold six entries each, so
        ' raising numBoxes past 5 would index past their end.
        Dim PicBoxImage() As Image = {My.Resources.MeterRound, My.Resources.UTProgrammer, My.Resources.MicFile, My.Resources.UTcomparison, My.Resources.UT_DTB, My.Resources.UTcheck}
        Dim IconHeaderText() As String = {"Device Status", "Device Programmer", "Mic File Generator", "Configuration Comparator", "Register Map Decoder", "Configuration Checker"}
        Dim IconSubheaderText() As String = {"Display Telemetry", "Program New Image", "Generate Multiple Image Config Files", "Compare differences between two config files", "Readable decode of the HEX values", "Check config file for errors"}

        ' numBoxes is the last index, not a count, so 5 produces six tiles numbered 0 to 5.
        Dim numBoxes As Integer = 5
        For PicBoxIndex = 0 To numBoxes
            'PictureBox
            Dim AddNewPicBox As New PictureBox
            AddNewPicBox.BorderStyle = BorderStyle.FixedSingle
            ' Indices 0 to 4 form the left column at x=20, and index 5 starts the right column at
            ' x=370, with rows 80 units apart from y=40. For example, tile 3 sits at (20, 280) and
            ' tile 5 at (370, 40), each scaled by Xscale and Yscale.
            If PicBoxIndex < 5 Then
                AddNewPicBox.Location = New Point(20 * Xscale, (40 + (PicBoxIndex) * 80) * Yscale)
            Else
                AddNewPicBox.Location = New Point(370 * Xscale, (40 + (PicBoxIndex - 5) * 80) * Yscale)
            End If
            AddNewPicBox.Size = New Size(300 * Xscale, 51 * Yscale)
            ' The handlers read this Tag to learn which tile raised the event.
            AddNewPicBox.Tag = PicBoxIndex
            AddNewPicBox.Image = PicBoxImage(PicBoxIndex)
            AddNewPicBox.Name = "picBox" & PicBoxIndex.ToString
            AddHandler AddNewPicBox.Click, AddressOf GUIpicBox_Click
            AddHandler AddNewPicBox.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler AddNewPicBox.MouseLeave, AddressOf GUIpicBox_MouseLeave
            PicBox(PicBoxIndex) = AddNewPicBox
            Me.Controls.Add(AddNewPicBox)
            'Iconheader
            Dim AddNewIconHeader As New Label
            AddNewIconHeader.AutoSize = False
            AddNewIconHeader.Size = New Size(240 * Xscale, 24 * Yscale)
            AddNewIconHeader.BackColor = PicBoxColor(PicBoxIndex)
            AddNewIconHeader.Anchor = AnchorStyles.None
            ' The font size is multiplied by Xscale, so text grows with the horizontal scale as
            ' well as the layout.
            AddNewIconHeader.Font = New Font("Arial Narrow", 14.0F * Xscale, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            AddNewIconHeader.ForeColor = Color.White
            ' This location is relative to the picture box, and the 60-unit left margin keeps the
            ' tile's image visible.
            AddNewIconHeader.Location = New Point(60 * Xscale, 0)
            AddNewIconHeader.Text = IconHeaderText(PicBoxIndex)
            ' The child controls get the same handlers and Tag, so the tile still highlights and
            ' responds to clicks when the pointer is over its text rather than its image.
            AddHandler AddNewIconHeader.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler AddNewIconHeader.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler AddNewIconHeader.Click, AddressOf GUIpicBox_Click
            AddNewIconHeader.Tag = PicBoxIndex
            IconHeader(PicBoxIndex) = AddNewIconHeader
            PicBox(PicBoxIndex).Controls.Add(AddNewIconHeader)
            'IconSubheader
            Dim addNewIconSubheader As New TextBox
            ' A borderless, read-only, white TextBox acts as a wrapping label. Multiline is what
            ' lets WordWrap and the 38-unit height apply.
            addNewIconSubheader.ReadOnly = True
            addNewIconSubheader.BorderStyle = BorderStyle.None
            addNewIconSubheader.BackColor = Color.White
            addNewIconSubheader.AutoSize = False
            addNewIconSubheader.Size = New Size(240 * Xscale, 38 * Yscale)
            addNewIconSubheader.WordWrap = True
            addNewIconSubheader.Multiline = True
            addNewIconSubheader.Anchor = AnchorStyles.None
            addNewIconSubheader.Font = New Font("Arial", (11.0F * Xscale), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            addNewIconSubheader.ForeColor = Color.Black
            addNewIconSubheader.Location = New Point(60 * Xscale, 30 * Yscale)
            addNewIconSubheader.Text = IconSubheaderText(PicBoxIndex)
            AddHandler addNewIconSubheader.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler addNewIconSubheader.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler addNewIconSubheader.Click, AddressOf GUIpicBox_Click
            addNewIconSubheader.Tag = PicBoxIndex
            IconSubheader(PicBoxIndex) = addNewIconSubheader
            PicBox(PicBoxIndex).Controls.Add(addNewIconSubheader)
        Next

    End Sub
    Private Sub GUIpicBox_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' sender.tag is read late-bound, and the Tag integer converts straight back to the array
        ' index.
        Dim tag As Integer = sender.tag 'view the tag to extract the boxnumber
        PicBox(tag).BackColor = Color.LightGray
        IconHeader(tag).BackColor = Color.LightGray
        IconHeader(tag).ForeColor = Color.Blue
        IconSubheader(tag).BackColor = Color.LightGray

    End Sub
    Private Sub GUIpicBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' The order must match the colors in AddControls so that, for example, tag 4 gets
        ' (88,23,109) back.
        Dim PicBoxColor() As Color = {Color.FromArgb(251, 176, 65), Color.FromArgb(23, 93, 116), Color.FromArgb(0, 100, 50), Color.FromArgb(59, 123, 147), Color.FromArgb(88, 23, 109), Color.FromArgb(43, 56, 143), Color.FromArgb(196, 96, 1), Color.FromArgb(43, 56, 143), Color.FromArgb(239, 177, 54), Color.FromArgb(177, 35, 48), Color.FromArgb(64, 199, 234)}
        Dim tag As Integer = sender.tag 'view the tag to extract the boxnumber
        PicBox(tag).BackColor = Color.White
        IconHeader(tag).BackColor = PicBoxColor(tag)
        IconHeader(tag).ForeColor = Color.White
        IconSubheader(tag).BackColor = Color.White

    End Sub
    Private Sub GUIpicBox_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim PicBoxIndex As Integer = sender.tag
        '---FORMS----
        Dim openForm() As Form = {RangeleyDeviceStatus, RangeleyProgrammer, RangeleyMultipleConfigFileGenerator, ListViewConfigComparator, RangeleyRegMapDecoder, RangeleyConfigurationChecker}

        If PicBoxIndex = 1 Then       'Programmer
            ' The Programmer opens only when the selected device's i2cOK equals 2; otherwise only
            ' a message box is shown.
            If device(SelectedDeviceIndex).i2cOK = 2 Then
                ' The current CheckBoardStatus is saved, cleared while the modal dialog runs, and
                ' then restored to its prior value rather than forced to True.
                Dim telemEnableState As Boolean = CheckBoardStatus
                CheckBoardStatus = False
                Dim AddForm As New Form
                AddForm = openForm(PicBoxIndex)
                AddForm.ShowDialog()
                AddForm.Dispose()
                CheckBoardStatus = telemEnableState
            Else
                MsgBox("i2c connecton is not ready.")
            End If
            ' Exiting here keeps the Programmer tile from falling through and opening its form a
            ' second time below.
            Exit Sub
        End If
        If PicBoxIndex = 0 Then     'Device Status
            Dim AddForm As New Form
            AddForm = openForm(PicBoxIndex)
            ' Show returns immediately and the form is not disposed here, so Device Status can
            ' stay open while other tiles are used.
            AddForm.Show()
        Else
            Dim AddForm As New Form
            AddForm = openForm(PicBoxIndex)
            AddForm.ShowDialog()
            AddForm.Dispose()
        End If
    End Sub

End Class
