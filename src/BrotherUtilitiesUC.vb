''' <summary>
''' Builds a set of clickable tool tiles when the control loads, and opens the matching tool form
''' when a tile is clicked. AddControls makes each tile as a PictureBox that holds a header Label
''' and a read-only subheader TextBox. It stores all three in parallel arrays at the tile's index
''' and tags each control with that index. The hover and click handlers read the sender's Tag to
''' find the tile's controls in those arrays and to pick the form to open.
''' </summary>
Public Class BrotherUtilitiesUC
    ''' <summary>
    ''' Parallel arrays of 12 slots (0 to 11) indexed by tile number; slot i holds the tile, header
    ''' and subheader created for loop value i.
    ''' </summary>
    Dim PicBox(11) As PictureBox
    Dim IconHeader(11) As Label
    Dim IconSubheader(11) As TextBox
    Private Sub DesignToolsUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddControls()
    End Sub

    Private Sub AddControls()
        Dim i As Integer
        Dim tempLbl As Label
        Dim tempTextbox As TextBox
        Dim tempPicBox As PictureBox
        ' Header colours per tile, indexed the same way as images, Description and subHeaders; the
        ' mouse-leave handler restores these values.
        Dim iconBackground() As Color = {
            Color.FromArgb(251, 176, 65),
            Color.FromArgb(23, 93, 116),
            Color.FromArgb(0, 100, 50),
            Color.FromArgb(59, 123, 147),
            Color.FromArgb(88, 23, 109),
            Color.FromArgb(43, 56, 143),
            Color.FromArgb(196, 96, 1),
            Color.FromArgb(43, 56, 143),
            Color.FromArgb(239, 177, 54),
            Color.FromArgb(177, 35, 48),
            Color.FromArgb(64, 199, 234),
            Color.FromArgb(64, 199, 234)
        }
        Dim images() As Image = {My.Resources.UTProgrammer, My.Resources.MicFile, My.Resources.UTcomparison, My.Resources.UTcheck, My.Resources.UTdatamonitor, My.Resources.UTripple, My.Resources.UTtob, My.Resources.UTthermal, My.Resources.MeterRound, My.Resources.UT_DTB, My.Resources.Tuning
        }
        Dim Description() As String = {
            "Brother Device Programmer",
            "Multiple Config File Generator",
            "Configuration Comparator",
            "Configuration Checker",
            "Data Logger",
            "Ripple Estimator",
            "TOB Calculator",
            "Thermal NTC Voltage",
            "Device Status",
            "Register Map Decoder",
            "Evsanor Phase Tuning"
        }
        Dim subHeaders() As String = {
        "Program registers to MTP",
        "Configuration file or register data",
        "Compare Register Values",
        "Auto correct of configuration data",
        "Telemetry data",
        "VIN and Iin",
        "Loadline and Current Measurement",
        "NTC and IR3555 TOUT",
        "Telemetry Data and Phase Current",
        "Register data and information",
        "Phase Tuning Utility"
        }
        ' The loop runs from 0 through index inclusive, so index 3 builds four tiles; the
        ' user-level check assigns the same value.
        Dim index As Integer = 3
        If GlobalVariables.Board.UserLevel = "ICDESIGN" Then
            index = 3
        End If

        For i = 0 To index
            tempPicBox = New PictureBox 'add  picturebox
            tempPicBox.BorderStyle = BorderStyle.None
            ' The first five tiles go in a left column at x 20 and the rest in a right column at x
            ' 370, each 80 units below the one before; e.g. i = 3 gives y 40 + 240 = 280, and i =
            ' 6 gives x 370, y 40 + 80 = 120, all multiplied by the global scale factors.
            If i < 5 Then
                tempPicBox.Location = New Point(20 * GlobalVariables.Xscale, (40 + (i * 80)) * GlobalVariables.Yscale)
            Else
                tempPicBox.Location = New Point(370 * GlobalVariables.Xscale, (40 + ((i - 5) * 80)) * GlobalVariables.Yscale)
            End If
            tempPicBox.Size = New Size(300 * GlobalVariables.Xscale, 51 * GlobalVariables.Yscale)
            ' Tag carries the tile index so the shared handlers can find this tile's controls in
            ' the arrays.
            tempPicBox.Tag = i
            tempPicBox.Image = images(i)
            tempPicBox.Name = "picBox" + i.ToString
            AddHandler tempPicBox.Click, AddressOf GUIpicBox_Click
            AddHandler tempPicBox.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler tempPicBox.MouseLeave, AddressOf GUIpicBox_MouseLeave
            PicBox(i) = tempPicBox
            Me.Controls.Add(tempPicBox)


            tempLbl = New Label 'add description
            tempLbl.AutoSize = False
            tempLbl.Size = New Size(240 * GlobalVariables.Xscale, 24 * GlobalVariables.Yscale)
            tempLbl.BackColor = iconBackground(i)
            tempLbl.Anchor = AnchorStyles.None
            ' Font size follows the horizontal scale, so the text grows with the tile width.
            tempLbl.Font = New Font("Arial Narrow", 14 * GlobalVariables.Xscale, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            tempLbl.ForeColor = Color.White
            ' The location is relative to the PictureBox because the label is added as its child.
            tempLbl.Location = New Point(60 * GlobalVariables.Xscale, 0)
            tempLbl.Text = Description(i)
            ' The header and subheader forward hover and click to the same handlers, so the whole
            ' tile reacts even when the pointer is over a child control.
            AddHandler tempLbl.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler tempLbl.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler tempLbl.Click, AddressOf GUIpicBox_Click
            tempLbl.Tag = i
            IconHeader(i) = tempLbl
            PicBox(i).Controls.Add(tempLbl)

            tempTextbox = New TextBox 'add label
            ' A read-only, borderless, multiline TextBox lets the subheader wrap within the fixed
            ' 240 by 38 box.
            tempTextbox.ReadOnly = True
            tempTextbox.BorderStyle = BorderStyle.None
            tempTextbox.BackColor = Color.White
            tempTextbox.AutoSize = False
            tempTextbox.Size = New Size(240 * GlobalVariables.Xscale, 38 * GlobalVariables.Yscale)
            tempTextbox.WordWrap = True
            tempTextbox.Multiline = True
            tempTextbox.Anchor = AnchorStyles.None
            tempTextbox.Font = New Font("Arial", 11 * GlobalVariables.Xscale, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            tempTextbox.ForeColor = Color.Black
            tempTextbox.Location = New Point(60 * GlobalVariables.Xscale, 30 * GlobalVariables.Yscale)
            tempTextbox.Text = subHeaders(i)
            AddHandler tempTextbox.MouseEnter, AddressOf GUIpicBox_MouseEnter
            AddHandler tempTextbox.MouseLeave, AddressOf GUIpicBox_MouseLeave
            AddHandler tempTextbox.Click, AddressOf GUIpicBox_Click
            tempTextbox.Tag = i
            IconSubheader(i) = tempTextbox

            PicBox(i).Controls.Add(tempTextbox)
        Next
    End Sub

    Private Sub GUIpicBox_MouseEnter(sender As Object, e As EventArgs)
        ' Tag is read late-bound and converted to Integer; each control on a tile carries that
        ' tile's index.
        Dim index As Integer = sender.tag
        ' Highlights the whole tile in light gray and turns the header text blue until the pointer
        ' leaves.
        PicBox(index).BackColor = Color.LightGray
        IconHeader(index).BackColor = Color.LightGray
        IconHeader(index).ForeColor = Color.Blue
        IconSubheader(index).BackColor = Color.LightGray
    End Sub
    Private Sub GUIpicBox_MouseLeave(sender As Object, e As EventArgs)
        Dim index As Integer = sender.tag
        ' Holds the first eleven load colours, used to put the header back to its original colour.
        Dim iconBackground() As Color = {
            Color.FromArgb(251, 176, 65),
            Color.FromArgb(23, 93, 116),
            Color.FromArgb(0, 100, 50),
            Color.FromArgb(59, 123, 147),
            Color.FromArgb(88, 23, 109),
            Color.FromArgb(43, 56, 143),
            Color.FromArgb(196, 96, 1),
            Color.FromArgb(43, 56, 143),
            Color.FromArgb(239, 177, 54),
            Color.FromArgb(177, 35, 48),
            Color.FromArgb(64, 199, 234)
        }
        PicBox(index).BackColor = Color.White
        IconHeader(index).BackColor = iconBackground(index)
        IconHeader(index).ForeColor = Color.White
        IconSubheader(index).BackColor = Color.White
    End Sub
    Private Sub GUIpicBox_Click(sender As Object, e As EventArgs)
        Dim index As Integer = sender.tag
        ' Forms are looked up by tile index: tile 0 opens BrotherProgrammer, 1 the config file
        ' generator, 2 the comparator and 3 the checker.
        Dim SubFrm() As Form = {BrotherProgrammer, BrotherMultipleConfigFileGenerator, ListViewConfigComparator, BrotherConfigurationChecker}
        Dim SubForm As Form
        If index < 1 Then
            ' Tile 0 opens only when the selected device's i2cOK equals 2; otherwise a message box
            ' is shown and no form opens.
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                'programmer
                If index = 0 Then
                    ' CheckBoardStatus is saved and cleared while the modal programmer dialog is
                    ' open, then restored to its previous value once ShowDialog returns.
                    Dim CheckBoard As Boolean = CheckBoardStatus
                    CheckBoardStatus = False
                    SubForm = New Form
                    SubForm = SubFrm(index)
                    ' ShowDialog blocks until the form closes, so Dispose runs only after the user
                    ' is done with it.
                    SubForm.ShowDialog()
                    SubForm.Dispose()
                    CheckBoardStatus = CheckBoard
                Else
                    SubForm = New Form
                    SubForm = SubFrm(index)
                    SubForm.ShowDialog()
                    SubForm.Dispose()
                End If
            Else
                MsgBox("i2c connecton is not ready.")
            End If
        Else
            If index = 7 Then 'Thermal Voltage V(NTC)
                SubForm = New Form
                SubForm = SubFrm(index)
                ' Show is non-modal and returns at once, so this form is left open and is not
                ' disposed here.
                SubForm.Show()
            Else
                SubForm = New Form
                SubForm = SubFrm(index)
                SubForm.ShowDialog()
                SubForm.Dispose()
            End If
        End If
    End Sub
End Class
