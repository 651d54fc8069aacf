''' <summary>
''' When the form is shown, this class reads the register design table and builds one row list in
''' the lvwDecodeItem buffer, then copies those rows into three list views. Each table row adds a
''' register row with its raw word value and decoded text. A category header row comes first
''' whenever the category changes. Rows in the PMBus category appear only for some user levels.
''' Column 0 of each table row ("Common", "Loop0" or "Loop1") picks which list view shows it.
''' </summary>
Public Class EvsanorR1RegMapDecoder

    Public lvwDecode As ListView

    ''' <summary>
    ''' Row buffer between the scan and the display: column 0 holds the category or register name, 1
    ''' the value text, 2 the decoded text, and 3 the group key that picks the list view.
    ''' </summary>
    Dim lvwDecodeItem(1000, 3) As String
    Dim reg(500, 7) As String
    Dim currentRegister As stRegisterList
    Dim currentCatagory As String = ""
    ''' <summary>
    ''' Kept between calls, so a header row is added only when the category differs from the last
    ''' one added.
    ''' </summary>
    Dim previousCatagory As String = ""

    Private Sub UpdateRegisterSummary()
        Dim lvwItemDecode As ListViewItem           'Used for displaying summary of registers

        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)

        Dim i As Integer = 0
        Dim iIncrement As Integer = 0
        Dim iTotalElements As Integer = 0

        reg = EvsanorR1RegisterDesigner.EvsanorR1RegDesigner

        ' Length counts every element, and there are 8 columns per row, so a 501-by-8 table gives
        ' 4008 / 8 = 501 rows.
        iTotalElements = CInt((reg.Length) / 8)

        ' Any exception ends the scan with a message, and the rows collected before it are still
        ' shown.
        Try
            Do While i < iTotalElements

                currentCatagory = reg(i, 1)

                If (currentCatagory <> "PMBus") Or (currentCatagory = "PMBus" And (GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "POWERUSER")) Then
                    ' A header row has an empty value column, and the display loop uses that to
                    ' colour it as a header.
                    If (currentCatagory <> previousCatagory) Then
                        lvwDecodeItem(iIncrement, 0) = reg(i, 1)
                        lvwDecodeItem(iIncrement, 1) = ""
                        lvwDecodeItem(iIncrement, 2) = ""
                        lvwDecodeItem(iIncrement, 3) = reg(i, 0)
                        iIncrement = iIncrement + 1
                    End If

                    currentRegister = SetRegister(reg(i, 3), reg(i, 4), reg(i, 5), reg(i, 6))

                    lvwDecodeItem(iIncrement, 0) = reg(i, 2)
                    lvwDecodeItem(iIncrement, 1) = CStr(GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister))
                    lvwDecodeItem(iIncrement, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(iIncrement, 3) = reg(i, 0)

                    previousCatagory = currentCatagory
                    iIncrement = iIncrement + 1
                End If

                i = i + 1

            Loop
        Catch ex As Exception
            MessageBox.Show("The register list is incomplete: " & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' The counter ends one past the last filled row, so this makes it the last index for the
        ' inclusive loop below. With no rows it becomes -1, and the loop does not run.
        iIncrement = iIncrement - 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        Dim RowColor(1) As Color
        RowColor(0) = Color.White
        RowColor(1) = Color.LightGray

        For i = 0 To iIncrement

            Select Case lvwDecodeItem(i, 3)

                Case "Common"
                    lvwItemDecode = lvwCommonRegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop0"
                    lvwItemDecode = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop1"
                    lvwItemDecode = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(i, 0))
            End Select


            lvwItemDecode.SubItems.Add(lvwDecodeItem(i, 1))
            lvwItemDecode.SubItems.Add(lvwDecodeItem(i, 2))

            If (lvwDecodeItem(i, 1) = "") Then
                lvwItemDecode.SubItems(0).BackColor = Color.YellowGreen
                lvwItemDecode.SubItems(1).BackColor = Color.YellowGreen
                lvwItemDecode.SubItems(2).BackColor = Color.YellowGreen
            Else
                ' i counts rows across all three lists, so the stripes within one list may not
                ' alternate.
                lvwItemDecode.SubItems(0).BackColor = RowColor(i Mod 2)
                lvwItemDecode.SubItems(1).BackColor = RowColor(i Mod 2)
                lvwItemDecode.SubItems(2).BackColor = RowColor(i Mod 2)
            End If
        Next

    End Sub

    Private Sub EvsanorRegMapDecoder_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        UpdateRegisterSummary()

    End Sub

End Class
