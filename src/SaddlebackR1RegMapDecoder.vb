''' <summary>
''' Builds a three-tab register summary each time the form is shown. It scans the register
''' designer's table, keeps rows whose category is not PMBus or whose user level permits PMBus, and
''' flattens them into a staging array, adding a header row whenever the category changes. Each
''' register row carries the word read from the selected device and its decoded text. Staging rows
''' then go to the Common, Loop0 or Loop1 list view by their column 3 key, with headers highlighted
''' and data rows striped.
''' </summary>
Public Class SaddlebackR1RegMapDecoder

    Public lvwDecode As ListView
    ''' <summary>
    ''' Staging rows hold the name, raw value, decoded text and page key, in that column order.
    ''' </summary>
    Dim lvwDecodeItem(1000, 3) As String
    Dim reg(500, 7) As String
    Dim currentRegister As stRegisterList
    Dim currentCatagory As String = ""
    ''' <summary>
    ''' As a field it keeps its value between calls, so a repeat run compares the first category
    ''' against the last one of the previous run.
    ''' </summary>
    Dim previousCatagory As String = ""

    Private Sub UpdateRegisterSummary()

        Dim i, k, numberOfRegisters As Integer
        Dim ListItem As ListViewItem
        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)

        k = 0
        i = 0
        numberOfRegisters = 0
        reg = SaddlebackR1RegisterDesigner.SaddlebackR1RegDesigner

        ' The table has 8 columns per row, so a 501-by-8 array of 4008 elements gives 501 rows.
        numberOfRegisters = reg.Length / 8

        ' An exception, such as passing 1001 rows, stops the scan with a message, but rows filled
        ' so far are still shown.
        Try
            While k < numberOfRegisters

                currentCatagory = reg(k, 1)
                ' And binds tighter than Or, so this reads as not PMBus, or PMBus with a
                ' privileged user level.
                If (currentCatagory <> "PMBus") Or (currentCatagory = "PMBus") And ((GlobalVariables.Board.UserLevel = "ICDESIGN") Or (GlobalVariables.Board.UserLevel = "FAE") Or (GlobalVariables.Board.UserLevel = "POWERUSER")) Then

                    ' Header rows leave the value column empty, which later selects the
                    ' YellowGreen highlight.
                    If currentCatagory <> previousCatagory Then
                        lvwDecodeItem(i, 0) = reg(k, 1)
                        lvwDecodeItem(i, 1) = ""
                        lvwDecodeItem(i, 2) = ""
                        lvwDecodeItem(i, 3) = reg(k, 0)
                        i = i + 1
                    End If

                    currentRegister = SetRegister(reg(k, 3), reg(k, 4), reg(k, 5), reg(k, 6))
                    lvwDecodeItem(i, 0) = reg(k, 2)
                    lvwDecodeItem(i, 1) = GetWordRegisterValue(SelectedDeviceIndex, currentRegister)
                    lvwDecodeItem(i, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(i, 3) = reg(k, 0)
                    previousCatagory = currentCatagory
                    i = i + 1
                End If
                k = k + 1
            End While
        Catch ex As Exception
            MessageBox.Show("The register list is incomplete: " & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' With no rows kept, i becomes -1 and the fill loop below never runs.
        i = i - 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        Dim RowColor() As Color = {Color.White, Color.LightGray}

        For k = 0 To i

            Select Case lvwDecodeItem(k, 3)
                Case "Common"
                    ListItem = lvwCommonRegDecode.Items.Add(lvwDecodeItem(k, 0))
                Case "Loop0"
                    ListItem = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(k, 0))
                Case "Loop1"
                    ListItem = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(k, 0))

            End Select

            ListItem.SubItems.Add(lvwDecodeItem(k, 1))
            ListItem.SubItems.Add(lvwDecodeItem(k, 2))

            If lvwDecodeItem(k, 1) = "" Then
                ListItem.SubItems(0).BackColor = Color.YellowGreen
                ListItem.SubItems(1).BackColor = Color.YellowGreen
                ListItem.SubItems(2).BackColor = Color.YellowGreen
            Else
                ' Stripes follow the staging index, not the position within each list view.
                ListItem.SubItems(0).BackColor = RowColor(k Mod 2)
                ListItem.SubItems(1).BackColor = RowColor(k Mod 2)
                ListItem.SubItems(2).BackColor = RowColor(k Mod 2)
            End If

        Next k

    End Sub

    Private Sub SaddlebackR1RegMapDecoder_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateRegisterSummary()
    End Sub
End Class
