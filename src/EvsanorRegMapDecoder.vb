''' <summary>
''' Builds a register summary when the form is shown. It walks a register table row by row and reads
''' and decodes each visible register for the selected device. It stages the results in a fixed-size
''' buffer and inserts a heading row whenever the category changes. It then routes every staged row
''' into one of three list views by its group column.
''' </summary>
Public Class EvsanorRegMapDecoder
    Public lvwDecode As ListView
    ''' <summary>
    ''' Staged rows of four columns: name, raw value, decoded text and group ("Common", "Loop0" or
    ''' "Loop1"), at most 1001 rows.
    ''' </summary>
    Private lvwDecodeItem(1000, 3) As String
    Private reg(500, 7) As String
    Private currentRegister As stRegisterList
    Private currentCatagory As String = ""
    ''' <summary>
    ''' Not reset before the loop, so it carries over between calls; a heading is added only when a
    ''' row's category differs from the last included one.
    ''' </summary>
    Private previousCatagory As String = ""

    Public Sub New()
        'The Me.InitializeComponent call is required for Windows Forms designer support.
        InitializeComponent()
    End Sub

    Private Sub UpdateRegisterSummary()
        Dim lvwItem As ListViewItem
        Dim valueColor As Color()
        Dim index As Integer = 0
        Dim decodeIndex As Integer = 0
        Dim numberOfRegisters As Integer = 0
        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)

        reg = EvsanorRegisterDesigner.EvsanorRegDesigner
        ' Assumes eight columns per row, e.g. 80 elements gives 10 registers.
        numberOfRegisters = reg.Length / 8

        Try
            While index < numberOfRegisters
                currentCatagory = reg(index, 1)

                ' Non-PMBus rows always pass; PMBus rows pass only for the ICDESIGN, FAE and
                ' POWERUSER user levels.
                If currentCatagory <> "PMBus" Or (currentCatagory = "PMBus" And (GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "FAE" Or GlobalVariables.Board.UserLevel = "POWERUSER")) Then

                    'Check if this is a new register type
                    If currentCatagory <> previousCatagory Then
                        lvwDecodeItem(decodeIndex, 0) = reg(index, 1)
                        lvwDecodeItem(decodeIndex, 1) = ""
                        lvwDecodeItem(decodeIndex, 2) = ""
                        lvwDecodeItem(decodeIndex, 3) = reg(index, 0)
                        decodeIndex += 1
                    End If

                    'Initialize Current Register
                    currentRegister = SetRegister(reg(index, 3), reg(index, 4), reg(index, 5), reg(index, 6))

                    lvwDecodeItem(decodeIndex, 0) = reg(index, 2)
                    lvwDecodeItem(decodeIndex, 1) = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister)
                    lvwDecodeItem(decodeIndex, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(decodeIndex, 3) = reg(index, 0)
                    previousCatagory = currentCatagory
                    decodeIndex += 1
                End If
                index += 1
            End While
        Catch ex As Exception
            ' Rows staged before the failure remain and are still displayed below.
            MessageBox.Show("The register list is incomplete: " & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Turns the row count into the last index for the inclusive loop; with no rows it becomes
        ' -1 and nothing is added.
        decodeIndex -= 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        valueColor = {Color.White, Color.LightGray}
        For index = 0 To decodeIndex
            Select Case lvwDecodeItem(index, 3)
                Case "Common"
                    lvwItem = lvwCommonRegDecode.Items.Add(lvwDecodeItem(index, 0))
                Case "Loop0"
                    lvwItem = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(index, 0))
                Case "Loop1"
                    lvwItem = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(index, 0))
            End Select
            lvwItem.SubItems.Add(lvwDecodeItem(index, 1))
            lvwItem.SubItems.Add(lvwDecodeItem(index, 2))
            ' Heading rows are the only rows with an empty value, so they are highlighted. Data
            ' rows alternate shading by their index in the whole buffer, not within each list
            ' view.
            If lvwDecodeItem(index, 1) = "" Then
                lvwItem.SubItems(0).BackColor = Color.YellowGreen
                lvwItem.SubItems(1).BackColor = Color.YellowGreen
                lvwItem.SubItems(2).BackColor = Color.YellowGreen
            Else
                lvwItem.SubItems(0).BackColor = valueColor(index Mod 2)
                lvwItem.SubItems(1).BackColor = valueColor(index Mod 2)
                lvwItem.SubItems(2).BackColor = valueColor(index Mod 2)
            End If
        Next

    End Sub

    Private Sub EvsanorRegMapDecoder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateRegisterSummary()
    End Sub
End Class
