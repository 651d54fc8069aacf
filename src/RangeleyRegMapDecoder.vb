' Fills a register decode form for the selected device and can export its contents to Excel. When
' the form is shown, UpdateRegisterSummary walks the designer register table. It reads and decodes
' each register into the shared lvwDecodeItem buffer and inserts a header row whenever the
' category changes. It then deals the buffer rows into three list views by tab key and records
' where the loop 1 and loop 2 rows begin. The export handler slices the buffer at those indexes
' into three worksheets, which it builds in a hidden Excel instance through COM interop.
Imports Microsoft.Office.Interop
Imports System.Drawing.Color

Public Class RangeleyRegMapDecoder


    Public lvwDecode As ListView
    ''' <summary>
    ''' Columns are name, value, decoded text and tab key. Rows 0 to 700 are shared with the export.
    ''' </summary>
    Private lvwDecodeItem(700, 3) As String
    ''' <summary>
    ''' Buffer row where the loop 1 rows begin, which equals the count of Common rows. It is set at
    ''' the end of each fill and read by the export, and stays 0 until the first fill.
    ''' </summary>
    Private loop1StartIndex As Integer = 0
    Private loop2StartIndex As Integer = 0
    ''' <summary>
    ''' Row layout as used here: column 0 is the tab key, 1 the category, 2 the register name, and 3
    ''' to 6 are passed to SetRegister. The whole array is replaced by the designer table on each
    ''' fill.
    ''' </summary>
    Private reg(500, 7) As String
    Private currentRegister As stRegisterList
    Private currentCatagory As String = ""
    ''' <summary>
    ''' Category of the last register shown. A header row is added only when a shown register's
    ''' category differs from it, so hidden PMBus rows never change it.
    ''' </summary>
    Private previousCatagory As String = ""

    ''' <summary>
    ''' Rebuilds the buffer and the three list views from live reads, with one GetWordRegisterValue
    ''' call per shown register.
    ''' </summary>
    Private Sub UpdateRegisterSummary()
        Dim row As ListViewItem
        Dim i As Integer = 0
        Dim n As Integer = 0
        Dim regQty As Integer = 0

        'clear lvwDecodeItem
        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)

        'initialize variables
        n = 0
        regQty = 0
        i = 0
        ' Length counts every cell, so dividing by the 8 columns gives the row count; for example,
        ' 501 x 8 = 4008 cells gives 501 rows.
        reg = RangeleyRegisterDesigner.RangeleyRegDesigner

        'calculate register quantity
        regQty = reg.Length / 8

        ' Any exception, including running past row 700 of lvwDecodeItem, ends the fill with a
        ' message. Rows filled so far are still shown.
        Try
            Do While (n < regQty)

                ' PMBus registers are shown only at the ICDESIGN, FAE and POWERUSER user levels.
                ' At other levels they are skipped entirely, header included.
                currentCatagory = reg(n, 1)

                'disable displaying PMBus registers
                If (currentCatagory <> "PMBus") Or ((currentCatagory = "PMBus") And ((Board.UserLevel = "ICDESIGN") Or (Board.UserLevel = "FAE") Or (Board.UserLevel = "POWERUSER"))) Then

                    'add register catagory 
                    If (currentCatagory <> previousCatagory) Then
                        lvwDecodeItem(i, 0) = reg(n, 1)
                        lvwDecodeItem(i, 1) = ""
                        lvwDecodeItem(i, 2) = ""
                        ' The header row takes its first register's tab key, so it lands in the
                        ' same list view as that register.
                        lvwDecodeItem(i, 3) = reg(n, 0) '-----> ListView Index, needed to assign NumbericUpDown
                        i += 1
                    End If

                    'add register
                    currentRegister = SetRegister(reg(n, 3), reg(n, 4), reg(n, 5), reg(n, 6))
                    lvwDecodeItem(i, 0) = reg(n, 2)
                    lvwDecodeItem(i, 1) = CStr(GetWordRegisterValue(SelectedDeviceIndex, currentRegister))
                    lvwDecodeItem(i, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(i, 3) = reg(n, 0) '-----> ListView Index, needed to assign NumbericUpDown
                    previousCatagory = currentCatagory
                    i += 1

                End If

                n += 1

            Loop

        Catch ex As Exception
            MessageBox.Show("The register list is incomplete: " & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        'Clean up data
        i = i - 1

        'clear and refresh listview

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        Dim itemcolor As Color() = {White, LightGray}

        ' After the decrement, i is the last filled buffer row. If nothing was filled, i is -1 and
        ' this loop does not run.
        For n = 0 To i

            ' Key Loop0 goes to the loop 1 view and key Loop1 to the loop 2 view.
            Select Case lvwDecodeItem(n, 3)
                Case "Common"
                    row = lvwCommonRegDecode.Items.Add(lvwDecodeItem(n, 0))
                Case "Loop0"
                    row = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(n, 0))
                Case "Loop1"
                    row = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(n, 0))
            End Select

            row.SubItems.Add(lvwDecodeItem(n, 1))
            row.SubItems.Add(lvwDecodeItem(n, 2))

            ' Header rows are the only rows whose value column is left empty, since register
            ' values come from CStr of a number; they are shaded yellow-green.
            If (lvwDecodeItem(n, 1) = "") Then
                row.SubItems(0).BackColor = Color.YellowGreen
                row.SubItems(1).BackColor = Color.YellowGreen
                row.SubItems(2).BackColor = Color.YellowGreen
            Else
                ' The alternation follows the buffer index n, not the position within each list
                ' view. After a header row, or across views, two neighbouring rows can therefore
                ' share a colour.
                row.SubItems(0).BackColor = itemcolor(n Mod 2)
                row.SubItems(1).BackColor = itemcolor(n Mod 2)
                row.SubItems(2).BackColor = itemcolor(n Mod 2)
            End If

        Next n

        ' The export slices the buffer by these counts, which lines up only when the buffer holds
        ' all Common rows first, then all Loop0 rows, then all Loop1 rows. For example, 40 Common
        ' rows and 60 Loop0 rows give starts of 40 and 100.
        loop1StartIndex = lvwCommonRegDecode.Items.Count
        loop2StartIndex = loop1StartIndex + lvwLoop1RegDecode.Items.Count

    End Sub

    Private Sub RangeleyRegMapDecoder_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Me.Text = Device(SelectedDeviceIndex).PartNumber().ToString() + " Register Map Decoder"
        UpdateRegisterSummary()

    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path resolves against the current working directory, and any failure to
            ' start it shows the message.
            Process.Start(".\Help\Sugarloaf\Utilities\HF_UT_RegDecoder.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

    Private Sub btnExportToXLS_Click(sender As System.Object, e As System.EventArgs) Handles btnExportToXLS.Click
        Dim saveBoardConfig As New SaveFileDialog()
        Dim commonData(500, 2) As String
        Dim loop1Data(500, 2) As String
        Dim loop2Data(500, 2) As String
        Dim m As Integer = 0
        Dim n As Integer = 0
        Dim p As Integer = 0
        Dim x As Integer = 0
        Dim y As Integer = 0

        ' Only columns 0 to 2 are copied, so the tab key column is left out of the export.
        For i = 0 To loop1StartIndex - 1
            For j = 0 To 2
                commonData(m, j) = lvwDecodeItem(i, j)
            Next j
            m = m + 1
        Next i

        For i = loop1StartIndex To loop2StartIndex - 1
            For j = 0 To 2
                loop1Data(n, j) = lvwDecodeItem(i, j)
            Next j
            n = n + 1
        Next i

        ' Loop 2 takes every remaining buffer row, up to row 700, including cleared trailing rows.
        For i = loop2StartIndex To (lvwDecodeItem.Length / 4) - 1
            For j = 0 To 2
                loop2Data(p, j) = lvwDecodeItem(i, j)
            Next j
            p = p + 1
        Next i

        With saveBoardConfig
            .DefaultExt = "xlsx"
            .Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"
        End With

        If (saveBoardConfig.ShowDialog() = DialogResult.OK) Then
            Dim i As Integer = 0
            Dim resultSheet(2) As Excel.Worksheet

            Dim excelApp = New Excel.Application
            excelApp.Visible = False
            Dim Workbook As Excel.Workbook
            Workbook = excelApp.Workbooks.Add()
            Dim xlsSheet As Excel.Worksheet
            xlsSheet = CType(Workbook.ActiveSheet, Excel.Worksheet)

            ' Sheets.Add with a sheet argument inserts the new sheet before that sheet, so every
            ' new sheet goes directly in front of the workbook's original active sheet.
            resultSheet(0) = CType(Workbook.Sheets.Add(xlsSheet), Excel.Worksheet)
            resultSheet(0).Range("A1").Value = "Register"
            resultSheet(0).Range("B1").Value = "Register Value"
            resultSheet(0).Range("C1").Value = "Decoded Meaning"
            resultSheet(0).Range("A1").Font.Bold = True
            resultSheet(0).Range("B1").Font.Bold = True
            resultSheet(0).Range("C1").Font.Bold = True
            ' A2:C501 receives the first 500 rows of the 501-row array, below the bold header row.
            resultSheet(0).Range("A2").Resize(500, 3).Value = commonData

            resultSheet(0).Name = "Common"

            resultSheet(1) = CType(Workbook.Sheets.Add(xlsSheet), Excel.Worksheet)
            ' After the first insert the order is Common and then the original sheet, so the
            ' second new sheet sits at position 2 and Worksheets(2) is that same sheet. Likewise,
            ' the third new sheet sits at position 3, which gives the final order Common, Loop 1,
            ' Loop 2, then the original sheets.
            resultSheet(1) = CType(Workbook.Worksheets(2), Excel.Worksheet)
            resultSheet(1).Range("A1").Value = "Register"
            resultSheet(1).Range("B1").Value = "Register Value"
            resultSheet(1).Range("C1").Value = "Decoded Meaning"
            resultSheet(1).Range("A1").Font.Bold = True
            resultSheet(1).Range("B1").Font.Bold = True
            resultSheet(1).Range("C1").Font.Bold = True
            resultSheet(1).Range("A2").Resize(500, 3).Value = loop1Data

            resultSheet(1).Name = "Loop 1"

            resultSheet(2) = CType(Workbook.Sheets.Add(xlsSheet), Excel.Worksheet)
            resultSheet(2) = CType(Workbook.Worksheets(3), Excel.Worksheet)
            resultSheet(2).Range("A1").Value = "Register"
            resultSheet(2).Range("B1").Value = "Register Value"
            resultSheet(2).Range("C1").Value = "Decoded Meaning"
            resultSheet(2).Range("A1").Font.Bold = True
            resultSheet(2).Range("B1").Font.Bold = True
            resultSheet(2).Range("C1").Font.Bold = True
            resultSheet(2).Range("A2").Resize(500, 3).Value = loop2Data

            resultSheet(2).Name = "Loop 2"


            Try
                ' The file name comes from the dialog, which has already asked before overwriting
                ' an existing file.
                Workbook.SaveAs(saveBoardConfig.FileName)
            Finally
                ' Dropping the references and forcing a collection lets the COM wrappers release,
                ' so the hidden Excel process can end, whether the save worked or threw.
                resultSheet = Nothing
                Workbook = Nothing
                excelApp.Quit()
            End Try
            excelApp = Nothing
            GC.Collect()

            ' The dialog is disposed only on this OK path, after the Excel instance has been told
            ' to quit.
            saveBoardConfig.Dispose()
            saveBoardConfig = Nothing
        End If

    End Sub

End Class
