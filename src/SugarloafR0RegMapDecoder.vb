''' <summary>
''' Builds a decoded summary of the device's registers each time the form is shown.
''' UpdateRegisterSummary walks the register table from SugarloafR0RegisterDesigner, reads and
''' decodes each register for the selected device, and stores the rows in the lvwDecodeItem buffer.
''' It adds a category title row whenever the category changes. It then sorts the buffered rows into
''' three list views by their group column and colours them, showing PMBus registers only for the
''' ICDESIGN, FAE and POWERUSER user levels.
''' </summary>
Public Class SugarloafR0RegMapDecoder
    Public lvwDecode As ListView
    Dim lvwDecodeItem(1000, 3) As String
    Dim reg(500, 7) As String
    Dim currentRegister As stRegisterList
    Dim currentCatagory As String = ""
    Dim previousCatagory As String = ""

    '========================================================================
    'Description: Reads and decodes the registers and fills the decode lists
    '========================================================================
    Private Sub UpdateRegisterSummary()
        Dim newItem As ListViewItem

        'Put Summary of register information into a list
        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)


        Dim index As Integer = 0
        Dim Rcount As Integer = 0
        Dim Rindex As Integer = 0

        reg = SugarloafR0RegisterDesigner.SugarloafR0RegDesigner
        ' The table has eight columns (0 to 7), so its total length divided by 8 gives the row
        ' count; for example, 40 elements give 5 registers.
        Rcount = reg.Length / 8
        Try
            While (index < Rcount)
                currentCatagory = reg(index, 1)
                If (currentCatagory <> "PMBus") Or (currentCatagory = "PMBus" And (GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "POWERUSER")) Then
                    ' previousCatagory is a field, so its value carries over between calls.
                    If currentCatagory <> previousCatagory Then 'avoid repeatance of catagory
                        lvwDecodeItem(Rindex, 0) = reg(index, 1)
                        lvwDecodeItem(Rindex, 1) = ""
                        lvwDecodeItem(Rindex, 2) = ""
                        ' The title row keeps its value and decode columns empty and copies the
                        ' group name, so it lands in the same list view as its registers.
                        lvwDecodeItem(Rindex, 3) = reg(index, 0)

                        Rindex += 1
                    End If

                    ' Columns 3 to 6 of the table describe the register; the resulting
                    ' currentRegister is used both to read the value and to decode it.
                    currentRegister = SetRegister(reg(index, 3), reg(index, 4), reg(index, 5), reg(index, 6))
                    lvwDecodeItem(Rindex, 0) = reg(index, 2)
                    lvwDecodeItem(Rindex, 1) = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister)
                    lvwDecodeItem(Rindex, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(Rindex, 3) = reg(index, 0)

                    previousCatagory = currentCatagory
                    Rindex += 1
                End If
                index += 1
            End While
        Catch ex As Exception
            ' Rows collected before the failure are kept, so the list views still show the partial
            ' scan.
            MessageBox.Show("Register scan stopped; later registers are not listed." & vbCrLf & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Rindex pointed one past the last filled row, so it is stepped back to be the last valid
        ' index for the loop below.
        Rindex = Rindex - 1
        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()


        Dim colors() As Color = {Color.White, Color.LightGray}


        For index = 0 To Rindex
            Select Case lvwDecodeItem(index, 3)
                Case "Common"
                    newItem = lvwCommonRegDecode.Items.Add(lvwDecodeItem(index, 0))
                ' Group Loop0 goes to lvwLoop1RegDecode and Loop1 goes to lvwLoop2RegDecode; rows
                ' from any other group are skipped.
                Case "Loop0"
                    newItem = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(index, 0))
                Case "Loop1"
                    newItem = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(index, 0))
                Case Else
                    Continue For
            End Select


            newItem.SubItems.Add(lvwDecodeItem(index, 1))
            newItem.SubItems.Add(lvwDecodeItem(index, 2))

            'Category title rows get a Yellow/Green background
            If lvwDecodeItem(index, 1) = "" Then
                newItem.SubItems(0).BackColor = Color.YellowGreen
                newItem.SubItems(1).BackColor = Color.YellowGreen
                newItem.SubItems(2).BackColor = Color.YellowGreen
            Else
                ' Shading uses the row's index in the combined buffer, not its position in the
                ' target list view. For example, buffer row 4 is White and row 5 is LightGray.
                newItem.SubItems(0).BackColor = colors(index Mod 2)
                newItem.SubItems(1).BackColor = colors(index Mod 2)
                newItem.SubItems(2).BackColor = colors(index Mod 2)
            End If
        Next index
    End Sub

    Private Sub SugarloafR0RegMapDecoder_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateRegisterSummary()
    End Sub


End Class
