Imports System.IO

''' <summary>
''' Register map tab of EvsanorDeviceUC: the 3072 bytes of pages 0 to &amp;HB as 16-bit registers at
''' even addresses, with the fields of EvsanorRegDesigner (addresses in decimal). Load and save are
''' config files of "ADDR DATA" lines under a CRC32 line; the save asks for the user password.
''' </summary>
Public Class EvsanorRegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        Me.New(EvsanorRegDesigner, "Evsanor")
    End Sub

    Protected Sub New(ByVal table As String(,), ByVal family As String)
        MyBase.New()
        SetRegisterTable(table, False, True, 3072, family)
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadEvsanorDevice()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteEvsanorDevice()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadEvsanorFamilyMap(SelectedDeviceIndex, fd, FamilyName)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveEvsanorRegisterMap(SelectedDeviceIndex, fd, FamilyName, Evsanor.USER_PASSWORD.Address, {Evsanor.ComTrimStart, Evsanor.ComTrimEnd, Evsanor.L0_TrimStart, Evsanor.L0_TrimEnd, Evsanor.L1_TrimStart, Evsanor.L1_TrimEnd})
    End Sub

    Public Shared Function LoadEvsanorRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Return LoadEvsanorFamilyMap(deviceIndex, targetFile, "Evsanor")
    End Function

    ''' <summary>
    ''' A config file, or one image of a multiple image config (.mic) file as
    ''' EvsanorMultipleConfigFileGenerator writes it: the family's MIC file selector picks the image
    ''' when the file holds more than one. Nothing when the file is refused or no image is picked.
    ''' </summary>
    Protected Shared Function LoadEvsanorFamilyMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog, ByVal family As String) As String()
        If Not targetFile.FileName.ToLower.EndsWith(".mic") Then Return LoadRegisterFile(deviceIndex, targetFile, 3072, family)
        Try
            Dim lines() As String = File.ReadAllLines(targetFile.FileName)
            Dim crcLine As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("//CRC32 :"))
            Dim headerEnd As Integer = Array.IndexOf(lines, "[End]", crcLine + 1)
            Dim header() As String = lines.Skip(crcLine + 1).Take(headerEnd - crcLine).ToArray
            If lines(crcLine).Substring(12).Trim <> Hex(CalculateCRC32(header, header.Length)).PadLeft(8, "0"c) Then
                MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                Return Nothing
            End If
            If Not header.Contains("//Device Family : " & family) Then
                MsgBox("Error: This is not an " & family & " multi image configuration file.")
                Return Nothing
            End If
            Dim images As New List(Of Integer)
            For i As Integer = headerEnd + 1 To lines.Length - 1
                If lines(i).StartsWith("[Image") Then images.Add(i)
            Next
            If images.Count = 0 Then Return Nothing
            Dim picked As Integer = 0
            If images.Count > 1 Then
                Dim selector As Form = If(family = "EvsanorR1", CType(New EvsanorR1MicFileSelector, Form), New EvsanorMicFileSelector)
                Dim choices As ComboBox = CType(selector.Controls.Find("cboConfigSelector", True)(0), ComboBox)
                For Each i As Integer In images
                    choices.Items.Add(lines(i).Substring(7, 2) & " " & lines(i + 1).Substring(lines(i + 1).IndexOf(":") + 1))
                Next
                selector.ShowDialog()
                picked = CObj(selector).SelectedMicIndex
            End If
            Dim regs(3071) As String
            For j As Integer = 0 To 191
                Dim bytes() As String = lines(images(picked) + 2 + j).Trim.Split(" "c)
                For k As Integer = 0 To 15
                    regs(j * 16 + k) = bytes(k)
                Next
            Next
            Return regs
        Catch ex As Exception
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes every register byte as "ADDR DATA" under a CRC32 line, with the password typed in
    ''' EvsanorRegMapPassword in the user password bytes. Below the FAE, ICDESIGN and POWERUSER levels
    ''' the trim blocks (pairs of first and last address in trim) are left out.
    ''' </summary>
    Protected Shared Sub SaveEvsanorRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog, ByVal family As String, ByVal passwordAddress As Integer, ByVal trim As Integer())
        Dim password As String = "0000"
        Using inputdialog As New EvsanorRegMapPassword("User Password  0x")
            If inputdialog.ShowDialog = DialogResult.OK Then password = inputdialog.txtPassword.Text.PadLeft(4, "0"c)
        End Using
        Dim allBytes As Boolean = Board.UserLevel = "FAE" Or Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER"
        Dim lines As New List(Of String)
        lines.Add("//Device Family : " & family)
        lines.Add("//Device : " & family & " " & Device(deviceIndex).PartNumber)
        lines.Add("//Created Date : " & DateTime.Now.ToString("G", Globalization.CultureInfo.CreateSpecificCulture("en-us")))
        For k As Integer = 0 To 3071
            If Not allBytes AndAlso Enumerable.Range(0, trim.Length \ 2).Any(Function(i) k >= trim(2 * i) And k <= trim(2 * i + 1)) Then Continue For
            Dim data As String = Device(deviceIndex).Buffer(k)
            If k = passwordAddress Then data = password.Substring(2, 2)
            If k = passwordAddress + 1 Then data = password.Substring(0, 2)
            lines.Add(Hex(k).PadLeft(4, "0"c) & " " & data)
        Next
        Using textOut As New StreamWriter(targetFile.FileName)
            textOut.WriteLine("//*********************************")
            textOut.WriteLine("// Add comments here.")
            textOut.WriteLine("// Do not edit any line below CRC32")
            textOut.WriteLine("//*********************************")
            textOut.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(lines.ToArray, lines.Count)).PadLeft(8, "0"c))
            For Each line As String In lines
                textOut.WriteLine(line)
            Next
        End Using
        Device(deviceIndex).ConfigFile = targetFile.FileName
    End Sub

End Class
