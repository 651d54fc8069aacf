''' <summary>
''' Tile panel as the families' *UtilitiesUC controls draw it, shared by the design tools and
''' utilities tabs that had no control of their own. A family class adds its tiles with AddTile in
''' its constructor; clicking a tile opens the tile's form as a dialog.
''' </summary>
Public Class TileMenuUC

    Private Class Tile
        Public Header As Label
        Public SubHeader As TextBox
        Public Box As PictureBox
        Public HeaderColor As Color
        Public Opener As Func(Of Form)
        Public NeedsI2c As Boolean
        Public HoldsPoll As Boolean
    End Class

    Private ReadOnly tiles As New List(Of Tile)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Tiles 0 to 4 stack in the left column and later ones go in a right column at x 370, as in
    ''' BrotherUtilitiesUC. A tile with needsI2c opens only when the chip connection is ready
    ''' (i2cOK = 2); a tile with holdsPoll (a programmer) holds CheckBoardStatus False while its
    ''' dialog is open.
    ''' </summary>
    Protected Sub AddTile(ByVal description As String, ByVal subHeader As String, ByVal image As Image, ByVal headerColor As Color, ByVal opener As Func(Of Form), Optional ByVal needsI2c As Boolean = False, Optional ByVal holdsPoll As Boolean = False)
        Dim i As Integer = tiles.Count
        Dim t As New Tile With {.HeaderColor = headerColor, .Opener = opener, .NeedsI2c = needsI2c, .HoldsPoll = holdsPoll}

        t.Box = New PictureBox With {.BorderStyle = BorderStyle.None, .Tag = i, .Image = image, .Name = "picBox" & i.ToString}
        If i < 5 Then
            t.Box.Location = New Point(20 * Xscale, (40 + (i * 80)) * Yscale)
        Else
            t.Box.Location = New Point(370 * Xscale, (40 + ((i - 5) * 80)) * Yscale)
        End If
        t.Box.Size = New Size(300 * Xscale, 51 * Yscale)

        t.Header = New Label With {.AutoSize = False, .BackColor = headerColor, .ForeColor = Color.White, .Tag = i, .Text = description}
        t.Header.Size = New Size(240 * Xscale, 24 * Yscale)
        t.Header.Font = New Font("Arial Narrow", 14 * Xscale, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        t.Header.Location = New Point(60 * Xscale, 0)

        t.SubHeader = New TextBox With {.ReadOnly = True, .BorderStyle = BorderStyle.None, .BackColor = Color.White, .AutoSize = False, .WordWrap = True, .Multiline = True, .ForeColor = Color.Black, .Tag = i, .Text = subHeader}
        t.SubHeader.Size = New Size(240 * Xscale, 38 * Yscale)
        t.SubHeader.Font = New Font("Arial", 11 * Xscale, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        t.SubHeader.Location = New Point(60 * Xscale, 30 * Yscale)

        For Each c As Control In New Control() {t.Box, t.Header, t.SubHeader}
            AddHandler c.Click, AddressOf Tile_Click
            AddHandler c.MouseEnter, AddressOf Tile_MouseEnter
            AddHandler c.MouseLeave, AddressOf Tile_MouseLeave
        Next
        t.Box.Controls.Add(t.Header)
        t.Box.Controls.Add(t.SubHeader)
        Me.Controls.Add(t.Box)
        tiles.Add(t)
    End Sub

    Private Sub Tile_MouseEnter(sender As Object, e As EventArgs)
        Dim t As Tile = tiles(CInt(CType(sender, Control).Tag))
        t.Box.BackColor = Color.LightGray
        t.Header.BackColor = Color.LightGray
        t.Header.ForeColor = Color.Blue
        t.SubHeader.BackColor = Color.LightGray
    End Sub

    Private Sub Tile_MouseLeave(sender As Object, e As EventArgs)
        Dim t As Tile = tiles(CInt(CType(sender, Control).Tag))
        t.Box.BackColor = Color.White
        t.Header.BackColor = t.HeaderColor
        t.Header.ForeColor = Color.White
        t.SubHeader.BackColor = Color.White
    End Sub

    Private Sub Tile_Click(sender As Object, e As EventArgs)
        OpenTile(CInt(CType(sender, Control).Tag))
    End Sub

    ''' <summary>Opens tile index's form as a dialog, as a click on the tile does.</summary>
    Private Sub OpenTile(ByVal index As Integer)
        Dim t As Tile = tiles(index)
        If t.NeedsI2c AndAlso Device(SelectedDeviceIndex).i2cOK <> 2 Then
            MsgBox("i2c connecton is not ready.")
        ElseIf t.HoldsPoll Then
            Dim CheckBoard As Boolean = CheckBoardStatus
            CheckBoardStatus = False
            ShowTileForm(t)
            CheckBoardStatus = CheckBoard
        Else
            ShowTileForm(t)
        End If
    End Sub

    Private Sub ShowTileForm(ByVal t As Tile)
        Dim subForm As Form = t.Opener()
        subForm.ShowDialog()
        subForm.Dispose()
    End Sub

End Class
