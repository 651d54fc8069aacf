' Builds a register summary when the form is first shown. It reads a register design table and
' skips PMBus rows unless the user level allows them. For each remaining row it reads and decodes
' the register's value for the selected device, staging rows in a fixed buffer. The buffer is then
' split across three list views by page. Each time the category changes, a header row is added.
Option Strict Off

Public Class BrotherRegMapDecoder

    Public lvwDecode As ListView
    ''' <summary>
    ''' Staging buffer: column 0 is the name, 1 the raw value, 2 the decoded text and 3 the page
    ''' tag, for up to 1001 rows.
    ''' </summary>
    Private lvwDecodeItem(1000, 3) As String
    Private reg(500, 7) As String


    ' Initialize variables
    Private currentRegister As stRegisterList
    Private currentCatagory As String = ""
    ''' <summary>
    ''' Being a field, this keeps the last category seen, even between calls.
    ''' </summary>
    Private previousCatagory As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub UpdateRegisterSummary()
        Dim lvi As ListViewItem
        Dim i As Int32 = 0
        Dim y As Int32 = 0

        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)

        Dim mItemIndex As Int32 = 0
        Dim strValue As String = ""

        ' Get Register Design
        reg = BrotherRegisterDesigner.BrotherRegDesigner

        ' Assumes eight columns per design row, so 4008 elements give 501 rows; Option Strict Off
        ' lets the Double quotient convert to Int32 implicitly.
        Dim registerCount As Int32 = reg.Length / 8

        Try
            While (i < registerCount)

                currentCatagory = reg(i, 1)

                ' PMBus rows appear only for the ICDESIGN, FAE and POWERUSER levels; every other
                ' category is always shown.
                If (currentCatagory <> "PMBus" Or (currentCatagory = "PMBus" And (GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "POWERUSER"))) Then

                    ' A header row has empty value and decoded cells, which later marks it for
                    ' highlighting.
                    If (currentCatagory <> previousCatagory) Then
                        lvwDecodeItem(mItemIndex, 0) = reg(i, 1)
                        lvwDecodeItem(mItemIndex, 1) = ""
                        lvwDecodeItem(mItemIndex, 2) = ""
                        lvwDecodeItem(mItemIndex, 3) = reg(i, 0)
                        mItemIndex += 1
                    End If

                    currentRegister = SetRegister(reg(i, 3), reg(i, 4), reg(i, 5), reg(i, 6))


                    lvwDecodeItem(mItemIndex, 0) = (reg(i, 2))
                    lvwDecodeItem(mItemIndex, 1) = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister)

                    strValue = DecodeRegister(currentRegister)
                    lvwDecodeItem(mItemIndex, 2) = strValue
                    lvwDecodeItem(mItemIndex, 3) = (reg(i, 0))

                    previousCatagory = currentCatagory
                    mItemIndex += 1

                End If
                i += 1
            End While

        Catch ex As Exception
            ' Rows staged before the failure are still displayed below.
            MessageBox.Show("Register scan stopped early; the register list is incomplete." & Environment.NewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Makes mItemIndex the last filled row; with no rows it becomes -1 and the fill loop is
        ' skipped.
        mItemIndex -= 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()


        Dim colors(1) As Color
        colors(0) = Color.White
        colors(1) = Color.LightGray


        For y = 0 To mItemIndex
            'make new listview item
            Select Case (lvwDecodeItem(y, 3))
                Case "Common"
                    lvi = lvwCommonRegDecode.Items.Add(lvwDecodeItem(y, 0))
                Case "Loop0"
                    ' Page "Loop0" fills the loop 1 view and "Loop1" the loop 2 view.
                    lvi = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(y, 0))
                Case "Loop1"
                    lvi = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(y, 0))
            End Select

            lvi.SubItems.Add(lvwDecodeItem(y, 1))
            lvi.SubItems.Add(lvwDecodeItem(y, 2))
            If (lvwDecodeItem(y, 1) = "") Then
                lvi.SubItems(0).BackColor = System.Drawing.Color.YellowGreen
                lvi.SubItems(1).BackColor = System.Drawing.Color.YellowGreen
                lvi.SubItems(2).BackColor = System.Drawing.Color.YellowGreen
            Else
                ' Uses stripes by buffer index, so y=3 is light gray and y=4 white.
                lvi.SubItems(0).BackColor = colors(y Mod 2)
                lvi.SubItems(1).BackColor = colors(y Mod 2)
                lvi.SubItems(2).BackColor = colors(y Mod 2)
            End If
        Next
    End Sub

    Private Sub EvsanorRegMapDecoder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UpdateRegisterSummary()
    End Sub


End Class
