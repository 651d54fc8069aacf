''' <summary>
''' Builds a decoded register summary: it walks the SaddlebackRegisterDesigner table, reads each
''' register's value for the selected device, decodes it, and spreads the rows across three list
''' views. Each table row has eight columns: column 1 is the category, column 2 the display name,
''' columns 3 to 6 feed SetRegister, and column 0 picks the target list. Rows are first staged in
''' lvwDecodeItem, with a header row added whenever the category changes, and only then copied into
''' the list views. previousCatagory is a field, so it keeps its value between calls.
''' </summary>
Public Class SaddlebackRegMapDecoder
    Public lvwDecode As ListView

    Dim lvwDecodeItem(1000, 3) As String
    Dim reg(500, 7) As String
    Dim currentRegister As stRegisterList
    Dim currentCatagory As String = ""
    Dim previousCatagory As String = ""

    Private Sub UpdateRegisterSummary()
        Dim lvwItem As ListViewItem

        System.Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)
        Dim j As Integer = 0
        Dim n As Integer = 0
        Dim RegCount As Integer = 0

        Dim listColor() As Color = New Color() {Color.White, Color.LightGray}

        reg = SaddlebackRegisterDesigner.SaddlebackRegDesigner
        ' Length counts every element of the two-dimensional array, so dividing by the eight
        ' columns gives the row count; an 80-element table gives 80 / 8 = 10 rows.
        RegCount = CInt(reg.Length / 8)

        Try
            While (j < RegCount)

                'Match Catagory
                currentCatagory = reg(j, 1)
                'PMBus registers are only decoded by IC Designer, FAE, or the PowerUser users
                If (((currentCatagory <> "PMBus") Or ((currentCatagory = "PMBus") And (((GlobalVariables.Board.UserLevel = "ICDESIGN") Or (GlobalVariables.Board.UserLevel = "FAE") Or (GlobalVariables.Board.UserLevel = "POWERUSER")))))) Then

                    ' A new category adds a header row with empty value and decode columns; the
                    ' empty value column later selects the YellowGreen fill for it.
                    If (currentCatagory <> previousCatagory) Then
                        lvwDecodeItem(n, 0) = reg(j, 1)
                        lvwDecodeItem(n, 1) = ""
                        lvwDecodeItem(n, 2) = ""
                        lvwDecodeItem(n, 3) = reg(j, 0)
                        n += 1
                    End If

                    currentRegister = SetRegister(reg(j, 3), reg(j, 4), reg(j, 5), reg(j, 6))
                    lvwDecodeItem(n, 0) = reg(j, 2)
                    lvwDecodeItem(n, 1) = CStr(GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister))
                    lvwDecodeItem(n, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(n, 3) = reg(j, 0)

                    'Increment item count
                    previousCatagory = currentCatagory
                    n += 1
                End If
                j += 1
            End While
        Catch ex As Exception
            ' Any failure, including running past the 1001 staging rows, stops the walk, but the
            ' rows staged so far are still shown below.
            MessageBox.Show("The register list is incomplete: " & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' n now points at the last staged row; with nothing staged it becomes -1 and the fill loop
        ' runs zero times.
        n = n - 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()


        'Fill List-view
        For i As Integer = 0 To n
            Select Case lvwDecodeItem(i, 3)
                Case "Common"
                    lvwItem = lvwCommonRegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop0"
                    lvwItem = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop1"
                    lvwItem = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(i, 0))
            End Select

            lvwItem.SubItems.Add(lvwDecodeItem(i, 1))
            lvwItem.SubItems.Add(lvwDecodeItem(i, 2))

            If (lvwDecodeItem(i, 1) = "") Then
                lvwItem.SubItems.Item(0).BackColor = Color.YellowGreen
                lvwItem.SubItems.Item(1).BackColor = Color.YellowGreen
                lvwItem.SubItems.Item(2).BackColor = Color.YellowGreen
            Else
                'Alternate colors for each row
                lvwItem.SubItems.Item(0).BackColor = listColor(i Mod 2)
                lvwItem.SubItems.Item(1).BackColor = listColor(i Mod 2)
                lvwItem.SubItems.Item(2).BackColor = listColor(i Mod 2)
            End If
        Next

    End Sub

    Private Sub SaddlebackRegMapDecoder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateRegisterSummary()
    End Sub
End Class
