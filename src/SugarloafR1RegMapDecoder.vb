' Reads a register table from the register designer, reads and decodes each listed register of the
' selected device, and shows the results in three list views split by group (Common, Loop0,
' Loop1). It can also export those views to an Excel workbook. UpdateRegisterSummary runs when the
' form is shown. It fills the class array lvwDecodeItem and records where each group begins. The
' export handler later reads that same array and those start indices, so it relies on the summary
' having run first. Category header rows are placed between register rows in the array and are
' highlighted in the views.
Imports System.IO
Imports System.Data.OleDb
Imports System.Math

Imports Microsoft.Office.Interop

Public Class SugarloafR1RegMapDecoder
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' This form will display an explanation of various status bits
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Class Variables
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public lvwDecode As ListView
    ''' <summary>
    ''' Filled by UpdateRegisterSummary in display order; category header rows sit between register
    ''' rows and carry empty value and decoded columns.
    ''' </summary>
    Private lvwDecodeItem(600, 3) As String     ' 600 x 4 (reg, value, decoded value, group)
    ''' <summary>
    ''' Row in lvwDecodeItem where the Loop0 group begins, taken as the number of rows placed in the
    ''' Common view; the export splits the array at this index.
    ''' </summary>
    Private loop1StartIndex As Integer = 0      ' shows which index in the data log is the start of Loop 1 
    ''' <summary>
    ''' Row in lvwDecodeItem where the Loop1 group begins: the Common row count plus the Loop0 row
    ''' count.
    ''' </summary>
    Private loop2StartIndex As Integer = 0      ' shows which index in the data log is the start of Loop 2
    ''' <summary>
    ''' Replaced by the designer table on each summary; columns used are 0 group, 1 category, 2
    ''' register name, and 3 to 6 passed to SetRegister.
    ''' </summary>
    Dim reg(500, 7) As String                   ' used for storing the SugarloafR1RegDesigner
    Dim currentRegister As stRegisterList       ' variable to store the decoded register
    Dim currentCatagory As String = ""          ' used to store the Catagory
    ''' <summary>
    ''' Kept between rows and between calls, so a header row is written only when the category
    ''' differs from the last register listed.
    ''' </summary>
    Dim previousCatagory As String = ""         ' used to store the Catagory

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Primary High Level methods
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ' Updates the Monitor Status Bits Interpretation Window
    Private Sub UpdateRegisterSummary()
        Dim i As Integer                                ' local increment 
        Dim j As Integer                                ' local increment 
        Dim k As Integer                                ' local increment 
        Dim RegArraySize As Integer
        Dim labelColorLabel() As Color = {Color.White, Color.LightGray}


        Array.Clear(lvwDecodeItem, 0, lvwDecodeItem.Length)        ' clear the array
        i = 0
        j = 0
        k = 0

        reg = SugarloafR1RegisterDesigner.SugarloafR1RegDesigner

        ' Eight columns per row, so the element count divided by 8 gives the row count, e.g. a 501
        ' by 8 table has 4008 elements and yields 501 rows.
        RegArraySize = reg.Length / 8

        Try

            For i = 0 To RegArraySize - 1

                currentCatagory = reg(i, 1)
                ' PMBus rows are listed only for the ICDESIGN, FAE and POWERUSER user levels;
                ' every other category is listed for all users.
                If (currentCatagory <> "PMBus") Or ((currentCatagory = "PMBus") And ((GlobalVariables.Board.UserLevel = "ICDESIGN") Or (GlobalVariables.Board.UserLevel = "FAE") Or (GlobalVariables.Board.UserLevel = "POWERUSER"))) Then

                    ' A new category inserts a header row first, e.g. categories A, A, B give
                    ' header A, two registers, header B, then the third register.
                    If (currentCatagory <> previousCatagory) Then
                        lvwDecodeItem(j, 0) = reg(i, 1)
                        lvwDecodeItem(j, 1) = ""
                        lvwDecodeItem(j, 2) = ""
                        lvwDecodeItem(j, 3) = reg(i, 0)   ' group
                        j = j + 1
                    End If

                    currentRegister = SetRegister(reg(i, 3), reg(i, 4), reg(i, 5), reg(i, 6))
                    lvwDecodeItem(j, 0) = reg(i, 2)
                    lvwDecodeItem(j, 1) = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, currentRegister)
                    lvwDecodeItem(j, 2) = DecodeRegister(currentRegister)
                    lvwDecodeItem(j, 3) = reg(i, 0)   ' group
                    previousCatagory = currentCatagory
                    j = j + 1

                End If

            Next
        Catch ex As Exception
            ' Rows filled before the failing register are kept and are still shown by the loop
            ' below.
            MessageBox.Show("Register scan stopped; later registers are not listed." & vbCrLf & ex.Message, "Register Decode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' j ends one past the last filled row, so it is stepped back to make the display loop
        ' inclusive; five filled rows leave j at 4.
        j = j - 1
        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        For i = 0 To (j)
            Dim lstItem As ListViewItem
            Dim Group As String = lvwDecodeItem(i, 3)

            ' Group Loop0 goes to the Loop 1 view and Loop1 to the Loop 2 view; rows of any other
            ' group are skipped.
            Select Case Group
                Case "Common"
                    lstItem = lvwCommonRegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop0"
                    lstItem = lvwLoop1RegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case "Loop1"
                    lstItem = lvwLoop2RegDecode.Items.Add(lvwDecodeItem(i, 0))
                Case Else
                    Continue For
            End Select

            lstItem.SubItems.Add(lvwDecodeItem(i, 1))
            lstItem.SubItems.Add(lvwDecodeItem(i, 2))

            ' An empty value marks a category header, so the whole row is highlighted; other rows
            ' alternate white and light gray by their array index rather than their position in
            ' the view.
            If (lvwDecodeItem(i, 1) = "") Then
                lstItem.SubItems(0).BackColor = Color.YellowGreen
                lstItem.SubItems(1).BackColor = Color.YellowGreen
                lstItem.SubItems(2).BackColor = Color.YellowGreen
            Else
                lstItem.SubItems(0).BackColor = labelColorLabel((i Mod 2))
                lstItem.SubItems(1).BackColor = labelColorLabel((i Mod 2))
                lstItem.SubItems(2).BackColor = labelColorLabel((i Mod 2))
            End If

        Next

        ' These counts equal array indices only when the table lists all Common rows, then Loop0,
        ' then Loop1, with no other groups between them.
        loop1StartIndex = lvwCommonRegDecode.Items.Count
        loop2StartIndex = loop1StartIndex + lvwLoop1RegDecode.Items.Count

    End Sub

    ''' <summary>
    ''' Registers are read and decoded again each time the form is shown.
    ''' </summary>
    Private Sub SugarloafR1RegMapDecoder_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateRegisterSummary()
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim ex As Exception

        Try
            Dim path As String

            ' The relative path resolves against the process working directory, and Process.Start
            ' opens it with the program the system associates with PDF files.
            path = ".\Help\Sugarloaf\Utilities\HF_UT_RegDecoder.pdf"
            System.Diagnostics.Process.Start(path)

        Catch ex

            ' Any failure to start the viewer, not only a missing file, lands here.
            MsgBox("Help file is missing")

        End Try

    End Sub

    Private Sub btnExportToXLS_Click(sender As Object, e As EventArgs) Handles btnExportToXLS.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        ' Three columns per row, because the group column is dropped in the copy.
        Dim lvwDecodeItem1(500, 2) As String    ' 500 x 3 (reg, value, decoded value)
        Dim lvwDecodeItem2(500, 2) As String    ' 500 x 3 (reg, value, decoded value)
        Dim lvwDecodeItem3(500, 2) As String    ' 500 x 3 (reg, value, decoded value)
        Dim i1, j1, i2, j2, i3, j3 As Integer
        Dim row As Integer
        Dim path As String

        i1 = 0
        i2 = 0
        i3 = 0
        ' The three loops slice the summary array at the two start indices into one array per
        ' sheet.
        For row = 0 To loop1StartIndex - 1
            For j1 = 0 To 2
                lvwDecodeItem1(i1, j1) = lvwDecodeItem(row, j1)
            Next
            i1 = i1 + 1
        Next

        For row = loop1StartIndex To loop2StartIndex - 1
            For j2 = 0 To 2
                lvwDecodeItem2(i2, j2) = lvwDecodeItem(row, j2)
            Next
            i2 = i2 + 1
        Next

        ' Length / 4 is 601 rows, so this copies to the end of the array, including empty rows.
        For row = loop2StartIndex To lvwDecodeItem.Length / 4 - 1
            For j3 = 0 To 2
                lvwDecodeItem3(i3, j3) = lvwDecodeItem(row, j3)
            Next
            i3 = i3 + 1
        Next

        With SaveFileDialog1
            .DefaultExt = "xlsx"
            .Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"
        End With

        ' Excel runs hidden and is driven through COM; each sheet gets a bold header row with the
        ' data block below it.
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim z As Integer
            Dim objExcel As New Excel.Application
            Dim objBook As Excel.Workbook
            Dim SheetArray(2) As Excel.Worksheet

            z = 0
            objExcel.Visible = False
            objBook = objExcel.Workbooks.Add
            Dim newsheet As Excel.Worksheet = DirectCast(objBook.ActiveSheet, Excel.Worksheet)


            SheetArray(0) = objBook.Sheets.Add(newsheet)
            SheetArray(0).Range("A1").Value = "Register"
            SheetArray(0).Range("B1").Value = "Register Value"
            SheetArray(0).Range("C1").Value = "Decoded Meaning"
            SheetArray(0).Range("A1").Font.Bold = True
            SheetArray(0).Range("B1").Font.Bold = True
            SheetArray(0).Range("C1").Font.Bold = True
            ' The 500 by 3 target range takes rows 0 to 499 of the 501-row array, so the last row
            ' is not written.
            SheetArray(0).Range("A2").Resize(500, 3).Value = lvwDecodeItem1
            SheetArray(0).Name = "Common"

            SheetArray(1) = objBook.Sheets.Add(newsheet)
            SheetArray(1) = objBook.Worksheets(2)
            SheetArray(1).Range("A1").Value = "Register"
            SheetArray(1).Range("B1").Value = "Register Value"
            SheetArray(1).Range("C1").Value = "Decoded Meaning"
            SheetArray(1).Range("A1").Font.Bold = True
            SheetArray(1).Range("B1").Font.Bold = True
            SheetArray(1).Range("C1").Font.Bold = True
            SheetArray(1).Range("A2").Resize(500, 3).Value = lvwDecodeItem2
            SheetArray(1).Name = "Loop 1"

            SheetArray(2) = objBook.Sheets.Add(newsheet)
            SheetArray(2) = objBook.Worksheets(3)
            SheetArray(2).Range("A1").Value = "Register"
            SheetArray(2).Range("B1").Value = "Register Value"
            SheetArray(2).Range("C1").Value = "Decoded Meaning"
            SheetArray(2).Range("A1").Font.Bold = True
            SheetArray(2).Range("B1").Font.Bold = True
            SheetArray(2).Range("C1").Font.Bold = True
            SheetArray(2).Range("A2").Resize(500, 3).Value = lvwDecodeItem3
            SheetArray(2).Name = "Loop 2"

            Try
                objBook.SaveAs(SaveFileDialog1.FileName)
            Finally
                ' Dropping the references and collecting lets the COM objects be released, so the
                ' hidden Excel process can exit, whether the save worked or threw.
                SheetArray = Nothing

                objBook = Nothing
                objExcel.Quit()
            End Try

            objExcel = Nothing
            GC.Collect()

            SaveFileDialog1.Dispose()
            SaveFileDialog1 = Nothing
        End If
    End Sub

End Class
