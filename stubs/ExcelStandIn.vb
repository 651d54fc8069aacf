' STAND-IN for Microsoft Excel (Microsoft.Office.Interop.Excel). Excel and its COM interop can't be
' had here. This holds the cells it is given, in memory, with the members PMBusConfigComparison,
' RangeleyRegMapDecoder and SugarloafR1RegMapDecoder call. Workbook.SaveAs writes each sheet as a
' CSV file beside the chosen name ("<name>_<sheet number>_<sheet name>.csv"); Workbooks.Open reads
' such a set back (or one plain CSV file as its only sheet). Formatting (Font.Bold) is kept but not
' written.
Imports System.IO
Imports System.Text

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Does nothing in this stub, whereas Excel's Quit shuts down the Excel application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Dim book As New Workbook
            book.Worksheets.Append(New Worksheet With {.Name = "Sheet1"})
            Return book
        End Function

        Public Function Open(ByVal fileName As String) As Workbook
            Dim book As New Workbook
            For Each sheetFile As String In Workbook.SheetFiles(fileName)
                Dim sheet As New Worksheet
                Dim sheetName As String = Path.GetFileNameWithoutExtension(sheetFile)
                Dim parts() As String = sheetName.Split(New Char() {"_"c}, 3)
                sheet.Name = If(parts.Length = 3, parts(2), sheetName)
                Dim row As Integer = 1
                For Each line As String In File.ReadAllLines(sheetFile)
                    Dim column As Integer = 1
                    For Each value As String In SplitCsv(line)
                        ' Every cell read back stays a String, whereas Excel turns numeric CSV
                        ' text into numbers.
                        If value <> "" Then sheet.Cells(row, column).Value = value
                        column += 1
                    Next
                    row += 1
                Next
                book.Worksheets.Append(sheet)
            Next
            If book.Worksheets.Count = 0 Then Throw New FileNotFoundException("No sheets found for " & fileName, fileName)
            Return book
        End Function

        Private Shared Function SplitCsv(ByVal line As String) As List(Of String)
            Dim values As New List(Of String)
            Dim value As New StringBuilder
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            While i < line.Length
                Dim c As Char = line(i)
                If quoted Then
                    If c = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        value.Append(""""c)
                        i += 1
                    ElseIf c = """"c Then
                        quoted = False
                    Else
                        value.Append(c)
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c Then
                    values.Add(value.ToString())
                    value.Clear()
                Else
                    value.Append(c)
                End If
                i += 1
            End While
            values.Add(value.ToString())
            Return values
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                ' Always the first sheet in this stub, whereas Excel returns whichever sheet is
                ' active, such as one just made by Sheets.Add.
                Return Worksheets.Item(1)
            End Get
        End Property

        ''' <summary>
        ''' Writes sheet n (1-based) to "&lt;fileName without extension&gt;_n_&lt;sheet name&gt;.csv".
        ''' </summary>
        Public Sub SaveAs(ByVal fileName As String)
            Dim baseName As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(fileName)), Path.GetFileNameWithoutExtension(fileName))
            For n As Integer = 1 To Worksheets.Count
                Dim sheet As Worksheet = CType(Worksheets.Item(n), Worksheet)
                File.WriteAllText(baseName & "_" & n & "_" & sheet.Name & ".csv", sheet.ToCsv())
            Next
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas Excel's Close closes the workbook.
        ''' </summary>
        Public Sub Close()
        End Sub

        ''' <summary>
        ''' The sheet files of a saved workbook, in sheet order: those SaveAs writes for fileName (or
        ''' for the set fileName belongs to), else fileName itself.
        ''' </summary>
        Friend Shared Function SheetFiles(ByVal fileName As String) As List(Of String)
            Dim fullName As String = Path.GetFullPath(fileName)
            Dim folder As String = Path.GetDirectoryName(fullName)
            Dim baseName As String = Path.GetFileNameWithoutExtension(fullName)
            Dim files As New SortedList(Of Integer, String)
            For Each candidate As String In {baseName, System.Text.RegularExpressions.Regex.Replace(baseName, "_\d+_[^_]*$", "")}
                If Not Directory.Exists(folder) Then Exit For
                For Each sheetFile As String In Directory.GetFiles(folder, candidate & "_*_*.csv")
                    Dim rest As String = Path.GetFileNameWithoutExtension(sheetFile).Substring(candidate.Length + 1)
                    Dim number As Integer
                    If Integer.TryParse(rest.Split("_"c)(0), number) AndAlso Not files.ContainsKey(number) Then files.Add(number, sheetFile)
                Next
                If files.Count > 0 Then Exit For
            Next
            If files.Count = 0 AndAlso File.Exists(fullName) Then files.Add(1, fullName)
            Return New List(Of String)(files.Values)
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly list As New List(Of Worksheet)

        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                ' An unknown name gives Nothing and matching is case-sensitive here, unlike Excel,
                ' which throws on an unknown name and matches sheet names without regard to case.
                If TypeOf index Is String Then Return list.Find(Function(s) s.Name = CStr(index))
                Return list(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>
        ''' A new sheet, placed before the sheet given (or first).
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing) As Object
            Dim sheet As New Worksheet With {.Name = "Sheet" & (list.Count + 1)}
            Dim position As Integer = If(Before Is Nothing, 0, list.IndexOf(CType(Before, Worksheet)))
            list.Insert(Math.Max(position, 0), sheet)
            Return sheet
        End Function

        Friend Sub Append(ByVal sheet As Worksheet)
            list.Add(sheet)
        End Sub
    End Class

    Public Class Worksheet
        Public Property Name As String
        Friend ReadOnly Values As New Dictionary(Of Long, Object)

        ''' <summary>
        ''' All cells; Cells(row, column) is one cell (both 1-based).
        ''' </summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>
        ''' A cell by its A1 address, e.g. Range("B1").
        ''' </summary>
        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                ' Only a single-cell address such as "B1" works here, whereas Excel also accepts
                ' areas like "A1:C3" and defined names.
                Dim match = System.Text.RegularExpressions.Regex.Match(address.ToUpperInvariant(), "^([A-Z]+)(\d+)$")
                Dim column As Integer = 0
                For Each letter As Char In match.Groups(1).Value
                    column = column * 26 + (AscW(letter) - AscW("A"c) + 1)
                Next
                Return New Range(Me, CInt(match.Groups(2).Value), column, 1, 1)
            End Get
        End Property

        Friend Shared Function Key(ByVal row As Integer, ByVal column As Integer) As Long
            Return CLng(row) * 100000L + column
        End Function

        Friend Function ToCsv() As String
            Dim lastRow As Integer = 0, lastColumn As Integer = 0
            For Each cellKey As Long In Values.Keys
                lastRow = Math.Max(lastRow, CInt(cellKey \ 100000L))
                lastColumn = Math.Max(lastColumn, CInt(cellKey Mod 100000L))
            Next
            Dim text As New StringBuilder
            For row As Integer = 1 To lastRow
                Dim cells As New List(Of String)
                For column As Integer = 1 To lastColumn
                    Dim value As Object = Nothing
                    Values.TryGetValue(Key(row, column), value)
                    Dim cellText As String = If(value Is Nothing, "", Convert.ToString(value))
                    If cellText.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                        cellText = """" & cellText.Replace("""", """""") & """"
                    End If
                    cells.Add(cellText)
                Next
                text.AppendLine(String.Join(",", cells))
            Next
            Return text.ToString()
        End Function
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row As Integer, column As Integer, rows As Integer, columns As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer, ByVal rows As Integer, ByVal columns As Integer)
            Me.sheet = sheet
            Me.row = row
            Me.column = column
            Me.rows = rows
            Me.columns = columns
        End Sub

        ''' <summary>
        ''' The cell at (row, column) counted from this range's top left, 1-based.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal rowIndex As Object, ByVal columnIndex As Object) As Range
            Get
                Return New Range(sheet, row + CInt(rowIndex) - 1, column + CInt(columnIndex) - 1, 1, 1)
            End Get
        End Property

        ''' <summary>
        ''' Each Range gets its own Font, so Bold set through one Range is not seen through another
        ''' for the same cell, and an unset Bold reads as Nothing rather than Excel's False.
        ''' </summary>
        Public ReadOnly Property Font As New Font

        Public Function Resize(ByVal rowSize As Object, ByVal columnSize As Object) As Range
            Return New Range(sheet, row, column, CInt(rowSize), CInt(columnSize))
        End Function

        ''' <summary>
        ''' One cell's value (Nothing when empty); a two-dimensional array fills the range from its
        ''' top left.
        ''' </summary>
        Public Property Value As Object
            Get
                ' Only the top-left cell is read, whereas Excel returns a two-dimensional array
                ' for a range of several cells.
                Dim cellValue As Object = Nothing
                sheet.Values.TryGetValue(Worksheet.Key(row, column), cellValue)
                Return cellValue
            End Get
            Set(ByVal newValue As Object)
                Dim table As Array = TryCast(newValue, Array)
                If table IsNot Nothing AndAlso table.Rank = 2 Then
                    ' Cells beyond a smaller array keep their old values here, whereas Excel fills
                    ' them with #N/A.
                    For r As Integer = 0 To Math.Min(rows, table.GetLength(0)) - 1
                        For c As Integer = 0 To Math.Min(columns, table.GetLength(1)) - 1
                            SetCell(row + r, column + c, table.GetValue(table.GetLowerBound(0) + r, table.GetLowerBound(1) + c))
                        Next
                    Next
                Else
                    SetCell(row, column, newValue)
                End If
            End Set
        End Property

        Private Sub SetCell(ByVal cellRow As Integer, ByVal cellColumn As Integer, ByVal cellValue As Object)
            If cellValue Is Nothing OrElse (TypeOf cellValue Is String AndAlso CStr(cellValue) = "") Then
                sheet.Values.Remove(Worksheet.Key(cellRow, cellColumn))
            Else
                sheet.Values(Worksheet.Key(cellRow, cellColumn)) = cellValue
            End If
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class

End Namespace
