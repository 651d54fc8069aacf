Imports System.IO

''' <summary>
''' Puts up to 16 config files into one multiple image configuration (.mic) file, in the layout
''' LoadSugarloafR0RegisterMap reads: a header whose lines after the CRC32 line up to the first
''' "[End]" are covered by the CRC32, a comment line, then one "[Image nn]" block per selected file
''' (description line and 192 lines of 16 bytes), then "[End]". Images are numbered from 00 in
''' list order, which is the index the MIC file selector returns. SugarloafR1MultipleConfigFileGenerator
''' is this window on its own rows and config slots.
''' </summary>
Public Class SugarloafR0MultipleConfigFileGenerator

    Private configList As New List(Of UserControl)

    ''' <summary>The family named in the file header.</summary>
    Protected Overridable ReadOnly Property Family As String
        Get
            Return "SugarloafR0"
        End Get
    End Property

    ''' <summary>A config file row; a click on its label loads the file into the row's slot.</summary>
    Protected Overridable Function NewRow() As UserControl
        Return New SugarloafR0ConfigFileListUC
    End Function

    ''' <summary>The config file slots the rows fill: (slot, address) as two hex characters.</summary>
    Protected Overridable ReadOnly Property ConfigData As String(,)
        Get
            Return SugarloafR0ConfigData
        End Get
    End Property

    Private Sub MultipleConfigFileGenerator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Device(SelectedDeviceIndex).PartNumber & " Multiple Config File Generator"
        For i As Integer = 0 To 15
            Dim row As UserControl = NewRow()
            Part(row, "lbConfigNo").Text = (i + 1).ToString
            Part(row, "lblConfigFile").Tag = i
            Part(row, "lblProg").Visible = False
            row.Location = New Point(3, 3 + i * 22)
            pnlConfigFiles.Controls.Add(row)
            configList.Add(row)
        Next
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Dim rows As List(Of UserControl) = configList.Where(Function(r) CType(r, Object).FileName <> "").ToList
        If rows.Count = 0 Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "mic"
        sfd.Filter = "Multiple Image Config File (*.mic)|*.mic|All files (*.*)|*.*"
        sfd.OverwritePrompt = True
        If sfd.ShowDialog <> DialogResult.OK Then Exit Sub
        WriteMicFile(sfd.FileName, rows)
        tssMessage.Text = "Saved " & Path.GetFileName(sfd.FileName)
    End Sub

    Private Sub WriteMicFile(ByVal fileName As String, ByVal rows As List(Of UserControl))
        Dim format As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        Dim header As New List(Of String)
        header.Add("//Device Family : " & Family)
        header.Add("//Part Number : " & Device(SelectedDeviceIndex).PartNumber)
        header.Add("//Created Date : " & System.DateTime.Now.ToString("G", format))
        header.Add("//Created by : " & System.Windows.Forms.SystemInformation.UserName)
        header.Add("//Number of Images : " & rows.Count.ToString)
        header.Add("[End]")

        Dim data As String(,) = ConfigData
        Using textOut As New StreamWriter(fileName)
            textOut.WriteLine("//Multiple Image Configuration File")
            textOut.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(header.ToArray, header.Count)).PadLeft(8, "0"c))
            For Each line As String In header
                textOut.WriteLine(line)
            Next
            textOut.WriteLine("// image config")
            For n As Integer = 0 To rows.Count - 1
                Dim slot As Integer = CInt(Part(rows(n), "lblConfigFile").Tag)
                textOut.WriteLine("[Image " & n.ToString.PadLeft(2, "0"c) & "]")
                textOut.WriteLine("//Description:" & Path.GetFileName(CType(rows(n), Object).FileName))
                For j As Integer = 0 To 191
                    Dim line As String = ""
                    For k As Integer = 0 To 15
                        Dim value As String = data(slot, j * 16 + k)
                        If value Is Nothing Then value = Device(SelectedDeviceIndex).Buffer(j * 16 + k)
                        line &= value & " "
                    Next
                    textOut.WriteLine(line)
                Next
            Next
            textOut.WriteLine("[End]")
        End Using
    End Sub

    ''' <summary>The row's label of that name (the rows' labels are Friend).</summary>
    Private Shared Function Part(ByVal row As Control, ByVal name As String) As Control
        Return row.Controls.Find(name, True)(0)
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
