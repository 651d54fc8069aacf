Imports System.IO

''' <summary>
''' Puts up to 16 Brother config files into one multiple image configuration (.mic) file: a header
''' whose lines up to the first "[End]" are covered by the CRC32 line, then one "[Image nn]" block
''' of 16 lines of 16 bytes per config file.
''' </summary>
Public Class BrotherMultipleConfigFileGenerator

    ''' <summary>
    ''' Holds the 16 rows in order, so a row's place in this list is its config number.
    ''' btnGenerate_Click reads each row's FileName from here.
    ''' </summary>
    Private configList As New List(Of BrotherProgrammerListUC)

    Private Sub BrotherMultipleConfigFileGenerator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rows are stacked 22 pixels apart from y = 3, so row 15 sits at y = 333. The verify,
        ' program, checkbox and CRC flag parts of each row are hidden because this form only picks
        ' files.
        For i As Integer = 0 To 15
            Dim row As New BrotherProgrammerListUC
            row.lbConfigNo.Text = i.ToString
            row.lblConfigFile.Tag = i
            row.lblUserVerify.Visible = False
            row.lblUserProgram.Visible = False
            row.chkUser.Visible = False
            row.lblCRCFlag.Visible = False
            row.Location = New Point(3, 3 + i * 22)
            pnlConfigFiles.Controls.Add(row)
            configList.Add(row)
        Next
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        ' Rows with no file are skipped, so images are numbered by their place among the chosen
        ' files, not by row. For example, files in rows 2 and 5 become Image 00 and Image 01.
        Dim files As List(Of String) = configList.Select(Function(r) r.FileName).Where(Function(f) f <> "").ToList
        If files.Count = 0 Then
            MsgBox("Please select a config file.", vbOKOnly Or vbInformation)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.DefaultExt = "mic"
        sfd.Filter = "Multiple Image Config File (*.mic)|*.mic|All files (*.*)|*.*"
        sfd.OverwritePrompt = True
        If sfd.ShowDialog <> DialogResult.OK Then Exit Sub

        ' A fixed en-US culture keeps the date format the same whatever the PC's regional settings
        ' are.
        Dim format As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        Dim header As New List(Of String)
        header.Add("//Device Family : Brother")
        header.Add("//Created Date : " & System.DateTime.Now.ToString("G", format))
        header.Add("//Created by : " & System.Windows.Forms.SystemInformation.UserName)
        header.Add("//Number of Images : " & files.Count.ToString)
        header.Add("[End]")

        Dim body As New List(Of String)
        For n As Integer = 0 To files.Count - 1
            ' Each file is read as 256 register strings. If any file fails to load, the method
            ' returns before the StreamWriter is opened, so no .mic file is written.
            Dim regs() As String = RegisterMapGridUC.LoadRegisterFile(SelectedDeviceIndex, files(n), 256, "Brother")
            If regs Is Nothing Then Exit Sub
            body.Add("[Image " & n.ToString.PadLeft(2, "0"c) & "]")
            body.Add("//Description:" & Path.GetFileName(files(n)))
            For j As Integer = 0 To 15
                Dim line As String = ""
                For k As Integer = 0 To 15
                    line &= regs(j * 16 + k) & " "
                Next
                body.Add(line)
            Next
        Next
        body.Add("[End]")

        Using textOut As New StreamWriter(sfd.FileName)
            textOut.WriteLine("//Multiple Image Configuration File")
            ' Only the header list is passed to CalculateCRC32. The title line above and all image
            ' blocks are written but not covered, so changing the header text changes the CRC.
            textOut.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(header.ToArray, header.Count)).PadLeft(8, "0"c))
            For Each line As String In header.Concat(body)
                textOut.WriteLine(line)
            Next
        End Using
        tssMessage.Text = "Saved " & Path.GetFileName(sfd.FileName)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
