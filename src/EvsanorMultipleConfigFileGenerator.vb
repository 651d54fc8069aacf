Imports System.IO

''' <summary>
''' Puts up to 16 Evsanor (or EvsanorR1) config files into one multiple image configuration (.mic)
''' file: a header whose lines after the CRC32 line up to the first "[End]" are covered by the
''' CRC32, then one "[Image nn]" block per selected file (description line and 192 lines of 16
''' bytes), then "[End]". The rows are EvsanorConfigFileListUC (R0) or EvsanorR1ProgrammerListUC (R1),
''' which keep each file's bytes in EvsanorConfigData or EvsanorR1ConfigData by the row's slot.
''' </summary>
Public Class EvsanorMultipleConfigFileGenerator

    Private ReadOnly family As String
    Private ReadOnly configList As New List(Of UserControl)

    Public Sub New(ByVal family As String)
        ' This call is required by the designer.
        InitializeComponent()
        Me.family = family
    End Sub

    Private Sub EvsanorMultipleConfigFileGenerator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Device(SelectedDeviceIndex).PartNumber & " Multiple Config File Generator"
        For i As Integer = 0 To 15
            Dim row As UserControl = If(family = "EvsanorR1", CType(New EvsanorR1ProgrammerListUC, UserControl), New EvsanorConfigFileListUC)
            For Each c As Control In row.Controls
                c.Visible = c.Name = "lbConfigNo" Or c.Name = "lblConfigFile"
            Next
            row.Controls("lbConfigNo").Text = (i + 1).ToString
            row.Controls("lblConfigFile").Tag = i
            row.Location = New Point(3, 3 + i * 22)
            pnlConfigFiles.Controls.Add(row)
            configList.Add(row)
        Next
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Dim rows As List(Of UserControl) = configList.Where(Function(r) CObj(r).FileName <> "").ToList
        If rows.Count = 0 Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "mic"
        sfd.Filter = "Multiple Image Config File (*.mic)|*.mic|All files (*.*)|*.*"
        If sfd.ShowDialog <> DialogResult.OK Then Exit Sub
        WriteMicFile(sfd.FileName, rows)
        tssMessage.Text = "Saved " & Path.GetFileName(sfd.FileName)
    End Sub

    Private Sub WriteMicFile(ByVal fileName As String, ByVal rows As List(Of UserControl))
        Dim header As New List(Of String)
        header.Add("//Device Family : " & family)
        header.Add("//Part Number : " & Device(SelectedDeviceIndex).PartNumber)
        header.Add("//Created Date : " & DateTime.Now.ToString("G", Globalization.CultureInfo.CreateSpecificCulture("en-us")))
        header.Add("//Number of Images : " & rows.Count.ToString)
        header.Add("[End]")

        Using textOut As New StreamWriter(fileName)
            textOut.WriteLine("//Multiple Image Configuration File")
            textOut.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(header.ToArray, header.Count)).PadLeft(8, "0"c))
            For Each line As String In header
                textOut.WriteLine(line)
            Next
            For n As Integer = 0 To rows.Count - 1
                Dim slot As Integer = CInt(rows(n).Controls("lblConfigFile").Tag)
                textOut.WriteLine("[Image " & n.ToString.PadLeft(2, "0"c) & "]")
                textOut.WriteLine("//Description:" & Path.GetFileName(CObj(rows(n)).FileName))
                For j As Integer = 0 To 191
                    Dim line As String = ""
                    For k As Integer = 0 To 15
                        Dim value As String = If(family = "EvsanorR1", EvsanorR1ConfigData(slot, j * 16 + k), EvsanorConfigData(slot, j * 16 + k))
                        If value Is Nothing Then value = Device(SelectedDeviceIndex).Buffer(j * 16 + k)
                        line &= value & " "
                    Next
                    textOut.WriteLine(line)
                Next
            Next
            textOut.WriteLine("[End]")
        End Using
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
